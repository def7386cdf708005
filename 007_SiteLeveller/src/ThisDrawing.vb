' Exposes an empty class to COM under a fixed ProgId.
Imports System.Runtime.InteropServices.Marshal

<System.Runtime.InteropServices.ProgId("ThisDrawing_NET.ThisDrawing")> _
Public Class ThisDrawing


End Class
