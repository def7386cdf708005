' Fills the Outputs form's choice lists from the active Civil 3D drawing and from style arrays,
' and lists the columns of a chosen table style. UserForm_Activate calls Load_Output_Form unless
' aUpdate reads "11". Load_Output_Form clears the lists, then refills them from surfaces, the
' drawing's table style dictionary, grades, blocks, point groups, layers, text styles and sites,
' plus fixed column, value and condition choices. It calls Open_Label_Styles, Open_Table_Styles
' and Open_Bay_Arrow_Styles before it reads the LForm_ arrays. Table_List_Change looks up a table
' style by name in LForm_Table_Styles and lists each of its columns.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scans all 123 slots of LForm_Table_Styles (0 to 122) for entries whose Table_Name equals
    ''' Row's text, and copies the style, title and column definitions of each match.
    ''' </summary>
    Private Sub Table_List_Change()

        Dim Row, Table_Title, TStyle1, Table_List
        Dim Style As Integer
        Dim l As Integer

        ' The list is cleared once, before the scan, so if two slots share the same name the
        ' columns of both are appended one after the other.
        Table_List.ListItems.Clear()

        For Style = 0 To 122
            If Row.Text = LForm_Table_Styles(Style).Table_Name Then

                TStyle1.Text = LForm_Table_Styles(Style).ACAD_Style

                Table_Title.Text = LForm_Table_Styles(Style).Table_Title

                ' Each style holds 41 column slots (0 to 40). A slot with an empty Variable is
                ' skipped, but the scan goes on, so a gap does not hide later columns.
                For l = 0 To 40
                    If LForm_Table_Styles(Style).COL_Entries(l).Variable = "" Then
                        GoTo NXT_COLUMN
                    End If
                    ' The key is Count + 1, so the new row's index equals the new Count; the
                    ' following lines use Item(Count) to reach that same row. For example, with 2
                    ' rows listed, the row added with key 3 is then Item(3).
                    Table_List.ListItems.Add(Table_List.ListItems.Count + 1, , LForm_Table_Styles(Style).COL_Entries(l).COL_Heading)
                    ' Sub-items 1 to 5 hold Variable, Width, Suffix, DP and Extra_Row, in that
                    ' order, beside the heading in the main column.
                    Table_List.ListItems.Item(Table_List.ListItems.Count).SubItems(1) = LForm_Table_Styles(Style).COL_Entries(l).Variable
                    Table_List.ListItems.Item(Table_List.ListItems.Count).SubItems(2) = LForm_Table_Styles(Style).COL_Entries(l).Width
                    Table_List.ListItems.Item(Table_List.ListItems.Count).SubItems(3) = LForm_Table_Styles(Style).COL_Entries(l).Suffix
                    Table_List.ListItems.Item(Table_List.ListItems.Count).SubItems(4) = LForm_Table_Styles(Style).COL_Entries(l).DP
                    Table_List.ListItems.Item(Table_List.ListItems.Count).SubItems(5) = LForm_Table_Styles(Style).COL_Entries(l).Extra_Row
NXT_COLUMN:
                Next l
            End If
        Next Style

    End Sub
    Private Sub Tstyle1_Change()

    End Sub
    Private Sub UserForm_Activate()
        ' With "11" the reload is skipped, and every list keeps its current contents and
        ' selection.
        If aUpdate.Text = "11" Then Exit Sub

        Load_Output_Form()
    End Sub
    Public Function Load_Output_Form()

        Dim AppAutoCAD As Autodesk.AutoCAD.Interop.AcadApplication
        Dim Oblock As Autodesk.AutoCAD.Interop.Common.AcadBlock
        Dim OBlocks As Autodesk.AutoCAD.Interop.Common.AcadBlocks
        Dim LSTYLE

        Dim App, Doc, oDatabase

        Dim oSurface As AeccSurface, oSurfs As AeccSurfaces
        Dim z As Integer, sText As String

        Dim Table_Styles As AcadDictionary
        Dim Table_Style As AcadTableStyle
        Dim n As Integer
        Dim z0, z1

        AppAutoCAD = ThisDrawing.Application
        ' The Land interface object is requested by a fixed ProgID. If it comes back as Nothing,
        ' the function shows a message and leaves before any list is cleared.
        App = AppAutoCAD.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        If App Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Function
        End If

        Doc = App.ActiveDocument
        oDatabase = Doc.Database

        ' n works as a first-item flag: the first table style name found below becomes the combo's
        ' text, and later names are only added.
        ACAD_Styles.Items.Clear()
        n = 0

        BA_Site_List.Items.Clear()
        Label_Site_List.Items.Clear()
        Label_Style_List.Items.Clear()
        Object_List.Items.Clear()
        Bay_List.Items.Clear()
        TBBayList.Items.Clear()
        Bay_List4.Items.Clear()

        Label_Style_List.Items.Clear()
        Label_Style_List2.Items.Clear()
        Text_Style.Items.Clear()
        Entry_Text_Layer.Items.Clear()
        Text_Layer.Items.Clear()

        lColour.Items.Clear()
        COL_List.Items.Clear()
        Table_List.Items.Clear()
        TStyle1.Items.Clear()

        Block_List.Items.Clear()
        Block_List2.Items.Clear()
        Block_List3.Items.Clear()
        Block_List4.Items.Clear()
        aVariables.Items.Clear()
        Bay_Arrows_List.Items.Clear()

        BA_Bay_List.Items.Clear()
        Bay_Arrow_List.Items.Clear()
        BR_Bay_List.Items.Clear()
        aGrade_List.Items.Clear()
        Alternate_Grades_List.Items.Clear()
        TBSiteList.Items.Clear()
        BR_Site_List.Items.Clear()
        aGrade_List.Items.Clear()
        Bay_SelectedList.Items.Clear()

        oSurfs = Doc.Surfaces

        ' Any exception while handling one surface is swallowed, and the loop moves on to the next
        ' surface.
        For z = 0 To oSurfs.Count - 1
            Try
                oSurface = oSurfs(z)
                oSurface.Update()
                ' Only the first two characters of the description are compared, after
                ' upper-casing, so "b-North" and "B-North" both count as "B-".
                sText = Mid(oSurface.Description, 1, 2)
                sText = UCase(sText)
                ' "B-" and "F-" surfaces go into Bay_List, TBBayList, Bay_List4 and
                ' Bay_SelectedList. Each Add also sets Text, so the last matching surface is left
                ' selected.
                If sText = "B-" Or sText = "F-" Then
                    Bay_List.Items.Add(oSurface.Name)
                    Bay_List.Text = oSurface.Name

                    TBBayList.Items.Add(oSurface.Name)
                    TBBayList.Text = oSurface.Name

                    Bay_List4.Items.Add(oSurface.Name)
                    Bay_List4.Text = oSurface.Name

                    Bay_SelectedList.Items.Add(oSurface.Name)
                    Bay_SelectedList.Text = oSurface.Name

                    ' "F-" surfaces jump past BA_Bay_List and BR_Bay_List. For example, "F-East"
                    ' appears in four lists, while "B-East" appears in all six.
                    If sText = "F-" Then GoTo NextSurface
                    BA_Bay_List.Text = oSurface.Name
                    BA_Bay_List.Items.Add(oSurface.Name)
                End If
                If sText = "B-" Then
                    BR_Bay_List.Items.Add(oSurface.Name)
                    BR_Bay_List.Text = oSurface.Name
                End If
            Catch ex As Exception
            End Try

NextSurface:
        Next z

        ' Get the document/database
        Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        ' Table style names come from the managed database through the named objects dictionary,
        ' not from the COM document used above.
        Dim acCurDb As Database = acDoc.Database

        ' Start a transaction
        Dim styleId As ObjectId = ObjectId.Null

        ' The transaction only reads. The Using block disposes it without a commit, which ends it.
        Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()

            ' Open the Dictionary that contains the TableStyles 
            Dim tabStyles As DBDictionary = DirectCast(acTrans.GetObject(acCurDb.NamedObjectsDictionaryId, OpenMode.ForRead), DBDictionary)

            ' Get the TableStyle Dictionary 
            styleId = tabStyles.GetAt("ACAD_TABLESTYLE")

            ' This is the dictionary that contains the TableStyles 
            Dim tableStyleDict As DBDictionary = DirectCast(acTrans.GetObject(styleId, OpenMode.ForRead), DBDictionary)

            ' Iterate through the dictionary and list the TableStyle names 
            Dim de As DictionaryEntry
            ' Every key in the ACAD_TABLESTYLE dictionary is added to ACAD_Styles, and only the
            ' first one is set as its text.
            For Each de In tableStyleDict
                ACAD_Styles.Items.Add(de.Key)
                If n = 0 Then
                    ACAD_Styles.Text = de.Key
                    n = 1
                End If
            Next de
        End Using

        ' aa marks whether a grade has been selected yet, so the first non-empty name in
        ' aAlternate_Grades becomes aGrade_List's text.
        Dim aa As Boolean
        aa = False
        Dim iy
        Try
            For z = 0 To 45
                ' The scan covers slots 0 to 45 and skips empty names. Because the Try wraps the
                ' whole loop, an exception ends the remaining slots.
                If aAlternate_Grades(z).aName = "" Then GoTo No_Alternate_Grade_List
                aGrade_List.Items.Add(aAlternate_Grades(z).aName)
                If aa = True Then GoTo No_Alternate_Grade_List
                aa = True
                aGrade_List.Text = aAlternate_Grades(z).aName
No_Alternate_Grade_List:
            Next z
        Catch ex As Exception
        End Try

        OBlocks = ThisDrawing.Blocks

        ' Every block name goes into all four block lists. Text is overwritten on each pass, so
        ' the last block stays selected. A failure on one block skips only that block.
        For z = 0 To OBlocks.Count - 1
            Try
                Block_List.Items.Add(OBlocks.Item(z).Name)
                Block_List.Text = OBlocks.Item(z).Name

                Block_List2.Items.Add(OBlocks.Item(z).Name)
                Block_List2.Text = OBlocks.Item(z).Name

                Block_List3.Items.Add(OBlocks.Item(z).Name)
                Block_List3.Text = OBlocks.Item(z).Name

                Block_List4.Items.Add(OBlocks.Item(z).Name)
                Block_List4.Text = OBlocks.Item(z).Name
            Catch ex As Exception
            End Try
        Next z

        ' COL_List gets 33 fixed column variables, ending with ">>Blank<<". "Number" is preset as
        ' the text.
        COL_List.Text = "Number"

        COL_List.Items.Add("Number")
        COL_List.Items.Add("Bay Name")
        COL_List.Items.Add("Maximum Elevation")
        COL_List.Items.Add("Minimum Elevation")
        COL_List.Items.Add("Natural Surface")
        COL_List.Items.Add("Total Points")
        COL_List.Items.Add("Grade %")
        COL_List.Items.Add("Slope 1:")
        COL_List.Items.Add("Total Cut/HA (VOL)")
        COL_List.Items.Add("Standard Total Cut/HA (VOL)")
        COL_List.Items.Add("Total Ha")
        COL_List.Items.Add("Acres")
        COL_List.Items.Add("Haulage Distance")
        COL_List.Items.Add("Standard Cut (VOL)")
        COL_List.Items.Add("Standard Fill (VOL)")
        COL_List.Items.Add("Subgrade Cut (VOL)")
        COL_List.Items.Add("Existing Topsoil Removed (VOL)")

        COL_List.Items.Add("Total Reinstated Topsoil (VOL)")
        COL_List.Items.Add("Reinstated Topsoil (in Cut) (VOL)")
        COL_List.Items.Add("Reinstated Topsoil (in Fill) (VOL)")

        COL_List.Items.Add("Total Cut (VOL)")
        COL_List.Items.Add("Total Fill (VOL)")
        COL_List.Items.Add("Import")
        COL_List.Items.Add("Export")
        COL_List.Items.Add("Bay Width")
        COL_List.Items.Add("Cut/Fill Ratio")
        COL_List.Items.Add("Topsoil Cut (Area)")
        COL_List.Items.Add("Topsoil Fill (Area)")

        COL_List.Items.Add("100mm Topsoil")

        COL_List.Items.Add("Application Rate (mm)")
        COL_List.Items.Add("Flow Rate (Ml/d)")
        COL_List.Items.Add("Hours (Hrs)")
        COL_List.Items.Add(">>Blank<<")

        ' aVariables gets a shorter fixed set of 21 entries. It has no Acres and nothing listed
        ' after Total Fill in COL_List.
        aVariables.Text = "Number"
        aVariables.Items.Add("Number")
        aVariables.Items.Add("Bay Name")
        aVariables.Items.Add("Maximum Elevation")
        aVariables.Items.Add("Minimum Elevation")
        aVariables.Items.Add("Natural Surface")
        aVariables.Items.Add("Total Points")
        aVariables.Items.Add("Grade %")
        aVariables.Items.Add("Slope 1:")
        aVariables.Items.Add("Total Cut/HA (VOL)")
        aVariables.Items.Add("Standard Total Cut/HA (VOL)")
        aVariables.Items.Add("Total Ha")
        aVariables.Items.Add("Haulage Distance")
        aVariables.Items.Add("Standard Cut (VOL)")
        aVariables.Items.Add("Standard Fill (VOL)")
        aVariables.Items.Add("Subgrade Cut (VOL)")
        aVariables.Items.Add("Existing Topsoil Removed (VOL)")

        aVariables.Items.Add("Total Reinstated Topsoil (VOL)")
        aVariables.Items.Add("Reinstated Topsoil (in Cut) (VOL)")
        aVariables.Items.Add("Reinstated Topsoil (in Fill) (VOL)")

        aVariables.Items.Add("Total Cut (VOL)")
        aVariables.Items.Add("Total Fill (VOL)")

        Dim PointGroups As AeccPointGroups
        PointGroups = Doc.PointGroups

        ' Point_Group_List is not cleared at the top. Once it has entries, later loads keep them
        ' and their selection as they are. The groups are read only when the list is empty, and
        ' the last group becomes the text.
        If Point_Group_List.Items.Count > 0 Then GoTo DoneLevels

        Point_Group_List.Items.Clear()
        For z = 0 To PointGroups.Count - 1
            Point_Group_List.Items.Add(PointGroups.Item(z).Name)
            Point_Group_List.Text = PointGroups.Item(z).Name
        Next z

DoneLevels:

        ' These calls must run before the three loops below, because those loops read
        ' LForm_Bay_Arrow_Styles, LForm_Label_Styles and LForm_Table_Styles.
        Open_Label_Styles()
        Open_Table_Styles()
        Open_Bay_Arrow_Styles()

        ' Slots 0 to 122 are scanned and empty names are skipped. A default is set only from slot
        ' 0, so if slot 0 is empty but slot 1 holds a name, that name is listed but not selected.
        For z = 0 To 122
            If LForm_Bay_Arrow_Styles(z).Bay_Arrow_Name = "" Then GoTo No_Bay_Arrow_List
            Bay_Arrows_List.Items.Add(LForm_Bay_Arrow_Styles(z).Bay_Arrow_Name)
            Bay_Arrow_List.Items.Add(LForm_Bay_Arrow_Styles(z).Bay_Arrow_Name)
            If z = 0 Then Bay_Arrows_List.Text = LForm_Bay_Arrow_Styles(z).Bay_Arrow_Name
            If z = 0 Then Bay_Arrow_List.Text = LForm_Bay_Arrow_Styles(z).Bay_Arrow_Name
No_Bay_Arrow_List:
        Next z

        ' Each label style name goes into Object_List, Label_Style_List and Label_Style_List2. All
        ' three take slot 0 as their default text.
        For z = 0 To 122
            If LForm_Label_Styles(z).LS_Name = "" Then GoTo No_Label_Style_List
            Object_List.Items.Add(LForm_Label_Styles(z).LS_Name)
            If z = 0 Then Object_List.Text = LForm_Label_Styles(z).LS_Name
            Label_Style_List.Items.Add(LForm_Label_Styles(z).LS_Name)
            Label_Style_List2.Items.Add(LForm_Label_Styles(z).LS_Name)
            If z = 0 Then Label_Style_List.Text = LForm_Label_Styles(z).LS_Name
            If z = 0 Then Label_Style_List2.Text = LForm_Label_Styles(z).LS_Name
No_Label_Style_List:
        Next z

        ' Table style names from the array fill both Table_List and TStyle1. These lists are
        ' separate from ACAD_Styles, which holds the drawing's own table styles.
        For z = 0 To 122
            If LForm_Table_Styles(z).Table_Name = "" Then GoTo No_Table_Style_List
            If z = 0 Then Table_List.Text = LForm_Table_Styles(z).Table_Name
            If z = 0 Then TStyle1.Text = LForm_Table_Styles(z).Table_Name
            Table_List.Items.Add(LForm_Table_Styles(z).Table_Name)
            TStyle1.Items.Add(LForm_Table_Styles(z).Table_Name)
No_Table_Style_List:
        Next z

        Dim OLayers As Autodesk.AutoCAD.Interop.Common.AcadLayers
        Dim oLayer As Autodesk.AutoCAD.Interop.Common.AcadLayer

        OLayers = ThisDrawing.Layers

        ' cycle through layers creation

        Text_Layer.Text = OLayers.Item(0).Name
        ' Both layer combos default to the first layer in the collection before the full list is
        ' added.
        Entry_Text_Layer.Text = OLayers.Item(0).Name

        For z = 0 To OLayers.Count - 1

            oLayer = OLayers.Item(z)

            ' display the layer information

            Text_Layer.Items.Add(oLayer.Name)
            Entry_Text_Layer.Items.Add(oLayer.Name)
        Next

        ' Colour offers only two fixed choices.
        lColour.Items.Add("By Layer")
        lColour.Items.Add("Custom")

        Dim OTStyles As Autodesk.AutoCAD.Interop.Common.AcadTextStyles
        Dim OTStyle As Autodesk.AutoCAD.Interop.Common.AcadTextStyle

        OTStyles = ThisDrawing.TextStyles

        ' The text style combo defaults to the first style, then lists every style in the drawing.
        Text_Style.Text = OTStyles.Item(0).Name

        For z = 0 To OTStyles.Count - 1
            OTStyle = OTStyles.Item(z)
            Text_Style.Items.Add(OTStyle.Name)
        Next

        ' Value is cleared here, not at the top, and refilled with 17 fixed quantities. "Cut
        ' (Design - Natural)" is preset as the text.
        Value.Items.Clear()
        Value.Text = "Cut (Design - Natural)"

        Value.Items.Add("Cut (Design - Natural)")
        Value.Items.Add("Fill (Design - Natural)")
        Value.Items.Add("Cut (Design - Subgrade)")
        Value.Items.Add("Fill (Design - Subgrade)")
        Value.Items.Add("Cut (Natural - Subgrade)")
        Value.Items.Add("Fill (Natural - Subgrade)")
        Value.Items.Add("Design Elevation")
        Value.Items.Add("Natural Elevation")
        Value.Items.Add("Subgrade Elevation")
        Value.Items.Add("Total Reinstated Topsoil (VOL)")
        Value.Items.Add("Reinstated Topsoil (in Cut) (VOL)")
        Value.Items.Add("Reinstated Topsoil (in Fill) (VOL)")
        Value.Items.Add("Existing Topsoil Removed (VOL)")
        Value.Items.Add("Standard Cut (VOL)")
        Value.Items.Add("Standard Fill (VOL)")
        Value.Items.Add("Total Cut (VOL)")
        Value.Items.Add("Total Fill (VOL)")

        ' Condition gets 9 fixed display rules, with "Display always" as the default.
        Condition.Items.Clear()
        Condition.Text = "Display always"

        Condition.Items.Add("Display always")
        Condition.Items.Add("Display when negative")
        Condition.Items.Add("Display when positive or equal to 0")
        Condition.Items.Add("Display when positive")
        Condition.Items.Add("Display when cut trigger is true")
        Condition.Items.Add("Display when cut trigger is false")
        Condition.Items.Add("Display when fill trigger is true")
        Condition.Items.Add("Display when fill trigger is false")
        Condition.Items.Add("Display when fill trigger is false and cut trigger is false")

        Dim Osites As AeccSites, oSite As AeccSite
        Osites = Doc.Sites

        ' Each site name is added to the four site lists in collection order.
        For Each oSite In Osites
            BA_Site_List.Items.Add(oSite.Name)
            Label_Site_List.Items.Add(oSite.Name)
            TBSiteList.Items.Add(oSite.Name)
            BR_Site_List.Items.Add(oSite.Name)
        Next oSite

        ' Item(0) fails when the drawing has no sites. The exception is caught so that the user is
        ' asked to create a site, and the four site lists stay empty.
        Try
            BA_Site_List.Text = Osites.Item(0).Name
            Label_Site_List.Text = Osites.Item(0).Name
            TBSiteList.Text = Osites.Item(0).Name
            BR_Site_List.Text = Osites.Item(0).Name
        Catch ex As Exception
            MsgBox("Ensure that a Site exists in your drawing.")
        End Try

        ' A non-empty zPgroup overrides the point group selection made above. It runs last, after
        ' the list has been filled.
        If zPgroup.Text <> "" Then Point_Group_List.Text = zPgroup.Text

    End Function

End Class
