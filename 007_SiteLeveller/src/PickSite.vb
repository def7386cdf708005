Imports Autodesk
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports DrawingColor = Autodesk.AutoCAD.Colors.Color
Imports Autodesk.AECC
Imports Autodesk.AutoCAD


''' <summary>
''' Lists the drawing's sites by name so the user can choose the working site. The caller reads the
''' choice from Site_List.
''' </summary>
Public Class PickSite
    Private Sub PickSite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    Private ReadOnly Property ThisDrawing() As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
        End Get
    End Property
    ''' <summary>
    ''' The list is cleared before it is filled, so calling this again does not duplicate site
    ''' names.
    ''' </summary>
    Public Sub Init()
        Dim mySite As Autodesk.AECC.Interop.Land.AeccSite
        Dim MySites As Autodesk.AECC.Interop.Land.AeccSites
        Dim db As Object
        Dim doc As Object
        Dim aeccApp As Object

        Dim app As Autodesk.AutoCAD.Interop.AcadApplication
        app = ThisDrawing.Application

        ' Get the Autodesk Land application interface
        aeccApp = app.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        ' The site list comes from this Land interface, so stop here if it could not be obtained.
        If aeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3.")
            Exit Sub
        End If

        ' Load object for current drawing
        doc = aeccApp.ActiveDocument

        ' Now get a reference to the database
        db = doc.Database

        ' Load the Site object 
        MySites = doc.Sites

        ' Populate sites control box
        Site_List.Items.Clear()
        For Each mySite In MySites
            Site_List.Items.Add(mySite.Name)
        Next
        ' When the drawing has sites, the first site becomes the default choice.
        If Site_List.Items.Count > 0 Then
            Site_List.Text = MySites.Item(0).Name
        End If
    End Sub
    Private Sub CommandButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton5.Click
        ' The form is hidden rather than closed, so the caller can still read Site_List after
        ' Continue.
        Me.Hide()

    End Sub
End Class
