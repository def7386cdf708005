' Grades a feature line as a sloping bay and can rebuild a design TIN from it. Grade_Bay2 draws a
' gradient line from the hinge vertex toward the GA point and places a far point 5000 Y units out
' along it. Each vertex's elevation then comes from its distance, along that gradient, to the
' perpendicular through the far point, compared with the hinge's distance. The hinge keeps
' Bay_Elevation, which is read from the natural surface when passed as zero and returned through
' ByRef. If Create_Surface is checked, the graded line becomes a breakline and its vertices become
' a new outer boundary of the design surface; otherwise the named surface is only rebuilt.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AECC.Interop.Land
Imports System.Math

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form


    Public Function Grade_Bay2(ByRef BFL As AeccLandFeatureLine, ByRef aFeature_Line_Name As String, ByRef Hinge_Point_Index As Short, ByRef aGA_X As Double, ByRef aGA_Y As Double, ByRef aFeature_Line_PTCount As Short, ByRef Bay_Grade As Double, ByRef Bay_Elevation As Double, ByRef aDesign_Surface As String)

        Dim acadApp As AcadApplication = ThisDrawing.Application
        ' The ProgID is tied to one Civil interop version. The result is kept in the shared
        ' g_oCivilApp, and g_oDocument is then taken from it.
        g_oCivilApp = acadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Function
        End If

        Dim oPoints As AeccPoints
        g_oDocument = g_oCivilApp.ActiveDocument
        oPoints = g_oDocument.Points


        Dim NewPts(2) As Double
        Dim Fgchk(1) As Double
        Dim Start_Pt(2) As Double
        Dim CNT_Pt(2) As Double
        Dim Start_Ptc(2) As Double
        Dim End_PtN(2) As Double
        Dim x As Object
        Dim Old_Grade As Double

        Dim oSurfaceStyle As AeccSurfaceStyle
        Dim oTinCreationData As AeccTinCreationData
        Dim oSurfaces As AeccSurfaces

        Dim obj As Object


        oSurfaceStyle = g_oDocument.SurfaceStyles.Item(Global_Settings.Design_Surface_Styles)
        oTinCreationData = New AeccTinCreationData
        oSurfaces = g_oDocument.Surfaces
        Dim Design_Surface As AeccTinSurface
        Dim Natural_Tin As AeccTinSurface


        ' Natural_Tin stays Nothing when no natural surface is named. obj holds the same surface
        ' late-bound so that FindElevationAtXY can be called on it below.
        If Natural_Surface.Text = "" Then

        Else

            ' Surface EXISTS - LOOK FOR THE TIN NAMED SURFACE

            obj = oSurfaces.Item(Natural_Surface.Text)
            Natural_Tin = oSurfaces.Item(Natural_Surface.Text)
        End If


        If Natural_Tin IsNot Nothing Then
            Mean_Grade.Text = Natural_Tin.Statistics.MeanGrade
        End If

        Dim pts As Object = Nothing

        Dim Hinge_Pointx As Short
        Dim Distance_EXT As Double
        Dim Distance_Proj As Double
        Dim Freturn As Double
        Dim x1 As Double
        Dim Freturn1 As Double
        Dim Finter As Double
        Dim Fnewgrad As Double
        Dim Fnewz As Double
        Dim FnewZTmp As Double
        Dim FnewY As Double
        Dim FX1 As Double
        Dim Fx3 As Double
        Dim Fy3 As Double
        Dim FY1 As Double
        Dim Fnew_X1 As Double
        Dim Fnew_Y1 As Double

        Try



            oFeature = BFL
            ' GET BFL FEATURE LINE

            pts = oFeature.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
            ' GetPoints returns a flat x,y,z array, so vertex n starts at index n*3. For example,
            ' hinge 2 reads its values from indices 6, 7 and 8.
            If Hinge_Point_Index = 0 Then
                Hinge_Pointx = 0
            Else
                Hinge_Pointx = Hinge_Point_Index * 3
            End If


            Start_Pt(0) = pts(Hinge_Pointx)
            Start_Pt(1) = pts(Hinge_Pointx + 1)
            Start_Pt(2) = pts(Hinge_Pointx + 2)

            ' The check point is nudged 0.001 off GA in both axes, which keeps the slope
            ' denominator from being exactly zero in the usual case.
            Fgchk(0) = aGA_X + 0.001
            Fgchk(1) = aGA_Y + 0.001
            x = Fgchk

            ' When dy is zero, the gradient becomes 1e-6 instead of 0, because 5000/Fnewgrad and
            ' -1/Fnewgrad are used later. When only dx is zero, it is replaced by 1e-6. For
            ' example, a hinge at (0,0) and a check point at (5,10.0001) give (10.0001+0.0001)/5,
            ' which is about 2.
            If x(1) - pts(Hinge_Pointx + 1) = 0 Then
                Fnewgrad = 0.000001
            ElseIf x(0) - pts(Hinge_Pointx) = 0 Then
                Fnewgrad = (x(1) - pts(Hinge_Pointx + 1) + 0.0001) / 0.000001
            Else

                Fnewgrad = (x(1) - pts(Hinge_Pointx + 1) + 0.0001) / (x(0) - pts(Hinge_Pointx))
            End If


            ' COMPARE THE X Y OF THE GA WITH THE CHECK POINT see if the x gets smaller or greater depending on the quadrant which obu
            If Natural_Surface.Text = "" Or Bay_Elevation <> 0 Then

            Else

                Fnewz = obj.FindElevationAtXY(pts(Hinge_Pointx), pts(Hinge_Pointx + 1))
                Fnewz = FormatNumber(Fnewz, 2, , , )
                Hinge_Pont_Z.Text = Fnewz
                Bay_Elevation = Fnewz

            End If


            ' These names do not match their contents: FX1 holds the hinge Y and Fy3 holds the
            ' hinge X. FnewY and Fx3 are read from the GA text boxes, not from aGA_X/aGA_Y.
            FnewY = GA_Y.Text + 0.0001
            FX1 = pts(Hinge_Pointx + 1)
            Fx3 = GA_X.Text
            Fy3 = pts(Hinge_Pointx)


            Start_Ptc(0) = pts(Hinge_Pointx)
            Start_Ptc(1) = pts(Hinge_Pointx + 1)

            CNT_Pt(0) = GA_X.Text
            CNT_Pt(1) = GA_Y.Text + 0.0001


            ' The temporary line exists only to read its Angle, in radians from the X axis. The
            ' angle is converted to degrees with 180/π and the line is then deleted.
            Dim Temp_Line As AcadLine = ThisDrawing.ModelSpace.AddLine(Start_Ptc, CNT_Pt)
            Slope_Type.Text = "0"
            Dim angle As Double = Temp_Line.Angle * 57.2957795

            Bearing.Text = FormatNumber(angle, Global_Settings.Decimal_Places)
            Angle_Radians.Text = Temp_Line.Angle

            ' The Slope_Type checks run in order, so a later range that matches overwrites an
            ' earlier one. If no range matches, the value stays "0".
            If angle > Global_Settings.STR_1 And angle < Global_Settings.STR_2 Then Slope_Type.Text = "1"
            If angle > Global_Settings.STR_3 And angle < Global_Settings.STR_4 Then Slope_Type.Text = "4"
            If angle >= Global_Settings.STR_5 And angle < Global_Settings.STR_6 Then Slope_Type.Text = "3"
            If angle > Global_Settings.STR_7 And angle < Global_Settings.STR_8 Then Slope_Type.Text = "2"

            Temp_Line.Delete()

            ' These four cases pick the far point 5000 units in Y past the hinge, toward GA, on
            ' the gradient line. With gradient 2 that is hinge + (2500, 5000). If GA X equals
            ' hinge X, the side is chosen from Y alone.
            If Fx3 <= Fy3 And FnewY < FX1 Then
                FnewZTmp = pts(Hinge_Pointx + 1) - 5000
                FY1 = pts(Hinge_Pointx) - (5000 / Fnewgrad)
            End If

            ' The first two cases set the same values, as do the last two. Only whether GA's Y
            ' lies above or below the hinge's Y decides the sign of the 5000 offset.
            If Fx3 > Fy3 And FnewY < FX1 Then
                FnewZTmp = pts(Hinge_Pointx + 1) - 5000
                FY1 = pts(Hinge_Pointx) - (5000 / Fnewgrad)
            End If

            If Fx3 > Fy3 And FnewY > FX1 Then
                FnewZTmp = pts(Hinge_Pointx + 1) + 5000
                FY1 = pts(Hinge_Pointx) + (5000 / Fnewgrad)
            End If

            If Fx3 <= Fy3 And FnewY > FX1 Then
                FnewZTmp = pts(Hinge_Pointx + 1) + 5000
                FY1 = pts(Hinge_Pointx) + (5000 / Fnewgrad)
            End If

            End_PtN(0) = FY1
            End_PtN(1) = FnewZTmp


        Catch ex As Exception
            MsgBox("Error grading feature line: " & ex.Message)
            Exit Function
        End Try

        ' ************

        Distance_EXT = Sqrt((pts(Hinge_Pointx) - FY1) * (pts(Hinge_Pointx) - FY1) + (pts(Hinge_Pointx + 1) - FnewZTmp) * (pts(Hinge_Pointx + 1) - FnewZTmp))

        ' Old_Grade is the intercept b1 of the gradient line y = m·x + b1 through the far point.
        ' Finter is the perpendicular slope -1/m, and x1 is the intercept of the perpendicular
        ' through the far point.
        Old_Grade = FnewZTmp - (Fnewgrad * FY1)

        Finter = (-1 / Fnewgrad)
        x1 = FnewZTmp - (Finter * FY1)  ' b2
        Fnew_X1 = x1 - Old_Grade
        Fnew_Y1 = (-Finter) + Fnewgrad
        ' Intersecting the two lines gives x = (b2−b1)/(m+1/m). Both lines pass through the far
        ' point, so Freturn and Freturn1 here are just the far point. The same formula is reused
        ' in the loop for each vertex.
        Freturn = Fnew_X1 / Fnew_Y1
        Freturn1 = Fnewgrad * Freturn + Old_Grade


        Dim m_seg_cnt As Short
        Dim i As Object
        m_seg_cnt = 0
        Try
            For i = 1 To aFeature_Line_PTCount


                ' i-1 is the vertex index and m_seg_cnt its array offset. The hinge is set to
                ' Bay_Elevation directly, while every other vertex is projected.
                If i - 1 = Hinge_Point_Index Then


                    pts(m_seg_cnt + 2) = Bay_Elevation
                Else


                    NewPts(0) = pts(m_seg_cnt)
                    NewPts(1) = pts(m_seg_cnt + 1)


                    Dim FY2 As Double
                    ' A line with gradient m is drawn through the vertex and meets the far
                    ' perpendicular. Distance_Proj is the length from the vertex to that meeting
                    ' point.
                    FY2 = NewPts(1) - (Fnewgrad * NewPts(0))
                    Fnew_X1 = x1 - FY2
                    Fnew_Y1 = (-Finter) + Fnewgrad
                    Freturn = Fnew_X1 / Fnew_Y1
                    Freturn1 = Fnewgrad * Freturn + FY2

                    Distance_Proj = Sqrt(((NewPts(0) - Freturn) * (NewPts(0) - Freturn)) + ((NewPts(1) - Freturn1) * (NewPts(1) - Freturn1)))
                    Dim new_z As Double
                    Dim my_char As String
                    Dim my_string As String

                    ' Bay_Grade is a percentage, so 2 becomes 0.02. It passes through String
                    ' variables and is converted back to a number by the arithmetic.
                    my_char = Bay_Grade / 100
                    my_string = my_char

                    ' DIRECTION - if +ve then +ve

                    If my_char < 0 Then

                        new_z = Bay_Elevation + (Distance_Proj * my_string) + Abs(Distance_EXT * my_string)

                    Else


                        new_z = Bay_Elevation + (Distance_Proj * my_string) - Abs(Distance_EXT * my_string)

                    End If

                    pts(m_seg_cnt + 2) = new_z

                End If

                ' The offset moves by 3 for each vertex. After the loop it points one past the
                ' last triple.
                m_seg_cnt = m_seg_cnt + 3

            Next
        Catch ex As Exception

        End Try
        ' ********************************



        f_Dist_Extension.Text = Distance_EXT
        f_y_intercept2.Text = x1
        f_The_Gradient.Text = Fnewgrad
        f_Perp_Gradient.Text = Finter


        ' After a full loop, m_seg_cnt−1 is the last vertex's Z. That Z is set equal to the first
        ' vertex's Z.
        pts(m_seg_cnt - 1) = pts(2) ' COPY THE START PT AND DO THE END PT


        ' SetPointsElevation writes the edited Z values back to the feature line between the two
        ' Update calls.
        oFeature.Update()
        oFeature.SetPointsElevation(pts)
        oFeature.Update()


        Dim bIsDefaultSurfaceStyle As Boolean
        Dim objectIds() As AcadEntity
        Dim fnData() As Short
        Dim fnValue() As Object
        Dim Surface As AeccTinSurface

        bIsDefaultSurfaceStyle = True
        Dim Use_Existing_Surface As Boolean
        Use_Existing_Surface = False
        ReDim objectIds(0)
        ReDim fnData(1)
        ReDim fnValue(1)


        If Create_Surface.CheckState = CheckState.Checked Then
            For Surf_Index As Short = 0 To oSurfaces.Count - 1
                If aDesign_Surface = oSurfaces.Item(Surf_Index).Name Then ' Surface exists
                    Use_Existing_Surface = True
                End If
            Next

            If Use_Existing_Surface = True Then

                Surface = oSurfaces.Item(aDesign_Surface)
                ' An existing surface is reused only if its description is "b-", which is what
                ' this code gives new surfaces. Its earlier breakline with this description is
                ' removed first so it is not added twice.
                If Surface.Description = "b-" Then
                    bIsDefaultSurfaceStyle = False
                    Surface.Breaklines.Remove("Added by LandForm")    ' ITS A TIN SO ADD NEXT SEGMENT TO THE TIN - change the description to "n-" after - newer one is a natural surface

                End If


            End If

            If bIsDefaultSurfaceStyle = True Then
                oTinCreationData.BaseLayer = "0"
                oTinCreationData.Layer = "0"
                oTinCreationData.Description = "b-"
                oTinCreationData.Name = aDesign_Surface
                oTinCreationData.Style = oSurfaceStyle.Name
                Design_Surface = g_oDocument.Surfaces.AddTinSurface(oTinCreationData)

                If Design_Surface Is Nothing Then
                    MsgBox("Error trying to create surface: " & Err.Description)
                    Exit Function
                End If
            End If

            If bIsDefaultSurfaceStyle = False Then ' It is a surface
                Design_Surface = Surface
            End If


            objectIds(0) = oFeature

            Dim width As Double
            width = 1.0

            Dim this_name As AcadEntity

            this_name = oFeature

            Dim en_des As AcadPolyline
            Dim my_bdy_line As String

            my_bdy_line = aDesign_Surface + "BDY"


            ' CREATE AN POLYLINE BOUNDARY LIKE OTHERS
            en_des = ThisDrawing.ModelSpace.AddPolyline(pts)
            en_des.Layer = Global_Settings.BDY_Layer
            ' XData group code 1001 holds the registered application name and 1000 holds a string.
            ' Together they tag the polyline with the surface name plus "BDY".
            fnData(0) = 1001
            fnData(1) = 1000
            fnValue(0) = "Land Form"
            fnValue(1) = my_bdy_line
            en_des.SetXData(fnData, fnValue)


            Dim BL As AeccSurfaceBreakline
            ' The graded feature line is added as a breakline under the fixed description that the
            ' reuse branch above removes.
            BL = Design_Surface.Breaklines.AddStandardBreakline(objectIds, "Added by LandForm", 1.0)
            Design_Surface.Update()
            Dim boundary As AeccSurfaceBoundary

            ' REMOVE THE OUTER POLYS FIRST BEFORE OBTAINING FROM FL

            Dim s As Integer
            Try

                ' Existing boundaries are removed so the new polyline becomes the only outer
                ' boundary. Any failure here or in Add is reported to the user.
                If Design_Surface.Boundaries.Count > 0 Then

                    ' A single boundary is removed from the surface only. With several, each is
                    ' removed from the drawing and the surface, counting down so the remaining
                    ' indices stay valid while removing.
                    If Design_Surface.Boundaries.Count = 1 Then
                        Design_Surface.Boundaries.Remove(0, AeccDeleteDefinitionFromType.aeccDeleteFromSurface)
                    Else
                        For s = Design_Surface.Boundaries.Count - 1 To 0 Step -1
                            Design_Surface.Boundaries.Remove(s, AeccDeleteDefinitionFromType.aeccDeleteFromDrawingAndSurface) ' Remove outer border

                        Next
                    End If
                End If


                boundary = Design_Surface.Boundaries.Add(en_des, "Outer", AeccBoundaryType.aeccBoundaryOuter, True, width) ' Add the new poly as the new outer poly
            Catch ex As Exception
                MsgBox("Error updating surface boundary: " & ex.Message)
            End Try

            ' MAKE A BOUNDARY POLYLINE
            ' XDATA  --- Do we need both a Surface XDATA and an XDATA for the FL - No the BDY Must be correct

            Bay_Boundary = en_des ' My name is this
            ' Bay_Boundary keeps the new boundary polyline as a class field once it is on the
            ' boundary layer.
            Bay_Boundary.Layer = Global_Settings.BDY_Layer

            Design_Surface.Rebuild()

        Else

            ' Without Create_Surface, nothing new is created. The surface named aDesign_Surface is
            ' looked up and rebuilt so it reflects the feature line's new elevations.
            Surface = oSurfaces.Item(aDesign_Surface)
            Design_Surface = Surface
            Design_Surface.Rebuild()

        End If


    End Function ' END OF FUNCTION

End Class ' END OF CLASS
