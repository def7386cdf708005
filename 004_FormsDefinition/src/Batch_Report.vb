' Holds a list of per-bay grading results, one row per bay and alternative, and lets the user
' check rows, re-run them, export them and reload them. Rows are checked by grade through
' Bay_Select, or by Select_Best_Alt, which keeps the lowest column 12 value in each run of
' same-bay rows. CommandButton17 runs each checked row through the shared frm_Grade_Feature_Line
' form: it copies the row's values into that form's fields, then calls its load, save and
' calculate methods in a fixed order. Column 13 holds a row tag ("Current", "Best Fit", "Added")
' that both selection and row colouring depend on. The .lev save and load must keep the same
' fourteen-lines-per-row layout, or rows shift.
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AECC.Interop.Land

Public Class Batch_Report
    Private Property objStreamreadedr As Object

    Private Sub Batch_Output_BeforeLabelEdit(ByRef Cancel As Short)

    End Sub

    ''' <summary>
    ''' Disables the same five buttons on the grade form as Batch_Output_MouseDoubleClick does. With
    ''' no Handles clause, no event of this form reaches it through this declaration.
    ''' </summary>
    Private Sub Batch_Output_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Forms_Definition.frm_Grade_Feature_Line.CommandButton3.Enabled = False
        Forms_Definition.frm_Grade_Feature_Line.CommandButton8.Enabled = False
        Forms_Definition.frm_Grade_Feature_Line.CommandButton9.Enabled = False
        Forms_Definition.frm_Grade_Feature_Line.CommandButton10.Enabled = False
        Forms_Definition.frm_Grade_Feature_Line.CommandButton32.Enabled = False
    End Sub

    Private Sub Batch_Output_ItemCheck(ByVal Item As System.Windows.Forms.ListViewItem)
        Dim MyCount As Short
        Dim Temp As String

        Temp = Item.Text
    End Sub

    Private Sub Bay_Select_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bay_Select.TextChanged

        Dim MyCount As Short

    End Sub
    ''' <summary>
    ''' Read again on every access, so it always returns the COM document for whichever drawing is
    ''' active when called, not when the form was built.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            ThisDrawing = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
        End Get
    End Property

    ''' <summary>
    ''' Batch run: each checked row is matched to a feature line of the same name in the drawing,
    ''' its stored grade, hinge Z and bearing are pushed into the grade form, and the grade form
    ''' recalculates and saves.
    ''' </summary>
    Private Sub CommandButton17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton17.Click
        Dim objDatabase As Object
        Dim myDocument As Object
        Dim objApplication As Autodesk.AutoCAD.Interop.AcadApplication
        Dim objSurfaces As AeccSurfaces
        Dim objSurface As AeccSurface
        Dim oFeature As AeccLandFeatureLine
        Dim role1 As String

        objApplication = ThisDrawing.Application
        ' Gets the land application object through the COM interface by its prog ID; if it yields
        ' Nothing, the handler stops before any row is touched.
        myDocument = objApplication.GetInterfaceObject("AeccXUiLand.AeccApplication.12.0")
        If myDocument Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.12.0, exit.")
            Exit Sub
        End If

        myDocument = myDocument.ActiveDocument
        objDatabase = myDocument.Database

        objSurfaces = myDocument.Surfaces
        objSurface = objSurfaces.Item(1)
        Dim elfeat As Short
        Dim elfeat2 As Integer
        Dim feature As Object
        ' The user's Create_Surface choice is kept here because every processed row forces it to
        ' Checked; it is put back after the loop.
        Dim createSurfaceState As System.Windows.Forms.CheckState = Forms_Definition.frm_Grade_Feature_Line.Create_Surface.CheckState
        For elfeat = 0 To Batch_Output.Items.Count - 1
            If Batch_Output.Items.Item(elfeat).Checked Then

                Dim ss As Autodesk.AutoCAD.Interop.AcadSelectionSet = Nothing
                ' The feature selection is rebuilt for each checked row. oFeature is cleared so
                ' the Nothing test below shows only whether this row found a match.
                ss = Forms_Definition.frm_Grade_Feature_Line.SetSelection("*FEATURE*")
                Forms_Definition.frm_Grade_Feature_Line.oFeature = Nothing

                ' If several feature lines share the row's name, the last one in the selection set
                ' is the one kept.
                For elfeat2 = 0 To ss.Count - 1
                    feature = ss.Item(elfeat2)

                    Select Case feature.ObjectName
                        Case "AeccDbFeatureLine"
                            oFeature = feature

                            ' The feature line is matched to the Bay text by name. If none
                            ' matches, the row is skipped.
                            If oFeature.Name = Batch_Output.Items.Item(elfeat).Text Then
                                Forms_Definition.frm_Grade_Feature_Line.oFeature = oFeature
                            End If
                    End Select
                Next
                ' A row with no matching feature line is reported and skipped, and the batch goes
                ' on with the next checked row.
                If Forms_Definition.frm_Grade_Feature_Line.oFeature Is Nothing Then
                    MsgBox("No feature line found for bay " & Batch_Output.Items.Item(elfeat).Text & ".")
                    Continue For
                End If

                ' Load_Bay runs first so the assignments below overwrite what it loaded with this
                ' row's stored values.
                Forms_Definition.frm_Grade_Feature_Line.Load_Bay(Batch_Output.Items.Item(elfeat).Text)
                Forms_Definition.frm_Grade_Feature_Line.Create_Surface.CheckState = System.Windows.Forms.CheckState.Checked
                ' The form caption serves as a progress display during the run and is reset to
                ' "Batch Report" afterwards.
                Text = "Calculating " & Batch_Output.Items.Item(elfeat).Text & "..."
                ' Temp3 holds the bay name set by the double-click handler, so the design surface
                ' is named after the bay that was last opened.
                Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text = Forms_Definition.frm_Grade_Feature_Line.Temp3.Text
                Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text = Batch_Output.Items.Item(elfeat).SubItems(1).Text
                ' Column 3, headed "Max Z" in the text export, becomes the hinge point elevation.
                Forms_Definition.frm_Grade_Feature_Line.Hinge_Point_Z.Text = Batch_Output.Items.Item(elfeat).SubItems(3).Text
                role1 = Forms_Definition.frm_Grade_Feature_Line.Save_Grade_Form
                Forms_Definition.frm_Grade_Feature_Line.Bearing.Text = Batch_Output.Items.Item(elfeat).SubItems(5).Text
                ' The grade form is saved before and after the bearing is applied, so each change
                ' is stored before the next step reads it.
                Forms_Definition.frm_Grade_Feature_Line.aSet_Bearing()
                role1 = Forms_Definition.frm_Grade_Feature_Line.Save_Grade_Form


                ' Both L1 and L2 are forced on before Calc_Button for every row, whatever the user
                ' had set on the grade form.
                Forms_Definition.frm_Grade_Feature_Line.L1.Checked = True
                Forms_Definition.frm_Grade_Feature_Line.L2.Checked = True


                Forms_Definition.frm_Grade_Feature_Line.Calc_Button()

                role1 = Forms_Definition.frm_Grade_Feature_Line.Save_Grade_Form

            End If
        Next

        Forms_Definition.frm_Grade_Feature_Line.Create_Surface.CheckState = createSurfaceState
        Text = "Batch Report"
    End Sub

    ''' <summary>
    ''' Writes the list as text, one row per line with '*' after every field. The header appears
    ''' only when L2 is checked.
    ''' </summary>
    Private Sub CommandButton18_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton18.Click
        Dim MyCount As Short
        Dim tline As String
        Dim s1 As String
        Dim objStreamWriter As System.IO.StreamWriter
        Try
            SaveFileDialog1.Filter = "TXT Files (.txt)|"
            SaveFileDialog1.FilterIndex = 3
            SaveFileDialog1.DefaultExt = "TXT"
            If SaveFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            s1 = SaveFileDialog1.FileName

            objStreamWriter = New System.IO.StreamWriter(s1)

            If L2.Checked Then
                tline = ""
                tline = "Bay Name*Grade%*Slope 1:?*Max Z*Min Z*Bearing*Total Cut*Total Fill*Cut/Ha*Topsoil Removed*Topsoil Reinstated*Haulage*Notes"
                objStreamWriter.WriteLine(tline)
            End If


            For MyCount = 0 To Batch_Output.Items.Count - 1
                tline = ""
                ' Writes columns 0 to 11 and then 13, each followed by '*'. Column 12, the value
                ' Select_Best_Alt compares, is left out. Example: a row "B1" with tag "Current"
                ' gives "B1*...*Current*".
                tline = Batch_Output.Items.Item(MyCount).Text & "*" & Batch_Output.Items.Item(MyCount).SubItems.Item(1).Text & "*" & Batch_Output.Items.Item(MyCount).SubItems.Item(2).Text & "*" & Batch_Output.Items.Item(MyCount).SubItems.Item(3).Text & "*" & Batch_Output.Items.Item(MyCount).SubItems.Item(4).Text & "*" & Batch_Output.Items.Item(MyCount).SubItems.Item(5).Text & "*" & Batch_Output.Items.Item(MyCount).SubItems.Item(6).Text & "*" & Batch_Output.Items.Item(MyCount).SubItems.Item(7).Text & "*" & Batch_Output.Items.Item(MyCount).SubItems.Item(8).Text & "*" & Batch_Output.Items.Item(MyCount).SubItems.Item(9).Text & "*" & Batch_Output.Items.Item(MyCount).SubItems.Item(10).Text & "*" & Batch_Output.Items.Item(MyCount).SubItems.Item(11).Text & "*" & Batch_Output.Items.Item(MyCount).SubItems.Item(13).Text & "*"
                objStreamWriter.WriteLine(tline)
            Next MyCount
            objStreamWriter.Close()
            MsgBox("File saved. Items are delimited by '*'.", MsgBoxStyle.Information)


        Catch ex As Exception
            MsgBox("Error saving file.", MsgBoxStyle.Critical)

            ' If the failure came before the writer was created, objStreamWriter is Nothing and
            ' Close throws; the inner Try absorbs that.
            Try
                objStreamWriter.Close()
            Catch ex2 As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Hiding instead of closing keeps the form instance and its rows for later use. Clearing
    ''' Bay_Select stops a later Init call from adding its entries a second time.
    ''' </summary>
    Private Sub CommandButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton5.Click
        Bay_Select.Items.Clear()
        Bay_Select.Text = ""
        Me.Hide()

    End Sub

    Private Sub UserForm_Activate()

    End Sub
    ''' <summary>
    ''' Scans rows in list order and leaves one checked row per run of adjacent same-bay rows: the
    ''' one with the lowest column 12 value. Ties go to the later row, because of the &lt;= test.
    ''' Rows tagged "Best Fit" or "Current" are skipped and do not break a run. Example: B1/5.0,
    ''' B1/3.2, B2/4.0, B1/2.0 leaves row 2 (B1), row 3 (B2) and row 4 (B1) checked, because the
    ''' second B1 run starts a new comparison.
    ''' </summary>
    Public Function Select_Best_Alt()
        Dim bay2 As String
        Dim bay As String
        Dim ab2 As Double
        Dim ab As Double
        Dim MyCount As Short
        Dim add As Boolean
        Dim last As Short

        ' The scan starts with no run open. The first eligible row starts one and is unchecked
        ' later if a cheaper row of the same bay follows.
        bay = ""
        ab = 0
        ' last = -1 means no run is open yet, so the first eligible row always falls to the Else
        ' branch and starts one.
        last = -1
        For MyCount = 0 To Batch_Output.Items.Count - 1
            add = True
            'Default Grades/Abs
            If Batch_Output.Items.Item(MyCount).SubItems.Item(13).Text = "Best Fit" Or Batch_Output.Items.Item(MyCount).SubItems.Item(13).Text = "Current" Then
                add = False
            End If
            If last >= 0 And Batch_Output.Items.Item(MyCount).Text = bay And add Then
                ' CDbl throws on non-numeric text. Under the caller's On Error Resume Next, the
                ' error returns control to the caller just after this call, and the checks made so
                ' far stay.
                ab2 = CDbl(Batch_Output.Items.Item(MyCount).SubItems(12).Text)
                If ab2 <= ab Then
                    Batch_Output.Items.Item(MyCount).Checked = True
                    bay = Batch_Output.Items.Item(MyCount).Text
                    ab = ab2
                    ' The previous run leader is unchecked only when this row is as cheap or
                    ' cheaper. A dearer row leaves the leader in place and is not checked.
                    Batch_Output.Items.Item(last).Checked = False
                    last = MyCount
                End If
            Else
                If add Then
                    bay = Batch_Output.Items.Item(MyCount).Text
                    ab = CDbl(Batch_Output.Items.Item(MyCount).SubItems(12).Text)
                    Batch_Output.Items.Item(MyCount).Checked = True
                    last = MyCount
                End If
            End If
        Next MyCount


    End Function
    Private Sub Batch_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Sub Format_Grade()

    End Sub
    ''' <summary>
    ''' Fills Bay_Select with the two fixed choices and then one entry per alternate grade. A '%' is
    ''' appended so the entries match the comparison in Bay_Select_SelectedIndexChanged, which
    ''' appends '%' to column 1.
    ''' </summary>
    Public Function Init()
        Bay_Select.Items.Add("Best Alternative")
        Bay_Select.Items.Add("Current")
        Dim ElFeat As Short
        For ElFeat = 0 To Forms_Definition.frm_Outputs.Alternate_Grades_List.Items.Count - 1
            Bay_Select.Items.Add(Forms_Definition.frm_Outputs.Alternate_Grades_List.Items(ElFeat) & "%")
        Next
        Bay_Select.Text = "Best Alternative"
    End Function

    Private Sub Batch_Output_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Batch_Output.Click

    End Sub

    Private Sub Batch_Output_DoubleClick1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Batch_Output.DoubleClick

    End Sub

    ''' <summary>
    ''' Opens the grade form on the double-clicked bay. A disposed instance is replaced first,
    ''' because a closed modeless form cannot be shown again.
    ''' </summary>
    Private Sub Batch_Output_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Batch_Output.MouseDoubleClick
        If Forms_Definition.frm_Grade_Feature_Line.IsDisposed Then
            Forms_Definition.frm_Grade_Feature_Line = New Grade_Feature_Line
        End If

        ' Only the first selected row is used: its check mark is toggled, and its bay is loaded.
        If Batch_Output.SelectedItems.Item(0).Checked Then
            Batch_Output.SelectedItems.Item(0).Checked = False
        Else
            Batch_Output.SelectedItems.Item(0).Checked = True
        End If

        Forms_Definition.frm_Grade_Feature_Line.Load_Bay(Batch_Output.SelectedItems.Item(0).Text)


        Forms_Definition.frm_Grade_Feature_Line.CommandButton3.Enabled = False
        Forms_Definition.frm_Grade_Feature_Line.CommandButton8.Enabled = False
        Forms_Definition.frm_Grade_Feature_Line.CommandButton9.Enabled = False
        Forms_Definition.frm_Grade_Feature_Line.CommandButton10.Enabled = False
        Forms_Definition.frm_Grade_Feature_Line.CommandButton32.Enabled = False
        ' The bay name stored in Temp3 is what CommandButton17 later copies into Design_Surface.
        Forms_Definition.frm_Grade_Feature_Line.Temp3.Text = Batch_Output.SelectedItems.Item(0).Text
        Forms_Definition.frm_Grade_Feature_Line.aInit()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(Forms_Definition.frm_Grade_Feature_Line)
    End Sub

    Private Sub Batch_Output_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Batch_Output.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Re-checks rows to match the chosen entry. All checks are cleared first, so each choice
    ''' replaces the previous selection instead of adding to it. On Error Resume Next skips any
    ''' failing statement, including one inside Select_Best_Alt.
    ''' </summary>
    Private Sub Bay_Select_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bay_Select.SelectedIndexChanged
        On Error Resume Next

        Dim MyCount As Integer
        For MyCount = 0 To Batch_Output.Items.Count - 1
            Batch_Output.Items.Item(MyCount).Checked = False
        Next MyCount

        ' With no alternate grades, "Best Alternative" falls to the grade match below. No column 1
        ' value plus '%' equals that text, so every row ends up unchecked.
        If Bay_Select.Text = "Best Alternative" And Forms_Definition.frm_Outputs.Alternate_Grades_List.Items.Count > 0 Then
            Select_Best_Alt()
        Else


            For MyCount = 0 To Batch_Output.Items.Count - 1
                ' A row matches when its column 1 grade plus '%' equals the chosen entry. For
                ' example, "2.5" matches "2.5%".
                If Batch_Output.Items.Item(MyCount).SubItems.Item(1).Text & "%" = Bay_Select.Text Then
                    Batch_Output.Items.Item(MyCount).Checked = True
                Else
                    Batch_Output.Items.Item(MyCount).Checked = False
                End If
            Next MyCount

        End If
        ' For "Current", the grade pass above leaves rows unchecked, and this pass checks them
        ' again by the column 13 tag.
        If Bay_Select.Text = "Current" Then
            For MyCount = 0 To Batch_Output.Items.Count - 1
                If Batch_Output.Items.Item(MyCount).SubItems.Item(13).Text = "Current" Then
                    Batch_Output.Items.Item(MyCount).Checked = True
                Else
                    Batch_Output.Items.Item(MyCount).Checked = False
                End If
            Next
        End If
        If Bay_Select.Text = "" Then
            Exit Sub
        End If
        ' BS mirrors the chosen entry; an empty choice leaves BS unchanged.
        BS.Text = Bay_Select.Text
    End Sub

    ''' <summary>
    ''' Has no Handles clause and calls Format_Grade, whose body is empty.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Format_Grade()
    End Sub
    Private Sub DisplaySlope_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Same recreate-if-disposed pattern as the grade form: aInit runs on a live New_Entry instance
    ''' before it is shown modelessly.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Forms_Definition.frm_NewEntry.IsDisposed Then
            Forms_Definition.frm_NewEntry = New New_Entry
        End If
        Forms_Definition.frm_NewEntry.aInit()

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(Forms_Definition.frm_NewEntry)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Sorts by item text, which is the bay name, so rows of one bay become adjacent, as
        ' Select_Best_Alt needs. Resetting Sorting to None keeps this order but stops rows added
        ' later, such as by the .lev load, from being placed in sorted order.
        Batch_Output.Sorting = SortOrder.Descending
        Batch_Output.Sort()
        Batch_Output.Sorting = SortOrder.None

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Batch_Output.Sorting = SortOrder.Ascending
        Batch_Output.Sort()
        Batch_Output.Sorting = SortOrder.None
    End Sub

    ''' <summary>
    ''' Removes selected rows. Decrementing the index makes the next pass re-check the row that
    ''' moved into the removed slot. The loop bound is fixed when the loop starts, so once rows are
    ''' removed the index passes the shorter list, and the empty Catch ends the loop there.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim elfeat As Integer
        Try
            For elfeat = 0 To Batch_Output.Items.Count - 1
                If Batch_Output.Items.Item(elfeat).Selected Then
                    Batch_Output.Items.Remove(Batch_Output.Items.Item(elfeat))
                    elfeat = elfeat - 1
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Opens the override form only when at least one row is selected. Its caption names the bay,
    ''' or says "Multiple Entries" for more than one.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Batch_Output.SelectedItems.Count > 0 Then
            If Forms_Definition.frm_OverrideEntry.IsDisposed Then
                Forms_Definition.frm_OverrideEntry = New Override_Entry
            End If
            If Batch_Output.SelectedItems.Count > 1 Then
                Forms_Definition.frm_OverrideEntry.Text = "Override Entry - Multiple Entries"
            Else
                Forms_Definition.frm_OverrideEntry.Text = "Override Entry - " & Batch_Output.SelectedItems.Item(0).Text
            End If
            Forms_Definition.frm_OverrideEntry.aInit()
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(Forms_Definition.frm_OverrideEntry)
        End If
    End Sub

    Private Sub Frame1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame1.Enter

    End Sub

    ''' <summary>
    ''' Saves the list as .lev: a row count line, then fourteen lines per row for columns 0 to 13.
    ''' Two rows give 1 + 28 = 29 lines. Button6 reads them back in the same order.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        Dim MyCount As Short
        Dim tline As String
        Dim MyFile As String
        Dim objStreamWriter As System.IO.StreamWriter
        Try
            SaveFileDialog1.Filter = "Lev Files (.lev)|"
            SaveFileDialog1.FilterIndex = 3
            SaveFileDialog1.DefaultExt = "LEV"
            If SaveFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            MyFile = SaveFileDialog1.FileName


            Dim tlineOutput As String
            Dim fOutput As String
            fOutput = MyFile
            objStreamWriter = New System.IO.StreamWriter(fOutput)
            objStreamWriter.WriteLine(Batch_Output.Items.Count)
            For MyCount = 0 To Batch_Output.Items.Count - 1
                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).Text)

                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).SubItems.Item(1).Text)
                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).SubItems.Item(2).Text)
                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).SubItems.Item(3).Text)
                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).SubItems.Item(4).Text)
                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).SubItems.Item(5).Text)
                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).SubItems.Item(6).Text)
                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).SubItems.Item(7).Text)
                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).SubItems.Item(8).Text)
                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).SubItems.Item(9).Text)
                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).SubItems.Item(10).Text)
                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).SubItems.Item(11).Text)
                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).SubItems.Item(12).Text)
                objStreamWriter.WriteLine(Batch_Output.Items.Item(MyCount).SubItems.Item(13).Text)
            Next MyCount
            objStreamWriter.Close()
            MsgBox("File saved.")
        Catch ex As Exception
            MsgBox("Error saving file.", MsgBoxStyle.Critical)
            Try
                objStreamWriter.Close()
            Catch ex2 As Exception
            End Try

        End Try
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

    End Sub

    ''' <summary>
    ''' Loads a .lev file written by Button7. The first line gives the row count, then each row
    ''' takes fourteen lines: item text, then subitems 1 to 13.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim myCount As Short
        Dim tline As String
        Dim MyFile As String
        Dim objStreamReader As System.IO.StreamReader
        Try
            OpenFileDialog1.Filter = "Lev Files (.lev)|"
            OpenFileDialog1.FilterIndex = 3
            OpenFileDialog1.DefaultExt = "LEV"
            If OpenFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            MyFile = OpenFileDialog1.FileName

            Dim num As Integer
            Dim tlineOutput As String
            Dim fOutput As String
            fOutput = MyFile
            objStreamReader = New System.IO.StreamReader(fOutput)
            tlineOutput = objStreamReader.ReadLine()
            ' Int converts the count line. A non-numeric first line raises an exception, and the
            ' handler goes straight to the Catch before the list is cleared.
            num = Int(tlineOutput)
            ' The list is cleared before any row is read, so a failure partway leaves only the
            ' rows read so far. Rows are filled on the shared frm_Batch_Report instance.
            Forms_Definition.frm_Batch_Report.Batch_Output.Items.Clear()
            Dim item As ListViewItem
            For myCount = 0 To num - 1
                tlineOutput = objStreamReader.ReadLine()
                item = Forms_Definition.frm_Batch_Report.Batch_Output.Items.Add(tlineOutput)
                tlineOutput = objStreamReader.ReadLine()
                item.SubItems.Add(tlineOutput)
                tlineOutput = objStreamReader.ReadLine()
                item.SubItems.Add(tlineOutput)
                tlineOutput = objStreamReader.ReadLine()
                item.SubItems.Add(tlineOutput)
                tlineOutput = objStreamReader.ReadLine()
                item.SubItems.Add(tlineOutput)
                tlineOutput = objStreamReader.ReadLine()
                item.SubItems.Add(tlineOutput)
                tlineOutput = objStreamReader.ReadLine()
                item.SubItems.Add(tlineOutput)
                tlineOutput = objStreamReader.ReadLine()
                item.SubItems.Add(tlineOutput)
                tlineOutput = objStreamReader.ReadLine()
                item.SubItems.Add(tlineOutput)
                tlineOutput = objStreamReader.ReadLine()
                item.SubItems.Add(tlineOutput)
                tlineOutput = objStreamReader.ReadLine()
                item.SubItems.Add(tlineOutput)
                tlineOutput = objStreamReader.ReadLine()
                item.SubItems.Add(tlineOutput)
                tlineOutput = objStreamReader.ReadLine()
                item.SubItems.Add(tlineOutput)
                tlineOutput = objStreamReader.ReadLine()
                ' The fourteenth line is the row tag: "Current" is light blue, "Best Fit" light
                ' green, "Added" light salmon, and any other tag keeps the default colour.
                If tlineOutput = "Current" Then
                    item.BackColor = Color.LightBlue
                ElseIf tlineOutput = "Best Fit" Then
                    item.BackColor = Color.LightGreen
                ElseIf tlineOutput = "Added" Then
                    item.BackColor = Color.LightSalmon
                End If
                item.SubItems.Add(tlineOutput)

            Next myCount
            objStreamReader.Close()

        Catch ex As Exception
            MsgBox("Error opening file.", MsgBoxStyle.Critical)
            ' The exception text is shown after the generic message, to tell a missing file apart
            ' from a malformed one.
            MsgBox(ex.Message)

            Try
                objStreamReader.Close()
            Catch ex2 As Exception
            End Try
        End Try
    End Sub
End Class
