' Lets the user give a flow rate to each bay surface of the active drawing and keeps the rates in
' Flow_Rate.dat, in a "-SL" folder beside the drawing. Init_Form fills Flow_Rate_List from the
' drawing's surfaces and then overlays any rates already saved in the file. Button8 edits the
' rates of the selected rows, and CommandButton5 writes the whole list back to the file.
' Get_Flow_Rate reads that file again to look up a single bay. Every file access uses VB file
' number 1, so only one of these reads or writes can be open at a time.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Interop

Public Class FlowRate_Selection

    Private ReadOnly Property ThisDrawing As AcadDocument
        Get
            Return CType(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument(), AcadDocument)
        End Get
    End Property

    Private Sub FlowRate_Selection_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Sub Init_Form()

        Dim AeccApp, AeccDoc, AeccDb As Object
        Dim AeccSurfs As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim BName As String

        Dim buf As String, newflag As Boolean, foldername As String
        Dim nbays As Integer, ibay As Integer, bname1(1000) As String, bname2(1000) As String
        Dim index As Integer
        Dim row As ListViewItem

        Dim Batch_Name As String

        ' Drops the last four characters of the drawing name, so "Site.dwg" gives "Site" and the
        ' folder becomes "<path>\Site-SL".
        Batch_Name = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)

        Try
            foldername = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & Batch_Name & "-SL"
            MkDir(ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & Batch_Name & "-SL")
            newflag = Dir(foldername & System.IO.Path.DirectorySeparatorChar & "Flow_Rate.dat") > ""
        Catch ex As Exception

        End Try

        'set up the AeccDocument object
        Dim AcApp As AcadApplication = ThisDrawing.Application
        ' If this application object cannot be created, the form stays empty and the method exits.
        AeccApp = AcApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If
        AeccDoc = AeccApp.ActiveDocument
        AeccDb = AeccDoc.Database

        AeccSurfs = AeccDoc.Surfaces

        Flow_Rate_List.Items.Clear()

        If Not newflag Then

            ' Only surfaces whose description starts with "B-" (in any case) are listed, each with
            ' a default rate of "10".
            For ibay = 0 To AeccSurfs.Count - 1
                buf = Mid(AeccSurfs.Item(ibay).Description, 1, 2)
                buf = UCase(buf)
                If buf = "B-" Then
                    row = Flow_Rate_List.Items.Add(AeccSurfs.Item(ibay).Name)
                    row.SubItems.Add("10")
                End If
            Next ibay

        End If

        ' The file holds a count and then one name-and-rate pair per bay. A saved rate replaces
        ' the default only for a bay that is still listed, and any read error, such as a missing
        ' file, is ignored.
        Try
            FileOpen(1, foldername & System.IO.Path.DirectorySeparatorChar & "Flow_Rate.dat", OpenMode.Input)
            Input(1, nbays)
            For ibay = 0 To nbays - 1
                Input(1, bname1(ibay))
                Input(1, bname2(ibay))

                If Check_Exists(bname1(ibay), index) Then
                    Flow_Rate_List.Items(index).SubItems(1).Text = bname2(ibay)
                End If

            Next ibay

        Catch
        End Try

        FileClose(1)

    End Sub

    ''' <summary>
    ''' Scans every row, so with duplicate names aIndex ends on the last match. If no row matches,
    ''' aIndex is left unchanged.
    ''' </summary>
    Function Check_Exists(aBayName As String, ByRef aIndex As Integer) As Boolean

        Dim ibay As Integer

        Check_Exists = False
        For ibay = 0 To Flow_Rate_List.Items.Count - 1
            If aBayName = Flow_Rate_List.Items(ibay).Text Then
                Check_Exists = True
                aIndex = ibay
            End If
        Next ibay

    End Function


    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim ibay As Integer
        ' Copies the text box value, unchecked, into every selected row.
        For ibay = 0 To Flow_Rate_List.Items.Count - 1
            If Flow_Rate_List.Items(ibay).Selected Then
                Flow_Rate_List.Items(ibay).SubItems(1).Text = txt_FlowRate.Text
            End If
        Next ibay
    End Sub

    Private Sub CommandButton5_Click(sender As Object, e As EventArgs) Handles CommandButton5.Click
        Dim Batch_Name As String, foldername As String, newflag As Boolean
        Dim nbays As Integer
        Dim bname(1000) As String, flowrate(1000) As Double


        Batch_Name = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)

        Try
            foldername = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & Batch_Name & "-SL"

            MkDir(ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & Batch_Name & "-SL")
            newflag = Dir(foldername & System.IO.Path.DirectorySeparatorChar & "Flow_Rate.dat") > ""
        Catch ex As Exception

        End Try

        ' save the results.
        Dim i As Integer
        Try
            ' Output mode replaces the previous file. WriteLine quotes the strings, which is the
            ' form Input expects when Init_Form and Get_Flow_Rate read them back.
            FileOpen(1, foldername & System.IO.Path.DirectorySeparatorChar & "Flow_Rate.dat", OpenMode.Output)
            WriteLine(1, Flow_Rate_List.Items.Count)
            For i = 0 To Flow_Rate_List.Items.Count - 1
                WriteLine(1, Flow_Rate_List.Items(i).Text)
                WriteLine(1, Flow_Rate_List.Items(i).SubItems(1).Text)
            Next i

        Catch ex As Exception
            MsgBox("Error saving file." + vbNewLine + ex.Message, MsgBoxStyle.Critical)
        Finally
            FileClose(1)
        End Try

        ' The form closes even if saving failed.
        Me.Close()


    End Sub
    ''' <summary>
    ''' Returns the rate of the last entry that matches the name, or Nothing if none does.
    ''' </summary>
    Function Get_Flow_Rate(aBay_Name As String) As String

        Dim nbays As Integer
        Dim bname(1000) As String, flowrate(1000) As String

        Dim i As Integer
        Dim newflag As Boolean, foldername As String

        Get_Flow_Rate = Nothing

        Dim Batch_Name As String

        Try
            Batch_Name = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
            foldername = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & Batch_Name & "-SL"
            MkDir(ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & Batch_Name & "-SL")
        Catch ex As Exception

        End Try

        ' With no Catch here, a read error reaches the caller once the file has been closed.
        Try
        FileOpen(1, foldername & System.IO.Path.DirectorySeparatorChar & "Flow_Rate.dat", OpenMode.Input)
        Input(1, nbays)
        For i = 0 To nbays - 1
            Input(1, bname(i))
            Input(1, flowrate(i))
            If bname(i) = aBay_Name Then
                Get_Flow_Rate = flowrate(i)
            End If


        Next i

        Finally
            FileClose(1)
        End Try

    End Function
End Class
