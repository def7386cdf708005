' Builds an AutoCAD table of per-bay results from the Outputs form and fills its label lists. The
' table button reloads and saves the settings and hides the form so a point can be picked. It then
' finds the chosen table style and counts its columns. For each listed bay it reruns the grade
' feature line form and its volume calculation and writes the results into a table row and, as
' comma-joined text, to file number 4. Columns marked Total or Average are summed along the way
' and written into an extra last row.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Imports System.Windows.Forms
Imports Autodesk
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.ApplicationServices


Partial Public Class Outputs
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Removes the selected entry by its index; On Error Resume Next makes a missing selection do
	''' nothing instead of raising.
	''' </summary>
	Private Sub CommandButton33_Click()
		'Remove Item from list box.

		On Error Resume Next

		Dim Label_List As Object
		Label_List.ListItems.Remove(Label_List.SelectedItem.Index)

	End Sub


	Private Sub CommandButton34_Click()

		Open_Global_Settings()
		Open_Settings_File()
		Save_Settings_File()

		' Indexed by the 1-based column number LB_Col, so slot 0 is unused and columns 1 to 50 can
		' hold running sums.
		Dim Bay_Total (50) As Double
		Dim Bay_Average (50) As Double

		Dim Line_Text, Line_Text2 As String
		Dim Bay_Max_Elevation, Bay_Min_Elevation As Double

		Dim Have_Pitches As Boolean = False


		On Error Resume Next

		Dim Grade_Label_TO_ALL_BAYS As Object
		If Grade_Label_TO_ALL_BAYS.Value = True Then
		End If
		' Hidden so the point can be picked in the drawing, and shown again modeless after a table
		' is made or the pick fails.
		Me.Hide()

		Dim ip As Object
		Err.Clear()
		' With On Error Resume Next active, a cancelled or failed pick sets Err.Number instead of
		' throwing, and the next test catches that.
		ip = ThisDrawing.Utility.GetPoint(, "Pick a point to position table...")
		If Err.Number Then
			Err.Clear()
			MsgBox("No Point Selected.", MsgBoxStyle.OkOnly, "Site_Leveller")
			Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(Me)
		Else

			Dim Table_Type As Integer
			Dim COL_Row, COL_Col As Integer
			Dim Table_Style_List As Object

			' Scans all 123 style slots, and the last one whose Table_Name equals the selected
			' text wins; if none matches, Table_Type stays 0.
			For COL_Row = 0 To 122
				If Table_Style_List.Text = LForm_Table_Styles(COL_Row).Table_Name Then
					Table_Type = COL_Row
				End If
			Next

			Dim LB_Row, LB_Col As Integer
			Dim Columns As Integer

			' Columns counts the slots with a non-empty Variable. Later loops read COL_Entries
			' from 0 to Columns-1, so the filled slots are assumed to come first.
			For LB_Row = 0 To 40

				Line_Text2 = ""

				If LForm_Table_Styles(Table_Type).COL_Entries(LB_Row).Variable = "" Then
				Else
					Columns = Columns + 1
				End If

				If LForm_Table_Styles(Table_Type).COL_Entries(LB_Row).Extra_Row = "Total" Or LForm_Table_Styles(Table_Type).COL_Entries(LB_Row).Extra_Row = "Average" Then
					Have_Pitches = True
				End If


			Next

			Dim Bay_Listview As Object
			Dim Table_One As AcadTable
			If Have_Pitches = True Then
				' Row 0 holds the title, row 1 the headings and rows 2 to Count+1 the bays, plus a
				' summary row when any column totals or averages. For example, 5 bays with a Total
				' column give 8 rows.
				Table_One = ThisDrawing.ModelSpace.AddTable(ip, Bay_Listview.ListItems.Count + 3, Columns, 10, 50)
			Else
				Table_One = ThisDrawing.ModelSpace.AddTable(ip, Bay_Listview.ListItems.Count + 2, Columns, 10, 50)
			End If

			Table_One.Layer = Global_Settings.Table_Layers

			Table_One.SetAlignment(AcRowType.acDataRow, AcCellAlignment.acMiddleLeft)
			Table_One.SetText(0, 0, LForm_Table_Styles(Table_Type).Table_Title)

			Dim Col_Heading As String

			'Write Column Titles and set column widths
			For LB_Row = 0 To Columns - 1
				Col_Heading = LForm_Table_Styles(Table_Type).COL_Entries(LB_Row).COL_Heading
				Table_One.SetText(1, LB_Row, LForm_Table_Styles(Table_Type).COL_Entries(LB_Row).COL_Heading)
				Table_One.SetColumnWidth(LB_Row, LForm_Table_Styles(Table_Type).COL_Entries(LB_Row).Width)
			Next

			Dim Table_ROW As Integer

			' Starts at 1 and is raised before each bay, so the first bay lands on row 2, under
			' the headings.
			Table_ROW = 1
			Dim BAY_NUM As Object
			For LB_Row = 1 To Bay_Listview.ListItems.Count

				Table_ROW = Table_ROW + 1

				' The bay name is passed through Temp3 before the grade run. Every column below
				' reads Bays(1), so each row relies on these calls leaving the current bay's
				' figures there.
				frm_Grade_Feature_Line.Temp3.Text = Bay_Listview.ListItems.Item(LB_Row).Text
				Open_Settings_File()
				Save_Settings_File()
				Open_Settings_File()
				frm_Grade_Feature_Line.ACT_Grade_FL_Form()

				Open_Settings_File()
				Save_Settings_File()
				Open_Settings_File()

				Dim Test_Text As String

				Test_Text = frm_Grade_Feature_Line.Natural_Surface.Text

				frm_Grade_Feature_Line.Calculate_Volumes(Bay_Listview.ListItems.Item(LB_Row).Text, Test_Text)

				For LB_Col = 1 To Columns
					' A column whose Variable matches none of the names below keeps this default
					' value.
					Line_Text = BAY_NUM

					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Number" Then
						Line_Text = CStr(LB_Row)
					End If

					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Bay Name" Then
						Line_Text = Bay_Listview.ListItems.Item(LB_Row).Text
					End If

					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Maximum Elevation" Then
						Line_Text = Bays(1).Max_Elevation
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Minimum Elevation" Then
						Line_Text = Bays(1).Min_Elevation
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Natural Surface" Then
						Line_Text = Bays(1).Natural_Surface
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Total Points" Then
						Line_Text = Bays(1).Total_Points
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Total Cut/HA (VOL)" Then
						Line_Text = Bays(1).Total_CutHA
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Standard Total Cut/HA (VOL)" Then
						Line_Text = Bays(1).CutHA
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Total Ha" Then
						Line_Text = Bays(1).Total_ACRE
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Haulage Distance" Then
						Line_Text = Bays(1).Haulage_DIST
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Standard Cut (VOL)" Then
						Line_Text = Bays(1).Total_SC
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Standard Fill (VOL)" Then
						Line_Text = Bays(1).Total_SF
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Existing Topsoil Removed (VOL)" Then
						Line_Text = Bays(1).Total_TC
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Total Reinstated Topsoil (VOL)" Then
						Line_Text = Bays(1).Total_RT
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Subgrade Cut (VOL)" Then
						Line_Text = Bays(1).Total_NC
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Reinstated Topsoil (in Cut) (VOL)" Then
						Line_Text = Bays(1).Total_TTC
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Reinstated Topsoil (in Fill) (VOL)" Then
						Line_Text = Bays(1).Total_TTF
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Total Cut (VOL)" Then
						Line_Text = Bays(1).Total_Cut
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Total Fill (VOL)" Then
						Line_Text = Bays(1).Total_Fill
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Grade %" Then
						' The stored grade is shown with its sign reversed.
						Line_Text = -Bays(1).aGrade
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Import Export" Then
						' A positive value is labelled Export, and zero or a negative value is
						' shown as its absolute value with Import, so -120 becomes "120
						' (Import)".
						If Bays(1).Import_Export > 0.0 Then
							Line_Text = CStr(Bays(1).Import_Export) & "   (Export)"
						Else
							Line_Text = CStr(Math.Abs(Bays(1).Import_Export)) & "   (Import)"
						End If
					End If
					If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Variable = "Slope 1:" Then
						' Slope is -100 divided by aGrade, so a grade of -2 gives 50. A zero grade
						' shows 0 rather than dividing by zero.
						If Bays(1).aGrade = 0.0 Then
							Line_Text = CStr(0)
						Else
							Line_Text = CStr(-1.0 / Bays(1).aGrade * 100.0)
						End If
					End If

					' Sums the unrounded value before formatting, so totals are not affected by
					' each cell's decimal places.
					If IsNumeric(Line_Text) Then
						If LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Extra_Row = "Total" Or LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Extra_Row = "Average" Then
							Bay_Total(LB_Col) = Bay_Total(LB_Col) + CDbl(Line_Text)
						End If
					End If
					' Empty text becomes "zzz", which is not numeric, so it skips number
					' formatting and only gets the suffix.
					If Line_Text = "" Then
						Line_Text = "zzz"
					End If
					If IsNumeric(Line_Text) Then
						' Rounds to the column's DP decimal places with digit grouping; for
						' example, 1234.567 with DP 1 gives "1,234.6".
						Line_Text = FormatNumber(Line_Text, LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).DP)
					Else
					End If

					Line_Text = Line_Text & " " & LForm_Table_Styles(Table_Type).COL_Entries(LB_Col - 1).Suffix
					Line_Text2 = Line_Text2 & Line_Text & ","
					Table_One.SetText(Table_ROW, LB_Col - 1, Line_Text)

				Next LB_Col
				' This procedure does not open file number 4. It writes each row's text there and
				' closes the file once the table is finished.
				WriteLine(4, Line_Text2)

			Next LB_Row


			' Fills the summary row at Count+2. Average divides the column sum by the number of
			' bays, so sums of 300 over 4 bays show 75.
			For LB_Row = 1 To Columns
				If LForm_Table_Styles(Table_Type).COL_Entries(LB_Row - 1).Extra_Row = "Total" Then
					Line_Text = FormatNumber(Bay_Total(LB_Row), LForm_Table_Styles(Table_Type).COL_Entries(LB_Row - 1).DP) & " " & LForm_Table_Styles(Table_Type).COL_Entries(LB_Row - 1).Suffix
					Table_One.SetText(Bay_Listview.ListItems.Count + 2, LB_Row - 1, Line_Text)
				End If

				If LForm_Table_Styles(Table_Type).COL_Entries(LB_Row - 1).Extra_Row = "Average" Then
					Line_Text = FormatNumber(Bay_Total(LB_Row) / Bay_Listview.ListItems.Count, LForm_Table_Styles(Table_Type).COL_Entries(LB_Row - 1).DP) & " " & LForm_Table_Styles(Table_Type).COL_Entries(LB_Row - 1).Suffix
					Table_One.SetText(Bay_Listview.ListItems.Count + 2, LB_Row - 1, Line_Text)
				End If
			Next LB_Row

			' The AutoCAD style and centred alignment are applied after filling, replacing the
			' middle-left data alignment set earlier.
			Table_One.StyleName = LForm_Table_Styles(Table_Type).ACAD_Style
			Table_One.SetAlignment(AcRowType.acDataRow, AcCellAlignment.acMiddleCenter)

			Table_One.Update()
			''''RECOMPUTE TABLE
			ThisDrawing.Regen(AcRegenType.acActiveViewport)

			FileClose(4)

			' The form comes back as a modeless dialog, as it does in the failed-pick branch.
			Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(Me)
		End If

	End Sub


	Private Sub CommandButton41_Click()

	End Sub

	''' <summary>
	''' Rebuilds Label_Output from scratch with one item per Bay_List entry. Each item takes the
	''' currently selected label style as its subitem, so every bay starts with the same style.
	''' </summary>
	Public Sub Add_All_Bay_For_Labels()

		Dim ColorIdx, NewItemIDX As Integer
		Dim ItemX As System.Windows.Forms.ListViewItem
		Dim Version As String

		Label_Output.Items.Clear()

		For ColorIdx = 0 To Bay_List.Items.Count - 1
			ItemX = Label_Output.Items.Add(Bay_List.Items.Item(ColorIdx).ToString)
			ItemX.SubItems.Add(Label_Style_List.Text)

		Next ColorIdx

	End Sub

	Private Sub CommandButton35_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton35.Click

		Add_All_Bay_For_Labels()

	End Sub


	Private Sub CommandButton36_Click()

		Dim Bay_Names, Label_Items As Object
		Dim LB_Row As Integer

		' Clears the list first, so repeated clicks do not duplicate entries.
		Label_Items.ListItems.Clear()

		For LB_Row = 0 To Bay_Names.ListCount - 1
			' Passes the current count plus one as the position, so names are appended in the
			' order of Bay_Names.
			Label_Items.ListItems.Add(Label_Items.ListItems.Count + 1, , Bay_Names.List(LB_Row))
		Next LB_Row

	End Sub

End Class
