' Builds a rectangular grid of sample points over a land surface, or walks the points of a chosen
' point group, and stores an earthwork record for each point that falls on the surface.
' Create_Grid loads the shared settings and clears grid lines that an earlier run tagged with the
' surface name. It then takes the grid bounds either from values typed on frm_Grade_Feature_Line
' or from the surface border. It walks the points in order, drawing row and column lines between
' them when Display_Grid is on, and passes each point with a positive elevation to
' Calculate_Point. Results go into the shared Temp_Bay_Points_Balance array, and
' Total_Output_Points is set to the last index filled.
Imports System
Imports System.Windows.Forms
Imports Infralution.Licensing
Imports System.Math
Imports System.Collections.Generic
Imports System.Text.RegularExpressions


Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Acad = Autodesk.AutoCAD.Interop
Imports AcadCom = Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports System.Runtime.InteropServices
Imports AeccXUiLand = Autodesk.AECC.Interop.UiLand
Imports AeccXLandLib = Autodesk.AECC.Interop.Land

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    Public WithEvents CF_Ratio As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents CF_Buffer As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Button8 As System.Windows.Forms.Button
    ''' <summary>
    ''' Label_X and Label_Y are text boxes, not labels, so they can hold editable values.
    ''' </summary>
    Public WithEvents Label_Y As System.Windows.Forms.TextBox
    Public WithEvents Label_X As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label

    ''' <summary>
    ''' Each read fetches the COM document of whichever drawing is active at that moment, so calls
    ''' made after the user switches drawings act on the new one.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As AcadDocument
        Get
            ThisDrawing = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
        End Get
    End Property


    ''' <summary>
    ''' Hides the form so the user can pick in the drawing, and shows it again once GetPoint
    ''' returns.
    ''' </summary>
    Private Sub BTN_Get_SP_Click()

        Hide()
        Dim SP As Object
        Dim SP_X_Box As Object
        Dim SP_Y_Box As Object

        ' GetPoint returns an X, Y, Z array, so index 0 is X and index 1 is Y.
        SP = ThisDrawing.Utility.GetPoint(, "Select Start Point for Grid: ")


        SP_X_Box.Text = SP(0)
        SP_Y_Box.Text = SP(1)

        Show()

    End Sub

    ''' <summary>
    ''' X_Spacing and Y_Spacing are grid steps in drawing units, bay_surface names the surface to
    ''' sample, and aPoint_Group is the index of the point group. aUSEPG switches the walk from grid
    ''' positions to the stored survey points.
    ''' </summary>
    Function Create_Grid(ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef bay_surface As String, _
                         ByRef GRotation As Short, ByRef aUSEPG As Boolean, _
                         ByRef aPoint_Group As Short)


        'This function will create a grid of points between the start and end point of the grade feature line
        'It will define the grid spacing
        'Once the points to calculate are defined it will then call the point calculation

        Dim End_fl2X As Double
        Dim End_Fl1X As Double
        Dim End_fl1Y As Double
        Dim End_fl2Y As Double
        Dim Line_Start As Double
        Dim Line_End As Double
        Dim Merge_Point_Count As Integer
        Dim New_POINT As Module1.POINT

        Dim aAcadPoint1 As AcadCom.AcadPoint

        Dim oAcadApp As AcadApplication = ThisDrawing.Application
        ' The land application is requested by its ProgID. When the call gives Nothing, the
        ' function only shows a message and does no other work.
        g_oCivilApp = oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
        Else
            ' Keep a reference to the document object.
            g_oDocument = g_oCivilApp.ActiveDocument

            Dim tempSurface As AeccXLandLib.AeccSurface
            Dim tempSurfaces As AeccXLandLib.AeccSurfaces

            'Get a reference to the surface
            tempSurfaces = g_oDocument.Surfaces
            ' The surface is looked up by name, so bay_surface must match an existing surface
            ' name.
            tempSurface = tempSurfaces.Item(bay_surface)

            Dim X_point As Double
            Dim Y_point As Double
            Dim ProfilePoints_w As Integer
            Dim ProfilePoints_h As Integer
            Dim Point_w As Double

            Dim Start_X As Double
            Dim Start_y As Double
            Dim Natural_elev As Double
            Dim P_ID As Double
            Dim tempPoint As AeccXLandLib.AeccPoint
            Dim originpoint As AeccXLandLib.AeccPoint
            Dim Allow_orign_point As Boolean

            'If the option to use the Porint Group has been selected this is done by setting aUSEPG to true and aPoint_Group to the point of the point group number
            Dim TempVALUE As Short
            Dim PointArray() As Integer
            Dim PointCount As Short

            Dim imgObj As Object
            Dim strXdata As Object

            Dim Objtype As String
            Dim OBJECTNAME As String
            Dim strLayer As Object
            Dim AcadLine1 As AcadCom.AcadLine
            Dim Polyline As Acad.Common.AcadPolyline

            Dim RS_Count As Integer
            Dim Temp_Value As Double
            Dim DspX As Double
            Dim DspY As Double
            Dim Poly_Dat() As Double
            Dim BDY_Vertex As Object
            Dim i As Double
            Dim v As Short

            Dim lineObj As AcadLine
            Dim SL_Point As Module1.POINT
            Dim ThisPoint As Module1.POINT

            Dim g_ocivspdoc As Object
            Dim likvariable As String

            Dim pointgroups As AeccXLandLib.AeccPointGroups
            Dim pointgroup As AeccXLandLib.AeccPointGroup
            Dim tempPoints As AeccXLandLib.AeccPoints

            Dim PlinePoint(14) As Double
            Dim PointArrayToAdd(2) As Double
            Dim Origin_point(2) As Double
            Dim Line_PointS2(2) As Double
            Dim MyArray(2) As Double
            Dim MyArray2(2) As Double
            Dim xdTypes(1) As Short
            Dim datXdata(1) As Object

            'The point group has already been selected
            pointgroups = g_oDocument.PointGroups
            pointgroup = pointgroups.Item(aPoint_Group) 'aPoint_Group

            tempPoints = g_oDocument.Points

            PointCount = 0

            Try
                'The list of points within the point group is entered into an array which is then looped through
                If frm_Outputs.UsePG.CheckState = CheckState.Checked Then
                    ReDim PointArray(pointgroups.Item(aPoint_Group).PointCount)

                    For i = 0 To tempPoints.Count - 1
                        If pointgroups.Item(aPoint_Group).ContainsPoint(tempPoints.Item(i).Number) Then
                            'The current point number is in the point Group
                            'Add it to the list of points in the point Group

                            PointArray(PointCount) = i
                            PointCount = PointCount + 1
                        End If
                    Next

                End If

                Dim count As Int32
                v = 0
                ' Called before any Global_Settings field is read, so Display_Grid, BDY_Layer,
                ' DG_Linetype and DG_Layer hold the loaded values.
                Open_Global_Settings()


                'This section deletes all the Grid lines
                If Module1.Global_Settings.Display_Grid = True Then
                    ' Walk model space backwards so deleting a line does not shift the indexes
                    ' still to be visited. The loop runs down to index 0, so every entry is
                    ' examined.
                    For count = ThisDrawing.ModelSpace.Count - 1 To 0 Step -1
                        ' Model space is read by position, so deleting a line only affects
                        ' positions already passed in this backward walk.
                        imgObj = ThisDrawing.ModelSpace.Item(count)
                        OBJECTNAME = CStr(imgObj.ObjectName)

                        If OBJECTNAME = "AcDbLine" Then
                            AcadLine1 = imgObj

                            ' An empty application name asks for the xdata of every application.
                            ' Entry 0 is the application name and entry 1 is the string that the
                            ' grid lines below are tagged with. Lines that carry no xdata are left
                            ' alone.
                            AcadLine1.GetXData("", strLayer, strXdata)

                            If IsNothing(strXdata) Then
                            Else
                                ' Only lines whose tag equals this surface name are removed, so
                                ' grids drawn for other surfaces survive.
                                If strXdata(1) = bay_surface Then
                                    AcadLine1.Delete()
                                End If
                            End If
                        End If
                    Next
                End If


                ' From here on, Line_Start holds the largest X, End_Fl1X the smallest X, Line_End
                ' the largest Y and End_fl1Y the smallest Y. A "1" in Defined_BDY takes them from
                ' typed text instead of the surface border.
                If frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then
                    Line_Start = frm_Grade_Feature_Line.DF2X.Text
                    End_Fl1X = frm_Grade_Feature_Line.DF1X.Text
                    Line_End = frm_Grade_Feature_Line.DF2Y.Text
                    End_fl1Y = frm_Grade_Feature_Line.DF1Y.Text
                Else
                    'Find the smallest cube (using the above info) that encompasses the entire design, including the small island
                    tempSurface.ExtractBorder(AeccXLandLib.AeccDisplayOrientation.aeccDisplayOrientationPlan)

                    Dim Border As Acad.Common.Acad3DPolyline
                    ' The border is read as the last entity in model space, right after
                    ' ExtractBorder runs. It is moved to the boundary layer from the settings.
                    Border = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
                    Border.Layer = Module1.Global_Settings.BDY_Layer

                    ' Coordinates holds X, Y, Z per vertex. For example, 4 vertices give an upper
                    ' bound of 11, so the size is 11/3*2 = 7.33, which rounds to 7 and leaves
                    ' slots 0 to 7 for the four X, Y pairs.
                    ReDim Poly_Dat(UBound(Border.Coordinates) / 3 * 2)

                    ' With 4 vertices the limit is 11/3 = 3.67, so i runs 0, 1, 2, 3 and visits
                    ' every vertex once.
                    For i = 0 To UBound(Border.Coordinates) / 3

                        BDY_Vertex = Border.Coordinate(i)

                        Poly_Dat(v) = BDY_Vertex(0)
                        Poly_Dat(v + 1) = BDY_Vertex(1)
                        v = v + 2


                        ' The first vertex seeds all four extremes, and every later vertex can
                        ' only widen them.
                        If i = 0 Then
                            Line_Start = BDY_Vertex(0)
                            End_Fl1X = BDY_Vertex(0)
                            Line_End = BDY_Vertex(1)
                            End_fl1Y = BDY_Vertex(1)
                        Else
                            If BDY_Vertex(0) > Line_Start Then Line_Start = BDY_Vertex(0)
                            If BDY_Vertex(0) < End_Fl1X Then End_Fl1X = BDY_Vertex(0)
                            If BDY_Vertex(1) > Line_End Then Line_End = BDY_Vertex(1)
                            If BDY_Vertex(1) < End_fl1Y Then End_fl1Y = BDY_Vertex(1)
                        End If
                    Next i

                    ' Only the bounds are kept; the extracted border is removed from the drawing.
                    Border.Delete()

                End If

                ' Five vertices trace the bounding rectangle at Z 0, and the fifth repeats the
                ' first to close it. The polyline is temporary and is deleted at the end and in
                ' the Catch.
                PlinePoint(0) = End_Fl1X
                PlinePoint(1) = End_fl1Y
                PlinePoint(2) = 0

                PlinePoint(3) = End_Fl1X
                PlinePoint(4) = Line_End
                PlinePoint(5) = 0

                PlinePoint(6) = Line_Start
                PlinePoint(7) = Line_End
                PlinePoint(8) = 0

                PlinePoint(9) = Line_Start
                PlinePoint(10) = End_fl1Y
                PlinePoint(11) = 0

                PlinePoint(12) = End_Fl1X
                PlinePoint(13) = End_fl1Y
                PlinePoint(14) = 0

                Polyline = ThisDrawing.ModelSpace.AddPolyline(PlinePoint)

                ' CInt rounds to the nearest integer, with halves going to even: a width of 95 at
                ' spacing 10 gives 9.5 and then 10 columns, while 85 gives 8. A spacing of 0 makes
                ' CInt overflow, and the outer Catch handles it.
                ProfilePoints_w = CInt((Line_Start - End_Fl1X) / X_Spacing)
                ProfilePoints_h = CInt((Line_End - End_fl1Y) / Y_Spacing)

                Point_w = (ProfilePoints_w) * (ProfilePoints_h)

                Dim Point_array() As Object
                ' The ten extra slots leave room for the write at Spt + 1 on the last pass.
                ReDim Point_array((CInt(Point_w + 10)))

                Start_X = End_Fl1X
                Start_y = End_fl1Y

                Dim p_X As Short
                Dim p_Y As Short
                p_X = 1
                p_Y = 1

                Allow_orign_point = True

                ' In point-group mode the point total comes from the group, but the walk below
                ' runs over every point in the drawing and skips the ones outside the group.
                If aUSEPG = True Then
                    Point_w = pointgroups.Item(aPoint_Group).PointCount
                Else
                    Point_w = Point_w
                End If

                Dim tempcount As Integer

                tempcount = 1
                Dim Spt As Integer

                'The points in the point group are entered into the array
                'Then, as the points are looped through the point earthwork information can then be updated

                Dim km As Int32

                ' Spt starts at -1 so the first pass uses index 0. If km is -1, as when the bounds
                ' give zero columns or rows, the While loop never runs.
                Spt = -1
                Dim Point_Exists As Boolean
                Point_Exists = True

                If Allow_orign_point = True Then
                    If aUSEPG = True Then
                        km = tempPoints.Count - 1

                        ReDim Point_array((tempPoints.Count + 10))

                    Else
                        km = CInt(Point_w) - 1
                    End If


                    While Spt <> km
                        Point_Exists = True
                        Spt = Spt + 1
                        If aUSEPG = True Then
                            If pointgroups.Item(aPoint_Group).ContainsPoint(tempPoints.Item(Spt).Number) Then

                                ' Easting goes to Spt and Northing to Spt + 1, and the next pass
                                ' overwrites Spt + 1. The pair is therefore only valid within this
                                ' pass, which reads it back further down.
                                Point_array(Spt) = tempPoints.Item(Spt).Easting
                                Point_array(Spt + 1) = tempPoints.Item(Spt).Northing
                                tempcount = tempcount + 1
                            Else

                                ' A point outside the group skips the rest of the pass, including
                                ' the column counter, so grid lines only advance for group
                                ' members.
                                Point_Exists = False

                            End If
                        Else
                            Point_array(Spt) = Start_X
                            Point_array(Spt + 1) = Start_y
                        End If

                        If Point_Exists = True Then
                            ' The grid cursor moves on before the current point is used.
                            ' Point_array still holds the position from before the move, and the
                            ' line tests below see the moved cursor.
                            Start_X = Start_X + X_Spacing
                            p_X = p_X + 1

                            ' When the column count passes ProfilePoints_w, the cursor returns to
                            ' the smallest X on the next row. A row line is then drawn half a step
                            ' below that row, across the full width.
                            If p_X > ProfilePoints_w Then
                                p_X = 1
                                Start_y = Start_y + Y_Spacing
                                Start_X = End_Fl1X

                                'draw the row line
                                If Start_y >= End_fl1Y And Start_y <= Line_End Then
                                    If Module1.Global_Settings.Display_Grid = True Then
                                        MyArray(0) = End_Fl1X
                                        MyArray(1) = (Start_y - Y_Spacing / 2)
                                        MyArray(2) = 0
                                        MyArray2(0) = Line_Start
                                        MyArray2(1) = (Start_y - Y_Spacing / 2)
                                        MyArray2(2) = 0
                                        lineObj = ThisDrawing.ModelSpace.AddLine(MyArray, MyArray2)

                                        ' Code 1001 carries the application name and 1000 a
                                        ' string. Setting the string to bay_surface is what lets
                                        ' the clean-up step at the start of a later run find and
                                        ' delete these lines.
                                        xdTypes(0) = 1001
                                        xdTypes(1) = 1000
                                        datXdata(0) = "Land Form"
                                        datXdata(1) = bay_surface

                                        lineObj.SetXData(xdTypes, datXdata)

                                        lineObj.Linetype = Global_Settings.DG_Linetype
                                        lineObj.Layer = Global_Settings.DG_Layer
                                    End If
                                End If
                            End If

                            PointArrayToAdd(0) = Point_array(Spt)
                            PointArrayToAdd(1) = Point_array(Spt + 1)
                            PointArrayToAdd(2) = 0

                            New_POINT.X = PointArrayToAdd(0)
                            New_POINT.Y = PointArrayToAdd(1)

                            ' Column lines are drawn only while the cursor is still on the first
                            ' row. For 3 columns at spacing 10 from X 0, lines land at X 5 and 15,
                            ' and after the third point the cursor has already wrapped, so no line
                            ' is added there.
                            If Start_y = End_fl1Y And Start_X >= End_Fl1X And Start_X <= Line_Start Then
                                If Module1.Global_Settings.Display_Grid = True Then
                                    MyArray(0) = Start_X - X_Spacing / 2
                                    MyArray(1) = (Start_y - Y_Spacing / 2)
                                    MyArray(2) = 0

                                    MyArray2(0) = Start_X - X_Spacing / 2
                                    MyArray2(1) = Line_End - Y_Spacing / 2
                                    MyArray2(2) = 0
                                    lineObj = ThisDrawing.ModelSpace.AddLine(MyArray, MyArray2)


                                    xdTypes(0) = 1001
                                    xdTypes(1) = 1000

                                    datXdata(0) = "Land Form"
                                    datXdata(1) = bay_surface

                                    lineObj.SetXData(xdTypes, datXdata)
                                    lineObj.Linetype = Global_Settings.DG_Linetype
                                    lineObj.Layer = Global_Settings.DG_Layer

                                End If

                            End If

                            ' Until the first point is stored, the point passed to Calculate_Point
                            ' is offset by 0.1 in X and Y. The surface lookup below uses the
                            ' shifted point too.
                            If Merge_Point_Count = 0 Then
                                ' The 0.1 shift applies to every candidate until one point has
                                ' been stored. If the first candidate misses the surface, the next
                                ' one is shifted too.
                                New_POINT.X = PointArrayToAdd(0) + 0.1
                                New_POINT.Y = PointArrayToAdd(1) + 0.1
                            End If
                            'Check that the point is inside the design


                            Try
                                ' A failed lookup, such as a point off the surface, becomes -1 so
                                ' the test below drops it.
                                Natural_elev = tempSurface.FindElevationAtXY(New_POINT.X, New_POINT.Y)
                            Catch ex As System.Exception
                                Natural_elev = -1
                            End Try


                            ' Only elevations above zero are kept, so surface points at or below
                            ' zero are treated like misses.
                            If Natural_elev > 0 Then

                                ' The lookup is repeated with the same coordinates and gives the
                                ' value already known to be positive.
                                Natural_elev = tempSurface.FindElevationAtXY(New_POINT.X, New_POINT.Y)

                                'calculate the point
                                likvariable = Calculate_Point(New_POINT, bay_surface, Natural_Surface.Text, X_Spacing, Y_Spacing, Natural_elev, True, 0, 0)
                                ' Design_Elevation takes the elevation found on bay_surface. The
                                ' natural elevation and the volumes are read from Calculated_Point
                                ' after the call.
                                New_POINT.Design_Elevation = Natural_elev

                                New_POINT.Natural_Elevation = Calculated_Point.Natural_Elevation

                                ' The array is not resized here, so it must already have an entry
                                ' for each point kept. Merge_Point_Count moves only when a point
                                ' is stored.
                                Temp_Bay_Points_Balance(Merge_Point_Count).X = New_POINT.X
                                Temp_Bay_Points_Balance(Merge_Point_Count).Y = New_POINT.Y
                                Temp_Bay_Points_Balance(Merge_Point_Count).Natural_Elevation = New_POINT.Natural_Elevation
                                Temp_Bay_Points_Balance(Merge_Point_Count).Design_Elevation = New_POINT.Design_Elevation
                                Temp_Bay_Points_Balance(Merge_Point_Count).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation
                                Temp_Bay_Points_Balance(Merge_Point_Count).Topsoil_Reinst_Volume = Calculated_Point.Topsoil_Reinst_Volume
                                Temp_Bay_Points_Balance(Merge_Point_Count).Topsoil_Cut_Volume = Calculated_Point.Topsoil_Cut_Volume
                                Temp_Bay_Points_Balance(Merge_Point_Count).Standard_Cut_Volume = Calculated_Point.Standard_Cut_Volume
                                Temp_Bay_Points_Balance(Merge_Point_Count).Standard_Fill_Volume = Calculated_Point.Standard_Fill_Volume
                                Temp_Bay_Points_Balance(Merge_Point_Count).Topsoil_inCUT_Volume = Calculated_Point.Topsoil_inCUT_Volume
                                Temp_Bay_Points_Balance(Merge_Point_Count).Topsoil_inFILL_Volume = Calculated_Point.Topsoil_inFILL_Volume
                                Temp_Bay_Points_Balance(Merge_Point_Count).Total_CUT_Volume = Calculated_Point.Total_CUT_Volume
                                Temp_Bay_Points_Balance(Merge_Point_Count).Total_FILL_Volume = Calculated_Point.Total_FILL_Volume
                                Temp_Bay_Points_Balance(Merge_Point_Count).Natural_Cut_Volume = Calculated_Point.Natural_Cut_Volume
                                Temp_Bay_Points_Balance(Merge_Point_Count).Cut_Trigger = Calculated_Point.Cut_Trigger
                                Temp_Bay_Points_Balance(Merge_Point_Count).Fill_Trigger = Calculated_Point.Fill_Trigger
                                Merge_Point_Count = Merge_Point_Count + 1
                            End If
                        End If
                    End While
                End If

                ' Total_Output_Points is the last index filled, and -1 when no point was kept.
                Total_Output_Points = Merge_Point_Count - 1

                Polyline.Delete()
                Polyline = Nothing

            Catch exc As System.Exception
                ' An exception ends the walk early. The temporary polyline is removed, and the
                ' message is passed to Add_Event.
                If Polyline IsNot Nothing Then Polyline.Delete()
                ' Points stored before the failure stay in Temp_Bay_Points_Balance, and the count
                ' reflects them.
                Total_Output_Points = Merge_Point_Count - 1
                frm_Grade_Feature_Line.Add_Event(exc.Message)
            End Try
        End If

    End Function


End Class
