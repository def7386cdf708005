' Draws MText labels for every point in the drawing's GRID point group that has a positive
' design-surface elevation, and builds a selection set of all objects of one type. Button3_Click
' connects to the Civil application object and picks the design and natural surfaces named in two
' text boxes. For each qualifying point it calls frm_Create_Edit_Bay.Calculate_Point and copies
' the elevations and volumes left in Calculated_Point into Temp_Bay_Points_Balance. It then walks
' the 21 entries of the label style named by Global_Settings.BL_Style, deciding per entry what
' value to print, whether to show it, and where to stack it below the point. SetSelection reuses
' one selection set named "SSetName", dropping any earlier set of that name before filling it.
Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Shares state with module-level members. It resets Total_Output_Points to 0 and writes
    ''' Temp_Bay_Points_Balance from index 1 upward, so that array needs an upper bound at least
    ''' equal to the number of labelled points. It reads Calculated_Point right after each
    ''' Calculate_Point call, so the volumes and subgrade values come from whatever that call leaves
    ''' there.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click


        Dim oGrdPointGroup As Autodesk.AECC.Interop.Land.AeccPointGroup
        Dim oGrdPointGroups As Autodesk.AECC.Interop.Land.AeccPointGroups
        Dim oPoints As Autodesk.AECC.Interop.Land.AeccPoints
        Dim oPoint As Autodesk.AECC.Interop.Land.AeccPoint
        Dim O_surfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim O_surfaceD As Autodesk.AECC.Interop.Land.AeccSurface
        Dim O_surfaceNAT As Autodesk.AECC.Interop.Land.AeccSurface
        Dim Design_Z As Double
        Dim Natural_Z As Double
        Dim X As Integer

        Dim Surf_X As Double
        Dim Surf_Y As Double

        Dim Counter As Integer

        Dim RotationAngle As Double
        Dim cP(0 To 2) As Double
        Dim Tag_Point(0 To 2) As Double
        Dim AcDXFGrpCode(0 To 1) As Short, varDXFVal(0 To 1) As Object



        Dim bOK As Boolean
        Dim Location_String As String
        Dim Label_String As String
        Dim Search_String As String
        Dim temp_label_1 As Boolean
        Dim temp_label_2 As Boolean
        Dim calc_val_2 As Double
        Dim calc_val_3 As Double
        Dim calc_val As Double
        Dim label_ID_start As Integer
        Dim label_ID_end As Integer
        Dim condition_start As Boolean
        Dim condition_end As Boolean
        Dim temp_text_hgt As Double
        Dim temp_val_1 As Double
        Dim temp_val_2 As Double
        Dim i As Integer
        Dim Label_ID As Integer
        Dim Point_Index As Integer

        Dim L1 As POINT
        Dim Point_Number As Integer
        Dim Label_Location As Integer
        Dim sTEXT As String

        ' The AutoCAD application object is the entry point used to request the Civil interface
        ' object by its ProgID.
        Dim acadObj As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application

        g_oCivilApp = acadObj.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")


        ' Ends the handler before any point, surface or drawing access when no Civil application
        ' object was obtained.
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If

        g_oDocument = g_oCivilApp.ActiveDocument
        'setting the point group
        oGrdPointGroups = g_oDocument.PointGroups
        ' Only points in the point group named GRID are labelled; the name is fixed here.
        oGrdPointGroup = oGrdPointGroups("GRID")

        oPoints = g_oDocument.Points
        O_surfaces = g_oDocument.Surfaces
        ' Both surfaces are looked up by the names currently typed into the Design_Surface and
        ' Natural_Surface text boxes.
        O_surfaceD = O_surfaces(Design_Surface.Text)
        O_surfaceNAT = O_surfaces(Natural_Surface.Text)
        X = 0
        Total_Output_Points = 0

        ' The group's Points property gives point numbers, not point objects; each entry is
        ' converted to Integer and resolved through Points.Find below.
        Dim vContainer As Object = oGrdPointGroup.Points
        Dim vCounter As Integer

        ' Scans the 123 style slots 0 to 122. When several slots share the name, the last match
        ' wins. When none match, Label_Location keeps its default of 0, so the first style is
        ' used.
        For Counter = 0 To 122
            If Global_Settings.BL_Style = LForm_Label_Styles(Counter).LS_Name Then
                Label_Location = Counter
            End If
        Next Counter

        For vCounter = 0 To UBound(vContainer)


            Point_Number = CInt(vContainer(vCounter))
            oPoint = oPoints.Find(Point_Number)
            Surf_X = oPoint.Easting
            Surf_Y = oPoint.Northing

            ' A failed elevation lookup is swallowed and Design_Z keeps its old value. Design_Z is
            ' reset to 0 after every labelled point and is only set above 0 by a successful
            ' lookup. Before each lookup it is therefore at or below 0, so a failed lookup always
            ' skips the point.
            Try
                Design_Z = O_surfaceD.FindElevationAtXY(Surf_X, Surf_Y)
            Catch ex As Exception
            End Try

            ' Points whose design elevation is zero or below get no stored record and no labels.
            If Design_Z > 0 Then


                X = X + 1

                L1.X = Surf_X
                L1.Y = Surf_Y

                ' Incremented before use, so the first stored point sits at index 1 and index 0 of
                ' Temp_Bay_Points_Balance is never written here.
                Total_Output_Points = Total_Output_Points + 1

                ' Passes the point position, the surface names from frm_Grade_Feature_Line's text
                ' boxes, the DGS_X and DGS_Y settings and the design elevation. The results used
                ' afterwards are read back from Calculated_Point, not from a return value.
                frm_Create_Edit_Bay.Calculate_Point(L1, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text, Calc_Settings.DGS_X, Calc_Settings.DGS_Y, Design_Z, True, 0, 0)
                L1.Design_Elevation = Design_Z
                ' The design elevation comes from the surface query just made, while the natural
                ' elevation comes from Calculated_Point.
                L1.Natural_Elevation = Calculated_Point.Natural_Elevation
                ' The point is copied into the shared array so the label loop below reads every
                ' value through Point_Index from this stored record.
                Temp_Bay_Points_Balance(Total_Output_Points).X = L1.X
                Temp_Bay_Points_Balance(Total_Output_Points).Y = L1.Y
                Temp_Bay_Points_Balance(Total_Output_Points).Natural_Elevation = L1.Natural_Elevation
                Temp_Bay_Points_Balance(Total_Output_Points).Design_Elevation = L1.Design_Elevation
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

                ' Per-point reset. temp_text_hgt accumulates the downward offset, so each point's
                ' visible labels stack starting just below the point.
                Label_String = ""
                temp_text_hgt = 0
                Label_ID = 0
                Point_Index = Total_Output_Points
                ' Each style holds 21 entries, indexed 0 to 20. An entry with an empty v_Variable
                ' draws nothing and does not advance the vertical offset.
                For Label_ID = 0 To 20

                    ' temp_label_1 marks entries whose value is a difference of two elevations;
                    ' those are printed as absolute values further down.
                    label_ID_start = -1
                    label_ID_end = -1
                    temp_label_1 = False
                    If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "" Then


                    Else
                        ' Cut and Fill for the same pair of surfaces compute the same signed
                        ' difference and differ only in the sign test. For example, design 10.5
                        ' and natural 12.0 give -1.5, which sets condition_start for Cut but not
                        ' for Fill. The flags are set only on the entry whose index equals the
                        ' style's Entry_NO (start) or is one past it (end).
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Cut (Design - Natural)" Then

                            Temp_Val_1 = Temp_Bay_Points_Balance(Point_Index).Design_Elevation
                            Temp_Val_2 = Temp_Bay_Points_Balance(Point_Index).Natural_Elevation
                            Calc_Val = (Temp_Val_1 - Temp_Val_2)
                            Calc_Val_2 = Calc_Val
                            temp_label_1 = True
                            If Label_ID = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_start = Label_ID
                                If Calc_Val_2 < 0 Then
                                    condition_start = True
                                Else
                                    condition_start = False
                                End If
                            End If
                            If Label_ID - 1 = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_end = Label_ID
                                condition_end = True
                            End If
                        End If

                        ' Same design minus natural difference as the Cut entry above; here
                        ' condition_start is set only when the difference is above zero.
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Fill (Design - Natural)" Then

                            Temp_Val_1 = Temp_Bay_Points_Balance(Point_Index).Design_Elevation
                            Temp_Val_2 = Temp_Bay_Points_Balance(Point_Index).Natural_Elevation
                            Calc_Val = (Temp_Val_1 - Temp_Val_2)
                            Calc_Val_2 = Calc_Val
                            temp_label_1 = True

                            If Label_ID = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_start = Label_ID
                                If Calc_Val_2 > 0 Then
                                    condition_start = True
                                Else
                                    condition_start = False
                                End If
                            End If
                            If Label_ID - 1 = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_end = Label_ID
                                condition_end = True
                            End If
                        End If
                        ' Difference between the design and subgrade elevations. Cut tests for a
                        ' negative result, and the Fill entry below tests for a positive one.
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Cut (Design - Subgrade)" Then

                            Temp_Val_1 = Temp_Bay_Points_Balance(Point_Index).Design_Elevation
                            Temp_Val_2 = Temp_Bay_Points_Balance(Point_Index).Subgrade_Elevation
                            Calc_Val = (Temp_Val_1 - Temp_Val_2)
                            Calc_Val_2 = Calc_Val
                            temp_label_1 = True
                            If Label_ID = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_start = Label_ID
                                If Calc_Val_2 < 0 Then
                                    condition_start = True
                                Else
                                    condition_start = False
                                End If
                            End If
                            If Label_ID - 1 = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_end = Label_ID
                                condition_end = True
                            End If
                        End If

                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Fill (Design - Subgrade)" Then

                            Temp_Val_1 = Temp_Bay_Points_Balance(Point_Index).Design_Elevation
                            Temp_Val_2 = Temp_Bay_Points_Balance(Point_Index).Subgrade_Elevation
                            Calc_Val = (Temp_Val_1 - Temp_Val_2)
                            Calc_Val_2 = Calc_Val
                            temp_label_1 = True
                            If Label_ID = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_start = Label_ID
                                If Calc_Val_2 > 0 Then
                                    condition_start = True
                                Else
                                    condition_start = False
                                End If
                            End If
                            If Label_ID - 1 = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_end = Label_ID
                                condition_end = True
                            End If
                        End If
                        ' Difference between the natural and subgrade elevations, with the same
                        ' sign tests as the other Cut and Fill pairs.
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Cut (Natural - Subgrade)" Then

                            Temp_Val_1 = Temp_Bay_Points_Balance(Point_Index).Natural_Elevation
                            Temp_Val_2 = Temp_Bay_Points_Balance(Point_Index).Subgrade_Elevation
                            Calc_Val = (Temp_Val_1 - Temp_Val_2)
                            Calc_Val_2 = Calc_Val
                            temp_label_1 = True
                            If Label_ID = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_start = Label_ID
                                If Calc_Val_2 < 0 Then
                                    condition_start = True
                                Else
                                    condition_start = False
                                End If
                            End If
                            If Label_ID - 1 = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_end = Label_ID
                                condition_end = True
                            End If
                        End If

                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Fill (Natural - Subgrade)" Then

                            Temp_Val_1 = Temp_Bay_Points_Balance(Point_Index).Natural_Elevation
                            Temp_Val_2 = Temp_Bay_Points_Balance(Point_Index).Subgrade_Elevation
                            Calc_Val = (Temp_Val_1 - Temp_Val_2)
                            Calc_Val_2 = Calc_Val
                            temp_label_1 = True
                            If Label_ID = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_start = Label_ID
                                If Calc_Val_2 > 0 Then
                                    condition_start = True
                                Else
                                    condition_start = False
                                End If
                            End If
                            If Label_ID - 1 = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_end = Label_ID
                                condition_end = True
                            End If
                        End If

                        ' Plain elevations keep their sign because temp_label_1 stays False, and
                        ' they never touch the Entry_NO flags.
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Design Elevation" Then
                            Calc_Val_2 = Temp_Bay_Points_Balance(Point_Index).Design_Elevation
                        End If
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Natural Elevation" Then
                            Calc_Val_2 = Temp_Bay_Points_Balance(Point_Index).Natural_Elevation
                        End If
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Subgrade Elevation" Then
                            Calc_Val_2 = Temp_Bay_Points_Balance(Point_Index).Subgrade_Elevation
                        End If

                        ' These two volume entries copy the stored value only and do not touch the
                        ' Entry_NO flags.
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Total Reinstated Topsoil (VOL)" Then
                            Calc_Val_2 = Temp_Bay_Points_Balance(Point_Index).Topsoil_Reinst_Volume
                        End If
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Existing Topsoil Removed (VOL)" Then
                            Calc_Val_2 = Temp_Bay_Points_Balance(Point_Index).Topsoil_Cut_Volume
                        End If
                        ' The remaining volume entries also record the Entry_NO start and end
                        ' flags. Apart from Total Cut, each sets condition_start when the volume
                        ' is above zero.
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Reinstated Topsoil (in Cut) (VOL)" Then
                            Calc_Val_2 = Temp_Bay_Points_Balance(Point_Index).Topsoil_inCUT_Volume
                            If Label_ID = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_start = Label_ID
                                If Calc_Val_2 > 0 Then
                                    condition_start = True
                                Else
                                    condition_start = False
                                End If
                            End If
                            If Label_ID - 1 = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_end = Label_ID
                                condition_end = True
                            End If
                        End If
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Reinstated Topsoil (in Fill) (VOL)" Then
                            Calc_Val_2 = Temp_Bay_Points_Balance(Point_Index).Topsoil_inFILL_Volume
                            If Label_ID = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_start = Label_ID
                                If Calc_Val_2 > 0 Then
                                    condition_start = True
                                Else
                                    condition_start = False
                                End If
                            End If
                            If Label_ID - 1 = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_end = Label_ID
                                condition_end = True
                            End If
                        End If
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Standard Cut (VOL)" Then
                            Calc_Val_2 = Temp_Bay_Points_Balance(Point_Index).Standard_Cut_Volume
                            If Label_ID = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_start = Label_ID
                                If Calc_Val_2 > 0 Then
                                    condition_start = True
                                Else
                                    condition_start = False
                                End If
                            End If
                            If Label_ID - 1 = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_end = Label_ID
                                condition_end = True
                            End If
                        End If
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Standard Fill (VOL)" Then
                            Calc_Val_2 = Temp_Bay_Points_Balance(Point_Index).Standard_Fill_Volume
                            If Label_ID = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_start = Label_ID
                                If Calc_Val_2 > 0 Then
                                    condition_start = True
                                Else
                                    condition_start = False
                                End If
                            End If
                            If Label_ID - 1 = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_end = Label_ID
                                condition_end = True
                            End If
                        End If
                        ' Unlike the other volume entries, this one sets condition_start only when
                        ' the stored total is below zero.
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Total Cut (VOL)" Then
                            Calc_Val_2 = Temp_Bay_Points_Balance(Point_Index).Total_CUT_Volume
                            If Label_ID = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_start = Label_ID
                                If Calc_Val_2 < 0 Then
                                    condition_start = True
                                Else
                                    condition_start = False
                                End If
                            End If
                            If Label_ID - 1 = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_end = Label_ID
                                condition_end = True
                            End If
                        End If
                        ' The match is on this exact string, so a style entry must use this
                        ' spelling to print Total_FILL_Volume. When no name above matches,
                        ' Calc_Val_2 keeps the value left by the previous entry or point.
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Variable = "Total Fut (VOL)" Then
                            Calc_Val_2 = Temp_Bay_Points_Balance(Point_Index).Total_FILL_Volume
                            If Label_ID = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_start = Label_ID
                                If Calc_Val_2 > 0 Then
                                    condition_start = True
                                Else
                                    condition_start = False
                                End If
                            End If
                            If Label_ID - 1 = CDbl(LForm_Label_Styles(Label_Location).Entry_NO) Then
                                label_ID_end = Label_ID
                                condition_end = True
                            End If
                        End If

                        ' The display conditions test Calc_Val_2 before the absolute value and
                        ' factor are applied. For example, a cut of -1.5 passes "Display when
                        ' negative" and is then printed as 1.5. temp_label_2 is not reset per
                        ' entry, so an unrecognised Condition keeps the previous entry's decision.
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).Condition = "Display always" Then
                            temp_label_2 = True
                        End If
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).Condition = "Display when negative" Then
                            If Calc_Val_2 < 0 Then
                                temp_label_2 = True
                            Else
                                temp_label_2 = False
                            End If
                        End If
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).Condition = "Display when positive or equal to 0" Then
                            If Calc_Val_2 >= 0 Then
                                temp_label_2 = True
                            Else
                                temp_label_2 = False
                            End If
                        End If
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).Condition = "Display when positive" Then
                            If Calc_Val_2 > 0 Then
                                temp_label_2 = True
                            Else
                                temp_label_2 = False
                            End If
                        End If


                        ' The trigger conditions ignore the computed value and use the Cut_Trigger
                        ' and Fill_Trigger flags copied from Calculated_Point.
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).Condition = "Display when cut trigger is true" Then
                            If Temp_Bay_Points_Balance(Point_Index).Cut_Trigger Then
                                temp_label_2 = True
                            Else
                                temp_label_2 = False
                            End If
                        End If
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).Condition = "Display when cut trigger is false" Then
                            If Not Temp_Bay_Points_Balance(Point_Index).Cut_Trigger Then
                                temp_label_2 = True
                            Else
                                temp_label_2 = False
                            End If
                        End If

                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).Condition = "Display when fill trigger is true" Then
                            If Temp_Bay_Points_Balance(Point_Index).Fill_Trigger Then
                                temp_label_2 = True
                            Else
                                temp_label_2 = False
                            End If
                        End If
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).Condition = "Display when fill trigger is false" Then
                            If Not Temp_Bay_Points_Balance(Point_Index).Fill_Trigger Then
                                temp_label_2 = True
                            Else
                                temp_label_2 = False
                            End If
                        End If

                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).Condition = "Display when fill trigger is false and cut trigger is false" Then
                            ' On Booleans, VB's And evaluates both sides; the label shows only
                            ' when both triggers are False.
                            If Not Temp_Bay_Points_Balance(Point_Index).Fill_Trigger And Not Temp_Bay_Points_Balance(Point_Index).Cut_Trigger Then
                                temp_label_2 = True
                            Else
                                temp_label_2 = False
                            End If
                        End If

                        ' Elevation differences are printed without sign; the sign has already
                        ' been used by the conditions above.
                        If temp_label_1 Then
                            Calc_Val_2 = Math.Abs(Calc_Val_2)
                        End If

                        ' The factor is applied, then FormatNumber rounds to DP decimals and
                        ' returns a string that is converted back to Double. For example, -1.234
                        ' becomes 1.234, then "1.23" with DP 2, then 1.23. Trailing zeros are lost
                        ' in this round trip: 1.2 with DP 2 prints as 1.2.
                        Calc_Val_2 = Calc_Val_2 * CDbl(LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).Factor)
                        Calc_Val_2 = FormatNumber(Calc_Val_2, CShort(LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).DP))


                        ' With Display_Label False, only the prefix and suffix are printed and the
                        ' computed value is left out.
                        If LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).Display_Label = False Then
                            Search_String = LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Prefix + LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Suffix
                        Else
                            Search_String = LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Prefix + CStr(Calc_Val_2) + LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).v_Suffix
                        End If

                        ' Each visible label moves down half a text height before placement and a
                        ' full height after it, so labels sit 0.5h, 2h, 3.5h and so on below the
                        ' point. With h = 0.5 that gives offsets of 0.25, 1.0 and 1.75, all
                        ' shifted by X_Offset and Y_Offset.
                        If temp_label_2 Then
                            Tag_Point(0) = Temp_Bay_Points_Balance(Point_Index).X + Calc_Settings.X_Offset
                            temp_text_hgt = temp_text_hgt + LForm_Label_Styles(Label_Location).Text_Height / 2
                            calc_val_3 = Temp_Bay_Points_Balance(Point_Index).Y - temp_text_hgt
                            Tag_Point(1) = calc_val_3 + Calc_Settings.Y_Offset

                            temp_text_hgt = temp_text_hgt + LForm_Label_Styles(Label_Location).Text_Height
                            AcDXFGrpCode(0) = 1001
                            AcDXFGrpCode(1) = 1000  'Grp Code

                            varDXFVal(0) = "Land Form"
                            varDXFVal(1) = Design_Surface.Text

                            ' When design minus natural exceeds 100000 in size, no text is
                            ' created. The vertical slot has already been reserved, so later
                            ' labels still leave a gap.
                            calc_val = Temp_Bay_Points_Balance(Point_Index).Design_Elevation - Temp_Bay_Points_Balance(Point_Index).Natural_Elevation
                            If Math.Abs(calc_val) > 100000 Then
                            Else

                                Dim MyMText As Autodesk.AutoCAD.Interop.Common.AcadMText
                                ' The MText is inserted at Tag_Point with a width of 30.
                                ' Tag_Point's Z stays 0.
                                MyMText = ThisDrawing.ModelSpace.AddMText(Tag_Point, 30, Search_String)
                                MyMText.StyleName = LForm_Label_Styles(Label_Location).Text_Style
                                MyMText.Height = LForm_Label_Styles(Label_Location).Text_Height
                                MyMText.Layer = LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).aLayer

                                ' DTR is multiplied by pi/180, so it is taken in degrees; for
                                ' example, 90 gives about 1.5708 radians. Rotation is about the
                                ' grid point itself (cP), not the text insertion point, so the
                                ' whole stack turns around the point.
                                RotationAngle = Calc_Settings.DTR * 0.017453292519943278
                                cP(0) = Temp_Bay_Points_Balance(Point_Index).X
                                cP(1) = Temp_Bay_Points_Balance(Point_Index).Y
                                MyMText.Rotate(cP, RotationAngle)

                                Dim acadColor As Autodesk.AutoCAD.Interop.Common.AcadAcCmColor = New Autodesk.AutoCAD.Interop.Common.AcadAcCmColor()


                                ' The RGB colour is taken from the style entry, but it is applied
                                ' only when the style's Colour_Layer is False; otherwise TrueColor
                                ' is left as created.
                                acadColor.SetRGB(LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).cR, LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).cG, LForm_Label_Styles(Label_Location).Label_Entries(Label_ID).cB)

                                If Not LForm_Label_Styles(Label_Location).Colour_Layer Then
                                    MyMText.TrueColor = acadColor
                                End If
                            End If

                        End If

                    End If
                Next Label_ID

                ' Clears the elevation so the next point's failed lookup cannot reuse this point's
                ' value and pass the positive test.
                Design_Z = 0
            End If
        Next vCounter

    End Sub

    ''' <summary>
    ''' Creates a selection set of all objects that match the given object type filter.
    ''' </summary>
    ''' <param name="ObjectSelect">Filter for which selection set to display</param>
    ''' <returns>selection set</returns>
    Public Function SetSelection(ByVal ObjectSelect As String) As Autodesk.AutoCAD.Interop.AcadSelectionSet

        Dim SelSet As Autodesk.AutoCAD.Interop.AcadSelectionSet = Nothing

        Dim acadObj As Autodesk.AutoCAD.Interop.AcadApplication = Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication
        Dim FTCode(0 To 0) As Short
        Dim DataOfParameters(0 To 0) As Object


        ' Delete selection set named "SSetName" if it exists
        Try
            ' The deletion error raised when no set of this name exists is swallowed. Because
            ' every call reuses "SSetName", a new call removes the set returned by the previous
            ' one, so callers cannot hold two results at once.
            acadObj.Documents.Application.ActiveDocument.SelectionSets.Item("SSetName").Delete()
        Catch
        End Try

        Try
            ' Prepare filter to select only objects of the given type
            FTCode(0) = 0
            ' Group code 0 filters on entity type, so ObjectSelect is matched against each
            ' object's type name.
            DataOfParameters(0) = ObjectSelect
            ' When Add fails, SelSet stays Nothing. Clear in the next block then throws, and the
            ' function returns Nothing.
            SelSet = acadObj.Documents.Application.ActiveDocument.SelectionSets.Add("SSetName")
        Catch
        End Try

        Try
            ' Clear selection set and select all matching objects
            SelSet.Clear()
            ' acSelectionSetAll ignores the two omitted point arguments and searches the whole
            ' drawing, keeping only objects that pass the type filter.
            Call SelSet.Select(Autodesk.AutoCAD.Interop.Common.AcSelect.acSelectionSetAll, , , FTCode, DataOfParameters)

            ' Return the new selection set to calling function
            Return SelSet
        Catch
            ' Any failure while clearing or selecting ends the function with its default result of
            ' Nothing, so callers must check the return value before using it.
            Exit Function
        End Try

    End Function

End Class
