' Declares the designer-managed half of a Windows Forms dialog: the controls it hosts, public
' references to the Civil 3D COM application, document and database, and private numeric fields.
' The constructor builds the control tree through InitializeComponent before any WithEvents field
' is used. Dispose releases the component container and then always hands off to the base form.
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' ToolTip1 is Public and not declared WithEvents, so Handles clauses cannot bind to its
    ''' events.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' For a WithEvents field, assigning a new control detaches Handles-bound handlers from the old
    ''' one and attaches them to the new one. The Public fields can be reached outside the assembly,
    ''' while the Friend ones can only be reached within it.
    ''' </summary>
    Public WithEvents CommandButton4 As System.Windows.Forms.Button
    ''' <summary>
    ''' Cut_Trigger is a TextBox, so it holds text, and any numeric use must parse it first.
    ''' </summary>
    Public WithEvents Cut_Trigger As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
    Friend WithEvents CommandButton10 As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Frame11 As System.Windows.Forms.GroupBox
    Friend WithEvents CommandButton11 As System.Windows.Forms.Button
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Frame13 As System.Windows.Forms.GroupBox
    Friend WithEvents TC As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents RT As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents SC As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents SF As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents NV As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents NSV As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Frame14 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents Frame16 As System.Windows.Forms.GroupBox
    Friend WithEvents CommandButton13 As System.Windows.Forms.Button
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents Frame17 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents Frame18 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents Frame19 As System.Windows.Forms.GroupBox
    Friend WithEvents CommandButton14 As System.Windows.Forms.Button
    Friend WithEvents CommandButton15 As System.Windows.Forms.Button
    Friend WithEvents Frame20 As System.Windows.Forms.GroupBox
    Friend WithEvents CommandButton16 As System.Windows.Forms.Button
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Frame21 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage

    ''' <summary>
    ''' Nothing in the constructor assigns these three COM references, so they stay Nothing until
    ''' set, and code that reads them must run after that.
    ''' </summary>
    Public g_oCivilApp As Autodesk.AECC.Interop.UiLand.AeccApplication
    Public g_oDocument As Autodesk.AECC.Interop.UiLand.AeccDocument
    ''' <summary>
    ''' The database type comes from the Land interop namespace, while the application and document
    ''' come from UiLand, so both Imports are needed.
    ''' </summary>
    Public g_oAeccDb As Autodesk.AECC.Interop.Land.AeccDatabase

    ''' <summary>
    ''' In VB the bound 5000 is the upper index, so the array holds 5001 Doubles at indexes 0
    ''' through 5000. Its element type is Double despite the Is prefix.
    ''' </summary>
    Private IsSinglePoint(5000) As Double

    ''' <summary>
    ''' Every private Double here starts at 0.0 until assigned.
    ''' </summary>
    Private Total_SC_Balance As Double
    Private Total_SF_Balance As Double
    Private aTotal_CUT_Balance As Double
    Private aTotal_FILL_Balance As Double
    Private Total_TC_Balance As Double
    Private Total_RT_Balance As Double

    Private Cut_X As Double
    Private Cut_Y As Double


    Private Fill_X As Double
    Private Fill_Y As Double


    Private Total_Cut As Double
    Private Total_Fill As Double


    Private Cut_XCoord As Double
    Private Cut_YCoord As Double
    Private Fill_XCoord As Double
    Private Fill_YCoord As Double

    Private Center_X As Double
    Private Center_Y As Double

    ''' <summary>
    ''' A bound of 2 gives three elements per array, at indexes 0 through 2.
    ''' </summary>
    Private Min_Pos(2) As Double
    Private Max_Pos(2) As Double

    ''' <summary>
    ''' These four start at 0.0, so they carry no real extent until assigned.
    ''' </summary>
    Private Highest_X As Double
    Private Lowest_X As Double
    Private Highest_Y As Double
    Private Lowest_Y As Double

    'For Volume Center
    Public Volume_Center As Boolean
    Public Test_Add As Double
    Private Haulage_Distance As Double

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposing is True when called through Dispose(), and False when called from a finalizer,
    ''' where managed members must not be touched.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            ' The container can be Nothing if no component was ever added to it, and this guard
            ' avoids a NullReferenceException in that case.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's own resources and child controls are
        ' released even when Disposing is False.
        MyBase.Dispose(Disposing)
    End Sub
End Class
