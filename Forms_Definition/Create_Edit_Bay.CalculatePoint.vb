' Computes earthwork cut, fill and topsoil volumes for grid points and builds Civil 3D TIN, lowest
' and volume surfaces for a bay. Calculate_Point works on one point per call. It writes every
' result into the shared Module1.Calculated_Point record and adds volume-weighted coordinate sums
' to class-level accumulators that it never resets, so a caller must clear those before a run and
' read the record after each call. Volume_For_Balance and Volume_For_Balance_Grade walk the stored
' Module1.Temp_Bay_Points with an elevation offset and add cut and fill into balance totals that
' they reset themselves. The surface builders remove any surface of the same name before adding a
' new one through g_oDocument. Build_Volume_Surface compares the surfaces named on
' frm_Grade_Feature_Line and returns the net cut/fill difference.
Imports System
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand
Imports Infralution.Licensing
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports acadApp = Autodesk.AutoCAD.ApplicationServices.Application

Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form
#Region "Relative Earthworks"

#End Region

    ''' <summary>
    ''' Classifies one grid point as cut (design below natural) or fill (otherwise, including equal
    ''' levels) and fills Module1.Calculated_Point with elevations and volumes. Each volume is the
    ''' cell area X_Spacing times Y_Spacing, times a height difference, times a multiplier from
    ''' Calc_Settings. When findz is True the natural level is sampled from the natural surface at
    ''' the point; otherwise aNatural_Elevation is used as given. Results leave only through the
    ''' shared record and accumulators, and the return value is always Nothing.
    ''' </summary>
    Public Function Calculate_Point(ByRef pPoint As Module1.POINT, ByRef Design_Surface As String, ByRef Natural_Surface As String, ByRef X_Spacing As Double, ByRef Y_Spacing As Double, ByRef aDesign_Elevation As Double, ByRef findz As Boolean, ByRef aNatural_Elevation As Double, ByRef aSubgrade_Elevation As Double) As Object
        Dim oSurfaces As AeccSurfaces = g_oDocument.Surfaces
        Dim oDesign_Surface As AeccSurface = oSurfaces.Item(Design_Surface)
        Dim oNatural_Surface As AeccSurface = oSurfaces.Item(Natural_Surface)
        ' All result volumes and levels are cleared first, so none keeps the previous call's
        ' value when its condition below is false.
        Module1.Calculated_Point.Design_Elevation = 0
        Module1.Calculated_Point.Total_CUT_Volume = 0
        Module1.Calculated_Point.Total_FILL_Volume = 0
        Module1.Calculated_Point.Natural_Cut_Volume = 0
        Module1.Calculated_Point.Straight_Cut_Volume = 0
        Module1.Calculated_Point.Topsoil_inCUT_Volume = 0
        Module1.Calculated_Point.Topsoil_inFILL_Volume = 0
        Module1.Calculated_Point.Natural_Elevation = 0
        Module1.Calculated_Point.Standard_Cut_Volume = 0
        Module1.Calculated_Point.Standard_Fill_Volume = 0
        Module1.Calculated_Point.Subgrade_Elevation = 0
        Module1.Calculated_Point.Topsoil_Cut_Volume = 0
        Module1.Calculated_Point.Topsoil_Reinst_Volume = 0
        Module1.Calculated_Point.Design_Elevation = aDesign_Elevation
        Dim isCut As Boolean
        Dim elevationDiff As Double
        Dim fillTrigger As Boolean
        Dim cutTrigger As Boolean
        Dim tempElevation As Double
        Dim cutThreshold As Double
        Dim fillThreshold As Double
        Dim designTopsoilDepth As Double
        Dim existingTopsoilDepth As Double
        Dim aPoint As Module1.POINT
        Dim doCalculate As Boolean = True
        If doCalculate Then
            Module1.Calculated_Point.Design_Elevation = aDesign_Elevation
            If findz Then
                ' FindElevationAtXY samples the natural TIN at the point's plan position, while
                ' the design level always comes from aDesign_Elevation.
                Module1.Calculated_Point.Natural_Elevation = oNatural_Surface.FindElevationAtXY(pPoint.X, pPoint.Y)
            Else
                Module1.Calculated_Point.Natural_Elevation = aNatural_Elevation
            End If
            ' elevationDiff is the unsigned gap later tested against the ED and DD numbers; for
            ' design 10.0 and natural 10.5 it is 0.5.
            elevationDiff = Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation)
            ' Equal levels fall to the fill side, where the fill volumes use a strict comparison
            ' or a zero gap, so with a non-negative FT such a point yields zero volumes.
            If Module1.Calculated_Point.Design_Elevation < Module1.Calculated_Point.Natural_Elevation Then
                isCut = True
            Else
                isCut = False
            End If
            cutTrigger = False
            fillTrigger = False
            cutThreshold = Module1.Calc_Settings.CT
            fillThreshold = Module1.Calc_Settings.FT
            designTopsoilDepth = Module1.Calc_Settings.DTD
            existingTopsoilDepth = Module1.Calc_Settings.ETD
            ' In cut with design 10.0, natural 10.5, CT 0.3 and DTD 0.15, the gap 0.5 exceeds 0.3,
            ' so the subgrade becomes 9.85 and the cut trigger is set. At or under the threshold
            ' (strict comparison) the subgrade stays at natural level.
            If isCut Then
                If Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation) > cutThreshold Then
                    Module1.Calculated_Point.Subgrade_Elevation = Module1.Calculated_Point.Design_Elevation - designTopsoilDepth
                    cutTrigger = True
                Else
                    Module1.Calculated_Point.Subgrade_Elevation = Module1.Calculated_Point.Natural_Elevation
                    cutTrigger = False
                End If
            Else
                ' A triggered fill point lowers the subgrade below natural by ETD, so natural 20.0
                ' with ETD 0.2 gives 19.8; an untriggered one keeps it at natural.
                If Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation) > fillThreshold Then
                    Module1.Calculated_Point.Subgrade_Elevation = Module1.Calculated_Point.Natural_Elevation - existingTopsoilDepth
                    fillTrigger = True
                Else
                    Module1.Calculated_Point.Subgrade_Elevation = Module1.Calculated_Point.Natural_Elevation
                    fillTrigger = False
                End If
            End If
            ' A negative subgrade is replaced by the natural level, which also makes this point's
            ' natural-cut volume below zero.
            If Module1.Calculated_Point.Subgrade_Elevation < 0 Then Module1.Calculated_Point.Subgrade_Elevation = Module1.Calculated_Point.Natural_Elevation
            ' Cut and fill totals use the full design-to-natural gap scaled by CFC or CFF, so 2 by
            ' 2 spacing and a 0.5 cut gap give 2 times CFC. For equal levels both stay zero, and
            ' at most one is non-zero.
            If Module1.Calculated_Point.Design_Elevation < Module1.Calculated_Point.Natural_Elevation Then
                Module1.Calculated_Point.Total_CUT_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation)) * Module1.Calc_Settings.CFC
            End If
            If Module1.Calculated_Point.Design_Elevation > Module1.Calculated_Point.Natural_Elevation Then
                Module1.Calculated_Point.Total_FILL_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation)) * Module1.Calc_Settings.CFF
            End If
            ' Standard cut applies only to triggered cut points whose gap also exceeds the number
            ' in ED, which CDbl throws on if the text is not numeric. It measures from natural
            ' minus ETD down to the subgrade, so natural 10.5, ETD 0.2 and subgrade 9.85 give 0.45
            ' times the cell area times CFC.
            If cutTrigger Then
                If elevationDiff > CDbl(ED.Text) Then
                    tempElevation = Module1.Calculated_Point.Natural_Elevation - existingTopsoilDepth
                    Module1.Calculated_Point.Standard_Cut_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(tempElevation - Module1.Calculated_Point.Subgrade_Elevation)) * Module1.Calc_Settings.CFC
                End If
            End If
            ' Standard fill mirrors the cut case for triggered fill points against DD. It measures
            ' from design minus DTD to the subgrade, which was set at natural minus ETD.
            If fillTrigger Then
                If elevationDiff > CDbl(DD.Text) Then
                    tempElevation = Module1.Calculated_Point.Design_Elevation - designTopsoilDepth
                    Module1.Calculated_Point.Standard_Fill_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(tempElevation - Module1.Calculated_Point.Subgrade_Elevation)) * Module1.Calc_Settings.CFF
                End If
            End If
            ' With non-negative depth settings every branch above leaves the subgrade at or below
            ' natural, so this volume is normally set; it is zero where the subgrade was left at
            ' natural level.
            If Module1.Calculated_Point.Natural_Elevation >= Module1.Calculated_Point.Subgrade_Elevation Then
                Module1.Calculated_Point.Natural_Cut_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Natural_Elevation - Module1.Calculated_Point.Subgrade_Elevation)) * Module1.Calc_Settings.CFC
            End If
            ' This condition selects fill-side points, including equal levels, and scales their
            ' full gap by CFC.
            If Module1.Calculated_Point.Design_Elevation >= Module1.Calculated_Point.Natural_Elevation Then
                Module1.Calculated_Point.Straight_Cut_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation)) * Module1.Calc_Settings.CFC
            End If
            ' These class-level sums grow across calls and are not reset here. Each adds the
            ' point's X and Y weighted by area times the design-to-subgrade gap, so Cut_X divided
            ' by Total_Cut gives a volume-weighted X for cut points, and the same holds for Y and
            ' for fill.
            If isCut Then
                Cut_X += pPoint.X * Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Subgrade_Elevation))
                Cut_Y += pPoint.Y * Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Subgrade_Elevation))
                Total_Cut += Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Subgrade_Elevation))
            Else
                Fill_X += pPoint.X * Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Subgrade_Elevation))
                Fill_Y += pPoint.Y * Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Subgrade_Elevation))
                Total_Fill += Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Subgrade_Elevation))
            End If
            ' Topsoil in cut and topsoil in fill both use DTD over the cell area; they differ only
            ' in their multipliers, CFT and FFT.
            If cutTrigger Then
                Module1.Calculated_Point.Topsoil_inCUT_Volume = X_Spacing * Y_Spacing * designTopsoilDepth * Module1.Calc_Settings.CFT
            End If
            If fillTrigger Then
                Module1.Calculated_Point.Topsoil_inFILL_Volume = X_Spacing * Y_Spacing * designTopsoilDepth * Module1.Calc_Settings.FFT
            End If
            ' The trigger flags are written in both branches, so the record never keeps a flag
            ' from an earlier point.
            If cutTrigger Then
                Module1.Calculated_Point.Cut_Trigger = True
            Else
                Module1.Calculated_Point.Cut_Trigger = False
            End If
            If fillTrigger Then
                Module1.Calculated_Point.Fill_Trigger = True
            Else
                Module1.Calculated_Point.Fill_Trigger = False
            End If
            ' This block runs only when the natural level was sampled from the surface. A
            ' triggered point, cut or fill, takes ETD over the cell area as topsoil cut and adds
            ' it to the Test_Add running total. A point has at most one trigger set, so only one
            ' of the first two blocks fires.
            If findz Then
                If cutTrigger Then
                    Module1.Calculated_Point.Topsoil_Cut_Volume = X_Spacing * Y_Spacing * existingTopsoilDepth * Module1.Calc_Settings.CFT
                    Test_Add += Module1.Calculated_Point.Topsoil_Cut_Volume
                End If
                If fillTrigger Then
                    Module1.Calculated_Point.Topsoil_Cut_Volume = X_Spacing * Y_Spacing * existingTopsoilDepth * Module1.Calc_Settings.CFT
                    Test_Add += Module1.Calculated_Point.Topsoil_Cut_Volume
                End If
                ' Reinstated topsoil uses DTD with the FFT multiplier for any triggered point.
                If cutTrigger Or fillTrigger Then Module1.Calculated_Point.Topsoil_Reinst_Volume = X_Spacing * Y_Spacing * designTopsoilDepth * Module1.Calc_Settings.FFT
                ' For a cut point under the threshold the whole gap counts as topsoil cut, so a
                ' gap of 0.2 on a 2 by 2 cell gives 0.8 times CFT.
                If isCut And Not cutTrigger Then
                    Module1.Calculated_Point.Topsoil_Cut_Volume = Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Module1.Calc_Settings.CFT
                    Test_Add += Module1.Calculated_Point.Topsoil_Cut_Volume
                End If
                ' For a fill point under the threshold, the standard fill is overwritten with the
                ' full gap times the cell area and CFF, replacing the zero left above.
                If Not isCut And Not fillTrigger Then
                    Module1.Calculated_Point.Standard_Fill_Volume = Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Module1.Calc_Settings.CFF
                End If
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Creates an empty TIN surface named aName plus "_Subgrade", first removing any surface with
    ''' that name. Because aName is ByRef, the suffix is also appended to the caller's variable, so
    ''' a second call with the same variable appends it again. The style "Triangles - Existing" is
    ''' looked up before error skipping starts, so it must exist in the drawing.
    ''' </summary>
    Public Function Build_Subgrade_Surface(ByRef aName As String) As Object
        Dim oSurfaceStyle As AeccSurfaceStyle = g_oDocument.SurfaceStyles.Item("Triangles - Existing")
        Dim oTinSurface As AeccTinSurface
        Dim oTinData As New AeccTinCreationData
        Dim oSurfaces As AeccSurfaces = g_oDocument.Surfaces
        aName = aName & "_Subgrade"
        ' From here errors are skipped. Removing a surface that does not exist does nothing, and a
        ' failed AddTinSurface leaves oTinSurface as Nothing, which the check below reports with
        ' the last error description.
        On Error Resume Next
        oSurfaces.Remove(aName)
        Dim oExisting As AeccSurface = oSurfaces.Item(aName)
        On Error Resume Next
        ' No points or breaklines are added here; the description, name and style are the only
        ' settings given to the new surface.
        oTinData.Description = "S-"
        oTinData.Name = aName
        oTinData.Style = oSurfaceStyle.Name
        oTinSurface = g_oDocument.Surfaces.AddTinSurface(oTinData)
        If oTinSurface Is Nothing Then
            MsgBox("Error trying to create surface: " & Err.Description, MsgBoxStyle.OkOnly)
        Else
            On Error Resume Next
            oTinSurface.Update()
        End If
    End Function

    ''' <summary>
    ''' Rebuilds a TIN surface under aName, used unchanged unlike in the subgrade builder, and loads
    ''' it from an .xyz point file in a folder beside the drawing. Error skipping is on from the
    ''' first line, so any failing step is passed over rather than raised.
    ''' </summary>
    Public Function Build_Lowest_Surface(ByRef aName As String) As Object
        On Error Resume Next
        Dim oForm As Object
        ' The last four characters of the drawing name are dropped, so "Site.dwg" becomes "Site"
        ' and the folder is the drawing's path joined with "Site-SL".
        Dim sDrawingName As String = Mid(ThisDrawing.Name, 1, Len(ThisDrawing.Name) - 4)
        Dim sFolder As String = ThisDrawing.Path & System.IO.Path.DirectorySeparatorChar & sDrawingName & "-SL"
        Dim oSurfaceStyle As AeccSurfaceStyle = g_oDocument.SurfaceStyles.Item("Standard")
        Dim oTinSurface As AeccTinSurface
        Dim oTinData As New AeccTinCreationData
        Dim oSurfaces As AeccSurfaces = g_oDocument.Surfaces
        On Error Resume Next
        oSurfaces.Remove(aName)
        Dim oExisting As AeccSurface = oSurfaces.Item(aName)
        oTinData.Description = "Lowest Surface"
        oTinData.Name = aName
        oTinData.Style = oSurfaceStyle.Name
        oTinSurface = g_oDocument.Surfaces.AddTinSurface(oTinData)
        If oTinSurface Is Nothing Then
            MsgBox("Error trying to create surface: " & Err.Description, MsgBoxStyle.OkOnly)
        Else
            ' The file is read in the "PENZ (space delimited)" format, meaning each line holds
            ' point number, easting, northing and elevation separated by spaces.
            oTinSurface.PointFiles.Add(sFolder & System.IO.Path.DirectorySeparatorChar & oForm.Lowest_Surface_Name.Text & ".xyz", "PENZ (space delimited)", False, False, False)
            oTinSurface.Update()
        End If
    End Function

    ''' <summary>
    ''' Removes the named surface only when Module1.Global_Settings.VCS is False; when it is True
    ''' the surface is kept. A failure in Remove is swallowed.
    ''' </summary>
    Public Sub Delete_Volume_Surface(aSurface_Name As String)
        If Not Module1.Global_Settings.VCS Then
            Dim oVolumeSurface As AeccTinVolumeSurface
            Dim oSurfaces As AeccSurfaces = g_oDocument.Surfaces
            oVolumeSurface = oSurfaces.Item(aSurface_Name)
            Try
                oSurfaces.Remove(aSurface_Name)
            Catch ex As System.Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds a TIN volume surface named after the design surface plus "_Volume", with the natural
    ''' surface as base and the design surface as comparison, both taken from
    ''' frm_Grade_Feature_Line. It writes the new surface's mean and maximum elevation to that form
    ''' and colours elevation ranges from Global_Settings. It returns the absolute difference
    ''' between fill and cut, so fill 1200 and cut 950 give 250. Each step has its own Try, so a
    ''' failure lets later steps run and can leave the return value as Nothing.
    ''' </summary>
    Public Function Build_Volume_Surface() As Object
        Dim oSurfaceStyle As AeccSurfaceStyle = g_oDocument.SurfaceStyles.Item(Module1.Global_Settings.Volume_Surface_Styles)
        Dim oVolumeSurface As AeccTinVolumeSurface = Nothing
        Dim oVolumeData As New AeccTinVolumeCreationData
        Dim oSurfaces As AeccSurfaces = g_oDocument.Surfaces
        Dim sVolumeName As String = Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text & "_Volume"
        Dim oOldVolume As AeccTinVolumeSurface
        Dim oResultVolume As AeccTinVolumeSurface
        Dim oBaseSurface As AeccTinSurface
        Dim oComparisonSurface As AeccTinSurface
        ' The old volume surface is removed first so the new one can take its name; the empty
        ' Catch ignores a missing surface.
        Try
            oSurfaces.Remove(sVolumeName)
            oOldVolume = oSurfaces.Item(sVolumeName)
        Catch ex As System.Exception
        End Try
        Try
            oBaseSurface = oSurfaces.Item(Forms_Definition.frm_Grade_Feature_Line.Natural_Surface.Text)
            oComparisonSurface = oSurfaces.Item(Forms_Definition.frm_Grade_Feature_Line.Design_Surface.Text)
            oVolumeData.BaseSurface = oBaseSurface
            oVolumeData.ComparisonSurface = oComparisonSurface
            ' Both the base layer and the surface layer are set to the name of the first entry in
            ' the drawing's layer table.
            oVolumeData.BaseLayer = ThisDrawing.Layers.Item(0).Name
            oVolumeData.Layer = ThisDrawing.Layers.Item(0).Name
            oVolumeData.Description = "VC - Site_Leveller"
            oVolumeData.Name = sVolumeName
            oVolumeData.Style = oSurfaceStyle.Name
            oVolumeSurface = g_oDocument.Surfaces.AddTinVolumeSurface(oVolumeData)
            ' A volume surface's elevations are comparison minus base, so these boxes receive the
            ' mean and largest design-minus-natural height.
            Forms_Definition.frm_Grade_Feature_Line.aMean.Text = CStr(oVolumeSurface.Statistics.MeanElevation)
            Forms_Definition.frm_Grade_Feature_Line.aMax.Text = CStr(oVolumeSurface.Statistics.MaxElevation)
        Catch ex As System.Exception
        End Try
        Try
            ' Two elevation regions are requested. Region 0 then gets the R1 range and colour
            ' index 11, and region 1 gets the R2 range and colour index 71; the colour indices are
            ' parsed from strings with CInt.
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.CalculateElevationRegions(2, False)
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).MinimumElevation = Module1.Global_Settings.R1_Min
        Catch ex As System.Exception
        End Try
        Try
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).MaximumElevation = Module1.Global_Settings.R1_Max
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).Color = CInt("11")
        Catch ex As System.Exception
        End Try
        Try
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).MinimumElevation = Module1.Global_Settings.R2_Min
        Catch ex As System.Exception
        End Try
        Try
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).MaximumElevation = Module1.Global_Settings.R2_Max
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).Color = CInt("71")
        Catch ex As System.Exception
        End Try
        Try
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).MinimumElevation = Module1.Global_Settings.R1_Min
        Catch ex As System.Exception
        End Try
        Try
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).MaximumElevation = Module1.Global_Settings.R1_Max
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).Color = CInt("11")
        Catch ex As System.Exception
        End Try
        Try
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).MinimumElevation = Module1.Global_Settings.R2_Min
        Catch ex As System.Exception
        End Try
        Try
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).MaximumElevation = Module1.Global_Settings.R2_Max
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).Color = CInt("71")
        Catch ex As System.Exception
        End Try
        Try
            ' Region 2 receives the same R2 range and colour index as region 1.
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(2).MinimumElevation = Module1.Global_Settings.R2_Min
        Catch ex As System.Exception
        End Try
        ' Update runs whether or not the region 2 settings succeed.
        Try
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(2).MaximumElevation = Module1.Global_Settings.R2_Max
            oVolumeSurface.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(2).Color = CInt("71")
        Catch ex As System.Exception
        End Try
        Try
            oVolumeSurface.Update()
        Catch ex As System.Exception
        End Try
        Try
            ' The result is read from a fresh lookup by name after Update. Assigning to
            ' Build_Volume_Surface is how this function returns its value.
            oResultVolume = oSurfaces.Item(sVolumeName)
            Build_Volume_Surface = Math.Abs(oResultVolume.Statistics.FillVolume - oResultVolume.Statistics.CutVolume)
        Catch ex As System.Exception
        End Try
    End Function

    ''' <summary>
    ''' Recomputes cut and fill for each stored bay point, with the design level shifted by
    ''' Added_Elevation, and touches no surface. It resets the six balance totals, then adds each
    ''' point's total and standard cut and fill; Total_TC_Balance and Total_RT_Balance are reset but
    ''' not added to here. The loop count comes from Module1.Bays(1).Total_Points, so
    ''' Temp_Bay_Points must hold at least that many entries.
    ''' </summary>
    Public Function Volume_For_Balance(ByRef bay_surface As String, ByRef aName As String, ByRef aType As String, ByRef Added_Elevation As Double, ByRef Balance_Type As Integer) As Object
        Dim iPoint As Integer
        Total_SC_Balance = 0
        Total_SF_Balance = 0
        aTotal_CUT_Balance = 0
        aTotal_FILL_Balance = 0
        Total_TC_Balance = 0
        Total_RT_Balance = 0
        Dim elevationDiff As Double
        Dim isCut As Boolean
        Dim isFill As Boolean
        Dim tempElevation As Double
        Dim pointX As Double
        Dim pointY As Double
        Dim aPoint As Module1.POINT
        For iPoint = 0 To Module1.Bays(1).Total_Points - 1
            ' The record's four volumes are zeroed on each pass, so a point that skips a
            ' standard-volume branch carries no value from the previous point.
            Module1.Calculated_Point.Standard_Cut_Volume = 0
            Module1.Calculated_Point.Standard_Fill_Volume = 0
            Module1.Calculated_Point.Total_CUT_Volume = 0
            Module1.Calculated_Point.Total_FILL_Volume = 0
            Module1.Calculated_Point.Design_Elevation = Module1.Temp_Bay_Points(iPoint).Design_Elevation + Added_Elevation
            Module1.Calculated_Point.Natural_Elevation = Module1.Temp_Bay_Points(iPoint).Natural_Elevation
            Module1.Calculated_Point.Subgrade_Elevation = Module1.Temp_Bay_Points(iPoint).Subgrade_Elevation
            aPoint.X = Module1.Temp_Bay_Points(iPoint).X
            aPoint.Y = Module1.Temp_Bay_Points(iPoint).Y
            pointX = aPoint.X
            pointY = aPoint.Y
            elevationDiff = Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation)
            isCut = False
            isFill = False
            ' Equal levels count as cut here, with zero volume. Volumes are the gap times the
            ' square of GS, with no Calc_Settings multiplier, so design 11 against natural 12
            ' gives GS squared times 1.
            If Module1.Calculated_Point.Design_Elevation <= Module1.Calculated_Point.Natural_Elevation Then
                Module1.Calculated_Point.Total_CUT_Volume = Math.Abs(Module1.Global_Settings.GS * Module1.Global_Settings.GS * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation))
            Else
                Module1.Calculated_Point.Total_CUT_Volume = 0
            End If
            If Module1.Calculated_Point.Design_Elevation > Module1.Calculated_Point.Natural_Elevation Then
                Module1.Calculated_Point.Total_FILL_Volume = Math.Abs(Module1.Global_Settings.GS * Module1.Global_Settings.GS * Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation))
            Else
                Module1.Calculated_Point.Total_FILL_Volume = 0
            End If
            ' The isCut test is strict, so equal levels fall to isFill; with a zero gap the
            ' standard fill test below then fails for any non-negative DD.
            If Module1.Calculated_Point.Design_Elevation < Module1.Temp_Bay_Points(iPoint).Natural_Elevation Then
                isCut = True
                isFill = False
            Else
                isFill = True
                isCut = False
            End If
            elevationDiff = Math.Abs(Module1.Calculated_Point.Design_Elevation - Module1.Calculated_Point.Natural_Elevation)
            If isCut Then
                ' The cut depth uses the ED number rather than a topsoil setting. Natural 12,
                ' shifted design 11 and ED 0.3 give a gap of 1, which exceeds 0.3, so
                ' tempElevation is 11.7 and a stored subgrade of 11.5 yields 0.2 times GS squared.
                If elevationDiff > CDbl(ED.Text) Then
                    tempElevation = Module1.Calculated_Point.Natural_Elevation - CDbl(ED.Text)
                    Module1.Calculated_Point.Standard_Cut_Volume = Math.Abs(Module1.Global_Settings.GS * Module1.Global_Settings.GS * Math.Abs(tempElevation - Module1.Calculated_Point.Subgrade_Elevation))
                End If
            End If
            If isFill Then
                ' Fill mirrors the cut case, with DD subtracted from the shifted design level and
                ' the depth measured to the stored subgrade.
                If elevationDiff > CDbl(DD.Text) Then
                    tempElevation = Module1.Calculated_Point.Design_Elevation - CDbl(DD.Text)
                    Module1.Calculated_Point.Standard_Fill_Volume = Math.Abs(Module1.Global_Settings.GS * Module1.Global_Settings.GS * Math.Abs(tempElevation - Module1.Calculated_Point.Subgrade_Elevation))
                End If
            End If
            Total_SC_Balance += Module1.Calculated_Point.Standard_Cut_Volume
            Total_SF_Balance += Module1.Calculated_Point.Standard_Fill_Volume
            aTotal_CUT_Balance += Module1.Calculated_Point.Total_CUT_Volume
            aTotal_FILL_Balance += Module1.Calculated_Point.Total_FILL_Volume
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Balance variant for a graded plane. Each point's design level is rebuilt from the hinge
    ''' elevation and the point's distance to an intersection on a reference line, all read from
    ''' frm_Grade_Feature_Line, then shifted by Added_Elevation and compared with the stored natural
    ''' level. Only aTotal_CUT_Balance and aTotal_FILL_Balance are added to; the other four totals
    ''' stay zero after the reset. Form fields are parsed with CDbl on every pass, which throws on
    ''' text that is not numeric.
    ''' </summary>
    Public Function Volume_For_Balance_Grade(ByRef bay_surface As String, ByRef aName As String, ByRef aType As String, ByRef Added_Elevation As Double) As Object
        Dim iPoint As Integer
        Total_SC_Balance = 0
        Total_SF_Balance = 0
        aTotal_CUT_Balance = 0
        aTotal_FILL_Balance = 0
        Total_TC_Balance = 0
        Total_RT_Balance = 0
        Dim pointX As Double
        Dim pointY As Double
        Dim designElevation As Double
        Dim newElevation As Double
        Dim naturalElevation As Double
        Dim cutVolume As Double
        Dim fillVolume As Double
        Dim aCoords(1) As Object
        Dim distExtension As Double
        Dim yIntercept2 As Double
        Dim gradient As Double
        Dim perpGradient As Double
        Dim oYIntersect As Object
        Dim oXIntersect As Object
        Dim gradeRatio As Double
        Dim slopeFactor As Double
        Dim yIntercept1 As Double
        Dim interceptDiff As Double
        Dim gradientDiff As Double
        Dim perpDistance As Double
        Dim hingeElevation As Double
        For iPoint = 0 To Module1.Bays(1).Total_Points - 1
            pointX = Module1.Temp_Bay_Points(iPoint).X
            pointY = Module1.Temp_Bay_Points(iPoint).Y
            aCoords(0) = pointX
            aCoords(1) = pointY
            distExtension = CDbl(Forms_Definition.frm_Grade_Feature_Line.f_Dist_Extension.Text)
            yIntercept2 = CDbl(Forms_Definition.frm_Grade_Feature_Line.f_y_intercept2.Text)
            gradient = CDbl(Forms_Definition.frm_Grade_Feature_Line.f_The_Gradient.Text)
            perpGradient = CDbl(Forms_Definition.frm_Grade_Feature_Line.f_Perp_Gradient.Text)
            ' The point lies on a line of slope gradient with intercept yIntercept1, and
            ' intersecting it with the line of slope perpGradient and intercept yIntercept2 gives
            ' x = (yIntercept2 - yIntercept1) / (gradient - perpGradient). For gradient 1,
            ' perpGradient -1, yIntercept2 0 and point (2, 4), yIntercept1 is 2, the intersection
            ' is (-1, 1) and perpDistance is about 4.243. Equal gradients divide by zero and give
            ' an infinite or NaN intersection.
            yIntercept1 = CDbl(aCoords(1) - gradient * aCoords(0))
            interceptDiff = yIntercept2 - yIntercept1
            gradientDiff = -perpGradient + gradient
            oXIntersect = interceptDiff / gradientDiff
            oYIntersect = gradient * oXIntersect + yIntercept1
            perpDistance = Math.Sqrt(CDbl((aCoords(0) - oXIntersect) * (aCoords(0) - oXIntersect) + (aCoords(1) - oYIntersect) * (aCoords(1) - oYIntersect)))
            ' The mode is chosen by exact match on the form caption, spacing included. In slope
            ' mode a slope of 50 gives 1 / 50 = 0.02; in grade mode a grade of 2 gives 0.02.
            If Forms_Definition.frm_Grade_Feature_Line.Text = "Slope           -1:" Then
                gradeRatio = 1 / CDbl(Forms_Definition.frm_Grade_Feature_Line.a_Slope1.Text)
            Else
                gradeRatio = CDbl(Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text) / 100
            End If
            slopeFactor = gradeRatio
            ' The sign of a_Grade is tested in both modes: a negative value adds the extension
            ' term, and any other value subtracts it. Hinge 100, perpDistance 4.243, factor 0.02
            ' and extension 5 on a positive grade give 100 + 0.085 - 0.1 = 99.985.
            If CDbl(Forms_Definition.frm_Grade_Feature_Line.a_Grade.Text) < 0 Then
                hingeElevation = CDbl(Forms_Definition.frm_Grade_Feature_Line.Hinge_Point_Z.Text) + perpDistance * slopeFactor + Math.Abs(distExtension * slopeFactor)
            Else
                hingeElevation = CDbl(Forms_Definition.frm_Grade_Feature_Line.Hinge_Point_Z.Text) + perpDistance * slopeFactor - Math.Abs(distExtension * slopeFactor)
            End If
            designElevation = hingeElevation
            newElevation = designElevation + Added_Elevation
            naturalElevation = Module1.Temp_Bay_Points(iPoint).Natural_Elevation
            ' As in Volume_For_Balance, equal levels count as cut with zero volume, and each
            ' volume is the gap times the square of GS.
            If newElevation <= naturalElevation Then
                cutVolume = Math.Abs(Module1.Global_Settings.GS * Module1.Global_Settings.GS * Math.Abs(newElevation - naturalElevation))
            Else
                cutVolume = 0
            End If
            If newElevation > naturalElevation Then
                fillVolume = Math.Abs(Module1.Global_Settings.GS * Module1.Global_Settings.GS * Math.Abs(newElevation - naturalElevation))
            Else
                fillVolume = 0
            End If
            aTotal_CUT_Balance += cutVolume
            aTotal_FILL_Balance += fillVolume
        Next
        Return Nothing
    End Function
End Class
