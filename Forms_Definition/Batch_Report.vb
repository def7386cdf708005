' Keeps a table of bay rows in the Batch_Output list view and acts on the rows that are checked.
' Each row stores its values by sub-item index: 1 is grade, 3 feeds the hinge point Z, 5 is
' bearing, 12 is the value used to pick the best alternative, and 13 holds a tag such as
' "Current", "Best Fit" or "Added". Bay_Select and Select_Best_Alt decide which rows are checked.
' CommandButton17 then pushes each checked row through the shared frm_Grade_Feature_Line form for
' grading. The rows can be exported as a '*'-delimited text file, or saved to and reloaded from a
' line-per-field .lev file.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AECC.Interop.Land

Partial Public Class Batch_Report
    Inherits System.Windows.Forms.Form

    Private Sub Batch_Output_BeforeLabelEdit(ByRef Cancel As Integer)

    End Sub

    ''' <summary>
    ''' Disables the same five grading-form buttons that Batch_Output_MouseDoubleClick disables
    ''' before showing that form.
    ''' </summary>
    Private Sub Batch_Output_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        frm_Grade_Feature_Line.CommandButton3.Enabled = False
        frm_Grade_Feature_Line.CommandButton8.Enabled = False
        frm_Grade_Feature_Line.CommandButton9.Enabled = False
        frm_Grade_Feature_Line.CommandButton10.Enabled = False
        frm_Grade_Feature_Line.CommandButton32.Enabled = False

    End Sub

    Private Sub Batch_Output_ItemCheck(ByVal Item As System.Windows.Forms.ListViewItem)

        Dim i As Integer
        Dim Bay As String

        Bay = Item.Text

    End Sub

    Private Sub Bay_Select_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bay_Select.TextChanged

    End Sub

    ''' <summary>
    ''' Wraps the active MDI document as a COM AcadDocument so the Interop-typed calls can use it;
    ''' the lookup runs on each access, so it follows whichever drawing is active at that moment.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument)
        End Get
    End Property

    ''' <summary>
    ''' Runs the grading for every checked row, one after another, through frm_Grade_Feature_Line;
    ''' the user's Create_Surface setting is saved here and put back after the loop.
    ''' </summary>
    Private Sub CommandButton17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton17.Click

        Dim i As Integer
        Dim oCivilApp As Object
        Dim oCivilDb As Object
        Dim oCivilDoc As Object
        Dim oTSurf As AeccSurfaces
        Dim oTsurfE As AeccSurface
        Dim oAcadApp As AcadApplication
        Dim c As AeccLandFeatureLine
        Dim oObj As Object
        Dim oEntity As Object
        Dim Surface_State As System.Windows.Forms.CheckState = frm_Grade_Feature_Line.Create_Surface.CheckState

        oAcadApp = ThisDrawing.Application

        ' GetInterfaceObject asks AutoCAD for the Civil land application by its COM program id; a
        ' Nothing result ends the batch before any row is touched.
        oCivilApp = oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        If oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If

        oCivilDoc = oCivilApp.ActiveDocument
        oCivilDb = oCivilDoc.Database

        With oCivilDoc
            oTSurf = .Surfaces
        End With

        With oTSurf
            oTsurfE = .Item(1)
        End With

        ' Unchecked rows are passed over, so the check marks set by Bay_Select or Select_Best_Alt
        ' decide exactly which bays are recalculated.
        For i = 0 To Batch_Output.Items.Count - 1
            If Batch_Output.Items(i).Checked = True Then

                Dim objs As AcadSelectionSet = Nothing
                Dim Obj_Name As String
                Dim n As Integer

                ' The selection is rebuilt for each row, and oFeature is cleared so that a match
                ' left over from the previous row cannot be graded under this row's name.
                objs = frm_Grade_Feature_Line.SetSelection("*FEATURE*")
                frm_Grade_Feature_Line.oFeature = Nothing
                For n = 0 To objs.Count - 1
                    oEntity = objs.Item(n)
                    Obj_Name = oEntity.ObjectName
                    If Obj_Name = "AeccDbFeatureLine" Then
                        c = oEntity
                        ' If several feature lines share the bay name, the last one found wins. If
                        ' none does, the row is skipped.
                        If c.Name = Batch_Output.Items(i).Text Then
                            frm_Grade_Feature_Line.oFeature = c
                        End If
                    End If
                Next n
                If frm_Grade_Feature_Line.oFeature Is Nothing Then
                    MsgBox("No feature line found for bay " & Batch_Output.Items(i).Text & ".")
                    Continue For
                End If

                ' Load_Bay runs first; afterwards this row's grade, hinge Z and bearing are
                ' written into the grading form's fields.
                frm_Grade_Feature_Line.Load_Bay(Batch_Output.Items(i).Text)
                frm_Grade_Feature_Line.Create_Surface.CheckState = System.Windows.Forms.CheckState.Checked

                ' The caption serves as the only progress indicator while the rows are processed.
                Me.Text = "Calculating " & Batch_Output.Items(i).Text & "..."

                ' Copies Temp3 into Design_Surface; Batch_Output_MouseDoubleClick sets Temp3 to a
                ' bay name.
                frm_Grade_Feature_Line.Design_Surface.Text = frm_Grade_Feature_Line.Temp3.Text

                ' Grade comes from sub-item 1 and hinge Z from sub-item 3, and the form is saved
                ' before the bearing step runs.
                frm_Grade_Feature_Line.a_Grade.Text = Batch_Output.Items(i).SubItems(1).Text
                frm_Grade_Feature_Line.Hinge_Point_Z.Text = Batch_Output.Items(i).SubItems(3).Text
                frm_Grade_Feature_Line.Save_Grade_Form()

                ' aSet_Bearing is called after Bearing.Text is set, and the form is saved again so
                ' the bearing is stored before the calculation.
                frm_Grade_Feature_Line.Bearing.Text = Batch_Output.Items(i).SubItems(5).Text
                frm_Grade_Feature_Line.aSet_Bearing()
                frm_Grade_Feature_Line.Save_Grade_Form()

                frm_Grade_Feature_Line.L1.Checked = True
                frm_Grade_Feature_Line.L2.Checked = True

                ' L1 and L2 are both checked just before Calc_Button, and the result is saved once
                ' more after the calculation.
                frm_Grade_Feature_Line.Calc_Button()

                frm_Grade_Feature_Line.Save_Grade_Form()
            End If
        Next
        frm_Grade_Feature_Line.Create_Surface.CheckState = Surface_State
        Me.Text = "Batch Report"
    End Sub

    ''' <summary>
    ''' Exports every row, checked or not, as one '*'-delimited line per row, with an optional
    ''' header line.
    ''' </summary>
    Private Sub CommandButton18_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton18.Click

        Dim i As Integer
        Dim a As String
        Dim sName As String
        Dim oStreamWriter As System.IO.StreamWriter

        Try

            SaveFileDialog1.Filter = "TXT Files (.txt)|"
            SaveFileDialog1.FilterIndex = 3
            SaveFileDialog1.DefaultExt = "TXT"
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            sName = SaveFileDialog1.FileName

            oStreamWriter = New System.IO.StreamWriter(sName)

            ' The header is written only when L2 is checked, so the file may start directly with
            ' data.
            If L2.Checked Then
                a = ""
                a = "Bay Name" & "*" & "Grade%" & "*" & "Slope 1:?" & "*" & "Max Z" & "*" & "Min Z" & "*" & "Bearing" & "*" & "Total Cut" & "*" & "Total Fill" & "*" & "Cut/Ha" & "*" & "Topsoil Removed" & "*" & "Topsoil Reinstated" & "*" & "Haulage" & "*" & "Notes"
                oStreamWriter.WriteLine(a)
            End If

            For i = 0 To Batch_Output.Items.Count - 1
                a = ""
                ' Writes 13 fields: the bay name, sub-items 1 to 11, then sub-item 13 under the
                ' "Notes" header; sub-item 12 is left out. Each row also ends with a trailing '*'
                ' that the header lacks. A row with fewer than 14 sub-items throws, and the Catch
                ' then reports an error.
                a = Batch_Output.Items(i).Text & "*" & Batch_Output.Items(i).SubItems(1).Text & "*" & Batch_Output.Items(i).SubItems(2).Text & "*" & Batch_Output.Items(i).SubItems(3).Text & "*" & Batch_Output.Items(i).SubItems(4).Text & "*" & Batch_Output.Items(i).SubItems(5).Text & "*" & Batch_Output.Items(i).SubItems(6).Text & "*" & Batch_Output.Items(i).SubItems(7).Text & "*" & Batch_Output.Items(i).SubItems(8).Text & "*" & Batch_Output.Items(i).SubItems(9).Text & "*" & Batch_Output.Items(i).SubItems(10).Text & "*" & Batch_Output.Items(i).SubItems(11).Text & "*" & Batch_Output.Items(i).SubItems(13).Text & "*"
                oStreamWriter.WriteLine(a)
            Next

            oStreamWriter.Close()
            MsgBox("File saved. Items are delimited by '*'.", vbInformation, Nothing)

        Catch ex As Exception

            ' oStreamWriter is still Nothing if the failure came before the file was opened; the
            ' nested Try swallows the exception that Close then raises.
            MsgBox("Error saving file.", vbCritical, Nothing)

            Try
                oStreamWriter.Close()
            Catch ex2 As Exception
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Hides the form instead of closing it, so the instance and its rows stay alive; the combo is
    ''' emptied so that the next Init call does not add its entries twice.
    ''' </summary>
    Private Sub CommandButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton5.Click

        Bay_Select.Items.Clear()
        Bay_Select.Text = ""

        Me.Hide()

    End Sub

    Private Sub UserForm_Activate()

    End Sub

    ''' <summary>
    ''' Among rows sharing a bay name, checks the one with the smallest sub-item 12 value. Rows
    ''' tagged "Best Fit" or "Current" are never checked. Ties go to the later row because of
    ''' "&lt;=". For example, rows A(5), A(3), A(3), B(7): row 0 is checked, then row 1 replaces it,
    ''' then row 2 replaces row 1, and B starts a new group and is checked. A group is a run of
    ''' adjacent rows, though excluded rows inside the run do not break it. The caller must uncheck
    ''' every row first.
    ''' </summary>
    Public Function Select_Best_Alt()
        Dim i As Integer
        Dim Best_Bay As String
        Dim Best_Z As Double
        Dim b As Boolean
        Dim Z As Double
        Dim Best_Line As Integer

        Best_Bay = ""
        Best_Line = -1
        For i = 0 To Batch_Output.Items.Count - 1
            b = True
            If Batch_Output.Items(i).SubItems(13).Text = "Best Fit" Or Batch_Output.Items(i).SubItems(13).Text = "Current" Then b = False
            If Best_Line >= 0 And Batch_Output.Items(i).Text = Best_Bay And b = True Then
                ' The text is converted implicitly to Double, so a non-numeric value throws; the
                ' caller's On Error Resume Next then skips the statement.
                Z = Batch_Output.Items(i).SubItems(12).Text
                If Z <= Best_Z Then
                    Batch_Output.Items(i).Checked = True
                    Best_Bay = Batch_Output.Items(i).Text
                    Best_Z = Z
                    Batch_Output.Items(Best_Line).Checked = False
                    Best_Line = i
                End If
            Else
                If b = True Then
                    Best_Bay = Batch_Output.Items(i).Text
                    Best_Z = Batch_Output.Items(i).SubItems(12).Text
                    Batch_Output.Items(i).Checked = True
                    Best_Line = i
                End If
            End If
        Next
    End Function

    Private Sub Batch_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub Format_Grade()

    End Sub

    ''' <summary>
    ''' Fills Bay_Select with "Best Alternative", "Current" and each alternate grade with "%"
    ''' appended. That suffix matches the comparison in Bay_Select_SelectedIndexChanged, so an
    ''' alternate of 2.5 becomes "2.5%".
    ''' </summary>
    Public Function Init()

        Bay_Select.Items.Add("Best Alternative")
        Bay_Select.Items.Add("Current")
        Dim i As Integer
        For i = 0 To frm_Outputs.Alternate_Grades_List.Items.Count - 1
            Bay_Select.Items.Add(frm_Outputs.Alternate_Grades_List.Items.Item(i) & "%")
        Next

        Bay_Select.Text = "Best Alternative"

    End Function

    Private Sub Batch_Output_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Batch_Output.Click

    End Sub

    Private Sub Batch_Output_DoubleClick1(sender As Object, e As EventArgs) Handles Batch_Output.DoubleClick

    End Sub

    ''' <summary>
    ''' Assumes at least one row is selected; SelectedItems(0) throws otherwise. Toggles that row's
    ''' check mark and opens the grading form for its bay, recreating the form if it was disposed.
    ''' </summary>
    Private Sub Batch_Output_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Batch_Output.MouseDoubleClick

        If frm_Grade_Feature_Line.IsDisposed Then frm_Grade_Feature_Line = New Grade_Feature_Line()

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
        ' Temp3 receives the bay name; CommandButton17 later copies Temp3 into Design_Surface.
        frm_Grade_Feature_Line.Temp3.Text = Batch_Output.SelectedItems(0).Text
        frm_Grade_Feature_Line.aInit()
        ' Shown modeless so AutoCAD stays usable while the grading form is open.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Grade_Feature_Line)

    End Sub

    Private Sub Batch_Output_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Batch_Output.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Recomputes the check marks from the combo choice. On Error Resume Next makes any failing row
    ''' access skip that single statement rather than stop the handler.
    ''' </summary>
    Private Sub Bay_Select_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Bay_Select.SelectedIndexChanged

        On Error Resume Next
        Dim i As Integer

        For i = 0 To Batch_Output.Items.Count - 1
            Batch_Output.Items(i).Checked = False
        Next

        ' "Best Alternative" is handed to Select_Best_Alt only when alternate grades exist. With
        ' an empty list it falls through, and normally no row's grade plus "%" equals that text,
        ' so every row stays unchecked.
        If Bay_Select.Text = "Best Alternative" And frm_Outputs.Alternate_Grades_List.Items.Count > 0 Then Select_Best_Alt() : Exit Sub

        For i = 0 To Batch_Output.Items.Count - 1
            ' Matches the grade plus "%" against the combo text, so grade "2.5" matches "2.5%".
            If Batch_Output.Items(i).SubItems(1).Text & "%" = Bay_Select.Text Then
                Batch_Output.Items(i).Checked = True
            Else
                Batch_Output.Items(i).Checked = False
            End If
        Next

        ' For "Current" this second pass overrides the first, leaving only rows tagged "Current"
        ' in sub-item 13 checked.
        If Bay_Select.Text = "Current" Then
            For i = 0 To Batch_Output.Items.Count - 1
                If Batch_Output.Items(i).SubItems(13).Text = "Current" Then
                    Batch_Output.Items(i).Checked = True
                Else
                    Batch_Output.Items(i).Checked = False
                End If
            Next
        End If

        If Bay_Select.Text = "" Then Exit Sub

        ' BS mirrors the chosen entry only when the combo text is not empty.
        BS.Text = Bay_Select.Text

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Format_Grade()

    End Sub

    Private Sub DisplaySlope_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Recreates the entry form if it was closed, then initialises it and shows it modeless.
        If frm_NewEntry.IsDisposed Then frm_NewEntry = New New_Entry()
        frm_NewEntry.aInit()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_NewEntry)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' ListView sorting compares item Text, which is the bay name. Sorting is reset to None
        ' afterwards, which leaves the current order in place and stops rows added later from
        ' being auto-placed.
        Batch_Output.Sorting = Windows.Forms.SortOrder.Descending
        Batch_Output.Sort()
        Batch_Output.Sorting = Windows.Forms.SortOrder.None

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Batch_Output.Sorting = Windows.Forms.SortOrder.Ascending
        Batch_Output.Sort()
        Batch_Output.Sorting = Windows.Forms.SortOrder.None

    End Sub

    ''' <summary>
    ''' Removes the selected rows. Decrementing i re-examines the row that shifts into the freed
    ''' index. The For bound stays at the starting count, so after any removal the index runs past
    ''' the end, and the exception, swallowed by the empty Catch, is what ends the loop.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Try
            Dim i As Integer

            For i = 0 To Batch_Output.Items.Count - 1
                If Batch_Output.Items(i).Selected = True Then
                    Batch_Output.Items.Remove(Batch_Output.Items(i))
                    i = i - 1
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        ' Does nothing without a selection; the caption names the bay, or says "Multiple Entries"
        ' when several rows are selected.
        If Batch_Output.SelectedItems.Count > 0 Then

            If frm_OverrideEntry.IsDisposed Then frm_OverrideEntry = New Override_Entry()
            If Batch_Output.SelectedItems.Count > 1 Then
                frm_OverrideEntry.Text = "Override Entry - Multiple Entries"
            Else
                frm_OverrideEntry.Text = "Override Entry - " & Batch_Output.SelectedItems.Item(0).Text
            End If

            frm_OverrideEntry.aInit()
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_OverrideEntry)

        End If

    End Sub

    Private Sub Frame1_Enter(sender As Object, e As EventArgs) Handles Frame1.Enter

    End Sub

    ''' <summary>
    ''' Saves every row to a .lev file that Button6 can reload.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        Dim i As Integer
        Dim a As String
        Dim sName As String
        Dim oStreamWriter As System.IO.StreamWriter

        Try

            SaveFileDialog1.Filter = "Lev Files (.lev)|"
            SaveFileDialog1.FilterIndex = 3
            SaveFileDialog1.DefaultExt = "LEV"
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            sName = SaveFileDialog1.FileName

            oStreamWriter = New System.IO.StreamWriter(sName)
            ' The first line holds the last row index, not the row count. Three rows write "2"
            ' followed by 3 × 14 lines, and an empty list writes "-1", so the reader's 0 To -1
            ' loop adds nothing.
            oStreamWriter.WriteLine((Batch_Output.Items.Count - 1))

            ' Fourteen lines per row, in a fixed order: the item text, then sub-items 1 to 13.
            ' Button6 reads them back in the same order.
            For i = 0 To Batch_Output.Items.Count - 1
                oStreamWriter.WriteLine(Batch_Output.Items(i).Text)
                oStreamWriter.WriteLine(Batch_Output.Items(i).SubItems(1).Text)
                oStreamWriter.WriteLine(Batch_Output.Items(i).SubItems(2).Text)
                oStreamWriter.WriteLine(Batch_Output.Items(i).SubItems(3).Text)
                oStreamWriter.WriteLine(Batch_Output.Items(i).SubItems(4).Text)
                oStreamWriter.WriteLine(Batch_Output.Items(i).SubItems(5).Text)
                oStreamWriter.WriteLine(Batch_Output.Items(i).SubItems(6).Text)
                oStreamWriter.WriteLine(Batch_Output.Items(i).SubItems(7).Text)
                oStreamWriter.WriteLine(Batch_Output.Items(i).SubItems(8).Text)
                oStreamWriter.WriteLine(Batch_Output.Items(i).SubItems(9).Text)
                oStreamWriter.WriteLine(Batch_Output.Items(i).SubItems(10).Text)
                oStreamWriter.WriteLine(Batch_Output.Items(i).SubItems(11).Text)
                oStreamWriter.WriteLine(Batch_Output.Items(i).SubItems(12).Text)
                oStreamWriter.WriteLine(Batch_Output.Items(i).SubItems(13).Text)
            Next

            oStreamWriter.Close()
            MsgBox("File saved.")

        Catch ex As Exception

            MsgBox("Error saving file.", vbCritical, Nothing)

            Try
                oStreamWriter.Close()
            Catch ex2 As Exception
            End Try

        End Try

    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

    End Sub

    Private WithEvents objStreamreadedr As System.IO.StreamReader
    ''' <summary>
    ''' Replaces the rows of frm_Batch_Report.Batch_Output with the contents of a .lev file. It
    ''' addresses that shared instance rather than Me.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        Dim Line_Count As Integer
        Dim i As Integer
        Dim a As String
        Dim sName As String
        Dim oStreamreader As System.IO.StreamReader
        Dim newRow As ListViewItem

        Try

            OpenFileDialog1.Filter = "Lev Files (.lev)|"
            OpenFileDialog1.FilterIndex = 3
            OpenFileDialog1.DefaultExt = "LEV"
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            sName = OpenFileDialog1.FileName

            oStreamreader = New System.IO.StreamReader(sName)
            a = oStreamreader.ReadLine
            ' Int truncates the count line; a non-numeric first line throws, and the Catch reports
            ' it.
            Line_Count = Int(a)

            frm_Batch_Report.Batch_Output.Items.Clear()

            ' The count line holds the last row's index (Button7 writes Items.Count - 1).
            For i = 0 To Line_Count
                a = oStreamreader.ReadLine
                newRow = frm_Batch_Report.Batch_Output.Items.Add(a)
                a = oStreamreader.ReadLine
                newRow.SubItems.Add(a)
                a = oStreamreader.ReadLine
                newRow.SubItems.Add(a)
                a = oStreamreader.ReadLine
                newRow.SubItems.Add(a)
                a = oStreamreader.ReadLine
                newRow.SubItems.Add(a)
                a = oStreamreader.ReadLine
                newRow.SubItems.Add(a)
                a = oStreamreader.ReadLine
                newRow.SubItems.Add(a)
                a = oStreamreader.ReadLine
                newRow.SubItems.Add(a)
                a = oStreamreader.ReadLine
                newRow.SubItems.Add(a)
                a = oStreamreader.ReadLine
                newRow.SubItems.Add(a)
                a = oStreamreader.ReadLine
                newRow.SubItems.Add(a)
                a = oStreamreader.ReadLine
                newRow.SubItems.Add(a)
                a = oStreamreader.ReadLine
                newRow.SubItems.Add(a)
                ' The fourteenth line is the tag: it sets the row colour (light blue for
                ' "Current", light green for "Best Fit", light salmon for "Added") and is stored
                ' as sub-item 13.
                a = oStreamreader.ReadLine
                If a = "Current" Then newRow.BackColor = Color.LightBlue
                If a = "Best Fit" Then newRow.BackColor = Color.LightGreen
                If a = "Added" Then newRow.BackColor = Color.LightSalmon
                newRow.SubItems.Add(a)
            Next 'i

            oStreamreader.Close()

        Catch ex As Exception

            ' The generic message is followed by the exception text; the nested Try covers the
            ' case where the reader was never opened.
            MsgBox("Error opening file.", vbCritical, Nothing)
            MsgBox(ex.Message)

            Try
                oStreamreader.Close()
            Catch ex2 As Exception
            End Try

        End Try

    End Sub

End Class
