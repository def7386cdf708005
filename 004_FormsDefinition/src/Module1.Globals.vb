' Holds the state shared by the add-in's commands and forms. POINT is one grid point, with Single
' X and Y and Double elevations, volumes and cut/fill flags. LFORM_SETTINGS is the per-drawing
' calculation setup. Visual Basic array bounds are inclusive, so Bays(50) has 51 slots. The files
' persist only part of some arrays: styles 0 to 122 of 0 to 1000, and alternate grades 0 to 45 of
' 0 to 50.
Partial Module Module1
    Public P As POINT
    Public Bays(50) As Bay
    Public Structure POINT
        Dim X As Single 'SINGLE as not smaller than 4 decimal so does not allow RL's with 3 decimal points.
        Dim Y As Single
        Dim Design_Elevation As Double
        Dim Natural_Elevation As Double
        Dim Subgrade_Elevation As Double
        Dim Standard_Cut_Volume As Double
        Dim Standard_Fill_Volume As Double
        Dim Topsoil_Reinst_Volume As Double
        Dim Topsoil_Cut_Volume As Double
        Dim Topsoil_inCUT_Volume As Double
        Dim Topsoil_inFILL_Volume As Double
        Dim Total_CUT_Volume As Double
        Dim Total_FILL_Volume As Double
        Dim Natural_Cut_Volume As Double
        Dim Straight_Cut_Volume As Double
        Dim Cut_Trigger As Boolean
        Dim Fill_Trigger As Boolean
    End Structure
    Public Structure LFORM_SETTINGS
        Dim CG_X As Double
        Dim CG_Y As Double
        Dim DGS_X As Double
        Dim DGS_Y As Double
        Dim DGR As Double
        Dim DTR As Double
        Dim CT As Double
        Dim FT As Double
        Dim ETD As Double
        Dim DTD As Double
        Dim CFC As Double
        Dim CFF As Double
        Dim CFT As Double
        Dim FFT As Double
        Dim CF_Ratio As Double
        Dim CF_Buffer As Double
        Dim X_Offset As Double
        Dim Y_Offset As Double
    End Structure

    ''' <summary>
    ''' Open_Settings_File fills this from the drawing's Calc_Settings.dat. Save_Settings_File
    ''' writes it back, and uses defaults only when that file is missing.
    ''' </summary>
    Public Calc_Settings As LFORM_SETTINGS
    Public Global_Settings As LFORM_GLOBAL_SETTINGS
    Public Colour_Settings_File As String
    Public Colour_Database(22) As Colours
    Public Temp_Colour1, Temp_Colour2 As Colours
    Public Calculated_Point As POINT
    Public Total_Output_Points As Integer, Settings_Path As String
    ''' <summary>
    ''' Each of these scratch arrays holds 200,001 points, indexes 0 to 200,000.
    ''' </summary>
    Public Temp_Bay_Points(200000) As POINT
    Public Temp_Bay_Points_Balance(200000) As POINT
    Public LForm_Label_Styles(1000) As Label_Style
    Public LForm_Table_Styles(1000) As Table_Style
    Public LForm_Bay_Arrow_Styles(1000) As Bay_Arrow_Style
    Public aAlternate_Grades(50) As Alternate_Grade
End Module
