' Builds a grid of sample points over a Civil 3D surface for the bay form, fills a shared point
' array with natural, design and subgrade elevations, and copies the first bay's totals into the
' grading form. Create_Grid_For_Calc takes the bounding box of the surface border and steps
' through it row by row at the given spacings. It rotates each point about the box centre with
' RotatePoint and D2R, then asks the surface for an elevation. Only points with a positive
' elevation go to Calculate_Point, whose output is read from the shared Calculated_Point and
' stored in Temp_Bay_Points_Balance, with Total_Output_Points left at the last used index. The
' button handler starts this from the form's text boxes, and Update_Grade_Form_Data reads Bays(1)
' and also writes two ratios back into it.
Imports System.Math
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row spacing of the grid; the click handler passes its text, converted to Double.
    ''' </summary>
    Public WithEvents GS_Y As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Column spacing of the grid, passed the same way as GS_Y.
    ''' </summary>
    Public WithEvents GS_X As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Rotation in degrees applied to every grid point about the centre of the surface's bounding
    ''' box; it is read again for each point, so it must hold a number for the whole run.
    ''' </summary>
    Public WithEvents Grid_Rotation As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its text is the name used to look up the surface in the drawing's Surfaces collection.
    ''' </summary>
    Public WithEvents Design_Surface As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Fills Temp_Bay_Points_Balance from index 0 and sets Total_Output_Points; no return value is
    ''' assigned, so callers get Nothing. The surface border is removed from the drawing, and two
    ''' polylines exist only while the function runs.
    ''' </summary>
    Function Create_Grid_For_Calc(ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef bay_surface As String, ByRef bay_index As Int16)

        Dim oApp As AcadApplication
        Dim i, j As Short
        Dim Xmin, Ymin As Double
        Dim Hyp_Range As Double
        Dim ang_Rad As Double
        Dim ang_Deg As Single
        Dim Ang_Rise, Ang_Run, X_Coord, Y_Coord As Double

        Dim pPoint As POINT
        Dim pOrigin As POINT
        Dim Oscale, rPoint As POINT
        Dim Temp_Elev As Double
        Dim Points(14) As Double
        Dim row_state As Double
        Dim Draw_BDY_Layer As Boolean
        Dim strDist As Double, strRight As Double
        Dim Col_Count, Row_Count As Int16
        Dim Message_Result As String
        Dim Temp_Point3D As POINT

        Dim Temp_Bay_Index As Integer
        Dim Temp_Points_INDEX As Int16
        Dim Message_String As String
        Dim Temp_Bay_Index_Text As String

        'Check if the AECC C3D application already exists and get it's handle so that we can register with it,
        'if it is not currently running we need to start it
        oApp = ThisDrawing.Application
        ' The ProgID ties the lookup to one Civil 3D interface release; if no object comes back
        ' the function stops before touching the drawing.
        g_oCivilApp = oApp.GetInterfaceObject("AeccXUiLand.AeccApplication.12.0")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.12.0, exit.")
            Exit Function
        End If

        'Get the currently active drawing
        g_oDocument = g_oCivilApp.ActiveDocument

        'Get the Surfaces collection of the active drawing
        Dim _surfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        _surfaces = g_oDocument.Surfaces

        Dim _Surface As Autodesk.AECC.Interop.Land.AeccSurface
        ' bay_surface must match the name of a surface in the active drawing.
        _Surface = _surfaces.Item(bay_surface) 'Existing

        Dim BDY As Autodesk.AutoCAD.Interop.Common.Acad3DPolyline

        Dim Bay_PP As Autodesk.AutoCAD.Interop.Common.AcadPolyline
        Dim Acad_Point_Object, Radius_Factor As Object

        Dim Count As Double, Test_Count, Counter As Short, Offset As Double
        Dim Max_X, Max_Y, Min_X, Min_Y As Double

        Dim LWD() As Double
        Dim Acad_LWP As Autodesk.AutoCAD.Interop.Common.AcadLWPolyline
        Dim Acad_SET_LWP As Autodesk.AutoCAD.Interop.Common.AcadLWPolyline
        Dim Grid_Multiplier As Double

        Dim sortedArray As Array

        Dim temp_Start, Temp_End As Double



        Dim Rows, Columns As Integer
        Dim Total_Grid_Area As Double
        Dim Point_Values() As Object
        Dim i_Coord, j_Coord, X_Start, Y_Start As Double
        Dim Drawing_Grid_Area As Double
        Dim m As Double, n As Short

        Dim Grid_Points(2) As Double
        Dim Center_Points(2) As Double
        Dim Temp_Elevation As Double
        Dim RotateToPoint, CenterPoint As POINT
        Dim RotatedPoint As POINT

        Dim Updated_Counter As Integer = 0
        Dim Temp_Calc_Result As String

        Dim Continue_Grid As Boolean
        Dim Threed_Point_Collection(2) As Double

        'Creating a 3Dpoly Object of the polygon border of a surface
        _Surface.ExtractBorder(Autodesk.AECC.Interop.Land.AeccDisplayOrientation.aeccDisplayOrientationPlan)

        ' ExtractBorder adds the border to model space, and the code takes it as the newest
        ' entity, the last item of the collection.
        BDY = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)

        BDY.Layer = Global_Settings.BDY_Layer

        ' Coordinates holds x, y, z per vertex, so UBound/3 is the last vertex index and the 2D
        ' array needs two slots per vertex; 4 vertices give UBound 11, vertex indexes 0 to 3 and
        ' LWD indexes 0 to 7.
        ReDim LWD(UBound(BDY.Coordinates) / 3 * 2)
        Dim j_index As Int16 = 0

        ' Copies each vertex's X and Y into LWD and tracks the bounding box, seeding min and max
        ' from the first vertex.
        For Count = 0 To UBound(BDY.Coordinates) / 3
            Acad_Point_Object = BDY(Count)
            LWD(j_index) = Acad_Point_Object(0)
            LWD(j_index + 1) = Acad_Point_Object(1)
            j_index = j_index + 2
            If Count = 0 Then
                Max_X = Acad_Point_Object(0)
                Min_X = Acad_Point_Object(0)
                Max_Y = Acad_Point_Object(1)
                Min_Y = Acad_Point_Object(1)
            Else
                If Acad_Point_Object(0) > Max_X Then
                    Max_X = Acad_Point_Object(0)
                End If
                If Acad_Point_Object(0) < Min_X Then
                    Min_X = Acad_Point_Object(0)
                End If
                If Acad_Point_Object(1) > Max_Y Then
                    Max_Y = Acad_Point_Object(1)
                End If
                If Acad_Point_Object(1) < Min_Y Then
                    Min_Y = Acad_Point_Object(1)
                End If
            End If

        Next
        ' The border is needed only for its coordinates, so it is removed once they are copied.
        BDY.Delete()

        ' Five vertices trace the bounding box and end on the first corner so the outline closes:
        ' (Min_X,Min_Y), (Min_X,Max_Y), (Max_X,Max_Y), (Max_X,Min_Y), then back to the start.
        Points(0) = Min_X
        Points(1) = Min_Y
        Points(2) = 0
        Points(3) = Min_X
        Points(4) = Max_Y

        Points(5) = 0
        Points(6) = Max_X
        Points(7) = Max_Y
        Points(8) = 0
        Points(9) = Max_X
        Points(10) = Min_Y
        Points(11) = 0
        Points(12) = Min_X
        Points(13) = Min_Y
        Points(14) = 0
        Bay_PP = ThisDrawing.ModelSpace.AddPolyline(Points)

        Acad_LWP = ThisDrawing.ModelSpace.AddLightWeightPolyline(LWD)

        ' Counts are rounded to Integer, so the grid can stop short of the box or run slightly
        ' past it; a width of 105 at spacing 10 gives 10.5, which VB rounds to the even 10.
        Columns = (Max_X - Min_X) / X_Spacing
        Rows = (Max_Y - Min_Y) / Y_Spacing
        Total_Grid_Area = Columns * Rows

        ' Only indexes 1 to Total_Grid_Area + 1 are written, and each pass overwrites the pair
        ' left by the one before.
        ReDim Point_Values(Total_Grid_Area * 2)
        X_Start = Min_X
        Y_Start = Min_Y
        j = 1
        i = 1
        Continue_Grid = True
        ' Above 20000 points the user can cancel; declining skips the loop, but the Finally block
        ' still removes the temporary polylines.
        If Total_Grid_Area > 20000 Then
            Message_Result = MsgBox("It may take a few minutes to process a grid with the spacing currently specified. Do you want to continue?", MsgBoxStyle.YesNo, "WARNING!")
            If Message_Result = MsgBoxResult.Yes Then
                Continue_Grid = True
            Else
                Continue_Grid = False
            End If
        Else
            Message_Result = "D"
            Continue_Grid = True
        End If

        Try
        If Continue_Grid = True Then
            Temp_Bay_Index = 1

            ' Walks the grid row by row from the lower-left corner: each pass stores the current
            ' point, then advances X, and after Columns points X resets and Y moves up one
            ' spacing. With Columns = 3, m = 1, 2, 3 give X = Min_X, Min_X + dx, Min_X + 2dx on
            ' the first row, and m = 4 starts the next row.
            For m = 1 To Total_Grid_Area
                Point_Values(Temp_Bay_Index) = X_Start
                Point_Values(Temp_Bay_Index + 1) = Y_Start
                X_Start = X_Start + X_Spacing
                i = i + 1
                If i > Columns Then
                    i = 1
                    Y_Start = Y_Start + Y_Spacing
                    X_Start = Min_X
                End If
                ' Temp_Bay_Index rises in step with m, so indexes m and m + 1 hold the pair stored
                ' just above.
                Threed_Point_Collection(0) = Point_Values(m)
                Threed_Point_Collection(1) = Point_Values(m + 1)
                Threed_Point_Collection(2) = 0

                Temp_Point3D.X = Point_Values(m)
                Temp_Point3D.Y = Point_Values(m + 1)
                ' Until the first point is kept, each point is nudged 0.1 in X and Y for the
                ' calculation, while the elevation lookup still uses the un-nudged rotated
                ' position.
                If Updated_Counter = 0 Then
                    Temp_Point3D.X = Point_Values(m) + 0.1
                    Temp_Point3D.Y = Point_Values(m + 1) + 0.1

                End If
                pPoint.X = Threed_Point_Collection(0)
                pPoint.Y = Threed_Point_Collection(1)

                ' The rotation centre is the middle of the bounding box; it is recomputed on every
                ' pass although it does not change.
                Grid_Points(0) = (Max_X - Min_X) / 2 + Min_X
                Grid_Points(1) = ((Max_Y - Min_Y) / 2 + Min_Y)
                Grid_Points(2) = 0
                pOrigin.X = Grid_Points(0)
                pOrigin.Y = Grid_Points(1)


                ' Temp_Point3D is moved to the rotated position used for the elevation lookup.
                ' Text that is not numeric makes the conversion to Single throw.
                rPoint.X = RotatePoint(pPoint, pOrigin, Grid_Rotation.Text).X ' Call function to rotate point
                rPoint.Y = RotatePoint(pPoint, pOrigin, Grid_Rotation.Text).Y ' Call function to rotate point

                Threed_Point_Collection(0) = rPoint.X
                Threed_Point_Collection(1) = rPoint.Y
                ' The offset is added after rotating, so the 0.1 nudge stays along the drawing
                ' axes rather than turning with the grid.
                Temp_Point3D.X = rPoint.X + (Temp_Point3D.X - pPoint.X)
                Temp_Point3D.Y = rPoint.Y + (Temp_Point3D.Y - pPoint.Y)
                Threed_Point_Collection(2) = 0

                ' Points off the surface, or any failed lookup, get -1 so the test below drops
                ' them.
                Try
                    Temp_Elevation = _Surface.FindElevationAtXY(Threed_Point_Collection(0), Threed_Point_Collection(1))
                Catch ex As System.Exception
                    Temp_Elevation = -1
                End Try

                ' Only strictly positive elevations are kept, so a surface at or below zero yields
                ' no points; the stored values come from the shared Calculated_Point that
                ' Calculate_Point fills.
                If Temp_Elevation > 0 Then
                    Temp_Calc_Result = Calculate_Point(Temp_Point3D, bay_surface, Natural_Surface.Text, X_Spacing, Y_Spacing, Temp_Elevation, True, 0, 0)
                    Temp_Point3D.Design_Elevation = Calculated_Point.Design_Elevation
                    Temp_Point3D.Natural_Elevation = Calculated_Point.Natural_Elevation
                    ' Kept points pack densely from index 0, whatever their grid position.
                    Temp_Bay_Points_Balance(Updated_Counter).X = Temp_Point3D.X
                    Temp_Bay_Points_Balance(Updated_Counter).Y = Temp_Point3D.Y
                    Temp_Bay_Points_Balance(Updated_Counter).Natural_Elevation = Temp_Point3D.Natural_Elevation
                    Temp_Bay_Points_Balance(Updated_Counter).Design_Elevation = Temp_Point3D.Design_Elevation
                    Temp_Bay_Points_Balance(Updated_Counter).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation

                    Updated_Counter = Updated_Counter + 1
                End If
                Temp_Bay_Index = Temp_Bay_Index + 1
            Next
        End If
        ' This is the index of the last stored point, not a count: three kept points give 2, and
        ' none gives -1.
        Total_Output_Points = Updated_Counter - 1
        Finally
        ' Runs even when the grid is declined, so the drawing keeps neither temporary polyline.
        Bay_PP.Delete()
        Acad_LWP.Delete()
        End Try

    End Function
    Private Sub CommandButton10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Temp_resutl As String

        ' The parentheses pass the text as values, converted implicitly to Double and Int16;
        ' non-numeric spacing text throws before the grid starts.
        Temp_resutl = Create_Grid_For_Calc((GS_X.Text), (GS_Y.Text), (Design_Surface.Text), "1")

    End Sub

    ''' <summary>
    ''' Even-odd test that casts a ray from StartPt toward +X and counts its crossings with LWP; the
    ''' ray is added to model space only for the test and deleted straight after.
    ''' </summary>
    Function PtIsInsideLWP(ByRef StartPt As Object, ByRef LWP As AcadLWPolyline) As Boolean

        Dim oRaydum As AcadRay
        Dim sDirection(2) As Double

        ' The second point, one unit to the right of the start, only sets the ray's direction.
        sDirection(0) = StartPt(0) + 1
        sDirection(1) = StartPt(1)
        sDirection(2) = StartPt(2)

        ' Use the ray objects to check for intersections
        oRaydum = ThisDrawing.ModelSpace.AddRay(StartPt, sDirection)
        ' IntersectWith returns the crossings as flat x, y, z triples; acExtendNone keeps the
        ' outline at its drawn length.
        Dim points As Object = oRaydum.IntersectWith(LWP, AcExtendOption.acExtendNone)
        oRaydum.Delete()

        ' Check to see if the start point is within the polygon
        Dim count As Int16
        For count = LBound(points) To UBound(points)
            count = count + 1
        Next
        count = count / 3
        ' An odd value means inside: a ray from an interior point leaves a closed outline one more
        ' time than it enters it.
        If (count And 1) Then
            PtIsInsideLWP = True
        Else
            PtIsInsideLWP = False
        End If

        oRaydum = Nothing

    End Function
    ''' <summary>
    ''' Converts degrees to radians in single precision; 90 gives about 1.5708 and 180 about
    ''' 3.14159.
    ''' </summary>
    Function D2R(Angle As Single) As Single
        D2R = (Angle / 180.0F) * 3.14159265358979
    End Function

    ''' <summary>
    ''' Counterclockwise rotation about pOrigin: offsets from the origin are turned by the angle and
    ''' added back. Rotating (10, 0) by 90 degrees about (0, 0) gives about (0, 10), with X not
    ''' exactly zero because of single precision; only X and Y are set on the result.
    ''' </summary>
    Function RotatePoint(ByRef pPoint As POINT, ByRef pOrigin As POINT, Degrees As Single) As POINT
        ' Use D2R(Degree Angle) to translate degrees to rads
        RotatePoint.X = pOrigin.X + (Cos(D2R(Degrees)) * (pPoint.X - pOrigin.X) - Sin(D2R(Degrees)) * (pPoint.Y - pOrigin.Y))
        RotatePoint.Y = pOrigin.Y + (Sin(D2R(Degrees)) * (pPoint.X - pOrigin.X) + Cos(D2R(Degrees)) * (pPoint.Y - pOrigin.Y))
    End Function
    ''' <summary>
    ''' Shows the totals of Bays(1) in frm_Grade_Feature_Line, each rounded to
    ''' Global_Settings.Decimal_Places, and stores CutHA and Total_CutHA back into that bay; no
    ''' return value is assigned.
    ''' </summary>
    Public Function Update_Grade_Form_Data()
        frm_Grade_Feature_Line.SC_Text.Text = FormatNumber(Bays(1).Total_SC, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.SF_Text.Text = FormatNumber(Bays(1).Total_SF, Global_Settings.Decimal_Places) & ""

        ' A positive difference is labelled fill, and zero or negative falls to cut; SF 120 and SC
        ' 150 show -30 (CUT).
        If (Bays(1).Total_SF - Bays(1).Total_SC) > 0 Then
            frm_Grade_Feature_Line.NSV_Text.Text = FormatNumber(Bays(1).Total_SF - Bays(1).Total_SC, Global_Settings.Decimal_Places) & "   " & "(FILL)"
            frm_Grade_Feature_Line.NSV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)    'GREEN
        Else
            frm_Grade_Feature_Line.NSV_Text.Text = FormatNumber(Bays(1).Total_SF - Bays(1).Total_SC, Global_Settings.Decimal_Places) & "   " & "(CUT)"
            frm_Grade_Feature_Line.NSV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(128) 'RED
        End If

        frm_Grade_Feature_Line.TC_Text.Text = FormatNumber(Bays(1).Total_TC, Global_Settings.Decimal_Places) & ""
        ' The figure shown is TTC plus TTF.
        frm_Grade_Feature_Line.RT_Text.Text = FormatNumber(Bays(1).Total_TTC + Bays(1).Total_TTF, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.TTC.Text = FormatNumber(Bays(1).Total_TTC, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.TTF.Text = FormatNumber(Bays(1).Total_TTF, Global_Settings.Decimal_Places) & ""

        ' Same sign rule as above, with Total_RT weighed against Total_TC.
        If (Bays(1).Total_RT - Bays(1).Total_TC) > 0 Then
            frm_Grade_Feature_Line.NV_Text.Text = FormatNumber(Bays(1).Total_RT - Bays(1).Total_TC, Global_Settings.Decimal_Places) & "   " & "(FILL)"
            frm_Grade_Feature_Line.NV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)    'GREEN
        Else
            frm_Grade_Feature_Line.NV_Text.Text = FormatNumber(Bays(1).Total_RT - Bays(1).Total_TC, Global_Settings.Decimal_Places) & "   " & "(CUT)"
            frm_Grade_Feature_Line.NV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(128) 'RED
        End If

        frm_Grade_Feature_Line.Haul_Text.Text = FormatNumber(Haulage_Distance, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.Bay_Area.Text = FormatNumber(Bays(1).Total_ACRE, Global_Settings.Decimal_Places) & ""

        ' Cut per unit area divides by Total_ACRE, so the bay needs a nonzero area for a
        ' meaningful figure.
        frm_Grade_Feature_Line.CUTHA_Text.Text = FormatNumber(Bays(1).Total_Cut / Bays(1).Total_ACRE, Global_Settings.Decimal_Places) & ""

        ' Elevations and centre coordinates are shown as stored, not rounded like the totals.
        frm_Grade_Feature_Line.Bay_Elevations.Text = "Max: " & Bays(1).Max_Elevation & " " & "Min: " & Bays(1).Min_Elevation
        frm_Grade_Feature_Line.To_CUT.Text = FormatNumber(Bays(1).Total_Cut, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.To_FILL.Text = FormatNumber(Bays(1).Total_Fill, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.ABS_CUTFILL.Text = Abs(Bays(1).Total_Fill + Bays(1).Total_Cut)
        frm_Grade_Feature_Line.Batch_Z.Text = Bays(1).Max_Elevation
        frm_Grade_Feature_Line.aCenter_X.Text = Bays(1).Center_X
        frm_Grade_Feature_Line.aCenter_Y.Text = Bays(1).Center_Y
        ' CutHA is based on Total_SC, while Total_CutHA uses Total_Cut and matches the figure
        ' shown in CUTHA_Text.
        Bays(1).CutHA = Bays(1).Total_SC / Bays(1).Total_ACRE
        Bays(1).Total_CutHA = Bays(1).Total_Cut / Bays(1).Total_ACRE
        frm_Grade_Feature_Line.aCFRatio.Text = Calc_Settings.CF_Ratio
        frm_Grade_Feature_Line.Bay_Width.Text = Bays(1).Bay_Width
        ' Mirrors the bay's label flag onto the checkbox.
        If Bays(1).NoLabels = True Then
            frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked
        Else
            frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Unchecked
        End If

    End Function
End Class
