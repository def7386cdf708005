' Part of a Windows form that switches which feature line, or bay, is being graded, using Civil 3D
' land objects reached through COM. A bay is chosen either by picking its name in Change_Bay or by
' picking a drawing point that falls on one of the listed surfaces. Either way, the drawing's
' feature-line selection is searched for a line whose name equals the bay, that line becomes
' oFeature, Load_Bay fills the form, and the slope box is recomputed from the grade box. Further
' handlers store a cut/fill ratio and apply a new bearing before recalculating.
Imports System.Windows
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.EditorInput
Imports System.Math
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AECC.Interop.Land

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    Private Sub Change_Bay_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Change_Bay.SelectedIndexChanged

        Dim oApp As AcadApplication
        Dim oAeccApp As Object
        Dim oAeccDoc As Object
        Dim aType As String
        Dim oAeccDb As Object
        Dim oSurfs As AeccSurfaces
        Dim oSurf As Object
        Dim oFeatureLine As AeccLandFeatureLine
        Dim oSS As AcadSelectionSet
        Dim surfacename As String
        Dim i As Integer

        ' Nothing happens unless InProgress reads 0, so list changes made while it holds any other
        ' value are ignored.
        If InProgress.Text = 0 Then

            oApp = ThisDrawing.Application
            oAeccApp = oApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
            If oAeccApp Is Nothing Then
                MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
                Exit Sub
            End If

            oAeccDoc = oAeccApp.ActiveDocument
            oAeccDb = oAeccDoc.Database
            oSurfs = oAeccDoc.Surfaces

            surfacename = Change_Bay.Text


            oSS = Nothing
            oSS = SetSelection("*FEATURE*")
            ' Each candidate has its ObjectName checked before the cast, and if several feature
            ' lines share the bay name, the last one in the selection wins.
            For i = 0 To (oSS.Count) - 1
                oSurf = oSS.Item(i)
                aType = oSurf.ObjectName
                If aType = "AeccDbFeatureLine" Then
                    oFeatureLine = oSurf
                    If oFeatureLine.Name = surfacename Then
                        oFeature = oFeatureLine
                    End If
                End If
            Next

            Call Load_Bay(Change_Bay.Text)

            ' The slope is 100 divided by the grade, rounded away from zero. For example, grade 3
            ' gives 33.33, which becomes 33, and grade 2 gives 50. Non-numeric grade text throws,
            ' and the empty Catch leaves a_Slope1 unchanged.
            Try
                Dim aiGrade As Double
                aiGrade = a_Grade.Text
                Dim aiSlope As Double
                aiSlope = CStr(1 / a_Grade.Text * 100)
                aiSlope = Math.Round(aiSlope, 0, MidpointRounding.AwayFromZero)
                a_Slope1.Text = aiSlope

            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim surfacename As String
        Dim oApp As AcadApplication = ThisDrawing.Application
        Dim oAeccApp As Object = oApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If oAeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If

        Dim oAeccDoc As Object = oAeccApp.ActiveDocument
        Dim oAeccDb As Object = oAeccDoc.Database
        Dim oSurfs As AeccSurfaces = oAeccDoc.Surfaces
        Dim oTestSurface As AeccSurface = oSurfs.Item(1)
        Dim foundAChange As Boolean = False
        Dim aPT2Elev As Double = "-99999999"
        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim selectPT As Object
        ' The form is hidden during the pick so the drawing can take input. If GetPoint fails, for
        ' example because the user cancelled, the form reappears and nothing changes.
        Using userInteraction As EditorUserInteraction = ed.StartUserInteraction(Forms_Definition.frm_Grade_Feature_Line.Handle)
            Me.Hide()
            Try
                selectPT = ThisDrawing.Utility.GetPoint(Type.Missing, "Pick Point Inside Bay: ")
            Catch ex As Exception
                Me.Show()
                Exit Sub
            End Try
            ' Each bay name in the list is also looked up as a surface name. The first surface
            ' whose Description is not "f-" and whose elevation at the picked XY is zero or above
            ' is taken. A failed elevation query counts as -1, meaning outside the surface.
            For aX As Short = 0 To Change_Bay.Items.Count - 1

                oTestSurface = oSurfs.Item(Change_Bay.Items.Item(aX))
                If Not foundAChange Then
                    Try
                        aPT2Elev = oTestSurface.FindElevationAtXY(selectPT(0), selectPT(1))
                    Catch ex As Exception
                        aPT2Elev = -1
                    End Try
                    If oTestSurface.Description = "f-" Then

                    Else
                        If aPT2Elev >= 0 Then
                            surfacename = Change_Bay.Items.Item(aX)
                            foundAChange = True
                        End If
                    End If
                    ' The sentinel is reset before the next surface is tested, so an earlier
                    ' result cannot carry over.
                    aPT2Elev = "-99999999"
                End If
            Next aX
        End Using

        ' This repeats the name search from the list handler, but stores the match on the form
        ' instance held by Forms_Definition.
        If foundAChange = True Then

            Dim surftype As String
            Dim oFeatureLine As AeccLandFeatureLine
            Dim oSS As AcadSelectionSet = Nothing
            Dim oSurf As Object
            oSS = SetSelection("*FEATURE*")
            For i As Integer = 0 To (oSS.Count) - 1
                oSurf = oSS.Item(i)
                surftype = oSurf.ObjectName
                If surftype = "AeccDbFeatureLine" Then
                    oFeatureLine = oSurf
                    If oFeatureLine.Name = surfacename Then
                        Forms_Definition.frm_Grade_Feature_Line.oFeature = oFeatureLine
                    End If
                End If
            Next

            Call Load_Bay(surfacename)
            Me.Show()

            Try
                Dim aiGrade As Double
                aiGrade = a_Grade.Text
                Dim aiSlope As Double
                aiSlope = CStr(1 / a_Grade.Text * 100)
                aiSlope = Math.Round(aiSlope, 0, MidpointRounding.AwayFromZero)
                a_Slope1.Text = aiSlope

            Catch ex As Exception

            End Try

        Else
            ' When no surface contains the point, the form is shown again and the current bay is
            ' kept.
            Me.Show()
        End If
    End Sub

    Private Sub aCFRatio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub aCFRatio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only numeric text reaches Calc_Settings, so a partly typed or invalid value leaves the
        ' previous ratio in place.
        If IsNumeric(aCFRatio.Text) Then
            Calc_Settings.CF_Ratio = aCFRatio.Text
        End If
    End Sub

    Private Sub Hinge_Point_Z_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hinge_Point_Z.TextChanged


    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub Label52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label52.Click

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' If aSet_Bearing throws, the confirmation message and Calc_Button are both skipped, and
        ' the error is silently discarded.
        Try
            aSet_Bearing()
            MsgBox("New bearing set.", MsgBoxStyle.Information)
            Calc_Button()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Bearing_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bearing.TextChanged

    End Sub
End Class
