Imports Autodesk.AutoCAD.Interop
Imports Forms_Definition.Forms_Definition

''' <summary>Getting Started, global settings, calculation settings, natural surface.</summary>
Public Class SettingsScreensTests

    Private Const Tables As String = "LAYER	name=0" & vbLf & "LAYER	name=BAYS" & vbLf & "LINETYPE	name=Continuous" & vbLf &
        "TEXTSTYLE	name=Standard" & vbLf & "SURFACESTYLE	name=Standard" & vbLf

    ''' <summary>Installs the shipped Blocks folder beside the test's settings, as the build installs it.</summary>
    Private Shared Sub InstallBlocks()
        Dim target = IO.Path.Combine(Module1.Settings_Path, "Blocks")
        IO.Directory.CreateDirectory(target)
        For Each f In IO.Directory.GetFiles(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Settings", "Blocks"))
            IO.File.Copy(f, IO.Path.Combine(target, IO.Path.GetFileName(f)))
        Next
    End Sub

    ''' <summary>SITELEVELLERSTARTED, Setup Drawing, Yes: default blocks and styles come in, settings saved; a second Setup Drawing misses nothing.</summary>
    <Test>
    Public Sub Setup_drawing_inserts_default_blocks()
        Dim doc = TestDrawing.Open(Tables)
        InstallBlocks()
        Dialogs.Reset()
        Dim report = ""
        ' The click is posted, so that the question it asks is answered from the form's own loop.
        Dialogs.Answer(Sub(f) f.BeginInvoke(Sub()
                                                Dialogs.FindButton(f, "Setup Drawing").PerformClick()
                                                report = CType(f, GettingStarted).TextBox1.Text
                                            End Sub), Dialogs.Click("Yes"))
        Call New Module1.SL_Commands().SLGettingSTarted()
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        Assert.That(report, Does.Contain("Block named 'Bay_Elevation' not found.").And.Contain("Default Blocks added"))
        Assert.That(doc.Blocks.Item("Bay_Elevation"), [Is].Not.Null)
        Assert.That(doc.ModelSpace.Count, [Is].EqualTo(0), "the inserted reference is deleted")
        Dim saved = IO.File.ReadAllLines(IO.Path.Combine(Module1.Settings_Path, "Global_Settings.dat"))(0)
        Assert.That(saved, Does.Contain("""No Display"",""No Display"",""No Display"""))
        Assert.That(Module1.Global_Settings.MaxMin_Block4, [Is].EqualTo("Bay_Elevation"))
        Assert.That(frm_Settings.Design_Surface_Styles.Items, Does.Contain("No Display"))
        ' A second Setup Drawing finds everything and asks nothing.
        Dialogs.Reset()
        Dialogs.Answer(Sub(f) f.BeginInvoke(Sub()
                                                Dialogs.FindButton(f, "Setup Drawing").PerformClick()
                                                report = CType(f, GettingStarted).TextBox1.Text
                                            End Sub))
        Call New Module1.SL_Commands().SLGettingSTarted()
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        Assert.That(report, Does.Not.Contain("not found"))
    End Sub

    ''' <summary>SITELEVELLEROPENTUTORIALS hands the tutorial folder to the system's folder opener.</summary>
    <Test>
    Public Sub Open_tutorials()
        Assert.DoesNotThrow(Sub() Call New Module1.SL_Commands().aTutorial())
    End Sub

    ''' <summary>Check_NS finds no "N-" surface, Define_NS lists the untagged ones, Define tags the choice.</summary>
    <Test>
    Public Sub Define_natural_surface()
        Dim doc = TestDrawing.Open(Tables &
            "TINSURFACE	name=EG	layer=0	description=Existing	style=Standard	points=0,0,10;50,0,11;50,50,12" & vbLf &
            "TINSURFACE	name=B1	layer=0	description=B-	style=Standard	points=0,0,10;50,0,10;50,50,10" & vbLf)
        Dialogs.Reset()
        Dialogs.Answer(Dialogs.Click("OK"))
        Module1.Check_NS()
        Assert.That(Dialogs.Seen, [Is].EqualTo({"Site Leveller"}))
        Assert.That(frm_Define_NS.Visible, [Is].True)
        Assert.That(frm_Define_NS.Surface_List.Items, [Is].EqualTo({"EG"}))
        frm_Define_NS.Surface_List.Text = "EG"
        frm_Define_NS.CommandButton5.PerformClick()
        Assert.That(frm_Define_NS.Visible, [Is].False)
        Assert.That(doc.Surfaces.Item("EG").Description, [Is].EqualTo("n-"))
        Assert.That(doc.Surfaces.Item("B1").Description, [Is].EqualTo("B-"))
    End Sub

    ''' <summary>BaySettings (after its licence check) shows the drawing's lists; grade lists and Close write Global_Settings.dat.</summary>
    <Test>
    Public Sub Global_settings_edit_and_close()
        TestDrawing.Open(Tables)
        Dialogs.Reset()
        Module1.Open_Settings_File()
        Module1.Save_Settings_File()
        Module1.Set_Paths_Registry()
        If frm_Settings.IsDisposed Then frm_Settings = New Settings()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Settings)
        Dim f = frm_Settings
        Assert.That(f.GD_Layer.Items, Does.Contain("BAYS"))
        Assert.That(f.BL_Style.Items, Does.Contain("Default"))
        Assert.That(f.ESR.Text, [Is].EqualTo("4"))
        ' A grade list "Steep" of 0.5 and 1.5, replaced by 0.5 alone, then renamed "Gentle".
        ' The user opens the tab that holds the grade lists (a hidden button does not click).
        Dim page As Control = f.CommandButton60
        Do Until TypeOf page Is TabPage
            page = page.Parent
        Loop
        f.TabControl1.SelectedTab = CType(page, TabPage)
        f.aGrade_List.Text = "Steep"
        For Each g In {"0.5", "1.5"}
            f.Alternate_Grade.Text = g
            f.CommandButton60.PerformClick()
        Next
        f.CommandButton61.PerformClick()
        f.aGrade_List.Text = "Stee"                 ' the save empties the grades shown: "Steep" is typed again
        f.aGrade_List.Text = "Steep"
        f.Alternate_Grades_List.SelectedItem = "1.5"
        f.CommandButton62.PerformClick()
        Dialogs.Answer(Dialogs.Click("No"))         ' saved again, not replaced: nothing changes
        f.CommandButton61.PerformClick()
        Dialogs.Answer(Dialogs.Click("Yes"))        ' replaced by the shorter list
        f.CommandButton61.PerformClick()
        Assert.That(f.aGrade_List.Items.Cast(Of Object).Count(Function(n) n = "Steep"), [Is].EqualTo(1))
        Dialogs.Answer(Dialogs.Click("Yes"), Dialogs.Type("Gentle"))
        f.CommandButton43.PerformClick()
        f.ESR.Text = "5"
        f.GD_Layer.Text = "BAYS"
        f.CommandButton5.PerformClick()
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        Assert.That(f.IsDisposed, [Is].True)
        Dim saved = IO.File.ReadAllLines(IO.Path.Combine(Module1.Settings_Path, "Global_Settings.dat"))
        Assert.That(saved(0), Does.StartWith("5,4,50,").And.Contain("""BAYS"",""Continuous"""))
        Assert.That(saved.Skip(1).Take(3), [Is].EqualTo({"""Gentle""", """0.5""", """"""}))
        Assert.That(Module1.Global_Settings.DG_Layer, [Is].EqualTo("BAYS"))
    End Sub

    ''' <summary>Calculation Settings from the bay form's button shows Calc_Settings.dat; Close writes the edits back.</summary>
    <Test>
    Public Sub Calculation_settings_edit_and_close()
        Dim doc = TestDrawing.Open(Tables)
        Dialogs.Reset()
        Module1.Open_Settings_File()
        Module1.Save_Settings_File()
        If frm_Grade_Feature_Line.IsDisposed Then frm_Grade_Feature_Line = New Grade_Feature_Line()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Grade_Feature_Line)
        frm_Grade_Feature_Line.CommandButton21.PerformClick()
        frm_Grade_Feature_Line.Hide()
        Dim f = frm_Create_Edit_Bay
        Assert.That(f.Visible And f.Text = "Calculation Settings")
        Assert.That({f.GS_X.Text, f.Cut_Trigger.Text, f.CF_Ratio.Text, f.Label_Y.Text}, [Is].EqualTo({"10", "-0.07", "1.3", "0"}))
        f.GS_X.Text = "5"
        f.Cut_Factor.Text = "1.2"
        f.Label_Y.Text = "-2"
        f.CommandButton4.PerformClick()
        Assert.That(f.Visible, [Is].False)
        Assert.That(IO.File.ReadAllText(TestDrawing.SL(doc, "Calc_Settings.dat")).Trim(),
                    [Is].EqualTo("5,10,10,10,0,0,-0.07,0.1,0.07,0.07,1.2,1,1.2,1,1.3,0.05,0,-2"))
        Assert.That(Module1.Calc_Settings.CFT, [Is].EqualTo(1.2))
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

    ''' <summary>An empty field takes the code's path: CDbl throws, nothing is saved, the form stays open.</summary>
    <Test>
    Public Sub Empty_field_is_not_saved()
        Dim doc = TestDrawing.Open(Tables)
        Module1.Open_Settings_File()
        Module1.Save_Settings_File()
        Module1.Open_Settings_File()
        Dim file = TestDrawing.SL(doc, "Calc_Settings.dat")
        Dim before = IO.File.ReadAllText(file)
        If frm_Create_Edit_Bay.IsDisposed Then frm_Create_Edit_Bay = New Create_Edit_Bay()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Create_Edit_Bay)
        frm_Create_Edit_Bay.DGSY.Text = ""
        Assert.Throws(Of InvalidCastException)(Sub() frm_Create_Edit_Bay.CommandButton4.PerformClick())
        Assert.That(frm_Create_Edit_Bay.Visible, [Is].True)
        Assert.That(IO.File.ReadAllText(file), [Is].EqualTo(before))
        frm_Create_Edit_Bay.Hide()
    End Sub

End Class
