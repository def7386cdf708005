''' <summary>
''' Runs the BayVolumes command on a freshly opened test drawing, with answers scripted in the order
''' the dialogs appear. It then checks that the command got no further than its licence check: there
''' is no calculation settings file, the bay selection form is hidden and no local licence file has
''' been written.
''' </summary>
Public Class LicenceTests

    ''' <summary>
    ''' A licensed command opens the licence manager, with no evaluation to continue; a serial
    ''' key, a licence server on this machine and Close each leave the command shut.
    ''' </summary>
    <Test>
    Public Sub Licensed_command_stays_shut()
        Dim doc = TestDrawing.Open()
        Dialogs.Reset()
        Dialogs.Answer(Sub(f)
                           Assert.That(f, [Is].InstanceOf(GetType(DORMELIA_Licence_Manager)))
                           Assert.That(CType(f, DORMELIA_Licence_Manager).ButtonEval.Visible, [Is].False)
                           ' The clicks are posted so that they run from the form's own message
                           ' loop once it is shown. The dialogs they open can then be answered by
                           ' the next scripted handlers.
                           f.BeginInvoke(Sub()
                                             Dialogs.FindButton(f, "Enter a Serial Key").PerformClick()
                                             Dialogs.FindButton(f, "Use a Network License").PerformClick()
                                             Dialogs.FindButton(f, "Close").PerformClick()
                                         End Sub)
                       End Sub,
                       Sub(f)
                           ' The second handler points the network licence form at this machine
                           ' before connecting and closing.
                           Dialogs.FindAll(Of TextBox)(f).First(Function(t) t.Name = "serverAddressText").Text = "localhost"
                           f.BeginInvoke(Sub()
                                             Dialogs.FindButton(f, "Connect to Server").PerformClick()
                                             Dialogs.FindButton(f, "Close").PerformClick()
                                         End Sub)
                       End Sub,
                       Dialogs.Click("Cancel"))
        Call New Module1.SL_Commands().BayVolumes()
        ' Three dialogs are expected: the licence manager, the network licence form and the one
        ' dismissed with Cancel.
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(3))
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        Assert.That(IO.File.Exists(TestDrawing.SL(doc, "Calc_Settings.dat")), [Is].False)
        Assert.That(Forms_Definition.Forms_Definition.frm_Bay_Selection.Visible, [Is].False)
        Assert.That(IO.File.Exists(LocalLicenseProvider._licenseFile), [Is].False)
    End Sub

End Class
