' Finds the vertical offset of a bay's graded design that best balances cut against fill. It also
' turns the natural surface along a feature line's longest segment into a percent grade.
' Volume_For_Balance_Added_Grade prices every stored bay point at one offset and leaves the cut
' and fill totals in shared fields. Balance_Earthworks_Added_Grade calls it once per 0.01 step
' across the ESR range and reads those fields after each call. Best_Fit_Bay_2012 drives the grade
' feature line form through grading, grid building, grade selection, volume calculation and a
' final best-fit pass. Both volume routines use file number 1, so each must close it before the
' other opens it.
Imports System.Windows.Forms

Imports System.Runtime.InteropServices.Marshal

Imports System.Type

Imports AeccXLandLib
Imports AeccXUiLandLib


Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices

Imports Autodesk.Civil

Imports Autodesk.AECC
Imports Autodesk.AECC.Interop
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.LandXData
Imports Autodesk.AECC.Interop.Roadway
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Excel = Microsoft.Office.Interop.Excel 'Add Microsoft Excel 
Imports System.Math
Imports Microsoft.Office.Interop
Imports OfficeOpenXml
Imports System.io
Imports System.String

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Prices every point in Temp_Bay_Points_Balance against the grade plane raised by
    ''' Added_Elevation. The cut and fill sums are left in the shared aTotal_CUT_Balance and
    ''' aTotal_FILL_Balance fields rather than returned.
    ''' </summary>
    Public Function Volume_For_Balance_Added_Grade(ByRef bay_surface As String, ByRef aName As String, ByRef aType As String, ByRef Added_Elevation As Double, ByRef Balance_Type As Short)

        Dim iNum As Short = 0
        Dim aPoint_start As Double

        ' The totals must start at zero on each call, because the loop only adds to them. Without
        ' this, totals from the previous offset in the sweep would carry into the next one.
        Total_SC_Balance = "0"
        Total_SF_Balance = "0"
        aTotal_CUT_Balance = "0"
        aTotal_FILL_Balance = "0"
        Total_TC_Balance = "0"
        Total_RT_Balance = "0"

        ' OpenMode.Output truncates the file. Each call therefore replaces the previous log, and
        ' after a full sweep only the last offset's points remain in it.
        FileOpen(1, System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Data_Check22.txt"), OpenMode.Output)
        Try


        ' The bound comes from Bays(2).Total_Points while the coordinates come from
        ' Temp_Bay_Points_Balance, so that array must hold at least Bays(2).Total_Points entries.
        For iNum = 0 To Bays(2).Total_Points - 1

            Calculated_Point.Standard_Cut_Volume = 0
            Calculated_Point.Standard_Fill_Volume = 0

            Dim temp_Point As POINT

            temp_Point.X = Temp_Bay_Points_Balance(iNum).X
            temp_Point.Y = Temp_Bay_Points_Balance(iNum).Y

            Dim sx As Single
            Dim sy As Single

            ' The coordinates are narrowed to Single here because Height_Via_Grade_NO_ADD takes
            ' them in that form.
            sx = Temp_Bay_Points_Balance(iNum).X
            sy = Temp_Bay_Points_Balance(iNum).Y


            Dim the_height As Double
            Dim the_area As Double

            ' The plane's extension distance, intercept, gradient and perpendicular gradient are
            ' read as text from the grade form on every point. The form must therefore be filled
            ' in before the sweep starts.
            the_height = frm_Grade_Feature_Line.Height_Via_Grade_NO_ADD(frm_Grade_Feature_Line.f_Dist_Extension.Text, frm_Grade_Feature_Line.f_y_intercept2.Text, frm_Grade_Feature_Line.f_The_Gradient.Text, frm_Grade_Feature_Line.f_Perp_Gradient.Text, sx, sy)

            ' Design height is the plane height at this point plus the trial offset. For example,
            ' a plane height of 1.2 and an offset of -0.35 give 0.85.
            Calculated_Point.Design_Elevation = Added_Elevation + the_height
            Calculated_Point.Natural_Elevation = Temp_Bay_Points_Balance(iNum).Natural_Elevation
            Calculated_Point.Subgrade_Elevation = Temp_Bay_Points_Balance(iNum).Subgrade_Elevation


            Dim my_X As Double
            Dim my_Y As Double

            my_X = temp_Point.X
            my_Y = temp_Point.Y

            ' A point is cut when the design is at or below natural ground, and fill when it is
            ' above, so at most one of the two is nonzero. Each value is the cell area GS squared
            ' times the depth. With GS = 2, design 10.0 and natural 10.5, the cut is 4 * 0.5 = 2
            ' and the fill is 0.
            If Calculated_Point.Design_Elevation <= Calculated_Point.Natural_Elevation Then
                Calculated_Point.Total_CUT_Volume = Abs((Global_Settings.GS * Global_Settings.GS * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)))
            Else
                Calculated_Point.Total_CUT_Volume = 0
            End If

            If Calculated_Point.Design_Elevation > Calculated_Point.Natural_Elevation Then
                Calculated_Point.Total_FILL_Volume = Abs((Global_Settings.GS * Global_Settings.GS * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)))
            Else
                Calculated_Point.Total_FILL_Volume = 0
            End If

            ' Both per-point volumes are non-negative, so these totals only grow during the loop.
            aTotal_CUT_Balance = aTotal_CUT_Balance + Calculated_Point.Total_CUT_Volume
            aTotal_FILL_Balance = aTotal_FILL_Balance + Calculated_Point.Total_FILL_Volume


            WriteLine(1, "X: " + CStr(temp_Point.X))

            WriteLine(1, "Y: " + CStr(temp_Point.Y))

            WriteLine(1, "DESIGN Z: " + CStr(Calculated_Point.Design_Elevation))

            WriteLine(1, "NATURAL Z: " + CStr(Calculated_Point.Natural_Elevation))

            WriteLine(1, "CUT: " + CStr(Calculated_Point.Total_CUT_Volume))

            WriteLine(1, "FILL: " + CStr(Calculated_Point.Total_FILL_Volume))

            ' This logs the last index, which is one less than the number of points.
            WriteLine(1, "POINTS: " + (CStr(Bays(2).Total_Points - 1)))

        Next iNum

        Finally
        ' Closing in Finally frees file number 1 even when a point fails. Without it, the next
        ' sweep call or the summary append would find the number still open.
        FileClose(1)
        End Try

    End Function

    ''' <summary>
    ''' Sweeps the design up and down in 0.01 steps. Among the offsets whose cut and fill are within
    ''' 10 percent of each other, it returns the one that moves the least total volume. It returns 0
    ''' when no offset qualifies.
    ''' </summary>
    Public Function Balance_Earthworks_Added_Grade() As Double

        Dim dZ_Increment As Double

        Dim aTotalVolume As Double
        Dim temp_results As String

        Dim Design As AeccSurface

        Dim aTotal_CUT_Volume As Double
        Dim aTotal_FILL_Volume As Double
        Dim aStartingZ As Double

        Dim SpecificLevel As Short

        Dim iNum As Short = 0

        With g_oDocument.Surfaces

            ' The design surface is looked up by the name currently shown in the Design_Surface
            ' box.
            Design = .Item(Design_Surface.Text)

            'check the volume state with the actual grd.

            SpecificLevel = 2 ' found the edit the top level should be in the middle

        End With

        Dim sBestVolume As Double
        Dim sBestZ As Double

        'Added line on 10th OCtoBER

        sBestVolume = 10 ^ 7


        Natural_Surface.Text = Natural_Surface.Text


        Dim iGrid As Short
        Dim sBalanceType As String

        Dim aNumberOfIterations As Double

        Dim bResult As Boolean


        'Before the loop calcualte the top and bottom volume
        temp_results = Volume_For_Balance_Added_Grade(Design_Surface.Text, Design_Surface.Text, "A", 0, 1)


        ' Offset 0 is not a bar to beat, since its ratio is never tested. sBestZ stays 0 when no
        ' swept offset passes the ratio test.

        Dim bPicked As Double

        sBestZ = 0


        Dim aStartVolumeChange As Double
        Dim aPercentChange As Double

        Dim sTestZ As Double

        Dim Begin_Z As Double
        Dim aResult As Boolean

        Dim aMove_By As Double

        Dim the_grade As Double


        Dim aVolume_Center As Boolean

        ' The sweep is centred on zero. For example, with ESR = 2 and 200 iterations, the offsets
        ' run from -1.00 up to 0.99.
        Begin_Z = -(Global_Settings.ESR / 2)



        Dim Test_Elevation As Double

        Test_Elevation = 0

        For iNum = 1 To Global_Settings.ESR * 100

            Test_Elevation = Begin_Z

            temp_results = Volume_For_Balance_Added_Grade(Design_Surface.Text, Design_Surface.Text, "A", Test_Elevation, 1)


            ' Because cut and fill are both non-negative, this sum is the total volume moved. A
            ' candidate must move less than the best found so far, and totals of 10^7 or more are
            ' never considered.
            If Abs(aTotal_FILL_Balance + aTotal_CUT_Balance) < sBestVolume Then

                ' The ratio is always smaller over larger, times 100. Cut 95 and fill 100 give 95,
                ' which passes. Cut 80 and fill 100 give 80, which fails. A zero cut with any
                ' nonzero fill gives 0, which fails.
                If Abs(aTotal_CUT_Balance) < Abs(aTotal_FILL_Balance) Then
                    aPercentChange = (Abs(aTotal_CUT_Balance) / Abs(aTotal_FILL_Balance)) * 100
                Else
                    aPercentChange = (Abs(aTotal_FILL_Balance) / Abs(aTotal_CUT_Balance)) * 100
                End If

                ' This passes only when the smaller total is more than 90 percent of the larger
                ' one.
                aResult = Abs(aPercentChange - 100) < 10


                'Check out of range for new logic on 10th October.

                If aResult Then

                    ' The winning offset's cut and fill are copied out here, because the next call
                    ' to Volume_For_Balance_Added_Grade resets the shared totals.
                    sBestVolume = Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)
                    sBestZ = Test_Elevation

                    aTotal_CUT_Volume = aTotal_CUT_Balance
                    aTotal_FILL_Volume = aTotal_FILL_Balance

                End If

            End If

            ' The step is added to a running Double, so later offsets can drift by tiny rounding
            ' amounts from exact hundredths.
            Begin_Z = Begin_Z + 0.01

        Next iNum


        Balance_Earthworks_Added_Grade = sBestZ


        ' Append mode keeps the summaries of every run in the same file, one block per call.
        FileOpen(1, System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Data_Check.txt"), OpenMode.Append)

        WriteLine(1, vbNewLine)

        WriteLine(1, "BAY NAME: " + Design_Surface.Text + vbNewLine)


        WriteLine(1, "GRADE: " + frm_Grade_Feature_Line.a_Grade.Text + vbNewLine)


        WriteLine(1, "HINGE ELEVATION: " + frm_Grade_Feature_Line.Hinge_Point_Z.Text + vbNewLine)

        ' When no offset qualifies, this logs the starting value 10^7, and the best cut and fill
        ' are logged as 0.
        WriteLine(1, "BEST VOLUME: " + CStr(sBestVolume) + vbNewLine)

        WriteLine(1, "BEST Z: " + CStr(sBestZ) + vbNewLine)

        WriteLine(1, "BEST CUT: " + CStr(aTotal_CUT_Volume) + vbNewLine)

        WriteLine(1, "BEST FILL: " + CStr(aTotal_FILL_Volume) + vbNewLine)

        FileClose(1)


    End Function


    ''' <summary>
    ''' Runs the full best-fit sequence on the grade feature line form. The order is grading, grid
    ''' building, grade setting, volume calculation and a final best-fit pass, with Save_Grade_Form
    ''' called after the grid, after the new grade and after the volumes.
    ''' </summary>
    Sub Best_Fit_Bay_2012()

        Dim sResult As String

        ' Grades the bay from the feature line, the hinge point index and elevation, the GA_X and
        ' GA_Y values, the grade and the design surface, all taken from the grade form's controls.
        sResult = frm_Grade_Feature_Line.Grade_Bay(frm_Grade_Feature_Line.Feature_Line.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, frm_Grade_Feature_Line.a_Grade.Text, frm_Grade_Feature_Line.Hinge_Point_Z.Text, frm_Grade_Feature_Line.Design_Surface.Text)

        frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text

        ' The shared frm_Create_Edit_Bay instance is given this form's natural surface, and its
        ' design list is cut down to this form's one design surface name. Grid creation then works
        ' on that pair.
        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
        frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text


        'Need to save the To_Grade
        frm_Create_Edit_Bay.Volume_Center = True

        ' Volume_Center is set before this call so the grid is built with it already on. The grid
        ' uses GS spacing in both directions.
        sResult = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, frm_Grade_Feature_Line.Design_Surface.Text, CType("1", Short), frm_Grade_Feature_Line.Natural_Surface.Text)


        sResult = frm_Grade_Feature_Line.Save_Grade_Form


        'This column is populated when grading to another bay during the convert parcel to bays

        If frm_Convert_Parcel_To_Bay.Use_Grade_Col = True Then
            ' When grading to another bay during parcel conversion, that bay's grade is used.
            ' Otherwise a grade is calculated for this bay.
            frm_Grade_Feature_Line.a_Grade.Text = frm_Convert_Parcel_To_Bay.Current_Grade

        Else
            frm_Grade_Feature_Line.a_Grade.Text = frm_Create_Edit_Bay.Calculate_Bay_Grade()

        End If

        sResult = frm_Grade_Feature_Line.Save_Grade_Form

        sResult = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)

        sResult = frm_Grade_Feature_Line.Save_Grade_Form

        ' The final pass runs only after the grade and volumes have been saved.
        frm_Grade_Feature_Line.Best_Fit_Elevation_Again()

    End Sub

    Private Sub Create_Edit_Bay_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load


    End Sub



    'Calculate the maximum slope

    Public Function Get_Best_Grade(ByVal aBayName As String) As Double


        ' Gets the percent natural-ground grade along the longest segment of the feature line
        ' named aBayName. Elevations are sampled from the grade form's natural surface.
        Dim oDoc As Object
        Dim oCivilApp As Object
        Dim oDb As Object

        Dim FeatureGeom(2) As Double
        Dim PerpFeatureGeom(2) As Double

        Dim PerpGrad As Double

        Dim NatSpot As Object 'AcadPointAcadDocument
        Dim FeatureLine As Object 'AcadPointAcadDocument

        Dim Start_Z As Double
        Dim End_Z As Double
        Dim Diff_Z As Double

        Dim aDistance As Double

        Dim Perpendicular_Line As AcadLine

        Dim aCrossSection As Integer


        '[assign the application]
        oCivilApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.12.0")

        ' When the Civil application object can't be obtained, the function exits early and
        ' returns 0.
        If oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.12.0.")
            Exit Function
        End If

        'assign the current document
        oDoc = oCivilApp.ActiveDocument
        oDb = oDoc.Database


        Dim MaxPoints As Double
        Dim MinPoints As Double

        Dim aPointOrder As Double

        Dim aCurrent_Zed As Double
        Dim aNatural_Zed As Double

        MaxPoints = -9999

        MinPoints = 9999

        Dim g_oSites As AeccSites
        Dim g_oSite As AeccSite
        Dim g_oFLs As AeccLandFeatureLines
        Dim g_oFL As AeccLandFeatureLine
        Dim oFeature As Autodesk.AECC.Interop.Land.AeccLandFeatureLine


        Dim aX As Double
        Dim aY As Double

        Dim Old_X As Double
        Dim Old_Y As Double


        Dim Object_Surface_Slopes As Object

        'To get all the bays rediculous maybe they need to search through each site.


        Dim sFound As Boolean
        sFound = False

        Dim iNumSites As Integer
        Dim iNum As Integer
        Dim aNumSurfs As Integer

        With oDoc

            g_oSites = .Sites

        End With

        Dim vertexes(1) As Object
        Dim vertexes_two(1) As Object

        Dim Longest_distance As Double
        Dim Select_Val As Double

        Dim MinSpot As Double
        MinSpot = 100000

        Dim Pt_Z As Double
        Dim Found_Z As Double

        Dim aSurfaces As AeccSurfaces
        Dim aSurface As AeccSurface

        Dim the_LLZ_Distance As Double
        Dim the_distance As Double

        Dim sOutput As String

        Dim aTotal_Slope As Double


        Dim Natural_Surface_Zed As Double
        Dim Design_Surface_Zed As Double

        Dim Diff_Zed As Double


        Dim Cross_Section_Perp_Grade As Double

        Dim Longest_Pt_Zed As Double
        Dim Start_Diff As Double

        Dim Spot As Double

        Dim Spot_Pt_Zed As Double

        Dim Longest_Pt As Double


        aSurfaces = oDoc.Surfaces

        aSurface = aSurfaces.Item(frm_Grade_Feature_Line.Natural_Surface.Text)


        ' Sites are searched in order, and any site after the first one holding a match is
        ' skipped. Within that site, every feature line is checked, so the last line with the
        ' matching name is the one kept.
        For iNumSites = 0 To g_oSites.Count - 1

            g_oSite = g_oSites.Item(iNumSites)

            aNumSurfs = 0

            If sFound Then

            Else

                ' Any error while reading a site's feature lines is caught, and the search simply
                ' moves on to the next site.
                Try

                    If g_oSite.FeatureLines.Count = 0 Then

                    Else

                        For iNum = 0 To g_oSite.FeatureLines.Count - 1

                            If g_oSite.FeatureLines.Item(iNum).Name = aBayName Then


                                frm_Grade_Feature_Line.oFeature = g_oSite.FeatureLines.Item(iNum)
                                oFeature = g_oSite.FeatureLines.Item(iNum)

                                ' GetPoints returns a flat array of three values per vertex: X, Y
                                ' and Z. Vertex k's X is therefore at k * 3 and its Y at k * 3 +
                                ' 1.
                                Object_Surface_Slopes = oFeature.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)

                                sFound = True


                            End If

                        Next iNum


                    End If

                Catch ex As System.Exception

                End Try

            End If

        Next iNumSites

        Dim aDistance_Bay As Double

        Dim MaxDistance As Double

        Dim iDistance As Double

        Dim Longest_Window_Pt As Double
        Dim Longest_Window_Pt_Two As Double

        Dim aGrade_Bay As Double

        Dim Natural_Start As Double
        Dim Natural_End As Double

        Dim Natural_Difference As Double
        Dim Longest_Grade As Double


        'For the gradient load the Natural surface and use the longest width line.

        'For each point to do a window calculation and see what falls in and out


        Dim Zed_One As Double
        Dim Zed_Two As Double

        ' Each pass measures the segment from vertex iDistance to vertex iDistance + 1, so
        ' PointsCount - 1 segments are visited. This loop relies on the search above having found
        ' the feature line.
        For iDistance = 0 To oFeature.PointsCount - 2

            Dim aPointOneX As Double
            Dim aPointOneY As Double

            Dim aPointOneXX As Double
            Dim aPointOneYY As Double

            Dim aPointOneIncrement As Double

            'make sure that the X and Y positions are equal.

            aPointOneIncrement = iDistance * 3

            '2 and 3 so that the X and Y positions are equal.

            aPointOneX = Object_Surface_Slopes(aPointOneIncrement)
            aPointOneY = Object_Surface_Slopes(aPointOneIncrement + 1)

            vertexes(0) = aPointOneX
            vertexes(1) = aPointOneY

            Dim aNextPointX As Double
            Dim aNextPointY As Double

            ' Offsets +3 and +4 are the next vertex's X and Y, which skips the current vertex's Z.
            aNextPointX = Object_Surface_Slopes(aPointOneIncrement + 3)
            aNextPointY = Object_Surface_Slopes(aPointOneIncrement + 4)

            vertexes_two(0) = aNextPointX
            vertexes_two(1) = aNextPointY

            aDistance_Bay = frm_Create_Edit_Bay.Distance(vertexes, vertexes_two)

            If aDistance_Bay < MinSpot Then
                MinSpot = aDistance_Bay
            End If

            ' MaxDistance starts at 0 and the test is strict, so when two segments tie for
            ' longest, the first one is kept.
            If aDistance_Bay > MaxDistance Then

                MaxDistance = aDistance_Bay
                ' Natural ground is sampled at both ends of the new longest segment to decide
                ' which end is higher.
                Zed_One = aSurface.FindElevationAtXY(aPointOneX, aPointOneY)
                Zed_Two = aSurface.FindElevationAtXY(aNextPointX, aNextPointY)

                'This new logic can be used to get the maximum slope

                If Zed_One > Zed_Two Then

                    'ONE

                    Dim aPointOneXXX As Double
                    Dim aPointOneYYY As Double

                    ' In both branches, Longest_Grade ends up as the natural elevation at the
                    ' segment's first vertex and Natural_Start as the one at its second. Only
                    ' Select_Val differs: it holds the index of the higher vertex.
                    aPointOneXXX = Object_Surface_Slopes(aPointOneIncrement)
                    aPointOneYYY = Object_Surface_Slopes(aPointOneIncrement + 1)

                    Longest_Grade = aSurface.FindElevationAtXY(aPointOneXXX, aPointOneYYY)

                    Select_Val = iDistance

                    Longest_Window_Pt = Object_Surface_Slopes(aPointOneIncrement + 3)
                    Longest_Window_Pt_Two = Object_Surface_Slopes(aPointOneIncrement + 4)

                    Natural_Start = aSurface.FindElevationAtXY(Longest_Window_Pt, Longest_Window_Pt_Two)


                Else
                    'TWO

                    Dim aPointOneXXX As Double
                    Dim aPointOneYYY As Double

                    aPointOneXXX = Object_Surface_Slopes(aPointOneIncrement + 3)
                    aPointOneYYY = Object_Surface_Slopes(aPointOneIncrement + 4)

                    Select_Val = iDistance + 1

                    Natural_Start = aSurface.FindElevationAtXY(aPointOneXXX, aPointOneYYY)

                    Longest_Window_Pt = Object_Surface_Slopes(aPointOneIncrement)
                    Longest_Window_Pt_Two = Object_Surface_Slopes(aPointOneIncrement + 1)

                    Longest_Grade = aSurface.FindElevationAtXY(Longest_Window_Pt, Longest_Window_Pt_Two)

                End If

            End If


        Next iDistance

        Dim Natural_Difference_Zed As Double

        ' Taking the absolute difference makes the result independent of which end is higher.
        Natural_Difference_Zed = (Abs(Longest_Grade - Natural_Start))


        Dim Longest_Perp_Grade As Double

        ' The grade is the elevation drop over the segment length. For example, a 50 m segment
        ' with ends at 102.0 and 101.0 gives 1 / 50 = 0.02, which is returned as 2.00.
        Longest_Perp_Grade = Natural_Difference_Zed / MaxDistance

        ' The longest segment length is stored on the grade form so the form's other routines can
        ' use it.
        frm_Grade_Feature_Line.aLongestDistance = MaxDistance

        'Do a longitudinal grade along the longest point.

        'the longitudinal grade reurn the grade and the longest point.

        'want to get the longset point.

        aGrade_Bay = FormatNumber(Longest_Perp_Grade * 100, CType("2", Integer))

        'Return the longest point and the grade
        Get_Best_Grade = aGrade_Bay


    End Function


    Private Sub Frame4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
