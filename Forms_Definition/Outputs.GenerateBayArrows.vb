' Places a bay arrow block in model space for a named design surface, and loads and saves the
' Outputs form's lists in a per-drawing data file. Generate_Bay_Arrows can delete earlier arrows
' whose xdata names the surface and keep the last deleted one's position. It can also reload bay
' data and volumes through the grade form. It then inserts a block chosen by slope type, turns it
' toward the GA point and fills its attributes from the chosen style. Open_Outputs_Form and
' Save_Outputs_Form share one line-based layout in Outputs.dat, so any change to one must be made
' to the other.
Imports System.IO
Imports System.Windows.Forms.Control
Imports System.Windows.Forms.ListView
Imports System.Drawing.Color
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.Interop.Common

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one arrow from the shared Bays(1) record, the grade form's text boxes and style
    ''' LForm_Bay_Arrow_Styles(SI_Index). SI_Index must be a valid style index.
    ''' </summary>
    Function Generate_Bay_Arrows(ByRef aDesign_Surface As String, ByRef SI_Index As Integer, ByRef Do_Recalc As Boolean, Delete_Existing As Boolean) As Object


        Dim aecObjects = ThisDrawing.Application
        ' Gets the land application by ProgID. Its active document supplies the sites searched
        ' when Do_Recalc is set.
        Dim app = aecObjects.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        Dim doc
        Dim Res
        If app Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Function
        End If
        doc = app.ActiveDocument
        Dim Pnt1(2) As Double
        Dim PNT(2) As Double
        Dim CTR(2) As Double
        Dim Pnt2(2) As Double
        Dim myPoint(1) As Short
        Dim myVariant(1) As Object
        Dim Final_Val As String
        Dim Label_Text As String
        Dim ind As Integer
        Dim i As Integer
        Dim oOffsetFLXDATA
        Dim iLoop As Integer
        Dim objTagAtt As AcadAttribute
        Dim oLine As Autodesk.AutoCAD.Interop.Common.AcadLine
        Dim blockObj As AcadBlockReference
        Dim Val_D As Double
        Dim oFeatureLine1 As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
        Dim oData
        Dim xData
        Dim Ref_Pnt(2) As Double
        Dim Found_Ref_Pnt As Boolean
        Found_Ref_Pnt = False
        Dim Index As Integer
        Dim SS As Autodesk.AutoCAD.Interop.AcadSelectionSet = Nothing

        ' The delete pass walks the selection set that the grade form returns for "INSERT".
        SS = frm_Grade_Feature_Line.SetSelection("INSERT")

        If Delete_Existing = True Then
            Index = ThisDrawing.ModelSpace.Count - 1
            ' The loop bound comes from the model space count, not the selection count. Any
            ' exception on an item, such as an index past the end of the set, is swallowed so the
            ' loop carries on.
            For lpz = 0 To Index
                Try
                    Dim EE As Object = SS.Item(lpz)

                    Dim xtype = EE.ObjectName
                    If xtype = "AcDbBlockReference" Then
                        Dim eBlockRef As AcadBlockReference = EE
                        ' oData holds the xdata values. Entry 1 is the string written with group
                        ' code 1000 further down, so it matches arrows this method created for the
                        ' same surface.
                        eBlockRef.GetXData("", xData, oData)
                        If IsNothing(oData) Then
                        Else

                            If oData(1) = aDesign_Surface Then


                                Found_Ref_Pnt = True
                                ' Only X and Y are kept, and Ref_Pnt(2) stays 0. If several arrows
                                ' match, the last one deleted sets the point the new arrow moves
                                ' to.
                                Ref_Pnt(0) = eBlockRef.InsertionPoint(0)
                                Ref_Pnt(1) = eBlockRef.InsertionPoint(1)

                                eBlockRef.Delete()
                                Index = Index - 1
                                ' lpz is stepped back after a deletion so the next pass reads the
                                ' same position again.
                                lpz = lpz - 1

                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next lpz
        End If

        Res = True
        If Res = False Then
            Res = MsgBox("Block: " & LForm_Bay_Arrow_Styles(SI_Index).aBlock & " not found. Please update Bay Arrow Style to correct Block.", vbInformation, "Site Leveller")
        Else
            ' The grade form is recreated if it was closed, because its text boxes are read and
            ' written from here on.
            If frm_Grade_Feature_Line.IsDisposed = True Then
                frm_Grade_Feature_Line = New Grade_Feature_Line
            End If
            frm_Grade_Feature_Line.Temp3.Text = aDesign_Surface

            ' The text is converted to Double implicitly, so a non-numeric hinge coordinate throws
            ' here.
            Pnt1(0) = frm_Grade_Feature_Line.HingePX.Text
            Pnt1(1) = frm_Grade_Feature_Line.HingePY.Text


            frm_Grade_Feature_Line.Temp4.Text = frm_Grade_Feature_Line.Hinge_Point_Ch.Text

            ' Update Bay Arrow Levels on Bays if button clicked 17/12/18
            If Do_Recalc = True Then
                Dim oSites As Autodesk.AECC.Interop.Land.AeccSites
                Dim Found As Boolean
                Found = False
                oSites = doc.Sites
                ' Searches each site for a feature line with the surface's name and stores it in
                ' the grade form's oFeature. Item throws when the name is absent, which sets Bad.
                ' Once Found is set, later sites are not queried, so the first matching site wins.
                For I2 = 0 To oSites.Count - 1
                    Dim oSite As Autodesk.AECC.Interop.Land.AeccSite
                    oSite = oSites.Item(I2)

                    Dim Bad As Integer
                    Bad = 0
                    If Found = False Then
                        Try

                            ' Looks for Design Guide
                            frm_Grade_Feature_Line.oFeature = oSite.FeatureLines.Item(aDesign_Surface)


                        Catch Ex As Exception
                            Bad = 1
                        End Try
                        If Bad = 0 Then
                            'if Bad=0 then  found feature with that name.
                            Found = True

                        End If
                    End If
                Next
                ' Bay data is reloaded, read and pushed to the edit form before the hinge values
                ' are read again. The arrow then uses whatever those calls leave in the form.
                ' Volumes are recalculated against the Natural_Surface text last.
                frm_Grade_Feature_Line.Load_Bay(aDesign_Surface)
                frm_Grade_Feature_Line.Read_Bay_Information(aDesign_Surface)
                frm_Create_Edit_Bay.Update_Grade_Form_Data()

                frm_Grade_Feature_Line.Temp3.Text = aDesign_Surface

                Pnt1(0) = frm_Grade_Feature_Line.HingePX.Text
                Pnt1(1) = frm_Grade_Feature_Line.HingePY.Text


                frm_Grade_Feature_Line.Temp4.Text = frm_Grade_Feature_Line.Hinge_Point_Ch.Text
                frm_Grade_Feature_Line.Calculate_Volumes(aDesign_Surface, frm_Grade_Feature_Line.Natural_Surface.Text)
            End If


            ' The arrow is always centred on Bays(1), the record the loads above fill, not on
            ' Bays(0).
            CTR(0) = Bays(1).Center_X
            CTR(1) = Bays(1).Center_Y

            PNT(0) = Pnt1(0)
            PNT(1) = Pnt1(1)
            PNT(2) = 0#
            CTR(2) = 0#
            Pnt2(0) = frm_Grade_Feature_Line.GA_X.Text
            Pnt2(1) = frm_Grade_Feature_Line.GA_Y.Text
            Pnt2(2) = 0
            Dim Break1 As Boolean
            Break1 = False
            ' Slope_Type "1" to "4" selects aBlock to aBlock4. Any other text leaves Break1 False,
            ' so the fallback below inserts aBlock.
            Select Case frm_Grade_Feature_Line.Slope_Type.Text

                Case "1"
                    blockObj = ThisDrawing.ModelSpace.InsertBlock(CTR, LForm_Bay_Arrow_Styles(SI_Index).aBlock, 1.0, 1.0, 1.0, 0.0)
                    Break1 = True
                Case "2"
                    blockObj = ThisDrawing.ModelSpace.InsertBlock(CTR, LForm_Bay_Arrow_Styles(SI_Index).aBlock2, 1.0, 1.0, 1.0, 0.0)
                    Break1 = True
                Case "3"
                    blockObj = ThisDrawing.ModelSpace.InsertBlock(CTR, LForm_Bay_Arrow_Styles(SI_Index).aBlock3, 1.0, 1.0, 1.0, 0.0)
                    Break1 = True
                Case "4"
                    blockObj = ThisDrawing.ModelSpace.InsertBlock(CTR, LForm_Bay_Arrow_Styles(SI_Index).aBlock4, 1.0, 1.0, 1.0, 0.0)
                    Break1 = True
            End Select


            If Break1 = False Then
                blockObj = ThisDrawing.ModelSpace.InsertBlock(CTR, LForm_Bay_Arrow_Styles(SI_Index).aBlock, 1.0, 1.0, 1.0, 0.0)

            End If

            ' Group code 1001 carries the application name "Land Form" and 1000 carries the
            ' surface name. The delete pass compares against that second value.
            myPoint(0) = 1001
            myPoint(1) = 1000
            myVariant(0) = "Land Form"
            myVariant(1) = aDesign_Surface


            blockObj.SetXData(myPoint, myVariant)
            blockObj.Layer = Global_Settings.Bay_Arrow_Layers
            ' The temporary line runs from the hinge point to the GA point and is used only for
            ' its Angle before being deleted. For example, hinge (0,0) and GA (10,10) give 0.785
            ' radians, a 45 degree turn.
            oLine = ThisDrawing.ModelSpace.AddLine(PNT, Pnt2)
            ' When an older arrow was removed, the new one is moved onto its insertion point and
            ' rotated about that point, so a regenerated arrow keeps its old place. Otherwise it
            ' turns about the bay centre.
            If Found_Ref_Pnt = True Then
                blockObj.Move(CTR, Ref_Pnt)
                blockObj.Rotate(Ref_Pnt, oLine.Angle)
            Else
                blockObj.Rotate(CTR, oLine.Angle)
            End If

            oLine.Delete()
            ' Entries 0 to 40 are read, and an entry with an empty tag name is skipped. Final_Val
            ' is cleared for each entry, so a value name that matches none of these gives blank.
            For I = 0 To 40
                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aAttribute = "" Then

                Else
                    Final_Val = ""
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Number" Then
                        ' ind is never assigned in this method, so "Number" yields 0.
                        Final_Val = ind
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Bay Name" Then
                        Final_Val = frm_Grade_Feature_Line.Design_Surface.Text
                    End If

                    ' Blanking under No_Labels applies to every value here except Number, Bay Name
                    ' and Natural Surface, which keep their value.
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Maximum Elevation" Then
                        Final_Val = Bays(1).Max_Elevation
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Minimum Elevation" Then
                        Final_Val = Bays(1).Min_Elevation
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If

                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Natural Surface" Then
                        Final_Val = Bays(1).Natural_Surface

                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Total Points" Then
                        Final_Val = Bays(1).Total_Points
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Total Cut/HA (VOL)" Then
                        Final_Val = Bays(1).Total_CutHA
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Standard Total Cut/HA (VOL)" Then
                        Final_Val = Bays(1).CutHA
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Total Ha" Then
                        Final_Val = Bays(1).Total_ACRE
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Haulage Distance" Then
                        Final_Val = Bays(1).Haulage_DIST
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Standard Cut (VOL)" Then
                        Final_Val = Bays(1).Total_SC
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Standard Fill (VOL)" Then
                        Final_Val = Bays(1).Total_SF
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Existing Topsoil Removed (VOL)" Then
                        Final_Val = Bays(1).Total_TC
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Total Reinstated Topsoil (VOL)" Then
                        Final_Val = Bays(1).Total_RT
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Subgrade Cut (VOL)" Then
                        Final_Val = Bays(1).Total_NC
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Reinstated Topsoil (in Cut) (VOL)" Then
                        Final_Val = Bays(1).Total_TTC
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Reinstated Topsoil (in Fill) (VOL)" Then
                        Final_Val = Bays(1).Total_TTF
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Total Cut (VOL)" Then
                        Final_Val = Bays(1).Total_Cut
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Total Fill (VOL)" Then
                        Final_Val = Bays(1).Total_Fill
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Grade %" Then
                        Final_Val = Bays(1).aGrade
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aValue = "Slope 1:" Then
                        ' A zero grade gives a blank slope to avoid dividing by zero.
                        If Bays(1).aGrade = 0 Then
                            Final_Val = ""
                        Else
                            ' The slope is 100 over the grade without its sign. Grade 2.5 gives
                            ' |1/-2.5 × 100| = 40, and grade 3 gives 33.33, which rounds to 33.
                            Val_D = Math.Abs(1.0# / (-Bays(1).aGrade) * 100)
                            Val_D = Math.Round(Val_D, 0, MidpointRounding.AwayFromZero)
                            Final_Val = Val_D
                        End If
                        If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                            Final_Val = ""
                        End If
                    End If
                    ' Only numeric text is formatted, to aDP decimals. For example, 40 with aDP 2
                    ' becomes "40.00", while blank text stays blank.
                    If IsNumeric(Final_Val) Then
                        Final_Val = FormatNumber(Final_Val, LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aDP, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    Else
                    End If
                    ' With No_Labels checked, prefix and suffix are dropped, so most attributes
                    ' end up empty. Otherwise the value is wrapped as prefix & value & suffix.
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                        Label_Text = Final_Val
                    Else
                        Label_Text = LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aPrefix & Final_Val & LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aSuffix
                    End If
                    Dim atts
                    ' Attributes are fetched for each entry. Every attribute whose tag equals the
                    ' entry's tag gets the text, so duplicate tags all receive it.
                    atts = blockObj.GetAttributes
                    For iLoop = LBound(atts) To UBound(atts)
                        If atts(iLoop).TagString = LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(I).aAttribute Then
                            atts(iLoop).TextString = Label_Text
                        End If
                    Next iLoop
                End If
            Next I
        End If
    End Function
    ''' <summary>
    ''' Clears the three lists, then reads Outputs.dat in this order: the label count with
    ''' prefix/suffix pairs, the table count with one name each, the arrow count with pairs, the
    ''' point group flag and the point group name. Any failure, such as a missing file or a
    ''' non-numeric count, ends the read quietly and leaves the lists partly filled.
    ''' </summary>
    Public Sub Open_Outputs_Form()
        Dim sr As StreamReader = Nothing
        Try
            Label_Output.Items.Clear()
            TableOutput.Items.Clear()
            BA_List.Items.Clear()
            Dim xName As String
            Dim LocationSL As String
            Dim myCount As Integer
            ' The staging arrays hold indexes 0 to 1000. A count above 1001 throws out of range
            ' and ends the read through the Catch.
            Dim Prefix(1000) As String
            Dim Suffix(1000) As String
            Dim Number_Suffix As String
            Dim DP(1000) As String
            Dim Number_DP As String
            Dim BA_Prefix(1000) As String
            Dim BA_Suffix(1000) As String
            Dim Number_BA As String
            Dim Use_PG As Boolean
            Dim PG As String
            Dim Line As String


            ' The last four characters of the drawing name are dropped. For "Site.dwg" the file is
            ' <drawing path>\Site-SL\Outputs.dat, the same path the save uses.
            xName = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
            LocationSL = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & xName & "-SL" & System.IO.Path.DirectorySeparatorChar & "Outputs.dat"

            sr = New StreamReader(LocationSL)

            Line = sr.ReadLine()


            'READ Label Prefix File Start
            Number_Suffix = CInt(Line)
            Dim item As ListViewItem
            For myCount = 0 To Number_Suffix - 1
                Line = sr.ReadLine()

                Prefix(myCount) = Line
                Line = sr.ReadLine()

                Suffix(myCount) = Line
                item = Label_Output.Items.Add(Prefix(myCount))
                item.SubItems.Add(Suffix(myCount))
            Next
            'READ Table Nos Start
            Line = sr.ReadLine()


            ' BA_Prefix is reused to stage table names. The arrow section overwrites it right
            ' after, which is harmless because the values are already in TableOutput.
            Number_BA = CInt(Line)

            For myCount = 0 To Number_BA - 1
                Line = sr.ReadLine()
                BA_Prefix(myCount) = Line
                item = TableOutput.Items.Add(BA_Prefix(myCount))
            Next


            'READ Block Arrow File Start
            Line = sr.ReadLine()

            Number_BA = CInt(Line)

            For myCount = 0 To Number_BA - 1
                Line = sr.ReadLine()
                BA_Prefix(myCount) = Line
                Line = sr.ReadLine()
                BA_Suffix(myCount) = Line
                item = BA_List.Items.Add(BA_Prefix(myCount))
                item.SubItems.Add(BA_Suffix(myCount))
            Next


            Line = sr.ReadLine()
            ' The save writes CheckState as a number. CBool turns "1" into True and "0" into
            ' False.
            Use_PG = CBool(Line)
            If Use_PG = True Then
                UsePG.CheckState = CheckState.Checked
            Else
                UsePG.CheckState = CheckState.Unchecked
            End If

            Line = sr.ReadLine()
            PG = Line
            ' One more line is read after the point group name, and its value is not used.
            Line = sr.ReadLine()
            zPgroup.Text = PG

            ' Close the file.
            sr.Close()
        Catch Ex As Exception
            If sr IsNot Nothing Then sr.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the same sections in the same order the open reads them, overwriting any existing
    ''' Outputs.dat. There is no Catch, so a missing "-SL" folder makes the StreamWriter throw to
    ''' the caller.
    ''' </summary>
    Public Sub Save_Outputs_Form()

        Dim myCount As Integer

        Dim LocOffsetTXT As String 'location and name of file Outputs.dat
        Dim xname As String
        xname = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        LocOffsetTXT = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & xname & "-SL" & System.IO.Path.DirectorySeparatorChar & "Outputs.dat"

        Dim sw As StreamWriter = New StreamWriter(LocOffsetTXT)

        'SAVE Label Prefix/Suffix & DP
        sw.WriteLine(CInt(Label_Output.Items.Count))
        For myCount = 0 To Label_Output.Items.Count - 1
            sw.WriteLine(Label_Output.Items(myCount).Text)
            ' Each label item must have a subitem at index 1, as the open creates. An item without
            ' one throws here after earlier lines are written.
            sw.WriteLine(Label_Output.Items(myCount).SubItems(1).Text)
        Next
        'SAVE Table Nos
        sw.WriteLine(CInt(TableOutput.Items.Count))
        ' Only the table item text is saved. The duplicate subitem added by Button3 is not stored.
        For myCount = 0 To TableOutput.Items.Count - 1
            sw.WriteLine(TableOutput.Items(myCount).Text)
        Next
        'SAVE Block Arrow File Start
        sw.WriteLine(CInt(BA_List.Items.Count))

        For myCount = 0 To BA_List.Items.Count - 1

            sw.WriteLine(BA_List.Items(myCount).Text)
            sw.WriteLine(BA_List.Items(myCount).SubItems(1).Text)


        Next
        ' Unchecked writes 0 and Checked writes 1. Indeterminate writes 2, which the open reads
        ' back as True.
        sw.WriteLine(CInt(UsePG.CheckState))
        ' The point group name is taken from Point_Group_List, and the open puts this line into
        ' zPgroup.
        sw.WriteLine(Point_Group_List.Text)
        sw.Close()
    End Sub
    Private Sub Outputs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub Label_Output_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub Delete_Existing_CheckedChanged(sender As Object, e As EventArgs) Handles Delete_Existing.CheckedChanged

    End Sub

    ''' <summary>
    ''' Adds the bay name typed or selected in TBBayList to TableOutput unless an item with exactly
    ''' that text already exists. The text is stored both as the item and as its subitem.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim i As Integer
        Dim goodadd As Boolean
        Dim item As ListViewItem
        goodadd = True
        For i = 0 To TableOutput.Items.Count - 1
            If TBBayList.Text = TableOutput.Items(i).Text Then
                goodadd = False
            End If
        Next i
        If goodadd = True Then
            item = TableOutput.Items.Add(TBBayList.Text)
            item.SubItems.Add(TBBayList.Text)
        End If
    End Sub
    ''' <summary>
    ''' Replaces the table list with every entry of TBBayList in order. Because the list is cleared
    ''' first there is no duplicate check, and repeated source entries are kept.
    ''' </summary>
    Sub Add_All_Bays_For_Tables()
        TableOutput.Items.Clear()
        For i = 0 To TBBayList.Items.Count - 1
            TableOutput.Items.Add(TBBayList.Items(i))

        Next

    End Sub
    ''' <summary>
    ''' Fills the table list with all bays in one step.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Add_All_Bays_For_Tables()
    End Sub
End Class
