' Stand-in for Civil 3D's COM interop (Autodesk.AECC.Interop.Land and .UiLand): surfaces, sites,
' feature lines, parcels, alignments, points and point groups of the in-memory drawing. Civil 3D is
' not rebuilt; its surfaces answer from their own data: a TIN surface triangulates (Delaunay) its
' points, breakline vertices and boundaries, and a volume surface compares two surfaces.
Imports System.Collections
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Namespace Autodesk.AECC.Interop.Land

    ''' <summary>
    ''' The collections here register each added object with the drawing and keep it in their own
    ''' list, and Item looks objects up by index or by name, ignoring case. A surface caches its
    ''' triangles. The adding and removing methods for point files, boundaries and breaklines clear
    ''' that cache, as do Rebuild and PasteSurface, so the next query triangulates again. A volume
    ''' surface keeps no cache and recomputes the difference of its base and comparison surfaces on
    ''' every call.
    ''' </summary>
    Public Class AeccDatabase
    End Class

    Public Enum AeccBoundaryVisibility
        aeccBoundaryVisible = 0
    End Enum

    ''' <summary>A keyed list with Civil's Item(index or name) and Count.</summary>
    Public Class AeccCollection(Of T As AcadObject)
        Implements IEnumerable
        Friend ReadOnly Items As New List(Of T)
        Friend Document As AcadDocument

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As T
            Get
                If TypeOf Index Is String Then
                    Dim found = Find(CStr(Index))
                    If found Is Nothing Then Throw New ArgumentException("Not found: " & Index)
                    Return found
                End If
                Return Items(CInt(Index))
            End Get
        End Property

        Friend Function Find(name As String) As T
            Return Items.FirstOrDefault(Function(x) String.Equals(CallByName(x, "Name", CallType.Get), name, StringComparison.OrdinalIgnoreCase))
        End Function

        Friend Function Adopt(x As T) As T
            Document.Register(x)
            Items.Add(x)
            Return x
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToArray().GetEnumerator()
        End Function
    End Class

    ' ---------------------------------------------------------------- surfaces

    Public Class AeccSurfaceStyle
        Inherits AcadObject
        Public Property Name As String = ""
    End Class

    Public Class AeccSurfaceStyles
        Inherits AeccCollection(Of AeccSurfaceStyle)
        Public Function Add(Name As String) As AeccSurfaceStyle
            Dim s = New AeccSurfaceStyle With {.Name = Name}
            Items.Add(s)
            Return s
        End Function
    End Class

    Public Class AeccTinCreationData
        Public Property Name As String = ""
        Public Property Description As String = ""
        Public Property Style As Object = ""
        Public Property Layer As String = "0"
        Public Property BaseLayer As String = "0"
    End Class

    Public Class AeccTinVolumeCreationData
        Inherits AeccTinCreationData
        Public Property BaseSurface As AeccSurface
        Public Property ComparisonSurface As AeccSurface
    End Class

    Public Class AeccSurfaceBoundary
        Inherits AcadObject
        Public Property Name As String = ""
        Public Property BoundaryType As AeccBoundaryType
        Friend Polygon As New List(Of Double())
    End Class

    Public Class AeccSurfaceBreakline
        Inherits AcadObject
        Public Property Description As String = ""
        Friend Vertices As New List(Of Double())
        ''' <summary>The feature line it was made from: a rebuild takes up its current elevations.</summary>
        Friend Source As AeccLandFeatureLine
    End Class

    Public Class AeccSurfaceBoundaries
        Friend ReadOnly Items As New List(Of AeccSurfaceBoundary)
        Friend Surface As AeccSurface

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>
        ''' NonDestructive and MidOrdinate are ignored, so the boundary is only the entity's
        ''' vertices. Civil 3D uses the mid-ordinate distance to turn curves into chords and the
        ''' non-destructive flag to decide whether triangles are clipped at the boundary.
        ''' </summary>
        Public Function Add(Entity As Object, Name As String, BoundaryType As AeccBoundaryType, NonDestructive As Boolean, MidOrdinate As Double) As AeccSurfaceBoundary
            Dim b = New AeccSurfaceBoundary With {.Name = Name, .BoundaryType = BoundaryType}
            b.Polygon.AddRange(CivilGeometry.EntityVertices(Entity))
            Items.Add(b)
            Surface.Invalidate()
            Return b
        End Function

        Public Sub Remove(Index As Object, DeleteType As AeccDeleteDefinitionFromType)
            If TypeOf Index Is String Then
                Items.RemoveAll(Function(b) b.Name = CStr(Index))
            Else
                Items.RemoveAt(CInt(Index))
            End If
            Surface.Invalidate()
        End Sub
    End Class

    Public Class AeccSurfaceBreaklines
        Friend ReadOnly Items As New List(Of AeccSurfaceBreakline)
        Friend Surface As AeccSurface

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>Adds the entities' vertices (with their elevations) as a breakline; returns the (first) breakline.</summary>
        Public Function AddStandardBreakline(Entities As Object, Description As String, MidOrdinate As Double) As Object
            ' MidOrdinate is ignored, so a curved entity gives only its vertices. Civil 3D adds
            ' chord points along curves by that distance.
            Dim added As New List(Of AeccSurfaceBreakline)
            For Each e In Entities
                Dim b = New AeccSurfaceBreakline With {.Description = Description, .Source = TryCast(e, AeccLandFeatureLine)}
                b.Vertices.AddRange(CivilGeometry.EntityVertices(e))
                Items.Add(b)
                added.Add(b)
            Next
            Surface.Invalidate()
            Return If(added.Count > 0, added(0), Nothing)
        End Function

        Public Sub Remove(Index As Object)
            If TypeOf Index Is String Then
                Items.RemoveAll(Function(b) b.Description = CStr(Index))
            Else
                Items.RemoveAt(CInt(Index))
            End If
            Surface.Invalidate()
        End Sub
    End Class

    ''' <summary>Point files added to a surface: "PENZ (space delimited)" text files.</summary>
    Public Class AeccSurfacePointFiles
        Friend Surface As AeccSurface
        ''' <summary>
        ''' Format and the three flags are ignored. A line with four or more fields is always read
        ''' as number, easting, northing and elevation, and a line with three fields as easting,
        ''' northing and elevation. Civil 3D reads the columns in the order the named format gives.
        ''' </summary>
        Public Sub Add(FileName As Object, Format As String, Optional UseAdjustment As Boolean = False, Optional DoCoordinateTransformation As Boolean = False, Optional Optimize As Boolean = False)
            For Each line In IO.File.ReadAllLines(CStr(FileName).Replace("\"c, IO.Path.DirectorySeparatorChar))
                Dim f = line.Split(New Char() {" "c, ","c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If f.Length >= 4 Then
                    Surface.SourcePoints.Add(New Double() {Val(f(1)), Val(f(2)), Val(f(3))})
                ElseIf f.Length = 3 Then
                    Surface.SourcePoints.Add(New Double() {Val(f(0)), Val(f(1)), Val(f(2))})
                End If
            Next
            Surface.Invalidate()
        End Sub
    End Class

    Public Class AeccSurfaceStatistics
        Public Property MinElevation As Double
        Public Property MaxElevation As Double
        Public Property MeanElevation As Double
        Public Property Area2d As Double
        Public Property Area3d As Double
        Public Property MeanGrade As Double
        Public Property NumberOfPoints As Integer
        Public Property NumberOfTriangles As Integer
        Public Property CutVolume As Double
        Public Property FillVolume As Double
        Public Property NetVolume As Double
    End Class

    Public Class AeccElevationRegion
        Public Property Color As Object
        Public Property MinimumElevation As Double
        Public Property MaximumElevation As Double
    End Class

    Public Class AeccSurfaceElevationAnalysis
        Friend Surface As AeccSurface
        Private ReadOnly _regions As New List(Of AeccElevationRegion)

        ''' <summary>Splits the surface's range of elevations into equal regions.</summary>
        Public Sub CalculateElevationRegions(NumberOfRegions As Integer, UseDefaultScheme As Boolean)
            ' UseDefaultScheme is ignored and no region gets a color, so Color stays Nothing.
            ' Civil 3D colors the regions from its scheme.
            Dim st = Surface.Statistics
            _regions.Clear()
            For i = 0 To NumberOfRegions - 1
                Dim w = (st.MaxElevation - st.MinElevation) / NumberOfRegions
                _regions.Add(New AeccElevationRegion With {.MinimumElevation = st.MinElevation + i * w, .MaximumElevation = st.MinElevation + (i + 1) * w})
            Next
        End Sub

        Public ReadOnly Property ElevationRegions(Index As Integer) As AeccElevationRegion
            Get
                Return _regions(Index)
            End Get
        End Property
    End Class

    Public Class AeccSurfaceAnalysis
        Public Property ElevationAnalysis As AeccSurfaceElevationAnalysis
    End Class

    ''' <summary>A surface: its own points, breaklines and boundaries, triangulated on demand.</summary>
    Public Class AeccSurface
        Inherits AcadObject
        Public Property Name As String = ""
        Public Property Description As String = ""
        Public Property Style As Object = ""
        Friend SourcePoints As New List(Of Double())
        Public ReadOnly Property Boundaries As New AeccSurfaceBoundaries
        Public ReadOnly Property Breaklines As New AeccSurfaceBreaklines
        Private _triangles As List(Of Double()())
        Public Overrides ReadOnly Property ObjectName As String = "AeccDbSurfaceTin"
        Public Overrides ReadOnly Property DxfName As String = "AECC_TIN_SURFACE"

        Public Sub New()
            Boundaries.Surface = Me
            Breaklines.Surface = Me
        End Sub

        Friend Sub Invalidate()
            _triangles = Nothing
        End Sub

        ''' <summary>Triangles (three x,y,z points each) of the surface.</summary>
        Friend Overridable Function Triangles() As List(Of Double()())
            If _triangles Is Nothing Then
                Dim pts As New List(Of Double())(SourcePoints)
                For Each b In Breaklines.Items
                    pts.AddRange(b.Vertices)
                Next
                _triangles = CivilGeometry.Triangulate(pts, Boundaries.Items)
            End If
            Return _triangles
        End Function

        Public Sub Rebuild()
            For Each b In Breaklines.Items.Where(Function(x) x.Source IsNot Nothing)
                b.Vertices = CivilGeometry.EntityVertices(b.Source)
            Next
            Invalidate()
        End Sub

        ''' <summary>The surface's points as a flat x,y,z array.</summary>
        Public ReadOnly Property Points As Object
            Get
                Dim flat As New List(Of Double)
                For Each p In CivilGeometry.Vertices(Triangles())
                    flat.AddRange(p)
                Next
                Return flat.ToArray()
            End Get
        End Property

        ''' <summary>Civil 3D answers -99999.99 (no elevation) for a point outside the surface.</summary>
        Public Function FindElevationAtXY(X As Double, Y As Double) As Double
            Dim z = CivilGeometry.ElevationAt(Triangles(), X, Y)
            Return If(Double.IsNaN(z), -99999.99, z)
        End Function

        Public Overridable ReadOnly Property Statistics As AeccSurfaceStatistics
            Get
                Return CivilGeometry.SurfaceStatistics(Triangles())
            End Get
        End Property

        ''' <summary>Adds each border loop of the surface to model space as a 3D polyline.</summary>
        Public Function ExtractBorder(DisplayOrientation As AeccDisplayOrientation) As Object
            Dim added As New List(Of Object)
            For Each border In CivilGeometry.Borders(Triangles())
                Dim pl = New Acad3DPolyline With {.Closed = True, .Layer = Layer}
                pl.Vertices.AddRange(border)
                added.Add(Document.ModelSpace.AddEntity(pl))
            Next
            Return added.ToArray()
        End Function

        Public Overrides Sub Delete()
            Document.Remove(Me)
        End Sub
    End Class

    Public Class AeccTinSurface
        Inherits AeccSurface
        Public ReadOnly Property PointFiles As New AeccSurfacePointFiles With {.Surface = Me}

        ''' <summary>
        ''' Pastes another surface into this one: inside the other surface's area its triangles
        ''' replace this surface's data, as a later paste wins in Civil 3D.
        ''' </summary>
        Public Sub PasteSurface(Surface As AeccSurface)
            Dim other = Surface.Triangles()
            Dim own = Triangles()
            SourcePoints.Clear()
            For Each p In CivilGeometry.Vertices(own)
                Dim z = CivilGeometry.ElevationAt(other, p(0), p(1))
                If Double.IsNaN(z) Then
                    SourcePoints.Add(p)
                ElseIf CivilGeometry.OnBorder(other, p) Then
                    SourcePoints.Add(New Double() {p(0), p(1), z})
                End If
            Next
            SourcePoints.AddRange(CivilGeometry.Vertices(other))
            Breaklines.Items.Clear()
            Boundaries.Items.Clear()
            Invalidate()
        End Sub
    End Class

    ''' <summary>The difference of two surfaces: comparison minus base.</summary>
    Public Class AeccTinVolumeSurface
        Inherits AeccSurface
        Friend BaseSurface As AeccSurface
        Friend ComparisonSurface As AeccSurface
        Public Overrides ReadOnly Property ObjectName As String = "AeccDbSurfaceTinVolume"

        Friend Overrides Function Triangles() As List(Of Double()())
            Return CivilGeometry.Difference(BaseSurface.Triangles(), ComparisonSurface.Triangles())
        End Function

        ''' <summary>Cut where the comparison lies below the base, fill where above.</summary>
        Public Overrides ReadOnly Property Statistics As AeccSurfaceStatistics
            Get
                Dim st = MyBase.Statistics
                Dim cut = 0.0, fill = 0.0
                For Each t In Triangles()
                    CivilGeometry.PrismVolumes(t, cut, fill)
                Next
                st.CutVolume = cut
                st.FillVolume = fill
                st.NetVolume = fill - cut
                Return st
            End Get
        End Property

        Public ReadOnly Property OutputTriangles As Object
            Get
                Dim flat As New List(Of Double)
                For Each t In Triangles()
                    For Each p In t
                        flat.AddRange(p)
                    Next
                Next
                Return flat.ToArray()
            End Get
        End Property

        Public ReadOnly Property SurfaceAnalysis As New AeccSurfaceAnalysis With {.ElevationAnalysis = New AeccSurfaceElevationAnalysis With {.Surface = Me}}
    End Class

    Public Class AeccSurfaces
        Inherits AeccCollection(Of AeccSurface)

        Friend Sub New(drawing As AcadDocument)
            Document = drawing
        End Sub

        Private Function AddSurface(s As AeccSurface, data As AeccTinCreationData) As AeccSurface
            If Find(data.Name) IsNot Nothing Then Throw New ArgumentException("A surface with this name already exists: " & data.Name)
            s.Name = data.Name
            s.Description = data.Description
            s.Style = If(TypeOf data.Style Is AeccSurfaceStyle, CType(data.Style, AeccSurfaceStyle).Name, CStr(data.Style))
            s.Layer = data.Layer
            Adopt(s)
            Document.ModelSpace.Entities.Add(s)
            Return s
        End Function

        Public Function AddTinSurface(Data As AeccTinCreationData) As AeccTinSurface
            Return AddSurface(New AeccTinSurface, Data)
        End Function

        Public Function AddTinVolumeSurface(Data As AeccTinVolumeCreationData) As AeccTinVolumeSurface
            Return AddSurface(New AeccTinVolumeSurface With {.BaseSurface = Data.BaseSurface, .ComparisonSurface = Data.ComparisonSurface}, Data)
        End Function

        Public Sub Remove(Index As Object)
            Dim s = If(TypeOf Index Is AeccSurface, CType(Index, AeccSurface), Item(Index))
            Document.Remove(s)
        End Sub
    End Class

    ' ---------------------------------------------------------------- sites and their objects

    Public Class AeccLandFeatureLine
        Inherits AcadObject
        Implements IAeccLandFeatureLine
        Friend Site As AeccSite
        Friend Vertices As New List(Of Double())
        Private _name As String = ""
        Public Overrides ReadOnly Property ObjectName As String = "AeccDbFeatureLine"
        Public Overrides ReadOnly Property DxfName As String = "AECC_FEATURE_LINE"

        Public Property Name As String Implements IAeccLandFeatureLine.Name
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property

        Public ReadOnly Property DisplayName As String Implements IAeccLandFeatureLine.DisplayName
            Get
                Return _name
            End Get
        End Property

        ''' <summary>Its points (all PI points here): GetPoints gives one more for a closed line, its first again.</summary>
        Public ReadOnly Property PointsCount As Integer Implements IAeccLandFeatureLine.PointsCount
            Get
                Return PIPointsCount
            End Get
        End Property

        ''' <summary>The PIs: a closed line's last point repeats its first and is no PI of its own.</summary>
        Public ReadOnly Property PIPointsCount As Integer Implements IAeccLandFeatureLine.PIPointsCount
            Get
                If Vertices.Count > 1 AndAlso Vertices(0)(0) = Vertices(Vertices.Count - 1)(0) AndAlso Vertices(0)(1) = Vertices(Vertices.Count - 1)(1) Then Return Vertices.Count - 1
                Return Vertices.Count
            End Get
        End Property

        ''' <summary>
        ''' pointType is ignored, so every vertex is returned whatever type is asked for. Civil 3D
        ''' returns only the PI points or only the elevation points when one of those types is asked
        ''' for.
        ''' </summary>
        Public Function GetPoints(Optional pointType As AeccLandFeatureLinePointType = AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll) As Object Implements IAeccLandFeatureLine.GetPoints
            Dim flat As New List(Of Double)
            For Each v In Vertices
                flat.AddRange(v)
            Next
            Return flat.ToArray()
        End Function

        ''' <summary>Sets the elevation of each point whose x,y matches one of the given x,y,z points.</summary>
        Public Sub SetPointsElevation(varPoints As Object) Implements IAeccLandFeatureLine.SetPointsElevation
            For i = 0 To UBound(varPoints) - 2 Step 3
                For Each v In Vertices
                    If Math.Abs(v(0) - varPoints(i)) < 0.0001 AndAlso Math.Abs(v(1) - varPoints(i + 1)) < 0.0001 Then v(2) = CDbl(varPoints(i + 2))
                Next
            Next
        End Sub

        Friend Overrides Sub Transform(map As Func(Of Double(), Double()))
            For i = 0 To Vertices.Count - 1
                Vertices(i) = map(Vertices(i))
            Next
        End Sub

        Friend Overrides Function Edges() As List(Of Double())
            Dim list As New List(Of Double())
            For i = 0 To Vertices.Count - 2
                list.Add(New Double() {Vertices(i)(0), Vertices(i)(1), Vertices(i + 1)(0), Vertices(i + 1)(1)})
            Next
            Return list
        End Function

        Public Overrides Sub Delete() Implements IAeccLandFeatureLine.Delete
            Document.Remove(Me)
        End Sub

        Public Shadows Sub Update() Implements IAeccLandFeatureLine.Update
        End Sub
    End Class

    Public Class AeccLandFeatureLines
        Inherits AeccCollection(Of AeccLandFeatureLine)
        Friend Site As AeccSite

        ''' <summary>Makes a feature line from the vertices of a polyline given by its ObjectID.</summary>
        Public Function AddFromPolyline(PolylineId As Object, StyleName As String) As AeccLandFeatureLine
            Dim source = Document.ObjectIdToObject(PolylineId)
            Dim fl = New AeccLandFeatureLine With {.Site = Site, .Layer = source.Layer}
            fl.Vertices.AddRange(CivilGeometry.EntityVertices(source))
            If CType(source, AcadPolylineBase).Closed AndAlso fl.Vertices.Count > 0 Then fl.Vertices.Add(fl.Vertices(0).Clone())
            Adopt(fl)
            fl.Name = "Feature Line - (" & fl.Handle & ")"
            Document.ModelSpace.Entities.Add(fl)
            Return fl
        End Function
    End Class

    Public Class AeccAlignment
        Inherits AcadObject
        Public Property Name As String = ""
        Friend Vertices As New List(Of Double())

        ''' <summary>Station along the alignment and offset (right positive) of a point.</summary>
        Public Sub StationOffset(Easting As Double, Northing As Double, ByRef Station As Double, ByRef Offset As Double)
            Dim best = Double.MaxValue, run = 0.0
            For i = 0 To Vertices.Count - 2
                Dim a = Vertices(i), b = Vertices(i + 1)
                Dim dx = b(0) - a(0), dy = b(1) - a(1), l2 = dx * dx + dy * dy
                Dim t = If(l2 = 0, 0, Math.Max(0, Math.Min(1, ((Easting - a(0)) * dx + (Northing - a(1)) * dy) / l2)))
                Dim px = a(0) + t * dx, py = a(1) + t * dy
                Dim d = Math.Sqrt((Easting - px) ^ 2 + (Northing - py) ^ 2)
                If d < best Then
                    best = d
                    Station = run + t * Math.Sqrt(l2)
                    Offset = If(dx * (Northing - a(1)) - dy * (Easting - a(0)) > 0, -d, d)
                End If
                run += Math.Sqrt(l2)
            Next
        End Sub
    End Class

    Public Class AeccAlignments
        Inherits AeccCollection(Of AeccAlignment)

        Public Function Add(Name As String, Layer As String, AlignmentStyle As String, AlignmentLabelStyle As String) As AeccAlignment
            Return Adopt(New AeccAlignment With {.Name = Name, .Layer = Layer})
        End Function

        ''' <summary>
        ''' AddCurvesBetweenTangents and the style names are ignored, so the alignment is only
        ''' straight segments through the polyline's vertices. Civil 3D inserts curves between the
        ''' tangents when that flag is set.
        ''' </summary>
        Public Function AddFromPolyline(Name As String, Layer As String, PolylineId As Object, AlignmentStyle As String, AlignmentLabelStyle As String, AddCurvesBetweenTangents As Boolean, EraseExistingEntities As Boolean) As AeccAlignment
            Dim source = Document.ObjectIdToObject(PolylineId)
            Dim al = New AeccAlignment With {.Name = Name, .Layer = Layer}
            al.Vertices.AddRange(CivilGeometry.EntityVertices(source))
            If EraseExistingEntities Then source.Delete()
            Return Adopt(al)
        End Function
    End Class

    ''' <summary>A parcel segment, from start to end.</summary>
    Public Class AeccParcelSegment
        Public Property StartX As Double
        Public Property StartY As Double
        Public Property EndX As Double
        Public Property EndY As Double
    End Class

    Public Class AeccParcelLoop
        Friend ReadOnly Segments As New List(Of AeccParcelSegment)
        Public ReadOnly Property Count As Integer
            Get
                Return Segments.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Integer) As AeccParcelSegment
            Get
                Return Segments(Index)
            End Get
        End Property
    End Class

    Public Class AeccParcelLoops
        Friend ReadOnly Loops As New List(Of AeccParcelLoop)
        Public ReadOnly Property Count As Integer
            Get
                Return Loops.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Integer) As AeccParcelLoop
            Get
                Return Loops(Index)
            End Get
        End Property
    End Class

    Public Class AeccParcelStatistics
        Public Property Area As Double
        Public Property Perimeter As Double
    End Class

    Public Class AeccParcel
        Inherits AcadObject
        Public Property Name As String = ""
        ''' <summary>The boundary, as x,y,z corners in order.</summary>
        Friend Vertices As New List(Of Double())

        Public ReadOnly Property ParcelLoops As AeccParcelLoops
            Get
                Dim lp = New AeccParcelLoop
                For i = 0 To Vertices.Count - 1
                    Dim a = Vertices(i), b = Vertices((i + 1) Mod Vertices.Count)
                    lp.Segments.Add(New AeccParcelSegment With {.StartX = a(0), .StartY = a(1), .EndX = b(0), .EndY = b(1)})
                Next
                Dim loops = New AeccParcelLoops
                loops.Loops.Add(lp)
                Return loops
            End Get
        End Property

        Public ReadOnly Property Statistics As AeccParcelStatistics
            Get
                Dim per = 0.0
                For Each s In ParcelLoops(0).Segments
                    per += Math.Sqrt((s.EndX - s.StartX) ^ 2 + (s.EndY - s.StartY) ^ 2)
                Next
                Return New AeccParcelStatistics With {.Area = Math.Abs(Geometry.SignedArea(Vertices)), .Perimeter = per}
            End Get
        End Property
    End Class

    Public Class AeccParcels
        Inherits AeccCollection(Of AeccParcel)
    End Class

    Public Class AeccSite
        Inherits AcadObject
        Public Property Name As String = ""
        Public ReadOnly Property FeatureLines As New AeccLandFeatureLines
        Public ReadOnly Property Alignments As New AeccAlignments
        Public ReadOnly Property Parcels As New AeccParcels

        Friend Sub Attach(drawing As AcadDocument)
            FeatureLines.Document = drawing
            FeatureLines.Site = Me
            Alignments.Document = drawing
            Parcels.Document = drawing
        End Sub

        Public Overrides Sub Delete()
            For Each fl In FeatureLines.Items.ToArray()
                fl.Delete()
            Next
            Document.Remove(Me)
        End Sub
    End Class

    Public Class AeccSites
        Inherits AeccCollection(Of AeccSite)

        Friend Sub New(drawing As AcadDocument)
            Document = drawing
        End Sub

        Public Function Add(Name As String) As AeccSite
            If Find(Name) IsNot Nothing Then Throw New ArgumentException("A site with this name already exists: " & Name)
            Dim s = Adopt(New AeccSite With {.Name = Name})
            s.Attach(Document)
            Return s
        End Function
    End Class

    ' ---------------------------------------------------------------- points

    Public Class AeccPoint
        Inherits AcadObject
        Public Property Number As Integer
        Public Property Easting As Double
        Public Property Northing As Double
        Public Property Elevation As Double
        Public Property Name As String = ""
        Public Property RawDescription As String = ""
    End Class

    Public Class AeccPoints
        Inherits AeccCollection(Of AeccPoint)
        Public Function Find(PointNumber As Integer) As AeccPoint
            Return Items.First(Function(p) p.Number = PointNumber)
        End Function
    End Class

    Public Class AeccPointGroup
        Inherits AcadObject
        Public Property Name As String = ""
        Friend Numbers As New List(Of Integer)

        Public Function ContainsPoint(PointNumber As Integer) As Boolean
            Return Numbers.Contains(PointNumber)
        End Function

        Public ReadOnly Property PointCount As Integer
            Get
                Return Numbers.Count
            End Get
        End Property

        Public ReadOnly Property Points As Object
            Get
                Return Numbers.ToArray()
            End Get
        End Property
    End Class

    Public Class AeccPointGroups
        Inherits AeccCollection(Of AeccPointGroup)
        Friend Sub New(drawing As AcadDocument)
            Document = drawing
        End Sub
        Public Function Add(Name As String) As AeccPointGroup
            Return Adopt(New AeccPointGroup With {.Name = Name})
        End Function
    End Class

End Namespace

Namespace Autodesk.AECC.Interop.UiLand

    Public Class AeccApplication
        Private ReadOnly _acad As AcadApplication
        Friend Sub New(acad As AcadApplication)
            _acad = acad
        End Sub
        Public ReadOnly Property ActiveDocument As AeccDocument
            Get
                Return New AeccDocument(_acad.ActiveDocument)
            End Get
        End Property
    End Class

    ''' <summary>The Civil 3D view of the active drawing.</summary>
    Public Class AeccDocument
        Private ReadOnly _drawing As AcadDocument
        Friend Sub New(drawing As AcadDocument)
            _drawing = drawing
        End Sub
        Public ReadOnly Property Database As New Autodesk.AECC.Interop.Land.AeccDatabase
        Public ReadOnly Property Surfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
            Get
                Return _drawing.Surfaces
            End Get
        End Property
        Public ReadOnly Property Sites As Autodesk.AECC.Interop.Land.AeccSites
            Get
                Return _drawing.Sites
            End Get
        End Property
        Public ReadOnly Property PointGroups As Autodesk.AECC.Interop.Land.AeccPointGroups
            Get
                Return _drawing.PointGroups
            End Get
        End Property
        Public ReadOnly Property Points As Autodesk.AECC.Interop.Land.AeccPoints
            Get
                Return _drawing.Points
            End Get
        End Property
        Public ReadOnly Property SurfaceStyles As Autodesk.AECC.Interop.Land.AeccSurfaceStyles
            Get
                Return _drawing.SurfaceStyles
            End Get
        End Property
        Public ReadOnly Property Layers As AcadLayers
            Get
                Return _drawing.Layers
            End Get
        End Property
        Public ReadOnly Property Blocks As AcadBlocks
            Get
                Return _drawing.Blocks
            End Get
        End Property
        Public ReadOnly Property ModelSpace As AcadModelSpace
            Get
                Return _drawing.ModelSpace
            End Get
        End Property
    End Class

End Namespace
