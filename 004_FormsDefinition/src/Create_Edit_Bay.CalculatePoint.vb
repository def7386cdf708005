' Works out cut, fill and topsoil volumes for the points of a bay grid from design, natural and
' subgrade elevations, and builds the subgrade, lowest and volume surfaces in the AutoCAD drawing
' through the AECC land interop. Calculate_Point handles one point at a time: it clears and
' refills the shared Calculated_Point record and adds to the running centroid sums Cut_X, Cut_Y,
' Total_Cut, Fill_X, Fill_Y, Total_Fill and Test_Add. Volume_For_Balance and
' Volume_For_Balance_Grade go over Temp_Bay_Points for a trial elevation offset and total the cut
' and fill into the shared balance totals, which they reset first. Build_Volume_Surface compares
' the natural and design surfaces named on frm_Grade_Feature_Line and returns the net difference
' between fill and cut.
Imports Autodesk.AECC.Interop.Land
Imports Autodesk.AECC.Interop.UiLand

Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common


Partial Public Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drawing whose Path, Name and Layers the surface-building methods read, so it must refer to
    ''' an open document before any of them runs.
    ''' </summary>
    Private WithEvents ThisDrawing As AcadDocument

    ''' <summary>
    ''' Fills Calculated_Point for one grid cell of X_Spacing by Y_Spacing. It takes the natural
    ''' level from the Natural_Surface TIN when findz is True, or from aNatural_Elevation otherwise.
    ''' It then sets the subgrade from the CT/FT thresholds, works out the cell volumes and adds the
    ''' cell to the cut or fill centroid sums. The ByRef elevation arguments are only read here.
    ''' </summary>
    Public Function Calculate_Point(ByRef pPoint As POINT, _
                                    ByRef Design_Surface As String, _
                                    ByRef Natural_Surface As String, _
                                    ByRef X_Spacing As Double, _
                                    ByRef Y_Spacing As Double, _
                                    ByRef aDesign_Elevation As Double, _
                                    ByRef findz As Boolean, _
                                    ByRef aNatural_Elevation As Double, _
                                    ByRef aSubgrade_Elevation As Double)
        Dim oSurfaces As AeccSurfaces
        Dim oTinsurface As AeccSurface
        Dim oTinsurface2 As AeccSurface
        Dim oTinsurface3 As AeccTinSurface

        ' Both surfaces are looked up by name in g_oDocument, so each name must match a surface in
        ' the drawing.
        oSurfaces = g_oDocument.Surfaces

        oTinsurface = oSurfaces("" + Design_Surface + "")
        oTinsurface2 = oSurfaces("" + Natural_Surface + "")

        ' All result volumes are zeroed, so none keeps the value left by the previous point when
        ' its condition below does not hold.
        Calculated_Point.Design_Elevation = 0
        Calculated_Point.Total_CUT_Volume = 0
        Calculated_Point.Total_FILL_Volume = 0
        Calculated_Point.Natural_Cut_Volume = 0
        Calculated_Point.Straight_Cut_Volume = 0
        Calculated_Point.Topsoil_inCUT_Volume = 0
        Calculated_Point.Topsoil_inFILL_Volume = 0
        Calculated_Point.Natural_Elevation = 0
        Calculated_Point.Standard_Cut_Volume = 0
        Calculated_Point.Standard_Fill_Volume = 0

        Calculated_Point.Subgrade_Elevation = 0
        Calculated_Point.Topsoil_Cut_Volume = 0
        Calculated_Point.Topsoil_Reinst_Volume = 0

        ' Set once here and again at the top of the loop body, so Design_Elevation holds
        ' aDesign_Elevation whichever path follows.
        Calculated_Point.Design_Elevation = aDesign_Elevation

        Dim _cut_ As Boolean
        Dim Depth_diff As Double
        Dim Deep_Cut As Boolean
        Dim Deep_Fill As Boolean
        Dim CT As Double
        Dim FT As Double
        Dim DTD As Double
        Dim ETD As Double

        Dim bPoint As POINT
        bPoint = pPoint
        ' The body runs once only, because it ends with Exit Do.
        Do Until 1 > 2


            Calculated_Point.Design_Elevation = aDesign_Elevation

            ' With findz the natural level is sampled from the natural TIN at the point's XY, and
            ' only then are the topsoil volumes at the end worked out.
            If findz = True Then
                Calculated_Point.Natural_Elevation = oTinsurface2.FindElevationAtXY(pPoint.X, pPoint.Y)
            Else
                Calculated_Point.Natural_Elevation = aNatural_Elevation
            End If
            ' Depth_diff is the unsigned gap between design and natural, and it is later tested
            ' against ED.Text and DD.Text.
            Depth_diff = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)

            ' Equal levels count as fill, so a point with design equal to natural takes the fill
            ' branch below.
            If Calculated_Point.Design_Elevation < Calculated_Point.Natural_Elevation Then
                _cut_ = True
            Else
                _cut_ = False
            End If

            Deep_Cut = False
            Deep_Fill = False

            ' The four thresholds are read again for every point, so a change to Calc_Settings
            ' takes effect on the next call.
            CT = Calc_Settings.CT
            FT = Calc_Settings.FT
            DTD = Calc_Settings.DTD
            ETD = Calc_Settings.ETD

            '
            ' Works out Subgrade elevation from Design and Surface levels
            '

            If _cut_ = True Then

                ' Design 10 and natural 12 give a cut of 2. With CT = 1 this is a deep cut and the
                ' subgrade is 10 - DTD. With CT = 3 the subgrade stays at 12.
                If Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > CT Then
                    Calculated_Point.Subgrade_Elevation = Calculated_Point.Design_Elevation - DTD
                    Deep_Cut = True
                Else
                    Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                    Deep_Cut = False
                End If

            Else

                ' In fill the subgrade is measured down from the natural level by ETD, not from
                ' the design level. A fill no deeper than FT leaves the subgrade at the natural
                ' level.
                If Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) > FT Then
                    Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation - ETD
                    Deep_Fill = True
                Else
                    Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
                    Deep_Fill = False
                End If
            End If


            ' Takes into consideration negative depths
            If (Calculated_Point.Subgrade_Elevation < 0) Then
                ' A subgrade below zero falls back to the natural level. For example, natural 0.2
                ' with ETD 0.3 would give -0.1, so the subgrade becomes 0.2.
                Calculated_Point.Subgrade_Elevation = Calculated_Point.Natural_Elevation
            End If


            ' Cell area times depth times CFC. A 5 by 5 cell cut 2 deep gives 50 * CFC. When the
            ' levels are equal neither this nor the fill total is set, so both stay at the zero
            ' set above.
            If Calculated_Point.Design_Elevation < Calculated_Point.Natural_Elevation Then
                Calculated_Point.Total_CUT_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)) * Calc_Settings.CFC
            Else

            End If

            If Calculated_Point.Design_Elevation > Calculated_Point.Natural_Elevation Then
                Calculated_Point.Total_FILL_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)) * Calc_Settings.CFF
            Else

            End If

            '
            ' If the Deep_Cut from N.Level to Subgrade then calculate volume
            ' to the ED setting.
            '
            Dim NEW_CL As Double
            If Deep_Cut = True Then
                ' ED.Text and DD.Text are converted with CDbl on every call, so text that is not a
                ' number raises an exception here.
                If Depth_diff > CDbl(ED.Text) Then
                    NEW_CL = Calculated_Point.Natural_Elevation - ETD

                    ' Volume between NEW_CL, which is natural minus ETD, and the deep-cut
                    ' subgrade, which is design minus DTD, scaled by CFC.
                    Calculated_Point.Standard_Cut_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(NEW_CL - Calculated_Point.Subgrade_Elevation)) * Calc_Settings.CFC

                Else

                End If

            End If


            '
            ' If the Deep_Fill from D.Level to Subgrade then calculate volume
            ' to the DD setting. SET_FILL_VOL
            '
            Dim NEW_FL As Double
            If Deep_Fill = True Then
                ' Applies only when the fill is deeper than both FT and DD.Text. It measures from
                ' design minus DTD down to the subgrade, which is natural minus ETD.
                If Depth_diff > CDbl(DD.Text) Then
                    NEW_FL = Calculated_Point.Design_Elevation - DTD

                    Calculated_Point.Standard_Fill_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(NEW_FL - Calculated_Point.Subgrade_Elevation)) * Calc_Settings.CFF
                Else

                End If
            End If

            '
            ' From Natural_Level to Subgrade_Level
            '
            If Calculated_Point.Natural_Elevation >= Calculated_Point.Subgrade_Elevation Then
                ' The subgrade is never above the natural level on these paths (given non-negative
                ' DTD and ETD), so this usually yields the natural-to-subgrade depth times area
                ' times CFC.
                Calculated_Point.Natural_Cut_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Natural_Elevation - Calculated_Point.Subgrade_Elevation)) * Calc_Settings.CFC
            Else
            End If


            '
            ' From Design_Level to Natural_Level
            '
            If Calculated_Point.Design_Elevation >= Calculated_Point.Natural_Elevation Then
                ' The test is design at or above natural, so this is non-zero only on fill points,
                ' yet it is scaled by CFC.
                Calculated_Point.Straight_Cut_Volume = Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)) * Calc_Settings.CFC
            Else
            End If

            '
            ' Calculates XY Center of volume
            '

            If _cut_ = True Then
                ' Each coordinate is weighted by the cell volume between design and subgrade.
                ' Dividing Cut_X by Total_Cut therefore gives the volume-weighted mean X of the
                ' cut, and the same holds for Y and for the fill sums.
                Cut_X = Cut_X + (bPoint.X * (Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))))
                Cut_Y = Cut_Y + (bPoint.Y * (Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))))
                Total_Cut = Total_Cut + (Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))
            Else
                Fill_X = Fill_X + (bPoint.X * (Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))))
                Fill_Y = Fill_Y + (bPoint.Y * (Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation))))

                Total_Fill = Total_Fill + (Math.Abs(X_Spacing * Y_Spacing * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Subgrade_Elevation)))

            End If
            '
            ' Calculates area of topsoil removal
            '
            If Deep_Cut = True Then
                ' The volume uses DTD whatever the cut depth, so it is the same for every deep-cut
                ' cell of a given size.
                Calculated_Point.Topsoil_inCUT_Volume = X_Spacing * Y_Spacing * DTD * Calc_Settings.CFT
            Else

            End If

            '
            ' Calculates area of topsoil reinstatement
            '
            If Deep_Fill = True Then
                ' The fill reinstatement also uses DTD as its depth, scaled by FFT.
                Calculated_Point.Topsoil_inFILL_Volume = X_Spacing * Y_Spacing * DTD * Calc_Settings.FFT
            Else

            End If


            ' The triggers are assigned on every call rather than zeroed at the top, so they
            ' always match this point's flags.
            If Deep_Cut = True Then
                Calculated_Point.Cut_Trigger = True
            Else
                Calculated_Point.Cut_Trigger = False
            End If

            If Deep_Fill = True Then
                Calculated_Point.Fill_Trigger = True
            Else
                Calculated_Point.Fill_Trigger = False
            End If

            ' Deep_Cut and Deep_Fill are never both True, and the shallow-cut block needs Deep_Cut
            ' False. So at most one of the three blocks that set Topsoil_Cut_Volume runs, and
            ' Test_Add grows by that single value.
            If findz = True Then
                '
                ' Calculates area of topsoil removal
                '
                If Deep_Cut = True Then
                    ' For a deep cut or a deep fill the topsoil cut is area times ETD times CFT.
                    Calculated_Point.Topsoil_Cut_Volume = X_Spacing * Y_Spacing * ETD * Calc_Settings.CFT
                    Test_Add = Test_Add + Calculated_Point.Topsoil_Cut_Volume
                Else

                End If

                '
                ' Calculates area of topsoil reinstatement
                '
                If Deep_Fill = True Then
                    Calculated_Point.Topsoil_Cut_Volume = X_Spacing * Y_Spacing * ETD * Calc_Settings.CFT
                    Test_Add = Test_Add + Calculated_Point.Topsoil_Cut_Volume
                Else

                End If

                '
                ' Calculates area of topsoil reinstatement
                '

                If Deep_Cut = True Or Deep_Fill = True Then

                    ' The reinstatement depth is DTD, scaled by FFT, for any deep point. For
                    ' shallow points it stays at the zero set at the top.
                    Calculated_Point.Topsoil_Reinst_Volume = X_Spacing * Y_Spacing * DTD * Calc_Settings.FFT

                End If

                ' A shallow cut strips the whole design-to-natural depth as topsoil. For example,
                ' a 0.3 cut on a 5 by 5 cell gives 7.5 * CFT.
                If _cut_ = True And (Deep_Cut = False) Then
                    Calculated_Point.Topsoil_Cut_Volume = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Calc_Settings.CFT
                    Test_Add = Test_Add + Calculated_Point.Topsoil_Cut_Volume
                Else

                End If

                If _cut_ = False And (Deep_Fill = False) Then


                    ' This replaces the shallow-fill Standard_Fill_Volume with the full
                    ' design-to-natural depth times area times CFF.
                    Calculated_Point.Standard_Fill_Volume = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation) * (X_Spacing * Y_Spacing) * Calc_Settings.CFF

                Else

                End If
            End If
            Exit Do
        Loop

    End Function
    ''' <summary>
    ''' Recreates the TIN surface named aName &amp; "_Subgrade" with no data and then updates it.
    ''' Because aName is ByRef, the caller's variable comes back with the suffix added.
    ''' </summary>
    Public Function Build_Subgrade_Surface(ByRef aName As String)
        On Error GoTo error_handler:

        Dim Style As AeccSurfaceStyle
        Dim Surface As AeccTinSurface
        Dim oTinCreationParams As AeccTinCreationData
        Dim oSurfaces As AeccSurfaces
        Dim oSurface As AeccSurface
        Dim sName As String

        ' The style is taken by the fixed name "Triangles - Existing", so that style must exist in
        ' the drawing.
        Style = g_oDocument.SurfaceStyles("Triangles - Existing")

        oTinCreationParams = New AeccTinCreationData

        oSurfaces = g_oDocument.Surfaces
        sName = aName
        ' sName keeps the name as passed in, before the suffix is added.
        aName = aName & "_Subgrade"

        ' Removes existing Surface from document
        On Error Resume Next
        ' Under Resume Next a missing surface does not stop the method. The old surface is dropped
        ' so the new one can take its name.
        oSurfaces.Remove(aName)
        oSurface = oSurfaces(aName)
        On Error Resume Next


        oTinCreationParams.Description = "S-"
        oTinCreationParams.Name = aName
        oTinCreationParams.Style = Style.Name

        ' If creation fails under Resume Next, Surface stays Nothing and the branch below shows
        ' the error text instead of updating.
        Surface = g_oDocument.Surfaces.AddTinSurface(oTinCreationParams)

        If Surface Is Nothing Then
            MsgBox("Error trying to create surface: " + Err.Description)
        Else
            Dim strPath As String
            Dim oDoc As AcadDocument

            On Error Resume Next

            strPath = ThisDrawing.Path + "\LForm"

            ' Update rebuilds the new, still empty surface so it shows in the drawing.
            Surface.Update()
        End If
error_handler:
    End Function
    ''' <summary>
    ''' Recreates the surface aName in the "Standard" style and loads it with points from an .xyz
    ''' file stored beside the drawing. Every error is passed over because Resume Next is on from
    ''' the start.
    ''' </summary>
    Public Function Build_Lowest_Surface(ByRef aName As String)
        Dim s_name As String
        On Error Resume Next
        ' Drops the last four characters of the drawing name, which is its extension. For example,
        ' Site.dwg becomes Site.
        s_name = Mid(ThisDrawing.Name, 1, (Len(ThisDrawing.Name)) - 4)

        Dim file_path As String

        ' The points come from a folder named after the drawing with -SL added, inside the
        ' drawing's own folder. The file in that folder is
        ' Global_Settings.Lowest_Surface_Name.Text with .xyz added.
        file_path = ThisDrawing.Path + "\" + s_name + "-SL"


        Dim Style As AeccSurfaceStyle
        Dim Surface As AeccTinSurface
        Dim oTinCreationParams As AeccTinCreationData
        Dim oSurfaces As AeccSurfaces
        Dim oSurface As AeccSurface

        Style = g_oDocument.SurfaceStyles("Standard")

        oTinCreationParams = New AeccTinCreationData

        oSurfaces = g_oDocument.Surfaces

        Dim sName As String



        sName = aName

        ' Removes existing Surface from document
        On Error Resume Next
        ' Removes any surface of the same name first. A failure here is passed over, so the method
        ' goes on when there is nothing to remove.
        oSurfaces.Remove(aName)
        oSurface = oSurfaces(aName)


        oTinCreationParams.Description = "Lowest Surface"
        oTinCreationParams.Name = aName
        oTinCreationParams.Style = Style.Name

        Surface = g_oDocument.Surfaces.AddTinSurface(oTinCreationParams)

        If Surface Is Nothing Then
            MsgBox("Error trying to create surface: " + Err.Description)
        Else
            '
            ' Imports the Lowest Surface Points to the Civil Surface
            '

            Surface.PointFiles.Add(file_path + "\" & Global_Settings.Lowest_Surface_Name.Text & ".xyz", "PENZ (space delimited)", False, False)
            ' Update rebuilds the triangulation once the point file, read as space-delimited PENZ,
            ' has been attached.
            Surface.Update()
        End If

    End Function
    ''' <summary>
    ''' Removes the named volume surface unless Global_Settings.VCS is True, in which case the
    ''' surface is kept.
    ''' </summary>
    Public Sub Delete_Volume_Surface(ByVal aSurface_Name As String)

        If Global_Settings.VCS = True Then
        Else

            Dim oTinVolumeSurface As AeccTinVolumeSurface
            Dim oSurfaces As AeccSurfaces
            oSurfaces = g_oDocument.Surfaces

            Try
                ' The lookup comes before Remove, so a missing name raises an exception that the
                ' empty Catch swallows, and nothing is removed.
                oTinVolumeSurface = oSurfaces("" & aSurface_Name & "")
                oSurfaces.Remove("" & aSurface_Name & "")
            Catch ex As Exception
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Creates a volume surface comparing the natural surface (base) with the design surface
    ''' (comparison), both named on frm_Grade_Feature_Line. It writes the mean and maximum
    ''' elevations to that form, sets up the elevation regions and returns the absolute fill minus
    ''' cut.
    ''' </summary>
    Public Function Build_Volume_Surface()
        Dim STYLE As AeccSurfaceStyle
        Dim VSURFACE As AeccTinVolumeSurface
        Dim VC As AeccTinVolumeCreationData
        Dim VOL As AeccTinVolumeSurface
        Dim Total_Volume As Double
        Dim NAME_VOL_1 As String
        Dim SURFACES As AeccSurfaces

        STYLE = g_oDocument.SurfaceStyles(Global_Settings.Volume_Surface_Styles)
        VC = New AeccTinVolumeCreationData
        SURFACES = g_oDocument.Surfaces
        Dim VOL_NAME_1 As AeccTinVolumeSurface
        Dim DSS As AeccTinSurface
        Dim NSS As AeccTinSurface
        Dim L_NAME As String
        Dim VS_NAME As String


        ' The surface name comes from the design surface text, so each design surface keeps one
        ' volume surface, which is replaced on every run.
        NAME_VOL_1 = frm_Grade_Feature_Line.Design_Surface.Text + "_Volume"

        ' Removes existing Surface from document
        Try
            ' Any existing volume surface of that name is removed first. The empty Catch lets the
            ' method go on when none exists.
            SURFACES.Remove(NAME_VOL_1)
            VOL_NAME_1 = SURFACES(NAME_VOL_1)
        Catch ex As Exception
        End Try


        Try
            '
            ' Sets up new volume surface
            '
            NSS = SURFACES(frm_Grade_Feature_Line.Natural_Surface.Text)
            DSS = SURFACES(frm_Grade_Feature_Line.Design_Surface.Text)

            ' Base and comparison set the sign of the result: comparison above base counts as
            ' fill.
            VC.BaseSurface = NSS
            VC.ComparisonSurface = DSS
            ' Both layers use the first entry of the drawing's layer table.
            VC.BaseLayer = ThisDrawing.Layers.Item(0).Name
            VC.Layer = ThisDrawing.Layers.Item(0).Name
            VC.Description = "VC - Site_Leveller"
            VC.Name = NAME_VOL_1
            VC.Style = STYLE.Name
            VSURFACE = g_oDocument.Surfaces.AddTinVolumeSurface(VC)
            ' The statistics are written straight into the form's text boxes. If creation failed,
            ' the Catch skips this and the boxes keep their old values.
            frm_Grade_Feature_Line.aMean.Text = VSURFACE.Statistics.MeanElevation
            frm_Grade_Feature_Line.aMax.Text = VSURFACE.Statistics.MaxElevation
        Catch ex As Exception
        End Try

        Try
            ' Two regions are asked for here, but index 2 is also set below. Each assignment has
            ' its own Try, so a missing region or a failed creation skips only that step.
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.CalculateElevationRegions(2, False)
            '
            ' Sets up the analysis of the surface for Regions 1,2,3
            '
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).MinimumElevation = Global_Settings.R1_Min
        Catch ex As Exception

        End Try


        Try
            ' Region 0 uses R1_Min to R1_Max, and regions 1 and 2 use R2_Min to R2_Max. The
            ' colours are given as strings.
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).MaximumElevation = Global_Settings.R1_Max
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).Color = "11"
        Catch ex As Exception

        End Try
        Try
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).MinimumElevation = Global_Settings.R2_Min
        Catch ex As Exception

        End Try

        Try
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).MaximumElevation = Global_Settings.R2_Max
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).Color = "71"
        Catch ex As Exception

        End Try
        ' The region 0 and 1 settings are applied a second time, after the first round above.
        Try
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).MinimumElevation = Global_Settings.R1_Min
        Catch ex As Exception

        End Try


        Try
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).MaximumElevation = Global_Settings.R1_Max
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(0).Color = "11"
        Catch ex As Exception

        End Try
        Try
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).MinimumElevation = Global_Settings.R2_Min
        Catch ex As Exception

        End Try

        Try
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).MaximumElevation = Global_Settings.R2_Max
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(1).Color = "71"
        Catch ex As Exception

        End Try
        Try
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(2).MinimumElevation = Global_Settings.R2_Min
        Catch ex As Exception

        End Try
        Try
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(2).MaximumElevation = Global_Settings.R2_Max
            VSURFACE.SurfaceAnalysis.ElevationAnalysis.ElevationRegions(2).Color = "71"
        Catch ex As Exception

        End Try
        Try
            ' Update redraws the surface with the region settings.
            VSURFACE.Update()
        Catch ex As Exception

        End Try

        Try
            VOL = SURFACES(NAME_VOL_1)
            ' The net figure is the fill volume minus the cut volume, without sign. For example,
            ' fill 120 and cut 100 give 20. If the lookup fails, no value is assigned.
            Build_Volume_Surface = Math.Abs(VOL.Statistics.FillVolume - VOL.Statistics.CutVolume)
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Totals the cut, fill and standard cut and fill over Temp_Bay_Points with every design
    ''' elevation raised by Added_Elevation, so a caller can try offsets to balance the earthworks.
    ''' Cells are GS by GS, and no CFC or CFF factor is applied.
    ''' </summary>
    Public Function Volume_For_Balance(ByRef bay_surface As String, _
                                       ByRef aName As String, _
                                       ByRef aType As String, _
                                       ByRef Added_Elevation As Double, _
                                       ByRef Balance_Type As Int16)

        Dim VOL As Double
        Dim I As Integer
        Dim AVOL As Double
        Dim Dummy_Cut_Volume As Double
        Dim Dummy_Fill_Volume As Double

        Dim Volume_Wanted As Boolean
        Dim Deep_Fill As Boolean
        Dim Deep_Cut As Boolean
        Dim Depth_diff As Double
        Dim Balance_Cut As Boolean
        Dim Balance_Fill As Boolean
        Dim Point1 As POINT


        Dim New_Elevation As Double
        Dim ORIGIONAL_Elevation As Double
        Dim Test_elev As Double
        Dim PRINT_SURFACE_NAME As String
        Dim LFT As String
        Dim FORMAT_TYPE As String
        Dim sl_SETTER As Int16


        ' The shared balance totals are reset at the start, so each call sums afresh for its
        ' Added_Elevation.
        Total_SC_Balance = "0"
        Total_SF_Balance = "0"
        aTotal_CUT_Balance = "0"
        aTotal_FILL_Balance = "0"
        Total_TC_Balance = "0"
        Total_RT_Balance = "0"

        ' The loop covers Bays(1).Total_Points entries of Temp_Bay_Points, so that array must hold
        ' at least that many points.
        For I = 0 To Bays(1).Total_Points - 1


            ' Sets the Subgrade elevations to be turned off
            Calculated_Point.Standard_Cut_Volume = 0
            Calculated_Point.Standard_Fill_Volume = 0
            Calculated_Point.Total_CUT_Volume = 0
            Calculated_Point.Total_FILL_Volume = 0

            ' returns the elevations that have been entered in grid before ether grading or leveling the surface


            Calculated_Point.Design_Elevation = Temp_Bay_Points(I).Design_Elevation + Added_Elevation
            ' The stored natural and subgrade levels are used as they are. Only the design level
            ' moves with Added_Elevation.
            Calculated_Point.Natural_Elevation = Temp_Bay_Points(I).Natural_Elevation
            Calculated_Point.Subgrade_Elevation = Temp_Bay_Points(I).Subgrade_Elevation

            ' Get Point

            Point1.X = Temp_Bay_Points(I).X
            Point1.Y = Temp_Bay_Points(I).Y

            Dim fX As Double
            Dim fY As Double

            fX = Point1.X
            fY = Point1.Y

            Depth_diff = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)

            'Sets up Total Cut and Fill Volumes

            Deep_Cut = False
            Deep_Fill = False

            ' The test here is <=, so an equal level is counted as a zero-depth cut. For example,
            ' GS 2, design 10 + 0.5 and natural 11 give a cut of 4 * 0.5 = 2.
            If Calculated_Point.Design_Elevation <= Calculated_Point.Natural_Elevation Then
                Calculated_Point.Total_CUT_Volume = Math.Abs(Global_Settings.GS * Global_Settings.GS _
                                                             * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))
            Else
                Calculated_Point.Total_CUT_Volume = 0

            End If

            If Calculated_Point.Design_Elevation > Calculated_Point.Natural_Elevation Then
                Calculated_Point.Total_FILL_Volume = Math.Abs(Global_Settings.GS * Global_Settings.GS _
                                                              * Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation))
            Else
                Calculated_Point.Total_FILL_Volume = 0

            End If


            ' Unlike Calculate_Point, no CT or FT threshold applies: any design below natural is a
            ' deep cut, and any other point is a deep fill.
            If Calculated_Point.Design_Elevation < Temp_Bay_Points(I).Natural_Elevation Then

                Deep_Cut = True
                Deep_Fill = False
            Else
                Deep_Fill = True
                Deep_Cut = False
            End If

            Dim New_CL As Double

            Depth_diff = Math.Abs(Calculated_Point.Design_Elevation - Calculated_Point.Natural_Elevation)
            '
            ' If the Deep_Cut from N.Level to Subgrade then calculate volume
            ' to the ED setting.

            If Deep_Cut = True Then
                If Depth_diff > CDbl(ED.Text) Then
                    ' The standard cut runs from natural minus ED.Text down to the stored
                    ' subgrade.
                    New_CL = Calculated_Point.Natural_Elevation - CDbl(ED.Text)
                    ' Work out new cut
                    Calculated_Point.Standard_Cut_Volume = Math.Abs(Global_Settings.GS * Global_Settings.GS * _
                                                                    Math.Abs(New_CL - Calculated_Point.Subgrade_Elevation))

                Else

                End If
            End If

            '
            ' If the Deep_Fill from D.Level to Subgrade then calculate volume
            ' to the DD setting.
            '
            Dim New_FL As Double
            If Deep_Fill = True Then
                ' The standard fill runs from design minus DD.Text to the stored subgrade, and
                ' only counts when the fill depth is more than DD.Text.
                If Depth_diff > CDbl(DD.Text) Then
                    New_FL = Calculated_Point.Design_Elevation - CDbl(DD.Text)
                    ' Work out new FILL
                    Calculated_Point.Standard_Fill_Volume = Math.Abs(Global_Settings.GS * Global_Settings.GS * _
                                                                     Math.Abs(New_FL - Calculated_Point.Subgrade_Elevation))

                Else

                End If
            End If


            ' These four totals are the ones built up here. Total_TC_Balance and Total_RT_Balance
            ' stay at the reset value.
            Total_SC_Balance = Total_SC_Balance + Calculated_Point.Standard_Cut_Volume
            Total_SF_Balance = Total_SF_Balance + Calculated_Point.Standard_Fill_Volume
            aTotal_CUT_Balance = aTotal_CUT_Balance + Calculated_Point.Total_CUT_Volume
            aTotal_FILL_Balance = aTotal_FILL_Balance + Calculated_Point.Total_FILL_Volume

        Next

    End Function
    ''' <summary>
    ''' Like Volume_For_Balance, but the design level of each point comes from a graded line instead
    ''' of the stored design elevation. It is the hinge Z plus the grade times the point's distance
    ''' to the line described by the form fields, with Added_Elevation added. Only the cut and fill
    ''' totals are built.
    ''' </summary>
    Public Function Volume_For_Balance_Grade(ByRef bay_surface As String, _
                                               ByRef aName As String, _
                                               ByRef aType As String, _
                                               ByRef Added_Elevation As Double)

        Dim VOL As Double
        Dim I As Integer
        Dim AVOL As Double
        Dim Dummy_Cut_Volume As Double
        Dim Dummy_Fill_Volume As Double

        Dim Volume_Wanted As Boolean
        Dim Deep_Fill As Boolean
        Dim Deep_Cut As Boolean
        Dim Depth_diff As Double
        Dim Balance_Cut As Boolean
        Dim Balance_Fill As Boolean
        Dim Point1 As POINT


        Dim New_Elevation As Double
        Dim ORIGIONAL_Elevation As Double
        Dim Test_elev As Double
        Dim PRINT_SURFACE_NAME As String
        Dim LFT As String
        Dim FORMAT_TYPE As String
        Dim sl_SETTER As Int16

        '
        ' Dealing with line-graded Surfaces
        '
        Dim XX1 As Double
        Dim YY1 As Double
        Dim XX2 As Double
        Dim YY2 As Double
        Dim XX3 As Double
        Dim YY3 As Double

        Dim LGX1 As Double
        Dim LGY1 As Double
        Dim LGX2 As Double
        Dim LGY2 As Double

        Dim Slope As Double
        Dim Nslope As Double
        Dim XT As Double
        Dim YT As Double
        Dim XT2 As Double
        Dim YT2 As Double
        Dim Z_RISE1 As Double
        Dim Z_RISE2 As Double
        Dim Z_Chord As Double
        Dim LCHORD As Double
        Dim R_Rise As Double
        Dim Rvalue As Double
        Dim mrvalue As Double

        Dim Edist As Double
        Dim pPoint1 As POINT
        Dim pPoint2 As POINT
        Dim pPoint3 As POINT
        Dim DESSTOR As Double
        Dim OCSTOR As Double
        Dim R As Double
        Dim T As Double
        Dim LConst As Double
        Dim E_Dist As Double
        Dim SLCONST As Double
        Dim CLASS_set As String
        Dim Cons_Use As Double
        Dim SPEC As Double
        Dim T_SLOPE As Double
        Dim D_SLOPE As Double
        Dim sName As String
        Dim XT_1 As Double
        Dim YT_1 As Double
        Dim coord(1) As Object
        Dim L_design As Double
        Dim Grade_Percent As Double

        ' Resets the shared totals so this run's sums start from zero.
        Total_SC_Balance = "0"
        Total_SF_Balance = "0"
        aTotal_CUT_Balance = "0"
        aTotal_FILL_Balance = "0"
        Total_TC_Balance = "0"
        Total_RT_Balance = "0"


        For I = 0 To Bays(1).Total_Points - 1

            XX3 = Temp_Bay_Points(I).X
            YY3 = Temp_Bay_Points(I).Y

            ' coord holds the point's X and Y in slots 0 and 1 for the line arithmetic below.
            coord.SetValue(XX3, 0)
            coord.SetValue(YY3, 1)

            ' The form fields are converted with CDbl on every point, so text that is not a number
            ' raises an exception here.
            Edist = CDbl(frm_Grade_Feature_Line.f_Dist_Extension.Text)

            ' Adds back on extended section

            Rvalue = CDbl(frm_Grade_Feature_Line.f_y_intercept2.Text)
            Slope = CDbl(frm_Grade_Feature_Line.f_The_Gradient.Text)
            Nslope = CDbl(frm_Grade_Feature_Line.f_Perp_Gradient.Text)

            ' Perpendicular line to Natural Surface
            T_SLOPE = coord(1) - (Slope * coord(0))
            ' The line through the point with gradient Slope is y = Slope*x + T_SLOPE. It meets
            ' the line y = Nslope*x + Rvalue at x = (Rvalue - T_SLOPE) / (Slope - Nslope), so the
            ' two gradients must differ.
            YT_1 = (Rvalue - T_SLOPE)
            D_SLOPE = (Nslope * -1) + Slope

            ' Works out intercepts

            XT = YT_1 / D_SLOPE
            ' Example: point (4, 2), Slope 1, Nslope -1 and Rvalue 0 give T_SLOPE -2 and XT = 2 /
            ' 2 = 1, so YT = -1. L_design is then sqrt(9 + 9), about 4.24.
            YT = T_SLOPE + (Slope * XT)


            ' Get distance between points

            L_design = Math.Sqrt((coord(0) - XT) * (coord(0) - XT) + _
                                 ((coord(1) - YT) * (coord(1) - YT)))

            ' The grade source depends on the form's caption. A 1:n slope uses 1/n, so 3 gives
            ' 0.333. Otherwise a_Grade is a percentage, so 5 gives 0.05.
            If frm_Grade_Feature_Line.Text = "Slope           -1:" Then
                Grade_Percent = (1 / CDbl(frm_Grade_Feature_Line.a_Slope1.Text))
            Else
                Grade_Percent = CDbl(frm_Grade_Feature_Line.a_Grade.Text) / 100
            End If

            T_SLOPE = Grade_Percent
            ' Add on the distance
            If CDbl(frm_Grade_Feature_Line.a_Grade.Text) < 0 Then

                ' The sign test reads a_Grade.Text even in slope mode. A negative grade adds the
                ' extension term and any other grade subtracts it. For example, hinge 100,
                ' L_design 10, grade 0.05 and Edist 2 give 100 + 0.5 - 0.1 = 100.4.
                Z_Chord = CDbl(frm_Grade_Feature_Line.Hinge_Point_Z.Text) + L_design * T_SLOPE + Math.Abs(Edist * T_SLOPE)
            Else

                Z_Chord = CDbl(frm_Grade_Feature_Line.Hinge_Point_Z.Text) + L_design * T_SLOPE - Math.Abs(Edist * T_SLOPE)

            End If

            ' XX2 is the trial design level and YY1 is the stored natural level of the point.
            XX1 = Z_Chord
            ' Sets the New Design Elevation
            XX2 = XX1 + Added_Elevation
            YY1 = Temp_Bay_Points(I).Natural_Elevation
            '
            ' If the Design Z is at or below the Surface Z Then
            '
            If XX2 <= YY1 Then
                ' As in Volume_For_Balance, an equal level counts as a zero cut. Each side's
                ' volume is GS squared times the depth, with no CF factor.
                LGX1 = Math.Abs(Global_Settings.GS * Global_Settings.GS _
                                                             * Math.Abs(XX2 - YY1))
            Else
                LGX1 = 0

            End If

            If XX2 > YY1 Then

                LGY1 = Math.Abs(Global_Settings.GS * Global_Settings.GS _
                                                             * Math.Abs(XX2 - YY1))
            Else

                LGY1 = 0

            End If
            ' Only the cut and fill totals grow here. The standard totals stay at their reset
            ' value.
            aTotal_CUT_Balance = aTotal_CUT_Balance + LGX1
            aTotal_FILL_Balance = aTotal_FILL_Balance + LGY1
        Next

    End Function

End Class
