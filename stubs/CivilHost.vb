' Part of the host stand-in: the drawing file and the queue of the user's picks (placeholder).
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Namespace CivilHost
    Public Module Picks
        Public Function NextPoint(prompt As String) As Object
            Throw New NotImplementedException
        End Function
        Public Function NextEntity(prompt As String) As Tuple(Of Object, Object)
            Throw New NotImplementedException
        End Function
    End Module

    Public Module DrawingFile
        Public Function Read(path As String) As AcadDocument
            Throw New NotImplementedException
        End Function
    End Module
End Namespace
