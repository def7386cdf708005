' A form that lets the user mark one land surface in the active drawing as the natural surface. On
' load it reaches the land application object through the active document's COM application and
' lists surfaces not yet tagged with a description prefix. The confirm button finds the chosen
' name in the same surfaces collection and tags it by setting its description. The cancel button
' closes the form after a warning.
#If CADPac = 1 And ZWCAD <> 1 Then
Imports Autodesk.AutoCAD.ApplicationServices.Core.Application
#End If
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD
#If ACAD2000 = 0 Then
#If CADPac = 1 Then
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
#End If
#End If
Partial Public Class Define_NS
	Inherits System.Windows.Forms.Form
	Private ReadOnly Property ThisDrawing() As Autodesk.AutoCAD.Interop.AcadDocument
		Get
			' Converts the active managed document to its COM AcadDocument so its Application can
			' load the land interface object.
			Return CType(Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument), Autodesk.AutoCAD.Interop.AcadDocument)
		End Get
	End Property
#If ACAD2000 = 0 Then
#If CADPac = 1 Then
	Private Sub CommandButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton5.Click
		Dim tmp As Object
		Dim App As Autodesk.AutoCAD.Interop.AcadApplication

		Dim Acad As Object
		Dim ws As Object
		Dim db As Object
		Dim Surfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
		App = ThisDrawing.Application

		' The land object is requested by a version-specific ProgID, and the code checks for
		' Nothing before using it.
		Acad = App.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

		If Acad Is Nothing Then
			MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
		Else

			ws = Acad.ActiveDocument
			db = ws.Database

			Surfaces = ws.Surfaces
			Try
				' Indexing by the combo text raises an error for an unknown name, so the form
				' stays open after the message.
				With Surfaces(Surface_List.Text)
					' Replaces the whole description with "n-", which also removes the surface
					' from this form's list next time it loads.
					.Description = "n-"
				End With
			Catch ex As Exception
				MsgBox("No surface named """ & Surface_List.Text & """ could be found.", MsgBoxStyle.Exclamation, "Site Leveller")
				Exit Sub
			End Try
			Close()
		End If

	End Sub
#End If
#End If
	Private Sub CommandButton6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton6.Click
		' The form closes without tagging anything.
		MsgBox("Site Leveller will not be able to perform some calculations without a Natural Surface defined.", MsgBoxStyle.Information, "Site Leveller")
		Close()
	End Sub
	Private Sub UserForm_Activate()
	End Sub
	Private Sub UserForm_Click()


	End Sub
#If ACAD2000 = 0 Then
#If CADPac = 1 Then
	Private Sub Define_NS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim tmp As Object
		Dim App As Autodesk.AutoCAD.Interop.AcadApplication

		Dim Acad As Object
		Dim ws As Object
		Dim db As Object
		Dim Surfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
		Dim iLoop As Integer

		Dim SurfaceDescription As Object, SurfaceName As String
		App = ThisDrawing.Application

		Acad = App.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

		If Acad Is Nothing Then
			MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
		Else

			ws = Acad.ActiveDocument
			db = ws.Database

			Surfaces = ws.Surfaces

			For iLoop = 0 To Surfaces.Count - 1
				' Descriptions shorter than two characters never match a prefix, so those surfaces
				' are listed.
				SurfaceDescription = Mid(Surfaces.Item(iLoop).Description, 1, 2)

				SurfaceDescription = Ucase(SurfaceDescription)

				'check whether "b-", "f-" or "n-" exists in the Surface Description
				If SurfaceDescription = "B-" _
					Or SurfaceDescription = "F-" _
					Or SurfaceDescription = "N-" Then
				Else
					' Text is reset on each match, so the last listed surface ends up selected:
					' for surfaces A, "b-x" and C, the list holds A and C and shows C.
					Surface_List.Text = Surfaces.Item(iLoop).Name
					Surface_List.Items.Add(Surfaces.Item(iLoop).Name)
				End If
			Next iLoop
		End If
	End Sub
#End If
#End If

	Function Init()
	End Function
End Class
