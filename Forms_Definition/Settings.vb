' Defines part of an AutoCAD settings form: the controls for labels, layers, block choices and
' grade values, plus handlers for the alternate grade lists. When text is typed or picked in
' aGrade_List, the matching entry of the shared aAlternate_Grades array fills
' Alternate_Grades_List. The rename button edits that same array and then calls the save and open
' settings routines in turn. Renaming finds its entry by position in the combo box, while the
' display handler matches by name.
Imports Autodesk.AutoCAD.ApplicationServices

Partial Public Class Settings
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	''' <summary>
	''' The controls are Public and WithEvents, so the handlers' Handles clauses can bind to their
	''' events and other code can read their values.
	''' </summary>
	Public WithEvents STR_6 As System.Windows.Forms.TextBox
	Public WithEvents Label46 As System.Windows.Forms.Label
	Public WithEvents STR_5 As System.Windows.Forms.TextBox
	Public WithEvents Label47 As System.Windows.Forms.Label
	Public WithEvents STR_4 As System.Windows.Forms.TextBox
	Public WithEvents Label44 As System.Windows.Forms.Label
	Public WithEvents STR_3 As System.Windows.Forms.TextBox
	Public WithEvents Label45 As System.Windows.Forms.Label
	Public WithEvents STR_2 As System.Windows.Forms.TextBox
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents STR_1 As System.Windows.Forms.TextBox
	Public WithEvents Label38 As System.Windows.Forms.Label
	Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents MaxMin_Block As System.Windows.Forms.ComboBox
	Public WithEvents Label50 As System.Windows.Forms.Label
	Public WithEvents Label52 As System.Windows.Forms.Label
	Public WithEvents Label51 As System.Windows.Forms.Label
	Public WithEvents Extra_Label_F2 As System.Windows.Forms.TextBox
	Public WithEvents Extra_Label_F1 As System.Windows.Forms.TextBox
	Public WithEvents MaxMin_Factor As System.Windows.Forms.TextBox
	Public WithEvents Label53 As System.Windows.Forms.Label
	Public WithEvents Label56 As System.Windows.Forms.Label
	Public WithEvents MaxMin_Block4 As System.Windows.Forms.ComboBox
	Public WithEvents Label55 As System.Windows.Forms.Label
	Public WithEvents MaxMin_Block3 As System.Windows.Forms.ComboBox
	Public WithEvents Label54 As System.Windows.Forms.Label
	Public WithEvents MaxMin_Block2 As System.Windows.Forms.ComboBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents ESR As System.Windows.Forms.TextBox
	Public WithEvents GSR As System.Windows.Forms.TextBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents GS As System.Windows.Forms.TextBox
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents Best_Fit_Type As System.Windows.Forms.ComboBox
	Public WithEvents Label37 As System.Windows.Forms.Label
	Public WithEvents aBalanced As System.Windows.Forms.TextBox
	Public WithEvents Label42 As System.Windows.Forms.Label
	Public WithEvents Label43 As System.Windows.Forms.Label
	Public WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Public WithEvents Label59 As System.Windows.Forms.Label
	Public WithEvents BText_Style As System.Windows.Forms.ComboBox
	Public WithEvents aBayText As System.Windows.Forms.CheckBox
	Public WithEvents BTextSize As System.Windows.Forms.TextBox
	Public WithEvents Label57 As System.Windows.Forms.Label
	Public WithEvents Extra_Label_Pos As System.Windows.Forms.TextBox
	Public WithEvents Label58 As System.Windows.Forms.Label
	Public WithEvents MAXEL_Layer As System.Windows.Forms.ComboBox
	Public WithEvents Label60 As System.Windows.Forms.Label
	Public WithEvents Label61 As System.Windows.Forms.Label
	Public WithEvents MINEL_Layer As System.Windows.Forms.ComboBox
	Public WithEvents Label62 As System.Windows.Forms.Label
	Public WithEvents BDY_Layer As System.Windows.Forms.ComboBox
	Public WithEvents Button2 As System.Windows.Forms.Button
	Public WithEvents GroupBox5 As System.Windows.Forms.GroupBox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label26 As System.Windows.Forms.Label
	Public WithEvents GroupBox6 As System.Windows.Forms.GroupBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Min_Grade As System.Windows.Forms.TextBox
	Public WithEvents GroupBox7 As System.Windows.Forms.GroupBox
	Public WithEvents Label20 As System.Windows.Forms.Label
#End Region

	''' <summary>
	''' Each read returns the COM document object of whichever drawing is active at that moment, so
	''' the result follows the user when they switch drawings. It needs an active document to exist.
	''' </summary>
	Private ReadOnly Property ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument
		Get
			Return Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
		End Get
	End Property

	''' <summary>
	''' Rebuilds the grades shown for the list whose name equals the current combo text. Text that
	''' matches no name leaves the grade list empty.
	''' </summary>
	Private Sub aGrade_List_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles aGrade_List.TextChanged
		Dim j, i As Short
		Dim aAns As String
		Dim aArb As Boolean
		aArb = False
		Dim aCnt As Short
		Dim aTmp As String

		' The list is cleared first so that a name with no match shows nothing, rather than
		' leaving the previous list's grades on screen.
		Alternate_Grades_List.Items.Clear()

		' The loop scans all 49 slots and clears the list again on each match. If two slots share
		' a name, the later slot's grades are the ones that remain.
		For i = 0 To 48
			If aGrade_List.Text = aAlternate_Grades(i).aName Then
				Alternate_Grades_List.Items.Clear()
				For j = 0 To 18
					aTmp = aAlternate_Grades(i).aGrades(j)
					If aTmp <> "" Then
						' Not binds more loosely than =, so this keeps only values whose number is
						' nonzero. For example, the grades "0.5", "" and "0" yield only "0.5". A
						' non-numeric entry makes CDbl throw.
						If Not -CDbl(aTmp) = 0 Then
							Alternate_Grades_List.Items.Add(aTmp)
						End If
					End If
				Next j
			End If
		Next i
	End Sub


	''' <summary>
	''' Renames the alternate grade list whose name is in aGrade_List, after a yes/no confirmation.
	''' </summary>
	Private Sub CommandButton43_Click(eventSender As Object, eventArgs As EventArgs) Handles CommandButton43.Click
		Dim i, cnt As Short
		Dim aAns As String
		Dim aArb As Boolean
		aArb = False
		Dim aCnt As Integer
		Dim r, count As Short
		Dim nn As String

		' Count minus one gives the last index. With no items, the loop body never runs.
		count = aGrade_List.Items.Count - 1
		For i = 0 To count
			' A match at position i renames aAlternate_Grades(i), so the order of items in the
			' combo box must mirror the order of the array.
			If aGrade_List.Text = aGrade_List.Items(i) Then
				aAns = MsgBox("Are you sure you want to rename Alternate Grade List: " & aGrade_List.Text & " ?", MsgBoxStyle.YesNo)
				If aAns = vbYes Then
					nn = InputBox("Enter new name for Alternate Grade List: " & aGrade_List.Text & ".")
					' Whatever text the prompt returns, a blank reply included, becomes the new
					' name.
					aAlternate_Grades(i).aName = nn
				End If
			End If
		Next i
		' These calls run after the loop whether or not anything was renamed, with
		' Save_Global_Settings called before Open_Global_Settings.
		Call Save_Global_Settings()
		Call Open_Global_Settings()
	End Sub
End Class
