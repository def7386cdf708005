''' <summary>
''' Checks the settings files the program loads. Calc_Settings.dat is written with defaults when
''' absent and survives a save and reload. The load chain run by BehindCheck.LoadChain fills
''' Global_Settings and the label, table and bay arrow style lists from the shipped files. Each test
''' opens a drawing through TestDrawing, which gives it a fresh copy of the shipped settings as
''' Settings_Path, so deleting or truncating a file affects that test alone. Dialogs records each
''' message shown and hands out queued answers, so the asserts on Seen and Unanswered count the
''' messages a load raised.
''' </summary>
Public Class SettingsTests

    <Test>
    Public Sub Calculation_settings_round_trip_and_defaults()
        Dim doc = TestDrawing.OpenSample()
        Module1.Open_Settings_File()
        ' Calc_Settings.dat is looked for in the drawing's own SL folder, not in Settings_Path, so
        ' on a fresh drawing opening the settings must create it there.
        Assert.That(IO.File.Exists(TestDrawing.SL(doc, "Calc_Settings.dat")), "defaults written")
        Assert.That(Module1.Calc_Settings.CF_Ratio, [Is].EqualTo(1.3))
        Module1.Calc_Settings.CG_X = 7.5
        Module1.Calc_Settings.Y_Offset = -2
        Module1.Save_Settings_File()
        ' Zeroing the fields before reopening makes the next asserts prove that 7.5 and -2 came
        ' back from the file, not from memory.
        Module1.Calc_Settings.CG_X = 0
        Module1.Calc_Settings.Y_Offset = 0
        Module1.Open_Settings_File()
        Assert.That(Module1.Calc_Settings.CG_X, [Is].EqualTo(7.5))
        Assert.That(Module1.Calc_Settings.Y_Offset, [Is].EqualTo(-2))
        ' CT was never set, so its -0.07 shows that a field left alone keeps its default through
        ' the save and reload.
        Assert.That(Module1.Calc_Settings.CT, [Is].EqualTo(-0.07))
    End Sub

    ''' <summary>On the sample drawing the chain asks nothing, loads the shipped values and writes Global_Settings.dat back unchanged.</summary>
    <Test>
    Public Sub Load_chain_gives_shipped_values()
        TestDrawing.OpenSample()
        Dim file = IO.Path.Combine(Module1.Settings_Path, "Global_Settings.dat")
        ' The text is read before the chain runs so that the last assert can compare the rewritten
        ' file with it exactly.
        Dim shipped = IO.File.ReadAllText(file)
        Dialogs.Reset()
        BehindCheck.LoadChain()
        Assert.That(Dialogs.Seen, [Is].Empty)
        Assert.That({Module1.Global_Settings.ESR, Module1.Global_Settings.GS, Module1.Global_Settings.Min_Grade}, [Is].EqualTo({4, 50, 0.1}))
        Assert.That({Module1.Global_Settings.BL_Style, Module1.Global_Settings.BA_Arrow, Module1.Global_Settings.BE_Style, Module1.Global_Settings.MaxMin_Block, Module1.Global_Settings.Cut_Block},
                    [Is].EqualTo({"Default", "Default", "Standard", "Bay_Elevation", "Not Found"}))
        Assert.That(Module1.LForm_Label_Styles(0).LS_Name, [Is].EqualTo("Default"))
        Assert.That(Module1.LForm_Table_Styles(0).Table_Name, [Is].EqualTo("Default"))
        Assert.That(Module1.LForm_Bay_Arrow_Styles(0).Bay_Arrow_Name, [Is].EqualTo("Default"))
        Assert.That(IO.File.ReadAllText(file), [Is].EqualTo(shipped), "Save_Global_Settings writes back what was read")
    End Sub

    ''' <summary>A missing Table_Styles.dat shows its message and the chain goes on.</summary>
    <Test>
    Public Sub Missing_table_styles_shows_message_and_continues()
        TestDrawing.OpenSample()
        IO.File.Delete(IO.Path.Combine(Module1.Settings_Path, "Table_Styles.dat"))
        ' ESR is cleared first, so the final value of 4 proves that the global settings were still
        ' read after the missing file's message.
        Module1.Global_Settings.ESR = 0
        Dialogs.Reset()
        ' Once from the chain and once from Init_Settings, which Open_Global_Settings runs.
        Dialogs.Answer(Dialogs.Click("OK"), Dialogs.Click("OK"))
        BehindCheck.LoadChain()
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(2))
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        Assert.That(Module1.Global_Settings.ESR, [Is].EqualTo(4))
    End Sub

    ''' <summary>A short Label_Styles.dat ends its own load only: the table and arrow styles still load.</summary>
    <Test>
    Public Sub Short_label_styles_file_does_not_stop_the_chain()
        TestDrawing.OpenSample()
        Dim file = IO.Path.Combine(Module1.Settings_Path, "Label_Styles.dat")
        ' Keeping only the first 100 lines cuts the file part way through its styles.
        IO.File.WriteAllLines(file, IO.File.ReadAllLines(file).Take(100))
        Dialogs.Reset()
        BehindCheck.LoadChain()
        Assert.That(Dialogs.Seen, [Is].Empty)
        Assert.That(Module1.LForm_Table_Styles(0).Table_Name, [Is].EqualTo("Default"))
        Assert.That(Module1.LForm_Bay_Arrow_Styles(0).Bay_Arrow_Name, [Is].EqualTo("Default"))
    End Sub

End Class
