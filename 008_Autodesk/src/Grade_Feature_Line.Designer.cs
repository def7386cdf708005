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
                Interaction.MsgBox("Please enter a name for the Bay.", MsgBoxStyle.Exclamation, null);
            else
            {
                Temp2.Text = Hinge_Point_Ch.Text;
                Temp3.Text = Feature_Line.Text;

                Save_Grade_Form();

                double DirectionX = default;
                double DirectionY = default;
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
                            var FeatureLine = (Autodesk.AECC.Interop.Land.AeccLandFeatureLine)Item;
                            if (Operators.CompareString(FeatureLine.DisplayName, Feature_Line.Text, false) == 0)
                            {
                                oFeature = FeatureLine;
                                Ordinates = RuntimeHelpers.GetObjectValue(((Autodesk.AECC.Interop.Land.IAeccLandFeatureLine)oFeature).GetPoints(Autodesk.AECC.Interop.Land.AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll));
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                    }
                }

                object HingeOffset;
                if (Hinge_Point_Ch.SelectedIndex == 0)
                    HingeOffset = 0;
                else
                    HingeOffset = checked(Hinge_Point_Ch.SelectedIndex * 3);

                double[] HingePoint = new double[3];
                HingePoint[0] = Conversions.ToDouble(NewLateBinding.LateIndexGet(Ordinates, new object[] { RuntimeHelpers.GetObjectValue(HingeOffset) }, null));
                HingePoint[1] = Conversions.ToDouble(NewLateBinding.LateIndexGet(Ordinates, new object[] { Operators.AddObject(HingeOffset, 1) }, null));
                HingePoint[2] = Conversions.ToDouble(NewLateBinding.LateIndexGet(Ordinates, new object[] { Operators.AddObject(HingeOffset, 2) }, null));

                if (Operators.CompareString(Grade_Angle.Text, "Not Set", false) == 0 || Operators.CompareString(Grade_Angle.Text, "", false) == 0)
                    Grade_Angle.Text = "Set";

                double HX = HingePoint[0];
                double HY = HingePoint[1];

                Find_Bearing_Coords(Conversions.ToDouble(Bearing.Text), HX, HY, ref DirectionX, ref DirectionY);

                GA_X.Text = Conversions.ToString(DirectionX);
                GA_Y.Text = Conversions.ToString(DirectionY);

                Save_Grade_Form();

                string FeatureName = Feature_Line.Text;
                short HingeIndex = checked((short)Hinge_Point_Ch.SelectedIndex);
                double BearingX = Conversions.ToDouble(GA_X.Text);
                double BearingY = Conversions.ToDouble(GA_Y.Text);
                short HingeCount = checked((short)Hinge_Point_Ch.Items.Count);
                double Grade = Conversions.ToDouble(a_Grade.Text);
                double HingeZ = Conversions.ToDouble(Hinge_Point_Z.Text);
                string DesignName = Design_Surface.Text;

                Grade_Bay(ref FeatureName, ref HingeIndex, ref BearingX, ref BearingY, ref HingeCount, ref Grade, ref HingeZ, ref DesignName);

                Save_Grade_Form();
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
        Calculate_Volumes(ref DesignString1, ref NaturalString1);
        string DesignString = Design_Surface.Text;
        string NaturalString = Natural_Surface.Text;
        Forms_Definition.frm_Create_Edit_Bay.AutoCAD_Label_Output(ref DesignString, ref NaturalString);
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
        Save_Grade_Form();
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
            double Adjustment = default;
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
            short BayIndex = Conversions.ToShort("1");
            string NaturalName = Natural_Surface.Text;
            Forms_Definition.frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(ref Module1.Global_Settings.GS, ref Module1.Global_Settings.GS, ref DesignName, ref BayIndex, ref NaturalName);
            Save_Grade_Form();
            BayIndex = Conversions.ToShort("1");
            DesignName = Design_Surface.Text;
            string VolumeType = "A";
            Forms_Definition.frm_Create_Edit_Bay.Volume_Output(ref BayIndex, ref DesignName, ref VolumeType);
            Save_Grade_Form();
            Text = "Calculating Balance...";
            Adjustment = Conversions.ToDouble(Forms_Definition.frm_Create_Edit_Bay.Balance_Earthworks());
            Adjustment = Conversions.ToDouble(Strings.FormatNumber(Adjustment, 2));
            if (Adjustment == 0d)
                Surface_Adjust.Text = "Surface is balanced.";
            else
            {
                Surface_Adjust.Text = "Adjust Surface by " + Conversions.ToString(Adjustment) + " to achieve best fit.";
            }

            Save_Grade_Form();
            Text = "Re-calculating Volumes...";
            Forms_Definition.frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text;
            Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Items.Clear();
            Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text);
            Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text;
            DesignName = Design_Surface.Text;
            BayIndex = Conversions.ToShort("1");
            NaturalName = Natural_Surface.Text;
            Forms_Definition.frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(ref Module1.Calc_Settings.CG_X, ref Module1.Calc_Settings.CG_Y, ref DesignName, ref BayIndex, ref NaturalName);
            BayIndex = Conversions.ToShort("1");
            DesignName = Design_Surface.Text;
            VolumeType = "A";
            Forms_Definition.frm_Create_Edit_Bay.Volume_Output(ref BayIndex, ref DesignName, ref VolumeType);
            Save_Grade_Form();
            Text = "Create/Edit Bay";
        }
    }

    private void CommandButton28_Click(object eventSender, EventArgs eventArgs)
    {
        double[] MyCenter = new double[3];

        var oAcadApp = ThisDrawing.Application;
        g_oCivilApp = (Autodesk.AECC.Interop.UiLand.AeccApplication)oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.5");
        if (g_oCivilApp == null)
            Interaction.MsgBox("Error creating AeccXUiLand.AeccApplication.10.5, exit.", MsgBoxStyle.OkOnly);
        else
        {
            g_oDocument = (Autodesk.AECC.Interop.UiLand.AeccDocument)g_oCivilApp.ActiveDocument;
            var DesignSurface = g_oDocument.Surfaces[Design_Surface.Text];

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
                object SurfaceOrdinates = RuntimeHelpers.GetObjectValue(DesignSurface.Points);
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
        Autodesk.AECC.Interop.Land.AeccLandFeatureLine FeatureLine = default;
        object Tolerance = 0d;
        double[] BoxPoints = new double[10];
        short PointCount = 0;
        short OrdinateIndex = 0;
        Autodesk.AutoCAD.Interop.Common.AcadLWPolyline PickSquare = null;
        object CheckPoint;
        double[] VertexPoint = new double[3];
        var ed0 = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor;
        object PickedPoint = null;
        object FeaturePoints = null;
        {
            Module1.Open_Global_Settings();
            short I;
            short LastVertex;

            Tolerance = Module1.Global_Settings.Pick_Tolerance;
            Find_Hinge.Text = Conversions.ToString(1);
            var withBlock = ed0.StartUserInteraction(Forms_Definition.frm_Grade_Feature_Line.Handle);
            try
            {
                Hide();
                PickedPoint = RuntimeHelpers.GetObjectValue(ThisDrawing.Utility.GetPoint(System.Reflection.Missing.Value, "Select Hinge Point: "));
                X = Conversions.ToDouble(Operators.SubtractObject(NewLateBinding.LateIndexGet(PickedPoint, new object[] { 0 }, null), Tolerance));
                Y = Conversions.ToDouble(Operators.SubtractObject(NewLateBinding.LateIndexGet(PickedPoint, new object[] { 1 }, null), Tolerance));
                BoxPoints[0] = X;
                BoxPoints[1] = Y;
                X = Conversions.ToDouble(Operators.SubtractObject(NewLateBinding.LateIndexGet(PickedPoint, new object[] { 0 }, null), Tolerance));
                Y = Conversions.ToDouble(Operators.AddObject(NewLateBinding.LateIndexGet(PickedPoint, new object[] { 1 }, null), Tolerance));
                BoxPoints[2] = X;
                BoxPoints[3] = Y;
                X = Conversions.ToDouble(Operators.AddObject(NewLateBinding.LateIndexGet(PickedPoint, new object[] { 0 }, null), Tolerance));
                Y = Conversions.ToDouble(Operators.AddObject(NewLateBinding.LateIndexGet(PickedPoint, new object[] { 1 }, null), Tolerance));
                BoxPoints[4] = X;
                BoxPoints[5] = Y;
                X = Conversions.ToDouble(Operators.AddObject(NewLateBinding.LateIndexGet(PickedPoint, new object[] { 0 }, null), Tolerance));
                Y = Conversions.ToDouble(Operators.SubtractObject(NewLateBinding.LateIndexGet(PickedPoint, new object[] { 1 }, null), Tolerance));
                BoxPoints[6] = X;
                BoxPoints[7] = Y;
                X = Conversions.ToDouble(Operators.SubtractObject(NewLateBinding.LateIndexGet(PickedPoint, new object[] { 0 }, null), Tolerance));
                Y = Conversions.ToDouble(Operators.SubtractObject(NewLateBinding.LateIndexGet(PickedPoint, new object[] { 1 }, null), Tolerance));
                BoxPoints[8] = X;
                BoxPoints[9] = Y;

                PickSquare = ThisDrawing.ModelSpace.AddLightWeightPolyline(BoxPoints);

                var SSet = SetSelection("*FEATURE*");
                var loopTo = checked(SSet.Count - 1);
                for (int I1 = 0; I1 <= loopTo; I1++)
                {
                    object Entity = SSet.Item(I1);
                    string ThisObname = Conversions.ToString(NewLateBinding.LateGet(Entity, null, "ObjectName", new object[0], null, null, null));
                    if (Operators.CompareString(ThisObname, "AeccDbFeatureLine", false) == 0)
                    {
                        FeatureLine = (Autodesk.AECC.Interop.Land.AeccLandFeatureLine)Entity;
                        if (Operators.CompareString(FeatureLine.DisplayName, FL_Display.Text, false) == 0)
                        {
                            FeaturePoints = RuntimeHelpers.GetObjectValue(((Autodesk.AECC.Interop.Land.IAeccLandFeatureLine)FeatureLine).GetPoints(Autodesk.AECC.Interop.Land.AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll));
                            PointCount = checked((short)FeatureLine.PointsCount);
                        }
                    }
                }

                OrdinateIndex = 0;
                LastVertex = checked((short)(PointCount - 1));
                for (I = 0; I <= LastVertex; I = checked((short)(I + 1)))
                {
                    try
                    {
                        VertexPoint[0] = Conversions.ToDouble(NewLateBinding.LateIndexGet(FeaturePoints, new object[] { OrdinateIndex }, null));
                        VertexPoint[1] = Conversions.ToDouble(NewLateBinding.LateIndexGet(FeaturePoints, new object[] { checked(OrdinateIndex + 1) }, null));
                        CheckPoint = VertexPoint;
                        bool IsInside = Forms_Definition.frm_Create_Edit_Bay.PtIsInsideLWP(ref CheckPoint, ref PickSquare);
                        VertexPoint = (double[])CheckPoint;
                        if (IsInside)
                        {
                            Hinge_Point_Ch.Text = Hinge_Point_Ch.Items[I].ToString();
                            jHP.Text = Conversions.ToString(I);
                        }

                        OrdinateIndex = checked((short)(OrdinateIndex + 3));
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
                if (PickSquare is not null)
                    PickSquare.Delete();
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
        object BottomLeft;
        var withBlock = ed0.StartUserInteraction(Forms_Definition.frm_Grade_Feature_Line.Handle);
        try
        {
            Hide();
            BottomLeft = RuntimeHelpers.GetObjectValue(ThisDrawing.Utility.GetPoint(System.Reflection.Missing.Value, "Select Bottom Left Surface Extent: "));
            object TopRight = RuntimeHelpers.GetObjectValue(ThisDrawing.Utility.GetPoint(System.Reflection.Missing.Value, "Select Top Right Surface Extent: "));
            Defined_BDY.Text = "1";
            DF1X.Text = Conversions.ToString(NewLateBinding.LateIndexGet(BottomLeft, new object[] { 0 }, null));
            DF1Y.Text = Conversions.ToString(NewLateBinding.LateIndexGet(BottomLeft, new object[] { 1 }, null));
            DF2X.Text = Conversions.ToString(NewLateBinding.LateIndexGet(TopRight, new object[] { 0 }, null));
            DF2Y.Text = Conversions.ToString(NewLateBinding.LateIndexGet(TopRight, new object[] { 1 }, null));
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
