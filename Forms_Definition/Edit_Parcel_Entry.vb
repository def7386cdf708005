' Lets the user override fields on the parcel rows listed in the Convert Parcel To Bay form's
' Parcel_List, then writes the chosen values into those rows. aInit fills the arrow and label
' style combo boxes from the LForm_Bay_Arrow_Styles and LForm_Label_Styles arrays. The bearing can
' be picked from two points in the active AutoCAD drawing. The grade and slope boxes keep each
' other in step while the user types in either one.
Option Strict Off
Option Explicit On

Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Partial Public Class Edit_Parcel_Entry
    Inherits System.Windows.Forms.Form
    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    Private Sub CommandButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton5.Click
        Dim k As Integer
        ' The loop counts all listed items but indexes SelectedItems, so once k passes the last
        ' selected row the lookup throws, the empty Catch skips that pass, and only selected rows
        ' are edited.
        For k = 0 To Forms_Definition.frm_Convert_Parcel_To_Bay.Parcel_List.Items.Count - 1 'Cycles through selected surface lines
            Try
                If GradeSet.Checked = True Then 'Override Overall Grade
                    ' Each override is applied only when its checkbox is ticked. Column map: 2
                    ' bearing, 3 grade, 5 slope, 8 label style, 9 arrow style, 10 output flag, 11
                    ' best-fit flag.
                    Forms_Definition.frm_Convert_Parcel_To_Bay.Parcel_List.SelectedItems.Item(k).SubItems(3).Text = a_Grade.Text
                    Forms_Definition.frm_Convert_Parcel_To_Bay.Parcel_List.SelectedItems.Item(k).SubItems(5).Text = a_Slope1.Text
                End If
                If Bearing_Set.Checked = True Then 'Override Bearing
                    Forms_Definition.frm_Convert_Parcel_To_Bay.Parcel_List.SelectedItems.Item(k).SubItems(2).Text = Bearing.Text
                End If
                If Label_Set.Checked = True Then 'Override Label Style
                    Forms_Definition.frm_Convert_Parcel_To_Bay.Parcel_List.SelectedItems.Item(k).SubItems(8).Text = BL_Style.Text
                End If
                If Arrow_Set.Checked = True Then  'Override Arrow Style
                    Forms_Definition.frm_Convert_Parcel_To_Bay.Parcel_List.SelectedItems.Item(k).SubItems(9).Text = BA_Arrow.Text
                End If
                If Output_Set.Checked = True Then
                    ' Output and best-fit are stored as "Y" or "N" text, not as booleans.
                    If Label_Output.Checked = True Then
                        Forms_Definition.frm_Convert_Parcel_To_Bay.Parcel_List.SelectedItems.Item(k).SubItems(10).Text = "Y"
                    Else
                        Forms_Definition.frm_Convert_Parcel_To_Bay.Parcel_List.SelectedItems.Item(k).SubItems(10).Text = "N"
                    End If
                End If
                If Best_Fit_Set.Checked = True Then
                    If Best_Fit.Checked = True Then
                        Forms_Definition.frm_Convert_Parcel_To_Bay.Parcel_List.SelectedItems.Item(k).SubItems(11).Text = "Y"
                    Else
                        Forms_Definition.frm_Convert_Parcel_To_Bay.Parcel_List.SelectedItems.Item(k).SubItems(11).Text = "N"
                    End If
                End If
                ' The row's own text (the bay name) changes only while the aBay_Name box is
                ' enabled.
                If aBay_Name.Enabled = True Then
                    Forms_Definition.frm_Convert_Parcel_To_Bay.Parcel_List.SelectedItems.Item(k).Text = aBay_Name.Text
                End If
            Catch ex As Exception
            End Try
        Next k
        Me.Close()
    End Sub
    Private Sub Edit_Parcel_Entry_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    End Sub
    Function aInit()
        Dim I As Integer
        'ComboBox to select arrow style.
        BA_Arrow.Items.Clear()
        BL_Style.Items.Clear()
        ' Scans the fixed slots 0 to 122 (123 entries) and skips unnamed slots, so the combo box
        ' holds only defined styles, in array order.
        For I = 0 To 122
            If LForm_Bay_Arrow_Styles(I).Bay_Arrow_Name = "" Then
            Else
                BA_Arrow.Items.Add(LForm_Bay_Arrow_Styles(I).Bay_Arrow_Name)
            End If
        Next I
        For I = 0 To 122
            If LForm_Label_Styles(I).LS_Name = "" Then
            Else
                BL_Style.Items.Add(LForm_Label_Styles(I).LS_Name)
            End If
        Next I
    End Function
    Private Sub CommandButton10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton10.Click
        Dim Pint1
        Dim Pint2
        Dim aLine As Common.AcadLine
        Dim aAngle As Double

        'Get the points interactively
        Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor

        ' Hands input to the drawing editor while this form is open; disposing at End Using
        ' returns control to the form.
        Using doc As EditorUserInteraction = ed.StartUserInteraction(Forms_Definition.frm_Edit_Parcel_Entry.Handle)
            Try
                ' GetPoint throws if the pick is cancelled, which leaves Bearing unchanged and
                ' draws nothing.
                Pint1 = ThisDrawing.Utility.GetPoint(, "Select First Point: ")
                Pint2 = ThisDrawing.Utility.GetPoint(Pint1, "Select Second Point: ")
            Catch ex As Exception
                Exit Sub
            End Try
            'Draw line from user point to reference
            aLine = ThisDrawing.ModelSpace.AddLine(Pint1, Pint2)
            ' A temporary line supplies the angle in radians from the X axis, and 57.2957795
            ' (180/π) turns it into degrees, e.g. picks (0,0) then (0,1) give π/2, which becomes
            ' 90.
            aAngle = aLine.Angle * 57.2957795
            ' The line is deleted as soon as its angle has been read, so the drawing keeps no
            ' trace of the pick.
            aLine.Delete()
            Bearing.Text = FormatNumber(aAngle, Global_Settings.Decimal_Places)   ' String format for label and control
        End Using
    End Sub
    Private ReadOnly Property ThisDrawing() As AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Application.DocumentManager.MdiActiveDocument)
        End Get
    End Property
    Private Sub a_Grade_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a_Grade.TextChanged
        Dim cGrade As Double
        Dim cSlope As Double
        Try
            ' The Focused check lets only the box being typed in update the other, so the two
            ' TextChanged handlers do not set each other off in a loop.
            If a_Grade.Focused = True Then
                cSlope = a_Grade.Text
                ' Slope is 100 divided by grade, rounded to a whole number, e.g. grade 2 gives 50.
                ' Non-numeric text throws and is ignored, leaving the slope as it was.
                cGrade = CStr(1.0# / a_Grade.Text * 100)
                cGrade = Math.Round(cGrade, 0, MidpointRounding.AwayFromZero)
                a_Slope1.Text = cGrade
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub a_Slope1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles a_Slope1.TextChanged
        Dim cGrade As Double
        Try
            If a_Slope1.Focused = True Then
                cGrade = Val(a_Grade.Text)
                ' The reverse of the grade handler: grade is 100 divided by slope, shown to 4
                ' decimals without a leading zero, e.g. slope 50 gives 2.0000.
                cGrade = CStr(1.0# / a_Slope1.Text * 100)
                a_Grade.Text = FormatNumber(cGrade, 4, TriState.False)
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
