' Drives the Outputs form's button and colour-swatch events, which fill two list views. One list
' holds label entries: prefix, value, suffix, decimal places, condition, factor, a True/False
' flag, RGB colour and layer. The other pairs bays with label styles. The colour buttons pass the
' current RGB text to frm_Colour_Picker, read the picked colour back through Pick_Colour and keep
' it in Temp_Colour1 or Temp_Colour2; other buttons rename a style and reload the form, run
' Apply_Labels, or open the bay editor.
Option Strict Off
Option Explicit On
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports Microsoft.VisualBasic.FileIO

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Partial Public Class Outputs
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region 

    ''' <summary>
    ''' Gives the COM AcadDocument for whichever drawing is active when the property is read.
    ''' </summary>
    Private ReadOnly Property ThisDrawing As AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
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
    Private Sub Bay_List_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bay_List.TextChanged

    End Sub
    Private Sub Block_List_Change()

    End Sub
    Private Sub C1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles C1.Click

        ' Copies the swatch's current RGB text into the picker's fields before Pick_Colour is
        ' called.
        frm_Colour_Picker.xR.Text = COL_1R.Text
        frm_Colour_Picker.xG.Text = COL_1G.Text
        frm_Colour_Picker.xB.Text = COL_1B.Text
        Dim Clue As Colours
        Clue = Pick_Colour()
        ' RGB packs the parts as red + green*256 + blue*65536, the OLE order FromOle expects; for
        ' example 255,0,0 gives 255, which is pure red.
        C1.BackColor = ColorTranslator.FromOle(RGB(Clue.xRed, Clue.xGreen, Clue.xBlue))
        COL_1R.Text = Clue.xRed
        COL_1G.Text = Clue.xGreen
        COL_1B.Text = Clue.xBlue

        ' Keeps the picked colour in the shared Temp_Colour1 field as well as in the text boxes.
        Temp_Colour1 = Clue

    End Sub
    Private Sub C2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles C2.Click

        frm_Colour_Picker.xR.Text = COL_2R.Text
        frm_Colour_Picker.xG.Text = COL_2G.Text
        frm_Colour_Picker.xB.Text = COL_2B.Text
        Dim Clue As Colours
        Clue = Pick_Colour()
        C2.BackColor = ColorTranslator.FromOle(RGB(Clue.xRed, Clue.xGreen, Clue.xBlue))
        COL_2R.Text = Clue.xRed
        COL_2G.Text = Clue.xGreen
        COL_2B.Text = Clue.xBlue

        ' Same as C1 but for the second colour, kept in Temp_Colour2.
        Temp_Colour2 = Clue

    End Sub
    Private Sub COL_List_Change()
        Dim Zone_Label As Object
        Dim COL_Label As Object

        Zone_Label.Text = COL_Label.Text

    End Sub
    Private Sub ComboBox1_Change()

    End Sub
    Private Sub COLS_List_BeforeLabelEdit(ByRef Cancel As Integer)
    End Sub
	Private Sub CommandButton10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton10.Click
		On Error Resume Next
		
		
        Dim LItem As ListViewItem

		' The prefix becomes column 0. Each SubItems.Add appends the next column, so the entry
		' columns run value 1, suffix 2, DP 3, condition 4, factor 5, flag 6, R 7, G 8, B 9, layer
		' 10.
		LItem = Entry_List.Items.Add(Prefix.Text)
		LItem.SubItems.Add(Value.Text)
		LItem.SubItems.Add(Suffix.Text)
		LItem.SubItems.Add(DP.Text)
		LItem.SubItems.Add(Condition.Text)
		LItem.SubItems.Add(Factor.Text)
        ' The checkbox is stored as the text "True" or "False" in column 6.
        If DV.CheckState = CheckState.Checked Then
            LItem.SubItems.Add("True")
        Else
            LItem.SubItems.Add("False")

        End If

        LItem.SubItems.Add(COL_1R.Text)
		LItem.SubItems.Add(COL_1G.Text)
		LItem.SubItems.Add(COL_1B.Text)
        LItem.SubItems.Add(Entry_Text_Layer.Text)

    End Sub
	Private Sub CommandButton11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton11.Click
		
		On Error Resume Next
		
        Dim LItem As ListViewItem
		
		LItem = Entry_List.Items(Entry_List.SelectedItems(0).Index)
		' Sub-item indices follow the column order set when an entry is added; columns 0 (prefix)
		' and 10 (layer) are not changed here.
		LItem.SubItems(1).Text = Value.Text
		LItem.SubItems(2).Text = Suffix.Text
		LItem.SubItems(3).Text = DP.Text
		LItem.SubItems(4).Text = Condition.Text
		LItem.SubItems(5).Text = Factor.Text
        LItem.SubItems(6).Text = IIf(DV.CheckState = CheckState.Checked, "True", "False")
        LItem.SubItems(7).Text = COL_1R.Text
		LItem.SubItems(8).Text = COL_1G.Text
        LItem.SubItems(9).Text = COL_1B.Text

    End Sub
	Private Sub CommandButton12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton12.Click
        On Error Resume Next
    End Sub
	Private Sub CommandButton13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton13.Click
        On Error Resume Next
    End Sub
    Private Sub CommandButton14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton14.Click
        Dim xx As Integer
        Dim Changefirst As Boolean
        Dim NewName As String = ""
        Changefirst = True
        NewName = InputBox("Enter new name for style.")
        If NewName = "" Then Exit Sub
        ' Scans the fixed range 0 to 122 of LForm_Label_Styles. Changefirst limits the rename to
        ' the first match: if styles 3 and 7 share the selected name, only style 3 is renamed.
        For xx = 0 To 122
            If Object_List.Text = LForm_Label_Styles(xx).LS_Name And Changefirst = True Then
                Object_List.Text = ""
                LForm_Label_Styles(xx).LS_Name = NewName
                Changefirst = False
            End If
        Next
        ' Saves first, then reloads the form so the lists show the new name.
        Save_Label_Styles()
        Load_Output_Form()
    End Sub
    Private Sub CommandButton15_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton15.Click
        Dim I As Integer 'for IF statement to avoid duplicate bay additions
        Dim addit As Boolean
        addit = True
        ' A bay is added only if no row's first column already holds the same text, compared
        ' exactly, so each bay appears at most once.
        For I = 0 To Label_Output.Items.Count - 1
            If Bay_List.Text = Label_Output.Items(I).Text Then
                addit = False
            End If
        Next
        If addit = True Then
            Dim OItem As ListViewItem
            OItem = Label_Output.Items.Add(Bay_List.Text)
            OItem.SubItems.Add(Label_Style_List.Text)
        End If
    End Sub
	Private Sub CommandButton16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton16.Click
		Try
			Dim I As Integer
			For I = 0 To Label_Output.Items.Count - 1
                If Label_Output.Items(I).Selected = True Then
                    Label_Output.Items.Remove(Label_Output.Items(I))
                    I = I - 1
                End If
            Next
        Catch ex As System.Exception
        End Try
    End Sub
	Private Sub CommandButton17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton17.Click
		Try
			' Any error from Apply_Labels is shown to the user in a message box.
			Apply_Labels()
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub
	Private Sub CommandButton21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton21.Click
        ' A disposed form cannot be shown again, so a new instance replaces it.
        If frm_Create_Edit_Bay.IsDisposed Then
            frm_Create_Edit_Bay = New Create_Edit_Bay
        End If
        Open_Settings_File()
        ' Shown modelessly through AutoCAD, so the drawing stays usable while the bay editor is
        ' open.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Create_Edit_Bay)
	End Sub
End Class
