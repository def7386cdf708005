' Runs a batch cut-and-fill report over the bays listed on the outputs form, using the
' feature-line grading form to do the calculations. For each bay name, the code finds the matching
' feature line in the drawing, loads the bay, backs up its grade form, and copies the form's
' displayed results into rows of the batch report list view. The rows come from three passes that
' all share the grading form's text boxes as state: the current design, an optional best-fit pass,
' and one regrade per alternate grade. After the passes it writes back the saved grade and hinge
' elevation and reloads the backup, so the next bay starts from the restored form.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AutoCAD.DatabaseServices
Imports System.Data.OleDb

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the batch report: for each bay in BR_List it adds a current-design row, an optional
    ''' best-fit row when IncludeBF is checked, and one row per alternate grade, then restores the
    ''' bay. Any exception ends the run with a message, and the report so far is still shown.
    ''' </summary>
    Public Function Run_Batch_Report()
        Dim Vol As String
        Dim Feature As AcadSelectionSet
        Dim Antes As String
        Dim Oveja As Double
        Dim VolumeArc As Double
        Dim Grade_Original As Double
        Dim Grade_Incline As Double
        Dim Elevation_Down As Double
        Dim New_item As ListViewItem
        Dim i As Short
        Dim oDoc As Object
        Dim oApp As Object
        Dim oDB As Object
        Dim j As Short
        Dim oEntity As Object
        Dim k As Integer
        Dim Progress As Double
        Try
            Dim adoc As AcadApplication
            ' COM ProgID handed to GetInterfaceObject to reach the Civil 3D land application from
            ' the running AutoCAD session.
            Const objacad As String = "AeccXUiLand.AeccApplication.10.3"

            adoc = ThisDrawing.Application
            'get the Civil 3D application
            oApp = adoc.GetInterfaceObject(objacad)
            ' Exit Function also skips the closing lines, so in this case the report form is not
            ' shown and the outputs title is left as it was.
            If oApp Is Nothing Then
                MsgBox("Error creating " & objacad & ".")
                Exit Function
            End If

            'get the active document
            oDoc = oApp.ActiveDocument
            oDB = oDoc.Database
            ' The user may have closed the report form after an earlier run, and a disposed form
            ' cannot be shown again, so a new instance replaces it before its list is cleared.
            If frm_Batch_Report.IsDisposed = True Then
                frm_Batch_Report = New Batch_Report
            End If
            frm_Batch_Report.Batch_Output.Items.Clear()
            frm_Batch_Report.Init()
            Dim Burrton As Boolean = False

            frm_Outputs.ProgressBar1.Value = 0

            ' j is a Short, so the bay list must hold fewer than 32768 entries; j is also read by
            ' the outer Catch to name the failing bay.
            For j = 0 To frm_Outputs.BR_List.Items.Count - 1
                ' Progress runs from 0 on the first bay to 100 on the last: with 5 bays, j = 2
                ' gives 2 / 4 * 100 = 50. A single bay would divide by zero, which is why it has
                ' its own branch that sets 100.
                If frm_Outputs.BR_List.Items.Count > 1 Then
                    Progress = j / (frm_Outputs.BR_List.Items.Count - 1) * 100
                Else
                    Progress = 100
                End If
                frm_Outputs.ProgressBar1.Value = CInt(Progress)
                frm_Outputs.Text = "Calculating Bay " & j + 1 & " of " & frm_Outputs.BR_List.Items.Count & "..."
                Feature = Nothing

                'Search for feature
                Feature = frm_Grade_Feature_Line.SetSelection("*FEATURE*")
                ' oFeature takes the last feature line whose name matches. If none matches, the
                ' bay is skipped.
                frm_Grade_Feature_Line.oFeature = Nothing
                ' Every entity in the selection is checked and no loop exit is taken, so with
                ' duplicate names the later match replaces the earlier one.
                For k = 0 To Feature.Count - 1
                    oEntity = Feature.Item(k)
                    ' ObjectName is read through late binding on Object, which filters out
                    ' entities other than feature lines before the cast to AeccLandFeatureLine.
                    Antes = oEntity.ObjectName
                    If Antes = "AeccDbFeatureLine" Then
                        Dim oFeature As AeccLandFeatureLine = oEntity
                        If oFeature.Name = frm_Outputs.BR_List.Items(j).Text Then
                            frm_Grade_Feature_Line.oFeature = oFeature
                        End If
                    End If
                Next
                If frm_Grade_Feature_Line.oFeature Is Nothing Then
                    MsgBox("No feature line found for bay " & frm_Outputs.BR_List.Items(j).Text & ".")
                    Continue For
                End If

                frm_Grade_Feature_Line.Load_Bay(frm_Outputs.BR_List.Items.Item(j).Text)

                ' The text boxes are converted implicitly to Double, so a non-numeric grade or
                ' hinge elevation throws and ends the whole run through the outer Catch. These
                ' values are kept so the bay can be put back after the alternate grades overwrite
                ' the form.
                VolumeArc = frm_Grade_Feature_Line.a_Grade.Text
                Grade_Original = VolumeArc
                Elevation_Down = frm_Grade_Feature_Line.Hinge_Point_Z.Text

                ' The backup is taken before any pass changes the form; Load_Grade_Form_BU reads
                ' it back by bay name in the restore step.
                frm_Grade_Feature_Line.Save_Grade_Form_BU()

                'Design Surface
                New_item = frm_Batch_Report.Batch_Output.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
                ' Light blue marks the current-design row, best-fit rows are light green, and
                ' alternate-grade rows keep the default colour.
                New_item.BackColor = Color.LightBlue
                'Grade
                New_item.SubItems.Add(frm_Grade_Feature_Line.a_Grade.Text)
                'Slope
                Grade_Incline = CStr(1 / frm_Grade_Feature_Line.a_Grade.Text * 100)
                ' Slope is the grade turned into a 1-in-N figure: a grade of 2 gives 1 / 2 * 100 =
                ' 50, and 0.75 gives 133.33, rounded to 133.
                Grade_Incline = Math.Round(Grade_Incline, 0, MidpointRounding.AwayFromZero)
                New_item.SubItems.Add(CStr(Grade_Incline))
                'Hinge Point Z
                New_item.SubItems.Add(frm_Grade_Feature_Line.Hinge_Point_Z.Text)
                'Minimum Elevation
                New_item.SubItems.Add(Bays(1).Min_Elevation)
                'Bearing
                New_item.SubItems.Add(frm_Grade_Feature_Line.Bearing.Text)
                'To CUT/FILL
                New_item.SubItems.Add(frm_Grade_Feature_Line.To_CUT.Text)
                'To Fill
                New_item.SubItems.Add(frm_Grade_Feature_Line.To_FILL.Text)
                '% Cut/Fill
                New_item.SubItems.Add(frm_Grade_Feature_Line.CUTHA_Text.Text)
                'Total CUT/FILL
                New_item.SubItems.Add(frm_Grade_Feature_Line.TC_Text.Text)
                'Rock Total
                New_item.SubItems.Add(frm_Grade_Feature_Line.RT_Text.Text)
                'Total Haul
                New_item.SubItems.Add(frm_Grade_Feature_Line.Haul_Text.Text)
                'Absolute Cut/Fill
                New_item.SubItems.Add(frm_Grade_Feature_Line.ABS_CUTFILL.Text)
                ' Column 13 labels the kind of row; alternate-grade rows put the grade with a
                ' percent sign here instead.
                New_item.SubItems.Add("Current")
                'Batch Elevation
                New_item.SubItems.Add(frm_Grade_Feature_Line.Batch_Z.Text)

                ' Volume_Center is a flag on the shared Create_Edit_Bay form. It is set here,
                ' cleared after the best fit, and set again for each alternate grade.
                frm_Create_Edit_Bay.Volume_Center = True
                If frm_Outputs.IncludeBF.Checked = True Then
                    'Best Fit Volumes
                    Vol = frm_Grade_Feature_Line.Calculate_Volumes((frm_Grade_Feature_Line.Design_Surface.Text), (frm_Grade_Feature_Line.Natural_Surface.Text))

                    ' L1 and L2 are unchecked only around Bay_Best_Fit and checked again straight
                    ' after, so the alternate-grade passes always start with both checked.
                    frm_Grade_Feature_Line.L1.Checked = False
                    frm_Grade_Feature_Line.L2.Checked = False
                    frm_Grade_Feature_Line.Bay_Best_Fit()
                    frm_Grade_Feature_Line.L1.Checked = True
                    frm_Grade_Feature_Line.L2.Checked = True

                    ' FormatNumber returns a string with three decimals, which is then converted
                    ' back to Double, so the stored grade is rounded: 1.23456 becomes 1.235.
                    Oveja = FormatNumber(frm_Grade_Feature_Line.a_Grade.Text, 3)
                    frm_Create_Edit_Bay.Volume_Center = False
                    Grade_Incline = CStr(1 / frm_Grade_Feature_Line.a_Grade.Text * 100)
                    Grade_Incline = Math.Round(Grade_Incline, 0, MidpointRounding.AwayFromZero)
                    'Design Surface
                    New_item = frm_Batch_Report.Batch_Output.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
                    New_item.BackColor = Color.LightGreen
                    'Grade
                    New_item.SubItems.Add(CStr(Oveja))
                    'Slope
                    New_item.SubItems.Add(CStr(Grade_Incline))
                    'Hinge Point Z
                    New_item.SubItems.Add(frm_Grade_Feature_Line.Hinge_Point_Z.Text)
                    'Minimum Elevation
                    New_item.SubItems.Add(Bays(1).Min_Elevation)
                    'Bearing
                    New_item.SubItems.Add(frm_Grade_Feature_Line.Bearing.Text)
                    'To CUT/FILL
                    New_item.SubItems.Add(frm_Grade_Feature_Line.To_CUT.Text)
                    'To Fill
                    New_item.SubItems.Add(frm_Grade_Feature_Line.To_FILL.Text)
                    '% Cut/Fill
                    New_item.SubItems.Add(frm_Grade_Feature_Line.CUTHA_Text.Text)
                    'Total CUT/FILL
                    New_item.SubItems.Add(frm_Grade_Feature_Line.TC_Text.Text)
                    'Rock Total
                    New_item.SubItems.Add(frm_Grade_Feature_Line.RT_Text.Text)
                    'Total Haul
                    New_item.SubItems.Add(frm_Grade_Feature_Line.Haul_Text.Text)
                    'Absolute Cut/Fill
                    New_item.SubItems.Add(frm_Grade_Feature_Line.ABS_CUTFILL.Text)
                    New_item.SubItems.Add("Best Fit")
                    'Batch Elevation
                    New_item.SubItems.Add(frm_Grade_Feature_Line.Batch_Z.Text)
                End If

                ' i is a Short; an empty alternate grade list goes straight to the restore step
                ' for the bay.
                For i = 0 To frm_Outputs.Alternate_Grades_List.Items.Count - 1
                    frm_Outputs.Text = "Calculating Bay " & j + 1 & " - Grade " & frm_Outputs.Alternate_Grades_List.Items(i) & " %..."

                    Burrton = False
                    ' The bay is reloaded at the start of each alternate grade instead of once per
                    ' bay, before the hinge elevation is zeroed and the grading is rerun.
                    frm_Grade_Feature_Line.Load_Bay(frm_Outputs.BR_List.Items.Item(j).Text)

                    ' The Create_Edit_Bay form's surface boxes are set to the grading form's
                    ' natural surface and a one-item design surface list, so both forms name the
                    ' same surfaces during this pass.
                    frm_Create_Edit_Bay.Natural_Surface.Text = frm_Grade_Feature_Line.Natural_Surface.Text
                    frm_Create_Edit_Bay.Design_Surface.Items.Clear()
                    frm_Create_Edit_Bay.Design_Surface.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
                    frm_Create_Edit_Bay.Design_Surface.Text = frm_Grade_Feature_Line.Design_Surface.Text
                    frm_Create_Edit_Bay.Volume_Center = True
                    ' The hinge elevation is zeroed before the form is saved and Grade_Bay2 runs;
                    ' afterwards the box is filled from Hinge_Pont_Z.
                    frm_Grade_Feature_Line.Hinge_Point_Z.Text = 0
                    Vol = frm_Grade_Feature_Line.Save_Grade_Form()

                    ' Each argument is wrapped in parentheses, so VB passes a copy of the
                    ' evaluated value. Even if a parameter is ByRef, Grade_Bay2 cannot write back
                    ' into these controls through it.
                    Vol = frm_Grade_Feature_Line.Grade_Bay2(frm_Grade_Feature_Line.oFeature, (frm_Grade_Feature_Line.Design_Surface.Text), (frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), (frm_Grade_Feature_Line.GA_X.Text), (frm_Grade_Feature_Line.GA_Y.Text), (frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count), (frm_Grade_Feature_Line.a_Grade.Text), (frm_Grade_Feature_Line.Hinge_Point_Z.Text), (frm_Grade_Feature_Line.Design_Surface.Text))

                    frm_Grade_Feature_Line.Hinge_Point_Z.Text = frm_Grade_Feature_Line.Hinge_Pont_Z.Text
                    ' The alternate grade goes into the box only after grading at the loaded
                    ' grade. The form is then saved, Best_Fit_Elevation_Again runs, and the form
                    ' is saved again, so the volumes below are computed with the new grade in
                    ' place.
                    frm_Grade_Feature_Line.a_Grade.Text = frm_Outputs.Alternate_Grades_List.Items.Item(i)
                    Vol = frm_Grade_Feature_Line.Save_Grade_Form()
                    frm_Grade_Feature_Line.Best_Fit_Elevation_Again()
                    Vol = frm_Grade_Feature_Line.Save_Grade_Form()
                    ' Create_Surface stays unchecked for every remaining grade and is checked
                    ' again only in the restore step.
                    frm_Grade_Feature_Line.Create_Surface.CheckState = CheckState.Unchecked
                    Vol = frm_Grade_Feature_Line.Calculate_Volumes((frm_Grade_Feature_Line.Design_Surface.Text), (frm_Grade_Feature_Line.Natural_Surface.Text))
                    VolumeArc = frm_Grade_Feature_Line.a_Grade.Text

                    Grade_Incline = CStr(1 / frm_Grade_Feature_Line.a_Grade.Text * 100)
                    Grade_Incline = Math.Round(Grade_Incline, 0, MidpointRounding.AwayFromZero)
                    ' A failure while building one alternate row is swallowed, so that row may be
                    ' partial or missing and the loop moves on to the next grade.
                    Try
                        'Design Surface
                        New_item = frm_Batch_Report.Batch_Output.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
                        'Grade
                        New_item.SubItems.Add(frm_Grade_Feature_Line.a_Grade.Text)
                        'Slope
                        New_item.SubItems.Add(CStr(Grade_Incline))
                        'Hinge Point Z
                        New_item.SubItems.Add(frm_Grade_Feature_Line.Hinge_Point_Z.Text)
                        'Minimum Elevation
                        New_item.SubItems.Add(Bays(1).Min_Elevation)

                        'Bearing
                        New_item.SubItems.Add(frm_Grade_Feature_Line.Bearing.Text)
                        'To CUT/FILL
                        New_item.SubItems.Add(frm_Grade_Feature_Line.To_CUT.Text)
                        'To Fill
                        New_item.SubItems.Add(frm_Grade_Feature_Line.To_FILL.Text)
                        '% Cut/Fill
                        New_item.SubItems.Add(frm_Grade_Feature_Line.CUTHA_Text.Text)
                        'Total CUT/FILL
                        New_item.SubItems.Add(frm_Grade_Feature_Line.TC_Text.Text)
                        'Rock Total
                        New_item.SubItems.Add(frm_Grade_Feature_Line.RT_Text.Text)
                        'Total Haul
                        New_item.SubItems.Add(frm_Grade_Feature_Line.Haul_Text.Text)
                        'Absolute Cut/Fill
                        New_item.SubItems.Add(frm_Grade_Feature_Line.ABS_CUTFILL.Text)
                        ' Two blank cells are added so the row has indices 13 and 14. They are
                        ' then filled through the last list item, which is the row just added: a
                        ' grade of 1.5 shows as "1.5%", followed by the batch elevation.
                        New_item.SubItems.Add("")
                        'Batch Elevation
                        New_item.SubItems.Add("")
                        frm_Batch_Report.Batch_Output.Items(frm_Batch_Report.Batch_Output.Items.Count - 1).SubItems(13).Text = (frm_Grade_Feature_Line.a_Grade.Text + "%")
                        frm_Batch_Report.Batch_Output.Items(frm_Batch_Report.Batch_Output.Items.Count - 1).SubItems(14).Text = (frm_Grade_Feature_Line.Batch_Z.Text)
                    Catch ex5 As Exception
                    End Try
                Next
                ' The saved grade and hinge elevation go back into the form before the backup is
                ' reloaded, and Create_Surface is checked again. Any failure here is ignored so
                ' the next bay still runs.
                Try
                    frm_Grade_Feature_Line.a_Grade.Text = Grade_Original
                    frm_Grade_Feature_Line.Hinge_Point_Z.Text = Elevation_Down
                    frm_Grade_Feature_Line.Load_Grade_Form_BU(frm_Outputs.BR_List.Items(j).Text)
                    frm_Grade_Feature_Line.Create_Surface.CheckState = CheckState.Checked
                Catch ex5 As Exception
                End Try
            Next

        Catch ex As Exception
            ' j still holds the index of the failing bay, so j + 1 matches the one-based number
            ' shown in the progress title.
            MsgBox("Batch report stopped at bay " & (j + 1) & ", the report is incomplete: " & ex.Message)
        End Try
        ' These lines run after normal completion and after a caught error. ShowModelessDialog
        ' leaves AutoCAD usable while the report is open.
        frm_Outputs.Text = "Outputs"
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Batch_Report)
    End Function
End Class
