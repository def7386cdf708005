Imports Autodesk.AutoCAD.Interop
Imports Forms_Definition.Forms_Definition

''' <summary>Issue 7: grading a bay, its volumes, best fit and trial elevation (J12-J15).</summary>
Public Class GradeBayTests

    ''' <summary>
    ''' A plane natural surface z = 10 + 0.02 x over 0..100 (points every 10) and a 40 x 40
    ''' square feature line B1 from (20,20) to (60,60) on site S, made from the polyline before it.
    ''' </summary>
    Private Shared Function Drawing() As AcadDocument
        Dim pts As New List(Of String)
        For x = 0 To 100 Step 10
            For y = 0 To 100 Step 10
                pts.Add(x & "," & y & "," & (10 + 0.02 * x).ToString(Globalization.CultureInfo.InvariantCulture))
            Next
        Next
        Return TestDrawing.Open(String.Join(vbLf, {
            "LAYER" & vbTab & "name=0", "LINETYPE" & vbTab & "name=Continuous", "TEXTSTYLE" & vbTab & "name=Standard",
            "TABLESTYLE" & vbTab & "name=Standard", "SURFACESTYLE" & vbTab & "name=Standard", "BLOCK" & vbTab & "name=Bay_Elevation",
            "TINSURFACE" & vbTab & "name=NS" & vbTab & "description=N-" & vbTab & "style=Standard" & vbTab & "points=" & String.Join(";", pts),
            "SITE" & vbTab & "name=S",
            "LWPOLYLINE" & vbTab & "layer=0" & vbTab & "closed=1" & vbTab & "vertices=20,20,0;60,20,0;60,60,0;20,60,0",
            "FEATURELINE" & vbTab & "name=B1" & vbTab & "site=S" & vbTab & "vertices=20,20,0;60,20,0;60,60,0;20,60,0;20,20,0"}))
    End Function

    ''' <summary>What BayVolumes runs behind its licence check, then New Bay (Feature Line) B1 as a user creates it.</summary>
    Private Shared Function OpenBay() As AcadDocument
        Dim doc = Drawing()
        Dialogs.Reset()
        Dim dbg As Action(Of Form) = Sub(f)
                                         Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                         Console.WriteLine("MSG: " & If(fi Is Nothing, "?", CStr(fi.GetValue(f))))
                                         f.Close()
                                     End Sub
        Dialogs.Answer(dbg, dbg, dbg, dbg, dbg, dbg, dbg, dbg)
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

    ''' <summary>J12: hinge, hinge elevation, grade and direction picked; the bay is graded.</summary>
    <Test>
    Public Sub Grade_a_bay()
        AddHandler AppDomain.CurrentDomain.FirstChanceException, Sub(o, e)
                                                                    Dim st = New Diagnostics.StackTrace(1, False).GetFrames()
                                                                    Console.WriteLine("FCE: " & e.Exception.GetType().Name & ": " & e.Exception.Message & " @ " & String.Join(" < ", st.Take(6).Select(Function(f) f.GetMethod().DeclaringType?.Name & "." & f.GetMethod().Name)))
                                                                End Sub
        Dim doc = OpenBay()
        Dim g = frm_Grade_Feature_Line
        Assert.That(g.Visible, "grading form open")
        Console.WriteLine("DBG items=" & g.Hinge_Point_Ch.Items.Count & " of=" & (g.oFeature IsNot Nothing) & " ms=" & doc.ModelSpace.Count & " ns=" & g.Natural_Surface.Text & " seen=" & String.Join("|", Dialogs.Seen))
        CivilHost.Picks.Add("60.1,20.1")
        g.CommandButton3.PerformClick()
        Assert.That(g.Hinge_Point_Ch.Text, [Is].EqualTo("40.000"))
        CivilHost.Picks.Add("60,20")
        g.CommandButton8.PerformClick()
        Assert.That(CDbl(g.Hinge_Point_Z.Text), [Is].EqualTo(11.2).Within(0.001))
        CivilHost.Picks.Add("0,50")
        CivilHost.Picks.Add("100,50")
        g.CommandButton9.PerformClick()
        Assert.That(CDbl(g.a_Grade.Text), [Is].EqualTo(-2).Within(0.001))
        CivilHost.Picks.Add("20,20")
        g.CommandButton10.PerformClick()
        Console.WriteLine(String.Join(" | ", Dialogs.Seen) & " // " & String.Join(" | ", Dialogs.Unanswered))
        Console.WriteLine(frm_Events.Event_Text.Text)
        For Each s In doc.Surfaces : Console.WriteLine(s.Name & " " & s.Description) : Next
        g.Hide()
    End Sub

End Class
