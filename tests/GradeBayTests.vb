Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AECC.Interop.Land
Imports Forms_Definition.Forms_Definition

''' <summary>Grading a bay, its volumes, best fit and trial elevation.</summary>
Public Class GradeBayTests

    ''' <summary>
    ''' A plane natural surface NS, z = 10 + 0.02 x over 0..400 (points every 20), and a 200 x 200
    ''' square feature line B1 from (100,100) to (300,300) on site S, made from the polyline before it
    ''' (or the given ground and bay).
    ''' </summary>
    Private Shared Function Drawing(Optional valley As Double = 0, Optional pad As String = "", Optional ground As Func(Of Double, Double, Double) = Nothing, Optional bay As String = "100,100,0;300,100,0;300,300,0;100,300,0") As AcadDocument
        Dim pts As New List(Of String)
        For x = 0 To 400 Step 20
            For y = 0 To 400 Step 20
                pts.Add(x & "," & y & "," & If(ground Is Nothing, 10 + 0.02 * x + valley * (y - 200) ^ 2, ground(x, y)).ToString(Globalization.CultureInfo.InvariantCulture))
            Next
        Next
        Return TestDrawing.Open(String.Join(vbLf, {
            "LAYER" & vbTab & "name=0", "LINETYPE" & vbTab & "name=Continuous", "TEXTSTYLE" & vbTab & "name=Standard",
            "TABLESTYLE" & vbTab & "name=Standard", "SURFACESTYLE" & vbTab & "name=Standard", "BLOCK" & vbTab & "name=Bay_Elevation", "BLOCK" & vbTab & "name=ARROW" & vbTab & "attdef=NAME", "BLOCK" & vbTab & "name=CUT" & vbTab & "attdef=CUT", "BLOCK" & vbTab & "name=FILL" & vbTab & "attdef=FILL", "BLOCK" & vbTab & "name=MAXMIN" & vbTab & "attdef=Z",
            "LAYER" & vbTab & "name=GRID", "LAYER" & vbTab & "name=LBL",
            "TINSURFACE" & vbTab & "name=NS" & vbTab & "description=N-" & vbTab & "style=Standard" & vbTab & "points=" & String.Join(";", pts),
            "SITE" & vbTab & "name=S", "POINTGROUP" & vbTab & "name=_All Points",
            "LWPOLYLINE" & vbTab & "layer=0" & vbTab & "closed=1" & vbTab & "vertices=" & bay,
            "FEATURELINE" & vbTab & "name=B1" & vbTab & "site=S" & vbTab & "vertices=" & bay & ";" & bay.Split(";"c)(0), pad}))
    End Function

    ''' <summary>What BayVolumes runs behind its licence check, then New Bay (Feature Line) B1 as a user creates it.</summary>
    Private Shared Function OpenBay(Optional valley As Double = 0, Optional pad As String = "", Optional ground As Func(Of Double, Double, Double) = Nothing, Optional bay As String = "100,100,0;300,100,0;300,300,0;100,300,0") As AcadDocument
        Dim doc = Drawing(valley, pad, ground, bay)
        Dialogs.Reset()
        Dialogs.Answer()
        BehindCheck.BayVolumes()
        If pad <> "" Then
            CivilHost.Picks.Add("150,120")
            frm_Bay_Selection.CommandButton9.PerformClick()
            Return doc
        End If
        frm_Bay_Selection.CommandButton8.PerformClick()
        frm_Select_Object.Object_List.Text = "B1"
        frm_Select_Object.CommandButton5.PerformClick()
        Return doc
    End Function

    Private Shared Function Z(g As Grade_Feature_Line) As Double()
        Dim p = CType(g.oFeature.GetPoints(), Double())
        Return {p(2), p(5), p(8), p(11), p(14)}
    End Function

    ''' <summary>Grades the open bay level at z from the form: hinge picked, grade 0, then the direction picked.</summary>
    Private Shared Sub GradeLevel(g As Grade_Feature_Line, z As String, hinge As String, direction As String)
        g.Hinge_Point_Z.Text = z
        g.a_Grade.Text = "0"
        CivilHost.Picks.Add(hinge)
        g.CommandButton3.PerformClick()
        CivilHost.Picks.Add(direction)
        g.CommandButton10.PerformClick()
    End Sub

    Private Shared Function Count(doc As AcadDocument, objectName As String) As Integer
        Return doc.ModelSpace.Cast(Of Object)().Count(Function(e) e.ObjectName = objectName)
    End Function

    ''' <summary>Clicks a label as the user does.</summary>
    Private Shared Sub ClickLabel(l As Label)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(l, {EventArgs.Empty})
    End Sub

    ''' <summary>Hinge, hinge elevation, grade and direction picked; the bay is graded (locks ticked, as the form opens).</summary>
    <Test>
    Public Sub Grade_a_bay()
        Dim doc = OpenBay()
        Dim g = frm_Grade_Feature_Line
        Assert.That(g.Visible, "grading form open")
        CivilHost.Picks.Add("ESC")
        g.CommandButton3.PerformClick()
        Assert.That(g.Visible, "grading form back after a cancelled hinge pick")
        CivilHost.Picks.Add("300.5,100.5")
        g.CommandButton3.PerformClick()
        Assert.That(g.Hinge_Point_Ch.Text, [Is].EqualTo("200.000"))
        Assert.That(Count(doc, "AcDbPolyline"), [Is].EqualTo(1), "pick square deleted")
        CivilHost.Picks.Add("ESC")
        g.CommandButton8.PerformClick()
        Assert.That(g.Visible, "grading form back after a cancelled hinge elevation pick")
        CivilHost.Picks.Add("300,100")
        g.CommandButton8.PerformClick()
        Assert.That(CDbl(g.Hinge_Point_Z.Text), [Is].EqualTo(16.0).Within(0.001))
        CivilHost.Picks.Add("0,50")
        CivilHost.Picks.Add("100,50")
        g.CommandButton9.PerformClick()
        Assert.That(CDbl(g.a_Grade.Text), [Is].EqualTo(-2).Within(0.001))
        CivilHost.Picks.Add("100,100")
        g.CommandButton10.PerformClick()
        ' Hinge (300,100) at 16, rising 2% towards the west: 20 at x = 100.
        Assert.That(Z(g), [Is].EqualTo({20, 16, 16, 20, 20}).Within(0.001))
        Dim bay As AeccSurface = doc.Surfaces.Item("B1")
        Assert.That(bay.Description, [Is].EqualTo("b-"))
        Assert.That(bay.Style, [Is].EqualTo(Module1.Global_Settings.Design_Surface_Styles))
        Assert.That(bay.Breaklines.Count, [Is].EqualTo(1))
        Assert.That(bay.Boundaries.Count, [Is].EqualTo(1))
        Assert.That(bay.FindElevationAtXY(200, 200), [Is].EqualTo(18).Within(0.001))
        Assert.That(IO.File.ReadAllText(TestDrawing.SL(doc, "B1.dat")), Does.StartWith("""B1"",""200.000"",""16.000"",""-2.000"",""Set"""))
        ' Fill = 200 * integral over x = 100..300 of (22 - 0.02x) - (10 + 0.02x) = 160000.
        Assert.That(CDbl(g.To_FILL.Text), [Is].EqualTo(160000).Within(1))
        ' A shorter feature line drawn after B1: the hinge is still looked for among all of B1's points.
        doc.Sites.Item("S").FeatureLines.AddFromPolyline(doc.ModelSpace.AddLightWeightPolyline(New Double() {0, 0, 50, 0}).ObjectID, "Standard")
        CivilHost.Picks.Add("100.5,300.5")
        g.CommandButton3.PerformClick()
        Assert.That(g.Hinge_Point_Ch.Text, [Is].EqualTo("600.000"))
        ' The bay picker: a cancelled pick, or a pick outside every bay, brings the form back.
        CivilHost.Picks.Add("ESC")
        g.Button1.PerformClick()
        Assert.That(g.Visible, "grading form back after a cancelled bay pick")
        CivilHost.Picks.Add("1000,1000")
        g.Button1.PerformClick()
        Assert.That(g.Visible, "grading form back after a pick outside every bay")
        g.Hide()
    End Sub

    ''' <summary>Grade_Bay with the direction point due north of the hinge (same X) grades along Y.</summary>
    <Test>
    Public Sub Grade_a_bay_due_north()
        OpenBay()
        Dim g = frm_Grade_Feature_Line
        g.GA_X.Text = "300" : g.GA_Y.Text = "300"
        g.Grade_Bay("B1", 1, 300, 300, 5, -2, 16, "B1")
        ' Hinge (300,100) at 16, rising 2% towards the north: 20 at y = 300.
        Assert.That(Z(g), [Is].EqualTo({16, 16, 20, 20, 16}).Within(0.01))
        g.Hide()
    End Sub

    ''' <summary>The direction point picked due north of the hinge: the form's calculate (Grade_Bay2) grades along Y too.</summary>
    <Test>
    Public Sub Grade_a_bay_due_north_from_the_form()
        OpenBay()
        Dim g = frm_Grade_Feature_Line
        g.Hinge_Point_Z.Text = "16" : g.a_Grade.Text = "-2"
        CivilHost.Picks.Add("300.5,100.5")
        g.CommandButton3.PerformClick()
        CivilHost.Picks.Add("300,300")
        g.CommandButton10.PerformClick()
        Assert.That(Z(g), [Is].EqualTo({16, 16, 20, 20, 16}).Within(0.01))
        g.Hide()
    End Sub

    ''' <summary>Height_Via_Grade gives the same height for a slope of 1:50 as for a grade of 2%.</summary>
    <Test>
    Public Sub Height_via_grade_in_slope_mode()
        OpenBay()
        Dim g = frm_Grade_Feature_Line
        g.Hinge_Point_Z.Text = "100" : g.a_Grade.Text = "2" : g.a_Slope1.Text = "50"
        ' (0,0) is 7.071 from the line y = 10 - x along gradient 1: 100 + 0.02 * (7.071 - 1).
        Assert.That(g.Height_Via_Grade(1, 10, 1, -1, 0, 0), [Is].EqualTo(100.12))
        g.Change_GS.Text = "Slope           -1:"
        Assert.That(g.Height_Via_Grade(1, 10, 1, -1, 0, 0), [Is].EqualTo(100.12))
        Assert.That(g.Height_Via_Grade_NO_ADD(1, 10, 1, -1, 0, 0), [Is].EqualTo(100.1214).Within(0.0001))
        g.Hide()
    End Sub

    ''' <summary>
    ''' A level pad at 14 typed on the form, with bay elevations switched on. Cut and fill by
    ''' hand: 200 * integral over x = 200..300 of (0.02x - 4) = 20000 each way; 4 ha.
    ''' </summary>
    <Test>
    Public Sub Calculate_bay_volumes()
        Dim doc = OpenBay()
        Dim g = frm_Grade_Feature_Line
        GradeLevel(g, "14", "100.5,100.5", "300,100")
        Module1.Global_Settings.Bay_Elevations = True
        Module1.Save_Global_Settings()
        g.Import_Export.Text = ""
        g.CommandButton4.PerformClick()
        Assert.That(g.Import_Export.Text, [Is].EqualTo("0"), "an empty import/export is read as 0")
        Assert.That(CDbl(g.To_CUT.Text), [Is].EqualTo(20000).Within(0.2).Percent)
        Assert.That(CDbl(g.To_FILL.Text), [Is].EqualTo(20000).Within(0.2).Percent)
        Assert.That(CDbl(g.Bay_Area.Text), [Is].EqualTo(4))
        Assert.That(CDbl(g.CUTHA_Text.Text), [Is].EqualTo(5000).Within(1))
        Assert.That(g.To_CUT.BackColor, [Is].EqualTo(System.Drawing.Color.White), "1.0 lies outside 1.3 +- 0.05")
        Dim texts = doc.ModelSpace.Cast(Of Object)().Where(Function(e) e.ObjectName = "AcDbMText").Cast(Of Autodesk.AutoCAD.Interop.Common.AcadMText)().ToList()
        Assert.That(texts.Select(Function(t) t.TextString), [Is].EqualTo({"14.00m", "14.00m", "14.00m", "14.00m"}))
        Dim types As Object = Nothing, values As Object = Nothing
        texts(0).GetXData("", types, values)
        Assert.That(values(1), [Is].EqualTo("B1BE"))
        For Each f In {"B1.dat", "B1.txt", "Calc_Settings.dat"}
            Assert.That(IO.File.Exists(TestDrawing.SL(doc, f)), f)
        Next
        ' Label output removes only this bay's labels: MText of another application, with a single
        ' XData value, stays.
        Dim other = doc.ModelSpace.AddMText(New Double() {0, 0, 0}, 10, "other")
        other.SetXData(New Short() {1001}, New Object() {"OTHER"})
        g.CommandButton12.PerformClick()
        Assert.That(doc.ModelSpace.Cast(Of Object)().Contains(other), "another application's MText kept")
        Dim cut = g.To_CUT.Text
        g.CommandButton5.PerformClick()
        Assert.That(g.Visible, [Is].False)
        Assert.That(IO.File.ReadAllText(TestDrawing.SL(doc, "B1.dat")), Does.Contain("""" & cut & """"))
    End Sub

    ''' <summary>
    ''' On a sloping plane z = 50 + 0.04x + 0.02y: a level pad at 54.5 on 40..140 x 40..100. Its zero
    ''' line 2x + y = 225 crosses triangles, through no vertex. By hand, fill = integral over y = 40..100
    ''' of (2.9 - 0.02y)^2 / 0.08 = 625 (2.1^3 - 0.9^3) / 3 = 1777.5; cut = fill + 6000 * 0.5 = 4777.5.
    ''' </summary>
    <Test>
    Public Sub Calculate_bay_volumes_on_a_slope()
        OpenBay(ground:=Function(x, y) 50 + 0.04 * x + 0.02 * y, bay:="40,40,0;140,40,0;140,100,0;40,100,0")
        Dim g = frm_Grade_Feature_Line
        GradeLevel(g, "54.5", "40.5,40.5", "140,40")
        g.CommandButton4.PerformClick()
        Assert.That(CDbl(g.To_CUT.Text), [Is].EqualTo(4777.5).Within(0.5).Percent)
        Assert.That(CDbl(g.To_FILL.Text), [Is].EqualTo(1777.5).Within(0.5).Percent)
        g.Hide()
    End Sub

    ''' <summary>
    ''' Labels, arrow, grid, cut/fill centroids, max/min, extra labels and bay text as Global_Settings
    ''' asks, on the level pad at 14 (cut east of x = 200). Calc_Button looks up the outputs form's point
    ''' group, here the drawing's "_All Points".
    ''' </summary>
    <Test>
    Public Sub Annotations()
        Dim doc = OpenBay()
        Dim g = frm_Grade_Feature_Line
        GradeLevel(g, "14", "100.5,100.5", "300,100")
        LForm_Label_Styles(0).Label_Entries(0).v_Variable = "Design Elevation"
        LForm_Label_Styles(0).Label_Entries(0).Condition = "Display always"
        LForm_Label_Styles(0).Label_Entries(0).aLayer = "LBL" : LForm_Label_Styles(0).Label_Entries(0).Display_Label = True
        Module1.Save_Label_Styles()
        LForm_Bay_Arrow_Styles(0).aBlock = "ARROW"
        LForm_Bay_Arrow_Styles(0).Attribute_Entries(0).aAttribute = "NAME"
        LForm_Bay_Arrow_Styles(0).Attribute_Entries(0).aValue = "Bay Name"
        Module1.Save_Bay_Arrow_Styles()
        With Module1.Global_Settings
            .Bay_Labels = True : .Bay_Arrow = True : .Display_Grid = True : .DG_Layer = "GRID" : .DG_Linetype = "Continuous"
            .CF_Centroid = True : .Cut_Block = "CUT" : .Fill_Block = "FILL" : .aMaxMin_Labels = True : .MaxMin_Block = "MAXMIN" : .MaxMin_Block2 = "MAXMIN" : .MaxMin_Block3 = "MAXMIN" : .MaxMin_Block4 = "MAXMIN"
            .Extra_Labels = True : .aBayText = True
        End With
        Module1.Save_Global_Settings()
        frm_Outputs.Point_Group_List.Text = "" ' no point group chosen: the labels do without one
        g.CommandButton4.PerformClick()
        Dim ents = doc.ModelSpace.Cast(Of Object)().ToList()
        Dim tagged = Function(tag As String) ents.Where(Function(e)
                                                            Dim t As Object = Nothing, v As Object = Nothing
                                                            e.GetXData("", t, v)
                                                            Return v IsNot Nothing AndAlso v(1) = tag
                                                        End Function).ToList()
        Assert.That(Dialogs.Seen, [Is].Empty)
        ' Grid: cell edges every 10 (DGS) half a spacing off the grid points, on GRID.
        Dim lines = ents.Where(Function(e) e.ObjectName = "AcDbLine").ToList()
        Assert.That(lines.Count, [Is].EqualTo(39), "19 columns (x = 105..285) and 20 rows (y = 105..295)")
        Assert.That(lines.All(Function(l) l.Layer = "GRID" And l.Linetype = "Continuous"))
        Assert.That(lines.Any(Function(l) l.StartPoint(0) = 105 And l.StartPoint(1) = 95 And l.EndPoint(1) = 295))
        ' Grid labels: the design elevation 14 on LBL under each grid point (half a text height down),
        ' and extra labels half way from a point to the boundary: (200,140) -> (200,120).
        Dim labels = tagged("B1").Where(Function(e) e.ObjectName = "AcDbMText").ToList()
        Assert.That(labels.All(Function(t) t.TextString = "14" And t.Layer = "LBL"))
        Assert.That(labels.Any(Function(t) t.InsertionPoint(0) = 200 And t.InsertionPoint(1) = 199.5))
        Assert.That(labels.Any(Function(t) Math.Abs(t.InsertionPoint(0) - 200) < 0.001 And t.InsertionPoint(1) = 119.5))
        ' Arrow at the bay centre, along hinge -> grade point, its attribute the bay name.
        Dim arrow = tagged("B1").Single(Function(e) e.ObjectName = "AcDbBlockReference")
        Assert.That({arrow.Name, arrow.InsertionPoint(0), arrow.InsertionPoint(1), arrow.Rotation}, [Is].EqualTo({"ARROW", 200, 200, 0}))
        Assert.That(arrow.GetAttributes()(0).TextString, [Is].EqualTo("B1"))
        ' Cut centroid east of the zero line x = 200, fill west of it.
        Dim cf = tagged("B1CF")
        Assert.That(cf.Select(Function(e) e.Name), [Is].EquivalentTo({"CUT", "FILL"}))
        Assert.That(cf.Single(Function(e) e.Name = "CUT").InsertionPoint(0), [Is].GreaterThan(200))
        Assert.That(cf.Single(Function(e) e.Name = "FILL").InsertionPoint(0), [Is].LessThan(200))
        ' Max/min at MaxMin_Factor 0.5 from the centre to the boundary along the grade line.
        Dim mx = tagged("B1MAX").Single(), mn = tagged("B1MIN").Single()
        Assert.That({mx.InsertionPoint(0), mn.InsertionPoint(0)}, [Is].EqualTo({150, 250}).Within(0.001))
        Assert.That(mx.GetAttributes()(0).TextString, [Is].EqualTo("14.00"))
        ' Bay name at the bay centre, once.
        Dim bt = tagged("B1BTEXT").Single()
        Assert.That({bt.TextString, bt.InsertionPoint(0), bt.InsertionPoint(1), bt.Layer}, [Is].EqualTo({"B1", 200, 200, "0"}))
        Assert.That(labels.Any(Function(t) t.InsertionPoint(0) = 100 And t.InsertionPoint(1) = 299.5), [Is].False, "no grid point past the 20 x 20")
        ' Calculating again replaces the grid lines of the first run.
        g.CommandButton4.PerformClick()
        Assert.That(Count(doc, "AcDbLine"), [Is].EqualTo(39))
        g.Hide()
    End Sub

    ''' <summary>A single point label at (250,150), in cut by 1, is drawn again by an entry shown only when the cut trigger is true.</summary>
    <Test>
    Public Sub Single_point_label_on_the_cut_trigger()
        Dim doc = OpenBay()
        Dim g = frm_Grade_Feature_Line
        GradeLevel(g, "14", "100.5,100.5", "300,100")
        LForm_Label_Styles(0).Label_Entries(0).v_Variable = "Design Elevation"
        LForm_Label_Styles(0).Label_Entries(0).Condition = "Display when cut trigger is true"
        LForm_Label_Styles(0).Label_Entries(0).aLayer = "LBL" : LForm_Label_Styles(0).Label_Entries(0).Display_Label = True
        Module1.Save_Label_Styles()
        Module1.Global_Settings.Bay_Labels = True
        Module1.Save_Global_Settings()
        doc.ModelSpace.AddMText(New Double() {250, 150, 0}, 30, "old").SetXData(New Short() {1001, 1000}, New Object() {"Single Point", "B1"})
        g.CommandButton4.PerformClick()
        Dim labels = doc.ModelSpace.Cast(Of Object)().Where(Function(e)
                                                                 Dim t As Object = Nothing, v As Object = Nothing
                                                                 If e.ObjectName = "AcDbMText" Then e.GetXData("", t, v)
                                                                 Return v IsNot Nothing AndAlso v(0) = "Single Point"
                                                             End Function).ToList()
        Assert.That(labels.Select(Function(t) t.TextString & " " & t.InsertionPoint(0) & "," & t.InsertionPoint(1)), [Is].EqualTo({"14 250,150"}))
        g.Hide()
    End Sub

    ''' <summary>An all-cut pad at 5 on 250..350: no fill, so both centroid markers stay on this bay, not on an earlier one.</summary>
    <Test>
    Public Sub Centroids_of_a_bay_with_no_fill()
        Dim doc = OpenBay(bay:="250,250,0;350,250,0;350,350,0;250,350,0")
        Dim g = frm_Grade_Feature_Line
        GradeLevel(g, "5", "250.5,250.5", "350,250")
        With Module1.Global_Settings
            .CF_Centroid = True : .Cut_Block = "CUT" : .Fill_Block = "FILL"
        End With
        Module1.Save_Global_Settings()
        g.CommandButton4.PerformClick()
        Assert.That(CDbl(g.To_FILL.Text), [Is].EqualTo(0))
        Dim cf = doc.ModelSpace.Cast(Of Object)().Where(Function(e) e.ObjectName = "AcDbBlockReference").ToList()
        Assert.That(cf.Select(Function(e) e.Name), [Is].EquivalentTo({"CUT", "FILL"}))
        Assert.That(cf.All(Function(e) e.InsertionPoint(0) >= 250 And e.InsertionPoint(0) <= 350 And e.InsertionPoint(1) >= 250 And e.InsertionPoint(1) <= 350))
        g.Hide()
    End Sub

    ''' <summary>
    ''' With both locks off, the grade comes from the natural surface along the grade
    ''' direction (2%) and the hinge elevation from the balance search, which leaves cut/fill
    ''' within CF_Ratio +- CF_Buffer; the labels copy into the fields.
    ''' </summary>
    <Test>
    Public Sub Best_fit()
        Dim doc = OpenBay(0.00005)
        Dim g = frm_Grade_Feature_Line
        CivilHost.Picks.Add("300.5,100.5")
        g.CommandButton3.PerformClick()
        CivilHost.Picks.Add("100,100")
        g.CommandButton10.PerformClick()
        g.L1.Checked = False : g.L2.Checked = False
        g.CommandButton4.PerformClick()
        Assert.That(CDbl(g.BestFit.Text), [Is].EqualTo(2).Within(0.001))
        Assert.That(CDbl(g.a_Grade.Text), [Is].EqualTo(2).Within(0.001))
        Assert.That(CDbl(g.To_CUT.Text) / CDbl(g.To_FILL.Text), [Is].InRange(1.25, 1.35))
        Assert.That(g.To_CUT.BackColor, [Is].EqualTo(System.Drawing.Color.LightGreen))
        Assert.That(CDbl(g.Hinge_Point_Z.Text), [Is].LessThan(16.5), "lowered from the natural surface at the hinge")
        Assert.That(doc.Sites.Cast(Of AeccSite)().Select(Function(s) s.Name), [Is].EqualTo({"S"}), "SALIGNMENT and its site deleted")
        g.a_Grade.Text = "7" : g.Bearing.Text = "0"
        ClickLabel(g.BestFit)
        ClickLabel(g.aBestBearing)
        Assert.That(g.a_Grade.Text, [Is].EqualTo(g.BestFit.Text))
        Assert.That(g.Bearing.Text, [Is].EqualTo(g.aBestBearing.Text))
        g.L1.Checked = True : g.L2.Checked = True
        g.Hide()
    End Sub

    ''' <summary>
    ''' Surface mode: a level pad Pad at 12.5 over x = 100..300, y = 100..150. The balance grid (GS 50)
    ''' samples cell corners x = 100, 150, 200 (the program's count leaves out the last, 250): natural
    ''' 12, 13, 14. Least cut + fill with cut/fill within aBalanced (15%) is at 13, cut = fill: +0.5.
    ''' </summary>
    <Test>
    Public Sub Best_fit_surface()
        Dim doc = OpenBay(pad:="TINSURFACE" & vbTab & "name=Pad" & vbTab & "description=design" & vbTab & "style=Standard" & vbTab & "points=100,100,12.5;300,100,12.5;300,150,12.5;100,150,12.5")
        Dim g = frm_Grade_Feature_Line
        Assert.That(g.Surface.Checked And g.Feature_Line.Text = "Pad")
        g.CommandButton27.PerformClick()
        Assert.That(g.Surface_Adjust.Text, [Is].EqualTo("Adjust Surface by 0.5 to achieve best fit."))
        Assert.That(doc.Surfaces.Cast(Of AeccSurface)().Select(Function(f) f.Name), [Is].EquivalentTo({"NS", "Pad"}), "Pad_Volume deleted")
        g.Hide()
    End Sub

    ''' <summary>A trial elevation of 13.5 under the level pad at 14 exports (31250 + 20000 - 11250 - 20000) * 1.3.</summary>
    <Test>
    Public Sub Trial_elevation()
        Dim doc = OpenBay()
        Dim g = frm_Grade_Feature_Line
        GradeLevel(g, "14", "100.5,100.5", "300,100")
        g.L1.Checked = False : g.L2.Checked = False
        Dim cut = g.To_CUT.Text
        g.To_CUT.Text = ""
        Dim seen = Dialogs.Seen.Count
        Dialogs.Answer(Dialogs.Click("OK")) : g.Button4.PerformClick()
        Assert.That(Dialogs.Seen.Count = seen + 1 And Not g.L1.Checked, "an empty cut box is reported, before any change")
        g.To_CUT.Text = cut
        Dialogs.Answer(Dialogs.Type("13.5"), Dialogs.Click("Yes"))
        g.Button4.PerformClick()
        Assert.That(g.L1.Checked And g.L2.Checked)
        Assert.That(CDbl(g.Hinge_Point_Z.Text), [Is].EqualTo(13.5))
        Assert.That(CDbl(g.To_CUT.Text), [Is].EqualTo(31250).Within(0.2).Percent)
        Assert.That(CDbl(g.Import_Export.Text), [Is].EqualTo(-26000).Within(0.5).Percent)
        Dialogs.Answer(Dialogs.Type("13"), Dialogs.Click("No")) : g.Button4.PerformClick()
        Assert.That({CDbl(g.Hinge_Point_Z.Text), CDbl(g.To_CUT.Text), CDbl(g.Import_Export.Text)}, [Is].EqualTo({13.5, 31250, -26000}).Within(0.5).Percent, "No restores 13.5")
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        g.Hide()
    End Sub

    ''' <summary>A grade typed as text and a typed bearing (Button2) grade the bay through aSet_Bearing.</summary>
    <Test>
    Public Sub Typed_grade_and_bearing()
        Dim doc = OpenBay()
        Dim g = frm_Grade_Feature_Line
        g.Hinge_Point_Z.Text = "16"
        CivilHost.Picks.Add("300.5,100.5")
        g.CommandButton3.PerformClick()
        g.a_Grade.Text = "2.5"
        g.Change_GS.PerformClick()
        Assert.That(g.a_Slope1.Text, [Is].EqualTo("40.0000"), "2.5% is 1:40") : g.Change_GS.PerformClick()
        g.Bearing.Text = "180"
        Dialogs.Answer(Dialogs.Click("OK"))
        g.Button2.PerformClick()
        ' Falling 2.5% westwards from 16 at x = 300: 11 at x = 100.
        Assert.That(Z(g), [Is].EqualTo({11, 16, 16, 11, 11}).Within(0.01))
        Assert.That(CDbl(g.GA_X.Text), [Is].EqualTo(250).Within(0.001))
        ' A blank grade: the bay is left as it was and the user is told why before "New bearing set.".
        g.a_Grade.Text = ""
        Dim shown = Dialogs.Seen.Count
        Dialogs.Answer(Dialogs.Click("OK"), Dialogs.Click("OK"))
        g.Button2.PerformClick()
        Assert.That(Dialogs.Seen.Count - shown, [Is].EqualTo(2))
        Assert.That(Z(g), [Is].EqualTo({11, 16, 16, 11, 11}).Within(0.01))
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        g.Hide()
    End Sub

End Class
