''' <summary>
''' Closes this window when CommandButton5 is clicked; no other behaviour is shown.
''' </summary>
Public Class BestFit_Report

    Private Sub CommandButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton5.Click
        Me.Close()
    End Sub
End Class
