Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    'This sub determines the lowest point in a drawing based on an existing surface
    Public Function Lowest_Point_Surface(ByRef X_Spacing As Double, ByRef Y_Spacing As Double) As Object
        Dim Build_Result As String
        Dim pt1 As Double
        Dim pt2 As Double
        Dim Z As Double
        Dim x As Double
        Dim y As Double
        Dim counter As Double
        Dim Pt_Counter As Short
        Dim OldPoints()
        Dim NewPoints()
        Dim sstmp()
        Dim First_Call As Boolean
        Dim Lowest_Surf_IW As Object = Me
        Dim Current_Elev As Double
        Dim Compare_Elev As Double
        Dim Lowest_Elev As Double
        Dim Vertex As Object
        Dim Coord() As Double
        Dim j_Pt() As Double
        Dim j_Pt2() As Double
        Dim n_Points() As Double
        Dim m_Points As POINT
        Dim X_Point As Double
        Dim Y_Point As Double
        Dim Z_Point As Double
        Dim Num_Points As Integer
        Dim Point_Offset As Integer
        Dim Point_Index As Integer
        Dim Surf_Index As Short
        Dim Progress As Short
        Dim Response As String
        Dim Folder_Path As String
        'Allow the user to select the Lowest Point surface

        Dim AcoreApp As AcadApplication
        AcoreApp = ThisDrawing.Application
        g_oCivilApp = AcoreApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Function
        End If

        'Set a reference to the current active document
        g_oDocument = g_oCivilApp.ActiveDocument


        Dim TmpSurfs As AeccSurfaces
        Dim CurSurf As AeccSurface
        Dim CompSurf As AeccSurface
        'Set the appropriate surfaces
        TmpSurfs = g_oDocument.Surfaces
        CurSurf = TmpSurfs.Item(Lowest_Surf_IW.Surface_Extents.Text)
        Dim Bay_Counter As Integer

        Dim T_Num_str As String
        Dim Poly As AcadObject
        Dim Bay_3d_Poly_Points() As Double
        Dim Bay3d As Acad3DPolyline
        Dim Bay2d As AcadLWPolyline
        Bay2d = Nothing
        ReDim n_Points(14), Coord(2), j_Pt2(2), j_Pt(2), OldPoints(1), NewPoints(1)

        First_Call = True
        Pt_Counter = 0

        Dim Count As Integer
        Dim Hi_Pt As Double
        Dim Low_Pt As Double
        Dim High_Elev As Double
        Dim Low_Elev As Double

        High_Elev = 0
        Low_Elev = 10000

        ' From here errors do not stop execution; they are only acted on where Err.Number is
        ' tested.
        On Error Resume Next
        'initialize the Cut/Fill values
        Cut_X = 0
        Cut_Y = 0
        Fill_X = 0
        Fill_Y = 0
        Total_Cut = 0
        Total_Fill = 0

        Bay_Counter = 0
        T_Num_str = ""

        'First get the border of the surface. if a boundary does not exist than allow the user
        'to select a primitive polyline
        CurSurf.ExtractBorder(AeccDisplayOrientation.aeccDisplayOrientationPlan)
        '
        Bay3d = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
        ' The border is taken as the newest model space entity, assumed to be the one
        ' ExtractBorder just added; anything added in between would be used and deleted instead.
        Bay3d.Layer = Global_Settings.BDY_Layer
        Dim Border_OK As Boolean = (Err.Number = 0)
        If Lowest_Surf_IW.O2.Value = True Then
            Lowest_Surf_IW.Hide()
            ThisDrawing.Utility.GetEntity(Poly, j_Pt, "Select Polyline")
            Bay2d = Poly
        End If

        ' Any error since On Error Resume Next, such as a missing surface or a cancelled
        ' selection, ends the function here, with the extracted border removed and the form shown
        ' again, before any file is written.
        If Err.Number Then
            Err.Clear()
            If Border_OK Then Bay3d.Delete()
            If Lowest_Surf_IW.O2.Value = True Then Lowest_Surf_IW.Show()
            Exit Function
        End If
        'Initialize the arrays

        ReDim Bay_3d_Poly_Points(CInt(UBound(Bay3d.Coordinates) / 3 * 2))
        ' Coordinates holds x,y,z triples, so UBound/3 is the last vertex index. x and y keep the
        ' largest X and Y, Low_Pt and Hi_Pt the smallest; e.g. vertices (0,0) and (10,5) give
        ' x=10, y=5, Low_Pt=0, Hi_Pt=0.
        For Z = 0 To UBound(Bay3d.Coordinates) / 3
            Vertex = Bay3d(Z)
            Bay_3d_Poly_Points(Pt_Counter) = Vertex(0)
            Bay_3d_Poly_Points(Pt_Counter + 1) = Vertex(1)
            Pt_Counter = Pt_Counter + 2
            If Z = 0 Then
                x = Vertex(0)
                Low_Pt = Vertex(0)
                y = Vertex(1)
                Hi_Pt = Vertex(1)
            Else
                If Vertex(0) > x Then
                    x = Vertex(0)
                Else
                End If
                If Vertex(0) < Low_Pt Then
                    Low_Pt = Vertex(0)
                Else
                End If

                If Vertex(1) > y Then
                    y = Vertex(1)
                Else
                End If

                If Vertex(1) < Hi_Pt Then
                    Hi_Pt = Vertex(1)
                Else
                End If

            End If
        Next
        ' The extracted border is only needed for its extents and is removed once they are read.
        Bay3d.Delete()

        Pt_Counter = 0
        'If the boundary is an elevated polyline than convert it to a 2d polyline
        'and select the smallest point in the extents of the elevated polyline
        If Lowest_Surf_IW.O1.Value = False Then
            ReDim Bay_3d_Poly_Points(CInt(UBound(Bay2d.Coordinates) / 2 * 2))
            ' Lightweight polyline coordinates are x,y pairs, so UBound/2 is the last vertex
            ' index; these extents replace the border's.
            For Z = 0 To UBound(Bay2d.Coordinates) / 2
                Vertex = Bay2d(Z)
                Bay_3d_Poly_Points(Pt_Counter) = Vertex(0)
                Bay_3d_Poly_Points(Pt_Counter + 1) = Vertex(1)
                Pt_Counter = Pt_Counter + 2
                If Z = 0 Then
                    x = Vertex(0)
                    Low_Pt = Vertex(0)
                    y = Vertex(1)
                    Hi_Pt = Vertex(1)
                Else
                    If Vertex(0) > x Then
                        x = Vertex(0)
                    Else
                    End If
                    If Vertex(0) < Low_Pt Then
                        Low_Pt = Vertex(0)
                    Else
                    End If

                    If Vertex(1) > y Then
                        y = Vertex(1)
                    Else
                    End If

                    If Vertex(1) < Hi_Pt Then
                        Hi_Pt = Vertex(1)
                    Else
                    End If
                End If
            Next

        End If

        ' Closed rectangle at elevation 0 around the extents: (Low_Pt,Hi_Pt), (Low_Pt,y), (x,y),
        ' (x,Hi_Pt), back to the start, as five x,y,z triples.
        n_Points(0) = Low_Pt
        n_Points(1) = Hi_Pt
        n_Points(2) = 0
        n_Points(3) = Low_Pt
        n_Points(4) = y
        n_Points(5) = 0
        n_Points(6) = x
        n_Points(7) = y
        n_Points(8) = 0
        n_Points(9) = x
        n_Points(10) = Hi_Pt
        n_Points(11) = 0
        n_Points(12) = Low_Pt
        n_Points(13) = Hi_Pt
        n_Points(14) = 0
        Dim Prim_Polyline As AcadPolyline
        Prim_Polyline = ThisDrawing.ModelSpace.AddPolyline(n_Points)

        Dim Max_Y As Integer
        Dim Max_X As Integer

        ' Grid size in cells, rounded by CInt. Extents 0..100 by 0..50 with spacing 5 give
        ' Max_X=20, Max_Y=10 and counter=200.
        Max_X = CInt((x - Low_Pt) / X_Spacing)
        Max_Y = CInt((y - Hi_Pt) / Y_Spacing)

        counter = CDbl(Max_X * Max_Y)

        ReDim sstmp(counter * 4)

        pt1 = Low_Pt
        pt2 = Hi_Pt
        Dim Found_Bay As Boolean

        Dim Count_X As Short
        Dim Count_Y As Short

        Count_X = 1
        Count_Y = 1

        Dim Show_Warning As Boolean
        Show_Warning = True

        'This writes the points of each surface added to the list to a text file
        If Lowest_Surf_IW.OptionButton2.Value = True Then
            ' In this mode counter becomes the total number of surface points written, so the main
            ' loop runs once per stored point rather than once per grid cell.
            counter = 0
            Point_Offset = 0

            ' Output mode overwrites SurfacePoints.xyz on each run; the main loop reads it back.
            FileOpen(1, ThisDrawing.Path & "\" & "SurfacePoints.xyz", OpenMode.Output)

            Dim CurSurfpts1 As Object

            For Z = 0 To CDbl(Lowest_Surf_IW.Surfaces_Added_List.ListCount - 1)
                CurSurf = Nothing
                TmpSurfs = g_oDocument.Surfaces
                CurSurf = TmpSurfs.Item(Lowest_Surf_IW.Surfaces_Added_List.List(Z))
                CurSurfpts1 = CurSurf.Points
                ' Points is a flat x,y,z array, so the count is its length divided by 3.
                ' Point_Offset is an Integer advanced by 3 per point.
                Num_Points = CInt((UBound(CurSurf.Points) + 1) / 3)
                counter = counter + Num_Points
                For Point_Index = 0 To Num_Points - 1
                    WriteLine(1, CurSurfpts1(Point_Offset), CurSurfpts1(Point_Offset + 1), CurSurfpts1(Point_Offset + 2))
                    Point_Offset = Point_Offset + 3
                Next
                ' Each surface's Points array starts at index zero, so the offset restarts per
                ' surface.
                Point_Offset = CShort("0")
            Next
            FileClose(1)
        End If

        ' Above 200000 points the user may cancel; No skips only the main loop, so the helper
        ' deletion, output file and surface build still run with no points.
        If counter > 200000 Then
            Response = MsgBox("It may take a few minutes to process a grid with the spacing currently specified. Do you want to continue?", MsgBoxStyle.YesNo, "WARNING!")
            If Response = MsgBoxResult.Yes Then
                Show_Warning = True
            Else
                Show_Warning = False
            End If
        Else
            Response = "D"
            Show_Warning = True
        End If
        Count = 1

        If Show_Warning Then
            'This is the main loop to select the lowest point, this will check each point based
            'on the X and Y Spacing of a graphed 2D Grid. If used inside this grid would place the
            'Bays inside the irregular boundary of the Excavation, Embankment or Elevated Polyline
            For Z = 1 To counter
                Progress = CShort((Z / counter) * 100)
                sstmp(Count) = pt1
                sstmp(Count + 1) = pt2
                pt1 = pt1 + X_Spacing
                Count_X = Count_X + 1
                If Count_X > Max_X Then
                    Count_X = 1
                    pt2 = pt2 + Y_Spacing
                    pt1 = Low_Pt
                End If
                Coord(0) = sstmp(Z)
                Coord(1) = sstmp(Z + 1)
                Coord(2) = 0
                m_Points.X = sstmp(Z)
                m_Points.Y = sstmp(Z + 1)
                If Bay_Counter = 0 Then
                    m_Points.X = sstmp(Z) + 0.1
                    m_Points.Y = sstmp(Z + 1) + 0.1
                End If
                'Next create a point for a bay for that coordinate, taking the coordinate from the
                'surface points file when the points of the added surfaces are used

                If Lowest_Surf_IW.OptionButton2.Value = True Then
                    ' The points file is reopened and read from its start for every grid pass, and
                    ' only the Z-th x,y is kept, so run time grows with the square of counter.
                    FileOpen(1, ThisDrawing.Path & "\" & "SurfacePoints.xyz", OpenMode.Input)
                    For Point_Index = 1 To counter
                        Input(1, X_Point)
                        Input(1, Y_Point)
                        Input(1, Z_Point)
                        If Point_Index = Z Then
                            Coord(0) = X_Point
                            Coord(1) = Y_Point
                        End If
                    Next
                    FileClose(1)
                End If

                ' The extents surface is reselected here because the OptionButton1 branch below
                ' leaves CurSurf on the first added surface from the previous pass.
                CurSurf = TmpSurfs.Item(Lowest_Surf_IW.Surface_Extents.Text)
                Current_Elev = -999999
                Current_Elev = CurSurf.FindElevationAtXY(Coord(0), Coord(1))

                If Lowest_Surf_IW.O2.Value = True Then
                    If PtIsInsideLWP(Coord, Bay2d) = False Then
                        ' Points outside the picked polyline get a negative elevation so the check
                        ' below drops them.
                        Current_Elev = -999999
                    End If
                End If
                Found_Bay = True
                'First take the current irregular surface and create a bay point for that location
                'if the current surface does not exist at that elevation than do not create a bay point, and move on
                'to the next one
                'Terminate Bay Points if the surface extents is outside of the boundary of the
                'irregular shape

                If Current_Elev < 0 Then
                    ' Any negative elevation, including the -999999 mark for points outside the
                    ' picked polyline, skips the point.
                    Found_Bay = False
                Else
                End If
                'This will then compare this point to the lowest surface
                If Lowest_Surf_IW.OptionButton1.Value = True And Found_Bay Then
                    ' OptionButton1 seeds the comparison for a kept point from the first
                    ' added surface; a negative value there becomes 10000 so any positive
                    ' elevation in the loop replaces it.
                    Found_Bay = True
                    CurSurf = TmpSurfs.Item(Lowest_Surf_IW.Surfaces_Added_List.List(0))
                    Current_Elev = CurSurf.FindElevationAtXY(Coord(0), Coord(1))
                    If Current_Elev < 0 Then
                        Current_Elev = 10000
                    Else
                    End If
                End If

                If Found_Bay = True Then
                    'This determines the lowest point from the series of surfaces selected. If any surface exists at that
                    'location than that surface is checked to see whether the point is lower than the first check which is against
                    'the original surface being checked which could be the lowest surface

                    Lowest_Elev = Current_Elev

                    For Surf_Index = 0 To Lowest_Surf_IW.Surfaces_Added_List.ListCount - 1
                        CompSurf = TmpSurfs.Item(Lowest_Surf_IW.Surfaces_Added_List.List(Surf_Index))
                        Compare_Elev = CompSurf.FindElevationAtXY(Coord(0), Coord(1))
                        ' Zero and negative elevations are ignored, so a surface only competes
                        ' where it returns a positive value.
                        If Compare_Elev > 0.0 And Compare_Elev < Lowest_Elev Then
                            Lowest_Elev = Compare_Elev
                        Else
                        End If
                    Next
                    'Store the lowest elevation found at this coordinate
                    If Lowest_Elev < 0 Or (Lowest_Surf_IW.OptionButton1.Value = True And Lowest_Elev = 10000) Then

                    Else
                        Temp_Bay_Points(Bay_Counter).X = CSng(Coord(0))
                        Temp_Bay_Points(Bay_Counter).Y = CSng(Coord(1))
                        Temp_Bay_Points(Bay_Counter).Design_Elevation = Lowest_Elev
                        Bay_Counter = Bay_Counter + 1

                    End If
                End If
                Count = Count + 1
            Next
        End If

        Prim_Polyline.Delete()

        On Error Resume Next
        'Close the text file
        FileClose(1)

        'After the array has been populated than create the Lowest Point Folder
        Dim Fname As String
        ' Drops the last four characters of the drawing name; Site.dwg gives the folder Site-SL.
        Fname = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)

        Folder_Path = ThisDrawing.Path & "\" & Fname & "-SL"

        ' MkDir raises an error when the folder already exists; On Error Resume Next lets a rerun
        ' reuse it.
        MkDir(ThisDrawing.Path & "\" & Fname & "-SL")
        FileOpen(1, Folder_Path & "\" & Lowest_Surf_IW.Lowest_Surface_Name.Text & ".xyz", OpenMode.Output)
        For Z = 0 To Bay_Counter - 1
            ' Each line holds index, X, Y and lowest elevation; X and Y were narrowed to Single
            ' when stored.
            PrintLine(1, Z, Temp_Bay_Points(Z).X, Temp_Bay_Points(Z).Y, Temp_Bay_Points(Z).Design_Elevation)
        Next
        FileClose(1)

        'Return value is empty string if everything worked. Otherwise, error message.
        Build_Result = Build_Lowest_Surface(Lowest_Surf_IW.Lowest_Surface_Name.Text)
        ' When O1 is off the form is shown again as a modal dialog.
        If Lowest_Surf_IW.O1.Value = False Then
            Lowest_Surf_IW.Show(1)
        End If
    End Function

End Class
