' Compiled only when NCAD is not 1, this code places a bay arrow block for a design surface and
' keeps the Outputs form's lists in a file next to the drawing. Generate_Bay_Arrows reads hinge,
' grade-point and slope-type text from frm_Grade_Feature_Line, with an optional recalculation
' through that form, and takes figures from Bays(1). It inserts the block chosen by the style
' LForm_Bay_Arrow_Styles(SI_Index), turns it from the hinge toward the grade point and fills its
' attributes. With deletion on, earlier arrows carrying the same surface name in their XData are
' removed and the new one takes the last one's place. Open_Outputs_Form and Save_Outputs_Form read
' and write Outputs.dat line by line in the same order.
#If Not NCAD = 1 Then
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Partial Public Class Outputs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Of these controls, UsePG, Point_Group_List, Label_Output, TableOutput, BA_List and zPgroup
    ''' are what Open_Outputs_Form fills and Save_Outputs_Form writes back; each Label_Output and
    ''' BA_List row holds a text plus one subitem.
    ''' </summary>
    Public WithEvents UsePG As System.Windows.Forms.CheckBox
    Public WithEvents Point_Group_List As System.Windows.Forms.ComboBox
    Public WithEvents Delete_Existing As System.Windows.Forms.CheckBox
    Public WithEvents Value As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Output As System.Windows.Forms.ListView
    Friend WithEvents TableOutput As System.Windows.Forms.ListView
    Public WithEvents aSuffix As System.Windows.Forms.TextBox
    Public WithEvents aDP As System.Windows.Forms.TextBox
    Friend WithEvents BA_List As System.Windows.Forms.ListView
    Public WithEvents zPgroup As System.Windows.Forms.Label
    Public WithEvents aPrefix As System.Windows.Forms.TextBox

    ''' <summary>
    ''' SI_Index selects the style whose block names and attribute mapping are used. The
    ''' Delete_Existing parameter hides the checkbox field of the same name, so the deletion step
    ''' below follows the passed Boolean, not the control. No return value is assigned, so callers
    ''' get Nothing.
    ''' </summary>
    Public Function Generate_Bay_Arrows(ByRef aDesign_Surface As String, ByRef SI_Index As Short, ByRef Do_Recalc As Boolean, Delete_Existing As Boolean)
        Dim aAcadApp As AcadApplication
        aAcadApp = ThisDrawing.Application

        Dim o As Object
        Dim getAeccApp As Object
        ' The Civil land application object is fetched by ProgID; its ActiveDocument supplies the
        ' Sites searched during a recalculation.
        getAeccApp = aAcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If getAeccApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Function
        End If

        o = getAeccApp.ActiveDocument

        Dim aBase_Point() As Double
        Dim aArrow_Arrow() As Double
        Dim aAngle() As Double
        Dim aLEADER As AcadLine

        ' Three-element arrays are the X, Y, Z point form that the AutoCAD COM methods take.
        aArrow_Arrow = New Double(2) {}
        aBase_Point = New Double(2) {}
        aAngle = New Double(2) {}
        ' Holds the group codes and values of the XData pair written onto the new block.
        Dim codes(1) As Short
        Dim values(1) As Object

        Dim ok As Boolean = False
        Dim BA_XY_P(2) As Double
        Dim oBlockRef As AcadBlockReference
        Dim oFeature As Autodesk.AECC.Interop.Land.AeccLandFeatureLine
        Dim oAttribute As AcadAttribute

        Dim a1
        Dim bname As String
        Dim ent As Object
        Dim entName As Object
        Dim xDataTitle1, xDataValue1 As Object
        Dim Current_HingeX As Double
        Dim Current_HingeY As Double
        Dim Bay_Center_X As Double
        Dim Bay_Center_Y As Double
        Dim Bay_Number As Short

        Dim j As Short
        Dim MainSelection As AcadSelectionSet = Nothing
        Dim sc As Integer
        Dim Ent_Total As Integer
        Dim oBRef As AcadBlockReference
        Dim i As Short

        Dim oSites As Autodesk.AECC.Interop.Land.AeccSites
        Dim oSite As Autodesk.AECC.Interop.Land.AeccSite
        Dim siteCount As Integer
        Dim Site_Total As Integer
        Dim s As Integer

        Dim attValue As Object
        Dim attTagString As String

        Dim temp As Object
        Dim Attribute_Value As String
        Dim Slope_Percentage As Double
        Dim used As Boolean
        Dim Generated_Bay_Arrow_Style As Object

        MainSelection = frm_Grade_Feature_Line.SetSelection("INSERT")

        If Delete_Existing = True Then
            ' The upper bound comes from the model-space count and is fixed when the For starts,
            ' so decrementing Ent_Total later does not shorten the loop. Any failure on an item,
            ' such as an index the selection doesn't have, lands in the empty Catch and the scan
            ' moves on.
            Ent_Total = ThisDrawing.ModelSpace.Count - 1
            For sc = 0 To Ent_Total
                Try
                    ent = MainSelection.Item(sc)
                    entName = ent.ObjectName
                    If entName = "AcDbBlockReference" Then
                        oBRef = ent
                        ' Arrows made by this function carry XData of application name then
                        ' surface name (see SetXData below), so element 1 of the values is the
                        ' surface name compared here.
                        oBRef.GetXData("", xDataTitle1, xDataValue1)
                        If IsNothing(xDataValue1) Then
                        Else
                            If xDataValue1(1) = aDesign_Surface Then
                                ' Only the last matching arrow's X and Y are kept; Z of BA_XY_P
                                ' stays 0. ok tells the placement step to put the new arrow at
                                ' this spot instead of at the bay centre.
                                ok = True
                                BA_XY_P(0) = oBRef.InsertionPoint(0)
                                BA_XY_P(1) = oBRef.InsertionPoint(1)
                                oBRef.Delete()
                                Ent_Total = Ent_Total - 1
                                ' Stepping sc back makes the next pass read the same index again
                                ' after a delete.
                                sc = sc - 1
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        End If

        Generated_Bay_Arrow_Style = True

        If Generated_Bay_Arrow_Style = False Then
            temp = MsgBox("Block: " & LForm_Bay_Arrow_Styles(SI_Index).aBlock & " not found. Please update Bay Arrow Style to correct Block.", MsgBoxStyle.Information, "Site Leveller")
            Exit Function
        End If

        'Main routine here**************************
        If frm_Grade_Feature_Line.IsDisposed = True Then
            ' The hinge, grade-point and slope-type text boxes read below live on this form, so a
            ' disposed instance is replaced before use.
            frm_Grade_Feature_Line = New Grade_Feature_Line
        End If

        frm_Grade_Feature_Line.Temp3.Text = aDesign_Surface
        ' CDbl throws on blank or non-numeric text and nothing in this function catches it, so
        ' these boxes must hold numbers.
        Current_HingeX = CDbl(frm_Grade_Feature_Line.HingePX.Text)
        Current_HingeY = CDbl(frm_Grade_Feature_Line.HingePY.Text)
        frm_Grade_Feature_Line.Temp4.Text = frm_Grade_Feature_Line.Hinge_Point_Ch.Text

        If Do_Recalc = True Then
            'To get gradants we must calculate volumes to find out which direction way is up! To do this we must
            'read in all the drawing data firstly by opening each site, then reading the layers, then loops, then
            'using the design surface extract the feature lines. We can then re-calculate all the volumes.

            used = False

            oSites = o.Sites

            'Find out which site design surfaces can be found in.

            For s = 0 To oSites.Count - 1
                ' Sites are searched in order for a feature line named aDesign_Surface; Item
                ' throws when it is absent, which sets siteCount. The first site holding it sets
                ' used, so later sites are skipped and oFeature keeps that first match.
                oSite = oSites.Item(s)
                siteCount = 0

                If Not used = True Then
                    Try
                        frm_Grade_Feature_Line.oFeature = oSite.FeatureLines.Item(aDesign_Surface)
                    Catch ex1 As Exception
                        siteCount = 1
                    End Try

                    If siteCount = 0 Then
                        used = True
                    End If
                End If

            Next

            ' After this reload the hinge boxes are read again below, so the arrow uses what the
            ' reload left on the form rather than the values read before it.
            frm_Grade_Feature_Line.Load_Bay(aDesign_Surface)

            frm_Grade_Feature_Line.Read_Bay_Information(aDesign_Surface)

            frm_Create_Edit_Bay.Update_Grade_Form_Data()

            'Calculates the each individual bay area and total areas of all the bays

            frm_Grade_Feature_Line.Temp3.Text = aDesign_Surface
            Current_HingeX = CDbl(frm_Grade_Feature_Line.HingePX.Text)
            Current_HingeY = CDbl(frm_Grade_Feature_Line.HingePY.Text)
            frm_Grade_Feature_Line.Temp4.Text = frm_Grade_Feature_Line.Hinge_Point_Ch.Text

            ' Volumes are worked out against the surface named in the form's Natural_Surface box.
            frm_Grade_Feature_Line.Calculate_Volumes(aDesign_Surface, frm_Grade_Feature_Line.Natural_Surface.Text)
        End If

        ' The arrow is based on the first bay, Bays(1). Its centre is the insertion point unless
        ' an old arrow's position was kept.
        Bay_Center_X = Bays(1).Center_X
        Bay_Center_Y = Bays(1).Center_Y

        aArrow_Arrow(0) = Current_HingeX
        aArrow_Arrow(1) = Current_HingeY
        aArrow_Arrow(2) = 0

        aBase_Point(0) = Bay_Center_X
        aBase_Point(1) = Bay_Center_Y
        aBase_Point(2) = 0

        ' The grade point and the hinge fix the arrow direction: a temporary line from hinge to
        ' grade point supplies the angle.
        aAngle(0) = CDbl(frm_Grade_Feature_Line.GA_X.Text)
        aAngle(1) = CDbl(frm_Grade_Feature_Line.GA_Y.Text)
        aAngle(2) = 0

        ' Slope_Type 1 to 4 picks one of the style's four block names; for any other text no block
        ' is inserted, oBlockRef stays Nothing and SetXData below throws.
        Select Case frm_Grade_Feature_Line.Slope_Type.Text
            Case "1"
                oBlockRef = ThisDrawing.ModelSpace.InsertBlock(aBase_Point, LForm_Bay_Arrow_Styles(SI_Index).aBlock, 1, 1, 1, 0)
            Case "2"
                oBlockRef = ThisDrawing.ModelSpace.InsertBlock(aBase_Point, LForm_Bay_Arrow_Styles(SI_Index).aBlock2, 1, 1, 1, 0)
            Case "3"
                oBlockRef = ThisDrawing.ModelSpace.InsertBlock(aBase_Point, LForm_Bay_Arrow_Styles(SI_Index).aBlock3, 1, 1, 1, 0)
            Case "4"
                oBlockRef = ThisDrawing.ModelSpace.InsertBlock(aBase_Point, LForm_Bay_Arrow_Styles(SI_Index).aBlock4, 1, 1, 1, 0)
        End Select

        ' Group code 1001 names the XData application and 1000 holds a string, so the surface name
        ' becomes element 1, which the delete scan above matches on.
        codes(0) = 1001
        codes(1) = 1000
        values(0) = "Land Form"
        values(1) = aDesign_Surface

        oBlockRef.SetXData(codes, values)
        oBlockRef.Layer = Global_Settings.Bay_Arrow_Layers

        ' The line's Angle is in radians from the X axis, e.g. hinge (0,0) to grade point (10,10)
        ' gives pi/4, and Rotate takes radians too, so the block, inserted at rotation 0, turns to
        ' point from hinge to grade point. The line is only a helper and is deleted after.
        aLEADER = ThisDrawing.ModelSpace.AddLine(aArrow_Arrow, aAngle)
        If ok = True Then
            ' Move comes before Rotate so the turn is about the new insertion point; rotating
            ' about BA_XY_P before moving would swing the block around a point away from it.
            oBlockRef.Move(aBase_Point, BA_XY_P)
            oBlockRef.Rotate(BA_XY_P, aLEADER.Angle)
        Else
            oBlockRef.Rotate(aBase_Point, aLEADER.Angle)
        End If
        aLEADER.Delete()


        ' Style attribute entries 0 to 40 are visited, 41 in all; entries with a blank attribute
        ' tag are skipped.
        j = 0

        Do
            If Not LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aAttribute = "" Then
                bname = ""
                ' Each entry's aValue is tested against fixed names that differ from one another,
                ' so at most one branch sets bname; with no match it stays blank.
                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Number" Then
                    bname = CInt(Bay_Number)
                End If

                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Bay Name" Then bname = frm_Grade_Feature_Line.Design_Surface.Text

                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Maximum Elevation" Then
                    bname = Bays(1).Max_Elevation
                    ' With No_Labels checked, computed quantities are blanked; only Number, Bay
                    ' Name and Natural Surface keep a value, and those lose prefix and suffix
                    ' below.
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If

                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Minimum Elevation" Then
                    bname = Bays(1).Min_Elevation
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If

                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Natural Surface" Then bname = Bays(1).Natural_Surface


                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Total Points" Then
                    bname = CInt(Bays(1).Total_Points)
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If

                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Total Cut/HA (VOL)" Then
                    'Total Cut/HA (VOL)
                    bname = Bays(1).Total_CutHA
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If

                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Standard Total Cut/HA (VOL)" Then
                    bname = Bays(1).CutHA
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If

                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Total Ha" Then
                    bname = Bays(1).Total_ACRE
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If


                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Haulage Distance" Then
                    bname = Bays(1).Haulage_DIST
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If


                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Standard Cut (VOL)" Then
                    bname = Bays(1).Total_SC
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If


                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Standard Fill (VOL)" Then
                    bname = Bays(1).Total_SF
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If


                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Existing Topsoil Removed (VOL)" Then
                    bname = Bays(1).Total_TC
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If


                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Total Reinstated Topsoil (VOL)" Then
                    bname = Bays(1).Total_RT
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If


                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Subgrade Cut (VOL)" Then
                    bname = Bays(1).Total_NC
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If


                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Reinstated Topsoil (in Cut) (VOL)" Then
                    bname = Bays(1).Total_TTC
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If


                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Reinstated Topsoil (in Fill) (VOL)" Then
                    bname = Bays(1).Total_TTF
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If

                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Total Cut (VOL)" Then
                    bname = Bays(1).Total_Cut
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If

                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Total Fill (VOL)" Then
                    bname = Bays(1).Total_Fill
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If

                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Grade %" Then
                    bname = Bays(1).aGrade
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If

                If LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aValue = "Slope 1:" Then
                    ' Slope 1:N is 100 divided by the grade percentage, unsigned and rounded to a
                    ' whole number. For example, a grade of 0.25 gives 400, shown as 1:400. A zero
                    ' grade gives a blank value.
                    If Bays(1).aGrade = 0 Then
                        bname = ""
                    Else
                        Slope_Percentage = System.Math.Abs(1 / CDbl(Bays(1).aGrade * -1) * 100)
                        ' AwayFromZero rounds a half upward: a grade of 8 gives 12.5, shown as 13
                        ' rather than the banker's 12.
                        Slope_Percentage = System.Math.Round(CDbl(Slope_Percentage), 0, MidpointRounding.AwayFromZero)
                        bname = Slope_Percentage
                    End If
                    If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then bname = ""
                End If

                ' Numeric text is reformatted to the entry's aDP decimal places with
                ' FormatNumber's default digit grouping, so 1234.5 with aDP 2 becomes 1,234.50
                ' where commas group thousands. Blank text fails IsNumeric and stays blank.
                If IsNumeric(bname) Then
                    bname = FormatNumber(bname, LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aDP)
                Else
                    'Don't change the format of the text
                End If

                ' Prefix and suffix wrap the value only when labels are on; with No_Labels the
                ' bare or blank value is written.
                If frm_Grade_Feature_Line.No_Labels.CheckState = CheckState.Checked Then
                    Attribute_Value = bname
                Else
                    Attribute_Value = LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aPrefix & bname & LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aSuffix
                End If


                ' Every attribute whose tag equals the entry's aAttribute gets the value, so a tag
                ' present twice is set twice; a tag not found leaves the block unchanged.
                attValue = oBlockRef.GetAttributes()

                For i = LBound(attValue) To UBound(attValue)
                    If attValue(i).TagString = LForm_Bay_Arrow_Styles(SI_Index).Attribute_Entries(j).aAttribute Then
                        attValue(i).TextString = Attribute_Value
                    End If
                Next

            End If
            j = j + 1
        Loop Until j > 40


    End Function

    ''' <summary>
    ''' Reads Outputs.dat into the three lists and the point-group settings. The file holds, for
    ''' each list, a count line then that many records, label and arrow records being two lines
    ''' (text, value) and table records one line, followed by the point-group flag and name, the
    ''' order Save_Outputs_Form writes.
    ''' </summary>
    Public Sub Open_Outputs_Form()
        Dim sr As IO.StreamReader
        Dim DataLine As String
        ' Indexes 0 to 1000 allow at most 1001 records per list; a larger count throws into the
        ' Catch and stops the load part way.
        Dim Text_ar(1000) As String
        Dim Value_ar(1000) As String
        Dim number As Integer
        Dim Use_PG As Boolean
        Dim PointGroup As String
        Dim LineNo As String
        Dim TableLine As String
        Dim Table_ar(1000) As String
        Dim BA_Text(1000) As String
        Dim BA_Value(1000) As String
        Dim BA_LineNo As String
        Dim strFileName As String
        Dim strFilePath As String
        Dim a As Integer
        Dim lvw As ListViewItem

        Try


            ' Clearing first keeps a reload from duplicating rows; on failure the lists keep
            ' whatever rows were added before the error.
            Label_Output.Items.Clear() 'Clear
            TableOutput.Items.Clear() 'Clear
            BA_List.Items.Clear() 'Clear

            ' Mid drops the last four characters, the extension for names such as Site.dwg, giving
            ' the path Site-SL\Outputs.dat under the drawing's folder.
            strFileName = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
            strFilePath = ThisDrawing.Path & "\" & strFileName & "-SL\Outputs.dat"
            sr = New IO.StreamReader(strFilePath)

            'Get the number of outputs
            DataLine = sr.ReadLine()
            ' CInt throws if this line is not a number, which ends the load in the Catch.
            number = CInt(DataLine)
            LineNo = CStr(number)

            For a = 0 To number - 1
                DataLine = sr.ReadLine()
                Text_ar(a) = DataLine
                DataLine = sr.ReadLine()
                Value_ar(a) = DataLine

                'Add to the list labels coming out
                lvw = Label_Output.Items.Add(Text_ar(a))
                lvw.SubItems.Add(Value_ar(a))
            Next

            'Get the number of tables inputs
            DataLine = sr.ReadLine()
            number = CInt(DataLine)
            TableLine = CStr(number)

            For a = 0 To number - 1
                DataLine = sr.ReadLine()
                Table_ar(a) = DataLine
                'Add to the list labels coming out
                lvw = TableOutput.Items.Add(Table_ar(a))
            Next

            'Get the number of inputs
            DataLine = sr.ReadLine()
            number = CInt(DataLine)
            BA_LineNo = CStr(number)

            For a = 0 To number - 1
                DataLine = sr.ReadLine()
                BA_Text(a) = DataLine
                DataLine = sr.ReadLine()
                BA_Value(a) = DataLine
                'Add to the list labels coming out
                lvw = BA_List.Items.Add(BA_Text(a))
                lvw.SubItems.Add(BA_Value(a))
            Next


            DataLine = sr.ReadLine()
            ' CBool accepts True/False text or a number and throws on other text.
            Use_PG = CBool(DataLine)

            If Use_PG = True Then
                UsePG.CheckState = CheckState.Checked
            Else
                UsePG.CheckState = CheckState.Unchecked
            End If

            DataLine = sr.ReadLine()
            PointGroup = DataLine

            ' This read is one beyond what Save_Outputs_Form writes and gives Nothing at end of
            ' file; zPgroup takes the point-group line read before it.
            DataLine = sr.ReadLine()
            zPgroup.Text = PointGroup

            sr.Close()

        Catch ex As Exception
            ' sr is still Nothing when the reader could not be created, e.g. a missing file, hence
            ' the check; every error is swallowed so the form opens with whatever was loaded.
            If sr IsNot Nothing Then sr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites Outputs.dat in the order Open_Outputs_Form reads it. There is no Catch, so a
    ''' missing -SL folder throws to the caller, and every label and arrow row must have a subitem
    ''' or SubItems(1) throws.
    ''' </summary>
    Public Sub Save_Outputs_Form()
        Dim sw As IO.StreamWriter
        Dim LineNo As Integer
        Dim strFileName As String
        Dim strFilePath As String

        strFileName = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        strFilePath = ThisDrawing.Path & "\" & strFileName & "-SL\Outputs.dat"
        sw = New IO.StreamWriter(strFilePath)

        sw.WriteLine(Label_Output.Items.Count)

        For LineNo = 0 To Label_Output.Items.Count - 1
            sw.WriteLine(Label_Output.Items(LineNo).Text)
            sw.WriteLine(Label_Output.Items(LineNo).SubItems(1).Text)
        Next

        sw.WriteLine(TableOutput.Items.Count)

        For LineNo = 0 To TableOutput.Items.Count - 1
            sw.WriteLine(TableOutput.Items(LineNo).Text)
        Next

        'Write the number
        sw.WriteLine(BA_List.Items.Count)
        For LineNo = 0 To BA_List.Items.Count - 1
            sw.WriteLine(BA_List.Items(LineNo).Text)
            sw.WriteLine(BA_List.Items(LineNo).SubItems(1).Text)
        Next

        ' The flag line is read back with CBool by Open_Outputs_Form, and the point-group text
        ' that follows is shown in zPgroup.
        sw.WriteLine(UsePG.CheckState)
        sw.WriteLine(Point_Group_List.Text)
        sw.Close()
    End Sub

    Private Sub Outputs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Label_Output_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Delete_Existing_CheckedChanged(sender As Object, e As EventArgs) Handles Delete_Existing.CheckedChanged

    End Sub


End Class
#End If
