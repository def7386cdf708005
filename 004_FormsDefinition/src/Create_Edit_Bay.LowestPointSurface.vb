' Builds a "lowest" surface from the minimum positive elevations of a set of Civil 3D surfaces,
' sampled either on a rectangular grid or at the vertices of those surfaces. The sampling area
' comes from the bounding box of the border extracted from the extents surface, or from a polyline
' the user picks. Each sample point is checked against the extents surface and, when the O2 option
' is set, against the picked polyline. Kept points go into the shared Temp_Bay_Points array, are
' written to an .xyz file in a "-SL" folder next to the drawing, and are then handed to
' Build_Lowest_Surface.
Imports System.IO
Imports System.Windows
Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AECC.Interop.Land

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form


#Region "Global Variables within form scope"
#End Region

    ''' <summary>
    ''' Samples points X_Spacing by Y_Spacing apart, or at the listed surfaces' vertices, and keeps
    ''' each point's lowest positive elevation across the listed surfaces. It also resets the shared
    ''' Cut/Fill totals and hides and re-shows the form around the polyline pick.
    ''' </summary>
    Public Function Lowest_Point_Surface(ByRef X_Spacing As Double, ByRef Y_Spacing As Double)

        Dim Create_Edit_Bay As Object = Me
        Dim AcadApp As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
        ' If no Civil 3D application object comes back, the user is told and the function returns
        ' before touching the drawing.
        g_oCivilApp = AcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.12.0")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.12.0, exit.")
            Exit Function
        End If

        g_oDocument = g_oCivilApp.ActiveDocument


        Dim bays As AeccSurfaces
        bays = g_oDocument.Surfaces
        Dim surf As AeccSurface


        Dim temp_surf As AeccSurface
        surf = bays.Item(Create_Edit_Bay.Surface_Extents.Text)


        Dim i As Double
        Dim j As Double
        Dim k As Double
        Dim second_min As Double

        Dim poly_coord(14) As Double
        Dim x_num As Integer
        Dim y_num As Integer
        Dim x_row As Short
        Dim y_row As Short
        Dim bay_num As Double
        Dim line_pts(2) As Double
        Dim pts1(2) As Double
        Dim delete As Boolean = True


        Dim result As String
        Dim run_grid As Boolean
        Dim cords() As Object
        Dim k3 As Integer
        Dim Point_to_check As Module1.POINT
        Dim tot_pts As Short = 0

        Dim val As Double = 0
        Dim val2 As Double = 10000

        ' From here on a failing statement is skipped and Err records it; the Err.Number checks
        ' below and the elevation defaults depend on this.
        On Error Resume Next


        Cut_X = 0
        Cut_Y = 0
        Fill_X = 0
        Fill_Y = 0
        Total_Cut = 0
        Total_Fill = 0

        Dim point_count As Integer = 0
        Dim lowest_surf As String = ""

        ' ExtractBorder adds the border as a new entity, so the last model space item is taken to
        ' be that border.
        surf.ExtractBorder(AeccDisplayOrientation.aeccDisplayOrientationPlan)
        Dim boundary As Acad3DPolyline = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
        boundary.Layer = Global_Settings.BDY_Layer
        ' Recorded so the error path below deletes the border only when it was really created.
        Dim border_ok As Boolean = (Err.Number = 0)

        Dim lwboundary As AcadLWPolyline


        ' The form is hidden so the user can pick a polyline in the drawing; a cancelled pick sets
        ' Err and takes the error path.
        If Create_Edit_Bay.O2.Value = True Then
            Create_Edit_Bay.Hide()

            Dim a As AcadObject
            ThisDrawing.Utility.GetEntity(a, pts1, "Select Polyline")

            lwboundary = a

        End If

        ' Any error so far ends the run: the temporary border is removed and the form comes back.
        If Err.Number Then
            Err.Clear()
            If border_ok Then
                boundary.Delete()
            End If
            If Create_Edit_Bay.O2.Value = True Then
                Create_Edit_Bay.Show()
            End If
        Else


            ' Coordinates holds X, Y, Z per vertex, so UBound / 3 gives the last vertex index:
            ' with 4 vertices UBound is 11 and i runs 0 to 3, since 11 / 3 is 3.67.
            ReDim line_pts(UBound(boundary.Coordinates) / 3 * 2)
            Dim low_point(2) As Double
            Dim high_point(2) As Double
            ' low_point and high_point become the minimum and maximum X and Y of the border, its
            ' bounding box.
            For i = 0 To UBound(boundary.Coordinates) / 3
                Dim pt = boundary(i)


                line_pts(tot_pts) = pt(0)
                line_pts(tot_pts + 1) = pt(1)
                tot_pts = tot_pts + 2

                If i = 0 Then


                    high_point(0) = pt(0)
                    low_point(0) = pt(0)
                    high_point(1) = pt(1)
                    low_point(1) = pt(1)
                Else


                    If pt(0) > high_point(0) Then
                        high_point(0) = pt(0)

                    End If
                    If pt(0) < low_point(0) Then
                        low_point(0) = pt(0)

                    End If

                    If pt(1) > high_point(1) Then
                        high_point(1) = pt(1)

                    End If
                    If pt(1) < low_point(1) Then
                        low_point(1) = pt(1)

                    End If
                End If
            Next

            ' The border is only needed for its extents, so it is removed once the box is known.
            boundary.Delete()

            tot_pts = 0

            ' Lightweight polyline coordinates are X, Y pairs, hence the division by 2; these
            ' bounds replace the surface border bounds.
            If Create_Edit_Bay.O1.Value = False Then
                ReDim line_pts(UBound(lwboundary.Coordinates) / 2 * 2)
                For i = 0 To UBound(lwboundary.Coordinates) / 2
                    Dim pt = lwboundary(i)

                    line_pts(tot_pts) = pt(0)
                    line_pts(tot_pts + 1) = pt(1)
                    tot_pts = tot_pts + 2
                    If i = 0 Then


                        high_point(0) = pt(0)
                        low_point(0) = pt(0)
                        high_point(1) = pt(1)
                        low_point(1) = pt(1)
                    Else


                        If pt(0) > high_point(0) Then
                            high_point(0) = pt(0)

                        End If
                        If pt(0) < low_point(0) Then
                            low_point(0) = pt(0)

                        End If

                        If pt(1) > high_point(1) Then
                            high_point(1) = pt(1)

                        End If
                        If pt(1) < low_point(1) Then
                            low_point(1) = pt(1)

                        End If
                    End If

                Next

            End If

            ' Five vertices at Z = 0 trace the bounding box corners, repeating the first to close
            ' it; the rectangle is deleted after sampling.
            poly_coord(0) = low_point(0)
            poly_coord(1) = low_point(1)
            poly_coord(2) = 0
            poly_coord(3) = low_point(0)
            poly_coord(4) = high_point(1)
            poly_coord(5) = 0
            poly_coord(6) = high_point(0)
            poly_coord(7) = high_point(1)
            poly_coord(8) = 0
            poly_coord(9) = high_point(0)
            poly_coord(10) = low_point(1)
            poly_coord(11) = 0
            poly_coord(12) = low_point(0)
            poly_coord(13) = low_point(1)
            poly_coord(14) = 0


            Dim poly As AcadPolyline
            poly = ThisDrawing.ModelSpace.AddPolyline(poly_coord)

            ' Integer conversion rounds: a 100-unit width at spacing 30 gives 3.33, so 3 columns;
            ' 50 at spacing 20 gives 2.5, so 2 rows (rounded to even), and bay_num is 6.
            x_num = (high_point(0) - low_point(0)) / X_Spacing
            y_num = (high_point(1) - low_point(1)) / Y_Spacing

            bay_num = x_num * y_num
            ReDim cords(bay_num * 4)


            i = low_point(0)
            j = low_point(1)
            x_row = 1
            y_row = 1
            run_grid = True

            ' In this mode the samples are the listed surfaces' own vertices, so every vertex is
            ' written to SurfacePoints.xyz and bay_num becomes the total vertex count.
            If Create_Edit_Bay.OptionButton2.Value = True Then


                bay_num = 0

                Dim k2 As Integer = 0
                FileOpen(1, ThisDrawing.Path & "\SurfacePoints.xyz", OpenMode.Output)

                For k = 0 To Create_Edit_Bay.Surfaces_Added_List.ListCount - 1
                    surf = Nothing

                    bays = g_oDocument.Surfaces
                    surf = bays(Create_Edit_Bay.Surfaces_Added_List.List(k))

                    Dim tempxyz As Object = surf.Points

                    ' Points is a flat X, Y, Z array, so a surface with UBound 299 has 100
                    ' vertices.
                    Dim pt_num As Integer = (UBound(surf.Points) + 1) / 3
                    bay_num = bay_num + (pt_num)

                    For k3 = 0 To pt_num - 1
                        WriteLine(1, tempxyz(k2), tempxyz(k2 + 1), tempxyz(k2 + 2))


                        k2 = k2 + 3
                    Next
                    ' k2 indexes into the current surface's array, so it restarts at 0 for the
                    ' next surface.
                    k2 = "0"

                Next
                FileClose(1)

            End If

            ' Past 200000 samples the user must confirm; answering No skips sampling, but an empty
            ' point file is still written and the surface still built.
            If bay_num > 200000 Then
                result = MsgBox("It may take a few minutes to process a grid with the spacing currently specified. Do you want to continue?", vbYesNo, "WARNING!")
                If result = vbYes Then
                    run_grid = True
                Else
                    run_grid = False
                End If
            Else
                result = "D"
                run_grid = True
            End If


            Dim cords_num As Integer = 1
            If run_grid Then
                ' The grid is walked row by row from the low corner: X steps by X_Spacing, and
                ' after x_num columns X returns to the low edge and Y steps up. With x_num = 3,
                ' samples 1 to 3 share the first row and sample 4 starts the second.
                For k = 1 To bay_num


                    Dim percent As Short = k / bay_num * 100


                    cords(cords_num) = i
                    cords(cords_num + 1) = j

                    i = i + X_Spacing
                    x_row = x_row + 1
                    If x_row > x_num Then
                        x_row = 1
                        j = j + Y_Spacing
                        i = low_point(0)

                    End If

                    ' cords_num equals k on each pass, so cords(k) and cords(k + 1) are the X and
                    ' Y just stored for this sample.
                    pts1(0) = cords(k)
                    pts1(1) = cords(k + 1)
                    pts1(2) = 0

                    Point_to_check.X = cords(k)
                    Point_to_check.Y = cords(k + 1)
                    If point_count = 0 Then

                        Point_to_check.X = cords(k) + 0.1
                        Point_to_check.Y = cords(k + 1) + 0.1

                    End If


                    ' The file is read from its start on every pass and only the k-th triple's X
                    ' and Y are kept, so run time grows with the square of the vertex count.
                    If Create_Edit_Bay.OptionButton2.Value = True Then

                        FileOpen(1, ThisDrawing.Path & "\SurfacePoints.xyz", OpenMode.Input)

                        For k3 = 1 To bay_num

                            Dim tempX As Double
                            Dim tempY As Double
                            Dim tempZ As Double

                            Input(1, tempX)
                            Input(1, tempY)
                            Input(1, tempZ)
                            If k3 = k Then
                                pts1(0) = tempX
                                pts1(1) = tempY

                            End If


                        Next
                        FileClose(1)

                    End If

                    surf = bays(Create_Edit_Bay.Surface_Extents.Text)
                    ' If FindElevationAtXY fails, the skipped assignment leaves -999999, which
                    ' rejects the point below.
                    Dim Elevation As Double = -999999
                    Elevation = surf.FindElevationAtXY(pts1(0), pts1(1))

                    If Create_Edit_Bay.O2.Value = True Then

                        ' Points outside the picked polyline get the same negative value, so they
                        ' are dropped like points off the surface.
                        If PtIsInsideLWP(pts1, lwboundary) = False Then

                            Elevation = -999999
                        End If
                    End If

                    Dim placeholder_elev As Boolean = False
                    delete = True
                    ' Here delete = True means the point stays a candidate; a negative elevation
                    ' on the extents surface drops it.
                    If Elevation < 0 Then
                        delete = False

                    End If


                    ' On this path a kept point is seeded from the first surface. A negative result
                    ' there becomes 10000, so any positive elevation in the list replaces it.
                    If Create_Edit_Bay.OptionButton1.Value = True And delete Then
                        delete = True
                        surf = bays(Create_Edit_Bay.Surfaces_Added_List.List(0))
                        Elevation = surf.FindElevationAtXY(pts1(0), pts1(1))
                        If Elevation < 0 Then
                            Elevation = 10000
                            placeholder_elev = True
                        End If
                    End If

                    If delete = True Then


                        ' Keeps the smallest positive elevation among the listed surfaces; values
                        ' at or below zero are ignored. Starting at 12.0, surface results of 10.5,
                        ' -999 and 11.2 leave 10.5, and any such win clears the placeholder flag.
                        Dim temp_elevation = Elevation

                        For p As Short = 0 To Create_Edit_Bay.Surfaces_Added_List.ListCount - 1

                            temp_surf = bays(Create_Edit_Bay.Surfaces_Added_List.List(p))
                            second_min = temp_surf.FindElevationAtXY(pts1(0), pts1(1))
                            If second_min > 0 And second_min < temp_elevation Then
                                temp_elevation = second_min
                                placeholder_elev = False

                            End If


                        Next
                        ' This stays negative, or at the placeholder, when the starting value was
                        ' negative and no surface gave a positive one. Such points are not kept.
                        If temp_elevation < 0 Or placeholder_elev Then

                        Else


                            'Keep a track of each point that has been checked and has results
                            Temp_Bay_Points(point_count).X = pts1(0)
                            ' Temp_Bay_Points is filled densely from index 0, so point_count is
                            ' both the next slot and the number of kept points.
                            Temp_Bay_Points(point_count).Y = pts1(1)
                            Temp_Bay_Points(point_count).Design_Elevation = temp_elevation

                            point_count = point_count + 1
                        End If

                    End If

                    ' Advances the write position in step with k, which the reads from cords above
                    ' rely on.
                    cords_num = cords_num + 1

                Next k

            End If


            ' The bounding rectangle was only drawn for the sampling pass and is removed here.
            poly.Delete()


            On Error Resume Next

            ' Makes sure file number 1 is free before it is reused for the output file.
            FileClose(1)
            ' The last four characters are dropped, so "Site.dwg" gives the folder "Site-SL"; if
            ' the folder already exists, MkDir fails and the error is ignored.
            Dim file_name As String = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
            Dim fn_path As String = ThisDrawing.Path & "\" & file_name & "-SL"
            MkDir(ThisDrawing.Path & "\" & file_name & "-SL")

            FileOpen(1, fn_path & "\" & Create_Edit_Bay.Lowest_Surface_Name.Text & ".xyz", OpenMode.Output)
            For k = 0 To point_count - 1
                ' Each line holds the point index followed by X, Y and the chosen lowest
                ' elevation.
                PrintLine(1, k, Temp_Bay_Points(k).X, Temp_Bay_Points(k).Y, Temp_Bay_Points(k).Design_Elevation)


            Next
            FileClose(1)


            ' Build_Lowest_Surface is given the name typed for the new surface; its result is kept
            ' in lowest_surf.
            lowest_surf = Build_Lowest_Surface(Create_Edit_Bay.Lowest_Surface_Name.Text)
            If Create_Edit_Bay.O1.Value = False Then
                Create_Edit_Bay.Show(1)
            End If



        End If

    End Function
End Class
