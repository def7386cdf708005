' Manages the bay arrow, bay list and table column parts of the Outputs form. Buttons build and
' reorder ListView rows, and TextChanged handlers refill those rows from the shared arrays
' LForm_Table_Styles, LForm_Bay_Arrow_Styles and aAlternate_Grades. Bay arrow styles sit in 123
' fixed slots, 0 to 122, and an empty Bay_Arrow_Name marks a free slot. CommandButton42 writes a
' slot from the form, CommandButton43 renames a slot and CommandButton44 frees one, and each then
' saves and reloads the form. Attribute rows keep one column order (tag, prefix, value, suffix,
' DP) in CommandButton46, CommandButton42 and Bay_Arrows_List_TextChanged, so all three must
' change together. Bay lists can also be filled through the AECC Land COM interface, from feature
' lines whose same-named surface has a description starting with B-.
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

    ''' <summary>
    ''' Replaces BA_List with one row for each entry of BA_Bay_List, and every row takes the arrow
    ''' style now shown in Bay_Arrow_List as its second column. The list is cleared first, so
    ''' calling this again does not duplicate rows.
    ''' </summary>
    Sub Add_All_Bays_For_Arrows()
        Dim n As Integer
        Dim item As ListViewItem

        BA_List.Items.Clear()

        For n = 0 To BA_Bay_List.Items.Count - 1
            item = BA_List.Items.Add(BA_Bay_List.Items(n))
            item.SubItems.Add(Bay_Arrow_List.Text)
        Next

    End Sub

    Private Sub CommandButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton5.Click
        Call Save_Outputs_Form()
        ' Saving comes before hiding, and the form is hidden rather than closed, so the form
        ' object and its list contents survive until it is shown again.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Moves the selected Cols_List row up by swapping all seven column texts with the row above.
    ''' The ListViewItems themselves stay in place; only their texts trade places, whatever the
    ''' temporary variable names suggest.
    ''' </summary>
    Private Sub CommandButton31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton31.Click
        ' With no selection, every SelectedItems(0) read raises. With the top row selected, every
        ' access at index -1 raises. In both cases Resume Next skips those lines and the list is
        ' left as it was.
        On Error Resume Next
        Dim tName As String
        Dim tValue As String
        Dim tPrefix As String
        Dim tSuffix As String
        Dim tDP As String
        Dim tCondition As String
        Dim tFactor As String
        With Cols_List
            tName = .SelectedItems(0).Text
            tValue = .SelectedItems(0).SubItems(1).Text
            tPrefix = .SelectedItems(0).SubItems(2).Text
            tSuffix = .SelectedItems(0).SubItems(3).Text
            tDP = .SelectedItems(0).SubItems(4).Text
            tCondition = .SelectedItems(0).SubItems(5).Text
            tFactor = .SelectedItems(0).SubItems(6).Text
            ' The selected row takes the upper row's texts before the upper row receives the saved
            ' copies; doing it the other way round would lose the upper row's values.
            .Items.Item(.SelectedItems(0).Index).Text = .Items.Item(.SelectedItems(0).Index - 1).Text
            .Items.Item(.SelectedItems(0).Index).SubItems(1).Text = .Items.Item(.SelectedItems(0).Index - 1).SubItems(1).Text
            .Items.Item(.SelectedItems(0).Index).SubItems(2).Text = .Items.Item(.SelectedItems(0).Index - 1).SubItems(2).Text
            .Items.Item(.SelectedItems(0).Index).SubItems(3).Text = .Items.Item(.SelectedItems(0).Index - 1).SubItems(3).Text
            .Items.Item(.SelectedItems(0).Index).SubItems(4).Text = .Items.Item(.SelectedItems(0).Index - 1).SubItems(4).Text
            .Items.Item(.SelectedItems(0).Index).SubItems(5).Text = .Items.Item(.SelectedItems(0).Index - 1).SubItems(5).Text
            .Items.Item(.SelectedItems(0).Index).SubItems(6).Text = .Items.Item(.SelectedItems(0).Index - 1).SubItems(6).Text
            '----------------set items
            .Items.Item(.SelectedItems(0).Index - 1).Text = tName
            .Items.Item(.SelectedItems(0).Index - 1).SubItems(1).Text = tValue
            .Items.Item(.SelectedItems(0).Index - 1).SubItems(2).Text = tPrefix
            .Items.Item(.SelectedItems(0).Index - 1).SubItems(3).Text = tSuffix
            .Items.Item(.SelectedItems(0).Index - 1).SubItems(4).Text = tDP
            .Items.Item(.SelectedItems(0).Index - 1).SubItems(5).Text = tCondition
            .Items.Item(.SelectedItems(0).Index - 1).SubItems(6).Text = tFactor

            ' Selecting the upper row comes last, because until then SelectedItems(0) must still
            ' be the row being moved, and every index above is computed from it.
            .Items.Item(.SelectedItems(0).Index - 1).Selected = True
        End With
    End Sub

    ''' <summary>
    ''' Mirror of CommandButton31 that moves the selected row down one place. On the last row, every
    ''' access at index +1 raises and is skipped, so nothing changes.
    ''' </summary>
    Private Sub CommandButton30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton30.Click
        On Error Resume Next
        Dim tName As String
        Dim tValue As String
        Dim tPrefix As String
        Dim tSuffix As String
        Dim tDP As String
        Dim tCondition As String
        Dim tFactor As String

        With Cols_List
            tName = .SelectedItems(0).Text
            tValue = .SelectedItems(0).SubItems(1).Text
            tPrefix = .SelectedItems(0).SubItems(2).Text
            tSuffix = .SelectedItems(0).SubItems(3).Text
            tDP = .SelectedItems(0).SubItems(4).Text
            tCondition = .SelectedItems(0).SubItems(5).Text
            tFactor = .SelectedItems(0).SubItems(6).Text

            .Items.Item(.SelectedItems(0).Index).Text = .Items.Item(.SelectedItems(0).Index + 1).Text
            .Items.Item(.SelectedItems(0).Index).SubItems(1).Text = .Items.Item(.SelectedItems(0).Index + 1).SubItems(1).Text
            .Items.Item(.SelectedItems(0).Index).SubItems(2).Text = .Items.Item(.SelectedItems(0).Index + 1).SubItems(2).Text
            .Items.Item(.SelectedItems(0).Index).SubItems(3).Text = .Items.Item(.SelectedItems(0).Index + 1).SubItems(3).Text
            .Items.Item(.SelectedItems(0).Index).SubItems(4).Text = .Items.Item(.SelectedItems(0).Index + 1).SubItems(4).Text
            .Items.Item(.SelectedItems(0).Index).SubItems(5).Text = .Items.Item(.SelectedItems(0).Index + 1).SubItems(5).Text
            .Items.Item(.SelectedItems(0).Index).SubItems(6).Text = .Items.Item(.SelectedItems(0).Index + 1).SubItems(6).Text
            '----------------set items
            .Items.Item(.SelectedItems(0).Index + 1).Text = tName
            .Items.Item(.SelectedItems(0).Index + 1).SubItems(1).Text = tValue
            .Items.Item(.SelectedItems(0).Index + 1).SubItems(2).Text = tPrefix
            .Items.Item(.SelectedItems(0).Index + 1).SubItems(3).Text = tSuffix
            .Items.Item(.SelectedItems(0).Index + 1).SubItems(4).Text = tDP
            .Items.Item(.SelectedItems(0).Index + 1).SubItems(5).Text = tCondition
            .Items.Item(.SelectedItems(0).Index + 1).SubItems(6).Text = tFactor

            ' These must stay last, because they change the selection that every earlier line reads.
            ' They leave the moved entry alone selected, so repeated clicks keep moving it down.
            .Items.Item(.SelectedItems(0).Index + 1).Selected = True
            .Items.Item(.SelectedItems(1).Index - 1).Selected = False
        End With
    End Sub

    Private Sub Table_List_TextChanged(sender As Object, e As EventArgs) Handles Table_List.TextChanged
        Dim n As Short
        Dim Item As ListViewItem

        Dim m As Short
        Dim Found As Boolean

        ' Clearing first means each change of table name shows only that table's columns.
        Cols_List.Items.Clear()

        ' Fills Cols_List in the same order as the SelectedIndexChanged handler and the Cols_List
        ' columns: Variable, heading, width, suffix, DP, extra row, prefix.
        For n = 0 To 122
            ' All 123 slots are checked. If two styles share a name, both add their columns, and
            ' the later slot's style and title are the ones left shown.
            If Table_List.Text = LForm_Table_Styles(n).Table_Name Then
                ACAD_Styles.Text = LForm_Table_Styles(n).ACAD_Style
                Table_Title.Text = LForm_Table_Styles(n).Table_Title

                For m = 0 To 40
                    ' Only entries 0 to 40 are read. An empty Variable marks an unused column slot
                    ' and is skipped, so gaps in the array close up in the list.
                    If LForm_Table_Styles(n).COL_Entries(m).Variable = "" Then
                    Else
                        Item = Cols_List.Items.Add(LForm_Table_Styles(n).COL_Entries(m).Variable)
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

    Private Sub CommandButton48_Click(sender As Object, e As EventArgs) Handles CommandButton48.Click
        On Error Resume Next
        ' With no selection, SelectedItems(0) raises and Resume Next turns the click into nothing.
        BA_List.Items.Remove(BA_List.SelectedItems(0))
    End Sub

    ''' <summary>
    ''' Adds the bay named in BA_Bay_List with the current arrow style, unless a BA_List row already
    ''' has that name as its first column. added starts True and any match clears it.
    ''' </summary>
    Private Sub CommandButton47_Click(sender As Object, e As EventArgs) Handles CommandButton47.Click
        Dim n As Short
        Dim added As Boolean = True
        Dim item As ListViewItem
        For n = 0 To BA_List.Items.Count - 1
            If BA_Bay_List.Text = BA_List.Items.Item(n).Text Then added = False
        Next
        If added = True Then
            item = BA_List.Items.Add(BA_Bay_List.Text)
            item.SubItems.Add(Bay_Arrow_List.Text)
        End If
    End Sub

    ''' <summary>
    ''' Adds an attribute row unless a row with the same tag is already listed. The sub-items go in
    ''' the order prefix, variable, suffix, DP, which is how CommandButton42 reads them back as
    ''' SubItems(1) to (4).
    ''' </summary>
    Private Sub CommandButton46_Click(sender As Object, e As EventArgs) Handles CommandButton46.Click
        Dim n As Short
        Dim added As Boolean = False
        Dim item As ListViewItem
        For n = 0 To Attribute_List.Items.Count - 1
            If aAttributes.Text = Attribute_List.Items.Item(n).Text Then added = True
        Next
        If added = False Then
            item = Attribute_List.Items.Add(aAttributes.Text)
            item.SubItems.Add(aaPrefix.Text)
            item.SubItems.Add(aVariables.Text)
            item.SubItems.Add(aaSuffix.Text)
            item.SubItems.Add(aaDP.Text)
        End If
    End Sub

    ''' <summary>
    ''' Lists the attribute definition tags of the block named in Block_List, read through the
    ''' drawing's COM block table.
    ''' </summary>
    Private Sub Block_List_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Block_List.SelectedIndexChanged
        Dim n As Short
        Dim Bk As AcadBlock
        Dim Atr As AcadAttribute
        Dim Blocks As AcadBlocks
        Dim TryTest As Boolean = True

        aAttributes.Items.Clear()

        Blocks = ThisDrawing.Blocks
        ' Blocks.Item raises for a name the drawing does not hold. The flag then skips the scan,
        ' and the tag list stays empty.
        Try
            Bk = Blocks.Item(Block_List.Text)
        Catch ex As Exception
            TryTest = False
        End Try

        If TryTest = True Then
            For n = 0 To Bk.Count - 1
                ' Only entities whose ObjectName is AcDbAttributeDefinition are cast. Setting Text
                ' on each match leaves the last tag found as the one shown.
                If Bk.Item(n).ObjectName = "AcDbAttributeDefinition" Then
                    Atr = Bk.Item(n)
                    aAttributes.Items.Add(Atr.TagString)
                    aAttributes.Text = Atr.TagString
                End If
            Next
        End If
    End Sub

    Private Sub Block_List_TextChanged(sender As Object, e As EventArgs) Handles Block_List.TextChanged

    End Sub

    Private Sub aAttributes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles aAttributes.SelectedIndexChanged

    End Sub

    Private Sub Bay_Arrows_List_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Bay_Arrows_List.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same duplicate check as CommandButton47, but BR_List has a single column holding the bay
    ''' name.
    ''' </summary>
    Private Sub CommandButton54_Click(sender As Object, e As EventArgs) Handles CommandButton54.Click
        Dim n As Short
        Dim added As Boolean = True
        For n = 0 To BR_List.Items.Count - 1
            If BR_Bay_List.Text = BR_List.Items.Item(n).Text Then added = False
        Next
        If added = True Then
            BR_List.Items.Add(BR_Bay_List.Text)
        End If
    End Sub

    Private Sub aGrade_List_SelectedIndexChanged(sender As Object, e As EventArgs) Handles aGrade_List.SelectedIndexChanged
        Dim aFound As Boolean
        Dim a As Short
        Dim b As Short

        ' While aUpdate holds "11", the handler returns at once and Alternate_Grades_List keeps
        ' its current items.
        If aUpdate.Text = "11" Then
            Exit Sub
        End If

        aFound = False

        Alternate_Grades_List.Items.Clear()

        ' Checks the 49 entries 0 to 48 by name. The list is cleared again on every match, so if a
        ' name repeats, only the last matching entry's grades remain.
        For a = 0 To 48
            If aGrade_List.Text = aAlternate_Grades(a).aName Then

                Alternate_Grades_List.Items.Clear()

                For b = 0 To 18
                    ' Of the 19 grade slots, blank and "0" values are skipped. For slots "25",
                    ' "0", "", "30", the list shows 25 and 30.
                    If Not aAlternate_Grades(a).aGrades(b) = "" And Not aAlternate_Grades(a).aGrades(b) = "0" Then
                        Alternate_Grades_List.Items.Add(aAlternate_Grades(a).aGrades(b))
                    End If
                Next

            End If
        Next
    End Sub

    Private Sub CommandButton58_Click(sender As Object, e As EventArgs) Handles CommandButton58.Click
        On Error Resume Next
        ' As with CommandButton48, a click with no selection does nothing.
        BR_List.Items.Remove(BR_List.SelectedItems(0))
    End Sub

    Private Sub CommandButton51_Click(sender As Object, e As EventArgs) Handles CommandButton51.Click
        ' Replaces BA_List rather than extending it; see Add_All_Bays_For_Arrows.
        Add_All_Bays_For_Arrows()
    End Sub


    ''' <summary>
    ''' Replaces BR_List with every entry of BR_Bay_List, clearing first so nothing is doubled.
    ''' </summary>
    Private Sub CommandButton57_Click(sender As Object, e As EventArgs) Handles CommandButton57.Click
        Dim n As Integer

        BR_List.Items.Clear()

        For n = 0 To BR_Bay_List.Items.Count - 1
            BR_List.Items.Add(BR_Bay_List.Items(n))
        Next
    End Sub

    ''' <summary>
    ''' Appends bay feature lines of the site named in BA_Site_List to BA_List, each with the
    ''' current arrow style. The AECC Land application object is fetched by ProgID through the
    ''' AutoCAD application, and its sites and surfaces are walked through late-bound COM.
    ''' </summary>
    Private Sub CommandButton62_Click(sender As Object, e As EventArgs) Handles CommandButton62.Click
        Dim oAcadApp As AcadApplication = ThisDrawing.Application
        Dim oCivilApp As Object = oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
        Else
            Dim oCivilDoc As Object = oCivilApp.ActiveDocument
            Dim db As Object = oCivilDoc.Database

            Dim aCS As AeccSite

            Dim ACSs As AeccSites = oCivilDoc.Sites
            Dim [aS] As AeccSurface
            Dim aSs As AeccSurfaces = oCivilDoc.Surfaces

            Dim m As Int16
            Dim str As String
            Dim o2 As Object
            Dim q As Int16
            Dim Item As ListViewItem
            Dim Desc_Prefix As String

            ' Every site with the chosen name is scanned. Rows go after the existing ones with no
            ' duplicate check, so clicking twice lists each bay twice.
            For Each aCS In ACSs
                If aCS.Name = BA_Site_List.Text Then
                    For m = 0 To aCS.FeatureLines.Count - 1
                        str = aCS.FeatureLines.Item(m).Name
                        Try
                            ' A feature line is kept only when the surfaces collection has an item
                            ' of the same name. Item raises otherwise, and Continue For moves on
                            ' to the next feature line.
                            [aS] = aSs.Item(str)
                        Catch ex As Exception
                            Continue For
                        End Try
                        ' Only the first two characters, upper-cased, are tested: "b-North" gives
                        ' "B-" and is listed, while "Bay 4" gives "BA" and is not. A one-character
                        ' description can never match.
                        Desc_Prefix = Mid([aS].Description, 1, 2)
                        Desc_Prefix = UCase(Desc_Prefix)
                        If Desc_Prefix = "B-" Then
                            Item = BA_List.Items.Add(str)
                            Item.SubItems.Add(Bay_Arrow_List.Text)
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same search as CommandButton62, driven by BR_Site_List, adding only the bay names to the
    ''' one-column BR_List.
    ''' </summary>
    Private Sub CommandButton65_Click(sender As Object, e As EventArgs) Handles CommandButton65.Click
        Dim oAcadApp As AcadApplication = ThisDrawing.Application
        Dim oCivilApp As Object = oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
        Else
            Dim oCivilDoc As Object = oCivilApp.ActiveDocument
            Dim db As Object = oCivilDoc.Database

            Dim aCS As AeccSite

            Dim ACSs As AeccSites = oCivilDoc.Sites
            Dim [aS] As AeccSurface
            Dim aSs As AeccSurfaces = oCivilDoc.Surfaces

            Dim m As Int32
            Dim str As String
            Dim o2 As Object
            Dim q As Int32
            Dim Desc_Prefix As String

            For Each aCS In ACSs
                If aCS.Name = BR_Site_List.Text Then
                    For m = 0 To aCS.FeatureLines.Count - 1
                        str = aCS.FeatureLines.Item(m).Name
                        Try
                            [aS] = aSs.Item(str)
                        Catch ex As Exception
                            Continue For
                        End Try
                        Desc_Prefix = Mid([aS].Description, 1, 2)
                        Desc_Prefix = UCase(Desc_Prefix)
                        If Desc_Prefix = "B-" Then
                            BR_List.Items.Add(str)
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the form's bay arrow style into a slot of LForm_Bay_Arrow_Styles, then saves and
    ''' reloads. A new name goes to the first free slot. A name already listed in Bay_Arrows_List
    ''' asks for confirmation and then overwrites a slot holding that name.
    ''' </summary>
    Private Sub CommandButton42_Click(sender As Object, e As EventArgs) Handles CommandButton42.Click
        Dim aa As Integer
        Dim found As Boolean
        Dim found_n As Integer
        Dim replace_n As Integer = 9999

        Dim i As Integer
        Dim X As String

        Try
            ' found stops later empty slots from moving found_n, so found_n ends as the lowest
            ' slot with an empty name. If every slot is named, found_n keeps its default 0 and
            ' slot 0 is written.
            For aa = 0 To 122
                If LForm_Bay_Arrow_Styles(aa).Bay_Arrow_Name = "" And found = False Then
                    found_n = aa
                    found = True
                End If
            Next

            ' The starting value 9999 never reaches the array, because replace_n is set here
            ' before any use.
            replace_n = found_n

            For aa = 0 To Bay_Arrows_List.Items.Count - 1
                If Bay_Arrows_List.Text = Bay_Arrows_List.Items(aa) Then
                    X = MsgBox("Are you sure you want to replace existing style?", vbYesNo)
                    If X = vbYes Then
                        ' The search runs on to 122 without stopping, so if the name is in several
                        ' slots, the highest of them is overwritten.
                        For i = 0 To 122
                            If LForm_Bay_Arrow_Styles(i).Bay_Arrow_Name = Bay_Arrows_List.Text Then
                                replace_n = i
                            End If
                        Next
                    Else
                        ' Answering No returns before any slot changes.
                        Exit Sub
                    End If
                End If
            Next

            LForm_Bay_Arrow_Styles(replace_n).Bay_Arrow_Name = Bay_Arrows_List.Text
            LForm_Bay_Arrow_Styles(replace_n).aBlock = Block_List.Text
            LForm_Bay_Arrow_Styles(replace_n).aBlock2 = Block_List2.Text
            LForm_Bay_Arrow_Styles(replace_n).aBlock3 = Block_List3.Text
            LForm_Bay_Arrow_Styles(replace_n).aBlock4 = Block_List4.Text
            LForm_Bay_Arrow_Styles(replace_n).Initialize()

            ' Rows are copied in list order into entries 0 onward, reading the columns in the
            ' order CommandButton46 adds them.
            For aa = 0 To Attribute_List.Items.Count - 1
                LForm_Bay_Arrow_Styles(replace_n).Attribute_Entries(aa).aAttribute = Attribute_List.Items(aa).Text
                LForm_Bay_Arrow_Styles(replace_n).Attribute_Entries(aa).aPrefix = Attribute_List.Items(aa).SubItems(1).Text
                LForm_Bay_Arrow_Styles(replace_n).Attribute_Entries(aa).aValue = Attribute_List.Items(aa).SubItems(2).Text
                LForm_Bay_Arrow_Styles(replace_n).Attribute_Entries(aa).aSuffix = Attribute_List.Items(aa).SubItems(3).Text
                LForm_Bay_Arrow_Styles(replace_n).Attribute_Entries(aa).aDP = Attribute_List.Items(aa).SubItems(4).Text
            Next

            ' Blanks every entry after the copied rows up to index 40, so a style that had more
            ' attributes loses the extras. With 3 rows, aa runs 1 to 38 and entries 3 to 40 are
            ' cleared. With 41 rows the loop does not run; with more, entry 41 raises and the
            ' empty Catch ends the click before anything is saved.
            For aa = 1 To 40 - Attribute_List.Items.Count + 1
                LForm_Bay_Arrow_Styles(replace_n).Attribute_Entries(aa - 1 + Attribute_List.Items.Count).aAttribute = ""
                LForm_Bay_Arrow_Styles(replace_n).Attribute_Entries(aa - 1 + Attribute_List.Items.Count).aDP = 0
                LForm_Bay_Arrow_Styles(replace_n).Attribute_Entries(aa - 1 + Attribute_List.Items.Count).aPrefix = ""
                LForm_Bay_Arrow_Styles(replace_n).Attribute_Entries(aa - 1 + Attribute_List.Items.Count).aSuffix = ""
                LForm_Bay_Arrow_Styles(replace_n).Attribute_Entries(aa - 1 + Attribute_List.Items.Count).aValue = ""
            Next

            Attribute_List.Items.Clear()
            Bay_Arrows_List.Items.Clear()

            Save_Bay_Arrow_Styles()
            Open_Bay_Arrow_Styles()
            Load_Output_Form()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Frees the first slot carrying the name shown in Bay_Arrows_List by setting that name to
    ''' empty. The slot's block and attribute fields stay, and CommandButton42 later reuses the slot
    ''' as free. Nothing is saved when the answer is No.
    ''' </summary>
    Private Sub CommandButton44_Click(sender As Object, e As EventArgs) Handles CommandButton44.Click
        Dim n As Integer
        Dim carry_on As Boolean = True
        Dim X As String = MsgBox("Are you sure you want to delete the style " & Bay_Arrows_List.Text & "?", vbYesNo)
        If X = vbYes Then
            For n = 0 To 122
                If Bay_Arrows_List.Text = LForm_Bay_Arrow_Styles(n).Bay_Arrow_Name And carry_on = True Then
                    Bay_Arrows_List.Text = ""
                    LForm_Bay_Arrow_Styles(n).Bay_Arrow_Name = ""
                    carry_on = False
                End If
            Next

            Save_Bay_Arrow_Styles()
            Load_Output_Form()
        End If
    End Sub

    ''' <summary>
    ''' Renames the first slot whose name equals the combo text to the name typed, with no
    ''' confirmation, and then saves. An empty answer, as from Cancel, leaves the slot with an empty
    ''' name, so it then counts as free. With no matching slot, nothing changes, but the save and
    ''' reload still run.
    ''' </summary>
    Private Sub CommandButton43_Click(sender As Object, e As EventArgs) Handles CommandButton43.Click
        Dim n As Integer
        Dim carry_on As Boolean = True
        Dim TN As String = InputBox("Enter new name for style.")

        For n = 0 To 122
            ' Once the combo text is set to empty, the comparison would match every free slot;
            ' carry_on stops the new name from being written into all of them.
            If Bay_Arrows_List.Text = LForm_Bay_Arrow_Styles(n).Bay_Arrow_Name And carry_on = True Then
                Bay_Arrows_List.Text = ""
                LForm_Bay_Arrow_Styles(n).Bay_Arrow_Name = TN
                carry_on = False
            End If
        Next

        Save_Bay_Arrow_Styles()
        Load_Output_Form()
    End Sub

    Private Sub CommandButton45_Click(sender As Object, e As EventArgs) Handles CommandButton45.Click
        On Error Resume Next
        ' With no selection, Resume Next skips the removal.
        Attribute_List.Items.Remove(Attribute_List.SelectedItems(0))
    End Sub

    ''' <summary>
    ''' Loads the named style into the four block boxes and Attribute_List, using the same 41
    ''' entries and column order that CommandButton42 writes.
    ''' </summary>
    Private Sub Bay_Arrows_List_TextChanged(sender As Object, e As EventArgs) Handles Bay_Arrows_List.TextChanged
        Dim n As Integer
        Dim Item As ListViewItem
        Dim m As Integer

        Try
            Attribute_List.Items.Clear()

            For n = 0 To 122
                ' An empty combo text matches every free slot, including freed ones that keep
                ' their old fields, so each such slot in turn sets the blocks and adds its
                ' attribute rows.
                If Bay_Arrows_List.Text = LForm_Bay_Arrow_Styles(n).Bay_Arrow_Name Then
                    Block_List.Text = LForm_Bay_Arrow_Styles(n).aBlock
                    Block_List2.Text = LForm_Bay_Arrow_Styles(n).aBlock2
                    Block_List3.Text = LForm_Bay_Arrow_Styles(n).aBlock3
                    Block_List4.Text = LForm_Bay_Arrow_Styles(n).aBlock4

                    For m = 0 To 40
                        If LForm_Bay_Arrow_Styles(n).Attribute_Entries(m).aAttribute = "" Then
                        Else
                            Item = Attribute_List.Items.Add(LForm_Bay_Arrow_Styles(n).Attribute_Entries(m).aAttribute)
                            Item.SubItems.Add(LForm_Bay_Arrow_Styles(n).Attribute_Entries(m).aPrefix)
                            Item.SubItems.Add(LForm_Bay_Arrow_Styles(n).Attribute_Entries(m).aValue)
                            Item.SubItems.Add(LForm_Bay_Arrow_Styles(n).Attribute_Entries(m).aSuffix)
                            Item.SubItems.Add(LForm_Bay_Arrow_Styles(n).Attribute_Entries(m).aDP)
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Moves the selected TableOutput entry up by swapping texts with the one above. As in
    ''' CommandButton31, the top row or no selection makes the index accesses raise, and Resume Next
    ''' leaves the list unchanged.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        On Error Resume Next
        Dim T As String

        T = TableOutput.SelectedItems(0).Text
        TableOutput.Items.Item(TableOutput.SelectedItems(0).Index).Text = TableOutput.Items.Item(TableOutput.SelectedItems(0).Index - 1).Text
        TableOutput.Items.Item(TableOutput.SelectedItems(0).Index - 1).Text = T
        TableOutput.Items.Item(TableOutput.SelectedItems(0).Index - 1).Selected = True


    End Sub

    ''' <summary>
    ''' Down-move counterpart of Button6. It ends with the same reselect step as CommandButton30, so
    ''' repeated clicks keep moving the same entry.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        On Error Resume Next
        Dim T As String

        T = TableOutput.SelectedItems(0).Text
        TableOutput.Items.Item(TableOutput.SelectedItems(0).Index).Text = TableOutput.Items.Item(TableOutput.SelectedItems(0).Index + 1).Text
        TableOutput.Items.Item(TableOutput.SelectedItems(0).Index + 1).Text = T
        TableOutput.Items.Item(TableOutput.SelectedItems(0).Index + 1).Selected = True
        TableOutput.Items.Item(TableOutput.SelectedItems(1).Index - 1).Selected = False
    End Sub
End Class
