' Labels each bay point in model space with its cut or fill depth and volumes. It rebuilds an
' empty "_Balance" TIN surface and searches for the vertical offset or locked grade that best
' balances cut against fill. AutoCAD_Label_Output stores the Civil application and its active
' document in g_oCivilApp and g_oDocument, which the other three methods read.
' AutoCAD_Label_Output also reads the point array Temp_Bay_Points_Balance. The two search methods
' read the aTotal_CUT_Balance and aTotal_FILL_Balance fields after each Volume_For_Balance or
' Volume_For_Balance_Grade call, and they drive progress and inputs through
' frm_Grade_Feature_Line.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Colors

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes this bay's earlier labels, then adds one MText per point from 1 to
    ''' Total_Output_Points. A label is matched to the bay through the XData it was written with, so
    ''' calling this again replaces the labels instead of stacking them.
    ''' </summary>
    Function AutoCAD_Label_Output(ByRef aDesign_Surface As String, ByRef aNatural_Surface As String)
        Dim Label_Number As Integer
        Dim Label_Prefix As String
        Dim Sign_Positive As Boolean
        Dim Rotate_Angle As Double
        Dim XData_Type(0 To 1) As Short
        Dim XData_Text(0 To 1) As Object
        Dim Point_Label As Integer
        Dim newMtext As AcadMText
        Dim myPTX(0 To 2) As Double
        Dim aText As String
        Dim newColor As AcadAcCmColor
        Dim m_oParsedMText As AcadMText
        Dim oXDataType As Object
        Dim oXData As Object
        Dim oEntSub As Object
        Dim entType As String
        Dim Is_Bay_Label As Boolean

        Dim AcadApp As AcadApplication
        AcadApp = ThisDrawing.Application

        ' The application and document go into shared fields rather than locals, because
        ' Build_Balance_Surface and both balance searches use g_oDocument without setting it.
        g_oCivilApp = AcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Function
        End If

        g_oDocument = g_oCivilApp.ActiveDocument
        Dim oSurfaces As AeccSurfaces = g_oDocument.Surfaces
        Dim oSurface As AeccSurface = oSurfaces.Item(aNatural_Surface)

        'Remove all Labels from this Bay
        For Each oEntSub In ThisDrawing.ModelSpace
            entType = oEntSub.ObjectName
            If entType = "AcDbMText" Then
                m_oParsedMText = oEntSub
                ' Error skipping starts here and stays on for the rest of the method, so an MText
                ' whose XData read or index fails is left in place and the loop carries on.
                On Error Resume Next
                m_oParsedMText.GetXData("", oXDataType, oXData)
                If IsNothing(oXData) Then
                Else
                    ' Is_Bay_Label is reset before the test, so a failed oXData(1) read counts as
                    ' "not this bay" rather than keeping the previous entity's result.
                    Is_Bay_Label = False
                    Is_Bay_Label = (oXData(1) = aDesign_Surface)
                    If Is_Bay_Label Then
                        m_oParsedMText.Delete()
                    End If
                End If
            End If
        Next

        For Point_Label = 1 To Total_Output_Points
            ' The depth is in thousandths of a drawing unit, rounded to an Integer on assignment.
            ' For example, natural 10.250 and design 10.100 give 0.150 * 1000 = 150, so the label
            ' reads "C150".
            Label_Number = ((Temp_Bay_Points_Balance(Point_Label).Natural_Elevation) - (Temp_Bay_Points_Balance(Point_Label).Design_Elevation)) * 1000
            ' Zero is not positive, so a point exactly on grade is labelled "F0" and coloured as
            ' fill.
            If Label_Number > 0 Then
                Label_Prefix = "C" & Math.Abs(Label_Number)
                Sign_Positive = True
            Else
                Label_Prefix = "F" & Math.Abs(Label_Number)
                Sign_Positive = False
            End If

            ' The label has three lines: the C/F depth, the topsoil cut volume to 3 decimals, and
            ' the standard cut volume to Global_Settings.Decimal_Places.
            aText = Label_Prefix & vbNewLine & FormatNumber(Temp_Bay_Points_Balance(Point_Label).Topsoil_Cut_Volume, 3) & vbNewLine & FormatNumber(Temp_Bay_Points_Balance(Point_Label).Standard_Cut_Volume, Global_Settings.Decimal_Places)
            myPTX(0) = Temp_Bay_Points_Balance(Point_Label).X : myPTX(1) = Temp_Bay_Points_Balance(Point_Label).Y
            ' These are the standard XData group codes: 1001 for the registered application name
            ' and 1000 for a string. This pair is what the deletion loop above reads back.
            XData_Type(0) = 1001 : XData_Type(1) = 1000
            XData_Text(0) = "Land Form" : XData_Text(1) = aDesign_Surface

            ' Points whose depth exceeds 100000 thousandths, which is 100 drawing units, get no
            ' label.
            If Math.Abs(Label_Number) > 100000 Then

            Else
                ' The Z coordinate stays 0 and the MText width is 10.
                newMtext = ThisDrawing.ModelSpace.AddMText(myPTX, 10, aText)
                newMtext.SetXData(XData_Type, XData_Text)
                ' Calc_Settings.DTR is treated as degrees. For example, 90 gives 90 * π / 180 =
                ' π/2 radians.
                Rotate_Angle = Calc_Settings.DTR * (Math.PI / 180)
                newMtext.Rotation = Rotate_Angle

                ' Cut labels (natural above design) are red. Fill and zero-depth labels are green.
                If Sign_Positive = True Then
                    newColor = AcadApp.GetInterfaceObject("AutoCAD.AcCmColor.17")
                    newColor.SetRGB(255, 0, 0)
                    newMtext.TrueColor = newColor
                Else
                    newColor = AcadApp.GetInterfaceObject("AutoCAD.AcCmColor.17")
                    newColor.SetRGB(0, 255, 33)
                    newMtext.TrueColor = newColor
                End If
            End If
        Next Point_Label

    End Function

    ''' <summary>
    ''' Appends "_Balance" to the name, deletes any surface with that name, and creates an empty TIN
    ''' surface in the "Triangles - Existing" style. Because aName is ByRef, the caller's variable
    ''' also changes: "Bay1" comes back as "Bay1_Balance".
    ''' </summary>
    Function Build_Balance_Surface(ByRef aName As String)
        Dim aSurfaceStyle As AeccSurfaceStyle = g_oDocument.SurfaceStyles.Item("Triangles - Existing")
        Dim aSurface As AeccTinSurface
        Dim TinData As AeccTinCreationData = New AeccTinCreationData
        Dim DORMELIASurfaces As AeccSurfaces = g_oDocument.Surfaces
        Dim Name As String = aName
        aName = aName & "_Balance"

        'Try and remove it first.
        On Error Resume Next

        ' If no such surface exists, the resulting error is ignored, so the first build and later
        ' rebuilds take the same path.
        DORMELIASurfaces.Remove(aName)
        Dim TempSurface As AeccSurface = DORMELIASurfaces.Item(aName)

        'Create new surface
        On Error Resume Next
        ' The TIN is given only a description, a name and a style, with no points or breaklines
        ' added here.
        TinData.Description = "B-"
        TinData.Name = aName
        TinData.Style = aSurfaceStyle.Name
        aSurface = g_oDocument.Surfaces.AddTinSurface(TinData)

        ' With errors being skipped, a failed AddTinSurface leaves aSurface as Nothing, and
        ' Err.Description still holds the reason to show.
        If aSurface Is Nothing Then
            MsgBox("Error trying to create surface: " & Err.Description)

        Else
            On Error Resume Next
            Dim newFile As String = ThisDrawing.Path & "\" & "LForm"
            aSurface.Update()

        End If

    End Function


    ''' <summary>
    ''' Sweeps a vertical offset from -ESR/2 upward in 0.001 steps and computes volumes at each
    ''' step. Among the steps whose cut and fill agree within Global_Settings.aBalanced percent, it
    ''' returns the one with the smallest |fill + cut|, or 987654 when no step qualifies.
    ''' </summary>
    Function Balance_Earthworks() As Double
        Dim g_oSurfaces As AeccSurfaces = g_oDocument.Surfaces
        Dim SN_Surface As AeccSurface
        Dim Change As Double
        Dim LRW As Integer
        Dim i As Integer
        Dim x As Integer
        Dim y As Integer
        Dim SNbfor As Double
        Dim SNAfter() As Double
        Dim RunCount As Integer
        Dim Flip As Integer
        Dim SiteNearR As Double
        Dim Total_CU_Balance As Double
        Dim Total_FL_Balance As Double

        Dim Total_Fill_Balance As Double
        Dim Total_Cut_Balance As Double
        Dim Best_Fit_Status As Boolean
        Dim Increment As Double
        Dim Processing_Distance As Double
        Dim Cut_Fill_Ratio As Double
        Dim bChange As Double
        Dim ProgressValue As Double
        Dim Temp_Base_Design As Double
        Dim Temp_Base_Natural As Double
        Dim Import_Export_Value As Double
        Dim Cut_Fill_rValue As Double

        Dim override_report As Boolean

        override_report = False

        Open_Global_Settings()

        SN_Surface = g_oSurfaces.Item(Design_Surface.Text)

        x = 1
        Processing_Distance = 10000000
        RunCount = Math.Abs(Bays(x).Max_Elevation - Bays(x).Min_Elevation)

        Dim Power As Integer

        'Set the design and natural surfaces
        Natural_Surface.Text = Natural_Surface.Text

        Dim Item_Added As Boolean
        Dim nWhole As Double
        Dim lvItem As ListViewItem


        ' A baseline call at offset 0 runs before the sweep starts.
        Volume_For_Balance(Design_Surface.Text, Design_Surface.Text, "A", 0, 1)
        Best_Fit_Status = False

        ' For example, ESR = 2 starts at -1 and runs 2000 iterations, so at single steps the
        ' offsets reach +0.999.
        bChange = -(Global_Settings.ESR / 2)
        SiteNearR = 0

        ProgressValue = 0

        'Cycle through SR above and below the design grade
        For lRW = 1 To Global_Settings.ESR * 1000

            ProgressValue = (lRW / (Global_Settings.ESR * 1000)) * 100
            frm_Grade_Feature_Line.ProgressBar1.Value = ProgressValue

            Cut_Fill_rValue = 0
            SiteNearR = bChange

            Volume_For_Balance(Design_Surface.Text, Design_Surface.Text, "A", SiteNearR, 1)

            ' A non-numeric import/export entry is replaced with 0, so the comparison and
            ' arithmetic below always see a number.
            If (Not (IsNumeric(frm_Grade_Feature_Line.Import_Export.Text))) Then frm_Grade_Feature_Line.Import_Export.Text = 0
            Import_Export_Value = CDbl(frm_Grade_Feature_Line.Import_Export.Text)

            ' A negative import/export value is divided by CF_Ratio and subtracted from the fill
            ' total. For example, -500 with CF_Ratio 1.25 adds 400 to it. A positive value is
            ' added unchanged to the cut total.
            If (frm_Grade_Feature_Line.Import_Export.Text < 0) Then
                aTotal_FILL_Balance = aTotal_FILL_Balance - (frm_Grade_Feature_Line.Import_Export.Text * 1 / Calc_Settings.CF_Ratio)
            Else
                aTotal_CUT_Balance = aTotal_CUT_Balance + frm_Grade_Feature_Line.Import_Export.Text
            End If


            ' Dividing the smaller magnitude by the larger keeps the ratio between 0 and 100. For
            ' example, cut 900 and fill -1000 give 90, which is a deviation of 10 from a perfect
            ' 100.
            If Math.Abs(aTotal_CUT_Balance) < Math.Abs(aTotal_FILL_Balance) Then
                Cut_Fill_rValue = (Math.Abs(aTotal_CUT_Balance) / Math.Abs(aTotal_FILL_Balance)) * 100
            Else
                Cut_Fill_rValue = (Math.Abs(aTotal_FILL_Balance) / Math.Abs(aTotal_CUT_Balance)) * 100
            End If

            ' A deviation above 90 means the smaller side is under 10% of the larger one, which
            ' triggers the fast skip further down.
            If Math.Abs(Cut_Fill_rValue - 100) > 90 Then
                override_report = True
            Else
                override_report = False
            End If

            'This is the Report Option
            If Math.Abs(Cut_Fill_rValue - 100) < Global_Settings.aBalanced Then
                ' For example, aBalanced = 5 accepts only steps whose ratio is above 95.
                Item_Added = True
            Else
                Item_Added = False
            End If

            'Record the entries
            If Item_Added = True Then
                ' Processing_Distance starts at 10000000, so the first accepted step always
                ' becomes the best, and later steps replace it only with a smaller |fill + cut|.
                If Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance) < Processing_Distance Then
                    Best_Fit_Status = True
                    Processing_Distance = Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)
                    Increment = SiteNearR
                    Temp_Base_Natural = Total_SF_Balance
                    Temp_Base_Design = Total_SC_Balance
                    SNbfor = CDbl(frm_Grade_Feature_Line.Hinge_Point_Z.Text) + Increment
                End If
            End If

            'IF THERE IS A LARGE DIFFERENCE BETWEEN CUT AND FILL, LOOP AROUND AND MOVE ON FASTER
            If override_report = True Then
                ' Advances bChange and lRW together by Processing_Speed + 1 steps, keeping the
                ' offset in line with the loop counter. For example, Processing_Speed = 4 together
                ' with the normal step below moves 0.006 in one pass.
                For Flip = 0 To Global_Settings.Processing_Speed
                    bChange = bChange + 0.001
                    lRW = lRW + 1
                Next Flip
            End If

            ' The normal 0.001 step runs whether or not the fast skip above has run.
            bChange = bChange + 0.001

        Next lRW

        'Stop processing and report results
        Balance_Earthworks = Increment

        If Best_Fit_Status = False Then
            ' 987654 is a sentinel meaning no fit was found, so callers must check for it before
            ' using the result as an offset.
            Balance_Earthworks = 987654
            MsgBox("No best fit found for " & frm_Grade_Feature_Line.Design_Surface.Text & ". Perhaps increase the balance tolerance in SETTINGS. The current settings is " & Global_Settings.aBalanced & "%.")
        End If


        ' The progress bar is reset only on the way out, after the message box has been dismissed.
        frm_Grade_Feature_Line.ProgressBar1.Value = 0

    End Function

    ''' <summary>
    ''' Works like Balance_Earthworks, but it sweeps the grade in a_Grade from its entered value
    ''' minus GSR/2 in 0.001 steps, with a zero vertical offset. It lists each improving step in
    ''' frm_BestFit_Report and returns the best grade rounded to 4 decimals, or 987654.
    ''' </summary>
    Function Balance_Earthworks_Grade() As Double
        Dim g_oSurfaces As AeccSurfaces = g_oDocument.Surfaces
        Dim SN_Surface As AeccSurface
        Dim Change As Double
        Dim LRW As Integer
        Dim i As Integer
        Dim x As Integer
        Dim y As Integer
        Dim SNbfor() As Double
        Dim SNAfter() As Double
        Dim RunCount As Integer
        Dim Flip As Integer
        Dim SiteNearR As Double
        Dim Total_CU_Balance As Double
        Dim Total_FL_Balance As Double

        Dim Total_Fill_Balance As Double
        Dim Total_Cut_Balance As Double
        Dim Best_Fit_Status As Boolean
        Dim Increment As Double
        Dim Processing_Distance As Double
        Dim Cut_Fill_Ratio As Double
        Dim bChange As Double
        Dim ProgressValue As Double
        Dim Temp_Base_Design As Double
        Dim Temp_Base_Natural As Double
        Dim lGrade, lGrade_Report As Double
        Dim Import_Export_Value As Double

        Dim Cut_Fill_rValue As Double
        Dim override_report As Boolean

        override_report = False

        ' The report is cleared first, so it only holds rows from this run.
        frm_BestFit_Report.BF_Report.Items.Clear()
        frm_BestFit_Report.rHeading.Text = "Bay " & Design_Surface.Text & " - Best Fit Report (Locked Grade)"

        Open_Global_Settings()

        SN_Surface = g_oSurfaces.Item(Design_Surface.Text)
        ' The entered grade is captured before the loop overwrites the text box. After the loop,
        ' a_Grade holds the last grade tried, not the best one.
        lGrade = frm_Grade_Feature_Line.a_Grade.Text

        x = 1
        Processing_Distance = 10000000
        RunCount = Math.Abs(Bays(x).Max_Elevation - Bays(x).Min_Elevation)

        'Set the design and natural surfaces
        Natural_Surface.Text = Natural_Surface.Text

        ' The design combo is reduced to its current text as its only item.
        Design_Surface.Items.Clear()
        Design_Surface.Items.Add(Design_Surface.Text)
        Design_Surface.Text = Design_Surface.Text


        Dim Item_Added As Boolean
        Dim nWhole As Double
        Dim lvItem As ListViewItem

        Volume_For_Balance(Design_Surface.Text, Design_Surface.Text, "A", 0, 1)
        Processing_Distance = 10000000

        Best_Fit_Status = False
        bChange = -(Global_Settings.GSR / 2)
        SiteNearR = 0
        ProgressValue = 0

        ' Each grade tried is written into a_Grade. The volume call below takes no grade argument.
        frm_Grade_Feature_Line.a_Grade.Text = lGrade + bChange

        'Cycle through SR above and below the design grade
        For lRW = 1 To Global_Settings.GSR * 1000

            ProgressValue = (lRW / (Global_Settings.GSR * 1000)) * 100
            frm_Grade_Feature_Line.ProgressBar1.Value = ProgressValue

            SiteNearR = 0

            frm_Grade_Feature_Line.a_Grade.Text = lGrade + bChange
            'Set the design and natural surfaces
            Natural_Surface.Text = Natural_Surface.Text


            Design_Surface.Items.Clear()
            Design_Surface.Items.Add(Design_Surface.Text)
            Design_Surface.Text = Design_Surface.Text


            ' The offset argument is fixed at 0 here, because in this search only the grade
            ' varies.
            Volume_For_Balance_Grade(Design_Surface.Text, Design_Surface.Text, "A", 0)

            If (Not (IsNumeric(frm_Grade_Feature_Line.Import_Export.Text))) Then frm_Grade_Feature_Line.Import_Export.Text = 0
            Import_Export_Value = CDbl(frm_Grade_Feature_Line.Import_Export.Text)

            If (frm_Grade_Feature_Line.Import_Export.Text < 0) Then
                aTotal_FILL_Balance = aTotal_FILL_Balance - (frm_Grade_Feature_Line.Import_Export.Text * 1 / Calc_Settings.CF_Ratio)
            Else
                aTotal_CUT_Balance = aTotal_CUT_Balance + frm_Grade_Feature_Line.Import_Export.Text
            End If


            If Math.Abs(aTotal_CUT_Balance) < Math.Abs(aTotal_FILL_Balance) Then
                Cut_Fill_rValue = (Math.Abs(aTotal_CUT_Balance) / Math.Abs(aTotal_FILL_Balance)) * 100
            Else
                Cut_Fill_rValue = (Math.Abs(aTotal_FILL_Balance) / Math.Abs(aTotal_CUT_Balance)) * 100
            End If

            If Math.Abs(Cut_Fill_rValue - 100) > 90 Then
                override_report = True
            Else
                override_report = False
            End If

            'This is the Report Option
            If Math.Abs(Cut_Fill_rValue - 100) < Global_Settings.aBalanced Then
                Item_Added = True
            Else
                Item_Added = False
            End If

            'Record the entries
            If Item_Added = True Then
                ' A row is added only when the best step improves, so the last row in the report
                ' is the returned grade.
                If Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance) < Processing_Distance Then
                    Best_Fit_Status = True
                    Processing_Distance = Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)
                    Increment = lGrade + bChange
                    Temp_Base_Natural = Total_SF_Balance
                    Temp_Base_Design = Total_SC_Balance
                    ' The columns are step number, cut, fill, deviation from 100, two blank
                    ' columns, and the net fill + cut.
                    lvItem = frm_BestFit_Report.BF_Report.Items.Add(CStr(lRW))
                    lvItem.SubItems.Add(FormatNumber((aTotal_CUT_Balance), Global_Settings.Decimal_Places))
                    lvItem.SubItems.Add(FormatNumber((aTotal_FILL_Balance), Global_Settings.Decimal_Places))
                    lvItem.SubItems.Add(FormatNumber(Math.Abs(Cut_Fill_rValue - 100), Global_Settings.Decimal_Places))
                    lvItem.SubItems.Add("")
                    lvItem.SubItems.Add("")
                    lvItem.SubItems.Add(FormatNumber(aTotal_FILL_Balance + aTotal_CUT_Balance, Global_Settings.Decimal_Places))
                End If
            End If

            'IF THERE IS A LARGE DIFFERENCE BETWEEN CUT AND FILL, LOOP AROUND AND MOVE ON FASTER
            If override_report = True Then
                For Flip = 0 To Global_Settings.Processing_Speed
                    bChange = bChange + 0.001
                    lRW = lRW + 1
                Next Flip
            End If
            bChange = bChange + 0.001
        Next lRW

        ' REPORTING
        Increment = FormatNumber(Increment, 4)
        ' Only "no fit found" returns 987654; a best grade rounding to 0.0000 is returned as is.
        If Best_Fit_Status = False Then Increment = 987654

        'Stop processing and report results
        Balance_Earthworks_Grade = Increment
        ' The progress bar goes back to zero on the way out.
        frm_Grade_Feature_Line.ProgressBar1.Value = 0

    End Function

End Class
