using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;


public partial class Grade_Feature_Line : System.Windows.Forms.Form
{
    public void aSet_Bearing()
    {
        try
        {
            if (!Information.IsNumeric(Hinge_Point_Z.Text) | !Information.IsNumeric(a_Slope1.Text))
            {
                Hinge_Point_Z.Text = Conversions.ToString(0);
                a_Slope1.Text = Conversions.ToString(0);
            }

            if (Operators.CompareString(Design_Surface.Text, "", false) == 0)
                Conversions.ToString((int)Interaction.MsgBox("Please enter a name for the Bay.", MsgBoxStyle.Exclamation, null));
            else
            {
                Temp2.Text = Hinge_Point_Ch.Text;
                Temp3.Text = Feature_Line.Text;

                string argstrFolder = Conversions.ToString(Save_Grade_Form());

                double GA_X = default;
                double GA_Y = default;
                object Ordinates = null;

                var SSet = SetSelection("*FEATURE*");
                var loopTo = checked(SSet.Count - 1);
                for (int I = 0; I <= loopTo; I++)
                {
                    try
                    {
                        object Item = SSet.Item(I);
                        object ThisObname = RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(Item, null, "ObjectName", new object[0], null, null, null));
                        if (Operators.ConditionalCompareObjectEqual(ThisObname, "AeccDbFeatureLine", false))
                        {
                            var FL = (Autodesk.AECC.Interop.Land.AeccLandFeatureLine)Item;
                            if (Operators.CompareString(FL.DisplayName, Feature_Line.Text, false) == 0)
                            {
                                oFeature = FL;
                                Ordinates = RuntimeHelpers.GetObjectValue(((Autodesk.AECC.Interop.Land.IAeccLandFeatureLine)oFeature).GetPoints(Autodesk.AECC.Interop.Land.AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll));
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                    }
                }

                object Point2;
                if (Hinge_Point_Ch.SelectedIndex == 0)
                    Point2 = 0;
                else
                    Point2 = checked(Hinge_Point_Ch.SelectedIndex * 3);

                double[] HPC = new double[3];
                HPC[0] = Conversions.ToDouble(NewLateBinding.LateIndexGet(Ordinates, new object[] { RuntimeHelpers.GetObjectValue(Point2) }, null));
                HPC[1] = Conversions.ToDouble(NewLateBinding.LateIndexGet(Ordinates, new object[] { Operators.AddObject(Point2, 1) }, null));
                HPC[2] = Conversions.ToDouble(NewLateBinding.LateIndexGet(Ordinates, new object[] { Operators.AddObject(Point2, 2) }, null));

                if (Operators.CompareString(Grade_Angle.Text, "Not Set", false) == 0 || Operators.CompareString(Grade_Angle.Text, "", false) == 0)
                    Grade_Angle.Text = "Set";

                double HX = HPC[0];
                double HY = HPC[1];

                Find_Bearing_Coords(Conversions.ToDouble(Bearing.Text), HX, HY, ref GA_X, ref GA_Y);

                this.GA_X.Text = Conversions.ToString(GA_X);
                this.GA_Y.Text = Conversions.ToString(GA_Y);

                string argstrFolder1 = Conversions.ToString(Save_Grade_Form());

                string FeatureName = Feature_Line.Text;
                short HingeIndex = checked((short)Hinge_Point_Ch.SelectedIndex);
                double BearingX = Conversions.ToDouble(this.GA_X.Text);
                double BearingY = Conversions.ToDouble(this.GA_Y.Text);
                short HingeCount = checked((short)Hinge_Point_Ch.Items.Count);
                double Grade = Conversions.ToDouble(a_Grade.Text);
                double HingeZ = Conversions.ToDouble(Hinge_Point_Z.Text);
                string DesignName = Design_Surface.Text;

                string argstrFolder2 = Conversions.ToString(Grade_Bay(ref FeatureName, ref HingeIndex, ref BearingX, ref BearingY, ref HingeCount, ref Grade, ref HingeZ, ref DesignName));

                string argstrFolder3 = Conversions.ToString(Save_Grade_Form());
            }
        }
        catch (Exception ex)
        {
            Interaction.MsgBox(ex.Message, MsgBoxStyle.Exclamation, null);
        }
    }

    private void CommandButton11_Click()
    {
    }

    private void CommandButton12_Click(object eventSender, EventArgs eventArgs)
    {
        string DesignString1 = Design_Surface.Text;
        string NaturalString1 = Natural_Surface.Text;
        string argstrFolder = Conversions.ToString(Calculate_Volumes(ref DesignString1, ref NaturalString1));
        string DesignString = Design_Surface.Text;
        string NaturalString = Natural_Surface.Text;
        string argstrFolder1 = Conversions.ToString(Forms_Definition.frm_Create_Edit_Bay.AutoCAD_Label_Output(ref DesignString, ref NaturalString));
        ThisDrawing.Regen(Autodesk.AutoCAD.Interop.Common.AcRegenType.acActiveViewport);
    }

    private void CommandButton17_Click(object eventSender, EventArgs eventArgs)
    {
    }

    private void CommandButton18_Click()
    {
    }

    private void CommandButton20_Click()
    {
        string argstrFolder = Conversions.ToString(Save_Grade_Form());
    }

    private void CommandButton21_Click(object eventSender, EventArgs eventArgs)
    {
        if (Forms_Definition.frm_Create_Edit_Bay.IsDisposed)
            Forms_Definition.frm_Create_Edit_Bay = new Create_Edit_Bay();
        Module1.Open_Settings_File();
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(Forms_Definition.frm_Create_Edit_Bay);
    }

    private void CommandButton27_Click(object eventSender, EventArgs eventArgs)
    {
        {
            Save_Grade_Form();
            Module1.Open_Global_Settings();
            double TotalCr = default;
            object objSelectionSets = ThisDrawing.Application;
            if (Operators.CompareString(Change_GS.Text, "Slope           -1:", false) == 0)
            {
                a_Grade.Text = Conversions.ToString(1d / Conversions.ToDouble(a_Slope1.Text) * 100d);
                Grade_Sign.Visible = true;
                Change_GS.Text = "Grade            -";
            }
            Text = "Calculating Volumes...";
            Forms_Definition.frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text;
            Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Items.Clear();
            Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text);
            Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text;
            string DesignName = Design_Surface.Text;
            short CalcMode = Conversions.ToShort("1");
            string NaturalName = Natural_Surface.Text;
            TotalCr = Conversions.ToDouble(Forms_Definition.frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(ref Module1.Global_Settings.GS, ref Module1.Global_Settings.GS, ref DesignName, ref CalcMode, ref NaturalName));
            TotalCr = Conversions.ToDouble(Save_Grade_Form());
            CalcMode = Conversions.ToShort("1");
            DesignName = Design_Surface.Text;
            string VolumeType = "A";
            TotalCr = Conversions.ToDouble(Forms_Definition.frm_Create_Edit_Bay.Volume_Output(ref CalcMode, ref DesignName, ref VolumeType));
            TotalCr = Conversions.ToDouble(Save_Grade_Form());
            Text = "Calculating Balance...";
            TotalCr = Conversions.ToDouble(Forms_Definition.frm_Create_Edit_Bay.Balance_Earthworks());
            TotalCr = Conversions.ToDouble(Strings.FormatNumber(TotalCr, 2));
            if (TotalCr == 0d)
                Surface_Adjust.Text = "Surface is balanced.";
            else
            {
                Surface_Adjust.Text = "Adjust Surface by " + Conversions.ToString(TotalCr) + " to achieve best fit.";
            }

            TotalCr = Conversions.ToDouble(Save_Grade_Form());
            Text = "Re-calculating Volumes...";
            Forms_Definition.frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text;
            Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Items.Clear();
            Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text);
            Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text;
            DesignName = Design_Surface.Text;
            CalcMode = Conversions.ToShort("1");
            NaturalName = Natural_Surface.Text;
            TotalCr = Conversions.ToDouble(Forms_Definition.frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(ref Module1.Calc_Settings.CG_X, ref Module1.Calc_Settings.CG_Y, ref DesignName, ref CalcMode, ref NaturalName));
            CalcMode = Conversions.ToShort("1");
            DesignName = Design_Surface.Text;
            VolumeType = "A";
            TotalCr = Conversions.ToDouble(Forms_Definition.frm_Create_Edit_Bay.Volume_Output(ref CalcMode, ref DesignName, ref VolumeType));
            TotalCr = Conversions.ToDouble(Save_Grade_Form());
            Text = "Create/Edit Bay";
        }
    }

    private void CommandButton28_Click(object eventSender, EventArgs eventArgs)
    {
        double[] MyCenter = new double[3];

        var oAcadApp = (Autodesk.AutoCAD.Interop.AcadApplication)ThisDrawing.Application;
        g_oCivilApp = (Autodesk.AECC.Interop.UiLand.AeccApplication)oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.5");
        if (g_oCivilApp == null)
            Interaction.MsgBox("Error creating AeccXUiLand.AeccApplication.10.5, exit.", MsgBoxStyle.OkOnly);
        else
        {
            g_oDocument = (Autodesk.AECC.Interop.UiLand.AeccDocument)g_oCivilApp.ActiveDocument;
            var aeccSurfaces = g_oDocument.Surfaces;
            var Surface = g_oDocument.Surfaces[Design_Surface.Text];

            if (FL.Checked)
            {
                MyCenter[0] = Conversions.ToDouble(aCenter_X.Text);
                MyCenter[1] = Conversions.ToDouble(aCenter_Y.Text);
                MyCenter[2] = 0d;
                double ZoomFactor = 50d;
                ThisDrawing.Application.ZoomCenter(MyCenter, ZoomFactor);
            }
            else
            {
                object SurfaceOrdinates = RuntimeHelpers.GetObjectValue(Surface.Points);
                MyCenter[0] = Conversions.ToDouble(NewLateBinding.LateIndexGet(SurfaceOrdinates, new object[] { 0 }, null));
                MyCenter[1] = Conversions.ToDouble(NewLateBinding.LateIndexGet(SurfaceOrdinates, new object[] { 1 }, null));
                MyCenter[2] = 0d;
                double ZoomFactor = 100d;
                ThisDrawing.Application.ZoomCenter(MyCenter, ZoomFactor);
            }
        }
    }

    private void CommandButton29_Click()
    {
    }

    private void CommandButton3_Click(object eventSender, EventArgs eventArgs)
    {
        double X;
        double Y;
        Autodesk.AECC.Interop.Land.AeccLandFeatureLine GetFLHP = default;
        object intellipoint1 = 0d;
        double[] BoxPoints = new double[10];
        short FLPointsCount = 0;
        short WhichPoint = 0;
        Autodesk.AutoCAD.Interop.Common.AcadLWPolyline OBJECT_FEA_LAND_FLIP_MODEL = null;
        object CheckPts;
        double[] TempArray = new double[3];
        var ed0 = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor;
        object intellipoint = null;
        object FL_Ord = null;
        {
            Module1.Open_Global_Settings();
            short I;
            short P;

            intellipoint1 = Module1.Global_Settings.Pick_Tolerance;
            Find_Hinge.Text = Conversions.ToString(1);
            var withBlock = ed0.StartUserInteraction(Forms_Definition.frm_Grade_Feature_Line.Handle);
            try
            {
                Hide();
                intellipoint = RuntimeHelpers.GetObjectValue(ThisDrawing.Utility.GetPoint(System.Reflection.Missing.Value, "Select Hinge Point: "));
                X = Conversions.ToDouble(Operators.SubtractObject(NewLateBinding.LateIndexGet(intellipoint, new object[] { 0 }, null), intellipoint1));
                Y = Conversions.ToDouble(Operators.SubtractObject(NewLateBinding.LateIndexGet(intellipoint, new object[] { 1 }, null), intellipoint1));
                BoxPoints[0] = X;
                BoxPoints[1] = Y;
                X = Conversions.ToDouble(Operators.SubtractObject(NewLateBinding.LateIndexGet(intellipoint, new object[] { 0 }, null), intellipoint1));
                Y = Conversions.ToDouble(Operators.AddObject(NewLateBinding.LateIndexGet(intellipoint, new object[] { 1 }, null), intellipoint1));
                BoxPoints[2] = X;
                BoxPoints[3] = Y;
                X = Conversions.ToDouble(Operators.AddObject(NewLateBinding.LateIndexGet(intellipoint, new object[] { 0 }, null), intellipoint1));
                Y = Conversions.ToDouble(Operators.AddObject(NewLateBinding.LateIndexGet(intellipoint, new object[] { 1 }, null), intellipoint1));
                BoxPoints[4] = X;
                BoxPoints[5] = Y;
                X = Conversions.ToDouble(Operators.AddObject(NewLateBinding.LateIndexGet(intellipoint, new object[] { 0 }, null), intellipoint1));
                Y = Conversions.ToDouble(Operators.SubtractObject(NewLateBinding.LateIndexGet(intellipoint, new object[] { 1 }, null), intellipoint1));
                BoxPoints[6] = X;
                BoxPoints[7] = Y;
                X = Conversions.ToDouble(Operators.SubtractObject(NewLateBinding.LateIndexGet(intellipoint, new object[] { 0 }, null), intellipoint1));
                Y = Conversions.ToDouble(Operators.SubtractObject(NewLateBinding.LateIndexGet(intellipoint, new object[] { 1 }, null), intellipoint1));
                BoxPoints[8] = X;
                BoxPoints[9] = Y;

                OBJECT_FEA_LAND_FLIP_MODEL = ThisDrawing.ModelSpace.AddLightWeightPolyline(BoxPoints);

                var SSet = SetSelection("*FEATURE*");
                var loopTo = checked(SSet.Count - 1);
                for (int I1 = 0; I1 <= loopTo; I1++)
                {
                    object Point = SSet.Item(I1);
                    string ThisObname = Conversions.ToString(NewLateBinding.LateGet(Point, null, "ObjectName", new object[0], null, null, null));
                    if (Operators.CompareString(ThisObname, "AeccDbFeatureLine", false) == 0)
                    {
                        GetFLHP = (Autodesk.AECC.Interop.Land.AeccLandFeatureLine)Point;
                        if (Operators.CompareString(GetFLHP.DisplayName, FL_Display.Text, false) == 0)
                        {
                            FL_Ord = RuntimeHelpers.GetObjectValue(((Autodesk.AECC.Interop.Land.IAeccLandFeatureLine)GetFLHP).GetPoints(Autodesk.AECC.Interop.Land.AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll));
                            FLPointsCount = checked((short)GetFLHP.PointsCount);
                        }
                    }
                }

                WhichPoint = 0;
                P = checked((short)(FLPointsCount - 1));
                for (I = 0; I <= P; I = checked((short)(I + 1)))
                {
                    try
                    {
                        TempArray[0] = Conversions.ToDouble(NewLateBinding.LateIndexGet(FL_Ord, new object[] { WhichPoint }, null));
                        TempArray[1] = Conversions.ToDouble(NewLateBinding.LateIndexGet(FL_Ord, new object[] { checked(WhichPoint + 1) }, null));
                        CheckPts = TempArray;
                        var withBlock1 = Forms_Definition.frm_Create_Edit_Bay;
                        bool IsInside = withBlock1.PtIsInsideLWP(ref CheckPts, ref OBJECT_FEA_LAND_FLIP_MODEL);
                        TempArray = (double[])CheckPts;
                        if (IsInside)
                        {
                            Hinge_Point_Ch.Text = Hinge_Point_Ch.Items[(int)I].ToString();
                            jHP.Text = Conversions.ToString((int)I);
                        }

                        WhichPoint = checked((short)(WhichPoint + 3));
                    }
                    catch (Exception ex)
                    {
                    }
                }

                No_Update.Text = Conversions.ToString(1);
            }
            catch (System.Runtime.InteropServices.COMException)
            {
                // The pick was cancelled.
            }
            finally
            {
                if (OBJECT_FEA_LAND_FLIP_MODEL is not null)
                    OBJECT_FEA_LAND_FLIP_MODEL.Delete();
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(Forms_Definition.frm_Grade_Feature_Line);
                if (withBlock is not null)
                    withBlock.Dispose();
            }
        }
    }

    private void CommandButton2_Click()
    {
    }

    private void CommandButton30_Click(object eventSender, EventArgs eventArgs)
    {
    }

    private void CommandButton32_Click(object eventSender, EventArgs eventArgs)
    {
        var ed0 = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor;
        object intellipoint;
        var withBlock = ed0.StartUserInteraction(Forms_Definition.frm_Grade_Feature_Line.Handle);
        try
        {
            Hide();
            intellipoint = RuntimeHelpers.GetObjectValue(ThisDrawing.Utility.GetPoint(System.Reflection.Missing.Value, "Select Bottom Left Surface Extent: "));
            object intellipoint1 = RuntimeHelpers.GetObjectValue(ThisDrawing.Utility.GetPoint(System.Reflection.Missing.Value, "Select Top Right Surface Extent: "));
            Defined_BDY.Text = "1";
            DF1X.Text = Conversions.ToString(NewLateBinding.LateIndexGet(intellipoint, new object[] { 0 }, null));
            DF1Y.Text = Conversions.ToString(NewLateBinding.LateIndexGet(intellipoint, new object[] { 1 }, null));
            DF2X.Text = Conversions.ToString(NewLateBinding.LateIndexGet(intellipoint1, new object[] { 0 }, null));
            DF2Y.Text = Conversions.ToString(NewLateBinding.LateIndexGet(intellipoint1, new object[] { 1 }, null));
        }
        catch (Exception ex)
        {
        }
        finally
        {
            if (withBlock is not null)
                withBlock.Dispose();
        }

        Save_Grade_Form();
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(Forms_Definition.frm_Grade_Feature_Line);

        Save_Grade_Form();
    }

    private void CommandButton33_Click()
    {
    }

    #region "Event Handlers"

    public void Add_Event(string TextString)
    {
        if (Forms_Definition.frm_Events.IsDisposed)
            Forms_Definition.frm_Events = new Events();
        Forms_Definition.frm_Events.Event_Text.Text = Forms_Definition.frm_Events.Event_Text.Text + "\r\n" + DateAndTime.Now + " - " + TextString;
    }

    #endregion
}
