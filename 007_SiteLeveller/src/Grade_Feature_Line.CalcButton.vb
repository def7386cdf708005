' Event handlers and helpers for a form that grades a design surface along a feature line in
' AutoCAD Civil 3D. The handlers recalculate and balance earthworks, zoom the view, let the user
' pick a hinge point or the surface extents in the drawing, and append to an event log.
' Calc_Button runs the full calculation: it loads settings, fits the bay, and recalculates volumes
' before adding labels, arrows and elevation text. All of them share state through this form's
' controls, Global_Settings, the other forms held in Forms_Definition, and the ThisDrawing
' document. Calc_Button and the hinge pick expect g_oDocument and oFeature to have been set
' beforehand.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput

Imports Autodesk.AECC.Interop
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand


Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Computes volumes on a square grid of Global_Settings.GS spacing, balances the earthworks,
    ''' then recomputes volumes on the Calc_Settings grid. tmpCutVol and the first tmpFillVol are
    ''' overwritten each time, so the visible results are Surface_Adjust and whatever the called
    ''' methods and Save_Grade_Form store.
    ''' </summary>
    Private Sub CommandButton27_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton27.Click
        Save_Grade_Form()
        Open_Global_Settings()
        Dim tmpCutVol As Double
        Dim AcadApp As Object = ThisDrawing.Application
        Dim tmpFillVol As Double

        ' In slope mode, a 1:n slope becomes a percent grade, for example 1:50 gives (1/50)*100 =
        ' 2. The label is then switched so the conversion runs only once.
        If Change_GS.Text = "Slope           -1:" Then
            a_Grade.Text = (1 / a_Slope1.Text) * 100
            Grade_Sign.Visible = True
            Change_GS.Text = "Grade            -"
        End If

        Me.Text = "Calculating Volumes..."

        ' Copies the surface names into the Create/Edit Bay form's controls before its grid and
        ' volume methods are called. The design list is cleared first so that it holds exactly one
        ' entry.
        Forms_Definition.frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
        Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
        Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text

        ' The first grid passes GS as both the X and the Y spacing.
        tmpCutVol = Forms_Definition.frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Global_Settings.GS, Global_Settings.GS, Design_Surface.Text, "1", Natural_Surface.Text)
        tmpCutVol = Save_Grade_Form()

        tmpCutVol = Forms_Definition.frm_Create_Edit_Bay.Volume_Output("1", Design_Surface.Text, "A")
        tmpCutVol = Save_Grade_Form()

        Me.Text = "Calculating Balance..."
        tmpFillVol = Forms_Definition.frm_Create_Edit_Bay.Balance_Earthworks

        ' FormatNumber returns text rounded to two decimals, which converts back to Double. The
        ' zero test is therefore on the rounded value, so 0.004 reports the surface as balanced.
        tmpFillVol = FormatNumber(tmpFillVol, 2)

        If tmpFillVol = 0 Then
            Surface_Adjust.Text = "Surface is balanced."
        Else
            Surface_Adjust.Text = "Adjust Surface by " & CStr(tmpFillVol) & " to achieve best fit."
        End If
        tmpCutVol = Save_Grade_Form()

        ' Volumes are rebuilt after balancing, now with the separate CG_X and CG_Y spacings from
        ' Calc_Settings.
        Me.Text = "Re-calculating Volumes..."

        Forms_Definition.frm_Create_Edit_Bay.Natural_Surface.Text = Natural_Surface.Text
        Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Items.Clear()
        Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Items.Add(Design_Surface.Text)
        Forms_Definition.frm_Create_Edit_Bay.Design_Surface.Text = Design_Surface.Text

        tmpCutVol = Forms_Definition.frm_Create_Edit_Bay.Create_Grid_For_Calc_FASTER(Calc_Settings.CG_X, Calc_Settings.CG_Y, Design_Surface.Text, "1", Natural_Surface.Text)
        tmpCutVol = Forms_Definition.frm_Create_Edit_Bay.Volume_Output("1", Design_Surface.Text, "A")

        tmpCutVol = Save_Grade_Form()

        Me.Text = "Create/Edit Bay"


    End Sub


    ''' <summary>
    ''' Connects to the Civil application through its versioned ProgID and stores g_oCivilApp and
    ''' g_oDocument, which Calc_Button later reads for point groups. It then zooms either to the bay
    ''' centre or to the design surface.
    ''' </summary>
    Private Sub CommandButton28_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton28.Click
        Dim PT(2) As Double
        Dim zScale As Double
        g_oCivilApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        Else
            g_oDocument = g_oCivilApp.ActiveDocument
        End If

        Dim oSurfaces As AeccSurfaces
        Dim oSurface As AeccSurface
        oSurfaces = g_oDocument.Surfaces ' get Surfaces
        ' Looks up the design surface by the name typed in the Design_Surface control.
        oSurface = g_oDocument.Surfaces.Item(Design_Surface.Text) ' get Surface

        If FL.Checked = True Then
            PT(0) = aCenter_X.Text
            PT(1) = aCenter_Y.Text
            PT(2) = 0

            ' The bay centre view uses zoom scale 50. The surface view below uses 100.
            zScale = 50

            ThisDrawing.Application.ZoomCenter(PT, zScale)
        Else

            Dim Corners As Object
            ' Only the first two values of the surface's Points array are used, as the X and Y of
            ' the zoom centre.
            Corners = oSurface.Points

            PT(0) = Corners(0)
            PT(1) = Corners(1)
            PT(2) = 0

            zScale = 100

            ThisDrawing.Application.ZoomCenter(PT, zScale)
        End If

    End Sub
    Private Sub CommandButton29_Click()

    End Sub
    ''' <summary>
    ''' The user picks a point, and a closed square of half-width Pick_Tolerance is drawn around it.
    ''' Each vertex of the feature line whose display name matches FL_Display is tested against that
    ''' square. For example, a pick at (100,200) with tolerance 0.5 gives the corners (99.5,199.5),
    ''' (99.5,200.5), (100.5,200.5) and (100.5,199.5).
    ''' </summary>
    Private Sub CommandButton3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton3.Click

        Dim BF_Point(2), tmpVertices(9) As Double
        Dim g_oPoint As Autodesk.AutoCAD.Interop.Common.AcadPoint
        Dim PIPointcount As Short
        Dim tmpDescrip As String
        Dim tempType As String
        Dim lngt As Object
        Dim Small_Item As Integer
        Dim arr_Point As Short
        Dim NewFLine As Autodesk.AutoCAD.Interop.Common.AcadLWPolyline
        Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor
        Dim pPtRes, AcadPoint As Object
        Dim counter As Short

        Open_Global_Settings()

        lngt = Global_Settings.Pick_Tolerance

        'Creates a box around the picked point.
        'Loops through feature lines, get points from feature line into array
        'Calls Pt is in LWP function, returns boolean value, 1 if true.
        'Assigns value to hinge point dropdown.

        Find_Hinge.Text = 1

        ' Editor interaction runs while the modeless form is hidden. The Using block ends it even
        ' when the pick fails.
        Using pStartUserInteraction As EditorUserInteraction = ed.StartUserInteraction(Forms_Definition.frm_Grade_Feature_Line.Handle)
            Me.Hide()

            Try
                AcadPoint = ThisDrawing.Utility.GetPoint(, "Select Hinge Point: ")

                '*******Create Polygon*************

                BF_Point(0) = AcadPoint(0) - lngt 'X-
                BF_Point(1) = AcadPoint(1) - lngt 'Y-

                tmpVertices(0) = BF_Point(0)
                tmpVertices(1) = BF_Point(1)

                BF_Point(0) = AcadPoint(0) - lngt 'X-
                BF_Point(1) = AcadPoint(1) + lngt 'Y+

                tmpVertices(2) = BF_Point(0)
                tmpVertices(3) = BF_Point(1)

                BF_Point(0) = AcadPoint(0) + lngt 'X+
                BF_Point(1) = AcadPoint(1) + lngt 'Y+

                tmpVertices(4) = BF_Point(0)
                tmpVertices(5) = BF_Point(1)

                BF_Point(0) = AcadPoint(0) + lngt 'X+
                BF_Point(1) = AcadPoint(1) - lngt 'Y-

                tmpVertices(6) = BF_Point(0)
                tmpVertices(7) = BF_Point(1)

                BF_Point(0) = AcadPoint(0) - lngt 'X-
                BF_Point(1) = AcadPoint(1) - lngt 'Y-

                tmpVertices(8) = BF_Point(0)
                tmpVertices(9) = BF_Point(1)

                ' Ten doubles make five 2D vertices. The last vertex repeats the first, so the
                ' square is closed for PtIsInsideLWP.
                NewFLine = ThisDrawing.ModelSpace.AddLightWeightPolyline(tmpVertices)
                '*******************************************

                Dim objFL As AeccLandFeatureLine
                Dim selectionSet As AcadSelectionSet
                Dim obj As Object
                Dim objCollection As Object = Nothing

                selectionSet = SetSelection("*FEATURE*")

                ' If several feature lines share the display name, the last one in the selection
                ' set supplies the points.
                For Small_Item = 0 To selectionSet.Count - 1
                    obj = selectionSet.Item(Small_Item)
                    tempType = obj.ObjectName

                    If tempType = "AeccDbFeatureLine" Then
                        objFL = obj
                        If objFL.DisplayName = FL_Display.Text Then
                            objCollection = objFL.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
                            PIPointcount = objFL.PointsCount
                        End If
                    End If
                Next

                ' GetPoints returns a flat X,Y,Z array, so counter advances by 3 per vertex. If no
                ' line matched, PIPointcount stays 0 and the loop below does not run.
                counter = 0

                For arr_Point = 0 To PIPointcount - 1
                    Try
                        BF_Point(0) = objCollection(counter)
                        BF_Point(1) = objCollection(counter + 1)

                        ' When more than one vertex lies inside the square, the last one wins. Its
                        ' index selects the same entry in Hinge_Point_Ch and is written to jHP.
                        If Forms_Definition.frm_Create_Edit_Bay.PtIsInsideLWP(BF_Point, NewFLine) = True Then
                            Hinge_Point_Ch.Text = Hinge_Point_Ch.Items(arr_Point).ToString
                            jHP.Text = arr_Point
                        End If
                        counter = counter + 3
                    Catch ex As Exception
                    End Try
                Next

                ' Set only when the pick succeeds; a cancelled pick skips this line.
                No_Update.Text = 1
            Catch ex As System.Runtime.InteropServices.COMException
                ' The pick was cancelled.
            Finally
                ' The temporary square is removed so it does not remain in model space, also when
                ' something fails, and the form comes back.
                If NewFLine IsNot Nothing Then NewFLine.Delete()
                Application.ShowModelessDialog(Forms_Definition.frm_Grade_Feature_Line)
            End Try
        End Using

    End Sub
    Private Sub CommandButton2_Click()


    End Sub
    Private Sub CommandButton30_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton30.Click

    End Sub

    ''' <summary>
    ''' Stores two picked corners as the defined boundary and sets Defined_BDY to "1". Any
    ''' exception, such as Esc on either pick, leaves all five controls unchanged.
    ''' </summary>
    Private Sub CommandButton32_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton32.Click

        Dim objSurfaceMin As Object
        Dim objSurfaceMax As Object
        Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor

        Using pStartUserInteraction As EditorUserInteraction = ed.StartUserInteraction(Forms_Definition.frm_Grade_Feature_Line.Handle)

            Me.Hide()
            ' Esc on either pick leaves the extents as they were; the form comes back below.
            Try
                objSurfaceMin = ThisDrawing.Utility.GetPoint(, "Select Bottom Left Surface Extent: ")
                objSurfaceMax = ThisDrawing.Utility.GetPoint(, "Select Top Right Surface Extent: ")

                Defined_BDY.Text = "1"
                DF1X.Text = objSurfaceMin(0)
                DF1Y.Text = objSurfaceMin(1)
                DF2X.Text = objSurfaceMax(0)
                DF2Y.Text = objSurfaceMax(1)
            Catch ex As Exception
            End Try

        End Using

        ' The form is saved before and after it is shown again, so the stored values match the
        ' controls either way.
        Save_Grade_Form()
        Application.ShowModelessDialog(Forms_Definition.frm_Grade_Feature_Line)

        Save_Grade_Form()

    End Sub

    Private Sub CommandButton33_Click()

    End Sub

    ''' <summary>
    ''' Recreates the events form if it has been disposed. Each entry is appended as a new line with
    ''' a timestamp and " - " before the message.
    ''' </summary>
    Public Sub Add_Event(ByVal TextString As String)

        If Forms_Definition.frm_Events.IsDisposed Then
            Forms_Definition.frm_Events = New Events
        End If

        Forms_Definition.frm_Events.Event_Text.Text = Forms_Definition.frm_Events.Event_Text.Text & vbCrLf & Now.ToString & " - " & TextString

    End Sub

    ''' <summary>
    ''' Runs the full bay calculation in a fixed order: settings, volumes, checks, best fit, a
    ''' reload and second volume pass, labels, arrow, elevation text, then saving the bay. Every
    ''' path, including a failed check, reaches Save_Current_Bay_Information.
    ''' </summary>
    Public Function Calc_Button()

        Dim tmpText As String
        Dim NewOBJECTS(1) As Short
        Dim Cord(2) As Double
        Dim Bay_Cycle_count, CYcle, i As Short
        Dim Dim_Cords(2) As Double
        Dim NewXDATA(1) As Object

        Open_Settings_File()
        Save_Settings_File()
        Set_Paths_Registry()
        Open_Label_Styles()
        Open_Table_Styles()
        Open_Bay_Arrow_Styles()
        Open_Settings_File()
        Open_Global_Settings()

        Design_Surface.Text = Change_Bay.Text

        ' The grade is forced to 0 whenever L2 is unchecked.
        If L1.Checked = True And L2.Checked = False Then
            a_Grade.Text = 0
        End If

        If L1.Checked = False And L2.Checked = False Then
            a_Grade.Text = 0
        End If

        ' This first volume pass runs before the surface checks, so it also runs when no base
        ' surface is set.
        tmpText = Calculate_Volumes(Design_Surface.Text, Natural_Surface.Text)

        If Natural_Surface.Text = "" Then
            tmpText = MsgBox("No Base Surface has been set. Set the Base Surface before running this command.", MsgBoxStyle.Information, "Site Leveller")
            GoTo Skip_Form_Checks
        End If

        If Grade_Angle.Text = "Not Set" Then
            tmpText = MsgBox("Grade Angle not set.", MsgBoxStyle.Information, "Site Leveller")
            GoTo Skip_Form_Checks
        End If

        Bay_Best_Fit()

        Dim currDesignSurface As String = Design_Surface.Text

        If Change_GS.Text = "Slope           -1:" Then
            a_Grade.Text = (1 / a_Slope1.Text) * 100
            Grade_Sign.Visible = True
            Change_GS.Text = "Grade            -"
        End If

        Load_Grade_Form(currDesignSurface)

        'load grade form again to ensures design and natural surface are correct

        tmpText = Calculate_Volumes(Design_Surface.Text, Natural_Surface.Text)
        'Must come after best_fit, do not move this command!!!!

        'IDS-94831, only add bay labels if option is selected
        Try
            If Global_Settings.Bay_Labels = True Then
                ' Scans the 123 stored label styles for the configured name. The last match wins,
                ' and with no match CYcle stays at its initial 0.
                For Bay_Cycle_count = 0 To 122
                    If Global_Settings.BL_Style = LForm_Label_Styles(Bay_Cycle_count).LS_Name Then CYcle = Bay_Cycle_count
                Next Bay_Cycle_count

                Dim PointGrp As AeccPointGroup
                Dim PointGrps As AeccPointGroups
                PointGrps = g_oDocument.PointGroups
                ' The point group is looked up only when UsePG is on. Any failure in this block
                ' silently skips all bay labels.
                If Forms_Definition.frm_Outputs.UsePG.Checked = True Then PointGrp = PointGrps.Item(Forms_Definition.frm_Outputs.Point_Group_List.Text)

                Text = "Applying Bay Labels..."

                Forms_Definition.frm_Create_Edit_Bay.Volume_Center = False

                ' Both branches place labels and then update point selection labels. With UsePG
                ' on, the named point group is passed to Label_Bay_PG.
                If Forms_Definition.frm_Outputs.UsePG.Checked = True Then
                    Forms_Definition.frm_Grade_Feature_Line.Label_Bay_PG(CYcle, PointGrp, True) 'IDS95269
                    Call Update_PointSEL_Labels(Design_Surface.Text, CYcle)
                Else
                    Forms_Definition.frm_Create_Edit_Bay.Generate_Labels(Design_Surface.Text, CYcle, False, False, True)
                    Call Update_PointSEL_Labels(Design_Surface.Text, CYcle)
                End If

            End If


        Catch ex As Exception
            ' Some error not important
        End Try

        Load_Grade_Form(currDesignSurface)
        Text = "Finalising..."

        Try

            If Global_Settings.Bay_Arrow = True And FL.Checked = True Then
                Text = "Applying Bay Arrow..."
                ' CYcle is reused here. An arrow name with no match gives 0.
                CYcle = 0
                ' The arrow style is found by name the same way as the label style, over indices 0
                ' to 122.
                For Bay_Cycle_count = 0 To 122
                    If Global_Settings.BA_Arrow = LForm_Bay_Arrow_Styles(Bay_Cycle_count).Bay_Arrow_Name Then CYcle = Bay_Cycle_count
                Next Bay_Cycle_count

                tmpText = Forms_Definition.frm_Outputs.Generate_Bay_Arrows(Design_Surface.Text, CYcle, False, True)


                Save_Grade_Form()

            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

        'Add Bay Elevation Labels
        Try
            Load_Grade_Form(currDesignSurface) 'Added to correct error on Bay Arrow when creating a bay over 8 point
            If Global_Settings.Bay_Elevations = True And FL.Checked = True Then
                Text = "Applying Bay Elevation Text..."

                'Find the Existing BayText and Delete
                Dim g_MsText As Object
                Dim oOBJECT As Object
                Dim i10 As Integer
                Dim AppName2 As Object
                Dim XDataValue10 As Object

                ' Deletes any earlier elevation text for this surface, meaning MText whose second
                ' XData value is the surface name followed by "BE". i10 is stepped back after a
                ' delete because the later items shift down one index. Entities that fail the
                ' XData read are skipped.
                For i10 = 0 To ThisDrawing.ModelSpace.Count - 1
                    Try
                        oOBJECT = ThisDrawing.ModelSpace.Item(i10)
                        Dim tempType As String

                        tempType = oOBJECT.ObjectName

                        If tempType = "AcDbMText" Then
                            g_MsText = oOBJECT

                            g_MsText.GetXData("", AppName2, XDataValue10)

                            If IsNothing(XDataValue10) Then

                            ElseIf XDataValue10(1) = Design_Surface.Text & "BE" Then
                                g_MsText.Delete()
                                i10 = i10 - 1
                            End If

                        End If

                    Catch
                        'another entity, skip to next
                    End Try

                Next i10

                '*** Add Bay Elevation ***
                Dim Point_Count As Short
                Dim p11 As Object

                ' oFeature, tempV and i are declared outside this method. i starts at 0 on each
                ' call and moves 3 per vertex, through X, Y and Z.
                p11 = oFeature
                tempV = p11.GetPoints()
                Point_Count = p11.PIPointsCount

                ' One MText of height 20 is placed at each PI point's X,Y, showing its Z to two
                ' decimals with "m", for example 12.3 becomes "12.30m".
                For Bay_Cycle_count = 0 To Point_Count - 1

                    Cord(0) = tempV(i)
                    Cord(1) = tempV(i + 1)
                    Cord(2) = 0

                    ' XData group code 1001 carries the application name "Land Form", and 1000
                    ' carries the tag string that the deletion loop above matches.
                    NewOBJECTS(0) = 1001
                    NewOBJECTS(1) = 1000
                    NewXDATA(0) = "Land Form"
                    'Build in Bay Elevation Text Style.
                    NewXDATA(1) = Design_Surface.Text & "BE"

                    Dim mBET As AcadMText
                    mBET = ThisDrawing.ModelSpace.AddMText(Cord, 20, FormatNumber(tempV(i + 2), 2) & "m")
                    mBET.SetXData(NewOBJECTS, NewXDATA)
                    mBET.StyleName = Global_Settings.BE_Style
                    mBET.Layer = Global_Settings.Bay_Z_Layers
                    mBET.Update()

                    i = i + 3
                Next Bay_Cycle_count

            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

        Me.Text = "Create/Edit Bay"

' The two failed checks jump here, skipping best fit and all output, but the bay information is
' still saved.
Skip_Form_Checks:

        Save_Current_Bay_Information()

    End Function

End Class
