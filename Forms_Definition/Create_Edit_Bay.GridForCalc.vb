Option Strict Off
Option Explicit On

Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AutoCAD.Interop.Common

Partial Class Create_Edit_Bay
	Inherits System.Windows.Forms.Form

    '---------------------------------------------------------
    '       ROUTINES TO PERFORM THE SEARCH FUNCTION
    '---------------------------------------------------------
    Function Create_Grid_For_Calc(ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef bay_surface As String, ByRef bay_index As Integer)
        Dim [Nothing] As Object
        g_oCivilApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        Dim oSurfs As AeccSurfaces
        Dim oSurface As AeccSurface
        Dim Natural_Elevation As Double

        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Function
        End If

        g_oDocument = g_oCivilApp.ActiveDocument

        oSurfs = g_oDocument.Surfaces
        oSurface = oSurfs(bay_surface)

        Dim objLayers

        Dim BDY_Polyline As AcadPolyline 'Defines the polyline variable used for processing

        Dim LWP As AcadLWPolyline 'Holds LWP to output to file
        Dim FKP() As Object

        Dim i As Double

        Dim Old_X As Double, Old_Y As Double
        Dim Buf_Point As POINT
        Dim Static_Point As POINT
        Dim New_Point As POINT

        Dim point(2) As Double
        Dim Normal_Point(2) As Double
        Dim Static_Point_Values(2) As Double

        Dim XOrdMin As Double
        Dim XOrdMax As Double
        Dim YOrdMin As Double
        Dim YOrdMax As Double
        'UPGRADE_WARNING: Array has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F4ED431-4E3D-475C-8AEC-B881C6E9DC2C"'
        Dim BDY_Vertices(14) As Double

        Dim Temp_Point As Object
        Dim oPoint As AcadPoint
        Dim num As Double
        Dim Num_GridLines As Integer
        Dim itmp As Integer = 0

        Dim Max_XY As Double
        Dim Min_XY As Double
        Dim Sum As Double

        Dim Counter_Active As Boolean
        Dim i_Response As String

        Dim Current_Index As Integer

        Dim mInt As Integer
        Dim B_I_Temp As Integer

        Current_Index = 0
        Dim sResult As String = ""

        Dim j As Integer

        Dim tmp_point As POINT

        'Turn the coordinates into a 3D polyline object
        Dim GW_2007 As Acad3DPolyline

        'Draw the new boundary around the selected bay
        oSurface.ExtractBorder(AeccDisplayOrientation.aeccDisplayOrientationPlan)

        ' ExtractBorder adds the border as the newest entity, so it is picked up as the last item
        ' in model space; nothing may be added to the drawing between these two calls.
        GW_2007 = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)

        GW_2007.Layer = Global_Settings.BDY_Layer 'This is important to keep the programs consistant

        ' Coordinates holds X,Y,Z triples and this array holds X,Y pairs. For 4 vertices UBound is
        ' 11, (11/3)*2 = 7.33 rounds to 7, giving 8 slots for 4 pairs.
        Dim Bay_Vertices1(((UBound(GW_2007.Coordinates) / 3) * 2)) As Double

        ' i is a Double, so the bound 11/3 = 3.67 is not rounded and the loop visits vertices 0 to
        ' 3.
        For i = 0 To UBound(GW_2007.Coordinates) / 3
            Temp_Point = GW_2007(i)

            Bay_Vertices1((itmp)) = Temp_Point(0)
            Bay_Vertices1((itmp + 1)) = Temp_Point(1)
            itmp = itmp + 2
            'find the min/max around the bay
            If i = 0 Then
                XOrdMax = Temp_Point(0)
                XOrdMin = Temp_Point(0)
                YOrdMax = Temp_Point(1)
                YOrdMin = Temp_Point(1)
            Else
                If Temp_Point(0) > XOrdMax Then
                    XOrdMax = Temp_Point(0)
                End If

                If Temp_Point(0) < XOrdMin Then
                    XOrdMin = Temp_Point(0)
                End If

                If Temp_Point(1) > YOrdMax Then
                    YOrdMax = Temp_Point(1)
                End If

                If Temp_Point(1) < YOrdMin Then
                    YOrdMin = Temp_Point(1)
                End If
            End If
        Next i

        ' The extracted border is only needed for its vertices and extents, so it is removed once
        ' they are copied.
        GW_2007.Delete()

        ' This is a closed rectangle around the bay extents, built as five X,Y,Z vertices with the
        ' first repeated at the end.
        BDY_Vertices(0) = XOrdMin
        BDY_Vertices(1) = YOrdMin
        BDY_Vertices(2) = 0
        BDY_Vertices(3) = XOrdMin
        BDY_Vertices(4) = YOrdMax
        BDY_Vertices(5) = 0
        BDY_Vertices(6) = XOrdMax
        BDY_Vertices(7) = YOrdMax
        BDY_Vertices(8) = 0
        BDY_Vertices(9) = XOrdMax
        BDY_Vertices(10) = YOrdMin
        BDY_Vertices(11) = 0
        'close loop of the polyline
        BDY_Vertices(12) = XOrdMin
        BDY_Vertices(13) = YOrdMin
        BDY_Vertices(14) = 0

        BDY_Polyline = ThisDrawing.ModelSpace.AddPolyline(BDY_Vertices)

        'Redefine the LWP and populate it with the coordinates from GW_2007 in place of BDY
        LWP = ThisDrawing.ModelSpace.AddLightWeightPolyline(Bay_Vertices1)

        ' Division by the spacing is rounded to Integer. A 100 wide bay at spacing 15 gives 6.67,
        ' so 7 columns. A spacing of zero divides to infinity and the conversion throws.
        Num_GridLines = (XOrdMax - XOrdMin) / X_Spacing
        Dim Num_GridLines1 As Integer
        Num_GridLines1 = (YOrdMax - YOrdMin) / Y_Spacing

        ' Points are stored as pairs from slot 1 up, so 2 * num + 1 slots are needed. With 7 x 5 =
        ' 35 points, the last pair lands in slots 69 and 70.
        num = Num_GridLines * Num_GridLines1
        ReDim FKP(((num * 2)))

        Old_X = XOrdMin
        Old_Y = YOrdMin
        'Set a couple start values
        Dim Current_GridLine As Integer = 1
        Dim Current_Row As Integer = 1
        Counter_Active = True

        ' Above 20000 points the user must confirm; No skips the whole grid.
        If num > 20000 Then
            '1538 ROUTINE TO DEAL WITH LARGER GRIDS - whole next section
            i_Response = MsgBox("It may take a few minutes to process a grid with the spacing currently specified. Do you want to continue?", MsgBoxStyle.YesNo, "WARNING!")
            If i_Response = MsgBoxResult.Yes Then
                'They say yes let them extend the time. QC/QA is complete at this point in the application (in theory)
                Counter_Active = True
            Else
                'User says No! Lets ignore this file and move on
                Counter_Active = False
            End If
        Else
            i_Response = "D"
            Counter_Active = True
        End If

        j = 1
        Try
        If Counter_Active = True Then
            '1550
            For i = 1 To num
                'assign temp variable to hold points before processing
                FKP(j) = Old_X
                FKP(j + 1) = Old_Y

                'create new coordinates off of which to process the zig zag grid
                Old_X = Old_X + X_Spacing

                Current_GridLine = Current_GridLine + 1

                If Current_GridLine > Num_GridLines Then
                    Current_GridLine = 1
                    Old_Y = Old_Y + Y_Spacing
                    'flip x so its always minimum value
                    Old_X = XOrdMin
                End If

                point(0) = (FKP(j))
                point(1) = (FKP(j + 1))
                point(2) = 0

                'Set the swing point for the rotation of the point so that it is centered on hte polyline
                Static_Point_Values(0) = (((XOrdMax - XOrdMin) / 2) + XOrdMin)
                Static_Point_Values(1) = (((YOrdMax - YOrdMin) / 2) + YOrdMin)
                Static_Point_Values(2) = 0

                'To move the point
                'set the template points to swing on
                Static_Point.X = Static_Point_Values(0)
                Static_Point.Y = Static_Point_Values(1)

                ' tmp_point is moved to the rotated position below, so the stored point is where
                ' the elevation is looked up.
                tmp_point.X = point(0)
                tmp_point.Y = point(1)

                'offset the first point for the application to cut the boundary correctly - fuzzy point
                If Current_Index = 0 Then
                    tmp_point.X = (point(0) + 0.1)
                    tmp_point.Y = (point(1) + 0.1)
                End If

                Buf_Point.X = point(0)
                Buf_Point.Y = point(1)

                ' Grid_Rotation.Text is converted to degrees here, so non-numeric text throws.
                ' Positive angles turn the grid counterclockwise.
                New_Point.X = RotatePoint(Buf_Point, Static_Point, Grid_Rotation.Text).X
                New_Point.Y = RotatePoint(Buf_Point, Static_Point, Grid_Rotation.Text).Y

                point(0) = New_Point.X
                point(1) = New_Point.Y
                tmp_point.X = point(0) + (tmp_point.X - Buf_Point.X)
                tmp_point.Y = point(1) + (tmp_point.Y - Buf_Point.Y)

                point(2) = 0

                'verify the new gridpoint is IN the Vertex_Polygon but always set the first point
                Dim tmp_Natural_Elevation As Double

                'Added the try catch statements so that the program would function when there are
                'null values for the natural surface.
                Try
                    tmp_Natural_Elevation = oSurface.FindElevationAtXY(point(0), point(1))
                Catch ex As Exception
                    tmp_Natural_Elevation = -1
                End Try

                ' Points off the surface were marked -1, and this test drops them; it also drops
                ' any point whose ground level is zero or below.
                If tmp_Natural_Elevation > 0 Then
                    ' Calculate_Point fills Calculated_Point, which is read on the next lines, so
                    ' this call must stay before them.
                    Calculate_Point(tmp_point, bay_surface, (Natural_Surface.Text), X_Spacing, Y_Spacing, tmp_Natural_Elevation, True, 0, 0) 'Returns the point_calculations udt. Hate private subs that do everything!

                    tmp_point.Design_Elevation = Calculated_Point.Design_Elevation
                    tmp_point.Natural_Elevation = Calculated_Point.Natural_Elevation

                    ' Entries are written from index 0 with no bound check here, so
                    ' Temp_Bay_Points_Balance must hold up to num points.
                    Temp_Bay_Points_Balance(Current_Index).X = tmp_point.X
                    Temp_Bay_Points_Balance(Current_Index).Y = tmp_point.Y
                    Temp_Bay_Points_Balance(Current_Index).Natural_Elevation = tmp_point.Natural_Elevation
                    Temp_Bay_Points_Balance(Current_Index).Design_Elevation = tmp_point.Design_Elevation
                    Temp_Bay_Points_Balance(Current_Index).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation
                    Current_Index = Current_Index + 1
                Else
                End If
                j = j + 2
            Next i
        End If

        ' This holds the last index used, not a count: 35 stored points give 34, and no stored
        ' points give -1.
        Total_Output_Points = Current_Index - 1

        Finally
        'Delete the Ref Polyline and LWP
        BDY_Polyline.Delete()
        LWP.Delete()
        End Try

    End Function

    Private Sub CommandButton10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton10.Click
        Dim Temp_X_Spacing As Double
        Dim Temp_Y_Spacing As Double
        Dim Temp_Surface As String
        Dim Temp_Bay As Integer

        ' Under Option Strict Off the text is converted implicitly, and a non-numeric entry throws
        ' before any grid is built.
        Temp_X_Spacing = GS_X.Text
        Temp_Y_Spacing = GS_Y.Text
        Temp_Surface = Design_Surface.Text
        ' The bay index is always 1 from this button.
        Temp_Bay = CShort("1")

        Create_Grid_For_Calc(Temp_X_Spacing, Temp_Y_Spacing, Temp_Surface, Temp_Bay)

    End Sub

    'Inside The Polyline
    Public Function PtIsInsideLWP(ByRef StartPt As Object, ByRef LWP As AcadLWPolyline) As Boolean
        Dim [Nothing] As Object
        Dim Ray As AcadRay
        Dim dir_vect(2) As Double

        dir_vect(0) = StartPt(0) + 1
        dir_vect(1) = StartPt(1)
        dir_vect(2) = StartPt(2)

        ' The ray runs from StartPt in the +X direction and is added to the drawing only long
        ' enough to intersect it.
        Ray = ThisDrawing.ModelSpace.AddRay(StartPt, dir_vect)

        'Use intersectwith to  check the number of intersections between the ray and the polyline
        Dim PointInt As Object
        PointInt = Ray.IntersectWith(LWP, AcExtendOption.acExtendNone)
        Ray.Delete()
        Dim TimesCrossed As Integer
        For TimesCrossed = LBound(PointInt) To UBound(PointInt)
            TimesCrossed = TimesCrossed + 1
        Next TimesCrossed

        ' IntersectWith returns three coordinates per crossing, hence the division by 3.
        TimesCrossed = TimesCrossed / 3

        ' An odd number of crossings means the point lies inside the polyline.
        If TimesCrossed And 1 Then
            PtIsInsideLWP = True
        Else
            PtIsInsideLWP = False
        End If

        Ray = Nothing

    End Function

    ''' <summary>
    ''' This works in Single precision, so 90 degrees gives about 1.5707964.
    ''' </summary>
    Function D2R(ByVal Angle As Single) As Single
        D2R = Angle / 180 * Math.PI
    End Function

    ''' <summary>
    ''' This rotates counterclockwise about pOrigin. Turning (10, 0) by 90 degrees about (0, 0)
    ''' gives approximately (0, 10).
    ''' </summary>
    Function RotatePoint(ByRef pPoint As POINT, ByRef pOrigin As POINT, ByVal Degrees As Single) As POINT
        Dim Result As POINT
        Result.X = CDbl(pOrigin.X + (Math.Cos(D2R(Degrees)) * (pPoint.X - pOrigin.X)) - (Math.Sin(D2R(Degrees)) * (pPoint.Y - pOrigin.Y)))
        Result.Y = CDbl(pOrigin.Y + (Math.Sin(D2R(Degrees)) * (pPoint.X - pOrigin.X)) + (Math.Cos(D2R(Degrees)) * (pPoint.Y - pOrigin.Y)))
        RotatePoint = Result
    End Function

    Function Update_Grade_Form_Data()

        Forms_Definition.frm_Grade_Feature_Line.SC_Text.Text = FormatNumber(Bays(1).Total_SC, Global_Settings.Decimal_Places) & ""
        Forms_Definition.frm_Grade_Feature_Line.SF_Text.Text = FormatNumber(Bays(1).Total_SF, Global_Settings.Decimal_Places) & ""
        ' A positive surplus of fill over cut is labelled FILL in dark green (OLE colours are
        ' BGR). Zero or negative is labelled CUT in dark red.
        If Bays(1).Total_SF - Bays(1).Total_SC > 0 Then
            Forms_Definition.frm_Grade_Feature_Line.NSV_Text.Text = FormatNumber(Bays(1).Total_SF - Bays(1).Total_SC, Global_Settings.Decimal_Places) & "   (FILL)"
            Forms_Definition.frm_Grade_Feature_Line.NSV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
        Else
            Forms_Definition.frm_Grade_Feature_Line.NSV_Text.Text = FormatNumber(Bays(1).Total_SF - Bays(1).Total_SC, Global_Settings.Decimal_Places) & "   (CUT)"
            Forms_Definition.frm_Grade_Feature_Line.NSV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)
        End If

        Forms_Definition.frm_Grade_Feature_Line.TC_Text.Text = FormatNumber(Bays(1).Total_TC, Global_Settings.Decimal_Places) & ""
        Forms_Definition.frm_Grade_Feature_Line.RT_Text.Text = FormatNumber(Bays(1).Total_TTC + Bays(1).Total_TTF, Global_Settings.Decimal_Places) & ""

        Forms_Definition.frm_Grade_Feature_Line.TTC.Text = FormatNumber(Bays(1).Total_TTC, Global_Settings.Decimal_Places) & ""
        Forms_Definition.frm_Grade_Feature_Line.TTF.Text = FormatNumber(Bays(1).Total_TTF, Global_Settings.Decimal_Places) & ""

        If Bays(1).Total_RT - Bays(1).Total_TC > 0 Then
            Forms_Definition.frm_Grade_Feature_Line.NV_Text.Text = FormatNumber(Bays(1).Total_RT - Bays(1).Total_TC, Global_Settings.Decimal_Places) & "   (FILL)"
            Forms_Definition.frm_Grade_Feature_Line.NV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
        Else
            Forms_Definition.frm_Grade_Feature_Line.NV_Text.Text = FormatNumber(Bays(1).Total_RT - Bays(1).Total_TC, Global_Settings.Decimal_Places) & "   (CUT)"
            Forms_Definition.frm_Grade_Feature_Line.NV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)
        End If

        Forms_Definition.frm_Grade_Feature_Line.Haul_Text.Text = FormatNumber(Haulage_Distance, Global_Settings.Decimal_Places) & ""

        Forms_Definition.frm_Grade_Feature_Line.Bay_Area.Text = FormatNumber(Bays(1).Total_ACRE, Global_Settings.Decimal_Places) & ""
        ' A Total_ACRE of zero gives Infinity or NaN here rather than an error, because the
        ' division is Double.
        Forms_Definition.frm_Grade_Feature_Line.CUTHA_Text.Text = FormatNumber(Bays(1).Total_Cut / Bays(1).Total_ACRE, Global_Settings.Decimal_Places) & ""

        Forms_Definition.frm_Grade_Feature_Line.Bay_Elevations.Text = "Max: " & Bays(1).Max_Elevation & " " & "Min: " & Bays(1).Min_Elevation

        Forms_Definition.frm_Grade_Feature_Line.To_CUT.Text = FormatNumber(Bays(1).Total_Cut, Global_Settings.Decimal_Places) & ""
        Forms_Definition.frm_Grade_Feature_Line.To_FILL.Text = FormatNumber(Bays(1).Total_Fill, Global_Settings.Decimal_Places) & ""

        Forms_Definition.frm_Grade_Feature_Line.ABS_CUTFILL.Text = Math.Abs(Bays(1).Total_Fill + Bays(1).Total_Cut)
        Forms_Definition.frm_Grade_Feature_Line.Batch_Z.Text = Bays(1).Max_Elevation

        Forms_Definition.frm_Grade_Feature_Line.aCenter_X.Text = Bays(1).Center_X
        Forms_Definition.frm_Grade_Feature_Line.aCenter_Y.Text = Bays(1).Center_Y

        ' This display routine also writes the per-area values back onto the bay, so callers may
        ' rely on it running.
        Bays(1).CutHA = Bays(1).Total_SC / Bays(1).Total_ACRE
        Bays(1).Total_CutHA = Bays(1).Total_Cut / Bays(1).Total_ACRE

        Forms_Definition.frm_Grade_Feature_Line.aCFRatio.Text = Calc_Settings.CF_Ratio

        Forms_Definition.frm_Grade_Feature_Line.Bay_Width.Text = Bays(1).Bay_Width

        If Bays(1).NoLabels = True Then
            Forms_Definition.frm_Grade_Feature_Line.No_Labels.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Forms_Definition.frm_Grade_Feature_Line.No_Labels.CheckState = System.Windows.Forms.CheckState.Unchecked 'Sets the correct value for existing polylines
        End If

    End Function

End Class
