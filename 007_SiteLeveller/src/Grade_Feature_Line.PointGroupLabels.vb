' Draws MText labels for the points of a Civil 3D point group, using the label style picked by
' LSI, and can first erase labels that earlier runs tagged with the same design surface name. For
' each point with a positive design-surface elevation, it calls
' frm_Create_Edit_Bay.Calculate_Point and copies the resulting Calculated_Point values into the
' next slot of the shared Temp_Bay_Points_Balance array. It then walks the style's 21 entries:
' each entry picks a value, tests its display condition, scales and rounds the value, and stacks
' the shown labels below the point. Every label carries XData "Land Form" plus the design surface
' name, which is what the deletion pass matches on later calls. After the points, it can ask
' frm_Create_Edit_Bay for extra and max/min labels, and it can place the surface name as text at
' the centre typed on frm_Grade_Feature_Line.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports System.Runtime.InteropServices

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form


    Public Sub Label_Bay_PG(ByVal LSI As Integer, ByVal nPointGroup As Autodesk.AECC.Interop.Land.AeccPointGroup, ByVal Delete_Existing As Boolean)
        'Set variables
        Dim AnchorPoint2(2) As Double
        Dim RotAnchor(2) As Double
        Dim nAcadApp As Autodesk.AutoCAD.Interop.AcadApplication
        nAcadApp = ThisDrawing.Application
        ' The Civil 3D Land COM application is requested from the running AutoCAD; g_oCivilApp and
        ' g_oDocument are shared fields set here on every call, and the point and surface lookups
        ' below read through them.
        g_oCivilApp = nAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If

        ' Everything below works on the active Civil document only.
        g_oDocument = g_oCivilApp.ActiveDocument
        Dim vPointGroup As Autodesk.AECC.Interop.Land.AeccPointGroup
        Dim vPoints As Autodesk.AECC.Interop.Land.AeccPoints
        Dim nPoint As Autodesk.AECC.Interop.Land.AeccPoint 'Points to be labeled
        Dim nDesignSurface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim nNaturalSurface As Autodesk.AECC.Interop.Land.AeccSurface
        vPointGroup = nPointGroup
        vPoints = g_oDocument.Points
        Dim nSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        nSurfaces = g_oDocument.Surfaces
        ' Both surfaces are looked up by the names typed in this form instance's Design_Surface
        ' and Natural_Surface boxes. The design surface supplies the elevation test and the value
        ' stored as Design_Elevation.
        nDesignSurface = nSurfaces.Item(Design_Surface.Text)
        nNaturalSurface = nSurfaces.Item(Natural_Surface.Text)

        Dim xPoint As Double
        Dim yPoint As Double
        Dim Cnt As Integer
        Dim Nfo(1) As Object
        Dim CteCode(1) As Short
        Dim BlYes As Boolean
        Dim gElev As Double
        Dim nCount As Integer
        Dim pp As POINT
        Dim Balance As Double
        Dim LayerEntry As Object

        Dim zInc As Integer = 0
        ' Total_Output_Points is a shared counter reset on each call, so Temp_Bay_Points_Balance
        ' is refilled from slot 1; this routine never writes slot 0.
        Total_Output_Points = 0
        Dim nPoint_array As Object
        Dim label_trigger_Cut As Boolean
        Dim label_trigger_Fill As Boolean
        Dim ObjStr As String
        Dim Label_Point_Y As Double
        Dim LABELVALUE As String
        Dim prev_lv As Double
        Dim Def_Fill_Trigger As Boolean

        Dim label_posts(5000) As Double

        ' The group's Points property gives point numbers, not point objects; each number is
        ' resolved with vPoints.Find in the labelling loop.
        nPoint_array = vPointGroup.Points


        'Get Selection Set
        Dim nSelection As Autodesk.AutoCAD.Interop.AcadSelectionSet
        nSelection = Nothing
        ' The MTEXT selection set is used only by the deletion pass below.
        nSelection = SetSelection("MTEXT")
        Dim ent As Autodesk.AutoCAD.Interop.Common.AcadMText ' MText Object.
        Dim ent1 As Autodesk.AutoCAD.Interop.Common.AcadMText
        If Delete_Existing = True Then
            ' In VB.NET the For upper bound is evaluated once when the loop starts, so lowering
            ' nCount after a delete does not shorten the loop; the i = i - 1 after a delete makes
            ' the next pass read the same index again. Any error raised while reading an item is
            ' swallowed by the empty Catch, and the loop moves on.
            nCount = nSelection.Count - 1
            For i As Integer = 0 To nCount
                Try

                    LayerEntry = nSelection.Item(i)
                    ' Only objects whose ObjectName is exactly AcDbMText are examined; other
                    ' entities are left untouched.
                    ObjStr = LayerEntry.ObjectName
                    If ObjStr = "AcDbMText" Then 'Delete any point labels

                        ent = LayerEntry '' Set the label object
                        Dim varXdataType As Object
                        Dim varXdataValue As Object
                        ' With an empty application name, GetXData returns the XData of all
                        ' applications. Element 0 is then the 1001 application name and element 1
                        ' the first 1000 string, which matches the layout this routine writes with
                        ' CteCode and Nfo.
                        ent.GetXData("", varXdataType, varXdataValue)
                        ' MText without any XData is not a label from this code, so Exit Try
                        ' leaves it and goes to the next item.
                        If IsNothing(varXdataValue) Then
                            Exit Try
                        End If

                        ' The match uses the surface name on frm_Grade_Feature_Line. Labels drawn
                        ' below store that exact name, while the level-name text stores the name
                        ' with "BTEXT" appended; so for a surface named Bay1, "Bay1BTEXT" never
                        ' equals "Bay1", and the level name survives this pass.
                        If varXdataValue(1) = frm_Grade_Feature_Line.Design_Surface.Text Then

                            ' Labels tagged "Single Point" for this surface are removed only when
                            ' No_Labels is checked. Every other tag with a matching surface name,
                            ' including the "Land Form" labels drawn here, is always removed.
                            If varXdataValue(0) = "Single Point" Then
                                If frm_Grade_Feature_Line.No_Labels.Checked = True Then


                                    ent.Delete() ' delete the label object
                                    nCount = nCount - 1
                                    i = i - 1
                                End If
                            Else
                                ent.Delete() ' delete the label object
                                nCount = nCount - 1
                                i = i - 1

                            End If
                        End If

                    End If
                Catch ex As System.Exception

                End Try
            Next
        End If
        ' Point labels, Temp_Bay_Points_Balance filling and the extra labels all depend on
        ' No_Labels being unchecked; the max/min labels and the level name further down run
        ' regardless.
        If frm_Grade_Feature_Line.No_Labels.Checked = False Then

            For j = 0 To UBound(nPoint_array, 1)
                ' Cnt holds a point number taken from the group's array.
                Cnt = nPoint_array(j)

                nPoint = vPoints.Find(Cnt)
                xPoint = nPoint.Easting
                yPoint = nPoint.Northing

                Try
                    ' A failed surface lookup is swallowed, leaving gElev at 0, because it starts
                    ' at 0 and is reset to 0 after each labelled point; so a point off the surface
                    ' falls out at the test below.
                    gElev = nDesignSurface.FindElevationAtXY(xPoint, yPoint)
                Catch ex As System.Exception

                End Try
                'If Elevation >0 Then continue

                If gElev > 0 Then
                    ' Only points with design elevation above zero get a slot and labels. zInc
                    ' counts them but is not read afterwards.
                    zInc = zInc + 1
                    pp.X = xPoint
                    pp.Y = yPoint

                    ' Total_Output_Points is advanced before the copy, so the first accepted point
                    ' lands in slot 1, the second in slot 2, and so on.
                    Total_Output_Points = Total_Output_Points + 1


                    Dim str_message1 As String
                    ' The returned message string is not used. The values copied below are read
                    ' from the shared Calculated_Point straight after this call, so this call must
                    ' come before those reads.
                    str_message1 = frm_Create_Edit_Bay.Calculate_Point(pp, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text, Calc_Settings.DGS_X, Calc_Settings.DGS_Y, gElev, True, 0, 0)
                    pp.Design_Elevation = gElev
                    ' The design elevation comes from this routine's own surface lookup; the
                    ' natural elevation comes from Calculated_Point.
                    pp.Natural_Elevation = Calculated_Point.Natural_Elevation
                    'Populate the screen array
                    Temp_Bay_Points_Balance(Total_Output_Points).X = pp.X
                    ' Each slot becomes the single source for all label values of this point; the
                    ' loop below reads only Temp_Bay_Points_Balance(Bay_num), never pp or
                    ' Calculated_Point.
                    Temp_Bay_Points_Balance(Total_Output_Points).Y = pp.Y
                    Temp_Bay_Points_Balance(Total_Output_Points).Natural_Elevation = pp.Natural_Elevation
                    Temp_Bay_Points_Balance(Total_Output_Points).Design_Elevation = pp.Design_Elevation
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
                    ' The cut and fill triggers are stored so the trigger-based display conditions
                    ' below can test them.
                    Temp_Bay_Points_Balance(Total_Output_Points).Cut_Trigger = Calculated_Point.Cut_Trigger
                    Temp_Bay_Points_Balance(Total_Output_Points).Fill_Trigger = Calculated_Point.Fill_Trigger
                    'Label Point
                    Dim acadCol As Autodesk.AutoCAD.Interop.Common.AcadAcCmColor
                    Dim Check_Trigger1 As Boolean
                    Dim bd As Double
                    ' LABELVALUE and prev_lv restart for each point, so every point's label stack
                    ' begins at the point itself.
                    LABELVALUE = ""
                    prev_lv = 0
                    Dim Bay_num As Integer
                    Dim Bay_var1 As Short
                    Dim Bay_var2 As Short
                    Dim b_var As Short
                    b_var = 0
                    ' Bay_num fixes the slot of the point just stored, for use by all 21 entries.
                    Bay_num = Total_Output_Points
                    ' Style entries 0 to 20 are processed in order, and the shown ones are stacked
                    ' downward in that same order.
                    For b_var = 0 To 20
                        Bay_var1 = -1
                        Bay_var2 = -1
                        ' BlYes is cleared per entry and set only by the six difference variables,
                        ' so only those values are made absolute before display.
                        BlYes = False
                        ' An entry with an empty variable draws nothing and does not advance the
                        ' label stack.
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "" Then GoTo Do_Next_Label
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Cut (Design - Natural)" Then
                            ' Signed difference. Design 10.2 and natural 10.5 give bd = -0.3; the
                            ' condition tests see -0.3, and the label later shows 0.3 after
                            ' Math.Abs.
                            bd = Temp_Bay_Points_Balance(Bay_num).Design_Elevation - Temp_Bay_Points_Balance(Bay_num).Natural_Elevation
                            Balance = bd
                            BlYes = True
                            If b_var = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var1 = b_var
                                If Balance < 0 Then
                                    Check_Trigger1 = True
                                Else
                                    Check_Trigger1 = False
                                End If
                            End If

                            If b_var - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var2 = b_var
                                Def_Fill_Trigger = True
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Fill (Design - Natural)" Then
                            bd = Temp_Bay_Points_Balance(Bay_num).Design_Elevation - Temp_Bay_Points_Balance(Bay_num).Natural_Elevation
                            Balance = bd
                            BlYes = True
                            If b_var = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var1 = b_var
                                If Balance > 0 Then
                                    Check_Trigger1 = True
                                Else
                                    Check_Trigger1 = False
                                End If
                            End If
                            If b_var - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var2 = b_var
                                Def_Fill_Trigger = True
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Cut (Design - Subgrade)" Then
                            ' Design minus subgrade uses the Subgrade_Elevation copied from
                            ' Calculated_Point.
                            bd = Temp_Bay_Points_Balance(Bay_num).Design_Elevation - Temp_Bay_Points_Balance(Bay_num).Subgrade_Elevation
                            Balance = bd
                            BlYes = True
                            If b_var = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var1 = b_var
                                If Balance < 0 Then
                                    Check_Trigger1 = True
                                Else
                                    Check_Trigger1 = False
                                End If
                            End If

                            If b_var - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var2 = b_var
                                Def_Fill_Trigger = True
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Fill (Design - Subgrade)" Then
                            bd = Temp_Bay_Points_Balance(Bay_num).Design_Elevation - Temp_Bay_Points_Balance(Bay_num).Subgrade_Elevation
                            Balance = bd
                            BlYes = True
                            If b_var = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var1 = b_var
                                If Balance > 0 Then
                                    Check_Trigger1 = True
                                Else
                                    Check_Trigger1 = False
                                End If
                            End If

                            If b_var - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var2 = b_var
                                Def_Fill_Trigger = True
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Cut (Natural - Subgrade)" Then
                            ' Natural minus subgrade; the sign is kept for the condition tests and
                            ' dropped afterwards by the BlYes step.
                            bd = Temp_Bay_Points_Balance(Bay_num).Natural_Elevation - Temp_Bay_Points_Balance(Bay_num).Subgrade_Elevation
                            Balance = bd
                            BlYes = True
                            If b_var = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var1 = b_var
                                If Balance < 0 Then
                                    Check_Trigger1 = True
                                Else
                                    Check_Trigger1 = False
                                End If
                            End If

                            If b_var - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var2 = b_var
                                Def_Fill_Trigger = True
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Fill (Natural - Subgrade)" Then
                            bd = Temp_Bay_Points_Balance(Bay_num).Natural_Elevation - Temp_Bay_Points_Balance(Bay_num).Subgrade_Elevation
                            Balance = bd
                            BlYes = True
                            If b_var = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var1 = b_var
                                If Balance > 0 Then
                                    Check_Trigger1 = True
                                Else
                                    Check_Trigger1 = False
                                End If
                            End If
                            If b_var - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var2 = b_var
                                Def_Fill_Trigger = True
                            End If
                        End If
                        ' Elevations leave BlYes false, so they are displayed with their sign.
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Design Elevation" Then
                            Balance = Temp_Bay_Points_Balance(Bay_num).Design_Elevation
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Natural Elevation" Then
                            ' Balance is not cleared between entries. A variable text that matches
                            ' none of these comparisons keeps the Balance of the previous entry or
                            ' point.
                            Balance = Temp_Bay_Points_Balance(Bay_num).Natural_Elevation
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Subgrade Elevation" Then
                            Balance = Temp_Bay_Points_Balance(Bay_num).Subgrade_Elevation
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Total Reinstated Topsoil (VOL)" Then
                            ' Volume values are taken as stored per point and keep their sign for
                            ' display.
                            Balance = Temp_Bay_Points_Balance(Bay_num).Topsoil_Reinst_Volume
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Existing Topsoil Removed (VOL)" Then
                            Balance = Temp_Bay_Points_Balance(Bay_num).Topsoil_Cut_Volume
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Reinstated Topsoil (in Cut) (VOL)" Then
                            ' Each volume is copied from Calculated_Point for this point when the
                            ' point was stored.
                            Balance = Temp_Bay_Points_Balance(Bay_num).Topsoil_inCUT_Volume
                            If b_var = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var1 = b_var
                                If Balance > 0 Then
                                    Check_Trigger1 = True
                                Else
                                    Check_Trigger1 = False
                                End If
                            End If

                            If b_var - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var2 = b_var
                                Def_Fill_Trigger = True
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Reinstated Topsoil (in Fill) (VOL)" Then

                            Balance = Temp_Bay_Points_Balance(Bay_num).Topsoil_inFILL_Volume
                            If b_var = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var1 = b_var
                                If Balance > 0 Then
                                    Check_Trigger1 = True
                                Else
                                    Check_Trigger1 = False
                                End If
                            End If

                            If b_var - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var2 = b_var
                                Def_Fill_Trigger = True
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Standard Cut (VOL)" Then
                            Balance = Temp_Bay_Points_Balance(Bay_num).Standard_Cut_Volume
                            If b_var = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var1 = b_var
                                If Balance > 0 Then
                                    Check_Trigger1 = True
                                Else
                                    Check_Trigger1 = False
                                End If
                            End If

                            If b_var - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var2 = b_var
                                Def_Fill_Trigger = True
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Standard Fill (VOL)" Then
                            Balance = Temp_Bay_Points_Balance(Bay_num).Standard_Fill_Volume
                            If b_var = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var1 = b_var
                                If Balance > 0 Then
                                    Check_Trigger1 = True
                                Else
                                    Check_Trigger1 = False
                                End If
                            End If

                            If b_var - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var2 = b_var
                                Def_Fill_Trigger = True
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Total Cut (VOL)" Then
                            Balance = Temp_Bay_Points_Balance(Bay_num).Total_CUT_Volume
                            If b_var = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var1 = b_var
                                If Balance < 0 Then
                                    Check_Trigger1 = True
                                Else
                                    Check_Trigger1 = False
                                End If
                            End If

                            If b_var - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var2 = b_var
                                Def_Fill_Trigger = True
                            End If
                        End If
                        ' The match is an exact string comparison, so the style entry must hold
                        ' this exact text for Total_FILL_Volume to be picked.
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).v_Variable = "Total Fut (VOL)" Then
                            Balance = Temp_Bay_Points_Balance(Bay_num).Total_FILL_Volume
                            If b_var = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var1 = b_var
                                If Balance > 0 Then
                                    Check_Trigger1 = True
                                Else
                                    Check_Trigger1 = False
                                End If
                            End If
                            If b_var - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Bay_var2 = b_var
                                Def_Fill_Trigger = True
                            End If
                        End If
                        ' label_trigger_Cut is not reset per entry. An entry whose Condition
                        ' matches none of these strings inherits the show or hide decision of the
                        ' last entry processed.
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).Condition = "Display always" Then
                            label_trigger_Cut = True
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).Condition = "Display when negative" Then
                            ' The sign tests run on the raw signed Balance before Math.Abs and
                            ' Factor are applied. For example, a design-minus-natural difference
                            ' of -0.3 passes "Display when negative".
                            If Balance < 0 Then
                                label_trigger_Cut = True
                            Else
                                label_trigger_Cut = False
                            End If
                        End If
                        ' Zero passes this condition but fails "Display when positive".
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).Condition = "Display when positive or equal to 0" Then
                            If Balance >= 0 Then
                                label_trigger_Cut = True
                            Else
                                label_trigger_Cut = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).Condition = "Display when positive" Then
                            If Balance > 0 Then
                                label_trigger_Cut = True
                            Else
                                label_trigger_Cut = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).Condition = "Display when cut trigger is true" Then
                            ' Cut_Trigger and Fill_Trigger are copied from Calculated_Point when
                            ' the point is stored above.
                            If Temp_Bay_Points_Balance(Bay_num).Cut_Trigger = True Then
                                label_trigger_Cut = True
                            Else
                                label_trigger_Cut = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).Condition = "Display when cut trigger is false" Then
                            If Temp_Bay_Points_Balance(Bay_num).Cut_Trigger = False Then
                                label_trigger_Cut = True
                            Else
                                label_trigger_Cut = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).Condition = "Display when fill trigger is true" Then
                            If Temp_Bay_Points_Balance(Bay_num).Fill_Trigger = True Then
                                label_trigger_Cut = True
                            Else
                                label_trigger_Cut = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).Condition = "Display when fill trigger is false" Then
                            If Temp_Bay_Points_Balance(Bay_num).Fill_Trigger = False Then
                                label_trigger_Cut = True
                            Else
                                label_trigger_Cut = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).Condition = "Display when fill trigger is false and cut trigger is false" Then
                            ' Both triggers must be false; with Booleans, And and AndAlso give the
                            ' same result here.
                            If Temp_Bay_Points_Balance(Bay_num).Fill_Trigger = False And Temp_Bay_Points_Balance(Bay_num).Cut_Trigger = False Then
                                label_trigger_Cut = True
                            Else
                                label_trigger_Cut = False
                            End If
                        End If


                        If BlYes = True Then
                            ' Taking the absolute value only after the condition tests lets a
                            ' negative difference be both selected by sign and shown without a
                            ' minus.
                            Balance = Math.Abs(Balance)
                        End If

                        ' Factor scales the displayed value only; the stored point data is
                        ' unchanged. For example, 0.3 with Factor 1000 gives 300.
                        Balance = Balance * LForm_Label_Styles(LSI).Label_Entries(b_var).Factor

                        ' FormatNumber rounds to DP places and returns a string, which Option
                        ' Strict Off converts back into the Double Balance. For example, 0.3456
                        ' with DP 2 becomes 0.35; because the value is a Double again, trailing
                        ' zeros are lost when it is concatenated, so 0.30 shows as 0.3.
                        Balance = FormatNumber(Balance, CShort(LForm_Label_Styles(LSI).Label_Entries(b_var).DP))
                        If LForm_Label_Styles(LSI).Label_Entries(b_var).Display_Label = False Then
                            ' With Display_Label false, the label is the prefix and suffix text
                            ' alone, without the number.
                            LABELVALUE = LForm_Label_Styles(LSI).Label_Entries(b_var).v_Prefix & LForm_Label_Styles(LSI).Label_Entries(b_var).v_Suffix

                        Else
                            LABELVALUE = LForm_Label_Styles(LSI).Label_Entries(b_var).v_Prefix & Balance & LForm_Label_Styles(LSI).Label_Entries(b_var).v_Suffix

                        End If

                        If label_trigger_Cut = True Then
                            AnchorPoint2(0) = Temp_Bay_Points_Balance(Bay_num).X + Calc_Settings.X_Offset
                            ' Only shown labels advance the stack. Each label sits half a text
                            ' height below the end of the previous one, and prev_lv then moves a
                            ' further full height. With Text_Height 0.5, the labels sit 0.25, 1.0
                            ' and 1.75 below the point, giving a spacing of 0.75.
                            prev_lv = prev_lv + LForm_Label_Styles(LSI).Text_Height / 2
                            Label_Point_Y = Temp_Bay_Points_Balance(Bay_num).Y - prev_lv
                            AnchorPoint2(1) = Label_Point_Y + Calc_Settings.Y_Offset
                            prev_lv = prev_lv + LForm_Label_Styles(LSI).Text_Height

                            ' The group codes 1001 and 1000 mark an application name followed by a
                            ' string, in the layout the deletion pass reads back.
                            CteCode(0) = 1001
                            CteCode(1) = 1000

                            ' The tag pairs "Land Form" with the design surface name, so a later
                            ' call for the same surface with Delete_Existing true removes these
                            ' labels.
                            Nfo(0) = "Land Form"
                            Nfo(1) = frm_Grade_Feature_Line.Design_Surface.Text

                            ' The filter always uses design minus natural, whatever variable the
                            ' entry shows. An absurd difference above 100000 skips drawing, but
                            ' prev_lv has already advanced, so a gap is left in the stack.
                            bd = Temp_Bay_Points_Balance(Bay_num).Design_Elevation - Temp_Bay_Points_Balance(Bay_num).Natural_Elevation

                            If Math.Abs(bd) > 100000 Then GoTo Do_Next_Label
                            ' The MText is created with a fixed width of 30 at the offset anchor.
                            ent1 = ThisDrawing.ModelSpace.AddMText(AnchorPoint2, 30, LABELVALUE)
                            ent1.StyleName = LForm_Label_Styles(LSI).Text_Style
                            ent1.Height = LForm_Label_Styles(LSI).Text_Height
                            ent1.Layer = LForm_Label_Styles(LSI).Label_Entries(b_var).aLayer
                            ent1.SetXData(CteCode, Nfo)

                            Dim dtr As Double
                            ' Calc_Settings.DTR holds degrees and is converted to radians for
                            ' Rotate. For example, 90 gives about 1.5708.
                            dtr = Calc_Settings.DTR * (3.14159265358979 / 180)
                            ' The rotation centre is the point itself, not the offset anchor, so
                            ' the X and Y offsets turn with the label. With X_Offset 1 and a 90
                            ' degree angle, the anchor moves from one unit east of the point to
                            ' one unit north.
                            RotAnchor(0) = Temp_Bay_Points_Balance(Bay_num).X
                            RotAnchor(1) = Temp_Bay_Points_Balance(Bay_num).Y
                            ent1.Rotate(RotAnchor, dtr)

                            Dim colorGuid As Guid
                            colorGuid = New Guid("8C683E36-9174-40FC-AAC7-83FAF818388F")
                            ' A colour object is created from its CLSID and used as an
                            ' AcadAcCmColor, so the RGB values from the style entry can be
                            ' applied.
                            acadCol = System.Activator.CreateInstance(System.Type.GetTypeFromCLSID(colorGuid))
                            acadCol.SetRGB(LForm_Label_Styles(LSI).Label_Entries(b_var).cR, LForm_Label_Styles(LSI).Label_Entries(b_var).cG, LForm_Label_Styles(LSI).Label_Entries(b_var).cB)

                            ' When the style sets Colour_Layer, TrueColor is not assigned, and the
                            ' entry's RGB values are not applied.
                            If LForm_Label_Styles(LSI).Colour_Layer = False Then
                                ent1.TrueColor = acadCol
                            End If

                        End If
Do_Next_Label:
                    Next
                    ' Resetting gElev makes a failed surface lookup for the next point read as 0,
                    ' so that point is skipped rather than reusing this point's elevation.
                    gElev = 0

                End If
            Next j


            ' Extra labels are drawn only while labelling is enabled, after every point slot has
            ' been filled.
            If Global_Settings.Extra_Labels = True Then

                Call frm_Create_Edit_Bay.Extra_Labels(False)
            End If
        End If

        'Label the Max and Min Bays
        If Global_Settings.aMaxMin_Labels = True Then
            ' Delete_Existing is passed through, so max/min labels follow the same replace or keep
            ' choice as the point labels.
            If Delete_Existing = True Then
                frm_Create_Edit_Bay.MaxMin_Labels(True)

            Else
                frm_Create_Edit_Bay.MaxMin_Labels(False)

            End If
        End If


        'Level name
        If Global_Settings.aBayText = True Then
            Dim AnchorPoint(2) As Double
            ' The centre coordinates come from text boxes and are converted implicitly under
            ' Option Strict Off; non-numeric text raises an InvalidCastException here, which is
            ' not caught.
            AnchorPoint(0) = frm_Grade_Feature_Line.aCenter_X.Text
            AnchorPoint(1) = frm_Grade_Feature_Line.aCenter_Y.Text
            AnchorPoint(2) = 0
            CteCode(0) = 1001
            CteCode(1) = 1000
            Nfo(0) = "Land Form"
            ' The "BTEXT" suffix keeps this text from matching the plain surface name that the
            ' deletion pass compares against.
            Nfo(1) = Design_Surface.Text & "BTEXT"

            ' The level name is written with width 20 and takes its style, height and layer from
            ' Global_Settings rather than from the label style.
            ent1 = ThisDrawing.ModelSpace.AddMText(AnchorPoint, 20, Design_Surface.Text)
            ent1.SetXData(CteCode, Nfo)
            ent1.StyleName = Global_Settings.BText_Style
            ent1.Height = Global_Settings.BText_Height
            ent1.Layer = Global_Settings.Bay_Z_Layers

        End If

    End Sub

End Class
