' Declares a Windows Forms dialog class. The designer constructor builds its controls, and Dispose
' releases the designer's component container before the base form cleans up. The class also holds
' Civil 3D interop references and Double-valued totals, coordinates and extents at form scope, so
' other members of this partial class can share them between calls.
Imports System.Math
Imports Autodesk.AECC.Interop
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' InitializeComponent must run after base construction; until it does, every control field
        ' is still Nothing.
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; the finalizer path passes
        ' False and skips them.
        If Disposing Then
            ' The container stays Nothing when the designer adds no components that need disposal.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs whether or not Disposing is True, so the base form always releases its own
        ' resources.
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents CommandButton4 As System.Windows.Forms.Button
    Public WithEvents Cut_Trigger As System.Windows.Forms.TextBox
    Private WithEvents TabControl1 As System.Windows.Forms.TabControl
    Private WithEvents TabPage1 As System.Windows.Forms.TabPage
    Private WithEvents TabPage2 As System.Windows.Forms.TabPage
    Private WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents CF_Ratio As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents CF_Buffer As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Button8 As System.Windows.Forms.Button
    Public WithEvents Label_Y As System.Windows.Forms.TextBox
    Public WithEvents Label_X As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' These interop references start as Nothing, and being Public they can be assigned from
    ''' outside the form.
    ''' </summary>
    Public g_oCivilApp As AeccApplication
    Public g_oDocument As AeccDocument
    Public g_oAeccDb As AeccDatabase
    ''' <summary>
    ''' A VB upper bound of 50000 gives 50001 zeroed elements, indices 0 through 50000.
    ''' </summary>
    Dim IsSinglePoint(50000) As Double
    Dim Total_SC_Balance As Double
    Dim Total_SF_Balance As Double
    Dim aTotal_CUT_Balance As Double
    Dim aTotal_FILL_Balance As Double
    Dim Total_TC_Balance As Double
    Dim Total_RT_Balance As Double
    Dim Cut_X As Double, Cut_Y As Double
    Dim Fill_X As Double, Fill_Y As Double
    Dim Total_Cut As Double, Total_Fill As Double
    Dim Cut_XCoord As Double, Cut_YCoord As Double
    Dim Fill_XCoord As Double, Fill_YCoord As Double
    Dim Center_X As Double, Center_Y As Double
    ''' <summary>
    ''' Bound 2 gives three elements, indices 0 to 2, as for Max_Pos.
    ''' </summary>
    Dim Min_Pos(2) As Double
    Dim Max_Pos(2) As Double
    Dim Highest_X As Double
    Dim Lowest_X As Double
    Dim Highest_Y As Double
    Dim Lowest_Y As Double

    ''' <summary>
    ''' Defaults are False and 0 until set.
    ''' </summary>
    Public Volume_Center As Boolean
    Public Test_Add As Double
    Dim Haulage_Distance As Double
End Class
