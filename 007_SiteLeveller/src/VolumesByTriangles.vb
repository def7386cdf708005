' Estimates cut and fill volumes over a civil surface's triangles and searches for the level or
' grade change that balances them. Array_To_aPoints loads the named TIN volume surface's triangles
' into the shared New_Points and New_Triangles arrays and records the counts that later loops
' reset to. Add_Increment and its grade variants rebuild those arrays with adjusted Z values,
' fixTriangles cuts triangles that cross a level into pieces, and Calculate_Volumes sums prism
' volumes over the result. The Best_Fit routines repeat the adjust, split and sum steps over a run
' of trial increments, reading settings from the grading form and writing progress and trial
' grades back to it. Array_To_aPoints has to run before the counts and arrays are used.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Publishing
Imports Autodesk.AutoCAD.Windows
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports System
Imports Autodesk.AECC.Interop.UiLand
Imports Autodesk.AECC.Interop.Land

Public Class VolumesByTriangles
    ''' <summary>
    ''' Late-bound result of the surface's OutputTriangles: a flat run of X, Y, Z values, three per
    ''' vertex and nine per triangle, filled by Array_To_aPoints and read again by every
    ''' Add_Increment variant.
    ''' </summary>
    Public aTriangles
    Public aPoints(500000) As aPoint
    ''' <summary>
    ''' Working vertex list shared by every stage: slots 0 to Backup_Point_Count hold the surface's
    ''' vertices as loaded or adjusted, and splitTriangles appends crossing points after them;
    ''' indices run 0 to 500000, so more vertices plus split points than that raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public New_Points(500000) As aPoint
    Public New_Points2(500000) As aPoint
    Public Existing_Points(500000) As aPoint
    Public New_Points_Backup(500000) As aPoint
    Public Existing_Triangles(500000) As aTriangle
    Public Backup_Triangles(500000) As aTriangle
    ''' <summary>
    ''' Working triangle list whose P1, P2 and P3 index New_Points; slots up to
    ''' Backup_Triangle_Count are the surface's own triangles, later slots up to Triangle_Count are
    ''' pieces appended by splitTriangles.
    ''' </summary>
    Public New_Triangles(500000) As aTriangle
    Public New_Triangles2(500000) As aTriangle
    ''' <summary>
    ''' Triangle and point counts taken right after loading; the Best_Fit loops restore
    ''' Triangle_Count, Triangle_Count2 and Point_Count from these so each iteration drops the
    ''' pieces and points the previous split appended.
    ''' </summary>
    Dim Backup_Triangle_Count As Integer
    Dim Backup_Point_Count As Integer
    Public New_Points_Index As Double = 0
    Public New_Count As Integer
    ''' <summary>
    ''' Index of the last triangle in use, which grows as splitTriangles appends pieces;
    ''' Triangle_Count2 keeps the last index of the unsplit surface and is the bound fixTriangles
    ''' walks.
    ''' </summary>
    Public Triangle_Count As Integer
    Public Triangle_Count2 As Integer
    ''' <summary>
    ''' Index of the last vertex in use, advanced by one for each crossing point splitTriangles
    ''' adds.
    ''' </summary>
    Public Point_Count As Integer
    Public New_Point_Count As Integer
    Public New_Triangle_Count As Integer


    ''' <summary>
    ''' Corner indices into New_Points; aEdited is set by splitTriangles to True when an edge split
    ''' the triangle and to False when an edge did not, so it reflects the last edge checked.
    ''' </summary>
    Public Structure aTriangle
        Dim P1 As Integer
        Dim P2 As Integer
        Dim P3 As Integer
        Dim aEdited As Boolean
    End Structure

    Public Structure aPoint
        Dim X As Double
        Dim Y As Double
        Dim Z As Double
    End Structure

    ''' <summary>
    ''' COM handle of the active drawing, used to reach the Civil application object and to add
    ''' polylines to model space.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As AcadDocument
        Get
            Return CType(Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument(), AcadDocument)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds New_Points and New_Triangles from aTriangles with every Z raised by
    ''' Level_Adjustment, shifting the whole surface by a constant (down for a negative value), and
    ''' resets Triangle_Count and Point_Count to the unsplit surface.
    ''' </summary>
    Public Sub Add_Increment(ByVal Level_Adjustment As Double)
        Dim Counter As Integer = 0
        Counter = 0
        Dim Vertice As Integer = 1
        Dim Tri_Count As Integer = 0
        Triangle_Count = UBound(aTriangles)
        ' Nine values per triangle: for 2 triangles UBound is 17, so (17 + 1) \ 9 - 1 gives 1, the
        ' index of the last triangle.
        Triangle_Count2 = ((Triangle_Count + 1) \ 9) - 1
        Triangle_Count = Triangle_Count2
        Backup_Triangle_Count = Triangle_Count2

        'Create a new array to customise for indivudual needs. This adds points. 
        For Trips = 0 To UBound(aTriangles)
            ' Z is always taken from aTriangles rather than from New_Points, so repeated calls
            ' apply each adjustment to the loaded surface instead of compounding.
            New_Points(Counter).X = aTriangles(Trips)
            New_Points(Counter).Y = aTriangles(Trips + 1)
            New_Points(Counter).Z = CDbl(aTriangles(Trips + 2)) + Level_Adjustment
            ' Vertice cycles 1, 2, 3 so every three consecutive vertices become one triangle; no
            ' point index is shared, each vertex being stored once per triangle that uses it.
            If Vertice = 1 Then New_Triangles(Tri_Count).P1 = Counter
            If Vertice = 2 Then New_Triangles(Tri_Count).P2 = Counter
            If Vertice = 3 Then
                New_Triangles(Tri_Count).P3 = Counter
                Tri_Count = Tri_Count + 1
                Vertice = 0
            End If
            Counter = Counter + 1
            Vertice = Vertice + 1
            ' Together with the step of 1 from Next, this moves Trips three places per pass, one
            ' vertex's X, Y and Z.
            Trips = Trips + 2
        Next Trips
        ' Counter has moved one past the last vertex written, so Point_Count is the last index;
        ' for 2 triangles it is 5.
        Point_Count = Counter - 1
    End Sub

    ''' <summary>
    ''' Rebuilds the working arrays like Add_Increment, but raises each vertex by an amount
    ''' proportional to its plan distance from a line defined on the grading form, giving a sloped
    ''' change whose grade in percent comes from the a_Grade field.
    ''' </summary>
    Public Sub Add_Increment_With_Grade()
        Dim Fraction_X
        Dim Fraction_Y
        Dim Counter As Integer = 0
        Counter = 0
        Dim Vertice As Integer = 1
        Dim Tri_Count As Integer = 0
        Triangle_Count = UBound(aTriangles)
        Triangle_Count2 = ((Triangle_Count + 1) \ 9) - 1
        Triangle_Count = Triangle_Count2
        Backup_Triangle_Count = Triangle_Count2

        Dim Text_X_Point 'The X Point on the AutoCAD Image 2745605.647
        Dim Text_Y_Point 'The Y Point on the AutoCAD Image 
        Dim Added_Distance As Double '9.7 / 100
        Dim Gradient As Double
        Dim Perpendicular_Gradient As Double
        Dim Array_Xpt_Ypt(1)
        Dim aY_Intercept As Double
        Dim Vertex_X As Double
        Dim Vertex_Y As Double
        '1 The length of the formula
        Dim Length_Of_Perpendicular As Double
        '2 The Y Intepercept of the Perpendicular Gradient Formula
        Dim The_Width_Formula As Double
        '3 The Gradient of the formula
        Dim Final_Formula As Double
        '4 Work out the length fformula at x=0 
        Dim Gradient_Of_Line As Double
        Dim aIncrement As Double
        Dim Level_Adjustment As Double

        'Create a new array to customise for indivudual needs. This adds points. 
        For Trips = 0 To UBound(aTriangles)
            New_Points(Counter).X = aTriangles(Trips)
            New_Points(Counter).Y = aTriangles(Trips + 1)
            Vertex_X = New_Points(Counter).X
            Vertex_Y = New_Points(Counter).Y
            Array_Xpt_Ypt(0) = Vertex_X
            Array_Xpt_Ypt(1) = Vertex_Y

            ' Form fields are read as text and converted implicitly to Double, so a blank or
            ' non-numeric entry throws InvalidCastException.
            Added_Distance = Forms_Definition.frm_Grade_Feature_Line.f_Dist_Extension.Text
            aY_Intercept = Forms_Definition.frm_Grade_Feature_Line.f_y_intercept2.Text
            Gradient_Of_Line = Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text
            Perpendicular_Gradient = Forms_Definition.frm_Grade_Feature_Line.f_Perp_Gradient.Text
            '1
            Final_Formula = Array_Xpt_Ypt(1) - (Gradient_Of_Line * Array_Xpt_Ypt(0))
            '2
            The_Width_Formula = aY_Intercept - Final_Formula
            '3 
            Fraction_X = The_Width_Formula / (-Perpendicular_Gradient + Gradient_Of_Line)
            '4
            Fraction_Y = (Gradient_Of_Line * Fraction_X) + Final_Formula
            ' Steps 1 to 4 solve Gradient_Of_Line x + Final_Formula = Perpendicular_Gradient x +
            ' aY_Intercept, finding where the line of slope Gradient_Of_Line through the vertex
            ' meets the line of slope Perpendicular_Gradient through aY_Intercept; equal slopes
            ' make the divisor zero and give an infinite or NaN result. This line takes the plan
            ' distance from the vertex to that meeting point.
            Length_Of_Perpendicular = Math.Sqrt(((Array_Xpt_Ypt(0) - Fraction_X) * (Array_Xpt_Ypt(0) - Fraction_X)) + ((Array_Xpt_Ypt(1) - Fraction_Y) * (Array_Xpt_Ypt(1) - Fraction_Y)))
            Dim A_Grade = Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text / 100
            Gradient = A_Grade

            ' Both branches come to Gradient times (distance minus the absolute extension): with
            ' a_Grade 2, distance 50 and extension 10, 0.02 * 50 - 0.2 = 0.8; with a_Grade -2 the
            ' same numbers give -1 + 0.2 = -0.8.
            If Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text < 0 Then
                aIncrement = (Length_Of_Perpendicular * Gradient) + Math.Abs(Added_Distance * Gradient)
            Else
                aIncrement = (Length_Of_Perpendicular * Gradient) - Math.Abs(Added_Distance * Gradient)
            End If

            Level_Adjustment = aTriangles(Trips + 2) + aIncrement
            New_Points(Counter).Z = Level_Adjustment
            If Vertice = 1 Then New_Triangles(Tri_Count).P1 = Counter
            If Vertice = 2 Then New_Triangles(Tri_Count).P2 = Counter
            If Vertice = 3 Then
                New_Triangles(Tri_Count).P3 = Counter
                Tri_Count = Tri_Count + 1
                Vertice = 0
            End If
            Counter = Counter + 1
            Vertice = Vertice + 1
            Trips = Trips + 2
        Next Trips
        Point_Count = Counter - 1
    End Sub

    ''' <summary>
    ''' Same sloped change as Add_Increment_With_Grade, with the constant aIncrement added on top of
    ''' every vertex's graded rise.
    ''' </summary>
    Public Sub Add_Increment_With_Grade_Height(ByVal aIncrement As Double)
        Dim Fraction_X
        Dim Fraction_Y
        Dim Counter As Integer = 0
        Counter = 0
        Dim Vertice As Integer = 1
        Dim Tri_Count As Integer = 0
        Triangle_Count = UBound(aTriangles)
        Triangle_Count2 = ((Triangle_Count + 1) \ 9) - 1
        Triangle_Count = Triangle_Count2
        Backup_Triangle_Count = Triangle_Count2

        Dim Text_X_Point 'The X Point on the AutoCAD Image 2745605.647
        Dim Text_Y_Point 'The Y Point on the AutoCAD Image 
        Dim Added_Distance As Double '9.7 / 100
        Dim Gradient As Double
        Dim Perpendicular_Gradient As Double
        Dim Array_Xpt_Ypt(1)
        Dim aY_Intercept As Double
        Dim Vertex_X As Double
        Dim Vertex_Y As Double
        '1 The length of the formula
        Dim Length_Of_Perpendicular As Double
        '2 The Y Intepercept of the Perpendicular Gradient Formula
        Dim The_Width_Formula As Double
        '3 The Gradient of the formula
        Dim Final_Formula As Double
        '4 Work out the length fformula at x=0 
        Dim Gradient_Of_Line As Double
        Dim Grade_Increment As Double
        Dim Level_Adjustment As Double

        'Create a new array to customise for indivudual needs. This adds points. 
        For Trips = 0 To UBound(aTriangles)
            New_Points(Counter).X = aTriangles(Trips)
            New_Points(Counter).Y = aTriangles(Trips + 1)
            Vertex_X = New_Points(Counter).X
            Vertex_Y = New_Points(Counter).Y
            Array_Xpt_Ypt(0) = Vertex_X
            Array_Xpt_Ypt(1) = Vertex_Y

            Added_Distance = Forms_Definition.frm_Grade_Feature_Line.f_Dist_Extension.Text
            aY_Intercept = Forms_Definition.frm_Grade_Feature_Line.f_y_intercept2.Text
            Gradient_Of_Line = Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text
            Perpendicular_Gradient = Forms_Definition.frm_Grade_Feature_Line.f_Perp_Gradient.Text
            '1
            Final_Formula = Array_Xpt_Ypt(1) - (Gradient_Of_Line * Array_Xpt_Ypt(0))
            '2
            The_Width_Formula = aY_Intercept - Final_Formula
            '3 
            Fraction_X = The_Width_Formula / (-Perpendicular_Gradient + Gradient_Of_Line)
            '4
            Fraction_Y = (Gradient_Of_Line * Fraction_X) + Final_Formula
            Length_Of_Perpendicular = Math.Sqrt(((Array_Xpt_Ypt(0) - Fraction_X) * (Array_Xpt_Ypt(0) - Fraction_X)) + ((Array_Xpt_Ypt(1) - Fraction_Y) * (Array_Xpt_Ypt(1) - Fraction_Y)))
            Dim A_Grade = Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text / 100
            Gradient = A_Grade

            If Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text < 0 Then
                Grade_Increment = (Length_Of_Perpendicular * Gradient) + Math.Abs(Added_Distance * Gradient)
            Else
                Grade_Increment = (Length_Of_Perpendicular * Gradient) - Math.Abs(Added_Distance * Gradient)
            End If

            ' Example: loaded Z 100, graded rise 0.8 and aIncrement 0.5 give 101.3.
            Level_Adjustment = (aTriangles(Trips + 2) + Grade_Increment) + aIncrement
            New_Points(Counter).Z = Level_Adjustment
            If Vertice = 1 Then New_Triangles(Tri_Count).P1 = Counter
            If Vertice = 2 Then New_Triangles(Tri_Count).P2 = Counter
            If Vertice = 3 Then
                New_Triangles(Tri_Count).P3 = Counter
                Tri_Count = Tri_Count + 1
                Vertice = 0
            End If
            Counter = Counter + 1
            Vertice = Vertice + 1
            Trips = Trips + 2
        Next Trips
        Point_Count = Counter - 1
    End Sub

    ''' <summary>
    ''' Loads the named TIN volume surface through the Civil COM application, copies its triangles
    ''' into New_Points and New_Triangles with Z unchanged, and records the counts the Best_Fit
    ''' loops restore on each iteration.
    ''' </summary>
    Public Sub Array_To_aPoints(ByVal aSurface_Name As String, ByVal aExsiting As Boolean)
        Dim aDoc
        Dim aApp
        Dim aDb
        Dim Tin_Volume_Surface As AeccTinVolumeSurface
        Dim aSurfaces As AeccSurfaces
        Dim aCut As Double
        Dim aFill As Double
        'Increase speed of accessing points in the 
        aApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        ' When the application object comes back as Nothing a message is shown and nothing is
        ' loaded, leaving aTriangles and the counts as they were.
        If aApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
        Else
            aDoc = aApp.ActiveDocument
            aDb = aDoc.Database
            aSurfaces = aDoc.Surfaces
            Tin_Volume_Surface = aSurfaces.Item(aSurface_Name)
            aTriangles = Tin_Volume_Surface.OutputTriangles
            ' Fresh triangle arrays are allocated before filling, so no pieces from earlier splits
            ' remain in New_Triangles.
            New_Points2 = New aPoint(500000) {}
            New_Triangles = New aTriangle(500000) {}
            New_Count = 0
            Triangle_Count = 0
            Triangle_Count2 = 0
            Point_Count = 0
            New_Point_Count = 0
            New_Triangle_Count = 0
            Triangle_Count = 0

            Dim Counter As Integer = 0
            Counter = 0
            Dim Vertice As Integer = 1
            Dim Tri_Count As Integer = 0
            Triangle_Count = UBound(aTriangles)
            Triangle_Count2 = ((Triangle_Count + 1) \ 9) - 1
            Triangle_Count = Triangle_Count2
            Backup_Triangle_Count = Triangle_Count2

            'Create a new array to customise for indivudual needs. This adds points. 
            For Trips = 0 To UBound(aTriangles)
                New_Points(Counter).X = aTriangles(Trips)
                New_Points(Counter).Y = aTriangles(Trips + 1)
                New_Points(Counter).Z = aTriangles(Trips + 2)
                If Vertice = 1 Then New_Triangles(Tri_Count).P1 = Counter
                If Vertice = 2 Then New_Triangles(Tri_Count).P2 = Counter
                If Vertice = 3 Then
                    New_Triangles(Tri_Count).P3 = Counter
                    Tri_Count = Tri_Count + 1
                    Vertice = 0
                End If
                Counter = Counter + 1
                Vertice = Vertice + 1
                Trips = Trips + 2
            Next Trips
            Point_Count = Counter - 1
            ' These backups are what the Best_Fit loops reset to, so they describe the unsplit
            ' surface.
            Backup_Point_Count = Point_Count
            Backup_Triangles = New_Triangles
            New_Points_Backup = New_Points
        End If
    End Sub

    ''' <summary>
    ''' Reads the cut and fill totals the surface itself reports through its Statistics into the
    ''' ByRef arguments; when the application object is Nothing they keep their incoming values.
    ''' </summary>
    Public Sub Extract_Volumes(ByVal aSurface_Name As String, ByRef aCut As Double, ByRef aFill As Double)
        Dim aDoc
        Dim aApp
        Dim aDb
        Dim Tin_Volume_Surface As AeccTinVolumeSurface
        Dim aSurfaces As AeccSurfaces

        'Increase speed of accessing points in the 
        aApp = ThisDrawing.Application.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")
        If aApp Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
        Else
            aDoc = aApp.ActiveDocument
            aDb = aDoc.Database
            aSurfaces = aDoc.Surfaces
            Tin_Volume_Surface = aSurfaces.Item(aSurface_Name)
            aCut = Tin_Volume_Surface.Statistics.CutVolume
            aFill = Tin_Volume_Surface.Statistics.FillVolume
        End If
    End Sub

    Private Sub VolumesByTriangles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Finds the plan position on edge p1-p2 where Z equals level, treating X and Y separately as
    ''' straight-line functions of Z; with z1 10, z2 14, x1 0, x2 8 and level 12, xv is 0 + (12 -
    ''' 10) * 8 / 4 = 4.
    ''' </summary>
    Public Sub interpolateHeightZT(ByRef p1 As Integer, ByRef p2 As Integer, ByRef level As Double, ByRef xv As Double, ByRef yv As Double)
        ' unity values
        Dim x1, y1, x2, y2, z1, z2 As Double
        x1 = New_Points(p1).X
        y1 = New_Points(p1).Y
        z1 = New_Points(p1).Z

        x2 = New_Points(p2).X
        y2 = New_Points(p2).Y
        z2 = New_Points(p2).Z
        'interpolate ignoring 
        If (x1 = x2) Then
            ' A coordinate that does not change along the edge is copied directly.
            xv = x1
        Else
            PtsInterpolate(z1, x1, z2, x2, level, xv)
        End If
        If (y1 = y2) Then
            yv = y1
        Else
            PtsInterpolate(z1, y1, z2, y2, level, yv)
        End If
    End Sub

    ''' <summary>
    ''' Splits each triangle of the unsplit surface along the contour at value; the For bound
    ''' Triangle_Count2 is read once at the start, so pieces appended during the pass are not
    ''' visited.
    ''' </summary>
    Public Sub fixTriangles(ByVal value As Double)
        For i = 0 To Triangle_Count2
            Dim splitted As Boolean = splitTriangles(value, i)
            ' A True result would run the split a second time on the same triangle.
            If splitted Then splitTriangles(value, i)
        Next
    End Sub

    ''' <summary>
    ''' Checks the triangle's edges in the order P1-P2, P2-P3, P3-P1; for each edge that reaches the
    ''' level it appends a point on the edge at that level, shrinks the triangle to one side of it
    ''' and appends the cut-off part as a new triangle at Triangle_Count.
    ''' </summary>
    Public Function splitTriangles(ByVal value, ByVal triangleNumber) As Boolean
        ' p1, p2 and p3 are the corners before any edit. The extra triangle built in each case
        ' uses the corners as they stand when that edge is split.
        Dim p1 As Double = New_Triangles(triangleNumber).P1
        Dim p2 As Double = New_Triangles(triangleNumber).P2
        Dim p3 As Double = New_Triangles(triangleNumber).P3
        Dim i As Integer
        Dim p01, p02 As Double
        For i = 1 To 3
            Select Case i
                Case 1
                    p01 = New_Triangles(triangleNumber).P1
                    p02 = New_Triangles(triangleNumber).P2
                Case 2
                    p01 = New_Triangles(triangleNumber).P2
                    p02 = New_Triangles(triangleNumber).P3
                Case 3
                    p01 = New_Triangles(triangleNumber).P3
                    p02 = New_Triangles(triangleNumber).P1
            End Select
            ' An edge with both ends strictly below or both strictly above cannot meet the level
            ' and is skipped; an end exactly on the level falls through to the split.
            If (New_Points(p01).Z < value And New_Points(p02).Z < value) Or (New_Points(p01).Z > value And New_Points(p02).Z > value) Then
                New_Triangles(triangleNumber).aEdited = False
                Continue For
            End If

            'adjust to prevent infinite loop
            If (New_Points(p01).Z = value) Then
                ' After this nudge the end counts as below the level in later edge checks; the
                ' same holds for the other end below, including a point this routine added on an
                ' earlier edge of the same triangle.
                New_Points(p01).Z = New_Points(p01).Z - 0.0001
            End If
            If (New_Points(p02).Z = value) Then
                New_Points(p02).Z = New_Points(p02).Z - 0.0001
            End If
            Dim xv, yv As Double
            interpolateHeightZT(p01, p02, value, xv, yv)
            ' The crossing point goes after the last used vertex and gets exactly the split level
            ' as its Z.
            Point_Count += 1
            New_Points(Point_Count).X = xv
            New_Points(Point_Count).Y = yv
            New_Points(Point_Count).Z = value
            ' correct the triangle
            Select Case i
                ' Edge P1-P2: the triangle becomes P1, new point, P3, and the appended piece is
                ' the new point with the original P2 and P3.
                Case 1
                    New_Triangles(triangleNumber).P2 = Point_Count
                    New_Triangles(triangleNumber).aEdited = True
                    Triangle_Count = Triangle_Count + 1
                    New_Triangles(Triangle_Count).P1 = Point_Count
                    New_Triangles(Triangle_Count).P2 = p2
                    New_Triangles(Triangle_Count).P3 = p3
                    New_Triangles(Triangle_Count).aEdited = True
                ' Edge P2-P3: the triangle becomes P1, P2, new point, and the appended piece is
                ' the edge's old P3 end (p02), the triangle's current P1 and the new point.
                Case 2
                    New_Triangles(triangleNumber).P3 = Point_Count
                    New_Triangles(triangleNumber).aEdited = True

                    Triangle_Count = Triangle_Count + 1
                    New_Triangles(Triangle_Count).P1 = p02
                    New_Triangles(Triangle_Count).P2 = New_Triangles(triangleNumber).P1
                    New_Triangles(Triangle_Count).P3 = Point_Count
                    New_Triangles(Triangle_Count).aEdited = True
                ' Edge P3-P1: the triangle's P3 becomes the new point, and the appended piece is
                ' its current P2, the edge's old P3 end (p01) and the new point.
                Case 3
                    New_Triangles(triangleNumber).P3 = Point_Count
                    New_Triangles(triangleNumber).aEdited = True
                    Triangle_Count = Triangle_Count + 1
                    New_Triangles(Triangle_Count).P1 = New_Triangles(triangleNumber).P2
                    New_Triangles(Triangle_Count).P2 = p01
                    New_Triangles(Triangle_Count).P3 = Point_Count
                    New_Triangles(Triangle_Count).aEdited = True
            End Select
        Next
        Return False
    End Function

    ''' <summary>
    ''' Adds each triangle's prism volume, plan area times mean corner Z measured from zero, to
    ''' Total_Fill when the mean is zero or above and to Total_Cut when below; the totals are added
    ''' to rather than reset, so callers pass zeroed variables.
    ''' </summary>
    Public Function Calculate_Volumes(ByRef Total_Cut As Double, ByRef Total_Fill As Double)
        Dim Nada
        Dim I_Count As Integer
        Dim Cut_Or_Fill As Boolean = False
        For I_Count = 0 To Triangle_Count
            Dim Mod_Sum As Double
            Dim Height_Of_Prism As Double = (New_Points(New_Triangles(I_Count).P1).Z + New_Points(New_Triangles(I_Count).P2).Z + New_Points(New_Triangles(I_Count).P3).Z) / 3
            Dim X1 As Double = New_Points(New_Triangles(I_Count).P1).X * (New_Points(New_Triangles(I_Count).P2).Y - New_Points(New_Triangles(I_Count).P3).Y)
            Dim X2 As Double = New_Points(New_Triangles(I_Count).P2).X * (New_Points(New_Triangles(I_Count).P3).Y - New_Points(New_Triangles(I_Count).P1).Y)
            Dim X3 As Double = New_Points(New_Triangles(I_Count).P3).X * (New_Points(New_Triangles(I_Count).P1).Y - New_Points(New_Triangles(I_Count).P2).Y)
            ' Shoelace formula, whose sign depends on corner order and is dropped by Math.Abs
            ' below: corners (0,0), (4,0), (0,3) give (0 + 12 + 0) / 2 = 6, and Z values 1, 2, 3
            ' give a mean of 2 and a volume of 12.
            Dim Area As Double = (X1 + X2 + X3) / 2
            Mod_Sum = Math.Abs(Area * Height_Of_Prism)
            If Height_Of_Prism = 0 Then Cut_Or_Fill = True
            If Height_Of_Prism >= 0 Then
                Total_Fill = Total_Fill + Mod_Sum
            Else
                Total_Cut = Total_Cut + Mod_Sum
            End If
        Next I_Count
        Return Nada
    End Function

    ''' <summary>
    ''' Loads the surface, splits it at both trigger levels, then for each triangle whose mean Z is
    ''' at or below aTrigger, or at or above bTrigger, adds plan area times aDepth to Total_TC, area
    ''' times bDepth to Total_TTC or Total_TTF, and the area itself to the matching trigger area in
    ''' Bays(1).
    ''' </summary>
    Public Function Calculate_Volumes_Defined_Depth(ByVal aSurface_Name As String, ByVal aDepth As Double, ByVal bDepth As Double, ByVal aTrigger As Double, ByVal bTrigger As Double)
        Dim Nada
        Dim I_Count As Integer
        Dim Cut_Or_Fill As Boolean = False

        Dim Cut_Volume
        Dim Fill_Volume
        Dim Aliengator
        Dim Polyline1 As Autodesk.AutoCAD.Interop.Common.AcadPolyline
        Dim View_Point(8) As Double
        Dim Mod_Sum As Double
        Dim Height_Of_Prism As Double
        Dim Area As Double
        Dim Cut_Mod_Sum As Double
        Dim Fill_Mod_Sum
        Dim X1 As Double
        Dim X2 As Double
        Dim X3 As Double
        Dim X_Start As Double
        Dim Y_Start As Double
        Dim Z As Double

        ' Bays(1) totals are zeroed here because the loop only adds to them.
        Bays(1).Total_TC = 0
        Bays(1).Total_TTF = 0
        Bays(1).Total_TTC = 0
        Bays(1).Cut_Trigger_Area = 0
        Bays(1).Fill_Trigger_Area = 0

        Array_To_aPoints(aSurface_Name, False)
        fixTriangles(aTrigger)
        fixTriangles(bTrigger)
        For I_Count = 0 To Triangle_Count
            Height_Of_Prism = (New_Points(New_Triangles(I_Count).P1).Z + New_Points(New_Triangles(I_Count).P2).Z + New_Points(New_Triangles(I_Count).P3).Z) / 3
            X1 = New_Points(New_Triangles(I_Count).P1).X * (New_Points(New_Triangles(I_Count).P2).Y - New_Points(New_Triangles(I_Count).P3).Y)
            X2 = New_Points(New_Triangles(I_Count).P2).X * (New_Points(New_Triangles(I_Count).P3).Y - New_Points(New_Triangles(I_Count).P1).Y)
            X3 = New_Points(New_Triangles(I_Count).P3).X * (New_Points(New_Triangles(I_Count).P1).Y - New_Points(New_Triangles(I_Count).P2).Y)
            Area = (X1 + X2 + X3) / 2
            ' Volumes use the fixed depths, not the mean Z, which only picks the group: area 10
            ' with aDepth 0.3 and bDepth 0.2 adds 3 and 2.
            Mod_Sum = Math.Abs(Area * aDepth)
            Cut_Mod_Sum = Math.Abs(Area * bDepth)
            If Z = 0 Then Cut_Or_Fill = True
            If Height_Of_Prism <= aTrigger Then
                Bays(1).Total_TC = Bays(1).Total_TC + Mod_Sum
                Bays(1).Total_TTC = Bays(1).Total_TTC + Cut_Mod_Sum
                Bays(1).Cut_Trigger_Area = Bays(1).Cut_Trigger_Area + Area
            End If
            ' Both tests pass when bTrigger is not above aTrigger and the mean lies between them,
            ' in which case the triangle lands in both groups and twice in Total_TC.
            If Height_Of_Prism >= bTrigger Then
                Bays(1).Total_TC = Bays(1).Total_TC + Mod_Sum
                Bays(1).Total_TTF = Bays(1).Total_TTF + Cut_Mod_Sum
                Bays(1).Fill_Trigger_Area = Bays(1).Fill_Trigger_Area + Area
            End If

        Next I_Count
        Return Nada
    End Function

    ''' <summary>
    ''' Draws each working triangle, split pieces included, as a closed polyline in model space with
    ''' all three corners flattened to Z 0.
    ''' </summary>
    Public Sub Draw_Tri()
        Dim Counter As Integer = 0
        Dim I_Count As Integer
        Dim Polyline1 As Autodesk.AutoCAD.Interop.Common.AcadPolyline
        ' Nine doubles, X, Y, Z for each corner, the layout AddPolyline takes.
        Dim View_Point(8) As Double
        For I_Count = 0 To Triangle_Count
            View_Point(0) = New_Points(New_Triangles(I_Count).P1).X
            View_Point(1) = New_Points(New_Triangles(I_Count).P1).Y
            View_Point(2) = 0
            View_Point(3) = New_Points(New_Triangles(I_Count).P2).X
            View_Point(4) = New_Points(New_Triangles(I_Count).P2).Y
            View_Point(5) = 0
            View_Point(6) = New_Points(New_Triangles(I_Count).P3).X
            View_Point(7) = New_Points(New_Triangles(I_Count).P3).Y
            View_Point(8) = 0
            Polyline1 = ThisDrawing.ModelSpace.AddPolyline(View_Point)
            Polyline1.Closed = True
        Next
    End Sub

    ''' <summary>
    ''' Returns in Py the value at Px on the straight line through (P1X, P1Y) and (P2X, P2Y), or P1Y
    ''' when both X values match; interpolateHeightZT passes Z values as the X arguments.
    ''' </summary>
    Public Sub PtsInterpolate(ByRef P1X As Double, ByRef P1Y As Double, ByRef P2X As Double, ByRef P2Y As Double, ByRef Px As Double, ByRef Py As Double)
        Dim delx As Double = P2X - P1X
        Dim dely As Double = P2Y - P1Y
        If delx = 0 Then
            Py = P1Y
        Else
            Py = P1Y + (Px - P1X) * dely / delx
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

    ''' <summary>
    ''' Tries a run of constant level shifts and keeps the one with the least total earthworks whose
    ''' cut to fill ratio lies strictly between LCF_Ratio and HCF_Ratio; after the first valid hit,
    ''' a later shift must also bring the ratio nearer Calc_Settings.CF_Ratio to replace it.
    ''' </summary>
    Public Sub Best_Fit_Elevation(ByVal aSurface_Name As String, ByVal Starting_Increment As Double, ByVal aIterations As Double, ByVal aIncrement_Value As Double, ByVal LCF_Ratio As Double, ByVal HCF_Ratio As Double, ByVal aDatum As Double, ByRef Best_Increment As Double, ByRef Result_Found As Boolean)
        Dim Crap 'Traye variable
        Dim Cut_Volume ' Error variable
        Dim Fill_Volume ' Error variable
        Dim Record_Vol As Double = 1000000
        Dim Recorded As Boolean = False
        Dim Record_Cut As Double
        Dim Record_Fill As Double
        Dim Running_Increment As Double
        Dim Valid As Boolean
        Dim Ratio_CF As Double
        Dim oCutVol As Double
        Dim oFillVol As Double
        Dim bFileExists As Boolean
        Dim aFile As System.IO.StreamWriter
        Dim LoopCounter As Integer
        Dim AprochingLoop As Integer
        Dim Pro_Bar_Count As Double
        Dim now_time, start_time
        Dim hour_diff As Double
        Dim min_diff As Double
        Dim sec_diff As Double
        Dim time_diff As Double
        Dim aResult_CF As Double
        Dim aResult_Vol As Double
        Dim aResult_Incr As Double
        Dim aCFRatio As Double
        Dim aDiff As Double
        Dim aBest_Diff As Double
        Dim aCFRatio_Mem As Double
        Dim aResulted_Incr As Double
        Dim aOccurences As Integer
        Dim aCompensate As Boolean = False
        Dim aIteration_Working As Double

        If aIterations = 11 Or aIterations = 21 Then
            aCompensate = True
        End If

        aResulted_Incr = 1000000
        aBest_Diff = 10
        aCFRatio_Mem = 100

        ' A check log is written only when c:\bestfitcheck.txt already exists, and the
        ' StreamWriter replaces its contents.
        bFileExists = System.IO.File.Exists("c:\bestfitcheck.txt")
        If bFileExists Then
            aFile = New System.IO.StreamWriter("c:\bestfitcheck.txt")
        End If
        Try
        aResult_CF = 100

        'Set the place for the start of the search
        Running_Increment = Starting_Increment

        'Start with no result
        Result_Found = False
        'Establish Triangles
        Array_To_aPoints(aSurface_Name, False)

        ' LoopCounter runs 0 to aIterations, so aIterations + 1 shifts are tried:
        ' Starting_Increment 0, step 0.1 and aIterations 3 try 0.1, 0.2, 0.3 and 0.4.
        For LoopCounter = 0 To aIterations
            Pro_Bar_Count = (LoopCounter / aIterations) * 100
            Forms_Definition.frm_Grade_Feature_Line.ProgressBar1.Value = Pro_Bar_Count
            '********************************************************************************
            '
            '********************************************************************************
            Record_Cut = 0
            Record_Fill = 0

            'Reset Triangle Fixing so there is no splitting from previous iteration
            Triangle_Count = Backup_Triangle_Count
            Triangle_Count2 = Backup_Triangle_Count
            Point_Count = Backup_Point_Count
            'Increment the elevation
            Running_Increment = Running_Increment + aIncrement_Value

            ' Rounding to five decimals goes through a formatted string and back to Double.
            Running_Increment = FormatNumber(Running_Increment, 5)

            ' Add_Increment rebuilds from the loaded triangles, so each shift applies to the
            ' original surface, and the split at aDatum has to follow it before volumes are
            ' summed.
            Add_Increment(Running_Increment)
            fixTriangles(aDatum)

            Calculate_Volumes(Record_Cut, Record_Fill)


            ' A negative Import_Export adds its size divided by CF_Ratio to fill, a zero or
            ' positive one adds to cut: -60 with CF_Ratio 1.2 grows fill by 50.
            If Forms_Definition.frm_Grade_Feature_Line.Import_Export.Text < 0 Then
                Record_Fill = Record_Fill - (Forms_Definition.frm_Grade_Feature_Line.Import_Export.Text * 1 / Calc_Settings.CF_Ratio)
            Else
                Record_Cut = Record_Cut + Forms_Definition.frm_Grade_Feature_Line.Import_Export.Text
            End If

            Dim Record_Sum As Double = Record_Cut + Record_Fill
            ' With no fill the ratio becomes infinite or NaN, and both fail the range test below.
            Ratio_CF = (Record_Cut / Record_Fill)
            '********************************************************************************

            Valid = False
            '********************************************************************************
            'Set the variables 
            '********************************************************************************
            If Ratio_CF > LCF_Ratio And Ratio_CF < HCF_Ratio Then
                Valid = True
            Else
                Valid = False
            End If

            ' Later valid results must improve both the volume and this distance from the target
            ' ratio.
            aDiff = Math.Abs(Ratio_CF - Calc_Settings.CF_Ratio)

            bFileExists = System.IO.File.Exists("c:\bestfitcheck.txt")
            If bFileExists Then
                aFile.WriteLine("Count: " & LoopCounter)
                aFile.WriteLine("Total Cut: " & Record_Cut)
                aFile.WriteLine("Total Fill: " & Record_Fill)
                aFile.WriteLine("CF_Ratio: " & Ratio_CF)
                aFile.WriteLine("")
            End If

            ' Tracks the least-volume shift regardless of ratio, used as the answer when no shift
            ' is valid.
            If Record_Sum < aResulted_Incr Then
                aResult_Incr = Running_Increment
                aResulted_Incr = Record_Sum
            End If

            ' Record_Vol starts at 1000000, so a shift whose total reaches that is never accepted.
            If Record_Sum < Record_Vol And Valid = True Then
                If Result_Found = True Then
                    If aDiff < aBest_Diff Then
                        If aFile IsNot Nothing Then aFile.WriteLine(">>>>>>> Result Found <<<<<<<<")
                        Best_Increment = Running_Increment
                        Record_Vol = Record_Sum
                        oCutVol = Record_Cut
                        oFillVol = Record_Fill
                        aResult_Incr = Running_Increment
                        aResulted_Incr = Record_Sum
                        aResult_CF = Ratio_CF
                        aBest_Diff = aDiff
                    End If
                End If
                If Result_Found = False Then
                    Best_Increment = Running_Increment
                    Record_Vol = Record_Sum
                    oCutVol = Record_Cut
                    oFillVol = Record_Fill
                    aResult_Incr = Running_Increment
                    aResulted_Incr = Record_Sum
                    aResult_CF = Ratio_CF
                    aBest_Diff = aDiff
                    Result_Found = True
                End If

            End If

        Next LoopCounter
        If Result_Found = False Then Best_Increment = aResult_Incr
        Finally
        bFileExists = System.IO.File.Exists("c:\bestfitcheck.txt")
        If bFileExists Then
            aFile.Close()
        End If
        End Try

    End Sub

    ''' <summary>
    ''' Searches grades rather than levels: each step writes the trial grade to the form's a_Grade
    ''' field, which Add_Increment_With_Grade reads back, and keeps the valid grade with the least
    ''' total volume. It does not load the surface itself, so Array_To_aPoints must have run first.
    ''' </summary>
    Public Sub Best_Fit_Grade(ByVal aSurface_Name As String, ByVal Starting_Increment As Double, ByVal aIterations As Double, ByVal aIncrement_Value As Double, ByVal LCF_Ratio As Double, ByVal HCF_Ratio As Double, ByVal aDatum As Double, ByRef Best_Increment As Double)
        Dim Crap 'Traye variable
        Dim Cut_Volume ' Error variable
        Dim Fill_Volume ' Error variable
        Dim Record_Vol As Double = 1000000
        Dim Recorded As Boolean = False
        Dim Record_Cut As Double
        Dim Record_Fill As Double
        Dim Running_Increment As Double
        Dim Valid As Boolean
        Dim Ratio_CF As Double
        Dim oCutVol As Double
        Dim oFillVol As Double
        Dim LoopCounter As Integer
        Dim Pro_Bar_Count As Double

        'Set the place for the start of the search
        Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text = 0
        ' a_Grade starts at 0 and Last_Best stays 0, so each trial grade equals Running_Increment.
        Dim Last_Best As Double = 0


        Running_Increment = Starting_Increment
        Dim Sum As Boolean
        If Record_Fill > Record_Cut Then
            Sum = True
        Else
            Sum = False
        End If

        'Establish Triangles

        For LoopCounter = 0 To aIterations
            Pro_Bar_Count = (LoopCounter / aIterations) * 100
            Forms_Definition.frm_Grade_Feature_Line.ProgressBar1.Value = Pro_Bar_Count
            '********************************************************************************
            '
            '********************************************************************************
            Record_Cut = 0
            Record_Fill = 0

            'Reset Triangle Fixing so there is no splitting from previous iteration
            Triangle_Count = Backup_Triangle_Count
            Triangle_Count2 = Backup_Triangle_Count
            Point_Count = Backup_Point_Count

            'Increment the elevation
            Running_Increment = Running_Increment + aIncrement_Value
            ' The form field is the channel to Add_Increment_With_Grade, which divides it by 100.
            Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text = Last_Best + Running_Increment

            Add_Increment_With_Grade()
            fixTriangles(aDatum)

            Calculate_Volumes(Record_Cut, Record_Fill)

            ' Record_Sum is taken before the Import_Export adjustment, which here only affects the
            ' ratio.
            Dim Record_Sum As Double = Record_Cut + Record_Fill
            If Forms_Definition.frm_Grade_Feature_Line.Import_Export.Text < 0 Then
                Record_Fill = Record_Fill - (Forms_Definition.frm_Grade_Feature_Line.Import_Export.Text * 1 / Calc_Settings.CF_Ratio)
            Else
                Record_Cut = Record_Cut + Forms_Definition.frm_Grade_Feature_Line.Import_Export.Text
            End If
            Ratio_CF = (Record_Cut / Record_Fill)
            '********************************************************************************

            Valid = False
            '********************************************************************************
            'Set the variables 
            '********************************************************************************
            If Ratio_CF > LCF_Ratio And Ratio_CF < HCF_Ratio Then
                Valid = True
            Else
                Valid = False
            End If

            If Record_Sum < Record_Vol And Valid = True Then

                Best_Increment = Last_Best + Running_Increment
                Record_Vol = Record_Sum
                oCutVol = Record_Cut
                oFillVol = Record_Fill
                ' After the first accepted grade LoopCounter is set to aIterations - 1, so Next
                ' allows only one more grade to be tried.
                If Recorded = False Then
                    LoopCounter = aIterations - 1
                    Recorded = True
                End If
            End If
            ' While cut exceeds three times fill, the search skips ahead Processing_Speed extra
            ' steps in both grade and counter.
            If Ratio_CF > 3 Then
                Running_Increment = Running_Increment + (Global_Settings.Processing_Speed * aIncrement_Value)
                LoopCounter = LoopCounter + Global_Settings.Processing_Speed
            End If

        Next LoopCounter
    End Sub

    ''' <summary>
    ''' Same grade search as Best_Fit_Grade with aAdded_Height added to every vertex, but it runs
    ''' all aIterations + 1 steps with no early stop or skip-ahead.
    ''' </summary>
    Public Sub Best_Fit_HeightGrade(ByVal aSurface_Name As String, ByVal Starting_Increment As Double, ByVal aIterations As Double, ByVal aIncrement_Value As Double, ByVal LCF_Ratio As Double, ByVal HCF_Ratio As Double, ByVal aDatum As Double, ByRef Best_Increment As Double, ByVal aAdded_Height As Double)
        Dim Crap 'Traye variable
        Dim Cut_Volume ' Error variable
        Dim Fill_Volume ' Error variable
        Dim Record_Vol As Double = 1000000
        Dim Recorded As Boolean = False
        Dim Record_Cut As Double
        Dim Record_Fill As Double
        Dim Running_Increment As Double
        Dim Valid As Boolean
        Dim Ratio_CF As Double
        Dim oCutVol As Double
        Dim oFillVol As Double
        Dim LoopCounter As Integer
        Dim Pro_Bar_Count As Double

        'Set the place for the start of the search
        Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text = 0
        Dim Last_Best As Double = 0

        Running_Increment = Starting_Increment
        Dim Sum As Boolean
        If Record_Fill > Record_Cut Then
            Sum = True
        Else
            Sum = False
        End If

        'Establish Triangles

        For LoopCounter = 0 To aIterations
            Pro_Bar_Count = (LoopCounter / aIterations) * 100
            Forms_Definition.frm_Grade_Feature_Line.ProgressBar1.Value = Pro_Bar_Count
            '********************************************************************************
            '
            '********************************************************************************
            Record_Cut = 0
            Record_Fill = 0

            'Reset Triangle Fixing so there is no splitting from previous iteration
            Triangle_Count = Backup_Triangle_Count
            Triangle_Count2 = Backup_Triangle_Count
            Point_Count = Backup_Point_Count
            'Increment the elevation
            Running_Increment = Running_Increment + aIncrement_Value
            Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text = Last_Best + Running_Increment
            Add_Increment_With_Grade_Height(aAdded_Height)
            fixTriangles(aDatum)

            Calculate_Volumes(Record_Cut, Record_Fill)

            ' As in Best_Fit_Grade, the sum is taken before the Import_Export adjustment.
            Dim Record_Sum As Double = Record_Cut + Record_Fill
            If Forms_Definition.frm_Grade_Feature_Line.Import_Export.Text < 0 Then
                Record_Fill = Record_Fill - (Forms_Definition.frm_Grade_Feature_Line.Import_Export.Text * 1 / Calc_Settings.CF_Ratio)
            Else
                Record_Cut = Record_Cut + Forms_Definition.frm_Grade_Feature_Line.Import_Export.Text
            End If
            Ratio_CF = (Record_Cut / Record_Fill)
            '********************************************************************************
            Valid = False
            '********************************************************************************
            'Set the variables 
            '********************************************************************************
            If Ratio_CF > LCF_Ratio And Ratio_CF < HCF_Ratio Then
                Valid = True
            Else
                Valid = False
            End If

            If Record_Sum < Record_Vol And Valid = True Then
                Best_Increment = Last_Best + Running_Increment
                Record_Vol = Record_Sum
                oCutVol = Record_Cut
                oFillVol = Record_Fill
            End If
        Next LoopCounter
    End Sub


    ''' <summary>
    ''' Fills Bays(1).Total_Cut and Total_Fill by the triangle method: loads the surface, splits at
    ''' zero, sums prisms and scales by the CFC and CFF factors.
    ''' </summary>
    Public Sub Calculate_Volumes1(ByVal aSurface_Name As String)
        'Brute copy of Calculate Volumes
        Bays(1).Total_Cut = 0
        Bays(1).Total_Fill = 0

        Array_To_aPoints(aSurface_Name, False)
        fixTriangles(0)
        Dim Nada
        Dim aCut As Double
        Dim aFill As Double

        Calculate_Volumes(aCut, aFill)

        Bays(1).Total_Cut = aCut * Calc_Settings.CFC
        Bays(1).Total_Fill = aFill * Calc_Settings.CFF

        ' The surface's own statistics are read after the Bays totals are set, into the local aCut
        ' and aFill.
        Extract_Volumes(aSurface_Name, aCut, aFill)

        aCut = aCut * Calc_Settings.CFC
        aFill = aFill * Calc_Settings.CFF
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub
End Class
