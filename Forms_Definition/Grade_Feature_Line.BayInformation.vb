Imports Autodesk
Imports Autodesk.AECC.Interop.Land

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form


#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
    Public Function Read_Bay_Information(Bay_Name As String)
        Dim Project As String
        Dim BaySettings_Path As String

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
        ' The drawing name minus its last four characters gives the project, and bay files sit in
        ' a "<project>-SL" folder next to the drawing. For example "Site.dwg" gives "Site", so bay
        ' "B-01" is read from "<drawing folder>\Site-SL\B-01.txt".
        Project = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        BaySettings_Path = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & Project & "-SL"

        ' File number 1 is also used by Save_Current_Bay_Information, so it must be closed before
        ' that method runs. The 26 Input calls read comma-delimited fields in the order WriteLine
        ' writes them there. A file with fewer fields makes Input throw; file number 1 is then
        ' closed and the error passed on.
        FileOpen(1, BaySettings_Path & System.IO.Path.DirectorySeparatorChar & Bay_Name & ".txt", OpenMode.Input)
        Dim aBay1_Design_Surface As String
        Dim aBay1_Max_Elevation As String
        Dim aBay1_Min_Elevation As String
        Dim aBay1_Natural_Surface As String
        Dim aBay1_Total_Points As String
        Dim aBay1_Total_CutHA As String
        Dim aBay1_CutHA As String
        Dim aBay1_Total_ACRE As String
        Dim aBay1_Haulage_DIST As String
        Dim aBay1_Total_SC As String
        Dim aBay1_Total_SF As String
        Dim aBay1_Total_TC As String
        Dim aBay1_Total_RT As String
        Dim aBay1_Total_NC As String
        Dim aBay1_Total_TTC As String
        Dim aBay1_Total_TTF As String
        Dim aBay1_Total_Cut As String
        Dim aBay1_Total_Fill As String
        Dim aBay1_aGrade As String
        Dim aBay1_Import_Export As String
        Dim aBay1_Bay_Width As String
        Dim aBay1_Fill_Trigger_Area As String
        Dim aBay1_Cut_Trigger_Area As String
        Dim aBay1_Center_X As String
        Dim aBay1_Center_Y As String
        Dim aBay1_NoLabels As String

        ' This read order must match the WriteLine argument order in Save_Current_Bay_Information
        ' field for field. A field added to one method has to be added at the same position in the
        ' other.
        Try
        Input(1, aBay1_Design_Surface)
        Input(1, aBay1_Max_Elevation)
        Input(1, aBay1_Min_Elevation)
        Input(1, aBay1_Natural_Surface)
        Input(1, aBay1_Total_Points)
        Input(1, aBay1_Total_CutHA)
        Input(1, aBay1_CutHA)
        Input(1, aBay1_Total_ACRE)
        Input(1, aBay1_Haulage_DIST)
        Input(1, aBay1_Total_SC)
        Input(1, aBay1_Total_SF)
        Input(1, aBay1_Total_TC)
        Input(1, aBay1_Total_RT)

        Input(1, aBay1_Total_NC)
        Input(1, aBay1_Total_TTC)
        Input(1, aBay1_Total_TTF)
        Input(1, aBay1_Total_Cut)
        Input(1, aBay1_Total_Fill)
        Input(1, aBay1_aGrade)
        Input(1, aBay1_Import_Export)
        Input(1, aBay1_Bay_Width)
        Input(1, aBay1_Fill_Trigger_Area)
        Input(1, aBay1_Cut_Trigger_Area)
        Input(1, aBay1_Center_X)
        Input(1, aBay1_Center_Y)
        Input(1, aBay1_NoLabels)

        FileClose(1)
        Catch ex As Exception
            FileClose(1)
            Throw
        End Try

        ' Only slot 1 of Bays is filled, so loading a bay replaces whatever bay was held before.
        Bays(1).Design_Surface = aBay1_Design_Surface
        Bays(1).Max_Elevation = aBay1_Max_Elevation
        Bays(1).Min_Elevation = aBay1_Min_Elevation
        Bays(1).Natural_Surface = aBay1_Natural_Surface
        Bays(1).Total_Points = aBay1_Total_Points
        Bays(1).Total_CutHA = aBay1_Total_CutHA
        Bays(1).CutHA = aBay1_CutHA
        Bays(1).Total_ACRE = aBay1_Total_ACRE
        Bays(1).Haulage_DIST = aBay1_Haulage_DIST
        Bays(1).Total_SC = aBay1_Total_SC
        Bays(1).Total_SF = aBay1_Total_SF
        Bays(1).Total_TC = aBay1_Total_TC
        Bays(1).Total_RT = aBay1_Total_RT

        Bays(1).Total_NC = aBay1_Total_NC
        Bays(1).Total_TTC = aBay1_Total_TTC
        Bays(1).Total_TTF = aBay1_Total_TTF
        Bays(1).Total_Cut = aBay1_Total_Cut
        Bays(1).Total_Fill = aBay1_Total_Fill
        Bays(1).aGrade = aBay1_aGrade
        Bays(1).Import_Export = aBay1_Import_Export
        Bays(1).Bay_Width = aBay1_Bay_Width
        Bays(1).Fill_Trigger_Area = aBay1_Fill_Trigger_Area
        Bays(1).Cut_Trigger_Area = aBay1_Cut_Trigger_Area
        Bays(1).Center_X = aBay1_Center_X
        Bays(1).Center_Y = aBay1_Center_Y
        Bays(1).NoLabels = aBay1_NoLabels

    End Function
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' The file is named from Feature_Line.Text, not Change_Bay.Text. Output mode replaces any
    ''' existing file for that name.
    ''' </summary>
    Public Function Save_Current_Bay_Information()
        Dim Project As String
        Dim BaySettings_Path As String

        Try
            Project = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
            BaySettings_Path = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & Project & "-SL"

            FileOpen(1, BaySettings_Path & System.IO.Path.DirectorySeparatorChar & Feature_Line.Text & ".txt", OpenMode.Output)

            ' The argument order is the file layout that Read_Bay_Information reads back.
            WriteLine(1, Bays(1).Design_Surface,
                      Bays(1).Max_Elevation,
                      Bays(1).Min_Elevation,
                      Bays(1).Natural_Surface,
                      Bays(1).Total_Points,
                      Bays(1).Total_CutHA,
                      Bays(1).CutHA,
                      Bays(1).Total_ACRE,
                      Bays(1).Haulage_DIST,
                      Bays(1).Total_SC,
                      Bays(1).Total_SF,
                      Bays(1).Total_TC,
                      Bays(1).Total_RT,
                      Bays(1).Total_NC,
                      Bays(1).Total_TTC,
                      Bays(1).Total_TTF,
                      Bays(1).Total_Cut,
                      Bays(1).Total_Fill,
                      Bays(1).aGrade,
                      Bays(1).Import_Export,
                      Bays(1).Bay_Width,
                      Bays(1).Fill_Trigger_Area,
                      Bays(1).Cut_Trigger_Area,
                      Bays(1).Center_X,
                      Bays(1).Center_Y,
                      Bays(1).NoLabels)


            FileClose(1)
        Catch ex As Exception
            ' Closing file number 1 on failure keeps the number free for the next FileOpen(1).
            FileClose(1)
            MsgBox(ex.Message)
        End Try

    End Function
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Runs only when a grade angle is "Set" or Surface mode is checked. The feature line is graded
    ''' only in FL mode. In Surface mode the existing design surface is used as is.
    ''' </summary>
    Public Function Calculate_Volumes(ByRef aDesign_Surface As String, ByRef aNatural_Surface As String)
        Save_Grade_Form()
        Dim aA As Integer
        Dim aCutHA As Double
        Dim aCut_Check As Boolean


        aCut_Check = False


        If Grade_Angle.Text = "Set" Or Surface.Checked = True Then
            If FL.Checked = True Then

                Grade_Bay2(oFeature, Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, Hinge_Point_Z.Text, aDesign_Surface)
            End If
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
            ' The create/edit form does the grid and volume work from its own controls, so both
            ' surface names are copied into it first.
            frm_Create_Edit_Bay.Natural_Surface.Text = aNatural_Surface
            frm_Create_Edit_Bay.Design_Surface.Items.Clear()
            frm_Create_Edit_Bay.Design_Surface.Items.Add(aDesign_Surface)
            frm_Create_Edit_Bay.Design_Surface.Text = aDesign_Surface


            ' A grid X setting of 0 triggers a save of the settings file before the grid is built.
            If Calc_Settings.CG_X = 0 Then
                Save_Settings_File()
            End If


            ' The steps run in order: grid, volume surface, output, deletion of the "<feature
            ' line>_Volume" surface, then save. An error at any step skips all later ones; the
            ' Catch deletes the volume surface and shows the error.
            Try

                frm_Create_Edit_Bay.Test_Add = 0
                frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Calc_Settings.CG_X, Calc_Settings.CG_Y, aDesign_Surface, "1", aNatural_Surface)
                frm_Create_Edit_Bay.Build_Volume_Surface()
                frm_Create_Edit_Bay.Volume_Output("1", aDesign_Surface, "A")
                ' The name comes from the default frm_Grade_Feature_Line instance, not from Me.
                frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
                Save_Grade_Form()
                Save_Current_Bay_Information()

            Catch ex As Exception
                Try
                    frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
                Catch
                End Try
                MsgBox(ex.Message)
            End Try
        Else
            MsgBox("No Grade Angle has been set.", , "Create/Edit Bay")
        End If


    End Function
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
    Public Sub Find_Bearing_Coords(aBearing As Double, HX As Double, HY As Double, ByRef aX As Double, ByRef aY As Double)
        Dim Distance As Double
        Dim aP_1(2) As Double
        Dim aPoint As Object

        Try

            aP_1(0) = HX
            aP_1(1) = HY

            ' 57.2957795 is 180/π, because PolarPoint takes radians, so a bearing of 90 becomes
            ' about 1.5708. The point lies 50 drawing units from (HX, HY). On error aX and aY keep
            ' their incoming values.
            aPoint = ThisDrawing.Utility.PolarPoint(aP_1, (aBearing / 57.2957795), 50)
            aX = aPoint(0)
            aY = aPoint(1)

        Catch ex As Exception

        End Try

    End Sub

    Public Function SetAlternateGrade(aGrade As Double) As Double
        Dim I As Integer
        Dim A_GA As String = ""
        Dim A_GradeAngle As Double
        Dim A_GradeDif As Double
        Dim G_Dif As Double = 1000
        Dim Alt_Grade As Double
        Dim StrmRd1 As System.IO.StreamReader
        If System.IO.File.Exists(Settings_Path & System.IO.Path.DirectorySeparatorChar & "AlternateGrades.txt") Then
            Dim textFilePath As String = Settings_Path & System.IO.Path.DirectorySeparatorChar & "AlternateGrades.txt"
            StrmRd1 = New System.IO.StreamReader(textFilePath)
            Try

            Do
                A_GA = StrmRd1.ReadLine
                If Not (A_GA Is Nothing) Then
                    A_GradeAngle = A_GA
#Disable Warning BC42016 ' Conversion from 'Double' to 'String' is narrowing
                    A_GradeDif = Math.Abs(aGrade - A_GradeAngle)
#Enable Warning BC42016 ' Conversion from 'Double' to 'String' is narrowing

                    If A_GradeDif < G_Dif Then
                        G_Dif = A_GradeDif
                        Alt_Grade = A_GradeAngle
                    End If

                End If

            Loop Until A_GA Is Nothing
            Finally
                StrmRd1.Close()
            End Try

        Else
            ' Without the file, the grade is returned unchanged.
            Alt_Grade = aGrade
        End If

        SetAlternateGrade = Alt_Grade

    End Function
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths


#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
    Private Sub Grade_Feature_Line_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
    Public Sub aInit()
        Dim I As Integer
        Dim oApp As Object, oDoc As Object, atDb As Object
        Dim oSets As AeccSurfaces
        Dim oFeature As AeccLandFeatureLine
        Dim aBay_Name As String
        Dim A_B_Name As String

        Dim oAcadApp As AutoCAD.Interop.AcadApplication
        oAcadApp = ThisDrawing.Application
        ' This ProgID names a specific Civil 3D COM version, and Nothing is checked before any
        ' use.
        oApp = oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If oApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If


        oDoc = oApp.ActiveDocument
        atDb = oDoc.Database
        oSets = oDoc.Surfaces
        aBay_Name = Change_Bay.Text
        ' Only surfaces whose description starts with "B-" or "F-", in any case, are listed as
        ' bays.
        Change_Bay.Items.Clear()
        For I = 0 To oSets.Count - 1
            A_B_Name = Mid(oSets(I).Description, 1, 2)
            A_B_Name = UCase(A_B_Name)
            If A_B_Name = "B-" Or A_B_Name = "F-" Then
                Change_Bay.Items.Add(oSets(I).Name)
            End If
        Next
        If FL.Checked = True Then
            FL_Frame.Visible = True
            Surface_Frame.Visible = False
        Else
            FL_Frame.Visible = False
            Surface_Frame.Visible = True
        End If

        ' A No_Update of "1" skips the settings reload for this one call and is then reset to 0.
        If CDbl(No_Update.Text) = "1" Then
            No_Update.Text = 0
        Else

            ' While InProgress is 1, Change_Bay_SelectedIndexChanged exits at once. This lets the
            ' previous bay name be restored after Items.Clear without reloading the bay.
            InProgress.Text = 1
            Change_Bay.Text = aBay_Name

            InProgress.Text = 0

            ' Settings are opened, saved and opened again before the grade form is refreshed.
            Open_Settings_File()

            Save_Settings_File()
            Open_Settings_File()

            ACT_Grade_FL_Form()
        End If

        frm_Outputs.Load_Output_Form()
    End Sub

    Private Sub Hinge_Point_Ch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Hinge_Point_Ch.SelectedIndexChanged
    End Sub

    Private Sub FL_CheckedChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub Surface_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub L1_CheckedChanged(sender As Object, e As EventArgs) Handles L1.CheckedChanged


    End Sub

    Private Sub L2_CheckedChanged(sender As Object, e As EventArgs) Handles L2.CheckedChanged

    End Sub

    Private Sub Frame14_Enter(sender As Object, e As EventArgs) Handles Frame14.Enter

    End Sub
    ''' <summary>
    ''' This is the same visibility rule as in aInit: FL shows the feature line frame, otherwise the
    ''' surface frame is shown.
    ''' </summary>
    Private Sub FL_CheckedChanged_1(sender As Object, e As EventArgs) Handles FL.CheckedChanged
        If FL.Checked = True Then
            FL_Frame.Visible = True
            Surface_Frame.Visible = False
        Else
            FL_Frame.Visible = False
            Surface_Frame.Visible = True
        End If

    End Sub

    Private Sub Surface_CheckedChanged_1(sender As Object, e As EventArgs) Handles Surface.CheckedChanged
        If FL.Checked = True Then
            FL_Frame.Visible = True
            Surface_Frame.Visible = False
        Else
            FL_Frame.Visible = False
            Surface_Frame.Visible = True
        End If

    End Sub

    Private Sub Feature_Line_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Feature_Line.SelectedIndexChanged

    End Sub

    Private Sub Change_Bay_MouseClick(sender As Object, e As MouseEventArgs) Handles Change_Bay.MouseClick

    End Sub

    Private Sub Change_Bay_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Change_Bay.SelectedIndexChanged
        Dim I As Integer
        Dim oApp As Object, oDoc As Object, atDb As Object
        Dim oSets As AeccSurfaces
        Dim oFeature As AeccLandFeatureLine
        Dim aBay_Name As String
        Dim aReply As String
        Dim Bearing_Size As Double
        Dim aSlope As Double
        ' Skips the reload while aInit is restoring the bay name.
        If InProgress.Text <> 0 Then Exit Sub

        Dim oAcadApp As AutoCAD.Interop.AcadApplication
        oAcadApp = ThisDrawing.Application
        oApp = oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        If oApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If


        oDoc = oApp.ActiveDocument
        atDb = oDoc.Database
        oSets = oDoc.Surfaces
        aBay_Name = Change_Bay.Text

        Dim EName As Object
        Dim EType As String

        Dim EntitySS As AutoCAD.Interop.AcadSelectionSet
        Dim L_C As Integer

        EntitySS = Nothing

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
        EntitySS = SetSelection("*FEATURE*")

        ' The feature line named like the bay becomes Me.oFeature, and the last match wins. With
        ' no match, oFeature keeps the previous bay's line.
        For L_C = 0 To EntitySS.Count - 1

            EName = EntitySS.Item(L_C)
            EType = EName.ObjectName     ' Get Entity Type

            If EType = "AeccDbFeatureLine" Then
                oFeature = EName
                If oFeature.Name = aBay_Name Then
                    Me.oFeature = oFeature
                End If

            End If
        Next

        Load_Bay(Change_Bay.Text)

        Try
            aSlope = a_Grade.Text
            ' Bearing_Size is 100 divided by the grade, rounded half away from zero. A grade of 2
            ' gives 50, and a grade of 3 gives 33.33, which becomes 33. Non-numeric grade text
            ' throws, and a_Slope1 keeps its old text.
            Bearing_Size = CStr(1 / a_Grade.Text * 100)
            Bearing_Size = Math.Round(Bearing_Size, 0, MidpointRounding.AwayFromZero)

            a_Slope1.Text = Bearing_Size

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim oApp As Object, oDoc As Object, atDb As Object
        Dim oSets As AeccSurfaces
        Dim oSurface As AeccSurface
        Dim oFeature As AeccLandFeatureLine
        Dim aReply As String
        Dim aPoint As Object
        Dim oAcadApp As AutoCAD.Interop.AcadApplication
        oAcadApp = ThisDrawing.Application
        oApp = oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If oApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If


        oDoc = oApp.ActiveDocument
        atDb = oDoc.Database
        oSets = oDoc.Surfaces
        oSurface = oSets(1)
        Dim aGrade As Double
        Dim aSurface As Boolean = False
        aGrade = "-99999999"
        Dim A As Integer
        Dim EntitySS As AutoCAD.Interop.AcadSelectionSet

        Dim EName As Object
        Dim EType As String

        Dim aS1 As String

        Dim Bearing_Size As Double
        Dim aSlope As Double

        Dim Ed As AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim EdUserIntr As AutoCAD.EditorInput.EditorUserInteraction
        ' The user interaction lets the editor take the point pick while the form is open. It is
        ' disposed in Finally whether the pick succeeds or not.
        EdUserIntr = Ed.StartUserInteraction(frm_Grade_Feature_Line.Handle)
        Try
            Me.Hide()
#Disable Warning BC42016 ' Conversion from 'Object' to 'Double()' is narrowing
            Try
                aPoint = ThisDrawing.Utility.GetPoint(Type.Missing, "Pick Point Inside Bay: ")
            Catch ex As Exception
                Me.Show()
                Exit Sub
            End Try
#Enable Warning BC42016 ' Conversion from 'Object' to 'Double()' is narrowing


            ' The first listed bay surface with an elevation of 0 or more at the point is chosen,
            ' and later surfaces are not tested. A point off a surface makes FindElevationAtXY
            ' throw, which is treated as -1.
            For A = 0 To Change_Bay.Items.Count - 1
                oSurface = oSets(Change_Bay.Items.Item(A))
                If aSurface = False Then
                    Try
                        aGrade = oSurface.FindElevationAtXY(aPoint(0), aPoint(1))
                    Catch ex As Exception
                        aGrade = -1
                    End Try

                    ' Only a description exactly equal to lowercase "f-" is excluded. A
                    ' description such as "F-..." is still tested.
                    If oSurface.Description = "f-" Then

                    Else

                        If aGrade >= 0 Then
                            aS1 = Change_Bay.Items.Item(A)

                            aSurface = True
                        End If
                    End If
                    aGrade = "-99999999"
                End If
            Next

        Finally
            If Not EdUserIntr Is Nothing Then
                EdUserIntr.Dispose()
            End If
        End Try

        ' When no bay contains the point, nothing is loaded and the form is shown again.
        If aSurface = True Then
            EntitySS = Nothing

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
            EntitySS = SetSelection("*FEATURE*")

            For L_C = 0 To EntitySS.Count - 1

                EName = EntitySS.Item(L_C)
                EType = EName.ObjectName     ' Get Entity Type

                If EType = "AeccDbFeatureLine" Then
                    oFeature = EName
                    If oFeature.Name = aS1 Then
                        frm_Grade_Feature_Line.oFeature = oFeature
                    End If
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths

                End If

            Next

            Load_Bay(aS1)
            Me.Show()
            Try
                aSlope = a_Grade.Text
                Bearing_Size = CStr(1 / a_Grade.Text * 100)
                Bearing_Size = Math.Round(Bearing_Size, 0, MidpointRounding.AwayFromZero)

                a_Slope1.Text = Bearing_Size

            Catch ex As Exception

            End Try

        Else
            Me.Show()
        End If


    End Sub

    Private Sub aCFRatio_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub aCFRatio_TextChanged(sender As Object, e As EventArgs)
        If IsNumeric(aCFRatio.Text) = True Then
            ' CF_Ratio changes only when the text is numeric, so partly typed input keeps the last
            ' valid ratio.
            Calc_Settings.CF_Ratio = aCFRatio.Text
        End If
    End Sub

    Private Sub Hinge_Point_Z_TextChanged(sender As Object, e As EventArgs) Handles Hinge_Point_Z.TextChanged

    End Sub

    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click

    End Sub

    Private Sub Label52_Click(sender As Object, e As EventArgs) Handles Label52.Click

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' aSet_Bearing tells the user itself when the grading fails.
        Try
            aSet_Bearing()
            MsgBox("New bearing set.", vbInformation)
            Calc_Button()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Bearing_TextChanged(sender As Object, e As EventArgs) Handles Bearing.TextChanged

    End Sub
End Class
