Imports Autodesk.AutoCAD.Interop
Imports Forms_Definition.Forms_Definition

''' <summary>The batch report over alternative grades and its review and apply.</summary>
Public Class BatchReportTests

    ''' <summary>
    ''' A plane natural surface NS, z = 10 + 0.02 x over 0..400, and two 100 x 100 bays made and
    ''' graded as a user does it (New Bay from a feature line, hinge picked at the east corner, hinge
    ''' Z 14, grade -2 towards the west, Calculate): B1 over x 100..200, B2 over x 250..350.
    ''' </summary>
    Private Shared Function GradedBays() As AcadDocument
        Dim pts As New List(Of String)
        For x = 0 To 400 Step 20
            For y = 0 To 400 Step 20
                pts.Add(x & "," & y & "," & (10 + 0.02 * x).ToString(Globalization.CultureInfo.InvariantCulture))
            Next
        Next
        Dim doc = TestDrawing.Open(String.Join(vbLf, {
            "LAYER	name=0", "LINETYPE	name=Continuous", "TEXTSTYLE	name=Standard", "TABLESTYLE	name=Standard", "SURFACESTYLE	name=Standard", "BLOCK	name=Bay_Elevation",
            "TINSURFACE	name=NS	description=N-	style=Standard	points=" & String.Join(";", pts),
            "SITE	name=S",
            "LWPOLYLINE	layer=0	closed=1	vertices=0,0,0;400,0,0;400,400,0;0,400,0",
            "FEATURELINE	name=B1	site=S	vertices=100,100,0;200,100,0;200,200,0;100,200,0;100,100,0",
            "FEATURELINE	name=B2	site=S	vertices=250,100,0;350,100,0;350,200,0;250,200,0;250,100,0"}))
        Dialogs.Reset()
        Dialogs.Answer()
        For Each b In {"B1,200", "B2,350"}
            Dim f = b.Split(","c)
            BehindCheck.BayVolumes()
            frm_Bay_Selection.CommandButton8.PerformClick()
            frm_Select_Object.Object_List.Text = f(0)
            frm_Select_Object.CommandButton5.PerformClick()
            Dim g = frm_Grade_Feature_Line
            CivilHost.Picks.Add(f(1) + 0.5 & ",100.5")
            g.CommandButton3.PerformClick()
            g.Hinge_Point_Z.Text = "14.000"
            g.a_Grade.Text = "-2"
            CivilHost.Picks.Add(f(1) - 100 & ",100")
            g.CommandButton10.PerformClick()
            g.CommandButton4.PerformClick()
            g.Hide()
        Next
        ' Closed as a user leaves it, so the next New Bay shows a fresh one.
        frm_Select_Object.Close()
        Return doc
    End Function

    ''' <summary>
    ''' What BayOutputs runs behind its licence check, then on its Batch Report tab: grades 1 and 3
    ''' added, Add All bays, Include Best Fit (ticked by default), Output Report.
    ''' </summary>
    Private Shared Function RunBatch() As Batch_Report
        BehindCheck.BayOutputs()
        Dim o = frm_Outputs
        o.TabControl1.SelectedTab = o.TabPage4
        o.Alternate_Grades_List.Items.Clear()
        o.Alternate_Grade.Text = "1" : o.CommandButton60.PerformClick()
        o.Alternate_Grade.Text = "3" : o.CommandButton60.PerformClick()
        o.CommandButton57.PerformClick()
        o.CommandButton56.PerformClick()
        Return frm_Batch_Report
    End Function

    ''' <summary>A report row's 14 columns, bay to notes.</summary>
    Private Shared Function Row(r As Batch_Report, i As Integer) As String()
        Return r.Batch_Output.Items(i).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Take(14).Select(Function(s) s.Text).ToArray()
    End Function

    Private Shared Function Num(t As String) As Double
        Return Double.Parse(t, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' A row for Current, Best Fit and each alternate grade of each bay, the bays put back
    ''' afterwards, View Report shows the report again. By hand, NS z = 10 + 0.02 x over x 100..200:
    ''' Current (14 at x = 200, rising 2 % westwards) is all fill, 2 m on average over 10,000 m2 =
    ''' 20,000; Best Fit is the NS plane's own 2 %; at 1 % with hinge Z h the design less NS runs from
    ''' h - 13 at x = 100 to h - 14 at x = 200, so fill = 100 (h - 13)^2 / 0.02 and cut = 100 (14 - h)^2 / 0.02;
    ''' at 3 % (graded after 1 %, the design surface rebuilt from the regraded feature line) it runs
    ''' from h - 15 to h - 14, so cut = 100 (15 - h)^2 / 0.02 and fill = 100 (h - 14)^2 / 0.02.
    ''' </summary>
    <Test>
    Public Sub Batch_report_over_two_bays_and_two_grades()
        Dim doc = GradedBays()
        Dim dat = IO.File.ReadAllText(TestDrawing.SL(doc, "B1.dat")).Split(","c)
        Dim r = RunBatch()
        Assert.That(r.Visible)
        Assert.That(Enumerable.Range(0, r.Batch_Output.Items.Count).Select(Function(i) Row(r, i)(0) & " " & Row(r, i)(1) & " " & Row(r, i)(13)),
                    [Is].EqualTo({"B1 -2 Current", "B1 2 Best Fit", "B1 1 1%", "B1 3 3%", "B2 -2 Current", "B2 2 Best Fit", "B2 1 1%", "B2 3 3%"}))
        Assert.That(Num(Row(r, 0)(7)), [Is].EqualTo(20000).Within(0.5).Percent, "Current fill")
        Assert.That(Num(Row(r, 1)(6)) + Num(Row(r, 1)(7)), [Is].LessThan(1), "Best Fit lies on the NS plane")
        Dim h = Num(Row(r, 2)(3))
        Assert.That(Num(Row(r, 2)(6)), [Is].EqualTo(100 * (14 - h) ^ 2 / 0.02).Within(0.5).Percent, "1 % cut")
        Assert.That(Num(Row(r, 2)(7)), [Is].EqualTo(100 * (h - 13) ^ 2 / 0.02).Within(0.5).Percent, "1 % fill")
        Assert.That(Num(Row(r, 2)(6)) / Num(Row(r, 2)(7)), [Is].EqualTo(1.3).Within(0.05), "balanced at CF_Ratio")
        Dim h3 = Num(Row(r, 3)(3))
        Assert.That(Num(Row(r, 3)(6)), [Is].EqualTo(100 * (15 - h3) ^ 2 / 0.02).Within(0.5).Percent, "3 % cut")
        Assert.That(Num(Row(r, 3)(7)), [Is].EqualTo(100 * (h3 - 14) ^ 2 / 0.02).Within(0.5).Percent, "3 % fill")
        ' Put back from Bay_Backup.dat: hinge, hinge Z and grade as graded.
        Assert.That(IO.File.ReadAllText(TestDrawing.SL(doc, "B1.dat")).Split(","c).Skip(1).Take(3), [Is].EqualTo(dat.Skip(1).Take(3)))
        r.Hide()
        frm_Outputs.CommandButton61.PerformClick()
        Assert.That(r.Visible And r.Batch_Output.Items.Count = 8)
        r.Hide()
        frm_Outputs.BR_List.Items.Clear() : frm_Outputs.BR_Site_List.Text = "S" : frm_Outputs.CommandButton65.PerformClick() ' Add Site
        Assert.That(frm_Outputs.BR_List.Items.Cast(Of ListViewItem).Select(Function(i) i.Text), [Is].EqualTo({"B1", "B2"}))
        frm_Outputs.Hide()
    End Sub

    ''' <summary>
    ''' Rows ticked by Bay_Select, the report saved to a .lev and opened equal, an entry added
    ''' (New_Entry), the B1 1 % row applied to its bay (its volumes then match the bay calculated on
    ''' its own), the report exported '*'-delimited, a row deleted.
    ''' </summary>
    <Test>
    Public Sub Review_and_apply_the_batch_report()
        Dim doc = GradedBays()
        Dim r = RunBatch()
        Dim ticked = Function() r.Batch_Output.CheckedIndices.Cast(Of Integer)().ToArray()
        r.Bay_Select.SelectedItem = "Current"
        Assert.That(ticked(), [Is].EqualTo({0, 4}))
        r.Bay_Select.SelectedItem = "1%"
        Assert.That(ticked(), [Is].EqualTo({2, 6}))
        r.Bay_Select.SelectedItem = "Best Alternative"
        Dim best = ticked()
        Assert.That(best.Select(Function(i) Row(r, i)(0)), [Is].EqualTo({"B1", "B2"}))
        For Each i In best
            Dim alts = Enumerable.Range(0, 8).Where(Function(k) Row(r, k)(0) = Row(r, i)(0) And Row(r, k)(13).EndsWith("%"))
            Assert.That(Num(Row(r, i)(12)), [Is].EqualTo(alts.Min(Function(k) Num(Row(r, k)(12)))), "least ABS of the bay's alternates")
        Next

        Dim lev = TestDrawing.SL(doc, "report.lev")
        Dim rows = Enumerable.Range(0, 8).Select(Function(i) Row(r, i)).ToList()
        Dialogs.Answer(Dialogs.File(lev), Dialogs.Click("OK"))
        r.Button7.PerformClick()
        Assert.That(IO.File.ReadAllLines(lev).Length, [Is].EqualTo(1 + 8 * 14))
        r.Batch_Output.Items.Clear()
        Dialogs.Answer(Dialogs.File(lev))
        r.Button6.PerformClick()
        Assert.That(Enumerable.Range(0, r.Batch_Output.Items.Count).Select(Function(i) Row(r, i)), [Is].EqualTo(rows))

        r.Button1.PerformClick()
        Dim n = frm_NewEntry
        Assert.That(n.Bay_List.Items, [Is].EqualTo({"B1", "B2"}))
        n.Bay_List.Text = "B2"
        n.a_Grade.Text = "1.5"
        n.CommandButton5.PerformClick()
        Assert.That(n.IsDisposed And r.Batch_Output.Items.Count = 9)
        Assert.That(Row(r, 8)(0) & " " & Row(r, 8)(1) & " " & Row(r, 8)(13), [Is].EqualTo("B2 1.5 Added"))
        Assert.That(r.Batch_Output.Items(8).BackColor, [Is].EqualTo(Drawing.Color.LightSalmon))

        For Each it As ListViewItem In r.Batch_Output.Items
            it.Checked = it.Index = 2
        Next
        r.CommandButton17.PerformClick()
        Dim g = frm_Grade_Feature_Line
        Assert.That({g.Feature_Line.Text, g.a_Grade.Text, g.Hinge_Point_Z.Text}, [Is].EqualTo({"B1", Row(r, 2)(1), Row(r, 2)(3)}))
        Assert.That(Num(g.To_CUT.Text), [Is].EqualTo(Num(Row(r, 2)(6))).Within(0.5).Percent, "cut of B1 calculated on its own")
        Assert.That(Num(g.To_FILL.Text), [Is].EqualTo(Num(Row(r, 2)(7))).Within(0.5).Percent, "fill of B1 calculated on its own")
        Assert.That(IO.File.ReadAllText(TestDrawing.SL(doc, "B1.dat")).Split(","c)(3), [Is].EqualTo("""1"""))
        ' In the drawing: B1's feature line at 1 % from the row's hinge Z at x = 200 down to x = 100.
        Dim b1 = Enumerable.Range(0, doc.ModelSpace.Count).Select(Function(i) doc.ModelSpace.Item(i)).OfType(Of Autodesk.AECC.Interop.Land.AeccLandFeatureLine)().First(Function(f) f.Name = "B1")
        Dim z = CType(b1.GetPoints(), Double())
        Assert.That({z(2), z(5)}, [Is].EqualTo({Num(Row(r, 2)(3)) - 1, Num(Row(r, 2)(3))}).Within(0.001))

        Dim txt = TestDrawing.SL(doc, "report.txt")
        Dialogs.Answer(Dialogs.File(txt), Dialogs.Click("OK"))
        r.CommandButton18.PerformClick()
        Dim lines = IO.File.ReadAllLines(txt)
        Assert.That(lines.Length, [Is].EqualTo(10))
        Assert.That(lines(0), Does.StartWith("Bay Name*Grade%*Slope 1:?*"))
        Assert.That(lines(3), Does.StartWith("B1*1*100*" & Row(r, 2)(3) & "*").And.EndsWith("*1%*"))

        r.Batch_Output.Items(8).Selected = True
        r.Button4.PerformClick()
        Assert.That(r.Batch_Output.Items.Count, [Is].EqualTo(8))
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        r.Hide()
        frm_Outputs.Hide()
    End Sub

    ''' <summary>Add (New_Entry): the added row keeps its ABS figure (cut + fill) in column 12, as the other rows do.</summary>
    <Test>
    Public Sub An_added_entry_keeps_its_ABS()
        GradedBays()
        Dim r = RunBatch()
        r.Button1.PerformClick()
        frm_NewEntry.Bay_List.Text = "B2"
        frm_NewEntry.a_Grade.Text = "1.5"
        frm_NewEntry.CommandButton5.PerformClick()
        Assert.That(Num(Row(r, 8)(12)), [Is].EqualTo(Num(Row(r, 8)(6)) + Num(Row(r, 8)(7))).Within(0.01).Percent, "cut + fill")
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        r.Hide()
        frm_Outputs.Hide()
    End Sub

    ''' <summary>
    ''' Override (Override_Entry) with an empty grade: Edit_Entry1 cannot grade with it, the loop's
    ''' Catch passes the row over, so the row keeps its figures and the form closes.
    ''' </summary>
    <Test>
    Public Sub Override_with_an_empty_grade_keeps_the_row()
        GradedBays()
        Dim r = RunBatch()
        Dim before = Row(r, 2)
        r.Batch_Output.Items(2).Selected = True
        r.Button5.PerformClick()
        Dim o = frm_OverrideEntry
        Assert.That(o.Text & " " & o.a_Grade.Text, [Is].EqualTo("Override Entry - B1 1"))
        o.a_Grade.Text = ""
        o.CommandButton5.PerformClick()
        Assert.That(o.IsDisposed)
        Assert.That(Row(r, 2), [Is].EqualTo(before))
        ' Edit_Entry1 stopped after putting the empty grade into the grading form (and B1.dat).
        Assert.That(frm_Grade_Feature_Line.a_Grade.Text, [Is].Empty)
        frm_Grade_Feature_Line.a_Grade.Text = "-2"
        r.Hide()
        frm_Outputs.Hide()
    End Sub

    ''' <summary>A bay whose feature line is gone is left out with a message, not graded on the previous bay's feature line.</summary>
    <Test>
    Public Sub A_bay_without_its_feature_line_is_skipped()
        Dim doc = GradedBays()
        doc.ModelSpace.Cast(Of Object)().First(Function(e) e.ObjectName = "AeccDbFeatureLine" AndAlso e.Name = "B2").Delete()
        Dim r = RunBatch()
        Assert.That(Enumerable.Range(0, r.Batch_Output.Items.Count).Select(Function(i) Row(r, i)(0)), [Is].EqualTo({"B1", "B1", "B1", "B1"}))
        Assert.That(Dialogs.Unanswered.Count, [Is].EqualTo(1), String.Join("|", Dialogs.Unanswered))
        r.Hide()
        frm_Outputs.Hide()
    End Sub

    ''' <summary>Best Alternative with Include Best Fit off and one alternate grade (rows Current, 1 % per bay) ticks each bay's 1 % row.</summary>
    <Test>
    Public Sub Best_alternative_without_best_fit_rows()
        GradedBays()
        BehindCheck.BayOutputs()
        Dim o = frm_Outputs
        o.TabControl1.SelectedTab = o.TabPage4
        o.Alternate_Grades_List.Items.Clear()
        o.Alternate_Grade.Text = "1" : o.CommandButton60.PerformClick()
        o.IncludeBF.Checked = False
        o.CommandButton57.PerformClick()
        o.CommandButton56.PerformClick()
        Dim r = frm_Batch_Report
        r.Bay_Select.SelectedItem = "Current"
        r.Bay_Select.SelectedItem = "Best Alternative"
        Assert.That(r.Batch_Output.CheckedIndices.Cast(Of Integer)().Select(Function(i) Row(r, i)(0) & " " & Row(r, i)(13)), [Is].EqualTo({"B1 1%", "B2 1%"}))
        o.IncludeBF.Checked = True
        r.Hide()
        o.Hide()
    End Sub
End Class
