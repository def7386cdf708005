' Declares the controls of a Windows Forms window (four list views with column headers, three
' radio buttons, three check boxes, a button, a list box, a save dialog and a progress bar)
' alongside a public AutoCAD table reference and a public integer; the Imports supplies the
' AutoCAD COM interop types that the table field needs.
Imports Autodesk.AutoCAD.Interop.Common

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declared Public rather than Friend like the other controls, so code outside the assembly can
    ''' reach it.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets handler methods attach through Handles clauses, and assigning a different
    ''' control to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Cols_List As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Extra_Average As System.Windows.Forms.RadioButton
    Friend WithEvents Extra_Total As System.Windows.Forms.RadioButton
    Friend WithEvents Extra_None As System.Windows.Forms.RadioButton
    Friend WithEvents BA_List As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Attribute_List As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents BR_List As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents aCSV As System.Windows.Forms.CheckBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Preview_Table As System.Windows.Forms.CheckBox
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Bay_SelectedList As System.Windows.Forms.ListBox
    Friend WithEvents numsort As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ColumnHeader29 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Public and typed with the interop AcadTable, so code outside the form can set or read it; it
    ''' holds Nothing until assigned.
    ''' </summary>
    Public Current_TABLEObj As AcadTable
    ''' <summary>
    ''' Public Integer that stays zero until something assigns it.
    ''' </summary>
    Public aProcess As Integer

End Class
