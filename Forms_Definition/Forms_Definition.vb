''' <summary>
''' Each form is created once, when this class is first used. Every caller shares the same instance
''' and its state.
''' </summary>
Public Class Forms_Definition
    ''' <summary>
    ''' The fields are public and not ReadOnly, so any code can put a new form here, and every later
    ''' reader then gets that new form.
    ''' </summary>
    Public Shared frm_Colour_Picker As New Colour_Picker
    Public Shared frm_Create_Edit_Bay As New Create_Edit_Bay
    Public Shared frm_Settings As New Settings
    Public Shared frm_Outputs As New Outputs
    Public Shared frm_Grade_Feature_Line As New Grade_Feature_Line
    Public Shared frm_Convert_Parcel_To_Bay As New Convert_Parcel_To_Bay
    Public Shared frm_Bay_Selection As New Bay_Selection
    Public Shared frm_Create_Final_Surface As New Create_Final_Surface
    Public Shared frm_Select_Object As New Select_Object
    Public Shared frm_Batch_Report As New Batch_Report
    Public Shared frm_Delete_Bays As New Delete_Bays
    Public Shared frm_Define_NS As New Define_NS
    Public Shared frm_BestFit_Report As New BestFit_Report
    Public Shared frm_VolTri As New VolumesByTriangles
    ''' <summary>
    ''' Init_Form clears this instance's list and refills it from the drawing's surfaces and
    ''' Flow_Rate.dat. Get_Flow_Rate reads that file directly and does not use the list.
    ''' </summary>
    Public Shared frm_FlowRate As New FlowRate_Selection
    Public Shared frm_NewEntry As New New_Entry
    Public Shared frm_OverrideEntry As New Override_Entry
    Public Shared frm_Edit_Parcel_Entry As New Edit_Parcel_Entry
    Public Shared frm_Table_Preview As New Table_Preview
    Public Shared frm_Help As New Help
    Public Shared frm_Events As New Events
    Public Shared frm_GettingSTarted As New GettingStarted
    Public Shared frm_PickSite As New PickSite
End Class
