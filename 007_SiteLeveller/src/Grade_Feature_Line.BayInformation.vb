' Grades a Civil 3D feature line or surface as a bay and works out its earthwork volumes through
' the AutoCAD and Civil 3D COM interop. ACT_Grade_FL_Form and aInit fill the combo boxes from the
' drawing and set the shared globals g_oCivilApp and g_oDocument. ACT_Grade_FL_Form2 reads
' g_oCivilApp, so it has to run after them. Best_Fit_Grade and Calculate_Volumes copy the form's
' values into frm_Create_Edit_Bay, which builds the grid, the volume surface and the outputs.
' Per-bay results live in the single slot Bays(1), which Read_Bay_Information and
' Save_Current_Bay_Information move to and from a text file in a "<drawing>-SL" folder beside the
' drawing.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

#Region "Define/Load Feature Lines"
    ''' <summary>
    ''' Gets the Civil 3D application object and keeps it and its active document in the globals,
    ''' then lists every selected feature line. It restores the hinge and grade fields from the
    ''' hidden Temp and jHP controls and brings the slope and grade boxes into step.
    ''' </summary>
    Public Function ACT_Grade_FL_Form()
        Dim aName As String = Load_Surfaces()
        Dim i As Short

        Dim oApp As Object
        Dim oDrawing As Object
        Dim ISurfaces As Object
        Dim ssetObj As Object
        Dim oSurface As Object
        Dim sObjType As String
        Dim soApp As AcadApplication
        Dim oFeature As Autodesk.AECC.Interop.Land.AeccLandFeatureLine

        oDrawing = ThisDrawing.Application
        soApp = ThisDrawing.Application

        ' Use the late binding technique to get a reference to 
        ' the running version of Civil 3D.
        g_oCivilApp = soApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        ' If no Civil 3D object comes back, the function stops before touching the document, so
        ' g_oDocument keeps whatever value it had before.
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            oApp = False
            Exit Function
        End If
        g_oDocument = g_oCivilApp.ActiveDocument

        Feature_Line.Items.Clear()
        i = 1
        Dim oFeatures As AcadSelectionSet = Nothing
        ' The wildcard selection can still return other entities, so each item's ObjectName is
        ' checked and only AeccDbFeatureLine entries reach the list.
        oFeatures = SetSelection("*FEATURE*")
        For ii = 0 To oFeatures.Count - 1
            oSurface = oFeatures.Item(ii)
            sObjType = oSurface.ObjectName
            If sObjType = "AeccDbFeatureLine" Then
                oFeature = oSurface

                Feature_Line.Items.Add(oFeature.DisplayName)
                ' i is a first-item flag, so only the first feature line found is put in the box
                ' text.
                If i = 1 Then
                    Feature_Line.Text = oFeature.DisplayName
                    i = i + 1
                End If
            End If
        Next ii

        ' Temp3 holds the name chosen earlier and replaces whatever the loop put in the box text.
        ' The same value also goes into Design_Surface.
        Feature_Line.Text = Temp3.Text
        Design_Surface.Text = Temp3.Text

        Try


        ' Find_Hinge is a one-shot flag. When it reads 1 it is reset to 0 and the hinge is
        ' restored by index from jHP; otherwise the hinge is restored by its text in Temp2. Text
        ' that is not numeric throws and is caught by the outer Try.
        If Find_Hinge.Text = 1 Then
            Find_Hinge.Text = 0
            Hinge_Point_Ch.SelectedIndex = jHP.Text
        Else
            Hinge_Point_Ch.Text = Temp2.Text
        End If

        ' The Change_GS caption marks the input mode and must match exactly, spaces included. In
        ' slope mode 1:n the value becomes a percent grade, so a_Slope1 = 50 gives a_Grade =
        ' 1/50*100 = 2, and the caption switches to grade mode.
        If Change_GS.Text = "Slope           -1:" Then
            a_Grade.Text = (1 / a_Slope1.Text) * 100
            Grade_Sign.Visible = True
            Change_GS.Text = "Grade            -"
        End If

        If FL.Checked = True Then
            FL_Frame.Visible = True
            Surface_Frame.Visible = False
        Else
            FL_Frame.Visible = False
            Surface_Frame.Visible = True
        End If
            ' Derives the slope ratio back from the grade. A blank or non-numeric a_Grade fails
            ' the conversion at the first assignment, the error is swallowed and a_Slope1 is left
            ' unchanged.
            Try

                Dim xGrade As Double
                Dim a_Grade_Check As Double
                a_Grade_Check = a_Grade.Text

                xGrade = CStr((1 / a_Grade.Text) * 100)

                ' Example: a grade of 3 gives 1/3*100 = 33.33, which rounds to 33; 2.5 gives
                ' exactly 40.
                xGrade = Math.Round(xGrade, 0, MidpointRounding.AwayFromZero) ' (round to nearest integer)

                a_Slope1.Text = xGrade

            Catch ex As Exception
            End Try

        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Refreshes the form for an already loaded session. It reads g_oCivilApp without checking it,
    ''' so calling it before ACT_Grade_FL_Form has set that global throws.
    ''' </summary>
    Public Function ACT_Grade_FL_Form2(ByVal FL_Name As String)

        g_oDocument = g_oCivilApp.ActiveDocument
        Dim i As Short
        Feature_Line.Items.Clear()
        Feature_Line.Text = FL_Name

        Feature_Line.Text = Temp3.Text
        Design_Surface.Text = Temp3.Text

        Try
            If Find_Hinge.Text = 1 Then
                Find_Hinge.Text = 0
                Hinge_Point_Ch.SelectedIndex = jHP.Text
            Else
                Hinge_Point_Ch.Text = Temp2.Text
            End If
        Catch ex As Exception
        End Try


    End Function
#End Region

    ''' <summary>
    ''' Runs the full best-fit sequence. It switches to grade mode, loads the saved form for the
    ''' current line, sets blank hinge Z and grade to 0, and hands the surface names to
    ''' frm_Create_Edit_Bay. It then grades the bay, builds a grid at Global_Settings.GS spacing,
    ''' searches for the best fit and recalculates volumes, with any error restoring the caption and
    ''' showing the message.
    ''' </summary>
    Public Function Best_Fit_Grade()
        Dim aReturn As String

        Try
            If Change_GS.Text = "Slope           -1:" Then
                a_Grade.Text = (1 / a_Slope1.Text) * 100
                Grade_Sign.Visible = True
                Change_GS.Text = "Grade            -"
            End If

            Load_Grade_Form(Feature_Line.Text)
            ' Blank fields would fail the numeric conversions that Grade_Bay's arguments go
            ' through, so they are set to "0" first.
            If Hinge_Point_Z.Text = "" Then Hinge_Point_Z.Text = "0"
            If a_Grade.Text = "" Then a_Grade.Text = "0"

            frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
            frm_Create_Edit_Bay.Design_Surface.Items.Clear()
            frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
            frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text

            aReturn = Save_Grade_Form()

            Hinge_Point_Z.Text = 0
            Dim aTestHC As String
            aTestHC = Hinge_Point_Ch.Text

            ' Hinge_Point_Z was just set to 0, so the grading starts from a zero hinge elevation.
            ' The hinge is passed as its index along with the item count.
            aReturn = Grade_Bay(Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, Hinge_Point_Z.Text, Design_Surface.Text)

            ' After grading, the hinge elevation is taken from the Hinge_Pont_Z control.
            Hinge_Point_Z.Text = Hinge_Pont_Z.Text
            ' Temp4 is refreshed with the hinge index before each Save_Grade_Form call that
            ' follows.
            Temp4.Text = Hinge_Point_Ch.SelectedIndex
            aReturn = Save_Grade_Form()
            ' The window caption doubles as a progress message and goes back to "Create/Edit Bay"
            ' both at the end and in the Catch.
            Me.Text = "Calculating Volumes..."

            ' Uses the same Global_Settings.GS spacing for X and Y, whereas Calculate_Volumes uses
            ' Calc_Settings.CG_X and CG_Y.
            aReturn = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Design_Surface.Text, "1", Natural_Surface.Text)
            Me.Text = "Calculating Balance..."

            frm_Create_Edit_Bay.Find_Best_Fit(Global_Settings.Min_Grade, 50, 0.01, 100, 0.005, -0.5)

            Me.Text = "Re-calculating Volumes..."

            Temp4.Text = Hinge_Point_Ch.SelectedIndex
            aReturn = Save_Grade_Form()

            aReturn = Calculate_Volumes(Design_Surface.Text, Natural_Surface.Text)

            Me.Text = "Create/Edit Bay"

            Temp4.Text = Hinge_Point_Ch.SelectedIndex
            Temp4.Text = Hinge_Point_Ch.SelectedIndex

            aReturn = Save_Grade_Form()
        Catch ex As Exception
            Me.Text = "Create/Edit Bay"
            MsgBox(ex.Message)
        End Try

    End Function

#Region "Bay Information"
    ''' <summary>
    ''' Loads one bay's saved results into Bays(1). The file is "&lt;bay&gt;.txt" in the drawing's
    ''' "-SL" folder, and its 26 values are read in a fixed order that must match the WriteLine
    ''' order in Save_Current_Bay_Information.
    ''' </summary>
    Public Function Read_Bay_Information(ByVal Bay_Name As String)
        Dim sDesign_Surface As String
        Dim sMax_Elevation As String
        Dim sMin_Elevation As String
        Dim sNatural_Surface As String
        Dim sTotal_Points As String
        Dim sTotal_CutHA As String
        Dim sCutHA As String
        Dim sTotal_ACRE As String
        Dim sHaulage_DIST As String
        Dim sTotal_SC As String
        Dim sTotal_SF As String
        Dim sTotal_TC As String
        Dim sTotal_RT As String
        Dim sTotal_NC As String
        Dim sTotal_TTC As String
        Dim sTotal_TTF As String
        Dim sTotal_Cut As String
        Dim sTotal_Fill As String
        Dim saGrade As String
        Dim sImport_Export As String
        Dim sBay_Width As String
        Dim sFill_Trigger_Area As String
        Dim sCut_Trigger_Area As String
        Dim sCenter_X As String
        Dim sCenter_Y As String
        Dim sNoLabels As String

        ' Drops the last four characters of the drawing name, so "Site.dwg" becomes "Site" and the
        ' folder becomes "Site-SL" in the drawing's path. A name shorter than four characters
        ' makes Mid throw, outside the Try.
        Dim aDrawing_Name As String = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Dim aBay_Folder As String = ThisDrawing.Path & "\" & aDrawing_Name & "-SL"

        Try
        ' File number 1 is fixed, so the Catch closes it before rethrowing. A missing file, or one
        ' with too few values, reaches the caller, and Bays(1) keeps its previous values because
        ' it is only assigned after the whole read succeeds.
        FileOpen(1, aBay_Folder & "\" & Bay_Name & ".txt", OpenMode.Input)
        Input(1, sDesign_Surface)
        Input(1, sMax_Elevation)
        Input(1, sMin_Elevation)
        Input(1, sNatural_Surface)
        Input(1, sTotal_Points)
        Input(1, sTotal_CutHA)
        Input(1, sCutHA)
        Input(1, sTotal_ACRE)
        Input(1, sHaulage_DIST)
        Input(1, sTotal_SC)
        Input(1, sTotal_SF)
        Input(1, sTotal_TC)
        Input(1, sTotal_RT)
        Input(1, sTotal_NC)
        Input(1, sTotal_TTC)
        Input(1, sTotal_TTF)
        Input(1, sTotal_Cut)
        Input(1, sTotal_Fill)
        Input(1, saGrade)
        Input(1, sImport_Export)
        Input(1, sBay_Width)
        Input(1, sFill_Trigger_Area)
        Input(1, sCut_Trigger_Area)
        Input(1, sCenter_X)
        Input(1, sCenter_Y)
        Input(1, sNoLabels)
        FileClose(1)
        Catch ex As Exception
            FileClose(1)
            Throw
        End Try

        ' Bays(1) is the single slot shared with Save_Current_Bay_Information and the volume code.
        Bays(1).Design_Surface = sDesign_Surface
        Bays(1).Max_Elevation = sMax_Elevation
        Bays(1).Min_Elevation = sMin_Elevation
        Bays(1).Natural_Surface = sNatural_Surface
        Bays(1).Total_Points = sTotal_Points
        Bays(1).Total_CutHA = sTotal_CutHA
        Bays(1).CutHA = sCutHA
        Bays(1).Total_ACRE = sTotal_ACRE
        Bays(1).Haulage_DIST = sHaulage_DIST
        Bays(1).Total_SC = sTotal_SC
        Bays(1).Total_SF = sTotal_SF
        Bays(1).Total_TC = sTotal_TC
        Bays(1).Total_RT = sTotal_RT
        Bays(1).Total_NC = sTotal_NC
        Bays(1).Total_TTC = sTotal_TTC
        Bays(1).Total_TTF = sTotal_TTF
        Bays(1).Total_Cut = sTotal_Cut
        Bays(1).Total_Fill = sTotal_Fill
        Bays(1).aGrade = saGrade
        Bays(1).Import_Export = sImport_Export
        Bays(1).Bay_Width = sBay_Width
        Bays(1).Fill_Trigger_Area = sFill_Trigger_Area
        Bays(1).Cut_Trigger_Area = sCut_Trigger_Area
        Bays(1).Center_X = sCenter_X
        Bays(1).Center_Y = sCenter_Y
        Bays(1).NoLabels = sNoLabels
    End Function

    ''' <summary>
    ''' Writes Bays(1) to "&lt;feature line&gt;.txt", so a bay's file name is the current
    ''' Feature_Line text. WriteLine quotes strings and separates the values with commas, which
    ''' Input reads back. Errors are shown rather than thrown.
    ''' </summary>
    Public Function Save_Current_Bay_Information()
        Dim aDrawing_Name As String
        Dim aBay_Folder As String

        Try
            aDrawing_Name = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
            aBay_Folder = ThisDrawing.Path & "\" & aDrawing_Name & "-SL"

            ' OpenMode.Output replaces any existing file, and the "-SL" folder must already exist
            ' or the open fails.
            FileOpen(1, aBay_Folder & "\" & Feature_Line.Text & ".txt", OpenMode.Output)
            WriteLine(1, Bays(1).Design_Surface, Bays(1).Max_Elevation, Bays(1).Min_Elevation, Bays(1).Natural_Surface, _
                      Bays(1).Total_Points, Bays(1).Total_CutHA, Bays(1).CutHA, Bays(1).Total_ACRE, Bays(1).Haulage_DIST, _
                      Bays(1).Total_SC, Bays(1).Total_SF, Bays(1).Total_TC, Bays(1).Total_RT, Bays(1).Total_NC, _
                      Bays(1).Total_TTC, Bays(1).Total_TTF, Bays(1).Total_Cut, Bays(1).Total_Fill, Bays(1).aGrade, _
                      Bays(1).Import_Export, Bays(1).Bay_Width, Bays(1).Fill_Trigger_Area, Bays(1).Cut_Trigger_Area, _
                      Bays(1).Center_X, Bays(1).Center_Y, Bays(1).NoLabels)
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
            MsgBox(ex.Message)
        End Try
    End Function
#End Region

#Region "Calculate Volumes"
    ''' <summary>
    ''' Runs only once a grade angle is set or surface mode is chosen. In feature-line mode it first
    ''' regrades through Grade_Bay2, then builds the grid, volume surface and outputs. It deletes
    ''' the temporary "&lt;feature line&gt;_Volume" surface and saves both the form and the bay
    ''' file.
    ''' </summary>
    Public Function Calculate_Volumes(ByRef aDesign_Surface As String, ByRef aNatural_Surface As String)
        Dim aReturn As String

        aReturn = Save_Grade_Form()

        Dim aAnswer As Object
        Dim aCalc As Boolean = False

        ' VB's Or evaluates both sides, so Surface.Checked is read even when the angle text
        ' already matches.
        If (Grade_Angle.Text = "Set" Or (Surface.Checked)) Then
            If FL.Checked = True Then
                aReturn = Grade_Bay2(oFeature, Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, Hinge_Point_Z.Text, aDesign_Surface)
            End If

            frm_Create_Edit_Bay.Natural_Surface.Text = aNatural_Surface
            frm_Create_Edit_Bay.Design_Surface.Items.Clear()
            frm_Create_Edit_Bay.Design_Surface.Items.Add(aDesign_Surface)
            frm_Create_Edit_Bay.Design_Surface.Text = aDesign_Surface

            If Calc_Settings.CG_X = 0 Then
                Save_Settings_File()
            End If

            Try

                frm_Create_Edit_Bay.Test_Add = 0

                ' The grid spacing comes from Calc_Settings, which Save_Settings_File was called
                ' for just above when CG_X was 0.
                aReturn = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Calc_Settings.CG_X, Calc_Settings.CG_Y, aDesign_Surface, "1", aNatural_Surface)

                frm_Create_Edit_Bay.Build_Volume_Surface()

                aReturn = frm_Create_Edit_Bay.Volume_Output("1", aDesign_Surface, "A")

                ' The temporary volume surface is removed on success. The Catch removes it too,
                ' inside its own swallowed Try, so a failed delete cannot hide the original error
                ' message.
                frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")

                aReturn = Save_Grade_Form()
                Save_Current_Bay_Information()
            Catch ex As Exception
                Try
                    frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
                Catch
                End Try
                MsgBox(ex.Message)
            End Try
        Else
            aAnswer = MsgBox("No Grade Angle has been set.", vbOKOnly, "Create/Edit Bay")
        End If
    End Function
#End Region

    ''' <summary>
    ''' Returns the point 50 drawing units from (HX, HY) at the given angle. Dividing by 57.2957795
    ''' converts degrees to the radians PolarPoint expects, so an angle of 0 gives (HX + 50, HY). On
    ''' any error aX and aY keep the values passed in.
    ''' </summary>
    Public Sub Find_Bearing_Coords(ByVal aBearing As Double, ByVal HX As Double, ByVal HY As Double, ByRef aX As Double, ByRef aY As Double)
        Try
            Dim eResX As Object

            eResX = ThisDrawing.Utility.PolarPoint(New Double() {HX, HY, 0}, aBearing / 57.2957795, 50)

            aX = eResX(0)
            aY = eResX(1)

        Catch ex As Exception

        End Try

    End Sub

    Public Function SetAlternateGrade(ByVal aGrade As Double) As Double
        Dim aAltGrade As Double
        Dim AltGrades As Double
        Dim aDiff As Double
        Dim aDiffa As Double
        Dim a As Integer
        Dim aString As String = ""
        Dim aCheckFile As String
        ' The starting difference of 1000 means an empty file, or one whose values all differ by
        ' 1000 or more, returns 0. Without the file, aGrade comes back unchanged.
        aDiff = 1000

        If System.IO.File.Exists(Settings_Path & "\AlternateGrades.txt") = True Then
            aCheckFile = Settings_Path & "\AlternateGrades.txt"
            Using sr As New System.IO.StreamReader(aCheckFile)

            Do
                aString = sr.ReadLine()
                If Not aString Is Nothing Then
                    ' A blank or non-numeric line throws here, and nothing in this function
                    ' catches it.
                    AltGrades = aString
                    aDiffa = Math.Abs(aGrade - AltGrades)
                    If aDiffa < aDiff Then
                        aDiff = aDiffa
                        aAltGrade = AltGrades
                    End If
                End If
            Loop Until aString Is Nothing
            End Using
        Else
            aAltGrade = aGrade
        End If

        Return aAltGrade

    End Function

#Region "Input/Output"

    Private Sub Grade_Feature_Line_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Lists the bay surfaces in Change_Bay while keeping the current choice. Unless No_Update is
    ''' set, it reloads the settings and reruns ACT_Grade_FL_Form, then loads the output form.
    ''' </summary>
    Public Sub aInit()
        Dim aReturn As String
        Dim aCheck As String
        Dim oApp As Object
        Dim oDrawing As Object
        Dim ISurfaces As Object
        Dim ssetObj As Object
        Dim oSurface As Object
        Dim sObjType As String
        Dim soApp As AcadApplication
        Dim oDocument As Object
        Dim oDatabase As Object
        Dim oSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces


        soApp = ThisDrawing.Application

        ' Use the late binding technique to get a reference to 
        ' the running version of Civil 3D.
        oApp = soApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If oApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
        Else

            ' Get the surfaces collection.
            oDocument = oApp.ActiveDocument
            oDatabase = oDocument.Database
            oSurfaces = oDocument.Surfaces
            '=======================================================
            ' Remember the current value of the Surface
            ' ComboBox on the form.
            '=======================================================
            Dim iVal As String = Change_Bay.Text
            '=======================================================

            '=======================================================
            ' First, clear the contents of the 
            ' ComboBox to prevent appending another set 
            ' of values.
            '=======================================================
            Change_Bay.Items.Clear()
            '=======================================================

            '=======================================================
            ' Fill the ComboBox with surface names.
            '=======================================================
            For i = 0 To oSurfaces.Count - 1 Step 1

                ' Surfaces count as bays when their description starts with "B-" or "F-", in
                ' either case, because the prefix is upper-cased before comparison.
                aCheck = Mid(oSurfaces(i).Description, 1, 2)
                aCheck = UCase(aCheck)

                If aCheck = "B-" Or aCheck = "F-" Then
                    Change_Bay.Items.Add(oSurfaces(i).Name)

                End If
            Next i

            If FL.Checked = True Then
                FL_Frame.Visible = True
                Surface_Frame.Visible = False
            Else
                FL_Frame.Visible = False
                Surface_Frame.Visible = True
            End If

            ' No_Update is a one-shot flag: a value of 1 is cleared and skips the settings reload
            ' and the form refresh this time only.
            If No_Update.Text = CDbl("1") Then
                No_Update.Text = 0
            Else
                InProgress.Text = 1

                ' Clearing the items can lose the box text, so the value saved in iVal is put
                ' back, with InProgress held at 1 while that happens.
                Change_Bay.Text = iVal

                InProgress.Text = 0

                aReturn = Open_Settings_File()
                aReturn = Save_Settings_File()
                aReturn = Open_Settings_File()


                aReturn = ACT_Grade_FL_Form()
            End If

            frm_Outputs.Load_Output_Form()

        End If

    End Sub
    Private Sub Hinge_Point_Ch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hinge_Point_Ch.SelectedIndexChanged


    End Sub
    Private Sub FL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub Surface_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub L1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles L1.CheckedChanged

    End Sub
    Private Sub L2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles L2.CheckedChanged

    End Sub
    Private Sub Frame14_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame14.Enter

    End Sub
#End Region

    ''' <summary>
    ''' Feature-line mode shows FL_Frame and hides Surface_Frame; any other state shows
    ''' Surface_Frame, as in ACT_Grade_FL_Form and aInit.
    ''' </summary>
    Private Sub FL_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FL.CheckedChanged
        If FL.Checked = True Then
            FL_Frame.Visible = True
            Surface_Frame.Visible = False
        Else
            FL_Frame.Visible = False
            Surface_Frame.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Also handles the Surface radio button, so switching either button leaves the frames matching
    ''' FL.Checked.
    ''' </summary>
    Private Sub Surface_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Surface.CheckedChanged
        If FL.Checked = True Then
            FL_Frame.Visible = True
            Surface_Frame.Visible = False
        Else
            FL_Frame.Visible = False
            Surface_Frame.Visible = True
        End If
    End Sub

    Private Sub Feature_Line_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Feature_Line.SelectedIndexChanged

    End Sub

    Private Sub Change_Bay_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Change_Bay.MouseClick

    End Sub

End Class
