' Builds a batch grading report for the bays listed on the outputs form. For each bay it finds the
' feature line with that name and loads the bay into the grading form. It then adds report rows
' for the current grading, an optional best fit and each alternate grade. The grading form's text
' boxes carry both the inputs and the results of each computation, so every row is read straight
' after the step that fills them. Each bay is backed up before it is changed and reloaded from
' that backup afterwards, so later bays and the user start from the saved state.
Imports Acad = Autodesk.AutoCAD.Interop
Imports AcadApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports Aecc = Autodesk.AECC.Interop
Imports Uni = Autodesk.AECC.Interop.UiLand
Imports Autodesk.AECC.Interop
Imports System.Math


Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' For each bay in BR_List this adds a Current row, an optional Best Fit row and one row per
    ''' alternate grade, then restores the bay's grade and hinge elevation. Any exception outside
    ''' the per-row handlers ends the whole batch with a message, and the report is still shown with
    ''' the rows built so far.
    ''' </summary>
    Public Function Run_Batch_Report()

        Try

            ' Both are declared without a type, so their members are bound late through COM at run
            ' time.
            Dim AeccApplication
            Dim AeccDb


            Dim oApplication As Acad.AcadApplication = ThisDrawing.Application
            ' The Civil land application object is fetched by ProgID through the AutoCAD
            ' application. When it comes back as Nothing, Exit Function leaves at once, so the
            ' report form is neither reset nor shown.
            AeccApplication = oApplication.GetInterfaceObject("AeccXUiLand.AeccApplication.12.0")

            If AeccApplication Is Nothing Then
                MsgBox("Error creating AeccXUiLand.AeccApplication.12.0.")
                Exit Function
            End If


            'Create Database and Document Objects
            Dim oAeccDocument = AeccApplication.ActiveDocument
            AeccDb = oAeccDocument.Database

            ' The report form is shown modeless at the end and is disposed when the user closes
            ' it. It is rebuilt only in that case, and otherwise reused with its old rows cleared.
            If frm_Batch_Report.IsDisposed Then frm_Batch_Report = New Batch_Report
            frm_Batch_Report.Batch_Output.Items.Clear()
            frm_Batch_Report.Init()

            Dim Selected As Boolean
            Selected = False

            ' These keep the bay's loaded grade and hinge elevation, so the restore step can put
            ' them back after the alternate grades have overwritten the text boxes.
            Dim Base_Grade As Double
            Dim Hinge_Z As Double

            Dim i As Short
            frm_Outputs.ProgressBar1.Value = 0
            For i = 0 To frm_Outputs.BR_List.Items.Count - 1

                Dim PB_Value As Double
                If frm_Outputs.BR_List.Items.Count > 1 Then
                    ' Progress is set when a bay starts, so it reads 100 only as the last bay
                    ' begins. For example, with 5 bays, i = 2 gives 2 / 4 * 100 = 50. A single bay
                    ' goes straight to 100, which avoids dividing by zero.
                    PB_Value = (i / ((frm_Outputs.BR_List.Items.Count) - 1)) * 100
                Else
                    PB_Value = 100
                End If

                frm_Outputs.ProgressBar1.Value = PB_Value

                frm_Outputs.Text = "Calculating Bay " & i + 1 & " of " & frm_Outputs.BR_List.Items.Count & "..."

                Dim j As Integer
                Dim oFeatureSS As Acad.AcadSelectionSet = Nothing
                ' When several feature lines share the bay name, the last one found wins. When
                ' none match, the bay is skipped.
                oFeatureSS = frm_Grade_Feature_Line.SetSelection("*FEATURE*")
                ' Clearing the feature first keeps the previous bay's feature line from carrying
                ' over, so the Nothing check below finds bays with no match.
                frm_Grade_Feature_Line.oFeature = Nothing
                Dim oObject
                Dim ObjectName As String
                For j = 0 To oFeatureSS.Count - 1
                    oObject = oFeatureSS.Item(j)
                    ObjectName = oObject.ObjectName
                    ' Only feature line objects are cast, so other objects in the selection never
                    ' reach the typed assignment.
                    If ObjectName = "AeccDbFeatureLine" Then
                        Dim oFeature As Aecc.Land.AeccLandFeatureLine
                        oFeature = oObject
                        If oFeature.Name = frm_Outputs.BR_List.Items(i).Text Then
                            frm_Grade_Feature_Line.oFeature = oFeature
                        End If
                    End If
                Next
                If frm_Grade_Feature_Line.oFeature Is Nothing Then
                    MsgBox("No feature line found for bay " & frm_Outputs.BR_List.Items(i).Text & ".")
                    ' A skipped bay adds no rows and needs no restore, because nothing on the
                    ' grading form has been changed yet.
                    Continue For
                End If


                frm_Grade_Feature_Line.Load_Bay(frm_Outputs.BR_List.Items(i).Text)
                ' The text is converted to Double on assignment. Non-numeric text throws here and
                ' ends the whole batch through the outer handler.
                Base_Grade = frm_Grade_Feature_Line.a_Grade.Text
                Hinge_Z = frm_Grade_Feature_Line.Hinge_Point_Z.Text

                ' This backup pairs with Load_Grade_Form_BU in the restore step. It must come
                ' before any grade is changed.
                frm_Grade_Feature_Line.Save_Grade_Form_BU()


                Dim Current As Double
                Dim lvi As ListViewItem
                ' Row layout, shared by all three row kinds: text is the design surface; subitems
                ' 1 to 12 are grade, ratio, hinge Z, minimum elevation, bearing, cut, fill, CUTHA,
                ' TC, RT, haul and ABS_CUTFILL; 13 is the row label; 14 is Batch_Z.
                lvi = frm_Batch_Report.Batch_Output.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
                lvi.BackColor = Color.LightBlue

                lvi.SubItems.Add(frm_Grade_Feature_Line.a_Grade.Text)


                ' The grade is a percentage, so 1 / grade * 100 gives the run per unit of rise. A
                ' grade of 2 gives 50. A grade of 1.6 gives 62.5, which AwayFromZero rounds to 63
                ' rather than 62.
                Current = CStr(1 / frm_Grade_Feature_Line.a_Grade.Text * 100.0#)
                Current = Round(Current, 0, MidpointRounding.AwayFromZero)

                lvi.SubItems.Add(Current)

                lvi.SubItems.Add(frm_Grade_Feature_Line.Hinge_Point_Z.Text)

                lvi.SubItems.Add(Bays(1).Min_Elevation)
                lvi.SubItems.Add(frm_Grade_Feature_Line.Bearing.Text)
                lvi.SubItems.Add(frm_Grade_Feature_Line.To_CUT.Text)
                lvi.SubItems.Add(frm_Grade_Feature_Line.To_FILL.Text)
                lvi.SubItems.Add(frm_Grade_Feature_Line.CUTHA_Text.Text)
                lvi.SubItems.Add(frm_Grade_Feature_Line.TC_Text.Text)
                lvi.SubItems.Add(frm_Grade_Feature_Line.RT_Text.Text)
                lvi.SubItems.Add(frm_Grade_Feature_Line.Haul_Text.Text)
                lvi.SubItems.Add(frm_Grade_Feature_Line.ABS_CUTFILL.Text)
                lvi.SubItems.Add("Current")
                lvi.SubItems.Add(frm_Grade_Feature_Line.Batch_Z.Text)


                ' Volume_Center is set on the frm_Create_Edit_Bay instance, not on Me. It stays
                ' True while Bay_Best_Fit runs and is cleared once that call returns.
                frm_Create_Edit_Bay.Volume_Center = True


                'Best Fit Option
                Dim Volume_Current As String
                If frm_Outputs.IncludeBF.Checked Then
                    Volume_Current = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)
                    ' L1 and L2 are unchecked only for the Bay_Best_Fit call and are checked again
                    ' right after it.
                    frm_Grade_Feature_Line.L1.Checked = False
                    frm_Grade_Feature_Line.L2.Checked = False
                    frm_Grade_Feature_Line.Bay_Best_Fit()
                    frm_Grade_Feature_Line.L1.Checked = True
                    frm_Grade_Feature_Line.L2.Checked = True

                    Dim Best_Grade As Double
                    ' Bay_Best_Fit leaves its result in a_Grade. FormatNumber keeps three
                    ' decimals, so 1.23456 is shown as 1.235. The ratio below still uses the
                    ' unrounded text.
                    Best_Grade = FormatNumber(frm_Grade_Feature_Line.a_Grade.Text, 3,,,)

                    frm_Create_Edit_Bay.Volume_Center = False

                    Current = CStr(1 / frm_Grade_Feature_Line.a_Grade.Text * 100.0#)
                    Current = Round(Current, 0, MidpointRounding.AwayFromZero)

                    Dim lvi1 As ListViewItem
                    lvi1 = frm_Batch_Report.Batch_Output.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)

                    ' Every column after the grade is read after the best fit, so this row shows
                    ' the best-fit state.
                    lvi1.BackColor = Color.LightGreen
                    lvi1.SubItems.Add(Best_Grade)
                    lvi1.SubItems.Add(Current)
                    lvi1.SubItems.Add(frm_Grade_Feature_Line.Hinge_Point_Z.Text)

                    lvi1.SubItems.Add(Bays(1).Min_Elevation)

                    lvi1.SubItems.Add(frm_Grade_Feature_Line.Bearing.Text)
                    lvi1.SubItems.Add(frm_Grade_Feature_Line.To_CUT.Text)
                    lvi1.SubItems.Add(frm_Grade_Feature_Line.To_FILL.Text)
                    lvi1.SubItems.Add(frm_Grade_Feature_Line.CUTHA_Text.Text)
                    lvi1.SubItems.Add(frm_Grade_Feature_Line.TC_Text.Text)
                    lvi1.SubItems.Add(frm_Grade_Feature_Line.RT_Text.Text)
                    lvi1.SubItems.Add(frm_Grade_Feature_Line.Haul_Text.Text)
                    lvi1.SubItems.Add(frm_Grade_Feature_Line.ABS_CUTFILL.Text)
                    lvi1.SubItems.Add("Best Fit")
                    lvi1.SubItems.Add(frm_Grade_Feature_Line.Batch_Z.Text)
                End If

                Dim k As Short
                For k = 0 To frm_Outputs.Alternate_Grades_List.Items.Count - 1

                    frm_Outputs.Text = "Calculating Bay " & i + 1 & " - Grade " & frm_Outputs.Alternate_Grades_List.Items(k) & " %..."

                    Selected = False
                    ' The bay is reloaded for each alternate grade, so each one starts from the
                    ' stored bay rather than from the previous alternate's result.
                    frm_Grade_Feature_Line.Load_Bay(frm_Outputs.BR_List.Items(i).Text)


                    frm_Create_Edit_Bay.Natural_Surface.Text = frm_Grade_Feature_Line.Natural_Surface.Text

                    ' The design surface list is cut down to the bay's own surface, so
                    ' frm_Create_Edit_Bay matches the grading form.
                    frm_Create_Edit_Bay.Design_Surface.Items.Clear()
                    frm_Create_Edit_Bay.Design_Surface.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
                    frm_Create_Edit_Bay.Design_Surface.Text = frm_Grade_Feature_Line.Design_Surface.Text

                    frm_Create_Edit_Bay.Volume_Center = True

                    ' The bay is first saved and regraded with a hinge elevation of zero at its
                    ' loaded grade. The value found in Hinge_Pont_Z is then copied back into
                    ' Hinge_Point_Z.
                    frm_Grade_Feature_Line.Hinge_Point_Z.Text = 0
                    Volume_Current = frm_Grade_Feature_Line.Save_Grade_Form

                    Volume_Current = frm_Grade_Feature_Line.Grade_Bay2(frm_Grade_Feature_Line.oFeature, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, frm_Grade_Feature_Line.a_Grade.Text, frm_Grade_Feature_Line.Hinge_Point_Z.Text, frm_Grade_Feature_Line.Design_Surface.Text)

                    frm_Grade_Feature_Line.Hinge_Point_Z.Text = frm_Grade_Feature_Line.Hinge_Pont_Z.Text
                    ' The alternate grade is written before the next save and the elevation call,
                    ' so both of them run at the alternate grade.
                    frm_Grade_Feature_Line.a_Grade.Text = frm_Outputs.Alternate_Grades_List.Items(k)


                    Volume_Current = frm_Grade_Feature_Line.Save_Grade_Form
                    frm_Grade_Feature_Line.Best_Fit_Elevation_Again()
                    Volume_Current = frm_Grade_Feature_Line.Save_Grade_Form


                    ' Create_Surface stays unchecked for the rest of this bay's alternates and is
                    ' checked again in the restore step.
                    frm_Grade_Feature_Line.Create_Surface.CheckState = CheckState.Unchecked
                    Volume_Current = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)

                    Current = CStr(1 / frm_Grade_Feature_Line.a_Grade.Text * 100.0#)
                    Current = Round(Current, 0, MidpointRounding.AwayFromZero)
                    ' Any error while adding this row is swallowed and the loop moves on to the
                    ' next grade. Because Items.Add runs first, a partly filled row can stay in
                    ' the report.
                    Try
                        Dim lvi2 As ListViewItem

                        lvi2 = frm_Batch_Report.Batch_Output.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
                        lvi2.SubItems.Add(frm_Grade_Feature_Line.a_Grade.Text)
                        lvi2.SubItems.Add(Current)
                        lvi2.SubItems.Add(frm_Grade_Feature_Line.Hinge_Point_Z.Text)
                        lvi2.SubItems.Add(Bays(1).Min_Elevation)
                        lvi2.SubItems.Add(frm_Grade_Feature_Line.Bearing.Text)
                        lvi2.SubItems.Add(frm_Grade_Feature_Line.To_CUT.Text)
                        lvi2.SubItems.Add(frm_Grade_Feature_Line.To_FILL.Text)
                        lvi2.SubItems.Add(frm_Grade_Feature_Line.CUTHA_Text.Text)
                        lvi2.SubItems.Add(frm_Grade_Feature_Line.TC_Text.Text)
                        lvi2.SubItems.Add(frm_Grade_Feature_Line.RT_Text.Text)
                        lvi2.SubItems.Add(frm_Grade_Feature_Line.Haul_Text.Text)

                        lvi2.SubItems.Add(frm_Grade_Feature_Line.ABS_CUTFILL.Text)
                        ' These placeholders fill subitems 13 and 14 so that the indexed writes
                        ' below have slots to write into.
                        lvi2.SubItems.Add("")
                        lvi2.SubItems.Add("")

                        ' The last item is the row just added. Its label is the grade with a
                        ' percent sign, so an alternate grade of 2.5 shows as 2.5%. Alternate rows
                        ' keep the default back color.
                        frm_Batch_Report.Batch_Output.Items(frm_Batch_Report.Batch_Output.Items.Count - 1).SubItems(13).Text = frm_Grade_Feature_Line.a_Grade.Text & "%"
                        frm_Batch_Report.Batch_Output.Items(frm_Batch_Report.Batch_Output.Items.Count - 1).SubItems(14).Text = frm_Grade_Feature_Line.Batch_Z.Text

                    Catch ex As Exception

                    End Try

                Next

                Try
                    ' The saved Double values are written back as text before the backup is
                    ' reloaded. A failure here is swallowed, so the batch goes on to the next bay.
                    frm_Grade_Feature_Line.a_Grade.Text = Base_Grade
                    frm_Grade_Feature_Line.Hinge_Point_Z.Text = Hinge_Z
                    frm_Grade_Feature_Line.Load_Grade_Form_BU(frm_Outputs.BR_List.Items(i).Text)
                    frm_Grade_Feature_Line.Create_Surface.CheckState = CheckState.Checked
                Catch ex As Exception

                End Try

            Next

        Catch ex As Exception
            ' Rows added before the failure stay in the report, and the code below still shows it.
            MsgBox("Batch report stopped at bay " & (i + 1) & ", the report is incomplete: " & ex.Message)
        End Try

        ' These lines run after a normal finish or after the outer handler, but not after the
        ' early Exit Function. The report is shown modeless, so the user can keep working in
        ' AutoCAD while it stays open.
        frm_Outputs.Text = "Outputs"
        AcadApp.ShowModelessDialog(frm_Batch_Report)
    End Function


End Class
