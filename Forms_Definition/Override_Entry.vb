' Overrides the grade, hinge elevation and bearing for bays listed in the batch report, and can
' regrade each bay and write the results back to its report row. aInit fills the three boxes from
' the first selected row. The run button then loops over the rows and, depending on the check
' boxes, regrades each bay through Edit_Entry1 or copies the typed values into columns 1, 3 and 5.
' Edit_Entry1 drives the grading, bay and volume forms in a fixed order: back up the grading form,
' grade at the override values, search for a hinge offset that balances cut and fill, write the
' row, then reload the backup. The grade and slope boxes keep each other in step, and a two-point
' pick in the drawing sets the bearing.
Imports DORMELIASiteLevellerLicenseService

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices

Imports Autodesk.AutoCAD.EditorInput
Imports Acm = Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports Acon = Autodesk.AutoCAD.ApplicationServices.DocumentExtension

Public Class Override_Entry

    Private Sub Override_Entry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Regrades one bay with this form's grade and writes the results into selected row Bay_Index
    ''' of the batch report. The forms share state through their text boxes, so the grading form is
    ''' saved after each change to its boxes and before the next grading or volume call that uses
    ''' them.
    ''' </summary>
    Sub Edit_Entry1(ByVal aBay_Name As String, ByVal Bay_Index As Integer)

        Dim accepted As Boolean = False

        Dim iterations As Boolean

        'Get Feature line here
        Dim aEnt As Object
        Dim objnames As String
        ' If several feature lines share the bay name, the last match wins. If none matches,
        ' oFeature keeps whatever it held before.
        For i = 0 To ThisDrawing.ModelSpace.Count - 1
            aEnt = ThisDrawing.ModelSpace.Item(i)

            Select Case aEnt.ObjectName
                Case "AeccDbFeatureLine"
                    Dim Line1 = CType(aEnt, Autodesk.AECC.Interop.Land.AeccLandFeatureLine)
                    If Line1.Name = aBay_Name Then
                        frm_Grade_Feature_Line.oFeature = Line1

                    End If

            End Select
        Next


        frm_Grade_Feature_Line.Load_Bay(aBay_Name)
        frm_Create_Edit_Bay.Natural_Surface.Text = frm_Grade_Feature_Line.Natural_Surface.Text
        ' Leaves the bay form's design surface list holding only this bay's name.
        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        frm_Create_Edit_Bay.Design_Surface.Items.Add(aBay_Name)
        frm_Create_Edit_Bay.Design_Surface.Text = aBay_Name


        Dim a_Grade As Double
        Dim Hinge_Point_Z As Double
        Dim tBearing As Double


        ' The bay's loaded grade and hinge Z are kept here so they can be put back at the end. A
        ' non-numeric box throws out of Edit_Entry1, and the batch loop's Catch absorbs it.
        a_Grade = CType(frm_Grade_Feature_Line.a_Grade.Text, Double)
        Hinge_Point_Z = CType(frm_Grade_Feature_Line.Hinge_Point_Z.Text, Double)
        frm_Grade_Feature_Line.Save_Grade_Form_BU()

        frm_Create_Edit_Bay.Volume_Center = True
        frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)
        ' The first Grade_Bay2 call below grades with hinge Z at 0 and the grade still as loaded
        ' for the bay.
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = CType(0, String)


        frm_Grade_Feature_Line.Save_Grade_Form()
        frm_Grade_Feature_Line.Grade_Bay2(frm_Grade_Feature_Line.oFeature, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, CType(frm_Grade_Feature_Line.GA_X.Text, Double), CType(frm_Grade_Feature_Line.GA_Y.Text, Double), frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, CType(frm_Grade_Feature_Line.a_Grade.Text, Double), CType(frm_Grade_Feature_Line.Hinge_Point_Z.Text, Double), frm_Grade_Feature_Line.Design_Surface.Text)


        ' The second pass takes its hinge Z from the Hinge_Pont_Z box and its grade from this
        ' form, so the bay is regraded at the override grade.
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = frm_Grade_Feature_Line.Hinge_Pont_Z.Text
        frm_Grade_Feature_Line.a_Grade.Text = Me.a_Grade.Text


        frm_Grade_Feature_Line.Save_Grade_Form()

        frm_Grade_Feature_Line.Grade_Bay2(frm_Grade_Feature_Line.oFeature, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, CType(frm_Grade_Feature_Line.GA_X.Text, Double), CType(frm_Grade_Feature_Line.GA_Y.Text, Double), frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, CType(frm_Grade_Feature_Line.a_Grade.Text, Double), CType(frm_Grade_Feature_Line.Hinge_Point_Z.Text, Double), frm_Grade_Feature_Line.Design_Surface.Text)


        ' Builds the grid and the volume surface that the search below reads by the name
        ' Feature_Line plus "_Volume". That surface is deleted once the search is done.
        frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, aBay_Name, "1", frm_Grade_Feature_Line.Natural_Surface.Text)
        frm_Grade_Feature_Line.Save_Grade_Form()
        frm_Create_Edit_Bay.Build_Volume_Surface()


        Dim DeltaFill As Double

        DeltaFill = 0

        Dim bCalc_Error As Boolean
        ' Coarse-to-fine search with steps of 0.1, 0.01 and 0.001 and counts of 11, 21 and 41,
        ' inside the band CF_Ratio ± CF_Buffer. Read as start, count and step, the first pass
        ' spans -0.5 to +0.5. Each later pass starts just below the previous DeltaFill: minus 0.1
        ' with 21 steps spans ±0.1, and minus 0.02 with 41 steps spans ±0.02.
        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", -0.5, 11, 0.1, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, DeltaFill, bCalc_Error)
        DeltaFill = DeltaFill - 0.1
        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", DeltaFill, 21, 0.01, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, DeltaFill, bCalc_Error)
        DeltaFill = DeltaFill - 0.02
        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", DeltaFill, 41, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, DeltaFill, bCalc_Error)
        ' FormatNumber returns a string that is converted back to Double, so this rounds to three
        ' decimals, e.g. 0.12345 becomes 0.123.
        DeltaFill = FormatNumber(DeltaFill, 3)
        ' When bCalc_Error is False after the first search, the search reruns from 0 with the band
        ' widened to 1.5 × CF_Buffer. For example, a ratio of 1.0 and a buffer of 0.1 give 0.9–1.1
        ' first and 0.85–1.15 here.
        If Not bCalc_Error Then
            DeltaFill = 0
            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", -0.5, 11, 0.1, Calc_Settings.CF_Ratio - (Calc_Settings.CF_Buffer * 1.5), Calc_Settings.CF_Ratio + (Calc_Settings.CF_Buffer * 1.5), 0, DeltaFill, bCalc_Error)
            DeltaFill = DeltaFill - 0.1
            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", DeltaFill, 21, 0.01, Calc_Settings.CF_Ratio - (Calc_Settings.CF_Buffer * 1.5), Calc_Settings.CF_Ratio + (Calc_Settings.CF_Buffer * 1.5), 0, DeltaFill, bCalc_Error)
            DeltaFill = DeltaFill - 0.02
            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", DeltaFill, 40, 0.001, Calc_Settings.CF_Ratio - (Calc_Settings.CF_Buffer * 1.5), Calc_Settings.CF_Ratio + (Calc_Settings.CF_Buffer * 1.5), 0, DeltaFill, bCalc_Error)
            DeltaFill = FormatNumber(DeltaFill, 3)

        End If

        frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")

        DeltaFill = FormatNumber(DeltaFill, 3)

        ' Applies the found offset to the hinge Z, e.g. 12.5 with a DeltaFill of -0.037 gives
        ' 12.463.
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = CType(CType(frm_Grade_Feature_Line.Hinge_Point_Z.Text, Double) + DeltaFill, String)

        frm_Grade_Feature_Line.Save_Grade_Form()

        frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)
        Try
            ' The slope ratio is 100 divided by the grade, rounded half away from zero. A grade of
            ' 0.8 gives 125, and 3 gives 33.33, which rounds to 33.
            Dim aKey As Double : aKey = CType(1 / CType(frm_Grade_Feature_Line.a_Grade.Text, Double) * 100, String)
            aKey = Math.Round(aKey, 0, MidpointRounding.AwayFromZero)


            ' Columns written are: 1 grade, 2 ratio, 3 adjusted hinge Z, 4 Bays(1).Min_Elevation,
            ' 5 this form's bearing, and 6–12 the grading form's cut, fill and other result boxes.
            ' aInit reads columns 1, 3 and 5 back.
            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(1).Text = frm_Grade_Feature_Line.a_Grade.Text
            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(2).Text = aKey
            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(3).Text = frm_Grade_Feature_Line.Hinge_Point_Z.Text
            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(4).Text = Bays(1).Min_Elevation
            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(5).Text = Bearing.Text

            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(6).Text = frm_Grade_Feature_Line.To_CUT.Text
            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(7).Text = frm_Grade_Feature_Line.To_FILL.Text
            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(8).Text = frm_Grade_Feature_Line.CUTHA_Text.Text
            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(9).Text = frm_Grade_Feature_Line.TC_Text.Text
            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(10).Text = frm_Grade_Feature_Line.RT_Text.Text
            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(11).Text = frm_Grade_Feature_Line.Haul_Text.Text
            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(12).Text = frm_Grade_Feature_Line.ABS_CUTFILL.Text

            ' Puts back the values read before grading. If a row write above throws, the Catch
            ' below puts back the grade and hinge Z instead.
            frm_Grade_Feature_Line.a_Grade.Text = CType(a_Grade, String)
            frm_Grade_Feature_Line.Hinge_Point_Z.Text = CType(Hinge_Point_Z, String)
            frm_Grade_Feature_Line.Bearing.Text = CType(tBearing, String)
            frm_Create_Edit_Bay.Volume_Center = False
            ' Reloads what Save_Grade_Form_BU stored at the start and recalculates, so the grading
            ' form shows the bay as it was before the override.
            frm_Grade_Feature_Line.Load_Grade_Form_BU(frm_Grade_Feature_Line.Design_Surface.Text)
            frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)
        Catch ex As Exception
            frm_Grade_Feature_Line.a_Grade.Text = CType(a_Grade, String)
            frm_Grade_Feature_Line.Hinge_Point_Z.Text = CType(Hinge_Point_Z, String)
            frm_Create_Edit_Bay.Volume_Center = False
        End Try


    End Sub
    ''' <summary>
    ''' Wraps the active managed document as its COM AcadDocument for ModelSpace and Utility. It is
    ''' looked up on each use, so it follows whichever drawing is active.
    ''' </summary>
    Private ReadOnly Property ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return Acon.GetAcadDocument(Acm.DocumentManager.MdiActiveDocument)
        End Get
    End Property
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Me.Close()

    End Sub
    ''' <summary>
    ''' Converts a typed grade to a slope ratio, e.g. 2.5 gives 40. The Focused check means only
    ''' user typing drives the update, so the write into a_Slope1 does not bounce back through its
    ''' handler. Non-numeric text throws and is ignored, leaving a_Slope1 unchanged.
    ''' </summary>
    Private Sub a_Grade_TextChanged(sender As Object, e As EventArgs) Handles a_Grade.TextChanged
        Try
            If a_Grade.Focused Then
                Dim aKey As Double
                Dim aKey1 As Double
                aKey1 = CType(a_Grade.Text, Double)
                aKey = CType(1 / CType(a_Grade.Text, Double) * 100, String)
                aKey = Math.Round(aKey, 0, MidpointRounding.AwayFromZero)
                a_Slope1.Text = CType(aKey, String)
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The inverse of the grade handler: 100 divided by the ratio, shown to four decimals. For
    ''' example, 40 gives 2.5000 and 3 gives 33.3333.
    ''' </summary>
    Private Sub a_Slope1_TextChanged(sender As Object, e As EventArgs) Handles a_Slope1.TextChanged
        Try
            If a_Slope1.Focused Then
                Dim aKey As Double
                aKey = Val(a_Grade.Text)
                aKey = CType(1 / CType(a_Slope1.Text, Double) * 100, String)
                a_Grade.Text = FormatNumber(aKey, 4, TriState.False)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Seeds the boxes from the first selected batch row, using the same columns Edit_Entry1
    ''' writes: 1 grade, 3 hinge Z and 5 bearing.
    ''' </summary>
    Sub aInit()
        a_Grade.Text = frm_Batch_Report.Batch_Output.SelectedItems(0).SubItems(1).Text
        Hinge_Point_Z.Text = frm_Batch_Report.Batch_Output.SelectedItems(0).SubItems(3).Text
        Bearing.Text = frm_Batch_Report.Batch_Output.SelectedItems(0).SubItems(5).Text
    End Sub
    Private Sub CommandButton5_Click(sender As Object, e As EventArgs) Handles CommandButton5.Click
        Dim k As Integer
        Dim a1 As String

        ' The loop counts all items but indexes SelectedItems. Each row runs in its own Try, so a
        ' row that throws is skipped and the loop moves on to the next k.
        For k = 0 To frm_Batch_Report.Batch_Output.Items.Count - 1
            Try
                Me.Text = "Calculating..."

                ' Order matters here. With HP_Calculate and HP_Set both checked, the hinge Z that
                ' Edit_Entry1 wrote to column 3 is then overwritten by this form's value, and
                ' Grade_Set likewise overwrites the computed grade in column 1.
                If HP_Calculate.Checked Then Edit_Entry1(frm_Batch_Report.Batch_Output.SelectedItems(k).Text, k)
                If HP_Set.Checked Then
                    frm_Batch_Report.Batch_Output.SelectedItems(k).SubItems(3).Text = Hinge_Point_Z.Text
                End If
                If Bearing_Set.Checked Then
                    frm_Batch_Report.Batch_Output.SelectedItems(k).SubItems(5).Text = Bearing.Text
                End If
                If Grade_Set.Checked Then
                    frm_Batch_Report.Batch_Output.SelectedItems(k).SubItems(1).Text = a_Grade.Text
                End If
            Catch ex As Exception

            End Try
        Next
        ' The form closes after the loop, whether or not any rows failed.
        Me.Close()
    End Sub


    Private Sub CommandButton10_Click(sender As Object, e As EventArgs) Handles CommandButton10.Click
        Dim ed As Editor =
        Application.DocumentManager.MdiActiveDocument.Editor

        ' Lets the user pick in the drawing while this form's window is stepped aside. Disposing
        ' the interaction at End Using restores the window, including on the Exit Sub path.
        Using docLock As EditorUserInteraction = ed.StartUserInteraction(frm_OverrideEntry.Handle)
            Dim pt1, pt2
            ' Cancelling either pick throws, which ends the command without drawing anything.
            Try
                pt1 = ThisDrawing.Utility.GetPoint(,
                   "Select First Point: ")
                pt2 = ThisDrawing.Utility.GetPoint(pt1,
                   "Select Second Point: ")
            Catch ex As Exception
                Exit Sub
            End Try
            ' A temporary line is drawn only to read its Angle, in radians from the X axis, and is
            ' deleted straight away. 57.2957795 is degrees per radian, so a pick straight along +Y
            ' gives π/2, which becomes 90, formatted to Decimal_Places.
            Dim l = ThisDrawing.ModelSpace.AddLine(pt1, pt2)
            Dim ak As Double
            ak = l.Angle * 57.2957795
            l.Delete()
            Bearing.Text = FormatNumber(ak, CInt(Global_Settings.Decimal_Places), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        End Using
    End Sub
End Class
