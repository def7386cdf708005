' Event handlers for an AutoCAD and Civil 3D output form. They copy rows of an entry list into
' edit fields, start label, table and arrow generation, and reorder TableOutput or sort it
' numerically. They also take points picked in the drawing and find which bay surface holds each
' point, either to select that bay or to compute volumes and place a label there. Drawing picks
' run inside Editor.StartUserInteraction with the form hidden. A surface counts as holding a point
' only when FindElevationAtXY returns a non-negative elevation. State is shared through the
' aProcess flag, Calculated_Point, Temp_Bay_Points_Balance and the other forms' fields.
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AutoCAD.Interop

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the clicked row of Entry_List into the edit fields: columns 0 to 5 fill prefix, value,
    ''' suffix, decimal places, condition and factor, column 6 is skipped, 7 to 9 hold the red,
    ''' green and blue parts of the colour, and 10 is the text layer.
    ''' </summary>
    Private Sub Entry_List_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Entry_List.Click
        ' With Resume Next, each statement that fails (no selected row, or a row with too few
        ' sub-items) is skipped and the later ones still run, so the fields can end up only partly
        ' updated.
        On Error Resume Next

        Prefix.Text = Entry_List.Items(Entry_List.SelectedItems.Item(0).Index).Text

        Value.Text = Entry_List.Items(Entry_List.SelectedItems.Item(0).Index).SubItems(1).Text

        Suffix.Text = Entry_List.Items(Entry_List.SelectedItems.Item(0).Index).SubItems(2).Text

        DP.Text = Entry_List.Items(Entry_List.SelectedItems.Item(0).Index).SubItems(3).Text

        Condition.Text = Entry_List.Items(Entry_List.SelectedItems.Item(0).Index).SubItems(4).Text

        Factor.Text = Entry_List.Items(Entry_List.SelectedItems.Item(0).Index).SubItems(5).Text

        COL_1R.Text = Entry_List.Items(Entry_List.SelectedItems.Item(0).Index).SubItems(7).Text

        COL_1G.Text = Entry_List.Items(Entry_List.SelectedItems.Item(0).Index).SubItems(8).Text

        COL_1B.Text = Entry_List.Items(Entry_List.SelectedItems.Item(0).Index).SubItems(9).Text

        ' RGB packs the three parts into an OLE colour value, which FromOle turns back into a
        ' Color for the swatch; for example 255, 0, 0 gives red. Non-numeric text makes CInt fail,
        ' and the swatch keeps its old colour.
        C1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(CInt(COL_1R.Text), CInt(COL_1G.Text), CInt(COL_1B.Text)))

        Entry_Text_Layer.Text = Entry_List.Items(Entry_List.SelectedItems.Item(0).Index).SubItems(10).Text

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

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        ' Fills the label, table and arrow output lists with every bay; Button10 empties these
        ' same three lists.
        Add_All_Bay_For_Labels()
        Add_All_Bays_For_Tables()
        Add_All_Bays_For_Arrows()
    End Sub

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

    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click

        ' A modeless form that was closed is disposed, so a new instance is made before it is
        ' shown again; Init_Form runs on every opening.
        If frm_FlowRate.IsDisposed Then
            frm_FlowRate = New FlowRate_Selection
        End If
        frm_FlowRate.Init_Form()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_FlowRate)
    End Sub


    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub Frame10_Enter(sender As System.Object, e As System.EventArgs) Handles Frame10.Enter

    End Sub

    ''' <summary>
    ''' Moves each selected item one place up or down by cloning it, removing the original,
    ''' reinserting the clone one index away and selecting it.
    ''' </summary>
    Private Sub MoveItemsInListView(ByRef lvwListView As System.Windows.Forms.ListView, ByVal blnMoveUp As Boolean)
        Dim intIndexMove As Integer
        Dim arrIndicesBeingMoved As List(Of Integer)
        Try
            ' The boundary index is the last item when moving down and the first when moving up.
            intIndexMove = lvwListView.Items.Count - 1
            If blnMoveUp Then
                intIndexMove = 0
            End If

            arrIndicesBeingMoved = New List(Of Integer)
            For Each lviCurrent As System.Windows.Forms.ListViewItem In lvwListView.SelectedItems
                arrIndicesBeingMoved.Add(lviCurrent.Index)
                ' If any selected item already sits at the boundary, nothing moves, so a block of
                ' selected items keeps its shape; Exit Sub inside Try still runs Finally.
                If lviCurrent.Index = intIndexMove Then
                    Exit Sub
                End If
            Next
            ' Moving down takes the highest index first, so no item is pushed into a slot whose
            ' selected occupant has not moved yet. For example, with B and C selected in A,B,C,D,
            ' taking C first gives A,B,D,C and then A,D,B,C. Moving up in ascending order gives
            ' B,A,C,D and then B,C,A,D.
            If blnMoveUp = False Then
                arrIndicesBeingMoved.Reverse()
            End If
            For Each intIndex As Integer In arrIndicesBeingMoved
                ' The clone keeps the text and sub-items of the item being removed.
                Dim lviCloned As System.Windows.Forms.ListViewItem = lvwListView.Items(intIndex).Clone
                lvwListView.Items(intIndex).Remove()
                If blnMoveUp Then
                    lvwListView.Items.Insert(intIndex - 1, lviCloned)
                Else
                    lvwListView.Items.Insert(intIndex + 1, lviCloned)
                End If

                lviCloned.Selected = True
            Next
        Catch ex As Exception
        Finally
            ' Runs whether the move finished, stopped at the boundary or threw.
            lvwListView.Focus()
        End Try
    End Sub

    Private Sub Button13_Click(sender As System.Object, e As System.EventArgs) Handles Button13.Click

        ' Button13 moves selected rows up and Button12 moves them down.
        MoveItemsInListView(TableOutput, True)
    End Sub

    Private Sub Button12_Click_1(sender As System.Object, e As System.EventArgs) Handles Button12.Click

        MoveItemsInListView(TableOutput, False)
    End Sub

    Private Sub TableOutput_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TableOutput.KeyDown


    End Sub


    Sub ListViewMoveSelUp(ByVal lv As System.Windows.Forms.ListView)

    End Sub

    ''' <summary>
    ''' While numsort is ticked, each selection change rewrites TableOutput in ascending numeric
    ''' order.
    ''' </summary>
    Private Sub TableOutput_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TableOutput.SelectedIndexChanged
        Try
            ' aProcess guards against re-entry: clearing and refilling the list raises
            ' SelectedIndexChanged again, and the flag makes those nested calls do nothing.
            If numsort.CheckState = CheckState.Checked And aProcess = 0 Then

                aProcess = 1
                Dim ar(TableOutput.Items.Count - 1) As Integer
                Try
                    Dim C As Integer

                    For C = 0 To TableOutput.Items.Count - 1
                        ' Text that is not an integer makes CInt throw before the list is cleared,
                        ' so the list stays as it was and Catch resets the flag. For example,
                        ' "12", "3", "7" become 3, 7, 12.
                        ar(C) = CInt(TableOutput.Items(C).Text)
                    Next C
                    SortArray(ar)
                    ' Items are rebuilt from the number text alone, so sub-items and the selection
                    ' do not survive.
                    TableOutput.Items.Clear()
                    For C = 0 To UBound(ar)
                        TableOutput.Items.Add(CStr(ar(C)))
                    Next C
                    aProcess = 0
                Catch ex As Exception
                    aProcess = 0
                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Asks for one point and puts in Bay_List4 the first listed bay whose surface holds that
    ''' point.
    ''' </summary>
    Private Sub Button14_Click(sender As System.Object, e As System.EventArgs) Handles Button14.Click
        Dim AeccApp As Object
        Dim AeccDoc As Object
        Dim AeccDb As Object
        Dim AeccSurface As Autodesk.AECC.Interop.Land.AeccSurface

        Dim vlabel_bayname As String

        Dim vPoint
        Dim vSurface

        Dim i As Integer
        Dim BayFound As Boolean = False


        ' Gets Civil 3D's COM application object through the ProgID.
        AeccApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If
        AeccDoc = AeccApp.ActiveDocument
        AeccDb = AeccDoc.Database
        Dim Surfaces As AeccSurfaces = AeccDoc.Surfaces()

        AeccSurface = Surfaces.Item(1)

        Dim Elev_Temp As Double

        ' The string converts to the Double -99999999, a value below zero that counts as no hit.
        Elev_Temp = "-99999999"

        Dim Editor As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Try
        ' StartUserInteraction lets the drawing take a pick while this form is up. The form is
        ' hidden for the pick, and Finally shows it again even when the pick is cancelled and
        ' throws.
        Using acLckDoc As Autodesk.AutoCAD.EditorInput.EditorUserInteraction = Editor.StartUserInteraction(Forms_Definition.frm_Outputs.Handle)

            Me.Hide()


            vPoint = ThisDrawing.Utility.GetPoint(, "Pick Point Inside Bay: ")

            ' Each list entry is used as a surface name; once BayFound is set, the remaining
            ' entries are not tested.
            For i = 0 To Bay_List4.Items.Count - 1

                AeccSurface = Surfaces.Item(Bay_List4.Items.Item(i))


                If BayFound = False Then


                    Try
                        ' A point outside a surface makes FindElevationAtXY throw, and the -1 from
                        ' Catch marks that surface as no match.
                        Elev_Temp = AeccSurface.FindElevationAtXY(vPoint(0), vPoint(1))
                    Catch ex As Exception
                        Elev_Temp = -1
                    End Try



                    ' A surface whose description is exactly "f-" is never chosen, whatever its
                    ' elevation.
                    If AeccSurface.Description = "f-" Then
                        GoTo nexty
                    End If

                    ' Only a non-negative elevation counts as a hit, so a surface below zero at
                    ' that point is passed over.
                    If Elev_Temp >= 0 Then
                        vlabel_bayname = Bay_List4.Items.Item(i)
                        BayFound = True
                    End If
nexty:
                    Elev_Temp = "-99999999"

                End If
            Next

        End Using
        Finally
            Me.Show()
        End Try

        ' When no surface holds the point, the list text stays unchanged.
        If BayFound Then



            Bay_List4.Text = vlabel_bayname


        End If

    End Sub

    ''' <summary>
    ''' Keeps asking for points until Esc. For each point inside a selected bay it computes volumes
    ''' and places a label in the style chosen in Label_Style_List2.
    ''' </summary>
    Private Sub Button15_Click(sender As System.Object, e As System.EventArgs) Handles Button15.Click
        Dim AeccApp As Object
        Dim AeccDoc As Object
        Dim AeccDb As Object
        Dim AeccSurface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim TopSoil_Suface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim Additional_Surface As Autodesk.AECC.Interop.Land.AeccSurface

        Dim i As Integer
        Dim vlabel_bayname As String

        Dim vPoint
        Dim BayFound As Boolean = False
        Dim label_Style As Integer

        Dim Elev_Temp As Double
        Dim current_Point As Integer
        Dim Label_Point As Module1.POINT

        Dim aLand_Feature_Line As AeccLandFeatureLine


        AeccApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If
        AeccDoc = AeccApp.ActiveDocument
        AeccDb = AeccDoc.Database
        Dim Surfaces As AeccSurfaces = AeccDoc.Surfaces()

        Dim Editor As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Using acLckDoc As Autodesk.AutoCAD.EditorInput.EditorUserInteraction = Editor.StartUserInteraction(Forms_Definition.frm_Outputs.Handle)

            frm_Outputs.Hide()


            ' Finds the style index by name over entries 0 to 122; the last matching entry wins,
            ' and with no match the index stays 0.
            For i = 0 To 122
                If Label_Style_List2.Text = LForm_Label_Styles(i).LS_Name Then
                    label_Style = i
                End If
            Next


            ' The loop condition is always true. The only way out is the Exit Sub taken when
            ' GetPoint throws, as it does on Esc, and leaving the Using block ends the user
            ' interaction.
            While CInt(1) >= 0


                ' The counter only numbers the prompt: 1, 2, 3 and so on.
                current_Point += 1

                Try
                    vPoint = ThisDrawing.Utility.GetPoint(, vbCrLf & "Specify point for Label " & current_Point & " (ESC to finish):")
                Catch ex As Exception
                    Exit Sub
                End Try

                Try

                    ' The bay search works as in Button14 but over Bay_SelectedList and without
                    ' the "f-" check. The first surface with a non-negative elevation wins, and
                    ' that elevation stays in Elev_Temp as the design elevation.
                    BayFound = False
                    For i = 0 To Bay_SelectedList.Items.Count - 1

                        AeccSurface = Surfaces.Item(Bay_SelectedList.Items.Item(i))

                        If Not BayFound Then

                            Try
                                Elev_Temp = AeccSurface.FindElevationAtXY(vPoint(0), vPoint(1))
                            Catch ex As Exception
                                Elev_Temp = -1
                            End Try

                            If Elev_Temp >= 0 Then
                                vlabel_bayname = Bay_SelectedList.Items.Item(i)
                                BayFound = True
                            End If
                        End If
                    Next

                Catch ex As Exception
                    ' Any failure in the search leaves Elev_Temp at -1, so this point gets no
                    ' label and the loop asks for the next one.
                    Elev_Temp = -1
                End Try

                ' A failure while placing one label is reported, and the loop keeps asking for
                ' points.
                Try
                    If Elev_Temp >= 0 Then

                        Dim i1 As Integer
                        Dim ActiveSelectionSet1 As Autodesk.AutoCAD.Interop.AcadSelectionSet = Nothing
                        Dim ent As Object
                        Dim entName As String


                        ' Gathers the feature lines matching the pattern. The one named like the
                        ' bay becomes oFeature on the grading form, and when several share that
                        ' name the last one wins.
                        ActiveSelectionSet1 = frm_Grade_Feature_Line.SetSelection("*FEATURE*")


                        For i1 = 0 To ActiveSelectionSet1.Count - 1

                            ent = ActiveSelectionSet1.Item(i1)
                            entName = ent.ObjectName

                            If entName = "AeccDbFeatureLine" Then

                                aLand_Feature_Line = ent

                                If aLand_Feature_Line.Name = vlabel_bayname Then
                                    frm_Grade_Feature_Line.oFeature = aLand_Feature_Line

                                End If
                            End If
                        Next i1

                        ' The order matters: the bay is loaded and its volumes calculated before
                        ' Calculate_Point, whose results are then read back from Calculated_Point.
                        frm_Grade_Feature_Line.Load_Bay(vlabel_bayname)

                        frm_Grade_Feature_Line.Calculate_Volumes((vlabel_bayname), (frm_Grade_Feature_Line.Natural_Surface.Text))

                        Label_Point.X = vPoint(0)
                        Label_Point.Y = vPoint(1)
                        frm_Create_Edit_Bay.Calculate_Point(Label_Point, vlabel_bayname, frm_Grade_Feature_Line.Natural_Surface.Text, Calc_Settings.DGS_X, Calc_Settings.DGS_Y, Elev_Temp, True, 0, 0)

                        Label_Point.Design_Elevation = Elev_Temp
                        Label_Point.Natural_Elevation = Calculated_Point.Natural_Elevation

                        ' Results go into slot Total_Output_Points of Temp_Bay_Points_Balance.
                        ' This loop never advances that index, so each picked point overwrites the
                        ' same slot before its label is generated.
                        Temp_Bay_Points_Balance(Total_Output_Points).X = Label_Point.X
                        Temp_Bay_Points_Balance(Total_Output_Points).Y = Label_Point.Y
                        Temp_Bay_Points_Balance(Total_Output_Points).Natural_Elevation = Label_Point.Natural_Elevation
                        Temp_Bay_Points_Balance(Total_Output_Points).Design_Elevation = Label_Point.Design_Elevation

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

                        frm_Create_Edit_Bay.Generate_Labels((vlabel_bayname), label_Style, True, False, False)

                    End If
                Catch ex As Exception
                    MsgBox("Unable to label this point: " & ex.Message)
                End Try
            End While

        End Using
    End Sub

    ''' <summary>
    ''' Sorts in place with a bubble sort: passes over neighbouring pairs repeat until a pass makes
    ''' no swap. For example, 3,1,2 becomes 1,3,2 and then 1,2,3 with two swaps, and the next pass
    ''' makes none and stops. An array of zero or one element is left as it is, and the caller sees
    ''' the changes because the same array object is used.
    ''' </summary>
    Sub SortArray(ar() As Integer)

        Dim Temp As Integer
        Dim C As Integer
        Dim Count As Integer


reindex:
        Count = 0
        For C = 1 To UBound(ar)
            If ar(C - 1) > ar(C) Then
                Temp = ar(C - 1)
                ar(C - 1) = ar(C)
                ar(C) = Temp
                Count = Count + 1
            End If
        Next
        If Count > 0 Then GoTo reindex


    End Sub

    ''' <summary>
    ''' Does the same numeric rewrite of TableOutput as the selection handler, without checking
    ''' numsort or aProcess; text that is not an integer leaves the list unchanged.
    ''' </summary>
    Sub main()

        Dim ar(TableOutput.Items.Count - 1) As Integer
        Try
            Dim C As Integer

            For C = 0 To TableOutput.Items.Count - 1
                ar(C) = CInt(TableOutput.Items(C).Text)
            Next C
            SortArray(ar)
            TableOutput.Items.Clear()
            For C = 0 To UBound(ar)
                TableOutput.Items.Add(CStr(ar(C)))
            Next C

        Catch ex As Exception

        End Try

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As System.EventArgs) Handles numsort.CheckedChanged

    End Sub

    Private Sub Frame11_Enter(sender As System.Object, e As System.EventArgs) Handles Frame11.Enter

    End Sub
End Class
