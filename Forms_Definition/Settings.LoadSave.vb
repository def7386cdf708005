' Moves settings between the form's controls and the shared Global_Settings record, and edits
' named lists of alternate grades. Init_Settings first fills the combo boxes from the active
' drawing: surface styles from the Civil application object, then blocks, text styles, layers and
' linetypes, plus label and bay arrow style names read into the LForm arrays. Only after that does
' it copy each stored setting into its control, so the stored values replace the defaults picked
' while filling. The OK handler reverses this and writes every control back before
' Save_Global_Settings persists it. The alternate grade buttons edit a list box and store it in
' the aAlternate_Grades slot whose index matches the name's position in aGrade_List, then save and
' reload.
Partial Class Settings
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Copies every control back into Global_Settings, which is the reverse of the load block in
	''' Init_Settings. Text boxes and combos give their Text, and check boxes give their CheckState
	''' value. All assignments must finish before Save_Global_Settings runs, or the file would keep
	''' the old values.
	''' </summary>
	Private Sub CommandButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton5.Click
		Global_Settings.ESR = ESR.Text
		Global_Settings.GSR = GSR.Text
		Global_Settings.GS = GS.Text
		Global_Settings.Min_Grade = Min_Grade.Text
		Global_Settings.Pick_Tolerance = Pick_Tolerance.Text
		' CheckState is stored as its enum number (Unchecked 0, Checked 1, Indeterminate 2).
		' Init_Settings tests it with If, so any non-zero value, Indeterminate included, loads
		' back as checked.
		Global_Settings.VCS = VCS.CheckState
		Global_Settings.Bay_Labels = Bay_Labels.CheckState
		Global_Settings.Bay_Arrow = Bay_Arrow.CheckState
		Global_Settings.CF_Centroid = CF_Centroid.CheckState
		Global_Settings.Bay_Elevations = Bay_Elevations.CheckState
		Global_Settings.BL_Style = BL_Style.Text
		Global_Settings.BA_Arrow = BA_Arrow.Text
		Global_Settings.BE_Style = BE_Style.Text
		Global_Settings.GMA = GMA.Text
		Global_Settings.Design_Surface_Styles = Design_Surface_Styles.Text
		Global_Settings.Volume_Surface_Styles = Volume_Surface_Styles.Text
		Global_Settings.Final_Surface_Styles = Final_Surface_Styles.Text
		Global_Settings.R1_Min = R1_Min.Text
		Global_Settings.R1_Max = R1_Max.Text
		Global_Settings.R2_Min = R2_Min.Text
		Global_Settings.R2_Max = R2_Max.Text
		Global_Settings.Cut_Block = Cut_Block.Text
		Global_Settings.Fill_Block = Fill_Block.Text
		Global_Settings.Display_Grid = Display_Grid.CheckState
		' The grid layer and linetype settings come from the GD_ controls even though the fields
		' are named DG_. Any rename must keep this pairing on both the save and the load side.
		Global_Settings.DG_Layer = GD_Layer.Text
		Global_Settings.DG_Linetype = GD_Linetype.Text
		Global_Settings.Table_Layers = Table_Layers.Text
		Global_Settings.Bay_Arrow_Layers = Bay_Arrow_Layers.Text
		Global_Settings.Bay_Z_Layers = Bay_Z_Layers.Text
		Global_Settings.Cut_Fill_Layers = Cut_Fill_Layers.Text
		Global_Settings.aBalanced = aBalanced.Text
		Global_Settings.Extra_Labels = aExtra_Labels.CheckState
		Global_Settings.Decimal_Places = Decimal_Places.Text
		Global_Settings.ExtraLabel_Style = ExtraLabel_Style.Text
		Global_Settings.Extra_Label_F1 = Extra_Label_F1.Text
		Global_Settings.Extra_Label_F2 = Extra_Label_F2.Text
		Global_Settings.aMaxMin_Labels = aMaxMin_Labels.CheckState
		Global_Settings.MaxMin_Block = MaxMin_Block.Text
		Global_Settings.MaxMin_Block2 = MaxMin_Block2.Text
		Global_Settings.MaxMin_Block3 = MaxMin_Block3.Text
		Global_Settings.MaxMin_Block4 = MaxMin_Block4.Text
		Global_Settings.MaxMin_Factor = MaxMin_Factor.Text
		Global_Settings.STR_1 = STR_1.Text
		Global_Settings.STR_2 = STR_2.Text
		Global_Settings.STR_3 = STR_3.Text
		Global_Settings.STR_4 = STR_4.Text
		Global_Settings.STR_5 = STR_5.Text
		Global_Settings.STR_6 = STR_6.Text
		Global_Settings.STR_7 = STR_7.Text
		Global_Settings.STR_8 = STR_8.Text
		Global_Settings.aBayText = aBayText.CheckState
		Global_Settings.BText_Style = BText_Style.Text
		' The text height is taken from the BTextSize box, not from a control named after the
		' field.
		Global_Settings.BText_Height = BTextSize.Text
		Global_Settings.aExtra_Label_Pos = Extra_Label_Pos.Text
		Global_Settings.Min_Layer = MINEL_Layer.Text
		Global_Settings.Max_Layer = MAXEL_Layer.Text
		Global_Settings.BDY_Layer = BDY_Layer.Text

		' Saving comes before Close, so the values are on disk by the time the form goes away.
		Save_Global_Settings()
		Me.Close()
	End Sub
	Private Sub CommandButton6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton6.Click
	End Sub
	Private Sub CommandButton7_Click()
	End Sub
	''' <summary>
	''' Adds the typed name only when no list entry has exactly the same string. The loop goes
	''' through the whole list and never exits early; one match is enough to block the add.
	''' </summary>
	Private Sub CommandButton60_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton60.Click
		'add the alternate grade name to the list box
		Dim aValid As Boolean = True
		Dim a_loop As Short

		' With an empty list the range 0 To -1 runs no iterations, so aValid stays True and the
		' first name is always added.
		For a_loop = 0 To Alternate_Grades_List.Items.Count - 1
			If Alternate_Grades_List.Items(a_loop).ToString() = Alternate_Grade.Text Then
				aValid = False
			End If
		Next
		If (aValid) Then
			Alternate_Grades_List.Items.Add(Alternate_Grade.Text)
		End If
	End Sub
	''' <summary>
	''' Stores the current alternate grade list under the name typed in aGrade_List. A name already
	''' in that combo prompts for confirmation. Yes overwrites that entry's slot, and No leaves the
	''' sub with nothing saved. A new name is appended to the combo and to the matching
	''' aAlternate_Grades slot. The combo order and the array order must stay aligned, because the
	''' index of one is used as the slot of the other.
	''' </summary>
	Private Sub CommandButton61_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton61.Click
		Dim aReplace As Boolean = False
		Dim aDelete As Short
		Dim aLoop As Short
		Dim sResponse As String
		For aLoop = 0 To aGrade_List.Items.Count - 1
			' The combo's typed text is compared with each item. The matching index is kept in
			' aDelete as the slot to overwrite.
			If (aGrade_List.Text = aGrade_List.Items(aLoop)) Then
				sResponse = MsgBox("Are you sure you want to replace Alternate Grade List: " & aGrade_List.Text & " ?", MsgBoxStyle.YesNo)
				' Answering No cancels the save.
				If sResponse = MsgBoxResult.Yes Then
					aReplace = True
					aDelete = aLoop
				Else
					Exit Sub
				End If
			End If
		Next aLoop
		If aReplace = False Then
			aGrade_List.Items.Add(aGrade_List.Text)  'then add the alternate grade name to the array
			' After Add, Count - 1 is the new item's index. For example, with three names already
			' listed, the fourth name gets index 3 and is written into aAlternate_Grades(3).
			aAlternate_Grades(aGrade_List.Items.Count - 1).aName = aGrade_List.Text
			For aLoop = 0 To Alternate_Grades_List.Items.Count - 1
				' Grades are copied by position, so list entry n becomes aGrades(n) of the new
				' slot.
				aAlternate_Grades(aGrade_List.Items.Count - 1).aGrades(aLoop) = Alternate_Grades_List.Items(aLoop)
			Next aLoop
		Else
			' aDelete is the combo position of the matching name, so the entry is overwritten in
			' place rather than appended. Its old grades are blanked first, so a shorter list
			' keeps none of them.
			aAlternate_Grades(aDelete).aName = aGrade_List.Text
			' Slots 0 through 18 are blanked, which is 19 grade positions. A list with more than
			' 19 entries would index past this range in the copy below.
			For aLoop = 0 To 18
				aAlternate_Grades(aDelete).aGrades(aLoop) = ""
			Next
			For aLoop = 0 To Alternate_Grades_List.Items.Count - 1
				aAlternate_Grades(aDelete).aGrades(aLoop) = Alternate_Grades_List.Items(aLoop)
			Next
		End If

		' Saving and then calling Open_Global_Settings reloads the stored settings, so the form
		' shows the data as it was persisted.
		Save_Global_Settings()

		Open_Global_Settings()

		Exit Sub

	End Sub
	''' <summary>
	''' Removes the selected entry from the working list. Under On Error Resume Next, any error
	''' raised by the removal is ignored and the list is left as it was.
	''' </summary>
	Private Sub CommandButton62_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton62.Click
		'delete the alterante grades from the list box
		On Error Resume Next
		Alternate_Grades_List.Items.Remove(Alternate_Grades_List.SelectedItem)
	End Sub
	Private Sub UserForm_Activate()
	End Sub
	Private Sub UserForm_Click()
	End Sub
	''' <summary>
	''' Nothing else happens until the Civil application object is obtained. GetInterfaceObject may
	''' either return Nothing or throw. Both cases show a message and leave before any combo is
	''' filled, so the form then holds only what Settings_Load put there.
	''' </summary>
	Function Init_Settings()
		Dim Acad As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
		Dim Style_Loop, i_loop As Short
		Dim esus_Surface_Styles As Object
		Dim dormelia_Blocks As Autodesk.AutoCAD.Interop.Common.AcadBlocks
		Dim csb_Block As Autodesk.AutoCAD.Interop.Common.AcadBlock
		Dim oCivilApp, oCivilDoc, oCivilDb As Object
		Dim a_Layer As Autodesk.AutoCAD.Interop.Common.AcadLayer
		Dim acad_Layers As Autodesk.AutoCAD.Interop.Common.AcadLayers
		Dim a_Linetype As Autodesk.AutoCAD.Interop.Common.AcadLineType
		Dim acad_Linetypes As Autodesk.AutoCAD.Interop.Common.AcadLineTypes

		Dim a_Textstyle As Autodesk.AutoCAD.Interop.Common.AcadTextStyle
		Dim acad_Textstyles As Autodesk.AutoCAD.Interop.Common.AcadTextStyles

		Try
			oCivilApp = Acad.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
			If oCivilApp Is Nothing Then
				MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
				Exit Function
			End If
		Catch ex As Exception
			MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit. Message: " & ex.Message & " Inner: " & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""))
			Exit Function
		End Try

		' ActiveDocument supplies the SurfaceStyles collection used below. The database object is
		' fetched but not read again in this method.
		oCivilDoc = oCivilApp.ActiveDocument
		oCivilDb = oCivilDoc.Database

		'fill with surface style names
		For Style_Loop = 0 To oCivilDoc.SurfaceStyles.Count - 1
			' The first surface style becomes the default text of all three surface combos. The
			' saved values assigned later replace it.
			If Style_Loop = 0 Then
				Design_Surface_Styles.Text = oCivilDoc.SurfaceStyles.Item(Style_Loop).Name
				Volume_Surface_Styles.Text = oCivilDoc.SurfaceStyles.Item(Style_Loop).Name
				Final_Surface_Styles.Text = oCivilDoc.SurfaceStyles.Item(Style_Loop).Name
			End If
			Design_Surface_Styles.Items.Add(oCivilDoc.SurfaceStyles.Item(Style_Loop).Name)
			Volume_Surface_Styles.Items.Add(oCivilDoc.SurfaceStyles.Item(Style_Loop).Name)
			Final_Surface_Styles.Items.Add(oCivilDoc.SurfaceStyles.Item(Style_Loop).Name)
		Next Style_Loop

		'Fill with Bay Blocks
		Dim susbparam As Short

		dormelia_Blocks = ThisDrawing.Blocks
		ExtraLabel_Style.Items.Clear()
		' Each pass also sets Text to the current block name, so after the loop each block combo
		' shows the last block. The saved values assigned further down overwrite this.
		For i_loop = 0 To dormelia_Blocks.Count - 1
			Cut_Block.Items.Add(dormelia_Blocks.Item(i_loop).Name)
			Cut_Block.Text = dormelia_Blocks.Item(i_loop).Name
			Fill_Block.Items.Add(dormelia_Blocks.Item(i_loop).Name)
			Fill_Block.Text = dormelia_Blocks.Item(i_loop).Name
			MaxMin_Block.Items.Add(dormelia_Blocks.Item(i_loop).Name)
			MaxMin_Block.Text = dormelia_Blocks.Item(i_loop).Name
			MaxMin_Block2.Items.Add(dormelia_Blocks.Item(i_loop).Name)
			MaxMin_Block2.Text = dormelia_Blocks.Item(i_loop).Name
			MaxMin_Block3.Items.Add(dormelia_Blocks.Item(i_loop).Name)
			MaxMin_Block3.Text = dormelia_Blocks.Item(i_loop).Name
			MaxMin_Block4.Items.Add(dormelia_Blocks.Item(i_loop).Name)
			MaxMin_Block4.Text = dormelia_Blocks.Item(i_loop).Name
		Next i_loop

		'Fill with Label Styles - fill all combo boxes
		Open_Label_Styles()

		'Fill with Table Styles
		Open_Table_Styles()

		'Fill with Bay Arrows
		Open_Bay_Arrow_Styles()

		' The label style array is scanned over a fixed 123 slots (0 to 122), and empty names are
		' skipped. A default text is set only from slot 0. If slot 0 is empty, no default comes
		' from this loop and the saved value below supplies the text.
		For i_loop = 0 To 122
			If LForm_Label_Styles(i_loop).LS_Name <> "" Then
				BL_Style.Items.Add(LForm_Label_Styles(i_loop).LS_Name)
				ExtraLabel_Style.Items.Add(LForm_Label_Styles(i_loop).LS_Name)
				If i_loop = 0 Then
					BL_Style.Text = LForm_Label_Styles(i_loop).LS_Name
					ExtraLabel_Style.Text = LForm_Label_Styles(i_loop).LS_Name
				End If
			End If
		Next i_loop

		' The same fixed 123-slot scan fills the bay arrow combo from the array that
		' Open_Bay_Arrow_Styles loaded.
		For i_loop = 0 To 122
			If LForm_Bay_Arrow_Styles(i_loop).Bay_Arrow_Name <> "" Then
				BA_Arrow.Items.Add(LForm_Bay_Arrow_Styles(i_loop).Bay_Arrow_Name)
				If i_loop = 0 Then BA_Arrow.Text = LForm_Bay_Arrow_Styles(i_loop).Bay_Arrow_Name
			End If
		Next i_loop

		'fill with text styles
		Dim sTextStyle_Loop As Short
		acad_Textstyles = ThisDrawing.TextStyles
		' The first text style is the default for both text style combos before the list is
		' filled. This reads Item(0) directly, so the drawing needs at least one text style.
		BE_Style.Text = acad_Textstyles.Item(0).Name
		BText_Style.Text = acad_Textstyles.Item(0).Name
		For sTextStyle_Loop = 0 To acad_Textstyles.Count - 1
			a_Textstyle = acad_Textstyles.Item(sTextStyle_Loop)
			BE_Style.Items.Add(a_Textstyle.Name)
			BText_Style.Items.Add(a_Textstyle.Name)
		Next sTextStyle_Loop

		' These three layer combos are cleared here. The other layer and linetype combos are
		' cleared in Settings_Load instead.
		MINEL_Layer.Items.Clear()
		MAXEL_Layer.Items.Clear()
		BDY_Layer.Items.Clear()
		'Fill with layers
		Dim sLayer_Loop As Short
		acad_Layers = ThisDrawing.Layers
		For sLayer_Loop = 0 To acad_Layers.Count - 1
			a_Layer = acad_Layers.Item(sLayer_Loop)
			GD_Layer.Items.Add(a_Layer.Name)
			Table_Layers.Items.Add(a_Layer.Name)
			Bay_Arrow_Layers.Items.Add(a_Layer.Name)
			Bay_Z_Layers.Items.Add(a_Layer.Name)
			Cut_Fill_Layers.Items.Add(a_Layer.Name)
			MINEL_Layer.Items.Add(a_Layer.Name)
			MAXEL_Layer.Items.Add(a_Layer.Name)
			BDY_Layer.Items.Add(a_Layer.Name)
		Next sLayer_Loop

		'Fill with Linetypes
		Dim sLinetype_Loop As Short
		acad_Linetypes = ThisDrawing.Linetypes
		For sLinetype_Loop = 0 To acad_Linetypes.Count - 1
			a_Linetype = acad_Linetypes.Item(sLinetype_Loop)
			GD_Linetype.Items.Add(a_Linetype.Name)
		Next sLinetype_Loop

		'fill in the settings with the open settings from the global settings memory
		ESR.Text = Global_Settings.ESR
		GSR.Text = Global_Settings.GSR
		GS.Text = Global_Settings.GS
		Min_Grade.Text = Global_Settings.Min_Grade
		Pick_Tolerance.Text = Global_Settings.Pick_Tolerance
		' The stored value is tested for non-zero. For example, a saved CheckState of 1 or 2 both
		' give Checked, and 0 gives Unchecked.
		If Global_Settings.VCS Then
			VCS.CheckState = CheckState.Checked
		Else
			VCS.CheckState = CheckState.Unchecked
		End If
		' Here the stored CheckState number is converted to Boolean for Checked, where zero is
		' False and any other value is True.
		Bay_Labels.Checked = Global_Settings.Bay_Labels
		Bay_Arrow.Checked = Global_Settings.Bay_Arrow
		CF_Centroid.Checked = Global_Settings.CF_Centroid
		Bay_Elevations.Checked = Global_Settings.Bay_Elevations
		BL_Style.Text = Global_Settings.BL_Style
		BA_Arrow.Text = Global_Settings.BA_Arrow
		BE_Style.Text = Global_Settings.BE_Style
		GMA.Text = Global_Settings.GMA
		Design_Surface_Styles.Text = Global_Settings.Design_Surface_Styles
		Volume_Surface_Styles.Text = Global_Settings.Volume_Surface_Styles
		Final_Surface_Styles.Text = Global_Settings.Final_Surface_Styles
		R1_Min.Text = Global_Settings.R1_Min
		R1_Max.Text = Global_Settings.R1_Max
		R2_Min.Text = Global_Settings.R2_Min
		R2_Max.Text = Global_Settings.R2_Max
		Cut_Block.Text = Global_Settings.Cut_Block
		Fill_Block.Text = Global_Settings.Fill_Block
		If Global_Settings.Display_Grid Then
			Display_Grid.CheckState = CheckState.Checked
		Else
			Display_Grid.CheckState = CheckState.Unchecked
		End If
		GD_Layer.Text = Global_Settings.DG_Layer
		GD_Linetype.Text = Global_Settings.DG_Linetype
		Table_Layers.Text = Global_Settings.Table_Layers
		Bay_Arrow_Layers.Text = Global_Settings.Bay_Arrow_Layers
		Bay_Z_Layers.Text = Global_Settings.Bay_Z_Layers
		Cut_Fill_Layers.Text = Global_Settings.Cut_Fill_Layers
		aBalanced.Text = Global_Settings.aBalanced
		If Global_Settings.Extra_Labels Then
			aExtra_Labels.CheckState = CheckState.Checked
		Else
			aExtra_Labels.CheckState = CheckState.Unchecked
		End If
		Decimal_Places.Text = Global_Settings.Decimal_Places
		ExtraLabel_Style.Text = Global_Settings.ExtraLabel_Style
		Extra_Label_F1.Text = Global_Settings.Extra_Label_F1
		Extra_Label_F2.Text = Global_Settings.Extra_Label_F2

		If Global_Settings.aMaxMin_Labels Then
			aMaxMin_Labels.CheckState = CheckState.Checked
		Else
			aMaxMin_Labels.CheckState = CheckState.Unchecked
		End If
		MaxMin_Block.Text = Global_Settings.MaxMin_Block
		MaxMin_Block2.Text = Global_Settings.MaxMin_Block2
		MaxMin_Block3.Text = Global_Settings.MaxMin_Block3
		MaxMin_Block4.Text = Global_Settings.MaxMin_Block4
		MaxMin_Factor.Text = Global_Settings.MaxMin_Factor
		STR_1.Text = Global_Settings.STR_1
		STR_2.Text = Global_Settings.STR_2
		STR_3.Text = Global_Settings.STR_3
		STR_4.Text = Global_Settings.STR_4
		STR_5.Text = Global_Settings.STR_5
		STR_6.Text = Global_Settings.STR_6
		STR_7.Text = Global_Settings.STR_7
		STR_8.Text = Global_Settings.STR_8
		If Global_Settings.aMaxMin_Labels Then
			aMaxMin_Labels.CheckState = CheckState.Checked
		Else
			aMaxMin_Labels.CheckState = CheckState.Unchecked
		End If
		If Global_Settings.aBayText Then
			aBayText.CheckState = CheckState.Checked
		Else
			aBayText.CheckState = CheckState.Unchecked
		End If
		BText_Style.Text = Global_Settings.BText_Style
		BTextSize.Text = Global_Settings.BText_Height
		Extra_Label_Pos.Text = Global_Settings.aExtra_Label_Pos
		MINEL_Layer.Text = Global_Settings.Min_Layer
		MAXEL_Layer.Text = Global_Settings.Max_Layer
		BDY_Layer.Text = Global_Settings.BDY_Layer

	End Function
	''' <summary>
	''' Lists are cleared before the settings are opened, so entries from an earlier fill are not
	''' repeated when items are added again.
	''' </summary>
	Private Sub Settings_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'load the settings into the form
		BL_Style.Items.Clear()
		BA_Arrow.Items.Clear()
		BE_Style.Items.Clear()
		Design_Surface_Styles.Items.Clear()
		Volume_Surface_Styles.Items.Clear()
		Final_Surface_Styles.Items.Clear()
		Cut_Block.Items.Clear()
		Fill_Block.Items.Clear()
		GD_Layer.Items.Clear()
		GD_Linetype.Items.Clear()
		Table_Layers.Items.Clear()
		Bay_Arrow_Layers.Items.Clear()
		Bay_Z_Layers.Items.Clear()
		Cut_Fill_Layers.Items.Clear()



		' Best_Fit_Type is given a single option, which is also set as its text.
		Best_Fit_Type.Items.Clear()
		Best_Fit_Type.Text = "Minimum Total Cut + Total Fill (balanced)"
		Best_Fit_Type.Items.Add("Minimum Total Cut + Total Fill (balanced)")


		Open_Global_Settings()

	End Sub
	Private Sub aGrade_List_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles aGrade_List.SelectedIndexChanged
	End Sub
	''' <summary>
	''' A modeless form that has been closed is disposed and cannot be shown again, so a new
	''' instance replaces it. Open_Settings_File runs before the dialog appears. ShowModelessDialog
	''' keeps the host application usable while the form is open.
	''' </summary>
	Private Sub CommandButton21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton21.Click
		'Open the form for creating and editing the bay blocks
		If frm_Create_Edit_Bay.IsDisposed Then frm_Create_Edit_Bay = New Create_Edit_Bay
		Open_Settings_File()
		Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Create_Edit_Bay)
	End Sub
	Private Sub Frame12_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame12.Enter
	End Sub
End Class
