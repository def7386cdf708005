' Applies labels to every bay listed in Label_Output after reloading settings and style data. For
' each bay it looks up the bay's style name in LForm_Label_Styles and finds the bay's feature line
' on the document's sites. It then loads the bay and calculates volumes on frm_Grade_Feature_Line,
' and labels the bay from a point group or through frm_Create_Edit_Bay. The button handlers delete
' or rename a style by changing the first matching entry in the style array, then save the styles
' and rebuild the form through Load_Output_Form.
Option Explicit On

Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Labels bays in list order, reporting progress in the form caption and on the command line.
    ''' </summary>
    Public Sub Apply_Labels()
        Dim Layout As String
        Dim IDX As Short
        Dim Label_Style_IDX As Short
        Dim Label_Column As Short
        Dim P As Short
        Dim Site_IDX As Integer
        Dim Doc, Document, Database, OBj
        Dim PGS As Autodesk.AECC.Interop.Land.AeccPointGroups
        Dim SS As Autodesk.AECC.Interop.Land.AeccSites
        Dim S As Autodesk.AECC.Interop.Land.AeccSite
        Dim PG As Autodesk.AECC.Interop.Land.AeccPointGroup
        Dim Feature_Line As Autodesk.AECC.Interop.Land.AeccLandFeatureLine

        Dim acad As AcadApplication
        acad = ThisDrawing.Application
        ' If this returns Nothing, only a message is shown and no settings are loaded.
        Doc = acad.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If Doc Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
        Else
            Document = Doc.ActiveDocument
            Database = Document.Database
            PGS = Document.Pointgroups

            ' This loading sequence runs once, before the bay loop, and only when the interface
            ' object exists.
            Set_Paths_Registry()
            Open_Global_Settings()
            Open_Settings_File()
            Save_Settings_File()
            Open_Label_Styles()
            Open_Table_Styles()
            Open_Bay_Arrow_Styles()
            Open_Settings_File()
            Layout = Open_Settings_File()
            Layout = Save_Settings_File()
            Layout = Open_Settings_File()

            For IDX = 0 To Label_Output.Items.Count - 1
                ''''''Get label style for bay
                Label_Style_IDX = -1
                ' The loop never exits early, so the last matching index wins: if entries 4 and 17
                ' both match, index 17 is used.
                For P = 0 To 122
                    If Label_Output.Items(IDX).SubItems(1).Text = LForm_Label_Styles(P).LS_Name Then
                        Label_Style_IDX = P
                    End If
                Next P
                ' A bay with no matching style is reported and skipped before any feature line
                ' lookup or volume work.
                If Label_Style_IDX = -1 Then
                    ThisDrawing.Utility.Prompt("No label style found for bay " & Label_Output.Items(IDX).Text & vbCrLf)
                    Continue For
                End If
                ' IDX is zero-based, so the first of five items shows as "Bay 1 of 5".
                Me.Text = "Applying Labels for Bay " & IDX + 1 & " of " & Label_Output.Items.Count
                ThisDrawing.Utility.Prompt("Applying Labels for Bay " & IDX + 1 & " of " & Label_Output.Items.Count & vbCrLf)
                Dim Get_Feature_Line As Boolean
                Get_Feature_Line = False 'Find a feature line to set as the Definition form's object.
                SS = Document.Sites
                ' Once one site returns the bay's feature line, the flag stops the remaining sites
                ' from being queried. If no site has it, oFeature keeps its earlier value.
                For Site_IDX = 0 To SS.Count - 1
                    S = SS.Item(Site_IDX)
                    Dim ERROR_HANDLER As Integer
                    ' The error flag is reset for each site, so a failed lookup on one site does
                    ' not stop a later site from being tried.
                    ERROR_HANDLER = 0
                    If Get_Feature_Line = False Then
                        Try
                            frm_Grade_Feature_Line.oFeature = S.FeatureLines.Item((Label_Output.Items(IDX).Text))
                        Catch exc As Exception
                            ERROR_HANDLER = 1
                        End Try
                        If ERROR_HANDLER = 0 Then Get_Feature_Line = True
                    End If
                Next Site_IDX

                ' Load_Bay and Calculate_Volumes run for every styled bay, even when no feature
                ' line was found.
                frm_Grade_Feature_Line.Load_Bay((Label_Output.Items(IDX).Text))
                Layout = frm_Grade_Feature_Line.Calculate_Volumes(Label_Output.Items(IDX).Text, (frm_Grade_Feature_Line.Natural_Surface.Text))
                ' In point-group mode, the group is looked up by the name shown in
                ' Point_Group_List and passed with the matched style index.
                If UsePG.CheckState = System.Windows.Forms.CheckState.Checked Then 'Use a point group to calculate average grades etc
                    PG = PGS.Item(Point_Group_List.Text)
                    frm_Grade_Feature_Line.Label_Bay_PG(Label_Style_IDX, PG, True)
                Else
                    Layout = frm_Create_Edit_Bay.Generate_Labels(Label_Output.Items(IDX).Text, Label_Style_IDX, False, False, True)
                End If

            Next IDX
            ' Restores the caption after all bays are done.
            Me.Text = "Outputs"
        End If


    End Sub

    ''' <summary>
    ''' Deletes a style after confirmation by blanking its name. Saving and rebuilding the form then
    ''' reflect the change.
    ''' </summary>
    Private Sub CommandButton22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton22.Click
        Dim IDX As Short
        Dim YESNO As String
        Dim First_Time As Boolean
        Dim A
        First_Time = True 'Used to keep repetitive names (repeated in DB by error) from being deleted twice (ie first time set to Yes, second loop set to No - would delete first instance, but not second
        YESNO = CStr(MsgBox("Are you sure you want to delete the style " & Object_List.Text & "?", MsgBoxStyle.YesNo))
        If YESNO = vbYes Then
            ' Only the first entry whose name equals the selected text is cleared; later
            ' duplicates stay in the array.
            For IDX = 0 To 122
                If Object_List.Text = LForm_Label_Styles(IDX).LS_Name And First_Time = True Then
                    Object_List.Text = ""
                    LForm_Label_Styles(IDX).LS_Name = ""
                    First_Time = False
                End If
            Next IDX
            Save_Label_Styles()
            A = Load_Output_Form()
        End If

    End Sub

    ''' <summary>
    ''' Renames the first table style whose name matches Table_List to the text entered, then saves
    ''' the styles and rebuilds the form.
    ''' </summary>
    Private Sub CommandButton28_Click() Handles CommandButton28.Click
        Dim Txt As String
        Dim Idx As Short
        Dim First_Time As Boolean
        Dim A
        Dim Table_List As Object
        Txt = InputBox("Enter new name for style.")
        First_Time = True

        ' First_Time limits the rename to the first match, the same way the delete handler does.
        For Idx = 0 To 122
            If Me.Table_List.Text = LForm_Table_Styles(Idx).Table_Name And First_Time = True Then
                Me.Table_List.Text = ""
                LForm_Table_Styles(Idx).Table_Name = Txt
                First_Time = False
            End If
        Next Idx
        Save_Table_Styles()
        A = Load_Output_Form()

    End Sub

    Private Sub CommandButton29_Click() Handles CommandButton29.Click

    End Sub


End Class
