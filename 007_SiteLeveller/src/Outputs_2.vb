' Moves the selected list row up one place by swapping its text and six sub-item columns with the
' row above, then selects the row above so the selection follows the moved data. The old values of
' the selected row are saved in seven strings first, because that row is overwritten before the
' row above gets them.
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form


    Private Sub CommandButton31_Click() Handles CommandButton31.Click
        ' Under On Error Resume Next, any statement that fails is skipped and the routine carries
        ' on with the next one.
        On Error Resume Next


        Dim Selected As Object

        Dim Value1 As String
        Dim Value2 As String
        Dim Value3 As String
        Dim Value4 As String
        Dim Value5 As String
        Dim Value6 As String
        Dim Value7 As String

        ' Saves the selected row's text and columns 1 to 6 before they are overwritten; with row 5
        ' selected, these hold row 5's values.
        Value1 = Selected.SelectedItem.Text
        Value2 = Selected.SelectedItem.SubItems(1)
        Value3 = Selected.SelectedItem.SubItems(2)
        Value4 = Selected.SelectedItem.SubItems(3)
        Value5 = Selected.SelectedItem.SubItems(4)
        Value6 = Selected.SelectedItem.SubItems(5)
        Value7 = Selected.SelectedItem.SubItems(6)


        ' Copies the row above into the selected row; SelectedItem stays the same row through
        ' here, so every Index - 1 names the same neighbour, e.g. row 4's values land in row 5.
        Selected.ListItems.Item(Selected.SelectedItem.Index).Text = Selected.ListItems.Item(Selected.SelectedItem.Index - 1).Text

        Selected.ListItems.Item(Selected.SelectedItem.Index).SubItems(1) = Selected.ListItems.Item(Selected.SelectedItem.Index - 1).SubItems(1)
        Selected.ListItems.Item(Selected.SelectedItem.Index).SubItems(2) = Selected.ListItems.Item(Selected.SelectedItem.Index - 1).SubItems(2)
        Selected.ListItems.Item(Selected.SelectedItem.Index).SubItems(3) = Selected.ListItems.Item(Selected.SelectedItem.Index - 1).SubItems(3)
        Selected.ListItems.Item(Selected.SelectedItem.Index).SubItems(4) = Selected.ListItems.Item(Selected.SelectedItem.Index - 1).SubItems(4)
        Selected.ListItems.Item(Selected.SelectedItem.Index).SubItems(5) = Selected.ListItems.Item(Selected.SelectedItem.Index - 1).SubItems(5)
        Selected.ListItems.Item(Selected.SelectedItem.Index).SubItems(6) = Selected.ListItems.Item(Selected.SelectedItem.Index - 1).SubItems(6)

        ' Writes the saved values into the row above, finishing the swap: row 4 now holds what row
        ' 5 had.
        Selected.ListItems.Item(Selected.SelectedItem.Index - 1).Text = Value1
        Selected.ListItems.Item(Selected.SelectedItem.Index - 1).SubItems(1) = Value2
        Selected.ListItems.Item(Selected.SelectedItem.Index - 1).SubItems(2) = Value3
        Selected.ListItems.Item(Selected.SelectedItem.Index - 1).SubItems(3) = Value4
        Selected.ListItems.Item(Selected.SelectedItem.Index - 1).SubItems(4) = Value5
        Selected.ListItems.Item(Selected.SelectedItem.Index - 1).SubItems(5) = Value6
        Selected.ListItems.Item(Selected.SelectedItem.Index - 1).SubItems(6) = Value7


        ' Selection moves only after all writes, since moving it earlier would change
        ' SelectedItem.Index and send the remaining Index - 1 lookups to a different row.
        Selected.ListItems.Item(Selected.SelectedItem.Index - 1).Selected = True

    End Sub

End Class
