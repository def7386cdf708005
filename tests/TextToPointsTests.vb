Imports Autodesk.AutoCAD.Interop.Common

Public Class TextToPointsTests

    ''' <summary>ContentsToHeight puts a point under each numeric text of the layer, Z read from the text, the first entity in model space included.</summary>
    <Test>
    Public Sub Text_on_the_layer_becomes_points()
        ' The drawing mixes two numeric texts, then two lines, a text whose remainder after RL is
        ' not a number, another numeric text, and a text on a different layer.
        Dim doc = TestDrawing.Open(String.Join(vbLf,
            "LAYER	name=0", "LAYER	name=RL", "LAYER	name=OTHER",
            "TEXT	layer=RL	at=10,20,0	height=1	text=RL12.50",
            "TEXT	layer=RL	at=11,21,0	height=1	text=RL13",
            "LINE	layer=0	start=0,0,0	end=1,0,0",
            "LINE	layer=0	start=0,0,0	end=0,1,0",
            "TEXT	layer=RL	at=12,22,0	height=1	text=RLabc",
            "TEXT	layer=RL	at=13,23,0	height=1	text=RL9.75",
            "TEXT	layer=OTHER	at=14,24,0	height=1	text=RL99"))
        ' Reset clears queued answers so that this test's answers meet the prompts in the order
        ' queued below.
        Dialogs.Reset()
        Dialogs.Answer(Dialogs.Type("RL"), Dialogs.Type("3"))
        Call New Module1.SL_Commands().ContentsToHeight()
        Dim points = doc.ModelSpace.Cast(Of Object)().OfType(Of AcadPoint)().Select(Function(p) p.Coordinates).ToList()
        ' An empty Unanswered list shows the command consumed both queued answers.
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        ' Three points come from RL12.50, RL13 and RL9.75, while RLabc and the OTHER-layer text
        ' add none.
        Assert.That(points.Count, [Is].EqualTo(3))
        ' For example, RL12.50 placed at 10,20 yields the point 10,20,12.5.
        Assert.That(points(0), [Is].EqualTo(New Double() {10, 20, 12.5}))
        Assert.That(points(1), [Is].EqualTo(New Double() {11, 21, 13}))
        Assert.That(points(2), [Is].EqualTo(New Double() {13, 23, 9.75}))
    End Sub

    ''' <summary>A cancelled prefix prompt ends the command without an error.</summary>
    <Test>
    Public Sub Cancelled_prefix_ends_the_command()
        Dim doc = TestDrawing.Open(String.Join(vbLf, "LAYER	name=0", "LAYER	name=RL", "TEXT	layer=RL	at=10,20,0	height=1	text=RL12.50"))
        Dialogs.Reset()
        Dialogs.Answer(Dialogs.Type("RL"), Dialogs.Click("Cancel"))
        Call New Module1.SL_Commands().ContentsToHeight()
        Assert.That(Dialogs.Unanswered, [Is].Empty)
        ' Model space holds no point after the cancel.
        Assert.That(doc.ModelSpace.Cast(Of Object)().OfType(Of AcadPoint)(), [Is].Empty)
    End Sub

End Class
