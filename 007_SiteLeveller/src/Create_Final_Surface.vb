' Builds a final TIN surface from bay surfaces in the active drawing, using the AutoCAD and Land
' (AECC) COM interfaces. Init fills Bay_List with bay surfaces (those whose description starts
' with "b-" in any case) and fills Site_List with sites. The add, copy-all and site-load buttons
' build the Final_Surface list from those lists, and the remove button drops an entry from it. The
' create button then makes a new surface and pastes each listed surface into it by name, so every
' entry must match an existing surface name.
Option Strict Off
Option Explicit On

Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput

Imports System
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land
Imports System.Collections.Generic

Public Class Create_Final_Surface
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the COM document of whichever drawing is active at the moment of each access,
    ''' rather than holding one document.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As Autodesk.AutoCAD.Interop.AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
        End Get
    End Property

    Private Sub CommandButton15_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton15.Click
        ' Add a bay to the list
        Dim j As Short

        Dim OK_to_add As Boolean
        Dim Item As ListViewItem

        OK_to_add = True

        ' Checks every entry with no early exit, using the default case-sensitive comparison, so
        ' "B1" and "b1" would both be added.
        For j = 0 To Final_Surface.Items.Count - 1
            If Bay_List.Text = Final_Surface.Items.Item(j).Text Then
                OK_to_add = False
            End If
        Next j

        If OK_to_add Then
            Item = Final_Surface.Items.Add(Bay_List.Text)
            ' Stores the name a second time as the item's first subitem.
            Item.SubItems.Add(Bay_List.Text)
        End If
    End Sub

    Private Sub CommandButton16_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton16.Click
        ' If nothing is selected, SelectedItems.Item(0) raises an error that this swallows, so the
        ' click does nothing; only the first selected entry is removed.
        On Error Resume Next
        Final_Surface.Items.Remove(Final_Surface.SelectedItems.Item(0))
    End Sub

    Private Sub CommandButton17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton17.Click
        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim RL As Short
        Dim Drawing_App As Object
        Dim acApp As AcadApplication
        Dim ASurfaces As AeccSurfaces
        Dim ASurfaceStyle As AeccSurfaceStyle
        Dim ATinSurface As AeccTinSurface
        Dim ATinCreationData As AeccTinCreationData
        Dim acMap As Object
        Dim Drawing_Name As Object
        Dim Database_Name As Object


        Try
            ' Loads Global_Settings before its style name is read below.
            Call Open_Global_Settings()

            Drawing_App = Me.ThisDrawing.Application
            acApp = ThisDrawing.Application
            acMap = acApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

            If acMap Is Nothing Then
                MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
                Exit Sub
            End If

            Drawing_Name = acMap.ActiveDocument
            Database_Name = Drawing_Name.Database

            ' An unknown style name throws here, so the Catch reports it before any surface
            ' exists.
            ASurfaceStyle = Drawing_Name.SurfaceStyles.Item(Global_Settings.Final_Surface_Styles)
            ATinCreationData = New AeccTinCreationData
            ASurfaces = Drawing_Name.Surfaces

            With ATinCreationData
                ' Both layer properties take the name of the first entry in the drawing's layer
                ' collection.
                .BaseLayer = Drawing_Name.Layers.Item(0).Name
                .Layer = Drawing_Name.Layers.Item(0).Name
                ' The "f-" description keeps the result out of the "B-" test used by Init and the
                ' site loader, so it never shows up as a bay.
                .Description = "f-"
                .Name = Final_Surface_Name.Text
                .Style = ASurfaceStyle.Name
            End With
            ATinSurface = Drawing_Name.Surfaces.AddTinSurface(ATinCreationData)

            If ATinSurface Is Nothing Then
                MsgBox("Error trying to create surface: " & Err.Description)
                Exit Sub
            End If

            ' Pastes in list order, top to bottom, and uses each entry's text as a surface name.
            ' If a name is not found, the lookup throws and the Catch reports it, leaving the new
            ' surface holding only what was pasted before that entry.
            For RL = 0 To Final_Surface.Items.Count - 1
                ATinSurface.PasteSurface(ASurfaces.Item(Final_Surface.Items.Item(RL).Text))
            Next RL

            ' Recreates the feature-line form if an earlier instance was closed, so the shared
            ' reference points at a usable form.
            If Forms_Definition.frm_Grade_Feature_Line.IsDisposed Then
                Forms_Definition.frm_Grade_Feature_Line = New Grade_Feature_Line
            End If

        Catch ex As System.Exception
            MsgBox("Error trying to create surface: " & ex.Message)
            Exit Sub
        End Try

        MsgBox("Final Surface created.")
    End Sub

    Private Sub CommandButton35_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton35.Click
        Dim j As Short
        Dim Item As ListViewItem

        ' Replaces the list instead of merging into it, so the result is an exact copy of Bay_List
        ' in the same order, without the subitem that the single-add button writes.
        Final_Surface.Items.Clear()

        For j = 0 To Bay_List.Items.Count - 1
            Item = Final_Surface.Items.Add(Bay_List.Items.Item(j))
        Next j
    End Sub

    Private Sub CommandButton36_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton36.Click
        Dim acApp As AcadApplication
        Dim acMap As Object
        Dim Drawing_Name As Object
        Dim Drawing_Database As Object

        Dim ASites As AeccSites
        Dim ASurfaces As AeccSurfaces
        Dim ASite As AeccSite
        Dim ASurface As AeccSurface
        Dim Nom_Bay As String
        Dim i As Short
        Dim CouchetteName As String
        Dim Item As ListViewItem

        acApp = Me.ThisDrawing.Application
        acMap = acApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If acMap Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
        Else
            Drawing_Name = acMap.ActiveDocument
            Drawing_Database = Drawing_Name.Database
            ASites = Drawing_Name.Sites
            ASurfaces = Drawing_Name.Surfaces

            ' Scans only sites whose name equals the Site_List text, and pairs each feature line
            ' with the surface of the same name.
            For Each ASite In ASites
                If ASite.Name = Site_List.Text Then
                    For i = 0 To ASite.FeatureLines.Count - 1
                        CouchetteName = ASite.FeatureLines.Item(i).Name
                        ' A feature line with no surface of the same name is no bay and is skipped.
                        Try
                            ASurface = ASurfaces.Item(CouchetteName)
                        Catch ex As Exception
                            Continue For
                        End Try
                        ' Applies the same bay test as Init. Matches are appended to the current
                        ' list, which is not cleared first and is not checked for entries already
                        ' present.
                        Nom_Bay = Mid(ASurface.Description, 1, 2)
                        Nom_Bay = UCase(Nom_Bay)
                        If Nom_Bay = "B-" Then
                            Item = Final_Surface.Items.Add(ASurface.Name)
                        End If
                    Next i
                End If
            Next ASite
        End If
    End Sub

    Private Sub CommandButton4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton4.Click
        Me.Close()
    End Sub
    Private Sub UserForm_Activate()
    End Sub

    Private Sub UserForm_Click()
    End Sub

    Private Sub Create_Final_Surface_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Fills Bay_List and Site_List from the active drawing. These lists are filled only here, so
    ''' the add buttons have nothing to pick until this has run. No value is returned.
    ''' </summary>
    Function Init()
        Dim acApp As AcadApplication
        Dim acMap As Object
        Dim Drawing_Name As Object
        Dim Database_Name As Object
        Dim Site_Count As Short
        Dim ASite As AeccSite

        Dim ASites As AeccSites
        Dim ASurfaces As AeccSurfaces
        Dim Nom_Bay As String

        acApp = Me.ThisDrawing.Application
        acMap = acApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If acMap Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
        Else
            Drawing_Name = acMap.ActiveDocument
            Database_Name = Drawing_Name.Database
            ASurfaces = Drawing_Name.Surfaces

            For Site_Count = 0 To ASurfaces.Count - 1
                ' Upper-cases the first two description characters and compares them with "B-".
                ' For example, "b-east" gives "B-" and is listed, while "Bay 2" gives "BA" and is
                ' not.
                Nom_Bay = Mid(ASurfaces.Item(Site_Count).Description, 1, 2)
                Nom_Bay = UCase(Nom_Bay)
                If Nom_Bay = "B-" Then
                    Call Bay_List.Items.Add(ASurfaces.Item(Site_Count).Name)
                    ' Set on every match, so the box ends up showing the last bay in the order of
                    ' the surface collection.
                    Bay_List.Text = ASurfaces.Item(Site_Count).Name
                End If
            Next Site_Count

            'Liste avec tous les sites ***
            ASites = Drawing_Name.Sites

            For Each ASite In ASites
                Call Site_List.Items.Add(ASite.Name)
            Next ASite
            'set texte vaut site 1
            If ASites.Count > 0 Then
                ' Preselects the first site so the site-load button has a target; with no sites,
                ' the text is left unchanged.
                Site_List.Text = ASites.Item(0).Name
            End If
        End If
    End Function
End Class
