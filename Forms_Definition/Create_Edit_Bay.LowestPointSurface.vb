' Builds a lowest-elevation point set for a bay and passes it on to Build_Lowest_Surface. The
' extent comes from the border of the surface named in Surface_Extents, or from a lightweight
' polyline the user picks. A grid, or the vertices of the listed surfaces, is sampled inside that
' extent. At each sample the lowest positive elevation among the reference surface and the
' surfaces in Surfaces_Added_List is kept in Module1.Temp_Bay_Points. The kept points are then
' written to an .xyz file in a "<drawing>-SL" folder. The globals g_oCivilApp and g_oDocument and
' the cut/fill totals are set or reset here, and errors are suppressed from early on.
Partial Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' X_Spacing and Y_Spacing are the grid steps in drawing units. The return value is never
    ''' assigned, so callers get Nothing.
    ''' </summary>
    Public Function Lowest_Point_Surface(ByRef X_Spacing As Double, ByRef Y_Spacing As Double) As Object
        Dim oForm As Object = Me
        Dim oAcad As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
        g_oCivilApp = oAcad.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        Dim oSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim oSurface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim Counter As Double
        Dim oSurface2 As Autodesk.AECC.Interop.Land.AeccSurface
        Dim Grid_X, Grid_Y As Double
        Dim oBorder As Autodesk.AutoCAD.Interop.Common.Acad3DPolyline
        Dim Vertex As Object
        Dim Max_Y, Min_Y, Max_X, Min_X As Double
        Dim oRect As Autodesk.AutoCAD.Interop.Common.AcadPolyline
        Dim oLWPoly As Autodesk.AutoCAD.Interop.Common.AcadLWPolyline
        Dim Cols, Rows, Col, Row As Integer
        Dim Total_Points As Double
        Dim Border_Coords() As Double
        Dim Continue_Process, Use_Point As Boolean
        Dim Index As Integer
        Dim Answer As String
        Dim Pnt As Module1.POINT
        Dim Bay_Count As Integer
        Dim Str_Temp As String
        Dim Percent As Integer
        Dim Elev As Double
        Dim Pos As Integer
        Dim First_Pass As Boolean
        Dim Max_Elev, Min_Elev As Double
        Dim Surf_No As Integer
        Dim Lowest_Elev, Surf_Elev As Double
        Dim oPicked As Autodesk.AutoCAD.Interop.Common.AcadObject
        Dim Surf_Points As Object
        Dim Point_No, Coord_Index, Point_Count As Integer
        Dim File_X, File_Y, File_Z As Double
        Dim Drawing_Name, Folder As String

        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.", MsgBoxStyle.OkOnly)
            Exit Function
        End If
        g_oDocument = g_oCivilApp.ActiveDocument
        oSurfaces = g_oDocument.Surfaces
        ' The reference surface gives the working extent. It is looked up again at every sample
        ' point because oSurface is reused for other surfaces below.
        oSurface = oSurfaces(oForm.Surface_Extents.Text)

        Dim Rect_Points(14) As Double
        Dim Pt(2) As Double
        Dim Pt2(2) As Double
        Dim Pick_Point(2) As Double
        Dim Temp_Array1(1) As Object
        Dim Temp_Array2(1) As Object

        First_Pass = True
        Index = 0
        Max_Elev = 0
        Min_Elev = 10000

        ' From here on a failing call does not stop the method. Err.Number and the sentinel
        ' elevations are the only signs that something went wrong.
        On Error Resume Next

        ' Clears the shared cut and fill accumulators so that totals from an earlier run do not
        ' carry over.
        Cut_X = 0
        Cut_Y = 0
        Fill_X = 0
        Fill_Y = 0
        Total_Cut = 0
        Total_Fill = 0
        Bay_Count = 0
        Str_Temp = ""

        ' ExtractBorder adds a 3D polyline to model space. The next line assumes it is the last
        ' item and takes Count - 1. Border_OK records whether both steps succeeded, so the cleanup
        ' below only deletes a border that exists.
        oSurface.ExtractBorder(Autodesk.AECC.Interop.Land.AeccDisplayOrientation.aeccDisplayOrientationPlan)
        oBorder = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
        oBorder.Layer = Module1.Global_Settings.BDY_Layer
        Dim Border_OK As Boolean = (Err.Number = 0)

        ' The form is hidden so the user can pick in the drawing. A picked entity that is not a
        ' lightweight polyline fails the assignment and sets Err.
        If oForm.O2.Value = True Then
            oForm.Hide()
            ThisDrawing.Utility.GetEntity(oPicked, Pick_Point, "Select Polyline")
            oLWPoly = oPicked
        End If

        ' An error from the border extraction, the layer change or the pick cancels the run. The
        ' temporary border is removed and the form comes back.
        If Err.Number <> 0 Then
            Err.Clear()
            If Border_OK Then oBorder.Delete()
            If oForm.O2.Value = True Then oForm.Show()
            Exit Function
        End If

        ' 3D polyline coordinates are flat X,Y,Z triples. With 4 vertices, UBound is 11 and 11/3 =
        ' 3.67. ReDim rounds 7.33 to 7, which gives 8 slots for 4 XY pairs. The Double loop
        ' counter runs 0 to 3 and tracks the bounding box as it goes.
        ReDim Border_Coords(UBound(oBorder.Coordinates, 1) / 3 * 2)
        For Counter = 0 To UBound(oBorder.Coordinates, 1) / 3
            Vertex = oBorder.Coordinate(Counter)
            Border_Coords(Index) = Vertex(0)
            Border_Coords(Index + 1) = Vertex(1)
            Index = Index + 2
            If Counter = 0 Then
                Max_X = Vertex(0)
                Min_X = Vertex(0)
                Max_Y = Vertex(1)
                Min_Y = Vertex(1)
            Else
                If Vertex(0) > Max_X Then
                    Max_X = Vertex(0)
                End If
                If Vertex(0) < Min_X Then
                    Min_X = Vertex(0)
                End If
                If Vertex(1) > Max_Y Then
                    Max_Y = Vertex(1)
                End If
                If Vertex(1) < Min_Y Then
                    Min_Y = Vertex(1)
                End If
            End If
        Next
        ' The border is only needed for its extents, so it is deleted once they are read.
        oBorder.Delete()

        Index = 0
        ' When O1 is off, the picked polyline's extents replace the border's. Its coordinates are
        ' X,Y pairs, so 4 vertices give UBound 7, 7/2 = 3.5, a size of 7 and a loop of 0 to 3.
        If oForm.O1.Value = False Then
            ReDim Border_Coords(UBound(oLWPoly.Coordinates, 1) / 2 * 2)
            For Counter = 0 To UBound(oLWPoly.Coordinates, 1) / 2
                Vertex = oLWPoly.Coordinate(Counter)
                Border_Coords(Index) = Vertex(0)
                Border_Coords(Index + 1) = Vertex(1)
                Index = Index + 2
                If Counter = 0 Then
                    Max_X = Vertex(0)
                    Min_X = Vertex(0)
                    Max_Y = Vertex(1)
                    Min_Y = Vertex(1)
                Else
                    If Vertex(0) > Max_X Then
                        Max_X = Vertex(0)
                    End If
                    If Vertex(0) < Min_X Then
                        Min_X = Vertex(0)
                    End If
                    If Vertex(1) > Max_Y Then
                        Max_Y = Vertex(1)
                    End If
                    If Vertex(1) < Min_Y Then
                        Min_Y = Vertex(1)
                    End If
                End If
            Next
        End If

        ' Five vertices at Z = 0 trace the bounding box. The first corner is repeated to close the
        ' rectangle. It is temporary and is deleted once sampling ends.
        Rect_Points(0) = Min_X
        Rect_Points(1) = Min_Y
        Rect_Points(2) = 0
        Rect_Points(3) = Min_X
        Rect_Points(4) = Max_Y
        Rect_Points(5) = 0
        Rect_Points(6) = Max_X
        Rect_Points(7) = Max_Y
        Rect_Points(8) = 0
        Rect_Points(9) = Max_X
        Rect_Points(10) = Min_Y
        Rect_Points(11) = 0
        Rect_Points(12) = Min_X
        Rect_Points(13) = Min_Y
        Rect_Points(14) = 0
        oRect = ThisDrawing.ModelSpace.AddPolyline(Rect_Points)

        ' Integer conversion rounds to even. A width of 105 with a spacing of 10 gives 10.5, which
        ' becomes 10 columns. Total_Points is Cols × Rows.
        Cols = (Max_X - Min_X) / X_Spacing
        Rows = (Max_Y - Min_Y) / Y_Spacing
        Total_Points = Cols * Rows
        Dim Grid_Points(Total_Points * 4) As Object
        Grid_X = Min_X
        Grid_Y = Min_Y
        Col = 1
        Row = 1
        Continue_Process = True

        ' In this mode every vertex of each listed surface is written as an x,y,z line to
        ' SurfacePoints.xyz. Total_Points becomes the sum of the vertex counts, so the vertices
        ' replace the grid as sample positions. Coord_Index restarts for each surface because each
        ' Points array starts at 0.
        If oForm.OptionButton2.Value = True Then
            Total_Points = 0
            Coord_Index = 0
            FileOpen(1, ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & "SurfacePoints.xyz", OpenMode.Output)
            For Counter = 0 To oForm.Surfaces_Added_List.ListCount - 1
                oSurface = Nothing
                oSurfaces = g_oDocument.Surfaces
                oSurface = oSurfaces(oForm.Surfaces_Added_List.List(Counter))
                Surf_Points = oSurface.Points
                Point_Count = (UBound(oSurface.Points, 1) + 1) / 3
                Total_Points = Total_Points + Point_Count
                For Point_No = 0 To Point_Count - 1
                    WriteLine(1, Surf_Points(Coord_Index), Surf_Points(Coord_Index + 1), Surf_Points(Coord_Index + 2))
                    Coord_Index = Coord_Index + 3
                Next
                Coord_Index = CShort("0")
            Next
            FileClose(1)
        End If

        ' Runs of more than 200000 samples need confirmation. Answering No skips sampling but
        ' still writes an empty result file.
        If Total_Points > 200000 Then
            Answer = MsgBox("It may take a few minutes to process a grid with the spacing currently specified. Do you want to continue?", MsgBoxStyle.YesNo, "WARNING!")
            If Answer = MsgBoxResult.Yes Then
                Continue_Process = True
            Else
                Continue_Process = False
            End If
        Else
            Answer = "D"
            Continue_Process = True
        End If

        Pos = 1
        If Continue_Process Then
            ' X advances by X_Spacing. After Cols columns it wraps to Min_X and Y steps up. With
            ' Cols = 3, Min_X = 0 and a spacing of 10, X goes 0, 10, 20, then back to 0 on the
            ' next row.
            For Counter = 1 To Total_Points
                Percent = Counter / Total_Points * 100
                Grid_Points(Pos) = Grid_X
                Grid_Points(Pos + 1) = Grid_Y
                Grid_X = Grid_X + X_Spacing
                Col = Col + 1
                If Col > Cols Then
                    Col = 1
                    Grid_Y = Grid_Y + Y_Spacing
                    Grid_X = Min_X
                End If
                Pt(0) = Grid_Points(Counter)
                Pt(1) = Grid_Points(Counter + 1)
                Pt(2) = 0
                Pnt.X = Grid_Points(Counter)
                Pnt.Y = Grid_Points(Counter + 1)
                If Bay_Count = 0 Then
                    Pnt.X = Grid_Points(Counter) + 0.1
                    Pnt.Y = Grid_Points(Counter + 1) + 0.1
                End If

                ' The file is read from its start for each sample. All records are consumed, and
                ' the Counter-th record's X,Y replace the grid position.
                If oForm.OptionButton2.Value = True Then
                    FileOpen(1, ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & "SurfacePoints.xyz", OpenMode.Input)
                    For Point_No = 1 To Total_Points
                        Input(1, File_X)
                        Input(1, File_Y)
                        Input(1, File_Z)
                        If Point_No = Counter Then
                            Pt(0) = File_X
                            Pt(1) = File_Y
                        End If
                    Next
                    FileClose(1)
                End If

                oSurface = oSurfaces(oForm.Surface_Extents.Text)
                ' The preset survives a failed lookup. The point then counts as off the surface,
                ' as it does when it lies outside the picked polyline.
                Elev = -999999
                Elev = oSurface.FindElevationAtXY(Pt(0), Pt(1))
                If oForm.O2.Value = True Then
                    If Not PtIsInsideLWP(Pt, oLWPoly) Then
                        Elev = -999999
                    End If
                End If
                Use_Point = True
                ' A negative elevation means the point is off the reference surface or outside the
                ' polygon, so the point is dropped.
                If Elev < 0 Then
                    Use_Point = False
                End If

                ' The starting elevation comes from the first listed surface. Where that surface
                ' has no positive value, 10000 is used so that any positive elevation from another
                ' surface replaces it.
                If oForm.OptionButton1.Value = True And Use_Point Then
                    Use_Point = True
                    oSurface = oSurfaces(oForm.Surfaces_Added_List.List(0))
                    Elev = oSurface.FindElevationAtXY(Pt(0), Pt(1))
                    If Elev < 0 Then
                        Elev = 10000
                    End If
                End If

                If Use_Point Then
                    Lowest_Elev = Elev
                    ' Only positive elevations below the current minimum replace it. For example,
                    ' readings of 52.1, 0 and 48.7 leave 48.7.
                    For Surf_No = 0 To oForm.Surfaces_Added_List.ListCount - 1
                        oSurface2 = oSurfaces(oForm.Surfaces_Added_List.List(Surf_No))
                        Surf_Elev = oSurface2.FindElevationAtXY(Pt(0), Pt(1))
                        If Surf_Elev > 0 And Surf_Elev < Lowest_Elev Then
                            Lowest_Elev = Surf_Elev
                        End If
                    Next
                    ' A point still at the 10000 placeholder in OptionButton1 mode had no surface
                    ' coverage, so it is not stored.
                    If Not (Lowest_Elev < 0) And Not (oForm.OptionButton1.Value = True And Lowest_Elev = 10000) Then
                        ' Kept points fill Module1.Temp_Bay_Points from index 0, so Bay_Count ends
                        ' as the number kept.
                        Module1.Temp_Bay_Points(Bay_Count).X = Pt(0)
                        Module1.Temp_Bay_Points(Bay_Count).Y = Pt(1)
                        Module1.Temp_Bay_Points(Bay_Count).Design_Elevation = Lowest_Elev
                        Bay_Count = Bay_Count + 1
                    End If
                End If
                Pos = Pos + 1
            Next
        End If

        oRect.Delete()

        On Error Resume Next

        ' Closes file 1 in case a read above was interrupted with the file still open.
        FileClose(1)
        ' The last four characters of the drawing name are dropped, so "Site.dwg" gives a
        ' "Site-SL" folder. MkDir fails if the folder exists, and that error is ignored.
        Drawing_Name = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Folder = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & Drawing_Name & "-SL"
        MkDir(ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & Drawing_Name & "-SL")
        ' Writes one line per kept point: its index, X, Y and lowest elevation. The file is named
        ' after Lowest_Surface_Name.
        FileOpen(1, Folder & System.IO.Path.DirectorySeparatorChar & oForm.Lowest_Surface_Name.Text & ".xyz", OpenMode.Output)
        For Counter = 0 To Bay_Count - 1
            PrintLine(1, Counter, Module1.Temp_Bay_Points(Counter).X, Module1.Temp_Bay_Points(Counter).Y, Module1.Temp_Bay_Points(Counter).Design_Elevation)
        Next
        FileClose(1)

        ' Build_Lowest_Surface receives the same name used for the file above.
        Build_Lowest_Surface(oForm.Lowest_Surface_Name.Text)

        ' The form comes back modally unless O1 was on.
        If oForm.O1.Value = False Then
            oForm.Show(1)
        End If
    End Function
End Class
