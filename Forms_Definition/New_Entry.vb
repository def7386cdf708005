Option Explicit On
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Microsoft.VisualBasic

Public Class New_Entry

    Private Sub CommandButton5_Click(sender As Object, e As EventArgs) Handles CommandButton5.Click
        ' Add_Entry1 drives this form, so a disposed instance is replaced first.
        If Forms_Definition.frm_Grade_Feature_Line.IsDisposed Then
            Forms_Definition.frm_Grade_Feature_Line = New Grade_Feature_Line
        End If

        Add_Entry1()
        Me.Close()

    End Sub

    Public Sub Add_Entry1()
        Dim lineshape As Boolean = False 'otherwise 'stepped'
        Me.Text = "Calculating...."
        Dim Min_Elevation_Success As Boolean

        'select the feature line using Bay_List
        Dim HH As Double
        Dim o_obj As Object

        Dim i As Integer
        For i = 0 To ThisDrawing.ModelSpace.Count - 1
            o_obj = ThisDrawing.ModelSpace(i)
            Dim strObjectName As String
            strObjectName = o_obj.ObjectName
            Select Case strObjectName
                Case "AeccDbFeatureLine"
                    Dim oFeature As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
                    oFeature = CType(o_obj, Autodesk.AECC.Interop.Land.AeccLandFeatureLine)
                    ' If several feature lines share the name, the last one wins. If none match,
                    ' oFeature keeps whatever it held before.
                    If (oFeature.Name = Bay_List.Text) Then
                        frm_Grade_Feature_Line.oFeature = oFeature
                    End If
            End Select
        Next
        frm_Grade_Feature_Line.Load_Bay(Bay_List.Text)
        frm_Create_Edit_Bay.Natural_Surface.Text = frm_Grade_Feature_Line.Natural_Surface.Text
        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        frm_Create_Edit_Bay.Design_Surface.Items.Add(Bay_List.Text)
        frm_Create_Edit_Bay.Design_Surface.Text = Bay_List.Text

        'Save Current Form Values into the BU of the Form i.e a_Grade, hinge pt a, hinge_pt_ch
        Dim Grade As Double
        Grade = CType(frm_Grade_Feature_Line.a_Grade.Text, Double)

        Dim HP_Z As Double
        ' Grade and HP_Z keep the user's values so they can be put back after the entry is added.
        HP_Z = CType(frm_Grade_Feature_Line.Hinge_Point_Z.Text, Double)

        ' Taken before any grading so that Load_Grade_Form_BU can restore the form at the end.
        frm_Grade_Feature_Line.Save_Grade_Form_BU()

        ' Stays True for the whole calculation and is cleared once the search is done.
        frm_Create_Edit_Bay.Volume_Center = True

        'Calculate the surface Volume for this bay.
        frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)

        frm_Grade_Feature_Line.Hinge_Point_Z.Text = CStr(0)

        'The Calculated volume is displayed on the Grade_Feature_Line Screen and on the Batch Form
        frm_Grade_Feature_Line.Save_Grade_Form()

        Dim best_grade As Double
        frm_Grade_Feature_Line.Grade_Bay2(frm_Grade_Feature_Line.oFeature, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, frm_Grade_Feature_Line.a_Grade.Text, frm_Grade_Feature_Line.Hinge_Point_Z.Text, frm_Grade_Feature_Line.Design_Surface.Text)

        frm_Grade_Feature_Line.Hinge_Point_Z.Text = frm_Grade_Feature_Line.Hinge_Pont_Z.Text
        frm_Grade_Feature_Line.a_Grade.Text = a_Grade.Text

        'The Calculated volume is displayed on the Grade_Feature_Line Screen and on the Batch Form
        frm_Grade_Feature_Line.Save_Grade_Form()

        'Now, calculate the grade for this new Surface with the new design_point Z value.
        frm_Grade_Feature_Line.Grade_Bay2(frm_Grade_Feature_Line.oFeature, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, frm_Grade_Feature_Line.a_Grade.Text, frm_Grade_Feature_Line.Hinge_Point_Z.Text, frm_Grade_Feature_Line.Design_Surface.Text)

        frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Module1.Global_Settings.GS, Module1.Global_Settings.GS, Bay_List.Text, CShort("1"), frm_Grade_Feature_Line.Natural_Surface.Text)

        'this isn't really a batch so we should update the Grade_Feature_Line form at this point.
        frm_Grade_Feature_Line.Save_Grade_Form()

        'OK now we have a surface for Bay 1 or whatever bay we're checking.

        frm_Create_Edit_Bay.Build_Volume_Surface()
        Dim Min_Elev As Double
        Min_Elev = 0
        ' The search runs in three passes with steps of 0.1, 0.01 and 0.001, each starting just
        ' below the previous result. All three use the band CF_Ratio ± CF_Buffer; ratio 1.0 with
        ' buffer 0.05 gives 0.95 to 1.05.
        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", -0.5, 11, 0.1, Module1.Calc_Settings.CF_Ratio - Module1.Calc_Settings.CF_Buffer, Module1.Calc_Settings.CF_Ratio + Module1.Calc_Settings.CF_Buffer, 0, Min_Elev, Min_Elevation_Success)
        ' Adjust by 0.1 to deal with 0.099 rounding issue in the 1's and 2's:
        Min_Elev = Min_Elev - 0.1
        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", Min_Elev, 21, 0.01, Module1.Calc_Settings.CF_Ratio - Module1.Calc_Settings.CF_Buffer, Module1.Calc_Settings.CF_Ratio + Module1.Calc_Settings.CF_Buffer, 0, Min_Elev, Min_Elevation_Success)
        ' Starts the finest pass 0.02 below the result of the 0.01 pass.
        Min_Elev = Min_Elev - 0.02
        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", Min_Elev, 40, 0.001, Module1.Calc_Settings.CF_Ratio - Module1.Calc_Settings.CF_Buffer, Module1.Calc_Settings.CF_Ratio + Module1.Calc_Settings.CF_Buffer, 0, Min_Elev, Min_Elevation_Success)
        ' FormatNumber returns a string that is converted back to Double, leaving three decimals;
        ' 1.23456 becomes 1.235.
        Min_Elev = FormatNumber(Min_Elev, 3)
        'Try again with a greater buffer if we got nowhere:
        If Not Min_Elevation_Success Then
            Min_Elev = 0
            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", -0.5, 11, 0.1, Module1.Calc_Settings.CF_Ratio - Module1.Calc_Settings.CF_Buffer * 1.5, Module1.Calc_Settings.CF_Ratio + Module1.Calc_Settings.CF_Buffer * 1.5, 0, Min_Elev, Min_Elevation_Success)
            ' Adjust by 0.1 to deal with 0.099 rounding issue in the 1's and 2's:
            Min_Elev = Min_Elev - 0.1
            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", Min_Elev, 21, 0.01, Module1.Calc_Settings.CF_Ratio - Module1.Calc_Settings.CF_Buffer * 1.5, Module1.Calc_Settings.CF_Ratio + Module1.Calc_Settings.CF_Buffer * 1.5, 0, Min_Elev, Min_Elevation_Success)
            Min_Elev = Min_Elev - 0.02
            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", Min_Elev, 40, 0.001, Module1.Calc_Settings.CF_Ratio - Module1.Calc_Settings.CF_Buffer * 1.5, Module1.Calc_Settings.CF_Ratio + Module1.Calc_Settings.CF_Buffer * 1.5, 0, Min_Elev, Min_Elevation_Success)
            Min_Elev = FormatNumber(Min_Elev, 3)
        End If
        frm_Create_Edit_Bay.Volume_Center = False
        Min_Elev = FormatNumber(Min_Elev, 3)
        ' The "_Volume" surface is built only for the search and must outlive all passes, so it is
        ' deleted here.
        frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")

        'set hinge_pont_z = hinge_pont_z+min_elev
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = CType(frm_Grade_Feature_Line.Hinge_Point_Z.Text, Double) + Min_Elev
        'Next,=, and Save the new design surface elevation
        frm_Grade_Feature_Line.Save_Grade_Form()
        frm_Grade_Feature_Line.Create_Surface.CheckState = CheckState.Unchecked

        'Finally:  calculate the CutFill volume for this bay - a_Grade = best_grade
        frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)

        'Report the results in the Batch listview.
        Dim itmX As ListViewItem ' a new item
        Dim Grade_Slope As Double
        Grade = CType(frm_Grade_Feature_Line.a_Grade.Text, Double)
        Dim Headings As Double
        ' Slope run per unit of grade in percent: 100 / grade, rounded half away from zero. A
        ' grade of 0.5 gives 200.
        Headings = CType(CStr(1 / CType(frm_Grade_Feature_Line.a_Grade.Text, Double) * 100), Double)
        Headings = Math.Round(Headings, MidpointRounding.AwayFromZero)

        'Then Calculate the volumes so the final numbers are correct.
        frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)

        Grade = CType(a_Grade.Text, Double)
        Headings = CType(CStr(1 / CType(frm_Grade_Feature_Line.a_Grade.Text, Double) * 100), Double)
        Headings = Math.Round(Headings, MidpointRounding.AwayFromZero)

        Try
            itmX = frm_Batch_Report.Batch_Output.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)
            itmX.SubItems.Add(frm_Grade_Feature_Line.a_Grade.Text)
            itmX.SubItems.Add(Headings)
            itmX.SubItems.Add(frm_Grade_Feature_Line.Hinge_Point_Z.Text)
            itmX.SubItems.Add(Bays(1).Min_Elevation)
            itmX.SubItems.Add(Bearing.Text)
            itmX.SubItems.Add(frm_Grade_Feature_Line.To_CUT.Text)
            itmX.SubItems.Add(frm_Grade_Feature_Line.To_FILL.Text)
            itmX.SubItems.Add(frm_Grade_Feature_Line.CUTHA_Text.Text)
            itmX.SubItems.Add(frm_Grade_Feature_Line.TC_Text.Text)
            itmX.SubItems.Add(frm_Grade_Feature_Line.RT_Text.Text)
            itmX.SubItems.Add(frm_Grade_Feature_Line.Haul_Text.Text)
            itmX.SubItems.Add(frm_Grade_Feature_Line.ABS_CUTFILL.Text)
            itmX.SubItems.Add("")
            itmX.SubItems.Add("")

            frm_Batch_Report.Batch_Output.Items(frm_Batch_Report.Batch_Output.Items.Count - 1).SubItems(13).Text = "Added"

            frm_Grade_Feature_Line.a_Grade.Text = CStr(Grade)
            frm_Grade_Feature_Line.Hinge_Point_Z.Text = CStr(HP_Z)

            itmX.BackColor = System.Drawing.Color.LightSalmon

            frm_Create_Edit_Bay.Volume_Center = False
        Catch ex As Exception
        End Try

        ' Repeated after the Try because its Catch swallows errors from adding the row. The user's
        ' values are restored either way.
        frm_Grade_Feature_Line.a_Grade.Text = CStr(Grade)
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = CStr(HP_Z)
        frm_Grade_Feature_Line.Load_Grade_Form_BU(Bay_List.Text)

        'Save the Surface to the Grade_Feature_Line Screen
        frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)
        frm_Grade_Feature_Line.Create_Surface.CheckState = CheckState.Checked

        Me.Text = "New Entry"

    End Sub

    Private ReadOnly Property ThisDrawing() As AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument
        End Get
    End Property
    Private Sub New_Entry_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Sub aInit()
        Dim odapp As Object
        Dim odDocs As Object
        Dim oDD As Object
        Dim a_Name As String
        Dim i As Integer


        odapp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        ' Check for ACAD Civil3d instance
        If IsNothing(odapp) Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If

        ' Get Civil3d Active Document
        odDocs = odapp.ActiveDocument

        ' Get Current Database
        oDD = odDocs.Database

        Dim xSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        xSurfaces = odDocs.Surfaces
        Bay_List.Items.Clear()
        For i = 0 To xSurfaces.Count - 1
            ' Only surfaces whose description starts with "B-", in any case, are listed. "b-North"
            ' qualifies. The surface name, not the description, is added.
            a_Name = Mid(xSurfaces.Item(i).Description, 1, 2)
            a_Name = UCase(a_Name)
            If (a_Name) = "B-" Then
                Bay_List.Items.Add(xSurfaces.Item(i).Name)
            End If
        Next

        ' Requires at least one listed surface, since Items(0) is read unconditionally.
        Bay_List.Text = CStr(Bay_List.Items.Item(0))

        Me.Height = 290

    End Sub
    Private Sub a_Slope1_TextChanged(sender As Object, e As EventArgs) Handles a_Slope1.TextChanged
        ' Partial input such as "" or "." cannot be converted. The exception is ignored and the
        ' other box keeps its last value.
        Try
            ' Each handler writes the other box. Acting only for the focused box stops the two
            ' TextChanged handlers from driving each other.
            If a_Slope1.Focused Then
                Dim c_grade As Double
                c_grade = Val(a_Grade.Text)
                ' Slope 1:N becomes a grade of 100 / N percent with four decimals and no leading
                ' zero. 700 gives ".1429".
                c_grade = CType(CStr(1 / CType(a_Slope1.Text, Double) * 100), Double)
                a_Grade.Text = FormatNumber(c_grade, 4, False)
            End If
        Catch ex As Exception
        End Try

    End Sub


    Private Sub a_Grade_TextChanged(sender As Object, e As EventArgs) Handles a_Grade.TextChanged
        Try
            If a_Grade.Focused Then
                Dim b_grade, c_grade As Double
                b_grade = CType(a_Grade.Text, Double)
                ' Grade in percent becomes 1:N. 0.3 gives 333.33, rounded to 333.
                c_grade = CType(CStr(1 / CType(a_Grade.Text, Double) * 100), Double)
                c_grade = Math.Round(c_grade, MidpointRounding.AwayFromZero)
                a_Slope1.Text = CStr(c_grade)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub CommandButton10_Click(sender As Object, e As EventArgs) Handles CommandButton10.Click
        Dim strPt, strSecondPt As Object
        Dim Bearing_Line As Autodesk.AutoCAD.Interop.Common.AcadLine
        Dim dBearing As Double
        Dim ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        '' We always wrap our calls into Windows Forms in
        '' a using statement, so Cleanup is done
        '' automatically and safely (i.e. protecting against
        '' exceptions being thrown).
        '' Note that while normally you would expect all
        '' commands with user interaction to call StartUserInteraction
        '' after their initial user input operation, a command 
        '' launching a modal dialog happens pretty much before
        '' any commands user input, so in this case we can
        '' start user interaction right away.
        Using acDocLock As Autodesk.AutoCAD.EditorInput.EditorUserInteraction = ed.StartUserInteraction(frm_NewEntry.Handle)
            Try
                strPt = ThisDrawing.Utility.GetPoint(, "Select First Point: ")
                ' Passing the first point as base gives a rubber-band line while the second point is
                ' picked.
                strSecondPt = ThisDrawing.Utility.GetPoint(strPt, "Select Second Point: ")
            Catch ex As Exception
                Exit Sub
            End Try
            ' The line exists only so its Angle can be read from the two picked points; it is
            ' deleted straight after.
            Bearing_Line = ThisDrawing.ModelSpace.AddLine(strPt, strSecondPt)
            ' AcadLine.Angle is in radians and 57.2957795 is degrees per radian (180/π), so an
            ' angle of π/2 becomes 90.0.
            dBearing = Bearing_Line.Angle * 57.2957795
            Bearing_Line.Delete()
            Bearing.Text = FormatNumber(dBearing, CInt(Global_Settings.Decimal_Places))
        End Using

    End Sub

End Class
