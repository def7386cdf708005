' Edits bay arrow styles held in the shared LForm_Bay_Arrow_Styles table, whose slots run from 0
' to 122. Some handlers reorder list view rows by swapping text with a neighbour. Others write a
' name, a block and attribute rows into a table slot, or rename a slot. Each change to the table
' is saved with Save_Bay_Arrow_Styles, and then Load_Output_Form is called.
Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    Private Sub CommandButton36_Click()
        Dim uPrefix As Object
        Dim uListBox As Object
        Dim x As Short
        uPrefix.ListItems.Clear()
        ' Each entry of the 0-based list box is appended at position Count + 1, so the 1-based
        ' list view keeps the list box order.
        For x = 0 To uListBox.ListCount - 1
            uPrefix.ListItems.Add(uPrefix.ListItems.Count + 1, , uListBox.List(x))
        Next
    End Sub

    Private Sub CommandButton39_Click()
        ' Errors are skipped line by line. On the last row, Index + 1 has no item, so the swap and
        ' reselect fail and nothing changes.
        On Error Resume Next
        Dim uPrefix As Object
        Dim x As String

        x = uPrefix.SelectedItem.Text
        uPrefix.ListItems.Item(uPrefix.SelectedItem.Index).Text = uPrefix.ListItems.Item(uPrefix.SelectedItem.Index + 1).Text
        uPrefix.ListItems.Item(uPrefix.SelectedItem.Index + 1).Text = x
        ' Selecting the moved row lets repeated clicks keep moving the same text down.
        uPrefix.ListItems.Item(uPrefix.SelectedItem.Index + 1).Selected = True
    End Sub


    Private Sub CommandButton40_Click()
        ' On the first row, Index - 1 is 0, and the 1-based list has no item there, so the skipped
        ' errors leave the list unchanged.
        On Error Resume Next
        Dim uPrefix As Object
        Dim x As String

        x = uPrefix.SelectedItem.Text
        uPrefix.ListItems.Item(uPrefix.SelectedItem.Index).Text = uPrefix.ListItems.Item(uPrefix.SelectedItem.Index - 1).Text
        uPrefix.ListItems.Item(uPrefix.SelectedItem.Index - 1).Text = x
        uPrefix.ListItems.Item(uPrefix.SelectedItem.Index - 1).Selected = True
    End Sub

    Private Sub CommandButton42_Click() Handles CommandButton42.Click
        Dim O As Short
        Dim OK As Object
        Dim ANSWER As String
        Dim aListView As Object
        Dim aList As Object
        Dim uPrefix As Object
        Dim aName As Object

        Dim s As Short
        Dim x As Short

        O = 9999

        ' OK makes s take only the first slot with an empty name.
        For x = 0 To 122
            If LForm_Bay_Arrow_Styles(x).Bay_Arrow_Name = "" And OK = False Then
                s = x
                OK = True
            End If
        Next

        O = s
        For x = 0 To aName.ListCount - 1
            If aName.Text = aName.List(x, 0) Then
                ANSWER = MsgBox("Are you sure you want to replace existing style?", MsgBoxStyle.YesNo)
                ' MsgBox returns 6 for Yes, compared here as text. Choosing No leaves the table
                ' untouched.
                If ANSWER = "6" Then
                    ' O becomes the last slot holding this name, in place of the empty slot found
                    ' above.
                    For s = 0 To 122
                        If LForm_Bay_Arrow_Styles(s).Bay_Arrow_Name = aName.Text Then O = s
                    Next
                Else : Exit Sub
                End If
            End If
        Next

        LForm_Bay_Arrow_Styles(O).Bay_Arrow_Name = aName.Text
        LForm_Bay_Arrow_Styles(O).aBlock = uPrefix.Text

        ' List view rows are 1-based and entries are 0-based. Sub-items 1 to 4 fill aPrefix,
        ' aValue, aSuffix and aDP.
        For x = 1 To aListView.ListItems.Count
            LForm_Bay_Arrow_Styles(O).Attribute_Entries(x - 1).aAttribute = aListView.ListItems.Item(x).Text
            LForm_Bay_Arrow_Styles(O).Attribute_Entries(x - 1).aPrefix = aListView.ListItems.Item(x).SubItems(1)
            LForm_Bay_Arrow_Styles(O).Attribute_Entries(x - 1).aValue = aListView.ListItems.Item(x).SubItems(2)
            LForm_Bay_Arrow_Styles(O).Attribute_Entries(x - 1).aSuffix = aListView.ListItems.Item(x).SubItems(3)
            LForm_Bay_Arrow_Styles(O).Attribute_Entries(x - 1).aDP = aListView.ListItems.Item(x).SubItems(4)
        Next x

        ' Blanks the 20 entries after the copied rows so an earlier, longer style leaves no stale
        ' rows. For example, 3 rows fill entries 0 to 2 and clear entries 3 to 22. Any index that
        ' fails is skipped.
        On Error Resume Next
        For x = 1 To 20
            LForm_Bay_Arrow_Styles(O).Attribute_Entries(x - 1 + aListView.ListItems.Count).aAttribute = ""
            LForm_Bay_Arrow_Styles(O).Attribute_Entries(x - 1 + aListView.ListItems.Count).aDP = ""
            LForm_Bay_Arrow_Styles(O).Attribute_Entries(x - 1 + aListView.ListItems.Count).aPrefix = ""
            LForm_Bay_Arrow_Styles(O).Attribute_Entries(x - 1 + aListView.ListItems.Count).aSuffix = ""
            LForm_Bay_Arrow_Styles(O).Attribute_Entries(x - 1 + aListView.ListItems.Count).aValue = ""
        Next x

        aList.Clear()
        aName.Clear()
        Save_Bay_Arrow_Styles()
        Open_Bay_Arrow_Styles()
        ANSWER = Load_Output_Form()
    End Sub

    Private Sub CommandButton43_Click() Handles CommandButton43.Click
        Dim ANSWER As Object
        Dim x As Short
        Dim aName As Object = Bay_Arrows_List
        Dim i As Boolean

        ' i limits the rename to the first slot whose name matches the selected text.
        i = True
        ANSWER = InputBox("Enter new name for style.")
        For x = 0 To 122
            If aName.Text = LForm_Bay_Arrow_Styles(x).Bay_Arrow_Name And i = True Then
                aName.Text = ""
                LForm_Bay_Arrow_Styles(x).Bay_Arrow_Name = ANSWER
                i = False
            End If
        Next
        ' Unlike saving a style, the rename does not reopen the styles before reloading.
        Save_Bay_Arrow_Styles()
        ANSWER = Load_Output_Form()
    End Sub
End Class
