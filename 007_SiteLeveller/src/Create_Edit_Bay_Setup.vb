' Builds a rectangular sampling grid over a bay surface's plan extents and reads a design
' elevation from the bay surface and a natural elevation from Base_Surface at each node. From
' these it works out subgrade, cut, fill and topsoil quantities in Module1.Calculated_Point and
' copies each sampled node into Module1.Temp_Bay_Points. While sampling it also accumulates sums
' for three results: a least-squares grade along the "SALIGNMENT" alignment, a bearing from the
' elevation-weighted centroid to the plain grid centroid, and volume-weighted cut and fill
' centroids. Results go to Module1.Bays(bay_index), to text boxes on frm_Grade_Feature_Line and,
' optionally, to marker blocks tagged with xdata. Temporary border, box and line entities are
' added to model space and deleted again within the call. Shared fields such as Highest_X, Cut_X,
' Total_Cut and Center_X are overwritten here and can be read after the call returns.
Imports Autodesk.AECC.Interop
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common


Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.Civil
Imports Autodesk.Civil.DatabaseServices
Imports Infralution.Licensing


Partial Public Class Create_Edit_Bay

    Public Function Create_Grid_For_Calc_FASTER(ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef bay_surface As String, ByRef bay_index As Int16, ByRef Base_Surface As String)

        Dim thisApp As AcadApplication = ThisDrawing.Application
        ' The Civil application object and its active document are stored in shared fields. If the
        ' ProgID cannot be resolved, the method leaves before anything is drawn or reset.
        g_oCivilApp = thisApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If (g_oCivilApp Is Nothing) Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Function
        End If
        g_oDocument = g_oCivilApp.ActiveDocument

        Dim g_oSurfaces As AeccSurfaces = g_oDocument.Surfaces
        ' The bay surface is looked up by name. A missing name throws from the collection here,
        ' before any drawing work starts.
        Dim oTin As AeccSurface = g_oSurfaces.Item(bay_surface)

        Dim pBox_Coords(14) As Double
        Dim temp_point1(2) As Double
        Dim travel_array(1) As Short
        Dim site_array(1) As Object
        Dim Cut_Centroid(1) As Object
        Dim Fill_Centroid(1) As Object

        '********************************************
        Dim Sum_Point_Count As Double = 0
        Dim Sum_Stations As Double = 0.0
        Dim Sum_Elevations As Double = 0.0
        Dim Sum_Station_Squared As Double = 0.0
        Dim Sum_Station_X_Ele As Double = 0.0
        Dim tempMean_Sta As Double = 0.0
        Dim tempMean_Ele As Double = 0.0
        Dim bestGrade As Double
        Dim foundSTA As Double
        Dim foundOffset As Double

        Test_Add = 0.0

        Dim Nat_Less_Design As Boolean = True

        Dim Along_Centerline As Int16 = 0

        Dim CT As Double
        Dim FT As Double
        Dim DTD As Double
        Dim ETD As Double

        '****************************************************************
        '*********************************************
        Dim Highest_Elevation As Double = 0.0
        ' Starting the low mark at 10000 lets the first sampled design elevation below that
        ' replace it. The high mark starts at 0, so it only rises for positive elevations.
        Dim Lowest_Elevation As Double = 10000.0

        Dim Sum_X_SQ As Double = 0.0
        Dim Sum_Y_SQ As Double = 0.0

        Dim Sum_X As Double = 0.0
        Dim Sum_Y As Double = 0.0

        Dim Sum_X_X_ELE As Double = 0.0
        Dim Sum_Y_X_ELE As Double = 0.0

        Dim Sum_ELE As Double = 0.0
        Dim Sum_Pts As Double = 0.0
        '****************************************************************

        Dim nLoop As Double
        Dim ptNumber As Integer
        Dim xIndex As Short
        Dim percent As Short
        Dim current As String
        Dim objName As String
        Dim keepGoing As Boolean
        Dim maxPoints As Double
        Dim xCount As Integer
        Dim yCount As Integer
        Dim pContainer(), Point_Store As Object
        Dim X_Point As Double
        Dim Y_Point As Double
        Dim box_points() As Double
        Dim Border_Line As Acad3DPolyline
        Dim pLWBox As AcadLWPolyline
        Dim pBox As AcadPolyline
        Dim Test_Point As Module1.POINT
        Dim Current_Point As Module1.POINT
        Dim Bay_Elevation As Double
        Dim Difference As Double
        Dim Adjusted_Elevation As Double
        Dim Cut As Boolean
        Dim Do_CUT As Boolean
        Dim Do_FILL As Boolean
        Dim vnt As Object
        Dim blockRef As AcadBlockReference
        Dim xdataTypes As Object
        Dim xdataValues As Object
        Dim cutBlock As AcadBlockReference
        Dim fillBlock As AcadBlockReference
        Dim sset As AcadSelectionSet
        Dim nIndex As Integer
        Dim aAlignWorking As AeccAlignment
        Dim COMob As AeccSites
        Dim COMob2 As AeccSite
        Dim Alignment_Errors As Boolean
        Dim Cut_Line As AcadLine
        Dim nsTin As AeccTinSurface
        Dim parentSurface As AeccSurface
        Dim CentroX As Double
        Dim CentroY As Double
        Dim Nat_CentroX As Double
        Dim Nat_CentroY As Double


        ' Cut and fill moment sums and totals are shared fields, so they are zeroed here before
        ' the grid loop adds to them.
        Cut_X = 0.0
        Cut_Y = 0.0
        Fill_X = 0.0
        Fill_Y = 0.0

        Total_Cut = 0.0
        Total_Fill = 0.0

        Dim numBayPts As Integer = 0

        ' The form is loaded for this surface first, because Defined_BDY and the DF1/DF2 corner
        ' fields read next come from it.
        Forms_Definition.frm_Grade_Feature_Line.Load_Grade_Form(bay_surface)

        ' When Defined_BDY is "1", the extents come from the two corner points typed on the form
        ' instead of from the surface border.
        If Forms_Definition.frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then
            Highest_X = CDbl(Forms_Definition.frm_Grade_Feature_Line.DF2X.Text)
            Lowest_X = CDbl(Forms_Definition.frm_Grade_Feature_Line.DF1X.Text)
            Highest_Y = CDbl(Forms_Definition.frm_Grade_Feature_Line.DF2Y.Text)
            Lowest_Y = CDbl(Forms_Definition.frm_Grade_Feature_Line.DF1Y.Text)
        Else
            Try
                oTin.ExtractBorder(AeccDisplayOrientation.aeccDisplayOrientationPlan)
                ' The border is taken as the newest entity in model space. This relies on
                ' ExtractBorder having appended its polyline last.
                Border_Line = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
                Border_Line.Layer = Module1.Global_Settings.BDY_Layer
                Forms_Definition.frm_Grade_Feature_Line.plineObj = ThisDrawing.ModelSpace.AddPolyline(Border_Line.Coordinates)
                Forms_Definition.frm_Grade_Feature_Line.plineObj.Layer = Module1.Global_Settings.BDY_Layer
            Catch ex As System.Exception
                MsgBox(ex.Message)
                Exit Function
            End Try

            ' The 3D polyline holds x,y,z triples, and box_points keeps only x,y pairs. For 4
            ' vertices UBound is 11, 11/3*2 = 7.33, and CInt gives 7, which yields 8 slots for the
            ' 4 pairs.
            ReDim box_points(CInt(UBound(Border_Line.Coordinates, 1) / 3 * 2))

            ' With UBound 11 the Double loop limit is 3.67, so nLoop runs 0 to 3, one pass per
            ' vertex. Along_Centerline serves only as the write cursor into box_points.
            For nLoop = 0 To UBound(Border_Line.Coordinates, 1) / 3
                Point_Store = Border_Line(CInt(nLoop))
                box_points(Along_Centerline) = Point_Store(0)
                box_points(Along_Centerline + 1) = Point_Store(1)
                Along_Centerline += 2

                ' The first vertex seeds all four extents, so later comparisons never start from
                ' stale shared values.
                If nLoop = 0 Then
                    Highest_X = Point_Store(0)
                    Lowest_X = Point_Store(0)
                    Highest_Y = Point_Store(1)
                    Lowest_Y = Point_Store(1)
                Else
                    If Point_Store(0) > Highest_X Then
                        Highest_X = Point_Store(0)
                    End If
                    If Point_Store(0) < Lowest_X Then
                        Lowest_X = Point_Store(0)
                    End If
                    If Point_Store(1) > Highest_Y Then
                        Highest_Y = Point_Store(1)
                    End If
                    If Point_Store(1) < Lowest_Y Then
                        Lowest_Y = Point_Store(1)
                    End If
                End If
            Next

            Border_Line.Delete()
        End If

        ' The extents are turned into a closed five-vertex rectangle at z 0, with the last vertex
        ' repeating the first.
        pBox_Coords(0) = Lowest_X
        pBox_Coords(1) = Lowest_Y
        pBox_Coords(2) = 0.0
        pBox_Coords(3) = Lowest_X
        pBox_Coords(4) = Highest_Y
        pBox_Coords(5) = 0.0
        pBox_Coords(6) = Highest_X
        pBox_Coords(7) = Highest_Y
        pBox_Coords(8) = 0.0
        pBox_Coords(9) = Highest_X
        pBox_Coords(10) = Lowest_Y
        pBox_Coords(11) = 0.0
        pBox_Coords(12) = Lowest_X
        pBox_Coords(13) = Lowest_Y
        pBox_Coords(14) = 0.0

        ' Errors while adding the rectangle are swallowed. pBox then stays Nothing, and its later
        ' Delete calls sit inside their own Try blocks.
        Try
            pBox = ThisDrawing.ModelSpace.AddPolyline(pBox_Coords)
            pBox.Layer = Module1.Global_Settings.BDY_Layer

            If Forms_Definition.frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then
                ' With a form-defined boundary there is no border outline, so the lightweight
                ' polyline gets the same rectangle as ten x,y values.
                ReDim box_points(9)
                box_points(0) = Lowest_X
                box_points(1) = Lowest_Y
                box_points(2) = Lowest_X
                box_points(3) = Highest_Y
                box_points(4) = Highest_X
                box_points(5) = Highest_Y
                box_points(6) = Highest_X
                box_points(7) = Lowest_Y
                box_points(8) = Lowest_X
                box_points(9) = Lowest_Y
            End If
        Catch ex As System.Exception
        End Try

        Try
            pLWBox = ThisDrawing.ModelSpace.AddLightWeightPolyline(box_points)
            pLWBox.Layer = Module1.Global_Settings.BDY_Layer

            ' Node counts are rounded with CInt. For a width of 100 and a spacing of 3, 33.33
            ' gives 33 columns, so the grid can stop short of, or slightly overrun, the far edge.
            xCount = CInt((Highest_X - Lowest_X) / X_Spacing)
            yCount = CInt((Highest_Y - Lowest_Y) / Y_Spacing)

            Center_X = (Highest_X + Lowest_X) / 2
            Center_Y = (Highest_Y + Lowest_Y) / 2

            ' Center is written to Bays(bay_index).
            Module1.Bays(bay_index).Center_X = Center_X
            Module1.Bays(bay_index).Center_Y = Center_Y

            maxPoints = xCount * yCount
            ' The pair for node n is written at slots n and n+1. The upper bound of maxPoints+1
            ' therefore fits the last pair.
            ReDim pContainer(CInt(maxPoints + 1))

            X_Point = Lowest_X
            Y_Point = Lowest_Y
            xIndex = 1
            keepGoing = True
        Catch ex As System.Exception
        End Try

        ' Only grids above 20000 nodes ask for confirmation. MsgBox returns 6 for Yes, and the
        ' result passes through the String variable before CDbl compares it.
        If maxPoints > 20000 Then
            current = MsgBox("It may take a few minutes to process a grid with the spacing currently specified. Do you want to continue?", MsgBoxStyle.YesNo, "WARNING!")
            If CDbl(current) = 6 Then
                keepGoing = True
            Else
                keepGoing = False
            End If
        Else
            current = "D"
            keepGoing = True
        End If

        ptNumber = 1
        Alignment_Errors = False

        ' The best-grade regression needs site "A1" and its alignment "SALIGNMENT". If either
        ' lookup fails, Alignment_Errors disables the station sums and the grade calculation.
        Try
            COMob = g_oDocument.Sites
            COMob2 = COMob.Item("A1")
            aAlignWorking = COMob2.Alignments.Item("SALIGNMENT")
        Catch ex As System.Exception
            Alignment_Errors = True
        End Try

        If keepGoing Then
            ' Each pass visits one grid node in row order. ptNumber starts at 1 and rises once per
            ' pass, so it always equals nLoop.
            For nLoop = 1 To maxPoints
                Do_CUT = True
                Do_FILL = True

                percent = CShort(nLoop / maxPoints * 100)
                Forms_Definition.frm_Grade_Feature_Line.ProgressBar1.Value = percent

                ' Slot ptNumber+1 is overwritten with the next node's X on the following pass.
                ' Only the pair just written is valid when it is read back below.
                pContainer(ptNumber) = X_Point
                pContainer(ptNumber + 1) = Y_Point

                X_Point += X_Spacing
                xIndex += 1

                ' After xCount nodes the row wraps. With xCount 3 the X values are Lowest_X, +1
                ' spacing and +2 spacing, then Y steps up and X returns to Lowest_X.
                If xIndex > xCount Then
                    xIndex = 1
                    Y_Point += Y_Spacing
                    X_Point = Lowest_X
                End If

                temp_point1(0) = pContainer(nLoop)
                temp_point1(1) = pContainer(nLoop + 1)
                temp_point1(2) = 0.0

                Test_Point.X = pContainer(nLoop)
                Test_Point.Y = pContainer(nLoop + 1)

                ' Until the first node with a positive bay elevation is recorded, the
                ' natural-surface sample point is nudged 0.1 in X and Y. The design elevation is
                ' still read at the exact node.
                If numBayPts = 0 Then
                    Test_Point.X = pContainer(nLoop) + 0.1
                    Test_Point.Y = pContainer(nLoop + 1) + 0.1
                End If

                ' A node off the bay surface throws, and -1 marks it. Only elevations above zero
                ' are processed, so nodes outside the bay or at or below zero are skipped
                ' entirely.
                Try
                    Bay_Elevation = oTin.FindElevationAtXY(temp_point1(0), temp_point1(1))
                Catch ex As System.Exception
                    Bay_Elevation = -1
                End Try

                If Bay_Elevation > 0 Then
                    Current_Point = Test_Point

                    nsTin = g_oSurfaces.Item(bay_surface)
                    parentSurface = g_oSurfaces.Item(Base_Surface)

                    ' Calculated_Point is shared, so every volume is cleared first. Otherwise
                    ' quantities from the previous node would leak into a node whose branches do
                    ' not set them.
                    Module1.Calculated_Point.Design_Elevation = 0.0
                    Module1.Calculated_Point.Natural_Elevation = 0.0
                    Module1.Calculated_Point.Standard_Cut_Volume = 0.0
                    Module1.Calculated_Point.Standard_Fill_Volume = 0.0
                    Module1.Calculated_Point.Subgrade_Elevation = 0.0
                    Module1.Calculated_Point.Topsoil_Cut_Volume = 0.0
                    Module1.Calculated_Point.Topsoil_Reinst_Volume = 0.0
                    Module1.Calculated_Point.Topsoil_inCUT_Volume = 0.0
                    Module1.Calculated_Point.Topsoil_inFILL_Volume = 0.0
                    Module1.Calculated_Point.Topsoil_Reinst_Volume = 0.0
                    Module1.Calculated_Point.Total_CUT_Volume = 0.0
                    Module1.Calculated_Point.Total_FILL_Volume = 0.0
                    Module1.Calculated_Point.Natural_Cut_Volume = 0.0
                    Module1.Calculated_Point.Straight_Cut_Volume = 0.0

                    Module1.Calculated_Point.Design_Elevation = Bay_Elevation
                    Module1.Calculated_Point.Natural_Elevation = parentSurface.FindElevationAtXY(Current_Point.X, Current_Point.Y)

                    ' A negative natural elevation skips the calculations, but the node is still
                    ' stored below with zero volumes. keepGoing is reused as a flag here and does
                    ' not stop the For loop.
                    If Module1.Calculated_Point.Natural_Elevation < 0 Then
                        keepGoing = False
                    Else
                        keepGoing = True
                    End If

                    If keepGoing Then
                        Module1.Calculated_Point.Design_Elevation = Bay_Elevation
                        Module1.Calculated_Point.Natural_Elevation = parentSurface.FindElevationAtXY(Current_Point.X, Current_Point.Y)

                        Try
                            If Not Alignment_Errors Then
                                ' StationOffset returns the node's station, which is paired with
                                ' its natural elevation in running sums for a least-squares line
                                ' of elevation against station.
                                aAlignWorking.StationOffset(Current_Point.X, Current_Point.Y, foundSTA, foundOffset)
                                Sum_Stations += foundSTA
                                Sum_Elevations += Module1.Calculated_Point.Natural_Elevation
                                Sum_Station_Squared += foundSTA * foundSTA
                                Sum_Station_X_Ele += foundSTA * Module1.Calculated_Point.Natural_Elevation
                                Sum_Point_Count += 1
                            End If
                        Catch ex As System.Exception
                            MsgBox(ex.Message)
                        End Try

                        If Module1.Calculated_Point.Design_Elevation > Highest_Elevation Then Highest_Elevation = CDbl(FormatNumber(Module1.Calculated_Point.Design_Elevation, 3))
                        If Module1.Calculated_Point.Design_Elevation < Lowest_Elevation Then Lowest_Elevation = CDbl(FormatNumber(Module1.Calculated_Point.Design_Elevation, 3))

                        Difference = Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation)

                        ' Cut means the design lies below natural ground. Equal elevations fall to
                        ' the fill branch here, but the volume tests below count them as cut.
                        If Module1.Calculated_Point.Design_Elevation < Module1.Calculated_Point.Natural_Elevation Then
                            Cut = True
                        Else
                            Cut = False
                        End If

                        Do_CUT = False
                        Do_FILL = False

                        CT = Module1.Calc_Settings.CT
                        FT = Module1.Calc_Settings.FT
                        DTD = Module1.Calc_Settings.DTD
                        ETD = Module1.Calc_Settings.ETD

                        ' Subgrade depends on whether the difference exceeds the threshold. For
                        ' example, with design 98, natural 100, CT 0.5 and DTD 0.3, the difference
                        ' is 2 > 0.5, so subgrade is 97.7 and Do_CUT is set. Below the threshold,
                        ' subgrade stays at natural ground.
                        If Cut Then
                            If Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation) > CT Then
                                Module1.Calculated_Point.Subgrade_Elevation = Module1.Calculated_Point.Design_Elevation - DTD
                                Do_CUT = True
                            Else
                                Module1.Calculated_Point.Subgrade_Elevation = Module1.Calculated_Point.Natural_Elevation
                                Do_CUT = False
                            End If
                        Else
                            If Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation) > FT Then
                                ' In fill beyond the FT threshold, subgrade is natural minus ETD.
                                ' Do_CUT and Do_FILL are cleared just above and only one branch
                                ' runs, so at most one of them is True.
                                Module1.Calculated_Point.Subgrade_Elevation = Module1.Calculated_Point.Natural_Elevation - ETD
                                Do_FILL = True
                            Else
                                Module1.Calculated_Point.Subgrade_Elevation = Module1.Calculated_Point.Natural_Elevation
                                Do_FILL = False
                            End If
                        End If

                        ' A negative subgrade, for instance from subtracting DTD or ETD near zero,
                        ' falls back to natural ground.
                        If Module1.Calculated_Point.Subgrade_Elevation < 0 Then Module1.Calculated_Point.Subgrade_Elevation = Module1.Calculated_Point.Natural_Elevation

                        If Module1.Calculated_Point.Design_Elevation <= Module1.Calculated_Point.Natural_Elevation Then
                            ' Each node stands for one X_Spacing by Y_Spacing cell. A 5 by 5 cell
                            ' with a 2 difference and CFC of 1 gives 50.
                            Module1.Calculated_Point.Total_CUT_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation)) * Module1.Calc_Settings.CFC
                        End If

                        If Module1.Calculated_Point.Design_Elevation > Module1.Calculated_Point.Natural_Elevation Then
                            Module1.Calculated_Point.Total_FILL_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation)) * Module1.Calc_Settings.CFF
                        End If

                        If Do_CUT Then
                            ' The standard cut measures from natural minus ETD down to subgrade.
                            ' Continuing the example with ETD 0.2, that is 99.8 - 97.7 = 2.1,
                            ' times 25, giving 52.5 before CFC.
                            If Difference > CDbl(ED.Text) Then
                                Adjusted_Elevation = Module1.Calculated_Point.Natural_Elevation - ETD
                                Module1.Calculated_Point.Standard_Cut_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Adjusted_Elevation - Module1.Calculated_Point.Subgrade_Elevation)) * Module1.Calc_Settings.CFC
                            End If
                        End If

                        If Do_FILL Then
                            ' The fill counterpart measures from design minus DTD to subgrade,
                            ' scaled by CFF. It applies only past the form's DD threshold.
                            If Difference > CDbl(DD.Text) Then
                                Adjusted_Elevation = Module1.Calculated_Point.Design_Elevation - DTD
                                Module1.Calculated_Point.Standard_Fill_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Adjusted_Elevation - Module1.Calculated_Point.Subgrade_Elevation)) * Module1.Calc_Settings.CFF
                            End If
                        End If

                        ' Natural_Cut_Volume is the depth from natural ground down to subgrade. It
                        ' is zero whenever subgrade equals natural.
                        If Module1.Calculated_Point.Natural_Elevation >= Module1.Calculated_Point.Subgrade_Elevation Then
                            Module1.Calculated_Point.Natural_Cut_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Natural_Elevation - Module1.Calculated_Point.Subgrade_Elevation)) * Module1.Calc_Settings.CFC
                        End If

                        If Module1.Calculated_Point.Design_Elevation >= Module1.Calculated_Point.Natural_Elevation Then
                            Module1.Calculated_Point.Straight_Cut_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation)) * Module1.Calc_Settings.CFC
                        End If

                        ' These plain coordinate sums give the grid centroid. The sums weighted by
                        ' natural elevation give the elevation-weighted centroid compared with it
                        ' after the loop.
                        Sum_X_SQ += Test_Point.X * Test_Point.X
                        Sum_Y_SQ += Test_Point.Y * Test_Point.Y
                        Sum_X += Test_Point.X
                        Sum_Y += Test_Point.Y
                        Sum_X_X_ELE += Test_Point.X * Module1.Calculated_Point.Natural_Elevation
                        Sum_Y_X_ELE += Test_Point.Y * Module1.Calculated_Point.Natural_Elevation
                        Sum_ELE += Module1.Calculated_Point.Natural_Elevation
                        Sum_Pts += 1

                        ' Cut and fill moments weight each node by area times |design - subgrade|.
                        ' For a below-threshold node subgrade equals natural, so a 25 cell with a
                        ' 2 difference adds 50 to the total and 50·X to the moment.
                        If Cut Then
                            Cut_X += Test_Point.X * Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Subgrade_Elevation))
                            Cut_Y += Test_Point.Y * Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Subgrade_Elevation))
                            Total_Cut += Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Subgrade_Elevation))
                        Else
                            Fill_X += Test_Point.X * Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Subgrade_Elevation))
                            Fill_Y += Test_Point.Y * Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Subgrade_Elevation))
                            Total_Fill += Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Subgrade_Elevation))
                        End If

                        If Do_CUT Then
                            Module1.Calculated_Point.Topsoil_inCUT_Volume = X_Spacing * Y_Spacing * DTD * Module1.Calc_Settings.CFT
                        End If

                        If Do_FILL Then
                            Module1.Calculated_Point.Topsoil_inFILL_Volume = X_Spacing * Y_Spacing * DTD * Module1.Calc_Settings.FFT
                        End If

                        If Do_CUT Then
                            Module1.Calculated_Point.Cut_Trigger = True
                        Else
                            Module1.Calculated_Point.Cut_Trigger = False
                        End If

                        If Do_FILL Then
                            Module1.Calculated_Point.Fill_Trigger = True
                        Else
                            Module1.Calculated_Point.Fill_Trigger = False
                        End If

                        ' Nat_Less_Design is set True at its declaration and not reassigned in
                        ' this method, so this block runs for every fully processed node.
                        If Nat_Less_Design Then
                            If Do_CUT Then
                                Module1.Calculated_Point.Topsoil_Cut_Volume = X_Spacing * Y_Spacing * ETD * Module1.Calc_Settings.CFT
                            End If

                            If Do_FILL Then
                                Module1.Calculated_Point.Topsoil_Cut_Volume = X_Spacing * Y_Spacing * ETD * Module1.Calc_Settings.CFT
                            End If

                            If Do_CUT Or Do_FILL Then Module1.Calculated_Point.Topsoil_Reinst_Volume = X_Spacing * Y_Spacing * DTD * Module1.Calc_Settings.FFT

                            ' A cut below threshold books its whole depth as topsoil cut. A fill
                            ' below threshold replaces Standard_Fill_Volume with its whole depth
                            ' times CFF.
                            If Cut And Not Do_CUT Then
                                Module1.Calculated_Point.Topsoil_Cut_Volume = Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Module1.Calc_Settings.CFT
                            End If

                            If Not Cut And Not Do_FILL Then
                                Module1.Calculated_Point.Standard_Fill_Volume = Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Module1.Calc_Settings.CFF
                            End If
                        End If
                    End If

                    ' The node is stored even when the natural elevation was negative. In that
                    ' case it carries the zeroed volumes set above.
                    Test_Point.Design_Elevation = Module1.Calculated_Point.Design_Elevation
                    Test_Point.Natural_Elevation = Module1.Calculated_Point.Natural_Elevation

                    Module1.Temp_Bay_Points(numBayPts).X = Test_Point.X
                    Module1.Temp_Bay_Points(numBayPts).Y = Test_Point.Y
                    Module1.Temp_Bay_Points(numBayPts).Design_Elevation = Test_Point.Design_Elevation
                    Module1.Temp_Bay_Points(numBayPts).Natural_Elevation = Test_Point.Natural_Elevation
                    Module1.Temp_Bay_Points(numBayPts).Subgrade_Elevation = Module1.Calculated_Point.Subgrade_Elevation
                    Module1.Temp_Bay_Points(numBayPts).Standard_Cut_Volume = Module1.Calculated_Point.Standard_Cut_Volume
                    Module1.Temp_Bay_Points(numBayPts).Standard_Fill_Volume = Module1.Calculated_Point.Standard_Fill_Volume
                    Module1.Temp_Bay_Points(numBayPts).Topsoil_Cut_Volume = Module1.Calculated_Point.Topsoil_Cut_Volume
                    Module1.Temp_Bay_Points(numBayPts).Topsoil_Reinst_Volume = Module1.Calculated_Point.Topsoil_Reinst_Volume
                    Module1.Temp_Bay_Points(numBayPts).Natural_Cut_Volume = Module1.Calculated_Point.Natural_Cut_Volume
                    Module1.Temp_Bay_Points(numBayPts).Straight_Cut_Volume = Module1.Calculated_Point.Straight_Cut_Volume
                    Module1.Temp_Bay_Points(numBayPts).Topsoil_inCUT_Volume = Module1.Calculated_Point.Topsoil_inCUT_Volume
                    Module1.Temp_Bay_Points(numBayPts).Topsoil_inFILL_Volume = Module1.Calculated_Point.Topsoil_inFILL_Volume
                    Module1.Temp_Bay_Points(numBayPts).Total_CUT_Volume = Module1.Calculated_Point.Total_CUT_Volume
                    Module1.Temp_Bay_Points(numBayPts).Total_FILL_Volume = Module1.Calculated_Point.Total_FILL_Volume

                    ' numBayPts counts stored nodes and also turns off the 0.1 nudge once the
                    ' first node is stored.
                    numBayPts += 1
                End If

                ptNumber += 1
            Next
        End If

        Try
            If Not Alignment_Errors Then
                ' The slope is (Σxy − Σx·ȳ)/(Σx² − Σx·x̄). For stations 0, 10 and 20 with
                ' elevations 100, 101 and 102, that is (3050 − 3030)/(500 − 300) = 0.1, shown as a
                ' 10 percent grade.
                tempMean_Sta = Sum_Stations / Sum_Point_Count
                tempMean_Ele = Sum_Elevations / Sum_Point_Count

                bestGrade = (Sum_Station_X_Ele - Sum_Stations * tempMean_Ele) / (Sum_Station_Squared - Sum_Stations * tempMean_Sta)
                bestGrade = bestGrade * 100

                ' Grades flatter than Min_Grade in either direction are replaced by the positive
                ' minimum. The form then shows the absolute value rounded to 3 places.
                If Math.Abs(bestGrade) < Module1.Global_Settings.Min_Grade Then bestGrade = Module1.Global_Settings.Min_Grade

                bestGrade = CDbl(FormatNumber(bestGrade, 3))
                Forms_Definition.frm_Grade_Feature_Line.BestFit.Text = CStr(Math.Abs(bestGrade))
            End If

            ' Total_Points holds the index of the last stored node rather than the count, so it is
            ' -1 when no node was stored.
            Module1.Bays(bay_index).Total_Points = numBayPts - 1
            nsTin = g_oSurfaces.Item(bay_surface)
            ' Maximum, minimum and area come from the bay surface's own statistics, not from the
            ' grid samples. Total_ACRE stores Area2d divided by 10000.
            Module1.Bays(bay_index).Max_Elevation = CDbl(FormatNumber(nsTin.Statistics.MaxElevation, CInt(Module1.Global_Settings.Decimal_Places)))
            Module1.Bays(bay_index).Min_Elevation = CDbl(FormatNumber(nsTin.Statistics.MinElevation, CInt(Module1.Global_Settings.Decimal_Places)))
            Module1.Bays(bay_index).Natural_Surface = Forms_Definition.frm_Grade_Feature_Line.Natural_Surface.Text
            Module1.Bays(bay_index).Total_ACRE = nsTin.Statistics.Area2d / 10000

            ' An empty a_Grade box is set to "0" before conversion, so CDbl does not receive an
            ' empty string.
            If Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text = "" Then Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text = CStr(0)
            Module1.Bays(bay_index).aGrade = CDbl(Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text)

            pBox.Delete()
            pLWBox.Delete()
        Catch ex As System.Exception
        End Try

        Me.Text = "Calculation Settings"

        Try
            ' Marker blocks from an earlier run carry xdata whose second value is bay_surface &
            ' "CF". They are erased first, walking the selection backwards, so a rerun replaces
            ' its markers instead of adding more.
            If Module1.Global_Settings.CF_Centroid Then
                sset = Nothing
                sset = Forms_Definition.frm_Grade_Feature_Line.SetSelection("INSERT")

                For nIndex = sset.Count - 1 To 0 Step -1
                    vnt = sset.Item(nIndex)
                    objName = vnt.ObjectName

                    If objName = "AcDbBlockReference" Then
                        blockRef = vnt
                        blockRef.GetXData("", xdataTypes, xdataValues)

                        If IsNothing(xdataValues) Then
                        Else
                            If xdataValues(1) = bay_surface & "CF" Then blockRef.Delete()
                        End If
                    End If
                Next
            End If

            Dim Nat_Centroid(2) As Double
            Dim Grid_Centroid(2) As Double

            ' When no node was summed, the grid centroid stays at the origin. The same applies to
            ' the natural centroid below.
            If Sum_X = 0 Or Sum_X_SQ = 0 Then
            Else
                CentroX = Sum_X / Sum_Pts
                CentroY = Sum_Y / Sum_Pts
                Grid_Centroid(0) = CentroX
                Grid_Centroid(1) = CentroY
            End If

            If Sum_ELE = 0 Or Sum_X_X_ELE = 0 Then
            Else
                ' This centroid weights each node's X and Y by its natural elevation. It therefore
                ' leans toward higher ground relative to the plain grid centroid.
                Nat_CentroX = Sum_X_X_ELE / Sum_ELE
                Nat_CentroY = Sum_Y_X_ELE / Sum_ELE
                Nat_Centroid(0) = Nat_CentroX
                Nat_Centroid(1) = Nat_CentroY
            End If

            ' A temporary line from the natural centroid to the grid centroid supplies its angle.
            ' The factor 57.2957795 is 180/π, so the bearing is shown in degrees before the line
            ' is deleted.
            Cut_Line = ThisDrawing.ModelSpace.AddLine(Nat_Centroid, Grid_Centroid)
            Forms_Definition.frm_Grade_Feature_Line.aBestBearing.Text = FormatNumber(Cut_Line.Angle * 57.2957795, CInt(Module1.Global_Settings.Decimal_Places))

            If Forms_Definition.frm_Grade_Feature_Line.ChkUseBestBearing.Checked Then
                Forms_Definition.frm_Grade_Feature_Line.GA_X.Text = CStr(Grid_Centroid(0))
                Forms_Definition.frm_Grade_Feature_Line.GA_Y.Text = CStr(Grid_Centroid(1))
            End If

            Cut_Line.Delete()

            ' A zero total leaves Cut_XCoord and Cut_YCoord at whatever values they held before
            ' the call, and the marker is placed there.
            If Total_Cut = 0 Or Cut_X = 0 Then
            Else
                Cut_XCoord = Cut_X / Total_Cut
                Cut_YCoord = Cut_Y / Total_Cut
            End If

            If Total_Fill = 0 Or Fill_X = 0 Then
            Else
                Fill_XCoord = Fill_X / Total_Fill
                Fill_YCoord = Fill_Y / Total_Fill
            End If

            Cut_Centroid(0) = Cut_XCoord
            Cut_Centroid(1) = Cut_YCoord

            temp_point1(0) = Cut_Centroid(0)
            temp_point1(1) = Cut_Centroid(1)
            temp_point1(2) = 0.0

            If Module1.Global_Settings.CF_Centroid Then
                ' Group code 1001 carries the application name "Land Form" and 1000 the tag
                ' string, following the AutoCAD xdata convention. The tag is what the clean-up
                ' above matches on.
                cutBlock = ThisDrawing.ModelSpace.InsertBlock(temp_point1, Module1.Global_Settings.Cut_Block, 1.0, 1.0, 1.0, 0.0)
                travel_array(0) = 1001
                travel_array(1) = 1000
                site_array(0) = "Land Form"
                site_array(1) = bay_surface & "CF"
                cutBlock.SetXData(travel_array, site_array)
                cutBlock.Layer = Module1.Global_Settings.Cut_Fill_Layers
            End If

            Fill_Centroid(0) = Fill_XCoord
            Fill_Centroid(1) = Fill_YCoord

            temp_point1(0) = Fill_Centroid(0)
            temp_point1(1) = Fill_Centroid(1)
            temp_point1(2) = 0.0

            If Module1.Global_Settings.CF_Centroid Then
                fillBlock = ThisDrawing.ModelSpace.InsertBlock(temp_point1, Module1.Global_Settings.Fill_Block, 1.0, 1.0, 1.0, 0.0)
                travel_array(0) = 1001
                travel_array(1) = 1000
                site_array(0) = "Land Form"
                site_array(1) = bay_surface & "CF"
                fillBlock.SetXData(travel_array, site_array)
                fillBlock.Layer = Module1.Global_Settings.Cut_Fill_Layers
            End If
        Catch ex As System.Exception
        End Try

        Try
            ' Haulage distance is measured between the cut and fill centroids and stored on
            ' Bays(bay_index).
            Haulage_Distance = Distance(Cut_Centroid, Fill_Centroid)
            Module1.Bays(bay_index).Haulage_DIST = Haulage_Distance

            ' With Volume_Center set, the centre becomes the combined cut and fill moment divided
            ' by total volume. This changes the shared Center_X and Center_Y only, not
            ' Bays(bay_index).
            If Volume_Center Then
                Center_X = (Cut_X + Fill_X) / (Total_Cut + Total_Fill)
                Center_Y = (Cut_Y + Fill_Y) / (Total_Cut + Total_Fill)
            End If
        Catch ex As System.Exception
        End Try

        Try
            ' The boxes are deleted again in case the earlier block threw before reaching its
            ' deletes. A second delete of an erased entity throws and is swallowed here.
            pBox.Delete()
            pLWBox.Delete()
        Catch ex As System.Exception
        End Try

        Forms_Definition.frm_Grade_Feature_Line.ProgressBar1.Value = 0

        Try
            ' Deleting the working alignment and site A1 removes them from the drawing. A later
            ' call that cannot find them sets Alignment_Errors and skips the grade fit.
            aAlignWorking.Delete()
            COMob2.Delete()
        Catch ex As System.Exception
        End Try

    End Function


End Class
