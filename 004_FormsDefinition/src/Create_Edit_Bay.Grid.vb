' Builds a grid of sample points over a land surface, or takes the points of a chosen point group,
' and stores each point's elevations and volume figures in the shared Temp_Bay_Points_Balance
' array. Create_Grid finds the bounds in one of two ways: it reads corner values from
' frm_Grade_Feature_Line, or it extracts the surface border into a temporary polyline. It then
' visits the points in row order and can draw grid lines tagged with extended data. Those tags let
' the next run find and delete the lines. Shared state includes g_oCivilApp, g_oDocument,
' Global_Settings, Calculated_Point and Total_Output_Points, and Open_Global_Settings must run
' before Global_Settings is read.
Imports System.Math
Imports Autodesk
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    Public WithEvents CF_Ratio As TextBox
    Public WithEvents Label1 As Label
    Public WithEvents CF_Buffer As TextBox
    Public WithEvents Label3 As Label
    Public WithEvents GroupBox1 As GroupBox
    Public WithEvents Button8 As Button
    Public WithEvents Label_Y As TextBox
    Public WithEvents Label_X As TextBox
    Public WithEvents Label5 As Label
    Public WithEvents Label4 As Label

    Public WithEvents Fill_Trigger As TextBox
    ''' <summary>
    ''' Create_Grid passes the text of this combo box to Calculate_Point as the natural surface
    ''' name.
    ''' </summary>
    Public WithEvents Natural_Surface As ComboBox


    Private ReadOnly Property ThisDrawing() As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            ' Converts the active managed document to its COM AcadDocument on every access, so
            ' each call works on whichever drawing is active at that moment.
            Return CType(Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument), Autodesk.AutoCAD.Interop.AcadDocument)
        End Get
    End Property

    ''' <summary>
    ''' Hides the form so the user can pick a point in the drawing with GetPoint, then shows the
    ''' form again; the picked point comes back as an array of X, Y and Z.
    ''' </summary>
    Private Sub BTN_Get_SP_Click()


        Me.Hide()
        Dim PT1 As Object
        Dim PT2 As Object
        Dim PT As Object
        'Hide to return MDI-focus
        PT = ThisDrawing.Utility.GetPoint(, "Select Start Point for Grid: ")


        'Set text to tell us the value.
        PT1 = Nothing
        PT1.Text = PT(0)
        PT2.Text = PT(1)
        Me.Show()

    End Sub




    ''' <summary>
    ''' Samples the surface named bay_surface at X_Spacing by Y_Spacing steps over the bounding
    ''' rectangle, or at each member of point group aPoint_Group when aUSEPG is True. Every point
    ''' with a positive elevation is appended to Temp_Bay_Points_Balance, and Total_Output_Points is
    ''' set to the index of the last point stored. Errors raised inside the Try are reported through
    ''' Add_Event and are not rethrown.
    ''' </summary>
    Public Function Create_Grid(ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef bay_surface As String, ByRef GRotation As Short, ByRef aUSEPG As Boolean, ByRef aPoint_Group As Short)
        Dim App As AcadApplication = ThisDrawing.Application

        ' The result is checked for Nothing below before any surface or point collection is used.
        g_oCivilApp = App.GetInterfaceObject("AeccXUiLand.AeccApplication.12.0")

        Dim g_oSurfaces As AECC.Interop.Land.AeccSurfaces
        Dim g_oSurface As AECC.Interop.Land.AeccSurface
        Dim StartX, StartY As Double
        Dim PL3 As Acad3DPolyline
        Dim PL1 As Object
        Dim MaxY As Double
        Dim MinY As Double
        Dim MaxX As Double
        Dim MinX As Double
        Dim newline_vertices() As Double
        Dim BayBorderPolyline As AcadPolyline
        Dim I As Double
        Dim Horizontal_Grid_Points, Vertical_Grid_Points As Integer
        Dim COUNTER1, COUNTER2 As Short
        Dim TOTAL_PTS As Double
        Dim SCAN As Boolean
        Dim VAR As String
        Dim Bay_Point As Integer
        Dim end_point As Double
        Dim H_COUNTER As Short
        Dim POINT1 As POINT
        Dim ARROWLINE, EXISTING_LINE As AcadLine
        Dim XData_Out, XType_Out, Entity_Item As Object
        Dim vartyp As String
        Dim GP1 As AECC.Interop.Land.AeccPointGroup
        Dim GPS1 As AECC.Interop.Land.AeccPointGroups
        Dim pts As AECC.Interop.Land.AeccPoints
        Dim Point_array() As Integer
        Dim Point_group_count As Short
        Dim BayPoints() As Object
        Dim VERTICAL_LOOP, I1_DONE, SCAN_COUNT As Integer

        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.12.0, exit.")
            Exit Function
        End If

        g_oDocument = g_oCivilApp.ActiveDocument
        g_oSurfaces = g_oDocument.Surfaces
        ' The surface lookup runs before the Try block, so a failure here reaches the caller
        ' rather than Add_Event.
        g_oSurface = g_oSurfaces.Item(bay_surface)

        ' Holds five 3D vertices in 15 doubles: the four corners of the bounding rectangle, with
        ' the first corner repeated to close it.
        Dim ArrayX(14) As Double ' All X and Y for Bay Boundary
        Dim POINTSSS(2) As Double
        Dim Temp_Point1(2) As Double
        Dim Temp_Point2(2) As Double
        Dim Line_Start(2) As Double
        Dim Line_End(2) As Double
        ' Group code 1001 carries the application name and 1000 a string; grid lines are written
        ' with this pair and matched by it later.
        Dim XDataType(1) As Short
        Dim XDataValue(1) As Object

        GPS1 = g_oDocument.PointGroups
        GP1 = GPS1.Item(aPoint_Group)
        pts = g_oDocument.Points
        Point_group_count = 0

        Try
            Dim Avail_X As Boolean

            ' Reads the UsePG checkbox on frm_Outputs rather than the aUSEPG argument, and
            ' collects the drawing index of each point that belongs to the group.
            If frm_Outputs.UsePG.CheckState = CheckState.Checked Then
                ReDim Point_array(GPS1.Item(aPoint_Group).PointCount)
                For I = 0 To pts.Count - 1
                    If GPS1.Item(aPoint_Group).ContainsPoint(pts.Item(I).Number) = True Then
                        Point_array(Point_group_count) = I
                        Point_group_count = Point_group_count + 1
                    End If
                Next
            End If

            H_COUNTER = 0
            Open_Global_Settings()

            ' Clears grid lines from an earlier run for the same surface, so regenerating does not
            ' stack duplicates. XData_Out(1) is the string written after the "Land Form"
            ' application name.
            If Global_Settings.Display_Grid = True Then
                ' Walks backward so that deleting an entity does not shift the indices still to be
                ' visited.
                For Entity_Index As Integer = ThisDrawing.ModelSpace.Count - 1 To 0 Step -1
                    Entity_Item = ThisDrawing.ModelSpace.Item(Entity_Index)
                    vartyp = Entity_Item.ObjectName
                    If vartyp = "AcDbLine" Then
                        EXISTING_LINE = Entity_Item
                        EXISTING_LINE.GetXData("", XType_Out, XData_Out)
                        If Not IsNothing(XData_Out) Then
                            If XData_Out(1) = bay_surface Then EXISTING_LINE.Delete()
                        End If
                    End If
                Next
            End If

            ' A value of "1" means the user gave the corners: DF1 is the minimum corner and DF2
            ' the maximum. Any other value derives the bounds from the surface border.
            If frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then
                MaxX = CDbl(frm_Grade_Feature_Line.DF2X.Text)
                MinX = CDbl(frm_Grade_Feature_Line.DF1X.Text)
                MaxY = CDbl(frm_Grade_Feature_Line.DF2Y.Text)
                MinY = CDbl(frm_Grade_Feature_Line.DF1Y.Text)
            Else
                g_oSurface.ExtractBorder(AECC.Interop.Land.AeccDisplayOrientation.aeccDisplayOrientationPlan)
                ' Depends on ExtractBorder appending its polyline as the last model-space entity.
                PL3 = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
                PL3.Layer = Global_Settings.BDY_Layer

                ' Coordinates is a flat list of X, Y, Z values. For 4 vertices, UBound is 11 and
                ' 11/3*2 ≈ 7.33 converts to 7, which gives 8 slots, or 4 X,Y pairs. The loop runs
                ' for I = 0 to 3, since 11/3 ≈ 3.67.
                ReDim newline_vertices(UBound(PL3.Coordinates, 1) / 3 * 2)

                'Loop around polyline searching for max and minimum points for the natural surface
                For I = 0 To UBound(PL3.Coordinates, 1) / 3
                    PL1 = PL3.Coordinate(I)
                    newline_vertices(H_COUNTER) = PL1(0)
                    newline_vertices(H_COUNTER + 1) = PL1(1)
                    H_COUNTER = H_COUNTER + 2

                    If I = 0 Then
                        MaxX = PL1(0)
                        MinX = PL1(0)
                        MaxY = PL1(1)
                        MinY = PL1(1)
                    Else
                        If PL1(0) > MaxX Then MaxX = PL1(0)
                        If PL1(0) < MinX Then MinX = PL1(0)
                        If PL1(1) > MaxY Then MaxY = PL1(1)
                        If PL1(1) < MinY Then MinY = PL1(1)
                    End If
                Next

                ' The extracted border is only needed for its extents, so it is removed straight
                ' away.
                PL3.Delete()
            End If

            ' Create Outlining Polyline
            ArrayX(0) = MinX
            ArrayX(1) = MinY
            ArrayX(2) = 0
            ArrayX(3) = MinX
            ArrayX(4) = MaxY
            ArrayX(5) = 0
            ArrayX(6) = MaxX
            ArrayX(7) = MaxY
            ArrayX(8) = 0
            ArrayX(9) = MaxX
            ArrayX(10) = MinY
            ArrayX(11) = 0
            ArrayX(12) = MinX
            ArrayX(13) = MinY
            ArrayX(14) = 0

            ' A temporary outline of the sample area, deleted in the Finally block whether or not
            ' the run succeeds.
            BayBorderPolyline = ThisDrawing.ModelSpace.AddPolyline(ArrayX)

            'Calculate number of points within grid
            Horizontal_Grid_Points = CInt((MaxX - MinX) / X_Spacing)
            Vertical_Grid_Points = CInt((MaxY - MinY) / Y_Spacing)
            TOTAL_PTS = Horizontal_Grid_Points * Vertical_Grid_Points

            ReDim BayPoints(TOTAL_PTS + 10)

            StartX = MinX
            StartY = MinY


            COUNTER1 = 1
            COUNTER2 = 1
            SCAN = True

            ' In point-group mode the count becomes the group's size, but the loop bound below is
            ' set from the whole drawing's point count.
            If aUSEPG = True Then
                TOTAL_PTS = GPS1.Item(aPoint_Group).PointCount
            Else
                TOTAL_PTS = TOTAL_PTS
            End If

            I1_DONE = 1

            SCAN_COUNT = -1
            Avail_X = True
            If SCAN = True Then

                If aUSEPG = True Then
                    ' Point-group mode visits every point in the drawing and filters by
                    ' membership, so BayPoints is resized to match that count.
                    VERTICAL_LOOP = pts.Count - 1
                    ReDim BayPoints(pts.Count + 10)
                Else
                    ' The loop runs VERTICAL_LOOP + 1 times because SCAN_COUNT starts at -1 and is
                    ' checked after incrementing. 50 grid points give 50 passes.
                    VERTICAL_LOOP = CInt(TOTAL_PTS) - 1
                End If

                Do Until SCAN_COUNT = VERTICAL_LOOP  ' SCAN FOR END OF POINTS

                    Avail_X = True
                    SCAN_COUNT = SCAN_COUNT + 1

                    If aUSEPG = True Then
                        ' Points outside the group set Avail_X to False, which skips the recording
                        ' step and leaves the grid counters unchanged for that pass.
                        If GPS1.Item(aPoint_Group).ContainsPoint(pts.Item(SCAN_COUNT).Number) = True Then
                            BayPoints(SCAN_COUNT) = pts.Item(SCAN_COUNT).Easting
                            BayPoints(SCAN_COUNT + 1) = pts.Item(SCAN_COUNT).Northing
                            I1_DONE = I1_DONE + 1
                        Else
                            Avail_X = False
                        End If
                    Else
                        ' X and Y go into slots SCAN_COUNT and SCAN_COUNT + 1 and are read back
                        ' below in the same pass, before the next pass writes its X into
                        ' SCAN_COUNT + 1.
                        BayPoints(SCAN_COUNT) = StartX
                        BayPoints(SCAN_COUNT + 1) = StartY
                    End If

                    If Avail_X = True Then
                        ' StartX moves ahead before the stored point is read, so the code further
                        ' down sees the position of the next point, not the current one.
                        StartX = StartX + X_Spacing
                        COUNTER1 = COUNTER1 + 1

                        'Change the rows
                        If COUNTER1 > Horizontal_Grid_Points Then
                            COUNTER1 = 1
                            StartY = StartY + Y_Spacing
                            StartX = MinX

                            'DRAW GRID LINE ON THE GRID
                            If StartY >= MinY And StartY <= MaxY Then
                                If Global_Settings.Display_Grid = True Then
                                    Line_Start(0) = MinX
                                    Line_Start(1) = StartY - (Y_Spacing / 2)
                                    Line_Start(2) = 0

                                    Line_End(0) = MaxX
                                    Line_End(1) = StartY - (Y_Spacing / 2)
                                    Line_End(2) = 0

                                    ARROWLINE = ThisDrawing.ModelSpace.AddLine(Line_Start, Line_End)
                                    XDataType(0) = 1001
                                    XDataType(1) = 1000
                                    XDataValue(0) = "Land Form"
                                    XDataValue(1) = bay_surface
                                    ARROWLINE.SetXData(XDataType, XDataValue)
                                    ARROWLINE.Linetype = Global_Settings.DG_Linetype
                                    ARROWLINE.Layer = Global_Settings.DG_Layer
                                End If
                            End If
                        End If

                        'Record the point which has been obtained and put elevations into place.
                        POINTSSS(0) = BayPoints(SCAN_COUNT)
                        POINTSSS(1) = BayPoints(SCAN_COUNT + 1)
                        POINTSSS(2) = 0

                        POINT1.X = CSng(POINTSSS(0))
                        POINT1.Y = CSng(POINTSSS(1))

                        ' Vertical lines are drawn only while still on the first row. StartX has
                        ' already advanced, so the line lies half a spacing right of the point
                        ' just stored. On the pass that wraps to a new row, StartY has already
                        ' moved, so no vertical line is drawn.
                        If StartY = MinY And StartX >= MinX And StartX <= MaxX Then
                            If Global_Settings.Display_Grid = True Then
                                Line_Start(0) = StartX - (X_Spacing / 2)
                                Line_Start(1) = StartY - (Y_Spacing / 2)
                                Line_Start(2) = 0

                                Line_End(0) = StartX - (X_Spacing / 2)
                                Line_End(1) = MaxY - (Y_Spacing / 2)
                                Line_End(2) = 0

                                ARROWLINE = ThisDrawing.ModelSpace.AddLine(Line_Start, Line_End)
                                XDataType(0) = 1001
                                XDataType(1) = 1000
                                XDataValue(0) = "Land Form"
                                XDataValue(1) = bay_surface
                                ARROWLINE.SetXData(XDataType, XDataValue)
                                ARROWLINE.Linetype = Global_Settings.DG_Linetype
                                ARROWLINE.Layer = Global_Settings.DG_Layer
                            End If
                        End If

                        ' Only the first stored point is shifted by 0.1. The elevation lookup
                        ' uses the shifted point too.
                        If Bay_Point = 0 Then
                            POINT1.X = CSng(POINTSSS(0) + 0.1)
                            POINT1.Y = CSng(POINTSSS(1) + 0.1)
                        End If

                        'FIND elevation at the bays X and Y coordinates.
                        Try
                            end_point = g_oSurface.FindElevationAtXY(POINT1.X, POINT1.Y)
                        Catch ex As Exception
                            end_point = -1
                        End Try

                        If end_point > 0 Then
                            end_point = g_oSurface.FindElevationAtXY(POINT1.X, POINT1.Y)
                            ' The parentheses around Natural_Surface.Text pass a copy.
                            ' Calculate_Point's results are read from the shared Calculated_Point
                            ' straight after the call.
                            VAR = Calculate_Point(POINT1, bay_surface, (Natural_Surface.Text), X_Spacing, Y_Spacing, end_point, True, 0, 0)
                            POINT1.Design_Elevation = end_point
                            POINT1.Natural_Elevation = Calculated_Point.Natural_Elevation

                            ' Bay_Point counts only accepted points, so the array has no gaps even
                            ' when grid or group points are skipped.
                            Temp_Bay_Points_Balance(Bay_Point).X = POINT1.X
                            Temp_Bay_Points_Balance(Bay_Point).Y = POINT1.Y
                            Temp_Bay_Points_Balance(Bay_Point).Natural_Elevation = POINT1.Natural_Elevation
                            Temp_Bay_Points_Balance(Bay_Point).Design_Elevation = POINT1.Design_Elevation
                            Temp_Bay_Points_Balance(Bay_Point).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation
                            Temp_Bay_Points_Balance(Bay_Point).Topsoil_Reinst_Volume = Calculated_Point.Topsoil_Reinst_Volume
                            Temp_Bay_Points_Balance(Bay_Point).Topsoil_Cut_Volume = Calculated_Point.Topsoil_Cut_Volume
                            Temp_Bay_Points_Balance(Bay_Point).Standard_Cut_Volume = Calculated_Point.Standard_Cut_Volume
                            Temp_Bay_Points_Balance(Bay_Point).Standard_Fill_Volume = Calculated_Point.Standard_Fill_Volume
                            Temp_Bay_Points_Balance(Bay_Point).Topsoil_inCUT_Volume = Calculated_Point.Topsoil_inCUT_Volume
                            Temp_Bay_Points_Balance(Bay_Point).Topsoil_inFILL_Volume = Calculated_Point.Topsoil_inFILL_Volume
                            Temp_Bay_Points_Balance(Bay_Point).Total_CUT_Volume = Calculated_Point.Total_CUT_Volume
                            Temp_Bay_Points_Balance(Bay_Point).Total_FILL_Volume = Calculated_Point.Total_FILL_Volume
                            Temp_Bay_Points_Balance(Bay_Point).Natural_Cut_Volume = Calculated_Point.Natural_Cut_Volume
                            Temp_Bay_Points_Balance(Bay_Point).Cut_Trigger = Calculated_Point.Cut_Trigger
                            Temp_Bay_Points_Balance(Bay_Point).Fill_Trigger = Calculated_Point.Fill_Trigger

                            Bay_Point = Bay_Point + 1
                        End If

                    End If
                Loop

            End If
            ' Holds the index of the last stored point rather than a count; it is -1 when no point
            ' was accepted.
            Total_Output_Points = Bay_Point - 1

        Catch ex As Exception
            frm_Grade_Feature_Line.Add_Event(ex.Message)
        Finally
            ' Runs on success and on failure, so the temporary rectangle never stays in the
            ' drawing. It is Nothing if the failure happened before the rectangle was drawn.
            If BayBorderPolyline IsNot Nothing Then BayBorderPolyline.Delete()
        End Try


    End Function



End Class
