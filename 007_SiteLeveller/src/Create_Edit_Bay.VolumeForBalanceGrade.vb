Option Strict Off
Option Explicit On

Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    Function Volume_For_Balance_Grade(ByRef bay_surface As String, _
                                      ByRef aName As String, _
                                      ByRef aType As String, _
                                      ByRef Added_Elevation As Double)

        Dim Original_Elevation As Double
        Dim New_Elevation As Double
        Dim Design_Z As Double
        Dim Dist_Extension As Double
        Dim Gradient As Double
        Dim i As Short
        Dim Perp_Slope As Double
        Dim X_X As Object
        Dim Y_Y As Object
        Dim Z_Z As Double
        Dim Temp_Perp_Slope_for_Intersect As Double
        Dim Y_Int_Perp As Double
        Dim Y_int As Double
        Dim Gradient_for_intercept As Double
        Dim Point_Elevation As Double
        Dim Cut_Volume As Double
        Dim Fill_Volume As Double

        ' Only the cut and fill totals are accumulated below. The other totals are only cleared.
        Total_SC_Balance = "0"
        Total_SF_Balance = "0"
        aTotal_CUT_Balance = "0"
        aTotal_FILL_Balance = "0"
        Total_TC_Balance = "0"
        Total_RT_Balance = "0"

        ' Collect the world points (x,y) data into an arrary for calculating the point elevation on the bay surface
        ' and after that calculate the cut/fill vountes for the calculated points
        Dim Point_Array(1) As Object

        For i = 0 To Bays(1).Total_Points - 1
            X_X = Temp_Bay_Points(i).X
            Y_Y = Temp_Bay_Points(i).Y

            ' Calculate the planned point elevation on bay surface

            Point_Array(0) = X_X
            Point_Array(1) = Y_Y

            ' These are re-read on every pass. With Option Strict Off, text that is not numeric
            ' throws InvalidCastException here.
            Dist_Extension = frm_Grade_Feature_Line.f_Dist_Extension.Text
            Y_int = frm_Grade_Feature_Line.f_y_intercept2.Text
            Gradient = frm_Grade_Feature_Line.f_The_Gradient.Text
            Perp_Slope = frm_Grade_Feature_Line.f_Perp_Gradient.Text

            Temp_Perp_Slope_for_Intersect = Point_Array(1) - Gradient * Point_Array(0)
            Y_Int_Perp = Y_int - Temp_Perp_Slope_for_Intersect

            ' Solves Gradient*x + c = Perp_Slope*x + Y_int, where c is the intercept from the line
            ' above. With Gradient 1, Perp_Slope -1, Y_int 0 and point (2,0), c = -2, so x = 1 and
            ' y = -1.
            X_X = Y_Int_Perp / (-Perp_Slope + Gradient)
            Y_Y = Gradient * X_X + Temp_Perp_Slope_for_Intersect


            ' This distance is never negative, so which side of the line the point lies on does
            ' not change its sign. The grade supplies the direction.
            Z_Z = Math.Sqrt((Point_Array(0) - X_X) * (Point_Array(0) - X_X) + (Point_Array(1) - Y_Y) * (Point_Array(1) - Y_Y))

            If frm_Grade_Feature_Line.Text = "Slope           -1:" Then
                ' The form caption decides whether a_Slope1 or a_Grade is used. A slope of 4 gives
                ' 0.25.
                Gradient_for_intercept = 1 / frm_Grade_Feature_Line.a_Slope1.Text
            Else
                ' A percent grade of 2 gives 0.02.
                Gradient_for_intercept = frm_Grade_Feature_Line.a_Grade.Text / 100
            End If

            Design_Z = Gradient_for_intercept

            ' The sign of a_Grade decides whether the extension is added or subtracted. For
            ' example, hinge 10, Z_Z 5, grade 0.02 and extension 3 give 10 + 0.1 - 0.06 = 10.04.
            If frm_Grade_Feature_Line.a_Grade.Text < 0 Then
                Point_Elevation = frm_Grade_Feature_Line.Hinge_Point_Z.Text + Z_Z * Design_Z + Math.Abs(Dist_Extension * Design_Z)
            Else
                Point_Elevation = frm_Grade_Feature_Line.Hinge_Point_Z.Text + Z_Z * Design_Z - Math.Abs(Dist_Extension * Design_Z)
            End If

            Original_Elevation = Point_Elevation
            'New Added_Elevation
            New_Elevation = Original_Elevation + Added_Elevation


            ' Calculation of the cut/fill volumes

            Dim Temp_Natural_Elevation As Double

            Temp_Natural_Elevation = Temp_Bay_Points(i).Natural_Elevation

            ' If the added elevation point is lower than the natural surface point then the calculated volume is "CUT" volume  
            ' and applies to the area around that sample point involved in the volume calculation

            If New_Elevation <= Temp_Natural_Elevation Then
                ' Equal elevations land here with zero volume. GS 2 and a depth of 0.5 give 2.
                Cut_Volume = Math.Abs(Global_Settings.GS * Global_Settings.GS * Math.Abs(New_Elevation - Temp_Natural_Elevation))
            Else
                Cut_Volume = 0
            End If

            ' If the added elevation point is higher than the Natural surface point then the calculated volume is "FILL" volume  
            ' and applies to the area around that sample point involved in the volume calculation.

            If New_Elevation > Temp_Natural_Elevation Then
                Fill_Volume = Math.Abs(Global_Settings.GS * Global_Settings.GS * Math.Abs(New_Elevation - Temp_Natural_Elevation))
            Else
                Fill_Volume = 0
            End If

            ' Accumulate the total cut/fill volumes

            aTotal_CUT_Balance = aTotal_CUT_Balance + Cut_Volume

            aTotal_FILL_Balance = aTotal_FILL_Balance + Fill_Volume

        Next

    End Function


End Class
