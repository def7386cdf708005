' Measures the width of bay 1 across its boundary and keeps the form's cut and fill factor fields
' consistent with the separate-factors check box. Calculate_Bay_Width draws a temporary line from
' the bay centre in one direction along the slope, records where it crosses the bay boundary, and
' deletes the line. It then repeats this in the opposite direction and returns the distance
' between the two crossings. The slope type and gradient are read from the grade feature line
' form, and that form's bay boundary must be set before the call.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports PeltanixLicensing

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Returns the straight-line distance between the two boundary crossings, rounded to two
    ''' decimals, or 0 if either probe throws, because the function then exits without assigning a
    ''' result.
    ''' </summary>
    Public Function Calculate_Bay_Width() As Double
        Try
            Dim Line_Pt_1(2), Line_Pt_2(2), Int_Bound(2), int_2(2), Int_Bound_2(2), int_3(2) As Double
            Dim bay_line As AcadLine
            Dim Intersection
            Dim INTERSECTION_2
            Dim Ray_Int_Pt(1) As Short
            Dim Varintpt(1)
            Dim New_Line_Pt As Object
            Dim The_Time As Object
            Dim Exit_Loop, in_polyline As Boolean
            Dim Mal As AcadBlockReference
            Exit_Loop = False : in_polyline = False
            Dim Mandatory_Points_2(2), Mandatory_Points(2) As Double
            Try


                ' Slope types 1 and 4 aim the first probe toward +X and -Y, while types 2 and 3
                ' aim it toward -X and +Y. Each probe spans 500 units in Y and 500 times the
                ' gradient in X. For example, with centre (100,200), gradient 0.5 and type 1, the
                ' probe ends at (350,-300).
                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
                    Max_Pos(0) = Bays(1).Center_X + (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y - 500
                End If
                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
                    Max_Pos(0) = Bays(1).Center_X - (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y + 500
                End If
                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
                    Max_Pos(0) = Bays(1).Center_X - (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y + 500
                End If
                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
                    Max_Pos(0) = Bays(1).Center_X + (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y - 500
                End If
                Line_Pt_1(0) = Bays(1).Center_X
                Line_Pt_1(1) = Bays(1).Center_Y
                bay_line = ThisDrawing.ModelSpace.AddLine(Line_Pt_1, Max_Pos)
                ' With acExtendNone, only crossings inside the 500-unit probe count. The result is
                ' a flat x,y,z array, and only the first crossing is used later.
                Intersection = bay_line.IntersectWith(Forms_Definition.frm_Grade_Feature_Line.Bay_Boundary, Autodesk.AutoCAD.Interop.Common.AcExtendOption.acExtendNone)
                ' The line only serves as a geometry probe, so it is removed once the crossing is
                ' read.
                bay_line.Delete()

            Catch ex As System.Exception
                bay_line.Delete()
            End Try
            Try
                ' This block mirrors the first one: each slope type's signs are reversed, so the
                ' second probe points the other way. In the type 1 example above, it ends at
                ' (-150,700).
                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
                    Max_Pos(0) = Bays(1).Center_X - (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y + 500
                End If
                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
                    Max_Pos(0) = Bays(1).Center_X + (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y - 500
                End If
                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
                    Max_Pos(0) = Bays(1).Center_X + (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y - 500
                End If
                If Forms_Definition.frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
                    Max_Pos(0) = Bays(1).Center_X - (500 * Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
                    Max_Pos(1) = Bays(1).Center_Y + 500
                End If
                Line_Pt_1(0) = Bays(1).Center_X
                Line_Pt_1(1) = Bays(1).Center_Y
                bay_line = ThisDrawing.ModelSpace.AddLine(Line_Pt_1, Max_Pos)
                INTERSECTION_2 = bay_line.IntersectWith(Forms_Definition.frm_Grade_Feature_Line.Bay_Boundary, Autodesk.AutoCAD.Interop.Common.AcExtendOption.acExtendNone)
                bay_line.Delete()
                Dim Total_Width As Double
                ' This is the squared 2D distance between the first crossings, and Z is ignored.
                ' For example, crossings at (0,0) and (3,4) give 9+16=25, so the width is 5.
                Total_Width = (((INTERSECTION_2(0) - Intersection(0)) * (INTERSECTION_2(0) - Intersection(0))) + ((INTERSECTION_2(1) - Intersection(1)) * (INTERSECTION_2(1) - Intersection(1))))
                Total_Width = Math.Sqrt(Total_Width)
                ' FormatNumber rounds to two decimals and returns text, which is converted back to
                ' Double on return.
                Calculate_Bay_Width = FormatNumber(Total_Width, 2)
            Catch ex As System.Exception
                bay_line.Delete()
            End Try
        Catch ex As System.Exception
            Calculate_Bay_Width = 0
        End Try
    End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' When the box is checked, the topsoil factor frame is shown. When it is unchecked, the frame
    ''' is hidden and the general cut and fill factors are copied into CFT and FFT, so those fields
    ''' match the factors used for all volumes.
    ''' </summary>
    Private Sub SEP_FA_CheckedChanged(sender As Object, e As EventArgs) Handles SEP_FA.CheckedChanged
        If SEP_FA.CheckState = System.Windows.Forms.CheckState.Checked Then
            Frame22.Visible = True
            Frame4.Text = "Factors for all volume output (except Topsoil)"
        Else
            Frame22.Visible = False
            Frame4.Text = "Factors for all volume output"
            CFT.Text = Cut_Factor.Text
            FFT.Text = Fill_Factor.Text
        End If
    End Sub
    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click

    End Sub
End Class
