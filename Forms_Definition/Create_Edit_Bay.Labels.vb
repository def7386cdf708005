' Builds the MText labels that annotate a graded bay in the AutoCAD drawing, either for a whole
' grid of output points or for a single point. It can rebuild the point grid and delete earlier
' labels tagged with the same surface name. It then walks the entries of Temp_Bay_Points_Balance
' and, for each of the 21 entries of the chosen label style, computes a value, tests the entry's
' display condition and stacks the text below the point. Each label carries extended data (an
' application name plus the surface name) so a later run can find and delete it, while texts
' tagged "Single Point" are spared. Afterwards it may call Extra_Labels and MaxMin_Labels and
' replace the bay name text at the form's centre point. State is shared through globals such as
' LForm_Label_Styles, Temp_Bay_Points_Balance, Total_Output_Points, IsSinglePoint and the settings
' objects, so these must be filled before the call.
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

#Disable Warning IDE1006 ' Naming Styles
#Enable Warning IDE1006 ' Naming Styles

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' No path returns a value, so callers always get Nothing. LSI selects the style in
    ''' LForm_Label_Styles. Single_Point switches to labelling only the point held at index 1.
    ''' Apply_Extra_Labels suppresses grid creation, the first delete pass and the Extra_Labels
    ''' call. Delete_Existing gates every delete and rebuild step.
    ''' </summary>
    Public Function Generate_Labels(ByRef aDesign_Surface As String,
ByRef LSI As Integer,
ByRef Single_Point As Boolean, ByRef Apply_Extra_Labels As Boolean, ByVal Delete_Existing As Boolean)
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

        ' These surfaces are looked up by the names typed on frm_Grade_Feature_Line. The lookups
        ' run before the Try block, so any exception they raise leaves the function without the
        ' message box.
        Dim oSurface1 As Autodesk.AECC.Interop.Land.AeccSurface
        Dim oSurface2 As Autodesk.AECC.Interop.Land.AeccSurface

        oSurface1 = g_oDocument.Surfaces(frm_Grade_Feature_Line.Natural_Surface.Text)
        oSurface2 = g_oDocument.Surfaces(frm_Grade_Feature_Line.Design_Surface.Text)

        Dim Volume0 As Double

        Dim LabText As AcadMText
        ' oType and DXFCodes are parallel two-element arrays. Element 0 pairs the XData
        ' application-name code with its value, and element 1 pairs the ASCII-string code with the
        ' surface name. This is the same layout that the delete passes read back through oXFlag(0)
        ' and oXFlag(1).
        Dim oType() As System.Int16 = New Int16(1) {}
        Dim DXFCodes() As Object = New Object(1) {}
        Dim ii As Integer
        Dim bay_Number As Integer
        ' Holds X, Y and Z for the label insertion point. Only X and Y are assigned, so labels sit
        ' at Z = 0.
        Dim LPt(2) As Double
        Dim AngPt(2) As Double
        Dim item_value As String

        Dim Rounded_Orientation As Double

        Dim Block_Name As String

        Dim iLast As Integer
        Dim oItem As Object
        Dim ename As String

        Dim oXType As Object
        Dim oXFlag As Object

        Dim r1 As POINT
        Dim iSS2 As Object
        Dim Design_Elevation As Double

        Dim Display_Label As Boolean
        Dim Limit_Flag As Boolean

        Dim Value As Double
        Dim Writing_Value As Double

        ' These flags are declared once per call and are not reset per point or per entry, so a
        ' value set while handling one point carries into the next.
        Dim Take_on_Last_Label As Boolean = False
        Dim Take_on_Next_Label As Boolean = True

        Dim k As Integer

        Dim acEditor As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        ' Clears the markers for indexes 0 to 1000 so the 8000 test made while tagging labels sees
        ' only values set after this point. IsSinglePoint must therefore hold at least 1001
        ' elements.
        For ii = 0 To 1000

            IsSinglePoint(ii) = 0

        Next

        Dim iSS As AcadSelectionSet = Nothing
        ' The MTEXT set gathered here feeds the first delete pass. The bay-text pass later gathers
        ' a fresh set, because labels have been added and removed in between.
        iSS = frm_Grade_Feature_Line.SetSelection("MTEXT")

        Try

            ' The grid is rebuilt only in the normal full run, not for a single point or for an
            ' extra-label pass. CShort on a non-numeric Grid_Rotation entry throws, and the outer
            ' Catch reports it.
            If Not Single_Point Then
                If Not Apply_Extra_Labels Then
                    'Create grid.
                    If frm_Outputs.UsePG.CheckState = CheckState.Checked Then
                        ' With the point group option checked, the selected point group index is
                        ' passed on; otherwise the flag is False and the index is 0.
                        Create_Grid(Calc_Settings.DGS_X, Calc_Settings.DGS_Y, aDesign_Surface, CShort(Grid_Rotation.Text), True, frm_Outputs.Point_Group_List.SelectedIndex)
                    Else
                        Create_Grid(Calc_Settings.DGS_X, Calc_Settings.DGS_Y, aDesign_Surface, CShort(Grid_Rotation.Text), False, 0)
                    End If
                End If
            End If

            ' Old labels are deleted only when the caller asks for it, the run is a full one, and
            ' the Delete_Existing box on frm_Outputs is not unchecked (checked or indeterminate
            ' both pass).
            If Delete_Existing Then
                Try
                    If Not Single_Point Then
                        If Not Apply_Extra_Labels Then
                            If Not frm_Outputs.Delete_Existing.CheckState = CheckState.Unchecked Then

                                Dim iCount As Integer
                                ' I2 is a Short, so this pass covers selection sets of up to 32767
                                ' items.
                                Dim I2 As Short

                                iCount = iSS.Count

                                ' The bound iCount - 1 is fixed when the loop starts, so reducing
                                ' iCount below does not shorten it. Indexes past the shrunken end
                                ' raise errors that the inner Try blocks absorb.
                                For I2 = 0 To iCount - 1
                                    'Old fix for different lisp selecting blocks as objects.

                                    Try
                                        ' If ObjectName cannot be read, the empty Catch lets the
                                        ' loop continue, and ename keeps whatever it held before.
                                        ename = iSS.Item(I2).ObjectName
                                    Catch ex As Exception

                                    End Try

                                    If ename = "AcDbMText" Then
                                        Try
                                            LabText = iSS.Item(I2)
                                            ' The code compares element 0 with an application name
                                            ' and element 1 with the surface name, the pair
                                            ' written by SetXData when labels are created. Texts
                                            ' without XData leave oXFlag as Nothing and are
                                            ' skipped.
                                            LabText.GetXData("", oXType, oXFlag)
                                            If Not IsNothing(oXFlag) Then

                                                ' Only labels made for this design surface are
                                                ' candidates, so labels belonging to other surfaces
                                                ' in the same drawing survive.
                                                If oXFlag(1) = aDesign_Surface Then

                                                    r1.X = LabText.InsertionPoint(0)
                                                    r1.Y = LabText.InsertionPoint(1)

                                                    ' Texts tagged "Single Point" are kept, so
                                                    ' single-point labels outlast a full regeneration.
                                                    ' After a deletion, I2 is stepped back so the same
                                                    ' index is read again on the next pass.
                                                    If Not oXFlag(0) = "Single Point" Then
                                                        LabText.Delete()
                                                        iCount = iCount - 1
                                                        I2 = I2 - 1
                                                    End If

                                                End If
                                            End If
                                        Catch ex As Exception

                                        End Try


                                    End If

                                Next I2

                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If


            ' With No_Labels checked, the function stops after the grid and delete steps, and the
            ' extra, max/min and bay-text steps are skipped too.
            If frm_Grade_Feature_Line.No_Labels.Checked = True Then Exit Function

            'Setups for labels to outputs.
            If Single_Point = True Then
                ' This overwrites the shared point count, which stays 1 after the call. That count
                ' ends the While loop after one pass.
                Total_Output_Points = 1
            End If

            Dim Loop_Control As Boolean
            Dim Write_Label_Flag As Boolean
            Dim v_Value As String

            Loop_Control = True
            Write_Label_Flag = False

            Dim First_Run As Integer

            First_Run = -1

            ' First_Run starts at -1. In a full run it rises by one before each pass, so the
            ' indexes 0 to Total_Output_Points inclusive are labelled; for example, a count of 3
            ' processes points 0, 1, 2 and 3. In single-point mode it is forced to 1, which equals
            ' the count of 1, so only index 1 is labelled.
            While First_Run <> Total_Output_Points

                If Single_Point = True Then
                    First_Run = 1
                Else
                    First_Run += 1
                End If

                v_Value = ""

                ' Step_Start measures how far below the point the next label goes. It restarts at
                ' 0 for each point, and only entries that are actually displayed advance it.
                Dim Step_Start As Double = 0
                k = 0
                ' Each style is read as 21 entries (0 to 20), so Label_Entries must hold at least
                ' that many.
                For k = 0 To 20


                    Dim All_Control As Integer = -1 'This has been added because in cases where both k and k-1 equal zero unwanted labels were appearing.

                    Dim Last_Control As Integer = -1
                    Write_Label_Flag = False

                    ' An entry with an empty variable is skipped entirely: no text and no vertical
                    ' space.
                    If Not LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "" Then
                        ' The cut and fill variables share one signed difference. Cut entries set
                        ' Take_on_Next_Label when the difference is negative, and fill entries
                        ' when it is positive. This happens only when the entry is the style's
                        ' Entry_NO, and the entry right after Entry_NO sets Take_on_Last_Label.
                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Cut (Design - Natural)" Then
                            Design_Elevation = Temp_Bay_Points_Balance(First_Run).Design_Elevation
                            Dim Natural_Elevation As Double
                            Natural_Elevation = Temp_Bay_Points_Balance(First_Run).Natural_Elevation
                            Volume0 = Design_Elevation - Natural_Elevation
                            Value = Volume0

                            ' Write_Label_Flag is cleared at each entry, so only this cut or fill
                            ' entry has its value made absolute.
                            Write_Label_Flag = True

                            If k = LForm_Label_Styles(LSI).Entry_NO Then
                                All_Control = k
                                If Value < 0 Then
                                    Take_on_Next_Label = True
                                Else
                                    Take_on_Next_Label = False
                                End If
                            End If

                            If k - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Last_Control = k
                                Take_on_Last_Label = True
                            End If

                        End If


                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Fill (Design - Natural)" Then
                            Design_Elevation = Temp_Bay_Points_Balance(First_Run).Design_Elevation
                            Dim Natural_Elevation As Double
                            Natural_Elevation = Temp_Bay_Points_Balance(First_Run).Natural_Elevation
                            Volume0 = Design_Elevation - Natural_Elevation
                            Value = Volume0

                            Write_Label_Flag = True

                            If k = LForm_Label_Styles(LSI).Entry_NO Then
                                All_Control = k
                                If Value > 0 Then
                                    Take_on_Next_Label = True
                                Else
                                    Take_on_Next_Label = False
                                End If
                            End If
                            If k - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Last_Control = k
                                Take_on_Last_Label = True
                            End If
                        End If


                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Cut (Design - Subgrade)" Then
                            Design_Elevation = Temp_Bay_Points_Balance(First_Run).Design_Elevation
                            Dim Subgrade_Elevation As Double
                            Subgrade_Elevation = Temp_Bay_Points_Balance(First_Run).Subgrade_Elevation
                            Volume0 = Design_Elevation - Subgrade_Elevation
                            Value = Volume0

                            Write_Label_Flag = True

                            If k = LForm_Label_Styles(LSI).Entry_NO Then
                                All_Control = k
                                If Value < 0 Then
                                    Take_on_Next_Label = True
                                Else
                                    Take_on_Next_Label = False
                                End If
                            End If
                            If k - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Last_Control = k
                                Take_on_Last_Label = True
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Fill (Design - Subgrade)" Then
                            Design_Elevation = Temp_Bay_Points_Balance(First_Run).Design_Elevation
                            Dim Subgrade_Elevation As Double
                            Subgrade_Elevation = Temp_Bay_Points_Balance(First_Run).Subgrade_Elevation
                            Volume0 = Design_Elevation - Subgrade_Elevation
                            Value = Volume0

                            Write_Label_Flag = True

                            If k = LForm_Label_Styles(LSI).Entry_NO Then
                                All_Control = k
                                If Value > 0 Then
                                    Take_on_Next_Label = True
                                Else
                                    Take_on_Next_Label = False
                                End If
                            End If
                            If k - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Last_Control = k
                                Take_on_Last_Label = True
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Cut (Natural - Subgrade)" Then
                            Dim Natural_Elevation As Double
                            Natural_Elevation = Temp_Bay_Points_Balance(First_Run).Natural_Elevation
                            Dim Subgrade_Elevation As Double
                            Subgrade_Elevation = Temp_Bay_Points_Balance(First_Run).Subgrade_Elevation
                            Volume0 = Natural_Elevation - Subgrade_Elevation
                            Value = Volume0

                            Write_Label_Flag = True

                            If k = LForm_Label_Styles(LSI).Entry_NO Then
                                All_Control = k
                                If Value < 0 Then
                                    Take_on_Next_Label = True
                                Else
                                    Take_on_Next_Label = False
                                End If
                            End If
                            If k - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Last_Control = k
                                Take_on_Last_Label = True
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Fill (Natural - Subgrade)" Then
                            Dim Natural_Elevation As Double
                            Natural_Elevation = Temp_Bay_Points_Balance(First_Run).Natural_Elevation
                            Dim Subgrade_Elevation As Double
                            Subgrade_Elevation = Temp_Bay_Points_Balance(First_Run).Subgrade_Elevation
                            Volume0 = Natural_Elevation - Subgrade_Elevation
                            Value = Volume0

                            Write_Label_Flag = True

                            If k = LForm_Label_Styles(LSI).Entry_NO Then
                                All_Control = k
                                If Value > 0 Then
                                    Take_on_Next_Label = True
                                Else
                                    Take_on_Next_Label = False
                                End If
                            End If

                            If k - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Last_Control = k
                                Take_on_Last_Label = True
                            End If
                        End If

                        ' The elevation and topsoil removal values below keep their sign and set
                        ' no Entry_NO flags. An entry whose variable matches none of these names
                        ' keeps Value from the previous entry or point, already scaled and
                        ' rounded, and scales it again.
                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Design Elevation" Then
                            Value = Temp_Bay_Points_Balance(First_Run).Design_Elevation
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Natural Elevation" Then
                            Value = Temp_Bay_Points_Balance(First_Run).Natural_Elevation
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Subgrade Elevation" Then
                            Value = Temp_Bay_Points_Balance(First_Run).Subgrade_Elevation
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Total Reinstated Topsoil (VOL)" Then
                            Value = Temp_Bay_Points_Balance(First_Run).Topsoil_Reinst_Volume
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Existing Topsoil Removed (VOL)" Then
                            Value = Temp_Bay_Points_Balance(First_Run).Topsoil_Cut_Volume
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Reinstated Topsoil (in Cut) (VOL)" Then
                            Value = Temp_Bay_Points_Balance(First_Run).Topsoil_inCUT_Volume

                            If k = LForm_Label_Styles(LSI).Entry_NO Then
                                All_Control = k
                                If Value > 0 Then
                                    Take_on_Next_Label = True
                                Else
                                    Take_on_Next_Label = False
                                End If
                            End If

                            If k - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Last_Control = k
                                Take_on_Last_Label = True
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Reinstated Topsoil (in Fill) (VOL)" Then
                            Value = Temp_Bay_Points_Balance(First_Run).Topsoil_inFILL_Volume

                            If k = LForm_Label_Styles(LSI).Entry_NO Then
                                All_Control = k
                                If Value > 0 Then
                                    Take_on_Next_Label = True
                                Else
                                    Take_on_Next_Label = False
                                End If
                            End If

                            If k - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Last_Control = k
                                Take_on_Last_Label = True
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Standard Cut (VOL)" Then
                            Value = Temp_Bay_Points_Balance(First_Run).Standard_Cut_Volume

                            If k = LForm_Label_Styles(LSI).Entry_NO Then
                                All_Control = k
                                If Value > 0 Then
                                    Take_on_Next_Label = True
                                Else
                                    Take_on_Next_Label = False
                                End If
                            End If

                            If k - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Last_Control = k
                                Take_on_Last_Label = True
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Standard Fill (VOL)" Then
                            Value = Temp_Bay_Points_Balance(First_Run).Standard_Fill_Volume

                            If k = LForm_Label_Styles(LSI).Entry_NO Then
                                All_Control = k
                                If Value > 0 Then
                                    Take_on_Next_Label = True
                                Else
                                    Take_on_Next_Label = False
                                End If
                            End If

                            If k - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Last_Control = k
                                Take_on_Last_Label = True
                            End If
                        End If


                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Total Cut (VOL)" Then
                            Value = Temp_Bay_Points_Balance(First_Run).Total_CUT_Volume

                            If k = LForm_Label_Styles(LSI).Entry_NO Then
                                All_Control = k
                                If Value < 0 Then
                                    Take_on_Next_Label = True
                                Else
                                    Take_on_Next_Label = False
                                End If
                            End If

                            If k - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Last_Control = k
                                Take_on_Last_Label = True
                            End If
                        End If

                        ' Only a style entry whose variable is spelled exactly as below picks up
                        ' Total_FILL_Volume.
                        If LForm_Label_Styles(LSI).Label_Entries(k).v_Variable = "Total Fut (VOL)" Then
                            Value = Temp_Bay_Points_Balance(First_Run).Total_FILL_Volume

                            If k = LForm_Label_Styles(LSI).Entry_NO Then
                                All_Control = k
                                If Value > 0 Then
                                    Take_on_Next_Label = True
                                Else
                                    Take_on_Next_Label = False
                                End If
                            End If

                            If k - 1 = LForm_Label_Styles(LSI).Entry_NO Then
                                Last_Control = k
                                Take_on_Last_Label = True
                            End If
                        End If


                        ' Each condition sets Loop_Control, which decides whether the text is
                        ' drawn. A condition string matching none of these leaves Loop_Control as
                        ' the last entry set it, and it starts at True for the first entry.
                        If LForm_Label_Styles(LSI).Label_Entries(k).Condition = "Display always" Then
                            Loop_Control = True
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).Condition = "Display when negative" Then
                            If Value < 0 Then
                                Loop_Control = True
                            Else
                                Loop_Control = False
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).Condition = "Display when positive or equal to 0" Then
                            If Value >= 0 Then
                                Loop_Control = True
                            Else
                                Loop_Control = False
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).Condition = "Display when positive" Then
                            If Value > 0 Then
                                Loop_Control = True
                            Else
                                Loop_Control = False
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).Condition = "Display when cut trigger is true" Then
                            If Temp_Bay_Points_Balance(First_Run).Cut_Trigger = True Then
                                Loop_Control = True
                            Else
                                Loop_Control = False
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).Condition = "Display when cut trigger is false" Then
                            If Temp_Bay_Points_Balance(First_Run).Cut_Trigger = False Then
                                Loop_Control = True
                            Else
                                Loop_Control = False
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).Condition = "Display when fill trigger is true" Then
                            If Temp_Bay_Points_Balance(First_Run).Fill_Trigger = True Then
                                Loop_Control = True
                            Else
                                Loop_Control = False
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).Condition = "Display when fill trigger is false" Then
                            If Temp_Bay_Points_Balance(First_Run).Fill_Trigger = False Then
                                Loop_Control = True
                            Else
                                Loop_Control = False
                            End If
                        End If

                        If LForm_Label_Styles(LSI).Label_Entries(k).Condition = "Display when fill trigger is false and cut trigger is false" Then
                            If Temp_Bay_Points_Balance(First_Run).Fill_Trigger = False And Temp_Bay_Points_Balance(First_Run).Cut_Trigger = False Then
                                Loop_Control = True
                            Else
                                Loop_Control = False
                            End If
                        End If

                        ' Only the six cut and fill differences are made absolute. For example, a
                        ' cut of -0.4567 becomes 0.4567.
                        If Write_Label_Flag = True Then
                            Value = Math.Abs(Value)
                        End If

                        ' The value is scaled by the entry's Factor and then rounded to DP
                        ' decimals. FormatNumber returns a string that is converted back to
                        ' Double. For example, 0.4567 × 1000 = 456.7, and with DP 0 that gives
                        ' 457.
                        Value = Value * LForm_Label_Styles(LSI).Label_Entries(k).Factor
                        Value = FormatNumber(Value, CShort(LForm_Label_Styles(LSI).Label_Entries(k).DP))

                        ' With Display_Label off, the text is only the prefix and suffix, but the
                        ' condition still uses the computed value. CStr drops trailing zeros, so
                        ' 2.50 at DP 2 prints as 2.5.
                        If LForm_Label_Styles(LSI).Label_Entries(k).Display_Label = False Then
                            v_Value = LForm_Label_Styles(LSI).Label_Entries(k).v_Prefix + LForm_Label_Styles(LSI).Label_Entries(k).v_Suffix
                        Else
                            v_Value = LForm_Label_Styles(LSI).Label_Entries(k).v_Prefix + CStr(Value) + LForm_Label_Styles(LSI).Label_Entries(k).v_Suffix
                        End If

                        If Loop_Control = True Then

                            LPt(0) = Temp_Bay_Points_Balance(First_Run).X + Calc_Settings.X_Offset

                            ' Each displayed label moves down by half a text height, is placed,
                            ' then moves down a further full height. With height 1, successive
                            ' labels sit 0.5, 2.0 and 3.5 below the point, so they are spaced 1.5
                            ' heights apart.
                            Step_Start = Step_Start + (LForm_Label_Styles(LSI).Text_Height / 2)

                            Dim Ldr_Y As Double = Temp_Bay_Points_Balance(First_Run).Y - Step_Start
                            LPt(1) = Ldr_Y + Calc_Settings.Y_Offset
                            Step_Start = Step_Start + (LForm_Label_Styles(LSI).Text_Height)

                            ' The tag written here has the application name "Land Form" and the
                            ' surface name as its string. The first delete pass matches on that
                            ' surface name.
                            oType(0) = Autodesk.AutoCAD.DatabaseServices.DxfCode.ExtendedDataRegAppName 'AcXdataAppName
                            oType(1) = Autodesk.AutoCAD.DatabaseServices.DxfCode.ExtendedDataAsciiString 'AcXdataString
                            DXFCodes(0) = "Land Form"
                            DXFCodes(1) = aDesign_Surface

                            Design_Elevation = Temp_Bay_Points_Balance(First_Run).Design_Elevation

                            Dim Natural_Elevation As Double
                            Natural_Elevation = Temp_Bay_Points_Balance(First_Run).Natural_Elevation

                            ' Whatever the entry's variable, this recomputes design minus natural
                            ' for the current point. A label is skipped when that difference
                            ' exceeds 500000 in magnitude, but Step_Start has already advanced, so
                            ' a gap is left where the label would have gone.
                            Volume0 = Design_Elevation - Natural_Elevation

                            If Not (Math.Abs(Volume0) > 500000) Then

                                ' The text is 30 units wide, and its style, height and layer come
                                ' from the label style and the entry.
                                LabText = ThisDrawing.ModelSpace.AddMText(LPt, 30, v_Value)

                                LabText.StyleName = LForm_Label_Styles(LSI).Text_Style
                                LabText.Height = LForm_Label_Styles(LSI).Text_Height
                                LabText.Layer = LForm_Label_Styles(LSI).Label_Entries(k).aLayer

                                Try

                                    ' In single-point mode, or when the point's IsSinglePoint
                                    ' marker is 8000, the application name becomes "Single Point",
                                    ' which the first delete pass skips. If SetXData fails, the
                                    ' text remains untagged and no later run finds it.
                                    If Not Single_Point Then
                                        If IsSinglePoint(First_Run) = 8000 Then
                                            DXFCodes(0) = "Single Point"
                                            LabText.SetXData(oType, DXFCodes)
                                        Else
                                            LabText.SetXData(oType, DXFCodes)              'I think this tags a MText for deletion.
                                        End If
                                    Else
                                        DXFCodes(0) = "Single Point"
                                        LabText.SetXData(oType, DXFCodes)
                                    End If

                                Catch ex As Exception
                                End Try

                                ' Converts the setting from degrees to radians; for example, 90
                                ' gives about 1.5708.
                                Rounded_Orientation = Calc_Settings.DTR * (3.14159265358979 / 180)


                                ' Rotation is about the point itself, not the offset insertion
                                ' point. The whole column of labels therefore swings around the
                                ' point, offsets included.
                                AngPt(0) = Temp_Bay_Points_Balance(First_Run).X
                                AngPt(1) = Temp_Bay_Points_Balance(First_Run).Y


                                LabText.Rotate(AngPt, Rounded_Orientation)

                                Dim TempColour As New AcadAcCmColor
                                TempColour.SetRGB(LForm_Label_Styles(LSI).Label_Entries(k).cR, LForm_Label_Styles(LSI).Label_Entries(k).cG, LForm_Label_Styles(LSI).Label_Entries(k).cB)


                                ' The entry's RGB colour is applied only when the style does not
                                ' take colour from the layer; otherwise no colour is set on the
                                ' text.
                                If LForm_Label_Styles(LSI).Colour_Layer = False Then
                                    LabText.TrueColor = TempColour
                                End If

                            End If

                        End If

                    End If

                Next k

            End While


            ' Extra labels follow only in a full run that deletes existing labels, and only when
            ' this call is not itself the extra-label pass.
            If Global_Settings.Extra_Labels = True And Single_Point = False Then

                If Delete_Existing Then

                    If Single_Point = True Then
                        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm_Outputs)
                    End If

                    If Apply_Extra_Labels Then

                    Else
                        Extra_Labels(True)
                    End If

                End If

            End If

            ' Max/min labels are refreshed whenever the global option is on and existing labels
            ' are being deleted, whether or not the run is single-point.
            If Global_Settings.aMaxMin_Labels = True Then

                If Delete_Existing Then
                    MaxMin_Labels(True)
                End If

            End If

            'BTEXT ADD.
            If Global_Settings.aBayText = True Then

                ' The bay name text is replaced only on a deleting run. Unlike the first pass,
                ' this one matches on the form's own Design_Surface text plus "BTEXT", not on
                ' aDesign_Surface.
                If Delete_Existing Then

                    iSS = frm_Grade_Feature_Line.SetSelection("MTEXT")

                    'v2019. Now checks for obj inserts that have grid name and does not own them.
                    'Ensures objects added by other applications are not affected.
                    iLast = iSS.Count - 1
                    For ii = 0 To iLast
                        ' A For bound is read once: the set shrinks by each text deleted below.
                        If ii > iLast Then Exit For
                        Dim oItem_Object3 As Object

                        ' These reads are outside any inner Try, so an error here jumps to the
                        ' outer Catch and abandons the remaining steps.
                        oItem_Object3 = iSS.Item(ii)

                        ename = oItem_Object3.ObjectName

                        If ename = "AcDbMText" Then
                            LabText = oItem_Object3
                            LabText.GetXData("", oXType, oXFlag)
                            If Not IsNothing(oXFlag) Then

                                ' Only the bay text of this surface is removed. The index and
                                ' bound are stepped back so the item now at this index is read
                                ' next.
                                If oXFlag(1) = Design_Surface.Text + "BTEXT" Then
                                    LabText.Delete()
                                    iLast = iLast - 1
                                    ii = ii - 1
                                End If
                            End If

                        End If
                    Next ii

                    'Insert the Bay Text to the ModelSpace of the AutoCAD document
                    Dim Bay_Text_Point(2) As Double
                    ' The bay text is placed at the centre coordinates typed on
                    ' frm_Grade_Feature_Line, and CDbl throws if either box is not numeric.
                    Bay_Text_Point(0) = CDbl(frm_Grade_Feature_Line.aCenter_X.Text)
                    Bay_Text_Point(1) = CDbl(frm_Grade_Feature_Line.aCenter_Y.Text)
                    Bay_Text_Point(2) = 0


                    oType(0) = Autodesk.AutoCAD.DatabaseServices.DxfCode.ExtendedDataRegAppName 'AcXdataAppName
                    oType(1) = Autodesk.AutoCAD.DatabaseServices.DxfCode.ExtendedDataAsciiString 'AcXdataString
                    DXFCodes(0) = "Land Form"
                    ' The string value is tagged with the surface name plus "BTEXT", the same key
                    ' the deletion loop above matches, so a rerun replaces this text instead of
                    ' duplicating it.
                    DXFCodes(1) = Design_Surface.Text + "BTEXT"

                    ' The bay name text is 20 units wide, and its style, height and layer come
                    ' from Global_Settings instead of the label style.
                    LabText = ThisDrawing.ModelSpace.AddMText(Bay_Text_Point, 20, Design_Surface.Text)
                    LabText.SetXData(oType, DXFCodes)

                    LabText.StyleName = Global_Settings.BText_Style
                    LabText.Height = Global_Settings.BText_Height
                    LabText.Layer = Global_Settings.Bay_Z_Layers

                End If

            End If


        Catch ex As Exception
            ' Any error in the labelling steps ends the call with this message and stack trace.
            ' Texts already added or deleted before the error stay as they are in the drawing.
            MsgBox(ex.Message + ControlChars.NewLine + ex.StackTrace)
        End Try

    End Function

End Class
