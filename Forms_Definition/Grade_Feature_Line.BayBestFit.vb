' Grades a bay's feature line and balances its cut and fill against the natural surface, reading
' and writing most of its state through this form's text fields and the shared frm_Create_Edit_Bay
' form. Bay_Best_Fit picks a mode from the L1 and L2 boxes: with only L2 it searches for a hinge
' elevation offset, with only L1 it searches for a grade, and with neither it applies the value in
' BestFit and then runs Best_Fit_Elevation_Again. Each mode regrades with Grade_Bay, copies the
' surface names into frm_Create_Edit_Bay, and recalculates volumes. Save_Grade_Form runs between
' steps so that the stored form values follow each change. The two pick handlers read an elevation
' or a grade from the natural surface, and Load_Bay fills the list of hinge chainages.
Imports System.Math
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput

Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand
Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a first grading pass and volume grid, then balances the bay in the selected mode. If
    ''' both L1 and L2 are checked, nothing runs after that first pass. If Grade_Angle still reads
    ''' "Not Set", only an event is logged.
    ''' </summary>
    Public Sub Bay_Best_Fit()
        Dim New_Grade As Double
        Dim Nat_Surface As AeccSurface

        Dim Surfaces As AeccSurfaces = g_oDocument.Surfaces
        Dim oSites As AeccSites = g_oDocument.Sites
        Surfaces = g_oDocument.Surfaces
        Nat_Surface = Surfaces.Item(Natural_Surface.Text)
        ' Volume_Center stays True for the whole run and is cleared at the end of the method, so
        ' every exit path that returns normally resets it.
        frm_Create_Edit_Bay.Volume_Center = True
        frm_Grade_Feature_Line.BestGradeFromAlignment(oFeature, frm_Grade_Feature_Line.Feature_Line.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, oFeature.PointsCount + 1, frm_Grade_Feature_Line.a_Grade.Text, Hinge_Point_Z.Text, Design_Surface.Text)
        frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Design_Surface.Text, CShort("1"), Natural_Surface.Text)
        frm_Grade_Feature_Line.Save_Grade_Form
        If L2.CheckState = CheckState.Checked And L1.CheckState = CheckState.Checked Then
        Else
            If Grade_Angle.Text = "Not Set" Then
                frm_Grade_Feature_Line.Add_Event("Grade_Bay angle not set.")
            Else    'Dont calculate if grade angle not set
                Save_Grade_Form()
                ' A slope typed as 1:n becomes a percent grade of 100/n, so 1:4 gives 25. The
                ' label is then switched so that the value is not converted a second time.
                If Change_GS.Text = "Slope           -1:" Then 'Convert slope to gradient value then calculate
                    'Entered Slope value in slope box - convert to gradient
                    a_Grade.Text = 1 / CDbl(a_Slope1.Text) * 100
                    Grade_Sign.Visible = True
                    Change_GS.Text = "Grade            -"
                End If
                If L2.CheckState = CheckState.Checked Then
                    Me.Text = "Calculating Volumes..."
                    ' Grades once with the hinge at zero. It then restores the hinge from
                    ' Hinge_Pont_Z and grades again, and that value is the base the found offset
                    ' is added to later.
                    Hinge_Point_Z.Text = 0
                    Save_Grade_Form
                    Grade_Bay(Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, 0, Design_Surface.Text)
                    Hinge_Point_Z.Text = Hinge_Pont_Z.Text
                    Save_Grade_Form
                    Grade_Bay(Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, Hinge_Pont_Z.Text, Design_Surface.Text)
                    ' The bay form reads its surfaces from its own combo boxes, so the design
                    ' surface list is reduced to this one surface before the grid is built.
                    With frm_Create_Edit_Bay
                        .Natural_Surface.Text = Natural_Surface.Text
                        .Design_Surface.Items.Clear()
                        .Design_Surface.Items.Add(Design_Surface.Text)
                        .Design_Surface.Text = Design_Surface.Text
                    End With
                    frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Design_Surface.Text, CShort("1"), Natural_Surface.Text)
                    Save_Grade_Form()
                    Me.Text = "Calculating Balance..."
                    Dim MyFound As Boolean
                    Dim MyBuilt As Boolean = False
                    Try
                        frm_Create_Edit_Bay.Build_Volume_Surface()
                        MyBuilt = True
                        New_Grade = 0
                        ' Searches in stages with finer steps and more of them: 10 steps of 0.1
                        ' from -0.5, then 20 of 0.01, then 100 of 0.001, then 1000 of 0.001. Each
                        ' later stage starts from the value left in New_Grade, moved down by 0.1,
                        ' 0.05 or 0.5, and runs only while MyFound is still False. The target band
                        ' is CF_Ratio ± CF_Buffer, so a ratio of 1.0 with a buffer of 0.05 gives
                        ' 0.95 to 1.05.
                        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", -0.5, 10, 0.1, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, New_Grade, MyFound)
                        If MyFound = False Then
                            New_Grade = New_Grade - 0.1
                            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", New_Grade, 20, 0.01, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, New_Grade, MyFound)
                        End If
                        If MyFound = False Then
                            New_Grade = New_Grade - 0.05
                            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", New_Grade, 100, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, New_Grade, MyFound)
                        End If
                        If MyFound = False Then
                            New_Grade = New_Grade - 0.5
                            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", New_Grade, 1000, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, New_Grade, MyFound)
                        End If
                        ' The deletion runs here when every search call returns without an
                        ' exception. Otherwise the Catch deletes the surface and drops the offset.
                        frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
                    Catch ex As Exception
                        ' On any failure the offset is dropped, so the hinge stays at its base
                        ' elevation. MyBuilt stops the delete from running on a surface that was
                        ' never built.
                        New_Grade = 0
                        frm_Grade_Feature_Line.Add_Event("Grade_Bay balance search failed: " & ex.Message)
                        If MyBuilt Then frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
                    End Try
                    ' The offset is rounded to 4 places and added to the base elevation. For
                    ' example, a base of 102.5 with an offset of -0.37 gives a hinge of 102.13.
                    New_Grade = FormatNumber(New_Grade, 4)
                    Hinge_Point_Z.Text = CDbl(Hinge_Pont_Z.Text) + New_Grade
                    Save_Grade_Form()

                    Me.Text = "Re-calculating Volumes..."

                    ' Regrades at the balanced hinge elevation and recomputes the final volumes
                    ' for display.
                    Grade_Bay(Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, Hinge_Point_Z.Text, Design_Surface.Text)
                    frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
                    frm_Create_Edit_Bay.Design_Surface.Items.Clear()
                    frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
                    frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text
                    Calculate_Volumes(Design_Surface.Text, Natural_Surface.Text)
                    Save_Grade_Form
                    frm_Create_Edit_Bay.Volume_Center = False
                    Me.Text = "Create/Edit Bay"

                Else 'Just grade up / down
                    ' Grade-only mode: the grade is zeroed and the bay is regraded, so that the
                    ' grade search starts from a level plane at the current hinge elevation.
                    If L1.CheckState = CheckState.Checked Then
                        Me.Text = "Calculating Volumes..."
                        a_Grade.Text = 0
                        Save_Grade_Form
                        Grade_Bay(Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, Hinge_Point_Z.Text, Design_Surface.Text)
                        Save_Grade_Form
                        Me.Text = "Calculating Balance..."
                        frm_Create_Edit_Bay.Build_Volume_Surface()
                        ' Searches from grade 0 in 1000 steps of 0.001 for a grade that keeps the
                        ' cut/fill ratio inside the same band. The result goes into New_Grade and
                        ' is written to a_Grade.
                        frm_VolTri.Best_Fit_Grade(frm_Grade_Feature_Line.Design_Surface.Text & "_Volume", 0, 1000, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, New_Grade)
                        ' The surface searched is named after Design_Surface and the one deleted
                        ' after Feature_Line. Load_Bay sets both fields to the bay name, so the
                        ' two names agree for a loaded bay.
                        frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
                        a_Grade.Text = New_Grade
                        Save_Grade_Form()
                        Me.Text = "Re-calculating Volumes..."
                        frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
                        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
                        frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
                        frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text
                        Calculate_Volumes(Design_Surface.Text, Natural_Surface.Text)
                        Save_Grade_Form
                        Me.Text = "Create/Edit Bay"

                    Else
                        Save_Grade_Form
                        ' With neither box checked, the bay is graded with the grade and hinge
                        ' values as they stand before any balancing.
                        Grade_Bay(Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, Hinge_Point_Z.Text, Design_Surface.Text)
                        With frm_Create_Edit_Bay
                            .Natural_Surface.Text = Natural_Surface.Text
                            .Design_Surface.Items.Clear()
                            .Design_Surface.Items.Add(Design_Surface.Text)
                            .Design_Surface.Text = Design_Surface.Text
                        End With
                        frm_Create_Edit_Bay.Volume_Center = False
                        plineObj = Nothing
                        frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Design_Surface.Text, CShort("1"), Natural_Surface.Text)
                        Save_Grade_Form
                        ' A_Grade first takes the BestFit text. A numeric zero leaves that text in
                        ' place, and any other value is written back in its converted numeric
                        ' form.
                        a_Grade.Text = frm_Grade_Feature_Line.BestFit.Text
                        Dim MyPLGradeVal As Double
                        MyPLGradeVal = CDbl(frm_Grade_Feature_Line.BestFit.Text)
                        If MyPLGradeVal = 0 Then
                        Else
                            a_Grade.Text = MyPLGradeVal
                        End If
                        Save_Grade_Form
                        Calculate_Volumes(Design_Surface.Text, Natural_Surface.Text)
                        Save_Grade_Form
                        Try
                            ' Any error from the follow-up elevation fit is ignored, so the
                            ' volumes computed just above stay on the form.
                            Best_Fit_Elevation_Again()
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If
        End If
        ' Cleared here as well, so that paths which skip the balancing, such as an unset angle,
        ' also leave Volume_Center False.
        frm_Create_Edit_Bay.Volume_Center = False
    End Sub
    ''' <summary>
    ''' Sets the hinge elevation from a point the user picks on the natural surface, rounded to 3
    ''' places.
    ''' </summary>
    Private Sub CommandButton8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton8.Click
        Dim Pick_Point As Object
        Dim Nat_Surface As AeccSurface
        Dim Surfaces As AeccSurfaces = g_oDocument.Surfaces
        Nat_Surface = Surfaces.Item(Natural_Surface.Text)
        Dim Pick_Elevation As Double

        Dim ed As Editor
        ed = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        ' StartUserInteraction hands focus to the drawing editor for the pick, and disposing it at
        ' the end of the Using block returns control to the form.
        Using sUserInteractionSE As EditorUserInteraction = ed.StartUserInteraction(frm_Grade_Feature_Line.Handle)
            ' The form is hidden while the user picks in the drawing and is shown again once the
            ' interaction scope ends, also when the pick is cancelled.
            Me.Hide()

            Try
                ' Missing.Value means the pick has no base point. The returned point is indexed as
                ' X at 0 and Y at 1 for the surface query.
                Pick_Point = Me.ThisDrawing.Utility.GetPoint(System.Reflection.Missing.Value, "Select Point From Surface: ")
                Pick_Elevation = Nat_Surface.FindElevationAtXY(Pick_Point(0), Pick_Point(1))
                jElevation.Text = Pick_Elevation
                Hinge_Point_Z.Text = FormatNumber(Pick_Elevation, 3)
                No_Update.Text = 1
            Catch ex As System.Runtime.InteropServices.COMException
                ' The pick was cancelled: the elevation stays as it was.
            End Try
        End Using

        ' The form is reshown after the pick whether it succeeded or was cancelled.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Grade_Feature_Line)
    End Sub
    ''' <summary>
    ''' Measures the natural-surface grade between two picked points and puts it in a_Grade, rounded
    ''' to 3 places.
    ''' </summary>
    Private Sub CommandButton9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton9.Click
        Dim ed As Editor
        ed = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim Surfaces As AeccSurfaces = g_oDocument.Surfaces
        Dim Nat_Surface As AeccSurface = Surfaces.Item(Natural_Surface.Text)
        If Change_GS.Text = "Slope           -1:" Then 'Convert slope to gradient value then calculate
            'Entered Slope value in slope box - convert to gradient
            a_Grade.Text = 1 / CDbl(a_Slope1.Text) * 100
            Grade_Sign.Visible = True
            Change_GS.Text = "Grade            -"
        End If
        ' From here on, a failed surface lookup does not stop the handler. Execution continues
        ' with whatever values are set. A cancelled pick reshows the form and changes nothing.
        On Error Resume Next
        Dim MyElev1 As Double
        Dim MyElev2 As Double
        Dim MyDist As Double
        Dim MyGrade As Double
        Using sUserInteractionSE As EditorUserInteraction = ed.StartUserInteraction(frm_Grade_Feature_Line.Handle)
            Me.Hide()
            Dim MyPoint1 As Object = Me.ThisDrawing.Utility.GetPoint(System.Reflection.Missing.Value, "Select First Point From Surface: ")
            ' The first point is passed as the base point, so the second pick is made relative to
            ' it.
            Dim MyPoint2 As Object = Me.ThisDrawing.Utility.GetPoint(MyPoint1, "Select Second Point From Surface: ")
            If MyPoint1 Is Nothing Or MyPoint2 Is Nothing Then
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Grade_Feature_Line)
                Exit Sub
            End If
            MyDist = frm_Create_Edit_Bay.Distance(MyPoint1, MyPoint2)
            MyElev1 = Nat_Surface.FindElevationAtXY(MyPoint1(0), MyPoint1(1))
            MyElev2 = Nat_Surface.FindElevationAtXY(MyPoint2(0), MyPoint2(1))
            ' The grade is the rise over the horizontal distance as a percent, with the sign
            ' flipped so that a fall from the first point to the second is positive. For example,
            ' a fall from 100 to 98 over 50 gives -4, which becomes 4. A rise from 100 to 101 over
            ' 50 gives 2, which becomes -2.
            MyGrade = ((MyElev2 - MyElev1) / MyDist) * 100
            If MyGrade < 0 Then
                MyGrade = System.Math.Abs(MyGrade)
            Else
                MyGrade = -MyGrade
            End If
            jGrade.Text = MyGrade
            a_Grade.Text = FormatNumber(MyGrade, 3)
            No_Update.Text = 1
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Grade_Feature_Line)
        End Using
    End Sub
    Private Sub Design_Surface_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Design_Surface.TextChanged
    End Sub
    Private Sub f_y_intercept2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles f_y_intercept2.Click
    End Sub
    ''' <summary>
    ''' Loads the named bay into the form, builds the hinge chainage list from the feature line, and
    ''' colours the cut and fill boxes by the balance ratio. Any exception ends the load silently,
    ''' which leaves the fields set so far in place.
    ''' </summary>
    Public Sub Load_Bay(ByVal aBay_Name As String)
        Dim MyFL As AeccLandFeatureLine
        Try
            FL_Display.Text = aBay_Name
            frm_Grade_Feature_Line.Design_Surface.Text = aBay_Name
            frm_Grade_Feature_Line.Change_Bay.Text = aBay_Name
            frm_Grade_Feature_Line.Temp3.Text = aBay_Name
            frm_Grade_Feature_Line.Feature_Line.Text = aBay_Name
            frm_Grade_Feature_Line.FL_Display.Text = aBay_Name
            frm_Grade_Feature_Line.BestFit.Text = "--"
            Load_Grade_Form(aBay_Name)
            frm_Grade_Feature_Line.Design_Surface.Text = aBay_Name
            MyFL = oFeature
            ' GetPoints returns a flat array with X, Y and Z for each point in turn, which is why
            ' every index below steps by 3.
            tempV = MyFL.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
            Dim c As Integer
            Dim MyPIs As Integer
            MyPIs = MyFL.PIPointsCount
            Hinge_Point_Ch.Items.Clear()
            Dim dist As Double
            Dim StartP As Integer
            dist = 0
            StartP = 0
            Hinge_Point_Ch.Items.Add("0.000")
            Hinge_Point_Ch.Text = "0.000"
            ' Each entry is the running horizontal (XY) length along the line, with one entry
            ' added per PI after the "0.000" start. For example, points at (0,0) and (3,4) add
            ' "5.000".
            For c = 0 To MyPIs - 1
                dist = dist + (Sqrt(Abs((tempV(StartP + 3) - tempV(StartP)) * (tempV(StartP + 3) - tempV(StartP))) + Abs((tempV(StartP + 4) - tempV(StartP + 1)) * (tempV(StartP + 4) - tempV(StartP + 1)))))
                StartP = StartP + 3
                Hinge_Point_Ch.Items.Add(FormatNumber(dist, 3))
            Next
            ' A blank Temp2 selects the hinge by the index stored in Temp4. Otherwise the stored
            ' chainage text is matched through Hinge_Point_Ch_TextChanged.
            If Temp2.Text = "" Then
                Hinge_Point_Ch.SelectedIndex = Temp4.Text
                Hinge_Point_Ch.Text = Hinge_Point_Ch.Items.Item(Temp4.Text)
            Else
                Hinge_Point_Ch.Text = Temp2.Text
            End If
            ' The hinge XY is the point at the selected index, so list entry i maps to array
            ' elements i*3 and i*3+1.
            HingePX.Text = tempV(Hinge_Point_Ch.SelectedIndex * 3)
            HingePY.Text = tempV(Hinge_Point_Ch.SelectedIndex * 3 + 1)
            Dim C_F1, C_F2, C_F3 As Double
            C_F1 = Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer
            C_F2 = Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer
            ' The boxes turn green only when cut/fill lies strictly inside CF_Ratio ± CF_Buffer.
            ' For example, cut 1020 and fill 1000 give 1.02, which is green in a 0.95–1.05 band.
            C_F3 = CDbl(To_CUT.Text) / CDbl(To_FILL.Text)
            If C_F3 > C_F1 And C_F3 < C_F2 Then
                To_CUT.BackColor = System.Drawing.Color.LightGreen
                To_FILL.BackColor = System.Drawing.Color.LightGreen
            Else
                To_CUT.BackColor = System.Drawing.Color.White
                To_FILL.BackColor = System.Drawing.Color.White
            End If

        Catch ex As Exception
        End Try
    End Sub
    Private Sub Feature_Line_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Feature_Line.TextChanged
    End Sub
    Private Sub FL_Change()
    End Sub
    Private Sub FL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub
    Private Sub FL_Display_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FL_Display.TextChanged
    End Sub
    ''' <summary>
    ''' Keeps the hinge chainage text tied to a list entry and writes the index of the matched entry
    ''' to jHP.
    ''' </summary>
    Private Sub Hinge_Point_Ch_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Hinge_Point_Ch.TextChanged
        Dim i As Integer
        Dim bFound As Boolean
        Dim hInd As Integer = 0
        bFound = False
        For i = 0 To Hinge_Point_Ch.Items.Count - 1
            ' When several entries match, the last match wins because the loop does not stop at
            ' the first one.
            If Hinge_Point_Ch.Text = Hinge_Point_Ch.Items.Item(i) Then
                bFound = True
                hInd = i
            End If
        Next i
        If bFound = False Then
            ' Setting the text raises this handler again, and that call matches the "0.000" entry
            ' at index 0.
            Hinge_Point_Ch.Text = "0.000"
        End If
        ' hInd holds the index of the matched item, or 0 for the start point.
        jHP.Text = hInd
    End Sub
    Private Sub L1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles L1.CheckStateChanged
    End Sub
    Private Sub L2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles L2.CheckStateChanged
    End Sub
    Private Sub OptionButton1_Click()
    End Sub
    Private Sub OptionButton2_Click()
    End Sub
End Class
