Imports Autodesk.AutoCAD.Interop
Imports Forms_Definition.Forms_Definition

''' <summary>Final surface, combine, split and delete bays, from the bay manager.</summary>
Public Class BaySurfacesTests

    ''' <summary>
    ''' A plane natural surface z = 100 + 0.01x + 0.02y, three square bays in Site 1: B1 (10..30, z 100.5),
    ''' B2 (40..60, z 101) and B3 (50..70, z 102, overlapping B2), and B4 (z 103) alone in Site 2.
    ''' </summary>
    Private Function OpenBays(ParamArray extra As String()) As AcadDocument
        Return TestDrawing.Open(String.Join(vbLf, {
            "LAYER	name=0", "LINETYPE	name=Continuous", "TEXTSTYLE	name=Standard", "TABLESTYLE	name=Standard", "SURFACESTYLE	name=Standard",
            "SITE	handle=100	name=Site 1	layer=0", "SITE	handle=101	name=Site 2	layer=0",
            "TINSURFACE	handle=102	name=Natural	layer=0	description=N-	style=Standard	points=0,0,100;100,0,101;100,100,103;0,100,102",
            "TINSURFACE	handle=103	name=B1	layer=0	description=b-	style=Standard	points=10,10,100.5;30,10,100.5;30,30,100.5;10,30,100.5",
            "TINSURFACE	handle=104	name=B2	layer=0	description=b-	style=Standard	points=40,10,101;60,10,101;60,30,101;40,30,101",
            "TINSURFACE	handle=105	name=B3	layer=0	description=b-	style=Standard	points=50,10,102;70,10,102;70,30,102;50,30,102",
            "TINSURFACE	handle=106	name=B4	layer=0	description=b-	style=Standard	points=10,60,103;30,60,103;30,80,103;10,80,103",
            "FEATURELINE	handle=107	name=B1	layer=0	site=Site 1	vertices=10,10,100.5;30,10,100.5;30,30,100.5;10,30,100.5;10,10,100.5",
            "FEATURELINE	handle=108	name=B2	layer=0	site=Site 1	vertices=40,10,101;60,10,101;60,30,101;40,30,101;40,10,101",
            "FEATURELINE	handle=109	name=B3	layer=0	site=Site 1	vertices=50,10,102;70,10,102;70,30,102;50,30,102;50,10,102",
            "FEATURELINE	handle=10A	name=B4	layer=0	site=Site 2	vertices=10,60,103;30,60,103;30,80,103;10,80,103;10,60,103"}.Concat(extra)))
    End Function

    ''' <summary>The drawing as written back to its file, read again.</summary>
    Private Function WrittenBack(doc As AcadDocument) As AcadDocument
        Dim file = IO.Path.Combine(doc.Path, doc.Name)
        CivilHost.DrawingFile.Write(doc, file)
        Return CivilHost.DrawingFile.Read(file)
    End Function

    ''' <summary>
    ''' Add Site lists Site 1's bays, Remove and Add put B1 back at the end; the built "Final"
    ''' (f-, the final surface style) holds every listed bay, the later one winning where B2 and B3 overlap.
    ''' </summary>
    <Test>
    Public Sub Final_surface_pastes_the_listed_bays()
        Dim doc = OpenBays()
        Dialogs.Reset()
        BehindCheck.BayVolumes()
        frm_Bay_Selection.CommandButton12.PerformClick()
        Dim f = frm_Create_Final_Surface
        Assert.That(f.Visible And Not frm_Bay_Selection.Visible)
        Assert.That(f.Bay_List.Items, [Is].EqualTo({"B1", "B2", "B3", "B4"}))
        Assert.That(f.Site_List.Items, [Is].EqualTo({"Site 1", "Site 2"}))
        f.CommandButton36.PerformClick()
        Assert.That(f.Final_Surface.Items.Cast(Of ListViewItem).Select(Function(i) i.Text), [Is].EqualTo({"B1", "B2", "B3"}))
        f.Final_Surface.Items(0).Selected = True
        f.CommandButton16.PerformClick()
        f.Bay_List.Text = "B1"
        f.CommandButton15.PerformClick()
        Assert.That(f.Final_Surface.Items.Cast(Of ListViewItem).Select(Function(i) i.Text), [Is].EqualTo({"B2", "B3", "B1"}))
        Dialogs.Answer(Dialogs.Click("OK"))
        f.CommandButton17.PerformClick()
        Assert.That(Dialogs.Seen.Count = 1 And Dialogs.Unanswered.Count = 0)
        f.CommandButton4.PerformClick()

        Dim final = WrittenBack(doc).Surfaces.Item("Final")
        Assert.That({final.Description, final.Style}, [Is].EqualTo({"f-", "Standard"}))
        Assert.That(final.FindElevationAtXY(20, 20), [Is].EqualTo(100.5).Within(0.000001))
        Assert.That(final.FindElevationAtXY(60, 20), [Is].EqualTo(102).Within(0.000001), "B3 pasted after B2")
        Assert.That(final.FindElevationAtXY(68, 28), [Is].EqualTo(102).Within(0.000001))
        Assert.That(final.FindElevationAtXY(20, 70), [Is].EqualTo(-99999.99), "B4 is not listed")
    End Sub

    ''' <summary>The bays' files as the bay manager writes them: the first opened from the list, the others from the grading form's combo.</summary>
    Private Sub SaveBayFiles(ParamArray bays As String())
        frm_Grade_Feature_Line.Dispose() ' as closed by the user: the bay manager opens a new one
        BehindCheck.BayVolumes()
        frm_Bay_Selection.Bay_List.SelectedItem = bays(0)
        frm_Bay_Selection.GetType().GetMethod("Bay_List_MouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm_Bay_Selection, {Nothing, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
        For Each b In bays.Skip(1)
            frm_Grade_Feature_Line.Change_Bay.SelectedItem = b
        Next
        frm_Grade_Feature_Line.Hide()
    End Sub

    ''' <summary>The bays graded as a user grades them: natural surface chosen, grade direction picked north of the hinge.</summary>
    Private Sub GradeBays(ParamArray bays As String())
        SaveBayFiles(bays(0))
        Dim g = frm_Grade_Feature_Line
        g.Show()
        For Each b In bays
            If g.Feature_Line.Text <> b Then g.Change_Bay.SelectedItem = b
            g.Natural_Surface.Text = "Natural"
            CivilHost.Picks.Add(g.HingePX.Text & "," & (CDbl(g.HingePY.Text) + 20))
            g.CommandButton10.PerformClick()
        Next
        g.Hide()
    End Sub

    ''' <summary>
    ''' "Delete Selected Bay" answered No keeps B1, answered Yes removes its feature line, label,
    ''' blocks, MAX/MIN blocks, file and surface (B2's label stays); "Delete Bays in Site" then removes
    ''' B2, B3 and Site 1, and B4 in Site 2 stays.
    ''' </summary>
    <Test>
    Public Sub Delete_bays_removes_everything_of_the_bay()
        Dim doc = OpenBays("MTEXT	handle=200	layer=0	at=20,20,0	text=B1	xdata=1001:Land Form|1000:B1",
                           "MTEXT	handle=201	layer=0	at=50,20,0	text=B2	xdata=1001:Land Form|1000:B2",
                           "INSERT	handle=202	name=Arrow	layer=0	at=20,20,0	xdata=1001:Land Form|1000:B1",
                           "INSERT	handle=203	name=Max	layer=0	at=12,12,0	xdata=1001:Land Form|1000:B1MAX",
                           "INSERT	handle=204	name=Min	layer=0	at=28,28,0	xdata=1001:Land Form|1000:B1MIN")
        Dim file = IO.Path.Combine(doc.Path, doc.Name)
        Dialogs.Reset()
        Dialogs.Answer()
        SaveBayFiles("B1", "B2", "B3")
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        BehindCheck.BayVolumes()
        frm_Bay_Selection.Bay_List.SelectedItem = "B1"
        frm_Bay_Selection.CommandButton16.PerformClick()
        Dim d = frm_Delete_Bays
        Assert.That(d.Visible And d.Site_List.Text = "Site 1")
        Assert.That(d.ListBox1.Items, [Is].EqualTo({"B1", "B2", "B3"}))
        CivilHost.DrawingFile.Write(doc, file)
        Dim unchanged = IO.File.ReadAllText(file)
        Dialogs.Answer(Dialogs.Click("No"))
        d.CommandButton16.PerformClick()
        Assert.That(d.Visible And IO.File.Exists(TestDrawing.SL(doc, "B1.dat")))
        CivilHost.DrawingFile.Write(doc, file)
        Assert.That(IO.File.ReadAllText(file), [Is].EqualTo(unchanged))

        Dialogs.Answer(Dialogs.Click("Yes"))
        d.CommandButton16.PerformClick()
        Assert.That(d.IsDisposed)
        Assert.That(frm_Bay_Selection.Bay_List.Items, [Is].EqualTo({"B2", "B3", "B4"}))
        Dim w = WrittenBack(doc)
        Assert.That(w.Surfaces.Cast(Of Autodesk.AECC.Interop.Land.AeccSurface).Select(Function(s) s.Name), [Is].EqualTo({"Natural", "B2", "B3", "B4"}))
        Assert.That(w.Sites.Item("Site 1").FeatureLines.Cast(Of Autodesk.AECC.Interop.Land.AeccLandFeatureLine).Select(Function(f) f.Name), [Is].EqualTo({"B2", "B3"}))
        Assert.That(w.ModelSpace.Cast(Of Object).Count(Function(e) TypeOf e Is Autodesk.AutoCAD.Interop.Common.AcadMText OrElse TypeOf e Is Autodesk.AutoCAD.Interop.Common.AcadBlockReference), [Is].EqualTo(1), "B2's label")
        Assert.That(IO.File.Exists(TestDrawing.SL(doc, "B1.dat")), [Is].False)
        Assert.That(IO.File.Exists(TestDrawing.SL(doc, "B2.dat")))

        frm_Bay_Selection.CommandButton16.PerformClick()
        d = frm_Delete_Bays
        Assert.That(d.ListBox1.Items, [Is].EqualTo({"B2", "B3"}))
        IO.File.Delete(TestDrawing.SL(doc, "B2.dat")) ' a bay without its file still goes
        Dialogs.Answer(Dialogs.Click("Yes"), Dialogs.Click("OK"))
        d.CommandButton17.PerformClick()
        Assert.That(d.IsDisposed And Dialogs.Unanswered.Count = 0)
        Assert.That(frm_Bay_Selection.Bay_List.Items, [Is].EqualTo({"B4"}))
        w = WrittenBack(doc)
        Assert.That(w.Sites.Cast(Of Autodesk.AECC.Interop.Land.AeccSite).Select(Function(s) s.Name), [Is].EqualTo({"Site 2"}))
        Assert.That(w.Surfaces.Cast(Of Autodesk.AECC.Interop.Land.AeccSurface).Select(Function(s) s.Name), [Is].EqualTo({"Natural", "B4"}))
        Assert.That(w.ModelSpace.Cast(Of Object).Count(Function(e) TypeOf e Is Autodesk.AutoCAD.Interop.Common.AcadMText), [Is].EqualTo(0))
        Assert.That(IO.Directory.GetFiles(TestDrawing.SL(doc, ""), "B*.dat"), [Is].Empty)
        frm_Bay_Selection.Hide()
    End Sub

    ''' <summary>
    ''' Site 1, two bays, a pick in B2 and one in B3: their outline (40..70 x 10..30) becomes the
    ''' feature line B2 in Site 1; B3 with its file and the temporary SLTEMP go; B2 is loaded, calculated and shown.
    ''' </summary>
    <Test>
    Public Sub Combine_bays_joins_the_picked_bays()
        Dim doc = OpenBays()
        Dialogs.Reset()
        Dialogs.Answer()
        GradeBays("B1", "B2", "B3")
        BehindCheck.BayVolumes()
        CivilHost.Picks.Add("45,20")
        CivilHost.Picks.Add("65,20")
        Dialogs.Answer(Dialogs.Click("   Continue"), Dialogs.Type("2"))
        frm_Bay_Selection.Button1.PerformClick()
        frm_PickSite.Dispose() ' hidden, not closed, by Continue: a new one for the next test's dialog answers
        Dim g = frm_Grade_Feature_Line
        Assert.That(g.Visible And g.Feature_Line.Text = "B2")
        Dim w = WrittenBack(doc)
        Dim lines = w.Sites.Item("Site 1").FeatureLines.Cast(Of Autodesk.AECC.Interop.Land.AeccLandFeatureLine).ToList()
        Assert.That(lines.Select(Function(f) f.Name), [Is].EqualTo({"B1", "B2"}))
        Dim pts = CType(lines(1).GetPoints(), Double())
        Assert.That({pts.Where(Function(v, i) i Mod 3 = 0).Min(), pts.Where(Function(v, i) i Mod 3 = 0).Max(), pts.Where(Function(v, i) i Mod 3 = 1).Min(), pts.Where(Function(v, i) i Mod 3 = 1).Max()}, [Is].EqualTo({40, 70, 10, 30}))
        Assert.That(w.Surfaces.Cast(Of Autodesk.AECC.Interop.Land.AeccSurface).Select(Function(s) s.Name), Has.No.Member("B3").And.No.Member("SLTEMP"))
        Assert.That({w.Surfaces.Item("B2").FindElevationAtXY(42, 12), w.Surfaces.Item("B2").FindElevationAtXY(68, 28)}, Has.All.GreaterThan(0), "B2 graded over both")
        Assert.That(IO.File.Exists(TestDrawing.SL(doc, "B3.dat")), [Is].False)
        Assert.That(IO.File.ReadAllText(TestDrawing.SL(doc, "B2.txt")), [Is].Not.Empty)
        g.Dispose()
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

    ''' <summary>
    ''' B2 (40..60) split by a closed polyline over 50..80: the part inside keeps the name B2
    ''' (50..60), the rest becomes B2a (40..50.01, the hide boundary lying 0.01 inside the polyline);
    ''' both are graded and calculated, with no message, though B2's surface has two boundaries.
    ''' </summary>
    <Test>
    Public Sub Split_bay_makes_two_bays()
        Dim doc = OpenBays("LWPOLYLINE	handle=300	layer=0	closed=1	vertices=50,0,0;80,0,0;80,40,0;50,40,0",
                           "LWPOLYLINE	handle=301	layer=0	closed=1	vertices=90,90,0;95,90,0;95,95,0;90,95,0")
        Dialogs.Reset()
        Dialogs.Answer()
        GradeBays("B2")
        ' A second boundary on the bay's surface: the split removes both before its own.
        doc.Surfaces.Item("B2").Boundaries.Add(doc.HandleToObject("301"), "Hide", Autodesk.AECC.Interop.Land.AeccBoundaryType.aeccBoundaryHide, True, 0)
        BehindCheck.BayVolumes()
        CivilHost.Picks.Add("45,20")
        CivilHost.Picks.Add("handle=300 at=80,20")
        Dialogs.Answer(Dialogs.Click("   Continue"))
        frm_Bay_Selection.Button2.PerformClick()
        frm_PickSite.Dispose() ' hidden, not closed, by Continue: a new one for the next test's dialog answers
        Dim w = WrittenBack(doc)
        Dim lines = w.Sites.Item("Site 1").FeatureLines.Cast(Of Autodesk.AECC.Interop.Land.AeccLandFeatureLine).ToDictionary(Function(f) f.Name)
        Assert.That(lines.Keys, [Is].EqualTo({"B1", "B3", "B2", "B2a"}))
        For Each bay In {("B2", 50.0, 60.0), ("B2a", 40.0, 50.01)}
            Dim pts = CType(lines(bay.Item1).GetPoints(), Double())
            Assert.That({pts.Where(Function(v, i) i Mod 3 = 0).Min(), pts.Where(Function(v, i) i Mod 3 = 0).Max(), pts.Where(Function(v, i) i Mod 3 = 1).Min(), pts.Where(Function(v, i) i Mod 3 = 1).Max()}, [Is].EqualTo({bay.Item2, bay.Item3, 10, 30}).Within(0.000001), bay.Item1)
            Assert.That(IO.File.ReadAllText(TestDrawing.SL(doc, bay.Item1 & ".txt")), [Is].Not.Empty, bay.Item1)
            Assert.That(w.Surfaces.Item(bay.Item1).Description, [Is].EqualTo("b-"), bay.Item1)
            Assert.That(w.Surfaces.Item(bay.Item1).FindElevationAtXY(bay.Item2 + 1, 20), [Is].GreaterThan(0), bay.Item1)
            Assert.That(w.Surfaces.Item(bay.Item1).FindElevationAtXY(bay.Item2 - 1, 20), [Is].EqualTo(-99999.99), bay.Item1)
        Next
        Assert.That(frm_Grade_Feature_Line.Feature_Line.Text, [Is].EqualTo("B2a"))
        frm_Grade_Feature_Line.Dispose()
        Assert.That(Dialogs.Unanswered, [Is].Empty)
    End Sub

End Class
