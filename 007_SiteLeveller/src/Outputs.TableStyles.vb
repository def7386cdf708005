' Manages the table-output side of a Civil 3D bay grading form. TableOutput is filled with bay
' names typed in TBBayList, copied from its whole list, or found in the drawing as feature lines
' of the chosen site whose same-named surface has a description starting with "B-". Rows built in
' Cols_List describe a table's columns and are written into the shared LForm_Table_Styles array of
' 123 slots, where an empty Table_Name marks a free slot. Saving, deleting and label updates then
' call Save_Table_Styles, Open_Table_Styles, Save_Label_Styles and Load_Output_Form to persist and
' refresh. Other buttons regenerate labels per bay, run the batch report and edit the alternate
' grades list.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AutoCAD.ApplicationServices.Application

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the bay named in TBBayList once, checking TableOutput for an existing item with the
    ''' same text. For example, if the list holds "B1" and "B2" and the text is "B2", aOK becomes
    ''' False and nothing is added. A new item gets the name both as its text and as its first
    ''' subitem.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        'Add single bay to list
        Dim aOK As Boolean
        Dim i As Integer
        aOK = True
        For i = 0 To TableOutput.Items.Count - 1
            If TBBayList.Text = TableOutput.Items(i).Text Then
                aOK = False
            End If
        Next
        If aOK = True Then
            With TableOutput
                Dim aITEM As ListViewItem
                aITEM = .Items.Add(TBBayList.Text)
                aITEM.SubItems.Add(TBBayList.Text)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Clears TableOutput first, so repeated calls replace the list instead of appending to it.
    ''' Unlike the single-bay add, no subitem is written, and duplicates inside TBBayList are kept.
    ''' </summary>
    Public Sub Add_All_Bays_For_Tables()
        ' Add all bays to list
        Dim i As Integer
        Dim aITEM As ListViewItem
        TableOutput.Items.Clear()
        For i = 0 To Me.TBBayList.Items.Count - 1
            aITEM = TableOutput.Items.Add(TBBayList.Items.Item(i))
        Next
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        'Add all bays 
        Add_All_Bays_For_Tables()
    End Sub

    ''' <summary>
    ''' Finds bays in the drawing through the Civil land COM interface. Only the site whose name
    ''' equals TBSiteList's text is searched. No check is made against items already in TableOutput,
    ''' so picking twice lists each bay twice.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ' Pick bays from drawing list
        Dim aAECCApp As Object
        Dim aDB As Object
        Dim aAcadDB As Object
        Dim aSite As AeccSite
        Dim aSites As AeccSites
        Dim aSurface As AeccSurface
        Dim aSurfaces As AeccSurfaces
        Dim aSURFACE_LIST As String
        Dim aITEM As ListViewItem
        Dim i As Short
        Dim j As Short
        Dim aName As String
        Dim aType As String
        Try
            ' If the COM object cannot be created, the exception is turned into Nothing so the
            ' user gets a message instead of an unhandled error.
            aAECCApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3") ' Used to work with Civil drawings in overall project.
        Catch ex As Exception
            aAECCApp = Nothing
        End Try
        If aAECCApp Is Nothing Then ' If getting the interface object fails, exit macro.
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
        Else
            aDB = aAECCApp.ActiveDocument
            aAcadDB = aDB.Database
            aSites = aDB.Sites
            aSurfaces = aDB.Surfaces
            For Each aSite In aSites
                If aSite.Name = TBSiteList.Text Then
                    For i = 0 To aSite.FeatureLines.Count - 1
                        aName = aSite.FeatureLines.Item(i).Name
                        ' A feature line with no surface of the same name is skipped.
                        Try
                            aSurface = aSurfaces.Item(aName)
                        Catch ex As Exception
                            Continue For
                        End Try
                        ' The test takes the first two characters of the surface description and
                        ' upper-cases them. A description of "b-north" gives "b-", then "B-", so
                        ' the bay is listed. An empty or one-character description never matches.
                        aType = Mid(aSurface.Description, 1, 2)
                        aType = UCase(aType)
                        If aType = "B-" Then
                            aITEM = TableOutput.Items.Add(aName)
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds one column row whose subitem order is fixed: heading 1, width 2, suffix 3, decimal
    ''' places 4, extra row 5, prefix 6. The save handler reads the row back by these same indexes,
    ''' so the two must change together. If no extra-row option is checked, subitem 5 is an empty
    ''' string.
    ''' </summary>
    Private Sub CommandButton23_Click(sender As System.Object, e As System.EventArgs) Handles CommandButton23.Click
        ' Add column to table
        Dim aITEM As ListViewItem
        aITEM = Cols_List.Items.Add(COL_List.Text)
        aITEM.SubItems.Add(aHeading.Text)
        aITEM.SubItems.Add(COL_Width.Text)
        aITEM.SubItems.Add(aSuffix.Text)
        aITEM.SubItems.Add(aDP.Text)
        If Extra_None.Checked Then
            aITEM.SubItems.Add("None")
        ElseIf Extra_Total.Checked Then
            aITEM.SubItems.Add("Total")
        ElseIf Extra_Average.Checked Then
            aITEM.SubItems.Add("Average")
        Else
            aITEM.SubItems.Add("")
        End If
        aITEM.SubItems.Add(aPrefix.Text)
    End Sub

    ''' <summary>
    ''' Chooses the style slot in two steps. First it takes the first slot with an empty name. Then,
    ''' if the typed name is already in Table_List and the user answers Yes, the last slot holding
    ''' that name replaces it. For example, with slots 0 to 4 named and slot 5 empty, aNEXT is 5; if
    ''' "Volumes" sits in slot 2 and the user confirms, aNEXT becomes 2.
    ''' </summary>
    Private Sub CommandButton27_Click(sender As System.Object, e As System.EventArgs) Handles CommandButton27.Click
        ' Save a sub table
        Dim aWrite As String
        Dim aFound As Boolean
        Dim aINDEX As Integer
        Dim aNEXT As Integer = 9999
        Dim i As Integer
        Dim aANSWER As String
        Try
            ' The scan covers indexes 0 to 122, the 123 style slots this form uses.
            For i = 0 To 122
                If LForm_Table_Styles(i).Table_Name = "" And aFound = False Then
                    aINDEX = i
                    aFound = True
                End If
            Next
            ' aNEXT keeps the 9999 marker when no empty slot exists; only a confirmed replacement
            ' can still give it a real index.
            If aFound = True Then aNEXT = aINDEX
            For i = 0 To Table_List.Items.Count - 1
                If Table_List.Text = Table_List.Items(i) Then
                    aANSWER = MsgBox("Are you sure you want to replace existing style?", MsgBoxStyle.YesNo)
                    ' MsgBox returns MsgBoxResult.Yes, value 6, for the Yes button. Any other
                    ' answer leaves the style untouched.
                    If aANSWER = 6 Then
                        For aINDEX = 0 To 122
                            If LForm_Table_Styles(aINDEX).Table_Name = Table_List.Text Then
                                aNEXT = aINDEX
                            End If
                        Next
                    Else
                        Exit Sub
                    End If
                End If
            Next
            If aNEXT = 9999 Then
                MsgBox("No free table style slot is left. Delete a style first.")
                Exit Sub
            End If
            LForm_Table_Styles(aNEXT).Table_Name = Table_List.Text
            LForm_Table_Styles(aNEXT).Table_Title = Table_Title.Text
            LForm_Table_Styles(aNEXT).ACAD_Style = ACAD_Styles.Text
            ' Columns are copied in list order, so row 0 of Cols_List becomes COL_Entries(0).
            For i = 0 To Cols_List.Items.Count - 1
                LForm_Table_Styles(aNEXT).COL_Entries(i).Variable = Cols_List.Items.Item(i).Text
                LForm_Table_Styles(aNEXT).COL_Entries(i).COL_Heading = Cols_List.Items.Item(i).SubItems(1).Text
                ' CShort throws on blank or non-numeric width or DP text. The Catch then skips the
                ' save below and reloads the saved styles, so fields already assigned are discarded.
                LForm_Table_Styles(aNEXT).COL_Entries(i).Width = CShort(Cols_List.Items.Item(i).SubItems(2).Text)
                LForm_Table_Styles(aNEXT).COL_Entries(i).Suffix = Cols_List.Items.Item(i).SubItems(3).Text
                LForm_Table_Styles(aNEXT).COL_Entries(i).DP = CShort(Cols_List.Items.Item(i).SubItems(4).Text)
                LForm_Table_Styles(aNEXT).COL_Entries(i).Extra_Row = Cols_List.Items.Item(i).SubItems(5).Text
                LForm_Table_Styles(aNEXT).COL_Entries(i).Prefix = Cols_List.Items.Item(i).SubItems(6).Text
            Next
            ' Blanks the 20 entries that follow the last written column, so columns left over from
            ' a longer earlier version of the style are cleared. For example, with 3 columns,
            ' entries 3 to 22 are reset.
            For i = 1 To 20
                LForm_Table_Styles(aNEXT).COL_Entries(i - 1 + Cols_List.Items.Count).Variable = ""
                LForm_Table_Styles(aNEXT).COL_Entries(i - 1 + Cols_List.Items.Count).COL_Heading = ""
                LForm_Table_Styles(aNEXT).COL_Entries(i - 1 + Cols_List.Items.Count).Width = CShort("0")
                LForm_Table_Styles(aNEXT).COL_Entries(i - 1 + Cols_List.Items.Count).Suffix = ""
                LForm_Table_Styles(aNEXT).COL_Entries(i - 1 + Cols_List.Items.Count).DP = CShort("0")
                LForm_Table_Styles(aNEXT).COL_Entries(i - 1 + Cols_List.Items.Count).Extra_Row = ""
                LForm_Table_Styles(aNEXT).COL_Entries(i - 1 + Cols_List.Items.Count).Prefix = ""
            Next
            ' The three lists are emptied before Load_Output_Form runs, so whatever it adds starts
            ' from empty lists.
            Cols_List.Items.Clear()
            Table_List.Items.Clear()
            Bay_List.Items.Clear()
            Call Save_Table_Styles()
            Call Open_Table_Styles()
            aWrite = Load_Output_Form()
        Catch ex As Exception
            ' No styles available
            MsgBox("The table style could not be saved: " & ex.Message)
            Call Open_Table_Styles()
        End Try
    End Sub

    Private Sub CommandButton16_Click() Handles CommandButton16.Click
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' For each row of Label_Output, puts the bay name into Temp3 on the grade form and then runs
    ''' the settings, grading and volume steps. This order matters because the bay must be set
    ''' before those calls run. Labels are then regenerated with the style named in subitem 1. On
    ''' Error Resume Next skips any failing step and moves on to the next bay.
    ''' </summary>
    Private Sub CommandButton17_Click() Handles CommandButton17.Click
        ' Update all selected labels
        Dim i As Integer
        Dim aWrite As String
        Dim aSecondStyle As Integer
        Dim aSTYLE As Integer
        On Error Resume Next
        For i = 0 To Me.Label_Output.Items.Count - 1
            Forms_Definition.frm_Grade_Feature_Line.Temp3.Text = Me.Label_Output.Items(i).Text
            aWrite = Open_Settings_File()
            aWrite = Save_Settings_File()
            aWrite = Open_Settings_File()
            aWrite = frm_Grade_Feature_Line.ACT_Grade_FL_Form()
            aWrite = Forms_Definition.frm_Grade_Feature_Line.Calculate_Volumes(Me.Label_Output.Items(i).Text, frm_Grade_Feature_Line.Natural_Surface.Text)
            ' The style lookup keeps the last matching slot. aSTYLE is declared outside the row
            ' loop, so a row whose style name matches no slot reuses the previous row's index, or
            ' 0 for the first row.
            For aSecondStyle = 0 To 122
                If Me.Label_Output.Items(i).SubItems(1).Text = LForm_Label_Styles(aSecondStyle).LS_Name Then
                    aSTYLE = aSecondStyle
                End If
            Next
            aWrite = Forms_Definition.frm_Create_Edit_Bay.Generate_Labels(Me.Label_Output.Items(i).Text, aSTYLE, False, False, True)
        Next
    End Sub

    Private Sub CommandButton18_Click()
    End Sub

    Private Sub CommandButton21_Click() Handles CommandButton21.Click
        ' Open Create_Edit_Bay form
        Forms_Definition.frm_Create_Edit_Bay.Show()
    End Sub

    ''' <summary>
    ''' After a Yes answer, blanks the name of the first label-style slot that matches Object_List.
    ''' aFound stops later duplicates from being cleared, and the empty name marks the slot as free.
    ''' For example, if slots 3 and 7 both hold "Spot", only slot 3 is cleared.
    ''' </summary>
    Private Sub CommandButton22_Click() Handles CommandButton22.Click
        ' Delete current style
        Dim aWrite As String
        Dim i As Integer
        Dim aFound As Boolean = True
        Dim aANSWER As String
        aANSWER = MsgBox("Are you sure you want to delete the style " & Me.Object_List.Text & "?", MsgBoxStyle.YesNo)
        If aANSWER = 6 Then
            For i = 0 To 122
                If Me.Object_List.Text = LForm_Label_Styles(i).LS_Name And aFound = True Then
                    Object_List.Text = ""
                    LForm_Label_Styles(i).LS_Name = ""
                    aFound = False
                End If
            Next
            Call Save_Label_Styles()
            aWrite = Load_Output_Form()
        End If
    End Sub

    Private Sub CommandButton23_Click()
        ' Add column to table
        On Error Resume Next
        Cols_List.Items.Add(COL_List.Text)
        Cols_List.Items.Item(Cols_List.Items.Count).SubItems(1).Text = aHeading.Text
        Cols_List.Items.Item(Cols_List.Items.Count).SubItems(2).Text = COL_Width.Text
        Cols_List.Items.Item(Cols_List.Items.Count).SubItems(3).Text = aSuffix.Text
        Cols_List.Items.Item(Cols_List.Items.Count).SubItems(4).Text = aDP.Text
        If Extra_None.Checked = True Then
            Cols_List.Items.Item(Cols_List.Items.Count).SubItems(5).Text = "None"
        End If
        If Extra_Total.Checked = True Then
            Cols_List.Items.Item(Cols_List.Items.Count).SubItems(5).Text = "Total"
        End If
        If Extra_Average.Checked = True Then
            Cols_List.Items.Item(Cols_List.Items.Count).SubItems(5).Text = "Average"
        End If
    End Sub

    Private Sub CommandButton24_Click() Handles CommandButton24.Click
        On Error Resume Next
    End Sub

    Private Sub CommandButton27_Click()
        ' Save a sub table
        Dim aWrite As String
        Dim aFound As Boolean
        Dim aINDEX As Integer
        Dim aNEXT As Integer = 9999
        Dim i As Integer
        Dim aANSWER As String
        For i = 0 To 122
            If LForm_Table_Styles(i).Table_Name = "" And aFound = False Then
                aINDEX = i
                aFound = True
            End If
        Next
        aNEXT = aINDEX
        For i = 0 To Table_List.Items.Count - 1
            If Table_List.Text = Table_List.Items(i) Then
                aANSWER = MsgBox("Are you sure you want to replace existing style?", MsgBoxStyle.YesNo)
                If aANSWER = "6" Then
                    For aINDEX = 0 To 122
                        If LForm_Table_Styles(aINDEX).Table_Name = Table_List.Text Then
                            aNEXT = aINDEX
                        End If
                    Next
                Else
                    Exit Sub
                End If
            End If
        Next
        LForm_Table_Styles(aNEXT).Table_Name = Table_List.Text
        LForm_Table_Styles(aNEXT).Table_Title = Table_Title.Text
        LForm_Table_Styles(aNEXT).ACAD_Style = ACAD_Styles.Text
        For i = 1 To Cols_List.Items.Count
            LForm_Table_Styles(aNEXT).COL_Entries(i - 1).Variable = Cols_List.Items.Item(i).Text
            LForm_Table_Styles(aNEXT).COL_Entries(i - 1).COL_Heading = Cols_List.Items.Item(i).SubItems(1).Text
            LForm_Table_Styles(aNEXT).COL_Entries(i - 1).Width = Cols_List.Items.Item(i).SubItems(2).Text
            LForm_Table_Styles(aNEXT).COL_Entries(i - 1).Suffix = Cols_List.Items.Item(i).SubItems(3).Text
            LForm_Table_Styles(aNEXT).COL_Entries(i - 1).DP = Cols_List.Items.Item(i).SubItems(4).Text
            LForm_Table_Styles(aNEXT).COL_Entries(i - 1).Extra_Row = Cols_List.Items.Item(i).SubItems(5).Text
        Next
        On Error Resume Next
        For i = 1 To 20
            LForm_Table_Styles(aNEXT).COL_Entries(i - 1 + Cols_List.Items.Count).Variable = ""
            LForm_Table_Styles(aNEXT).COL_Entries(i - 1 + Cols_List.Items.Count).COL_Heading = ""
            LForm_Table_Styles(aNEXT).COL_Entries(i - 1 + Cols_List.Items.Count).Width = ""
            LForm_Table_Styles(aNEXT).COL_Entries(i - 1 + Cols_List.Items.Count).Suffix = ""
            LForm_Table_Styles(aNEXT).COL_Entries(i - 1 + Cols_List.Items.Count).DP = ""
            LForm_Table_Styles(aNEXT).COL_Entries(i - 1 + Cols_List.Items.Count).Extra_Row = ""
        Next
        Cols_List.Items.Clear()
        Table_List.Items.Clear()
        Bay_List.Items.Clear()
        Call Save_Table_Styles()
        Call Open_Table_Styles()
        aWrite = Load_Output_Form()
    End Sub

    ''' <summary>
    ''' Deletes a table style the same way: only the first slot whose name matches Table_List's text
    ''' is blanked, and the styles are then saved and the form reloaded. Any exception is swallowed
    ''' without a message.
    ''' </summary>
    Private Sub CommandButton29_Click(sender As System.Object, e As System.EventArgs) Handles CommandButton29.Click
        ' Delete current sub table
        Dim aWrite As Object
        Dim i As Short
        Dim aFound As Boolean
        Dim aANSWER As String
        Try
            aFound = True
            aANSWER = MsgBox("Are you sure you want to delete the style " & Table_List.Text & "?", MsgBoxStyle.YesNo)
            If aANSWER = 6 Then
                For i = 0 To 122
                    If Table_List.Text = LForm_Table_Styles(i).Table_Name And aFound = True Then
                        Table_List.Text = ""
                        LForm_Table_Styles(i).Table_Name = ""
                        aFound = False
                    End If
                Next
                Call Save_Table_Styles()
                aWrite = Load_Output_Form()
            End If
        Catch ex As Exception
            ' No styles available
        End Try
    End Sub

    Private Sub ACAD_Styles_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ACAD_Styles.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Closing a modeless form disposes it, so a new Batch_Report is created when the old one is
    ''' disposed. Init runs on every open, and ShowModelessDialog keeps the drawing usable while the
    ''' form is shown.
    ''' </summary>
    Private Sub CommandButton61_Click(sender As System.Object, e As System.EventArgs) Handles CommandButton61.Click
        ' Show Batch Report Form
        If (frm_Batch_Report.IsDisposed) Then
            frm_Batch_Report = New Batch_Report
        End If
        frm_Batch_Report.Init()
        ShowModelessDialog(frm_Batch_Report)
    End Sub

    Private Sub CommandButton56_Click(sender As System.Object, e As System.EventArgs) Handles CommandButton56.Click

        Try
            frm_Batch_Report.Close()
            ' aUpdate and cINDEX are set before the run. aUpdate and the progress bar are reset
            ' after it, whether or not it fails.
            aUpdate.Text = "11"
            ' SelectedIndex is written as text and is -1 when no grade is selected.
            cINDEX.Text = aGrade_List.SelectedIndex
            Forms_Definition.frm_Create_Edit_Bay.Run_Batch_Report()
        Catch ex As Exception
            ' No data available
            MsgBox("The batch report could not be completed: " & ex.Message)
        Finally
            aUpdate.Text = "0"
            Me.ProgressBar1.Value = 0
        End Try

    End Sub

    ''' <summary>
    ''' The text is added as given, so duplicate or empty grades are possible.
    ''' </summary>
    Private Sub CommandButton60_Click(sender As System.Object, e As System.EventArgs) Handles CommandButton60.Click
        Alternate_Grades_List.Items.Add(Alternate_Grade.Text)
    End Sub

    Private Sub CommandButton59_Click(sender As System.Object, e As System.EventArgs) Handles CommandButton59.Click
        ' Errors from Remove, such as having no selection, are ignored.
        On Error Resume Next
        Alternate_Grades_List.Items.Remove(Alternate_Grades_List.SelectedItem)
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Call Apply_Table()
    End Sub

    ''' <summary>
    ''' Removes every selected bay. Stepping i back after a removal makes the loop check the item
    ''' that moved into position i. The upper bound is fixed when the loop starts, so once i passes
    ''' the end of the shrunken list the indexer throws and the Catch ends the loop. For example,
    ''' with A and C selected out of A, B and C, A is removed and i returns to 0, then C is removed
    ''' at i=1, and the next access at i=1 throws against a list of one item.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        'remove bays from list
        Dim i As Integer
        Try
            For i = 0 To TableOutput.Items.Count - 1
                If TableOutput.Items(i).Selected = True Then
                    TableOutput.Items.Remove(TableOutput.Items(i))
                    i = i - 1
                End If
            Next
        Catch ex As Exception
            ' No items available 
        End Try
    End Sub
    Private Sub CommandButton49_Click(sender As System.Object, e As System.EventArgs) Handles CommandButton49.Click
        Call Apply_Bay_Arrows()
    End Sub

End Class
