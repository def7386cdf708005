' Handlers that extend the grading form, keeping a percent grade and a 1:n slope in step and then
' grading a named feature line. The grade and slope boxes convert into each other as the user
' types, and Change_GS switches which of the two is shown. CommandButton1_Click finds the feature
' line whose name matches the form's text and takes a direction that the user picks from a hinge
' point. It then sets every point's elevation so that it rises at the entered grade with distance
' from the hinge line, and it can rebuild a TIN surface with the line as a breakline. Shared state
' lives in g_oCivilApp, g_oDocument, oFeature and Global_Settings, which Open_Global_Settings must
' fill before they are read.
Imports System
Imports Microsoft.VisualBasic
Imports System.Math
Imports Microsoft.VisualBasic.Application

Imports Autodesk.AutoCAD.ApplicationServices
Imports TT_Acad_Common
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    Public WithEvents Simple As System.Windows.Forms.Button
    Public WithEvents Slope_Type As System.Windows.Forms.Label
    Public WithEvents Change_Bay As System.Windows.Forms.ComboBox
    Public WithEvents InProgress As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents aCFRatio As System.Windows.Forms.TextBox
    Public WithEvents aMean As System.Windows.Forms.Label
    Public WithEvents aMax As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Bay_Width As System.Windows.Forms.TextBox
    Public WithEvents Bearing As System.Windows.Forms.TextBox
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents No_Labels As System.Windows.Forms.CheckBox
    Public WithEvents Angle_Radians As System.Windows.Forms.Label
    Public WithEvents Button4 As System.Windows.Forms.Button
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents BestFit As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents aBestBearing As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents ChkUseBestBearing As System.Windows.Forms.CheckBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label

    ''' <summary>
    ''' Looks up the active document through the document manager on every read, so calls always act
    ''' on whichever drawing is current.
    ''' </summary>
    Private ReadOnly Property ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Dim doc As Document = Application.DocumentManager.MdiActiveDocument
            ThisDrawing = doc.GetAcadDocument()
        End Get


    End Property

    Private Sub a_Slope1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles a_Slope1.DoubleClick

    End Sub

    ''' <summary>
    ''' Converts only while the user types in the slope box. The write to a_Grade then happens while
    ''' a_Grade has no focus, so a_Grade_TextChanged skips its own conversion and the two handlers
    ''' never feed each other. The grade in percent is 100 divided by the run, so 1:50 gives
    ''' 2.000000. Text that is not numeric is silently ignored by the empty Catch.
    ''' </summary>
    Private Sub a_Slope1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a_Slope1.TextChanged
        Try
            If a_Slope1.Focused Then
                Dim gradeValue As Double
                gradeValue = a_Slope1.Text
                gradeValue = CStr(1 / a_Slope1.Text * 100)
                a_Grade.Text = FormatNumber(gradeValue, 6, TriState.False)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The button caption serves as the mode flag, and the exact caption text, spacing included,
    ''' selects the branch. Each branch writes the other caption, so the next click reverses the
    ''' mode. A value is converted only when its source text parses.
    ''' </summary>
    Private Sub Change_GS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Change_GS.Click
        Dim multip As Double
        If Change_GS.Text = "Grade            -" Then
            Dim gradeVal As Double
            If Double.TryParse(a_Grade.Text, gradeVal) Then
                a_Slope1.Text = 1 / gradeVal * 100
                a_Slope1.Text = FormatNumber(a_Slope1.Text, 4, TriState.False)
            End If
            Grade_Sign.Visible = False
            Change_GS.Text = "Slope           -1:"
        Else
            Dim slopeVal As Double
            If Double.TryParse(a_Slope1.Text, slopeVal) Then
                a_Grade.Text = 1 / slopeVal * 100
                a_Grade.Text = FormatNumber(a_Grade.Text, 4, TriState.False)
            End If
            Grade_Sign.Visible = True
            Change_GS.Text = "Grade            -"
        End If
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox1.TextChanged
        On Error Resume Next
        Dim Version_Text As Object
        Dim Kch, i As Integer
        ' The index 3*(SelectedIndex+1)-1 picks the third value of each group of three in tempV.
        ' Selection 0 reads index 2 and selection 1 reads index 5.
        Kch = ComboBox1.SelectedIndex + 1
        i = (Kch * 3) - 1
        Version_Text.Text = FormatNumber(tempV(i), 3)

    End Sub

    Private Sub CheckBox1_Click()

    End Sub


    ''' <summary>
    ''' Mirrors the slope handler, but the slope is rounded to a whole number, away from zero. A
    ''' grade of 3 gives 33.33, which becomes 33, and a grade of 0.8 gives 125.
    ''' </summary>
    Private Sub a_Grade_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a_Grade.TextChanged
        Try
            If a_Grade.Focused Then
                Dim gradeValue As Double
                Dim slopeValue As Double
                gradeValue = a_Grade.Text
                slopeValue = CStr(1 / a_Grade.Text * 100)
                slopeValue = Math.Round(slopeValue, 0, MidpointRounding.AwayFromZero)
                a_Slope1.Text = slopeValue
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hides the form and finds the named feature line. It then asks for a direction point,
    ''' rewrites every point's Z value and, if requested, rebuilds the design surface from the line
    ''' before closing.
    ''' </summary>
    Private Sub CommandButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton1.Click
        Dim sName As Object
        Dim entity As Object
        Dim bResult As Object
        Dim tips As Object
        Dim docPoints As Autodesk.AECC.Interop.Land.AeccPoints = g_oDocument.Points
        Me.Hide()
        Dim plPoint(2) As Double
        Dim pObj As Object
        Dim plGrade As String
        Dim plGrade1 As String
        Dim m As Double
        Dim c As Double
        Dim d As Double
        Dim p As Double
        Dim q As Double
        Dim r As Double
        Dim s As Double
        Dim t As Double
        Dim Point_1(2) As Double
        Dim u As Double
        Dim v As Double
        Dim Entity_Type As String
        Dim oLandFeatureLine As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
        Dim Points_To_Grade As Object = Nothing
        Open_Global_Settings()
        tips = ThisDrawing.Application()
        Dim k As Integer
        Dim AcadApp As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application()
        g_oCivilApp = AcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            bResult = False
        End If
        g_oDocument = g_oCivilApp.ActiveDocument
        Dim mySurfStyle As Autodesk.AECC.Interop.Land.AeccSurfaceStyle = g_oDocument.SurfaceStyles.Item(Global_Settings.Design_Surface_Styles)
        Dim tsurface As Autodesk.AECC.Interop.Land.AeccTinSurface
        Dim tindef As Autodesk.AECC.Interop.Land.AeccTinCreationData = New Autodesk.AECC.Interop.Land.AeccTinCreationData
        Dim tsurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces = g_oDocument.Surfaces
        Dim tsurface2 As Autodesk.AECC.Interop.Land.AeccSurface
        Dim i As Integer
        Dim breaklineCollection As Autodesk.AutoCAD.Interop.AcadSelectionSet = Nothing
        breaklineCollection = SetSelection("*FEATURE*")
        Dim bEntityc() As Autodesk.AutoCAD.Interop.Common.AcadEntity
        ' Each feature line with a matching name overwrites oFeature and Points_To_Grade, so when
        ' names are duplicated the last match in the selection set wins. GetPoints returns a flat
        ' array of x, y, z triples.
        For i = 0 To breaklineCollection.Count - 1
            entity = breaklineCollection(i)
            Entity_Type = entity.ObjectName
            If Entity_Type = "AeccDbFeatureLine" Then
                oLandFeatureLine = entity
                If oLandFeatureLine.DisplayName = Feature_Line.Text Then
                    oFeature = oLandFeatureLine
                    Points_To_Grade = CType(oFeature, Autodesk.AECC.Interop.Land.IAeccLandFeatureLine).GetPoints(Autodesk.AECC.Interop.Land.AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
                End If
            End If
        Next i
        If Points_To_Grade Is Nothing Then
            MsgBox("No feature line named " & Feature_Line.Text & " was found in the selection.")
            Me.Show()
            Exit Sub
        End If
        ' k is the offset of the hinge point's triple in the flat array, so combo index 2 gives
        ' offset 6.
        If Hinge_Point_Ch.SelectedIndex = 0 Then k = 0 Else k = Hinge_Point_Ch.SelectedIndex * 3
        Point_1(0) = Points_To_Grade(k) ' This is used as the base point for the hinge point
        Point_1(1) = Points_To_Grade(k + 1)
        Point_1(2) = Points_To_Grade(k + 2)
        pObj = ThisDrawing.Utility.GetPoint(Point_1, "Select a point for Grade Angle:")
        ' m and d describe the plan line from the hinge toward the picked point. p and c describe
        ' the perpendicular through the hinge, and every point's distance is measured from that
        ' perpendicular.
        m = (pObj(1) - Points_To_Grade(k + 1)) / (pObj(0) - Points_To_Grade(k))
        d = Points_To_Grade(k + 1) - (m * Points_To_Grade(k))
        p = -1 / m
        c = Points_To_Grade(k + 1) - (p * Points_To_Grade(k))
        q = c - d
        r = -p + m
        s = q / r
        t = m * s + d
        k = 0
        ' Assumes the combo items match the feature line's points one to one and in the same
        ' order.
        For i = 1 To Hinge_Point_Ch.Items.Count
            If i - 1 = Hinge_Point_Ch.SelectedIndex Then
                Points_To_Grade(k + 2) = Hinge_Point_Z.Text
            Else
                plPoint(0) = Points_To_Grade(k)
                plPoint(1) = Points_To_Grade(k + 1)
                ' A line of slope m through the current point is intersected with the hinge
                ' perpendicular at (s, t). For example, with the hinge at (0,0) and the pick at
                ' (10,10), m is 1 and c is 0. Point (4,2) then gives d = -2 and s = 1, so t = -1
                ' and u = 4.2426.
                d = plPoint(1) - (m * plPoint(0))
                q = c - d
                r = -p + m
                s = q / r
                t = m * s + d
                u = Math.Sqrt(((plPoint(0) - s) ^ 2) + ((plPoint(1) - t) ^ 2))
                ' use the values generated above to change the Z value of the selected point on the selected feature line
                plGrade = CType(a_Grade.Text, Double) / 100
                plGrade1 = plGrade
                v = CType(Hinge_Point_Z.Text, Double) + (u * CType(plGrade1, Double))
                Points_To_Grade(k + 2) = v
            End If
            k = k + 3
        Next i
        ' k now points one triple past the last combo entry, and that point is given the first
        ' point's elevation. The array must therefore hold at least one more point than the combo
        ' has items.
        Points_To_Grade(k + 2) = Points_To_Grade(2)
        oFeature.Update()
        ' The whole modified array is written back to the feature line in one call.
        oFeature.SetPointsElevation(Points_To_Grade)
        oFeature.Update()
        ' Start Adding the surface
        ReDim bEntityc(0)
        If Create_Surface.CheckState = CheckState.Checked Then
            On Error Resume Next
            sName = Design_Surface.Text
            ' Any existing surface with this name is removed first. Errors are ignored, so a name
            ' that does not exist yet does not stop the command.
            tsurfaces.Remove(sName)
            tsurface2 = tsurfaces.Item(sName)
            ' Avoid an error.
            On Error Resume Next
            tindef.Description = "b-"
            tindef.Name = Design_Surface.Text
            tindef.Style = mySurfStyle.Name
            tsurface = g_oDocument.Surfaces.AddTinSurface(tindef)
            If tsurface Is Nothing Then
                MsgBox("Error trying to create surface: " & Err.Description)
                Exit Sub
            End If
            bEntityc(0) = oFeature
            ' The graded feature line is the only breakline of the new surface, and 1.0 is passed
            ' as the last argument.
            tsurface.Breaklines.AddStandardBreakline(bEntityc, "Added by LandForm", 1.0)
            tsurface.Update()
        End If
        ' Only paths that reach this line close the form. The early exit after a failed surface
        ' creation leaves the form hidden.
        Me.Close()

    End Sub
End Class
