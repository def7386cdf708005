' Lets the user pick a feature line in the drawing, then opens frm_Grade_Feature_Line set up for
' the chosen name. CommandButton2 hides this modeless dialog, takes an entity pick, puts the
' feature line's display name into Object_List and shows the dialog again. CommandButton5 finds
' the model-space feature line with that name, hands it to frm_Grade_Feature_Line, runs that
' form's loading steps in a fixed order and shows it.
Imports Autodesk.AECC.Interop

Partial Public Class Select_Object
    Private ReadOnly Property ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return CType(Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument), Autodesk.AutoCAD.Interop.AcadDocument)
        End Get
    End Property

    Private Sub CommandButton2_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton2.Click
        Dim oPoint As Object
        Dim AcadObject As Autodesk.AutoCAD.Interop.Common.AcadObject
        Dim MyEditor As Autodesk.AutoCAD.EditorInput.Editor

        MyEditor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        ' Runtime errors in this handler are not thrown to the caller of the event.
        On Error Resume Next

        Using Started As Autodesk.AutoCAD.EditorInput.EditorUserInteraction = MyEditor.StartUserInteraction(Me.Handle)

            Me.Hide()
            ' Only the "FL" source starts a pick; for any other text the handler just hides the
            ' dialog and shows it again.
            If aSource.Text = "FL" Then
                ThisDrawing.Utility.GetEntity(AcadObject, oPoint, "Select a Feature Line (Create New Bay) Or Select a Surface...")
                ' A cancelled pick's error is raised inside the Using block, so it resumes after
                ' End Using and the dialog is shown again below; this test is not reached.
                If Err.Number Then
                    Err.Clear()
                    Exit Sub
                End If

                AcadObject.Update()
                ' EntityName is checked before the cast, so a picked surface or other entity
                ' leaves Object_List unchanged.
                If AcadObject.EntityName = "AeccDbFeatureLine" Then
                    Dim Feature As Land.AeccLandFeatureLine
                    Feature = AcadObject
                    Object_List.Text = Feature.DisplayName
                End If
                AcadObject.Update()
            End If

        End Using
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(Me)
    End Sub

    Private Sub CommandButton5_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton5.Click
        Dim objCivilApp, objDoc, objCivilDb, oEntity
        Dim objAcadApp As Autodesk.AutoCAD.Interop.AcadApplication

        objAcadApp = Me.ThisDrawing.Application
        objCivilApp = objAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        ' If the Civil application object cannot be obtained, the handler stops before this form
        ' is hidden.
        If objCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If

        objDoc = objCivilApp.ActiveDocument
        objCivilDb = objDoc.Database
        Hide()
        ' The shared form instance is replaced once it has been disposed, because a disposed form
        ' cannot be shown again.
        If frm_Grade_Feature_Line.IsDisposed Then
            frm_Grade_Feature_Line = New Grade_Feature_Line
        End If
        Dim iCnt As Integer
        ' Every item is examined. If several feature lines share the name, the last one
        ' wins. If none match, oFeature keeps its earlier value.
        For iCnt = 0 To ThisDrawing.ModelSpace.Count - 1
            oEntity = ThisDrawing.ModelSpace.Item(iCnt)
            Dim bEntity As String = oEntity.ObjectName
            If bEntity = "AeccDbFeatureLine" Then
                Dim Feat As Land.AeccLandFeatureLine = oEntity
                If Feat.Name = Object_List.Text Then
                    frm_Grade_Feature_Line.oFeature = Feat
                End If
            End If
        Next

        ' Fields on the target form are set before each of its methods runs. Temp3 is set before
        ' Load_Surfaces, and No_Update is set to "1" before Save_Grade_Form. Design_Surface is set
        ' again before ACT_Grade_FL_Form and Load_Bay, so each of those calls finds the selected
        ' name there when it starts.
        frm_Grade_Feature_Line.Temp3.Text = Object_List.Text
        frm_Grade_Feature_Line.Load_Surfaces

        frm_Grade_Feature_Line.No_Update.Text = "1"
        frm_Grade_Feature_Line.Design_Surface.Text = Object_List.Text
        frm_Grade_Feature_Line.Save_Grade_Form
        frm_Grade_Feature_Line.Design_Surface.Text = Object_List.Text
        frm_Grade_Feature_Line.ACT_Grade_FL_Form

        frm_Grade_Feature_Line.Design_Surface.Text = Object_List.Text
        frm_Grade_Feature_Line.Load_Bay(Object_List.Text)

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Grade_Feature_Line)
    End Sub

    Private Sub CommandButton6_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton6.Click
        Close()
    End Sub

    Private Sub UserForm_Activate()


    End Sub

    Private Sub UserForm_Click()

    End Sub

    Private Sub Select_Object_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        frm_Bay_Selection.Close()
    End Sub
End Class
