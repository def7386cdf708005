' Adds one bay to the batch report. It finds the Civil 3D feature line for the bay chosen in
' Bay_List and grades it through frm_Grade_Feature_Line. It then builds a volume surface and uses
' frm_VolTri to search for the elevation offset whose cut/fill ratio lies within
' Calc_Settings.CF_Ratio plus or minus CF_Buffer, and writes the results as a row in
' frm_Batch_Report. aInit must run first to fill Bay_List. The grade and slope boxes keep each
' other in step, and a two-point pick fills Bearing. Most state lives on other forms, so the order
' of save, grade and calculate calls matters.
Imports System.Math
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AECC.Interop.Land

Public Class New_Entry

    ''' <summary>
    ''' Recreates the grading form if it was closed, because Add_Entry1 reads and writes its
    ''' controls throughout, then closes this form once the entry is added.
    ''' </summary>
    Private Sub CommandButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton5.Click

        If frm_Grade_Feature_Line.IsDisposed Then
            frm_Grade_Feature_Line = New Grade_Feature_Line
        End If

        Add_Entry1()

        Me.Close()
    End Sub

    Sub Add_Entry1()

        Dim X As String
        Dim Dir As String
        Dim Temp1 As Object

        Dim HP_Z As Double

        Dim maddEntry As Boolean
        maddEntry = 0

        Me.Text = "Calculating...."


        ' Checks every model-space object and keeps the feature line whose name equals the chosen
        ' bay. If several share the name the last one wins; if none matches, oFeature keeps
        ' whatever it already held.
        For I = 0 To ThisDrawing.ModelSpace.Count - 1
            Temp1 = ThisDrawing.ModelSpace.Item(I)
            X = Temp1.ObjectName
            If X = "AeccDbFeatureLine" Then
                Dim tPline As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
                tPline = Temp1

                If tPline.Name = Bay_List.Text Then
                    frm_Grade_Feature_Line.oFeature = tPline
                End If

            End If
        Next

        frm_Grade_Feature_Line.Load_Bay(Bay_List.Text)
        frm_Create_Edit_Bay.Natural_Surface.Text = frm_Grade_Feature_Line.Natural_Surface.Text
        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        frm_Create_Edit_Bay.Design_Surface.Items.Add(Bay_List.Text)
        frm_Create_Edit_Bay.Design_Surface.Text = Bay_List.Text

        'Adds the Batch Entry
        Dim GRADE As Double
        ' The Text values convert implicitly to Double, so a non-numeric box throws here, outside
        ' the Try further down.
        GRADE = frm_Grade_Feature_Line.a_Grade.Text

        Dim SAVED_HEIGHT As Double
        SAVED_HEIGHT = frm_Grade_Feature_Line.Hinge_Point_Z.Text

        frm_Grade_Feature_Line.Save_Grade_Form_BU()

        'Added 9-26-2011 to override the base height in the bay to 0 elevation
        frm_Create_Edit_Bay.Volume_Center = True


        ' The first grading pass runs with the hinge at 0 elevation, so the volume search below
        ' measures its offset from a zero base.
        Dir = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = 0
        Dir = frm_Grade_Feature_Line.Save_Grade_Form()

        Dir = frm_Grade_Feature_Line.Grade_Bay2(frm_Grade_Feature_Line.oFeature, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, frm_Grade_Feature_Line.a_Grade.Text, frm_Grade_Feature_Line.Hinge_Point_Z.Text, frm_Grade_Feature_Line.Design_Surface.Text)
        ' Next the height from Hinge_Pont_Z and this form's grade are applied, and the bay is
        ' regraded with them.
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = frm_Grade_Feature_Line.Hinge_Pont_Z.Text
        frm_Grade_Feature_Line.a_Grade.Text = a_Grade.Text



        Dir = frm_Grade_Feature_Line.Save_Grade_Form()
        Dir = frm_Grade_Feature_Line.Grade_Bay2(frm_Grade_Feature_Line.oFeature, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, frm_Grade_Feature_Line.a_Grade.Text, frm_Grade_Feature_Line.Hinge_Point_Z.Text, frm_Grade_Feature_Line.Design_Surface.Text)


        ' Builds the grid and the surface named after the feature line plus "_Volume".
        ' Best_Fit_Elevation searches that surface, and Delete_Volume_Surface removes it
        ' afterwards.
        frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Bay_List.Text, "1", frm_Grade_Feature_Line.Natural_Surface.Text)
        Dir = frm_Grade_Feature_Line.Save_Grade_Form()

        frm_Create_Edit_Bay.Build_Volume_Surface()

        Dim CF_Ratio As Double
        Dim Min_Z As Double
        Dim CF_RATIO_SET As Boolean

        CF_Ratio = 0

        'Find a quick elevation within 10 of the correct volume
        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", -0.5, 11, 0.1, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, CF_Ratio, CF_RATIO_SET)
        CF_Ratio = CF_Ratio - 0.1

        'within 1 of the correct volume
        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", CF_Ratio, 21, 0.01, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, CF_Ratio, CF_RATIO_SET)
        CF_Ratio = CF_Ratio - 0.02

        'within 0.1 of the correct volume
        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", CF_Ratio, 40, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, CF_Ratio, CF_RATIO_SET)
        CF_Ratio = FormatNumber(CF_Ratio, 3)

        'If it fails on first run, then run again at a wider tolerance
        If CF_RATIO_SET = False Then
            CF_Ratio = 0
            'Find a quick elevation within 10 of the correct volume
            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", -0.5, 11, 0.1, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer * 1.5, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer * 1.5, 0, CF_Ratio, CF_RATIO_SET)
            CF_Ratio = CF_Ratio - 0.1

            'within 1 of the correct volume
            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", CF_Ratio, 21, 0.01, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer * 1.5, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer * 1.5, 0, CF_Ratio, CF_RATIO_SET)
            CF_Ratio = CF_Ratio - 0.02

            'within 0.1 of the correct volume
            frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", CF_Ratio, 40, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer * 1.5, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer * 1.5, 0, CF_Ratio, CF_RATIO_SET)
            CF_Ratio = FormatNumber(CF_Ratio, 3)
        End If

        'Release the volume center lock
        frm_Create_Edit_Bay.Volume_Center = False
        CF_Ratio = FormatNumber(CF_Ratio, 3)


        frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")

        'Update the finished grade
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = frm_Grade_Feature_Line.Hinge_Point_Z.Text + CF_Ratio
        Dir = frm_Grade_Feature_Line.Save_Grade_Form()
        frm_Grade_Feature_Line.Create_Surface.CheckState = 0
        Dir = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)

        'Create Post calc for a check
        GRADE = frm_Grade_Feature_Line.a_Grade.Text
        ' Converts the percent grade into a 1-in-N slope rounded to a whole number: grade 2 gives
        ' 50, grade 0.8 gives 125.
        Dim ROUND1 As Double = (1 / frm_Grade_Feature_Line.a_Grade.Text) * 100

        ROUND1 = Math.Round(ROUND1, 0, MidpointRounding.AwayFromZero)

        Dir = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)

        ' GRADE now holds this form's grade, and that value, not the one read before grading, is
        ' written back to the grading form below.
        GRADE = a_Grade.Text
        ROUND1 = 1 / frm_Grade_Feature_Line.a_Grade.Text * 100
        ROUND1 = Math.Round(ROUND1, 0, MidpointRounding.AwayFromZero)

        Try
            'Create Entry Into Batch per SLCHAINAGE
            Dim itmY As ListViewItem
            ' The item text is column 0, followed by grade, slope, bay height,
            ' Bays(1).Min_Elevation, bearing, the seven cut/fill values and two blank columns.
            itmY = frm_Batch_Report.Batch_Output.Items.Add(frm_Grade_Feature_Line.Design_Surface.Text)

            itmY.SubItems.Add(frm_Grade_Feature_Line.a_Grade.Text)
            itmY.SubItems.Add(ROUND1)
            'Bay Height
            itmY.SubItems.Add(frm_Grade_Feature_Line.Hinge_Point_Z.Text)
            itmY.SubItems.Add(Bays(1).Min_Elevation)
            'Bearing
            itmY.SubItems.Add(Bearing.Text)

            'Add cuts and fills
            itmY.SubItems.Add(frm_Grade_Feature_Line.To_CUT.Text)
            itmY.SubItems.Add(frm_Grade_Feature_Line.To_FILL.Text)
            itmY.SubItems.Add(frm_Grade_Feature_Line.CUTHA_Text.Text)
            itmY.SubItems.Add(frm_Grade_Feature_Line.TC_Text.Text)
            itmY.SubItems.Add(frm_Grade_Feature_Line.RT_Text.Text)
            itmY.SubItems.Add(frm_Grade_Feature_Line.Haul_Text.Text)
            itmY.SubItems.Add(frm_Grade_Feature_Line.ABS_CUTFILL.Text)


            itmY.SubItems.Add("")
            itmY.SubItems.Add("")
            'Change Text
            frm_Batch_Report.Batch_Output.Items.Item(frm_Batch_Report.Batch_Output.Items.Count - 1).SubItems(13).Text = "Added"


            frm_Grade_Feature_Line.a_Grade.Text = GRADE
            frm_Grade_Feature_Line.Hinge_Point_Z.Text = SAVED_HEIGHT

            itmY.BackColor = Color.LightSalmon

            frm_Create_Edit_Bay.Volume_Center = False


        Catch ex As Exception

        End Try


        ' These lines run whether or not the row was added, since any error while filling it is
        ' swallowed. Load_Grade_Form_BU pairs with the Save_Grade_Form_BU call made before
        ' grading.
        frm_Grade_Feature_Line.a_Grade.Text = GRADE
        frm_Grade_Feature_Line.Hinge_Point_Z.Text = SAVED_HEIGHT
        frm_Grade_Feature_Line.Load_Grade_Form_BU(Bay_List.Text)
        Dir = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)

        ' Re-checks Create_Surface, which was cleared before the post-search volume calculation.
        frm_Grade_Feature_Line.Create_Surface.CheckState = 1

        Me.Text = "New Entry"

    End Sub

    ''' <summary>
    ''' Returns the COM document wrapper for the active drawing, so every use follows whichever
    ''' drawing is current.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument)

        End Get
    End Property
    Private Sub New_Entry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Fills Bay_List from the surfaces held by the Civil 3D land application and sets the form
    ''' height.
    ''' </summary>
    Public Sub aInit()

        Dim Doc As AcadApplication
        Doc = ThisDrawing.Application

        Dim acadApp As Object
        Dim aDoc As Object
        Dim aDb As Object

        ' Requests the land application by its versioned ProgID and stops with a message if
        ' nothing comes back.
        acadApp = Doc.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        Dim aSurfaces As AeccSurfaces

        If acadApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If

        aDoc = acadApp.ActiveDocument
        aDb = aDoc.Database
        aSurfaces = aDoc.Surfaces

        Dim i As Short
        Dim Suv As String

        Bay_List.Items.Clear()

        ' Keeps only surfaces whose description begins with "B-", in either case, because the
        ' first two characters are upper-cased before comparing.
        For i = 0 To aSurfaces.Count - 1
            Suv = Mid(aSurfaces.Item(i).Description, 1, 2)
            Suv = UCase(Suv)
            If Suv = "B-" Then Bay_List.Items.Add(aSurfaces.Item(i).Name)
        Next i
        ' At least one surface must qualify, or Items(0) throws.
        Bay_List.Text = Bay_List.Items.Item(0)

        Me.Height = 290


    End Sub

    Private Sub a_Slope1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles a_Slope1.TextChanged

        Dim ROUND1 As Double

        Try
            ' Only typing in this box converts, so the text this handler writes into a_Grade does
            ' not convert back through the other handler.
            If a_Slope1.Focused Then
                ROUND1 = Val(a_Grade.Text)
                ROUND1 = (1 / a_Slope1.Text) * 100
                ' Slope 50 gives grade 2.0000. With no leading digit, slope 200 shows ".5000".
                ' Non-numeric text throws, is caught, and leaves a_Grade unchanged.
                a_Grade.Text = FormatNumber(ROUND1, 4, TriState.False, TriState.UseDefault, TriState.UseDefault)
            End If
        Catch ex As Exception

        End Try

        Exit Sub

    End Sub
    Private Sub a_Grade_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles a_Grade.TextChanged

        Dim ROUND1 As Double
        Dim ROUND2 As Double

        Try
            ' Mirrors the slope handler: grade 3 gives 33.33, which rounds away from zero to a
            ' slope of 33.
            If a_Grade.Focused Then

                ROUND1 = a_Grade.Text

                ROUND2 = (1 / a_Grade.Text) * 100

                ROUND2 = Math.Round(ROUND2, 0, MidpointRounding.AwayFromZero)
                a_Slope1.Text = ROUND2

            End If
        Catch ex As Exception

        End Try

        Exit Sub

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub CommandButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton10.Click
        Dim ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim Vert1 As Object
        Dim Vert2 As Object
        Dim AcadLine1 As Autodesk.AutoCAD.Interop.Common.AcadLine

        Dim Angle As Double

        ' Lets the user pick in the drawing while this form is open. A cancelled pick throws and
        ' leaves Bearing unchanged.
        Using docInteraction As Autodesk.AutoCAD.EditorInput.EditorUserInteraction = ed.StartUserInteraction(frm_NewEntry.Handle)

            Try
                Vert1 = ThisDrawing.Utility.GetPoint(, "Select First Point: ")
                Vert2 = ThisDrawing.Utility.GetPoint(Vert1, "Select Second Point: ")
            Catch ex As Exception
                Exit Sub
            End Try

            ' A temporary line supplies the angle of the two picks in radians, and it is deleted
            ' straight after.
            AcadLine1 = ThisDrawing.ModelSpace.AddLine(Vert1, Vert2)

            ' Multiplying by 180/π gives degrees, so picks from (0,0) to (0,10) give 90.
            Angle = AcadLine1.Angle * 57.2957795

            AcadLine1.Delete()

            Me.Bearing.Text = FormatNumber(Angle, Global_Settings.Decimal_Places)

        End Using

    End Sub
End Class
