''' <summary>
''' Provides a grid editor for the table held by frm_Outputs.Current_TABLEObj. Button1 copies the
''' text in tValue into every selected cell. Button2 writes the grid back into that table object
''' cell by cell. It turns table regeneration off during the copy and then recomputes the table
''' once.
''' </summary>
Public Class Table_Preview

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs)
        DataGridView1.Columns.Add("DERP", "DERP1")
        DataGridView1.Rows.Add("a")
    End Sub

    Private Sub CommandButton5_Click(sender As System.Object, e As System.EventArgs) Handles CommandButton5.Click
        Me.Close()
    End Sub
    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        For i = 0 To DataGridView1.SelectedCells.Count - 1

            DataGridView1.SelectedCells.Item(i).Value = tValue.Text

        Next

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        'OFFSET 2

        Dim x As Integer
        Dim y As Integer

        x = DataGridView1.Columns.Count - 1

        y = DataGridView1.Rows.Count - 1

        frm_Outputs.Current_TABLEObj.RegenerateTableSuppressed = True

        For j = 0 To y

            ' The loop starts at 1, so column 0 of the grid is never copied.
            For i = 1 To x

                Try
                    ' Grid row j goes to table row j + 2, so grid row 0 fills table row 2. If one
                    ' cell throws, that cell is skipped and the loop goes on.
                    frm_Outputs.Current_TABLEObj.SetText(j + 2, i, DataGridView1.Item(i, j).Value)
                Catch ex As Exception
                End Try

            Next

        Next

        frm_Outputs.Current_TABLEObj.RegenerateTableSuppressed = False

        ' This is the single rebuild, after all SetText calls are done.
        frm_Outputs.Current_TABLEObj.RecomputeTableBlock(True)

    End Sub

    Private Sub Table_Preview_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
