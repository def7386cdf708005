' Load_Bay shows a bay name in the form's boxes, loads grade data for it, then fills the
' hinge-point list with running plan distances along the feature line, reading its points as a
' flat array of X, Y, Z triples. The chosen hinge point's X and Y come from that same array, and
' the cut and fill boxes turn green when their ratio sits inside the configured band.
' Hinge_Point_Ch_TextChanged maps the shown distance back to a point index in jHP. Any exception
' in Load_Bay is caught and ignored, so the steps after the failing one are skipped without
' notice.
Option Strict Off
Option Explicit On
Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    Public Sub Load_Bay(ByVal aBay_Name As String)
        Try
            FL_Display.Text = aBay_Name
            frm_Grade_Feature_Line.Design_Surface.Text = aBay_Name
            frm_Grade_Feature_Line.Change_Bay.Text = aBay_Name
            frm_Grade_Feature_Line.Temp3.Text = aBay_Name
            frm_Grade_Feature_Line.Feature_Line.Text = aBay_Name
            frm_Grade_Feature_Line.FL_Display.Text = aBay_Name
            frm_Grade_Feature_Line.BestFit.Text = "--"
            Dim iSelect As Short = -1
            Dim sResult As String
            sResult = Load_Grade_Form(aBay_Name)
            frm_Grade_Feature_Line.Design_Surface.Text = aBay_Name
            With oFeature
                ' tempV holds three values per point, so point k starts at index 3k and its X and
                ' Y are at 3k and 3k+1.
                tempV = .GetPoints(Autodesk.AECC.Interop.Land.AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
                Dim vEnd As Short = .PIPointsCount
                Hinge_Point_Ch.Items.Clear()
                Dim distance As Double = 0
                Dim Hpx As Short = 0
                ' Entry 0 is the start point; entry i+1 holds the distance up to point i+1.
                Hinge_Point_Ch.Items.Add("0.000")
                Hinge_Point_Ch.Text = "0.000"
                For i As Short = 0 To vEnd - 1
                    ' Only X and Y differences are used, so Z is ignored; from (0,0) to (3,4) the
                    ' total grows by 5.000.
                    distance = distance + Math.Sqrt(Math.Abs((tempV(Hpx + 3) - tempV(Hpx)) * (tempV(Hpx + 3) - tempV(Hpx))) + Math.Abs((tempV(Hpx + 4) - tempV(Hpx + 1)) * (tempV(Hpx + 4) - tempV(Hpx + 1))))
                    Hpx = Hpx + 3
                    Hinge_Point_Ch.Items.Add(FormatNumber((distance), 3))
                Next i
            End With

            ' With Temp2 empty, Temp4's text is used as a list index; otherwise the text is set
            ' directly and the TextChanged handler finds its index.
            If Temp2.Text = "" Then
                Hinge_Point_Ch.SelectedIndex = Temp4.Text
                Hinge_Point_Ch.Text = Hinge_Point_Ch.Items(Temp4.Text)
            Else : Hinge_Point_Ch.Text = Temp2.Text
            End If

            ' The list index doubles as the point index; index 2 reads X from tempV(6) and Y from
            ' tempV(7).
            HingePX.Text = tempV(Hinge_Point_Ch.SelectedIndex * 3)
            HingePY.Text = tempV(Hinge_Point_Ch.SelectedIndex * 3 + 1)
            Dim CF_Max As Double
            Dim CF_Min As Double
            ' With a ratio of 1.2 and a buffer of 0.1, the band is 1.1 to 1.3, and both ends count
            ' as outside it.
            CF_Min = Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer
            CF_Max = Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer
            Dim A As Double
            Dim B As Double

            A = To_CUT.Text
            B = To_FILL.Text
            Dim C As Double
            ' These are Doubles, so a zero fill gives Infinity or NaN rather than an error, and
            ' both comparisons then fail, leaving the boxes white.
            C = A / B
            If C > CF_Min And C < CF_Max Then
                To_CUT.BackColor = Color.LightGreen
                To_FILL.BackColor = Color.LightGreen
            Else
                To_CUT.BackColor = Color.White
                To_FILL.BackColor = Color.White
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Feature_Line_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Feature_Line.TextChanged
    End Sub

    Private Sub FL_Change()
    End Sub

    Private Sub FL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    Private Sub FL_Display_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FL_Display.TextChanged

    End Sub

    Private Sub Hinge_Point_Ch_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Hinge_Point_Ch.TextChanged
        Dim mInd As Short
        Dim cInd As Boolean = False
        Dim hInd As Short = 0
        ' The scan does not stop early, so if several items match, the last one wins.
        For mInd = 0 To Hinge_Point_Ch.Items.Count - 1
            If Hinge_Point_Ch.Text = Hinge_Point_Ch.Items(mInd) Then
                cInd = True
                hInd = mInd
            End If
        Next mInd
        ' Setting the text here fires this handler again, which then matches item 0.
        If cInd = False Then Hinge_Point_Ch.Text = "0.000"
        ' hInd holds the matched index, or 0 for the start point.
        jHP.Text = hInd
    End Sub

    Private Sub L1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles L1.CheckStateChanged

    End Sub

    Private Sub L2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles L2.CheckStateChanged

    End Sub

    Private Sub OptionButton1_Click()

    End Sub

    Private Sub OptionButton2_Click()

    End Sub

    Private Sub Simple_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    Private Sub Surface_Change()
        ' Exactly one of the two frames is visible afterwards.
        If FL.Checked = True Then
            FL_Frame.Visible = True
            Surface_Frame.Visible = False
        Else
            FL_Frame.Visible = False
            Surface_Frame.Visible = True
        End If

    End Sub

    Private Sub Surface_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    Private Sub UserForm_Activate()
        ' A value of 1 skips a single activation and resets the flag, so the next activation
        ' reloads.
        If No_Update.Text = 1 Then No_Update.Text = 0 : Exit Sub
        Dim a As String
        ' The settings are opened, saved, and opened again before ACT_Grade_FL_Form runs.
        a = Open_Settings_File()
        a = Save_Settings_File()
        a = Open_Settings_File()
        a = ACT_Grade_FL_Form()
    End Sub

End Class
