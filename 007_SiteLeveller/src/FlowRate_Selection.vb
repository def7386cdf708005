' Lets the user give each bay surface of the active drawing a flow rate, and keeps those rates in
' Flow_Rate.dat inside a "<drawing name>-SL" folder next to the drawing. Init_Form fills
' Flow_Rate_List from the land surfaces, then applies any rates already saved in the file. Button8
' edits the selected rows, and CommandButton5 writes the whole list back to the file.
' Get_Flow_Rate reads one bay's rate from that same file, so it only sees what CommandButton5 last
' saved.
Imports System.runtime.interopservices
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AutoCAD.Runtime
Imports Microsoft.Win32
Imports Autodesk.AutoCAD.Colors
Imports System.Security.AccessControl
Imports System.IO


Public Class FlowRate_Selection

    ''' <summary>
    ''' Wraps the active managed document as a COM AcadDocument, so each use picks up whichever
    ''' drawing is active at that moment.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As AcadDocument
        Get
            Return DocumentExtension.GetAcadDocument(Core.Application.DocumentManager.MdiActiveDocument)
        End Get
    End Property

    Private Sub FlowRate_Selection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Rebuilds the list in two steps: it first makes bay rows with a default rate, then overwrites
    ''' rates from the saved file wherever a bay name matches a row.
    ''' </summary>
    Public Sub Init_Form()
        Dim filename As String
        Dim Temp_Name, Temp_Path As String
        Dim Full_Path, Comp_Name As String
        Dim Bay_Name(1000) As String
        Dim Flow_Rate(1000) As String
        Dim i As Short
        Dim Index As Integer
        Dim Item_Index As Integer
        Dim Flow_Rate_Exists As Boolean

        ' Drops the last four characters, which is the extension: "Lot7.dwg" gives "Lot7", so the
        ' data folder becomes "<drawing path>\Lot7-SL".
        Comp_Name = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Try
            Temp_Path = ThisDrawing.Path & "\" & Comp_Name & "-SL"
            MkDir(ThisDrawing.Path & "\" & Comp_Name & "-SL")
            Flow_Rate_Exists = Dir(Temp_Path & "\Flow_Rate.dat") > ""

        Catch ex As Exception

        End Try


        'Load list of flow rates
        'Load list of bays
        Dim LandDoc As Object
        Dim LandDb As Object
        Dim AcadApp As AcadApplication
        Dim AeccApp As Object
        Dim BayGroups As AeccSurfaces
        Dim anItem As ListViewItem

        AcadApp = ThisDrawing.Application
        ' The bays are the land application's surfaces, reached through this COM object. Without
        ' it the list stays empty and the method returns.
        AeccApp = AcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If

        LandDoc = AeccApp.ActiveDocument
        LandDb = LandDoc.Database
        BayGroups = LandDoc.Surfaces
        Flow_Rate_List.Items.Clear()

        ' This runs only when no saved file was found. A surface becomes a row when its
        ' description starts with "B-" in any case, for example "b-East", and it gets "10" as its
        ' default rate.
        If Flow_Rate_Exists = False Then
            For i = 0 To BayGroups.Count - 1
                Temp_Name = Mid(BayGroups.Item(i).Description, 1, 2)
                Temp_Name = UCase(Temp_Name)
                If Temp_Name = "B-" Then
                    anItem = Flow_Rate_List.Items.Add(BayGroups.Item(i).Name)
                    anItem.SubItems.Add("10")
                End If
            Next i
        End If


        Try
            ' The file layout matches CommandButton5: a count first, then a name and a rate for
            ' each bay. Saved names that match no row are skipped, and any read error ends the
            ' loading with no message.
            FileOpen(1, Temp_Path & "\Flow_Rate.dat", OpenMode.Input)
            Input(1, Index)

            For i = 0 To Index - 1
                Input(1, Bay_Name(i))
                Input(1, Flow_Rate(i))
                If Check_Exists(Bay_Name(i), Item_Index) = True Then
                    Flow_Rate_List.Items(Item_Index).SubItems(1).Text = Flow_Rate(i)
                End If
            Next
        Catch ex As Exception

        End Try

        FileClose(1)

    End Sub
    ''' <summary>
    ''' Finds the row whose text equals aBayName. The loop does not stop at the first match, so when
    ''' names repeat, aIndex ends up with the last matching row. When nothing matches, aIndex is
    ''' left unchanged.
    ''' </summary>
    Public Function Check_Exists(ByVal aBayName As String, ByRef aIndex As Integer) As Boolean
        Check_Exists = False

        For i = 0 To Flow_Rate_List.Items.Count - 1
            If aBayName = Flow_Rate_List.Items(i).Text Then
                Check_Exists = True
                aIndex = i
            End If
        Next
    End Function
    ''' <summary>
    ''' Copies the text box value as it is into the rate column of every selected row. Nothing
    ''' checks that the value is numeric.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        For i = 0 To Flow_Rate_List.Items.Count - 1
            If Flow_Rate_List.Items(i).Selected = True Then
                Flow_Rate_List.Items(i).SubItems(1).Text = txt_FlowRate.Text
            End If
        Next
    End Sub

    Private Sub CommandButton5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommandButton5.Click
        Dim Temp_Path As String
        Dim Comp_Name As String
        Dim Bay_Name(1000) As String
        Dim Flow_Rate_Exists As Boolean
        Dim Flow(1000) As Double
        Dim i As Integer

        Comp_Name = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Try
            Temp_Path = ThisDrawing.Path & "\" & Comp_Name & "-SL"
            MkDir(ThisDrawing.Path & "\" & Comp_Name & "-SL")
            Flow_Rate_Exists = Dir(Temp_Path & "\Flow_Rate.dat") > ""

        Catch ex As Exception

        End Try

        Try
            ' Output mode replaces the whole file. WriteLine stores each value as a separate
            ' field, which Input reads back in the same order.
            FileOpen(1, Temp_Path & "\Flow_Rate.dat", OpenMode.Output)
            WriteLine(1, Flow_Rate_List.Items.Count)
            For i = 0 To Flow_Rate_List.Items.Count - 1
                WriteLine(1, Flow_Rate_List.Items(i).Text)
                WriteLine(1, Flow_Rate_List.Items(i).SubItems(1).Text)
            Next
        Catch ex As Exception
            MsgBox("Error saving file." & vbCrLf & ex.Message, vbCritical)
        Finally
            FileClose(1)
        End Try

        ' The form closes even when saving failed, after the error message has been shown.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Looks up aBay_Name in the saved file. When a name appears more than once, the last entry
    ''' wins. With no match the result is Nothing. If the file is missing or unreadable, the error
    ''' reaches the caller after Finally closes the file.
    ''' </summary>
    Public Function Get_Flow_Rate(ByVal aBay_Name As String) As String
        Dim Comp_Name As String
        Dim Temp_Path As String
        Dim Index As Integer
        Dim Bay_Name(1000) As String
        Dim Flow_Rate(1000) As String
        Dim i As Integer

        Try
            Comp_Name = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
            Temp_Path = ThisDrawing.Path & "\" & Comp_Name & "-SL"
            MkDir(ThisDrawing.Path & "\" & Comp_Name & "-SL")
        Catch ex As Exception
        End Try


        Try
            FileOpen(1, Temp_Path & "\Flow_Rate.dat", OpenMode.Input)
            Input(1, Index)
            For i = 0 To Index - 1
                Input(1, Bay_Name(i))
                Input(1, Flow_Rate(i))
                If Bay_Name(i) = aBay_Name Then
                    Get_Flow_Rate = Flow_Rate(i)
                End If
            Next
        Finally
            FileClose(1)
        End Try


    End Function
End Class
