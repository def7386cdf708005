' Samples one extra bay point: it reads the design surface elevation at X1,Y1 and, when that
' elevation is positive, runs Calculate_Point on the point and stores the resulting elevations and
' volumes in Temp_Bay_Points_Balance at index aCount. Surface names come from the text of
' frm_Grade_Feature_Line, so those fields must name existing surfaces. Results are read back from
' Calculated_Point after Calculate_Point returns, and Total_Output_Points grows by one for each
' stored point.
Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    Sub Calculate_Extra_Label(ByVal aCount As Integer, X1 As Double, Y1 As Double)

        Dim oCivSurface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim oDesignSurface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim oSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces

        oSurfaces = g_oDocument.Surfaces
        oCivSurface = oSurfaces(Forms_Definition.frm_Grade_Feature_Line.Natural_Surface.Text)
        oDesignSurface = oSurfaces(Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text)
        Dim Z As Double

        Dim newPoint As POINT
        Dim Mypoint(1) As Double

        Mypoint(0) = X1
        Mypoint(1) = Y1

        Try
            ' If the lookup throws, the catch sets Z to -1 so the point is skipped below.
            Z = oDesignSurface.FindElevationAtXY(X1, Y1)
        Catch ex As Exception
            Z = -1
        End Try

        Try
            ' Zero and negative elevations are skipped too: for example, a failed lookup gives Z =
            ' -1, so nothing is written and Total_Output_Points is unchanged.
            If (Z > 0) Then
                Z = oDesignSurface.FindElevationAtXY(Mypoint(0), Mypoint(1))

                newPoint.X = Mypoint(0)
                newPoint.Y = Mypoint(1)

                Calculate_Point(newPoint, Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text, Forms_Definition.frm_Grade_Feature_Line.Natural_Surface.Text, Calc_Settings.DGS_X, Calc_Settings.DGS_Y, Z, True, 0, 0)

                newPoint.Design_Elevation = Z
                ' Calculated_Point is read only after Calculate_Point has run for this point.
                newPoint.Natural_Elevation = Calculated_Point.Natural_Elevation

                ' If writing the slot at aCount throws, the empty catch below swallows it and the
                ' counter is not raised.
                Temp_Bay_Points_Balance(aCount).X = newPoint.X
                Temp_Bay_Points_Balance(aCount).Y = newPoint.Y
                Temp_Bay_Points_Balance(aCount).Natural_Elevation = newPoint.Natural_Elevation
                Temp_Bay_Points_Balance(aCount).Design_Elevation = newPoint.Design_Elevation
                Temp_Bay_Points_Balance(aCount).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation
                Temp_Bay_Points_Balance(aCount).Topsoil_Reinst_Volume = Calculated_Point.Topsoil_Reinst_Volume
                Temp_Bay_Points_Balance(aCount).Topsoil_Cut_Volume = Calculated_Point.Topsoil_Cut_Volume
                Temp_Bay_Points_Balance(aCount).Standard_Cut_Volume = Calculated_Point.Standard_Cut_Volume
                Temp_Bay_Points_Balance(aCount).Standard_Fill_Volume = Calculated_Point.Standard_Fill_Volume
                Temp_Bay_Points_Balance(aCount).Topsoil_inCUT_Volume = Calculated_Point.Topsoil_inCUT_Volume
                Temp_Bay_Points_Balance(aCount).Topsoil_inFILL_Volume = Calculated_Point.Topsoil_inFILL_Volume
                Temp_Bay_Points_Balance(aCount).Total_CUT_Volume = Calculated_Point.Total_CUT_Volume
                Temp_Bay_Points_Balance(aCount).Total_FILL_Volume = Calculated_Point.Total_FILL_Volume
                Temp_Bay_Points_Balance(aCount).Natural_Cut_Volume = Calculated_Point.Natural_Cut_Volume

                ' The count is raised only after every field has been copied.
                Total_Output_Points = Total_Output_Points + 1

            End If
        Catch ex As Exception

        End Try

    End Sub


End Class
