''' <summary>
''' A dialog whose only coded action, CommandButton4, closes the form.
''' </summary>
Public Class Events


    Private Sub CommandButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommandButton4.Click
        Me.Close()
    End Sub
End Class
