Imports Autodesk.AutoCAD.Interop
Imports Forms_Definition.Forms_Definition

''' <summary>The bay manager and opening and creating bays.</summary>
Public Class BayManagerTests

    ''' <summary>A plane natural surface z = 100 + 0.01x + 0.02y and two square bays, B1 (10..30) and B2 (50..70).</summary>
    Private Function OpenBays(ParamArray extra As String()) As AcadDocument
        Return TestDrawing.Open(String.Join(vbLf, {
            "LAYER	name=0", "LINETYPE	name=Continuous", "TEXTSTYLE	name=Standard", "TABLESTYLE	name=Standard", "SURFACESTYLE	name=Standard",
            "SITE	handle=100	name=Site 1	layer=0",
            "TINSURFACE	handle=101	name=Natural	layer=0	description=N-	style=Standard	points=0,0,100;100,0,101;100,100,103;0,100,102",
            "TINSURFACE	handle=102	name=B1	layer=0	description=B-	style=Standard	points=10,10,100.5;30,10,100.5;30,30,100.5;10,30,100.5",
            "TINSURFACE	handle=103	name=B2	layer=0	description=b-	style=Standard	points=50,10,101;70,10,101;70,30,101;50,30,101",
            "FEATURELINE	handle=104	name=B1	layer=0	site=Site 1	vertices=10,10,100.5;30,10,100.5;30,30,100.5;10,30,100.5;10,10,100.5",
            "FEATURELINE	handle=105	name=B2	layer=0	site=Site 1	vertices=50,10,101;70,10,101;70,30,101;50,30,101;50,10,101"}.Concat(extra)))
    End Function

    ''' <summary>Raises a control event whose handler is private to its form (a mouse double-click).</summary>
    Private Shared Sub DoubleClick(form As Object, handler As String)
        form.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {Nothing, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
    End Sub

    ''' <summary>BayVolumes lists the surfaces described B-/b- (not N-, not others) in the modeless manager.</summary>
    <Test>
    Public Sub Bay_manager_lists_the_bays()
        OpenBays("TINSURFACE	handle=106	name=Pad	layer=0	description=design	style=Standard	points=80,80,102;95,80,102;95,95,102")
        Dialogs.Reset()
        BehindCheck.BayVolumes()
        Assert.That(frm_Bay_Selection.Visible)
        Assert.That(frm_Bay_Selection.Bay_List.Items, [Is].EqualTo({"B1", "B2"}))
        Assert.That(Dialogs.Seen, [Is].Empty, "a natural surface is defined: no Define_NS prompt")
        frm_Bay_Selection.Hide()
    End Sub

    ''' <summary>
    ''' A bay opens into Grade_Feature_Line from the list, from a pick, from the form's own combo
    ''' and pick, and from a batch report row; the zoom centres on the bay's stored centre.
    ''' </summary>
    <Test>
    Public Sub Opening_a_bay_fills_the_grading_form()
        Dim doc = OpenBays()
        IO.Directory.CreateDirectory(TestDrawing.SL(doc, ""))
        ' B2 as Save_Grade_Form writes it: hinge at chainage 20, grade 1.5, cut 130 / fill 100, centre 60,20.
        IO.File.WriteAllText(TestDrawing.SL(doc, "B2.dat"), String.Join(",", {"B2", "20.000", "101.200", "1.5", "Set", "B2", "Natural",
            "-", "-", "-", "-", "-", "-", "-", "-", "-", "60", "10", "True", "400", "-", "0", "0", "0", "0", "-", "-", "0", "0", "0", "0", "0",
            "130", "100", "C", "60", "20", "0", "0", "False"}.Select(Function(f) """" & f & """")) & vbCrLf)
        Dialogs.Reset()
        BehindCheck.BayVolumes()
        frm_Bay_Selection.Bay_List.SelectedItem = "B2"
        DoubleClick(frm_Bay_Selection, "Bay_List_MouseDoubleClick")
        Dim g = frm_Grade_Feature_Line
        Assert.That(g.Visible And frm_Bay_Selection.IsDisposed)
        Assert.That(g.Feature_Line.Text, [Is].EqualTo("B2"))
        Assert.That(g.Hinge_Point_Ch.Items, [Is].EqualTo({"0.000", "20.000", "40.000", "60.000", "80.000"}))
        Assert.That({g.Hinge_Point_Ch.Text, g.HingePX.Text, g.HingePY.Text, g.Hinge_Point_Z.Text, g.a_Grade.Text}, [Is].EqualTo({"20.000", "70", "10", "101.200", "1.5"}))
        Assert.That(g.To_CUT.BackColor, [Is].EqualTo(Drawing.Color.LightGreen), "130/100 lies within 1.3 ± 0.05")
        g.CommandButton28.PerformClick()
        Assert.That(AcadApplication.LastZoom, [Is].EqualTo({60, 20, 50}))

        g.Change_Bay.SelectedItem = "B1"
        Assert.That(g.Feature_Line.Text, [Is].EqualTo("B1"))
        ' B1 has no file yet: Save_Grade_Form writes one from the form as it stands, hinge at chainage 20 kept.
        Assert.That(IO.File.ReadAllText(TestDrawing.SL(doc, "B1.dat")), Does.StartWith("""B1"",""20.000"""))
        Assert.That(g.HingePX.Text & "," & g.HingePY.Text, [Is].EqualTo("30,10"))

        CivilHost.Picks.Add("60,25")
        g.Button1.PerformClick()
        Assert.That(g.Feature_Line.Text, [Is].EqualTo("B2"))

        g.Hide()
        BehindCheck.BayVolumes()
        CivilHost.Picks.Add("15,28")
        frm_Bay_Selection.CommandButton10.PerformClick()
        Assert.That(g.Visible And g.Feature_Line.Text = "B1")

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Batch_Report)
        frm_Batch_Report.Batch_Output.Items.Add("B1").Selected = True
        DoubleClick(frm_Batch_Report, "Batch_Output_MouseDoubleClick")
        Assert.That(g.Visible And g.Temp3.Text = "B1" And g.Change_Bay.Items.Count = 2)
        frm_Batch_Report.Batch_Output.Items.Clear()
        frm_Batch_Report.Hide()
        g.Hide()
    End Sub

    ''' <summary>The pick outside every bay: nothing opens, the manager stays hidden, no bay file is written.</summary>
    <Test>
    Public Sub A_pick_outside_every_bay_opens_nothing()
        Dim doc = OpenBays()
        frm_Grade_Feature_Line.Hide()
        BehindCheck.BayVolumes()
        CivilHost.Picks.Add("90,90")
        frm_Bay_Selection.CommandButton10.PerformClick()
        Assert.That(frm_Grade_Feature_Line.Visible, [Is].False)
        Assert.That(frm_Bay_Selection.Visible Or frm_Bay_Selection.IsDisposed, [Is].False)
        Assert.That(IO.Directory.GetFiles(TestDrawing.SL(doc, ""), "B*.dat"), [Is].Empty)
    End Sub

    ''' <summary>A feature line picked in Select_Object becomes a bay: its file is written and the grading form opens on it.</summary>
    <Test>
    Public Sub New_bay_from_a_feature_line()
        Dim doc = OpenBays("FEATURELINE	handle=106	name=B3	layer=0	site=Site 1	vertices=10,50,0;40,50,0;40,70,0;10,70,0;10,50,0")
        BehindCheck.BayVolumes()
        frm_Bay_Selection.CommandButton8.PerformClick()
        Assert.That(frm_Select_Object.Object_List.Items, [Is].EqualTo({"B1", "B2", "B3"}))
        Assert.That(frm_Bay_Selection.IsDisposed)
        CivilHost.Picks.Add("name=B3 type=AeccDbFeatureLine at=25,50")
        frm_Select_Object.CommandButton2.PerformClick()
        Assert.That(frm_Select_Object.Object_List.Text, [Is].EqualTo("B3"))
        frm_Select_Object.CommandButton5.PerformClick()
        Dim g = frm_Grade_Feature_Line
        Assert.That(g.Visible And Not frm_Select_Object.Visible)
        Assert.That({g.Feature_Line.Text, g.Natural_Surface.Text}, [Is].EqualTo({"B3", "Natural"}))
        Assert.That(g.Hinge_Point_Ch.Items, [Is].EqualTo({"0.000", "30.000", "50.000", "80.000", "100.000"}))
        Assert.That(IO.File.ReadAllText(TestDrawing.SL(doc, "B3.dat")), Does.StartWith("""B3"","))
        g.Hide()
    End Sub

    ''' <summary>Every surface under the pick but the natural one is described "b-"; the grading form, even one closed before, opens in surface mode on it.</summary>
    <Test>
    Public Sub New_bay_from_a_surface()
        Dim doc = OpenBays("TINSURFACE	handle=106	name=Pad	layer=0	description=design	style=Standard	points=80,80,102;95,80,102;95,95,102;80,95,102")
        ' The grading form was closed (so disposed) before.
        frm_Grade_Feature_Line.Show()
        frm_Grade_Feature_Line.Close()
        BehindCheck.BayVolumes()
        CivilHost.Picks.Add("85,85")
        frm_Bay_Selection.CommandButton9.PerformClick()
        Dim g = frm_Grade_Feature_Line
        Assert.That(g.Visible And g.Surface.Checked And Not g.FL.Checked)
        Assert.That(g.Feature_Line.Text, [Is].EqualTo("Pad"))
        Dim file = IO.Path.Combine(doc.Path, doc.Name)
        CivilHost.DrawingFile.Write(doc, file)
        Dim written = IO.File.ReadAllLines(file)
        Assert.That(written.Single(Function(l) l.Contains("name=Pad")), Does.Contain("description=b-"))
        Assert.That(written.Single(Function(l) l.Contains("name=Natural")), Does.Contain("description=N-"))
        Assert.That(written.Single(Function(l) l.StartsWith("TINSURFACE") And l.Contains("name=B1")), Does.Contain("description=B-"))
        g.Hide()
    End Sub

    ''' <summary>A cancelled pick in Select_Object brings the dialog back; a feature line first in model space is found.</summary>
    <Test>
    Public Sub New_bay_from_the_first_entity_after_a_cancelled_pick()
        TestDrawing.Open(String.Join(vbLf, {
            "LAYER	name=0", "LINETYPE	name=Continuous", "TEXTSTYLE	name=Standard", "TABLESTYLE	name=Standard", "SURFACESTYLE	name=Standard",
            "SITE	handle=100	name=Site 1	layer=0",
            "FEATURELINE	handle=104	name=B1	layer=0	site=Site 1	vertices=10,10,100.5;30,10,100.5;30,30,100.5;10,30,100.5;10,10,100.5",
            "TINSURFACE	handle=101	name=Natural	layer=0	description=N-	style=Standard	points=0,0,100;100,0,101;100,100,103;0,100,102"}))
        BehindCheck.BayVolumes()
        frm_Bay_Selection.CommandButton8.PerformClick()
        CivilHost.Picks.Add("ESC")
        frm_Select_Object.CommandButton2.PerformClick()
        Assert.That(frm_Select_Object.Visible, "dialog back after a cancelled pick")
        frm_Select_Object.Object_List.Text = "B1"
        frm_Select_Object.CommandButton5.PerformClick()
        Assert.That(frm_Grade_Feature_Line.oFeature?.Name, [Is].EqualTo("B1"))
        frm_Grade_Feature_Line.Hide()
    End Sub

End Class
