' Computes cut and fill figures for the grid points of a bay and builds the Civil 3D surfaces the
' levelling work relies on. Calculate_Point takes one sample point and gets its natural elevation
' from a named surface or from the caller. It derives a subgrade elevation from the thresholds in
' Calc_Settings, writes the volumes into the shared Calculated_Point, and adds to the running cut
' and fill moment totals. The Build_ functions each remove any surface with the target name and
' add a fresh one; Build_Volume_Surface compares the natural and design surfaces named on
' frm_Grade_Feature_Line and returns the net volume. Volume_For_Balance replays the stored
' Temp_Bay_Points with the design raised by an offset and sums trial balance totals into shared
' fields.
Imports System.Math
Imports Microsoft.VisualBasic
Imports Forms_Definition
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AECC.Interop.Land
Imports System.Collections.Generic

Imports acadApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' No value is returned; the results are left in Calculated_Point and in the shared Cut_/Fill_
    ''' sums and Test_Add, so a caller reads them after each call before the next call overwrites or
    ''' adds to them.
    ''' </summary>
    Public Function Calculate_Point(ByRef pPoint As POINT, ByRef Design_Surface As String, ByRef Natural_Surface As String,
                                    ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef aDesign_Elevation As Double,
                             ByRef findz As Boolean, ByRef aNatural_Elevation As Double, ByRef aSubgrade_Elevation As Double)


        Dim myDesign As AeccSurface
        Dim myNatural As AeccSurface
        Dim oSurfaces As AeccSurfaces

        ' Both surface names are looked up on every call, even when findz is False and the natural
        ' surface is never sampled.
        oSurfaces = g_oDocument.Surfaces
        myDesign = oSurfaces.Item(Design_Surface)
        myNatural = oSurfaces.Item(Natural_Surface)

        ' These fields are zeroed per call, so a branch skipped below does not leave the
        ' previous point's value in them.
        Calculated_Point.Design_Elevation = 0
        Calculated_Point.Total_CUT_Volume = 0
        Calculated_Point.Total_FILL_Volume = 0
        Calculated_Point.Straight_Cut_Volume = 0
        Calculated_Point.Topsoil_inCUT_Volume = 0
        Calculated_Point.Topsoil_inFILL_Volume = 0
        Calculated_Point.Natural_Elevation = 0
        Calculated_Point.Standard_Cut_Volume = 0
        Calculated_Point.Standard_Fill_Volume = 0
        Calculated_Point.Subgrade_Elevation = 0
        Calculated_Point.Topsoil_Cut_Volume = 0
        Calculated_Point.Topsoil_Reinst_Volume = 0

        Dim bResult As Boolean
        Dim theNatural_Elevation As Double
        Dim Elevation_Difference As Double
        Dim Response As Boolean
        Dim Process As Boolean
        Dim No_ED As Boolean
        Dim No_DD As Boolean
        Dim aSurface_Code As String
        Dim This_Shot As Single
        Dim aElevation_Flag As Boolean

        Calculated_Point.Design_Elevation = aDesign_Elevation
        bResult = True

        ' Holds a copy of the sample's X and Y, used only to weight the centroid sums further
        ' down.
        Dim LilPoint As New POINT
        LilPoint.X = pPoint.X
        LilPoint.Y = pPoint.Y

        ' bResult is set True just above, so the block below always runs.
        Process = bResult
        If Process Then
            Calculated_Point.Design_Elevation = aDesign_Elevation
            If findz Then
                ' When findz is set, the natural elevation is sampled from the natural surface at
                ' this X,Y; otherwise the caller's value is taken as given.
                Calculated_Point.Natural_Elevation = myNatural.FindElevationAtXY(pPoint.X, pPoint.Y)
            Else
                Calculated_Point.Natural_Elevation = aNatural_Elevation
            End If
            Elevation_Difference = Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)
            ' The flag marks the cut side; equal elevations fall on the fill side.
            If Calculated_Point.Design_Elevation < Calculated_Point.Natural_Elevation Then
                aElevation_Flag = True
            Else
                aElevation_Flag = False
            End If
            No_ED = False
            No_DD = False
            Dim aCut_Trigger, aFill_Trigger, aTop_Thickness, aSubgrade_Thickness As Double
            ' The thresholds and thicknesses are read fresh from Calc_Settings on every call, so a
            ' settings change takes effect on the next point.
            aCut_Trigger = Calc_Settings.CT
            aFill_Trigger = Calc_Settings.FT
            aTop_Thickness = Calc_Settings.DTD
            aSubgrade_Thickness = Calc_Settings.ETD
            If aElevation_Flag Then
                ' Cut side example: design 10.0, natural 10.5, CT 0.3 gives a difference of 0.5 >
                ' 0.3, so subgrade = 10.0 - DTD (0.15 gives 9.85) and No_ED is set; with natural
                ' 10.2 the difference of 0.2 keeps subgrade at natural.
                If Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > aCut_Trigger Then
                    Calculated_Point.Subgrade_Elevation = Calculated_Point.Design_Elevation - aTop_Thickness
                    No_ED = True
                Else
                    Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                    No_ED = False
                End If
            Else
                ' Fill side example: design 11.0, natural 10.0, FT 0.3 gives 1.0 > 0.3, so
                ' subgrade = natural - ETD (0.2 gives 9.8) and No_DD is set.
                If Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > aFill_Trigger Then
                    Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation - aSubgrade_Thickness
                    No_DD = True
                Else
                    Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                    No_DD = False
                End If
            End If
            ' A negative subgrade falls back to natural, e.g. natural 0.1 minus a thickness of 0.2
            ' gives -0.1, which becomes 0.1.
            If Calculated_Point.Subgrade_Elevation < 0 Then
                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation ' Set the sub Grade to be the Natural
            End If
            'Calculate the canculated Points Raw C/F Volumes
            If Calculated_Point.Design_Elevation < Calculated_Point.Natural_Elevation Then
                ' Volume is cell area times depth times a factor: spacing 2 x 2, depth 0.5, CFC
                ' 1.0 gives 2.0. The strict comparisons leave both raw volumes at zero when
                ' elevations are equal.
                Calculated_Point.Total_CUT_Volume = (Abs((X_Spacing * Y_Spacing) * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))) * Calc_Settings.CFC
            End If
            If Calculated_Point.Design_Elevation > Calculated_Point.Natural_Elevation Then
                Calculated_Point.Total_FILL_Volume = (Abs((X_Spacing * Y_Spacing) * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))) * Calc_Settings.CFF 'So far- this is Open Jawed
            End If
            'Calculate Standard C/F Volumes 
            If No_ED Then
                ' Elevation_Difference is compared with the text of ED, which Visual Basic
                ' converts to a number at run time, so non-numeric text raises a conversion error
                ' here. Depth runs from natural minus ETD down to subgrade: natural 10.5, ETD 0.2,
                ' subgrade 9.85 gives 0.45.
                If Elevation_Difference > ED.Text Then
                    theNatural_Elevation = Calculated_Point.Natural_Elevation - aSubgrade_Thickness
                    Calculated_Point.Standard_Cut_Volume = (Abs((X_Spacing * Y_Spacing) * Abs(theNatural_Elevation - Calculated_Point.Subgrade_Elevation))) * Calc_Settings.CFC 'So far- this is Open Jawed
                End If
            End If
            If No_DD = True Then
                If Elevation_Difference > DD.Text Then
                    ' Depth runs from design minus DTD down to subgrade: design 11.0, DTD 0.15,
                    ' subgrade 9.8 gives 1.05, again compared against the numeric value of DD's
                    ' text first.
                    theNatural_Elevation = Calculated_Point.Design_Elevation - aTop_Thickness
                    Calculated_Point.Standard_Fill_Volume = (Abs((X_Spacing * Y_Spacing) * Abs(theNatural_Elevation - Calculated_Point.Subgrade_Elevation))) * Calc_Settings.CFF 'So far- this is Open Jawed
                End If
            End If

            'End Open Jawed

            If Calculated_Point.Natural_Elevation >= Calculated_Point.Subgrade_Elevation Then
                ' Each subgrade branch above gives natural itself or a level below it when the
                ' thicknesses are non-negative, so this volume is taken in those cases.
                Calculated_Point.Natural_Cut_Volume = (Abs((X_Spacing * Y_Spacing) * Abs(Calculated_Point.Natural_Elevation - Calculated_Point.Subgrade_Elevation))) * Calc_Settings.CFC
            End If
            If Calculated_Point.Design_Elevation >= Calculated_Point.Natural_Elevation Then
                ' Taken only when design is at or above natural, yet scaled by the cut factor CFC.
                Calculated_Point.Straight_Cut_Volume = (Abs((X_Spacing * Y_Spacing) * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))) * Calc_Settings.CFC
            End If
            If aElevation_Flag = True Then
                ' Each point adds X and Y times its volume (design-to-subgrade depth times cell
                ' area), so Cut_X / Total_Cut is the volume-weighted mean X: points at X 0 and 10
                ' with volumes 1 and 3 give 30 / 4 = 7.5. Nothing here resets these sums.
                Cut_X = Cut_X + LilPoint.X * (Abs((X_Spacing * Y_Spacing) * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                Cut_Y = Cut_Y + LilPoint.Y * (Abs((X_Spacing * Y_Spacing) * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                Total_Cut = Total_Cut + (Abs((X_Spacing * Y_Spacing) * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
            Else
                Fill_X = Fill_X + LilPoint.X * (Abs((X_Spacing * Y_Spacing) * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                Fill_Y = Fill_Y + LilPoint.Y * (Abs((X_Spacing * Y_Spacing) * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
                Total_Fill = Total_Fill + (Abs((X_Spacing * Y_Spacing) * Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
            End If
            'Calculate Top Soil C/F Volumes And TS Reinst Volumes (Set TS Cut Volume & C/F Elevation Difference Cut Volume to be Zero)
            If No_ED Then
                ' Topsoil volumes are only set when the matching threshold was exceeded; they use
                ' DTD with the CFT or FFT factor.
                Calculated_Point.Topsoil_inCUT_Volume = (X_Spacing * Y_Spacing) * aTop_Thickness * Calc_Settings.CFT
            End If
            If No_DD Then
                Calculated_Point.Topsoil_inFILL_Volume = (X_Spacing * Y_Spacing) * aTop_Thickness * Calc_Settings.FFT
            End If
            ' At most one of the two triggers can be True, because No_ED and No_DD come from
            ' exclusive branches above.
            If No_ED Then
                Calculated_Point.Cut_Trigger = True
            Else
                Calculated_Point.Cut_Trigger = False
            End If
            If No_DD Then
                Calculated_Point.Fill_Trigger = True
            Else
                Calculated_Point.Fill_Trigger = False
            End If
            ' The remaining topsoil figures are only produced when the natural elevation was
            ' sampled from the surface.
            If findz Then
                If No_ED Then 'Open Jawed
                    ' Only one of this branch and the next can run, so Topsoil_Cut_Volume is set
                    ' at most once by them before Test_Add takes it.
                    Calculated_Point.Topsoil_Cut_Volume = (X_Spacing * Y_Spacing) * aSubgrade_Thickness * Calc_Settings.CFT
                    Test_Add = Test_Add + Calculated_Point.Topsoil_Cut_Volume
                End If
                If No_DD = True Then
                    Calculated_Point.Topsoil_Cut_Volume = (X_Spacing * Y_Spacing) * aSubgrade_Thickness * Calc_Settings.CFT
                    Test_Add = Test_Add + Calculated_Point.Topsoil_Cut_Volume
                End If
                If No_ED Or No_DD Then
                    ' Reinstatement applies whenever either threshold was exceeded, using DTD and
                    ' FFT.
                    Calculated_Point.Topsoil_Reinst_Volume = (X_Spacing * Y_Spacing) * aTop_Thickness * Calc_Settings.FFT
                End If
                If aElevation_Flag = True And No_ED = False Then
                    ' Below the cut threshold the whole depth counts as topsoil cut: depth 0.2,
                    ' area 4, CFT 1.0 gives 0.8, which is also added to Test_Add.
                    Calculated_Point.Topsoil_Cut_Volume = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Calc_Settings.CFT
                    Test_Add = Test_Add + Calculated_Point.Topsoil_Cut_Volume ' Open Jawed 24/12/13
                End If
                If aElevation_Flag = False And No_DD = False Then
                    ' Below the fill threshold the whole depth replaces the standard fill, which
                    ' stayed zero because No_DD was False.
                    Calculated_Point.Standard_Fill_Volume = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Calc_Settings.CFF
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' aName is ByRef and gets "_Subgrade" appended, so the caller's variable holds the new surface
    ''' name afterwards. Any surface of that name is removed, then an empty TIN is added with the
    ''' "Triangles - Existing" style and updated; no points are added here.
    ''' </summary>
    Public Function Build_Subgrade_Surface(ByRef aName As String)
        Dim Style_a As AeccSurfaceStyle
        Style_a = g_oDocument.SurfaceStyles.Item("Triangles - Existing")
        Dim TIN_surface As AeccTinSurface
        Dim surface_CreationData As AeccTinCreationData
        Dim aBase_Layer As String
        Dim aSurface As AeccSurface
        Dim s As AeccSurfaces
        surface_CreationData = New AeccTinCreationData

        s = g_oDocument.Surfaces
        Dim aTemp_Name As String
        aTemp_Name = aName
        aName = aName & "_Subgrade"

        ' From here any error, including Remove on a name that does not exist, is passed over
        ' silently.
        On Error Resume Next

        s.Remove(aName)
        aSurface = s.Item(aName)
        On Error Resume Next

        surface_CreationData.Description = "S-"
        surface_CreationData.Name = aName
        surface_CreationData.Style = Style_a.Name
        TIN_surface = g_oDocument.Surfaces.AddTinSurface(surface_CreationData)
        ' With errors suppressed, a failed AddTinSurface leaves TIN_surface as Nothing, and Err
        ' still carries the reason for the message.
        If TIN_surface Is Nothing Then
            MsgBox("Error trying to create surface: " & Err.Description)
            Exit Function
        End If
        On Error Resume Next
        Dim aPath As String
        aPath = ThisDrawing.Path & "\LForm"
        TIN_surface.Update()
    End Function
    ''' <summary>
    ''' Builds the surface named aName from a point file; unlike Build_Subgrade_Surface, it leaves
    ''' aName unchanged. All errors are passed over, so a missing file or style does not stop the
    ''' call.
    ''' </summary>
    Public Function Build_Lowest_Surface(ByRef aName As String)
        On Error Resume Next
        Dim Drawing_Name1 As String
        ' Drops the last four characters of the drawing name, so "Site.dwg" gives "Site" and the
        ' folder becomes the drawing path plus "\Site-SL".
        Drawing_Name1 = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Dim Directory_Structure_LSL As String
        Directory_Structure_LSL = ThisDrawing.Path & "\" & Drawing_Name1 & "-SL"
        Dim path As String
        Dim Style_a As AeccSurfaceStyle
        Style_a = g_oDocument.SurfaceStyles.Item("Standard")
        Dim TIN_surface_a As AeccTinSurface
        Dim surface_CreationData As AeccTinCreationData
        Dim aBase_Layer As String
        Dim aSurface As AeccSurface
        Dim s As AeccSurfaces
        surface_CreationData = New AeccTinCreationData

        s = g_oDocument.Surfaces
        Dim aTemp_Name As String
        aTemp_Name = aName

        On Error Resume Next
        s.Remove(aName)
        aSurface = s.Item(aName)
        surface_CreationData.Description = "Lowest Surface"
        surface_CreationData.Name = aName
        surface_CreationData.Style = Style_a.Name
        TIN_surface_a = g_oDocument.Surfaces.AddTinSurface(surface_CreationData)
        If TIN_surface_a Is Nothing Then
            MsgBox("Error trying to create surface: " & Err.Description)
            Exit Function
        End If
        ' Loads the .xyz file named by Lowest_Surface_Name in that folder, read as "PENZ (space
        ' delimited)"; the surface only gets points if that file exists.
        TIN_surface_a.PointFiles.Add(Directory_Structure_LSL & "\" & Low_Balance_Form.Lowest_Surface_Name.Text & ".xyz", "PENZ (space delimited)", False, False)
        TIN_surface_a.Update()
    End Function

    Public Sub Delete_Volume_Surface(ByVal aSurface_Name As String)
        ' When VCS is set, volume surfaces are kept and nothing is removed.
        If Global_Settings.VCS = True Then
            Exit Sub
        End If


        Dim myVolume_Surface As AeccTinVolumeSurface
        Dim S As AeccSurfaces
        S = g_oDocument.Surfaces
        myVolume_Surface = S.Item(aSurface_Name)
        Try
            ' A failed removal is caught and ignored.
            S.Remove(aSurface_Name)
        Catch ex As System.Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds "&lt;design&gt;_Volume" from the natural and design surfaces named on
    ''' frm_Grade_Feature_Line, shows its mean and max elevation on that form, sets its elevation
    ''' regions from Global_Settings and returns Abs(fill - cut) as an Object.
    ''' </summary>
    Public Function Build_Volume_Surface()
        Dim Style_a As AeccSurfaceStyle
        Style_a = g_oDocument.SurfaceStyles.Item(Global_Settings.Volume_Surface_Styles)
        Dim TIN_surface As AeccTinVolumeSurface
        Dim surface_CreationData As AeccTinVolumeCreationData
        surface_CreationData = New AeccTinVolumeCreationData
        Dim sXXX As AeccSurfaces
        Dim aName As String
        sXXX = g_oDocument.Surfaces
        aName = frm_Grade_Feature_Line.Design_Surface.Text & "_Volume"
        Try
            ' Remove and Item share one Try, so when no old surface exists the failed Remove skips
            ' Item and the code carries on.
            sXXX.Remove(aName)
            TIN_surface = sXXX.Item(aName)
        Catch e As System.Exception
        End Try

        Dim aNatural_Surface As AeccTinSurface
        Dim aDesign_Surface As AeccTinSurface
        Dim aSurface1 As AeccTinVolumeSurface
        aNatural_Surface = sXXX.Item(frm_Grade_Feature_Line.Natural_Surface.Text)
        aDesign_Surface = sXXX.Item(frm_Grade_Feature_Line.Design_Surface.Text)


        Dim Surface_Result As Object
        ' With natural as base and design as comparison, positive volume-surface elevations mark
        ' fill and negative ones mark cut.
        surface_CreationData.BaseSurface = aNatural_Surface
        surface_CreationData.ComparisonSurface = aDesign_Surface
        ' Both layers are set to the first layer in the drawing's layer table.
        surface_CreationData.BaseLayer = ThisDrawing.Layers.Item(0).Name
        surface_CreationData.Layer = ThisDrawing.Layers.Item(0).Name
        surface_CreationData.Description = "VC - Site_Leveller"
        surface_CreationData.Name = aName
        surface_CreationData.Style = Style_a.Name
        TIN_surface = g_oDocument.Surfaces.AddTinVolumeSurface(surface_CreationData)

        frm_Grade_Feature_Line.aMean.Text = TIN_surface.Statistics.MeanElevation
        frm_Grade_Feature_Line.aMax.Text = TIN_surface.Statistics.MaxElevation

        Dim bbb As String
        Try
            ' Asks for two elevation regions; each region property sits in its own Try, so a
            ' failure on one bound does not skip the rest.
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.CalculateElevationRegions(2, False)
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).MinimumElevation = Global_Settings.R1_Min
        Catch e As System.Exception
        End Try
        Try
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).MaximumElevation = Global_Settings.R1_Max
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).Color = "11"
        Catch e As System.Exception
        End Try
        Try
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).MinimumElevation = Global_Settings.R2_Min
        Catch e As System.Exception
        End Try
        Try
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).MaximumElevation = Global_Settings.R2_Max
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).Color = "71"
        Catch e As System.Exception
        End Try


        ' The same R1 and R2 bounds and colours are applied a second time, and region index 2 gets
        ' R2 bounds as well; an index past the regions that exist is caught.
        Try
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).MinimumElevation = Global_Settings.R1_Min
        Catch e As System.Exception
        End Try
        Try
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).MaximumElevation = Global_Settings.R1_Max
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).Color = "11"
        Catch e As System.Exception
        End Try
        Try
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).MinimumElevation = Global_Settings.R2_Min
        Catch e As System.Exception
        End Try
        Try
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).MaximumElevation = Global_Settings.R2_Max
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).Color = "71"
        Catch e As System.Exception
        End Try
        Try
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(2).MinimumElevation = Global_Settings.R2_Min
        Catch e As System.Exception
        End Try
        Try
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(2).MaximumElevation = Global_Settings.R2_Max
            TIN_surface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(2).Color = "71"
        Catch e As System.Exception
        End Try

        TIN_surface.Update()
        Try
            ' The surface is fetched again by name after Update to read its volumes: fill 1200 and
            ' cut 1000 give 200. If this fails, Nothing is returned.
            aSurface1 = sXXX.Item(aName)
            Surface_Result = Math.Abs(aSurface1.Statistics.FillVolume - aSurface1.Statistics.CutVolume)
        Catch e As System.Exception
        End Try
        Return (Surface_Result)
    End Function
    ''' <summary>
    ''' The loop count comes from Bays(1).Total_Points, so Temp_Bay_Points must already hold at
    ''' least that many entries. Totals land in the shared balance fields and nothing is returned,
    ''' so a caller can try several Added_Elevation values and compare the sums.
    ''' </summary>
    Public Function Volume_For_Balance(ByRef bay_surface As String, ByRef aName As String, ByRef aType As String, ByRef Added_Elevation As Double, ByRef Balance_Type As Int16)
        Dim Tagged_Points As Single
        Dim aSampling_Co_Ords As New POINT
        Dim Subgrade_Elevation As Double
        Dim aSurface_Code As String
        Dim aDesign_Elevation As POINT
        Dim This_Shot As Integer
        Dim bResult As Boolean
        Dim Offset_Elevation As Double
        Dim Elevation_Difference As Double
        Dim aElevation_Flag As Boolean
        Dim No_ED As Boolean
        Dim No_DD As Boolean
        Dim theNatural_Elevation As Double
        Dim aSubgrade_Thickness As Double
        Dim aSubgrade_Elevation As Double
        Dim Saved_Position As Integer
        ' All totals are cleared at the start, so each call reports a single trial offset.
        Total_SC_Balance = 0
        Total_SF_Balance = 0
        aTotal_CUT_Balance = 0
        aTotal_FILL_Balance = 0
        Total_TC_Balance = 0
        Total_RT_Balance = 0
        For This_Shot = 0 To Bays(1).Total_Points - 1
            Calculated_Point.Standard_Cut_Volume = 0
            Calculated_Point.Standard_Fill_Volume = 0
            Calculated_Point.Total_CUT_Volume = 0
            Calculated_Point.Total_FILL_Volume = 0
            ' Only the design is shifted, and natural and subgrade come from stored values without
            ' sampling a surface: stored design 10.0 with an Added_Elevation of 0.25 gives 10.25.
            Calculated_Point.Design_Elevation = Temp_Bay_Points(This_Shot).Design_Elevation + Added_Elevation
            Calculated_Point.Natural_Elevation = Temp_Bay_Points(This_Shot).Natural_Elevation
            Calculated_Point.Subgrade_Elevation = Temp_Bay_Points(This_Shot).Subgrade_Elevation
            aSampling_Co_Ords.X = Temp_Bay_Points(This_Shot).X
            aSampling_Co_Ords.Y = Temp_Bay_Points(This_Shot).Y
            Dim Work_X, Work_Y As Double
            Work_X = aSampling_Co_Ords.X
            Work_Y = aSampling_Co_Ords.Y
            'Calculate the Elevation_Difference

            Elevation_Difference = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)
            aElevation_Flag = False
            No_ED = False
            No_DD = False

            'Calculate the canculated Points Raw C/F Volumes
            If Calculated_Point.Design_Elevation <= Calculated_Point.Natural_Elevation Then
                ' The cell area here is GS squared and no Calc_Settings factors are applied.
                ' Equality counts as cut, but gives zero depth: GS 2 and depth 0.3 give 1.2.
                Calculated_Point.Total_CUT_Volume = (Math.Abs((Global_Settings.GS * Global_Settings.GS) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)))
            Else
                Calculated_Point.Total_CUT_Volume = 0
            End If
            If Calculated_Point.Design_Elevation > Calculated_Point.Natural_Elevation Then
                Calculated_Point.Total_FILL_Volume = (Math.Abs((Global_Settings.GS * Global_Settings.GS) * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)))
            Else
                Calculated_Point.Total_FILL_Volume = 0
            End If
            'Is elevation
            If Calculated_Point.Design_Elevation < Temp_Bay_Points(This_Shot).Natural_Elevation Then
                aElevation_Flag = True
                No_DD = False
            Else
                No_DD = True
                aElevation_Flag = False
            End If
            Elevation_Difference = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)
            If aElevation_Flag = True Then
                ' The offset here is the numeric value of ED itself: design 10.0, natural 10.5, ED
                ' 0.2 gives 0.5 > 0.2, theNatural 10.3, and with subgrade 9.85 a depth of 0.45
                ' times GS squared.
                If Elevation_Difference > ED.Text Then
                    theNatural_Elevation = Calculated_Point.Natural_Elevation - ED.Text
                    Calculated_Point.Standard_Cut_Volume = (Math.Abs((Global_Settings.GS * Global_Settings.GS) * Math.Abs(theNatural_Elevation - Calculated_Point.Subgrade_Elevation)))
                End If
            End If
            If No_DD = True Then
                If Elevation_Difference > DD.Text Then
                    ' The fill level is design minus the numeric value of DD, measured against the
                    ' stored subgrade.
                    theNatural_Elevation = Calculated_Point.Design_Elevation - DD.Text
                    Calculated_Point.Standard_Fill_Volume = (Math.Abs((Global_Settings.GS * Global_Settings.GS) * Math.Abs(theNatural_Elevation - Calculated_Point.Subgrade_Elevation)))
                End If
            End If
            ' Standard and raw volumes are summed across all points for this offset.
            Total_SC_Balance = Total_SC_Balance + Calculated_Point.Standard_Cut_Volume
            Total_SF_Balance = Total_SF_Balance + Calculated_Point.Standard_Fill_Volume
            aTotal_CUT_Balance = aTotal_CUT_Balance + Calculated_Point.Total_CUT_Volume
            aTotal_FILL_Balance = aTotal_FILL_Balance + Calculated_Point.Total_FILL_Volume
        Next

    End Function

End Class
