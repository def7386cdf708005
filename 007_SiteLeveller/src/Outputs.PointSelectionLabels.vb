' Handlers behind the Outputs form's buttons for maintaining style and list contents and for
' labelling points picked in the drawing. Most handlers copy, add or remove list entries. The
' labelling handler hides the form and lets the user pick points until ESC. For each point it
' finds the first selected bay surface under it and loads that bay's feature line. It then
' computes volumes and point values, stores them in the shared Temp_Bay_Points_Balance array and
' draws labels in the style chosen in Global_Settings.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AECC.Interop.Land

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    Private Sub CommandButton44_Click() Handles CommandButton44.Click
        Dim A, B
        Dim N As Short
        Dim Flag As Boolean
        Dim Result As String
        Flag = True
        ' MsgBox style 4 gives Yes/No buttons, and a return value of 6 means Yes; any other answer
        ' leaves the styles untouched.
        Result = MsgBox("Are you sure you want to delete the style " & B.Text & "?", 4)
        If Result = 6 Then
            ' Scans all 123 slots, but Flag stops after the first name match, so a duplicated name
            ' loses only its first entry. The blanked name then goes through the save, and the
            ' form is reloaded from the saved styles.
            For N = 0 To 122
                If B.Text = LForm_Bay_Arrow_Styles(N).Bay_Arrow_Name And Flag Then
                    B.Text = ""
                    LForm_Bay_Arrow_Styles(N).Bay_Arrow_Name = ""
                    Flag = False
                End If
            Next N
            Call Save_Bay_Arrow_Styles()
            A = Load_Output_Form()
        End If
    End Sub
    Private Sub CommandButton45_Click() Handles CommandButton45.Click
        ' With errors resumed, a click with nothing selected does nothing instead of raising an
        ' error.
        On Error Resume Next
        Dim a As Object
        a.ListItems.Remove(a.SelectedItem.Index)
    End Sub
    Private Sub CommandButton46_Click() Handles CommandButton46.Click
    End Sub
    Private Sub CommandButton47_Click() Handles CommandButton47.Click
    End Sub
    Private Sub CommandButton48_Click() Handles CommandButton48.Click
        On Error Resume Next
        Dim a As Object

        a.ListItems.Remove(a.SelectedItem.Index)
    End Sub
    Private Sub CommandButton49_Click() Handles CommandButton49.Click
    End Sub

    Private Sub CommandButton51_Click() Handles CommandButton51.Click
        Dim A As Object
        Dim B As Object
        Dim C As Object
        ' Rebuilds B from scratch so repeated clicks do not duplicate rows; each row's key is its
        ' 1-based position and its first subitem is the text of C.
        B.ListItems.Clear()
        Dim i As Short
        For i = 0 To A.ListCount - 1
            Call B.ListItems.Add(B.ListItems.Count + 1, , A.List(i))
            B.ListItems(B.ListItems.Count).SubItems(1) = C.Text
        Next
    End Sub

    Private Sub CommandButton52_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton52.Click

    End Sub

    Private Sub CommandButton53_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton53.Click
        Dim oAcad As AcadApplication
        oAcad = ThisDrawing.Application

        Dim oLandApp As Object
        ' The land application is reached through a COM interface object with a fixed ProgID; if
        ' it cannot be obtained the command stops before the form is hidden.
        oLandApp = oAcad.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If oLandApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If
        Dim oLandDoc As Object = oLandApp.ActiveDocument
        Dim oDatabase As Object = oLandDoc.Database
        Dim oSurfaces As AeccSurfaces = oLandDoc.Surfaces
        Dim oEditor As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        ' The user interaction scope gives the editor focus while the form is hidden, and ending
        ' the Using block hands control back.
        Using oUserIO As EditorUserInteraction = oEditor.StartUserInteraction(Forms_Definition.frm_Outputs.Handle)
            Forms_Definition.frm_Outputs.Hide()
            Dim S, I As Short
            ' Finds the label style whose name matches the global setting; a later duplicate
            ' overrides an earlier one, and if none match S stays 0.
            For I = 0 To 122
                If Global_Settings.BL_Style = LForm_Label_Styles(I).LS_Name Then
                    S = I
                End If
            Next
            Dim Count As Integer
            Dim Temp_Coordinate As Module1.POINT
            Do
                Count = Count + 1
                Dim Point_Coord As Object
                Try
                    ' Count is incremented before the prompt, so the first prompt reads "Label 0".
                    ' Pressing ESC makes GetPoint throw, and that exception is the only exit from
                    ' the loop.
                    Point_Coord = ThisDrawing.Utility.GetPoint(, vbNewLine & "Specify point for Label " & Count - 1 & " (ESC to finish):")
                Catch Err As Exception
                    Exit Do
                End Try
                Dim objSite As AeccSite
                Dim oSite As AeccSites
                Dim oSurface As AeccSurface
                Dim Natural_Elevation As Double
                Dim Bay_Name As String
                Dim Result As String
                Dim Marker As Boolean
                Marker = False
                ' Picks the first selected bay surface that returns a non-negative elevation at
                ' the point. An elevation lookup that fails counts as -1, so points outside every
                ' surface are skipped silently. For example, if the first surface throws and the
                ' second returns 12.5, the point goes to the second bay.
                Try
                    For I = 0 To Bay_SelectedList.Items.Count - 1
                        oSurface = oSurfaces(Bay_SelectedList.Items(I))
                        If Marker = False Then
                            Try
                                Natural_Elevation = oSurface.FindElevationAtXY(Point_Coord(0), Point_Coord(1))
                            Catch Err As Exception
                                Natural_Elevation = -1
                            End Try
                            If Natural_Elevation >= 0 Then
                                Bay_Name = Bay_SelectedList.Items(I)
                                Marker = True
                            End If
                        End If
                    Next
                Catch Err As Exception
                    Natural_Elevation = -1
                End Try
                Try
                    If Natural_Elevation >= 0 Then
                        Marker = False
                        oSite = oLandDoc.Sites
                        Dim N As Integer
                        ' Looks through every site for a feature line named after the bay. Only
                        ' the first site that has one sets oFeature, because Marker blocks later
                        ' lookups.
                        For N = 0 To oSite.Count - 1
                            objSite = oSite.Item(N)
                            Dim ERR_Code As Integer = 0
                            If Marker = False Then
                                Try
                                    Forms_Definition.frm_Grade_Feature_Line.oFeature = objSite.FeatureLines.Item(Bay_Name)
                                Catch Err As Exception
                                    ERR_Code = 1
                                End Try
                                If ERR_Code = 0 Then
                                    Marker = True
                                End If
                            End If
                        Next N
                        Call Forms_Definition.frm_Grade_Feature_Line.Load_Bay(Bay_Name)

                        ' Volumes for the bay are calculated against the natural surface named on
                        ' the grade feature line form before the single point is evaluated.
                        Result = Forms_Definition.frm_Grade_Feature_Line.Calculate_Volumes((Bay_Name), (Forms_Definition.frm_Grade_Feature_Line.Natural_Surface.Text))

                        Temp_Coordinate.X = Point_Coord(0)
                        Temp_Coordinate.Y = Point_Coord(1)
                        ' The design elevation comes from Natural_Elevation after this call, while
                        ' the natural elevation and all volumes are read from Calculated_Point,
                        ' which this call fills.
                        Result = Forms_Definition.frm_Create_Edit_Bay.Calculate_Point(Temp_Coordinate, Bay_Name, Forms_Definition.frm_Grade_Feature_Line.Natural_Surface.Text, Calc_Settings.DGS_X, Calc_Settings.DGS_Y, Natural_Elevation, True, 0, 0)
                        Temp_Coordinate.Design_Elevation = Natural_Elevation
                        Temp_Coordinate.Natural_Elevation = Calculated_Point.Natural_Elevation

                        ' Writes into the slot at Total_Output_Points; this handler does not
                        ' advance that index, so each picked point writes the same slot.
                        Temp_Bay_Points_Balance(Total_Output_Points).X = Temp_Coordinate.X
                        Temp_Bay_Points_Balance(Total_Output_Points).Y = Temp_Coordinate.Y
                        Temp_Bay_Points_Balance(Total_Output_Points).Natural_Elevation = Temp_Coordinate.Natural_Elevation
                        Temp_Bay_Points_Balance(Total_Output_Points).Design_Elevation = Temp_Coordinate.Design_Elevation
                        Temp_Bay_Points_Balance(Total_Output_Points).Subgrade_Elevation = Calculated_Point.Subgrade_Elevation
                        Temp_Bay_Points_Balance(Total_Output_Points).Topsoil_Reinst_Volume = Calculated_Point.Topsoil_Reinst_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Topsoil_Cut_Volume = Calculated_Point.Topsoil_Cut_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Standard_Cut_Volume = Calculated_Point.Standard_Cut_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Standard_Fill_Volume = Calculated_Point.Standard_Fill_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Topsoil_inCUT_Volume = Calculated_Point.Topsoil_inCUT_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Topsoil_inFILL_Volume = Calculated_Point.Topsoil_inFILL_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Total_CUT_Volume = Calculated_Point.Total_CUT_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Total_FILL_Volume = Calculated_Point.Total_FILL_Volume
                        Temp_Bay_Points_Balance(Total_Output_Points).Natural_Cut_Volume = Calculated_Point.Natural_Cut_Volume
                        ' Labels are generated for the bay using the style index S found before
                        ' the loop.
                        Call Forms_Definition.frm_Create_Edit_Bay.Generate_Labels((Bay_Name), S, True, False, False)
                    End If
                Catch Err As Exception
                    ' A failure on one point is reported and the loop continues with the next
                    ' pick.
                    MsgBox("Unable to label this point: " & Err.Message)

                End Try
            Loop
        End Using

    End Sub

    Private Sub CommandButton54_Click() Handles CommandButton54.Click
    End Sub

    Private Sub CommandButton56_Click() Handles CommandButton56.Click
    End Sub

    Private Sub CommandButton57_Click() Handles CommandButton57.Click
        Dim A As Object
        Dim B As Object
        ' Same rebuild as the handler above, but without filling a subitem column.
        B.ListItems.Clear()
        Dim i As Short
        For i = 0 To A.ListCount - 1
            Call B.ListItems.Add(B.ListItems.Count + 1, , A.List(i))
        Next
    End Sub

    Private Sub CommandButton58_Click() Handles CommandButton58.Click
        On Error Resume Next
        Dim a As Object
        a.ListItems.Remove(a.SelectedItem.Index)
    End Sub

    Private Sub CommandButton59_Click() Handles CommandButton59.Click
        On Error Resume Next
        Dim a As Object
        ' Removes the selected entry from a plain list; with no selection the error is ignored.
        a.RemoveItem(a.ListIndex)
    End Sub

    Private Sub CommandButton60_Click() Handles CommandButton60.Click
        Dim A As Object
        Dim Value As Boolean
        Value = True
        Dim i As Short
        ' Adds the alternate grade only if no entry's first column already equals it, so clicking
        ' twice adds it once.
        For i = 0 To A.ListCount - 1
            If A.List(i, 0) = Alternate_Grade.Text Then
                Value = False
            End If
        Next
        If Value Then
            A.AddItem(Alternate_Grade.Text)
        End If
    End Sub

    Private Sub CommandButton61_Click() Handles CommandButton61.Click
    End Sub
End Class
