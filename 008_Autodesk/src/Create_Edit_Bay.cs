/*
 * Totals earthwork volumes for a bay and shows them on the grading form, and manages the
 * calculation settings shown on this form. Volume_Output sums the per-point volumes in
 * Module1.Temp_Bay_Points into Module1.Bays. It then triggers the volume calculations on
 * frm_VolTri, applies the topsoil factors and writes formatted results to frm_Grade_Feature_Line.
 * The button handlers call it for bay 1, either on its own or after building the calculation grid,
 * and can follow it with labels and a balanced surface. Settings pass through
 * Module1.Calc_Settings: activation calls Module1.Open_Settings_File and fills the surface lists,
 * and the save button copies the boxes back and writes the file.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using AutoCadApp = Autodesk.AutoCAD.Interop.AcadApplication;

public partial class Create_Edit_Bay : Form
{
    /// <summary>
    /// Sums the volumes of points 0 to Total_Points - 1 onto Module1.Bays[bay_index], along with
    /// the grading form's inputs, then formats the results onto frm_Grade_Feature_Line. The topsoil
    /// factoring and Bay_Width work on Bays[1] whatever bay_index is. The method always returns
    /// null.
    /// </summary>
    public object Volume_Output(ref short bay_index, ref string aName, ref string aType)
    {
        double totalCut = 0;
        double totalFill = 0;
        double totalNC = 0;
        double totalRT = 0;
        double totalSC = 0;
        double totalSF = 0;
        double totalSTC = 0;
        double totalTC = 0;
        double totalTTC = 0;
        double totalTTF = 0;
        // Inputs are read from, and results written to, this grading form rather than this
        // settings form. Its Design_Surface text also names the volume surfaces used below.
        var frm = Forms_Definition.frm_Grade_Feature_Line;

        // A non-numeric Import_Export is reset to 0 before the loop reads it.
        if (!Versioned.IsNumeric(frm.Import_Export.Text))
        {
            frm.Import_Export.Text = Conversions.ToString(0);
        }

        // With Total_Points of 0, lastPoint is -1 and the loop body never runs, so the bay's
        // totals, aGrade, Natural_Surface and Import_Export keep their earlier values. The checked
        // cast throws OverflowException if Total_Points - 1 does not fit a short.
        short lastPoint = checked((short)(Module1.Bays[bay_index].Total_Points - 1));
        for (short b = 0; b <= lastPoint; b++)
        {
            // Points are taken from Module1.Temp_Bay_Points by position; the bay supplies only the
            // count.
            var point = Module1.Temp_Bay_Points[b];
            totalSC += point.Standard_Cut_Volume;
            totalSF += point.Standard_Fill_Volume;
            totalTC += point.Topsoil_Cut_Volume;
            totalRT += point.Topsoil_Reinst_Volume;
            totalNC += point.Natural_Cut_Volume;
            totalSTC += point.Straight_Cut_Volume;
            totalTTC += point.Topsoil_inCUT_Volume;
            totalTTF += point.Topsoil_inFILL_Volume;
            totalCut += point.Total_CUT_Volume;
            totalFill += point.Total_FILL_Volume;

            // Each bay total is the running sum, so after the loop it holds the full sum. The local
            // totals hold the plain sums and feed the display below.
            Module1.Bays[bay_index].Total_SC = totalSC;
            Module1.Bays[bay_index].Total_SF = totalSF;
            Module1.Bays[bay_index].Total_TC = totalTC;
            Module1.Bays[bay_index].Total_RT = totalRT;
            Module1.Bays[bay_index].Total_NC = totalNC;
            Module1.Bays[bay_index].Total_STC = totalSTC;
            Module1.Bays[bay_index].Total_TTC = totalTTC;
            Module1.Bays[bay_index].Total_TTF = totalTTF;
            Module1.Bays[bay_index].Total_Cut = totalCut;
            Module1.Bays[bay_index].Total_Fill = totalFill;
            // These are read from the grading form on every pass, so they throw when a_Grade is
            // not numeric.
            Module1.Bays[bay_index].aGrade = Conversions.ToDouble(frm.a_Grade.Text);
            Module1.Bays[bay_index].Natural_Surface = frm.Natural_Surface.Text;
            Module1.Bays[bay_index].Import_Export = Conversions.ToDouble(frm.Import_Export.Text);
        }

        // Both calculations get the grading form's surface name plus "_Volume", so "Pad1" gives
        // "Pad1_Volume". The defined-depth pass also takes the ETD, DTD, CT and FT settings saved
        // by CommandButton4_Click.
        Forms_Definition.frm_VolTri.Calculate_Volumes1(frm.Design_Surface.Text + "_Volume");
        Forms_Definition.frm_VolTri.Calculate_Volumes_Defined_Depth(frm.Design_Surface.Text + "_Volume", Module1.Calc_Settings.ETD, Module1.Calc_Settings.DTD, Module1.Calc_Settings.CT, Module1.Calc_Settings.FT);

        // Decimal_Places sets the number of digits for the figures formatted below.
        int places = Conversions.ToInteger(Module1.Global_Settings.Decimal_Places);

        // Topsoil cut and topsoil in cut are multiplied by CFT, and topsoil in fill by FFT, then
        // rounded to places by formatting and parsing back. With Total_TC 100, CFT 1.2 and places
        // 2 this gives 120. The values come from Bays[1] and replace the loop sums held in these
        // locals.
        totalTC = Conversions.ToDouble(Strings.FormatNumber(Module1.Bays[1].Total_TC * Module1.Calc_Settings.CFT, places));
        totalTTF = Conversions.ToDouble(Strings.FormatNumber(Module1.Bays[1].Total_TTF * Module1.Calc_Settings.FFT, places));
        totalTTC = Conversions.ToDouble(Strings.FormatNumber(Module1.Bays[1].Total_TTC * Module1.Calc_Settings.CFT, places));
        // The stored bay-1 topsoil totals are replaced by their factored, rounded values.
        Module1.Bays[1].Total_TC = totalTC;
        Module1.Bays[1].Total_TTF = totalTTF;
        Module1.Bays[1].Total_TTC = totalTTC;

        frm.SC_Text.Text = Strings.FormatNumber(totalSC, places);
        frm.SF_Text.Text = Strings.FormatNumber(totalSF, places);
        // Net standard volume is fill minus cut: SF 10 and SC 4 give 6 labelled (FILL). A zero or
        // negative net, such as SF 4 and SC 4, falls to the else branch and is labelled (CUT),
        // with a different text colour.
        if (totalSF - totalSC > 0)
        {
            frm.NSV_Text.Text = Strings.FormatNumber(totalSF - totalSC, places) + "   (FILL)";
            frm.NSV_Text.ForeColor = ColorTranslator.FromOle(32768);
        }
        else
        {
            frm.NSV_Text.Text = Strings.FormatNumber(totalSF - totalSC, places) + "   (CUT)";
            frm.NSV_Text.ForeColor = ColorTranslator.FromOle(128);
        }

        frm.TC_Text.Text = Strings.FormatNumber(totalTC, places);
        // Reinstated topsoil is shown as the sum of the factored topsoil in cut and topsoil in
        // fill. The net below uses the unfactored totalRT with the factored totalTC.
        frm.RT_Text.Text = Strings.FormatNumber(totalTTC + totalTTF, places);
        frm.TTC.Text = Strings.FormatNumber(totalTTC, places);
        frm.TTF.Text = Strings.FormatNumber(totalTTF, places);
        // Same rule for topsoil: a positive totalRT - totalTC reads as FILL, and zero or less
        // reads as CUT.
        if (totalRT - totalTC > 0)
        {
            frm.NV_Text.Text = Strings.FormatNumber(totalRT - totalTC, places) + "   (FILL)";
            frm.NV_Text.ForeColor = ColorTranslator.FromOle(32768);
        }
        else
        {
            frm.NV_Text.Text = Strings.FormatNumber(totalRT - totalTC, places) + "   (CUT)";
            frm.NV_Text.ForeColor = ColorTranslator.FromOle(128);
        }

        // Haul distance and centre come from this form's Haulage_Distance, Center_X and Center_Y
        // values, which are shown here and stored on the bay below.
        frm.Haul_Text.Text = Strings.FormatNumber(Haulage_Distance, places);
        frm.Bay_Area.Text = Strings.FormatNumber(Module1.Bays[bay_index].Total_ACRE, places);
        // Cut per area divides Total_Cut by Total_ACRE. A zero area gives an infinite or NaN
        // double rather than an exception.
        frm.CUTHA_Text.Text = Strings.FormatNumber(Module1.Bays[bay_index].Total_Cut / Module1.Bays[bay_index].Total_ACRE, places);
        frm.Bay_Elevations.Text = "Max: " + Conversions.ToString(Module1.Bays[bay_index].Max_Elevation) + " Min: " + Conversions.ToString(Module1.Bays[bay_index].Min_Elevation);
        frm.To_CUT.Text = Strings.FormatNumber(Module1.Bays[bay_index].Total_Cut, places);
        frm.To_FILL.Text = Strings.FormatNumber(Module1.Bays[bay_index].Total_Fill, places);
        // Unlike the other figures, this absolute sum is not rounded to places.
        frm.ABS_CUTFILL.Text = Conversions.ToString(Math.Abs(Module1.Bays[bay_index].Total_Fill + Module1.Bays[bay_index].Total_Cut));
        frm.Batch_Z.Text = Conversions.ToString(Module1.Bays[bay_index].Max_Elevation);
        frm.aCenter_X.Text = Conversions.ToString(Center_X);
        frm.aCenter_Y.Text = Conversions.ToString(Center_Y);

        Module1.Bays[bay_index].Haulage_DIST = Haulage_Distance;
        // CutHA uses only the standard cut sum, while Total_CutHA uses the bay's total cut.
        Module1.Bays[bay_index].CutHA = totalSC / Module1.Bays[bay_index].Total_ACRE;
        Module1.Bays[bay_index].Total_CutHA = Module1.Bays[bay_index].Total_Cut / Module1.Bays[bay_index].Total_ACRE;
        frm.aCFRatio.Text = Conversions.ToString(Module1.Calc_Settings.CF_Ratio);
        // The centre values pass through a string and back into doubles before they are stored.
        Module1.Bays[bay_index].Center_X = Conversions.ToDouble(Conversions.ToString(Center_X));
        Module1.Bays[bay_index].Center_Y = Conversions.ToDouble(Conversions.ToString(Center_Y));
        frm.Bay_Width.Text = Conversions.ToString(Calculate_Bay_Width());
        // The width shown is parsed back and stored on bay 1, not on bay_index.
        Module1.Bays[1].Bay_Width = Conversions.ToDouble(frm.Bay_Width.Text);

        // NoLabels is kept as the text "True" or "False", not as a bool.
        if (frm.No_Labels.CheckState == CheckState.Checked)
        {
            Module1.Bays[bay_index].NoLabels = "True";
        }
        else
        {
            Module1.Bays[bay_index].NoLabels = "False";
        }

        // aName, which the callers here pass as this form's Design_Surface text, becomes the bay's
        // design surface name.
        Module1.Bays[bay_index].Design_Surface = aName;
        return null;
    }

    /// <summary>
    /// Recomputes and shows the volumes for bay 1 without rebuilding the grid, passing this form's
    /// design surface name.
    /// </summary>
    private void CommandButton11_Click(object eventSender, EventArgs eventArgs)
    {
        short bayIndex = Conversions.ToShort("1");
        string surfaceName = Design_Surface.Text;
        string surfaceType = "A";
        Volume_Output(ref bayIndex, ref surfaceName, ref surfaceType);
    }

    /// <summary>
    /// Full run for bay 1: build the grid at the GS_X by GS_Y spacing from the two surfaces, then
    /// total and show the volumes. After that it adds AutoCAD labels and a balanced surface when
    /// their boxes are checked. A non-numeric spacing throws before anything runs.
    /// </summary>
    private void CommandButton13_Click(object eventSender, EventArgs eventArgs)
    {
        double gridX = Conversions.ToDouble(GS_X.Text);
        double gridY = Conversions.ToDouble(GS_Y.Text);
        string designName = Design_Surface.Text;
        short bayIndex = Conversions.ToShort("1");
        string naturalName = Natural_Surface.Text;
        Create_Grid_For_Calc_FASTER(ref gridX, ref gridY, ref designName, ref bayIndex, ref naturalName);

        // Arguments are set again before each call because they pass by ref, and the previous call
        // may have changed them.
        bayIndex = Conversions.ToShort("1");
        string surfaceName = Design_Surface.Text;
        string surfaceType = "A";
        Volume_Output(ref bayIndex, ref surfaceName, ref surfaceType);

        if (AutoCAD_Markers.CheckState == CheckState.Checked)
        {
            designName = Design_Surface.Text;
            naturalName = Natural_Surface.Text;
            AutoCAD_Label_Output(ref designName, ref naturalName);
        }

        // Balance_Earthworks is called before the balance surface is built from the design surface
        // name.
        if (Balanced_Design_Surface.CheckState == CheckState.Checked)
        {
            Balance_Earthworks();
            designName = Design_Surface.Text;
            Build_Balance_Surface(ref designName);
        }
    }

    /// <summary>
    /// Outputs AutoCAD labels for the current surfaces without recalculating volumes.
    /// </summary>
    private void CommandButton16_Click(object eventSender, EventArgs eventArgs)
    {
        string designName = Design_Surface.Text;
        string naturalName = Natural_Surface.Text;
        AutoCAD_Label_Output(ref designName, ref naturalName);
    }

    private void CommandButton17_Click()
    {
    }

    private void CommandButton4_Click(object eventSender, EventArgs eventArgs)
    {
        Module1.Calc_Settings.CG_X = Conversions.ToDouble(GS_X.Text);
        Module1.Calc_Settings.CG_Y = Conversions.ToDouble(GS_Y.Text);
        Module1.Calc_Settings.DGS_X = Conversions.ToDouble(DGSX.Text);
        Module1.Calc_Settings.DGS_Y = Conversions.ToDouble(DGSY.Text);
        Module1.Calc_Settings.DGR = Conversions.ToDouble(Grid_Rotation.Text);
        Module1.Calc_Settings.DTR = Conversions.ToDouble(Text_Rotation.Text);
        Module1.Calc_Settings.CT = Conversions.ToDouble(Cut_Trigger.Text);
        Module1.Calc_Settings.FT = Conversions.ToDouble(Fill_Trigger.Text);
        Module1.Calc_Settings.ETD = Conversions.ToDouble(ED.Text);
        Module1.Calc_Settings.DTD = Conversions.ToDouble(DD.Text);
        Module1.Calc_Settings.CFC = Conversions.ToDouble(Cut_Factor.Text);
        Module1.Calc_Settings.CFF = Conversions.ToDouble(Fill_Factor.Text);
        Module1.Calc_Settings.CFT = Conversions.ToDouble(CFT.Text);
        Module1.Calc_Settings.FFT = Conversions.ToDouble(FFT.Text);
        Module1.Calc_Settings.CF_Ratio = Conversions.ToDouble(CF_Ratio.Text);
        Module1.Calc_Settings.CF_Buffer = Conversions.ToDouble(CF_Buffer.Text);
        Module1.Calc_Settings.X_Offset = Conversions.ToDouble(Label_X.Text);
        Module1.Calc_Settings.Y_Offset = Conversions.ToDouble(Label_Y.Text);

        Module1.Save_Settings_File();
        Close();
    }

    /// <summary>
    /// While SEP_FA is unchecked, the topsoil factors mirror the general ones. Both handlers copy
    /// both pairs, so an edit to either factor keeps CFT and FFT in step.
    /// </summary>
    private void Cut_Factor_TextChanged(object eventSender, EventArgs eventArgs)
    {
        if (SEP_FA.CheckState == CheckState.Unchecked)
        {
            CFT.Text = Cut_Factor.Text;
            FFT.Text = Fill_Factor.Text;
        }
    }

    private void Fill_Factor_TextChanged(object eventSender, EventArgs eventArgs)
    {
        if (SEP_FA.CheckState == CheckState.Unchecked)
        {
            CFT.Text = Cut_Factor.Text;
            FFT.Text = Fill_Factor.Text;
        }
    }

    private void Label54_Click(object eventSender, EventArgs eventArgs)
    {
    }

    private void MultiPage1_Change()
    {
    }

    /// <summary>
    /// Checking SEP_FA shows Frame22 for separate topsoil factors. Unchecking it hides the frame
    /// and resets CFT and FFT to the general factors, so separate values are lost.
    /// </summary>
    private void SEP_FA_Change()
    {
        if (SEP_FA.CheckState == CheckState.Checked)
        {
            Frame22.Visible = true;
            Frame4.Text = "Factors for all volume output (except Topsoil)";
        }
        else
        {
            Frame22.Visible = false;
            Frame4.Text = "Factors for all volume output";
            CFT.Text = Cut_Factor.Text;
            FFT.Text = Fill_Factor.Text;
        }
    }

    private void SEP_FA_CheckStateChanged(object eventSender, EventArgs eventArgs)
    {
    }

    /// <summary>
    /// Loads the settings, gets the Civil application object through AutoCAD, and fills the surface
    /// boxes from the drawing's surfaces. If no object comes back, it shows a message and returns
    /// before touching the lists.
    /// </summary>
    private void UserForm_Activate()
    {
        Module1.Open_Settings_File();
        AutoCadApp acadApp = ThisDrawing.Application;
        g_oCivilApp = (Autodesk.AECC.Interop.UiLand.AeccApplication)acadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.5");

        if (g_oCivilApp == null)
        {
            Interaction.MsgBox("Error creating AeccXUiLand.AeccApplication.10.5, exit.", MsgBoxStyle.OkOnly);
            return;
        }

        g_oDocument = (Autodesk.AECC.Interop.UiLand.AeccDocument)g_oCivilApp.ActiveDocument;
        Autodesk.AECC.Interop.Land.AeccSurfaces surfaces = g_oDocument.Surfaces;
        Design_Surface.Items.Clear();
        Natural_Surface.Items.Clear();

        short lastSurface = checked((short)(surfaces.Count - 1));
        for (short index = 0; index <= lastSurface; index++)
        {
            // Surfaces are sorted by the upper-cased first two characters of their description, so
            // "b-pad" counts as "B-". A "B-" surface only sets Design_Surface's text and is not
            // added to its list. Each "N-" surface is added to Natural_Surface, and when there are
            // several matches the last one is shown.
            string prefix = Strings.UCase(Strings.Mid(surfaces[index].Description, 1, 2));
            if (prefix == "B-")
            {
                Design_Surface.Text = surfaces[index].Name;
            }
            if (prefix == "N-")
            {
                Natural_Surface.Items.Add(surfaces[index].Name);
                Natural_Surface.Text = surfaces[index].Name;
            }
        }

        // SEP_FA starts checked when a general factor differs from its topsoil factor, for example
        // Cut_Factor 1.1 with CFT 1.2. The comparison is on text, so "1" and "1.0" count as
        // different.
        if (Cut_Factor.Text == CFT.Text & Fill_Factor.Text == FFT.Text)
        {
            SEP_FA.CheckState = CheckState.Unchecked;
        }
        else
        {
            SEP_FA.CheckState = CheckState.Checked;
        }
    }
}
