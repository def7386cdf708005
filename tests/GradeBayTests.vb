Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AECC.Interop.Land
Imports Forms_Definition.Forms_Definition

''' <summary>Issue 7: grading a bay, its volumes, best fit and trial elevation (J12-J15).</summary>
Public Class GradeBayTests

    ''' <summary>
    ''' A plane natural surface NS, z = 10 + 0.02 x over 0..400 (points every 20), and a 200 x 200
    ''' square feature line B1 from (100,100) to (300,300) on site S, made from the polyline before it.
    ''' </summary>
    Private Shared Function Drawing(Optional valley As Double = 0) As AcadDocument
        Dim pts As New List(Of String)
        For x = 0 To 400 Step 20
            For y = 0 To 400 Step 20
                pts.Add(x & "," & y & "," & (10 + 0.02 * x + valley * (y - 200) ^ 2).ToString(Globalization.CultureInfo.InvariantCulture))
            Next
        Next
        Return TestDrawing.Open(String.Join(vbLf, {
            "LAYER" & vbTab & "name=0", "LINETYPE" & vbTab & "name=Continuous", "TEXTSTYLE" & vbTab & "name=Standard",
            "TABLESTYLE" & vbTab & "name=Standard", "SURFACESTYLE" & vbTab & "name=Standard", "BLOCK" & vbTab & "name=Bay_Elevation",
            "TINSURFACE" & vbTab & "name=NS" & vbTab & "description=N-" & vbTab & "style=Standard" & vbTab & "points=" & String.Join(";", pts),
            "SITE" & vbTab & "name=S",
            "LWPOLYLINE" & vbTab & "layer=0" & vbTab & "closed=1" & vbTab & "vertices=100,100,0;300,100,0;300,300,0;100,300,0",
            "FEATURELINE" & vbTab & "name=B1" & vbTab & "site=S" & vbTab & "vertices=100,100,0;300,100,0;300,300,0;100,300,0;100,100,0"}))
    End Function

    ''' <summary>What BayVolumes runs behind its licence check, then New Bay (Feature Line) B1 as a user creates it.</summary>
    Private Shared Function OpenBay(Optional valley As Double = 0) As AcadDocument
        Dim doc = Drawing(valley)
        Dialogs.Reset()
        Dialogs.Answer()
        Module1.Open_Settings_File()
        Module1.Save_Settings_File()
        Module1.Set_Paths_Registry()
        Module1.Open_Label_Styles()
        Module1.Open_Table_Styles()
        Module1.Open_Bay_Arrow_Styles()
        Module1.Open_Settings_File()
        Module1.Open_Global_Settings()
        Try
            frm_Outputs.Open_Outputs_Form()
        Catch ex As Exception
        End Try
        frm_Outputs.Load_Output_Form()
        Module1.Check_NS()
        If frm_Bay_Selection.IsDisposed Then frm_Bay_Selection = New Bay_Selection()
        frm_Bay_Selection.Init_Bay_Selection()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Bay_Selection)
        frm_Bay_Selection.CommandButton8.PerformClick()
        frm_Select_Object.Object_List.Text = "B1"
        frm_Select_Object.CommandButton5.PerformClick()
        Return doc
    End Function

    Private Shared Function Z(g As Grade_Feature_Line) As Double()
        Dim p = CType(g.oFeature.GetPoints(), Double())
        Return {p(2), p(5), p(8), p(11), p(14)}
    End Function

    Private Shared Function Count(doc As AcadDocument, objectName As String) As Integer
        Return doc.ModelSpace.Cast(Of Object)().Count(Function(e) e.ObjectName = objectName)
    End Function

    ''' <summary>Clicks a label as the user does.</summary>
    Private Shared Sub ClickLabel(l As Label)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(l, {EventArgs.Empty})
    End Sub

    ''' <summary>J12: hinge, hinge elevation, grade and direction picked; the bay is graded (locks ticked, as the form opens).</summary>
    <Test>
    Public Sub Grade_a_bay()
        Dim doc = OpenBay()
        Dim g = frm_Grade_Feature_Line
        Assert.That(g.Visible, "grading form open")
        CivilHost.Picks.Add("300.5,100.5")
        g.CommandButton3.PerformClick()
        Assert.That(g.Hinge_Point_Ch.Text, [Is].EqualTo("200.000"))
        Assert.That(Count(doc, "AcDbPolyline"), [Is].EqualTo(1), "pick square deleted")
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
        g.Hide()
    End Sub

    ''' <summary>
    ''' J13: a level pad at 14 typed on the form, with bay elevations switched on. Cut and fill by
    ''' hand: 200 * integral over x = 200..300 of (0.02x - 4) = 20000 each way; 4 ha. The program's
    ''' own triangle split (vertices on the zero level are lowered by 0.0001) leaves it within 0.2%.
    ''' </summary>
    <Test>
    Public Sub Calculate_bay_volumes()
        Dim doc = OpenBay()
        Dim g = frm_Grade_Feature_Line
        g.Hinge_Point_Z.Text = "14"
        g.a_Grade.Text = "0"
        CivilHost.Picks.Add("100.5,100.5")
        g.CommandButton3.PerformClick()
        CivilHost.Picks.Add("300,100")
        g.CommandButton10.PerformClick()
        Module1.Global_Settings.Bay_Elevations = True
        Module1.Save_Global_Settings()
        g.CommandButton4.PerformClick()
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
        Dim cut = g.To_CUT.Text
        g.CommandButton5.PerformClick()
        Assert.That(g.Visible, [Is].False)
        Assert.That(IO.File.ReadAllText(TestDrawing.SL(doc, "B1.dat")), Does.Contain("""" & cut & """"))
    End Sub

    ''' <summary>
    ''' J14: with both locks off, the grade comes from the natural surface along the grade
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

    ''' <summary>J15: a trial elevation of 13.5 under the level pad at 14 exports (31250 + 20000 - 11250 - 20000) * 1.3.</summary>
    <Test>
    Public Sub Trial_elevation()
        Dim doc = OpenBay()
        Dim g = frm_Grade_Feature_Line
        g.Hinge_Point_Z.Text = "14"
        g.a_Grade.Text = "0"
        CivilHost.Picks.Add("100.5,100.5")
        g.CommandButton3.PerformClick()
        CivilHost.Picks.Add("300,100")
        g.CommandButton10.PerformClick()
        g.L1.Checked = False : g.L2.Checked = False
        Dialogs.Answer(Dialogs.Type("13.5"), Dialogs.Click("Yes"))
        g.Button4.PerformClick()
        Assert.That(g.L1.Checked And g.L2.Checked)
        Assert.That(CDbl(g.Hinge_Point_Z.Text), [Is].EqualTo(13.5))
        Assert.That(CDbl(g.To_CUT.Text), [Is].EqualTo(31250).Within(0.2).Percent)
        Assert.That(CDbl(g.Import_Export.Text), [Is].EqualTo(-26000).Within(0.5).Percent)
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
        g.Bearing.Text = "180"
        Dialogs.Answer(Dialogs.Click("OK"))
        g.Button2.PerformClick()
        ' Falling 2.5% westwards from 16 at x = 300: 11 at x = 100.
        Assert.That(Z(g), [Is].EqualTo({11, 16, 16, 11, 11}).Within(0.01))
        Assert.That(CDbl(g.GA_X.Text), [Is].EqualTo(250).Within(0.001))
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        g.Hide()
    End Sub

End Class
