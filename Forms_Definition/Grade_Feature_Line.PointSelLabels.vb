' Refreshes the point labels that this form draws in the drawing, and reads a saved output
' listing. Update_PointSEL_Labels first walks the selected MText entities. It deletes each one
' that XData tags as a "Single Point" label of surface aBay. For each such label with a positive
' elevation on that surface, it records a point in Temp_Bay_Points_Balance, using
' frm_Create_Edit_Bay.Calculate_Point and Calculated_Point. A second pass turns every recorded
' point into new MText from the entries of label style LSI, tagged with the same XData so a later
' call can find and replace it. Total_Output_Points is the shared count linking both passes.
' Button4_Click reads a line-based, count-prefixed Outputs.dat beside the drawing and shows its
' last line.
Imports System.IO
Imports Autodesk.AECC.Interop.UiLand

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    'AUTOCAD Interaction
    Sub Update_PointSEL_Labels(aBay As String, LSI As Integer)
        'New labels
        Dim Pnt As Autodesk.AECC.Interop.Land.AeccPoint
        Dim Surf As Autodesk.AECC.Interop.Land.AeccSurface
        Dim Surf2 As Autodesk.AECC.Interop.Land.AeccSurface
        Dim ELev As Double
        Dim Grp As Autodesk.AECC.Interop.Land.AeccPointGroup
        Dim Grps As Autodesk.AECC.Interop.Land.AeccPointGroups
        Dim Pnts As Autodesk.AECC.Interop.Land.AeccPoints
        Dim i As Integer
        Dim j As Integer
        Dim DV1 As Double
        Dim DV2 As Double
        Dim DV3 As Double
        Dim T1 As String
        Dim T2 As String
        Dim T3 As Boolean
        Dim DO_Label As Boolean
        Dim This_POint As Integer
        Dim Next_Point As Integer
        Dim Surfs As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim RFresh As Boolean
        Dim mi As Boolean
        Dim k As Integer

        Dim DV As Double
        Dim Label_String As String
        Dim Neg_PositiveCut As Boolean
        Dim Neg_PositiveFill As Boolean
        Dim found_mtext As Boolean
        Dim A As Integer
        Dim B As Integer
        Dim Label_Height As Double
        Dim Label_ROtation As Double
        ' Only indexes 0 and 1 are set below, so the insertion point's Z stays 0.
        Dim Prompt_Range(0 To 2) As Double
        Dim Label_Point(0 To 2) As Double
        Dim prompt_Result As String
        Dim DIST As Double
        Dim prompt_value(0 To 1) As Object
        ' These two arrays form the XData written on each new label: one group code and one value
        ' per slot.
        Dim Code_Array(0 To 1) As Short
        Dim XLabel As Double
        Dim New_mess As String
        Dim P2 As Double
        Dim rPrimary As Double
        Dim message As Double
        Dim Start_PNt As Module1.POINT
        Dim mtext As Autodesk.AutoCAD.Interop.Common.AcadMText
        Dim found_POINT As Boolean
        Dim MES As Double
        Dim Entity_TYPE As String
        Dim CM As Autodesk.AutoCAD.Interop.Common.AcadMText
        Dim RVAL As Object
        Dim RCode As Object
        Dim Label_STRING2 As String
        Dim Point_Delete() As Double
        ' Entries are written at the same 1-based index as Temp_Bay_Points_Balance.
        ReDim Point_Delete(0 To 5000)
        ' aBay must name a surface in the Civil document's Surfaces collection, and LSI must index
        ' LForm_Label_Styles. Both are used without further checks below.
        g_oCivilApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
        Else
            g_oDocument = g_oCivilApp.ActiveDocument
            Pnts = g_oDocument.Points
            Surfs = g_oDocument.Surfaces
            Surf = Surfs(aBay)
            Surf2 = Surfs(Natural_Surface.Text)
            i = 0
            ' Resetting the count means the second pass only labels points collected during this
            ' call, not points left from an earlier one.
            Total_Output_Points = 0
            'Point Labels
            Dim Points_Selection As Autodesk.AutoCAD.Interop.AcadSelectionSet = Nothing
            Points_Selection = SetSelection("MTEXT")
            ' When No_Labels is checked, no existing label is read or deleted. The count stays 0,
            ' so the label loop below creates nothing.
            If frm_Grade_Feature_Line.No_Labels.Checked Then

            Else
                ' Each entity has its own Try, so an entity without the expected XData, or any
                ' other failure, skips only that entity. The set is read from its end, as a
                ' deleted label leaves it and the later items move down.
                For j = Points_Selection.Count - 1 To 0 Step -1
                    Entity_TYPE = Points_Selection.Item(j).ObjectName
                    ' Snapshot of the count before this entity. The Catch uses it to drop a point
                    ' whose data was only partly stored.
                    k = Total_Output_Points
                    Try

                        If Entity_TYPE = "AcDbMText" Then
                            mtext = Points_Selection.Item(j)
                            ' An empty application name asks for all XData on the entity. RVAL(0)
                            ' then holds the application name (group 1001) and RVAL(1) the string
                            ' (group 1000), matching what the second pass writes.
                            mtext.GetXData("", RCode, RVAL)

                            If IsNothing(RVAL) Then

                            Else
                                ' Labels are written with Design_Surface.Text as their string.
                                ' Only those whose stored surface name equals aBay are replaced,
                                ' and labels of other surfaces stay in the drawing.
                                If RVAL(1) = aBay Then 'ok
                                    frm_Grade_Feature_Line.Text = RVAL(0)
                                    If RVAL(0) = "Single Point" Then 'ok

                                        ' The position is read before Delete, because the entity
                                        ' cannot be queried once it is erased.
                                        Start_PNt.X = mtext.InsertionPoint(0)
                                        Start_PNt.Y = mtext.InsertionPoint(1)

                                        mtext.Delete()

                                        Try
                                            ' A failed lookup, such as a point off the surface,
                                            ' becomes -1. It then falls into the same path as a
                                            ' non-positive elevation.
                                            P2 = Surf.FindElevationAtXY(Start_PNt.X, Start_PNt.Y)
                                        Catch ex As Exception
                                            P2 = -1
                                        End Try
                                        ' The label has already been deleted at this point. A
                                        ' label whose point gives no positive elevation is removed
                                        ' and gets no new point.
                                        If P2 > 0 Then
                                            ' The count is increased before storing, so points
                                            ' occupy slots 1 to Total_Output_Points and slot 0 is
                                            ' not used. This matches the For i = 1 loop below.
                                            Total_Output_Points += 1
                                            P2 = Surf.FindElevationAtXY(Start_PNt.X, Start_PNt.Y)


                                            ' The remaining fields come from Calculated_Point once
                                            ' this call returns. Design_Elevation takes P2 as it
                                            ' stands after the call.
                                            frm_Create_Edit_Bay.Calculate_Point(Start_PNt, frm_Grade_Feature_Line.Design_Surface.Text, frm_Grade_Feature_Line.Natural_Surface.Text, Calc_Settings.DGS_X, Calc_Settings.DGS_Y, P2, True, 0, 0)
                                            Start_PNt.Design_Elevation = P2
                                            Start_PNt.Natural_Elevation = Calculated_Point.Natural_Elevation
                                            Temp_Bay_Points_Balance(Total_Output_Points).X = Start_PNt.X
                                            Temp_Bay_Points_Balance(Total_Output_Points).Y = Start_PNt.Y

                                            Temp_Bay_Points_Balance(Total_Output_Points).Natural_Elevation = Start_PNt.Natural_Elevation
                                            Temp_Bay_Points_Balance(Total_Output_Points).Design_Elevation = Start_PNt.Design_Elevation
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
                                            Point_Delete(Total_Output_Points) = 8000


                                        End If
                                    End If

                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' The count only differs from k if the failure happened after the
                        ' increment at the top of the point branch. In that case the half-filled
                        ' slot is dropped and the user is told. Failures before that point are
                        ' silent.
                        If Total_Output_Points <> k Then
                            Total_Output_Points = k
                            MsgBox("Label not updated: " & ex.Message)
                        End If
                    End Try
                Next
            End If

            ' Each recorded point is run through every entry of style LSI. Each shown entry
            ' becomes its own MText.
            For i = 1 To Total_Output_Points
                This_POint = i
                j = 0
                ' Entries 0 to 20 are visited, so a style provides up to 21 label lines per point.
                Do
                    A = -1
                    Next_Point = -1
                    Neg_PositiveCut = False
                    ' An entry with no variable produces no text at all, whatever its condition.
                    If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "" Then 'ok

                    Else

                        ' Example: Design 10.5 and Natural 12.0 give DV = -1.5. The six difference
                        ' variables set Neg_PositiveCut, so the value is later shown as 1.5. The
                        ' conditions below still see the signed -1.5.
                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Cut (Design - Natural)" Then
                            DV2 = Temp_Bay_Points_Balance(This_POint).Design_Elevation
                            DV3 = Temp_Bay_Points_Balance(This_POint).Natural_Elevation
                            P2 = DV2 - DV3
                            DV = P2
                            Neg_PositiveCut = True

                            If j = LForm_Label_Styles(LSI).Entry_NO Then
                                A = j
                                If DV < 0 Then
                                    Neg_PositiveFill = True
                                Else
                                    Neg_PositiveFill = False
                                End If
                            End If

                            If j - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Next_Point = j
                                DO_Label = True
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Fill (Design - Natural)" Then
                            DV2 = Temp_Bay_Points_Balance(This_POint).Design_Elevation
                            DV3 = Temp_Bay_Points_Balance(This_POint).Natural_Elevation
                            P2 = DV2 - DV3
                            DV = P2
                            Neg_PositiveCut = True

                            If j = LForm_Label_Styles(LSI).Entry_NO Then
                                A = j
                                If DV > 0 Then
                                    Neg_PositiveFill = True
                                Else
                                    Neg_PositiveFill = False
                                End If
                            End If

                            If j - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Next_Point = j
                                DO_Label = True
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Cut (Design - Subgrade)" Then
                            DV2 = Temp_Bay_Points_Balance(This_POint).Design_Elevation
                            DV3 = Temp_Bay_Points_Balance(This_POint).Subgrade_Elevation
                            P2 = DV2 - DV3
                            DV = P2
                            Neg_PositiveCut = True

                            If j = LForm_Label_Styles(LSI).Entry_NO Then
                                A = j
                                If DV < 0 Then
                                    Neg_PositiveFill = True
                                Else
                                    Neg_PositiveFill = False
                                End If
                            End If

                            If j - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Next_Point = j
                                DO_Label = True
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Fill (Design - Subgrade)" Then
                            DV2 = Temp_Bay_Points_Balance(This_POint).Design_Elevation
                            DV3 = Temp_Bay_Points_Balance(This_POint).Subgrade_Elevation
                            P2 = DV2 - DV3
                            DV = P2
                            Neg_PositiveCut = True

                            If j = LForm_Label_Styles(LSI).Entry_NO Then
                                A = j
                                If DV > 0 Then
                                    Neg_PositiveFill = True
                                Else
                                    Neg_PositiveFill = False
                                End If
                            End If

                            If j - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Next_Point = j
                                DO_Label = True
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Cut (Natural - Subgrade)" Then
                            DV2 = Temp_Bay_Points_Balance(This_POint).Natural_Elevation
                            DV3 = Temp_Bay_Points_Balance(This_POint).Subgrade_Elevation
                            P2 = DV2 - DV3
                            DV = P2
                            Neg_PositiveCut = True

                            If j = LForm_Label_Styles(LSI).Entry_NO Then
                                A = j
                                If DV < 0 Then
                                    Neg_PositiveFill = True
                                Else
                                    Neg_PositiveFill = False
                                End If
                            End If
                            If j - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Next_Point = j
                                DO_Label = True
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Fill (Natural - Subgrade)" Then
                            DV2 = Temp_Bay_Points_Balance(This_POint).Natural_Elevation
                            DV3 = Temp_Bay_Points_Balance(This_POint).Subgrade_Elevation
                            P2 = DV2 - DV3
                            DV = P2
                            Neg_PositiveCut = True

                            If j = LForm_Label_Styles(LSI).Entry_NO Then
                                A = j
                                If DV > 0 Then
                                    Neg_PositiveFill = True
                                Else
                                    Neg_PositiveFill = False
                                End If
                            End If

                            If j - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Next_Point = j
                                DO_Label = True
                            End If
                        End If
                        ' The plain elevation and volume variables never set Neg_PositiveCut, so
                        ' their sign is kept in the label text.
                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Design Elevation" Then 'ok
                            DV = Temp_Bay_Points_Balance(This_POint).Design_Elevation
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Natural Elevation" Then 'ok
                            DV = Temp_Bay_Points_Balance(This_POint).Natural_Elevation
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Subgrade Elevation" Then 'ok
                            DV = Temp_Bay_Points_Balance(This_POint).Subgrade_Elevation
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Total Reinstated Topsoil (VOL)" Then 'ok
                            DV = Temp_Bay_Points_Balance(This_POint).Topsoil_Reinst_Volume
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Existing Topsoil Removed (VOL)" Then 'ok
                            DV = Temp_Bay_Points_Balance(This_POint).Topsoil_Cut_Volume
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Reinstated Topsoil (in Cut) (VOL)" Then
                            DV = Temp_Bay_Points_Balance(This_POint).Topsoil_inCUT_Volume

                            If j = LForm_Label_Styles(LSI).Entry_NO Then
                                A = j
                                If DV > 0 Then
                                    Neg_PositiveFill = True
                                Else
                                    Neg_PositiveFill = False
                                End If
                            End If

                            If j - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Next_Point = j
                                DO_Label = True
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Reinstated Topsoil (in Fill) (VOL)" Then


                            DV = Temp_Bay_Points_Balance(This_POint).Topsoil_inFILL_Volume

                            If j = LForm_Label_Styles(LSI).Entry_NO Then
                                A = j
                                If DV > 0 Then
                                    Neg_PositiveFill = True
                                Else
                                    Neg_PositiveFill = False
                                End If
                            End If

                            If j - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Next_Point = j
                                DO_Label = True
                            End If

                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Standard Cut (VOL)" Then
                            DV = Temp_Bay_Points_Balance(This_POint).Standard_Cut_Volume

                            If j = LForm_Label_Styles(LSI).Entry_NO Then
                                A = j
                                If DV > 0 Then
                                    Neg_PositiveFill = True
                                Else
                                    Neg_PositiveFill = False
                                End If
                            End If

                            If j - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Next_Point = j
                                DO_Label = True
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Standard Fill (VOL)" Then
                            DV = Temp_Bay_Points_Balance(This_POint).Standard_Fill_Volume

                            If j = LForm_Label_Styles(LSI).Entry_NO Then
                                A = j
                                If DV > 0 Then
                                    Neg_PositiveFill = True
                                Else
                                    Neg_PositiveFill = False
                                End If
                            End If
                            If j - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Next_Point = j
                                DO_Label = True
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Total Cut (VOL)" Then
                            DV = Temp_Bay_Points_Balance(This_POint).Total_CUT_Volume

                            If j = LForm_Label_Styles(LSI).Entry_NO Then
                                A = j
                                If DV < 0 Then
                                    Neg_PositiveFill = True
                                Else
                                    Neg_PositiveFill = False
                                End If
                            End If

                            If j - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Next_Point = j
                                DO_Label = True
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(j).v_Variable = "Total Fut (VOL)" Then
                            DV = Temp_Bay_Points_Balance(This_POint).Total_FILL_Volume

                            If j = LForm_Label_Styles(LSI).Entry_NO Then
                                A = j
                                If DV > 0 Then
                                    Neg_PositiveFill = True
                                Else
                                    Neg_PositiveFill = False
                                End If
                            End If

                            If j - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Next_Point = j
                                DO_Label = True
                            End If
                        End If

                        ' RFresh is not reset per entry. An entry whose Condition matches none of
                        ' these strings reuses the previous entry's decision, which is False
                        ' before any entry has set it.
                        If LForm_Label_Styles(LSI).Label_Entries(j).Condition = "Display always" Then
                            RFresh = True
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).Condition = "Display when negative" Then
                            ' The sign tests run before the absolute value and factor are applied,
                            ' so they use the raw value of DV.
                            If DV < 0 Then
                                RFresh = True
                            Else
                                RFresh = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).Condition = "Display when positive or equal to 0" Then
                            If DV >= 0 Then
                                RFresh = True
                            Else
                                RFresh = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).Condition = "Display when positive" Then
                            If DV > 0 Then
                                RFresh = True
                            Else
                                RFresh = False
                            End If
                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).Condition = "Display when cut trigger is true" Then
                            If Temp_Bay_Points_Balance(This_POint).Cut_Trigger Then
                                RFresh = True
                            Else
                                RFresh = False
                            End If

                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).Condition = "Display when cut trigger is false" Then
                            If Not Temp_Bay_Points_Balance(This_POint).Cut_Trigger Then
                                RFresh = True
                            Else
                                RFresh = False
                            End If

                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).Condition = "Display when fill trigger is true" Then
                            If Temp_Bay_Points_Balance(This_POint).Fill_Trigger Then
                                RFresh = True
                            Else
                                RFresh = False
                            End If

                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).Condition = "Display when fill trigger is false" Then
                            If Not Temp_Bay_Points_Balance(This_POint).Fill_Trigger Then
                                RFresh = True
                            Else
                                RFresh = False
                            End If

                        End If
                        If LForm_Label_Styles(LSI).Label_Entries(j).Condition = "Display when fill trigger is false and cut trigger is false" Then
                            If Not Temp_Bay_Points_Balance(This_POint).Fill_Trigger And Not Temp_Bay_Points_Balance(This_POint).Cut_Trigger Then
                                RFresh = True
                            Else
                                RFresh = False
                            End If

                        End If


                        ' Neg_PositiveCut is cleared at the start of each entry, so only the six
                        ' cut/fill difference variables lose their sign here.
                        If Neg_PositiveCut Then DV = System.Math.Abs(DV)

                        DV *= LForm_Label_Styles(LSI).Label_Entries(j).Factor
                        ' FormatNumber rounds to DP decimals, but the result is stored back into a
                        ' Double. Trailing zeros are therefore lost: 1.5 with DP 2 formats as
                        ' "1.50" but is joined into the text as 1.5.
                        DV = FormatNumber(DV, CShort(LForm_Label_Styles(LSI).Label_Entries(j).DP))

                        If LForm_Label_Styles(LSI).Label_Entries(j).Display_Label Then
                            ' With Display_Label off, only the prefix and suffix appear, which
                            ' lets an entry act as fixed text.
                            Label_String = LForm_Label_Styles(LSI).Label_Entries(j).v_Prefix & DV & LForm_Label_Styles(LSI).Label_Entries(j).v_Suffix
                        Else
                            Label_String = LForm_Label_Styles(LSI).Label_Entries(j).v_Prefix & LForm_Label_Styles(LSI).Label_Entries(j).v_Suffix
                        End If

                        ' Only entries whose condition passed create MText. All labels for a point
                        ' share the same insertion point.
                        If RFresh Then
                            Prompt_Range(0) = Temp_Bay_Points_Balance(This_POint).X
                            Prompt_Range(1) = Temp_Bay_Points_Balance(This_POint).Y
                            Label_ROtation += LForm_Label_Styles(LSI).Text_Height
                            ' Group code 1001 carries the application name "Single Point" and 1000
                            ' carries the design surface name. These are the two values the first
                            ' pass tests in RVAL(0) and RVAL(1).
                            Code_Array(0) = 1001
                            Code_Array(1) = 1000
                            prompt_value(0) = "Single Point"
                            prompt_value(1) = frm_Grade_Feature_Line.Design_Surface.Text
                            Dim diff2 As Double = Temp_Bay_Points_Balance(This_POint).Design_Elevation - Temp_Bay_Points_Balance(This_POint).Natural_Elevation
                            ' Points whose design and natural elevations differ by more than
                            ' 100000 get no label for this entry.
                            If System.Math.Abs(diff2) > 100000 Then

                            Else

                                ' The 30 is the MText width. The text comes from Label_String
                                ' built above.
                                mtext = ThisDrawing.ModelSpace.AddMText(Prompt_Range, 30, Label_String)

                                mtext.StyleName = LForm_Label_Styles(LSI).Text_Style
                                mtext.Height = LForm_Label_Styles(LSI).Text_Height

                                mtext.Layer = LForm_Label_Styles(LSI).Label_Entries(j).aLayer

                                mtext.SetXData(Code_Array, prompt_value)

                                ' Multiplying by pi/180 converts Calc_Settings.DTR from degrees to
                                ' the radians that Rotate expects. For example, 90 becomes about
                                ' 1.5708.
                                Dim diff As Double = Calc_Settings.DTR * 0.017453292519943278
                                Label_Point(0) = Temp_Bay_Points_Balance(This_POint).X
                                Label_Point(1) = Temp_Bay_Points_Balance(This_POint).Y
                                MES = diff
                                ' Rotation is about the point itself, so the label turns in place
                                ' around its insertion point.
                                mtext.Rotate(Label_Point, MES)
                                Dim TRUEC As New Autodesk.AutoCAD.Interop.Common.AcadAcCmColor
                                TRUEC.SetRGB(LForm_Label_Styles(LSI).Label_Entries(j).cR, LForm_Label_Styles(LSI).Label_Entries(j).cG, LForm_Label_Styles(LSI).Label_Entries(j).cB)
                                If LForm_Label_Styles(LSI).Colour_Layer = False Then mtext.TrueColor = TRUEC

                            End If
                        End If

                    End If


                    j += 1
                Loop Until j > 20

                ' P2 is cleared between points.
                P2 = 0

            Next
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs)
        Dim Dwg_Name As String
        Dim PathString As String

        Dim j As Integer
        ' Each array holds indexes 0 to 1000. A section count above 1001 raises an exception,
        ' which the Catch below handles by closing the file.
        Dim Bay_Labels(0 To 1000) As String
        Dim aCount As String
        Dim Feature_Lines(0 To 1000) As String
        Dim Feature_Count_2 As String
        Dim Feature_Pick_Points(0 To 1000) As String

        Dim Feature_Inserts(0 To 1000) As String
        Dim Insert_Count As String
        Dim Feature_LSI(0 To 1000) As String
        Dim LSI_Count As String
        Dim Label_Points_Switch As Boolean
        Dim Read_String As String
        Dim Input_Data As StreamReader
        Dim Num_Chars As Integer
        Dim List_Item As ListViewItem
        Try
            ' Drops the last four characters of the drawing name, such as ".dwg". For example,
            ' "Site.dwg" gives "Site", and the file read is Outputs.dat inside a "Site-SL" folder
            ' next to the drawing.
            Dwg_Name = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
            PathString = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & Dwg_Name & "-SL" & System.IO.Path.DirectorySeparatorChar & "Outputs.dat"

            Input_Data = New StreamReader(PathString)

            Read_String = Input_Data.ReadLine
            ' The first line must hold a whole number. Assigning it to an Integer converts the
            ' text, and non-numeric text throws into the Catch.
            Num_Chars = Read_String

            aCount = Num_Chars
            ' The first section has Num_Chars pairs of lines: a bay label followed by its feature
            ' line.
            Do While j <= Num_Chars - 1
                Read_String = Input_Data.ReadLine
                Bay_Labels(j) = Read_String
                Read_String = Input_Data.ReadLine
                Feature_Lines(j) = Read_String

                j = j + 1
            Loop

            'Output type of feature, no idea what these numbers mean...
            Read_String = Input_Data.ReadLine
            Num_Chars = Read_String

            Feature_Count_2 = Num_Chars

            j = 0

            ' The second section has one line per item, after its own count line.
            Do While j <= Num_Chars - 1
                Read_String = Input_Data.ReadLine
                Feature_Inserts(j) = Read_String

                j = j + 1
            Loop

            Read_String = Input_Data.ReadLine
            Num_Chars = Read_String

            Insert_Count = Num_Chars

            j = 0

            ' The third section has pairs of lines again: an LSI value followed by a pick point.
            Do While j <= Num_Chars - 1
                Read_String = Input_Data.ReadLine
                Feature_LSI(j) = Read_String
                Read_String = Input_Data.ReadLine
                Feature_Pick_Points(j) = Read_String

                j = j + 1
            Loop

            Read_String = Input_Data.ReadLine
            ' The text must convert to a Boolean, such as "True" or "False", or the conversion
            ' throws.
            Label_Points_Switch = Read_String

            Read_String = Input_Data.ReadLine
            LSI_Count = Read_String

            Read_String = Input_Data.ReadLine

            ' The line after the LSI count is the only value shown to the user.
            MsgBox(Read_String)
            Input_Data.Close()
        Catch ex As Exception
            ' Input_Data is still Nothing if opening the file failed. Any error here closes the
            ' reader without a message.
            If Input_Data IsNot Nothing Then Input_Data.Close()
        End Try
    End Sub

End Class
