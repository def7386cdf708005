' Lets the user try a new bay (hinge) elevation and see how much material must be imported or
' exported to balance cut and fill. The click handler stores the current grade, hinge and cut/fill
' values, writes the entered elevation into the hinge field, and calls Calculate_Volumes. It then
' reads To_CUT and To_FILL again and compares them with the stored values, scaled by
' Calc_Settings.CF_Ratio. The user can accept the result into the import/export field, or decline,
' which restores the hinge and recalculates. Two small handlers copy best-fit captions into the
' grade and bearing fields.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports System.Math

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            ' These are the values from before the change. Non-numeric text here is shown by the
            ' Catch, before anything changes.
            Dim Grade_Value As Double = a_Grade.Text
            Dim Hinge As Double = Hinge_Point_Z.Text
            Dim To_cutting As Double = To_CUT.Text
            Dim To_filling As Double = To_FILL.Text

            L1.CheckState = CheckState.Checked
            L2.CheckState = CheckState.Checked

            Dim Instruction As String = "Enter proposed Bay elevation."
            Dim Title As String = ""

            Dim Option_Selected As String = InputBox(Instruction, Title)

            ' Cancelling the prompt returns an empty string, so CDbl throws and the Catch shows
            ' the message before the hinge field is changed.
            Hinge_Point_Z.Text = CDbl(Option_Selected)
            Dim NS As String = Design_Surface.Text
            Dim DS As String = Natural_Surface.Text

            ' NS holds the design surface and DS the natural one, so each call in this method
            ' passes design first and natural second.
            Dim aResult As String = Calculate_Volumes(NS, DS)

            If CDbl(Option_Selected) < Hinge Then
                ' A lower elevation means more cutting. For example, with old cut 100 and fill
                ' 100, new cut 150 and fill 80, and a ratio of 1: 150 + 100 - 80 - 100 = 70,
                ' negated to -70.
                Dim Result1 As Double = (CDbl(To_CUT.Text) + To_filling - CDbl(To_FILL.Text) - To_cutting) * Calc_Settings.CF_Ratio
                Result1 = Result1 * -1
                aResult = MsgBox("Exported material required = " & Result1 & ". Do you want to add this value to the import/export field?", MsgBoxStyle.YesNo)
                If aResult = MsgBoxResult.Yes Then
                    Import_Export.Text = Result1
                Else
                    ' Declining puts the old hinge back and recalculates so the volume fields
                    ' match it again.
                    Hinge_Point_Z.Text = Hinge
                    DS = Design_Surface.Text
                    NS = Natural_Surface.Text
                    aResult = Calculate_Volumes(DS, NS)
                End If

            Else
                Dim Result1 As Double = (CDbl(To_FILL.Text) + To_cutting - CDbl(To_CUT.Text) - To_filling) * Calc_Settings.CF_Ratio
                ' This branch drops the sign, while the export branch negates it.
                Result1 = Abs(Result1)
                aResult = MsgBox("Imported material required = " & Result1 & ". Do you want to add this value to the import/export field?", MsgBoxStyle.YesNo)

                If aResult = MsgBoxResult.Yes Then
                    Import_Export.Text = Result1
                Else
                    Hinge_Point_Z.Text = Hinge
                    NS = Design_Surface.Text
                    DS = Natural_Surface.Text
                    aResult = Calculate_Volumes(NS, DS)
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs)
        ' Has no Handles clause. When it is attached, it shows a rising count in the form caption.
        aTick += 1
        Forms_Definition.frm_Grade_Feature_Line.Text = aTick
    End Sub

    Private Sub BestFit_Click(sender As Object, e As EventArgs) Handles BestFit.Click
        a_Grade.Text = BestFit.Text
    End Sub

    Private Sub aBestBearing_Click(sender As Object, e As EventArgs) Handles aBestBearing.Click
        Bearing.Text = aBestBearing.Text
    End Sub
End Class
