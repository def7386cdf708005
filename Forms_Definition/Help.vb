''' <summary>
''' Declares the Help class, which adds no members or behaviour of its own.
''' </summary>
Public Class Help


End Class
