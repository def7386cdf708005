' Levels a named Civil 3D feature line as a flat bay tilted at a percentage grade about a chosen
' hinge vertex, then rebuilds a TIN design surface bounded by it. Grade_Bay finds the feature line
' across the drawing's sites and takes the hinge elevation from the caller or by sampling the
' natural surface named in Natural_Surface. It derives a plan gradient direction from the hinge
' toward the GA point and recomputes every vertex elevation from its distance along that
' direction. When Create_Surface is ticked, it adds the line as a breakline and as a boundary
' polyline to a surface marked "b-". Load_Surfaces fills Natural_Surface with surfaces whose
' description starts with "N-", and Grade_Bay reads whichever name is left selected there; both
' reset the shared g_oCivilApp and g_oDocument from the current drawing.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AECC.Interop
Imports Autodesk.AECC.Interop.Land

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sets no return value; its effects land on the drawing, the form's text boxes and the ByRef
    ''' Bay_Elevation, which is overwritten with the sampled hinge elevation when it arrives as zero
    ''' and a natural surface is named. Hinge_Point_Index is zero-based and aFeature_Line_PTCount is
    ''' expected to match the vertex count GetPoints returns.
    ''' </summary>
    Public Function Grade_Bay(ByRef aFeature_Line_Name As String, ByRef Hinge_Point_Index As Short, _
                              ByRef aGA_X As Double, ByRef aGA_Y As Double, ByRef aFeature_Line_PTCount As Short, _
                              ByRef Bay_Grade As Double, ByRef Bay_Elevation As Double, _
                              ByRef aDesign_Surface As String)

        Dim gapp As Object = ThisDrawing.Application
        Dim cApp As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
        g_oCivilApp = CType(cApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3"), Autodesk.AECC.Interop.UiLand.AeccApplication)
        Dim tempvariable

        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            tempvariable = False
        End If

        g_oDocument = g_oCivilApp.ActiveDocument
        Dim oPoints As Land.AeccPoints
        oPoints = g_oDocument.Points
        Dim oPoint As Land.AeccPoint

        Dim oTINSurface As Land.AeccTinSurface
        Dim oExist_TINSurface As Land.AeccTinSurface
        Dim oExist_Surface As Object
        Dim pt0(2) As Double
        Dim oOffset_Point(1) As Double
        Dim Feature_Line_Name As String
        Dim Hinge_Point(2) As Double
        Dim Opposite_Point(2) As Double
        Dim oSite As Land.AeccSite
        Dim oSites As Land.AeccSites
        Dim oSurfaces As Land.AeccSurfaces
        Dim oSurfaceStyle As Land.AeccSurfaceStyle
        Dim oTinSurfaceCreationData As Land.AeccTinCreationData

        Dim oSurfaceBoundary As AeccSurfaceBoundary
        Dim oSurfaceBreakline As AeccSurfaceBreakline
        Dim oBdyBoundary As AeccSurfaceBoundaries

        Dim Distance_Along_Feature_Line As Double
        Dim Bay_Boundary As Autodesk.AutoCAD.Interop.Common.AcadPolyline
        Dim StartPoint(2) As Double
        Dim I As Integer
        Dim j As Integer
        Dim q
        Dim GAPt1_X As Double
        Dim GAPt1_Y As Double
        Dim GAPt2_X As Double
        Dim GAPt2_Y As Double
        Dim QueryZ As Double

        Dim x_ppt_intercept As Double
        Dim y_ppt_intercept As Double

        Dim x_ppt_intercept2 As Double
        Dim y_ppt_intercept2 As Double

        Dim f_y_intercept As Double
        Dim f_y_intercept2 As Double
        Dim pt0_y_intercept As Double

        Dim f_Dist_Extension As Double

        Dim Feature_Line As Autodesk.AutoCAD.Interop.Common.AcadEntity
        Dim BDY_Comment As String

        Dim Line1 As Autodesk.AutoCAD.Interop.Common.AcadLine
        Dim Pt
        Dim ptemp1(2) As Double
        Dim ptemp2(2) As Double
        Dim oPT(2) As Double
        Dim Pt2(2) As Double
        Dim Bay_Distance_Str As String
        Dim STR As String
        Dim tmpStr As String
        Dim tmpStr_1 As String
        Dim ptemp3 As Double
        Dim Bearing_Angle As Double
        Dim Design_Surface1 As AeccTinSurface
        Dim i1 As Short
        Dim Z As Double
        Dim j1 As Short
        Dim resultarray(50) As Double

        Dim Feature_Line_Array As Object = Nothing
        Dim Feature_Line_Coordinate As Object
        Dim Index2 As Integer
        Dim Feature_Line_Pt As Double
        Dim ZR As Short
        Dim FL_X As Short
        Dim STR_1, STR_2 As Double
        Dim Feature_Line_Native As Object
        Dim f_Perp_Gradient As Double

        Dim Failed As Integer
        Dim EXISTED As Boolean
        Dim Added_By_Landform As Boolean

        ' The surface style and TIN creation data, built from a COM class id, are prepared up
        ' front but only used if a new design surface has to be created further down.
        oSurfaceStyle = g_oDocument.SurfaceStyles.Item(Global_Settings.Design_Surface_Styles)
        Dim gaprogid As System.Guid = New System.Guid("E93200C2-0067-4186-8DF9-3D5372B7DC57")
        oTinSurfaceCreationData = CType(Activator.CreateInstance(System.Type.GetTypeFromCLSID(gaprogid)), AeccTinCreationData)

        oSurfaces = g_oDocument.Surfaces
        ' oExist_Surface is late-bound so FindElevationAtXY can be called on it later; Mean_Grade
        ' only displays the natural surface's statistics.
        If Natural_Surface.Text = "" Then
        Else
            oExist_Surface = oSurfaces.Item(Natural_Surface.Text)
            oExist_TINSurface = oSurfaces.Item(Natural_Surface.Text)
            Mean_Grade.Text = oExist_TINSurface.Statistics.MeanGrade
        End If

        Added_By_Landform = False

        '' CHeck to see if the feature line exists, if so then just change to the new location
        oSites = g_oDocument.Sites
        ' Every site is visited, but once one yields the named feature line Added_By_Landform
        ' blocks further lookups, so the first matching site wins; a site lacking it throws, which
        ' is caught and recorded in Failed.
        For I = 0 To oSites.Count - 1
            oSite = oSites.Item(I)

            Failed = 0
            If Added_By_Landform = False Then
                Try
                    oFeature = oSite.FeatureLines.Item(aFeature_Line_Name)
                Catch ex As Exception
                    Failed = 1
                End Try

                If Failed = 0 Then
                    Added_By_Landform = True
                    ' GetPoints returns a flat array of x, y, z triples, so vertex n starts at
                    ' element 3*n.
                    Feature_Line_Array = oFeature.GetPoints(Land.AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
                End If

            End If
        Next

        If Added_By_Landform = False Then
            MsgBox("Feature line " & aFeature_Line_Name & " not found, exit.")
            Exit Function
        End If

        ' Both branches give 3*index; hinge index 2, for example, reads x, y, z from elements 6, 7
        ' and 8.
        If Hinge_Point_Index = 0 Then
            FL_X = 0
        Else
            FL_X = Hinge_Point_Index * 3
        End If
        Hinge_Point(0) = Feature_Line_Array(FL_X)
        Hinge_Point(1) = Feature_Line_Array(FL_X + 1)
        Hinge_Point(2) = Feature_Line_Array(FL_X + 2)


        ' Feature_Line_Pt is the plan slope dy/dx from the hinge to the GA point nudged by 0.001
        ' in both axes; the extra 0.0001 and the 0.000001 substitutes keep it finite and nonzero
        ' so -1/slope and 5000/slope below never divide by zero. Hinge (100,100) and GA (110,120)
        ' give 20.0011/10.001, about 2.0.
        oOffset_Point(0) = aGA_X + 0.001
        oOffset_Point(1) = aGA_Y + 0.001

        Pt = oOffset_Point

        If Pt(1) - Feature_Line_Array(FL_X + 1) = 0 Then
            Feature_Line_Pt = 0.000001
        Else
            If Pt(0) - Feature_Line_Array(FL_X) = 0 Then
                Feature_Line_Pt = (Pt(1) - Feature_Line_Array(FL_X + 1) + 0.0001) / 0.000001
            Else
                Feature_Line_Pt = (Pt(1) - Feature_Line_Array(FL_X + 1) + 0.0001) / (Pt(0) - Feature_Line_Array(FL_X))
            End If
        End If

        ' A nonzero caller-supplied Bay_Elevation, or no natural surface, skips sampling;
        ' otherwise the hinge elevation is read from the natural surface, rounded to two decimals
        ' and passed back through the ByRef parameter.
        If Natural_Surface.Text = "" Or Bay_Elevation <> 0 Then
            GoTo fixed_elevation
        End If

        '' --------------------------------------------------------------------------------------------FIND Z ELEVATION

        QueryZ = oExist_Surface.FindElevationAtXY(Feature_Line_Array(FL_X), Feature_Line_Array(FL_X + 1))
        QueryZ = FormatNumber(QueryZ, 2)
        Hinge_Pont_Z.Text = QueryZ
        Bay_Elevation = QueryZ

fixed_elevation:

        '' --------------------------------------------------------------------------------------------FIND Z ELEVATION END

        GAPt1_Y = CDbl(GA_Y.Text) + 0.0001
        GAPt2_Y = Feature_Line_Array(FL_X + 1)
        GAPt1_X = CDbl(GA_X.Text)
        GAPt2_X = Feature_Line_Array(FL_X)

        ptemp1(0) = Feature_Line_Array(FL_X)
        ptemp1(1) = Feature_Line_Array(FL_X + 1)
        ptemp2(0) = GA_X.Text
        ptemp2(1) = CDbl(GA_Y.Text) + 0.0001

        ' A throwaway line from hinge to GA point gives its plan angle in radians, turned into
        ' degrees by 180/pi; Slope_Type is classified from the Global_Settings ranges, later
        ' matches overriding earlier ones and 0 when none match, then the line is deleted.
        Line1 = ThisDrawing.ModelSpace.AddLine(ptemp1, ptemp2)

        Slope_Type.Text = "0"
        Bearing_Angle = Line1.Angle * 57.2957795

        Bearing.Text = FormatNumber(Bearing_Angle, Global_Settings.Decimal_Places)
        Angle_Radians.Text = Line1.Angle
        If Bearing_Angle > Global_Settings.STR_1 And Bearing_Angle < Global_Settings.STR_2 Then Slope_Type.Text = "1"
        If Bearing_Angle > Global_Settings.STR_3 And Bearing_Angle < Global_Settings.STR_4 Then Slope_Type.Text = "4"
        If Bearing_Angle >= Global_Settings.STR_5 And Bearing_Angle < Global_Settings.STR_6 Then Slope_Type.Text = "3"
        If Bearing_Angle > Global_Settings.STR_7 And Bearing_Angle < Global_Settings.STR_8 Then Slope_Type.Text = "2"
        Line1.Delete()

        ' These project a far point 5000 units in Y along the gradient, on the side away from the
        ' arrow point. If GA_X equals the hinge X, the side is chosen from Y alone.
        If GAPt1_X <= GAPt2_X And GAPt1_Y < GAPt2_Y Then
            y_ppt_intercept = Feature_Line_Array(FL_X + 1) - (5000)
            x_ppt_intercept = Feature_Line_Array(FL_X) - (5000 / Feature_Line_Pt)
        End If

        If GAPt1_X > GAPt2_X And GAPt1_Y < GAPt2_Y Then
            y_ppt_intercept = Feature_Line_Array(FL_X + 1) - (5000)
            x_ppt_intercept = Feature_Line_Array(FL_X) - (5000 / Feature_Line_Pt)
        End If

        If GAPt1_X > GAPt2_X And GAPt1_Y > GAPt2_Y Then
            y_ppt_intercept = Feature_Line_Array(FL_X + 1) + (5000)
            x_ppt_intercept = Feature_Line_Array(FL_X) + (5000 / Feature_Line_Pt)
        End If

        If GAPt1_X <= GAPt2_X And GAPt1_Y > GAPt2_Y Then
            y_ppt_intercept = Feature_Line_Array(FL_X + 1) + (5000)
            x_ppt_intercept = Feature_Line_Array(FL_X) + (5000 / Feature_Line_Pt)
        End If

        ' The hinge's distance to the far point is 5000 times sqrt(1 + 1/slope squared); with
        ' slope 2 that is about 5590.17.
        f_Dist_Extension = Math.Sqrt((Feature_Line_Array(FL_X) - x_ppt_intercept) * (Feature_Line_Array(FL_X) - x_ppt_intercept) + _
                                     (Feature_Line_Array(FL_X + 1) - y_ppt_intercept) * (Feature_Line_Array(FL_X + 1) - y_ppt_intercept))

        ' These build the datum: the gradient-sloped line through the far point and the line
        ' perpendicular to it through the same point. Their intersection, x = (b2 - b1)/(m + 1/m),
        ' is the far point itself, and the loop overwrites both results.
        f_y_intercept = y_ppt_intercept - Feature_Line_Pt * x_ppt_intercept
        f_Perp_Gradient = -1 / Feature_Line_Pt
        f_y_intercept2 = y_ppt_intercept - f_Perp_Gradient * x_ppt_intercept
        STR_1 = f_y_intercept2 - f_y_intercept
        STR_2 = -f_Perp_Gradient + Feature_Line_Pt
        x_ppt_intercept2 = STR_1 / STR_2
        y_ppt_intercept2 = Feature_Line_Pt * x_ppt_intercept2 + f_y_intercept

        ZR = 0


        ' Each vertex's distance to the perpendicular datum is measured along the gradient
        ' direction by intersecting a gradient-sloped line through the vertex with that datum; the
        ' hinge vertex takes Bay_Elevation directly. ZR steps three entries per vertex so only z
        ' slots are written.
        For q = 1 To aFeature_Line_PTCount

            If q - 1 = Hinge_Point_Index Then
                Feature_Line_Array(ZR + 2) = Bay_Elevation
            Else

                ptemp3 = Feature_Line_Array(ZR)
                pt0(0) = ptemp3
                ptemp3 = Feature_Line_Array(ZR + 1)
                pt0(1) = ptemp3

                pt0_y_intercept = pt0(1) - Feature_Line_Pt * pt0(0)
                STR_1 = f_y_intercept2 - pt0_y_intercept
                STR_2 = -f_Perp_Gradient + Feature_Line_Pt
                x_ppt_intercept2 = STR_1 / STR_2
                y_ppt_intercept2 = Feature_Line_Pt * x_ppt_intercept2 + pt0_y_intercept

                Distance_Along_Feature_Line = Math.Sqrt(
                    ((pt0(0) - x_ppt_intercept2) * (pt0(0) - x_ppt_intercept2)) +
                    ((pt0(1) - y_ppt_intercept2) * (pt0(1) - y_ppt_intercept2)))

                ' The grade travels as text and is converted back to a number in the comparison
                ' and products. Both branches reduce to Bay_Elevation + grade * (distance -
                ' f_Dist_Extension), since the absolute term equals -f_Dist_Extension*grade for
                ' negative grades and f_Dist_Extension*grade otherwise. At 2%, a vertex 10 units
                ' farther from the datum than the hinge ends 0.2 above Bay_Elevation.
                Bay_Distance_Str = CStr((Bay_Grade / 100))

                STR = Bay_Distance_Str

                If CStr(Bay_Distance_Str) < 0 Then
                    Z = Bay_Elevation + (Distance_Along_Feature_Line * STR) + Math.Abs((f_Dist_Extension * STR))
                Else
                    Z = Bay_Elevation + (Distance_Along_Feature_Line * STR) - Math.Abs((f_Dist_Extension * STR))
                End If

                Feature_Line_Array(ZR + 2) = Z

            End If

            ZR = ZR + 3

        Next q

        ' The intermediate geometry is echoed into form text boxes of the same names, which Me.
        ' separates from the local variables.
        Me.f_Dist_Extension.Text = CStr(f_Dist_Extension)

        Me.f_y_intercept2.Text = CStr(f_y_intercept2)

        f_The_Gradient.Text = CStr(Feature_Line_Pt)
        Me.f_Perp_Gradient.Text = CStr(f_Perp_Gradient)

        ' After the loop ZR is three times the vertex count, so ZR - 1 is the last vertex's z;
        ' copying the first vertex's z there leaves the last vertex level with the first.
        Feature_Line_Array(ZR - 1) = Feature_Line_Array(2)

        ' Only z entries were changed, so the x and y written back are exactly those GetPoints
        ' returned.
        oFeature.Update()
        oFeature.SetPointsElevation(Feature_Line_Array)

        oFeature.Update()

Create_Hinge_Line:
        Dim Surface_Created As Boolean = True
        EXISTED = False

        Dim oEntities(0) As Autodesk.AutoCAD.Interop.Common.AcadEntity
        Dim oBdyPoints As Object
        Dim oBdyWeedFlag As Double
        Dim iXDataTypes(1) As Short
        Dim vXDataVals(1) As Object

        '' First check if surface has already been created, to see if the design surface exists, 
        ''delete existing Bays first then
        If Create_Surface.CheckState = CheckState.Checked Then
            For i1 = 0 To (oSurfaces.Count - 1)
                If aDesign_Surface = oSurfaces.Item(i1).Name Then
                    EXISTED = True
                End If
            Next i1

            If EXISTED = True Then

                oTINSurface = oSurfaces.Item(aDesign_Surface)
                If oTINSurface.Description = "b-" Then
                    Surface_Created = False
                    oTINSurface.Breaklines.Remove("Added by LandForm")
                End If
            End If

            If Surface_Created = True Then
                oTinSurfaceCreationData.BaseLayer = "0"
                oTinSurfaceCreationData.Layer = "0"
                oTinSurfaceCreationData.Description = "b-"
                oTinSurfaceCreationData.Name = aDesign_Surface
                oTinSurfaceCreationData.Style = oSurfaceStyle.Name

                Design_Surface1 = g_oDocument.Surfaces.AddTinSurface(oTinSurfaceCreationData)
                ' On failure the breakline and boundary work is skipped by jumping to exitsurface.
                If Design_Surface1 Is Nothing Then
                    MsgBox("Error trying to create surface: " & Err.Description)
                    GoTo exitsurface
                End If
            End If

            If Surface_Created = False Then
                Design_Surface1 = oTINSurface
            End If

            oEntities(0) = oFeature
            oBdyWeedFlag = 1

            Feature_Line = oFeature
            BDY_Comment = aDesign_Surface & "BDY"

            ' The graded vertex array doubles as a 3D polyline outline on the boundary layer,
            ' tagged with XData under the "Land Form" application name (group code 1001) and the
            ' string (1000) surface name plus "BDY".
            Bay_Boundary = ThisDrawing.ModelSpace.AddPolyline(Feature_Line_Array)
            Bay_Boundary.Layer = Global_Settings.BDY_Layer

            iXDataTypes(0) = 1001
            iXDataTypes(1) = 1000

            vXDataVals(0) = "Land Form"
            vXDataVals(1) = BDY_Comment
            Bay_Boundary.SetXData(iXDataTypes, vXDataVals)

            ' The feature line itself becomes the breakline, under the same description that is
            ' removed on the next run.
            oSurfaceBreakline = Design_Surface1.Breaklines.AddStandardBreakline(oEntities, "Added by LandForm", 1)
            Design_Surface1.Update()

            ' Old boundaries are cleared before the new outer one: a lone boundary is removed from
            ' the surface only, while several are removed from drawing and surface by deleting
            ' index 0 repeatedly as the collection shrinks, the loop bound being fixed at the
            ' starting count.
            If Design_Surface1.Boundaries.Count > 0 Then
                If Design_Surface1.Boundaries.Count = 1 Then
                    Design_Surface1.Boundaries.Remove(0, Land.AeccDeleteDefinitionFromType.aeccDeleteFromSurface)
                Else
                    For j = 0 To (Design_Surface1.Boundaries.Count - 1)
                        Design_Surface1.Boundaries.Remove(0, Land.AeccDeleteDefinitionFromType.aeccDeleteFromDrawingAndSurface)
                    Next j
                End If
            End If

            oSurfaceBoundary = Design_Surface1.Boundaries.Add(Bay_Boundary, "Outer", Land.AeccBoundaryType.aeccBoundaryOuter, True, oBdyWeedFlag)


            ' The polyline is kept on the form's Bay_Boundary member once this method returns.
            Me.Bay_Boundary = Bay_Boundary

            Design_Surface1.Rebuild()
        Else
            ' With Create_Surface unticked no breakline or boundary is added; the surface named
            ' aDesign_Surface is expected to exist and is only rebuilt.
            oTINSurface = oSurfaces.Item(aDesign_Surface)

            Design_Surface1 = oTINSurface
            Design_Surface1.Rebuild()
        End If

exitsurface:

    End Function

    ''' <summary>
    ''' Lists surfaces whose description starts with N- in either case, setting Text on each match
    ''' so the last one found ends up selected; with no match the list is left empty.
    ''' </summary>
    Public Function Load_Surfaces()

        Dim Surface_Description As String

        Dim cApp As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
        g_oCivilApp = CType(cApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3"), Autodesk.AECC.Interop.UiLand.AeccApplication)
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Function
        End If

        g_oDocument = g_oCivilApp.ActiveDocument
        Dim oSurfaces As Land.AeccSurfaces
        Dim i As Short


        oSurfaces = g_oDocument.Surfaces

        Natural_Surface.Items.Clear()
        For i = 0 To oSurfaces.Count - 1
            Surface_Description = Mid(oSurfaces(i).Description, 1, 2)
            Surface_Description = UCase(Surface_Description)

            If Surface_Description = "N-" Then
                Natural_Surface.Items.Add(oSurfaces(i).Name)
                Natural_Surface.Text = oSurfaces(i).Name
            End If
        Next i

    End Function
End Class
