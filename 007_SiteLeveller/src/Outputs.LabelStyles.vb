' Fills list views on the form with the names of feature lines from a chosen Civil 3D site whose
' same-named surface has a description starting with "B-", and saves a label style edited on the
' form into LForm_Label_Styles. Each list-filling handler takes the same path: it gets the Land
' application from the running AutoCAD, reads the active document's sites and surfaces, walks the
' feature lines of the site whose name matches a site list's text, and appends the matching names,
' some with a style column. The save handler picks a slot between 0 and 122 and copies the style
' fields and entry rows into it. It then blanks the entries after those rows and calls
' Save_Label_Styles, Open_Label_Styles and Load_Output_Form in that order. Small handlers remove
' entry rows and preview a colour swatch from RGB text boxes.
Option Strict Off
Option Explicit On
Imports System
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop
Imports Autodesk.AECC.Interop.Land
Partial Public Class Outputs
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Lists in BA_List each matching feature line of the site named in BA_Site_List, with
    ''' Bay_Arrow_List's current text as a second column. The lists are held as Object, so Items and
    ''' SubItems are resolved late at run time. Nothing here clears BA_List first, so pressing the
    ''' button twice lists each name twice.
    ''' </summary>
    Private Sub CommandButton62_Click() Handles CommandButton62.Click
        Dim Output_List As Object
        Dim Site_List As Object
        Dim Style_List As Object
        Output_List = BA_List
        Site_List = BA_Site_List
        Style_List = Bay_Arrow_List
        Dim oDSwg As AcadApplication
        Dim AeccApp As Object
        Dim aa As Object
        oDSwg = ThisDrawing.Application
        ' GetInterfaceObject asks the running AutoCAD for the Land application by its ProgID. The
        ' Nothing check below shows a message and exits before any document is read.
        AeccApp = oDSwg.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        Dim Cadastre As String
        Dim thisdrawingdatabase As Object
        Dim thisdrawingdocument As Object
        Dim AeccSites As AeccSites
        Dim AeccSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim AeccSurface As AeccSurface
        Dim FLN As Short
        Dim FLNAME As String
        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If

        'get objects
        thisdrawingdocument = AeccApp.ActiveDocument
        thisdrawingdatabase = thisdrawingdocument.Database
        AeccSites = thisdrawingdocument.Sites
        AeccSurfaces = thisdrawingdocument.Surfaces

        Dim AeccSite As AeccSite
        ' Only the site whose name equals the site list's text is scanned; other sites are passed
        ' over.
        For Each AeccSite In AeccSites
            If AeccSite.Name = Site_List.Text Then
                For FLN = 0 To AeccSite.FeatureLines.Count - 1
                    FLNAME = AeccSite.FeatureLines.Item(FLN).Name
                    Try
                        AeccSurface = AeccSurfaces.Item(FLNAME)
                    Catch ex As Exception
                        Continue For
                    End Try
                    ' Only the first two characters of the description are kept and upper-cased.
                    ' So "b-wall" and "B-Wall" both match "B-", while "B" alone or "AB-x" do not.
                    Cadastre = Mid(AeccSurface.Description, 1, 2)
                    Cadastre = UCase(Cadastre)
                    If Cadastre = "B-" Then
                        ' Items are appended in scan order.
                        Output_List.Items.Add(FLNAME)
                        ' Count - 1 is the index of the row just added, so the style text goes
                        ' into that row's second column.
                        Output_List.Items.Item(Output_List.Items.Count - 1).SubItems.Add(Style_List.Text)
                    End If
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Uses the same filter for the label tab: matching names go to Label_Output, with
    ''' Label_Style_List's text as a second column. The whole scan sits in a Try with an empty
    ''' Catch, so an error part way through ends the scan quietly and keeps the rows already added.
    ''' </summary>
    Private Sub CommandButton63_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandButton63.Click
        Dim oDSwg As AcadApplication
        Dim AeccApp As Object
        Dim aa As Object
        oDSwg = ThisDrawing.Application
        AeccApp = oDSwg.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        Dim Cadastre As String
        Dim thisdrawingdatabase As Object
        Dim thisdrawingdocument As Object
        Dim AeccSites As AeccSites
        Dim AeccSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim AeccSurface As AeccSurface
        Dim FLN As Short
        Dim FLNAME As String
        Dim New_Item As ListViewItem
        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If

        'get objects
        thisdrawingdocument = AeccApp.ActiveDocument
        thisdrawingdatabase = thisdrawingdocument.Database
        AeccSites = thisdrawingdocument.Sites
        AeccSurfaces = thisdrawingdocument.Surfaces

        Dim AeccSite As AeccSite
        Try
        For Each AeccSite In AeccSites
            If AeccSite.Name = Label_Site_List.Text Then
                For FLN = 0 To AeccSite.FeatureLines.Count - 1
                    FLNAME = AeccSite.FeatureLines.Item(FLN).Name
                    ' The surface is looked up by the feature line's name, so each listed feature
                    ' line needs a surface with that exact name; one without is skipped.
                    Try
                        AeccSurface = AeccSurfaces.Item(FLNAME)
                    Catch ex As Exception
                        Continue For
                    End Try
                    Cadastre = Mid(AeccSurface.Description, 1, 2)
                    Cadastre = UCase(Cadastre)
                    If Cadastre = "B-" Then
                        ' Items.Add returns the new ListViewItem, so the subitem is attached to it
                        ' directly instead of by looking up the last index.
                        New_Item = Label_Output.Items.Add(FLNAME)
                        New_Item.SubItems.Add(Label_Style_List.Text)
                    End If
                Next
            End If
        Next

        Catch myerror As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Uses the same scan, adding each matching name through a ListItems.Add call that takes an
    ''' index, a skipped key and the text. Count + 1 places the new row after the rows already
    ''' there.
    ''' </summary>
    Private Sub CommandButton64_Click()
        Dim Output_List As Object
        Dim Site_List As Object
        Dim oDSwg As AcadApplication
        Dim AeccApp As Object
        Dim aa As Object
        oDSwg = ThisDrawing.Application
        AeccApp = oDSwg.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        Dim Cadastre As String
        Dim thisdrawingdatabase As Object
        Dim thisdrawingdocument As Object
        Dim AeccSites As AeccSites
        Dim AeccSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim AeccSurface As AeccSurface
        Dim FLN As Short
        Dim FLNAME As String
        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If

        'get objects
        thisdrawingdocument = AeccApp.ActiveDocument
        thisdrawingdatabase = thisdrawingdocument.Database
        AeccSites = thisdrawingdocument.Sites
        AeccSurfaces = thisdrawingdocument.Surfaces

        Dim AeccSite As AeccSite
        For Each AeccSite In AeccSites
            If AeccSite.Name = Site_List.Text Then
                For FLN = 0 To AeccSite.FeatureLines.Count - 1
                    FLNAME = AeccSite.FeatureLines.Item(FLN).Name
                    Try
                        AeccSurface = AeccSurfaces.Item(FLNAME)
                    Catch ex As Exception
                        Continue For
                    End Try
                    Cadastre = Mid(AeccSurface.Description, 1, 2)
                    Cadastre = UCase(Cadastre)
                    If Cadastre = "B-" Then
                        Output_List.ListItems.Add(Output_List.ListItems.Count + 1, , FLNAME)
                    End If
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Uses the same filter but adds only the feature line names to BR_List, with no style column.
    ''' </summary>
    Private Sub CommandButton65_Click() Handles CommandButton65.Click
        Dim Output_List As Object = BR_List
        Dim Site_List As Object = BR_Site_List
        Dim oDSwg As AcadApplication
        Dim AeccApp As Object
        Dim aa As Object
        oDSwg = ThisDrawing.Application
        AeccApp = oDSwg.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        Dim Cadastre As String
        Dim thisdrawingdatabase As Object
        Dim thisdrawingdocument As Object
        Dim AeccSites As AeccSites
        Dim AeccSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim AeccSurface As AeccSurface
        Dim FLN As Short
        Dim FLNAME As String
        If AeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If

        'get objects
        thisdrawingdocument = AeccApp.ActiveDocument
        thisdrawingdatabase = thisdrawingdocument.Database
        AeccSites = thisdrawingdocument.Sites
        AeccSurfaces = thisdrawingdocument.Surfaces

        Dim AeccSite As AeccSite
        For Each AeccSite In AeccSites
            If AeccSite.Name = Site_List.Text Then
                For FLN = 0 To AeccSite.FeatureLines.Count - 1
                    FLNAME = AeccSite.FeatureLines.Item(FLN).Name
                    Try
                        AeccSurface = AeccSurfaces.Item(FLNAME)
                    Catch ex As Exception
                        Continue For
                    End Try
                    Cadastre = Mid(AeccSurface.Description, 1, 2)
                    Cadastre = UCase(Cadastre)
                    If Cadastre = "B-" Then
                        Output_List.Items.Add(FLNAME)
                    End If
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Saves the style on the form under the name typed in Object_List. A new name goes into the
    ''' first slot from 0 to 122 whose name is empty. A name already among Object_List's items
    ''' replaces its stored slot after a Yes answer, and a No answer leaves everything unchanged.
    ''' </summary>
    Private Sub CommandButton7_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandButton7.Click

        Dim LS As Short
        Dim Style_No As Short
        ' Cadastre is used here as a found flag for the slot scan, not as a description prefix.
        Dim Cadastre As Boolean
        Dim overwrite As String
        Dim A2 As Short

        Cadastre = False
        ' 9999 marks that no slot has been chosen yet. It lies outside 0 to 122, so the check
        ' further down can tell it apart.
        Style_No = 9999

        Try

            'add entry
            Dim LE As Short
            For LS = 0 To 122
                ' The Cadastre = False test keeps LE at the first empty slot and passes over later
                ' ones. Example: if slots 0 to 4 hold names and slot 5 is empty, LE becomes 5.
                If LForm_Label_Styles(LS).LS_Name = "" And Cadastre = False Then
                    LE = LS
                    Cadastre = True
                End If
            Next LS
            ' This replaces the starting value of 9999 only when an empty slot was found.
            If Cadastre Then Style_No = LE

            For LS = 0 To Object_List.Items.Count - 1
                If Object_List.Text = Object_List.Items(LS) Then
                    overwrite = MsgBox("Are you sure you want to replace existing style?", MsgBoxStyle.YesNo)
                    ' MsgBox returns MsgBoxResult, and with Option Strict Off it becomes the text
                    ' "6" for Yes.
                    If overwrite = "6" Then
                        For A2 = 0 To 122
                            ' The scan does not stop at a match, so the last slot with this name
                            ' is used. If no slot carries the name, Style_No keeps the empty slot
                            ' found above.
                            If LForm_Label_Styles(A2).LS_Name = Object_List.Text Then
                                Style_No = A2
                            End If
                        Next
                    Else
                        ' Answering No leaves before anything is written, so the stored styles and
                        ' Entry_List stay as they were.
                        Exit Sub
                    End If
                End If
            Next LS

            ' Reached when slots 0 to 122 all have names and the typed name was not an existing
            ' one to replace.
            If Style_No = 9999 Then
                MsgBox("No free style slot is available.")
                Exit Sub
            End If

            'load style and entries into array

            LForm_Label_Styles(Style_No).LS_Name = Object_List.Text
            ' These values come straight from the text boxes; a conversion error here is caught by
            ' the outer Try at the end.
            LForm_Label_Styles(Style_No).LS_Layer = Text_Layer.Text
            LForm_Label_Styles(Style_No).Text_Style = Text_Style.Text
            LForm_Label_Styles(Style_No).Text_Height = Text_Height.Text
            LForm_Label_Styles(Style_No).Entry_NO = ENO.Text

            ' Only the exact text "By Layer" sets Colour_Layer; any other text stores False.
            If lColour.Text = "By Layer" Then

                LForm_Label_Styles(Style_No).Colour_Layer = True

            Else

                LForm_Label_Styles(Style_No).Colour_Layer = False
            End If

            ' Both colours are copied whether or not Colour_Layer is set.
            LForm_Label_Styles(Style_No).Colour_1 = Temp_Colour1
            LForm_Label_Styles(Style_No).Colour_2 = Temp_Colour2


            ' Each row needs 11 columns in this order: prefix, variable, suffix, DP, condition,
            ' factor, display flag, R, G, B and layer. CBool on column 6 needs True, False or
            ' numeric text. A failed conversion is reported, the saved styles are reloaded and
            ' nothing is saved.
            Try
            For LS = 0 To Entry_List.Items.Count - 1

                ' Row LS of Entry_List fills entry LS of the style, so entries keep the list's
                ' order from index 0.
                LForm_Label_Styles(Style_No).Label_Entries(LS).v_Prefix = Entry_List.Items(LS).Text
                LForm_Label_Styles(Style_No).Label_Entries(LS).v_Variable = Entry_List.Items(LS).SubItems.Item(1).Text
                LForm_Label_Styles(Style_No).Label_Entries(LS).v_Suffix = Entry_List.Items(LS).SubItems.Item(2).Text
                LForm_Label_Styles(Style_No).Label_Entries(LS).DP = Entry_List.Items(LS).SubItems.Item(3).Text
                LForm_Label_Styles(Style_No).Label_Entries(LS).Condition = Entry_List.Items(LS).SubItems.Item(4).Text
                LForm_Label_Styles(Style_No).Label_Entries(LS).Factor = Entry_List.Items(LS).SubItems.Item(5).Text
                LForm_Label_Styles(Style_No).Label_Entries(LS).Display_Label = CBool(Entry_List.Items(LS).SubItems.Item(6).Text)
                LForm_Label_Styles(Style_No).Label_Entries(LS).cR = Entry_List.Items(LS).SubItems.Item(7).Text
                LForm_Label_Styles(Style_No).Label_Entries(LS).cG = Entry_List.Items(LS).SubItems.Item(8).Text
                LForm_Label_Styles(Style_No).Label_Entries(LS).cB = Entry_List.Items(LS).SubItems.Item(9).Text
                LForm_Label_Styles(Style_No).Label_Entries(LS).aLayer = Entry_List.Items(LS).SubItems.Item(10).Text


            Next LS
            Catch ex As Exception
                MsgBox(ex.Message)
                Call Open_Label_Styles()
                Exit Sub
            End Try
            ' Blanks the 20 entries that follow the copied rows, so entries left in this slot by a
            ' longer style are cleared. Example: with 3 rows, entries 3 to 22 are reset.
            For LS = 1 To 20
                LForm_Label_Styles(Style_No).Label_Entries(LS - 1 + Entry_List.Items.Count).v_Prefix = ""
                LForm_Label_Styles(Style_No).Label_Entries(LS - 1 + Entry_List.Items.Count).v_Variable = ""
                LForm_Label_Styles(Style_No).Label_Entries(LS - 1 + Entry_List.Items.Count).v_Suffix = ""
                LForm_Label_Styles(Style_No).Label_Entries(LS - 1 + Entry_List.Items.Count).DP = ""
                LForm_Label_Styles(Style_No).Label_Entries(LS - 1 + Entry_List.Items.Count).Condition = ""
                LForm_Label_Styles(Style_No).Label_Entries(LS - 1 + Entry_List.Items.Count).Factor = ""
                ' Assigning Nothing to a Boolean field gives False.
                LForm_Label_Styles(Style_No).Label_Entries(LS - 1 + Entry_List.Items.Count).Display_Label = Nothing
                LForm_Label_Styles(Style_No).Label_Entries(LS - 1 + Entry_List.Items.Count).cR = ("0")
                LForm_Label_Styles(Style_No).Label_Entries(LS - 1 + Entry_List.Items.Count).cG = ("0")
                LForm_Label_Styles(Style_No).Label_Entries(LS - 1 + Entry_List.Items.Count).cB = ("0")
                LForm_Label_Styles(Style_No).Label_Entries(LS - 1 + Entry_List.Items.Count).aLayer = ("")
            Next LS

        Catch myerror As Exception
        End Try

        ' Reached after a normal save and also after any error swallowed by the outer Try. In both
        ' cases the rows are cleared and Save_Label_Styles runs, and Open_Label_Styles then
        ' reloads the table just written.
        Entry_List.Items.Clear()
        Save_Label_Styles()
        Open_Label_Styles()

        Try
            Dim X As String
            ' The returned text is not used, and any error from refreshing the form is ignored.
            X = Load_Output_Form()
        Catch myerror As Exception

        End Try
    End Sub
    Private Sub CommandButton9_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CommandButton9.Click
        ' With no row selected, SelectedItems.Item(0) raises an error that On Error Resume Next
        ' passes over, so the click does nothing.
        On Error Resume Next
        Entry_List.Items.Remove(Entry_List.SelectedItems.Item(0))
    End Sub
    Private Sub Entry_List_BeforeLabelEdit(ByRef Cancel As Short)

    End Sub
    Private Sub Entry_List_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        On Error Resume Next
        ' RGB packs red + green*256 + blue*65536, the OLE colour form that FromOle reads; 255,
        ' 128, 0 gives 33023, an orange. Text that cannot be converted raises an error that is
        ' skipped, so C1 keeps its colour.
        C1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(COL_1R.Text, COL_1G.Text, COL_1B.Text))
    End Sub
    Private Sub Entry_List_ColumnClick(ByVal ColumnHeader As System.Windows.Forms.ColumnHeader)

    End Sub
    Private Sub Entry_List_ItemClick(ByVal Item As ListViewItem)
        On Error Resume Next
        ' Runs the same colour preview as the click handler when a row is chosen.
        C1.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(COL_1R.Text, COL_1G.Text, COL_1B.Text))
    End Sub
    Private Sub Entry_List_KeyDown(ByRef KeyCode As Short, ByVal Shift As Short)

    End Sub
    Private Sub Label_Output_BeforeLabelEdit(ByRef Cancel As Short)

    End Sub
    Private Sub MultiPage1_Change()

    End Sub
End Class
