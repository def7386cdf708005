' Builds a grid of sample points over the footprint of a named Civil 3D surface, evaluates each
' point with Calculate_Point and collects the results in the shared Temp_Bay_Points_Balance array,
' with Total_Output_Points left at the last filled index. CommandButton10_Click reads grid spacing
' and surface name from the form and starts this. RotatePoint and D2R turn each grid position
' about the centre of the surface extents by the angle in Grid_Rotation. PtIsInsideLWP is an
' even-odd ray test against a lightweight polyline. Update_Grade_Form_Data copies the totals of
' Bays(1) onto the grade feature line form and writes two per-area ratios back into Bays(1).
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Walks a rectangular grid row by row, rotates each position about the extents centre, and
    ''' keeps only positions where the design surface has an elevation above zero. X_Spacing and
    ''' Y_Spacing must be non-zero because they divide the extents.
    ''' </summary>
    Public Function Create_Grid_For_Calc(ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef bay_surface As String, ByRef bay_index As Int16)

        Dim oSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim thissurface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim ThisDwg As Autodesk.AutoCAD.Interop.AcadDocument
        Dim thisPoly As Autodesk.AutoCAD.Interop.Common.AcadLWPolyline
        Dim ThisPoint As New POINT
        Dim thisPoint3 As Object
        Dim ThisRepnt() As Double
        ThisDwg = ThisDrawing
        Dim ThisApp As Autodesk.AutoCAD.Interop.AcadApplication
        ThisApp = ThisDwg.Application
        ' The Civil application and its active document are kept in the shared g_oCivilApp and
        ' g_oDocument. If the object is Nothing, only a message is shown and no grid is built.
        g_oCivilApp = ThisApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.", MsgBoxStyle.OkOnly)
        Else
            g_oDocument = g_oCivilApp.ActiveDocument

            ' bay_surface is used as the surface name in the collection lookup.
            oSurfaces = g_oDocument.Surfaces
            'get existing surface
            thissurface = oSurfaces.Item(bay_surface)
            Dim Therepnt2(2) As Double
            Dim Therepnt3(2) As Double
            Dim Cntr As Double
            Dim Repnt() As Object

            Dim thispline3D As Autodesk.AutoCAD.Interop.Common.Acad3DPolyline
            Dim Zed As Double
            Dim Polypoint As Object
            Dim Repnt_Index As Integer

            Dim bound As Double
            Dim tmp_pnt As New POINT
            Dim tmp_pnt3 As New POINT
            Dim Zk As Double
            Dim min_Y As Double
            Dim max_Y As Double
            Dim min_X As Double
            Dim max_X As Double
            Dim tmp_point As New POINT
            Dim Rot_point As POINT
            Dim err_message As String
            ' ExtractBorder draws the surface border into the drawing, and the next line takes the
            ' last model space entity as that border, so nothing may be added to model space
            ' between these two calls.
            thissurface.ExtractBorder(Autodesk.AECC.Interop.Land.AeccDisplayOrientation.aeccDisplayOrientationPlan)
            thispline3D = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
            thispline3D.Layer = Global_Settings.BDY_Layer

            'remove Z from 3dpoly, and create new lightweight
            'polyline boundary
            Dim cntr2 As Int16
            Dim Cntr3 As Int16
            ' Coordinates holds X,Y,Z per vertex, so for 4 vertices UBound is 11, and 11 / 3 * 2
            ' rounds to 7, which gives 8 slots for 4 X,Y pairs.
            ReDim ThisRepnt(UBound(thispline3D.Coordinates) / 3 * 2)
            Dim boundary_vertices As Object
            ' The Double counter runs 0 to 11 / 3 = 3.67, which covers vertices 0 to 3.
            For cntr = 0 To UBound(thispline3D.Coordinates) / 3
                boundary_vertices = thispline3D.Coordinate(cntr)
                ThisRepnt(Cntr3) = boundary_vertices(0)
                ThisRepnt(Cntr3 + 1) = boundary_vertices(1)
                Cntr3 = Cntr3 + 2

                ' From vertex 0 on, min_X and min_Y keep the largest values and max_X and max_Y
                ' the smallest. The differences taken below are therefore positive.
                If cntr = 0 Then
                    min_X = boundary_vertices(0)
                    max_X = boundary_vertices(0)
                    min_Y = boundary_vertices(1)
                    max_Y = boundary_vertices(1)
                Else
                    If boundary_vertices(0) > min_X Then min_X = boundary_vertices(0)
                    If boundary_vertices(0) < max_X Then max_X = boundary_vertices(0)
                    If boundary_vertices(1) > min_Y Then min_Y = boundary_vertices(1)
                    If boundary_vertices(1) < max_Y Then max_Y = boundary_vertices(1)
                End If
            Next
            ' The extracted border is removed once its X,Y values and extents have been copied.
            thispline3D.Delete()

            Dim bndex As Int16
            ' Five X,Y,Z vertices trace the extents rectangle and close back on the first corner.
            Dim Points(14) As Double
            Points(0) = max_X : Points(1) = max_Y : Points(2) = 0
            Points(3) = max_X : Points(4) = min_Y : Points(5) = 0
            Points(6) = min_X : Points(7) = min_Y : Points(8) = 0
            Points(9) = min_X : Points(10) = max_Y : Points(11) = 0
            Points(12) = max_X : Points(13) = max_Y : Points(14) = 0

            Dim thisBDYmninmax As Autodesk.AutoCAD.Interop.Common.AcadPolyline
            thisBDYmninmax = ThisDrawing.ModelSpace.AddPolyline(Points)

            ' This flat copy of the border and the extents rectangle are both temporary and are
            ' deleted in the Finally block.
            thisPoly = ThisDrawing.ModelSpace.AddLightWeightPolyline(ThisRepnt)

            'Fill in the grid
            Dim Length_X As Integer
            Dim Width_Y As Integer
            ' Counts of grid columns and rows; a fractional quotient is rounded to a whole number
            ' by the implicit conversion to Integer. With X from 100 to 150 and spacing 10,
            ' Length_X is 5.
            Length_X = (min_X - max_X) / X_Spacing
            Width_Y = (min_Y - max_Y) / Y_Spacing

            Dim Area As Double

            Area = Length_X * Width_Y

            ' Indices 1 to Area + 1 are written, so Area * 2 slots are enough for any Area of 1 or
            ' more. With Area 0 the loop does not run.
            ReDim Repnt(Area * 2)
            Dim Pnts1(2) As Double
            Dim Xval, Yval As Double
            Xval = max_X
            Yval = max_Y
            Dim X_index As Int16
            Dim Y_index As Int16

            X_index = 1
            Y_index = 1
            Dim Opt As String
            Dim TriPntResult As Boolean

            TriPntResult = True
            ' Above 20000 grid positions the user must confirm. Answering No skips the loop but
            ' still runs the Finally cleanup.
            If Area > 20000 Then

                Opt = MsgBox("It may take a few minutes to process a grid with the spacing currently specified. Do you want to continue?", MsgBoxStyle.YesNo, "WARNING!")
                If Opt = vbYes Then
                    TriPntResult = True
                Else
                    TriPntResult = False
                End If
            Else
                Opt = "D"
                TriPntResult = True
            End If
            Dim Cntr4 As Integer
            Cntr4 = 1

            Try
            If TriPntResult = True Then

                ' With 5 columns and 3 rows starting at (100,200), the first row visits X 100 to
                ' 140. On the fifth pass X_index reaches 6, so the row wraps to Y 210. The far
                ' edges, 150 and 230, are never visited.
                For cntr = 1 To Area
                    Repnt(Cntr4) = Xval
                    Repnt(Cntr4 + 1) = Yval
                    Xval = Xval + X_Spacing
                    X_index = X_index + 1

                    If X_index > Length_X Then
                        X_index = 1
                        Yval = Yval + Y_Spacing
                        Xval = max_X
                    End If

                    ' Cntr4 equals cntr on every pass, so these reads return the pair just stored,
                    ' which is the position before Xval and Yval were advanced.
                    Pnts1(0) = Repnt(cntr)
                    Pnts1(1) = Repnt(cntr + 1)
                    Pnts1(2) = 0
                    ThisPoint.X = Repnt(cntr)
                    ThisPoint.Y = Repnt(cntr + 1)
                    If Repnt_Index = 0 Then
                        ThisPoint.X = Repnt(cntr) + 0.1
                        ThisPoint.Y = Repnt(cntr + 1) + 0.1
                    End If
                    tmp_pnt.X = Pnts1(0)
                    tmp_pnt.Y = Pnts1(1)

                    ' min_X holds the largest X, so this is the midpoint. For X from 100 to 150 it
                    ' gives 125.
                    Therepnt3(0) = ((min_X - max_X) / 2) + max_X
                    Therepnt3(1) = ((min_Y - max_Y) / 2) + max_Y
                    Therepnt3(2) = 0
                    tmp_point.X = Therepnt3(0)
                    tmp_point.Y = Therepnt3(1)

                    ' Rotates the grid position counter-clockwise about the extents centre by the
                    ' Grid_Rotation angle in degrees. Text that is not numeric throws here.
                    Rot_point = RotatePoint(tmp_pnt, tmp_point, Grid_Rotation.Text)
                    tmp_pnt3.X = Rot_point.X
                    Rot_point = RotatePoint(tmp_pnt, tmp_point, Grid_Rotation.Text)
                    tmp_pnt3.Y = Rot_point.Y
                    Pnts1(0) = tmp_pnt3.X
                    Pnts1(1) = tmp_pnt3.Y
                    Pnts1(2) = 0
                    ThisPoint.X = Pnts1(0) + (ThisPoint.X - tmp_pnt.X)
                    ThisPoint.Y = Pnts1(1) + (ThisPoint.Y - tmp_pnt.Y)

                    ' If the elevation lookup throws, the position gets -1. It is then dropped
                    ' together with any elevation of zero or below.
                    Try
                        Zed = thissurface.FindElevationAtXY(Pnts1(0), Pnts1(1))
                    Catch ex As Exception
                        Zed = -1
                    End Try
                    If Zed > 0 Then

                        ' The results are read from the shared Calculated_Point, not from the
                        ' returned string.
                        err_message = Calculate_Point(ThisPoint, bay_surface, Natural_Surface.Text, X_Spacing, Y_Spacing, Zed, True, 0, 0)

                        ThisPoint.Design_Elevation = Calculated_Point.Design_Elevation
                        ThisPoint.Natural_Elevation = Calculated_Point.Natural_Elevation
                        ' Accepted points fill Temp_Bay_Points_Balance from index 0 without gaps.
                        ' The array must already hold at least as many entries as there are
                        ' accepted points.
                        Temp_Bay_Points_Balance(Repnt_Index).X = ThisPoint.X
                        Temp_Bay_Points_Balance(Repnt_Index).Y = ThisPoint.Y
                        Temp_Bay_Points_Balance(Repnt_Index).Natural_Elevation = ThisPoint.Natural_Elevation
                        Temp_Bay_Points_Balance(Repnt_Index).Design_Elevation = ThisPoint.Design_Elevation
                        Temp_Bay_Points_Balance(Repnt_Index).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation
                        Repnt_Index = Repnt_Index + 1
                    End If
                    Cntr4 = Cntr4 + 1
                Next
            End If

            ' Holds the index of the last stored point, one less than the count. It is -1 when no
            ' point was accepted or the grid was declined.
            Total_Output_Points = Repnt_Index - 1

            Finally
            ' Runs even when the loop throws, so the temporary polylines never stay in the
            ' drawing.
            thisBDYmninmax.Delete()
            thisPoly.Delete()
            End Try


        End If


    End Function
    Private Sub CommandButton10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton10.Click
        Dim TMP_String As String

        Dim Grid_Spacing_X As Double
        Dim Grid_Spacing_Y As Double
        Dim Design_Surface_Value As String
        Dim Bay_Indx As Int16

        ' Spacing and surface name come straight from the text boxes. Spacing text that is not
        ' numeric throws here before any drawing work starts.
        Grid_Spacing_X = CType(GS_X.Text, Double)
        Grid_Spacing_Y = CType(GS_Y.Text, Double)
        Design_Surface_Value = CType(Design_Surface.Text, String)
        ' This handler always passes bay index 1.
        Bay_Indx = CType("1", Int16)
        TMP_String = Create_Grid_For_Calc(Grid_Spacing_X, Grid_Spacing_Y, Design_Surface_Value, Bay_Indx)

    End Sub
    ''' <summary>
    ''' Casts a ray from StartPt along +X and counts how often it crosses LWP. An odd count means
    ''' the point is inside.
    ''' </summary>
    Public Function PtIsInsideLWP(ByRef StartPt As Object, _
    ByRef LWP As Autodesk.AutoCAD.Interop.Common.AcadLWPolyline) As Boolean

        Dim pSafeArray() As Double
        Dim TempRay As Autodesk.AutoCAD.Interop.Common.AcadRay

        ReDim pSafeArray(2)
        Dim BoundaryIntersect As Object 'Variant
        Dim BoundaryPts As Int16
        'project a ray from the start point
        'given that acExtendNone is specified, the point must
        'intersect the polyline on-screen (i.e. not off either end)
        pSafeArray(0) = StartPt(0) + 1
        pSafeArray(1) = StartPt(1)
        pSafeArray(2) = StartPt(2)
        ' The ray's second point is one unit along +X from StartPt, which sets its direction. The
        ' ray is deleted as soon as the intersections are taken.
        TempRay = ThisDrawing.ModelSpace.AddRay(StartPt, pSafeArray)

        'Find intersections
        BoundaryIntersect = TempRay.IntersectWith(LWP, Autodesk.AutoCAD.Interop.Common.AcExtendOption.acExtendNone)
        TempRay.Delete()

        For BoundaryPts = LBound(BoundaryIntersect) To UBound(BoundaryIntersect)
            BoundaryPts = BoundaryPts + 1
        Next

        ' Each intersection takes three entries (X, Y, Z). For example, two crossings give six
        ' entries, six divided by three is 2, 2 is even, and the point is reported outside. With
        ' no intersections the count stays 0, which also means outside.
        BoundaryPts = (BoundaryPts / 3)
        If BoundaryPts Mod 2 <> 0 Then
            PtIsInsideLWP = True
        Else
            PtIsInsideLWP = False
        End If
        TempRay = Nothing
    End Function
    ''' <summary>
    ''' Converts degrees to radians in single precision. For example, 90 gives about 1.5708.
    ''' </summary>
    Function D2R(ByVal Angle As Single) As Single
        D2R = (Angle / 180) * System.Math.PI
    End Function
    ''' <summary>
    ''' Applies the standard 2-D rotation to the offset from pOrigin and adds pOrigin back. For
    ''' example, (1,0) rotated 90 degrees about (0,0) gives (0,1).
    ''' </summary>
    Function RotatePoint(ByRef pPoint As POINT, ByRef pOrigin As POINT, ByVal Degrees As Single) As POINT
        '
        ' Rotate a point around the specified origin. Assumes a right-handed
        ' coordinate system, that is, X is positive to the right, Y is positive upwards.
        '
        RotatePoint.X = pOrigin.X + Math.Cos(D2R(Degrees)) * (pPoint.X - pOrigin.X) - Math.Sin(D2R(Degrees)) * (pPoint.Y - pOrigin.Y)
        RotatePoint.Y = pOrigin.Y + Math.Sin(D2R(Degrees)) * (pPoint.X - pOrigin.X) + Math.Cos(D2R(Degrees)) * (pPoint.Y - pOrigin.Y)

    End Function
    ''' <summary>
    ''' Reads only Bays(1). Besides filling the form, it stores CutHA and Total_CutHA back into
    ''' Bays(1).
    ''' </summary>
    Public Function Update_Grade_Form_Data()
        With Forms_Definition.frm_Grade_Feature_Line
            .SC_Text.Text = FormatNumber(Bays(1).Total_SC, Global_Settings.Decimal_Places) & ""
            .SF_Text.Text = FormatNumber(Bays(1).Total_SF, Global_Settings.Decimal_Places) & ""

            ' A positive difference (SF minus SC) is shown as FILL in dark green. Zero or negative
            ' is shown as CUT in dark red.
            If Bays(1).Total_SF - Bays(1).Total_SC > 0 Then
                .NSV_Text.Text = FormatNumber(Bays(1).Total_SF - Bays(1).Total_SC, Global_Settings.Decimal_Places) & "   (FILL)"
                .NSV_Text.ForeColor = Color.FromArgb(0, 128, 0)
            Else
                .NSV_Text.Text = FormatNumber(Bays(1).Total_SF - Bays(1).Total_SC, Global_Settings.Decimal_Places) & "   (CUT)"
                .NSV_Text.ForeColor = Color.FromArgb(128, 0, 0)
            End If

            .TC_Text.Text = FormatNumber(Bays(1).Total_TC, Global_Settings.Decimal_Places) & ""
            ' This box shows TTC plus TTF, while the net value below is taken from Total_RT minus
            ' TC.
            .RT_Text.Text = FormatNumber(Bays(1).Total_TTC + Bays(1).Total_TTF, Global_Settings.Decimal_Places) & ""
            .TTC.Text = FormatNumber(Bays(1).Total_TTC, Global_Settings.Decimal_Places) & ""
            .TTF.Text = FormatNumber(Bays(1).Total_TTF, Global_Settings.Decimal_Places) & ""
            ' Uses the same sign rule as the first net value, with zero shown as CUT.
            If Bays(1).Total_RT - Bays(1).Total_TC > 0 Then
                .NV_Text.Text = FormatNumber(Bays(1).Total_RT - Bays(1).Total_TC, Global_Settings.Decimal_Places) & "   (FILL)"
                .NV_Text.ForeColor = Color.FromArgb(0, 128, 0)
            Else
                .NV_Text.Text = FormatNumber(Bays(1).Total_RT - Bays(1).Total_TC, Global_Settings.Decimal_Places) & "   (CUT)"
                .NV_Text.ForeColor = Color.FromArgb(128, 0, 0)
            End If
            .Haul_Text.Text = FormatNumber(Haulage_Distance, Global_Settings.Decimal_Places) & ""
            .Bay_Area.Text = FormatNumber(Bays(1).Total_ACRE, Global_Settings.Decimal_Places) & ""
            .CUTHA_Text.Text = FormatNumber(Bays(1).Total_Cut / Bays(1).Total_ACRE, Global_Settings.Decimal_Places) & ""
            .Bay_Elevations.Text = "Max: " & Bays(1).Max_Elevation & " Min: " & Bays(1).Min_Elevation
            .To_CUT.Text = FormatNumber(Bays(1).Total_Cut, Global_Settings.Decimal_Places) & ""
            .To_FILL.Text = FormatNumber(Bays(1).Total_Fill, Global_Settings.Decimal_Places) & ""
            ' Shows the absolute value of Total_Fill plus Total_Cut, unformatted.
            .ABS_CUTFILL.Text = Math.Abs(Bays(1).Total_Fill + Bays(1).Total_Cut)
            .Batch_Z.Text = Bays(1).Max_Elevation
            .aCenter_X.Text = Bays(1).Center_X
            .aCenter_Y.Text = Bays(1).Center_Y

            Bays(1).CutHA = Bays(1).Total_SC / Bays(1).Total_ACRE
            Bays(1).Total_CutHA = Bays(1).Total_Cut / Bays(1).Total_ACRE

            .aCFRatio.Text = Calc_Settings.CF_Ratio
            .Bay_Width.Text = Bays(1).Bay_Width

            ' The checkbox mirrors the NoLabels flag of the bay.
            If Bays(1).NoLabels Then
                .No_Labels.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                .No_Labels.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End With
    End Function


End Class
