' Declares the designer half of a Windows Forms dialog: its controls, handles to the Civil 3D
' application, document and database, and a set of Double and array fields held as form-level
' state. The constructor builds the controls through InitializeComponent, so until it has run
' every control field is Nothing. Dispose releases the component container before the base form
' cleans up. Option Strict Off allows late binding and implicit narrowing conversions throughout
' the class, which the COM interop types rely on.
Option Strict Off
Option Explicit On

Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand

Imports Autodesk.AutoCAD.Interop

Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are Public WithEvents, so code outside the form can read or set them, and
    ''' handlers declared with Handles clauses attach to them automatically.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents CommandButton4 As System.Windows.Forms.Button
    Public WithEvents Cut_Trigger As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Fill_Trigger As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents ED As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents DD As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Cut_Factor As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Fill_Factor As System.Windows.Forms.TextBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents GS_Y As System.Windows.Forms.TextBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents GS_X As System.Windows.Forms.TextBox
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton10 As System.Windows.Forms.Button
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Grid_Rotation As System.Windows.Forms.TextBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents Frame11 As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton11 As System.Windows.Forms.Button
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents DGSY As System.Windows.Forms.TextBox
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents DGSX As System.Windows.Forms.TextBox
    Public WithEvents Frame13 As System.Windows.Forms.GroupBox
    Public WithEvents TC As System.Windows.Forms.Label
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents RT As System.Windows.Forms.Label
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents SC As System.Windows.Forms.Label
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents SF As System.Windows.Forms.Label
    Public WithEvents Label46 As System.Windows.Forms.Label
    ''' <summary>
    ''' The tab control and its pages are Friend, so only code in the same assembly can reach them.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage

    ''' <summary>
    ''' These Civil 3D COM handles start as Nothing and stay that way until something assigns them.
    ''' </summary>
    Public g_oCivilApp As Autodesk.AECC.Interop.UiLand.AeccApplication
    Public g_oDocument As Autodesk.AECC.Interop.UiLand.AeccDocument
    Public g_oAeccDb As Autodesk.AECC.Interop.Land.AeccDatabase
    ''' <summary>
    ''' A VB array declared with bound 5000 holds 5001 elements, indexes 0 through 5000. Any index
    ''' past 5000 throws IndexOutOfRangeException.
    ''' </summary>
    Dim IsSinglePoint(5000) As Double
    ''' <summary>
    ''' These Doubles start at 0 when the form is created. They keep their values for the life of
    ''' the form instance unless they are reset.
    ''' </summary>
    Dim Total_SC_Balance As Double
    Dim Total_SF_Balance As Double
    Dim aTotal_CUT_Balance As Double
    Dim aTotal_FILL_Balance As Double
    Dim Total_TC_Balance As Double
    Dim Total_RT_Balance As Double
    Dim Cut_X As Double
    Dim Cut_Y As Double
    Dim Fill_X As Double
    Dim Fill_Y As Double
    Dim Total_Cut As Double
    Dim Total_Fill As Double
    Dim Cut_XCoord As Double
    Dim Cut_YCoord As Double
    Dim Fill_XCoord As Double
    Dim Fill_YCoord As Double
    Dim Center_X As Double
    Dim Center_Y As Double
    ''' <summary>
    ''' With bound 2, each of these arrays holds three elements, indexes 0 to 2.
    ''' </summary>
    Dim Min_Pos(2) As Double
    Dim Max_Pos(2) As Double
    Dim Highest_X As Double
    Dim Lowest_X As Double
    Dim Highest_Y As Double
    Dim Lowest_Y As Double
    ''' <summary>
    ''' Unlike the Dim fields above, these two are Public, so other code can read them. They default
    ''' to False and 0.
    ''' </summary>
    Public Volume_Center As Boolean
    Public Test_Add As Double
    Dim Haulage_Distance As Double

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True when called through Dispose() and False from the finalizer, so managed
        ' components are released only in the first case. The Nothing check covers a form whose
        ' container was never created.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whatever the value of Disposing, so the form's own resources are
        ' always released.
        MyBase.Dispose(Disposing)
    End Sub

End Class
