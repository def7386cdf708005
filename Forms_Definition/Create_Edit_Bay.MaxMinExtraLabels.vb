' Places elevation label blocks for a graded bay in the drawing's model space through the AutoCAD
' COM interop objects. MaxMin_Labels projects a point from the bay centre along the form's
' gradient, once in each direction. Where each projection meets the bay boundary, it inserts a
' rotated, slope-specific block part way along and tags it with XData, so a later run with
' deletion on can find it, remove it and put the new block at the old spot. Extra_Labels casts two
' lines through each stored output point and keeps boundary crossings that fall within a distance
' band as label positions, then hands them to Calculate_Extra_Label and Generate_Labels. Both
' methods read shared state from frm_Grade_Feature_Line, Bays(1), Global_Settings and ThisDrawing.
' Temporary lines are drawn only to use IntersectWith or Angle and are deleted straight after.
Imports System.Math
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports acApp = Autodesk.AutoCAD.ApplicationServices.Application

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the maximum label first and then the minimum one. Both are found by intersecting a
    ''' line from the centre with Bay_Boundary, and the second search runs in the opposite direction
    ''' to the first. When Delete_Existing is True, old MAX/MIN blocks for the current design
    ''' surface are removed first, and their insertion points are reused.
    ''' </summary>
    Public Sub MaxMin_Labels(ByVal Delete_Existing As Boolean)

        ' Maximum_Min_Factor and Minimum_Min_Factor hold the scaled X and Y of the label position,
        ' despite their names; both are reused for the minimum label.
        Dim Maximum_position(2) As Double
        Dim Start_Line_Point(2) As Double
        Dim Minimum_position(2) As Double
        Dim Maximum_Min_Factor As Double
        Dim Minimum_Min_Factor As Double
        Dim Center_Point(2) As Double
        Dim Hinge(2) As Double
        Dim Hinge_Point(2) As Double
        Dim Hinge_Line As Autodesk.AutoCAD.Interop.Common.AcadLine
        Dim SS3 As Autodesk.AutoCAD.Interop.AcadSelectionSet
        Dim newSnapped_Part1 As Autodesk.AutoCAD.Interop.Common.AcadBlockReference
        Dim Existing_Block As Autodesk.AutoCAD.Interop.Common.AcadBlockReference
        Dim GroupCode(1) As Short
        Dim DataValue(1) As Object
        Dim Insert_Ent As Object
        Dim XDataType As Object
        Dim ok As Object
        Dim XData As Object
        Dim Type_ID As String
        Dim Max_Found_Triangle As Boolean = False
        Dim Min_Found_Triangle As Boolean = False
        Dim Max_Old_Point(2) As Double
        Dim Min_Old_Point(2) As Double
        Dim Block_Pos(2) As Double

        ' The far end of the search line lies 5000 units off the centre in Y and -5000/gradient in
        ' X, so the line has slope equal to the gradient. With gradient 2 and centre (1000,1000),
        ' type 1 gives (-1500,-4000). Types 1 and 4 go one way, and types 2 and 3 go the other.
        If frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
            Max_Pos(0) = Bays(1).Center_X + ((-4800 - 200) / frm_Grade_Feature_Line.f_The_Gradient.Text) 'X
            Max_Pos(1) = Bays(1).Center_Y + 0 - 5000 'Y
        End If
        If frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
            Max_Pos(0) = Bays(1).Center_X - ((-4800 - 200) / frm_Grade_Feature_Line.f_The_Gradient.Text) 'X
            Max_Pos(1) = Bays(1).Center_Y + 0 + 5000 'Y
        End If
        If frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
            Max_Pos(0) = Bays(1).Center_X - ((-4800 - 200) / frm_Grade_Feature_Line.f_The_Gradient.Text) 'X
            Max_Pos(1) = Bays(1).Center_Y + 0 + 5000 'Y
        End If
        If frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
            Max_Pos(0) = Bays(1).Center_X + ((-4800 - 200) / frm_Grade_Feature_Line.f_The_Gradient.Text) 'X
            Max_Pos(1) = Bays(1).Center_Y + 0 - 5000 'Y
        End If

        'Select triangles
        SS3 = frm_Grade_Feature_Line.SetSelection("INSERT")

        'Delete Existing block label
        If Delete_Existing = True Then
            ' Each MAX or MIN tag found here is recorded as found, and its insertion point is kept
            ' before the block is deleted. If several blocks carry the same tag, the last one read
            ' wins.
            For I = 0 To SS3.Count - 1
                Try
                    Insert_Ent = SS3.Item(I)
                    Type_ID = Insert_Ent.ObjectName
                    If Type_ID = "AcDbBlockReference" Then
                        Existing_Block = Insert_Ent
                        Existing_Block.GetXData("", XDataType, XData)
                        ' Blocks with no XData are skipped. Any error while reading an entity,
                        ' such as a missing second XData item, is caught below and that entity is
                        ' skipped too.
                        If IsNothing(XData) Then Continue For
                        ' The tag is the design surface text plus "MAX" or "MIN", the same value
                        ' attached further down, so only labels for the current surface match.
                        If XData(1) = frm_Grade_Feature_Line.Design_Surface.Text & "MAX" Then
                            Max_Found_Triangle = True
                            Max_Old_Point(0) = Existing_Block.InsertionPoint(0)
                            Max_Old_Point(1) = Existing_Block.InsertionPoint(1)
                            Existing_Block.Delete()
                            ' Steps the index back by one, so the next pass reads the same
                            ' position in the selection set again.
                            I = I - 1
                        End If
                        If XData(1) = frm_Grade_Feature_Line.Design_Surface.Text & "MIN" Then
                            Min_Found_Triangle = True
                            Min_Old_Point(0) = Existing_Block.InsertionPoint(0)
                            Min_Old_Point(1) = Existing_Block.InsertionPoint(1)
                            Existing_Block.Delete()
                            I = I - 1
                        End If
                    End If
                Catch ex As System.Exception
                    Continue For
                End Try
            Next
        End If

        'Max Point
        Start_Line_Point(0) = Bays(1).Center_X
        Start_Line_Point(1) = Bays(1).Center_Y
        Dim Max_Line As Autodesk.AutoCAD.Interop.Common.AcadLine
        ' The line is drawn only so IntersectWith can be called against the boundary. It is
        ' deleted at once.
        Max_Line = ThisDrawing.ModelSpace.AddLine(Start_Line_Point, Max_Pos)
        ok = Max_Line.IntersectWith(frm_Grade_Feature_Line.Bay_Boundary, Autodesk.AutoCAD.Interop.Common.AcExtendOption.acExtendNone)
        Max_Line.Delete()
        ' IntersectWith returns a flat x,y,z array. An upper bound above zero means at least one
        ' crossing, and only the first crossing (ok(0), ok(1)) is used.
        If UBound(ok) > 0 Then
            Maximum_position(0) = ok(0)
            Maximum_position(1) = ok(1)
            ' Moves the fraction MaxMin_Factor of the way from the centre to the crossing. With
            ' centre X 100, crossing X 300 and factor 0.8, this gives 100 - (100 - 300) * 0.8 =
            ' 260; Y is found the same way.
            Maximum_Min_Factor = Bays(1).Center_X - (Bays(1).Center_X - Maximum_position(0)) * Global_Settings.MaxMin_Factor
            Minimum_Min_Factor = Bays(1).Center_Y - (Bays(1).Center_Y - Maximum_position(1)) * Global_Settings.MaxMin_Factor
            Block_Pos(0) = Maximum_Min_Factor
            Block_Pos(1) = Minimum_Min_Factor

            'Add the line from the break point to the end of the labelline
            Hinge(0) = frm_Grade_Feature_Line.HingePX.Text
            Hinge(1) = frm_Grade_Feature_Line.HingePY.Text
            Hinge_Point(0) = frm_Grade_Feature_Line.GA_X.Text
            Hinge_Point(1) = frm_Grade_Feature_Line.GA_Y.Text
            Hinge_Line = ThisDrawing.ModelSpace.AddLine(Hinge, Hinge_Point)

            'Cut
            Select Case frm_Grade_Feature_Line.Slope_Type.Text
                ' The slope type picks one of four block definitions. Each block is rotated about
                ' its own insertion point and placed on the Max layer.
                Case "1"
                    newSnapped_Part1 = ThisDrawing.ModelSpace.InsertBlock(Block_Pos, Global_Settings.MaxMin_Block, 1, 1, 1, 0)
                    newSnapped_Part1.Rotate(Block_Pos, Hinge_Line.Angle)
                    newSnapped_Part1.Layer = Global_Settings.Max_Layer
                Case "2"
                    newSnapped_Part1 = ThisDrawing.ModelSpace.InsertBlock(Block_Pos, Global_Settings.MaxMin_Block2, 1, 1, 1, 0)
                    newSnapped_Part1.Rotate(Block_Pos, Hinge_Line.Angle)
                    newSnapped_Part1.Layer = Global_Settings.Max_Layer
                Case "3"
                    newSnapped_Part1 = ThisDrawing.ModelSpace.InsertBlock(Block_Pos, Global_Settings.MaxMin_Block3, 1, 1, 1, 0)
                    newSnapped_Part1.Rotate(Block_Pos, Hinge_Line.Angle)
                    newSnapped_Part1.Layer = Global_Settings.Max_Layer
                Case "4"
                    newSnapped_Part1 = ThisDrawing.ModelSpace.InsertBlock(Block_Pos, Global_Settings.MaxMin_Block4, 1, 1, 1, 0)
                    newSnapped_Part1.Rotate(Block_Pos, Hinge_Line.Angle)
                    newSnapped_Part1.Layer = Global_Settings.Max_Layer
            End Select

            ' Moving from the current insertion point to the old one keeps the rotation just
            ' applied. A relabelled maximum therefore stays where the previous label was.
            If Max_Found_Triangle = True Then
                newSnapped_Part1.Move(newSnapped_Part1.InsertionPoint, Max_Old_Point)
            End If

            'Attach XDATA
            GroupCode(0) = DxfCode.ExtendedDataRegAppName
            GroupCode(1) = DxfCode.ExtendedDataAsciiString
            DataValue(0) = "Land Form"
            DataValue(1) = frm_Grade_Feature_Line.Design_Surface.Text & "MAX"
            newSnapped_Part1.SetXData(GroupCode, DataValue)

            'GET ATTRIBUTES
            Insert_Ent = newSnapped_Part1.GetAttributes()

            'SET ATTRIBUTES
            Insert_Ent = newSnapped_Part1.GetAttributes()
            ' The first attribute of the block receives Bays(1).Max_Elevation, rounded to
            ' Global_Settings.Decimal_Places.
            Insert_Ent(0).TextString = FormatNumber(Bays(1).Max_Elevation, Global_Settings.Decimal_Places)

            Hinge_Line.Delete()
        End If


        ' Recomputes Max_Pos with the signs reversed for each slope type, so the minimum search
        ' runs opposite to the maximum one.
        If frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
            Max_Pos(0) = Bays(1).Center_X - ((-4800 - 200) / frm_Grade_Feature_Line.f_The_Gradient.Text) 'X
            Max_Pos(1) = Bays(1).Center_Y + 0 + 5000 'Y
        End If
        If frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
            Max_Pos(0) = Bays(1).Center_X + ((-4800 - 200) / frm_Grade_Feature_Line.f_The_Gradient.Text) 'X
            Max_Pos(1) = Bays(1).Center_Y + 0 - 5000 'Y
        End If
        If frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
            Max_Pos(0) = Bays(1).Center_X + ((-4800 - 200) / frm_Grade_Feature_Line.f_The_Gradient.Text) 'X
            Max_Pos(1) = Bays(1).Center_Y + 0 - 5000 'Y
        End If
        If frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
            Max_Pos(0) = Bays(1).Center_X - ((-4800 - 200) / frm_Grade_Feature_Line.f_The_Gradient.Text) 'X
            Max_Pos(1) = Bays(1).Center_Y + 0 + 5000 'Y
        End If


        'Min Point
        Start_Line_Point(0) = Center_X
        ' This line starts from Center_X and Center_Y rather than Bays(1), while the position
        ' scaling below still uses the Bays(1) centre.
        Start_Line_Point(1) = Center_Y
        Dim Min_Line As Autodesk.AutoCAD.Interop.Common.AcadLine
        Min_Line = ThisDrawing.ModelSpace.AddLine(Start_Line_Point, Max_Pos)
        ok = Min_Line.IntersectWith(frm_Grade_Feature_Line.Bay_Boundary, Autodesk.AutoCAD.Interop.Common.AcExtendOption.acExtendNone)
        Min_Line.Delete()
        ' Same steps as the maximum label, using the first crossing, but the block goes on
        ' Min_Layer and is tagged with MIN.
        If UBound(ok) > 0 Then
            Minimum_position(0) = ok(0)
            Minimum_position(1) = ok(1)
            Maximum_Min_Factor = Bays(1).Center_X - (Bays(1).Center_X - Minimum_position(0)) * Global_Settings.MaxMin_Factor
            Minimum_Min_Factor = Bays(1).Center_Y - (Bays(1).Center_Y - Minimum_position(1)) * Global_Settings.MaxMin_Factor
            Block_Pos(0) = Maximum_Min_Factor
            Block_Pos(1) = Minimum_Min_Factor

            'Add the line from the break point to the end of the labelline
            Hinge(0) = frm_Grade_Feature_Line.HingePX.Text
            Hinge(1) = frm_Grade_Feature_Line.HingePY.Text
            Hinge_Point(0) = frm_Grade_Feature_Line.GA_X.Text
            Hinge_Point(1) = frm_Grade_Feature_Line.GA_Y.Text
            Hinge_Line = ThisDrawing.ModelSpace.AddLine(Hinge, Hinge_Point)

            'Cut
            Select Case frm_Grade_Feature_Line.Slope_Type.Text
                Case "1"
                    newSnapped_Part1 = ThisDrawing.ModelSpace.InsertBlock(Block_Pos, Global_Settings.MaxMin_Block, 1, 1, 1, 0)
                    newSnapped_Part1.Rotate(Block_Pos, Hinge_Line.Angle)
                    newSnapped_Part1.Layer = Global_Settings.Min_Layer
                Case "2"
                    newSnapped_Part1 = ThisDrawing.ModelSpace.InsertBlock(Block_Pos, Global_Settings.MaxMin_Block2, 1, 1, 1, 0)
                    newSnapped_Part1.Rotate(Block_Pos, Hinge_Line.Angle)
                    newSnapped_Part1.Layer = Global_Settings.Min_Layer
                Case "3"
                    newSnapped_Part1 = ThisDrawing.ModelSpace.InsertBlock(Block_Pos, Global_Settings.MaxMin_Block3, 1, 1, 1, 0)
                    newSnapped_Part1.Rotate(Block_Pos, Hinge_Line.Angle)
                    newSnapped_Part1.Layer = Global_Settings.Min_Layer
                Case "4"
                    newSnapped_Part1 = ThisDrawing.ModelSpace.InsertBlock(Block_Pos, Global_Settings.MaxMin_Block4, 1, 1, 1, 0)
                    newSnapped_Part1.Rotate(Block_Pos, Hinge_Line.Angle)
                    newSnapped_Part1.Layer = Global_Settings.Min_Layer
            End Select

            ' Reuses the insertion point of a deleted MIN label, when one was found.
            If Min_Found_Triangle = True Then
                newSnapped_Part1.Move(newSnapped_Part1.InsertionPoint, Min_Old_Point)
            End If

            'Attach XDATA
            GroupCode(0) = DxfCode.ExtendedDataRegAppName
            GroupCode(1) = DxfCode.ExtendedDataAsciiString
            DataValue(0) = "Land Form"
            DataValue(1) = frm_Grade_Feature_Line.Design_Surface.Text & "MIN"
            newSnapped_Part1.SetXData(GroupCode, DataValue)

            'GET ATTRIBUTES
            Insert_Ent = newSnapped_Part1.GetAttributes()

            'SET ATTRIBUTES
            Insert_Ent = newSnapped_Part1.GetAttributes()
            ' The first attribute shows Bays(1).Min_Elevation in the configured number of decimal
            ' places.
            Insert_Ent(0).TextString = FormatNumber(Bays(1).Min_Elevation, Global_Settings.Decimal_Places)

            Hinge_Line.Delete()
        End If

    End Sub

    ''' <summary>
    ''' Collects label positions from the points in Temp_Bay_Points_Balance, numbered 0 to
    ''' Total_Output_Points. Then it resets that count, passes each position to
    ''' Calculate_Extra_Label and calls Generate_Labels with the chosen label style.
    ''' </summary>
    Public Sub Extra_Labels(ByVal delete_existing As Boolean)

        Dim q As Integer
        Dim P2(2) As Double
        Dim P7() As Double
        Dim PM1() As Object
        Dim PM2(2) As Double
        Dim d As Double
        Dim ok As Object
        Dim myLine As Autodesk.AutoCAD.Interop.Common.AcadLine
        Dim red = New Autodesk.AutoCAD.Interop.Common.AcadAcCmColor()
        Dim IsSingle(1) As Object
        Dim Done(1) As Object
        Dim p6X() As Double
        ReDim p6X(2)
        ReDim P7(2)
        ReDim PM1(1)
        Dim I As Integer
        Dim S_Label_Style As Integer
        Dim myPoint As Autodesk.AutoCAD.Interop.Common.AcadPoint
        ' Positions are stored from index 1, so each array holds up to 100000 labels; count is the
        ' number stored so far.
        Dim Temp_X_Pos(100000) As Double
        Dim Temp_Y_Pos(100000) As Double

        ' Searches style entries 0 to 122 by name. The last match wins, and if nothing matches,
        ' the style index stays 0.
        For s_count = 0 To 122
            If Global_Settings.ExtraLabel_Style = LForm_Label_Styles(s_count).LS_Name Then S_Label_Style = s_count
        Next

        Dim count As Integer = 0

        Dim m As Double = frm_Grade_Feature_Line.f_The_Gradient.Text
        Dim c As Double = frm_Grade_Feature_Line.f_y_intercept2.Text

        ' With no boundary, no positions are gathered, but the count is still reset and
        ' Generate_Labels still runs.
        If frm_Grade_Feature_Line.Bay_Boundary IsNot Nothing Then

            For I = 0 To Total_Output_Points
                Try

                    ' Points whose IsSinglePoint entry equals "8000" get no extra label.
                    If IsSinglePoint(I) = "8000" Then Continue For

                    ' The first line runs along f_Perp_Gradient, 5000 either side of the point in
                    ' Y. Over the full line, X changes by 10000/perp and Y by 10000, which gives
                    ' slope perp.
                    P2(0) = Temp_Bay_Points_Balance(I).X + (5000 / frm_Grade_Feature_Line.f_Perp_Gradient.Text)
                    P2(1) = Temp_Bay_Points_Balance(I).Y + 5000

                    P7(0) = Temp_Bay_Points_Balance(I).X - (5000 / frm_Grade_Feature_Line.f_Perp_Gradient.Text)
                    P7(1) = Temp_Bay_Points_Balance(I).Y - 5000

                    Dim Extra_Label_Line As Autodesk.AutoCAD.Interop.Common.AcadLine
                    Extra_Label_Line = ThisDrawing.ModelSpace.AddLine(P2, P7)
                    ok = Extra_Label_Line.IntersectWith(frm_Grade_Feature_Line.Bay_Boundary, Autodesk.AutoCAD.Interop.Common.AcExtendOption.acExtendNone)
                    Extra_Label_Line.Delete()
                    Dim count2 As Integer = 0
                    If UBound(ok) > 0 Then
                        ' Each crossing takes three entries, so the loop runs once per crossing.
                        ' With two crossings the upper bound is 5, and CInt(5/3 - 1) = CInt(0.67)
                        ' = 1 gives J = 0 and 1. With one crossing the bound is 2, and CInt(-0.33)
                        ' = 0 gives a single pass.
                        For J = 0 To CInt(UBound(ok) / 3 - 1)

                            PM1(0) = ok(count2)
                            PM1(1) = ok(count2 + 1)

                            IsSingle(0) = Temp_Bay_Points_Balance(I).X
                            IsSingle(1) = Temp_Bay_Points_Balance(I).Y
                            ' A crossing is kept only when its distance from the point lies
                            ' strictly between Extra_Label_F1 and Extra_Label_F2.
                            If (Math.Abs(Distance(IsSingle, PM1)) > Global_Settings.Extra_Label_F1) And (Math.Abs(Distance(IsSingle, PM1)) < Global_Settings.Extra_Label_F2) Then

                                p6X(0) = Temp_Bay_Points_Balance(I).X
                                p6X(1) = Temp_Bay_Points_Balance(I).Y
                                PM2(0) = PM1(0)
                                PM2(1) = PM1(1)

                                count += 1
                                Dim X_Value5 As Double
                                X_Value5 = CDbl(PM1(0))
                                Dim Y_Value5 As Double
                                Y_Value5 = CDbl(PM1(1))
                                ' Moves the fraction aExtra_Label_Pos of the way from the point
                                ' towards the crossing. With a point at X 50, a crossing at X 150
                                ' and a fraction of 0.5, the label sits at X 100.
                                Done(0) = Temp_Bay_Points_Balance(I).X - ((Temp_Bay_Points_Balance(I).X - X_Value5) * Global_Settings.aExtra_Label_Pos) 'X
                                Done(1) = Temp_Bay_Points_Balance(I).Y - ((Temp_Bay_Points_Balance(I).Y - Y_Value5) * Global_Settings.aExtra_Label_Pos) 'Y
                                Temp_X_Pos(count) = CDbl(Done(0))
                                Temp_Y_Pos(count) = CDbl(Done(1))
                            End If
                            ' count2 advances to the x entry of the next x,y,z triple.
                            count2 += 3
                        Next
                    Else
                    End If

                    ' This line runs along gradient m, 5000 either side of the point in Y.
                    P2(0) = Temp_Bay_Points_Balance(I).X + (-5000 / m)
                    P2(1) = Temp_Bay_Points_Balance(I).Y - 5000

                    P7(0) = Temp_Bay_Points_Balance(I).X - (-5000 / m)
                    P7(1) = Temp_Bay_Points_Balance(I).Y + 5000

                    Dim myLine2 As Autodesk.AutoCAD.Interop.Common.AcadLine
                    myLine2 = ThisDrawing.ModelSpace.AddLine(P2, P7)
                    ok = myLine2.IntersectWith(frm_Grade_Feature_Line.Bay_Boundary, Autodesk.AutoCAD.Interop.Common.AcExtendOption.acExtendNone)
                    myLine2.Delete()
                    Dim count3 As Integer = 0
                    If UBound(ok) > 0 Then
                        For J = 0 To CInt(UBound(ok) / 3 - 1)

                            PM1(0) = ok(count3)
                            PM1(1) = ok(count3 + 1)

                            IsSingle(0) = Temp_Bay_Points_Balance(I).X
                            IsSingle(1) = Temp_Bay_Points_Balance(I).Y

                            ' Uses the same distance band and placement rule as the perpendicular
                            ' line, so a point can add up to one position per crossing on each
                            ' line.
                            If (Math.Abs(Distance(IsSingle, PM1)) > Global_Settings.Extra_Label_F1) And (Math.Abs(Distance(IsSingle, PM1)) < Global_Settings.Extra_Label_F2) Then

                                p6X(0) = Temp_Bay_Points_Balance(I).X
                                p6X(1) = Temp_Bay_Points_Balance(I).Y
                                PM2(0) = PM1(0)
                                PM2(1) = PM1(1)

                                count += 1
                                Dim X_Value5 As Double
                                X_Value5 = CDbl(PM1(0))
                                Dim Y_Value5 As Double
                                Y_Value5 = CDbl(PM1(1))
                                Done(0) = Temp_Bay_Points_Balance(I).X - ((Temp_Bay_Points_Balance(I).X - X_Value5) * Global_Settings.aExtra_Label_Pos) 'X
                                Done(1) = Temp_Bay_Points_Balance(I).Y - ((Temp_Bay_Points_Balance(I).Y - Y_Value5) * Global_Settings.aExtra_Label_Pos) 'Y
                                Temp_X_Pos(count) = CDbl(Done(0))
                                Temp_Y_Pos(count) = CDbl(Done(1))
                            End If
                            count3 += 3
                        Next
                    Else
                    End If

                Catch ex As System.Exception
                    ' An exception for one point, such as a failed conversion of form text or a
                    ' failed interop call, is reported on the command line and the loop moves on.
                    acApp.DocumentManager.MdiActiveDocument.Editor.WriteMessage(vbLf & "Extra label skipped at point {0}: {1}", I, ex.Message)
                End Try
            Next

        End If

        ' The output point count is cleared before the labels are rebuilt.
        Total_Output_Points = 0

        ' The loop index starts at 0, while the stored positions start at 1, hence I + 1.
        For I = 0 To count - 1
            Calculate_Extra_Label(I, Temp_X_Pos(I + 1), Temp_Y_Pos(I + 1))
        Next

        ' Both calls differ only in the last argument, which passes delete_existing on to
        ' Generate_Labels.
        If delete_existing = True Then
            Generate_Labels(frm_Grade_Feature_Line.Design_Surface.Text, S_Label_Style, False, True, True)
        Else
            Generate_Labels(frm_Grade_Feature_Line.Design_Surface.Text, S_Label_Style, False, True, False)
        End If

    End Sub

End Class
