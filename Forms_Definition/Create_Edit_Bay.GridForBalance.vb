' Computes an earthwork cut/fill balance for one bay on a Civil 3D design surface, using the
' AutoCAD and Land COM interop. The single function finds the bay's rectangular extent, either
' from values stored on the grading form or by extracting the design surface border. It samples
' design and natural elevations on a regular grid, derives a subgrade elevation and several volume
' figures for each accepted point, and writes them into Temp_Bay_Points_Balance. Totals and
' extremes go into Bays(bay_index). Volume-weighted cut and fill centroids are accumulated in
' shared fields; they can be marked with tagged blocks, and they set Haulage_Distance.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports System.Math
Imports Autodesk.AECC.Interop.Land

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has no Return statement, so callers receive Nothing; every result is a side effect on shared
    ''' state (Bays, Temp_Bay_Points_Balance, Calculated_Point, the cut/fill sums and coordinates,
    ''' Haulage_Distance) and on the drawing. X_Spacing and Y_Spacing give the grid cell size, so
    ''' X_Spacing * Y_Spacing is the plan area each sampled point stands for.
    ''' </summary>
    Function Create_Grid_For_Calc_BALANCE(ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef bay_surface As String, ByRef bay_index As Integer, ByRef Base_Surface As String)
        MsgBox("FOR BALANCE")
        Dim acApp As AcadApplication = ThisDrawing.Application
        ' The Civil application object is requested from the running AutoCAD instance; when it
        ' comes back as Nothing the function exits before touching the drawing or any shared
        ' state.
        g_oCivilApp = acApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Function
        Else
            g_oDocument = g_oCivilApp.ActiveDocument
        End If

        Dim oSurfaces As AeccSurfaces
        oSurfaces = g_oDocument.Surfaces

        Dim Design_Surface As AeccSurface


        Dim Design_Surface2 As AeccSurface
        Dim Natural_Surface1 As AeccSurface
        Dim Cut_Fillxx As Boolean
        Dim Difference As Double
        Dim Cut_Calc As Boolean, Fill_Calc As Boolean
        Dim Saved_CoorD As Object, Design_ELEV, Natural_ELEV As Double, Sub_ELEV As Double
        Dim NPL As Acad3DPolyline
        Dim Extent_Coords(14), Ext_Coords(2), Ext_CoordsN(2), Ext_CoordsS(2) As Double
        ' The bay's design surface is looked up by the name passed in; Base_Surface is looked up
        ' the same way later, for natural elevations.
        Design_Surface = oSurfaces.Item(bay_surface)
        Dim X1, Y1, X2, Y2 As Double
        Dim Rectangle_Coords As Object
        Dim AREA As Acad3DFace
        Dim P As AcadPolyline
        Dim PLight As AcadLWPolyline
        Dim COUNTER As Double, Total_Grid_Pts As Integer, Y_Pts, X_Pts As Integer
        Dim Row, Column As Integer
        Dim i As Double
        Dim Easting_coord As Double, Northing_coord As Double
        Dim j As Integer, n As Double, Cut_Calculated As Boolean

        Dim Cut_Fill_gradesx As String
        Dim DUMMY_POINT As POINT
        Dim DP0, DP1, DP2, DP3, DP4, DP5, dp6, dp7, DP8 As Double

        Dim k As Integer, Array_Size As Integer
        Dim Design_ELEVx As Double, Natural_Elevx As Single
        Dim Value As Integer, Answer As String
        Dim Total_Pts_Min_Num_Pts As Double
        Dim Area_Coords() As Double
        ReDim Area_Coords(2)
        ReDim Ext_Coords(2)
        ReDim Ext_CoordsN(2)
        ReDim Ext_CoordsS(2)

        Dim Grid_Created As Boolean

        Dim XY As POINT
        Dim X_Extent, Y_Extent, Northing, Easting As Double

        Dim y_coord As Double, cell_number As Integer, x_coord As Double
        Dim lineX As Autodesk.AutoCAD.Interop.Common.AcadLine

        Dim X, Y, Z As Double
        Dim XcentalX, XcentalY As Double
        Dim polyA As AcadLWPolyline

        Dim Bay_Surface_Elevations(), Natural_Surface_Elevations() As Double
        ReDim Bay_Surface_Elevations(2)
        ReDim Natural_Surface_Elevations(2)
        ReDim Extent_Coords(14)
        ReDim Ext_Coords(2)
        ReDim Ext_CoordsN(2)
        ReDim Ext_CoordsS(2)


        Dim Min_Y_Coord, Max_Y_Coord, Min_X_Coord, Max_X_Coord As Double

        Dim Max_Elevation As Double = 0.0, maxC As Double, Min_Elevation As Double = 10000, maxF As Double
        Dim FillT, cutT As Double
        Dim Insertion_Point(2) As Double
        Dim Cut_Point(1), Fill_Point(1) As Object
        Dim CutBlock, FillBlock As AcadBlockReference
        Dim ZERO_L_E_R_HEIGHT As Double
        Dim ZERO_L_E_R As Double
        Dim P_ELEV_ABOVE_N_ELEV As Boolean
        Dim Grid_Array(), WL_Dist, Difference_Cut_Fill As Double
        Dim grid_pts_x, grid_pts_y As Integer
        Dim Total_Num_Pts As Double
        Dim Grid_Ok As Boolean
        Dim Total_Top_Soil_Points_Included As Boolean = True

        Dim Squares_Per_Bay As Double

        ' The centroid sums and totals are shared fields, so they are zeroed here to keep one
        ' bay's run from adding to another's.
        Total_Pts_Min_Num_Pts = 0
        Value = 0
        Difference = 0
        Cut_X = 0
        Cut_Y = 0
        Fill_X = 0
        Fill_Y = 0
        Total_Cut = 0
        Total_Fill = 0


        Array_Size = 0
        Answer = ""

        ' Load_Grade_Form fills the grading form for this surface; when Defined_BDY reads "1", the
        ' stored corner texts DF1 (minimum) and DF2 (maximum) give the extent, converted
        ' implicitly from text to Double.
        frm_Grade_Feature_Line.Load_Grade_Form(bay_surface)
        If frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then  'Bay has a border defined so no need to calculate a border


            X_Extent = frm_Grade_Feature_Line.DF2X.Text
            x_coord = frm_Grade_Feature_Line.DF1X.Text
            Y_Extent = frm_Grade_Feature_Line.DF2Y.Text
            y_coord = frm_Grade_Feature_Line.DF1Y.Text
        Else   ' no border defined currently so draw new border
            'Make rectangular border around designated Feature to be graded
            Design_Surface.ExtractBorder(AeccDisplayOrientation.aeccDisplayOrientationPlan)

            ' The border that ExtractBorder has just added is taken as the newest model-space
            ' entity and put on the border layer.
            NPL = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
            NPL.Layer = Global_Settings.BDY_Layer


            ' The 3D polyline holds x,y,z per vertex, and this array keeps only x,y pairs. For 4
            ' vertices, UBound is 11: 11 / 3 * 2 = 7.33 rounds to 7, giving 8 slots. The loop runs
            ' n = 0 to 3.67, which visits n = 0, 1, 2, 3, so it covers the 4 vertices.
            ReDim Area_Coords(UBound(NPL.Coordinates, 1) / 3 * 2)
            For n = 0 To UBound(NPL.Coordinates, 1) / 3

                ' Each vertex is read back as an x,y,z array; only its x and y are used.
                Saved_CoorD = NPL(n)

                Area_Coords(Array_Size) = Saved_CoorD(0)
                Area_Coords(Array_Size + 1) = Saved_CoorD(1)
                Array_Size = Array_Size + 2
                ' The first vertex seeds both bounds; after that, x_coord/y_coord keep the running
                ' minimum and X_Extent/Y_Extent the running maximum.
                If n = 0 Then
                    X_Extent = Saved_CoorD(0)
                    x_coord = Saved_CoorD(0)
                    Y_Extent = Saved_CoorD(1)
                    y_coord = Saved_CoorD(1)
                Else
                    If Saved_CoorD(0) > X_Extent Then
                        X_Extent = Saved_CoorD(0)
                    End If
                    If Saved_CoorD(0) < x_coord Then
                        x_coord = Saved_CoorD(0)
                    End If

                    If Saved_CoorD(1) > Y_Extent Then
                        Y_Extent = Saved_CoorD(1)
                    End If
                    If Saved_CoorD(1) < y_coord Then
                        y_coord = Saved_CoorD(1)
                    End If
                End If

            Next n

            ' Once its vertices are copied, the extracted border is removed, so it does not pile
            ' up in the drawing across runs.
            NPL.Delete()
        End If


        ' Builds the bounding rectangle as a closed five-vertex polyline at z = 0. It starts and
        ' ends at the minimum corner and runs up the left side first; P is deleted again after the
        ' grid run.
        Extent_Coords(0) = x_coord
        Extent_Coords(1) = y_coord
        Extent_Coords(2) = 0
        Extent_Coords(3) = x_coord
        Extent_Coords(4) = Y_Extent
        Extent_Coords(5) = 0
        Extent_Coords(6) = X_Extent
        Extent_Coords(7) = Y_Extent
        Extent_Coords(8) = 0
        Extent_Coords(9) = X_Extent
        Extent_Coords(10) = y_coord
        Extent_Coords(11) = 0
        Extent_Coords(12) = x_coord
        Extent_Coords(13) = y_coord
        Extent_Coords(14) = 0
        P = ThisDrawing.ModelSpace.AddPolyline(Extent_Coords)


        ' With a stored border, the area outline becomes the same rectangle as x,y pairs.
        ' Otherwise Area_Coords keeps the extracted border's own outline, so the area below
        ' follows the real border rather than its bounding box.
        If frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then  'Bay has a border defined so no need to calculate a border

            ReDim Area_Coords(9)
            Area_Coords(0) = x_coord
            Area_Coords(1) = y_coord
            Area_Coords(2) = x_coord
            Area_Coords(3) = Y_Extent
            Area_Coords(4) = X_Extent
            Area_Coords(5) = Y_Extent
            Area_Coords(6) = X_Extent
            Area_Coords(7) = y_coord
            Area_Coords(8) = x_coord
            Area_Coords(9) = y_coord

        End If

        PLight = ThisDrawing.ModelSpace.AddLightWeightPolyline(Area_Coords)

        ' The outline's area is divided by 10000 before being stored; for example, a 200 by 150
        ' outline gives 30000 / 10000 = 3.
        Bays(bay_index).Total_ACRE = PLight.Area / 10000

        ' Int floors the counts; for example, a width of 105 with spacing 10 gives 10 columns. A
        ' bay narrower than one spacing gives zero points, and the loop then does not run. A zero
        ' spacing makes the quotient infinite, and the assignment to Integer throws.
        X_Pts = Int((X_Extent - x_coord) / X_Spacing)
        Y_Pts = Int((Y_Extent - y_coord) / Y_Spacing)

        Grid_Ok = True
        Total_Grid_Pts = Int(Y_Pts * X_Pts)
        ' Sized for the x,y pairs of all grid points; as filled below, it only ever holds the
        ' current point.
        ReDim Grid_Array((Total_Grid_Pts + 1) * 2)

        Easting_coord = x_coord
        Northing_coord = y_coord
        Row = 1
        Column = 1
        Grid_Ok = True
        ' Above 20000 points the user must confirm. Declining only skips the sampling loop; bay
        ' totals, temporary entity cleanup and block placement still run afterwards.
        If Total_Grid_Pts > 20000 Then

            Answer = MsgBox("It may take a few minutes to process a grid with the spacing currently specified. Do you want to continue?", MsgBoxStyle.YesNo, "WARNING!")
            If Answer = MsgBoxResult.Yes Then
                Grid_Ok = True   ' Give user option to rerun the grid calculation wit a better grid spacing if the number of Grid point are above 20000
            Else
                Grid_Ok = False
            End If
        Else
            Answer = "D"
            Grid_Ok = True
        End If


        ' Value starts at 1 and rises by one each pass, so it always equals i inside the loop.
        Value = 1
        If Grid_Ok Then
            ' i is a Double counter, and the grid is visited row by row from the minimum corner.
            For i = 1 To Total_Grid_Pts

                P_ELEV_ABOVE_N_ELEV = True

                Cut_Calculated = True
                Cut_Calc = True

                Total_Num_Pts = i / Total_Grid_Pts * 100
                ' Because Value equals i, this pair sits at slots i and i+1 and is read back just
                ' below, before the next pass overwrites slot i+1. The coordinates used are the
                ' ones from before the advance that follows.
                Grid_Array((Value)) = Easting_coord
                Grid_Array((Value + 1)) = Northing_coord

                ' Steps one column east. After X_Pts columns the row moves north and easting
                ' returns to the left edge. With X_Pts = 3 the order is (x0,y0), (x0+dx,y0),
                ' (x0+2dx,y0), then (x0,y0+dy).
                Easting_coord = Easting_coord + X_Spacing
                Column = Column + 1

                If Column > X_Pts Then
                    Column = 1
                    Northing_coord = Northing_coord + Y_Spacing
                    Easting_coord = x_coord
                End If
                Bay_Surface_Elevations(0) = Grid_Array((i))
                Bay_Surface_Elevations(1) = Grid_Array((i + 1))
                Bay_Surface_Elevations(2) = 0
                DUMMY_POINT.X = Grid_Array((i))
                DUMMY_POINT.Y = Grid_Array((i + 1))


                ' Until the first point is stored, the point used for the natural lookup and for
                ' storage is shifted 0.1 in x and y. The design elevation is still taken at the
                ' unshifted coordinates.
                If Total_Pts_Min_Num_Pts = 0 Then
                    DUMMY_POINT.X = Grid_Array((i)) + 0.1
                    DUMMY_POINT.Y = Grid_Array((i + 1)) + 0.1
                End If

                Design_ELEVx = Nothing
                ' A failed design lookup becomes -1, and the > 0 test below drops that point.
                ' Points with design elevation zero or below are dropped the same way.
                Try

                    Design_ELEVx = Design_Surface.FindElevationAtXY(Bay_Surface_Elevations(0), Bay_Surface_Elevations(1))

                Catch ex As Exception
                    Design_ELEVx = -1
                    Exit Try

                End Try
                If Design_ELEVx > 0 Then
                    ' The extremes start at 0 and 10000, so Min_Elevation stays 10000 when no
                    ' point is accepted.
                    If Design_ELEVx > Max_Elevation Then Max_Elevation = Design_ELEVx
                    If Design_ELEVx < Min_Elevation Then Min_Elevation = Design_ELEVx

                    XY = DUMMY_POINT
                    Design_Surface2 = oSurfaces.Item(bay_surface)
                    Natural_Surface1 = oSurfaces.Item(Base_Surface)
                    ' Clears the shared working record so values from the previous point cannot
                    ' carry into branches that leave a field unset.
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
                    Calculated_Point.Design_Elevation = Design_ELEVx
                    ' When the natural lookup fails, the point is still stored further down with
                    ' natural elevation -1 and all volumes zero.
                    Try
                        Calculated_Point.Natural_Elevation = Natural_Surface1.FindElevationAtXY(DUMMY_POINT.X, DUMMY_POINT.Y)
                    Catch ex As Exception
                        Calculated_Point.Natural_Elevation = -1
                    End Try
                    ' Grid_Ok is reused here as a flag for each point; it does not end the For
                    ' loop.
                    If Calculated_Point.Natural_Elevation < 0 Then
                        Grid_Ok = False
                    Else
                        Grid_Ok = True
                    End If

                    If Grid_Ok Then
                        Calculated_Point.Design_Elevation = Design_ELEVx
                        Calculated_Point.Natural_Elevation = Natural_Surface1.FindElevationAtXY(DUMMY_POINT.X, DUMMY_POINT.Y)
                        Difference = Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)

                        ' Cut_Fillxx is True when design lies below natural ground, which makes
                        ' the point a cut point; equal elevations take the fill side.
                        If Calculated_Point.Design_Elevation < Calculated_Point.Natural_Elevation Then
                            Cut_Fillxx = True
                        Else
                            Cut_Fillxx = False
                        End If
                        Cut_Calc = False
                        Fill_Calc = False
                        ' Thresholds and depths are read from Calc_Settings again for each point.
                        cutT = Calc_Settings.CT
                        FillT = Calc_Settings.FT
                        Difference_Cut_Fill = Calc_Settings.DTD
                        ZERO_L_E_R_HEIGHT = Calc_Settings.ETD

                        ' Subgrade depends on which threshold is passed. For example, with design
                        ' 98, natural 100, CT 0.5 and DTD 0.3, the depth of 2 exceeds 0.5, so
                        ' subgrade = 97.7 and Cut_Calc is True. Depths at or below the threshold
                        ' leave subgrade at natural.
                        If Cut_Fillxx = True Then
                            If Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > cutT Then

                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Design_Elevation - Difference_Cut_Fill
                                Cut_Calc = True
                            Else

                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                                Cut_Calc = False
                            End If
                        Else
                            If Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > FillT Then
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation - ZERO_L_E_R_HEIGHT
                                Fill_Calc = True
                            Else
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                                Fill_Calc = False
                            End If
                        End If

                        ' A negative subgrade falls back to the natural elevation.
                        If Calculated_Point.Subgrade_Elevation < 0 Then Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                        ' Total volume is cell area × |design − natural| × factor. For a 10 by 10
                        ' cell with depth 2 and CFC 1 this gives 200. Equal elevations count as
                        ' cut with zero volume.
                        If Calculated_Point.Design_Elevation <= Calculated_Point.Natural_Elevation Then
                            Calculated_Point.Total_CUT_Volume = Abs((X_Spacing * Y_Spacing) * (Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))) * Calc_Settings.CFC
                        Else
                            Calculated_Point.Total_CUT_Volume = 0
                        End If
                        If Calculated_Point.Design_Elevation > Calculated_Point.Natural_Elevation Then
                            Calculated_Point.Total_FILL_Volume = Abs((X_Spacing * Y_Spacing) * (Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))) * Calc_Settings.CFF
                        Else
                            Calculated_Point.Total_FILL_Volume = 0
                        End If

                        If Cut_Calc = True Then
                            ' Difference is compared with the ED box's text, which is converted
                            ' implicitly. Continuing the example with ETD 0.2: 100 − 0.2 = 99.8,
                            ' and |99.8 − 97.7| × 100 = 210, times CFC.
                            If Difference > ED.Text Then
                                ZERO_L_E_R = Calculated_Point.Natural_Elevation - ZERO_L_E_R_HEIGHT
                                Calculated_Point.Standard_Cut_Volume = Abs((X_Spacing * Y_Spacing) * (Abs(ZERO_L_E_R - Calculated_Point.Subgrade_Elevation))) * Calc_Settings.CFC
                            Else
                                Calculated_Point.Standard_Cut_Volume = 0
                            End If
                        End If
                        If Fill_Calc = True Then
                            ' The fill counterpart measures from design minus DTD down to the
                            ' subgrade, scaled by CFF, once the DD box's value is exceeded.
                            If Difference > DD.Text Then
                                ZERO_L_E_R = Calculated_Point.Design_Elevation - Difference_Cut_Fill
                                Calculated_Point.Standard_Fill_Volume = Abs((X_Spacing * Y_Spacing) * (Abs(ZERO_L_E_R - Calculated_Point.Subgrade_Elevation))) * Calc_Settings.CFF
                            Else
                                Calculated_Point.Standard_Fill_Volume = 0
                            End If
                        End If

                        ' Measures natural ground down to subgrade; where subgrade was left at
                        ' natural this is zero.
                        If Calculated_Point.Natural_Elevation >= Calculated_Point.Subgrade_Elevation Then
                            Calculated_Point.Natural_Cut_Volume = Abs((X_Spacing * Y_Spacing) * (Abs(Calculated_Point.Natural_Elevation - Calculated_Point.Subgrade_Elevation))) * Calc_Settings.CFC
                        Else
                            Calculated_Point.Natural_Cut_Volume = 0
                        End If
                        ' Set only when design is at or above natural; otherwise it keeps the zero
                        ' from the reset.
                        If Calculated_Point.Design_Elevation >= Calculated_Point.Natural_Elevation Then
                            Calculated_Point.Straight_Cut_Volume = Abs((X_Spacing * Y_Spacing) * (Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))) * Calc_Settings.CFC
                        Else
                        End If
                        ' Centroid weights are cell area × |design − subgrade|, without the volume
                        ' factors. The point is sorted by Cut_Fillxx, not by the threshold flags,
                        ' so shallow points also pull the centroids.
                        If Cut_Fillxx Then
                            Cut_X = Cut_X + DUMMY_POINT.X * Abs((X_Spacing * Y_Spacing) * (Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                            Cut_Y = Cut_Y + DUMMY_POINT.Y * Abs((X_Spacing * Y_Spacing) * (Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                            Total_Cut = Total_Cut + Abs((X_Spacing * Y_Spacing) * (Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))

                        Else
                            Fill_X = Fill_X + DUMMY_POINT.X * Abs((X_Spacing * Y_Spacing) * (Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                            Fill_Y = Fill_Y + DUMMY_POINT.Y * Abs((X_Spacing * Y_Spacing) * (Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                            Total_Fill = Total_Fill + Abs((X_Spacing * Y_Spacing) * (Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                        End If


                        ' Topsoil figures apply only when a threshold was passed: cell area × DTD
                        ' × CFT on the cut side, × FFT on the fill side.
                        If Cut_Calc Then
                            Calculated_Point.Topsoil_inCUT_Volume = ((X_Spacing * Y_Spacing) * Difference_Cut_Fill) * Calc_Settings.CFT
                        Else
                            Calculated_Point.Topsoil_inCUT_Volume = 0
                        End If
                        If Fill_Calc Then
                            Calculated_Point.Topsoil_inFILL_Volume = ((X_Spacing * Y_Spacing) * Difference_Cut_Fill) * Calc_Settings.FFT
                        Else
                            Calculated_Point.Topsoil_inFILL_Volume = 0
                        End If

                        If Cut_Calc Then
                            Calculated_Point.Cut_Trigger = True
                        Else
                            Calculated_Point.Cut_Trigger = False
                        End If
                        If Fill_Calc Then
                            Calculated_Point.Fill_Trigger = True
                        Else
                            Calculated_Point.Fill_Trigger = False
                        End If

                        ' Total_Top_Soil_Points_Included is set True at its declaration and not
                        ' changed here, so this block runs for every point with a valid natural
                        ' elevation.
                        If Total_Top_Soil_Points_Included Then
                            If Cut_Calc Then
                                Calculated_Point.Topsoil_Cut_Volume = (X_Spacing * Y_Spacing) * ZERO_L_E_R_HEIGHT * Calc_Settings.CFT
                            Else
                                Calculated_Point.Topsoil_Cut_Volume = 0
                            End If
                            ' Passing either threshold gives cell area × ETD × CFT; passing
                            ' neither clears it. Topsoil_Reinst_Volume is set only when a
                            ' threshold was passed and otherwise stays at its reset zero.
                            If Fill_Calc Then
                                Calculated_Point.Topsoil_Cut_Volume = (X_Spacing * Y_Spacing) * ZERO_L_E_R_HEIGHT * Calc_Settings.CFT
                            ElseIf Not Cut_Calc Then
                                Calculated_Point.Topsoil_Cut_Volume = 0
                            End If
                            If Cut_Calc Or Fill_Calc Then
                                Calculated_Point.Topsoil_Reinst_Volume = ((X_Spacing * Y_Spacing) * Difference_Cut_Fill) * Calc_Settings.FFT
                            End If
                            ' A shallow cut, below its threshold, overrides the topsoil cut with
                            ' its full depth: |design − natural| × cell area × CFT.
                            If Cut_Fillxx And Not Cut_Calc Then
                                Calculated_Point.Topsoil_Cut_Volume = Abs((Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)) * ((X_Spacing * Y_Spacing)) * Calc_Settings.CFT

                            ElseIf Not Cut_Calc And Not Fill_Calc Then
                                Calculated_Point.Topsoil_Cut_Volume = 0
                            End If
                            ' A shallow fill stores its full depth × cell area × CFF as standard
                            ' fill, and cut-side points get zero. Points past the fill threshold
                            ' keep the value computed above.
                            If Not Cut_Fillxx And Not Fill_Calc Then
                                Calculated_Point.Standard_Fill_Volume = Abs((Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)) * ((X_Spacing * Y_Spacing)) * Calc_Settings.CFF

                            ElseIf Not Fill_Calc Then
                                Calculated_Point.Standard_Fill_Volume = 0
                            End If

                        End If
                    End If
                    ' Every point that passed the design test lands in the next slot, including
                    ' those whose natural lookup failed. The array is not resized here, so it must
                    ' already hold that many entries.
                    DUMMY_POINT.Design_Elevation = Calculated_Point.Design_Elevation
                    DUMMY_POINT.Natural_Elevation = Calculated_Point.Natural_Elevation


                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).X = DUMMY_POINT.X
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Y = DUMMY_POINT.Y
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Design_Elevation = DUMMY_POINT.Design_Elevation
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Natural_Elevation = DUMMY_POINT.Natural_Elevation
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Standard_Cut_Volume = Calculated_Point.Standard_Cut_Volume
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Standard_Fill_Volume = Calculated_Point.Standard_Fill_Volume
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Topsoil_Cut_Volume = Calculated_Point.Topsoil_Cut_Volume
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Topsoil_Reinst_Volume = Calculated_Point.Topsoil_Reinst_Volume
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Natural_Cut_Volume = Calculated_Point.Natural_Cut_Volume
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Straight_Cut_Volume = Calculated_Point.Straight_Cut_Volume
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Topsoil_inCUT_Volume = Calculated_Point.Topsoil_inCUT_Volume
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Topsoil_inFILL_Volume = Calculated_Point.Topsoil_inFILL_Volume
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Total_CUT_Volume = Calculated_Point.Total_CUT_Volume
                    Temp_Bay_Points_Balance(Total_Pts_Min_Num_Pts).Total_FILL_Volume = Calculated_Point.Total_FILL_Volume

                    Total_Pts_Min_Num_Pts = Total_Pts_Min_Num_Pts + 1

                End If
                Value = Value + 1

            Next i
        End If

        ' Stored as the index of the last filled entry, one less than the count, which is -1 when
        ' nothing was accepted.
        Bays(bay_index).Total_Points = Total_Pts_Min_Num_Pts - 1

        Bays(bay_index).Max_Elevation = Max_Elevation
        Bays(bay_index).Min_Elevation = Min_Elevation
        Bays(bay_index).Natural_Surface = frm_Grade_Feature_Line.Natural_Surface.Text
        ' A blank grade text is replaced by 0 before being copied into the bay.
        If frm_Grade_Feature_Line.a_Grade.Text = "" Then frm_Grade_Feature_Line.a_Grade.Text = 0

        Bays(bay_index).aGrade = frm_Grade_Feature_Line.a_Grade.Text

        ' Both helper polylines are removed; the lightweight one existed only to measure the area.
        P.Delete()
        PLight.Delete()

        ' Sets this form's title bar text.
        Text = "Calculation Settings"
        '------------------------------------adding Cut Fill Blocks
        Dim ent2 As Object
        Dim Sclass As String
        If Global_Settings.CF_Centroid = True Then
            ' Runs backwards because deleting an entity shifts the indexes of the ones after it.
            ' Blocks whose first xdata string equals bay_surface + "CF", the tag written below,
            ' are removed, so rerunning a bay replaces its markers rather than duplicating them.
            For k = ThisDrawing.ModelSpace.Count - 1 To 0 Step -1
                ent2 = ThisDrawing.ModelSpace().Item(k)
                Sclass = ent2.ObjectName
                If Sclass = "AcDbBlockReference" Then
                    Dim Ename As AcadBlockReference = ent2
                    Dim eType2 As Object
                    Dim xData2 As Object
                    Ename.GetXData("", eType2, xData2)
                    If IsNothing(xData2) Then
                    Else
                        If xData2(1) = bay_surface + "CF" Then Ename.Delete()
                    End If

                End If

            Next k

        End If

        ' Centroid = weighted coordinate sum / total weight. For example, cut points at x = 10
        ' (weight 100) and x = 30 (weight 300) give (1000 + 9000) / 400 = 25. When either sum is
        ' zero the shared coordinate keeps its previous value.
        If Total_Cut = 0 Or Cut_X = 0 Then

        Else
            Cut_XCoord = Cut_X / (Total_Cut)
            Cut_YCoord = Cut_Y / (Total_Cut)

        End If

        ' The fill centroid uses the same guard, so with no fill weight Fill_XCoord and
        ' Fill_YCoord also keep their earlier values.
        If Total_Fill = 0 Or Fill_X = 0 Then

        Else

            Fill_XCoord = Fill_X / (Total_Fill)
            Fill_YCoord = Fill_Y / (Total_Fill)

        End If

        ' The insertion point is placed on z = 0 whether or not a block is drawn.
        Cut_Point(0) = Cut_XCoord
        Cut_Point(1) = Cut_YCoord
        Insertion_Point(0) = Cut_Point(0)
        Insertion_Point(1) = Cut_Point(1)


        Insertion_Point(2) = 0
        Open_Global_Settings()
        ' The marker flag is read again after Open_Global_Settings.
        If Global_Settings.CF_Centroid Then

            ' Inserts the cut marker at unit scale and zero rotation, then tags it with the "Land
            ' Form" xdata that the deletion pass above matches.
            CutBlock = ThisDrawing.ModelSpace.InsertBlock(Insertion_Point, Global_Settings.Cut_Block, 1.0#, 1.0#, 1.0#, 0.0#)
            'Cutblock set so add xdata so it can be deleted at a later point
            ' Define the type of data you will be passing into the method.
            'Define an XData variable for "Land Form" application.

            ' Populate the TypeArray to associate the data with certain types, and 
            ' DataArray to store the information to be stored in the acad.dwg file.
            Dim TypeArray(1) As Short
            Dim DataArray(1) As Object

            TypeArray(0) = Autodesk.AutoCAD.DatabaseServices.DxfCode.ExtendedDataRegAppName        ' this is the group code (1001).
            TypeArray(1) = Autodesk.AutoCAD.DatabaseServices.DxfCode.ExtendedDataAsciiString
            DataArray(0) = "Land Form"                          ' this corresponds to the 1001 Group Code 
            DataArray(1) = bay_surface + "CF"   ' 1000 Group Code

            CutBlock.SetXData(TypeArray, DataArray)
            CutBlock.Layer = Global_Settings.Cut_Fill_Layers
        End If


        Fill_Point(0) = Fill_XCoord
        Fill_Point(1) = Fill_YCoord
        Insertion_Point(0) = Fill_Point(0)
        Insertion_Point(1) = Fill_Point(1)
        Insertion_Point(2) = 0
        If Global_Settings.CF_Centroid Then

            ' The fill marker gets the same tag, so one pass removes both markers for the bay.
            FillBlock = ThisDrawing.ModelSpace.InsertBlock(Insertion_Point, Global_Settings.Fill_Block, 1.0#, 1.0#, 1.0#, 0.0#)
            Dim TypeArray(1) As Short
            Dim DataArray(1) As Object

            TypeArray(0) = Autodesk.AutoCAD.DatabaseServices.DxfCode.ExtendedDataRegAppName        ' this is the group code (1001).
            TypeArray(1) = Autodesk.AutoCAD.DatabaseServices.DxfCode.ExtendedDataAsciiString
            DataArray(0) = "Land Form"                          ' this corresponds to the 1001 Group Code 
            DataArray(1) = bay_surface + "CF"   ' 1000 Group Code

            FillBlock.SetXData(TypeArray, DataArray)
            FillBlock.Layer = Global_Settings.Cut_Fill_Layers
        End If
        ' The two centroid points are passed to Distance, and the result is stored even when no
        ' markers were inserted.
        Haulage_Distance = Distance(Cut_Point, Fill_Point)

    End Function


End Class
