' Stand-in for AutoCAD's COM interop (Autodesk.AutoCAD.Interop): the application, the drawing
' (AcadDocument, which also holds the Civil 3D objects the AeccDocument shows), selection sets and
' the user's picks, which come in order from CivilHost.Picks. Only the members the plug-in calls.
Imports System.Collections
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land

Namespace Autodesk.AutoCAD.Interop

    Public Class AcadApplication
        ''' <summary>The view last set by ZoomCenter: centre x, y and magnification.</summary>
        Public Shared LastZoom As Double()

        Public ReadOnly Property ActiveDocument As AcadDocument
            Get
                Return ApplicationServices.Application.DocumentManager.MdiActiveDocument.AcadDocument
            End Get
        End Property

        Public ReadOnly Property Documents As AcadDocuments
            Get
                Return New AcadDocuments With {.Application = Me}
            End Get
        End Property

        ''' <summary>AeccXUiLand.AeccApplication.13.3 (the version served) gives the Civil application; AutoCAD.AcCmColor.* a colour; others fail as the host's do.</summary>
        Public Function GetInterfaceObject(ProgID As String) As Object
            ' Only these two ProgIDs give an object in this stub, whereas AutoCAD loads any
            ' registered COM server by its ProgID.
            If ProgID.Equals("AeccXUiLand.AeccApplication.13.3", StringComparison.OrdinalIgnoreCase) Then Return New Autodesk.AECC.Interop.UiLand.AeccApplication(Me)
            If ProgID.StartsWith("AutoCAD.AcCmColor.", StringComparison.OrdinalIgnoreCase) Then Return New AcadAcCmColor
            Throw New System.Runtime.InteropServices.COMException("Problem in loading application", -2147467259)
        End Function

        ''' <summary>
        ''' Only records the centre and magnification in LastZoom; the view itself does not change,
        ''' unlike AutoCAD, where ZoomCenter moves the display.
        ''' </summary>
        Public Sub ZoomCenter(Center As Object, Magnify As Double)
            LastZoom = New Double() {CDbl(Center(0)), CDbl(Center(1)), Magnify}
        End Sub
    End Class

    Public Class AcadDocuments
        Public Property Application As AcadApplication
    End Class

    ''' <summary>An open drawing: symbol tables, model space and the Civil 3D collections.</summary>
    Public Class AcadDocument
        Private _nextHandle As Long = &H100
        Friend ReadOnly Objects As New Dictionary(Of String, AcadObject)(StringComparer.OrdinalIgnoreCase)

        Public Property Name As String = "Drawing1.dwg"
        Public Property Path As String = ""
        Public ReadOnly Property Application As New AcadApplication
        Public ReadOnly Property Layers As New AcadLayers
        Public ReadOnly Property Linetypes As New AcadLineTypes
        Public ReadOnly Property TextStyles As New AcadTextStyles
        Public ReadOnly Property Blocks As New AcadBlocks
        Public ReadOnly Property SelectionSets As New AcadSelectionSets
        Public ReadOnly Property Utility As New AcadUtility
        Public ReadOnly Property TableStyleNames As New List(Of String)
        Private ReadOnly _modelSpace As New AcadModelSpace

        ' The Civil 3D side of the same drawing (shown by AeccDocument).
        Public ReadOnly Property Surfaces As AeccSurfaces
        Public ReadOnly Property Sites As AeccSites
        Public ReadOnly Property PointGroups As AeccPointGroups
        Public ReadOnly Property Points As New AeccPoints
        Public ReadOnly Property SurfaceStyles As AeccSurfaceStyles

        Public Sub New()
            _modelSpace.Document = Me
            _modelSpace.Name = "*Model_Space"
            Surfaces = New AeccSurfaces(Me)
            Sites = New AeccSites(Me)
            PointGroups = New AeccPointGroups(Me)
            SurfaceStyles = New AeccSurfaceStyles
            SelectionSets.Document = Me
        End Sub

        Public ReadOnly Property ModelSpace As AcadModelSpace
            Get
                Return _modelSpace
            End Get
        End Property

        ''' <summary>
        ''' Does nothing in this stub, whereas AutoCAD regenerates the drawing display.
        ''' </summary>
        Public Sub Regen(WhichViewports As AcRegenType)
        End Sub

        ''' <summary>Gives an object of this drawing its handle (a given one when read from a file).</summary>
        Friend Sub Register(obj As AcadObject, Optional handle As String = Nothing)
            obj.Document = Me
            If handle Is Nothing Then
                handle = Hex(_nextHandle)
                _nextHandle += 1
            Else
                _nextHandle = Math.Max(_nextHandle, Convert.ToInt64(handle, 16) + 1)
            End If
            obj.Handle = handle
            Objects(handle) = obj
        End Sub

        Public Function HandleToObject(Handle As String) As AcadObject
            ' A handle that is not in the drawing throws KeyNotFoundException here, where AutoCAD
            ' raises a COM error.
            Return Objects(Handle)
        End Function

        Friend Function ObjectIdToObject(id As Object) As AcadObject
            Return Objects(Hex(CLng(id)))
        End Function

        ''' <summary>Takes an object out of the drawing wherever it is held.</summary>
        Friend Sub Remove(obj As AcadObject)
            Objects.Remove(obj.Handle)
            _modelSpace.Entities.Remove(obj)
            Surfaces.Items.Remove(TryCast(obj, AeccSurface))
            Sites.Items.Remove(TryCast(obj, AeccSite))
            PointGroups.Items.Remove(TryCast(obj, AeccPointGroup))
            SelectionSets.Drop(obj)
            For Each s In Sites.Items
                s.FeatureLines.Items.Remove(TryCast(obj, AeccLandFeatureLine))
                s.Alignments.Items.Remove(TryCast(obj, AeccAlignment))
                s.Parcels.Items.Remove(TryCast(obj, AeccParcel))
            Next
        End Sub

        ''' <summary>Loads the blocks and surface styles of a drawing file into this drawing, with a block
        ''' of the file's own name (its model space); returns that name.</summary>
        Friend Function ImportBlocks(file As String) As String
            Dim source = CivilHost.DrawingFile.Read(file.Replace("\"c, IO.Path.DirectorySeparatorChar))
            For Each b In source.Blocks.Items
                If Blocks.Find(b.Name) Is Nothing Then
                    Register(b)
                    Blocks.Items.Add(b)
                End If
            Next
            For Each st In source.SurfaceStyles.Items
                If SurfaceStyles.Find(st.Name) Is Nothing Then Register(SurfaceStyles.Add(st.Name))
            Next
            Dim own = IO.Path.GetFileNameWithoutExtension(file.Replace("\"c, "/"c))
            If Blocks.Find(own) Is Nothing Then
                Dim b = New AcadBlock With {.Name = own}
                b.Entities.AddRange(source.ModelSpace.Entities)
                Register(b)
                Blocks.Items.Add(b)
            End If
            Return own
        End Function
    End Class

    Public Class AcadSelectionSets
        Friend Document As AcadDocument
        Private ReadOnly _sets As New Dictionary(Of String, AcadSelectionSet)(StringComparer.OrdinalIgnoreCase)

        Public Function Add(Name As String) As AcadSelectionSet
            ' A duplicate name throws ArgumentException here rather than the COMException that
            ' AutoCAD raises.
            If _sets.ContainsKey(Name) Then Throw New ArgumentException("Duplicate selection set: " & Name)
            Dim s = New AcadSelectionSet With {.Name = Name, .Owner = Me}
            _sets(Name) = s
            Return s
        End Function

        Default Public ReadOnly Property Item(Index As Object) As AcadSelectionSet
            Get
                Return _sets(CStr(Index))
            End Get
        End Property

        Friend Sub Remove(name As String)
            _sets.Remove(name)
        End Sub

        ''' <summary>An erased entity leaves every selection set, so the later items move down.</summary>
        Friend Sub Drop(obj As AcadObject)
            For Each s In _sets.Values
                s.Items.Remove(obj)
            Next
        End Sub
    End Class

    Public Class AcadSelectionSet
        Implements IAcadSelectionSet
        Friend Owner As AcadSelectionSets
        Public Property Name As String
        Friend ReadOnly Items As New List(Of AcadObject)

        Default Public ReadOnly Property Item(Index As Object) As AcadObject
            Get
                Return Items(CInt(Index))
            End Get
        End Property

        Private Function IAcadSelectionSet_Item(Index As Object) As AcadEntity Implements IAcadSelectionSet.Item
            Return Item(Index)
        End Function

        Public ReadOnly Property Count As Integer Implements IAcadSelectionSet.Count
            Get
                Return Items.Count
            End Get
        End Property

        Public Sub Clear() Implements IAcadSelectionSet.Clear
            Items.Clear()
        End Sub

        ''' <summary>
        ''' acSelectionSetAll takes every entity of model space that matches the filter: group code 0
        ''' the DXF name (wildcards as AutoCAD's), 8 the layer, 2 the block name, 1001 the XData
        ''' application.
        ''' </summary>
        Public Sub [Select](Mode As AcSelect, Optional Point1 As Object = Nothing, Optional Point2 As Object = Nothing, Optional FilterType As Object = Nothing, Optional FilterData As Object = Nothing) Implements IAcadSelectionSet.Select
            ' Mode, Point1 and Point2 are ignored, so every mode acts as acSelectionSetAll over
            ' model space; group codes other than 0, 8, 2 and 1001 are skipped rather than
            ' applied; and VB's Like knows neither AutoCAD's comma-separated alternatives nor its
            ' @ and ~ wildcards.
            For Each e In Owner.Document.ModelSpace.Entities
                Dim ok = True
                If FilterType IsNot Nothing Then
                    For i = 0 To UBound(FilterType)
                        Dim pattern = CStr(FilterData(i)).ToUpperInvariant()
                        Select Case CInt(FilterType(i))
                            Case 0 : ok = ok AndAlso e.DxfName Like pattern
                            Case 8 : ok = ok AndAlso e.Layer.ToUpperInvariant() Like pattern
                            Case 2 : ok = ok AndAlso TypeOf e Is AcadBlockReference AndAlso CType(e, AcadBlockReference).Name.ToUpperInvariant() Like pattern
                            Case 1001 : ok = ok AndAlso e.XValues IsNot Nothing AndAlso CStr(e.XValues(0)).ToUpperInvariant() Like pattern
                        End Select
                    Next
                End If
                If ok Then Items.Add(e)
            Next
        End Sub

        Public Sub Delete() Implements IAcadSelectionSet.Delete
            Owner.Remove(Name)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToArray().GetEnumerator()
        End Function
    End Class

    ''' <summary>The user's input: every pick is taken from the host's queue (CivilHost.Picks).</summary>
    Public Class AcadUtility
        Implements IAcadUtility

        Public Function GetPoint(Optional Point As Object = Nothing, Optional Prompt As Object = Nothing) As Object Implements IAcadUtility.GetPoint
            Return CivilHost.Picks.NextPoint(CStr(Prompt))
        End Function

        Public Sub GetEntity(ByRef [Object] As Object, ByRef PickedPoint As Object, Optional Prompt As Object = Nothing) Implements IAcadUtility.GetEntity
            Dim pick = CivilHost.Picks.NextEntity(CStr(Prompt))
            [Object] = pick.Item1
            PickedPoint = pick.Item2
        End Sub

        Public Function PolarPoint(Point As Object, Angle As Double, Distance As Double) As Object Implements IAcadUtility.PolarPoint
            Return New Double() {CDbl(Point(0)) + Distance * Math.Cos(Angle), CDbl(Point(1)) + Distance * Math.Sin(Angle), If(UBound(Point) >= 2, CDbl(Point(2)), 0)}
        End Function

        Public Sub Prompt(Message As String) Implements IAcadUtility.Prompt
            ' Writes a line to the console, where AutoCAD writes the message to its command line
            ' without adding a line break.
            Console.WriteLine(Message)
        End Sub
    End Class

End Namespace
