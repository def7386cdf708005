' Declares part of a Windows Forms dialog: a tooltip, a status strip with a progress bar, two
' radio buttons, a label and a button, plus Civil 3D application, document, database, feature
' line, polyline and alignment references held as fields for the rest of the class to share.
Imports System.IO.File
Imports System.Math
Imports System.Object
Imports Autodesk.AECC.Interop
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Acds = Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.Interop.Common

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets methods handle this control's events through Handles clauses.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents FL As System.Windows.Forms.RadioButton
    Friend WithEvents Surface As System.Windows.Forms.RadioButton
    Friend WithEvents Mean_Grade As System.Windows.Forms.Label
    Friend WithEvents Button3 As Button

    ''' <summary>
    ''' These COM references are Public, so code outside the form can set or read them; each is
    ''' Nothing until assigned.
    ''' </summary>
    Public g_oCivilApp As Autodesk.AECC.Interop.UiLand.AeccApplication
    Public g_oDocument As Autodesk.AECC.Interop.UiLand.AeccDocument
    Public g_oDatabase As Autodesk.AECC.Interop.Land.AeccDatabase
    Public oFeature As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
    Public plineObj As Acds.AcadPolyline
    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Public aLongestDistance As Double
    Public Bay_Boundary As Acds.AcadPolyline

    ''' <summary>
    ''' Declared As Object, so any value or COM array can be stored here.
    ''' </summary>
    Dim v As Object
    Dim Point3 As Object
    Dim tempV As Object
    ''' <summary>
    ''' Starts as False until set.
    ''' </summary>
    Dim No_Update1 As Boolean
    Dim oAlignment As Autodesk.AECC.Interop.Land.AeccAlignment

End Class
