' Builds and labels bay earthworks results for a design surface in the active drawing, and
' searches for the level or grade offset that balances cut against fill. AutoCAD_Label_Output
' assigns g_oDocument, which the other three functions read, so it must have run before them. It
' replaces the cut/fill MText labels tagged with the design surface name, placing one label per
' entry of Temp_Bay_Points_Balance. Build_Balance_Surface recreates an empty "_Balance" TIN
' surface. The two balance functions step an offset in 0.001 increments across a range centred on
' zero, calling the volume routines, which refill the shared totals aTotal_CUT_Balance and
' aTotal_FILL_Balance on each pass.
Imports Autodesk.AECC.Interop
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places one MText label per output point, showing the depth in thousandths as "C" (cut) or
    ''' "F" (fill), then the topsoil volume and the standard volume. Existing labels for the same
    ''' design surface are deleted first, so repeated runs replace labels rather than stacking them.
    ''' </summary>
    Public Function AutoCAD_Label_Output(ByRef aDesign_Surface As String, ByRef aNatural_Surface As String)
        Dim Volume_Label As String
        Dim Alignment As String
        Dim Pline_Points(2) As Double
        Dim Temp_Point1 As Object
        Dim Polyline1 As AcadMText
        Dim i As Integer
        Dim k As Short
        Dim Stop_test As Integer
        Dim strTest As String
        Dim Data_Type(1) As Short
        Dim Data_Value(1) As Object
        Dim Cut As Boolean

        Dim aAcadApplication As AcadApplication = ThisDrawing.Application

        ' If the Civil application object cannot be obtained, the function shows a message and
        ' returns without touching any labels.
        g_oCivilApp = aAcadApplication.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If g_oCivilApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
            Exit Function
        End If

        g_oDocument = g_oCivilApp.ActiveDocument

        Dim cSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        cSurfaces = g_oDocument.Surfaces

        Dim Natural_Surface As Autodesk.AECC.Interop.Land.AeccSurface
        Natural_Surface = cSurfaces.Item(aNatural_Surface)

        'Check to see if there is already Cut Fill Labels and Erease if True
        For i = ThisDrawing.ModelSpace.Count - 1 To 0 Step -1
            ' The loop walks model space from the last index to the first, so deleting an item
            ' does not shift the indices of entities not yet visited.
            Temp_Point1 = ThisDrawing.ModelSpace.Item(i)
            Alignment = Temp_Point1.ObjectName
            If Alignment = "AcDbMText" Then
                Polyline1 = Temp_Point1
                On Error Resume Next
                Dim Label As Object
                Dim Value As Object
                Dim Is_Label As Boolean = False
                ' An empty application name returns all XData on the entity. Value(1) is compared
                ' because labels written below store the app name "Land Form" at index 0 and the
                ' design surface name at index 1.
                Polyline1.GetXData("", Label, Value)
                If (IsNothing(Value)) Then
                Else
                    Is_Label = (Value(1) = aDesign_Surface)
                    If (Is_Label) Then
                        Polyline1.Delete()
                    End If
                End If
            End If
        Next i

        Dim Text_Postion As Double

        For k = 1 To Total_Output_Points

            ' Depth is stored as an Integer in thousandths. For example, natural 10.250 and design
            ' 10.000 give 250, which becomes "C250". Design 10.300 gives -50, which becomes "F50".
            ' A zero difference falls to the else branch and shows "F0".
            Stop_test = (Temp_Bay_Points_Balance(k).Natural_Elevation - Temp_Bay_Points_Balance(k).Design_Elevation) * 1000

            If Stop_test > 0 Then
                strTest = "C" & Math.Abs(Stop_test)
                Cut = True
            Else
                strTest = "F" & Math.Abs(Stop_test)
                Cut = False
            End If

            Volume_Label = strTest & vbCrLf & FormatNumber(Temp_Bay_Points_Balance(k).Topsoil_Cut_Volume, 3) & vbCrLf & FormatNumber(Temp_Bay_Points_Balance(k).Standard_Cut_Volume, Global_Settings.Decimal_Places)

            Pline_Points(0) = Temp_Bay_Points_Balance(k).X
            Pline_Points(1) = Temp_Bay_Points_Balance(k).Y

            ' Group code 1001 holds the XData application name and 1000 holds a string. This is
            ' the layout that the deletion loop above reads back.
            Data_Type(0) = 1001
            Data_Type(1) = 1000
            Data_Value(0) = "Land Form"
            Data_Value(1) = aDesign_Surface

            ' A point is skipped with no label when the elevation difference exceeds 100 units
            ' (100000 thousandths).
            If Math.Abs(Stop_test) > 100000 Then
                Continue For
            End If

            ' Pline_Points(2) is never assigned, so each label sits at Z = 0. The second argument
            ' is the MText width.
            Polyline1 = ThisDrawing.ModelSpace.AddMText(Pline_Points, 10, Volume_Label)
            Polyline1.SetXData(Data_Type, Data_Value)

            ' DTR is taken as degrees and converted to radians. For example, 90 gives about
            ' 1.5708.
            Text_Postion = Calc_Settings.DTR * (3.14159265358979 / 180)
            Polyline1.Rotation = Text_Postion

            Dim newColor As Autodesk.AutoCAD.Interop.Common.AcadAcCmColor

            ' Cut labels are coloured red and fill labels bright green. A new AcCmColor object is
            ' requested from the application for each label.
            If Cut = True Then
                newColor = UpgradeSupport.AutoCADAcadApplication_definst.GetInterfaceObject("AutoCAD.AcCmColor.17")
                newColor.SetRGB(255, 0, 0)
                Polyline1.TrueColor = newColor
            Else
                newColor = UpgradeSupport.AutoCADAcadApplication_definst.GetInterfaceObject("AutoCAD.AcCmColor.17")
                newColor.SetRGB(0, 255, 33)
                Polyline1.TrueColor = newColor
            End If

        Next k

    End Function

    ''' <summary>
    ''' aName is passed ByRef, so the caller's variable ends up with "_Balance" appended. For
    ''' example, "Bay1" becomes "Bay1_Balance".
    ''' </summary>
    Public Function Build_Balance_Surface(ByRef aName As String)

        Dim MyTinFile As String
        Dim OldSurface As Autodesk.AECC.Interop.Land.AeccSurface
        Dim Surfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim oCreationData As Autodesk.AECC.Interop.Land.AeccTinCreationData
        Dim oTinSurface As Autodesk.AECC.Interop.Land.AeccTinSurface

        Dim sstyle_Ex As Autodesk.AECC.Interop.Land.AeccSurfaceStyle
        ' The style "Triangles - Existing" must already exist in the document, because its name is
        ' assigned to the new surface.
        sstyle_Ex = g_oDocument.SurfaceStyles("Triangles - Existing")

        oCreationData = New Autodesk.AECC.Interop.Land.AeccTinCreationData()

        Surfaces = g_oDocument.Surfaces

        Dim aSurface_NAme As String

        aSurface_NAme = aName

        aName = aName & "_Balance"

        ' Any surface with the target name is removed first so the name is free for AddTinSurface.
        ' Errors are ignored, which covers the case where no such surface exists.
        On Error Resume Next
        Surfaces.Remove(aName)
        OldSurface = Surfaces.Item(aName)

        On Error Resume Next
        oCreationData.Description = "B-"
        oCreationData.Name = aName
        oCreationData.Style = sstyle_Ex.Name

        oTinSurface = g_oDocument.Surfaces.AddTinSurface(oCreationData)
        If oTinSurface Is Nothing Then
            MsgBox("Error trying to create surface: " & Err.Description)
            Exit Function
        End If

        On Error Resume Next
        MyTinFile = Me.ThisDrawing.Path & "\LForm"
        ' The surface is created without source data, so Update rebuilds an empty TIN.
        oTinSurface.Update()

    End Function

    ''' <summary>
    ''' Returns the level offset whose cut and fill are within the balance tolerance and whose
    ''' absolute cut-plus-fill sum is smallest, or 987654 when no offset qualifies.
    ''' </summary>
    Public Function Balance_Earthworks() As Double

        Dim Natural_Elevation As Double
        Dim Design_Elevation As Double
        Dim Cuttings As Double
        Dim Standard_Cut As Double
        Dim Total_Cut As Double

        Dim aShowBest_Fit As Boolean

        Dim Total_Topsoil_Cut_Volume As Double
        Dim Total_Standard_Cut_Volume As Double

        Dim aValue As Double


        Dim cSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim cSurface As Autodesk.AECC.Interop.Land.AeccSurface
        cSurfaces = g_oDocument.Surfaces

        aShowBest_Fit = False

        Open_Global_Settings()


        cSurface = cSurfaces.Item(Design_Surface.Text)

        Dim q As String
        Dim Best_Fit_Found As Boolean
        Dim Best_Fit_Total As Double
        Dim BestFit_Delta_Level As Double
        Dim Best_Design_Elevation As Double
        Dim Base_Progress_Bar As Double

        Dim wlAdjust As Double

        Dim bVisible As Boolean
        Dim aDelta_Level As Double
        Dim Low_Delta_Water_Level As Double

        Dim MyZ As String
        Dim tY As Short
        Dim pY As Short

        Dim aRange_Test As Short

        tY = 1
        Best_Fit_Total = 10000000
        aRange_Test = Math.Abs(Bays(tY).Max_Elevation - Bays(tY).Min_Elevation)

        Natural_Surface.Text = Natural_Surface.Text

        ' The first volume call uses a zero offset, before the sweep starts.
        q = Volume_For_Balance(Design_Surface.Text, Design_Surface.Text, "A", 0, 1)

        BestFit_Delta_Level = 0
        Best_Fit_Found = False
        ' The sweep starts at minus half of ESR and rises by 0.001 per pass. For example, ESR = 2
        ' gives up to 2000 passes covering -1.000 to +0.999.
        Low_Delta_Water_Level = (Global_Settings.ESR / 2) * -1
        aDelta_Level = 0

        For pY = 1 To Global_Settings.ESR * 1000
            Dim Current_Progress As Double
            Current_Progress = (((pY) / (Global_Settings.ESR * 1000)) * 100)
            frm_Grade_Feature_Line.ProgressBar1.Value = Current_Progress

            aValue = 0

            Dim intervalY As Integer

            aDelta_Level = Low_Delta_Water_Level

            q = Volume_For_Balance(Design_Surface.Text, Design_Surface.Text, "A", aDelta_Level, 1)


            ' Non-numeric import/export text is reset to 0 so that CDbl below does not fail.
            If Not IsNumeric(frm_Grade_Feature_Line.Import_Export.Text) Then
                frm_Grade_Feature_Line.Import_Export.Text = 0
            End If

            Dim aImport_Export As Double


            aImport_Export = CDbl(frm_Grade_Feature_Line.Import_Export.Text)

            ' A negative (import) quantity is scaled by CF_Ratio and added to the fill total. For
            ' example, -500 with CF_Ratio 1.25 raises fill by 400. A positive quantity is added to
            ' cut unchanged.
            If CDbl(frm_Grade_Feature_Line.Import_Export.Text) < 0 Then
                aTotal_FILL_Balance = aTotal_FILL_Balance - (CDbl(frm_Grade_Feature_Line.Import_Export.Text) * 1 / Calc_Settings.CF_Ratio)
            Else
                aTotal_CUT_Balance = aTotal_CUT_Balance + CDbl(frm_Grade_Feature_Line.Import_Export.Text)
            End If

            ' The ratio is the smaller magnitude over the larger, times 100, so 100 means cut
            ' equals fill. For example, cut 900 and fill 1000 give 90, a deviation of 10. If both
            ' totals are zero, the Double division gives NaN, and none of the comparisons below
            ' hold.
            If (Math.Abs(aTotal_CUT_Balance) < Math.Abs(aTotal_FILL_Balance)) Then
                Base_Progress_Bar = (Math.Abs(aTotal_CUT_Balance) / Math.Abs(aTotal_FILL_Balance)) * 100
            Else
                Base_Progress_Bar = (Math.Abs(aTotal_FILL_Balance) / Math.Abs(aTotal_CUT_Balance)) * 100
            End If


            ' A deviation above 90 means one total is below a tenth of the other, so this step is
            ' treated as far from balance.
            If (Math.Abs(Base_Progress_Bar - 100) > 90) Then
                aShowBest_Fit = True
            Else
                aShowBest_Fit = False
            End If

            ' A step is a candidate only when its deviation is under aBalanced, which is read as a
            ' percentage.
            If (Math.Abs(Base_Progress_Bar - 100) < Global_Settings.aBalanced) Then
                aValue = -1
            Else
                aValue = 0
            End If

            'If a Best Fit step has been performed with minimum elevation change record the volume difference.
            If aValue = -1 Then
                ' Among candidates, the offset with the smallest absolute cut-plus-fill sum is
                ' kept, together with the matching volume totals and the hinge elevation plus that
                ' offset.
                If Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance) < Best_Fit_Total Then
                    Best_Fit_Found = True
                    Best_Fit_Total = Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)
                    BestFit_Delta_Level = aDelta_Level
                    Total_Standard_Cut_Volume = Total_SF_Balance
                    Total_Topsoil_Cut_Volume = Total_SC_Balance
                    Best_Design_Elevation = CDbl(frm_Grade_Feature_Line.Hinge_Point_Z.Text) + BestFit_Delta_Level
                End If
            End If


            ' Far from balance, the loop jumps ahead. The inner loop runs Processing_Speed + 1
            ' times and advances both the offset and pY. For example, Processing_Speed 9 moves
            ' 0.011 in one pass, including the normal step.
            If aShowBest_Fit = True Then
                For intervalY = 0 To Global_Settings.Processing_Speed
                    Low_Delta_Water_Level = Low_Delta_Water_Level + 0.001
                    pY = pY + 1
                Next
            End If

            Low_Delta_Water_Level = Low_Delta_Water_Level + 0.001
        Next pY

        wlAdjust = BestFit_Delta_Level

        If Best_Fit_Found = False Then
            wlAdjust = 987654

            MsgBox("No best fit found for " & frm_Grade_Feature_Line.Design_Surface.Text & _
            ". Perhaps increase the balance tolerance in SETTINGS. The current settings is " & _
            Global_Settings.aBalanced & "%.")

        End If

        ' The progress bar is reset on both the success and the not-found paths.
        frm_Grade_Feature_Line.ProgressBar1.Value = 0
        Balance_Earthworks = wlAdjust

    End Function

    ''' <summary>
    ''' Works like Balance_Earthworks, but sweeps the grade instead of the level. The returned value
    ''' is the absolute grade (start grade plus offset) of the best candidate, not the offset.
    ''' </summary>
    Public Function Balance_Earthworks_Grade() As Double

        Dim Natural_Elevation As Double
        Dim Design_Elevation As Double

        Dim aShowBest_Fit As Boolean

        Dim Total_Topsoil_Cut_Volume As Double
        Dim Total_Standard_Cut_Volume As Double


        Dim cSurfaces As Autodesk.AECC.Interop.Land.AeccSurfaces
        Dim cSurface As Autodesk.AECC.Interop.Land.AeccSurface
        cSurfaces = g_oDocument.Surfaces

        aShowBest_Fit = False


        'clean out the listview control....
        frm_BestFit_Report.BF_Report.Items.Clear()

        frm_BestFit_Report.rHeading.Text = "Bay " & Design_Surface.Text & " - Best Fit Report (Locked Grade)"

        Open_Global_Settings()

        cSurface = cSurfaces.Item(Design_Surface.Text)

        Dim q As String
        Dim Best_Fit_Total As Double
        Dim Best_Fit_Found As Boolean = False
        Dim BestFit_Delta_Level As Double
        Dim Base_Progress_Bar As Double

        Dim bVisible As Boolean
        Dim aDelta_Level As Double
        Dim Low_Delta_Water_Level As Double

        Dim tY As Short
        Dim pY As Short

        Dim aRange_Test As Short
        Dim aValue As Boolean


        Dim aGrade As Double

        ' The start grade is read once from the a_Grade text box. The box is then overwritten on
        ' every pass and is not restored, so it holds the last trial grade when the function
        ' returns.
        aGrade = frm_Grade_Feature_Line.a_Grade.Text

        tY = 1
        Best_Fit_Total = 10000000
        aRange_Test = Math.Abs(Bays(tY).Max_Elevation - Bays(tY).Min_Elevation)

        Natural_Surface.Text = Natural_Surface.Text

        ' The drop-down list is reduced to the single current surface name before each volume
        ' calculation.
        Design_Surface.Items.Clear()
        Design_Surface.Items.Add(Design_Surface.Text)
        Design_Surface.Text = Design_Surface.Text

        q = Volume_For_Balance(Design_Surface.Text, Design_Surface.Text, "A", 0, 1)

        Best_Fit_Total = 10000000
        BestFit_Delta_Level = 0
        ' The range comes from GSR, not ESR, and is centred on the start grade in the same way as
        ' the level sweep.
        Low_Delta_Water_Level = (Global_Settings.GSR / 2) * -1  'Lowest Water Level
        aDelta_Level = 0

        frm_Grade_Feature_Line.a_Grade.Text = aGrade + Low_Delta_Water_Level

        For pY = 1 To Global_Settings.GSR * 1000
            Dim Current_Progress As Double

            Current_Progress = (((pY) / (Global_Settings.GSR * 1000)) * 100)
            frm_Grade_Feature_Line.ProgressBar1.Value = Current_Progress


            aDelta_Level = 0
            ' The trial grade reaches the volume routine only through this text box, because
            ' Volume_For_Balance_Grade receives no grade argument.
            frm_Grade_Feature_Line.a_Grade.Text = aGrade + (Low_Delta_Water_Level)

            Natural_Surface.Text = Natural_Surface.Text

            Design_Surface.Items.Clear()
            Design_Surface.Items.Add(Design_Surface.Text)
            Design_Surface.Text = Design_Surface.Text

            q = Volume_For_Balance_Grade(Design_Surface.Text, Design_Surface.Text, "A", 0)


            If Not IsNumeric(frm_Grade_Feature_Line.Import_Export.Text) Then
                frm_Grade_Feature_Line.Import_Export.Text = 0
            End If

            Dim aPoint_Spacing As Double
            Dim aImport_Export As Double
            Dim intervalY As Integer

            aImport_Export = CDbl(frm_Grade_Feature_Line.Import_Export.Text)


            If CDbl(frm_Grade_Feature_Line.Import_Export.Text) < 0 Then
                aTotal_FILL_Balance = aTotal_FILL_Balance - (CDbl(frm_Grade_Feature_Line.Import_Export.Text) * 1 / Calc_Settings.CF_Ratio)
            Else
                aTotal_CUT_Balance = aTotal_CUT_Balance + CDbl(frm_Grade_Feature_Line.Import_Export.Text)
            End If


            If (Math.Abs(aTotal_CUT_Balance) < Math.Abs(aTotal_FILL_Balance)) Then
                Base_Progress_Bar = (Math.Abs(aTotal_CUT_Balance) / Math.Abs(aTotal_FILL_Balance)) * 100
            Else
                Base_Progress_Bar = (Math.Abs(aTotal_FILL_Balance) / Math.Abs(aTotal_CUT_Balance)) * 100
            End If


            If (Math.Abs(Base_Progress_Bar - 100) > 90) Then
                aShowBest_Fit = True
            Else
                aShowBest_Fit = False
            End If

            If (Math.Abs(Base_Progress_Bar - 100) < Global_Settings.aBalanced) Then
                aValue = True
            Else
                aValue = False
            End If


            If aValue = True Then
                If Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance) < Best_Fit_Total Then
                    Best_Fit_Found = True
                    Best_Fit_Total = Math.Abs(aTotal_FILL_Balance + aTotal_CUT_Balance)
                    ' The stored result is the absolute grade for this pass, not the offset alone.
                    BestFit_Delta_Level = aGrade + Low_Delta_Water_Level
                    Total_Standard_Cut_Volume = Total_SF_Balance
                    Total_Topsoil_Cut_Volume = Total_SC_Balance

                    Dim ListItemX As System.Windows.Forms.ListViewItem

                    ' Row columns are the pass number, cut, fill, deviation percentage, two empty
                    ' columns, and the cut-plus-fill sum.
                    ListItemX = frm_BestFit_Report.BF_Report.Items.Add(CStr(pY))
                    ListItemX.SubItems.Add(FormatNumber(aTotal_CUT_Balance, Global_Settings.Decimal_Places))
                    ListItemX.SubItems.Add(FormatNumber(aTotal_FILL_Balance, Global_Settings.Decimal_Places))
                    ListItemX.SubItems.Add(FormatNumber(Math.Abs(Base_Progress_Bar - 100), Global_Settings.Decimal_Places))
                    ListItemX.SubItems.Add("")
                    ListItemX.SubItems.Add("")
                    ListItemX.SubItems.Add(FormatNumber(aTotal_FILL_Balance + aTotal_CUT_Balance, Global_Settings.Decimal_Places))

                End If
            End If

            ' The same skip-ahead as in the level sweep applies, using Processing_Speed.
            If aShowBest_Fit = True Then
                For intervalY = 0 To Global_Settings.Processing_Speed
                    Low_Delta_Water_Level = Low_Delta_Water_Level + 0.001
                    pY = pY + 1
                Next
            End If

            Low_Delta_Water_Level = Low_Delta_Water_Level + 0.001

        Next pY

        ' The result is rounded to four places. When nothing balanced, 987654 is returned instead.
        BestFit_Delta_Level = CDbl(FormatNumber(BestFit_Delta_Level, 4))

        If Best_Fit_Found = False Then
            ' The string is converted implicitly to the Double 987654, replacing the rounded
            ' result.
            BestFit_Delta_Level = "987654"
        End If

        Balance_Earthworks_Grade = BestFit_Delta_Level

        ' The progress bar is cleared after the return value is set, on every path.
        frm_Grade_Feature_Line.ProgressBar1.Value = 0

    End Function


End Class
