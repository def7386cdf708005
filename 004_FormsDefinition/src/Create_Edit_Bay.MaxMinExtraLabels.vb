' Places elevation labels for a bay in AutoCAD model space. MaxMin_Labels casts a probe from the
' bay centre along the slope direction of frm_Grade_Feature_Line and finds where it crosses the
' bay boundary. It then inserts a rotated block showing the max elevation, and does the same in
' the opposite direction for the min. Each block is tagged with extended data so a later call can
' find it, delete it and put the new block where the old one stood. Extra_Labels casts two probes
' through each output point, collects boundary-derived positions, passes each to
' Calculate_Extra_Label, and then calls Generate_Labels once. Inputs come from the form's text
' boxes and Global_Settings; probe lines are added only to intersect or take an angle, and are
' then deleted.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common


Partial Public Class Create_Edit_Bay
    Inherits Form

#Region "Variables"

#End Region

    ''' <summary>
    ''' Runs in three stages: optionally remove old MAX/MIN blocks for the current design surface,
    ''' then place the max label, then place the min label. Each label is placed only if its probe
    ''' actually meets Bay_Boundary.
    ''' </summary>
    Public Sub MaxMin_Labels(ByVal Delete_Existing As Boolean)
        '****************************   Calculates the postion of max and min points and lables them*******************************************************
        Dim i As Integer

        Dim test As Integer

        Dim Start_Point(2) As Double

        Dim End_Point(2) As Double

        Dim IntersectionPoints As Object

        Dim xchange As Double

        Dim ychange As Double

        Dim Bay_Point(2) As Double

        Dim Insert_Point(2) As Double

        Dim Gradient_Insert_Point(2) As Double

        Dim max_flag As Boolean = False

        Dim min_flag As Boolean = False

        Dim Old_Max_Pos(2) As Double

        Dim Old_Min_Pos(2) As Double

        Dim Max_Det, Max_Aerial_Line As AcadLine

        Dim Splbroto As AcadBlockReference

        Dim xdataType As Object

        Dim xdata As Object

        ' Types 1 and 4 aim the probe at (centre X − 5000/gradient, centre Y − 5000); types 2 and
        ' 3 aim it the opposite way. With gradient 2 and centre (0,0), type 1 gives (−2500,
        ' −5000), a point on the line through the centre with that gradient. Any other type leaves
        ' Max_Pos unchanged.
        If frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
            Max_Pos(0) = Bays(1).Center_X + (-5000 / Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
            Max_Pos(1) = Bays(1).Center_Y - 5000
        End If

        If frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
            Max_Pos(0) = Bays(1).Center_X - (-5000 / Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
            Max_Pos(1) = Bays(1).Center_Y + 5000
        End If

        If frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
            Max_Pos(0) = Bays(1).Center_X - (-5000 / Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
            Max_Pos(1) = Bays(1).Center_Y + 5000
        End If

        If frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
            Max_Pos(0) = Bays(1).Center_X + (-5000 / Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
            Max_Pos(1) = Bays(1).Center_Y - 5000
        End If
        '*****************************   Locate Existing Max/min labels   *********************************************************
        Dim j As Integer

        Dim Target_Block As AcadBlockReference

        Dim SS1 As AcadSelectionSet = Nothing

        ' SS1 holds the INSERT entities returned by SetSelection. Only block references among them
        ' are examined below.
        SS1 = Forms_Definition.frm_Grade_Feature_Line.SetSelection("INSERT")

        ' The old insertion points are kept in Old_Max_Pos/Old_Min_Pos, and the flags are set, so
        ' the new blocks can be moved back to where the old ones stood.
        If Delete_Existing = True Then
            j = SS1.Count - 1
            For i = 0 To j
                ' Any failure on one item is swallowed by the empty Catch, and the loop continues
                ' with the next item.
                Try
                    Dim Object_Type As Object = SS1.Item(i)
                    Dim strName As String = Object_Type.ObjectName
                    Select Case strName
                        Case "AcDbBlockReference"

                            Target_Block = Object_Type
                            ' Element 1 of the returned data is the tag string that this method
                            ' writes with SetXData further down.
                            Target_Block.GetXData("", xdataType, xdata)

                            ' Blocks with no extended data cannot be MAX/MIN labels, so they are
                            ' passed over.
                            If IsNothing(xdata) = True Then
                                GoTo skip_blockdel1
                            End If

                            ' A match needs the exact surface name followed by MAX, so labels
                            ' belonging to other design surfaces are left alone.
                            If xdata(1) = Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text & "MAX" Then
                                max_flag = True
                                Old_Max_Pos(0) = Target_Block.InsertionPoint(0)
                                Old_Max_Pos(1) = Target_Block.InsertionPoint(1)
                                Target_Block.Delete()
                                j = j - 1
                                i = i - 1
                            End If
                            If xdata(1) = Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text & "MIN" Then
                                min_flag = True
                                Old_Min_Pos(0) = Target_Block.InsertionPoint(0)
                                Old_Min_Pos(1) = Target_Block.InsertionPoint(1)
                                Target_Block.Delete()
                                j = j - 1
                                i = i - 1
                            End If
skip_blockdel1:
                    End Select

                Catch ex As Exception

                End Try
            Next

        End If
        '**************************Paint Max Label**********************************************************************

        Start_Point(0) = Bays(1).Center_X
        Start_Point(1) = Bays(1).Center_Y
        ' The temporary probe runs 5000 units in Y, and the matching X offset, from the centre
        ' toward Max_Pos. It exists only to be intersected and is deleted at once.
        Max_Aerial_Line = ThisDrawing.ModelSpace.AddLine(Start_Point, Max_Pos)

        ' IntersectWith returns a flat array of x, y, z triples. acExtendNone counts only
        ' crossings within the probe segment itself.
        IntersectionPoints = Max_Aerial_Line.IntersectWith(frm_Grade_Feature_Line.Bay_Boundary, AcExtendOption.acExtendNone)
        Max_Aerial_Line.Delete()

        ' UBound above 0 means at least one triple came back; only the first crossing is used.
        If UBound(IntersectionPoints) > 0 Then
            xchange = IntersectionPoints(0)
            ychange = IntersectionPoints(1)
            ' The label sits a fraction of the way from the centre to the crossing. With centre
            ' (100,200), crossing (300,200) and MaxMin_Factor 0.8, Bay_Point is (260,200).
            Bay_Point(0) = Bays(1).Center_X - ((Bays(1).Center_X - xchange) * Global_Settings.MaxMin_Factor)
            Bay_Point(1) = Bays(1).Center_Y - ((Bays(1).Center_Y - ychange) * Global_Settings.MaxMin_Factor)

            Start_Point(0) = frm_Grade_Feature_Line.HingePX.Text
            Start_Point(1) = frm_Grade_Feature_Line.HingePY.Text

            End_Point(0) = frm_Grade_Feature_Line.GA_X.Text
            End_Point(1) = frm_Grade_Feature_Line.GA_Y.Text
            ' Max_Det, the line from the hinge point to the GA point, is built only so its Angle
            ' can rotate the block. It is deleted after the label is finished.
            Max_Det = ThisDrawing.ModelSpace.AddLine(Start_Point, End_Point)

            ' The slope type picks one of four block definitions; the text is compared as a string
            ' here. A type outside "1" to "4" inserts nothing, and Splbroto is then not set by
            ' this call.
            Select Case frm_Grade_Feature_Line.Slope_Type.Text
                Case "1"
                    Splbroto = ThisDrawing.ModelSpace.InsertBlock(Bay_Point, Global_Settings.MaxMin_Block, 1, 1, 1, 0)
                    Splbroto.Rotate(Bay_Point, Max_Det.Angle)
                    Splbroto.Layer = Global_Settings.Max_Layer
                Case "2"
                    Splbroto = ThisDrawing.ModelSpace.InsertBlock(Bay_Point, Global_Settings.MaxMin_Block2, 1, 1, 1, 0)
                    Splbroto.Rotate(Bay_Point, Max_Det.Angle)
                    Splbroto.Layer = Global_Settings.Max_Layer
                Case "3"
                    Splbroto = ThisDrawing.ModelSpace.InsertBlock(Bay_Point, Global_Settings.MaxMin_Block3, 1, 1, 1, 0)
                    Splbroto.Rotate(Bay_Point, Max_Det.Angle)
                    Splbroto.Layer = Global_Settings.Max_Layer
                Case "4"
                    Splbroto = ThisDrawing.ModelSpace.InsertBlock(Bay_Point, Global_Settings.MaxMin_Block4, 1, 1, 1, 0)
                    Splbroto.Rotate(Bay_Point, Max_Det.Angle)
                    Splbroto.Layer = Global_Settings.Max_Layer
            End Select

            ' When an old MAX label was deleted, the new one takes its old position instead of the
            ' computed Bay_Point, keeping a label the user may have moved.
            If max_flag = True Then
                Splbroto.Move(Splbroto.InsertionPoint, Old_Max_Pos)
            End If

            Dim xDataLayerNames(1) As Short
            Dim xDataLayerValues(1) As Object

            ' Group code 1001 carries the application name and 1000 carries the surface-plus-MAX
            ' string. The delete pass reads that string as element 1.
            xDataLayerNames(0) = 1001
            xDataLayerNames(1) = 1000

            xDataLayerValues(0) = "Land Form"
            xDataLayerValues(1) = Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text & "MAX"

            Splbroto.SetXData(xDataLayerNames, xDataLayerValues)

            Dim attributes As Object = Splbroto.GetAttributes
            attributes = Splbroto.GetAttributes
            ' The block's first attribute receives Max_Elevation formatted to Decimal_Places.
            attributes(0).TextString = FormatNumber(Bays(1).Max_Elevation, Global_Settings.Decimal_Places)
            Max_Det.Delete()
        End If

        ' The min probe is the max probe reversed: types 1 and 4 now point toward +Y and types 2
        ' and 3 toward −Y.
        If frm_Grade_Feature_Line.Slope_Type.Text = 1 Then
            Max_Pos(0) = Bays(1).Center_X - (-5000 / Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
            Max_Pos(1) = Bays(1).Center_Y + 5000
        End If

        If frm_Grade_Feature_Line.Slope_Type.Text = 2 Then
            Max_Pos(0) = Bays(1).Center_X + (-5000 / Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
            Max_Pos(1) = Bays(1).Center_Y - 5000
        End If

        If frm_Grade_Feature_Line.Slope_Type.Text = 3 Then
            Max_Pos(0) = Bays(1).Center_X + (-5000 / Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
            Max_Pos(1) = Bays(1).Center_Y - 5000
        End If

        If frm_Grade_Feature_Line.Slope_Type.Text = 4 Then
            Max_Pos(0) = Bays(1).Center_X - (-5000 / Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
            Max_Pos(1) = Bays(1).Center_Y + 5000
        End If

        ' This probe starts at the Center_X/Center_Y members, while Bay_Point below is still
        ' scaled from Bays(1)'s centre.
        Start_Point(0) = Center_X
        Start_Point(1) = Center_Y

        Max_Aerial_Line = ThisDrawing.ModelSpace.AddLine(Start_Point, Max_Pos)
        IntersectionPoints = Max_Aerial_Line.IntersectWith(frm_Grade_Feature_Line.Bay_Boundary, AcExtendOption.acExtendNone)
        Max_Aerial_Line.Delete()
        If UBound(IntersectionPoints) > 0 Then
            xchange = IntersectionPoints(0)
            ychange = IntersectionPoints(1)
            Bay_Point(0) = Bays(1).Center_X - ((Bays(1).Center_X - xchange) * Global_Settings.MaxMin_Factor)
            Bay_Point(1) = Bays(1).Center_Y - ((Bays(1).Center_Y - ychange) * Global_Settings.MaxMin_Factor)

            Start_Point(0) = frm_Grade_Feature_Line.HingePX.Text
            Start_Point(1) = frm_Grade_Feature_Line.HingePY.Text

            End_Point(0) = frm_Grade_Feature_Line.GA_X.Text
            End_Point(1) = frm_Grade_Feature_Line.GA_Y.Text
            ' The min block reuses the same hinge-to-GA angle as the max block, so both labels
            ' share one rotation.
            Max_Det = ThisDrawing.ModelSpace.AddLine(Start_Point, End_Point)

            Select Case frm_Grade_Feature_Line.Slope_Type.Text
                Case "1"
                    Splbroto = ThisDrawing.ModelSpace.InsertBlock(Bay_Point, Global_Settings.MaxMin_Block, 1, 1, 1, 0)
                    Splbroto.Rotate(Bay_Point, Max_Det.Angle)
                    Splbroto.Layer = Global_Settings.Min_Layer
                Case "2"
                    Splbroto = ThisDrawing.ModelSpace.InsertBlock(Bay_Point, Global_Settings.MaxMin_Block2, 1, 1, 1, 0)
                    Splbroto.Rotate(Bay_Point, Max_Det.Angle)
                    Splbroto.Layer = Global_Settings.Min_Layer
                Case "3"
                    Splbroto = ThisDrawing.ModelSpace.InsertBlock(Bay_Point, Global_Settings.MaxMin_Block3, 1, 1, 1, 0)
                    Splbroto.Rotate(Bay_Point, Max_Det.Angle)
                    Splbroto.Layer = Global_Settings.Min_Layer
                Case "4"
                    Splbroto = ThisDrawing.ModelSpace.InsertBlock(Bay_Point, Global_Settings.MaxMin_Block4, 1, 1, 1, 0)
                    Splbroto.Rotate(Bay_Point, Max_Det.Angle)
                    Splbroto.Layer = Global_Settings.Min_Layer
            End Select


            ' Restores the position of a deleted MIN label in the same way as the max branch.
            If min_flag = True Then
                Splbroto.Move(Splbroto.InsertionPoint, Old_Min_Pos)
            End If

            Dim xDataLayerNames(1) As Short
            Dim xDataLayerValues(1) As Object

            xDataLayerNames(0) = 1001
            xDataLayerNames(1) = 1000

            xDataLayerValues(0) = "Land Form"
            ' The MIN tag is what a later call's delete pass matches.
            xDataLayerValues(1) = Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text & "MIN"

            Splbroto.SetXData(xDataLayerNames, xDataLayerValues)

            Dim attributes As Object = Splbroto.GetAttributes
            attributes = Splbroto.GetAttributes
            ' The min block uses the same first attribute, filled with Min_Elevation.
            attributes(0).TextString = FormatNumber(Bays(1).Min_Elevation, Global_Settings.Decimal_Places)
            Max_Det.Delete()
        End If
    End Sub

    ''' <summary>
    ''' Works in two phases. First every output point in Temp_Bay_Points_Balance is probed and
    ''' candidate label positions are gathered into the two coordinate arrays. Then each candidate
    ''' is handed on, and Generate_Labels is called once.
    ''' </summary>
    Public Sub Extra_Labels(ByVal delete_existing As Boolean)
        Dim j As Integer
        Dim extra_label_tstyle As Short
        Dim extra_labels_count As Integer
        Dim k As Integer
        Dim Start_Point(2) As Double
        Dim End_Point(2) As Double
        Dim xchange, ychange As Double
        Dim ALine, Max_Aerial_Line As AcadLine
        Dim Label_Color As New AcadAcCmColor

        ' The last style in LForm_Label_Styles whose name equals ExtraLabel_Style wins. With no
        ' match the index stays 0.
        For k = 0 To 122
            If Global_Settings.ExtraLabel_Style = LForm_Label_Styles(k).LS_Name Then
                extra_label_tstyle = k
            End If
        Next

        extra_labels_count = 0

        Dim IntersectionPoints As Object

        Dim dvr(1) As Object
        Dim Bay_Point(1) As Object
        Dim x As Integer
        Dim Extra_Label_Pos(1) As Object

        ' Slots start at 1 because the count is raised before each store. That leaves room for at
        ' most 100000 labels across all points.
        Dim Extra_Label_X(100000) As Double
        Dim Extra_Label_Y(100000) As Double

        Dim esm_gradient, esm_y_intercept As Double

        esm_gradient = frm_Grade_Feature_Line.f_The_Gradient.Text
        esm_y_intercept = frm_Grade_Feature_Line.f_y_intercept2.Text

        ' The loop includes index Total_Output_Points itself. Points flagged "8000" in
        ' IsSinglePoint are skipped entirely.
        For k = 0 To Total_Output_Points

            If IsSinglePoint(k) = "8000" Then
                GoTo Label_Loop1
            End If
            '---Create Two Points of line 5000m either side of the Perpendicular Gradient Line---------
            xchange = Temp_Bay_Points_Balance(k).X + (5000 / frm_Grade_Feature_Line.f_Perp_Gradient.Text)
            Start_Point(0) = xchange
            Start_Point(1) = Temp_Bay_Points_Balance(k).Y + 5000.0!
            xchange = Temp_Bay_Points_Balance(k).X - (5000 / frm_Grade_Feature_Line.f_Perp_Gradient.Text)
            End_Point(0) = xchange
            End_Point(1) = Temp_Bay_Points_Balance(k).Y - 5000.0!

            Max_Aerial_Line = ThisDrawing.ModelSpace.AddLine(Start_Point, End_Point)
            IntersectionPoints = Max_Aerial_Line.IntersectWith(frm_Grade_Feature_Line.Bay_Boundary, AcExtendOption.acExtendNone)
            Max_Aerial_Line.Delete()
            x = 0

            If UBound(IntersectionPoints) > 0 Then

                ' The upper bound is converted to Integer by rounding. Two crossings give UBound 5
                ' and 5/3−1 ≈ 0.67, which rounds to 1, so there are two passes; one crossing gives
                ' 2/3−1 ≈ −0.33, which rounds to 0, so there is one pass.
                For j = 0 To UBound(IntersectionPoints) / 3 - 1
                    dvr(0) = IntersectionPoints(x)
                    dvr(1) = IntersectionPoints(x + 1)
                    Bay_Point(0) = Temp_Bay_Points_Balance(k).X
                    Bay_Point(1) = Temp_Bay_Points_Balance(k).Y
                    ' A crossing qualifies only if its distance from the point lies strictly
                    ' between Extra_Label_F1 and Extra_Label_F2. Crossings too near or too far
                    ' produce no label.
                    If Math.Abs(Distance(Bay_Point, dvr)) > Global_Settings.Extra_Label_F1 And Math.Abs(Distance(Bay_Point, dvr)) < Global_Settings.Extra_Label_F2 Then
                        Start_Point(0) = Temp_Bay_Points_Balance(k).X
                        Start_Point(1) = Temp_Bay_Points_Balance(k).Y
                        End_Point(0) = dvr(0)
                        End_Point(1) = dvr(1)

                        ' The count is raised before the store, so stored labels occupy slots 1 to
                        ' extra_labels_count.
                        extra_labels_count = extra_labels_count + 1
                        xchange = dvr(0)
                        ychange = dvr(1)
                        ' As with the max/min labels, the position is interpolated toward the
                        ' crossing. With point (0,0), crossing (40,0) and aExtra_Label_Pos 0.5,
                        ' the label goes at (20,0).
                        Extra_Label_Pos(0) = Temp_Bay_Points_Balance(k).X - ((Temp_Bay_Points_Balance(k).X - xchange) * Global_Settings.aExtra_Label_Pos)
                        Extra_Label_Pos(1) = Temp_Bay_Points_Balance(k).Y - ((Temp_Bay_Points_Balance(k).Y - ychange) * Global_Settings.aExtra_Label_Pos)

                        Extra_Label_X(extra_labels_count) = Extra_Label_Pos(0)
                        Extra_Label_Y(extra_labels_count) = Extra_Label_Pos(1)

                    End If
                    ' x steps over z to the next triple's x value.
                    x = x + 3
                Next
            Else
            End If
            ' The second probe runs along the gradient itself. Its two ends are symmetric
            ' about the point.
            xchange = Temp_Bay_Points_Balance(k).X + (-5000 / esm_gradient)
            Start_Point(0) = xchange
            Start_Point(1) = Temp_Bay_Points_Balance(k).Y - 5000.0!
            xchange = Temp_Bay_Points_Balance(k).X - (-5000 / esm_gradient)
            End_Point(0) = xchange
            End_Point(1) = Temp_Bay_Points_Balance(k).Y + 5000.0!
            Max_Aerial_Line = ThisDrawing.ModelSpace.AddLine(Start_Point, End_Point)
            IntersectionPoints = Max_Aerial_Line.IntersectWith(frm_Grade_Feature_Line.Bay_Boundary, AcExtendOption.acExtendNone)
            Max_Aerial_Line.Delete()
            x = 0

            If UBound(IntersectionPoints) > 0 Then

                For j = 0 To UBound(IntersectionPoints) / 3 - 1
                    dvr(0) = IntersectionPoints(x)
                    dvr(1) = IntersectionPoints(x + 1)
                    Bay_Point(0) = Temp_Bay_Points_Balance(k).X
                    Bay_Point(1) = Temp_Bay_Points_Balance(k).Y
                    If Math.Abs(Distance(Bay_Point, dvr)) > Global_Settings.Extra_Label_F1 And Math.Abs(Distance(Bay_Point, dvr)) < Global_Settings.Extra_Label_F2 Then
                        Start_Point(0) = Temp_Bay_Points_Balance(k).X
                        Start_Point(1) = Temp_Bay_Points_Balance(k).Y
                        End_Point(0) = dvr(0)
                        End_Point(1) = dvr(1)

                        extra_labels_count = extra_labels_count + 1
                        xchange = dvr(0)
                        ychange = dvr(1)
                        Extra_Label_Pos(0) = Temp_Bay_Points_Balance(k).X - ((Temp_Bay_Points_Balance(k).X - xchange) * Global_Settings.aExtra_Label_Pos)
                        Extra_Label_Pos(1) = Temp_Bay_Points_Balance(k).Y - ((Temp_Bay_Points_Balance(k).Y - ychange) * Global_Settings.aExtra_Label_Pos)

                        Extra_Label_X(extra_labels_count) = Extra_Label_Pos(0)
                        Extra_Label_Y(extra_labels_count) = Extra_Label_Pos(1)

                    End If
                    x = x + 3
                Next
            Else
            End If
Label_Loop1:
        Next

        ' Total_Output_Points is cleared once every point has been probed, so the next caller
        ' starts from an empty set of output points.
        Total_Output_Points = 0

        ' Calculate_Extra_Label receives each label's 1-based slot number together with its
        ' coordinates.
        For k = 1 To extra_labels_count
            Calculate_Extra_Label(k, Extra_Label_X(k), Extra_Label_Y(k))
        Next

        ' The two calls differ only in their final argument, which carries delete_existing.
        If delete_existing = True Then
            Generate_Labels(Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text, extra_label_tstyle, False, True, True)
        Else
            Generate_Labels(Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text, extra_label_tstyle, False, True, False)
        End If

    End Sub

End Class
