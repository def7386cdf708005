' Part of the Civil 3D stand-in: the TIN engine behind its surfaces (placeholder signatures).
Imports Autodesk.AutoCAD.Interop.Common

Namespace Autodesk.AECC.Interop.Land
    Public Module CivilGeometry
        ''' <summary>x,y,z vertices of a polyline, feature line or other linear entity.</summary>
        Public Function EntityVertices(entity As Object) As List(Of Double())
            Throw New NotImplementedException
        End Function
        Public Function Triangulate(points As List(Of Double()), boundaries As List(Of AeccSurfaceBoundary)) As List(Of Double()())
            Throw New NotImplementedException
        End Function
        Public Function Vertices(triangles As List(Of Double()())) As List(Of Double())
            Throw New NotImplementedException
        End Function
        Public Function ElevationAt(triangles As List(Of Double()()), x As Double, y As Double) As Double
            Throw New NotImplementedException
        End Function
        Public Function SurfaceStatistics(triangles As List(Of Double()())) As AeccSurfaceStatistics
            Throw New NotImplementedException
        End Function
        Public Function Borders(triangles As List(Of Double()())) As List(Of List(Of Double()))
            Throw New NotImplementedException
        End Function
        Public Function OnBorder(triangles As List(Of Double()()), p As Double()) As Boolean
            Throw New NotImplementedException
        End Function
        Public Function Difference(baseTriangles As List(Of Double()()), comparisonTriangles As List(Of Double()())) As List(Of Double()())
            Throw New NotImplementedException
        End Function
        Public Sub PrismVolumes(triangle As Double()(), ByRef cut As Double, ByRef fill As Double)
            Throw New NotImplementedException
        End Sub
    End Module
End Namespace
