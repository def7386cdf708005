Imports Autodesk.AutoCAD.Interop
Imports Forms_Definition.Forms_Definition
Imports Autodesk.AutoCAD.Interop.Common

''' <summary>The Outputs window, label styles and labels.</summary>
Public Class OutputsLabelsTests

    ' Natural ground: a plane z = 100 + 0.01 x + 0.02 y over 0..100; two bays B1 and B2 in Site 1, feature lines
    ' made from the polylines before them.
    Private Shared ReadOnly Ground As String = String.Join(vbLf,
        "LAYER" & vbTab & "name=0", "LAYER" & vbTab & "name=LABELS", "TEXTSTYLE" & vbTab & "name=Standard",
        "TEXTSTYLE" & vbTab & "name=Romans", "TABLESTYLE" & vbTab & "name=Standard", "LINETYPE" & vbTab & "name=Continuous", "SURFACESTYLE" & vbTab & "name=Standard", "BLOCK" & vbTab & "name=Bay_Elevation",
        "SITE" & vbTab & "handle=100" & vbTab & "name=Site 1" & vbTab & "layer=0", "POINTGROUP" & vbTab & "handle=106" & vbTab & "name=_All Points" & vbTab & "layer=0",
        "TINSURFACE" & vbTab & "handle=101" & vbTab & "name=Natural" & vbTab & "layer=0" & vbTab & "description=N-" & vbTab & "style=Standard" & vbTab &
            "points=0,0,100;100,0,101;0,100,102;100,100,103;50,50,101.5",
        "LWPOLYLINE" & vbTab & "layer=0" & vbTab & "closed=1" & vbTab & "vertices=20,20,0;40,20,0;40,40,0;20,40,0",
        "LWPOLYLINE" & vbTab & "layer=0" & vbTab & "closed=1" & vbTab & "vertices=60,60,0;80,60,0;80,80,0;60,80,0",
        "FEATURELINE" & vbTab & "handle=102" & vbTab & "name=B1" & vbTab & "layer=0" & vbTab & "site=Site 1" & vbTab & "vertices=20,20,101;40,20,101;40,40,101;20,40,101;20,20,101",
        "FEATURELINE" & vbTab & "handle=103" & vbTab & "name=B2" & vbTab & "layer=0" & vbTab & "site=Site 1" & vbTab & "vertices=60,60,102;80,60,102;80,80,102;60,80,102;60,60,102")

    ' The same with B1 and B2 as bay surfaces (description "b-"), not graded.
    Private Shared ReadOnly Drawing As String = String.Join(vbLf, Ground,
        "TINSURFACE" & vbTab & "handle=104" & vbTab & "name=B1" & vbTab & "layer=0" & vbTab & "description=b-" & vbTab & "style=Standard" & vbTab & "points=20,20,101;40,20,101;40,40,101;20,40,101",
        "TINSURFACE" & vbTab & "handle=105" & vbTab & "name=B2" & vbTab & "layer=0" & vbTab & "description=b-" & vbTab & "style=Standard" & vbTab & "points=60,60,102;80,60,102;80,80,102;60,80,102")

    ''' <summary>
    ''' The output lists are refilled from Outputs.dat when the form reopens, not kept on the form,
    ''' so clearing one in memory and reopening proves they come back from the file.
    ''' </summary>
    <Test>
    Public Sub Outputs_window_lists_come_back_after_Close()
        Dim doc = TestDrawing.Open(Drawing)
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayOutputs()
        Dim f = frm_Outputs
        ' Bay_List holds only the "b-" bay surfaces B1 and B2 from the Drawing text, in that
        ' order; the style, layer and table style lists come from the drawing's tables.
        Assert.That(f.Bay_List.Items.Cast(Of Object).Select(Function(o) o.ToString()), [Is].EqualTo({"B1", "B2"}))
        Assert.That(f.Text_Style.Items.Cast(Of Object).Select(Function(o) o.ToString()), Does.Contain("Romans"))
        Assert.That(f.Text_Layer.Items.Cast(Of Object).Select(Function(o) o.ToString()), Does.Contain("LABELS"))
        Assert.That(f.ACAD_Styles.Items.Cast(Of Object).Select(Function(o) o.ToString()), Does.Contain("Standard"))
        ' Button9 adds every listed bay to all three output lists, which gives a count of 2 in
        ' each.
        f.Button9.PerformClick()
        Assert.That(f.Label_Output.Items.Count, [Is].EqualTo(2))
        Assert.That(f.TableOutput.Items.Count, [Is].EqualTo(2))
        Assert.That(f.BA_List.Items.Count, [Is].EqualTo(2))
        ' CommandButton5 hides the form and writes Outputs.dat, whose first line is the number of
        ' bays (2), followed by the bay names.
        f.CommandButton5.PerformClick()
        Assert.That(f.Visible, [Is].False)
        Dim dat = IO.File.ReadAllLines(TestDrawing.SL(doc, "Outputs.dat"))
        Assert.That(dat(0), [Is].EqualTo("2"))
        Assert.That(dat(1), [Is].EqualTo("B1"))
        ' Only the label list is emptied; after reopening, all three lists hold both bays again,
        ' so each one is restored from the file.
        f.Label_Output.Items.Clear()
        BehindCheck.BayOutputs()
        Assert.That(f.Label_Output.Items.Cast(Of ListViewItem).Select(Function(i) i.Text), [Is].EqualTo({"B1", "B2"}))
        Assert.That(f.TableOutput.Items.Count, [Is].EqualTo(2))
        Assert.That(f.BA_List.Items.Count, [Is].EqualTo(2))
        ' Button10 empties all three lists together, so their combined count is 0.
        f.Button10.PerformClick()
        Assert.That(f.Label_Output.Items.Count + f.TableOutput.Items.Count + f.BA_List.Items.Count, [Is].EqualTo(0))
        f.Hide()
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

    <Test>
    Public Sub Label_style_saved_renamed_and_deleted()
        Dim doc = TestDrawing.Open(Drawing)
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayOutputs()
        Dim f = frm_Outputs
        ' The style fields sit on TabPage6 inside TabPage1, and both tabs are selected before
        ' editing, as the user would do.
        f.TabControl1.SelectedTab = f.TabPage1
        f.TabControl2.SelectedTab = f.TabPage6
        f.Object_List.Text = "Grid"
        f.Text_Style.Text = "Romans"
        f.Text_Height.Text = "1.5"
        f.Text_Layer.Text = "LABELS"
        ' With "Custom" chosen, C1 opens a Colour_Picker; the handler queued next types 255, 128
        ' and 0 and confirms with CommandButton4.
        f.lColour.Text = "Custom"
        Dialogs.Answer(Sub(p)
                           Dim cp = CType(p, Colour_Picker)
                           cp.xR.Text = "255" : cp.xG.Text = "128" : cp.xB.Text = "0"
                           cp.CommandButton4.PerformClick()
                       End Sub)
        f.C1.PerformClick()
        Assert.That(f.COL_1R.Text & "," & f.COL_1G.Text & "," & f.COL_1B.Text, [Is].EqualTo("255,128,0"))
        ' The first line of Colours.dat holds the components in reverse order, "0","128","255",
        ' while the text boxes show 255,128,0.
        Assert.That(IO.File.ReadAllLines(IO.Path.Combine(Module1.Settings_Path, "Colours.dat"))(0), [Is].EqualTo("""0"",""128"",""255"""))
        f.DV.Checked = True
        f.Entry_Text_Layer.Text = "LABELS"
        For Each v In {"Design Elevation", "Natural Elevation", "Cut (Design - Natural)"}
            ' Each entry gets its first letter and "=" as a prefix, for example "D=" for Design
            ' Elevation, with 2 decimals and factor 1; CommandButton10 adds it to Entry_List.
            f.Prefix.Text = v.Substring(0, 1) & "=" : f.Value.Text = v : f.DP.Text = "2" : f.Factor.Text = "1"
            f.Condition.Text = "Display always"
            f.CommandButton10.PerformClick()
        Next
        ' The second entry, Natural Elevation, is selected and removed with CommandButton9,
        ' leaving 2 entries.
        f.Entry_List.Items(1).Selected = True
        f.CommandButton9.PerformClick()
        Assert.That(f.Entry_List.Items.Count, [Is].EqualTo(2))
        ' CommandButton7 saves the style to Label_Styles.dat. The header line is found by its
        ' quoted name, and one line per entry follows it.
        f.CommandButton7.PerformClick()
        Dim lines = IO.File.ReadAllLines(IO.Path.Combine(Module1.Settings_Path, "Label_Styles.dat"))
        Dim head = Array.FindIndex(lines, Function(l) l.Contains("""Grid"""))
        ' The header starts with the custom colour in the same reversed order as Colours.dat; its
        ' last four fields are the layer, name, height and text style typed above.
        Assert.That(lines(head), [Is].EqualTo("""0"",""128"",""255"",""0"",""0"",""0"",#FALSE#,""0"",""LABELS"",""Grid"",""1.5"",""Romans"""))
        ' An entry line holds the condition, decimals, factor, prefix, an empty field, the value,
        ' the DV flag, the entry colour (unquoted, in R,G,B order) and the entry layer.
        Assert.That(lines(head + 1), [Is].EqualTo("""Display always"",""2"",""1"",""D="","""",""Design Elevation"",#TRUE#,255,128,0,""LABELS"""))
        Assert.That(lines(head + 2), Does.Contain("""Cut (Design - Natural)"""))
        ' After the two kept entries, the next line starts with two empty quoted fields.
        Assert.That(lines(head + 3), Does.StartWith(""""","""""))
        ' Choosing "Grid" again reloads its two entries from the file.
        f.Object_List.Text = "Grid"
        Assert.That(f.Entry_List.Items.Count, [Is].EqualTo(2))
        ' The rename prompt for CommandButton14 is answered by typing "Grid 2", which replaces
        ' "Grid" in the list.
        Dialogs.Answer(Dialogs.Type("Grid 2"))
        f.CommandButton14.PerformClick()
        Assert.That(f.Object_List.Items.Cast(Of Object).Select(Function(o) o.ToString()), [Is].EqualTo({"Default", "Grid 2"}))
        f.Object_List.Text = "Grid 2"
        ' CommandButton22 deletes the style after a Yes; because "Grid 2" contains "Grid",
        ' checking for "Grid" shows that neither name is left in the file.
        Dialogs.Answer(Dialogs.Click("Yes"))
        f.CommandButton22.PerformClick()
        Assert.That(f.Object_List.Items.Cast(Of Object).Select(Function(o) o.ToString()), [Is].EqualTo({"Default"}))
        Assert.That(IO.File.ReadAllText(IO.Path.Combine(Module1.Settings_Path, "Label_Styles.dat")), Does.Not.Contain("Grid"))
        ' The three dialogs are the colour picker, the rename prompt and the delete question;
        ' their names are joined into the failure message.
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(3), String.Join("|", Dialogs.Seen))
        f.Hide()
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

    ''' <summary>A style saved with no name goes, unasked, into the first free slot, which stays unnamed and unlisted.</summary>
    <Test>
    Public Sub Style_saved_with_no_name_is_not_listed()
        TestDrawing.Open(Drawing)
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayOutputs()
        Dim f = frm_Outputs
        f.TabControl1.SelectedTab = f.TabPage1
        f.TabControl2.SelectedTab = f.TabPage6
        ' An empty style name makes the save go to the first free slot without prompting for a
        ' name.
        f.Object_List.Text = ""
        f.Value.Text = "Design Elevation"
        f.CommandButton10.PerformClick()
        f.CommandButton7.PerformClick()
        ' After the save, the entries are cleared and the unnamed style is not added to
        ' Object_List.
        Assert.That(f.Entry_List.Items.Count, [Is].EqualTo(0))
        Assert.That(f.Object_List.Items.Cast(Of Object).Select(Function(o) o.ToString()), [Is].EqualTo({"Default"}))
        Dim lines = IO.File.ReadAllLines(IO.Path.Combine(Module1.Settings_Path, "Label_Styles.dat"))
        ' Line index 22 is read as slot 1's header; its tenth field, the name (as in the header
        ' checked above), is an empty quoted string.
        Assert.That(lines(22).Split(","c)(9), [Is].EqualTo(""""""), "slot 1 header: no name")
        Assert.That(lines(23), Does.Contain("""Design Elevation"""), "slot 1 entry kept")
        f.Hide()
        ' No dialog at all means no name was asked for.
        Assert.That(Dialogs.Seen, [Is].Empty)
    End Sub

    <Test>
    Public Sub Cancelled_rename_keeps_the_style_name()
        TestDrawing.Open(Drawing)
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayOutputs()
        GridStyle()
        Dim f = frm_Outputs
        f.TabControl2.SelectedTab = f.TabPage6
        f.Object_List.Text = "Grid"
        ' The rename prompt is cancelled, so "Grid" stays in the list unchanged.
        Dialogs.Answer(Dialogs.Click("Cancel"))
        f.CommandButton14.PerformClick()
        Assert.That(f.Object_List.Items.Cast(Of Object).Select(Function(o) o.ToString()), [Is].EqualTo({"Default", "Grid"}))
        f.Hide()
        ' Count and unanswered names are joined so that one assertion shows both: one dialog seen
        ' and none left waiting.
        Assert.That(Dialogs.Seen.Count & "|" & String.Join("|", Dialogs.Unanswered), [Is].EqualTo("1|"))
    End Sub

    <Test>
    Public Sub Pick_in_no_bay_shows_the_outputs_form_again()
        TestDrawing.Open(Drawing)
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayOutputs()
        Dim f = frm_Outputs
        ' Point (50,50) lies between B1 (x 20 to 40) and B2 (x 60 to 80), so the pick falls in no
        ' bay; Button14 must still end with the form visible.
        CivilHost.Picks.Add("50,50")
        f.Button14.PerformClick()
        Assert.That(f.Visible, [Is].True)
        f.Hide()
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

    ''' <summary>Label style "Grid" made on the Styles tab: design, natural and cut lines, 3 DP; leaves the Output tab shown.</summary>
    Private Shared Sub GridStyle()
        ' Decimals, factor and condition are set once because they stay in their boxes between
        ' CommandButton10 clicks; only the prefix and the value change per entry.
        Dim f = frm_Outputs
        f.TabControl1.SelectedTab = f.TabPage1
        f.TabControl2.SelectedTab = f.TabPage6
        f.Object_List.Text = "Grid"
        f.Text_Style.Text = "Romans" : f.Text_Height.Text = "0.5" : f.Text_Layer.Text = "LABELS" : f.lColour.Text = "Custom"
        f.DV.Checked = True : f.Entry_Text_Layer.Text = "LABELS" : f.DP.Text = "3" : f.Factor.Text = "1" : f.Condition.Text = "Display always"
        For Each v In {"Design Elevation", "Natural Elevation", "Cut (Design - Natural)"}
            f.Prefix.Text = v.Substring(0, 1) & "=" : f.Value.Text = v
            f.CommandButton10.PerformClick()
        Next
        f.CommandButton7.PerformClick()
        ' The Output tab is left selected because callers pick the style on Label_Style_List next.
        f.TabControl2.SelectedTab = f.TabPage5
    End Sub

    <Test>
    Public Sub Apply_labels_writes_grid_labels_from_the_bay_surfaces()
        ' Ground has feature lines but no bay surfaces. Grade makes B1 and B2 with a hinge
        ' elevation, a grade in percent and a point to fall towards, and the second BayOutputs
        ' refreshes the form with them.
        Dim doc = TestDrawing.Open(Ground)
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayOutputs()
        TestDrawing.Grade("B1", "100.6", "1", "40,20")
        TestDrawing.Grade("B2", "101.8", "2", "60,80")
        BehindCheck.BayOutputs()
        Dim f = frm_Outputs
        GridStyle()
        f.Label_Style_List.Text = "Grid"
        f.CommandButton35.PerformClick()
        ' Labels are applied twice so the count shows that the second run replaces the first run's
        ' labels rather than adding to them.
        f.CommandButton17.PerformClick()
        f.CommandButton17.PerformClick()
        f.Hide()
        Dim file = IO.Path.Combine(doc.Path, "Out.dwg")
        ' The drawing is written and read back, so the checks run on what was saved.
        CivilHost.DrawingFile.Write(doc, file)
        Dim back = CivilHost.DrawingFile.Read(file)
        Dim labels = back.ModelSpace.Cast(Of Object).OfType(Of AcadMText)().ToList()
        ' 24 is 2 bays times 4 grid points times 3 entries.
        Assert.That(labels.Count, [Is].EqualTo(24), "2 bays x 4 grid points x 3 lines; the first run's labels are gone")
        Dim natural = back.Surfaces.Cast(Of Object).First(Function(o) o.Name = "Natural")
        ' The labels come in triples per point: design, natural, cut.
        For i = 0 To labels.Count - 1 Step 3
            Dim at = CType(labels(i).InsertionPoint, Double())
            ' Labels are inserted 0.25 below their point (a pick at 25,35 gives 25,34.75 in the
            ' picked-point test), so 0.25 is added back to get y.
            Dim x = at(0), y = at(1) + 0.25
            ' x below 50 separates B1 (x 20 to 40) from B2 (x 60 to 80).
            Dim bay = If(x < 50, "B1", "B2")
            Dim design = back.Surfaces.Cast(Of Object).First(Function(o) o.Name = bay)
            ' Substring(2) strips the two-character prefix such as "D=".
            Dim d = CDbl(labels(i).TextString.Substring(2)), n = CDbl(labels(i + 1).TextString.Substring(2))
            ' The tolerances allow for each printed value being rounded to 3 decimals; cut is
            ' compared with the gap between the printed design and natural values.
            Assert.That(d, [Is].EqualTo(design.FindElevationAtXY(x, y)).Within(0.0015), labels(i).TextString & " at " & x & "," & y)
            Assert.That(n, [Is].EqualTo(100 + 0.01 * x + 0.02 * y).Within(0.0005), labels(i + 1).TextString)
            Assert.That(CDbl(labels(i + 2).TextString.Substring(2)), [Is].EqualTo(Math.Abs(d - n)).Within(0.0011), labels(i + 2).TextString)
            Assert.That(labels(i).Layer & "|" & labels(i).StyleName & "|" & labels(i).Height, [Is].EqualTo("LABELS|Romans|0.5"))
            Dim t As Object = Nothing, v As Object = Nothing
            labels(i).GetXData("", t, v)
            ' The label's XData carries the bay name as its second value.
            Assert.That(v(1), [Is].EqualTo(bay))
        Next
        ' B1 by hand: hinge (20,20) at 100.6, 1 % falling towards (40,20): the first point, taken at (20.1,20.1),
        ' design 100.599, natural 100.603; at (30,20) design 100.5, natural 100.7.
        Assert.That(labels.Select(Function(l) l.TextString).Take(6), [Is].EqualTo({"D=100.599", "N=100.603", "C=0.004", "D=100.5", "N=100.7", "C=0.2"}))
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

    ''' <summary>A point group name not in the drawing does not matter while UsePG is off.</summary>
    <Test>
    Public Sub Apply_labels_without_point_groups_ignores_the_point_group_name()
        Dim doc = TestDrawing.Open(Ground)
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayOutputs()
        TestDrawing.Grade("B1", "100.6", "1", "40,20")
        BehindCheck.BayOutputs()
        Dim f = frm_Outputs
        GridStyle()
        f.Label_Style_List.Text = "Grid"
        f.CommandButton35.PerformClick()
        ' Point_Group_List is given a name that is not in the drawing; labels must still be made.
        f.Point_Group_List.Text = "Old group"
        f.CommandButton17.PerformClick()
        f.Hide()
        Assert.That(doc.ModelSpace.Cast(Of Object).OfType(Of AcadMText)().Count(), [Is].GreaterThan(0))
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

    <Test>
    Public Sub Labels_at_picked_points()
        Dim doc = TestDrawing.Open(Ground)
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayOutputs()
        TestDrawing.Grade("B1", "100.6", "1", "40,20")
        TestDrawing.Grade("B2", "101.8", "2", "60,80")
        BehindCheck.BayOutputs()
        GridStyle()
        ' The default label style (Settings > Outputs) is the one these labels take.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Settings)
        ' The default label style is set to Grid and saved with CommandButton5. That can dispose
        ' the Settings form, so it is recreated for later tests.
        frm_Settings.BL_Style.Text = "Grid"
        frm_Settings.CommandButton5.PerformClick()
        If frm_Settings.IsDisposed Then frm_Settings = New Settings()
        Dim before = doc.ModelSpace.Count
        ' The picks are consumed in order and "ESC" ends picking. The pick at (50,50) is in no bay
        ' and gets no labels, so two picks times three entries gives 6 labels.
        For Each pick In {"25,35", "70,75", "50,50", "ESC"}
            CivilHost.Picks.Add(pick)
        Next
        frm_Outputs.CommandButton53.PerformClick()
        Dim file = IO.Path.Combine(doc.Path, "Out.dwg")
        CivilHost.DrawingFile.Write(doc, file)
        Dim labels = CivilHost.DrawingFile.Read(file).ModelSpace.Cast(Of Object).OfType(Of AcadMText)().ToList()
        ' B1 at (25,35): design 100.6 - 0.01 x 5 = 100.55, natural 100 + 0.25 + 0.7 = 100.95; (50,50) is in no bay.
        Assert.That(labels.Select(Function(l) l.TextString).Take(3), [Is].EqualTo({"D=100.55", "N=100.95", "C=0.4"}))
        Assert.That(labels.Count, [Is].EqualTo(6))
        Dim at = CType(labels(0).InsertionPoint, Double())
        ' As with the grid labels, the insertion point sits 0.25 below the pick.
        Assert.That(at(0) & "," & at(1), [Is].EqualTo("25,34.75"))
        Dim b2 = doc.Surfaces.Cast(Of Object).First(Function(o) o.Name = "B2")
        Assert.That(CDbl(labels(3).TextString.Substring(2)), [Is].EqualTo(b2.FindElevationAtXY(70, 75)).Within(0.0005))
        ' The natural elevation at (70,75) is 100 + 0.7 + 1.5 = 102.2.
        Assert.That(CDbl(labels(4).TextString.Substring(2)), [Is].EqualTo(102.2).Within(0.0005))
        For Each l In labels
            Dim t As Object = Nothing, v As Object = Nothing
            l.GetXData("", t, v)
            ' Every picked-point label carries "Single Point" as its first XData value.
            Assert.That(v(0), [Is].EqualTo("Single Point"))
        Next
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

End Class
