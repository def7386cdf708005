' Regrades bays listed in the batch report at the grade entered on this form and writes the
' results back into their rows. Edit_Entry1 drives the grading form through a fixed sequence: back
' up its grade and hinge values, grade twice, build a volume surface, search for an elevation
' offset, add that offset to the hinge Z, then restore the backed-up values. The other forms' text
' boxes are the shared state, so each call both reads and overwrites them. The grade and slope
' boxes update each other, and a bearing can be picked from two points in the drawing.
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Interop.Common

Public Class Override_Entry


    Private Sub Override_Entry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Regrades the bay named aBay_Name and fills row Bay_Index of the batch list's SelectedItems,
    ''' leaving the grading form's grade, hinge Z and volume-centre flag as they were before the
    ''' call.
    ''' </summary>
    Sub Edit_Entry1(ByVal aBay_Name As String, ByVal Bay_Index As Integer)

        Dim ASR As String
        Dim Percent As Double


        Dim ABearing As Double
        Dim Redraw_Surface As Boolean = False
        ' The last feature line whose name matches becomes the grading form's oFeature; if none
        ' matches, oFeature keeps whatever it held before.
        For a = 0 To ThisDrawing.ModelSpace.Count - 1
            Dim oItem As Object = ThisDrawing.ModelSpace.Item(a)
            Dim ObjName As String = oItem.ObjectName
            If ObjName = "AeccDbFeatureLine" Then

                Dim oFeature As AeccLandFeatureLine = oItem
                If oFeature.Name = aBay_Name = True Then
                    frm_Grade_Feature_Line.oFeature = oFeature
                End If
            End If

        Next
        frm_Grade_Feature_Line.Load_Bay(aBay_Name)

        frm_Create_Edit_Bay.Natural_Surface.Text = frm_Grade_Feature_Line.Natural_Surface.Text
        ' The design-surface list is cut down to the bay's own name so later surface lookups can
        ' only resolve to this bay.
        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        frm_Create_Edit_Bay.Design_Surface.Items.Add(aBay_Name)
        frm_Create_Edit_Bay.Design_Surface.Text = aBay_Name

        ' Taken before any grading changes the boxes; both the normal path and the Catch restore
        ' from these.
        Dim a_Grade_bu As Double = frm_Grade_Feature_Line.a_Grade.Text
        Dim Hinge_Point_Z_bu As Double = frm_Grade_Feature_Line.Hinge_Point_Z.Text

        frm_Grade_Feature_Line.Save_Grade_Form_BU()

        frm_Create_Edit_Bay.Volume_Center = True

        ASR = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)

        frm_Grade_Feature_Line.Hinge_Point_Z.Text = CStr(0)     'temp remove base fill height

        ASR = frm_Grade_Feature_Line.Save_Grade_Form


        'a grade is based on the hinge point and needed back to front slope
        ASR = frm_Grade_Feature_Line.Grade_Bay2(frm_Grade_Feature_Line.oFeature, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, frm_Grade_Feature_Line.a_Grade.Text, frm_Grade_Feature_Line.Hinge_Point_Z.Text, frm_Grade_Feature_Line.Design_Surface.Text)

        ' For the second grading pass, the hinge Z comes from the Hinge_Pont_Z box and the grade
        ' from this form's a_Grade, so the bay is regraded at the override grade.
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = frm_Grade_Feature_Line.Hinge_Pont_Z.Text

        frm_Grade_Feature_Line.a_Grade.Text = a_Grade.Text
        ASR = frm_Grade_Feature_Line.Save_Grade_Form 'reset base filld heigh back to prior
        ASR = frm_Grade_Feature_Line.Grade_Bay2(frm_Grade_Feature_Line.oFeature, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, frm_Grade_Feature_Line.a_Grade.Text, frm_Grade_Feature_Line.Hinge_Point_Z.Text, frm_Grade_Feature_Line.Design_Surface.Text)

        ASR = (frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, aBay_Name, "1", frm_Grade_Feature_Line.Natural_Surface.Text))

        ASR = frm_Grade_Feature_Line.Save_Grade_Form


        frm_Create_Edit_Bay.Build_Volume_Surface()
        Dim Grade_Level As Double = 0
        Dim MaxZ As Boolean
        ' Three calls are made on the "_Volume" surface, each given a smaller increment (0.1,
        ' 0.01, 0.001) and the same ratio band, CF_Ratio ± CF_Buffer. The code reads Grade_Level
        ' back after each call and starts the next one just below it, 0.1 lower and then 0.02
        ' lower.
        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", -0.5, 11, 0.1, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, Grade_Level, MaxZ)
        Grade_Level = Grade_Level - 0.1
        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", Grade_Level, 21, 0.01, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, Grade_Level, MaxZ)
        Grade_Level = Grade_Level - 0.02
        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", Grade_Level, 41, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, Grade_Level, MaxZ)
        Grade_Level = FormatNumber(Grade_Level, 3)

        ' When MaxZ comes back False, the search is rerun from scratch with the band widened by
        ' half. For example, with CF_Ratio 1.0 and CF_Buffer 0.1 the band grows from 0.9–1.1 to
        ' 0.85–1.15.
        If MaxZ = False Then
            'Need to redo if no solution can be found
            Grade_Level = 0
            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", -0.5, 11, 0.1, Calc_Settings.CF_Ratio - (Calc_Settings.CF_Buffer * 1.5), Calc_Settings.CF_Ratio + (Calc_Settings.CF_Buffer * 1.5), 0, Grade_Level, MaxZ)
            Grade_Level = Grade_Level - 0.1
            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", Grade_Level, 21, 0.01, Calc_Settings.CF_Ratio - (Calc_Settings.CF_Buffer * 1.5), Calc_Settings.CF_Ratio + (Calc_Settings.CF_Buffer * 1.5), 0, Grade_Level, MaxZ)
            Grade_Level = Grade_Level - 0.02
            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", Grade_Level, 40, 0.001, Calc_Settings.CF_Ratio - (Calc_Settings.CF_Buffer * 1.5), Calc_Settings.CF_Ratio + (Calc_Settings.CF_Buffer * 1.5), 0, Grade_Level, MaxZ)
            Grade_Level = FormatNumber(Grade_Level, 3)
        End If
        ' The temporary volume surface is removed once the search no longer needs it.
        frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")

        Grade_Level = FormatNumber(Grade_Level, 3)

        ' The text is converted to a number before adding, so "12.500" with a Grade_Level of 0.125
        ' becomes 12.625. The grading is then saved and the volumes recomputed at that height.
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = frm_Grade_Feature_Line.Hinge_Point_Z.Text + Grade_Level
        ASR = frm_Grade_Feature_Line.Save_Grade_Form
        ASR = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)

        Try
            ' Turns the grade into a "1 in N" figure. For example, a grade of 2.5 gives 1 / 2.5 *
            ' 100 = 40, and halves round away from zero.
            ABearing = CStr(1 / frm_Grade_Feature_Line.a_Grade.Text * 100)
            ABearing = Math.Round(CDbl(ABearing), 0, MidpointRounding.AwayFromZero)
            ' Columns 1–12 receive the grade, its 1-in-N figure, hinge Z, minimum elevation,
            ' bearing, then the cut, fill and haul figures shown on the grading form.
            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(1).Text = frm_Grade_Feature_Line.a_Grade.Text
            frm_Batch_Report.Batch_Output.SelectedItems(Bay_Index).SubItems(2).Text = ABearing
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


            ' Puts back the grade and hinge Z saved before grading. If writing the row fails,
            ' the Catch below puts them back instead.
            frm_Grade_Feature_Line.a_Grade.Text = a_Grade_bu
            frm_Grade_Feature_Line.Hinge_Point_Z.Text = Hinge_Point_Z_bu
            frm_Grade_Feature_Line.Bearing.Text = Percent
            frm_Create_Edit_Bay.Volume_Center = False 'reset back to centered  on the volumes 

            frm_Grade_Feature_Line.Load_Grade_Form_BU(frm_Grade_Feature_Line.Design_Surface.Text)
            ASR = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)
        Catch ex As Exception
            frm_Grade_Feature_Line.a_Grade.Text = a_Grade_bu
            frm_Grade_Feature_Line.Hinge_Point_Z.Text = Hinge_Point_Z_bu
            frm_Create_Edit_Bay.Volume_Center = False
        End Try

    End Sub
    ''' <summary>
    ''' COM document for the active drawing, used for model-space iteration, point picking and
    ''' temporary lines.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return CType(Application.DocumentManager.MdiActiveDocument.GetAcadDocument(), Autodesk.AutoCAD.Interop.AcadDocument)
        End Get
    End Property


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Acts only while the user is typing in a_Grade. This stops a_Slope1's own write-back from
    ''' triggering another update here. For example, 2.5 shows 40. Non-numeric text raises an error
    ''' that is ignored.
    ''' </summary>
    Private Sub a_Grade_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles a_Grade.TextChanged
        Try
            If a_Grade.Focused = True Then
                Dim ABearing As Double
                Dim aGrade As Double
                aGrade = a_Grade.Text
                ABearing = CStr(1 / a_Grade.Text * 100)
                ABearing = Math.Round(CDbl(ABearing), 0, MidpointRounding.AwayFromZero)
                a_Slope1.Text = CStr(ABearing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of the grade handler: 40 gives 100 / 40 = 2.5000, formatted to four decimals.
    ''' The Focused test again keeps the two handlers from feeding each other.
    ''' </summary>
    Private Sub a_Slope1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles a_Slope1.TextChanged
        Try
            If a_Slope1.Focused = True Then

                Dim ABearing As Double
                Dim aGrade As Double
                aGrade = Val(a_Grade.Text)
                ABearing = CStr(1 / a_Slope1.Text * 100)
                a_Grade.Text = FormatNumber(ABearing, 4, TriState.False)
            End If
        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Fills the override boxes from the first selected row's grade, hinge Z and bearing columns,
    ''' so at least one row must be selected.
    ''' </summary>
    Sub aInit()


        Me.a_Grade.Text = frm_Batch_Report.Batch_Output.SelectedItems(0).SubItems(1).Text
        Me.Hinge_Point_Z.Text = frm_Batch_Report.Batch_Output.SelectedItems(0).SubItems(3).Text
        Me.Bearing.Text = frm_Batch_Report.Batch_Output.SelectedItems(0).SubItems(5).Text
    End Sub

    ''' <summary>
    ''' Works through the list by index into SelectedItems. An index past the selection throws, and
    ''' each row's error is swallowed so the loop carries on. The full regrade runs before the Set
    ''' options, so any checked Set option overwrites the column it just computed.
    ''' </summary>
    Private Sub CommandButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton5.Click
        For i = 0 To frm_Batch_Report.Batch_Output.Items.Count - 1
            Try
                Me.Text = ("Calculating...")
                If HP_Calculate.Checked = True Then
                    Edit_Entry1(frm_Batch_Report.Batch_Output.SelectedItems(i).Text, i)
                End If

                If HP_Set.Checked = True Then
                    frm_Batch_Report.Batch_Output.SelectedItems(i).SubItems(3).Text = Hinge_Point_Z.Text

                End If
                If Bearing_Set.Checked = True Then
                    frm_Batch_Report.Batch_Output.SelectedItems(i).SubItems(5).Text = Bearing.Text
                End If
                If Grade_Set.Checked = True Then
                    frm_Batch_Report.Batch_Output.SelectedItems(i).SubItems(1).Text = Me.a_Grade.Text
                End If

            Catch ex As Exception

            End Try
        Next i
        Me.Close()

    End Sub
    Private Sub CommandButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton10.Click

        Dim acLine As AcadLine
        Dim Point1
        Dim Point2
        Dim Angle As Double
        ' Get a new Editor object for the active drawing
        Dim acDocEd As Editor = _
             Application.DocumentManager.MdiActiveDocument.Editor

        ' Hands control to the drawing for point picking while this form is set aside, and gives
        ' it back when the Using block ends.
        Using acInteraction As EditorUserInteraction = acDocEd.StartUserInteraction(frm_OverrideEntry.Handle)

            ' Your code is executed within the user interaction

            Try
                ' Cancelling a pick raises an error, and the handler then leaves Bearing
                ' unchanged.
                Point1 = ThisDrawing.Utility.GetPoint(, "Select First Point: ")
                Point2 = ThisDrawing.Utility.GetPoint(Point1, "Select Second Point: ")
            Catch ex As Exception
                Exit Sub
            End Try


            ' A temporary line is drawn only to read its angle in radians and is then deleted.
            ' 57.2957795 converts to degrees, so π/2 becomes 90.
            acLine = ThisDrawing.ModelSpace.AddLine(Point1, Point2)
            Angle = acLine.Angle * 57.2957795
            acLine.Delete()
            Bearing.Text = FormatNumber(Angle, Global_Settings.Decimal_Places)

        End Using


    End Sub
End Class
