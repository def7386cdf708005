''' <summary>
''' Lets the user pick a Land surface in the active AutoCAD drawing and mark it as the Natural
''' Surface by setting its description to "n-". On load the form lists, in Surface_List, only
''' surfaces whose description does not start with "B-", "F-" or "N-" in any letter case.
''' CommandButton5 looks up the chosen name and marks it. CommandButton6 warns and closes without
''' marking anything.
''' </summary>
Public Class Define_NS
#Region "AutoCAD Interop"

    Private ReadOnly Property ThisDrawing() As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            ' Both handlers reach the Land application through this document's Application,
            ' fetching it afresh each time, with nothing cached between load and click.
            Return Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument)
        End Get
    End Property

#End Region

    Private Sub CommandButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton5.Click

        Dim acadApp As Autodesk.AutoCAD.Interop.AcadApplication
        Dim AeccApp As Object, db As Object, thisDocument As Object
        Dim objSurface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim objSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        acadApp = ThisDrawing.Application
        AeccApp = acadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If

        thisDocument = AeccApp.ActiveDocument
        db = thisDocument.Database
        objSurfaces = thisDocument.Surfaces

        Try
            ' If the lookup by the listed name fails, for example because the text is empty, the
            ' Catch prompts and leaves the form open.
            objSurface = objSurfaces.Item(Surface_List.Text)
        Catch
            MsgBox("Select a surface to define as the Natural Surface.", MsgBoxStyle.Information, "Site Leveller")
            Exit Sub
        End Try
        ' Once a surface carries "n-", later loads skip it, because its upper-cased prefix equals
        ' "N-".
        objSurface.Description = "n-"
        Close()

    End Sub

    Private Sub CommandButton6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton6.Click
        Dim Response As String
        ' The form closes with no surface marked.
        Response = MsgBox("Site Leveller will not be able to perform some calculations without a Natural Surface defined.", MsgBoxStyle.Information, "Site Leveller")
        Me.Close()
    End Sub

    Private Sub UserForm_Activate()
    End Sub
    Private Sub UserForm_Click()
    End Sub

    Private Sub Define_NS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim acadApp As Autodesk.AutoCAD.Interop.AcadApplication
        Dim AeccApp As Object, thisDocument As Object, db As Object
        Dim i As Short
        Dim Desc As Object
        Dim objSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces

        acadApp = ThisDrawing.Application
        AeccApp = acadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")


        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If

        thisDocument = AeccApp.ActiveDocument
        db = thisDocument.Database
        objSurfaces = thisDocument.Surfaces

        ' With no surfaces the loop body never runs and the list stays empty.
        For i = 0 To objSurfaces.Count - 1
            ' "b-Base" becomes "B-" and is skipped. "Natural" becomes "NA" and is listed, as is an
            ' empty description.
            Desc = Mid(objSurfaces.Item(i).Description, 1, 2)
            Desc = UCase(Desc)
            If Desc = "B-" Or _
               Desc = "F-" Or _
               Desc = "N-" Then
            Else
                ' Text is overwritten on each listed surface, so the last one listed ends up
                ' preselected.
                Surface_List.Text = objSurfaces.Item(i).Name
                Surface_List.Items.Add(objSurfaces.Item(i).Name)
            End If
        Next i
    End Sub

    Public Function Init()

    End Function
End Class
