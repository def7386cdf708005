/*
 * Holds one shared instance of each of the program's window classes in public static fields, so
 * every caller that reads a field gets the same object and any state set on it stays visible to
 * later readers.
 */
using SiteLeveller2017;

public class Forms_Definition
{
    /// <summary>
    /// These initializers run together, in declaration order, the first time any member of
    /// Forms_Definition is touched, so that first access pays for building every instance; if any
    /// constructor here throws, the class cannot be used afterwards.
    /// </summary>
    public static Colour_Picker frm_Colour_Picker = new Colour_Picker();
    public static Create_Edit_Bay frm_Create_Edit_Bay = new Create_Edit_Bay();
    public static Settings frm_Settings = new Settings();
    public static Outputs frm_Outputs = new Outputs();
    public static Grade_Feature_Line frm_Grade_Feature_Line = new Grade_Feature_Line();
    public static Convert_Parcel_To_Bay frm_Convert_Parcel_To_Bay = new Convert_Parcel_To_Bay();
    public static Bay_Selection frm_Bay_Selection = new Bay_Selection();
    public static Create_Final_Surface frm_Create_Final_Surface = new Create_Final_Surface();
    public static Select_Object frm_Select_Object = new Select_Object();
    public static Batch_Report frm_Batch_Report = new Batch_Report();
    public static Delete_Bays frm_Delete_Bays = new Delete_Bays();
    public static Define_NS frm_Define_NS = new Define_NS();
    public static BestFit_Report frm_BestFit_Report = new BestFit_Report();
    public static VolumesByTriangles frm_VolTri = new VolumesByTriangles();
    public static FlowRate_Selection frm_FlowRate = new FlowRate_Selection();
    public static New_Entry frm_NewEntry = new New_Entry();
    public static Override_Entry frm_OverrideEntry = new Override_Entry();
    public static Edit_Parcel_Entry frm_Edit_Parcel_Entry = new Edit_Parcel_Entry();
    public static Table_Preview frm_Table_Preview = new Table_Preview();
    public static Help frm_Help = new Help();
    public static Events frm_Events = new Events();
    public static GettingStarted frm_GettingSTarted = new GettingStarted();
    /// <summary>
    /// None of these fields is readonly, so code can assign a new instance to one, and every later
    /// reader then gets that new instance.
    /// </summary>
    public static PickSite frm_PickSite = new PickSite();
}
