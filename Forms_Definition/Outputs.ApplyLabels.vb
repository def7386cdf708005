Option Strict Off
Option Explicit On
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.Interop.Common
Imports System
Imports Autodesk.AutoCAD.Interop

Partial Public Class Outputs
	Inherits System.Windows.Forms.Form

	Public Sub Apply_Labels()
		'This is the main procedure that creates and applies the labels for each bay.
		Dim AcadApp As Autodesk.AutoCAD.Interop.AcadApplication
		
		Dim AeccApp As Object 
		Dim AeccDb As Object
		Dim AeccDoc As Object
		Dim FL As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
		Dim PP As Autodesk.AECC.Interop.Land.AeccPointGroup
		Dim PPs As Autodesk.AECC.Interop.Land.AeccPointGroups
		Dim LP As String
		Dim intIGnore As Integer
		Dim DefStyle As Integer
		Dim i, X As Integer
		Dim k As Integer

		AcadApp = ThisDrawing.Application
		'UPGRADE_WARNING: Couldn't resolve default property of object AcadApp.GetInterfaceObject(...). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		AeccApp = AcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
		
		If AeccApp Is Nothing Then
			MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
			Exit Sub
		End If
		
		'Get AeccDatabase object from AeccApplication
		AeccDoc = AeccApp.ActiveDocument
		AeccDb = AeccDoc.Database
		PPs = AeccDoc.Pointgroups
		
		'Set levels and layer paths.  Requires registry permissions.
		Call Set_Paths_Registry()
		
		
		'Open the program settings
		Call Open_Global_Settings()
		
		'Check for settings files
		Call Open_Settings_File()
		Call Save_Settings_File()
		
		'Open the label, table and arrow styles
		Call Open_Label_Styles()
		Call Open_Table_Styles()
		Call Open_Bay_Arrow_Styles()
		
		Call Open_Settings_File()
		Open_Settings_File()
		
		Save_Settings_File()
		
		Open_Settings_File()
		
		
		'first query the feature lines list to identify the bays
		For X = 0 To Label_Output.Items.Count - 1
			
			' The second column holds the label style name. All 123 slots are scanned, so the last
			' matching slot wins. With no match, the bay is skipped.
			DefStyle = -1
			For i = 0 To 122
				If Label_Output.Items.Item(X).SubItems(1).Text = LForm_Label_Styles(i).LS_Name Then
					DefStyle = i
				End If
			Next i
			If DefStyle = -1 Then
				ThisDrawing.Utility.Prompt("No label style found for bay " & Label_Output.Items.Item(X).Text & vbCrLf)
				Continue For
			End If
			
			Me.Text = "Applying Labels for Bay " & CStr(X + 1) & " of " & CStr(Label_Output.Items.Count)
			ThisDrawing.Utility.Prompt("Applying Labels for Bay " & CStr(X + 1) & " of " & CStr(Label_Output.Items.Count) & vbCrLf)
			Dim n As Integer
			Dim VL_Found As Boolean = False
			Dim MySites As Autodesk.AECC.Interop.Land.AeccSites = AeccDoc.Sites 
			Dim AS1 As Autodesk.AECC.Interop.Land.AeccSite 
			
			' Sites are searched only until one holds a feature line named by the bay's first
			' column. FeatureLines.Item throws when the name is absent, and that is caught as "not
			' in this site".
			For n = 0 To MySites.Count - 1

				AS1 = MySites.Item(n)
				intIGnore = 0
				If VL_Found = False Then
					Try
						Forms_Definition.frm_Grade_Feature_Line.oFeature = AS1.FeatureLines.Item(Label_Output.Items.Item(X).Text)
					Catch ex As Exception
						intIGnore = 1
					End Try

					If intIGnore = 0 Then
						VL_Found = True
					End If
				End If


			Next n
			' If no site held the feature line, oFeature still holds whatever was set before.
			Forms_Definition.frm_Grade_Feature_Line.Load_Bay(Label_Output.Items.Item(X).Text)

			' The natural surface is taken from the grading form's Natural_Surface text.
			Forms_Definition.frm_Grade_Feature_Line.Calculate_Volumes(Label_Output.Items.Item(X).Text, (Forms_Definition.frm_Grade_Feature_Line.Natural_Surface.Text))
			'Create the label and add to drawing
			If UsePG.CheckState = CheckState.Checked Then
				PP = PPs.Item(Point_Group_List.Text)
				Forms_Definition.frm_Grade_Feature_Line.Label_Bay_PG(DefStyle, PP, True)
			Else
				Forms_Definition.frm_Create_Edit_Bay.Generate_Labels(Label_Output.Items.Item(X).Text, DefStyle, False, False, True)
			End If
			
		Next X
		
		Me.Text = "Outputs"
		
		
		
	End Sub

	Private Sub CommandButton22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton22.Click
		'Deletes the current label style
		
		Dim myreply As String
		Dim bCanDelete As Boolean = True
		
		Dim i As Integer
		
		myreply = CStr(MsgBox("Are you sure you want to delete the style " & Object_List.Text & "?", MsgBoxStyle.YesNo))
		If CDbl(myreply) = MsgBoxResult.Yes Then
			Dim [nothing] As Object
			For i = 0 To 122
				' bCanDelete stops the loop after the first slot whose name matches, so only that
				' slot's name is blanked.
				If (Object_List.Text = LForm_Label_Styles(i).LS_Name) And bCanDelete = True Then
					Object_List.Text = ""
					LForm_Label_Styles(i).LS_Name = ""
					bCanDelete = False
				End If
			Next i
			Call Save_Label_Styles()
			[nothing] = Load_Output_Form()
		End If
	End Sub

	Private Sub CommandButton28_Click()
		'Renames a table style
		Dim i As Integer
		Dim Checked As Boolean = True
		Dim MyNewName As String
		Dim [nothing] As Object
		Dim Result_1 As Object
		MyNewName = InputBox("Enter new name for style.")
		' Only the first matching slot is renamed. A cancelled InputBox gives an empty string, and
		' that is stored as the name.
		For i = 0 To 122
			If (Result_1.Text = LForm_Table_Styles(i).Table_Name) And Checked = True Then
				Result_1.Text = ""
				LForm_Table_Styles(i).Table_Name = MyNewName
				Checked = False
			End If
		Next i
		Call Save_Table_Styles()
		[nothing] = Load_Output_Form()

	End Sub

	Private Sub CommandButton29_Click() Handles CommandButton29.Click
	End Sub
End Class
