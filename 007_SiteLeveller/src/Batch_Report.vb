' Lists per-bay grading results in a ListView called Batch_Output and lets the user pick,
' recalculate, export, save and reload them inside AutoCAD. Each row holds the bay name as its
' text, followed by subitems 1 to 13. Subitem 1 is the grade, 3 the hinge Z, 5 the bearing, 12 the
' value compared when choosing the best alternative, and 13 a tag such as "Current", "Best Fit" or
' "Added". Init fills the Bay_Select choices, and its selection handler checks matching rows. The
' batch button then drives frm_Grade_Feature_Line once for each checked row. The .lev save and
' load handlers must keep the same fixed 14-lines-per-row layout.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput

Public Class Batch_Report

    Dim objStreamreadedr As Object
    Private Sub Batch_Output_BeforeLabelEdit(ByRef Cancel As Short)


    End Sub
    Private Sub Batch_Output_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        frm_Grade_Feature_Line.CommandButton3.Enabled = False
        frm_Grade_Feature_Line.CommandButton8.Enabled = False
        frm_Grade_Feature_Line.CommandButton9.Enabled = False
        frm_Grade_Feature_Line.CommandButton10.Enabled = False
        frm_Grade_Feature_Line.CommandButton32.Enabled = False
    End Sub
    Private Sub Batch_Output_ItemCheck(ByVal Item As System.Windows.Forms.ListViewItem)
        Dim Key As String
        Dim Index As Short
        Key = Item.Text
    End Sub
    Private Sub Bay_Select_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
        Handles Bay_Select.TextChanged

        Dim Index As Short


    End Sub
    ''' <summary>
    ''' Gives the COM AcadDocument of the active drawing, which the batch handler uses to reach the
    ''' AutoCAD COM Application object.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
        End Get
    End Property

    ''' <summary>
    ''' Regrades every checked row through the shared grade form, reusing its controls as though a
    ''' user had filled them in. For each row it finds the feature line of that bay, loads the bay
    ''' and sets grade, hinge Z and bearing from subitems 1, 3 and 5. It then calculates, and saves
    ''' after each stage. Surface creation is forced on for the run, and the user's setting is
    ''' restored afterwards.
    ''' </summary>
    Private Sub CommandButton17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
        Handles CommandButton17.Click
        Dim objAcCadApp As Autodesk.AutoCAD.Interop.AcadApplication
        Dim objCivilApp As Object
        Dim objCivilDoc As Object
        Dim oDatabase As Object
        Dim objCivilSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim objCivilSurface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim oObject As Object
        Dim oFeature As Autodesk.AECC.Interop.Land.AeccLandFeatureLine

        Dim i As Short
        Dim j As Integer
        Dim oSet As Autodesk.AutoCAD.Interop.AcadSelectionSet
        Dim Dtype As String
        Dim _answer As String
        Dim Surface_State As System.Windows.Forms.CheckState = frm_Grade_Feature_Line.Create_Surface.CheckState

        objAcCadApp = ThisDrawing.Application
        'create Rx-based Civil App last
        objCivilApp = objAcCadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If objCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.") : Exit Sub
        End If

        objCivilDoc = objCivilApp.ActiveDocument

        oDatabase = objCivilDoc.Database
        objCivilSurfaces = objCivilDoc.Surfaces
        objCivilSurface = objCivilSurfaces.Item(1)

        For i = 0 To Batch_Output.Items.Count - 1
            If Batch_Output.Items.Item(i).Checked = True Then
                oSet = Nothing
                oSet = frm_Grade_Feature_Line.SetSelection("*FEATURE*")
                frm_Grade_Feature_Line.oFeature = Nothing

                ' Every object in the set is scanned. If several feature lines share the bay name,
                ' the last one in selection order wins.
                For j = 0 To oSet.Count - 1

                    oObject = oSet.Item(j)

                    Dtype = oObject.ObjectName

                    ' The wildcard selection can return other object types, so only objects whose
                    ' ObjectName is exactly AeccDbFeatureLine are cast and compared.
                    If Dtype = "AeccDbFeatureLine" Then
                        oFeature = oObject
                        ' The feature line whose name equals the bay name becomes the grade form's
                        ' target. If none matches, the row is skipped.
                        If oFeature.Name = Batch_Output.Items.Item(i).Text Then
                            frm_Grade_Feature_Line.oFeature = oFeature
                        End If
                    End If


                Next j
                If frm_Grade_Feature_Line.oFeature Is Nothing Then
                    MsgBox("No feature line found for bay " & Batch_Output.Items.Item(i).Text & ".")
                    Continue For
                End If

                frm_Grade_Feature_Line.Load_Bay(Batch_Output.Items.Item(i).Text)

                ' A value of 1 is CheckState.Checked, so each bay's calculation builds a surface
                ' whatever the user had chosen.
                frm_Grade_Feature_Line.Create_Surface.CheckState = 1

                Me.Text = "Calculating " & Batch_Output.Items.Item(i).Text & "..."

                frm_Grade_Feature_Line.Design_Surface.Text = frm_Grade_Feature_Line.Temp3.Text

                frm_Grade_Feature_Line.a_Grade.Text = Batch_Output.Items.Item(i).SubItems(1).Text

                frm_Grade_Feature_Line.Hinge_Point_Z.Text = Batch_Output.Items.Item(i).SubItems(3).Text

                ' The form is saved after the grade and hinge are set, again after the bearing is
                ' applied, and finally after the calculation. The returned strings are kept in
                ' _answer but never inspected.
                _answer = frm_Grade_Feature_Line.Save_Grade_Form()

                frm_Grade_Feature_Line.Bearing.Text = Batch_Output.Items.Item(i).SubItems(5).Text

                frm_Grade_Feature_Line.aSet_Bearing()

                _answer = frm_Grade_Feature_Line.Save_Grade_Form()

                frm_Grade_Feature_Line.L1.Checked = True
                frm_Grade_Feature_Line.L2.Checked = True

                frm_Grade_Feature_Line.Calc_Button()

                _answer = frm_Grade_Feature_Line.Save_Grade_Form()
            End If
        Next i

        frm_Grade_Feature_Line.Create_Surface.CheckState = Surface_State
        Me.Text = "Batch Report"

    End Sub
    ''' <summary>
    ''' Exports every row, checked or not, as '*'-delimited text. A header row is written only when
    ''' L2 is checked.
    ''' </summary>
    Private Sub CommandButton18_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
        Handles CommandButton18.Click

        Dim file As String
        Dim data As String
        Dim i As Short
        Dim objstreamwriter As IO.StreamWriter
        Try
            SaveFileDialog1.Filter = "TXT Files (.txt)|"
            SaveFileDialog1.FilterIndex = 3
            SaveFileDialog1.DefaultExt = "TXT"
            If SaveFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            file = SaveFileDialog1.FileName
            objstreamwriter = New IO.StreamWriter(file)

            ' The header's 13 names map to the row text, then subitems 1 to 11, then 13. Subitem
            ' 12 is never exported.
            If L2.Checked = True Then
                data = ""
                data = "Bay Name" & "*" & "Grade%" & "*" & "Slope 1:?" & "*" & "Max Z" & "*" & "Min Z" & "*" & "Bearing" & "*" & "Total Cut" & "*" & "Total Fill" & "*" & "Cut/Ha" & "*" & "Topsoil Removed" & "*" & "Topsoil Reinstated" & "*" & "Haulage" & "*" & "Notes"
                objstreamwriter.WriteLine(data)
            End If

            For i = 0 To Batch_Output.Items.Count - 1

                data = ""
                ' Each data line ends with a trailing '*', which the header does not. For example,
                ' a bay "B1" with grade "2" gives a line starting "B1*2*" and ending "*<tag>*".
                data = Batch_Output.Items.Item(i).Text & "*" & Batch_Output.Items.Item(i).SubItems(1).Text & "*" & Batch_Output.Items.Item(i).SubItems(2).Text & "*" & Batch_Output.Items.Item(i).SubItems(3).Text & "*" & Batch_Output.Items.Item(i).SubItems(4).Text _
                & "*" & Batch_Output.Items.Item(i).SubItems(5).Text & "*" & Batch_Output.Items.Item(i).SubItems(6).Text & "*" _
                & Batch_Output.Items.Item(i).SubItems(7).Text & "*" & Batch_Output.Items.Item(i).SubItems(8).Text & "*" _
                & Batch_Output.Items.Item(i).SubItems(9).Text & "*" & Batch_Output.Items.Item(i).SubItems(10).Text & "*" & Batch_Output.Items.Item(i).SubItems(11).Text & "*" & Batch_Output.Items.Item(i).SubItems(13).Text & "*"

                objstreamwriter.WriteLine(data)


            Next i
            objstreamwriter.Close()
            MsgBox("File saved. Items are delimited by '*'.", MsgBoxStyle.Information)

        Catch ex As Exception
            ' The writer may still be Nothing if the dialog or constructor failed, so the close is
            ' wrapped in its own Try and any error from it is discarded.
            MsgBox("Error saving file.", MsgBoxStyle.Critical)
            Try
                objstreamwriter.Close()
            Catch ex2 As Exception
            End Try
        End Try

    End Sub
    ''' <summary>
    ''' Clears the bay choices so a later Init call can refill them without duplicates, then hides
    ''' the form instead of disposing it.
    ''' </summary>
    Private Sub CommandButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
        Handles CommandButton5.Click
        Bay_Select.Items.Clear()
        Bay_Select.Text = ""
        Me.Hide()
    End Sub
    Private Sub UserForm_Activate()


    End Sub

    ''' <summary>
    ''' Checks one row per run of equal bay names, picking the lowest subitem 12 value, e.g. costs
    ''' 5, 3, 3 for one bay leave the last 3 checked, since ties go to the later row. Rows of one
    ''' bay must be adjacent, or a later run is treated as a new bay. Rows tagged "Best Fit" or
    ''' "Current" are never picked.
    ''' </summary>
    Public Function Select_Best_Alt()
        Dim alpha As Boolean
        Dim lowest As Double
        Dim bestbay As String
        Dim next_cost As Double
        Dim last_bay As Short
        bestbay = ""
        ' A value of -1 means no row has been picked yet, so the first eligible row always takes
        ' the ElseIf branch.
        last_bay = -1

        Dim i As Short

        For i = 0 To Batch_Output.Items.Count - 1 Step 1

            alpha = True

            ' Tagged rows are skipped but do not reset bestbay. For example, with rows A(5), A
            ' "Current" and A(3), the run for A continues across the tagged row and A(3) ends up
            ' checked.
            If Batch_Output.Items.Item(i).SubItems(13).Text = "Best Fit" Or Batch_Output.Items.Item(i).SubItems(13).Text = "Current" Then alpha = False

            If last_bay >= 0 And Batch_Output.Items.Item(i).Text = bestbay And alpha = True Then

                ' The subitem text is converted implicitly to Double, so a non-numeric value
                ' raises an error here.
                next_cost = (Batch_Output.Items.Item(i).SubItems(12).Text)

                If next_cost <= lowest Then
                    Batch_Output.Items.Item(i).Checked = True
                    bestbay = Batch_Output.Items.Item(i).Text
                    lowest = next_cost
                    ' Unchecks the previous best of this bay so that only one row per run stays
                    ' checked.
                    Batch_Output.Items.Item(last_bay).Checked = False
                    last_bay = i
                End If

            ElseIf alpha = True Then
                bestbay = Batch_Output.Items.Item(i).Text
                lowest = Batch_Output.Items.Item(i).SubItems(12).Text
                Batch_Output.Items.Item(i).Checked = True
                last_bay = i
            End If


        Next i
    End Function
    Private Sub Batch_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    Public Sub Format_Grade()

    End Sub

    Public Function Init()
        Bay_Select.Items.Add("Best Alternative")
        Bay_Select.Items.Add("Current")

        Dim i As Short
        For i = 0 To frm_Outputs.Alternate_Grades_List.Items.Count - 1

            Bay_Select.Items.Add(frm_Outputs.Alternate_Grades_List.Items.Item(i) & "%")
        Next i
        Bay_Select.Text = "Best Alternative"
    End Function

    Private Sub Batch_Output_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Batch_Output.Click
    End Sub

    Private Sub Batch_Output_DoubleClick1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Batch_Output.DoubleClick

    End Sub

    ''' <summary>
    ''' Toggles the double-clicked row's check, then opens that bay in the grade form, recreating
    ''' the form if it was disposed. Five of its command buttons are disabled, and Temp3 is set to
    ''' the bay name before aInit runs.
    ''' </summary>
    Private Sub Batch_Output_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Batch_Output.MouseDoubleClick

        If frm_Grade_Feature_Line.IsDisposed = True Then frm_Grade_Feature_Line = New Grade_Feature_Line
        If Batch_Output.SelectedItems(0).Checked = True Then
            Batch_Output.SelectedItems(0).Checked = False
        Else
            Batch_Output.SelectedItems(0).Checked = True
        End If

        frm_Grade_Feature_Line.Load_Bay(Batch_Output.SelectedItems(0).Text)

        frm_Grade_Feature_Line.CommandButton3.Enabled = False
        frm_Grade_Feature_Line.CommandButton8.Enabled = False
        frm_Grade_Feature_Line.CommandButton9.Enabled = False
        frm_Grade_Feature_Line.CommandButton10.Enabled = False
        frm_Grade_Feature_Line.CommandButton32.Enabled = False
        frm_Grade_Feature_Line.Temp3.Text = Batch_Output.SelectedItems(0).Text
        frm_Grade_Feature_Line.aInit()

        ' The form is shown modeless so the report stays usable while the bay is being edited.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Grade_Feature_Line)


    End Sub


    Private Sub Batch_Output_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Batch_Output.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Rebuilds the row checks from the chosen entry, starting with every row unchecked. Because of
    ''' On Error Resume Next, any failing statement, such as a non-numeric subitem 12 inside
    ''' Select_Best_Alt, is skipped and processing continues.
    ''' </summary>
    Private Sub Bay_Select_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bay_Select.SelectedIndexChanged
        On Error Resume Next
        Dim i As Integer
        For i = 0 To (Batch_Output.Items.Count - 1)
            Batch_Output.Items(i).Checked = False
        Next

        ' "Best Alternative" uses Select_Best_Alt only when alternate grades exist. Otherwise it
        ' falls through to grade matching, which checks only rows whose grade text plus "%" equals
        ' the choice.
        If Bay_Select.Text = "Best Alternative" And frm_Outputs.Alternate_Grades_List.Items.Count > 0 Then
            Select_Best_Alt()
        Else
            ' For example, choosing "2.5%" checks exactly the rows whose subitem 1 is "2.5".
            For i = 0 To (Batch_Output.Items.Count - 1)
                If Batch_Output.Items(i).SubItems(1).Text & "%" = Bay_Select.Text Then
                    Batch_Output.Items(i).Checked = True
                Else
                    Batch_Output.Items(i).Checked = False
                End If
            Next
        End If

        ' "Current" first passes through the grade matching above, and this block then replaces
        ' those checks with the rows tagged "Current".
        If Bay_Select.Text = "Current" Then

            For i = 0 To (Batch_Output.Items.Count - 1)
                If Batch_Output.Items(i).SubItems(13).Text = "Current" Then
                    Batch_Output.Items(i).Checked = True
                Else
                    Batch_Output.Items(i).Checked = False
                End If
            Next

        End If

        If Bay_Select.Text = "" Then Exit Sub

        ' BS mirrors the chosen entry, but only when a non-empty choice was made.
        BS.Text = Bay_Select.Text


    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Format_Grade()

    End Sub

    Private Sub DisplaySlope_Click(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Opens the new-entry dialog modelessly, recreating it if it was disposed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If frm_NewEntry.IsDisposed = True Then frm_NewEntry = New New_Entry
        frm_NewEntry.aInit()

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_NewEntry)

    End Sub

    ''' <summary>
    ''' Sorts once by row text and then turns sorting off. Without that, rows added later would be
    ''' re-sorted automatically.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Batch_Output.Sorting = SortOrder.Descending
        Batch_Output.Sort()
        Batch_Output.Sorting = SortOrder.None
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Batch_Output.Sorting = SortOrder.Ascending
        Batch_Output.Sort()
        Batch_Output.Sorting = SortOrder.None
    End Sub

    ''' <summary>
    ''' Removes selected rows, stepping the index back after each removal so the row that shifts
    ''' into that slot is also checked. The loop bound is fixed when the loop starts, so after
    ''' removals the index runs past the end. The resulting exception is caught silently and ends
    ''' the loop.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim icp As Integer
        Try
            For icp = 0 To Batch_Output.Items.Count - 1

                If Batch_Output.Items.Item(icp).Selected = True Then
                    Batch_Output.Items.Remove(Batch_Output.Items.Item(icp))
                    icp = icp - 1
                End If
            Next icp
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the override dialog for the selected rows, with its title naming the single bay or
    ''' showing "Multiple Entries".
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Batch_Output.SelectedItems.Count > 0 Then
            If frm_OverrideEntry.IsDisposed = True Then frm_OverrideEntry = New Override_Entry
            If Batch_Output.SelectedItems.Count > 1 Then
                frm_OverrideEntry.Text = "Override Entry - " & "Multiple Entries"
            Else
                frm_OverrideEntry.Text = "Override Entry - " & Batch_Output.SelectedItems(0).Text
            End If
            frm_OverrideEntry.aInit()
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_OverrideEntry)

        End If
    End Sub

    Private Sub Frame1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Frame1.Enter

    End Sub

    ''' <summary>
    ''' Saves the list as a .lev file. The first line holds the highest row index (Count - 1),
    ''' followed by exactly 14 lines per row: the text and then subitems 1 to 13. For example, 3
    ''' rows give "2" followed by 42 lines, and an empty list writes "-1". Any value containing a
    ''' line break would shift every later field when the file is reloaded.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click

        Dim file As String

        Dim i As Short
        Dim objstreamwriter As IO.StreamWriter

        Try
            SaveFileDialog1.Filter = "Lev Files (.lev)|"
            SaveFileDialog1.FilterIndex = 3
            SaveFileDialog1.DefaultExt = "LEV"
            If SaveFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            file = SaveFileDialog1.FileName
            objstreamwriter = New IO.StreamWriter(file)
            objstreamwriter.WriteLine(Batch_Output.Items.Count - 1)

            For i = 0 To Batch_Output.Items.Count - 1
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).Text)
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).SubItems(1).Text)
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).SubItems(2).Text)
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).SubItems(3).Text)
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).SubItems(4).Text)
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).SubItems(5).Text)
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).SubItems(6).Text)
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).SubItems(7).Text)
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).SubItems(8).Text)
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).SubItems(9).Text)
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).SubItems(10).Text)
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).SubItems(11).Text)
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).SubItems(12).Text)
                objstreamwriter.WriteLine(Batch_Output.Items.Item(i).SubItems(13).Text)


            Next i
            objstreamwriter.Close()
            MsgBox("File saved.")

        Catch ex As Exception
            MsgBox("Error saving file.", MsgBoxStyle.Critical)
            Try
                objstreamwriter.Close()
            Catch ex2 As Exception
            End Try
        End Try

    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

    End Sub
    ''' <summary>
    ''' Reads a .lev file in the layout written by Button7_Click and replaces the current rows.
    ''' Because the loop runs from 0 to the stored index inclusive, a stored value of 2 reads 3
    ''' rows, and -1 reads none.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim grade_count As Integer
        Dim file As String
        Dim data As String ' line of data
        Dim i As Short ' counter
        Dim lvw As ListViewItem
        Dim objstreamreader As IO.StreamReader

        Try
            OpenFileDialog1.Filter = "Lev Files (.lev)|"
            OpenFileDialog1.FilterIndex = 3
            OpenFileDialog1.DefaultExt = "LEV"
            If OpenFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            file = OpenFileDialog1.FileName
            objstreamreader = New IO.StreamReader(file)
            data = objstreamreader.ReadLine() 'get the first line of the file which holds the highest item index and store it in grade_count

            grade_count = Int(data)
            ' Rows are added to the frm_Batch_Report instance rather than Me, so the load only
            ' shows up on this form when that instance is this one.
            frm_Batch_Report.Batch_Output.Items.Clear() 'remove all previous entries in the listview
            For i = 0 To grade_count
                data = objstreamreader.ReadLine()
                lvw = frm_Batch_Report.Batch_Output.Items.Add(data)

                data = objstreamreader.ReadLine()
                lvw.SubItems.Add(data)
                data = objstreamreader.ReadLine()
                lvw.SubItems.Add(data)
                data = objstreamreader.ReadLine()
                lvw.SubItems.Add(data)
                data = objstreamreader.ReadLine()
                lvw.SubItems.Add(data)
                data = objstreamreader.ReadLine()
                lvw.SubItems.Add(data)
                data = objstreamreader.ReadLine()
                lvw.SubItems.Add(data)
                data = objstreamreader.ReadLine()
                lvw.SubItems.Add(data)
                data = objstreamreader.ReadLine()
                lvw.SubItems.Add(data)
                data = objstreamreader.ReadLine()
                lvw.SubItems.Add(data)
                data = objstreamreader.ReadLine()
                lvw.SubItems.Add(data)
                data = objstreamreader.ReadLine()
                lvw.SubItems.Add(data)
                data = objstreamreader.ReadLine()
                lvw.SubItems.Add(data)
                ' The 14th line of each row is the tag. It sets the row colour: light blue for
                ' "Current", light green for "Best Fit" and salmon for "Added". It is also stored
                ' as subitem 13.
                data = objstreamreader.ReadLine()
                If data = "Current" Then
                    lvw.BackColor = Color.LightBlue
                ElseIf data = "Best Fit" Then
                    lvw.BackColor = Color.LightGreen
                ElseIf data = "Added" Then
                    lvw.BackColor = Color.LightSalmon
                End If
                lvw.SubItems.Add(data)
            Next
            objstreamreader.Close()
        Catch ex As Exception
            MsgBox("Error opening file.", MsgBoxStyle.Critical)
            ' The exception text is shown after the generic message so the reason the file could
            ' not be read is visible.
            MsgBox(ex.Message)
            Try
                objstreamreader.Close()
            Catch ex2 As Exception
            End Try
        End Try


    End Sub


End Class
