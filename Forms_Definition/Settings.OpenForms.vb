' Shows report and getting-started windows as modeless AutoCAD dialogs. Closing a modeless form
' disposes it, so each handler builds a new instance before showing it again.
Partial Public Class Settings
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs)
        If frm_BestFit_Report.IsDisposed Then
            frm_BestFit_Report = New BestFit_Report
        End If
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_BestFit_Report)
    End Sub

    Private Sub TabPage7_Click(sender As System.Object, e As System.EventArgs) Handles TabPage7.Click

    End Sub
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If frm_GettingSTarted.IsDisposed Then
            frm_GettingSTarted = New GettingStarted
        End If
        ' Loads the settings file before the getting-started window appears.
        Open_Settings_File()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_GettingSTarted)
    End Sub

End Class
