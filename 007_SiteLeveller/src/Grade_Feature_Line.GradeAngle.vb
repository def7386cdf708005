' Grades the vertices of a named Civil 3D feature line so that they rise at a set grade away from
' a chosen hinge vertex, and wires the form's other buttons to saving, volume reporting and the
' bay editor. Each grading path searches the feature selection set for the line whose display name
' matches Feature_Line, reads its vertices as a flat X,Y,Z array, and finds the hinge vertex at
' three times the combo-box index. CommandButton1 works out the elevations itself from a picked
' direction and can rebuild the design TIN with the line as a breakline. CommandButton10 and
' aSet_Bearing instead store a direction point in GA_X/GA_Y and hand the grading to Grade_Bay,
' saving the form before and after.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AECC.Interop.Land

Partial Public Class Grade_Feature_Line
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Grades the feature line directly: each vertex other than the hinge gets the hinge elevation
	''' plus its distance from the hinge line times the grade, where the hinge line runs through the
	''' hinge vertex at right angles to the hinge-to-pick direction.
	''' </summary>
	Private Sub CommandButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton1.Click
		Dim Old_Surface As Object
		Dim sObjType As String
		Dim aPoint(2) As Double
		Dim ssObject As Object
		Dim nPointIndex As Short
		Dim rResult As Object
		Dim sGrade As String
		Dim C As Object
		Dim xInt As Double
		Dim yInt As Double
		Dim Temp_Point1(2) As Double
		Dim Surface_Key As Object
		Dim sPercent As String
		Dim oApp As AcadApplication
		Dim objAcad As Object
		Dim oBreakline As AeccSurfaceBreakline
		Dim objPline() As AcadEntity
		Dim oPoints As AeccPoints = g_oDocument.Points
		Me.Hide()
		Dim o_Surface As AeccSurface
		Dim Surface As AeccSurfaces
		Dim oSurfaceStyle As AeccSurfaceStyle
		Dim oTinData As AeccTinCreationData
		Dim oTinSurface As AeccTinSurface
		Dim b_Slope As Double
		Dim vPoint(2) As Double
		Dim Pick_Point As Object
		Dim Cnt As Integer
		Dim dNum As Double
		Dim Temp_Point2(2) As Double
		Dim dDen As Double
		Dim Ss As AcadSelectionSet
		Dim Dist As Double
		Dim Elev As Double
		Dim Coord As Double
		Dim Point_Int As Double
		Dim oFeatureLine As AeccLandFeatureLine
		Dim a_Slope As Double
		Dim aPointList As Object = Nothing
		Dim nPoint As Short
		Dim Base_Int As Double
		Dim Perp_Int As Double

		Open_Global_Settings()
		objAcad = ThisDrawing.Application
		oApp = ThisDrawing.Application
		' Gets the Civil 3D land application through AutoCAD's COM interface; its ActiveDocument
		' supplies the surfaces, surface styles and points used below.
		g_oCivilApp = oApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
		If g_oCivilApp Is Nothing Then
			MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
			rResult = False
		End If
		g_oDocument = g_oCivilApp.ActiveDocument
		oSurfaceStyle = g_oDocument.SurfaceStyles(Global_Settings.Design_Surface_Styles)
		oTinData = New AeccTinCreationData
		Surface = g_oDocument.Surfaces
		Ss = Nothing
		Ss = SetSelection("*FEATURE*")
		' If more than one feature line in the set has the requested name, the last match wins,
		' because each match overwrites oFeature and aPointList.
		For Cnt = 0 To Ss.Count - 1
			ssObject = Ss.Item(Cnt)
			sObjType = ssObject.ObjectName
			If sObjType = "AeccDbFeatureLine" Then
				oFeatureLine = ssObject
				If oFeatureLine.DisplayName = Feature_Line.Text Then
					oFeature = oFeatureLine
					aPointList = oFeature.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
				End If
			End If
		Next
		If aPointList Is Nothing Then
			MsgBox("No feature line named " & Feature_Line.Text & " was found in the selection.")
			Me.Show()
			Exit Sub
		End If
		' GetPoints returns the vertices as consecutive X,Y,Z triples, so combo index 2 means X at
		' 6, Y at 7 and Z at 8. The zero branch gives the same result as the formula.
		If Hinge_Point_Ch.SelectedIndex = 0 Then
			nPointIndex = 0
		Else
			nPointIndex = Hinge_Point_Ch.SelectedIndex * 3
		End If
		aPoint(0) = aPointList(nPointIndex)
		aPoint(1) = aPointList(nPointIndex + 1)
		aPoint(2) = aPointList(nPointIndex + 2)
		' The rubber band starts at the hinge vertex. Only the X and Y of the pick are used, to
		' set the grading direction.
		Pick_Point = ThisDrawing.Utility.GetPoint(aPoint, "Select a point for Grade Angle:")
		'Slope of the line from the hinge point to the picked point
		a_Slope = (Pick_Point(1) - aPointList(nPointIndex + 1)) / (Pick_Point(0) - aPointList(nPointIndex))
		' Base_Int is the Y-intercept of the hinge-to-pick line. A pick with the same X as the
		' hinge makes a_Slope infinite, and a pick with the same Y makes b_Slope infinite, so both
		' cases give non-finite intersections.
		Base_Int = aPointList(nPointIndex + 1) - a_Slope * aPointList(nPointIndex)
		'Perpendicular line through the hinge point
		b_Slope = -1 / a_Slope
		Perp_Int = aPointList(nPointIndex + 1) - b_Slope * aPointList(nPointIndex)
		' Solves a_Slope*x + Base_Int = b_Slope*x + Perp_Int. For the hinge itself this gives the
		' hinge point back, and the loop below recomputes xInt and yInt for each vertex.
		dNum = Perp_Int - Base_Int
		dDen = -b_Slope + a_Slope
		xInt = dNum / dDen
		yInt = a_Slope * xInt + Base_Int
		nPoint = 0
		' The loop walks the combo items in the same order as the vertex triples, so nPoint always
		' points at the X of the vertex for item C.
		For C = 1 To Hinge_Point_Ch.Items.Count
			If C - 1 = Hinge_Point_Ch.SelectedIndex Then
				aPointList(nPoint + 2) = Hinge_Point_Z.Text
			Else
				Coord = aPointList(nPoint)
				vPoint(0) = Coord
				Coord = aPointList(nPoint + 1)
				vPoint(1) = Coord
				' A line through the vertex parallel to the hinge-to-pick direction meets the
				' hinge line at (xInt, yInt). Example: hinge (0,0) at Z 10, pick (10,10), so
				' a_Slope is 1 and b_Slope is -1. Vertex (4,0) gives Point_Int -4 and xInt 2, yInt
				' -2, so Dist is about 2.83. At a 5 grade that gives Elev 10 + 2.83*0.05 = 10.14.
				Point_Int = vPoint(1) - a_Slope * vPoint(0)
				dNum = Perp_Int - Point_Int
				dDen = -b_Slope + a_Slope
				xInt = dNum / dDen
				yInt = a_Slope * xInt + Point_Int
				'Distance from the point to the hinge line
				Dist = Math.Sqrt((vPoint(0) - xInt) * (vPoint(0) - xInt) + (vPoint(1) - yInt) * (vPoint(1) - yInt))
				' a_Grade holds a percentage. Dividing by 100 gives the rise per unit of distance,
				' which late binding carries through String variables and turns back into a number
				' in the sum.
				sPercent = a_Grade.Text / 100
				sGrade = sPercent
				' Dist is a square root and never negative, so vertices on either side of the
				' hinge line end up at or above the hinge elevation.
				Elev = Hinge_Point_Z.Text + Dist * sGrade
				aPointList(nPoint + 2) = Elev
			End If
			nPoint = nPoint + 3
		Next
		' After the loop, nPoint is three times the item count, so this copies the first vertex's
		' Z into the slot after the last listed vertex. A closing vertex that repeats the start
		' then matches it.
		aPointList(nPoint + 2) = aPointList(2)
		oFeature.Update()
		' The edited Z values are written back in one call. The Update calls around it refresh the
		' feature line object.
		oFeature.SetPointsElevation(aPointList)
		oFeature.Update()
		ReDim objPline(0)
		If Create_Surface.CheckState = CheckState.Checked Then
			' With Resume Next, removing a surface that does not exist, or any later failing call,
			' is passed over. Failure of AddTinSurface is caught only by the Nothing check, which
			' reports Err.Description.
			On Error Resume Next
			Old_Surface = Design_Surface.Text
			Surface.Remove(Old_Surface)
			o_Surface = Surface(Surface_Key)
			On Error Resume Next
			oTinData.Description = "b-"
			oTinData.Name = Design_Surface.Text
			oTinData.Style = oSurfaceStyle.Name
			oTinSurface = g_oDocument.Surfaces.AddTinSurface(oTinData)
			If oTinSurface Is Nothing Then
				MsgBox("Error trying to create surface: " & Err.Description)
				Exit Sub
			End If
			'Add the feature line to the design surface
			objPline(0) = oFeature
			' The graded feature line becomes a standard breakline of the new, empty TIN, so the
			' rebuilt surface follows the new elevations.
			oBreakline = oTinSurface.Breaklines.AddStandardBreakline(objPline, "Added by LandForm", 1)
			oTinSurface.Update()
		End If
		Close()
	End Sub

	''' <summary>
	''' Grades from a typed bearing instead of a pick. The hinge vertex's X,Y and Bearing go to
	''' Find_Bearing_Coords, and xInt and yInt, as it leaves them, become GA_X/GA_Y for Grade_Bay.
	''' </summary>
	Public Sub aSet_Bearing()
		Dim sName As String
		Dim rResult As Object 

		Dim ssObject As Object 
		Dim sObjType As Object
		Dim aPointList
		Dim aPoint(2) As Double
		Dim nPointIndex As Object 
		Dim C As Object 
		Dim sGrade As String
		Dim oFeatureLine As AeccLandFeatureLine
		Dim Cnt As Integer
		Dim Inde As Integer
		Dim Ss As AcadSelectionSet
		Dim X As Double 
		Dim Y As Double 

		Dim xInt As Double
		Dim yInt As Double

		Try
			' Non-numeric entries reset both fields to 0, so the later numeric conversions and
			' Grade_Bay always receive numbers.
			If Not VB.IsNumeric(Hinge_Point_Z.Text) Or Not VB.IsNumeric(a_Slope1.Text) Then
				Hinge_Point_Z.Text = 0
				a_Slope1.Text = 0
			End If
			If Design_Surface.Text = "" Then
				sName = MsgBox("Please enter a name for the Bay.", MsgBoxStyle.Exclamation)
			Else
				' Temp2 and Temp3 keep the hinge choice and feature line name so that
				' Save_Grade_Form stores them with the form.
				Temp2.Text = Hinge_Point_Ch.Text
				Temp3.Text = Feature_Line.Text
				sName = Save_Grade_Form
				Ss = Nothing
				Ss = SetSelection("*FEATURE*")
				Inde = - 1 + Ss.Count
				For Cnt = 0 To Inde
					' Errors while reading one selected object are ignored, so an unreadable
					' entity only skips that item.
					Try
						ssObject = Ss.Item(Cnt) 
						sObjType = ssObject.ObjectName
						If sObjType = "AeccDbFeatureLine" Then
							oFeatureLine = ssObject 
							If oFeatureLine.DisplayName = Feature_Line.Text Then
								oFeature = oFeatureLine
								aPointList = oFeature.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
							End If
						End If
					Catch ex As System.Exception
					End Try
				Next 
				'If the indes  = 0 then it equals 0
				'Else its 3 * the selected index so if
				'it has no points above it = 3, 2 = 4 ect.
				If Hinge_Point_Ch.SelectedIndex = 0 Then
					nPointIndex = 0
				Else
					nPointIndex = Hinge_Point_Ch.SelectedIndex * 3
				End If
				aPoint(0) = aPointList(nPointIndex)
				aPoint(1) = aPointList(nPointIndex + 1)
				aPoint(2) = aPointList(nPointIndex + 2)
				If Grade_Angle.Text = "Not Set" Or Grade_Angle.Text = "" Then
					Grade_Angle.Text = "Set"
				End If
				X = aPoint(0)
				Y = aPoint(1)
				Find_Bearing_Coords(Bearing.Text, X, Y, xInt, yInt)
				GA_X.Text = xInt
				GA_Y.Text = yInt
				sName = Save_Grade_Form()
				sName = Grade_Bay(Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, Hinge_Point_Z.Text, Design_Surface.Text)
				sName = Save_Grade_Form()
			End If
		Catch eventExceptionName As System.Exception
			MsgBox(eventExceptionName.Message, MsgBoxStyle.Exclamation)
		End Try
	End Sub

	''' <summary>
	''' Lets the user pick the grade direction on screen, stores it in GA_X/GA_Y, runs Grade_Bay,
	''' then recalculates and shows the form again modelessly.
	''' </summary>
	Private Sub CommandButton10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton10.Click
		'  Click on Grade Angle Next to the Feature Line Form to setup the slope.
		Dim nPointIndex As Object
		Dim Ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
		Dim C As Object
		Dim sName As String
		Dim rResult As Object 
		Dim ssObject As Object
		Dim sObjType As Object
		Dim oFeatureLine As AeccLandFeatureLine
		Dim aPointList
		Dim aPoint(2) As Double
		Dim Cnt As Integer
		Dim Ss As AcadSelectionSet
		Dim z_Value As String
		' Make sure that the Hinge_Point_Z.Text is numeric if not set to 0'
		' this also fires before the A_Slope1 gets set. ( Restore)
		Try
			If Not VB.IsNumeric(Hinge_Point_Z.Text) Or Not VB.IsNumeric(a_Slope1.Text) Then
				Hinge_Point_Z.Text = 0
				a_Slope1.Text = 0
			End If
			' When the label shows slope mode, a_Slope1 is read as run over rise and becomes a
			' percentage grade. For example, 4 gives 1/4*100 = 25, and the label switches to grade
			' mode.
			If Change_GS.Text = "Slope           -1:" Then
				a_Grade.Text = 1 / a_Slope1.Text * 100
				Grade_Sign.Visible = True
				Change_GS.Text = "Grade            -"
			End If
			If Design_Surface.Text = "" Then
				sName = MsgBox("Please enter a name for the Bay.", MsgBoxStyle.Exclamation)
			Else
				Temp2.Text = Hinge_Point_Ch.Text
				Temp3.Text = Feature_Line.Text
				sName = Save_Grade_Form()
				' StartUserInteraction hands input to the drawing editor while the form is up. The
				' Finally block disposes it even when the pick throws.
				Dim Prompt0 = Ed.StartUserInteraction(Forms_Definition.frm_Grade_Feature_Line.Handle)
				Try
					Me.Hide()
					Ss = Nothing
					Ss = SetSelection("*FEATURE*")
					Dim End_ = - 1 + Ss.Count
					For Cnt = 0 To End_
						ssObject = Ss.Item(Cnt)
						sObjType = ssObject.ObjectName
						If sObjType = "AeccDbFeatureLine" Then
							oFeatureLine = ssObject 
							If oFeatureLine.DisplayName = Feature_Line.Text Then
								oFeature = oFeatureLine
								aPointList = oFeature.GetPoints(AeccLandFeatureLinePointType.aeccLandFeatureLinePointAll)
							End If
						End If
					Next
					'If the indes  = 0 then it equals 0
					'Else its 3 * the selected index so if
					'it has no points above it = 3, 2 = 4 ect.
					If Hinge_Point_Ch.SelectedIndex = 0 Then
						nPointIndex = 0
					Else
						nPointIndex = Hinge_Point_Ch.SelectedIndex * 3
					End If
					aPoint(0) = aPointList(nPointIndex)
					aPoint(1) = aPointList(nPointIndex + 1)
					aPoint(2) = aPointList(nPointIndex + 2)
					' Point3 is a class-level variable, so the picked point stays on the form
					' after this handler ends.
					Point3 = ThisDrawing.Utility.GetPoint(aPoint, "Select a point for Grade Angle:")
					If Grade_Angle.Text = "Not Set" Or Grade_Angle.Text = "" Then
						Grade_Angle.Text = "Set"
					End If

					GA_X.Text = Point3(0)
					GA_Y.Text = Point3(1)
					sName = Save_Grade_Form()
					sName = Grade_Bay(Feature_Line.Text, Hinge_Point_Ch.SelectedIndex, GA_X.Text, GA_Y.Text, Hinge_Point_Ch.Items.Count, a_Grade.Text, Hinge_Point_Z.Text, Design_Surface.Text)
					sName = Save_Grade_Form()
				Finally
					If Not Prompt0 Is Nothing Then Prompt0.Dispose()
				End Try
			End If
		Catch eventExceptionName As System.Runtime.InteropServices.COMException
			' The pick was cancelled.
		Catch eventExceptionName As System.Exception
			MsgBox(eventExceptionName.Message, MsgBoxStyle.Exclamation)
		End Try
		Calc_Button()
		AcApp.ShowModelessDialog(Forms_Definition.frm_Grade_Feature_Line)

	End Sub

	Private Sub CommandButton11_Click()
	End Sub

	''' <summary>
	''' Works out cut and fill between the design and natural surfaces, writes the result into the
	''' drawing label through the bay form, then regenerates the active viewport so the label shows.
	''' </summary>
	Private Sub CommandButton12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton12.Click
		Dim rResult As Object
		Dim sName As String

		sName = Calculate_Volumes(Design_Surface.Text, Natural_Surface.Text)
		'Need to update the text block to show feature line name
		'the Cut Fill and Net if all have been completed
		sName = Forms_Definition.frm_Create_Edit_Bay.AutoCAD_Label_Output(Design_Surface.Text, Natural_Surface.Text)

		ThisDrawing.Regen(AcRegenType.acActiveViewport)
	End Sub

	Private Sub CommandButton17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton17.Click
	End Sub
  
	Private Sub CommandButton18_Click()
	End Sub
  
	Private Sub CommandButton20_Click()
		Dim sName As String
		' Save the form settings to the file.
		sName = Save_Grade_Form()

	End Sub

	Private Sub CommandButton21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton21.Click
		' A closed modeless form is disposed, so a new instance is created before it is shown
		' again.
		If (Forms_Definition.frm_Create_Edit_Bay.IsDisposed = True) Then
			Forms_Definition.frm_Create_Edit_Bay = New Create_Edit_Bay
		End If
		' Settings are reloaded each time the bay form opens, so it shows the values from the
		' file.
		Open_Settings_File()
		AcApp.ShowModelessDialog(Forms_Definition.frm_Create_Edit_Bay)
	End Sub
End Class
