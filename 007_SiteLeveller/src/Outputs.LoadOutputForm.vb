' Fills the Outputs form's combo boxes and lists from the active drawing and from in-memory style
' arrays. The Civil land COM application supplies surfaces, point groups and sites. A read-only
' managed transaction supplies table style names. ThisDrawing's COM collections supply blocks,
' layers and text styles. Fixed option lists are then added for columns, variables, label values
' and display conditions. Most lists are cleared before they are refilled, so a second call does
' not duplicate entries, and each default shown text is either the first or the last item added.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does all of its work through side effects on the form's controls and does not assign a
    ''' return value.
    ''' </summary>
    Public Function Load_Output_Form()

        Dim AeccApp1 As Object
        Dim oAVV As AcadApplication = _
        CType(ThisDrawing.Application, AcadApplication)

        ' Asks AutoCAD for the land application by its ProgID; the drawing's surfaces, point
        ' groups and sites are all reached through the document this object exposes.
        AeccApp1 = oAVV.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        ' All loading sits in the Else branch, so when no object comes back the user only sees the
        ' message and every list keeps its previous contents.
        If AeccApp1 Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
        Else

            Dim aDoc As Object = AeccApp1.ActiveDocument
            Dim db As Object = aDoc.Database

            Dim SiteName As String


            ' Becomes True once aGrade_List has been given its first non-empty grade name, so
            ' later grades are added without replacing the shown text.
            Dim SecondVariable As Boolean = False

            Dim i As Short

            ' ACAD_Styles is cleared here and refilled further down from the drawing's table-style
            ' dictionary.
            ACAD_Styles.Items.Clear()
            Dim Id_Dict As AcadDictionary
            Dim PointG As AeccPointGroups
            Dim Site As AeccSite
            Dim Sites As AeccSites
            Dim Surface As AeccSurface
            Dim Surfaces As AeccSurfaces
            Dim oTableS As AcadTableStyle
            Dim oTableSObj
            Dim Layer1 As AcadLayer
            Dim Layers As AcadLayers
            Dim Style1 As AcadTextStyle
            Dim Styles As AcadTextStyles

            ' Works as a flag so that only the first table-style key becomes the shown text of
            ' ACAD_Styles.
            Dim bu_1 As Short = 0



            Dim vba, alist

            Dim bu_o

            ' Clearing every target list first keeps repeated calls from appending the same names
            ' twice.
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

            Surfaces = aDoc.Surfaces

            For i = 0 To Surfaces.Count - 1 Step 1

                ' A surface that fails to update or be read is skipped silently, and the loop goes
                ' on with the next index.
                Try

                    Surface = Surfaces.Item(i)
                    Surface.Update()

                    ' The first two characters of the description, upper-cased, pick the bay type:
                    ' "f-Bay 3" gives "F-", so it reaches the four shared bay lists and BR is
                    ' skipped; "b-North" gives "B-" and reaches all six lists. A shorter or
                    ' differently prefixed description matches neither, so the surface is not
                    ' listed.
                    SiteName = Mid(Surface.Description, 1, 2)
                    SiteName = UCase(SiteName)
                    If SiteName = "B-" Or SiteName = "F-" Then

                        Bay_List.Items.Add(Surface.Name)
                        ' Text is reset on every match, so each bay combo ends up showing the last
                        ' qualifying surface.
                        Bay_List.Text = Surface.Name
                        TBBayList.Items.Add(Surface.Name)
                        TBBayList.Text = Surface.Name
                        Bay_List4.Items.Add(Surface.Name)
                        Bay_List4.Text = Surface.Name
                        Bay_SelectedList.Items.Add(Surface.Name)
                        Bay_SelectedList.Text = Surface.Name

                        ' F- surfaces are kept out of BA_Bay_List; only B- surfaces reach it.
                        If SiteName = "F-" Then
                        Else
                            BA_Bay_List.Text = Surface.Name
                            BA_Bay_List.Items.Add(Surface.Name)
                        End If

                        If SiteName = "B-" Then
                            BR_Bay_List.Items.Add(Surface.Name)
                            BR_Bay_List.Text = Surface.Name
                        End If
                    End If
                Catch ex As Exception

                End Try

            Next

            ' Table styles come from the managed API rather than COM, through the active
            ' document's named objects dictionary.
            Dim doc1 As Document = _
            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db1 As Database = doc1.Database
            Dim id As ObjectId = ObjectId.Null

            ' The transaction is only read from; leaving the Using block disposes it without a
            ' commit.
            Using trx As Transaction = _
            db1.TransactionManager.StartTransaction()

                Dim dBtx As DBDictionary = _
                trx.GetObject(db1.NamedObjectsDictionaryId, OpenMode.ForRead)
                id = dBtx.GetAt("ACAD_TABLESTYLE")

                Dim tabledictionary As DBDictionary = _
                trx.GetObject(id, OpenMode.ForRead)

                Dim de As DictionaryEntry
                ' Each entry key is a table style name; bu_1 makes the first key in dictionary
                ' order the default.
                For Each de In tabledictionary
                    ACAD_Styles.Items.Add(de.Key)
                    If bu_1 = 0 Then
                        ACAD_Styles.Text = de.Key
                        bu_1 = 1
                    End If

                Next
            End Using

            ' Slots 0 to 45 of aAlternate_Grades are scanned and empty names skipped; any
            ' exception here abandons the rest of the grade list without affecting the other
            ' lists.
            Try


                For i = 0 To 45
                    If aAlternate_Grades(i).aName <> "" Then
                        aGrade_List.Items.Add(aAlternate_Grades(i).aName)

                        If SecondVariable = False Then
                            SecondVariable = True
                            aGrade_List.Text = aAlternate_Grades(i).aName

                        End If
                    End If
                Next
            Catch ex As Exception
            End Try

            Dim Blocks As AcadBlocks
            Dim ObjBlock As AcadBlock


            ' Every entry of the drawing's Blocks collection goes into all four block lists, each
            ' of which ends up showing the last name added.
            Blocks = ThisDrawing.Blocks
            For i = 0 To Blocks.Count - 1

                Try
                    Block_List.Items.Add(Blocks.Item(i).Name)
                    Block_List.Text = Blocks.Item(i).Name
                    Block_List2.Items.Add(Blocks.Item(i).Name)
                    Block_List2.Text = Blocks.Item(i).Name
                    Block_List3.Items.Add(Blocks.Item(i).Name)
                    Block_List3.Text = Blocks.Item(i).Name
                    Block_List4.Items.Add(Blocks.Item(i).Name)
                    Block_List4.Text = Blocks.Item(i).Name
                Catch ex As Exception

                End Try
            Next

            ' Column choices for output tables; ">>Blank<<" is added last as an extra choice after
            ' the named columns.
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

            ' Holds the same names as COL_List up to "Total Cut/HA (VOL)", then the list with
            ' "Acres" left out, ending at "Total Fill (VOL)".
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

            PointG = aDoc.PointGroups
            ' The point group list is filled only while it is empty, so a reload keeps an existing
            ' list and selection; when filling, the last group becomes the shown text.
            If Point_Group_List.Items.Count > 0 Then
            Else
                Point_Group_List.Items.Clear()

                For i = 0 To PointG.Count - 1
                    Point_Group_List.Items.Add(PointG.Item(i).Name)
                    Point_Group_List.Text = PointG.Item(i).Name
                Next i
            End If
            ' These calls run before the three loops below that read the LForm_Bay_Arrow_Styles,
            ' LForm_Label_Styles and LForm_Table_Styles arrays.
            Open_Label_Styles()
            Open_Table_Styles()
            Open_Bay_Arrow_Styles()

            ' Slots 0 to 122 are scanned and empty names skipped. The default text is set only
            ' when i is 0, so an empty slot 0 leaves both arrow combos without a default even when
            ' later slots are added.
            For i = 0 To 122
                If LForm_Bay_Arrow_Styles(i).Bay_Arrow_Name = "" Then
                Else
                    Bay_Arrows_List.Items.Add(LForm_Bay_Arrow_Styles(i).Bay_Arrow_Name)
                    Bay_Arrow_List.Items.Add(LForm_Bay_Arrow_Styles(i).Bay_Arrow_Name)

                    If i = 0 Then
                        Bay_Arrows_List.Text = LForm_Bay_Arrow_Styles(i).Bay_Arrow_Name
                        Bay_Arrow_List.Text = LForm_Bay_Arrow_Styles(i).Bay_Arrow_Name
                    End If

                End If
            Next i

            For i = 0 To 122
                ' Follows the same rule: names fill three lists, and only a non-empty slot 0 sets
                ' the default text of Object_List and both label style lists.
                If LForm_Label_Styles(i).LS_Name = "" Then
                Else
                    Object_List.Items.Add(LForm_Label_Styles(i).LS_Name)
                    If i = 0 Then
                        Object_List.Text = LForm_Label_Styles(i).LS_Name
                    End If
                    Label_Style_List.Items.Add(LForm_Label_Styles(i).LS_Name)
                    Label_Style_List2.Items.Add(LForm_Label_Styles(i).LS_Name)
                    If i = 0 Then
                        Label_Style_List.Text = LForm_Label_Styles(i).LS_Name
                        Label_Style_List2.Text = LForm_Label_Styles(i).LS_Name
                    End If
                End If
            Next i

            For i = 0 To 122
                If LForm_Table_Styles(i).Table_Name = "" Then
                Else
                    ' Table style defaults also come only from slot 0, set just before that name
                    ' is added.
                    If i = 0 Then
                        Table_List.Text = LForm_Table_Styles(i).Table_Name
                        TStyle1.Text = LForm_Table_Styles(i).Table_Name
                    End If
                    Table_List.Items.Add(LForm_Table_Styles(i).Table_Name)
                    TStyle1.Items.Add(LForm_Table_Styles(i).Table_Name)
                End If
            Next i


            'load Text_Layer, entry text layer and text style

            Layers = ThisDrawing.Layers
            ' The first layer in the collection becomes the default for both layer combos before
            ' the full list is added.
            Text_Layer.Text = Layers.Item(0).Name
            Entry_Text_Layer.Text = Layers.Item(0).Name
            For i = 0 To Layers.Count - 1
                Layer1 = Layers.Item(i)
                Text_Layer.Items.Add(Layer1.Name)
                Entry_Text_Layer.Items.Add(Layer1.Name)
            Next
            ' Only two fixed colour modes are offered, and no default text is set for them.
            lColour.Items.Add("By Layer")
            lColour.Items.Add("Custom")
            Styles = ThisDrawing.TextStyles
            ' The first text style in the collection is the default.
            Text_Style.Text = Styles.Item(0).Name
            For i = 0 To Styles.Count - 1
                Style1 = Styles.Item(i)
                Text_Style.Items.Add(Style1.Name)
            Next

            Value.Items.Clear()
            ' The first option, "Cut (Design - Natural)", is the default label value.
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

            Condition.Items.Clear()
            ' The first option, "Display always", is the default condition.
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

            Sites = aDoc.Sites




            ' Every site is added to all four site lists before any default is chosen.
            For Each Site In Sites
                BA_Site_List.Items.Add(Site.Name)
                Label_Site_List.Items.Add(Site.Name)
                TBSiteList.Items.Add(Site.Name)
                BR_Site_List.Items.Add(Site.Name)
            Next Site
            ' With no sites, Sites.Item(0) fails; the catch shows a prompt and the four site lists
            ' stay empty.
            Try
                BA_Site_List.Text = Sites.Item(0).Name
                Label_Site_List.Text = Sites.Item(0).Name
                TBSiteList.Text = Sites.Item(0).Name
                BR_Site_List.Text = Sites.Item(0).Name
            Catch ex As Exception
                MsgBox("Ensure that a Site exists in your drawing.")
            End Try

            ' A non-empty zPgroup runs last, so its text replaces whatever point group the list
            ' showed before.
            If zPgroup.Text = "" Then
            Else
                Point_Group_List.Text = zPgroup.Text
            End If

        End If

    End Function

End Class
