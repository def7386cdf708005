''' <summary>
''' Form that closes itself when CommandButton5 is clicked.
''' </summary>
Public Class BestFit_Report
    Private Sub CommandButton5_Click(sender As Object, e As EventArgs) Handles CommandButton5.Click
        Me.Close()
    End Sub

End Class
