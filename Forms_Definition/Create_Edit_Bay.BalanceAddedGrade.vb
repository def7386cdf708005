' Computes how far a bay's graded plane must be raised or lowered so that its cut and fill volumes
' over the bay's grid points come close to balancing, and runs the surrounding best-fit grading
' steps. Volume_For_Balance_Added_Grade totals cut and fill for one vertical offset into shared
' totals (aTotal_CUT_Balance, aTotal_FILL_Balance). Balance_Earthworks_Added_Grade calls it once
' per trial offset and keeps the best offset. Both read Temp_Bay_Points_Balance, Bays(2) and the
' plane values in frm_Grade_Feature_Line's text boxes, so these must hold the current bay before a
' scan starts. Get_Best_Grade separately derives a grade from the natural fall along a feature
' line's longest segment.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD

Imports System
Imports System.Data.OleDb


Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sums cut and fill for the plane from the grade form's gradient fields, shifted up by
    ''' Added_Elevation, over each grid point. The result goes into the shared totals rather than a
    ''' return value.
    ''' </summary>
    Public Function Volume_For_Balance_Added_Grade(ByRef bay_surface As String, ByRef aName As String, ByRef aType As String, ByRef Added_Elevation As Double, ByRef Balance_Type As Integer)
        Dim z As Integer = 0.0#

        Dim On_Select_Point_Volumes As POINT
        ' The shared totals are reset on each call, so after it returns they describe only this
        ' offset; the caller compares them between trials.
        Total_SC_Balance = "0"
        Total_SF_Balance = "0"
        aTotal_CUT_Balance = "0"
        aTotal_FILL_Balance = "0"
        Total_TC_Balance = "0"
        Total_RT_Balance = "0"
        ' Output mode truncates the file on each call, so after a scan it holds only the points of
        ' the last offset tried. File number 1 is also used by Balance_Earthworks_Added_Grade,
        ' which opens it only after the scan ends.
        FileOpen(1, System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Data_Check22.txt"), OpenMode.Output)
        Try
        ' The loop bound comes from Bays(2) while the points come from Temp_Bay_Points_Balance, so
        ' that array needs at least Bays(2).Total_Points entries.
        For z = 0 To Bays(2).Total_Points - 1

            ' The standard cut and fill fields are only cleared here; this method computes just
            ' the total cut and fill.
            Calculated_Point.Standard_Cut_Volume = 0
            Calculated_Point.Standard_Fill_Volume = 0

            On_Select_Point_Volumes.X = Temp_Bay_Points_Balance(z).X
            On_Select_Point_Volumes.Y = Temp_Bay_Points_Balance(z).Y
            Dim Point_X As Single = Temp_Bay_Points_Balance(z).X
            Dim Point_Y As Single = Temp_Bay_Points_Balance(z).Y
            Dim Design_Elevation As Double
            Dim X_Get, Y_Get As Double
            Dim Min_Feature_Line_Point_X, Max_Feature_Line_Point_X As Double

            '---- We need to look at the form and see if the graded elevations are higher or lower than the point.
            Design_Elevation = frm_Grade_Feature_Line.Height_Via_Grade_NO_ADD(frm_Grade_Feature_Line.f_Dist_Extension.Text, frm_Grade_Feature_Line.f_y_intercept2.Text, frm_Grade_Feature_Line.f_The_Gradient.Text, frm_Grade_Feature_Line.f_Perp_Gradient.Text, Point_X, Point_Y)

            ' The offset raises the whole plane evenly: a plane height of 100.20 with
            ' Added_Elevation -0.35 gives a design elevation of 99.85 at that point.
            Calculated_Point.Design_Elevation = Added_Elevation + (Design_Elevation)

            Calculated_Point.Natural_Elevation = Temp_Bay_Points_Balance(z).Natural_Elevation
            Calculated_Point.Subgrade_Elevation = Temp_Bay_Points_Balance(z).Subgrade_Elevation
            X_Get = On_Select_Point_Volumes.X
            Y_Get = On_Select_Point_Volumes.Y

            ' Each point falls into exactly one of cut or fill. Equal elevations count as cut with
            ' zero volume. Each point stands for a GS by GS cell, so GS = 5 with the design 0.2
            ' below natural gives 25 * 0.2 = 5 of cut.
            If Calculated_Point.Design_Elevation <= Calculated_Point.Natural_Elevation Then
                Calculated_Point.Total_CUT_Volume = Math.Abs((Global_Settings.GS * Global_Settings.GS) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))
            Else

                Calculated_Point.Total_CUT_Volume = 0
            End If

            ' Both volumes use absolute differences, so neither total can go negative.
            If Calculated_Point.Design_Elevation > Calculated_Point.Natural_Elevation Then
                Calculated_Point.Total_FILL_Volume = Math.Abs((Global_Settings.GS * Global_Settings.GS) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))
            Else

                Calculated_Point.Total_FILL_Volume = 0
            End If

            aTotal_CUT_Balance += Calculated_Point.Total_CUT_Volume
            aTotal_FILL_Balance += Calculated_Point.Total_FILL_Volume
            WriteLine(1, "X: " & On_Select_Point_Volumes.X)
            WriteLine(1, "Y: " & On_Select_Point_Volumes.Y)
            WriteLine(1, "DESIGN Z: " & Calculated_Point.Design_Elevation)
            WriteLine(1, "NATURAL Z: " & Calculated_Point.Natural_Elevation)
            WriteLine(1, "CUT: " & Calculated_Point.Total_CUT_Volume)
            WriteLine(1, "FILL: " & Calculated_Point.Total_FILL_Volume)
            WriteLine(1, "POINTS: " & Bays(2).Total_Points - 1)
        Next
        Finally
        ' Closing in Finally releases file number 1 even if a height lookup throws, so the next
        ' call can reopen it.
        FileClose(1)
        End Try

    End Function

    ''' <summary>
    ''' Scans vertical offsets of the graded plane and returns the one whose cut and fill are close
    ''' to equal with the smallest combined volume. It returns 0 when no trial passes, and it
    ''' appends a summary of the chosen result to a report file.
    ''' </summary>
    Public Function Balance_Earthworks_Added_Grade() As Double
        Dim current_Feature_Line_Ch As Integer
        Dim Current_Feature_Line_Name As String
        Dim Current_Feature_Line_X As Double
        Dim Current_Feature_Line_Y As Double
        Dim Total_Feature_Lines As Double
        Dim The_Old_X, The_Old_Y As Double
        Dim i As Integer
        Dim z As Integer
        Dim RS As Object
        Dim X_Plus As Double
        Dim Y_Plus As Double
        Dim X_Minus As Double
        Dim Y_Minus As Double
        Dim Z_Minus As Double
        Dim Z_Plus As Double
        Dim Total_Z_Plus As Double
        Dim Total_Z_Minus As Double
        Dim SC(3) As Double
        Dim SF(3) As Double
        Dim Surveyed_Z As Single
        Dim Y_Count As Integer
        Dim Cut_Volume_Total As Double
        Dim Fill_Volume_Total As Double
        Dim Total_TC_Balance As Double
        Dim j As Integer

        Dim Test_Error_1 As Double
        Dim Test_Error_2 As Double
        Dim Best_Case_Error As Double
        Dim Best_Case_X As Double
        Dim Best_Case_Y As Double
        Dim Best_Case_Z As Double

        Dim Best_Case_CUT As Double
        Dim Best_Case_FILL As Double

        Dim A_Constant As Double

        Dim Test_Error_1_Aspect As Double


        Dim Loop_Test As Integer

        Dim Balance_Status As String

        Dim local_surfaces As Autodesk.AECC.Interop.Land.AeccSurfaces = g_oDocument.Surfaces
        Dim local_design_surface As Autodesk.AECC.Interop.Land.AeccSurface = local_surfaces.Item(Design_Surface.Text)

        Dim Height_Via_Grade As Double


        Dim Low As Double
        Dim High As Double
        Dim Aspect_Ratio_Check As Integer = 0

        Dim Best_Case_Zed As Double


        Aspect_Ratio_Check = 2

        ' This large starting value makes the first trial that passes the ratio test become the
        ' best case.
        Best_Case_Error = 10000000

        Natural_Surface.Text = Natural_Surface.Text

        ' The unshifted plane does not set the error to beat, since its own ratio is never
        ' tested. Only trials that pass the ratio test below do.
        Volume_For_Balance_Added_Grade(Design_Surface.Text, Design_Surface.Text, "A", 0, 1)
        Best_Case_Zed = 0


        Dim Design_Cut_Fill_Check As Boolean = False

        Dim Use_Best_Case_Z As Boolean

        Dim new_z As Double
        ' The scan starts half the ESR range below the unshifted plane.
        Dim running_z As Double = -1 * Global_Settings.ESR / 2

        ' ESR * 100 trials at 0.01 steps cover -ESR/2 to ESR/2 - 0.01. ESR = 2 gives 200 trials,
        ' from -1.00 to 0.99.
        For z = 1 To (Global_Settings.ESR * 100)

            new_z = running_z
            Volume_For_Balance_Added_Grade(Design_Surface.Text, Design_Surface.Text, "A", new_z, 1)

            ' Both totals are non-negative, so this sum is the total earth moved. A trial is kept
            ' only if it moves less than the best so far and also passes the ratio test.
            If Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance) < Best_Case_Error Then
                Dim cut_to_fill_ratio As Double

                ' The ratio divides the smaller total by the larger. Cut 950 and fill 1000 give
                ' 95, which passes. Cut 900 and fill 1000 give exactly 90, which fails because the
                ' test is strict. If either total is 0 the ratio is 0 or NaN, and the trial is
                ' rejected.
                If Math.Abs(aTotal_CUT_Balance) < Math.Abs(aTotal_FILL_Balance) Then
                    cut_to_fill_ratio = Math.Abs(aTotal_CUT_Balance) / Math.Abs(aTotal_FILL_Balance) * 100
                Else
                    cut_to_fill_ratio = Math.Abs(aTotal_FILL_Balance) / Math.Abs(aTotal_CUT_Balance) * 100
                End If
                ' A ratio within 10 of 100 means the smaller total is at least 90% of the larger.
                ' The flag is set afresh for each trial, so every kept trial passes the test.
                Design_Cut_Fill_Check = Math.Abs(cut_to_fill_ratio - 100) < 10

                If Design_Cut_Fill_Check Then
                    Best_Case_Error = Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)
                    Best_Case_Zed = new_z
                    Best_Case_CUT = aTotal_CUT_Balance
                    Best_Case_FILL = aTotal_FILL_Balance
                End If
            End If
            ' The offset grows by repeated addition, so later offsets carry small binary rounding
            ' rather than exact hundredths.
            running_z += 0.01
        Next

        ' Best_Case_Zed stays 0 if no trial passed, so a result of 0 does not by itself show that
        ' a balanced offset was found.
        Balance_Earthworks_Added_Grade = Best_Case_Zed
        ' Append mode adds one report block per run instead of replacing earlier ones.
        FileOpen(1, System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Data_Check.txt"), OpenMode.Append)
        WriteLine(1, vbCrLf)
        WriteLine(1, "BAY NAME: " & Design_Surface.Text & vbCrLf)
        WriteLine(1, "GRADE: " & frm_Grade_Feature_Line.a_Grade.Text & vbCrLf)
        WriteLine(1, "HINGE ELEVATION: " & frm_Grade_Feature_Line.Hinge_Point_Z.Text & vbCrLf)


        WriteLine(1, "BEST VOLUME: " & Best_Case_Error & vbCrLf)
        WriteLine(1, "BEST Z: " & Best_Case_Zed & vbCrLf)
        WriteLine(1, "BEST CUT: " & Best_Case_CUT & vbCrLf)
        WriteLine(1, "BEST FILL: " & Best_Case_FILL & vbCrLf)

        FileClose(1)


    End Function

    ''' <summary>
    ''' Runs the whole best-fit sequence for a bay on the grade and bay forms, in a fixed order.
    ''' First it grades the feature line. Then it builds the volume grid. Then it sets the grade and
    ''' saves it. Finally it recalculates volumes and refits the elevation.
    ''' </summary>
    Public Sub Best_Fit_Bay_2012()
        ' Grades the bay's feature line from the hinge point, the grade anchor coordinates, the
        ' grade and the hinge elevation currently shown on the grade form.
        frm_Grade_Feature_Line.Grade_Bay(frm_Grade_Feature_Line.Feature_Line.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex, frm_Grade_Feature_Line.GA_X.Text, frm_Grade_Feature_Line.GA_Y.Text, frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, frm_Grade_Feature_Line.a_Grade.Text, frm_Grade_Feature_Line.Hinge_Point_Z.Text, frm_Grade_Feature_Line.Design_Surface.Text)

        frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
        ' The design surface list on the bay form is emptied and given only this surface, so the
        ' grid calculation below uses the selected design surface.
        frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
        frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text

        frm_Create_Edit_Bay.Volume_Center = True

        ' Builds the calculation grid with GS spacing in both directions, between the design and
        ' natural surfaces named on the grade form.
        frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, frm_Grade_Feature_Line.Design_Surface.Text, "1", frm_Grade_Feature_Line.Natural_Surface.Text)
        frm_Grade_Feature_Line.Save_Grade_Form()
        ' The grade comes from the parcel conversion's grade column when that option is on.
        ' Otherwise it is computed from the bay.
        If frm_Convert_Parcel_To_Bay.Use_Grade_Col Then
            frm_Grade_Feature_Line.a_Grade.Text = frm_Convert_Parcel_To_Bay.Current_Grade
        Else
            frm_Grade_Feature_Line.a_Grade.Text = frm_Create_Edit_Bay.Calculate_Bay_Grade()
        End If

        ' The grade form is saved after the new grade is written, and again after the volumes are
        ' calculated. Best_Fit_Elevation_Again then runs on the saved values.
        frm_Grade_Feature_Line.Save_Grade_Form()
        frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text)

        '---- Reset the data on the form with the right volumes ----
        frm_Grade_Feature_Line.Save_Grade_Form
        frm_Grade_Feature_Line.Best_Fit_Elevation_Again()

    End Sub
    Private Sub Create_Edit_Bay_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub


    ''' <summary>
    ''' Returns the natural fall along the longest segment of the feature line named aBayName, as a
    ''' percentage rounded to two decimals. It also records that length and the feature line on the
    ''' grade form. It returns 0 when the land application object cannot be obtained.
    ''' </summary>
    Public Function Get_Best_Grade(ByVal aBayName As String) As Double

        Dim oDwg As Object

        Dim oAecApp As Object
        Dim oVar As Object
        Dim oConnection As Object
        Dim oRecordset As Object
        Dim thePoint(2) As Double
        Dim thePoint2(2) As Double
        Dim z As Double
        Dim Max_Fall As Double
        Dim Min_Fall As Double
        Dim Longest_Distance As Double
        Dim oAcadApp As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
        ' Gets the land application through AutoCAD's COM interface; its active document provides
        ' the sites and surfaces used below.
        oAecApp = oAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3") 'Create a connection to Land Development Desktop
        If (oAecApp Is Nothing) Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3.")
        Else
            oDwg = oAecApp.ActiveDocument
            oConnection = oDwg.Database
            Dim xpointPB, ypointPB As Double
            Dim cur_point_on_polyline As Double
            Dim maxfall As Double = -9999
            Dim minfall As Double = 9999
            Dim point1(1) As Object
            Dim point2(1) As Object
            Dim d As Double
            Dim longestdist As Double = 100000
            Dim Best_Case_Zed As Double
            Dim f As Integer
            Dim xpointGA, ypointGA As Double
            Dim zpoint_ga, zpoint_fl As Double
            Dim i As Integer
            Dim eBuffer As Boolean
            Dim myFeature As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
            Dim pointsFL
            Dim myFeatures
            Dim row, column As Double
            Dim X, Y, X2, Y2, Max_Distance As Double

            Dim Design_Longest2 As Single

            Dim Surface_Design_Low, Surface_Design_High As Double

            Dim Zed_Max As Double

            Dim local_surfaces As Autodesk.AECC.Interop.Land.AeccSurfaces = oDwg.Surfaces

            Dim Height_Via_Grade As Double
            Dim local_Natural_surface As Autodesk.AECC.Interop.Land.AeccSurface = local_surfaces.Item(frm_Grade_Feature_Line.Natural_Surface.Text)
            Dim Sync_Total As Double


            Dim Feature_Line_Name As String
            Dim Sync_Point_X As Double
            Dim Sync_Point_Y As Double

            Dim Sync_Pnt_X As Double
            Dim Sync_Pnt_Y As Double


            Dim Longest_Distance_No_Z As Double
            Dim Max_Drop As Double
            Dim Min_Elevation As Double
            Dim Max_Elevation As Double
            Dim SiteObj As Autodesk.AECC.Interop.Land.AeccSite

            Dim found_inside_site As Boolean
            Dim site_count As Integer = 0
            Dim found_inside_site_fl As Boolean = False

            Dim SitesObj As Autodesk.AECC.Interop.Land.AeccSites = oDwg.Sites
            '------NOTE: FOR LOOP FOR SITE START---- & FEATURELINES FOR GRADE BAY-------------
            For site_count = 0 To SitesObj.Count - 1


                SiteObj = SitesObj.Item(site_count)
                '------NOTE: FOR LOOP FOR FEATURELINES START---- & FEATURELINES FOR GRADE BAY-------------
                Dim fl_count As Integer = 0
                If found_inside_site_fl = False Then
                    ' Any exception while reading a site's feature lines is swallowed, and the
                    ' search moves on to the next site.
                    Try
                        If SiteObj.FeatureLines.Count = 0 Then
                        Else
                            For fl_count = 0 To SiteObj.FeatureLines.Count - 1


                                If SiteObj.FeatureLines.Item(fl_count).Name = aBayName Then

                                    frm_Grade_Feature_Line.oFeature = SiteObj.FeatureLines.Item(fl_count)
                                    myFeature = SiteObj.FeatureLines.Item(fl_count)
                                    pointsFL = myFeature.GetPoints(Autodesk.AECC.Interop.Land.AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
                                    found_inside_site_fl = True
                                End If

                            Next
                        End If
                    Catch ex As Exception


                    End Try
                End If

            Next


            Dim To_TC_Elevation As Double
            Dim To_SC_Elevation As Double
            Dim Total_TC As Double
            ' GetPoints returns a flat array of x, y, z triples, so vertex n starts at index 3n.
            ' Row runs over the PointsCount - 1 segments, pairing vertex row with vertex row + 1.
            For row = 0 To myFeature.PointsCount - 2

                column = row * 3
                X = pointsFL(column)
                Y = pointsFL(column + 1.0)
                point1(0) = X
                point1(1) = Y
                X2 = pointsFL(column + 3.0)
                Y2 = pointsFL(column + 4.0)
                point2(0) = X2
                point2(1) = Y2


                'Find the longest distance between two points on the feature line.
                Max_Distance = frm_Create_Edit_Bay.Distance(point1, point2)
                ' longestdist keeps the shortest segment length; the grade below uses only the
                ' longest.
                If Max_Distance < longestdist Then
                    longestdist = Max_Distance
                End If

                ' Longest_Distance starts at 0, so the first segment always sets it. A later
                ' segment replaces it only if it is strictly longer.
                If Max_Distance > Longest_Distance Then
                    Longest_Distance = Max_Distance
                    Zed_Max = local_Natural_surface.FindElevationAtXY(X, Y)
                    zpoint_fl = local_Natural_surface.FindElevationAtXY(X2, Y2)


                    ' Both branches read the segment's first vertex into Max_Elevation and its
                    ' second into Min_Elevation. Only Min_Fall differs: it holds the index of the
                    ' higher end.
                    If Zed_Max > zpoint_fl Then
                        Dim X_Max, Y_Max As Double
                        X_Max = pointsFL(column)
                        Y_Max = pointsFL(column + 1)

                        Max_Elevation = local_Natural_surface.FindElevationAtXY(X_Max, Y_Max)


                        Min_Fall = row
                        xpointGA = pointsFL(column + 3)
                        ypointGA = pointsFL(column + 4)
                        Min_Elevation = local_Natural_surface.FindElevationAtXY(xpointGA, ypointGA)

                    Else


                        Dim X_Min, Y_Min As Double
                        X_Min = pointsFL(column + 3)
                        Y_Min = pointsFL(column + 4)

                        Min_Elevation = local_Natural_surface.FindElevationAtXY(X_Min, Y_Min)

                        Min_Fall = row + 1


                        xpointGA = pointsFL(column)
                        ypointGA = pointsFL(column + 1)
                        Max_Elevation = local_Natural_surface.FindElevationAtXY(xpointGA, ypointGA)

                    End If
                End If

            Next
            ' The absolute value makes the drop the same whichever end is higher.
            Max_Drop = Math.Abs(Max_Elevation - Min_Elevation)
            Dim test_this As Double = Max_Drop / Longest_Distance

            frm_Grade_Feature_Line.aLongestDistance = Longest_Distance


            ' A drop of 1.0 over a 50-unit segment gives 0.02, which formats as 2.00 and is
            ' returned as 2.
            Get_Best_Grade = FormatNumber((test_this) * 100, "2")
        End If

        Return Get_Best_Grade
    End Function


    Private Sub Frame4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame4.Enter

    End Sub
End Class
