' Grades a Civil 3D feature line as a plane tilted about one vertex, builds or refreshes a TIN
' design surface from it, lists natural surfaces, and saves the form's fields to text records.
' Load_Surfaces fills Natural_Surface, which Grade_Bay reads for the hinge elevation and the mean
' grade. Grade_Bay also reads GA_X, GA_Y and Create_Surface, and writes the bearing, the slope
' type and its intermediate geometry back into form controls. Save_Grade_Form and
' Save_Grade_Form_BU then write those controls, in a fixed field order, to .dat files in a folder
' beside the drawing. Grade_Bay and Load_Surfaces both set the shared g_oCivilApp and g_oDocument,
' and Grade_Bay leaves the found line in oFeature and its boundary polyline in Bay_Boundary.
Imports System.Math
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land


Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grades the named feature line as a plane tilted about vertex Hinge_Point_Index. Each vertex
    ''' gets Bay_Elevation minus Bay_Grade percent of its distance from the hinge, measured along
    ''' the hinge-to-direction-point line, so with a positive grade the line falls toward the
    ''' direction point. Bay_Elevation is ByRef and is overwritten when it is sampled from the
    ''' natural surface. The bearing and the far-point side come from the GA_X and GA_Y text boxes,
    ''' not from the aGA parameters, so both are expected to hold the same point.
    ''' </summary>
    Public Function Grade_Bay(ByRef aFeature_Line_Name As String, ByRef Hinge_Point_Index As Integer, ByRef aGA_X As Double, ByRef aGA_Y As Double, ByRef aFeature_Line_PTCount As Integer, ByRef Bay_Grade As Double, ByRef Bay_Elevation As Double, ByRef aDesign_Surface As String)
        Dim Civil_App_Result As Object
        Dim acadApp As Object
        Dim acAppl As AcadApplication

        Dim AECC_Points As AeccPoints
        Dim COGO_POINT As AeccPoint
        Dim Bearing_line_1 As AcadLine
        Dim Z_Point As Double
        Dim Test_Pt(2) As Double
        Dim Ch1 As Object
        Dim GA_Pt(1) As Double
        Dim Grade_Value_Str, Grade_Value_Str_Copy As String
        Dim The_Gradient, Perp_Gradient, y_intercept, y_intercept2, Intercept_Diff, Slope_Diff, FP1X, FP1Y As Double
        Dim p1(2), p2(2), ZE(2) As Double
        Dim Bearing_Angle As Double
        Dim BackSight_BB(2), LL1(2), LL2(2) As Double
        Dim Gradient_Distance, Point_Intercept, Item_Grade As Double
        Dim Specified_Gradient_BB(2) As Double
        Dim POINT_NAME_1 As Object
        Dim Line_Name As String
        Dim AECC_LandFeature_Line As AeccLandFeatureLine
        Dim Feature_Line_Points As Object
        Dim Point_Index As Integer
        Dim Coordinate_Value, FX, FY, Grade_Extension As Double
        Dim counter As Integer
        Dim oVertex_Points As AcadPolyline
        Dim aNew_XYs(50) As Double
        Dim oXYZ_Points As Object

        Dim oSurfaceStyle_1 As AeccSurfaceStyle
        Dim oTinSurfaceCreationData As AeccTinCreationData
        Dim oSurfaces As AeccSurfaces
        Dim oSurface, oMissingSurf, oNatural_Surface As AeccTinSurface
        Dim Natural_Surf_Obj As Object
        Dim Index_Feat_Line As Object

        Dim Surf_Name As String
        Dim Site_Counter, iCounter, ERROR_Find As Integer
        Dim Found_Feature_Line As Boolean
        Dim oSites As AeccSites
        Dim oSite As AeccSite
        Dim GY1, GY2, GX1, GX2 As Double
        Dim FL_Points_Counter As Integer
        Dim Mid_Text_Str As String
        Dim oSurfaceBoundaries As AeccSurfaceBoundaries
        Dim is_new_design_surface As Boolean
        Dim Surface_Counter As Integer
        Dim SURFACE_EXISTS As Boolean
        Dim oEnts() As AcadEntity
        Dim Area_Val As Double
        Dim BDY_Line As AcadEntity
        Dim xData() As Short     ' setup the DXF group codes for the data
        Dim xValue() As Object    'setup the Values to be associated with the group codes
        Dim Union_Design_Surface, Union_Survey_Surface As Object
        Dim oBoundaryPoly As AcadPolyline
        Dim BDY_Name As String
        Dim count_grades As Integer
        Dim Boundary_Counter As Integer

        acadApp = ThisDrawing.Application
        acAppl = ThisDrawing.Application
        ' The Civil 3D land application is reached through COM from the AutoCAD application
        ' object, and its active document supplies the point, surface, site and style collections
        ' used below.
        g_oCivilApp = acAppl.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If (g_oCivilApp Is Nothing) Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Civil_App_Result = False
        End If
        g_oDocument = g_oCivilApp.ActiveDocument
        AECC_Points = g_oDocument.Points

        Feature_Line_Points = Nothing

        ' The style is looked up by the name held in Global_Settings, and its name is applied to
        ' any design surface created further down.
        oSurfaceStyle_1 = g_oDocument.SurfaceStyles.Item(Global_Settings.Design_Surface_Styles)

        ''Create New Surface Sub Procedure -------------------
        oTinSurfaceCreationData = New AeccTinCreationData
        oSurfaces = g_oDocument.Surfaces

        If Natural_Surface.Text = "" Then
        Else
            ' The natural surface is fetched twice: the late-bound object is used for
            ' FindElevationAtXY and the typed one for its statistics.
            Natural_Surf_Obj = oSurfaces.Item(Natural_Surface.Text)
            oNatural_Surface = oSurfaces.Item(Natural_Surface.Text)
            Mean_Grade.Text = oNatural_Surface.Statistics.MeanGrade
        End If

        Found_Feature_Line = False
        oSites = g_oDocument.Sites

        'Find the feature line in the sites
        For Site_Counter = 0 To oSites.Count - 1
            ' Sites are searched in order and the first site whose FeatureLines collection yields
            ' the name wins. A lookup that throws counts as not found in that site, and later
            ' sites are still tried.
            oSite = oSites.Item(Site_Counter)
            ERROR_Find = 0
            If Not Found_Feature_Line Then
                Try
                    oFeature = oSite.FeatureLines.Item(aFeature_Line_Name)
                Catch ex As Exception
                    ERROR_Find = 1
                End Try
                If ERROR_Find = 0 Then
                    Found_Feature_Line = True
                    ' GetPoints returns a flat array of X, Y, Z triples, so vertex k occupies
                    ' indices 3k to 3k+2.
                    Feature_Line_Points = oFeature.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
                End If
            End If
        Next

        If Not Found_Feature_Line Then
            MsgBox("Feature line " & aFeature_Line_Name & " not found, exit.")
            Exit Function
        End If

        ' Both branches give three times the index, so vertex 0 starts at offset 0.
        If Hinge_Point_Index = 0 Then
            Point_Index = 0
        Else
            Point_Index = Hinge_Point_Index * 3
        End If

        p1(0) = Feature_Line_Points(Point_Index)
        p1(1) = Feature_Line_Points(Point_Index + 1)
        p1(2) = Feature_Line_Points(Point_Index + 2)

        ' The direction point is nudged by 0.001 in X and Y before the slope is taken.
        GA_Pt(0) = aGA_X + 0.001
        GA_Pt(1) = aGA_Y + 0.001
        Ch1 = GA_Pt

        'Gradient from the hinge point to the grade direction point
        If Ch1(1) - Feature_Line_Points(Point_Index + 1) = 0 Then
            ' A horizontal direction gets a tiny non-zero slope so that the later -1 /
            ' The_Gradient and 5000 / The_Gradient stay finite.
            The_Gradient = 0.000001
        ElseIf Ch1(0) - Feature_Line_Points(Point_Index) = 0 Then
            ' A vertical direction divides by 0.000001 instead of zero, which gives a very steep
            ' slope. The extra 0.0001 in the numerators also keeps the rise non-zero.
            The_Gradient = (Ch1(1) - Feature_Line_Points(Point_Index + 1) + 0.0001) / 0.000001
        Else
            The_Gradient = (Ch1(1) - Feature_Line_Points(Point_Index + 1) + 0.0001) / (Ch1(0) - Feature_Line_Points(Point_Index))
        End If

        'Take the hinge elevation from the natural surface only if no elevation was given
        If Natural_Surface.Text = "" Or Bay_Elevation <> 0 Then
        Else
            ' Runs only when a natural surface is selected and Bay_Elevation is 0, so a
            ' caller-supplied non-zero elevation is kept. The sampled value is rounded to two
            ' decimals, shown on the form and returned through the ByRef Bay_Elevation.
            Z_Point = Natural_Surf_Obj.FindElevationAtXY(Feature_Line_Points(Point_Index), Feature_Line_Points(Point_Index + 1))
            Z_Point = FormatNumber(Z_Point, 2)
            Hinge_Pont_Z.Text = Z_Point
            Bay_Elevation = Z_Point
        End If

        GY1 = CDbl(GA_Y.Text + 0.0001)
        GY2 = Feature_Line_Points(Point_Index + 1)
        GX1 = GA_X.Text
        GX2 = Feature_Line_Points(Point_Index)

        LL1(0) = Feature_Line_Points(Point_Index)
        LL1(1) = Feature_Line_Points(Point_Index + 1)
        LL2(0) = GA_X.Text
        LL2(1) = GA_Y.Text + 0.0001

        ' A temporary line from the hinge to the direction point is drawn only to read its Angle.
        ' It is deleted once the bearing and the slope type are set.
        Bearing_line_1 = ThisDrawing.ModelSpace.AddLine(LL1, LL2)

        Slope_Type.Text = "0"
        ' Angle is in radians and 57.2957795 is degrees per radian, so 1.5708 radians gives about
        ' 90 degrees.
        Bearing_Angle = Bearing_line_1.Angle * 57.2957795
        Bearing.Text = FormatNumber(Bearing_Angle, CInt(Global_Settings.Decimal_Places))
        Angle_Radians.Text = Bearing_line_1.Angle

        ' Slope_Type defaults to "0" and each bearing range from Global_Settings sets a code. The
        ' checks are not exclusive, so where ranges overlap the last matching test wins.
        If Bearing_Angle > Global_Settings.STR_1 And Bearing_Angle < Global_Settings.STR_2 Then
            Slope_Type.Text = "1"
        End If
        If Bearing_Angle > Global_Settings.STR_3 And Bearing_Angle < Global_Settings.STR_4 Then
            Slope_Type.Text = "4"
        End If
        If Bearing_Angle >= Global_Settings.STR_5 And Bearing_Angle < Global_Settings.STR_6 Then
            Slope_Type.Text = "3"
        End If
        If Bearing_Angle > Global_Settings.STR_7 And Bearing_Angle < Global_Settings.STR_8 Then
            Slope_Type.Text = "2"
        End If
        Bearing_line_1.Delete()

        'Move from the hinge point along the gradient
        If GX1 <= GX2 And GY1 < GY2 Then
            ' The far point F lies 5000 units away in Y, on the same side as the direction point,
            ' and dividing by the gradient keeps it on the grading line. For example, with slope 2
            ' and the direction point above the hinge, F is 2500 east and 5000 north of the hinge.
            ' If GY1 equals GY2, none of the four cases applies and FX and FY stay at zero.
            FY = Feature_Line_Points(Point_Index + 1) - 5000
            FX = Feature_Line_Points(Point_Index) - 5000 / The_Gradient
        End If

        If GX1 > GX2 And GY1 < GY2 Then
            FY = Feature_Line_Points(Point_Index + 1) - 5000
            FX = Feature_Line_Points(Point_Index) - 5000 / The_Gradient
        End If

        If GX1 > GX2 And GY1 > GY2 Then
            FY = Feature_Line_Points(Point_Index + 1) + 5000
            FX = Feature_Line_Points(Point_Index) + 5000 / The_Gradient
        End If

        If GX1 <= GX2 And GY1 > GY2 Then
            FY = Feature_Line_Points(Point_Index + 1) + 5000
            FX = Feature_Line_Points(Point_Index) + 5000 / The_Gradient
        End If

        ' Grade_Extension is the hinge-to-F distance, 5000 times Sqrt(1 + 1/m²), where m is
        ' The_Gradient; for slope 1 it is about 7071.07.
        Grade_Extension = Sqrt((Feature_Line_Points(Point_Index) - FX) * (Feature_Line_Points(Point_Index) - FX) + (Feature_Line_Points(Point_Index + 1) - FY) * (Feature_Line_Points(Point_Index + 1) - FY))

        'Calculate the perpendicular gradient and y intercepts
        y_intercept = FY - The_Gradient * FX
        ' y_intercept2 defines the line through F perpendicular to the grade direction, and every
        ' vertex distance is measured to that line.
        Perp_Gradient = -1 / The_Gradient
        y_intercept2 = FY - Perp_Gradient * FX

        'Find the intercept point between the gradient and the perpendicular gradient
        Intercept_Diff = y_intercept2 - y_intercept
        Slope_Diff = -Perp_Gradient + The_Gradient
        ' This is the intersection of the grading line and the perpendicular. Both pass through F,
        ' so the result is F itself; FP1X and FP1Y are recomputed for each vertex in the loop.
        FP1X = Intercept_Diff / Slope_Diff
        FP1Y = The_Gradient * FP1X + y_intercept

        FL_Points_Counter = 0
        ' Walks the vertices in step with FL_Points_Counter, which advances by 3 per vertex.
        ' aFeature_Line_PTCount must not exceed the number of triples in Feature_Line_Points.
        For Index_Feat_Line = 1 To aFeature_Line_PTCount
            If Index_Feat_Line - 1 = Hinge_Point_Index Then
                ' The hinge vertex is set to Bay_Elevation directly.
                Feature_Line_Points(FL_Points_Counter + 2) = Bay_Elevation
            Else
                Coordinate_Value = Feature_Line_Points(FL_Points_Counter)
                Test_Pt(0) = Coordinate_Value
                Coordinate_Value = Feature_Line_Points(FL_Points_Counter + 1)
                Test_Pt(1) = Coordinate_Value

                ' A line through the vertex, parallel to the grade direction, is intersected with
                ' the perpendicular through F. Gradient_Distance is the vertex's distance to that
                ' perpendicular along the grade direction.
                Point_Intercept = Test_Pt(1) - The_Gradient * Test_Pt(0)
                Intercept_Diff = y_intercept2 - Point_Intercept
                Slope_Diff = -Perp_Gradient + The_Gradient
                FP1X = Intercept_Diff / Slope_Diff
                FP1Y = The_Gradient * FP1X + Point_Intercept

                Gradient_Distance = Sqrt((Test_Pt(0) - FP1X) * (Test_Pt(0) - FP1X) + (Test_Pt(1) - FP1Y) * (Test_Pt(1) - FP1Y))

                ' The percent grade becomes a ratio held as a string, and Visual Basic converts it
                ' back to a number for the comparison and the multiplication.
                Grade_Value_Str = Bay_Grade / 100
                Grade_Value_Str_Copy = Grade_Value_Str

                If Grade_Value_Str < 0 Then
                    ' Both branches reduce to Bay_Elevation + g × (Gradient_Distance −
                    ' Grade_Extension), where g is the grade ratio. At the hinge the distance
                    ' equals Grade_Extension. A vertex s units nearer F than the hinge therefore
                    ' drops by g × s: a 2 percent grade with s = 10 gives Bay_Elevation − 0.2,
                    ' while a vertex 10 units behind the hinge rises by 0.2.
                    Item_Grade = Bay_Elevation + Gradient_Distance * Grade_Value_Str_Copy + Abs(Grade_Extension * Grade_Value_Str_Copy)
                Else
                    Item_Grade = Bay_Elevation + Gradient_Distance * Grade_Value_Str_Copy - Abs(Grade_Extension * Grade_Value_Str_Copy)
                End If

                Feature_Line_Points(FL_Points_Counter + 2) = Item_Grade
            End If
            FL_Points_Counter = FL_Points_Counter + 3
        Next

        ' The intermediate geometry is shown on the form so that Save_Grade_Form writes it into
        ' the .dat record.
        f_Dist_Extension.Text = Grade_Extension
        f_y_intercept2.Text = y_intercept2
        f_The_Gradient.Text = The_Gradient
        f_Perp_Gradient.Text = Perp_Gradient

        ' After the loop FL_Points_Counter equals three times the vertex count, so this copies the
        ' first vertex's Z onto the last vertex and the start and end elevations match.
        Feature_Line_Points(FL_Points_Counter - 1) = Feature_Line_Points(2)

        oFeature.Update()
        ' The edited array, with X and Y unchanged, is written back as the vertex elevations.
        oFeature.SetPointsElevation(Feature_Line_Points)
        oFeature.Update()

        is_new_design_surface = True
        SURFACE_EXISTS = False

        ReDim oEnts(0)
        ReDim xData(1)
        ReDim xValue(1)

        ' When Create_Surface is checked, a design surface named aDesign_Surface is reused or
        ' created, given the graded line as a breakline and an outer boundary, and rebuilt.
        ' Otherwise the existing surface of that name is only rebuilt.
        If Create_Surface.CheckState = CheckState.Checked Then
            For Surface_Counter = 0 To oSurfaces.Count - 1
                If aDesign_Surface = oSurfaces.Item(Surface_Counter).Name Then
                    SURFACE_EXISTS = True
                End If
            Next

            If SURFACE_EXISTS Then
                oMissingSurf = oSurfaces.Item(aDesign_Surface)
                ' Only a surface whose description is "b-", the marker given to surfaces created
                ' here, is reused. Its earlier breakline group "Added by LandForm" is removed so
                ' that a regrade replaces it rather than adding to it. A same-named surface with
                ' another description leaves is_new_design_surface True and goes to AddTinSurface.
                If oMissingSurf.Description = "b-" Then
                    is_new_design_surface = False
                    oMissingSurf.Breaklines.Remove("Added by LandForm")
                End If
            End If

            If is_new_design_surface Then
                oTinSurfaceCreationData.BaseLayer = "0"
                oTinSurfaceCreationData.Layer = "0"
                ' Description "b-" marks the surface for reuse on later runs, much as
                ' Load_Surfaces uses the "N-" prefix to pick natural surfaces.
                oTinSurfaceCreationData.Description = "b-"
                oTinSurfaceCreationData.Name = aDesign_Surface

                oTinSurfaceCreationData.Style = oSurfaceStyle_1.Name
                oSurface = g_oDocument.Surfaces.AddTinSurface(oTinSurfaceCreationData)

                'Check if an error occured
                If oSurface Is Nothing Then
                    MsgBox("Error trying to create surface: " + Err.Description)
                    Exit Function
                End If
            End If

            If is_new_design_surface = False Then
                oSurface = oMissingSurf
            End If

            oEnts(0) = oFeature
            Area_Val = 1
            BDY_Line = oFeature

            BDY_Name = aDesign_Surface + "BDY"
            ' The polyline is built from the graded points array, so its vertices carry the new
            ' elevations, and it becomes the surface's outer boundary.
            oVertex_Points = ThisDrawing.ModelSpace.AddPolyline(Feature_Line_Points)
            oVertex_Points.Layer = Global_Settings.BDY_Layer

            ' The extended data pairs group code 1001 (registered application name) with "Land
            ' Form" and group code 1000 (string) with the surface name plus "BDY", tagging the
            ' polyline as this surface's boundary.
            xData(0) = 1001
            xData(1) = 1000
            xValue(0) = "Land Form"
            xValue(1) = BDY_Name
            oVertex_Points.SetXData(xData, xValue)

            ' The breakline description must stay equal to the one removed above for reruns to
            ' replace it.
            oSurface.Breaklines.AddStandardBreakline(oEnts, "Added by LandForm", 1)

            oSurface.Update()

            ' Existing boundaries are removed before the new outer boundary is added.
            If oSurface.Boundaries.Count > 0 Then
                ' A single boundary is removed from the surface only, while several are removed
                ' from both drawing and surface. Index 0 is removed each time because the
                ' collection shrinks, and the loop bound is fixed at the starting count.
                If oSurface.Boundaries.Count = 1 Then
                    oSurface.Boundaries.Remove(0, AeccDeleteDefinitionFromType.aeccDeleteFromSurface)
                Else
                    For Boundary_Counter = 0 To oSurface.Boundaries.Count - 1
                        oSurface.Boundaries.Remove(0, AeccDeleteDefinitionFromType.aeccDeleteFromDrawingAndSurface)
                    Next
                End If
            End If

            'Create the boundary from the polyline of the feature line
            oSurface.Boundaries.Add(oVertex_Points, "Outer", AeccBoundaryType.aeccBoundaryOuter, True, Area_Val)

            ' Bay_Boundary keeps the boundary polyline for use elsewhere in the form after this
            ' call.
            Bay_Boundary = oVertex_Points
            oSurface.Rebuild()

        Else
            ' Surfaces.Item needs aDesign_Surface to exist when Create_Surface is unchecked.
            oMissingSurf = oSurfaces.Item(aDesign_Surface)
            oSurface = oMissingSurf
            oSurface.Rebuild()
        End If

    End Function

    ''' <summary>
    ''' Fills the Natural_Surface list with each surface whose description begins with "N-" in any
    ''' letter case. Text is set on each match, so the last matching surface ends up selected. A
    ''' description shorter than two characters yields a shorter prefix and never matches.
    ''' </summary>
    Public Function Load_Surfaces()
        Dim DL_Surf As String
        Dim i As Integer
        Dim acAppl1 As AcadApplication
        Dim oSurfaces As AeccSurfaces

        acAppl1 = ThisDrawing.Application
        g_oCivilApp = acAppl1.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If (g_oCivilApp Is Nothing) Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
        Else
            g_oDocument = g_oCivilApp.ActiveDocument

            oSurfaces = g_oDocument.Surfaces

            Natural_Surface.Items.Clear()
            For i = 0 To oSurfaces.Count - 1
                DL_Surf = Mid(oSurfaces.Item(i).Description, 1, 2)
                DL_Surf = UCase(DL_Surf)
                If DL_Surf = "N-" Then
                    Natural_Surface.Items.Add(oSurfaces.Item(i).Name)
                    Natural_Surface.Text = oSurfaces.Item(i).Name
                End If
            Next
        End If

    End Function

    '----------------------------------------------------
    Public Function Save_Grade_Form()
        ' On Error Resume Next lets the Kill below run when no earlier file exists, and carries on
        ' past any other I/O failure.
        On Error Resume Next

        Dim myFolder As String
        Dim FileName As String

        If Feature_Line.Text = "" Then
            Exit Function
        End If

        ' Drops the last four characters of the drawing name, so "Site.dwg" gives the folder
        ' "Site-SL" beside the drawing.
        FileName = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)

        myFolder = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & FileName & "-SL"

        If PathExists(myFolder, True) = False Then
            MkDir(ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & FileName & "-SL")
        End If

        ' The previous record for this feature line is deleted before it is rewritten.
        Kill(myFolder & System.IO.Path.DirectorySeparatorChar & Feature_Line.Text & ".dat")

        ' File number 1 is used and closed at the end. WriteLine puts all 40 values on one
        ' comma-separated line with each string quoted, and this order is the record layout a
        ' reader must follow.
        FileOpen(1, myFolder & System.IO.Path.DirectorySeparatorChar & Feature_Line.Text & ".dat", OpenMode.Output)

        'Now write the file away
        WriteLine(1, _
                 Feature_Line.Text, _
                   Hinge_Point_Ch.Text, _
                   Hinge_Point_Z.Text, _
                   a_Grade.Text, _
                   Grade_Angle.Text, _
                   Design_Surface.Text, _
                   Natural_Surface.Text, _
                   SC_Text.Text, _
                   SF_Text.Text, _
                   NSV_Text.Text, _
                   TC_Text.Text, _
                   RT_Text.Text, _
                   NV_Text.Text, _
                   CUTHA_Text.Text, _
                   Cutm3_Text.Text, _
                   Haul_Text.Text, _
                   GA_X.Text, _
                   GA_Y.Text, _
                   FL.Checked.ToString, _
                   Bay_Area.Text, _
                   Bay_Elevations.Text, _
                   f_Dist_Extension.Text, _
                   f_y_intercept2.Text, _
                   f_The_Gradient.Text, _
                   f_Perp_Gradient.Text, _
                   TTC.Text, _
                   TTF.Text, _
                   Defined_BDY.Text, _
                   DF1X.Text, _
                   DF1Y.Text, _
                   DF2X.Text, _
                   DF2Y.Text, _
                   To_CUT.Text, _
                   To_FILL.Text, _
                    Simple.Text, _
                   aCenter_X.Text, _
                   aCenter_Y.Text, _
                   Import_Export.Text, _
                   Bearing.Text, _
                   No_Labels.Checked.ToString)

        'Close the open file
        FileClose(1)

    End Function

    Public Function PathExists(ByVal Pathname As String, Optional ByVal IsFolder As Boolean = False) As Boolean
        ' Dir returns an empty string when nothing matches the name under the given attribute
        ' mask, so a non-empty result means the path exists. IsFolder adds vbDirectory so that
        ' folders are matched.
        PathExists = (Dir(Pathname, vbReadOnly + vbHidden + vbSystem + vbArchive + IIf(IsFolder, vbDirectory, vbNormal)) <> "")
    End Function

    '----------------------------------------------------
    Public Function Save_Grade_Form_BU()
        ' Writes the same fields as Save_Grade_Form to a fixed Bay_Backup.dat, leaving out the
        ' last two, Bearing and No_Labels.
        On Error Resume Next

        Dim myFolder As String
        Dim FileName As String

        If Feature_Line.Text = "" Then
            Exit Function
        End If

        ' MkDir is called every time, and when the folder already exists the error is skipped by
        ' On Error Resume Next.
        FileName = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        myFolder = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & FileName & "-SL"
        MkDir(ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & FileName & "-SL")

        ' OpenMode.Output truncates any earlier backup, so each call keeps only the latest state.
        FileOpen(1, myFolder & System.IO.Path.DirectorySeparatorChar & "Bay_Backup.dat", OpenMode.Output)

        'Now write the file away
        WriteLine(1, _
                 Feature_Line.Text, _
                   Hinge_Point_Ch.Text, _
                   Hinge_Point_Z.Text, _
                   a_Grade.Text, _
                   Grade_Angle.Text, _
                   Design_Surface.Text, _
                   Natural_Surface.Text, _
                   SC_Text.Text, _
                   SF_Text.Text, _
                   NSV_Text.Text, _
                   TC_Text.Text, _
                   RT_Text.Text, _
                   NV_Text.Text, _
                   CUTHA_Text.Text, _
                   Cutm3_Text.Text, _
                   Haul_Text.Text, _
                   GA_X.Text, _
                   GA_Y.Text, _
                   FL.Checked.ToString, _
                   Bay_Area.Text, _
                   Bay_Elevations.Text, _
                   f_Dist_Extension.Text, _
                   f_y_intercept2.Text, _
                   f_The_Gradient.Text, _
                   f_Perp_Gradient.Text, _
                   TTC.Text, _
                   TTF.Text, _
                   Defined_BDY.Text, _
                   DF1X.Text, _
                   DF1Y.Text, _
                   DF2X.Text, _
                   DF2Y.Text, _
                   To_CUT.Text, _
                   To_FILL.Text, _
                    Simple.Text, _
                   aCenter_X.Text, _
                   aCenter_Y.Text, _
                   Import_Export.Text)

        'Close the open file
        FileClose(1)

    End Function

End Class
