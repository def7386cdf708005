' Estimates cut and fill for a bay's grid points at a trial elevation offset, sweeps that offset
' to find a near-balanced one, runs the best-fit grading sequence across the grading forms, and
' derives a grade from the longest feature-line segment. Volume_For_Balance_Added_Grade writes its
' results into the shared totals aTotal_CUT_Balance and aTotal_FILL_Balance rather than returning
' them. Balance_Earthworks_Added_Grade calls it once per offset and reads those totals straight
' after each call. Temp_Bay_Points_Balance and Bays(2) must already hold the bay's points, and
' Global_Settings.GS and ESR must be set, before either method runs. Both methods also write
' diagnostic text files to the temp folder under file number 1.
Imports System.Math
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput

Imports System.Object
Imports System.Windows.Forms.MessageBox
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports System.Runtime.InteropServices.Marshal
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AECC.Interop.Land

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each grid point's design height is the planar grade height at its X,Y plus Added_Elevation,
    ''' compared against the stored natural height. Every point stands for a GS by GS cell, so a
    ''' cell's cut or fill is the cell area times the height difference.
    ''' </summary>
    Public Function Volume_For_Balance_Added_Grade(ByRef bay_surface As String, ByRef aName As String, ByRef aType As String, ByRef Added_Elevation As Double, ByRef Balance_Type As Short)
        Dim aPoint As POINT
        Dim atmPoint As POINT
        Dim PTR As Object
        Dim clPoint As String
        Dim bay_number As Short
        Dim bay_depth As Double
        Dim aAlign As AcadLine
        Dim aXtype As Object
        Dim x_test As Single
        Dim y_count As Single
        Dim point_vol As String
        Dim SC As Boolean
        Dim Grade_NO_ADD As Double
        Dim Temp_POINT As POINT
        ' Totals are reset first so that each call reports only the current offset, because the
        ' sweep reads them straight after every call.
        Total_SC_Balance = "0"
        Total_SF_Balance = "0"
        aTotal_CUT_Balance = "0"
        aTotal_FILL_Balance = "0"
        Total_TC_Balance = "0"
        Total_RT_Balance = "0"


        ' Output mode truncates the file on each call, so after a sweep only the last offset's
        ' rows remain.
        FileOpen(1, System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Data_Check22.txt"), OpenMode.Output)
        Try
        Dim z As Short

        ' The count comes from Bays(2) while the coordinates come from Temp_Bay_Points_Balance, so
        ' that array needs at least Total_Points entries.
        For z = 0 To Bays(2).Total_Points - 1

            Calculated_Point.Standard_Cut_Volume = 0
            Calculated_Point.Standard_Fill_Volume = 0

            aPoint.X = Temp_Bay_Points_Balance(z).X
            aPoint.Y = Temp_Bay_Points_Balance(z).Y

            x_test = Temp_Bay_Points_Balance(z).X
            y_count = Temp_Bay_Points_Balance(z).Y

            ' The grade parameters are parsed from text boxes with CDbl on every point, so
            ' non-numeric text raises an exception inside the loop.
            Grade_NO_ADD = frm_Grade_Feature_Line.Height_Via_Grade_NO_ADD(CDbl(frm_Grade_Feature_Line.f_Dist_Extension.Text), CDbl(frm_Grade_Feature_Line.f_y_intercept2.Text), CDbl(frm_Grade_Feature_Line.f_The_Gradient.Text), CDbl(frm_Grade_Feature_Line.f_Perp_Gradient.Text), x_test, y_count)

            Calculated_Point.Design_Elevation = Added_Elevation + Grade_NO_ADD
            Calculated_Point.Natural_Elevation = Temp_Bay_Points_Balance(z).Natural_Elevation
            Calculated_Point.Subgrade_Elevation = Temp_Bay_Points_Balance(z).Subgrade_Elevation

            Dim SC_X1, SC_Y1 As Double

            SC_X1 = aPoint.X
            SC_Y1 = aPoint.Y


            ' Equal heights fall into the cut branch and give zero; e.g. GS = 2, design 9.5,
            ' natural 10.0 gives cut 4 * 0.5 = 2.
            If Calculated_Point.Design_Elevation <= Calculated_Point.Natural_Elevation Then
                Calculated_Point.Total_CUT_Volume = Abs((Global_Settings.GS * Global_Settings.GS) * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))
            Else
                Calculated_Point.Total_CUT_Volume = 0
            End If

            ' Strictly above natural counts as fill, e.g. design 10.5 over natural 10.0 with GS =
            ' 2 gives fill 2, so a point never has both cut and fill.
            If Calculated_Point.Design_Elevation > Calculated_Point.Natural_Elevation Then
                Calculated_Point.Total_FILL_Volume = Abs((Global_Settings.GS * Global_Settings.GS) * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))
            Else
                Calculated_Point.Total_FILL_Volume = 0
            End If

            aTotal_CUT_Balance = aTotal_CUT_Balance + Calculated_Point.Total_CUT_Volume

            aTotal_FILL_Balance = aTotal_FILL_Balance + Calculated_Point.Total_FILL_Volume


            WriteLine(1, "X: " & aPoint.X)
            WriteLine(1, "Y: " & aPoint.Y)
            WriteLine(1, "DESIGN Z: " & Calculated_Point.Design_Elevation)
            WriteLine(1, "NATURAL Z: " & Calculated_Point.Natural_Elevation)
            WriteLine(1, "CUT: " & Calculated_Point.Total_CUT_Volume)
            WriteLine(1, "FILL: " & Calculated_Point.Total_FILL_Volume)
            ' Writes the last point index, not the count.
            WriteLine(1, "POINTS: " & Bays(2).Total_Points - 1)


        Next
        Finally
        ' Closing in Finally frees file number 1 even if a parse fails, which the caller needs
        ' before it opens number 1 again.
        FileClose(1)
        End Try


    End Function

    ''' <summary>
    ''' Tries offsets from -ESR/2 upward in steps of 0.01 and keeps the one with the smallest total
    ''' earthworks among the offsets whose cut and fill are within roughly ten percent of each
    ''' other. Returns that offset, or 0 if no offset qualifies.
    ''' </summary>
    Public Function Balance_Earthworks_Added_Grade() As Double

        Dim Spot As Double
        Dim Spot2 As Double
        Dim Spot3 As Double
        Dim USE_THIS As Boolean

        Dim Balance_on_Fill As Double
        Dim BALANCE_HIGH2 As Double
        Dim unfound As Boolean
        Dim Ratio1 As Double
        Dim K_factor1 As Double
        Dim a_dist As Double
        Dim FIRST_NUMBER As String
        Dim The_Ratio As Double
        Dim n_ctr As Double
        Dim Found_Value As Double
        Dim break_point_j As Double
        Dim temp_shrink As Double
        Dim ROUNDED_TO_WHOLE As Double
        Dim perm_i_point As Short

        Dim oSurfaces As AeccSurfaces
        Dim oSurface As AeccSurface

        Dim Loop_Counter As Short
        Dim MOST_ACCUR As Short

        oSurfaces = g_oDocument.Surfaces
        Loop_Counter = 0

        oSurface = oSurfaces.Item(Design_Surface.Text)

        MOST_ACCUR = 2

        Spot2 = 10000000
        Natural_Surface.Text = Natural_Surface.Text

        ' This first call's totals are overwritten by the loop before anything reads them.
        FIRST_NUMBER = Volume_For_Balance_Added_Grade(Design_Surface.Text, Design_Surface.Text, "A", 0, 1)

        ' The zero offset is not a bar to beat, since its ratio is never tested.


        Spot = 0
        ' With ESR = 2 the sweep starts at -1.00.
        a_dist = (Global_Settings.ESR / 2) * -1

        break_point_j = 0

        ' ESR * 100 steps of 0.01 cover -ESR/2 to just under +ESR/2, e.g. ESR = 2 gives 200
        ' offsets from -1.00 to 0.99; the counter is a Short, so ESR * 100 must stay within its
        ' range.
        For Loop_Counter = 1 To (Global_Settings.ESR * 100)

            break_point_j = a_dist

            FIRST_NUMBER = Volume_For_Balance_Added_Grade(Design_Surface.Text, Design_Surface.Text, "A", break_point_j, 1)

            ' Cut and fill are both non-negative, so this sum is the total volume moved; Spot2
            ' starts at 10,000,000 and only falls when a candidate is accepted.
            If Abs(aTotal_FILL_Balance + aTotal_CUT_Balance) < Spot2 Then
                ' Dividing the smaller by the larger keeps the ratio between 0 and 100; equal
                ' totals take the second branch and give 100.
                If Abs(aTotal_CUT_Balance) < Abs(aTotal_FILL_Balance) Then
                    The_Ratio = Abs(aTotal_CUT_Balance) / Abs(aTotal_FILL_Balance) * 100
                Else
                    The_Ratio = Abs(aTotal_FILL_Balance) / Abs(aTotal_CUT_Balance) * 100
                End If
                USE_THIS = False
                ' Accepts only ratios above 90, e.g. cut 95 and fill 100 give 95 and pass. Zero
                ' cut or fill gives 0 and fails, and both zero gives NaN, which also fails.
                If Abs(The_Ratio - 100) < 10 Then
                    USE_THIS = True
                End If

                ' The offset, its total and its cut and fill are saved together, so the logged
                ' values always describe the same offset.
                If (USE_THIS = True) Then
                    Spot2 = Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)
                    Spot = break_point_j
                    Spot3 = aTotal_CUT_Balance
                    Balance_on_Fill = aTotal_FILL_Balance
                End If

            End If

            ' The offset comes from repeated addition of 0.01, so later offsets carry small
            ' floating-point drift.
            a_dist = a_dist + 0.01

        Next
        Found_Value = Spot

        ' Append mode keeps one summary block per bay across runs.
        FileOpen(1, System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Data_Check.txt"), OpenMode.Append)
        WriteLine(1, vbCrLf)
        WriteLine(1, "BAY NAME: " & Design_Surface.Text & vbCrLf)
        WriteLine(1, "GRADE: " & frm_Grade_Feature_Line.a_Grade.Text & vbCrLf)
        WriteLine(1, "HINGE ELEVATION: " & frm_Grade_Feature_Line.Hinge_Point_Z.Text & vbCrLf)
        WriteLine(1, "BEST VOLUME: " & Spot2 & vbCrLf)
        WriteLine(1, "BEST Z: " & Spot & vbCrLf)
        WriteLine(1, "BEST CUT: " & Spot3 & vbCrLf)
        WriteLine(1, "BEST FILL: " & Balance_on_Fill & vbCrLf)
        FileClose(1)

        ' A return of 0 cannot tell "no qualifying offset" apart from "zero offset was best";
        ' Spot2 still at 10,000,000 in the log marks the first case.
        Return Found_Value

    End Function

    ''' <summary>
    ''' Runs the grading steps in a fixed order on the grade-feature-line form and the default
    ''' Create_Edit_Bay instance. The string results go to Dummy_Value and are not used; only the
    ''' changes these calls make to the forms carry forward.
    ''' </summary>
    Public Sub Best_Fit_Bay_2012()

        Dim Dummy_Value As String

        ' The hinge position is passed as both the selected index and the item count of
        ' Hinge_Point_Ch, and all numeric inputs are parsed from text boxes.
        Dummy_Value = frm_Grade_Feature_Line.Grade_Bay(frm_Grade_Feature_Line.Feature_Line.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex(), CDbl(frm_Grade_Feature_Line.GA_X.Text), CDbl(frm_Grade_Feature_Line.GA_Y.Text), frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, CDbl(frm_Grade_Feature_Line.a_Grade.Text), CDbl(frm_Grade_Feature_Line.Hinge_Point_Z.Text), frm_Grade_Feature_Line.Design_Surface.Text)
        ' Copies this instance's surface names onto the default form instance, which the grid step
        ' below runs on.
        frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
        frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text
        frm_Create_Edit_Bay.Volume_Center = True

        ' Builds a grid with GS spacing in both directions over the design and natural surfaces.
        Dummy_Value = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, frm_Grade_Feature_Line.Design_Surface.Text, "1", frm_Grade_Feature_Line.Natural_Surface.Text)

        Dummy_Value = frm_Grade_Feature_Line.Save_Grade_Form()

        ' The grade either comes from the parcel conversion form's column value or is computed for
        ' the bay, and it is written back into the grade text box before the volumes are
        ' calculated.
        If frm_Convert_Parcel_To_Bay.Use_Grade_Col = True Then
            frm_Grade_Feature_Line.a_Grade.Text = frm_Convert_Parcel_To_Bay.Current_Grade
        Else
            frm_Grade_Feature_Line.a_Grade.Text = frm_Create_Edit_Bay.Calculate_Bay_Grade
        End If

        Dummy_Value = frm_Grade_Feature_Line.Save_Grade_Form()
        ' Volumes use the grade just written and saved.
        Dummy_Value = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)

        Dummy_Value = frm_Grade_Feature_Line.Save_Grade_Form()
        frm_Grade_Feature_Line.Best_Fit_Elevation_Again()

    End Sub

    Private Sub Create_Edit_Bay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Finds the feature line named aBayName, takes its longest plan-view segment, and returns the
    ''' natural-surface slope along that segment as a percentage rounded to two decimals.
    ''' </summary>
    Public Function Get_Best_Grade(ByVal aBayName As String) As Double

        ' Purpose:  find the best grade fit to reduce cut to fill

        Dim aSite As AeccLandFeatureLine
        Dim aGradeAngle As Double
        Dim k As Integer
        Dim aFeatureLine As AeccLandFeatureLine
        Dim aFLPoints
        Dim Dederminant As Short
        Dim Highest As Double
        Dim Lowest As Double
        Dim Highest_Index As Double
        Dim Hightest_Y1 As Double
        Dim Hightest_Y2 As Double
        Dim Hightest_X2 As Double
        Dim Hightest_X1 As Double
        Dim Lowest_X1 As Double
        Dim Lowest_Y1 As Double
        Dim Lowest_X2 As Double
        Dim Lowest_Y2 As Double
        Dim High_Angle As Double
        Dim Low_Angle As Double
        Dim Grade_Value As Double
        Dim Joe_Dimsnsion As Double
        Dim xzY_LONNGEST_DISTANCE As Double
        Dim Hightest_Elevtaion As Double
        Dim Lowest_Elevtaion As Double
        Dim The_Grade As Double
        Dim HPT_TO_FIND As Double
        Dim BAY_POINT_COUNT As Double
        Dim All_FL As AeccLandFeatureLines
        Dim Surface_Natural As AeccSurface
        Dim aBay As AeccLandFeatureLine
        Dim bPoint As Integer
        Dim aPLElevation As Double
        Dim aPRElevation As Double
        Dim Distance_Between_Points As Double
        Dim PL_X As Double
        Dim PL_Y As Double
        Dim PR_X As Double
        Dim PR_Y As Double
        Dim Lowest_Dist As Double
        Dim Grade_Point_X1 As Double
        Dim Grade_Point_Y1 As Double
        Dim Grade_Point_X2 As Double
        Dim Grade_Point_Y2 As Double
        Dim LongestDist As Double
        Dim gPoint As Single
        Dim Max_Point_Lowest As Double
        Dim Max_Point_Hightest As Double

        Dim gX As Double
        Dim gY As Double
        Dim BayCount As Short
        Dim b As Double
        Dim aPoints(2) As Double
        Dim gPoints(2) As Double
        Dim aLine As AcadLine

        Dim Number_Bays As Double
        Dim Qty_Hinge_Points As Double

        Dim String_Result_4 As String
        Dim alpEntry As AcadApplication

        alpEntry = ThisDrawing.Application
        ' The Civil 3D land application is reached through COM from the host AutoCAD application;
        ' if it comes back as Nothing the function exits and returns 0.
        Dim cApp = alpEntry.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If cApp Is Nothing Then
            MsgBox("Error creating " & "AeccXUiLand.AeccApplication.10.3.")
            Exit Function
        End If

        Dim acCurDoc = cApp.ActiveDocument
        Dim acCurDb = acCurDoc.Database

        Dim uFP As Boolean
        Dim b1 As Double
        Dim Lowest_Gradient As Double
        Dim Temp_Grade As Double
        Dim Current_Elevation As Double
        Dim The_Skew_Dist As Double
        Dim Best_Fit_Grade As Double
        Dim Hightest_Gradient As Double
        Lowest = -9999
        Lowest_Dist = 9999

        Dim oSurfaces As AeccSurfaces

        Dim POINTS_ARRAY(1) As Object
        Dim POINTS_elev(1) As Object
        Dim Bay_Point_Distance As Double

        Dim Shortest_Dist As Double = 100000

        Dim The_Natural_Surface As AeccSurface

        oSurfaces = acCurDoc.Surfaces

        ' Slopes are measured on the surface named on the grade form, not on any surface of this
        ' form.
        The_Natural_Surface = oSurfaces.Item(frm_Grade_Feature_Line.Natural_Surface.Text)

        uFP = False

        Dim sites As AeccSites = acCurDoc.Sites
        For Site_Index As Integer = 0 To sites.Count - 1
            Dim Site As AeccSite = sites.Item(Site_Index)
            bPoint = 0

            ' Once a match is found, later sites are skipped; within the same site, a later line
            ' with the same name replaces the earlier one. Errors while reading a site are ignored
            ' and the search goes on to the next site.
            If Not uFP = True Then
                Try
                    If Site.FeatureLines.Count = 0 Then Continue For

                    For I As Integer = 0 To Site.FeatureLines.Count - 1

                        If Site.FeatureLines.Item(I).Name = aBayName Then

                            ' The matched feature line is also handed to the grade form for its
                            ' later steps.
                            frm_Grade_Feature_Line.oFeature = Site.FeatureLines.Item(I)
                            aFeatureLine = Site.FeatureLines.Item(I)

                            ' The points array is flat, with X, Y and Z for each vertex, so vertex
                            ' i starts at index 3 * i.
                            aFLPoints = aFeatureLine.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)

                            uFP = True
                        End If
                    Next
                Catch ex As System.Exception
                End Try
            End If
        Next

        ' Goes over each segment from vertex i to vertex i + 1, so the last index is PointsCount -
        ' 2.
        For II0 As Double = 0 To aFeatureLine.PointsCount - 2

            gX = aFLPoints((II0 * 3))
            gY = aFLPoints((II0 * 3) + 1)

            POINTS_ARRAY(0) = gX
            POINTS_ARRAY(1) = gY

            PR_X = aFLPoints((II0 * 3) + 3)
            PR_Y = aFLPoints((II0 * 3) + 4)

            POINTS_elev(0) = PR_X
            POINTS_elev(1) = PR_Y

            ' Only X and Y are passed, so this is plan length and ignores the Z values on the
            ' feature line.
            Distance_Between_Points = frm_Create_Edit_Bay.Distance(POINTS_ARRAY, POINTS_elev)


            If Distance_Between_Points < Shortest_Dist Then
                Shortest_Dist = Distance_Between_Points
            End If

            ' Only a strictly longer segment replaces the current one, so among equal lengths the
            ' first one found is kept.
            If Distance_Between_Points > LongestDist Then
                LongestDist = Distance_Between_Points
                Grade_Point_X1 = The_Natural_Surface.FindElevationAtXY(gX, gY)
                Grade_Point_Y1 = The_Natural_Surface.FindElevationAtXY(PR_X, PR_Y)

                ' Either branch ends with Grade_Point_X2 at the start vertex's height and
                ' Grade_Point_Y2 at the end vertex's height; Max_Point_Lowest holds the index of
                ' the higher vertex, with ties going to the end vertex.
                If Grade_Point_X1 > Grade_Point_Y1 Then
                    Lowest_X1 = aFLPoints((II0 * 3))
                    Lowest_Y1 = aFLPoints(((II0) * 3) + 1)
                    Grade_Point_X2 = The_Natural_Surface.FindElevationAtXY(Lowest_X1, Lowest_Y1)
                    Max_Point_Lowest = II0

                    Lowest_X2 = aFLPoints((II0 * 3) + 3)
                    Lowest_Y2 = aFLPoints(((II0) * 3) + 4)
                    Grade_Point_Y2 = The_Natural_Surface.FindElevationAtXY(Lowest_X2, Lowest_Y2)
                Else
                    Lowest_X1 = aFLPoints(((II0) * 3) + 3)
                    Lowest_Y1 = aFLPoints(((II0) * 3) + 4)
                    Max_Point_Lowest = II0 + 1
                    Grade_Point_Y2 = The_Natural_Surface.FindElevationAtXY(Lowest_X1, Lowest_Y1)
                    Lowest_X2 = aFLPoints((II0 * 3))
                    Lowest_Y2 = aFLPoints(((II0) * 3) + 1)

                    Grade_Point_X2 = The_Natural_Surface.FindElevationAtXY(Lowest_X2, Lowest_Y2)
                End If
            End If

        Next

        ' The absolute value makes the slope direction-free.
        Lowest_Elevtaion = Abs(Grade_Point_X2 - Grade_Point_Y2)

        ' A 50 long segment whose ends sit at 12.0 and 11.0 gives 1 / 50 = 0.02.
        Lowest_Gradient = Lowest_Elevtaion / LongestDist

        ' The grade form receives the longest length for its own later use.
        frm_Grade_Feature_Line.aLongestDistance = LongestDist


        ' FormatNumber returns text, e.g. 0.02 * 100 gives "2.00", which is converted back to the
        ' Double 2.
        Best_Fit_Grade = FormatNumber(Lowest_Gradient * 100, "2")

        Get_Best_Grade = Best_Fit_Grade

    End Function

    Private Sub Frame4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame4.Enter

    End Sub
End Class
