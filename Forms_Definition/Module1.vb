' Holds the shared state and file storage behind a set of AutoCAD commands for bay cut-and-fill
' work, together with the class that registers those commands. Settings live in two places:
' per-drawing calculation settings in a folder named after the drawing with an "-SL" suffix, and
' machine-wide colours, label, table and arrow styles and global settings in the folder held in
' Settings_Path. Each Save_ routine writes comma-separated fields with WriteLine, and its Open_
' partner reads them back with Input in the same order. Both use file number 1, so a pair must
' change together and no two of these routines can have files open at once. A command checks the
' licence, sets the paths, runs the Open_ routines to fill the module-level structures and forms,
' then shows a dialog. Terminate releases and closes the forms when the host unloads the add-in.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Interop

Public Module Module1

    ''' <summary>
    ''' The licence manager form is created once, when the module is first used, and CheckLic reuses
    ''' this one instance on every command, so its licence state carries over from one command to
    ''' the next.
    ''' </summary>
    Public dormeliaForm As New DORMELIA_Licence_Manager
    'Control_Variables
    Private FirstRun As Boolean = True
    Private EvalMode As Boolean = False

    ''' <summary>
    ''' Each read asks the document manager for the active document again and converts it to the COM
    ''' document object. Routines that read it several times therefore act on whichever drawing is
    ''' active at that moment, and with no active document the read raises an exception.
    ''' </summary>
    Private ReadOnly Property ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Dim adInt As Autodesk.AutoCAD.Interop.AcadDocument
            adInt = Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
            Return adInt
        End Get
    End Property

#Region "Structures"

    ''' <summary>
    ''' One attribute line of a bay arrow style. aDP is its only numeric member, so
    ''' Open_Bay_Arrow_Styles reads that field as an Integer and a non-numeric value in the file
    ''' makes Input fail.
    ''' </summary>
    Public Structure Attribute_Entry
        Public aAttribute As String
        Public aPrefix As String
        Public aValue As String
        Public aSuffix As String
        Public aDP As Integer
    End Structure

    Public Structure Alternate_Grade
        Public aName As String
        Public aGrades() As String

        ''' <summary>
        ''' ReDim replaces aGrades with a new 21-slot array (indexes 0 to 20) and drops any earlier
        ''' grades. Open_Global_Settings calls this before filling slots 0 to 18, so slots 19 and 20
        ''' stay Nothing after a load.
        ''' </summary>
        Public Sub aInit()
            ReDim aGrades(20)
        End Sub

    End Structure

    Public Structure Bay_Arrow_Style
        Public Bay_Arrow_Name As String
        Public aBlock As String
        Public aBlock2 As String
        Public aBlock3 As String
        Public aBlock4 As String
        Public Attribute_Entries() As Attribute_Entry
        ''' <summary>
        ''' Gives 51 attribute slots (0 to 50) and discards any previous entries. The style file
        ''' stores only slots 0 to 40, so slots 41 to 50 are empty after every load.
        ''' </summary>
        Public Sub Initialize()
            ReDim Attribute_Entries(50)
        End Sub
    End Structure

    ''' <summary>
    ''' Per-bay results. Save_Bay_Calc and Open_Bay_Calc store 21 of these fields, always through
    ''' Bays(1); Import_Export, the two trigger areas, Bay_Width, Center_X, Center_Y and NoLabels
    ''' are not in that file and keep whatever they held.
    ''' </summary>
    Public Structure Bay
        Public Total_Points As Integer
        Public Design_Surface As String
        Public Natural_Surface As String
        Public Max_Elevation As Double
        Public Min_Elevation As Double
        Public Total_HA As Double
        Public Total_ACRE As Double
        Public Total_SC As Double
        Public Total_SF As Double
        Public Total_TC As Double
        Public Total_RT As Double
        Public Total_NC As Double
        Public Total_STC As Double
        Public Total_TTC As Double
        Public Total_TTF As Double
        Public Total_Cut As Double
        Public Total_Fill As Double
        Public CutHA As Double
        Public Total_CutHA As Double
        Public Haulage_DIST As Double
        Public Import_Export As Double
        Public Cut_Trigger_Area As Double
        Public Fill_Trigger_Area As Double
        Public Bay_Width As Double
        Public aGrade As Double
        Public Center_X As Double
        Public Center_Y As Double
        Public NoLabels As String
    End Structure

    ''' <summary>
    ''' Every member, Width and DP included, is a String, so Save_Table_Styles and Open_Table_Styles
    ''' carry each value through the file as text, exactly as it was entered.
    ''' </summary>
    Public Structure Col_Entry
        Public Variable As String
        Public COL_Heading As String
        Public Width As String
        Public Suffix As String
        Public Prefix As String
        Public DP As String
        Public Extra_Row As String
    End Structure

    Public Structure Colours
        Public xRed As String
        Public xGreen As String
        Public xBlue As String
    End Structure

    ''' <summary>
    ''' Machine-wide options, written by Save_Global_Settings as one line of 58 values. The file
    ''' order differs from the order declared here: MaxMin_Factor comes before STR_1, and
    ''' MaxMin_Block2 to MaxMin_Block4 come after STR_8. When adding a field, follow the Save and
    ''' Open routines, not this list.
    ''' </summary>
    Public Structure LFORM_GLOBAL_SETTINGS
        Public ESR As Double
        Public GSR As Double
        Public GS As Double
        Public Min_Grade As Double
        Public Pick_Tolerance As Double
        Public VCS As Boolean
        Public Bay_Labels As Boolean
        Public Bay_Arrow As Boolean
        Public CF_Centroid As Boolean
        Public Bay_Elevations As Boolean
        Public BL_Style As String
        Public BA_Arrow As String
        Public BE_Style As String
        Public GMA As Double
        Public Design_Surface_Styles As String
        Public Volume_Surface_Styles As String
        Public Final_Surface_Styles As String
        Public R1_Min As Double
        Public R1_Max As Double
        Public R2_Min As Double
        Public R2_Max As Double
        Public Cut_Block As String
        Public Fill_Block As String
        Public Display_Grid As Boolean
        Public DG_Layer As String
        Public DG_Linetype As String
        Public Table_Layers As String
        Public Bay_Arrow_Layers As String
        Public Bay_Z_Layers As String
        Public Cut_Fill_Layers As String
        Public aBalanced As String
        Public Processing_Speed As String
        Public Extra_Labels As Boolean
        Public Decimal_Places As String
        Public ExtraLabel_Style As String
        Public Extra_Label_F1 As String
        Public Extra_Label_F2 As String
        Public aMaxMin_Labels As Boolean
        Public MaxMin_Block As String
        Public MaxMin_Block2 As String
        Public MaxMin_Block3 As String
        Public MaxMin_Block4 As String
        Public MaxMin_Factor As String
        Public STR_1 As String
        Public STR_2 As String
        Public STR_3 As String
        Public STR_4 As String
        Public STR_5 As String
        Public STR_6 As String
        Public STR_7 As String
        Public STR_8 As String
        Public aBayText As Boolean
        Public BText_Style As String
        Public BText_Height As String
        Public aExtra_Label_Pos As String
        Public Min_Layer As String
        Public Max_Layer As String
        Public BDY_Layer As String
    End Structure

    ''' <summary>
    ''' Per-drawing settings kept in Calc_Settings.dat. All 18 fields are written and read back by
    ''' position, in the order declared here.
    ''' </summary>
    Public Structure LFORM_SETTINGS
        Public CG_X As Double
        Public CG_Y As Double
        Public DGS_X As Double
        Public DGS_Y As Double
        Public DGR As Double
        Public DTR As Double
        Public CT As Double
        Public FT As Double
        Public ETD As Double
        Public DTD As Double
        Public CFC As Double
        Public CFF As Double
        Public CFT As Double
        Public FFT As Double
        Public CF_Ratio As Double
        Public CF_Buffer As Double
        Public X_Offset As Double
        Public Y_Offset As Double
    End Structure

    ''' <summary>
    ''' cR, cG and cB are Integers but are written through CShort, so a value outside -32768 to
    ''' 32767 raises an overflow while saving.
    ''' </summary>
    Public Structure Label_Entry
        Public v_Prefix As String
        Public v_Variable As String
        Public v_Suffix As String
        Public DP As String
        Public Condition As String
        Public Factor As String
        Public cR As Integer
        Public cG As Integer
        Public cB As Integer
        Public Display_Label As Boolean
        Public aLayer As String
    End Structure

    Public Structure Label_Style
        Public LS_Name As String
        Public Text_Style As String
        Public Text_Height As String
        Public LS_Layer As String
        Public Colour_Layer As Boolean
        Public Colour_1 As Colours 'Main Colour - Default (Red)
        Public Colour_2 As Colours 'Secondary Colour - Annotations
        Public Entry_NO As String
        Public Label_Entries() As Label_Entry
        ''' <summary>
        ''' Allocates 1001 entries (0 to 1000) and discards the old ones. Only entries 0 to 20 go to
        ''' and from Label_Styles.dat.
        ''' </summary>
        Public Sub Initialize()
            ReDim Label_Entries(1000)
        End Sub
    End Structure

    ''' <summary>
    ''' X and Y are Single and carry about seven significant digits. For example, 512345.67 lies
    ''' between 2^18 and 2^19, where the spacing of Single values is 0.03125, so it is stored as
    ''' 512345.65625. The elevations and volumes are Double.
    ''' </summary>
    Public Structure POINT
        Public X As Single
        Public Y As Single
        Public Design_Elevation As Double
        Public Natural_Elevation As Double
        Public Subgrade_Elevation As Double
        Public Standard_Cut_Volume As Double
        Public Standard_Fill_Volume As Double
        Public Topsoil_Reinst_Volume As Double
        Public Topsoil_Cut_Volume As Double
        Public Topsoil_inCUT_Volume As Double
        Public Topsoil_inFILL_Volume As Double
        Public Total_CUT_Volume As Double
        Public Total_FILL_Volume As Double
        Public Natural_Cut_Volume As Double
        Public Straight_Cut_Volume As Double
        Public Cut_Trigger As Boolean
        Public Fill_Trigger As Boolean
    End Structure

    Public Structure Table_Style
        Public Table_Name As String
        Public ACAD_Style As String
        Public Table_Title As String
        Public COL_Entries() As Col_Entry
        ''' <summary>
        ''' Gives 51 column slots (0 to 50) and discards old columns. The table style file stores
        ''' columns 0 to 40.
        ''' </summary>
        Public Sub Initialize()
            ReDim COL_Entries(50)
        End Sub
    End Structure
#End Region


    Public P As POINT 'Global POINT used in IF statement that sets global coordinates
    Public Calc_Settings As LFORM_SETTINGS
    Public Global_Settings As LFORM_GLOBAL_SETTINGS
    Public Colour_Settings_File As String
    Public Temp_Colour1 As Colours
    Public Temp_Colour2 As Colours
    Public Calculated_Point As POINT 'Point Variable gets used when creating points with volumes info
    Public Total_Output_Points As Integer 'Stores totalPoint variable
    Public Settings_Path As String
    ''' <summary>
    ''' Both point buffers hold 200,001 elements (indexes 0 to 200000). They are allocated when the
    ''' module initialises, whatever size the drawing is.
    ''' </summary>
    Public Temp_Bay_Points(200000) As POINT 'Array of Points to load the Polygon points
    Public Temp_Bay_Points_Balance(200000) As POINT 'Array of Point to load the Polygon (Used during Balance function)
#Region "Arrays"
    ''' <summary>
    ''' 51 slots. The calc-file routines in this module read and write only Bays(1).
    ''' </summary>
    Public Bays(50) As Bay
    ''' <summary>
    ''' 23 entries, matching the 0-to-22 loops in Save_Colours and Open_Colours.
    ''' </summary>
    Public Colour_Database(22) As Colours
    ''' <summary>
    ''' Each style array has 1001 slots, but the style files cover only indexes 0 to 122. Higher
    ''' slots are never loaded from disk or saved by this module.
    ''' </summary>
    Public LForm_Label_Styles(1000) As Label_Style
    Public LForm_Table_Styles(1000) As Table_Style
    Public LForm_Bay_Arrow_Styles(1000) As Bay_Arrow_Style
    ''' <summary>
    ''' 51 slots. Global_Settings.dat stores only indexes 0 to 45.
    ''' </summary>
    Public aAlternate_Grades(50) As Alternate_Grade
#End Region

    Public Function Check_License()

        Dim fso, s

        Dim ErrCode

        If ErrCode = False Then

        Else

            If Not fso("SITELEVELLER") Then

                Dim aMsg = "Site Leveller has not been authorised" + vbCrLf + vbCrLf + "Press Yes to authorise it now." & vbCrLf & vbCrLf & "The authorisation process links to the DORMELIA Software Authorisation" + vbCrLf + "website and will only take a few minutes." + vbCrLf + "Restart the program after you have installed the new licence file"
                If MsgBox(aMsg, vbYesNo, s) = vbYes Then


                Else
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Decides where the machine-wide settings files are read from and written to. The style and
    ''' global settings routines build their file names from Settings_Path, so this must run before
    ''' any of them.
    ''' </summary>
    Public Function Set_Paths_Registry()
        Dim MyShell
        MyShell = CreateObject("WScript.Shell")
        ' Settings_Path is filled only while it is empty. It becomes a fixed Settings folder under
        ' the machine-wide common application data folder, and later calls leave any value already
        ' set unchanged.
        If Settings_Path = "" Then
            Settings_Path = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DORMELIA", "Site Leveller", "Settings")
            If (System.IO.File.Exists(Settings_Path & System.IO.Path.DirectorySeparatorChar & "Colours.dat")) Then
            Else
                Settings_Path = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DORMELIA", "Site Leveller", "Settings")
                If (System.IO.File.Exists(Settings_Path & System.IO.Path.DirectorySeparatorChar & "Colours.dat")) Then
                Else
                End If
            End If
        End If
    End Function


    ''' <summary>
    ''' Writes Calc_Settings to Calc_Settings.dat in the drawing's "-SL" folder, creating the folder
    ''' if needed. Defaults are put into Calc_Settings first only when the file does not exist yet.
    ''' </summary>
    Public Function Save_Settings_File()
        ' With Resume Next, any failing statement is skipped and the next one runs. For example,
        ' MkDir raises an error when the folder already exists, and that error is simply passed
        ' over.
        On Error Resume Next

        Dim Path_Ex As Boolean
        Dim asFile As String
        Dim aReducedFileName1 As String

        On Error Resume Next

        ' Drops the last four characters of the drawing name, normally the extension. "Plan.dwg"
        ' gives "Plan", so the folder becomes "<drawing folder>\Plan-SL".
        aReducedFileName1 = Mid$(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)

        asFile = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & aReducedFileName1 & "-SL"

        ' Creates the per-drawing folder. On later runs the folder exists, MkDir raises an error,
        ' and Resume Next skips it.
        MkDir(ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & aReducedFileName1 & "-SL")
        'Check Calc_Settings File

        Path_Ex = Dir$(asFile & System.IO.Path.DirectorySeparatorChar & "Calc_Settings.dat") > ""
        ' Dir$ returns an empty string when no file matches, so Path_Ex is True only if
        ' Calc_Settings.dat exists. When it exists, the file is overwritten with whatever
        ' Calc_Settings holds now (all zeros if nothing was loaded), so callers run
        ' Open_Settings_File first.
        If Path_Ex = False Then
            Calc_Settings.CG_X = 10
            Calc_Settings.CG_Y = 10
            Calc_Settings.DGS_X = 10
            Calc_Settings.DGS_Y = 10
            Calc_Settings.DGR = 0
            Calc_Settings.DTR = 0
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

        'Calc_Settings Load End

        FileOpen(1, asFile & System.IO.Path.DirectorySeparatorChar & "Calc_Settings.dat", OpenMode.Output)

        ' Writes all 18 values on a single line. Their positions must match the 18 Input calls in
        ' Open_Settings_File.
        WriteLine(1, Calc_Settings.CG_X, Calc_Settings.CG_Y, Calc_Settings.DGS_X, Calc_Settings.DGS_Y,
                        Calc_Settings.DGR, Calc_Settings.DTR, Calc_Settings.CT, Calc_Settings.FT, Calc_Settings.ETD,
                        Calc_Settings.DTD, Calc_Settings.CFC, Calc_Settings.CFF, Calc_Settings.CFT, Calc_Settings.FFT, Calc_Settings.CF_Ratio,
                        Calc_Settings.CF_Buffer, Calc_Settings.X_Offset, Calc_Settings.Y_Offset)

        'Calc_Settings_File
        FileClose(1)

    End Function

    ''' <summary>
    ''' Returns the folder that holds the assembly file this code is running from.
    ''' </summary>
    Public Function GetLocation() As String
        Dim dllLocation As String = System.Reflection. _
                                    Assembly.GetExecutingAssembly().Location
        Dim dllLocationFolder As String = System.IO.Path. _
                                          GetDirectoryName(dllLocation)
        Return dllLocationFolder
    End Function

    ''' <summary>
    ''' Loads Calc_Settings from the drawing's Calc_Settings.dat and shows the raw text in the bay
    ''' editing form. If the file is missing, it creates the file with defaults instead.
    ''' </summary>
    Public Function Open_Settings_File()

        On Error Resume Next

        Dim Path_Ex As Boolean
        Dim asFile As String
        Dim aReducedFileName1 As String

        Dim DGSX As String
        Dim DGSY As String
        Dim GridRotation As String
        Dim CutTrigger As String
        Dim FillTrigger As String
        Dim Grid_Offset_X As String
        Dim Grid_Offset_Y As String
        Dim Grid_Rotation As String
        Dim Text_Rotation As String
        Dim Cut_Factor As String
        Dim Fill_Factor As String
        Dim CF_Ratio As String
        Dim CF_Buffer As String
        Dim aCFT As String
        Dim aFFT As String
        Dim aCF_Ratio As String
        Dim aCF_Buffer As String
        Dim aX_Offset As String
        Dim aY_Offset As String


        On Error Resume Next

        ' Derives the same "-SL" folder as Save_Settings_File, so both routines use the same
        ' Calc_Settings.dat.
        aReducedFileName1 = Mid$(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        asFile = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & aReducedFileName1 & "-SL"

        MkDir(ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & aReducedFileName1 & "-SL")
        'Check Calc_Settings File

        Path_Ex = Dir$(asFile & System.IO.Path.DirectorySeparatorChar & "Calc_Settings.dat") > ""


        If Path_Ex = True Then

            FileOpen(1, asFile & System.IO.Path.DirectorySeparatorChar & "Calc_Settings.dat", OpenMode.Input)
            ' Input reads one comma-separated field per call, so these 18 reads take apart the
            ' single line that Save_Settings_File wrote. The local names do not match the fields
            ' they fill (Cut_Factor goes to ETD, CF_Ratio to CFC, CF_Buffer to CFF); only position
            ' decides.
            Input(1, Grid_Offset_X)
            Input(1, Grid_Offset_Y)
            Input(1, DGSX)
            Input(1, DGSY)
            Input(1, Grid_Rotation)
            Input(1, Text_Rotation)
            Input(1, CutTrigger)
            Input(1, FillTrigger)
            Input(1, Cut_Factor)
            Input(1, Fill_Factor)
            Input(1, CF_Ratio)
            Input(1, CF_Buffer)
            Input(1, aCFT)
            Input(1, aFFT)
            Input(1, aCF_Ratio)
            Input(1, aCF_Buffer)
            Input(1, aX_Offset)
            Input(1, aY_Offset)
            FileClose(1)

            ' If a value is not numeric, CDbl raises, Resume Next skips that assignment, and the
            ' field keeps its previous value while the rest are still loaded.
            Calc_Settings.CG_X = CDbl(Grid_Offset_X)
            Calc_Settings.CG_Y = CDbl(Grid_Offset_Y)
            Calc_Settings.DGS_X = CDbl(DGSX)
            Calc_Settings.DGS_Y = CDbl(DGSY)
            Calc_Settings.DGR = CDbl(Grid_Rotation)
            Calc_Settings.DTR = CDbl(Text_Rotation)
            Calc_Settings.CT = CDbl(CutTrigger)
            Calc_Settings.FT = CDbl(FillTrigger)
            Calc_Settings.ETD = CDbl(Cut_Factor)
            Calc_Settings.DTD = CDbl(Fill_Factor)
            Calc_Settings.CFC = CDbl(CF_Ratio)
            Calc_Settings.CFF = CDbl(CF_Buffer)
            Calc_Settings.CFT = CDbl(aCFT)
            Calc_Settings.FFT = CDbl(aFFT)
            Calc_Settings.CF_Ratio = CDbl(aCF_Ratio)
            Calc_Settings.CF_Buffer = CDbl(aCF_Buffer)
            Calc_Settings.X_Offset = CDbl(aX_Offset)
            Calc_Settings.Y_Offset = CDbl(aY_Offset)

            ' The form receives the strings exactly as read, not the converted numbers, so "10.0"
            ' in the file is shown as "10.0".
            frm_Create_Edit_Bay.GS_X.Text = Grid_Offset_X
            frm_Create_Edit_Bay.GS_Y.Text = Grid_Offset_Y
            frm_Create_Edit_Bay.DGSX.Text = DGSX
            frm_Create_Edit_Bay.DGSY.Text = DGSY
            frm_Create_Edit_Bay.Grid_Rotation.Text = Grid_Rotation
            frm_Create_Edit_Bay.Text_Rotation.Text = Text_Rotation
            frm_Create_Edit_Bay.Cut_Trigger.Text = CutTrigger
            frm_Create_Edit_Bay.Fill_Trigger.Text = FillTrigger
            frm_Create_Edit_Bay.ED.Text = Cut_Factor
            frm_Create_Edit_Bay.DD.Text = Fill_Factor
            frm_Create_Edit_Bay.Cut_Factor.Text = CF_Ratio
            frm_Create_Edit_Bay.Fill_Factor.Text = CF_Buffer
            frm_Create_Edit_Bay.CFT.Text = aCFT
            frm_Create_Edit_Bay.FFT.Text = aFFT
            frm_Create_Edit_Bay.CF_Ratio.Text = aCF_Ratio
            frm_Create_Edit_Bay.CF_Buffer.Text = aCF_Buffer
            frm_Create_Edit_Bay.Label_X.Text = aX_Offset
            frm_Create_Edit_Bay.Label_Y.Text = aY_Offset

        Else
            ' Save_Settings_File finds no file and writes the defaults to Calc_Settings and to
            ' disk, but the form boxes are not filled on this call. The commands call
            ' Open_Settings_File again later, which fills them from the new file.
            Call Save_Settings_File()

        End If
    End Function

    ''' <summary>
    ''' Writes the 23 colours one per line as blue, green, red, the reverse of the declaration
    ''' order. Open_Colours reads them in the same reversed order. There is no error handler, so a
    ''' failure to open the file reaches the caller.
    ''' </summary>
    Public Function Save_Colours()
        Dim i As Integer
        Dim asFile, Setting_File As String

        asFile = Settings_Path
        Setting_File = asFile & System.IO.Path.DirectorySeparatorChar & "Colours.dat"
        FileOpen(1, Setting_File, OpenMode.Output)

        For i = 0 To 22
            WriteLine(1, Colour_Database(i).xBlue, Colour_Database(i).xGreen, Colour_Database(i).xRed)
        Next i

        FileClose(1)

    End Function

    ''' <summary>
    ''' Reads the 23 colour lines from Colours.dat in the folder given by Settings_Path, so
    ''' Set_Paths_Registry must have run first. A missing file raises to the caller.
    ''' </summary>
    Public Function Open_Colours()
        Dim i As Integer
        Dim asFile, Setting_File As String

        asFile = Settings_Path
        Setting_File = asFile & System.IO.Path.DirectorySeparatorChar & "Colours.dat"
        FileOpen(1, Setting_File, OpenMode.Input)
        For i = 0 To 22
            Input(1, Colour_Database(i).xBlue)
            Input(1, Colour_Database(i).xGreen)
            Input(1, Colour_Database(i).xRed)
        Next i
        FileClose(1)
    End Function

    ''' <summary>
    ''' Blocks until the colour picker closes, then returns the three box texts as strings without
    ''' checking them. The result holds whatever the boxes contain when the dialog closes.
    ''' </summary>
    Public Function Pick_Colour() As Colours
        Dim aCol As Colours
        ' A closed form is disposed and cannot be shown again, so a new instance is made. The same
        ' pattern is used for every form below.
        If frm_Colour_Picker.IsDisposed Then frm_Colour_Picker = New Colour_Picker()
        frm_Colour_Picker.Init()
        Call Application.ShowModalDialog(frm_Colour_Picker)
        aCol.xRed = frm_Colour_Picker.xR.Text
        aCol.xGreen = frm_Colour_Picker.xG.Text
        aCol.xBlue = frm_Colour_Picker.xB.Text
        Return (aCol)
    End Function

    ''' <summary>
    ''' Writes the first 123 label styles: their header fields, then 21 entries each.
    ''' Open_Label_Styles reads the same fields in the same order, so any field added here must be
    ''' added there at the same position.
    ''' </summary>
    Public Function Save_Label_Styles()
        Dim asFile, Setting_File As String
        Dim i, aC As Integer
        asFile = Settings_Path
        Setting_File = asFile & System.IO.Path.DirectorySeparatorChar & "Label_Styles.dat"
        Try
            FileOpen(1, Setting_File, OpenMode.Output)
            ' Only styles 0–122 of the 1001 slots are stored. Each style is one 12-value header
            ' line followed by 21 entry lines (0–20), so the file holds 123 × 22 = 2,706 lines.
            ' A style whose Label_Entries was never allocated is given empty entries first.
            For i = 0 To 122  'Label Styles
                WriteLine(1, LForm_Label_Styles(i).Colour_1.xBlue, LForm_Label_Styles(i).Colour_1.xGreen, LForm_Label_Styles(i).Colour_1.xRed, LForm_Label_Styles(i).Colour_2.xBlue,
                          LForm_Label_Styles(i).Colour_2.xGreen, LForm_Label_Styles(i).Colour_2.xRed, LForm_Label_Styles(i).Colour_Layer, LForm_Label_Styles(i).Entry_NO, LForm_Label_Styles(i).LS_Layer, LForm_Label_Styles(i).LS_Name, LForm_Label_Styles(i).Text_Height, LForm_Label_Styles(i).Text_Style)
                If LForm_Label_Styles(i).Label_Entries Is Nothing Then LForm_Label_Styles(i).Initialize()
                For aC = 0 To 20
                    ' The colour components go out as 16-bit values. An out-of-range value raises;
                    ' the Catch then closes the file, which keeps only the lines written so far,
                    ' and shows the message.
                    WriteLine(1, LForm_Label_Styles(i).Label_Entries(aC).Condition, LForm_Label_Styles(i).Label_Entries(aC).DP, LForm_Label_Styles(i).Label_Entries(aC).Factor, LForm_Label_Styles(i).Label_Entries(aC).v_Prefix, LForm_Label_Styles(i).Label_Entries(aC).v_Suffix, LForm_Label_Styles(i).Label_Entries(aC).v_Variable, LForm_Label_Styles(i).Label_Entries(aC).Display_Label, CShort(LForm_Label_Styles(i).Label_Entries(aC).cR), CShort(LForm_Label_Styles(i).Label_Entries(aC).cG), CShort(LForm_Label_Styles(i).Label_Entries(aC).cB), LForm_Label_Styles(i).Label_Entries(aC).aLayer)
                Next aC
            Next i
            FileClose(1)
        Catch aError As Exception
            FileClose(1)
            MsgBox(aError.Message)
        End Try

    End Function

    ''' <summary>
    ''' Fills LForm_Label_Styles 0 to 122 from Label_Styles.dat, with the header fields first and
    ''' then 21 entries per style.
    ''' </summary>
    Public Function Open_Label_Styles()
        Dim i As Integer
        Dim asFile, aSettings As String
        Dim aC As Integer
        asFile = Settings_Path
        aSettings = asFile & System.IO.Path.DirectorySeparatorChar & "Label_Styles.dat"

        Try
            FileOpen(1, aSettings, OpenMode.Input)
            For i = 0 To 122
                Input(1, LForm_Label_Styles(i).Colour_1.xBlue)
                Input(1, LForm_Label_Styles(i).Colour_1.xGreen)
                Input(1, LForm_Label_Styles(i).Colour_1.xRed)
                Input(1, LForm_Label_Styles(i).Colour_2.xBlue)
                Input(1, LForm_Label_Styles(i).Colour_2.xGreen)
                Input(1, LForm_Label_Styles(i).Colour_2.xRed)
                Input(1, LForm_Label_Styles(i).Colour_Layer)
                Input(1, LForm_Label_Styles(i).Entry_NO)
                Input(1, LForm_Label_Styles(i).LS_Layer)
                Input(1, LForm_Label_Styles(i).LS_Name)
                Input(1, LForm_Label_Styles(i).Text_Height)
                Input(1, LForm_Label_Styles(i).Text_Style)
                ' Called after the header and before the entries, so each loaded style gets a
                ' fresh entry array. Entries 21 to 1000 end up empty, and any earlier in-memory
                ' entries are lost.
                LForm_Label_Styles(i).Initialize()
                For aC = 0 To 20
                    Input(1, LForm_Label_Styles(i).Label_Entries(aC).Condition)
                    Input(1, LForm_Label_Styles(i).Label_Entries(aC).DP)
                    Input(1, LForm_Label_Styles(i).Label_Entries(aC).Factor)
                    Input(1, LForm_Label_Styles(i).Label_Entries(aC).v_Prefix)
                    Input(1, LForm_Label_Styles(i).Label_Entries(aC).v_Suffix)
                    Input(1, LForm_Label_Styles(i).Label_Entries(aC).v_Variable)
                    Input(1, LForm_Label_Styles(i).Label_Entries(aC).Display_Label)
                    Input(1, LForm_Label_Styles(i).Label_Entries(aC).cR)
                    Input(1, LForm_Label_Styles(i).Label_Entries(aC).cG)
                    Input(1, LForm_Label_Styles(i).Label_Entries(aC).cB)
                    Input(1, LForm_Label_Styles(i).Label_Entries(aC).aLayer)
                Next aC

            Next i
            FileClose(1)
        Catch aError As Exception
            ' Errors close the file and end the routine without a message. Styles read before the
            ' failure keep their new values, and later styles keep whatever they held.
            FileClose(1)


        End Try
    End Function

    ''' <summary>
    ''' Writes 123 styles, each as one header line plus 41 column lines: 123 × 42 = 5,166 lines.
    ''' Every style's COL_Entries must already be allocated, as Open_Table_Styles does, because this
    ''' routine does not create them.
    ''' </summary>
    Public Function Save_Table_Styles()
        Dim i, asCOL_COUNT As Integer
        Dim asFile, Setting_File As String
        asFile = Settings_Path
        Setting_File = asFile & System.IO.Path.DirectorySeparatorChar & "Table_Styles.dat"
        FileOpen(1, Setting_File, OpenMode.Output)
        For i = 0 To 122  'Table Styles
            WriteLine(1, LForm_Table_Styles(i).ACAD_Style, LForm_Table_Styles(i).Table_Name, LForm_Table_Styles(i).Table_Title)
            For asCOL_COUNT = 0 To 40
                WriteLine(1, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).Variable, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).COL_Heading, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).Width, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).Suffix, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).DP, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).Extra_Row, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).Prefix)
            Next asCOL_COUNT
        Next i
        FileClose(1)
    End Function

    ''' <summary>
    ''' Fills LForm_Table_Styles 0 to 122 from Table_Styles.dat, with three header fields and then
    ''' 41 columns per style.
    ''' </summary>
    Public Function Open_Table_Styles()
        Dim i, asCOL_COUNT As Integer
        Dim asFile, aTable_Settings As String

        asFile = Settings_Path
        aTable_Settings = asFile & System.IO.Path.DirectorySeparatorChar & "Table_Styles.dat"
        Try

            FileOpen(1, aTable_Settings, OpenMode.Input)

            For i = 0 To 122  'Table Styles
                Input(1, LForm_Table_Styles(i).ACAD_Style)
                Input(1, LForm_Table_Styles(i).Table_Name)
                Input(1, LForm_Table_Styles(i).Table_Title)
                ' Allocates a fresh column array after the header and before the columns are read,
                ' so any columns held in memory before the load are discarded.
                LForm_Table_Styles(i).Initialize()
                For asCOL_COUNT = 0 To 40
                    Input(1, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).Variable)
                    Input(1, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).COL_Heading)
                    Input(1, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).Width)
                    Input(1, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).Suffix)
                    Input(1, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).DP)
                    Input(1, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).Extra_Row)
                    Input(1, LForm_Table_Styles(i).COL_Entries(asCOL_COUNT).Prefix)
                Next asCOL_COUNT
            Next i
            FileClose(1)
        Catch aEx As Exception
            FileClose(1)
            ' Shows the error after closing the file. Styles read before the error keep their new
            ' values.
            MsgBox(aEx.Message)

        End Try
    End Function

    ''' <summary>
    ''' Writes 123 styles, each as one header line and 41 attribute lines: 5,166 lines in all. The
    ''' Attribute_Entries of every style must already be allocated, as Open_Bay_Arrow_Styles does.
    ''' </summary>
    Public Function Save_Bay_Arrow_Styles()
        Dim i, ac As Integer
        Dim asFile, Setting_File As String
        asFile = Settings_Path
        Setting_File = asFile & System.IO.Path.DirectorySeparatorChar & "Bay_Arrow_Styles.dat"
        FileOpen(1, Setting_File, OpenMode.Output)
        For i = 0 To 122  'Arrow Styles
            WriteLine(1, LForm_Bay_Arrow_Styles(i).Bay_Arrow_Name, LForm_Bay_Arrow_Styles(i).aBlock, LForm_Bay_Arrow_Styles(i).aBlock2, LForm_Bay_Arrow_Styles(i).aBlock3, LForm_Bay_Arrow_Styles(i).aBlock4)
            For ac = 0 To 40
                WriteLine(1, LForm_Bay_Arrow_Styles(i).Attribute_Entries(ac).aAttribute, LForm_Bay_Arrow_Styles(i).Attribute_Entries(ac).aPrefix, LForm_Bay_Arrow_Styles(i).Attribute_Entries(ac).aValue, LForm_Bay_Arrow_Styles(i).Attribute_Entries(ac).aSuffix, LForm_Bay_Arrow_Styles(i).Attribute_Entries(ac).aDP)
            Next ac
        Next i
        FileClose(1)
    End Function

    ''' <summary>
    ''' Has no handler of its own, so a missing or short file raises to the caller. In BayVolumes
    ''' that error reaches the outer Catch, which shows its message.
    ''' </summary>
    Public Function Open_Bay_Arrow_Styles()
        Dim i, ac As Integer
        Dim asFile, Setting_File As String
        asFile = Settings_Path
        Setting_File = asFile & System.IO.Path.DirectorySeparatorChar & "Bay_Arrow_Styles.dat"
        FileOpen(1, Setting_File, OpenMode.Input)
        For i = 0 To 122  'Arrow Styles
            Input(1, LForm_Bay_Arrow_Styles(i).Bay_Arrow_Name)
            Input(1, LForm_Bay_Arrow_Styles(i).aBlock)
            Input(1, LForm_Bay_Arrow_Styles(i).aBlock2)
            Input(1, LForm_Bay_Arrow_Styles(i).aBlock3)
            Input(1, LForm_Bay_Arrow_Styles(i).aBlock4)
            ' A fresh attribute array is made after the five header fields and before the 41
            ' attribute lines are read.
            LForm_Bay_Arrow_Styles(i).Initialize()
            For ac = 0 To 40
                Input(1, LForm_Bay_Arrow_Styles(i).Attribute_Entries(ac).aAttribute)
                Input(1, LForm_Bay_Arrow_Styles(i).Attribute_Entries(ac).aPrefix)
                Input(1, LForm_Bay_Arrow_Styles(i).Attribute_Entries(ac).aValue)
                Input(1, LForm_Bay_Arrow_Styles(i).Attribute_Entries(ac).aSuffix)
                Input(1, LForm_Bay_Arrow_Styles(i).Attribute_Entries(ac).aDP)
            Next ac
        Next i
        FileClose(1)
    End Function

    ''' <summary>
    ''' Writes one line of 58 global values, then 46 alternate grades, each as a name line followed
    ''' by 19 grade lines. That is 1 + 46 × 20 = 921 lines. The aGrades array of every grade from 0
    ''' to 45 must be allocated beforehand, as Open_Global_Settings does through aInit.
    ''' </summary>
    Public Function Save_Global_Settings()
        Dim aC, aD As Integer
        Dim asFile, aSetting_Path As String
        asFile = Settings_Path
        aSetting_Path = asFile & System.IO.Path.DirectorySeparatorChar & "Global_Settings.dat"
        FileOpen(1, aSetting_Path, OpenMode.Output)
        WriteLine(1, Global_Settings.ESR, Global_Settings.GSR, Global_Settings.GS, Global_Settings.Min_Grade, Global_Settings.Pick_Tolerance, Global_Settings.VCS,
                  Global_Settings.Bay_Labels, Global_Settings.Bay_Arrow, Global_Settings.CF_Centroid, Global_Settings.Bay_Elevations, Global_Settings.BL_Style,
                  Global_Settings.BA_Arrow, Global_Settings.BE_Style, Global_Settings.GMA, Global_Settings.Design_Surface_Styles, Global_Settings.Volume_Surface_Styles,
                  Global_Settings.Final_Surface_Styles, Global_Settings.R1_Min, Global_Settings.R1_Max, Global_Settings.R2_Min, Global_Settings.R2_Max, Global_Settings.Cut_Block,
                  Global_Settings.Fill_Block, Global_Settings.Display_Grid, Global_Settings.DG_Layer, Global_Settings.DG_Linetype, Global_Settings.Table_Layers, Global_Settings.Bay_Arrow_Layers,
                  Global_Settings.Bay_Z_Layers, Global_Settings.Cut_Fill_Layers, Global_Settings.aBalanced, Global_Settings.Processing_Speed, Global_Settings.Extra_Labels,
                  Global_Settings.Decimal_Places, Global_Settings.ExtraLabel_Style,
                  Global_Settings.Extra_Label_F1, Global_Settings.Extra_Label_F2, Global_Settings.aMaxMin_Labels, Global_Settings.MaxMin_Block, Global_Settings.MaxMin_Factor,
                  Global_Settings.STR_1, Global_Settings.STR_2, Global_Settings.STR_3, Global_Settings.STR_4, Global_Settings.STR_5, Global_Settings.STR_6, Global_Settings.STR_7, Global_Settings.STR_8,
                  Global_Settings.MaxMin_Block2, Global_Settings.MaxMin_Block3, Global_Settings.MaxMin_Block4, Global_Settings.aBayText, Global_Settings.BText_Style, Global_Settings.BText_Height, Global_Settings.aExtra_Label_Pos,
                  Global_Settings.Min_Layer, Global_Settings.Max_Layer, Global_Settings.BDY_Layer)
        For aC = 0 To 45
            WriteLine(1, aAlternate_Grades(aC).aName)
            For aD = 0 To 18
                Dim aGrade As String
                aGrade = aAlternate_Grades(aC).aGrades(aD)
                WriteLine(1, aGrade)
            Next aD
        Next aC

        FileClose(1)
    End Function

    ''' <summary>
    ''' Loads Global_Settings and the alternate grades, then checks each settings combo. A saved
    ''' choice that is not in the combo's list is replaced, the corrected values are copied back and
    ''' saved, and the user is offered drawing setup if anything had to be replaced.
    ''' </summary>
    Public Function Open_Global_Settings()
        Dim i, aC, aD As Integer
        Dim asFile, aSetting_Path As String
        Dim Name As String
        Dim Cut_Found As Boolean = False
        Dim aFound As Boolean
        Dim bFound As Boolean
        Dim aName As String
        Dim aGrade As String

        ' The lists below live on the settings form; once closed it is disposed, so a new one is made.
        If frm_Settings.IsDisposed Then frm_Settings = New Settings()
        ' Clears the item lists of the combos that are checked below. In this routine only
        ' aGrade_List is refilled.
        frm_Settings.BL_Style.Items.Clear() 'Label Style
        frm_Settings.BA_Arrow.Items.Clear() 'Bay Arrow
        frm_Settings.BE_Style.Items.Clear() 'Z Style
        frm_Settings.Design_Surface_Styles.Items.Clear() 'Surface Styles
        frm_Settings.Volume_Surface_Styles.Items.Clear() 'Surface Styles
        frm_Settings.Final_Surface_Styles.Items.Clear() 'Surface Styles
        frm_Settings.Cut_Block.Items.Clear() 'Cut Block
        frm_Settings.Fill_Block.Items.Clear() 'Fill Block
        frm_Settings.GD_Layer.Items.Clear() 'Grid
        frm_Settings.GD_Linetype.Items.Clear() 'Grid
        frm_Settings.Table_Layers.Items.Clear() 'Table Layers
        frm_Settings.Bay_Arrow_Layers.Items.Clear() 'Bay Arrow Layers
        frm_Settings.Bay_Z_Layers.Items.Clear() 'Bay_Z_Layers
        frm_Settings.Cut_Fill_Layers.Items.Clear() 'Cut_Fill_Layers
        asFile = Settings_Path
        aSetting_Path = asFile & System.IO.Path.DirectorySeparatorChar & "Global_Settings.dat"
        frm_Settings.aGrade_List.Items.Clear()
        frm_Settings.Alternate_Grades_List.Items.Clear()


        ' This reads in exactly the order of Save_Global_Settings. A missing or short file
        ' throws to the caller, after the Finally has closed file number 1.
        FileOpen(1, aSetting_Path, OpenMode.Input)
        Try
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
        Input(1, Global_Settings.Min_Layer)
        Input(1, Global_Settings.Max_Layer)
        Input(1, Global_Settings.BDY_Layer)

        ' An empty name is not added to the list, but its 19 grades are still read, so the file
        ' position stays in step for the next grade.
        For aC = 0 To 45
            Input(1, aAlternate_Grades(aC).aName)
            If aAlternate_Grades(aC).aName <> "" Then
                aName = aAlternate_Grades(aC).aName
                frm_Settings.aGrade_List.Items.Add(aAlternate_Grades(aC).aName)
            End If
            ' aInit runs before the grades are read, so stale slots from an earlier load do not
            ' survive.
            aAlternate_Grades(aC).aInit()
            For aD = 0 To 18
                Input(1, aGrade)
                aAlternate_Grades(aC).aGrades(aD) = aGrade
            Next aD
        Next aC
        aGrade = aAlternate_Grades(0).aGrades(0)


        Finally
            FileClose(1)
        End Try

        frm_Settings.aGrade_List.Text = frm_Settings.aGrade_List.Text

        ' Copies the grade shown on the settings form to the grade list on the outputs form.
        frm_Outputs.aGrade_List.Text = frm_Settings.aGrade_List.Text


        ' The checks below compare each combo's Text with whatever Items the combo holds after
        ' this call.
        frm_Settings.Init_Settings()
        bFound = False
        aFound = False

        'LABEL STYLES
        For i = 0 To frm_Settings.BL_Style.Items.Count - 1
            ' A match needs the Text to equal one item exactly.
            If frm_Settings.BL_Style.Text = frm_Settings.BL_Style.Items.Item(i) Then
                aFound = True
            End If
        Next i

        ' When the saved style is not in the list, the first item is used and Cut_Found is set. If
        ' the list is empty, Items.Item(0) raises, which leaves the routine before anything is
        ' saved or the prompt appears.
        If aFound = False Then
            Cut_Found = True
            frm_Settings.BL_Style.Text = frm_Settings.BL_Style.Items.Item(0)
        End If

        'Arrow_Styles
        aFound = False

        For i = 0 To frm_Settings.BA_Arrow.Items.Count - 1
            If frm_Settings.BA_Arrow.Text = frm_Settings.BA_Arrow.Items.Item(i) Then
                aFound = True
            End If
        Next i
        If aFound = False Then
            ' This Try applies only to the arrow style. An empty arrow list is tolerated here:
            ' Cut_Found is already True and the text is left as it was.
            Try
                Cut_Found = True
                frm_Settings.BA_Arrow.Text = frm_Settings.BA_Arrow.Items.Item(0)
            Catch ex As Exception
            End Try
        End If

        'Z Styles
        aFound = False

        For i = 0 To frm_Settings.BE_Style.Items.Count - 1
            If frm_Settings.BE_Style.Text = frm_Settings.BE_Style.Items.Item(i) Then
                aFound = True
            End If
        Next i
        If aFound = False Then
            Cut_Found = True
            frm_Settings.BE_Style.Text = frm_Settings.BE_Style.Items.Item(0)
        End If


        'Surfaces Design
        aFound = False

        For i = 0 To frm_Settings.Design_Surface_Styles.Items.Count - 1
            If frm_Settings.Design_Surface_Styles.Text = frm_Settings.Design_Surface_Styles.Items.Item(i) Then
                aFound = True
            End If
        Next i
        If aFound = False Then
            Cut_Found = True
            frm_Settings.Design_Surface_Styles.Text = frm_Settings.Design_Surface_Styles.Items.Item(0)
        End If

        'Surfaces Volumes
        aFound = False

        For i = 0 To frm_Settings.Volume_Surface_Styles.Items.Count - 1
            If frm_Settings.Volume_Surface_Styles.Text = frm_Settings.Volume_Surface_Styles.Items.Item(i) Then
                aFound = True
            End If
        Next i
        If aFound = False Then
            Cut_Found = True
            frm_Settings.Volume_Surface_Styles.Text = frm_Settings.Volume_Surface_Styles.Items.Item(0)
        End If


        'Surfaces Final
        aFound = False

        For i = 0 To frm_Settings.Final_Surface_Styles.Items.Count - 1
            If frm_Settings.Final_Surface_Styles.Text = frm_Settings.Final_Surface_Styles.Items.Item(i) Then
                aFound = True
            End If
        Next i
        If aFound = False Then
            Cut_Found = True
            frm_Settings.Final_Surface_Styles.Text = frm_Settings.Final_Surface_Styles.Items.Item(0)
        End If


        'Cut Block
        aFound = False
        For i = 0 To frm_Settings.Cut_Block.Items.Count - 1
            If frm_Settings.Cut_Block.Text = frm_Settings.Cut_Block.Items.Item(i) Then
                aFound = True
            End If
        Next i
        ' A missing cut block does not fall back to the first item. It becomes "Not Found" and the
        ' centroid option is switched off on both the form and in Global_Settings. Because the
        ' stored value is then "Not Found", later loads do not flag the same missing block again.
        If aFound = False And Global_Settings.Cut_Block <> "Not Found" Then
            Cut_Found = True
            frm_Settings.CF_Centroid.CheckState = CheckState.Unchecked
            Global_Settings.CF_Centroid = False
            frm_Settings.Cut_Block.Text = "Not Found"
            Global_Settings.Cut_Block = "Not Found"
        Else
        End If


        aFound = False
        'Fill Block
        For i = 0 To frm_Settings.Fill_Block.Items.Count - 1
            If frm_Settings.Fill_Block.Text = frm_Settings.Fill_Block.Items.Item(i) Then
                aFound = True
            End If
        Next i
        ' Handles the fill block in the same way as the cut block, so a missing block switches the
        ' centroid option off.
        If aFound = False And Global_Settings.Fill_Block <> "Not Found" Then
            Cut_Found = True
            frm_Settings.CF_Centroid.CheckState = CheckState.Unchecked
            Global_Settings.CF_Centroid = False
            frm_Settings.Fill_Block.Text = "Not Found"
            Global_Settings.Fill_Block = "Not Found"
        Else
        End If

        'Grid layers
        aFound = False
        For i = 0 To frm_Settings.GD_Layer.Items.Count - 1
            If frm_Settings.GD_Layer.Text = frm_Settings.GD_Layer.Items.Item(i) Then
                aFound = True
            End If
        Next i
        If aFound = False Then
            Cut_Found = True
            frm_Settings.GD_Layer.Text = frm_Settings.GD_Layer.Items.Item(0)
        End If


        'Grid Linetype
        aFound = False

        For i = 0 To frm_Settings.GD_Linetype.Items.Count - 1
            If frm_Settings.GD_Linetype.Text = frm_Settings.GD_Linetype.Items.Item(i) Then
                aFound = True
            End If
        Next i
        If aFound = False Then
            Cut_Found = True
            frm_Settings.GD_Linetype.Text = frm_Settings.GD_Linetype.Items.Item(0)
        End If

        'Table Layers
        aFound = False

        For i = 0 To frm_Settings.Table_Layers.Items.Count - 1
            If frm_Settings.Table_Layers.Text = frm_Settings.Table_Layers.Items.Item(i) Then
                aFound = True
            End If
        Next i
        If aFound = False Then
            Cut_Found = True
            frm_Settings.Table_Layers.Text = frm_Settings.Table_Layers.Items.Item(0)
        End If


        'Bay_Arrow_Layers
        aFound = False

        For i = 0 To frm_Settings.Bay_Arrow_Layers.Items.Count - 1
            If frm_Settings.Bay_Arrow_Layers.Text = frm_Settings.Bay_Arrow_Layers.Items.Item(i) Then
                aFound = True
            End If
        Next i
        If aFound = False Then
            Cut_Found = True
            frm_Settings.Bay_Arrow_Layers.Text = frm_Settings.Bay_Arrow_Layers.Items.Item(0)
        End If

        'Bay_Z_Layers
        aFound = False
        For i = 0 To frm_Settings.Bay_Z_Layers.Items.Count - 1
            If frm_Settings.Bay_Z_Layers.Text = frm_Settings.Bay_Z_Layers.Items.Item(i) Then
                aFound = True
            End If
        Next i
        If aFound = False Then
            Cut_Found = True
            frm_Settings.Bay_Z_Layers.Text = frm_Settings.Bay_Z_Layers.Items.Item(0)
        End If

        'Cut_Fill_Layers
        aFound = False

        For i = 0 To frm_Settings.Cut_Fill_Layers.Items.Count - 1
            If frm_Settings.Cut_Fill_Layers.Text = frm_Settings.Cut_Fill_Layers.Items.Item(i) Then
                aFound = True
            End If
        Next i
        If aFound = False Then
            Cut_Found = True
            frm_Settings.Cut_Fill_Layers.Text = frm_Settings.Cut_Fill_Layers.Items.Item(0)
        End If
        ' Copies the checked form values back into Global_Settings. CDbl raises on non-numeric
        ' text such as an empty box, which ends the routine before the save.
        Global_Settings.ESR = CDbl(frm_Settings.ESR.Text)
        Global_Settings.GSR = CDbl(frm_Settings.GSR.Text)
        Global_Settings.GS = CDbl(frm_Settings.GS.Text)
        Global_Settings.Min_Grade = CDbl(frm_Settings.Min_Grade.Text)
        Global_Settings.Pick_Tolerance = CDbl(frm_Settings.Pick_Tolerance.Text)
        ' CheckState converts to Boolean by its number: Unchecked (0) gives False, and both
        ' Checked (1) and Indeterminate (2) give True.
        Global_Settings.VCS = frm_Settings.VCS.CheckState
        Global_Settings.Bay_Labels = frm_Settings.Bay_Labels.CheckState
        Global_Settings.Bay_Arrow = frm_Settings.Bay_Arrow.CheckState
        Global_Settings.CF_Centroid = frm_Settings.CF_Centroid.CheckState
        Global_Settings.Bay_Elevations = frm_Settings.Bay_Elevations.CheckState
        Global_Settings.BL_Style = frm_Settings.BL_Style.Text
        Global_Settings.BA_Arrow = frm_Settings.BA_Arrow.Text
        Global_Settings.BE_Style = frm_Settings.BE_Style.Text
        Global_Settings.GMA = CDbl(frm_Settings.GMA.Text)
        Global_Settings.Design_Surface_Styles = frm_Settings.Design_Surface_Styles.Text
        Global_Settings.Volume_Surface_Styles = frm_Settings.Volume_Surface_Styles.Text
        Global_Settings.Final_Surface_Styles = frm_Settings.Final_Surface_Styles.Text
        Global_Settings.Cut_Block = frm_Settings.Cut_Block.Text
        Global_Settings.Fill_Block = frm_Settings.Fill_Block.Text
        Global_Settings.Display_Grid = frm_Settings.Display_Grid.CheckState
        Global_Settings.DG_Layer = frm_Settings.GD_Layer.Text
        Global_Settings.DG_Linetype = frm_Settings.GD_Linetype.Text
        Global_Settings.Table_Layers = frm_Settings.Table_Layers.Text
        Global_Settings.Bay_Arrow_Layers = frm_Settings.Bay_Arrow_Layers.Text
        Global_Settings.Bay_Z_Layers = frm_Settings.Bay_Z_Layers.Text
        Global_Settings.Cut_Fill_Layers = frm_Settings.Cut_Fill_Layers.Text

        ' Writes the corrected choices to Global_Settings.dat, so the fallbacks made above are
        ' kept on disk.
        Call Save_Global_Settings()

        ' The setup prompt appears at most once per call, however many of the checks fell back.
        If Cut_Found = True Then

            Name = MsgBox("It seems the current drawing hasn't been setup for use with Site Leveller. Would you like to run Site Leveller Drawing Setup?", vbYesNo)
            If Name = vbYes Then
                If frm_GettingSTarted.IsDisposed Then frm_GettingSTarted = New GettingStarted()
                Call Application.ShowModalDialog(frm_GettingSTarted)
            End If
        End If
    End Function

    ''' <summary>
    ''' Looks for a surface whose description starts with "N-", in any letter case. If there is
    ''' none, it tells the user and opens the form for defining one. Every exception is caught and
    ''' ignored.
    ''' </summary>
    Public Function Check_NS()
        Dim aI As Integer
        Dim [aS]
        Dim aFound As Boolean = False
        Dim aApp As Object
        Dim aDoc As Object
        Try
            Dim pApplication As Autodesk.AutoCAD.Interop.AcadApplication
            pApplication = ThisDrawing.Application() 'Action 1

            ' Gets the land application object through its registered name. A failure to create it
            ' usually raises rather than returning Nothing, and that error ends in the empty Catch
            ' below.
            aApp = pApplication.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")  'Action 2
            If aApp Is Nothing Then
                MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
                Exit Function
            End If

            aDoc = aApp.ActiveDocument

            Dim aDatabase As Object = aDoc.Database

            Dim eSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces = aDoc.Surfaces

            For aI = 0 To eSurfaces.Count - 1

                ' Takes the first two characters and upper-cases them: "n-Ground" gives "N-" and
                ' counts, while a one-character description such as "N" does not.
                [aS] = Mid(eSurfaces(aI).Description, 1, 2)

                [aS] = UCase([aS])

                If [aS] = "N-" Then
                    aFound = True
                End If

            Next
            If aFound = False Then
                MsgBox("A Natural Surface has not yet been defined, please define the Natural Surface.", vbInformation, "Site Leveller")
                If frm_Define_NS.IsDisposed Then frm_Define_NS = New Define_NS()
                Call frm_Define_NS.Init()
                ' The form is modeless, so Check_NS returns at once, and the commands that call it
                ' go on to open their own forms.
                Call Application.ShowModelessDialog(frm_Define_NS)

            Else


            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Saves the 21 stored fields of Bays(1) to a ".clc" file named after its design surface,
    ''' inside the drawing's "-SL" folder.
    ''' </summary>
    Public Function Save_Bay_Calc()
        Dim aName As String
        aName = Mid$(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Dim aPath As String = ThisDrawing.Path & "\" & aName & "-SL"
        ' A design surface "DS1" with drawing "Plan.dwg" gives "<drawing folder>\Plan-SL\DS1.clc".
        ' A surface name containing characters that file names cannot hold makes FileOpen fail.
        aPath = aPath & "\" & Bays(1).Design_Surface & ".clc"

        FileOpen(1, aPath, OpenMode.Output)
        WriteLine(1, Bays(1).Total_Points, Bays(1).Design_Surface, Bays(1).Natural_Surface, Bays(1).Max_Elevation, Bays(1).Min_Elevation, Bays(1).Total_HA, Bays(1).Total_ACRE, Bays(1).Total_SC, Bays(1).Total_SF, Bays(1).Total_TC, Bays(1).Total_RT, Bays(1).Total_NC, Bays(1).Total_STC, Bays(1).Total_TTC, Bays(1).Total_TTF, Bays(1).Total_Cut, Bays(1).Total_Fill, Bays(1).CutHA, Bays(1).Total_CutHA, Bays(1).Haulage_DIST, Bays(1).aGrade)
        FileClose(1)
    End Function

    ''' <summary>
    ''' Reads a ".clc" file written by Save_Bay_Calc back into Bays(1). Bay_Name must be the design
    ''' surface name that was used when saving.
    ''' </summary>
    Public Function Open_Bay_Calc(ByRef Bay_Name As String)

        Dim aName As String
        Dim aTP As Integer
        Dim aDS As String
        Dim aNS As String
        Dim aMaxE As Double
        Dim aMinE As Double
        Dim aHA As Double
        Dim aAC As Double
        Dim aSC As Double
        Dim aSF As Double
        Dim aTC As Double
        Dim aRT As Double
        Dim aNC As Double
        Dim aSTC As Double
        Dim aTTC As Double
        Dim aTTF As Double
        Dim aTCut As Double
        Dim aTFill As Double
        Dim aCTHA As Double
        Dim aTCTHA As Double
        Dim aHDist As Double
        Dim aG As Double

        aName = Mid$(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Dim aPath As String = ThisDrawing.Path & "\" & aName & "-SL"
        aPath = aPath & "\" & Bay_Name & ".clc"

        FileOpen(1, aPath, OpenMode.Input)
        ' Every value goes into a local first, and Bays(1) is changed only after all 21 reads
        ' succeed and the file is closed. A short file, or non-numeric text in a numeric field,
        ' therefore raises before Bays(1) is touched.
        Input(1, aTP)
        Input(1, aDS)
        Input(1, aNS)
        Input(1, aMaxE)
        Input(1, aMinE)
        Input(1, aHA)
        Input(1, aAC)
        Input(1, aSC)
        Input(1, aSF)
        Input(1, aTC)
        Input(1, aRT)
        Input(1, aNC)
        Input(1, aSTC)
        Input(1, aTTC)
        Input(1, aTTF)
        Input(1, aTCut)
        Input(1, aTFill)
        Input(1, aCTHA)
        Input(1, aTCTHA)
        Input(1, aHDist)
        Input(1, aG)

        FileClose(1)

        Bays(1).Total_Points = aTP
        Bays(1).Design_Surface = aDS
        Bays(1).Natural_Surface = aNS
        Bays(1).Max_Elevation = aMaxE
        Bays(1).Min_Elevation = aMinE
        Bays(1).Total_HA = aHA
        Bays(1).Total_ACRE = aAC
        Bays(1).Total_SC = aSC
        Bays(1).Total_SF = aSF
        Bays(1).Total_TC = aTC
        Bays(1).Total_RT = aRT
        Bays(1).Total_NC = aNC
        Bays(1).Total_STC = aSTC
        Bays(1).Total_TTC = aTTC
        Bays(1).Total_TTF = aTTF
        Bays(1).Total_Cut = aTCut
        Bays(1).Total_Fill = aTFill
        Bays(1).CutHA = aCTHA
        Bays(1).Total_CutHA = aTCTHA
        Bays(1).Haulage_DIST = aHDist
        Bays(1).aGrade = aG

    End Function

    ''' <summary>
    ''' Holds the commands that AutoCAD registers through the CommandMethod attributes. It also
    ''' implements the add-in load and unload hooks, which AutoCAD calls once each.
    ''' </summary>
    Public Class SL_Commands

        Implements Autodesk.AutoCAD.Runtime.IExtensionApplication

        Dim db As Database
        Dim DocMan As DocumentCollection
        Dim doc As Document

        ''' <summary>
        ''' Loads all settings for the current drawing and opens the bay selection form without
        ''' blocking. Any exception that is not caught inside is shown as a message.
        ''' </summary>
        <Autodesk.AutoCAD.Runtime.CommandMethod("BayVolumes")>
        Public Sub BayVolumes()
            'Modeless Version
            Try
                If CheckLic() = True Then

                    ' The per-drawing file is opened, saved and opened again. The first open
                    ' creates the file with defaults if it is missing, and the second fills the
                    ' form from it. The style and global loads need Settings_Path, which CheckLic
                    ' has already set.
                    Call Open_Settings_File()
                    Call Save_Settings_File()
                    Call Set_Paths_Registry()
                    Call Open_Label_Styles()
                    Call Open_Table_Styles()
                    Call Open_Bay_Arrow_Styles()
                    Call Open_Settings_File()
                    Call Open_Global_Settings()
                    ' Errors from opening the outputs form are ignored, so Load_Output_Form and
                    ' the steps after it still run.
                    Try
                        Call frm_Outputs.Open_Outputs_Form()
                    Catch ex As Exception

                    End Try
                    Call frm_Outputs.Load_Output_Form()
                    Call Check_NS()
                    If frm_Bay_Selection.IsDisposed Then frm_Bay_Selection = New Bay_Selection()
                    Call frm_Bay_Selection.Init_Bay_Selection()
                    Call Application.ShowModelessDialog(frm_Bay_Selection)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End Sub

        ''' <summary>
        ''' Loads only the per-drawing calculation settings, then shows the settings form without
        ''' blocking. The global settings and styles are not reloaded by this command.
        ''' </summary>
        <Autodesk.AutoCAD.Runtime.CommandMethod("BaySettings")>
        Public Sub BaySettings()
            Try
                If CheckLic() = True Then
                    Call Open_Settings_File()
                    Call Save_Settings_File()
                    Call Set_Paths_Registry()
                    If frm_Settings.IsDisposed Then frm_Settings = New Settings()
                    Call Application.ShowModelessDialog(frm_Settings)
                Else
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End Sub

        <Autodesk.AutoCAD.Runtime.CommandMethod("View3D")>
        Public Sub View3D()


        End Sub

        ''' <summary>
        ''' Runs the same load sequence as BayVolumes, except for Open_Outputs_Form. It then shows
        ''' the parcel conversion form without blocking. Any exception ends the command with no
        ''' message.
        ''' </summary>
        <Autodesk.AutoCAD.Runtime.CommandMethod("BayParcelOffset")>
        Public Sub BayParcelOffset()
            Try
                If CheckLic() = True Then

                    Call Open_Settings_File()
                    Call Save_Settings_File()
                    Call Set_Paths_Registry()
                    Call Open_Label_Styles()
                    Call Open_Table_Styles()
                    Call Open_Bay_Arrow_Styles()
                    Call Open_Settings_File()
                    Call Open_Global_Settings()
                    Call frm_Outputs.Load_Output_Form()
                    Call Check_NS()
                    If frm_Convert_Parcel_To_Bay.IsDisposed Then frm_Convert_Parcel_To_Bay = New Convert_Parcel_To_Bay()
                    If frm_Grade_Feature_Line.IsDisposed Then frm_Grade_Feature_Line = New Grade_Feature_Line()
                    Call frm_Convert_Parcel_To_Bay.Init()
                    Call Application.ShowModelessDialog(frm_Convert_Parcel_To_Bay)
                End If
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Loads every setting, with the global settings first here and the per-drawing file after,
        ''' then applies labels and bay arrows directly without showing a form. Errors end the
        ''' command silently.
        ''' </summary>
        <Autodesk.AutoCAD.Runtime.CommandMethod("OutputLabels")>
        Public Sub Output_Labels()
            Try
                Call Set_Paths_Registry()
                Call Open_Global_Settings()
                Call Open_Settings_File()
                Call Save_Settings_File()
                Call Open_Label_Styles()
                Call Open_Table_Styles()
                Call Open_Bay_Arrow_Styles()
                Call Open_Settings_File()
                Call Check_NS()
                If frm_Outputs.IsDisposed Then frm_Outputs = New Outputs()
                If frm_Grade_Feature_Line.IsDisposed Then frm_Grade_Feature_Line = New Grade_Feature_Line()
                Try
                    Call frm_Outputs.Open_Outputs_Form()
                Catch ex As Exception

                End Try
                Call frm_Outputs.Load_Output_Form()
                Call frm_Outputs.Apply_Labels()
                Call frm_Outputs.Apply_Bay_Arrows()

            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Shows the setup form modally, so the command waits until the user closes it.
        ''' </summary>
        <Autodesk.AutoCAD.Runtime.CommandMethod("SITELEVELLERSTARTED")>
        Public Sub SLGettingSTarted()
            If frm_GettingSTarted.IsDisposed Then frm_GettingSTarted = New GettingStarted()
            Call Application.ShowModalDialog(frm_GettingSTarted)
        End Sub

        <Autodesk.AutoCAD.Runtime.CommandMethod("SITELEVELLERHELP")>
        Public Sub SLHelp()
            If frm_Help.IsDisposed Then frm_Help = New Help()
            Call frm_Help.WebBrowser1.Navigate("http://www.support.example/site-leveller-help")
            Call Application.ShowModelessDialog(frm_Help)
        End Sub

        <Autodesk.AutoCAD.Runtime.CommandMethod("SITELEVELLEROPENTUTORIALS")>
        Public Sub aTutorial()
            Dim MyShell
            MyShell = CreateObject("WScript.Shell")

            Dim Settings As String
            Dim asFile As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DORMELIA", "Site Leveller", "Settings")

            If (System.IO.File.Exists(asFile & System.IO.Path.DirectorySeparatorChar & "Colours.dat")) Then
                Settings = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DORMELIA", "Site Leveller", "Tutorial Files")
            Else
                Settings = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DORMELIA", "Site Leveller", "Tutorial Files")

            End If
            ' The folder path is wrapped in quotes so that spaces in it reach the viewer as one
            ' argument.
            Call System.Diagnostics.Process.Start("xdg-open", """" & Settings & """")
        End Sub

        <Autodesk.AutoCAD.Runtime.CommandMethod("SITELEVELLERVERSIONDETAILS")>
        Public Sub aVersion()

        End Sub

        <Autodesk.AutoCAD.Runtime.CommandMethod("ContentsToHeight")>
        Public Sub ContentsToHeight()

            Dim asLayer As String
            Dim apText As Autodesk.AutoCAD.Interop.Common.AcadText

            'get layername
            asLayer = InputBox("Enter AutoCAD Layer:")
            Dim object_name As String
            Dim Prefix As Integer
            Dim P As Object
            Dim aOb As Object
            Dim Level As Double


            'get current prefix length
            Dim aPrefix As String = InputBox("Enter existing prefix length:")

            ' Stops the command when the answer is not numeric. IsNumeric accepts "2.5", and CInt
            ' then rounds it to even, giving 2.
            If Not IsNumeric(aPrefix) Then Exit Sub
            Prefix = CInt(aPrefix)

            Dim Obj As Integer
            ' The Count is read once, before the loop starts, so points added during the loop lie
            ' beyond its bound and are not visited.
            For Obj = 0 To Module1.ThisDrawing.ModelSpace.Count - 1
                aOb = Module1.ThisDrawing.ModelSpace.Item(Obj)
                object_name = aOb.ObjectName
                ' Only single-line text objects are handled; multiline text has a different object
                ' name and is passed over.
                If object_name = "AcDbText" Then
                    apText = aOb
                    ' The layer name must match the typed answer exactly. If the input box is
                    ' cancelled, the answer is empty and no text is processed.
                    If apText.Layer = asLayer Then
                        Try
                            ' Mid starts at character Prefix, so Prefix - 1 characters are
                            ' dropped. "RL12.50" with 3 gives "12.50", which is 12.5. A Prefix of
                            ' 0 or less, or a remainder that is not a number, raises and that text
                            ' is skipped.
                            Level = CDbl(Mid(apText.TextString, Prefix, Len(apText.TextString)))
                            P = apText.InsertionPoint
                            ' Only Z is replaced. Text inserted at (100, 200, 0) with a level of
                            ' 12.5 gives a point at (100, 200, 12.5).
                            P(2) = Level
                            Module1.ThisDrawing.ModelSpace.AddPoint(P)

                        Catch

                        End Try
                    End If

                End If
            Next

        End Sub

        ''' <summary>
        ''' Checks the licence, loads all settings, then shows the outputs form without blocking.
        ''' Errors raised while loading are ignored with no message, and the form is not shown.
        ''' </summary>
        <Autodesk.AutoCAD.Runtime.CommandMethod("BayOutputs")>
        Public Sub BayOutputs()
            'Modeless Version
            If CheckLic() = True Then

                Try

                    Call Set_Paths_Registry()
                    Call Open_Global_Settings()
                    Call Open_Settings_File()

                    Call Save_Settings_File()
                    Call Open_Label_Styles()
                    Call Open_Table_Styles()
                    Call Open_Bay_Arrow_Styles()
                    Call Open_Settings_File()
                    Call Check_NS()
                    If frm_Outputs.IsDisposed Then frm_Outputs = New Outputs()
                    If frm_Grade_Feature_Line.IsDisposed Then frm_Grade_Feature_Line = New Grade_Feature_Line()
                    Try
                        Call frm_Outputs.Open_Outputs_Form()
                    Catch ex As Exception

                    End Try
                    Call frm_Outputs.Load_Output_Form()
                    Call Application.ShowModelessDialog(frm_Outputs)
                Catch ex As Exception
                End Try

            End If


        End Sub

        ''' <summary>
        ''' Nothing is set up when the add-in loads. The commands create their forms when they first
        ''' need them.
        ''' </summary>
        Public Sub Initialize() Implements Autodesk.AutoCAD.Runtime.IExtensionApplication.Initialize

        End Sub

        ''' <summary>
        ''' Runs when the add-in unloads. It releases the stored application and document
        ''' references, then closes each form.
        ''' </summary>
        Public Sub Terminate() Implements Autodesk.AutoCAD.Runtime.IExtensionApplication.Terminate
            ' Clears the object references held on the forms before those forms are closed.
            frm_Create_Edit_Bay.g_oCivilApp = Nothing
            frm_Create_Edit_Bay.g_oDocument = Nothing
            frm_Grade_Feature_Line.g_oDocument = Nothing
            ' Each Close sits in its own Try, so an exception from one form does not stop the rest
            ' from closing.
            Try
                Call frm_Colour_Picker.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_Create_Edit_Bay.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_Settings.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_Outputs.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_Grade_Feature_Line.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_Convert_Parcel_To_Bay.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_Bay_Selection.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_Create_Final_Surface.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_Select_Object.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_Batch_Report.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_Delete_Bays.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_Define_NS.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_BestFit_Report.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_VolTri.Close()
            Catch ex As Exception

            End Try

            Try
                Call frm_FlowRate.Close()
            Catch ex As Exception

            End Try
            Try
                Call frm_NewEntry.Close()
            Catch ex As Exception

            End Try

            Try
                Call frm_OverrideEntry.Close()
            Catch ex As Exception

            End Try

            Try
                Call frm_Edit_Parcel_Entry.Close()
            Catch ex As Exception

            End Try

            Try
                Call frm_Table_Preview.Close()
            Catch ex As Exception

            End Try

            Try
                Call frm_Help.Close()
            Catch ex As Exception

            End Try

            Try
                Call frm_Events.Close()
            Catch ex As Exception

            End Try

        End Sub

        Private Sub callback_ObjectModified(sender As Object, e As ObjectEventArgs)

        End Sub

        Private Sub initEvents()
        End Sub

        ''' <summary>
        ''' Sets the paths, then returns True at once when the licence status is valid. Otherwise,
        ''' outside evaluation mode, it shows the licence dialog and returns the status checked
        ''' again afterwards. In evaluation mode it returns the status without showing the dialog.
        ''' </summary>
        Private Function CheckLic() As Boolean
            Call Set_Paths_Registry()

            If dormeliaForm.CheckLicStatus() = False Then

                ' These shared flags are set on the type, not on the instance, before the dialog
                ' opens, and both are reset once it closes.
                DORMELIA_Licence_Manager.SuppressNetworkLicCheck = True

                If dormeliaForm.evalmode = False Then

                    ' ShowDialog blocks until the dialog closes. The status is checked again
                    ' afterwards, so a licence installed through the dialog takes effect in this
                    ' same command.
                    Call dormeliaForm.ShowDialog()

                    CheckLic = dormeliaForm.CheckLicStatus()

                    DORMELIA_Licence_Manager.SuppressNetworkLicCheckChangedServer = False
                    DORMELIA_Licence_Manager.SuppressNetworkLicCheck = False

                Else

                    Return dormeliaForm.CheckLicStatus()

                End If

            Else
                Return True
            End If

        End Function

    End Class

End Module
