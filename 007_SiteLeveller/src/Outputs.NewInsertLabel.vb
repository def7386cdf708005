' Event handlers for the Outputs form. They load a picked label entry into its edit fields, start
' the batch label, table and arrow commands, reorder or numerically sort the TableOutput list, and
' run two AutoCAD point-pick commands. Each pick command hides the form and opens an editor user
' interaction. It then scans a bay list for the first surface whose FindElevationAtXY gives a
' non-negative elevation. Button14 only reports that bay's name; Button15 computes volumes through
' other forms, stores them in shared Calculated_Point and Temp_Bay_Points_Balance data, and
' generates a label. The numeric sort uses the shared aProcess flag so that its own Clear and Add
' calls do not re-run the sort.
Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With On Error Resume Next, a line that fails, such as when nothing is selected or a sub-item
    ''' is missing, is skipped and the next line still runs, so fields can be left partly filled.
    ''' The columns read are 0 to 5 and 7 to 10; column 6 is never copied.
    ''' </summary>
    Private Sub Entry_List_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Entry_List.Click
        On Error Resume Next
        Prefix.Text = Entry_List.Items.Item(Entry_List.SelectedItems(0).Index).Text
        Value.Text = Entry_List.Items.Item(Entry_List.SelectedItems(0).Index).SubItems(1).Text
        Suffix.Text = Entry_List.Items.Item(Entry_List.SelectedItems(0).Index).SubItems(2).Text
        DP.Text = Entry_List.Items.Item(Entry_List.SelectedItems(0).Index).SubItems(3).Text
        Condition.Text = Entry_List.Items.Item(Entry_List.SelectedItems(0).Index).SubItems(4).Text
        Factor.Text = Entry_List.Items.Item(Entry_List.SelectedItems(0).Index).SubItems(5).Text

        COL_1R.Text = Entry_List.Items.Item(Entry_List.SelectedItems(0).Index).SubItems(7).Text
        COL_1G.Text = Entry_List.Items.Item(Entry_List.SelectedItems(0).Index).SubItems(8).Text
        COL_1B.Text = Entry_List.Items.Item(Entry_List.SelectedItems(0).Index).SubItems(9).Text

        ' RGB packs the text values as R + G*256 + B*65536, the order FromOle reads, so 255, 0, 0
        ' gives 255, which is red. Non-numeric text fails the conversion and the swatch keeps its
        ' old colour.
        C1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(COL_1R.Text, COL_1G.Text, COL_1B.Text))
        Entry_Text_Layer.Text = Entry_List.Items.Item(Entry_List.SelectedItems(0).Index).SubItems(10).Text

    End Sub

    Private Sub Entry_List_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Entry_List.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Labels are applied before bay arrows.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Apply_Labels()
        Apply_Bay_Arrows()
    End Sub

    ''' <summary>
    ''' Bays are added to the label, table and arrow lists in that order.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Add_All_Bay_For_Labels()
        Add_All_Bays_For_Tables()
        Add_All_Bays_For_Arrows()
    End Sub

    ''' <summary>
    ''' Empties all three output lists so the batch commands start fresh.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Label_Output.Items.Clear()
        TableOutput.Items.Clear()
        BA_List.Items.Clear()
    End Sub

    Private Sub TabControl4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl4.SelectedIndexChanged

    End Sub

    Private Sub TabControl3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl3.SelectedIndexChanged

    End Sub

    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl2.SelectedIndexChanged

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The flow-rate form is re-created only after it has been closed and disposed; otherwise the
    ''' same instance is reused. Init_Form runs on every click before the form is shown as a
    ''' modeless AutoCAD dialog.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If (frm_FlowRate.IsDisposed) Then
            frm_FlowRate = New FlowRate_Selection()
        End If
        frm_FlowRate.Init_Form()
        Call Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_FlowRate)
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Frame10_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame10.Enter

    End Sub


    ''\Description: Moves the ListView Selected Items UP or DOWN by moving it
    ''             up/down in the Position
    ''\Parameters:  lvwListView - The ListView type to pass into the function
    ''              blnMoveUp - True, if you want to UP the selected items,
    ''                          False, if you want to move it down
    Private Sub MoveItemsInListView(ByRef lvwListView As ListView, ByVal blnMoveUp As Boolean)
        Try
            ' intTopIndex is the edge the selection cannot pass: the last index when moving down,
            ' 0 when moving up.
            Dim intTopIndex As Integer = lvwListView.Items.Count - 1
            If blnMoveUp = True Then
                intTopIndex = 0
            End If
            Dim intIndex As Integer
            Dim lstMoveIndexes As List(Of Integer) = New List(Of Integer)
            For Each lviItem As ListViewItem In lvwListView.SelectedItems
                lstMoveIndexes.Add(lviItem.Index)
                ' If any selected item already sits on that edge, the whole move is dropped, so
                ' the selected block keeps its spacing.
                If lviItem.Index = intTopIndex Then
                    Exit Sub
                End If
            Next lviItem

            'This is required, to maintain the correct order in whatever
            'direction you move
            ' for the Up Value, the order will be Lowest to Highest
            ' for the Down Value, the order will be Highest to Lowest
            If Not blnMoveUp Then
                lstMoveIndexes.Reverse()
            End If

            Dim lviTempItem As ListViewItem
            For Each intIndex In lstMoveIndexes
                ' The item is cloned and the original removed first, so the insert index applies
                ' to the shortened list. When moving down from index 2, removal leaves the old
                ' index-3 item at 2, and inserting at 3 places the clone after it. The clone is a
                ' new item, so it must be reselected.
                lviTempItem = CType(lvwListView.Items(intIndex).Clone, ListViewItem)
                lvwListView.Items(intIndex).Remove()
                If blnMoveUp Then
                    lvwListView.Items.Insert(intIndex - 1, lviTempItem)
                Else
                    lvwListView.Items.Insert(intIndex + 1, lviTempItem)
                End If
                lviTempItem.Selected = True
            Next intIndex
        Catch exErr As Exception
        Finally
            ' Errors are swallowed by the empty Catch, but focus always returns to the list so the
            ' selection stays visible.
            lvwListView.Focus()
        End Try
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        ' Moves the selected TableOutput rows up one place.
        MoveItemsInListView(TableOutput, True)
    End Sub

    Private Sub Button12_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ' Moves the selected TableOutput rows down one place.
        MoveItemsInListView(TableOutput, False)
    End Sub

    Private Sub TableOutput_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TableOutput.KeyDown

    End Sub

    Sub ListViewMoveSelUp(ByVal lv As ListView)

    End Sub

    Private Sub TableOutput_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TableOutput.SelectedIndexChanged
        Try
            ' aProcess is set to 1 before the list is rebuilt, because Clear and Add can raise
            ' this event again. The nested calls then see aProcess = 1 and skip the sort.
            If numsort.CheckState = CheckState.Checked And aProcess = 0 Then
                aProcess = 1

                ' An empty list gives a 0 To -1 array; UBound is then -1 and neither loop runs.
                Dim sIntegers(0 To TableOutput.Items.Count - 1) As Integer
                Dim i As Integer

                Try
                    For i = 0 To TableOutput.Items.Count - 1 'Put the entries in listview into sIntegers
                        ' CInt throws on non-numeric text, and the Catch resets aProcess before
                        ' Clear is reached, so the list stays as it was. Fractional text is
                        ' rounded, so "2.5" becomes 2.
                        sIntegers(i) = CInt(TableOutput.Items(i).Text)
                    Next i

                    SortArray(sIntegers)
                    TableOutput.Items.Clear()

                    For i = 0 To UBound(sIntegers)
                        ' Rows are rebuilt from their integer text alone, so any sub-items of the
                        ' original rows are not carried over.
                        TableOutput.Items.Add(sIntegers(i))
                    Next i

                    aProcess = 0
                Catch ex As Exception
                    aProcess = 0
                End Try
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        ' Finds which bay in Bay_List4 contains a picked point and shows its name in
        ' Bay_List4.Text.
        Dim AcadApp As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
        Dim bvAeccApp = AcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If bvAeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If


        Dim bvAeccDb, bvAeccDoc
        bvAeccDoc = bvAeccApp.ActiveDocument
        bvAeccDb = bvAeccDoc.Database
        Dim bvSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        bvSurfaces = bvAeccDoc.Surfaces


        Dim bvSurface As Autodesk.AECC.Interop.Land.AeccSurface
        bvSurface = bvSurfaces.Item(1)

        Dim found As Boolean = False


        Dim elev As Double = "-99999999"
        Dim ed As Autodesk.AutoCAD.EditorInput.Editor
        ed = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim euui As Autodesk.AutoCAD.EditorInput.EditorUserInteraction
        ' The user interaction lets the editor take the pick while this form is open. It is
        ' disposed in the Finally block even when the pick fails.
        euui = ed.StartUserInteraction(frm_Outputs.Handle)
        Dim Bayno_s As String
        Try
            Call Me.Hide()
            Dim vSurfPt

            ' If the pick is cancelled, GetPoint throws. The Finally still runs and shows the form
            ' again.
            vSurfPt = ThisDrawing.Utility.GetPoint(, "Pick Point Inside Bay: ")


            Dim BayNo As Short
            ' Only the first surface that yields a usable elevation is taken; once found is True,
            ' later surfaces are skipped.
            For BayNo = 0 To Bay_List4.Items.Count - 1
                bvSurface = bvSurfaces.Item(Bay_List4.Items(BayNo))


                If found = False Then

                    Try
                        ' An exception here is treated as elevation -1, so that surface counts as
                        ' not containing the point.
                        elev = bvSurface.FindElevationAtXY(vSurfPt(0), vSurfPt(1))


                    Catch ex As Exception
                        elev = -1
                    End Try

                    ' A surface whose Description is "f-" is never chosen, even when the point
                    ' lies on it.
                    If bvSurface.Description = "f-" Then
                    ElseIf elev >= 0 Then
                        Bayno_s = Bay_List4.Items(BayNo)
                        found = True
                    End If
                    ' Resets the sentinel so the next surface is judged only on its own result.
                    elev = "-99999999"
                End If
            Next BayNo

        Finally
            If Not euui Is Nothing Then
                euui.Dispose()
            End If
            Me.Show()
        End Try
        ' When no bay matched, Bay_List4 keeps its previous text.
        If found = True Then

            Bay_List4.Text = Bayno_s
        End If


    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ' Places volume labels at points picked one after another, until the pick is cancelled.
        Dim Text As String
        Dim found As Boolean = False

        Dim txlayer As String
        Dim ed As Autodesk.AutoCAD.EditorInput.Editor
        Dim euui As Autodesk.AutoCAD.EditorInput.EditorUserInteraction
        Dim ctr As Integer
        Dim LS As Short 'Label_Style
        Dim AcadApp As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
        Dim bvAeccApp = AcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If bvAeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If
        Dim bvAeccDb, bvAeccDoc
        bvAeccDoc = bvAeccApp.ActiveDocument
        bvAeccDb = bvAeccDoc.Database
        Dim bvSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        bvSurfaces = bvAeccDoc.Surfaces
        Dim i As Short

        ed = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        euui = ed.StartUserInteraction(frm_Outputs.Handle)
        Try
            Call frm_Outputs.Hide()
            ' Finds the label style index by name among entries 0 to 122. The last match wins, and
            ' LS stays 0 when no name matches.
            For i = 0 To 122
                If Label_Style_List2.Text = LForm_Label_Styles(i).LS_Name Then
                    LS = i
                End If
            Next i

            Do

                ctr = ctr + 1

                Dim Points
                Try
                    ' GetPoint throws when the user presses ESC, which ends the loop. ctr numbers
                    ' the prompts 1, 2, 3 and so on.
                    Points = ThisDrawing.Utility.GetPoint(, vbNewLine & "Specify point for Label " & ctr & " (ESC to finish):")
                Catch ex As Exception
                    Exit Do
                End Try

                Dim elev As Double

                Dim PNT As POINT

                Dim bvSurface As Autodesk.AECC.Interop.Land.AeccSurface
                Dim sName As String
                Try
                    found = False
                    ' Same first-match search as Button14, but over Bay_SelectedList and without
                    ' the "f-" description filter.
                    For i = 0 To Bay_SelectedList.Items.Count - 1
                        bvSurface = bvSurfaces.Item(Bay_SelectedList.Items(i))


                        If found = False Then

                            Try
                                elev = bvSurface.FindElevationAtXY(Points(0), Points(1))


                            Catch ex As Exception
                                elev = -1
                            End Try
                            If elev >= 0 Then
                                sName = Bay_SelectedList.Items(i)
                                found = True
                            End If
                        End If

                    Next i
                Catch ex As Exception
                    ' A failure while fetching a surface sets elev to -1, so this point is not
                    ' labelled.
                    elev = -1
                End Try



                '==================================================================================
                Try
                    ' A label is placed for any elevation that found a bay, 0 included.
                    If elev >= 0 Then
                        Dim Feature_Count As Integer
                        Dim sFeature As Object

                        Dim FL_Data As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
                        Dim oSelectionSet As Autodesk.AutoCAD.Interop.AcadSelectionSet
                        oSelectionSet = Nothing
                        ' Among the feature lines returned, the one whose Name equals the found
                        ' bay name becomes oFeature. If several match, the last one kept is used.
                        oSelectionSet = frm_Grade_Feature_Line.SetSelection("*FEATURE*")

                        For Feature_Count = 0 To oSelectionSet.Count - 1
                            sFeature = oSelectionSet.Item(Feature_Count)
                            txlayer = sFeature.ObjectName
                            If txlayer = "AeccDbFeatureLine" Then
                                FL_Data = sFeature

                                If FL_Data.Name = sName Then
                                    frm_Grade_Feature_Line.oFeature = FL_Data

                                End If
                            End If
                        Next Feature_Count
                        ' The bay is loaded and its volumes calculated before the point
                        ' calculation, which works on that bay.
                        frm_Grade_Feature_Line.Load_Bay(sName)
                        Text = frm_Grade_Feature_Line.Calculate_Volumes(sName, frm_Grade_Feature_Line.Natural_Surface.Text)

                        ' Coordinates are narrowed to Single to fit POINT.
                        PNT.X = CSng(Points(0))
                        PNT.Y = CSng(Points(1))
                        ' The surface elevation found above is passed in as the design elevation.
                        ' Results are read back from the shared Calculated_Point rather than from
                        ' the return value.
                        Text = frm_Create_Edit_Bay.Calculate_Point(PNT, sName, frm_Grade_Feature_Line.Natural_Surface.Text, Calc_Settings.DGS_X, Calc_Settings.DGS_Y, elev, True, 0, 0)

                        PNT.Design_Elevation = elev
                        PNT.Natural_Elevation = Calculated_Point.Natural_Elevation

                        ' Every point is written to the same Temp_Bay_Points_Balance slot,
                        ' Total_Output_Points, which this method does not change.
                        Temp_Bay_Points_Balance(Total_Output_Points).X = PNT.X
                        Temp_Bay_Points_Balance(Total_Output_Points).Y = PNT.Y
                        Temp_Bay_Points_Balance(Total_Output_Points).Natural_Elevation = PNT.Natural_Elevation
                        Temp_Bay_Points_Balance(Total_Output_Points).Design_Elevation = PNT.Design_Elevation
                        Temp_Bay_Points_Balance(Total_Output_Points).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation
                        Temp_Bay_Points_Balance(Total_Output_Points).Topsoil_Reinst_Volume = Calculated_Point.Topsoil_Reinst_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Topsoil_Cut_Volume = Calculated_Point.Topsoil_Cut_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Standard_Cut_Volume = Calculated_Point.Standard_Cut_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Standard_Fill_Volume = Calculated_Point.Standard_Fill_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Topsoil_inCUT_Volume = Calculated_Point.Topsoil_inCUT_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Topsoil_inFILL_Volume = Calculated_Point.Topsoil_inFILL_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Total_CUT_Volume = Calculated_Point.Total_CUT_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Total_FILL_Volume = Calculated_Point.Total_FILL_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Natural_Cut_Volume = Calculated_Point.Natural_Cut_Volume

                        ' Generates the label for the found bay using the style index LS.
                        frm_Create_Edit_Bay.Generate_Labels(sName, LS, True, False, False)


                    End If
                Catch ex As Exception
                    ' The error is reported and the loop goes on to the next pick.
                    MsgBox("Unable to label this point: " & ex.Message)
                End Try

            Loop

        Finally
            ' Unlike Button14, this handler does not show the form again after picking.
            If Not euui Is Nothing Then
                euui.Dispose()
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Bubble sort in place. The array is passed as a reference, so the caller's array ends up
    ''' sorted. Passes repeat until one makes no swap: [3,1,2] becomes [1,2,3] after two swaps in
    ''' the first pass, and the second pass makes none, so the loop stops. An empty array has UBound
    ''' -1, so one pass runs with no iterations and exits.
    ''' </summary>
    Sub SortArray(ByVal ar() As Integer)

        Dim First As Integer
        Dim Temp As Integer
        Dim swapped As Integer

        Do

            swapped = 0

            For First = 1 To UBound(ar)

                If ar(First - 1) > ar(First) Then

                    Temp = ar(First - 1)
                    ar(First - 1) = ar(First)
                    ar(First) = Temp
                    swapped = swapped + 1

                End If

            Next First

        Loop Until swapped = 0

    End Sub

    ''' <summary>
    ''' Sorts TableOutput numerically like TableOutput_SelectedIndexChanged, but without the numsort
    ''' check or the aProcess guard. A non-numeric entry leaves the list untouched, because the
    ''' exception is raised before Clear.
    ''' </summary>
    Sub main()

        ' Declare variables.
        Dim sIntegers(0 To TableOutput.Items.Count - 1) As Integer
        Dim i As Integer

        Try

            For i = 0 To TableOutput.Items.Count - 1 'Put the entries in listview into sIntegers
                sIntegers(i) = CInt(TableOutput.Items(i).Text)
            Next i

            SortArray(sIntegers)

            ' Display sorted integers.
            TableOutput.Items.Clear()

            ' Notice that the sorted array elements start counting 
            ' from zero.
            For i = 0 To UBound(sIntegers)
                TableOutput.Items.Add(sIntegers(i))
            Next i
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numsort.CheckedChanged

    End Sub

End Class
