Imports Forms_Definition.Forms_Definition

''' <summary>
''' What the licensed commands run once CheckLic() lets them through: the tests begin here, behind
''' the check, which the stand-in licence library never passes.
''' </summary>
Public Module BehindCheck
    ''' <summary>The load chain, in the order BayVolumes and BayParcelOffset run it.</summary>
    Public Sub LoadChain()
        Module1.Open_Settings_File()
        Module1.Save_Settings_File()
        Module1.Set_Paths_Registry()
        Module1.Open_Label_Styles()
        Module1.Open_Table_Styles()
        Module1.Open_Bay_Arrow_Styles()
        Module1.Open_Settings_File()
        Module1.Open_Global_Settings()
    End Sub

    ''' <summary>BayVolumes: the load chain, the outputs form, Check_NS, the bay manager shown modeless.</summary>
    Public Sub BayVolumes()
        LoadChain()
        Try
            frm_Outputs.Open_Outputs_Form()
        Catch ex As Exception
        End Try
        frm_Outputs.Load_Output_Form()
        Module1.Check_NS()
        If frm_Bay_Selection.IsDisposed Then frm_Bay_Selection = New Bay_Selection()
        frm_Bay_Selection.Init_Bay_Selection()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Bay_Selection)
    End Sub

    ''' <summary>BayOutputs: the load chain, Check_NS, the outputs form filled and shown modeless.</summary>
    Public Sub BayOutputs()
        Module1.Set_Paths_Registry()
        Module1.Open_Global_Settings()
        Module1.Open_Settings_File()
        Module1.Save_Settings_File()
        Module1.Open_Label_Styles()
        Module1.Open_Table_Styles()
        Module1.Open_Bay_Arrow_Styles()
        Module1.Open_Settings_File()
        Module1.Check_NS()
        If frm_Outputs.IsDisposed Then frm_Outputs = New Outputs()
        If frm_Grade_Feature_Line.IsDisposed Then frm_Grade_Feature_Line = New Grade_Feature_Line()
        Try
            frm_Outputs.Open_Outputs_Form()
        Catch ex As Exception
        End Try
        frm_Outputs.Load_Output_Form()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Outputs)
    End Sub

    ''' <summary>BayParcelOffset: the load chain, Check_NS, the parcel form initialised and shown modeless.</summary>
    Public Sub BayParcelOffset()
        LoadChain()
        frm_Outputs.Load_Output_Form()
        Module1.Check_NS()
        If frm_Convert_Parcel_To_Bay.IsDisposed Then frm_Convert_Parcel_To_Bay = New Convert_Parcel_To_Bay()
        If frm_Grade_Feature_Line.IsDisposed Then frm_Grade_Feature_Line = New Grade_Feature_Line()
        frm_Convert_Parcel_To_Bay.Init()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Convert_Parcel_To_Bay)
    End Sub
End Module
