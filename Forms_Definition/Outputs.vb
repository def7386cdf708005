' Designer-declared half of a Windows Forms form that holds sixteen list column headers and a
' save-file dialog, plus two public fields that other code can read or set: an AutoCAD table
' reference and an integer.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Outputs
    Inherits System.Windows.Forms.Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Being Public, any code holding the form can assign this table, and nothing here sets it, so
    ''' it stays Nothing until assigned.
    ''' </summary>
    Public Current_TABLEObj As Autodesk.AutoCAD.Interop.Common.AcadTable
    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Public aProcess As Integer
    ''' <summary>
    ''' Uses the short ColumnHeader name, which resolves through imported namespaces to the same
    ''' Windows Forms type as the other headers.
    ''' </summary>
    Friend WithEvents ColumnHeader29 As ColumnHeader
End Class
