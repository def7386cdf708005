''' <summary>
''' Extends ListView to shift the selected rows one place up or down. Each method first checks every
''' selected index and leaves the list untouched if any row is already at the edge. It then removes
''' and reinserts each item one slot over and refreshes the control.
''' </summary>
Public Class MoveUpDown
    Inherits ListView

    Public Sub ItemMoveUp(ByVal SelectionIndices As ListView.SelectedIndexCollection)
        Dim index As Integer
        Dim item As ListViewItem

        For Each index In SelectionIndices
            ' Row 0 cannot rise, so one top-row selection cancels the whole move.
            If index <= 0 OrElse index >= Me.Items.Count Then
                Exit Sub
            End If
        Next

        For Each index In SelectionIndices
            item = Me.Items(index)
            Me.Items.RemoveAt(index)
            Me.Items.Insert(index - 1, item)
        Next

        Me.Refresh()
    End Sub

    Public Sub ItemMoveDown(ByVal SelectionIndices As ListView.SelectedIndexCollection)
        Dim index As Integer
        Dim selectedIndex As Integer
        Dim item As ListViewItem

        For Each index In SelectionIndices
            ' With five items, index 4 is last, so selecting it cancels every move down.
            If index < 0 OrElse index >= Me.Items.Count - 1 Then
                Exit Sub
            End If
        Next

        ' The curious iteration limits and index value manipulation are due
        ' to the list being sorted into ascending order.
        For index = SelectionIndices.Count - 1 To 0 Step -1
            selectedIndex = SelectionIndices(index)
            item = Me.Items(selectedIndex)
            Me.Items.RemoveAt(selectedIndex)
            Me.Items.Insert(selectedIndex + 1, item)
        Next

        Me.Refresh()
    End Sub

End Class
