Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AECC.Interop.Land
Imports Forms_Definition.Forms_Definition

''' <summary>Issue 7: grading a bay, its volumes, best fit and trial elevation (J12-J15).</summary>
Public Class GradeBayTests

    ''' <summary>
    ''' A plane natural surface NS, z = 10 + 0.02 x over 0..400 (points every 20), and a 200 x 200
    ''' square feature line B1 from (100,100) to (300,300) on site S, made from the polyline before it.
    ''' </summary>
    Private Shared Function Drawing() As AcadDocument
        Dim pts As New List(Of String)
        For x = 0 To 400 Step 20
            For y = 0 To 400 Step 20
                pts.Add(x & "," & y & "," & (10 + 0.02 * x).ToString(Globalization.CultureInfo.InvariantCulture))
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
    Private Shared Function OpenBay() As AcadDocument
        Dim doc = Drawing()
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

    Private Shared Sub Dump(tag As String, doc As AcadDocument)
        Dim g = frm_Grade_Feature_Line
        Console.WriteLine(tag & " cut=" & g.To_CUT.Text & " fill=" & g.To_FILL.Text & " grade=" & g.a_Grade.Text & " hz=" & g.Hinge_Point_Z.Text & " bf=" & g.BestFit.Text & " bb=" & g.aBestBearing.Text & " brg=" & g.Bearing.Text & " area=" & g.Bay_Area.Text & " tc=" & g.TC_Text.Text & " cutha=" & g.CUTHA_Text.Text & " haul=" & g.Haul_Text.Text & " width=" & g.Bay_Width.Text & " ie=" & g.Import_Export.Text & " col=" & g.To_CUT.BackColor.Name & " L=" & g.L1.Checked & g.L2.Checked)
        Console.WriteLine(tag & " FL " & String.Join(",", Z(g)))
        For Each s As AeccSurface In doc.Surfaces : Console.WriteLine(tag & " SURF " & s.Name & " " & s.Description & " " & CStr(s.Style) & " bl=" & s.Breaklines.Count & " bd=" & s.Boundaries.Count) : Next
        Console.WriteLine(tag & " SEEN " & String.Join(" | ", Dialogs.Seen) & " // " & String.Join(" | ", Dialogs.Unanswered))
    End Sub

    ''' <summary>J12: hinge, hinge elevation, grade and direction picked; the bay is graded.</summary>
    <Test>
    Public Sub Grade_a_bay()
        Dim doc = OpenBay()
        Dim g = frm_Grade_Feature_Line
        Assert.That(g.Visible, "grading form open")
        CivilHost.Picks.Add("300.5,100.5")
        g.CommandButton3.PerformClick()
        Assert.That(g.Hinge_Point_Ch.Text, [Is].EqualTo("200.000"))
        CivilHost.Picks.Add("300,100")
        g.CommandButton8.PerformClick()
        Assert.That(CDbl(g.Hinge_Point_Z.Text), [Is].EqualTo(16.0).Within(0.001))
        CivilHost.Picks.Add("0,50")
        CivilHost.Picks.Add("100,50")
        g.CommandButton9.PerformClick()
        Assert.That(CDbl(g.a_Grade.Text), [Is].EqualTo(-2).Within(0.001))
        CivilHost.Picks.Add("100,100")
        g.CommandButton10.PerformClick()
        Dump("J12", doc)
        Console.WriteLine("DAT " & IO.File.ReadAllText(TestDrawing.SL(doc, "B1.dat")))
        g.CommandButton4.PerformClick()
        Dump("J13", doc)
        g.L1.Checked = True : g.L2.Checked = True
        g.CommandButton4.PerformClick()
        Dump("J13L", doc)
        Dialogs.Answer(Dialogs.Type("15.5"), Dialogs.Click("No"))
        g.Button4.PerformClick()
        Dump("J15", doc)
        g.Hide()
    End Sub

End Class
