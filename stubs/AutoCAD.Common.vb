' Stand-in for AutoCAD's COM interop (Autodesk.AutoCAD.Interop.Common): the drawing's objects,
' entities and symbol tables, held in memory by an AcadDocument. Only the members the plug-in calls;
' geometry (moves, offsets, intersections, areas) is computed from the entities' own coordinates.
Imports System.Collections
Imports Autodesk.AutoCAD.Interop

Namespace Autodesk.AutoCAD.Interop.Common

    ''' <summary>Base of every object of a drawing: handle, layer, extended data.</summary>
    Public Class AcadObject
        Implements AcadEntity
        Friend Document As AcadDocument
        Friend XTypes As Short()
        Friend XValues As Object()
        Private _handle As String

        Public Overridable ReadOnly Property ObjectName As String Implements IAcadObject.ObjectName
            Get
                Return "AcDb" & Me.GetType().Name.Replace("Acad", "")
            End Get
        End Property

        ''' <summary>The DXF name that selection filters (group code 0) match.</summary>
        Public Overridable ReadOnly Property DxfName As String
            Get
                Return Me.GetType().Name.Replace("Acad", "").ToUpperInvariant()
            End Get
        End Property

        Public ReadOnly Property EntityName As String Implements AcadEntity.EntityName
            Get
                Return ObjectName
            End Get
        End Property

        Public Property Handle As String Implements IAcadObject.Handle
            Get
                Return _handle
            End Get
            Friend Set(value As String)
                _handle = value
            End Set
        End Property

        Public ReadOnly Property ObjectID As Long Implements IAcadObject.ObjectID
            Get
                ' ObjectID is this object's handle read as a hex number. In AutoCAD, ObjectID is a
                ' separate id for the session and is not derived from the handle.
                Return Convert.ToInt64(_handle, 16)
            End Get
        End Property

        ''' <summary>
        ''' New objects start on layer "0" here. AutoCAD puts new entities on the drawing's current
        ''' layer.
        ''' </summary>
        Public Property Layer As String = "0" Implements AcadEntity.Layer
        Public Property Linetype As String = "ByLayer"
        Public Property TrueColor As AcadAcCmColor

        ''' <summary>Set by Delete: an erased object stays in the selection sets that held it, as in AutoCAD.</summary>
        Friend Erased As Boolean

        Public Overridable Sub Delete() Implements IAcadObject.Delete
            Document.Remove(Me)
            Erased = True
        End Sub

        ''' <summary>
        ''' Empty in this stub. In AutoCAD, Update regenerates the object's display.
        ''' </summary>
        Public Sub Update() Implements IAcadObject.Update
        End Sub

        Public Sub GetXData(AppName As String, ByRef XDataType As Object, ByRef XDataValue As Object) Implements IAcadObject.GetXData
            If Erased Then Throw New System.Runtime.InteropServices.COMException("Object was erased")
            XDataType = Nothing
            XDataValue = Nothing
            If XTypes Is Nothing Then Return
            ' One set of extended data is kept per object, and it matches only when its first
            ' value names the application. AutoCAD keeps separate extended data for each
            ' registered application on the same object.
            If AppName <> "" AndAlso Not String.Equals(CStr(XValues(0)), AppName, StringComparison.OrdinalIgnoreCase) Then Return
            XDataType = XTypes.Clone()
            XDataValue = XValues.Clone()
        End Sub

        ''' <summary>
        ''' The stored types and values are replaced whole. AutoCAD replaces only the extended data
        ''' of the application named in the call, and keeps data that other applications attached.
        ''' </summary>
        Public Sub SetXData(XDataType As Object, XDataValue As Object) Implements IAcadObject.SetXData
            Dim types As New List(Of Short)
            Dim values As New List(Of Object)
            For i = 0 To UBound(XDataType)
                types.Add(CShort(XDataType(i)))
                values.Add(XDataValue(i))
            Next
            XTypes = types.ToArray()
            XValues = values.ToArray()
        End Sub

        ''' <summary>Applies a change of coordinates to every point of the object.</summary>
        Friend Overridable Sub Transform(map As Func(Of Double(), Double()))
        End Sub

        ''' <summary>
        ''' Only types that override Transform move here: points, text, mtext, lines, rays,
        ''' polylines, block references and tables. Moving other objects, such as 3D faces or
        ''' attributes, changes nothing, whereas AutoCAD moves every entity.
        ''' </summary>
        Public Sub Move(FromPoint As Object, ToPoint As Object)
            Dim dx = CDbl(ToPoint(0)) - CDbl(FromPoint(0)), dy = CDbl(ToPoint(1)) - CDbl(FromPoint(1))
            Dim dz = If(UBound(ToPoint) > 1 AndAlso UBound(FromPoint) > 1, CDbl(ToPoint(2)) - CDbl(FromPoint(2)), 0)
            Transform(Function(p) New Double() {p(0) + dx, p(1) + dy, p(2) + dz})
        End Sub

        Public Overridable Sub Rotate(BasePoint As Object, RotationAngle As Double)
            Dim bx = CDbl(BasePoint(0)), by = CDbl(BasePoint(1))
            Dim c = Math.Cos(RotationAngle), s = Math.Sin(RotationAngle)
            Transform(Function(p) New Double() {bx + (p(0) - bx) * c - (p(1) - by) * s, by + (p(0) - bx) * s + (p(1) - by) * c, p(2)})
        End Sub

        ''' <summary>The straight pieces of the object in plan (x1, y1, x2, y2), for IntersectWith.</summary>
        Friend Overridable Function Edges() As List(Of Double())
            Return New List(Of Double())
        End Function

        ''' <summary>Points where the two objects cross in plan, as a flat x,y,z array (empty when none).</summary>
        Public Function IntersectWith(IntersectObject As Object, ExtendOption As AcExtendOption) As Object
            ' ExtendOption is ignored, and each hit is given a z of 0. AutoCAD extends the objects
            ' as the option asks and returns the real intersection point.
            Dim hits As New List(Of Double)
            For Each a In Edges()
                For Each b In CType(IntersectObject, AcadObject).Edges()
                    Dim p = Geometry.SegmentIntersection(a, b)
                    If p IsNot Nothing Then hits.AddRange(New Double() {p(0), p(1), 0})
                Next
            Next
            Return hits.ToArray()
        End Function
    End Class

    Public Class AcadAcCmColor
        Public Property Red As Integer
        Public Property Green As Integer
        Public Property Blue As Integer
        Public Sub SetRGB(Red As Integer, Green As Integer, Blue As Integer)
            Me.Red = Red : Me.Green = Green : Me.Blue = Blue
        End Sub
    End Class

    Public Class AcadPoint
        Inherits AcadObject
        Private _Coordinates As Double() = {0, 0, 0}
        ''' <summary>Handed out as a copy, as COM hands out a variant.</summary>
        Public Property Coordinates As Double()
            Get
                Return _Coordinates.Clone()
            End Get
            Set(value As Double())
                _Coordinates = Geometry.Point3(value)
            End Set
        End Property
        Friend Overrides Sub Transform(map As Func(Of Double(), Double()))
            Coordinates = map(Coordinates)
        End Sub
    End Class

    Public Class AcadText
        Inherits AcadObject
        Private _InsertionPoint As Double() = {0, 0, 0}
        ''' <summary>Handed out as a copy, as COM hands out a variant.</summary>
        Public Property InsertionPoint As Object
            Get
                Return _InsertionPoint.Clone()
            End Get
            Set(value As Object)
                _InsertionPoint = Geometry.Point3(value)
            End Set
        End Property
        Public Property TextString As String = ""
        Public Property Height As Double = 1
        Friend Overrides Sub Transform(map As Func(Of Double(), Double()))
            InsertionPoint = map(InsertionPoint)
        End Sub
    End Class

    Public Class AcadMText
        Inherits AcadObject
        Private _InsertionPoint As Double() = {0, 0, 0}
        ''' <summary>Handed out as a copy, as COM hands out a variant.</summary>
        Public Property InsertionPoint As Object
            Get
                Return _InsertionPoint.Clone()
            End Get
            Set(value As Object)
                _InsertionPoint = Geometry.Point3(value)
            End Set
        End Property
        Public Property TextString As String = ""
        Public Property Width As Double
        Public Property Height As Double = 1
        Public Property Rotation As Double
        Public Property StyleName As String = "Standard"
        Friend Overrides Sub Transform(map As Func(Of Double(), Double()))
            InsertionPoint = map(InsertionPoint)
        End Sub
        Public Overrides Sub Rotate(BasePoint As Object, RotationAngle As Double)
            MyBase.Rotate(BasePoint, RotationAngle)
            Rotation += RotationAngle
        End Sub
    End Class

    Public Class AcadLine
        Inherits AcadObject
        Private _StartPoint As Double() = {0, 0, 0}
        ''' <summary>Handed out as a copy, as COM hands out a variant.</summary>
        Public Property StartPoint As Object
            Get
                Return _StartPoint.Clone()
            End Get
            Set(value As Object)
                _StartPoint = Geometry.Point3(value)
            End Set
        End Property
        Private _EndPoint As Double() = {0, 0, 0}
        ''' <summary>Handed out as a copy, as COM hands out a variant.</summary>
        Public Property EndPoint As Object
            Get
                Return _EndPoint.Clone()
            End Get
            Set(value As Object)
                _EndPoint = Geometry.Point3(value)
            End Set
        End Property
        Public ReadOnly Property Angle As Double
            Get
                Dim a = Math.Atan2(EndPoint(1) - StartPoint(1), EndPoint(0) - StartPoint(0))
                Return If(a < 0, a + 2 * Math.PI, a)
            End Get
        End Property
        Friend Overrides Sub Transform(map As Func(Of Double(), Double()))
            StartPoint = map(StartPoint) : EndPoint = map(EndPoint)
        End Sub
        Friend Overrides Function Edges() As List(Of Double())
            Return New List(Of Double()) From {New Double() {StartPoint(0), StartPoint(1), EndPoint(0), EndPoint(1)}}
        End Function
    End Class

    Public Class AcadRay
        Inherits AcadObject
        ''' <summary>
        ''' Unlike the other points in this stub, the stored array is handed out itself. Changing an
        ''' element of the result therefore changes the ray, whereas AutoCAD returns a copy.
        ''' </summary>
        Public Property BasePoint As Double() = {0, 0, 0}
        Public Property SecondPoint As Double() = {0, 0, 0}
        Friend Overrides Sub Transform(map As Func(Of Double(), Double()))
            BasePoint = map(BasePoint) : SecondPoint = map(SecondPoint)
        End Sub
        ''' <summary>A ray is unbounded one way: a long segment stands in for it.</summary>
        Friend Overrides Function Edges() As List(Of Double())
            Dim dx = SecondPoint(0) - BasePoint(0), dy = SecondPoint(1) - BasePoint(1)
            Dim l = Math.Sqrt(dx * dx + dy * dy)
            If l = 0 Then Return New List(Of Double())
            ' A point 10,000,000 units along the direction stands in for infinity. In AutoCAD a
            ' ray is unbounded, so crossings beyond that distance are found there but not here.
            Return New List(Of Double()) From {New Double() {BasePoint(0), BasePoint(1), BasePoint(0) + dx / l * 1.0E+7, BasePoint(1) + dy / l * 1.0E+7}}
        End Function
    End Class

    ''' <summary>Common part of the polylines: vertices kept as x,y,z points.</summary>
    Public MustInherit Class AcadPolylineBase
        Inherits AcadObject
        Friend Vertices As New List(Of Double())
        Public Property Closed As Boolean

        Friend MustOverride ReadOnly Property Dimension As Integer

        Public Property Coordinates As Object
            Get
                Dim flat As New List(Of Double)
                For Each v In Vertices
                    For k = 0 To Dimension - 1
                        flat.Add(v(k))
                    Next
                Next
                Return flat.ToArray()
            End Get
            Set(value As Object)
                Vertices.Clear()
                For i = 0 To UBound(value) - Dimension + 1 Step Dimension
                    Vertices.Add(New Double() {CDbl(value(i)), CDbl(value(i + 1)), If(Dimension = 3, CDbl(value(i + 2)), 0)})
                Next
            End Set
        End Property

        Default Public ReadOnly Property Coordinate(Index As Integer) As Object
            Get
                Return If(Dimension = 3, Vertices(Index).Clone(), New Double() {Vertices(Index)(0), Vertices(Index)(1)})
            End Get
        End Property

        Public ReadOnly Property Area As Double
            Get
                Return Math.Abs(Geometry.SignedArea(Vertices))
            End Get
        End Property

        Friend Overrides Sub Transform(map As Func(Of Double(), Double()))
            For i = 0 To Vertices.Count - 1
                Vertices(i) = map(Vertices(i))
            Next
        End Sub

        Friend Overrides Function Edges() As List(Of Double())
            Dim list As New List(Of Double())
            Dim n = Vertices.Count
            For i = 0 To n - 2 + If(Closed, 1, 0)
                Dim a = Vertices(i), b = Vertices((i + 1) Mod n)
                list.Add(New Double() {a(0), a(1), b(0), b(1)})
            Next
            Return list
        End Function

        ''' <summary>A parallel copy at the given distance, added to model space; returns it in an array.</summary>
        Public Function Offset(Distance As Double) As Object
            ' The copy takes only the layer and the closed flag. AutoCAD's Offset gives the new
            ' object the original's linetype, colour and other properties too.
            Dim copy = CType(Document.ModelSpace.AddEntity(CType(Activator.CreateInstance(Me.GetType()), AcadObject)), AcadPolylineBase)
            copy.Layer = Layer
            copy.Closed = Closed
            copy.Vertices.AddRange(Geometry.OffsetPolyline(Vertices, Closed, Distance))
            Return New Object() {copy}
        End Function
    End Class

    Public Class AcadLWPolyline
        Inherits AcadPolylineBase
        Friend Overrides ReadOnly Property Dimension As Integer = 2
        Public Overrides ReadOnly Property ObjectName As String = "AcDbPolyline"
        Public Overrides ReadOnly Property DxfName As String = "LWPOLYLINE"
    End Class

    Public Class AcadPolyline
        Inherits AcadPolylineBase
        Friend Overrides ReadOnly Property Dimension As Integer = 3
        Public Overrides ReadOnly Property ObjectName As String = "AcDb2dPolyline"
        Public Overrides ReadOnly Property DxfName As String = "POLYLINE"
    End Class

    Public Class Acad3DPolyline
        Inherits AcadPolylineBase
        Friend Overrides ReadOnly Property Dimension As Integer = 3
        Public Overrides ReadOnly Property ObjectName As String = "AcDb3dPolyline"
        Public Overrides ReadOnly Property DxfName As String = "POLYLINE"
    End Class

    Public Class Acad3DFace
        Inherits AcadObject
    End Class

    ''' <summary>An attribute definition inside a block.</summary>
    Public Class AcadAttribute
        Inherits AcadObject
        Public Property TagString As String = ""
        Public Overrides ReadOnly Property ObjectName As String = "AcDbAttributeDefinition"
    End Class

    Public Class AcadAttributeReference
        Inherits AcadObject
        Public Property TagString As String = ""
        Public Property TextString As String = ""
        Public Overrides ReadOnly Property ObjectName As String = "AcDbAttribute"
    End Class

    Public Class AcadBlockReference
        Inherits AcadObject
        Public Property Name As String = ""
        Private _InsertionPoint As Double() = {0, 0, 0}
        ''' <summary>Handed out as a copy, as COM hands out a variant.</summary>
        Public Property InsertionPoint As Object
            Get
                Return _InsertionPoint.Clone()
            End Get
            Set(value As Object)
                _InsertionPoint = Geometry.Point3(value)
            End Set
        End Property
        Public Property XScaleFactor As Double = 1
        Public Property YScaleFactor As Double = 1
        Public Property ZScaleFactor As Double = 1
        Public Property Rotation As Double
        Friend Attributes As New List(Of AcadAttributeReference)
        Public Overrides ReadOnly Property DxfName As String = "INSERT"

        Public Function GetAttributes() As Object
            Return Attributes.ToArray()
        End Function
        ''' <summary>
        ''' Only the insertion point moves. The attribute references keep no position here, whereas
        ''' in AutoCAD moving an insert moves its attributes with it.
        ''' </summary>
        Friend Overrides Sub Transform(map As Func(Of Double(), Double()))
            InsertionPoint = map(InsertionPoint)
        End Sub
        Public Overrides Sub Rotate(BasePoint As Object, RotationAngle As Double)
            MyBase.Rotate(BasePoint, RotationAngle)
            Rotation += RotationAngle
        End Sub
    End Class

    ''' <summary>A table: cells of text, column widths, a table style.</summary>
    Public Class AcadTable
        Inherits AcadObject
        Private _InsertionPoint As Double() = {0, 0, 0}
        ''' <summary>Handed out as a copy, as COM hands out a variant.</summary>
        Public Property InsertionPoint As Object
            Get
                Return _InsertionPoint.Clone()
            End Get
            Set(value As Object)
                _InsertionPoint = Geometry.Point3(value)
            End Set
        End Property
        Public Property StyleName As String = "Standard"
        Public Property RegenerateTableSuppressed As Boolean
        Public Property Rows As Integer
        Public Property Columns As Integer
        Public Property RowHeight As Double
        Friend Cells(,) As String
        Friend ColumnWidths As Double()
        Public Overrides ReadOnly Property DxfName As String = "ACAD_TABLE"

        Friend Sub Resize(rowCount As Integer, columnCount As Integer, columnWidth As Double)
            Rows = rowCount : Columns = columnCount
            ReDim Cells(rowCount - 1, columnCount - 1)
            ColumnWidths = Enumerable.Repeat(columnWidth, columnCount).ToArray()
        End Sub

        Public Sub SetText(row As Integer, col As Integer, pStr As String)
            Cells(row, col) = pStr
        End Sub
        Public Function GetText(row As Integer, col As Integer) As String
            Return If(Cells(row, col), "")
        End Function
        Public Sub SetColumnWidth(col As Integer, Width As Double)
            ColumnWidths(col) = Width
        End Sub
        ''' <summary>
        ''' Empty in this stub: alignment is not stored. AutoCAD applies it to the cells of the
        ''' given row types.
        ''' </summary>
        Public Sub SetAlignment(rowTypes As Integer, cellAlignment As AcCellAlignment)
        End Sub
        ''' <summary>
        ''' Empty in this stub. AutoCAD rebuilds the table's graphics here.
        ''' </summary>
        Public Sub RecomputeTableBlock(bForceUpdate As Boolean)
        End Sub
        Friend Overrides Sub Transform(map As Func(Of Double(), Double()))
            InsertionPoint = map(InsertionPoint)
        End Sub
    End Class

    Public Enum AcRowType
        acTitleRow = 2
        acHeaderRow = 4
        acDataRow = 1
    End Enum

    Public Class AcadTableStyle
        Inherits AcadObject
    End Class

    Public Class AcadDictionary
        Inherits AcadObject
    End Class

    ''' <summary>A named, enumerable set of objects with AutoCAD's Item(index or name).</summary>
    Public Class AcadNamedCollection(Of T As AcadObject)
        Implements IEnumerable
        Friend ReadOnly Items As New List(Of T)
        Private ReadOnly _name As Func(Of T, String)

        Friend Sub New(name As Func(Of T, String))
            _name = name
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As T
            Get
                If TypeOf Index Is String Then
                    For Each x In Items
                        If String.Equals(_name(x), Index, StringComparison.OrdinalIgnoreCase) Then Return x
                    Next
                    ' AutoCAD reports an unknown key through a COM error. This stub throws
                    ' ArgumentException instead, so a caller that catches COMException alone will
                    ' not catch it here.
                    Throw New ArgumentException("Key not found: " & Index)
                End If
                Return Items(CInt(Index))
            End Get
        End Property

        Friend Function Find(name As String) As T
            Return Items.FirstOrDefault(Function(x) String.Equals(_name(x), name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class AcadLayer
        Inherits AcadObject
        Public Property Name As String = ""
    End Class

    Public Class AcadLineType
        Inherits AcadObject
        Public Property Name As String = ""
    End Class

    Public Class AcadTextStyle
        Inherits AcadObject
        Public Property Name As String = ""
    End Class

    Public Class AcadLayers
        Inherits AcadNamedCollection(Of AcadLayer)
        Friend Sub New()
            MyBase.New(Function(x) x.Name)
        End Sub
        Public Function Add(Name As String) As AcadLayer
            Dim found = Find(Name)
            If found IsNot Nothing Then Return found
            found = New AcadLayer With {.Name = Name}
            Items.Add(found)
            Return found
        End Function
    End Class

    Public Class AcadLineTypes
        Inherits AcadNamedCollection(Of AcadLineType)
        Friend Sub New()
            MyBase.New(Function(x) x.Name)
        End Sub
    End Class

    Public Class AcadTextStyles
        Inherits AcadNamedCollection(Of AcadTextStyle)
        Friend Sub New()
            MyBase.New(Function(x) x.Name)
        End Sub
    End Class

    ''' <summary>A block definition: its entities (attribute definitions among them).</summary>
    Public Class AcadBlock
        Inherits AcadObject
        Implements IAcadBlock
        Friend ReadOnly Entities As New List(Of AcadObject)
        Private _name As String = ""

        Public Property Name As String Implements IAcadBlock.Name
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property

        Public ReadOnly Property Count As Integer Implements IAcadBlock.Count
            Get
                Return Entities.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As AcadObject
            Get
                Return Entities(CInt(Index))
            End Get
        End Property

        Private Function IAcadBlock_Item(Index As Object) As AcadEntity Implements IAcadBlock.Item
            Return Item(Index)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Entities.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class AcadBlocks
        Inherits AcadNamedCollection(Of AcadBlock)
        Friend Sub New()
            MyBase.New(Function(x) x.Name)
        End Sub
    End Class

    ''' <summary>Model space: the drawing's entities, and the Add methods that create them.</summary>
    Public Class AcadModelSpace
        Inherits AcadBlock

        Friend Function AddEntity(entity As AcadObject) As AcadObject
            Document.Register(entity)
            Entities.Add(entity)
            Return entity
        End Function

        Private Shared Function P(point As Object) As Double()
            Return New Double() {CDbl(point(0)), CDbl(point(1)), If(UBound(point) >= 2, CDbl(point(2)), 0)}
        End Function

        Public Function AddPoint(Point As Object) As AcadPoint
            Return AddEntity(New AcadPoint With {.Coordinates = P(Point)})
        End Function

        Public Function AddLine(StartPoint As Object, EndPoint As Object) As AcadLine
            Return AddEntity(New AcadLine With {.StartPoint = P(StartPoint), .EndPoint = P(EndPoint)})
        End Function

        Public Function AddRay(Point1 As Object, Point2 As Object) As AcadRay
            Return AddEntity(New AcadRay With {.BasePoint = P(Point1), .SecondPoint = P(Point2)})
        End Function

        Public Function AddLightWeightPolyline(VerticesList As Object) As AcadLWPolyline
            Dim pl = New AcadLWPolyline
            pl.Coordinates = VerticesList
            Return AddEntity(pl)
        End Function

        Public Function AddPolyline(VerticesList As Object) As AcadPolyline
            Dim pl = New AcadPolyline
            pl.Coordinates = VerticesList
            Return AddEntity(pl)
        End Function

        Public Function Add3DPoly(PointsArray As Object) As Acad3DPolyline
            Dim pl = New Acad3DPolyline
            pl.Coordinates = PointsArray
            Return AddEntity(pl)
        End Function

        Public Function AddMText(InsertionPoint As Object, Width As Double, Text As String) As AcadMText
            Return AddEntity(New AcadMText With {.InsertionPoint = P(InsertionPoint), .Width = Width, .TextString = Text})
        End Function

        Public Function AddText(TextString As String, InsertionPoint As Object, Height As Double) As AcadText
            Return AddEntity(New AcadText With {.InsertionPoint = P(InsertionPoint), .Height = Height, .TextString = TextString})
        End Function

        Public Function AddTable(InsertionPoint As Object, NumRows As Integer, NumColumns As Integer, RowHeight As Double, ColWidth As Double) As AcadTable
            Dim t = New AcadTable With {.InsertionPoint = P(InsertionPoint), .RowHeight = RowHeight}
            t.Resize(NumRows, NumColumns, ColWidth)
            Return AddEntity(t)
        End Function

        ''' <summary>
        ''' Inserts a block by name; a name that is a path to a drawing file loads that drawing's
        ''' blocks first and inserts the one named after the file.
        ''' </summary>
        Public Function InsertBlock(InsertionPoint As Object, Name As String, Xscale As Double, Yscale As Double, Zscale As Double, Rotation As Double, Optional Password As Object = Nothing) As AcadBlockReference
            Dim blockName = Name
            If Name.Contains("\") OrElse Name.Contains("/") Then blockName = Document.ImportBlocks(Name)
            Dim def = Document.Blocks.Find(blockName)
            If def Is Nothing Then Throw New ArgumentException("Block not found: " & Name)
            Dim ref = New AcadBlockReference With {.Name = def.Name, .InsertionPoint = P(InsertionPoint), .XScaleFactor = Xscale, .YScaleFactor = Yscale, .ZScaleFactor = Zscale, .Rotation = Rotation}
            For Each a In def.Entities.OfType(Of AcadAttribute)()
                ' Each attribute reference starts with an empty TextString. AutoCAD fills each one
                ' with its definition's default value.
                ref.Attributes.Add(New AcadAttributeReference With {.TagString = a.TagString, .Document = Document})
            Next
            Return AddEntity(ref)
        End Function
    End Class

    ''' <summary>Plane geometry shared by the entities and the Civil stand-in.</summary>
    Public Module Geometry
        Public Function Point3(p As Object) As Double()
            Return New Double() {CDbl(p(0)), CDbl(p(1)), If(UBound(p) >= 2, CDbl(p(2)), 0)}
        End Function

        Public Function SignedArea(points As IList(Of Double())) As Double
            Dim a = 0.0
            For i = 0 To points.Count - 1
                Dim p = points(i), q = points((i + 1) Mod points.Count)
                a += p(0) * q(1) - q(0) * p(1)
            Next
            Return a / 2
        End Function

        ''' <summary>Crossing point of segments a and b (x1,y1,x2,y2), or Nothing.</summary>
        Public Function SegmentIntersection(a As Double(), b As Double()) As Double()
            Dim rx = a(2) - a(0), ry = a(3) - a(1), sx = b(2) - b(0), sy = b(3) - b(1)
            Dim d = rx * sy - ry * sx
            If Math.Abs(d) < 1.0E-12 Then Return Nothing
            Dim t = ((b(0) - a(0)) * sy - (b(1) - a(1)) * sx) / d
            Dim u = ((b(0) - a(0)) * ry - (b(1) - a(1)) * rx) / d
            If t < -1.0E-9 OrElse t > 1 + 1.0E-9 OrElse u < -1.0E-9 OrElse u > 1 + 1.0E-9 Then Return Nothing
            Return New Double() {a(0) + t * rx, a(1) + t * ry}
        End Function

        Public Function PointInPolygon(x As Double, y As Double, polygon As IList(Of Double())) As Boolean
            Dim inside = False
            Dim j = polygon.Count - 1
            For i = 0 To polygon.Count - 1
                Dim pi = polygon(i), pj = polygon(j)
                If (pi(1) > y) <> (pj(1) > y) AndAlso x < (pj(0) - pi(0)) * (y - pi(1)) / (pj(1) - pi(1)) + pi(0) Then inside = Not inside
                j = i
            Next
            Return inside
        End Function

        ''' <summary>
        ''' Offsets a polyline by a distance: positive to the right of its direction for an open line
        ''' and outwards for a closed one, as AutoCAD does for a counter-clockwise loop; mitred corners.
        ''' </summary>
        Public Function OffsetPolyline(points As IList(Of Double()), closed As Boolean, distance As Double) As List(Of Double())
            Dim pts = points.ToList()
            ' An open line whose ends meet is offset as a loop too (mitred where it starts), and its copy ends where it starts.
            Dim ring = pts.Count > 2 AndAlso pts(0)(0) = pts(pts.Count - 1)(0) AndAlso pts(0)(1) = pts(pts.Count - 1)(1)
            If ring Then pts.RemoveAt(pts.Count - 1)
            Dim n = pts.Count
            ' Right-hand normal of each segment; for a closed counter-clockwise loop it points outwards.
            Dim sign = If(closed AndAlso SignedArea(pts) < 0, -1, 1)
            Dim lines As New List(Of Double())
            Dim segs = If(closed Or ring, n, n - 1)
            For i = 0 To segs - 1
                Dim a = pts(i), b = pts((i + 1) Mod n)
                Dim dx = b(0) - a(0), dy = b(1) - a(1), l = Math.Sqrt(dx * dx + dy * dy)
                If l = 0 Then Continue For
                Dim nx = dy / l * distance * sign, ny = -dx / l * distance * sign
                lines.Add(New Double() {a(0) + nx, a(1) + ny, b(0) + nx, b(1) + ny, a(2), b(2)})
            Next
            Dim result As New List(Of Double())
            For i = 0 To lines.Count - 1
                If Not (closed Or ring) AndAlso i = 0 Then
                    result.Add(New Double() {lines(0)(0), lines(0)(1), lines(0)(4)})
                    Continue For
                End If
                Dim prev = lines((i - 1 + lines.Count) Mod lines.Count), cur = lines(i)
                result.Add(LineMeet(prev, cur))
            Next
            If Not (closed Or ring) AndAlso lines.Count > 0 Then
                Dim last = lines(lines.Count - 1)
                result.Add(New Double() {last(2), last(3), last(5)})
            ElseIf ring AndAlso Not closed AndAlso result.Count > 0 Then
                result.Add(result(0).Clone())
            End If
            Return result
        End Function

        Private Function LineMeet(a As Double(), b As Double()) As Double()
            Dim rx = a(2) - a(0), ry = a(3) - a(1), sx = b(2) - b(0), sy = b(3) - b(1)
            Dim d = rx * sy - ry * sx
            If Math.Abs(d) < 1.0E-12 Then Return New Double() {b(0), b(1), b(4)}
            Dim t = ((b(0) - a(0)) * sy - (b(1) - a(1)) * sx) / d
            Return New Double() {a(0) + t * rx, a(1) + t * ry, b(4)}
        End Function
    End Module

End Namespace
