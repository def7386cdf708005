' Runs the grading form's cut/fill balance checks and two routines that search for a balanced bay
' design, one by shifting the hinge point elevation and one by changing the grade. Both routines
' follow the same path: grade the bay with Grade_Bay, copy this form's surface names into
' frm_Create_Edit_Bay, build the calculation grid and volume surface there, run a frm_VolTri
' search on the temporary "_Volume" surface, delete that surface, then write the result back and
' regrade. State passes between steps through the form's text boxes, with Save_Grade_Form called
' between them.
Option Strict Off
Option Explicit On
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recalculates, then colours the totals green only when the cut/fill ratio lies strictly
    ''' inside CF_Ratio ± CF_Buffer. With ratio 1.1 and buffer 0.1, cut 550 and fill 500 give 1.1,
    ''' which is green. A fill of 0 gives Infinity or NaN, which fails both tests, so the boxes turn
    ''' white.
    ''' </summary>
    Private Sub CommandButton4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton4.Click

        Calc_Button()

        Dim CF_Low, Curr_Ratio, CF_High As Double
        CF_Low = Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer
        CF_High = Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer
        Dim Total_Cut, Total_Fill As Double
        ' With Option Strict Off the text converts implicitly, so non-numeric text throws here.
        Total_Cut = To_CUT.Text
        Total_Fill = To_FILL.Text
        Curr_Ratio = Total_Cut / Total_Fill

        If Curr_Ratio > CF_Low And Curr_Ratio < CF_High Then
            To_CUT.BackColor = System.Drawing.Color.LightGreen
            To_FILL.BackColor = System.Drawing.Color.LightGreen
        Else
            To_CUT.BackColor = System.Drawing.Color.White
            To_FILL.BackColor = System.Drawing.Color.White
        End If

    End Sub

    ''' <summary>
    ''' Before saving, converts a slope of 1:n to a grade percent so the grade is always stored as a
    ''' grade: a slope of 50 gives (1/50)*100 = 2.
    ''' </summary>
    Private Sub CommandButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton5.Click
        Dim ErrString As String
        Dim chk_Grade_Slope As Double
        ' The mode is detected by the label's exact text, spaces included, so that text must match
        ' wherever it is set.
        If Change_GS.Text = "Slope           -1:" Then
            chk_Grade_Slope = (1 / a_Slope1.Text) * 100
            a_Grade.Text = chk_Grade_Slope
            Grade_Sign.Visible = True
            Change_GS.Text = "Grade            -"
        End If

        Save_Settings_File()

        ErrString = Save_Grade_Form()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Delegates wholly to Bay_Best_Fit.
    ''' </summary>
    Private Sub CommandButton7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton7.Click

        Bay_Best_Fit()

    End Sub

    ''' <summary>
    ''' Finds the hinge elevation offset that brings the cut/fill ratio into the configured band,
    ''' then regrades the bay at that elevation and recalculates volumes.
    ''' </summary>
    Public Sub Best_Fit_Elevation_Again()
        Dim NatualSurface As AeccSurface
        Dim Sites As AeccSites
        Dim DSams As AeccTinVolumeSurface
        Dim Surfaces As AeccSurfaces
        Dim ErrString As String
        Dim Calc_Ele As Double
        Dim Not_Right_Answer As Boolean
        Dim bstfit As Double

        Surfaces = g_oDocument.Surfaces
        Sites = g_oDocument.Sites

        Surfaces = g_oDocument.Surfaces
        NatualSurface = Surfaces.Item(Natural_Surface.Text)

        ' Set here and reset at the end of the Try or in its Catch, so it stays True only if
        ' anything throws before the Try.
        frm_Create_Edit_Bay.Volume_Center = True ' This forces code in the bay creation to use the Calculation center, not DS.

        ' These calls run outside the Try, so an exception here leaves Volume_Center True, as
        ' noted above.
        Calc_Ele = frm_Grade_Feature_Line.BestGradeFromAlignment(oFeature, frm_Grade_Feature_Line.Feature_Line.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, oFeature.PointsCount + 1, frm_Grade_Feature_Line.a_Grade.Text, Hinge_Point_Z.Text, Design_Surface.Text)

        Calc_Ele = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Design_Surface.Text, "1", Natural_Surface.Text)

        Calc_Ele = frm_Grade_Feature_Line.Save_Grade_Form()

        ' Performs the same slope-to-grade conversion as the save button, so Grade_Bay receives a
        ' grade percent.
        If Change_GS.Text = "Slope           -1:" Then
            a_Grade.Text = (1 / a_Slope1.Text) * 100
            Grade_Sign.Visible = True
            Change_GS.Text = "Grade            -"
        End If

        Try
            Me.Text = "Calculating Volumes..."

            ' Grades once at hinge elevation 0, then again at the elevation in Hinge_Pont_Z. That
            ' second result is the base the offset found below is added to.
            Hinge_Point_Z.Text = 0
            Calc_Ele = Save_Grade_Form()
            Calc_Ele = Grade_Bay(Me.Feature_Line.Text, Me.Hinge_Point_Ch.SelectedIndex, Me.GA_X.Text, Me.GA_Y.Text, Me.Hinge_Point_Ch.Items.Count, Me.a_Grade.Text, 0, Design_Surface.Text)

            Me.Hinge_Point_Z.Text = Me.Hinge_Pont_Z.Text
            Calc_Ele = Save_Grade_Form()
            Calc_Ele = Grade_Bay(Me.Feature_Line.Text, Me.Hinge_Point_Ch.SelectedIndex, Me.GA_X.Text, Me.GA_Y.Text, Me.Hinge_Point_Ch.Items.Count, Me.a_Grade.Text, Me.Hinge_Pont_Z.Text, Design_Surface.Text)

            ' The grid and volume code in frm_Create_Edit_Bay reads its own controls, so they are
            ' first loaded with this form's surfaces, and the design list is reduced to that
            ' single name.
            frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
            frm_Create_Edit_Bay.Design_Surface.Items.Clear()
            frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
            frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text

            Calc_Ele = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Design_Surface.Text, "1", Natural_Surface.Text)
            Calc_Ele = Save_Grade_Form()
            Me.Text = "Calculating Balance..."

            Try

                frm_Create_Edit_Bay.Build_Volume_Surface()
                bstfit = 0

                ' Coarse-to-fine search. bstfit is both the start and the output, and each later
                ' pass runs only while Not_Right_Answer stays False. Passes use steps of 0.1, 0.01
                ' and 0.001, and each starts a little below the previous result. A first result of
                ' 0.3, for example, restarts at 0.2 with step 0.01.
                Call frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", 0 - 0.5, 10, 0.1, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, bstfit, Not_Right_Answer)

                If Not_Right_Answer = False Then
                    bstfit = bstfit - 0.1
                    Call frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", bstfit, 20, 0.01, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, bstfit, Not_Right_Answer)
                End If

                If Not_Right_Answer = False Then
                    bstfit = bstfit - 0.05
                    Call frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", bstfit, 100, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, bstfit, Not_Right_Answer)
                End If

                If Not_Right_Answer = False Then
                    bstfit = bstfit - 0.5
                    ' The last pass backs off 0.5 and takes 1000 steps of 0.001, a span of 1.0.
                    Call frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", bstfit, 1000, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, bstfit, Not_Right_Answer)
                End If

                ' If any Best_Fit_Elevation call throws, this delete is skipped, and the Catch
                ' deletes the surface and passes the error to the outer Catch.
                frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
            Catch ex1 As Exception
                ' Deletes the temporary surface on failure too, then rethrows so the outer Catch
                ' resets the form.
                frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
                Throw
            End Try
            ' FormatNumber rounds to four places and returns text that converts back to Double, so
            ' 0.123456 becomes 0.1235.
            bstfit = FormatNumber(bstfit, 4)
            ' String plus Double is numeric addition under these options, so "100.5" plus 0.1235
            ' gives 100.6235.
            Hinge_Point_Z.Text = Hinge_Pont_Z.Text + bstfit
            Calc_Ele = Save_Grade_Form()


            Me.Text = "Re-calculating Volumes..."

            Calc_Ele = Grade_Bay(Me.Feature_Line.Text, Me.Hinge_Point_Ch.SelectedIndex, Me.GA_X.Text, Me.GA_Y.Text, Me.Hinge_Point_Ch.Items.Count, Me.a_Grade.Text, Me.Hinge_Point_Z.Text, Design_Surface.Text)

            frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
            frm_Create_Edit_Bay.Design_Surface.Items.Clear()
            frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
            frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text

            Calc_Ele = Calculate_Volumes(Design_Surface.Text, Natural_Surface.Text)

            Calc_Ele = Save_Grade_Form()

            ' Resets the flag on the success path. The Catch below resets it on failure.
            frm_Create_Edit_Bay.Volume_Center = False ' This stops the forcing of the volume creation to use calculation center, goes back to DESIGN SURFACE.
            Me.Text = "Create/Edit Bay"

        Catch ex As Exception
            ' Errors from any step in the Try end here, including those rethrown after the volume
            ' surface is deleted.
            frm_Create_Edit_Bay.Volume_Center = False
            Me.Text = "Create/Edit Bay"
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the grade that balances cut and fill while the hinge elevation stays fixed, using one
    ''' fine search pass. It has no Try and never sets Volume_Center, so any exception reaches the
    ''' caller and the title is left as the last status.
    ''' </summary>
    Public Sub Best_Fit_Grade_Again()
        ' Assigning Nothing to a Double gives 0.
        Dim bestFitGrade As Double = Nothing
        Dim Calc_Ele As String

        Me.Text = "Calculating Volumes..."
        ' The grade is zeroed before the first grading, so the grid and volume surface are built
        ' from a flat design.
        Me.a_Grade.Text = 0
        Calc_Ele = Me.Grade_Bay(Me.Feature_Line.Text, Me.Hinge_Point_Ch.SelectedIndex, Me.GA_X.Text, Me.GA_Y.Text, Me.Hinge_Point_Ch.Items.Count, Me.a_Grade.Text, Me.Hinge_Point_Z.Text, Design_Surface.Text)

        frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
        frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text

        Calc_Ele = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Design_Surface.Text, "1", Natural_Surface.Text)
        Calc_Ele = Save_Grade_Form()

        Me.Text = "Calculating Balance..."
        frm_Create_Edit_Bay.Build_Volume_Surface()

        ' Single pass starting at grade 0 with 1000 steps of 0.001. The result comes back in
        ' bestFitGrade.
        frm_VolTri.Best_Fit_Grade(frm_Grade_Feature_Line.Design_Surface.Text & "_Volume", 0, 1000, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, bestFitGrade)

        frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")

        ' Stores the grade and then regrades with it, so the final volumes reflect the balanced
        ' grade.
        a_Grade.Text = bestFitGrade
        Save_Grade_Form()
        Me.Text = "Re-calculating Volumes..."

        Calc_Ele = Me.Grade_Bay(Me.Feature_Line.Text, Me.Hinge_Point_Ch.SelectedIndex, Me.GA_X.Text, Me.GA_Y.Text, Me.Hinge_Point_Ch.Items.Count, Me.a_Grade.Text, Me.Hinge_Point_Z.Text, Design_Surface.Text)

        frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
        frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text

        Calc_Ele = Calculate_Volumes(Design_Surface.Text, Natural_Surface.Text)

        Calc_Ele = Save_Grade_Form()

        Me.Text = "Create/Edit Bay"


    End Sub

End Class
