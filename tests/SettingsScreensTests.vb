Imports Autodesk.AutoCAD.Interop
Imports Forms_Definition.Forms_Definition

''' <summary>Issue 5: Getting Started, global settings, calculation settings, natural surface.</summary>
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

    ''' <summary>J2: SITELEVELLERSTARTED, Setup Drawing, Yes: default blocks and styles come in, settings saved.</summary>
    <Test>
    Public Sub J2_Setup_drawing_inserts_default_blocks()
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
    End Sub

End Class
