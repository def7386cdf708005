Imports Autodesk.AutoCAD.Interop
Imports Forms_Definition.Forms_Definition

''' <summary>Converting parcels to bays.</summary>
Public Class ParcelTests

    ''' <summary>A plane natural surface z = 100 + 0.01x + 0.02y (points every 5) and a site of three rectangular parcels.</summary>
    Private Function OpenParcels() As AcadDocument
        Dim natural = String.Join(";", From x In Enumerable.Range(0, 21) From y In Enumerable.Range(0, 21) Select FormattableString.Invariant($"{5 * x},{5 * y},{100 + 0.05 * x + 0.1 * y:0.00}"))
        Dim doc = TestDrawing.Open(String.Join(vbLf, {
            "LAYER	name=0", "LINETYPE	name=Continuous", "TEXTSTYLE	name=Standard", "TABLESTYLE	name=Standard", "SURFACESTYLE	name=Standard",
            "SITE	handle=100	name=Lots	layer=0",
            "TINSURFACE	handle=101	name=Natural	layer=0	description=N-	style=Standard	points=" & natural,
            "PARCEL	name=Lot 1	layer=0	site=Lots	corners=10,10,0;40,10,0;40,30,0;10,30,0",
            "PARCEL	name=Lot 2	layer=0	site=Lots	corners=50,10,0;80,10,0;80,30,0;50,30,0",
            "PARCEL	name=Lot 3	layer=0	site=Lots	corners=10,50,0;30,50,0;30,90,0;10,90,0",
            "COGOPOINT	layer=0	number=1	x=25	y=20	z=0", "COGOPOINT	layer=0	number=2	x=20	y=70	z=0", "COGOPOINT	layer=0	number=3	x=90	y=90	z=0",
            "POINTGROUP	handle=102	name=Labels	layer=0	points=1,3,2", ' the group's last point lies on a bay
            "BLOCK	handle=103	name=ARROW	attdef=BAY"}))
        ' The Default label style shows the design elevation.
        Dim ls = IO.Path.Combine(Module1.Settings_Path, "Label_Styles.dat")
        Dim ll = IO.File.ReadAllLines(ls)
        ll(1) = """Display always"",""2"",""1"",""D="","""",""Design Elevation"",#TRUE#,255,128,0,""0"""
        IO.File.WriteAllLines(ls, ll)
        Dim ba = IO.Path.Combine(Module1.Settings_Path, "Bay_Arrow_Styles.dat")
        Dim bl = IO.File.ReadAllLines(ba)
        bl(0) = """Default"",""ARROW"",""ARROW"",""ARROW"",""ARROW"""
        IO.File.WriteAllLines(ba, bl)
        ' One named set of alternate grades (name, then 19 grades) in the drawing's settings.
        Dim gs = IO.Path.Combine(Module1.Settings_Path, "Global_Settings.dat")
        Dim lines = IO.File.ReadAllLines(gs)
        lines(0) = lines(0).Replace("4,4,50,", "4,4,2,") ' grid spacing 2 for the best-fit grade on these small bays
        lines(1) = """Std""" : lines(2) = """0.5""" : lines(3) = """1""" : lines(4) = """1.5"""
        IO.File.WriteAllLines(gs, lines)
        Return doc
    End Function

    Private Shared Function Row(f As Convert_Parcel_To_Bay, i As Integer) As String()
        Return f.Parcel_List.Items(i).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(c) c.Text).ToArray()
    End Function

    ''' <summary>
    ''' The form lists the choices and the site's parcels, each offset 0.01 outwards, hinge at
    ''' the higher end of its longest side (by hand: Lot 1 hinge 40.01,9.99 at 100.5999, low end
    ''' 9.99,9.99 at 100.2997, bearing 180, grade 0.3002/30.02 = 1 %, nearest alternate 1, slope
    ''' 1:100; Lot 3 hinge 30.01,90.01 at 102.1003, bearing 270, grade 2 %, alternate 1.5, 1:50);
    ''' rows are removed, refreshed and overridden; the conversion makes graded bays in Lots_SL, each
    ''' with its "b-" surface, bay file, volumes, point-group labels and arrow.
    ''' </summary>
    <Test>
    Public Sub Parcels_become_graded_bays()
        Dim doc = OpenParcels()
        Dialogs.Reset()
        Dialogs.Answer()
        Dim shapes = doc.ModelSpace.Count
        BehindCheck.BayParcelOffset()
        Dim f = frm_Convert_Parcel_To_Bay
        Assert.That({f.HP.Text, f.GAP.Text, f.Alt_Grades.Text, f.Base_Surface.Text, f.Site_List.Text, f.LPointGroup.Text}, [Is].EqualTo({"Highest Elevation", "Lowest Elevation", "Std", "Natural", "Lots", "Labels"}))
        Assert.That(Row(f, 0), [Is].EqualTo({"Lot 1", "600.00", "180.00", "1.000", "1", "100", "100.60", "100.30", "Default", "Default", "Y", "Y", "Lot 1", "1", "9.99", "9.99", "4", "40.01", "9.99"}))
        Assert.That(Row(f, 2), [Is].EqualTo({"Lot 3", "800.00", "270.00", "2.000", "1.5", "50", "102.10", "101.30", "Default", "Default", "Y", "Y", "Lot 3", "2", "30.01", "49.99", "4", "30.01", "90.01"}))
        Assert.That(doc.ModelSpace.Count = shapes And doc.Sites.Item("Lots").FeatureLines.Count = 0, "temporary entities deleted")

        f.Use_PN.Checked = False
        f.Parcel_List.Items(1).Selected = True
        f.Button4.PerformClick()
        Assert.That(f.Parcel_List.Items.Cast(Of ListViewItem).Select(Function(r) r.Text), [Is].EqualTo({"B (1)", "B (3)"}))
        f.Button2.PerformClick()
        Assert.That(f.Parcel_List.Items.Count, [Is].EqualTo(3))

        ' Override row 3: name, bearing from two picks, grade 1.5 %.
        f.Parcel_List.Items(2).Selected = True
        f.Button5.PerformClick()
        Dim e = frm_Edit_Parcel_Entry
        Assert.That(e.Visible And e.aBay_Name.Text = "B (3)" And e.a_Grade.Text = "2.000")
        e.aBay_Name.Text = "Pad 3"
        Dim bearing0 = e.Bearing.Text
        CivilHost.Picks.Add("ESC") ' Esc at the first pick leaves the dialog as it was
        e.CommandButton10.PerformClick()
        Assert.That(e.Visible And e.Bearing.Text = bearing0)
        CivilHost.Picks.Add("30,90")
        CivilHost.Picks.Add("30,50")
        e.CommandButton10.PerformClick()
        Dialogs.FindAll(Of RadioButton)(e).First(Function(c) c.Name = "Bearing_Set").Checked = True
        Dialogs.FindAll(Of RadioButton)(e).First(Function(c) c.Name = "GradeSet").Checked = True
        e.a_Grade.Text = "1.5" : e.a_Slope1.Text = "67"
        e.CommandButton5.PerformClick()
        Assert.That(Row(f, 2).Take(6), [Is].EqualTo({"Pad 3", "800.00", "270.00", "1.5", "1.5", "67"}))

        f.CommandButton5.PerformClick()
        Assert.That(frm_Events.Visible)
        Assert.That(frm_Events.Event_Text.Text, Does.Contain("Converting Parcels to Bays (3)...").And.Contain("Parcels to Bays conversion completed..."))
        Dim bays = doc.Sites.Item("Lots_SL").FeatureLines
        Assert.That(Enumerable.Range(0, bays.Count).Select(Function(i) bays.Item(i).Name), [Is].EqualTo({"B (1)", "B (2)", "Pad 3"}))
        For i = 0 To 2
            Dim b = bays.Item(i), r = Row(f, i)
            Dim dat = IO.File.ReadAllText(TestDrawing.SL(doc, b.Name & ".dat")).Split(","c).Select(Function(v) v.Trim(""""c)).ToArray()
            Assert.That(IO.File.Exists(TestDrawing.SL(doc, b.Name & ".txt")), b.Name)
            ' A plane through the hinge (its elevation in the bay file) falling at the bay's grade along the row's bearing.
            Dim pts As Double() = b.GetPoints()
            Dim grade = CDbl(dat(3)) / 100, hz = CDbl(dat(2)), bearing = CDbl(r(2)) * Math.PI / 180, h = 3 * CInt(r(13))
            For k = 0 To pts.Length - 1 Step 3
                Dim along = (pts(k) - pts(h)) * Math.Cos(bearing) + (pts(k + 1) - pts(h + 1)) * Math.Sin(bearing)
                Assert.That(pts(k + 2), [Is].EqualTo(hz - grade * along).Within(0.002), b.Name & " vertex " & k \ 3)
            Next
            ' The best-fit grade is the natural fall along the bearing: 1 % westwards, 2 % southwards (it replaces Pad 3's 1.5).
            Assert.That(grade * 100, [Is].EqualTo({1, 1, 2}(i)), b.Name)
            Assert.That(doc.Surfaces.Item(b.Name).Description, [Is].EqualTo("b-"))
        Next
        ' Pad 3 (20.02 x 40.02) by hand from its hinge z H: design - natural = (H - 101.8002) - 0.01 x, zero at
        ' x0 = 100 (H - 101.8002); fill = 40.02 * 0.005 (x0 - 9.99)^2, cut = 40.02 * 0.005 (30.01 - x0)^2
        ' (H = 101.994: 17.64 and 22.61, cut/fill 1.28 inside 1.3 +- 0.05).
        Dim txt = IO.File.ReadAllText(TestDrawing.SL(doc, "Pad 3.txt")).Split(","c)
        Dim x0 = 100 * (CDbl(IO.File.ReadAllText(TestDrawing.SL(doc, "Pad 3.dat")).Split(","c)(2).Trim(""""c)) - 101.8002)
        Assert.That(CDbl(txt(16)), [Is].EqualTo(40.02 * 0.005 * (30.01 - x0) ^ 2).Within(0.5).Percent, "cut")
        Assert.That(CDbl(txt(17)), [Is].EqualTo(40.02 * 0.005 * (x0 - 9.99) ^ 2).Within(0.5).Percent, "fill")
        Assert.That(CDbl(txt(16)) / CDbl(txt(17)), [Is].InRange(1.25, 1.35))
        Assert.That(doc.ModelSpace.Cast(Of Object).Count(Function(x) x.ObjectName = "AcDbBlockReference"), [Is].EqualTo(3), "bay arrows")
        ' Labels at the group's points on a bay: (25,20) on B (1) at 100.4868 + 0.01 (25 - 9.99) (hinge z H = 100.787: design - natural =
        ' (H - 100.4001) - 0.02 y, zero at y0 = 19.35; cut 30.02 * 0.01 (30.01 - y0)^2 = 34.15, fill 26.27, 1.30), (20,70) on Pad 3 at 101.994 - 0.02 (90.01 - 70).
        Assert.That(doc.ModelSpace.Cast(Of Object).Where(Function(x) x.ObjectName = "AcDbMText").Select(Function(m) CStr(m.TextString)), [Is].EqualTo({"D=100.64", "D=101.59"}))
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        f.CommandButton4.PerformClick()
        frm_Events.CommandButton4.PerformClick()
    End Sub

    ''' <summary>A row overridden to best fit off after one with best fit on: its hinge Z stays the ground's at its hinge (Lot 2: 80.01,9.99 at 100.9999).</summary>
    <Test>
    Public Sub A_row_without_best_fit_keeps_the_ground_hinge()
        Dim doc = OpenParcels()
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayParcelOffset()
        Dim f = frm_Convert_Parcel_To_Bay
        f.Parcel_List.Items(1).Selected = True
        f.Button5.PerformClick()
        Dim e = frm_Edit_Parcel_Entry
        Dialogs.FindAll(Of RadioButton)(e).First(Function(c) c.Name = "Best_Fit_Set").Checked = True
        Dialogs.FindAll(Of CheckBox)(e).First(Function(c) c.Name = "Best_Fit").Checked = False
        e.CommandButton5.PerformClick()
        Assert.That(Row(f, 1)(11), [Is].EqualTo("N"))
        f.CommandButton5.PerformClick()
        Dim dat = IO.File.ReadAllText(TestDrawing.SL(doc, Row(f, 1)(0) & ".dat")).Split(","c)
        Assert.That(CDbl(dat(2).Trim(""""c)), [Is].EqualTo(101.0).Within(0.0005))
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        f.CommandButton4.PerformClick()
        frm_Events.CommandButton4.PerformClick()
    End Sub
    ''' <summary>The outline's x,y,z array: clockwise gives a negative area, counter-clockwise a positive one.</summary>
    <Test>
    Public Sub Outline_area_sign_follows_its_direction()
        Dim cw As Double() = {10, 10, 0, 10, 30, 0, 40, 30, 0, 40, 10, 0, 10, 10, 0}
        Dim ccw As Double() = {10, 10, 0, 40, 10, 0, 40, 30, 0, 10, 30, 0, 10, 10, 0}
        Dim f As New Convert_Parcel_To_Bay()
        Assert.That({f.polyArea(cw), f.polyArea(ccw)}, [Is].EqualTo({-600, 600}))
        f.Dispose()
    End Sub

    ''' <summary>An empty Offset_Distance: CDbl fails before Parcel_To_Bay, the handler swallows it, nothing is made and the log shows only the start.</summary>
    <Test>
    Public Sub An_empty_offset_converts_nothing()
        Dim doc = OpenParcels()
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayParcelOffset()
        Dim f = frm_Convert_Parcel_To_Bay
        frm_Events.Event_Text.Text = ""
        f.Offset_Distance.Text = ""
        f.CommandButton5.PerformClick()
        Assert.That(frm_Events.Visible)
        Assert.That(frm_Events.Event_Text.Text, Does.Contain("Converting Parcels to Bays (3)...").And.Not.Contain("completed"))
        Assert.That(doc.Sites.Count, [Is].EqualTo(1))
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        f.Offset_Distance.Text = ".01"
        f.CommandButton4.PerformClick()
        frm_Events.CommandButton4.PerformClick()
    End Sub
End Class
