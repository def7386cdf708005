' For one vertex of a feature line, this finds the direction toward a target point, shows its
' bearing and slope class on the form, and can sample the natural surface elevation at that
' vertex. It then builds a Civil alignment named SALIGNMENT along that direction, stretched far
' past the target. The Civil application and document must be obtained first, because every later
' step reads from them. A model-space line is used to measure the angle and is shifted to find the
' far endpoint. A polyline from the vertex to that endpoint becomes the alignment in site "A1",
' and the temporary line and alignment are removed at the end.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bay_Elevation is both input and output: a nonzero value on entry skips the surface lookup,
    ''' and otherwise the sampled vertex elevation is written back to the caller. aGA_X and aGA_Y
    ''' feed the slope m, while the line and quadrant tests read the GA_X and GA_Y text boxes
    ''' instead.
    ''' </summary>
    Public Function BestGradeFromAlignment(ByRef BFL As AeccLandFeatureLine, ByRef aFeature_Line_Name As String, ByRef Hinge_Point_Index As Short, ByRef aGA_X As Double, ByRef aGA_Y As Double, ByRef aFeature_Line_PTCount As Short, ByRef Bay_Grade As Double, ByRef Bay_Elevation As Double, ByRef aDesign_Surface As String)
        'For a given FPL, give me the best possible grade at this hinged point based on an alignment tangent
        Dim oApp As Object = ThisDrawing.Application
        Dim oAcadApp As AcadApplication

        oAcadApp = ThisDrawing.Application
        ' Stays Nothing if the interface cannot be created, which the check below handles.
        g_oCivilApp = oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        Dim oLandPoints As AeccPoints
        Dim oLine As Global.Autodesk.AutoCAD.Interop.Common.AcadLine
        Dim oToPoint As Object
        Dim oArcPL As AcadLWPolyline
        Dim oSitesColl As AeccSites
        Dim oSite As AeccSite
        Dim oTin As AeccTinSurface
        Dim oSurf As Object
        Dim oSurfStyle As AeccSurfaceStyle
        Dim oTinCreate As AeccTinCreationData
        Dim oSurfs As AeccSurfaces
        Dim dBayLocation As Object

        ' Leaves without building anything or returning a value.
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            oToPoint = False
            Exit Function
        End If

        'As is the way with the Object Model the Document Object is central to all the work we do with the Data.
        g_oDocument = g_oCivilApp.ActiveDocument
        oLandPoints = g_oDocument.Points

        Dim dPointLocation(2) As Double
        Dim Pt2(1) As Double
        Dim Pt1(2) As Double
        Dim dV3(2) As Double
        Dim dV4(2) As Double
        Dim dLocatePt(2) As Double
        Dim dV1(2) As Double
        Dim dV2(2) As Double
        Dim Pt3(2) As Double
        Dim Pt5(2) As Double
        Dim Pt4(50) As Double
        Dim Pt6(2) As Double

        Dim oFPLPoints As Object
        Dim lStartIndex As Short
        Dim dElevation As Double
        Dim dDesignGradeHigherY As Double
        Dim dDesignGradeLowerY As Double
        Dim dDesignGradeHigherX As Double
        Dim dDesignGradeLowerX As Double
        Dim dElevationLower As Double
        Dim dElevationHigher As Double
        Dim SDistance As Double
        Dim m As Double

        oFPLPoints = Nothing

        oSurfStyle = g_oDocument.SurfaceStyles.Item(Global_Settings.Design_Surface_Styles)

        oTinCreate = New AeccTinCreationData

        oSurfs = g_oDocument.Surfaces

        ' oSurf is only set when a surface name is entered, so the elevation lookup below repeats
        ' this empty-text test.
        If Natural_Surface.Text = "" Then
        Else
            oSurf = oSurfs.Item(Natural_Surface.Text)
            oTin = oSurfs.Item(Natural_Surface.Text)
        End If

        Try
            oFeature = BFL
            ' Returns a flat array of x, y, z triples, so vertex n starts at n * 3; the index-0
            ' branch gives the same 0.
            oFPLPoints = oFeature.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
            If Hinge_Point_Index = 0 Then
                lStartIndex = 0
            Else
                lStartIndex = (Hinge_Point_Index * 3)
            End If
            Pt1(0) = oFPLPoints(lStartIndex)
            Pt1(1) = oFPLPoints(lStartIndex + 1)
            Pt1(2) = oFPLPoints(lStartIndex + 2)
            Pt2(0) = aGA_X + 0.001
            Pt2(1) = aGA_Y + 0.001

            dBayLocation = Pt2
            ' m is the plan slope from the vertex to the offset target. A zero rise becomes 1e-6
            ' so the later 1 / m cannot divide by zero, and a zero run uses 1e-6 as the
            ' denominator. Example: vertex (100, 200) and target (110, 220) become (110.001,
            ' 220.001), so m = 20.0011 / 10.001, about 2.
            If dBayLocation(1) - oFPLPoints(lStartIndex + 1) = 0 Then
                m = 1 / 1000000
            Else
                If dBayLocation(0) - oFPLPoints(lStartIndex) = 0 Then
                    m = (dBayLocation(1) - oFPLPoints(lStartIndex + 1) + 0.0001) / (1 / 1000000)
                Else
                    m = (dBayLocation(1) - oFPLPoints(lStartIndex + 1) + 0.0001) / (dBayLocation(0) - oFPLPoints(lStartIndex))
                End If
            End If

            ' Samples the surface only when one is named and the caller passed no elevation.
            If Natural_Surface.Text = "" Or Bay_Elevation <> 0 Then
            Else
                dElevation = oSurf.FindElevationAtXY(oFPLPoints(lStartIndex), oFPLPoints(lStartIndex + 1))
                ' FormatNumber rounds to two decimals and returns text, which is converted back to
                ' Double.
                dElevation = FormatNumber(dElevation, 2)
                Me.Hinge_Pont_Z.Text = dElevation
                Bay_Elevation = dElevation
            End If

            'Check where is higher and lower 
            dDesignGradeHigherY = CDbl(GA_Y.Text) + 0.0001
            dDesignGradeLowerY = oFPLPoints(lStartIndex + 1)

            dDesignGradeHigherX = CDbl(GA_X.Text)
            dDesignGradeLowerX = oFPLPoints(lStartIndex)


            dV1(0) = oFPLPoints(lStartIndex)
            dV1(1) = oFPLPoints(lStartIndex + 1)

            dV2(0) = CDbl(GA_X.Text)
            dV2(1) = CDbl(GA_Y.Text) + 0.0001

            ' The third element of dV1 and dV2 is never set, so the line lies at Z = 0.
            oLine = ThisDrawing.ModelSpace.AddLine(dV1, dV2)

            Me.Slope_Type.Text = "0" 'Slope_Type "NS"
            ' Converts the line angle from radians to degrees for the bearing and the range tests.
            SDistance = oLine.Angle * 57.2957795
            Me.Bearing.Text = FormatNumber(SDistance, CInt(Global_Settings.Decimal_Places))
            Me.Angle_Radians.Text = CStr(oLine.Angle)
            ' Tests run in order, so a later matching range overrides an earlier one; a bearing in
            ' no range keeps type "0".
            If SDistance > Global_Settings.STR_1 And SDistance < Global_Settings.STR_2 Then Me.Slope_Type.Text = "1" 'Slope_Type "SS"
            If SDistance > Global_Settings.STR_3 And SDistance < Global_Settings.STR_4 Then Me.Slope_Type.Text = "4" ' Slope_Type "NE"
            If SDistance >= Global_Settings.STR_5 And SDistance < Global_Settings.STR_6 Then Me.Slope_Type.Text = "3" 'Slope_Type = "WW"
            If SDistance > Global_Settings.STR_7 And SDistance < Global_Settings.STR_8 Then Me.Slope_Type.Text = "2" 'Slope_Type = "EE"

            ' Each Move shifts both ends by the line's own vector (end minus start). After twelve
            ' moves the end sits 13 vectors from the vertex. Example: vertex (100, 200) and target
            ' (110, 220.0001) give an end near (230, 460.0013).
            oLine.Move(oLine.StartPoint, oLine.EndPoint)
            oLine.Move(oLine.StartPoint, oLine.EndPoint)
            oLine.Move(oLine.StartPoint, oLine.EndPoint)
            oLine.Move(oLine.StartPoint, oLine.EndPoint)
            oLine.Move(oLine.StartPoint, oLine.EndPoint)
            oLine.Move(oLine.StartPoint, oLine.EndPoint)
            oLine.Move(oLine.StartPoint, oLine.EndPoint)
            oLine.Move(oLine.StartPoint, oLine.EndPoint)
            oLine.Move(oLine.StartPoint, oLine.EndPoint)
            oLine.Move(oLine.StartPoint, oLine.EndPoint)
            oLine.Move(oLine.StartPoint, oLine.EndPoint)
            oLine.Move(oLine.StartPoint, oLine.EndPoint)

            ' Picks signs by the target's quadrant around the vertex. If the X values are equal,
            ' no branch runs and both values stay 0. Example: with m = 2 and vertex X = 100, the
            ' two upper quadrants give 100.5.
            If dDesignGradeHigherX < dDesignGradeLowerX And dDesignGradeHigherY < dDesignGradeLowerY Then
                'WWW
                dElevationHigher = (oFPLPoints(lStartIndex + 1) - 1000)
                dElevationLower = (oFPLPoints(lStartIndex) - (1 / m))
            End If

            If dDesignGradeHigherX > dDesignGradeLowerX And dDesignGradeHigherY < dDesignGradeLowerY Then
                'EEE
                dElevationHigher = (oFPLPoints(lStartIndex + 1) - 1000)
                dElevationLower = (oFPLPoints(lStartIndex) - (1 / m))
            End If

            If dDesignGradeHigherX > dDesignGradeLowerX And dDesignGradeHigherY > dDesignGradeLowerY Then
                'NEx
                dElevationHigher = (oFPLPoints(lStartIndex + 1) + 1000)
                dElevationLower = (oFPLPoints(lStartIndex) + (1 / m))
            End If

            If dDesignGradeHigherX < dDesignGradeLowerX And dDesignGradeHigherY > dDesignGradeLowerY Then
                'SEx
                dElevationHigher = (oFPLPoints(lStartIndex + 1) + 1000)
                dElevationLower = (oFPLPoints(lStartIndex) + (1 / m))
            End If

            Pt3(0) = dElevationLower
            Pt3(1) = dElevationHigher

        Catch ex As Exception
            MsgBox(ex.Message)
            ' When the line already exists, the error is only shown and the alignment is still
            ' built.
            If oLine Is Nothing Then Exit Function
        End Try


        oSitesColl = g_oDocument.Sites

        '------------------ARC CODE FOR REAL-------------------------------

        Try
            ' Add fails if "A1" already exists, and the existing site is fetched instead.
            oSite = oSitesColl.Add("A1")
        Catch ex As Exception
            oSite = oSitesColl.Item("A1")
        End Try

        Try
            oSite = oSitesColl.Item("A1")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        Try
            ' Removes any SALIGNMENT from an earlier run so the name is free. The error raised
            ' when none exists is ignored.
            oSite.Alignments.Item("SALIGNMENT").Delete()
        Catch ex As Exception
        End Try

        Try
            oSite = oSitesColl.Item("A1")
        Catch ex As Exception

        End Try

        Dim oAlignments As AeccAlignments


        oAlignments = oSite.Alignments

        ' A temporary alignment, deleted again once SALIGNMENT has been made.
        oAlignment = oAlignments.Add("FORBESTGRADE", "0", "Standard", "Standard")


        ' Four values form two X,Y vertices for the lightweight polyline.
        Dim vStartPt(3) As Double


        vStartPt(0) = dV1(0)
        vStartPt(1) = dV1(1)
        ' The far end of the shifted line, so the polyline runs from the vertex to 13 times the
        ' vertex-to-target distance.
        vStartPt(2) = oLine.EndPoint(0)
        vStartPt(3) = oLine.EndPoint(1)


        oArcPL = ThisDrawing.ModelSpace.AddLightWeightPolyline(vStartPt)
        oArcPL.Layer = "0"


        Try
            ' A failure here is only shown; the line and the temporary alignment are still removed
            ' below.
            oAlignment = oAlignments.AddFromPolyline("SALIGNMENT", "0", oArcPL.ObjectID, "Standard", "Standard", False, True)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Only the line is deleted here; the polyline stays in the drawing.
        oLine.Delete()

        oSite.Alignments.Item("FORBESTGRADE").Delete()

    End Function

End Class
