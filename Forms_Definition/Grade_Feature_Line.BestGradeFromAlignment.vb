' Works out the direction from a chosen vertex of a feature line toward a grade point, reads
' ground elevation there, and leaves a Civil 3D alignment along that direction. It gets the Civil
' application and active document into the shared globals, then reads the feature line's vertices
' as a flat XYZ array and picks the hinge vertex. When a natural surface is named and no bay
' elevation was supplied, it samples the surface at the hinge. A temporary line to the grade point
' gives the bearing and a Slope_Type quadrant code. The line then drives a polyline from which
' alignment "SALIGNMENT" is rebuilt in site "A1".
Option Strict Off
Option Explicit On
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bay_Elevation is ByRef, so a sampled elevation reaches the caller. aGA_X and aGA_Y feed only
    ''' LP1Factor, while the drawn line uses the GA_X and GA_Y text boxes.
    ''' </summary>
    Public Function BestGradeFromAlignment(ByRef BFL As AeccLandFeatureLine, ByRef aFeature_Line_Name As String, ByRef Hinge_Point_Index As Integer, ByRef aGA_X As Double, ByRef aGA_Y As Double, ByRef aFeature_Line_PTCount As Integer, ByRef Bay_Grade As Double, ByRef Bay_Elevation As Double, ByRef aDesign_Surface As String)
        Dim oAcadApp As AcadApplication = ThisDrawing.Application
        ' If the Civil application object cannot be obtained, the method exits before touching the
        ' drawing.
        g_oCivilApp = oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Function
        End If
        g_oDocument = g_oCivilApp.ActiveDocument

        Dim LabelLine As AcadLine
        Dim Elev As Double
        Dim LP1(2) As Double
        Dim PLpoints
        Dim Print_Bay_Extent_from_Hinge(2) As Double
        Dim P1(2) As Double
        Dim P2(2) As Double
        PLpoints = Nothing
        Dim Test_Surface As AeccSurfaceStyle = g_oDocument.SurfaceStyles.Item(Module1.Global_Settings.Design_Surface_Styles)
        Dim oTinCreationData As AeccTinCreationData '/* AeccTinCreationData */
        oTinCreationData = New AeccTinCreationData '/* AeccTinCreationData */

        Dim oTinSurfaces As AeccSurfaces = g_oDocument.Surfaces
        Dim OTinsurface As AeccTinSurface
        Dim Create_Survey_Surface As Object = Nothing
        ' Create_Survey_Surface is typed Object, so FindElevationAtXY is late-bound under Option
        ' Strict Off.
        If Natural_Surface.Text <> "" Then
            Create_Survey_Surface = oTinSurfaces.Item(Natural_Surface.Text)
            OTinsurface = oTinSurfaces(Natural_Surface.Text)
        End If
        Try
            oFeature = BFL
            'Gets the coordinates of the points of the selected feature line
            PLpoints = (oFeature.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll))

            ' Each vertex occupies three elements, so vertex i starts at 3*i; for example, index 2
            ' reads elements 6, 7 and 8. The zero branch gives the same result as 0*3.
            Dim Start_P As Integer
            If Hinge_Point_Index = 0 Then
                Start_P = 0
            Else
                Start_P = (Hinge_Point_Index * 3)
            End If

            LP1(0) = PLpoints(Start_P)
            LP1(1) = PLpoints(Start_P + 1)
            LP1(2) = PLpoints(Start_P + 2)
            Dim GAXY(1) As Double
            Dim LP2XY As Object
            ' The 0.001 offset on both axes keeps the grade point from coinciding with the hinge.
            GAXY(0) = aGA_X + 0.001
            GAXY(1) = aGA_Y + 0.001

            LP2XY = GAXY
            Dim LP1Factor As Double
            ' LP1Factor is the dy/dx slope from hinge to grade point, with 0.0001 added to dy. For
            ' example, hinge (100,200) and grade point (110,220) give 20.0011/10.001, about 2.0.
            ' Zero dy gives 0.000001, and zero dx divides by 0.000001.
            If ((LP2XY(1) - PLpoints(Start_P + 1)) = 0) Then
                LP1Factor = 0.000001
            Else
                If ((LP2XY(0) - PLpoints(Start_P)) = 0) Then
                    LP1Factor = ((LP2XY(1) - PLpoints(Start_P + 1)) + 0.0001) / 0.000001
                Else
                    LP1Factor = ((LP2XY(1) - PLpoints(Start_P + 1)) + 0.0001) / (LP2XY(0) - PLpoints(Start_P))
                End If
            End If
            Dim XYOFFSET1 As Double
            Dim YXOFFSET1 As Double
            Dim Xx2 As Double
            Dim x1 As Double
            ' A nonzero Bay_Elevation from the caller is kept, and the surface is not sampled.
            If Natural_Surface.Text = "" Or Bay_Elevation <> 0 Then

                GoTo EXIT_AVERAGE_Z

            End If
            '
            'Add the surface elevation at the hinge point

            Elev = (Create_Survey_Surface.FindElevationAtXY(PLpoints(Start_P), PLpoints(Start_P + 1)))
            ' FormatNumber rounds to two decimals, so 12.3456 is stored as 12.35.
            Elev = FormatNumber(Elev, 2)
            Hinge_Pont_Z.Text = Elev
            Bay_Elevation = Elev
            '
EXIT_AVERAGE_Z:
            '
            '
            'As this is drawing line i add 0.0001 to the GA point to solve 'same point error
            'I had to add the line into the drawing area as it was the only way it appeared an
            'the end points of the line used the vertex points

            YXOFFSET1 = CDbl(GA_Y.Text) + 0.0001
            ' Xx2 holds the hinge Y and x1 the hinge X. These, with the offset grade coordinates,
            ' choose the quadrant below.
            Xx2 = PLpoints(Start_P + 1)
            XYOFFSET1 = CDbl(GA_X.Text)
            x1 = PLpoints(Start_P)
            P1(0) = PLpoints(Start_P)
            P1(1) = PLpoints(Start_P + 1)
            P2(0) = CDbl(GA_X.Text)
            P2(1) = CDbl(GA_Y.Text) + 0.0001

            ' The line runs from the hinge to the grade point. Its Angle property, in radians from
            ' the X axis, gives the bearing.
            LabelLine = ThisDrawing.ModelSpace.AddLine(P1, P2)


            Slope_Type.Text = "0"
            ' Multiplying by 57.2957795 turns radians into degrees; for example, 1.5708 becomes
            ' about 90.
            Dim Bearing_Degrees As Double = LabelLine.Angle * 57.2957795
            Bearing.Text = FormatNumber(Bearing_Degrees, Global_Settings.Decimal_Places)
            Angle_Radians.Text = LabelLine.Angle

            ' Slope_Type starts at "0", and each matching range overwrites it, so the last match
            ' wins. Only the STR_5 test includes its lower bound.
            If Bearing_Degrees > Global_Settings.STR_1 And Bearing_Degrees < Global_Settings.STR_2 Then
                Slope_Type.Text = "1"
            End If
            If Bearing_Degrees > Global_Settings.STR_3 And Bearing_Degrees < Global_Settings.STR_4 Then
                Slope_Type.Text = "4"
            End If
            If Bearing_Degrees >= (Global_Settings.STR_5) And Bearing_Degrees < (Global_Settings.STR_6) Then
                Slope_Type.Text = "3"
            End If
            If Bearing_Degrees > (Global_Settings.STR_7) And Bearing_Degrees < Global_Settings.STR_8 Then
                Slope_Type.Text = "2"
            End If


            ' Each Move shifts the line by its own start-to-end vector. After twelve moves, the
            ' EndPoint used for Pnts lies at the hinge plus 13 times the hinge-to-grade vector.
            LabelLine.Move(LabelLine.StartPoint, LabelLine.EndPoint)
            LabelLine.Move(LabelLine.StartPoint, LabelLine.EndPoint)
            LabelLine.Move(LabelLine.StartPoint, LabelLine.EndPoint)
            LabelLine.Move(LabelLine.StartPoint, LabelLine.EndPoint)
            LabelLine.Move(LabelLine.StartPoint, LabelLine.EndPoint)
            LabelLine.Move(LabelLine.StartPoint, LabelLine.EndPoint)
            LabelLine.Move(LabelLine.StartPoint, LabelLine.EndPoint)
            LabelLine.Move(LabelLine.StartPoint, LabelLine.EndPoint)
            LabelLine.Move(LabelLine.StartPoint, LabelLine.EndPoint)
            LabelLine.Move(LabelLine.StartPoint, LabelLine.EndPoint)
            LabelLine.Move(LabelLine.StartPoint, LabelLine.EndPoint)
            LabelLine.Move(LabelLine.StartPoint, LabelLine.EndPoint)



            ' Y extends 1000 units south or north, and X by 1/LP1Factor. If the grade X equals the
            ' hinge X, no branch matches and the extent stays zero.
            If XYOFFSET1 < x1 And YXOFFSET1 < Xx2 Then

                'SouthWest
                Print_Bay_Extent_from_Hinge(1) = PLpoints(Start_P + 1) - 1000
                Print_Bay_Extent_from_Hinge(0) = PLpoints(Start_P) - (1 / LP1Factor)

            End If
            If XYOFFSET1 > x1 And YXOFFSET1 < Xx2 Then

                'SouthEast
                Print_Bay_Extent_from_Hinge(1) = PLpoints(Start_P + 1) - 1000
                Print_Bay_Extent_from_Hinge(0) = PLpoints(Start_P) - (1 / LP1Factor)

            End If
            If XYOFFSET1 > x1 And YXOFFSET1 > Xx2 Then

                'NorthEast
                Print_Bay_Extent_from_Hinge(1) = PLpoints(Start_P + 1) + 1000
                Print_Bay_Extent_from_Hinge(0) = PLpoints(Start_P) + (1 / LP1Factor)
            End If
            If XYOFFSET1 < x1 And YXOFFSET1 > Xx2 Then

                'NorthWest
                Print_Bay_Extent_from_Hinge(1) = PLpoints(Start_P + 1) + 1000
                Print_Bay_Extent_from_Hinge(0) = PLpoints(Start_P) + (1 / LP1Factor)
            End If
            '
            Dim SP3(2) As Double
            SP3(0) = Print_Bay_Extent_from_Hinge(0)
            SP3(1) = Print_Bay_Extent_from_Hinge(1)

        Catch ex As Exception
            MsgBox(ex.Message)
            ' After an error the method exits only if no line was drawn; otherwise it goes on to
            ' the alignment steps.
            If LabelLine Is Nothing Then Exit Function
        End Try

        Dim oSites As AeccSites = g_oDocument.Sites
        Dim oSite As AeccSite
        Try
            ' When adding site "A1" fails, for example because it already exists, the existing
            ' site is fetched instead.
            oSite = oSites.Add("A1")
        Catch ex As Exception
            oSite = oSites.Item("A1")
        End Try
        Try
            oSite = oSites.Item("A1")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Try
            ' The earlier SALIGNMENT is removed so its name is free; the error when it is absent
            ' is ignored.
            oSite.Alignments.Item("SALIGNMENT").Delete()
        Catch ex As Exception
        End Try
        Try
            oSite = oSites.Item("A1")
        Catch ex As Exception
        End Try
        Dim Alignments As AeccAlignments
        Alignments = oSite.Alignments

        ' The helper alignment FORBESTGRADE is deleted at the end.
        oAlignment = Alignments.Add("FORBESTGRADE", "0", _
            "Standard", "Standard")
        ' The lightweight polyline takes flat XY pairs: the hinge, then the moved line end.
        Dim Pnts(3) As Double
        Pnts(0) = P1(0)
        Pnts(1) = P1(1)
        Pnts(2) = LabelLine.EndPoint(0)
        Pnts(3) = LabelLine.EndPoint(1)


        Dim oAacadLWPolyline As AcadLWPolyline
        oAacadLWPolyline = ThisDrawing.ModelSpace.AddLightWeightPolyline(Pnts)

        oAacadLWPolyline.Layer = "0"
        Try


            ' A failure here is only shown in a message, and cleanup still runs.
            oAlignment = Alignments.AddFromPolyline("SALIGNMENT", "0", oAacadLWPolyline.ObjectID, _
                                "Standard", "Standard", False, True)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        'Delete line and alignment
        LabelLine.Delete()
        ' Only the line and FORBESTGRADE are removed; the polyline and SALIGNMENT remain in the
        ' drawing.
        oSite.Alignments.Item("FORBESTGRADE").Delete()

    End Function

End Class
