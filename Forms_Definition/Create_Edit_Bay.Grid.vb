' Samples a grid of XY positions over a named Civil 3D surface, or the drawing points of a point
' group, and records each sample's elevations and volumes in a shared array. Create_Grid first
' removes the grid lines an earlier run drew for the same surface. It then takes the sampling
' extent from form fields or from the surface border and steps a row-by-row cursor across it,
' drawing dashed grid lines. It hands each accepted position to Calculate_Point and copies the
' shared Calculated_Point into Temp_Bay_Points_Balance. Results are left in those shared arrays
' and Total_Output_Points rather than in a return value.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices

Imports AECC = Autodesk.AECC.Interop
Imports AECLand = Autodesk.AECC.Interop.Land


Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each access re-reads the active document through COM, so the property follows whichever
    ''' drawing is current when it is called.
    ''' </summary>
    Private ReadOnly Property ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return Application.DocumentManager.MdiActiveDocument.GetAcadDocument
        End Get
    End Property

    ''' <summary>
    ''' Hides the form while the user picks a point in the drawing, writes the picked X and Y into
    ''' two text targets, then shows the form again.
    ''' </summary>
    Private Sub BTN_Get_SP_Click()
        Me.Hide()

        Dim p1 As Object
        Dim p1t As Object
        Dim XinYout As Object

        ' GetPoint returns a three-element coordinate array; only elements 0 (X) and 1 (Y) are
        ' used.
        p1 = ThisDrawing.Utility.GetPoint(, "Select Start Point for Grid: ")
        p1t.Text = p1(0)
        XinYout.Text = p1(1)
        Me.Show()

    End Sub

    ''' <summary>
    ''' Results go to Temp_Bay_Points_Balance and Total_Output_Points. None of the ByRef arguments
    ''' is reassigned, and the success path ends without a Return value.
    ''' </summary>
    Function Create_Grid(ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef bay_surface As String, ByRef GRotation As Integer, ByRef aUSEPG As Boolean, ByRef aPoint_Group As Integer) As Object
        Dim acadApp As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
        ' GetInterfaceObject binds to the Civil application by that exact ProgID, so a differently
        ' registered Civil version ends up in the Nothing branch below.
        g_oCivilApp = acadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        Dim Point_Elevation As Double

        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Return Nothing
        End If

        g_oDocument = g_oCivilApp.ActiveDocument

        ' Surfaces collection
        Dim oSurfaces As AECLand.AeccSurfaces, oSurface As AECLand.AeccSurface
        oSurfaces = g_oDocument.Surfaces
        ' The surface is looked up by name, so bay_surface must match an existing surface name
        ' exactly.
        oSurface = oSurfaces.Item(bay_surface)

        Dim y As Double, x As Double
        Dim ss_xmax As Integer, ss_xcen As Integer
        Dim vBounds(14) As Double
        Dim ss_bdy As Autodesk.AutoCAD.Interop.Common.Acad3DPolyline
        Dim ss_bdy_feature As Autodesk.AutoCAD.Interop.Common.AcadPolyline
        Dim xmax As Double, xmin As Double, ymax As Double, ymin As Double

        Dim bdyPnt As Object
        Dim num_xpoints As Integer, num_ypoints As Integer, i As Double
        Dim num_tri As Double
        Dim myPoint As Autodesk.AutoCAD.Interop.Common.AcadPoint

        Dim vBoundpt1(2) As Double, vBoundpt2(2) As Double, bdy_Array() As Double
        Dim progress As Object

        Dim vDummyPoint(2) As Double
        Dim i2, i3, i6 As Integer
        Dim bdy_Point As POINT, dpoint_X, dpoint_Y, Dpoint1, Dpoint2 As Double
        Dim vDummyLine As Autodesk.AutoCAD.Interop.Common.AcadLine, AutoCAD_Line As Autodesk.AutoCAD.Interop.Common.AcadLine

        Dim agdPoint(2) As Double, aZPoint(2) As Double, dxfCODES(1) As Short, dxfDATA(1) As Object
        Dim xx_, k, objTemp As Object, Line_Element_ As String
        Dim ptsmult As Integer, v_Grid As AECLand.AeccPointGroups
        Dim AECpg As AECLand.AeccPointGroup, Points As AECLand.AeccPoints, P_inc, Points_used(), iii As Integer, Point_Ordered As AECLand.AeccPoint, Point_Data As AECLand.AeccPoint
        Dim myPoint_Array()
        Dim P_inc_, P_Count As Integer
        Dim DORec As POINT, PORec As POINT

        v_Grid = g_oDocument.PointGroups
        ' The point group is chosen by its index in the PointGroups collection, not by name.
        AECpg = v_Grid.Item(aPoint_Group)


        Points = g_oDocument.Points
        P_inc_ = 0

        Try
            'Determine the active and PG array sizes and fill the array with proper point numbers
            If frm_Outputs.UsePG.CheckState = CheckState.Checked Then
                ' Points_used holds indexes into the drawing's Points collection, not point
                ' numbers. Its size comes from the group's PointCount, and P_inc_ ends as the
                ' count of matches.
                ReDim Points_used(v_Grid.Item(aPoint_Group).PointCount)
                For i = 0 To Points.Count - 1
                    If v_Grid.Item(aPoint_Group).ContainsPoint(Points.Item(i).Number) = True Then Points_used(P_inc_) = i : P_inc_ += 1
                Next i
            End If

            'Delete all Annotation from Drawing 
            P_inc = 0
            Call Open_Global_Settings()
            If Global_Settings.Display_Grid = True Then
                ' The scan runs from the last model-space entity down to the first, so deleting a
                ' line does not shift the entities still to be checked.
                For i6 = ThisDrawing.ModelSpace.Count - 1 To 0 Step -1
                    objTemp = ThisDrawing.ModelSpace.Item(i6)
                    Line_Element_ = objTemp.ObjectName
                    If Line_Element_ = "AcDbLine" Then
                        AutoCAD_Line = objTemp
                        ' An empty application-name filter returns every XData entry on the line,
                        ' so k(1) is the first value after the application name. For lines drawn
                        ' below, that value is the surface name.
                        AutoCAD_Line.GetXData("", xx_, k)
                        ' Lines with no XData are left alone. Only lines tagged with this surface
                        ' are deleted, so grids belonging to other surfaces survive.
                        If IsNothing(k) Then
                        ElseIf k(1) = bay_surface Then

                            AutoCAD_Line.Delete()
                        End If
                    End If
                Next i6
            End If

            'Define the Boundary of the Grid 
            If frm_Grade_Feature_Line.Defined_BDY.Text = "1" Then

                ' The form text is converted implicitly to Double, so non-numeric text throws and
                ' is reported through the outer Catch.
                xmax = frm_Grade_Feature_Line.DF2X.Text
                xmin = frm_Grade_Feature_Line.DF1X.Text
                ymax = frm_Grade_Feature_Line.DF2Y.Text
                ymin = frm_Grade_Feature_Line.DF1Y.Text

            Else 'Get Boundary from surface boundary 

                oSurface.ExtractBorder(AECLand.AeccDisplayOrientation.aeccDisplayOrientationPlan)
                ' Takes the newest model-space entity as the extracted border, which depends on
                ' ExtractBorder appending it last.
                ss_bdy = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
                ss_bdy.Layer = Global_Settings.BDY_Layer
                ' bdy_Array collects the border vertices as flattened X,Y pairs. The loop visits
                ' each vertex once, because the Double counter stops below UBound/3.
                ReDim bdy_Array(UBound(ss_bdy.Coordinates) / 3 * 2)
                For i = 0 To UBound(ss_bdy.Coordinates) / 3
                    bdyPnt = ss_bdy(i)
                    bdy_Array(P_inc) = bdyPnt(0) : bdy_Array(P_inc + 1) = bdyPnt(1) : P_inc += 2
                    If i = 0 Then
                        ' The first vertex seeds all four extremes, so the box is exact even when
                        ' every coordinate is negative.
                        xmax = bdyPnt(0) : xmin = bdyPnt(0) : ymax = bdyPnt(1) : ymin = bdyPnt(1)
                    Else
                        If bdyPnt(0) > xmax Then xmax = bdyPnt(0)
                        If bdyPnt(0) < xmin Then xmin = bdyPnt(0)
                        If bdyPnt(1) > ymax Then ymax = bdyPnt(1)
                        If bdyPnt(1) < ymin Then ymin = bdyPnt(1)
                    End If
                Next i

                ' The border polyline is only needed for its extent and is removed right away.
                ss_bdy.Delete()
            End If

            'Calculate the number of grid points to be created 
            vBounds(0) = xmin : vBounds(1) = ymin : vBounds(2) = 0 'start point (P1)
            vBounds(3) = xmin : vBounds(4) = ymax : vBounds(5) = 0
            vBounds(6) = xmax : vBounds(7) = ymax : vBounds(8) = 0
            vBounds(9) = xmax : vBounds(10) = ymin : vBounds(11) = 0
            vBounds(12) = xmin : vBounds(13) = ymin : vBounds(14) = 0
            ' The closed rectangle repeats its start point to close the shape; the Finally block
            ' deletes it again.
            ss_bdy_feature = ThisDrawing.ModelSpace.AddPolyline(vBounds)
            ' Example: a width of 100 with X_Spacing 10 gives 10 columns. CInt rounds half to
            ' even, so 2.5 columns become 2. A spacing of 0 gives Infinity or NaN, CInt throws,
            ' and the outer Catch logs it.
            num_xpoints = CInt((xmax - xmin) / X_Spacing)
            num_ypoints = CInt((ymax - ymin) / Y_Spacing)

            num_tri = num_xpoints * num_ypoints
            ' The ten extra slots cover the write to ss_xcen + 1 at the highest index.
            ReDim myPoint_Array(num_tri + 10)

            x = xmin : y = ymin
            i2 = 1 : i3 = 1

            Dim vDoWork As Boolean = True

            If aUSEPG = True Then
                num_tri = v_Grid.Item(aPoint_Group).PointCount
            Else
                num_tri = num_tri
            End If

            ss_xmax = 1
            ss_xcen = -1
            Dim DO_STEP As Boolean = True
            If vDoWork Then

                If aUSEPG = True Then
                    ptsmult = Points.Count - 1
                    ' In point-group mode the loop walks every drawing point, so the buffer is
                    ' sized to the whole Points collection.
                    ReDim myPoint_Array(Points.Count + 10)
                Else
                    ptsmult = num_tri - 1
                End If

                ' ss_xcen starts at -1 and is raised before use. In grid mode it runs from 0 to
                ' num_tri - 1, which is num_tri passes. With a point group it visits every drawing
                ' point index from 0 to Count - 1.
                Do Until ss_xcen = ptsmult
                    ' When ptsmult is -1 (no grid cells, or no drawing points) the Until test is
                    ' true at once and no sample is taken.
                    DO_STEP = True
                    ss_xcen = ss_xcen + 1

                    If aUSEPG = True Then

                        If v_Grid.Item(aPoint_Group).ContainsPoint(Points.Item(ss_xcen).Number) = True Then
                            myPoint_Array(ss_xcen) = Points.Item(ss_xcen).Easting
                            myPoint_Array(ss_xcen + 1) = Points.Item(ss_xcen).Northing
                            ss_xmax = ss_xmax + 1
                        Else
                            ' Points outside the group are skipped entirely: the grid cursor does
                            ' not advance and no elevation is sampled.
                            DO_STEP = False
                        End If
                    Else
                        ' Each pass writes X at ss_xcen and Y at ss_xcen + 1, overwriting the
                        ' previous pass's Y. This works because the pair is read back within the
                        ' same pass.
                        myPoint_Array(ss_xcen) = x
                        myPoint_Array(ss_xcen + 1) = y

                    End If

                    If DO_STEP = True Then

                        ' The cursor advances before the stored pair is read below, so the sample
                        ' uses the position from before this step.
                        x = x + X_Spacing
                        i2 = i2 + 1

                        ' Example: with 10 columns, i2 reaches 11 after the tenth point, so each
                        ' row holds points at xmin through xmin + 90 before y moves up.
                        If i2 > num_xpoints Then
                            i2 = 1
                            y = y + Y_Spacing : x = xmin
                            If y >= ymin And y <= ymax Then
                                If Global_Settings.Display_Grid = True Then
                                    ' Row separators sit half a spacing below the new row.
                                    ' Example: ymin 0 and Y_Spacing 10 put the first line at y =
                                    ' 5, from xmin to xmax.
                                    agdPoint(0) = xmin : agdPoint(1) = y - Y_Spacing / 2 : agdPoint(2) = 0
                                    aZPoint(0) = xmax : aZPoint(1) = y - Y_Spacing / 2 : aZPoint(2) = 0
                                    vDummyLine = ThisDrawing.ModelSpace.AddLine(agdPoint, aZPoint)
                                    ' The application name and surface name stored here are what
                                    ' the deletion scan at the start matches on.
                                    dxfCODES(0) = DxfCode.ExtendedDataRegAppName : dxfCODES(1) = DxfCode.ExtendedDataAsciiString : dxfDATA(0) = "Land Form" : dxfDATA(1) = bay_surface
                                    vDummyLine.SetXData((dxfCODES), (dxfDATA))
                                    vDummyLine.Linetype = Global_Settings.DG_Linetype
                                    vDummyLine.Layer = Global_Settings.DG_Layer
                                End If
                            End If
                        End If

                        vBoundpt1(0) = myPoint_Array(ss_xcen) : vBoundpt1(1) = myPoint_Array(ss_xcen + 1) : vBoundpt1(2) = 0
                        bdy_Point.X = vBoundpt1(0) : bdy_Point.Y = vBoundpt1(1)

                        ' Column separators are drawn only during the first row, from x -
                        ' X_Spacing/2 after the advance. Example: xmin 0 and spacing 10 give a
                        ' first line at x = 5, running from ymin - 5 to ymax - 5.
                        If y = ymin And x >= xmin And x <= xmax Then
                            If Global_Settings.Display_Grid = True Then
                                agdPoint(0) = x - X_Spacing / 2 : agdPoint(1) = y - Y_Spacing / 2 : agdPoint(2) = 0
                                aZPoint(0) = x - X_Spacing / 2 : aZPoint(1) = ymax - Y_Spacing / 2 : aZPoint(2) = 0
                                vDummyLine = ThisDrawing.ModelSpace.AddLine(agdPoint, aZPoint)
                                dxfCODES(0) = DxfCode.ExtendedDataRegAppName : dxfCODES(1) = DxfCode.ExtendedDataAsciiString : dxfDATA(0) = "Land Form" : dxfDATA(1) = bay_surface
                                vDummyLine.SetXData((dxfCODES), (dxfDATA))
                                vDummyLine.Linetype = Global_Settings.DG_Linetype
                                vDummyLine.Layer = Global_Settings.DG_Layer
                            End If
                        End If

                        ' Try first point+1 if surface not found at first point 
                        If P_Count = 0 Then bdy_Point.X = vBoundpt1(0) + 0.1 : bdy_Point.Y = vBoundpt1(1) + 0.1
                        ' A failed lookup, such as a position outside the surface, becomes -1, so
                        ' the test below rejects it instead of aborting the loop.
                        Try
                            Point_Elevation = oSurface.FindElevationAtXY(bdy_Point.X, bdy_Point.Y)
                        Catch ex As System.Exception
                            Point_Elevation = -1
                        End Try
                        ' Only elevations above zero are kept, so samples at zero or negative
                        ' elevation are dropped along with misses.
                        If Point_Elevation > 0 Then

                            Point_Elevation = oSurface.FindElevationAtXY(bdy_Point.X, bdy_Point.Y)

                            'Calculate design point data to be stored in the point file 
                            Calculate_Point(bdy_Point, bay_surface, Natural_Surface.Text, X_Spacing, Y_Spacing, Point_Elevation, True, 0, 0)
                            ' The design elevation is the bay surface value. The natural elevation
                            ' and all volumes come from the shared Calculated_Point filled by
                            ' Calculate_Point.
                            bdy_Point.Design_Elevation = Point_Elevation
                            bdy_Point.Natural_Elevation = Calculated_Point.Natural_Elevation

                            'Update Temp Bay Array with Values 
                            Temp_Bay_Points_Balance(P_Count).X = bdy_Point.X
                            ' Entries are packed by P_Count, so rejected positions leave no gaps.
                            Temp_Bay_Points_Balance(P_Count).Y = bdy_Point.Y
                            Temp_Bay_Points_Balance(P_Count).Natural_Elevation = bdy_Point.Natural_Elevation
                            Temp_Bay_Points_Balance(P_Count).Design_Elevation = bdy_Point.Design_Elevation
                            Temp_Bay_Points_Balance(P_Count).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation

                            Temp_Bay_Points_Balance(P_Count).Topsoil_Reinst_Volume = Calculated_Point.Topsoil_Reinst_Volume
                            Temp_Bay_Points_Balance(P_Count).Topsoil_Cut_Volume = Calculated_Point.Topsoil_Cut_Volume
                            Temp_Bay_Points_Balance(P_Count).Standard_Cut_Volume = Calculated_Point.Standard_Cut_Volume
                            Temp_Bay_Points_Balance(P_Count).Standard_Fill_Volume = Calculated_Point.Standard_Fill_Volume

                            Temp_Bay_Points_Balance(P_Count).Topsoil_inCUT_Volume = Calculated_Point.Topsoil_inCUT_Volume
                            Temp_Bay_Points_Balance(P_Count).Topsoil_inFILL_Volume = Calculated_Point.Topsoil_inFILL_Volume
                            Temp_Bay_Points_Balance(P_Count).Total_CUT_Volume = Calculated_Point.Total_CUT_Volume
                            Temp_Bay_Points_Balance(P_Count).Total_FILL_Volume = Calculated_Point.Total_FILL_Volume
                            Temp_Bay_Points_Balance(P_Count).Natural_Cut_Volume = Calculated_Point.Natural_Cut_Volume
                            Temp_Bay_Points_Balance(P_Count).Cut_Trigger = Calculated_Point.Cut_Trigger
                            Temp_Bay_Points_Balance(P_Count).Fill_Trigger = Calculated_Point.Fill_Trigger
                            ' P_Count advances only for accepted samples, so it equals the number
                            ' of filled entries.
                            P_Count = P_Count + 1
                        End If
                    End If
                Loop
            End If
        Catch ex As System.Exception
            ' Any failure in the body is logged to the form's event list instead of being raised,
            ' and the samples stored before the failure are kept.
            frm_Grade_Feature_Line.Add_Event(ex.Message)
        Finally
            ' Stores the index of the last filled entry, not the count, so no accepted samples
            ' gives -1.
            Total_Output_Points = P_Count - 1
            ' Runs on success and failure alike, so the temporary rectangle never remains in the
            ' drawing.
            If ss_bdy_feature IsNot Nothing Then ss_bdy_feature.Delete()
        End Try
    End Function

End Class
