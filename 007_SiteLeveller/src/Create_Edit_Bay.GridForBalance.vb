' Builds a regular grid over a bay's extent and samples a design surface and a base surface at
' each node. Each elevation difference becomes cut, fill, topsoil and subgrade volumes for a
' balance calculation. The extent comes either from corner values typed on the grade form or from
' the border extracted from the bay surface; a temporary rectangle and outline are drawn only to
' fix that extent and measure area, then deleted. Every node with a positive design elevation is
' stored in order in Temp_Bay_Points_Balance, while weighted X/Y sums build the cut and fill
' centroids. Afterwards the Bays entry gets point count, elevation range and grade, earlier
' centroid blocks tagged for this surface are removed, new ones may be inserted, and
' Haulage_Distance is set from the two centroids.
Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' X_Spacing and Y_Spacing set the grid step and the cell area used in every volume.
    ''' bay_surface names the surface sampled for design elevations and also tags the centroid
    ''' blocks, Base_Surface names the surface sampled for natural elevations, and bay_index selects
    ''' the Bays entry to update. Results are written into Bays, Temp_Bay_Points_Balance and the
    ''' shared cut/fill totals.
    ''' </summary>
    Public Function Create_Grid_For_Calc_BALANCE(ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef bay_surface As String, ByRef bay_index As Short, ByRef Base_Surface As String) As Object

        ''*******************************************************************************
        ''* Connect To AutoCAD (i.e. Get a handle to the running application)
        ''*******************************************************************************
        Dim acadApp As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application

        ''*******************************************************************************
        ''* Get A Reference To The Civil Application
        ''*******************************************************************************
        g_oCivilApp = acadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        ' When the civil application object is not obtained, the method stops here before any
        ' shared totals are reset or any grid is built.
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Function
        End If

        g_oDocument = g_oCivilApp.ActiveDocument

        Dim ASurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim ASurface As Autodesk.AECC.Interop.Land.AeccSurface
        ASurfaces = g_oDocument.Surfaces
        ' Surfaces are looked up by name, so bay_surface must match a surface in the active
        ' document.
        ASurface = ASurfaces.Item(bay_surface)

        Dim dblArr(0 To 14) As Double
        Dim Bay_Points(0 To 2) As Double, Test_Points(0 To 2) As Double
        Dim Last_Array(0 To 2) As Double
        Dim XDatatypes(0 To 1) As Short, xDataValues(0 To 1) As Object
        Dim Cut_Centroid(0 To 1) As Object, Fill_Centroid(0 To 1) As Object
        Dim vert(0 To 2) As Double, Design_Elevation(0 To 2) As Double

        Dim Topsoil_Option As Boolean
        Dim j As Short
        Dim zmax, zmin As Double
        Dim Total_Points As Integer
        Dim Shape_Measurement_String As String

        Dim Max_X_Value1, Min_X_Value1, Max_Y_Value1, min_Y_value1 As Double
        Dim Bay_Perimters As Autodesk.AutoCAD.Interop.Common.Acad3DPolyline
        Dim Points_X_Y() As Double
        Dim New_Point_Temp As Object
        Dim i As Double

        Dim Bay_Boundary_2D As Autodesk.AutoCAD.Interop.Common.AcadPolyline
        Dim Bay_Boundary As Autodesk.AutoCAD.Interop.Common.AcadLWPolyline

        Dim X_Count, Y_Count As Integer
        Dim Grid_Points_Total As Double
        Dim All_Points_List() As Object
        Dim Next_X_Row, Next_Y_Row As Double
        Dim Column_Count, Row_Count As Short
        Dim Grid_YN As Boolean
        Dim Answer_YesNo As String
        Dim Grid_Index As Integer
        Dim Percent_Complete As Short

        Dim Temp_Cut_Trigger As Boolean, Temp_Fill_Trigger As Boolean
        Dim Grid_Point As POINT
        Dim Current_Point As POINT
        Dim Bay_Elevation As Double
        Dim Temp_Bay_Surface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim Base_Surface_Bay As Autodesk.AECC.Interop.Land.AeccSurface

        Dim Elevation_Difference As Double
        Dim Cut_Point_YN As Boolean
        Dim ETD As Double, DTD As Double, CT As Double, FT As Double
        Dim Topsoil_Elevation As Double

        Dim Item_Index As Integer
        Dim Current_Item_Object As Object
        Dim Type_or_Object As String
        Dim Existing_Block As Autodesk.AutoCAD.Interop.Common.AcadBlockReference
        Dim xTypeOut As Object, xDataOut As Object

        Dim Cut_Block As Autodesk.AutoCAD.Interop.Common.AcadBlockReference, Fill_Block As Autodesk.AutoCAD.Interop.Common.AcadBlockReference

        ' Topsoil_Option is fixed to True here, so the topsoil block further down runs for every
        ' node that passes the natural-elevation check.
        Topsoil_Option = True
        j = 0

        ' zmax starts at 0 and zmin at 10000 as sentinels; they are updated only from nodes with a
        ' positive design elevation, so a bay with no such nodes reports these starting values.
        zmax = 0.0#
        zmin = 10000.0#

        ' The cut/fill moment sums and totals are shared fields; clearing them here keeps one
        ' call's centroid from mixing with the previous call's.
        Cut_X = 0.0#
        Cut_Y = 0.0#
        Fill_X = 0.0#
        Fill_Y = 0.0#

        Total_Cut = 0.0#
        Total_Fill = 0.0#

        Total_Points = 0

        Shape_Measurement_String = ""

        ' The grade form must be loaded for this surface before Defined_BDY, the DF1/DF2 fields,
        ' Natural_Surface and a_Grade are read below.
        frm_Grade_Feature_Line.Load_Grade_Form(bay_surface)

        ' A value of "1" takes the extent from corner fields on the form (DF1 as the minimum
        ' corner, DF2 as the maximum), converted from text to Double; any other value derives the
        ' extent from the surface border.
        If frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then
            Max_X_Value1 = frm_Grade_Feature_Line.DF2X.Text
            Min_X_Value1 = frm_Grade_Feature_Line.DF1X.Text
            Max_Y_Value1 = frm_Grade_Feature_Line.DF2Y.Text
            min_Y_value1 = frm_Grade_Feature_Line.DF1Y.Text
        Else

            ' ExtractBorder draws the surface outline into model space, and the next line takes
            ' the last model-space item as that outline, so nothing else may be added in between.
            ASurface.ExtractBorder(Autodesk.AECC.Interop.Land.AeccDisplayOrientation.aeccDisplayOrientationPlan)

            Bay_Perimters = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)

            Bay_Perimters.Layer = Global_Settings.BDY_Layer

            ' Sizes the 2D array to two slots per vertex. Example: 5 vertices give 15 coordinates,
            ' UBound 14, and 14/3*2 = 9.33 becomes 9, so indices 0 to 9 hold 10 values; the loop
            ' then runs i = 0 to 4.
            ReDim Points_X_Y(0 To UBound(Bay_Perimters.Coordinates) / 3 * 2)

            ' Each pass copies one vertex's X and Y into Points_X_Y and widens the bounding box;
            ' the first vertex seeds all four extremes.
            For i = 0 To UBound(Bay_Perimters.Coordinates) / 3

                New_Point_Temp = Bay_Perimters.Coordinate(i)

                Points_X_Y(j) = New_Point_Temp(0)
                Points_X_Y(j + 1) = New_Point_Temp(1)
                j = j + 2

                If i = 0 Then
                    Max_X_Value1 = New_Point_Temp(0)
                    Min_X_Value1 = New_Point_Temp(0)
                    Max_Y_Value1 = New_Point_Temp(1)
                    min_Y_value1 = New_Point_Temp(1)
                Else

                    If New_Point_Temp(0) > Max_X_Value1 Then
                        Max_X_Value1 = New_Point_Temp(0)
                    End If

                    If New_Point_Temp(0) < Min_X_Value1 Then
                        Min_X_Value1 = New_Point_Temp(0)
                    End If

                    If New_Point_Temp(1) > Max_Y_Value1 Then
                        Max_Y_Value1 = New_Point_Temp(1)
                    End If

                    If New_Point_Temp(1) < min_Y_value1 Then
                        min_Y_value1 = New_Point_Temp(1)
                    End If

                End If

            Next i

            ' The extracted outline is needed only for its coordinates and is removed once they
            ' are copied.
            Bay_Perimters.Delete()

        End If

        ' Five vertices at z = 0 trace a closed rectangle, with the first corner repeated at the
        ' end, three values per vertex as AddPolyline expects.
        dblArr(0) = Min_X_Value1
        dblArr(1) = min_Y_value1
        dblArr(2) = 0.0#
        dblArr(3) = Min_X_Value1
        dblArr(4) = Max_Y_Value1
        dblArr(5) = 0.0#
        dblArr(6) = Max_X_Value1
        dblArr(7) = Max_Y_Value1
        dblArr(8) = 0.0#
        dblArr(9) = Max_X_Value1
        dblArr(10) = min_Y_value1
        dblArr(11) = 0.0#
        dblArr(12) = Min_X_Value1
        dblArr(13) = min_Y_value1
        dblArr(14) = 0.0#
        Bay_Boundary_2D = ThisDrawing.ModelSpace.AddPolyline(dblArr)

        If frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then

            ' With a form-defined extent there is no extracted outline, so the lightweight
            ' polyline gets the same rectangle as X/Y pairs; otherwise it follows the actual
            ' surface border.
            ReDim Points_X_Y(0 To 9)

            Points_X_Y(0) = Min_X_Value1
            Points_X_Y(1) = min_Y_value1

            Points_X_Y(2) = Min_X_Value1
            Points_X_Y(3) = Max_Y_Value1

            Points_X_Y(4) = Max_X_Value1
            Points_X_Y(5) = Max_Y_Value1

            Points_X_Y(6) = Max_X_Value1
            Points_X_Y(7) = min_Y_value1

            Points_X_Y(8) = Min_X_Value1
            Points_X_Y(9) = min_Y_value1

        End If

        Bay_Boundary = ThisDrawing.ModelSpace.AddLightWeightPolyline(Points_X_Y)

        ' The area is taken from the lightweight polyline, so a border-derived bay uses its true
        ' outline area and a form-defined bay the rectangle area, divided by 10000 in both cases.
        Bays(bay_index).Total_ACRE = Bay_Boundary.Area / 10000

        ' CInt rounds halves to the even integer. Example: a width of 95 with X_Spacing 10 gives
        ' 9.5, which becomes 10 columns, and a width of 105 gives 10.5, also 10. A zero spacing
        ' gives an infinite or undefined quotient that CInt cannot convert.
        X_Count = CInt((Max_X_Value1 - Min_X_Value1) / X_Spacing)
        Y_Count = CInt((Max_Y_Value1 - min_Y_value1) / Y_Spacing)

        Grid_Points_Total = X_Count * Y_Count

        ' The list is indexed from 1 and each node writes X at Grid_Index and Y at Grid_Index+1,
        ' so Grid_Points_Total+1 is the highest index reached.
        ReDim All_Points_List(0 To Grid_Points_Total + 1)

        Next_X_Row = Min_X_Value1
        Next_Y_Row = min_Y_value1

        Column_Count = 1
        Row_Count = 1

        Grid_YN = True

        ' Above 20000 nodes the user is asked whether to go on; answering No leaves Grid_YN False
        ' and skips the whole grid loop, yet the bay record is still updated afterwards.
        If Grid_Points_Total > 20000 Then
            Answer_YesNo = MsgBox("It may take a few minutes to process a grid with the spacing currently specified. Do you want to continue?", MsgBoxStyle.YesNo, "WARNING!")
            If Answer_YesNo = MsgBoxResult.Yes Then
                Grid_YN = True
            Else
                Grid_YN = False
            End If
        Else
            Answer_YesNo = "D"
            Grid_YN = True
        End If

        Grid_Index = 1

        If Grid_YN Then

            ' Nodes are walked row by row from the lower-left corner. Example: with X_Count 3 the
            ' order is (minX, minY), (minX+dx, minY), (minX+2dx, minY), then (minX, minY+dy).
            For i = 1 To Grid_Points_Total

                Temp_Cut_Trigger = True
                Temp_Fill_Trigger = True

                Percent_Complete = CShort(i / Grid_Points_Total * 100)

                ' Grid_Index always equals i here, so the pair written at i and i+1 is read back
                ' by the Bay_Points lines below before the next pass overwrites slot i+1 with the
                ' next X.
                All_Points_List(Grid_Index) = Next_X_Row
                All_Points_List(Grid_Index + 1) = Next_Y_Row

                Next_X_Row = Next_X_Row + X_Spacing
                Column_Count = Column_Count + 1

                ' Column_Count starts at 1 and is bumped after each node, so it exceeds X_Count
                ' right after the last node of a row, which resets X and steps Y.
                If Column_Count > X_Count Then
                    Column_Count = 1
                    Next_Y_Row = Next_Y_Row + Y_Spacing
                    Next_X_Row = Min_X_Value1
                End If

                Bay_Points(0) = All_Points_List(i)
                Bay_Points(1) = All_Points_List(i + 1)
                Bay_Points(2) = 0.0#

                Grid_Point.X = All_Points_List(i)
                Grid_Point.Y = All_Points_List(i + 1)

                ' While no node has been stored yet, Grid_Point is nudged 0.1 in X and Y. The
                ' nudged position feeds the natural-elevation lookup, the stored coordinates and
                ' the centroid sums, but not the design lookup, which uses Bay_Points.
                If Total_Points = 0 Then
                    Grid_Point.X = All_Points_List(i) + 0.1
                    Grid_Point.Y = All_Points_List(i + 1) + 0.1
                End If

                ' A failed lookup, such as a node outside the surface, is mapped to -1 so the test
                ' below skips the node.
                Try
                    Bay_Elevation = ASurface.FindElevationAtXY(Bay_Points(0), Bay_Points(1))
                Catch ex As Exception
                    Bay_Elevation = -1
                End Try

                ' Only nodes with a design elevation above zero are kept; zero and negative
                ' elevations are skipped just like nodes off the surface.
                If Bay_Elevation > 0 Then

                    Current_Point = Grid_Point

                    If Bay_Elevation > zmax Then zmax = Bay_Elevation
                    If Bay_Elevation < zmin Then zmin = Bay_Elevation

                    Temp_Bay_Surface = ASurfaces.Item(bay_surface)
                    Base_Surface_Bay = ASurfaces.Item(Base_Surface)

                    ' Calculated_Point is shared between nodes, so every volume is cleared first;
                    ' values not set by the branches below stay 0 for this node.
                    Calculated_Point.Design_Elevation = 0.0#
                    Calculated_Point.Natural_Elevation = 0.0#
                    Calculated_Point.Standard_Cut_Volume = 0.0#
                    Calculated_Point.Standard_Fill_Volume = 0.0#
                    Calculated_Point.Subgrade_Elevation = 0.0#
                    Calculated_Point.Topsoil_Cut_Volume = 0.0#
                    Calculated_Point.Topsoil_Reinst_Volume = 0.0#
                    Calculated_Point.Topsoil_inCUT_Volume = 0.0#
                    Calculated_Point.Topsoil_inFILL_Volume = 0.0#
                    Calculated_Point.Topsoil_Reinst_Volume = 0.0#
                    Calculated_Point.Total_CUT_Volume = 0.0#
                    Calculated_Point.Total_FILL_Volume = 0.0#
                    Calculated_Point.Natural_Cut_Volume = 0.0#
                    Calculated_Point.Straight_Cut_Volume = 0.0#

                    Calculated_Point.Design_Elevation = Bay_Elevation
                    Try
                        Calculated_Point.Natural_Elevation = Base_Surface_Bay.FindElevationAtXY(Current_Point.X, Current_Point.Y)
                    Catch ex As Exception
                        Calculated_Point.Natural_Elevation = -1
                    End Try

                    ' Grid_YN is reused as a per-node flag, since the loop is already running. A
                    ' node whose natural lookup fails is still stored below, with natural
                    ' elevation -1 and zero volumes.
                    If Calculated_Point.Natural_Elevation < 0 Then
                        Grid_YN = False
                    Else
                        Grid_YN = True
                    End If

                    If Grid_YN Then

                        Calculated_Point.Design_Elevation = Bay_Elevation
                        Calculated_Point.Natural_Elevation = Base_Surface_Bay.FindElevationAtXY(Current_Point.X, Current_Point.Y)

                        Elevation_Difference = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)

                        ' Design below natural is cut, otherwise fill; equal elevations count as
                        ' fill with a zero difference.
                        If Calculated_Point.Design_Elevation < Calculated_Point.Natural_Elevation Then
                            Cut_Point_YN = True
                        Else
                            Cut_Point_YN = False
                        End If

                        Temp_Cut_Trigger = False
                        Temp_Fill_Trigger = False

                        ' CT and FT are thresholds on the elevation difference, and DTD and ETD
                        ' are depths subtracted to reach the subgrade; all four are read from
                        ' Calc_Settings for every node.
                        CT = Calc_Settings.CT
                        FT = Calc_Settings.FT
                        DTD = Calc_Settings.DTD
                        ETD = Calc_Settings.ETD

                        ' Example: design 100, natural 101.5, CT 0.5 and DTD 0.3 give a cut of
                        ' 1.5, which exceeds CT, so the subgrade is 99.7 and the cut trigger is
                        ' set. At or below the threshold the subgrade stays at natural and no
                        ' trigger is set.
                        If Cut_Point_YN Then
                            If Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > CT Then
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Design_Elevation - DTD
                                Temp_Cut_Trigger = True
                            Else
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                                Temp_Cut_Trigger = False
                            End If
                        Else
                            ' In fill, once the difference exceeds FT, the subgrade is measured
                            ' down from the natural elevation by ETD.
                            If Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > FT Then
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation - ETD
                                Temp_Fill_Trigger = True
                            Else
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                                Temp_Fill_Trigger = False
                            End If
                        End If

                        ' A negative subgrade falls back to the natural elevation.
                        If Calculated_Point.Subgrade_Elevation < 0 Then
                            Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                        End If

                        ' Volumes are cell area times depth times a factor. Example: spacings 10
                        ' and 10, a cut of 1.5 and CFC 1 give 150.
                        If Calculated_Point.Design_Elevation <= Calculated_Point.Natural_Elevation Then
                            Calculated_Point.Total_CUT_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)) * Calc_Settings.CFC
                        Else
                            Calculated_Point.Total_CUT_Volume = 0.0#
                        End If

                        If Calculated_Point.Design_Elevation > Calculated_Point.Natural_Elevation Then
                            Calculated_Point.Total_FILL_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)) * Calc_Settings.CFF
                        Else
                            Calculated_Point.Total_FILL_Volume = 0.0#
                        End If

                        ' When reached, ED and DD must hold numeric text, since CDbl raises an
                        ' error otherwise. Continuing the example with ED below 1.5: natural 101.5
                        ' and ETD 0.2 give 101.3, and against subgrade 99.7 the standard cut is
                        ' 100 × 1.6 × CFC = 160 × CFC.
                        If Temp_Cut_Trigger Then
                            If Elevation_Difference > CDbl(ED.Text) Then
                                Topsoil_Elevation = Calculated_Point.Natural_Elevation - ETD
                                Calculated_Point.Standard_Cut_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Topsoil_Elevation - Calculated_Point.Subgrade_Elevation)) * Calc_Settings.CFC
                            Else
                                Calculated_Point.Standard_Cut_Volume = 0.0#
                            End If
                        End If

                        ' Standard fill is measured from design minus DTD down to the subgrade.
                        If Temp_Fill_Trigger Then
                            If Elevation_Difference > CDbl(DD.Text) Then
                                Topsoil_Elevation = Calculated_Point.Design_Elevation - DTD
                                Calculated_Point.Standard_Fill_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Topsoil_Elevation - Calculated_Point.Subgrade_Elevation)) * Calc_Settings.CFF
                            Else
                                Calculated_Point.Standard_Fill_Volume = 0.0#
                            End If
                        End If

                        ' On any node without a trigger the subgrade equals natural, so
                        ' Natural_Cut_Volume comes out as zero there.
                        If Calculated_Point.Natural_Elevation >= Calculated_Point.Subgrade_Elevation Then
                            Calculated_Point.Natural_Cut_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Natural_Elevation - Calculated_Point.Subgrade_Elevation)) * Calc_Settings.CFC
                        Else
                            Calculated_Point.Natural_Cut_Volume = 0.0#
                        End If

                        ' Straight_Cut_Volume is set only when design is at or above natural;
                        ' otherwise it keeps the 0 from the reset.
                        If Calculated_Point.Design_Elevation >= Calculated_Point.Natural_Elevation Then
                            Calculated_Point.Straight_Cut_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)) * Calc_Settings.CFC
                        End If

                        ' Each node's centroid weight is cell area times the depth from design to
                        ' subgrade, without the CFC/CFF factors. X and Y weighted by it build
                        ' moment sums that are divided by the totals after the loop.
                        If Cut_Point_YN Then
                            Cut_X = Cut_X + Grid_Point.X * Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))
                            Cut_Y = Cut_Y + Grid_Point.Y * Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))
                            Total_Cut = Total_Cut + Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))
                        Else
                            Fill_X = Fill_X + Grid_Point.X * Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))
                            Fill_Y = Fill_Y + Grid_Point.Y * Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))
                            Total_Fill = Total_Fill + Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))
                        End If

                        ' Both topsoil-in volumes use DTD and differ only in the factor: CFT for
                        ' triggered cut nodes and FFT for triggered fill nodes.
                        If Temp_Cut_Trigger Then
                            Calculated_Point.Topsoil_inCUT_Volume = X_Spacing * Y_Spacing * DTD * Calc_Settings.CFT
                        Else
                            Calculated_Point.Topsoil_inCUT_Volume = 0.0#
                        End If

                        If Temp_Fill_Trigger Then
                            Calculated_Point.Topsoil_inFILL_Volume = X_Spacing * Y_Spacing * DTD * Calc_Settings.FFT
                        Else
                            Calculated_Point.Topsoil_inFILL_Volume = 0.0#
                        End If

                        If Temp_Cut_Trigger Then
                            Calculated_Point.Cut_Trigger = True
                        Else
                            Calculated_Point.Cut_Trigger = False
                        End If

                        If Temp_Fill_Trigger Then
                            Calculated_Point.Fill_Trigger = True
                        Else
                            Calculated_Point.Fill_Trigger = False
                        End If

                        ' Topsoil_Cut_Volume is assigned three times in this block. A later test
                        ' clears it only when no earlier one set it.
                        If Topsoil_Option Then

                            ' After the three tests below, Topsoil_Cut_Volume ends as area × ETD ×
                            ' CFT on any triggered node, area × |design − natural| × CFT on an
                            ' untriggered cut node, and 0 on an untriggered fill node.
                            If Temp_Cut_Trigger Then
                                Calculated_Point.Topsoil_Cut_Volume = X_Spacing * Y_Spacing * ETD * Calc_Settings.CFT
                            Else
                                Calculated_Point.Topsoil_Cut_Volume = 0.0#
                            End If

                            If Temp_Fill_Trigger Then
                                Calculated_Point.Topsoil_Cut_Volume = X_Spacing * Y_Spacing * ETD * Calc_Settings.CFT
                            ElseIf Not Temp_Cut_Trigger Then
                                Calculated_Point.Topsoil_Cut_Volume = 0.0#
                            End If

                            ' Topsoil_Reinst_Volume keeps its reset 0 when neither trigger fired.
                            If Temp_Cut_Trigger Or Temp_Fill_Trigger Then
                                Calculated_Point.Topsoil_Reinst_Volume = X_Spacing * Y_Spacing * DTD * Calc_Settings.FFT
                            End If

                            If Cut_Point_YN And Not Temp_Cut_Trigger Then
                                Calculated_Point.Topsoil_Cut_Volume = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Calc_Settings.CFT
                            ElseIf Not Temp_Cut_Trigger And Not Temp_Fill_Trigger Then
                                Calculated_Point.Topsoil_Cut_Volume = 0.0#
                            End If

                            ' This keeps any Standard_Fill_Volume set at the DD test above.
                            If Not Cut_Point_YN And Not Temp_Fill_Trigger Then
                                ' An untriggered fill node gets its full difference as standard
                                ' fill; the fill trigger is never set on a cut node, so the ElseIf
                                ' clears it there.
                                Calculated_Point.Standard_Fill_Volume = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Calc_Settings.CFF
                            ElseIf Not Temp_Fill_Trigger Then
                                Calculated_Point.Standard_Fill_Volume = 0.0#
                            End If

                        End If

                    End If

                    ' Storing runs for every node that passed the design-elevation test, including
                    ' those whose natural lookup failed.
                    Grid_Point.Design_Elevation = Calculated_Point.Design_Elevation
                    Grid_Point.Natural_Elevation = Calculated_Point.Natural_Elevation

                    ' Temp_Bay_Points_Balance is filled from index 0 in storage order and needs a
                    ' slot for every stored node; an index past its upper bound raises an error.
                    Temp_Bay_Points_Balance(Total_Points).X = Grid_Point.X
                    Temp_Bay_Points_Balance(Total_Points).Y = Grid_Point.Y
                    Temp_Bay_Points_Balance(Total_Points).Design_Elevation = Grid_Point.Design_Elevation
                    Temp_Bay_Points_Balance(Total_Points).Natural_Elevation = Grid_Point.Natural_Elevation
                    Temp_Bay_Points_Balance(Total_Points).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation
                    Temp_Bay_Points_Balance(Total_Points).Standard_Cut_Volume = Calculated_Point.Standard_Cut_Volume
                    Temp_Bay_Points_Balance(Total_Points).Standard_Fill_Volume = Calculated_Point.Standard_Fill_Volume
                    Temp_Bay_Points_Balance(Total_Points).Topsoil_Cut_Volume = Calculated_Point.Topsoil_Cut_Volume
                    Temp_Bay_Points_Balance(Total_Points).Topsoil_Reinst_Volume = Calculated_Point.Topsoil_Reinst_Volume
                    Temp_Bay_Points_Balance(Total_Points).Natural_Cut_Volume = Calculated_Point.Natural_Cut_Volume
                    Temp_Bay_Points_Balance(Total_Points).Straight_Cut_Volume = Calculated_Point.Straight_Cut_Volume
                    Temp_Bay_Points_Balance(Total_Points).Topsoil_inCUT_Volume = Calculated_Point.Topsoil_inCUT_Volume
                    Temp_Bay_Points_Balance(Total_Points).Topsoil_inFILL_Volume = Calculated_Point.Topsoil_inFILL_Volume
                    Temp_Bay_Points_Balance(Total_Points).Total_CUT_Volume = Calculated_Point.Total_CUT_Volume
                    Temp_Bay_Points_Balance(Total_Points).Total_FILL_Volume = Calculated_Point.Total_FILL_Volume

                    ' Total_Points counts stored nodes, and once it leaves zero it also ends the
                    ' 0.1 nudge applied above.
                    Total_Points = Total_Points + 1

                End If

                Grid_Index = Grid_Index + 1

            Next i

        End If

        ' The bay record takes the last used index, one less than the count; with no stored nodes
        ' it becomes -1.
        Bays(bay_index).Total_Points = Total_Points - 1
        Bays(bay_index).Max_Elevation = zmax
        Bays(bay_index).Min_Elevation = zmin
        Bays(bay_index).Natural_Surface = frm_Grade_Feature_Line.Natural_Surface.Text

        ' An empty grade field is set to 0 on the form itself before it is copied to the bay.
        If frm_Grade_Feature_Line.a_Grade.Text = "" Then
            frm_Grade_Feature_Line.a_Grade.Text = 0
        End If

        Bays(bay_index).aGrade = frm_Grade_Feature_Line.a_Grade.Text

        ' Both helper polylines served only to fix the extent and area, so they are removed before
        ' any centroid blocks are placed.
        Bay_Boundary_2D.Delete()
        Bay_Boundary.Delete()

        Me.Text = "Calculation Settings"

        ' Earlier centroid blocks for this surface are found by their extended data: the second
        ' value must equal bay_surface followed by "CF", the same tag written when blocks are
        ' inserted below.
        If Global_Settings.CF_Centroid Then

            ' Walks backwards because deleting an item shifts the indices after it.
            For Item_Index = ThisDrawing.ModelSpace.Count - 1 To 0 Step -1

                Current_Item_Object = ThisDrawing.ModelSpace.Item(Item_Index)
                Type_or_Object = Current_Item_Object.ObjectName

                If Type_or_Object = "AcDbBlockReference" Then
                    Existing_Block = Current_Item_Object
                    ' An empty application name asks for all extended data, so index 0 holds the
                    ' application name and index 1 the first string; blocks without extended data
                    ' are left alone.
                    Existing_Block.GetXData("", xTypeOut, xDataOut)
                    If IsNothing(xDataOut) Then
                    Else
                        If xDataOut(1) = bay_surface & "CF" Then
                            Existing_Block.Delete()
                        End If
                    End If
                End If

            Next Item_Index

        End If

        ' With no cut volume or a zero X moment, Cut_XCoord and Cut_YCoord are not assigned and
        ' keep whatever they held before this call; fill below works the same way. Example:
        ' moments 3000 and 5000 over a total of 100 place the centroid at (30, 50).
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

        Bay_Points(0) = Cut_Centroid(0)
        Bay_Points(1) = Cut_Centroid(1)
        Bay_Points(2) = 0.0#

        ' Settings are reloaded before the insert tests, so the two CF_Centroid checks below use
        ' the reloaded value while the deletion pass above used the earlier one.
        Open_Global_Settings()

        If Global_Settings.CF_Centroid Then
            ' Blocks are inserted at z = 0 with unit scale and no rotation, then tagged so the
            ' deletion pass of a later call can find them.
            Cut_Block = ThisDrawing.ModelSpace.InsertBlock(Bay_Points, Global_Settings.Cut_Block, 1.0#, 1.0#, 1.0#, 0.0#)
            XDatatypes(0) = 1001
            XDatatypes(1) = 1000
            xDataValues(0) = "Land Form"
            xDataValues(1) = bay_surface & "CF"
            Cut_Block.SetXData(XDatatypes, xDataValues)
            Cut_Block.Layer = Global_Settings.Cut_Fill_Layers
        End If

        Fill_Centroid(0) = Fill_XCoord
        Fill_Centroid(1) = Fill_YCoord

        Bay_Points(0) = Fill_Centroid(0)
        Bay_Points(1) = Fill_Centroid(1)
        Bay_Points(2) = 0.0#

        If Global_Settings.CF_Centroid Then
            Fill_Block = ThisDrawing.ModelSpace.InsertBlock(Bay_Points, Global_Settings.Fill_Block, 1.0#, 1.0#, 1.0#, 0.0#)
            XDatatypes(0) = 1001
            XDatatypes(1) = 1000
            xDataValues(0) = "Land Form"
            xDataValues(1) = bay_surface & "CF"
            Fill_Block.SetXData(XDatatypes, xDataValues)
            Fill_Block.Layer = Global_Settings.Cut_Fill_Layers
        End If

        ' Haulage_Distance is measured between the two centroids, including a centroid carried
        ' over from an earlier call when one side had no volume.
        Haulage_Distance = Distance(Cut_Centroid, Fill_Centroid)

    End Function

End Class
