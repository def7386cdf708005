' Totals per-point earthworks volumes into the shared Bays array and shows the results on
' frm_Grade_Feature_Line. It also manages the calculation settings that feed those totals.
' Volume_Output reads Temp_Bay_Points and Calc_Settings, passes surface names to frm_VolTri, and
' writes summary fields back into Bays. The button handlers run grid creation, Volume_Output,
' optional AutoCAD labels and optional balancing in that order. Activation loads the settings
' file, connects to Civil 3D and fills the surface lists. The OK button copies every text box into
' Calc_Settings and saves them.
Option Strict Off
Option Explicit On

Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.Security.AccessControl
Imports System.IO.Path


Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ED and DD become Calc_Settings.ETD and DTD, which Volume_Output passes to the defined-depth
    ''' volume calculation.
    ''' </summary>
    Public WithEvents ED As System.Windows.Forms.TextBox
    Public WithEvents DD As System.Windows.Forms.TextBox
    ''' <summary>
    ''' While SEP_FA is unchecked, the text of these general factors is copied into CFT and FFT, the
    ''' factors Volume_Output applies to topsoil totals.
    ''' </summary>
    Public WithEvents Cut_Factor As System.Windows.Forms.TextBox
    Public WithEvents Fill_Factor As System.Windows.Forms.TextBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents DGSY As System.Windows.Forms.TextBox
    Public WithEvents DGSX As System.Windows.Forms.TextBox
    Public WithEvents Balanced_Design_Surface As System.Windows.Forms.CheckBox
    Public WithEvents AutoCAD_Markers As System.Windows.Forms.CheckBox
    Public WithEvents Text_Rotation As System.Windows.Forms.TextBox
    Public WithEvents CFT As System.Windows.Forms.TextBox
    Public WithEvents FFT As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Frame22 holds the separate topsoil factors; it is visible only while SEP_FA is checked, and
    ''' Frame4's caption changes with it.
    ''' </summary>
    Public WithEvents Frame22 As System.Windows.Forms.GroupBox
    Public WithEvents SEP_FA As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Running totals are written to Bays(bay_index) on every pass, so the Bays fields hold full
    ''' totals only after the last point. With Total_Points of 0 the loop is skipped and those
    ''' fields keep their earlier values. No return value is assigned, so callers receive Nothing.
    ''' </summary>
    Function Volume_Output(ByRef bay_index As Short, ByRef aName As String, ByRef aType As String)
        Dim n As Short
        Dim TVOL As Double = 0
        Dim SCT, SFT, TCT, TRT, NCT, STC, TTC, TTF, CT, FT As Double
        Dim MPath As String = ThisDrawing.Path & "\" & "LForm"
        ' Non-numeric text is reset to 0 so the CDbl calls below do not throw.
        If Not IsNumeric(frm_Grade_Feature_Line.Import_Export.Text) Then frm_Grade_Feature_Line.Import_Export.Text = 0
        ' Indexes Temp_Bay_Points from 0 to Total_Points - 1, so the temporary array must hold at
        ' least that many points for this bay.
        For n = 0 To Bays(bay_index).Total_Points - 1


            SCT = SCT + Temp_Bay_Points(n).Standard_Cut_Volume
            SFT = SFT + Temp_Bay_Points(n).Standard_Fill_Volume

            TCT = TCT + Temp_Bay_Points(n).Topsoil_Cut_Volume
            TRT = TRT + Temp_Bay_Points(n).Topsoil_Reinst_Volume

            NCT = NCT + Temp_Bay_Points(n).Natural_Cut_Volume
            STC = STC + Temp_Bay_Points(n).Straight_Cut_Volume

            TTC = TTC + Temp_Bay_Points(n).Topsoil_inCUT_Volume
            TTF = TTF + Temp_Bay_Points(n).Topsoil_inFILL_Volume

            CT = CT + Temp_Bay_Points(n).Total_CUT_Volume
            FT = FT + Temp_Bay_Points(n).Total_FILL_Volume

            Bays(bay_index).Total_SC = SCT
            Bays(bay_index).Total_SF = SFT

            Bays(bay_index).Total_TC = TCT
            Bays(bay_index).Total_RT = TRT

            Bays(bay_index).Total_NC = NCT

            Bays(bay_index).Total_STC = STC

            Bays(bay_index).Total_TTC = TTC
            Bays(bay_index).Total_TTF = TTF


            Bays(bay_index).Total_Cut = CT
            Bays(bay_index).Total_Fill = FT

            ' These are re-read from the form on each pass. CDbl throws on a non-numeric a_Grade,
            ' which, unlike Import_Export, is not reset beforehand.
            Bays(bay_index).aGrade = CDbl(frm_Grade_Feature_Line.a_Grade.Text)
            Bays(bay_index).Natural_Surface = frm_Grade_Feature_Line.Natural_Surface.Text
            Bays(bay_index).Import_Export = CDbl(frm_Grade_Feature_Line.Import_Export.Text)


        Next 'n


        Dim Import_Export As Double = CDbl(frm_Grade_Feature_Line.Import_Export.Text)

        ' Both volume routines get the design surface name plus "_Volume". The defined-depth call
        ' also gets the depth and trigger values saved by the OK button.
        frm_VolTri.Calculate_Volumes1(frm_Grade_Feature_Line.Design_Surface.Text & "_Volume")
        frm_VolTri.Calculate_Volumes_Defined_Depth(frm_Grade_Feature_Line.Design_Surface.Text & "_" & "Volume", Calc_Settings.ETD, Calc_Settings.DTD, Calc_Settings.CT, Calc_Settings.FT)

        ' Bay 1's topsoil totals are multiplied by the topsoil factors and rounded by
        ' FormatNumber; the string converts back to Double under Option Strict Off. For example,
        ' Total_TTF 100 with FFT 1.2 and 2 decimals gives 120. The scaled values replace TCT, TTC
        ' and TTF for every display below.
        TCT = FormatNumber(Bays(1).Total_TC * Calc_Settings.CFT, Global_Settings.Decimal_Places)
        TTF = FormatNumber(Bays(1).Total_TTF * Calc_Settings.FFT, Global_Settings.Decimal_Places)
        TTC = FormatNumber(Bays(1).Total_TTC * Calc_Settings.CFT, Global_Settings.Decimal_Places)

        Bays(1).Total_TC = TCT
        Bays(1).Total_TTF = TTF
        Bays(1).Total_TTC = TTC

        frm_Grade_Feature_Line.SC_Text.Text = FormatNumber(SCT, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.SF_Text.Text = FormatNumber(SFT, Global_Settings.Decimal_Places) & ""

        ' A positive fill-minus-cut shows FILL in one colour; anything else, including an exact
        ' balance, shows CUT in the other. For example, SCT 100 and SFT 150 give "50 (FILL)",
        ' while SCT 150 and SFT 100 give "-50 (CUT)".
        If SFT - SCT > 0 Then
            frm_Grade_Feature_Line.NSV_Text.Text = FormatNumber(SFT - SCT, Global_Settings.Decimal_Places) & "   " & "(FILL)"
            frm_Grade_Feature_Line.NSV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
        Else
            frm_Grade_Feature_Line.NSV_Text.Text = FormatNumber(SFT - SCT, Global_Settings.Decimal_Places) & "   " & "(CUT)"
            frm_Grade_Feature_Line.NSV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)
        End If

        frm_Grade_Feature_Line.TC_Text.Text = FormatNumber(TCT, Global_Settings.Decimal_Places) & ""
        ' Shows the sum of the factored topsoil-in-cut and topsoil-in-fill totals, not the
        ' reinstatement total TRT.
        frm_Grade_Feature_Line.RT_Text.Text = FormatNumber(TTC + TTF, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.TTC.Text = FormatNumber(TTC, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.TTF.Text = FormatNumber(TTF, Global_Settings.Decimal_Places) & ""

        ' Compares the unscaled TRT against the factored TCT computed above.
        If TRT - TCT > 0 Then
            frm_Grade_Feature_Line.NV_Text.Text = FormatNumber(TRT - TCT, Global_Settings.Decimal_Places) & "   " & "(FILL)"
            frm_Grade_Feature_Line.NV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
        Else
            frm_Grade_Feature_Line.NV_Text.Text = FormatNumber(TRT - TCT, Global_Settings.Decimal_Places) & "   " & "(CUT)"
            frm_Grade_Feature_Line.NV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)
        End If

        frm_Grade_Feature_Line.Haul_Text.Text = FormatNumber(Haulage_Distance, Global_Settings.Decimal_Places) & ""

        frm_Grade_Feature_Line.Bay_Area.Text = FormatNumber(Bays(bay_index).Total_ACRE, Global_Settings.Decimal_Places) & ""
        ' This is Double division, so a Total_ACRE of 0 yields Infinity or NaN rather than an
        ' exception. The displayed value uses total cut, whereas CutHA below uses the standard cut
        ' SCT.
        frm_Grade_Feature_Line.CUTHA_Text.Text = FormatNumber((Bays(bay_index).Total_Cut / Bays(bay_index).Total_ACRE), Global_Settings.Decimal_Places) & ""

        frm_Grade_Feature_Line.Bay_Elevations.Text = "Max: " & Bays(bay_index).Max_Elevation & " " & "Min: " & Bays(bay_index).Min_Elevation


        frm_Grade_Feature_Line.To_CUT.Text = FormatNumber(Bays(bay_index).Total_Cut, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.To_FILL.Text = FormatNumber(Bays(bay_index).Total_Fill, Global_Settings.Decimal_Places) & ""

        ' Absolute value of the sum of fill and cut, shown without FormatNumber rounding.
        frm_Grade_Feature_Line.ABS_CUTFILL.Text = Math.Abs(Bays(bay_index).Total_Fill + Bays(bay_index).Total_Cut)

        frm_Grade_Feature_Line.Batch_Z.Text = Bays(bay_index).Max_Elevation

        frm_Grade_Feature_Line.aCenter_X.Text = CStr(Center_X)
        frm_Grade_Feature_Line.aCenter_Y.Text = CStr(Center_Y)

        Bays(bay_index).Haulage_DIST = Haulage_Distance

        Bays(bay_index).CutHA = SCT / Bays(bay_index).Total_ACRE
        Bays(bay_index).Total_CutHA = Bays(bay_index).Total_Cut / Bays(bay_index).Total_ACRE

        frm_Grade_Feature_Line.aCFRatio.Text = CStr(Calc_Settings.CF_Ratio)

        ' The centre coordinates go through a string and back, so the stored value matches the
        ' text shown on the form.
        Bays(bay_index).Center_X = CDbl(CStr(Center_X))
        Bays(bay_index).Center_Y = CDbl(CStr(Center_Y))

        frm_Grade_Feature_Line.Bay_Width.Text = CStr(Calculate_Bay_Width())
        ' The width is parsed back from the text box and stored on bay 1, whatever bay_index is.
        Bays(1).Bay_Width = CDbl(frm_Grade_Feature_Line.Bay_Width.Text)

        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
            ' NoLabels is stored as the text "True" or "False", not as a Boolean.
            Bays(bay_index).NoLabels = "True"
        Else
            Bays(bay_index).NoLabels = "False"
        End If

        Bays(bay_index).Design_Surface = aName

    End Function

    Private Sub CommandButton11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim M_OK As String
        ' Recalculates bay 1 from the existing point data without rebuilding the grid first.
        M_OK = Volume_Output(CShort("1"), CStr(Design_Surface.Text), CStr("A"))
    End Sub

    ''' <summary>
    ''' Order matters: the grid is rebuilt before the volumes are totalled, and labels and balancing
    ''' only run after Volume_Output has filled the Bays fields.
    ''' </summary>
    Private Sub CommandButton13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        '----------------WORKING VERSION FOR CELL BASED VOLUMES METHOD 12-07-10
        'This method is slower than Autodesk method due to looping through the points (60 sec compared to Autodesk Method 40 sec)

        Dim M_OK As String

        'Re-Create Grid
        M_OK = Create_Grid_For_Calc_FASTER(CDbl(GS_X.Text), CDbl(GS_Y.Text), CStr(Design_Surface.Text), CShort("1"), CStr(Natural_Surface.Text))

        'Calculate Volumes for B- design Surface
        M_OK = Volume_Output(CShort("1"), CStr(Design_Surface.Text), CStr("A"))

        ' Markers are drawn only when the checkbox is ticked, using the same design and natural
        ' surface names as the volume pass.
        If AutoCAD_Markers.CheckState = CheckState.Checked Then
            M_OK = AutoCAD_Label_Output(CStr(Design_Surface.Text), CStr(Natural_Surface.Text))
        End If

        If Balanced_Design_Surface.CheckState = CheckState.Checked Then
            'Creates Balance Surface if design surface is checked
            M_OK = Balance_Earthworks()
            ' Balance_Earthworks runs before the balance surface is built from the design surface.
            M_OK = Build_Balance_Surface(CStr(Design_Surface.Text))
        End If

    End Sub
    Private Sub CommandButton16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        'Puts AutoCAD Labels into Drawing Space - Not Paper Tab Space
        Dim M_OK As String
        M_OK = AutoCAD_Label_Output(CStr(Design_Surface.Text), CStr(Natural_Surface.Text))

    End Sub

    Private Sub CommandButton17_Click()

    End Sub


    ''' <summary>
    ''' Each field is converted with CDbl. A non-numeric entry throws partway through, which leaves
    ''' earlier Calc_Settings fields changed, skips the save and keeps the form open.
    ''' </summary>
    Private Sub CommandButton4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton4.Click

        Calc_Settings.CG_X = CDbl(GS_X.Text)
        Calc_Settings.CG_Y = CDbl(GS_Y.Text)
        Calc_Settings.DGS_X = CDbl(DGSX.Text)
        Calc_Settings.DGS_Y = CDbl(DGSY.Text)
        Calc_Settings.DGR = CDbl(Grid_Rotation.Text)
        Calc_Settings.DTR = CDbl(Text_Rotation.Text)
        Calc_Settings.CT = CDbl(Cut_Trigger.Text)
        Calc_Settings.FT = CDbl(Fill_Trigger.Text)
        Calc_Settings.ETD = CDbl(ED.Text)
        Calc_Settings.DTD = CDbl(DD.Text)
        Calc_Settings.CFC = CDbl(Cut_Factor.Text)
        Calc_Settings.CFF = CDbl(Fill_Factor.Text)
        Calc_Settings.CFT = CDbl(CFT.Text)
        Calc_Settings.FFT = CDbl(FFT.Text)
        Calc_Settings.CF_Ratio = CDbl(CF_Ratio.Text)
        Calc_Settings.CF_Buffer = CDbl(CF_Buffer.Text)
        Calc_Settings.X_Offset = CDbl(Label_X.Text)
        Calc_Settings.Y_Offset = CDbl(Label_Y.Text)
        Save_Settings_File()
        Me.Close()

    End Sub



    Private Sub Cut_Factor_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Under Option Strict Off, False converts to 0, which equals Unchecked, so mirroring
        ' happens only in that state.
        If SEP_FA.CheckState = False Then
            CFT.Text = Cut_Factor.Text
            FFT.Text = Fill_Factor.Text
        End If
    End Sub

    Private Sub Fill_Factor_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If SEP_FA.CheckState = False Then
            CFT.Text = Cut_Factor.Text
            FFT.Text = Fill_Factor.Text
        End If
    End Sub

    Private Sub Label54_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    Private Sub MultiPage1_Change()

    End Sub

    ''' <summary>
    ''' Unchecking hides the topsoil factors and resets them to the general factors, so one set
    ''' applies to all output again.
    ''' </summary>
    Private Sub SEP_FA_Change()
        If SEP_FA.CheckState = System.Windows.Forms.CheckState.Checked Then
            Frame22.Visible = True
            Frame4.Text = "Factors for all volume output (except Topsoil)"
        Else
            Frame22.Visible = False
            Frame4.Text = "Factors for all volume output"
            CFT.Text = Cut_Factor.Text
            FFT.Text = Fill_Factor.Text
        End If
    End Sub

    Private Sub SEP_FA_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    Private Sub UserForm_Activate()
        Dim M_OK As String = Open_Settings_File()

        'connect to Civil 3D--------------
        Const aeccVersionNumber As String = "12.0"
        ' The Civil 3D interface is requested with a fixed version string. If the result is
        ' Nothing, a message is shown and the surface lists are left as they were.
        g_oCivilApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication." & aeccVersionNumber)

        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication." & aeccVersionNumber & ", exit.")
            Exit Sub
        End If

        g_oDocument = g_oCivilApp.ActiveDocument

        Dim aSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        aSurfaces = g_oDocument.Surfaces

        Dim n As Short
        Dim Surface_Name As String

        ' Only Natural_Surface gets list items; Design_Surface just receives text.
        Design_Surface.Items.Clear()

        Natural_Surface.Items.Clear()

        For n = 0 To aSurfaces.Count - 1

            ' Surfaces are classified by the first two characters of their description,
            ' uppercased. Descriptions shorter than two characters cannot match. When several
            ' surfaces match, the last one wins each text box.
            Surface_Name = aSurfaces.Item(n).Description
            Surface_Name = Mid((Surface_Name), 1, 2)
            Surface_Name = UCase(Surface_Name)

            If Surface_Name = "B-" Then
                Design_Surface.Text = aSurfaces.Item(n).Name

            End If

            If Surface_Name = "N-" Then
                Natural_Surface.Items.Add(aSurfaces.Item(n).Name)
                Natural_Surface.Text = aSurfaces.Item(n).Name
            End If

        Next n

        ' SEP_FA is set from the loaded settings: it is checked whenever either topsoil factor
        ' differs from its general factor.
        If Cut_Factor.Text = CFT.Text And Fill_Factor.Text = FFT.Text Then
            SEP_FA.CheckState = CheckState.Unchecked
        Else
            SEP_FA.CheckState = CheckState.Checked
        End If

    End Sub

End Class
