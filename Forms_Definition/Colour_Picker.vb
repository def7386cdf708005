' A colour-picker form for an AutoCAD add-in. Three sliders (wR, wG, wB) and three text boxes (xR,
' xG, xB) edit one red/green/blue colour, which is shown on swatch c1. Swatches g1 to g22 show a
' palette held in Colour_Database slots 1 to 22, and slot 0 holds the current colour. The text
' boxes and sliders keep each other in step: a finished scroll writes the text box, and each text
' change moves the slider and repaints c1. The Colour_Set check box decides what a swatch click
' does: checked stores the current values into that swatch's slot, unchecked loads the slot back
' into the text boxes.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports org=Autodesk.AutoCAD.Interop
Imports cmnd = Autodesk.AutoCAD.ApplicationServices

Partial Public Class Colour_Picker
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Looked up on every read rather than cached, so it returns the COM document object for
    ''' whichever drawing is active at that moment.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument
        End Get
    End Property
    Private Sub CommandButton1_Click()
    End Sub
	
	''' <summary>
	''' With Colour_Set checked, the text boxes are copied into slot 0, the current colour;
	''' unchecked, the click does nothing. No swatch is repainted here, since c1 already shows this
	''' colour through the TextChanged handlers.
	''' </summary>
	Private Sub C1_Click(eventSender As Object, eventArgs As EventArgs) Handles c1.Click
		If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
			Colour_Database(0).xRed = xR.Text
			Colour_Database(0).xGreen = xG.Text
			Colour_Database(0).xBlue = xB.Text
		End If
	End Sub
	
	''' <summary>
	''' Writes the text boxes into slot 0 whatever the state of Colour_Set, then calls Save_Colours
	''' with the whole table, so palette slots changed by earlier swatch clicks go out in the same
	''' call. The slot-0 writes must come before Save_Colours, or that call would see the previous
	''' current colour.
	''' </summary>
	Private Sub CommandButton4_Click(eventSender As Object, eventArgs As EventArgs) Handles CommandButton4.Click
		Colour_Database(0).xRed = xR.Text
		Colour_Database(0).xGreen = xG.Text
		Colour_Database(0).xBlue = xB.Text
		Save_Colours()
		Me.Close()
	End Sub
	
	Private Sub CommandButton5_Click()
	End Sub

    ''' <summary>
    ''' Swatch g1 maps to slot 1, and each gN handler follows this pattern with slot N. Checked: the
    ''' text boxes go into the slot and the swatch is repainted from the sliders, which normally
    ''' match the boxes because each TextChanged handler moves its slider. Unchecked: the slot goes
    ''' into the text boxes, and those assignments fire the xR/xG/xB TextChanged handlers, which
    ''' move the sliders and repaint c1. That makes the clicked swatch the current colour without
    ''' any direct call here.
    ''' </summary>
    Private Sub g1_Click(eventSender As Object, eventArgs As EventArgs) Handles g1.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' Only this slot and this swatch change; slot 0 and c1 keep the current colour until
            ' C1_Click or CommandButton4 stores it.
            Colour_Database(1).xRed = xR.Text
            Colour_Database(1).xGreen = xG.Text
            Colour_Database(1).xBlue = xB.Text
            ' RGB puts red in the low byte. For example RGB(255, 128, 0) = 255 + 128*256 + 0*65536
            ' = 33023, which FromOle reads back as red 255, green 128, blue 0. The colour is
            ' taken from the slider positions, as in the other swatch handlers.
            g1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            ' The three assignments fire three separate TextChanged events, so c1 passes through
            ' mixed colours on the way. For example, loading 0,128,255 over a current 255,255,255
            ' shows 0,255,255 after red, then 0,128,255 after green, and 0,128,255 again after
            ' blue.
            xR.Text = Colour_Database(1).xRed
            xG.Text = Colour_Database(1).xGreen
            xB.Text = Colour_Database(1).xBlue
        End If

    End Sub

    ''' <summary>
    ''' Same pattern for slot 10. The handlers appear in text order g1, g10 to g19, g2, g20 to g22,
    ''' g3 and on, so read the slot for a swatch from the index in its body, not from its place in
    ''' the file.
    ''' </summary>
    Private Sub g10_Click(eventSender As Object, eventArgs As EventArgs) Handles g10.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(10).xRed = xR.Text
            Colour_Database(10).xGreen = xG.Text
            Colour_Database(10).xBlue = xB.Text
            g10.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(10).xRed
            xG.Text = Colour_Database(10).xGreen
            xB.Text = Colour_Database(10).xBlue
        End If
    End Sub

    Private Sub g11_Click(eventSender As Object, eventArgs As EventArgs) Handles g11.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(11).xRed = xR.Text
            Colour_Database(11).xGreen = xG.Text
            Colour_Database(11).xBlue = xB.Text
            g11.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(11).xRed
            xG.Text = Colour_Database(11).xGreen
            xB.Text = Colour_Database(11).xBlue
        End If
    End Sub

    Private Sub g12_Click(eventSender As Object, eventArgs As EventArgs) Handles g12.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(12).xRed = xR.Text
            Colour_Database(12).xGreen = xG.Text
            Colour_Database(12).xBlue = xB.Text
            g12.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(12).xRed
            xG.Text = Colour_Database(12).xGreen
            xB.Text = Colour_Database(12).xBlue
        End If
    End Sub

    Private Sub g13_Click(eventSender As Object, eventArgs As EventArgs) Handles g13.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(13).xRed = xR.Text
            Colour_Database(13).xGreen = xG.Text
            Colour_Database(13).xBlue = xB.Text
            g13.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(13).xRed
            xG.Text = Colour_Database(13).xGreen
            xB.Text = Colour_Database(13).xBlue
        End If
    End Sub

    Private Sub g14_Click(eventSender As Object, eventArgs As EventArgs) Handles g14.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(14).xRed = xR.Text
            Colour_Database(14).xGreen = xG.Text
            Colour_Database(14).xBlue = xB.Text
            g14.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(14).xRed
            xG.Text = Colour_Database(14).xGreen
            xB.Text = Colour_Database(14).xBlue
        End If
    End Sub

    Private Sub g15_Click(eventSender As Object, eventArgs As EventArgs) Handles g15.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(15).xRed = xR.Text
            Colour_Database(15).xGreen = xG.Text
            Colour_Database(15).xBlue = xB.Text
            g15.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(15).xRed
            xG.Text = Colour_Database(15).xGreen
            xB.Text = Colour_Database(15).xBlue
        End If
    End Sub

    Private Sub g16_Click(eventSender As Object, eventArgs As EventArgs) Handles g16.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(16).xRed = xR.Text
            Colour_Database(16).xGreen = xG.Text
            Colour_Database(16).xBlue = xB.Text
            g16.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(16).xRed
            xG.Text = Colour_Database(16).xGreen
            xB.Text = Colour_Database(16).xBlue
        End If
    End Sub

    Private Sub g17_Click(eventSender As Object, eventArgs As EventArgs) Handles g17.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(17).xRed = xR.Text
            Colour_Database(17).xGreen = xG.Text
            Colour_Database(17).xBlue = xB.Text
            g17.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(17).xRed
            xG.Text = Colour_Database(17).xGreen
            xB.Text = Colour_Database(17).xBlue
        End If
    End Sub

    Private Sub g18_Click(eventSender As Object, eventArgs As EventArgs) Handles g18.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(18).xRed = xR.Text
            Colour_Database(18).xGreen = xG.Text
            Colour_Database(18).xBlue = xB.Text
            g18.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(18).xRed
            xG.Text = Colour_Database(18).xGreen
            xB.Text = Colour_Database(18).xBlue
        End If
    End Sub

    Private Sub g19_Click(eventSender As Object, eventArgs As EventArgs) Handles g19.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(19).xRed = xR.Text
            Colour_Database(19).xGreen = xG.Text
            Colour_Database(19).xBlue = xB.Text
            g19.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(19).xRed
            xG.Text = Colour_Database(19).xGreen
            xB.Text = Colour_Database(19).xBlue
        End If
    End Sub

    ''' <summary>
    ''' Slot 2. There is no shared handler, so changing how a swatch click behaves means editing all
    ''' 22 gN handlers alike.
    ''' </summary>
    Private Sub g2_Click(eventSender As Object, eventArgs As EventArgs) Handles g2.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(2).xRed = xR.Text
            Colour_Database(2).xGreen = xG.Text
            Colour_Database(2).xBlue = xB.Text
            g2.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(2).xRed
            xG.Text = Colour_Database(2).xGreen
            xB.Text = Colour_Database(2).xBlue
        End If
    End Sub

    Private Sub g20_Click(eventSender As Object, eventArgs As EventArgs) Handles g20.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(20).xRed = xR.Text
            Colour_Database(20).xGreen = xG.Text
            Colour_Database(20).xBlue = xB.Text
            g20.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(20).xRed
            xG.Text = Colour_Database(20).xGreen
            xB.Text = Colour_Database(20).xBlue
        End If
    End Sub

    Private Sub g21_Click(eventSender As Object, eventArgs As EventArgs) Handles g21.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(21).xRed = xR.Text
            Colour_Database(21).xGreen = xG.Text
            Colour_Database(21).xBlue = xB.Text
            g21.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(21).xRed
            xG.Text = Colour_Database(21).xGreen
            xB.Text = Colour_Database(21).xBlue
        End If
    End Sub

    ''' <summary>
    ''' Slot 22 is the highest palette slot this form uses. Init and UserForm_Activate also paint up
    ''' to g22, so adding a swatch needs a handler here and a line in both of those methods.
    ''' </summary>
    Private Sub g22_Click(eventSender As Object, eventArgs As EventArgs) Handles g22.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(22).xRed = xR.Text
            Colour_Database(22).xGreen = xG.Text
            Colour_Database(22).xBlue = xB.Text
            g22.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(22).xRed
            xG.Text = Colour_Database(22).xGreen
            xB.Text = Colour_Database(22).xBlue
        End If
    End Sub

    Private Sub g3_Click(eventSender As Object, eventArgs As EventArgs) Handles g3.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(3).xRed = xR.Text
            Colour_Database(3).xGreen = xG.Text
            Colour_Database(3).xBlue = xB.Text
            g3.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(3).xRed
            xG.Text = Colour_Database(3).xGreen
            xB.Text = Colour_Database(3).xBlue
        End If
    End Sub

    Private Sub g4_Click(eventSender As Object, eventArgs As EventArgs) Handles g4.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(4).xRed = xR.Text
            Colour_Database(4).xGreen = xG.Text
            Colour_Database(4).xBlue = xB.Text
            g4.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(4).xRed
            xG.Text = Colour_Database(4).xGreen
            xB.Text = Colour_Database(4).xBlue
        End If
    End Sub

    Private Sub g5_Click(eventSender As Object, eventArgs As EventArgs) Handles g5.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(5).xRed = xR.Text
            Colour_Database(5).xGreen = xG.Text
            Colour_Database(5).xBlue = xB.Text
            g5.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(5).xRed
            xG.Text = Colour_Database(5).xGreen
            xB.Text = Colour_Database(5).xBlue
        End If
    End Sub

    Private Sub g6_Click(eventSender As Object, eventArgs As EventArgs) Handles g6.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(6).xRed = xR.Text
            Colour_Database(6).xGreen = xG.Text
            Colour_Database(6).xBlue = xB.Text
            g6.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(6).xRed
            xG.Text = Colour_Database(6).xGreen
            xB.Text = Colour_Database(6).xBlue
        End If
    End Sub

    Private Sub g7_Click(eventSender As Object, eventArgs As EventArgs) Handles g7.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(7).xRed = xR.Text
            Colour_Database(7).xGreen = xG.Text
            Colour_Database(7).xBlue = xB.Text
            g7.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(7).xRed
            xG.Text = Colour_Database(7).xGreen
            xB.Text = Colour_Database(7).xBlue
        End If
    End Sub

    Private Sub g8_Click(eventSender As Object, eventArgs As EventArgs) Handles g8.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(8).xRed = xR.Text
            Colour_Database(8).xGreen = xG.Text
            Colour_Database(8).xBlue = xB.Text
            g8.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(8).xRed
            xG.Text = Colour_Database(8).xGreen
            xB.Text = Colour_Database(8).xBlue
        End If
    End Sub

    ''' <summary>
    ''' Slot 9. Like every gN handler, it writes text-box values into the table but leaves saving to
    ''' CommandButton4.
    ''' </summary>
    Private Sub g9_Click(eventSender As Object, eventArgs As EventArgs) Handles g9.Click
        If Colour_Set.CheckState = System.Windows.Forms.CheckState.Checked Then
            Colour_Database(9).xRed = xR.Text
            Colour_Database(9).xGreen = xG.Text
            Colour_Database(9).xBlue = xB.Text
            g9.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
        Else
            xR.Text = Colour_Database(9).xRed
            xG.Text = Colour_Database(9).xGreen
            xB.Text = Colour_Database(9).xBlue
        End If
    End Sub

    Private Sub Label52_Click(eventSender As Object, eventArgs As EventArgs) Handles Label52.Click

    End Sub

    ''' <summary>
    ''' Colour_Picker_Load is empty, so the caller has to run Init before showing the form.
    ''' Otherwise the swatches keep whatever colours they had, and slot 0 never reaches the text
    ''' boxes.
    ''' </summary>
    Public Sub Init()
        ' Open_Colours runs first, ahead of every read of Colour_Database below.
        Open_Colours()
        ' c1 is painted from the text boxes as they stand before slot 0 is loaded. The three
        ' assignments that follow fire the TextChanged handlers, which move the sliders and
        ' repaint c1 from them, so c1 ends up showing slot 0 when its values fit the sliders.
        c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(xR.Text, xG.Text, xB.Text))
        xR.Text = Colour_Database(0).xRed
        xG.Text = Colour_Database(0).xGreen
        xB.Text = Colour_Database(0).xBlue
        ' Each palette swatch gN is painted from slot N, read straight from the table rather than
        ' through the sliders. RGB uses 255 for any component above 255, so an entry of 300 shows
        ' as 255.
        g1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(1).xRed), (Colour_Database(1).xGreen), (Colour_Database(1).xBlue)))
        g2.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(2).xRed), (Colour_Database(2).xGreen), (Colour_Database(2).xBlue)))
        g3.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(3).xRed), (Colour_Database(3).xGreen), (Colour_Database(3).xBlue)))
        g4.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(4).xRed), (Colour_Database(4).xGreen), (Colour_Database(4).xBlue)))
        g5.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(5).xRed), (Colour_Database(5).xGreen), (Colour_Database(5).xBlue)))
        g6.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(6).xRed), (Colour_Database(6).xGreen), (Colour_Database(6).xBlue)))
        g7.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(7).xRed), (Colour_Database(7).xGreen), (Colour_Database(7).xBlue)))
        g8.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(8).xRed), (Colour_Database(8).xGreen), (Colour_Database(8).xBlue)))
        g9.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(9).xRed), (Colour_Database(9).xGreen), (Colour_Database(9).xBlue)))
        g10.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(10).xRed), (Colour_Database(10).xGreen), (Colour_Database(10).xBlue)))
        g11.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(11).xRed), (Colour_Database(11).xGreen), (Colour_Database(11).xBlue)))
        g12.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(12).xRed), (Colour_Database(12).xGreen), (Colour_Database(12).xBlue)))
        g13.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(13).xRed), (Colour_Database(13).xGreen), (Colour_Database(13).xBlue)))
        g14.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(14).xRed), (Colour_Database(14).xGreen), (Colour_Database(14).xBlue)))
        g15.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(15).xRed), (Colour_Database(15).xGreen), (Colour_Database(15).xBlue)))
        g16.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(16).xRed), (Colour_Database(16).xGreen), (Colour_Database(16).xBlue)))
        g17.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(17).xRed), (Colour_Database(17).xGreen), (Colour_Database(17).xBlue)))
        g18.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(18).xRed), (Colour_Database(18).xGreen), (Colour_Database(18).xBlue)))
        g19.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(19).xRed), (Colour_Database(19).xGreen), (Colour_Database(19).xBlue)))
        g20.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(20).xRed), (Colour_Database(20).xGreen), (Colour_Database(20).xBlue)))
        g21.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(21).xRed), (Colour_Database(21).xGreen), (Colour_Database(21).xBlue)))
        g22.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(22).xRed), (Colour_Database(22).xGreen), (Colour_Database(22).xBlue)))
    End Sub
	''' <summary>
	''' Repeats Init's reload and palette painting for slots 1 to 22. It leaves slot 0, the text
	''' boxes, the sliders and c1 as they are.
	''' </summary>
	Private Sub UserForm_Activate()
        Call Open_Colours()
        g1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(1).xRed), (Colour_Database(1).xGreen), (Colour_Database(1).xBlue)))
        g2.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(2).xRed), (Colour_Database(2).xGreen), (Colour_Database(2).xBlue)))
        g3.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(3).xRed), (Colour_Database(3).xGreen), (Colour_Database(3).xBlue)))
        g4.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(4).xRed), (Colour_Database(4).xGreen), (Colour_Database(4).xBlue)))
        g5.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(5).xRed), (Colour_Database(5).xGreen), (Colour_Database(5).xBlue)))
        g6.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(6).xRed), (Colour_Database(6).xGreen), (Colour_Database(6).xBlue)))
        g7.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(7).xRed), (Colour_Database(7).xGreen), (Colour_Database(7).xBlue)))
        g8.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(8).xRed), (Colour_Database(8).xGreen), (Colour_Database(8).xBlue)))
        g9.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(9).xRed), (Colour_Database(9).xGreen), (Colour_Database(9).xBlue)))
        g10.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(10).xRed), (Colour_Database(10).xGreen), (Colour_Database(10).xBlue)))
        g11.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(11).xRed), (Colour_Database(11).xGreen), (Colour_Database(11).xBlue)))
        g12.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(12).xRed), (Colour_Database(12).xGreen), (Colour_Database(12).xBlue)))
        g13.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(13).xRed), (Colour_Database(13).xGreen), (Colour_Database(13).xBlue)))
        g14.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(14).xRed), (Colour_Database(14).xGreen), (Colour_Database(14).xBlue)))
        g15.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(15).xRed), (Colour_Database(15).xGreen), (Colour_Database(15).xBlue)))
        g16.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(16).xRed), (Colour_Database(16).xGreen), (Colour_Database(16).xBlue)))
        g17.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(17).xRed), (Colour_Database(17).xGreen), (Colour_Database(17).xBlue)))
        g18.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(18).xRed), (Colour_Database(18).xGreen), (Colour_Database(18).xBlue)))
        g19.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(19).xRed), (Colour_Database(19).xGreen), (Colour_Database(19).xBlue)))
        g20.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(20).xRed), (Colour_Database(20).xGreen), (Colour_Database(20).xBlue)))
        g21.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(21).xRed), (Colour_Database(21).xGreen), (Colour_Database(21).xBlue)))
        g22.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((Colour_Database(22).xRed), (Colour_Database(22).xGreen), (Colour_Database(22).xBlue)))
    End Sub
	Private Sub UserForm_Click()
		
	End Sub
	''' <summary>
	''' Called from wB_Scroll when a scroll ends. Blue comes from the passed value rather than
	''' wB.Value, because a ScrollBar sets Value only after its Scroll handlers return. Writing
	''' xB.Text then fires xB_TextChanged, which sets wB.Value to the same number and repaints c1
	''' again. Setting Value from code raises no Scroll event, so the chain stops there.
	''' </summary>
	Private Sub wB_Change(newScrollValue As Integer)
		c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), newScrollValue))
		xB.Text = newScrollValue
	End Sub
	''' <summary>
	''' Green counterpart of wB_Change: the passed value is green, the other two components come
	''' from the sliders, and xG.Text is written so the text box follows.
	''' </summary>
	Private Sub wG_Change(newScrollValue As Integer)
		c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), newScrollValue, (wB.Value)))
		xG.Text = newScrollValue
	End Sub
	''' <summary>
	''' Red counterpart. For example, with the sliders at green 128 and blue 0, a scroll ending at
	''' 255 puts RGB(255,128,0) on c1 and "255" in xR.
	''' </summary>
	Private Sub wR_Change(newScrollValue As Integer)
		c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(newScrollValue, (wG.Value), (wB.Value)))
		xR.Text = newScrollValue
	End Sub

    ''' <summary>
    ''' Runs on every change to xB, whether typed or set by wB_Change, a swatch handler or Init. On
    ''' Error Resume Next skips the slider update when CInt rejects the text or the number lies
    ''' outside the slider's range: typing "12a" leaves wB where it was. Typing 255 digit by digit
    ''' sets the slider to 2, then 25, then 255, and c1 follows each step.
    ''' </summary>
    Private Sub xB_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles xB.TextChanged
        On Error Resume Next
        wB.Value = CInt(xB.Text)
        c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
    End Sub

    ''' <summary>
    ''' Green counterpart of xB_TextChanged. Because the error is skipped statement by statement,
    ''' the repaint on the next line still runs after a failed conversion and shows the last
    ''' accepted values.
    ''' </summary>
    Private Sub xG_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles xG.TextChanged
        On Error Resume Next
        wG.Value = CInt(xG.Text)
        c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
    End Sub

    ''' <summary>
    ''' Red counterpart. c1 is built from the three sliders here, never from the text, so text that
    ''' fails conversion never reaches the colour.
    ''' </summary>
    Private Sub xR_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles xR.TextChanged
        On Error Resume Next
        wR.Value = CInt(xR.Text)
        c1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB((wR.Value), (wG.Value), (wB.Value)))
    End Sub

    ''' <summary>
    ''' Reacts only to EndScroll, the last event of a drag or a click on the bar. Thumb-track and
    ''' step events are ignored, so c1 and xB update once the user lets go rather than during the
    ''' drag.
    ''' </summary>
    Private Sub wB_Scroll(eventSender As Object, eventArgs As ScrollEventArgs) Handles wB.Scroll
        Select Case eventArgs.Type
            Case ScrollEventType.EndScroll : wB_Change(eventArgs.NewValue)
        End Select
    End Sub

    ''' <summary>
    ''' Green counterpart of wB_Scroll; NewValue carries the position the bar holds when the scroll
    ''' ends.
    ''' </summary>
    Private Sub wG_Scroll(eventSender As Object, eventArgs As ScrollEventArgs) Handles wG.Scroll
        Select Case eventArgs.Type
            Case ScrollEventType.EndScroll : wG_Change(eventArgs.NewValue)
        End Select
    End Sub

    ''' <summary>
    ''' Red counterpart. Each bar reaches its text box only through its own Change method, and these
    ''' Scroll handlers are the only callers of those methods.
    ''' </summary>
    Private Sub wR_Scroll(eventSender As Object, eventArgs As ScrollEventArgs) Handles wR.Scroll
        Select Case eventArgs.Type
            Case ScrollEventType.EndScroll : wR_Change(eventArgs.NewValue)
        End Select
    End Sub

    Private Sub Colour_Picker_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
