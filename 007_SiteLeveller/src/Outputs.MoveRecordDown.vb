' Moves the selected record one row down a list of records by swapping its name and six columns
' with the row below. The click handler saves the selected row's values, copies the next row over
' it, writes the saved values into the next row, and then selects that row.
#Region "Imports"
Imports System

Imports System.Windows
Imports System.Windows.Forms
Imports Microsoft.Win32

Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Geometry

#End Region

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

#Region "Combo"


#End Region

#Region "Buttons"

#Region "Save Reduced Levels"

    ''' <summary>
    ''' The members of SelectedRecord are bound late, at run time, so each property name is looked
    ''' up only when the line runs.
    ''' </summary>
    Private Sub CommandButton30_Click() Handles CommandButton30.Click
        ' Any statement that raises an error is skipped and the next one runs. For example, on the
        ' last row there is no row at Index + 1, so each line that reads or writes that row is
        ' skipped.
        On Error Resume Next

        Dim SelectedRecord As Object
        Dim RecordName As String

        ' Six columns are held here because the row above is overwritten before the row below is
        ' filled in.
        Dim ID, Northing, Easting, Elevation, [Type], Diameter As String

        RecordName = SelectedRecord.SelectedItem.Text

        ID = SelectedRecord.SelectedItem.SubItems(1)
        Northing = SelectedRecord.SelectedItem.SubItems(2)
        Easting = SelectedRecord.SelectedItem.SubItems(3)
        Elevation = SelectedRecord.SelectedItem.SubItems(4)
        [Type] = SelectedRecord.SelectedItem.SubItems(5)
        Diameter = SelectedRecord.SelectedItem.SubItems(6)

        ' SelectedItem keeps pointing at the same row while its values change, so Index + 1 still
        ' names the row below.
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index).Text = SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).Text
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index).SubItems(1) = SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).SubItems(1)
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index).SubItems(2) = SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).SubItems(2)
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index).SubItems(3) = SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).SubItems(3)
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index).SubItems(4) = SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).SubItems(4)
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index).SubItems(5) = SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).SubItems(5)
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index).SubItems(6) = SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).SubItems(6)

        ' This writes the values saved before the overwrite, which finishes the swap.
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).Text = RecordName
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).SubItems(1) = ID
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).SubItems(2) = Northing
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).SubItems(3) = Easting
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).SubItems(4) = Elevation
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).SubItems(5) = [Type]
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).SubItems(6) = Diameter

        ' Selecting the moved row lets repeated clicks keep moving the same record down.
        SelectedRecord.ListItems.Item(SelectedRecord.SelectedItem.Index + 1).Selected = True


    End Sub

#End Region

#End Region

#Region "Menu Items"


#End Region

#Region "Main Code"


#End Region

End Class
