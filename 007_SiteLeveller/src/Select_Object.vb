' Lets the user pick a feature line in the drawing and then opens the grade form for it.
' CommandButton2 hides this form while the editor takes a pick and, in "FL" mode, copies a picked
' feature line's display name into Object_List. CommandButton5 searches model space for a feature
' line whose Name equals that text, then sets up and shows the grade form. Object_List text is the
' only link between the two buttons, so it must hold a feature line name before CommandButton5 is
' used.
Imports Autodesk
Imports Autodesk.Civil.DatabaseServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports DrawingColor = Autodesk.AutoCAD.Colors.Color
Imports Autodesk.AECC
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.EditorInput

Partial Public Class Select_Object
    ''' <summary>
    ''' Looks up the active MDI document on every access, so each call follows whichever drawing is
    ''' current at that moment.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
        End Get
    End Property
    Private Sub CommandButton2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton2.Click
        Dim oFeature As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
        Dim ent As Autodesk.AutoCAD.Interop.Common.AcadObject
        Dim doc As Autodesk.AutoCAD.ApplicationServices.Document =
        Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim ed As Editor = doc.Editor
        ' From here on, a runtime error does not end the handler; execution continues at the next
        ' statement.
        On Error Resume Next
        Dim Temp As Object

        ' Prompt USER To Select A Surface And Get Reference.
        Using userInteraction As EditorUserInteraction = ed.StartUserInteraction(Forms_Definition.frm_Select_Object.Handle)
            Hide()
            ' Only the "FL" source mode prompts for a pick; any other value goes straight to
            ' re-showing the form.
            If aSource.Text = "FL" Then

                ' Prompt User To Pick Feature Line.
                ThisDrawing.Utility.GetEntity(ent, Temp, "Select a Feature Line (Create New Bay) " _
                 & "Or Select a Surface...")
                ' A cancelled or failed pick's error is raised inside the Using block, so it
                ' resumes after End Using and the form is shown again; this test is not reached.
                If Err.Number Then
                    Err.Clear()
                    Exit Sub
                End If

                ent.Update()

                ' Test if object is FL or surface
                If ent.EntityName = "AeccDbFeatureLine" Then
                    oFeature = ent
                    ' CommandButton5 later compares this text with each feature line's Name, so
                    ' the two must match for the line to be found.
                    Object_List.Text = oFeature.DisplayName
                End If
                ent.Update()
            End If
        End Using
        ' Runs whether or not a feature line was picked, so the form always comes back.
        Application.ShowModelessDialog(Me)
    End Sub

    Private Sub CommandButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton5.Click
        Dim oAecManager As Object
        Dim oAecDoc As Object
        Dim oAecDB As Object
        Dim ObjName As String
        Dim oBayFeature As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
        Dim objfeat As Object
        Dim msg As String

        Dim app As Autodesk.AutoCAD.Interop.AcadApplication
        app = ThisDrawing.Application

        ' Get the Autodesk Land application interface
        oAecManager = app.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        ' When the land interface cannot be obtained, the handler returns before hiding this form
        ' or touching the grade form.
        If oAecManager Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If

        ' Now load object for current drawing
        oAecDoc = oAecManager.ActiveDocument

        ' Now get a reference to the database
        oAecDB = oAecDoc.Database

        Hide()
        ' A closed form is disposed and cannot be reused, so a new instance replaces it before any
        ' of its fields are set.
        If Forms_Definition.frm_Grade_Feature_Line.IsDisposed = True Then
            Forms_Definition.frm_Grade_Feature_Line = New Grade_Feature_Line
        End If

        ' Find Feature Line That Was Flagged As BAY From Select Object Form
        For ctr As Integer = 0 To ThisDrawing.ModelSpace.Count - 1
            ' Every model-space entity is checked by index. Later matches overwrite earlier ones,
            ' so with two same-named feature lines the one with the higher index is kept; with
            ' none, oFeature is not set here.
            objfeat = ThisDrawing.ModelSpace.Item(ctr)
            ObjName = objfeat.ObjectName
            If ObjName = "AeccDbFeatureLine" Then
                oBayFeature = objfeat
                If oBayFeature.Name = Object_List.Text Then
                    frm_Grade_Feature_Line.oFeature = oBayFeature
                End If
            End If
        Next ctr
        'Load Feature Line Form Surface Drop Down Parameters.
        frm_Grade_Feature_Line.Temp3.Text = Object_List.Text
        ' The calls run in this order, and Design_Surface is set to the chosen name before
        ' Save_Grade_Form, ACT_Grade_FL_Form and Load_Bay.
        msg = frm_Grade_Feature_Line.Load_Surfaces
        frm_Grade_Feature_Line.No_Update.Text = "1"
        frm_Grade_Feature_Line.Design_Surface.Text = Object_List.Text
        msg = frm_Grade_Feature_Line.Save_Grade_Form
        frm_Grade_Feature_Line.Design_Surface.Text = Object_List.Text
        msg = frm_Grade_Feature_Line.ACT_Grade_FL_Form

        frm_Grade_Feature_Line.Design_Surface.Text = Object_List.Text
        frm_Grade_Feature_Line.Load_Bay(Object_List.Text)

        ' Shown modeless, so the drawing remains usable while the grade form is open.
        Application.ShowModelessDialog(Forms_Definition.frm_Grade_Feature_Line)

    End Sub

    Private Sub CommandButton6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton6.Click
        Me.Close()

    End Sub

    Private Sub UserForm_Activate()

    End Sub

    Private Sub UserForm_Click()


    End Sub

    Private Sub Select_Object_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Loading this form always closes frm_Bay_Selection.
        frm_Bay_Selection.Close()
    End Sub
End Class
