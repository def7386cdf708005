' Places MText labels in model space for each point of a point group, showing elevations, cut and
' fill depths, or volumes chosen by a label style, and can clear earlier labels first.
' Label_Bay_PG connects to the AECC land application and looks up the design and natural surfaces
' named on the form. For each point with a positive design elevation it calls
' frm_Create_Edit_Bay.Calculate_Point, then copies the results into the shared
' Temp_Bay_Points_Balance table at index Total_Output_Points. Each of the style's 21 entry slots
' is then evaluated, filtered by its display condition, scaled, rounded and stacked below the
' point. Labels carry "Land Form" XData holding the design surface name, and a later run with
' Delete_Existing uses that to find and remove them, before optional extra, max/min and bay-name
' labels are added.
Option Strict Off
Option Explicit On
Imports System.Math

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LSI indexes LForm_Label_Styles and picks the style whose Label_Entries, text style, height
    ''' and colour rules drive every label here. Delete_Existing controls the clearing pass and is
    ''' also passed on to MaxMin_Labels. No value is returned; the method's results are the drawing
    ''' entities it adds and deletes, plus Total_Output_Points and Temp_Bay_Points_Balance, which it
    ''' leaves filled.
    ''' </summary>
    Public Sub Label_Bay_PG(ByVal LSI As Integer, ByVal nPointGroup As Autodesk.AECC.Interop.Land.AeccPointGroup, ByVal Delete_Existing As Boolean)

        Dim lpt(2) As Double
        Dim pt(2) As Double
        Dim rot As Double
        Dim code(1) As Short
        Dim data(1)
        Dim aType As String
        Dim aName As String
        Dim aCode As Integer
        Dim aValues(5000) As Double
        Dim aPoint As POINT
        Dim aPsObj As Autodesk.AutoCAD.Interop.Common.AcadMText
        Dim aElevation As Double
        Dim DPound As String
        Dim aDPound As String
        Dim aLength As Double
        Dim Temp_Bay_Value As Double
        Dim Temp_Bay_Value2 As Double
        Dim Temp_Bay_Com_Value As Double
        Dim Cut_Fill As Double
        Dim Trigger As Boolean
        Dim Show_Label As Boolean
        Dim Winning_Entry As Integer
        Dim L_Next_Winning_Entry As Integer
        Dim L_Checked_Cut As Boolean

        Dim aPointGroups As Autodesk.AECC.Interop.Land.AeccPointGroups
        Dim aPointGroup As Autodesk.AECC.Interop.Land.AeccPointGroup
        Dim aPoints As Autodesk.AECC.Interop.Land.AeccPoints
        Dim aPoint2 As Autodesk.AECC.Interop.Land.AeccPoint
        Dim nSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim nDSurface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim nNSurface As Autodesk.AECC.Interop.Land.AeccSurface

        ' Connects through the AutoCAD application's GetInterfaceObject using a fixed ProgID.
        ' g_oCivilApp and g_oDocument are shared fields, so later code in this run and in other
        ' methods sees the document set here.
        g_oCivilApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If

        g_oDocument = g_oCivilApp.ActiveDocument

        aPointGroup = nPointGroup

        aPoints = g_oDocument.Points

        nSurfaces = g_oDocument.Surfaces
        ' Both surfaces are looked up by the names typed into the form's text boxes. nDSurface
        ' supplies the design elevation of each point. The natural surface is used only by name,
        ' through Calculate_Point.
        nDSurface = nSurfaces.Item(Design_Surface.Text)
        nNSurface = nSurfaces.Item(Natural_Surface.Text)
        Dim j As Integer
        j = 0
        ' Temp_Bay_Points_Balance is filled from index 1 upward, so resetting this counter makes
        ' each run overwrite the table from the start rather than append to it.
        Total_Output_Points = 0

        Dim pointgroupnumbers As Object
        ' The group's Points property yields an array of point numbers. Each number is resolved to
        ' a point object through aPoints.Find in the label loop.
        pointgroupnumbers = aPointGroup.Points

        Dim MTextSelSet As Autodesk.AutoCAD.Interop.AcadSelectionSet
        ' Gathers the MTEXT entities through SetSelection, which is the pool the deletion pass
        ' searches. Entities added later in this method are not in it.
        MTextSelSet = SetSelection("MTEXT")
        Dim i As Integer
        Dim aObject As Object
        Dim aODName As String
        Dim aXData As Autodesk.AutoCAD.Interop.Common.AcadMText

        ' The clearing pass removes only MText whose second XData value equals the current design
        ' surface name. Errors on individual entities are swallowed by the Try, so one unreadable
        ' entity does not stop the pass.
        If Delete_Existing = True Then
            Dim aCount As Integer = MTextSelSet.Count - 1
            'Step deleting MTexts
            For i = 0 To aCount Step 1
                Try
                    aObject = MTextSelSet.Item(i)
                    aODName = aObject.ObjectName
                    If aODName = "AcDbMText" Then
                        aXData = aObject
                        Dim aPoint69 As Object
                        Dim aXData69 As Object
                        ' Passing an empty application name returns all XData. In the values
                        ' array, index 0 holds the application name and index 1 holds the first
                        ' string, which is the surface name when the label was written by this
                        ' method.
                        Call aXData.GetXData("", aXData69, aPoint69)
                        If (IsNothing(aPoint69)) Then
                        Else
                            If aPoint69(1) = frm_Grade_Feature_Line.Design_Surface.Text Then
                                ' Labels whose application name is "Single Point" are removed only
                                ' when No_Labels is checked. Labels under any other application
                                ' name, including "Land Form", are removed whenever the surface
                                ' name matches.
                                If aPoint69(0) = "Single Point" Then
                                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                                        Call aXData.Delete()
                                        aCount = aCount - 1
                                        ' After a delete, both the index and the upper bound are
                                        ' stepped back by one, so the same index is read again on
                                        ' the next pass instead of moving on.
                                        i = i - 1
                                    End If
                                Else
                                    Call aXData.Delete()
                                    aCount = aCount - 1
                                    i = i - 1
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next i
        End If

        ' With No_Labels checked, no per-point labels are created. The max/min and bay-name blocks
        ' after this If still run.
        If frm_Grade_Feature_Line.No_Labels.Checked = True Then
        Else

            For i = 0 To UBound(pointgroupnumbers)
                Dim aPNumber As Integer
                aPNumber = pointgroupnumbers(i)

                aPoint2 = aPoints.Find(aPNumber)
                Dim aEasting As Double
                Dim aNorthing As Double
                aEasting = aPoint2.Easting
                aNorthing = aPoint2.Northing
                Dim Cut As Double
                Dim Checked_Cut As Boolean
                Dim Checked_Fill As Boolean

                ' If the design surface cannot give an elevation here, the exception is ignored
                ' and aElevation keeps its previous value. That value is always zero or less (it
                ' starts at 0, is reset after each accepted point, and is otherwise left from a
                ' rejected one), so the point is skipped.
                Try
                    aElevation = nDSurface.FindElevationAtXY(aEasting, aNorthing)
                Catch ex As Exception

                End Try

                ' Only points with a positive design elevation are labelled and counted. This
                ' skips points that lie outside the design surface and points that fail the
                ' lookup.
                If aElevation > 0 Then
                    j = j + 1
                    aPoint.X = aEasting
                    aPoint.Y = aNorthing
                    Total_Output_Points = Total_Output_Points + 1
                    ' Calculate_Point receives the point, both surface names, the DGS grid
                    ' settings and the design elevation. Its results are read back from the shared
                    ' Calculated_Point right afterwards, so no other calculation may run between
                    ' this call and the copy below.
                    frm_Create_Edit_Bay.Calculate_Point(aPoint, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text, Calc_Settings.DGS_X, Calc_Settings.DGS_Y, aElevation, True, 0, 0)
                    aPoint.Design_Elevation = aElevation
                    aPoint.Natural_Elevation = Calculated_Point.Natural_Elevation
                    ' Each accepted point gets its own slot in Temp_Bay_Points_Balance, holding
                    ' coordinates, three elevations, the volume figures and the cut/fill triggers.
                    ' The label loop reads only from this slot.
                    Temp_Bay_Points_Balance(Total_Output_Points).X = aPoint.X
                    Temp_Bay_Points_Balance(Total_Output_Points).Y = aPoint.Y
                    Temp_Bay_Points_Balance(Total_Output_Points).Natural_Elevation = aPoint.Natural_Elevation
                    Temp_Bay_Points_Balance(Total_Output_Points).Design_Elevation = aPoint.Design_Elevation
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
                    Temp_Bay_Points_Balance(Total_Output_Points).Cut_Trigger = Calculated_Point.Cut_Trigger
                    Temp_Bay_Points_Balance(Total_Output_Points).Fill_Trigger = Calculated_Point.Fill_Trigger
                    DPound = ""
                    Dim count1 As Integer
                    Dim aLine As Double
                    Dim aEntry As Integer
                    aLine = 0
                    aEntry = 0
                    ' count1 pins the slot of the point being labelled for the entry loop below.
                    count1 = Total_Output_Points
                    aEntry = 0
' Manual loop over label entries 0 to 20 inclusive, 21 slots in all. Winning_Entry,
' L_Next_Winning_Entry and Trigger are reset for each entry, but Show_Label is not.
g88:
                    Winning_Entry = -1
                    L_Next_Winning_Entry = -1
                    Trigger = False
                    ' An entry with an empty variable name produces no label and does not advance
                    ' the line stack.
                    If LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "" Then
                    Else
                        ' The six Cut/Fill variables are signed differences between two elevations
                        ' of the point, for example design 102.35 minus natural 101.80 giving
                        ' +0.55. Trigger marks them so that the absolute value is taken after the
                        ' display condition has been tested.
                        If LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Cut (Design - Natural)" Then
                            Temp_Bay_Value2 = Temp_Bay_Points_Balance(count1).Design_Elevation
                            Temp_Bay_Com_Value = Temp_Bay_Points_Balance(count1).Natural_Elevation
                            Cut_Fill = Temp_Bay_Value2 - Temp_Bay_Com_Value
                            Temp_Bay_Value = Cut_Fill
                            Trigger = True
                            If aEntry = LForm_Label_Styles(LSI).Entry_NO Then
                                Winning_Entry = aEntry
                                If Temp_Bay_Value < 0 Then
                                    Checked_Cut = True
                                Else
                                    Checked_Cut = False
                                End If
                            End If
                            If aEntry - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                L_Next_Winning_Entry = aEntry
                                L_Checked_Cut = True
                            End If
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Fill (Design - Natural)" Then
                            Temp_Bay_Value2 = Temp_Bay_Points_Balance(count1).Design_Elevation
                            Temp_Bay_Com_Value = Temp_Bay_Points_Balance(count1).Natural_Elevation
                            Cut_Fill = Temp_Bay_Value2 - Temp_Bay_Com_Value
                            Temp_Bay_Value = Cut_Fill
                            Trigger = True
                            If aEntry = LForm_Label_Styles(LSI).Entry_NO Then
                                Winning_Entry = aEntry
                                If Temp_Bay_Value > 0 Then
                                    Checked_Cut = True
                                Else
                                    Checked_Cut = False
                                End If
                            End If
                            If aEntry - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                L_Next_Winning_Entry = aEntry
                                L_Checked_Cut = True
                            End If
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Cut (Design - Subgrade)" Then
                            Temp_Bay_Value2 = Temp_Bay_Points_Balance(count1).Design_Elevation
                            Temp_Bay_Com_Value = Temp_Bay_Points_Balance(count1).Subgrade_Elevation
                            Cut_Fill = Temp_Bay_Value2 - Temp_Bay_Com_Value
                            Temp_Bay_Value = Cut_Fill
                            Trigger = True
                            If aEntry = LForm_Label_Styles(LSI).Entry_NO Then
                                Winning_Entry = aEntry
                                If Temp_Bay_Value < 0 Then
                                    Checked_Cut = True
                                Else
                                    Checked_Cut = False
                                End If
                            End If
                            If aEntry - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                L_Next_Winning_Entry = aEntry
                                L_Checked_Cut = True
                            End If
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Fill (Design - Subgrade)" Then
                            Temp_Bay_Value2 = Temp_Bay_Points_Balance(count1).Design_Elevation
                            Temp_Bay_Com_Value = Temp_Bay_Points_Balance(count1).Subgrade_Elevation
                            Cut_Fill = Temp_Bay_Value2 - Temp_Bay_Com_Value
                            Temp_Bay_Value = Cut_Fill
                            Trigger = True
                            If aEntry = LForm_Label_Styles(LSI).Entry_NO Then
                                Winning_Entry = aEntry
                                If Temp_Bay_Value > 0 Then
                                    Checked_Cut = True
                                Else
                                    Checked_Cut = False
                                End If
                            End If
                            If aEntry - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                L_Next_Winning_Entry = aEntry
                                L_Checked_Cut = True
                            End If
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Cut (Natural - Subgrade)" Then
                            Temp_Bay_Value2 = Temp_Bay_Points_Balance(count1).Natural_Elevation
                            Temp_Bay_Com_Value = Temp_Bay_Points_Balance(count1).Subgrade_Elevation
                            Cut_Fill = Temp_Bay_Value2 - Temp_Bay_Com_Value
                            Temp_Bay_Value = Cut_Fill
                            Trigger = True
                            If aEntry = LForm_Label_Styles(LSI).Entry_NO Then
                                Winning_Entry = aEntry
                                If Temp_Bay_Value < 0 Then
                                    Checked_Cut = True
                                Else
                                    Checked_Cut = False
                                End If
                            End If
                            If aEntry - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                L_Next_Winning_Entry = aEntry
                                L_Checked_Cut = True
                            End If
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Fill (Natural - Subgrade)" Then
                            Temp_Bay_Value2 = Temp_Bay_Points_Balance(count1).Natural_Elevation
                            Temp_Bay_Com_Value = Temp_Bay_Points_Balance(count1).Subgrade_Elevation
                            Cut_Fill = Temp_Bay_Value2 - Temp_Bay_Com_Value
                            Temp_Bay_Value = Cut_Fill
                            Trigger = True
                            If aEntry = LForm_Label_Styles(LSI).Entry_NO Then
                                Winning_Entry = aEntry
                                If Temp_Bay_Value > 0 Then
                                    Checked_Cut = True
                                Else
                                    Checked_Cut = False
                                End If
                            End If
                            If aEntry - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                L_Next_Winning_Entry = aEntry
                                L_Checked_Cut = True
                            End If
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Design Elevation" Then
                            Temp_Bay_Value = Temp_Bay_Points_Balance(count1).Design_Elevation
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Natural Elevation" Then
                            Temp_Bay_Value = Temp_Bay_Points_Balance(count1).Natural_Elevation
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Subgrade Elevation" Then
                            Temp_Bay_Value = Temp_Bay_Points_Balance(count1).Subgrade_Elevation
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Total Reinstated Topsoil (VOL)" Then
                            Temp_Bay_Value = Temp_Bay_Points_Balance(count1).Topsoil_Reinst_Volume
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Existing Topsoil Removed (VOL)" Then
                            Temp_Bay_Value = Temp_Bay_Points_Balance(count1).Topsoil_Cut_Volume
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Reinstated Topsoil (in Cut) (VOL)" Then
                            Temp_Bay_Value = Temp_Bay_Points_Balance(count1).Topsoil_inCUT_Volume
                            If aEntry = LForm_Label_Styles(LSI).Entry_NO Then
                                Winning_Entry = aEntry
                                If Temp_Bay_Value > 0 Then
                                    Checked_Cut = True
                                Else
                                    Checked_Cut = False
                                End If
                            End If
                            If aEntry - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                L_Next_Winning_Entry = aEntry
                                L_Checked_Cut = True
                            End If
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Reinstated Topsoil (in Fill) (VOL)" Then
                            Temp_Bay_Value = Temp_Bay_Points_Balance(count1).Topsoil_inFILL_Volume
                            If aEntry = LForm_Label_Styles(LSI).Entry_NO Then
                                Winning_Entry = aEntry
                                If Temp_Bay_Value > 0 Then
                                    Checked_Cut = True
                                Else
                                    Checked_Cut = False
                                End If
                            End If
                            If aEntry - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                L_Next_Winning_Entry = aEntry
                                L_Checked_Cut = True
                            End If
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Standard Cut (VOL)" Then
                            Temp_Bay_Value = Temp_Bay_Points_Balance(count1).Standard_Cut_Volume
                            If aEntry = LForm_Label_Styles(LSI).Entry_NO Then
                                Winning_Entry = aEntry
                                If Temp_Bay_Value > 0 Then
                                    Checked_Cut = True
                                Else
                                    Checked_Cut = False
                                End If
                            End If
                            If aEntry - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                L_Next_Winning_Entry = aEntry
                                L_Checked_Cut = True
                            End If
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Standard Fill (VOL)" Then
                            Temp_Bay_Value = Temp_Bay_Points_Balance(count1).Standard_Fill_Volume
                            If aEntry = LForm_Label_Styles(LSI).Entry_NO Then
                                Winning_Entry = aEntry
                                If Temp_Bay_Value > 0 Then
                                    Checked_Cut = True
                                Else
                                    Checked_Cut = False
                                End If
                            End If
                            If aEntry - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                L_Next_Winning_Entry = aEntry
                                L_Checked_Cut = True
                            End If
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Total Cut (VOL)" Then
                            Temp_Bay_Value = Temp_Bay_Points_Balance(count1).Total_CUT_Volume
                            If aEntry = LForm_Label_Styles(LSI).Entry_NO Then
                                Winning_Entry = aEntry
                                If Temp_Bay_Value < 0 Then
                                    Checked_Cut = True
                                Else
                                    Checked_Cut = False
                                End If
                            End If
                            If aEntry - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                L_Next_Winning_Entry = aEntry
                                L_Checked_Cut = True
                            End If
                        ElseIf LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Variable = "Total Fut (VOL)" Then
                            Temp_Bay_Value = Temp_Bay_Points_Balance(count1).Total_FILL_Volume
                            If aEntry = LForm_Label_Styles(LSI).Entry_NO Then
                                Winning_Entry = aEntry
                                If Temp_Bay_Value > 0 Then
                                    Checked_Cut = True
                                Else
                                    Checked_Cut = False
                                End If
                            End If
                            If aEntry - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                L_Next_Winning_Entry = aEntry
                                L_Checked_Cut = True
                            End If
                        End If
                        ' The condition strings are tested one after another against the
                        ' still-signed value. If Condition matches none of them, Show_Label keeps
                        ' whatever it held for the previous entry, which is False only before any
                        ' entry has set it.
                        If LForm_Label_Styles(LSI).Label_Entries(aEntry).Condition = "Display always" Then
                            Show_Label = True
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(aEntry).Condition = "Display when negative" Then
                            If Temp_Bay_Value < 0 Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(aEntry).Condition = "Display when positive or equal to 0" Then
                            If Temp_Bay_Value >= 0 Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(aEntry).Condition = "Display when positive" Then
                            If Temp_Bay_Value > 0 Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        ' These conditions ignore the labelled value and test the point's
                        ' Cut_Trigger and Fill_Trigger flags instead. The last condition requires
                        ' both flags to be False.
                        If LForm_Label_Styles(LSI).Label_Entries(aEntry).Condition = "Display when cut trigger is true" Then
                            If Temp_Bay_Points_Balance(count1).Cut_Trigger = True Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(aEntry).Condition = "Display when cut trigger is false" Then
                            If Temp_Bay_Points_Balance(count1).Cut_Trigger = False Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(aEntry).Condition = "Display when fill trigger is true" Then
                            If Temp_Bay_Points_Balance(count1).Fill_Trigger = True Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(aEntry).Condition = "Display when fill trigger is false" Then
                            If Temp_Bay_Points_Balance(count1).Fill_Trigger = False Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(aEntry).Condition = "Display when fill trigger is false and cut trigger is false" Then
                            If Temp_Bay_Points_Balance(count1).Fill_Trigger = False And Temp_Bay_Points_Balance(count1).Cut_Trigger = False Then
                                Show_Label = True
                            Else
                                Show_Label = False
                            End If
                        End If
                        ' Difference labels lose their sign only here, after filtering. For
                        ' example, design 100.00 against natural 100.40 gives -0.40, which passes
                        ' "Display when negative" and is then printed as 0.4.
                        If Trigger = True Then
                            Temp_Bay_Value = Abs(Temp_Bay_Value)
                        End If
                        ' The Factor scales the value before rounding. With Factor 1000 and DP 0,
                        ' 0.55 becomes 550. FormatNumber returns text that is converted back to
                        ' Double under Option Strict Off, so CStr later drops trailing zeros: 0.5
                        ' at DP 2 prints as "0.5".
                        Temp_Bay_Value = Temp_Bay_Value * LForm_Label_Styles(LSI).Label_Entries(aEntry).Factor
                        Temp_Bay_Value = FormatNumber(Temp_Bay_Value, CShort(LForm_Label_Styles(LSI).Label_Entries(aEntry).DP), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                        ' With Display_Label False, only the prefix and suffix are written, which
                        ' allows fixed-text entries that still obey the display condition.
                        If LForm_Label_Styles(LSI).Label_Entries(aEntry).Display_Label = False Then
                            aDPound = LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Prefix + LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Suffix
                        Else
                            aDPound = LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Prefix + CStr(Temp_Bay_Value) + LForm_Label_Styles(LSI).Label_Entries(aEntry).v_Suffix
                        End If
                        ' Shown labels stack downward from the point, with centres spaced 1.5 text
                        ' heights apart. With Text_Height 0.5 and Y 1000, the first label sits at
                        ' 999.75, the second at 999.0 and the third at 998.25, before Y_Offset is
                        ' added. Hidden entries leave no gap.
                        If Show_Label = True Then
                            lpt(0) = Temp_Bay_Points_Balance(count1).X + Calc_Settings.X_Offset
                            aLine = aLine + LForm_Label_Styles(LSI).Text_Height / 2
                            aLength = Temp_Bay_Points_Balance(count1).Y
                            aLength = aLength - aLine
                            lpt(1) = aLength + Calc_Settings.Y_Offset
                            aLine = aLine + LForm_Label_Styles(LSI).Text_Height
                            ' Group code 1001 carries the application name "Land Form" and 1000
                            ' carries the design surface name. This is the pair the clearing pass
                            ' matches on a later call.
                            code(0) = 1001
                            code(1) = 1000
                            data(0) = "Land Form"
                            data(1) = frm_Grade_Feature_Line.Design_Surface.Text
                            Cut_Fill = Temp_Bay_Points_Balance(count1).Design_Elevation - Temp_Bay_Points_Balance(count1).Natural_Elevation
                            ' Points whose design-minus-natural difference exceeds 100000 in
                            ' magnitude get no entity. The test depends only on the point, so such
                            ' a point gets none of its labels.
                            If System.Math.Abs(Cut_Fill) > 100000 Then
                            Else
                                ' The label is inserted at the offset position with an MText width
                                ' of 30 drawing units.
                                aPsObj = ThisDrawing.ModelSpace.AddMText(lpt, 30, aDPound)
                                aPsObj.StyleName = LForm_Label_Styles(LSI).Text_Style
                                aPsObj.Height = LForm_Label_Styles(LSI).Text_Height
                                aPsObj.Layer = LForm_Label_Styles(LSI).Label_Entries(aEntry).aLayer
                                aPsObj.SetXData(code, data)
                                ' DTR is treated as degrees and converted to radians. The rotation
                                ' pivots on the point itself, without the X/Y offsets, so an
                                ' offset label swings around the point rather than around its own
                                ' insertion.
                                rot = Calc_Settings.DTR * (3.14159265358979 / 180)
                                pt(0) = Temp_Bay_Points_Balance(count1).X
                                pt(1) = Temp_Bay_Points_Balance(count1).Y
                                aPsObj.Rotate(pt, rot)
                                Dim acadColor As New Autodesk.AutoCAD.Interop.Common.AcadAcCmColor
                                acadColor.SetRGB(LForm_Label_Styles(LSI).Label_Entries(aEntry).cR, LForm_Label_Styles(LSI).Label_Entries(aEntry).cG, LForm_Label_Styles(LSI).Label_Entries(aEntry).cB)
                                ' The entry's RGB colour is applied only when the style's
                                ' Colour_Layer flag is False. Otherwise the colour is left as it
                                ' was when the entity was created.
                                If LForm_Label_Styles(LSI).Colour_Layer = False Then
                                    aPsObj.TrueColor = acadColor
                                End If
                            End If
                        End If
                    End If
                    ' Continues the GoTo loop until entry 20 has been processed.
                    aEntry = aEntry + 1
                    If aEntry <= 20 Then
                        GoTo g88
                    End If
                    ' Resetting here means a failed elevation lookup on the next point cannot
                    ' reuse this point's positive elevation.
                    aElevation = 0
                End If
            Next i
            ' Runs only after every point has been stored in Temp_Bay_Points_Balance, and only
            ' when point labels were requested.
            If Global_Settings.Extra_Labels = True Then
                Call frm_Create_Edit_Bay.Extra_Labels(False)
            End If

        End If
        ' Max/min labels run even when No_Labels is checked. Delete_Existing is passed through
        ' unchanged.
        If Global_Settings.aMaxMin_Labels = True Then
            If Delete_Existing = True Then
                Call frm_Create_Edit_Bay.MaxMin_Labels(True)
            Else
                Call frm_Create_Edit_Bay.MaxMin_Labels(False)
            End If
        End If
        ' Places a single MText showing the design surface name at the centre coordinates typed on
        ' the form. The text values are converted implicitly to Double, and the label is not
        ' rotated.
        If Global_Settings.aBayText = True Then
            Dim lpt3(2) As Double
            lpt3(0) = frm_Grade_Feature_Line.aCenter_X.Text
            lpt3(1) = frm_Grade_Feature_Line.aCenter_Y.Text
            lpt3(2) = 0
            code(0) = 1001
            code(1) = 1000
            data(0) = "Land Form"
            ' The "BTEXT" suffix keeps the second XData value from equalling the bare surface
            ' name, so the clearing pass at the top of this method does not remove this label.
            data(1) = Design_Surface.Text + "BTEXT"
            aPsObj = ThisDrawing.ModelSpace.AddMText(lpt3, 20, Design_Surface.Text)
            aPsObj.SetXData(code, data)
            aPsObj.StyleName = Global_Settings.BText_Style
            aPsObj.Height = Global_Settings.BText_Height
            aPsObj.Layer = Global_Settings.Bay_Z_Layers
        End If

    End Sub
End Class
