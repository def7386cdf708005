''' <summary>
''' Lets the user edit a grid and push its values into the current table object of frm_Outputs. One
''' button writes the tValue text into every selected cell, another copies the whole grid into that
''' table, and a third closes the form. During the copy, table regeneration is suppressed, then
''' restored, and the table block is recomputed once at the end.
''' </summary>
Public Class Table_Preview
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        DataGridView1.Columns.Add("DERP", "DERP1")
        DataGridView1.Rows.Add("a")
    End Sub

    Private Sub CommandButton5_Click(sender As Object, e As EventArgs) Handles CommandButton5.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        Dim i As Integer

        For i = 0 To DataGridView1.SelectedCells.Count - 1
            DataGridView1.SelectedCells(i).Value = tValue.Text
        Next

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim c As Integer
        Dim r As Integer

        Dim Colcount As Integer = DataGridView1.Columns.Count - 1
        Dim Rowcount As Integer = DataGridView1.Rows.Count - 1

        ' The flag stays set across every SetText in the loop and must be cleared before the
        ' single recompute that follows.
        Forms_Definition.frm_Outputs.Current_TABLEObj.RegenerateTableSuppressed = True
        For r = 0 To Rowcount
            For c = 0 To Colcount
                Try
                    ' Grid cell (c, r) goes to table row r + 2, column c; a failing write is
                    ' skipped.
                    Forms_Definition.frm_Outputs.Current_TABLEObj.SetText(r + 2, c, CStr(DataGridView1.Item(c, r).Value))
                Catch ex As Exception

                End Try

            Next
        Next

        Forms_Definition.frm_Outputs.Current_TABLEObj.RegenerateTableSuppressed = False
        Forms_Definition.frm_Outputs.Current_TABLEObj.RecomputeTableBlock(True)

    End Sub

    Private Sub Table_Preview_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
