' This form collects surfaces whose description starts with "B-" (case ignored) and merges them
' into one new TIN surface. Init fills the bay combo with those surfaces and the site combo with
' the drawing's sites. The list buttons add the combo's entry, remove the selected row, copy every
' combo entry, or load the bays that match the chosen site's feature lines. Each Civil 3D action
' fetches the Land application through AutoCAD's COM interface and works on its active document.
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Interop
Imports System.Windows.Forms

Partial Public Class Create_Final_Surface
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The document is looked up again on each use, so the property follows whichever drawing is
	''' active at that moment.
	''' </summary>
	Private ReadOnly Property ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument
		Get
			Return Autodesk.AutoCAD.ApplicationServices _
			  .Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
		End Get
	End Property

	''' <summary>
	''' The combo text is compared exactly, including case, against every row. With a row "Bay1",
	''' the entry "Bay1" adds nothing, but "bay1" adds a new row. The subitem holds the same name.
	''' </summary>
	Private Sub CommandButton15_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton15.Click
		Dim i As Integer
		Dim UnitFound As Boolean

		UnitFound = True

		For i = 0 To Final_Surface.Items.Count - 1
			If Bay_List.Text = Final_Surface.Items.Item(i).Text Then
				UnitFound = False
			End If
		Next i

		If UnitFound = True Then
			Dim ITEMX As ListViewItem
			ITEMX = Final_Surface.Items.Add(Bay_List.Text)
			ITEMX.SubItems.Add(Bay_List.Text)
		End If

	End Sub

	Private Sub CommandButton16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton16.Click
		' If no row is selected, SelectedItems.Item(0) raises an error, and this setting turns the
		' click into a no-op.
		On Error Resume Next
		Final_Surface.Items.Remove(Final_Surface.SelectedItems.Item(0))
	End Sub

	''' <summary>
	''' Builds the new surface on the first layer of the document and tags it with the description
	''' "f-". Because that prefix is not "B-", neither Init nor the site loader will list it as a
	''' bay later.
	''' </summary>
	Private Sub CommandButton17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton17.Click
		Dim AeccApp As Object
		Dim aeccDoc As Object
		Dim BayCount As Integer
		Dim Value As Object

		Dim ed As Editor
		ed = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

		Dim theTinStyle As Object

		Dim acDB As Object
		Dim apDb As Object

		Try
			' This call must come before the style lookup, because that lookup reads
			' Global_Settings.Final_Surface_Styles.
			Call Open_Global_Settings()

			acDB = ThisDrawing.Application
			Dim acAppl As AcadApplication = ThisDrawing.Application
			AeccApp = acAppl.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")


			If AeccApp Is Nothing Then
				MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
				Value = False
				Exit Sub
			End If

			aeccDoc = AeccApp.ActiveDocument
			apDb = aeccDoc.Database

			Dim aeccDocTinStyle As Object

			aeccDocTinStyle = aeccDoc.SurfaceStyles.Item(Global_Settings.Final_Surface_Styles)

			Dim objSurfaceStyle As AeccSurfaceStyle = aeccDocTinStyle

			Dim tinCreateObj As New AeccTinCreationData

			Dim objSurfaces As AeccSurfaces
			objSurfaces = aeccDoc.Surfaces

			tinCreateObj.BaseLayer = aeccDoc.Layers.Item(0).Name
			tinCreateObj.Layer = aeccDoc.Layers.Item(0).Name

			tinCreateObj.Description = "f-"
			tinCreateObj.Name = Final_Surface_Name.Text
			tinCreateObj.Style = objSurfaceStyle.Name

			Dim newSurfTin As AeccTinSurface

			newSurfTin = aeccDoc.Surfaces.AddTinSurface(tinCreateObj)

			If newSurfTin Is Nothing Then
				MsgBox("Error trying to create surface: " + Err.Description)
				Exit Sub
			End If

			' Each row's text must name an existing surface. If a name is missing, the error goes
			' to the Catch block after the new surface already exists, so the rows before it stay
			' pasted.
			For BayCount = 0 To Final_Surface.Items.Count - 1

				newSurfTin.PasteSurface(objSurfaces.Item(Final_Surface.Items.Item(BayCount).Text))

			Next BayCount

			' The feature-line grading form is rebuilt only if it was disposed, so a later Show
			' does not hit a disposed instance.
			If frm_Grade_Feature_Line.IsDisposed = True Then
				frm_Grade_Feature_Line = New Grade_Feature_Line()
			End If

		Catch ex As Exception
			MsgBox("Error trying to create surface: " + ex.Message)
			Exit Sub
		End Try

		MsgBox("Final Surface created.")
	End Sub

	''' <summary>
	''' Clearing first makes the list an exact copy of the combo's entries, in the same order.
	''' </summary>
	Private Sub CommandButton35_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton35.Click
		Final_Surface.Items.Clear()

		Dim i As Integer

		For i = 0 To Bay_List.Items.Count - 1
			Final_Surface.Items.Add(Bay_List.Items.Item(i))
		Next i
	End Sub

	Private Sub CommandButton36_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton36.Click

		Dim AeccApp As Object
		Dim AeccDoc As Object
		Dim Apdb As Object

		Dim aeccDoc2 As Object

		Dim acDB As AcadApplication = ThisDrawing.Application
		AeccApp = acDB.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

		If AeccApp Is Nothing Then
			MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
			Exit Sub
		End If

		AeccDoc = AeccApp.ActiveDocument
		Apdb = AeccDoc.Database

		Dim objSites As AeccSites = AeccDoc.Sites
		Dim objSite As AeccSite

		Dim objSurfaces As AeccSurfaces
		objSurfaces = AeccDoc.Surfaces

		Dim F_Lno As Integer

		' Only the site whose name equals the combo text is scanned. Matching bays are appended
		' without checking the rows already listed.
		For Each objSite In objSites
			If objSite.Name = Site_List.Text Then
				For F_Lno = 0 To objSite.FeatureLines.Count - 1
					Dim FL_Name As String
					FL_Name = objSite.FeatureLines.Item(F_Lno).Name

					Dim aeccSurf As AeccSurface
					' A feature line with no surface of the same name is no bay and is skipped.
					Try
						aeccSurf = objSurfaces.Item(FL_Name)
					Catch ex As Exception
						Continue For
					End Try

					Dim Surface_type As String
					' Mid takes the first two characters, and UCase lets "b-" match too. A
					' description shorter than two characters can never match.
					Surface_type = Mid(aeccSurf.Description, 1, 2)
					Surface_type = UCase(Surface_type)
					If Surface_type = "B-" Then
						Final_Surface.Items.Add(aeccSurf.Name)
					End If
				Next F_Lno
			End If 'site = selected site
		Next

	End Sub

	Private Sub CommandButton4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton4.Click
		Me.Close()
	End Sub

	Private Sub UserForm_Activate()
	End Sub


	Private Sub UserForm_Click()
	End Sub

	Private Sub Create_Final_Surface_Load(sender As Object, e As EventArgs) Handles MyBase.Load

	End Sub


	''' <summary>
	''' This must run before the list buttons are used, because it fills both combos from the active
	''' document.
	''' </summary>
	Public Function Init()
		Dim i As Integer
		Dim AeccApp As Object
		Dim AeccDoc As Object
		Dim Apdb As Object
		Dim AeccDoc2 As Object
		Dim Surface_type As String

		Dim acDB As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
		AeccApp = acDB.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

		If AeccApp Is Nothing Then
			MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
			Exit Function
		End If

		AeccDoc = AeccApp.ActiveDocument
		Apdb = AeccDoc.Database

		Dim objSurfaces As AeccSurfaces
		objSurfaces = AeccDoc.Surfaces

		For i = 0 To objSurfaces.Count - 1
			Surface_type = Mid(objSurfaces.Item(i).Description, 1, 2)
			Surface_type = UCase(Surface_type)
			If Surface_type = "B-" Then
				Bay_List.Items.Add(objSurfaces.Item(i).Name)
				' Each match overwrites Text, so the combo ends up showing the last "B-" surface
				' in collection order.
				Bay_List.Text = objSurfaces.Item(i).Name
			End If
		Next

		Dim objSites As AeccSites = AeccDoc.Sites
		Dim objSite As AeccSite
		For Each objSite In objSites
			Site_List.Items.Add(objSite.Name)
		Next

		' With no site in the drawing the site combo stays empty.
		If objSites.Count > 0 Then Site_List.Text = objSites.Item(0).Name

	End Function
End Class
