' Loads and saves the add-in's settings as comma-separated text files, and registers the AutoCAD
' commands that open its forms. Per-drawing calculation settings live in a folder beside the
' drawing, named after it with an "-SL" suffix. Colours, label, table and bay-arrow styles, and
' global settings live under the shared Settings_Path. Each Save routine and its Open partner must
' handle the same fields in the same order, because Input reads values back by position. Each
' command first loads a fixed chain of settings and then shows a form. All file routines use file
' number 1 and close it before returning normally.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.EditorInput

Partial Module Module1
    ''' <summary>
    ''' One attribute line of a bay-arrow style. The five fields are written and read back in
    ''' declaration order by the bay-arrow style routines.
    ''' </summary>
    Public Structure Attribute_Entry
        Dim aAttribute As String
        Dim aPrefix As String
        Dim aValue As String
        Dim aSuffix As String
        Dim aDP As Short
    End Structure
    ''' <summary>
    ''' A named set of grade strings. Its array exists only after aInit, which Open_Global_Settings
    ''' calls for every entry before filling slots 0 to 18. Slots 19 and 20 are never read from or
    ''' written to the file.
    ''' </summary>
    Public Structure Alternate_Grade
        Dim aName As String
        Dim aGrades() As String
        Sub aInit()
            ' ReDim without Preserve discards any grades already held, so aInit must run before
            ' the slots are filled, never after.
            ReDim aGrades(20) '0 to 20 I think.
        End Sub
    End Structure
    ''' <summary>
    ''' Up to four block names plus attribute lines. The settings file carries only entries 0 to 40
    ''' of the 51 slots that Initialize allocates.
    ''' </summary>
    Public Structure Bay_Arrow_Style
        Dim Bay_Arrow_Name As String
        Dim aBlock As String
        Dim aBlock2 As String
        Dim aBlock3 As String
        Dim aBlock4 As String
        Dim Attribute_Entries() As Attribute_Entry
        Sub Initialize()
            ReDim Attribute_Entries(50)
        End Sub
    End Structure
    ''' <summary>
    ''' A named table layout. Only columns 0 to 40 of the 51 slots that Initialize allocates go to
    ''' and from Table_Styles.dat.
    ''' </summary>
    Public Structure Table_Style
        Dim Table_Name As String
        Dim ACAD_Style As String
        Dim Table_Title As String
        Dim COL_Entries() As Col_Entry
        Sub Initialize()
            ReDim COL_Entries(50)
        End Sub
    End Structure
    ''' <summary>
    ''' Results for one bay. Save_Bay_Calc and Open_Bay_Calc persist only Bays(1), and only
    ''' Total_Points through Haulage_DIST plus aGrade. Import_Export, the trigger areas, Bay_Width,
    ''' the centre and NoLabels are not in the .clc file.
    ''' </summary>
    Public Structure Bay
        '*************************************************
        Dim Total_Points As Short
        '*************************************************
        Dim Design_Surface As String
        Dim Natural_Surface As String
        Dim Max_Elevation As Double
        Dim Min_Elevation As Double
        '*************************************************
        Dim Total_HA As Double
        Dim Total_ACRE As Double
        Dim Total_SC As Double
        Dim Total_SF As Double
        Dim Total_TC As Double
        Dim Total_RT As Double
        Dim Total_NC As Double
        Dim Total_STC As Double
        Dim Total_TTC As Double
        Dim Total_TTF As Double
        Dim Total_Cut As Double
        Dim Total_Fill As Double
        Dim CutHA As Double
        Dim Total_CutHA As Double
        Dim Haulage_DIST As Double
        Dim Import_Export As Double
        Dim Cut_Trigger_Area As Double
        Dim Fill_Trigger_Area As Double
        '*************************************************
        Dim Bay_Width As Double
        Dim aGrade As Double
        '*************************************************
        Dim Center_X As Double
        Dim Center_Y As Double
        '*************************************************
        Dim NoLabels As String
    End Structure
    ''' <summary>
    ''' Every field is a string, including Width and DP. Input reads them back as text with no
    ''' numeric check, so any conversion happens wherever they are used.
    ''' </summary>
    Public Structure Col_Entry
        Dim Variable As String
        Dim COL_Heading As String
        Dim Width As String
        Dim Suffix As String
        Dim Prefix As String
        Dim DP As String
        Dim Extra_Row As String
    End Structure
    ''' <summary>
    ''' Channel values are kept as text. Colours.dat and Label_Styles.dat store them blue, green,
    ''' red, the reverse of this declaration order.
    ''' </summary>
    Public Structure Colours
        Dim xRed As String
        Dim xGreen As String
        Dim xBlue As String
    End Structure
    ''' <summary>
    ''' Initialize allocates 1,001 entries, but Label_Styles.dat carries only entries 0 to 20 of
    ''' each style.
    ''' </summary>
    Public Structure Label_Style
        Dim LS_Name As String, Text_Style As String, Text_Height As String, LS_Layer As String, Colour_Layer As Boolean, Colour_1 As Colours, Colour_2 As Colours, Label_Entries() As Label_Entry, Entry_NO As String
        Sub Initialize()
            ReDim Label_Entries(1000)
        End Sub
    End Structure
    ''' <summary>
    ''' cR, cG and cB are Short. A non-numeric colour value in Label_Styles.dat therefore makes
    ''' Input fail, and the load stops at that style.
    ''' </summary>
    Public Structure Label_Entry
        Dim v_Prefix As String, v_Variable As String, v_Suffix As String, DP As String, Condition As String, Factor As String, cR As Short, cG As Short, cB As Short, Display_Label As Boolean, aLayer As String
    End Structure
    ''' <summary>
    ''' Held in Global_Settings. The file order differs from this declaration order: MaxMin_Factor
    ''' is written straight after MaxMin_Block, and MaxMin_Block2 to 4 come after STR_8.
    ''' Save_Global_Settings and Open_Global_Settings must keep that file order in step.
    ''' </summary>
    Public Structure LFORM_GLOBAL_SETTINGS
        Dim ESR As Double 'Existing Surface Range (Plus or Minus this figure from the Levter points elevation)
        Dim GSR As Double 'Grid Snap Rotation.
        Dim GS As Double  'Grid Snap (Value from 1 to 100)
        Dim Min_Grade As Double 'Minimum Grade for Drains (min 0.0005)
        Dim Pick_Tolerance As Double 'Pick Tolerance (mm from surface string when pick a surface string on a grade line or feature line).
        Dim VCS As Boolean
        Dim Bay_Labels As Boolean 'Label on/off
        Dim Bay_Arrow As Boolean 'Arrow on/off
        Dim CF_Centroid As Boolean
        Dim Bay_Elevations As Boolean
        Dim BL_Style As String
        Dim BA_Arrow As String
        Dim BE_Style As String
        Dim GMA As Double
        Dim Design_Surface_Styles As String
        Dim Volume_Surface_Styles As String
        Dim Final_Surface_Styles As String
        Dim R1_Min As Double
        Dim R1_Max As Double
        Dim R2_Min As Double
        Dim R2_Max As Double
        Dim Cut_Block As String
        Dim Fill_Block As String
        Dim Display_Grid As Boolean 'Display Grid on Screen - i.e. so select points on the screen grid
        Dim DG_Layer As String
        Dim DG_Linetype As String
        Dim Table_Layers As String
        Dim Bay_Arrow_Layers As String
        Dim Bay_Z_Layers As String
        Dim Cut_Fill_Layers As String
        Dim aBalanced As String
        Dim Processing_Speed As String
        Dim Extra_Labels As Boolean
        Dim Decimal_Places As String
        Dim ExtraLabel_Style As String
        Dim Extra_Label_F1 As String
        Dim Extra_Label_F2 As String
        Dim aMaxMin_Labels As Boolean
        Dim MaxMin_Block As String
        Dim MaxMin_Block2 As String
        Dim MaxMin_Block3 As String
        Dim MaxMin_Block4 As String
        Dim MaxMin_Factor As String
        Dim STR_1 As String
        Dim STR_2 As String
        Dim STR_3 As String
        Dim STR_4 As String
        Dim STR_5 As String
        Dim STR_6 As String
        Dim STR_7 As String
        Dim STR_8 As String
        Dim aBayText As Boolean
        Dim BText_Style As String
        Dim BText_Height As String
        Dim aExtra_Label_Pos As String
        Dim Min_Layer As String
        Dim Max_Layer As String
        Dim BDY_Layer As String

    End Structure

    ' Do not make changes in this Module.
    Private FirstRun As Boolean = True
    Private EvalMode As Boolean = False
    ''' <summary>
    ''' A single licence form instance shared by every command. CheckLic reads its status and shows
    ''' it modally when the licence is not valid.
    ''' </summary>
    Public dormeliaForm As New DORMELIA_Licence_Manager
    ''' <summary>
    ''' Resolves the active document through COM on every access. The per-drawing folder therefore
    ''' always follows whichever drawing is active when a routine runs.
    ''' </summary>
    Private ReadOnly Property ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return CType(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument(), Autodesk.AutoCAD.Interop.AcadDocument)
        End Get

    End Property

    Public Function Check_License()
        Dim aEvalMode, aProducts, aMsg, aTitle

        'First check if in Eval Mode - then dont perform the check as it will just check for SL Commercial or Demo
        If aEvalMode = False Then Exit Function
        If Not aProducts("SITELEVELLER") Then
            aMsg = "Site Leveller has not been authorised" & vbNewLine & vbNewLine &
                "Press Yes to authorise it now." & vbNewLine & vbNewLine &
                "The authorisation process links to the DORMELIA Software Authorisation" & vbNewLine &
                "website and will only take a few minutes." & vbNewLine &
                "Restart the program after you have installed the new licence file"

            If MsgBox(aMsg, vbYesNo, aTitle) = vbYes Then
            Else
            End If
        End If
    End Function

    ''' <summary>
    ''' Sets the shared Settings_Path used by the colour, style and global settings files. It must
    ''' run before any of those loaders.
    ''' </summary>
    Public Function Set_Paths_Registry()
        'Reset the Spp_Settings_File path to the ProgramData Path
        Dim wsh
        wsh = CreateObject("WScript.Shell")
        ' Only an empty path is replaced. A path already set in this session is kept, and later
        ' calls fall straight through.
        If Settings_Path = "" Then
            Settings_Path = "C:\ProgramData\DORMELIA\Site Leveller\Settings"
            If System.IO.File.Exists(Settings_Path & "\Colours.dat") = True Then
                Exit Function
            End If
            'If it has not picked up already then the;
            Settings_Path = "C:\ProgramData\DORMELIA\Site Leveller\Settings"
            If System.IO.File.Exists(Settings_Path & "\Colours.dat") = True Then
                Exit Function
            End If
        End If
    End Function
    ''' <summary>
    ''' Writes the per-drawing calculation settings to Calc_Settings.dat, creating the drawing's
    ''' folder first. Defaults are written only when the file does not exist yet.
    ''' </summary>
    Public Function Save_Settings_File()
        ' Errors are skipped line by line. In particular, MkDir fails when the folder already
        ' exists, and the routine carries on to write the file.
        On Error Resume Next
        On Error Resume Next
        '*************************************************************************************************************************************************************
        'Set up Directory objects for Output Results and Settings.
        Dim DDD As String, DirObj As Object, aDrawing_Name_VBA As String, Res1 As Boolean, Res2 As Boolean
        '*************************************************************************************************************************************************************
        'This next chunk of Code checks that the folders used to save the calculations files,
        'settings files and outputs, exist and if not, then it creates them.
        aDrawing_Name_VBA = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        ' The four characters trimmed just above are the extension. A drawing "Site.dwg" in
        ' D:\Jobs gives the folder D:\Jobs\Site-SL.
        DDD = ThisDrawing.Path & "\" & aDrawing_Name_VBA & "-SL"
        MkDir(ThisDrawing.Path & "\" & aDrawing_Name_VBA & "-SL") 'Create a new directory for the Drawing if it doesn not exist!
        'Save Basic Settings for Calculations File
        Res1 = (Dir(DDD & "\Calc_Settings.dat") > "")
        ' Dir returns an empty string for a missing file, so Res1 is False only when the drawing
        ' has no settings file yet. Otherwise the file is rewritten with whatever Calc_Settings
        ' currently holds.
        If Res1 = False Then
            Calc_Settings.CG_X = 10
            Calc_Settings.CG_Y = 10
            Calc_Settings.DGS_X = 10
            Calc_Settings.DGS_Y = 10
            Calc_Settings.DGR = 0
            Calc_Settings.DTR = 0
            ' Default cut and fill triggers of -0.07 and 0.1, with 10 by 10 grid spacing and a
            ' cut/fill ratio of 1.3.
            Calc_Settings.CT = -0.07
            Calc_Settings.FT = 0.1
            Calc_Settings.ETD = 0.07
            Calc_Settings.DTD = 0.07
            Calc_Settings.CFC = 1
            Calc_Settings.CFF = 1
            Calc_Settings.CFT = 1
            Calc_Settings.FFT = 1
            Calc_Settings.CF_Ratio = 1.3
            Calc_Settings.CF_Buffer = 0.05
            Calc_Settings.X_Offset = 0
            Calc_Settings.Y_Offset = 0
        End If
        ' Output mode truncates the file. WriteLine puts all 18 values on one comma-separated
        ' line, in the order Open_Settings_File reads them.
        FileOpen(1, DDD & "\Calc_Settings.dat", OpenMode.Output)
        WriteLine(1, Calc_Settings.CG_X, Calc_Settings.CG_Y, Calc_Settings.DGS_X, Calc_Settings.DGS_Y, Calc_Settings.DGR, Calc_Settings.DTR, Calc_Settings.CT, Calc_Settings.FT, Calc_Settings.ETD, Calc_Settings.DTD, Calc_Settings.CFC, Calc_Settings.CFF, Calc_Settings.CFT, Calc_Settings.FFT, Calc_Settings.CF_Ratio, Calc_Settings.CF_Buffer, Calc_Settings.X_Offset, Calc_Settings.Y_Offset)
        FileClose(1)
    End Function
    ''' <summary>
    ''' Returns the folder of the running add-in assembly, not the drawing's folder.
    ''' </summary>
    Public Function GetLocation() As String
        'returns the location of the current assembly (dll)
        Dim dllLoc As String
        Dim dllDir As String
        dllLoc = System.Reflection.Assembly.GetExecutingAssembly().Location
        dllDir = System.IO.Path.GetDirectoryName(dllLoc)

        Return dllDir
    End Function


    ''' <summary>
    ''' Reads Calc_Settings.dat for the active drawing into Calc_Settings and into the bay editing
    ''' form. When the file is missing, it hands over to Save_Settings_File, which creates the
    ''' folder and writes defaults.
    ''' </summary>
    Public Function Open_Settings_File()
        On Error Resume Next
        On Error Resume Next
        '*************************************************************************************************************************************************************
        'Set up Directory objects for Output Results and Settings.
        Dim Res1 As Boolean, DDD As String, DirObj As Object, aDrawing_Name_VBA As String, aCG_X As String, aCG_Y As String, aDGS_X As String, aDGS_Y As String, aDGR As String, aDTR As String, aCT As String, aFT As String, aETD As String, aDTD As String, aCFC As String, aCFF As String, aCFT As String, aFFT As String, aCF_Buffer As String, aCF_Ratio As String, aLabel_X As String, aLabel_Y As String
        '*************************************************************************************************************************************************************
        'This next chunk of Code checks that the folders used to save the calculations files,
        'settings files and outputs, exist and if not, then it creates them.
        aDrawing_Name_VBA = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        DDD = ThisDrawing.Path & "\" & aDrawing_Name_VBA & "-SL"
        ' Creates the folder when absent. When it already exists, the error is skipped by On Error
        ' Resume Next.
        MkDir(ThisDrawing.Path & "\" & aDrawing_Name_VBA & "-SL")
        Res1 = (Dir(DDD & "\Calc_Settings.dat") > "")
        ' When the file is missing, the Else branch writes the defaults but does not copy them
        ' into the bay form. The form keeps its previous text until a later call reads the new
        ' file.
        If Res1 = True Then
            '*************************************************************************************************************************************************************
            'The next big chunk of Code Reads the settings file and reaces in all the LFORM_GLOBAL_SETTINGS.
            FileOpen(1, DDD & "\Calc_Settings.dat", OpenMode.Input) '
            ' Values are read as strings in file order. The last two are label offsets and end up
            ' in X_Offset and Y_Offset.
            Input(1, aCG_X)
            Input(1, aCG_Y)
            Input(1, aDGS_X)
            Input(1, aDGS_Y)
            Input(1, aDGR)
            Input(1, aDTR)
            Input(1, aCT)
            Input(1, aFT)
            Input(1, aETD)
            Input(1, aDTD)
            Input(1, aCFC)
            Input(1, aCFF)
            Input(1, aCFT)
            Input(1, aFFT)
            Input(1, aCF_Ratio)
            Input(1, aCF_Buffer)
            Input(1, aLabel_X)
            Input(1, aLabel_Y)
            FileClose(1)
            ' Each string is converted to Double on assignment. A value that cannot convert raises
            ' an error that On Error Resume Next skips, so that one field keeps its earlier value.
            Calc_Settings.CG_X = aCG_X
            Calc_Settings.CG_Y = aCG_Y
            Calc_Settings.DGS_X = aDGS_X
            Calc_Settings.DGS_Y = aDGS_Y
            Calc_Settings.DGR = aDGR
            Calc_Settings.DTR = aDTR
            Calc_Settings.CT = aCT
            Calc_Settings.FT = aFT
            Calc_Settings.ETD = aETD
            Calc_Settings.DTD = aDTD
            Calc_Settings.CFC = aCFC
            Calc_Settings.CFF = aCFF
            Calc_Settings.CFT = aCFT
            Calc_Settings.FFT = aFFT
            Calc_Settings.CF_Ratio = aCF_Ratio
            Calc_Settings.CF_Buffer = aCF_Buffer
            Calc_Settings.X_Offset = aLabel_X
            Calc_Settings.Y_Offset = aLabel_Y
            ' The raw strings go into the bay editing form's boxes, so the form shows exactly what
            ' the file holds, including anything that failed to convert above.
            Forms_Definition.frm_Create_Edit_Bay.GS_X.Text = aCG_X
            Forms_Definition.frm_Create_Edit_Bay.GS_Y.Text = aCG_Y
            Forms_Definition.frm_Create_Edit_Bay.DGSX.Text = aDGS_X
            Forms_Definition.frm_Create_Edit_Bay.DGSY.Text = aDGS_Y
            Forms_Definition.frm_Create_Edit_Bay.Grid_Rotation.Text = aDGR
            Forms_Definition.frm_Create_Edit_Bay.Text_Rotation.Text = aDTR
            Forms_Definition.frm_Create_Edit_Bay.Cut_Trigger.Text = aCT
            Forms_Definition.frm_Create_Edit_Bay.Fill_Trigger.Text = aFT
            Forms_Definition.frm_Create_Edit_Bay.ED.Text = aETD
            Forms_Definition.frm_Create_Edit_Bay.DD.Text = aDTD
            Forms_Definition.frm_Create_Edit_Bay.Cut_Factor.Text = aCFC
            Forms_Definition.frm_Create_Edit_Bay.Fill_Factor.Text = aCFF
            Forms_Definition.frm_Create_Edit_Bay.CFT.Text = aCFT
            Forms_Definition.frm_Create_Edit_Bay.FFT.Text = aFFT
            Forms_Definition.frm_Create_Edit_Bay.CF_Ratio.Text = aCF_Ratio
            Forms_Definition.frm_Create_Edit_Bay.CF_Buffer.Text = aCF_Buffer
            Forms_Definition.frm_Create_Edit_Bay.Label_X.Text = aLabel_X
            Forms_Definition.frm_Create_Edit_Bay.Label_Y.Text = aLabel_Y
        Else
            'Create a commistent oytuput system folder and also required settings file foe this drawing as no folder doesn't exist
            Save_Settings_File()
        End If
    End Function

    ''' <summary>
    ''' Writes all 23 colour entries to Colours.dat under Settings_Path, one line per entry. The
    ''' blue, green, red order must match Open_Colours.
    ''' </summary>
    Public Function Save_Colours()
        Dim Z As Short, Settings_File As String
        '****************************************************************************************************************
        Settings_File = Settings_Path & "\Colours.dat"
        '****************************************************************************************************************
        FileOpen(1, Settings_File, OpenMode.Output)
        '****************************************************************************************************************
        For Z = 0 To 22
            ' Blue comes first. Swapping this order without changing Open_Colours would exchange
            ' the red and blue channels on reload.
            WriteLine(1, Colour_Database(Z).xBlue, Colour_Database(Z).xGreen, Colour_Database(Z).xRed)
        Next
        '****************************************************************************************************************
        FileClose(1)
    End Function
    ''' <summary>
    ''' Reads back the 23 lines Save_Colours writes, in the same blue, green, red order, into
    ''' Colour_Database.
    ''' </summary>
    Public Function Open_Colours()
        '****************************************************************************************************************
        Dim Z As Short, Settings_File As String
        '****************************************************************************************************************
        Settings_File = Settings_Path & "\Colours.dat"
        '****************************************************************************************************************
        FileOpen(1, Settings_File, OpenMode.Input)
        '****************************************************************************************************************
        For Z = 0 To 22
            Input(1, Colour_Database(Z).xBlue)
            Input(1, Colour_Database(Z).xGreen)
            Input(1, Colour_Database(Z).xRed)
        Next
        FileClose(1)
    End Function
    ''' <summary>
    ''' Shows the colour picker as a modal dialog and returns its red, green and blue boxes as a
    ''' Colours value.
    ''' </summary>
    Public Function Pick_Colour() As Module1.Colours
        '****************************************************************************************************************
        If Forms_Definition.frm_Colour_Picker.IsDisposed = True Then Forms_Definition.frm_Colour_Picker = New Colour_Picker
        '****************************************************************************************************************
        Forms_Definition.frm_Colour_Picker.Init()
        ' The modal call blocks until the picker closes. The text boxes are read afterwards, so
        ' cancelling still returns whatever text they hold.
        Application.ShowModalDialog(Forms_Definition.frm_Colour_Picker)
        '****************************************************************************************************************
        Pick_Colour.xRed = Forms_Definition.frm_Colour_Picker.xR.Text
        Pick_Colour.xGreen = Forms_Definition.frm_Colour_Picker.xG.Text
        Pick_Colour.xBlue = Forms_Definition.frm_Colour_Picker.xB.Text
    End Function
    ''' <summary>
    ''' Writes 123 styles to Label_Styles.dat. Each style is one line of 12 header fields followed
    ''' by 21 lines of 11 entry fields, so the file has 123 × 22 = 2,706 lines.
    ''' </summary>
    Public Function Save_Label_Styles()
        '****************************************************************************************************************
        'Save settings to file
        Dim Z As Short, Settings_File As String, ZZ As Short
        '****************************************************************************************************************
        Settings_File = Settings_Path & "\Label_Styles.dat"
        '****************************************************************************************************************
        Try
            FileOpen(1, Settings_File, OpenMode.Output)
            '****************************************************************************************************************
            For Z = 0 To 122
                ' The header fields run Colour_1 blue, green, red, then the same for Colour_2,
                ' then layer flag, entry count, layer, name, height and text style.
                ' Open_Label_Styles reads in this order.
                WriteLine(1, LForm_Label_Styles(Z).Colour_1.xBlue, LForm_Label_Styles(Z).Colour_1.xGreen, LForm_Label_Styles(Z).Colour_1.xRed, LForm_Label_Styles(Z).Colour_2.xBlue, LForm_Label_Styles(Z).Colour_2.xGreen, LForm_Label_Styles(Z).Colour_2.xRed, LForm_Label_Styles(Z).Colour_Layer, LForm_Label_Styles(Z).Entry_NO, LForm_Label_Styles(Z).LS_Layer, LForm_Label_Styles(Z).LS_Name, LForm_Label_Styles(Z).Text_Height, LForm_Label_Styles(Z).Text_Style)
                If LForm_Label_Styles(Z).Label_Entries Is Nothing Then LForm_Label_Styles(Z).Initialize()
                For ZZ = 0 To 20
                    ' A style whose entries were never initialised is given empty entries above,
                    ' so every style writes its 21 entry lines.
                    WriteLine(1, LForm_Label_Styles(Z).Label_Entries(ZZ).Condition, LForm_Label_Styles(Z).Label_Entries(ZZ).DP, LForm_Label_Styles(Z).Label_Entries(ZZ).Factor, LForm_Label_Styles(Z).Label_Entries(ZZ).v_Prefix, LForm_Label_Styles(Z).Label_Entries(ZZ).v_Suffix, LForm_Label_Styles(Z).Label_Entries(ZZ).v_Variable, LForm_Label_Styles(Z).Label_Entries(ZZ).Display_Label, LForm_Label_Styles(Z).Label_Entries(ZZ).cR, LForm_Label_Styles(Z).Label_Entries(ZZ).cG, LForm_Label_Styles(Z).Label_Entries(ZZ).cB, LForm_Label_Styles(Z).Label_Entries(ZZ).aLayer)
                Next
            Next
            '****************************************************************************************************************
            FileClose(1)
        Catch ex As Exception
            ' Closing here frees file number 1 after a failed write. The error message is shown,
            ' and the routine returns normally.
            FileClose(1)
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads the layout Save_Label_Styles writes, style by style. A read error is swallowed after
    ''' closing the file. Styles read before the error keep their new values, and the rest keep
    ''' whatever they held before.
    ''' </summary>
    Public Function Open_Label_Styles()

        '****************************************************************************************************************
        Dim Z As Short, Settings_File As String, ZZ As Short
        '****************************************************************************************************************
        Settings_File = Settings_Path & "\Label_Styles.dat"
        '****************************************************************************************************************
        Try
            FileOpen(1, Settings_File, OpenMode.Input)
            '****************************************************************************************************************
            For Z = 0 To 122
                Input(1, LForm_Label_Styles(Z).Colour_1.xBlue)
                Input(1, LForm_Label_Styles(Z).Colour_1.xGreen)
                Input(1, LForm_Label_Styles(Z).Colour_1.xRed)
                Input(1, LForm_Label_Styles(Z).Colour_2.xBlue)
                Input(1, LForm_Label_Styles(Z).Colour_2.xGreen)
                Input(1, LForm_Label_Styles(Z).Colour_2.xRed)
                Input(1, LForm_Label_Styles(Z).Colour_Layer)
                Input(1, LForm_Label_Styles(Z).Entry_NO)
                Input(1, LForm_Label_Styles(Z).LS_Layer)
                Input(1, LForm_Label_Styles(Z).LS_Name)
                Input(1, LForm_Label_Styles(Z).Text_Height)
                Input(1, LForm_Label_Styles(Z).Text_Style)
                ' Initialize reallocates the entry array before entries are read, so no entry from
                ' an earlier load survives into this one.
                LForm_Label_Styles(Z).Initialize()

                For ZZ = 0 To 20
                    Input(1, LForm_Label_Styles(Z).Label_Entries(ZZ).Condition)
                    Input(1, LForm_Label_Styles(Z).Label_Entries(ZZ).DP)
                    Input(1, LForm_Label_Styles(Z).Label_Entries(ZZ).Factor)
                    Input(1, LForm_Label_Styles(Z).Label_Entries(ZZ).v_Prefix)
                    Input(1, LForm_Label_Styles(Z).Label_Entries(ZZ).v_Suffix)
                    Input(1, LForm_Label_Styles(Z).Label_Entries(ZZ).v_Variable)
                    ' WriteLine stores Booleans as #TRUE# or #FALSE#, and Input converts those
                    ' markers back to Boolean.
                    Input(1, LForm_Label_Styles(Z).Label_Entries(ZZ).Display_Label)
                    Input(1, LForm_Label_Styles(Z).Label_Entries(ZZ).cR)
                    Input(1, LForm_Label_Styles(Z).Label_Entries(ZZ).cG)
                    Input(1, LForm_Label_Styles(Z).Label_Entries(ZZ).cB)
                    Input(1, LForm_Label_Styles(Z).Label_Entries(ZZ).aLayer)
                Next
            Next
            '****************************************************************************************************************
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
        End Try
    End Function
    ''' <summary>
    ''' Writes 123 table styles to Table_Styles.dat. Each style is a header line of ACAD_Style,
    ''' Table_Name and Table_Title, then 41 column lines of 7 fields: 123 × 42 = 5,166 lines.
    ''' </summary>
    Public Function Save_Table_Styles()
        '****************************************************************************************************************
        'Save settings to file
        Dim Z As Short, Settings_File As String, ZZ As Short
        '****************************************************************************************************************
        Settings_File = Settings_Path & "\Table_Styles.dat"
        '****************************************************************************************************************
        FileOpen(1, Settings_File, OpenMode.Output)
        '****************************************************************************************************************
        For Z = 0 To 122
            WriteLine(1, LForm_Table_Styles(Z).ACAD_Style, LForm_Table_Styles(Z).Table_Name, LForm_Table_Styles(Z).Table_Title)
            For ZZ = 0 To 40
                ' Prefix is the last field on each column line, although it is declared before DP.
                ' Open_Table_Styles follows this written order.
                WriteLine(1, LForm_Table_Styles(Z).COL_Entries(ZZ).Variable, LForm_Table_Styles(Z).COL_Entries(ZZ).COL_Heading, LForm_Table_Styles(Z).COL_Entries(ZZ).Width, LForm_Table_Styles(Z).COL_Entries(ZZ).Suffix, LForm_Table_Styles(Z).COL_Entries(ZZ).DP, LForm_Table_Styles(Z).COL_Entries(ZZ).Extra_Row, LForm_Table_Styles(Z).COL_Entries(ZZ).Prefix)
            Next
        Next
        '****************************************************************************************************************
        FileClose(1)
    End Function
    ''' <summary>
    ''' Reads the Table_Styles.dat layout back. On failure it closes the file and shows the error,
    ''' then returns normally, leaving later styles as they were.
    ''' </summary>
    Public Function Open_Table_Styles()
        '****************************************************************************************************************
        Dim Z As Short, Settings_File As String, ZZ As Short
        '****************************************************************************************************************
        Settings_File = Settings_Path & "\Table_Styles.dat"
        '****************************************************************************************************************
        Try
            FileOpen(1, Settings_File, OpenMode.Input)
            '****************************************************************************************************************
            For Z = 0 To 122
                Input(1, LForm_Table_Styles(Z).ACAD_Style)
                Input(1, LForm_Table_Styles(Z).Table_Name)
                Input(1, LForm_Table_Styles(Z).Table_Title)
                ' Allocates fresh column slots before the 41 column lines are read into them.
                LForm_Table_Styles(Z).Initialize()
                For ZZ = 0 To 40
                    Input(1, LForm_Table_Styles(Z).COL_Entries(ZZ).Variable)
                    Input(1, LForm_Table_Styles(Z).COL_Entries(ZZ).COL_Heading)
                    Input(1, LForm_Table_Styles(Z).COL_Entries(ZZ).Width)
                    Input(1, LForm_Table_Styles(Z).COL_Entries(ZZ).Suffix)
                    Input(1, LForm_Table_Styles(Z).COL_Entries(ZZ).DP)
                    Input(1, LForm_Table_Styles(Z).COL_Entries(ZZ).Extra_Row)
                    Input(1, LForm_Table_Styles(Z).COL_Entries(ZZ).Prefix)
                Next
            Next
            '****************************************************************************************************************
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Writes 123 bay-arrow styles to Bay_Arrow_Styles.dat. Each is one line of the name and four
    ''' block names, then 41 attribute lines of 5 fields: 123 × 42 = 5,166 lines.
    ''' </summary>
    Public Function Save_Bay_Arrow_Styles()
        '****************************************************************************************************************
        'Save settings to file
        Dim Z As Short, Settings_File As String, ZZ As Short
        '****************************************************************************************************************
        Settings_File = Settings_Path & "\Bay_Arrow_Styles.dat"
        '****************************************************************************************************************
        FileOpen(1, Settings_File, OpenMode.Output)
        '****************************************************************************************************************
        For Z = 0 To 122
            WriteLine(1, LForm_Bay_Arrow_Styles(Z).Bay_Arrow_Name, LForm_Bay_Arrow_Styles(Z).aBlock, LForm_Bay_Arrow_Styles(Z).aBlock2, LForm_Bay_Arrow_Styles(Z).aBlock3, LForm_Bay_Arrow_Styles(Z).aBlock4)
            For ZZ = 0 To 40
                WriteLine(1, LForm_Bay_Arrow_Styles(Z).Attribute_Entries(ZZ).aAttribute, LForm_Bay_Arrow_Styles(Z).Attribute_Entries(ZZ).aPrefix, LForm_Bay_Arrow_Styles(Z).Attribute_Entries(ZZ).aValue, LForm_Bay_Arrow_Styles(Z).Attribute_Entries(ZZ).aSuffix, LForm_Bay_Arrow_Styles(Z).Attribute_Entries(ZZ).aDP)
            Next
        Next
        '****************************************************************************************************************
        FileClose(1)
    End Function
    ''' <summary>
    ''' Reads the Bay_Arrow_Styles.dat layout back. There is no Try here, so a read error propagates
    ''' to the calling command's handler.
    ''' </summary>
    Public Function Open_Bay_Arrow_Styles()
        '****************************************************************************************************************
        Dim Z As Short, Settings_File As String, ZZ As Short
        '****************************************************************************************************************
        Settings_File = Settings_Path & "\Bay_Arrow_Styles.dat"
        '****************************************************************************************************************
        FileOpen(1, Settings_File, OpenMode.Input)
        '****************************************************************************************************************
        For Z = 0 To 122
            Input(1, LForm_Bay_Arrow_Styles(Z).Bay_Arrow_Name)
            Input(1, LForm_Bay_Arrow_Styles(Z).aBlock)
            Input(1, LForm_Bay_Arrow_Styles(Z).aBlock2)
            Input(1, LForm_Bay_Arrow_Styles(Z).aBlock3)
            Input(1, LForm_Bay_Arrow_Styles(Z).aBlock4)
            ' Fresh attribute slots are allocated before the 41 attribute lines are read.
            LForm_Bay_Arrow_Styles(Z).Initialize()
            For ZZ = 0 To 40
                Input(1, LForm_Bay_Arrow_Styles(Z).Attribute_Entries(ZZ).aAttribute)
                Input(1, LForm_Bay_Arrow_Styles(Z).Attribute_Entries(ZZ).aPrefix)
                Input(1, LForm_Bay_Arrow_Styles(Z).Attribute_Entries(ZZ).aValue)
                Input(1, LForm_Bay_Arrow_Styles(Z).Attribute_Entries(ZZ).aSuffix)
                ' aDP is Short, so a non-numeric value here makes the read fail.
                Input(1, LForm_Bay_Arrow_Styles(Z).Attribute_Entries(ZZ).aDP)
            Next
        Next
        '****************************************************************************************************************
        FileClose(1)
    End Function
    ''' <summary>
    ''' Writes Global_Settings.dat: one line of all scalar settings, then for each of 46 alternate
    ''' grades a name line followed by 19 grade lines. That is 1 + 46 × 20 = 921 lines. Output mode
    ''' replaces the previous file each time.
    ''' </summary>
    Public Function Save_Global_Settings()
        '****************************************************************************************************************
        'Save settings to file
        Dim Z As Short, Settings_File As String, ZZ As Short
        '****************************************************************************************************************
        Settings_File = Settings_Path & "\Global_Settings.dat"
        '****************************************************************************************************************
        FileOpen(1, Settings_File, OpenMode.Output)
        '****************************************************************************************************************

        'Writes this data to the global settings file and keeps adding to it on each update
        WriteLine(1, Global_Settings.ESR, Global_Settings.GSR, Global_Settings.GS, Global_Settings.Min_Grade, Global_Settings.Pick_Tolerance, Global_Settings.VCS, Global_Settings.Bay_Labels, Global_Settings.Bay_Arrow, Global_Settings.CF_Centroid, Global_Settings.Bay_Elevations, Global_Settings.BL_Style, Global_Settings.BA_Arrow, Global_Settings.BE_Style, Global_Settings.GMA, Global_Settings.Design_Surface_Styles, Global_Settings.Volume_Surface_Styles, Global_Settings.Final_Surface_Styles, Global_Settings.R1_Min, Global_Settings.R1_Max, Global_Settings.R2_Min, Global_Settings.R2_Max, Global_Settings.Cut_Block, Global_Settings.Fill_Block, Global_Settings.Display_Grid, Global_Settings.DG_Layer, Global_Settings.DG_Linetype, Global_Settings.Table_Layers, Global_Settings.Bay_Arrow_Layers, Global_Settings.Bay_Z_Layers, Global_Settings.Cut_Fill_Layers, Global_Settings.aBalanced, Global_Settings.Processing_Speed, Global_Settings.Extra_Labels, Global_Settings.Decimal_Places, Global_Settings.ExtraLabel_Style, Global_Settings.Extra_Label_F1, Global_Settings.Extra_Label_F2, Global_Settings.aMaxMin_Labels, Global_Settings.MaxMin_Block, Global_Settings.MaxMin_Factor, Global_Settings.STR_1, Global_Settings.STR_2, Global_Settings.STR_3, Global_Settings.STR_4, Global_Settings.STR_5, Global_Settings.STR_6, Global_Settings.STR_7, Global_Settings.STR_8, Global_Settings.MaxMin_Block2, Global_Settings.MaxMin_Block3, Global_Settings.MaxMin_Block4, Global_Settings.aBayText, Global_Settings.BText_Style, Global_Settings.BText_Height, Global_Settings.aExtra_Label_Pos, Global_Settings.Min_Layer, Global_Settings.Max_Layer, Global_Settings.BDY_Layer)

        '****************************************************************************************************************
        For Z = 0 To 45
            WriteLine(1, aAlternate_Grades(Z).aName)
            For ZZ = 0 To 18
                Dim chk As String
                ' aGrades exists only after aInit. Open_Global_Settings calls aInit for every one
                ' of the 46 entries written here.
                chk = aAlternate_Grades(Z).aGrades(ZZ)
                WriteLine(1, chk)
            Next
        Next

        FileClose(1)
    End Function

    ''' <summary>
    ''' Loads Global_Settings.dat, then runs Init_Settings on the settings form. Each selection list
    ''' is checked against its items, substituting a default where the stored value is absent. The
    ''' form's values are copied back into Global_Settings and saved. If any substitution happened,
    ''' it offers the drawing setup dialog.
    ''' </summary>
    Public Function Open_Global_Settings()

        Dim Z As Short, Settings_File As String, ZZ As Short, aZ As String, aZZ As String
        Dim aCheck As Boolean = False
        ' The lists are cleared first, so the membership checks below only see items added after
        ' this point, for example by Init_Settings.
        Forms_Definition.frm_Settings.BL_Style.Items.Clear()
        Forms_Definition.frm_Settings.BA_Arrow.Items.Clear()
        Forms_Definition.frm_Settings.BE_Style.Items.Clear()
        Forms_Definition.frm_Settings.Design_Surface_Styles.Items.Clear()
        Forms_Definition.frm_Settings.Volume_Surface_Styles.Items.Clear()
        Forms_Definition.frm_Settings.Final_Surface_Styles.Items.Clear()
        Forms_Definition.frm_Settings.Cut_Block.Items.Clear()
        Forms_Definition.frm_Settings.Fill_Block.Items.Clear()
        Forms_Definition.frm_Settings.GD_Layer.Items.Clear()
        Forms_Definition.frm_Settings.GD_Linetype.Items.Clear()
        Forms_Definition.frm_Settings.Table_Layers.Items.Clear()
        Forms_Definition.frm_Settings.Bay_Arrow_Layers.Items.Clear()
        Forms_Definition.frm_Settings.Bay_Z_Layers.Items.Clear()
        Forms_Definition.frm_Settings.Cut_Fill_Layers.Items.Clear()
        '****************************************************************************************************************
        Dim aKK As String = Settings_Path
        Settings_File = aKK + "\Global_Settings.dat"
        '****************************************************************************************************************
        Forms_Definition.frm_Settings.aGrade_List.Items.Clear()
        Forms_Definition.frm_Settings.Alternate_Grades_List.Items.Clear()

        ' A missing or short file closes file number 1 and raises an error into the calling
        ' command's Try, which ends the command.
        Try
        FileOpen(1, Settings_File, OpenMode.Input)
        '****************************************************************************************************************
        Input(1, Global_Settings.ESR)
        Input(1, Global_Settings.GSR)
        Input(1, Global_Settings.GS)
        Input(1, Global_Settings.Min_Grade)
        Input(1, Global_Settings.Pick_Tolerance)
        Input(1, Global_Settings.VCS)
        Input(1, Global_Settings.Bay_Labels)
        Input(1, Global_Settings.Bay_Arrow)
        Input(1, Global_Settings.CF_Centroid)
        Input(1, Global_Settings.Bay_Elevations)
        Input(1, Global_Settings.BL_Style)
        Input(1, Global_Settings.BA_Arrow)
        Input(1, Global_Settings.BE_Style)
        Input(1, Global_Settings.GMA)
        Input(1, Global_Settings.Design_Surface_Styles)
        Input(1, Global_Settings.Volume_Surface_Styles)
        Input(1, Global_Settings.Final_Surface_Styles)
        Input(1, Global_Settings.R1_Min)
        Input(1, Global_Settings.R1_Max)
        Input(1, Global_Settings.R2_Min)
        Input(1, Global_Settings.R2_Max)
        Input(1, Global_Settings.Cut_Block)
        Input(1, Global_Settings.Fill_Block)
        Input(1, Global_Settings.Display_Grid)
        Input(1, Global_Settings.DG_Layer)
        Input(1, Global_Settings.DG_Linetype)
        Input(1, Global_Settings.Table_Layers)
        Input(1, Global_Settings.Bay_Arrow_Layers)
        Input(1, Global_Settings.Bay_Z_Layers)
        Input(1, Global_Settings.Cut_Fill_Layers)
        Input(1, Global_Settings.aBalanced)
        Input(1, Global_Settings.Processing_Speed)
        Input(1, Global_Settings.Extra_Labels)
        Input(1, Global_Settings.Decimal_Places)
        Input(1, Global_Settings.ExtraLabel_Style)
        Input(1, Global_Settings.Extra_Label_F1)
        Input(1, Global_Settings.Extra_Label_F2)
        Input(1, Global_Settings.aMaxMin_Labels)
        Input(1, Global_Settings.MaxMin_Block)
        Input(1, Global_Settings.MaxMin_Factor)
        Input(1, Global_Settings.STR_1)
        Input(1, Global_Settings.STR_2)
        Input(1, Global_Settings.STR_3)
        Input(1, Global_Settings.STR_4)
        Input(1, Global_Settings.STR_5)
        Input(1, Global_Settings.STR_6)
        Input(1, Global_Settings.STR_7)
        Input(1, Global_Settings.STR_8)
        Input(1, Global_Settings.MaxMin_Block2)
        Input(1, Global_Settings.MaxMin_Block3)
        Input(1, Global_Settings.MaxMin_Block4)
        Input(1, Global_Settings.aBayText)
        Input(1, Global_Settings.BText_Style)
        Input(1, Global_Settings.BText_Height)
        Input(1, Global_Settings.aExtra_Label_Pos)

        '*************************************************************************
        'ADDED AFTER WEBINAR 3 FREEDBACK!!!!
        Input(1, Global_Settings.Min_Layer)
        Input(1, Global_Settings.Max_Layer)
        Input(1, Global_Settings.BDY_Layer)

        '*************************************************************************************************************
        'THIS READS IN THE GRADE DATA - Global Settings.Dat
        For Z = 0 To 45
            ' Empty names still consume their 19 grade lines, which keeps positions aligned. Only
            ' non-empty names are added to aGrade_List.
            Input(1, aAlternate_Grades(Z).aName)
            If aAlternate_Grades(Z).aName <> "" Then
                aZ = aAlternate_Grades(Z).aName
                Forms_Definition.frm_Settings.aGrade_List.Items.Add(aAlternate_Grades(Z).aName)
            End If
            ' aInit reallocates the grades before the 19 values are read in.
            aAlternate_Grades(Z).aInit()
            For ZZ = 0 To 18
                Input(1, aZZ)
                aAlternate_Grades(Z).aGrades(ZZ) = aZZ
            Next
        Next
        aZZ = aAlternate_Grades(0).aGrades(0)
        FileClose(1)
        Catch ex As Exception
            FileClose(1)
            Throw
        End Try
        'Update the grade Form for the drawing based on the outputs
        Forms_Definition.frm_Settings.aGrade_List.Text = Forms_Definition.frm_Settings.aGrade_List.Text
        '*******************************************************************************************
        'Update The Grade Controls
        '*******************************************************************************************
        Forms_Definition.frm_Outputs.aGrade_List.Text = Forms_Definition.frm_Settings.aGrade_List.Text

        ' Init_Settings runs after the file is loaded. Each block below then checks a list's Text
        ' against that list's Items.
        Call Forms_Definition.frm_Settings.Init_Settings
        Dim aControl1 As Boolean = False
        Dim aControl2 As Boolean = False
        Dim szz As Short
        ' A value counts as valid only if it equals one of the list's items. Otherwise the first
        ' item replaces it, and aCheck records that the drawing needs setup. An empty list makes
        ' Items(0) raise here.
        For szz = 0 To Forms_Definition.frm_Settings.BL_Style.Items.Count - 1
            If Forms_Definition.frm_Settings.BL_Style.Text = Forms_Definition.frm_Settings.BL_Style.Items(szz) Then
                aControl1 = True
            End If
        Next
        If aControl1 = False Then
            aCheck = True
            Forms_Definition.frm_Settings.BL_Style.Text = Forms_Definition.frm_Settings.BL_Style.Items(0)
        End If

        For szz = 0 To Forms_Definition.frm_Settings.BA_Arrow.Items.Count - 1
            If Forms_Definition.frm_Settings.BA_Arrow.Text = Forms_Definition.frm_Settings.BA_Arrow.Items(szz) Then
                aControl2 = True
            End If
        Next

        If aControl2 = False Then
            ' Only the arrow list is guarded. If the arrow list is empty, the error is ignored and
            ' the stored text stays unchanged.
            Try
                aCheck = True
                Forms_Definition.frm_Settings.BA_Arrow.Text = Forms_Definition.frm_Settings.BA_Arrow.Items(0)
            Catch ex As Exception
            End Try
        End If
        aControl1 = False
        For szz = 0 To Forms_Definition.frm_Settings.BE_Style.Items.Count - 1
            If Forms_Definition.frm_Settings.BE_Style.Text = Forms_Definition.frm_Settings.BE_Style.Items(szz) Then
                aControl1 = True
            End If
        Next
        If aControl1 = False Then
            aCheck = True
            Forms_Definition.frm_Settings.BE_Style.Text = Forms_Definition.frm_Settings.BE_Style.Items(0)
        End If
        '*****************************************************************************
        '*****************************************************************************
        aControl1 = False
        For szz = 0 To Forms_Definition.frm_Settings.Design_Surface_Styles.Items.Count - 1
            If Forms_Definition.frm_Settings.Design_Surface_Styles.Text = Forms_Definition.frm_Settings.Design_Surface_Styles.Items(szz) Then
                aControl1 = True
            End If
        Next
        If aControl1 = False Then
            aCheck = True
            Forms_Definition.frm_Settings.Design_Surface_Styles.Text = Forms_Definition.frm_Settings.Design_Surface_Styles.Items(0)
        End If
        '******************************
        aControl1 = False
        For szz = 0 To Forms_Definition.frm_Settings.Volume_Surface_Styles.Items.Count - 1
            If Forms_Definition.frm_Settings.Volume_Surface_Styles.Text = Forms_Definition.frm_Settings.Volume_Surface_Styles.Items(szz) Then
                aControl1 = True
            End If
        Next
        If aControl1 = False Then
            aCheck = True
            Forms_Definition.frm_Settings.Volume_Surface_Styles.Text = Forms_Definition.frm_Settings.Volume_Surface_Styles.Items(0)
        End If
        '******************************
        aControl1 = False
        For szz = 0 To Forms_Definition.frm_Settings.Final_Surface_Styles.Items.Count - 1
            If Forms_Definition.frm_Settings.Final_Surface_Styles.Text = Forms_Definition.frm_Settings.Final_Surface_Styles.Items(szz) Then
                aControl1 = True
            End If
        Next
        If aControl1 = False Then
            aCheck = True
            Forms_Definition.frm_Settings.Final_Surface_Styles.Text = Forms_Definition.frm_Settings.Final_Surface_Styles.Items(0)
        End If
        '*****************************************************************************
        '*****************************************************************************
        aControl1 = False
        For szz = 0 To Forms_Definition.frm_Settings.Cut_Block.Items.Count - 1
            If Forms_Definition.frm_Settings.Cut_Block.Text = Forms_Definition.frm_Settings.Cut_Block.Items(szz) Then
                aControl1 = True
            End If
        Next
        ' A missing cut block is not replaced by another block. Instead the setting becomes "Not
        ' Found" and CF_Centroid is switched off. Example: a stored "CUT1" absent from the list
        ' becomes "Not Found" with aCheck set. On the next run, "Not Found" is skipped and raises
        ' no prompt.
        If aControl1 = False And Global_Settings.Cut_Block <> "Not Found" Then
            aCheck = True
            Forms_Definition.frm_Settings.CF_Centroid.CheckState = System.Windows.Forms.CheckState.Unchecked
            Global_Settings.CF_Centroid = False
            Forms_Definition.frm_Settings.Cut_Block.Text = "Not Found"
            Global_Settings.Cut_Block = "Not Found"
        End If
        '******************************
        aControl1 = False
        For szz = 0 To Forms_Definition.frm_Settings.Fill_Block.Items.Count - 1
            If Forms_Definition.frm_Settings.Fill_Block.Text = Forms_Definition.frm_Settings.Fill_Block.Items(szz) Then
                aControl1 = True
            End If
        Next
        ' The fill block follows the same rule as the cut block. Either one missing switches
        ' CF_Centroid off.
        If aControl1 = False And Global_Settings.Fill_Block <> "Not Found" Then
            aCheck = True
            Forms_Definition.frm_Settings.CF_Centroid.CheckState = System.Windows.Forms.CheckState.Unchecked
            Global_Settings.CF_Centroid = False
            Forms_Definition.frm_Settings.Fill_Block.Text = "Not Found"
            Global_Settings.Fill_Block = "Not Found"
        End If
        '*****************************************************************************
        '*****************************************************************************
        aControl1 = False
        For szz = 0 To Forms_Definition.frm_Settings.GD_Layer.Items.Count - 1
            If Forms_Definition.frm_Settings.GD_Layer.Text = Forms_Definition.frm_Settings.GD_Layer.Items(szz) Then
                aControl1 = True
            End If
        Next
        If aControl1 = False Then
            aCheck = True
            Forms_Definition.frm_Settings.GD_Layer.Text = Forms_Definition.frm_Settings.GD_Layer.Items(0)
        End If
        '******************************
        aControl1 = False
        For szz = 0 To Forms_Definition.frm_Settings.GD_Linetype.Items.Count - 1
            If Forms_Definition.frm_Settings.GD_Linetype.Text = Forms_Definition.frm_Settings.GD_Linetype.Items(szz) Then
                aControl1 = True
            End If
        Next
        If aControl1 = False Then
            aCheck = True
            Forms_Definition.frm_Settings.GD_Linetype.Text = Forms_Definition.frm_Settings.GD_Linetype.Items(0)
        End If
        '*****************************************************************************
        '*****************************************************************************
        aControl1 = False
        For szz = 0 To Forms_Definition.frm_Settings.Table_Layers.Items.Count - 1
            If Forms_Definition.frm_Settings.Table_Layers.Text = Forms_Definition.frm_Settings.Table_Layers.Items(szz) Then
                aControl1 = True
            End If
        Next
        If aControl1 = False Then
            aCheck = True
            Forms_Definition.frm_Settings.Table_Layers.Text = Forms_Definition.frm_Settings.Table_Layers.Items(0)
        End If
        '******************************
        aControl1 = False
        For szz = 0 To Forms_Definition.frm_Settings.Bay_Arrow_Layers.Items.Count - 1
            If Forms_Definition.frm_Settings.Bay_Arrow_Layers.Text = Forms_Definition.frm_Settings.Bay_Arrow_Layers.Items(szz) Then
                aControl1 = True
            End If
        Next
        If aControl1 = False Then
            aCheck = True
            Forms_Definition.frm_Settings.Bay_Arrow_Layers.Text = Forms_Definition.frm_Settings.Bay_Arrow_Layers.Items(0)
        End If
        '******************************
        aControl1 = False
        For szz = 0 To Forms_Definition.frm_Settings.Bay_Z_Layers.Items.Count - 1
            If Forms_Definition.frm_Settings.Bay_Z_Layers.Text = Forms_Definition.frm_Settings.Bay_Z_Layers.Items(szz) Then
                aControl1 = True
            End If
        Next
        If aControl1 = False Then
            aCheck = True
            Forms_Definition.frm_Settings.Bay_Z_Layers.Text = Forms_Definition.frm_Settings.Bay_Z_Layers.Items(0)
        End If
        '******************************
        aControl1 = False
        For szz = 0 To Forms_Definition.frm_Settings.Cut_Fill_Layers.Items.Count - 1
            If Forms_Definition.frm_Settings.Cut_Fill_Layers.Text = Forms_Definition.frm_Settings.Cut_Fill_Layers.Items(szz) Then
                aControl1 = True
            End If
        Next
        If aControl1 = False Then
            aCheck = True
            Forms_Definition.frm_Settings.Cut_Fill_Layers.Text = Forms_Definition.frm_Settings.Cut_Fill_Layers.Items(0)
        End If
        '*****************************************************************************
        '*****************************************************************************
        Global_Settings.ESR = Forms_Definition.frm_Settings.ESR.Text
        Global_Settings.GSR = Forms_Definition.frm_Settings.GSR.Text
        Global_Settings.GS = Forms_Definition.frm_Settings.GS.Text
        Global_Settings.Min_Grade = Forms_Definition.frm_Settings.Min_Grade.Text
        Global_Settings.Pick_Tolerance = Forms_Definition.frm_Settings.Pick_Tolerance.Text
        ' CheckState converts to Boolean: Unchecked gives False, while Checked or Indeterminate
        ' gives True.
        Global_Settings.VCS = Forms_Definition.frm_Settings.VCS.CheckState
        Global_Settings.Bay_Labels = Forms_Definition.frm_Settings.Bay_Labels.CheckState
        Global_Settings.Bay_Arrow = Forms_Definition.frm_Settings.Bay_Arrow.CheckState
        Global_Settings.CF_Centroid = Forms_Definition.frm_Settings.CF_Centroid.CheckState
        Global_Settings.Bay_Elevations = Forms_Definition.frm_Settings.Bay_Elevations.CheckState
        Global_Settings.BL_Style = Forms_Definition.frm_Settings.BL_Style.Text
        Global_Settings.BA_Arrow = Forms_Definition.frm_Settings.BA_Arrow.Text
        Global_Settings.BE_Style = Forms_Definition.frm_Settings.BE_Style.Text
        Global_Settings.GMA = Forms_Definition.frm_Settings.GMA.Text
        Global_Settings.Design_Surface_Styles = Forms_Definition.frm_Settings.Design_Surface_Styles.Text
        Global_Settings.Volume_Surface_Styles = Forms_Definition.frm_Settings.Volume_Surface_Styles.Text
        Global_Settings.Final_Surface_Styles = Forms_Definition.frm_Settings.Final_Surface_Styles.Text
        Global_Settings.Cut_Block = Forms_Definition.frm_Settings.Cut_Block.Text
        Global_Settings.Fill_Block = Forms_Definition.frm_Settings.Fill_Block.Text
        Global_Settings.Display_Grid = Forms_Definition.frm_Settings.Display_Grid.CheckState
        Global_Settings.DG_Layer = Forms_Definition.frm_Settings.GD_Layer.Text
        Global_Settings.DG_Linetype = Forms_Definition.frm_Settings.GD_Linetype.Text
        Global_Settings.Table_Layers = Forms_Definition.frm_Settings.Table_Layers.Text
        Global_Settings.Bay_Arrow_Layers = Forms_Definition.frm_Settings.Bay_Arrow_Layers.Text
        Global_Settings.Bay_Z_Layers = Forms_Definition.frm_Settings.Bay_Z_Layers.Text
        Global_Settings.Cut_Fill_Layers = Forms_Definition.frm_Settings.Cut_Fill_Layers.Text
        ' Rewrites Global_Settings.dat straight away, including the alternate grades read above.
        Call Save_Global_Settings()
        '*****************************************************************************
        '*****************************************************************************
        '*****************************************************************************
        If aCheck = True Then
            Dim xF As String
            xF = MsgBox("It seems the current drawing hasn't been setup for use with Site Leveller. Would you like to run Site Leveller Drawing Setup?", vbYesNo)
            If xF = vbYes Then
                ' The setup dialog is recreated if it was closed, then shown modally, so the
                ' command waits for it.
                If Forms_Definition.frm_GettingSTarted.IsDisposed = True Then Forms_Definition.frm_GettingSTarted = New GettingStarted
                '****************************************************************************************************
                Application.ShowModalDialog(Forms_Definition.frm_GettingSTarted)
                '****************************************************************************************************
            End If
        End If
    End Function

    ''' <summary>
    ''' Checks the active drawing for a natural surface. If none exists, it prompts the user and
    ''' opens the form for defining one. All errors are swallowed, so a drawing without the AECC
    ''' land application simply skips the check.
    ''' </summary>
    Public Function Check_NS()

        Dim aCC As Short
        Dim D1 As Object
        Dim notfound As Boolean = False
        Dim D11 As Object
        Try

            ' Late-bound COM access through a version-specific ProgID. Any failure from here to
            ' the end of the Try is caught and ignored.
            Dim AeccApp As Object = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.12.0")
            If AeccApp Is Nothing Then
                MsgBox("Error creating AeccXUiLand.AeccApplication.12.0, exit.")
                Exit Function
            End If
            D11 = AeccApp.ActiveDocument
            Dim Reference As Object
            Reference = D11.Database

            Dim aRoot As Autodesk.AECC.Interop.Land.AeccSurfaces
            aRoot = D11.Surfaces
            For aCC = 0 To aRoot.Count - 1
                ' A surface is recognised when its description begins with "N-" in either case, so
                ' "n-Existing" matches. notfound becomes True once one such surface is seen.
                D1 = Mid(aRoot.Item(aCC).Description, 1, 2)
                D1 = UCase(D1)
                If D1 = "N-" Then notfound = True
            Next
            'Can do same for cut and fill surfaces.
            If notfound = False Then
                Dim yn As String
                yn = MsgBox("A Natural Surface has not yet been defined, please define the Natural Surface.", MsgBoxStyle.Information + vbOKOnly, "Site Leveller")
                If Forms_Definition.frm_Define_NS.IsDisposed = True Then Forms_Definition.frm_Define_NS = New Define_NS
                Forms_Definition.frm_Define_NS.Init()
                Application.ShowModelessDialog(Forms_Definition.frm_Define_NS)
            End If

        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Writes Bays(1) as one line to "&lt;Design_Surface&gt;.clc" in the drawing's -SL folder. The
    ''' folder must already exist, for example from Save_Settings_File. Two saves with the same
    ''' design surface name overwrite each other.
    ''' </summary>
    Public Function Save_Bay_Calc()
        Dim aDrawing_Name_VBA As String
        Dim B As String

        aDrawing_Name_VBA = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        B = ThisDrawing.Path & "\" & aDrawing_Name_VBA & "-SL"
        B = B & "\" & Bays(1).Design_Surface & ".clc"
        FileOpen(1, B, OpenMode.Output)
        ' These 21 values are written in the order Open_Bay_Calc reads them.
        WriteLine(1, Bays(1).Total_Points, Bays(1).Design_Surface, Bays(1).Natural_Surface, Bays(1).Max_Elevation, Bays(1).Min_Elevation, Bays(1).Total_HA, Bays(1).Total_ACRE, Bays(1).Total_SC, Bays(1).Total_SF, Bays(1).Total_TC, Bays(1).Total_RT, Bays(1).Total_NC, Bays(1).Total_STC, Bays(1).Total_TTC, Bays(1).Total_TTF, Bays(1).Total_Cut, Bays(1).Total_Fill, Bays(1).CutHA, Bays(1).Total_CutHA, Bays(1).Haulage_DIST, Bays(1).aGrade)
        FileClose(1)
    End Function
    ''' <summary>
    ''' Reads the .clc file named by Bay_Name into locals, in write order, then copies them into
    ''' Bays(1). Bay_Name is ByRef but is not changed.
    ''' </summary>
    Public Function Open_Bay_Calc(ByRef Bay_Name As String)

        Dim aDrawing_Name_VBA As String
        Dim B As String
        Dim Total_Points As Short
        Dim Design_Surface, Natural_Surface As String
        Dim Max_Elevation, Min_Elevation, Total_HA, Total_ACRE, Total_SC, Total_SF, Total_TC, Total_RT, Total_NC, Total_STC, Total_TTC, Total_TTF, Total_Cut, Total_Fill, CutHA, Total_CutHA, Haulage_DIST, AGrade As Double
        aDrawing_Name_VBA = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        B = ThisDrawing.Path & "\" & aDrawing_Name_VBA & "-SL"
        B = B & "\" & Bay_Name & ".clc"
        ' A missing file makes FileOpen throw before Bays(1) is touched.
        FileOpen(1, B, OpenMode.Input)
        Input(1, Total_Points)
        Input(1, Design_Surface)
        Input(1, Natural_Surface)
        Input(1, Max_Elevation)
        Input(1, Min_Elevation)
        Input(1, Total_HA)
        Input(1, Total_ACRE)
        Input(1, Total_SC)
        Input(1, Total_SF)
        Input(1, Total_TC)
        Input(1, Total_RT)
        Input(1, Total_NC)
        Input(1, Total_STC)
        Input(1, Total_TTC)
        Input(1, Total_TTF)
        Input(1, Total_Cut)
        Input(1, Total_Fill)
        Input(1, CutHA)
        Input(1, Total_CutHA)
        Input(1, Haulage_DIST)
        Input(1, AGrade)
        FileClose(1)
        ' Bays(1) changes only after all 21 values have been read, so a short file never leaves it
        ' half updated.
        Bays(1).Total_Points = Total_Points
        Bays(1).Design_Surface = Design_Surface
        Bays(1).Natural_Surface = Natural_Surface
        Bays(1).Max_Elevation = Max_Elevation
        Bays(1).Min_Elevation = Min_Elevation
        Bays(1).Total_HA = Total_HA
        Bays(1).Total_ACRE = Total_ACRE
        Bays(1).Total_SC = Total_SC
        Bays(1).Total_SF = Total_SF
        Bays(1).Total_TC = Total_TC
        Bays(1).Total_RT = Total_RT
        Bays(1).Total_NC = Total_NC
        Bays(1).Total_STC = Total_STC
        Bays(1).Total_TTC = Total_TTC
        Bays(1).Total_TTF = Total_TTF
        Bays(1).Total_Cut = Total_Cut
        Bays(1).Total_Fill = Total_Fill
        Bays(1).CutHA = CutHA
        Bays(1).Total_CutHA = Total_CutHA
        Bays(1).Haulage_DIST = Haulage_DIST
        Bays(1).aGrade = AGrade
    End Function

    ''' <summary>
    ''' AutoCAD calls Initialize and Terminate on this class when the add-in loads and unloads. Each
    ''' CommandMethod attribute registers a command name that can be typed at the prompt.
    ''' </summary>
    Public Class SL_Commands
        Implements Autodesk.AutoCAD.Runtime.IExtensionApplication

        Dim db As Autodesk.AutoCAD.DatabaseServices.Database
        Dim DocMan As Autodesk.AutoCAD.ApplicationServices.DocumentCollection
        Dim doc As Autodesk.AutoCAD.ApplicationServices.Document
        ''' <summary>
        ''' Loads every settings file and then shows the bay selection form modeless. Errors
        ''' anywhere in the chain are shown as a message.
        ''' </summary>
        <CommandMethod("BayVolumes")>
        Public Sub BayVolumes()
            Try

                ' A failed licence check ends the command before any file is touched.
                If CheckLic() = False Then
                    Exit Sub
                Else
                    ' Open_Settings_File creates the drawing folder and defaults if needed.
                    ' Save_Settings_File then rewrites the file from the values just loaded.
                    Call Open_Settings_File() 'Load all the settings from the settings file of the specific drawing.
                    Call Save_Settings_File() 'If no settings file is found for the drawing or the directory does nopt exist it creates them.
                    ' This must run before the style loaders, because they build their file names
                    ' from Settings_Path.
                    Call Set_Paths_Registry() 'Ensures that the .dll knows where the Seettings Path is located.
                    Call Open_Label_Styles()  'Global Setttings
                    Call Open_Table_Styles()  'Global Settings
                    Call Open_Bay_Arrow_Styles() 'Global Settings
                    ' Calc settings are loaded a second time after the styles, then global
                    ' settings, which may show the setup prompt.
                    Call Open_Settings_File()
                    Call Open_Global_Settings() 'Drawing Settings


                    ' Errors from opening the outputs form are ignored, so the command still
                    ' reaches Load_Output_Form and the bay selection form.
                    Try
                        Call Forms_Definition.frm_Outputs.Open_Outputs_Form()
                    Catch ex As Exception
                    End Try
                    Call Forms_Definition.frm_Outputs.Load_Output_Form()

                    Call Check_NS() 'Check if the Natural Surface exists so it can be re-used - i.e. for defineing the Levelling Grid.


                    ' A form closed by the user is disposed, so a new instance is created before
                    ' it is initialised and shown.
                    If Forms_Definition.frm_Bay_Selection.IsDisposed = True Then Forms_Definition.frm_Bay_Selection = New Bay_Selection

                    Call Forms_Definition.frm_Bay_Selection.Init_Bay_Selection()
                    Application.ShowModelessDialog(Forms_Definition.frm_Bay_Selection)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End Sub
        ''' <summary>
        ''' After the licence check, loads the drawing's calc settings and sets Settings_Path, then
        ''' shows the settings form modeless.
        ''' </summary>
        <CommandMethod("BaySettings")>
        Public Sub BaySettings()
            Try
                'Ribbon Call back, button = "BaySettings"
                If CheckLic() = True Then
                    Call Open_Settings_File() 'Load all the settings from the settings file of the specific drawing.
                    Call Save_Settings_File() 'If no settings file is found for the drawing or the directory does nopt exist it creates them.
                    Call Set_Paths_Registry() 'Ensures that the .dll knows where the Settings Path is located.
                    ' The settings form is recreated only when the previous instance was disposed.
                    ' Otherwise the existing instance is shown again.
                    If Forms_Definition.frm_Settings.IsDisposed = True Then Forms_Definition.frm_Settings = New Settings
                    Application.ShowModelessDialog(Forms_Definition.frm_Settings)
                Else

                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Registered command with an empty body. Typing it does nothing.
        ''' </summary>
        <CommandMethod("View3D")>
        Public Sub View3D()

        End Sub
        ''' <summary>
        ''' Runs the same loading chain as BayVolumes, then shows the parcel-to-bay form modeless.
        ''' Any error is swallowed with no message.
        ''' </summary>
        <CommandMethod("BayParcelOffset")>
        Public Sub BayParcelOffset()
            'This option will save the selected parcels as Bays with Data from the drawing and combining it with a buffer offset of the parcel by a user specified offset.

            Try
                If CheckLic() = False Then
                    Exit Sub
                Else
                    Call Open_Settings_File() 'Load all the settings from the settings file of the specific drawing.
                    Call Save_Settings_File() 'If no settings file is found for the drawing or the directory does nopt exist it creates them.
                    Call Set_Paths_Registry() 'Ensures that the .dll knows where the Seettings Path is located.
                    Call Open_Label_Styles()  'Global Setttings
                    Call Open_Table_Styles()  'Global Settings
                    Call Open_Bay_Arrow_Styles() 'Global Settings
                    Call Open_Settings_File()
                    Call Open_Global_Settings() 'Drawing Settings
                    Call Forms_Definition.frm_Outputs.Load_Output_Form()
                    Call Check_NS() 'Check if the Natural Surface exists so it can be re-used - i.e. for defineing the Levelling Grid.

                    If Forms_Definition.frm_Convert_Parcel_To_Bay.IsDisposed = True Then Forms_Definition.frm_Convert_Parcel_To_Bay = New Convert_Parcel_To_Bay
                    ' The grade feature line form is recreated here too, presumably because the
                    ' parcel conversion uses it.
                    If Forms_Definition.frm_Grade_Feature_Line.IsDisposed = True Then Forms_Definition.frm_Grade_Feature_Line = New Grade_Feature_Line
                    'Set up the Convert parcel Bay Form.


                    Call Forms_Definition.frm_Convert_Parcel_To_Bay.Init()

                    '****************************************************************************************************

                    Application.ShowModelessDialog(Forms_Definition.frm_Convert_Parcel_To_Bay)

                End If
            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Runs the loading chain without a licence check, then applies labels and bay arrows
        ''' directly, without showing the outputs form. Errors end the command silently.
        ''' </summary>
        <CommandMethod("OutputLabels")>
        Public Sub Output_Labels()
            Try
                Call Set_Paths_Registry() 'Ensures that the .dll knows where the Seettings Path is located.
                ' Global settings load before the calc settings here, the reverse of BayVolumes.
                ' The setup prompt may therefore appear before the drawing folder exists.
                Call Open_Global_Settings()
                Call Open_Settings_File() 'Load all the settings from the settings file of the specific drawing.
                Call Save_Settings_File() 'If no settings file is found for the drawing or the directory does nopt exist it creates them.
                Call Open_Label_Styles()  'Global Setttings
                Call Open_Table_Styles()  'Global Settings
                Call Open_Bay_Arrow_Styles() 'Global Settings
                Call Open_Settings_File()
                Call Check_NS() 'Check if the Natural Surface exists so it can be re-used - i.e. for defineing the Levelling Grid.
                If Forms_Definition.frm_Outputs.IsDisposed = True Then Forms_Definition.frm_Outputs = New Outputs
                If Forms_Definition.frm_Grade_Feature_Line.IsDisposed = True Then Forms_Definition.frm_Grade_Feature_Line = New Grade_Feature_Line

                Try
                    Call Forms_Definition.frm_Outputs.Open_Outputs_Form()
                Catch ex As Exception
                End Try
                Call Forms_Definition.frm_Outputs.Load_Output_Form()
                '*******************************************************************
                '*******************************************************************
                Call Forms_Definition.frm_Outputs.Apply_Labels()
                ' Bay arrows follow labels inside the same Try, so an error in Apply_Labels also
                ' skips the arrows.
                Call Forms_Definition.frm_Outputs.Apply_Bay_Arrows()
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Shows the getting-started dialog modally, recreating it if it was closed.
        ''' </summary>
        <CommandMethod("SITELEVELLERSTARTED")>
        Public Sub SLGettingSTarted()

            If Forms_Definition.frm_GettingSTarted.IsDisposed = True Then Forms_Definition.frm_GettingSTarted = New GettingStarted
            '****************************************************************************************************
            Application.ShowModalDialog(Forms_Definition.frm_GettingSTarted)
            '****************************************************************************************************

        End Sub
        ''' <summary>
        ''' Loads the help page into the embedded browser before showing the form modeless.
        ''' </summary>
        <CommandMethod("SITELEVELLERHELP")>
        Public Sub SLHelp()
            '****************************************************************************************************
            If Forms_Definition.frm_Help.IsDisposed = True Then Forms_Definition.frm_Help = New Help
            Forms_Definition.frm_Help.WebBrowser1.Navigate("http://support.example/software/site-leveller-help")
            Application.ShowModelessDialog(Forms_Definition.frm_Help)

            '****************************************************************************************************
        End Sub
        ''' <summary>
        ''' Opens the tutorial files folder in Windows Explorer.
        ''' </summary>
        <CommandMethod("SITELEVELLEROPENTUTORIALS")>
        Public Sub aTutorial()

            Dim WshShell
            Dim SLPath As String
            Dim AppDataRoaminngPath As String
            WshShell = CreateObject("WScript.Shell")
            '***************************************************************************
            SLPath = "C:\ProgramData\DORMELIA\Site Leveller\Settings"
            If System.IO.File.Exists(SLPath + "\Colours.dat") = True Then
                AppDataRoaminngPath = "C:\ProgramData\DORMELIA\Site Leveller\Tutorial Files"
                '******************************************************************************************
            Else
                AppDataRoaminngPath = "C:\ProgramData\DORMELIA\Site Leveller\Tutorial Files"
            End If
            ' Explorer is started as a separate process, and the command returns without waiting
            ' for it.
            Process.Start("explorer.exe", AppDataRoaminngPath)
        End Sub
        ''' <summary>
        ''' Registered command with an empty body. Typing it does nothing.
        ''' </summary>
        <CommandMethod("SITELEVELLERVERSIONDETAILS")>
        Public Sub aVersion()
        End Sub

        ''' <summary>
        ''' Turns text labels on a chosen layer into points. Each point sits at the text's insertion
        ''' point, with its Z set to the number parsed from the text.
        ''' </summary>
        <CommandMethod("ContentsToHeight")> Public Sub ContentsToHeight()
            '*********************************************************
            'Get The Layer Name from a User input in a MsgBox
            'Get the length of the existing prefix to the elevation
            'Copy the contents to the InsertionPoint height
            '*********************************************************
            Dim aLayer As String = InputBox("Enter AutoCAD Layer:")
            Dim aLayerR As String
            Dim aSub As Object
            Dim aText As AcadText
            Dim aPt As AcadPoint
            Dim aRL As Double
            Dim aString As String = InputBox("Enter existing prefix length:")
            ' A non-numeric prefix length ends the command before any entity is read.
            If Not IsNumeric(aString) Then Exit Sub
            Dim aString2 As Integer = CInt(aString)
            Dim z As Integer, aInsertion As Object
            '*********************************************************
            For z = 0 To ThisDrawing.ModelSpace.Count - 1
                aSub = ThisDrawing.ModelSpace.Item(z)
                ' ObjectName "AcDbText" selects single-line text only. Other entities, including
                ' multiline text, are skipped.
                aLayerR = aSub.ObjectName
                If aLayerR = "AcDbText" Then
                    aText = aSub
                    If aText.Layer = aLayer Then
                        'Get the position
                        Try
                            ' Mid is 1-based and starts at the entered number. With text "RL
                            ' 45.20" and a length of 3, Mid gives " 45.20", which converts to
                            ' 45.2. Text that does not convert is skipped by the empty Catch.
                            aRL = CDbl(Mid(aText.TextString, aString2, Len(aText.TextString)))
                            aInsertion = aText.InsertionPoint
                            ' Index 2 is the Z of the insertion point array. X and Y stay as the
                            ' text's position.
                            aInsertion(2) = aRL
                            aPt = ThisDrawing.ModelSpace.AddPoint(aInsertion)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
        End Sub


        ''' <summary>
        ''' Checks the licence, runs the loading chain, then shows the outputs form modeless. Errors
        ''' after the licence check end the command silently.
        ''' </summary>
        <CommandMethod("BayOutputs")>
        Public Sub BayOutputs()
            If CheckLic() = False Then Exit Sub
            Try
                Call Set_Paths_Registry() 'Ensures that the .dll knows where the Seettings Path is located.
                Call Open_Global_Settings()
                Call Open_Settings_File() 'Load all the settings from the settings file of the specific drawing.
                Call Save_Settings_File() 'If no settings file is found for the drawing or the directory does nopt exist it creates them.
                Call Open_Label_Styles()  'Global Setttings
                Call Open_Table_Styles()  'Global Settings
                Call Open_Bay_Arrow_Styles() 'Global Settings
                Call Open_Settings_File()

                Call Check_NS() 'Check if the Natural Surface exists so it can be re-used - i.e. for defineing the Levelling Grid.
                If Forms_Definition.frm_Outputs.IsDisposed = True Then Forms_Definition.frm_Outputs = New Outputs
                If Forms_Definition.frm_Grade_Feature_Line.IsDisposed = True Then Forms_Definition.frm_Grade_Feature_Line = New Grade_Feature_Line

                Try
                    Call Forms_Definition.frm_Outputs.Open_Outputs_Form()
                Catch ex As Exception
                End Try
                Call Forms_Definition.frm_Outputs.Load_Output_Form()
                ' Modeless display returns immediately, leaving the outputs form open while
                ' drawing work continues.
                Application.ShowModelessDialog(Forms_Definition.frm_Outputs)
                '****************************************************************************************************
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Nothing runs on load. Each command does its own setup when invoked.
        ''' </summary>
        Public Sub Initialize() Implements Autodesk.AutoCAD.Runtime.IExtensionApplication.Initialize

        End Sub

        ''' <summary>
        ''' Runs when the add-in unloads. It drops the references the forms hold to the AECC
        ''' application and documents, then closes each form.
        ''' </summary>
        Public Sub Terminate() Implements Autodesk.AutoCAD.Runtime.IExtensionApplication.Terminate
            Forms_Definition.frm_Create_Edit_Bay.g_oCivilApp = Nothing
            Forms_Definition.frm_Create_Edit_Bay.g_oDocument = Nothing
            '********************************************************************************************************************************************************************
            Forms_Definition.frm_Grade_Feature_Line.g_oDocument = Nothing
            '********************************************************************************************************************************************************************

            Try
                ' Each Close sits in its own Try, so a form that is already disposed or fails to
                ' close does not stop the remaining forms from closing.
                Forms_Definition.frm_Colour_Picker.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Create_Edit_Bay.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Settings.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Outputs.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Grade_Feature_Line.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Convert_Parcel_To_Bay.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Bay_Selection.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Create_Final_Surface.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Select_Object.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Batch_Report.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Delete_Bays.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Define_NS.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_BestFit_Report.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_VolTri.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_FlowRate.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_NewEntry.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_OverrideEntry.Close()
            Catch ex As Exception
            End Try
            Try
                Forms_Definition.frm_Edit_Parcel_Entry.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Table_Preview.Close()
            Catch ex As Exception
            End Try

            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Help.Close()
            Catch ex As Exception
            End Try
            '********************************************************************************************************************************************************************

            Try
                Forms_Definition.frm_Events.Close()
            Catch ex As Exception
            End Try

        End Sub

        Private Sub callback_ObjectModified(ByVal sender As Object, ByVal e As ObjectEventArgs)


        End Sub
        Private Sub initEvents()



        End Sub
        ''' <summary>
        ''' Sets Settings_Path, then reports whether the licence is valid. Only when the licence is
        ''' invalid and not in evaluation mode is the licence form shown modally, with the status
        ''' re-checked afterwards.
        ''' </summary>
        Private Function CheckLic() As Boolean
            Set_Paths_Registry()
            If dormeliaForm.CheckLicStatus = False Then
                ' Network licence checks are suppressed while the dialog runs. The flags are reset
                ' only on the dialog path, after the status is read again.
                DORMELIA_Licence_Manager.SuppressNetworkLicCheck = True

                If dormeliaForm.evalmode = False Then
                    dormeliaForm.ShowDialog()
                    Dim retVal As Boolean = dormeliaForm.CheckLicStatus()
                    DORMELIA_Licence_Manager.SuppressNetworkLicCheckChangedServer = False
                    DORMELIA_Licence_Manager.SuppressNetworkLicCheck = False
                    Return retVal
                Else
                    ' In evaluation mode no dialog is shown, and the current status is returned
                    ' directly.
                    Return dormeliaForm.CheckLicStatus()
                End If
            Else
                ' A valid licence returns True straight away, without touching the suppression
                ' flags.
                Return True
            End If
        End Function

    End Class

End Module
