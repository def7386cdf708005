' Replaces the "Single Point" MText labels of one bay and recomputes the values they show. A first
' pass walks a selection of MText and keeps only those whose XData names "Single Point" and the
' bay given in aBay. It deletes each one and, where the design surface gives a positive elevation
' at its insertion point, recomputes that point and stores the results in
' Module1.Temp_Bay_Points_Balance, counting them in Module1.Total_Output_Points. A second pass
' then draws new MText for every stored point from the 21 entries of the label style chosen by
' LSI. The two passes share those Module1 arrays, so the second pass reads only slots 1 to
' Total_Output_Points filled by the first.
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' aBay is used both to fetch the design surface by name and to match the bay stored in each
    ''' label's XData. LSI indexes Module1.LForm_Label_Styles and picks the style whose entries,
    ''' text style, height and colour rule shape every new label.
    ''' </summary>
    Public Sub Update_PointSEL_Labels(ByVal aBay As String, ByVal LSI As Integer)
        Dim Label_Value As Double
        Dim Is_Difference As Boolean
        Dim Show_Label As Boolean
        Dim Current_Point As Module1.POINT
        Dim Text_Offset As Double
        Dim Calc_Result As String
        Dim Object_Name As String
        Dim Rotation_Angle As Double
        Dim Following_Entry_Found As Boolean
        Dim Counter As Integer
        Dim Difference As Double
        Dim Insert_Point(2) As Double
        ' Two-slot XData buffers that are written onto every new label, so the first pass of a
        ' later call can recognise that label again.
        Dim XData_Values(1) As Object
        Dim XData_Types(1) As Short
        Dim Sel_Object As Object
        Dim Label_Text As String
        Dim Point_Index As Integer
        Dim Row As Integer
        Dim Condition_Met As Boolean
        Dim Point_Values(5000) As Double
        Dim New_Text As AcadMText
        Dim AcadApp As AcadApplication
        Dim oPoints As AeccPoints
        Dim Base_Point(2) As Double

        ' Gets the Civil land application object through AutoCAD's interface lookup and stores it
        ' in the shared g_oCivilApp, which the rest of the method needs for the active document,
        ' points and surfaces.
        AcadApp = ThisDrawing.Application
        g_oCivilApp = AcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        Dim Design_Surf As AeccSurface
        Dim Natural_Surf As AeccSurface
        Dim oSurfaces As AeccSurfaces
        Dim Value_Entry As Short
        Dim Following_Entry As Short
        Dim oSelection As AcadSelectionSet
        Dim Entry As Short
        Dim Elevation As Double
        Dim Text_Object As AcadMText
        Dim Value_A As Double
        Dim Value_B As Double
        Dim XData_Value As Object
        Dim XData_Type As Object
        Dim Sel_Index As Integer
        Dim Label_Colour As AcadAcCmColor

        ' If no application object comes back, only a message is shown and the method ends without
        ' touching any label.
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
        Else
            ' The active Civil document is also kept in the shared g_oDocument. Its points and
            ' surfaces collections come from there.
            g_oDocument = g_oCivilApp.ActiveDocument
            oPoints = g_oDocument.Points
            oSurfaces = g_oDocument.Surfaces
            ' Both surfaces are looked up by name, aBay for the design surface and the
            ' Natural_Surface box for the natural one. No Try guards these lookups, so an unknown
            ' name fails out of this method before any label is touched.
            Design_Surf = oSurfaces.Item(aBay)
            Natural_Surf = oSurfaces.Item(Natural_Surface.Text)
            Counter = 0
            ' The shared point count is reset before the pass, so Temp_Bay_Points_Balance entries
            ' from any earlier run beyond the new count are ignored by the drawing loop below.
            Module1.Total_Output_Points = 0
            oSelection = Nothing
            ' The selection set comes from SetSelection with an MText filter. Each item's
            ' ObjectName is still checked below before it is treated as MText.
            oSelection = SetSelection("MTEXT")

            ' With No_Labels checked the first pass is skipped and Total_Output_Points stays 0, so
            ' the drawing loop does nothing and the existing labels are neither deleted nor
            ' redrawn.
            If Forms_Definition.frm_Grade_Feature_Line.No_Labels.Checked Then
            Else
                ' The set is read from its end, as a deleted label leaves it and the later items move down.
                For Sel_Index = oSelection.Count - 1 To 0 Step -1
                    Sel_Object = oSelection.Item(Sel_Index)
                    Object_Name = Sel_Object.ObjectName
                    ' Counter holds the point count as it was before this object, so the Catch
                    ' below can undo an increment made for a point whose processing then failed.
                    Counter = Module1.Total_Output_Points
                    ' Any failure on one selected object skips only that object, so the rest of the selection
                    ' is still processed. If a failure happens after the Delete above, that point
                    ' ends up without a new label.
                    Try
                        If Object_Name = "AcDbMText" Then
                            Text_Object = Sel_Object
                            ' The label's XData is read into the two Object variables. Objects
                            ' with no XData leave XData_Value as Nothing and are skipped.
                            Text_Object.GetXData("", XData_Type, XData_Value)
                            If IsNothing(XData_Value) Then
                            Else
                                ' Only labels whose second XData value equals aBay belong to this
                                ' bay. Labels of other bays stay untouched.
                                If XData_Value(1) = aBay Then
                                    ' The form's caption is set to the first XData value of the
                                    ' matched label, which here is the label type string.
                                    Forms_Definition.frm_Grade_Feature_Line.Text = XData_Value(0)
                                    If XData_Value(0) = "Single Point" Then
                                        ' The insertion point is read before Delete, since the
                                        ' deleted MText can no longer be queried. The point's
                                        ' position comes only from the old label.
                                        Current_Point.X = Text_Object.InsertionPoint(0)
                                        Current_Point.Y = Text_Object.InsertionPoint(1)
                                        Text_Object.Delete()
                                        ' A failed surface lookup, as when the point lies outside
                                        ' the design surface, is turned into -1 so the check below
                                        ' drops the point instead of aborting this object.
                                        Try
                                            Elevation = Design_Surf.FindElevationAtXY(Current_Point.X, Current_Point.Y)
                                        Catch ex As Exception
                                            Elevation = -1
                                        End Try
                                        ' Only points with an elevation above 0 are kept. A zero
                                        ' or negative surface elevation is treated like a failed
                                        ' lookup, so the old label is removed and no new one is
                                        ' drawn.
                                        If Elevation > 0 Then
                                            ' The count is raised before the slot is written, so
                                            ' stored points fill Temp_Bay_Points_Balance from
                                            ' index 1 upward, matching the 1-based loop below.
                                            Module1.Total_Output_Points = Module1.Total_Output_Points + 1
                                            Elevation = Design_Surf.FindElevationAtXY(Current_Point.X, Current_Point.Y)
                                            ' Calculate_Point receives the point, the names of the
                                            ' design and natural surfaces from the form boxes, the
                                            ' calculation settings and the design elevation. The
                                            ' lines below take their values from
                                            ' Module1.Calculated_Point right after this call, so
                                            ' they rely on that shared record holding this point's
                                            ' results.
                                            Calc_Result = Forms_Definition.frm_Create_Edit_Bay.Calculate_Point(Current_Point, Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text, Forms_Definition.frm_Grade_Feature_Line.Natural_Surface.Text, Module1.Calc_Settings.DGS_X, Module1.Calc_Settings.DGS_Y, Elevation, True, 0, 0)
                                            ' The design elevation stored is the one looked up on
                                            ' the aBay surface. The natural and subgrade
                                            ' elevations and all volumes come from the shared
                                            ' calculated record.
                                            Current_Point.Design_Elevation = Elevation
                                            Current_Point.Natural_Elevation = Module1.Calculated_Point.Natural_Elevation
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).X = Current_Point.X
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Y = Current_Point.Y
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Natural_Elevation = Current_Point.Natural_Elevation
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Design_Elevation = Current_Point.Design_Elevation
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Subgrade_Elevation = Module1.Calculated_Point.Subgrade_Elevation
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Topsoil_Reinst_Volume = Module1.Calculated_Point.Topsoil_Reinst_Volume
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Topsoil_Cut_Volume = Module1.Calculated_Point.Topsoil_Cut_Volume
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Standard_Cut_Volume = Module1.Calculated_Point.Standard_Cut_Volume
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Standard_Fill_Volume = Module1.Calculated_Point.Standard_Fill_Volume
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Topsoil_inCUT_Volume = Module1.Calculated_Point.Topsoil_inCUT_Volume
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Topsoil_inFILL_Volume = Module1.Calculated_Point.Topsoil_inFILL_Volume
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Total_CUT_Volume = Module1.Calculated_Point.Total_CUT_Volume
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Total_FILL_Volume = Module1.Calculated_Point.Total_FILL_Volume
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Natural_Cut_Volume = Module1.Calculated_Point.Natural_Cut_Volume
                                            ' The cut and fill trigger flags are copied too,
                                            ' because several display conditions in the drawing
                                            ' loop test them instead of a number.
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Cut_Trigger = Module1.Calculated_Point.Cut_Trigger
                                            Module1.Temp_Bay_Points_Balance(Module1.Total_Output_Points).Fill_Trigger = Module1.Calculated_Point.Fill_Trigger
                                            Point_Values(Module1.Total_Output_Points) = 8000
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' If the failure came after the count was raised, the half-filled slot is
                        ' dropped by restoring the count, and a message is shown. A failure before
                        ' that point skips the object silently.
                        If Module1.Total_Output_Points <> Counter Then
                            Module1.Total_Output_Points = Counter
                            MsgBox("Label not updated: " & ex.Message)
                        End If
                    End Try
                Next
            End If

            ' Row is the 1-based slot in Temp_Bay_Points_Balance for the point being labelled.
            For Point_Index = 1 To Module1.Total_Output_Points
                Row = Point_Index
                ' Each style has entries 0 to 20. Each entry with a variable name yields at most
                ' one MText for this point.
                For Entry = 0 To 20
                    ' These per-entry values are reset on every entry, so a variable name that
                    ' matches no branch below gives Label_Value 0 and, unless its condition
                    ' matches, no label.
                    Value_Entry = -1
                    Following_Entry = -1
                    Is_Difference = False
                    Show_Label = False
                    Label_Value = 0
                    ' An entry with an empty variable name is an unused slot and produces nothing.
                    If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "" Then
                    Else
                        ' The six difference variables compute Design-Natural, Design-Subgrade or
                        ' Natural-Subgrade and set Is_Difference so the sign is dropped before
                        ' display. The sign is still present when the display conditions are
                        ' tested. For example, design 10.2 and natural 10.5 give -0.3 here.
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Cut (Design - Natural)" Then
                            Value_A = Module1.Temp_Bay_Points_Balance(Row).Design_Elevation
                            Value_B = Module1.Temp_Bay_Points_Balance(Row).Natural_Elevation
                            Difference = Value_A - Value_B
                            Label_Value = Difference
                            Is_Difference = True
                            ' Only for the entry whose index equals the style's Entry_NO,
                            ' Condition_Met records the sign test. For the cut variants it is true
                            ' when the difference is negative, and for the fill variants when it
                            ' is positive. The entry right after Entry_NO is flagged through
                            ' Following_Entry.
                            If Entry = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Value_Entry = Entry
                                If Label_Value < 0 Then
                                    Condition_Met = True
                                Else
                                    Condition_Met = False
                                End If
                            End If
                            If Entry - 1 = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Following_Entry = Entry
                                Following_Entry_Found = True
                            End If
                        End If
                        ' The fill variant computes the same difference as the cut variant and
                        ' differs only in its Entry_NO test, which is true for a positive value.
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Fill (Design - Natural)" Then
                            Value_A = Module1.Temp_Bay_Points_Balance(Row).Design_Elevation
                            Value_B = Module1.Temp_Bay_Points_Balance(Row).Natural_Elevation
                            Difference = Value_A - Value_B
                            Label_Value = Difference
                            Is_Difference = True
                            If Entry = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Value_Entry = Entry
                                If Label_Value > 0 Then
                                    Condition_Met = True
                                Else
                                    Condition_Met = False
                                End If
                            End If
                            If Entry - 1 = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Following_Entry = Entry
                                Following_Entry_Found = True
                            End If
                        End If
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Cut (Design - Subgrade)" Then
                            Value_A = Module1.Temp_Bay_Points_Balance(Row).Design_Elevation
                            Value_B = Module1.Temp_Bay_Points_Balance(Row).Subgrade_Elevation
                            Difference = Value_A - Value_B
                            Label_Value = Difference
                            Is_Difference = True
                            If Entry = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Value_Entry = Entry
                                If Label_Value < 0 Then
                                    Condition_Met = True
                                Else
                                    Condition_Met = False
                                End If
                            End If
                            If Entry - 1 = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Following_Entry = Entry
                                Following_Entry_Found = True
                            End If
                        End If
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Fill (Design - Subgrade)" Then
                            Value_A = Module1.Temp_Bay_Points_Balance(Row).Design_Elevation
                            Value_B = Module1.Temp_Bay_Points_Balance(Row).Subgrade_Elevation
                            Difference = Value_A - Value_B
                            Label_Value = Difference
                            Is_Difference = True
                            If Entry = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Value_Entry = Entry
                                If Label_Value > 0 Then
                                    Condition_Met = True
                                Else
                                    Condition_Met = False
                                End If
                            End If
                            If Entry - 1 = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Following_Entry = Entry
                                Following_Entry_Found = True
                            End If
                        End If
                        ' Natural minus Subgrade. With natural 10.5 and subgrade 10.1 the value is
                        ' 0.4, so Condition_Met would be false for this cut variant at Entry_NO.
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Cut (Natural - Subgrade)" Then
                            Value_A = Module1.Temp_Bay_Points_Balance(Row).Natural_Elevation
                            Value_B = Module1.Temp_Bay_Points_Balance(Row).Subgrade_Elevation
                            Difference = Value_A - Value_B
                            Label_Value = Difference
                            Is_Difference = True
                            If Entry = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Value_Entry = Entry
                                If Label_Value < 0 Then
                                    Condition_Met = True
                                Else
                                    Condition_Met = False
                                End If
                            End If
                            If Entry - 1 = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Following_Entry = Entry
                                Following_Entry_Found = True
                            End If
                        End If
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Fill (Natural - Subgrade)" Then
                            Value_A = Module1.Temp_Bay_Points_Balance(Row).Natural_Elevation
                            Value_B = Module1.Temp_Bay_Points_Balance(Row).Subgrade_Elevation
                            Difference = Value_A - Value_B
                            Label_Value = Difference
                            Is_Difference = True
                            If Entry = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Value_Entry = Entry
                                If Label_Value > 0 Then
                                    Condition_Met = True
                                Else
                                    Condition_Met = False
                                End If
                            End If
                            If Entry - 1 = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Following_Entry = Entry
                                Following_Entry_Found = True
                            End If
                        End If
                        ' These five variables show the stored value as it is. They leave
                        ' Is_Difference false and take no part in the Entry_NO test, so their sign
                        ' is kept on the label.
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Design Elevation" Then Label_Value = Module1.Temp_Bay_Points_Balance(Row).Design_Elevation
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Natural Elevation" Then Label_Value = Module1.Temp_Bay_Points_Balance(Row).Natural_Elevation
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Subgrade Elevation" Then Label_Value = Module1.Temp_Bay_Points_Balance(Row).Subgrade_Elevation
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Total Reinstated Topsoil (VOL)" Then Label_Value = Module1.Temp_Bay_Points_Balance(Row).Topsoil_Reinst_Volume
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Existing Topsoil Removed (VOL)" Then Label_Value = Module1.Temp_Bay_Points_Balance(Row).Topsoil_Cut_Volume
                        ' The volume variables set Condition_Met at Entry_NO when the value is
                        ' positive, except "Total Cut (VOL)" below, which tests for a negative
                        ' value.
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Reinstated Topsoil (in Cut) (VOL)" Then
                            Label_Value = Module1.Temp_Bay_Points_Balance(Row).Topsoil_inCUT_Volume
                            If Entry = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Value_Entry = Entry
                                If Label_Value > 0 Then
                                    Condition_Met = True
                                Else
                                    Condition_Met = False
                                End If
                            End If
                            If Entry - 1 = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Following_Entry = Entry
                                Following_Entry_Found = True
                            End If
                        End If
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Reinstated Topsoil (in Fill) (VOL)" Then
                            Label_Value = Module1.Temp_Bay_Points_Balance(Row).Topsoil_inFILL_Volume
                            If Entry = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Value_Entry = Entry
                                If Label_Value > 0 Then
                                    Condition_Met = True
                                Else
                                    Condition_Met = False
                                End If
                            End If
                            If Entry - 1 = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Following_Entry = Entry
                                Following_Entry_Found = True
                            End If
                        End If
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Standard Cut (VOL)" Then
                            Label_Value = Module1.Temp_Bay_Points_Balance(Row).Standard_Cut_Volume
                            If Entry = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Value_Entry = Entry
                                If Label_Value > 0 Then
                                    Condition_Met = True
                                Else
                                    Condition_Met = False
                                End If
                            End If
                            If Entry - 1 = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Following_Entry = Entry
                                Following_Entry_Found = True
                            End If
                        End If
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Standard Fill (VOL)" Then
                            Label_Value = Module1.Temp_Bay_Points_Balance(Row).Standard_Fill_Volume
                            If Entry = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Value_Entry = Entry
                                If Label_Value > 0 Then
                                    Condition_Met = True
                                Else
                                    Condition_Met = False
                                End If
                            End If
                            If Entry - 1 = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Following_Entry = Entry
                                Following_Entry_Found = True
                            End If
                        End If
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Total Cut (VOL)" Then
                            Label_Value = Module1.Temp_Bay_Points_Balance(Row).Total_CUT_Volume
                            If Entry = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Value_Entry = Entry
                                If Label_Value < 0 Then
                                    Condition_Met = True
                                Else
                                    Condition_Met = False
                                End If
                            End If
                            If Entry - 1 = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Following_Entry = Entry
                                Following_Entry_Found = True
                            End If
                        End If
                        ' The name is matched exactly as written here, so the style entry must
                        ' carry this same text for the total fill volume to be shown.
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Variable = "Total Fut (VOL)" Then
                            Label_Value = Module1.Temp_Bay_Points_Balance(Row).Total_FILL_Volume
                            If Entry = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Value_Entry = Entry
                                If Label_Value > 0 Then
                                    Condition_Met = True
                                Else
                                    Condition_Met = False
                                End If
                            End If
                            If Entry - 1 = Module1.LForm_Label_Styles(LSI).Entry_NO Then
                                Following_Entry = Entry
                                Following_Entry_Found = True
                            End If
                        End If

                        ' The display condition names are matched exactly. An entry whose
                        ' condition matches none of them keeps Show_Label false and is never
                        ' drawn.
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).Condition = "Display always" Then Show_Label = True
                        ' The sign tests run on the signed value, before the absolute value and
                        ' factor are applied below. In the earlier example, -0.3 passes "Display
                        ' when negative".
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).Condition = "Display when negative" Then
                            If Label_Value < 0 Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).Condition = "Display when positive or equal to 0" Then
                            If Label_Value >= 0 Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).Condition = "Display when positive" Then
                            If Label_Value > 0 Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        ' The trigger conditions ignore Label_Value entirely and follow the flags
                        ' copied from the calculated point.
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).Condition = "Display when cut trigger is true" Then
                            If Module1.Temp_Bay_Points_Balance(Row).Cut_Trigger Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).Condition = "Display when cut trigger is false" Then
                            If Not Module1.Temp_Bay_Points_Balance(Row).Cut_Trigger Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).Condition = "Display when fill trigger is true" Then
                            If Module1.Temp_Bay_Points_Balance(Row).Fill_Trigger Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).Condition = "Display when fill trigger is false" Then
                            If Not Module1.Temp_Bay_Points_Balance(Row).Fill_Trigger Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        ' Not binds tighter than And here, so both flags must be false for the
                        ' label to show.
                        If Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).Condition = "Display when fill trigger is false and cut trigger is false" Then
                            If Not Module1.Temp_Bay_Points_Balance(Row).Fill_Trigger And Not Module1.Temp_Bay_Points_Balance(Row).Cut_Trigger Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If

                        ' Only after the condition test is the sign removed from differences, so a
                        ' cut of -0.3 is shown as 0.3.
                        If Is_Difference Then Label_Value = Math.Abs(Label_Value)
                        ' Factor scales the value and FormatNumber then rounds it to DP places.
                        ' For example, 0.3 times a factor of 1000 gives 300, and DP 0 keeps it as
                        ' 300.
                        Label_Value = Label_Value * Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).Factor
                        Label_Value = FormatNumber(Label_Value, CShort(Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).DP))

                        ' With Display_Label off, the label carries only the prefix and suffix
                        ' text and no number, but it still follows the display condition above.
                        If Not Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).Display_Label Then
                            Label_Text = Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Prefix & Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Suffix
                        Else
                            Label_Text = Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Prefix & Label_Value & Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).v_Suffix
                        End If

                        If Show_Label Then
                            ' Every shown entry of a point is placed at that point's X and Y.
                            ' Insert_Point(2) is never assigned, so Z stays 0.
                            Insert_Point(0) = Module1.Temp_Bay_Points_Balance(Row).X
                            Insert_Point(1) = Module1.Temp_Bay_Points_Balance(Row).Y
                            Text_Offset = Text_Offset + Module1.LForm_Label_Styles(LSI).Text_Height
                            ' The two XData slots are written as "Single Point" and the design
                            ' surface name from the form. The first pass of a later call matches
                            ' labels against aBay, so they are found again only when that name
                            ' equals the bay passed in.
                            XData_Types(0) = 1001
                            XData_Types(1) = 1000
                            XData_Values(0) = "Single Point"
                            XData_Values(1) = Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text
                            Difference = Module1.Temp_Bay_Points_Balance(Row).Design_Elevation - Module1.Temp_Bay_Points_Balance(Row).Natural_Elevation
                            ' Points whose design minus natural difference exceeds 100000 in size
                            ' get no labels at all, whichever variable the entry shows.
                            If Math.Abs(Difference) > 100000 Then
                            Else
                                ' The new MText gets a width of 30, then takes the style's text
                                ' style and height and the entry's own layer.
                                New_Text = ThisDrawing.ModelSpace.AddMText(Insert_Point, 30, Label_Text)
                                New_Text.StyleName = Module1.LForm_Label_Styles(LSI).Text_Style
                                New_Text.Height = Module1.LForm_Label_Styles(LSI).Text_Height
                                New_Text.Layer = Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).aLayer
                                New_Text.SetXData(XData_Types, XData_Values)
                                ' The rotation angle is Module1.Calc_Settings.DTR scaled by a
                                ' fixed constant. Each label is turned about its own point, so it
                                ' stays anchored where the old label was.
                                Rotation_Angle = Module1.Calc_Settings.DTR * 0.017453292519943278
                                Base_Point(0) = Module1.Temp_Bay_Points_Balance(Row).X
                                Base_Point(1) = Module1.Temp_Bay_Points_Balance(Row).Y
                                New_Text.Rotate(Base_Point, Rotation_Angle)
                                Label_Colour = New AcadAcCmColor
                                Label_Colour.SetRGB(Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).cR, Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).cG, Module1.LForm_Label_Styles(LSI).Label_Entries(Entry).cB)
                                ' When the style's Colour_Layer flag is set the text keeps its
                                ' layer colour. Otherwise the entry's RGB values are applied as a
                                ' true colour.
                                If Not Module1.LForm_Label_Styles(LSI).Colour_Layer Then New_Text.TrueColor = Label_Colour
                            End If
                        End If
                    End If
                Next
                ' Elevation is cleared after each point's labels are drawn.
                Elevation = 0
            Next
        End If
    End Sub
End Class
