' Runs a colour-picker form that edits one current colour and a palette of 22 swatch colours, all
' kept in the shared Colour_Database array with slot 0 for the current colour and slots 1 to 22
' for swatches g1 to g22. The three text boxes and three scroll bars stay in step through their
' change handlers, and each change repaints the preview panel c1 from the scroll bar values.
' Clicking a swatch either loads its colour into the boxes or, when Colour_Set is checked, stores
' the boxes into that swatch. Init must run before the form is used so the palette is painted from
' whatever Open_Colours leaves in Colour_Database, and CommandButton4 writes slot 0, calls
' Save_Colours and closes the form.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

''' <summary>
''' Each swatch button gN is paired with Colour_Database(N) by hand in its own click handler, so
''' adding or renumbering a swatch means changing its handler and both repaint lists in Init and
''' UserForm_Activate.
''' </summary>
Public Class Colour_Picker

    ''' <summary>
    ''' Gives the COM AcadDocument for whichever drawing is active in the AutoCAD document manager
    ''' when the property is read, so the result follows document switches rather than being fixed
    ''' when the form opens.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument)
        End Get
    End Property

    ''' <summary>
    ''' Has no Handles clause and an empty body, so nothing in the form reaches it.
    ''' </summary>
    Private Sub CommandButton1_Click()

    End Sub

    ''' <summary>
    ''' Clicking the preview panel only stores the text boxes into slot 0 when Colour_Set is
    ''' checked; with the box unchecked it jumps straight to C1_Exit and changes nothing.
    ''' </summary>
    Private Sub C1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles c1.Click


        ' CheckState 1 is Checked; an Indeterminate state (2) counts as not set, like Unchecked.
        If Colour_Set.CheckState = 1 Then GoTo Setting_All

        GoTo C1_Exit


Setting_All:
        ' The box text is copied as typed rather than the scroll bar values, so slot 0 receives
        ' exactly what the user sees in xR, xG and xB.
        Colour_Database(0).xRed = xR.Text
        Colour_Database(0).xGreen = xG.Text
        Colour_Database(0).xBlue = xB.Text


C1_Exit:
    End Sub

    ''' <summary>
    ''' Commits the colour in the text boxes to slot 0, then saves and closes, whatever the state of
    ''' Colour_Set.
    ''' </summary>
    Private Sub CommandButton4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton4.Click

        Colour_Database(0).xRed = xR.Text
        Colour_Database(0).xGreen = xG.Text
        Colour_Database(0).xBlue = xB.Text

        ' Slot 0 is written before Save_Colours runs so the saved data includes the colour now in
        ' the boxes; closing comes last so the form's controls are still readable during the save.
        Save_Colours()
        Me.Close()

    End Sub


    Private Sub CommandButton5_Click()

    End Sub

    ''' <summary>
    ''' Every gN handler below follows this two-mode pattern: with Colour_Set unchecked the swatch's
    ''' stored colour is copied into the three boxes, and with it checked the boxes are copied into
    ''' the swatch's slot and the swatch is repainted.
    ''' </summary>
    Private Sub g1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g1.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_G1


        ' Each assignment fires that box's TextChanged handler, which moves the matching scroll
        ' bar and repaints c1, so after these three lines the preview shows the loaded swatch.
        xR.Text = Colour_Database(1).xRed
        xG.Text = Colour_Database(1).xGreen
        xB.Text = Colour_Database(1).xBlue

        ' Skips the store branch so that loading a swatch never writes back into Colour_Database.
        GoTo g1_Exit

Setting_G1:
        Colour_Database(1).xRed = xR.Text
        Colour_Database(1).xGreen = xG.Text
        Colour_Database(1).xBlue = xB.Text
        ' Slot 1 is painted from the scroll bars, which hold the last box text that converted and
        ' fitted 0 to 255.
        g1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))

g1_Exit:
    End Sub

    ''' <summary>
    ''' Slot 10 and swatch g10, in the same two modes as g1_Click.
    ''' </summary>
    Private Sub g10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g10.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_g10


        xR.Text = Colour_Database(10).xRed
        xG.Text = Colour_Database(10).xGreen
        xB.Text = Colour_Database(10).xBlue
        GoTo g10_Exit

Setting_g10:
        Colour_Database(10).xRed = xR.Text
        Colour_Database(10).xGreen = xG.Text
        Colour_Database(10).xBlue = xB.Text
        ' RGB packs the channels as red plus 256 times green plus 65536 times blue, which is the
        ' OLE layout FromOle reads; for scroll values 255, 128 and 0 that is 255 + 32768 + 0 =
        ' 33023, an orange.
        g10.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g10_Exit:
    End Sub

    ''' <summary>
    ''' Slot 11 and swatch g11; the load branch leaves the boxes showing the stored text, which then
    ''' drives the scroll bars.
    ''' </summary>
    Private Sub g11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g11.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_g11


        xR.Text = Colour_Database(11).xRed
        xG.Text = Colour_Database(11).xGreen
        xB.Text = Colour_Database(11).xBlue
        GoTo g11_Exit

Setting_g11:
        Colour_Database(11).xRed = xR.Text
        Colour_Database(11).xGreen = xG.Text
        Colour_Database(11).xBlue = xB.Text
        g11.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g11_Exit:
    End Sub

    Private Sub g12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g12.Click

        If Colour_Set.CheckState = 1 Then GoTo setting_g12


        xR.Text = Colour_Database(12).xRed
        xG.Text = Colour_Database(12).xGreen
        xB.Text = Colour_Database(12).xBlue
        GoTo g12_Exit

setting_g12:
        Colour_Database(12).xRed = xR.Text
        Colour_Database(12).xGreen = xG.Text
        Colour_Database(12).xBlue = xB.Text
        g12.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g12_Exit:
    End Sub

    Private Sub g13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g13.Click

        If Colour_Set.CheckState = 1 Then GoTo setting_g13


        xR.Text = Colour_Database(13).xRed
        xG.Text = Colour_Database(13).xGreen
        xB.Text = Colour_Database(13).xBlue
        GoTo g13_Exit

setting_g13:
        Colour_Database(13).xRed = xR.Text
        Colour_Database(13).xGreen = xG.Text
        Colour_Database(13).xBlue = xB.Text
        g13.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g13_Exit:
    End Sub

    ''' <summary>
    ''' Slot 14 and swatch g14; the stored text is set from the boxes while the swatch colour comes
    ''' from the scroll bars, so both normally agree only after the TextChanged handlers have run.
    ''' </summary>
    Private Sub g14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g14.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_g14


        xR.Text = Colour_Database(14).xRed
        xG.Text = Colour_Database(14).xGreen
        xB.Text = Colour_Database(14).xBlue
        GoTo g14_Exit

Setting_g14:
        Colour_Database(14).xRed = xR.Text
        Colour_Database(14).xGreen = xG.Text
        Colour_Database(14).xBlue = xB.Text
        g14.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g14_Exit:

    End Sub

    Private Sub g15_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g15.Click

        If Colour_Set.CheckState = 1 Then GoTo setting_g15


        xR.Text = Colour_Database(15).xRed
        xG.Text = Colour_Database(15).xGreen
        xB.Text = Colour_Database(15).xBlue
        GoTo g15_exit

setting_g15:
        Colour_Database(15).xRed = xR.Text
        Colour_Database(15).xGreen = xG.Text
        Colour_Database(15).xBlue = xB.Text
        g15.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g15_exit:
    End Sub

    ''' <summary>
    ''' Slot 16 and swatch g16, following the same load or store choice on Colour_Set.
    ''' </summary>
    Private Sub g16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g16.Click

        If Colour_Set.CheckState = 1 Then GoTo setting_g16


        xR.Text = Colour_Database(16).xRed
        xG.Text = Colour_Database(16).xGreen
        xB.Text = Colour_Database(16).xBlue
        GoTo g16_exit

setting_g16:
        Colour_Database(16).xRed = xR.Text
        Colour_Database(16).xGreen = xG.Text
        Colour_Database(16).xBlue = xB.Text
        g16.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g16_exit:
    End Sub

    Private Sub g17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g17.Click

        If Colour_Set.CheckState = 1 Then GoTo setting_g17


        xR.Text = Colour_Database(17).xRed
        xG.Text = Colour_Database(17).xGreen
        xB.Text = Colour_Database(17).xBlue
        GoTo g17_exit

setting_g17:
        Colour_Database(17).xRed = xR.Text
        Colour_Database(17).xGreen = xG.Text
        Colour_Database(17).xBlue = xB.Text
        g17.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g17_exit:
    End Sub

    Private Sub g18_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g18.Click

        If Colour_Set.CheckState = 1 Then GoTo setting_g18


        xR.Text = Colour_Database(18).xRed
        xG.Text = Colour_Database(18).xGreen
        xB.Text = Colour_Database(18).xBlue
        GoTo g18_exit

setting_g18:
        Colour_Database(18).xRed = xR.Text
        Colour_Database(18).xGreen = xG.Text
        Colour_Database(18).xBlue = xB.Text
        g18.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g18_exit:
    End Sub

    Private Sub g19_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g19.Click

        If Colour_Set.CheckState = 1 Then GoTo setting_g19


        xR.Text = Colour_Database(19).xRed
        xG.Text = Colour_Database(19).xGreen
        xB.Text = Colour_Database(19).xBlue
        GoTo g19_Exit

setting_g19:
        Colour_Database(19).xRed = xR.Text
        Colour_Database(19).xGreen = xG.Text
        Colour_Database(19).xBlue = xB.Text
        g19.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g19_Exit:
    End Sub

    ''' <summary>
    ''' Slot 2 and swatch g2; the label comes straight after the GoTo, so the store branch begins
    ''' only when Colour_Set is checked.
    ''' </summary>
    Private Sub g2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g2.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_G2

        xR.Text = Colour_Database(2).xRed
        xG.Text = Colour_Database(2).xGreen
        xB.Text = Colour_Database(2).xBlue
        GoTo g2_Exit
Setting_G2:

        Colour_Database(2).xRed = xR.Text
        Colour_Database(2).xGreen = xG.Text
        Colour_Database(2).xBlue = xB.Text
        g2.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g2_Exit:
    End Sub

    Private Sub g20_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g20.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_G20


        xR.Text = Colour_Database(20).xRed
        xG.Text = Colour_Database(20).xGreen
        xB.Text = Colour_Database(20).xBlue
        GoTo g20_Exit

Setting_G20:
        Colour_Database(20).xRed = xR.Text
        Colour_Database(20).xGreen = xG.Text
        Colour_Database(20).xBlue = xB.Text
        g20.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g20_Exit:
    End Sub

    ''' <summary>
    ''' Slot 21 and swatch g21, in the same two modes as the other swatch handlers.
    ''' </summary>
    Private Sub g21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g21.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_g21


        xR.Text = Colour_Database(21).xRed
        xG.Text = Colour_Database(21).xGreen
        xB.Text = Colour_Database(21).xBlue
        ' Labels in Visual Basic belong to their own procedure, so g1_Exit here is the label at
        ' the end of this method, not the one in g1_Click.
        GoTo g1_Exit

Setting_g21:
        Colour_Database(21).xRed = xR.Text
        Colour_Database(21).xGreen = xG.Text
        Colour_Database(21).xBlue = xB.Text
        g21.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g1_Exit:
    End Sub

    Private Sub g22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g22.Click

        If Colour_Set.CheckState = 1 Then GoTo setting_g22


        xR.Text = Colour_Database(22).xRed
        xG.Text = Colour_Database(22).xGreen
        xB.Text = Colour_Database(22).xBlue
        GoTo g22_Exit

setting_g22:
        Colour_Database(22).xRed = xR.Text
        Colour_Database(22).xGreen = xG.Text
        Colour_Database(22).xBlue = xB.Text
        g22.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g22_Exit:
    End Sub

    ''' <summary>
    ''' Slot 3 and swatch g3; in store mode the swatch takes the colour already shown in c1, since
    ''' both are built from the same scroll bar values.
    ''' </summary>
    Private Sub g3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g3.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_g3


        xR.Text = Colour_Database(3).xRed
        xG.Text = Colour_Database(3).xGreen
        xB.Text = Colour_Database(3).xBlue
        GoTo g3_Exit

Setting_g3:
        Colour_Database(3).xRed = xR.Text
        Colour_Database(3).xGreen = xG.Text
        Colour_Database(3).xBlue = xB.Text
        g3.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g3_Exit:
    End Sub

    Private Sub g4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g4.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_g4

        xR.Text = Colour_Database(4).xRed
        xG.Text = Colour_Database(4).xGreen
        xB.Text = Colour_Database(4).xBlue
        GoTo g4_Exit

Setting_g4:
        Colour_Database(4).xRed = xR.Text
        Colour_Database(4).xGreen = xG.Text
        Colour_Database(4).xBlue = xB.Text
        g4.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g4_Exit:
    End Sub

    Private Sub g5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g5.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_g5

        xR.Text = Colour_Database(5).xRed
        xG.Text = Colour_Database(5).xGreen
        xB.Text = Colour_Database(5).xBlue
        GoTo g5_Exit

Setting_g5:
        Colour_Database(5).xRed = xR.Text
        Colour_Database(5).xGreen = xG.Text
        Colour_Database(5).xBlue = xB.Text
        g5.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g5_Exit:
    End Sub

    Private Sub g6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g6.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_g6


        xR.Text = Colour_Database(6).xRed
        xG.Text = Colour_Database(6).xGreen
        xB.Text = Colour_Database(6).xBlue
        GoTo g6_Exit

Setting_g6:
        Colour_Database(6).xRed = xR.Text
        Colour_Database(6).xGreen = xG.Text
        Colour_Database(6).xBlue = xB.Text
        g6.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g6_Exit:
    End Sub

    Private Sub g7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g7.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_g7


        xR.Text = Colour_Database(7).xRed
        xG.Text = Colour_Database(7).xGreen
        xB.Text = Colour_Database(7).xBlue
        GoTo g7_Exit

Setting_g7:
        Colour_Database(7).xRed = xR.Text
        Colour_Database(7).xGreen = xG.Text
        Colour_Database(7).xBlue = xB.Text
        g7.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g7_Exit:
    End Sub

    Private Sub g8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g8.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_g8


        xR.Text = Colour_Database(8).xRed
        xG.Text = Colour_Database(8).xGreen
        xB.Text = Colour_Database(8).xBlue
        GoTo g8_Exit

Setting_g8:
        Colour_Database(8).xRed = xR.Text
        Colour_Database(8).xGreen = xG.Text
        Colour_Database(8).xBlue = xB.Text
        g8.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g8_Exit:
    End Sub

    ''' <summary>
    ''' Slot 9 and swatch g9, the last of the per-swatch handlers.
    ''' </summary>
    Private Sub g9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles g9.Click

        If Colour_Set.CheckState = 1 Then GoTo Setting_g9


        xR.Text = Colour_Database(9).xRed
        xG.Text = Colour_Database(9).xGreen
        xB.Text = Colour_Database(9).xBlue
        GoTo g9_Exit

Setting_g9:
        Colour_Database(9).xRed = xR.Text
        Colour_Database(9).xGreen = xG.Text
        Colour_Database(9).xBlue = xB.Text
        g9.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))
g9_Exit:
    End Sub

    ''' <summary>
    ''' Wired to Label52.Click but empty, so clicking that label has no effect.
    ''' </summary>
    Private Sub Label52_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label52.Click

    End Sub

    ''' <summary>
    ''' Prepares the form for display: it calls Open_Colours, fills the boxes from slot 0 and paints
    ''' all 22 swatches from their stored channel values.
    ''' </summary>
    Public Sub Init()

        ' Runs first because every following line reads Colour_Database, so the boxes and swatches
        ' reflect whatever this call leaves in the array.
        Open_Colours()

        ' Paints c1 from the box text as it stands before slot 0 is loaded; the three assignments
        ' that follow fire the TextChanged handlers, which repaint c1 again from the scroll bars.
        c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(xR.Text, xG.Text, xB.Text))
        ' Loading slot 0 into the boxes moves each scroll bar through its TextChanged handler, so
        ' the bars start at the current colour.
        xR.Text = Colour_Database(0).xRed
        xG.Text = Colour_Database(0).xGreen
        xB.Text = Colour_Database(0).xBlue

        ' Swatches are painted directly from the stored values, not through the scroll bars, so a
        ' swatch shows its saved colour even if it differs from the current colour in the boxes.
        g1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(1).xRed, Colour_Database(1).xGreen, Colour_Database(1).xBlue))
        g2.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(2).xRed, Colour_Database(2).xGreen, Colour_Database(2).xBlue))

        g3.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(3).xRed, Colour_Database(3).xGreen, Colour_Database(3).xBlue))

        g4.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(4).xRed, Colour_Database(4).xGreen, Colour_Database(4).xBlue))
        g5.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(5).xRed, Colour_Database(5).xGreen, Colour_Database(5).xBlue))

        g6.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(6).xRed, Colour_Database(6).xGreen, Colour_Database(6).xBlue))
        g7.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(7).xRed, Colour_Database(7).xGreen, Colour_Database(7).xBlue))

        g8.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(8).xRed, Colour_Database(8).xGreen, Colour_Database(8).xBlue))

        g9.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(9).xRed, Colour_Database(9).xGreen, Colour_Database(9).xBlue))
        g10.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(10).xRed, Colour_Database(10).xGreen, Colour_Database(10).xBlue))
        g11.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(11).xRed, Colour_Database(11).xGreen, Colour_Database(11).xBlue))

        g12.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(12).xRed, Colour_Database(12).xGreen, Colour_Database(12).xBlue))
        g13.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(13).xRed, Colour_Database(13).xGreen, Colour_Database(13).xBlue))

        g14.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(14).xRed, Colour_Database(14).xGreen, Colour_Database(14).xBlue))
        g15.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(15).xRed, Colour_Database(15).xGreen, Colour_Database(15).xBlue))

        g16.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(16).xRed, Colour_Database(16).xGreen, Colour_Database(16).xBlue))
        g17.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(17).xRed, Colour_Database(17).xGreen, Colour_Database(17).xBlue))

        g18.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(18).xRed, Colour_Database(18).xGreen, Colour_Database(18).xBlue))

        g19.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(19).xRed, Colour_Database(19).xGreen, Colour_Database(19).xBlue))

        g20.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(20).xRed, Colour_Database(20).xGreen, Colour_Database(20).xBlue))
        g21.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(21).xRed, Colour_Database(21).xGreen, Colour_Database(21).xBlue))
        g22.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(22).xRed, Colour_Database(22).xGreen, Colour_Database(22).xBlue))

    End Sub

    ''' <summary>
    ''' Repeats the swatch painting from Init after calling Open_Colours, but leaves c1 and the text
    ''' boxes untouched; it has no Handles clause, so it runs only if called by name.
    ''' </summary>
    Private Sub UserForm_Activate()

        Open_Colours()

        g1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(1).xRed, Colour_Database(1).xGreen, Colour_Database(1).xBlue))
        g2.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(2).xRed, Colour_Database(2).xGreen, Colour_Database(2).xBlue))

        g3.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(3).xRed, Colour_Database(3).xGreen, Colour_Database(3).xBlue))

        g4.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(4).xRed, Colour_Database(4).xGreen, Colour_Database(4).xBlue))
        g5.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(5).xRed, Colour_Database(5).xGreen, Colour_Database(5).xBlue))

        g6.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(6).xRed, Colour_Database(6).xGreen, Colour_Database(6).xBlue))
        g7.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(7).xRed, Colour_Database(7).xGreen, Colour_Database(7).xBlue))

        g8.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(8).xRed, Colour_Database(8).xGreen, Colour_Database(8).xBlue))

        g9.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(9).xRed, Colour_Database(9).xGreen, Colour_Database(9).xBlue))
        g10.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(10).xRed, Colour_Database(10).xGreen, Colour_Database(10).xBlue))
        g11.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(11).xRed, Colour_Database(11).xGreen, Colour_Database(11).xBlue))

        g12.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(12).xRed, Colour_Database(12).xGreen, Colour_Database(12).xBlue))
        g13.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(13).xRed, Colour_Database(13).xGreen, Colour_Database(13).xBlue))

        g14.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(14).xRed, Colour_Database(14).xGreen, Colour_Database(14).xBlue))
        g15.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(15).xRed, Colour_Database(15).xGreen, Colour_Database(15).xBlue))

        g16.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(16).xRed, Colour_Database(16).xGreen, Colour_Database(16).xBlue))
        g17.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(17).xRed, Colour_Database(17).xGreen, Colour_Database(17).xBlue))

        g18.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(18).xRed, Colour_Database(18).xGreen, Colour_Database(18).xBlue))

        g19.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(19).xRed, Colour_Database(19).xGreen, Colour_Database(19).xBlue))

        g20.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(20).xRed, Colour_Database(20).xGreen, Colour_Database(20).xBlue))
        g21.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(21).xRed, Colour_Database(21).xGreen, Colour_Database(21).xBlue))
        g22.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Colour_Database(22).xRed, Colour_Database(22).xGreen, Colour_Database(22).xBlue))

    End Sub

    ''' <summary>
    ''' Empty and has no Handles clause, so it has no effect.
    ''' </summary>
    Private Sub UserForm_Click()

    End Sub


    ''' <summary>
    ''' Applies a new blue value from the scroll bar: c1 is painted with this value and the current
    ''' red and green bar values, and then the value is written into xB.
    ''' </summary>
    Private Sub wB_Change(ByVal newScrollValue As Integer)

        ' The passed value is used for blue rather than wB.Value, so the preview takes the value
        ' reported by the Scroll event.
        c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, newScrollValue))

        ' Writing the box fires xB_TextChanged, which sets wB.Value to the same number and
        ' repaints c1 once more, leaving bar, box and preview in agreement.
        xB.Text = newScrollValue
    End Sub


    ''' <summary>
    ''' Green counterpart of wB_Change; the new value goes into the green position of RGB and then
    ''' into xG.
    ''' </summary>
    Private Sub wG_Change(ByVal newScrollValue As Integer)

        c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, newScrollValue, wB.Value))

        xG.Text = newScrollValue
    End Sub

    ''' <summary>
    ''' Red counterpart of wB_Change; for example releasing wR at 200 paints c1 with RGB(200,
    ''' wG.Value, wB.Value), then sets xR to 200, whose handler sets wR.Value to 200.
    ''' </summary>
    Private Sub wR_Change(ByVal newScrollValue As Integer)

        c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(newScrollValue, wG.Value, wB.Value))

        xR.Text = newScrollValue
    End Sub

    ''' <summary>
    ''' Keeps the blue scroll bar and the preview in step with text typed into xB, firing on every
    ''' keystroke.
    ''' </summary>
    Private Sub xB_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles xB.TextChanged

        ' Any failure in the two lines below is skipped: text that CInt cannot convert, or a
        ' number outside the scroll bar's range, leaves wB unchanged while the repaint still runs.
        On Error Resume Next
        ' Typing 255 one character at a time sets the bar to 2, then 25, then 255; text such as
        ' abc fails to convert and the bar keeps its last value.
        wB.Value = CInt(xB.Text)
        ' Reads wB.Value rather than the box text, so the preview always shows the last value that
        ' the scroll bar accepted.
        c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))

    End Sub

    ''' <summary>
    ''' Green counterpart of xB_TextChanged, with the same error skipping and the same repaint from
    ''' the scroll bars.
    ''' </summary>
    Private Sub xG_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles xG.TextChanged

        On Error Resume Next
        wG.Value = CInt(xG.Text)
        c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))

    End Sub

    ''' <summary>
    ''' Red counterpart of xB_TextChanged; its changes also reach c1 when swatch clicks and Init
    ''' write into xR.
    ''' </summary>
    Private Sub xR_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles xR.TextChanged

        On Error Resume Next
        wR.Value = CInt(xR.Text)
        c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(wR.Value, wG.Value, wB.Value))

    End Sub

    ''' <summary>
    ''' Only the EndScroll event passes the new value on, so the preview and box stay unchanged
    ''' while the thumb is dragged and update once it is released.
    ''' </summary>
    Private Sub wB_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles wB.Scroll
        ' Other scroll event types, such as thumb tracking and small or large steps, fall through
        ' the Select Case and change nothing here.
        Select Case eventArgs.Type
            Case Windows.Forms.ScrollEventType.EndScroll
                wB_Change(eventArgs.NewValue)
        End Select
    End Sub

    ''' <summary>
    ''' Green bar handler; like wB_Scroll it calls wG_Change only on EndScroll.
    ''' </summary>
    Private Sub wG_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles wG.Scroll
        Select Case eventArgs.Type
            Case Windows.Forms.ScrollEventType.EndScroll
                wG_Change(eventArgs.NewValue)
        End Select
    End Sub

    ''' <summary>
    ''' Red bar handler; like wB_Scroll it calls wR_Change only on EndScroll.
    ''' </summary>
    Private Sub wR_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles wR.Scroll
        Select Case eventArgs.Type
            Case Windows.Forms.ScrollEventType.EndScroll
                wR_Change(eventArgs.NewValue)
        End Select
    End Sub


    ''' <summary>
    ''' The Load handler is empty, so nothing is painted on load; the swatches and boxes stay
    ''' unpainted until Init is called.
    ''' </summary>
    Private Sub Colour_Picker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
