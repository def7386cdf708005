' Refreshes settings, regrades the bay around its hinge point, recomputes cut and fill volumes
' against the natural surface, and then redraws bay labels, bay arrows and elevation text in the
' drawing. Calc_Button is the main pipeline, and the CommandButton4 handler runs it and then
' colours the cut and fill boxes green when their ratio falls inside the configured band.
' Best_Fit_Elevation_Again and Best_Fit_Grade_Again search for a hinge height or a grade that
' balances cut against fill, using a temporary "_Volume" surface built before the search. The
' steps share state through form controls such as Design_Surface, a_Grade and Hinge_Point_Z, and
' Save_Grade_Form is called after those controls change and before the next grading call.
Option Strict Off
Option Explicit On
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AECC.Interop.Roads
Imports Autodesk.AECC.Interop.Land
Imports Microsoft.Office.Interop
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the full recalculation for the current bay. Settings and style tables are reloaded
    ''' first, the design surface name is taken from Change_Bay, and volumes are computed. Only when
    ''' a base surface and grade angle are set does it best-fit the bay and redraw labels, arrows
    ''' and elevation text. Each drawing stage has its own Try, so a failure in one is shown in a
    ''' message box and the later stages still run.
    ''' </summary>
    Public Function Calc_Button() As Object
        Dim TEST As Integer
        Dim oObject, obj As Object
        Dim sTextString As String
        Dim myXDataType(1) As Short
        Dim myXDataValue(1) As Object
        Dim oNewPoint(2) As Double
        Dim p_Group As AeccPointGroup
        Dim p_Groups As AeccPointGroups
        Dim index_BL As Integer
        Dim Bay_Label_Index, Bay_Arrow_Index As Integer
        Dim pvXDataType, pvXDataValue
        Dim n, i, OBTPC, ptary As Integer
        Dim pt2 As AcadMText
        Dim newtext As String

        Open_Settings_File()
        Save_Settings_File()
        Set_Paths_Registry()
        Open_Label_Styles()
        Open_Table_Styles()
        Open_Bay_Arrow_Styles()
        Open_Settings_File()
        Open_Global_Settings()

        Design_Surface.Text = Change_Bay.Text

        ' Together with the next check, this zeroes the grade whenever L2 is unchecked, whatever
        ' L1 holds.
        If L1.Checked = True And L2.Checked = False Then
            a_Grade.Text = 0
        End If

        If L1.Checked = False And L2.Checked = False Then
            a_Grade.Text = 0
        End If

        ' Volumes are computed before the surface and grade angle checks, so this call runs even
        ' when the method then stops early.
        Calculate_Volumes((Design_Surface.Text), (Natural_Surface.Text))
        If Natural_Surface.Text = "" Then
            MsgBox("No Base Surface has been set. Set the Base Surface before running this command.", MsgBoxStyle.Information, "Site Leveller")
            ' Jumping to finalstep skips all grading and drawing but still saves the current bay
            ' information.
            GoTo finalstep
        ElseIf Grade_Angle.Text = "Not Set" Then
            MsgBox("Grade Angle not set.", MsgBoxStyle.Information, "Site Leveller")
            GoTo finalstep
        End If
        Bay_Best_Fit()

        ' newtext keeps the design surface name so the grade form can be reloaded for the same bay
        ' after later steps.
        newtext = Design_Surface.Text

        ' In slope mode the value is a 1:N ratio. It is converted to a percent grade as 100/N, so
        ' a slope of 1:4 becomes 25. The label then switches to grade mode, so the conversion
        ' happens only once.
        If Change_GS.Text = "Slope           -1:" Then
            a_Grade.Text = ((1 / CDbl(a_Slope1.Text)) * 100)
            Grade_Sign.Visible = True
            Change_GS.Text = "Grade            -"
        End If

        Load_Grade_Form(newtext)
        Calculate_Volumes((Design_Surface.Text), (Natural_Surface.Text))

        Try
            If Global_Settings.Bay_Labels = True Then

                ' Scans the 123 label style slots. The last slot whose name matches BL_Style wins,
                ' and if none matches, index_BL keeps its initial 0.
                For Bay_Label_Index = 0 To 122

                    If Global_Settings.BL_Style = LForm_Label_Styles(Bay_Label_Index).LS_Name Then
                        index_BL = Bay_Label_Index
                    End If
                Next
                p_Groups = g_oDocument.PointGroups

                ' When point groups are used, the group is found by the name currently chosen on
                ' the outputs form.
                If frm_Outputs.UsePG.Checked = True Then p_Group = p_Groups.Item(frm_Outputs.Point_Group_List.Text)


                Text = "Applying Bay Labels..."
                frm_Create_Edit_Bay.Volume_Center = False
                ' With point groups the labels come from the chosen group; otherwise they are
                ' generated for the design surface. Both paths then refresh the point selection
                ' labels with the same style index.
                If frm_Outputs.UsePG.Checked = True Then
                    frm_Grade_Feature_Line.Label_Bay_PG(index_BL, p_Group, True)
                    Update_PointSEL_Labels(Design_Surface.Text, index_BL)
                Else
                    frm_Create_Edit_Bay.Generate_Labels(Design_Surface.Text, index_BL, False, False, True)
                    Update_PointSEL_Labels(Design_Surface.Text, index_BL)
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)

        End Try

        Load_Grade_Form(newtext)

        Text = "Finalising..."
        Try
            ' Arrows are drawn only when bay arrows are enabled in the global settings and FL is
            ' checked.
            If Global_Settings.Bay_Arrow = True And FL.Checked = True Then

                Text = "Applying Bay Arrow..."

                ' index_BL is reused for the arrow style. If no arrow name matches, it is 0.
                index_BL = 0
                For Bay_Arrow_Index = 0 To 122

                    If Global_Settings.BA_Arrow = LForm_Bay_Arrow_Styles(Bay_Arrow_Index).Bay_Arrow_Name Then
                        index_BL = Bay_Arrow_Index
                    End If

                Next

                frm_Outputs.Generate_Bay_Arrows((Design_Surface.Text), index_BL, False, True)
                Save_Grade_Form()


            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

        Try
            Load_Grade_Form(newtext)
            If Global_Settings.Bay_Elevations = True And FL.Checked = True Then


                Text = "Applying Bay Elevation Text..."


                ' Walks model space from the last item down to 0, so deleting an item does not
                ' shift the indices still to be visited.
                OBTPC = ThisDrawing.ModelSpace.Count - 1
                For i = OBTPC To 0 Step -1
                    ' The per-item Try swallows any error, so an object whose data cannot be read
                    ' is simply skipped.
                    Try
                        oObject = ThisDrawing.ModelSpace.Item(i)
                        sTextString = oObject.ObjectName

                        If sTextString = "AcDbMText" Then

                            obj = oObject

                            ' The empty application name asks for the XData of every application
                            ' attached to the object.
                            obj.GetXData("", pvXDataType, pvXDataValue)

                            If IsNothing(pvXDataValue) = True Then

                            Else
                                ' Elevation text from an earlier run carries the design surface
                                ' name plus "BE" as its second XData value. Matching MText is
                                ' deleted so that rerunning does not stack duplicate labels.
                                If pvXDataValue(1) = Design_Surface.Text + "BE" Then

                                    obj.Delete()
                                    OBTPC = OBTPC - 1
                                    newtext = newtext - 1
                                End If

                            End If
                        End If

                    Catch e As System.Exception


                    End Try
                Next


                n = 0

                OBTPC = ThisDrawing.ModelSpace.Count - 1
                ' GetPoints returns a flat array of x, y, z triples, and ptary advances by 3 per
                ' point, so point k reads indices 3k, 3k+1 and 3k+2. The loop count comes from
                ' PIPointsCount.
                With CObj(oFeature)
                    tempV = .GetPoints
                    TEST = .PIPointsCount
                    Dim ptcnt As Integer
                    For ptcnt = 0 To TEST - 1
                        oNewPoint(0) = tempV(ptary)
                        oNewPoint(1) = tempV(ptary + 1)
                        oNewPoint(2) = 0

                        ' Group code 1001 holds the application name and 1000 a string, giving the
                        ' same tag the deletion pass above looks for.
                        myXDataType(0) = 1001
                        myXDataType(1) = 1000

                        myXDataValue(0) = "Land Form"
                        myXDataValue(1) = Design_Surface.Text + "BE"

                        ' The text sits at the point's x and y with z set to 0 and shows its
                        ' elevation to two decimals, so a z of 12.345 is written as 12.35m.
                        pt2 = ThisDrawing.ModelSpace.AddMText(oNewPoint, 20, FormatNumber(tempV(ptary + 2), 2) & "m")
                        pt2.SetXData(myXDataType, myXDataValue)
                        pt2.StyleName = Global_Settings.BE_Style
                        pt2.Layer = Global_Settings.Bay_Z_Layers
                        pt2.Update()
                        ptary = ptary + 3
                    Next
                End With
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

        Text = "Create/Edit Bay"
' Reached both after normal completion and from the early exits above.
finalstep:

        Save_Current_Bay_Information()
    End Function

    ''' <summary>
    ''' Runs the recalculation, then checks whether cut divided by fill lies strictly inside
    ''' CF_Ratio plus or minus CF_Buffer. With a ratio of 1.1 and a buffer of 0.1 the band is 1.0 to
    ''' 1.2, so 1150 cut against 1000 fill gives 1.15 and turns both boxes green.
    ''' </summary>
    Private Sub CommandButton4_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton4.Click


        Calc_Button()

        Dim Grade_ratio_m2 As Double
        Dim fill, cut As Double
        Dim Grade_ratio_buffer_min, Grade_ratio_buffer_max As Double

        Grade_ratio_buffer_min = Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer

        Grade_ratio_buffer_max = Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer


        cut = To_CUT.Text

        fill = To_FILL.Text


        ' Both values are Double, so a zero fill gives infinity or NaN instead of an exception.
        ' Either falls outside the band, and the boxes turn white.
        Grade_ratio_m2 = (cut / fill)

        If Grade_ratio_m2 > Grade_ratio_buffer_min And Grade_ratio_m2 < Grade_ratio_buffer_max Then
            To_CUT.BackColor = Color.LightGreen
            To_FILL.BackColor = Color.LightGreen
        Else
            To_CUT.BackColor = Color.White
            To_FILL.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Converts any slope entry to a percent grade before saving, so the stored settings hold a
    ''' grade, then closes the form.
    ''' </summary>
    Private Sub CommandButton5_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton5.Click
        If Change_GS.Text = "Slope           -1:" Then
            a_Grade.Text = ((1 / CDbl(a_Slope1.Text)) * 100)
            Grade_Sign.Visible = True
            Change_GS.Text = "Grade            -"
        End If


        Save_Settings_File()

        Save_Grade_Form()

        Me.Close()

    End Sub

    Private Sub CommandButton7_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton7.Click

        Bay_Best_Fit()

    End Sub

    ''' <summary>
    ''' Finds a hinge height that balances cut and fill. The bay is graded at hinge height 0 and
    ''' then at Hinge_Pont_Z, and a temporary volume surface is searched for an elevation offset.
    ''' That offset is added to Hinge_Pont_Z before a final regrade and volume calculation.
    ''' </summary>
    Public Sub Best_Fit_Elevation_Again()
        Dim bx As Boolean
        Dim dblHeight As Double
        Dim oSurfaces As AeccSurfaces
        Dim oSites As AeccSites
        Dim oSurface As AeccSurface
        Dim mathhold As Double

        oSurfaces = g_oDocument.Surfaces
        oSites = g_oDocument.Sites
        oSurfaces = g_oDocument.Surfaces
        oSurface = oSurfaces.Item(Natural_Surface.Text)

        ' Volume_Center stays True until the end of the try block, or until an exception is
        ' reported below.
        frm_Create_Edit_Bay.Volume_Center = True

        frm_Grade_Feature_Line.BestGradeFromAlignment(oFeature, (frm_Grade_Feature_Line.Feature_Line.Text), (frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), CDbl(frm_Grade_Feature_Line.GA_X.Text), CDbl(frm_Grade_Feature_Line.GA_Y.Text), (oFeature.PointsCount + 1), CDbl(frm_Grade_Feature_Line.a_Grade.Text), CDbl(Hinge_Point_Z.Text), (Design_Surface.Text))

        frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, (Design_Surface.Text), "1", (Natural_Surface.Text))

        frm_Grade_Feature_Line.Save_Grade_Form()


        If Change_GS.Text = "Slope           -1:" Then
            a_Grade.Text = ((1 / CDbl(a_Slope1.Text)) * 100)
            Grade_Sign.Visible = True
            Change_GS.Text = "Grade            -"
        End If

        Try

            Text = "Calculating Volumes..."

            ' Grading first at a hinge height of 0 and saving gives a baseline before grading at
            ' the Hinge_Pont_Z value.
            Hinge_Point_Z.Text = 0
            Save_Grade_Form()

            Grade_Bay((Feature_Line.Text), (Hinge_Point_Ch.SelectedIndex), CDbl(GA_X.Text), CDbl(GA_Y.Text), Hinge_Point_Ch.Items.Count, CDbl(a_Grade.Text), 0, (Design_Surface.Text))

            ' Hinge_Point_Z is refilled from the separate Hinge_Pont_Z control, which also holds
            ' the reference height that the search result is added to later.
            Hinge_Point_Z.Text = Hinge_Pont_Z.Text

            Save_Grade_Form()

            Grade_Bay((Feature_Line.Text), (Hinge_Point_Ch.SelectedIndex), CDbl(GA_X.Text), CDbl(GA_Y.Text), Hinge_Point_Ch.Items.Count, CDbl(a_Grade.Text), Hinge_Pont_Z.Text, (Design_Surface.Text))

            ' The create/edit bay form receives this bay's natural surface, and its design surface
            ' list is cleared down to the single current name.
            frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
            frm_Create_Edit_Bay.Design_Surface.Items.Clear()
            frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
            frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text


            frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, (Design_Surface.Text), "1", (Natural_Surface.Text))

            Save_Grade_Form()


            Text = "Calculating Balance..."
            Try
                ' Each retry runs only while bx comes back False. It starts a little below the
                ' last returned height and passes a finer increment with a larger count: 0.1 over
                ' 10, then 0.01 over 20, then 0.001 over 100 and finally over 1000.
                frm_Create_Edit_Bay.Build_Volume_Surface()
                dblHeight = 0
                frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text + "_Volume", -0.5, 10, 0.1, (Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer), (Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer), 0, dblHeight, bx)

                If bx = False Then
                    dblHeight = dblHeight - 0.1
                    frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text + "_Volume", dblHeight, 20, 0.01, (Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer), (Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer), 0, dblHeight, bx)
                End If


                If bx = False Then
                    dblHeight = dblHeight - 0.05
                    frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text + "_Volume", dblHeight, 100, 0.001, (Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer), (Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer), 0, dblHeight, bx)
                End If

                If bx = False Then
                    dblHeight = dblHeight - 0.5
                    frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text + "_Volume", dblHeight, 1000, 0.001, (Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer), (Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer), 0, dblHeight, bx)
                End If

            Catch ex As System.Exception
                MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Finally
                ' The Finally removes the temporary volume surface whether the search succeeded,
                ' failed or threw.
                frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text + "_Volume")
            End Try

            ' The offset is rounded to four decimals and added to Hinge_Pont_Z. With Option Strict
            ' Off the text is converted to a number, so 10.5 plus 0.12345 gives 10.6235.
            dblHeight = FormatNumber(dblHeight, 4)
            mathhold = Hinge_Pont_Z.Text + dblHeight
            Hinge_Point_Z.Text = mathhold
            Save_Grade_Form()


            Text = "Re-calculating Volumes..."

            Grade_Bay((Feature_Line.Text), (Hinge_Point_Ch.SelectedIndex), CDbl(GA_X.Text), CDbl(GA_Y.Text), Hinge_Point_Ch.Items.Count, CDbl(a_Grade.Text), CDbl(Hinge_Point_Z.Text), (Design_Surface.Text))

            frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
            frm_Create_Edit_Bay.Design_Surface.Items.Clear()
            frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
            frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text

            Calculate_Volumes((Design_Surface.Text), (Natural_Surface.Text))

            Save_Grade_Form()

            frm_Create_Edit_Bay.Volume_Center = False

            Text = "Create/Edit Bay"

        Catch ex As System.Exception
            frm_Create_Edit_Bay.Volume_Center = False
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Finds a grade that balances cut and fill. The bay is graded flat at 0 and a temporary volume
    ''' surface is built. Best_Fit_Grade then returns a grade within the cut-to-fill band, and the
    ''' bay is regraded and its volumes recomputed with that grade. No Try surrounds these steps, so
    ''' any exception goes to the caller.
    ''' </summary>
    Public Sub Best_Fit_Grade_Again()

        Dim Grade_ratio As Double

        Text = "Calculating Volumes..."

        a_Grade.Text = 0

        Grade_Bay((Feature_Line.Text), (Hinge_Point_Ch.SelectedIndex), CDbl(GA_X.Text), CDbl(GA_Y.Text), Hinge_Point_Ch.Items.Count, CDbl(a_Grade.Text), CDbl(Hinge_Point_Z.Text), (Design_Surface.Text))

        frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
        frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text

        frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, (Design_Surface.Text), "1", (Natural_Surface.Text))

        Save_Grade_Form()

        Text = "Calculating Balance..."
        frm_Create_Edit_Bay.Build_Volume_Surface()
        ' The ratio band passed here is the same CF_Ratio plus or minus CF_Buffer used by the
        ' elevation search.
        Call frm_VolTri.Best_Fit_Grade(frm_Grade_Feature_Line.Design_Surface.Text + "_Volume", 0, 1000, 0.001, (Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer), (Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer), 0, Grade_ratio)
        frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text + "_Volume")


        a_Grade.Text = Grade_ratio

        Save_Grade_Form()

        Text = "Re-calculating Volumes..."

        Grade_Bay((Feature_Line.Text), (Hinge_Point_Ch.SelectedIndex), CDbl(GA_X.Text), CDbl(GA_Y.Text), Hinge_Point_Ch.Items.Count, CDbl(a_Grade.Text), CDbl(Hinge_Point_Z.Text), (Design_Surface.Text))

        frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
        frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text

        Calculate_Volumes((Design_Surface.Text), (Natural_Surface.Text))


        Save_Grade_Form()
        Text = "Create/Edit Bay"
    End Sub
End Class
