' Deletes "bays" from the active Civil 3D drawing and refreshes the bay lists that describe them.
' DeleteBay takes a bay name and removes everything tied to it, in order: feature lines with that
' name, MText and block references whose second XData value matches it, MAX and MIN marker blocks,
' optionally a .dat file, and finally the surface of the same name. Init fills Site_List, and
' choosing a site fills ListBox1 with that site's bay surfaces. CommandButton17 runs DeleteBay for
' every listed bay and then removes the site. CommandButton16 deletes only the bay chosen on
' frm_Bay_Selection. Both handlers rebuild frm_Bay_Selection's list afterwards.
Option Strict Off
Option Explicit On
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AECC.Interop.Land
Imports System.Math
Partial Public Class Delete_Bays

	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Read fresh on every access, so each handler works on whichever drawing is active when it
    ''' runs.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
        End Get
    End Property

    ''' <summary>
    ''' aname must match the feature line name, the surface name and the XData value written on the
    ''' bay's labels and blocks. DeleteFile also removes the bay's .dat file from the drawing's
    ''' "-SL" folder.
    ''' </summary>
    Public Sub DeleteBay(ByVal aname As String, ByVal DeleteFile As Boolean)
        Dim acadApp As Object = ThisDrawing.Application
        Dim Acad As AcadApplication = ThisDrawing.Application
        Dim AeccApp As Object
        Dim AeccDoc As Object
        Dim AeccDb As Object
        Dim Result As Object
        ' Constants for filter type
        ' Filter type
        Const _
        CRITERIA_OPERATOR_CLEAR As Integer = -1, _
        CRITERIA_OPERATOR_EQUAL As Integer = 0, _
        CRITERIA_OPERATOR_WILDCARD As Integer = 2, _
        CRITERIA_OPERATOR_GREATER_THAN As Integer = 3
        Dim Surf As AeccTinSurface
        Dim tSet As AcadSelectionSet
        Dim mtextobj As AcadMText
        Dim sFilterType() As Short
        Dim vFilterValue() As Object
        Dim [cType] As String
        Dim aBlockRef As AcadBlockReference
        Dim FlineObj As AeccLandFeatureLine
        Dim XDataType
        Dim XData
        Dim Surfaces As AeccSurfaces
        Dim i, n As Integer
        Dim iPoint() As Double
        Dim hyp As Boolean

        ' The Land interface object supplies the Sites and Surfaces collections that the rest of
        ' this method reads.
        AeccApp = Acad.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Result = False
        End If

        AeccDoc = AeccApp.ActiveDocument
        AeccDb = AeccDoc.Database

        tSet = Nothing
        Dim Sites As AeccSites

        Surfaces = AeccDoc.Surfaces

        ReDim sFilterType(0 To 1)
        ReDim vFilterValue(0 To 1)
        ReDim iPoint(0 To 2)
        Dim fnm As String
        hyp = False

        Sites = AeccDoc.Sites
        ' Selection sets come from frm_Grade_Feature_Line.SetSelection with a filter string, and
        ' each item is checked again by ObjectName before it is cast. A failure on one item is
        ' swallowed, and the loop moves on to the next.
        tSet = frm_Grade_Feature_Line.SetSelection("*FEATURE*")
        For n = 0 To tSet.Count - 1
            Try
                Dim thisone As Object = tSet.Item(n)
                [cType] = thisone.ObjectName
                If [cType] = "AeccDbFeatureLine" Then
                    FlineObj = thisone
                    If FlineObj.Name = aname Then
                        FlineObj.Delete()
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
        Try
            ' The previous set is cleared before it is refilled with the next object type.
            tSet.Clear()
            tSet = frm_Grade_Feature_Line.SetSelection("MTEXT")
            i = tSet.Count - 1
            For n = 0 To i
                Try
                    Dim thisone As Object = tSet.Item(n)
                    [cType] = thisone.ObjectName
                    If [cType] = "AcDbMText" Then
                        mtextobj = thisone
                        ' XData comes back as an array, and element 1 holds the bay name compared
                        ' below. Objects with no XData leave it Nothing and are passed over.
                        mtextobj.GetXData("", XDataType, XData)
                        If IsNothing(XData) Then
                        ElseIf XData(1) = aname Then
                            mtextobj.Delete()
                            i = i - 1
                            ' After a delete, n is stepped back so the next pass reads the same
                            ' index again. Any out-of-range read that follows is absorbed by the
                            ' inner Try.
                            n = n - 1
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception
            ' An error outside the per-item handling is shown to the user, and deletion carries on
            ' with block references.
            MsgBox(ex.Message)
        End Try

        Try
            tSet.Clear()
            tSet = frm_Grade_Feature_Line.SetSelection("INSERT")
            i = tSet.Count - 1
            For n = 0 To i
                Try
                    Dim thisone As Object = tSet.Item(n)
                    [cType] = thisone.ObjectName
                    If [cType] = "AcDbBlockReference" Then
                        aBlockRef = thisone
                        ' Bay blocks use the same XData layout as the MText, with the bay name in
                        ' element 1.
                        aBlockRef.GetXData("", XDataType, XData)
                        If IsNothing(XData) Then
                        ElseIf XData(1) = aname Then
                            aBlockRef.Delete()
                            i = i - 1
                            n = n - 1
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Now look for MAX and MIN block references to delete
        tSet.Clear()
        ' Marker blocks are tagged with the bay name plus a suffix. For bay "B1", blocks tagged
        ' "B1MAX" or "B1MIN" are removed, while a block tagged exactly "B1" was already handled by
        ' the previous pass.
        tSet = frm_Grade_Feature_Line.SetSelection("INSERT")
        i = tSet.Count - 1
        For n = 0 To i
            Try
                Dim thisone As Object = tSet.Item(n)
                [cType] = thisone.ObjectName
                If [cType] = "AcDbBlockReference" Then
                    aBlockRef = thisone
                    aBlockRef.GetXData("", XDataType, XData)
                    If IsNothing(XData) Then
                    Else
                        ' Both suffix checks run on the same XData. One value can equal only one
                        ' of them, so a block is deleted at most once here.
                        If XData(1) = aname + "MAX" Then
                            aBlockRef.Delete()
                            i = i - 1
                            n = n - 1
                        End If
                        If XData(1) = aname + "MIN" Then
                            aBlockRef.Delete()
                            i = i - 1
                            n = n - 1
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

        Next
        If DeleteFile Then
            ' Mid keeps all but the last four characters of the drawing name. "Lot.dwg" becomes
            ' "Lot", so bay "B1" maps to the file Path\Lot-SL\B1.dat.
            Dim rootname As String = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
            fnm = ThisDrawing.Path & "\" & rootname & "-SL"
            fnm = fnm & "\" & aname & ".dat"
            ' A missing file is skipped, so the surface below is still deleted.
            If System.IO.File.Exists(fnm) Then
                Kill(fnm)
            End If
        End If

        ' Delete surface.
        Surf = Surfaces.Item(aname)
        ' Surfaces.Item is looked up by bay name with no handler here. If no surface has that name
        ' the exception reaches the caller, after the graphics above have already been removed.
        Surf.Delete()

    End Sub

    ''' <summary>
    ''' Deletes the single bay named in frm_Bay_Selection.Bay_List after a Yes/No prompt.
    ''' </summary>
    Private Sub CommandButton16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton16.Click
        Dim acadApp As Object = ThisDrawing.Application
        Dim Acad As AcadApplication = ThisDrawing.Application
        Dim AeccApp As Object
        Dim AeccDoc As Object
        Dim AeccDb As Object
        Dim Surf As AeccTinSurface
        Dim Surfaces As AeccSurfaces
        Dim FlineObj As AeccLandFeatureLine
        Dim objItem As Object
        Dim obitem1 As Object
        Dim objtype As String
        Dim Obitem12 As Object
        Dim dTopElev As String
        Dim Deleted As Boolean
        Dim Sites As AeccSites

        AeccApp = Acad.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            obitem1 = False
        End If

        AeccDoc = AeccApp.ActiveDocument
        AeccDb = AeccDoc.Database
        Surfaces = AeccDoc.Surfaces
        Deleted = False
        Sites = AeccDoc.Sites

        dTopElev = MsgBox("Are you 'sure you want to delete Bay: " & frm_Bay_Selection.Bay_List.Text & "?", vbYesNo)
        If dTopElev = vbYes Then
            ' Model space is scanned for a feature line whose DisplayName equals the selected bay.
            ' The first match triggers the deletion. If nothing matches, nothing is deleted and
            ' the form stays open.
            For objNum As Integer = 0 To ThisDrawing.ModelSpace.Count - 1
                objItem = ThisDrawing.ModelSpace.Item(objNum)
                If Not Deleted Then
                    objtype = objItem.ObjectName
                    If objtype = "AeccDbFeatureLine" Then
                        FlineObj = objItem
                        If FlineObj.DisplayName = frm_Bay_Selection.Bay_List.Text Then
                            ' True also removes the bay's .dat file.
                            DeleteBay(frm_Bay_Selection.Bay_List.Text, True)
                            Deleted = True
                            frm_Bay_Selection.Bay_List.Items.Clear()
                            ' The bay list is cleared and rebuilt so the deleted bay no longer
                            ' appears before this form closes.
                            frm_Bay_Selection.Init_Bay_Selection()

                            Me.Close()
                            Exit Sub
                        End If
                    End If
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Deletes every bay listed in ListBox1 for the chosen site, then tries to remove the site
    ''' itself.
    ''' </summary>
    Private Sub CommandButton17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton17.Click
        Dim acadApp As Object = ThisDrawing.Application
        Dim Acad As AcadApplication = ThisDrawing.Application
        Dim AeccApp As Object
        Dim AeccDoc As Object
        Dim AeccDb As Object
        Dim Surf As AeccTinSurface
        Dim Surfaces As AeccSurfaces
        Dim FlineObj As AeccLandFeatureLine
        Dim objItem As Object
        Dim obitem1 As Object
        Dim objtype As String
        Dim Obitem12 As Object
        Dim dTopElev As String
        Dim Deleted As Boolean, i As Short
        Dim Site As AeccSite
        Dim Sites As AeccSites
        AeccApp = Acad.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            obitem1 = False
        End If

        AeccDoc = AeccApp.ActiveDocument
        AeccDb = AeccDoc.Database
        Surfaces = AeccDoc.Surfaces
        Deleted = False

        ' Answering No leaves through the Else branch below, so nothing is deleted and the form
        ' stays open.
        dTopElev = MsgBox("Are you sure you want to delete Bays in Site: " & Site_List.Text & "?", vbYesNo)
        If dTopElev = vbYes Then
            For i = 0 To ListBox1.Items.Count - 1
                ' The caption counts from zero. With five bays it runs from "Delete Bay 0 of 5" to
                ' "Delete Bay 4 of 5".
                Me.Text = "Delete Bay " & i & " of " & ListBox1.Items.Count
                ' An error from one bay is reported, and the loop goes on with the remaining bays.
                Try
                    DeleteBay(ListBox1.Items(i).ToString, True)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next
        Else
            Exit Sub
        End If
        ' Site removal errors are swallowed, so the list refresh, the reminder message and closing
        ' the form always happen.
        Try
            Sites = AeccDoc.Sites
            Sites.Item(Site_List.Text).Delete()
            Site = Sites.Item(Site_List.Text)
            Site.Update()
            Site.Delete()
            Site.Delete()
            Site.Delete()
            Site.Delete()
        Catch ex As Exception

        End Try
        frm_Bay_Selection.Bay_List.Items.Clear()
        frm_Bay_Selection.Init_Bay_Selection()
        ' The reminder is shown whether or not the site removal above succeeded.
        MsgBox("Delete the Site " & Site_List.Text & " from your Prospector before re-processing using the Parcel To Bay command.")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes the form without deleting anything.
    ''' </summary>
    Private Sub CommandButton4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton4.Click
        Me.Close()
    End Sub

    Private Sub Site_List_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Site_List.TextChanged

    End Sub

    Private Sub UserForm_Activate()

    End Sub
    Private Sub UserForm_Click()
    End Sub

    Private Sub Delete_Bays_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Fills Site_List with every site name; with no site in the drawing the list stays empty.
    ''' </summary>
    Public Function Init()
        ' Reaches Sites through the same Land interface object that DeleteBay uses.
        Dim Acadapp As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
        Dim AeccApp As Object
        Dim AeccDoc As Object
        Dim AeccDb As Object
        Dim BaselineObj As AeccSite
        Dim Sites As AeccSites

        AeccApp = Acadapp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Function
        End If

        AeccDoc = AeccApp.ActiveDocument
        AeccDb = AeccDoc.Database
        Sites = AeccDoc.Sites
        For Each BaselineObj In Sites
            Site_List.Items.Add(BaselineObj.Name)
        Next
        ' The first site's name is put in the text box so that a site is chosen from the start.
        If Sites.Count > 0 Then Site_List.Text = Sites.Item(0).Name

    End Function

    ''' <summary>
    ''' Rebuilds ListBox1 with the bays of the chosen site. A bay is a feature line of that site
    ''' with a surface of the same name whose description starts with "B-".
    ''' </summary>
    Private Sub Site_List_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Site_List.SelectedIndexChanged
        Dim Acadapp As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
        Dim AeccApp As Object
        Dim AeccDoc As Object
        Dim AeccDb As Object
        Dim Surface As AeccSurface
        Dim Surfaces As AeccSurfaces
        Dim Site As AeccSite
        Dim Sites As AeccSites
        Dim MaterialName, SurfaceName As String
        Dim i As Short

        AeccApp = Acadapp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If
        AeccDoc = AeccApp.ActiveDocument
        AeccDb = AeccDoc.Database

        Sites = AeccDoc.Sites


        Surfaces = AeccDoc.Surfaces
        Try
            ' The list is cleared first, so switching sites never leaves bays from an earlier
            ' site.
            ListBox1.Items.Clear()
            For Each Site In Sites
                If Site.Name = Site_List.Text Then
                    ' The loop variable is a Short, which limits the index range it can hold.
                    For i = 0 To Site.FeatureLines.Count - 1
                        SurfaceName = Site.FeatureLines.Item(i).Name
                        ' A feature line with no surface of the same name throws here. That line
                        ' is skipped and the listing goes on with the rest.
                        Try
                            Surface = Surfaces(SurfaceName)
                            ' The first two characters of the description are upper-cased before
                            ' the test. A description of "b-gravel" becomes "B-" and is listed,
                            ' while "Bx-fill" becomes "BX" and is not.
                            MaterialName = Mid(Surface.Description, 1, 2)
                            MaterialName = UCase(MaterialName)
                            If MaterialName = "B-" Then
                                ' The surface name is listed, and DeleteBay later receives it as
                                ' the bay name.
                                ListBox1.Items.Add(Surface.Name)
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

End Class
