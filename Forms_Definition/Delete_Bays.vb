' Removes bays from the active drawing and lists the bays that can be removed. DeleteBay erases
' several things tied to a bay name: feature lines with that name, MText and block inserts whose
' extended data carries the name, inserts tagged with the name plus MAX or MIN, an optional .dat
' file, and last the surface of that name. Init fills Site_List, and choosing a site fills
' ListBox1 with that site's bay surfaces. One button deletes the single bay chosen in
' frm_Bay_Selection; the other deletes every listed bay and then the site. Each routine gets the
' Aecc application object through GetInterfaceObject and stops with a message if that object is
' Nothing.
Partial Public Class Delete_Bays
	
	''' <summary>
	''' Each read wraps whatever document is active in the MDI manager at that moment, so the
	''' routines always act on the current drawing.
	''' </summary>
	Private ReadOnly Property ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument)
        End Get
    End Property		
	
	''' <summary>
	''' Deletes in a fixed order: feature lines, MText, test-point inserts, MAX/MIN inserts, the
	''' .dat file, then the surface. The surface lookup and delete at the end have no Try, so an
	''' error there goes back to the caller.
	''' </summary>
	Public Sub DeleteBay(ByVal aname As String, ByVal DeleteFile As Boolean)
		Dim cadApp As Object									'Sets the AutoCAD Application Object variable
		Dim dwgDB, tinSurf As Object
        cadApp = Me.ThisDrawing.Application
		Dim AeccXApp As Object
		Dim AeccXApp_ActiveDocument As Object
		Dim AeccXApp_ActiveDocument_Database As Object
		Dim objLandFeatureLine As Autodesk.AECC.Interop.Land.AeccLandFeatureLine

        AeccXApp = Me.ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")		'Sets the Autodesk Land Desktop Application Object variable
        If AeccXApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            tinSurf = False
            Exit Sub
        End If
        AeccXApp_ActiveDocument = AeccXApp.ActiveDocument
        AeccXApp_ActiveDocument_Database = AeccXApp_ActiveDocument.Database

        Dim objEnt As Object
        Dim objEntType As String

		Dim AeccXSurfs As Autodesk.AECC.Interop.Land.AeccSurfaces
        AeccXSurfs = AeccXApp_ActiveDocument.Surfaces

        Dim ssSurf As Autodesk.AutoCAD.Interop.AcadSelectionSet
        ssSurf = Nothing


        Dim eTemp As Autodesk.AECC.Interop.Land.AeccTinSurface
		Dim Rule As String
		Dim Found As Boolean
		Dim AeccXSites As Autodesk.AECC.Interop.Land.AeccSites
        Dim Layerlist(0 To 1) As Short
        Dim valuelist(0 To 1) As Object
        Dim ePnt(2) As Double
        Dim AeccXSite As Autodesk.AECC.Interop.Land.AeccSite
        Dim objInsert As Autodesk.AutoCAD.Interop.Common.AcadBlockReference

        Found = False
        AeccXSites = AeccXApp_ActiveDocument.Sites


        'Use the Old selection method for Surface of the Same Name

        Dim LineCnt, LastCnt As Integer

        ' Only selected entities whose ObjectName is AeccDbFeatureLine are acted on below,
        ' whatever else the pattern selects.
        ssSurf = frm_Grade_Feature_Line.SetSelection("*FEATURE*")

        For LineCnt = 0 To ssSurf.Count - 1
            ' An entity that fails to read or cast is skipped silently, so one bad entity does not
            ' stop the scan.
            Try
                objEnt = ssSurf.Item(LineCnt)
                objEntType = objEnt.ObjectName
                If objEntType = "AeccDbFeatureLine" Then
                    objLandFeatureLine = objEnt
                    If objLandFeatureLine.Name = aname Then
                        objLandFeatureLine.Delete()
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
        Try

            ' The set is cleared before it is reused for the MText selection.
            ssSurf.Clear()

            ssSurf = frm_Grade_Feature_Line.SetSelection("MTEXT")

            Dim objMText As Autodesk.AutoCAD.Interop.Common.AcadMText
            LastCnt = ssSurf.Count - 1
            For LineCnt = 0 To LastCnt
                Try
                    objEnt = ssSurf.Item(LineCnt)
                    objEntType = objEnt.ObjectName
                    If objEntType = "AcDbMText" Then
                        objMText = objEnt
                        Dim xtype As Object
                        Dim xData As Object
                        objMText.GetXData("", xtype, xData)
                        ' Entities without extended data are left alone; xData(1), the second
                        ' returned item, must equal the bay name exactly.
                        If IsNothing(xData) Then
                            'do nothing 
                        Else
                            If xData(1) = aname Then
                                objMText.Delete()
                                LastCnt = LastCnt - 1
                                ' Stepping LineCnt back makes the next pass read the same index
                                ' again: after deleting item 3, the next read is item 3.
                                LineCnt = LineCnt - 1
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            ' A failure in selecting or clearing is shown to the user, and the method goes on to
            ' the insert passes.
            MsgBox(ex.Message)
        End Try

        '       Deleting the Test points

        Try


            ssSurf.Clear()

            ' This insert pass matches the bay name exactly; the next pass handles the MAX and MIN
            ' suffixes.
            ssSurf = frm_Grade_Feature_Line.SetSelection("INSERT")

            LastCnt = ssSurf.Count - 1
            For LineCnt = 0 To LastCnt
                Try
                    objEnt = ssSurf.Item(LineCnt)
                    objEntType = objEnt.ObjectName
                    If objEntType = "AcDbBlockReference" Then
                        objInsert = objEnt
                        Dim xtype As Object
                        Dim xData As Object
                        objInsert.GetXData("", xtype, xData)
                        If IsNothing(xData) Then
                        Else
                            If xData(1) = aname Then
                                objInsert.Delete()
                                LastCnt = LastCnt - 1
                                LineCnt = LineCnt - 1
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        ssSurf.Clear()

        ' This pass has no outer Try, so an error from Clear or SetSelection here reaches the
        ' caller before the file and surface are touched.
        ssSurf = frm_Grade_Feature_Line.SetSelection("INSERT")

        LastCnt = ssSurf.Count - 1
        For LineCnt = 0 To LastCnt
            Try
                objEnt = ssSurf.Item(LineCnt)
                objEntType = objEnt.ObjectName
                If objEntType = "AcDbBlockReference" Then
                    objInsert = objEnt
                    Dim xtype As Object
                    Dim xData As Object
                    objInsert.GetXData("", xtype, xData)
                    If IsNothing(xData) Then
                    Else

                        ' For bay "B1" this removes inserts tagged "B1MAX" and "B1MIN"; one tag
                        ' cannot match both checks.
                        If xData(1) = aname & "MAX" Then
                            objInsert.Delete()
                            LastCnt = LastCnt - 1
                            LineCnt = LineCnt - 1
                        End If
                        If xData(1) = aname & "MIN" Then
                            objInsert.Delete()
                            LastCnt = LastCnt - 1
                            LineCnt = LineCnt - 1
                        End If

                    End If
                End If
            Catch ex As Exception
            End Try
        Next

        If DeleteFile Then
            Dim FileName As String
            Dim FinalDatPath As String
            ' Drops the last four characters of the drawing name: "Site.dwg" gives "Site", so the
            ' file checked is Path\Site-SL\B1.dat for bay "B1".
            FileName = Mid$(Me.ThisDrawing.Name, 1, Len(Me.ThisDrawing.Name) - 4)
            FinalDatPath = Me.ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & FileName & "-SL"

            FinalDatPath = FinalDatPath & System.IO.Path.DirectorySeparatorChar & aname & ".dat"
            ' A file that does not exist is skipped, so the surface below is still removed.
            If Len(Dir(FinalDatPath)) > 0 Then Kill((FinalDatPath))
        End If
        ' The surface shares the bay's name and is removed only after every tagged entity is gone.
        eTemp = AeccXSurfs(aname)
        eTemp.Delete()

    End Sub
	
	''' <summary>
	''' After confirmation, scans model space for a feature line whose DisplayName equals the bay
	''' text in frm_Bay_Selection. If none matches, nothing is deleted and the form stays open.
	''' </summary>
	Private Sub CommandButton16_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton16.Click
        Dim cadApp As Object									'Sets the AutoCAD Application Object variable
        Dim dwgDB As Object
        Dim tinSurf As Object
        cadApp = Me.ThisDrawing.Application
        Dim AeccXApp As Object
        Dim AeccXApp_ActiveDocument As Object
        Dim AeccXApp_ActiveDocument_Database As Object
        Dim objLandFeatureLine As Autodesk.AECC.Interop.Land.AeccLandFeatureLine

        AeccXApp = Me.ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")		'Sets the Autodesk Land Desktop Application Object variable
        If AeccXApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            tinSurf = False
            Exit Sub
        End If
        AeccXApp_ActiveDocument = AeccXApp.ActiveDocument
        AeccXApp_ActiveDocument_Database = AeccXApp_ActiveDocument.Database

        Dim objEnt As Object
        Dim objEntType As String

		Dim AeccXSurfs As Autodesk.AECC.Interop.Land.AeccSurfaces
        AeccXSurfs = AeccXApp_ActiveDocument.Surfaces

        Dim eTemp As Autodesk.AECC.Interop.Land.AeccTinSurface
        Dim Rule As String
        Dim Found As Boolean
        Dim AeccXSites As Autodesk.AECC.Interop.Land.AeccSites

        Found = False
        AeccXSites = AeccXApp_ActiveDocument.Sites

        Dim response As String
        Dim LineCnt As Integer

        ' Anything other than Yes leaves the drawing unchanged.
        response = MsgBox("Are you 'sure you want to delete Bay: " & frm_Bay_Selection.Bay_List.Text & "?", vbYesNo)
        If response = vbYes Then
            For LineCnt = 0 To Me.ThisDrawing.ModelSpace.Count - 1
                objEnt = Me.ThisDrawing.ModelSpace.Item(LineCnt)
                If Found = False Then
                    objEntType = objEnt.ObjectName
                    If objEntType = "AeccDbFeatureLine" Then
                        objLandFeatureLine = objEnt
                        If objLandFeatureLine.DisplayName = frm_Bay_Selection.Bay_List.Text Then
                            ' DeleteBay matches on Name while this test uses DisplayName; the file
                            ' flag is True, so the .dat file goes too.
                            DeleteBay((frm_Bay_Selection.Bay_List.Text), True)
                            Found = True
                            ' Once the bay is gone, the bay list is emptied and
                            ' frm_Bay_Selection.Init_Bay_Selection runs before this form closes.
                            frm_Bay_Selection.Bay_List.Items.Clear()
                            frm_Bay_Selection.Init_Bay_Selection()
                            Me.Close()
                            ' Leaving the loop here means DeleteBay runs at most once per click.
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Deletes every bay in ListBox1, then the selected site, then refreshes frm_Bay_Selection and
    ''' tells the user what to do next in Prospector.
    ''' </summary>
    Private Sub CommandButton17_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton17.Click


        Dim cadApp, tinSurf As Object
        cadApp = Me.ThisDrawing.Application
        Dim AeccXApp As Object
        Dim AeccXApp_ActiveDocument As Object
        Dim AeccXApp_ActiveDocument_Database As Object

        AeccXApp = Me.ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")		'Sets the Autodesk Land Desktop Application Object variable
        If AeccXApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            tinSurf = False
            Exit Sub
        End If
        AeccXApp_ActiveDocument = AeccXApp.ActiveDocument
        AeccXApp_ActiveDocument_Database = AeccXApp_ActiveDocument.Database

        Dim AeccXSurfs As Autodesk.AECC.Interop.Land.AeccSurfaces
        AeccXSurfs = AeccXApp_ActiveDocument.Surfaces

        Dim Rule As String
        Dim Found As Boolean
        Dim response As String

        response = MsgBox("Are you sure you want to delete Bays in Site: " & Site_List.Text & "?", vbYesNo)
        If response = vbYes Then

            Dim t As Integer
            For t = 0 To ListBox1.Items.Count - 1
                ' The counter is zero-based: with 5 bays the title runs from "Delete Bay 0 of 5"
                ' to "Delete Bay 4 of 5".
                Me.Text = "Delete Bay " & t & " of " & ListBox1.Items.Count
                ' An error from one bay is reported, and the loop goes on with the remaining bays.
                Try
                    DeleteBay((ListBox1.Items(t).ToString), True)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next
        End If
        ' Answering No ends here, so the site and the bay list stay as they were.
        If response <> vbYes Then Exit Sub

        Try


            Dim AeccXSites As Autodesk.AECC.Interop.Land.AeccSites
            AeccXSites = AeccXApp_ActiveDocument.Sites

            ' Every site deletion step sits in a Try with an empty Catch. Any failure is skipped
            ' silently, and the refresh and message below still run.
            AeccXSites.Item(Site_List.Text).Delete()
            Dim AeccXSite As Autodesk.AECC.Interop.Land.AeccSite
            AeccXSite = AeccXSites.Item(Site_List.Text)
            AeccXSite.Update()
            AeccXSite.Delete()
            AeccXSite.Delete()
            AeccXSite.Delete()
            AeccXSite.Delete()


        Catch ex As Exception
        End Try
        frm_Bay_Selection.Bay_List.Items.Clear()
		frm_Bay_Selection.Init_Bay_Selection()
		' The message asks the user to remove the site in Prospector before running Parcel To Bay
		' again.
		MsgBox("Delete the Site " & Site_List.Text & " from your Prospector before re-processing using the Parcel To Bay command.")
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes the form without deleting anything.
    ''' </summary>
    Private Sub CommandButton4_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton4.Click

        Me.Close()

    End Sub

    Private Sub Site_List_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles Site_List.TextChanged

    End Sub

    Private Sub UserForm_Activate()

    End Sub

    Private Sub UserForm_Click()

    End Sub

    Private Sub Delete_Bays_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Fills the site list and selects the first site; with no site in the drawing the list stays
    ''' empty.
    ''' </summary>
    Function Init()

        Dim cadApp As Object									'Sets the AutoCAD Application Object variable

        Dim AeccXApp As Object
        Dim AeccXApp_ActiveDocument As Object
        Dim AeccXApp_ActiveDocument_Database As Object

        AeccXApp = Me.ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")		'Sets the Autodesk Land Desktop Application Object variable
        If AeccXApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Function
        End If
        AeccXApp_ActiveDocument = AeccXApp.ActiveDocument
        AeccXApp_ActiveDocument_Database = AeccXApp_ActiveDocument.Database
        Dim AeccXSites As Autodesk.AECC.Interop.Land.AeccSites
        AeccXSites = AeccXApp_ActiveDocument.Sites
        Dim AeccXSite As Autodesk.AECC.Interop.Land.AeccSite
        ' Names are appended in collection order, so item 0, chosen below, is the first entry
        ' listed.
        For Each AeccXSite In AeccXSites
            Site_List.Items.Add(AeccXSite.Name)
        Next
        If AeccXSites.Count > 0 Then Site_List.Text = AeccXSites.Item(0).Name

    End Function

    ''' <summary>
    ''' Rebuilds ListBox1 for the chosen site with the surfaces named like the site's feature lines
    ''' whose description starts with "B-", ignoring case.
    ''' </summary>
    Private Sub Site_List_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Site_List.SelectedIndexChanged
        Dim cadApp As Object									'Sets the AutoCAD Application Object variable

        Dim AeccXApp As Object
        Dim AeccXApp_ActiveDocument As Object
        Dim AeccXApp_ActiveDocument_Database As Object

        AeccXApp = Me.ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")		'Sets the Autodesk Land Desktop Application Object variable
        If AeccXApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If
        AeccXApp_ActiveDocument = AeccXApp.ActiveDocument
        AeccXApp_ActiveDocument_Database = AeccXApp_ActiveDocument.Database
        Dim AeccXSites As Autodesk.AECC.Interop.Land.AeccSites
        AeccXSites = AeccXApp_ActiveDocument.Sites
        Dim AeccXSite As Autodesk.AECC.Interop.Land.AeccSite

        Dim AeccXSurfs As Autodesk.AECC.Interop.Land.AeccSurfaces
        AeccXSurfs = AeccXApp_ActiveDocument.Surfaces
        Dim eTemp As Autodesk.AECC.Interop.Land.AeccSurface

        Dim Rule As String


        Try
            ' Cleared first so bays of the previously chosen site do not remain.
            ListBox1.Items.Clear()
            For Each AeccXSite In AeccXSites
                If AeccXSite.Name = Site_List.Text Then
                    Dim LineCnt As Integer
                    For LineCnt = 0 To AeccXSite.FeatureLines.Count - 1
                        Dim SurfName As String

                        SurfName = AeccXSite.FeatureLines.Item(LineCnt).Name
                        ' A feature line without a matching surface is skipped, and the listing
                        ' goes on with the next feature line.
                        Try
                            eTemp = AeccXSurfs.Item(SurfName)
                            ' The first two characters are uppercased before the test: "b-north"
                            ' gives "B-" and is listed, while "Bay 2" gives "BA" and is skipped.
                            Rule = Mid$(eTemp.Description, 1, 2)
                            Rule = UCase(Rule)
                            If Rule = "B-" Then
                                ' The surface's own name is listed, which is the name DeleteBay
                                ' later looks up.
                                ListBox1.Items.Add(eTemp.Name)
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                End If

            Next AeccXSite
        Catch ex As Exception
        End Try
    End Sub
End Class
