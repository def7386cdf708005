' Searches for the bay grade and hinge elevation that best balance cut against fill, and measures
' the natural-ground gradient across a bay. Find_Best_Fit drives the trials through the text boxes
' on frm_Grade_Feature_Line: it writes a trial grade and hinge Z there, regrades the bay with
' Grade_Bay, rebuilds the volume surface, and reads the volumes back through aTotal_CUT_Balance
' and aTotal_FILL_Balance. Those steps must run in order: grade, build the volume surface, load
' its points, fix the triangles, then calculate volumes. Calculate_Bay_Grade works alone, casting
' two opposite rays from the bay centre to the boundary and comparing ground levels where they
' cross it.
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

#Region "Function Best Fit"

    ''' <summary>
    ''' Tries aGrade_Inter1 grades, each one aGrade_Inter2 steeper than the last, and for each grade
    ''' aElevation_Inter1 + 1 hinge offsets spaced aElevation_Inter2 apart. Every trial is written
    ''' to the best-fit report, and the winner is left in the grade and hinge boxes.
    ''' </summary>
    Function Find_Best_Fit(ByVal aStart_Grade As Double, ByVal aGrade_Inter1 As Double, ByVal aGrade_Inter2 As Double, ByVal aElevation_Inter1 As Double, ByVal aElevation_Inter2 As Double, ByVal aElevation_Minus As Double) As Double

        Dim aTotal_Balance As Double
        Dim aPercentage_Balance As Double
        Dim aPercentage_Balance_Sorted As Double
        Dim aBalance_Ratio As Double
        Dim aBest_Fit_Found As Boolean
        Dim aTotal_Balance_Sorted As Double
        Dim aGrade_Multiplyer As Double
        Dim NewGrade As Short
        Dim Do_Reverse_Best_Fit As Boolean
        Dim NewBal1 As Short
        Dim aCount As Double
        Dim iGradeCnt As Double
        Dim aOriginalMemz As Double
        Dim oldbal As Double
        Dim aGrade_Factor As Double
        Dim aPercentage_Balance_Best_Fit As Double
        Dim aBest_Grade As Double
        Dim aElevation As Double
        Dim aBest_Elevation As Double
        Dim BFReport As ListViewItem
        Dim aDifference As Double
        Dim aDifference_Sorted As Double
        Dim Final_Hinge_Z As Double
        Dim aSurfaces As AeccSurfaces
        Dim aSurface As AeccSurface
        Dim Cut_Fill_Is_Within_Required_Range As Boolean
        Dim aSearchLoop As Integer

        aSurfaces = g_oDocument.Surfaces

        Do_Reverse_Best_Fit = False

        Dim Balanced As Boolean = False

        aSurface = aSurfaces.Item(Design_Surface.Text)

        Dim Memz_Grade As Double

        Memz_Grade = CDbl(frm_Grade_Feature_Line.Mean_Grade.Text) - 0.25

        NewGrade = 1

        ' Large sentinel values: any real trial total falls below them, and the check after the
        ' loops tests for this exact value to tell whether any trial qualified.
        aTotal_Balance_Sorted = 10000000
        aDifference_Sorted = 10000000

        aPercentage_Balance_Sorted = 10000000

        Dim BalStr As String

        NewBal1 = Math.Abs(Bays(NewGrade).Max_Elevation - Bays(NewGrade).Min_Elevation)

        Natural_Surface.Text = Natural_Surface.Text
        Design_Surface.Items.Clear()
        Design_Surface.Items.Add(Design_Surface.Text)
        Design_Surface.Text = Design_Surface.Text

        frm_BestFit_Report.BF_Report.Items.Clear()

        frm_BestFit_Report.rHeading.Text = "Bay " & Design_Surface.Text & " - Best Fit Report"

        Dim OldHinge_Point_Z As Double
        ' Every trial hinge is this stored level plus an offset, so offsets never build up across
        ' trials.
        OldHinge_Point_Z = CDbl(frm_Grade_Feature_Line.Hinge_Point_Z.Text)

        Dim aMemz_Elevation As Double
        Dim aMemz_Hinge_Offset As Double

        aMemz_Hinge_Offset = 0

        Dim StartVal As Double
        StartVal = -(Global_Settings.GSR / 2)

        Dim TotalDifference As Double
        TotalDifference = 0

        Dim aGrade_Increment As Double

        aGrade_Increment = 0.01

        ' Rounds the first grade to three decimals; the guard below resets a negative start to
        ' 0.01.
        aGrade_Increment = FormatNumber(aGrade_Increment, 3)

        If aGrade_Increment < 0 Then aGrade_Increment = 0.01

        frm_Grade_Feature_Line.a_Grade.Text = Global_Settings.Min_Grade
        Natural_Surface.Text = frm_Grade_Feature_Line.Natural_Surface.Text

        Design_Surface.Items.Clear()
        Design_Surface.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
        Design_Surface.Text = frm_Grade_Feature_Line.Design_Surface.Text

        Dim aOuterGradeLoop As Short
        For aOuterGradeLoop = 1 To aGrade_Inter1

            ' Progress as a percentage of grade trials, e.g. trial 5 of 20 gives 25.
            iGradeCnt = (aOuterGradeLoop / aGrade_Inter1) * 100
            frm_Grade_Feature_Line.ProgressBar1.Value = iGradeCnt

            TotalDifference = 0

            ' Grade_Bay below reads the trial grade from this box, so it must be set before the
            ' hinge loop.
            frm_Grade_Feature_Line.a_Grade.Text = aGrade_Increment

            BalStr = Me.Volume_For_Balance(Design_Surface.Text, Design_Surface.Text, "A", 0, 1)

            ' Once cut is found below fill, the flag is never cleared, so every later grade also
            ' starts its hinges at aElevation_Minus.
            If aTotal_CUT_Balance < aTotal_FILL_Balance Then
                Do_Reverse_Best_Fit = True
            End If

            If Do_Reverse_Best_Fit = True Then
                aMemz_Elevation = aElevation_Minus
            Else
                aMemz_Elevation = 0
            End If

            Dim aInnerHingeLoop As Short

            For aInnerHingeLoop = 0 To aElevation_Inter1

                aCount = aCount + 1

                aOriginalMemz = aMemz_Elevation

                ' Hinge Z is passed to Grade_Bay as text, e.g. an original 100.0 with offset -0.5
                ' gives 99.5.
                frm_Grade_Feature_Line.Hinge_Point_Z.Text = OldHinge_Point_Z + aMemz_Elevation

                BalStr = frm_Grade_Feature_Line.Grade_Bay(frm_Grade_Feature_Line.Feature_Line.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, frm_Grade_Feature_Line.a_Grade.Text, frm_Grade_Feature_Line.Hinge_Point_Z.Text, frm_Grade_Feature_Line.Design_Surface.Text)

                ' Turns the regraded design into a volume surface, loads it as points, fixes its
                ' triangles and totals cut and fill. The checks below read aTotal_CUT_Balance and
                ' aTotal_FILL_Balance after this call.
                Call frm_Create_Edit_Bay.Build_Volume_Surface()
                frm_VolTri.Array_To_aPoints(frm_Grade_Feature_Line.Design_Surface.Text & "_Volume", False)
                Call frm_VolTri.fixTriangles(0)

                Call frm_VolTri.Calculate_Volumes(aTotal_FILL_Balance, aTotal_CUT_Balance)

                ' This row shows this trial's percentage, hinge and grade.
                BFReport = frm_BestFit_Report.BF_Report.Items.Add(aOuterGradeLoop)

                ' Columns: trial number, cut, fill, percent gap, hinge Z, grade, net total. The
                ' gap is smaller/larger * 100 subtracted from 100, e.g. cut 800 and fill 1000 give
                ' 80, so 20.
                BFReport.SubItems.Add(FormatNumber(aTotal_CUT_Balance, Global_Settings.Decimal_Places))
                BFReport.SubItems.Add(FormatNumber(aTotal_FILL_Balance, Global_Settings.Decimal_Places))
                BFReport.SubItems.Add(FormatNumber(Math.Abs((Math.Min(Math.Abs(aTotal_CUT_Balance), Math.Abs(aTotal_FILL_Balance)) / Math.Max(Math.Abs(aTotal_CUT_Balance), Math.Abs(aTotal_FILL_Balance)) * 100) - 100), Global_Settings.Decimal_Places))
                BFReport.SubItems.Add(FormatNumber((OldHinge_Point_Z + aMemz_Elevation), Global_Settings.Decimal_Places))
                BFReport.SubItems.Add(FormatNumber(frm_Grade_Feature_Line.a_Grade.Text, Global_Settings.Decimal_Places))
                BFReport.SubItems.Add(FormatNumber((aTotal_FILL_Balance + aTotal_CUT_Balance), Global_Settings.Decimal_Places))

                ' Replaces a non-numeric import/export entry with 0.
                If IsNumeric(frm_Grade_Feature_Line.Import_Export.Text) = False Then
                    frm_Grade_Feature_Line.Import_Export.Text = 0
                End If

                ' Smaller volume as a percentage of the larger, so it stays between 0 and 100
                ' whatever the signs.
                If Math.Abs(aTotal_CUT_Balance) < Math.Abs(aTotal_FILL_Balance) Then
                    aPercentage_Balance = (Math.Abs(aTotal_CUT_Balance) / Math.Abs(aTotal_FILL_Balance)) * 100
                Else
                    aPercentage_Balance = (Math.Abs(aTotal_FILL_Balance) / Math.Abs(aTotal_CUT_Balance)) * 100
                End If

                ' True only when the smaller volume is under 10% of the larger, e.g. 50 against
                ' 1000 gives 5, and |5 - 100| = 95 > 90.
                If Math.Abs(aPercentage_Balance - 100) > 90 Then
                    Balanced = True
                Else
                    Balanced = False
                End If

                aBalance_Ratio = aTotal_CUT_Balance / aTotal_FILL_Balance

                ' Bounds are exclusive: with CF_Ratio 1.0, a cut of 1050 against a fill of 1000
                ' gives 1.05 and passes, and 1.1 fails. A zero fill makes the Double ratio
                ' infinite or NaN, so the test fails.
                If aBalance_Ratio > (Calc_Settings.CF_Ratio - 0.1) And (aBalance_Ratio < (Calc_Settings.CF_Ratio + 0.1)) Then
                    Cut_Fill_Is_Within_Required_Range = True
                Else
                    Cut_Fill_Is_Within_Required_Range = False
                End If

                If Cut_Fill_Is_Within_Required_Range = True Then

                    ' Among trials in the ratio window, keeps the one with the smallest total
                    ' volume. It records that trial's hinge offset and grade and adds a second
                    ' report row for the new leader.
                    If Math.Abs(Math.Abs(aTotal_FILL_Balance) + Math.Abs(aTotal_CUT_Balance)) < aTotal_Balance_Sorted Then
                        aDifference_Sorted = Math.Abs(aTotal_FILL_Balance - aTotal_CUT_Balance)
                        aMemz_Hinge_Offset = aMemz_Elevation
                        aBest_Grade = frm_Grade_Feature_Line.a_Grade.Text

                        BFReport = frm_BestFit_Report.BF_Report.Items.Add(aOuterGradeLoop)

                        BFReport.SubItems.Add(FormatNumber(aTotal_CUT_Balance, Global_Settings.Decimal_Places))
                        BFReport.SubItems.Add(FormatNumber(aTotal_FILL_Balance, Global_Settings.Decimal_Places))
                        BFReport.SubItems.Add(FormatNumber(Math.Abs(aPercentage_Balance - 100), Global_Settings.Decimal_Places))
                        BFReport.SubItems.Add(FormatNumber((OldHinge_Point_Z + aMemz_Hinge_Offset), Global_Settings.Decimal_Places))
                        BFReport.SubItems.Add(FormatNumber(aBest_Grade, Global_Settings.Decimal_Places))
                        BFReport.SubItems.Add(FormatNumber((aTotal_FILL_Balance + aTotal_CUT_Balance), Global_Settings.Decimal_Places))

                        aTotal_Balance_Sorted = Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)
                    End If

                End If

                ' When the volumes are far apart, skips Processing_Speed + 1 extra hinge steps and
                ' advances the loop counter to match, e.g. Processing_Speed 2 moves four steps in
                ' all with the normal step below.
                If Balanced = True Then

                    For aSearchLoop = 0 To Global_Settings.Processing_Speed

                        aMemz_Elevation = aMemz_Elevation + aElevation_Inter2
                        aInnerHingeLoop += 1

                    Next

                End If

                ' Normal step to the next hinge offset.
                aMemz_Elevation = aMemz_Elevation + aElevation_Inter2

            Next

            ' The next grade trial is steeper by aGrade_Inter2, e.g. 0.01 then 0.06 with a step of
            ' 0.05.
            aGrade_Increment = aGrade_Increment + aGrade_Inter2

        Next

        Final_Hinge_Z = CDbl(frm_Grade_Feature_Line.Hinge_Pont_Z.Text)
        Final_Hinge_Z = Final_Hinge_Z + aMemz_Hinge_Offset

        ' Puts the winning hinge and grade back on the grading form. If nothing qualified, the
        ' offset and grade stay 0, so the hinge returns to its original level and the grade box
        ' shows 0.
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = CDbl(OldHinge_Point_Z) + aMemz_Hinge_Offset

        frm_Grade_Feature_Line.a_Grade.Text = CStr(aBest_Grade)

        If aTotal_Balance_Sorted = 10000000 Then
            MsgBox("No best fit found for " & frm_Grade_Feature_Line.Design_Surface.Text & ". Perhaps increase the balance tolerance in SETTINGS. The current settings is " & Global_Settings.aBalanced & "%.")
        Else

            ' Runs the final balance only when some trial qualified.
            BalStr = frm_Create_Edit_Bay.Balance_Earthworks()

            If CDbl(BalStr) = 987654 Then
            End If

        End If

        frm_Grade_Feature_Line.ProgressBar1.Value = 0

    End Function

    ''' <summary>
    ''' Euclidean distance over the dimensions of Point1, e.g. (0,0,0) to (3,4,0) gives 5. On any
    ''' error, such as Point2 having fewer dimensions, the loop stops and returns the distance
    ''' summed so far.
    ''' </summary>
    Function Distance(ByRef Point1 As Object, ByRef Point2 As Object) As Double
        On Error Resume Next
        Dim aTotal_Distance As Double
        Dim Dimension As Short
        For Dimension = LBound(Point1) To UBound(Point1)
            aTotal_Distance = aTotal_Distance + (Point1(Dimension) - Point2(Dimension)) ^ 2
            If Err.Number Then Exit For
        Next

        Return Math.Sqrt(aTotal_Distance)

    End Function

#End Region


#Region "Calc Gradient"

    ''' <summary>
    ''' Returns the natural-surface gradient in percent, rounded to two decimals. It reads Center_X
    ''' and Center_Y and overwrites the shared Max_Pos. Any exception is swallowed and the function
    ''' returns 0.
    ''' </summary>
    Public Function Calculate_Bay_Grade() As Double

        Dim aGradient As Double
        Dim aRBGrade As Double
        Dim aHorizontal_Distance As Double
        Dim aElevation_Difference As Double
        Dim aElevation_1 As Double
        Dim aElevation_2 As Double
        Dim aBoundary(2) As Double
        Dim Pos1 As AcadLine
        Dim Pos2 As AcadLine
        Dim aINTPoint(2) As Double
        Dim aINTPoint2(2) As Double
        Dim aTempPos(2) As Double
        Dim aSurfaces As AeccSurfaces
        Dim aSurface As AeccSurface
        Dim aVertex0(2) As Double
        Dim aVertex1(2) As Double
        Dim aVertex2(2) As Double
        Dim Cntr As AcadBlockReference
        Dim aVertex() As Double = New Double(2) {}

        Dim iArr(1) As Short
        Dim aVArr(1) As Object

        Dim aDistance1(2) As Double
        Dim aDistance2(2) As Double

        aSurfaces = g_oDocument.Surfaces
        aSurface = aSurfaces.Item(frm_Grade_Feature_Line.Natural_Surface.Text)

        ' Rebuilds the surface so FindElevationAtXY uses current data.
        aSurface.Rebuild()

        Try

            ' Aims the first ray 5000 units along Y and 5000/gradient along X. Types 1 and 4 head
            ' toward lower Y and types 2 and 3 toward higher Y, e.g. a gradient of 2 gives
            ' (cx-2500, cy-5000) for type 1.
            If CDbl(frm_Grade_Feature_Line.Slope_Type.Text) = 1 Then
                Max_Pos(0) = (Center_X + (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y - 5000)

            End If

            If CDbl(frm_Grade_Feature_Line.Slope_Type.Text) = 2 Then
                Max_Pos(0) = (Center_X - (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y + 5000)

            End If

            If CDbl(frm_Grade_Feature_Line.Slope_Type.Text) = 3 Then
                Max_Pos(0) = (Center_X - (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y + 5000)

            End If

            If CDbl(frm_Grade_Feature_Line.Slope_Type.Text) = 4 Then
                Max_Pos(0) = (Center_X + (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y - 5000)

            End If

            aVertex0(0) = Center_X
            aVertex0(1) = Center_Y

            Pos1 = ThisDrawing.ModelSpace.AddLine(aVertex0, Max_Pos)

            ' Offsetting adds a new entity, which is taken below as the last item in model space.
            ' Both rays are tested against this enlarged outline.
            frm_Grade_Feature_Line.Bay_Boundary.Offset(5)

            Dim Bound_Poly As AcadPolyline = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)

            ' The temporary ray is deleted right after use. Only the first intersection is read;
            ' with no crossing, the elevation stays 0.
            aINTPoint = Pos1.IntersectWith(Bound_Poly, AcExtendOption.acExtendNone)

            Pos1.Delete()

            If UBound(aINTPoint) > 0 Then

                aElevation_1 = aSurface.FindElevationAtXY(aINTPoint(0), aINTPoint(1))

            End If

            ' The second ray points opposite the first for each slope type, so the two crossings
            ' lie on opposite sides of the bay.
            If CDbl(frm_Grade_Feature_Line.Slope_Type.Text) = 1 Then
                Max_Pos(0) = (Center_X - (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y + 5000)

            End If

            If CDbl(frm_Grade_Feature_Line.Slope_Type.Text) = 2 Then
                Max_Pos(0) = (Center_X + (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y - 5000)

            End If

            If CDbl(frm_Grade_Feature_Line.Slope_Type.Text) = 3 Then
                Max_Pos(0) = (Center_X + (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y - 5000)
            End If

            If CDbl(frm_Grade_Feature_Line.Slope_Type.Text) = 4 Then
                Max_Pos(0) = (Center_X - (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text))
                Max_Pos(1) = (Center_Y + 5000)

            End If

            aVertex0(0) = Center_X
            aVertex0(1) = Center_Y

            Pos2 = ThisDrawing.ModelSpace.AddLine(aVertex0, Max_Pos)

            aINTPoint2 = Pos2.IntersectWith(Bound_Poly, AcExtendOption.acExtendNone)

            Pos2.Delete()
            ' The offset outline is removed only after both intersections are taken.
            Bound_Poly.Delete()

            If UBound(aINTPoint2) > 0 Then

                aElevation_2 = aSurface.FindElevationAtXY(aINTPoint2(0), aINTPoint2(1))

            End If

            ' Plan distance between the two crossings, using X and Y only.
            aHorizontal_Distance = Math.Sqrt(((aINTPoint2(0) - aINTPoint(0)) * (aINTPoint2(0) - aINTPoint(0))) + ((aINTPoint2(1) - aINTPoint(1)) * (aINTPoint2(1) - aINTPoint(1))))

            aElevation_Difference = Math.Abs(aElevation_1 - aElevation_2)

            ' Rise over run, e.g. levels 102 and 100 that are 200 apart give 0.01, returned as
            ' 1.00.
            aGradient = aElevation_Difference / aHorizontal_Distance

            Calculate_Bay_Grade = FormatNumber(aGradient * 100, 2)

        Catch ex As Exception

        End Try

    End Function

#End Region

End Class
