' Shows the settings of a stored label style or table style when one is chosen, and copies the
' first label entry into the single-entry edit fields. Changing Object_List drives the main path:
' it scans the LForm_Label_Styles array for a matching name, fills the style fields and the C1
' swatch, lists each used entry in Entry_List, then loads row 0 into the Prefix to COL_1B editors.
' Table_List_Change does the same column-by-column for LForm_Table_Styles keyed on Tstyle_Name.
' The page handlers set controls hidden and then visible again, and activation calls
' Load_Output_Form unless aUpdate holds "11".
Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    Private Sub MultiPage1_Click(ByVal Index As Integer)
        Dim lColour As Object = Me.lColour, Text_Height As Object = Me.Text_Height, Text_Layer As Object = Me.Text_Layer, Text_Style As Object = Me.Text_Style

        ' Each control is hidden first and shown again below, so all six end up visible whichever
        ' page index arrives.
        Label_Output.Visible = False
        Entry_List.Visible = False
        Text_Style.Visible = False
        Text_Layer.Visible = False
        Text_Height.Visible = False
        lColour.Visible = False

        Label_Output.Visible = True
        Entry_List.Visible = True
        Text_Style.Visible = True
        Text_Layer.Visible = True
        Text_Height.Visible = True
        lColour.Visible = True

    End Sub

    Private Sub MultiPage3_Change()
        Dim Entries_MAIN, MultiPage3, Outputs_MAIN As Object
        ' Page names are compared as strings, so only "Page7" and "Page6" have any effect and
        ' other pages change nothing.
        If MultiPage3.SelectedItem.Name = "Page7" Then
            Entries_MAIN.Visible = True
            Entries_MAIN.Visible = False
            Entries_MAIN.Visible = True
        End If
        If MultiPage3.SelectedItem.Name = "Page6" Then
            Outputs_MAIN.Visible = True
            Outputs_MAIN.Visible = False
            Outputs_MAIN.Visible = True
        End If
    End Sub

    Private Sub MultiPage2_Change()
        Dim MultiPage2 As Object
        ' Selecting "Page7" ends with the entry list shown, and "Page6" with the label output
        ' shown; each goes through a true-false-true sequence.
        If MultiPage2.SelectedItem.Name = "Page7" Then
            Entry_List.Visible = True
            Entry_List.Visible = False
            Entry_List.Visible = True
        End If
        If MultiPage2.SelectedItem.Name = "Page6" Then
            Label_Output.Visible = True
            Label_Output.Visible = False
            Label_Output.Visible = True
        End If

    End Sub

    Private Sub MultiPage4_Change()
        Dim Entries_MAIN, MultiPage4 As Object
        If MultiPage4.SelectedItem.Name = "Page7" Then
            Entries_MAIN.Visible = True
            Entries_MAIN.Visible = False
            Entries_MAIN.Visible = True
        End If
    End Sub

    Private Sub Object_List_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Object_List.TextChanged
        ' With errors resumed, a name that matches no style leaves Entry_List empty, every
        ' Items(0) read below fails silently, and the edit fields keep their previous values.
        On Error Resume Next
        Entry_List.Items.Clear()

        ' Scans all 123 style slots; an empty name never matches, and if two slots share a name
        ' the second appends its entries and overwrites the fields.
        For I As Short = 0 To 122
            If Object_List.Text = (LForm_Label_Styles(I).LS_Name) And Not Object_List.Text = "" Then
                Temp_Colour1 = LForm_Label_Styles(I).Colour_1
                Temp_Colour2 = LForm_Label_Styles(I).Colour_2

                ' RGB packs red + green*256 + blue*65536 into an OLE colour, so red 255, green 0,
                ' blue 0 gives 255, which FromOle shows as pure red.
                C1.BackColor = ColorTranslator.FromOle(RGB(CInt(Temp_Colour1.xRed), CInt(Temp_Colour1.xGreen), CInt(Temp_Colour1.xBlue)))

                Text_Style.Text = LForm_Label_Styles(I).Text_Style
                Text_Height.Text = LForm_Label_Styles(I).Text_Height
                Text_Layer.Text = LForm_Label_Styles(I).LS_Layer
                If LForm_Label_Styles(I).Colour_Layer = True Then
                    lColour.Text = ("By Layer")
                Else
                    lColour.Text = ("Custom")
                End If

                ENO.Text = LForm_Label_Styles(I).Entry_NO

                ' Up to 21 entries per style; slots with an empty variable are skipped, so list
                ' rows are not aligned with Label_Entries indices.
                For J As Short = 0 To 20
                    Dim x As ListViewItem
                    If LForm_Label_Styles(I).Label_Entries(J).v_Variable = "" Then
                    Else
                        ' Column order is prefix, variable, suffix, DP, condition, factor, display
                        ' flag, red, green, blue, layer; the reads below rely on those positions.
                        x = Entry_List.Items.Add(LForm_Label_Styles(I).Label_Entries(J).v_Prefix)
                        x.SubItems.Add(LForm_Label_Styles(I).Label_Entries(J).v_Variable)
                        x.SubItems.Add(LForm_Label_Styles(I).Label_Entries(J).v_Suffix)
                        x.SubItems.Add(LForm_Label_Styles(I).Label_Entries(J).DP)
                        x.SubItems.Add(LForm_Label_Styles(I).Label_Entries(J).Condition)
                        x.SubItems.Add(LForm_Label_Styles(I).Label_Entries(J).Factor)
                        x.SubItems.Add(CStr(LForm_Label_Styles(I).Label_Entries(J).Display_Label))
                        ' CInt rounds the stored colour parts to whole numbers before they become
                        ' text.
                        x.SubItems.Add(CStr(CInt(LForm_Label_Styles(I).Label_Entries(J).cR)))
                        x.SubItems.Add(CStr(CInt(LForm_Label_Styles(I).Label_Entries(J).cG)))
                        x.SubItems.Add(CStr(CInt(LForm_Label_Styles(I).Label_Entries(J).cB)))
                        x.SubItems.Add(LForm_Label_Styles(I).Label_Entries(J).aLayer)
                    End If
                Next
            End If
        Next


        Prefix.Text = Entry_List.Items(0).Text
        Value.Text = Entry_List.Items(0).SubItems(1).Text
        Suffix.Text = Entry_List.Items(0).SubItems(2).Text
        DP.Text = Entry_List.Items(0).SubItems(3).Text
        Condition.Text = Entry_List.Items(0).SubItems(4).Text
        Factor.Text = Entry_List.Items(0).SubItems(5).Text
        ' CStr of a Boolean gives "True" or "False", so this test recovers the display flag stored
        ' in column 6.
        If Entry_List.Items(0).SubItems(6).Text = "True" Then
            DV.Checked = True
        Else
            DV.Checked = False
        End If
        COL_1R.Text = Entry_List.Items(0).SubItems(7).Text
        COL_1G.Text = Entry_List.Items(0).SubItems(8).Text
        COL_1B.Text = Entry_List.Items(0).SubItems(9).Text
        ' Rebuilds the swatch from the first entry's colour, replacing the style colour set
        ' earlier in the loop.
        C1.BackColor = ColorTranslator.FromOle(RGB(CInt(COL_1R.Text), CInt(COL_1G.Text), CInt(COL_1B.Text)))


    End Sub

    Private Sub Point_Group_List_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Point_Group_List.TextChanged

    End Sub

    Private Sub Table_List_Change()
        Dim Table_List, Tstyle_Name, Tstyle_Style, Tstyle_Title As Object
        Table_List.ListItems.Clear()
        ' Checks all 123 table style slots and up to 41 columns each, adding a row only for
        ' columns whose variable is not empty.
        For I As Short = 0 To 122
            If Tstyle_Name.Text = LForm_Table_Styles(I).Table_Name Then
                Tstyle_Style.Text = LForm_Table_Styles(I).ACAD_Style
                Tstyle_Title.Text = LForm_Table_Styles(I).Table_Title
                For c As Short = 0 To 40
                    If LForm_Table_Styles(I).COL_Entries(c).Variable = "" Then
                    Else
                        Table_List.ListItems.Add(Table_List.ListItems.Count + 1, , LForm_Table_Styles(I).COL_Entries(c).COL_Heading)
                        ' ListItems is 1-based, so Item(Count) is the row just added, and its
                        ' sub-items 1 to 5 take variable, width, suffix, DP and extra-row values.
                        Table_List.ListItems.Item(Table_List.ListItems.Count).SubItems(1) = LForm_Table_Styles(I).COL_Entries(c).Variable
                        Table_List.ListItems.Item(Table_List.ListItems.Count).SubItems(2) = LForm_Table_Styles(I).COL_Entries(c).Width
                        Table_List.ListItems.Item(Table_List.ListItems.Count).SubItems(3) = LForm_Table_Styles(I).COL_Entries(c).Suffix
                        Table_List.ListItems.Item(Table_List.ListItems.Count).SubItems(4) = LForm_Table_Styles(I).COL_Entries(c).DP
                        Table_List.ListItems.Item(Table_List.ListItems.Count).SubItems(5) = LForm_Table_Styles(I).COL_Entries(c).Extra_Row
                    End If
                Next c
            End If
        Next I
    End Sub

    Private Sub Tstyle1_Change()

    End Sub

    Private Sub UserForm_Activate()

        ' A value of "11" in aUpdate skips reloading; any other text runs Load_Output_Form and
        ' converts its return to String.
        If aUpdate.Text = "11" Then
            Exit Sub
        Else
            Dim Load_Result As String = CStr(Load_Output_Form())
        End If

    End Sub


End Class
