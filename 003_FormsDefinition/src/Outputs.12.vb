Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land
Imports System.Runtime.InteropServices
Imports System.Math

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    Sub Add_All_Bays_For_Arrows()
        Dim n As Integer
        Dim item As ListViewItem

        BA_List.Items.Clear()

        ' Replaces the whole list, giving every bay the arrow style currently shown.
        For n = 0 To BA_Bay_List.Items.Count - 1
            item = BA_List.Items.Add(BA_Bay_List.Items(n))
            item.SubItems.Add(Bay_Arrow_List.Text)
        Next

    End Sub
End Class
