' Converts the parcels of a land site into graded bays in two stages. Load_Site measures each
' parcel and fills Parcel_List with one row per parcel. Parcel_To_Bay reads those rows back by
' fixed sub-item position to create, grade and label each bay, and Find_Index and Button5_Click
' rely on the same column order. Both stages rebuild the parcel outline as a flat x,y,z array,
' pick the offset direction from the sign of polyArea and turn the offset polyline into a feature
' line. Grading runs through shared forms whose text boxes are set and saved between steps, so the
' order of those writes matters.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land

Partial Public Class Convert_Parcel_To_Bay
    Inherits System.Windows.Forms.Form

    Public Use_Grade_Col As Boolean
    Public Current_Grade As Double
    ''' <summary>
    ''' Holds the flat x,y,z vertex array of the current bay's feature line while Parcel_To_Bay
    ''' builds the hinge chainage list; being Object, it is indexed late-bound.
    ''' </summary>
    Private tempV As Object

    ''' <summary>
    ''' Fetches the active document afresh on every use, so each model-space call targets whichever
    ''' drawing is current at that moment.
    ''' </summary>
    Private ReadOnly Property ThisDrawing As AcadDocument
        Get
            Return Application.DocumentManager.MdiActiveDocument.GetAcadDocument
        End Get
    End Property

    Private Sub CommandButton4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the conversion for the site chosen in Site_List. A non-numeric Offset_Distance makes
    ''' CDbl throw before any parcel is touched; that and any other exception are swallowed here,
    ''' and the events window is shown either way.
    ''' </summary>
    Private Sub CommandButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton5.Click

        ' Resets the counter that the timer handlers show in the title bar.
        aTime = 0
        Try
            ' The count logged is the number of rows in Parcel_List, which is fewer than the
            ' site's parcels when rows have been removed.
            frm_Grade_Feature_Line.Add_Event("Converting Parcels to Bays (" & Parcel_List.Items.Count & ")...")
            Dim X As String = Parcel_To_Bay(Site_List.Text, Bay_Name_Prefix.Text, CDbl(Offset_Distance.Text))
            frm_Grade_Feature_Line.Add_Event("Parcels to Bays conversion completed...")
        Catch ex As Exception

        End Try
        Application.ShowModelessDialog(frm_Events)
    End Sub

    Private Sub UserForm_Activate()

    End Sub


    ''' <summary>
    ''' Builds one bay per parcel that still has a row in Parcel_List, driving each through repeated
    ''' grading, volume and grid passes and then writing labels and arrows. If the target site
    ''' already holds bay data nothing is built and the user is offered Delete_Bays instead. No
    ''' return value is assigned, so callers receive Nothing.
    ''' </summary>
    Function Parcel_To_Bay(ByRef aSite_Name As String, ByRef aBay_Name_Prefix As String, ByRef aOffset As Double)
        Dim sort_array() As Double
        'Create an AeccApplication Object
        Dim AC As AcadApplication
        AC = ThisDrawing.Application
        Dim NewObj As Object
        Dim acadDoc As Object
        Dim acadDB As Object
        Dim aeccSites As AeccSites
        Dim aeccSite As AeccSite
        Dim Alignment_LoopPLine As AcadPolyline
        Dim aeccParcels As AeccParcels
        Dim aeccParcel As AeccParcel
        Dim dbLwpline As AcadPolyline
        Dim PArea As Double
        Dim plLink As AeccLandFeatureLine
        Dim pLines As AeccLandFeatureLines
        Dim DHP As Object
        Dim aeccPointGroup As AeccPointGroup
        Dim cups As Double
        Dim CF_Elev_Found As Boolean
        ' Every later call reaches sites, surfaces and point groups through this land application
        ' object, so the function stops at once if it cannot be obtained.
        NewObj = AC.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        Dim aFound As Boolean

        'Check to make sure the Acad Application was created successfully
        If NewObj Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3.")
            Exit Function
        End If

        'Get the Autocad ActiveDocument
        acadDoc = NewObj.ActiveDocument

        acadDB = acadDoc.Database
        ''Let get a collection of all the sites in the drawing.
        aeccSites = acadDoc.Sites

        aeccSite = acadDoc.Sites.Item(aSite_Name)
        ''Let get a collection of the parcels in the site.
        aeccParcels = aeccSite.Parcels
        Dim aITEM_Number As Integer, aParcel_Count As Integer

        Dim Line_Length As Double

        Dim max_Y, min_Y As Double

        max_Y = -9999
        min_Y = 9999


        Dim surface As AeccSurface
        Dim aSurfaces As AeccSurfaces
        aSurfaces = acadDoc.Surfaces
        Dim girth(1), gpts(1)
        Dim BayArrow_Style, BayLabel_Style As Integer

        Dim doQ, No_Labels As Boolean

        Dim Collect_Grades As Boolean
        doQ = False
        No_Labels = False

        Collect_Grades = False
        aFound = False
        ' Loads Global_Settings, which supplies the arrow and label style names matched below and
        ' the grid size GS used in the first grid calculation.
        Open_Global_Settings()
        Dim iCount As Integer

        iCount = 0
        Dim TempGen As String
        TempGen = Open_Settings_File()

        ' Adds a companion site named after the chosen site plus "_SL"; each bay feature line
        ' created below goes into it rather than into the parcel site.
        aeccSites.Add(aSite_Name & "_SL")
        Dim Canproceed As Boolean
        Canproceed = True
        'Find Features
        For j = 0 To aSurfaces.Count - 1
            Try
                If aSurfaces.Item(j).Name = aBay_Name_Prefix & " (0)" Then
                    Canproceed = False
                End If
            Catch ex As Exception

            End Try
        Next
        ' Feature lines already present in the site selected in Site_List also block the run.
        If aeccSites.Item(Site_List.Text).FeatureLines.Count > 0 Then Canproceed = False

        surface = aSurfaces(Base_Surface.Text)
        ' Scans style table entries 0 to 122 for the arrow style named in the global settings; a
        ' later match overwrites an earlier one, and with no match the index stays 0.
        For i = 0.0 To 122.0
            If Global_Settings.BA_Arrow = LForm_Bay_Arrow_Styles(i).Bay_Arrow_Name Then _
                BayArrow_Style = CInt(i)
        Next


        ' Same lookup for the label style; BayLabel_Style is later passed to Label_Bay_PG.
        For i = 0 To 122
            If Global_Settings.BL_Style = LForm_Label_Styles(i).LS_Name Then _
                BayLabel_Style = i
        Next
        If Not Canproceed Then
            TempGen = MsgBox("Site Leveller data detected in Site. This data will need to be deleted before proceeding. Delete data Site Leveller data in Site?", vbYesNo)
            ' The answer was stored in the string TempGen, so it is converted back with CDbl
            ' before comparing with vbYes. Answering Yes only opens Delete_Bays; no bays are built
            ' in this run either way.
            If CDbl(TempGen) = vbYes Then
                If frm_Delete_Bays.IsDisposed Then frm_Delete_Bays = New Delete_Bays
                frm_Delete_Bays.Init()
                Application.ShowModelessDialog(frm_Delete_Bays)
            End If

        Else
            ' The shared Outputs form is recreated only when disposed, and its label and arrow
            ' lists are cleared so this run's results are not mixed with earlier ones.
            If frm_Outputs.IsDisposed Then frm_Outputs = New Outputs
            Try

            Catch
                MsgBox("Problem loading Outputs.")
            End Try
            frm_Outputs.Label_Output.Items.Clear()
            frm_Outputs.BA_List.Items.Clear()
            ' Upper bound for the parcel loop: a site with 5 parcels gives 0 to 4.
            aParcel_Count = aeccSite.Parcels.Count - 1


            ' Volume_Center stays True through the grading passes and is turned off just before
            ' each bay's final Grade_Bay2 call.
            frm_Create_Edit_Bay.Volume_Center = True


            Dim PG_Code As Integer, PC As Double
            ' iCount starts at 1 and grows only for parcels found in Parcel_List, so it counts
            ' processed rows rather than site parcels.
            iCount = 1
            For aITEM_Number = 0 To aParcel_Count Step 1
                ' A fresh Grade_Feature_Line form per parcel keeps field values of one bay out of
                ' the next; the variable is shared, so the closing log message in
                ' CommandButton5_Click goes to the last bay's form.
                frm_Grade_Feature_Line = New Grade_Feature_Line
                ' With 4 rows listed the bar reads 25, 50, 75 and 100; after the fourth bay iCount
                ' is 5 and the guard stops further updates, so the value never passes 100.
                If iCount <= Parcel_List.Items.Count Then ProgressBar1.Value = (iCount / Parcel_List.Items.Count) * 100

                Try
                    TextBox2.Text = TextBox2.Text & vbCrLf & vbCrLf & "BAY " & CStr(aITEM_Number) & vbCrLf

                    'Let create a polyline boundary based on the parcel list of points, so we can analyse direction
                    'and offset the polyline in the direcion of opposite to the parcel.
                    aeccParcel = aeccSite.Parcels.Item(aITEM_Number)
                    ' Matches the parcel by its original name against column 12 of Parcel_List; n
                    ' is the row whose settings drive this bay.
                    Dim n = Find_Index(aeccParcel.Name)
                    ' 999 means the parcel has no row, for example after Button4 removed it, and
                    ' the parcel is skipped.
                    If n = 999 Then
                    Else

                        iCount += 1

                        Try

                            ' Upper index for three values per loop segment: a loop of 4 segments
                            ' gives 11, and the ReDim below adds 3 more slots (upper bound 14, 15
                            ' values) for the closing end point.
                            Line_Length = (aeccParcel.ParcelLoops.Item(0).Count * 3) - 1

                            ReDim sort_array(Line_Length + 3)
                            'Increment pts array by count by 3 for x,y,z and 3 for first point.
                            'This should make a line made up of the x,y,z coordinates of all the points in a parcel.
                            PC = aeccParcel.ParcelLoops.Item(0).Count * 2 - 1
                            ' PG_Code is the write position in sort_array and advances by 3 per
                            ' vertex.
                            PG_Code = 0

                        Catch

                        End Try
                        Try
                            ' Puts the first segment's start X in the title bar; an error here is
                            ' ignored and the title is replaced once the bay is named.
                            Text = aeccParcel.ParcelLoops(0).Item(0).StartX
                        Catch

                        End Try
                        Try

                            ' Writes each segment's start point with Z forced to 0, so polyArea
                            ' and the polyline work on the plan outline only.
                            For Msp = 0 To aeccParcel.ParcelLoops.Item(0).Count - 1
                                sort_array(PG_Code) = aeccParcel.ParcelLoops.Item(0).Item(Msp).StartX
                                sort_array(PG_Code + 1) = aeccParcel.ParcelLoops.Item(0).Item(Msp).StartY
                                sort_array(PG_Code + 2) = 0
                                PG_Code = PG_Code + 3
                            Next
                        Catch

                        End Try

                        ' Appends the last segment's end point; when it repeats the first vertex,
                        ' its closing cross term in polyArea is zero.
                        sort_array(PG_Code) = aeccParcel.ParcelLoops.Item(0).Item(aeccParcel.ParcelLoops.Item(0).Count - 1).EndX
                        sort_array(PG_Code + 1) = aeccParcel.ParcelLoops.Item(0).Item(aeccParcel.ParcelLoops.Item(0).Count - 1).EndY
                        sort_array(PG_Code + 2) = 0
                        'in order to tell direction of polyline I must call the polyarea concept and check the sign.
                        'if the sign is negative it means this parcel is designed in a clockwise direction, if it is
                        'positive, the parcel is designed in counter clock wise direction. If polyarea returns a negative sign
                        'for the parcel, I must give make my offset distance a negative. Otherwise it will generate a string of
                        'parcel polylines, with the original parcel located inside the string.
                        PArea = polyArea(sort_array)

                        Try
                            'Create a polyline object, but delete it before the end.
                            dbLwpline = ThisDrawing.ModelSpace.AddPolyline(sort_array)
                            If PArea < 0 Then
                                dbLwpline.Offset(-aOffset)
                            Else
                                dbLwpline.Offset(aOffset)
                            End If

                            ' The offset copy is taken as the newest entity in model space rather
                            ' than from Offset's return value, so nothing may be added to model
                            ' space between the two calls.
                            Alignment_LoopPLine = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
                            ' Only the offset copy is needed from here on; it is deleted at the
                            ' end of the bay after grading.
                            dbLwpline.Delete()
                            'Lets create a link object
                            Try

                                ' A failure creating the feature line is ignored here; the bay
                                ' then fails when plLink is used below and the per-parcel handler
                                ' reports it.
                                pLines = acadDoc.Sites.Item(aSite_Name & "_SL").FeatureLines

                                plLink = pLines.AddFromPolyline(Alignment_LoopPLine.ObjectID, "Standard")

                            Catch

                            End Try

                            DHP = plLink.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)

                        Catch

                        End Try

                        ' Column 0 of the matched row supplies the bay name, which differs from
                        ' the parcel name when Use_PN was unchecked at load time.
                        plLink.Name = Parcel_List.Items.Item(n).Text
                        Text = "Creating Bay: " & plLink.Name

                        Try
                            Dim HP As Integer

                            ' The bay name DUp is written into five grading-form fields before the
                            ' first save.
                            Dim DUp = plLink.Name
                            frm_Grade_Feature_Line.Design_Surface.Text = DUp
                            frm_Grade_Feature_Line.Change_Bay.Text = DUp
                            frm_Grade_Feature_Line.Temp3.Text = DUp
                            frm_Grade_Feature_Line.Feature_Line.Text = DUp
                            frm_Grade_Feature_Line.FL_Display.Text = DUp
                            HP = CDbl(Parcel_List.Items.Item(n).SubItems.Item(16).Text) + 1

                            frm_Grade_Feature_Line.Temp3.Text = ""
                            frm_Grade_Feature_Line.FL.Checked = True
                            frm_Grade_Feature_Line.Find_Hinge.Text = CStr(0) '''This is a hidden text box
                            frm_Grade_Feature_Line.Design_Surface.Text = DUp

                            ' tempV holds three values per vertex; the segment distances below use
                            ' only X and Y.
                            tempV = plLink.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)

                            Dim TP As Double
                            TP = plLink.PointsCount
                            frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Clear()

                            Dim Hinge_D As Double, a As Integer, k As Integer
                            Hinge_D = 0
                            k = 0
                            ' The chainage list starts at 0.000 so that list position i is the
                            ' running distance to vertex i, which lets column 13's vertex index
                            ' select it directly.
                            frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Add("0.000")
                            frm_Grade_Feature_Line.Hinge_Point_Ch.Text = "0.000"
                            For a = 0 To TP - 1
                                ' Adds the plan length of the segment from vertex a to a+1. For
                                ' vertices (0,0), (3,4) and (3,10) the entries become 0.000, 5.000
                                ' and 11.000.
                                Hinge_D = Hinge_D + Math.Sqrt(Math.Abs(((tempV(k + 3) - tempV(k)) * (tempV(k + 3) - tempV(k)))) + Math.Abs((((tempV(k + 4) - tempV(k + 1)) * (tempV(k + 4) - tempV(k + 1))))))
                                k = k + 3
                                frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Add(FormatNumber(Hinge_D, 3))
                            Next

                            ' Column 10 is "Y" or "Q" as written by Load_Site, so labels stay on
                            ' for both; any other value turns them off.
                            If (Parcel_List.Items.Item(n).SubItems.Item(10).Text = "Y") Or (Parcel_List.Items.Item(n).SubItems.Item(10).Text = "Q") Then
                                frm_Grade_Feature_Line.No_Labels.Checked = False
                            Else
                                frm_Grade_Feature_Line.No_Labels.Checked = True
                            End If


                            ' Persists the grading form's fields as set so far; the same call
                            ' recurs after each group of changes below.
                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()

                            frm_Grade_Feature_Line.FL_Display.Text = DUp

                            ' Selects the chainage of the hinge vertex: column 13 holds its index,
                            ' so index 2 in the example above picks 11.000, which is then copied
                            ' to Temp2.
                            frm_Grade_Feature_Line.Hinge_Point_Ch.Text = frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Item(CDbl(Parcel_List.Items.Item(n).SubItems.Item(13).Text))

                            'Part of change
                            frm_Grade_Feature_Line.Temp2.Text = frm_Grade_Feature_Line.Hinge_Point_Ch.Text
                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()
                            'End part of change

                            Dim GAXX As Double, GAYY As Double

                            ' Passes the bearing (column 2) and the hinge coordinates (columns 17
                            ' and 18); GAXX and GAYY, which are set nowhere else, are then written
                            ' to GA_X and GA_Y.
                            frm_Grade_Feature_Line.Find_Bearing_Coords(CDbl(Parcel_List.Items.Item(n).SubItems.Item(2).Text), CDbl(Parcel_List.Items.Item(n).SubItems.Item(17).Text), CDbl(Parcel_List.Items.Item(n).SubItems.Item(18).Text), GAXX, GAYY)
                            frm_Grade_Feature_Line.GA_X.Text = CStr(GAXX)
                            frm_Grade_Feature_Line.GA_Y.Text = CStr(GAYY)

                            Dim HPXX As Double, HPYY As Double
                            HPXX = GAXX
                            HPYY = GAYY
                            ' Columns 17 and 18 are the higher end of the parcel's longest side
                            ' found in Load_Site, and column 2 is the bearing from that end to the
                            ' lower end.
                            frm_Grade_Feature_Line.HingePX.Text = CDbl(Parcel_List.Items.Item(n).SubItems.Item(17).Text)
                            frm_Grade_Feature_Line.HingePY.Text = CDbl(Parcel_List.Items.Item(n).SubItems.Item(18).Text)
                            frm_Grade_Feature_Line.Bearing.Text = CDbl(Parcel_List.Items.Item(n).SubItems.Item(2).Text)

                            ' PC, earlier a scratch count, now holds the hinge vertex index from
                            ' column 13 and is also kept in Temp4.
                            PC = CDbl(Parcel_List.Items.Item(n).SubItems.Item(13).Text)
                            frm_Grade_Feature_Line.Temp4.Text = CStr(PC)
                            frm_Grade_Feature_Line.Feature_Line.Text = DUp
                            frm_Create_Edit_Bay.Design_Surface.Text = DUp
                            frm_Create_Edit_Bay.Natural_Surface.Text = Base_Surface.Text

                            ' Selecting the hinge by index makes Hinge_Point_Ch.Text the matching
                            ' chainage again.
                            frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex = PC
                            frm_Grade_Feature_Line.Hinge_Point_Z.Text = CStr(0)
                            frm_Grade_Feature_Line.Natural_Surface.Text = Base_Surface.Text

                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()

                            ''Modification for multuple treatment
                            DHP = plLink.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)

                            frm_Grade_Feature_Line.oFeature = plLink

                            ' HpGet is the X position of the hinge vertex in the flat x,y,z array:
                            ' vertex 2 gives 6, with its Y at 7. The PC = 0 branch yields the same
                            ' 0 that PC * 3 would.
                            Dim HpGet
                            Dim SHPZ As Double
                            If PC = 0 Then
                                HpGet = 0
                            Else
                                HpGet = PC * 3

                            End If
                            ' The hinge elevation is read from the base surface at that vertex and
                            ' rounded to three decimals through FormatNumber's text result.
                            SHPZ = surface.FindElevationAtXY(DHP(HpGet), DHP(HpGet + 1))
                            SHPZ = FormatNumber(SHPZ, 3)

                            ''End Modification for multuple treatment

                            frm_Grade_Feature_Line.Hinge_Pont_Z.Text = CStr(SHPZ)
                            frm_Grade_Feature_Line.Hinge_Point_Z.Text = CStr(SHPZ)

                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()
                            ' A Grade_Angle left as "Not Set" or empty is marked "Set" before
                            ' grading.
                            If (frm_Grade_Feature_Line.Grade_Angle.Text = "Not Set") Or (frm_Grade_Feature_Line.Grade_Angle.Text = "") Then
                                frm_Grade_Feature_Line.Grade_Angle.Text = "Set"
                            End If

                            frm_Grade_Feature_Line.Find_Hinge.Text = CStr(0)
                            frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex = PC
                            Dim hIngeE As String
                            hIngeE = frm_Grade_Feature_Line.Hinge_Point_Ch.Text


                            frm_Grade_Feature_Line.FL.Checked = True
                            frm_Grade_Feature_Line.Natural_Surface.Text = Base_Surface.Text
                            frm_Grade_Feature_Line.Design_Surface.Text = DUp
                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()

                            ''Put it back together
                            frm_Grade_Feature_Line.Temp4.Text = CStr(PC)
                            frm_Grade_Feature_Line.Hinge_Point_Z.Text = CStr(SHPZ)

                            ' With UseAG checked the nearest alternate grade from column 4 is
                            ' used; otherwise the measured grade in column 3.
                            If UseAG.CheckState = CheckState.Checked Then
                                frm_Grade_Feature_Line.a_Grade.Text = CStr(CDbl(Parcel_List.Items.Item(n).SubItems.Item(4).Text))
                            Else
                                frm_Grade_Feature_Line.a_Grade.Text = CStr(CDbl(Parcel_List.Items.Item(n).SubItems.Item(3).Text))
                            End If

                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()
                            ' With point groups enabled, the chosen group is stored on the Outputs
                            ' form before grading; the same steps are repeated after grading for
                            ' labelling.
                            If aUSEPG.CheckState = CheckState.Checked Then

                                Dim aPointGroupTemp As AeccPointGroups
                                aPointGroupTemp = acadDoc.PointGroups

                                aeccPointGroup = aPointGroupTemp.Item(LPointGroup.Text)
                                frm_Outputs.Point_Group_List.Text = LPointGroup.Text
                                frm_Outputs.UsePG.CheckState = CheckState.Checked
                                frm_Outputs.Save_Outputs_Form()

                            End If

                            ' UseBB only ever turns the best-bearing option on; when unchecked the
                            ' option is left untouched.
                            If UseBB.Checked Then
                                frm_Grade_Feature_Line.ChkUseBestBearing.Checked = True
                            End If

                            frm_Create_Edit_Bay.Volume_Center = True
                            ' First grading pass with the column grade, the hinge chainage index,
                            ' the bearing point and the surface hinge elevation; the point count
                            ' passed is one more than the feature line's.
                            TempGen = frm_Grade_Feature_Line.Grade_Bay2(plLink, (frm_Grade_Feature_Line.Feature_Line.Text), (frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), CDbl(frm_Grade_Feature_Line.GA_X.Text), CDbl(frm_Grade_Feature_Line.GA_Y.Text), CInt(plLink.PointsCount + 1), CDbl(frm_Grade_Feature_Line.a_Grade.Text), SHPZ, DUp)
                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()
                            ' Computes volumes of the graded bay against the base surface.
                            TempGen = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Feature_Line.Text, (Base_Surface.Text))


                            ' A best grade is derived from the alignment with the same inputs,
                            ' then a calculation grid of GS by GS is built for the bay.
                            TempGen = frm_Grade_Feature_Line.BestGradeFromAlignment(plLink, (frm_Grade_Feature_Line.Feature_Line.Text), (frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), CDbl(frm_Grade_Feature_Line.GA_X.Text), CDbl(frm_Grade_Feature_Line.GA_Y.Text), plLink.PointsCount + 1, CDbl(frm_Grade_Feature_Line.a_Grade.Text), SHPZ, DUp)
                            TempGen = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, DUp, CShort("1"), Base_Surface.Text)
                            ' After this save the grade is replaced by SetAlternateGrade applied
                            ' to the BestFit value, so the following passes use that grade instead
                            ' of the column grade.
                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()
                            ''''Change the Grade angle
                            frm_Grade_Feature_Line.a_Grade.Text = CStr(frm_Grade_Feature_Line.SetAlternateGrade(CDbl(frm_Grade_Feature_Line.BestFit.Text)))

                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()

                            ' Regrades with the replaced grade, then rebuilds the grid at the
                            ' calculation-grid sizes CG_X and CG_Y rather than GS.
                            TempGen = frm_Grade_Feature_Line.Grade_Bay2(plLink, (frm_Grade_Feature_Line.Feature_Line.Text), (frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), CDbl(frm_Grade_Feature_Line.GA_X.Text), CDbl(frm_Grade_Feature_Line.GA_Y.Text), CInt(plLink.PointsCount + 1), CDbl(frm_Grade_Feature_Line.a_Grade.Text), SHPZ, DUp)
                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()

                            TempGen = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Calc_Settings.CG_X, Calc_Settings.CG_Y, DUp, CShort("1"), Base_Surface.Text)

                            ' cups is the elevation shift later added to the hinge; it stays 0
                            ' when best fit is off for this row or the search throws.
                            cups = 0
                            Try
                                ' Column 11 is "Y" unless QC was checked when the list was loaded.
                                If Parcel_List.Items.Item(n).SubItems.Item(11).Text = "Y" Then

                                    frm_Create_Edit_Bay.Build_Volume_Surface()

                                    ' The band passed is CF_Ratio minus to plus CF_Buffer. cups
                                    ' and CF_Elev_Found, which nothing else in this loop assigns,
                                    ' are read after the call.
                                    frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", -0.5, 10, 0.1, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, cups, CF_Elev_Found)

                                    ' Each retry starts below the cups value left by the previous
                                    ' call, by 0.1, 0.05 and then 0.01, while the value in fourth
                                    ' place shrinks tenfold (0.1, 0.01, 0.001, 0.0001) and the
                                    ' count rises (10, 20, 100, 200).
                                    If CF_Elev_Found = False Then
                                        cups = cups - 0.1
                                        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", cups, 20, 0.01, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, cups, CF_Elev_Found)
                                    End If
                                    If CF_Elev_Found = False Then
                                        cups = cups - 0.05
                                        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", cups, 100, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, cups, CF_Elev_Found)
                                    End If
                                    If CF_Elev_Found = False Then
                                        cups = cups - 0.01
                                        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", cups, 200, 0.0001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, cups, CF_Elev_Found)
                                    End If


                                    ' Rounds cups to four decimals through FormatNumber's text,
                                    ' for example -0.12346 becomes -0.1235 after the implicit
                                    ' conversion back.
                                    cups = FormatNumber(cups, 4)

                                    ' The temporary _Volume surface built for the search is
                                    ' removed once the search is done.
                                    frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
                                End If
                            Catch

                            End Try
                            TempGen = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Feature_Line.Text, (Base_Surface.Text))
                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()

                            '''Modification to resave the hinge elevation.
                            frm_Grade_Feature_Line.Hinge_Point_Z.Text = CStr(CDbl(frm_Grade_Feature_Line.Hinge_Point_Z.Text) + cups)

                            ' Saves the hinge elevation shifted by cups just above: 101.250 with
                            ' cups -0.1234 becomes 101.1266.
                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()
                            frm_Create_Edit_Bay.Volume_Center = False
                            ' plLink is re-read from oFeature, where it was stored earlier, so the
                            ' final pass uses whatever object the grading form now holds.
                            plLink = frm_Grade_Feature_Line.oFeature
                            ' Final grading uses the saved, shifted hinge elevation text; the
                            ' grid, volume surface and volume output for this bay follow, and the
                            ' temporary volume surface is removed.
                            TempGen = frm_Grade_Feature_Line.Grade_Bay2(plLink, DUp, (frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), CDbl(frm_Grade_Feature_Line.GA_X.Text), CDbl(frm_Grade_Feature_Line.GA_Y.Text), CInt(plLink.PointsCount + 1), CDbl(frm_Grade_Feature_Line.a_Grade.Text), frm_Grade_Feature_Line.Hinge_Point_Z.Text, DUp)
                            TempGen = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Calc_Settings.CG_X, Calc_Settings.CG_Y, DUp, CShort("1"), Base_Surface.Text)
                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()
                            frm_Create_Edit_Bay.Build_Volume_Surface()

                            TempGen = frm_Create_Edit_Bay.Volume_Output(CShort("1"), DUp, "A")
                            frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
                            TempGen = frm_Grade_Feature_Line.Save_Grade_Form()

                            ' Stores the bay's settings after all passes and resets the grading
                            ' form's progress bar.
                            frm_Grade_Feature_Line.Save_Current_Bay_Information()
                            frm_Grade_Feature_Line.ProgressBar1.Value = 0

                            Try
                                ' Rows marked "Q" get no point-group labels; other rows are
                                ' labelled with the label style found at the start and the chosen
                                ' point group. Errors here do not stop the bay.
                                If aUSEPG.CheckState = CheckState.Checked Then

                                    Dim aPointGroupTemp As AeccPointGroups
                                    aPointGroupTemp = acadDoc.PointGroups

                                    aeccPointGroup = aPointGroupTemp.Item(LPointGroup.Text)
                                    frm_Outputs.Point_Group_List.Text = LPointGroup.Text
                                    frm_Outputs.UsePG.CheckState = CheckState.Checked
                                    frm_Outputs.Save_Outputs_Form()
                                    '''Here we need to set the point group code
                                    If Parcel_List.Items.Item(n).SubItems.Item(10).Text = "Q" Then

                                    Else

                                        frm_Grade_Feature_Line.Label_Bay_PG(BayLabel_Style, aeccPointGroup, False)
                                    End If

                                End If


                            Catch ex As Exception

                            End Try

                            ' Bay arrows are drawn for each processed bay with the arrow style
                            ' index found at the start.
                            frm_Outputs.Generate_Bay_Arrows(frm_Grade_Feature_Line.Feature_Line.Text, BayArrow_Style, False, False)

                            plLink = Nothing

                            ' Removes the offset polyline; the feature line made from it remains
                            ' in the "_SL" site.
                            Alignment_LoopPLine.Delete()
                        Catch ex As Exception

                            ' Errors in grading or output end only this bay and are shown to the
                            ' user; the loop then continues with the next parcel.
                            MsgBox(ex.Message)
                        End Try
                    End If
                Catch ex As Exception

                    MsgBox(ex.Message)
                End Try
            Next
        End If

        ' Restores the title that the per-bay messages replaced, and leaves Volume_Center off
        ' afterwards.
        Text = "Convert Parcels To Bays"

        frm_Create_Edit_Bay.Volume_Center = False

    End Function

    ''' <summary>
    ''' Returns the row whose column 12 equals the parcel name, or 999 when none does; with
    ''' duplicates the last matching row wins because the loop does not stop early.
    ''' </summary>
    Function Find_Index(ByVal aBay_Name As String) As Integer
        Try
            Find_Index = 999
            For i = 0 To Parcel_List.Items.Count - 1
                If aBay_Name = Parcel_List.Items.Item(i).SubItems.Item(12).Text Then Find_Index = i
            Next
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Estimates a grade from the base surface by offsetting the parcel polyline ten times, turning
    ''' each offset into a temporary feature line in the site and averaging the slope ratios of its
    ''' two longest segments. Returns 0 on any error, which Load_Site treats as no estimate.
    ''' </summary>
    Function GetBestGrade(ByRef aSite_Name As String, ByVal plineObj As AcadPolyline, oSurface As AeccSurface, BayLength As Double) As Double

        Dim AC As AcadApplication
        Dim NewObj As Object
        Dim acadDoc As Object
        Dim acadDB As Object
        Dim aeccSites As AeccSites
        Dim aStart_X_Coordinate As Double
        Dim aStart_Y_Coordinate As Double
        Dim aEnd_X_Coordinate As Double
        Dim aEnd_Y_Coordinate As Double

        Dim plLink As AeccLandFeatureLine
        Dim pLines As AeccLandFeatureLines
        Dim Temp_Pline As AcadPolyline


        AC = ThisDrawing.Application
        NewObj = AC.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        'Check to make sure the Acad Application was created successfully
        If NewObj Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3.")
            Exit Function
        End If

        'Get the Autocad ActiveDocument
        acadDoc = NewObj.ActiveDocument

        acadDB = acadDoc.Database
        ''Let get a collection of all the sites in the drawing.
        aeccSites = acadDoc.Sites

        Dim ox As Double, tx As Double
        Dim ptArray(1), ptArray1(1) As Object, oDistance As Double

        Try
            pLines = acadDoc.Sites.Item(aSite_Name).FeatureLines

            Dim BBZ1 As Double
            Dim SumItems As Double
            Dim SumCounts As Double
            Dim LineIterator As Integer
            Dim NoHighPoint, NorthLow, NorthSouth, EastWest, NoLowPoint As Double
            Dim aStartX As Double
            Dim CGVPercent As Double

            BBZ1 = 0
            SumItems = 0
            SumCounts = 0
            aStartX = 0
            ' Ten passes; the offset percentage is 3 on the first, 4 on the second and 5 on all
            ' later ones.
            For LineIterator = 1 To 10
                ' SumCounts and SumItems hold the longest and second-longest segment lengths of
                ' this pass, so they restart at 0.
                SumItems = 0
                SumCounts = 0
                Select Case LineIterator
                    Case "1"
                        CGVPercent = 3
                    Case "2"
                        CGVPercent = 4
                    Case "3"
                        CGVPercent = 5
                    Case "4"
                        CGVPercent = 5
                    Case "5"
                        CGVPercent = 5
                    Case "6"
                        CGVPercent = 5
                    Case "7"
                        CGVPercent = 5
                    Case "8"
                        CGVPercent = 5
                    Case "9"
                        CGVPercent = 5
                    Case "10"
                        CGVPercent = 5
                End Select

                Temp_Pline = Nothing
                plLink = Nothing

                Dim BayDepCount As Integer

                ' Offset distance as a whole number: for a length of 50, 3% gives CInt(1.5) = 2,
                ' 4% gives 2 and 5% gives CInt(2.5) = 2, since CInt rounds halves to even.
                BayDepCount = CInt((((BayLength * CGVPercent) / 100)))

                ' Each pass offsets the same input polyline, not the previous offset, and the
                ' result is taken as the newest model-space entity.
                plineObj.Offset(BayDepCount)

                Temp_Pline = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)

                plLink = pLines.AddFromPolyline(Temp_Pline.ObjectID, "Standard")


                Dim DHP
                DHP = plLink.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
                Dim CLCords As Integer, Z1 As Double, Z2 As Double


                ' Walks each segment by its start index in the x,y,z array, pairing vertex i with
                ' vertex i+1.
                For CLCords = 0 To plLink.PointsCount - 1
                    aStartX = CLCords * 3
                    aStart_X_Coordinate = DHP(aStartX)
                    aStart_Y_Coordinate = DHP(aStartX + 1)
                    ptArray(0) = aStart_X_Coordinate
                    ptArray(1) = aStart_Y_Coordinate

                    aEnd_X_Coordinate = DHP(aStartX + 3)
                    aEnd_Y_Coordinate = DHP(aStartX + 4)

                    ptArray1(0) = aEnd_X_Coordinate
                    ptArray1(1) = aEnd_Y_Coordinate
                    oDistance = 0

                    oDistance = frm_Create_Edit_Bay.Distance(ptArray, ptArray1)

                    ' A new longest segment demotes the previous longest into second place
                    ' together with its slope ratio tx; LineIterator runs from 1, so that demotion
                    ' happens on every pass.
                    If oDistance > SumCounts Then
                        If Not LineIterator = 0 Then

                            SumItems = SumCounts
                            ox = tx
                        End If
                        SumCounts = oDistance
                        Z1 = oSurface.FindElevationAtXY(aStart_X_Coordinate, aStart_Y_Coordinate)
                        Z2 = oSurface.FindElevationAtXY(aEnd_X_Coordinate, aEnd_Y_Coordinate)

                        If Z1 > Z2 Then
                            NoHighPoint = Z1
                            NoLowPoint = Z2
                        Else
                            NoLowPoint = Z1
                            NoHighPoint = Z2
                        End If

                        EastWest = Math.Abs(NoHighPoint - NoLowPoint)
                        ' tx is the elevation difference over length of the longest segment: ends
                        ' at 10.0 and 11.0 over 50 give 0.02.
                        tx = EastWest / SumCounts
                    Else
                        ' Otherwise a segment longer than the current second-longest replaces it,
                        ' and ox takes its ratio.
                        If oDistance > SumItems Then
                            SumItems = oDistance
                            Z1 = oSurface.FindElevationAtXY(aStart_X_Coordinate, aStart_Y_Coordinate)
                            Z2 = oSurface.FindElevationAtXY(aEnd_X_Coordinate, aEnd_Y_Coordinate)
                            If Z1 > Z2 Then
                                NorthLow = Z1
                                NorthSouth = Z2
                            Else
                                NorthSouth = Z1
                                NorthLow = Z2
                            End If

                            NorthSouth = Math.Abs(NorthLow - NorthSouth)
                            ox = NorthSouth / SumItems
                        End If
                    End If
                Next
                BBZ1 = BBZ1 + tx + ox
                ' Both temporary objects are removed before the next pass so model space and the
                ' site are left as they were.
                plLink.Delete()
                Temp_Pline.Delete()

            Next
            Dim Test_Grade As Double
            ' Ten passes each add two ratios, so dividing by 20 averages them: ratios summing to
            ' 0.4 give 0.02.
            Test_Grade = (BBZ1 / 20)
            GetBestGrade = Test_Grade
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Rebuilds Parcel_List from the parcels of the chosen site. Each parcel's outline is offset,
    ''' measured as a temporary feature line in the same site, graded from its longest side and from
    ''' GetBestGrade, and written as one row of 19 columns. Temporary entities are deleted when a
    ''' parcel completes; any failure skips the rest of that parcel silently.
    ''' </summary>
    Function Load_Site(ByRef aSite_Name As String, ByRef aBay_Name_Prefix As String, ByRef aOffset As Double)
        Dim xx As Integer
        Dim sStartPos(2) As Double, sEndPos(2) As Double
        'Create an AeccApplication Object
        Dim AC As AcadApplication
        Dim NewObj As Object
        Dim acadDoc As Object
        Dim acadDB As Object
        Dim aeccSites As AeccSites
        Dim aeccSite As AeccSite
        Dim Alignment_LoopPLine As AcadPolyline
        Dim aeccParcels As AeccParcels
        Dim aeccParcel As AeccParcel
        Dim dbLwpline As AcadPolyline
        Dim sort_array() As Double, array_count As Integer, PArea As Double
        Dim count As Double
        Dim plLink As AeccLandFeatureLine
        Dim pLines As AeccLandFeatureLines
        Dim Z1 As Double, Z2 As Double
        Dim sx As Double, sy As Double, ex As Double, ey As Double
        Dim Hinge_p As Double, ex1 As Double, ZIndex As Double
        Dim Hinge_Elev As Double

        AC = ThisDrawing.Application
        NewObj = AC.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        'Check to make sure the Acad Application was created successfully
        If NewObj Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3.")
            Exit Function
        End If

        'Get the Autocad ActiveDocument
        acadDoc = NewObj.ActiveDocument

        acadDB = acadDoc.Database
        ''Let get a collection of all the sites in the drawing.
        aeccSites = acadDoc.Sites

        aeccSite = acadDoc.Sites.Item(aSite_Name)
        ''Let get a collection of the parcels in the site.
        aeccParcels = aeccSite.Parcels
        Dim aITEM_Number As Integer, aParcel_Count As Integer

        Dim Line_Length As Double

        Dim Low_Elev As Double
        Dim high_elev As Double

        high_elev = -9999
        Low_Elev = 9999


        Dim surface As AeccSurface
        Dim aSurfaces As AeccSurfaces
        aSurfaces = acadDoc.Surfaces
        Dim ptArray(1), ptArray1(1)

        Open_Global_Settings()

        surface = aSurfaces.Item(Base_Surface.Text)

        ' Clearing the list discards all earlier rows, including removals made with Button4.
        Parcel_List.Items.Clear()

        Open_Settings_File()

        'Find Features
        Dim Canproceed As Boolean
        Canproceed = True
        For j = 0 To aSurfaces.Count - 1
            If aSurfaces.Item(j).Name = aBay_Name_Prefix & " (0)" Then
                Canproceed = False
            End If
        Next
        If aeccSites.Item(Site_List.Text).FeatureLines.Count > 0 Then Canproceed = False

        aParcel_Count = aeccSite.Parcels.Count - 1
        For aITEM_Number = 0 To aParcel_Count Step 1
            Try
                'Let create a polyline boundary based on the parcel list of points, so we can analyse direction
                'and offset the polyline in the direcion of opposite to the parcel.
                aeccParcel = aeccSite.Parcels.Item(aITEM_Number)
                ' Same outline rebuild as in Parcel_To_Bay: three slots per segment start plus
                ' three for the closing end point.
                Line_Length = (aeccParcel.ParcelLoops.Item(0).Count * 3) - 1

                ReDim sort_array(Line_Length + 3)
                'Increment pts array by count by 3 for x,y,z and 3 for first point.
                'This should make a line made up of the x,y,z coordinates of all the points in a parcel.
                count = aeccParcel.ParcelLoops.Item(0).Count * 2 - 1
                array_count = 0
                For Msp = 0 To aeccParcel.ParcelLoops.Item(0).Count - 1
                    sort_array(array_count) = aeccParcel.ParcelLoops.Item(0).Item(Msp).StartX
                    sort_array(array_count + 1) = aeccParcel.ParcelLoops.Item(0).Item(Msp).StartY
                    sort_array(array_count + 2) = 0
                    array_count = array_count + 3
                Next
                sort_array(array_count) = aeccParcel.ParcelLoops.Item(0).Item(aeccParcel.ParcelLoops.Item(0).Count - 1).EndX
                sort_array(array_count + 1) = aeccParcel.ParcelLoops.Item(0).Item(aeccParcel.ParcelLoops.Item(0).Count - 1).EndY
                sort_array(array_count + 2) = 0
                'in order to tell direction of polyline I must call the polyarea concept and check the sign.
                'if the sign is negative it means this parcel is designed in a clockwise direction, if it is
                'positive, the parcel is designed in counter clock wise direction. If polyarea returns a negative sign
                'for the parcel, I must give make my offset distance a negative. Otherwise it will generate a string of
                'parcel polylines, with the original parcel located inside the string.
                PArea = polyArea(sort_array)

                'Create a polyline object, but delete it before the end.
                dbLwpline = ThisDrawing.ModelSpace.AddPolyline(sort_array)
                If PArea < 0 Then
                    dbLwpline.Offset(-aOffset)
                Else
                    dbLwpline.Offset(aOffset)
                End If

                ' The offset copy is the newest model-space entity; it becomes a feature line in
                ' the parcel site itself and is then deleted, while dbLwpline is kept for
                ' GetBestGrade.
                Alignment_LoopPLine = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
                'Lets create a link object
                pLines = acadDoc.Sites.Item(aSite_Name).FeatureLines

                plLink = pLines.AddFromPolyline(Alignment_LoopPLine.ObjectID, "Standard")

                Dim East_Elev As Double

                ' East_Elev starts high so the first segment length replaces it; it ends as the
                ' shortest segment length.
                East_Elev = 1000000.0

                Alignment_LoopPLine.Delete()

                Dim DHP
                DHP = plLink.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)

                ' With Use_PN checked the bay takes the parcel's name; otherwise the prefix plus a
                ' 1-based position, such as "Bay (3)" for the third parcel with prefix "Bay".
                If Use_PN.CheckState = CheckState.Checked Then
                    plLink.Name = aeccParcel.Name
                Else
                    plLink.Name = Bay_Name_Prefix.Text & " (" & aITEM_Number + 1 & ")"
                End If

                Dim iCount As Double, iC As Double

                ' Each segment pairs vertex i with i+1; iC is the start's index in the x,y,z
                ' array.
                For iCount = 0 To plLink.PointsCount - 1
                    iC = iCount * 3
                    ptArray(0) = DHP(iC)
                    ptArray(1) = DHP(iC + 1)

                    ptArray1(0) = DHP(iC + 3)
                    ptArray1(1) = DHP(iC + 4)

                    Dim oDistance As Double

                    oDistance = frm_Create_Edit_Bay.Distance(ptArray, ptArray1)


                    If oDistance < East_Elev Then
                        East_Elev = oDistance


                    End If
                    ' Hinge_Elev here holds a length, the longest segment so far; for that segment
                    ' both ends are looked up on the base surface.
                    If oDistance > Hinge_Elev Then

                        Hinge_Elev = oDistance

                        Z1 = surface.FindElevationAtXY(ptArray(0), ptArray(1))
                        Z2 = surface.FindElevationAtXY(ptArray1(0), ptArray1(1))

                        ' The higher end becomes the hinge: its position goes to sx, sy, its
                        ' elevation to Hinge_p and its vertex index to ZIndex; the lower end goes
                        ' to ex, ey and ex1. On a tie the segment's second end is chosen.
                        If Z1 > Z2 Then
                            sx = DHP(iC)
                            sy = DHP(iC + 1)
                            Hinge_p = Z1
                            ZIndex = iCount
                            ex = DHP(iC + 3)
                            ey = DHP(iC + 4)
                            ex1 = Z2
                        Else
                            sx = DHP(iC + 3)
                            sy = DHP(iC + 4)
                            ZIndex = iCount + 1
                            ex1 = Z1
                            ex = DHP(iC)
                            ey = DHP(iC + 1)
                            Hinge_p = Z2

                        End If
                    End If

                Next

                Dim East_West_Grade As Double
                Dim Best_Grade As Double

                ' The longest side's length is passed as the bay length for the offset percentages
                ' in GetBestGrade.
                Best_Grade = GetBestGrade(aSite_Name, dbLwpline, surface, Hinge_Elev)


                dbLwpline.Delete()

                Dim EastWestElevation As Double

                EastWestElevation = Math.Abs(Hinge_p - ex1)
                ' Slope of the longest side as a ratio: ends at 102.0 and 101.0 over a length of
                ' 50 give 0.02.
                East_West_Grade = EastWestElevation / Hinge_Elev
                ' Reset so the next parcel's longest-side search starts from zero.
                Hinge_Elev = 0

                sStartPos(0) = sx
                sStartPos(1) = sy

                sEndPos(0) = ex
                sEndPos(1) = ey
                Dim uPercent As Double

                ' Reciprocal of that ratio times 100, rounded: 0.02 gives 5000, stored below as
                ' 50. It uses the side's own slope before any override; a zero slope gives
                ' infinity, since Double division does not throw.
                uPercent = (1 / East_West_Grade) * 100
                uPercent = Math.Round(uPercent, 0, MidpointRounding.AwayFromZero)


                ' A slope that shows as 0.000 percent is lifted to 0.0001, then replaced by
                ' GetBestGrade's value whenever that is nonzero.
                If FormatNumber(East_West_Grade * 100, 3) = "0.000" Then
                    East_West_Grade = 0.0001

                End If
                If Best_Grade = 0 Then
                Else
                    East_West_Grade = Best_Grade
                End If
                ' A temporary line from the high end to the low end gives the bearing: its Angle
                ' in radians times 57.2957795 gives degrees, so a line pointing along +Y gives 90.
                Dim I1 As AcadLine = ThisDrawing.ModelSpace.AddLine(sStartPos, sEndPos)

                Dim NewParcelitem As ListViewItem = Parcel_List.Items.Add(plLink.Name)
                NewParcelitem.SubItems.Add(FormatNumber(aeccParcel.Statistics.Area, Global_Settings.Decimal_Places))
                NewParcelitem.SubItems.Add(FormatNumber((I1.Angle * 57.2957795), Global_Settings.Decimal_Places))

                NewParcelitem.SubItems.Add(FormatNumber(East_West_Grade * 100, 3))
                ' From here East_West_Grade is a percentage rounded to three decimals, such as
                ' 2.345, matching the text in column 3.
                East_West_Grade = CDbl(FormatNumber(East_West_Grade * 100, 3)) '''This line has added so to that the study is not arrived at by a formatted numbers only.

                Dim diff As Double = 100.0, min_grade As Double = 1000000.0, temp_pct As Double
                Dim Res As Double
                Try
                    xx = 0
                    ' Finds the nonzero numeric entry among positions 0 to 18 of the selected
                    ' alternate-grade set that lies closest to that percentage: with 1, 2 and 2.5
                    ' and a grade of 2.345 the gaps are 1.345, 0.345 and 0.155, so 2.5 is chosen.
                    ' With no usable entry, or an error, diff stays 100.
                    Dim altIdx As Integer = Selected_Alt_Grade_Index()
                    Do
                        If IsNumeric(aAlternate_Grades(altIdx).aGrades(xx)) Then
                            Res = CDbl(aAlternate_Grades(altIdx).aGrades(xx))

                            If Res = 0 Then
                            Else
                                temp_pct = Math.Abs(East_West_Grade - Res)
                                If temp_pct < min_grade Then
                                    min_grade = temp_pct
                                    diff = Res
                                End If
                            End If
                        End If
                        xx = xx + 1
                    Loop Until xx > 18
                Catch

                End Try
                NewParcelitem.SubItems.Add(diff)
                NewParcelitem.SubItems.Add(uPercent / 100)
                NewParcelitem.SubItems.Add(FormatNumber(Hinge_p, Global_Settings.Decimal_Places))
                NewParcelitem.SubItems.Add(FormatNumber(ex1, Global_Settings.Decimal_Places))
                NewParcelitem.SubItems.Add(Global_Settings.BL_Style)

                NewParcelitem.SubItems.Add(Global_Settings.BA_Arrow)

                ' QC marks the row "Q" for labels and "N" for best fit; otherwise both are "Y".
                ' Parcel_To_Bay reads these as columns 10 and 11.
                If QC.Checked Then
                    NewParcelitem.SubItems.Add("Q")
                    NewParcelitem.SubItems.Add("N")
                Else
                    NewParcelitem.SubItems.Add("Y")
                    NewParcelitem.SubItems.Add("Y")
                End If

                ' Column 12 keeps the original parcel name for Find_Index; columns 13 to 18 hold
                ' the hinge vertex index, the low end, the vertex count and the high end.
                NewParcelitem.SubItems.Add(aeccParcel.Name)
                NewParcelitem.SubItems.Add(CStr(ZIndex))

                NewParcelitem.SubItems.Add(ex)
                NewParcelitem.SubItems.Add(ey)

                NewParcelitem.SubItems.Add(plLink.PointsCount)
                NewParcelitem.SubItems.Add(sx)
                NewParcelitem.SubItems.Add(sy)
                ' Removes the temporary line and feature line, so Load_Site leaves no new entities
                ' once a parcel completes.
                I1.Delete()

                plLink.Delete()


            Catch

            End Try
        Next


    End Function

    ' Function to calculate and return the area of a polyline
    Function polyArea(ByRef arrPts() As Double) As Double
        ' Shoelace sum over the x,y,z triples, whose sign gives the winding. For (0,0), (1,0),
        ' (1,1), (0,1) the terms are 0, 1, 1 and a closing 0, so the area is 2 / 2 = 1, positive
        ' for counterclockwise order. Any statement that errors is skipped and the function
        ' continues.
        On Error Resume Next
        Dim ptIndex As Integer, numPts As Integer, area As Double
        Dim iStart As Integer, iEnd As Integer
        iStart = LBound(arrPts)
        iEnd = UBound(arrPts)
        numPts = iEnd
        ' Pairs each point with the next: ptIndex and ptIndex+1 are x and y, ptIndex+3 and
        ' ptIndex+4 the next point's; stopping at iEnd-5 leaves the last pair to the closing term.
        For ptIndex = iStart To iEnd - 5 Step 3
            area = area + arrPts(ptIndex) * arrPts(ptIndex + 4) - arrPts(ptIndex + 1) * arrPts(ptIndex + 3)
        Next ptIndex
        ' The closing term joins the last point (iEnd-2, iEnd-1) back to the first (0, 1).
        area = area + arrPts(iEnd - 2) * arrPts(1) - arrPts(iEnd - 1) * arrPts(0)
        polyArea = area / 2
    End Function 'polyArea

    ' Maps the Alt_Grades position to the aAlternate_Grades index, skipping unnamed sets as Init does.
    Private Function Selected_Alt_Grade_Index() As Integer
        ' Returns -1 with no selection. With names at slots 0 "", 1 "A", 2 "", 3 "B", the list
        ' shows A and B, and selecting B (index 1) returns slot 3.
        If Alt_Grades.SelectedIndex < 0 Then Return -1
        Dim named As Integer = -1
        Dim sp As Integer
        For sp = 0 To 45
            If Not (aAlternate_Grades(sp).aName = "") Then
                named = named + 1
                If named = Alt_Grades.SelectedIndex Then Return sp
            End If
        Next
        Return -1
    End Function


    Private Sub Convert_Parcel_To_Bay_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Fills the form's choice lists from the drawing: HP and GAP options, named alternate-grade
    ''' sets, base surfaces, sites and point groups. Nothing is returned.
    ''' </summary>
    Function Init()
        'Create an AeccApplication Object
        Dim AC As AcadApplication
        Dim NewObj As Object
        Dim acadDoc As Object
        Dim acadDB As Object
        Dim aeccSites As AeccSites
        Dim aeccSite As AeccSite
        Dim i As Integer

        AC = ThisDrawing.Application
        NewObj = AC.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        'Check to make sure the Acad Application was created successfully
        If NewObj Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3.")
            Exit Function
        End If

        'Get the Autocad ActiveDocument
        acadDoc = NewObj.ActiveDocument

        acadDB = acadDoc.Database
        ''Let get a collection of all the sites in the drawing.
        aeccSites = acadDoc.Sites

        Open_Global_Settings()
        ' HP and GAP get the same six choices; HP defaults to Highest Elevation and GAP to Lowest
        ' Elevation.
        HP.Items.Clear()
        HP.Items.Add("Highest Elevation")
        HP.Items.Add("Lowest Elevation")
        HP.Items.Add("North West")
        HP.Items.Add("North East")
        HP.Items.Add("South West")
        HP.Items.Add("South East")
        HP.Text = "Highest Elevation"

        GAP.Items.Clear()
        GAP.Items.Add("Highest Elevation")
        GAP.Items.Add("Lowest Elevation")
        GAP.Items.Add("North West")
        GAP.Items.Add("North East")
        GAP.Items.Add("South West")
        GAP.Items.Add("South East")
        GAP.Text = "Lowest Elevation"
        Try
            Alt_Grades.Items.Clear()
            Dim sp As Integer

            ' Slots 0 to 45 with a non-empty name are listed and the text ends on the last named
            ' set; Selected_Alt_Grade_Index skips empty names the same way so list positions map
            ' back to slots.
            For sp = 0 To 45
                If Not (aAlternate_Grades(sp).aName = "") Then
                    Alt_Grades.Items.Add(aAlternate_Grades(sp).aName)
                    Alt_Grades.Text = aAlternate_Grades(sp).aName
                End If
            Next
        Catch ex As Exception

        End Try
        Dim aSurfaces As AeccSurfaces
        aSurfaces = acadDoc.Surfaces
        Base_Surface.Items.Clear()

        ''At this point we need to find a surface that respresents the desired surface in the site. 
        Dim tStr As String

        ' Only surfaces whose description starts with "N-", in either case, are offered, and the
        ' last one found is selected. This runs before the site is chosen because Load_Site reads
        ' Base_Surface.Text.
        For i = 0 To aSurfaces.Count - 1
            tStr = Mid(aSurfaces.Item(i).Description, 1, 2)
            tStr = UCase(tStr)

            If tStr = "N-" Then
                Base_Surface.Items.Add(aSurfaces.Item(i).Name)
                Base_Surface.Text = aSurfaces.Item(i).Name

            End If

        Next

        ' All sites are listed and the first one is selected.
        For Each aeccSite In aeccSites
            Site_List.Items.Add(aeccSite.Name)
        Next
        Site_List.Text = aeccSites.Item(0).Name

        Dim sitePointGroups As AeccPointGroups
        sitePointGroups = acadDoc.PointGroups
        LPointGroup.Items.Clear()

        ' Point group names that fail to read are skipped; the first group is selected if one
        ' exists.
        For i = 0 To sitePointGroups.Count - 1
            Try
                LPointGroup.Items.Add(sitePointGroups.Item(i).Name)
            Catch ex As Exception
            End Try
        Next
        Try
            LPointGroup.Text = sitePointGroups.Item(0).Name
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Reloads the settings file before opening Create_Edit_Bay, recreating the shared form if it
    ''' was disposed.
    ''' </summary>
    Private Sub CommandButton21_Click(sender As Object, e As EventArgs) Handles CommandButton21.Click
        If frm_Create_Edit_Bay.IsDisposed Then
            frm_Create_Edit_Bay = New Create_Edit_Bay
        End If

        Open_Settings_File()
        Application.ShowModelessDialog(frm_Create_Edit_Bay)
    End Sub

    Private Sub Parcel_List_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Rebuilds Parcel_List for the newly chosen site, replacing all rows.
    ''' </summary>
    Private Sub Site_List_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Site_List.SelectedIndexChanged
        Load_Site(Site_List.Text, Bay_Name_Prefix.Text, CDbl(Offset_Distance.Text))
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Rebuilding is needed because Use_PN decides the names written in column 0; errors such as a
    ''' non-numeric offset are ignored.
    ''' </summary>
    Private Sub Use_PN_CheckedChanged(sender As Object, e As EventArgs) Handles Use_PN.CheckedChanged
        Try
            Load_Site(Site_List.Text, Bay_Name_Prefix.Text, CDbl(Offset_Distance.Text))
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Base_Surface_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Base_Surface.SelectedIndexChanged
    End Sub

    Private Sub Bay_Name_Prefix_TextChanged(sender As Object, e As EventArgs) Handles Bay_Name_Prefix.TextChanged

    End Sub

    ''' <summary>
    ''' Opens the entry editor for the selected rows. One row fills it from columns 2, 9, 8, 3, 11
    ''' and 10 with its name editable; several rows show "(Multiple)" with the name locked and the
    ''' first arrow and label styles; with no selection nothing is shown.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        If frm_Edit_Parcel_Entry.IsDisposed Then
            frm_Edit_Parcel_Entry = New Edit_Parcel_Entry
        End If

        frm_Edit_Parcel_Entry.aInit()
        If Parcel_List.SelectedItems.Count = 1 Then
            frm_Edit_Parcel_Entry.aBay_Name.Text = Parcel_List.SelectedItems(0).Text
            frm_Edit_Parcel_Entry.aBay_Name.Enabled = True
            frm_Edit_Parcel_Entry.Bearing.Text = Parcel_List.SelectedItems(0).SubItems(2).Text
            frm_Edit_Parcel_Entry.BA_Arrow.Text = Parcel_List.SelectedItems(0).SubItems(9).Text
            frm_Edit_Parcel_Entry.BL_Style.Text = Parcel_List.SelectedItems(0).SubItems(8).Text
            frm_Edit_Parcel_Entry.a_Grade.Text = Parcel_List.SelectedItems(0).SubItems(3).Text

            If Parcel_List.SelectedItems(0).SubItems(11).Text = "Y" Then
                frm_Edit_Parcel_Entry.Best_Fit.Checked = True
            Else
                frm_Edit_Parcel_Entry.Best_Fit.Checked = False
            End If

            If Parcel_List.SelectedItems(0).SubItems(10).Text = "Y" Then
                frm_Edit_Parcel_Entry.Label_Output.Checked = True
            Else
                frm_Edit_Parcel_Entry.Label_Output.Checked = False
            End If

            Application.ShowModelessDialog(frm_Edit_Parcel_Entry)
        Else
            If Parcel_List.SelectedItems.Count > 1 Then
                frm_Edit_Parcel_Entry.aBay_Name.Text = "(Multiple)"
                frm_Edit_Parcel_Entry.aBay_Name.Enabled = False
                frm_Edit_Parcel_Entry.BA_Arrow.Text = frm_Edit_Parcel_Entry.BA_Arrow.Items(0)
                frm_Edit_Parcel_Entry.BL_Style.Text = frm_Edit_Parcel_Entry.BL_Style.Items(0)

                Application.ShowModelessDialog(frm_Edit_Parcel_Entry)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes selected rows; after a removal v is stepped back so the row that moves into position
    ''' v is checked next. Exceptions are swallowed.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            Dim v As Integer
            For v = 0 To Parcel_List.Items.Count - 1
                If Parcel_List.Items(v).Selected Then

                    Parcel_List.Items.Remove(Parcel_List.Items(v))
                    v = v - 1
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Parcel_List_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles Parcel_List.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Both timer handlers count ticks in aTime and show the count in the title bar;
    ''' CommandButton5_Click resets it.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs)
        aTime = aTime + 1
        Text = aTime
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs)
        aTime = aTime + 1
        Text = aTime
    End Sub
    Public aTime As Double

    Private Sub Surface_Frame_Enter(sender As Object, e As EventArgs) Handles Surface_Frame.Enter

    End Sub

    Private Sub Alt_Grades_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Alt_Grades.SelectedIndexChanged

    End Sub

    Private Sub LPointGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LPointGroup.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Reloads the list from the current site, prefix and offset on demand.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Load_Site(Site_List.Text, Bay_Name_Prefix.Text, CDbl(Offset_Distance.Text))
    End Sub

    Private Sub aUSEPG_CheckedChanged(sender As Object, e As EventArgs) Handles aUSEPG.CheckedChanged
    End Sub

    ''' <summary>
    ''' QC decides the Q/N versus Y/Y values in columns 10 and 11, so toggling it rebuilds every
    ''' row.
    ''' </summary>
    Private Sub QC_CheckedChanged(sender As Object, e As EventArgs) Handles QC.CheckedChanged
        Load_Site(Site_List.Text, Bay_Name_Prefix.Text, CDbl(Offset_Distance.Text))

    End Sub

    ''' <summary>
    ''' Checking UseBB only shows advice here; the option takes effect when Parcel_To_Bay turns on
    ''' best bearing for each bay.
    ''' </summary>
    Private Sub UseBB_CheckedChanged(sender As Object, e As EventArgs) Handles UseBB.CheckedChanged
        If UseBB.Checked Then
            MsgBox("If you are using this option, than it is recommended that you set the calculation grid size to 5 or lower.", MsgBoxStyle.Information)
        End If
    End Sub
End Class
