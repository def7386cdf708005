' Keeps a pair of linked text boxes showing the same incline either as a grade percentage or as a
' 1:n slope, converting with value = 100 / other in both directions. Each box's TextChanged
' handler writes to the other box only while it has focus. A toggle button switches which form is
' shown, and its own caption records the current mode. A property also exposes the active AutoCAD
' drawing through the COM interop document type.
Imports Autodesk.AutoCAD.Interop

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    Public WithEvents Simple As System.Windows.Forms.Button
    Public WithEvents Slope_Type As System.Windows.Forms.Label
    Public WithEvents Change_Bay As System.Windows.Forms.ComboBox
    Public WithEvents InProgress As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents aCFRatio As System.Windows.Forms.TextBox
    Public WithEvents aMean As System.Windows.Forms.Label
    Public WithEvents aMax As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Bay_Width As System.Windows.Forms.TextBox
    Public WithEvents Bearing As System.Windows.Forms.TextBox
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents No_Labels As System.Windows.Forms.CheckBox
    Public WithEvents Angle_Radians As System.Windows.Forms.Label
    Public WithEvents Button4 As System.Windows.Forms.Button
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents BestFit As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents aBestBearing As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents ChkUseBestBearing As System.Windows.Forms.CheckBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label

    Private ReadOnly Property ThisDrawing As AcadDocument

        Get
            ' Wraps the managed active document of the document manager as its COM AcadDocument,
            ' so it follows whichever drawing is active at each call.
            Return Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument)
        End Get
    End Property
    Private Sub a_Slope1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles a_Slope1.DoubleClick

    End Sub
    Private Sub a_Slope1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a_Slope1.TextChanged

        Dim a1 As Double
        Dim temp1 As Double
        Dim Success As Double

        Dim i As Integer
        Try
            ' Acting only while this box has focus prevents a loop: the write to a_Grade fires
            ' that box's handler, but a_Grade is not focused so it does not write back.
            ' Non-numeric or empty text makes CDbl throw, and the catch leaves a_Grade unchanged.
            If a_Slope1.Focused Then
                a1 = CDbl(a_Slope1.Text)


                ' Grade percent is 100 divided by the run of the slope, so 1:50 gives 2, shown as
                ' 2.000000.
                a1 = CDbl(CStr(1 / CDbl(a_Slope1.Text) * 100))

                a_Grade.Text = FormatNumber(a1, 6, TriState.False)
            End If
        Catch ex As Exception 'stop if clicked into form
            Exit Sub
        End Try
    End Sub

    Private Sub Change_GS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Change_GS.Click


        ' The caption itself holds the mode, so this exact string, spaces included, must match the
        ' one set below or the toggle always takes the Else branch.
        If Change_GS.Text = "Grade            -" Then

            Dim gradeVal As Double
            ' Unparseable text skips the conversion, but the mode still flips below. A grade of 2
            ' gives a slope of 50.0000.
            If Double.TryParse(a_Grade.Text, gradeVal) Then
                a_Slope1.Text = CStr(1 / gradeVal * 100)
                a_Slope1.Text = FormatNumber(a_Slope1.Text, 4, TriState.False)
            End If
            Grade_Sign.Visible = False
            Change_GS.Text = "Slope           -1:"
        Else
            Dim slopeVal As Double
            If Double.TryParse(a_Slope1.Text, slopeVal) Then
                a_Grade.Text = CStr(1 / slopeVal * 100)
                a_Grade.Text = FormatNumber(a_Grade.Text, 4, TriState.False)
            End If
            Grade_Sign.Visible = True
            Change_GS.Text = "Grade            -"
        End If
        Exit Sub

    End Sub

    Private Sub ComboBox1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox1.TextChanged
        On Error Resume Next
        ' SelectedIndex 0 gives pass 1 and n = 2, and index 1 gives n = 5, so each pass reads
        ' every third entry of tempV. On Error Resume Next carries on past any failure in this
        ' handler.
        Dim iPass As Short = ComboBox1.SelectedIndex + 1
        Dim n As Short = iPass * 3 - 1
        Dim strVal As Object
        strVal.Text = FormatNumber(tempV(n), 3)
    End Sub

    Private Sub CheckBox1_Click()

    End Sub

    Private Sub a_Grade_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a_Grade.TextChanged
        Dim a1 As Double
        Dim temp1 As Double
        Dim Success As Double

        Dim i As Integer
        Try
            ' The focus check mirrors the slope handler, so the write to a_Slope1 below does not
            ' trigger a conversion back into this box.
            If a_Grade.Focused Then
                a1 = CDbl(a_Grade.Text)

                Success = CDbl(CStr(1 / CDbl(a_Grade.Text) * 100))
                ' Unlike the other direction, the slope is rounded to a whole number, so a grade
                ' of 3 gives 33.33, shown as 33.
                Success = System.Math.Round(Success, 0, MidpointRounding.AwayFromZero)
                a_Slope1.Text = CStr(Success)
            End If
        Catch ex As Exception 'stop if clicked into form
            Exit Sub
        End Try

    End Sub
End Class
