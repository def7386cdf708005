' Builds a quantities table in the AutoCAD drawing from a list of bay names, and also maintains
' that list and a label list. The add and remove handlers keep the bay list without exact
' duplicates. The table handler hides the form and asks for an insertion point. It then finds the
' chosen table style and counts its filled columns. For each listed bay it reruns the grading and
' volume calculation and writes the values left in Bays(1) into that bay's row. Columns marked
' Total or Average collect sums for one extra final row, and the form is shown modelessly again
' when the handler finishes or when no point is picked.
Option Strict Off
Option Explicit On

Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Partial Public Class Outputs
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region

    '\------------------------------------------------------------------------------
    '\-           COMMAND BUTTONS
    '\------------------------------------------------------------------------------

    '\----Insert Variable into Table -----------------
    Private Sub CommandButton32_Click()

        Dim List_Control As Object
        Dim Entry_Control As Object

        ' Add starts True and is cleared when any existing item's text equals the entry text, so a
        ' matching entry is never appended a second time.
        Dim Add As Boolean = True
        Dim i As Short
        For i = 1 To List_Control.ListItems.Count
            If Entry_Control.Text = List_Control.ListItems.Item(i).Text Then
                Add = False
            End If
        Next

        If Add = True Then
            ' The index Count + 1 places the new item at the end of the 1-based ListItems
            ' collection.
            List_Control.ListItems.Add(List_Control.ListItems.Count + 1, , Entry_Control.Text)
        End If

    End Sub
    Private Sub CommandButton33_Click()

        Dim List_Control As Object

' Errors are ignored from here. With no selection, or after removing the first item (so the new
' index would be 0), the failing steps are skipped silently.
On Error Resume Next
        Dim i As Integer
        i = List_Control.SelectedItem.Index
        List_Control.ListItems.Remove(i)
        List_Control.SelectedItem.Index = i - 1

    End Sub
    Private Sub CommandButton34_Click()

        Dim Adhoc_Table_Tmp(50) As Double
        Dim Adhoc_Table(50) As Double
        Dim Result As String
        Dim Has_Extra_Row As Boolean
        Dim Table_Data As String
        Dim ADHOCDATA As String
        Dim jj As Short

        Call Open_Global_Settings()
        Call Open_Settings_File()
        Call Save_Settings_File()

        Has_Extra_Row = False
' Err is cleared just before GetPoint, so the check that follows reflects only the point pick, for
' example the user cancelling with Esc.
On Error Resume Next
        Dim Forms_Defn_Val
        If Forms_Defn_Val.Value = True Then
        End If
        Err.Clear()
        ' The form is hidden so the user can pick in the drawing, and it is shown again modelessly
        ' on both exit paths.
        Me.Hide()
        Dim pt As Object
        pt = ThisDrawing.Utility.GetPoint(, "Pick a point to position table...")

        If Err.Number <> 0 Then
            Err.Clear()
            MsgBox("No Point Selected.", , "Site_Leveller")
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(Me)
            Exit Sub
        End If

        Dim Style_No As Short
        Dim List_Control As Object
        Dim Style_Index As Object
        ' All 123 style slots are scanned and no early exit is taken, so the last slot whose
        ' Table_Name matches the list text is the one used.
        For Style_No = 0 To 122
            If List_Control.Text = LForm_Table_Styles(Style_No).Table_Name Then
                Style_Index = Style_No
            End If
        Next
        Dim Num_COLS As Short
        Dim ii As Short
        Dim Total As String = ""
        ' NUM_COLS counts entries among slots 0 to 40 whose Variable is non-empty. Columns 0 to
        ' NUM_COLS-1 are then filled, so the used entries are expected to be contiguous from slot
        ' 0.
        For ii = 0 To 40
            Table_Data = ""
            If LForm_Table_Styles(Style_Index).COL_Entries(ii).Variable = "" Then
            Else
                NUM_COLS = NUM_COLS + 1
            End If

            If LForm_Table_Styles(Style_Index).COL_Entries(ii).Extra_Row = "Total" Or LForm_Table_Styles(Style_Index).COL_Entries(ii).Extra_Row = "Average" Then
                Has_Extra_Row = True
            End If
        Next

        Dim j As Short
        Dim oTable As Autodesk.AutoCAD.Interop.Common.AcadTable
        ' Rows are the title (row 0), headings (row 1), one row per bay, and one more when any
        ' column totals or averages. For example, 4 bays with a Total column give 7 rows: data in
        ' rows 2 to 5 and the total in row 6.
        If Has_Extra_Row = True Then
            oTable = ThisDrawing.ModelSpace.AddTable(pt, List_Control.ListItems.Count + 3, NUM_COLS, 10, 50)
        Else
            oTable = ThisDrawing.ModelSpace.AddTable(pt, List_Control.ListItems.Count + 2, NUM_COLS, 10, 50)
        End If
        oTable.Layer = Global_Settings.Table_Layers
        oTable.SetAlignment(1, Common.AcCellAlignment.acMiddleLeft)
        oTable.SetText(0, 0, LForm_Table_Styles(Style_Index).Table_Title)
        For j = 0 To NUM_COLS - 1
            Result = LForm_Table_Styles(Style_Index).COL_Entries(j).COL_Heading
            oTable.SetText(1, j, LForm_Table_Styles(Style_Index).COL_Entries(j).COL_Heading)
            oTable.SetColumnWidth(j, LForm_Table_Styles(Style_Index).COL_Entries(j).Width)
        Next j

        Dim I As Short = 1
        For j = 1 To List_Control.ListItems.Count
            I = I + 1
            ' The bay name goes into Temp3 and the grading and volume routines run for that bay.
            ' The cell values are then read from Bays(1), so each row shows the calculation just
            ' run.
            Frm_Grade_Feature_Line.Temp3.Text = List_Control.ListItems.Item(j).Text
            Result = Open_Settings_File()
            Result = Save_Settings_File()
            Result = Open_Settings_File()
            Result = Frm_Grade_Feature_Line.ACT_Grade_FL_Form()
            Result = Open_Settings_File()
            Result = Save_Settings_File()
            Result = Open_Settings_File()
            Result = Frm_Grade_Feature_Line.Calculate_Volumes(List_Control.ListItems.Item(j).Text, Frm_Grade_Feature_Line.Natural_Surface.Text)

            ' jj is 1-based. Column entries and table columns use jj - 1, while the running sums
            ' in Adhoc_Table_Tmp use jj.
            For jj = 1 To NUM_COLS

                ' Total is never changed and stays empty, so a Variable matching no case below
                ' leaves the cell empty and it becomes "zzz".
                ADHOCDATA = CStr(Total)
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Number" Then
                    ADHOCDATA = CStr(j)
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Bay Name" Then
                    ADHOCDATA = List_Control.ListItems.Item(j).Text
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Maximum Elevation" Then
                    ADHOCDATA = Bays(1).Max_Elevation
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Minimum Elevation" Then
                    ADHOCDATA = Bays(1).Min_Elevation
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Natural Surface" Then
                    ADHOCDATA = Bays(1).Natural_Surface
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Total Points" Then
                    ADHOCDATA = Bays(1).Total_Points
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Total Cut/HA (VOL)" Then
                    ADHOCDATA = Bays(1).Total_CutHA
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Standard Total Cut/HA (VOL)" Then
                    ADHOCDATA = Bays(1).CutHA
                End If

                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Total Ha" Then
                    ADHOCDATA = Bays(1).Total_ACRE
                End If

                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Haulage Distance" Then
                    ADHOCDATA = Bays(1).Haulage_DIST
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Standard Cut (VOL)" Then
                    ADHOCDATA = Bays(1).Total_SC
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Standard Fill (VOL)" Then
                    ADHOCDATA = Bays(1).Total_SF
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Existing Topsoil Removed (VOL)" Then
                    ADHOCDATA = Bays(1).Total_TC
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Total Reinstated Topsoil (VOL)" Then
                    ADHOCDATA = Bays(1).Total_RT
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Subgrade Cut (VOL)" Then
                    ADHOCDATA = Bays(1).Total_NC
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Reinstated Topsoil (in Cut) (VOL)" Then
                    ADHOCDATA = Bays(1).Total_TTC
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Reinstated Topsoil (in Fill) (VOL)" Then
                    ADHOCDATA = Bays(1).Total_TTF
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Total Cut (VOL)" Then
                    ADHOCDATA = Bays(1).Total_Cut
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Total Fill (VOL)" Then
                    ADHOCDATA = Bays(1).Total_Fill
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Grade %" Then
                    ' The stored grade is shown with its sign flipped.
                    ADHOCDATA = -Bays(1).aGrade
                End If
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Import Export" Then
                    ' A positive balance is labelled Export. Zero or a negative value is shown as
                    ' its absolute value labelled Import, so -250 becomes "250   (Import)".
                    If Bays(1).Import_Export > 0 Then
                        ADHOCDATA = CStr(Bays(1).Import_Export) & "   (Export)"
                    Else
                        ADHOCDATA = CStr(System.Math.Abs(Bays(1).Import_Export)) & "   (Import)"
                    End If
                End If
                ' The slope ratio is -100 / aGrade, so aGrade -2 gives 50. A zero grade is written
                ' as 0 rather than dividing by zero.
                If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Variable = "Slope 1:" Then
                    If Bays(1).aGrade = 0 Then
                        ADHOCDATA = CStr(0)
                    Else
                        ADHOCDATA = CStr(-1 / Bays(1).aGrade * 100)
                    End If
                End If

                ' Sums are taken from the raw value before rounding and suffixes, and only in
                ' Total or Average columns.
                If IsNumeric(ADHOCDATA) Then
                    If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Extra_Row = "Total" Or LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Extra_Row = "Average" Then
                        Adhoc_Table_Tmp(jj) = Adhoc_Table_Tmp(jj) + CDbl(ADHOCDATA)
                    End If
                End If

                ' The placeholder is non-numeric, so it skips number formatting and appears in the
                ' cell as is.
                If ADHOCDATA = "" Then
                    ADHOCDATA = "zzz"
                End If

                If IsNumeric(ADHOCDATA) Then
                    ' Rounds to DP decimal places, so 1234.567 with DP 2 gives 1234.57, with digit
                    ' grouping following regional settings.
                    ADHOCDATA = FormatNumber(ADHOCDATA, CInt(LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).DP))
                Else
                End If

                ADHOCDATA = ADHOCDATA & " " & LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Suffix
                ' Each row is also built as comma-separated text with a trailing comma and written
                ' to file number 4. That file must already be open here, and it is closed after
                ' the table is finished.
                Table_Data = Table_Data & ADHOCDATA & ","

                oTable.SetText(I, jj - 1, ADHOCDATA)
            Next
            WriteLine(4, Table_Data)
        Next
        ' The extra row is index Count + 2, the last row allocated when an extra row exists.
        ' Average divides the sum by the number of bays, including bays that added nothing, so
        ' sums of 30 over 3 bays give 10.
        For jj = 1 To NUM_COLS

            If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Extra_Row = "Total" Then
                ADHOCDATA = FormatNumber(Adhoc_Table_Tmp(jj), CInt(LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).DP)) & " " & LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Suffix
                oTable.SetText(List_Control.ListItems.Count + 2, jj - 1, ADHOCDATA)
            End If

            If LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Extra_Row = "Average" Then
                ADHOCDATA = FormatNumber(Adhoc_Table_Tmp(jj) / List_Control.ListItems.Count, CInt(LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).DP)) & " " & LForm_Table_Styles(Style_Index).COL_Entries(jj - 1).Suffix
                oTable.SetText(List_Control.ListItems.Count + 2, jj - 1, ADHOCDATA)
            End If

        Next
        ' The table style and centred data alignment are applied after all text is set, then
        ' Update and a viewport regen show the finished table.
        oTable.StyleName = LForm_Table_Styles(Style_Index).ACAD_Style
        oTable.SetAlignment(1, Common.AcCellAlignment.acMiddleCenter)
        oTable.Update()

        ThisDrawing.Regen(AcRegenType.acActiveViewport)

        FileClose(4)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(Me)
    End Sub

    Private Sub CommandButton41_Click()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Clears the label list and adds one row per bay, with the currently selected label style as
    ''' its second column, so repeated calls replace the rows rather than add to them.
    ''' </summary>
    Public Sub Add_All_Bay_For_Labels()

        Label_Output.Items.Clear()
        Dim i As Short
        Dim Label_Item As System.Windows.Forms.ListViewItem
        For i = 0 To Bay_List.Items.Count - 1
            Label_Item = Label_Output.Items.Add(Bay_List.Items(i).ToString())
            Label_Item.SubItems.Add(Label_Style_List.Text)
        Next

    End Sub

    Private Sub CommandButton35_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton35.Click

        Add_All_Bay_For_Labels()

    End Sub

End Class
