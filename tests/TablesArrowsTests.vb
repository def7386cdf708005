Imports FD = Forms_Definition.Forms_Definition
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

''' <summary>Issue 11: table styles (J26), bay tables (J27), flow rates (J28), bay arrows (J29).</summary>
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

    ''' <summary>What BayOutputs runs after its licence check, without showing the form.</summary>
    Private Shared Sub OpenOutputs()
        Module1.Set_Paths_Registry()
        Module1.Open_Global_Settings()
        Module1.Open_Settings_File()
        Module1.Save_Settings_File()
        Module1.Open_Label_Styles()
        Module1.Open_Table_Styles()
        Module1.Open_Bay_Arrow_Styles()
        Module1.Open_Settings_File()
        Module1.Check_NS()
        If FD.frm_Outputs.IsDisposed Then FD.frm_Outputs = New Outputs()
        If FD.frm_Grade_Feature_Line.IsDisposed Then FD.frm_Grade_Feature_Line = New Grade_Feature_Line()
        Try
            FD.frm_Outputs.Open_Outputs_Form()
        Catch ex As Exception
        End Try
        FD.frm_Outputs.Load_Output_Form()
        FD.frm_Outputs.Show()
    End Sub

    ''' <summary>Brings the button's tab pages to the front, as a user does, and clicks it.</summary>
    Private Shared Sub Click(b As Button)
        Dim c As Control = b
        While c IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
            c = c.Parent
        End While
        b.PerformClick()
    End Sub

    Private Shared Sub AddColumn(f As Outputs, variable As String, heading As String, extra As RadioButton)
        f.COL_List.Text = variable
        f.aHeading.Text = heading
        f.COL_Width.Text = "30"
        f.aSuffix.Text = "m3"
        f.aDP.Text = "1"
        f.aPrefix.Text = ""
        extra.Checked = True
        Click(f.CommandButton23)
    End Sub

    <Test>
    Public Sub J26_table_style_add_move_save_rename_delete()
        Dim doc = TestDrawing.Open(Bays)
        Dialogs.Reset()
        Dialogs.Answer()
        OpenOutputs()
        Dim f = FD.frm_Outputs
        f.Table_List.Text = "Summary"
        f.Table_Title.Text = "Bay summary"
        f.ACAD_Styles.Text = "Bays"
        AddColumn(f, "Total Cut (VOL)", "Cut", f.Extra_Total)
        AddColumn(f, "Bay Name", "Bay", f.Extra_None)
        AddColumn(f, "Grade %", "Grade", f.Extra_Average)
        f.Cols_List.Items(1).Selected = True
        Click(f.CommandButton31)            ' Bay up to the top
        f.Cols_List.SelectedItems.Clear()
        f.Cols_List.Items(2).Selected = True
        Click(f.CommandButton24)            ' Grade removed
        Click(f.CommandButton27)            ' Save Style
        Dim file = IO.Path.Combine(Module1.Settings_Path, "Table_Styles.dat")
        Dim text = IO.File.ReadAllText(file)
        Assert.That(text.Contains("""Bays"",""Summary"",""Bay summary""" & vbCrLf & """Bay Name"",""Bay"",""30"",""m3"",""1"",""None"",""""" & vbCrLf &
                                  """Total Cut (VOL)"",""Cut"",""30"",""m3"",""1"",""Total"",""""" & vbCrLf & """"","""",""0"""), "style saved")
        Assert.That(text.Contains("Grade %"), [Is].False)
        f.Table_List.Text = "Summary"                ' choosing the style loads its columns
        Assert.That(f.Cols_List.Items.Count, [Is].EqualTo(2))
        Assert.That(f.Cols_List.Items(1).SubItems(5).Text, [Is].EqualTo("Total"))

        Dialogs.Answer(Dialogs.Type("Totals"))
        Click(f.CommandButton28)            ' Rename
        Assert.That(IO.File.ReadAllText(file).Contains("""Bays"",""Totals"",""Bay summary"""), "renamed")
        f.Table_List.Text = "Totals"
        Dialogs.Answer(Dialogs.Click("Yes"))
        Click(f.CommandButton29)            ' Delete
        Assert.That(IO.File.ReadAllText(file).Contains("""Totals"""), [Is].False, "deleted")
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub J28_flow_rates_apply_close_and_reopen()
        Dim doc = TestDrawing.Open(Bays)
        Dialogs.Reset()
        Dialogs.Answer()
        OpenOutputs()
        Click(FD.frm_Outputs.Button11)              ' Flow Rate Settings
        Dim fr = FD.frm_FlowRate
        Assert.That(fr.Flow_Rate_List.Items.Cast(Of ListViewItem).Select(Function(r) r.Text & "=" & r.SubItems(1).Text), [Is].EqualTo({"B1=10", "B2=10"}))
        fr.Flow_Rate_List.Items(1).Selected = True
        fr.txt_FlowRate.Text = "12.5"
        fr.Button8.PerformClick()                   ' Apply
        fr.CommandButton5.PerformClick()            ' Close writes the file
        Dim file = TestDrawing.SL(doc, "Flow_Rate.dat")
        Assert.That(IO.File.ReadAllLines(file), [Is].EqualTo({"2", """B1""", """10""", """B2""", """12.5"""}))
        Click(FD.frm_Outputs.Button11)              ' reopened: the rates come from the file
        Assert.That(FD.frm_FlowRate.Flow_Rate_List.Items.Cast(Of ListViewItem).Select(Function(r) r.Text & "=" & r.SubItems(1).Text), [Is].EqualTo({"B1=10", "B2=12.5"}))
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
        OpenOutputs()
        Dim f = FD.frm_Outputs
        Click(f.Button11)
        FD.frm_FlowRate.Flow_Rate_List.Items(1).Selected = True
        FD.frm_FlowRate.txt_FlowRate.Text = "fast"
        FD.frm_FlowRate.Button8.PerformClick()
        FD.frm_FlowRate.CommandButton5.PerformClick()
        f.Table_List.Text = "Flows"
        f.COL_List.Text = "Flow Rate (Ml/d)" : f.aHeading.Text = "Q" : f.COL_Width.Text = "20" : f.aSuffix.Text = "" : f.aDP.Text = "1" : f.aPrefix.Text = ""
        f.Extra_None.Checked = True
        Click(f.CommandButton23)
        Click(f.CommandButton27)
        f.TStyle1.Text = "Flows"
        Click(f.Button4)                            ' Add All
        f.Preview_Table.Checked = False
        CivilHost.Picks.Add("200,100")
        Click(f.Button1)                            ' Insert Table
        Dim t = doc.ModelSpace.Cast(Of AcadObject).OfType(Of AcadTable).Single()
        Assert.That({t.GetText(2, 0), t.GetText(3, 0)}, [Is].EqualTo({"10.0", "fast"}))
        f.Hide()
    End Sub

    <Test>
    Public Sub Scratch_arrows()
        Dim doc = TestDrawing.Open(Bays & "BLOCK" & vbTab & "name=ARROW" & vbTab & "attdef=GRADE" & vbTab & "attdef=BAY" & vbLf)
        Dialogs.Reset()
        Dialogs.Answer()
        OpenOutputs()
        Dim f = FD.frm_Outputs
        f.Bay_Arrows_List.Text = "Slope"
        f.Block_List.Text = "ARROW"
        Console.WriteLine("attrs: " & String.Join(",", f.aAttributes.Items.Cast(Of String)))
        f.aAttributes.Text = "GRADE" : f.aaPrefix.Text = "" : f.aVariables.Text = "Grade %" : f.aaSuffix.Text = "%" : f.aaDP.Text = "2"
        Click(f.CommandButton46)
        f.aAttributes.Text = "BAY" : f.aaPrefix.Text = "Bay " : f.aVariables.Text = "Bay Name" : f.aaSuffix.Text = "" : f.aaDP.Text = "0"
        Click(f.CommandButton46)
        Click(f.CommandButton42)
        Console.WriteLine(String.Join(vbLf, IO.File.ReadAllLines(IO.Path.Combine(Module1.Settings_Path, "Bay_Arrow_Styles.dat")).Where(Function(l) l.Contains("Slope") Or l.Contains("GRADE") Or l.Contains("BAY"))))
        f.Bay_Arrow_List.Text = "Slope"
        f.BA_Bay_List.Text = "B1" : Click(f.CommandButton47)
        f.BA_Bay_List.Text = "B2" : Click(f.CommandButton47)
        Console.WriteLine("BA: " & String.Join(",", f.BA_List.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "/" & i.SubItems(1).Text)))
        Click(f.CommandButton49)
        For Each b In doc.ModelSpace.Cast(Of AcadObject).OfType(Of AcadBlockReference)
            Console.WriteLine(b.Name & " " & String.Join(",", CType(b.InsertionPoint, Double())) & " rot " & b.Rotation & " " & String.Join(",", CType(b.GetAttributes(), Object()).Select(Function(a) a.TagString & "=" & a.TextString)))
        Next
        Console.WriteLine(String.Join(",", Dialogs.Seen) & " / " & String.Join(",", Dialogs.Unanswered))
    End Sub

    Private Const Graded As String =
        "LAYER" & vbTab & "name=0" & vbLf &
        "LINETYPE" & vbTab & "name=Continuous" & vbLf &
        "TEXTSTYLE" & vbTab & "name=Standard" & vbLf &
        "TABLESTYLE" & vbTab & "name=Standard" & vbLf &
        "SURFACESTYLE" & vbTab & "name=Standard" & vbLf &
        "BLOCK" & vbTab & "name=Bay_Elevation" & vbLf &
        "SITE" & vbTab & "name=S" & vbLf &
        "TINSURFACE" & vbTab & "name=NS" & vbTab & "description=N-" & vbTab & "style=Standard" & vbTab & "points=0,0,100;100,0,101;100,100,101;0,100,100" & vbLf &
        "FEATURELINE" & vbTab & "name=B1" & vbTab & "site=S" & vbTab & "vertices=10,10,0;30,10,0;30,30,0;10,30,0;10,10,0" & vbLf &
        "FEATURELINE" & vbTab & "name=B2" & vbTab & "site=S" & vbTab & "vertices=50,10,0;70,10,0;70,30,0;50,30,0;50,10,0" & vbLf

    <Test>
    Public Sub Scratch_grade()
        Dim doc = TestDrawing.Open(Graded)
        Dialogs.Reset()
        Dialogs.Answer()
        OpenOutputs()
        Dim g = FD.frm_Grade_Feature_Line
        For Each b In {"B1", "B2"}
            g.Load_Bay(b)
            g.Show()
            g.Hinge_Point_Z.Text = "100.5"
            g.a_Grade.Text = "1"
            CivilHost.Picks.Add(If(b = "B1", "30,10", "70,10"))
            g.CommandButton10.PerformClick()
            Console.WriteLine(b & " txt " & IO.File.Exists(TestDrawing.SL(doc, b & ".txt")) & " GA " & g.GA_X.Text & "," & g.GA_Y.Text)
            If IO.File.Exists(TestDrawing.SL(doc, b & ".txt")) Then Console.WriteLine(IO.File.ReadAllText(TestDrawing.SL(doc, b & ".txt")))
        Next
        Console.WriteLine(String.Join(",", doc.Surfaces.Cast(Of Object).Select(Function(x) x.Name & ":" & x.Description)))
        Console.WriteLine(String.Join(",", Dialogs.Seen) & " / " & String.Join(",", Dialogs.Unanswered))
    End Sub

End Class
