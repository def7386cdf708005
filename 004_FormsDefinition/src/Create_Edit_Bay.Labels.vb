' Draws the MText labels for a design surface's grid points in the active AutoCAD drawing. A full
' run may rebuild the grid through Create_Grid and then delete the earlier labels tagged with the
' surface name. It then walks every output point in Temp_Bay_Points_Balance and each of the 21
' entries of the chosen label style, works out a value, tests the entry's display condition and
' stacks the text under the point. Every label carries XData naming the surface, which is how
' later runs find and remove it. When the global settings ask for them, it finishes with extra
' labels, max/min labels and one bay-name text.
Imports Autodesk.AECC.Interop.Land
Imports _
    Autodesk.AECC.Interop.UiLand
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LSI indexes LForm_Label_Styles. Single_Point limits the run to point index 1 and tags its
    ''' labels so full runs keep them. Apply_Extra_Labels skips the grid rebuild, the delete pass
    ''' and the Extra_Labels call. Delete_Existing gates the delete pass and every follow-up step
    ''' after the point loop. The function sets no return value.
    ''' </summary>
    Function Generate_Labels(ByRef aDesign_Surface As String, ByRef LSI As Short, ByRef Single_Point As Boolean, ByRef Apply_Extra_Labels As Boolean, ByVal Delete_Existing As Boolean)
        Dim m_Surfaces As AeccSurfaces
        Dim oNatural_Surface As AeccSurface
        Dim oDesign_Surface As AeccSurface
        ' These lookups sit outside the Try, so a surface name missing from the collection throws
        ' to the caller instead of showing the message box.
        m_Surfaces = g_oDocument.Surfaces
        oNatural_Surface = m_Surfaces(frm_Grade_Feature_Line.Natural_Surface.Text)
        oDesign_Surface = m_Surfaces(frm_Grade_Feature_Line.Design_Surface.Text)
        Dim Cut_Fill_Level As Double
        Dim Label_String As String
        Dim Negative_Ok As Boolean
        Dim Positive_OK As Boolean
        Dim aValue As Double
        Dim Temp_Layer As Short
        Dim Rotation_Angle As Single
        Dim Point_I As Short

        Dim Last_Entry As Integer
        Dim Sel_Index As Integer
        Dim Entry_Count As Short
        Dim v_pType As Short
        Dim z As Short
        Dim BBox(1) As Short
        Dim XD_Data(1) As Object
        Dim Old_Label As String
        Dim AcadLabel As AcadMText
        Dim VInsertionPoint(2) As Double
        Dim VEndPoint_Rel(2) As Double
        Dim BayText As String
        Dim oEd As Editor
        oEd = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim Colour_Check As AcadMText
        Dim FormattedNumber_Test As Double
        Dim UD As POINT
        Dim ObjName As String
        Dim XD_AppName, XD_Value, XD_Any, Dual_String As Object
        Dim UD_Obj As Object
        Dim Safety_Trigger As Boolean
        Dim TextAngle As Double
        Dim ACenterNode(2) As Double
        ' Clears the single-point marks for indices 0 to 1000 at the start of each run. A point
        ' whose mark is later set to 8000 gets the "Single Point" tag at the XData step.
        For z = 0 To 1000
            IsSinglePoint(z) = 0
        Next
        Dim Graded_Ents As AcadSelectionSet = Nothing
        ' The selection is taken once, before any deletion, and the delete pass walks this
        ' snapshot by index.
        Graded_Ents = frm_Grade_Feature_Line.SetSelection("MTEXT")

        ' Any exception in here ends the function with a message. Labels already deleted or
        ' drawn up to that point stay as they are.
        Try
            ' Only a full run, with neither a single point nor extra labels, rebuilds the grid.
            ' The point-group index is passed only when the point-group box is ticked, and 0 is
            ' passed otherwise.
            If Single_Point = False Then
                If Apply_Extra_Labels = False Then
                    If frm_Outputs.UsePG.CheckState = CheckState.Checked Then
                        BayText = Create_Grid(Calc_Settings.DGS_X, Calc_Settings.DGS_Y, aDesign_Surface, CShort(Grid_Rotation.Text),
                                              True, CShort(frm_Outputs.Point_Group_List.SelectedIndex))
                    Else
                        BayText = Create_Grid(Calc_Settings.DGS_X, Calc_Settings.DGS_Y, aDesign_Surface, CShort(Grid_Rotation.Text),
                                              False, 0)
                    End If
                End If

            End If

            If Delete_Existing = True Then

                ' The delete pass runs only for a full run, and only when the Outputs form's
                ' delete box is ticked. Otherwise control jumps straight to the drawing steps.
                If Single_Point = False And Apply_Extra_Labels = False Then

                    If frm_Outputs.Delete_Existing.CheckState = CheckState.Unchecked Then
                        GoTo Skip_Edit
                    End If

                    Last_Entry = Graded_Ents.Count - 1
                    Sel_Index = 0
                    Do While Sel_Index <= Last_Entry
                        ' An entity whose name cannot be read is not reported. ObjName then keeps
                        ' the value it had before.
                        Try
                            ObjName = Graded_Ents.Item(Sel_Index).ObjectName
                        Catch ex As Exception

                        End Try


                        If ObjName = "AcDbMText" Then

                            AcadLabel = Graded_Ents.Item(Sel_Index)
                            ' XData read back from a label holds the tag at index 0 and the
                            ' surface name at index 1, in the order this function writes them. A
                            ' label without XData is left alone.
                            AcadLabel.GetXData("", XD_Any, XD_Value)
                            If IsNothing(XD_Value) Then
                                GoTo skip_single_point
                            End If

                            ' Only labels tagged with this exact surface name are touched. Bay
                            ' text carries the name plus "BTEXT", so this test does not match it.
                            If XD_Value(1) = aDesign_Surface Then
                                UD.X = AcadLabel.InsertionPoint(0)
                                UD.Y = AcadLabel.InsertionPoint(1)

                                ' Labels from single-point runs survive a full regrid.
                                If XD_Value(0) = "Single Point" Then
                                    GoTo skip_single_point
                                End If

                                ' After a delete, both the index and the upper bound drop by one.
                                ' The following increment then revisits the same position, and the
                                ' walk ends one item sooner.
                                AcadLabel.Delete()
                                Last_Entry = Last_Entry - 1
                                Sel_Index = Sel_Index - 1
                            End If
                        End If
skip_single_point:
                        Sel_Index = Sel_Index + 1
                    Loop
                End If
            End If

Skip_Edit:

            ' This exit comes after the grid rebuild and the delete pass, so ticking No_Labels
            ' still clears the old labels of a full run.
            If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                Exit Function
            End If

            ' With Total_Output_Points at 1 and CP forced to 1, the loop below runs exactly once,
            ' for index 1.
            If Single_Point = True Then
                Total_Output_Points = 1
            End If



            Dim Label_Exists As Boolean

            Label_Exists = False

            Dim Foreground_Label As Boolean

            Foreground_Label = True

            Positive_OK = False

            Dim Output_Layer As Short
            Dim aLayer As Short = Nothing

            Dim al_entry As Short

            Dim DrawLabels As Boolean

            DrawLabels = True
            ' CP starts at -1 and is raised before use, and the loop is tested at the end of each
            ' pass. Indices 0 through Total_Output_Points inclusive are therefore drawn: with a
            ' total of 2, points 0, 1 and 2 are processed.
            Dim CP As Integer = -1

            Do Until CP = Total_Output_Points

                If Single_Point = True Then
                    CP = 1
                Else
                    CP = CP + 1
                End If

                Label_String = ""

                ' Temp_Dis is the running downward offset for this point's stacked lines, so it
                ' restarts at 0 for each point.
                Dim Temp_Dis As Double : Temp_Dis = 0


                ' Nothing converts to 0 for a Short, so entries 0 to 20 are visited, which is all
                ' 21 slots of a style.
                For Entry_Count = Nothing To 20

                    Output_Layer = -1
                    al_entry = -1
                    ' The sign flag is reset for each entry, but aValue is not. A v_Variable that
                    ' matches none of the names below leaves aValue as the previous entry left it,
                    ' already scaled and rounded.
                    Positive_OK = False

                    ' An empty slot draws nothing and does not move the stacking offset.
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "" Then
                        GoTo next_entry
                    End If
                    ' The six cut/fill variables take a signed difference of two elevations and
                    ' set Positive_OK, so the label shows the magnitude only. For example, design
                    ' 10.2 and natural 10.5 give -0.3, which is shown as 0.3.
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "Cut (Design - Natural)" Then
                        Cut_Fill_Level = Temp_Bay_Points_Balance(CP).Design_Elevation -
                                         Temp_Bay_Points_Balance(CP).Natural_Elevation
                        aValue = Cut_Fill_Level
                        Positive_OK = True

                        ' Foreground_Label is decided only for the entry whose number equals the
                        ' style's Entry_NO. For a cut it is true when the value is negative, and
                        ' for a fill when it is positive.
                        If Entry_Count = LForm_Label_Styles(LSI).Entry_NO Then
                            al_entry = Entry_Count
                            If aValue < 0 Then
                                Foreground_Label = True
                            Else
                                Foreground_Label = False
                            End If
                        End If

                        ' The entry just after Entry_NO records its own number in Output_Layer and
                        ' sets Label_Exists.
                        If Entry_Count - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            Output_Layer = Entry_Count
                            Label_Exists = True
                        End If

                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "Fill (Design - Natural)" Then
                        Cut_Fill_Level = Temp_Bay_Points_Balance(CP).Design_Elevation -
                                         Temp_Bay_Points_Balance(CP).Natural_Elevation
                        aValue = Cut_Fill_Level
                        Positive_OK = True

                        If Entry_Count = LForm_Label_Styles(LSI).Entry_NO Then
                            al_entry = Entry_Count
                            If aValue > 0 Then
                                Foreground_Label = True
                            Else
                                Foreground_Label = False
                            End If
                        End If

                        If Entry_Count - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            Output_Layer = Entry_Count
                            Label_Exists = True
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "Cut (Design - Subgrade)" Then
                        Cut_Fill_Level = Temp_Bay_Points_Balance(CP).Design_Elevation -
                                         Temp_Bay_Points_Balance(CP).Subgrade_Elevation
                        aValue = Cut_Fill_Level
                        Positive_OK = True

                        If Entry_Count = LForm_Label_Styles(LSI).Entry_NO Then

                            al_entry = Entry_Count
                            If aValue < 0 Then
                                Foreground_Label = True
                            Else
                                Foreground_Label = False
                            End If
                        End If
                        If Entry_Count - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            Output_Layer = Entry_Count
                            Label_Exists = True
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "Fill (Design - Subgrade)" Then
                        Cut_Fill_Level = Temp_Bay_Points_Balance(CP).Design_Elevation -
                                         Temp_Bay_Points_Balance(CP).Subgrade_Elevation
                        aValue = Cut_Fill_Level
                        Positive_OK = True

                        If Entry_Count = LForm_Label_Styles(LSI).Entry_NO Then
                            al_entry = Entry_Count
                            If aValue > 0 Then
                                Foreground_Label = True
                            Else
                                Foreground_Label = False
                            End If
                        End If
                        If Entry_Count - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            Output_Layer = Entry_Count
                            Label_Exists = True
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "Cut (Natural - Subgrade)" Then
                        Cut_Fill_Level = Temp_Bay_Points_Balance(CP).Natural_Elevation -
                                         Temp_Bay_Points_Balance(CP).Subgrade_Elevation
                        aValue = Cut_Fill_Level
                        Positive_OK = True

                        If Entry_Count = LForm_Label_Styles(LSI).Entry_NO Then
                            al_entry = Entry_Count
                            If aValue < 0 Then
                                Foreground_Label = True
                            Else
                                Foreground_Label = False
                            End If
                        End If
                        If Entry_Count - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            Output_Layer = Entry_Count
                            Label_Exists = True
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "Fill (Natural - Subgrade)" Then
                        Cut_Fill_Level = Temp_Bay_Points_Balance(CP).Natural_Elevation -
                                         Temp_Bay_Points_Balance(CP).Subgrade_Elevation
                        aValue = Cut_Fill_Level
                        Positive_OK = True

                        If Entry_Count = LForm_Label_Styles(LSI).Entry_NO Then
                            al_entry = Entry_Count
                            If aValue > 0 Then
                                Foreground_Label = True
                            Else
                                Foreground_Label = False
                            End If
                        End If
                        If Entry_Count - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            Output_Layer = Entry_Count
                            Label_Exists = True
                        End If
                    End If
                    ' Elevation and volume entries are copied as they are, keeping their sign,
                    ' because Positive_OK stays False.
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "Design Elevation" Then
                        aValue = Temp_Bay_Points_Balance(CP).Design_Elevation
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "Natural Elevation" Then
                        aValue = Temp_Bay_Points_Balance(CP).Natural_Elevation
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "Subgrade Elevation" Then
                        aValue = Temp_Bay_Points_Balance(CP).Subgrade_Elevation
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable =
                       "Total Reinstated Topsoil (VOL)" Then
                        aValue = Temp_Bay_Points_Balance(CP).Topsoil_Reinst_Volume
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable =
                       "Existing Topsoil Removed (VOL)" Then
                        aValue = Temp_Bay_Points_Balance(CP).Topsoil_Cut_Volume
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable =
                       "Reinstated Topsoil (in Cut) (VOL)" Then
                        aValue = Temp_Bay_Points_Balance(CP).Topsoil_inCUT_Volume
                        If Entry_Count = LForm_Label_Styles(LSI).Entry_NO Then
                            al_entry = Entry_Count
                            If aValue > 0 Then
                                Foreground_Label = True
                            Else
                                Foreground_Label = False
                            End If
                        End If
                        If Entry_Count - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            Output_Layer = Entry_Count
                            Label_Exists = True
                        End If
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable =
                       "Reinstated Topsoil (in Fill) (VOL)" Then
                        aValue = Temp_Bay_Points_Balance(CP).Topsoil_inFILL_Volume
                        If Entry_Count = LForm_Label_Styles(LSI).Entry_NO Then
                            al_entry = Entry_Count
                            If aValue > 0 Then
                                Foreground_Label = True
                            Else
                                Foreground_Label = False
                            End If
                        End If
                        If Entry_Count - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            Output_Layer = Entry_Count
                            Label_Exists = True
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "Standard Cut (VOL)" Then
                        aValue = Temp_Bay_Points_Balance(CP).Standard_Cut_Volume
                        If Entry_Count = LForm_Label_Styles(LSI).Entry_NO Then
                            al_entry = Entry_Count
                            If aValue > 0 Then
                                Foreground_Label = True
                            Else
                                Foreground_Label = False
                            End If
                        End If
                        If Entry_Count - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            Output_Layer = Entry_Count
                            Label_Exists = True
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "Standard Fill (VOL)" Then
                        aValue = Temp_Bay_Points_Balance(CP).Standard_Fill_Volume
                        If Entry_Count = LForm_Label_Styles(LSI).Entry_NO Then
                            al_entry = Entry_Count
                            If aValue > 0 Then
                                Foreground_Label = True
                            Else
                                Foreground_Label = False
                            End If
                        End If
                        If Entry_Count - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            Output_Layer = Entry_Count
                            Label_Exists = True
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "Total Cut (VOL)" Then
                        aValue = Temp_Bay_Points_Balance(CP).Total_CUT_Volume
                        If Entry_Count = LForm_Label_Styles(LSI).Entry_NO Then
                            al_entry = Entry_Count
                            If aValue < 0 Then
                                Foreground_Label = True
                            Else
                                Foreground_Label = False
                            End If
                        End If
                        If Entry_Count - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            Output_Layer = Entry_Count
                            Label_Exists = True
                        End If
                    End If

                    ' The match is on this exact text, so a style entry must store the same
                    ' spelling to read Total_FILL_Volume.
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Variable = "Total Fut (VOL)" Then
                        aValue = Temp_Bay_Points_Balance(CP).Total_FILL_Volume
                        If Entry_Count = LForm_Label_Styles(LSI).Entry_NO Then
                            al_entry = Entry_Count
                            If aValue > 0 Then
                                Foreground_Label = True
                            Else
                                Foreground_Label = False
                            End If
                        End If
                        If Entry_Count - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            Output_Layer = Entry_Count
                            Label_Exists = True
                        End If
                    End If


                    ' Conditions are checked against the unaltered value, before the absolute
                    ' value and the factor are applied. DrawLabels is not reset per entry, so a
                    ' condition text that matches none of these keeps the previous entry's
                    ' decision, which starts as True.
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).Condition = "Display always" Then
                        DrawLabels = True
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).Condition = "Display when negative" Then
                        If aValue < 0 Then
                            DrawLabels = True
                        Else
                            DrawLabels = False
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).Condition = "Display when positive or equal to 0" _
                    Then
                        If aValue >= 0 Then
                            DrawLabels = True
                        Else
                            DrawLabels = False
                        End If
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).Condition = "Display when positive" Then
                        If aValue > 0 Then
                            DrawLabels = True
                        Else
                            DrawLabels = False
                        End If
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).Condition = "Display when cut trigger is true" _
                    Then
                        If Temp_Bay_Points_Balance(CP).Cut_Trigger = True Then
                            DrawLabels = True
                        Else
                            DrawLabels = False
                        End If
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).Condition = "Display when cut trigger is false" _
                    Then
                        If Temp_Bay_Points_Balance(CP).Cut_Trigger = False Then
                            DrawLabels = True
                        Else
                            DrawLabels = False
                        End If
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).Condition = "Display when fill trigger is true" _
                    Then
                        If Temp_Bay_Points_Balance(CP).Fill_Trigger = True Then
                            DrawLabels = True
                        Else
                            DrawLabels = False
                        End If
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).Condition = "Display when fill trigger is false" _
                    Then
                        If Temp_Bay_Points_Balance(CP).Fill_Trigger = False Then
                            DrawLabels = True
                        Else
                            DrawLabels = False
                        End If
                    End If
                    ' Both triggers must be False for this condition to show the entry.
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).Condition =
                       "Display when fill trigger is false and cut trigger is false" Then
                        If Temp_Bay_Points_Balance(CP).Fill_Trigger = False And
                           Temp_Bay_Points_Balance(CP).Cut_Trigger = False Then
                            DrawLabels = True
                        Else
                            DrawLabels = False
                        End If
                    End If


                    ' Taking the absolute value here means the cut/fill sign is gone before
                    ' scaling. The style's display condition has already used the signed value.
                    If Positive_OK = True Then
                        aValue = Math.Abs(aValue)
                    End If

                    ' Example: -0.4567 becomes 0.4567, a factor of 1000 gives 456.7, and DP 0
                    ' makes FormatNumber return "457". That string is stored back into the Double
                    ' as 457. Because the Double is concatenated later, trailing zeros from DP are
                    ' dropped, so 2.50 prints as 2.5.
                    aValue = aValue * LForm_Label_Styles(LSI).Label_Entries(Entry_Count).Factor
                    aValue = FormatNumber(aValue, CShort(LForm_Label_Styles(LSI).Label_Entries(Entry_Count).DP), TriState.UseDefault,
                                          TriState.UseDefault, TriState.UseDefault)

                    ' With Display_Label off, the entry prints only its prefix and suffix, with no
                    ' number.
                    If LForm_Label_Styles(LSI).Label_Entries(Entry_Count).Display_Label = False Then
                        Label_String = LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Prefix & LForm_Label_Styles(LSI) _
                                           .Label_Entries(Entry_Count).v_Suffix
                    Else
                        Label_String = LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Prefix & aValue &
                                       LForm_Label_Styles(LSI).Label_Entries(Entry_Count).v_Suffix
                    End If
                    ' Each drawn entry sits lower than the last. The first is half a text height
                    ' below the point, and each later one is 1.5 heights below the one before.
                    ' With a height of 0.5 the offsets are 0.25, 1.0 and 1.75, plus Y_Offset. The
                    ' Z coordinate is never set and stays 0.
                    If DrawLabels = True Then

                        VInsertionPoint(0) = Temp_Bay_Points_Balance(CP).X + Calc_Settings.X_Offset
                        Temp_Dis = Temp_Dis + LForm_Label_Styles(LSI).Text_Height / 2
                        VInsertionPoint(1) = Temp_Bay_Points_Balance(CP).Y - Temp_Dis
                        VInsertionPoint(1) = VInsertionPoint(1) + Calc_Settings.Y_Offset
                        Temp_Dis = Temp_Dis + LForm_Label_Styles(LSI).Text_Height


                        ' 1001 is the XData group code for the application name and 1000 is the
                        ' code for a string. The two values pair up with XD_Data's two items.
                        BBox(0) = 1001 : BBox(1) = 1000
                        ' The tag is reset to "Land Form" for every label because the single-point
                        ' branch below overwrites it.
                        XD_Data(0) = "Land Form" : XD_Data(1) = aDesign_Surface
                        Cut_Fill_Level = Temp_Bay_Points_Balance(CP).Design_Elevation - Temp_Bay_Points_Balance(CP) _
                                             .Natural_Elevation

                        ' When the design-minus-natural difference exceeds 100000 in magnitude,
                        ' this entry's text is not created. The offset has already been advanced,
                        ' so a gap is left in the stack.
                        If Math.Abs(Cut_Fill_Level) > 100000 Then
                            GoTo No_Labels
                        End If

                        ' The MText is created with a reference width of 30 at the stacked
                        ' insertion point.
                        AcadLabel = ThisDrawing.ModelSpace.AddMText(VInsertionPoint, 30,
                                                                              Label_String)


                        AcadLabel.StyleName = LForm_Label_Styles(LSI).Text_Style
                        AcadLabel.Height = LForm_Label_Styles(LSI).Text_Height
                        AcadLabel.Layer = LForm_Label_Styles(LSI).Label_Entries(Entry_Count).aLayer
                        ' Single-point runs, and points marked 8000, are tagged "Single Point" so
                        ' the full-run delete pass skips them.
                        If Single_Point = False Then

                            If IsSinglePoint(CP) = 8000 Then
                                XD_Data(0) = "Single Point"
                                AcadLabel.SetXData(BBox, XD_Data)
                            Else
                                AcadLabel.SetXData(BBox, XD_Data)
                            End If
                        Else
                            XD_Data(0) = "Single Point"
                            AcadLabel.SetXData(BBox, XD_Data)
                        End If

                        ' DTR holds the text rotation in degrees, and this converts it to radians:
                        ' 90 gives about 1.5708.
                        TextAngle = Calc_Settings.DTR * (3.14159265358979 / 180)
                        VEndPoint_Rel(0) = Temp_Bay_Points_Balance(CP).X
                        VEndPoint_Rel(1) = Temp_Bay_Points_Balance(CP).Y


                        ' The rotation is about the grid point itself, not the insertion point, so
                        ' the offsets and the whole stack turn together around the point.
                        AcadLabel.Rotate(VEndPoint_Rel, TextAngle)

                        Dim LColour As New Autodesk.AutoCAD.Interop.Common.AcadAcCmColor

                        LColour.SetRGB(LForm_Label_Styles(LSI).Label_Entries(Entry_Count).cR, LForm_Label_Styles(LSI) _
                                           .Label_Entries(Entry_Count).cG, LForm_Label_Styles(LSI).Label_Entries(Entry_Count) _
                                           .cB)
                        ' Entry RGB colour is applied only when the style does not colour by
                        ' layer. Otherwise the text keeps the colour it was created with.
                        If LForm_Label_Styles(LSI).Colour_Layer = False Then
                            AcadLabel.TrueColor = LColour
                        End If
                    End If
No_Labels:

next_entry:
                Next
            Loop

            ' Extra labels are drawn only by a full run that also deleted old labels, and not when
            ' this call was itself made for extra labels.
            If Global_Settings.Extra_Labels = True And Single_Point = False And Delete_Existing = True Then
                If Single_Point = True Then
                    Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Outputs)
                End If

                If Apply_Extra_Labels = True Then
                    GoTo Skip_Labels
                End If
                Extra_Labels(True)
            End If

Skip_Labels:
            ' Max/min labels depend only on the global setting and Delete_Existing, so
            ' single-point runs that delete also refresh them.
            If Global_Settings.aMaxMin_Labels = True And Delete_Existing = True Then
                MaxMin_Labels(True)

            End If

            ' Bay text is rebuilt from a fresh MTEXT selection, because the earlier snapshot no
            ' longer matches the drawing after labels were deleted and added.
            If Global_Settings.aBayText = True And Delete_Existing = True Then
                Graded_Ents = frm_Grade_Feature_Line.SetSelection("MTEXT")
                Dim iGG1 As Integer
                Dim Last_BText As Integer = Graded_Ents.Count - 1
                iGG1 = 0
                Do While iGG1 <= Last_BText
                    UD_Obj = Graded_Ents.Item(iGG1)
                    ObjName = UD_Obj.ObjectName
                    If ObjName = "AcDbMText" Then

                        AcadLabel = UD_Obj
                        AcadLabel.GetXData("", XD_Any, XD_Value)
                        If IsNothing(XD_Value) = True Then
                            GoTo SkipBTextEdit
                        End If

                        ' This pass uses the form's Design_Surface.Text rather than
                        ' aDesign_Surface. It removes only text whose XData name is that text with
                        ' "BTEXT" appended, as written below.
                        If XD_Value(1) = Design_Surface.Text & "BTEXT" Then
                            AcadLabel.Delete()
                            Last_BText = Last_BText - 1
                            iGG1 = iGG1 - 1
                        End If
                    End If
SkipBTextEdit:
                    iGG1 = iGG1 + 1
                Loop

                ' The centre is read from text boxes and converted to Double. Non-numeric text
                ' throws and ends the function through the Catch below.
                ACenterNode(0) = frm_Grade_Feature_Line.aCenter_X.Text
                ACenterNode(1) = frm_Grade_Feature_Line.aCenter_Y.Text
                ACenterNode(2) = 0
                BBox(0) = 1001 : BBox(1) = 1000
                XD_Data(0) = "Land Form" : XD_Data(1) = Design_Surface.Text & "BTEXT"

                ' The bay text shows the surface name at the centre, with a reference width of 20.
                ' Its "BTEXT" suffix lets the next run find and replace it.
                AcadLabel = ThisDrawing.ModelSpace.AddMText(ACenterNode, 20, Design_Surface.Text)


                AcadLabel.SetXData(BBox, XD_Data)
                AcadLabel.StyleName = Global_Settings.BText_Style
                AcadLabel.Height = Global_Settings.BText_Height
                AcadLabel.Layer = Global_Settings.Bay_Z_Layers

            End If

        Catch ex As Exception
            ' Any failure inside the Try lands here. The function then returns with whatever
            ' labels were already deleted or drawn.
            MsgBox("Labels could not be completed: " & ex.Message)
        End Try

    End Function

End Class
