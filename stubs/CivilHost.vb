' Part of the host stand-in: the drawing file (a plain text file read into an in-memory AcadDocument
' and written back from it) and the queue of answers to the user's picks (GetPoint, GetEntity).
Imports System.Collections
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land

Namespace CivilHost

    ''' <summary>
    ''' The user's answers to picks, taken in order: "x,y[,z]", "handle=1A [at=x,y[,z]]",
    ''' "name=B1 [type=AeccDbFeatureLine] [at=x,y[,z]]" or "ESC". An empty queue or ESC fails as
    ''' Esc does in AutoCAD's COM API.
    ''' </summary>
    Public Module Picks
        ' Each answer with the drawing whose PICK line gave it (Nothing when added otherwise).
        Private ReadOnly Queue As New List(Of Tuple(Of String, AcadDocument))

        Public Sub Add(answer As String)
            Queue.Add(Tuple.Create(answer, CType(Nothing, AcadDocument)))
        End Sub

        Public Sub Clear()
            Queue.Clear()
        End Sub

        ''' <summary>Queues the answers of a picks file: "PICK answer" lines; blank and # lines skipped.</summary>
        Public Sub LoadFile(path As String)
            For Each line In File.ReadAllLines(path)
                Dim t = line.Trim()
                If t = "" OrElse t.StartsWith("#") Then Continue For
                If t.StartsWith("PICK", StringComparison.OrdinalIgnoreCase) Then t = t.Substring(4)
                Add(t)
            Next
        End Sub

        Friend Sub AddFrom(answer As String, drawing As AcadDocument)
            Queue.Add(Tuple.Create(answer, drawing))
        End Sub

        ''' <summary>The answers not yet taken that came from the drawing's own PICK lines.</summary>
        Friend Function Pending(drawing As AcadDocument) As IEnumerable(Of String)
            Return Queue.Where(Function(q) q.Item2 Is drawing).Select(Function(q) q.Item1)
        End Function

        Public Function NextPoint(prompt As String) As Object
            Dim pick = Take(prompt, "GetPoint")
            If pick.Item2 Is Nothing Then Throw New InvalidOperationException("A point was asked for, the answer gives none")
            Return pick.Item2
        End Function

        Public Function NextEntity(prompt As String) As Tuple(Of Object, Object)
            Dim pick = Take(prompt, "GetEntity")
            ' A pick of empty space fails as Esc does.
            If pick.Item1 Is Nothing Then Throw Esc("GetEntity")
            ' AutoCAD's GetEntity returns the point where the user clicked on the object, but this
            ' stub returns 0,0,0 whenever the answer carries no at= part, so code that uses that
            ' point gets the origin unless the picks file supplies one.
            Return Tuple.Create(pick.Item1, CObj(If(pick.Item2, New Double() {0, 0, 0})))
        End Function

        ''' <summary>AutoCAD's COM API answers Esc with DISP_E_EXCEPTION: "Method ... failed".</summary>
        Private Function Esc(method As String) As COMException
            Return New COMException("Method '" & method & "' of object 'IAcadUtility' failed", -2147352567)
        End Function

        ''' <summary>Takes the next answer: the entity it names (or Nothing) and its point (or Nothing).</summary>
        Private Function Take(prompt As String, method As String) As Tuple(Of Object, Double())
            prompt = If(prompt, "").Trim()
            If Queue.Count = 0 Then
                Console.WriteLine("[pick] " & prompt & " -> (none left: Esc)")
                Throw Esc(method)
            End If
            Dim answer = Queue(0).Item1.Replace(ControlChars.Tab, " "c).Trim()
            Queue.RemoveAt(0)
            Console.WriteLine("[pick] " & prompt & " -> " & answer)
            If answer.Equals("ESC", StringComparison.OrdinalIgnoreCase) Then Throw Esc(method)

            ' Keys handle=, name=, type=, at= (a name may hold spaces); a bare x,y[,z] is a point.
            Dim marks = Regex.Matches(answer, "(?:^|\s)(handle|name|type|at)=", RegexOptions.IgnoreCase)
            ' In this stub a bare x,y answer never selects whatever lies at that spot, unlike
            ' AutoCAD, whose GetEntity picks the object under the cursor. Only a handle= or name=
            ' answer names an object, so NextEntity treats a bare point as a pick of empty space.
            If marks.Count = 0 Then Return Tuple.Create(CObj(Nothing), ParsePoint(answer))
            Dim keys As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For i = 0 To marks.Count - 1
                Dim from = marks(i).Index + marks(i).Length
                keys(marks(i).Groups(1).Value) = answer.Substring(from, If(i + 1 < marks.Count, marks(i + 1).Index, answer.Length) - from).Trim()
            Next
            Dim point = If(keys.ContainsKey("at"), ParsePoint(keys("at")), Nothing)
            Dim drawing = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.AcadDocument
            Dim found As AcadObject = Nothing
            If keys.ContainsKey("handle") Then
                drawing.Objects.TryGetValue(keys("handle"), found)
            ElseIf keys.ContainsKey("name") Then
                found = FindByName(drawing, keys("name"), If(keys.ContainsKey("type"), keys("type"), Nothing))
            Else
                Return Tuple.Create(CObj(Nothing), point)
            End If
            If found Is Nothing Then Throw New InvalidOperationException("Pick: no such object: " & answer)
            Return Tuple.Create(CObj(found), point)
        End Function

        Private Function ParsePoint(text As String) As Double()
            Dim v = text.Split(","c).Select(Function(s) Double.Parse(s.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture)).ToList()
            If v.Count < 2 Then Throw New FormatException("Pick: not a point: " & text)
            Return New Double() {v(0), v(1), If(v.Count > 2, v(2), 0)}
        End Function

        ''' <summary>
        ''' The first object of that name (and ObjectName or DxfName, when given): model space in its
        ''' order (feature lines, surfaces, block references...), then alignments, parcels, sites, point groups.
        ''' </summary>
        Private Function FindByName(drawing As AcadDocument, name As String, type As String) As AcadObject
            Dim candidates As New List(Of AcadObject)(drawing.ModelSpace.Entities)
            For Each s In drawing.Sites.Items
                candidates.AddRange(s.Alignments.Items)
                candidates.AddRange(s.Parcels.Items)
            Next
            candidates.AddRange(drawing.Surfaces.Items)
            candidates.AddRange(drawing.Sites.Items)
            candidates.AddRange(drawing.PointGroups.Items)
            For Each o In candidates
                Dim p = o.GetType().GetProperty("Name", GetType(String))
                If type IsNot Nothing AndAlso Not type.Equals(o.ObjectName, StringComparison.OrdinalIgnoreCase) AndAlso Not type.Equals(o.DxfName, StringComparison.OrdinalIgnoreCase) Then Continue For
                If p IsNot Nothing AndAlso String.Equals(CStr(p.GetValue(o)), name, StringComparison.OrdinalIgnoreCase) Then Return o
            Next
            Return Nothing
        End Function
    End Module

    ''' <summary>
    ''' The drawing file: one object a line, a TYPE word then tab-separated key=value fields; # lines
    ''' are comments. Text values escape %, tab, CR, LF and | as %25 %09 %0D %0A %7C. Numbers are
    ''' written InvariantCulture, shortest text that reads back exact (G15, G16, else "R"). Order:
    ''' tables, Civil objects, model space, then the PICK lines not yet answered.
    ''' </summary>
    Public Module DrawingFile
        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        ' ------------------------------------------------------------ text of values

        Private Function Enc(s As String) As String
            If s Is Nothing Then Return ""
            Return s.Replace("%", "%25").Replace(vbTab, "%09").Replace(vbCr, "%0D").Replace(vbLf, "%0A").Replace("|", "%7C")
        End Function

        Private Function Dec(s As String) As String
            Return s.Replace("%09", vbTab).Replace("%0D", vbCr).Replace("%0A", vbLf).Replace("%7C", "|").Replace("%25", "%")
        End Function

        ''' <summary>The shortest text that reads back as the same number (Mono's "R" may give 17 digits).</summary>
        Private Function N(d As Double) As String
            For Each fmt In {"G15", "G16"}
                Dim text = d.ToString(fmt, Inv)
                If Double.Parse(text, NumberStyles.Float, Inv).Equals(d) Then Return text
            Next
            Return d.ToString("R", Inv)
        End Function

        Private Function ToNum(s As String) As Double
            Return Double.Parse(s, NumberStyles.Float, Inv)
        End Function

        Private Function Pt(p As Object) As String
            Dim parts As New List(Of String)
            For Each v In CType(p, IEnumerable)
                parts.Add(N(CDbl(v)))
            Next
            Return String.Join(",", parts)
        End Function

        Private Function Pts(list As IEnumerable(Of Double())) As String
            Return String.Join(";", list.Select(Function(p) Pt(p)))
        End Function

        ' A point; x,y stands for x,y,0.
        Private Function ToPt(s As String) As Double()
            Dim p = s.Split(","c).Select(AddressOf ToNum).ToArray()
            Return If(p.Length = 2, New Double() {p(0), p(1), 0}, p)
        End Function

        Private Function ToPts(s As String) As List(Of Double())
            If s = "" Then Return New List(Of Double())
            Return s.Split(";"c).Select(AddressOf ToPt).ToList()
        End Function

        Private Function Bit(b As Boolean) As String
            Return If(b, "1", "0")
        End Function

        ' ------------------------------------------------------------ writing

        Private Class Rec
            Private ReadOnly _sb As StringBuilder
            Sub New(type As String)
                _sb = New StringBuilder(type)
            End Sub
            Function Add(key As String, value As String) As Rec
                _sb.Append(vbTab).Append(key).Append("="c).Append(value)
                Return Me
            End Function
            Public Overrides Function ToString() As String
                Return _sb.ToString()
            End Function
        End Class

        ''' <summary>TYPE, handle, name, layer (always for entities, else when set), linetype, colour.</summary>
        Private Function Head(type As String, o As AcadObject, Optional name As String = Nothing, Optional entity As Boolean = True) As Rec
            Dim r = New Rec(type)
            If o.Handle IsNot Nothing Then r.Add("handle", o.Handle)
            If name IsNot Nothing Then r.Add("name", Enc(name))
            If entity OrElse o.Layer <> "0" Then r.Add("layer", Enc(o.Layer))
            If o.Linetype <> "ByLayer" Then r.Add("linetype", Enc(o.Linetype))
            If o.TrueColor IsNot Nothing Then r.Add("color", o.TrueColor.Red.ToString(Inv) & "," & o.TrueColor.Green.ToString(Inv) & "," & o.TrueColor.Blue.ToString(Inv))
            Return r
        End Function

        ''' <summary>Ends the line with the object's xdata: code:value items joined by |.</summary>
        Private Function Tail(r As Rec, o As AcadObject) As String
            If o.XTypes IsNot Nothing Then
                Dim items As New List(Of String)
                For i = 0 To o.XTypes.Length - 1
                    Dim v = o.XValues(i)
                    Dim text = If(TypeOf v Is Array, Pt(v), If(TypeOf v Is Double OrElse TypeOf v Is Single, N(CDbl(v)), Enc(Convert.ToString(v, Inv))))
                    items.Add(o.XTypes(i).ToString(Inv) & ":" & text)
                Next
                r.Add("xdata", String.Join("|", items))
            End If
            Return r.ToString()
        End Function

        Private Function SurfaceLine(s As AeccSurface, inModel As Boolean) As String
            Dim vol = TryCast(s, AeccTinVolumeSurface)
            Dim r = Head(If(vol Is Nothing, "TINSURFACE", "VOLUMESURFACE"), s, s.Name).Add("description", Enc(s.Description)).Add("style", Enc(CStr(s.Style)))
            If Not inModel Then r.Add("modelspace", "0")
            If vol IsNot Nothing Then
                r.Add("base", Enc(vol.BaseSurface?.Name)).Add("comparison", Enc(vol.ComparisonSurface?.Name))
            Else
                r.Add("points", Pts(s.SourcePoints))
                For Each b In s.Breaklines.Items
                    r.Add("breakline", Enc(b.Description) & "|" & Pts(b.Vertices))
                Next
                For Each b In s.Boundaries.Items
                    r.Add("boundary", Enc(b.Name) & "|" & b.BoundaryType.ToString() & "|" & Pts(b.Polygon))
                Next
            End If
            Return Tail(r, s)
        End Function

        Private Function FeatureLineLine(fl As AeccLandFeatureLine, inModel As Boolean) As String
            Dim r = Head("FEATURELINE", fl, fl.Name).Add("site", Enc(fl.Site?.Name))
            If Not inModel Then r.Add("modelspace", "0")
            Return Tail(r.Add("vertices", Pts(fl.Vertices)), fl)
        End Function

        Private Function EntityLine(e As AcadObject) As String
            Select Case True
                Case TypeOf e Is AcadPoint
                    Return Tail(Head("POINT", e).Add("at", Pt(CType(e, AcadPoint).Coordinates)), e)
                Case TypeOf e Is AcadText
                    Dim t = CType(e, AcadText)
                    Return Tail(Head("TEXT", e).Add("at", Pt(t.InsertionPoint)).Add("height", N(t.Height)).Add("text", Enc(t.TextString)), e)
                Case TypeOf e Is AcadMText
                    Dim t = CType(e, AcadMText)
                    Return Tail(Head("MTEXT", e).Add("at", Pt(t.InsertionPoint)).Add("width", N(t.Width)).Add("height", N(t.Height)).Add("rotation", N(t.Rotation)).Add("style", Enc(t.StyleName)).Add("text", Enc(t.TextString)), e)
                Case TypeOf e Is AcadLine
                    Dim l = CType(e, AcadLine)
                    Return Tail(Head("LINE", e).Add("start", Pt(l.StartPoint)).Add("end", Pt(l.EndPoint)), e)
                Case TypeOf e Is AcadRay
                    Dim l = CType(e, AcadRay)
                    Return Tail(Head("RAY", e).Add("base", Pt(l.BasePoint)).Add("second", Pt(l.SecondPoint)), e)
                Case TypeOf e Is AcadPolylineBase
                    Dim pl = CType(e, AcadPolylineBase)
                    Dim type = If(TypeOf e Is AcadLWPolyline, "LWPOLYLINE", If(TypeOf e Is Acad3DPolyline, "3DPOLYLINE", "POLYLINE"))
                    Return Tail(Head(type, e).Add("closed", Bit(pl.Closed)).Add("vertices", Pts(pl.Vertices)), e)
                Case TypeOf e Is AcadBlockReference
                    Dim b = CType(e, AcadBlockReference)
                    Dim r = Head("INSERT", e, b.Name).Add("at", Pt(b.InsertionPoint)).Add("scale", Pt(New Double() {b.XScaleFactor, b.YScaleFactor, b.ZScaleFactor})).Add("rotation", N(b.Rotation))
                    For Each a In b.Attributes
                        r.Add("attr", Enc(a.TagString) & ":" & Enc(a.TextString))
                    Next
                    Return Tail(r, e)
                Case TypeOf e Is AcadTable
                    Dim t = CType(e, AcadTable)
                    Dim r = Head("TABLE", e).Add("at", Pt(t.InsertionPoint)).Add("style", Enc(t.StyleName)).Add("rows", t.Rows.ToString(Inv)).Add("cols", t.Columns.ToString(Inv)).Add("rowheight", N(t.RowHeight))
                    If t.RegenerateTableSuppressed Then r.Add("suppressed", "1")
                    If t.Cells IsNot Nothing Then
                        r.Add("widths", Pt(t.ColumnWidths))
                        Dim cells As New List(Of String)
                        For i = 0 To t.Cells.GetLength(0) - 1
                            For j = 0 To t.Cells.GetLength(1) - 1
                                cells.Add(Enc(t.Cells(i, j)))
                            Next
                        Next
                        r.Add("cells", String.Join("|", cells))
                    End If
                    Return Tail(r, e)
                Case TypeOf e Is AeccSurface
                    Return SurfaceLine(CType(e, AeccSurface), True)
                Case TypeOf e Is AeccLandFeatureLine
                    Return FeatureLineLine(CType(e, AeccLandFeatureLine), True)
                Case TypeOf e Is Acad3DFace
                    Return Tail(Head("3DFACE", e), e)
            End Select
            Throw New NotSupportedException("DrawingFile: cannot write a " & e.GetType().Name)
        End Function

        Public Sub Write(doc As AcadDocument, path As String)
            Dim lines As New List(Of String)
            For Each l In doc.Layers.Items
                lines.Add(Tail(Head("LAYER", l, l.Name, False), l))
            Next
            For Each l In doc.Linetypes.Items
                lines.Add(Tail(Head("LINETYPE", l, l.Name, False), l))
            Next
            For Each s In doc.TextStyles.Items
                lines.Add(Tail(Head("TEXTSTYLE", s, s.Name, False), s))
            Next
            For Each s In doc.TableStyleNames
                lines.Add(New Rec("TABLESTYLE").Add("name", Enc(s)).ToString())
            Next
            For Each s In doc.SurfaceStyles.Items
                lines.Add(Tail(Head("SURFACESTYLE", s, s.Name, False), s))
            Next
            For Each b In doc.Blocks.Items
                Dim r = Head("BLOCK", b, b.Name, False)
                For Each a In b.Entities.OfType(Of AcadAttribute)()
                    r.Add("attdef", Enc(a.TagString))
                Next
                lines.Add(Tail(r, b))
            Next

            ' Civil objects; surfaces and feature lines are written with model space, where they stand.
            Dim model = doc.ModelSpace.Entities
            For Each site In doc.Sites.Items
                lines.Add(Tail(Head("SITE", site, site.Name), site))
                For Each a In site.Alignments.Items
                    lines.Add(Tail(Head("ALIGNMENT", a, a.Name).Add("site", Enc(site.Name)).Add("vertices", Pts(a.Vertices)), a))
                Next
                For Each p In site.Parcels.Items
                    lines.Add(Tail(Head("PARCEL", p, p.Name).Add("site", Enc(site.Name)).Add("corners", Pts(p.Vertices)), p))
                Next
                For Each fl In site.FeatureLines.Items.Where(Function(x) Not model.Contains(x))
                    lines.Add(FeatureLineLine(fl, False))
                Next
            Next
            For Each s In doc.Surfaces.Items.Where(Function(x) Not model.Contains(x))
                lines.Add(SurfaceLine(s, False))
            Next
            For Each p In doc.Points.Items
                lines.Add(Tail(Head("COGOPOINT", p).Add("number", p.Number.ToString(Inv)).Add("x", N(p.Easting)).Add("y", N(p.Northing)).Add("z", N(p.Elevation)).Add("name", Enc(p.Name)).Add("description", Enc(p.RawDescription)), p))
            Next
            For Each g In doc.PointGroups.Items
                lines.Add(Tail(Head("POINTGROUP", g, g.Name).Add("points", String.Join(",", g.Numbers.Select(Function(x) x.ToString(Inv)))), g))
            Next

            For Each e In model
                lines.Add(EntityLine(e))
            Next
            For Each answer In Picks.Pending(doc)
                lines.Add("PICK" & answer)
            Next
            File.WriteAllText(path, String.Concat(lines.Select(Function(l) l & vbLf)), New UTF8Encoding(False))
        End Sub

        ' ------------------------------------------------------------ reading

        ''' <summary>The key=value fields of one line; a key may repeat.</summary>
        Private Class Fields
            Private ReadOnly _items As New List(Of KeyValuePair(Of String, String))
            Sub New(parts As String())
                For i = 1 To parts.Length - 1
                    Dim k = parts(i).IndexOf("="c)
                    If k > 0 Then _items.Add(New KeyValuePair(Of String, String)(parts(i).Substring(0, k).Trim().ToLowerInvariant(), parts(i).Substring(k + 1)))
                Next
            End Sub
            Function Has(key As String) As Boolean
                Return _items.Any(Function(x) x.Key = key)
            End Function
            Function All(key As String) As List(Of String)
                Return _items.Where(Function(x) x.Key = key).Select(Function(x) x.Value).ToList()
            End Function
            Function Raw(key As String) As String
                Return If(All(key).FirstOrDefault(), "")
            End Function
            Function Str(key As String) As String
                Return Dec(Raw(key))
            End Function
            Function Num(key As String, Optional def As Double = 0) As Double
                Return If(Has(key), ToNum(Raw(key)), def)
            End Function
            Function P(key As String) As Double()
                Return If(Has(key), ToPt(Raw(key)), New Double() {0, 0, 0})
            End Function
            Function Ps(key As String) As List(Of Double())
                Return ToPts(Raw(key))
            End Function
        End Class

        ''' <summary>Handle (given, or a new one when the drawing always gives one), layer, linetype, colour, xdata.</summary>
        Private Sub Common(doc As AcadDocument, o As AcadObject, f As Fields, register As Boolean)
            If f.Has("handle") Then
                doc.Register(o, f.Raw("handle").Trim())
            ElseIf register Then
                doc.Register(o)
            End If
            If f.Has("layer") Then o.Layer = f.Str("layer")
            If f.Has("linetype") Then o.Linetype = f.Str("linetype")
            If f.Has("color") Then
                Dim c = f.Raw("color").Split(","c).Select(Function(x) Integer.Parse(x, Inv)).ToArray()
                o.TrueColor = New AcadAcCmColor With {.Red = c(0), .Green = c(1), .Blue = c(2)}
            End If
            If f.Has("xdata") Then
                Dim types As New List(Of Short), values As New List(Of Object)
                For Each item In f.Raw("xdata").Split("|"c)
                    Dim k = item.IndexOf(":"c)
                    Dim code = Short.Parse(item.Substring(0, k), Inv), text = item.Substring(k + 1)
                    types.Add(code)
                    Select Case code
                        Case 1010 To 1013 : values.Add(ToPt(text))
                        Case 1040 To 1042 : values.Add(ToNum(text))
                        Case 1070 : values.Add(Short.Parse(text, Inv))
                        Case 1071 : values.Add(Integer.Parse(text, Inv))
                        Case Else : values.Add(Dec(text))
                    End Select
                Next
                o.XTypes = types.ToArray()
                o.XValues = values.ToArray()
            End If
        End Sub

        Private Function SiteOf(doc As AcadDocument, f As Fields) As AeccSite
            Dim name = f.Str("site")
            If name = "" Then Return Nothing
            Dim site = doc.Sites.Find(name)
            If site Is Nothing Then Throw New InvalidDataException("Unknown site: " & name)
            Return site
        End Function

        Public Function Read(path As String) As AcadDocument
            Dim full = IO.Path.GetFullPath(path)
            Dim doc As New AcadDocument With {.Name = IO.Path.GetFileName(full), .Path = IO.Path.GetDirectoryName(full)}
            Dim volumes As New List(Of Tuple(Of AeccTinVolumeSurface, String, String))
            Dim lineNumber = 0
            For Each line In File.ReadAllLines(full)
                lineNumber += 1
                If line.Trim() = "" OrElse line.TrimStart().StartsWith("#") Then Continue For
                Dim parts = line.Split(ControlChars.Tab)
                Dim type = parts(0).Trim().ToUpperInvariant()
                If type.StartsWith("PICK") AndAlso (type = "PICK" OrElse type(4) = " "c) Then
                    Picks.AddFrom(line.Substring(line.IndexOf("PICK", StringComparison.OrdinalIgnoreCase) + 4), doc)
                    Continue For
                End If
                Dim f = New Fields(parts)
                Dim entity As AcadObject = Nothing
                Try
                    Select Case type
                        Case "LAYER"
                            Common(doc, doc.Layers.Add(f.Str("name")), f, False)
                        Case "LINETYPE"
                            Dim l = New AcadLineType With {.Name = f.Str("name")}
                            Common(doc, l, f, False)
                            doc.Linetypes.Items.Add(l)
                        Case "TEXTSTYLE"
                            Dim s = New AcadTextStyle With {.Name = f.Str("name")}
                            Common(doc, s, f, False)
                            doc.TextStyles.Items.Add(s)
                        Case "TABLESTYLE"
                            doc.TableStyleNames.Add(f.Str("name"))
                        Case "SURFACESTYLE"
                            Common(doc, doc.SurfaceStyles.Add(f.Str("name")), f, False)
                        Case "BLOCK"
                            Dim b = New AcadBlock With {.Name = f.Str("name")}
                            Common(doc, b, f, False)
                            For Each tag In f.All("attdef")
                                b.Entities.Add(New AcadAttribute With {.TagString = Dec(tag)})
                            Next
                            doc.Blocks.Items.Add(b)
                        Case "SITE"
                            Dim s = New AeccSite With {.Name = f.Str("name")}
                            Common(doc, s, f, True)
                            doc.Sites.Items.Add(s)
                            s.Attach(doc)
                        Case "ALIGNMENT"
                            Dim a = New AeccAlignment With {.Name = f.Str("name")}
                            a.Vertices.AddRange(f.Ps("vertices"))
                            Common(doc, a, f, True)
                            SiteOf(doc, f).Alignments.Items.Add(a)
                        Case "PARCEL"
                            Dim p = New AeccParcel With {.Name = f.Str("name")}
                            p.Vertices.AddRange(f.Ps("corners"))
                            Common(doc, p, f, False)
                            SiteOf(doc, f).Parcels.Items.Add(p)
                        Case "COGOPOINT"
                            Dim p = New AeccPoint With {.Number = CInt(f.Num("number")), .Easting = f.Num("x"), .Northing = f.Num("y"), .Elevation = f.Num("z"), .Name = f.Str("name"), .RawDescription = f.Str("description")}
                            Common(doc, p, f, False)
                            doc.Points.Items.Add(p)
                        Case "POINTGROUP"
                            Dim g = New AeccPointGroup With {.Name = f.Str("name")}
                            If f.Raw("points") <> "" Then g.Numbers.AddRange(f.Raw("points").Split(","c).Select(Function(x) Integer.Parse(x, Inv)))
                            Common(doc, g, f, True)
                            doc.PointGroups.Items.Add(g)
                        Case "TINSURFACE", "VOLUMESURFACE"
                            Dim s As AeccSurface
                            If type = "TINSURFACE" Then
                                s = New AeccTinSurface
                                s.SourcePoints.AddRange(f.Ps("points"))
                                For Each b In f.All("breakline")
                                    Dim bp = b.Split("|"c)
                                    Dim br = New AeccSurfaceBreakline With {.Description = Dec(bp(0))}
                                    br.Vertices.AddRange(ToPts(bp(1)))
                                    s.Breaklines.Items.Add(br)
                                Next
                                For Each b In f.All("boundary")
                                    Dim bp = b.Split("|"c)
                                    Dim bd = New AeccSurfaceBoundary With {.Name = Dec(bp(0)), .BoundaryType = CType([Enum].Parse(GetType(AeccBoundaryType), bp(1)), AeccBoundaryType)}
                                    bd.Polygon.AddRange(ToPts(bp(2)))
                                    s.Boundaries.Items.Add(bd)
                                Next
                            Else
                                s = New AeccTinVolumeSurface
                                volumes.Add(Tuple.Create(CType(s, AeccTinVolumeSurface), f.Str("base"), f.Str("comparison")))
                            End If
                            s.Name = f.Str("name") : s.Description = f.Str("description") : s.Style = f.Str("style")
                            Common(doc, s, f, True)
                            doc.Surfaces.Items.Add(s)
                            If f.Raw("modelspace") <> "0" Then doc.ModelSpace.Entities.Add(s)
                        Case "FEATURELINE"
                            Dim fl = New AeccLandFeatureLine With {.Name = f.Str("name"), .Site = SiteOf(doc, f)}
                            fl.Vertices.AddRange(f.Ps("vertices"))
                            Common(doc, fl, f, True)
                            fl.Site?.FeatureLines.Items.Add(fl)
                            If f.Raw("modelspace") <> "0" Then doc.ModelSpace.Entities.Add(fl)
                        Case "POINT"
                            entity = New AcadPoint With {.Coordinates = f.P("at")}
                        Case "TEXT"
                            entity = New AcadText With {.InsertionPoint = f.P("at"), .Height = f.Num("height", 1), .TextString = f.Str("text")}
                        Case "MTEXT"
                            entity = New AcadMText With {.InsertionPoint = f.P("at"), .Width = f.Num("width"), .Height = f.Num("height", 1), .Rotation = f.Num("rotation"), .StyleName = If(f.Has("style"), f.Str("style"), "Standard"), .TextString = f.Str("text")}
                        Case "LINE"
                            entity = New AcadLine With {.StartPoint = f.P("start"), .EndPoint = f.P("end")}
                        Case "RAY"
                            entity = New AcadRay With {.BasePoint = f.P("base"), .SecondPoint = f.P("second")}
                        Case "LWPOLYLINE", "POLYLINE", "3DPOLYLINE"
                            Dim pl As AcadPolylineBase = If(type = "LWPOLYLINE", New AcadLWPolyline, If(type = "POLYLINE", CType(New AcadPolyline, AcadPolylineBase), New Acad3DPolyline))
                            pl.Closed = f.Raw("closed") = "1"
                            pl.Vertices.AddRange(f.Ps("vertices"))
                            entity = pl
                        Case "INSERT"
                            Dim scale = If(f.Has("scale"), ToPt(f.Raw("scale")), New Double() {1, 1, 1})
                            Dim b = New AcadBlockReference With {.Name = f.Str("name"), .InsertionPoint = f.P("at"), .XScaleFactor = scale(0), .YScaleFactor = scale(1), .ZScaleFactor = scale(2), .Rotation = f.Num("rotation")}
                            For Each a In f.All("attr")
                                Dim k = a.IndexOf(":"c)
                                b.Attributes.Add(New AcadAttributeReference With {.TagString = Dec(a.Substring(0, k)), .TextString = Dec(a.Substring(k + 1)), .Document = doc})
                            Next
                            entity = b
                        Case "TABLE"
                            Dim t = New AcadTable With {.InsertionPoint = f.P("at"), .StyleName = If(f.Has("style"), f.Str("style"), "Standard"), .RowHeight = f.Num("rowheight"), .RegenerateTableSuppressed = f.Raw("suppressed") = "1"}
                            Dim rows = CInt(f.Num("rows")), cols = CInt(f.Num("cols"))
                            If f.Has("cells") Then
                                t.Resize(rows, cols, 0)
                                t.ColumnWidths = ToPt(f.Raw("widths"))
                                Dim cells = f.Raw("cells").Split("|"c)
                                For i = 0 To rows - 1
                                    For j = 0 To cols - 1
                                        Dim text = Dec(cells(i * cols + j))
                                        t.Cells(i, j) = If(text = "", Nothing, text)
                                    Next
                                Next
                            End If
                            t.Rows = rows : t.Columns = cols
                            entity = t
                        Case "3DFACE"
                            entity = New Acad3DFace
                        Case Else
                            Throw New InvalidDataException("Unknown object type " & parts(0))
                    End Select
                    If entity IsNot Nothing Then
                        Common(doc, entity, f, True)
                        doc.ModelSpace.Entities.Add(entity)
                    End If
                Catch ex As Exception
                    Throw New InvalidDataException(full & "(" & lineNumber & "): " & ex.Message, ex)
                End Try
            Next
            For Each v In volumes
                v.Item1.BaseSurface = doc.Surfaces.Find(v.Item2)
                v.Item1.ComparisonSurface = doc.Surfaces.Find(v.Item3)
            Next
            Return doc
        End Function
    End Module
End Namespace
