' Builds text labels in model space for the bay points of a design surface, using one label style,
' and then optionally adds extra labels, max/min labels and a surface name text. A call can
' rebuild the point grid through Create_Grid and remove earlier labels of the same surface. It
' then walks every bay point and each of up to 21 style entries, picks a value, tests the entry's
' display condition and places stacked MText labels tagged with XData. That XData is what later
' deletion passes use to find the labels again. The steps share Temp_Bay_Points_Balance,
' Total_Output_Points, IsSinglePoint, LForm_Label_Styles, Calc_Settings and Global_Settings, plus
' controls on frm_Grade_Feature_Line and frm_Outputs. Their order matters: grid, then deletion,
' then labels, then the trailing passes.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports System.Math

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Labels are built with style LSI for surface aDesign_Surface. Single_Point labels only index
    ''' 1 of Temp_Bay_Points_Balance and tags every label "Single Point". Apply_Extra_Labels skips
    ''' the grid rebuild, the deletion pass and the Extra_Labels call. Delete_Existing gates the
    ''' deletion pass and all three trailing passes.
    ''' </summary>
    Function Generate_Labels(ByRef aDesign_Surface As String, ByRef LSI As Short, ByRef Single_Point As Boolean, ByRef Apply_Extra_Labels As Boolean, ByVal Delete_Existing As Boolean)

        Dim adLandDoc As Object

        Dim aString As String
        Dim aGrid_Result As String
        Dim aLabel_Text As String
        Dim iI As Short
        Dim aX As Double
        Dim aY As Double
        Dim aLayer As String
        Dim PrefixText As String

        Dim v_CutFill As Double
        Dim aFirst_Elevation As Double
        Dim aSecond_Elevation As Double

        Dim aSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim aNatural_Surface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim aDesign_Surf As Autodesk.AECC.Interop.Land.AeccSurface

        Dim cut_dim As Boolean

        ' Surfaces are looked up by the names typed into frm_Grade_Feature_Line, not by
        ' aDesign_Surface. These calls sit before the Try, so any error they raise is not handled
        ' by the Catch below.
        aSurfaces = g_oDocument.Surfaces
        aNatural_Surface = aSurfaces.Item(frm_Grade_Feature_Line.Natural_Surface.Text)
        aDesign_Surf = aSurfaces.Item(frm_Grade_Feature_Line.Design_Surface.Text)

        'Variables used to generate XData
        Dim varDxfArray(1) As Short
        ' varDxfArray and varXData form the XData pair written to each label: group code 1001
        ' holds the application name and 1000 holds a string.
        Dim varXData(1) As Object

        ' varCoordinate is the insertion point after the global X/Y offsets are added, while varB
        ' is the rotation base at the bay point itself.
        Dim varCoordinate(2) As Double
        Dim varB(2) As Double

        Dim acdocEditor As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        Dim varBase(2) As Double

        Dim angInRad As Double

        Dim i As Short
        Dim iC As Integer
        Dim aVar As Double
        Dim aTMax As Short
        Dim aTMin As Short
        Dim aXType As Object
        Dim aTStr As Object
        Dim aInsert_Point As Module1.POINT

        Dim aMText As AcadMText
        Dim Y_Offset As Double
        Dim MText As String
        Dim aMText2 As AcadMText

        Dim aSel_Count As Integer
        Dim aSel_Last As Integer

        'Variables used to create the label colour
        Dim varGuid As Guid
        Dim varColor As AcadAcCmColor

        'This is used to establish IF the point is a single point (point used for balance of Overall area
        For i = 0 To 1000
            ' Entries 0 to 1000 are cleared before Create_Grid runs. Later, a value of 8000 at a
            ' bay index makes that point's labels carry the "Single Point" tag, which the deletion
            ' pass keeps.
            IsSinglePoint(i) = 0
        Next i

        ' The set is filled by SetSelection with the filter "MTEXT" before the Try, so the
        ' deletion pass walks the MText gathered at this point.
        Dim aSelSet As AcadSelectionSet = Nothing

        'Generate a new selection set without entering the dialog
        aSelSet = frm_Grade_Feature_Line.SetSelection("MTEXT")

        ' Any exception after this point ends the function with a message, and labels already
        ' added stay in the drawing.
        Try

            ' The grid is rebuilt only for a full run; a single point or an extra-labels pass
            ' reuses the bay points already held. With UsePG checked, True and the selected point
            ' group index are passed; otherwise False and 0 are passed.
            If Not Single_Point Then
                If Not Apply_Extra_Labels Then

                    If frm_Outputs.UsePG.CheckState = CheckState.Checked Then
                        aGrid_Result = CStr(Create_Grid(Calc_Settings.DGS_X, Calc_Settings.DGS_Y, aDesign_Surface, Grid_Rotation.Text, True, frm_Outputs.Point_Group_List.SelectedIndex))
                    Else

                        aGrid_Result = CStr(Create_Grid(Calc_Settings.DGS_X, Calc_Settings.DGS_Y, aDesign_Surface, Grid_Rotation.Text, False, 0))
                    End If
                End If
            End If

            ' Deletion runs only when both the caller and the Delete_Existing box on frm_Outputs
            ' ask for it, and never for a single point or an extra-labels run. Only MText whose
            ' second XData string equals aDesign_Surface is removed, so labels of other surfaces
            ' stay, and labels tagged "Single Point" are kept as well.
            If Delete_Existing Then
                If Not Single_Point Then
                    If Not Apply_Extra_Labels Then
                        If frm_Outputs.Delete_Existing.CheckState = CheckState.Unchecked Then
                        Else
                            Dim g As Integer
                            aSel_Count = aSelSet.Count
                            For g = 0 To aSel_Count - 1
                                ' A For bound is read once: the set shrinks by each text deleted below.
                                If g > aSel_Count - 1 Then Exit For
                                Try
                                    aString = aSelSet.Item(g).ObjectName
                                Catch ex As Exception
                                End Try
                                If aString = "AcDbMText" Then
                                    aMText = aSelSet.Item(g)
                                    ' GetXData with an empty application name returns all XData
                                    ' groups. aTStr(0) is the application name written as
                                    ' varXData(0) below, and aTStr(1) is the surface name.
                                    aMText.GetXData("", aXType, aTStr)
                                    If IsNothing(aTStr) Then
                                    Else
                                        If aTStr(1) = aDesign_Surface Then
                                            aInsert_Point.X = aMText.InsertionPoint(0)
                                            aInsert_Point.Y = aMText.InsertionPoint(1)
                                            If aTStr(0) = "Single Point" Then
                                            Else
                                                aMText.Delete()
                                                aSel_Count = aSel_Count - 1
                                                ' Stepping g back makes the next pass read the same
                                                ' index, which now holds the item that followed the
                                                ' deleted one.
                                                g = g - 1
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            End If

            ' No_Labels stops the run here, after the grid and deletion steps, so the extra
            ' labels, max/min labels and bay text are skipped as well.
            If frm_Grade_Feature_Line.No_Labels.Checked Then
                Exit Function
            End If

            ' For a single point, the loop below runs once, on index 1.
            If Single_Point Then
                Total_Output_Points = 1
            End If

            ' The flag is set once here and is not reset per entry. Each entry's condition
            ' overwrites it, and a condition matching none of the strings keeps the decision made
            ' for the previous entry.
            Dim Generate_Labels_Now As Boolean
            Generate_Labels_Now = True
            Dim Get_Bay_Trigger_Values As Boolean
            Get_Bay_Trigger_Values = False
            ' The scan flags, together with aTMin and aTMax, mark the entry at the style's
            ' Entry_NO and the entry after it.
            Dim Skip_Exstra_Cut_Label_Scan As Boolean
            Skip_Exstra_Cut_Label_Scan = False
            Dim Skip_Exstra_Fill_Label_Scan As Boolean
            Skip_Exstra_Fill_Label_Scan = True

            'Loop thru all bays in the temp bay point database and create each label
            iC = -1
            ' iC starts at -1 and is raised before use, so indices 0 through Total_Output_Points
            ' are labelled. For example, a total of 3 labels points 0, 1, 2 and 3. In a
            ' single-point run, iC is forced to 1, which equals the total set above, so the loop
            ' ends after one pass.
            Do Until iC = Total_Output_Points
                If Single_Point Then
                    iC = 1
                Else
                    iC = iC + 1
                End If
                ' Text and offset restart for every bay point, so each point's labels stack
                ' downward from that point's own position.
                aLabel_Text = ""
                Y_Offset = 0
                iI = 0

                'Loop thru each label style entry
                For iI = 0 To 20
                    ' aTMin, aTMax and the cut/fill flag are cleared for every entry, so one
                    ' entry's sign handling does not leak into the next.
                    aTMin = -1
                    aTMax = -1
                    Get_Bay_Trigger_Values = False
                    ' An entry with no variable is skipped entirely: it gets no label and takes no
                    ' vertical space.
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "" Then
                        Continue For
                    End If
                    ' Each cut or fill entry takes first minus second elevation and sets the flag
                    ' that later drops the sign. At Entry_NO, aTMin is set and the fill scan flag
                    ' follows the sign: a negative value sets it for cut entries, a positive value
                    ' for fill entries. The entry right after Entry_NO sets aTMax and the cut scan
                    ' flag.
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Cut (Design - Natural)" Then
                        'Calculate the value of the cut from Design - Natural
                        aFirst_Elevation = Temp_Bay_Points_Balance(iC).Design_Elevation
                        aSecond_Elevation = Temp_Bay_Points_Balance(iC).Natural_Elevation
                        v_CutFill = aFirst_Elevation - aSecond_Elevation

                        aVar = v_CutFill

                        'Has to be set since it is used to give the resulting sub total in the Resultant Cut sub label...ie.the +/- sign
                        Get_Bay_Trigger_Values = True
                        If iI = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMin = iI
                            If aVar < 0 Then
                                Skip_Exstra_Fill_Label_Scan = True
                            Else
                                Skip_Exstra_Fill_Label_Scan = False
                            End If
                        End If
                        'Label isnt calculated with an Entry_NO value so cant validate using the ID no
                        If iI - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMax = iI
                            Skip_Exstra_Cut_Label_Scan = True
                        End If

                    End If
                    ' This computes the same difference as the cut entry above; only the sign test
                    ' for the fill scan flag is reversed.
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Fill (Design - Natural)" Then
                        aFirst_Elevation = Temp_Bay_Points_Balance(iC).Design_Elevation
                        aSecond_Elevation = Temp_Bay_Points_Balance(iC).Natural_Elevation
                        v_CutFill = aFirst_Elevation - aSecond_Elevation
                        aVar = v_CutFill
                        Get_Bay_Trigger_Values = True
                        If iI = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMin = iI
                            If aVar > 0 Then
                                Skip_Exstra_Fill_Label_Scan = True
                            Else
                                Skip_Exstra_Fill_Label_Scan = False
                            End If
                        End If
                        If iI - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMax = iI
                            Skip_Exstra_Cut_Label_Scan = True
                        End If
                    End If

                    ' Design minus Subgrade: for example, design 12.40 and subgrade 12.75 give
                    ' -0.35, which the label later shows as 0.35.
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Cut (Design - Subgrade)" Then
                        'Calculate the value of the cut from Design - Subgrade
                        aFirst_Elevation = Temp_Bay_Points_Balance(iC).Design_Elevation
                        aSecond_Elevation = Temp_Bay_Points_Balance(iC).Subgrade_Elevation
                        v_CutFill = aFirst_Elevation - aSecond_Elevation
                        aVar = v_CutFill
                        Get_Bay_Trigger_Values = True
                        If iI = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMin = iI
                            If aVar < 0 Then
                                Skip_Exstra_Fill_Label_Scan = True
                            Else
                                Skip_Exstra_Fill_Label_Scan = False
                            End If
                        End If
                        If iI - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMax = iI
                            Skip_Exstra_Cut_Label_Scan = True
                        End If
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Fill (Design - Subgrade)" Then
                        aFirst_Elevation = Temp_Bay_Points_Balance(iC).Design_Elevation
                        aSecond_Elevation = Temp_Bay_Points_Balance(iC).Subgrade_Elevation
                        v_CutFill = aFirst_Elevation - aSecond_Elevation
                        aVar = v_CutFill
                        Get_Bay_Trigger_Values = True
                        If iI = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMin = iI
                            If aVar > 0 Then
                                Skip_Exstra_Fill_Label_Scan = True
                            Else
                                Skip_Exstra_Fill_Label_Scan = False
                            End If
                        End If
                        If iI - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMax = iI
                            Skip_Exstra_Cut_Label_Scan = True
                        End If
                    End If
                    ' Natural minus Subgrade gives a negative value where the natural level lies
                    ' below subgrade.
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Cut (Natural - Subgrade)" Then
                        'Calculate the value of the cut from Natural - Subgrade
                        aFirst_Elevation = Temp_Bay_Points_Balance(iC).Natural_Elevation
                        aSecond_Elevation = Temp_Bay_Points_Balance(iC).Subgrade_Elevation
                        v_CutFill = aFirst_Elevation - aSecond_Elevation
                        aVar = v_CutFill
                        Get_Bay_Trigger_Values = True
                        If iI = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMin = iI
                            If aVar < 0 Then
                                Skip_Exstra_Fill_Label_Scan = True
                            Else
                                Skip_Exstra_Fill_Label_Scan = False
                            End If
                        End If
                        If iI - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMax = iI
                            Skip_Exstra_Cut_Label_Scan = True
                        End If
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Fill (Natural - Subgrade)" Then
                        aFirst_Elevation = Temp_Bay_Points_Balance(iC).Natural_Elevation
                        aSecond_Elevation = Temp_Bay_Points_Balance(iC).Subgrade_Elevation
                        v_CutFill = aFirst_Elevation - aSecond_Elevation
                        aVar = v_CutFill
                        Get_Bay_Trigger_Values = True
                        If iI = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMin = iI
                            If aVar > 0 Then
                                Skip_Exstra_Fill_Label_Scan = True
                            Else
                                Skip_Exstra_Fill_Label_Scan = False
                            End If
                        End If
                        If iI - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMax = iI
                            Skip_Exstra_Cut_Label_Scan = True
                        End If
                    End If
                    ' Plain elevations do not set the cut/fill flag, so their sign stays in the
                    ' label.
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Design Elevation" Then
                        aVar = Temp_Bay_Points_Balance(iC).Design_Elevation
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Natural Elevation" Then
                        aVar = Temp_Bay_Points_Balance(iC).Natural_Elevation
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Subgrade Elevation" Then
                        aVar = Temp_Bay_Points_Balance(iC).Subgrade_Elevation
                    End If
                    ' Volume entries read the stored per-bay totals. None of them sets the
                    ' cut/fill flag, so a negative volume keeps its sign.
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Total Reinstated Topsoil (VOL)" Then
                        aVar = Temp_Bay_Points_Balance(iC).Topsoil_Reinst_Volume
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Existing Topsoil Removed (VOL)" Then
                        aVar = Temp_Bay_Points_Balance(iC).Topsoil_Cut_Volume
                    End If
                    ' Like the cut/fill entries, a volume entry at Entry_NO or the one after it
                    ' updates aTMin, aTMax and the scan flags; here a positive value sets the fill
                    ' scan flag.
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Reinstated Topsoil (in Cut) (VOL)" Then
                        aVar = Temp_Bay_Points_Balance(iC).Topsoil_inCUT_Volume

                        If iI = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMin = iI
                            If aVar > 0 Then
                                Skip_Exstra_Fill_Label_Scan = True
                            Else
                                Skip_Exstra_Fill_Label_Scan = False
                            End If
                        End If
                        If iI - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMax = iI
                            Skip_Exstra_Cut_Label_Scan = True
                        End If


                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Reinstated Topsoil (in Fill) (VOL)" Then
                        aVar = Temp_Bay_Points_Balance(iC).Topsoil_inFILL_Volume

                        If iI = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMin = iI
                            If aVar > 0 Then
                                Skip_Exstra_Fill_Label_Scan = True
                            Else
                                Skip_Exstra_Fill_Label_Scan = False
                            End If
                        End If
                        If iI - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMax = iI
                            Skip_Exstra_Cut_Label_Scan = True
                        End If


                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Standard Cut (VOL)" Then
                        aVar = Temp_Bay_Points_Balance(iC).Standard_Cut_Volume

                        If iI = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMin = iI
                            If aVar > 0 Then
                                Skip_Exstra_Fill_Label_Scan = True
                            Else
                                Skip_Exstra_Fill_Label_Scan = False
                            End If
                        End If
                        If iI - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMax = iI
                            Skip_Exstra_Cut_Label_Scan = True
                        End If
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Standard Fill (VOL)" Then
                        aVar = Temp_Bay_Points_Balance(iC).Standard_Fill_Volume

                        If iI = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMin = iI
                            If aVar > 0 Then
                                Skip_Exstra_Fill_Label_Scan = True
                            Else
                                Skip_Exstra_Fill_Label_Scan = False
                            End If
                        End If
                        If iI - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMax = iI
                            Skip_Exstra_Cut_Label_Scan = True
                        End If
                    End If
                    ' Total Cut uses the opposite test from the other volumes: a negative value
                    ' sets the fill scan flag.
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Total Cut (VOL)" Then
                        aVar = Temp_Bay_Points_Balance(iC).Total_CUT_Volume

                        If iI = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMin = iI
                            If aVar < 0 Then
                                Skip_Exstra_Fill_Label_Scan = True
                            Else
                                Skip_Exstra_Fill_Label_Scan = False
                            End If
                        End If
                        If iI - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMax = iI
                            Skip_Exstra_Cut_Label_Scan = True
                        End If
                    End If
                    If LForm_Label_Styles(LSI).Label_Entries(iI).v_Variable = "Total Fut (VOL)" Then
                        aVar = Temp_Bay_Points_Balance(iC).Total_FILL_Volume

                        If iI = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMin = iI
                            If aVar > 0 Then
                                Skip_Exstra_Fill_Label_Scan = True
                            Else
                                Skip_Exstra_Fill_Label_Scan = False
                            End If
                        End If
                        If iI - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                            aTMax = iI
                            Skip_Exstra_Cut_Label_Scan = True
                        End If
                    End If

                    ' Conditions are tested against aVar before its sign is dropped, so "Display
                    ' when negative" still sees a negative cut. The trigger conditions ignore the
                    ' value and read Cut_Trigger and Fill_Trigger of the bay point instead.
                    If LForm_Label_Styles(LSI).Label_Entries(iI).Condition = "Display always" Then
                        Generate_Labels_Now = True
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(iI).Condition = "Display when negative" Then
                        If aVar < 0 Then
                            Generate_Labels_Now = True
                        Else
                            Generate_Labels_Now = False
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(iI).Condition = "Display when positive or equal to 0" Then
                        If aVar >= 0 Then
                            Generate_Labels_Now = True
                        Else
                            Generate_Labels_Now = False
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(iI).Condition = "Display when positive" Then
                        If aVar > 0 Then
                            Generate_Labels_Now = True
                        Else
                            Generate_Labels_Now = False
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(iI).Condition = "Display when cut trigger is true" Then
                        If Temp_Bay_Points_Balance(iC).Cut_Trigger Then
                            Generate_Labels_Now = True
                        Else
                            Generate_Labels_Now = False
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(iI).Condition = "Display when cut trigger is false" Then
                        If Not Temp_Bay_Points_Balance(iC).Cut_Trigger Then
                            Generate_Labels_Now = True
                        Else
                            Generate_Labels_Now = False
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(iI).Condition = "Display when fill trigger is true" Then
                        If Temp_Bay_Points_Balance(iC).Fill_Trigger Then
                            Generate_Labels_Now = True
                        Else
                            Generate_Labels_Now = False
                        End If
                    End If

                    If LForm_Label_Styles(LSI).Label_Entries(iI).Condition = "Display when fill trigger is false" Then
                        If Not Temp_Bay_Points_Balance(iC).Fill_Trigger Then
                            Generate_Labels_Now = True
                        Else
                            Generate_Labels_Now = False
                        End If
                    End If
                    ' Both triggers must be false; for example, Cut_Trigger False with
                    ' Fill_Trigger True hides the label.
                    If LForm_Label_Styles(LSI).Label_Entries(iI).Condition = "Display when fill trigger is false and cut trigger is false" Then
                        If Not Temp_Bay_Points_Balance(iC).Fill_Trigger And Not Temp_Bay_Points_Balance(iC).Cut_Trigger Then
                            Generate_Labels_Now = True
                        Else
                            Generate_Labels_Now = False
                        End If
                    End If
                    ' A cut or fill entry sets this flag, so its value is shown without sign. For
                    ' example, a cut of -0.35 prints as 0.35.
                    If Get_Bay_Trigger_Values Then
                        aVar = Abs(aVar)
                    End If

                    'if cut (negative value) display as a positive value

                    'Apply the factor before writing the value
                    aVar = aVar * CDbl(LForm_Label_Styles(LSI).Label_Entries(iI).Factor)

                    'Show the value to the number of decimal places set by the user
                    aVar = FormatNumber(aVar, CShort(LForm_Label_Styles(LSI).Label_Entries(iI).DP))

                    ' By this point aVar has been multiplied by the entry's Factor and rounded to
                    ' DP places through FormatNumber. For example, 0.3456 with Factor 1000 and DP
                    ' 0 gives 346. With Display_Label off, only the prefix and suffix are written.
                    If Not LForm_Label_Styles(LSI).Label_Entries(iI).Display_Label Then
                        PrefixText = LForm_Label_Styles(LSI).Label_Entries(iI).v_Prefix & LForm_Label_Styles(LSI).Label_Entries(iI).v_Suffix
                    Else
                        PrefixText = LForm_Label_Styles(LSI).Label_Entries(iI).v_Prefix & CStr(aVar) & LForm_Label_Styles(LSI).Label_Entries(iI).v_Suffix
                    End If

                    ' Each shown label moves down half a text height, is placed, and then moves
                    ' down a full height more. With Text_Height 2, the labels sit 1, 4 and 7 below
                    ' the point, 3 apart. Only entries that pass their condition take space.
                    If Generate_Labels_Now Then
                        varCoordinate(0) = Temp_Bay_Points_Balance(iC).X + Calc_Settings.X_Offset
                        Y_Offset = Y_Offset + (LForm_Label_Styles(LSI).Text_Height / 2)
                        aY = Temp_Bay_Points_Balance(iC).Y - Y_Offset
                        varCoordinate(1) = aY + Calc_Settings.Y_Offset
                        Y_Offset = Y_Offset + LForm_Label_Styles(LSI).Text_Height

                        ' 1001 carries the application name and 1000 the surface string, the same
                        ' pair the deletion passes read back.
                        varDxfArray(0) = 1001
                        varDxfArray(1) = 1000

                        varXData(0) = "Land Form"
                        varXData(1) = aDesign_Surface

                        ' The size check uses Design minus Natural for the point, whatever the
                        ' entry shows. A point beyond 100000 therefore gets no labels at all,
                        ' though its vertical offset still advances.
                        v_CutFill = Temp_Bay_Points_Balance(iC).Design_Elevation - Temp_Bay_Points_Balance(iC).Natural_Elevation

                        'Skip the label if the value is too big, otherwise the routine will crash
                        If Math.Abs(v_CutFill) > 100000 Then
                        Else

                            ' 30 is the MText width in drawing units; the text is the prefix,
                            ' value and suffix built above.
                            aMText2 = ThisDrawing.ModelSpace.AddMText(varCoordinate, 30, PrefixText)
                            aMText2.StyleName = LForm_Label_Styles(LSI).Text_Style
                            aMText2.Height = LForm_Label_Styles(LSI).Text_Height
                            aMText2.Layer = LForm_Label_Styles(LSI).Label_Entries(iI).aLayer
                            ' In a full run, a label is tagged "Single Point" only where
                            ' IsSinglePoint holds 8000; in a single-point run, every label is
                            ' tagged. varXData(0) is reset to "Land Form" before each label, so
                            ' the tag does not carry over to later labels.
                            If Not Single_Point Then
                                If IsSinglePoint(iC) = 8000 Then
                                    varXData(0) = "Single Point"
                                    aMText2.SetXData(varDxfArray, varXData)
                                Else

                                    aMText2.SetXData(varDxfArray, varXData)

                                End If
                            Else
                                varXData(0) = "Single Point"
                                aMText2.SetXData(varDxfArray, varXData)
                            End If

                            'Apply rotation to the label about its base
                            angInRad = Calc_Settings.DTR * (3.14159265358979 / 180)

                            ' The label is turned about the bay point itself, not the offset
                            ' insertion point. DTR is converted from degrees: for example, 90
                            ' gives about 1.5708 radians.
                            varB(0) = Temp_Bay_Points_Balance(iC).X
                            varB(1) = Temp_Bay_Points_Balance(iC).Y

                            aMText2.Rotate(varB, angInRad)

                            ' A COM colour object is created from the class id and then given the
                            ' entry's RGB values.
                            varGuid = New Guid("8C683E36-9174-40FC-AAC7-83FAF818388F")
                            varColor = CType(Activator.CreateInstance(Type.GetTypeFromCLSID(varGuid)), AcadAcCmColor)
                            varColor.SetRGB(LForm_Label_Styles(LSI).Label_Entries(iI).cR, LForm_Label_Styles(LSI).Label_Entries(iI).cG, LForm_Label_Styles(LSI).Label_Entries(iI).cB)

                            ' With Colour_Layer set, this colour is not applied and the label
                            ' keeps the colour it was created with.
                            If Not LForm_Label_Styles(LSI).Colour_Layer Then
                                aMText2.TrueColor = varColor
                            End If
                        End If

                    End If 'Generate_Labels_Now

                Next

            Loop



            ' Extra labels follow only a full run that deleted old labels, and not when this call
            ' is itself an extra-labels pass.
            If Global_Settings.Extra_Labels And Not Single_Point And Delete_Existing Then
                If Single_Point Then
                    Call Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Outputs)
                End If
                If Apply_Extra_Labels Then
                Else
                    Call Extra_Labels(True)
                End If
            End If

            ' Max/min labels are refreshed whenever deletion was requested, including single-point
            ' runs.
            If Global_Settings.aMaxMin_Labels And Delete_Existing Then
                Call MaxMin_Labels(True)
            End If

            ' The bay text is one MText naming the surface, placed at the centre typed into
            ' frm_Grade_Feature_Line. Its XData string is the name from this form's Design_Surface
            ' box plus "BTEXT", and that is how the previous bay text is found and removed first.
            If Global_Settings.aBayText And Delete_Existing Then

                ' A fresh set is taken because the first set was gathered before labels were
                ' deleted and added.
                aSelSet = frm_Grade_Feature_Line.SetSelection("MTEXT")

                Dim h As Integer

                Dim d As Object
                aSel_Last = aSelSet.Count - 1
                For h = 0 To aSel_Last
                    ' As in the first deletion pass, a deleted item moves h back by one, so the
                    ' item now at that index is read next.
                    If h > aSel_Last Then Exit For
                    d = aSelSet.Item(h)
                    aString = d.ObjectName

                    If aString = "AcDbMText" Then
                        aMText = d
                        aMText.GetXData("", aXType, aTStr)
                        If IsNothing(aTStr) Then
                        Else
                            If aTStr(1) = Design_Surface.Text + "BTEXT" Then
                                aMText.Delete()
                                aSel_Last = aSel_Last - 1
                                h = h - 1
                            End If
                        End If
                    End If
                Next
                ' The centre boxes hold text that is converted to Double; a non-numeric entry
                ' raises an error, which the Catch reports as a message.
                varBase(0) = frm_Grade_Feature_Line.aCenter_X.Text
                varBase(1) = frm_Grade_Feature_Line.aCenter_Y.Text
                varBase(2) = 0

                ' The bay text reuses the XData arrays, with the surface name plus "BTEXT" in
                ' place of the plain surface name.
                varDxfArray(0) = 1001
                varDxfArray(1) = 1000

                varXData(0) = "Land Form"
                varXData(1) = Design_Surface.Text + "BTEXT"

                ' 20 is the MText width. Style, height and layer come from Global_Settings rather
                ' than from the label style.
                aMText2 = ThisDrawing.ModelSpace.AddMText(varBase, 20, Design_Surface.Text)
                aMText2.SetXData(varDxfArray, varXData)
                aMText2.StyleName = Global_Settings.BText_Style
                aMText2.Height = Global_Settings.BText_Height
                aMText2.Layer = Global_Settings.Bay_Z_Layers

            End If

        Catch ex As Exception
            ' The caller gets no exception; this message alone reports the failure, and the
            ' function then returns.
            MsgBox("Labels could not be completed: " & ex.Message)
        End Try

    End Function

End Class
