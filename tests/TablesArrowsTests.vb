Imports FD = Forms_Definition.Forms_Definition
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

''' <summary>Table styles, bay tables, flow rates, bay arrows.</summary>
Public Class TablesArrowsTests

    ''' <summary>Two bay surfaces over a natural surface, for the lists (no grading needed).</summary>
    Private Const Bays As String =
        "LAYER" & vbTab & "name=0" & vbLf &
        "LINETYPE" & vbTab & "name=Continuous" & vbLf &
        "TEXTSTYLE" & vbTab & "name=Standard" & vbLf &
        "TABLESTYLE" & vbTab & "name=Standard" & vbLf &
        "TABLESTYLE" & vbTab & "name=Bays" & vbLf &
        "SURFACESTYLE" & vbTab & "name=Standard" & vbLf &
        "BLOCK" & vbTab & "name=Bay_Elevation" & vbLf &
        "SITE" & vbTab & "name=S" & vbLf &
        "TINSURFACE" & vbTab & "name=NS" & vbTab & "description=N-" & vbTab & "style=Standard" & vbTab & "points=0,0,10;100,0,10;100,100,10;0,100,10" & vbLf &
        "TINSURFACE" & vbTab & "name=B1" & vbTab & "description=B-1" & vbTab & "style=Standard" & vbTab & "points=10,10,10;30,10,10;30,30,10;10,30,10" & vbLf &
        "TINSURFACE" & vbTab & "name=B2" & vbTab & "description=B-2" & vbTab & "style=Standard" & vbTab & "points=50,10,10;70,10,10;70,30,10;50,30,10" & vbLf

    ''' <summary>Brings the button's tab pages to the front, as a user does, and clicks it.</summary>
    Private Shared Sub Click(b As Button)
        ' PerformClick raises Click only when the button can be selected, which a button on a
        ' hidden tab page cannot. Walking up the parents therefore selects every enclosing page in
        ' turn, so nested pages are brought forward as well.
        Dim c As Control = b
        While c IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
            c = c.Parent
        End While
        b.PerformClick()
    End Sub

    ''' <summary>
    ''' Fills the column fields of the table style editor and adds the column with CommandButton23.
    ''' Width 30, the m3 suffix and 1 decimal go into every column it adds, which is why name cells
    ''' later read like B2m3.
    ''' </summary>
    Private Shared Sub AddColumn(f As Outputs, variable As String, heading As String, extra As RadioButton)
        f.COL_List.Text = variable
        f.aHeading.Text = heading
        f.COL_Width.Text = "30"
        f.aSuffix.Text = "m3"
        f.aDP.Text = "1"
        f.aPrefix.Text = ""
        ' The checked button sets the column's extra (None, Total or Average), saved as the sixth
        ' field of the column's line.
        extra.Checked = True
        Click(f.CommandButton23)
    End Sub

    <Test>
    Public Sub Table_style_add_move_save_rename_delete()
        Dim doc = TestDrawing.Open(Bays)
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayOutputs()
        Dim f = FD.frm_Outputs
        f.Table_List.Text = "Summary"
        f.Table_Title.Text = "Bay summary"
        f.ACAD_Styles.Text = "Bays"
        AddColumn(f, "Total Cut (VOL)", "Cut", f.Extra_Total)
        AddColumn(f, "Bay Name", "Bay", f.Extra_None)
        AddColumn(f, "Grade %", "Grade", f.Extra_Average)
        ' The columns now stand Cut, Bay, Grade, so index 1 is Bay, and CommandButton31 takes it
        ' to the top, giving Bay, Cut, Grade.
        f.Cols_List.Items(1).Selected = True
        Click(f.CommandButton31)            ' Bay up to the top
        ' Clearing the selection first leaves Grade, now at index 2, as the only selected row, so
        ' CommandButton24 removes it alone.
        f.Cols_List.SelectedItems.Clear()
        f.Cols_List.Items(2).Selected = True
        Click(f.CommandButton24)            ' Grade removed
        Click(f.CommandButton27)            ' Save Style
        Dim file = IO.Path.Combine(Module1.Settings_Path, "Table_Styles.dat")
        Dim text = IO.File.ReadAllText(file)
        ' The expected layout is a line of ACAD style, name and title, then one line per column in
        ' list order (variable, heading, width, suffix, decimals, extra, prefix), then a line of
        ' two empty fields and 0.
        Assert.That(text.Contains("""Bays"",""Summary"",""Bay summary""" & vbCrLf & """Bay Name"",""Bay"",""30"",""m3"",""1"",""None"",""""" & vbCrLf &
                                  """Total Cut (VOL)"",""Cut"",""30"",""m3"",""1"",""Total"",""""" & vbCrLf & """"","""",""0"""), "style saved")
        Assert.That(text.Contains("Grade %"), [Is].False)
        f.Table_List.Text = "Summary"                ' choosing the style loads its columns
        ' Two columns come back, Bay and Cut, and Cut's extra in sub-item 5 is Total.
        Assert.That(f.Cols_List.Items.Count, [Is].EqualTo(2))
        Assert.That(f.Cols_List.Items(1).SubItems(5).Text, [Is].EqualTo("Total"))

        ' Rename asks for the new name in a typed-input dialog, and the style line keeps its ACAD
        ' style and title.
        Dialogs.Answer(Dialogs.Type("Totals"))
        Click(f.CommandButton28)            ' Rename
        Assert.That(IO.File.ReadAllText(file).Contains("""Bays"",""Totals"",""Bay summary"""), "renamed")
        f.Table_List.Text = "Totals"
        ' Delete asks for confirmation. After Yes the style leaves the file, so the two dialogs
        ' counted at the end are this one and the rename's.
        Dialogs.Answer(Dialogs.Click("Yes"))
        Click(f.CommandButton29)            ' Delete
        Assert.That(IO.File.ReadAllText(file).Contains("""Totals"""), [Is].False, "deleted")
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(2))
    End Sub

    ''' <summary>Table styles and bay tables, move down: the moved row is left the only one selected, so each click moves it on.</summary>
    <Test>
    Public Sub Move_down_twice_takes_a_row_two_down()
        TestDrawing.Open(Bays)
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayOutputs()
        Dim f = FD.frm_Outputs
        AddColumn(f, "Bay Name", "Bay", f.Extra_None)
        AddColumn(f, "Total Cut (VOL)", "Cut", f.Extra_Total)
        AddColumn(f, "Grade %", "Grade", f.Extra_Average)
        ' The columns stand Bay, Cut, Grade. Each CommandButton30 click moves the selected Bay one
        ' place down: first Cut, Bay, Grade, then Cut, Grade, Bay.
        f.Cols_List.Items(0).Selected = True
        Click(f.CommandButton30) : Click(f.CommandButton30)
        Assert.That(f.Cols_List.Items.Cast(Of ListViewItem).Select(Function(i) i.Text), [Is].EqualTo({"Total Cut (VOL)", "Grade %", "Bay Name"}))
        f.TBBayList.Text = "B1" : Click(f.Button3)
        f.TBBayList.Text = "B2" : Click(f.Button3)
        f.TableOutput.Items(0).Selected = True
        ' With two bays, the first click takes B1 below B2. The second finds it last, so the list
        ' stays B2, B1.
        Click(f.Button5) : Click(f.Button5)
        Assert.That(f.TableOutput.Items.Cast(Of ListViewItem).Select(Function(i) i.Text), [Is].EqualTo({"B2", "B1"}))
        f.Hide()
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

    <Test>
    Public Sub Flow_rates_apply_close_and_reopen()
        Dim doc = TestDrawing.Open(Bays)
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayOutputs()
        Click(FD.frm_Outputs.Button11)              ' Flow Rate Settings
        Dim fr = FD.frm_FlowRate
        ' Both bays are listed at 10 before any rate is applied.
        Assert.That(fr.Flow_Rate_List.Items.Cast(Of ListViewItem).Select(Function(r) r.Text & "=" & r.SubItems(1).Text), [Is].EqualTo({"B1=10", "B2=10"}))
        fr.Flow_Rate_List.Items(1).Selected = True
        fr.txt_FlowRate.Text = "12.5"
        ' Apply changes only the selected row, B2.
        fr.Button8.PerformClick()                   ' Apply
        fr.CommandButton5.PerformClick()            ' Close writes the file
        Dim file = TestDrawing.SL(doc, "Flow_Rate.dat")
        ' Flow_Rate.dat holds the row count, then each bay's name and rate on alternate lines, all
        ' quoted.
        Assert.That(IO.File.ReadAllLines(file), [Is].EqualTo({"2", """B1""", """10""", """B2""", """12.5"""}))
        Click(FD.frm_Outputs.Button11)              ' reopened: the rates come from the file
        Assert.That(FD.frm_FlowRate.Flow_Rate_List.Items.Cast(Of ListViewItem).Select(Function(r) r.Text & "=" & r.SubItems(1).Text), [Is].EqualTo({"B1=10", "B2=12.5"}))
        ' Get_Flow_Rate returns the rate as the text stored, so 12.5 comes back as the string
        ' 12.5.
        Assert.That(FD.frm_FlowRate.Get_Flow_Rate("B2"), [Is].EqualTo("12.5"))
        FD.frm_FlowRate.Hide()
        FD.frm_Outputs.Hide()
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

    <Test>
    Public Sub Flow_rate_typed_as_text_goes_into_the_table_as_typed()
        Dim doc = TestDrawing.Open(Bays)
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayOutputs()
        Dim f = FD.frm_Outputs
        Click(f.Button11)
        FD.frm_FlowRate.Flow_Rate_List.Items(1).Selected = True
        ' Apply takes a non-numeric rate as it is, and Close writes it to the file unchanged.
        FD.frm_FlowRate.txt_FlowRate.Text = "fast"
        FD.frm_FlowRate.Button8.PerformClick()
        FD.frm_FlowRate.CommandButton5.PerformClick()
        f.Table_List.Text = "Flows"
        f.COL_List.Text = "Flow Rate (Ml/d)" : f.aHeading.Text = "Q" : f.COL_Width.Text = "20" : f.aSuffix.Text = "" : f.aDP.Text = "1" : f.aPrefix.Text = ""
        f.Extra_None.Checked = True
        ' CommandButton23 adds the Flow Rate column and CommandButton27 saves the Flows style,
        ' which TStyle1 can then choose.
        Click(f.CommandButton23)
        Click(f.CommandButton27)
        f.TStyle1.Text = "Flows"
        Click(f.Button4)                            ' Add All
        ' Without preview, Insert Table uses the queued pick 200,100 and builds the table at once.
        f.Preview_Table.Checked = False
        CivilHost.Picks.Add("200,100")
        Click(f.Button1)                            ' Insert Table
        Dim t = doc.ModelSpace.Cast(Of AcadObject).OfType(Of AcadTable).Single()
        ' Rows 0 and 1 hold the title and headings, so rows 2 and 3 are B1 and B2. B1's rate of 10
        ' is shown with 1 decimal as 10.0, and B2's text appears as typed.
        Assert.That({t.GetText(2, 0), t.GetText(3, 0)}, [Is].EqualTo({"10.0", "fast"}))
        f.Hide()
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

    ''' <summary>
    ''' Natural z = 100 + 0.01 x + 0.02 y, the feature lines made from the polylines before them (New Bay
    ''' passes the first two model space items over), and two bays graded through the program (hinge Z 101.2,
    ''' 1.5 %): B1 (10..30, hinge 10,10, towards 30,30) and B2 (50..70, hinge 50,10, towards 70,10).
    ''' </summary>
    Private Shared Function OpenGraded() As AcadDocument
        ' Checking the corners against the summary's plane z = 100 + 0.01 x + 0.02 y: 100,0 gives
        ' 101, 100,100 gives 103, and 0,100 gives 102.
        Dim doc = TestDrawing.Open(String.Join(vbLf, {
            "LAYER	name=0", "LINETYPE	name=Continuous", "TEXTSTYLE	name=Standard", "TABLESTYLE	name=Standard", "TABLESTYLE	name=Bays", "SURFACESTYLE	name=Standard",
            "BLOCK	name=ARROW	attdef=GRADE	attdef=BAY",
            "SITE	handle=100	name=Site 1	layer=0",
            "TINSURFACE	handle=101	name=Natural	layer=0	description=N-	style=Standard	points=0,0,100;100,0,101;100,100,103;0,100,102",
            "LWPOLYLINE	layer=0	closed=1	vertices=10,10,0;30,10,0;30,30,0;10,30,0", "LWPOLYLINE	layer=0	closed=1	vertices=50,10,0;70,10,0;70,30,0;50,30,0",
            "FEATURELINE	handle=104	name=B1	layer=0	site=Site 1	vertices=10,10,100.5;30,10,100.5;30,30,100.5;10,30,100.5;10,10,100.5",
            "FEATURELINE	handle=105	name=B2	layer=0	site=Site 1	vertices=50,10,101;70,10,101;70,30,101;50,30,101;50,10,101"}))
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayOutputs()
        ' B1's direction 30,30 lies at 45 degrees from its hinge 10,10, and B2's 70,10 lies at 0
        ' degrees from 50,10. The arrows test later expects these rotations.
        TestDrawing.Grade("B1", "101.2", "1.5", "30,30")
        TestDrawing.Grade("B2", "101.2", "1.5", "70,10")
        Return doc
    End Function

    ''' <summary>The drawing as the host writes it back and reads it again.</summary>
    Private Shared Function WrittenBack(doc As AcadDocument) As AcadDocument
        ' Writing the drawing out and reading it back means the asserts see only what the drawing
        ' file keeps.
        Dim file = IO.Path.Combine(doc.Path, "Back.dwg")
        CivilHost.DrawingFile.Write(doc, file)
        Return CivilHost.DrawingFile.Read(file)
    End Function

    ''' <summary>The cuts are those grading saved for the bays (SL/B1.txt 0.51, SL/B2.txt 21.33).</summary>
    <Test>
    Public Sub Bay_table_with_total_row_preview_and_override()
        Dim doc = OpenGraded()
        BehindCheck.BayOutputs()
        Dim f = FD.frm_Outputs
        f.Table_List.Text = "Volumes"
        f.Table_Title.Text = "Bay volumes"
        f.ACAD_Styles.Text = "Bays"
        AddColumn(f, "Bay Name", "Bay", f.Extra_None)
        AddColumn(f, "Total Cut (VOL)", "Cut", f.Extra_Total)
        AddColumn(f, "Grade %", "Grade", f.Extra_Average)
        ' The Volumes style must be saved before TStyle1 can choose it.
        Click(f.CommandButton27)
        f.TStyle1.Text = "Volumes"
        f.TBBayList.Text = "B2" : Click(f.Button3)  ' Add
        f.TBBayList.Text = "B1" : Click(f.Button3)
        ' B2 was added first, so index 1 is B1, and Button13 moves it above B2.
        f.TableOutput.Items(1).Selected = True
        Click(f.Button13)                           ' B1 up
        f.Preview_Table.Checked = True
        CivilHost.Picks.Add("200,100")
        Click(f.Button1)                            ' Insert Table
        Dim p = FD.frm_Table_Preview
        Assert.That(p.Visible)
        ' The preview grid holds the bays and then the total, with no title or heading rows.
        ' Column 0 of row 1 is B2's name with the m3 suffix, and column 1 of row 2 is the cut
        ' total, 0.51 + 21.33 = 21.84, shown with 1 decimal as 21.8.
        Assert.That({p.DataGridView1.Item(0, 1).Value, p.DataGridView1.Item(1, 2).Value}, [Is].EqualTo({"B2m3", "21.8 m3"}))
        p.DataGridView1.ClearSelection()
        ' Only cell 0,0, B1's name, is selected, so Button1 puts Bay 1 there alone, and Button2
        ' carries the override into the table.
        p.DataGridView1.Item(0, 0).Selected = True
        p.tValue.Text = "Bay 1"
        p.Button1.PerformClick()                    ' set the selected cells
        p.Button2.PerformClick()                    ' Apply Override
        p.Close()
        f.Hide()
        Dim t = WrittenBack(doc).ModelSpace.Cast(Of AcadObject).OfType(Of AcadTable).Single()
        ' There are five rows (title, headings, B1, B2 and the total) and three columns, one per
        ' added column, on the table layer named in the global settings.
        Assert.That({t.Layer, t.StyleName, CStr(t.Rows), CStr(t.Columns)}, [Is].EqualTo({Module1.Global_Settings.Table_Layers, "Bays", "5", "3"}))
        ' Each bay's cut is its saved figure at 1 decimal (0.51 becomes 0.5, 21.33 becomes 21.3).
        ' The total row's first cell is empty, and it holds the cut sum and the average grade,
        ' (1.5 + 1.5) / 2 = 1.5.
        Assert.That(Enumerable.Range(0, 5).Select(Function(r) String.Join("|", Enumerable.Range(0, 3).Select(Function(c) t.GetText(r, c)))),
                    [Is].EqualTo({"Bay volumes||", "Bay|Cut|Grade", "Bay 1|0.5m3|1.5m3", "B2m3|21.3m3|1.5m3", "|21.8 m3|1.5 m3"}))
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

    ''' <summary>B1 flows at 0 Ml/d, and B2's saved volumes are gone: Hours shows "-", and B2's row holds none of B1's figures.</summary>
    <Test>
    Public Sub Bay_table_rows_without_saved_volumes_or_flow_rate()
        Dim doc = OpenGraded()
        IO.File.Delete(TestDrawing.SL(doc, "B2.txt"))
        BehindCheck.BayOutputs()
        Dim f = FD.frm_Outputs
        Click(f.Button11)                           ' Flow Rate Settings
        FD.frm_FlowRate.Flow_Rate_List.Items(0).Selected = True
        ' B1's rate becomes 0, while B2 keeps its listed 10.
        FD.frm_FlowRate.txt_FlowRate.Text = "0"
        FD.frm_FlowRate.Button8.PerformClick()
        FD.frm_FlowRate.CommandButton5.PerformClick()
        f.Table_List.Text = "Hours"
        AddColumn(f, "Total Cut (VOL)", "Cut", f.Extra_None)
        AddColumn(f, "Hours (Hrs)", "Hours", f.Extra_None)
        Click(f.CommandButton27)
        f.TStyle1.Text = "Hours"
        f.TBBayList.Text = "B1" : Click(f.Button3)
        f.TBBayList.Text = "B2" : Click(f.Button3)
        f.Preview_Table.Checked = False
        CivilHost.Picks.Add("200,100")
        Click(f.Button1)                            ' Insert Table
        Dim t = doc.ModelSpace.Cast(Of AcadObject).OfType(Of AcadTable).Single()
        ' Row 2 is B1, with a cut of 0.5 from its saved file. Row 3 is B2, whose cut reads 0.0
        ' without one. Both Hours cells read - with the column's m3 suffix.
        Assert.That({t.GetText(2, 0), t.GetText(2, 1), t.GetText(3, 0), t.GetText(3, 1)}, [Is].EqualTo({"0.5m3", "-m3", "0.0m3", "-m3"}))
        f.Hide()
    End Sub

    <Test>
    Public Sub Bay_arrows_from_a_new_style()
        Dim doc = OpenGraded()
        BehindCheck.BayOutputs()
        Dim f = FD.frm_Outputs
        f.Bay_Arrows_List.Text = "Slope"
        f.Block_List.Text = "ARROW"
        ' Choosing the block lists its attribute definitions in the drawing's order, GRADE then
        ' BAY.
        Assert.That(f.aAttributes.Items, [Is].EqualTo({"GRADE", "BAY"}))
        ' GRADE shows Grade % with 2 decimals and a % suffix, so a 1.5 % grade reads 1.50%.
        f.aAttributes.Text = "GRADE" : f.aaPrefix.Text = "" : f.aVariables.Text = "Grade %" : f.aaSuffix.Text = "%" : f.aaDP.Text = "2"
        Click(f.CommandButton46)                    ' attribute Add
        ' BAY shows the bay name after the prefix Bay, so B1 reads Bay B1.
        f.aAttributes.Text = "BAY" : f.aaPrefix.Text = "Bay " : f.aVariables.Text = "Bay Name" : f.aaSuffix.Text = "" : f.aaDP.Text = "0"
        Click(f.CommandButton46)
        Click(f.CommandButton42)                    ' style Save
        ' The expected layout is a line starting with the style name and block, then one line per
        ' attribute (tag, prefix, variable, suffix, decimals), with the decimals unquoted.
        Assert.That(IO.File.ReadAllText(IO.Path.Combine(Module1.Settings_Path, "Bay_Arrow_Styles.dat")).Contains(
                    """Slope"",""ARROW"",") AndAlso IO.File.ReadAllText(IO.Path.Combine(Module1.Settings_Path, "Bay_Arrow_Styles.dat")).Contains(
                    """GRADE"","""",""Grade %"",""%"",2" & vbCrLf & """BAY"",""Bay "",""Bay Name"","""",0"), "style saved")
        f.Bay_Arrow_List.Text = "Slope"
        ' A feature line of the site with no surface of its name is no bay.
        doc.Sites.Item("Site 1").FeatureLines.AddFromPolyline(doc.ModelSpace.AddLightWeightPolyline(New Double() {0, 0, 50, 0}).ObjectID, "Standard")
        f.BA_Site_List.Text = "Site 1" : Click(f.CommandButton62)   ' Add Site lists its bays; Add keeps each once
        ' The new feature line has no surface of its name, so only B1 and B2 are listed, each
        ' carrying the chosen Slope style.
        Assert.That(f.BA_List.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text), [Is].EqualTo({"B1 Slope", "B2 Slope"}))
        f.BA_Bay_List.Text = "B1" : Click(f.CommandButton47)
        f.BA_Bay_List.Text = "B2" : Click(f.CommandButton47)
        Click(f.CommandButton49)                    ' Apply Bay Arrows
        ' The final assert expects B1 at 25,26, so this first block reference is B1's arrow. B2's
        ' stays at 60,20, the centre of its square 50..70 by 10..30.
        Dim b1 = doc.ModelSpace.Cast(Of AcadObject).OfType(Of AcadBlockReference).First()
        b1.Move(b1.InsertionPoint, New Double() {25, 26, 0})
        Click(f.CommandButton49)                    ' again: the old arrows go, B1's place is kept
        f.Hide()
        Dim arrows = WrittenBack(doc).ModelSpace.Cast(Of AcadObject).OfType(Of AcadBlockReference).ToList()
        ' Rotation is turned from radians to degrees and rounded to 3 places: B1 points from 10,10
        ' towards 30,30, 45 degrees, and B2 from 50,10 towards 70,10, 0 degrees. EquivalentTo
        ' ignores the order of the arrows.
        Assert.That(arrows.Select(Function(a) a.Name & " " & String.Join(",", CType(a.InsertionPoint, Double())) & " " & Math.Round(a.Rotation * 180 / Math.PI, 3) & " " &
                                               String.Join(",", CType(a.GetAttributes(), Object()).Select(Function(x) x.TagString & "=" & x.TextString))),
                    [Is].EquivalentTo({"ARROW 25,26,0 45 GRADE=1.50%,BAY=Bay B1", "ARROW 60,20,0 0 GRADE=1.50%,BAY=Bay B2"}))
        Dim xt As Object = Nothing, xv As Object = Nothing
        ' Each arrow carries Land Form xdata holding the application name and its bay's name. The
        ' read-back order of the arrows is not fixed, so either bay is accepted.
        arrows(0).GetXData("Land Form", xt, xv)
        Assert.That(xv, [Is].EqualTo({"Land Form", "B1"}).Or.EqualTo({"Land Form", "B2"}))
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

End Class
