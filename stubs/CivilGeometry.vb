' Part of the Civil 3D stand-in: the TIN engine behind its surfaces. Delaunay triangulation of a
' surface's points (incremental insertion with Lawson flips, clipped by the surface's boundaries),
' elevations, statistics and borders of a triangle list, and the volume (difference) surface of two.
Imports System.Runtime.CompilerServices
Imports Autodesk.AutoCAD.Interop.Common

Namespace Autodesk.AECC.Interop.Land
    ''' <summary>
    ''' Builds and queries triangulated surfaces from point lists. Triangulate first merges
    ''' near-duplicate points and runs an incremental Delaunay pass on centred, scaled coordinates.
    ''' It then adds points where boundary polygons cross those triangles, triangulates again, and
    ''' keeps or drops each triangle by testing its centroid against hide, outer and show
    ''' boundaries. The resulting lists of x,y,z triangles feed the elevation, statistics, border
    ''' and difference functions. For each list, those functions cache a grid index, border loops or
    ''' a difference result in weak tables under one lock, and check each entry against the list's
    ''' count and first, middle and last triangles. Difference triangulates the overlap of two
    ''' surfaces with comparison minus base as z, and PrismVolumes turns each such triangle into cut
    ''' and fill volumes.
    ''' </summary>
    Public Module CivilGeometry
        ''' <summary>Points closer than this in x and in y are one point of a surface.</summary>
        Private Const MergeTolerance As Double = 0.000001
        ''' <summary>A point this close (in plan) to a triangle or a border edge lies on it.</summary>
        Private Const EdgeTolerance As Double = 0.000001

        ' ------------------------------------------------------------ entities

        ''' <summary>x,y,z vertices of a polyline, feature line or other linear entity.</summary>
        Public Function EntityVertices(entity As Object) As List(Of Double())
            Dim result As New List(Of Double())
            If entity Is Nothing Then Return result
            If TypeOf entity Is AcadPolylineBase Then
                Dim pl = CType(entity, AcadPolylineBase)
                For Each v In pl.Vertices
                    result.Add(Point3(v))
                Next
                ' A closed polyline lists each corner once; callers close the loop themselves.
                If pl.Closed AndAlso result.Count > 1 AndAlso SamePlace(result(0), result(result.Count - 1)) Then result.RemoveAt(result.Count - 1)
            ElseIf TypeOf entity Is AeccLandFeatureLine Then
                For Each v In CType(entity, AeccLandFeatureLine).Vertices
                    result.Add(Point3(v))
                Next
            ElseIf TypeOf entity Is AcadLine Then
                Dim ln = CType(entity, AcadLine)
                result.Add(Point3(ln.StartPoint))
                result.Add(Point3(ln.EndPoint))
            ElseIf TypeOf entity Is AeccSurfaceBreakline Then
                For Each v In CType(entity, AeccSurfaceBreakline).Vertices
                    result.Add(Point3(v))
                Next
            ElseIf TypeOf entity Is AeccAlignment Then
                For Each v In CType(entity, AeccAlignment).Vertices
                    result.Add(Point3(v))
                Next
            ElseIf TypeOf entity Is AeccParcel Then
                For Each v In CType(entity, AeccParcel).Vertices
                    result.Add(Point3(v))
                Next
            Else
                Throw New ArgumentException("Not a linear entity: " & entity.GetType().Name)
            End If
            Return result
        End Function

        Private Function Point3(p As Object) As Double()
            Return New Double() {CDbl(p(0)), CDbl(p(1)), If(UBound(p) >= 2, CDbl(p(2)), 0.0)}
        End Function

        Private Function SamePlace(a As Double(), b As Double()) As Boolean
            Return Math.Abs(a(0) - b(0)) <= MergeTolerance AndAlso Math.Abs(a(1) - b(1)) <= MergeTolerance
        End Function

        ' ------------------------------------------------------------ triangulation

        ''' <summary>
        ''' Delaunay triangles (in plan, counter-clockwise) of the points, duplicates merged (the later
        ''' elevation wins); an outer (or show) boundary keeps the triangles whose centroid lies inside it,
        ''' a hide boundary drops them, a data clip boundary is ignored. Vertices are shared between the
        ''' triangles. Fewer than three points not on one line give no triangles.
        ''' </summary>
        Public Function Triangulate(points As List(Of Double()), boundaries As List(Of AeccSurfaceBoundary)) As List(Of Double()())
            Dim result As New List(Of Double()())
            If points Is Nothing Then Return result
            Dim pts = MergeDuplicates(points)
            If pts.Count < 3 Then Return result
            Dim tin As New Delaunay(pts)
            Dim tris = tin.Triangles()
            ' A (non-destructive) boundary cuts the triangles it crosses: its corners on the surface and
            ' its crossings of the triangles' edges become points, at the surface's elevation there.
            Dim cuts = BoundaryCuts(tris.Select(Function(t) New Double()() {pts(t(0)), pts(t(1)), pts(t(2))}).ToList(), boundaries)
            If cuts.Count > 0 Then
                pts = MergeDuplicates(pts.Concat(cuts).ToList())
                tin = New Delaunay(pts)
                tris = tin.Triangles()
            End If
            For Each t In tris
                Dim a = pts(t(0)), b = pts(t(1)), c = pts(t(2))
                If KeepTriangle((a(0) + b(0) + c(0)) / 3, (a(1) + b(1) + c(1)) / 3, boundaries) Then result.Add(New Double()() {a, b, c})
            Next
            Return result
        End Function

        Private Function BoundaryCuts(triangles As List(Of Double()()), boundaries As List(Of AeccSurfaceBoundary)) As List(Of Double())
            Dim cuts As New List(Of Double())
            If boundaries Is Nothing Then Return cuts
            For Each b In boundaries
                If b Is Nothing OrElse b.Polygon Is Nothing OrElse b.Polygon.Count < 3 Then Continue For
                For i = 0 To b.Polygon.Count - 1
                    Dim p = b.Polygon(i), q = b.Polygon((i + 1) Mod b.Polygon.Count)
                    Dim z = ElevationAt(triangles, p(0), p(1))
                    If Not Double.IsNaN(z) Then cuts.Add(New Double() {p(0), p(1), z})
                    For Each t In triangles
                        For k = 0 To 2
                            Dim a = t(k), c = t((k + 1) Mod 3)
                            Dim d = (q(0) - p(0)) * (c(1) - a(1)) - (q(1) - p(1)) * (c(0) - a(0))
                            If d = 0 Then Continue For
                            Dim u = ((a(0) - p(0)) * (c(1) - a(1)) - (a(1) - p(1)) * (c(0) - a(0))) / d
                            Dim v = ((a(0) - p(0)) * (q(1) - p(1)) - (a(1) - p(1)) * (q(0) - p(0))) / d
                            If u >= 0 AndAlso u <= 1 AndAlso v >= 0 AndAlso v <= 1 Then cuts.Add(New Double() {a(0) + v * (c(0) - a(0)), a(1) + v * (c(1) - a(1)), a(2) + v * (c(2) - a(2))})
                        Next
                    Next
                Next
            Next
            Return cuts
        End Function

        ''' <summary>The points with finite coordinates, as new x,y,z arrays, one per place.</summary>
        Private Function MergeDuplicates(points As List(Of Double())) As List(Of Double())
            Dim pts As New List(Of Double())
            Dim cells As New Dictionary(Of (Long, Long), Integer)
            For Each p In points
                If p Is Nothing OrElse p.Length < 2 Then Continue For
                Dim x = p(0), y = p(1), z = If(p.Length > 2, p(2), 0.0)
                If Double.IsNaN(x) OrElse Double.IsNaN(y) OrElse Double.IsInfinity(x) OrElse Double.IsInfinity(y) Then Continue For
                Dim kx = CLng(Math.Floor(x / MergeTolerance)), ky = CLng(Math.Floor(y / MergeTolerance))
                Dim found = -1
                For dx = -1L To 1L
                    For dy = -1L To 1L
                        Dim i As Integer
                        If cells.TryGetValue((kx + dx, ky + dy), i) AndAlso Math.Abs(pts(i)(0) - x) <= MergeTolerance AndAlso Math.Abs(pts(i)(1) - y) <= MergeTolerance Then found = i
                    Next
                Next
                If found >= 0 Then
                    pts(found)(2) = z
                Else
                    cells((kx, ky)) = pts.Count
                    pts.Add(New Double() {x, y, z})
                End If
            Next
            Return pts
        End Function

        Private Function KeepTriangle(x As Double, y As Double, boundaries As List(Of AeccSurfaceBoundary)) As Boolean
            If boundaries Is Nothing Then Return True
            For Each b In boundaries
                If b Is Nothing OrElse b.Polygon Is Nothing OrElse b.Polygon.Count < 3 Then Continue For
                Dim kind = CInt(b.BoundaryType)
                If (kind And CInt(AeccBoundaryType.aeccBoundaryHide)) <> 0 Then
                    If Geometry.PointInPolygon(x, y, b.Polygon) Then Return False
                ElseIf (kind And (CInt(AeccBoundaryType.aeccBoundaryOuter) Or CInt(AeccBoundaryType.aeccBoundaryShow))) <> 0 Then
                    If Not Geometry.PointInPolygon(x, y, b.Polygon) Then Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' Incremental Delaunay triangulation: points inserted in a snake order over a grid of cells,
        ''' located by a walk from the last triangle, then Lawson edge flips. Coordinates are centred and
        ''' scaled to about -1..1; three far-away points form the starting (super) triangle.
        ''' </summary>
        Private Class Delaunay
            Private Const Far As Double = 100000.0
            Private ReadOnly _n As Integer
            Private ReadOnly X As Double(), Y As Double()
            Private ReadOnly V As Integer(), N As Integer()
            Private _count As Integer
            Private _last As Integer
            Private ReadOnly _stack As New Stack(Of Integer)

            Public Sub New(pts As List(Of Double()))
                _n = pts.Count
                ReDim X(_n + 2), Y(_n + 2)
                Dim minX = Double.MaxValue, minY = Double.MaxValue, maxX = Double.MinValue, maxY = Double.MinValue
                For Each p In pts
                    minX = Math.Min(minX, p(0)) : maxX = Math.Max(maxX, p(0))
                    minY = Math.Min(minY, p(1)) : maxY = Math.Max(maxY, p(1))
                Next
                Dim cx = (minX + maxX) / 2, cy = (minY + maxY) / 2
                Dim s = Math.Max(maxX - minX, maxY - minY) / 2
                If s <= 0 Then s = 1
                For i = 0 To _n - 1
                    X(i) = (pts(i)(0) - cx) / s
                    Y(i) = (pts(i)(1) - cy) / s
                Next
                X(_n) = -Far : Y(_n) = -Far
                X(_n + 1) = Far : Y(_n + 1) = -Far
                X(_n + 2) = 0 : Y(_n + 2) = Far
                Dim capacity = 2 * (_n + 3) + 2
                ReDim V(3 * capacity - 1), N(3 * capacity - 1)
                V(0) = _n : V(1) = _n + 1 : V(2) = _n + 2
                N(0) = -1 : N(1) = -1 : N(2) = -1
                _count = 1
                _last = 0
                For Each i In InsertionOrder()
                    Insert(i)
                Next
            End Sub

            ''' <summary>Snake order over a grid of about two points a cell, so each walk is short.</summary>
            Private Function InsertionOrder() As Integer()
                Dim k = Math.Max(1, CInt(Math.Ceiling(Math.Sqrt(_n / 2.0))))
                Dim keys(_n - 1) As Long, order(_n - 1) As Integer
                For i = 0 To _n - 1
                    Dim row = Math.Min(k - 1, Math.Max(0, CInt(Math.Floor((Y(i) + 1) / 2 * k))))
                    Dim col = Math.Min(k - 1, Math.Max(0, CInt(Math.Floor((X(i) + 1) / 2 * k))))
                    If row Mod 2 = 1 Then col = k - 1 - col
                    keys(i) = (CLng(row) * k + col) * (_n + 1L) + i
                    order(i) = i
                Next
                Array.Sort(keys, order)
                Return order
            End Function

            Private Function Orient(a As Integer, b As Integer, c As Integer) As Double
                Return (X(b) - X(a)) * (Y(c) - Y(a)) - (Y(b) - Y(a)) * (X(c) - X(a))
            End Function

            ''' <summary>Positive when d lies inside the circle through a, b, c (counter-clockwise).</summary>
            Private Function InCircle(a As Integer, b As Integer, c As Integer, d As Integer) As Double
                Dim adx = X(a) - X(d), ady = Y(a) - Y(d)
                Dim bdx = X(b) - X(d), bdy = Y(b) - Y(d)
                Dim cdx = X(c) - X(d), cdy = Y(c) - Y(d)
                Return (adx * adx + ady * ady) * (bdx * cdy - cdx * bdy) +
                       (bdx * bdx + bdy * bdy) * (cdx * ady - adx * cdy) +
                       (cdx * cdx + cdy * cdy) * (adx * bdy - bdx * ady)
            End Function

            Private Function Length(a As Integer, b As Integer) As Double
                Return Math.Sqrt((X(b) - X(a)) ^ 2 + (Y(b) - Y(a)) ^ 2)
            End Function

            Private Sub SetTriangle(t As Integer, a As Integer, b As Integer, c As Integer, na As Integer, nb As Integer, nc As Integer)
                V(3 * t) = a : V(3 * t + 1) = b : V(3 * t + 2) = c
                N(3 * t) = na : N(3 * t + 1) = nb : N(3 * t + 2) = nc
            End Sub

            Private Sub ReplaceNeighbour(t As Integer, oldT As Integer, newT As Integer)
                If t < 0 Then Return
                For k = 0 To 2
                    If N(3 * t + k) = oldT Then
                        N(3 * t + k) = newT
                        Return
                    End If
                Next
            End Sub

            ''' <summary>The triangle containing point p (on its edges included).</summary>
            Private Function Locate(p As Integer) As Integer
                Dim t = _last, steps = 0
                Dim limit = 4 * _count + 100
                Do
                    Dim moved = False
                    For k = 0 To 2
                        Dim e = (k + steps) Mod 3
                        If Orient(V(3 * t + (e + 1) Mod 3), V(3 * t + (e + 2) Mod 3), p) < 0 Then
                            Dim nt = N(3 * t + e)
                            If nt >= 0 Then
                                t = nt
                                moved = True
                                Exit For
                            End If
                        End If
                    Next
                    If Not moved Then Return t
                    steps += 1
                    If steps > limit Then Exit Do
                Loop
                ' The walk went round in circles (rounding): look at every triangle.
                Dim best = 0, bestMin = Double.MinValue
                For t = 0 To _count - 1
                    Dim m = Math.Min(Orient(V(3 * t), V(3 * t + 1), p), Math.Min(Orient(V(3 * t + 1), V(3 * t + 2), p), Orient(V(3 * t + 2), V(3 * t), p)))
                    If m > bestMin Then bestMin = m : best = t
                Next
                Return best
            End Function

            Private Sub Insert(p As Integer)
                Dim t = Locate(p)
                ' On an edge (within rounding)? Then split the edge and both triangles beside it.
                For e = 0 To 2
                    Dim a = V(3 * t + (e + 1) Mod 3), b = V(3 * t + (e + 2) Mod 3)
                    If Math.Abs(Orient(a, b, p)) <= 0.000000000001 * Length(a, b) AndAlso N(3 * t + e) >= 0 Then
                        SplitEdge(t, e, p)
                        Return
                    End If
                Next
                Dim v0 = V(3 * t), v1 = V(3 * t + 1), v2 = V(3 * t + 2)
                Dim n0 = N(3 * t), n1 = N(3 * t + 1), n2 = N(3 * t + 2)
                Dim tb = _count, tc = _count + 1
                _count += 2
                SetTriangle(t, v0, v1, p, tb, tc, n2)
                SetTriangle(tb, v1, v2, p, tc, t, n0)
                SetTriangle(tc, v2, v0, p, t, tb, n1)
                ReplaceNeighbour(n0, t, tb)
                ReplaceNeighbour(n1, t, tc)
                _stack.Push(t) : _stack.Push(tb) : _stack.Push(tc)
                _last = t
                Legalize(p)
            End Sub

            Private Sub SplitEdge(t As Integer, i As Integer, p As Integer)
                Dim w = V(3 * t + i), a = V(3 * t + (i + 1) Mod 3), b = V(3 * t + (i + 2) Mod 3)
                Dim u = N(3 * t + i)
                Dim tA = N(3 * t + (i + 1) Mod 3), tB = N(3 * t + (i + 2) Mod 3)
                Dim j = 0
                While N(3 * u + j) <> t
                    j += 1
                End While
                Dim d = V(3 * u + j)
                Dim uB = N(3 * u + (j + 1) Mod 3), uA = N(3 * u + (j + 2) Mod 3)
                Dim t2 = _count, u2 = _count + 1
                _count += 2
                SetTriangle(t, w, a, p, u2, t2, tB)
                SetTriangle(t2, w, p, b, u, tA, t)
                SetTriangle(u, d, b, p, t2, u2, uA)
                SetTriangle(u2, d, p, a, t, uB, u)
                ReplaceNeighbour(tA, t, t2)
                ReplaceNeighbour(uB, u, u2)
                _stack.Push(t) : _stack.Push(t2) : _stack.Push(u) : _stack.Push(u2)
                _last = t
                Legalize(p)
            End Sub

            ''' <summary>Flips the edges opposite p that are not locally Delaunay.</summary>
            Private Sub Legalize(p As Integer)
                While _stack.Count > 0
                    Dim t = _stack.Pop()
                    Dim ip = -1
                    For k = 0 To 2
                        If V(3 * t + k) = p Then ip = k
                    Next
                    If ip < 0 Then Continue While
                    Dim u = N(3 * t + ip)
                    If u < 0 Then Continue While
                    Dim a = V(3 * t + (ip + 1) Mod 3), b = V(3 * t + (ip + 2) Mod 3)
                    Dim j = 0
                    While j < 3 AndAlso N(3 * u + j) <> t
                        j += 1
                    End While
                    If j = 3 Then Continue While
                    Dim d = V(3 * u + j)
                    If InCircle(p, a, b, d) > 0 AndAlso Orient(p, a, d) > 0 AndAlso Orient(p, d, b) > 0 Then
                        Dim tA = N(3 * t + (ip + 1) Mod 3), tB = N(3 * t + (ip + 2) Mod 3)
                        Dim uB = N(3 * u + (j + 1) Mod 3), uA = N(3 * u + (j + 2) Mod 3)
                        SetTriangle(t, p, a, d, uB, u, tB)
                        SetTriangle(u, p, d, b, uA, tA, t)
                        ReplaceNeighbour(uB, u, t)
                        ReplaceNeighbour(tA, t, u)
                        _stack.Push(t) : _stack.Push(u)
                    End If
                End While
            End Sub

            ''' <summary>
            ''' The triangles of the input points (indices, counter-clockwise): those touching the super
            ''' triangle removed, and any notch this leaves along the convex hull filled.
            ''' </summary>
            Public Function Triangles() As List(Of Integer())
                Dim list As New List(Of Integer())
                For t = 0 To _count - 1
                    Dim a = V(3 * t), b = V(3 * t + 1), c = V(3 * t + 2)
                    If a < _n AndAlso b < _n AndAlso c < _n AndAlso Orient(a, b, c) > 0 Then list.Add(New Integer() {a, b, c})
                Next
                FillHullNotches(list)
                Return list
            End Function

            Private Sub FillHullNotches(list As List(Of Integer()))
                If list.Count = 0 Then Return
                For pass = 1 To 100
                    Dim edges As New HashSet(Of Long)
                    For Each t In list
                        For k = 0 To 2
                            edges.Add(EdgeKey(t(k), t((k + 1) Mod 3)))
                        Next
                    Next
                    ' Border edges run with the triangles on their left: next vertex after each start.
                    Dim nextOf As New Dictionary(Of Integer, Integer)
                    Dim shared_ As New HashSet(Of Integer)
                    For Each t In list
                        For k = 0 To 2
                            Dim a = t(k), b = t((k + 1) Mod 3)
                            If Not edges.Contains(EdgeKey(b, a)) Then
                                If nextOf.ContainsKey(a) Then shared_.Add(a) Else nextOf(a) = b
                            End If
                        Next
                    Next
                    Dim touched As New HashSet(Of Integer)
                    Dim added = 0
                    For Each kv In nextOf.ToList()
                        Dim a = kv.Key, b = kv.Value, c As Integer
                        If shared_.Contains(a) OrElse shared_.Contains(b) OrElse Not nextOf.TryGetValue(b, c) Then Continue For
                        If c = a OrElse touched.Contains(a) OrElse touched.Contains(b) OrElse touched.Contains(c) Then Continue For
                        ' A right turn at b is a notch in what should be the convex hull.
                        If Orient(a, b, c) < -0.0000000001 * Length(a, b) * Length(b, c) Then
                            list.Add(New Integer() {a, c, b})
                            touched.Add(a) : touched.Add(b) : touched.Add(c)
                            added += 1
                        End If
                    Next
                    If added = 0 Then Exit For
                Next
            End Sub

            Private Function EdgeKey(a As Integer, b As Integer) As Long
                Return CLng(a) * (_n + 3L) + b
            End Function
        End Class

        ' ------------------------------------------------------------ vertices and caches

        ''' <summary>Distinct vertices (by x,y) of the triangles, in order of first use, as copies.</summary>
        Public Function Vertices(triangles As List(Of Double()())) As List(Of Double())
            Dim result As New List(Of Double())
            If triangles Is Nothing Then Return result
            Dim seen As New HashSet(Of (Long, Long))
            For Each t In triangles
                For Each p In t
                    If seen.Add(VertexKey(p)) Then result.Add(New Double() {p(0), p(1), p(2)})
                Next
            Next
            Return result
        End Function

        ''' <summary>Identity of a vertex: its x,y rounded to a tenth of the merge tolerance.</summary>
        Private Function VertexKey(p As Double()) As (Long, Long)
            Return (CLng(Math.Round(p(0) * 10000000.0)), CLng(Math.Round(p(1) * 10000000.0)))
        End Function

        ''' <summary>What a cached result was computed from: a triangle list is not expected to change.</summary>
        Private Structure ListSignature
            Public Count As Integer
            Public First As Object, Middle As Object, Last As Object
            Public Shared Function Create(list As List(Of Double()())) As ListSignature
                Dim s As New ListSignature With {.Count = list.Count}
                If list.Count > 0 Then
                    s.First = list(0) : s.Middle = list(list.Count \ 2) : s.Last = list(list.Count - 1)
                End If
                Return s
            End Function
            Public Function Matches(list As List(Of Double()())) As Boolean
                Return list.Count = Count AndAlso (Count = 0 OrElse (list(0) Is First AndAlso list(Count \ 2) Is Middle AndAlso list(Count - 1) Is Last))
            End Function
        End Structure

        Private ReadOnly CacheLock As New Object

        ' ------------------------------------------------------------ elevations

        ''' <summary>Triangles with their planes, bucketed on a uniform grid for point location.</summary>
        Private Class TriangleIndex
            Public Signature As ListSignature
            Public MinX, MinY, CellW, CellH As Double
            Public Cols, Rows As Integer
            Public CellStart As Integer(), CellItems As Integer()
            ' Per triangle: corners (counter-clockwise), elevations, twice the area, edge lengths.
            Public Ax, Ay, Bx, By, Cx, Cy, Za, Zb, Zc, Det, Lab, Lbc, Lca As Double()

            Public Sub New(triangles As List(Of Double()()))
                Signature = ListSignature.Create(triangles)
                Dim m = triangles.Count
                ReDim Ax(m - 1), Ay(m - 1), Bx(m - 1), By(m - 1), Cx(m - 1), Cy(m - 1), Za(m - 1), Zb(m - 1), Zc(m - 1), Det(m - 1), Lab(m - 1), Lbc(m - 1), Lca(m - 1)
                MinX = Double.MaxValue : MinY = Double.MaxValue
                Dim maxX = Double.MinValue, maxY = Double.MinValue
                For i = 0 To m - 1
                    Dim a = triangles(i)(0), b = triangles(i)(1), c = triangles(i)(2)
                    Dim d = (b(0) - a(0)) * (c(1) - a(1)) - (b(1) - a(1)) * (c(0) - a(0))
                    If d < 0 Then
                        Dim s = b : b = c : c = s
                        d = -d
                    End If
                    Ax(i) = a(0) : Ay(i) = a(1) : Za(i) = a(2)
                    Bx(i) = b(0) : By(i) = b(1) : Zb(i) = b(2)
                    Cx(i) = c(0) : Cy(i) = c(1) : Zc(i) = c(2)
                    Det(i) = d
                    Lab(i) = Math.Sqrt((b(0) - a(0)) ^ 2 + (b(1) - a(1)) ^ 2)
                    Lbc(i) = Math.Sqrt((c(0) - b(0)) ^ 2 + (c(1) - b(1)) ^ 2)
                    Lca(i) = Math.Sqrt((a(0) - c(0)) ^ 2 + (a(1) - c(1)) ^ 2)
                    MinX = Math.Min(MinX, Math.Min(a(0), Math.Min(b(0), c(0))))
                    MinY = Math.Min(MinY, Math.Min(a(1), Math.Min(b(1), c(1))))
                    maxX = Math.Max(maxX, Math.Max(a(0), Math.Max(b(0), c(0))))
                    maxY = Math.Max(maxY, Math.Max(a(1), Math.Max(b(1), c(1))))
                Next
                If m = 0 Then Return
                MinX -= EdgeTolerance : MinY -= EdgeTolerance : maxX += EdgeTolerance : maxY += EdgeTolerance
                Dim w = maxX - MinX, h = maxY - MinY
                ' About one triangle a cell.
                Dim cellsWanted = Math.Max(1, Math.Min(m, 1000000))
                Dim side = Math.Sqrt(w * h / cellsWanted)
                Cols = Math.Max(1, Math.Min(2000, CInt(Math.Ceiling(w / side))))
                Rows = Math.Max(1, Math.Min(2000, CInt(Math.Ceiling(h / side))))
                CellW = w / Cols : CellH = h / Rows
                Dim counts(Cols * Rows) As Integer
                For pass = 0 To 1
                    If pass = 1 Then
                        ReDim CellStart(Cols * Rows)
                        For k = 0 To Cols * Rows - 1
                            CellStart(k + 1) = CellStart(k) + counts(k)
                        Next
                        ReDim CellItems(CellStart(Cols * Rows) - 1)
                        Array.Clear(counts, 0, counts.Length)
                    End If
                    For i = 0 To m - 1
                        Dim c0 = ColOf(Math.Min(Ax(i), Math.Min(Bx(i), Cx(i))) - EdgeTolerance), c1 = ColOf(Math.Max(Ax(i), Math.Max(Bx(i), Cx(i))) + EdgeTolerance)
                        Dim r0 = RowOf(Math.Min(Ay(i), Math.Min(By(i), Cy(i))) - EdgeTolerance), r1 = RowOf(Math.Max(Ay(i), Math.Max(By(i), Cy(i))) + EdgeTolerance)
                        For r = r0 To r1
                            For c = c0 To c1
                                Dim cell = r * Cols + c
                                If pass = 1 Then CellItems(CellStart(cell) + counts(cell)) = i
                                counts(cell) += 1
                            Next
                        Next
                    Next
                Next
            End Sub

            Private Function ColOf(x As Double) As Integer
                Return Math.Max(0, Math.Min(Cols - 1, CInt(Math.Floor((x - MinX) / CellW))))
            End Function

            Private Function RowOf(y As Double) As Integer
                Return Math.Max(0, Math.Min(Rows - 1, CInt(Math.Floor((y - MinY) / CellH))))
            End Function

            ''' <summary>The triangle holding (x,y), its edges (within the tolerance) included; -1 if none.</summary>
            Public Function Find(x As Double, y As Double, ByRef l1 As Double, ByRef l2 As Double, ByRef l3 As Double) As Integer
                If CellStart Is Nothing OrElse Double.IsNaN(x) OrElse Double.IsNaN(y) Then Return -1
                If x < MinX OrElse y < MinY OrElse x > MinX + Cols * CellW OrElse y > MinY + Rows * CellH Then Return -1
                Dim cell = RowOf(y) * Cols + ColOf(x)
                Dim best = -1, bestWorst = Double.MinValue
                For k = CellStart(cell) To CellStart(cell + 1) - 1
                    Dim i = CellItems(k)
                    Dim dab = (Bx(i) - Ax(i)) * (y - Ay(i)) - (By(i) - Ay(i)) * (x - Ax(i))
                    Dim dbc = (Cx(i) - Bx(i)) * (y - By(i)) - (Cy(i) - By(i)) * (x - Bx(i))
                    Dim dca = (Ax(i) - Cx(i)) * (y - Cy(i)) - (Ay(i) - Cy(i)) * (x - Cx(i))
                    If dab >= 0 AndAlso dbc >= 0 AndAlso dca >= 0 AndAlso Det(i) > 0 Then
                        l1 = dbc / Det(i) : l2 = dca / Det(i) : l3 = dab / Det(i)
                        Return i
                    End If
                    ' Outside by at most the tolerance: remember the nearest such triangle.
                    Dim worst = Math.Min(dab / Math.Max(Lab(i), 1.0E-300), Math.Min(dbc / Math.Max(Lbc(i), 1.0E-300), dca / Math.Max(Lca(i), 1.0E-300)))
                    If worst >= -EdgeTolerance AndAlso worst > bestWorst AndAlso Det(i) > 0 Then
                        best = i : bestWorst = worst
                    End If
                Next
                If best >= 0 Then
                    Dim i = best
                    l1 = ((Cx(i) - Bx(i)) * (y - By(i)) - (Cy(i) - By(i)) * (x - Bx(i))) / Det(i)
                    l2 = ((Ax(i) - Cx(i)) * (y - Cy(i)) - (Ay(i) - Cy(i)) * (x - Cx(i))) / Det(i)
                    l3 = 1 - l1 - l2
                End If
                Return best
            End Function

            Public Function Elevation(x As Double, y As Double) As Double
                Dim l1, l2, l3 As Double
                Dim i = Find(x, y, l1, l2, l3)
                If i < 0 Then Return Double.NaN
                Return l1 * Za(i) + l2 * Zb(i) + l3 * Zc(i)
            End Function
        End Class

        Private ReadOnly Indexes As New ConditionalWeakTable(Of List(Of Double()()), TriangleIndex)

        Private Function IndexOf(triangles As List(Of Double()())) As TriangleIndex
            SyncLock CacheLock
                Dim index As TriangleIndex = Nothing
                If Indexes.TryGetValue(triangles, index) Then
                    If index.Signature.Matches(triangles) Then Return index
                    Indexes.Remove(triangles)
                End If
                index = New TriangleIndex(triangles)
                Indexes.Add(triangles, index)
                Return index
            End SyncLock
        End Function

        ''' <summary>Elevation at x,y on the plane of the triangle holding it; NaN outside all triangles.</summary>
        Public Function ElevationAt(triangles As List(Of Double()()), x As Double, y As Double) As Double
            If triangles Is Nothing OrElse triangles.Count = 0 Then Return Double.NaN
            Return IndexOf(triangles).Elevation(x, y)
        End Function

        ' ------------------------------------------------------------ statistics

        Public Function SurfaceStatistics(triangles As List(Of Double()())) As AeccSurfaceStatistics
            Dim st As New AeccSurfaceStatistics
            If triangles Is Nothing OrElse triangles.Count = 0 Then Return st
            Dim minZ = Double.MaxValue, maxZ = Double.MinValue
            Dim area2 = 0.0, area3 = 0.0, volume = 0.0, grade = 0.0
            For Each t In triangles
                Dim a = t(0), b = t(1), c = t(2)
                For Each p In t
                    minZ = Math.Min(minZ, p(2)) : maxZ = Math.Max(maxZ, p(2))
                Next
                Dim ux = b(0) - a(0), uy = b(1) - a(1), uz = b(2) - a(2)
                Dim vx = c(0) - a(0), vy = c(1) - a(1), vz = c(2) - a(2)
                Dim nx = uy * vz - uz * vy, ny = uz * vx - ux * vz, nz = ux * vy - uy * vx
                Dim plan = Math.Abs(nz) / 2
                area2 += plan
                area3 += Math.Sqrt(nx * nx + ny * ny + nz * nz) / 2
                volume += plan * (a(2) + b(2) + c(2)) / 3
                If nz <> 0 Then grade += plan * Math.Sqrt(nx * nx + ny * ny) / Math.Abs(nz) * 100
            Next
            st.MinElevation = minZ
            st.MaxElevation = maxZ
            st.Area2d = area2
            st.Area3d = area3
            st.MeanElevation = If(area2 > 0, volume / area2, 0)
            st.MeanGrade = If(area2 > 0, grade / area2, 0)
            st.NumberOfPoints = Vertices(triangles).Count
            st.NumberOfTriangles = triangles.Count
            Return st
        End Function

        ' ------------------------------------------------------------ borders

        Private Class BorderData
            Public Signature As ListSignature
            Public Loops As New List(Of List(Of Double()))
        End Class

        Private ReadOnly BorderCache As New ConditionalWeakTable(Of List(Of Double()()), BorderData)

        Private Function BordersOf(triangles As List(Of Double()())) As BorderData
            SyncLock CacheLock
                Dim data As BorderData = Nothing
                If BorderCache.TryGetValue(triangles, data) Then
                    If data.Signature.Matches(triangles) Then Return data
                    BorderCache.Remove(triangles)
                End If
                data = New BorderData With {.Signature = ListSignature.Create(triangles), .Loops = ComputeBorders(triangles)}
                BorderCache.Add(triangles, data)
                Return data
            End SyncLock
        End Function

        ''' <summary>
        ''' The border loops of the triangles (edges of one triangle only), each counter-clockwise,
        ''' without repeating its first point; the largest (outer) loop first.
        ''' </summary>
        Public Function Borders(triangles As List(Of Double()())) As List(Of List(Of Double()))
            Dim result As New List(Of List(Of Double()))
            If triangles Is Nothing OrElse triangles.Count = 0 Then Return result
            For Each lp In BordersOf(triangles).Loops
                result.Add(lp.Select(Function(p) New Double() {p(0), p(1), p(2)}).ToList())
            Next
            Return result
        End Function

        Private Function ComputeBorders(triangles As List(Of Double()())) As List(Of List(Of Double()))
            ' Number the vertices by place.
            Dim ids As New Dictionary(Of (Long, Long), Integer)
            Dim pts As New List(Of Double())
            Dim tris As New List(Of Integer())
            For Each t In triangles
                Dim tri(2) As Integer
                For k = 0 To 2
                    Dim key = VertexKey(t(k))
                    Dim id As Integer
                    If Not ids.TryGetValue(key, id) Then
                        id = pts.Count
                        ids(key) = id
                        pts.Add(t(k))
                    End If
                    tri(k) = id
                Next
                If tri(0) = tri(1) OrElse tri(1) = tri(2) OrElse tri(2) = tri(0) Then Continue For
                Dim a = pts(tri(0)), b = pts(tri(1)), c = pts(tri(2))
                If (b(0) - a(0)) * (c(1) - a(1)) - (b(1) - a(1)) * (c(0) - a(0)) < 0 Then
                    Dim s = tri(1) : tri(1) = tri(2) : tri(2) = s
                End If
                tris.Add(tri)
            Next
            ' Edges used once, directed with their triangle on the left.
            Dim uses As New Dictionary(Of (Integer, Integer), Integer)
            For Each t In tris
                For k = 0 To 2
                    Dim a = t(k), b = t((k + 1) Mod 3)
                    Dim key = (Math.Min(a, b), Math.Max(a, b))
                    Dim c As Integer
                    uses.TryGetValue(key, c)
                    uses(key) = c + 1
                Next
            Next
            Dim outgoing As New Dictionary(Of Integer, List(Of Integer))
            Dim edgeCount = 0
            For Each t In tris
                For k = 0 To 2
                    Dim a = t(k), b = t((k + 1) Mod 3)
                    If uses((Math.Min(a, b), Math.Max(a, b))) = 1 Then
                        If Not outgoing.ContainsKey(a) Then outgoing(a) = New List(Of Integer)
                        outgoing(a).Add(b)
                        edgeCount += 1
                    End If
                Next
            Next
            ' Chain them: at a vertex where two loops touch, take the edge turning most to the right
            ' (the first one clockwise from the way back), so that each loop closes on itself.
            Dim loops As New List(Of List(Of Double()))
            For Each start In outgoing.Keys.OrderBy(Function(i) i).ToList()
                While outgoing(start).Count > 0
                    Dim ids_ As New List(Of Integer) From {start}
                    Dim prev = start, cur = outgoing(start)(0)
                    outgoing(start).RemoveAt(0)
                    Dim guard = 0
                    While cur <> start AndAlso guard <= edgeCount
                        guard += 1
                        ids_.Add(cur)
                        Dim outs As List(Of Integer) = Nothing
                        If Not outgoing.TryGetValue(cur, outs) OrElse outs.Count = 0 Then Exit While
                        Dim back = Math.Atan2(pts(prev)(1) - pts(cur)(1), pts(prev)(0) - pts(cur)(0))
                        Dim bestK = 0, bestAngle = Double.MaxValue
                        For k = 0 To outs.Count - 1
                            Dim ang = Math.Atan2(pts(outs(k))(1) - pts(cur)(1), pts(outs(k))(0) - pts(cur)(0))
                            Dim cw = back - ang
                            If cw <= 0 Then cw += 2 * Math.PI
                            If cw <= 0 Then cw += 2 * Math.PI
                            If cw < bestAngle Then bestAngle = cw : bestK = k
                        Next
                        prev = cur
                        cur = outs(bestK)
                        outs.RemoveAt(bestK)
                    End While
                    If ids_.Count < 3 Then Continue While
                    Dim lp = ids_.Select(Function(i) pts(i)).ToList()
                    If Geometry.SignedArea(lp) < 0 Then lp.Reverse(1, lp.Count - 1)
                    loops.Add(lp)
                End While
            Next
            Return loops.OrderByDescending(Function(l) Math.Abs(Geometry.SignedArea(l))).ToList()
        End Function

        ''' <summary>True when p lies (in plan, within the tolerance) on a border edge of the triangles.</summary>
        Public Function OnBorder(triangles As List(Of Double()()), p As Double()) As Boolean
            If triangles Is Nothing OrElse triangles.Count = 0 OrElse p Is Nothing Then Return False
            For Each lp In BordersOf(triangles).Loops
                For i = 0 To lp.Count - 1
                    If SegmentDistance(p(0), p(1), lp(i), lp((i + 1) Mod lp.Count)) <= EdgeTolerance Then Return True
                Next
            Next
            Return False
        End Function

        Private Function SegmentDistance(x As Double, y As Double, a As Double(), b As Double()) As Double
            Dim dx = b(0) - a(0), dy = b(1) - a(1), l2 = dx * dx + dy * dy
            Dim t = If(l2 = 0, 0, Math.Max(0, Math.Min(1, ((x - a(0)) * dx + (y - a(1)) * dy) / l2)))
            Return Math.Sqrt((x - a(0) - t * dx) ^ 2 + (y - a(1) - t * dy) ^ 2)
        End Function

        ' ------------------------------------------------------------ volumes

        Private Class DifferenceData
            Public Comparison As WeakReference
            Public BaseSignature As ListSignature, ComparisonSignature As ListSignature
            Public Result As List(Of Double()())
        End Class

        Private ReadOnly DifferenceCache As New ConditionalWeakTable(Of List(Of Double()()), DifferenceData)

        ''' <summary>
        ''' Triangles of the volume surface (z = comparison - base) over the area both surfaces cover.
        ''' The result is cached against the two lists, which are not expected to change.
        ''' </summary>
        Public Function Difference(baseTriangles As List(Of Double()()), comparisonTriangles As List(Of Double()())) As List(Of Double()())
            If baseTriangles Is Nothing OrElse comparisonTriangles Is Nothing OrElse baseTriangles.Count = 0 OrElse comparisonTriangles.Count = 0 Then Return New List(Of Double()())
            SyncLock CacheLock
                Dim data As DifferenceData = Nothing
                If DifferenceCache.TryGetValue(baseTriangles, data) Then
                    If data.Comparison.Target Is comparisonTriangles AndAlso data.BaseSignature.Matches(baseTriangles) AndAlso data.ComparisonSignature.Matches(comparisonTriangles) Then Return data.Result
                    DifferenceCache.Remove(baseTriangles)
                End If
            End SyncLock
            Dim result = ComputeDifference(baseTriangles, comparisonTriangles)
            SyncLock CacheLock
                DifferenceCache.Remove(baseTriangles)
                DifferenceCache.Add(baseTriangles, New DifferenceData With {
                    .Comparison = New WeakReference(comparisonTriangles),
                    .BaseSignature = ListSignature.Create(baseTriangles),
                    .ComparisonSignature = ListSignature.Create(comparisonTriangles),
                    .Result = result})
            End SyncLock
            Return result
        End Function

        Private Function ComputeDifference(base As List(Of Double()()), comparison As List(Of Double()())) As List(Of Double()())
            Dim pts As New List(Of Double())
            ' Each surface's points that the other covers.
            For Each p In Vertices(base)
                If Not Double.IsNaN(ElevationAt(comparison, p(0), p(1))) Then pts.Add(p)
            Next
            For Each p In Vertices(comparison)
                If Not Double.IsNaN(ElevationAt(base, p(0), p(1))) Then pts.Add(p)
            Next
            ' Where the borders cross, so that the overlap is covered to its corners.
            Dim baseEdges = BorderEdges(base), comparisonEdges = BorderEdges(comparison)
            For Each a In baseEdges
                For Each b In comparisonEdges
                    If Math.Max(a(0), a(2)) < Math.Min(b(0), b(2)) OrElse Math.Max(b(0), b(2)) < Math.Min(a(0), a(2)) OrElse
                       Math.Max(a(1), a(3)) < Math.Min(b(1), b(3)) OrElse Math.Max(b(1), b(3)) < Math.Min(a(1), a(3)) Then Continue For
                    Dim x = Geometry.SegmentIntersection(a, b)
                    If x IsNot Nothing Then pts.Add(New Double() {x(0), x(1), 0})
                Next
            Next
            Dim result As New List(Of Double()())
            If pts.Count < 3 Then Return result
            Dim dz As New Dictionary(Of Double(), Double())(New ReferenceComparer)
            For Each t In Triangulate(pts, Nothing)
                Dim cx = (t(0)(0) + t(1)(0) + t(2)(0)) / 3, cy = (t(0)(1) + t(1)(1) + t(2)(1)) / 3
                If Double.IsNaN(ElevationAt(base, cx, cy)) OrElse Double.IsNaN(ElevationAt(comparison, cx, cy)) Then Continue For
                Dim tri = New Double(2)() {}
                For k = 0 To 2
                    Dim v As Double() = Nothing
                    If Not dz.TryGetValue(t(k), v) Then
                        Dim z = ElevationAt(comparison, t(k)(0), t(k)(1)) - ElevationAt(base, t(k)(0), t(k)(1))
                        v = New Double() {t(k)(0), t(k)(1), z}
                        dz(t(k)) = v
                    End If
                    tri(k) = v
                Next
                If Double.IsNaN(tri(0)(2)) OrElse Double.IsNaN(tri(1)(2)) OrElse Double.IsNaN(tri(2)(2)) Then Continue For
                result.Add(tri)
            Next
            Return result
        End Function

        ''' <summary>Border edges of the triangles as x1,y1,x2,y2.</summary>
        Private Function BorderEdges(triangles As List(Of Double()())) As List(Of Double())
            Dim edges As New List(Of Double())
            For Each lp In BordersOf(triangles).Loops
                For i = 0 To lp.Count - 1
                    Dim a = lp(i), b = lp((i + 1) Mod lp.Count)
                    edges.Add(New Double() {a(0), a(1), b(0), b(1)})
                Next
            Next
            Return edges
        End Function

        Private Class ReferenceComparer
            Implements IEqualityComparer(Of Double())
            Public Overloads Function Equals(a As Double(), b As Double()) As Boolean Implements IEqualityComparer(Of Double()).Equals
                Return a Is b
            End Function
            Public Overloads Function GetHashCode(a As Double()) As Integer Implements IEqualityComparer(Of Double()).GetHashCode
                Return RuntimeHelpers.GetHashCode(a)
            End Function
        End Class

        ''' <summary>
        ''' Adds the volume between the triangle (z = comparison - base) and z = 0: below zero to cut,
        ''' above to fill; a triangle crossing zero is split along its zero line.
        ''' </summary>
        Public Sub PrismVolumes(triangle As Double()(), ByRef cut As Double, ByRef fill As Double)
            Dim a = triangle(0), b = triangle(1), c = triangle(2)
            Dim area = Math.Abs((b(0) - a(0)) * (c(1) - a(1)) - (b(1) - a(1)) * (c(0) - a(0))) / 2
            If area = 0 Then Return
            Dim z = New Double() {a(2), b(2), c(2)}
            Dim net = area * (z(0) + z(1) + z(2)) / 3
            Dim pos = z.Count(Function(v) v > 0), neg = z.Count(Function(v) v < 0)
            If neg = 0 Then
                fill += net
            ElseIf pos = 0 Then
                cut -= net
            ElseIf pos = 1 Then
                ' One vertex above zero: the part above is a smaller triangle on that corner.
                Dim k = Array.FindIndex(z, Function(v) v > 0)
                Dim above = LoneCornerVolume(area, z(k), z((k + 1) Mod 3), z((k + 2) Mod 3))
                fill += above
                cut += above - net
            Else
                Dim k = Array.FindIndex(z, Function(v) v < 0)
                Dim below = LoneCornerVolume(area, -z(k), -z((k + 1) Mod 3), -z((k + 2) Mod 3))
                cut += below
                fill += net + below
            End If
        End Sub

        ''' <summary>Volume over zero of the corner piece of a triangle whose corner z0 &gt; 0 and z1, z2 &lt;= 0.</summary>
        Private Function LoneCornerVolume(area As Double, z0 As Double, z1 As Double, z2 As Double) As Double
            Dim f1 = z0 / (z0 - z1), f2 = z0 / (z0 - z2)
            Return area * f1 * f2 * z0 / 3
        End Function
    End Module
End Namespace
