' Measures a bay's width across its boundary and handles one checkbox on the bay form.
' Calculate_Bay_Width casts two temporary lines in opposite directions from the centre of Bays(1),
' intersects each with the boundary held on frm_Grade_Feature_Line, and returns the distance
' between the two hits. It reads Slope_Type and f_The_Gradient from that form, so both must hold
' numeric text before the call.
Imports System.Math
Imports Infralution.Licensing
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.Runtime


Imports System.Security.Permissions

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the width rounded to two decimals, or 0 if an unhandled error reaches the outer
    ''' handler.
    ''' </summary>
    Public Function Calculate_Bay_Width() As Double

        Try
            Dim dist As Double
            Dim Pt1(2), Pt2(2) As Double
            Dim intPt1, intPt2, IntPt3, IntPt4 As Object
            Dim Pline_Point(2), Pline_Points(2) As Double
            Dim Top_window_vals(1) As Short
            Dim Top_window_data(1) As Object
            Dim TopBound As Boolean = False
            Dim LeftBound As Boolean = False
            Dim Org_Ins_PT(2), Intersect_PT(2) As Double
            Dim Rotate_Angle As Double
            Dim Line_Ent, line1 As Autodesk.AutoCAD.Interop.Common.AcadLine
            Dim Num_Blocks As Integer
            Dim knot_pts(2) As Double

            Try

                ' Slope types 1 and 4 give the same ray, as do 2 and 3. For example, with centre
                ' (100,200), gradient 0.5 and type 1, Max_Pos becomes (100+250, 200-500) =
                ' (350,-300).
                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
                    Max_Pos(0) = Bays(1).Center_X + (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y - (500)
                End If
                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
                    Max_Pos(0) = Bays(1).Center_X - (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y + (500)
                End If

                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
                    Max_Pos(0) = Bays(1).Center_X - (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y + (500)
                End If

                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
                    Max_Pos(0) = Bays(1).Center_X + (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y - (500)
                End If
                ' knot_pts(2) is never set, so it stays 0 and the ray starts at elevation zero.
                knot_pts(0) = Bays(1).Center_X
                knot_pts(1) = Bays(1).Center_Y

                Line_Ent = ThisDrawing.ModelSpace.AddLine(knot_pts, Max_Pos)

                ' acExtendNone means a hit counts only where the 500-unit segment itself crosses
                ' the boundary. If the boundary is farther away, there is no intersection.
                intPt1 = Line_Ent.IntersectWith(Forms_Definition.frm_Grade_Feature_Line.Bay_Boundary, AcExtendOption.acExtendNone)

                ' The line exists only to compute the intersection. It is deleted at once so
                ' nothing stays in model space.
                Line_Ent.Delete()
            Catch ex As System.Exception
                Line_Ent.Delete()
            End Try

            ' This casts the mirror ray, with every offset sign flipped, so the two hits lie on
            ' opposite sides of the centre.
            Try
                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
                    Max_Pos(0) = Bays(1).Center_X - (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y + (500)
                End If
                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
                    Max_Pos(0) = Bays(1).Center_X + (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y - (500)
                End If

                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
                    Max_Pos(0) = Bays(1).Center_X + (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y - (500)
                End If

                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
                    Max_Pos(0) = Bays(1).Center_X - (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y + (500)
                End If
                knot_pts(0) = Bays(1).Center_X
                knot_pts(1) = Bays(1).Center_Y

                Line_Ent = ThisDrawing.ModelSpace.AddLine(knot_pts, Max_Pos)

                intPt2 = Line_Ent.IntersectWith(Forms_Definition.frm_Grade_Feature_Line.Bay_Boundary, AcExtendOption.acExtendNone)
                Line_Ent.Delete()

                ' Only the first X and Y pair of each intersection result is used. For example,
                ' hits at (110,180) and (90,220) give sqrt(400+1600) ≈ 44.72.
                dist = Sqrt(((intPt2(0)) - (intPt1(0))) * ((intPt2(0)) - (intPt1(0))) + ((intPt2(1)) - (intPt1(1))) * ((intPt2(1)) - (intPt1(1))))
                Calculate_Bay_Width = FormatNumber(dist, 2)
            Catch ex As System.Exception
                Line_Ent.Delete()
            End Try

        Catch ex As System.Exception
            Calculate_Bay_Width = 0
        End Try

    End Function
    ''' <summary>
    ''' Checking SEP_FA shows Frame22 and narrows the Frame4 caption to exclude topsoil.
    ''' </summary>
    Private Sub SEP_FA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SEP_FA.CheckedChanged
        If SEP_FA.CheckState = CheckState.Checked Then
            Frame22.Visible = True
            Frame4.Text = "Factors for all volume output (except Topsoil)"

        Else
            Frame22.Visible = False
            Frame4.Text = "Factors for all volume output"
            ' On uncheck, the general cut and fill factors are copied into CFT and FFT, so those
            ' fields match the main factors again.
            CFT.Text = Cut_Factor.Text
            FFT.Text = Fill_Factor.Text
        End If
    End Sub
    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

End Class
