' Handles the label-entry and label-output controls of the Outputs form running inside AutoCAD.
' Entry_List rows hold a prefix followed by ten columns of entry settings built from the form's
' fields. Renaming a style edits the LForm_Label_Styles array, saves it and reloads the form. Bays
' paired with a label style are collected in Label_Output, and Apply_Labels is then called to
' label them. The colour buttons pass the current RGB text to the colour picker form and copy the
' chosen colour back into the text boxes, the swatch and Temp_Colour1 or Temp_Colour2.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Declaring these controls WithEvents is what allows the Handles clauses below to attach to
    ''' them.
    ''' </summary>
    Public WithEvents ACAD_Styles As System.Windows.Forms.ComboBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Table_Title As System.Windows.Forms.TextBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Block_List3 As System.Windows.Forms.ComboBox
    Public WithEvents Block_List2 As System.Windows.Forms.ComboBox
    Public WithEvents Block_List4 As System.Windows.Forms.ComboBox
    Public WithEvents Button8 As System.Windows.Forms.Button
    Public WithEvents Label48 As System.Windows.Forms.Label
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Button9 As System.Windows.Forms.Button
    Public WithEvents Button10 As System.Windows.Forms.Button
    Public WithEvents zPgroup As System.Windows.Forms.Label
    Public WithEvents Entry_Text_Layer As System.Windows.Forms.ComboBox
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Button11 As System.Windows.Forms.Button
    Public WithEvents Button12 As System.Windows.Forms.Button
    Public WithEvents Button13 As System.Windows.Forms.Button
    Public WithEvents Button14 As System.Windows.Forms.Button
    Public WithEvents aPrefix As System.Windows.Forms.TextBox
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents IncludeBF As System.Windows.Forms.CheckBox
#End Region

    Private ReadOnly Property ThisDrawing As AcadDocument
        Get
            ' The COM AcadDocument is fetched again from MdiActiveDocument on every read, so it
            ' always refers to whichever drawing is active at that moment.
            ThisDrawing = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
        End Get
    End Property
    Private Sub aGrade_List_Change()

    End Sub

    Private Sub Alternate_Grades_List_Click()


    End Sub

    Private Sub BA_Site_List_Change()


    End Sub

    Private Sub Bay_Arrows_List_Change()
    End Sub

    Private Sub Bay_List_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles Bay_List.TextChanged

    End Sub

    Private Sub Block_List_Change()


    End Sub

    Private Sub C1_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles C1.Click
        Dim Col As Colours
        ' The picker's fields are filled with the current RGB text before it opens, so it starts
        ' from the colour already set.
        Forms_Definition.frm_Colour_Picker.xR.Text = COL_1R.Text
        Forms_Definition.frm_Colour_Picker.xG.Text = COL_1G.Text
        Forms_Definition.frm_Colour_Picker.xB.Text = COL_1B.Text
        Col = Pick_Colour()
        ' RGB packs the three channels into an OLE colour value, which FromOle turns into the
        ' swatch's BackColor.
        C1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Col.xRed, Col.xGreen, Col.xBlue))
        COL_1R.Text = Col.xRed
        COL_1G.Text = Col.xGreen
        COL_1B.Text = Col.xBlue
        ' The chosen colour is also kept in Temp_Colour1 alongside the text boxes.
        Temp_Colour1 = Col
    End Sub

    Private Sub C2_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles C2.Click
        Dim Col As Colours
        Forms_Definition.frm_Colour_Picker.xR.Text = COL_2R.Text
        Forms_Definition.frm_Colour_Picker.xG.Text = COL_2G.Text
        Forms_Definition.frm_Colour_Picker.xB.Text = COL_2B.Text
        Col = Pick_Colour()
        C2.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(Col.xRed, Col.xGreen, Col.xBlue))
        COL_2R.Text = Col.xRed
        COL_2G.Text = Col.xGreen
        COL_2B.Text = Col.xBlue
        ' Same steps as C1_Click, but for the second colour and Temp_Colour2.
        Temp_Colour2 = Col
    End Sub
    Private Sub COL_List_Change()
        Dim Col_List As Object
        Dim Text_Layer As Object
        Col_List.Text = Text_Layer.Text
    End Sub

    Private Sub ComboBox1_Change()

    End Sub

    Private Sub COLS_List_BeforeLabelEdit(ByRef Cancel As Short)

    End Sub
    Private Sub CommandButton10_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton10.Click
        ' On Error Resume Next skips any step that fails, so a row may still be added with some
        ' columns missing.
        On Error Resume Next
        Dim ELItem As ListViewItem

        ' Column 0 is the prefix, followed by value, suffix, decimal places, condition, factor,
        ' the DV flag, the R, G and B text and the text layer, eleven columns in all.
        ELItem = Entry_List.Items.Add(Prefix.Text)
        ELItem.SubItems.Add(Value.Text)
        ELItem.SubItems.Add(Suffix.Text)
        ELItem.SubItems.Add(DP.Text)
        ELItem.SubItems.Add(Condition.Text)
        ELItem.SubItems.Add(Factor.Text)
        ' A CheckState of 1 means Checked, which is stored in the row as the text "True".
        If DV.CheckState = "1" Then
            ELItem.SubItems.Add("True")
        Else
            ELItem.SubItems.Add("False")
        End If
        ELItem.SubItems.Add(COL_1R.Text)
        ELItem.SubItems.Add(COL_1G.Text)
        ELItem.SubItems.Add(COL_1B.Text)
        ELItem.SubItems.Add(Entry_Text_Layer.Text)

    End Sub

    Private Sub CommandButton11_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton11.Click
        On Error Resume Next
        Dim ELItem As ListViewItem

        ' With no row selected, SelectedItems(0) fails and ELItem stays Nothing, so each later
        ' line also fails and is skipped, leaving the list unchanged.
        ELItem = Entry_List.Items(Entry_List.SelectedItems(0).Index)
        ' Only columns 1 to 9 are rewritten, so the prefix in column 0 and the layer in column 10
        ' keep the values they had when the row was added.
        ELItem.SubItems(1).Text = Value.Text
        ELItem.SubItems(2).Text = Suffix.Text
        ELItem.SubItems(3).Text = DP.Text
        ELItem.SubItems(4).Text = Condition.Text
        ELItem.SubItems(5).Text = Factor.Text
        ELItem.SubItems(6).Text = IIf(DV.CheckState = "1", "True", "False")
        ELItem.SubItems(7).Text = COL_1R.Text
        ELItem.SubItems(8).Text = COL_1G.Text
        ELItem.SubItems(9).Text = COL_1B.Text

    End Sub

    Private Sub CommandButton12_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton12.Click
        On Error Resume Next

    End Sub

    Private Sub CommandButton13_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton13.Click
        On Error Resume Next

    End Sub

    Private Sub CommandButton14_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton14.Click
        Dim Name As String
        Dim n As Short
        Dim flag As Boolean
        Dim A As Object

        flag = True
        ' Cancelling the prompt returns an empty string, and then nothing is renamed.
        Name = InputBox("Enter new name for style.")
        If Name = "" Then Exit Sub

        ' Slots 0 to 122 of LForm_Label_Styles are scanned, and flag limits the rename to the
        ' first style whose name matches Object_List.
        For n = 0 To 122
            If Object_List.Text = LForm_Label_Styles(n).LS_Name And flag = True Then
                Object_List.Text = ""
                LForm_Label_Styles(n).LS_Name = Name
                flag = False
            End If
        Next

        ' The renamed style is saved first, so that reloading the form through Load_Output_Form
        ' shows the new name.
        Call Save_Label_Styles()

        A = Load_Output_Form()

    End Sub

    Private Sub CommandButton15_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton15.Click
        'Add the bay to the label output list unless it is already there
        Dim z As Short
        Dim LBay As System.Windows.Forms.ListViewItem
        Dim bayCon As Boolean

        bayCon = True

        ' Every existing row is compared with the bay text, so a bay is listed at most once. For
        ' example, adding bay "B2" twice leaves a single row.
        For z = 0 To (Label_Output.Items.Count - 1)
            If Bay_List.Text = Label_Output.Items.Item(z).Text Then
                bayCon = False
            End If
        Next

        If bayCon Then
            LBay = Label_Output.Items.Add(Bay_List.Text)
            ' The second column records the label style chosen for this bay when it was added.
            LBay.SubItems.Add(Label_Style_List.Text)
        End If
    End Sub

    Private Sub CommandButton16_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton16.Click
        'Remove selected items from the label output list
        Dim z As Integer

        Try
            For z = 0 To (Label_Output.Items.Count - 1)

                If Label_Output.Items.Item(z).Selected = True Then

                    Label_Output.Items.Remove(Label_Output.Items.Item(z))
                    ' After a removal, the index is stepped back so the item that moved into slot
                    ' z is checked next. The loop bound was fixed at the starting count, and any
                    ' exception is swallowed by the empty Catch.
                    z = z - 1

                End If
            Next

        Catch ex As Exception

        End Try

    End Sub

    Private Sub CommandButton17_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton17.Click
        'APPLY LABELS
        Try
            Apply_Labels()
        Catch ex As Exception
            ' Any failure while applying labels is shown to the user in a message box, and the
            ' form stays open.
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub CommandButton21_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton21.Click

        ' A modeless form that has been closed is disposed, so a new Create_Edit_Bay instance is
        ' needed before it can be shown again.
        If frm_Create_Edit_Bay.IsDisposed Then
            frm_Create_Edit_Bay = New Create_Edit_Bay
        End If


        ' The settings file is opened before the dialog is shown.
        Open_Settings_File()

        ' ShowModelessDialog lets the user keep working in the drawing while the bay form stays
        ' open.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(DirectCast(frm_Create_Edit_Bay, Form))

    End Sub

End Class
