' Summarises earthwork volumes for a bay and manages the calculation settings kept on this form.
' Volume_Output adds up the per-point volumes in Temp_Bay_Points and stores them on the Bays
' record. It then has frm_VolTri compute surface volumes, scales the topsoil totals and writes
' formatted figures into frm_Grade_Feature_Line. CommandButton13 runs the grid calculation before
' Volume_Output, so the sums use fresh point data, and may then output labels or balance the
' design. CommandButton4 copies the settings boxes into Calc_Settings and saves them; the main
' factor boxes also feed CFT and FFT while SEP_FA is unchecked.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports System.IO

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Temp_Bay_Points must already hold this bay's points, indexed 0 to Total_Points - 1. aType is
    ''' not read; aName is stored as the bay's design surface at the end.
    ''' </summary>
    Function Volume_Output(ByRef bay_index As Integer, ByRef aName As String, ByRef aType As String)
        Dim i As Integer
        Dim Total_SITE_Fill As Double = 0
        Dim Total_SC As Double
        Dim Total_SF As Double
        Dim Total_TC As Double
        Dim Total_RT As Double
        Dim Total_NC As Double
        Dim Total_STC As Double
        Dim Total_TTC As Double
        Dim Total_TTF As Double
        Dim Total_CUT_Vol As Double
        Dim Total_FILL_Vol As Double
        Dim Mapfile As String = ThisDrawing.Path & "\LForm"
        Dim import_export As Double

        ' A non-numeric Import_Export is reset to 0 so the reads below do not throw.
        If Not IsNumeric(frm_Grade_Feature_Line.Import_Export.Text) Then
            frm_Grade_Feature_Line.Import_Export.Text = 0
        End If

        ' The Bays fields are overwritten on every pass with the running sums, so after the last
        ' point they hold the full totals. With zero points the body never runs, and the bay keeps
        ' its earlier totals and form inputs.
        For i = 0 To Bays(bay_index).Total_Points - 1

            Total_SC = Total_SC + Temp_Bay_Points(i).Standard_Cut_Volume
            Total_SF = Total_SF + Temp_Bay_Points(i).Standard_Fill_Volume
            Total_TC = Total_TC + Temp_Bay_Points(i).Topsoil_Cut_Volume
            Total_RT = Total_RT + Temp_Bay_Points(i).Topsoil_Reinst_Volume
            Total_NC = Total_NC + Temp_Bay_Points(i).Natural_Cut_Volume
            Total_STC = Total_STC + Temp_Bay_Points(i).Straight_Cut_Volume
            Total_TTC = Total_TTC + Temp_Bay_Points(i).Topsoil_inCUT_Volume
            Total_TTF = Total_TTF + Temp_Bay_Points(i).Topsoil_inFILL_Volume
            Total_CUT_Vol = Total_CUT_Vol + Temp_Bay_Points(i).Total_CUT_Volume
            Total_FILL_Vol = Total_FILL_Vol + Temp_Bay_Points(i).Total_FILL_Volume

            Bays(bay_index).Total_SC = Total_SC
            Bays(bay_index).Total_SF = Total_SF
            Bays(bay_index).Total_TC = Total_TC
            Bays(bay_index).Total_RT = Total_RT
            Bays(bay_index).Total_NC = Total_NC
            Bays(bay_index).Total_STC = Total_STC
            Bays(bay_index).Total_TTC = Total_TTC
            Bays(bay_index).Total_TTF = Total_TTF
            Bays(bay_index).Total_Cut = Total_CUT_Vol
            Bays(bay_index).Total_Fill = Total_FILL_Vol

            ' Only Import_Export is guarded above, so a non-numeric a_Grade makes CDbl throw here
            ' whenever there is at least one point.
            Bays(bay_index).aGrade = CDbl(frm_Grade_Feature_Line.a_Grade.Text)
            Bays(bay_index).Natural_Surface = frm_Grade_Feature_Line.Natural_Surface.Text
            Bays(bay_index).Import_Export = CDbl(frm_Grade_Feature_Line.Import_Export.Text)
        Next i

        import_export = CDbl(frm_Grade_Feature_Line.Import_Export.Text)

        ' Both calculations use the surface named after the design surface plus "_Volume", e.g.
        ' design "B1" gives "B1_Volume". The second also passes the ED, DD, cut-trigger and
        ' fill-trigger values that CommandButton4 stores in Calc_Settings.
        frm_VolTri.Calculate_Volumes1(frm_Grade_Feature_Line.Design_Surface.Text + "_Volume")
        frm_VolTri.Calculate_Volumes_Defined_Depth(frm_Grade_Feature_Line.Design_Surface.Text + "_Volume", Calc_Settings.ETD, Calc_Settings.DTD, Calc_Settings.CT, Calc_Settings.FT)

        ' The topsoil totals are read back from Bays(1), multiplied by the topsoil factors,
        ' rounded through FormatNumber and converted back to Double. For example, a TC of 100 with
        ' CFT 1.2 becomes 120.
        Total_TC = FormatNumber(Bays(1).Total_TC * Calc_Settings.CFT, Global_Settings.Decimal_Places)
        Total_TTF = FormatNumber(Bays(1).Total_TTF * Calc_Settings.FFT, Global_Settings.Decimal_Places)
        Total_TTC = FormatNumber(Bays(1).Total_TTC * Calc_Settings.CFT, Global_Settings.Decimal_Places)

        Bays(1).Total_TC = Total_TC
        Bays(1).Total_TTF = Total_TTF
        Bays(1).Total_TTC = Total_TTC

        frm_Grade_Feature_Line.SC_Text.Text = FormatNumber(Total_SC, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.SF_Text.Text = FormatNumber(Total_SF, Global_Settings.Decimal_Places) & ""
        ' Net standard volume is fill minus cut: a positive result is labelled FILL, zero or
        ' negative CUT. For example, SF 500 and SC 300 show 200 (FILL), while SF 300 and SC 300
        ' show 0 (CUT). The two ForeColor values tell the cases apart.
        If Total_SF - Total_SC > 0 Then
            frm_Grade_Feature_Line.NSV_Text.Text = FormatNumber(Total_SF - Total_SC, Global_Settings.Decimal_Places) & "   (FILL)"
            frm_Grade_Feature_Line.NSV_Text.ForeColor = ColorTranslator.FromOle(32768)
        Else
            frm_Grade_Feature_Line.NSV_Text.Text = FormatNumber(Total_SF - Total_SC, Global_Settings.Decimal_Places) & "   (CUT)"
            frm_Grade_Feature_Line.NSV_Text.ForeColor = ColorTranslator.FromOle(128)
        End If
        frm_Grade_Feature_Line.TC_Text.Text = FormatNumber(Total_TC, Global_Settings.Decimal_Places) & ""
        ' RT_Text shows the scaled in-cut plus in-fill topsoil, whereas the net check below uses
        ' the unscaled Total_RT.
        frm_Grade_Feature_Line.RT_Text.Text = FormatNumber(Total_TTC + Total_TTF, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.TTC.Text = FormatNumber(Total_TTC, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.TTF.Text = FormatNumber(Total_TTF, Global_Settings.Decimal_Places) & ""

        ' Same sign rule as the standard volumes, comparing unscaled Total_RT with the scaled
        ' Total_TC.
        If Total_RT - Total_TC > 0 Then
            frm_Grade_Feature_Line.NV_Text.Text = FormatNumber(Total_RT - Total_TC, Global_Settings.Decimal_Places) & "   (FILL)"
            frm_Grade_Feature_Line.NV_Text.ForeColor = ColorTranslator.FromOle(32768)
        Else
            frm_Grade_Feature_Line.NV_Text.Text = FormatNumber(Total_RT - Total_TC, Global_Settings.Decimal_Places) & "   (CUT)"
            frm_Grade_Feature_Line.NV_Text.ForeColor = ColorTranslator.FromOle(128)
        End If
        frm_Grade_Feature_Line.Haul_Text.Text = FormatNumber(Haulage_Distance, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.Bay_Area.Text = FormatNumber(Bays(bay_index).Total_ACRE, Global_Settings.Decimal_Places) & ""
        ' Cut per area divides by Total_ACRE; with Double division a zero area gives Infinity or
        ' NaN rather than an exception.
        frm_Grade_Feature_Line.CUTHA_Text.Text = FormatNumber(Bays(bay_index).Total_Cut / Bays(bay_index).Total_ACRE, Global_Settings.Decimal_Places) & ""


        frm_Grade_Feature_Line.Bay_Elevations.Text = "Max: " & Bays(bay_index).Max_Elevation & " Min: " & Bays(bay_index).Min_Elevation
        frm_Grade_Feature_Line.To_CUT.Text = FormatNumber(Bays(bay_index).Total_Cut, Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.To_FILL.Text = FormatNumber(Bays(bay_index).Total_Fill, Global_Settings.Decimal_Places) & ""
        ' Unlike the neighbouring boxes, this value is not passed through FormatNumber, so it is
        ' shown unrounded.
        frm_Grade_Feature_Line.ABS_CUTFILL.Text = Math.Abs(Bays(bay_index).Total_Fill + Bays(bay_index).Total_Cut)
        frm_Grade_Feature_Line.Batch_Z.Text = CStr(Bays(bay_index).Max_Elevation)
        frm_Grade_Feature_Line.aCenter_X.Text = CStr(Center_X)
        frm_Grade_Feature_Line.aCenter_Y.Text = CStr(Center_Y)
        Bays(bay_index).Haulage_DIST = (Haulage_Distance)
        ' CutHA uses the standard cut only, while Total_CutHA uses the bay's total cut.
        Bays(bay_index).CutHA = Total_SC / Bays(bay_index).Total_ACRE
        Bays(bay_index).Total_CutHA = Bays(bay_index).Total_Cut / Bays(bay_index).Total_ACRE
        frm_Grade_Feature_Line.aCFRatio.Text = CStr(Calc_Settings.CF_Ratio)
        Bays(bay_index).Center_X = CStr(Center_X)
        Bays(bay_index).Center_Y = CStr(Center_Y)

        ' The width passes through the text box and is stored on Bays(1), whatever bay_index is.
        frm_Grade_Feature_Line.Bay_Width.Text = CStr(Calculate_Bay_Width())
        Bays(1).Bay_Width = frm_Grade_Feature_Line.Bay_Width.Text
        ' NoLabels is kept as the text "True" or "False" rather than a Boolean.
        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
            Bays(bay_index).NoLabels = "True"
        Else

            Bays(bay_index).NoLabels = "False"
        End If

        Bays(bay_index).Design_Surface = aName

    End Function

    Private Sub CommandButton11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton11.Click
        ' Recomputes the output for bay 1, the same bay whose topsoil totals Volume_Output scales.
        Volume_Output(CShort("1"), Design_Surface.Text, "A")

    End Sub

    Private Sub CommandButton13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton13.Click
        ' The grid is built first so that Volume_Output sums freshly computed per-point volumes
        ' for bay 1.
        Create_Grid_For_Calc_FASTER(CDbl(GS_X.Text), CDbl(GS_Y.Text), Design_Surface.Text, CShort("1"), Natural_Surface.Text)

        Volume_Output(CShort("1"), Design_Surface.Text, "A")

        If AutoCAD_Markers.CheckState = CheckState.Checked Then
            AutoCAD_Label_Output(Design_Surface.Text, Natural_Surface.Text)
        End If
        ' Labels are written before balancing; Balance_Earthworks must run before
        ' Build_Balance_Surface rebuilds from Design_Surface.
        If Balanced_Design_Surface.CheckState = CheckState.Checked Then
            Balance_Earthworks()
            Build_Balance_Surface(Design_Surface.Text)
        End If

    End Sub

    Private Sub CommandButton16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton16.Click
        AutoCAD_Label_Output(Design_Surface.Text, Natural_Surface.Text)
    End Sub

    Private Sub CommandButton17_Click()
    End Sub

    Private Sub CommandButton4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton4.Click
        ' Each box is converted with CDbl in turn, so one non-numeric entry throws partway
        ' through. Calc_Settings is then left partly updated, nothing is saved and the form stays
        ' open.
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
        Call Save_Settings_File()

        Me.Close()
    End Sub

    ''' <summary>
    ''' While SEP_FA is unchecked, CFT and FFT mirror the main factors. Both are copied on either
    ''' change, so the pair stays in step.
    ''' </summary>
    Private Sub Cut_Factor_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cut_Factor.TextChanged
        If SEP_FA.CheckState = CheckState.Unchecked Then
            CFT.Text = Cut_Factor.Text
            FFT.Text = Fill_Factor.Text
        End If
    End Sub

    Private Sub Fill_Factor_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Fill_Factor.TextChanged
        If SEP_FA.CheckState = CheckState.Unchecked Then
            CFT.Text = Cut_Factor.Text
            FFT.Text = Fill_Factor.Text
        End If
    End Sub

    Private Sub Label54_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label54.Click

    End Sub

    Private Sub MultiPage1_Change()

    End Sub

    ''' <summary>
    ''' Checking shows Frame22 and notes in Frame4's caption that topsoil is excluded. Unchecking
    ''' hides Frame22 and resets CFT and FFT to the main factors.
    ''' </summary>
    Private Sub SEP_FA_Change()
        If SEP_FA.CheckState = CheckState.Checked Then
            Frame22.Visible = True
            Frame4.Text = "Factors for all volume output (except Topsoil)"
        Else
            Frame22.Visible = False
            Frame4.Text = "Factors for all volume output"
            CFT.Text = Cut_Factor.Text
            FFT.Text = Fill_Factor.Text
        End If
    End Sub

    Private Sub SEP_FA_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SEP_FA.CheckStateChanged

    End Sub

    ''' <summary>
    ''' Settings are loaded first so the factor comparison at the end sees the saved values. If no
    ''' Civil application object is obtained, the surfaces are not read.
    ''' </summary>
    Private Sub UserForm_Activate()
        Dim i As Integer
        Dim aText As String
        Open_Settings_File()
        g_oCivilApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If

        g_oDocument = g_oCivilApp.ActiveDocument

        Dim oSurfs As AeccSurfaces
        oSurfs = g_oDocument.Surfaces

        Design_Surface.Items.Clear()
        Natural_Surface.Items.Clear()
        For i = 0 To oSurfs.Count - 1
            ' Surfaces are classified by the first two characters of their description,
            ' case-insensitively. "B-" only sets Design_Surface's text, while "N-" also adds the
            ' name to the Natural_Surface list. When several match, the last one in collection
            ' order stays selected.
            aText = Mid(oSurfs.Item(i).Description, 1, 2)
            aText = UCase(aText)
            If aText = "B-" Then
                Design_Surface.Text = oSurfs.Item(i).Name
            End If

            If aText = "N-" Then
                Natural_Surface.Items.Add(oSurfs.Item(i).Name)
                Natural_Surface.Text = (oSurfs.Item(i).Name)
            End If
        Next i
        ' The text is compared as strings, so SEP_FA stays unchecked only when both topsoil
        ' factors exactly match the main ones. For example, Cut 1.1 with CFT 1.1 and Fill 0.9 with
        ' FFT 0.9 leave it unchecked.
        If Cut_Factor.Text = CFT.Text And Fill_Factor.Text = FFT.Text Then
            SEP_FA.CheckState = CheckState.Unchecked
        Else
            SEP_FA.CheckState = CheckState.Checked
        End If


    End Sub
End Class
