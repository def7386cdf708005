' A ListView that shifts the items at given positions one place up or down by removing each item
' and reinserting it beside its old index, then repainting. Each method checks every index first
' and changes nothing if any would leave the list.
Imports System.Windows.Forms

Public Class MoveUpDown
    Inherits ListView

    Public Sub ItemMoveUp(ByVal SelectionIndices As ListView.SelectedIndexCollection)
        ' Safety Checks
        For Each nIndex As Integer In SelectionIndices
            ' Index 0 has no slot above it.
            If nIndex <= 0 OrElse nIndex >= Items.Count Then Return
        Next
        For Each nIndex As Integer In SelectionIndices
            Dim oItem As ListViewItem = Items(nIndex)
            ' Remove the item then re-insert it one higher
            Items.RemoveAt(nIndex)
            Items.Insert(nIndex - 1, oItem)
        Next
        Refresh()
    End Sub

    Public Sub ItemMoveDown(ByVal SelectionIndices As ListView.SelectedIndexCollection)
        ' Safety Checks
        For Each nIndex As Integer In SelectionIndices
            If nIndex < 0 OrElse nIndex >= Items.Count - 1 Then Return
        Next

        ' Goes from last to first, so for positions 2 and 3, item 3 moves to 4 before item 2 moves
        ' to 3, keeping their order.
        For i As Integer = SelectionIndices.Count - 1 To 0 Step -1
            Dim nSelIndex As Integer = SelectionIndices(i)
            Dim oItem As ListViewItem = Items(nSelIndex)
            ' Remove the item then re-insert it one lower
            Items.RemoveAt(nSelIndex)
            Items.Insert(nSelIndex + 1, oItem)
        Next
        Refresh()
    End Sub

End Class
