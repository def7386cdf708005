' Searches for the design elevation offset or grade at which cut and fill volumes balance, builds
' a named balance TIN surface, and places cut/fill labels as MText in model space.
' Balance_Earthworks and Balance_Earthworks_Grade step a value across a range in 0.001 increments,
' calling the volume routines on each pass and then reading the shared cut and fill totals. Each
' keeps the balanced candidate whose net total is smallest. In this file only AutoCAD_Label_Output
' assigns g_oDocument; the other three functions read it and do not set it.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.IO

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes the earlier labels for aDesign_Surface, then writes one three-line MText per output
    ''' point: the cut/fill figure, the topsoil cut volume and the standard cut volume. The point
    ''' data comes from Temp_Bay_Points_Balance, items 1 to Total_Output_Points.
    ''' </summary>
    Function AutoCAD_Label_Output(ByRef aDesign_Surface As String, ByRef aNatural_Surface As String)
        'Export out the text for the cut and fill on autocad as points
        Dim mApp As AcadApplication = ThisDrawing.Application()
        g_oCivilApp = CType(mApp.GetInterfaceObject("AeccXUiLand.AeccApplication.12.0"), Autodesk.AECC.Interop.UiLand.AeccApplication)
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.12.0, exit.")
            Exit Function
        End If
        g_oDocument = g_oCivilApp.ActiveDocument


        Dim mySurfaces As AeccSurfaces
        mySurfaces = g_oDocument.Surfaces
        Dim Natural_Surface_Value As AeccSurface = mySurfaces.Item(aNatural_Surface)




        Dim Diff As Integer
        Dim Text As String
        Dim Text_Balance As String
        Dim Cut As Boolean
        Dim COL As Double
        Dim Counter As Short
        Dim XData2(0 To 1) As Short
        Dim XData1(0 To 1) As Object
        Dim Mtext_X As AcadMText
        Dim OPoint(0 To 2) As Double
        Dim Temp_String As String
        Dim Color As AcadAcCmColor
        Dim Mtext_Object As AcadMText
        Dim Mtext_Line As String
        Dim Text_Value As Object
        Dim Data_Value As Object
        Dim Ent_Data As Object
        Dim K As Integer


        ' Model space is walked from the end, so a delete does not shift an unchecked entity.
        For K = ThisDrawing.ModelSpace.Count - 1 To 0 Step -1
            Ent_Data = ThisDrawing.ModelSpace.Item(K)
            Mtext_Line = (Ent_Data.ObjectName)
            If Mtext_Line = "AcDbMText" Then
                Mtext_Object = Ent_Data
                ' This stays in force for the rest of the function, so later errors, including
                ' failed MText or colour calls, skip the failing line and carry on.
                On Error Resume Next
                Mtext_Object.GetXData("", Text_Value, Data_Value)
                ' GetXData with an empty application name fetches all xdata. Index 1 holds the
                ' surface name that this function writes in its second loop, so only labels for
                ' the same design surface are removed.
                If IsNothing(Data_Value) Then
                    'Do nothing
                Else
                    Dim Is_Label As Boolean = False
                    Is_Label = (Data_Value(1) = aDesign_Surface)
                    If Is_Label Then
                        Mtext_Object.Delete()
                    End If
                End If
            End If
        Next




        For Counter = 1 To Total_Output_Points
            ' The difference is scaled to millimetres and stored in an Integer, so it is rounded.
            ' For example, natural 10.250 and design 10.000 give 250, which becomes "C250".
            Diff = (Temp_Bay_Points_Balance(Counter).Natural_Elevation - Temp_Bay_Points_Balance(Counter).Design_Elevation) * 1000
            Dim Diff_Cap As Integer = Diff
            ' Zero difference falls to the fill branch and is shown as "F0".
            If Diff > 0 Then
                Text = "C" & Math.Abs(Diff_Cap)
                Cut = True
            Else
                Text = "F" & Math.Abs(Diff_Cap)
                Cut = False
            End If
            'Now output cut and fill as according to the diff 

            Text_Balance = Text & vbNewLine & FormatNumber(Temp_Bay_Points_Balance(Counter).Topsoil_Cut_Volume, 3) & vbNewLine & FormatNumber(Temp_Bay_Points_Balance(Counter).Standard_Cut_Volume, Global_Settings.Decimal_Places)

            ' OPoint(2) is never assigned, so every label sits at Z = 0.
            OPoint(0) = Temp_Bay_Points_Balance(Counter).X
            OPoint(1) = Temp_Bay_Points_Balance(Counter).Y
            ' 1001 is the AutoCAD group code for the registered application name and 1000 is for a
            ' string. This pairs "Land Form" with the design surface name, which the deletion loop
            ' matches on.
            XData2(0) = 1001
            XData2(1) = 1000

            XData1(0) = "Land Form"
            XData1(1) = aDesign_Surface
            ' Points whose difference exceeds 100000 mm (100 m) get no label.
            If Math.Abs(Diff) > 100000 Then
                GoTo NextCounter
            End If

            Mtext_X = ThisDrawing.ModelSpace.AddMText(OPoint, 10, Text_Balance)

            Mtext_X.SetXData(XData2, XData1)
            Dim CABRot As Double
            CABRot = Calc_Settings.Grid_Azimuth + (90 * DegRad)
            Mtext_X.Rotation = CABRot
            ' Cut labels are coloured red and fill labels green, each through a new AcCmColor
            ' object.
            If Cut = True Then
                Color = UpgradeSupport.AutoCADAcadApplication_definst.GetInterfaceObject("AutoCAD.AcCmColor.17")
                Color.SetRGB(255, 0, 0)
                Mtext_X.TrueColor = Color
            Else

                Color = UpgradeSupport.AutoCADAcadApplication_definst.GetInterfaceObject("AutoCAD.AcCmColor.17")
                Color.SetRGB(0, 255, 33)
                Mtext_X.TrueColor = Color
            End If
NextCounter:
        Next


    End Function


    ''' <summary>
    ''' aName is passed ByRef and gets "_Balance" appended, so the caller's variable holds the new
    ''' surface name after the call.
    ''' </summary>
    Function Build_Balance_Surface(ByRef aName As String)


        Dim Surface_Style As AeccSurfaceStyle
        Surface_Style = g_oDocument.SurfaceStyles.Item("Triangles - Existing")
        Dim UDESC As String
        Dim mySurfaces As AeccSurfaces
        mySurfaces = g_oDocument.Surfaces
        Dim myNewTinSurface As AeccTinSurface
        Dim myTinSurfCreationParams As AeccTinCreationData
        'we must create this automation object before
        myTinSurfCreationParams = New AeccTinCreationData
        Dim Temp As String
        Temp = aName
        aName = aName & "_Balance"

        ' Removing a surface that does not exist raises an error, which is ignored here. Any
        ' existing balance surface of that name is therefore replaced rather than duplicated.
        On Error Resume Next
        mySurfaces.Remove((aName))
        Dim Surface_Value As AeccSurface = mySurfaces.Item(aName)

        On Error Resume Next
        'now we can set the parameters we want to this surface
        myTinSurfCreationParams.Description = "B-" 'set the description of this surface
        myTinSurfCreationParams.Name = aName
        myTinSurfCreationParams.Style = Surface_Style.Name 'set the style of this surface
        ' If creation fails under Resume Next, myNewTinSurface stays Nothing. The message then
        ' reports the error that was suppressed.
        myNewTinSurface = g_oDocument.Surfaces.AddTinSurface((myTinSurfCreationParams))
        If myNewTinSurface Is Nothing Then
            MsgBox("Error trying to create surface: " & Err.Description)
            Exit Function
        Else
            On Error Resume Next
            Dim output As String
            output = ThisDrawing.Path & "\LForm"

            myNewTinSurface.Update()
        End If


    End Function
    ''' <summary>
    ''' Returns the elevation offset whose cut and fill totals balance best within
    ''' Global_Settings.aBalanced percent, or 987654 when no pass is within tolerance.
    ''' </summary>
    Function Balance_Earthworks() As Double
        Dim XXX As Double
        Dim Value As String
        Dim mySurfaces As AeccSurfaces
        mySurfaces = g_oDocument.Surfaces
        Dim Design_Surface_Verts As AeccSurface
        Dim Base_Difference As Double
        Dim Work_Point_Diff As Double
        Dim Max_Range As Double
        Dim WP As Short
        Dim eSS As Short
        Dim Max_Dif As Short

        Dim Grade_Zero_Elev As Double
        Dim GS_Incr As Double
        Dim Final_Incr As Double
        Dim Final_Answer As Double
        Dim Grade_Zero_TEMP As Double
        Dim LJ As Integer

        Dim T_TextCut As String
        Dim TKV_Fill As Double
        Dim TKV_Cut As Double
        Dim RL As Double
        Dim Get_Out As Boolean
        Dim Progress As Double
        Dim bBalance_Found As Boolean
        Dim AdjPasses As Double
        Get_Out = False
        Call Open_Global_Settings()
        Design_Surface_Verts = mySurfaces.Item(Design_Surface.Text)
        eSS = 1
        Final_Incr = 10000000
        ' Uses the first bay's elevation span.
        Max_Dif = Math.Abs(Bays(eSS).Max_Elevation - Bays(eSS).Min_Elevation)

        Natural_Surface.Text = Natural_Surface.Text
Do_Grade1:

        ' An initial volume pass at zero offset runs before the search; its return value is
        ' overwritten.
        Value = Volume_For_Balance(Design_Surface.Text, Design_Surface.Text, "A", 0, 1)


        Final_Answer = 0
        bBalance_Found = False

        ' The offset starts at minus half of ESR and grows by 0.001 each pass over ESR*1000
        ' passes, so it spans about -ESR/2 to +ESR/2. For example, ESR = 2 gives -1.000 to +1.000
        ' over 2000 passes.
        Base_Difference = -(Global_Settings.ESR / 2)

        GS_Incr = 0
        For WP = 1 To (Global_Settings.ESR) * 1000

            Progress = (WP / (Global_Settings.ESR * 1000)) * 100
            'Set Progress Bar to Move based on works done.
            frm_Grade_Feature_Line.ProgressBar1.Value = Progress

            AdjPasses = 0


            GS_Incr = Base_Difference
            'Now keep the design point at the origional location and start creeping it up.
            Value = Volume_For_Balance(Design_Surface.Text, Design_Surface.Text, "A", GS_Incr, 1)


            ' A non-numeric import/export entry is reset to 0 so that the CDbl calls below cannot
            ' fail.
            If IsNumeric(frm_Grade_Feature_Line.Import_Export.Text) = False Then frm_Grade_Feature_Line.Import_Export.Text = 0
            Max_Range = CDbl(frm_Grade_Feature_Line.Import_Export.Text)

            ' A negative value is added to the fill total after dividing by CF_Ratio; a positive
            ' value is added to cut. For example, -300 with CF_Ratio 1.2 adds 250 to fill.
            If CDbl(frm_Grade_Feature_Line.Import_Export.Text) < 0 Then
                aTotal_FILL_Balance = aTotal_FILL_Balance - (CDbl(frm_Grade_Feature_Line.Import_Export.Text) * 1 / Calc_Settings.CF_Ratio)
            Else
                aTotal_CUT_Balance = aTotal_CUT_Balance + CDbl(frm_Grade_Feature_Line.Import_Export.Text)
            End If

            ' XXX is the smaller total as a percentage of the larger, so 100 means perfect
            ' balance. For example, cut 900 and fill 1000 give 90, which is 10% off balance.
            If Math.Abs(aTotal_CUT_Balance) < Math.Abs(aTotal_FILL_Balance) Then
                XXX = (Math.Abs(aTotal_CUT_Balance) / Math.Abs(aTotal_FILL_Balance)) * 100
            Else
                XXX = (Math.Abs(aTotal_FILL_Balance) / Math.Abs(aTotal_CUT_Balance)) * 100
            End If

            ' When one total is under 10% of the other, the offset is far from balance, and the
            ' loop skips ahead.
            If Math.Abs(XXX - 100) > 90 Then
                Get_Out = True
            Else
                Get_Out = False
            End If

            If Math.Abs(XXX - 100) < CDbl(Global_Settings.aBalanced) Then
                AdjPasses = -1
            Else
                AdjPasses = 0
            End If

            If AdjPasses = -1 Then

                ' Among balanced passes, the one with the smallest absolute sum of fill and cut
                ' wins. Final_Incr starts at 10000000, so the first balanced pass always
                ' qualifies.
                If (Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)) < Final_Incr Then
                    bBalance_Found = True
                    Final_Incr = Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)
                    Final_Answer = GS_Incr
                    TKV_Fill = Total_SF_Balance
                    TKV_Cut = Total_SC_Balance
                    RL = CDbl(frm_Grade_Feature_Line.Hinge_Point_Z.Text) + Final_Answer

                End If
            End If


            ' The inner loop runs Processing_Speed + 1 times, adding 0.001 and advancing WP each
            ' time. Together with the step at the end of the pass, one far-off pass therefore
            ' moves the offset by (Processing_Speed + 2) × 0.001 and uses up that many passes.
            If Get_Out = True Then
                For LJ = 0 To CInt(Global_Settings.Processing_Speed)
                    Base_Difference = Base_Difference + 0.001
                    WP = WP + 1

                Next

            End If

            Base_Difference = Base_Difference + 0.001
        Next


        Balance_Earthworks = Final_Answer
        If bBalance_Found = False Then
            Balance_Earthworks = 987654
            MsgBox("No best fit found for " & frm_Grade_Feature_Line.Design_Surface.Text & ". Perhaps increase the balance tolerance in SETTINGS. The current settings is " & Global_Settings.aBalanced & "%.")
        End If
        frm_Grade_Feature_Line.ProgressBar1.Value = 0

    End Function

    ''' <summary>
    ''' Works like Balance_Earthworks, but it varies the grade in frm_Grade_Feature_Line.a_Grade
    ''' around its starting value. It returns the best grade rounded to four decimals, or 987654.
    ''' </summary>
    Function Balance_Earthworks_Grade() As Double
        Dim XXX As Double
        Dim Value As String
        Dim mySurfaces As AeccSurfaces
        mySurfaces = g_oDocument.Surfaces
        Dim Design_Surface_Verts As AeccSurface
        Dim Base_Difference As Double
        Dim Work_Point_Diff As Double
        Dim Max_Range As Double
        Dim WP As Short
        Dim eSS As Short
        Dim Max_Dif As Short
        Dim Final_Answer As Double

        Dim GS_Incr As Double
        Dim Final_Incr As Double
        Dim LJ As Integer
        Dim TKV_Fill As Double
        Dim TKV_Cut As Double
        Dim Get_Out As Boolean
        Dim Progress As Double
        Dim Balance_Found As Boolean
        Dim AdjPasses As Double
        Dim Base_Grade As Double
        Dim SPos As Double
        Dim CutBFR As Double
        Get_Out = False
        ' The report is cleared first. Rows are then added only when a pass beats the best so far,
        ' so the list reads as a run of improving candidates.
        frm_BestFit_Report.BF_Report.Items.Clear()
        frm_BestFit_Report.rHeading.Text = "Bay " & Design_Surface.Text & " - Best Fit Report (Locked Grade)"
        Call Open_Global_Settings()

        Design_Surface_Verts = mySurfaces.Item(Design_Surface.Text)
        Base_Grade = frm_Grade_Feature_Line.a_Grade.Text
        eSS = 1
        Final_Incr = 10000000
        Max_Dif = Math.Abs(Bays(eSS).Max_Elevation - Bays(eSS).Min_Elevation)

        Natural_Surface.Text = Natural_Surface.Text
        ' Clearing the combo list and re-adding its current text leaves a single entry equal to
        ' the design surface name. This step repeats on every pass.
        Me.Design_Surface.Items.Clear()
        Me.Design_Surface.Items.Add(Me.Design_Surface.Text)
        Design_Surface.Text = Design_Surface.Text
        Value = Volume_For_Balance(Design_Surface.Text, Design_Surface.Text, "A", 0, 1)


        Final_Incr = 10000000
        Final_Answer = 0
        ' The grade offset spans minus to plus half of GSR in steps of 0.001, over GSR*1000
        ' passes.
        Base_Difference = -(Global_Settings.GSR / 2)

        GS_Incr = 0
        frm_Grade_Feature_Line.a_Grade.Text = Base_Grade + Base_Difference
        For WP = 1 To (Global_Settings.GSR) * 1000

            Progress = (WP / (Global_Settings.GSR * 1000)) * 100
            'Set Progress Bar to Move based on works done.
            frm_Grade_Feature_Line.ProgressBar1.Value = Progress

            GS_Incr = 0

            ' The trial grade is written into the text box before each volume call. After the
            ' loop, the box keeps the last grade tried, not the answer.
            frm_Grade_Feature_Line.a_Grade.Text = Base_Grade + Base_Difference
            'Now keep the design point at the origional location and start creeping it up.
            Natural_Surface.Text = Natural_Surface.Text
            Me.Design_Surface.Items.Clear()
            Me.Design_Surface.Items.Add(Me.Design_Surface.Text)
            Design_Surface.Text = Design_Surface.Text
            Value = Volume_For_Balance_Grade(Design_Surface.Text, Design_Surface.Text, "A", 0)

            If IsNumeric(frm_Grade_Feature_Line.Import_Export.Text) = False Then frm_Grade_Feature_Line.Import_Export.Text = 0
            Max_Range = CDbl(frm_Grade_Feature_Line.Import_Export.Text)

            If CDbl(frm_Grade_Feature_Line.Import_Export.Text) < 0 Then
                aTotal_FILL_Balance = aTotal_FILL_Balance - (CDbl(frm_Grade_Feature_Line.Import_Export.Text) * 1 / Calc_Settings.CF_Ratio)
            Else
                aTotal_CUT_Balance = aTotal_CUT_Balance + CDbl(frm_Grade_Feature_Line.Import_Export.Text)
            End If

            If Math.Abs(aTotal_CUT_Balance) < Math.Abs(aTotal_FILL_Balance) Then
                XXX = (Math.Abs(aTotal_CUT_Balance) / Math.Abs(aTotal_FILL_Balance)) * 100
            Else
                XXX = (Math.Abs(aTotal_FILL_Balance) / Math.Abs(aTotal_CUT_Balance)) * 100
            End If

            If Math.Abs(XXX - 100) > 90 Then

                Get_Out = True
            Else

                Get_Out = False
            End If

            If Math.Abs(XXX - 100) < CDbl(Global_Settings.aBalanced) Then

                Balance_Found = True
            Else

                Balance_Found = False
            End If
            If Balance_Found = True Then
                If (Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)) < Final_Incr Then

                    Final_Incr = Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)
                    Final_Answer = Base_Grade + Base_Difference
                    TKV_Fill = Total_SF_Balance
                    TKV_Cut = Total_SC_Balance

                    Dim forceUpdate As ListViewItem
                    ' Report columns: pass number, cut total, fill total, percent off balance, two
                    ' empty columns, and the net sum of fill and cut.
                    forceUpdate = frm_BestFit_Report.BF_Report.Items.Add(CStr(WP))

                    forceUpdate.SubItems.Add(FormatNumber(aTotal_CUT_Balance, Global_Settings.Decimal_Places))
                    forceUpdate.SubItems.Add(FormatNumber(aTotal_FILL_Balance, Global_Settings.Decimal_Places))

                    forceUpdate.SubItems.Add(FormatNumber(Math.Abs(XXX - 100), Global_Settings.Decimal_Places))
                    forceUpdate.SubItems.Add("")
                    forceUpdate.SubItems.Add("")
                    forceUpdate.SubItems.Add(FormatNumber(aTotal_FILL_Balance + aTotal_CUT_Balance, Global_Settings.Decimal_Places))

                End If
            End If
            ' Far-off passes skip ahead just as in Balance_Earthworks.
            If Get_Out = True Then
                For LJ = 0 To CInt(Global_Settings.Processing_Speed)
                    Base_Difference = Base_Difference + 0.001
                    WP = WP + 1

                Next

            End If


            Base_Difference = Base_Difference + 0.001
        Next

        ' FormatNumber returns text, which is converted back to a Double here, so the answer is
        ' rounded to four decimals.
        Final_Answer = FormatNumber(Final_Answer, 4)

        ' 987654 is returned when no grade fell within tolerance.
        If Final_Incr = 10000000 Then Final_Answer = "987654"


        Balance_Earthworks_Grade = Final_Answer

        frm_Grade_Feature_Line.ProgressBar1.Value = 0

    End Function

End Class
