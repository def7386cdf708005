' Handles the grading actions of the feature-line grading form. These actions set a grade-angle
' point, pick a hinge vertex, set surface extents, zoom to the work, run volume and balance passes
' through the Create_Edit_Bay form, and log events. The text boxes act as shared state: handlers
' read their values, write results back into them and call Save_Grade_Form before and after key
' steps. Grading finds the feature line whose DisplayName matches a form field and reads one
' vertex from the flat coordinate array that GetPoints returns. It then parses the form fields
' into typed values and passes them to Grade_Bay. Interactive picks hide the form inside an editor
' user interaction, and afterwards the form is shown again as a modeless dialog.
Option Strict Off
Option Explicit On

Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Microsoft.VisualBasic.Interaction

Imports acadApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.Interop
Imports System.Runtime.InteropServices.Marshal
Imports Autodesk.AutoCAD.Geometry
Imports Microsoft.VisualBasic
Imports System

Imports System.Windows.Forms
Imports System.Drawing

Imports Autodesk.Civil
Imports Autodesk.Civil.ApplicationServices
Imports Autodesk.Civil.DatabaseServices

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the grade-angle point by a screen pick based at the hinge vertex, then grades the bay;
    ''' whatever happens, control reaches skiptitle1, which recalculates, reshows the form and
    ''' reloads the bay.
    ''' </summary>
    Private Sub CommandButton10_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandButton10.Click
        Dim TXids As Object
        Dim Point_Start As Object
        Dim Obj As Object
        Dim objFeatureLine As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
        Dim FL_Points As Object
        Dim temp As Object
        Dim count As Integer
        Dim Obj_Dname As Object

        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        Try
            ' Both fields are reset to 0 when either one is not numeric, so a valid value in the
            ' other field is also lost.
            If IsNumeric(Hinge_Point_Z.Text) = False Or IsNumeric(a_Slope1.Text) = False Then
                Hinge_Point_Z.Text = 0

                a_Slope1.Text = 0
            Else
            End If
            ' The label text works as a mode flag: in slope mode the 1:n slope is turned into a
            ' percent grade (slope 4 gives 1/4*100 = 25) and the label switches to grade mode, so
            ' the conversion runs only once.
            If Change_GS.Text = "Slope           -1:" Then
                a_Grade.Text = (1 / CDbl(a_Slope1.Text)) * 100
                Grade_Sign.Visible = True
                Change_GS.Text = "Grade            -"
            End If

            ' An empty name skips grading but still runs the recalculation, reshow and reload
            ' after the label.
            If Design_Surface.Text = "" Then
                MsgBox("Please enter a name for the Bay.", MsgBoxStyle.Exclamation)
                GoTo skiptitle1
            End If

            ' Temp2 and Temp3 get the hinge and feature line names before the first save, so the
            ' saved state holds them.
            Temp2.Text = Hinge_Point_Ch.Text
            ' Update the bay name field with the content from the Feature line field
            Temp3.Text = Feature_Line.Text
            Save_Grade_Form()

            ' Passing the form's handle lets the editor take input while the form is hidden;
            ' leaving the Using block ends the interaction.
            Using EUI As EditorUserInteraction = ed.StartUserInteraction(frm_Grade_Feature_Line.Handle)

                Me.Hide()

                Dim acSSet As AcadSelectionSet
                acSSet = Nothing
                ' setSelection receives a wildcard pattern, and the loop below keeps only objects
                ' whose ObjectName is AeccDbFeatureLine.
                acSSet = setSelection("*FEATURE*")
                ' If several feature lines share the name, the last one wins. If none match,
                ' FL_Points stays Nothing, the indexing below throws, and the Catch shows why
                ' and resumes at skiptitle1 without grading.
                For count = 0 To acSSet.Count - 1

                    Obj = acSSet.Item(count)
                    Obj_Dname = Obj.ObjectName

                    If Obj_Dname = "AeccDbFeatureLine" Then

                        objFeatureLine = Obj

                        If objFeatureLine.DisplayName = Feature_Line.Text Then

                            ' oFeature is a shared field, so the matched feature line stays
                            ' reachable by other code after this handler ends.
                            oFeature = objFeatureLine
                            FL_Points = oFeature.GetPoints(Autodesk.AECC.Interop.Land.AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)

                        End If

                    End If

                Next

                ' GetPoints returns x, y, z triples back to back, so vertex n starts at n*3; hinge
                ' index 2 reads elements 6, 7 and 8, and index 0 gives the same start as the
                ' formula would.
                If Hinge_Point_Ch.SelectedIndex = 0 Then
                    Point_Start = 0
                Else
                    Point_Start = Hinge_Point_Ch.SelectedIndex * 3
                End If

                Dim pt(2) As Double

                pt(0) = FL_Points(Point_Start)
                pt(1) = FL_Points(Point_Start + 1)
                pt(2) = FL_Points(Point_Start + 2)

                ' The hinge vertex is the base point of the pick, so the prompt rubber-bands from
                ' it; Point3 keeps the picked coordinates.
                Point3 = ThisDrawing.Utility.GetPoint(pt, "Select a point for Grade Angle:")

                ' A grade angle that is already marked as set keeps its text; only an unset or
                ' blank field is changed.
                If Grade_Angle.Text = "Not Set" Or Grade_Angle.Text = "" Then
                    Grade_Angle.Text = "Set"
                End If
                ' Only X and Y of the pick are stored; the picked Z plays no further part.
                GA_X.Text = Point3(0)
                GA_Y.Text = Point3(1)

                Save_Grade_Form()

                ' Values are parsed from the text fields after the save, so Grade_Bay gets exactly
                ' what the form shows; CDbl throws on text that is not numeric, and the general
                ' Catch reports it.
                Dim FL_Field As String
                FL_Field = Feature_Line.Text
                Dim Hinge_PointF As Integer
                Hinge_PointF = Hinge_Point_Ch.SelectedIndex
                Dim GA_XF As Double
                GA_XF = CDbl(GA_X.Text)
                Dim GA_YF As Double
                GA_YF = CDbl(GA_Y.Text)
                Dim Hinge_Point_Ch_ListCount As Integer
                Hinge_Point_Ch_ListCount = Hinge_Point_Ch.Items.Count
                Dim a_GradeF As Double
                a_GradeF = CDbl(a_Grade.Text)
                Dim Hinge_Point_ZF As Double
                Hinge_Point_ZF = CDbl(Hinge_Point_Z.Text)
                Dim Design_SurfaceF As String
                Design_SurfaceF = Design_Surface.Text

                ' Grade_Bay receives the hinge index and the size of the hinge list together with
                ' the grade-angle point, grade, hinge height and surface name.
                Grade_Bay(FL_Field, Hinge_PointF, GA_XF, GA_YF, Hinge_Point_Ch_ListCount, a_GradeF, Hinge_Point_ZF, Design_SurfaceF)
                Save_Grade_Form()
            End Using
        Catch ex As System.Runtime.InteropServices.COMException
            ' The pick was cancelled.
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
' Reached after success, after an empty name and after any caught exception.
skiptitle1:

        Calc_Button()

        acadApp.ShowModelessDialog(frm_Grade_Feature_Line)

        Load_Bay(Feature_Line.Text)

    End Sub


    ''' <summary>
    ''' Works like the pick-based handler, but derives the grade-angle point from the bearing text.
    ''' It opens no editor interaction, so the form stays visible. It does no slope-to-grade
    ''' conversion, so a_Grade is used as it stands.
    ''' </summary>
    Sub aSet_Bearing()

        Dim TXids As Object
        Dim Point_Start As Object
        Dim Obj As Object
        Dim objFeatureLine As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
        Dim FL_Points As Object
        Dim temp As Object
        Dim count As Integer
        Dim Obj_Dname As Object

        Dim x, y As Double
        Dim x_end, y_end As Double

        Try
            If IsNumeric(Hinge_Point_Z.Text) = False Or IsNumeric(a_Slope1.Text) = False Then
                Hinge_Point_Z.Text = 0

                a_Slope1.Text = 0
            Else
            End If

            If Design_Surface.Text = "" Then
                MsgBox("Please enter a name for the Bay.", MsgBoxStyle.Exclamation)
                ' Exit Try ends the whole method here, so unlike the button handler nothing is
                ' recalculated or reloaded.
                Exit Try
            End If

            Temp2.Text = Hinge_Point_Ch.Text
            ' Update the bay name field with the content from the Feature line field
            Temp3.Text = Feature_Line.Text
            Save_Grade_Form()

            Dim acSSet As AcadSelectionSet
            acSSet = Nothing
            acSSet = setSelection("*FEATURE*")
            For count = 0 To acSSet.Count - 1
                ' A failure on one selected object is ignored so the search goes on. If no name
                ' matches, FL_Points stays Nothing, the indexing below throws, and the outer Catch
                ' shows the message.
                Try
                    Obj = acSSet.Item(count)
                    Obj_Dname = Obj.ObjectName

                    If Obj_Dname = "AeccDbFeatureLine" Then

                        objFeatureLine = Obj

                        If objFeatureLine.DisplayName = Feature_Line.Text Then

                            oFeature = objFeatureLine
                            FL_Points = oFeature.GetPoints(Autodesk.AECC.Interop.Land.AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)

                        End If

                    End If
                Catch ex As System.Exception
                End Try

            Next

            If Hinge_Point_Ch.SelectedIndex = 0 Then
                Point_Start = 0
            Else
                Point_Start = Hinge_Point_Ch.SelectedIndex * 3
            End If

            Dim pt(2) As Double

            pt(0) = FL_Points(Point_Start)
            pt(1) = FL_Points(Point_Start + 1)
            pt(2) = FL_Points(Point_Start + 2)

            If Grade_Angle.Text = "Not Set" Or Grade_Angle.Text = "" Then
                Grade_Angle.Text = "Set"
            End If

            ' The bearing is measured from the hinge vertex's X and Y; x_end and y_end are read
            ' back afterwards as the end point.
            x = pt(0)
            y = pt(1)
            Find_Bearing_Coords(Bearing.Text, x, y, x_end, y_end)

            GA_X.Text = x_end
            GA_Y.Text = y_end
            Save_Grade_Form()

            Dim FL_Field As String
            FL_Field = Feature_Line.Text
            Dim Hinge_PointF As Integer
            Hinge_PointF = Hinge_Point_Ch.SelectedIndex
            Dim GA_XF As Double
            GA_XF = CDbl(GA_X.Text)
            Dim GA_YF As Double
            GA_YF = CDbl(GA_Y.Text)
            Dim Hinge_Point_Ch_ListCount As Integer
            Hinge_Point_Ch_ListCount = Hinge_Point_Ch.Items.Count
            Dim a_GradeF As Double
            a_GradeF = CDbl(a_Grade.Text)
            Dim Hinge_Point_ZF As Double
            Hinge_Point_ZF = CDbl(Hinge_Point_Z.Text)
            Dim Design_SurfaceF As String
            Design_SurfaceF = Design_Surface.Text

            Grade_Bay(FL_Field, Hinge_PointF, GA_XF, GA_YF, Hinge_Point_Ch_ListCount, a_GradeF, Hinge_Point_ZF, Design_SurfaceF)
            Save_Grade_Form()
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub


    Private Sub CommandButton11_Click()


    End Sub

    ''' <summary>
    ''' Calculates volumes between the design and natural surfaces, writes labels through the
    ''' Create_Edit_Bay form, and regenerates the active viewport so the new labels appear.
    ''' </summary>
    Private Sub CommandButton12_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandButton12.Click

        Calculate_Volumes((Design_Surface.Text), (Natural_Surface.Text))

        frm_Create_Edit_Bay.AutoCAD_Label_Output((Design_Surface.Text), (Natural_Surface.Text))

        ThisDrawing.Regen(AcRegenType.acActiveViewport)

    End Sub

    Private Sub CommandButton17_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandButton17.Click

    End Sub


    Private Sub CommandButton18_Click()


    End Sub


    Private Sub CommandButton20_Click()
        Save_Grade_Form()

    End Sub

    ''' <summary>
    ''' The form is rebuilt if it was closed, because the global reference would otherwise point to
    ''' a disposed form; settings load before it is shown.
    ''' </summary>
    Private Sub CommandButton21_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandButton21.Click
        If frm_Create_Edit_Bay.IsDisposed Then
            frm_Create_Edit_Bay = New Create_Edit_Bay
        End If

        Open_Settings_File()
        acadApp.ShowModelessDialog(frm_Create_Edit_Bay)

    End Sub

    ''' <summary>
    ''' Runs two volume passes around a balance step, with no error handling, so exceptions leave
    ''' this handler. The first pass uses grid spacing GS in both directions. The second pass uses
    ''' CG_X by CG_Y. The window title shows progress and is reset at the end.
    ''' </summary>
    Private Sub CommandButton27_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandButton27.Click

        Save_Grade_Form()

        Open_Global_Settings()

        Dim app As Object
        app = ThisDrawing.Application
        If Change_GS.Text = "Slope           -1:" Then
            a_Grade.Text = (1 / CDbl(a_Slope1.Text)) * 100
            Grade_Sign.Visible = True
            Change_GS.Text = "Grade            -"
        End If
        Text = "Calculating Volumes..."

        ' The other form's fields are filled first because its methods read the surfaces from
        ' them; its design list is cut down to this one surface.
        frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
        frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text
        frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, (Design_Surface.Text), "1", (Natural_Surface.Text))

        Save_Grade_Form()
        frm_Create_Edit_Bay.Build_Volume_Surface()
        frm_Create_Edit_Bay.Volume_Output("1", (Design_Surface.Text), "A")
        ' Each pass removes the temporary volume surface, named after the feature line with
        ' "_Volume" added, once its output is written.
        frm_Create_Edit_Bay.Delete_Volume_Surface(Feature_Line.Text & "_Volume")


        Save_Grade_Form()

        Dim updated_result As Double
        Text = "Calculating Balance..."
        updated_result = frm_Create_Edit_Bay.Balance_Earthworks()

        ' Rounding happens before the test, so a result of 0.004 becomes 0.00 and is reported as
        ' balanced.
        updated_result = FormatNumber(updated_result, 2)

        If updated_result = 0 Then
            Surface_Adjust.Text = "Surface is balanced."
        Else
            Surface_Adjust.Text = "Adjust Surface by " & updated_result & " to achieve best fit."
        End If

        Save_Grade_Form()

        Text = "Re-calculating Volumes..."
        frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
        frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text
        frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Calc_Settings.CG_X, Calc_Settings.CG_Y, (Design_Surface.Text), "1", (Natural_Surface.Text))
        frm_Create_Edit_Bay.Build_Volume_Surface()
        frm_Create_Edit_Bay.Volume_Output("1", (Design_Surface.Text), "A")
        frm_Create_Edit_Bay.Delete_Volume_Surface(Feature_Line.Text & "_Volume")

        Save_Grade_Form()

        Text = "Create/Edit Bay"

    End Sub

    ''' <summary>
    ''' Gets the Civil 3D COM application by ProgID into the global g_oCivilApp and its active
    ''' document into g_oDocument, then zooms. With FL checked it centres on the stored centre at
    ''' height 50; otherwise it centres on the first point of the design surface at height 100.
    ''' </summary>
    Private Sub CommandButton28_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandButton28.Click
        'REFERENCES THE CIVIL 3D DOCUMENT
        Dim app1 As AcadApplication
        app1 = ThisDrawing.Application
        'CREATES A GLOBAL CIVIL 3D APPLICATION
        g_oCivilApp = app1.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        'CHECKS THE STATUE OF G_OAPP.  IF NOTHING WAS ASSIGNED TO IT USING THE ABOVE LINE, IT WILL GIVE AN ERROR MESSAGE AND EXIT THE SUB
        If g_oCivilApp Is Nothing Then
            ' Leaves before any surface or zoom work when the application object could not be
            ' obtained.
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If
        'THE GLOBAL CIVIL 3D APPLICATION, HAS BEEN DEFINED SO IT IS ASSET TO THE GLOBAL DOCUMENT.
        g_oDocument = g_oCivilApp.ActiveDocument
        'THIS LINE SETS A LOCAL VARIABLE TO THE SURFACE COLLECTION
        Dim oSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces = g_oDocument.Surfaces
        Dim oSurface As Autodesk.AECC.Interop.Land.AeccSurface
        oSurface = g_oDocument.Surfaces.Item(Design_Surface.Text)
        Dim point(2) As Double

        If FL.Checked = True Then
            point(0) = aCenter_X.Text

            point(1) = aCenter_Y.Text

            point(2) = 0

            Dim height As Double

            height = 50

            ThisDrawing.Application.ZoomCenter(point, height)

        Else

            ' Only the first X and Y of the surface's Points array are used as the zoom centre.
            Dim P1 = oSurface.Points

            point(0) = P1(0)

            point(1) = P1(1)

            point(2) = 0

            Dim height As Double

            height = 100

            ThisDrawing.Application.ZoomCenter(point, height)

        End If
    End Sub

    Private Sub CommandButton29_Click()

    End Sub


    ''' <summary>
    ''' Picks a hinge by a click near a vertex of the feature line named in FL_Display. It draws a
    ''' temporary square around the pick and tests each vertex against it. A matching vertex selects
    ''' the hinge list entry with the same index, so the list must be in vertex order. If several
    ''' vertices fall inside, the last one wins, and jHP keeps its index.
    ''' </summary>
    Private Sub CommandButton3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandButton3.Click
        Dim acSSet As AcadSelectionSet
        Dim Hinge_Pick As Object
        Dim Obj As Object
        Dim Obj_Dname As String
        Dim objFeatureLine As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
        Dim FL_Points As Object
        Dim Num_of_Points As Integer
        Dim AcadPoint1 As AcadPoint
        Dim FL_Vertex(2) As Double
        Dim Pick_Square As AcadLWPolyline
        Dim count, count1 As Integer
        Dim X, Y As Double
        Dim Tolerance As Object
        Dim coords(9) As Double
        Dim cntr, cntr1 As Integer
        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        FL_Points = Nothing

        Open_Global_Settings()
        ' Settings are opened first so Pick_Tolerance is current; it is half the side of the test
        ' square.
        Tolerance = Global_Settings.Pick_Tolerance

        ' Set the Find_Hinge text field.
        Find_Hinge.Text = 1

        Using EUI As EditorUserInteraction = ed.StartUserInteraction(frm_Grade_Feature_Line.Handle)

            Me.Hide()
            Try

                ' The square is closed by repeating the first corner as a fifth vertex: a pick at
                ' (100,200) with tolerance 0.5 gives (99.5,199.5), (99.5,200.5), (100.5,200.5),
                ' (100.5,199.5) and (99.5,199.5).
                Hinge_Pick = ThisDrawing.Utility.GetPoint(, "Select Hinge Point: ")
                X = Hinge_Pick(0) - Tolerance
                Y = Hinge_Pick(1) - Tolerance
                coords(0) = X
                coords(1) = Y
                X = Hinge_Pick(0) - Tolerance
                Y = Hinge_Pick(1) + Tolerance
                coords(2) = X
                coords(3) = Y
                X = Hinge_Pick(0) + Tolerance
                Y = Hinge_Pick(1) + Tolerance
                coords(4) = X
                coords(5) = Y
                X = Hinge_Pick(0) + Tolerance
                Y = Hinge_Pick(1) - Tolerance
                coords(6) = X
                coords(7) = Y
                X = Hinge_Pick(0) - Tolerance
                Y = Hinge_Pick(1) - Tolerance
                coords(8) = X
                coords(9) = Y

                ' Add a lightweight polyline in ModelSpace

                Pick_Square = ThisDrawing.ModelSpace.AddLightWeightPolyline(coords)


                acSSet = Nothing
                acSSet = setSelection("*FEATURE*")
                For count = 0 To acSSet.Count - 1

                    Obj = acSSet.Item(count)
                    Obj_Dname = Obj.ObjectName

                    If Obj_Dname = "AeccDbFeatureLine" Then

                        objFeatureLine = Obj

                        ' This matches against FL_Display, not Feature_Line.
                        If objFeatureLine.DisplayName = FL_Display.Text Then

                            FL_Points = objFeatureLine.GetPoints(Autodesk.AECC.Interop.Land.AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)

                            Num_of_Points = objFeatureLine.PointsCount

                        End If

                    End If

                Next

                ' cntr counts vertices while cntr1 steps by 3 through the flat array; only X and Y
                ' are tested. With no matching feature line Num_of_Points stays 0 and no vertex is
                ' tested.
                cntr1 = 0
                For cntr = 0 To Num_of_Points - 1
                    ' A failure on one vertex, for example a missing list entry at that index, is
                    ' ignored and the loop moves on.
                    Try
                        FL_Vertex(0) = FL_Points(cntr1)
                        FL_Vertex(1) = FL_Points(cntr1 + 1)

                        If frm_Create_Edit_Bay.PtIsInsideLWP(FL_Vertex, Pick_Square) Then
                            Hinge_Point_Ch.Text = Hinge_Point_Ch.Items.Item(cntr).ToString
                            jHP.Text = cntr
                        End If

                        cntr1 = cntr1 + 3
                    Catch ex As System.Exception

                    End Try
                Next cntr
                No_Update.Text = 1
            Catch ex As System.Runtime.InteropServices.COMException
                ' The pick was cancelled.
            Finally
                ' The square is only a temporary test boundary and is removed after the check, also
                ' when something fails, and the form comes back.
                If Pick_Square IsNot Nothing Then Pick_Square.Delete()

                acadApp.ShowModelessDialog(frm_Grade_Feature_Line)
            End Try
        End Using

    End Sub

    Private Sub CommandButton2_Click()


    End Sub

    Private Sub CommandButton30_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandButton30.Click


    End Sub

    ''' <summary>
    ''' Picks the bottom-left and top-right corners of the surface extents and stores their X and Y,
    ''' setting Defined_BDY to 1. The form is saved before and after it is shown again.
    ''' </summary>
    Private Sub CommandButton32_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandButton32.Click
        Dim Point1, Point2 As Object
        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        Using EUI As EditorUserInteraction = ed.StartUserInteraction(frm_Grade_Feature_Line.Handle)

            Me.Hide()
            ' Esc on either pick leaves the extents as they were; the form comes back below.
            Try
                Point1 = ThisDrawing.Utility.GetPoint(, "Select Bottom Left Surface Extent: ")
                Point2 = ThisDrawing.Utility.GetPoint(, "Select Top Right Surface Extent: ")

                Defined_BDY.Text = 1

                DF1X.Text = Point1(0)

                DF1Y.Text = Point1(1)

                DF2X.Text = Point2(0)
                DF2Y.Text = Point2(1)
            Catch ex As System.Exception
            End Try
        End Using
        Save_Grade_Form()

        acadApp.ShowModelessDialog(frm_Grade_Feature_Line)

        Save_Grade_Form()



    End Sub


    Private Sub CommandButton33_Click()


    End Sub

    ''' <summary>
    ''' Appends a timestamped line to the Events form, rebuilding it if closed; the new line always
    ''' follows a line break, so an empty log begins with a blank line.
    ''' </summary>
    Public Sub Add_Event(ByVal TextString As String)
        Dim myDate, NewEvent As String

        If frm_Events.IsDisposed Then
            frm_Events = New Events
        End If

        myDate = Now.ToString()
        NewEvent = frm_Events.Event_Text.Text
        frm_Events.Event_Text.Text = NewEvent + vbCrLf + myDate & " - " & TextString

    End Sub

End Class
