' Fills Site_List with the names of every site in the active Civil 3D document. It reaches that
' document through the COM application object of the drawing currently active in the editor. Init
' does the filling and must run before the list holds anything. CommandButton5 only hides the
' form, so the filled list remains for a later showing.
Imports Autodesk.AECC.Interop

Public Class PickSite
    Private Sub PickSite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    Private ReadOnly Property ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return CType(Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument), Autodesk.AutoCAD.Interop.AcadDocument)
        End Get
    End Property
    Public Sub Init()

        Dim objCivilApp, objDoc, objCivilDb
        Dim objAcadApp As Autodesk.AutoCAD.Interop.AcadApplication

        objAcadApp = ThisDrawing.Application

        objCivilApp = objAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        If objCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3.")
            Exit Sub
        End If

        objDoc = objCivilApp.ActiveDocument
        objCivilDb = objDoc.Database

        Dim aecSite As Land.AeccSite
        Dim aecSites As Land.AeccSites
        aecSites = objDoc.Sites

        ' Clearing first keeps repeated Init calls from adding each site name twice.
        Site_List.Items.Clear()
        For Each aecSite In aecSites
            Site_List.Items.Add(aecSite.Name)
        Next

        If Site_List.Items.Count > 0 Then
            ' With no sites, the text keeps whatever it held before.
            Site_List.Text = aecSites.Item(0).Name
        End If
    End Sub

    Private Sub CommandButton5_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton5.Click
        Hide()
    End Sub

End Class
