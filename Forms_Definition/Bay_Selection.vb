' Lists the drawing's bay surfaces, meaning those whose description starts with B- or F- in either
' case, and opens a chosen bay in the Grade_Feature_Line form. A bay can be chosen by
' double-clicking a list entry or by picking a point, which is tested against each listed surface
' with FindElevationAtXY. The form also merges several picked bays into one feature line through a
' temporary TIN surface, and splits a bay along a picked closed 2D polyline using outer and hide
' boundaries. Each path reaches the civil COM model through GetInterfaceObject on ThisDrawing's
' application. It then hides this form and passes the chosen feature line through shared form
' fields such as frm_Grade_Feature_Line.oFeature.
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports System.Runtime.InteropServices
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Application

Partial Public Class Bay_Selection
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Opens the grading form for the bay named in Bay_List.Text. It finds the feature line with
    ''' the same name, refills Change_Bay with every bay surface, and then replaces this form with
    ''' the grading form.
    ''' </summary>
    Private Sub Bay_List_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Bay_List.MouseDoubleClick

        Dim acadApp As AcadApplication = _
            ThisDrawing.Application
        Dim objAcadAecApplication As Object
        ' The civil object model is reached only through this COM ProgID. A Nothing result ends
        ' the handler before any surface is read.
        objAcadAecApplication = acadApp.GetInterfaceObject( _
            "AeccXUiLand.AeccApplication.13.3")

        If objAcadAecApplication Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If
        Dim objAecAsurDoc As Object
        objAecAsurDoc = objAcadAecApplication.ActiveDocument
        Dim objAcadDb As Object
        objAcadDb = objAecAsurDoc.Database

        Dim acSurs As AeccSurfaces
        acSurs = objAecAsurDoc.Surfaces

        Dim acSur As AeccSurface
        acSur = acSurs.Item(1)

        Dim flineName As String
        Dim ft As AeccLandFeatureLine

        Dim i As Integer
        Dim j As Double

        Dim Desc_Prefix As String
        Dim FL_Category As Double

        Dim fltype As String
        Dim objItemName As Object
        Dim fl As AeccLandFeatureLines
        Dim en As Boolean

        Dim Laymc As String

        Dim FL_No As Integer
        Dim vari As Boolean
        Dim Obj_Name As String
        Dim obj As Object

        Try    '#############################################################################################################################

            Dim cnt As Integer
            Dim found As Boolean
            Dim k As Integer

        Catch es As System.Exception

        End Try

        ' An empty Text means no list entry is chosen. Returning here leaves this form visible so
        ' the user can try again.
        If Bay_List.Text = "" Then
            MsgBox("No Bay selected.", MsgBoxStyle.Exclamation, "Site_Leveller")
            Return

        End If

        ' The form is hidden first so the drawing and the next dialog are not covered. It is
        ' closed only at the end of the handler.
        Me.Hide()
        ' frm_Grade_Feature_Line is a shared reference. A disposed form cannot be shown again, so
        ' a new instance replaces it if the user closed the earlier one.
        If frm_Grade_Feature_Line.IsDisposed Then
            frm_Grade_Feature_Line = New Grade_Feature_Line
        End If
        Dim k1 As Integer
        Dim objSS As AcadSelectionSet = Nothing
        ' The set is narrowed below by ObjectName, so only AeccDbFeatureLine objects are compared
        ' by name.
        objSS = frm_Grade_Feature_Line.SetSelection("*FEATURE*")

        For k1 = 0 To objSS.Count - 1
            obj = objSS.Item(k1)
            Obj_Name = obj.ObjectName
            If Obj_Name = "AeccDbFeatureLine" Then
                ft = CType(obj, AeccLandFeatureLine)
                ' There is no exit on a match, so if two feature lines share the bay name, the
                ' later one in the set becomes oFeature. If none matches, oFeature keeps whatever
                ' it held before.
                If ft.Name = Bay_List.Text Then
                    frm_Grade_Feature_Line.oFeature = ft
                End If
            End If

        Next

        ' Change_Bay is cleared first, so repeated openings do not accumulate duplicate names.
        frm_Grade_Feature_Line.Change_Bay.Items.Clear()

        ' This uses the same filter as Init_Bay_Selection: the first two characters of the
        ' description, upper-cased. For example, "b-North" gives "B-" and is listed, "bay" gives
        ' "BA" and is not, and a one-character description never matches.
        For i = 0 To acSurs.Count - 1
            Desc_Prefix = Mid(acSurs.Item(i).Description, 1, 2)
            Desc_Prefix = UCase(Desc_Prefix)
            If Desc_Prefix = "B-" Or Desc_Prefix = "F-" Then
                frm_Grade_Feature_Line.Change_Bay.Items.Add(acSurs.Item(i).Name)
            End If

        Next

        ' Load_Bay runs only after oFeature and Change_Bay are set, so it sees the feature line
        ' found above.
        frm_Grade_Feature_Line.Load_Bay(Bay_List.Text)

        ' ShowModelessDialog comes from the imported AutoCAD Application class. The grading form
        ' stays open while this form closes.
        ShowModelessDialog(frm_Grade_Feature_Line)

        Me.Close()

    End Sub

    '##############################################################################################################################################################
    Private ReadOnly Property ThisDrawing() As Autodesk.AutoCAD.Interop.AcadDocument       'Have to remember to add Imports Autodesk.AutoCAD.ApplicationServices.Application

        Get
            ' Converts the managed MdiActiveDocument to its COM AcadDocument on every read, so
            ' each use follows whichever drawing is active at that moment.
            Return Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument)

        End Get
    End Property

    ''' <summary>
    ''' Returns the name of the first listed bay whose surface lies under a picked point. The
    ''' function result stays Nothing when no bay matches or the civil application object cannot be
    ''' obtained.
    ''' </summary>
    Public Function Bay_Select() As String

        Dim acadApp As AcadApplication = _
            ThisDrawing.Application
        Dim objAcadAecApplication As Object
        objAcadAecApplication = acadApp.GetInterfaceObject( _
            "AeccXUiLand.AeccApplication.13.3")

        If objAcadAecApplication Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Function
        End If
        Dim objAecAsurDoc As Object
        objAecAsurDoc = objAcadAecApplication.ActiveDocument
        Dim objAcadDb As Object
        objAcadDb = objAecAsurDoc.Database

        Dim acSurs As AeccSurfaces
        acSurs = objAecAsurDoc.Surfaces

        Dim acSur As AeccSurface
        acSur = acSurs.Item(1)

        Dim cnt As Integer
        Dim found As Boolean
        Dim k As Integer
        Dim i As Integer
        Dim j As Double
        Dim FL_Category As Double
        Dim FL_Name As String

        ' 2013_06_03
        Dim colorID As Integer
        Dim changeColor As String
        Dim FoundColor As Boolean
        Dim Xponent As Integer
        Dim objLWPID As Object

        found = False

        ' Under loose typing the string becomes the Double -99999999. This sentinel fails the j >=
        ' 0 test below unless a real elevation replaces it.
        j = "-99999999"

        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        ' The user-interaction scope lets the editor take a pick while this form is on screen. It
        ' is tied to frm_Bay_Selection, which the Load handler sets to this form, and is disposed
        ' in Finally even if the pick throws.
        Dim edUt As Autodesk.AutoCAD.EditorInput.EditorUserInteraction = ed.StartUserInteraction(frm_Bay_Selection.Handle)
        Try
            'find from screen

            Me.Hide()
            ' GetPoint returns a coordinate array. Elements 0 and 1 are the picked X and Y passed
            ' to each surface.
            Dim pt1 As Object

            ' Get the user to pick a point.
            pt1 = ThisDrawing.Utility.GetPoint(, "Pick Point Inside Bay: ")

            ' Surfaces are looked up by the names shown in Bay_List, in list order. Once found is
            ' True, later items are still fetched but no longer tested, so the first matching bay
            ' wins.
            For k = 0 To Bay_List.Items.Count - 1
                acSur = acSurs.Item(Bay_List.Items(k))
                If found = False Then
                    Try
                        ' FindElevationAtXY throws when the point is off the surface, and the
                        ' catch turns that into -1. A point on a surface with elevation 12.5
                        ' matches; one at elevation -2 is treated as outside.
                        j = acSur.FindElevationAtXY(pt1(0), pt1(1))

                    Catch ex As System.Exception
                        j = -1
                    End Try

                    ' Only a description exactly equal to lowercase "f-" is skipped. "F-" or
                    ' "f-East" are still tested.
                    If acSur.Description = "f-" Then

                    Else
                        If j >= 0 Then
                            FL_Name = Bay_List.Items(k)   '#### 10NOV2012
                            Bay_Select = FL_Name    '  #### 10NOV2012
                            found = True
                        End If
                    End If
                    ' The sentinel is restored so the next surface's test starts from a value that
                    ' cannot pass.
                    j = "-99999999"
                End If
            Next
        Finally
            ' Disposing the scope hands input control back to the form whether or not a bay was
            ' found.
            If Not edUt Is Nothing Then
                edUt.Dispose()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Tests whether (Px, Py) lies within a square of half-width Pick_Tolerance centred on (Cx,
    ''' Cy). The square is drawn as a lightweight polyline and passed to
    ''' frm_Create_Edit_Bay.PtIsInsideLWP.
    ''' </summary>
    Public Function PointDuplicate(Px As Double, Py As Double, Cx As Double, Cy As Double) As Boolean
        Dim Pdist As Double
        Dim Pttol As Integer

        Dim pickRec(9) As Double
        Dim pickptX As Double
        Dim pickptY As Double
        Dim Ring As Acad3DPolyline
        Dim pickLWP As Autodesk.AutoCAD.Interop.Common.AcadLWPolyline
        Dim pickPoint(2) As Double
        Dim pickLun As Double
        Dim pickRS As ResultBuffer
        ' Pttol is an Integer, so a fractional tolerance setting is converted to a whole number
        ' before the square is built.
        Pttol = Global_Settings.Pick_Tolerance


        ' The ten values are five X,Y vertices going round the square, with the last repeating the
        ' first to close it. With Pttol 1 and centre (10, 20), the vertices are (9,19), (9,21),
        ' (11,21), (11,19) and (9,19).
        pickptX = Cx - Pttol
        pickptY = Cy - Pttol
        pickRec(0) = pickptX
        pickRec(1) = pickptY

        pickptX = Cx - Pttol
        pickptY = Cy + Pttol
        pickRec(2) = pickptX
        pickRec(3) = pickptY

        pickptX = Cx + Pttol
        pickptY = Cy + Pttol
        pickRec(4) = pickptX
        pickRec(5) = pickptY

        pickptX = Cx + Pttol
        pickptY = Cy - Pttol
        pickRec(6) = pickptX
        pickRec(7) = pickptY

        pickptX = Cx - Pttol
        pickptY = Cy - Pttol
        pickRec(8) = pickptX
        pickRec(9) = pickptY

        ' The square is added to model space on each call, and this method does not erase it
        ' afterwards.
        pickLWP = ThisDrawing.ModelSpace.AddLightWeightPolyline(pickRec)

        pickPoint(0) = Px
        pickPoint(1) = Py
        PointDuplicate = False
        ' pickPoint has three elements, and its Z is left at 0. The containment result alone
        ' decides the return value.
        If frm_Create_Edit_Bay.PtIsInsideLWP(pickPoint, pickLWP) Then   'Select the point that is inside the polyline (Site Area)
            PointDuplicate = True
        Else
            PointDuplicate = False

        End If

    End Function

    ''' <summary>
    ''' Builds a flat coordinate list in strides of three from v, where each point occupies three
    ''' slots and the third slot of each output triple is left 0. Points from v are appended only
    ''' when PointDuplicate reports no near match. The result is Nothing if neither loop appends
    ''' anything.
    ''' </summary>
    Public Function AddNewPointsToArray(v As Object, NewV() As Double) As Double()
        Dim cnta As Integer
        Dim cntb As Integer

        Dim Pttol As Integer

        Dim pickPoint(2) As Double
        Dim pickLun As Double
        Dim pickRS As ResultBuffer

        Dim vCtreA As Integer
        Dim vCtreB As Integer

        Dim vhits As Integer
        Dim vnum As Integer
        Dim vcnt As Integer

        Dim vEastA As Double
        Dim vNorthA As Double

        Dim vEastB As Double
        Dim vNorthB As Double

        Dim nPointList() As Double
        Dim tCtre As Integer
        Dim nCtre As Integer
        Dim ValueDup As Boolean


        ' Pttol is read here but the tolerance actually used comes from PointDuplicate, which
        ' reads the same setting itself.
        Pttol = Global_Settings.Pick_Tolerance

        vCtreA = 0
        vCtreB = 0
        vhits = 0
        ValueDup = False

        vCtreA = 0
        ' Integer conversion of the division rounds the result. For a 12-element v, (11 + 1) / 3 -
        ' 1 gives 3, so the second loop runs for cntb 0 to 2.
        vnum = ((UBound(v) + 1) / 3) - 1
        MsgBox("Loop Count: " & vnum)
        ' This loop runs UBound(NewV) times and reads v three slots apart. An index beyond v ends
        ' the copying silently through the empty catch.
        Try
            For cnta = 0 To UBound(NewV) - 1
                vEastA = v(vCtreB)
                vNorthA = v(vCtreB)
                vCtreB = vCtreB + 3
                tCtre = tCtre + 3
                ' ReDim Preserve grows the list by one triple while keeping earlier values. tCtre
                ' always holds the current length, so slots tCtre - 3 and tCtre - 2 are the new X
                ' and Y.
                ReDim Preserve nPointList(tCtre - 1)

                nPointList(tCtre - 3) = vEastA
                nPointList(tCtre - 2) = vNorthA

            Next
        Catch ex As System.Exception

        End Try

        ' ####################################################### adding the points
        MsgBox("Array Count = " & tCtre)


        ' The outer loop walks v a triple at a time through vCtreA. Each triple becomes a
        ' candidate point.
        For cntb = 0 To vnum - 1

            vEastB = v(vCtreA)
            vNorthB = v(vCtreA)
            vCtreA = vCtreA + 3     'Third coordinate from polyline
            ' vCtreB and ValueDup are reset for each candidate, so earlier candidates do not
            ' affect this one's duplicate test.
            vCtreB = 0
            ValueDup = False
            Try
                For cnta = 0 To UBound(NewV) - 1
                    vEastA = v(vCtreB)
                    vNorthA = v(vCtreB)

                    ' The argument order centres the tolerance square on the comparison point and
                    ' tests the candidate against it. Each test also adds a square polyline to
                    ' model space.
                    If PointDuplicate(vEastB, vNorthB, vEastA, vNorthA) Then
                        ValueDup = True
                    Else

                    End If

                Next
            Catch ex As System.Exception

            End Try

            ' Only a candidate with no reported duplicate is appended, extending nPointList by
            ' three slots.
            If ValueDup = False Then
                tCtre = tCtre + 3
                ReDim Preserve nPointList(tCtre - 1)

                nPointList(tCtre - 3) = vEastB
                nPointList(tCtre - 2) = vNorthB

            End If

        Next
        Return nPointList

    End Function

    ''' <summary>
    ''' Merges several picked bays into one feature line. After the user chooses a site and a count,
    ''' each pick adds the bay's feature line as a breakline to a temporary TIN surface named
    ''' SLTEMP. The surface's extracted border then becomes a new feature line in that site. The
    ''' original bays are deleted and the new line takes the first bay's name before it opens in the
    ''' grading form.
    ''' </summary>
    Public Sub CombineBays()
        Dim acadApp As AcadApplication = _
            ThisDrawing.Application
        Dim objAcadAecApplication As Object
        objAcadAecApplication = acadApp.GetInterfaceObject( _
            "AeccXUiLand.AeccApplication.13.3")

        If objAcadAecApplication Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If
        Dim objAecAsurDoc As Object
        objAecAsurDoc = objAcadAecApplication.ActiveDocument
        Dim objAcadDb As Object
        objAcadDb = objAecAsurDoc.Database

        Dim acSurs As AeccSurfaces
        acSurs = objAecAsurDoc.Surfaces

        Dim acSur As AeccSurface
        acSur = acSurs.Item(1)

        Dim sBayName As String
        Dim ft As AeccLandFeatureLine
        Dim cat As String

        Dim i As Integer
        Dim j As Integer
        Dim FL_Category As Double
        Dim FL_Name As String
        Dim pickPoint As Object
        Dim objItemName As Object
        Dim fl As AeccLandFeatureLines
        Dim en As Boolean

        Dim Laymc As String

        Dim FL_No As Integer
        Dim vari As Boolean
        Dim Obj_Name As String
        Dim obj As Object
        Dim found As Boolean

        ' update grade for poly

        Dim obj2 As Object = Nothing
        Dim AcadOb As AcadObject
        Dim vSelObj As Object
        Dim vSelObjPrompt As String
        Dim lWeight As AcadLWPolyline
        Dim AcadOb2 As AcadObject

        Dim Ring As Acad3DPolyline

        Dim str As String
        Dim x As Integer

        Dim vDelBays(10) As String
        Dim Objn As Integer

        Dim clearPt() As String

        Dim bayPts() As Double
        Dim ml As Integer
        Dim antv As Integer
        Dim PtsArr() As Double
        Dim cnt As Integer


        Dim bayArr() As String
        Dim pickFirstPt As Double
        Dim pickSecondPt As Double
        Dim pt1 As Object
        Dim pt2 As Object

        Dim final As Integer = 0
        Dim Bay_Boundary1 As AeccSurfaceBoundary

        Dim flineID As ObjectIdCollection
        Dim tempsurf As AeccTinSurface
        Dim bd As AeccTinCreationData
        Dim pl As Acad3DPolyline
        Dim et() As AcadEntity
        Dim combList As String
        Dim mydest As AeccLandFeatureLine
        Dim first As AeccLandFeatureLine
        Dim myflines As AeccLandFeatureLines
        Dim Xponent As Integer

        bd = New AeccTinCreationData
        Dim objTmp2 As Object
        Dim cnt2 As Integer
        Dim polId As Object
        ReDim et(0)
        ReDim bayArr(10)
        acSurs = objAecAsurDoc.Surfaces
        Dim found2 As Boolean
        Dim j2 As Integer

        Dim Elev As Double

        found = False
        ' The string is converted to the Double sentinel -99999999, which fails the Elev >= 0
        ' test.
        Elev = "-99999999"

        '#################################################################################################
        If frm_PickSite.IsDisposed Then
            ' The site picker is recreated if disposed and shown modally, so Site_List.Text is
            ' read only after the user has closed it.
            frm_PickSite = New PickSite
        End If

        frm_PickSite.Init()

        ShowModalDialog(frm_PickSite)

        Dim comm As String
        ' Get the Site Select

        ' ##################################################################################################################################
        myflines = objAecAsurDoc.Sites.Item(frm_PickSite.Site_List.Text).FeatureLines

        ' The InputBox reply is converted to Integer when assigned to Objn. Objn then fixes how
        ' many points are picked.
        Objn = InputBox("How many bays would you like to combine?")

        If IsNumeric(Objn) Then

            bd.BaseLayer = "0"
            bd.Layer = "0"
            bd.Description = ""
            bd.Name = "SLTEMP"
            bd.Style = "Standard"
            ' The temporary surface is created on layer 0 with the Standard style. A Nothing
            ' result ends the method with a message before any pick is requested.
            tempsurf = objAecAsurDoc.Surfaces.AddTinSurface(bd)

            If tempsurf Is Nothing Then
                MsgBox("Error trying to create surface: " & Err.Description)
                Exit Sub

            End If

            Dim ed1 As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
            ' The scope lets the user pick while this form is on screen. Finally disposes it on
            ' every exit from the pick loop, including the cancel path.
            Dim edUt1 As Autodesk.AutoCAD.EditorInput.EditorUserInteraction = ed1.StartUserInteraction(frm_Bay_Selection.Handle)
            Try

                Me.Hide()


                ' One point is picked per bay to merge. A pick that lands in no bay adds nothing
                ' but still uses up one of the Objn turns.
                For i = 1 To Objn  'Number of times you will select an object.

                    found = False

                    ' Get the user to pick a point.
                    pt1 = ThisDrawing.Utility.GetPoint(, "Pick Point Inside Bay: ")

                    For j = 0 To Bay_List.Items.Count - 1
                        acSur = acSurs.Item(Bay_List.Items(j))

                        If found = False Then
                            Try
                                ' Same elevation test as Bay_Select: an off-surface pick throws
                                ' and becomes -1. Only an elevation of at least zero on a surface
                                ' not described exactly as "f-" selects the bay.
                                Elev = acSur.FindElevationAtXY(pt1(0), pt1(1))

                            Catch ex As System.Exception
                                Elev = -1
                            End Try

                            If acSur.Description = "f-" Then

                            Else
                                If Elev >= 0 Then
                                    str = Bay_List.Items(j)
                                    found = True
                                End If

                            End If
                            Elev = "-99999999"
                        End If
                    Next

                    If found Then

                        ' ************* 10Nov2012 new code
                        If frm_Grade_Feature_Line.IsDisposed Then
                            frm_Grade_Feature_Line = New Grade_Feature_Line
                        End If
                        ' ************* 10Nov2012 new code


                        acSurs = objAecAsurDoc.Surfaces
                        FL_Name = str

                        ' ############# 10 Nov 2012 New Code
                        Dim k1 As Integer
                        Dim objSS As AcadSelectionSet = Nothing
                        ' The selection is scanned for the feature line named like the picked bay.
                        ' That line, not the surface, is what shapes the merged border.
                        objSS = frm_Grade_Feature_Line.SetSelection("*FEATURE*")

                        For k1 = 0 To objSS.Count - 1
                            objTmp2 = objSS.Item(k1)
                            Obj_Name = objTmp2.ObjectName
                            If Obj_Name = "AeccDbFeatureLine" Then
                                ft = CType(objTmp2, AeccLandFeatureLine)
                                If ft.Name = FL_Name Then
                                    first = ft
                                    et(0) = first
                                    ' et is a one-element array reused for each bay. Each matching
                                    ' feature line is added to the temporary surface as its own
                                    ' standard breakline.
                                    tempsurf.Breaklines.AddStandardBreakline(et, "A1", 1)
                                    ' vDelBays holds eleven names, indexes 0 to 10, and ml counts
                                    ' the matches recorded so far. Picking the same bay twice adds
                                    ' its breakline again and records its name twice.
                                    vDelBays(ml) = str
                                    ' Only the first matched bay sets combList, so the merged
                                    ' feature line is later named after it.
                                    If ml = 0 Then
                                        combList = str
                                    End If
                                    ml = ml + 1
                                End If
                            End If

                        Next

                    End If
                Next

            Catch ex As System.Runtime.InteropServices.COMException
                ' The pick was cancelled: no bay is combined and the temporary surface goes.
                tempsurf.Delete()
                ' A COMException from the pick loop, such as a cancelled GetPoint, deletes the
                ' temporary surface and leaves every bay unchanged.
                Exit Sub
            Finally
                If Not edUt1 Is Nothing Then
                    edUt1.Dispose()
                End If
            End Try

        End If

        ' ExtractBorder adds the border as a new entity, and the next line takes the last
        ' model-space item as that border. The order of these steps matters because any entity
        ' added in between would be taken instead.
        Try
            '#####################################################################################################################################
            tempsurf.ExtractBorder(AeccDisplayOrientation.aeccDisplayOrientationPlan)
            pl = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
            ' The border becomes a feature line in the site chosen earlier. The temporary surface
            ' is deleted only after this succeeds; a failure reports the message and leaves mydest
            ' Nothing.
            mydest = myflines.AddFromPolyline(pl.ObjectID, "Standard")

            tempsurf.Delete()
        Catch ex As System.Exception
            MsgBox("Creating New Feature Line " & ex.Message)

        End Try

        If frm_Delete_Bays.IsDisposed Then
            frm_Delete_Bays = New Delete_Bays

        End If

        ' The bays recorded during picking are deleted in pick order. The first call passes False
        ' to DeleteBay and every later call passes True.
        For j = 0 To ml - 1
            If j = 0 Then
                frm_Delete_Bays.DeleteBay(vDelBays(j), False)
            Else
                frm_Delete_Bays.DeleteBay(vDelBays(j), True)
            End If
        Next

        ' The new feature line takes the first bay's name and becomes oFeature. The grading form
        ' then reloads its surfaces and the bay, recalculates, and is shown.
        Try
            '##############################################################################################################################################

            mydest.Name = combList
            frm_Grade_Feature_Line.oFeature = mydest

            frm_Grade_Feature_Line.Load_Surfaces()
            frm_Grade_Feature_Line.Load_Bay(combList)
            frm_Grade_Feature_Line.Calc_Button()
            ShowModelessDialog(frm_Grade_Feature_Line)

        Catch ex As System.Exception
            MsgBox("Creating Bay " & ex.Message)

        End Try

    End Sub


    '##########################################
    Public Sub Bay_Selection_Pick()
        ' Performs the same point-pick lookup as Bay_Select and then opens the matched bay in the
        ' grading form, as the double-click handler does. If no bay matches, this form stays
        ' hidden and is not closed.
        Dim pickPoint As Object
        Dim vari As Boolean

        Dim acadApp As AcadApplication = _
            ThisDrawing.Application
        Dim objAcadAecApplication As Object
        objAcadAecApplication = acadApp.GetInterfaceObject( _
            "AeccXUiLand.AeccApplication.13.3")

        If objAcadAecApplication Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If
        Dim objAecAsurDoc As Object
        objAecAsurDoc = objAcadAecApplication.ActiveDocument
        Dim objAcadDb As Object
        objAcadDb = objAecAsurDoc.Database


        Dim acSurs As AeccSurfaces
        acSurs = objAecAsurDoc.Surfaces

        Dim acSur As AeccSurface
        acSur = acSurs.Item(1)

        Dim BayName As String
        Dim i As Integer
        Dim j As Double
        Dim found As Boolean


        found = False

        j = "-99999999"

        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        ' The interaction scope is limited to the pick and the surface tests. It is disposed
        ' before any form is created or shown.
        Dim edUt As Autodesk.AutoCAD.EditorInput.EditorUserInteraction = ed.StartUserInteraction(frm_Bay_Selection.Handle)
        Try
            'find from screen

            Me.Hide()
            Dim pt1 As Object

            ' Get the user to pick a point.
            pt1 = ThisDrawing.Utility.GetPoint(, "Pick Point Inside Bay: ")



            ' The first listed bay whose surface gives an elevation of at least zero at the pick
            ' becomes BayName. Surfaces described exactly as "f-" are passed over.
            For i = 0 To Bay_List.Items.Count - 1
                acSur = acSurs.Item(Bay_List.Items(i))
                If found = False Then
                    Try
                        j = acSur.FindElevationAtXY(pt1(0), pt1(1))

                    Catch ex As System.Exception
                        j = -1
                    End Try

                    If acSur.Description = "f-" Then

                    Else
                        If j >= 0 Then
                            BayName = Bay_List.Items(i)
                            found = True
                        End If
                    End If
                    j = "-99999999"
                End If
            Next
        Finally
            If Not edUt Is Nothing Then
                edUt.Dispose()
            End If
        End Try

        If found Then

            '#############################################################################################################################
            ' *************** 8 OCT 2012
            If frm_Grade_Feature_Line.IsDisposed Then

                frm_Grade_Feature_Line = New Grade_Feature_Line
            End If
            ' *************** 8 OCT 2012

            acSurs = objAecAsurDoc.Surfaces

            Dim Desc_Prefix As String
            Dim FL_Name2 As String
            FL_Name2 = BayName
            Dim objTmp3 As Object
            Dim Obj_Name As String
            Dim ft1 As AeccLandFeatureLine

            ' ############# 12 NOV 2012 REPLACED
            Dim k1 As Integer
            Dim objSS As AcadSelectionSet = Nothing
            ' Only an AeccDbFeatureLine whose name equals the picked bay replaces oFeature. With
            ' no match, oFeature keeps its earlier value.
            objSS = frm_Grade_Feature_Line.SetSelection("*FEATURE*")

            For k1 = 0 To objSS.Count - 1
                objTmp3 = objSS.Item(k1)
                Obj_Name = objTmp3.ObjectName
                If Obj_Name = "AeccDbFeatureLine" Then
                    ft1 = CType(objTmp3, AeccLandFeatureLine)

                    If ft1.Name = FL_Name2 Then
                        frm_Grade_Feature_Line.oFeature = ft1
                    End If
                End If
            Next

            ' Change_Bay is rebuilt with the same two-character, case-insensitive B-/F- filter as
            ' Init_Bay_Selection.
            frm_Grade_Feature_Line.Change_Bay.Items.Clear()

            For i = 0 To acSurs.Count - 1
                Desc_Prefix = Mid(acSurs.Item(i).Description, 1, 2)
                Desc_Prefix = UCase(Desc_Prefix)
                If Desc_Prefix = "B-" Or Desc_Prefix = "F-" Then
                    frm_Grade_Feature_Line.Change_Bay.Items.Add(acSurs.Item(i).Name)
                End If

            Next

            ' Load_Bay runs after oFeature and Change_Bay are set. Then the grading form is shown
            ' and this one closed.
            frm_Grade_Feature_Line.Load_Bay(BayName)

            ShowModelessDialog(frm_Grade_Feature_Line)

            Me.Close()

        End If
    End Sub


    Private Sub CommandButton10_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton10.Click

        Try

        Catch e As System.Exception
        End Try
        Call Bay_Selection_Pick()


    End Sub

    ''' <summary>
    ''' Hides this form, not closes it, and opens the final-surface form after recreating it if
    ''' disposed and calling its Init.
    ''' </summary>
    Private Sub CommandButton12_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton12.Click

        Me.Hide()
        If frm_Create_Final_Surface.IsDisposed() Then
            frm_Create_Final_Surface = New Create_Final_Surface
        End If
        frm_Create_Final_Surface.Init()
        ShowModelessDialog(frm_Create_Final_Surface)
    End Sub
    Private Sub CommandButton13_Click()

    End Sub
    ''' <summary>
    ''' Opens the delete-bays form after Init, recreating it if disposed. This form stays visible.
    ''' </summary>
    Private Sub CommandButton16_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton16.Click
        If frm_Delete_Bays.IsDisposed() Then
            frm_Delete_Bays = New Delete_Bays
        End If

        frm_Delete_Bays.Init()
        ShowModelessDialog(frm_Delete_Bays)

    End Sub
    Private Sub CommandButton4_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton4.Click
        Me.Close()

    End Sub


    ''' <summary>
    ''' Fills the Select_Object list with the display name of every feature line in the drawing. The
    ''' first one becomes the list's text, and the form is tagged with source "FL".
    ''' </summary>
    Private Sub CommandButton8_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton8.Click
        If frm_Select_Object.IsDisposed() Then
            frm_Select_Object = New Select_Object
        End If
        ' The list is cleared first so that repeated clicks do not stack duplicate entries.
        frm_Select_Object.Object_List.Items.Clear()


        Dim objTmp2 As Object
        Dim oApp As Object = ThisDrawing.Application
        Dim acadApp As AcadApplication = ThisDrawing.Application
        Dim objAcadAecApplication As Object
        objAcadAecApplication = acadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        If objAcadAecApplication Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            objTmp2 = False
            Exit Sub
        End If
        Dim objAecAsurDoc As Object
        objAecAsurDoc = objAcadAecApplication.ActiveDocument

        Dim objAcadDb As Object
        objAcadDb = objAecAsurDoc.Database

        Dim acSur As AeccSurface

        Dim Obj_Name As String
        Dim ft As AeccLandFeatureLine
        Dim cnt As Integer
        Dim cat As String

        cnt = 0

        Dim i As Integer
        Dim acadSSet As AcadSelectionSet = Nothing
        ' The selection comes from the shared grading form, which is not recreated here.
        acadSSet = frm_Grade_Feature_Line.SetSelection("*FEATURE*")
        For i = 0 To acadSSet.Count - 1

            ' The per-item Try means an item that fails to read or cast is skipped without
            ' stopping the listing.
            Try
                Obj_Name = acadSSet.Item(i).ObjectName
                If Obj_Name = "AeccDbFeatureLine" Then
                    cnt = cnt + 1
                    ft = acadSSet.Item(i)

                    frm_Select_Object.Object_List.Items.Add(ft.DisplayName)

                    ' cnt counts only feature lines, so the first feature line found, not the
                    ' first selected item, fills the list's text.
                    If cnt = 1 Then
                        frm_Select_Object.Object_List.Text = ft.DisplayName
                    End If

                End If

            Catch es As System.Exception
            End Try
        Next

        frm_Select_Object.aSource.Text = "FL"
        Me.Hide()
        ShowModelessDialog(frm_Select_Object)
    End Sub
    ''' <summary>
    ''' Picks a point, marks each qualifying surface under it as a bay by setting its description to
    ''' "b-", and opens the last such surface in the grading form in surface mode.
    ''' </summary>
    Private Sub CommandButton9_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CommandButton9.Click
        Dim acadApp As AcadApplication = ThisDrawing.Application

        Dim objAcadAecApplication As Object
        objAcadAecApplication = acadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        If objAcadAecApplication Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
        Else

            Dim objAecAsurDoc As Object
            objAecAsurDoc = objAcadAecApplication.ActiveDocument

            Dim objAcadDb As Object
            objAcadDb = objAecAsurDoc.Database

            Dim acSurs As AeccSurfaces
            acSurs = objAecAsurDoc.Surfaces

            Dim acSur As AeccSurface
            Dim FL_Name As String
            Dim pickPoint As Object
            Dim objItemName As Object

            Dim j As Double
            Dim found As Boolean
            Dim k As Integer

            acSur = acSurs.Item(1)


            found = False

            ' From here on, a failing statement is skipped and the next line runs. A
            ' FindElevationAtXY that fails therefore leaves j at its previous value.
            On Error Resume Next

            j = "-999999"

            Me.Hide()
            ' Get the user to pick a point.
            pickPoint = ThisDrawing.Utility.GetPoint(, "Pick Point Inside a Surface: ")
            Dim i As Integer

            ' Every surface in the drawing is tested, not only those in Bay_List.
            For i = 0 To (acSurs.Count - 1)
                acSur = acSurs.Item(i)

                j = acSur.FindElevationAtXY(pickPoint(0), pickPoint(1))

                ' A surface qualifies at an elevation of -9000 or above, unless its description is
                ' "VC - Site_Leveller" or exactly "n-", "N-", "f-" or "F-".
                If j >= -9000 And acSur.Description <> "VC - Site_Leveller" And acSur.Description <> "n-" And acSur.Description <> "N-" And acSur.Description <> "f-" And acSur.Description <> "F-" Then


                    found = True
                    FL_Name = CStr(i)
                    k = i
                    ' Every qualifying surface is relabelled "b-", and k keeps the last one. If
                    ' surfaces 2 and 5 qualify, both are relabelled and surface 5 is opened. The
                    ' new label also gets them listed by Init_Bay_Selection.
                    acSur.Description = "b-"
                End If
            Next

            If found Then
                acSur = Nothing
                acSur = acSurs.Item(k)

                If frm_Grade_Feature_Line.IsDisposed() Then
                    frm_Grade_Feature_Line = New Grade_Feature_Line
                End If
                ' The surface name fills the feature line, Temp3 and design-surface fields. The
                ' checkboxes switch the grading form from feature-line mode to surface mode.
                frm_Grade_Feature_Line.Feature_Line.Text = acSur.Name
                frm_Grade_Feature_Line.Temp3.Text = acSur.Name
                frm_Grade_Feature_Line.Design_Surface.Text = acSur.Name
                frm_Grade_Feature_Line.Surface.Checked = True
                frm_Grade_Feature_Line.FL.Checked = False
                frm_Grade_Feature_Line.Grade_Angle.Text = "Set"
                frm_Grade_Feature_Line.No_Update.Text = "1"

                frm_Grade_Feature_Line.Load_Surfaces()

                ' Open_Settings_File runs after Load_Surfaces and before the form is shown.
                Open_Settings_File()

                ShowModelessDialog(frm_Grade_Feature_Line)
            End If
            ' This form closes whether or not a surface qualified.
            Me.Close()
        End If

    End Sub

    Private Sub UserForm_Activate()
        Init_Bay_Selection()
    End Sub

    Private Sub UserForm_Click()

    End Sub


    ''' <summary>
    ''' Refills Bay_List with the name of every surface whose description starts with B- or F-,
    ''' ignoring case. Mid keeps at most two characters, so "F-Road" is listed and a blank
    ''' description is not.
    ''' </summary>
    Public Sub Init_Bay_Selection()
        Dim acadApp As AcadApplication = _
            ThisDrawing.Application
        Dim objAcadAecApplication As Object
        objAcadAecApplication = acadApp.GetInterfaceObject( _
            "AeccXUiLand.AeccApplication.13.3")

        If objAcadAecApplication Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If
        Dim objAecAsurDoc As Object
        objAecAsurDoc = objAcadAecApplication.ActiveDocument
        Dim objAcadDb As Object
        objAcadDb = objAecAsurDoc.Database

        Dim acSurs As AeccSurfaces
        acSurs = objAecAsurDoc.Surfaces

        Dim Desc_Prefix As String
        Dim i As Integer
        Dim FL_Category As Double

        ' Clearing first keeps the list in step with the drawing each time it is reinitialised.
        Bay_List.Items.Clear()

        For i = 0 To acSurs.Count - 1
            Desc_Prefix = Mid(acSurs.Item(i).Description, 1, 2)
            Desc_Prefix = UCase(Desc_Prefix)
            If Desc_Prefix = "B-" Or Desc_Prefix = "F-" Then
                Bay_List.Items.Add(acSurs.Item(i).Name)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Fills the list and then publishes this instance as frm_Bay_Selection. The pick methods pass
    ''' that reference's Handle to StartUserInteraction, so it must be the form on screen.
    ''' </summary>
    Private Sub Bay_Selection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Init_Bay_Selection()
        frm_Bay_Selection = Me
    End Sub

    Private Sub Bay_List_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Bay_List.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Starts the multi-bay merge in CombineBays.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Call CombineBays()

    End Sub

    ''' <summary>
    ''' Splits one bay in two along a picked closed 2D polyline. The bay's saved grade values must
    ''' exist first; they are copied to both parts. The part inside the polyline keeps the bay's
    ''' name, and the part outside gets the name with "a" added. Both parts are created as feature
    ''' lines in the chosen site and graded again with those values.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim acadApp As AcadApplication = _
            ThisDrawing.Application
        Dim objAcadAecApplication As Object
        objAcadAecApplication = acadApp.GetInterfaceObject( _
            "AeccXUiLand.AeccApplication.13.3")

        If objAcadAecApplication Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If
        Dim objAecAsurDoc As Object
        objAecAsurDoc = objAcadAecApplication.ActiveDocument
        Dim objAcadDb As Object
        objAcadDb = objAecAsurDoc.Database

        Dim acSurs As AeccSurfaces
        acSurs = objAecAsurDoc.Surfaces

        Dim acSur As AeccSurface
        acSur = acSurs.Item(1)

        Dim FL_Name As String
        Dim ft As AeccLandFeatureLine
        Dim cat As String

        Dim i As Integer
        Dim j As Double
        Dim FL_Category As Double
        Dim FL_Name1 As String
        Dim pickPoint As Object
        Dim objItemName As Object
        Dim fl As AeccLandFeatureLines
        Dim en As Boolean

        Dim Laymc As String

        Dim FL_No As Integer
        Dim vari As Boolean
        Dim Obj_Name As String
        Dim obj As Object
        Dim found As Boolean

        ' update grade for poly

        Dim obj2 As Object = Nothing
        Dim AcadOb As AcadObject
        Dim vSelObj As Object
        Dim vSelObjPrompt As String
        Dim lWeight As AcadLWPolyline
        Dim AcadOb2 As AcadObject

        Dim Ring As Acad3DPolyline

        Dim Ring2 As Acad3DPolyline

        Dim del(10) As String
        Dim delCount As Integer

        Dim ft2 As AeccLandFeatureLine

        Dim str As String
        Dim x As Integer

        Dim objArray() As AcadLWPolyline
        Dim bayArr(10) As String
        Dim hTarg As AcadEntity
        Dim ftList() As AeccLandFeatureLine

        Dim myflines As AeccLandFeatureLines

        Dim ml As Integer
        Dim antv As Integer
        Dim PtsArr() As Double
        Dim cnt As Integer

        Dim final As Integer = 0

        ' The same scale is used for both boundaries added to the bay surface.
        Dim Boundary_Scale As Double = 1

        Dim Bay_Boundary1 As AeccSurfaceBoundary
        Dim Bay_Boundary2 As AeccSurfaceBoundary
        Dim Bay_Boundary3 As AeccSurfaceBoundary

        Dim flineID As ObjectIdCollection

        Dim bd As AeccTinCreationData
        Dim et(0) As AcadEntity

        Dim first As AeccLandFeatureLine
        Dim f1 As AeccLandFeatureLine
        Dim newSecond As AeccLandFeatureLine

        Dim Acad3DOb As AcadObject
        Dim vClonedObjPrompt As String

        Dim vSelObj2 As Object
        Dim vSelObjPrompt2 As String

        Dim flineName As String


        Dim Xponent As Integer

        Dim Ring8 As AcadLWPolyline
        Dim Ring8I As Integer
        Dim vLWPID As Object

        Dim Bay_Boundary As AeccSurfaceBoundary
        Dim Bay_Boundary7 As AeccSurfaceBoundary
        Dim Bay_Boundary6 As AeccSurfaceBoundary

        Dim Visibility6 As AeccBoundaryVisibility

        Dim Ring5 As Acad3DPolyline

        Dim Ring7 As AcadLWPolyline

        Dim ga_x1 As Double
        Dim ga_y1 As Double
        Dim grade1 As Double

        found = False

        ' The string is converted to the Double sentinel -99999999, which fails the j >= 0 test.
        j = "-99999999"


        bd = New AeccTinCreationData
        acSurs = objAecAsurDoc.Surfaces

        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim edUt As Autodesk.AutoCAD.EditorInput.EditorUserInteraction = ed.StartUserInteraction(frm_Bay_Selection.Handle)
        Try    '#############################################################################################################################

            Me.Hide()
            If frm_PickSite.IsDisposed Then
                frm_PickSite = New PickSite
            End If


            frm_PickSite.Init()

            ' The site is chosen modally before the pick, so myflines refers to that site's
            ' feature lines.
            ShowModalDialog(frm_PickSite)

            Dim comm As String
            ' Get the Site Select

            myflines = objAecAsurDoc.Sites.Item(frm_PickSite.Site_List.Text).FeatureLines


            found = False

            ' Get the user to pick a point.
            pickPoint = ThisDrawing.Utility.GetPoint(, "Pick Point Inside Bay: ")

            ' The bay containing the pick is found as in Bay_Select: the first listed surface,
            ' other than those described exactly as "f-", with an elevation of at least zero.
            For i = 0 To Bay_List.Items.Count - 1
                acSur = acSurs.Item(Bay_List.Items(i))
                If found = False Then
                    Try
                        j = acSur.FindElevationAtXY(pickPoint(0), pickPoint(1))

                    Catch ex As System.Exception
                        j = -1
                    End Try

                    If acSur.Description = "f-" Then

                    Else
                        If j >= 0 Then
                            FL_Name = Bay_List.Items(i)
                            found = True
                        End If

                    End If
                    j = "-99999999"
                End If
            Next

            ' ################### This loop is used to find the Bay used to select the "Call Surface to be Split". #############################################################
            acSur = acSurs.Item(FL_Name)
            ' The bay's feature line and saved grade are loaded so that both halves can be graded
            ' later with the same grade angle and grade.
            If found Then
                Dim acadSSet As AcadSelectionSet = Nothing
                acadSSet = frm_Grade_Feature_Line.SetSelection("*FEATURE*")
                For i = 0 To acadSSet.Count - 1
                    obj = acadSSet.Item(i)
                    Obj_Name = obj.ObjectName

                    If Obj_Name = "AeccDbFeatureLine" Then
                        ft = CType(obj, AeccLandFeatureLine)

                        If ft.Name = FL_Name Then   '############################################################################################################################
                            frm_Grade_Feature_Line.oFeature = ft

                            If frm_Grade_Feature_Line.IsDisposed Then
                                frm_Grade_Feature_Line = New Grade_Feature_Line
                            End If

                            frm_Grade_Feature_Line.Load_Surfaces()
                            frm_Grade_Feature_Line.Load_Bay(ft.Name)

                            Call frm_Grade_Feature_Line.Load_Grade_Form(ft.Name)
                            ' Surface_Select is not looked at in the load routine
                            If frm_Grade_Feature_Line.GA_X.Text = "" Then
                                ' An empty GA_X means no grade angle is stored for the bay.
                                ' Clearing found stops the split before anything in the drawing
                                ' changes.
                                MsgBox("Set the Grade Angle for this bay and recompute before splitting.")
                                found = False
                            Else

                                ' The texts convert implicitly to Double. These three values are
                                ' written back into the grading form for each half of the split.
                                ga_x1 = frm_Grade_Feature_Line.GA_X.Text
                                ga_y1 = frm_Grade_Feature_Line.GA_Y.Text
                                grade1 = frm_Grade_Feature_Line.a_Grade.Text

                            End If
                        End If
                    End If

                Next

            End If

            '##################################################################################################################################

            If found Then
                ' Only an entity whose name is AcDbPolyline is taken as the split outline, Ring8.
                ThisDrawing.Utility.GetEntity(Acad3DOb, vSelObj, "Select an enclosed 2D Polyline for the split...")

                Acad3DOb.Update()

                If Acad3DOb.EntityName = "AcDbPolyline" Then
                    Ring8 = Acad3DOb
                End If

                ' Count is evaluated once, and index 0 is removed each time. With three
                ' boundaries, index 0 is removed three times, leaving none.
                Try
                    For i = 0 To acSur.Boundaries.Count - 1
                        acSur.Boundaries.Remove(0, AeccDeleteDefinitionFromType.aeccDeleteFromSurface)
                    Next
                Catch ex As System.Exception
                    MsgBox("1 " & ex.Message)
                End Try
                ' With the polyline as the only outer boundary, the surface covers just the part
                ' inside it.
                acSur.Boundaries.Add(Ring8, "Outer", AeccBoundaryType.aeccBoundaryOuter, True, Boundary_Scale)


                acSur.ExtractBorder(AeccDisplayOrientation.aeccDisplayOrientationPlan)
                ' The border just extracted is the newest model-space entity. It becomes Ring5,
                ' the outline of the inner part.
                Ring5 = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)

                Try
                    For i = 0 To acSur.Boundaries.Count - 1
                        acSur.Boundaries.Remove(0, AeccDeleteDefinitionFromType.aeccDeleteFromSurface)
                    Next
                Catch ex As System.Exception
                    MsgBox("2 " & ex.Message)
                End Try
                ' Rebuild runs after all boundaries are removed, so the full surface is restored
                ' before the hide boundary is applied.
                acSur.Rebuild()

                acSur.Rebuild()

                ' Offset adds a copy of the outline 0.01 away, taken next as Ring7. The small gap
                ' keeps the hidden area from sharing an edge with the inner part.
                Ring8.Offset(-0.01)

                Ring7 = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)
                ' Hiding the area inside the offset outline leaves only the part of the bay
                ' outside the polyline.
                acSur.Boundaries.Add(Ring7, "Hide", AeccBoundaryType.aeccBoundaryHide, True, Boundary_Scale)

                acSur.ExtractBorder(AeccDisplayOrientation.aeccDisplayOrientationPlan)
                ' The border extracted after the hide boundary becomes Ring2, the outline of the
                ' outer part.
                Ring2 = ThisDrawing.ModelSpace.Item(ThisDrawing.ModelSpace.Count - 1)

                If frm_Delete_Bays.IsDisposed Then
                    frm_Delete_Bays = New Delete_Bays

                End If

                ' The original bay is deleted before the new feature lines reuse its name.
                frm_Delete_Bays.DeleteBay(FL_Name, True)

                Try

                    ' The inner outline becomes a feature line in the chosen site and takes the
                    ' original bay's name.
                    ft2 = myflines.AddFromPolyline(Ring5.ObjectID, "Standard")

                    ft2.Name = FL_Name
                    frm_Grade_Feature_Line.oFeature = ft2

                    frm_Grade_Feature_Line.Load_Surfaces()
                    frm_Grade_Feature_Line.Load_Bay(ft2.Name)
                    frm_Grade_Feature_Line.GA_X.Text = ga_x1
                    frm_Grade_Feature_Line.GA_Y.Text = ga_y1
                    frm_Grade_Feature_Line.a_Grade.Text = grade1
                    frm_Grade_Feature_Line.Save_Grade_Form()
                    ' Grades the bay using the form's feature line, hinge-point index and count,
                    ' grade angle, grade, hinge Z and design surface. The grade values restored
                    ' just above are saved first.
                    frm_Grade_Feature_Line.Grade_Bay((frm_Grade_Feature_Line.Feature_Line.Text), (frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), CType(frm_Grade_Feature_Line.GA_X.Text, Double), CType(frm_Grade_Feature_Line.GA_Y.Text, Double), frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, CType(frm_Grade_Feature_Line.a_Grade.Text, Double), CType(frm_Grade_Feature_Line.Hinge_Point_Z.Text, Double), (frm_Grade_Feature_Line.Design_Surface.Text))

                    frm_Grade_Feature_Line.Save_Grade_Form
                    frm_Grade_Feature_Line.Calc_Button()

                    If frm_Grade_Feature_Line.IsDisposed Then
                        frm_Grade_Feature_Line = New Grade_Feature_Line
                    End If

                    ' The outer outline becomes a second feature line, named with "a" added to the
                    ' bay's name.
                    newSecond = myflines.AddFromPolyline(Ring2.ObjectID, "Standard")

                    newSecond.Name = FL_Name + "a"
                    Dim psTempName As String
                    Dim newPath As String
                    Dim projFolder As String
                    Try

                        ' The last four characters, the file extension, are dropped. "Site.dwg"
                        ' gives "Site", so the folder is "Site-SL" beside the drawing.
                        psTempName = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)


                        projFolder = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & psTempName & "-SL"
                        newPath = projFolder & System.IO.Path.DirectorySeparatorChar & newSecond.Name & ".dat"


                        ' Any existing data file for the new "a" bay is deleted so stale settings
                        ' are not loaded. A missing file raises an error that the empty catch
                        ' ignores.
                        Kill(newPath)
                    Catch ex As System.Exception

                    End Try
                    frm_Grade_Feature_Line.oFeature = newSecond
                    frm_Grade_Feature_Line.Load_Bay(newSecond.Name)

                    frm_Grade_Feature_Line.GA_X.Text = ga_x1
                    frm_Grade_Feature_Line.GA_Y.Text = ga_y1
                    frm_Grade_Feature_Line.a_Grade.Text = grade1
                    ' Design_Surface is set again after ACT_Grade_FL_Form so that the saved form
                    ' carries the new bay's name.
                    frm_Grade_Feature_Line.Design_Surface.Text = newSecond.Name
                    frm_Grade_Feature_Line.ACT_Grade_FL_Form()
                    frm_Grade_Feature_Line.Design_Surface.Text = newSecond.Name
                    frm_Grade_Feature_Line.Save_Grade_Form()

                    ' The bay and its saved form are reloaded before grading, so Grade_Bay reads
                    ' the values saved just above.
                    frm_Grade_Feature_Line.Load_Bay(newSecond.Name)
                    Call frm_Grade_Feature_Line.Load_Grade_Form(newSecond.Name)
                    frm_Grade_Feature_Line.Grade_Bay((frm_Grade_Feature_Line.Feature_Line.Text), (frm_Grade_Feature_Line.Hinge_Point_Ch.SelectedIndex), CType(frm_Grade_Feature_Line.GA_X.Text, Double), CType(frm_Grade_Feature_Line.GA_Y.Text, Double), frm_Grade_Feature_Line.Hinge_Point_Ch.Items.Count, CType(frm_Grade_Feature_Line.a_Grade.Text, Double), CType(frm_Grade_Feature_Line.Hinge_Point_Z.Text, Double), (frm_Grade_Feature_Line.Design_Surface.Text))


                    frm_Grade_Feature_Line.Save_Grade_Form

                    frm_Grade_Feature_Line.Calc_Button()

                Catch ex As System.Exception
                    MsgBox("Create Error " & ex.Message)

                End Try
            End If ' ############################################### ON/OFF 

        Finally
            ' Disposing the interaction scope returns control to the form on every path through
            ' the split, including errors.
            If Not edUt Is Nothing Then
                edUt.Dispose()
            End If
        End Try

    End Sub
End Class
