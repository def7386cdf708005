' Event handlers on the Outputs form that assemble table styles, pick feature lines for table
' output and start label and batch runs. Column rows are built up in Cols_List, then the save
' handler copies them into one slot of the shared LForm_Table_Styles array (slots 0 to 122) and
' calls Save_Table_Styles, Open_Table_Styles and Load_Output_Form, in that order, after the array
' is updated. A slot counts as free when its Table_Name is empty, so the delete handlers free a
' style only by blanking its name. The save handler's slot search relies on that same rule. Label
' styles in LForm_Label_Styles follow the same blank-name rule and are matched by name when labels
' are generated.
Imports AECCLAND = Autodesk.AECC.Interop.Land

Partial Class Outputs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists in TableOutput the feature lines of the site whose Name equals TBSiteList.Text that
    ''' have a surface of the same name whose description starts with "B-". TableOutput is not
    ''' cleared first, so each click adds to what is already listed.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button7.Click
        Dim LCivilApp, LDoc As Object
        Dim LDatabase As Object
        Dim LA As Integer
        Dim LObject_Name As String

        LCivilApp = ThisDrawing.application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If IsNothing(LCivilApp) Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
        Else
            LDoc = LCivilApp.ActiveDocument
            LDatabase = LDoc.Database
            Dim LSites As AECCLAND.AeccSites
            Dim LSite As AECCLAND.AeccSite
            LSites = LDoc.Sites
            Dim LSurfaces As AECCLAND.AeccSurfaces
            Dim LSurface As AECCLAND.AeccSurface
            LSurfaces = LDoc.Surfaces


            For Each LSite In LSites
                If LSite.Name = TBSiteList.Text Then
                    For LA = 0 To LSite.FeatureLines.Count - 1
                        LObject_Name = LSite.FeatureLines.Item(LA).Name
                        ' Looking up a surface by a name it does not have throws. The catch then
                        ' moves on to the next feature line through Continue For, which continues
                        ' the inner For loop.
                        Try
                            LSurface = LSurfaces.Item(LObject_Name)
                        Catch ex As Exception
                            Continue For
                        End Try
                        Dim LTemp As String
                        ' Mid takes at most the first two characters, and UCase makes the test
                        ' ignore case. For example, "b-Wall" becomes "B-" and is listed, while
                        ' "Bay" becomes "BA" and is not; a one-character description can never
                        ' match.
                        LTemp = Mid(LSurface.Description, 1, 2)
                        LTemp = UCase(LTemp)
                        If LTemp = "B-" Then
                            TableOutput.Items.Add(LObject_Name)
                        End If
                    Next

                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds one column row. The subitem order is text = variable, then 1 heading, 2 width, 3
    ''' suffix, 4 DP, 5 extra row, 6 prefix, and the save handler reads the subitems by these
    ''' indexes. The extra row value comes from the first checked radio button, or is "" when none
    ''' is checked.
    ''' </summary>
    Private Sub CommandButton23_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandButton23.Click
        Dim itmx As ListViewItem
        itmx = Cols_List.Items.Add(COL_List.Text)
        itmx.SubItems.Add(aHeading.Text)
        itmx.SubItems.Add(COL_Width.Text)
        itmx.SubItems.Add(aSuffix.Text)
        itmx.SubItems.Add(aDP.Text)
        If Extra_None.Checked = True Then
            itmx.SubItems.Add("None")
        Else
            If Extra_Total.Checked = True Then
                itmx.SubItems.Add("Total")
            Else
                If Extra_Average.Checked = True Then
                    itmx.SubItems.Add("Average")
                Else
                    itmx.SubItems.Add("")
                End If

            End If
        End If
        itmx.SubItems.Add(aPrefix.Text)
    End Sub

    ''' <summary>
    ''' Saves the style named in Table_List into a slot. By default the target is the first free
    ''' slot. If the name matches an existing list entry and the user answers Yes, the slot that
    ''' holds that name is used instead; answering No leaves everything unchanged. LSlot stays 9999
    ''' only when there is no free slot and no replacement.
    ''' </summary>
    Private Sub CommandButton27_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandButton27.Click
        Dim LX, LY As Integer
        Dim LSlot As Integer = 9999
        Dim LAnswer As String


        Try
            LX = 0
            Dim LFree_Slot As Integer
            Dim LFree_Found As Boolean
            Do
                ' Takes the first slot from 0 to 122 whose Table_Name is empty. A blank name marks
                ' a slot as free. LFree_Found stops later empty slots from replacing the first
                ' one.
                If LForm_Table_Styles(LX).Table_Name = "" And LFree_Found = False Then LFree_Slot = LX : LFree_Found = True
                LX = LX + 1
            Loop While LX <= 122
            If LFree_Found Then LSlot = LFree_Slot
            For LX = 0 To Table_List.Items.Count - 1
                If Table_List.Text = Table_List.Items.Item(LX) Then
                    LAnswer = MsgBox("Are you sure you want to replace existing style?", MsgBoxStyle.YesNo)
                    If LAnswer = vbYes Then
                        ' When several slots hold the same name, this keeps the last matching slot
                        ' from 0 to 122.
                        For LY = 0 To 122
                            If LForm_Table_Styles(LY).Table_Name = Table_List.Text Then LSlot = LY
                        Next
                    Else
                        Exit Sub
                    End If
                End If
            Next
            If LSlot = 9999 Then
                MsgBox("No free table style slot is left. Delete a style first.")
                Exit Sub
            End If
            ' The name, title and style are stored before the columns are converted. If a width or
            ' DP below is not numeric, CShort throws and the catch reports it and reloads the
            ' saved styles, so these fields are discarded.
            LForm_Table_Styles(LSlot).Table_Name = Table_List.Text
            LForm_Table_Styles(LSlot).Table_Title = Table_Title.Text
            LForm_Table_Styles(LSlot).ACAD_Style = ACAD_Styles.Text

            ' Row LX fills COL_Entries(LX), so three rows fill entries 0 to 2. CShort accepts
            ' numeric text such as "12" or "2.5", which rounds to 2.
            For LX = 0 To Cols_List.Items.Count - 1
                LForm_Table_Styles(LSlot).COL_Entries(LX).Variable = Cols_List.Items(LX).Text
                LForm_Table_Styles(LSlot).COL_Entries(LX).COL_Heading = Cols_List.Items(LX).SubItems(1).Text
                LForm_Table_Styles(LSlot).COL_Entries(LX).Width = CShort(Cols_List.Items(LX).SubItems(2).Text)
                LForm_Table_Styles(LSlot).COL_Entries(LX).Suffix = Cols_List.Items(LX).SubItems(3).Text
                LForm_Table_Styles(LSlot).COL_Entries(LX).DP = CShort(Cols_List.Items(LX).SubItems(4).Text)
                LForm_Table_Styles(LSlot).COL_Entries(LX).Extra_Row = Cols_List.Items(LX).SubItems(5).Text
                LForm_Table_Styles(LSlot).COL_Entries(LX).Prefix = Cols_List.Items(LX).SubItems(6).Text
            Next
            ' Blanks the 20 entries that follow the copied rows, so three rows clear entries 3 to
            ' 22. This removes columns left in the slot by a longer earlier style. COL_Entries
            ' must hold at least Cols_List.Items.Count + 20 entries; otherwise the indexing throws
            ' and the catch below runs.
            For LX = 1 To 20
                LForm_Table_Styles(LSlot).COL_Entries(LX - 1 + Cols_List.Items.Count).Variable = ""
                LForm_Table_Styles(LSlot).COL_Entries(LX - 1 + Cols_List.Items.Count).COL_Heading = ""
                LForm_Table_Styles(LSlot).COL_Entries(LX - 1 + Cols_List.Items.Count).Width = CShort("0")
                LForm_Table_Styles(LSlot).COL_Entries(LX - 1 + Cols_List.Items.Count).Suffix = ""
                LForm_Table_Styles(LSlot).COL_Entries(LX - 1 + Cols_List.Items.Count).DP = CShort("0")
                LForm_Table_Styles(LSlot).COL_Entries(LX - 1 + Cols_List.Items.Count).Extra_Row = ""
                LForm_Table_Styles(LSlot).COL_Entries(LX - 1 + Cols_List.Items.Count).Prefix = ""
            Next
            ' The three lists are emptied after their contents are stored. The file is then
            ' written, read back and the form reloaded, so the form shows what was saved.
            Cols_List.Items.Clear()
            Table_List.Items.Clear()
            Bay_List.Items.Clear()
            Save_Table_Styles()
            Open_Table_Styles()
            Load_Output_Form()

        Catch ex As Exception
            MsgBox("The table style could not be saved: " & ex.Message)
            Open_Table_Styles()
        End Try
    End Sub

    Private Sub CommandButton16_Click() Handles CommandButton16.Click
        On Error Resume Next

    End Sub

    ''' <summary>
    ''' For each row of Label_Output, puts the row's name into frm_Grade_Feature_Line.Temp3 and runs
    ''' the settings open, save and open steps. It then runs ACT_Grade_FL_Form, calculates volumes
    ''' against that form's Natural_Surface, and generates labels with the label style named in
    ''' subitem 1. Under On Error Resume Next, a failing step is skipped and the loop goes on.
    ''' </summary>
    Private Sub CommandButton17_Click()
        On Error Resume Next
        Dim LY As Integer
        Dim LPos As Integer
        For LX = 0 To Label_Output.Items.Count - 1
            frm_Grade_Feature_Line.Temp3.Text = Label_Output.Items(LX).Text
            Open_Settings_File()
            Save_Settings_File()
            Open_Settings_File()
            frm_Grade_Feature_Line.ACT_Grade_FL_Form()

            frm_Grade_Feature_Line.Calculate_Volumes(Label_Output.Items(LX).Text, frm_Grade_Feature_Line.Natural_Surface.Text)
            ' LPos takes the last slot whose LS_Name matches. Because LPos is declared outside the
            ' row loop, a row with no matching style reuses the previous row's slot, or 0 on the
            ' first row.
            For LY = 0 To 122
                If Label_Output.Items(LX).SubItems(1).Text = LForm_Label_Styles(LY).LS_Name Then LPos = LY
            Next

            frm_Create_Edit_Bay.Generate_Labels(Label_Output.Items(LX).Text, LPos, False, False, True)

        Next
    End Sub

    Private Sub CommandButton18_Click()

    End Sub

    Private Sub CommandButton21_Click() Handles CommandButton21.Click
        frm_Create_Edit_Bay.Show()
    End Sub

    ''' <summary>
    ''' Deletes a label style after confirmation by blanking LS_Name in the first matching slot,
    ''' which frees that slot. TFIND stops any later slot with the same name from being cleared. The
    ''' label styles are then saved and the form reloaded.
    ''' </summary>
    Private Sub CommandButton22_Click()
        Dim LX As Integer
        Dim LAnswer As String
        Dim TFIND As Boolean = True

        LAnswer = MsgBox("Are you sure you want to delete the style " & Object_List.Text & "?", MsgBoxStyle.YesNo)
        If LAnswer = vbYes Then

            For LX = 0 To 122
                If Object_List.Text = LForm_Label_Styles(LX).LS_Name And TFIND = True Then Object_List.Text = "" : LForm_Label_Styles(LX).LS_Name = "" : TFIND = False
            Next
            Save_Label_Styles()
            Load_Output_Form()
        End If
    End Sub

    Private Sub CommandButton23_Click()
        On Error Resume Next
        Cols_List.Items.Add(COL_List.Text)
        Cols_List.Items(Cols_List.Items.Count).SubItems(1).Text = aHeading.Text
        Cols_List.Items(Cols_List.Items.Count).SubItems(2).Text = COL_Width.Text
        Cols_List.Items(Cols_List.Items.Count).SubItems(3).Text = aSuffix.Text
        Cols_List.Items(Cols_List.Items.Count).SubItems(4).Text = aDP.Text
        If Extra_None.Checked = True Then Cols_List.Items(Cols_List.Items.Count).SubItems(5).Text = "None"
        If Extra_Total.Checked = True Then Cols_List.Items(Cols_List.Items.Count).SubItems(5).Text = "Total"
        If Extra_Average.Checked = True Then Cols_List.Items(Cols_List.Items.Count).SubItems(5).Text = "Average"

    End Sub

    Private Sub CommandButton24_Click() Handles CommandButton24.Click
        On Error Resume Next
    End Sub

    Private Sub CommandButton27_Click()
        Dim LX, LY As Integer
        Dim LSlot As Integer = 9999
        Dim LAnswer As String

        Dim LFree_Slot As Integer
        Dim LFree_Found As Boolean
        For LX = 0 To 122
            If LForm_Table_Styles(LX).Table_Name = "" And LFree_Found = False Then LFree_Slot = LX : LFree_Found = True
        Next
        LSlot = LFree_Slot
        For LX = 0 To Table_List.Items.Count - 1
            If Table_List.Text = Table_List.Items.Item(LX) Then
                LAnswer = MsgBox("Are you sure you want to replace existing style?", MsgBoxStyle.YesNo)
                If LAnswer = vbYes Then
                    For LY = 0 To 122
                        If LForm_Table_Styles(LY).Table_Name = Table_List.Text Then LSlot = LY
                    Next
                Else
                    Exit Sub
                End If
            End If
        Next
        LForm_Table_Styles(LSlot).Table_Name = Table_List.Text
        LForm_Table_Styles(LSlot).Table_Title = Table_Title.Text
        LForm_Table_Styles(LSlot).ACAD_Style = ACAD_Styles.Text

        For LX = 1 To Cols_List.Items.Count
            LForm_Table_Styles(LSlot).COL_Entries(LX - 1).Variable = Cols_List.Items(LX).Text
            LForm_Table_Styles(LSlot).COL_Entries(LX - 1).COL_Heading = Cols_List.Items(LX).SubItems(1).Text
            LForm_Table_Styles(LSlot).COL_Entries(LX - 1).Width = Cols_List.Items(LX).SubItems(2).Text
            LForm_Table_Styles(LSlot).COL_Entries(LX - 1).Suffix = Cols_List.Items(LX).SubItems(3).Text
            LForm_Table_Styles(LSlot).COL_Entries(LX - 1).DP = Cols_List.Items(LX).SubItems(4).Text
            LForm_Table_Styles(LSlot).COL_Entries(LX - 1).Extra_Row = Cols_List.Items(LX).SubItems(5).Text
        Next
        On Error Resume Next
        For LX = 1 To 20
            LForm_Table_Styles(LSlot).COL_Entries(LX - 1 + Cols_List.Items.Count).Variable = ""
            LForm_Table_Styles(LSlot).COL_Entries(LX - 1 + Cols_List.Items.Count).COL_Heading = ""
            LForm_Table_Styles(LSlot).COL_Entries(LX - 1 + Cols_List.Items.Count).Width = ""
            LForm_Table_Styles(LSlot).COL_Entries(LX - 1 + Cols_List.Items.Count).Suffix = ""
            LForm_Table_Styles(LSlot).COL_Entries(LX - 1 + Cols_List.Items.Count).DP = ""
            LForm_Table_Styles(LSlot).COL_Entries(LX - 1 + Cols_List.Items.Count).Extra_Row = ""
        Next
        Cols_List.Items.Clear()
        Table_List.Items.Clear()
        Bay_List.Items.Clear()
        Save_Table_Styles()
        Open_Table_Styles()
        Load_Output_Form()

    End Sub

    ''' <summary>
    ''' Deletes a table style after confirmation. Only the first slot whose Table_Name matches is
    ''' blanked, and its other fields stay until the save handler reuses the slot. Any exception is
    ''' caught and ignored, so a failure shows no message.
    ''' </summary>
    Private Sub CommandButton29_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandButton29.Click
        Try

            Dim LX As Integer
            Dim LAnswer As String
            Dim TFIND As Boolean = True

            LAnswer = MsgBox("Are you sure you want to delete the style " & Table_List.Text & "?", MsgBoxStyle.YesNo)
            If LAnswer = vbYes Then

                For LX = 0 To 122
                    If Table_List.Text = LForm_Table_Styles(LX).Table_Name And TFIND = True Then
                        Table_List.Text = "" : LForm_Table_Styles(LX).Table_Name = "" : TFIND = False
                    End If
                Next
                Save_Table_Styles()
                Load_Output_Form()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ACAD_Styles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ACAD_Styles.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' A closed modeless form is disposed, so a new Batch_Report is created before Init when the
    ''' old one can no longer be shown.
    ''' </summary>
    Private Sub CommandButton61_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandButton61.Click
        If frm_Batch_Report.IsDisposed = True Then
            frm_Batch_Report = New Batch_Report
        End If
        frm_Batch_Report.Init()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Batch_Report)
    End Sub

    ''' <summary>
    ''' Closes the batch report dialog and sets aUpdate to "11" and cINDEX to the selected grade
    ''' index before Run_Batch_Report runs. With no grade selected, cINDEX becomes "-1". Finally
    ''' resets aUpdate to "0" and the progress bar to 0 whether the run succeeds or fails.
    ''' </summary>
    Private Sub CommandButton56_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandButton56.Click

        Try
            frm_Batch_Report.Close()
            aUpdate.Text = "11"
            cINDEX.Text = aGrade_List.SelectedIndex
            frm_Create_Edit_Bay.Run_Batch_Report()
        Catch ex As Exception
            MsgBox("The batch report could not be completed: " & ex.Message)
        Finally
            aUpdate.Text = "0"
            ProgressBar1.Value = 0
        End Try

    End Sub

    Private Sub CommandButton60_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandButton60.Click
        ' The text is added as entered, so empty or repeated grades are accepted.
        Alternate_Grades_List.Items.Add(Alternate_Grade.Text)
    End Sub

    Private Sub CommandButton59_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandButton59.Click
        On Error Resume Next
        ' Removes the first item equal to the selected one; On Error Resume Next ignores any
        ' failure.
        Alternate_Grades_List.Items.Remove(Alternate_Grades_List.SelectedItem)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Apply_Table()
    End Sub

    ''' <summary>
    ''' Removes the selected rows from TableOutput. After a removal, LX is stepped back so that the
    ''' row which moved into that index is checked next.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Try

            Dim LX As Integer
            For LX = 0 To TableOutput.Items.Count - 1
                If TableOutput.Items(LX).Selected = True Then
                    ' The For limit is fixed when the loop starts, so after removals the index
                    ' runs past the end. For example, with rows A, B, C and B selected, C is
                    ' checked at index 1, then Items(2) throws and the catch ends the loop.
                    TableOutput.Items.Remove(TableOutput.Items(LX))
                    LX = LX - 1
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CommandButton49_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandButton49.Click
        Apply_Bay_Arrows()
    End Sub
End Class
