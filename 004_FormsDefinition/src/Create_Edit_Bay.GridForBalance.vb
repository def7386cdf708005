' Lays a regular grid over a bay's graded surface. For each grid point with a positive design
' elevation, it reads the base surface's elevation, works out a subgrade level and a set of cut,
' fill and topsoil volumes, and stores them in Temp_Bay_Points_Balance. The grid's extent comes
' either from rectangle coordinates on frm_Grade_Feature_Line or from the surface border, and
' temporary polylines drawn from it give the bay area before they are deleted. Running cut and
' fill sums, weighted by point position, give two centroids. Marker blocks are placed there after
' earlier markers for the same surface are removed, and the distance between the centroids goes to
' Haulage_Distance.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Results are delivered through Bays(bay_index), Temp_Bay_Points_Balance, Calculated_Point and
    ''' the module-level cut and fill totals. The Object return value is never assigned, so callers
    ''' receive Nothing, including on the early exit below. X_Spacing and Y_Spacing set the grid
    ''' cell, and each point stands for one X_Spacing by Y_Spacing cell in every volume.
    ''' </summary>
    Public Function Create_Grid_For_Calc_BALANCE(ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef bay_surface As String, ByRef bay_index As Short, ByRef Base_Surface As String) As Object
        Dim oAcadApp As AcadApplication
        ' The Civil interface object is kept in the shared g_oCivilApp, and its active document in
        ' g_oDocument, so both are also reachable outside this method.
        oAcadApp = ThisDrawing.Application
        g_oCivilApp = oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.12.0")

        ' Without the Civil application no surface can be read, so the user is told and the method
        ' returns before any drawing or bay data is touched.
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.12.0, exit.")
            Exit Function
        End If

        Dim Grade As Autodesk.AECC.Interop.Land.AeccSurface
        Dim MySurface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim Bottom_Surface As Autodesk.AECC.Interop.Land.AeccSurface
        g_oDocument = g_oCivilApp.ActiveDocument
        Dim oSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces = g_oDocument.Surfaces
        ' Grade is the design surface named by bay_surface; the surface named by Base_Surface,
        ' fetched per point below, supplies the natural ground.
        Grade = oSurfaces.Item(bay_surface)

        Dim Poly = New Double(14) {}
        Dim Zaxis(2) As Double

        Dim Grid_Coordinates() As Object
        Dim Temp_Boundary() As Double
        Dim XMIN As Double
        Dim XMAX As Double
        Dim YMAX As Double
        Dim YMIN As Double
        Dim j As Double
        Dim XAXIS As Double
        Dim YAXIS As Double
        Dim Next_Grid_Index As Short
        Dim Vertex As Object
        Dim Current_Elevation As Double
        Dim Max_Elevation As Double
        Dim Min_Elevation As Double
        Dim Bay_Polyline As AcadPolyline
        Dim Is_Cut As Boolean
        Dim Topsoil_Yes As Boolean
        Dim Cut_Trigger, Fill_Trigger As Boolean
        Dim Bay_LWN_Polyline As AcadLWPolyline
        Dim Rows As Integer
        Dim Columns As Integer
        Dim Total_Points As Double
        Dim Draw_Grid As Boolean
        Dim Percentage As Short
        Dim Overlap_Check As String
        Dim Start_Index As Short
        Dim Current_Row As Short
        Dim Current_Column As Short
        Dim Bottom_Elevation As Double
        Dim Total_Bay_Points As Short
        Dim Associated_Boundary As String
        Dim Top_Polyline_XData(1) As Object
        Dim Deep_Cut_XData(1) As Short
        Dim Deep_Cut_Block_Array(1) As Object
        Dim Deep_Fill_Block_Array(1) As Object
        Dim varXdataType, varXDataValue As Object
        Dim Entity_Count As String
        Dim Entity As Object

        ' Topsoil_Yes is always True here, so the topsoil block in the loop always runs.
        ' Min_Elevation starts high and Max_Elevation at zero so that the first stored point
        ' replaces both; if no point is stored, they stay 10000 and 0 and are written to the bay
        ' as such. The cut and fill accumulators are module-level and are cleared here so each
        ' call starts its sums from zero.
        Topsoil_Yes = True
        Next_Grid_Index = 0
        Max_Elevation = 0
        Min_Elevation = 10000
        Cut_X = 0
        Cut_Y = 0
        Fill_X = 0
        Fill_Y = 0
        Total_Cut = 0
        Total_Fill = 0
        Total_Bay_Points = 0
        Associated_Boundary = ""
        ' Load_Grade_Form must run before the form's text boxes are read, because the boundary
        ' flag, rectangle corners, natural surface and grade below all come from it.
        frm_Grade_Feature_Line.Load_Grade_Form(bay_surface)
        ' With Defined_BDY set to "1", the grid extent is the rectangle typed on the form. The
        ' text is converted to Double on assignment, and text that is not a number makes that
        ' conversion throw.
        If frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then
            XMAX = frm_Grade_Feature_Line.DF2X.Text
            XMIN = frm_Grade_Feature_Line.DF1X.Text
            YMAX = frm_Grade_Feature_Line.DF2Y.Text
            YMIN = frm_Grade_Feature_Line.DF1Y.Text
        Else
            ' ExtractBorder adds the surface border to model space, and the next line takes the
            ' last model-space entity as that border, so nothing may be added in between.
            Grade.ExtractBorder(Autodesk.AECC.Interop.Land.AeccDisplayOrientation.aeccDisplayOrientationPlan)
            Dim lastObj As Acad3DPolyline = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
            lastObj.Layer = Global_Settings.BDY_Layer
            ' For n vertices the coordinate array's upper bound is 3n-1, so this sizes an X,Y
            ' array for n vertices. With 4 vertices, UBound is 11 and 11/3*2 is about 7.33, which
            ' rounds to 7, giving 8 slots for 4 pairs. The loop bound 11/3 is about 3.67, so j
            ' runs from 0 to 3.
            ReDim Temp_Boundary((UBound(lastObj.Coordinates) / 3) * 2)
            For j = 0 To UBound(lastObj.Coordinates) / 3

                ' lastObj(j) gives vertex j as X, Y, Z, and only X and Y are kept. The running
                ' minima and maxima build the bounding box that the grid will cover.
                Vertex = lastObj(j)
                Temp_Boundary(Next_Grid_Index) = Vertex(0)
                Temp_Boundary(Next_Grid_Index + 1) = Vertex(1)
                Next_Grid_Index = Next_Grid_Index + 2
                If j = 0 Then
                    XMAX = Vertex(0)
                    XMIN = Vertex(0)
                    YMAX = Vertex(1)
                    YMIN = Vertex(1)
                Else

                    If Vertex(0) > XMAX Then
                        XMAX = Vertex(0)
                    End If
                    If Vertex(0) < XMIN Then
                        XMIN = Vertex(0)
                    End If
                    If Vertex(1) > YMAX Then
                        YMAX = Vertex(1)
                    End If
                    If Vertex(1) < YMIN Then
                        YMIN = Vertex(1)
                    End If
                End If
            Next
            ' The extracted border is only a source of coordinates, so it is removed once its
            ' vertices and bounding box are copied.
            lastObj.Delete()
        End If

        'GRID COORDINATES ARRAY CONTAINS THE END POINTS OF THE POLYLINE THAT DEFINES THE CUT/FILL AREA
        Poly(0) = XMIN
        Poly(1) = YMIN
        Poly(2) = 0
        Poly(3) = XMIN
        Poly(4) = YMAX
        Poly(5) = 0
        Poly(6) = XMAX
        Poly(7) = YMAX
        Poly(8) = 0
        Poly(9) = XMAX
        Poly(10) = YMIN
        Poly(11) = 0
        Poly(12) = XMIN
        Poly(13) = YMIN
        Poly(14) = 0

        'CREATE A POLYLINE BASED ON THE ABOVE CALCULATIONS
        Bay_Polyline = ThisDrawing.ModelSpace.AddPolyline(Poly)

        ' The rectangle polyline above is 3D with Z at zero and returns to its start: five corners
        ' in fifteen values. A rectangle typed on the form has no extracted vertices, so
        ' Temp_Boundary is built here as the same five corners in X,Y pairs. Otherwise it keeps
        ' the border vertices, and the area below is that of the real border rather than of its
        ' bounding box.
        If frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then
            ReDim Temp_Boundary(9)
            Temp_Boundary(0) = XMIN
            Temp_Boundary(1) = YMIN
            Temp_Boundary(2) = XMIN
            Temp_Boundary(3) = YMAX
            Temp_Boundary(4) = XMAX
            Temp_Boundary(5) = YMAX
            Temp_Boundary(6) = XMAX
            Temp_Boundary(7) = YMIN
            Temp_Boundary(8) = XMIN
            Temp_Boundary(9) = YMIN
        End If
        Bay_LWN_Polyline = ThisDrawing.ModelSpace.AddLightWeightPolyline(Temp_Boundary)
        ' The lightweight polyline is built to read its enclosed area, which is divided by 10000
        ' and stored on the bay; the polyline is deleted after the grid loop.
        Bays(bay_index).Total_ACRE = Bay_LWN_Polyline.Area / 10000

        'CALCULATE THE NUMBER OF ROWS AND COLUMNS REQUIRED AND SET-UP AN ARRAY TO HOLD THE POINT INFORMATION
        Columns = (XMAX - XMIN) / X_Spacing
        ' Assigning the quotient to an Integer, for Columns above and Rows here, rounds to nearest
        ' with ties to even. A 105 by 47 extent at spacing 10 gives 10.5 to 10 columns and 4.7 to
        ' 5 rows, so 50 points. A spacing more than twice the extent gives zero and no points, and
        ' a zero spacing makes the Integer conversion overflow.
        Rows = (YMAX - YMIN) / Y_Spacing
        Total_Points = Columns * Rows

        ' Grid_Coordinates has slots up to Total_Points + 1 because each pass writes at
        ' Start_Index and Start_Index + 1, and Start_Index reaches Total_Points.
        ReDim Grid_Coordinates((Total_Points) + 1)

        'LOOP THROUGH THE RECTANGLE BOUNDARY ASIGNING VERTICES TO AN ARRAY.
        XAXIS = XMIN
        YAXIS = YMIN

        ' Current_Row counts the points placed along the current row, and Draw_Grid decides
        ' whether the loop runs at all.
        Current_Row = 1
        Current_Column = 1
        Draw_Grid = True
        ' More than 20000 points asks the user first. Answering No leaves Draw_Grid False, so the
        ' loop is skipped and the bay is still written with no points. Overlap_Check only holds
        ' the answer.
        If Total_Points > 20000 Then
            Overlap_Check = MsgBox("It may take a few minutes to process a grid with the spacing currently " & _
                                   "specified. Do you want to continue?", MsgBoxStyle.YesNo, "WARNING!")
            If Overlap_Check = vbYes Then
                Draw_Grid = True
            Else
                Draw_Grid = False
            End If
        Else
            Overlap_Check = "D"
            Draw_Grid = True
        End If

        Start_Index = 1
        If Draw_Grid = True Then
            Dim XYZ As New POINT

            ' Each pass places one grid point. The For bounds are fixed on entry, so setting
            ' Draw_Grid inside the loop changes only whether the current point gets volumes, never
            ' how many passes run.
            For j = 1 To Total_Points
                Cut_Trigger = True
                Fill_Trigger = True
                Percentage = (j / Total_Points * 100)
                ' Start_Index rises by one per pass just as j does, so elements j and j+1 read
                ' below are the X and Y just stored; the next pass writes its X over this pass's Y
                ' slot.
                Grid_Coordinates(Start_Index) = XAXIS
                Grid_Coordinates(Start_Index + 1) = YAXIS
                XAXIS = XAXIS + X_Spacing
                ' Trace with XMIN 0, X_Spacing 10 and 3 columns: the passes store X = 0, 10 and
                ' 20. On the third pass the counter reaches 4, so it resets to 1, Y moves up one
                ' spacing and X returns to 0 for the next row.
                Current_Row = Current_Row + 1
                If Current_Row > Columns Then
                    Current_Row = 1
                    YAXIS = YAXIS + Y_Spacing
                    XAXIS = XMIN
                End If
                Zaxis(0) = Grid_Coordinates(j)
                Zaxis(1) = Grid_Coordinates(j + 1)
                Zaxis(2) = 0

                XYZ.X = Grid_Coordinates(j)
                XYZ.Y = Grid_Coordinates(j + 1)
                ' Only the first stored point is shifted 0.1 in X and Y. The design elevation is
                ' still read at the unshifted Zaxis position, while the natural elevation and the
                ' stored coordinates use the shifted XYZ.
                If Total_Bay_Points = 0 Then
                    XYZ.X = Grid_Coordinates(j) + 0.1
                    XYZ.Y = Grid_Coordinates(j + 1) + 0.1
                End If

                ' A lookup failure, such as a corner of the bounding box that falls outside the
                ' surface, becomes -1, and the check below then skips the point.
                Try
                    Current_Elevation = Grade.FindElevationAtXY(Zaxis(0), Zaxis(1))
                Catch ex As Exception
                    Current_Elevation = -1
                End Try
                ' Only points with a design elevation above zero are stored. Points off the
                ' surface, or at zero or below, add nothing to Temp_Bay_Points_Balance or to the
                ' elevation range.
                If Current_Elevation > 0 Then
                    Dim Unsorted_Point As POINT
                    Unsorted_Point = XYZ
                    MySurface = oSurfaces.Item(bay_surface)
                    Bottom_Surface = oSurfaces.Item(Base_Surface)
                    ' Calculated_Point is shared across passes, so its fields are cleared before
                    ' each new point is worked out; fields that the branches below leave untouched
                    ' stay zero.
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
                    Calculated_Point.Design_Elevation = Current_Elevation
                    Try
                        Calculated_Point.Natural_Elevation = Bottom_Surface.FindElevationAtXY(Unsorted_Point.X, Unsorted_Point.Y)
                    Catch ex As Exception
                        Calculated_Point.Natural_Elevation = -1
                    End Try
                    If Current_Elevation > Max_Elevation Then Max_Elevation = Current_Elevation
                    If Current_Elevation < Min_Elevation Then Min_Elevation = Current_Elevation
                    ' A failed base-surface lookup gives -1. The point is still stored with that
                    ' natural elevation, but its volumes and subgrade stay at zero.
                    If Calculated_Point.Natural_Elevation < 0 Then
                        Draw_Grid = False
                    Else
                        Draw_Grid = True
                    End If
                    If Draw_Grid = True Then
                        Calculated_Point.Design_Elevation = Current_Elevation
                        ' The natural elevation is read again at the same position, so it matches
                        ' the value checked above.
                        Calculated_Point.Natural_Elevation = Bottom_Surface.FindElevationAtXY(Unsorted_Point.X, Unsorted_Point.Y)
                        Dim CUT_DEPTH As Double
                        CUT_DEPTH = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)
                        ' Equal elevations count as fill for Is_Cut, but as cut with zero volume
                        ' in the totals below.
                        If Calculated_Point.Design_Elevation < Calculated_Point.Natural_Elevation Then
                            Is_Cut = True
                        Else
                            Is_Cut = False
                        End If


                        'REDEFINE CUT DEPTH BASED PRMITER SETTINGS
                        Cut_Trigger = False
                        Fill_Trigger = False
                        Dim Cut_Trig As Double
                        Dim Fill_Trig As Double
                        Dim std_Cut_Depth As Double
                        Dim std_Fill_Depth As Double
                        Cut_Trig = Calc_Settings.CT
                        Fill_Trig = Calc_Settings.FT
                        std_Cut_Depth = Calc_Settings.DTD
                        std_Fill_Depth = Calc_Settings.ETD
                        ' When the depth passes the trigger from Calc_Settings, a cut point sets
                        ' the subgrade DTD below the design level, and a fill point sets it ETD
                        ' below natural ground; below the trigger the subgrade is natural ground.
                        ' Example: design 98, natural 100, CT 0.5 and DTD 0.3 give a depth of 2,
                        ' which is over 0.5, so the subgrade is 97.7 and Cut_Trigger is True. Only
                        ' the trigger matching Is_Cut can be set.
                        If Is_Cut = True Then
                            If Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > Cut_Trig Then
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Design_Elevation - std_Cut_Depth
                                Cut_Trigger = True
                            Else
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                                Cut_Trigger = False
                            End If
                        Else
                            If Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > Fill_Trig Then
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation - std_Fill_Depth
                                Fill_Trigger = True
                            Else
                                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                                Fill_Trigger = False
                            End If

                        End If
                        ' A subgrade that would fall below zero is replaced by the natural
                        ' elevation.
                        If Calculated_Point.Subgrade_Elevation < 0 Then
                            Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                        End If

                        'CALCULATE THE VOLUMES
                        If Calculated_Point.Design_Elevation <= Calculated_Point.Natural_Elevation Then
                            'IF THE DESIGN ELEVATION IS BEELOW THE NATURAL GROUND...
                            Calculated_Point.Total_CUT_Volume = Math.Abs(((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))) * Calc_Settings.CFC
                        Else
                            Calculated_Point.Total_CUT_Volume = 0
                        End If
                        ' Like total cut above, total fill is cell area times the
                        ' design-to-natural depth times a factor, here CFF. With 10 by 10 spacing,
                        ' a 2 unit difference and CFC 1.1, the cut above is 100 * 2 * 1.1 = 220.
                        If Calculated_Point.Design_Elevation > Calculated_Point.Natural_Elevation Then
                            Calculated_Point.Total_FILL_Volume = Math.Abs(((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))) * Calc_Settings.CFF
                        Else
                            Calculated_Point.Total_FILL_Volume = 0
                        End If
                        ' ED and DD are form text boxes compared numerically with CUT_DEPTH, and
                        ' text that is not a number makes the comparison throw. The standard cut
                        ' volume spans from ETD below natural ground to the subgrade, and the
                        ' standard fill volume from DTD below design to the subgrade.
                        If Cut_Trigger = True Then
                            If CUT_DEPTH > ED.Text Then
                                Bottom_Elevation = Calculated_Point.Natural_Elevation - std_Fill_Depth
                                Calculated_Point.Standard_Cut_Volume = Math.Abs(((X_Spacing * Y_Spacing) * Math.Abs(Bottom_Elevation - Calculated_Point.Subgrade_Elevation))) * Calc_Settings.CFC
                            Else
                                Calculated_Point.Standard_Cut_Volume = 0
                            End If
                        End If
                        If Fill_Trigger = True Then
                            If CUT_DEPTH > DD.Text Then
                                Bottom_Elevation = Calculated_Point.Design_Elevation - std_Cut_Depth
                                Calculated_Point.Standard_Fill_Volume = Math.Abs(((X_Spacing * Y_Spacing) * Math.Abs(Bottom_Elevation - Calculated_Point.Subgrade_Elevation))) * Calc_Settings.CFF
                            Else
                                Calculated_Point.Standard_Fill_Volume = 0
                            End If
                        End If

                        ' Natural cut covers natural ground down to the subgrade. Straight cut is
                        ' set only when design is at or above natural ground, and otherwise stays
                        ' zero from the reset.
                        If Calculated_Point.Natural_Elevation >= Calculated_Point.Subgrade_Elevation Then
                            Calculated_Point.Natural_Cut_Volume = Math.Abs((((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Natural_Elevation - Calculated_Point.Subgrade_Elevation)))) * Calc_Settings.CFC
                        Else
                            Calculated_Point.Natural_Cut_Volume = 0
                        End If
                        If Calculated_Point.Design_Elevation >= Calculated_Point.Natural_Elevation Then
                            Calculated_Point.Straight_Cut_Volume = Math.Abs(((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))) * Calc_Settings.CFC
                        End If

                        ' Each point's weight is cell area times the gap between design and
                        ' subgrade. Summing X and Y times the weight, and the weight alone, lets
                        ' the centroid be found later as a weighted mean. For example, cut points
                        ' at X 0 with weight 100 and X 10 with weight 300 give Cut_X 3000 and
                        ' Total_Cut 400, so the cut centroid X is 7.5.
                        If Is_Cut = True Then
                            Cut_X = Cut_X + (XYZ.X * Math.Abs(((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))))
                            Cut_Y = Cut_Y + (XYZ.Y * Math.Abs(((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))))
                            Total_Cut = Total_Cut + Math.Abs(((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                        Else
                            Fill_X = Fill_X + (XYZ.X * Math.Abs(((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))))
                            Fill_Y = Fill_Y + (XYZ.Y * Math.Abs(((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))))
                            Total_Fill = Total_Fill + Math.Abs(((X_Spacing * Y_Spacing) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                        End If
                        ' Topsoil in cut and topsoil in fill both use DTD, each with its own
                        ' factor, CFT or FFT, and each only when its matching trigger fired.
                        If Cut_Trigger = True Then
                            Calculated_Point.Topsoil_inCUT_Volume = (X_Spacing * Y_Spacing) * std_Cut_Depth * Calc_Settings.CFT
                        Else
                            Calculated_Point.Topsoil_inCUT_Volume = 0
                        End If
                        If Fill_Trigger = True Then
                            Calculated_Point.Topsoil_inFILL_Volume = (X_Spacing * Y_Spacing) * std_Cut_Depth * Calc_Settings.FFT
                        Else
                            Calculated_Point.Topsoil_inFILL_Volume = 0
                        End If
                        ' The triggers are copied onto Calculated_Point but are not among the
                        ' fields stored in Temp_Bay_Points_Balance below.
                        If Cut_Trigger = True Then Calculated_Point.Cut_Trigger = True Else Calculated_Point.Cut_Trigger = False
                        If Fill_Trigger = True Then Calculated_Point.Fill_Trigger = True Else Calculated_Point.Fill_Trigger = False
                        ' Topsoil cut is ETD times cell area times CFT whenever either trigger
                        ' fired, and reinstatement is DTD times cell area times FFT in the same
                        ' cases. Below the trigger, a cut point's topsoil cut becomes the whole
                        ' design-to-natural depth times cell area times CFT. A fill point's
                        ' standard fill becomes that depth times cell area times CFF, so shallow
                        ' points still count.
                        If Topsoil_Yes = True Then
                            If Cut_Trigger = True Then
                                Calculated_Point.Topsoil_Cut_Volume = (X_Spacing * Y_Spacing) * std_Fill_Depth * Calc_Settings.CFT
                            Else
                                Calculated_Point.Topsoil_Cut_Volume = 0
                            End If
                            If Fill_Trigger = True Then
                                Calculated_Point.Topsoil_Cut_Volume = (X_Spacing * Y_Spacing) * std_Fill_Depth * Calc_Settings.CFT
                            ElseIf Cut_Trigger = False Then
                                Calculated_Point.Topsoil_Cut_Volume = 0
                            End If
                            If Cut_Trigger = True Or Fill_Trigger = True Then
                                Calculated_Point.Topsoil_Reinst_Volume = (X_Spacing * Y_Spacing) * std_Cut_Depth * Calc_Settings.FFT
                            End If
                            If Is_Cut = True And Cut_Trigger = False Then
                                Calculated_Point.Topsoil_Cut_Volume = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Calc_Settings.CFT
                            ElseIf Cut_Trigger = False And Fill_Trigger = False Then
                                Calculated_Point.Topsoil_Cut_Volume = 0
                            End If
                            If Not Is_Cut = True And Fill_Trigger = False Then
                                Calculated_Point.Standard_Fill_Volume = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Calc_Settings.CFF
                            ElseIf Fill_Trigger = False Then
                                Calculated_Point.Standard_Fill_Volume = 0
                            End If
                        End If
                    End If

                    ' Points skipped for a missing natural elevation also reach here, so each
                    ' point with a positive design elevation gets a record. Total_Bay_Points is
                    ' the next free index, so Temp_Bay_Points_Balance must be large enough for it,
                    ' and as a Short the count cannot pass 32767.
                    XYZ.Design_Elevation = Calculated_Point.Design_Elevation
                    XYZ.Natural_Elevation = Calculated_Point.Natural_Elevation
                    Temp_Bay_Points_Balance(Total_Bay_Points).X = XYZ.X
                    Temp_Bay_Points_Balance(Total_Bay_Points).Y = XYZ.Y
                    Temp_Bay_Points_Balance(Total_Bay_Points).Design_Elevation = XYZ.Design_Elevation
                    Temp_Bay_Points_Balance(Total_Bay_Points).Natural_Elevation = XYZ.Natural_Elevation
                    Temp_Bay_Points_Balance(Total_Bay_Points).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation
                    Temp_Bay_Points_Balance(Total_Bay_Points).Standard_Cut_Volume = Calculated_Point.Standard_Cut_Volume
                    Temp_Bay_Points_Balance(Total_Bay_Points).Standard_Fill_Volume = Calculated_Point.Standard_Fill_Volume
                    Temp_Bay_Points_Balance(Total_Bay_Points).Topsoil_Cut_Volume = Calculated_Point.Topsoil_Cut_Volume
                    Temp_Bay_Points_Balance(Total_Bay_Points).Topsoil_Reinst_Volume = Calculated_Point.Topsoil_Reinst_Volume
                    Temp_Bay_Points_Balance(Total_Bay_Points).Natural_Cut_Volume = Calculated_Point.Natural_Cut_Volume
                    Temp_Bay_Points_Balance(Total_Bay_Points).Straight_Cut_Volume = Calculated_Point.Straight_Cut_Volume
                    Temp_Bay_Points_Balance(Total_Bay_Points).Topsoil_inCUT_Volume = Calculated_Point.Topsoil_inCUT_Volume
                    Temp_Bay_Points_Balance(Total_Bay_Points).Topsoil_inFILL_Volume = Calculated_Point.Topsoil_inFILL_Volume
                    Temp_Bay_Points_Balance(Total_Bay_Points).Total_CUT_Volume = Calculated_Point.Total_CUT_Volume
                    Temp_Bay_Points_Balance(Total_Bay_Points).Total_FILL_Volume = Calculated_Point.Total_FILL_Volume
                    Total_Bay_Points = Total_Bay_Points + 1
                End If
                ' Start_Index advances for every grid point, stored or not, so it stays level with
                ' j.
                Start_Index = Start_Index + 1
            Next

        End If

        ' The bay's Total_Points is the last used index, one less than the count, so a bay with no
        ' stored points gets -1.
        Bays(bay_index).Total_Points = Total_Bay_Points - 1
        Bays(bay_index).Max_Elevation = Max_Elevation
        Bays(bay_index).Min_Elevation = Min_Elevation


        Bays(bay_index).Natural_Surface = frm_Grade_Feature_Line.Natural_Surface.Text
        ' A blank grade box is set to 0 on the form itself before it is stored.
        If frm_Grade_Feature_Line.a_Grade.Text = "" Then
            frm_Grade_Feature_Line.a_Grade.Text = 0
        End If
        Bays(bay_index).aGrade = frm_Grade_Feature_Line.a_Grade.Text


        ' Both temporary polylines are removed once the area and the grid are done.
        Bay_Polyline.Delete()
        Bay_LWN_Polyline.Delete()
        Me.Text = "Calculation Settings"

        If Global_Settings.CF_Centroid = True Then
            ' Markers from earlier runs for this surface carry the XData tag surface name plus
            ' "CF". They are deleted first, so recalculating does not stack markers. Model space is
            ' walked from the end, so deleting an entity does not shift the ones still to be read.
            For Entity_Index As Integer = ThisDrawing.ModelSpace.Count - 1 To 0 Step -1
                Entity = ThisDrawing.ModelSpace.Item(Entity_Index)
                Entity_Count = Entity.ObjectName
                If Entity_Count = "AcDbBlockReference" Then
                    Dim block_reference As AcadBlockReference = Entity

                    ' Passing an empty application name asks for all XData on the block. The value
                    ' at index 1 holds the tag string that the insertions below write.
                    block_reference.GetXData("", varXdataType, varXDataValue)
                    If IsNothing(varXDataValue) Then
                        'the block does not have xdata
                    Else
                        If varXDataValue(1) = bay_surface & "CF" Then
                            block_reference.Delete()

                        End If
                    End If
                End If
            Next
        End If
        ' With no cut weight, or a weighted X sum of exactly zero, the division is skipped, and
        ' Cut_XCoord and Cut_YCoord keep whatever values they held before this call. The same
        ' holds for fill below.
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

        ' The centroid is copied into an array that is also passed to Distance at the end, and
        ' then into Zaxis as the insertion point at Z zero.
        Deep_Cut_Block_Array(0) = Cut_XCoord
        Deep_Cut_Block_Array(1) = Cut_YCoord
        Zaxis(0) = CDbl(Deep_Cut_Block_Array(0))
        Zaxis(1) = CDbl(Deep_Cut_Block_Array(1))
        Zaxis(2) = 0

        ' Open_Global_Settings runs after the marker deletion pass, so anything it changes in
        ' Global_Settings affects only the insertions below.
        Open_Global_Settings()

        Dim Cut_Fill_Block As AcadBlockReference
        If Global_Settings.CF_Centroid = True Then
            ' The cut marker is inserted at unit scale with no rotation.
            Cut_Fill_Block = ThisDrawing.ModelSpace.InsertBlock(Zaxis, Global_Settings.Cut_Block, 1.0#, 1.0#, 1.0#, 0, System.Reflection.Missing.Value)
            ' XData group codes 1001 and 1000 pair the application name "Land Form" with the
            ' string surface name plus "CF". The deletion pass above matches this same tag, so the
            ' next run removes this marker.
            Deep_Cut_XData(0) = 1001
            Deep_Cut_XData(1) = 1000
            Top_Polyline_XData(0) = "Land Form"
            Top_Polyline_XData(1) = bay_surface & "CF"
            'OK, now that we've set-up the array, we'll add it using the SetXData method...
            Cut_Fill_Block.SetXData(Deep_Cut_XData, Top_Polyline_XData)

            Cut_Fill_Block.Layer = Global_Settings.Cut_Fill_Layers
        End If


        ' The fill centroid is placed the same way with Global_Settings.Fill_Block, and its array
        ' is the second argument to Distance, whose result is stored in Haulage_Distance.
        Deep_Fill_Block_Array(0) = Fill_XCoord
        Deep_Fill_Block_Array(1) = Fill_YCoord
        Zaxis(0) = CDbl(Deep_Fill_Block_Array(0))
        Zaxis(1) = CDbl(Deep_Fill_Block_Array(1))
        Zaxis(2) = 0
        If Global_Settings.CF_Centroid = True Then
            Cut_Fill_Block = ThisDrawing.ModelSpace.InsertBlock(Zaxis, Global_Settings.Fill_Block, 1.0#, 1.0#, 1.0#, 0, System.Reflection.Missing.Value)
            Deep_Cut_XData(0) = 1001
            Deep_Cut_XData(1) = 1000
            Top_Polyline_XData(0) = "Land Form"
            Top_Polyline_XData(1) = bay_surface & "CF"
            'OK, now that we've set-up the array, we'll add it using the SetXData method...
            Cut_Fill_Block.SetXData(Deep_Cut_XData, Top_Polyline_XData)

            Cut_Fill_Block.Layer = Global_Settings.Cut_Fill_Layers
        End If
        'LINE_TO_NEXT CUT/FILL OBJECTS


        Haulage_Distance = Distance(Deep_Cut_Block_Array, Deep_Fill_Block_Array)
    End Function


End Class
