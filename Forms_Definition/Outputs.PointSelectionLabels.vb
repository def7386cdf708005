' A form's button handlers fill list views with level and bay names, and one handler places labels
' at points the user picks in the drawing. The labelling handler hides the form and looks up the
' label style index. It then prompts for points until the prompt throws. For each point it takes
' the bay from the first listed surface that gives an elevation there, then runs
' frm_Grade_Feature_Line and frm_Create_Edit_Bay. Data passes between them through the shared
' Calculated_Point, Temp_Bay_Points_Balance and Total_Output_Points. Bays are listed as feature
' lines in a chosen site whose same-named surface has a description starting with "B-".
Option Strict Off
Option Explicit On
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Interop

Imports Autodesk.AutoCAD
Imports cSiteLeveller = DORMELIASiteLevellerLicenseService.cSiteLeveller
Imports System.Collections.Generic
Imports System.Math
Partial Public Class Outputs
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Clears the output list, then adds one row per Level_A entry, with the entry as the item and
	''' Value.Text as its first sub-item.
	''' </summary>
	Private Sub CommandButton51_Click() 'Sign off all levels
		Dim Row As Integer
		Dim Level_A, Levels_Output, Value As Object
		Levels_Output.ListItems.Clear()
		For Row = 0 To Level_A.ListCount - 1
			
			' The key is Count+1, so with two rows present the new row gets key 3, and the next
			' line reaches that same last row through Item(Count).
			Levels_Output.ListItems.Add(Levels_Output.ListItems.Count + 1, , Level_A.List(Row))
			
			Levels_Output.ListItems.Item(Levels_Output.ListItems.Count).SubItems(1) = Value.Text
		Next 
		
	End Sub
	
	Private Sub CommandButton52_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton52.Click 'Sign off selected levels
	
	End Sub
	
	''' <summary>
	''' Labels picked points one at a time until the point prompt ends, each label using the bay
	''' surface found under the point.
	''' </summary>
	Private Sub CommandButton53_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton53.Click
		
		Dim Style_Selected_Index As Integer
		Dim elev As Double
		Dim found As Boolean = False
		Dim TheAppxui, TheDocument, tempdatabase, oSite, items As Object
		Dim Surface As Autodesk.AECC.Interop.Land.AeccSurface
		Dim Bay_Selected, Bay_Sel_String As String
		Dim counter, startpt, counter_1, counter_2, total_length As Integer
		Dim Sel_Point As POINT
		' The land application object is requested by ProgID, and Nothing ends the handler with a
		' message.
		TheAppxui = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
		If TheAppxui Is Nothing Then
			MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
			
		Else
			
			TheDocument = TheAppxui.ActiveDocument
			tempdatabase = TheDocument.Database
			Dim AeccSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
			AeccSurfaces = TheDocument.Surfaces
			
			Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
			' The form is hidden while the editor takes input, and leaving the Using block,
			' including through the GoTo below, ends the interaction.
			Using editing As EditorUserInteraction = ed.StartUserInteraction(frm_Outputs.Handle)
				
				frm_Outputs.Hide()
				' Scans style slots 0 to 122, and the last slot whose name equals
				' Global_Settings.BL_Style wins. With no match the index stays 0, and
				' Generate_Labels receives it as total_length.
				For Style_Selected_Index = 0 To 122
					If Global_Settings.BL_Style = LForm_Label_Styles(Style_Selected_Index).LS_Name Then
						total_length = Style_Selected_Index
					End If
				Next Style_Selected_Index
				' The loop has no exit condition of its own and ends only through the GoTo when
				' GetPoint throws.
				While 1
					' counter_2 starts at 0 and is raised before the prompt, so the first prompt
					' reads "Label 0".
					counter_2 = counter_2 + 1
					Try
						items = ThisDrawing.Utility.GetPoint(, vbCrLf & "Specify point for Label " & counter_2 - 1 & " (ESC to finish):")
					Catch Ex As Exception
						GoTo exit_command
					End Try
					'##Find elevation of surface 
					Try
						' Surfaces are tried in list order, and the first one giving an elevation
						' of 0 or more sets the bay. A surface that throws at this XY counts as -1
						' and is passed over, as is any negative elevation.
						found = False
						For counter = 0 To Bay_SelectedList.Items.Count - 1
							Surface = AeccSurfaces.Item(Bay_SelectedList.Items(counter))
							If found = False Then
								Try
									elev = Surface.FindElevationAtXY(items(0), items(1))
								Catch ExX As Exception
									elev = -1
								End Try
								If elev >= 0 Then
									Bay_Sel_String = Bay_SelectedList.Items(counter)
									found = True
								End If
							End If
						Next counter
						
					Catch ExX As Exception
						' If walking the list fails, -1 makes the block below skip this point.
						elev = -1
					End Try
					
					' Any failure while building one label is reported, and the loop asks for the
					' next point.
					Try
						
						'## find elevation of proposed surface and insert POints
						'skeleton to build points
						If elev >= 0 Then
							' Each site is tried for a feature line named like the bay. startpt is
							' 1 when that lookup throws, and the first success is kept in
							' frm_Grade_Feature_Line.oFeature.
							found = False
							Dim AeccSites As Autodesk.AECC.Interop.Land.AeccSites
							AeccSites = TheDocument.Sites
							Dim oSurface As Autodesk.AECC.Interop.Land.AeccSurface
							Dim Site As Autodesk.AECC.Interop.Land.AeccSite
							For counter = 0 To AeccSites.Count - 1
								Site = AeccSites.Item(counter)
								startpt = 0
								If found = False Then
									Try
										frm_Grade_Feature_Line.oFeature = Site.FeatureLines.Item(Bay_Sel_String)
									Catch Ex As Exception
										startpt = 1
									End Try
									If startpt = 0 Then found = True
								End If
							Next counter
							' The bay is loaded and its volumes computed against the natural
							' surface named on that form, and only then is the point calculated.
							frm_Grade_Feature_Line.Load_Bay(Bay_Sel_String)
							frm_Grade_Feature_Line.Calculate_Volumes((Bay_Sel_String), (frm_Grade_Feature_Line.Natural_Surface.Text))
							Sel_Point.X = items(0)
							Sel_Point.Y = items(1)
							' Passes the picked XY, the bay, the natural surface name, the DGS_X
							' and DGS_Y settings and the found elevation. The lines below read the
							' results back from Calculated_Point.
							frm_Create_Edit_Bay.Calculate_Point(Sel_Point, Bay_Sel_String, frm_Grade_Feature_Line.Natural_Surface.Text, Calc_Settings.DGS_X, Calc_Settings.DGS_Y, elev, True, 0, 0)
							
							' The design elevation is the surface elevation found under the pick.
							Sel_Point.Design_Elevation = elev
							Sel_Point.Natural_Elevation = Calculated_Point.Natural_Elevation
							' A single-point Generate_Labels reads slot 1, so the point is written there.
							Total_Output_Points = 1
							' The point record and every volume from Calculated_Point are copied
							' field by field into slot 1.
							Temp_Bay_Points_Balance(Total_Output_Points).X = Sel_Point.X
							Temp_Bay_Points_Balance(Total_Output_Points).Y = Sel_Point.Y
							Temp_Bay_Points_Balance(Total_Output_Points).Natural_Elevation = Sel_Point.Natural_Elevation
							Temp_Bay_Points_Balance(Total_Output_Points).Design_Elevation = Sel_Point.Design_Elevation
							Temp_Bay_Points_Balance(Total_Output_Points).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation
							Temp_Bay_Points_Balance(Total_Output_Points).Topsoil_Reinst_Volume = Calculated_Point.Topsoil_Reinst_Volume
							Temp_Bay_Points_Balance(Total_Output_Points).Topsoil_Cut_Volume = Calculated_Point.Topsoil_Cut_Volume
							Temp_Bay_Points_Balance(Total_Output_Points).Standard_Cut_Volume = Calculated_Point.Standard_Cut_Volume
							Temp_Bay_Points_Balance(Total_Output_Points).Standard_Fill_Volume = Calculated_Point.Standard_Fill_Volume
							Temp_Bay_Points_Balance(Total_Output_Points).Topsoil_inCUT_Volume = Calculated_Point.Topsoil_inCUT_Volume
							Temp_Bay_Points_Balance(Total_Output_Points).Topsoil_inFILL_Volume = Calculated_Point.Topsoil_inFILL_Volume
							Temp_Bay_Points_Balance(Total_Output_Points).Total_CUT_Volume = Calculated_Point.Total_CUT_Volume
							Temp_Bay_Points_Balance(Total_Output_Points).Total_FILL_Volume = Calculated_Point.Total_FILL_Volume
							Temp_Bay_Points_Balance(Total_Output_Points).Natural_Cut_Volume = Calculated_Point.Natural_Cut_Volume
							' ### Now generate the text
							frm_Create_Edit_Bay.Generate_Labels((Bay_Sel_String), total_length, True, False, False)
							
						End If
						
					Catch Ex As Exception
						MsgBox("Unable to label this point: " & Ex.Message)
					End Try
					
				End While
				
exit_command:
				'done
			End Using
		End If
		
	End Sub
	
	Private Sub CommandButton54_Click()
		
		
	End Sub
	
	Private Sub CommandButton56_Click() Handles CommandButton56.Click
		
	End Sub
	
	''' <summary>
	''' Clears Bays and adds each Level_Let_A row with key Count+1, so keys run 1, 2, 3 in list
	''' order.
	''' </summary>
	Private Sub CommandButton57_Click() ' add Levels to ALL Bays
		
		Dim Row As Integer
		Dim Level_Let_A, Bays As Object

		Bays.ListItems.Clear()
		For Row = 0 To Level_Let_A.ListCount - 1
			
			Bays.ListItems.Add(Bays.ListItems.Count + 1, , Level_Let_A.List(Row))
			
		Next 
		
		
	End Sub
	
	''' <summary>
	''' Removes the selected row by its index, and any error, such as having no selection, is
	''' ignored.
	''' </summary>
	Private Sub CommandButton58_Click() ' remove level from SELECTED Bay
		On Error Resume Next
		
		Dim Bays As Object
		Bays.ListItems.Remove((Bays.SelectedItem.Index))
	End Sub
	
	Private Sub CommandButton59_Click() Handles CommandButton59.Click
		' Any error from RemoveItem, such as a ListIndex of -1 when nothing is selected, is
		' ignored.
		On Error Resume Next

		Dim Bays As Object
		Bays.RemoveItem(Bays.ListIndex)
	End Sub
	
	''' <summary>
	''' Adds Alternate_Grade.Text to Bay_Site_Levels only when no row's first column already holds
	''' exactly that text.
	''' </summary>
	Private Sub CommandButton60_Click()
		Dim Loc As Object
		Dim Bay_Site_Levels As Object
		Dim Row As Integer
		Dim Add_Value As Boolean
		Add_Value = True
		
		
		For Row = 0 To Bay_Site_Levels.ListCount - 1
			If Bay_Site_Levels.List(Row, 0) = Alternate_Grade.Text Then Add_Value = False
		Next Row
		
		If Add_Value = True Then Bay_Site_Levels.AddItem(Alternate_Grade.Text)
		
	End Sub
	
	Private Sub CommandButton61_Click() Handles CommandButton61.Click
		'Does not do anything!
	End Sub
	
	''' <summary>
	''' Lists bay surfaces of the site named in Site_List into Output_List, giving each row the
	''' style in Style_List.Text.
	''' </summary>
	Private Sub CommandButton62_Click() 'Make label list box using combo box as reference
		Dim Site_List, Style_List, Output_List As Object
		Dim TheAppxui, doc, tempdatabase, oSite As Object
		TheAppxui = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
		If TheAppxui Is Nothing Then
			MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
			Exit Sub
		End If
		
		doc = TheAppxui.ActiveDocument
		tempdatabase = doc.Database

		Dim sites As Autodesk.AECC.Interop.Land.AeccSites
		sites = doc.Sites
		Dim site As Autodesk.AECC.Interop.Land.AeccSite
		Dim flcount As Integer
		Dim type_string As String
		Dim AeccSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
		Dim oSurface As Autodesk.AECC.Interop.Land.AeccSurface
		AeccSurfaces = doc.Surfaces
		Dim surfacename As String
		' Only sites whose name equals the selected text are read, and every matching site adds
		' its own rows.
		For Each site In sites
			If site.Name = Site_List.Text Then
				For flcount = 0 To site.FeatureLines.Count - 1
					surfacename = site.FeatureLines.Item(flcount).Name
					Try
						oSurface = AeccSurfaces.Item(surfacename)
					Catch ex As Exception
						Continue For
					End Try
					' A surface counts as a bay only when its description starts with "B-", in any
					' case. A feature line with no surface of its name is skipped.
					type_string = Mid(oSurface.Description, 1, 2)
					type_string = UCase(type_string)
					If type_string = "B-" Then
						Output_List.ListItems.Add(Output_List.ListItems.Count + 1, , surfacename) ' Adding surface name to list
						Output_List.ListItems.Item(Output_List.ListItems.Count).SubItems(1) = Style_List.Text ' Adding label style to list
					End If
				Next flcount
			End If
		Next site
		
	End Sub
	
	''' <summary>
	''' Applies the same bay test as the handler above, but fills the Label_Output ListView using
	''' Label_Site_List and Label_Style_List. The outer Try with an empty Catch stops listing
	''' silently at the first failure and keeps the rows already added.
	''' </summary>
	Private Sub CommandButton63_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton63.Click  'Make bay suraces list using site name from combo box
		Dim TheAppxui, doc, tempdatabase, oSite As Object
		Dim List_Box_Objects As System.Windows.Forms.ListViewItem
		TheAppxui = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
		If TheAppxui Is Nothing Then
			MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
			Exit Sub
		End If
		
		doc = TheAppxui.ActiveDocument
		tempdatabase = doc.Database

		Dim sites As Autodesk.AECC.Interop.Land.AeccSites
		sites = doc.Sites
		Dim site As Autodesk.AECC.Interop.Land.AeccSite
		Dim flcount As Integer
		Dim type_string As String
		Dim AeccSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
		Dim oSurface As Autodesk.AECC.Interop.Land.AeccSurface
		AeccSurfaces = doc.Surfaces
		Dim surfacename As String
		Try
			For Each site In sites
				If site.Name = Label_Site_List.Text Then
					For flcount = 0 To site.FeatureLines.Count - 1
						surfacename = site.FeatureLines.Item(flcount).Name
						Try
							oSurface = AeccSurfaces.Item(surfacename)
						Catch ex As Exception
							Continue For
						End Try
						' Mid returns fewer than two characters for a short description, so a bare
						' "B" never matches.
						type_string = Mid(oSurface.Description, 1, 2)
						type_string = UCase(type_string)
						If type_string = "B-" Then
							List_Box_Objects = Label_Output.Items.Add(surfacename) ' Adding surface name to Listview
							List_Box_Objects.SubItems.Add(Label_Style_List.Text) ' Adding label style to Listview
						End If
					Next flcount
				End If
			Next site
		Catch ex As Exception
		End Try
	End Sub
End Class
