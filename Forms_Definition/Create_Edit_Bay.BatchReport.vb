' Builds a batch grading report for every bay listed in the outputs form by driving the grading
' form through each bay and copying its results into rows of the batch report list view. For each
' bay name it finds the matching feature line, loads the bay, and adds a light blue row for the
' current grade. If best fit is ticked it adds a light green best-fit row, then one row for each
' entry in the alternate grades list. The grading, outputs, report and bay forms, plus the
' Volume_Center flag and Bays(1), are shared state changed along the way. A bay's grade and hinge
' Z are captured and backed up before any recalculation and written back after the bay, so the
' drawing ends on each bay's own values.
Imports ace = Autodesk.AECC.Interop.Land
Imports autonet = Autodesk.AutoCAD.Interop

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns no value that the code sets; the results live in the batch report form, which is
    ''' shown modeless at the end unless the application object came back Nothing, where the jump to
    ''' bye skips the title reset and the report display.
    ''' </summary>
    Function Run_Batch_Report()

        Dim u As Integer
        Dim objBatch_Report As ListViewItem
        Dim Completed As Boolean

        Try

            'temporary application and document
            Dim oAcadApp As autonet.AcadApplication = Me.ThisDrawing.Application
            Dim oApp As Object = oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

            Dim oDoc As Object
            Dim oDatabase As Object
            Dim Grade As Double
            Dim j As Integer

            If oApp Is Nothing Then
                MsgBox("Error creating AeccXUiLand.AeccApplication.13.3.")
                GoTo bye
            End If

            'get active document
            oDoc = oApp.ActiveDocument
            oDatabase = oDoc.Database

            'form
            If frm_Batch_Report.IsDisposed Then
                ' A form closed by the user is disposed and cannot be shown again, so a fresh
                ' report form is created before its list is cleared.
                frm_Batch_Report = New Batch_Report
            End If
            frm_Batch_Report.Batch_Output.Items.Clear()
            'form
            frm_Batch_Report.Init()
            Completed = False
            frm_Outputs.ProgressBar1.Value = 0
            For u = 0 To frm_Outputs.BR_List.Items.Count - 1
                Dim Progress As Double = 100
                If frm_Outputs.BR_List.Items.Count > 1 Then
                    ' Progress spreads over the bays from 0 to 100, e.g. 7 bays with u = 1 gives
                    ' 1/6*100 = 16.67, which becomes 17 when stored in the integer progress value;
                    ' a single bay skips the division and shows 100, avoiding a divide by zero.
                    Progress = (u / (frm_Outputs.BR_List.Items.Count - 1)) * 100
                End If
                frm_Outputs.ProgressBar1.Value = Progress
                frm_Outputs.Text = "Calculating Bay " & u + 1 & " of " & frm_Outputs.BR_List.Items.Count & "..."
                Dim HingePointZ As Double
                Try
                Dim i As Integer
                Dim oSSet_Feature_Line As autonet.AcadSelectionSet = Nothing
                ' The selection set is rebuilt for every bay and may hold other objects matching
                ' the pattern, hence the object name test below.
                oSSet_Feature_Line = frm_Grade_Feature_Line.SetSelection("*FEATURE*") 'feature line selection set


                ' If several feature lines share the bay name, the last one wins. If none matches,
                ' the bay is skipped.
                Dim Found As Boolean = False
                For i = 0 To oSSet_Feature_Line.Count - 1
                    Dim objAcadObject = oSSet_Feature_Line.Item(i)
                    Dim oObject As Object
                    Dim FtName As String
                    oObject = objAcadObject
                    FtName = oObject.ObjectName
                    ' Only objects whose object name is exactly AeccDbFeatureLine are cast and
                    ' compared by name.
                    If FtName = "AeccDbFeatureLine" Then 'it's a feature line, not something else... (alignment...)
                        Dim oFeatureLine As ace.AeccLandFeatureLine = oObject
                        If oFeatureLine.Name = frm_Outputs.BR_List.Items(u).Text Then
                            frm_Grade_Feature_Line.oFeature = oFeatureLine
                            Found = True
                        End If
                    End If
                Next
                If Not Found Then
                    MsgBox("No feature line named " & frm_Outputs.BR_List.Items(u).Text & " was found. This bay was skipped.")
                    ' Continue For goes straight to the next bay, so the restore block at the end
                    ' of the loop body is not run for a skipped bay.
                    Continue For
                End If

                'load batch report
                frm_Grade_Feature_Line.Load_Bay(frm_Outputs.BR_List.Items(u).Text)

                'grade & hinge point z userdialog return
                Grade = frm_Grade_Feature_Line.a_Grade.Text
                ' Both values are read from the form's text before anything is recalculated; text
                ' that is not a number throws here and lands in the per-bay Catch.
                HingePointZ = frm_Grade_Feature_Line.Hinge_Point_Z.Text
                ' This backup is what Load_Grade_Form_BU reads back for this bay once all its rows
                ' are written.
                frm_Grade_Feature_Line.Save_Grade_Form_BU()
                ' Each row is the design surface name followed by 14 sub-items: grade, rounded
                ' ratio, hinge Z, minimum elevation, bearing, cut, fill, four further results,
                ' absolute cut/fill, a label and batch Z.
                objBatch_Report = frm_Batch_Report.Batch_Output.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
                objBatch_Report.BackColor = Drawing.Color.LightBlue
                objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.a_Grade.Text)
                ' The value is 1 / grade * 100, e.g. a grade of 1.5 gives 66.67, rounded to 67;
                ' away-from-zero rounding makes 8 give 12.5 → 13 rather than 12.
                Dim RoundGrade As Double = CStr(1 / frm_Grade_Feature_Line.a_Grade.Text * 100) 'converted to a string first
                'convert back to number and round
                RoundGrade = Math.Round(RoundGrade, 0, MidpointRounding.AwayFromZero)
                objBatch_Report.SubItems.Add(RoundGrade)
                objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.Hinge_Point_Z.Text)
                ' Every row, for every bay, takes its minimum elevation from element 1 of Bays.
                objBatch_Report.SubItems.Add(Bays(1).Min_Elevation)
                objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.Bearing.Text)
                objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.To_CUT.Text)
                objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.To_FILL.Text)
                objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.CUTHA_Text.Text)
                objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.TC_Text.Text)
                objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.RT_Text.Text)
                objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.Haul_Text.Text)
                objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.ABS_CUTFILL.Text)
                objBatch_Report.SubItems.Add("Current")
                objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.Batch_Z.Text)
                '************************
                '***** set volume  center = TRUE to prevent grade line movement
                frm_Create_Edit_Bay.Volume_Center = True

                'Bay Best Fit
                If frm_Outputs.IncludeBF.Checked Then
                    ' Volumes are calculated on the loaded bay before the best fit runs.
                    frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)
                    ' L1 and L2 are cleared only around Bay_Best_Fit and are set checked
                    ' afterwards whatever they held before.
                    frm_Grade_Feature_Line.L1.Checked = False
                    frm_Grade_Feature_Line.L2.Checked = False
                    'bay best fit
                    frm_Grade_Feature_Line.Bay_Best_Fit()
                    frm_Grade_Feature_Line.L1.Checked = True
                    frm_Grade_Feature_Line.L2.Checked = True
                    ' FormatNumber keeps three decimals, e.g. 2.34567 becomes 2.346 in the grade
                    ' column.
                    Dim BestFit_Grade As Double = FormatNumber(frm_Grade_Feature_Line.a_Grade.Text, 3)
                    ' Volume_Center is cleared here only on the best-fit path; the alternate grade
                    ' loop sets it True again on each pass.
                    frm_Create_Edit_Bay.Volume_Center = False
                    RoundGrade = CStr(1 / frm_Grade_Feature_Line.a_Grade.Text * 100) 'converted to a string first
                    'convert back to number and round
                    RoundGrade = Math.Round(RoundGrade, 0, MidpointRounding.AwayFromZero)
                    objBatch_Report = frm_Batch_Report.Batch_Output.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
                    objBatch_Report.BackColor = Drawing.Color.LightGreen
                    objBatch_Report.SubItems.Add(BestFit_Grade)
                    objBatch_Report.SubItems.Add(RoundGrade)
                    objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.Hinge_Point_Z.Text)
                    objBatch_Report.SubItems.Add(Bays(1).Min_Elevation)
                    objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.Bearing.Text)
                    objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.To_CUT.Text)
                    objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.To_FILL.Text)
                    objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.CUTHA_Text.Text)
                    objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.TC_Text.Text)
                    objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.RT_Text.Text)
                    objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.Haul_Text.Text)
                    objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.ABS_CUTFILL.Text)
                    objBatch_Report.SubItems.Add("Best Fit")
                    objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.Batch_Z.Text)
                End If

                'alternate grades
                For j = 0 To frm_Outputs.Alternate_Grades_List.Items.Count - 1
                    ' The title shows the bay number and the alternate grade being calculated,
                    ' e.g. "Calculating Bay 2 - Grade 1.5 %...".
                    frm_Outputs.Text = "Calculating Bay " & u + 1 & " - Grade " & frm_Outputs.Alternate_Grades_List.Items(j) & " %..."
                    'pass selected bay from batch list
                    Completed = False
                    ' The bay is loaded again at the start of every alternate grade pass.
                    frm_Grade_Feature_Line.Load_Bay(frm_Outputs.BR_List.Items(u).Text)

                    'load bay grade form
                    frm_Create_Edit_Bay.Natural_Surface.Text = frm_Grade_Feature_Line.Natural_Surface.Text
                    ' The design surface list on this form is cut down to the one surface of the
                    ' loaded bay.
                    frm_Create_Edit_Bay.Design_Surface.Items.Clear()
                    frm_Create_Edit_Bay.Design_Surface.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
                    frm_Create_Edit_Bay.Design_Surface.Text = frm_Grade_Feature_Line.Design_Surface.Text
                    'set volume center = true to prevent grade line from moving 
                    frm_Create_Edit_Bay.Volume_Center = True


                    ' set value for best fit slope to 0, to ensure that it does NOT update the grade form..
                    frm_Grade_Feature_Line.Hinge_Point_Z.Text = 0
                    '*****
                    frm_Grade_Feature_Line.Save_Grade_Form()
                    ' Grade_Bay2 receives the hinge Z text that was just set to 0.
                    frm_Grade_Feature_Line.Grade_Bay2(frm_Grade_Feature_Line.oFeature, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, frm_Grade_Feature_Line.a_Grade.Text, frm_Grade_Feature_Line.Hinge_Point_Z.Text, frm_Grade_Feature_Line.Design_Surface.Text)
                    ' set hingepoint z on grade form
                    frm_Grade_Feature_Line.Hinge_Point_Z.Text = frm_Grade_Feature_Line.Hinge_Pont_Z.Text
                    ' set grade to alt grade list pickup...
                    frm_Grade_Feature_Line.a_Grade.Text = frm_Outputs.Alternate_Grades_List.Items(j)

                    ' The alternate grade is saved before Best_Fit_Elevation_Again runs, and saved
                    ' again after it.
                    frm_Grade_Feature_Line.Save_Grade_Form()
                    ' this performs MB if grade defined and not zero..
                    frm_Grade_Feature_Line.Best_Fit_Elevation_Again()
                    frm_Grade_Feature_Line.Save_Grade_Form()
                    'surface not created during batch operation
                    frm_Grade_Feature_Line.Create_Surface.CheckState = CheckState.Unchecked
                    '*****
                    frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)

                    ' Same ratio and rounding as the current-grade row, now for the alternate
                    ' grade.
                    RoundGrade = CStr(1 / frm_Grade_Feature_Line.a_Grade.Text * 100) 'converted to a string first
                    'convert back to number and round
                    RoundGrade = Math.Round(RoundGrade, 0, MidpointRounding.AwayFromZero)
                    ' A failure while building a row is swallowed and the loop moves on to the
                    ' next alternate grade, so a row may be left with only some of its columns.
                    Try
                        objBatch_Report = frm_Batch_Report.Batch_Output.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
                        objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.a_Grade.Text)
                        objBatch_Report.SubItems.Add(RoundGrade)
                        objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.Hinge_Point_Z.Text)
                        objBatch_Report.SubItems.Add(Bays(1).Min_Elevation)
                        objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.Bearing.Text)
                        objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.To_CUT.Text)
                        objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.To_FILL.Text)
                        objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.CUTHA_Text.Text)
                        objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.TC_Text.Text)
                        objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.RT_Text.Text)
                        objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.Haul_Text.Text)
                        objBatch_Report.SubItems.Add(frm_Grade_Feature_Line.ABS_CUTFILL.Text)
                        objBatch_Report.SubItems.Add("")
                        objBatch_Report.SubItems.Add("")
                        ' The two empty sub-items added just above make indexes 13 and 14 exist;
                        ' the last item is the row just added, and column 13 gets the grade with a
                        ' percent sign, e.g. "2.5%".
                        frm_Batch_Report.Batch_Output.Items(frm_Batch_Report.Batch_Output.Items.Count - 1).SubItems(13).Text = frm_Grade_Feature_Line.a_Grade.Text & "%"
                        frm_Batch_Report.Batch_Output.Items(frm_Batch_Report.Batch_Output.Items.Count - 1).SubItems(14).Text = frm_Grade_Feature_Line.Batch_Z.Text
                    Catch ex As Exception

                    End Try


                Next j
                Catch ex As Exception
                    ' An error anywhere in a bay ends the rest of that bay's alternates, but the
                    ' restore below still runs.
                    MsgBox("Error calculating bay " & frm_Outputs.BR_List.Items(u).Text & ": " & ex.Message)
                End Try

                ' set the grade back to design surface grade
                Try
                    ' Grade is declared outside the bay loop, so if this bay failed before it was
                    ' read, the previous bay's grade (or 0 for the first bay) is written back.
                    frm_Grade_Feature_Line.a_Grade.Text = Grade
                    frm_Grade_Feature_Line.Hinge_Point_Z.Text = HingePointZ
                    frm_Grade_Feature_Line.Load_Grade_Form_BU(frm_Outputs.BR_List.Items(u).Text)
                    ' Surface creation was switched off for every alternate pass and is switched
                    ' back on after each bay.
                    frm_Grade_Feature_Line.Create_Surface.CheckState = CheckState.Checked
                Catch ex As Exception

                End Try
            Next u
        Catch ex As Exception

        End Try
        ' Runs after the empty outer Catch as well, so the title is reset and the report shown
        ' even if a bay loop failed outright.
        frm_Outputs.Text = "Outputs"
        ' Shown modeless, so the report stays open while the user keeps working in the drawing.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Batch_Report)
bye:

    End Function

End Class
