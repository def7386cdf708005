' Places extra labels around a bay. For each output point it draws two long temporary lines
' through the point, one at the perpendicular gradient and one at the main gradient, and finds
' where each crosses the bay boundary. A crossing whose distance from the point lies strictly
' between the two label limits gives a label position a set fraction of the way from the point to
' that crossing. Extra_Labels gathers these positions, then rebuilds Temp_Bay_Points_Balance from
' index 1 by calling Calculate_Extra_Label for each one, and finally hands the rebuilt list to
' Generate_Labels.
Imports System.Math
Imports Autodesk.AECC.Interop
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AECC.Interop.Land

Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Forms_Definition

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the current Temp_Bay_Points_Balance entries first and only then overwrites them with
    ''' label points, so all the reading must finish before the rebuild loop starts.
    ''' </summary>
    Public Sub Extra_Labels(ByVal delete_existing As Boolean)

        Dim n As Integer
        Dim i As Integer
        Dim m As Integer

        Dim aStyleID As Short = 0
        ' Starts with 1001 rows of (x, y). Row 0 is never written, because n is raised before each
        ' store.
        Dim pPoint As Double(,) = New Double(1000, 1) {}
        Dim ac As New AcadAcCmColor
        Dim t As Double
        Dim u As Double

        Dim counter As Integer
        Dim lp2(2) As Double
        Dim lp1(2) As Double
        Dim X_Point(1) As Object
        Dim Y_Point(2) As Double
        Dim PLP(1) As Object
        Dim Dist1 As Double
        Dim newXPos As Double
        Dim Bnd_Int As Object
        Dim Grad As Double
        Dim x_inter As Double
        Dim seg_count As Integer

        ' Checks all 123 style slots. If several names match, the last one wins; if none matches,
        ' aStyleID stays 0.
        For counter = 0 To 122 Step 1

            If Global_Settings.ExtraLabel_Style = LForm_Label_Styles(counter).LS_Name Then
                aStyleID = counter
            End If
        Next

        n = 0

        Grad = frm_Grade_Feature_Line.f_The_Gradient.Text
        x_inter = frm_Grade_Feature_Line.f_y_intercept2.Text
        ' Total_Output_Points sets the upper bound here, so it can only be reset after this loop
        ' ends.
        For i = 0 To Total_Output_Points
            If IsSinglePoint(i) = "8000" Then
            Else

                ' The endpoints differ by ±5000/gradient in X and ±5000 in Y, so the line passes
                ' through the point with a slope equal to f_Perp_Gradient and reaches 5000 units
                ' above and below it.
                newXPos = Temp_Bay_Points_Balance(i).X + 5000 / frm_Grade_Feature_Line.f_Perp_Gradient.Text
                lp1(0) = newXPos
                lp1(1) = Temp_Bay_Points_Balance(i).Y + 5000

                newXPos = Temp_Bay_Points_Balance(i).X - 5000 / frm_Grade_Feature_Line.f_Perp_Gradient.Text
                lp2(0) = newXPos
                lp2(1) = Temp_Bay_Points_Balance(i).Y - 5000

                ' The line exists only so IntersectWith can be called on it, and it is deleted
                ' straight away. This leaves no trace in model space.
                Dim Lin As AcadLine = ThisDrawing.ModelSpace.AddLine(lp1, lp2) '(left to right)
                Bnd_Int = Lin.IntersectWith(frm_Grade_Feature_Line.Bay_Boundary, AcExtendOption.acExtendNone)
                Lin.Delete()
                seg_count = 0
                ' IntersectWith returns the crossings as a flat run of x, y, z values, so an empty
                ' result has UBound -1 and places no labels.
                If UBound(Bnd_Int) > 0 Then

                    ' Because "/" gives a Double that is rounded to the Integer loop bound, the
                    ' loop runs once per crossing. For example, two crossings give UBound 5, and
                    ' 5/3 - 1 ≈ 0.67 rounds to 1, so m runs 0 and 1; seg_count steps by 3 to reach
                    ' each crossing's x and y.
                    For m = 0 To (UBound(Bnd_Int) / 3) - 1

                        PLP(0) = Bnd_Int(seg_count)
                        PLP(1) = Bnd_Int(seg_count + 1)

                        X_Point(0) = Temp_Bay_Points_Balance(i).X
                        X_Point(1) = Temp_Bay_Points_Balance(i).Y

                        Dist1 = Distance(X_Point, PLP)

                        ' The window is strict at both ends. A crossing exactly at Extra_Label_F1
                        ' or Extra_Label_F2 is dropped.
                        If Abs(Dist1) > Global_Settings.Extra_Label_F1 And Abs(Distance(X_Point, PLP)) < Global_Settings.Extra_Label_F2 Then
                            lp1(0) = Temp_Bay_Points_Balance(i).X
                            lp1(1) = Temp_Bay_Points_Balance(i).Y
                            lp2(0) = PLP(0)
                            lp2(1) = PLP(1)

                            ' n is raised before storing, so this loop fills rows 1 to n. pPoint
                            ' is enlarged whenever n passes its last row.
                            n = n + 1
                            If n > pPoint.GetUpperBound(0) Then pPoint = Grow_Points(pPoint)

                            t = PLP(0)
                            u = PLP(1)
                            ' The label sits at fraction aExtra_Label_Pos along the way from the
                            ' point to the crossing. For example, point (100, 200), crossing (140,
                            ' 230) and fraction 0.5 give (120, 215).
                            X_Point(0) = Temp_Bay_Points_Balance(i).X - (Temp_Bay_Points_Balance(i).X - t) * Global_Settings.aExtra_Label_Pos
                            Y_Point(0) = Temp_Bay_Points_Balance(i).Y - (Temp_Bay_Points_Balance(i).Y - u) * Global_Settings.aExtra_Label_Pos
                            pPoint(n, 0) = X_Point(0)
                            pPoint(n, 1) = Y_Point(0)
                        End If
                        seg_count = seg_count + 3
                    Next
                Else
                    ' no Labels to place, so do nothing.
                End If


                ' This line runs from (X - 5000/Grad, Y - 5000) to (X + 5000/Grad, Y + 5000), so
                ' it crosses the point at slope Grad instead of the perpendicular slope. The
                ' crossings are then filtered the same way as before.
                newXPos = Temp_Bay_Points_Balance(i).X + -5000 / Grad
                lp1(0) = newXPos
                lp1(1) = Temp_Bay_Points_Balance(i).Y - 5000


                newXPos = Temp_Bay_Points_Balance(i).X - -5000 / Grad
                lp2(0) = newXPos
                lp2(1) = Temp_Bay_Points_Balance(i).Y + 5000

                Dim Lin2 As AcadLine = ThisDrawing.ModelSpace.AddLine(lp1, lp2) '(left to right)
                Bnd_Int = Lin2.IntersectWith(frm_Grade_Feature_Line.Bay_Boundary, AcExtendOption.acExtendNone)
                Lin2.Delete()
                seg_count = 0
                If UBound(Bnd_Int) > 0 Then

                    For m = 0 To (UBound(Bnd_Int) / 3) - 1

                        PLP(0) = Bnd_Int(seg_count)
                        PLP(1) = Bnd_Int(seg_count + 1)

                        X_Point(0) = Temp_Bay_Points_Balance(i).X
                        X_Point(1) = Temp_Bay_Points_Balance(i).Y

                        Dist1 = Distance(X_Point, PLP)

                        If Abs(Dist1) > Global_Settings.Extra_Label_F1 And Abs(Distance(X_Point, PLP)) < Global_Settings.Extra_Label_F2 Then
                            lp1(0) = Temp_Bay_Points_Balance(i).X
                            lp1(1) = Temp_Bay_Points_Balance(i).Y
                            lp2(0) = PLP(0)
                            lp2(1) = PLP(1)

                            n = n + 1
                            If n > pPoint.GetUpperBound(0) Then pPoint = Grow_Points(pPoint)

                            t = PLP(0)
                            u = PLP(1)
                            X_Point(0) = Temp_Bay_Points_Balance(i).X - (Temp_Bay_Points_Balance(i).X - t) * Global_Settings.aExtra_Label_Pos
                            Y_Point(0) = Temp_Bay_Points_Balance(i).Y - (Temp_Bay_Points_Balance(i).Y - u) * Global_Settings.aExtra_Label_Pos
                            pPoint(n, 0) = X_Point(0)
                            pPoint(n, 1) = Y_Point(0)
                        End If
                        seg_count = seg_count + 3
                    Next
                Else
                    ' no Labels to place, so do nothing.
                End If
            End If
        Next i

        ' After this reset, Calculate_Extra_Label counts accepted label points from zero.
        Total_Output_Points = 0 ' needs to be set to zero so the add_subgrade sub starts from the 1 not ...2 3 4 etc

        ' Each stored position i is written back into Temp_Bay_Points_Balance(i), replacing the
        ' bay point that was held there.
        For i = 1 To n Step 1
            Calculate_Extra_Label(i, pPoint(i, 0), pPoint(i, 1))
        Next i

        ' Both calls differ only in the last argument, which carries delete_existing through to
        ' Generate_Labels.
        If delete_existing = True Then
            Generate_Labels(frm_Grade_Feature_Line.Design_Surface.Text, aStyleID, False, True, True)
        Else
            Generate_Labels(frm_Grade_Feature_Line.Design_Surface.Text, aStyleID, False, True, False)
        End If

    End Sub

    ''' <summary>
    ''' Fills slot aCount with the elevations and volumes for one label position, and counts it in
    ''' Total_Output_Points only when it succeeds.
    ''' </summary>
    Public Sub Calculate_Extra_Label(ByVal aCount As Integer, ByVal X1 As Double, ByVal Y1 As Double)

        Dim xyPoint(1) As Double

        Dim oSurfs As AeccSurfaces = g_oDocument.Surfaces
        Dim oOldSurf As AeccSurface = oSurfs.Item(frm_Grade_Feature_Line.Natural_Surface.Text)
        Dim oSurface As AeccSurface = oSurfs.Item(frm_Grade_Feature_Line.Design_Surface.Text)
        Dim Temp_Point As POINT
        Dim Ret_Val As String
        Dim Point_Estimate As Double

        xyPoint(0) = X1
        xyPoint(1) = Y1


        ' This first lookup is a probe. A point off the design surface throws, becomes -1, and so
        ' fails the check below.
        Try
            Point_Estimate = oSurface.FindElevationAtXY(X1, Y1)
        Catch ex As Exception

            Point_Estimate = -1
        End Try


        Try
            ' Only a positive design elevation is accepted. Zero, negative or missing elevations
            ' leave the slot and the count untouched.
            If Point_Estimate > 0 Then

                Point_Estimate = oSurface.FindElevationAtXY(xyPoint(0), xyPoint(1))
                Temp_Point.X = xyPoint(0)
                Temp_Point.Y = xyPoint(1)
                Ret_Val = Calculate_Point _
                     (Temp_Point, frm_Grade_Feature_Line.Design_Surface.Text, _
                     frm_Grade_Feature_Line.Natural_Surface.Text, Calc_Settings.DGS_X, _
                     Calc_Settings.DGS_Y, Point_Estimate, True, 0, 0)

                Temp_Point.Design_Elevation = Point_Estimate
                ' The natural elevation and the volumes below are read from the shared
                ' Calculated_Point straight after Calculate_Point runs.
                Temp_Point.Natural_Elevation = Calculated_Point.Natural_Elevation


                Temp_Bay_Points_Balance(aCount).X = Temp_Point.X
                Temp_Bay_Points_Balance(aCount).Y = Temp_Point.Y
                Temp_Bay_Points_Balance(aCount).Natural_Elevation = Temp_Point.Natural_Elevation
                Temp_Bay_Points_Balance(aCount).Design_Elevation = Temp_Point.Design_Elevation
                Temp_Bay_Points_Balance(aCount).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation
                Temp_Bay_Points_Balance(aCount).Topsoil_Reinst_Volume = Calculated_Point.Topsoil_Reinst_Volume
                Temp_Bay_Points_Balance(aCount).Topsoil_Cut_Volume = Calculated_Point.Topsoil_Cut_Volume
                Temp_Bay_Points_Balance(aCount).Standard_Cut_Volume = Calculated_Point.Standard_Cut_Volume
                Temp_Bay_Points_Balance(aCount).Standard_Fill_Volume = Calculated_Point.Standard_Fill_Volume
                Temp_Bay_Points_Balance(aCount).Topsoil_inCUT_Volume = Calculated_Point.Topsoil_inCUT_Volume
                Temp_Bay_Points_Balance(aCount).Topsoil_inFILL_Volume = Calculated_Point.Topsoil_inFILL_Volume
                Temp_Bay_Points_Balance(aCount).Total_CUT_Volume = Calculated_Point.Total_CUT_Volume
                Temp_Bay_Points_Balance(aCount).Total_FILL_Volume = Calculated_Point.Total_FILL_Volume
                Temp_Bay_Points_Balance(aCount).Natural_Cut_Volume = Calculated_Point.Natural_Cut_Volume

                ' Any exception inside this block is swallowed before this increment runs, so a
                ' failed point is skipped silently.
                Total_Output_Points = Total_Output_Points + 1

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Doubles the row count while keeping 2 columns. For example, upper bound 1000 (1001 rows)
    ''' becomes 2001 (2002 rows).
    ''' </summary>
    Private Function Grow_Points(ByVal src As Double(,)) As Double(,)
        Dim dst As Double(,) = New Double(src.GetUpperBound(0) * 2 + 1, 1) {}
        ' Array.Copy walks a 2-D array in row-major order. Since both arrays have 2 columns, the
        ' first src.Length elements fill the same rows and columns in dst.
        Array.Copy(src, dst, src.Length)
        Return dst
    End Function

End Class
