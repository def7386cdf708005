' Grades a bay feature line against a natural and a design surface, and fills in grade or hinge
' elevation values on the grading form. Bay_Best_Fit runs a grading pass. Depending on the L1 and
' L2 check boxes, it then searches for a hinge-point elevation offset or a grade that brings the
' cut/fill ratio into a tolerance band, writes the result back to the form and regrades. State
' passes through form text boxes and through frm_Create_Edit_Bay, whose Natural_Surface,
' Design_Surface and Volume_Center fields are set before its grid, volume-surface and volume
' routines run. Two pick buttons hide the form, read the natural surface at picked points, then
' show the form again modeless.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput


Partial Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs one best-fit cycle. If L2 alone is checked, it searches for an elevation offset for the
    ''' hinge point. If L1 alone is checked, it searches for a grade. If neither is checked, it
    ''' takes the grade from the BestFit field. If both are checked, only the initial grading pass
    ''' runs. Save_Grade_Form follows almost every field change so later calls read current values.
    ''' </summary>
    Sub Bay_Best_Fit()

        'Determine if starting section definition is a cut or fill
        'ie is the grade feature line above or below the existing surface

        Dim tempGrade As Double

        Dim oSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces = g_oDocument.Surfaces
        Dim oSites As Autodesk.AECC.Interop.Land.AeccSites
        Dim oTinSurface As Autodesk.AECC.Interop.Land.AeccTinVolumeSurface
        Dim oSurface As Autodesk.AECC.Interop.Land.AeccSurface

        oSites = g_oDocument.Sites
        oSurfaces = g_oDocument.Surfaces
        oSurface = oSurfaces.Item(Natural_Surface.Text)

        ' Volume_Center stays True while the grid and volume routines run, and is cleared again at
        ' the end of the normal path.
        frm_Create_Edit_Bay.Volume_Center = True

        Dim yselect As Boolean
        Dim tempelev As Double

        ' GRADE
        tempGrade = frm_Grade_Feature_Line.BestGradeFromAlignment(oFeature, frm_Grade_Feature_Line.Feature_Line.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, oFeature.PointsCount + 1, frm_Grade_Feature_Line.a_Grade.Text, Hinge_Point_Z.Text, Design_Surface.Text)
        ' The grid uses the GS spacing in both directions. Each of these calls overwrites
        ' tempGrade, so only their side effects carry forward.
        tempGrade = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Design_Surface.Text, 1, Natural_Surface.Text)

        tempGrade = frm_Grade_Feature_Line.Save_Grade_Form()

        If L2.CheckState = CheckState.Checked And L1.CheckState = CheckState.Checked Then
        Else
            ' Without a grade angle, the run only logs an event and skips all grading.
            If Grade_Angle.Text = "Not Set" Then
                frm_Grade_Feature_Line.Add_Event("Grade_Bay angle not set.")
            Else
                Save_Grade_Form()

                ' In slope mode the field holds a 1:n slope, which is converted to a percent
                ' grade. For example, a_Slope1 = 4 gives 100/4 = 25.
                If Change_GS.Text = "Slope           -1:" Then
                    a_Grade.Text = (1 / a_Slope1.Text) * 100
                    Grade_Sign.Visible = True
                    Change_GS.Text = "Grade            -"
                End If


                If L2.CheckState = CheckState.Checked Then
                    'are we adjusting grade or elevation
                    Me.Text = "Calculating Volumes..."

                    ' The first pass grades with a hinge elevation of 0. The second pass grades
                    ' with the value stored in Hinge_Pont_Z, which is also the base that the
                    ' offset found below is added to.
                    Hinge_Point_Z.Text = 0
                    tempGrade = Save_Grade_Form()

                    tempGrade = Grade_Bay(Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, 0, Design_Surface.Text)

                    Hinge_Point_Z.Text = Me.Hinge_Pont_Z.Text
                    tempGrade = Save_Grade_Form()


                    tempGrade = Grade_Bay(Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, Hinge_Pont_Z.Text, Design_Surface.Text)


                    ' frm_Create_Edit_Bay reads its surface names from its own fields, so they are
                    ' copied across before its grid and volume routines run.
                    frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
                    frm_Create_Edit_Bay.Design_Surface.Items.Clear()
                    frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
                    frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text
                    tempGrade = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Design_Surface.Text, 1, Natural_Surface.Text)
                    tempGrade = Save_Grade_Form()

                    Me.Text = "Calculating Balance..."
                    ' If the search throws, the Catch deletes the surface and drops the offset.
                    Dim Built As Boolean = False
                    ' Built records whether the volume surface exists, so that the Catch deletes
                    ' it only when Build_Volume_Surface succeeded.
                    Try
                        frm_Create_Edit_Bay.Build_Volume_Surface()
                        Built = True

                        tempelev = 0
                        ' The search is given the band CF_Ratio ± CF_Buffer; for example, ratio
                        ' 1.2 and buffer 0.05 give 1.15 to 1.25. It returns an elevation offset in
                        ' tempelev and, in yselect, whether a match was found. The coarse pass
                        ' starts at -0.5.
                        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", -0.5, 10, 0.1, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, tempelev, yselect)
                        If yselect = False Then
                            ' Each retry restarts slightly below the last offset, with a smaller
                            ' third argument and a larger count, so the search is refined only
                            ' when the previous pass found nothing.
                            tempelev = tempelev - 0.1
                            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", tempelev, 20, 0.01, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, tempelev, yselect)
                        End If

                        If yselect = False Then
                            tempelev = tempelev - 0.05
                            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", tempelev, 100, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, tempelev, yselect)
                        End If

                        If yselect = False Then
                            tempelev = tempelev - 0.5
                            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", tempelev, 1000, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, tempelev, yselect)
                        End If

                        If yselect = False Then
                        End If

                        ' The temporary "<feature line>_Volume" surface is removed once the offset
                        ' is known, so the next run can build it again.
                        frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")

                    Catch ex As Exception
                        tempelev = 0
                        frm_Grade_Feature_Line.Add_Event("Grade_Bay balance search failed: " & ex.Message)
                        If Built Then frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
                    End Try


                    ' Rounding to 4 decimals keeps the hinge elevation from carrying search noise,
                    ' for example -0.123456 becomes -0.1235.
                    tempelev = FormatNumber(tempelev, 4)

                    ' The final hinge elevation is the base plus the offset, for example 25.300 +
                    ' (-0.1235) = 25.1765. A failed search leaves the offset at 0, so the base is
                    ' kept.
                    Hinge_Point_Z.Text = CDbl(Hinge_Pont_Z.Text) + tempelev

                    tempGrade = Save_Grade_Form()

                    Me.Text = "Re-calculating Volumes..."

                    ' Regrades with the adjusted elevation and recomputes volumes so the form
                    ' shows the balanced result.
                    tempGrade = Grade_Bay(Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, Hinge_Point_Z.Text, Design_Surface.Text)
                    frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
                    frm_Create_Edit_Bay.Design_Surface.Items.Clear()
                    frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
                    frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text
                    tempGrade = Calculate_Volumes(Design_Surface.Text, Natural_Surface.Text)
                    tempGrade = Save_Grade_Form()

                    frm_Create_Edit_Bay.Volume_Center = False

                    Me.Text = "Create/Edit Bay"

                ElseIf L1.CheckState = CheckState.Checked Then
                    ' adjusting the hingepoint elevation
                    Me.Text = "Calculating Volumes..."
                    ' With the grade forced to 0, the bay is graded level at the hinge elevation,
                    ' and the search below then supplies the grade.
                    a_Grade.Text = 0
                    tempGrade = Save_Grade_Form()
                    tempGrade = Grade_Bay(Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, Hinge_Point_Z.Text, Design_Surface.Text)
                    tempGrade = Save_Grade_Form()

                    Me.Text = "Calculating Balance..."
                    frm_Create_Edit_Bay.Build_Volume_Surface()
                    ' The value returned in tempelev is a grade here, not an elevation, and it is
                    ' written into a_Grade.
                    frm_VolTri.Best_Fit_Grade(frm_Grade_Feature_Line.Design_Surface.Text & "_Volume", 0, 1000, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, tempelev)
                    frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
                    a_Grade.Text = tempelev

                    Save_Grade_Form()

                    Me.Text = "Re-calculating Volumes..."

                    frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
                    frm_Create_Edit_Bay.Design_Surface.Items.Clear()
                    frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
                    frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text
                    tempGrade = Calculate_Volumes(Design_Surface.Text, Natural_Surface.Text)
                    tempGrade = Save_Grade_Form()

                    Me.Text = "Create/Edit Bay"
                Else

                    ' With no check box set, the bay is graded with the current values, and the
                    ' grid calculation is relied on to fill the BestFit field.
                    tempGrade = Save_Grade_Form()

                    tempGrade = Grade_Bay(Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, Hinge_Point_Z.Text, Design_Surface.Text)
                    frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
                    frm_Create_Edit_Bay.Design_Surface.Items.Clear()
                    frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
                    frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text
                    frm_Create_Edit_Bay.Volume_Center = False
                    ' plineObj is cleared before the grid is built.
                    plineObj = Nothing
                    tempGrade = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Design_Surface.Text, 1, Natural_Surface.Text)
                    tempGrade = Save_Grade_Form()

                    ' BestFit is copied into a_Grade whether or not it is 0; the zero test below
                    ' only re-assigns a nonzero value as a number.
                    a_Grade.Text = frm_Grade_Feature_Line.BestFit.Text

                    Dim tempVar As Double = CDbl(frm_Grade_Feature_Line.BestFit.Text)
                    If tempVar = 0 Then
                    Else
                        a_Grade.Text = tempVar
                    End If

                    tempGrade = Save_Grade_Form()
                    tempGrade = Calculate_Volumes(Design_Surface.Text, Natural_Surface.Text)
                    tempGrade = Save_Grade_Form()
                    ' A failure in the second elevation fit is ignored, so the grade and volumes
                    ' computed above stay on the form.
                    Try
                        Best_Fit_Elevation_Again()
                    Catch ex As Exception

                    End Try

                End If
            End If
        End If

        frm_Create_Edit_Bay.Volume_Center = False

    End Sub


    Private Sub Design_Surface_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Design_Surface.TextChanged

    End Sub

    ''' <summary>
    ''' Sets the hinge elevation from the natural surface at a picked point.
    ''' </summary>
    Private Sub CommandButton8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton8.Click
        Dim tempGrade As Double

        Dim oSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim oSurface As Autodesk.AECC.Interop.Land.AeccSurface
        oSurfaces = g_oDocument.Surfaces
        oSurface = oSurfaces.Item(Natural_Surface.Text)

        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        Dim vEnt As Object
        ' The form is hidden during the pick and shown again modeless afterwards, also when the
        ' pick is cancelled.
        Using ed.StartUserInteraction(frm_Grade_Feature_Line.Handle)
            'hide the form so we can pick a point for STA
            Me.Hide()

            Try
                vEnt = ThisDrawing.Utility.GetPoint(, "Select Point From Surface: ")
                ' GetPoint returns an array whose first two items are X and Y, and the surface is
                ' queried at that plan position.
                tempGrade = oSurface.FindElevationAtXY(vEnt(0), vEnt(1))

                jElevation.Text = tempGrade
                ' jElevation keeps the unrounded value, while Hinge_Point_Z shows it to 3
                ' decimals. No_Update is set to 1 after both fields are written.
                Hinge_Point_Z.Text = FormatNumber(tempGrade, 3)
                No_Update.Text = 1
            Catch ex As System.Runtime.InteropServices.COMException
                ' The pick was cancelled: the elevation stays as it was.
            End Try
        End Using

        ' The form is shown again after the Using block ends, on both the picked and the cancelled
        ' path.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Grade_Feature_Line)
    End Sub

    ''' <summary>
    ''' Sets the grade from two points picked on the natural surface. The grade is the elevation
    ''' change over the plan distance, with its sign reversed.
    ''' </summary>
    Private Sub CommandButton9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton9.Click
        Dim gDist, pt1elev, pt2elev As Double

        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim oSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim oSurface As Autodesk.AECC.Interop.Land.AeccSurface
        oSurfaces = g_oDocument.Surfaces
        oSurface = oSurfaces.Item(Natural_Surface.Text)

        If Change_GS.Text = "Slope           -1:" Then
            a_Grade.Text = (1 / a_Slope1.Text) * 100
            Grade_Sign.Visible = True
            Change_GS.Text = "Grade            -"
        End If

        ' On Error Resume Next

        Dim p1 As Object
        Dim p2 As Object
        Dim ss As Double

        Using ed.StartUserInteraction(frm_Grade_Feature_Line.Handle)
            'hide the form so we can pick a point for STA
            Me.Hide()

            p1 = ThisDrawing.Utility.GetPoint(, "Select First Point From Surface: ")
            ' Passing p1 as the base point makes the second pick rubber-band from the first point.
            p2 = ThisDrawing.Utility.GetPoint(p1, "Select Second Point From Surface: ")

            gDist = frm_Create_Edit_Bay.Distance(p1, p2)
            pt1elev = oSurface.FindElevationAtXY(p1(0), p1(1))
            pt2elev = oSurface.FindElevationAtXY(p2(0), p2(1))

            ' Percent grade from the first point to the second, for example elevations 10 and 9
            ' over 50 units give -1/50*100 = -2.
            ss = (pt2elev - pt1elev) / gDist * 100

            ' The sign is flipped, so a fall from the first point to the second becomes a positive
            ' grade (-2 becomes 2) and a rise becomes negative.
            If ss < 0 Then
                ss = Math.Abs(ss)
            Else
                ss = ss * -1
            End If

            jGrade.Text = ss

            ' a_Grade shows the grade to 3 decimals, while jGrade keeps the full value.
            a_Grade.Text = FormatNumber(ss, 3)
            No_Update.Text = 1
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Grade_Feature_Line)

        End Using

    End Sub

    Private Sub f_y_intercept2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles f_y_intercept2.Click

    End Sub
End Class
