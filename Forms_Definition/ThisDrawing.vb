' Gives an empty class with a parameterless constructor a fixed COM ProgId.
Imports System.Runtime.InteropServices

<ProgId("ThisDrawing_NET.ThisDrawing")>
Public Class ThisDrawing
    Public Sub New()
    End Sub
End Class
