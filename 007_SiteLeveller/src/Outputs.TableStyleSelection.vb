' Renames table styles and shows a chosen style's settings on the Outputs form. Styles sit in the
' shared 123-slot array LForm_Table_Styles and are looked up by matching Table_Name against
' Table_List's text. A rename is saved with Save_Table_Styles, then Load_Output_Form rebuilds the
' form.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land
Imports System.Runtime.InteropServices
Imports System.Math

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    Private Sub CommandButton28_Click(sender As Object, e As EventArgs) Handles CommandButton28.Click
        Dim n As Integer
        Dim carry_on As Boolean = True
        Dim TN As String = InputBox("Enter new name for style.")
        Dim i As String


        ' Only the first slot whose name matches is renamed; carry_on blocks any later duplicate.
        For n = 0 To 122
            If Table_List.Text = LForm_Table_Styles(n).Table_Name And carry_on = True Then
                Table_List.Text = ""
                LForm_Table_Styles(n).Table_Name = TN
                carry_on = False
            End If
        Next

        Save_Table_Styles()
        i = Load_Output_Form()
    End Sub

    Private Sub Table_List_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Table_List.SelectedIndexChanged
        Dim n As Short
        Dim Item As ListViewItem

        Dim m As Short
        Dim Found As Boolean

        Cols_List.Items.Clear()

        ' Every matching slot is read, so with duplicate names the last match sets the style and
        ' title, and the columns of all matches are appended.
        For n = 0 To 122
            If Table_List.Text = LForm_Table_Styles(n).Table_Name Then
                ACAD_Styles.Text = LForm_Table_Styles(n).ACAD_Style
                Table_Title.Text = LForm_Table_Styles(n).Table_Title

                For m = 0 To 40
                    ' A blank Variable marks an unused column slot, one of 41, and it is skipped.
                    If LForm_Table_Styles(n).COL_Entries(m).Variable = "" Then
                    Else
                        Item = Cols_List.Items.Add(LForm_Table_Styles(n).COL_Entries(m).Variable)
                        ' Sub-items are added in the order heading, width, suffix, DP, extra row,
                        ' prefix, and this must follow Cols_List's column order.
                        Item.SubItems.Add(LForm_Table_Styles(n).COL_Entries(m).COL_Heading)
                        Item.SubItems.Add(LForm_Table_Styles(n).COL_Entries(m).Width)
                        Item.SubItems.Add(LForm_Table_Styles(n).COL_Entries(m).Suffix)
                        Item.SubItems.Add(LForm_Table_Styles(n).COL_Entries(m).DP)
                        Item.SubItems.Add(LForm_Table_Styles(n).COL_Entries(m).Extra_Row)
                        Item.SubItems.Add(LForm_Table_Styles(n).COL_Entries(m).Prefix)
                    End If
                Next
            End If
        Next

    End Sub

    Private Sub Object_List_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Object_List.SelectedIndexChanged

    End Sub

End Class
