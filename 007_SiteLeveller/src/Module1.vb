' Holds the add-in's shared state for AutoCAD Civil 3D site grading, the routines that save and
' load it, and the commands that start each tool. Module-level structures and arrays carry
' per-drawing calculation settings, global settings, label, table and bay-arrow styles, alternate
' grades, colours and bay totals, and forms read and write these globals directly. Each loader
' reads a comma-separated text file through VB file number 1 with Input, and each saver writes the
' same values in the same order with WriteLine, so a field list changed on one side must change on
' the other. Global, colour and style files live under Settings_Path, which Set_Paths_Registry
' chooses. Calculation settings and bay totals live in a folder beside the drawing, named after it
' with "-SL". The nested SL_Commands class runs CheckLic, then the loaders in a fixed order, then
' shows the right form.
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.IO
Imports System.Management
Imports System.Object
Imports System.Management.Instrumentation
Imports System.Environment
Imports System.Web
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.Civil.ApplicationServices
Imports Autodesk.Civil.DatabaseServices
Imports Autodesk.AutoCAD.Windows
Imports Autodesk.AutoCAD
Imports System.Reflection.Assembly
Imports System.Reflection
Imports Autodesk.AutoCAD.UserCoordinateSystemPromptOptions
Imports System.Reflection.ConstructorInfo
Imports Infralution.Licensing
Imports System.Security.Permissions

''' <summary>
''' As a VB module, every Public member here is shared across the whole project and reachable
''' without qualification, so forms and commands pass data through these fields rather than through
''' parameters. Every file routine below opens VB file number 1, so no two of them may have a file
''' open at the same time.
''' </summary>
Module Module1

    ''' <summary>
    ''' Per-drawing calculation settings, saved as 18 values in Calc_Settings.dat in the drawing's
    ''' "-SL" folder. The field order here matches the write order in Save_Settings_File and the
    ''' read order in Open_Settings_File. Open_Settings_File also copies each value into a matching
    ''' text box on frm_Create_Edit_Bay.
    ''' </summary>
    Public Structure LFORM_SETTINGS
        ''' <summary>
        ''' Defaults to 10.0 when the drawing has no saved file and is shown in the GS_X box. CG_Y,
        ''' DGS_X and DGS_Y share that default.
        ''' </summary>
        Dim CG_X As Double
        Dim CG_Y As Double
        Dim DGS_X As Double
        Dim DGS_Y As Double
        ''' <summary>
        ''' DGR and DTR default to 0 and map to the Grid_Rotation and Text_Rotation boxes.
        ''' </summary>
        Dim DGR As Double
        Dim DTR As Double
        ''' <summary>
        ''' Defaults to -0.07 and maps to the Cut_Trigger box. FT defaults to 0.1 and maps to the
        ''' Fill_Trigger box.
        ''' </summary>
        Dim CT As Double
        Dim FT As Double
        ''' <summary>
        ''' ETD and DTD both default to 0.07 and map to the ED and DD boxes.
        ''' </summary>
        Dim ETD As Double
        Dim DTD As Double
        ''' <summary>
        ''' CFC, CFF, CFT and FFT all default to 1.
        ''' </summary>
        Dim CFC As Double
        Dim CFF As Double
        Dim CFT As Double
        Dim FFT As Double
        ''' <summary>
        ''' Defaults to 1.3. CF_Buffer defaults to 0.05.
        ''' </summary>
        Dim CF_Ratio As Double
        Dim CF_Buffer As Double
        ''' <summary>
        ''' X_Offset and Y_Offset default to 0 and map to the Label_X and Label_Y boxes.
        ''' </summary>
        Dim X_Offset As Double
        Dim Y_Offset As Double
    End Structure
    ''' <summary>
    ''' The single shared instance. Open_Settings_File overwrites it from disk and
    ''' Save_Settings_File writes it back, so an edit made in memory lasts beyond the session only
    ''' once a save runs.
    ''' </summary>
    Public Calc_Settings As LFORM_SETTINGS
    ''' <summary>
    ''' Global settings, saved as one 58-value record at the head of Global_Settings.dat. The file
    ''' order is not the declaration order: MaxMin_Factor and STR_1 to STR_8 sit between
    ''' MaxMin_Block and MaxMin_Block2. So the WriteLine list in Save_Global_Settings and the Input
    ''' sequence in Open_Global_Settings must be kept in step with each other, not with this
    ''' structure.
    ''' </summary>
    Public Structure LFORM_GLOBAL_SETTINGS
        Dim ESR As Double
        Dim GSR As Double
        Dim GS As Double
        Dim Min_Grade As Double
        Dim Pick_Tolerance As Double
        ''' <summary>
        ''' WriteLine writes Booleans as #TRUE# or #FALSE# and Input parses them back. After a load,
        ''' Open_Global_Settings resets VCS and the other check-box fields from the check states on
        ''' frm_Settings.
        ''' </summary>
        Dim VCS As Boolean
        Dim Bay_Labels As Boolean
        Dim Bay_Arrow As Boolean
        Dim CF_Centroid As Boolean
        Dim Bay_Elevations As Boolean
        ''' <summary>
        ''' After a load, BL_Style, BA_Arrow and BE_Style are checked against the items of the
        ''' matching frm_Settings combo box and replaced when not found. The same holds for the
        ''' surface-style, block, layer and linetype names below.
        ''' </summary>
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
        ''' <summary>
        ''' Cut_Block and Fill_Block use the literal "Not Found" as a marker. Once that marker is
        ''' stored, Open_Global_Settings no longer treats a missing block as a reason to prompt for
        ''' drawing setup.
        ''' </summary>
        Dim Cut_Block As String
        Dim Fill_Block As String
        Dim Display_Grid As Boolean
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
    ''' <summary>
    ''' The single shared instance, filled by Open_Global_Settings and written by
    ''' Save_Global_Settings.
    ''' </summary>
    Public Global_Settings As LFORM_GLOBAL_SETTINGS
#Region "DataStructures"
    ''' <summary>
    ''' Colour components held as text. Every file that stores them writes blue, then green, then
    ''' red, which is the reverse of the declaration order.
    ''' </summary>
    Public Structure Colours
        Dim xRed As String
        Dim xGreen As String
        Dim xBlue As String
    End Structure
    ''' <summary>
    ''' Totals for one bay. Save_Bay_Calc and Open_Bay_Calc save 21 of these 28 fields.
    ''' Import_Export, Cut_Trigger_Area, Fill_Trigger_Area, Bay_Width, Center_X, Center_Y and
    ''' NoLabels are not saved, and they keep their in-memory values across Open_Bay_Calc.
    ''' </summary>
    Public Structure Bay
        ''' <summary>
        ''' A Short, so it holds at most 32767. Open_Bay_Calc parses it back into a Short.
        ''' </summary>
        Dim Total_Points As Short
        ''' <summary>
        ''' Also names the .clc file: Save_Bay_Calc writes to &lt;Design_Surface&gt;.clc in the
        ''' drawing's "-SL" folder.
        ''' </summary>
        Dim Design_Surface As String
        Dim Natural_Surface As String
        Dim Max_Elevation As Double
        Dim Min_Elevation As Double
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
        Dim Bay_Width As Double
        Dim aGrade As Double
        Dim Center_X As Double
        Dim Center_Y As Double
        Dim NoLabels As String
    End Structure
    ''' <summary>
    ''' Table layout with one column per entry. COL_Entries stays Nothing until Initialize runs, and
    ''' Open_Table_Styles calls Initialize for each of the 123 stored styles. Save_Table_Styles
    ''' indexes entries 0 to 40 without checking, so it expects the arrays already sized by an
    ''' earlier load.
    ''' </summary>
    Public Structure Table_Style
        Dim Table_Name As String
        Dim ACAD_Style As String
        Dim Table_Title As String
        ''' <summary>
        ''' ReDim without Preserve discards any existing entries and replaces them with 51 empty
        ''' ones (0 to 50). Of those, the table file stores 0 to 40.
        ''' </summary>
        Sub Initialize()
            ReDim COL_Entries(0 To 50)
        End Sub
        Dim COL_Entries() As Col_Entry
    End Structure
    ''' <summary>
    ''' Column settings held as text. In Table_Styles.dat the order is Variable, COL_Heading, Width,
    ''' Suffix, DP, Extra_Row, Prefix, so Prefix comes last.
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
    ''' Block names for a bay arrow plus its attribute entries. Attribute_Entries is Nothing until
    ''' Initialize runs. The file stores five names and 41 entries (0 to 40) per style, so
    ''' Save_Bay_Arrow_Styles expects the arrays already sized by Open_Bay_Arrow_Styles.
    ''' </summary>
    Public Structure Bay_Arrow_Style
        Dim Bay_Arrow_Name As String
        Dim aBlock As String
        Dim aBlock2 As String
        Dim aBlock3 As String
        Dim aBlock4 As String
        ''' <summary>
        ''' Like Table_Style.Initialize, this discards existing entries and gives 51 empty ones.
        ''' </summary>
        Sub Initialize()
            ReDim Attribute_Entries(0 To 50)
        End Sub
        Dim Attribute_Entries() As Attribute_Entry
    End Structure
    Public Structure Attribute_Entry
        Dim aAttribute As String
        Dim aPrefix As String
        Dim aValue As String
        Dim aSuffix As String
        ''' <summary>
        ''' A Short, so Input parses it as a whole number rather than keeping it as text.
        ''' </summary>
        Dim aDP As Short
    End Structure
    ''' <summary>
    ''' Label layout with room for 1001 entries in memory, of which 21 (0 to 20) are stored per
    ''' style. Colour_1 and Colour_2 are written blue, green, red, like every Colours value.
    ''' </summary>
    Public Structure Label_Style
        Dim LS_Name As String
        Dim Text_Style As String
        Dim Text_Height As String
        Dim LS_Layer As String
        Dim Colour_Layer As Boolean
        Dim Colour_1 As Colours
        Dim Colour_2 As Colours
        Dim Entry_NO As String
        ''' <summary>
        ''' Discards existing entries and allocates 1001 empty ones. Open_Label_Styles calls it
        ''' after each header record, so entries beyond 20 are always empty after a load.
        ''' </summary>
        Sub Initialize()
            ReDim Label_Entries(0 To 1000)
        End Sub
        Dim Label_Entries() As Label_Entry

    End Structure
    ''' <summary>
    ''' One label line. cR, cG and cB are Shorts, so the file must hold whole numbers in those
    ''' places.
    ''' </summary>
    Public Structure Label_Entry
        Dim v_Prefix As String
        Dim v_Variable As String
        Dim v_Suffix As String
        Dim DP As String
        Dim Condition As String
        Dim Factor As String
        Dim cR As Short
        Dim cG As Short
        Dim cB As Short
        Dim Display_Label As Boolean
        Dim aLayer As String
    End Structure
    ''' <summary>
    ''' A named set of grade values. aInit allocates 21 slots (0 to 20), but the global file stores
    ''' only 19 (0 to 18). An empty aName marks a slot that Open_Global_Settings leaves out of
    ''' aGrade_List.
    ''' </summary>
    Public Structure Alternate_Grade
        Sub aInit()
            ReDim aGrades(0 To 20)
        End Sub
        Dim aName As String
        Dim aGrades() As String
    End Structure
    ''' <summary>
    ''' 51 slots, of which 0 to 45 are stored. aGrades is Nothing in any slot where aInit has not
    ''' run. Save_Global_Settings reads aGrades directly, so it relies on Open_Global_Settings
    ''' having run first.
    ''' </summary>
    Public aAlternate_Grades(0 To 50) As Alternate_Grade
    ''' <summary>
    ''' Only index 1 is used by the bay file routines in this module.
    ''' </summary>
    Public Bays(0 To 50) As Bay
    ''' <summary>
    ''' 23 colours (0 to 22), all of which Save_Colours and Open_Colours store.
    ''' </summary>
    Public Colour_Database(0 To 22) As Colours
    ''' <summary>
    ''' 1001 slots each. The style files store only the first 123 (0 to 122), so slots 123 onward
    ''' are never saved or loaded.
    ''' </summary>
    Public LForm_Label_Styles(0 To 1000) As Label_Style
    Public LForm_Table_Styles(0 To 1000) As Table_Style
    Public LForm_Bay_Arrow_Styles(0 To 1000) As Bay_Arrow_Style
#End Region
#Region "Varibles"

    ''' <summary>
    ''' A grid point with single-precision X and Y and double-precision elevation and volume fields.
    ''' </summary>
    Public Structure POINT
        Dim X As Single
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
    ''' <summary>
    ''' Two fixed buffers of 200001 points each, allocated when the module first loads and kept for
    ''' the whole session.
    ''' </summary>
    Public Temp_Bay_Points(0 To 200000) As POINT
    Public Temp_Bay_Points_Balance(0 To 200000) As POINT
    Public P As POINT
    ''' <summary>
    ''' Fetched anew on every access, so it always refers to whichever drawing is active at that
    ''' moment. Routines that read it several times assume the active drawing does not change
    ''' between reads.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As AcadDocument
        Get
            Return Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
        End Get
    End Property
    Public Colour_Settings_File As String
    Public Temp_Colour1 As Colours
    Public Temp_Colour2 As Colours
    Public Calculated_Point As POINT
    Public Total_Output_Points As Integer
    ''' <summary>
    ''' True until CheckLic first runs the application's startup routine. After that, CheckLic skips
    ''' its first-run branch.
    ''' </summary>
    Private FirstRun As Boolean = True
    ''' <summary>
    ''' CheckLic sets this once it sees evaluation mode, and from then on it returns True without
    ''' repeating the startup routine.
    ''' </summary>
    Private EvalMode As Boolean = False
    Function Check_License()
        Dim LicenseInstalled As Object, aTitle As Object, License_Found As Object
        Dim aMessage As Object
        If License_Found = False Then
        Else
            If Not LicenseInstalled("SITELEVELLER") Then
                aMessage = "Site Leveller has not been authorised" & vbNewLine & vbNewLine & _
                          "Press Yes to authorise it now." & vbNewLine & vbNewLine & _
                          "The authorisation process links to the Contoso Software Authorisation" & vbNewLine & _
                          "website and will only take a few minutes." & vbNewLine & _
                          "Restart the program after you have installed the new licence file"
                If MsgBox(aMessage, MsgBoxStyle.YesNo, aTitle) = MsgBoxResult.Yes Then
                End If
            End If
        End If
    End Function
#End Region
#Region "Load/Save Settings"
    ''' <summary>
    ''' Folder holding the global, colour and style files. It is empty until Set_Paths_Registry
    ''' runs, and every loader builds its file name from it. A loader run before it would build
    ''' names such as \Colours.dat with no settings folder in front.
    ''' </summary>
    Public Settings_Path As String
    ''' <summary>
    ''' Chooses Settings_Path once per session, while it is still empty. It takes the Settings
    ''' folder of the plugin bundle under the user's roaming AppData if Colours.dat exists there.
    ''' Otherwise it takes the same bundle path under C:\ProgramData, whether or not Colours.dat
    ''' exists there. It reads the UserProfile environment variable and no registry value.
    ''' </summary>
    Function Set_Paths_Registry()
        Dim objShell As Object
        objShell = CreateObject("WScript.Shell")
        ' A later call with Settings_Path already set leaves it unchanged, so the folder cannot
        ' switch during a session even if files are added.
        If Settings_Path = "" Then
            Settings_Path = System.Environment.GetEnvironmentVariable("UserProfile") + "\AppData\Roaming\Autodesk\ApplicationPlugins\Contoso Site Leveller.bundle\Contents\Win64\Settings"
            ' Only Colours.dat is probed. The other settings files are then read from the same
            ' folder without a check of their own.
            If System.IO.File.Exists(Settings_Path + "\Colours.dat") Then
            Else
                Settings_Path = "C:\ProgramData\Autodesk\ApplicationPlugins\Contoso Site Leveller.bundle\Contents\Win64\Settings"
                If System.IO.File.Exists(Settings_Path + "\Colours.dat") Then
                Else
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Writes Calc_Settings to Calc_Settings.dat in the drawing's "-SL" folder, creating the folder
    ''' first. If the file does not exist yet, Calc_Settings is first reset to built-in defaults, so
    ''' a new drawing gets defaults both in memory and on disk. If the file exists, the current
    ''' in-memory values overwrite it. On Error Resume Next lets every failure pass silently,
    ''' including a failed MkDir or write.
    ''' </summary>
    Function Save_Settings_File()
        On Error Resume Next
        Dim Folder_Name As String
        Dim Settings_File As String
        On Error Resume Next
        ' Drops the last four characters of the drawing name, which are its dot and extension.
        ' "Plan.dwg" has 8 characters, so Mid(name, 1, 4) gives "Plan" and the folder is "<drawing
        ' path>\Plan-SL".
        Folder_Name = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Settings_File = ThisDrawing.Path & "\" & Folder_Name & "-SL"
        ' MkDir fails when the folder already exists. On Error Resume Next lets that pass so the
        ' next steps still run.
        MkDir(ThisDrawing.Path & "\" & Folder_Name & "-SL")
        ' Dir returns an empty string when nothing matches, so this test is true only when the
        ' file exists.
        If Dir(Settings_File & "\Calc_Settings.dat") > "" Then
        Else
            Calc_Settings.CG_X = 10.0
            Calc_Settings.CG_Y = 10.0
            Calc_Settings.DGS_X = 10.0
            Calc_Settings.DGS_Y = 10.0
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
        ' Output mode replaces the file. WriteLine puts all 18 values on one comma-separated line,
        ' and Open_Settings_File reads them back in this order.
        FileOpen(1, Settings_File & "\Calc_Settings.dat", OpenMode.Output)
        WriteLine(1, Calc_Settings.CG_X, Calc_Settings.CG_Y, Calc_Settings.DGS_X, Calc_Settings.DGS_Y, Calc_Settings.DGR, Calc_Settings.DTR, Calc_Settings.CT, Calc_Settings.FT, _
                  Calc_Settings.ETD, Calc_Settings.DTD, Calc_Settings.CFC, Calc_Settings.CFF, Calc_Settings.CFT, Calc_Settings.FFT, Calc_Settings.CF_Ratio, _
                  Calc_Settings.CF_Buffer, Calc_Settings.X_Offset, Calc_Settings.Y_Offset)
        FileClose(1)
    End Function
    ''' <summary>
    ''' Returns the folder of the executing add-in assembly by stripping the file name from its
    ''' Location.
    ''' </summary>
    Public Function GetLocation() As String
        Dim Executing_Assembly_Location As String
        Dim MyDLLDirectory As String

        Executing_Assembly_Location = System.Reflection.Assembly.GetExecutingAssembly.Location
        MyDLLDirectory = Path.GetDirectoryName(Executing_Assembly_Location)

        Return MyDLLDirectory
    End Function
    ''' <summary>
    ''' Loads Calc_Settings from the drawing's "-SL" folder and mirrors each value into
    ''' frm_Create_Edit_Bay. Values are read as strings so the text boxes receive exactly the stored
    ''' text, then each is converted to Double when assigned. With no file, it calls
    ''' Save_Settings_File, which writes defaults and sets Calc_Settings to them but leaves the
    ''' form's boxes untouched. Read and conversion errors pass silently under On Error Resume Next.
    ''' </summary>
    Function Open_Settings_File()
        On Error Resume Next
        Dim Folder_Name As String
        Dim Settings_File As String
        Dim CG_X As String, CG_Y As String, DGS_X As String, DGS_Y As String, DGR As String, DTR As String, CT As String, FT As String, ETD As String, DTD As String
        Dim CFC As String, CFF As String, CFT As String, FFT As String, CF_Ratio As String, CF_Buffer As String, X_Offset As String, Y_Offset As String
        On Error Resume Next
        Folder_Name = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Settings_File = ThisDrawing.Path & "\" & Folder_Name & "-SL"
        ' Creates the folder if needed so the Save_Settings_File fallback has somewhere to write.
        ' If the folder already exists, MkDir raises an error that On Error Resume Next passes
        ' over.
        MkDir(ThisDrawing.Path & "\" & Folder_Name & "-SL")
        If Dir(Settings_File & "\Calc_Settings.dat") > "" Then
            FileOpen(1, Settings_File & "\Calc_Settings.dat", OpenMode.Input)
            Input(1, CG_X)
            Input(1, CG_Y)
            Input(1, DGS_X)
            Input(1, DGS_Y)
            Input(1, DGR)
            Input(1, DTR)
            Input(1, CT)
            Input(1, FT)
            Input(1, ETD)
            Input(1, DTD)
            Input(1, CFC)
            Input(1, CFF)
            Input(1, CFT)
            Input(1, FFT)
            Input(1, CF_Ratio)
            Input(1, CF_Buffer)
            Input(1, X_Offset)
            Input(1, Y_Offset)
            FileClose(1)
            ' Each assignment converts a string to Double implicitly. A value that will not
            ' convert raises an error, the statement is skipped, and that field is not updated.
            Calc_Settings.CG_X = CG_X
            Calc_Settings.CG_Y = CG_Y
            Calc_Settings.DGS_X = DGS_X
            Calc_Settings.DGS_Y = DGS_Y
            Calc_Settings.DGR = DGR
            Calc_Settings.DTR = DTR
            Calc_Settings.CT = CT
            Calc_Settings.FT = FT
            Calc_Settings.ETD = ETD
            Calc_Settings.DTD = DTD
            Calc_Settings.CFC = CFC
            Calc_Settings.CFF = CFF
            Calc_Settings.CFT = CFT
            Calc_Settings.FFT = FFT
            Calc_Settings.CF_Ratio = CF_Ratio
            Calc_Settings.CF_Buffer = CF_Buffer
            Calc_Settings.X_Offset = X_Offset
            Calc_Settings.Y_Offset = Y_Offset
            ' The form's boxes receive the raw strings read above, not the converted numbers.
            Forms_Definition.frm_Create_Edit_Bay.GS_X.Text = CG_X
            Forms_Definition.frm_Create_Edit_Bay.GS_Y.Text = CG_Y
            Forms_Definition.frm_Create_Edit_Bay.DGSX.Text = DGS_X
            Forms_Definition.frm_Create_Edit_Bay.DGSY.Text = DGS_Y
            Forms_Definition.frm_Create_Edit_Bay.Grid_Rotation.Text = DGR
            Forms_Definition.frm_Create_Edit_Bay.Text_Rotation.Text = DTR
            Forms_Definition.frm_Create_Edit_Bay.Cut_Trigger.Text = CT
            Forms_Definition.frm_Create_Edit_Bay.Fill_Trigger.Text = FT
            Forms_Definition.frm_Create_Edit_Bay.ED.Text = ETD
            Forms_Definition.frm_Create_Edit_Bay.DD.Text = DTD
            Forms_Definition.frm_Create_Edit_Bay.Cut_Factor.Text = CFC
            Forms_Definition.frm_Create_Edit_Bay.Fill_Factor.Text = CFF
            Forms_Definition.frm_Create_Edit_Bay.CFT.Text = CFT
            Forms_Definition.frm_Create_Edit_Bay.FFT.Text = FFT
            Forms_Definition.frm_Create_Edit_Bay.CF_Ratio.Text = CF_Ratio
            Forms_Definition.frm_Create_Edit_Bay.CF_Buffer.Text = CF_Buffer
            Forms_Definition.frm_Create_Edit_Bay.Label_X.Text = X_Offset
            Forms_Definition.frm_Create_Edit_Bay.Label_Y.Text = Y_Offset
        Else
            ' Reached only for a drawing with no Calc_Settings.dat. After this call the file
            ' exists, so the next load takes the branch above.
            Call Save_Settings_File()
        End If
    End Function
#End Region
#Region "Load/Save Colours"
    ''' <summary>
    ''' Writes the 23 colours to Colours.dat under Settings_Path, one line each in blue, green, red
    ''' order. There is no error handler, so a failure passes to the caller.
    ''' </summary>
    Function Save_Colours()
        Dim File_Name As String
        Dim y As Short
        Dim dot As String = Settings_Path
        File_Name = dot & "\Colours.dat"
        FileOpen(1, File_Name, OpenMode.Output)
        For y = 0 To 22
            WriteLine(1, Colour_Database(y).xBlue, Colour_Database(y).xGreen, Colour_Database(y).xRed)
        Next y
        FileClose(1)
    End Function
    ''' <summary>
    ''' Reads the 23 colour lines back in the same blue, green, red order. There is no error
    ''' handler, so a missing or short file raises an exception to the caller.
    ''' </summary>
    Function Open_Colours()
        Dim File_Name As String
        Dim y As Short
        Dim dot As String = Settings_Path
        File_Name = dot & "\Colours.dat"
        FileOpen(1, File_Name, OpenMode.Input)
        For y = 0 To 22
            Input(1, Colour_Database(y).xBlue)
            Input(1, Colour_Database(y).xGreen)
            Input(1, Colour_Database(y).xRed)
        Next y
        FileClose(1)
    End Function
    ''' <summary>
    ''' Returns the colour chosen in the colour picker. A disposed picker is replaced first.
    ''' ShowModalDialog blocks until the dialog closes, and then the xR, xG and xB text boxes are
    ''' copied into the result, which is built by assigning to the function name.
    ''' </summary>
    Function Pick_Colour() As Colours
        If frm_Colour_Picker.IsDisposed Then frm_Colour_Picker = New Colour_Picker
        frm_Colour_Picker.Init()
        Application.ShowModalDialog(frm_Colour_Picker)
        Pick_Colour.xRed = frm_Colour_Picker.xR.Text
        Pick_Colour.xGreen = frm_Colour_Picker.xG.Text
        Pick_Colour.xBlue = frm_Colour_Picker.xB.Text
    End Function
#End Region
#Region "Save Table and Bay Arrow Styles"

    ''' <summary>
    ''' The file holds 123 styles (0 to 122). Each has one header record of 12 values, then 21 entry
    ''' records (0 to 20) of 11 values. The arrays hold more slots than this, and those extra slots
    ''' are neither saved nor loaded. Label_Entries stays Nothing until Initialize runs, so a
    ''' style never loaded is given empty entries before it is saved. An exception ends the write
    ''' with its message.
    ''' </summary>
    Function Save_Label_Styles()
        Dim File_Name As String
        Dim x As Short
        Dim y As Short
        Dim dot As String = Settings_Path
        File_Name = dot & "\Label_Styles.dat"
        Try
            FileOpen(1, File_Name, OpenMode.Output)
            For x = 0 To 122
                WriteLine(1, LForm_Label_Styles(x).Colour_1.xBlue, LForm_Label_Styles(x).Colour_1.xGreen, LForm_Label_Styles(x).Colour_1.xRed, _
                          LForm_Label_Styles(x).Colour_2.xBlue, LForm_Label_Styles(x).Colour_2.xGreen, LForm_Label_Styles(x).Colour_2.xRed, LForm_Label_Styles(x).Colour_Layer, LForm_Label_Styles(x).Entry_NO, _
                          LForm_Label_Styles(x).LS_Layer, LForm_Label_Styles(x).LS_Name, LForm_Label_Styles(x).Text_Height, LForm_Label_Styles(x).Text_Style)
                If LForm_Label_Styles(x).Label_Entries Is Nothing Then LForm_Label_Styles(x).Initialize()
                For y = 0 To 20
                    ' The entry order in the file is Condition, DP, Factor, v_Prefix, v_Suffix,
                    ' v_Variable, Display_Label, cR, cG, cB, aLayer, and Open_Label_Styles reads
                    ' them back in exactly this sequence.
                    WriteLine(1, LForm_Label_Styles(x).Label_Entries(y).Condition, LForm_Label_Styles(x).Label_Entries(y).DP, LForm_Label_Styles(x).Label_Entries(y).Factor, _
                              LForm_Label_Styles(x).Label_Entries(y).v_Prefix, LForm_Label_Styles(x).Label_Entries(y).v_Suffix, LForm_Label_Styles(x).Label_Entries(y).v_Variable, LForm_Label_Styles(x).Label_Entries(y).Display_Label, LForm_Label_Styles(x).Label_Entries(y).cR, LForm_Label_Styles(x).Label_Entries(y).cG, LForm_Label_Styles(x).Label_Entries(y).cB, LForm_Label_Styles(x).Label_Entries(y).aLayer)
                Next y
            Next x
            FileClose(1)
        Catch ex As System.Exception
            FileClose(1)
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads the 123 label styles in the layout Save_Label_Styles writes. Any exception closes the
    ''' file and is dropped without a message. So a short or missing file leaves every style before
    ''' the failure loaded, the failing style partly loaded, and the rest unchanged.
    ''' </summary>
    Function Open_Label_Styles()
        Dim File_Name As String
        Dim x As Short
        Dim y As Short
        Dim dot As String = Settings_Path
        File_Name = dot & "\Label_Styles.dat"
        Try
            FileOpen(1, File_Name, OpenMode.Input)
            For x = 0 To 122
                Input(1, LForm_Label_Styles(x).Colour_1.xBlue)
                Input(1, LForm_Label_Styles(x).Colour_1.xGreen)
                Input(1, LForm_Label_Styles(x).Colour_1.xRed)
                Input(1, LForm_Label_Styles(x).Colour_2.xBlue)
                Input(1, LForm_Label_Styles(x).Colour_2.xGreen)
                Input(1, LForm_Label_Styles(x).Colour_2.xRed)
                ' Parses the #TRUE# or #FALSE# token that WriteLine wrote for this Boolean.
                Input(1, LForm_Label_Styles(x).Colour_Layer)
                Input(1, LForm_Label_Styles(x).Entry_NO)
                Input(1, LForm_Label_Styles(x).LS_Layer)
                Input(1, LForm_Label_Styles(x).LS_Name)
                Input(1, LForm_Label_Styles(x).Text_Height)
                Input(1, LForm_Label_Styles(x).Text_Style)
                ' Runs after the header and before the entries. It replaces the entry array, so
                ' stale entries from an earlier load never carry into this one.
                LForm_Label_Styles(x).Initialize()

                For y = 0 To 20
                    Input(1, LForm_Label_Styles(x).Label_Entries(y).Condition)
                    Input(1, LForm_Label_Styles(x).Label_Entries(y).DP)
                    Input(1, LForm_Label_Styles(x).Label_Entries(y).Factor)
                    Input(1, LForm_Label_Styles(x).Label_Entries(y).v_Prefix)
                    Input(1, LForm_Label_Styles(x).Label_Entries(y).v_Suffix)
                    Input(1, LForm_Label_Styles(x).Label_Entries(y).v_Variable)
                    Input(1, LForm_Label_Styles(x).Label_Entries(y).Display_Label)
                    Input(1, LForm_Label_Styles(x).Label_Entries(y).cR)
                    Input(1, LForm_Label_Styles(x).Label_Entries(y).cG)
                    Input(1, LForm_Label_Styles(x).Label_Entries(y).cB)
                    Input(1, LForm_Label_Styles(x).Label_Entries(y).aLayer)
                Next y
            Next x
            FileClose(1)
        Catch ex As System.Exception
            FileClose(1)
        End Try
    End Function
#End Region
#Region "Save Table and Bay Arrow Styles"

    ''' <summary>
    ''' Writes 123 table styles, each a three-value header line followed by 41 column lines (0 to
    ''' 40), so the file has 123 × 42 = 5166 lines. There is no error handler: a style whose
    ''' COL_Entries is still Nothing raises an exception, as do file errors.
    ''' </summary>
    Function Save_Table_Styles()
        Dim File_Name As String
        Dim x As Short
        Dim y As Short
        Dim dot As String = Settings_Path
        File_Name = dot & "\Table_Styles.dat"
        FileOpen(1, File_Name, OpenMode.Output)
        For x = 0 To 122
            ' The header order is ACAD_Style, Table_Name, Table_Title, which Open_Table_Styles
            ' reads in the same order.
            WriteLine(1, LForm_Table_Styles(x).ACAD_Style, LForm_Table_Styles(x).Table_Name, LForm_Table_Styles(x).Table_Title)

            For y = 0 To 40
                WriteLine(1, LForm_Table_Styles(x).COL_Entries(y).Variable, LForm_Table_Styles(x).COL_Entries(y).COL_Heading, LForm_Table_Styles(x).COL_Entries(y).Width, LForm_Table_Styles(x).COL_Entries(y).Suffix, _
                          LForm_Table_Styles(x).COL_Entries(y).DP, LForm_Table_Styles(x).COL_Entries(y).Extra_Row, LForm_Table_Styles(x).COL_Entries(y).Prefix)
            Next y
        Next x
        FileClose(1)
    End Function

    ''' <summary>
    ''' Reads the table styles back in the same layout, calling Initialize after each header. Unlike
    ''' Open_Label_Styles, an exception here closes the file and shows its message, leaving the
    ''' styles read so far in place.
    ''' </summary>
    Function Open_Table_Styles()
        Dim File_Name As String
        Dim x As Short
        Dim y As Short
        Dim dot As String = Settings_Path
        File_Name = dot & "\Table_Styles.dat"
        Try
            FileOpen(1, File_Name, OpenMode.Input)
            For x = 0 To 122
                Input(1, LForm_Table_Styles(x).ACAD_Style)
                Input(1, LForm_Table_Styles(x).Table_Name)
                Input(1, LForm_Table_Styles(x).Table_Title)
                LForm_Table_Styles(x).Initialize()
                For y = 0 To 40
                    Input(1, LForm_Table_Styles(x).COL_Entries(y).Variable)
                    Input(1, LForm_Table_Styles(x).COL_Entries(y).COL_Heading)
                    Input(1, LForm_Table_Styles(x).COL_Entries(y).Width)
                    Input(1, LForm_Table_Styles(x).COL_Entries(y).Suffix)
                    Input(1, LForm_Table_Styles(x).COL_Entries(y).DP)
                    Input(1, LForm_Table_Styles(x).COL_Entries(y).Extra_Row)
                    Input(1, LForm_Table_Styles(x).COL_Entries(y).Prefix)
                Next y
            Next x
            FileClose(1)
        Catch ex As System.Exception
            FileClose(1)
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Writes 123 bay-arrow styles, each a line with the name and four block names followed by 41
    ''' attribute lines of five values. Like Save_Table_Styles, it expects Attribute_Entries already
    ''' sized and has no error handler. The return value is never assigned, so callers get Nothing.
    ''' </summary>
    Function Save_Bay_Arrow_Styles() As Object
        Dim File_Name As String
        Dim x As Short
        Dim y As Short
        Dim dot As String = Settings_Path
        File_Name = dot & "\Bay_Arrow_Styles.dat"

        FileOpen(1, File_Name, OpenMode.Output)
        For x = 0 To 122
            WriteLine(1, LForm_Bay_Arrow_Styles(x).Bay_Arrow_Name, LForm_Bay_Arrow_Styles(x).aBlock, LForm_Bay_Arrow_Styles(x).aBlock2, LForm_Bay_Arrow_Styles(x).aBlock3, LForm_Bay_Arrow_Styles(x).aBlock4)

            For y = 0 To 40
                WriteLine(1, LForm_Bay_Arrow_Styles(x).Attribute_Entries(y).aAttribute, LForm_Bay_Arrow_Styles(x).Attribute_Entries(y).aPrefix, LForm_Bay_Arrow_Styles(x).Attribute_Entries(y).aValue, LForm_Bay_Arrow_Styles(x).Attribute_Entries(y).aSuffix, LForm_Bay_Arrow_Styles(x).Attribute_Entries(y).aDP)
            Next y
        Next x
        FileClose(1)
    End Function

    ''' <summary>
    ''' Reads the same layout back, calling Initialize between each header and its 41 entries. With
    ''' no handler, any failure passes to the calling command; BayVolumes shows that message to the
    ''' user.
    ''' </summary>
    Function Open_Bay_Arrow_Styles()
        Dim File_Name As String
        Dim x As Short
        Dim y As Short
        Dim dot As String = Settings_Path
        File_Name = dot & "\Bay_Arrow_Styles.dat"
        FileOpen(1, File_Name, OpenMode.Input)
        For x = 0 To 122
            Input(1, LForm_Bay_Arrow_Styles(x).Bay_Arrow_Name)
            Input(1, LForm_Bay_Arrow_Styles(x).aBlock)
            Input(1, LForm_Bay_Arrow_Styles(x).aBlock2)
            Input(1, LForm_Bay_Arrow_Styles(x).aBlock3)
            Input(1, LForm_Bay_Arrow_Styles(x).aBlock4)
            LForm_Bay_Arrow_Styles(x).Initialize()

            For y = 0 To 40
                Input(1, LForm_Bay_Arrow_Styles(x).Attribute_Entries(y).aAttribute)
                Input(1, LForm_Bay_Arrow_Styles(x).Attribute_Entries(y).aPrefix)
                Input(1, LForm_Bay_Arrow_Styles(x).Attribute_Entries(y).aValue)
                Input(1, LForm_Bay_Arrow_Styles(x).Attribute_Entries(y).aSuffix)
                Input(1, LForm_Bay_Arrow_Styles(x).Attribute_Entries(y).aDP)
            Next y
        Next x
        FileClose(1)
    End Function
#End Region
#Region "Save Global Settings"

    ''' <summary>
    ''' Writes the 58-value settings record, then, for each of the 46 alternate grades (0 to 45), a
    ''' name line followed by 19 grade lines (0 to 18). That makes 1 + 46 × 20 = 921 lines. aGrades
    ''' is read without a check, so this must follow an Open_Global_Settings call that ran aInit on
    ''' every slot.
    ''' </summary>
    Function Save_Global_Settings()
        Dim File_Name As String
        Dim dot As String = Settings_Path
        File_Name = dot & "\Global_Settings.dat"
        Dim x As Short
        Dim y As Short
        Dim aString As String
        FileOpen(1, File_Name, OpenMode.Output)
        WriteLine(1, Global_Settings.ESR, Global_Settings.GSR, Global_Settings.GS, Global_Settings.Min_Grade, Global_Settings.Pick_Tolerance, Global_Settings.VCS, Global_Settings.Bay_Labels, Global_Settings.Bay_Arrow, _
                  Global_Settings.CF_Centroid, Global_Settings.Bay_Elevations, Global_Settings.BL_Style, Global_Settings.BA_Arrow, Global_Settings.BE_Style, Global_Settings.GMA, Global_Settings.Design_Surface_Styles, _
                  Global_Settings.Volume_Surface_Styles, Global_Settings.Final_Surface_Styles, Global_Settings.R1_Min, Global_Settings.R1_Max, Global_Settings.R2_Min, Global_Settings.R2_Max, Global_Settings.Cut_Block, _
                  Global_Settings.Fill_Block, Global_Settings.Display_Grid, Global_Settings.DG_Layer, Global_Settings.DG_Linetype, Global_Settings.Table_Layers, Global_Settings.Bay_Arrow_Layers, Global_Settings.Bay_Z_Layers, _
                  Global_Settings.Cut_Fill_Layers, Global_Settings.aBalanced, Global_Settings.Processing_Speed, Global_Settings.Extra_Labels, Global_Settings.Decimal_Places, Global_Settings.ExtraLabel_Style, Global_Settings.Extra_Label_F1, Global_Settings.Extra_Label_F2, Global_Settings.aMaxMin_Labels, _
                  Global_Settings.MaxMin_Block, Global_Settings.MaxMin_Factor, Global_Settings.STR_1, Global_Settings.STR_2, Global_Settings.STR_3, Global_Settings.STR_4, Global_Settings.STR_5, Global_Settings.STR_6, Global_Settings.STR_7, Global_Settings.STR_8, Global_Settings.MaxMin_Block2, Global_Settings.MaxMin_Block3, Global_Settings.MaxMin_Block4, _
                   Global_Settings.aBayText, Global_Settings.BText_Style, Global_Settings.BText_Height, Global_Settings.aExtra_Label_Pos, Global_Settings.Min_Layer, Global_Settings.Max_Layer, Global_Settings.BDY_Layer)
        For x = 0 To 45
            WriteLine(1, aAlternate_Grades(x).aName)
            For y = 0 To 18
                aString = aAlternate_Grades(x).aGrades(y)
                WriteLine(1, aString)
            Next y
        Next x
        FileClose(1)
    End Function

    ''' <summary>
    ''' Loads Global_Settings and the alternate grades into memory and into frm_Settings, then
    ''' checks each combo selection against its list. It saves the file back and, if anything had to
    ''' be corrected, offers to run drawing setup. The read sits in Try/Finally without Catch, so a
    ''' bad file still closes file number 1, but the exception leaves the function before any
    ''' checking or saving. Because it ends with Save_Global_Settings, a full load always rewrites
    ''' Global_Settings.dat with the checked values.
    ''' </summary>
    Function Open_Global_Settings()
        Dim aGrade As String
        Dim x_Error As Boolean
        Dim File_Name As String
        Dim b As Boolean
        Dim c, aString As String
        Dim aBoolean As Boolean = False
        ' The lists are emptied first so repeated calls start from empty lists. Within this
        ' function, only aGrade_List is added to afterwards.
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
        Dim x As Short
        Dim dot As String = Settings_Path
        File_Name = dot & "\Global_Settings.dat"
        Forms_Definition.frm_Settings.aGrade_List.Items.Clear()
        Forms_Definition.frm_Settings.Alternate_Grades_List.Items.Clear()
        ' FileOpen sits outside the Try, so a missing file raises an exception before Finally
        ' applies, and there is nothing to close.
        FileOpen(1, File_Name, OpenMode.Input)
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
        Dim y As Short
        ' Only named slots are added to aGrade_List, but every slot, named or not, has its 19
        ' grade lines read so the file position stays aligned.
        For x = 0 To 45
            Input(1, aAlternate_Grades(x).aName)
            If Not aAlternate_Grades(x).aName = "" Then
                aString = aAlternate_Grades(x).aName
                Forms_Definition.frm_Settings.aGrade_List.Items.Add(aAlternate_Grades(x).aName)
            End If
            ' Runs after the name is read and before the grades, replacing the slot's array with
            ' 21 empty entries.
            aAlternate_Grades(x).aInit()
            For y = 0 To 18
                Input(1, aGrade)
                aAlternate_Grades(x).aGrades(y) = aGrade
            Next y
        Next x
        aGrade = aAlternate_Grades(0).aGrades(0)
        Finally
            FileClose(1)
        End Try

        Forms_Definition.frm_Settings.aGrade_List.Text = Forms_Definition.frm_Settings.aGrade_List.Text
        ' Copies the current grade selection on frm_Settings into the matching list on
        ' frm_Outputs.
        Forms_Definition.frm_Outputs.aGrade_List.Text = Forms_Definition.frm_Settings.aGrade_List.Text
        ' The checks below compare each combo's Text with the Items it holds after Init_Settings
        ' returns.
        Forms_Definition.frm_Settings.Init_Settings()
        x_Error = False
        ' Each combo follows the same pattern. b becomes True if the Text matches any item. If
        ' not, the Text falls back to the first item and aBoolean records that a correction was
        ' made. With an empty list, Items(0) raises an exception; only the BA_Arrow fallback
        ' catches it, and elsewhere the exception leaves the function before the save.
        b = False
        For x = 0 To Forms_Definition.frm_Settings.BL_Style.Items.Count - 1
            If Forms_Definition.frm_Settings.BL_Style.Text = Forms_Definition.frm_Settings.BL_Style.Items(x) Then b = True
        Next x
        If Not b = True Then
            aBoolean = True
            Forms_Definition.frm_Settings.BL_Style.Text = Forms_Definition.frm_Settings.BL_Style.Items(0)
        End If
        b = False
        For x = 0 To Forms_Definition.frm_Settings.BA_Arrow.Items.Count - 1
            If Forms_Definition.frm_Settings.BA_Arrow.Text = Forms_Definition.frm_Settings.BA_Arrow.Items(x) Then b = True
        Next x
        If Not b = True Then
            Try
                aBoolean = True
                ' Wrapped so that an empty BA_Arrow list leaves the Text as it was. aBoolean is
                ' already set, so the setup prompt still appears.
                Forms_Definition.frm_Settings.BA_Arrow.Text = Forms_Definition.frm_Settings.BA_Arrow.Items(0)
            Catch ex As System.Exception
            End Try
        End If
        b = False
        For x = 0 To Forms_Definition.frm_Settings.BE_Style.Items.Count - 1
            If Forms_Definition.frm_Settings.BE_Style.Text = Forms_Definition.frm_Settings.BE_Style.Items(x) Then b = True
        Next x
        If Not b = True Then
            aBoolean = True
            Forms_Definition.frm_Settings.BE_Style.Text = Forms_Definition.frm_Settings.BE_Style.Items(0)
        End If
        b = False
        For x = 0 To Forms_Definition.frm_Settings.Design_Surface_Styles.Items.Count - 1
            If Forms_Definition.frm_Settings.Design_Surface_Styles.Text = Forms_Definition.frm_Settings.Design_Surface_Styles.Items(x) Then b = True
        Next x
        If Not b = True Then
            aBoolean = True
            Forms_Definition.frm_Settings.Design_Surface_Styles.Text = Forms_Definition.frm_Settings.Design_Surface_Styles.Items(0)
        End If
        b = False
        For x = 0 To Forms_Definition.frm_Settings.Volume_Surface_Styles.Items.Count - 1
            If Forms_Definition.frm_Settings.Volume_Surface_Styles.Text = Forms_Definition.frm_Settings.Volume_Surface_Styles.Items(x) Then b = True
        Next x
        If Not b = True Then
            aBoolean = True
            Forms_Definition.frm_Settings.Volume_Surface_Styles.Text = Forms_Definition.frm_Settings.Volume_Surface_Styles.Items(0)
        End If
        b = False
        For x = 0 To Forms_Definition.frm_Settings.Final_Surface_Styles.Items.Count - 1
            If Forms_Definition.frm_Settings.Final_Surface_Styles.Text = Forms_Definition.frm_Settings.Final_Surface_Styles.Items(x) Then b = True
        Next x
        If Not b = True Then
            aBoolean = True
            Forms_Definition.frm_Settings.Final_Surface_Styles.Text = Forms_Definition.frm_Settings.Final_Surface_Styles.Items(0)
        End If
        b = False
        For x = 0 To Forms_Definition.frm_Settings.Cut_Block.Items.Count - 1
            If Forms_Definition.frm_Settings.Cut_Block.Text = Forms_Definition.frm_Settings.Cut_Block.Items(x) Then b = True
        Next x
        ' Cut and Fill blocks fall back to the marker "Not Found" instead of the first item, and
        ' they turn CF_Centroid off. The second test stops a repeat: after one fallback the saved
        ' Cut_Block is "Not Found", so on the next load a still-missing block no longer sets
        ' aBoolean or brings back the setup prompt.
        If Not b = True And Not Global_Settings.Cut_Block = "Not Found" Then
            aBoolean = True
            Forms_Definition.frm_Settings.CF_Centroid.CheckState = System.Windows.Forms.CheckState.Unchecked
            Global_Settings.CF_Centroid = False
            Forms_Definition.frm_Settings.Cut_Block.Text = "Not Found"
            Global_Settings.Cut_Block = "Not Found"
        End If
        b = False
        For x = 0 To Forms_Definition.frm_Settings.Fill_Block.Items.Count - 1
            If Forms_Definition.frm_Settings.Fill_Block.Text = Forms_Definition.frm_Settings.Fill_Block.Items(x) Then b = True
        Next x
        If Not b = True And Not Global_Settings.Fill_Block = "Not Found" Then
            aBoolean = True
            Forms_Definition.frm_Settings.CF_Centroid.CheckState = System.Windows.Forms.CheckState.Unchecked
            Global_Settings.CF_Centroid = False
            Forms_Definition.frm_Settings.Fill_Block.Text = "Not Found"
            Global_Settings.Fill_Block = "Not Found"
        End If
        b = False
        For x = 0 To Forms_Definition.frm_Settings.GD_Layer.Items.Count - 1
            If Forms_Definition.frm_Settings.GD_Layer.Text = Forms_Definition.frm_Settings.GD_Layer.Items(x) Then b = True
        Next x
        If Not b = True Then
            aBoolean = True
            Forms_Definition.frm_Settings.GD_Layer.Text = Forms_Definition.frm_Settings.GD_Layer.Items(0)
        End If
        b = False
        For x = 0 To Forms_Definition.frm_Settings.GD_Linetype.Items.Count - 1
            If Forms_Definition.frm_Settings.GD_Linetype.Text = Forms_Definition.frm_Settings.GD_Linetype.Items(x) Then b = True
        Next x
        If Not b = True Then
            aBoolean = True
            Forms_Definition.frm_Settings.GD_Linetype.Text = Forms_Definition.frm_Settings.GD_Linetype.Items(0)
        End If
        b = False
        For x = 0 To Forms_Definition.frm_Settings.Table_Layers.Items.Count - 1
            If Forms_Definition.frm_Settings.Table_Layers.Text = Forms_Definition.frm_Settings.Table_Layers.Items(x) Then b = True
        Next x
        If Not b = True Then
            aBoolean = True
            Forms_Definition.frm_Settings.Table_Layers.Text = Forms_Definition.frm_Settings.Table_Layers.Items(0)
        End If
        b = False
        For x = 0 To Forms_Definition.frm_Settings.Bay_Arrow_Layers.Items.Count - 1
            If Forms_Definition.frm_Settings.Bay_Arrow_Layers.Text = Forms_Definition.frm_Settings.Bay_Arrow_Layers.Items(x) Then b = True
        Next x
        If Not b = True Then
            aBoolean = True
            Forms_Definition.frm_Settings.Bay_Arrow_Layers.Text = Forms_Definition.frm_Settings.Bay_Arrow_Layers.Items(0)
        End If
        b = False
        For x = 0 To Forms_Definition.frm_Settings.Bay_Z_Layers.Items.Count - 1
            If Forms_Definition.frm_Settings.Bay_Z_Layers.Text = Forms_Definition.frm_Settings.Bay_Z_Layers.Items(x) Then b = True
        Next x
        If Not b = True Then
            aBoolean = True
            Forms_Definition.frm_Settings.Bay_Z_Layers.Text = Forms_Definition.frm_Settings.Bay_Z_Layers.Items(0)
        End If
        b = False
        For x = 0 To Forms_Definition.frm_Settings.Cut_Fill_Layers.Items.Count - 1
            If Forms_Definition.frm_Settings.Cut_Fill_Layers.Text = Forms_Definition.frm_Settings.Cut_Fill_Layers.Items(x) Then b = True
        Next x
        If Not b = True Then
            aBoolean = True
            Forms_Definition.frm_Settings.Cut_Fill_Layers.Text = Forms_Definition.frm_Settings.Cut_Fill_Layers.Items(0)
        End If
        ' Copies the checked form values back into Global_Settings. Check states convert to
        ' Boolean: Unchecked (0) gives False, while Checked (1) and Indeterminate (2) give True.
        ' The numeric fields convert from text implicitly, so a non-numeric box raises an
        ' exception here.
        Global_Settings.ESR = Forms_Definition.frm_Settings.ESR.Text
        Global_Settings.GSR = Forms_Definition.frm_Settings.GSR.Text
        Global_Settings.GS = Forms_Definition.frm_Settings.GS.Text
        Global_Settings.Min_Grade = Forms_Definition.frm_Settings.Min_Grade.Text
        Global_Settings.Pick_Tolerance = Forms_Definition.frm_Settings.Pick_Tolerance.Text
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
        ' Saves the corrected selections so the next load starts from them.
        Save_Global_Settings()
        If aBoolean = True Then
            c = MsgBox("It seems the current drawing hasn't been setup for use with Site Leveller. Would you like to run Site Leveller Drawing Setup?", vbYesNo)
            ' 6 is the MsgBox result for Yes. Any other answer skips setup.
            If c = 6 Then
                If frm_GettingSTarted.IsDisposed Then frm_GettingSTarted = New GettingStarted
                Application.ShowModalDialog(frm_GettingSTarted)
            End If
        End If
    End Function

#End Region
    ''' <summary>
    ''' Uses the Civil 3D COM land application to check whether any surface in the active drawing
    ''' has a description starting with "N-" in any letter case. If none does, it tells the user and
    ''' opens the Define_NS form modeless. Every exception is caught and dropped, so a COM failure
    ''' lets the calling command carry on without the check.
    ''' </summary>
    Function Check_NS()
        Dim aString As String
        Dim Bay_Found As Boolean = False
        Dim x_Value As Object
        Dim aeccDoc As Object, Land As Object, aeccApp As Object
        Dim x As Short
        Dim Accor As Autodesk.AutoCAD.Interop.AcadApplication
        Dim Surfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Try
            Accor = ThisDrawing.Application
            aeccApp = Accor.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

            If aeccApp Is Nothing Then
                MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
                Exit Function
            End If

            ' Use the AeccApplication to get access to the active document.
            aeccDoc = aeccApp.ActiveDocument
            Land = aeccDoc.Database
            Surfaces = aeccDoc.Surfaces

            For x = 0 To Surfaces.Count - 1
                ' Takes the first two characters and upper-cases them: "n-Ground" gives "N-" and
                ' counts, while "Ground N-" gives "GR" and does not.
                x_Value = Mid(Surfaces(x).Description, 1, 2)
                x_Value = UCase(x_Value)
                If x_Value = "N-" Then Bay_Found = True
            Next x
            If Not Bay_Found = True Then
                aString = MsgBox("A Natural Surface has not yet been defined, please define the Natural Surface.", MsgBoxStyle.Information, "Site Leveller")
                If frm_Define_NS.IsDisposed Then frm_Define_NS = New Define_NS
                frm_Define_NS.Init()
                ' The form is modeless, so Check_NS returns at once and the calling command
                ' continues while the form stays open.
                Application.ShowModelessDialog(frm_Define_NS)
            End If
        Catch ex As System.Exception
        End Try
    End Function
#Region "Load Save, Open Bays"

    ''' <summary>
    ''' Writes the 21 saved fields of Bays(1) as one line to &lt;Design_Surface&gt;.clc in the
    ''' drawing's "-SL" folder, replacing any earlier file. The folder is not created here, so a
    ''' settings routine must have created it first. With Design_Surface "Bay 3" and drawing
    ''' "Plan.dwg", the file is ...\Plan-SL\Bay 3.clc.
    ''' </summary>
    Function Save_Bay_Calc()
        Dim Folder_Name As String
        Dim Settings_File As String

        Folder_Name = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Settings_File = ThisDrawing.Path & "\" & Folder_Name & "-SL"
        Settings_File = Settings_File & "\" & Bays(1).Design_Surface & ".clc"
        FileOpen(1, Settings_File, OpenMode.Output)
        WriteLine(1, Bays(1).Total_Points, Bays(1).Design_Surface, Bays(1).Natural_Surface, Bays(1).Max_Elevation, Bays(1).Min_Elevation, Bays(1).Total_HA, _
                  Bays(1).Total_ACRE, Bays(1).Total_SC, Bays(1).Total_SF, Bays(1).Total_TC, Bays(1).Total_RT, Bays(1).Total_NC, Bays(1).Total_STC, Bays(1).Total_TTC, _
                  Bays(1).Total_TTF, Bays(1).Total_Cut, Bays(1).Total_Fill, Bays(1).CutHA, Bays(1).Total_CutHA, Bays(1).Haulage_DIST, Bays(1).aGrade)
        FileClose(1)
    End Function
    ''' <summary>
    ''' Reads a .clc file written by Save_Bay_Calc into Bays(1), overwriting its 21 saved fields and
    ''' leaving the other seven as they were. Values pass through typed locals first, so a type
    ''' mismatch raises an exception before Bays(1) is touched. Bay_Name is passed ByRef but never
    ''' changed. With no error handler, a missing file raises an exception to the caller.
    ''' </summary>
    Function Open_Bay_Calc(ByRef Bay_Name As String)
        Dim Folder_Name As String
        Dim Settings_File As String
        Dim Total_Points As Short, Total_HA As Double, Total_ACRE As Double, Design_Surface As String, Natural_Surface As String, Total_CUT As Double, Total_Fill As Double
        Dim Total_TC As Double, Total_RT As Double, Max_Elevation As Double, Min_Elevation As Double, Total_SC As Double, Total_SF As Double, Total_NC As Double, Total_STC As Double, Total_TTC As Double, Total_TTF As Double
        Dim CutHA As Double, Total_CutHA As Double, Haulage_DIST As Double, aGrade As Double

        Folder_Name = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Settings_File = ThisDrawing.Path & "\" & Folder_Name & "-SL"
        Settings_File = Settings_File & "\" & Bay_Name & ".clc"

        FileOpen(1, Settings_File, OpenMode.Input)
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
        Input(1, Total_CUT)
        Input(1, Total_Fill)
        Input(1, CutHA)
        Input(1, Total_CutHA)
        Input(1, Haulage_DIST)
        Input(1, aGrade)
        FileClose(1)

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
        Bays(1).Total_Cut = Total_CUT
        Bays(1).Total_Fill = Total_Fill
        Bays(1).CutHA = CutHA
        Bays(1).Total_CutHA = Total_CutHA
        Bays(1).Haulage_DIST = Haulage_DIST
        Bays(1).aGrade = aGrade
    End Function
#End Region

    ''' <summary>
    ''' Hosts the commands. Implementing IExtensionApplication makes AutoCAD call Initialize when
    ''' the assembly loads and Terminate when it unloads, and each CommandMethod attribute registers
    ''' a command name. Most commands pass CheckLic, run the loaders, then show a form. Modeless
    ''' forms let the command end while the form stays open.
    ''' </summary>
    Public Class SL_Commands
        Implements Autodesk.AutoCAD.Runtime.IExtensionApplication
        Private db As Database
        Private DocMan As DocumentCollection
        Private doc As Document
#Region " Remote Command "
        ''' <summary>
        ''' Loads everything and opens bay selection. Unlike BayParcelOffset, this command shows any
        ''' exception to the user.
        ''' </summary>
        <CommandMethod("BayVolumes")> _
        Public Sub BayVolumes()
            ' Order matters. Set_Paths_Registry must run before the style and global files are
            ' read, because they are built from Settings_Path. Open_Global_Settings comes last
            ' among the loaders because it fills frm_Settings and then saves the global file. Any
            ' exception stops the command and shows its message.
            Try
                If CheckLic() = True Then
                    ' Open_Settings_File followed by Save_Settings_File leaves Calc_Settings.dat
                    ' holding the values now in memory: the stored ones, or defaults for a new
                    ' drawing.
                    Call Open_Settings_File()
                    Call Save_Settings_File()
                    Call Set_Paths_Registry()
                    Call Open_Label_Styles()
                    Call Open_Table_Styles()
                    Call Open_Bay_Arrow_Styles()
                    Call Open_Settings_File()
                    Call Open_Global_Settings()
                    ' A failure in Open_Outputs_Form is ignored so that Load_Output_Form and the
                    ' rest of start-up still run.
                    Try
                        frm_Outputs.Open_Outputs_Form()
                    Catch ex As System.Exception
                    End Try
                    frm_Outputs.Load_Output_Form()
                    Check_NS()
                    ' A modeless form closed by the user is disposed and cannot be shown again, so
                    ' a new instance replaces it. The same pattern is used for each form below.
                    If frm_Bay_Selection.IsDisposed Then frm_Bay_Selection = New Bay_Selection
                    frm_Bay_Selection.Init_Bay_Selection()
                    Application.ShowModelessDialog(frm_Bay_Selection)


                End If
            Catch ex As System.Exception
                MsgBox(ex.Message)
            End Try
        End Sub
        ''' <summary>
        ''' Loads only the per-drawing calculation settings and the settings path, then shows
        ''' frm_Settings modeless. The style and global files are not read here.
        ''' </summary>
        <CommandMethod("BaySettings")> _
        Public Sub BaySettings()
            Try
                If CheckLic() = True Then
                    Call Open_Settings_File()
                    Call Save_Settings_File()
                    Call Set_Paths_Registry()
                    If frm_Settings.IsDisposed Then frm_Settings = New Settings
                    Application.ShowModelessDialog(frm_Settings)
                End If

            Catch ex As System.Exception
                MsgBox(ex.Message)
            End Try
        End Sub

        <CommandMethod("View3D")> _
        Public Sub View3D()

        End Sub

        ''' <summary>
        ''' Uses the same loading order as BayVolumes, then opens the parcel conversion form.
        ''' frm_Grade_Feature_Line is recreated if disposed but is not shown. Any exception is
        ''' swallowed with no message.
        ''' </summary>
        <CommandMethod("BayParcelOffset")> _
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
                    frm_Outputs.Load_Output_Form()
                    Call Check_NS()
                    If frm_Convert_Parcel_To_Bay.IsDisposed Then frm_Convert_Parcel_To_Bay = New Convert_Parcel_To_Bay
                    If frm_Grade_Feature_Line.IsDisposed Then frm_Grade_Feature_Line = New Grade_Feature_Line
                    frm_Convert_Parcel_To_Bay.Init()
                    Application.ShowModelessDialog(frm_Convert_Parcel_To_Bay)


                End If
            Catch ex As System.Exception
            End Try
        End Sub

        ''' <summary>
        ''' Applies labels and bay arrows to the drawing without showing a form. Set_Paths_Registry
        ''' runs before Open_Global_Settings because that loader builds its file name from
        ''' Settings_Path. Errors are swallowed, so a failure anywhere ends the command silently.
        ''' </summary>
        <CommandMethod("OutputLabels")> _
        Public Sub Output_Labels()
            Try
                Set_Paths_Registry()
                Open_Global_Settings()
                Call Open_Settings_File()
                Call Save_Settings_File()
                Call Open_Label_Styles()
                Call Open_Table_Styles()
                Call Open_Bay_Arrow_Styles()
                Call Open_Settings_File()
                Call Check_NS()
                If frm_Outputs.IsDisposed Then frm_Outputs = New Outputs
                If frm_Grade_Feature_Line.IsDisposed Then frm_Grade_Feature_Line = New Grade_Feature_Line
                Try
                    frm_Outputs.Open_Outputs_Form()
                Catch ex As System.Exception
                End Try
                frm_Outputs.Load_Output_Form()
                frm_Outputs.Apply_Labels()
                frm_Outputs.Apply_Bay_Arrows()

            Catch ex As System.Exception
            End Try
        End Sub
        ''' <summary>
        ''' Shows the getting-started dialog modally, recreating it first if it was disposed.
        ''' </summary>
        <CommandMethod("SITELEVELLERSTARTED")> _
        Public Sub SLGettingSTarted()
            If frm_GettingSTarted.IsDisposed Then frm_GettingSTarted = New GettingStarted
            Application.ShowModalDialog(frm_GettingSTarted)


        End Sub

        ''' <summary>
        ''' Points the help form's embedded browser at the online help page and shows the form
        ''' modeless.
        ''' </summary>
        <CommandMethod("SITELEVELLERHELP")> _
        Public Sub SLHelp()
            If frm_Help.IsDisposed Then frm_Help = New Help
            frm_Help.WebBrowser1.Navigate(("http://www.contoso-software.example/component/content/article/37-software/340-site-leveller-help"))
            Application.ShowModelessDialog(frm_Help)

        End Sub

        ''' <summary>
        ''' Opens the tutorial folder in Windows Explorer. It repeats the test Set_Paths_Registry
        ''' makes but not its result: it uses the roaming bundle if that bundle's Settings folder
        ''' holds Colours.dat, otherwise the ProgramData bundle, whatever Settings_Path currently
        ''' holds.
        ''' </summary>
        <CommandMethod("SITELEVELLEROPENTUTORIALS")> _
        Public Sub aTutorial()
            Dim objShell As Object, dot As String
            objShell = CreateObject("WScript.Shell")
            dot = System.Environment.GetEnvironmentVariable("UserProfile") + "\AppData\Roaming\Autodesk\ApplicationPlugins\Contoso Site Leveller.bundle\Contents\Win64\Settings"
            If System.IO.File.Exists(dot + "\Colours.dat") Then
                dot = System.Environment.GetEnvironmentVariable("UserProfile") + "\AppData\Roaming\Autodesk\ApplicationPlugins\Contoso Site Leveller.bundle\Contents\Win64\Tutorial Files"
            Else
                dot = "C:\ProgramData\Autodesk\ApplicationPlugins\Contoso Site Leveller.bundle\Contents\Win64\Tutorial Files"
            End If
            Process.Start("explorer.exe", dot)
        End Sub
        <CommandMethod("SITELEVELLERVERSIONDETAILS")> _
        Public Sub aVersion()
        End Sub
        ''' <summary>
        ''' Adds a point object for each single-line text on a chosen layer, placed at the text's
        ''' insertion X and Y. Its Z is taken from the part of the text after a prefix. A
        ''' non-numeric prefix entry ends the command, and texts whose remainder will not convert
        ''' are skipped.
        ''' </summary>
        <CommandMethod("ContentsToHeight")> _
        Public Sub ContentsToHeight()

            Dim aaa As AcadPoint
            Dim Layer_Name, aName As String
            Dim aPrefix As String
            Dim aX, aOne As Object
            Dim Suffix As Double
            Dim x_Suffix, y As Integer

            Layer_Name = InputBox("Enter AutoCAD Layer:")
            aPrefix = InputBox("Enter existing prefix length:")
            ' A blank or cancelled input box returns an empty string, which is not numeric, so the
            ' command ends here.
            If Not IsNumeric(aPrefix) Then Exit Sub
            x_Suffix = aPrefix
            ' Model space is indexed from 0. This loop begins at item 0.
            For y = 0 To ThisDrawing.ModelSpace.Count - 1
                aX = ThisDrawing.ModelSpace.Item(y)
                aName = aX.ObjectName
                ' Only AcDbText objects count, so multiline text on the layer is passed over.
                If aName = "AcDbText" Then
                    Dim aText As AcadText = aX
                    If aText.Layer = Layer_Name Then
                        Try
                            ' Mid is 1-based and starts at the entered number: entering 3 for
                            ' "RL12.5" gives Mid from character 3, "12.5", converted to 12.5.
                            ' Entering 0 makes Mid raise an exception for every text, so no points
                            ' are added. The length argument is the whole string length, which Mid
                            ' trims to what remains.
                            Suffix = Mid(aText.TextString, x_Suffix, Len(aText.TextString))
                            aOne = aText.InsertionPoint
                            ' Index 2 of the insertion point array is the Z ordinate. It is
                            ' replaced by the parsed number before the point is created.
                            aOne(2) = Suffix
                            aaa = ThisDrawing.ModelSpace.AddPoint(aOne)

                        Catch ex As System.Exception
                        End Try
                    End If
                End If
            Next y

        End Sub
        ''' <summary>
        ''' Loads in the same order as OutputLabels, but is gated by CheckLic and ends by showing
        ''' frm_Outputs modeless instead of applying labels. Errors are swallowed silently.
        ''' </summary>
        <CommandMethod("BayOutputs")> _
        Public Sub BayOutputs()
            If CheckLic() = True Then
                Try
                    Set_Paths_Registry()
                    Open_Global_Settings()

                    Call Open_Settings_File()
                    Call Save_Settings_File()
                    Call Open_Label_Styles()
                    Call Open_Table_Styles()
                    Call Open_Bay_Arrow_Styles()
                    Call Open_Settings_File()
                    Call Check_NS()
                    If frm_Outputs.IsDisposed Then frm_Outputs = New Outputs
                    If frm_Grade_Feature_Line.IsDisposed Then frm_Grade_Feature_Line = New Grade_Feature_Line
                    Try
                        frm_Outputs.Open_Outputs_Form()
                    Catch ex As System.Exception
                    End Try
                    frm_Outputs.Load_Output_Form()
                    Application.ShowModelessDialog(frm_Outputs)
                Catch ex As System.Exception
                End Try
            End If
        End Sub
#End Region

#Region " Must Implement "
        ''' <summary>
        ''' Nothing is done at load; settings are read when each command runs.
        ''' </summary>
        Public Sub Initialize() Implements Autodesk.AutoCAD.Runtime.IExtensionApplication.Initialize
        End Sub

        ''' <summary>
        ''' Runs when AutoCAD unloads the add-in. The Civil 3D application and document references
        ''' held by the forms are cleared first. Then each form is closed in its own Try, so an
        ''' exception from one form does not stop the others from closing.
        ''' </summary>
        Public Sub Terminate() Implements Autodesk.AutoCAD.Runtime.IExtensionApplication.Terminate
            frm_Create_Edit_Bay.g_oCivilApp = Nothing
            frm_Create_Edit_Bay.g_oDocument = Nothing
            frm_Grade_Feature_Line.g_oDocument = Nothing
            Try
                frm_Colour_Picker.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_Create_Edit_Bay.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_Settings.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_Outputs.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_Grade_Feature_Line.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_Convert_Parcel_To_Bay.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_Bay_Selection.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_Create_Final_Surface.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_Select_Object.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_Batch_Report.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_Delete_Bays.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_Define_NS.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_BestFit_Report.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_VolTri.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_FlowRate.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_NewEntry.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_OverrideEntry.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_Edit_Parcel_Entry.Close()
            Catch ex As System.Exception
            End Try
            Try
                frm_Table_Preview.Close()
            Catch ex As System.Exception
            End Try

            Try
                frm_Help.Close()

            Catch ex As System.Exception

            End Try
            Try
                frm_Events.Close()
            Catch ex As System.Exception
            End Try
        End Sub


#End Region
        Private Sub callback_ObjectModified(ByVal sender As Object, ByVal e As ObjectEventArgs)
        End Sub
        Private Sub initEvents()

        End Sub
        ''' <summary>
        ''' Returns True when the application reports evaluation mode or an installed licence.
        ''' Set_Paths_Registry runs first so Settings_Path is set even for commands that call
        ''' nothing else. On the first call, the startup routine runs once and an evaluation result
        ''' returns True at once. Later calls return True if LicenseInstalled is true, or if
        ''' evaluation mode was ever seen. Otherwise the startup routine runs again and both are
        ''' checked once more.
        ''' </summary>
        Private Function CheckLic() As Boolean
            Call Set_Paths_Registry()
            Dim x As Object
            If FirstRun Then
                My.Application.MyApplication_Startup(Nothing, Nothing)
                FirstRun = False
                If My.Application._evalMode Then
                    EvalMode = True
                    Return True
                End If
            End If
            ' LicenseInstalled is held in an Object, and a true value comes back as True through
            ' implicit conversion.
            x = My.Application.LicenseInstalled
            If x Then
                Return x
            End If
            If FirstRun Then
                FirstRun = False
                If My.Application._evalMode Then
                    EvalMode = True
                    Return True
                Else
                    Return My.Application.LicenseInstalled
                End If
            End If
            ' Or evaluates both sides, so either the current evaluation flag or the one remembered
            ' from an earlier call is enough.
            If (My.Application._evalMode Or EvalMode) Then
                Return True
            End If

            ' Runs the startup routine again before the final check, so every call that is neither
            ' licensed nor in evaluation mode repeats it.
            My.Application.MyApplication_Startup(Nothing, Nothing)
            If My.Application._evalMode Then
                EvalMode = True
                Return True
            End If
            Return My.Application.LicenseInstalled

        End Function
    End Class

End Module
