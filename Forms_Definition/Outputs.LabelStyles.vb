' Edits and stores the label styles kept in LForm_Label_Styles, which is scanned as slots 0 to
' 122, and lists site feature lines for output. Choosing a name in Object_List copies the matching
' slot into the header controls, the Entry_List rows and the row editor fields, and keeps its two
' colours in Temp_Colour1 and Temp_Colour2. CommandButton7 writes those controls and colours back
' into a slot, blanks the entries after the last row, and then saves and reloads the styles and
' the output form. The Entry_List columns 0 to 10 must keep the same order in both directions. Two
' more handlers search the active Civil 3D document for feature lines whose same-named surface has
' a description that starts with B-.
Option Strict Off
Option Explicit On

Imports Autodesk.AECC.Interop

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Goes through the feature lines of the site whose name equals Site_Name_List.Text and looks
    ''' up each one by name in the document's surface collection. A line with no surface of that
    ''' name throws in the lookup and is skipped. A line is listed only when its surface description
    ''' starts with B- in either case.
    ''' </summary>
    Private Sub CommandButton64_Click()

        Dim Site_Name_List As Object
        Dim Feature_Output_List As Object
        Dim m_aeccApp As Object
        Dim m_aeccDoc As Object
        Dim m_aeccDb As Object
        Dim aeccSites As Land.AeccSites
        Dim aeccSite As Land.AeccSite
        Dim aeccSurfaces As Land.AeccSurfaces

        ' Start Civil3D (AutoCAD)
        Dim civilApp As Autodesk.AutoCAD.Interop.AcadApplication
        Dim adoc As Autodesk.AutoCAD.Interop.AcadDocument
        civilApp = ThisDrawing.Application
        ' The Land interface object is fetched by its ProgID through the AutoCAD application. When
        ' it comes back as Nothing, only the message is shown.
        m_aeccApp = civilApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")


        If m_aeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")

        Else
            m_aeccDoc = m_aeccApp.ActiveDocument
            m_aeccDb = m_aeccDoc.Database

            aeccSites = m_aeccDoc.Sites


            aeccSurfaces = m_aeccDoc.Surfaces

            For Each aeccSite In aeccSites
                Dim Object_List_Index As Integer
                If aeccSite.Name = Site_Name_List.Text Then

                    Dim DESCRIPTIONS As String
                    For Object_List_Index = 0 To aeccSite.FeatureLines.Count - 1
                        Dim FEATURE As String
                        FEATURE = aeccSite.FeatureLines.Item(Object_List_Index).Name

                        Dim FeatureLine As Land.AeccSurface
                        Try
                            FeatureLine = aeccSurfaces.Item(FEATURE)
                        Catch ex As Exception
                            Continue For
                        End Try
                        ' Mid takes at most two characters from position 1, so "b-01" becomes "b-"
                        ' and then "B-" after UCase and is listed. A one-character description
                        ' such as "B" can never match.
                        DESCRIPTIONS = Mid(FeatureLine.Description, 1, 2)
                        DESCRIPTIONS = UCase(DESCRIPTIONS)


                        If DESCRIPTIONS = "B-" Then

                            ' Count + 1 is passed as the first argument, which is one past the
                            ' current number of items, so with 4 items listed the new one goes
                            ' fifth.
                            Feature_Output_List.ListItems.Add(Feature_Output_List.ListItems.Count + 1, , FEATURE)
                        End If
                    Next
                End If
            Next aeccSite

        End If
    End Sub

    ''' <summary>
    ''' Runs the same steps as CommandButton64_Click and fills Feature_Output_List with the same
    ''' result.
    ''' </summary>
    Private Sub CommandButton65_Click()

        Dim Site_Name_List As Object
        Dim Feature_Output_List As Object
        Dim m_aeccApp As Object
        Dim m_aeccDoc As Object
        Dim m_aeccDb As Object
        Dim aeccSites As Land.AeccSites
        Dim aeccSite As Land.AeccSite
        Dim aeccSurfaces As Land.AeccSurfaces

        ' Start Civil3D (AutoCAD)
        Dim civilApp As Autodesk.AutoCAD.Interop.AcadApplication
        Dim adoc As Autodesk.AutoCAD.Interop.AcadDocument
        civilApp = ThisDrawing.Application
        m_aeccApp = civilApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")


        If m_aeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")

        Else
            m_aeccDoc = m_aeccApp.ActiveDocument
            m_aeccDb = m_aeccDoc.Database

            aeccSites = m_aeccDoc.Sites


            aeccSurfaces = m_aeccDoc.Surfaces

            For Each aeccSite In aeccSites
                Dim Object_List_Index As Integer
                If aeccSite.Name = Site_Name_List.Text Then

                    Dim DESCRIPTIONS As String
                    For Object_List_Index = 0 To aeccSite.FeatureLines.Count - 1
                        Dim FEATURE As String
                        FEATURE = aeccSite.FeatureLines.Item(Object_List_Index).Name

                        Dim FeatureLine As Land.AeccSurface
                        Try
                            FeatureLine = aeccSurfaces.Item(FEATURE)
                        Catch ex As Exception
                            Continue For
                        End Try
                        DESCRIPTIONS = Mid(FeatureLine.Description, 1, 2)
                        DESCRIPTIONS = UCase(DESCRIPTIONS)


                        If DESCRIPTIONS = "B-" Then

                            Feature_Output_List.ListItems.Add(Feature_Output_List.ListItems.Count + 1, , FEATURE)
                        End If
                    Next
                End If
            Next aeccSite

        End If
    End Sub



    ''' <summary>
    ''' Writes the form's current style into a slot. An existing slot with the Object_List name is
    ''' reused after confirmation; otherwise the first empty slot is used. The header controls and
    ''' the Entry_List rows become that slot's fields and entries.
    ''' </summary>
    Private Sub CommandButton7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton7.Click

        Dim Local_Message As String
        Dim i As Integer
        Dim Label_Style_Index As Integer = 9999
        Dim TEMPY As Integer

        Dim EMPTY_FOUND As Boolean = False

        ' A failed CBool or CShort while copying the rows is reported, the saved styles are
        ' reloaded, and the method returns before Entry_List is cleared. The outer Catch is
        ' empty, so an index past the end of Label_Entries while blanking silently ends that
        ' loop; Entry_List is still cleared and the styles are still saved and reloaded below.
        Try

            ' The first slot whose name is empty is taken for a new style. If none of the 123
            ' slots is empty, Label_Style_Index stays 9999 and nothing is saved.
            For i = 0 To 122
                If LForm_Label_Styles(i).LS_Name = "" And EMPTY_FOUND = False Then
                    TEMPY = i
                    EMPTY_FOUND = True
                End If
            Next
            ' TEMPY keeps the first empty index only, because EMPTY_FOUND blocks later matches. If
            ' slots 3 and 7 are empty, slot 3 is chosen.
            If EMPTY_FOUND Then Label_Style_Index = TEMPY

            For i = 0 To Object_List.Items.Count - 1
                ' The prompt is shown once for each Object_List item equal to the typed text, so
                ' duplicate items ask more than once.
                If Object_List.Text = Object_List.Items(i) Then
                    ' Any answer other than Yes leaves the method before anything is saved or
                    ' cleared.
                    Local_Message = CStr(MsgBox("Are you sure you want to replace existing style?", MsgBoxStyle.YesNo))
                    If Local_Message = MsgBoxResult.Yes Then
                        ' The loop does not stop at a match, so if two slots carry the same name,
                        ' the higher index is overwritten.
                        For TEMPY = 0 To 122
                            If LForm_Label_Styles(TEMPY).LS_Name = Object_List.Text Then
                                Label_Style_Index = TEMPY
                            End If
                        Next
                    Else
                        Exit Sub
                    End If
                End If
            Next

            If Label_Style_Index = 9999 Then
                MsgBox("No free style slot is available.")
                Exit Sub
            End If

            ' The name is written from Object_List.Text, so the slot is saved under the name
            ' currently shown in Object_List.
            LForm_Label_Styles(Label_Style_Index).LS_Name = Object_List.Text
            LForm_Label_Styles(Label_Style_Index).LS_Layer = Text_Layer.Text
            LForm_Label_Styles(Label_Style_Index).Text_Style = Text_Style.Text
            LForm_Label_Styles(Label_Style_Index).Text_Height = Text_Height.Text
            LForm_Label_Styles(Label_Style_Index).Entry_NO = ENO.Text
            ' Any lColour text other than exactly "By Layer", including "Custom", stores
            ' Colour_Layer as False.
            If lColour.Text = "By Layer" Then LForm_Label_Styles(Label_Style_Index).Colour_Layer = True Else LForm_Label_Styles(Label_Style_Index).Colour_Layer = False
            ' Temp_Colour1 and Temp_Colour2 are the colours loaded by Object_List_TextChanged, so
            ' a new style reuses whatever colours were last loaded.
            LForm_Label_Styles(Label_Style_Index).Colour_1 = Temp_Colour1
            LForm_Label_Styles(Label_Style_Index).Colour_2 = Temp_Colour2
            Try
            ' Row i goes to entry i. Column 0 is the prefix and columns 1 to 10 are variable,
            ' suffix, DP, condition, factor, display flag, red, green, blue and layer.
            ' Object_List_TextChanged rebuilds rows in this same order.
            For i = 0 To Entry_List.Items.Count - 1
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i).v_Prefix = Entry_List.Items(i).Text
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i).v_Variable = Entry_List.Items(i).SubItems(1).Text
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i).v_Suffix = Entry_List.Items(i).SubItems(2).Text
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i).DP = Entry_List.Items(i).SubItems(3).Text
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i).Condition = Entry_List.Items(i).SubItems(4).Text
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i).Factor = Entry_List.Items(i).SubItems(5).Text
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i).Display_Label = CBool(Entry_List.Items(i).SubItems(6).Text)
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i).cR = CShort(Entry_List.Items(i).SubItems(7).Text)
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i).cG = CShort(Entry_List.Items(i).SubItems(8).Text)
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i).cB = CShort(Entry_List.Items(i).SubItems(9).Text)
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i).aLayer = Entry_List.Items(i).SubItems(10).Text
            Next
            Catch ex As Exception
                MsgBox(ex.Message)
                Call Open_Label_Styles()
                Exit Sub
            End Try

            For i = 1 To 20
                ' Entries from Count up to Count + 19 are cleared, so a shorter style leaves no
                ' stale rows from the slot's earlier contents. For example, 3 rows blanks entries
                ' 3 to 22.
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i - 1 + Entry_List.Items.Count).v_Prefix = ""
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i - 1 + Entry_List.Items.Count).v_Variable = ""
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i - 1 + Entry_List.Items.Count).v_Suffix = ""
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i - 1 + Entry_List.Items.Count).DP = ""
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i - 1 + Entry_List.Items.Count).Condition = ""
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i - 1 + Entry_List.Items.Count).Factor = ""
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i - 1 + Entry_List.Items.Count).Display_Label = False
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i - 1 + Entry_List.Items.Count).cR = CShort("0")
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i - 1 + Entry_List.Items.Count).cG = CShort("0")
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i - 1 + Entry_List.Items.Count).cB = CShort("0")
                LForm_Label_Styles(Label_Style_Index).Label_Entries(i - 1 + Entry_List.Items.Count).aLayer = ""
            Next

        Catch ex As Exception
        End Try

        ' The grid is emptied before the reload, whatever happened in the Try.
        Entry_List.Items.Clear()


        ' Saving comes before reopening, so the reload follows the save just made.
        Call Save_Label_Styles()
        Call Open_Label_Styles()

        ' Errors from rebuilding the output form are ignored, and the style stays saved.
        Try
            Load_Output_Form()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub CommandButton9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton9.Click

        On Error Resume Next
        ' With no row selected, SelectedItems(0) raises an error and On Error Resume Next turns
        ' the click into a no-op. Only the first selected row is removed.
        Entry_List.Items.Remove(Entry_List.SelectedItems(0))


    End Sub

    Private Sub Entry_List_BeforeLabelEdit(ByRef Cancel As Integer)

    End Sub

    Private Sub Entry_List_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        On Error Resume Next
        ' RGB puts red in the low byte, which is the layout FromOle reads, so 255, 0, 0 gives pure
        ' red. Non-numeric text raises an error that is skipped, and the swatch keeps its old
        ' colour.
        C1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(CInt(COL_1R.Text), CInt(COL_1G.Text), CInt(COL_1B.Text)))

    End Sub

    Private Sub Entry_List_ColumnClick(ByVal ColumnHeader As System.Windows.Forms.ColumnHeader)
    End Sub

    Private Sub Entry_List_ItemClick(ByVal Item As System.Windows.Forms.ListViewItem)

        On Error Resume Next
        ' Repaints the swatch from the editor colour fields, the same way as Entry_List_Click.
        C1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(CInt(COL_1R.Text), CInt(COL_1G.Text), CInt(COL_1B.Text)))

    End Sub

    Private Sub Entry_List_KeyDown(ByRef KeyCode As Integer, ByVal Shift As Integer)

    End Sub

    Private Sub Label_Output_BeforeLabelEdit(ByRef Cancel As Integer)

    End Sub

    Private Sub MultiPage1_Change()

    End Sub

    Private Sub MultiPage1_Click(ByVal Index As Integer)


        ' Both lists are hidden and then shown again, so they end up visible whichever page was
        ' clicked.
        Label_Output.Visible = False
        Entry_List.Visible = False

        Dim Page1 As Object
        Dim Page2 As Object
        Dim Page3 As Object
        Dim Page4 As Object

        Page4.Visible = False
        Page3.Visible = False
        Page2.Visible = False
        Page1.Visible = False

        Label_Output.Visible = True
        Entry_List.Visible = True

        Page4.Visible = True
        Page3.Visible = True
        Page2.Visible = True
        Page1.Visible = True
    End Sub

    Private Sub MultiPage3_Change()

        Dim Page6_List As Object
        Dim MultiPage3 As Object
        Dim Page7_List As Object

        If MultiPage3.SelectedItem.Name = "Page7" Then
            Page7_List.Visible = True
            Page7_List.Visible = False
            Page7_List.Visible = True

        End If

        If MultiPage3.SelectedItem.Name = "Page6" Then
            Page6_List.Visible = True
            Page6_List.Visible = False
            Page6_List.Visible = True
        End If

    End Sub

    Private Sub MultiPage2_Change()

        Dim MultiPage2 As Object

        ' Selecting the page named Page7 hides and reshows Entry_List, and selecting Page6 does
        ' the same for Label_Output. Each ends up visible.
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

        Dim MultiPage4 As Object
        Dim Row_View As Object

        ' On Page7, Row_View is switched off and on again and ends up visible.
        If MultiPage4.SelectedItem.Name = "Page7" Then
            Row_View.Visible = True
            Row_View.Visible = False
            Row_View.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the editor from the slot named in Object_List. On Error Resume Next means any
    ''' failing step is skipped and the remaining steps still run.
    ''' </summary>
    Private Sub Object_List_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Object_List.TextChanged

        On Error Resume Next
        Dim i As Integer
        Dim j As Integer
        ' The grid is cleared first, so a name that matches no slot leaves it empty.
        Entry_List.Items.Clear()

        For i = 0 To 122

            ' The empty-name guard stops blank text from matching every unused slot. If two slots
            ' share the name, the rows of both are appended and the later slot's header values
            ' stay.
            If Object_List.Text = LForm_Label_Styles(i).LS_Name And Object_List.Text <> "" Then
                Temp_Colour1 = LForm_Label_Styles(i).Colour_1
                Temp_Colour2 = LForm_Label_Styles(i).Colour_2
                C1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(CInt(Temp_Colour1.xRed), CInt(Temp_Colour1.xGreen), CInt(Temp_Colour1.xBlue)))

                Text_Style.Text = LForm_Label_Styles(i).Text_Style
                Text_Height.Text = LForm_Label_Styles(i).Text_Height
                Text_Layer.Text = LForm_Label_Styles(i).LS_Layer
                If LForm_Label_Styles(i).Colour_Layer = True Then lColour.Text = "By Layer" Else lColour.Text = "Custom"
                ENO.Text = LForm_Label_Styles(i).Entry_NO

                ' Entries 0 to 20 are read, and an entry with an empty variable is left out. A row
                ' saved with a blank variable column therefore disappears on the next load.
                For j = 0 To 20
                    If LForm_Label_Styles(i).Label_Entries(j).v_Variable = "" Then
                    Else
                        Dim SelectedItem As System.Windows.Forms.ListViewItem

                        SelectedItem = Entry_List.Items.Add(LForm_Label_Styles(i).Label_Entries(j).v_Prefix)
                        SelectedItem.SubItems.Add(LForm_Label_Styles(i).Label_Entries(j).v_Variable)
                        SelectedItem.SubItems.Add(LForm_Label_Styles(i).Label_Entries(j).v_Suffix)
                        SelectedItem.SubItems.Add(LForm_Label_Styles(i).Label_Entries(j).DP)
                        SelectedItem.SubItems.Add(LForm_Label_Styles(i).Label_Entries(j).Condition)
                        SelectedItem.SubItems.Add(LForm_Label_Styles(i).Label_Entries(j).Factor)
                        SelectedItem.SubItems.Add(CStr(LForm_Label_Styles(i).Label_Entries(j).Display_Label))
                        SelectedItem.SubItems.Add(CStr(LForm_Label_Styles(i).Label_Entries(j).cR))
                        SelectedItem.SubItems.Add(CStr(LForm_Label_Styles(i).Label_Entries(j).cG))
                        SelectedItem.SubItems.Add(CStr(LForm_Label_Styles(i).Label_Entries(j).cB))
                        SelectedItem.SubItems.Add(LForm_Label_Styles(i).Label_Entries(j).aLayer)
                    End If
                Next
            End If
        Next


        ' The editor fields show the first row. If no rows were loaded, each of these reads fails
        ' and is skipped, and the fields keep their earlier values.
        Prefix.Text = Entry_List.Items(0).Text
        Value.Text = Entry_List.Items(0).SubItems(1).Text
        Suffix.Text = Entry_List.Items(0).SubItems(2).Text
        DP.Text = Entry_List.Items(0).SubItems(3).Text
        Condition.Text = Entry_List.Items(0).SubItems(4).Text
        Factor.Text = Entry_List.Items(0).SubItems(5).Text

        If Entry_List.Items(0).SubItems(6).Text = "True" Then DV.Checked = True Else DV.Checked = False
        COL_1R.Text = Entry_List.Items(0).SubItems(7).Text
        COL_1G.Text = Entry_List.Items(0).SubItems(8).Text
        COL_1B.Text = Entry_List.Items(0).SubItems(9).Text

        C1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(CInt(COL_1R.Text), CInt(COL_1G.Text), CInt(COL_1B.Text)))

    End Sub

    Private Sub Point_Group_List_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Point_Group_List.TextChanged

    End Sub


End Class
