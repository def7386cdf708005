' Computes cut and fill volumes from the triangles of a named Civil 3D TIN volume surface, and
' searches for the level or grade change that minimises total earthworks. Array_To_aPoints reads
' the surface through COM into shared point and triangle arrays and saves the starting counts.
' Add_Increment and the grade variants then rebuild those arrays with adjusted Z values,
' fixTriangles splits every triangle that crosses a level, and Calculate_Volumes sums a prism per
' triangle. The Best_Fit routines repeat that sequence once per trial value, restoring the saved
' counts first, and keep the trial with the lowest total whose cut/fill ratio falls inside the
' given range.
Imports Autodesk.AutoCAD.Interop
Imports System.Data.OleDb
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.Base
Imports Autodesk.AECC.Interop.DocumentManagement
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices

Public Class VolumesByTriangles
    ''' <summary>
    ''' One vertex. Every triangle read from the surface gets three vertices of its own, so
    ''' neighbouring triangles do not share entries in New_Points.
    ''' </summary>
    Structure aPoint
        Dim X As Double
        Dim Y As Double
        Dim Z As Double
    End Structure
    ''' <summary>
    ''' A triangle given as three indices into New_Points, with P1, P2 and P3 kept in the corner
    ''' order read from the surface.
    ''' </summary>
    Structure aTriangle
        Dim P1 As Integer
        Dim P2 As Integer
        Dim P3 As Integer
        ''' <summary>
        ''' Set True by splitTriangles on both parts of a triangle it cuts, and reset to False
        ''' whenever an edge it checks does not cross the level.
        ''' </summary>
        Dim aEdited As Boolean
    End Structure

    ''' <summary>
    ''' Flat array from OutputTriangles, nine Doubles per triangle (X, Y, Z for each of three
    ''' corners). It is kept after Array_To_aPoints so that the Add_Increment routines can rebuild
    ''' the points from it on every trial.
    ''' </summary>
    Public aTriangles As Object
    ''' <summary>
    ''' Fixed at 500001 entries. The original points plus every point added by splitting must fit
    ''' within this bound, and the same bound applies to the triangle arrays.
    ''' </summary>
    Public aPoints(0 To 500000) As aPoint

    Public New_Points(0 To 500000) As aPoint
    Public New_Points2(0 To 500000) As aPoint

    Public Existing_Points(0 To 500000) As aPoint
    Public New_Points_Backup(0 To 500000) As aPoint

    Public Existing_Triangles(0 To 500000) As aTriangle
    Public Backup_Triangles(0 To 500000) As aTriangle
    Public New_Triangles(0 To 500000) As aTriangle
    Public New_Triangles2(0 To 500000) As aTriangle

    Dim Backup_Triangle_Count As Integer
    Dim Backup_Point_Count As Integer
    Public New_Points_Index As Double = 0
    Public New_Count As Integer
    ''' <summary>
    ''' Index of the last triangle, not a count, so loops run from 0 To Triangle_Count inclusive.
    ''' splitTriangles raises it as it appends triangles.
    ''' </summary>
    Public Triangle_Count As Integer
    Public Triangle_Count2 As Integer
    ''' <summary>
    ''' Index of the last point in New_Points. splitTriangles raises it for each point it adds on a
    ''' level.
    ''' </summary>
    Public Point_Count As Integer
    Public New_Point_Count As Integer
    Public New_Triangle_Count As Integer

    ''' <summary>
    ''' COM document of the active AutoCAD drawing. It is used both to reach the Civil 3D
    ''' application object and to draw into model space.
    ''' </summary>
    Private ReadOnly Property ThisDrawing As AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds New_Points and New_Triangles from aTriangles with every Z raised by
    ''' Level_Adjustment. It overwrites entries from index 0, which discards points and triangles
    ''' appended by an earlier split only once the caller has restored the counts. Array_To_aPoints
    ''' must have run first so that aTriangles is set.
    ''' </summary>
    Public Sub Add_Increment(Level_Adjustment As Double)
        Dim i As Integer
        Dim Increment As Integer = 0

        Increment = 0
        Dim Point_Counter As Integer = 1
        Dim Tri_Counter As Integer = 0

        ' Converts the last array index into the last triangle index. Two triangles give 18 values
        ' and an upper bound of 17, so (17 + 1) \ 9 - 1 = 1.
        Triangle_Count = UBound(aTriangles)
        Triangle_Count2 = ((Triangle_Count + 1) \ 9) - 1
        Triangle_Count = Triangle_Count2

        Backup_Triangle_Count = Triangle_Count2
        ' Each step of 3 reads one vertex. Point_Counter cycles through 1, 2 and 3 so that
        ' vertices 0, 1, 2 form triangle 0, vertices 3, 4, 5 form triangle 1, and so on.
        For i = 0 To UBound(aTriangles) Step 3
            New_Points(Increment).X = aTriangles(i)
            New_Points(Increment).Y = aTriangles(i + 1)
            New_Points(Increment).Z = aTriangles(i + 2) + Level_Adjustment

            If Point_Counter = 1 Then New_Triangles(Tri_Counter).P1 = Increment
            If Point_Counter = 2 Then New_Triangles(Tri_Counter).P2 = Increment
            If Point_Counter = 3 Then
                New_Triangles(Tri_Counter).P3 = Increment
                Tri_Counter = Tri_Counter + 1
                Point_Counter = 0
            End If

            Increment = Increment + 1
            Point_Counter = Point_Counter + 1
        Next


        ' Increment has gone one past the last vertex written, so the last valid point index is
        ' one less.
        Point_Count = Increment - 1
    End Sub
    ''' <summary>
    ''' Rebuilds the points as Add_Increment does, but changes each Z by a grade measured from a
    ''' reference line. The line parameters and the grade in percent are read from
    ''' frm_Grade_Feature_Line text boxes for every vertex, so callers must set a_Grade.Text before
    ''' calling.
    ''' </summary>
    Public Sub Add_Increment_With_Grade()

        Dim P2(1) As Object

        Dim xdistance As Double
        Dim The_Elevation As Double
        Dim y_intercept1 As Double
        Dim y_intercept2 As Double
        Dim The_Gradient As Double
        Dim Perp_Gradient As Double
        Dim y1 As Double
        Dim y2 As Double
        Dim B1 As Double
        Dim xintercept As Object
        Dim yintercept As Object
        Dim Dist_XY As Double

        Dim Gradient As Double
        Dim Gradient_Sign As Double
        Dim Height_Adjustment As Double


        Dim i As Integer
        Dim Increment As Integer = 0

        Increment = 0
        Dim Point_Counter As Integer = 1
        Dim Tri_Counter As Integer = 0

        Triangle_Count = UBound(aTriangles)
        Triangle_Count2 = ((Triangle_Count + 1) \ 9) - 1
        Triangle_Count = Triangle_Count2

        Backup_Triangle_Count = Triangle_Count2
        For i = 0 To UBound(aTriangles) Step 3
            New_Points(Increment).X = aTriangles(i)
            New_Points(Increment).Y = aTriangles(i + 1)


            Dim myPt6 As Double : Dim myPt7 As Double
            myPt6 = New_Points(Increment).X : myPt7 = New_Points(Increment).Y

            P2(0) = myPt6 : P2(1) = myPt7

            ' These text values are converted implicitly to Double and must hold numbers.
            ' The_Gradient and Perp_Gradient must differ, because their difference B1 is used as a
            ' divisor below.
            xdistance = frm_Grade_Feature_Line.f_Dist_Extension.Text
            y_intercept1 = frm_Grade_Feature_Line.f_y_intercept2.Text
            The_Gradient = frm_Grade_Feature_Line.f_The_Gradient.Text
            Perp_Gradient = frm_Grade_Feature_Line.f_Perp_Gradient.Text

            ' y1 is the Y intercept of a line with slope The_Gradient through the vertex.
            ' xintercept then solves The_Gradient*x + y1 = Perp_Gradient*x + y_intercept1, which
            ' is where that line meets the reference line.
            y1 = P2(1) - (The_Gradient * P2(0))


            y2 = y_intercept1 - y1
            B1 = -Perp_Gradient + The_Gradient

            xintercept = y2 / B1

            yintercept = (The_Gradient * xintercept) + y1

            ' Dist_XY is the plan distance from the vertex to that meeting point along the slope
            ' The_Gradient.
            Dist_XY = Math.Sqrt(((P2(0) - xintercept) * (P2(0) - xintercept)) + ((P2(1) - yintercept) * (P2(1) - yintercept)))

            Gradient = (frm_Grade_Feature_Line.a_Grade.Text / 100)
            Gradient_Sign = Gradient

            ' Both branches work out to Gradient*(Dist_XY - |xdistance|). For example, a grade of
            ' 2, Dist_XY 15 and xdistance 5 give 0.02*15 - 0.1 = 0.2, and a grade of -2 gives -0.3
            ' + 0.1 = -0.2. A vertex at distance |xdistance| from the reference line keeps its Z.
            If frm_Grade_Feature_Line.a_Grade.Text < 0 Then
                Height_Adjustment = (Dist_XY * Gradient_Sign) + Math.Abs(xdistance * Gradient_Sign)
            Else
                Height_Adjustment = (Dist_XY * Gradient_Sign) - Math.Abs(xdistance * Gradient_Sign)

            End If


            ' The grade change is added to the surface Z from aTriangles, not to any earlier
            ' adjusted value, so successive trials do not accumulate.
            The_Elevation = aTriangles(i + 2) + Height_Adjustment

            New_Points(Increment).Z = The_Elevation

            If Point_Counter = 1 Then New_Triangles(Tri_Counter).P1 = Increment
            If Point_Counter = 2 Then New_Triangles(Tri_Counter).P2 = Increment
            If Point_Counter = 3 Then
                New_Triangles(Tri_Counter).P3 = Increment
                Tri_Counter = Tri_Counter + 1
                Point_Counter = 0
            End If

            Increment = Increment + 1
            Point_Counter = Point_Counter + 1
        Next


        Point_Count = Increment - 1
    End Sub
    ''' <summary>
    ''' Same computation as Add_Increment_With_Grade, with the constant aIncrement added to every Z
    ''' on top of the grade adjustment.
    ''' </summary>
    Public Sub Add_Increment_With_Grade_Height(aIncrement As Double)

        Dim P2(1) As Object

        Dim xdistance As Double
        Dim The_Elevation As Double
        Dim y_intercept1 As Double
        Dim y_intercept2 As Double
        Dim The_Gradient As Double
        Dim Perp_Gradient As Double
        Dim y1 As Double
        Dim y2 As Double
        Dim B1 As Double
        Dim xintercept As Object
        Dim yintercept As Object
        Dim Dist_XY As Double

        Dim Gradient As Double
        Dim Gradient_Sign As Double
        Dim Height_Adjustment As Double


        Dim i As Integer
        Dim Increment As Integer = 0

        Increment = 0
        Dim Point_Counter As Integer = 1
        Dim Tri_Counter As Integer = 0

        Triangle_Count = UBound(aTriangles)
        Triangle_Count2 = ((Triangle_Count + 1) \ 9) - 1
        Triangle_Count = Triangle_Count2

        Backup_Triangle_Count = Triangle_Count2
        For i = 0 To UBound(aTriangles) Step 3
            New_Points(Increment).X = aTriangles(i)
            New_Points(Increment).Y = aTriangles(i + 1)


            Dim myPt6 As Double : Dim myPt7 As Double
            myPt6 = New_Points(Increment).X : myPt7 = New_Points(Increment).Y

            P2(0) = myPt6 : P2(1) = myPt7

            xdistance = frm_Grade_Feature_Line.f_Dist_Extension.Text
            y_intercept1 = frm_Grade_Feature_Line.f_y_intercept2.Text
            The_Gradient = frm_Grade_Feature_Line.f_The_Gradient.Text
            Perp_Gradient = frm_Grade_Feature_Line.f_Perp_Gradient.Text

            y1 = P2(1) - (The_Gradient * P2(0))


            y2 = y_intercept1 - y1
            B1 = -Perp_Gradient + The_Gradient

            xintercept = y2 / B1

            yintercept = (The_Gradient * xintercept) + y1

            Dist_XY = Math.Sqrt(((P2(0) - xintercept) * (P2(0) - xintercept)) + ((P2(1) - yintercept) * (P2(1) - yintercept)))

            Gradient = (frm_Grade_Feature_Line.a_Grade.Text / 100)
            Gradient_Sign = Gradient

            If frm_Grade_Feature_Line.a_Grade.Text < 0 Then
                Height_Adjustment = (Dist_XY * Gradient_Sign) + Math.Abs(xdistance * Gradient_Sign)
            Else
                Height_Adjustment = (Dist_XY * Gradient_Sign) - Math.Abs(xdistance * Gradient_Sign)

            End If


            ' For example, a surface Z of -0.4, a grade adjustment of 0.2 and an aIncrement of 0.5
            ' give 0.3.
            The_Elevation = aTriangles(i + 2) + Height_Adjustment + aIncrement


            New_Points(Increment).Z = The_Elevation

            If Point_Counter = 1 Then New_Triangles(Tri_Counter).P1 = Increment
            If Point_Counter = 2 Then New_Triangles(Tri_Counter).P2 = Increment
            If Point_Counter = 3 Then
                New_Triangles(Tri_Counter).P3 = Increment
                Tri_Counter = Tri_Counter + 1
                Point_Counter = 0
            End If

            Increment = Increment + 1
            Point_Counter = Point_Counter + 1
        Next


        Point_Count = Increment - 1
    End Sub
    ''----------------------------------------------------------------------------------------
    Public Sub Array_To_aPoints(aSurface_Name As String, aExsiting As Boolean)
        ' Loads the named volume surface through the Civil 3D COM application and fills New_Points
        ' and New_Triangles with its triangles unchanged. It also records Backup_Point_Count and
        ' Backup_Triangle_Count, which the Best_Fit loops restore before each trial. If the
        ' application object cannot be created, a message is shown and nothing is loaded.
        ' aExsiting is not read.
        Dim i As Integer
        Dim Increment As Integer = 0
        Dim Point_Counter As Integer = 1
        Dim Tri_Counter As Integer = 0

        Dim aDatabase As Object
        Dim aDocument As Object
        Dim aApplication As Object

        Dim aSurfaces As AeccSurfaces
        Dim aSurface As AeccTinVolumeSurface
        Dim DocumentName As String


        Dim AeccApplication As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
        aApplication = AeccApplication.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")
        ' Get a reference to the document object.

        If aApplication Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If

        aDocument = aApplication.ActiveDocument
        aDatabase = aDocument.Database

        aSurfaces = aDocument.Surfaces

        ' The surface is looked up by name and typed as a TIN volume surface, so its Z values are
        ' the ones the volume routines sign as cut or fill.
        aSurface = aSurfaces(aSurface_Name)

        aTriangles = aSurface.OutputTriangles


        ' The counters are cleared before loading so that splits and counts from an earlier run do
        ' not carry over.
        ReDim New_Points2(0 To 500000)
        ReDim New_Triangles(0 To 500000)
        New_Count = 0
        Triangle_Count = 0
        Triangle_Count2 = 0
        Point_Count = 0
        New_Point_Count = 0
        New_Triangle_Count = 0
        Triangle_Count = 0

        Increment = 0
        Point_Counter = 1
        Tri_Counter = 0

        Triangle_Count = UBound(aTriangles)
        Triangle_Count2 = ((Triangle_Count + 1) \ 9) - 1
        Triangle_Count = Triangle_Count2

        Backup_Triangle_Count = Triangle_Count2
        For i = 0 To UBound(aTriangles) Step 3
            New_Points(Increment).X = aTriangles(i)
            New_Points(Increment).Y = aTriangles(i + 1)
            New_Points(Increment).Z = aTriangles(i + 2)

            If Point_Counter = 1 Then New_Triangles(Tri_Counter).P1 = Increment
            If Point_Counter = 2 Then New_Triangles(Tri_Counter).P2 = Increment
            If Point_Counter = 3 Then
                New_Triangles(Tri_Counter).P3 = Increment
                Tri_Counter = Tri_Counter + 1
                Point_Counter = 0
            End If

            Increment = Increment + 1
            Point_Counter = Point_Counter + 1
        Next


        ' These saved counts are the baseline that the Best_Fit loops reset to before every trial.
        Point_Count = Increment - 1
        Backup_Point_Count = Point_Count

        Backup_Triangles = New_Triangles
        New_Points_Backup = New_Points

    End Sub
    ''' <summary>
    ''' Returns the cut and fill volumes that Civil 3D reports in the surface statistics, bypassing
    ''' the triangle arrays. Both ByRef values are overwritten, not added to.
    ''' </summary>
    Public Sub Extract_Volumes(aSurface_Name As String, ByRef aCut As Double, ByRef aFill As Double)

        Dim i As Integer

        Dim aDatabase As Object
        Dim aDocument As Object
        Dim aApplication As Object

        Dim aSurfaces As AeccSurfaces
        Dim aSurface As AeccTinVolumeSurface
        Dim DocumentName As String


        Dim AeccApplication As Autodesk.AutoCAD.Interop.AcadApplication = ThisDrawing.Application
        aApplication = AeccApplication.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        ' Get a reference to the document object.
        If aApplication Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If

        aDocument = aApplication.ActiveDocument

        aDatabase = aDocument.Database

        aSurfaces = aDocument.Surfaces

        aSurface = aSurfaces(aSurface_Name)

        aCut = aSurface.Statistics.CutVolume
        aFill = aSurface.Statistics.FillVolume

    End Sub

    Private Sub VolumesByTriangles_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Finds the plan X and Y where the edge p1 to p2 reaches Z = level, using Z as the independent
    ''' variable. For example, Z running from -1 to 3 with X from 10 to 18 gives X = 10 + (0 - -1) *
    ''' 8 / 4 = 12 at level 0. It is only called for edges that cross the level, so the two Z values
    ''' differ.
    ''' </summary>
    Public Sub interpolateHeightZT(ByRef p1 As Integer, ByRef p2 As Integer, ByRef level As Double, ByRef xv As Double, ByRef yv As Double)
        Dim x1 As Double
        Dim x2 As Double
        Dim y1 As Double
        Dim y2 As Double
        Dim z1 As Double
        Dim z2 As Double
        '/* p1 and p2 are the array subscripts */
        x1 = New_Points(p1).X
        y1 = New_Points(p1).Y
        z1 = New_Points(p1).Z
        x2 = New_Points(p2).X
        y2 = New_Points(p2).Y
        z2 = New_Points(p2).Z

        ' An edge with constant X or Y gives that coordinate directly, without interpolation.
        If (x1 = x2) Then xv = x1 Else PtsInterpolate(z1, x1, z2, x2, level, xv)
        If (y1 = y2) Then yv = y1 Else PtsInterpolate(z1, y1, z2, y2, level, yv)

    End Sub
    ''' <summary>
    ''' Splits every triangle crossing value so that each resulting triangle lies wholly on one side
    ''' of it. The volume routines need this, because they classify each triangle by its mean Z.
    ''' </summary>
    Public Sub fixTriangles(ByVal value As Double)
        ' VB evaluates the For limit once, so triangles appended during this loop are not visited
        ' by it. Only the triangle at the current Triangle_Count is rechecked after a split. A
        ' later call, for example with a second trigger, does cover everything added so far.
        For q = 0 To Triangle_Count
            Dim NewPoint As Boolean = splitTriangles(value, q)
            If NewPoint = True Then splitTriangles(value, Triangle_Count)
        Next
    End Sub
    ''' <summary>
    ''' Checks each of the three edges. Any edge that crosses value gets a new point at Z = value,
    ''' the triangle is cut in two there, and the second part is appended at Triangle_Count. It
    ''' returns True when it cut, as the appended part may still cross value.
    ''' </summary>
    Public Function splitTriangles(ByVal value As Object, ByVal triangleNumber As Object) As Boolean
        Dim p1 As Double
        Dim p2 As Double
        Dim xNew As Double
        Dim yNew As Double

        ' Pa, Pb and Pc are Doubles holding point indices. They are implicitly converted back to
        ' Integer when stored in a triangle.
        Dim Pa As Double = New_Triangles(triangleNumber).P1
        Dim Pb As Double = New_Triangles(triangleNumber).P2
        ' Pa, Pb and Pc are read again before each cut, so added triangles use the current corners.
        Dim Pc As Double = New_Triangles(triangleNumber).P3
        For n As Integer = 1 To 3
            Select Case n
                Case 1
                    p1 = New_Triangles(triangleNumber).P1
                    p2 = New_Triangles(triangleNumber).P2
                Case 2
                    p1 = New_Triangles(triangleNumber).P2
                    p2 = New_Triangles(triangleNumber).P3
                Case 3
                    p1 = New_Triangles(triangleNumber).P3
                    p2 = New_Triangles(triangleNumber).P1
            End Select
            ' An edge with an endpoint exactly at value does not cross it, so points made on the
            ' level are not cut again.
            If (New_Points(p1).Z <= value And New_Points(p2).Z <= value) Or
                        (New_Points(p1).Z >= value And New_Points(p2).Z >= value) Then
                ' The function returns False unless some edge was cut, since its result is only
                ' assigned on a cut.
                New_Triangles(triangleNumber).aEdited = False
            Else
                Pa = New_Triangles(triangleNumber).P1 : Pb = New_Triangles(triangleNumber).P2 : Pc = New_Triangles(triangleNumber).P3
                splitTriangles = True
                interpolateHeightZT(p1, p2, value, xNew, yNew)
                ' The new point is appended after the current last point, at exactly Z = value, so
                ' both parts of the split share it.
                Point_Count = Point_Count + 1
                New_Points(Point_Count).X = xNew
                New_Points(Point_Count).Y = yNew
                New_Points(Point_Count).Z = value
                Select Case n
                    Case 1
                        ' The new point is on edge Pa-Pb. This triangle becomes Pa, new, Pc and
                        ' the added one is new, Pb, Pc.
                        New_Triangles(triangleNumber).P2 = Point_Count
                        New_Triangles(triangleNumber).aEdited = True
                        Triangle_Count = Triangle_Count + 1
                        New_Triangles(Triangle_Count).P1 = Point_Count
                        New_Triangles(Triangle_Count).P2 = Pb
                        New_Triangles(Triangle_Count).P3 = Pc
                        New_Triangles(Triangle_Count).aEdited = True
                    ' The new point is on edge Pb-Pc. This triangle becomes Pa, Pb, new and the
                    ' added one is Pc, Pa, new. This keeps the original corner order, so the
                    ' signed area D used elsewhere keeps its sign.
                    Case 2
                        New_Triangles(triangleNumber).P3 = Point_Count
                        New_Triangles(triangleNumber).aEdited = True
                        Triangle_Count = Triangle_Count + 1
                        New_Triangles(Triangle_Count).P1 = Pc
                        New_Triangles(Triangle_Count).P2 = Pa
                        New_Triangles(Triangle_Count).P3 = Point_Count
                        New_Triangles(Triangle_Count).aEdited = True
                    ' The new point is on edge Pc-Pa. This triangle becomes Pa, Pb, new and the
                    ' added one is Pb, Pc, new. After an earlier cut this triangle may already be
                    ' Pa, new, Pc, so a triangle can be cut twice in one call.
                    Case 3
                        New_Triangles(triangleNumber).P3 = Point_Count
                        New_Triangles(triangleNumber).aEdited = True
                        Triangle_Count = Triangle_Count + 1
                        New_Triangles(Triangle_Count).P1 = Pb
                        New_Triangles(Triangle_Count).P2 = Pc
                        New_Triangles(Triangle_Count).P3 = Point_Count
                        New_Triangles(Triangle_Count).aEdited = True
                End Select
            End If
        Next

    End Function
    ''' <summary>
    ''' Sums, for triangles 0 to Triangle_Count, the plan area times the mean Z, which is the prism
    ''' volume down to Z = 0 for a planar triangle. The totals are added to the ByRef values, so
    ''' callers must zero them first. A mean of exactly 0 counts as fill.
    ''' </summary>
    Public Function Calculate_Volumes(ByRef Total_Cut As Double, ByRef Total_Fill As Double)

        Dim i As Integer
        Dim Mult As Double
        Dim A As Double
        Dim B As Double
        Dim C As Double
        Dim D As Double
        Dim Vol As Double

        Dim Pip As Boolean = False


        For i = 0 To Triangle_Count
            Mult = (New_Points(New_Triangles(i).P1).Z + New_Points(New_Triangles(i).P2).Z + New_Points(New_Triangles(i).P3).Z) / 3
            ' A, B and C are the shoelace terms, so D is the signed plan area. For example,
            ' corners (0,0), (10,0) and (0,10) give A = 0, B = 100, C = 0 and D = 50. With Z
            ' values 1, 2 and 3 the mean is 2 and the volume is 100 of fill.
            A = New_Points(New_Triangles(i).P1).X * (New_Points(New_Triangles(i).P2).Y - New_Points(New_Triangles(i).P3).Y)
            B = New_Points(New_Triangles(i).P2).X * (New_Points(New_Triangles(i).P3).Y - New_Points(New_Triangles(i).P1).Y)
            C = New_Points(New_Triangles(i).P3).X * (New_Points(New_Triangles(i).P1).Y - New_Points(New_Triangles(i).P2).Y)
            D = (A + B + C) / 2
            Vol = Math.Abs(D * Mult)


            If Mult = 0 Then Pip = True

            If Mult >= 0 Then
                Total_Fill = Total_Fill + Vol
            Else
                Total_Cut = Total_Cut + Vol
            End If

        Next

    End Function

    ''' <summary>
    ''' Reloads the surface, splits it at both trigger levels, then gives every triangle a fixed
    ''' depth instead of its own Z. Triangles with mean Z at or below aTrigger count as cut, and
    ''' those at or above bTrigger count as fill. The results go to Bays(1). A triangle whose mean
    ''' lies between the triggers is counted in neither.
    ''' </summary>
    Public Function Calculate_Volumes_Defined_Depth(aSurface_Name As String, aDepth As Double, bDepth As Double, aTrigger As Double, bTrigger As Double)

        Dim i As Integer
        Dim TotalFill As Double
        Dim Mult As Double
        Dim A As Double
        Dim B As Double
        Dim C As Double
        Dim D As Double
        Dim Vol As Double
        Dim Vol2 As Double
        Dim Mult2 As Double

        Dim Pip As Boolean = False

        Dim pPoly As AcadPolyline
        Dim pPoints(0 To 8) As Double

        Bays(1).Total_TC = 0
        Bays(1).Total_TTF = 0

        Bays(1).Total_TTC = 0
        Bays(1).Cut_Trigger_Area = 0
        Bays(1).Fill_Trigger_Area = 0
        Array_To_aPoints(aSurface_Name, False)


        ' The second split runs after the first, so it also checks triangles appended at aTrigger.
        fixTriangles(aTrigger)
        fixTriangles(bTrigger)

        For i = 0 To Triangle_Count
            Mult2 = (New_Points(New_Triangles(i).P1).Z + New_Points(New_Triangles(i).P2).Z + New_Points(New_Triangles(i).P3).Z) / 3
            A = New_Points(New_Triangles(i).P1).X * (New_Points(New_Triangles(i).P2).Y - New_Points(New_Triangles(i).P3).Y)
            B = New_Points(New_Triangles(i).P2).X * (New_Points(New_Triangles(i).P3).Y - New_Points(New_Triangles(i).P1).Y)
            C = New_Points(New_Triangles(i).P3).X * (New_Points(New_Triangles(i).P1).Y - New_Points(New_Triangles(i).P2).Y)
            D = (A + B + C) / 2
            ' Volume is area times the given depth. For example, D = 50 and aDepth = 0.3 give 15,
            ' whatever the triangle's own Z values.
            Vol = Math.Abs(D * aDepth)
            Vol2 = Math.Abs(D * bDepth)

            If Mult = 0 Then Pip = True


            If Mult2 <= aTrigger Then     ' Cut
                Bays(1).Total_TC = Bays(1).Total_TC + Vol
                Bays(1).Total_TTC = Bays(1).Total_TTC + Vol2
                ' D is added with its sign, so these areas depend on the corner order that the
                ' splits preserve.
                Bays(1).Cut_Trigger_Area = Bays(1).Cut_Trigger_Area + D
            End If

            If Mult2 >= bTrigger Then     ' Fill
                Bays(1).Total_TC = Bays(1).Total_TC + Vol
                Bays(1).Total_TTF = Bays(1).Total_TTF + Vol2
                Bays(1).Fill_Trigger_Area = Bays(1).Fill_Trigger_Area + D
            End If

        Next


    End Function
    ''' <summary>
    ''' Draws each current triangle as a closed 2D polyline in model space with Z set to 0. It shows
    ''' the split triangles when called after fixTriangles.
    ''' </summary>
    Public Sub Draw_Tri()
        Dim j As Integer
        Dim k As Integer = 0
        Dim pPoints(0 To 8) As Double


        Dim pPoly As AcadPolyline

        For j = 0 To Triangle_Count
            pPoints(0) = New_Points(New_Triangles(j).P1).X : pPoints(1) = New_Points(New_Triangles(j).P1).Y
            pPoints(2) = 0
            pPoints(3) = New_Points(New_Triangles(j).P2).X : pPoints(4) = New_Points(New_Triangles(j).P2).Y
            pPoints(5) = 0
            pPoints(6) = New_Points(New_Triangles(j).P3).X : pPoints(7) = New_Points(New_Triangles(j).P3).Y
            pPoints(8) = 0
            ' AddPolyline takes a flat array of X, Y, Z triples, which is why nine values are
            ' built per triangle.
            pPoly = ThisDrawing.ModelSpace.AddPolyline(pPoints)
            pPoly.Closed = True

        Next

    End Sub


    ''' <summary>
    ''' Linear interpolation: given the Px along the line through (P1X, P1Y) and (P2X, P2Y), it
    ''' writes the matching Y into Py. If the two X values are equal, it returns P1Y.
    ''' </summary>
    Public Sub PtsInterpolate(ByRef P1X As Double,
                              ByRef P1Y As Double,
                              ByRef P2X As Double,
                              ByRef P2Y As Double,
                              ByRef Px As Double,
                              ByRef Py As Double)

        Dim bx As Double
        Dim by As Double

        bx = P2X - P1X
        by = P2Y - P1Y

        If bx = 0 Then
            Py = P1Y
        Else
            Py = P1Y + ((Px - P1X) * by / bx)
        End If

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

    End Sub
    ''' <summary>
    ''' Tries aIterations + 1 level changes and returns in Best_Increment the one with the lowest
    ''' total cut plus fill whose ratio lies strictly between LCF_Ratio and HCF_Ratio. For example,
    ''' starting at 0 with a step of 0.1 and 10 iterations, it tries 0.1 through 1.1. If no trial is
    ''' in range, it returns the level with the lowest total of all.
    ''' </summary>
    Public Sub Best_Fit_Elevation(aSurface_Name As String, Starting_Increment As Double, aIterations As Double, aIncrement_Value As Double, LCF_Ratio As Double, HCF_Ratio As Double, aDatum As Double, ByRef Best_Increment As Double, ByRef Result_Found As Boolean)
        Dim i As Integer
        Dim j As Integer
        Dim Vol_Fill As Double
        Dim Vol_Cut As Double
        Dim Increment As Double
        Dim Datum As Double
        Dim Total As Double
        Dim Tot_Cut As Double
        Dim Tot_Fill As Double
        Dim Cut_Fill_Ratio As Double
        Dim LCF As Boolean
        Dim Lowest_Total As Double
        Dim Lowest_Any_Total As Double
        Dim Total_Cut As Double
        Dim Total_Fill As Double

        Lowest_Any_Total = 1000000
        Lowest_Total = 1000000
        Dim Price As Double
        Dim Higher_Processed As Boolean = False
        Dim SplitValue As Double
        Dim TempIncrement As Double
        Dim CF_Diff As Double
        Dim Best_CF_Ratio As Double
        Dim Best_CF_Fill As Double
        Dim Best_CF_Cut As Double
        Dim Current_CF_Diff As Double = 10
        Dim Lowest_Increment As Double
        Dim LCF_Fail_Fast As Double = 100
        Dim FileName As String
        Dim Write_Debug As Boolean = False

        Dim CFR As Double

        If aIterations = 11 Or aIterations = 21 Then Write_Debug = True

        Dim sw As System.IO.StreamWriter
        Dim ProgressCount As Double
        ' Trial results are only logged when the debug file already exists. The writer then
        ' replaces that file's contents.
        If System.IO.File.Exists("c:\bestfitcheck.txt") = True Then


            sw = New System.IO.StreamWriter("c:\bestfitcheck.txt")

        End If
        Try


        Best_CF_Ratio = 100

        Increment = Starting_Increment

        Result_Found = False

        ' The surface is loaded once, and every trial rebuilds the arrays from the stored
        ' aTriangles.
        Array_To_aPoints(aSurface_Name, False)

        j = 0

        For i = 0 To aIterations

            ProgressCount = ((i / aIterations) * 100)

            frm_Grade_Feature_Line.ProgressBar1.Value = ProgressCount

            Tot_Cut = 0
            Tot_Fill = 0
            ' Restoring the counts discards the points and triangles appended by the previous
            ' trial's splits before Add_Increment rewrites the originals.
            Triangle_Count = Backup_Triangle_Count
            Triangle_Count2 = Backup_Triangle_Count
            Point_Count = Backup_Point_Count

            Increment = Increment + aIncrement_Value
            ' Rounds the accumulated step to five decimals through a formatted string, which
            ' limits floating-point drift over many additions.
            Increment = FormatNumber(Increment, 5)

            Add_Increment(Increment)
            fixTriangles(aDatum)
            Calculate_Volumes(Tot_Cut, Tot_Fill)



            ' A negative import/export value is added to fill, divided by CF_Ratio. For example,
            ' -50 with a ratio of 1.25 adds 40. A positive value is added straight to cut. In this
            ' routine the total is taken after the adjustment.
            If frm_Grade_Feature_Line.Import_Export.Text < 0 Then
                Tot_Fill = Tot_Fill - (frm_Grade_Feature_Line.Import_Export.Text * 1 / Calc_Settings.CF_Ratio)
            Else
                Tot_Cut = Tot_Cut + frm_Grade_Feature_Line.Import_Export.Text
            End If

            Total = Tot_Cut + Tot_Fill
            ' Zero fill gives an infinite or undefined ratio, which fails the range test below.
            Cut_Fill_Ratio = (Tot_Cut / Tot_Fill)

            LCF = False

            If Cut_Fill_Ratio > LCF_Ratio And Cut_Fill_Ratio < HCF_Ratio Then LCF = True Else LCF = False


            CF_Diff = Math.Abs(Cut_Fill_Ratio - Calc_Settings.CF_Ratio)

            If System.IO.File.Exists("c:\bestfitcheck.txt") = True Then

                sw.WriteLine("Count: " & i)
                sw.WriteLine("Total Cut: " & Tot_Cut)
                sw.WriteLine("Total Fill: " & Tot_Fill)
                sw.WriteLine("CF_Ratio: " & Cut_Fill_Ratio)
                sw.WriteLine("")

            End If


            ' Tracks the lowest total regardless of ratio. This is used as the fallback answer
            ' when no trial meets the ratio range.
            If Total < Lowest_Any_Total Then
                Lowest_Increment = Increment
                Lowest_Any_Total = Total
            End If


            ' The first in-range improvement is accepted outright. Later ones must also bring the
            ' ratio closer to Calc_Settings.CF_Ratio than the current best.
            If Total < Lowest_Total And LCF = True Then
                If Result_Found = True Then
                    If CF_Diff < Current_CF_Diff Then
                        If sw IsNot Nothing Then sw.WriteLine(">>>>>>> Result Found <<<<<<<<")
                        Best_Increment = Increment
                        Lowest_Total = Total
                        Total_Cut = Tot_Cut
                        Total_Fill = Tot_Fill
                        Lowest_Increment = Increment
                        Lowest_Any_Total = Total
                        Best_CF_Ratio = Cut_Fill_Ratio
                        Current_CF_Diff = CF_Diff
                    End If
                End If


                If Result_Found = False Then
                    Best_Increment = Increment
                    Lowest_Total = Total
                    Total_Cut = Tot_Cut
                    Total_Fill = Tot_Fill
                    Lowest_Increment = Increment
                    Lowest_Any_Total = Total
                    Best_CF_Ratio = Cut_Fill_Ratio
                    Current_CF_Diff = CF_Diff
                    Result_Found = True
                End If
            End If

        Next


        If Result_Found = False Then
            Best_Increment = Lowest_Increment
        End If
        Finally
        ' The writer is closed here even when a trial throws.
        If System.IO.File.Exists("c:\bestfitcheck.txt") = True Then sw.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Searches grades instead of levels. Each trial writes the candidate grade into a_Grade.Text,
    ''' which Add_Increment_With_Grade reads. It does not load the surface, so Array_To_aPoints must
    ''' have run for aTriangles and the saved counts. a_Grade.Text is left at the last grade tried,
    ''' and the chosen grade comes back in Best_Increment.
    ''' </summary>
    Public Sub Best_Fit_Grade(aSurface_Name As String, Starting_Increment As Double, aIterations As Double, aIncrement_Value As Double, LCF_Ratio As Double, HCF_Ratio As Double, aDatum As Double, ByRef Best_Increment As Double)
        Dim i As Integer
        Dim j As Integer
        Dim Vol_Fill As Double
        Dim Vol_Cut As Double
        Dim Increment As Double
        Dim Datum As Double
        Dim Total As Double
        Dim Tot_Cut As Double
        Dim Tot_Fill As Double
        Dim Cut_Fill_Ratio As Double
        Dim LCF As Boolean
        Dim Lowest_Total As Double
        Dim Total_Cut As Double
        Dim Total_Fill As Double


        Lowest_Total = 1000000
        Dim Price As Double
        Dim Higher_Processed As Boolean = False
        Dim SplitValue As Double
        Dim TempIncrement As Double
        Dim Grade_Adjust As Double = 0

        frm_Grade_Feature_Line.a_Grade.Text = 0
        Increment = Starting_Increment

        SplitValue = 0

        Dim Move_Up As Boolean

        If SplitValue > 0 Then
            Move_Up = True
        Else
            Move_Up = False
        End If

        For i = 0 To aIterations


            Dim ProcessCount As Double
            ProcessCount = ((i / aIterations) * 100)

            frm_Grade_Feature_Line.ProgressBar1.Value = ProcessCount
            Tot_Cut = 0
            Tot_Fill = 0
            Triangle_Count = Backup_Triangle_Count
            Triangle_Count2 = Backup_Triangle_Count
            Point_Count = Backup_Point_Count

            Increment = Increment + aIncrement_Value
            ' This must be set before Add_Increment_With_Grade, which reads the grade from this
            ' text box for every vertex.
            frm_Grade_Feature_Line.a_Grade.Text = (Grade_Adjust + Increment)

            Add_Increment_With_Grade()

            fixTriangles(aDatum)

            Calculate_Volumes(Tot_Cut, Tot_Fill)
            ' Here the total is taken before the import/export adjustment, while the ratio below
            ' uses the adjusted values.
            Total = Tot_Cut + Tot_Fill


            If frm_Grade_Feature_Line.Import_Export.Text < 0 Then
                Tot_Fill = Tot_Fill - (frm_Grade_Feature_Line.Import_Export.Text * 1 / Calc_Settings.CF_Ratio)
            Else
                Tot_Cut = Tot_Cut + frm_Grade_Feature_Line.Import_Export.Text
            End If
            Cut_Fill_Ratio = (Tot_Cut / Tot_Fill)

            If Cut_Fill_Ratio > LCF_Ratio And Cut_Fill_Ratio < HCF_Ratio Then LCF = True Else LCF = False


            If Total < Lowest_Total And LCF = True Then
                Best_Increment = Grade_Adjust + Increment
                Lowest_Total = Total
                Total_Cut = Tot_Cut
                Total_Fill = Tot_Fill

                If Higher_Processed = False Then
                    ' After the first in-range improvement, i is moved so that Next brings it to
                    ' aIterations. Exactly one more trial then runs before the loop ends.
                    i = aIterations - 1
                    Higher_Processed = True
                End If
            End If

            ' When cut is more than three times fill, the loop skips Processing_Speed trials and
            ' advances the grade by the same number of steps, keeping them in step. For example, a
            ' speed of 4 with a step of 0.5 moves the grade by an extra 2.0.
            If Cut_Fill_Ratio > 3 Then
                Increment = Increment + (Global_Settings.Processing_Speed * aIncrement_Value)
                i = i + (Global_Settings.Processing_Speed)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same search as Best_Fit_Grade, but with aAdded_Height added to every Z. There is no early
    ''' stop or skip-ahead, so all aIterations + 1 trials run.
    ''' </summary>
    Public Sub Best_Fit_HeightGrade(aSurface_Name As String, Starting_Increment As Double, aIterations As Double, aIncrement_Value As Double, LCF_Ratio As Double, HCF_Ratio As Double, aDatum As Double, ByRef Best_Increment As Double, aAdded_Height As Double)
        Dim i As Integer
        Dim j As Integer
        Dim Vol_Fill As Double
        Dim Vol_Cut As Double
        Dim Increment As Double
        Dim Datum As Double
        Dim New_Datum As Double
        Dim Total As Double
        Dim Tot_Cut As Double
        Dim Tot_Fill As Double
        Dim Cut_Fill_Ratio As Double
        Dim LCF As Boolean
        Dim Lowest_Total As Double
        Dim Total_Cut As Double
        Dim Total_Fill As Double


        Lowest_Total = 1000000
        Dim Price As Double
        Dim Higher_Processed As Boolean = False
        Dim SplitValue As Double
        Dim TempIncrement As Double
        Dim Grade_Adjust As Double = 0

        frm_Grade_Feature_Line.a_Grade.Text = 0
        Increment = Starting_Increment

        SplitValue = 0

        Dim Move_Up As Boolean

        If SplitValue > 0 Then
            Move_Up = True
        Else
            Move_Up = False
        End If

        For i = 0 To aIterations


            Dim ProcessCount As Double
            ProcessCount = ((i / aIterations) * 100)

            frm_Grade_Feature_Line.ProgressBar1.Value = ProcessCount
            Tot_Cut = 0
            Tot_Fill = 0
            Triangle_Count = Backup_Triangle_Count
            Triangle_Count2 = Backup_Triangle_Count
            Point_Count = Backup_Point_Count

            Increment = Increment + aIncrement_Value

            frm_Grade_Feature_Line.a_Grade.Text = (Grade_Adjust + Increment)

            Add_Increment_With_Grade_Height(aAdded_Height)

            fixTriangles(aDatum)

            Calculate_Volumes(Tot_Cut, Tot_Fill)
            Total = Tot_Cut + Tot_Fill

            If frm_Grade_Feature_Line.Import_Export.Text < 0 Then
                Tot_Fill = Tot_Fill - (frm_Grade_Feature_Line.Import_Export.Text * 1 / Calc_Settings.CF_Ratio)
            Else
                Tot_Cut = Tot_Cut + frm_Grade_Feature_Line.Import_Export.Text
            End If

            Cut_Fill_Ratio = (Tot_Cut / Tot_Fill)

            If Cut_Fill_Ratio > LCF_Ratio And Cut_Fill_Ratio < HCF_Ratio Then LCF = True Else LCF = False


            ' Unlike Best_Fit_Elevation, an in-range trial is kept only when its total, taken
            ' before the import/export adjustment, is strictly below the best so far.
            If Total < Lowest_Total And LCF = True Then
                Best_Increment = Grade_Adjust + Increment
                Lowest_Total = Total
                Total_Cut = Tot_Cut
                Total_Fill = Tot_Fill
            End If

        Next
    End Sub
    ''' <summary>
    ''' Computes the surface's cut and fill from the triangles split at Z = 0 and stores them in
    ''' Bays(1), scaled by the CFC and CFF factors.
    ''' </summary>
    Public Sub Calculate_Volumes1(aSurface_Name As String)
        Bays(1).Total_Cut = 0
        Bays(1).Total_Fill = 0

        Array_To_aPoints(aSurface_Name, False)

        ' Splitting at 0 makes each triangle's mean Z carry one sign, so Calculate_Volumes
        ' separates cut from fill exactly.
        fixTriangles(0)
        Dim Total_Cut As Double
        Dim Total_Fill As Double


        Calculate_Volumes(Total_Cut, Total_Fill)


        ' The factors are applied once when storing. For example, a cut of 200 with a CFC of 1.1
        ' is stored as 220.
        Bays(1).Total_Cut = (Total_Cut * Calc_Settings.CFC)
        Bays(1).Total_Fill = (Total_Fill * Calc_Settings.CFF)

        Extract_Volumes(aSurface_Name, Total_Cut, Total_Fill)


        Total_Cut = (Total_Cut * Calc_Settings.CFC)
        Total_Fill = (Total_Fill * Calc_Settings.CFF)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub
End Class
