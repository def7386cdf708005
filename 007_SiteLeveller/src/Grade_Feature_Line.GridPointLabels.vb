' Places text labels in model space at each point of a Civil 3D point group, and provides a helper
' that builds a drawing-wide selection set filtered by entity type. The button handler takes each
' point in the "GRID" group and samples the design surface there. For points with a positive
' design elevation it runs the shared point calculation and copies the results into the shared
' Temp_Bay_Points_Balance array. It then draws one MText for each visible entry of the chosen
' label style. The handler relies on shared state (g_oCivilApp, g_oDocument, Total_Output_Points,
' Calculated_Point, Global_Settings, Calc_Settings and the LForm_Label_Styles table), so the label
' styles and settings must be loaded before the button is pressed. SetSelection is not called by
' the labelling path and returns Nothing when the set cannot be built.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput

Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Imports Autodesk.AECC.Interop
Imports Autodesk.AECC.Interop.UiLand

Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Labels every grid point that lies on the design surface. Each point is handled in three
    ''' stages: compute its elevations and volumes, store them in the next slot of
    ''' Temp_Bay_Points_Balance, then walk the label style's entries and emit one MText per entry
    ''' whose display condition holds.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim acadApp As AcadApplication

        acadApp = ThisDrawing.Application
        ' Gets the Land COM application from the running AutoCAD; if that fails, the handler shows
        ' a message and stops before touching any document state.
        g_oCivilApp = acadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Sub
        End If

        ' Stored in the shared g_oDocument, so other code that reads it afterwards sees this
        ' drawing's Land document.
        g_oDocument = g_oCivilApp.ActiveDocument

        Dim Points As Land.AeccPoints
        Dim Surfaces As Land.AeccSurfaces
        Dim Design As Land.AeccSurface
        Dim Natural As Land.AeccSurface
        Dim CP(0 To 2) As Double
        Dim EP_ID As Integer
        Dim MultiText As AcadMText

        Dim PG As Land.AeccPointGroup
        Dim PGs As Land.AeccPointGroups

        PGs = g_oDocument.PointGroups
        ' The drawing must contain a point group named exactly "GRID"; its points are the only
        ' ones labelled.
        PG = PGs("GRID")
        Points = g_oDocument.Points
        Surfaces = g_oDocument.Surfaces
        ' Both surfaces are looked up by the names currently typed in this form's text boxes, so
        ' those boxes must hold existing surface names.
        Design = Surfaces.Item(Design_Surface.Text)
        Natural = Surfaces.Item(Natural_Surface.Text)

        Dim Found_Elev As Double

        Dim X As Double
        Dim Y As Double

        Dim Line_Text As String

        Dim PG_Content

        Dim Message As String
        Dim Points_Found As Integer

        Dim DefPoints(0 To 1) As Short
        Dim Ass(0 To 1) As Object

        Dim Negative As Boolean
        Dim Positive As Boolean
        Dim Cut_Label_Start As Short
        Dim Cut_Label_End As Short

        Dim Value As Double
        Dim Real_Value As Double
        Dim Absolute_Value As Boolean

        Dim Temp_Value1 As Double
        Dim Temp_Value2 As Double
        Dim Temp_Value3 As Double

        Dim Display_Text As Boolean

        Dim Q As Integer
        Dim t As Integer
        Dim SLA As Short

        Points_Found = 0
        ' Total_Output_Points is shared and doubles as the write index into
        ' Temp_Bay_Points_Balance, so resetting it here makes each run overwrite the array from
        ' slot 1.
        Total_Output_Points = 0
        ' PG.Points yields the point numbers in the group; each one is resolved to a point object
        ' through Points.Find below.
        PG_Content = PG.Points

        ' Scans all 123 style slots for the name held in Global_Settings.BL_Style. The last
        ' matching index wins, and if nothing matches, t keeps its default of 0, so style 0 is
        ' used.
        For Q = 0 To 122
            If Global_Settings.BL_Style = LForm_Label_Styles(Q).LS_Name Then t = Q
        Next

        For Q = 0 To UBound(PG_Content)

            Dim TPT As Land.AeccPoint

            EP_ID = PG_Content(Q)

            TPT = Points.Find(EP_ID)

            X = TPT.Easting
            Y = TPT.Northing

            ' A failed surface lookup, such as a point outside the design surface, is swallowed.
            ' Found_Elev then keeps its previous value, which is 0 because it is reset after each
            ' labelled point, so the point is skipped by the next test.
            Try
                Found_Elev = Design.FindElevationAtXY(X, Y)
            Catch ex As Exception
            End Try
            ' Only points with a design elevation above zero are labelled; a zero result from a
            ' failed lookup is treated the same as no surface.
            If Found_Elev > 0 Then
                Points_Found = Points_Found + 1
                Dim CalcPoint As POINT
                CalcPoint.X = (X)
                CalcPoint.Y = (Y)
                ' The counter is incremented before it is used, so the first labelled point goes
                ' to slot 1 and slot 0 is never written here.
                Total_Output_Points = Total_Output_Points + 1
                ' Runs the shared point calculation with the surface names, the DGS grid spacing
                ' and the elevation just found. The natural elevation, subgrade and volumes are
                ' then read from the shared Calculated_Point, so this call must come before those
                ' reads.
                Message = Forms_Definition.frm_Create_Edit_Bay.Calculate_Point(CalcPoint, Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text, Forms_Definition.frm_Grade_Feature_Line.Natural_Surface.Text, Calc_Settings.DGS_X, Calc_Settings.DGS_Y, Found_Elev, True, 0, 0)

                CalcPoint.Design_Elevation = Found_Elev
                CalcPoint.Natural_Elevation = Calculated_Point.Natural_Elevation
                ' Copies this point's results into the slot at Total_Output_Points; the label loop
                ' below reads only from this slot through NPT.
                Temp_Bay_Points_Balance(Total_Output_Points).X = CalcPoint.X
                Temp_Bay_Points_Balance(Total_Output_Points).Y = CalcPoint.Y
                Temp_Bay_Points_Balance(Total_Output_Points).Natural_Elevation = CalcPoint.Natural_Elevation
                Temp_Bay_Points_Balance(Total_Output_Points).Design_Elevation = CalcPoint.Design_Elevation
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

                Line_Text = ""

                Dim Displacement As Double

                ' Displacement restarts at zero for each point, so every point's label stack
                ' begins just below its own position.
                Displacement = 0
                SLA = 0

                Dim NPT As Integer
                NPT = Total_Output_Points
                ' A style holds up to 21 label entries (0 to 20), handled in order, and each one
                ' can produce a separate MText line.
                For SLA = 0 To 20
                    ' These per-entry values are cleared so a difference entry's absolute flag or
                    ' boundary markers do not carry over to the next entry.
                    Cut_Label_Start = -1
                    Cut_Label_End = -1
                    Absolute_Value = False
                    ' An entry with an empty variable name produces nothing at all: no text and no
                    ' extra downward offset.
                    If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "" Then

                    Else
                        ' The cut value is design minus natural. For example, design 10.2 and
                        ' natural 10.5 give -0.3, which is later shown as 0.3 because
                        ' Absolute_Value is set. The sign check on this value still happens first.
                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Cut (Design - Natural)" Then
                            Temp_Value1 = Temp_Bay_Points_Balance(NPT).Design_Elevation
                            Temp_Value2 = Temp_Bay_Points_Balance(NPT).Natural_Elevation

                            Real_Value = Temp_Value1 - Temp_Value2
                            Value = (Real_Value)

                            Absolute_Value = True

                            ' When this entry is the style's Entry_NO, its index is recorded and
                            ' Negative is set from the sign. Cut entries count a value below zero,
                            ' and fill entries count a value above zero. The entry right after
                            ' Entry_NO is recorded as Cut_Label_End.
                            If SLA = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_Start = SLA
                                If Value < 0 Then
                                    Negative = True

                                Else
                                    Negative = False

                                End If
                            End If
                            If SLA - 1 = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_End = SLA
                                Positive = True
                            End If
                        End If

                        ' Uses the same design minus natural difference as the cut entry; only the
                        ' sign rule for Negative is reversed.
                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Fill (Design - Natural)" Then
                            Temp_Value1 = Temp_Bay_Points_Balance(NPT).Design_Elevation
                            Temp_Value2 = Temp_Bay_Points_Balance(NPT).Natural_Elevation

                            Real_Value = Temp_Value1 - Temp_Value2
                            Value = (Real_Value)
                            Absolute_Value = True

                            If SLA = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_Start = SLA
                                If Value > 0 Then
                                    Negative = True
                                Else
                                    Negative = False
                                End If
                            End If
                            If SLA - 1 = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_End = SLA
                                Positive = True
                            End If
                        End If

                        ' The next four blocks repeat the same pattern against the subgrade:
                        ' design minus subgrade, then natural minus subgrade. Each pair uses the
                        ' cut and fill sign rules shown above.
                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Cut (Design - Subgrade)" Then
                            Temp_Value1 = Temp_Bay_Points_Balance(NPT).Design_Elevation
                            Temp_Value2 = Temp_Bay_Points_Balance(NPT).Subgrade_Elevation

                            Real_Value = Temp_Value1 - Temp_Value2
                            Value = (Real_Value)

                            Absolute_Value = True
                            If SLA = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_Start = SLA
                                If Value < 0 Then
                                    Negative = True
                                Else
                                    Negative = False
                                End If

                            End If
                            If SLA - 1 = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_End = SLA
                                Positive = True
                            End If
                        End If

                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Fill (Design - Subgrade)" Then
                            Temp_Value1 = Temp_Bay_Points_Balance(NPT).Design_Elevation
                            Temp_Value2 = Temp_Bay_Points_Balance(NPT).Subgrade_Elevation

                            Real_Value = Temp_Value1 - Temp_Value2
                            Value = (Real_Value)

                            Absolute_Value = True

                            If SLA = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_Start = SLA
                                If Value > 0 Then
                                    Negative = True
                                Else
                                    Negative = False
                                End If
                            End If
                            If SLA - 1 = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_End = SLA
                                Positive = True
                            End If
                        End If

                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Cut (Natural - Subgrade)" Then
                            Temp_Value1 = Temp_Bay_Points_Balance(NPT).Natural_Elevation
                            Temp_Value2 = Temp_Bay_Points_Balance(NPT).Subgrade_Elevation

                            Real_Value = Temp_Value1 - Temp_Value2
                            Value = (Real_Value)

                            Absolute_Value = True
                            If SLA = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_Start = SLA
                                If Value < 0 Then
                                    Negative = True
                                Else
                                    Negative = False
                                End If

                            End If
                            If SLA - 1 = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_End = SLA
                                Positive = True
                            End If
                        End If

                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Fill (Natural - Subgrade)" Then
                            Temp_Value1 = Temp_Bay_Points_Balance(NPT).Natural_Elevation
                            Temp_Value2 = Temp_Bay_Points_Balance(NPT).Subgrade_Elevation

                            Real_Value = Temp_Value1 - Temp_Value2
                            Value = (Real_Value)

                            Absolute_Value = True
                            If SLA = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_Start = SLA
                                If Value > 0 Then
                                    Negative = True
                                Else
                                    Negative = False
                                End If
                            End If
                            If SLA - 1 = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_End = SLA
                                Positive = True
                            End If
                        End If

                        ' These plain elevation and volume entries keep their sign, because
                        ' Absolute_Value stays False for them. If v_Variable matches none of the
                        ' names checked here, Value keeps whatever the previous entry or point
                        ' left in it.
                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Design Elevation" Then Value = Temp_Bay_Points_Balance(NPT).Design_Elevation
                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Natural Elevation" Then Value = Temp_Bay_Points_Balance(NPT).Natural_Elevation
                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Subgrade Elevation" Then Value = Temp_Bay_Points_Balance(NPT).Subgrade_Elevation
                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Total Reinstated Topsoil (VOL)" Then Value = Temp_Bay_Points_Balance(NPT).Topsoil_Reinst_Volume
                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Existing Topsoil Removed (VOL)" Then Value = Temp_Bay_Points_Balance(NPT).Topsoil_Cut_Volume

                        ' Volume entries copy a stored volume unchanged. They share the Entry_NO
                        ' marker logic, where Negative means a value above zero, except Total Cut,
                        ' which tests for below zero.
                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Reinstated Topsoil (in Cut) (VOL)" Then
                            Value = Temp_Bay_Points_Balance(NPT).Topsoil_inCUT_Volume
                            If SLA = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_Start = SLA
                                If Value > 0 Then
                                    Negative = True
                                Else
                                    Negative = False
                                End If
                            End If
                            If SLA - 1 = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_End = SLA
                                Positive = True
                            End If

                        End If

                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Reinstated Topsoil (in Fill) (VOL)" Then
                            Value = Temp_Bay_Points_Balance(NPT).Topsoil_inFILL_Volume

                            If SLA = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_Start = SLA
                                If Value > 0 Then
                                    Negative = True
                                Else
                                    Negative = False
                                End If
                            End If
                            If SLA - 1 = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_End = SLA
                                Positive = True
                            End If
                        End If

                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Standard Cut (VOL)" Then
                            Value = Temp_Bay_Points_Balance(NPT).Standard_Cut_Volume
                            If SLA = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_Start = SLA
                                If Value > 0 Then
                                    Negative = True
                                Else
                                    Negative = False
                                End If
                            End If
                            If SLA - 1 = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_End = SLA
                                Positive = True
                            End If
                        End If


                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Standard Fill (VOL)" Then
                            Value = Temp_Bay_Points_Balance(NPT).Standard_Fill_Volume
                            If SLA = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_Start = SLA
                                If Value > 0 Then
                                    Negative = True
                                Else
                                    Negative = False
                                End If
                            End If
                            If SLA - 1 = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_End = SLA
                                Positive = True
                            End If
                        End If


                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Total Cut (VOL)" Then
                            Value = Temp_Bay_Points_Balance(NPT).Total_CUT_Volume
                            If SLA = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_Start = SLA
                                If Value < 0 Then
                                    Negative = True
                                Else
                                    Negative = False
                                End If
                            End If
                            If SLA - 1 = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_End = SLA
                                Positive = True
                            End If
                        End If


                        ' The text comparison is exact, so only a style entry whose variable reads
                        ' "Total Fut (VOL)" selects Total_FILL_Volume here.
                        If LForm_Label_Styles(t).Label_Entries(SLA).v_Variable = "Total Fut (VOL)" Then
                            Value = Temp_Bay_Points_Balance(NPT).Total_FILL_Volume
                            If SLA = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_Start = SLA
                                If Value > 0 Then
                                    Negative = True
                                Else
                                    Negative = False
                                End If
                            End If
                            If SLA - 1 = LForm_Label_Styles(t).Entry_NO Then
                                Cut_Label_End = SLA
                                Positive = True
                            End If
                        End If


                        ' Conditions are tested on the signed value, before Abs is applied. A
                        ' Condition string that matches none of these checks leaves Display_Text
                        ' as the previous entry set it.
                        If LForm_Label_Styles(t).Label_Entries(SLA).Condition = "Display always" Then
                            Display_Text = True
                        End If

                        If LForm_Label_Styles(t).Label_Entries(SLA).Condition = "Display when negative" Then
                            If Value < 0 Then
                                Display_Text = True
                            Else
                                Display_Text = False
                            End If
                        End If

                        If LForm_Label_Styles(t).Label_Entries(SLA).Condition = "Display when positive or equal to 0" Then
                            If Value >= 0 Then
                                Display_Text = True
                            Else
                                Display_Text = False
                            End If
                        End If
                        If LForm_Label_Styles(t).Label_Entries(SLA).Condition = "Display when positive" Then
                            If Value > 0 Then
                                Display_Text = True
                            Else
                                Display_Text = False
                            End If
                        End If


                        ' Trigger conditions ignore Value and show the text based on the
                        ' Cut_Trigger and Fill_Trigger flags from the point calculation.
                        If LForm_Label_Styles(t).Label_Entries(SLA).Condition = "Display when cut trigger is true" Then Display_Text = Temp_Bay_Points_Balance(NPT).Cut_Trigger
                        If LForm_Label_Styles(t).Label_Entries(SLA).Condition = "Display when cut trigger is false" Then Display_Text = Not Temp_Bay_Points_Balance(NPT).Cut_Trigger
                        If LForm_Label_Styles(t).Label_Entries(SLA).Condition = "Display when fill trigger is true" Then Display_Text = Temp_Bay_Points_Balance(NPT).Fill_Trigger
                        If LForm_Label_Styles(t).Label_Entries(SLA).Condition = "Display when fill trigger is false" Then Display_Text = Not Temp_Bay_Points_Balance(NPT).Fill_Trigger
                        If LForm_Label_Styles(t).Label_Entries(SLA).Condition = "Display when fill trigger is false and cut trigger is false" Then
                            Display_Text = Not (Temp_Bay_Points_Balance(NPT).Fill_Trigger) And Not (Temp_Bay_Points_Balance(NPT).Cut_Trigger)
                        End If

                        ' The absolute value is taken only after the display decision. A cut of
                        ' -0.3 can therefore pass "Display when negative" yet print as 0.3.
                        If Absolute_Value Then Value = Abs(Value)

                        ' Factor scales the value for display. For example, a value of 0.3 with
                        ' Factor 1000 becomes 300.
                        Value = Value * LForm_Label_Styles(t).Label_Entries(SLA).Factor

                        ' FormatNumber rounds to DP decimals. Its result goes back into the
                        ' Double, so the text built below uses the Double's own string form, and
                        ' trailing zeros are not kept.
                        Value = FormatNumber(Value, CShort(LForm_Label_Styles(t).Label_Entries(SLA).DP))

                        ' With Display_Label off, only the prefix and suffix are written, which
                        ' lets an entry show fixed text under its condition.
                        If LForm_Label_Styles(t).Label_Entries(SLA).Display_Label = False Then
                            Line_Text = LForm_Label_Styles(t).Label_Entries(SLA).v_Prefix & LForm_Label_Styles(t).Label_Entries(SLA).v_Suffix
                        Else
                            Line_Text = LForm_Label_Styles(t).Label_Entries(SLA).v_Prefix & Value & LForm_Label_Styles(t).Label_Entries(SLA).v_Suffix
                        End If


                        ' Labels stack downward from the point by 1.5 text heights each. With
                        ' height 0.5, the first sits at Y-0.25, the second at Y-1.0 and the third
                        ' at Y-1.75. X_Offset and Y_Offset shift the whole stack, and hidden
                        ' entries leave no gap.
                        If Display_Text Then
                            CP(0) = Temp_Bay_Points_Balance(NPT).X + Calc_Settings.X_Offset
                            Displacement = Displacement + (LForm_Label_Styles(t).Text_Height / 2)

                            Temp_Value3 = Temp_Bay_Points_Balance(NPT).Y - Displacement
                            CP(1) = (Temp_Value3 + Calc_Settings.Y_Offset)
                            Displacement = Displacement + (LForm_Label_Styles(t).Text_Height)

                            DefPoints(0) = 1001
                            DefPoints(1) = 1000
                            Ass(0) = "Land Form"
                            Ass(1) = Design_Surface.Text

                            Dim LLength As Double
                            Dim Angle As Double

                            Dim RotPT(0 To 2) As Double

                            ' LLength is design minus natural. A difference over 100000 skips only
                            ' this entry's MText, but Displacement has already grown, so the next
                            ' visible entry still moves down.
                            LLength = Temp_Bay_Points_Balance(NPT).Design_Elevation - Temp_Bay_Points_Balance(NPT).Natural_Elevation
                            If Abs(LLength) > 100000 Then
                                Continue For
                            End If
                            ' The MText is created with a fixed width of 30 at the offset
                            ' position, and then takes the style's text style, height and the
                            ' entry's layer.
                            MultiText = ThisDrawing.ModelSpace.AddMText(CP, 30, Line_Text)
                            MultiText.StyleName = LForm_Label_Styles(t).Text_Style

                            MultiText.Height = LForm_Label_Styles(t).Text_Height
                            MultiText.Layer = LForm_Label_Styles(t).Label_Entries(SLA).aLayer
                            ' DTR is taken in degrees and converted to radians; for example, 90
                            ' becomes PI/2.
                            Angle = (Calc_Settings.DTR * (Math.PI / 180))

                            ' The rotation pivot is the grid point itself, without the X and Y
                            ' offsets, so the offset label swings around the point.
                            RotPT(0) = Temp_Bay_Points_Balance(NPT).X
                            RotPT(1) = Temp_Bay_Points_Balance(NPT).Y

                            MultiText.Rotate(RotPT, Angle)

                            Dim TColour As Autodesk.AutoCAD.Interop.Common.AcadAcCmColor
                            TColour = New Autodesk.AutoCAD.Interop.Common.AcadAcCmColor
                            ' The entry's RGB colour is applied only when the style's Colour_Layer
                            ' flag is False; otherwise the MText keeps the colour it was created
                            ' with.
                            TColour.SetRGB(LForm_Label_Styles(t).Label_Entries(SLA).cR, LForm_Label_Styles(t).Label_Entries(SLA).cG, LForm_Label_Styles(t).Label_Entries(SLA).cB)

                            If LForm_Label_Styles(t).Colour_Layer = False Then MultiText.TrueColor = TColour
                        End If
                    End If
                Next
                ' Resetting the elevation here makes the next point's positive test depend only on
                ' its own surface lookup.
                Found_Elev = 0


            End If

        Next
    End Sub

    ''' <summary>
    ''' Builds the selection set "SSetName" holding every entity in the active drawing whose type
    ''' name matches ObjectSelect, for example "MTEXT". It returns Nothing if any step fails.
    ''' </summary>
    Function SetSelection(ByVal ObjectSelect As String) As AcadSelectionSet
        '/ The function take 1 string argument to Select

        Dim acadApp As AcadApplication: acadApp = Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication

        Dim SSetObj As AcadSelectionSet: SSetObj = Nothing
        Dim GroupCode(0 To 0) As Short
        Dim DataValue(0 To 0) As Object

        '/ If Selection set exist then Delete all object
        Try
            ' Deletes any earlier set with the same name, because Add fails on a name that already
            ' exists. The error raised when no such set exists is ignored.
            acadApp.Documents.Application.ActiveDocument.SelectionSets.Item("SSetName").Delete()
        Catch ex As Exception
            '/ Error because of selectionset didn't exist. so Do nothing
        End Try

        '/ If SelectionSet didn't Exist then Add it
        Try

            ' DXF group code 0 filters by entity type, so the filter value is the type name passed
            ' in.
            GroupCode(0) = 0
            DataValue(0) = ObjectSelect
            ' If Add fails, SSetObj stays Nothing. The Clear call below then raises an error that
            ' is caught, and the function returns Nothing.
            SSetObj = acadApp.Documents.Application.ActiveDocument.SelectionSets.Add("SSetName")
        Catch ex As Exception
            '/ Error because of selectionset of didn't exist. so Do nothing
        End Try

        '/ If Selectionset didn't add any object the now add all object with same type requested
        Try
            '/ Clear Selection Set first and then add the object
            SSetObj.Clear()

            ' acSelectionSetAll selects across the whole drawing, without the user picking,
            ' limited by the group code filter.
            SSetObj.Select(AcSelect.acSelectionSetAll, , , GroupCode, DataValue)
            SetSelection = SSetObj

        Catch ex As Exception
            ' Both jumps land on the end of the function; on failure the return value is never
            ' assigned and so stays Nothing.
            GoTo [catch]
        End Try

        GoTo Finish
[catch]:

Finish:

    End Function

End Class
