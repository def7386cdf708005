' Keeps the grading settings of each feature line in "<drawing name>-SL\<line name>.dat" beside
' the drawing, computes design heights from a grade, and drives a best-fit grading run.
' Load_Grade_Form and Load_Grade_Form_BU read fixed-order fields into the form's controls, and
' Save_Grade_Form writes them back out. Height_Via_Grade and Height_Via_Grade_NO_ADD take their
' grade and hinge elevation from those controls. Controls such as jElevation, jGrade, Find_Hinge,
' jHP, Temp2, Temp3 and Temp4 carry values between calls. g_oCivilApp, which ACT_Grade_FL_Form
' sets, must be in place before ACT_Grade_FL_Form2 runs. Best_Fit_Grade chains the load and save
' steps with Grade_Bay, frm_Create_Edit_Bay and Calculate_Volumes.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Imports System.Math
Imports System.Windows.Threading


Imports Autodesk.Civil.DatabaseServices
Imports Autodesk.Aec.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput


Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from Feature_Line1's settings file, creating the folder and the file first
    ''' when they are absent. A nonzero jElevation or jGrade replaces the stored hinge elevation or
    ''' grade and is reset to 0, so each override applies to one load only.
    ''' </summary>
    Public Function Load_Grade_Form(ByRef Feature_Line1 As String)

        Dim Loaded_Feature_Line As Object
        Dim Store_First_Line As String


        Dim JOB_NAME As String
        Dim FULL_PATH As String
        Dim FULL_NAME As String

        ' Drops the last four characters of the drawing name, e.g. "Site.dwg" becomes "Site", so
        ' the folder is "<drawing path>\Site-SL".
        JOB_NAME = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)

        FULL_PATH = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & JOB_NAME & "-SL"

        ' For Feature_Line1 "FL1" this gives "<drawing path>\Site-SL\FL1.dat", the same path that
        ' FileOpen opens below.
        FULL_NAME = FULL_PATH & System.IO.Path.DirectorySeparatorChar & Feature_Line1 & ".dat"

        If PathExists(FULL_PATH, True) = True Then
        Else
            ' Builds the same path as FULL_PATH, so the file checks and reads below look in the
            ' folder created here.
            MkDir(ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & JOB_NAME & "-SL")
        End If


        ' When the file is absent, the current form is saved, then saved again under
        ' Feature_Line1 so that the file read below exists.
        If PathExists(FULL_NAME, True) = True Then
        Else
            Save_Grade_Form()
            Feature_Line.Text = Feature_Line1
            Save_Grade_Form()
        End If

        '-------------------------------------------------
        Dim Store_Hinge_Point_Ch As String
        Dim Store_Hinge_Point As String
        Dim Store_Grade As String
        Dim Store_Grade_Angle As String
        Dim Store_Design_Surface As String
        Dim Store_Natural_Surface As String
        Dim Store_Surface_or_FL As String
        Dim Store_SC_Text As String
        Dim Store_SF_Text As String
        Dim Store_NSV_Text As String
        Dim Store_TC_Text As String
        Dim Store_RT_Text As String
        Dim Store_NV_Text As String
        Dim Store_CUTHA_Text As String
        Dim Store_Cutm3_Text As String
        Dim Store_Haul_Text As String
        Dim Store_GA_X As String
        Dim Store_GA_Y As String
        Dim Store_Simple As String
        Dim Store_Bay_Area As String
        Dim Store_Bay_Elevations As String
        Dim Store_f_Dist_Extension As String
        Dim Store_f_y_intercept2 As String
        Dim Store_f_The_Gradient As String
        Dim Store_f_Perp_Gradient As String
        Dim Store_Import_Export As String
        Dim Store_aCenter_Y As String
        Dim Store_To_CUT As String
        Dim Store_To_FILL As String
        Dim Store_Feature_Line As String
        Dim Store_Defined_BDY As String
        Dim Store_DF1X As String
        Dim Store_DF1Y As String
        Dim Store_DF2X As String
        Dim Store_DF2Y As String
        Dim Store_TTC As String
        Dim Store_TTF As String
        Dim Store_Bearing As String
        Dim Store_No_label As String

        '-------------------------------------------------

        FileOpen(1, FULL_PATH & System.IO.Path.DirectorySeparatorChar & Feature_Line1 & ".dat", OpenMode.Input)

        ' Input reads delimited fields in sequence, so this order must match the writer field for
        ' field, as numbered on the right. The file must hold at least 40 fields. File number 1 is
        ' fixed, so it must not already be open elsewhere. Field 1 is read only to move past it.
        Input(1, Store_First_Line)              '1
        Input(1, Store_Hinge_Point)             '2
        Input(1, Store_Hinge_Point_Ch)          '3
        Input(1, Store_Grade)                   '4
        Input(1, Store_Grade_Angle)             '5
        Input(1, Store_Design_Surface)          '6
        Input(1, Store_Natural_Surface)         '7
        Input(1, Store_SC_Text)                 '8
        Input(1, Store_SF_Text)                 '9
        Input(1, Store_NSV_Text)                '10
        Input(1, Store_TC_Text)                 '11
        Input(1, Store_RT_Text)                 '12
        Input(1, Store_NV_Text)                 '13
        Input(1, Store_CUTHA_Text)              '14
        Input(1, Store_Cutm3_Text)              '15
        Input(1, Store_Haul_Text)               '16
        Input(1, Store_GA_X)                    '17
        Input(1, Store_GA_Y)                    '18
        Input(1, Store_Surface_or_FL)           '19
        Input(1, Store_Bay_Area)                '20
        Input(1, Store_Bay_Elevations)          '21
        Input(1, Store_f_Dist_Extension)        '22
        Input(1, Store_f_y_intercept2)          '23
        Input(1, Store_f_The_Gradient)          '24
        Input(1, Store_f_Perp_Gradient)         '25
        Input(1, Store_TTC)                     '26
        Input(1, Store_TTF)                     '27
        Input(1, Store_Defined_BDY)             '28
        Input(1, Store_DF1X)                    '29
        Input(1, Store_DF1Y)                    '30
        Input(1, Store_DF2X)                    '31
        Input(1, Store_DF2Y)                    '32
        Input(1, Store_To_CUT)                  '33
        Input(1, Store_To_FILL)                 '34
        Input(1, Store_Simple)                  '35
        Input(1, Store_Feature_Line)            '36
        Input(1, Store_aCenter_Y)               '37
        Input(1, Store_Import_Export)           '38
        Input(1, Store_Bearing)                 '39
        Input(1, Store_No_label)                '40

        FileClose(1)


        ' Temp2 keeps the stored hinge point so that ACT_Grade_FL_Form and ACT_Grade_FL_Form2 can
        ' copy it back into Hinge_Point_Ch. Hinge_Point_Ch takes field 2, while Hinge_Point_Z
        ' takes field 3 below.
        Temp2.Text = Store_Hinge_Point
        Hinge_Point_Ch.Text = Store_Hinge_Point
        ' The text is compared with 0 numerically. With jElevation "12.3456", Hinge_Point_Z
        ' becomes "12.346" and jElevation goes back to "0". With jElevation "0", the stored field
        ' 3 is used.
        If jElevation.Text = 0 Then
            Hinge_Point_Z.Text = Store_Hinge_Point_Ch
        Else
            Hinge_Point_Z.Text = FormatNumber(jElevation.Text, 3)
            jElevation.Text = 0
        End If
        ' Same one-shot override for the grade: a jGrade of "-1.5" gives a_Grade "-1.500". A
        ' jGrade of "0" keeps field 4.
        If jGrade.Text = 0 Then
            a_Grade.Text = Store_Grade
        Else
            a_Grade.Text = FormatNumber(jGrade.Text, 3)
            jGrade.Text = 0
        End If
        Grade_Angle.Text = Store_Grade_Angle
        Design_Surface.Text = Store_Design_Surface
        Natural_Surface.Text = Store_Natural_Surface
        SC_Text.Text = Store_SC_Text
        SF_Text.Text = Store_SF_Text
        NSV_Text.Text = Store_NSV_Text
        TC_Text.Text = Store_TC_Text
        RT_Text.Text = Store_RT_Text
        NV_Text.Text = Store_NV_Text
        CUTHA_Text.Text = Store_CUTHA_Text
        Cutm3_Text.Text = Store_Cutm3_Text
        Haul_Text.Text = Store_Haul_Text
        GA_X.Text = Store_GA_X
        GA_Y.Text = Store_GA_Y
        Bay_Area.Text = Store_Bay_Area
        Bay_Elevations.Text = Store_Bay_Elevations
        f_Dist_Extension.Text = Store_f_Dist_Extension
        f_y_intercept2.Text = Store_f_y_intercept2
        f_The_Gradient.Text = Store_f_The_Gradient
        f_Perp_Gradient.Text = Store_f_Perp_Gradient

        Import_Export.Text = Store_Import_Export

        To_CUT.Text = Store_To_CUT
        To_FILL.Text = Store_To_FILL

        Loaded_Feature_Line = Store_Feature_Line

        ' Field 36 is where Save_Grade_Form writes aCenter_X.
        aCenter_X.Text = Store_Feature_Line
        aCenter_Y.Text = Store_aCenter_Y

        Defined_BDY.Text = Store_Defined_BDY
        DF1X.Text = Store_DF1X
        DF1Y.Text = Store_DF1Y
        DF2X.Text = Store_DF2X
        DF2Y.Text = Store_DF2Y
        TTC.Text = Store_TTC
        TTF.Text = Store_TTF
        Bearing.Text = Store_Bearing

        ' An empty stored angle is shown as "Not Set" rather than left blank.
        If Grade_Angle.Text = "" Then
            Grade_Angle.Text = "Not Set"
        End If

        ' The field text is converted to Boolean for this test, so it must be a value that
        ' conversion accepts, such as "True" or "False".
        If Store_No_label = True Then
            No_Labels.Checked = True
        Else
            No_Labels.Checked = False
        End If

        ' Field 19 chooses between the feature-line option and the surface option. Exactly one of
        ' FL and Surface ends up checked.
        If Store_Surface_or_FL = True Then
            FL.Checked = True
            Surface.Checked = False
        Else
            FL.Checked = False
            Surface.Checked = True
        End If


        ' Simple can only be "C" or "S". Any other stored value, including empty, becomes "S". Its
        ' image is taken from CommandButton31 or CommandButton30 to match.
        Simple.Text = Store_Simple
        If Simple.Text = "C" Then
            Simple.Image = CommandButton31.Image
        Else
            Simple.Text = "S"
            Simple.Image = CommandButton30.Image
        End If

        ' The cut/fill ratio comes from Calc_Settings, not from the file.
        aCFRatio.Text = Calc_Settings.CF_Ratio

        ' Set last so the form shows the loaded line's name, even after the save sequence above
        ' changed Feature_Line.
        Feature_Line.Text = Feature_Line1

    End Function

    ''' <summary>
    ''' Reads the fixed file Bay_Backup.dat in the 38-field order Save_Grade_Form_BU writes (the
    ''' per-line file's order without Bearing and No_Labels). On Error Resume Next skips any failing
    ''' statement and carries on with the next one.
    ''' </summary>
    Public Function Load_Grade_Form_BU(ByRef Feature_Line1 As String)
        On Error Resume Next

        Dim JOB_NAME As String
        Dim FULL_PATH As String


        ' Same folder naming as Load_Grade_Form: "Site.dwg" gives the folder "Site-SL".
        JOB_NAME = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        FULL_PATH = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & JOB_NAME & "-SL"
        ' MkDir runs every time. When the folder already exists, the error is skipped by On Error
        ' Resume Next.
        MkDir(ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & JOB_NAME & "-SL")


        '-------------------------------------------------
        Dim Store_Hinge_Point_Ch As String
        Dim Store_Hinge_Point As String
        Dim Store_Grade As String
        Dim Store_Grade_Angle As String
        Dim Store_Design_Surface As String
        Dim Store_Natural_Surface As String
        Dim Store_Surface_or_FL As String
        Dim Store_SC_Text As String
        Dim Store_SF_Text As String
        Dim Store_NSV_Text As String
        Dim Store_TC_Text As String
        Dim Store_RT_Text As String
        Dim Store_NV_Text As String
        Dim Store_CUTHA_Text As String
        Dim Store_Cutm3_Text As String
        Dim Store_Haul_Text As String
        Dim Store_GA_X As String
        Dim Store_GA_Y As String
        Dim Store_Simple As String
        Dim Store_Bay_Area As String
        Dim Store_Bay_Elevations As String
        Dim Store_f_Dist_Extension As String
        Dim Store_f_y_intercept2 As String
        Dim Store_f_The_Gradient As String
        Dim Store_f_Perp_Gradient As String
        Dim Store_Import_Export As String
        Dim Store_aCenter_X As String
        Dim Store_aCenter_Y As String
        Dim Store_To_CUT As String
        Dim Store_To_FILL As String
        Dim Store_Feature_Line As String
        Dim Store_Defined_BDY As String
        Dim Store_DF1X As String
        Dim Store_DF1Y As String
        Dim Store_DF2X As String
        Dim Store_DF2Y As String
        Dim Store_TTC As String
        Dim Store_TTF As String
        Dim Store_Bearing As String
        Dim Store_No_lable As String
        '-------------------------------------------------

        FileOpen(1, FULL_PATH & System.IO.Path.DirectorySeparatorChar & "Bay_Backup.dat", OpenMode.Input)

        ' Unlike the per-line file, field 1 here is read into Store_Feature_Line and then not
        ' used. Only 38 fields are read, so Bearing and No_Labels keep whatever values they held
        ' before this call.
        Input(1, Store_Feature_Line)            '1
        Input(1, Store_Hinge_Point)             '2
        Input(1, Store_Hinge_Point_Ch)          '3
        Input(1, Store_Grade)                   '4
        Input(1, Store_Grade_Angle)             '5
        Input(1, Store_Design_Surface)          '6
        Input(1, Store_Natural_Surface)         '7
        Input(1, Store_SC_Text)                 '8
        Input(1, Store_SF_Text)                 '9
        Input(1, Store_NSV_Text)                '10
        Input(1, Store_TC_Text)                 '11
        Input(1, Store_RT_Text)                 '12
        Input(1, Store_NV_Text)                 '13
        Input(1, Store_CUTHA_Text)              '14
        Input(1, Store_Cutm3_Text)              '15
        Input(1, Store_Haul_Text)               '16
        Input(1, Store_GA_X)                    '17
        Input(1, Store_GA_Y)                    '18
        Input(1, Store_Surface_or_FL)           '19
        Input(1, Store_Bay_Area)                '20
        Input(1, Store_Bay_Elevations)          '21
        Input(1, Store_f_Dist_Extension)        '22
        Input(1, Store_f_y_intercept2)          '23
        Input(1, Store_f_The_Gradient)          '24
        Input(1, Store_f_Perp_Gradient)         '25
        Input(1, Store_TTC)                     '26
        Input(1, Store_TTF)                     '27
        Input(1, Store_Defined_BDY)             '28
        Input(1, Store_DF1X)                    '29
        Input(1, Store_DF1Y)                    '30
        Input(1, Store_DF2X)                    '31
        Input(1, Store_DF2Y)                    '32
        Input(1, Store_To_CUT)                  '33
        Input(1, Store_To_FILL)                 '34
        Input(1, Store_Simple)                  '35
        Input(1, Store_aCenter_X)               '36
        Input(1, Store_aCenter_Y)               '37
        Input(1, Store_Import_Export)           '38

        FileClose(1)

        ' Same hinge-point mapping and one-shot jElevation/jGrade overrides as in Load_Grade_Form.
        ' If a read above failed, its variable stays Nothing and the control receives empty text.
        Temp2.Text = Store_Hinge_Point
        Hinge_Point_Ch.Text = Store_Hinge_Point
        If jElevation.Text = 0 Then
            Hinge_Point_Z.Text = Store_Hinge_Point_Ch
        Else
            Hinge_Point_Z.Text = FormatNumber(jElevation.Text, 3)
            jElevation.Text = 0
        End If
        If jGrade.Text = 0 Then
            a_Grade.Text = Store_Grade
        Else
            a_Grade.Text = FormatNumber(jGrade.Text, 3)
            jGrade.Text = 0
        End If
        Grade_Angle.Text = Store_Grade_Angle
        Design_Surface.Text = Store_Design_Surface
        Natural_Surface.Text = Store_Natural_Surface
        SC_Text.Text = Store_SC_Text
        SF_Text.Text = Store_SF_Text
        NSV_Text.Text = Store_NSV_Text
        TC_Text.Text = Store_TC_Text
        RT_Text.Text = Store_RT_Text
        NV_Text.Text = Store_NV_Text
        CUTHA_Text.Text = Store_CUTHA_Text
        Cutm3_Text.Text = Store_Cutm3_Text
        Haul_Text.Text = Store_Haul_Text
        GA_X.Text = Store_GA_X
        GA_Y.Text = Store_GA_Y
        Bay_Area.Text = Store_Bay_Area
        Bay_Elevations.Text = Store_Bay_Elevations
        f_Dist_Extension.Text = Store_f_Dist_Extension
        f_y_intercept2.Text = Store_f_y_intercept2
        f_The_Gradient.Text = Store_f_The_Gradient
        f_Perp_Gradient.Text = Store_f_Perp_Gradient

        To_CUT.Text = Store_To_CUT
        To_FILL.Text = Store_To_FILL
        Import_Export.Text = Store_Import_Export
        ' Here field 36 goes straight into aCenter_X, the same placement that Load_Grade_Form
        ' gives it.
        aCenter_X.Text = Store_aCenter_X
        aCenter_Y.Text = Store_aCenter_Y

        Defined_BDY.Text = Store_Defined_BDY
        DF1X.Text = Store_DF1X
        DF1Y.Text = Store_DF1Y
        DF2X.Text = Store_DF2X
        DF2Y.Text = Store_DF2Y
        TTC.Text = Store_TTC
        TTF.Text = Store_TTF

        If Grade_Angle.Text = "" Then
            Grade_Angle.Text = "Not Set"
        End If

        If Store_Surface_or_FL = True Then
            FL.Checked = True
            Surface.Checked = False
        Else
            FL.Checked = False
            Surface.Checked = True
        End If


        ' Same "C"/"S" rule for Simple as in Load_Grade_Form.
        Simple.Text = Store_Simple
        If Simple.Text = "C" Then
            Simple.Image = CommandButton31.Image
        Else
            Simple.Text = "S"
            Simple.Image = CommandButton30.Image
        End If

        '------------------ 22 Oct 2024 ----------------------
        Dim Temp_Cut As Double
        ' Only the first two characters of TC_Text are converted. "12.5" gives 12, which is above
        ' 0, so green. "-3" gives -3, so red. "0.4" gives "0.", which is 0, so red. The colour
        ' applies to NSV_Text, not TC_Text. If the conversion fails, the error is skipped and
        ' Temp_Cut keeps its earlier value, which starts at 0.
        Temp_Cut = Mid(TC_Text.Text, 1, 2)
        If Temp_Cut > 0 Then
            NSV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)     '32768 = Green
        Else
            NSV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(128)       '128 = red
        End If

        ' Same two-character test, this time colouring NV_Text from its own text.
        Temp_Cut = Mid(NV_Text.Text, 1, 2)
        If Temp_Cut > 0 Then
            NV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)     '32768 = Green
        Else
            NV_Text.ForeColor = System.Drawing.ColorTranslator.FromOle(128)       '128 = red
        End If

        ' The loaded backup is written out again to Feature_Line1's file.
        Feature_Line.Text = Feature_Line1
        Save_Grade_Form()


    End Function

    ''' <summary>
    ''' Finds where the line of slope The_Gradient through (X, Y) meets the line y = Perp_Gradient·x
    ''' + Y_Intercept2. It then adds the grade times that distance to Hinge_Point_Z and offsets the
    ''' sum by dist_extension. The result is rounded to 2 decimals.
    ''' </summary>
    Public Function Height_Via_Grade(ByRef dist_extension As Double, ByRef Y_Intercept2 As Double, ByRef The_Gradient As Double, ByRef Perp_Gradient As Double, ByRef X As Double, ByRef Y As Double) As Double

        Dim xy As Object
        Dim X_n_Y_Intercept() As Object = {X, Y}
        Dim The_Y_Intercept As Double                                               'Calculate The_Y_Intercept (b) of the first pipe
        ' b = Y − m·X, the intercept of the line through the given point.
        The_Y_Intercept = X_n_Y_Intercept(1) - The_Gradient * X_n_Y_Intercept(0)

        Dim The_New_Y_Intercept As Double                                           'Calculate new The_Y_Intercept because of a different Gradient
        The_New_Y_Intercept = Y_Intercept2 - The_Y_Intercept

        Dim xbot As Double
        ' With equal gradients the lines are parallel, xbot is 0, and the Double division below
        ' gives a value that is not finite.
        xbot = -Perp_Gradient + The_Gradient

        Dim xtop As Double
        Dim New_X As Object

        ' x = (c − b)/(m − p). For example, with m = 1, X = Y = 0 (so b = 0), p = −1 and c = 4, x
        ' = 4/2 = 2 and xy = 2. The distance xtop is then √8 ≈ 2.828.
        New_X = The_New_Y_Intercept / xbot  'new ipoint:
        xy = (The_Gradient * New_X) + The_Y_Intercept
        xtop = Sqrt(((X_n_Y_Intercept(0) - New_X) * (X_n_Y_Intercept(0) - New_X)) + ((X_n_Y_Intercept(1) - xy) * (X_n_Y_Intercept(1) - xy))) 'distance from start point to new intersection point

        Dim Slope As Double

        ' The exact caption string marks slope mode, where a_Slope1 "50" gives 1/50 = 0.02. In
        ' grade mode, a_Grade "2" gives 2/100 = 0.02.
        If Change_GS.Text = "Slope           -1:" Then
            Slope = 1 / a_Slope1.Text
        Else
            Slope = CDbl(a_Grade.Text) / 100
        End If

        Dim Gradient1 As Double
        Gradient1 = Slope

        ' The branch depends on the sign of a_Grade even in slope mode. When a_Grade's sign
        ' matches the slope and dist_extension ≥ 0, both branches equal Z + (xtop −
        ' dist_extension)·slope. For example, Z = 100, xtop = 2.828, slope 0.02 and extension 0.5
        ' give 100 + 0.0566 − 0.01 = 100.0466.
        If a_Grade.Text < 0 Then
            Height_Via_Grade = Hinge_Point_Z.Text + (xtop * Gradient1) + (Math.Abs(dist_extension * Gradient1))
        Else
            Height_Via_Grade = Hinge_Point_Z.Text + (xtop * Gradient1) - (Math.Abs(dist_extension * Gradient1))
        End If
        ' FormatNumber gives the text "100.05", which is converted back into the Double result.
        Height_Via_Grade = FormatNumber(Height_Via_Grade, 2)

    End Function
    ''' <summary>
    ''' Same intersection and height formula as Height_Via_Grade, but it takes Single coordinates
    ''' and returns the height without rounding. The local Height_Via_Grade hides the sibling
    ''' function's name inside this body.
    ''' </summary>
    Public Function Height_Via_Grade_NO_ADD(ByRef dist_extension As Double, ByRef Y_Intercept2 As Double, ByRef The_Gradient As Double, ByRef Perp_Gradient As Double, ByRef X As Single, ByRef Y As Single) As Double

        Dim xy As Object

        Dim X_n_Y_Intercept() As Object = {X, Y}

        Dim The_Y_Intercept As Double                                           'Calculate The_Y_Intercept (b) of the first pipe
        The_Y_Intercept = Y - The_Gradient * X

        Dim The_New_Y_Intercept As Double                                       'Calculate new The_Y_Intercept because of a different Gradient
        The_New_Y_Intercept = Y_Intercept2 - The_Y_Intercept

        Dim xbot As Double
        xbot = -Perp_Gradient + The_Gradient

        Dim xtop As Double
        Dim New_X As Object

        New_X = The_New_Y_Intercept / xbot  'new ipoint:
        xy = (The_Gradient * New_X) + The_Y_Intercept
        xtop = Sqrt(((X - New_X) * (X - New_X)) + ((Y - xy) * (Y - xy))) 'distance from start point to new intersection point

        Dim Slope As Double

        If Change_GS.Text = "Slope           -1:" Then
            Slope = 1 / a_Slope1.Text
        Else
            Slope = CDbl(a_Grade.Text) / 100
        End If

        Dim Gradient1 As Double
        Gradient1 = Slope

        Dim Height_Via_Grade As Double
        If a_Grade.Text < 0 Then
            Height_Via_Grade = Hinge_Point_Z.Text + (xtop * Gradient1) + (Math.Abs(dist_extension * Gradient1))
        Else
            Height_Via_Grade = Hinge_Point_Z.Text + (xtop * Gradient1) - (Math.Abs(dist_extension * Gradient1))
        End If

        Return Height_Via_Grade

    End Function

    Public Function ACT_Grade_FL_Form() As Object

        Dim Surfaces_Result As String = Load_Surfaces()

        Dim AcDoc As Object = ThisDrawing.Application

        Dim Civil_App_Ok As Object

        Dim generic_interop_app As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
        ' Gets the Civil land application through the AutoCAD interop object and stores it in the
        ' shared g_oCivilApp, which ACT_Grade_FL_Form2 reads later. A Nothing result shows a
        ' message and ends the function.
        g_oCivilApp = generic_interop_app.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Civil_App_Ok = False
            Exit Function
        End If

        g_oDocument = g_oCivilApp.ActiveDocument

        Dim oSSet As AcadSelectionSet
        Dim oAeccFeatureLine As AeccLandFeatureLine
        Dim oEntTemp As Object
        Dim Temp_Surface_Selection As String
        Dim i As Integer

        Feature_Line.Items.Clear()

        Dim Count As Integer

        Count = 1

        oSSet = Nothing
        'flag filter Features Lines surface
        oSSet = SetSelection("*FEATURE*")
        ' Of the selected objects, only those whose ObjectName is "AeccDbFeatureLine" are listed
        ' by display name. Count puts just the first match into Feature_Line.Text.
        For i = 0 To oSSet.Count - 1

            oEntTemp = oSSet.Item(i)

            Temp_Surface_Selection = oEntTemp.ObjectName
            If Temp_Surface_Selection = "AeccDbFeatureLine" Then

                oAeccFeatureLine = oEntTemp

                Feature_Line.Items.Add(oAeccFeatureLine.DisplayName)

                If Count = 1 Then
                    Feature_Line.Text = oAeccFeatureLine.DisplayName
                    Count = Count + 1
                End If
            End If
        Next

        ' Both Feature_Line and Design_Surface end up with Temp3.Text, replacing the first-match
        ' name set in the loop.
        Feature_Line.Text = Temp3.Text
        Design_Surface.Text = Temp3.Text
        Try
            ' Find_Hinge "1" is a one-shot request to select the hinge index held in jHP, and it
            ' is cleared at once. Otherwise the hinge text saved in Temp2 by the loaders is
            ' restored.
            If Find_Hinge.Text = 1 Then
                Find_Hinge.Text = 0
                Hinge_Point_Ch.SelectedIndex = jHP.Text
            Else
                Hinge_Point_Ch.Text = Temp2.Text
            End If


            ' Switches slope mode to grade mode. a_Slope1 "50" gives a_Grade 1/50·100 = 2. The
            ' caption changes to the grade string that the height functions test.
            If Change_GS.Text = "Slope           -1:" Then
                a_Grade.Text = (1 / a_Slope1.Text) * 100
                Grade_Sign.Visible = True
                Change_GS.Text = "Grade            -"
            End If

            ' Shows only the frame that matches the FL/Surface choice.
            If FL.Checked = True Then
                FL_Frame.Visible = True
                Surface_Frame.Visible = False
            Else
                FL_Frame.Visible = False
                Surface_Frame.Visible = True
            End If

            Try
                Dim c_Temp As Double
                Dim d_Temp As Double
                ' Derives the slope ratio back from the grade. a_Grade "2" gives 50, and "3" gives
                ' 33.33, which rounds to 33. A non-numeric grade is caught by the inner Try and
                ' leaves a_Slope1 unchanged. An error earlier in the outer Try silently skips the
                ' remaining steps.
                d_Temp = a_Grade.Text
                c_Temp = CStr((1 / a_Grade.Text) * 100)
                c_Temp = Math.Round(c_Temp, 0, MidpointRounding.AwayFromZero)

                a_Slope1.Text = c_Temp

            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Uses g_oCivilApp, so ACT_Grade_FL_Form must have run first. Feature_Line holds FL_Name only
    ''' until it is overwritten with Temp3.Text.
    ''' </summary>
    Public Function ACT_Grade_FL_Form2(ByVal FL_Name As String)

        g_oDocument = g_oCivilApp.ActiveDocument

        Feature_Line.Items.Clear()
        Feature_Line.Text = FL_Name


        Feature_Line.Text = Temp3.Text
        Design_Surface.Text = Temp3.Text
        Try
            ' Same one-shot Find_Hinge/jHP handling as in ACT_Grade_FL_Form. Any error is caught
            ' and ignored.
            If Find_Hinge.Text = 1 Then
                Find_Hinge.Text = 0
                Hinge_Point_Ch.SelectedIndex = jHP.Text
            Else
                Hinge_Point_Ch.Text = Temp2.Text
            End If
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' The order is: switch to grade mode, reload and save the settings, run Grade_Bay with a zero
    ''' height, save, build the grid, find the best fit, then save and calculate volumes. Any
    ''' exception ends the run with its message and the caption reset.
    ''' </summary>
    Public Function Best_Fit_Grade()

        Try

            ' Same slope-to-grade switch as in ACT_Grade_FL_Form. The load that follows then
            ' replaces a_Grade with the stored grade, unless jGrade is nonzero.
            If Change_GS.Text = "Slope           -1:" Then
                a_Grade.Text = (1 / a_Slope1.Text) * 100
                Grade_Sign.Visible = True
                Change_GS.Text = "Grade            -"
            End If

            Load_Grade_Form(Feature_Line.Text)

            ' Empty height or grade become 0, so the Double conversions below do not fail.
            If Hinge_Point_Z.Text = "" Then
                Hinge_Point_Z.Text = 0
            End If
            If a_Grade.Text = "" Then
                a_Grade.Text = 0
            End If

            '-----------------------------------------------
            'BEST GRADE


            frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text

            ' Limits the other form's design-surface list to the single surface of this line.
            frm_Create_Edit_Bay.Design_Surface.Items.Clear()
            frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
            frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text

            Dim Temp_Hinge_Point_Z As Double
            Dim Temp_Hinge_Point_Ch As String
            Dim Temp_Feature_Line1 As String
            Dim Temp_Grade As Double
            Dim Temp_GA_X As Double
            Dim Temp_GA_Y As Double
            Dim Temp_Hinge_Index As Integer
            Dim Temp_Hinge_Count As Integer

            Save_Grade_Form()

            ' Zeroing before the captures means Temp_Hinge_Point_Z is always 0 when passed to
            ' Grade_Bay.
            Hinge_Point_Z.Text = 0
            Temp_Hinge_Point_Ch = Hinge_Point_Ch.Text        'Store orginal (TEMPORARILY) to prevent earlier calcualtion messing errors later
            Temp_Feature_Line1 = Feature_Line.Text
            Temp_Hinge_Index = Hinge_Point_Ch.SelectedIndex
            Temp_GA_X = GA_X.Text
            Temp_GA_Y = GA_Y.Text
            Temp_Hinge_Count = Hinge_Point_Ch.Items.Count
            Temp_Grade = a_Grade.Text
            Temp_Hinge_Point_Z = Hinge_Point_Z.Text

            ' Grade_Bay receives the line name, the hinge index and count, GA_X/GA_Y, the grade, a
            ' height of 0 and the design surface, all captured from the controls just above.
            Grade_Bay(Temp_Feature_Line1, Temp_Hinge_Index, Temp_GA_X, Temp_GA_Y, Temp_Hinge_Count, Temp_Grade, Temp_Hinge_Point_Z, Design_Surface.Text)

            ' Copies Hinge_Pont_Z.Text (a different control) into Hinge_Point_Z. Temp4 records the
            ' hinge index before each save.
            Hinge_Point_Z.Text = Hinge_Pont_Z.Text
            Temp4.Text = Hinge_Point_Ch.SelectedIndex
            Save_Grade_Form()

            ' The form caption doubles as a progress message and is set back to "Create/Edit Bay"
            ' at the end or on error.
            Text = "Calculating Volumes..."

            ' Global_Settings.GS is passed as both grid spacings.
            frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Design_Surface.Text, "1", Natural_Surface.Text)

            Text = "Calculating Balance..."
            frm_Create_Edit_Bay.Find_Best_Fit(Global_Settings.Min_Grade, 50, 0.01, 100, 0.005, -0.5)

            Text = "Re-calculating Volumes..."
            Temp4.Text = Hinge_Point_Ch.SelectedIndex
            ' Saving after Find_Best_Fit puts the current form values in the file before
            ' Calculate_Volumes runs.
            Save_Grade_Form()

            Calculate_Volumes(Design_Surface.Text, Natural_Surface.Text)
            Text = "Create/Edit Bay"
            Temp4.Text = Hinge_Point_Ch.SelectedIndex
            Temp4.Text = Hinge_Point_Ch.SelectedIndex
            Save_Grade_Form()
        Catch ex As Exception
            ' Restores the caption so a failed run does not leave a progress message showing.
            Text = "Create/Edit Bay"
            MsgBox(ex.Message)
        End Try

    End Function

End Class
