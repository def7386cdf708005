' Searches for a bay design that balances cut and fill by stepping through grades and hinge
' elevations, regrading the bay and measuring volumes at each step. It also derives a
' natural-ground grade across the bay and offers a point-to-point distance. Find_Best_Fit drives
' the grading form frm_Grade_Feature_Line through its text boxes: it writes a grade and a hinge
' elevation, calls Grade_Bay, rebuilds the volume surface and triangulates it with frm_VolTri,
' then reads the cut and fill totals back from shared fields. Each trial is logged to the best-fit
' report list, and the chosen grade and elevation are written back to the form before
' Balance_Earthworks runs. Calculate_Bay_Grade casts temporary lines from the bay centre across an
' offset copy of the bay boundary and compares the surface elevations at the two crossings.
Option Strict Off
Option Explicit On
Imports System.Math
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

#Region "Find Best Fit"
    ''' <summary>
    ''' The search is a nested grid. The outer loop runs aGrade_Inter1 grade steps from 0.01 upward
    ''' by aGrade_Inter2, and the inner loop runs aElevation_Inter1 + 1 hinge offsets that step by
    ''' aElevation_Inter2. The outcome is handed back through the form's a_Grade and Hinge_Point_Z
    ''' boxes.
    ''' </summary>
    Function Find_Best_Fit(ByVal aStart_Grade As Double, ByVal aGrade_Inter1 As Double, ByVal aGrade_Inter2 As Double, ByVal aElevation_Inter1 As Double, ByVal aElevation_Inter2 As Double, ByVal aElevation_Minus As Double) As Double
        Dim Skip As Boolean = False
        Dim Dont_Balance_Report As Boolean = False
        Dim absolute_Right_fill As Double
        Dim Result As String
        Dim g_oSurfaces As AeccSurfaces
        g_oSurfaces = g_oDocument.Surfaces
        Dim Design As AeccSurface
        Design = g_oSurfaces.Item(Design_Surface.Text)
        Dim aSlope As Double
        Dim aElevation As Double
        Dim aCounter As Integer
        Dim aCounter3 As Integer
        Dim aCounter4 As Integer
        Dim Hinge2_Z As Double
        Dim Side_Slope As Double
        Dim aFirst As Boolean = False
        Dim aGrade As Integer
        Dim aDistance As Double
        Dim bestfit_mincutfill As Double
        Dim best_elevation As Double
        Dim best_grade As Double
        Dim bestdiff As Double
        Dim bestmergedvolume As Double
        Dim bestfillballance As Double
        Dim bestcutballance As Double
        Dim bestcutfillratio As Double
        Dim Percentage As Double
        Dim aBalance As Boolean = False
        Dim Cut_Fill_Ratio As Double
        Dim Change_Balance As Boolean
        Dim went_through_loop As Boolean = False
        Dim Start_Elevation As Double
        Dim Original_Elevation As Double
        Dim Item As ListViewItem
        Dim start_Grade As Double
        Dim Mean_Grade_Low As Double

        Dim tempelevation As Double
        Dim temp_gradeCA_ratio As Double
        Dim Original_Hinge_Point_Z As Double
        Mean_Grade_Low = frm_Grade_Feature_Line.Mean_Grade.Text - 0.25
        Change_Balance = False
        ' 10000000 is the "nothing balanced yet" sentinel, and the check after the loops compares
        ' bestmergedvolume against it to decide whether any trial was accepted.
        bestfit_mincutfill = 10000000
        bestdiff = 10000000
        bestmergedvolume = 10000000
        aGrade = 1
        aCounter4 = System.Math.Abs(Bays(aGrade).Max_Elevation - Bays(aGrade).Min_Elevation)

        Natural_Surface.Text = Natural_Surface.Text
        Design_Surface.Items.Clear()
        Design_Surface.Items.Add(Design_Surface.Text)
        Design_Surface.Text = Design_Surface.Text
        frm_BestFit_Report.BF_Report.Items.Clear()
        frm_BestFit_Report.rHeading.Text = "Bay " & Design_Surface.Text & " - Best Fit Report"
        ' The hinge elevation is captured once, so each trial offset is added to this base rather
        ' than piling onto the previous trial's value.
        Original_Hinge_Point_Z = frm_Grade_Feature_Line.Hinge_Point_Z.Text
        best_elevation = 0.0
        aElevation = -(Global_Settings.GSR / 2)
        absolute_Right_fill = 0.0
        ' The grade starts at 0.01, rounded to three places; the negative check only matters if
        ' that start value changes.
        start_Grade = 0.01
        start_Grade = FormatNumber(start_Grade, 3, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        If start_Grade < 0 Then
            start_Grade = 0.01
        End If
        frm_Grade_Feature_Line.a_Grade.Text = Global_Settings.Min_Grade
        Natural_Surface.Text = frm_Grade_Feature_Line.Natural_Surface.Text
        Design_Surface.Items.Clear()
        Design_Surface.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
        Design_Surface.Text = frm_Grade_Feature_Line.Design_Surface.Text
        For aCounter = 1 To aGrade_Inter1
            ' With aGrade_Inter1 = 12, the third grade step sets the bar to 25; since the counter
            ' runs from 1 to aGrade_Inter1, the value stays within 0 to 100.
            Percentage = ((aCounter / aGrade_Inter1) * 100)
            frm_Grade_Feature_Line.ProgressBar1.Value = Percentage
            absolute_Right_fill = 0.0
            frm_Grade_Feature_Line.a_Grade.Text = CStr(start_Grade)
            ' The current state is measured before the inner loop so the cut and fill totals can
            ' choose the starting offset.
            Result = Volume_For_Balance(Design_Surface.Text, Design_Surface.Text, "A", 0, 1)

            ' Change_Balance is never reset inside the loop. Once cut falls below fill on one
            ' grade step, every later grade step also starts its offsets at aElevation_Minus
            ' instead of 0.
            If aTotal_CUT_Balance < aTotal_FILL_Balance Then
                Change_Balance = True
            End If
            If Change_Balance = True Then
                Hinge2_Z = aElevation_Minus
            Else
                Hinge2_Z = 0
            End If

            For aCounter3 = 0 To aElevation_Inter1
                aDistance = aDistance + 1
                aSlope = Hinge2_Z
                ' The offset is applied to the original base, and Grade_Bay receives the same
                ' grade and hinge text boxes that were just written.
                frm_Grade_Feature_Line.Hinge_Point_Z.Text = Original_Hinge_Point_Z + Hinge2_Z
                Result = frm_Grade_Feature_Line.Grade_Bay((frm_Grade_Feature_Line.Feature_Line.Text), (frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), (frm_Grade_Feature_Line.GA_X.Text), (frm_Grade_Feature_Line.GA_Y.Text), frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, (frm_Grade_Feature_Line.a_Grade.Text), (frm_Grade_Feature_Line.Hinge_Point_Z.Text), (frm_Grade_Feature_Line.Design_Surface.Text))

                ' Order matters here. The bay must be regraded before the volume surface is
                ' rebuilt, and the "_Volume" surface must be loaded into frm_VolTri with its
                ' triangles fixed before Calculate_Volumes writes the new cut and fill totals.
                frm_Create_Edit_Bay.Build_Volume_Surface()
                Call frm_VolTri.Array_To_aPoints((frm_Grade_Feature_Line.Design_Surface.Text & "_Volume"), False)
                frm_VolTri.fixTriangles(0.0)
                Call frm_VolTri.Calculate_Volumes(aTotal_FILL_Balance, aTotal_CUT_Balance)
                ' Every trial gets a report row holding the counter, cut, fill, percentage
                ' mismatch, hinge elevation, grade and net volume.
                Item = frm_BestFit_Report.BF_Report.Items.Add(CStr(aCounter))
                Item.SubItems.Add(FormatNumber((aTotal_CUT_Balance), Global_Settings.Decimal_Places, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                Item.SubItems.Add(FormatNumber((aTotal_FILL_Balance), Global_Settings.Decimal_Places, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                ' The mismatch is 100 minus the smaller absolute total as a percentage of the
                ' larger. For example, cut 200 and fill -800 give 200/800*100 = 25, which is
                ' reported as 75.
                Item.SubItems.Add(FormatNumber(System.Math.Abs((System.Math.Min(System.Math.Abs(aTotal_CUT_Balance), System.Math.Abs(aTotal_FILL_Balance)) / System.Math.Max(System.Math.Abs(aTotal_CUT_Balance), System.Math.Abs(aTotal_FILL_Balance)) * 100) - 100), Global_Settings.Decimal_Places, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                Item.SubItems.Add(FormatNumber(Original_Hinge_Point_Z + Hinge2_Z, Global_Settings.Decimal_Places, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                Item.SubItems.Add(FormatNumber(frm_Grade_Feature_Line.a_Grade.Text, Global_Settings.Decimal_Places, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                Item.SubItems.Add(FormatNumber(aTotal_FILL_Balance + aTotal_CUT_Balance, Global_Settings.Decimal_Places, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                If Not IsNumeric(frm_Grade_Feature_Line.Import_Export.Text) Then
                    frm_Grade_Feature_Line.Import_Export.Text = CStr(0)
                End If

                If System.Math.Abs(aTotal_CUT_Balance) < System.Math.Abs(aTotal_FILL_Balance) Then
                    bestcutfillratio = (System.Math.Abs(aTotal_CUT_Balance) / (System.Math.Abs(aTotal_FILL_Balance)) * 100)
                Else
                    bestcutfillratio = (System.Math.Abs(aTotal_FILL_Balance) / (System.Math.Abs(aTotal_CUT_Balance)) * 100)
                End If
                ' This uses the same mismatch measure. Above 90 means the smaller total is under a
                ' tenth of the larger: cut 50 and fill 1000 give 5%, a mismatch of 95, which flags
                ' a skip ahead.
                If System.Math.Abs(bestcutfillratio - 100) > 90 Then
                    Dont_Balance_Report = True
                Else
                    Dont_Balance_Report = False
                End If
                ' The signed ratio must fall strictly inside CF_Ratio ± 0.1, so with CF_Ratio 1.0
                ' the window is 0.9 to 1.1 exclusive. A zero fill total makes the Double division
                ' yield infinity or NaN, and neither passes the test.
                Cut_Fill_Ratio = aTotal_CUT_Balance / aTotal_FILL_Balance
                If (Cut_Fill_Ratio > (Calc_Settings.CF_Ratio - 0.1)) And (Cut_Fill_Ratio < (Calc_Settings.CF_Ratio + 0.1)) Then
                    aBalance = True
                Else
                    aBalance = False
                End If

                If aBalance = True Then
                    ' Among balanced trials, only one with a smaller combined volume than the best
                    ' so far replaces the best elevation and grade. It also adds a second report
                    ' row marking the new leader.
                    If System.Math.Abs(System.Math.Abs(aTotal_FILL_Balance) + System.Math.Abs(aTotal_CUT_Balance)) < bestmergedvolume Then
                        bestdiff = System.Math.Abs(aTotal_FILL_Balance - aTotal_CUT_Balance)
                        best_elevation = Hinge2_Z
                        best_grade = (frm_Grade_Feature_Line.a_Grade.Text)
                        Item = frm_BestFit_Report.BF_Report.Items.Add(CStr(aCounter))
                        Item.SubItems.Add(FormatNumber((aTotal_CUT_Balance), Global_Settings.Decimal_Places, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        Item.SubItems.Add(FormatNumber((aTotal_FILL_Balance), Global_Settings.Decimal_Places, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        Item.SubItems.Add(FormatNumber((System.Math.Abs(bestcutfillratio - 100)), Global_Settings.Decimal_Places, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        Item.SubItems.Add(FormatNumber(Original_Hinge_Point_Z + best_elevation, Global_Settings.Decimal_Places, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        Item.SubItems.Add(FormatNumber(best_grade, Global_Settings.Decimal_Places, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        Item.SubItems.Add(FormatNumber(aTotal_FILL_Balance + aTotal_CUT_Balance, Global_Settings.Decimal_Places, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))

                        bestmergedvolume = System.Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)
                    End If
                End If

                If Dont_Balance_Report = True Then
                    ' In a skip ahead, the offset and the inner counter both advance
                    ' Processing_Speed + 1 extra steps, so they stay in step. With
                    ' Processing_Speed 2, a badly unbalanced trial jumps four offsets once the
                    ' normal step below is counted, and the inner loop ends sooner.
                    For aCounter4 = 0 To Global_Settings.Processing_Speed
                        Hinge2_Z = Hinge2_Z + aElevation_Inter2
                        aCounter3 = aCounter3 + 1
                    Next
                End If
                Hinge2_Z = Hinge2_Z + aElevation_Inter2

            Next
            ' Offsets restart on the next grade step because Hinge2_Z is reassigned before the
            ' inner loop begins.
            start_Grade = start_Grade + aGrade_Inter2

        Next
        Dim Test As Double
        Test = CDbl(frm_Grade_Feature_Line.Hinge_Pont_Z.Text)

        Test = Test + best_elevation
        ' After the search, the form holds the winning grade and hinge elevation. When nothing
        ' balanced, it holds grade 0 and the original elevation, since best_grade and
        ' best_elevation keep their starting values.
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = Original_Hinge_Point_Z + best_elevation
        frm_Grade_Feature_Line.a_Grade.Text = CStr(best_grade)

        ' If the sentinel is still in place, no trial reached the cut/fill ratio window, and the
        ' message shows Global_Settings.aBalanced to the user.
        If bestmergedvolume = 10000000 Then
            MsgBox("No best fit found for " & frm_Grade_Feature_Line.Design_Surface.Text & ". Perhaps increase the balance tolerance in SETTINGS. The current settings is " & Global_Settings.aBalanced & "%.")
        Else
            ' Balance_Earthworks runs only after a best fit has been written back, and either
            ' value of its result leads on to the progress bar reset.
            Result = frm_Create_Edit_Bay.Balance_Earthworks
            If CDbl(Result) = CDbl("987654") Then
                GoTo Jump
            Else
                GoTo Jump
            End If

        End If
Jump:
        frm_Grade_Feature_Line.ProgressBar1.Value = 0

    End Function
#End Region
#Region "Calculation of Distance"
    ''' <summary>
    ''' Returns the Euclidean distance over the index range of Point1, and Point2 is indexed with
    ''' the same bounds. For example, (0,0,0) and (3,4,0) give 9 + 16 = 25, whose square root is 5;
    ''' the implicit result starts at 0 and accumulates the squares.
    ''' </summary>
    Function Distance(ByRef Point1, ByRef Point2) As Double
        Dim i As Integer

        On Error Resume Next
        For i = LBound(Point1) To UBound(Point1)
            Distance = Distance + (Point1(i) - Point2(i)) ^ 2
            If Err.Number <> 0 Then Exit Function
        Next
        Distance = Math.Sqrt(Distance)
    End Function
#End Region
#Region "Calculation of Bay Grade"
    ''' <summary>
    ''' Returns the natural-ground grade as a percentage along the slope direction through the bay
    ''' centre. It divides the elevation difference between two boundary crossings by their
    ''' horizontal distance, and any exception is swallowed, leaving the result 0.
    ''' </summary>
    Function Calculate_Bay_Grade() As Double
        Dim Boundary As Boolean = False
        Dim Boundary_Max As Boolean = False
        Dim Ang_Calc As Boolean = False
        Dim Result As String

        Dim g_oSurfaces As AeccSurfaces
        g_oSurfaces = g_oDocument.Surfaces
        Dim Design As AeccSurface
        Dim CGP_Position(2) As Double
        Dim myPolyline As AcadPolyline
        Dim Max_Line As AcadLine
        Dim Blocks As AcadBlockReference
        Dim Text_Point(2) As Double
        Dim oText As AcadText
        Dim Intersections(2) As Double
        Dim Intersections_Max(2) As Double
        Dim The_Point_Z As Double
        Dim The_Max_Point_Z As Double
        Dim Start_Point(2) As Double
        Dim End_Point(2) As Double
        Dim gradient As Double
        Dim overallgradient As Double
        Dim Line1 As AcadLine
        Dim Line2 As AcadLine
        Dim aObjLayout As Object
        Dim aDxfLayoutCode(1) As Short
        Dim aDxfLayoutValue(1) As Object
        Dim Points(2) As Double
        Dim v_point As Object
        Dim v_point2 As Object
        Dim Polyline As AcadPolyline
        Dim Temp_1 As String
        Dim Line_Color_Max_Change As Boolean = False
        Dim Line_Color_Change As Boolean = False
        Dim Switch_Flip As Boolean = False
        Dim Column_End_Point(2) As Double
        Dim Column_Start_Point(2) As Double
        Dim Distance_Calc As Double
        Dim Distance_End_Point(2) As Double
        Dim Block As AcadBlockReference

        ' Elevations are read from the natural surface, which is rebuilt first so the queries
        ' below run on the rebuilt data.
        Design = g_oSurfaces.Item(frm_Grade_Feature_Line.Natural_Surface.Text)
        Design.Rebuild()
        Try 'find intersect node
            ' Comparing Slope_Type text to integers relies on Option Strict Off conversion. Each
            ' type picks a far point 5000 units away in Y, with X shifted by 5000 / gradient;
            ' types 1 and 4 head towards -Y on this first ray and types 2 and 3 towards +Y.
            If frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
                Max_Pos(0) = (Center_X + ((-5000) / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y - 5000)
            End If

            If frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
                Max_Pos(0) = (Center_X - ((-5000) / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y + 5000)
            End If

            If frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
                Max_Pos(0) = (Center_X - ((-5000) / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y + 5000)
            End If

            If frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
                Max_Pos(0) = (Center_X + ((-5000) / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y - 5000)
            End If
            Start_Point(0) = Center_X
            Start_Point(1) = Center_Y
            Max_Line = ThisDrawing.ModelSpace.AddLine(Start_Point, Max_Pos)
            ' Offset adds a new polyline, and taking the last model-space item right after it
            ' picks up that copy, so no entity may be added between these two lines.
            Call frm_Grade_Feature_Line.Bay_Boundary.Offset(5)
            myPolyline = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
            ' With acExtendNone, a crossing is found only if the offset boundary lies within the
            ' 5000-unit line. Only the first crossing's X and Y are used, and with no crossing the
            ' elevation stays 0.
            Intersections = Max_Line.IntersectWith(myPolyline, Autodesk.AutoCAD.Interop.Common.AcExtendOption.acExtendNone)
            Max_Line.Delete()
            If UBound(Intersections) > 0 Then
                The_Point_Z = Design.FindElevationAtXY(Intersections(0), Intersections(1)) 'get elevation


            End If
            ' For each type, the second ray uses the mirror of the first far point, so the two
            ' crossings sit on opposite sides of the centre.
            If frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
                Max_Pos(0) = (Center_X - ((-5000) / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y + 5000)
            End If

            If frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
                Max_Pos(0) = (Center_X + ((-5000) / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y - 5000)
            End If

            If frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
                Max_Pos(0) = (Center_X + ((-5000) / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y - 5000)
            End If

            If frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
                Max_Pos(0) = (Center_X - ((-5000) / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y + 5000)
            End If
            Start_Point(0) = Center_X
            Start_Point(1) = Center_Y

            Max_Line = ThisDrawing.ModelSpace.AddLine(Start_Point, Max_Pos)
            Intersections_Max = Max_Line.IntersectWith(myPolyline, Autodesk.AutoCAD.Interop.Common.AcExtendOption.acExtendNone)
            Max_Line.Delete()
            ' The offset polyline is deleted only after the second intersection test, because that
            ' test still needs it.
            myPolyline.Delete()
            If UBound(Intersections_Max) > 0 Then
                The_Max_Point_Z = Design.FindElevationAtXY(Intersections_Max(0), Intersections_Max(1)) 'get elevation
            End If
            Dim Distance1 As Double

            ' This is the horizontal distance between the two crossings, using X and Y only.
            Distance1 = ((Intersections_Max(0) - Intersections(0)) * (Intersections_Max(0) - Intersections(0))) + ((Intersections_Max(1) - Intersections(1)) * (Intersections_Max(1) - Intersections(1)))
            Distance1 = Math.Sqrt(Distance1)

            Dim Elevation_Delta As Double
            Dim Max_Elevation_Delta As Double

            ' Taking the absolute value makes the grade unsigned whatever the direction. For
            ' example, elevations 102 and 100 with crossings 200 apart give 2 / 200 = 0.01, which
            ' is returned as 1.00 after converting to a percentage and rounding to two places.
            Elevation_Delta = Math.Abs(The_Point_Z - The_Max_Point_Z)
            Max_Elevation_Delta = Elevation_Delta / Distance1

            Calculate_Bay_Grade = FormatNumber((Max_Elevation_Delta) * 100, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

        Catch ex As Exception

        End Try

    End Function
#End Region

End Class
