' Turns the parcels of a chosen site into graded bays, in two passes that share the Parcel_List
' table. Load_Site walks each parcel's first loop and offsets its outline into a temporary feature
' line. It takes the longest edge as the hinge edge and fills one row per parcel with area,
' bearing, grade, nearest alternate grade, elevations, style choices and hinge coordinates, then
' deletes its temporary objects. The user may edit or remove rows. Parcel_To_Bay then rebuilds
' each listed parcel as a feature line in a site with an "_SL" suffix and drives the shared
' grading, volume and output forms from that row's columns.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land

Partial Public Class Convert_Parcel_To_Bay
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wraps the active drawing as the COM AcadDocument so that the interop ModelSpace and
    ''' Application members can be used; it is looked up again on every access, so it follows
    ''' whichever drawing is active.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As AcadDocument
        Get
            Return CType(Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument), Autodesk.AutoCAD.Interop.AcadDocument)
        End Get
    End Property

    ''' <summary>
    ''' Closes the form without converting anything.
    ''' </summary>
    Private Sub CommandButton4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton4.Click
        Me.Close()
    End Sub

    Public Use_Grade_Col As Boolean
    Public Current_Grade As Double
    ''' <summary>
    ''' Tick counter that the timer handlers show as the form title; CommandButton5 resets it to
    ''' zero before a conversion.
    ''' </summary>
    Public aTime As Double
    ''' <summary>
    ''' Holds the flat x,y,z point array of the current bay feature line while Parcel_To_Bay builds
    ''' the chainage list from it.
    ''' </summary>
    Private tempV As Object

    ''' <summary>
    ''' Runs the conversion with the selected site, name prefix and offset. Any exception is
    ''' swallowed, including CDbl failing on a non-numeric offset text, and the events dialog is
    ''' shown either way.
    ''' </summary>
    Private Sub CommandButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton5.Click
        aTime = 0
        Dim ReturnVal As String
        Try
            ' The logged count is the number of rows in Parcel_List, not the number of parcels in
            ' the site.
            frm_Grade_Feature_Line.Add_Event("Converting Parcels to Bays (" & Parcel_List.Items.Count & ")...")
            ReturnVal = Parcel_To_Bay(Site_List.Text, Bay_Name_Prefix.Text, CDbl(Offset_Distance.Text))
            frm_Grade_Feature_Line.Add_Event("Parcels to Bays conversion completed...")
        Catch ex As Exception
        End Try
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Events)
    End Sub

    Private Sub UserForm_Activate()


    End Sub

	''' <summary>
	''' Builds one graded bay for each parcel that still has a row in Parcel_List, and refuses to
	''' run while earlier output is present. Each bay's settings are pushed into
	''' frm_Grade_Feature_Line's controls and graded, and its volumes are checked. The hinge is then
	''' optionally moved to a best-fit elevation, and the bay is graded again and written out with
	''' labels and arrows. The three arguments are declared ByRef but are only read.
	''' </summary>
	Function Parcel_To_Bay(ByRef aSite_Name As String, ByRef aBay_Name_Prefix As String, ByRef aOffset As Double)
		Dim oFC As AeccLandFeatureLine
		Dim oFCs As AeccLandFeatureLines
		Dim ptr As Object
		Dim i As Short
		Dim obj As AcadPolyline
		Dim FC As AcadPolyline
		Dim Label_Style As Integer
		Dim Arrow_Style As Integer
		Dim Best_Elev As Double
		Dim Found As Boolean
		Dim aGA_X As Double
		Dim aGA_Y As Double

		Dim acadApp As AcadApplication = CType(Me.ThisDrawing.Application, AcadApplication)
		' Civil land application object obtained through its COM ProgID; if it is Nothing, a
		' message is shown and no work is done.
		Dim Autocad As Object = acadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
		If Autocad Is Nothing Then
			MsgBox("Error creating AeccXUiLand.AeccApplication.10.3.", MsgBoxStyle.OkOnly, Nothing)
		Else
            Dim ADoc As Object
            ADoc = Autocad.ActiveDocument
            Dim ADB As Object
            ADB = ADoc.Database
            Dim oSites As AeccSites
            oSites = ADoc.Sites
            Dim oSite As AeccSite
            oSite = ADoc.Sites.Item(aSite_Name)
            Dim oParcels As AeccParcels
            oParcels = oSite.Parcels
            Dim oParcel As AeccParcel
            Dim g As Short
            Dim Highest As Double = -9999
            Dim Lowest As Double = 9999
            Dim oSurfaces As AeccSurfaces
            oSurfaces = ADoc.Surfaces
            Dim Distance(0 To 1) As Object
            Dim Distance1(0 To 1) As Object
            Dim Before_Data As Boolean = False
            Dim Write_Line As Boolean = False
            Dim NewPolysur As Boolean = False
            Dim Edit As Boolean = False
            Dim oSurface As AeccSurface
            Dim arrPts() As Double
            Dim iPoint As Short
            Dim kPoint As Short
            Dim j, k As Double
            Dim aArea As Double
            Dim n8 As Integer
            Dim Find_Index_Return As Integer
            Dim RetVal As String
            Dim Bay_Name As String
            Dim n1 As Short
            Dim Points_Count As Double
            Dim Chainage As Double
            Dim w As Short
            Dim Hinge_Index As Double
            Dim ptIdx As Object
            Dim Hinge_Z As Double
            Dim Hinge_Ch As String
            Dim X3 As Double
            Dim Y3 As Double
            Dim alPointGroup As AeccPointGroup
            Dim i44 As Double

            ' Loads Global_Settings, whose label and arrow style names and grid size are read
            ' further down.
            Open_Global_Settings()

            n8 = 0
            RetVal = Open_Settings_File()

            ' Target site for the bay feature lines. It is added on every run, before the checks
            ' below decide whether to proceed.
            oSites.Add(aSite_Name & "_SL")
            Dim Do_It As Boolean = True
            ' Earlier output is recognised either by a surface named with the prefix plus " (0)"
            ' or by any feature line left in the selected site; either one sets Do_It to False.
            ' The Try skips surfaces whose Name cannot be read.
            For i = 0 To oSurfaces.Count - 1
                Try
                    If (oSurfaces.Item(i).Name = (aBay_Name_Prefix & " (0)")) Then
                        Do_It = False
                    End If
                Catch ex As Exception

                End Try
            Next i
            If oSites.Item(Site_List.Text).FeatureLines.Count > 0 Then
                Do_It = False
            End If

            ' Base surface named in Base_Surface; the hinge elevation is sampled on it for every
            ' bay.
            oSurface = oSurfaces.Item(Base_Surface.Text)

            ' Maps the style names in Global_Settings to indexes 0 to 122 of the arrow and label
            ' style tables. If a name appears more than once, the last match wins; if it never
            ' matches, the index stays 0.
            For i44 = 0 To 122
                If Global_Settings.BA_Arrow = LForm_Bay_Arrow_Styles(CInt(i44)).Bay_Arrow_Name Then
                    Arrow_Style = CInt(i44)
                End If
            Next i44

            For i = 0 To 122
                If Global_Settings.BL_Style = LForm_Label_Styles(i).LS_Name Then
                    Label_Style = i
                End If
            Next i

            If Not Do_It Then
                RetVal = MsgBox("Site Leveller data detected in Site. This data will need to be deleted before proceeding. Delete data Site Leveller data in Site?", MsgBoxStyle.YesNo, Nothing)
                ' MsgBox returns 6 for Yes. Only then is the delete-bays dialog opened, recreated
                ' if it had been closed. Nothing is converted on this run in either case.
                If RetVal = 6 Then
                    If frm_Delete_Bays.IsDisposed Then
                        frm_Delete_Bays = New Delete_Bays
                    End If
                    frm_Delete_Bays.Init()
                    Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Delete_Bays)
                End If
            Else
                ' The Outputs form is recreated if it was closed, because later steps write into
                ' its controls; its two lists are cleared so that only this run's output appears
                ' in them.
                If frm_Outputs.IsDisposed Then
                    frm_Outputs = New Outputs
                End If
                Try
                Catch ex As Exception
                    MsgBox("Problem loading Outputs.")
                End Try
                frm_Outputs.Label_Output.Items.Clear()
                frm_Outputs.BA_List.Items.Clear()

                g = oSite.Parcels.Count - 1

                frm_Create_Edit_Bay.Volume_Center = True
                n8 = 1
                ' Walks every parcel in the site rather than the list rows; Find_Index ties a
                ' parcel to its row through column 12, the parcel name saved there by Load_Site.
                For i = 0 To g
                    ' n8 starts at 1 and only rises for listed parcels, and the bar is set before
                    ' it rises. With 4 rows the first bay shows 25 percent and the fourth shows
                    ' 100.
                    If n8 <= Parcel_List.Items.Count Then ProgressBar1.Value = (n8 / Parcel_List.Items.Count) * 100
                    Try
                        TextBox2.Text = TextBox2.Text & vbCrLf & vbCrLf & "BAY " & i & vbCrLf
                        oParcel = oSite.Parcels.Item(i)

                        Find_Index_Return = Find_Index(oParcel.Name)

                        ' 999 is Find_Index's value for a parcel with no row, such as one removed
                        ' with Button4; such parcels are skipped.
                        If Find_Index_Return = 999 Then
                        Else
                            n8 = n8 + 1
                            Try
                                ' A first loop with n segments gives n start points plus the last
                                ' end point, so the array needs 3(n+1) slots: j is 3n-1 and the
                                ' upper bound j+3 is 3n+2. Four segments give 15 doubles for 5
                                ' points.
                                j = oParcel.ParcelLoops.Item(0).Count * 3 - 1
                                arrPts = Nothing
                                ReDim arrPts(j + 3)
                                k = oParcel.ParcelLoops.Item(0).Count * 2 - 1
                                kPoint = 0
                            Catch ex As Exception
                            End Try
                            Try
                                ' Shows the first vertex X in the title as a sign of progress; a
                                ' failure here is ignored.
                                Me.Text = CStr(oParcel.ParcelLoops.Item(0).Item(0).StartX)
                            Catch ex As Exception
                            End Try

                            Try
                                ' Each segment contributes its start point with Z set to 0, so the
                                ' outline is flat.
                                For iPoint = 0 To oParcel.ParcelLoops.Item(0).Count - 1
                                    arrPts(kPoint) = oParcel.ParcelLoops.Item(0).Item(iPoint).StartX
                                    arrPts(kPoint + 1) = oParcel.ParcelLoops.Item(0).Item(iPoint).StartY
                                    arrPts(kPoint + 2) = 0
                                    kPoint = kPoint + 3
                                Next
                            Catch ex As Exception
                            End Try
                            ' Closes the outline with the end point of the last segment.
                            arrPts(kPoint) = oParcel.ParcelLoops.Item(0).Item(oParcel.ParcelLoops.Item(0).Count - 1).EndX
                            arrPts(kPoint + 1) = oParcel.ParcelLoops.Item(0).Item(oParcel.ParcelLoops.Item(0).Count - 1).EndY
                            arrPts(kPoint + 2) = 0
                            ' Worked example: the unit square traversed (0,0), (1,0), (1,1),
                            ' (0,1), (0,0) gives an area of +1 and is offset by +aOffset. The same
                            ' square traversed in reverse gives -1, so the offset is negated.
                            aArea = polyArea(arrPts)
                            Try
                                obj = Me.ThisDrawing.ModelSpace.AddPolyline(arrPts)

                                ' The sign of the area follows the vertex winding, and the offset
                                ' sign is flipped on a negative area for this outline only.
                                If aArea < 0 Then
                                    obj.Offset(-aOffset)
                                Else
                                    obj.Offset(aOffset)
                                End If
                                ' The offset result is taken as the newest model-space entity. The
                                ' source polyline is deleted next, while FC stays in the drawing
                                ' until the bay is finished.
                                FC = Me.ThisDrawing.ModelSpace.Item(Me.ThisDrawing.ModelSpace.Count - 1)

                                obj.Delete()

                                Try
                                    ' The bay feature line is created in the "_SL" site added
                                    ' above, with the "Standard" style.
                                    oFCs = ADoc.Sites.Item(aSite_Name & "_SL").FeatureLines
                                    oFC = oFCs.AddFromPolyline(FC.ObjectID, "Standard")
                                Catch ex As Exception
                                End Try
                                ptr = oFC.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
                            Catch ex As Exception
                            End Try

                            ' The bay name is the row text, which Load_Site set to either the
                            ' parcel name or the prefix plus a number.
                            oFC.Name = Parcel_List.Items(Find_Index_Return).Text
                            Me.Text = "Creating Bay: " & oFC.Name
                            Try
                                Bay_Name = oFC.Name
                                ' The grading form's controls carry the bay's settings. Later
                                ' calls read GA_X, GA_Y, a_Grade, Hinge_Point_Ch and Hinge_Point_Z
                                ' back from these controls, so each one has to be set before the
                                ' call that uses it.
                                frm_Grade_Feature_Line.Design_Surface.Text = Bay_Name
                                frm_Grade_Feature_Line.Change_Bay.Text = Bay_Name
                                frm_Grade_Feature_Line.Temp3.Text = Bay_Name
                                frm_Grade_Feature_Line.Feature_Line.Text = Bay_Name
                                frm_Grade_Feature_Line.FL_Display.Text = Bay_Name
                                n1 = CShort(CDbl(Parcel_List.Items(Find_Index_Return).SubItems(16).Text) + 1)
                                frm_Grade_Feature_Line.Temp3.Text = ""
                                frm_Grade_Feature_Line.FL.Checked = True
                                frm_Grade_Feature_Line.Find_Hinge.Text = CStr(0)
                                frm_Grade_Feature_Line.Design_Surface.Text = Bay_Name
                                tempV = oFC.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
                                Points_Count = oFC.PointsCount
                                frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Clear()
                                ' Builds the cumulative 2D chainage at each vertex: item 0 is
                                ' "0.000" and item i is the distance along the line to vertex i.
                                ' Points (0,0), (3,4), (3,10) give 0.000, 5.000 and 11.000, so
                                ' indexing the list by the hinge vertex gives the hinge chainage.
                                Chainage = 0
                                w = 0
                                frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Add("0.000")
                                frm_Grade_Feature_Line.Hinge_Point_Ch.Text = "0.000"
                                For iCh As Integer = 0 To Points_Count - 1
                                    Chainage = Chainage + Math.Sqrt(Math.Abs((tempV(w + 3) - tempV(w)) * (tempV(w + 3) - tempV(w))) + Math.Abs((tempV(w + 4) - tempV(w + 1)) * (tempV(w + 4) - tempV(w + 1))))
                                    w = w + 3
                                    frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Add(FormatNumber(Chainage, 3))
                                Next
                                ' Labels are on when column 10 is "Y" or "Q" and off for any other
                                ' value.
                                If Parcel_List.Items(Find_Index_Return).SubItems(10).Text = "Y" Or Parcel_List.Items(Find_Index_Return).SubItems(10).Text = "Q" Then
                                    frm_Grade_Feature_Line.No_Labels.Checked = False
                                Else
                                    frm_Grade_Feature_Line.No_Labels.Checked = True
                                End If
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                frm_Grade_Feature_Line.FL_Display.Text = Bay_Name
                                ' Column 13 is the hinge vertex index. The chainage item at that
                                ' index becomes the hinge chainage and is also copied into Temp2.
                                frm_Grade_Feature_Line.Hinge_Point_Ch.Text = CStr(frm_Grade_Feature_Line.Hinge_Point_Ch.Items(CInt(CDbl(Parcel_List.Items(Find_Index_Return).SubItems(13).Text))))
                                frm_Grade_Feature_Line.Temp2.Text = frm_Grade_Feature_Line.Hinge_Point_Ch.Text
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                ' Takes the bearing (column 2) and the hinge X,Y (columns 17 and
                                ' 18). aGA_X and aGA_Y are read back after the call and stored in
                                ' GA_X and GA_Y, which Grade_Bay2 reads.
                                frm_Grade_Feature_Line.Find_Bearing_Coords(CDbl(Parcel_List.Items(Find_Index_Return).SubItems(2).Text), CDbl(Parcel_List.Items(Find_Index_Return).SubItems(17).Text), CDbl(Parcel_List.Items(Find_Index_Return).SubItems(18).Text), aGA_X, aGA_Y)
                                frm_Grade_Feature_Line.GA_X.Text = CStr(aGA_X)
                                frm_Grade_Feature_Line.GA_Y.Text = CStr(aGA_Y)
                                X3 = aGA_X
                                Y3 = aGA_Y
                                ' These values pass through CDbl before CStr, so text such as
                                ' "12.50" is stored as "12.5".
                                frm_Grade_Feature_Line.HingePX.Text = CStr(CDbl(Parcel_List.Items(Find_Index_Return).SubItems(17).Text))
                                frm_Grade_Feature_Line.HingePY.Text = CStr(CDbl(Parcel_List.Items(Find_Index_Return).SubItems(18).Text))
                                frm_Grade_Feature_Line.Bearing.Text = CStr(CDbl(Parcel_List.Items(Find_Index_Return).SubItems(2).Text))
                                Hinge_Index = CDbl(Parcel_List.Items(Find_Index_Return).SubItems(13).Text)
                                frm_Grade_Feature_Line.Temp4.Text = CStr(Hinge_Index)
                                frm_Grade_Feature_Line.Feature_Line.Text = Bay_Name
                                frm_Create_Edit_Bay.Design_Surface.Text = Bay_Name
                                frm_Create_Edit_Bay.Natural_Surface.Text = Base_Surface.Text
                                frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex = CInt(Hinge_Index)
                                frm_Grade_Feature_Line.Hinge_Point_Z.Text = CStr(0)
                                frm_Grade_Feature_Line.Natural_Surface.Text = Base_Surface.Text
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                ptr = oFC.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
                                frm_Grade_Feature_Line.oFeature = oFC
                                ' Hinge_Index counts vertices, while the point array holds x,y,z
                                ' triples, so vertex 2 starts at index 6; index 0 maps to 0 by the
                                ' same rule.
                                If Hinge_Index = 0 Then
                                    ptIdx = 0
                                Else
                                    ptIdx = Hinge_Index * 3
                                End If
                                ' The hinge elevation is sampled on the base surface at the hinge
                                ' vertex and rounded to 3 decimals before any use.
                                Hinge_Z = oSurface.FindElevationAtXY(ptr(ptIdx), ptr(ptIdx + 1))
                                Hinge_Z = CDbl(FormatNumber(Hinge_Z, 3))
                                frm_Grade_Feature_Line.Hinge_Pont_Z.Text = CStr(Hinge_Z)
                                frm_Grade_Feature_Line.Hinge_Point_Z.Text = CStr(Hinge_Z)
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                ' Marks the grade angle as set when it was blank or "Not Set".
                                If frm_Grade_Feature_Line.Grade_Angle.Text = "Not Set" Or frm_Grade_Feature_Line.Grade_Angle.Text = "" Then
                                    frm_Grade_Feature_Line.Grade_Angle.Text = "Set"
                                End If
                                frm_Grade_Feature_Line.Find_Hinge.Text = CStr(0)
                                frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex = CInt(Hinge_Index)
                                Hinge_Ch = frm_Grade_Feature_Line.Hinge_Point_Ch.Text
                                frm_Grade_Feature_Line.FL.Checked = True
                                frm_Grade_Feature_Line.Natural_Surface.Text = Base_Surface.Text
                                frm_Grade_Feature_Line.Design_Surface.Text = Bay_Name
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                frm_Grade_Feature_Line.Temp4.Text = CStr(Hinge_Index)
                                frm_Grade_Feature_Line.Hinge_Point_Z.Text = CStr(Hinge_Z)
                                ' With UseAG checked, grading uses column 4, the nearest alternate
                                ' grade; otherwise it uses column 3, the grade percent computed by
                                ' Load_Site.
                                If UseAG.CheckState = CheckState.Checked Then
                                    frm_Grade_Feature_Line.a_Grade.Text = CStr(CDbl(Parcel_List.Items(Find_Index_Return).SubItems(4).Text))
                                Else
                                    frm_Grade_Feature_Line.a_Grade.Text = CStr(CDbl(Parcel_List.Items(Find_Index_Return).SubItems(3).Text))
                                End If
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                ' With point groups on, the named group is looked up here and
                                ' later handed to Label_Bay_PG, and the Outputs form is told which
                                ' group to use.
                                If aUSEPG.CheckState = CheckState.Checked Then
                                    Dim aPointGroups As AeccPointGroups
                                    aPointGroups = ADoc.PointGroups
                                    alPointGroup = aPointGroups.Item(LPointGroup.Text)
                                    frm_Outputs.Point_Group_List.Text = LPointGroup.Text
                                    frm_Outputs.UsePG.CheckState = CheckState.Checked
                                    frm_Outputs.Save_Outputs_Form()
                                End If
                                If UseBB.Checked Then
                                    frm_Grade_Feature_Line.ChkUseBestBearing.Checked = True
                                End If
                                frm_Create_Edit_Bay.Volume_Center = True
                                ' First pass: grade with the row's grade, then call
                                ' Calculate_Volumes and BestGradeFromAlignment, then build the
                                ' calculation grid at the global grid size. a_Grade is then
                                ' replaced by SetAlternateGrade of BestFit, and the bay is graded
                                ' again with the grid rebuilt at the CG_X by CG_Y size.
                                RetVal = frm_Grade_Feature_Line.Grade_Bay2(oFC, CStr(frm_Grade_Feature_Line.Feature_Line.Text), CShort(frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), CDbl(frm_Grade_Feature_Line.GA_X.Text), CDbl(frm_Grade_Feature_Line.GA_Y.Text), CShort(oFC.PointsCount + 1), CDbl(frm_Grade_Feature_Line.a_Grade.Text), Hinge_Z, Bay_Name)
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                RetVal = frm_Grade_Feature_Line.Calculate_Volumes(frm_Grade_Feature_Line.Feature_Line.Text, CStr(Base_Surface.Text))
                                RetVal = frm_Grade_Feature_Line.BestGradeFromAlignment(oFC, CStr(frm_Grade_Feature_Line.Feature_Line.Text), CShort(frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), CDbl(frm_Grade_Feature_Line.GA_X.Text), CDbl(frm_Grade_Feature_Line.GA_Y.Text), CShort(oFC.PointsCount + 1), CDbl(frm_Grade_Feature_Line.a_Grade.Text), Hinge_Z, Bay_Name)
                                RetVal = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Bay_Name, "1", Base_Surface.Text)
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                frm_Grade_Feature_Line.a_Grade.Text = CStr(frm_Grade_Feature_Line.SetAlternateGrade(CDbl(frm_Grade_Feature_Line.BestFit.Text)))
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                RetVal = frm_Grade_Feature_Line.Grade_Bay2(oFC, CStr(frm_Grade_Feature_Line.Feature_Line.Text), CShort(frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), CDbl(frm_Grade_Feature_Line.GA_X.Text), CDbl(frm_Grade_Feature_Line.GA_Y.Text), CShort(oFC.PointsCount + 1), CDbl(frm_Grade_Feature_Line.a_Grade.Text), Hinge_Z, Bay_Name)
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                RetVal = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Calc_Settings.CG_X, Calc_Settings.CG_Y, Bay_Name, "1", Base_Surface.Text)
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                ' When column 11 is "Y", a best-fit elevation search runs on a
                                ' temporary "_Volume" surface, which is deleted afterwards.
                                If Parcel_List.Items(Find_Index_Return).SubItems(11).Text = "Y" Then
                                    frm_Create_Edit_Bay.Build_Volume_Surface()
                                    Best_Elev = 0
                                    ' When nothing is found, the search is retried up to three
                                    ' times. Each retry starts a little below the previous
                                    ' Best_Elev and passes a smaller increment with a larger
                                    ' count: 0.1 and 10 from -0.5, then 0.01 and 20, then 0.001
                                    ' and 100, then 0.0001 and 200. The bounds are always CF_Ratio
                                    ' minus and plus CF_Buffer.
                                    frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", -0.5, 10, 0.1, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, Best_Elev, Found)
                                    If Not Found Then
                                        Best_Elev = Best_Elev - 0.1
                                        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", Best_Elev, 20, 0.01, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, Best_Elev, Found)
                                    End If
                                    If Not Found Then
                                        Best_Elev = Best_Elev - 0.05
                                        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", Best_Elev, 100, 0.001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, Best_Elev, Found)
                                    End If
                                    If Not Found Then
                                        Best_Elev = Best_Elev - 0.01
                                        frm_VolTri.Best_Fit_Elevation(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume", Best_Elev, 200, 0.0001, Calc_Settings.CF_Ratio - Calc_Settings.CF_Buffer, Calc_Settings.CF_Ratio + Calc_Settings.CF_Buffer, 0, Best_Elev, Found)
                                    End If
                                    ' Best_Elev is rounded to 4 decimals before it shifts the
                                    ' hinge.
                                    Best_Elev = CDbl(FormatNumber(Best_Elev, 4))
                                    If Not Found Then
                                    End If
                                    frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
                                End If
                                If Not Found Then
                                End If
                                ' Moves the hinge elevation by Best_Elev, so the final grading
                                ' runs at the shifted height.
                                frm_Grade_Feature_Line.Hinge_Point_Z.Text = CStr(CDbl(frm_Grade_Feature_Line.Hinge_Point_Z.Text) + Best_Elev)
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                frm_Create_Edit_Bay.Volume_Center = False
                                ' Takes the feature line back from the grading form, because the
                                ' calls above work through its oFeature.
                                oFC = frm_Grade_Feature_Line.oFeature
                                ' Final pass with Volume_Center off: grade again at the adjusted
                                ' hinge, rebuild the grid, build the volume surface, write the
                                ' volume output, delete the temporary surface and save the bay
                                ' information.
                                RetVal = frm_Grade_Feature_Line.Grade_Bay2(oFC, Bay_Name, CShort(frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), CDbl(frm_Grade_Feature_Line.GA_X.Text), CDbl(frm_Grade_Feature_Line.GA_Y.Text), CShort(oFC.PointsCount + 1), CDbl(frm_Grade_Feature_Line.a_Grade.Text), frm_Grade_Feature_Line.Hinge_Point_Z.Text, Bay_Name)
                                RetVal = frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Calc_Settings.CG_X, Calc_Settings.CG_Y, Bay_Name, "1", Base_Surface.Text)
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                frm_Create_Edit_Bay.Build_Volume_Surface()
                                RetVal = frm_Create_Edit_Bay.Volume_Output("1", Bay_Name, "A")
                                frm_Create_Edit_Bay.Delete_Volume_Surface(frm_Grade_Feature_Line.Feature_Line.Text & "_Volume")
                                RetVal = frm_Grade_Feature_Line.Save_Grade_Form()
                                frm_Grade_Feature_Line.Save_Current_Bay_Information()
                                frm_Grade_Feature_Line.ProgressBar1.Value = 0
                                If aUSEPG.CheckState = CheckState.Checked Then
                                    Dim aPointGroups As AeccPointGroups
                                    aPointGroups = ADoc.PointGroups
                                    alPointGroup = aPointGroups.Item(LPointGroup.Text)
                                    frm_Outputs.Point_Group_List.Text = LPointGroup.Text
                                    frm_Outputs.UsePG.CheckState = CheckState.Checked
                                    frm_Outputs.Save_Outputs_Form()
                                    ' Rows marked "Q" get no point-group labels.
                                    If Parcel_List.Items(Find_Index_Return).SubItems(10).Text = "Q" Then
                                    Else
                                        frm_Grade_Feature_Line.Label_Bay_PG(Label_Style, alPointGroup, False)
                                    End If
                                End If
                                ' Arrows are drawn for every bay with the arrow style index found
                                ' above.
                                frm_Outputs.Generate_Bay_Arrows(frm_Grade_Feature_Line.Feature_Line.Text, Arrow_Style, False, False)
                                oFC = Nothing
                                ' Removes the offset polyline now that the feature line carries
                                ' the bay.
                                FC.Delete()
                            Catch ex As Exception

                            End Try
                        End If
                    Catch ex As Exception

                    End Try
                Next i
            End If

            ' Restores the title, which served as a progress display during the run.
            Me.Text = "Convert Parcels To Bays"
            frm_Create_Edit_Bay.Volume_Center = False
        End If
    End Function

	''' <summary>
	''' Returns the last Parcel_List row whose column 12 equals the name. It returns 999 when no row
	''' matches or the list cannot be read.
	''' </summary>
	Function Find_Index(ByVal aBay_Name As String) As Integer

		Dim i1 As Integer
		Try
			Find_Index = 999
			For i1 = 0 To Parcel_List.Items.Count - 1
				If aBay_Name = Parcel_List.Items(i1).SubItems.Item(12).Text Then
					Find_Index = i1
				End If
			Next
		Catch
		End Try
	End Function

	''' <summary>
	''' Estimates a grade ratio (rise over plan length) from ten offset copies of the outline. For
	''' each copy it measures the grades of the longest and second-longest segments, then returns
	''' the mean of those 20 grades. It returns 0 when the land application cannot be created or any
	''' step throws.
	''' </summary>
	Function GetBestGrade(ByRef aSite_Name As String, plineObj As AcadPolyline, oSurface As AeccSurface, BayLength As Double) As Double
		Dim Stegs As Double
		Dim Offset As Double
		Dim adblDist As Integer
		Dim pt1, pt2, pt3, pt4 As Double
		Dim hDistance, sDistance As Double

		Dim acadApp As AcadApplication = CType(Me.ThisDrawing.Application, AcadApplication)
		Dim Autocad As Object = acadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

		Dim oFC As AeccLandFeatureLine
		Dim oFCs As AeccLandFeatureLines
		Dim obj As AcadPolyline
		Dim ptr As Object

		Dim x1 As Double
		Dim X3 As Double
		Dim y1 As Double
		Dim y3 As Double

		Dim d1 As Double
		Dim d2 As Double

		Dim LowestV1 As Double
		Dim HighestV1 As Double

		Dim i As Integer
		Dim m As Integer

		Dim Grade As Double
		Dim avGrade As Double

		Dim dummy_aGrade As Double
		Dim d11 As Double
		Dim Answer As Double

		If Autocad Is Nothing Then
			MsgBox("Error creating AeccXUiLand.AeccApplication.10.3.", MsgBoxStyle.OkOnly, Nothing)
		Else
            Dim ADoc As Object
            ADoc = Autocad.ActiveDocument
            Dim ADB As Object
            ADB = ADoc.Database
            Dim oSites As AeccSites
            oSites = ADoc.Sites
            Dim aArray(0 To 1) As Object
            Dim aArray2(0 To 1) As Object

            Try
                oFCs = ADoc.Sites.Item(aSite_Name).FeatureLines

                Stegs = 0
                d2 = 0
                d1 = 0
                d11 = 0
                For i = 1 To 10
                    d2 = 0
                    d1 = 0

                    ' Offsets as percentages of BayLength: 3 on pass 1, 4 on pass 2 and 5 on
                    ' passes 3 to 10. The Case strings are compared with the integer i after
                    ' conversion.
                    Select Case i
                        Case "1"
                            Offset = 3
                        Case "2"
                            Offset = 4
                        Case "3"
                            Offset = 5
                        Case "4"
                            Offset = 5
                        Case "5"
                            Offset = 5
                        Case "6"
                            Offset = 5
                        Case "7"
                            Offset = 5
                        Case "8"
                            Offset = 5
                        Case "9"
                            Offset = 5
                        Case "10"
                            Offset = 5
                    End Select
                    obj = Nothing
                    oFC = Nothing

                    ' CInt rounds to an integer, with halves going to even. BayLength 40 gives 1.2
                    ' to 1 at 3 percent, 1.6 to 2 at 4 percent and 2 at 5 percent. Every pass
                    ' offsets the same plineObj, so passes 3 to 10 repeat the same distance.
                    adblDist = CInt(BayLength * Offset / 100)
                    plineObj.Offset(adblDist)
                    ' The newest model-space entity is the offset copy just made; it becomes a
                    ' temporary feature line in the named site.
                    obj = Me.ThisDrawing.ModelSpace.Item(Me.ThisDrawing.ModelSpace.Count - 1)
                    oFC = oFCs.AddFromPolyline(obj.ObjectID, "Standard")
                    ptr = oFC.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
                    ' Each segment runs from point m to point m+1 in the flat triple array.
                    For m = 0 To oFC.PointsCount - 1
                        d11 = m * 3
                        x1 = ptr(d11)
                        y1 = ptr(d11 + 1)
                        aArray(0) = x1 : aArray(1) = y1
                        X3 = ptr(d11 + 3)
                        y3 = ptr(d11 + 4)
                        aArray2(0) = X3 : aArray2(1) = y3
                        dummy_aGrade = 0

                        dummy_aGrade = frm_Create_Edit_Bay.Distance(aArray, aArray2)
                        ' When a new longest segment is found, the previous longest and its grade
                        ' move to second place before the new one is measured.
                        If dummy_aGrade > d1 Then
                            If i <> 0 Then
                                d2 = d1
                                hDistance = avGrade
                            End If
                            d1 = dummy_aGrade
                            HighestV1 = oSurface.FindElevationAtXY(x1, y1)
                            LowestV1 = oSurface.FindElevationAtXY(X3, y3)
                            If HighestV1 > LowestV1 Then
                                pt1 = HighestV1
                                pt2 = LowestV1
                            Else
                                pt2 = HighestV1
                                pt1 = LowestV1
                            End If
                            ' The grade is the absolute elevation difference between the segment
                            ' ends over its plan length: ends at 10.4 and 10.0 on a segment 20
                            ' long give 0.02.
                            Grade = Math.Abs(pt1 - pt2)
                            avGrade = Grade / d1
                        Else
                            If dummy_aGrade > d2 Then
                                d2 = dummy_aGrade
                                HighestV1 = oSurface.FindElevationAtXY(x1, y1)
                                LowestV1 = oSurface.FindElevationAtXY(X3, y3)
                                If HighestV1 > LowestV1 Then
                                    pt3 = HighestV1
                                    pt4 = LowestV1
                                Else
                                    pt4 = HighestV1
                                    pt3 = LowestV1
                                End If
                                sDistance = Math.Abs(pt3 - pt4)
                                hDistance = sDistance / d2
                            End If
                        End If
                    Next m

                    ' Adds both grades of this pass; the temporary feature line and the offset
                    ' polyline are deleted before the next pass.
                    Stegs = Stegs + avGrade + hDistance

                    oFC.Delete()
                    obj.Delete()
                Next i

                ' Ten passes of two grades each give 20 values, so this is their mean.
                Answer = Stegs / 20
                GetBestGrade = Answer
            Catch ex As Exception

            End Try

        End If

    End Function

	''' <summary>
	''' Rebuilds Parcel_List from the site's parcels, one row per parcel, and deletes the temporary
	''' objects it creates. Site_List, Use_PN, QC and Button2 all call it, so the rows follow the
	''' current choices. A parcel that throws is left out of the list.
	''' </summary>
	Function Load_Site(ByRef aSite_Name As String, ByRef aBay_Name_Prefix As String, ByRef aOffset As Double)
		Dim oFC As AeccLandFeatureLine
		Dim oFCs As AeccLandFeatureLines
		Dim ptr As Object
		Dim i As Short
		Dim obj As AcadPolyline
		Dim FC As AcadPolyline
		Dim varPoints(0 To 2) As Double
		Dim aThreeD(0 To 2) As Double
		Dim PI As Double
		Dim HGrade As Double
		Dim LGrade As Double
		Dim Length As Double
		Dim MaxDeflection As Double
		Dim DElev As Double
		Dim lin As AcadLine
		Dim BestGrade As Double
		Dim Slope As Double

		Dim acadApp As AcadApplication = CType(Me.ThisDrawing.Application, AcadApplication)
		Dim Autocad As Object = acadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
		If Autocad Is Nothing Then
			MsgBox("Error creating AeccXUiLand.AeccApplication.10.3.", MsgBoxStyle.OkOnly, Nothing)
		Else
            Dim ADoc As Object
            ADoc = Autocad.ActiveDocument
            Dim ADB As Object
            ADB = ADoc.Database
            Dim oSites As AeccSites
            oSites = ADoc.Sites
            Dim oSite As AeccSite
            oSite = ADoc.Sites.Item(aSite_Name)
            Dim oParcels As AeccParcels
            oParcels = oSite.Parcels
            Dim oParcel As AeccParcel
            Dim g As Short
            Dim Highest As Double = -9999
            Dim Lowest As Double = 9999
            Dim oSurfaces As AeccSurfaces
            oSurfaces = ADoc.Surfaces
            Dim Distance(0 To 1) As Object
            Dim Distance1(0 To 1) As Object
            Dim oSurface As AeccSurface
            Dim X1 As Double
            Dim Y1 As Double
            Dim X2 As Double
            Dim Y2 As Double
            Dim X3 As Double
            Dim Y3 As Double
            Dim HingeX As Double
            Dim HingeY As Double
            Dim HVElev As Double
            Dim LVElev As Double
            Dim Hinge_Index As Double
            Dim arrPts() As Double
            Dim iPoint As Short
            Dim kPoint As Short
            Dim aArea As Double
            Dim j, k As Double
            Dim M As Double
            Dim i1 As Double
            Dim i44 As Integer
            Dim Alt_Grade As Double
            Dim compai2 As String

            Open_Global_Settings()
            oSurface = oSurfaces.Item(Base_Surface.Text)
            ' Existing rows are discarded, including any manual edits.
            Parcel_List.Items.Clear()

            compai2 = Open_Settings_File()

            Dim Do_It As Boolean = True
            For i = 0 To oSurfaces.Count - 1
                If (oSurfaces.Item(i).Name = (aBay_Name_Prefix & " (0)")) Then
                    Do_It = False
                End If
            Next i

            If oSites.Item(Site_List.Text).FeatureLines.Count > 0 Then
                Do_It = False
            End If

            g = oSite.Parcels.Count - 1
            For i = 0 To g
                Try
                    oParcel = oSite.Parcels.Item(i)

                    ' Builds the same outline array as Parcel_To_Bay: n start points plus the last
                    ' end point, all with Z at 0.
                    j = oParcel.ParcelLoops.Item(0).Count * 3 - 1
                    ReDim arrPts(j + 3)
                    k = oParcel.ParcelLoops.Item(0).Count * 2 - 1
                    kPoint = 0

                    For iPoint = 0 To oParcel.ParcelLoops.Item(0).Count - 1
                        arrPts(kPoint) = oParcel.ParcelLoops.Item(0).Item(iPoint).StartX
                        arrPts(kPoint + 1) = oParcel.ParcelLoops.Item(0).Item(iPoint).StartY
                        arrPts(kPoint + 2) = 0
                        kPoint = kPoint + 3
                    Next
                    arrPts(kPoint) = oParcel.ParcelLoops.Item(0).Item(oParcel.ParcelLoops.Item(0).Count - 1).EndX
                    arrPts(kPoint + 1) = oParcel.ParcelLoops.Item(0).Item(oParcel.ParcelLoops.Item(0).Count - 1).EndY
                    arrPts(kPoint + 2) = 0
                    aArea = polyArea(arrPts)
                    obj = Me.ThisDrawing.ModelSpace.AddPolyline(arrPts)
                    ' Uses the same area-sign rule for the offset direction as Parcel_To_Bay.
                    If aArea < 0 Then
                        obj.Offset(-aOffset)
                    Else
                        obj.Offset(aOffset)
                    End If

                    ' The offset copy becomes a temporary feature line in the source site and is
                    ' deleted at once. obj, the outline before offsetting, is kept for
                    ' GetBestGrade.
                    FC = Me.ThisDrawing.ModelSpace.Item(Me.ThisDrawing.ModelSpace.Count - 1)
                    oFCs = ADoc.Sites.Item(aSite_Name).FeatureLines
                    oFC = oFCs.AddFromPolyline(FC.ObjectID, "Standard")
                    Dim t1 As Double
                    ' t1 tracks the shortest segment length, starting from 1000000.
                    t1 = 1000000
                    FC.Delete()
                    ptr = oFC.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
                    ' The row name is the parcel name when Use_PN is checked. Otherwise it is the
                    ' prefix text with a 1-based parcel number, for example "Bay (3)" for the
                    ' third parcel.
                    If Use_PN.CheckState = CheckState.Checked Then
                        oFC.Name = oParcel.Name
                    Else
                        oFC.Name = Bay_Name_Prefix.Text & " (" & CStr(i + 1) & ")"
                    End If

                    ' Finds the longest segment, whose length MaxDeflection holds; MaxDeflection
                    ' is reset to 0 after each parcel. Only a new longest segment causes the
                    ' surface to be sampled.
                    For M = 0 To oFC.PointsCount - 1
                        i1 = M * 3
                        X1 = ptr(i1)
                        Y1 = ptr(i1 + 1)
                        Distance(0) = X1
                        Distance(1) = Y1
                        X2 = ptr(i1 + 3)
                        Y2 = ptr(i1 + 4)
                        Distance1(0) = X2
                        Distance1(1) = Y2
                        DElev = frm_Create_Edit_Bay.Distance(Distance, Distance1)
                        If DElev < t1 Then
                            t1 = DElev
                        End If
                        If DElev > MaxDeflection Then
                            MaxDeflection = DElev
                            HGrade = oSurface.FindElevationAtXY(X1, Y1)
                            LGrade = oSurface.FindElevationAtXY(X2, Y2)
                            ' The hinge is the higher end. Ends at 12.3 and 11.8 put it at vertex
                            ' M, and the reverse order puts it at M+1; X3, Y3 and LVElev take the
                            ' other end.
                            If HGrade > LGrade Then
                                HingeX = ptr(i1)
                                HingeY = ptr(i1 + 1)
                                HVElev = HGrade
                                Hinge_Index = M
                                X3 = ptr(i1 + 3)
                                Y3 = ptr(i1 + 4)
                                LVElev = LGrade
                            Else
                                HingeX = ptr(i1 + 3)
                                HingeY = ptr(i1 + 4)
                                Hinge_Index = M + 1
                                LVElev = HGrade
                                X3 = ptr(i1)
                                Y3 = ptr(i1 + 1)
                                HVElev = LGrade
                            End If

                        End If
                    Next M

                    ' GetBestGrade receives the outline before offsetting and the longest segment
                    ' length as the bay length. A nonzero result replaces the longest-edge grade
                    ' below.
                    BestGrade = GetBestGrade(aSite_Name, obj, oSurface, MaxDeflection)
                    obj.Delete()

                    ' PI is the rise over the run of the longest edge: elevations 10.5 and 10.0
                    ' over a length of 25 give 0.02.
                    Length = Math.Abs(HVElev - LVElev)
                    PI = Length / MaxDeflection
                    MaxDeflection = 0
                    varPoints(0) = HingeX
                    varPoints(1) = HingeY
                    aThreeD(0) = X3
                    aThreeD(1) = Y3

                    ' Slope is the run per unit rise times 100, rounded with halves away from
                    ' zero. PI 0.03 gives 3333.33, which rounds to 3333, and column 5 then shows
                    ' 33.33.
                    Slope = CDbl(CStr(1 / PI * 100))

                    Slope = System.Math.Round(Slope, 0, MidpointRounding.AwayFromZero)
                    ' A grade that formats as 0.000 percent is replaced by 0.0001 before listing,
                    ' unless GetBestGrade overrides it.
                    If FormatNumber(PI * 100, 3) = "0.000" Then
                        PI = 0.0001
                    End If

                    If BestGrade = 0 Then
                    Else
                        PI = BestGrade
                    End If

                    ' A temporary line from the hinge to the low end supplies the bearing through
                    ' its Angle; the line is deleted once the row is added.
                    lin = Me.ThisDrawing.ModelSpace.AddLine(varPoints, aThreeD)

                    ' ListView SubItems(0) is the item text, so each Add below takes the next
                    ' index. The indexes are: 1 area, 2 bearing in degrees, 3 grade percent, 4
                    ' nearest alternate grade, 5 slope, 6 high and 7 low elevation, 8 label style,
                    ' 9 arrow style, 10 and 11 flags, 12 parcel name, 13 hinge index, 14 and 15
                    ' low-end X,Y, 16 point count, 17 and 18 hinge X,Y. Parcel_To_Bay and Button5
                    ' read these positions.
                    With Parcel_List.Items.Add(oFC.Name)
                        .SubItems.Add(FormatNumber(oParcel.Statistics.Area, CInt(Global_Settings.Decimal_Places)))
                        ' Angle is in radians; 57.2957795 is 180 divided by pi.
                        .SubItems.Add(FormatNumber(lin.Angle * 57.2957795, CInt(Global_Settings.Decimal_Places)))

                        .SubItems.Add(FormatNumber(PI * 100, 3))

                        ' From here on PI is the grade in percent, rounded to 3 decimals, so it
                        ' can be compared with the alternate grades.
                        PI = CDbl(FormatNumber(PI * 100, 3))
                        Dim best As Double
                        Dim diff1 As Double
                        Dim diff As Double
                        best = 100
                        diff = 1000000

                        Try

                            ' Chooses the nonzero numeric alternate grade closest to PI among
                            ' slots 0 to 18 of the selected set; on a tie the first one is kept.
                            ' With PI 2.345 and grades 1, 2, 3 the differences are 1.345, 0.345
                            ' and 0.655, so 2 is chosen. With no usable set the index error is
                            ' caught and best stays 100.
                            Dim altIdx As Integer = Selected_Alt_Grade_Index()
                            For i44 = 0 To 18
                                If IsNumeric(aAlternate_Grades(altIdx).aGrades(i44)) Then
                                    Alt_Grade = CDbl(aAlternate_Grades(altIdx).aGrades(i44))
                                    If Alt_Grade = 0 Then
                                    Else
                                        diff1 = Math.Abs(PI - Alt_Grade)
                                        If diff1 < diff Then
                                            diff = diff1
                                            best = Alt_Grade
                                        End If
                                    End If
                                End If
                            Next i44
                        Catch ex As Exception

                        End Try
                        .SubItems.Add(CStr(best))
                        .SubItems.Add(CStr(Slope / 100))
                        .SubItems.Add(FormatNumber(HVElev, CInt(Global_Settings.Decimal_Places)))
                        .SubItems.Add(FormatNumber(LVElev, CInt(Global_Settings.Decimal_Places)))

                        .SubItems.Add(Global_Settings.BL_Style)

                        .SubItems.Add(Global_Settings.BA_Arrow)
                        ' Flags for columns 10 and 11. With QC checked, "Q" keeps labels on but
                        ' skips point-group labels in Parcel_To_Bay, and "N" turns the best-fit
                        ' search off. Without QC both flags are "Y".
                        If QC.Checked Then
                            .SubItems.Add("Q")
                            .SubItems.Add("N")
                        Else
                            .SubItems.Add("Y")
                            .SubItems.Add("Y")
                        End If
                        .SubItems.Add(oParcel.Name)
                        .SubItems.Add(CStr(Hinge_Index))
                        .SubItems.Add(CStr(X3))
                        .SubItems.Add(CStr(Y3))
                        .SubItems.Add(CStr(oFC.PointsCount))
                        .SubItems.Add(CStr(HingeX))
                        .SubItems.Add(CStr(HingeY))

                    End With
                    ' Removes the temporary line and the temporary feature line, so the drawing
                    ' keeps no objects from this pass.
                    lin.Delete()
                    oFC.Delete()
                Catch ex As Exception

                End Try
            Next i
        End If

    End Function

    ''' <summary>
    ''' Returns the signed shoelace area of the flat x,y,z array, stepping i by 3 over
    ''' arrPts(i)*arrPts(i+4) - arrPts(i+1)*arrPts(i+3), plus the closing term. Callers use only the
    ''' sign of the result, to choose the offset direction. On Error Resume Next lets an
    ''' out-of-range index skip its term instead of throwing.
    ''' </summary>
    Function polyArea(ByRef arrPts() As Double) As Double
        On Error Resume Next
        Dim i As Short
        Dim j As Short
        Dim iPoint As Short
        Dim total As Double

        j = LBound(arrPts)
        i = UBound(arrPts)

        ' Worked example: the unit square (0,0), (1,0), (1,1), (0,1), (0,0) fills 15 slots with
        ' UBound 14. iPoint takes 0, 3, 6 and 9, giving terms 0, 1, 1 and 0; the closing term is
        ' 0, so the area is 1.
        For iPoint = j To i - 5 Step 3
            total = total + arrPts(iPoint) * arrPts(iPoint + 4) - arrPts(iPoint + 1) * arrPts(iPoint + 3)
        Next

        ' The closing term pairs the last point (i-2, i-1) with the first; it is zero when the
        ' last point equals the first.
        total = total + arrPts(i - 2) * arrPts(1) - arrPts(i - 1) * arrPts(0)

        polyArea = total / 2
    End Function

    ' Maps the Alt_Grades position to the aAlternate_Grades index, skipping unnamed sets as Init does.
    Private Function Selected_Alt_Grade_Index() As Integer
        ' Returns -1 when nothing is selected or the selected position has no matching named set.
        ' Load_Site then indexes with -1, and its Try leaves the best grade at 100.
        If Alt_Grades.SelectedIndex < 0 Then Return -1
        Dim named As Integer = -1
        Dim n9 As Integer
        For n9 = 0 To 45
            If Not (aAlternate_Grades(n9).aName = "") Then
                named = named + 1
                If named = Alt_Grades.SelectedIndex Then Return n9
            End If
        Next
        Return -1
    End Function

    Private Sub Convert_Parcel_To_Bay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Fills the form's choice lists from the active drawing and from the loaded alternate-grade
    ''' sets, then selects a default in each list.
    ''' </summary>
    Function Init()
        Dim acadApp As AcadApplication = CType(Me.ThisDrawing.Application, AcadApplication)
        Dim Autocad As Object = acadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If Autocad Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3.", MsgBoxStyle.OkOnly, Nothing)
        Else
            Dim ADoc As Object
            ADoc = Autocad.ActiveDocument
            Dim ADB As Object
            ADB = ADoc.Database
            Dim oSite As AeccSite
            Dim oSites As AeccSites
            oSites = ADoc.Sites
            Dim oSurfaces As AeccSurfaces
            Open_Global_Settings()

            ' HP and GAP offer the same six choices; HP defaults to highest elevation and GAP to
            ' lowest elevation.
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

                Dim n9 As Short
                ' Only named slots 0 to 45 are listed, in order, which Selected_Alt_Grade_Index
                ' relies on; the last named set ends up selected.
                For n9 = 0 To 45
                    If aAlternate_Grades(n9).aName = "" Then
                    Else
                        Alt_Grades.Items.Add(aAlternate_Grades(n9).aName)
                        Alt_Grades.Text = aAlternate_Grades(n9).aName
                    End If
                Next
            Catch ex As Exception

            End Try

            Dim aPointGroups As AeccPointGroups

            Dim i As Short
            Dim n As Short
            Dim [Partial] As String

            oSurfaces = ADoc.Surfaces

            Base_Surface.Items.Clear()


            ' Base surfaces are those whose description starts with "N-" in any letter case; the
            ' last match is selected.
            For i = 0 To oSurfaces.Count - 1
                [Partial] = Mid(oSurfaces.Item(i).Description, 1, 2)
                [Partial] = UCase([Partial])
                If [Partial] = "N-" Then
                    Base_Surface.Items.Add(oSurfaces.Item(i).Name)
                    Base_Surface.Text = oSurfaces.Item(i).Name
                End If
            Next i

            For Each oSite In oSites
                Site_List.Items.Add(oSite.Name)
            Next
            ' Selects the first site. Setting Text can raise SelectedIndexChanged, which rebuilds
            ' the parcel list.
            Site_List.Text = oSites.Item(0).Name

            aPointGroups = ADoc.PointGroups

            LPointGroup.Items.Clear()
            For n = 0 To aPointGroups.Count - 1
                Try
                    LPointGroup.Items.Add(aPointGroups.Item(n).Name)
                Catch ex As Exception

                End Try

            Next n
            ' With no point groups, the caught error leaves the text unset.
            Try
                LPointGroup.Text = aPointGroups.Item(0).Name
            Catch ex As Exception

            End Try

        End If

    End Function

    ''' <summary>
    ''' Opens the create/edit bay form, recreating it if it was closed, after reloading the settings
    ''' file.
    ''' </summary>
    Private Sub CommandButton21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandButton21.Click
        If frm_Create_Edit_Bay.IsDisposed Then
            frm_Create_Edit_Bay = New Create_Edit_Bay
        End If
        Open_Settings_File()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Create_Edit_Bay)
    End Sub

    Private Sub Parcel_List_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Changing the site rebuilds the parcel list for the new site.
    ''' </summary>
    Private Sub Site_List_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Site_List.SelectedIndexChanged
        Dim RetVal As String
        RetVal = Load_Site(Site_List.Text, Bay_Name_Prefix.Text, CDbl(Offset_Distance.Text))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Rebuilds the rows so that their names follow the Use_PN checkbox; manual edits are lost.
    ''' </summary>
    Private Sub Use_PN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Use_PN.CheckedChanged
        Dim RetVal As String
        Try
            RetVal = Load_Site(Site_List.Text, Bay_Name_Prefix.Text, CDbl(Offset_Distance.Text))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Base_Surface_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Base_Surface.SelectedIndexChanged

    End Sub

    Private Sub Bay_Name_Prefix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bay_Name_Prefix.TextChanged

    End Sub

    ''' <summary>
    ''' Opens the entry editor. For one selected row it fills the name, bearing (column 2), arrow
    ''' (9), label style (8) and grade (3), and checks best-fit (11) and labels (10) when those
    ''' columns are "Y". For several rows it disables the name and sets both style lists to their
    ''' first item. With no selection nothing opens.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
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
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Edit_Parcel_Entry)
        Else
            If Parcel_List.SelectedItems.Count > 1 Then
                frm_Edit_Parcel_Entry.aBay_Name.Text = "(Multiple)"
                frm_Edit_Parcel_Entry.aBay_Name.Enabled = False
                frm_Edit_Parcel_Entry.BA_Arrow.Text = CStr(frm_Edit_Parcel_Entry.BA_Arrow.Items(0))
                frm_Edit_Parcel_Entry.BL_Style.Text = CStr(frm_Edit_Parcel_Entry.BL_Style.Items(0))
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Edit_Parcel_Entry)
            End If
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            Dim i As Integer
            ' Stepping i back re-examines the row that moved into the removed slot. The loop bound
            ' was fixed before any removal, so running past the shorter list throws, and the Catch
            ' ends the loop.
            For i = 0 To Parcel_List.Items.Count - 1
                If Parcel_List.Items(i).Selected = True Then
                    Parcel_List.Items.Remove(Parcel_List.Items(i))
                    i = i - 1
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Parcel_List_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parcel_List.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Counts ticks in aTime and shows the count as the form title.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        aTime = aTime + 1
        Me.Text = aTime
    End Sub

    ''' <summary>
    ''' Same tick count and title update as Timer1_Tick, sharing aTime.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        aTime = aTime + 1
        Me.Text = aTime
    End Sub

    Private Sub Surface_Frame_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Surface_Frame.Enter

    End Sub

    Private Sub Alt_Grades_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Alt_Grades.SelectedIndexChanged

    End Sub

    Private Sub LPointGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LPointGroup.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Rebuilds the parcel list with the current site, prefix and offset.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim RetVal As String
        RetVal = Load_Site(Site_List.Text, Bay_Name_Prefix.Text, CDbl(Offset_Distance.Text))
    End Sub

    Private Sub aUSEPG_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles aUSEPG.CheckedChanged

    End Sub

    ''' <summary>
    ''' Rebuilds the rows so that columns 10 and 11 follow the new QC state; manual edits are lost.
    ''' </summary>
    Private Sub QC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QC.CheckedChanged
        Dim RetVal As String
        RetVal = Load_Site(Site_List.Text, Bay_Name_Prefix.Text, CDbl(Offset_Distance.Text))
    End Sub

    ''' <summary>
    ''' Shows advice when the option is turned on; Parcel_To_Bay then checks ChkUseBestBearing on
    ''' the grading form for each bay.
    ''' </summary>
    Private Sub UseBB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseBB.CheckedChanged
        If UseBB.Checked Then
            MsgBox("If you are using this option, than it is recommended that you set the calculation grid size to 5 or lower.", MsgBoxStyle.Information)
        End If
    End Sub
End Class
