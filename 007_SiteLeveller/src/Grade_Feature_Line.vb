' Declares the controls and shared fields of a Windows Forms dialog that runs inside AutoCAD and
' holds Civil 3D land objects (application, document, database, feature line, alignment) alongside
' AutoCAD polylines. The constructor calls InitializeComponent to build the controls. Dispose
' releases the component container before the base form cleans up.
Imports Autodesk.AutoCAD.Interop
Imports System.Math
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Application = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AECC.Interop.Land
Imports System.Windows.Forms.Application
Imports Autodesk.AutoCAD

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses bind directly to these controls' events.
    ''' </summary>
    Public WithEvents CommandButton1 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Hinge_Point_Ch As System.Windows.Forms.ComboBox
    Public WithEvents a_Grade As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Grade_Sign As System.Windows.Forms.Label
    Public WithEvents Hinge_Point_Z As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents CommandButton3 As System.Windows.Forms.Button
    Public WithEvents L1 As System.Windows.Forms.CheckBox
    Public WithEvents L2 As System.Windows.Forms.CheckBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents FL As System.Windows.Forms.RadioButton
    Friend WithEvents Surface As System.Windows.Forms.RadioButton
    Friend WithEvents Mean_Grade As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' COM interop handles that start as Nothing and must be assigned before any member on them is
    ''' called.
    ''' </summary>
    Public g_oCivilApp As Autodesk.AECC.Interop.UiLand.AeccApplication
    Public g_oDocument As Autodesk.AECC.Interop.UiLand.AeccDocument
    Public g_oDatabase As Autodesk.AECC.Interop.Land.AeccDatabase
    Public oFeature As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
    Public plineObj As AcadPolyline
    ''' <summary>
    ''' Doubles default to 0 until code sets them.
    ''' </summary>
    Public aLongestDistance As Double
    Public Bay_Boundary As AcadPolyline
    ''' <summary>
    ''' Typed as Object, so any member access on these is resolved at run time through late binding.
    ''' </summary>
    Dim v As Object
    Dim Point3 As Object
    Dim tempV As Object
    ''' <summary>
    ''' Explicitly starts at 0; No_Update1 starts as False by default.
    ''' </summary>
    Dim aTick As Double = 0
    Dim No_Update1 As Boolean
    Dim oAlignment As Autodesk.AECC.Interop.Land.AeccAlignment

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, not from the
        ' finalizer. The null check covers a form whose container was never created.
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs in both cases so the base form frees its window handle and child controls.
        MyBase.Dispose(Disposing)
    End Sub

End Class
