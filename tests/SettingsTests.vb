Public Class SettingsTests

    <Test>
    Public Sub Calculation_settings_round_trip_and_defaults()
        Dim doc = TestDrawing.OpenSample()
        Module1.Open_Settings_File()
        Assert.That(IO.File.Exists(TestDrawing.SL(doc, "Calc_Settings.dat")), "defaults written")
        Assert.That(Module1.Calc_Settings.CF_Ratio, [Is].EqualTo(1.3))
        Module1.Calc_Settings.CG_X = 7.5
        Module1.Calc_Settings.Y_Offset = -2
        Module1.Save_Settings_File()
        Module1.Calc_Settings.CG_X = 0
        Module1.Calc_Settings.Y_Offset = 0
        Module1.Open_Settings_File()
        Assert.That(Module1.Calc_Settings.CG_X, [Is].EqualTo(7.5))
        Assert.That(Module1.Calc_Settings.Y_Offset, [Is].EqualTo(-2))
        Assert.That(Module1.Calc_Settings.CT, [Is].EqualTo(-0.07))
    End Sub

End Class
