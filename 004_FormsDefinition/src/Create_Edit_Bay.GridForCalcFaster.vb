' Samples a design TIN surface on a rectangular grid and, at each node whose design elevation is
' above zero, compares it with a base surface to derive cut, fill, topsoil and subgrade quantities
' for one bay. The bounding box comes either from extents typed on the grade form or from the
' surface's extracted border, and nodes are walked row by row from the lower-left corner. Per-node
' results go into the shared Temp_Bay_Points array. Module-level accumulators build
' volume-weighted cut and fill centroids, and station sums against an alignment give a
' least-squares best-fit grade. Totals, centroids, haulage distance and surface statistics are
' then written to Bays(bay_index) and the grade form, and temporary drawing entities are removed.
Imports Module1
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports System.Type
Imports System.Runtime.InteropServices.Marshal
Imports Autodesk.AECC.Interop
Imports Autodesk.AECC.Interop.Land

Partial Public Class Create_Edit_Bay
    Inherits Form

#Region "Calculation Tools"

    ''' <summary>
    ''' Both spacings divide the box width and height, so they must be non-zero. With a zero spacing
    ''' CInt overflows, the surrounding Try swallows it, screte stays 0 and no node is sampled.
    ''' bay_surface names the TIN read for design elevations, and Base_Surface the one read for
    ''' natural elevations. No return value is assigned; results land in shared state.
    ''' </summary>
    Public Function Create_Grid_For_Calc_FASTER(ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef bay_surface As String, ByRef bay_index As Short, ByRef Base_Surface As String)
        Dim docs As AeccSurfaces
        Dim x As Double
        Dim Surface As AeccSurface
        Dim tinsurf As AeccTinSurface
        Dim Surface_Version As AeccSurface
        Dim allpoints As AeccPoints
        Dim apoint As AeccPoint
        Dim DID As AeccPoint
        Dim Circle_Pline As AcadPolyline
        Dim Circle_Pline_LW As AcadLWPolyline
        Dim Lowest_X_Lowest_Y As Double
        Dim Lowest_X_HighestY As Double
        Dim cut As Double
        Dim temp_variable() As Double
        Dim P As Object
        Dim Cords() As Double
        Dim Cords_to() As Double
        Dim Cords_to2() As Double
        Dim obavr As Object
        Dim test_element As Object
        Dim Cords2() As Double
        Dim Surface_Elevation_Plot As Double
        Dim strname As String
        Dim poi As Module1.POINT
        Dim M_Pt As Module1.POINT
        Dim Total_Grade_Points As Short
        Dim tempname As String
        Dim SBEL As Double
        Dim Cords4() As Object
        Dim Max_X As Integer
        Dim Min_X As Integer
        Dim Hold_Loop As Short
        Dim Hold_POINT As Short
        Dim Loop_X As Short
        Dim Loop_Y As Short
        Dim Vertical_Factor As Short
        Dim screte As Double
        Dim test_var As AcadPoint
        Dim insideORoutside As String
        Dim HighestElevation As Double
        Dim LowestElevation As Double
        Dim TS_Thickness_ACT_Cut As Double
        Dim TS_Thickness_ACT_Fill As Double
        Dim XCords() As Double
        Dim YCords() As Double
        Dim DataType() As Short
        Dim Test_Array() As Object
        Dim POINT_A() As Object
        Dim POINT_B() As Object
        Dim Avr As Object
        Dim test As Object
        Dim ac_coord As Object

        Dim XSUM As Double
        Dim YSUM As Double
        Dim XsqrSUM As Double
        Dim YsqrSUM As Double
        Dim XZSUM As Double
        Dim YZSUM As Double
        Dim ZSUM As Double
        Dim meanx As Double
        Dim meany As Double
        Dim ARRAY_AVERAGE As Double

        ' The Civil 3D land application object is obtained through COM from the running AutoCAD.
        ' Without it nothing below can run, so the function stops after the message.
        g_oCivilApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.12.0")

        If (g_oCivilApp Is Nothing) Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.12.0, exit.")
            Exit Function
        End If

        g_oDocument = g_oCivilApp.ActiveDocument
        docs = g_oDocument.Surfaces

        ' Surface and tinsurf refer to the same named surface: Surface serves elevation queries
        ' and the border, and tinsurf supplies statistics at the end.
        Surface = docs.Item(bay_surface)
        tinsurf = docs.Item(bay_surface)
        ReDim temp_variable(14)
        ReDim Cords(2)
        ReDim Cords_to(2)
        ReDim Cords_to2(2)
        ReDim DataType(1)
        ReDim Test_Array(1)
        ReDim POINT_A(1)
        ReDim POINT_B(1)
        ReDim XCords(2)
        ReDim YCords(2)

        Dim SW_SUM As Double
        Dim SE_SUM As Double

        Dim BDY_OBJ As Acad3DPolyline

        Dim sum As Double
        Dim sum2 As Double
        Dim mean As Double

        Dim Too_manyPoints As Boolean
        Dim tooC As String

        Dim TS_Thickness_Check_CUT As Boolean
        Dim TS_Thickness_Check_FILL As Boolean
        Dim Subgrade_Elevation_CUT As Double
        Dim TS_Cut_FACTOR As Double
        Dim TS_Fill_FACTOR As Double
        Dim cut_fill_layer As Boolean

        Dim no_site As Boolean
        Dim slope_final As Double

        Dim LowCUT As Boolean

        ' Cut_X, Cut_Y, Fill_X, Fill_Y, Total_Cut, Total_Fill and Test_Add are not declared here.
        ' Resetting them makes each call start fresh rather than adding to the previous bay's
        ' totals.
        ARRAY_AVERAGE = 0
        SW_SUM = 0
        SE_SUM = 0
        mean = 0
        sum2 = 0
        sum = 0
        meanx = 0
        meany = 0
        Test_Add = 0
        cut_fill_layer = True

        Hold_Loop = 0
        HighestElevation = 0
        ' LowestElevation starts at 10000, so the first design elevation below that replaces it.
        LowestElevation = 10000
        XsqrSUM = 0
        YsqrSUM = 0
        XSUM = 0
        YSUM = 0
        XZSUM = 0
        YZSUM = 0
        ZSUM = 0
        Cut_X = 0
        Cut_Y = 0
        Fill_X = 0
        Fill_Y = 0
        Total_Cut = 0
        Total_Fill = 0
        Total_Grade_Points = 0
        tempname = ""
        ' Load_Grade_Form fills the grade form for this surface. The form's Defined_BDY flag then
        ' chooses between typed extents and the surface's own border.
        Forms_Definition.frm_Grade_Feature_Line.Load_Grade_Form(bay_surface)
        If Forms_Definition.frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then

            ' Corner DF1 supplies the minimum X and Y, and corner DF2 the maximum.
            Highest_X = CDbl(Forms_Definition.frm_Grade_Feature_Line.DF2X.Text)
            Lowest_X = CDbl(Forms_Definition.frm_Grade_Feature_Line.DF1X.Text)
            Highest_Y = CDbl(Forms_Definition.frm_Grade_Feature_Line.DF2Y.Text)
            Lowest_Y = CDbl(Forms_Definition.frm_Grade_Feature_Line.DF1Y.Text)

        Else
            Try
                ' ExtractBorder adds the border to model space, so the last model-space item is
                ' taken as that border. A copy is kept on the form as plineObj before the original
                ' is deleted below.
                Surface.ExtractBorder(AeccDisplayOrientation.aeccDisplayOrientationPlan)
                BDY_OBJ = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
                BDY_OBJ.Layer = Global_Settings.BDY_Layer
                Forms_Definition.frm_Grade_Feature_Line.plineObj = ThisDrawing.ModelSpace.AddPolyline(BDY_OBJ.Coordinates)
                Forms_Definition.frm_Grade_Feature_Line.plineObj.Layer = Global_Settings.BDY_Layer
            Catch ex As System.Exception
                MsgBox(ex.Message)
                Exit Function
            End Try
            ' Sizes the 2D array for the border's X,Y pairs. For 4 vertices UBound is 11, and
            ' 11/3*2 = 7.33 rounds to 7, giving 8 slots. The loop bound 11/3 = 3.67 lets x run
            ' from 0 to 3, one pass per vertex.
            ReDim Cords2((UBound(BDY_OBJ.Coordinates)) / 3 * 2)
            For x = 0 To UBound(BDY_OBJ.Coordinates) / 3
                P = BDY_OBJ(x)

                Cords2(Hold_Loop) = P(0)
                Cords2(Hold_Loop + 1) = P(1)

                Hold_Loop = Hold_Loop + 2


                ' The first vertex seeds the bounding box so the comparisons below have a starting
                ' value.
                If x = 0 Then
                    Highest_X = CDbl(P(0))
                    Lowest_X = CDbl(P(0))
                    Highest_Y = CDbl(P(1))
                    Lowest_Y = CDbl(P(1))
                Else

                    If P(0) > Highest_X Then
                        Highest_X = CDbl(P(0))
                    End If

                    If P(0) < Lowest_X Then
                        Lowest_X = CDbl(P(0))
                    End If

                    If P(1) > Highest_Y Then
                        Highest_Y = CDbl(P(1))
                    End If

                    If P(1) < Lowest_Y Then
                        Lowest_Y = CDbl(P(1))
                    End If
                End If
            Next
            BDY_OBJ.Delete()
        End If

        ' Builds a closed rectangle round the box as five X,Y,Z triples: lower-left, upper-left,
        ' upper-right, lower-right, then lower-left again to close it.
        temp_variable(0) = Lowest_X
        temp_variable(1) = Lowest_Y
        temp_variable(2) = 0


        temp_variable(3) = Lowest_X
        temp_variable(4) = Highest_Y
        temp_variable(5) = 0

        temp_variable(6) = Highest_X
        temp_variable(7) = Highest_Y
        temp_variable(8) = 0

        temp_variable(9) = Highest_X
        temp_variable(10) = Lowest_Y
        temp_variable(11) = 0

        temp_variable(12) = Lowest_X
        temp_variable(13) = Lowest_Y
        temp_variable(14) = 0
        Try
            Circle_Pline = ThisDrawing.ModelSpace.AddPolyline(temp_variable)
            Circle_Pline.Layer = Global_Settings.BDY_Layer

            If Forms_Definition.frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then
                ' With typed extents there is no border, so the lightweight polyline gets the same
                ' rectangle as X,Y pairs.
                ReDim Cords2(9)
                Cords2(0) = Lowest_X
                Cords2(1) = Lowest_Y
                Cords2(2) = Lowest_X
                Cords2(3) = Highest_Y
                Cords2(4) = Highest_X
                Cords2(5) = Highest_Y
                Cords2(6) = Highest_X
                Cords2(7) = Lowest_Y
                Cords2(8) = Lowest_X
                Cords2(9) = Lowest_Y

            End If


        Catch ex As System.Exception
        End Try

        Try
            ' In border mode this traces the extracted border in 2D. Both boundary polylines are
            ' deleted near the end.
            Circle_Pline_LW = ThisDrawing.ModelSpace.AddLightWeightPolyline(Cords2)
            Circle_Pline_LW.Layer = Global_Settings.BDY_Layer

            ' Max_X is the column count and Min_X the row count, and CInt rounds halves to even. A
            ' width of 100 at X_Spacing 10 gives 10 columns. A height of 52.5 at Y_Spacing 5 gives
            ' 10.5, which rounds to 10 rows.
            Max_X = CInt((Highest_X - Lowest_X) / (X_Spacing))
            Min_X = CInt((Highest_Y - Lowest_Y) / (Y_Spacing))

            ' The box centre is stored on the bay and also serves as the fallback cut and fill
            ' centroid.
            Center_X = (Highest_X + Lowest_X) / 2
            Center_Y = (Highest_Y + Lowest_Y) / 2

            Bays(bay_index).Center_X = Center_X
            Bays(bay_index).Center_Y = Center_Y

            ' screte is the total node count, e.g. 10 × 10 = 100. Cords4 gets slots 0 to screte+1,
            ' so index x+1 stays in range on the last node.
            screte = Max_X * Min_X

            ReDim Cords4(CInt(screte + 1))

            ' Despite their names, these two hold the current node's X and Y during the walk,
            ' starting at the lower-left corner.
            Lowest_X_Lowest_Y = Lowest_X
            Lowest_X_HighestY = Lowest_Y

            Loop_X = 1
            Loop_Y = 1
            Too_manyPoints = True


        Catch ex As System.Exception

        End Try

        ' Above 20000 nodes the user may cancel. Answering No leaves Too_manyPoints False and
        ' skips sampling, while the summary steps after the loop still run with zero totals.
        If screte > 20000 Then

            tooC = MsgBox("It may take a few minutes to process a grid with the spacing currently specified. Do you want to continue?", MsgBoxStyle.YesNo, "WARNING!")
            If tooC = vbYes Then
                Too_manyPoints = True
            Else
                Too_manyPoints = False
            End If
        Else
            tooC = "D"
            Too_manyPoints = True

        End If

        Dim Align21 As AeccAlignment
        Dim Sites As AeccSites
        Dim Site As AeccSite
        Hold_POINT = 1
        no_site = False

        ' The station regression needs alignment "SALIGNMENT" in site "A1". If either lookup
        ' fails, no_site is set, and the station sums and best-fit grade are skipped.
        Try
            Sites = g_oDocument.Sites
            Site = Sites.Item("A1")
            Align21 = Site.Alignments.Item("SALIGNMENT")

        Catch ex As System.Exception
            no_site = True

        End Try


        If Too_manyPoints = True Then
            ' x is a Double, so x / screte gives a true fraction for the progress bar; node 25 of
            ' 100 shows 25.
            For x = 1 To screte
                TS_Thickness_Check_CUT = True
                TS_Thickness_Check_FILL = True
                Vertical_Factor = CShort(x / screte * 100)
                Forms_Definition.frm_Grade_Feature_Line.ProgressBar1.Value = Vertical_Factor

                ' Hold_POINT rises in step with x, so each pair is written at x and x+1 and read
                ' straight back below. The next pass overwrites slot x+1, so Cords4 only holds the
                ' current node.
                Cords4(Hold_POINT) = Lowest_X_Lowest_Y
                Cords4(Hold_POINT + 1) = Lowest_X_HighestY
                ' Advances one column. After Max_X columns, X returns to Lowest_X and Y moves up a
                ' row. With Max_X 3 the X values run L, L+s, L+2s, and then the next row starts.
                Lowest_X_Lowest_Y = Lowest_X_Lowest_Y + X_Spacing
                Loop_X = Loop_X + 1
                If Loop_X > Max_X Then
                    Loop_X = 1
                    Lowest_X_HighestY = Lowest_X_HighestY + Y_Spacing
                    Lowest_X_Lowest_Y = Lowest_X

                End If


                Cords(0) = Cords4(x)
                Cords(1) = Cords4(x + 1)
                Cords(2) = 0

                poi.X = Cords4(x)
                poi.Y = Cords4(x + 1)

                ' Until a point is accepted, Total_Grade_Points is 0, so poi is shifted 0.1 in X
                ' and Y. The design elevation still uses the unshifted Cords. The natural lookup,
                ' the stored coordinates and the centroid sums use poi.
                If Total_Grade_Points = 0 Then
                    poi.X = Cords4(x) + 0.1
                    poi.Y = Cords4(x + 1) + 0.1
                End If

                Try
                    ' A node off the design surface makes the lookup throw and is marked -1. Only
                    ' elevations above zero are processed, so such nodes, and any at or below
                    ' zero, are dropped.
                    SBEL = Surface.FindElevationAtXY(Cords(0), Cords(1))


                Catch ex As System.Exception
                    SBEL = -1

                End Try

                If SBEL > 0 Then
                    M_Pt = poi
                    tinsurf = docs(bay_surface)
                    Surface_Version = docs(Base_Surface)
                    ' Calculated_Point is shared, so every volume is cleared first; otherwise a
                    ' field not set for this node would carry over from the previous one.
                    With Calculated_Point
                        .Design_Elevation = 0
                        .Natural_Elevation = 0
                        .Standard_Cut_Volume = 0
                        .Standard_Fill_Volume = 0
                        .Subgrade_Elevation = 0
                        .Topsoil_Cut_Volume = 0
                        .Topsoil_Reinst_Volume = 0
                        .Topsoil_inCUT_Volume = 0
                        .Topsoil_inFILL_Volume = 0
                        .Topsoil_Reinst_Volume = 0
                        .Total_CUT_Volume = 0
                        .Total_FILL_Volume = 0
                        .Natural_Cut_Volume = 0
                        .Straight_Cut_Volume = 0
                    End With
                    With Calculated_Point
                        .Design_Elevation = SBEL
                        Try
                            ' A node off the base surface gets -1 as its natural elevation.
                            .Natural_Elevation = Surface_Version.FindElevationAtXY(M_Pt.X, M_Pt.Y)
                        Catch ex As System.Exception
                            .Natural_Elevation = -1
                        End Try
                    End With
                    ' Too_manyPoints is reused here as the flag for a valid natural elevation. The
                    ' For bound was fixed at loop entry, so this does not stop the loop. A node
                    ' that fails here is still stored below, with zeroed volumes and natural
                    ' elevation -1.
                    If (Calculated_Point.Natural_Elevation < 0) Then
                        Too_manyPoints = False

                    Else
                        Too_manyPoints = True
                    End If
                    If Too_manyPoints Then
                        With Calculated_Point
                            .Design_Elevation = SBEL
                            .Natural_Elevation = Surface_Version.FindElevationAtXY(M_Pt.X, M_Pt.Y)
                        End With

                        Dim STATION As Double
                        Dim OFFSET As Double

                        Dim DEPTH_POINT(2) As Double
                        Try

                            If no_site = False Then
                                ' These are running sums for a least-squares fit of natural
                                ' elevation against station: SW_SUM is Σs, SE_SUM is Σz, sum2 is
                                ' Σs², sum is Σs·z and ARRAY_AVERAGE is the count n. A failure is
                                ' reported, and the node carries on.
                                Call Align21.StationOffset(M_Pt.X, M_Pt.Y, STATION, OFFSET)
                                SW_SUM = SW_SUM + STATION
                                SE_SUM = SE_SUM + Calculated_Point.Natural_Elevation
                                sum2 = sum2 + (STATION * STATION)
                                sum = sum + (STATION * Calculated_Point.Natural_Elevation)
                                ARRAY_AVERAGE = ARRAY_AVERAGE + 1
                            End If
                        Catch ex As System.Exception
                            MsgBox(ex.Message)
                        End Try


                        If Calculated_Point.Design_Elevation > HighestElevation Then
                            HighestElevation = CDbl(FormatNumber(Calculated_Point.Design_Elevation, 3))
                        End If

                        If Calculated_Point.Design_Elevation < LowestElevation Then
                            LowestElevation = CDbl(FormatNumber(Calculated_Point.Design_Elevation, 3))
                        End If
                        ' cut is the absolute depth between design and natural levels. LowCUT
                        ' marks cut, where design lies below natural; equal levels count as fill.
                        cut = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)


                        If (Calculated_Point.Design_Elevation < Calculated_Point.Natural_Elevation) Then
                            LowCUT = True
                        Else
                            LowCUT = False
                        End If

                        TS_Thickness_Check_CUT = False
                        TS_Thickness_Check_FILL = False

                        ' CT and FT are the depth thresholds above which a topsoil thickness
                        ' applies in cut and in fill. DTD and ETD are the thicknesses used.
                        TS_Cut_FACTOR = Calc_Settings.CT
                        TS_Fill_FACTOR = Calc_Settings.FT
                        TS_Thickness_ACT_Cut = Calc_Settings.DTD
                        TS_Thickness_ACT_Fill = Calc_Settings.ETD

                        ' In cut deeper than CT, subgrade drops DTD below design. In fill deeper
                        ' than FT, it drops ETD below natural. Shallower nodes keep subgrade at
                        ' natural. For example, design 99, natural 100, CT 0.2 and DTD 0.3 give
                        ' subgrade 98.7.
                        If LowCUT Then


                            If Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > TS_Cut_FACTOR Then
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Design_Elevation - TS_Thickness_ACT_Cut

                                TS_Thickness_Check_CUT = True
                            Else
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                                TS_Thickness_Check_CUT = False
                            End If

                        Else

                            If Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > TS_Fill_FACTOR Then
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation - TS_Thickness_ACT_Fill

                                TS_Thickness_Check_FILL = True
                            Else
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                                TS_Thickness_Check_FILL = False
                            End If


                        End If


                        ' A negative subgrade falls back to the natural elevation.
                        If Calculated_Point.Subgrade_Elevation < 0 Then
                            Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                        End If
                        ' Volumes are cell area times depth times a factor. With 10 × 10 spacing,
                        ' depth 0.5 and CFC 1, the total cut is 50. Equal levels take the cut
                        ' branch, where the volume is then zero.
                        If Calculated_Point.Design_Elevation <= Calculated_Point.Natural_Elevation Then
                            Calculated_Point.Total_CUT_Volume = (Math.Abs((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))) * Calc_Settings.CFC
                        Else
                        End If

                        If Calculated_Point.Design_Elevation > Calculated_Point.Natural_Elevation Then
                            Calculated_Point.Total_FILL_Volume = (Math.Abs((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))) * Calc_Settings.CFF

                        Else

                        End If

                        ' Standard cut compares subgrade with natural less ETD, and only when the
                        ' depth exceeds the value in ED. Standard fill below does the same with
                        ' design less DTD and the value in DD. Both text boxes must hold numbers,
                        ' or CDbl throws inside the loop.
                        If TS_Thickness_Check_CUT Then

                            If cut > CDbl(ED.Text) Then
                                Subgrade_Elevation_CUT = Calculated_Point.Natural_Elevation - TS_Thickness_ACT_Fill
                                Calculated_Point.Standard_Cut_Volume = (Math.Abs((X_Spacing * Y_Spacing) * Math.Abs(Subgrade_Elevation_CUT - Calculated_Point.Subgrade_Elevation))) * Calc_Settings.CFC

                            Else
                            End If
                        End If

                        If TS_Thickness_Check_FILL Then

                            If cut > CDbl(DD.Text) Then
                                Subgrade_Elevation_CUT = Calculated_Point.Design_Elevation - TS_Thickness_ACT_Cut
                                Calculated_Point.Standard_Fill_Volume = (Math.Abs((X_Spacing * Y_Spacing) * Math.Abs(Subgrade_Elevation_CUT - Calculated_Point.Subgrade_Elevation))) * Calc_Settings.CFF

                            Else
                            End If
                        End If


                        ' Natural cut measures from natural down to subgrade, and straight cut
                        ' measures design above natural; both are scaled by CFC.
                        If Calculated_Point.Natural_Elevation >= Calculated_Point.Subgrade_Elevation Then
                            Calculated_Point.Natural_Cut_Volume = (Math.Abs((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Natural_Elevation - Calculated_Point.Subgrade_Elevation))) * Calc_Settings.CFC
                        Else
                        End If
                        If Calculated_Point.Design_Elevation >= Calculated_Point.Natural_Elevation Then
                            Calculated_Point.Straight_Cut_Volume = (Math.Abs((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))) * Calc_Settings.CFC
                        Else
                        End If

                        ' Sums of X, Y, their squares and their products with natural elevation
                        ' feed the best-fit line built after the loop.
                        XsqrSUM = XsqrSUM + (poi.X * poi.X)
                        YsqrSUM = YsqrSUM + (poi.Y * poi.Y)
                        XSUM = XSUM + poi.X
                        YSUM = YSUM + poi.Y

                        XZSUM = XZSUM + (poi.X * Calculated_Point.Natural_Elevation)
                        YZSUM = YZSUM + (poi.Y * Calculated_Point.Natural_Elevation)
                        ZSUM = ZSUM + Calculated_Point.Natural_Elevation


                        ' Each node's weight is cell area times |design − subgrade|. X·weight and
                        ' Y·weight accumulate separately for cut and fill, so each centroid is
                        ' Σ(X·w)/Σw. Nodes at X 0 and 10 with weights 20 and 60 give a cut
                        ' centroid X of 7.5.
                        If LowCUT Then
                            Cut_X = Cut_X + (poi.X * (Math.Abs((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))))
                            Cut_Y = Cut_Y + (poi.Y * (Math.Abs((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))))
                            Total_Cut = Total_Cut + (Math.Abs((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                        Else
                            Fill_X = Fill_X + (poi.X * (Math.Abs((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))))
                            Fill_Y = Fill_Y + (poi.Y * (Math.Abs((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))))
                            Total_Fill = Total_Fill + (Math.Abs((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))


                        End If
                        ' Topsoil in cut and topsoil in fill are both area × DTD, scaled by CFT
                        ' and FFT respectively.
                        If TS_Thickness_Check_CUT Then
                            Calculated_Point.Topsoil_inCUT_Volume = (X_Spacing * Y_Spacing) * (TS_Thickness_ACT_Cut) * Calc_Settings.CFT
                        Else
                        End If

                        If TS_Thickness_Check_FILL Then
                            Calculated_Point.Topsoil_inFILL_Volume = (X_Spacing * Y_Spacing) * (TS_Thickness_ACT_Cut) * Calc_Settings.FFT
                        Else
                        End If
                        ' The triggers record on the point whether a topsoil thickness applied in
                        ' cut or in fill.
                        If TS_Thickness_Check_CUT Then

                            Calculated_Point.Cut_Trigger = True
                        Else
                            Calculated_Point.Cut_Trigger = False
                        End If
                        If TS_Thickness_Check_FILL Then
                            Calculated_Point.Fill_Trigger = True
                        Else
                            Calculated_Point.Fill_Trigger = False
                        End If

                        ' cut_fill_layer is set True at the start, so this block runs for each
                        ' node that passed the natural-elevation check.
                        If cut_fill_layer Then
                            If TS_Thickness_Check_CUT Then

                                ' When a thickness applies, stripped topsoil is area × ETD × CFT
                                ' and reinstated topsoil is area × DTD × FFT. In shallow cut the
                                ' whole depth counts as topsoil cut, and in shallow fill the whole
                                ' depth counts as standard fill.
                                Calculated_Point.Topsoil_Cut_Volume = (X_Spacing * Y_Spacing) * (TS_Thickness_ACT_Fill) * Calc_Settings.CFT
                            Else
                            End If

                            If TS_Thickness_Check_FILL Then

                                Calculated_Point.Topsoil_Cut_Volume = (X_Spacing * Y_Spacing) * (TS_Thickness_ACT_Fill) * Calc_Settings.CFT
                            Else
                            End If

                            If TS_Thickness_Check_CUT Or TS_Thickness_Check_FILL Then

                                Calculated_Point.Topsoil_Reinst_Volume = (X_Spacing * Y_Spacing) * (TS_Thickness_ACT_Cut) * Calc_Settings.FFT

                            End If

                            If LowCUT And Not (TS_Thickness_Check_CUT) Then
                                Calculated_Point.Topsoil_Cut_Volume = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Calc_Settings.CFT
                            Else
                            End If
                            If Not (LowCUT) And Not (TS_Thickness_Check_FILL) Then
                                Calculated_Point.Standard_Fill_Volume = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Calc_Settings.CFF
                            Else
                            End If

                        End If
                    End If

                    poi.Design_Elevation = Calculated_Point.Design_Elevation
                    poi.Natural_Elevation = Calculated_Point.Natural_Elevation

                    ' The node goes into the next free slot of the shared Temp_Bay_Points.
                    ' Total_Grade_Points is a Short, so the count cannot pass 32767.
                    Temp_Bay_Points(Total_Grade_Points).X = poi.X
                    Temp_Bay_Points(Total_Grade_Points).Y = poi.Y

                    Temp_Bay_Points(Total_Grade_Points).Design_Elevation = poi.Design_Elevation
                    Temp_Bay_Points(Total_Grade_Points).Natural_Elevation = poi.Natural_Elevation

                    Temp_Bay_Points(Total_Grade_Points).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation

                    Temp_Bay_Points(Total_Grade_Points).Standard_Cut_Volume = Calculated_Point.Standard_Cut_Volume
                    Temp_Bay_Points(Total_Grade_Points).Standard_Fill_Volume = Calculated_Point.Standard_Fill_Volume

                    Temp_Bay_Points(Total_Grade_Points).Topsoil_Cut_Volume = Calculated_Point.Topsoil_Cut_Volume
                    Temp_Bay_Points(Total_Grade_Points).Topsoil_Reinst_Volume = Calculated_Point.Topsoil_Reinst_Volume

                    Temp_Bay_Points(Total_Grade_Points).Natural_Cut_Volume = Calculated_Point.Natural_Cut_Volume
                    Temp_Bay_Points(Total_Grade_Points).Straight_Cut_Volume = Calculated_Point.Straight_Cut_Volume

                    Temp_Bay_Points(Total_Grade_Points).Topsoil_inCUT_Volume = Calculated_Point.Topsoil_inCUT_Volume
                    Temp_Bay_Points(Total_Grade_Points).Topsoil_inFILL_Volume = Calculated_Point.Topsoil_inFILL_Volume

                    Temp_Bay_Points(Total_Grade_Points).Total_CUT_Volume = Calculated_Point.Total_CUT_Volume
                    Temp_Bay_Points(Total_Grade_Points).Total_FILL_Volume = Calculated_Point.Total_FILL_Volume

                    Total_Grade_Points = Total_Grade_Points + 1
                End If
                Hold_POINT = Hold_POINT + 1
            Next

        End If


        Try
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' SLOPE
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If no_site = False Then

                ' The least-squares slope is b = (Σsz − Σs·z̄)/(Σs² − Σs·s̄). Stations 0, 10, 20
                ' with elevations 100, 101, 102 give (3050 − 3030)/(500 − 300) = 0.1, which
                ' becomes 10 percent.
                meanx = SW_SUM / ARRAY_AVERAGE
                meany = SE_SUM / ARRAY_AVERAGE

                slope_final = ((sum) - (SW_SUM * meany)) / ((sum2) - (SW_SUM * meanx))

                slope_final = slope_final * 100

                ' A fitted grade flatter than Min_Grade is replaced by Min_Grade. The form then
                ' shows the absolute value rounded to three decimals.
                If Math.Abs(slope_final) < Global_Settings.Min_Grade Then
                    slope_final = Global_Settings.Min_Grade
                End If

                slope_final = CDbl(FormatNumber(slope_final, 3))
                Forms_Definition.frm_Grade_Feature_Line.BestFit.Text = Math.Abs(slope_final)

            End If

            ' Total_Points holds the last filled index rather than the count, so five stored nodes
            ' give 4.
            Bays(bay_index).Total_Points = Total_Grade_Points - 1
            Bays(bay_index).Max_Elevation = FormatNumber(tinsurf.Statistics.MaxElevation, CInt(Global_Settings.Decimal_Places))
            Bays(bay_index).Min_Elevation = FormatNumber(tinsurf.Statistics.MinElevation, CInt(Global_Settings.Decimal_Places))
            Bays(bay_index).Natural_Surface = Forms_Definition.frm_Grade_Feature_Line.Natural_Surface.Text
            ' The surface's 2D area is divided by 10000 before it is stored.
            Bays(bay_index).Total_ACRE = tinsurf.Statistics.Area2d / 10000

            If Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text = "" Then
                Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text = 0
            End If
            Bays(bay_index).aGrade = CDbl(Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text)

            ' The polylines are deleted here and again further down, so they are removed even when
            ' this block fails before reaching these lines. A second delete of an erased entity
            ' throws, and that exception is swallowed.
            Circle_Pline.Delete()
            Circle_Pline_LW.Delete()

        Catch ex As System.Exception

        End Try

        Me.Text = "Calculation Settings"
        Try
            Dim defz1 As Double
            Dim defz2 As Double
            Dim defx1 As Double
            Dim defx2 As Double

            ' Before the new markers are inserted, cut and fill blocks left from an earlier run
            ' for this surface are found by their XData tag (surface name plus "CF") and deleted.
            If ((Global_Settings.CF_Centroid) = True) Then
                Dim CF_Select_Set As AcadSelectionSet = Nothing
                CF_Select_Set = Forms_Definition.frm_Grade_Feature_Line.SetSelection("INSERT")
                For i As Integer = 0 To CF_Select_Set.Count - 1
                    obavr = CF_Select_Set.Item(i)
                    strname = obavr.ObjectName
                    If strname = "AcDbBlockReference" Then
                        Dim Block_Object As AcadBlockReference
                        Block_Object = obavr
                        ' An empty application name returns all XData on the block. Item 1 is the
                        ' first value after the application name.
                        Block_Object.GetXData("", Avr, test)

                        If IsNothing(test) Then

                        Else

                            If test(1) = bay_surface & "CF" Then
                                Block_Object.Delete()

                            End If

                        End If

                    End If

                Next
            End If

            Dim startpoint(2) As Double
            Dim EndPoint(2) As Double

            ' EndPoint is (ΣX²/ΣX, ΣY²/ΣY), and startpoint is the natural-elevation-weighted
            ' centroid (ΣXz/Σz, ΣYz/Σz). When a guard fails, that point stays at the origin. The
            ' line between them exists only so its angle can be read.
            If XSUM = 0 Or XsqrSUM = 0 Then

            Else
                defz1 = XsqrSUM / XSUM
                defz2 = YsqrSUM / YSUM
                EndPoint(0) = defz1
                EndPoint(1) = defz2


            End If
            If ZSUM = 0 Or XZSUM = 0 Then

            Else
                defx1 = XZSUM / ZSUM
                defx2 = YZSUM / ZSUM
                startpoint(0) = defx1
                startpoint(1) = defx2

            End If
            Dim Best_Fit_line As AcadLine
            Best_Fit_line = ThisDrawing.ModelSpace.AddLine(startpoint, EndPoint)

            ' Multiplying the angle in radians by 57.2957795 (180/π) gives degrees.
            Forms_Definition.frm_Grade_Feature_Line.aBestBearing.Text = FormatNumber(Best_Fit_line.Angle * 57.2957795, CInt(Global_Settings.Decimal_Places))

            ' When the best bearing is chosen, EndPoint is copied to the form's GA_X and GA_Y.
            If Forms_Definition.frm_Grade_Feature_Line.ChkUseBestBearing.Checked Then

                Forms_Definition.frm_Grade_Feature_Line.GA_X.Text = EndPoint(0)
                Forms_Definition.frm_Grade_Feature_Line.GA_Y.Text = EndPoint(1)
            End If

            Best_Fit_line.Delete()


            ' With no cut weight, Cut_XCoord and Cut_YCoord fall back to the centre of this bay.
            ' The same holds for fill below.
            If Total_Cut = 0 Or Cut_X = 0 Then
                Cut_XCoord = Center_X
                Cut_YCoord = Center_Y
            Else

                Cut_XCoord = Cut_X / Total_Cut
                Cut_YCoord = Cut_Y / Total_Cut
            End If


            If Total_Fill = 0 Or Fill_X = 0 Then
                Fill_XCoord = Center_X
                Fill_YCoord = Center_Y
            Else
                Fill_XCoord = Fill_X / Total_Fill
                Fill_YCoord = Fill_Y / Total_Fill
            End If


            ' POINT_A and POINT_B keep the cut and fill centroids for the haulage distance
            ' computed after the marker inserts.
            POINT_A(0) = Cut_XCoord
            POINT_A(1) = Cut_YCoord

            Cords(0) = POINT_A(0)
            Cords(1) = POINT_A(1)
            Cords(2) = 0
            If ((Global_Settings.CF_Centroid) = True) Then

                Dim CF_Block_O As AcadBlockReference

                CF_Block_O = ThisDrawing.ModelSpace.InsertBlock(Cords, Global_Settings.Cut_Block, 1, 1, 1, 0)
                ' Group code 1001 carries the application name "Land Form", and 1000 carries the
                ' string tag that the cleanup above matches.
                DataType(0) = 1001
                DataType(1) = 1000
                Test_Array(0) = "Land Form"
                Test_Array(1) = bay_surface & "CF"

                CF_Block_O.SetXData(DataType, Test_Array)
                CF_Block_O.Layer = Global_Settings.Cut_Fill_Layers
            End If


            POINT_B(0) = Fill_XCoord
            POINT_B(1) = Fill_YCoord

            Cords(0) = POINT_B(0)
            Cords(1) = POINT_B(1)
            Cords(2) = 0
            If ((Global_Settings.CF_Centroid) = True) Then

                Dim CF_Block_O As AcadBlockReference

                CF_Block_O = ThisDrawing.ModelSpace.InsertBlock(Cords, Global_Settings.Fill_Block, 1, 1, 1, 0)
                DataType(0) = 1001
                DataType(1) = 1000

                Test_Array(0) = "Land Form"
                Test_Array(1) = bay_surface & "CF"

                CF_Block_O.SetXData(DataType, Test_Array)
                CF_Block_O.Layer = Global_Settings.Cut_Fill_Layers
            End If

        Catch ex As System.Exception


        End Try

        Try

            ' Distance is given the cut and fill centroids. With Volume_Center set, the bay centre
            ' moves to the combined weighted centroid of cut and fill.
            Haulage_Distance = Distance(POINT_A, POINT_B)
            Bays(bay_index).Haulage_DIST = Haulage_Distance

            If Volume_Center Then
                Center_X = (Cut_X + Fill_X) / (Total_Cut + Total_Fill)
                Center_Y = (Cut_Y + Fill_Y) / (Total_Cut + Total_Fill)
            End If
        Catch ex As System.Exception

        End Try

        Try
            Circle_Pline.Delete()
            Circle_Pline_LW.Delete()
        Catch ex As System.Exception

        End Try

        Forms_Definition.frm_Grade_Feature_Line.ProgressBar1.Value = 0

        Try
            ' Removes the site and alignment used for stationing from the document. When no_site
            ' is set, Align21 is Nothing and the resulting failure is swallowed.
            Align21.Delete()
            Site.Delete()
        Catch ex As System.Exception

        End Try
    End Function

#End Region

End Class
