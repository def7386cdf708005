' Samples a design surface and a base surface on a regular grid over a bay's extents and works
' out, for each point, subgrade and cut, fill and topsoil volumes, then bay totals, a best-fit
' grade along an alignment, a bearing line and cut and fill centroids. The extents come from
' corner fields on frm_Grade_Feature_Line or from the design surface's extracted border. Temporary
' boundary polylines and a helper line are added to model space and deleted again. The looked-up
' site and alignment are deleted at the end. Running sums kept in shared fields feed the centroid,
' haulage and centre values written to Bays(bay_index).
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand
Imports System.Math
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices


Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Samples bay_surface as the design and Base_Surface as the natural surface on a grid over the
    ''' bounding rectangle. Per-point results go to Temp_Bay_Points, and totals go to Bays and
    ''' shared fields. No return value is assigned, and any unhandled error ends the function
    ''' with a message.
    ''' </summary>
    Public Function Create_Grid_For_Calc_FASTER _
        (ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef bay_surface As String, ByRef bay_index As Integer, ByRef Base_Surface As String)



        Try

            ' The check below covers a Nothing result. A thrown error goes to the outer Catch,
            ' which shows the error and ends the function.
            g_oCivilApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")


            If g_oCivilApp Is Nothing Then
                MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
                Exit Function
            End If

            ' Every later surface and site lookup goes through this active document.
            g_oDocument = g_oCivilApp.ActiveDocument


            Dim index As Integer


            Dim oSurfaces As AeccSurfaces
            oSurfaces = g_oDocument.Surfaces

            Dim oSurface As AeccSurface

            ' The same named surface is held twice: oSurface supplies elevations and the border,
            ' while oTinSurf is used at the end for the bay's elevation and area statistics.
            oSurface = oSurfaces(bay_surface)

            Dim oTinSurf As AeccTinSurface
            oTinSurf = oSurfaces(bay_surface)


            Dim tempvar1 As Object

            Dim Pava(14) As Double

            Dim ans_str As String

            Dim VX As Integer
            Dim VY As Integer

            Dim POINTS_Array() As Object
            Dim I_index As Integer
            Dim J_Index As Integer

            Dim pAeccSite As AeccSite
            Dim pAeccAlignment As AeccAlignment

            Dim location As Module1.POINT
            Dim POINT As Module1.POINT
            Dim Array_index As Integer

            Dim TOTAL_X As Double
            Dim TOTAL_Y As Double

            Dim Array1(2) As Double
            Dim Array2(2) As Double


            Dim Ditch As Double
            Dim Etch As Double
            Dim CT_cover As Double
            Dim FT_cover As Double

            Dim Subtract_Topsoil As Boolean


            Dim highest_value As Double
            Dim lowest_value As Double


            Dim low As Boolean


            Dim calculateFill As Boolean
            Dim calculateCut As Boolean

            Dim x_point As Double
            Dim y_point As Double
            Dim bestfit As Double
            Dim yintercept As Double

            Dim Total_X_Point As Double
            Dim Total_Y_Point As Double
            Dim Total_X_Point_square As Double
            Dim Total_Y_Point_square As Double
            Dim total_zx_point As Double

            Dim total_zy_point As Double
            Dim total_station_square As Double

            Dim total_x_point1 As Double
            Dim total_y_point1 As Double
            Dim total_z_point1 As Double

            ' These sums feed a least-squares fit of natural elevation against alignment station:
            ' avgstat sums stations, yintercept sums elevations, and stationcount counts the
            ' points that received a station.
            Dim avgstat As Double
            avgstat = 0
            Dim stationcount As Double
            stationcount = 0

            ' Sums of sampled X, Y and their squares, plus elevation-weighted X and Y, later give
            ' the two ends of the best-bearing line.
            Total_X_Point = 0
            Total_Y_Point = 0
            Total_X_Point_square = 0
            Total_Y_Point_square = 0
            total_zx_point = 0
            total_zy_point = 0
            total_station_square = 0
            yintercept = 0
            x_point = 0
            y_point = 0

            total_x_point1 = 0
            total_y_point1 = 0
            total_z_point1 = 0
            Test_Add = 0

            ' Subtract_Topsoil is set here and never changed, so the topsoil block in the loop
            ' runs for each point that passes both elevation checks.
            Subtract_Topsoil = True
            index = 0
            ' The design-elevation range starts at 0 and 10000, so the first design elevation
            ' above 0 or below 10000 replaces that bound.
            highest_value = 0
            lowest_value = 10000
            Dim Linear_Avg As Double

            Dim value As Double
            ' The shared cut and fill accumulators are reset on each call, so the totals and
            ' centroids cover only this bay's grid.
            Cut_X = 0
            Cut_Y = 0
            Fill_X = 0
            Fill_Y = 0
            Total_Cut = 0
            Total_Fill = 0

            Dim Pave_Surface As AeccSurface

            Dim ChainHidden(1) As Short
            Dim ChainVis(1) As Object

            Dim Array_Cut(1) As Object
            Dim Array_fill(1) As Object
            Dim array_val As Object
            Dim xdata_type As Object

            Dim TempTXT As String

            Array_index = 0
            TempTXT = ""

            Dim surfaceExtents() As Object
            Dim surface3dpoly As Autodesk.AutoCAD.Interop.Common.Acad3DPolyline

            Dim BDY_points() As Double

            Dim BDY_pline As Autodesk.AutoCAD.Interop.Common.AcadPolyline
            Dim BDY_2D_pline As AcadLWPolyline

            Dim jj As Integer

            Dim accessSurface As Object
            Dim Index_X As Integer
            Dim Index_Y As Integer
            Dim Show_Array As Boolean
            Dim Multi_Pt_Total As Double


            ' Load_Grade_Form has to run first, because the boundary choice, the corner fields,
            ' the progress bar and the result fields used below are all read from or written to
            ' that form.
            frm_Grade_Feature_Line.Load_Grade_Form(bay_surface)

            ' Defined_BDY of "1" takes the extents from the DF1 and DF2 corner fields. Any other
            ' text takes them from the surface's extracted border.
            If frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then
                Highest_X = CDbl(frm_Grade_Feature_Line.DF2X.Text)
                Lowest_X = CDbl(frm_Grade_Feature_Line.DF1X.Text)
                Highest_Y = CDbl(frm_Grade_Feature_Line.DF2Y.Text)
                Lowest_Y = CDbl(frm_Grade_Feature_Line.DF1Y.Text)
            Else

                Try

                    ' The first object from ExtractBorder is used as the border and copied into a
                    ' new polyline kept on the form as plineObj. Any failure here ends the
                    ' function with no message and nothing sampled.
                    surfaceExtents = oSurface.ExtractBorder(AeccDisplayOrientation.aeccDisplayOrientationPlan)

                    surface3dpoly = surfaceExtents(0)

                    surface3dpoly.Layer = Global_Settings.BDY_Layer
                    frm_Grade_Feature_Line.plineObj = ThisDrawing.ModelSpace.AddPolyline(surface3dpoly.Coordinates)
                    frm_Grade_Feature_Line.plineObj.Layer = Global_Settings.BDY_Layer

                Catch ex As Exception
                    Exit Function
                End Try

                ' BDY_points holds one X,Y pair per border vertex, taken from the three values per
                ' vertex in Coordinates. The lightweight boundary further down is built from it.
                ReDim BDY_points((((UBound(surface3dpoly.Coordinates)) / 3) * 2))

                For jj = 0 To ((UBound(surface3dpoly.Coordinates)) / 3) - 1


                    Try


                        ' Each vertex comes back as an X,Y,Z array. The first vertex seeds all
                        ' four bounds, so the min/max comparisons start from real coordinates
                        ' rather than zero. A vertex that fails to read is skipped: later vertices
                        ' move down into its slot, and the unused trailing pair stays zero.
                        tempvar1 = surface3dpoly(jj)

                        BDY_points(index) = tempvar1(0)
                        BDY_points(index + 1) = tempvar1(1)
                        index = index + 2

                        If jj = 0 Then

                            Highest_X = tempvar1(0)
                            Lowest_X = tempvar1(0)
                            Highest_Y = tempvar1(1)
                            Lowest_Y = tempvar1(1)

                        Else


                            If tempvar1(0) > Highest_X Then
                                Highest_X = tempvar1(0)
                            End If
                            If tempvar1(0) < Lowest_X Then
                                Lowest_X = tempvar1(0)
                            End If

                            If tempvar1(1) > Highest_Y Then
                                Highest_Y = tempvar1(1)
                            End If
                            If tempvar1(1) < Lowest_Y Then
                                Lowest_Y = tempvar1(1)
                            End If

                        End If

                    Catch ex As Exception

                    End Try

                Next

                ' The extracted 3D border is needed only for its vertices, so it is erased once
                ' the bounds are known. The plineObj copy stays in the drawing.
                surface3dpoly.Delete()

            End If

            ' Pava is a closed rectangle on the bounding box at Z 0, with five X,Y,Z vertices and
            ' the first one repeated last. With Lowest 0,0 and Highest 100,50 it runs (0,0) (0,50)
            ' (100,50) (100,0) (0,0).
            Pava(0) = Lowest_X
            Pava(1) = Lowest_Y
            Pava(2) = 0
            Pava(3) = Lowest_X
            Pava(4) = Highest_Y
            Pava(5) = 0
            Pava(6) = Highest_X
            Pava(7) = Highest_Y
            Pava(8) = 0
            Pava(9) = Highest_X
            Pava(10) = Lowest_Y
            Pava(11) = 0
            Pava(12) = Lowest_X
            Pava(13) = Lowest_Y
            Pava(14) = 0


            Try

                BDY_pline = ThisDrawing.ModelSpace.AddPolyline(Pava)
                BDY_pline.Layer = Global_Settings.BDY_Layer

                ' Corner-defined extents have no border vertices, so BDY_points is rebuilt as the
                ' same rectangle in X,Y pairs. Otherwise it keeps the extracted border outline.
                If frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then
                    ReDim BDY_points(9)


                    BDY_points(0) = Lowest_X
                    BDY_points(1) = Lowest_Y
                    BDY_points(2) = Lowest_X
                    BDY_points(3) = Highest_Y
                    BDY_points(4) = Highest_X
                    BDY_points(5) = Highest_Y
                    BDY_points(6) = Highest_X
                    BDY_points(7) = Lowest_Y
                    BDY_points(8) = Lowest_X
                    BDY_points(9) = Lowest_Y
                End If

            Catch ex As Exception

            End Try

            Try

                BDY_2D_pline = ThisDrawing.ModelSpace.AddLightWeightPolyline(BDY_points)

                BDY_2D_pline.Layer = Global_Settings.BDY_Layer

                ' Column and row counts come from dividing the extents by the spacings, and
                ' assigning to Integer rounds the result. A 100 by 50 extent at spacings 10 and 5
                ' gives VX = 10 and VY = 10. If this Try fails before here, VX, VY and
                ' Multi_Pt_Total stay 0 and the sampling loop does not run.
                VX = (Highest_X - Lowest_X) / X_Spacing
                VY = (Highest_Y - Lowest_Y) / Y_Spacing

                Center_X = (Highest_X + Lowest_X) / 2
                Center_Y = (Highest_Y + Lowest_Y) / 2

                ' Bays(bay_index) takes the extents centre here. The Volume_Center option later
                ' changes only the shared Center_X and Center_Y, not these stored values.
                Bays(bay_index).Center_X = Center_X
                Bays(bay_index).Center_Y = Center_Y


                ' POINTS_Array has one slot beyond the point count because each pass writes at
                ' J_Index and J_Index + 1. For 100 points the last write is at index 101.
                Multi_Pt_Total = VX * VY
                ReDim POINTS_Array(Multi_Pt_Total + 1)

                'Create a raster in which we will read Site elevation values

                TOTAL_X = Lowest_X
                TOTAL_Y = Lowest_Y

                Index_X = 1

                Index_Y = 1

                Show_Array = True



            Catch ex As Exception

            End Try
            ' Above 50000 samples the user is asked first. Declining leaves Show_Array False, so no
            ' points are sampled.
            If Multi_Pt_Total > 50000 Then

                ans_str = MsgBox("It may take a few minutes to process a grid with the spacing currently specified. Do you want to continue?", MsgBoxStyle.YesNo, "WARNING!")

                If ans_str = MsgBoxResult.Yes Then
                    Show_Array = True

                Else
                    Show_Array = False

                End If

            Else
                ans_str = "D"
                Show_Array = True
            End If

            J_Index = 1


            Dim status_bar As Integer
            Dim no_site As Boolean
            no_site = False
            ' The alignment SALIGNMENT in site A1 supplies stations for the grade fit. If either
            ' lookup fails, no_site is set and the fit and the BestFit field are skipped, while
            ' volumes are still computed.
            Try
                Dim pAeccSites As AeccSites
                pAeccSites = g_oDocument.Sites
                pAeccSite = pAeccSites.Item("A1")

                pAeccAlignment = pAeccSite.Alignments.Item("SALIGNMENT")


            Catch ex As Exception
                no_site = True
            End Try


            If Show_Array = True Then

                ' The grid is walked row by row from the lower-left corner. X steps by X_Spacing,
                ' and once Index_X passes VX, X returns to Lowest_X and Y steps up. With VX = 10
                ' from X 0 at spacing 10, a row samples X 0 to 90 before moving up.
                For I_index = 1 To Multi_Pt_Total

                    calculateFill = True
                    calculateCut = True
                    ' Progress is the completed fraction as a whole percent; point 50 of 200 gives
                    ' 25.
                    status_bar = CInt(I_index / Multi_Pt_Total * 100)
                    frm_Grade_Feature_Line.ProgressBar1.Value = status_bar
                    ' J_Index and I_index both start at 1 and rise by one each pass, so the reads
                    ' just below get the X,Y pair written here. The next pass overwrites the Y
                    ' slot with its own X.
                    POINTS_Array(J_Index) = TOTAL_X
                    POINTS_Array(J_Index + 1) = TOTAL_Y
                    TOTAL_X = TOTAL_X + X_Spacing

                    Index_X = Index_X + 1

                    If Index_X > VX Then
                        Index_X = 1
                        TOTAL_Y = TOTAL_Y + Y_Spacing
                        TOTAL_X = Lowest_X
                    End If


                    ' Array1 is the unshifted point used for the design lookup. POINT drives the
                    ' natural lookup, the station and the stored coordinates, and is nudged by 0.1
                    ' in X and Y while no point has yet been stored.
                    Array1(0) = CDbl(POINTS_Array(I_index))
                    Array1(1) = CDbl(POINTS_Array(I_index + 1))
                    Array1(2) = 0

                    POINT.X = POINTS_Array(I_index)
                    POINT.Y = POINTS_Array(I_index + 1)


                    If Array_index = 0 Then
                        POINT.X = POINTS_Array(I_index) + 0.1
                        POINT.Y = POINTS_Array(I_index + 1) + 0.1

                    End If

                    Try

                        ' A failed lookup becomes -1. Only points with a positive design elevation
                        ' are processed and stored, so Array_index advances only for them.
                        Linear_Avg = oSurface.FindElevationAtXY(Array1(0), Array1(1))

                    Catch ex As Exception

                        Linear_Avg = -1

                    End Try
                    If Linear_Avg > 0 Then


                        location = POINT
                        oTinSurf = oSurfaces(bay_surface)
                        Pave_Surface = oSurfaces(Base_Surface)


                        ' Calculated_Point is shared and still holds the previous point's values,
                        ' so every volume is zeroed first. Any field that no case below sets stays
                        ' 0 in the stored record.
                        Calculated_Point.Design_Elevation = 0
                        Calculated_Point.Natural_Elevation = 0
                        Calculated_Point.Standard_Cut_Volume = 0
                        Calculated_Point.Standard_Fill_Volume = 0
                        Calculated_Point.Subgrade_Elevation = 0
                        Calculated_Point.Topsoil_Cut_Volume = 0
                        Calculated_Point.Topsoil_Reinst_Volume = 0
                        Calculated_Point.Topsoil_inCUT_Volume = 0
                        Calculated_Point.Topsoil_inFILL_Volume = 0
                        Calculated_Point.Topsoil_Reinst_Volume = 0
                        Calculated_Point.Total_CUT_Volume = 0
                        Calculated_Point.Total_FILL_Volume = 0
                        Calculated_Point.Natural_Cut_Volume = 0
                        Calculated_Point.Straight_Cut_Volume = 0

                        Calculated_Point.Design_Elevation = Linear_Avg
                        Try
                            ' A failed natural lookup is recorded as -1. Any negative natural
                            ' elevation clears Show_Array, and the point is still stored with its
                            ' design elevation, that natural value and zero volumes. The guard
                            ' around the loop was checked once before the loop started, so
                            ' clearing Show_Array here does not stop sampling.
                            Calculated_Point.Natural_Elevation = Pave_Surface.FindElevationAtXY(location.X, location.Y)
                        Catch ex As Exception
                            Calculated_Point.Natural_Elevation = -1
                        End Try



                        If Calculated_Point.Natural_Elevation < 0 Then
                            Show_Array = False


                        Else
                            Show_Array = True


                        End If

                        If Show_Array Then

                            Calculated_Point.Design_Elevation = Linear_Avg
                            Calculated_Point.Natural_Elevation = Pave_Surface.FindElevationAtXY(location.X, location.Y)
                            Dim T1X, T1Y As Double


                            Dim POINT_PT(2) As Double

                            Try

                                If no_site = False Then

                                    ' StationOffset returns the station in T1X. Each station s and
                                    ' natural elevation z add s, z, s² and s·z to the fit sums. If
                                    ' the call fails, the empty Catch skips the point and it is
                                    ' not counted.
                                    pAeccAlignment.StationOffset(location.X, location.Y, T1X, T1Y)


                                    avgstat = avgstat + T1X
                                    yintercept = yintercept + Calculated_Point.Natural_Elevation
                                    total_station_square += (T1X * T1X)
                                    total_zx_point += (T1X * Calculated_Point.Natural_Elevation)
                                    stationcount = stationcount + 1
                                End If


                            Catch ex As Exception
                            End Try
                            '
                            'Determine the highest design elevation

                            '
                            If Calculated_Point.Design_Elevation > highest_value Then
                                ' The bounds are kept rounded to three decimals. FormatNumber
                                ' returns text, which converts back to Double on assignment.
                                highest_value = (FormatNumber(Calculated_Point.Design_Elevation, 3))
                            End If
                            If Calculated_Point.Design_Elevation < lowest_value Then
                                lowest_value = (FormatNumber(Calculated_Point.Design_Elevation, 3))
                            End If

                            ' value is the absolute design-natural difference, compared below
                            ' against ED and DD.
                            value = Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)

                            '
                            ' Determine if Cut or Fill and calculate volume related to this type of project
                            '
                            If Calculated_Point.Design_Elevation < Calculated_Point.Natural_Elevation Then
                                low = True

                            Else
                                low = False

                            End If


                            calculateFill = False
                            calculateCut = False

                            ' The thresholds and cover depths come from Calc_Settings. CT and DTD
                            ' apply when design is below natural (low), and FT and ETD apply
                            ' otherwise.
                            Ditch = Calc_Settings.CT
                            Etch = Calc_Settings.FT
                            CT_cover = Calc_Settings.DTD
                            FT_cover = Calc_Settings.ETD


                            ' When design is below natural by more than CT, the subgrade goes DTD
                            ' below design and calculateFill is set. At or under CT, the subgrade
                            ' is natural ground. Design 98, natural 100, CT 1 and DTD 0.3 give a
                            ' subgrade of 97.7.
                            If low = True Then


                                If Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > Ditch Then
                                    Calculated_Point.Subgrade_Elevation = Calculated_Point.Design_Elevation - CT_cover

                                    calculateFill = True


                                Else
                                    Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                                    calculateFill = False

                                End If
                            Else
                                'CALCULATE_CUT


                                If Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > Etch Then
                                    ' Design above natural by more than FT puts the subgrade ETD
                                    ' below natural ground and sets calculateCut. Equal elevations
                                    ' also take this branch and, unless FT is negative, keep the
                                    ' subgrade at natural.
                                    Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation - FT_cover

                                    calculateCut = True


                                Else
                                    Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                                    calculateCut = False

                                End If

                            End If
                            ' A negative subgrade, which can come from subtracting a cover depth,
                            ' falls back to the natural elevation.
                            If Calculated_Point.Subgrade_Elevation < 0 Then
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                            End If

                            ' Total cut and fill are cell area times the elevation difference
                            ' times CFC or CFF, and only one of them applies per point. Equal
                            ' elevations fall on the cut side with zero volume. Spacings 2 by 2,
                            ' design 98, natural 100 and CFC 1 give a Total_CUT_Volume of 8.
                            If Calculated_Point.Design_Elevation <= Calculated_Point.Natural_Elevation Then

                                Calculated_Point.Total_CUT_Volume = Abs(X_Spacing * Y_Spacing * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)) * Calc_Settings.CFC

                            Else

                            End If
                            If Calculated_Point.Design_Elevation > Calculated_Point.Natural_Elevation Then
                                Calculated_Point.Total_FILL_Volume = Abs(X_Spacing * Y_Spacing * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)) * Calc_Settings.CFF

                            Else

                            End If


                            ' Standard_Cut_Volume is set only for a low point past CT whose
                            ' difference also exceeds ED. It is the layer between ETD below
                            ' natural and the subgrade DTD below design. Natural 100, design 98,
                            ' both covers 0.3, a 2 by 2 cell and CFC 1 give |99.7 - 97.7| × 4 = 8.
                            If calculateFill Then

                                ' ED.Text and DD.Text are parsed on every point. Non-numeric text
                                ' throws, and the outer Catch then shows the error and ends
                                ' the whole function.
                                If value > CDbl(ED.Text) Then

                                    Dim new_surface_elev As Double

                                    new_surface_elev = Calculated_Point.Natural_Elevation - FT_cover
                                    Calculated_Point.Standard_Cut_Volume = Abs(X_Spacing * Y_Spacing * Abs(new_surface_elev - Calculated_Point.Subgrade_Elevation)) * Calc_Settings.CFC

                                End If
                            Else

                            End If
                            If calculateCut Then
                                ' Standard_Fill_Volume does the same for a raised point past FT
                                ' whose difference exceeds DD. It is the layer between DTD below
                                ' design and the subgrade ETD below natural, scaled by CFF.
                                If value > CDbl(DD.Text) Then
                                    Dim new_surface_elev As Double
                                    new_surface_elev = Calculated_Point.Design_Elevation - CT_cover
                                    Calculated_Point.Standard_Fill_Volume = Abs(X_Spacing * Y_Spacing * Abs(new_surface_elev - Calculated_Point.Subgrade_Elevation)) * Calc_Settings.CFF
                                End If
                            Else

                            End If
                            ' Natural_Cut_Volume is the depth from natural ground down to the
                            ' subgrade over the cell, and is 0 when the subgrade is natural
                            ' ground. Straight_Cut_Volume below uses the plain design-natural
                            ' difference for raised points, still scaled by CFC.
                            If Calculated_Point.Natural_Elevation >= Calculated_Point.Subgrade_Elevation Then
                                Calculated_Point.Natural_Cut_Volume = Abs(X_Spacing * Y_Spacing * Abs(Calculated_Point.Natural_Elevation - Calculated_Point.Subgrade_Elevation)) * Calc_Settings.CFC

                            Else

                            End If
                            If Calculated_Point.Design_Elevation >= Calculated_Point.Natural_Elevation Then
                                Calculated_Point.Straight_Cut_Volume = Abs(X_Spacing * Y_Spacing * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)) * Calc_Settings.CFC

                            Else

                            End If
                            ' Each processed point adds to the coordinate and elevation-weighted
                            ' sums used for the best-bearing line after the loop. The nudged first
                            ' point enters with its shifted coordinates.
                            Total_X_Point_square += (POINT.X * POINT.X)
                            Total_Y_Point_square += (POINT.Y * POINT.Y)
                            Total_X_Point += (POINT.X)
                            Total_Y_Point += (POINT.Y)
                            total_x_point1 += (POINT.X * Calculated_Point.Natural_Elevation)
                            total_y_point1 += (POINT.Y * Calculated_Point.Natural_Elevation)
                            total_z_point1 += (Calculated_Point.Natural_Elevation)

                            ' The centroid sums weight each cell's position by area times the
                            ' design-to-subgrade depth. A 4-unit cell at (10, 20) with design 98
                            ' and subgrade 97.7 adds 1.2 to Total_Cut and 12 and 24 to Cut_X and
                            ' Cut_Y. Equal elevations count on the fill side.
                            If low Then

                                Cut_X = Cut_X + ((location.X) * Abs(X_Spacing * Y_Spacing * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                                Cut_Y = Cut_Y + ((location.Y) * Abs(X_Spacing * Y_Spacing * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                                Total_Cut = Total_Cut + Abs(X_Spacing * Y_Spacing * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))

                            Else

                                Fill_X = Fill_X + ((location.X) * Abs(X_Spacing * Y_Spacing * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                                Fill_Y = Fill_Y + ((location.Y) * Abs(X_Spacing * Y_Spacing * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                                Total_Fill = Total_Fill + Abs(X_Spacing * Y_Spacing * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))

                            End If


                            ' Topsoil_inCUT is area times DTD times CFT. Topsoil_inFILL also uses
                            ' DTD but scales by FFT.
                            If calculateFill Then

                                Calculated_Point.Topsoil_inCUT_Volume = X_Spacing * Y_Spacing * CT_cover * Calc_Settings.CFT

                            Else

                            End If
                            If calculateCut Then

                                Calculated_Point.Topsoil_inFILL_Volume = X_Spacing * Y_Spacing * CT_cover * Calc_Settings.FFT

                            Else

                            End If
                            ' Cut_Trigger mirrors calculateFill, and Fill_Trigger mirrors
                            ' calculateCut.
                            If calculateFill = True Then

                                Calculated_Point.Cut_Trigger = True

                            Else
                                Calculated_Point.Cut_Trigger = False


                            End If
                            If calculateCut = True Then

                                Calculated_Point.Fill_Trigger = True

                            Else
                                Calculated_Point.Fill_Trigger = False


                            End If


                            ' Past either threshold, Topsoil_Cut is area times ETD times CFT, and
                            ' Topsoil_Reinst is area times DTD times FFT. Within its threshold, a
                            ' low point takes its whole difference times CFT as Topsoil_Cut, and a
                            ' raised point takes its whole difference times CFF as Standard_Fill.
                            If Subtract_Topsoil Then

                                If calculateFill Then

                                    Calculated_Point.Topsoil_Cut_Volume = X_Spacing * Y_Spacing * FT_cover * Calc_Settings.CFT

                                Else

                                End If
                                If calculateCut Then

                                    Calculated_Point.Topsoil_Cut_Volume = X_Spacing * Y_Spacing * FT_cover * Calc_Settings.CFT

                                Else

                                End If
                                If calculateFill Or calculateCut Then

                                    Calculated_Point.Topsoil_Reinst_Volume = X_Spacing * Y_Spacing * CT_cover * Calc_Settings.FFT
                                End If
                                If low And Not calculateFill Then

                                    Calculated_Point.Topsoil_Cut_Volume = Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Calc_Settings.CFT
                                Else

                                End If
                                If Not low And Not calculateCut Then

                                    Calculated_Point.Standard_Fill_Volume = Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Calc_Settings.CFF

                                Else

                                End If

                            End If
                        End If

                        ' A record is written for each point with a positive design elevation,
                        ' including points whose natural lookup failed. Array_index then moves to
                        ' the next slot of Temp_Bay_Points.
                        POINT.Design_Elevation = Calculated_Point.Design_Elevation
                        POINT.Natural_Elevation = Calculated_Point.Natural_Elevation

                        Temp_Bay_Points(Array_index).X = POINT.X
                        Temp_Bay_Points(Array_index).Y = POINT.Y
                        Temp_Bay_Points(Array_index).Design_Elevation = POINT.Design_Elevation
                        Temp_Bay_Points(Array_index).Natural_Elevation = POINT.Natural_Elevation
                        Temp_Bay_Points(Array_index).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation
                        Temp_Bay_Points(Array_index).Standard_Cut_Volume = Calculated_Point.Standard_Cut_Volume
                        Temp_Bay_Points(Array_index).Standard_Fill_Volume = Calculated_Point.Standard_Fill_Volume
                        Temp_Bay_Points(Array_index).Topsoil_Cut_Volume = Calculated_Point.Topsoil_Cut_Volume
                        Temp_Bay_Points(Array_index).Topsoil_Reinst_Volume = Calculated_Point.Topsoil_Reinst_Volume
                        Temp_Bay_Points(Array_index).Natural_Cut_Volume = Calculated_Point.Natural_Cut_Volume
                        Temp_Bay_Points(Array_index).Straight_Cut_Volume = Calculated_Point.Straight_Cut_Volume
                        Temp_Bay_Points(Array_index).Topsoil_inCUT_Volume = Calculated_Point.Topsoil_inCUT_Volume
                        Temp_Bay_Points(Array_index).Topsoil_inFILL_Volume = Calculated_Point.Topsoil_inFILL_Volume
                        Temp_Bay_Points(Array_index).Total_CUT_Volume = Calculated_Point.Total_CUT_Volume
                        Temp_Bay_Points(Array_index).Total_FILL_Volume = Calculated_Point.Total_FILL_Volume

                        Array_index = Array_index + 1

                    End If
                    J_Index = J_Index + 1

                Next

            End If

            Try
                If no_site = False Then
                    ' x_point and y_point are the mean station and the mean natural elevation, so
                    ' bestfit is the least-squares slope (Σsz − Σs·z̄)/(Σs² − Σs·s̄), times 100
                    ' for a percentage. Stations 0, 10, 20 with elevations 100, 101, 102 give
                    ' 20/200 = 0.1, which becomes 10.
                    x_point = avgstat / stationcount
                    y_point = yintercept / stationcount

                    bestfit = ((total_zx_point - (avgstat * y_point)) / (total_station_square - (avgstat * x_point)))
                    bestfit = bestfit * 100
                    ' A slope smaller in size than Min_Grade is replaced by Min_Grade itself, and
                    ' BestFit shows only the magnitude.
                    If Abs(bestfit) < Global_Settings.Min_Grade Then
                        bestfit = Global_Settings.Min_Grade
                    End If
                    bestfit = FormatNumber(bestfit, 3)
                    frm_Grade_Feature_Line.BestFit.Text = Abs(bestfit)
                End If
                ' Total_Points is the last filled index, one less than the stored count; 50 stored
                ' points give 49.
                Bays(bay_index).Total_Points = Array_index - 1
                Bays(bay_index).Max_Elevation = FormatNumber(oTinSurf.Statistics.MaxElevation, Global_Settings.Decimal_Places)
                Bays(bay_index).Min_Elevation = FormatNumber(oTinSurf.Statistics.MinElevation, Global_Settings.Decimal_Places)
                Bays(bay_index).Natural_Surface = frm_Grade_Feature_Line.Natural_Surface.Text
                ' Total_ACRE is the TIN's 2D area divided by 10000, so an area of 25000 becomes
                ' 2.5.
                Bays(bay_index).Total_ACRE = (oTinSurf.Statistics.Area2d) / 10000

                ' A blank a_Grade is written back as 0 before the CDbl below reads it.
                If frm_Grade_Feature_Line.a_Grade.Text = "" Then
                    frm_Grade_Feature_Line.a_Grade.Text = 0
                End If

                Bays(bay_index).aGrade = CDbl(frm_Grade_Feature_Line.a_Grade.Text)

                BDY_pline.Delete()
                BDY_2D_pline.Delete()

            Catch ex As Exception
            End Try

            ' Text here is this form's own caption.
            Text = "Calculation Settings"

            Try

                Dim sset As Autodesk.AutoCAD.Interop.AcadSelectionSet

                ' Before new markers are placed, each block reference in the INSERT selection
                ' whose XData at index 1 equals bay_surface & "CF" is erased. Rerunning for a bay
                ' therefore replaces its cut and fill markers instead of adding more.
                If Global_Settings.CF_Centroid = True Then

                    sset = Nothing
                    sset = frm_Grade_Feature_Line.SetSelection("INSERT")

                    Dim cf_index As Integer
                    For cf_index = 0 To sset.Count - 1
                        accessSurface = sset.Item(cf_index)
                        TempTXT = accessSurface.ObjectName
                        If TempTXT = "AcDbBlockReference" Then


                            Dim Block_Ref As AcadBlockReference
                            Block_Ref = accessSurface

                            Block_Ref.GetXData("", xdata_type, array_val)


                            If IsNothing(array_val) Then

                            Else
                                If array_val(1) = bay_surface & "CF" Then

                                    Block_Ref.Delete()

                                End If
                            End If


                        End If
                    Next

                End If

                Dim z_Point_Array(2) As Double
                Dim Feature_Point_Array(2) As Double
                Dim zy_point As Double
                Dim zx_point As Double
                Dim fx_point As Double
                Dim fy_point As Double
                Dim V As AcadLine
                ' The feature point is Σx²/Σx and Σy²/Σy over processed points, and the z point is
                ' the natural-elevation-weighted mean X and Y. Where a guard skips, that end keeps
                ' the array's zero defaults, which is the origin.
                If Total_X_Point = 0 Or Total_X_Point_square = 0 Then

                Else
                    fx_point = Total_X_Point_square / Total_X_Point
                    fy_point = Total_Y_Point_square / Total_Y_Point

                    Feature_Point_Array(0) = fx_point
                    Feature_Point_Array(1) = fy_point

                End If
                If total_z_point1 = 0 Or total_x_point1 = 0 Then

                Else
                    zx_point = total_x_point1 / total_z_point1
                    zy_point = total_y_point1 / total_z_point1
                    z_Point_Array(0) = zx_point
                    z_Point_Array(1) = zy_point

                End If

                ' The temporary line is used only to read the angle from the z point to the
                ' feature point. Radians times 57.2957795 gives degrees, and the line is erased
                ' right after.
                V = ThisDrawing.ModelSpace.AddLine(z_Point_Array, Feature_Point_Array)

                frm_Grade_Feature_Line.aBestBearing.Text = FormatNumber(V.Angle * 57.2957795, Global_Settings.Decimal_Places)
                If frm_Grade_Feature_Line.ChkUseBestBearing.Checked Then
                    frm_Grade_Feature_Line.GA_X.Text = Feature_Point_Array(0)
                    frm_Grade_Feature_Line.GA_Y.Text = Feature_Point_Array(1)
                End If
                V.Delete()

                ' When a guard skips, Cut_XCoord and Fill_XCoord fall back to the centre of this
                ' bay.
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
                ' Array_Cut and Array_fill keep the centroids for the haulage distance below.
                ' Array1 is reused as the 3D insertion point for each marker block.
                Array_Cut(0) = Cut_XCoord
                Array_Cut(1) = Cut_YCoord
                Array1(0) = CDbl(Array_Cut(0))
                Array1(1) = CDbl(Array_Cut(1))
                Array1(2) = 0

                If Global_Settings.CF_Centroid Then

                    Dim Cut_Block As AcadBlockReference
                    Cut_Block = ThisDrawing.ModelSpace.InsertBlock(Array1, Global_Settings.Cut_Block, 1, 1, 1, 0)


                    ' XData codes 1001 and 1000 carry the application name and a string. The
                    ' string bay_surface & "CF" is the value the erase loop above matches at index
                    ' 1.
                    ChainHidden(0) = 1001
                    ChainHidden(1) = 1000
                    ChainVis(0) = "Land Form"
                    ChainVis(1) = bay_surface & "CF"
                    Cut_Block.SetXData(ChainHidden, ChainVis)


                    Cut_Block.Layer = Global_Settings.Cut_Fill_Layers
                End If

                Array_fill(0) = Fill_XCoord
                Array_fill(1) = Fill_YCoord
                Array1(0) = CDbl(Array_fill(0))
                Array1(1) = CDbl(Array_fill(1))
                Array1(2) = 0

                If Global_Settings.CF_Centroid Then

                    Dim Fill_Block As AcadBlockReference
                    Fill_Block = ThisDrawing.ModelSpace.InsertBlock(Array1, Global_Settings.Fill_Block, 1, 1, 1, 0)


                    ChainHidden(0) = 1001
                    ChainHidden(1) = 1000
                    ChainVis(0) = "Land Form"
                    ChainVis(1) = bay_surface & "CF"
                    Fill_Block.SetXData(ChainHidden, ChainVis)


                    Fill_Block.Layer = Global_Settings.Cut_Fill_Layers
                End If

            Catch ex As Exception
            End Try

            Try


                ' Haulage is the straight distance between the cut and fill centroids. It is
                ' written to the target bay, as is the centre above.
                Haulage_Distance = Distance(Array_Cut, Array_fill)


                Bays(bay_index).Haulage_DIST = Haulage_Distance

                ' With Volume_Center set, the shared centre becomes the combined cut-and-fill
                ' centroid, (Cut_X + Fill_X) / (Total_Cut + Total_Fill).
                If Volume_Center = True Then
                    Center_X = (Cut_X + Fill_X) / (Total_Cut + Total_Fill)
                    Center_Y = (Cut_Y + Fill_Y) / (Total_Cut + Total_Fill)

                End If
            Catch ex As Exception

            End Try

            ' The boundaries are also deleted here in their own Try, so they are removed even when
            ' the statistics block threw before reaching its deletes. Any error from a repeated
            ' delete is dropped.
            Try


                BDY_pline.Delete()
                BDY_2D_pline.Delete()

            Catch ex As Exception

            End Try
            ' The bar is reset here and in the outer Catch, so it returns to 0 after normal
            ' completion and after errors that reach that Catch.
            frm_Grade_Feature_Line.ProgressBar1.Value = 0

            ' The site and alignment looked up before the loop are deleted from the document once
            ' stationing is done.
            Try
                If pAeccAlignment IsNot Nothing Then
                    pAeccAlignment.Delete()
                End If

                If pAeccSite IsNot Nothing Then
                    pAeccSite.Delete()
                End If


            Catch ex As Exception
            End Try

        Catch ex As Exception
            MsgBox(ex.Message)
            frm_Grade_Feature_Line.ProgressBar1.Value = 0
        End Try

    End Function
End Class
