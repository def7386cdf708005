' Turns per-point volume results into bay totals, shows them on the grade feature line form, and
' manages this form's calculation settings. Volume_Output sums Temp_Bay_Points into
' Bays(bay_index) and runs the volume-triangle calculations. It then scales the topsoil figures by
' the topsoil factors and writes formatted values and cut/fill labels to frm_Grade_Feature_Line.
' The button handlers run grid calculation, Volume_Output, optional AutoCAD labels and optional
' balancing in that order. Settings pass through the shared Calc_Settings object, and the topsoil
' factors mirror the general factors unless SEP_FA is checked.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Autodesk.AECC.Interop
Imports ACAD_TLB = Autodesk.AutoCAD.Interop

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has no explicit return value, so callers assigning it to aResult receive Nothing. It reads
    ''' grade, surface and import/export values from frm_Grade_Feature_Line, so a_Grade must hold
    ''' numeric text; CDbl throws on anything else.
    ''' </summary>
    Public Function Volume_Output(ByRef bay_index As Short, ByRef aName As String, ByRef aType As String)
        Dim file_path As String = ThisDrawing.Path & "\LForm"
        Dim Total_SC As Double = 0
        Dim Total_SF As Double
        Dim Total_TC As Double
        Dim Total_RT As Double
        Dim Total_NC As Double
        Dim Total_STC As Double
        Dim Total_TTF As Double
        Dim Total_TTC As Double
        Dim Sum_CUT As Double
        Dim Sum_FILL As Double
        ' A non-numeric Import_Export entry is reset to 0 so the CDbl calls below cannot throw.
        If IsNumeric(frm_Grade_Feature_Line.Import_Export.Text) = False Then frm_Grade_Feature_Line.Import_Export.Text = 0
        ' Temp_Bay_Points is indexed from 0. The bay fields are rewritten with the running sums on
        ' every pass, so after the last point they hold the full totals. With zero points the body
        ' never runs, and the bay keeps its earlier totals and grade values.
        For i As Short = 0 To Bays(bay_index).Total_Points - 1
            Total_SC = Total_SC + Temp_Bay_Points(i).Standard_Cut_Volume
            Total_SF = Total_SF + Temp_Bay_Points(i).Standard_Fill_Volume
            Total_TC = Total_TC + Temp_Bay_Points(i).Topsoil_Cut_Volume
            Total_RT = Total_RT + Temp_Bay_Points(i).Topsoil_Reinst_Volume
            Total_NC = Total_NC + Temp_Bay_Points(i).Natural_Cut_Volume
            Total_STC = Total_STC + Temp_Bay_Points(i).Straight_Cut_Volume
            Total_TTC = Total_TTC + Temp_Bay_Points(i).Topsoil_inCUT_Volume
            Total_TTF = Total_TTF + Temp_Bay_Points(i).Topsoil_inFILL_Volume

            ' These overall cut and fill sums are kept apart from the category totals and feed
            ' Total_Cut and Total_Fill, which drive the cut-per-area and absolute figures later.
            Sum_CUT = Sum_CUT + Temp_Bay_Points(i).Total_CUT_Volume
            Sum_FILL = Sum_FILL + Temp_Bay_Points(i).Total_FILL_Volume


            Bays(bay_index).Total_SC = Total_SC
            Bays(bay_index).Total_SF = Total_SF
            Bays(bay_index).Total_TC = Total_TC
            Bays(bay_index).Total_RT = Total_RT
            Bays(bay_index).Total_NC = Total_NC
            Bays(bay_index).Total_STC = Total_STC
            Bays(bay_index).Total_TTC = Total_TTC
            Bays(bay_index).Total_TTF = Total_TTF

            Bays(bay_index).Total_Cut = Sum_CUT
            Bays(bay_index).Total_Fill = Sum_FILL

            Bays(bay_index).aGrade = CDbl(frm_Grade_Feature_Line.a_Grade.Text)
            Bays(bay_index).Natural_Surface = frm_Grade_Feature_Line.Natural_Surface.Text
            Bays(bay_index).Import_Export = CDbl(frm_Grade_Feature_Line.Import_Export.Text)

        Next

        Dim aImport_Export As Double = CDbl(frm_Grade_Feature_Line.Import_Export.Text)

        ' Both calculations are keyed by the design surface name plus "_Volume". The defined-depth
        ' pass takes its depth and trigger values from Calc_Settings.
        frm_VolTri.Calculate_Volumes1(frm_Grade_Feature_Line.Design_Surface.Text & "_Volume")
        frm_VolTri.Calculate_Volumes_Defined_Depth(frm_Grade_Feature_Line.Design_Surface.Text & "_Volume", Calc_Settings.ETD, Calc_Settings.DTD, Calc_Settings.CT, Calc_Settings.FT)

        ' Topsoil cut is multiplied by CFT and topsoil in fill by FFT. FormatNumber rounds the
        ' result to Decimal_Places, and it is implicitly converted back to Double. For example,
        ' Total_TC 100 with CFT 1.2 and two places becomes 120. These use Bays(1) whatever
        ' bay_index is, and they replace the local totals, so the display lines below show the
        ' scaled values.
        Total_TC = FormatNumber((Bays(1).Total_TC * Calc_Settings.CFT), Global_Settings.Decimal_Places)
        Total_TTF = FormatNumber((Bays(1).Total_TTF * Calc_Settings.FFT), Global_Settings.Decimal_Places)
        Total_TTC = FormatNumber((Bays(1).Total_TTC * Calc_Settings.CFT), Global_Settings.Decimal_Places)

        Bays(1).Total_TC = Total_TC
        Bays(1).Total_TTF = Total_TTF
        Bays(1).Total_TTC = Total_TTC

        frm_Grade_Feature_Line.SC_Text.Text = FormatNumber(Total_SC, global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.SF_Text.Text = FormatNumber(Total_SF, global_Settings.Decimal_Places) & ""
        ' Only a strictly positive difference is labelled FILL; zero or negative is CUT, and each
        ' label has its own colour. With SF 120 and SC 150 the text reads -30 followed by (CUT).
        If (Total_SF - Total_SC) > 0 Then
            frm_Grade_Feature_Line.NSV_Text.Text = FormatNumber((Total_SF - Total_SC), global_Settings.Decimal_Places) & "   (FILL)"
            frm_Grade_Feature_Line.NSV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
        Else
            frm_Grade_Feature_Line.NSV_Text.Text = FormatNumber((Total_SF - Total_SC), global_Settings.Decimal_Places) & "   (CUT)"
            frm_Grade_Feature_Line.NSV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)

        End If

        frm_Grade_Feature_Line.TC_Text.Text = FormatNumber(Total_TC, global_Settings.Decimal_Places) & ""
        ' The reinstated box shows scaled topsoil in cut plus topsoil in fill, while the net
        ' topsoil line below compares Total_RT with the scaled Total_TC.
        frm_Grade_Feature_Line.RT_Text.Text = FormatNumber((Total_TTC + Total_TTF), global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.TTC.Text = FormatNumber((Total_TTC), global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.TTF.Text = FormatNumber((Total_TTF), global_Settings.Decimal_Places) & ""

        ' Uses the same sign rule as the standard net volume.
        If (Total_RT - Total_TC) > 0 Then
            frm_Grade_Feature_Line.NV_Text.Text = FormatNumber((Total_RT - Total_TC), global_Settings.Decimal_Places) & "   (FILL)"
            frm_Grade_Feature_Line.NV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
        Else
            frm_Grade_Feature_Line.NV_Text.Text = FormatNumber((Total_RT - Total_TC), global_Settings.Decimal_Places) & "   (CUT)"
            frm_Grade_Feature_Line.NV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80)
        End If

        frm_Grade_Feature_Line.Haul_Text.Text = FormatNumber((Haulage_Distance), Global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.Bay_Area.Text = FormatNumber(Bays(bay_index).Total_ACRE, global_Settings.Decimal_Places) & ""

        ' If Total_ACRE is zero, the Double division yields Infinity or NaN instead of raising an
        ' error, and FormatNumber displays that value.
        frm_Grade_Feature_Line.CUTHA_Text.Text = FormatNumber((Bays(bay_index).Total_Cut / Bays(bay_index).Total_ACRE), global_Settings.Decimal_Places) & ""


        frm_Grade_Feature_Line.Bay_Elevations.Text = "Max: " & Bays(bay_index).Max_Elevation & " Min: " & Bays(bay_index).Min_Elevation
        frm_Grade_Feature_Line.To_CUT.Text = FormatNumber((Bays(bay_index).Total_Cut), global_Settings.Decimal_Places) & ""
        frm_Grade_Feature_Line.To_FILL.Text = FormatNumber((Bays(bay_index).Total_Fill), global_Settings.Decimal_Places) & ""
        ' Fill and cut are added before the absolute value is taken, so fill 200 and cut 150 show
        ' 350.
        frm_Grade_Feature_Line.ABS_CUTFILL.Text = Math.Abs(Bays(bay_index).Total_Fill + Bays(bay_index).Total_Cut)
        frm_Grade_Feature_Line.Batch_Z.Text = Bays(bay_index).Max_Elevation

        frm_Grade_Feature_Line.aCenter_X.Text = Center_X
        frm_Grade_Feature_Line.aCenter_Y.Text = Center_Y
        ' Haulage_Distance, Center_X and Center_Y are shared values set elsewhere. They are shown
        ' on the form and also copied onto the bay, with the centres stored as strings.
        Bays(bay_index).Haulage_DIST = Haulage_Distance


        ' CutHA divides the standard cut total by the area, while Total_CutHA divides the full cut
        ' total; both behave the same way when the area is zero.
        Bays(bay_index).CutHA = Total_SC / Bays(bay_index).Total_ACRE
        Bays(bay_index).Total_CutHA = Bays(bay_index).Total_Cut / Bays(bay_index).Total_ACRE
        frm_Grade_Feature_Line.aCFRatio.Text = Calc_Settings.CF_Ratio

        Bays(bay_index).Center_X = CStr(Center_X)
        Bays(bay_index).Center_Y = CStr(Center_Y)

        frm_Grade_Feature_Line.Bay_Width.Text = Calculate_Bay_Width()
        ' The width is stored on Bays(1) from the text box, so it keeps the text as computed for
        ' display.
        Bays(1).Bay_Width = frm_Grade_Feature_Line.Bay_Width.Text
        ' NoLabels is stored as the string "True" or "False", not a Boolean.
        If frm_Grade_Feature_Line.No_Labels.CheckState = Windows.Forms.CheckState.Checked Then
            Bays(bay_index).NoLabels = "True"
        Else
            Bays(bay_index).NoLabels = "False"
        End If
        ' The surface name comes from the aName argument, not from the form.
        Bays(bay_index).Design_Surface = aName
    End Function
    Private Sub CommandButton11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton11.Click
        Dim aName As String = Design_Surface.Text
        Dim bay_index As String = "1"
        Dim aType As String = "A"
        Dim aResult As String
        ' Always recalculates bay 1 with the current Design_Surface entry. The string index is
        ' converted to Short before the ByRef call.
        aResult = Volume_Output(CShort(bay_index), aName, aType)

    End Sub


    Private Sub CommandButton13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton13.Click
        Dim aResult As String

        ' GS_X and GS_Y are parsed with CDbl, which throws on non-numeric text before any volume
        ' work starts.
        aResult = Create_Grid_For_Calc_FASTER(CDbl(GS_X.Text), CDbl(GS_Y.Text), Design_Surface.Text, "1", Natural_Surface.Text)

        ' Volume_Output runs after the grid step and before the optional labelling and balancing.
        ' The string "1" is converted implicitly to the Short index because Option Strict is off.
        aResult = Volume_Output("1", Design_Surface.Text, "A")
        If AutoCAD_Markers.CheckState = CheckState.Checked Then
            aResult = AutoCAD_Label_Output((Design_Surface.Text), Natural_Surface.Text)
        End If

        ' Balance_Earthworks always runs before the balance surface is built from the design
        ' surface name.
        If Balanced_Design_Surface.CheckState = CheckState.Checked Then
            aResult = Balance_Earthworks()

            aResult = Build_Balance_Surface((Design_Surface.Text))
        End If

    End Sub

    Private Sub CommandButton16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton16.Click
        Dim aResult As String
        aResult = AutoCAD_Label_Output(Design_Surface.Text, Natural_Surface.Text)
    End Sub
    Private Sub CommandButton17_Click()
    End Sub

    Private Sub CommandButton4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton4.Click
        ' Each field is parsed in order. A non-numeric entry throws at its line, leaving the
        ' earlier Calc_Settings values already changed, the file unsaved and the form open.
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

    Private Sub Cut_Factor_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cut_Factor.TextChanged
        ' While SEP_FA is unchecked, CFT and FFT mirror the general factors. This handler and the
        ' fill one both copy both values, so editing either keeps the pair in step.
        If SEP_FA.CheckState = 0 Then
            CFT.Text = (Cut_Factor.Text)
            FFT.Text = (Fill_Factor.Text)
        End If
    End Sub

    Private Sub Fill_Factor_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Fill_Factor.TextChanged
        If SEP_FA.CheckState = 0 Then
            CFT.Text = (Cut_Factor.Text)
            FFT.Text = (Fill_Factor.Text)
        End If
    End Sub

    Private Sub Label54_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label54.Click

    End Sub


    Private Sub MultiPage1_Change()
    End Sub
    Private Sub SEP_FA_Change()
        ' Checking shows Frame22 so the topsoil factors can differ. Unchecking hides it and copies
        ' the general factors back into CFT and FFT.
        If SEP_FA.CheckState = CheckState.Checked Then
            Frame22.Visible = True
            Frame4.Text = "Factors for all volume output (except Topsoil)"
        Else
            Frame22.Visible = False
            Frame4.Text = "Factors for all volume output"
            CFT.Text = (Cut_Factor.Text)
            FFT.Text = (Fill_Factor.Text)
        End If
    End Sub

    Private Sub SEP_FA_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SEP_FA.CheckStateChanged
    End Sub

    Private Sub UserForm_Activate()

        Dim result As String = Open_Settings_File()
        Dim aItemText As String
        Dim i As Short

        ' If the Civil land application object cannot be obtained, surfaces are never loaded.
        g_oCivilApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub

        End If
        g_oDocument = g_oCivilApp.ActiveDocument

        Dim aSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        aSurfaces = g_oDocument.Surfaces

        Design_Surface.Items.Clear()
        Natural_Surface.Items.Clear()
        ' Surfaces are classified by the first two characters of their description, uppercased, so
        ' "b-" and "B-" match alike and shorter descriptions match neither. Only N- surfaces go
        ' into the list. For both kinds the text ends on the last match, so with several B-
        ' surfaces the last one becomes the design surface.
        For i = 0 To aSurfaces.Count - 1
            aItemText = Mid(aSurfaces.Item(i).Description, 1, 2)
            aItemText = UCase(aItemText)
            If aItemText = "B-" Then Design_Surface.Text = (aSurfaces.Item(i).Name)
            If aItemText = "N-" Then Natural_Surface.Items.Add(aSurfaces.Item(i).Name) : Natural_Surface.Text = (aSurfaces.Item(i).Name)
        Next
        ' The comparison is on text, so factors of 1 and 1.0 count as different, and the form
        ' opens with SEP_FA checked.
        If Cut_Factor.Text = CFT.Text And Fill_Factor.Text = FFT.Text Then SEP_FA.CheckState = 0 Else  _
        SEP_FA.CheckState = CheckState.Checked


    End Sub
End Class
