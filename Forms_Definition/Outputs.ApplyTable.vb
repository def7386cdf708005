' Builds an AutoCAD table of bay figures from a saved table style, applies bay arrow styles to
' listed bays, and keeps the table-style editor lists in step with the stored styles. Apply_Table
' asks for an insertion point and looks up the style named in TStyle1. It then reads each bay
' listed in TableOutput into Bays(1) and writes one row per bay, copying every cell into the
' preview form's grid. Columns marked Total or Average collect raw numbers in Sub_Total and add a
' final row. Every method here searches the shared style arrays by name across indexes 0 to 122.
Imports ACDB = Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.IO

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row 0 holds the title, row 1 the headings, and each bay gets one data row from row 2 on.
    ''' When any column asks for a Total or Average, one more row is added at the bottom. For
    ''' example, 5 bays with a Total column give 8 rows: title, headings, data in rows 2 to 6, and
    ''' the total in row 7. The form is hidden for the point pick and shown again on every exit
    ''' path.
    ''' </summary>
    Public Sub Apply_Table()

        Dim X As Integer, i As Integer
        Dim U_Sub As String
        Dim NewTable As AcadTable
        Dim Template_Index As Integer, No_Cols As Integer
        Dim Col_Header As String
        ' Indexed by the 1-based column number X, so entries 1 to 41 are the ones used.
        Dim Sub_Total(50), Sub_Ave(50) As Double
        Dim iName As String
        Dim iVal As Integer
        Dim iTime As DateTime
        Dim Ptr As Integer
        ' These settings and style calls all run before any style array is read below.
        Call Set_Paths_Registry()
        Call Open_Global_Settings()
        Call Open_Settings_File()
        Call Save_Settings_File()
        Call Open_Label_Styles()
        Call Open_Table_Styles()
        Call Open_Bay_Arrow_Styles()
        Call Open_Settings_File()

        Dim ss As String, items As String, Record_Length As String
        Dim slopeValue As Double
        Dim CSV_Style As Boolean = False
        If TBOutputCSV.Checked = True Then
        End If


        Dim CUT As Double, FILL As Double, SUT As String, SuFt As String

        Dim F As String
        Dim aLine() As String
        Dim Strip As Double
        Dim BA_exists As Boolean

        Dim F_Index As Integer
        Dim TableSTYLE_Index As Integer

        Dim oPtVar As Object
        Dim Ed = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        ' Hides the form while the point is picked. The form is shown again at the end of this
        ' method, or straight away when the pick is cancelled.
        Try
            Using Ed.StartUserInteraction(frm_Outputs.Handle)
                Me.Hide()
                oPtVar = ThisDrawing.Utility.GetPoint(Type.Missing, "Pick a point to position table...")
            End Using
        Catch ex As System.Runtime.InteropServices.COMException
            ' No table is placed.
            Me.Show()
            Exit Sub
        End Try


        ' The preview form is filled on every run, even when it is not shown, so a closed form is
        ' recreated first.
        If frm_Table_Preview.IsDisposed Then
            frm_Table_Preview = New Table_Preview()
        End If
        If Preview_Table.CheckState = CheckState.Checked Then
            Autodesk.AutoCAD.ApplicationServices.Application.
                    ShowModelessDialog(frm_Table_Preview)
        End If

        ' Takes the last style whose name matches TStyle1. If no style matches, the index stays at
        ' 0.
        For i = 0 To 122
            If TStyle1.Text = LForm_Table_Styles(i).Table_Name Then TableSTYLE_Index = i
        Next

        ' Counts the columns that have a variable set. The column loops below treat entries 0 to
        ' Template_Index - 1 as those columns, so filled entries must come first in COL_Entries.
        ' CSV_Style is set if any column asks for a Total or Average row.
        For i = 0 To 40

            iName = ""

            If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(i).Variable = "" Then
            Else
                Template_Index = Template_Index + 1
            End If
            'check if output is either total or average
            If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(i).Extra_Row = "Total" Or LForm_Table_Styles(TableSTYLE_Index).COL_Entries(i).Extra_Row = "Average" Then
                CSV_Style = True

            End If

        Next

        ' The row count is the bay count plus the title and heading rows, plus one more when a
        ' totals row is needed.
        If CSV_Style Then
            NewTable = ThisDrawing.ModelSpace.AddTable(oPtVar, TableOutput.Items.Count + 3, Template_Index, 10.0, 50.0)
        Else
            NewTable = ThisDrawing.ModelSpace.AddTable(oPtVar, TableOutput.Items.Count + 2, Template_Index, 10.0, 50.0)

        End If
        'Set properties
        NewTable.RegenerateTableSuppressed = True
        NewTable.Layer = Global_Settings.Table_Layers

        NewTable.SetAlignment(AcRowType.acDataRow, AcCellAlignment.acMiddleCenter)
        ' The title goes in cell (0, 0) and the headings go in row 1.
        NewTable.SetText(0, 0, LForm_Table_Styles(TableSTYLE_Index).Table_Title)

        'Set Column Heading

        For X = 0 To Template_Index - 1
            Col_Header = LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X).COL_Heading
            NewTable.SetText(1, X, LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X).COL_Heading)
            NewTable.SetColumnWidth(X, LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X).Width)
            'Set Column Headings in preview Form
            frm_Table_Preview.DataGridView1.Columns.Add("C" & X, LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X).COL_Heading)
        Next

        ' Ptr is raised before each bay is written. The first bay therefore lands in table row Ptr
        ' - 1 = 2 and in preview grid row Ptr - 3 = 0.
        Ptr = 2
        For i = 0 To TableOutput.Items.Count - 1
            Try


                ' Progress is echoed to the command line once per bay.
                ThisDrawing.Utility.Prompt("Writing " + TableOutput.Items(i).Text + "..." + vbCrLf)

                Ptr = Ptr + 1
                frm_Grade_Feature_Line.Temp3.Text = TableOutput.Items(i).Text
                ' Loads the bay into Bays(1). Every cell below reads Bays(1). If this call fails,
                ' the error is prompted and Bays(1) is emptied, so the row shows none of the
                ' previous bay's figures.
                Call frm_Grade_Feature_Line.Read_Bay_Information(TableOutput.Items(i).Text)

                ' This call sits inside the same Try as the read, so a failure here also clears
                ' Bays(1).
                Call frm_Create_Edit_Bay.Update_Grade_Form_Data()
            Catch ex As Exception
                ThisDrawing.Utility.Prompt("Error: " & ex.Message)
                Bays(1) = Nothing
            End Try


            Dim Sheet_Index As Integer
            ' X runs from 1 so it can index Sub_Total directly; style entries are read at X - 1.
            ' U_Sub is not reset between columns, so a variable that matches none of the names
            ' below keeps the previous column's text.
            For X = 1 To Template_Index
                'if File Number
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Number" Then U_Sub = CStr(i)
                ' The bay name column takes the bay's Design_Surface.
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Bay Name" Then U_Sub = Bays(1).Design_Surface 'Surface_Name

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Maximum Elevation" Then
                    U_Sub = Bays(1).Max_Elevation
                    ' When No_Labels is checked, each masked figure becomes "-". This is not
                    ' numeric, so it is neither totalled nor formatted.
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Minimum Elevation" Then
                    U_Sub = Bays(1).Min_Elevation
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Natural Surface" Then U_Sub = Bays(1).Natural_Surface

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Total Points" Then
                    U_Sub = Bays(1).Total_Points
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Total Cut/HA (VOL)" Then
                    U_Sub = Bays(1).Total_CutHA
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Standard Total Cut/HA (VOL)" Then
                    U_Sub = Bays(1).CutHA
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Total Ha" Then U_Sub = Bays(1).Total_ACRE
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Haulage Distance" Then
                    U_Sub = Bays(1).Haulage_DIST
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Standard Cut (VOL)" Then
                    U_Sub = Bays(1).Total_SC
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Standard Fill (VOL)" Then
                    U_Sub = Bays(1).Total_SF
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Existing Topsoil Removed (VOL)" Then
                    U_Sub = Bays(1).Total_TC
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Total Reinstated Topsoil (VOL)" Then
                    ' Reinstated topsoil is the fill part plus the cut part. For example, 120 + 80
                    ' gives 200.
                    U_Sub = Bays(1).Total_TTF + Bays(1).Total_TTC
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If


                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Subgrade Cut (VOL)" Then
                    U_Sub = Bays(1).Total_NC
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Reinstated Topsoil (in Cut) (VOL)" Then
                    U_Sub = Bays(1).Total_TTC
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Reinstated Topsoil (in Fill) (VOL)" Then
                    U_Sub = Bays(1).Total_TTF
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Total Cut (VOL)" Then
                    U_Sub = Bays(1).Total_Cut
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Total Fill (VOL)" Then
                    U_Sub = Bays(1).Total_Fill
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Grade %" Then
                    U_Sub = Bays(1).aGrade
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                ' Total_ACRE holds the hectare figure, the same one shown as "Total Ha", so this
                ' multiplies by acres per hectare. For example, 10 ha gives 24.71 acres.
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Acres" Then U_Sub = Bays(1).Total_ACRE * 2.47105381
                ' The same Calc_Settings ratio is written on every row.
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Cut/Fill Ratio" Then U_Sub = Calc_Settings.CF_Ratio

                ' Marks a blank column with "????" so it is not left empty.
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = ">>Blank<<" Then U_Sub = "????"

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "100mm Topsoil" Then
                    ' Adds CUT and FILL, which hold the last values set by the Topsoil Cut and
                    ' Topsoil Fill (Area) columns. Those may come from earlier columns in this row
                    ' or from a previous bay. For example, CUT 1.2 and FILL 0.8 give 2000.
                    U_Sub = (CUT + FILL) * 1000
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Bay Width" Then U_Sub = Bays(1).Bay_Width

                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Topsoil Cut (Area)" Then


                    ' Divides a square-metre area by 10000 to get hectares. For example, 25000
                    ' gives 2.5. CUT keeps the value rounded to this column's decimal places, and
                    ' the "100mm Topsoil" column reads it.
                    U_Sub = Bays(1).Cut_Trigger_Area / 10000
                    CUT = FormatNumber(U_Sub, LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).DP)

                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If

                End If
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Topsoil Fill (Area)" Then


                    U_Sub = Bays(1).Fill_Trigger_Area / 10000
                    ' FILL is stored the same way as CUT above, rounded to the column's decimal
                    ' places.
                    FILL = FormatNumber(U_Sub, LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).DP)
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If
                ' A fixed 50 mm rate, the same depth the hours column below assumes.
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Application Rate (mm)" Then U_Sub = 50 'mm
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Flow Rate (Ml/d)" Then U_Sub = frm_FlowRate.Get_Flow_Rate(TableOutput.Items(i).Text)
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Hours (Hrs)" Then

                    ' Hours to apply 50 mm over the bay: 50 mm on 1 ha is 0.5 Ml, and 0.5 / Q days
                    ' times 24 gives 12 / Q hours, the same as 50 × ha × 0.24 / Q. For example, 10
                    ' ha at 20 Ml/d gives 50 × 10 × 0.24 / 20 = 6 hours. A zero or unset flow rate
                    ' gives no hours, shown as "-".
                    Dim Flow_Rate As String = frm_FlowRate.Get_Flow_Rate(Bays(1).Design_Surface)
                    If Val(Flow_Rate) = 0 Then
                        U_Sub = "-"
                    Else
                        U_Sub = 50.0 * Bays(1).Total_ACRE * 0.24 / Flow_Rate

                        Dim myTwoPlaces As Decimal = 13.14769085D
                        myTwoPlaces = U_Sub
                        Dim myTimeSpan As System.TimeSpan = System.TimeSpan.FromHours(myTwoPlaces)
                    End If

                End If
                ' A positive Import_Export is shown as import. Zero or negative shows "0".
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Import" Then
                    If Bays(1).Import_Export > 0 Then
                        U_Sub = Bays(1).Import_Export
                    Else
                        U_Sub = "0"
                    End If
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If
                ' A negative Import_Export is shown as a positive export. For example, -120 gives
                ' Export 120 and Import 0.
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Export" Then
                    If Bays(1).Import_Export < 0 Then
                        U_Sub = -Bays(1).Import_Export
                    Else
                        U_Sub = "0"
                    End If
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If
                ' Turns a percent grade into a 1:n slope with the sign flipped, rounded to a whole
                ' number with halves going away from zero. For example, aGrade -0.5 gives 1 / 0.5
                ' * 100 = 200, and 133.5 rounds to 134. A zero grade shows 0.
                If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Slope 1:" Then
                    If Bays(1).aGrade = 0 Then
                        U_Sub = 0
                    Else
                        slopeValue = CStr(1 / -Bays(1).aGrade * 100)
                        slopeValue = Math.Round(slopeValue, 0, MidpointRounding.AwayFromZero)
                        U_Sub = slopeValue
                    End If
                    If frm_Grade_Feature_Line.No_Labels.Checked = True Then
                        U_Sub = "-"
                    End If
                End If


                ' Sums the raw value before it is formatted or given a prefix or suffix. Text
                ' values such as "-" or "????" are skipped. For example, 10.4 and 20.6 make a
                ' total of 31.
                If IsNumeric(U_Sub) Then

                    If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Extra_Row = "Total" Or LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Extra_Row = "Average" Then
                        Sub_Total(X) = Sub_Total(X) + U_Sub
                    End If

                End If


                ' An empty value is written as "zzz", which then skips number formatting.
                If U_Sub = "" Then U_Sub = "zzz"

                If IsNumeric(U_Sub) Then

                    ' Rounds to the column's decimal places and adds digit grouping. For example,
                    ' 1234.567 with DP 2 gives 1,234.57 under a comma-grouping locale.
                    U_Sub = FormatNumber(U_Sub, LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).DP)
                Else

                End If
                'add prefix and suffix if required, if not no label is to be written
                If frm_Grade_Feature_Line.No_Labels.Checked = False Or LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Total Ha" Or LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Variable = "Acres" Then

                    U_Sub = LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Prefix + U_Sub + LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Suffix
                    iName = LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Prefix + iName + U_Sub + "," + LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Suffix
                End If

                ' A grid row is added before each write so that row Ptr - 3 exists.
                frm_Table_Preview.DataGridView1.Rows.Add()

                NewTable.SetText(Ptr - 1, X - 1, U_Sub)
                frm_Table_Preview.DataGridView1.Item(X - 1, Ptr - 3).Value = U_Sub
            Next


        Next
        ' Writes each Total or Average into the last table row, Items.Count + 2. That row exists
        ' only when CSV_Style made the table one row longer. The totals row gets a space and the
        ' suffix but no prefix.
        For X = 1 To Template_Index
            If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Extra_Row = "Total" Then
                U_Sub = FormatNumber(Sub_Total(X), LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).DP) + " " + LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Suffix
                NewTable.SetText(TableOutput.Items.Count + 2, X - 1, U_Sub)


                frm_Table_Preview.DataGridView1.Rows.Add()
                frm_Table_Preview.DataGridView1.Item(X - 1, Ptr - 2).Value = U_Sub

            End If
            If LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Extra_Row = "Average" Then
                ' The average is the raw sum over all listed bays. For example, 30 over 3 bays
                ' gives 10. A bay that is masked or non-numeric adds nothing but still counts in
                ' the divisor.
                U_Sub = FormatNumber(Sub_Total(X) / TableOutput.Items.Count, LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).DP) + " " + LForm_Table_Styles(TableSTYLE_Index).COL_Entries(X - 1).Suffix
                NewTable.SetText(TableOutput.Items.Count + 2, X - 1, U_Sub)


                frm_Table_Preview.DataGridView1.Rows.Add()
                frm_Table_Preview.DataGridView1.Item(X - 1, Ptr - 2).Value = U_Sub
            End If

        Next

        ' Regeneration is switched back on and the block is rebuilt once, now that every cell is
        ' set.
        NewTable.RegenerateTableSuppressed = False
        NewTable.RecomputeTableBlock(True)

        ' The AutoCAD table style is applied only after the cells are filled, and the data-row
        ' alignment is set again afterwards.
        NewTable.StyleName = LForm_Table_Styles(TableSTYLE_Index).ACAD_Style

        NewTable.SetAlignment(AcRowType.acDataRow, AcCellAlignment.acMiddleCenter)

        NewTable.Update()

        ' Keeps the new table so that other code can reach it after this method ends.
        Current_TABLEObj = NewTable
        Me.Show()

    End Sub

    ''' <summary>
    ''' Removes only the first selected column from Cols_List. Exiting straight away also means the
    ''' loop never runs past the shortened list. Any error during removal is ignored.
    ''' </summary>
    Private Sub CommandButton24_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandButton24.Click
        Dim I As Integer
        Dim sitem As ListViewItem

        Try

            For I = 0 To Cols_List.Items.Count - 1
                sitem = Cols_List.Items(I)
                If sitem.Selected = True Then
                    sitem.Remove()
                    Exit Sub
                End If

            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' For each bay in BA_List, finds the arrow style named in sub-item 1 and checks that its block
    ''' appears in Block_List. If it does, the arrows are generated; if not, the user is told.
    ''' Counter counts only the arrows applied, so the caption can show "3 of 5" even when some were
    ''' skipped.
    ''' </summary>
    Public Sub Apply_Bay_Arrows()
        Dim RecordName As String, RecordLength As String
        Dim i As Integer, x As Integer

        Dim extArray_Low(0 To 2) As Double
        Dim extArray_High(0 To 2) As Double
        Dim Selected_Bay_Arrow As Integer
        Dim aRotation As Double
        Dim U_Sub As Object
        Dim acadBlock As AcadBlockReference
        Dim aValue As Double, attValue As Double
        Dim NewAttribute As AcadAttribute
        Dim NewLine As AcadLine
        Dim BA_exists As Boolean
        Dim Counter As Integer = 1
        Set_Paths_Registry()
        BA_exists = False
        For i = 0 To BA_List.Items.Count - 1
            BA_exists = False
            ' Takes the last matching style. If none matches, Selected_Bay_Arrow keeps the index
            ' from the previous bay, or 0 for the first.
            For x = 0 To 122
                If BA_List.Items(i).SubItems.Item(1).Text = LForm_Bay_Arrow_Styles(x).Bay_Arrow_Name Then
                    Selected_Bay_Arrow = x
                End If
            Next
            ' Compares each Block_List item with the style's block name. A single match is enough
            ' to allow generation.
            For x = 0 To Block_List.Items.Count - 1
                If Block_List.Items(x) = LForm_Bay_Arrow_Styles(Selected_Bay_Arrow).aBlock Then BA_exists = True
            Next
            If BA_exists = True Then
                U_Sub = Nothing
                Me.Text = "Applying Bay Arrow " & Counter & " of " & BA_List.Items.Count

                ThisDrawing.Utility.Prompt("Applying Bay Arrow " & Counter & " of " & BA_List.Items.Count & vbCrLf)
                Counter = Counter + 1
                ' Generates the arrows for the bay named by the item text, using the chosen style
                ' index.
                Call Generate_Bay_Arrows(BA_List.Items(i).Text, Selected_Bay_Arrow, True, True)


            Else
                MsgBox("Block: " & LForm_Bay_Arrow_Styles(Selected_Bay_Arrow).aBlock & " not found. Please update Bay Arrow Style to correct Block.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Site Leveller")
            End If

        Next
        ' Puts back the caption that was overwritten with progress text during the loop.
        Me.Text = "Outputs"


    End Sub

    ''' <summary>
    ''' Renames only the first style whose name matches Table_List. Validated turns off after that
    ''' match, so styles with the same name later in the array keep their names. The styles are then
    ''' saved and the form lists are reloaded.
    ''' </summary>
    Private Sub CommandButton28_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CommandButton28.Click
        Dim x As Integer
        Dim Validated As Boolean = True
        Dim Temp_String As String
        Temp_String = InputBox("Enter new name for style.")
        For x = 0 To 122
            If Table_List.Text = LForm_Table_Styles(x).Table_Name And Validated Then
                Table_List.Text = ""
                LForm_Table_Styles(x).Table_Name = Temp_String
                Validated = False
            End If

        Next
        Save_Table_Styles()
        Dim D As String = Load_Output_Form()


    End Sub

    ''' <summary>
    ''' Rebuilds Cols_List from the chosen style, one row per column with a variable set. Sub-items
    ''' follow this order: heading, width, suffix, decimal places, extra row, prefix. If several
    ''' styles share the name, all of their columns are listed and the last one sets ACAD_Styles and
    ''' Table_Title.
    ''' </summary>
    Private Sub Table_List_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Table_List.SelectedIndexChanged
        Dim x As Integer, Y As Integer = 0
        Cols_List.Items.Clear()
        For X = 0 To 122
            If Table_List.Text = LForm_Table_Styles(X).Table_Name Then
                ACAD_Styles.Text = LForm_Table_Styles(X).ACAD_Style
                Table_Title.Text = LForm_Table_Styles(X).Table_Title

                For y = 0 To 40
                    If LForm_Table_Styles(X).COL_Entries(y).Variable = "" Then
                    Else

                        With Cols_List.Items.Add(LForm_Table_Styles(X).COL_Entries(y).Variable)
                            .SubItems.Add(LForm_Table_Styles(X).COL_Entries(y).COL_Heading)
                            .SubItems.Add(LForm_Table_Styles(X).COL_Entries(y).Width)
                            .SubItems.Add(LForm_Table_Styles(X).COL_Entries(y).Suffix)
                            .SubItems.Add(LForm_Table_Styles(X).COL_Entries(y).DP)
                            .SubItems.Add(LForm_Table_Styles(X).COL_Entries(y).Extra_Row)
                            .SubItems.Add(LForm_Table_Styles(X).COL_Entries(y).Prefix)
                        End With
                    End If
                Next

            End If
        Next
    End Sub


    Private Sub Object_List_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Object_List.SelectedIndexChanged


    End Sub
End Class
