''' <summary>
''' A class whose handler for the base class's Load event runs no code.
''' </summary>
Public Class Batch_Create

    Private Sub Batch_Create_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
