' Places elevation labels on the high and low sides of the first bay in the drawing. MaxMin_Labels
' aims a long probe line from the bay centre along the slope direction and takes its first
' crossing with the bay boundary. It then inserts a label block for the slope type part way along
' that radius, turned to the angle of the hinge-to-grade line read from the grading form. Each
' label is tagged with XData naming the design surface plus MAX or MIN. A later call with
' Delete_Existing uses that tag to find and replace the label, and a label the user has moved
' keeps its moved position.
Imports Microsoft.Win32
Imports System.Reflection
Imports System.Security.Permissions
Imports Infralution.Licensing
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports System.Runtime.InteropServices

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the max side first and then the min side in the same way; for each slope type the
    ''' min probe points exactly opposite the max probe.
    ''' </summary>
    Public Sub MaxMin_Labels(ByVal Delete_Existing As Boolean)
        Dim Temp_Line As Autodesk.AutoCAD.Interop.Common.AcadLine
        Dim PntArr(2) As Double
        Dim Max2(2) As Double
        Dim PntMax(2) As Double
        Dim Hinge(2) As Double
        Dim HingeTo(2) As Double
        Dim int_Result As Double
        Dim Block_Ref As Autodesk.AutoCAD.Interop.Common.AcadBlockReference
        Dim dObj, AttributeObj As Object
        Dim LineEndpt(2) As Double
        Dim dxfCode(1) As Short
        Dim dxfData(1) As Object
        Dim AttributeVarArray As Object
        Dim XData_Type As Object
        Dim Obj_Name As String
        Dim Item_Count As Integer
        Dim has_max As Boolean = False
        Dim has_min As Boolean = False

        Dim Max_Block_Ref(2) As Double
        Dim Min_Block_ref(2) As Double
        Dim Grid_Selection As Autodesk.AutoCAD.Interop.AcadSelectionSet
        ' The probe end lies 5000 units up or down in Y from the bay centre and -5000 divided by
        ' the gradient across in X. For example, centre (0,0), gradient 2 and type 1 give
        ' (-2500,-5000). Types 1 and 4 aim one way, and types 2 and 3 aim the other.
        If frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
            Max_Pos(0) = Bays(1).Center_X + ((-5000 / CDbl(frm_Grade_Feature_Line.f_The_Gradient.Text)))
            Max_Pos(1) = Bays(1).Center_Y - 5000
        End If
        If frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
            Max_Pos(0) = Bays(1).Center_X - ((-5000 / CDbl(frm_Grade_Feature_Line.f_The_Gradient.Text)))
            Max_Pos(1) = Bays(1).Center_Y + 5000
        End If
        If frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
            Max_Pos(0) = Bays(1).Center_X - ((-5000 / CDbl(frm_Grade_Feature_Line.f_The_Gradient.Text)))
            Max_Pos(1) = Bays(1).Center_Y + 5000
        End If
        If frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
            Max_Pos(0) = Bays(1).Center_X + ((-5000 / CDbl(frm_Grade_Feature_Line.f_The_Gradient.Text)))
            Max_Pos(1) = Bays(1).Center_Y - 5000
        End If
        Grid_Selection = Nothing
        ' Every block insert in the selection is scanned, not only this bay's labels; the XData
        ' tag narrows them down.
        Grid_Selection = frm_Grade_Feature_Line.SetSelection("INSERT")
        If Delete_Existing Then
            ' The code deletes any max or min labels of the bay. We save the last position of both Max and Min labels in Max_Block_Ref and Min_Block_ref
            Item_Count = Grid_Selection.Count - 1
            For i As Integer = 0 To Item_Count
                ' A failure on one entity, such as reading its XData or deleting it, is ignored
                ' and the scan moves on to the next item.
                Try

                    dObj = Grid_Selection.Item(i)
                    Obj_Name = dObj.ObjectName
                    If Obj_Name = "AcDbBlockReference" Then
                        Block_Ref = dObj
                        ' Index 1 of the returned data is compared with the 1000 string that
                        ' SetXData writes below, so only labels carrying that surface-plus-MAX or
                        ' surface-plus-MIN tag match.
                        Block_Ref.GetXData("", XData_Type, AttributeVarArray)
                        If IsNothing(AttributeVarArray) Then
                        Else
                            If AttributeVarArray(1) = frm_Grade_Feature_Line.Design_Surface.Text & "MAX" Then
                                has_max = True
                                ' The old insertion point is kept so the new label can be moved
                                ' back to where the previous one sat.
                                Max_Block_Ref(0) = Block_Ref.InsertionPoint(0)
                                Max_Block_Ref(1) = Block_Ref.InsertionPoint(1)
                                Block_Ref.Delete()
                                Item_Count -= 1
                                i -= 1
                            End If
                            If AttributeVarArray(1) = frm_Grade_Feature_Line.Design_Surface.Text & "MIN" Then
                                has_min = True
                                Min_Block_ref(0) = Block_Ref.InsertionPoint(0)
                                Min_Block_ref(1) = Block_Ref.InsertionPoint(1)
                                Block_Ref.Delete()
                                Item_Count -= 1
                                i -= 1
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
        ' Draw temporary line we'll be inserting the blocks on
        PntArr(0) = Bays(1).Center_X
        PntArr(1) = Bays(1).Center_Y
        ' This temporary line exists only to be intersected with the boundary and is deleted
        ' straight after.
        Temp_Line = ThisDrawing.ModelSpace.AddLine(PntArr, Max_Pos)
        ' Get where the line entity intersects the bay Boundary on the Max Side of the bay
        dObj = Temp_Line.IntersectWith(frm_Grade_Feature_Line.Bay_Boundary, AcExtendOption.acExtendNone)
        Temp_Line.Delete()
        ' With no extension, IntersectWith returns an empty array when the probe misses the
        ' boundary, so UBound is -1 and no max label is placed. Otherwise the first x,y pair is
        ' used as the boundary hit.
        If UBound(dObj, 1) > 0 Then
            Hinge(0) = dObj(0)
            Hinge(1) = dObj(1)
            ' PntMax sits MaxMin_Factor of the way from the centre to the boundary hit. For
            ' example, centre (0,0), hit (100,50) and factor 0.8 give (80,40).
            PntMax(0) = Bays(1).Center_X - ((Bays(1).Center_X - Hinge(0)) * CDbl(Global_Settings.MaxMin_Factor))
            PntMax(1) = Bays(1).Center_Y - ((Bays(1).Center_Y - Hinge(1)) * CDbl(Global_Settings.MaxMin_Factor))
            HingeTo(0) = CDbl(frm_Grade_Feature_Line.HingePX.Text)
            HingeTo(1) = CDbl(frm_Grade_Feature_Line.HingePY.Text)
            LineEndpt(0) = CDbl(frm_Grade_Feature_Line.GA_X.Text)
            LineEndpt(1) = CDbl(frm_Grade_Feature_Line.GA_Y.Text)
            ' This second temporary line is drawn only for its Angle, which sets the label
            ' rotation, and it is removed at the end of the block.
            Temp_Line = ThisDrawing.ModelSpace.AddLine(HingeTo, LineEndpt)
            ' Each slope type has its own block definition. The block is inserted at unit scale
            ' and zero rotation, then turned about its own insertion point.
            Select Case frm_Grade_Feature_Line.Slope_Type.Text
                Case "1"
                    Block_Ref = ThisDrawing.ModelSpace.InsertBlock(PntMax, Global_Settings.MaxMin_Block, 1, 1, 1, 0, Missing.Value)
                    Block_Ref.Rotate(PntMax, Temp_Line.Angle)
                    Block_Ref.Layer = Global_Settings.Max_Layer
                Case "2"
                    Block_Ref = ThisDrawing.ModelSpace.InsertBlock(PntMax, Global_Settings.MaxMin_Block2, 1, 1, 1, 0, Missing.Value)
                    Block_Ref.Rotate(PntMax, Temp_Line.Angle)
                    Block_Ref.Layer = Global_Settings.Max_Layer
                Case "3"
                    Block_Ref = ThisDrawing.ModelSpace.InsertBlock(PntMax, Global_Settings.MaxMin_Block3, 1, 1, 1, 0, Missing.Value)
                    Block_Ref.Rotate(PntMax, Temp_Line.Angle)
                    Block_Ref.Layer = Global_Settings.Max_Layer
                Case "4"
                    Block_Ref = ThisDrawing.ModelSpace.InsertBlock(PntMax, Global_Settings.MaxMin_Block4, 1, 1, 1, 0, Missing.Value)
                    Block_Ref.Rotate(PntMax, Temp_Line.Angle)
                    Block_Ref.Layer = Global_Settings.Max_Layer
            End Select
            ' When an old max label was deleted, the new one is moved to that position, so a label
            ' the user placed by hand stays put.
            If has_max Then
                Block_Ref.Move(Block_Ref.InsertionPoint, Max_Block_Ref)
            End If
            ' Group 1001 names the application and 1000 holds the surface name plus MAX, the same
            ' string the delete loop compares.
            dxfCode(0) = 1001
            dxfCode(1) = 1000
            dxfData(0) = "Land Form"
            dxfData(1) = frm_Grade_Feature_Line.Design_Surface.Text & "MAX"
            Block_Ref.SetXData(dxfCode, dxfData)
            AttributeObj = Block_Ref.GetAttributes
            AttributeObj = Block_Ref.GetAttributes
            ' The first attribute of the block carries the elevation text, rounded to the
            ' configured decimal places.
            AttributeObj(0).TextString = FormatNumber(Bays(1).Max_Elevation, Global_Settings.Decimal_Places)
            Temp_Line.Delete()
        End If
        ' ******************************************************************************
        ' We know do exactly the same thing but for the Min Side of the bay as in the max side of the bay then
        If frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
            ' Min probe directions are the reverse of the max ones. For example, type 1 now ends
            ' at X plus 5000 divided by the gradient and at Y plus 5000.
            Max_Pos(0) = Bays(1).Center_X - ((-5000 / CDbl(frm_Grade_Feature_Line.f_The_Gradient.Text)))
            Max_Pos(1) = Bays(1).Center_Y + 5000
        End If
        If frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
            Max_Pos(0) = Bays(1).Center_X + ((-5000 / CDbl(frm_Grade_Feature_Line.f_The_Gradient.Text)))
            Max_Pos(1) = Bays(1).Center_Y - 5000
        End If
        If frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
            Max_Pos(0) = Bays(1).Center_X + ((-5000 / CDbl(frm_Grade_Feature_Line.f_The_Gradient.Text)))
            Max_Pos(1) = Bays(1).Center_Y - 5000
        End If
        If frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
            Max_Pos(0) = Bays(1).Center_X - ((-5000 / CDbl(frm_Grade_Feature_Line.f_The_Gradient.Text)))
            Max_Pos(1) = Bays(1).Center_Y + 5000
        End If

        ' This probe starts from Center_X and Center_Y rather than the Bays(1) centre used on the
        ' max side.
        PntArr(0) = Center_X
        PntArr(1) = Center_Y
        Temp_Line = ThisDrawing.ModelSpace.AddLine(PntArr, Max_Pos)
        dObj = Temp_Line.IntersectWith(frm_Grade_Feature_Line.Bay_Boundary, AcExtendOption.acExtendNone)
        Temp_Line.Delete()

        ' Same test as on the max side: if the probe does not cross the boundary, no min label is
        ' placed.
        If UBound(dObj, 1) > 0 Then
            Hinge(0) = dObj(0)
            Hinge(1) = dObj(1)
            PntMax(0) = Bays(1).Center_X - ((Bays(1).Center_X - Hinge(0)) * CDbl(Global_Settings.MaxMin_Factor))
            PntMax(1) = Bays(1).Center_Y - ((Bays(1).Center_Y - Hinge(1)) * CDbl(Global_Settings.MaxMin_Factor))
            HingeTo(0) = CDbl(frm_Grade_Feature_Line.HingePX.Text)
            HingeTo(1) = CDbl(frm_Grade_Feature_Line.HingePY.Text)
            LineEndpt(0) = CDbl(frm_Grade_Feature_Line.GA_X.Text)
            LineEndpt(1) = CDbl(frm_Grade_Feature_Line.GA_Y.Text)
            Temp_Line = ThisDrawing.ModelSpace.AddLine(HingeTo, LineEndpt)
            ' The block choice matches the max side; only the layer, the tag and the elevation
            ' differ.
            Select Case frm_Grade_Feature_Line.Slope_Type.Text
                Case "1"
                    Block_Ref = ThisDrawing.ModelSpace.InsertBlock(PntMax, Global_Settings.MaxMin_Block, 1, 1, 1, 0, Missing.Value)
                    Block_Ref.Rotate(PntMax, Temp_Line.Angle)
                    Block_Ref.Layer = Global_Settings.Min_Layer
                Case "2"
                    Block_Ref = ThisDrawing.ModelSpace.InsertBlock(PntMax, Global_Settings.MaxMin_Block2, 1, 1, 1, 0, Missing.Value)
                    Block_Ref.Rotate(PntMax, Temp_Line.Angle)
                    Block_Ref.Layer = Global_Settings.Min_Layer
                Case "3"
                    Block_Ref = ThisDrawing.ModelSpace.InsertBlock(PntMax, Global_Settings.MaxMin_Block3, 1, 1, 1, 0, Missing.Value)
                    Block_Ref.Rotate(PntMax, Temp_Line.Angle)
                    Block_Ref.Layer = Global_Settings.Min_Layer
                Case "4"
                    Block_Ref = ThisDrawing.ModelSpace.InsertBlock(PntMax, Global_Settings.MaxMin_Block4, 1, 1, 1, 0, Missing.Value)
                    Block_Ref.Rotate(PntMax, Temp_Line.Angle)
                    Block_Ref.Layer = Global_Settings.Min_Layer
            End Select
            ' Restores the hand-placed position of the min label when an old one was deleted.
            If has_min Then
                Block_Ref.Move(Block_Ref.InsertionPoint, Min_Block_ref)
            End If
            dxfCode(0) = 1001
            dxfCode(1) = 1000
            dxfData(0) = "Land Form"
            ' Tagging with MIN lets the next call with Delete_Existing find and replace this
            ' label.
            dxfData(1) = frm_Grade_Feature_Line.Design_Surface.Text & "MIN"
            Block_Ref.SetXData(dxfCode, dxfData)
            AttributeObj = Block_Ref.GetAttributes
            AttributeObj = Block_Ref.GetAttributes
            ' Writes the min elevation into the first attribute, with the same rounding as the max
            ' label.
            AttributeObj(0).TextString = FormatNumber(Bays(1).Min_Elevation, Global_Settings.Decimal_Places)
            ' Removes the line that was used only for its angle.
            Temp_Line.Delete()
        End If

    End Sub

End Class
