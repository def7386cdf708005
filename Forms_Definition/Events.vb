''' <summary>
''' Closes the form when its close button is clicked.
''' </summary>
Public Class Events


    Private Sub CommandButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton4.Click

        Me.Close()

    End Sub
End Class
