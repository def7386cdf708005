' Saves and restores a feature line's grading settings as comma-delimited text files in a folder
' beside the current drawing, and computes design heights from those settings. Each feature line
' has its own .dat file named from the Feature_Line box, and a single Bay_Backup.dat holds a copy
' that lacks the bearing and label fields. The loaders read fields by position with Input, in the
' order WriteLine wrote them, so any new field must be added to a writer and its matching reader
' at the same place. Loading a line that has no file first creates one from the current form, so a
' new line starts with the current settings.
Imports System.IO
Imports System.Math
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Interop
Imports Microsoft.VisualBasic
Imports Autodesk.AutoCAD.ApplicationServices.Application

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes 40 fields to &lt;drawing&gt;-SL\&lt;Feature_Line&gt;.dat, and errors are ignored
    ''' throughout.
    ''' </summary>
    Public Function Save_Grade_Form()

        On Error Resume Next

        Dim Dwg_Name1 As String
        Dim Save_Path1 As String

        ' The file name comes from Feature_Line.Text, so an empty name writes nothing.
        If Feature_Line.Text = "" Then Exit Function
        ' Drops the last four characters of the drawing name, which is its extension, so a drawing
        ' named "Site.dwg" saves into "<path>\Site-SL".
        Dwg_Name1 = Microsoft.VisualBasic.Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Save_Path1 = ThisDrawing.Path + "\" + Dwg_Name1 + "-SL"
        If PathExists(Save_Path1, True) = True Then
        Else
            MkDir(ThisDrawing.Path + "\" + Dwg_Name1 + "-SL")
        End If
        ' Deletes any earlier file; if none exists, On Error Resume Next skips the error.
        Kill(Save_Path1 + "\" + CStr(Me.Feature_Line.Text) + ".dat")
        FileOpen(1, Save_Path1 + "\" + CStr(Me.Feature_Line.Text) + ".dat", OpenMode.Output)
        Dim R As Integer = 1
        ' R holds file number 1, matching the FileOpen above. Load_Grade_Form reads these fields
        ' back in exactly this order.
        WriteLine(R, Feature_Line.Text, Hinge_Point_Ch.Text, Hinge_Point_Z.Text, a_Grade.Text, Grade_Angle.Text,
              Design_Surface.Text, Natural_Surface.Text, SC_Text.Text, SF_Text.Text, NSV_Text.Text, TC_Text.Text, RT_Text.Text, NV_Text.Text, CUTHA_Text.Text, Cutm3_Text.Text, Haul_Text.Text,
              GA_X.Text, GA_Y.Text, FL.Checked.ToString, Bay_Area.Text, Bay_Elevations.Text,
              f_Dist_Extension.Text, f_y_intercept2.Text, f_The_Gradient.Text, f_Perp_Gradient.Text,
              TTC.Text, TTF.Text, Defined_BDY.Text, DF1X.Text, DF1Y.Text, DF2X.Text, DF2Y.Text, To_CUT.Text, To_FILL.Text, Simple.Text,
              aCenter_X.Text, aCenter_Y.Text, Import_Export.Text, Bearing.Text, No_Labels.Checked.ToString)
        FileClose(1)

    End Function
    ''' <summary>
    ''' Reports whether Dir finds a match for Pathname. Callers pass True, which also matches plain
    ''' files, so Load_Grade_Form uses it to test for a .dat file too.
    ''' </summary>
    Public Function PathExists(ByVal Pathname As String, _
         Optional ByVal IsFolder As Boolean = False) As Boolean
        PathExists = (Dir(Pathname, vbReadOnly + vbHidden + vbSystem + vbArchive + _
       IIf(IsFolder, vbDirectory, vbNormal)) <> "")
    End Function
    ''' <summary>
    ''' Writes the same fields as Save_Grade_Form, minus Bearing and No_Labels, to the fixed file
    ''' Bay_Backup.dat. Output mode replaces any earlier backup.
    ''' </summary>
    Public Function Save_Grade_Form_BU()

        On Error Resume Next

        Dim Dwg_Name1 As String
        Dim Save_Path1 As String

        If Feature_Line.Text = "" Then Exit Function
        Dwg_Name1 = Microsoft.VisualBasic.Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Save_Path1 = ThisDrawing.Path + "\" + Dwg_Name1 + "-SL"
        ' MkDir runs even when the folder already exists; On Error Resume Next absorbs that error.
        MkDir(ThisDrawing.Path + "\" + Dwg_Name1 + "-SL")
        FileOpen(1, Save_Path1 + "\Bay_Backup.dat", OpenMode.Output)
        Dim R As Integer = 1
        ' Writes 38 fields. Load_Grade_Form_BU must read exactly this sequence.
        WriteLine(R, Feature_Line.Text, Hinge_Point_Ch.Text, Hinge_Point_Z.Text, a_Grade.Text, Grade_Angle.Text,
              Design_Surface.Text, Natural_Surface.Text, SC_Text.Text, SF_Text.Text, NSV_Text.Text, TC_Text.Text, RT_Text.Text, NV_Text.Text, CUTHA_Text.Text, Cutm3_Text.Text, Haul_Text.Text,
              GA_X.Text, GA_Y.Text, FL.Checked.ToString, Bay_Area.Text, Bay_Elevations.Text,
              f_Dist_Extension.Text, f_y_intercept2.Text, f_The_Gradient.Text, f_Perp_Gradient.Text,
              TTC.Text, TTF.Text, Defined_BDY.Text, DF1X.Text, DF1Y.Text, DF2X.Text, DF2Y.Text, To_CUT.Text, To_FILL.Text, Simple.Text,
              aCenter_X.Text, aCenter_Y.Text, Import_Export.Text)
        FileClose(1)

    End Function
    ''' <summary>
    ''' Fills the form from &lt;drawing&gt;-SL\&lt;Feature_Line1&gt;.dat. This routine has no error
    ''' trap, so a missing or short file raises an exception.
    ''' </summary>
    Public Function Load_Grade_Form(ByRef Feature_Line1 As String)

        Dim Dwg_Name1 As String
        Dim Save_Path1 As String
        Dim Save_Path2 As String
        Dim A0 As String
        Dim B As String
        Dim C As String
        Dim D As String
        Dim E As String
        Dim F As String
        Dim G As String
        Dim H As String
        Dim I As String
        Dim J As String
        Dim K As String
        Dim L As String
        Dim M As String
        Dim N As String
        Dim O As String
        Dim P As String
        Dim Q As String
        Dim R As String
        Dim S As String
        Dim T As String
        Dim U As String
        Dim W As String
        Dim X As String
        Dim Y As String
        Dim Z As String
        Dim AA As String
        Dim AB As String
        Dim AC As String
        Dim AD As String
        Dim AE As String
        Dim AF As String
        Dim AG As String
        Dim AH As String
        Dim AI As String
        Dim AJ As String
        Dim AK As String
        Dim AL As String
        Dim AM As String
        Dim AN As String
        Dim AO As String
        Dim Centre_X_Value As Object
        Dwg_Name1 = Microsoft.VisualBasic.Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Save_Path1 = ThisDrawing.Path + "\" + Dwg_Name1 + "-SL"
        Save_Path2 = Save_Path1 + "\" + Feature_Line1 + ".dat"
        If PathExists(Save_Path1, True) = True Then
        Else
            MkDir(ThisDrawing.Path + "\" + Dwg_Name1 + "-SL")
        End If
        ' When the line has no file yet, the first save stores the current form under its old
        ' name. Renaming and saving again then creates the new file with the current values.
        If PathExists(Save_Path2, True) = True Then
        Else
            Save_Grade_Form()
            Feature_Line.Text = Feature_Line1
            Save_Grade_Form()
        End If
        FileOpen(1, Save_Path1 + "\" + Feature_Line1 + ".dat", OpenMode.Input)
        ' Fields are read in write order. A0 receives the stored line name, which is not used;
        ' Feature_Line1 is applied at the end instead.
        Input(1, A0)
        Input(1, L)
        Dim temp_Z As Double
        Input(1, X)
        Input(1, AI)
        Input(1, AK)
        Input(1, AL)
        Input(1, AM)
        Input(1, AN)
        Input(1, AO)
        Input(1, B)
        Input(1, C)
        Input(1, D)
        Input(1, E)
        Input(1, F)
        Input(1, G)
        Input(1, H)
        Input(1, I)
        Input(1, J)
        Input(1, K)
        Input(1, M)
        Input(1, N)
        Input(1, O)
        Input(1, P)
        Input(1, Q)
        Input(1, R)
        Input(1, S)
        Input(1, T)
        Input(1, U)
        Input(1, W)
        Input(1, Y)
        Input(1, Z)
        Input(1, AA)
        Input(1, AB)
        Input(1, AC)
        Input(1, AD)
        Input(1, AE)
        Input(1, AF)
        Input(1, AG)
        Input(1, AH)
        Input(1, AJ)
        FileClose(1)

        Temp2.Text = L
        Hinge_Point_Ch.Text = L
        ' A non-zero jElevation overrides the stored hinge height. It is rounded to three
        ' decimals, for example 12.3456 becomes "12.346", and then reset to 0 so it applies only
        ' once.
        If jElevation.Text = 0 Then
            Hinge_Point_Z.Text = X
        Else
            Hinge_Point_Z.Text = FormatNumber(jElevation.Text, 3)
            jElevation.Text = 0
        End If
        ' jGrade overrides the stored grade in the same way and is likewise cleared after use.
        If jGrade.Text = 0 Then
            a_Grade.Text = AI
        Else
            a_Grade.Text = FormatNumber(jGrade.Text, 3)
            jGrade.Text = 0
        End If
        Grade_Angle.Text = AK
        Design_Surface.Text = AL
        Natural_Surface.Text = AM
        SC_Text.Text = AN
        SF_Text.Text = AO
        NSV_Text.Text = B
        TC_Text.Text = C
        RT_Text.Text = D
        NV_Text.Text = E
        CUTHA_Text.Text = F
        Cutm3_Text.Text = G
        Haul_Text.Text = H
        GA_X.Text = I
        GA_Y.Text = J
        Bay_Area.Text = M
        Bay_Elevations.Text = N
        f_Dist_Extension.Text = O
        f_y_intercept2.Text = P
        f_The_Gradient.Text = Q
        f_Perp_Gradient.Text = R
        Import_Export.Text = AG
        To_CUT.Text = AB
        To_FILL.Text = AC
        aCenter_X.Text = AE
        aCenter_Y.Text = AF
        Defined_BDY.Text = U
        DF1X.Text = W
        DF1Y.Text = Y
        DF2X.Text = Z
        DF2Y.Text = AA
        TTC.Text = S
        TTF.Text = T
        Bearing.Text = AH
        ' A blank stored angle shows as "Not Set".
        If Grade_Angle.Text = "" Then Grade_Angle.Text = "Not Set"
        ' AJ and K hold "True" or "False" from Checked.ToString, which VB converts to Boolean
        ' here.
        If AJ Then No_Labels.Checked = True Else No_Labels.Checked = False
        ' FL and Surface are kept opposite: one checked, the other clear.
        If K Then
            FL.Checked = True
            Surface.Checked = False
        Else
            FL.Checked = False
            Surface.Checked = True
        End If
        Simple.Text = AD
        ' Any value other than "C" is normalised to "S", so the button only ever shows one of two
        ' states.
        If Simple.Text = "C" Then
            Simple.Image = CommandButton31.Image
        Else
            Simple.Text = "S"
            Simple.Image = CommandButton30.Image
        End If
        aCFRatio.Text = Calc_Settings.CF_Ratio
        ' Set last, so that later saves write to this line's file.
        Feature_Line.Text = Feature_Line1

    End Function
    ''' <summary>
    ''' Restores the form from Bay_Backup.dat and then saves it under Feature_Line1. Bearing and
    ''' No_Labels keep their current values because the backup does not store them.
    ''' </summary>
    Public Function Load_Grade_Form_BU(ByRef Feature_Line1 As String)

        On Error Resume Next

        Dim Dwg_Name1 As String
        Dim Save_Path1 As String
        Dim A0 As String
        Dim B As String
        Dim C As String
        Dim D As String
        Dim E As String
        Dim F As String
        Dim G As String
        Dim H As String
        Dim I As String
        Dim J As String
        Dim K As String
        Dim L As String
        Dim M As String
        Dim N As String
        Dim O As String
        Dim P As String
        Dim Q As String
        Dim R As String
        Dim S As String
        Dim T As String
        Dim U As String
        Dim W As String
        Dim X As String
        Dim Y As String
        Dim Z As String
        Dim AA As String
        Dim AB As String
        Dim AC As String
        Dim AD As String
        Dim AE As String
        Dim AF As String
        Dim AG As String
        Dim AH As String
        Dim AI As String
        Dim AJ As String
        Dim AK As String
        Dim AL As String
        Dim AM As String
        Dim Centre_X_Value As Object
        Dwg_Name1 = Microsoft.VisualBasic.Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Save_Path1 = ThisDrawing.Path + "\" + Dwg_Name1 + "-SL"
        MkDir(ThisDrawing.Path + "\" + Dwg_Name1 + "-SL")
        FileOpen(1, Save_Path1 + "\Bay_Backup.dat", OpenMode.Input)
        Input(1, A0)
        Input(1, L)
        Dim temp_Z As Double
        Input(1, X)
        ' This field order matches Save_Grade_Form_BU, which has no Bearing or No_Labels fields.
        Input(1, AH)
        Input(1, AI)
        Input(1, AJ)
        Input(1, AK)
        Input(1, AL)
        Input(1, AM)
        Input(1, B)
        Input(1, C)
        Input(1, D)
        Input(1, E)
        Input(1, F)
        Input(1, G)
        Input(1, H)
        Input(1, I)
        Input(1, J)
        Input(1, K)
        Input(1, M)
        Input(1, N)
        Input(1, O)
        Input(1, P)
        Input(1, Q)
        Input(1, R)
        Input(1, S)
        Input(1, T)
        Input(1, U)
        Input(1, W)
        Input(1, Y)
        Input(1, Z)
        Input(1, AA)
        Input(1, AB)
        Input(1, AC)
        Input(1, AD)
        Input(1, AE)
        Input(1, AF)
        Input(1, AG)
        FileClose(1)
        Temp2.Text = L
        Hinge_Point_Ch.Text = L
        If jElevation.Text = 0 Then
            Hinge_Point_Z.Text = X
        Else
            Hinge_Point_Z.Text = FormatNumber(jElevation.Text, 3)
            jElevation.Text = 0
        End If
        If jGrade.Text = 0 Then
            a_Grade.Text = AH
        Else
            a_Grade.Text = FormatNumber(jGrade.Text, 3)
            jGrade.Text = 0
        End If
        Grade_Angle.Text = AI
        Design_Surface.Text = AJ
        Natural_Surface.Text = AK
        SC_Text.Text = AL
        SF_Text.Text = AM
        NSV_Text.Text = B
        TC_Text.Text = C
        RT_Text.Text = D
        NV_Text.Text = E
        CUTHA_Text.Text = F
        Cutm3_Text.Text = G
        Haul_Text.Text = H
        GA_X.Text = I
        GA_Y.Text = J
        Bay_Area.Text = M
        Bay_Elevations.Text = N
        f_Dist_Extension.Text = O
        f_y_intercept2.Text = P
        f_The_Gradient.Text = Q
        f_Perp_Gradient.Text = R
        To_CUT.Text = AB
        To_FILL.Text = AC
        Import_Export.Text = AG
        aCenter_X.Text = AE
        aCenter_Y.Text = AF
        Defined_BDY.Text = U
        DF1X.Text = W
        DF1Y.Text = Y
        DF2X.Text = Z
        DF2Y.Text = AA
        TTC.Text = S
        TTF.Text = T
        If Grade_Angle.Text = "" Then Grade_Angle.Text = "Not Set"
        If K Then
            FL.Checked = True
            Surface.Checked = False
        Else
            FL.Checked = False
            Surface.Checked = True
        End If
        Simple.Text = AD
        If Simple.Text = "C" Then
            Simple.Image = CommandButton31.Image
        Else
            Simple.Text = "S"
            Simple.Image = CommandButton30.Image
        End If
        ' Colours NSV_Text by the sign of the first two characters of B. For "5.3", Mid gives
        ' "5.", which is greater than 0, so it gets the first colour. For "-12.5", Mid gives "-1",
        ' so it gets the second colour.
        If Mid(B, 1, 2) > 0 Then
            NSV_Text.ForeColor = ColorTranslator.FromOle(32768)
        Else
            NSV_Text.ForeColor = ColorTranslator.FromOle(128)
        End If
        ' The same two-character sign test applies to NV_Text using E.
        If Mid(E, 1, 2) > 0 Then
            NV_Text.ForeColor = ColorTranslator.FromOle(32768)
        Else
            NV_Text.ForeColor = ColorTranslator.FromOle(128)
        End If
        ' The restored values are written back to a per-line .dat file named from
        ' Feature_Line.Text, which is set to Feature_Line1 before this call.
        Feature_Line.Text = Feature_Line1
        Save_Grade_Form()


    End Function
    ''' <summary>
    ''' Intersects the line through (X, Y) with slope The_Gradient with the line y = Perp_Gradient·x
    ''' + Y_Intercept2. The distance from (X, Y) to that intersection is Radius. The height is
    ''' Hinge_Point_Z + Radius·grade, adjusted by |dist_extension·grade|. Example: point (0,0),
    ''' The_Gradient 1, Perp_Gradient -1, Y_Intercept2 20 gives centre (10,10) and Radius 14.142.
    ''' With a 2% grade, hinge 100 and extension 5, the height is 100 + 0.283 - 0.1 = 100.18.
    ''' </summary>
    Public Function Height_Via_Grade(ByRef dist_extension As Double, ByRef Y_Intercept2 As Double, ByRef The_Gradient As Double, ByRef Perp_Gradient As Double, ByRef X As Double, ByRef Y As Double) As Double

        Dim Grade1 As Double
        Dim Centre_x As Object
        Dim Centre_y As Object
        Dim a As Double
        Dim i_y As Double
        Dim Radius As Double
        Dim Start_Point(1)
        Start_Point(0) = X
        Start_Point(1) = Y
        Dim Ay, Ax As Double
        Dim Y_Intercept As Double
        Y_Intercept = Start_Point(1) - The_Gradient * Start_Point(0)
        Ay = Y_Intercept2 - Y_Intercept
        Ax = (-Perp_Gradient) + The_Gradient
        ' Solves G·x + b1 = P·x + b2, giving x = (b2 - b1)/(G - P). If the two gradients are
        ' equal, Ax is 0 and the Double division gives infinity or NaN rather than an error.
        Centre_x = Ay / Ax
        Centre_y = (The_Gradient * Centre_x) + Y_Intercept
        Radius = Sqrt((Start_Point(0) - Centre_x) * (Start_Point(0) - Centre_x) + (Start_Point(1) - Centre_y) * (Start_Point(1) - Centre_y))
        ' In slope mode a ratio of 1:n becomes a grade of 1/n, for example 4 becomes 0.25.
        ' Otherwise a_Grade is a percentage, for example 2 becomes 0.02.
        If Change_GS.Text = "Slope           -1:" Then
            Grade1 = 1 / a_Slope1.Text
        Else
            Grade1 = a_Grade.Text / 100
        End If
        a = Grade1
        ' The sign test always reads a_Grade.Text, even in slope mode. A negative grade adds the
        ' extension term, and a positive or zero grade subtracts it.
        If a_Grade.Text < 0 Then
            i_y = Hinge_Point_Z.Text + Radius * a + Abs(dist_extension * a)
        Else
            i_y = Hinge_Point_Z.Text + Radius * a - Abs(dist_extension * a)
        End If
        ' FormatNumber rounds to two decimals as text, which converts back to Double when
        ' assigned.
        i_y = FormatNumber(i_y, 2)
        Height_Via_Grade = i_y
    End Function
    ''' <summary>
    ''' Performs the same centre-line and grade calculation as Height_Via_Grade, but takes Single
    ''' coordinates and returns the height without rounding.
    ''' </summary>
    Public Function Height_Via_Grade_NO_ADD(ByRef dist_extension As Double, ByRef Y_Intercept2 As Double, ByRef The_Gradient As Double, ByRef Perp_Gradient As Double, ByRef X As Single, ByRef Y As Single) As Double

        Dim Grade1 As Double
        Dim Centre_x As Object
        Dim Centre_y As Object
        Dim a As Double
        Dim i_y As Double
        Dim Radius As Double
        Dim Start_Point(1)
        Start_Point(0) = X
        Start_Point(1) = Y
        Dim Ay, Ax As Double
        Dim Y_Intercept As Double
        Y_Intercept = Y - The_Gradient * X
        Ay = Y_Intercept2 - Y_Intercept
        Ax = (-Perp_Gradient) + The_Gradient
        Centre_x = Ay / Ax
        Centre_y = (The_Gradient * Centre_x) + Y_Intercept
        Radius = Sqrt((X - Centre_x) * (X - Centre_x) + (Y - Centre_y) * (Y - Centre_y))
        If Change_GS.Text = "Slope           -1:" Then
            Grade1 = 1 / a_Slope1.Text
        Else
            Grade1 = a_Grade.Text / 100
        End If
        a = Grade1
        If a_Grade.Text < 0 Then
            i_y = Hinge_Point_Z.Text + Radius * a + Abs(dist_extension * a)
        Else
            i_y = Hinge_Point_Z.Text + Radius * a - Abs(dist_extension * a)
        End If
        Height_Via_Grade_NO_ADD = i_y
    End Function
End Class
