' Grades a bay feature line in the Civil 3D drawing from a hinge vertex toward a grade point, then
' optionally builds or refreshes a design TIN surface from it. Grade_Bay2 reads the line's
' vertices as a flat x,y,z array, finds the slope from the hinge to the grade point and a far
' point 5000 units in Y along that line, and sets each vertex elevation from its distance along
' that direction at the bay grade. It writes the new elevations back to the feature line, which is
' then added as a breakline and the source of an outer boundary polyline. Form text boxes are read
' as inputs and written with results, and oFeature, Bay_Boundary and the Civil application objects
' are shared state. UserForm_Activate reloads the settings each time the form activates, unless a
' one-shot flag asks it to skip.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Microsoft.VisualBasic.ControlChars

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    Private Sub Simple_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    ''' <summary>
    ''' After this runs, exactly one of FL_Frame and Surface_Frame is visible; the 1 and 0 convert
    ''' to True and False.
    ''' </summary>
    Private Sub Surface_Change()
        If FL.Checked = True Then
            FL_Frame.Visible = 1
            Surface_Frame.Visible = 0
        Else
            FL_Frame.Visible = 0
            Surface_Frame.Visible = 1
        End If
    End Sub

    Private Sub Surface_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub


    Private Sub UserForm_Activate()

        'please note this form has to not be updated when the gradient angle is printed as an on form assembly point

        '************NOTE IMPORTANT ******************************
        'this is to cater for the factt that when we print an assembly we want to prevent the for from being updateed.



        If No_Update.Text = 1 Then
            ' No_Update works as a one-shot flag: a value of 1 skips the refresh once and is reset
            ' to 0, so the next activation refreshes again.
            No_Update.Text = 0
            GoTo L1
        End If


        ' The settings are loaded, saved back, then loaded again, so the form is filled from what
        ' was just written before ACT_Grade_FL_Form runs.
        Open_Settings_File()
        Save_Settings_File()
        Open_Settings_File()
        ACT_Grade_FL_Form()

L1:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Bay_Elevation is ByRef: when it is 0 and a natural surface is named, it is replaced by the
    ''' sampled hinge elevation and the caller sees it. aGA_X/aGA_Y give the slope, but the
    ''' GA_X/GA_Y text boxes give the side and bearing, so both must hold the same grade point.
    ''' Hinge_Point_Index is zero-based and must be below aFeature_Line_PTCount.
    ''' </summary>
    Public Function Grade_Bay2(ByRef BFL As Autodesk.AECC.Interop.Land.AeccLandFeatureLine, ByRef aFeature_Line_Name As String, ByRef Hinge_Point_Index As Integer, ByRef aGA_X As Double, ByRef aGA_Y As Double, ByRef aFeature_Line_PTCount As Integer, ByRef Bay_Grade As Double, ByRef Bay_Elevation As Double, ByRef aDesign_Surface As String)

        '**************************************************************************************************************************
        'This function for this form actyally grades the bay once extended out to the boundary of the bays forn any hinge point passed to it.
        '**************************************************************************************************************************

        Dim i As Object
        Dim Boundary_Number As Integer

        Dim Slave_PT As Object
        Dim Slave_Start_PT_G(2) As Double

        Dim PhVt(2) As Double
        Dim Slave_Tr As Autodesk.AECC.Interop.Land.AeccTinSurface

        Dim n As Double
        Dim n1 As Double

        Dim Slave_Dist_Ext As Double
        Dim Slave_y_Int As Double
        Dim Slave_y_Int2 As Double
        Dim Slave_Perp_Gradient As Double
        Dim X6 As Double
        Dim Y6 As Double
        Dim Slave_Dist As Double
        Dim Grade_Point_Elevation As Double

        Dim Feature_Line_Slope As Double

        Dim Boundary_Name As String
        Dim Vertex_Z As Double

        Try

            Dim app As AcadApplication
            Dim Doc As Object

            Doc = ThisDrawing.Application
            app = ThisDrawing.Application
            ' If the Civil application object cannot be obtained, the user is told and the
            ' function returns without grading anything.
            g_oCivilApp = app.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

            If g_oCivilApp Is Nothing Then
                MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
                GoTo Exit_Sub_3
            End If

            g_oDocument = g_oCivilApp.ActiveDocument

            Dim Points As Autodesk.AECC.Interop.Land.AeccPoints

            Points = g_oDocument.Points


            ' Declare and initialize local variables
            Dim Slave_PT_Out(1) As Double
            Dim p2AeccTinSurface As Autodesk.AECC.Interop.Land.AeccTinSurface
            Dim Line As Autodesk.AutoCAD.Interop.Common.AcadLine
            Dim Line_2(2) As Double
            Dim Slope_String As String
            Dim Slope_String2 As String
            Dim aSlave_Pt As Double

            Dim Slave_End_Pt As Double
            Dim Slave_Start_Pt As Double

            Dim Y_yint As Double

            Dim Slave_PT_Z5 As Integer
            Dim sLINE2_PTS(2) As Double

            Dim Bearing_Deg As Double
            Dim Line_1(2) As Double
            Dim Slave_Voids As Object


            Dim Design_Surface_Style As Autodesk.AECC.Interop.Land.AeccSurfaceStyle
            Design_Surface_Style = g_oDocument.SurfaceStyles(Global_Settings.Design_Surface_Styles)

            Dim m_oTinSurfData As Autodesk.AECC.Interop.Land.AeccTinCreationData

            m_oTinSurfData = New Autodesk.AECC.Interop.Land.AeccTinCreationData
            Dim Survey_Surfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
            Dim aSurface_ID As Object


            Survey_Surfaces = g_oDocument.Surfaces
            Dim Sv_Ptr As Integer


            If Natural_Surface.Text = "" Then
            Else
                aSurface_ID = Survey_Surfaces.Item(Natural_Surface.Text)
                p2AeccTinSurface = Survey_Surfaces.Item(Natural_Surface.Text)
            End If

            If p2AeccTinSurface IsNot Nothing Then
                Mean_Grade.Text = p2AeccTinSurface.Statistics.MeanGrade
            End If

            Try
                oFeature = BFL

                ' GetPoints returns one flat array, three values (x, y, z) per vertex in order;
                ' every index below is computed into it.
                Slave_Voids = oFeature.GetPoints(Autodesk.AECC.Interop.Land.AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)

                Slave_PT_Out(0) = aGA_X + 0.001
                Slave_PT_Out(1) = aGA_Y + 0.001



                ' Both branches give three times the index, the position of the hinge's X; for
                ' index 2 the hinge is at positions 6, 7 and 8.
                If Hinge_Point_Index = 0 Then
                    Boundary_Number = 0
                Else : Boundary_Number = Hinge_Point_Index * 3
                End If


                Slave_Start_PT_G(0) = Slave_Voids(Boundary_Number)
                Slave_Start_PT_G(1) = Slave_Voids(Boundary_Number + 1)
                Slave_Start_PT_G(2) = Slave_Voids(Boundary_Number + 2)



                Slave_PT = Slave_PT_Out
                ' The slope runs from the hinge to the grade point, with 0.0001 added to the rise;
                ' a zero rise gives 0.000001, a zero run divides by 0.000001. Example: hinge
                ' (10,20), grade point (14,23) becomes (14.001,23.001), slope = 3.0011 / 4.001 ≈
                ' 0.7501.
                If Slave_PT(1) - Slave_Voids(Boundary_Number + 1) = 0 Then
                    Feature_Line_Slope = 0.000001
                Else
                    If Slave_PT(0) - Slave_Voids(Boundary_Number) = 0 Then
                        Feature_Line_Slope = (Slave_PT(1) - Slave_Voids(Boundary_Number + 1) + 0.0001) / 0.000001
                    Else
                        Feature_Line_Slope = (Slave_PT(1) - Slave_Voids(Boundary_Number + 1) + 0.0001) / (Slave_PT(0) - Slave_Voids(Boundary_Number))
                    End If
                End If

                ' A Bay_Elevation of exactly 0 counts as not yet set, so only then is the hinge
                ' elevation read from the natural surface.
                If Natural_Surface.Text = "" Or Bay_Elevation <> 0 Then
                    GoTo Grade_Point_11_X
                End If
                ' The hinge elevation is sampled at the hinge X,Y and rounded to 2 decimals before
                ' being shown and stored.
                Grade_Point_Elevation = aSurface_ID.FindElevationAtXY(Slave_Voids(Boundary_Number), Slave_Voids(Boundary_Number + 1))
                Grade_Point_Elevation = FormatNumber(Grade_Point_Elevation, 2)
                Hinge_Pont_Z.Text = Grade_Point_Elevation
                Bay_Elevation = Grade_Point_Elevation


Grade_Point_11_X:
                '**************************************************************************************
                Dim Y_0 As Double
                Dim Z_0 As Double
                Dim X_0 As Double
                Dim Hinge_X As Double

                ' The 0.0001 added to Y matches the offset used for the temporary line below.
                Y_0 = GA_Y.Text + 0.0001
                Z_0 = Slave_Voids(Boundary_Number + 1)
                X_0 = GA_X.Text
                Hinge_X = Slave_Voids(Boundary_Number)

                Line_1(0) = Slave_Voids(Boundary_Number)
                Line_1(1) = Slave_Voids(Boundary_Number + 1)

                Line_2(0) = GA_X.Text
                Line_2(1) = GA_Y.Text + 0.0001

                Line = ThisDrawing.ModelSpace.AddLine(Line_1, Line_2)
                Slope_Type.Text = "1"
                Bearing_Deg = Line.Angle * 57.2957795
                Bearing.Text = FormatNumber(Bearing_Deg, Global_Settings.Decimal_Places)
                Angle_Radians.Text = Line.Angle

                ' The four bearing ranges are tested in order and a later match overwrites an
                ' earlier one; a bearing in none of them leaves Slope_Type at "1".
                If Bearing_Deg >= Global_Settings.STR_1 And Bearing_Deg < Global_Settings.STR_2 Then
                    Slope_Type.Text = "1"
                End If
                If Bearing_Deg >= Global_Settings.STR_3 And Bearing_Deg < Global_Settings.STR_4 Then
                    Slope_Type.Text = "4"
                End If
                If Bearing_Deg >= Global_Settings.STR_5 And Bearing_Deg < Global_Settings.STR_6 Then
                    Slope_Type.Text = "3"
                End If
                If Bearing_Deg >= Global_Settings.STR_7 And Bearing_Deg < Global_Settings.STR_8 Then
                    Slope_Type.Text = "2"
                End If
                Line.Delete()


                ' The far point lies 5000 units in Y beyond the hinge, on the line towards the
                ' grade point, with X offset 5000 / slope. Z_0 holds the hinge Y, not an
                ' elevation. A grade point with the hinge X takes the side from Y alone; if Y_0
                ' matches the hinge Y, no branch runs and both values stay 0.
                If X_0 <= Hinge_X And Y_0 < Z_0 Then
                    Slave_End_Pt = Slave_Voids(Boundary_Number + 1) - 5000
                    Slave_Start_Pt = Slave_Voids(Boundary_Number) - (5000 / Feature_Line_Slope)
                End If
                If X_0 > Hinge_X And Y_0 < Z_0 Then
                    Slave_End_Pt = Slave_Voids(Boundary_Number + 1) - 5000
                    Slave_Start_Pt = Slave_Voids(Boundary_Number) - (5000 / Feature_Line_Slope)
                End If
                If X_0 > Hinge_X And Y_0 > Z_0 Then
                    Slave_End_Pt = Slave_Voids(Boundary_Number + 1) + 5000
                    Slave_Start_Pt = Slave_Voids(Boundary_Number) + (5000 / Feature_Line_Slope)
                End If
                If X_0 <= Hinge_X And Y_0 > Z_0 Then
                    Slave_End_Pt = Slave_Voids(Boundary_Number + 1) + 5000
                    Slave_Start_Pt = Slave_Voids(Boundary_Number) + (5000 / Feature_Line_Slope)
                End If
                '========================================================

                PhVt(0) = Slave_Start_Pt
                PhVt(1) = Slave_End_Pt

                '*******************************************************************


            Catch
                ' Any failure while reading the points or computing the slope is passed to the
                ' outer handler, which shows it and ends the grading.
                Throw
            End Try

            'Now define the lines formed by the intersection of the grade line and the 2 previous lines either side.

            Slave_Dist_Ext = Math.Sqrt(((Slave_Voids(Boundary_Number) - Slave_Start_Pt) * (Slave_Voids(Boundary_Number) - Slave_Start_Pt)) + ((Slave_Voids(Boundary_Number + 1) - Slave_End_Pt) * (Slave_Voids(Boundary_Number + 1) - Slave_End_Pt)))
            '****************************************************************************************
            'Part4 - Do the calcs on the grade line.
            '****************************************************************************************
            '*******************************************************************************************
            'do y to x
            '***********************************************************************************************************

            Slave_y_Int2 = Slave_End_Pt - (Feature_Line_Slope * Slave_Start_Pt)
            ' The distance from the hinge to the far point is the reference length. With slope
            ' 0.75 the far point lies 5000 in Y and 6666.67 in X away, so the distance is 8333.33.
            ' The perpendicular to the grade line through the far point has gradient -1/slope and
            ' intercept Slave_y_Int; the loop measures every vertex against that perpendicular.
            Slave_Perp_Gradient = (-1 / Feature_Line_Slope)
            Slave_y_Int = Slave_End_Pt - (Slave_Perp_Gradient * Slave_Start_Pt)
            n = Slave_y_Int - Slave_y_Int2
            n1 = -Slave_Perp_Gradient + Feature_Line_Slope
            X6 = n / n1
            Y6 = (Feature_Line_Slope * X6) + Slave_y_Int2
            ' Y6 is the intercept otherwise known as Y.
            '*************************************************************************************************************


            '****************************************************************************************
            Slave_PT_Z5 = 0 'needed to convert the 3d grading co-odr to 2D when calculating the grading distance.

            Try
                ' Slave_PT_Z5 steps 0, 3, 6… to each vertex's X. The hinge keeps Bay_Elevation
                ' exactly. If any step throws, the loop stops quietly and the remaining vertices
                ' keep their original elevations.
                For i = 1 To aFeature_Line_PTCount
                    '****************************************************************************************************
                    If i - 1 = Hinge_Point_Index Then

                        Slave_Voids(Slave_PT_Z5 + 2) = Bay_Elevation

                    Else

                        'get one point at a time starting with 1
                        aSlave_Pt = Slave_Voids(Slave_PT_Z5)
                        sLINE2_PTS(0) = aSlave_Pt
                        aSlave_Pt = Slave_Voids(Slave_PT_Z5 + 1)
                        sLINE2_PTS(1) = aSlave_Pt
                        ' A line with the grade slope is drawn through the vertex and meets the
                        ' far perpendicular at (X6,Y6). Slave_Dist is the vertex's distance to the
                        ' perpendicular, measured along the grade direction. The hinge's own
                        ' distance equals Slave_Dist_Ext.
                        Y_yint = sLINE2_PTS(1) - (Feature_Line_Slope * sLINE2_PTS(0))
                        n = Slave_y_Int - Y_yint
                        n1 = -Slave_Perp_Gradient + Feature_Line_Slope
                        X6 = n / n1
                        Y6 = (Feature_Line_Slope * X6) + Y_yint
                        '**************************************************************************************************
                        Slave_Dist = Math.Sqrt(((sLINE2_PTS(0) - X6) * (sLINE2_PTS(0) - X6)) + ((sLINE2_PTS(1) - Y6) * (sLINE2_PTS(1) - Y6)))

                        ' The percent grade becomes a fraction held as text and converted back in
                        ' the arithmetic. Both branches reduce to Z = Bay_Elevation − grade ×
                        ' (Slave_Dist_Ext − Slave_Dist). Example: elevation 50, grade 2, a vertex
                        ' 10 units nearer the far perpendicular than the hinge gives 50 − 0.02 ×
                        ' 10 = 49.8.
                        Slope_String = Bay_Grade / 100
                        Slope_String2 = Slope_String

                        If Slope_String < 0 Then
                            Vertex_Z = Bay_Elevation + (Slave_Dist * Slope_String2) + Math.Abs(Slave_Dist_Ext * Slope_String2)

                        Else
                            Vertex_Z = Bay_Elevation + (Slave_Dist * Slope_String2) - Math.Abs(Slave_Dist_Ext * Slope_String2)

                        End If

                        Slave_Voids(Slave_PT_Z5 + 2) = Vertex_Z

                    End If

                    Slave_PT_Z5 = Slave_PT_Z5 + 3

                Next i

            Catch
            End Try

            '*****************************************************************************************************************************

            f_Dist_Extension.Text = Slave_Dist_Ext
            f_y_intercept2.Text = Slave_y_Int
            f_The_Gradient.Text = Feature_Line_Slope
            f_Perp_Gradient.Text = Slave_Perp_Gradient

            ' After a full loop Slave_PT_Z5 is 3 × count, so this sets the last vertex's Z to the
            ' first vertex's Z, making the closing vertex match the start.
            Slave_Voids(Slave_PT_Z5 - 1) = Slave_Voids(2)


            ' The new elevations from the whole array are applied in one call between two updates
            ' of the feature line.
            oFeature.Update()
            oFeature.SetPointsElevation((Slave_Voids))
            oFeature.Update()


            'Now create the simple surface and build the boundary polyline from the grading feature line and modify the previous boundary polyline
            Dim aSurface_Exists As Boolean


            Dim Existing_Tin As Autodesk.AECC.Interop.Land.AeccTinSurface

            Dim Surface2_Exists As Boolean
            Dim Extension_Multiplication As Double


            Dim Slave_Feature_Line_Coll(0) As Autodesk.AutoCAD.Interop.Common.AcadEntity
            Dim Slave_Feature_Line_ID As Autodesk.AutoCAD.Interop.Common.AcadEntity

            Dim Survey_Tin As Autodesk.AECC.Interop.Land.AeccTinSurface

            aSurface_Exists = False
            Surface2_Exists = False


            If Create_Surface.CheckState = CheckState.Checked Then
                For Sv_Ptr = 0 To Survey_Surfaces.Count - 1
                    If aDesign_Surface = Survey_Surfaces.Item(Sv_Ptr).Name Then
                        Surface2_Exists = True
                    End If
                Next

                If Surface2_Exists = True Then


                    Try
                        Existing_Tin = Survey_Surfaces.Item(aDesign_Surface)

                        If Existing_Tin.Description = "b-" Then
                            aSurface_Exists = True
                            Existing_Tin.Breaklines.Remove("Added by LandForm")
                        End If

                    Catch

                    End Try
                End If




                If aSurface_Exists Then

                Else

                    ' The new surface gets the "b-" description so later calls recognise and reuse
                    ' it.
                    m_oTinSurfData.BaseLayer = "0"
                    m_oTinSurfData.Layer = "0"
                    m_oTinSurfData.Description = "b-"
                    m_oTinSurfData.Name = aDesign_Surface

                    m_oTinSurfData.Style = Design_Surface_Style.Name


                    Survey_Tin = g_oDocument.Surfaces.AddTinSurface(m_oTinSurfData)

                    If Survey_Tin Is Nothing Then

                        MsgBox("Error trying to create surface: " + Err.Description)
                        GoTo Exit_Sub_3
                    End If
                End If

                If aSurface_Exists = False Then
                    Slave_Tr = Survey_Tin
                    'Now create the boundary line starting with the breakline on the surface
                Else
                    Slave_Tr = Existing_Tin

                End If


                Slave_Feature_Line_Coll(0) = oFeature
                Extension_Multiplication = 1

                Slave_Feature_Line_ID = oFeature
                Boundary_Name = aDesign_Surface & "BDY"

                Dim Poly As Autodesk.AutoCAD.Interop.Common.AcadPolyline ' acadPolyline
                Try


                    ' The boundary polyline takes the graded 3D vertices directly. Its XData pairs
                    ' group code 1001 (application name) with 1000 (string) to tag it with
                    ' Boundary_Name. Failures here are ignored, leaving Poly unset.
                    Poly = ThisDrawing.ModelSpace.AddPolyline(Slave_Voids)
                    Poly.Layer = Global_Settings.BDY_Layer
                    Dim Cx2(1) As Short
                    Dim Cy2(1) As Object

                    Cx2(0) = 1001 'this is XDataTypeRegAppName
                    Cx2(1) = 1000 ' XDataTypeString 

                    Cy2(0) = "Land Form"
                    Cy2(1) = Boundary_Name


                    Poly.SetXData(Cx2, Cy2)
                Catch
                End Try

                Slave_Tr.Breaklines.AddStandardBreakline(Slave_Feature_Line_Coll, "Added by LandForm", 1)
                Slave_Tr.Update()

                Try
                    ' A single boundary is removed from the surface only. With several, index 0 is
                    ' removed once per boundary counted at loop start, deleting each from the
                    ' drawing too.
                    If Slave_Tr.Boundaries.Count > 0 Then

                        If Slave_Tr.Boundaries.Count = 1 Then

                            Slave_Tr.Boundaries.Remove(0, Autodesk.AECC.Interop.Land.AeccDeleteDefinitionFromType.aeccDeleteFromSurface)

                        Else
                            For Boundary_Ptr As Integer = 0 To Slave_Tr.Boundaries.Count - 1
                                Slave_Tr.Boundaries.Remove(0, Autodesk.AECC.Interop.Land.AeccDeleteDefinitionFromType.aeccDeleteFromDrawingAndSurface)
                            Next
                        End If
                    End If

                    ' The new polyline becomes the single outer boundary. Errors in removing or
                    ' adding boundaries are ignored and the surface is still rebuilt.
                    Slave_Tr.Boundaries.Add(Poly, "Outer", Autodesk.AECC.Interop.Land.AeccBoundaryType.aeccBoundaryOuter, 1, Extension_Multiplication)

                Catch
                End Try

                ' Bay_Boundary keeps the new boundary polyline for use outside this function.
                Bay_Boundary = Poly

                Bay_Boundary.Layer = Global_Settings.BDY_Layer

                Slave_Tr.Rebuild()


            Else
                ' The existing design surface is rebuilt so it picks up the feature line's new
                ' elevations.
                Survey_Tin = Survey_Surfaces.Item(aDesign_Surface)
                Slave_Tr = Survey_Tin
                Slave_Tr.Rebuild()



            End If

            '*********************************************************************************************************************
        Catch Ex As System.Exception
            ' Every unhandled failure in grading or surface work ends here with the message and
            ' stack trace shown to the user.
            MsgBox(Ex.Message + vbCrLf + Ex.StackTrace)

        End Try

Exit_Sub_3:

        Exit Function

    End Function

End Class
