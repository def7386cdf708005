' Searches for a hinge-point elevation and grade that bring a bay's cut and fill into balance, and
' measures a bay's natural-surface grade along a set gradient direction. Find_Best_Fit drives the
' grading form by writing each trial grade and hinge elevation into its text boxes. It then
' regrades through Grade_Bay, rebuilds the volume surface and reads the shared cut and fill
' totals. Each trial is logged to the best-fit report, and the best setting is written back before
' Balance_Earthworks runs. Calculate_Bay_Grade needs Center_X and Center_Y set beforehand, and it
' leaves Max_Pos holding the last ray end point. Distance is a standalone helper.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports System.Windows.Forms

Imports DORMELIASiteLevellerLicenseService

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a two-level search. The outer loop steps the grade, starting at 0.01 and adding
    ''' aGrade_Inter2 each pass, for aGrade_Inter1 passes. The inner loop steps the hinge offset by
    ''' aElevation_Inter2. The function returns no value; its results are the form fields it sets
    ''' and the report rows it adds.
    ''' </summary>
    Public Function Find_Best_Fit(ByVal aStart_Grade As Double, ByVal aGrade_Inter1 As Double, ByVal aGrade_Inter2 As Double, ByVal aElevation_Inter1 As Double, ByVal aElevation_Inter2 As Double, ByVal aElevation_Minus As Double) As Double
        Dim Results As String
        Dim ThisTinSurface As AeccSurface
        Dim aTincnts As AeccSurfaces = g_oDocument.Surfaces
        ThisTinSurface = aTincnts.Item(Design_Surface.Text)


        Dim LLI As Short
        Dim aIndex As Double
        Dim anElev As Double
        Dim i As Short
        Dim k As Double
        Dim Best_Fit_Depth As Double


        Dim break_loop As Boolean

        Dim StartGrade As Double
        Dim GradeInter As Double
        Dim Interval As Double
        Dim GradeStop As Short
        Dim Balance_Tolerance As Double
        Dim CF_Ratio_Tolerance As Double

        ' 10000000 serves as a "nothing found yet" marker, and the final message test compares
        ' against it.
        Dim Balance_Index As Double = 10000000
        Dim Best_Fit_Volume As Double
        Dim SmallestBalance As Double = 10000000


        Dim Cut_Fill_RatioOK As Boolean
        Dim boft As Boolean
        Dim Ratio As Double
        Dim a_Count As Double
        Dim Best_Grade_Acceptance As Double
        Dim Balance_Acceptance As Double
        Dim Grade_Acceptance As Boolean = False
        Dim Balance_Percent As Double
        Dim amax As Double

        LLI = 1


        Balance_Acceptance = frm_Grade_Feature_Line.Mean_Grade.Text - 0.25

        ' GradeStop is a Short, so the elevation range is converted to a whole number.
        GradeStop = Math.Abs(Bays(LLI).Max_Elevation - Bays(LLI).Min_Elevation)
        Natural_Surface.Text = Natural_Surface.Text


        ' The combo box is reduced to one item, the current surface name, so the selection stays
        ' as it was while the list is cleared.
        Design_Surface.Items.Clear()
        Design_Surface.Items.Add(Design_Surface.Text)

        Design_Surface.Text = Design_Surface.Text

        ''''''''Check best LX points!
        frm_BestFit_Report.BF_Report.Items.Clear()

        frm_BestFit_Report.rHeading.Text = "Bay " & Design_Surface.Text & " - Best Fit Report"

        Dim LVI As ListViewItem
        Dim Artificial_Grade As Double
        Dim Objection_Ratio_B As Double
        Dim Staes As Double

        ' Base hinge elevation read once, before any trial changes the text box. Every trial
        ' writes this base plus an offset, so offsets never accumulate across trials.
        Dim aHP_Z As Double = frm_Grade_Feature_Line.Hinge_Point_Z.Text

        Best_Fit_Depth = 0
        k = -(Global_Settings.GSR / 2)
        Artificial_Grade = 0
        GradeInter = 0.01

        GradeInter = FormatNumber(GradeInter, 3)

        If GradeInter < 0 Then
            GradeInter = 0.01
        End If

        frm_Grade_Feature_Line.a_Grade.Text = Global_Settings.Min_Grade
        Natural_Surface.Text = frm_Grade_Feature_Line.Natural_Surface.Text
        Design_Surface.Items.Clear()
        Design_Surface.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
        Design_Surface.Text = frm_Grade_Feature_Line.Design_Surface.Text


        ' The progress percentage is k2 divided by the pass count. For example, with 4 passes the
        ' bar reads 25, 50, 75 and then 100.
        For k2 As Short = 1 To aGrade_Inter1
            Staes = (k2 / aGrade_Inter1) * 100
            frm_Grade_Feature_Line.ProgressBar1.Value = Staes
            Artificial_Grade = 0

            frm_Grade_Feature_Line.a_Grade.Text = GradeInter
            Results = Volume_For_Balance(Design_Surface.Text, Design_Surface.Text, "A", 0, 1)

            ' boft is never reset. Once fill exceeds cut on any grade pass, every later pass also
            ' starts its offset at aElevation_Minus instead of 0.
            If aTotal_CUT_Balance < aTotal_FILL_Balance Then boft = True

            If boft = True Then
                Objection_Ratio_B = aElevation_Minus
            Else
                Objection_Ratio_B = 0
            End If


            For i = 0 To aElevation_Inter1
                a_Count = a_Count + 1
                anElev = Objection_Ratio_B
                ' Each trial regrades the bay at the base elevation plus the current offset. It
                ' then rebuilds the volume triangles and recalculates, so the shared cut and fill
                ' totals reflect this trial.
                frm_Grade_Feature_Line.Hinge_Point_Z.Text = aHP_Z + Objection_Ratio_B
                Results = frm_Grade_Feature_Line.Grade_Bay((frm_Grade_Feature_Line.Feature_Line.Text), (frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), (frm_Grade_Feature_Line.GA_X.Text), (frm_Grade_Feature_Line.GA_Y.Text), (frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count), (frm_Grade_Feature_Line.a_Grade.Text), (frm_Grade_Feature_Line.Hinge_Point_Z.Text), (frm_Grade_Feature_Line.Design_Surface.Text))
                Call frm_Create_Edit_Bay.Build_Volume_Surface()
                Call frm_VolTri.Array_To_aPoints(frm_Grade_Feature_Line.Design_Surface.Text & "_Volume", False)
                frm_VolTri.fixTriangles(0.0)
                Call frm_VolTri.Calculate_Volumes(aTotal_FILL_Balance, aTotal_CUT_Balance)

                ' Smaller magnitude over larger, as a percentage, so the value is at most 100. Cut
                ' 800 and fill 1000 give 80, which is reported as a deviation of 20.
                If Math.Abs(aTotal_CUT_Balance) < Math.Abs(aTotal_FILL_Balance) Then
                    Balance_Percent = (Math.Abs(aTotal_CUT_Balance) / Math.Abs(aTotal_FILL_Balance)) * 100
                Else
                    Balance_Percent = (Math.Abs(aTotal_FILL_Balance) / Math.Abs(aTotal_CUT_Balance)) * 100
                End If

                ' Every trial adds a row: pass number, cut, fill, deviation from 100%, hinge
                ' elevation, grade and net volume.
                LVI = frm_BestFit_Report.BF_Report.Items.Add(k2)
                LVI.SubItems.Add(FormatNumber(aTotal_CUT_Balance, CInt(Global_Settings.Decimal_Places)))
                LVI.SubItems.Add(FormatNumber(aTotal_FILL_Balance, CInt(Global_Settings.Decimal_Places)))
                LVI.SubItems.Add(FormatNumber(Math.Abs(Balance_Percent - 100), CInt(Global_Settings.Decimal_Places)))
                LVI.SubItems.Add(FormatNumber(aHP_Z + Objection_Ratio_B, CInt(Global_Settings.Decimal_Places)))
                LVI.SubItems.Add(FormatNumber(frm_Grade_Feature_Line.a_Grade.Text, CInt(Global_Settings.Decimal_Places)))
                LVI.SubItems.Add(FormatNumber((aTotal_FILL_Balance + aTotal_CUT_Balance), CInt(Global_Settings.Decimal_Places)))

                If IsNumeric(frm_Grade_Feature_Line.Import_Export.Text) = False Then frm_Grade_Feature_Line.Import_Export.Text = 0

                ' A deviation above 90 means the smaller volume is under 10% of the larger. Such a
                ' trial is badly unbalanced and triggers the skip-ahead below.
                If Math.Abs(Balance_Percent - 100) > 90 Then
                    Grade_Acceptance = True
                Else
                    Grade_Acceptance = False
                End If

                Ratio = aTotal_CUT_Balance / aTotal_FILL_Balance


                ' The ratio must lie strictly within 0.1 of Calc_Settings.CF_Ratio. With a target
                ' of 1.0, a ratio of 0.95 passes and 1.1 fails.
                If (Ratio > Calc_Settings.CF_Ratio - 0.1) And (Ratio < Calc_Settings.CF_Ratio + 0.1) Then

                    Cut_Fill_RatioOK = True
                Else
                    Cut_Fill_RatioOK = False
                End If

                If Cut_Fill_RatioOK = True Then
                    ' A trial inside the ratio window is kept when its total earthwork magnitude
                    ' is below Balance_Index. Kept trials add a second report row for the new
                    ' best.
                    If Math.Abs(Math.Abs(aTotal_FILL_Balance) + Math.Abs(aTotal_CUT_Balance)) < Balance_Index Then

                        SmallestBalance = Math.Abs(aTotal_FILL_Balance - aTotal_CUT_Balance)
                        Best_Fit_Depth = Objection_Ratio_B
                        Best_Grade_Acceptance = frm_Grade_Feature_Line.a_Grade.Text
                        LVI = frm_BestFit_Report.BF_Report.Items.Add(k2)
                        LVI.SubItems.Add(FormatNumber(aTotal_CUT_Balance, CInt(Global_Settings.Decimal_Places)))
                        LVI.SubItems.Add(FormatNumber(aTotal_FILL_Balance, CInt(Global_Settings.Decimal_Places)))
                        LVI.SubItems.Add(FormatNumber(Math.Abs(Balance_Percent - 100), CInt(Global_Settings.Decimal_Places)))
                        LVI.SubItems.Add(FormatNumber(aHP_Z + Best_Fit_Depth, CInt(Global_Settings.Decimal_Places)))
                        LVI.SubItems.Add(FormatNumber(Best_Grade_Acceptance, CInt(Global_Settings.Decimal_Places)))
                        LVI.SubItems.Add(FormatNumber((aTotal_FILL_Balance + aTotal_CUT_Balance), CInt(Global_Settings.Decimal_Places)))
                        ' Balance_Index now holds the absolute net volume, and later trials are
                        ' compared against it.
                        Balance_Index = Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)
                    End If
                End If


                ' Jumps the offset forward by Processing_Speed + 1 extra steps and advances the
                ' loop counter by the same count. With Processing_Speed 2, one unbalanced trial
                ' moves the offset 4 steps before the next trial, counting the normal step.
                If Grade_Acceptance = True Then
                    For i2 As Integer = 0 To CInt(Global_Settings.Processing_Speed)
                        Objection_Ratio_B = Objection_Ratio_B + aElevation_Inter2
                        i = i + 1
                    Next
                End If
                Objection_Ratio_B = Objection_Ratio_B + aElevation_Inter2
            Next
            GradeInter = GradeInter + aGrade_Inter2
        Next
        Dim RX As Double

        RX = frm_Grade_Feature_Line.Hinge_Pont_Z.Text
        RX = RX + Best_Fit_Depth

        ' Leaves the form at the best hinge elevation and grade found. With no accepted trial
        ' these are the base elevation and 0.
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = aHP_Z + Best_Fit_Depth
        frm_Grade_Feature_Line.a_Grade.Text = Best_Grade_Acceptance

        ' The marker is still in place only when no trial passed the ratio window, so no earthwork
        ' balancing is run.
        If Balance_Index = 10000000 Then
            MsgBox("No best fit found for " & frm_Grade_Feature_Line.Design_Surface.Text & ". Perhaps increase the balance tolerance in SETTINGS. The current settings is " & Global_Settings.aBalanced & "%.")
        Else
            Results = frm_Create_Edit_Bay.Balance_Earthworks()
            If Results = 987654 Then
            Else
            End If
        End If

        frm_Grade_Feature_Line.ProgressBar1.Value = 0


    End Function


    ''' <summary>
    ''' Euclidean distance over the index range of Point1.
    ''' </summary>
    Public Function Distance(ByRef Point1 As Object, ByRef Point2 As Object) As Double
        On Error Resume Next
        Dim TotSqr As Double     ' Contains sum of squares
        Dim i As Short   ' Dimension counter.

        ' Add the square of the differences in each dimension.
        For i = LBound(Point1) To UBound(Point1)
            ' If an element is missing or not numeric, the error is suppressed and the loop stops.
            ' The result is then the root of the squares summed so far.
            TotSqr = TotSqr + (Point1(i) - Point2(i)) ^ 2
            If Err.Number <> 0 Then Exit For
        Next i
        ' For (0,0,0) and (3,4,0) the sum is 25, so the result is 5.
        Distance = Math.Sqrt(TotSqr)
    End Function

    ''' <summary>
    ''' Returns the percentage grade of the natural surface between two points on a 5-unit offset of
    ''' the bay boundary. Any exception is swallowed, and the function then returns 0.
    ''' </summary>
    Public Function Calculate_Bay_Grade() As Double
        Dim i As Double
        Dim Trim_Back As Double
        Dim Cut_Fill_Line As AcadPolyline
        Dim ThisTinSurface As AeccSurface
        Dim IPoint(2) As Double
        Dim EPoint(2) As Double
        Dim Cut_Fill_Pt(2) As Double

        Dim intResult(2) As Double
        Dim double_elev As Double
        Dim ThisLine As AcadLine
        Dim StartPt(2) As Double
        Dim EndPt(2) As Double
        Dim Start_Elev As Double
        Dim End_Elev As Double
        Dim The_Grade As Double

        Dim data(1) As Short

        Dim ThisDataVal(1)
        Dim Old_I As Object
        Dim Say_Wha As String
        Dim Min As Boolean = False
        Dim max As Boolean = False
        Dim Start_PT(2) As Double
        Dim End_PT(2) As Double
        Dim The_Boundary As AcadLine
        Dim Bay_Length As Double
        Dim AcadTXT As AcadText

        Dim aTincnts As AeccSurfaces = g_oDocument.Surfaces
        ThisTinSurface = aTincnts.Item(frm_Grade_Feature_Line.Natural_Surface.Text)
        ' The natural surface is rebuilt before sampling, so elevations come from its current
        ' data.
        ThisTinSurface.Rebuild()

        Try
            ' Builds a ray from the centre whose plan slope equals the gradient: 5000 units in Y
            ' and 5000/gradient in X. With gradient 2, type 1 ends at (Center_X − 2500, Center_Y −
            ' 5000). Types 1 and 4 head one way and types 2 and 3 the opposite way. Any other type
            ' leaves Max_Pos unchanged.
            If frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
                Max_Pos(0) = Center_X + (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text)
                Max_Pos(1) = Center_Y - 5000
            End If

            If frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
                Max_Pos(0) = Center_X - (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text)
                Max_Pos(1) = Center_Y + 5000
            End If

            If frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
                Max_Pos(0) = Center_X - (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text)
                Max_Pos(1) = Center_Y + 5000
            End If

            If frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
                Max_Pos(0) = Center_X + (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text)
                Max_Pos(1) = Center_Y - 5000
            End If


            StartPt(0) = Center_X
            StartPt(1) = Center_Y


            ThisLine = ThisDrawing.ModelSpace.AddLine(StartPt, Max_Pos)


            ' The offset copy is created by the preceding Offset call. The next line takes it as
            ' the last entity in model space, so no entity may be added between these two calls.
            frm_Grade_Feature_Line.Bay_Boundary.Offset(5) ' PUT IN THE OFFSET HERE!!

            Cut_Fill_Line = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)

            ' Only the first intersection point is used. The temporary ray is deleted straight
            ' away so it does not remain in the drawing.
            intResult = ThisLine.IntersectWith(Cut_Fill_Line, AcExtendOption.acExtendNone)

            ThisLine.Delete()

            If UBound(intResult) > 0 Then
                double_elev = ThisTinSurface.FindElevationAtXY(intResult(0), intResult(1))
            End If


            ' The second ray points in the opposite direction to the first, giving the far edge of
            ' the bay.
            If frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
                Max_Pos(0) = Center_X - (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text)
                Max_Pos(1) = Center_Y + 5000
            End If

            If frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
                Max_Pos(0) = Center_X + (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text)
                Max_Pos(1) = Center_Y - 5000
            End If

            If frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
                Max_Pos(0) = Center_X + (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text)
                Max_Pos(1) = Center_Y - 5000
            End If

            If frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
                Max_Pos(0) = Center_X - (-5000 / frm_Grade_Feature_Line.f_The_Gradient.Text)
                Max_Pos(1) = Center_Y + 5000
            End If


            StartPt(0) = Center_X
            StartPt(1) = Center_Y

            ThisLine = ThisDrawing.ModelSpace.AddLine(StartPt, Max_Pos)

            EndPt = ThisLine.IntersectWith(Cut_Fill_Line, AcExtendOption.acExtendNone)

            ThisLine.Delete()
            ' The offset polyline is needed only for these two intersections, so it is removed
            ' here.
            Cut_Fill_Line.Delete()

            If UBound(EndPt) > 0 Then
                End_Elev = ThisTinSurface.FindElevationAtXY(EndPt(0), EndPt(1))
            End If
            ' Plan distance between the two boundary points.
            Bay_Length = (EndPt(0) - intResult(0)) * (EndPt(0) - intResult(0)) + (EndPt(1) - intResult(1)) * (EndPt(1) - intResult(1))
            Bay_Length = Math.Sqrt(Bay_Length)

            ' Only the size of the rise counts, so the grade is never negative.
            Start_Elev = Math.Abs(double_elev - End_Elev)


            The_Grade = Start_Elev / Bay_Length

            ' Elevations of 102 and 100 over a length of 50 give 0.04, which is returned as 4.00.
            Calculate_Bay_Grade = FormatNumber(The_Grade * 100, 2)

        Catch ex2 As Exception
        End Try
    End Function

End Class
