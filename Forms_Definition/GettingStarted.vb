' Checks, when the user clicks the button, whether the active drawing holds the blocks named by
' the configured bay arrow style and by the four max/min settings, and lists each missing name in
' TextBox1. The click handler gets the drawing through ThisDrawing and the land application object
' through GetInterfaceObject. It then loads settings through shared module routines, finds the
' style in LForm_Bay_Arrow_Styles and scans the drawing's block collection twice. If anything is
' missing it offers to insert DefaultBlocks.dwg, resets several Global_Settings fields, and saves
' and reloads them. In every case it ends by initializing the settings form and closing itself.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Public Class GettingStarted

    ''' <summary>
    ''' Asks the document manager for the current active document each time it is read, so it
    ''' follows whichever drawing is active.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.GetAcadDocument()
        End Get
    End Property


    ''' <summary>
    ''' Every check result is written into TextBox1, and Any_Missing decides which of the two
    ''' closing branches runs.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim LabelStyle_Found As Boolean = False
        Dim aBlock_Found As Boolean = False
        Dim aBlock2_Found As Boolean = False
        Dim aBlock3_Found As Boolean = False
        Dim aBlock4_Found As Boolean = False
        Dim Any_Missing As Boolean = False

        Dim ThisApplication As AcadApplication = ThisDrawing.Application
        ' These are late-bound Object variables, so members such as ActiveDocument, blocks and
        ' name are resolved at run time.
        Dim AeccADSK As Object
        Dim oBlock As Object
        Dim lmddStyles As String
        Dim AeccDoc As Object
        Dim AeccDb As Object


        'Create an instance of the Autodesk Land Desktop object
        AeccADSK = ThisApplication.GetInterfaceObject("AeccXUiLand.AeccApplication.13.3")

        'Check that the creation succeded and has a value here
        If AeccADSK Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.13.3, exit.")
            Exit Sub
        End If

        'Get a pointer to the current active document
        AeccDoc = AeccADSK.ActiveDocument

        'Get a pointer to the database of the active document
        AeccDb = AeccDoc.Database

        'Open General settings file
        Call Set_Paths_Registry()


        ' The load sequence has to run before the style lookup below, because that lookup reads
        ' Global_Settings.BA_Arrow and the LForm_Bay_Arrow_Styles array. Open_Settings_File is
        ' called both before and after the style loads.
        Call Open_Global_Settings()

        'Open Settings file
        Call Open_Settings_File()

        Call Save_Settings_File()

        Call Open_Label_Styles()

        Call Open_Table_Styles()

        Call Open_Bay_Arrow_Styles()

        Call Open_Settings_File()

        ' Left at its default of 0 unless a style name matches.
        Dim BayArrow_Num As Integer

        Dim InsertionPoint(2) As Double
        Dim r As Integer

        TextBox1.Text = ""
        TextBox1.Text = "Site Leveller Style Checks" & vbNewLine
        ' Check that the Label Style exists.
        For r = 0 To 122
            ' The loop does not exit on a match, so the last matching index wins. For example, if
            ' entries 5 and 40 both carry the configured name, BayArrow_Num ends as 40.
            If Global_Settings.BA_Arrow = LForm_Bay_Arrow_Styles(r).Bay_Arrow_Name Then
                ' If no style matches, this stays 0, and the block checks below are skipped.
                BayArrow_Num = r
                LabelStyle_Found = True
            End If
        Next

        If LabelStyle_Found = False Then
            TextBox1.Text = TextBox1.Text & vbNewLine & "Bay Arrow Style named '" & Global_Settings.BA_Arrow & "' not found."
            Any_Missing = True
        End If

        ' Reused as the found flag for aBlock. A missing style has no blocks to report.
        LabelStyle_Found = Any_Missing
        ' When the style was not found, all four flags start True, so the scan below can report
        ' nothing missing for it.
        aBlock2_Found = Any_Missing
        aBlock3_Found = Any_Missing
        aBlock4_Found = Any_Missing
        ' Check that the bay arrow blocks exist in the current drawing.
        For Each oBlock In AeccDoc.blocks
            If oBlock.name = LForm_Bay_Arrow_Styles(BayArrow_Num).aBlock Then
                LabelStyle_Found = True
            End If
            If oBlock.name = LForm_Bay_Arrow_Styles(BayArrow_Num).aBlock2 Then
                aBlock2_Found = True
            End If
            If oBlock.name = LForm_Bay_Arrow_Styles(BayArrow_Num).aBlock3 Then
                aBlock3_Found = True
            End If
            If oBlock.name = LForm_Bay_Arrow_Styles(BayArrow_Num).aBlock4 Then
                aBlock4_Found = True
            End If
        Next

        ' Only the Else branch acts: it appends the missing name and marks Any_Missing.
        If LabelStyle_Found = True Then
        Else
            TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & LForm_Bay_Arrow_Styles(BayArrow_Num).aBlock & "' not found."
            Any_Missing = True
        End If

        If aBlock2_Found = True Then
        Else
            TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & LForm_Bay_Arrow_Styles(BayArrow_Num).aBlock2 & "' not found."
            Any_Missing = True
        End If

        If aBlock3_Found = True Then
        Else
            TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & LForm_Bay_Arrow_Styles(BayArrow_Num).aBlock3 & "' not found."
            Any_Missing = True
        End If

        If aBlock4_Found = True Then
        Else
            TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & LForm_Bay_Arrow_Styles(BayArrow_Num).aBlock4 & "' not found."
            Any_Missing = True
        End If

        If Any_Missing = False Then

        End If

        ' The flags are cleared for the second scan, but Any_Missing keeps whatever the bay arrow
        ' checks set.
        LabelStyle_Found = False
        aBlock2_Found = False
        aBlock3_Found = False
        aBlock4_Found = False

        ' Check that the maxminO block exists in the current drawing.
        For Each oBlock In AeccDoc.blocks
            ' These four names come straight from Global_Settings, so this check does not depend
            ' on whether the style lookup succeeded.
            If oBlock.name = Global_Settings.MaxMin_Block Then
                LabelStyle_Found = True
            End If
            If oBlock.name = Global_Settings.MaxMin_Block2 Then
                aBlock2_Found = True
            End If
            If oBlock.name = Global_Settings.MaxMin_Block3 Then
                aBlock3_Found = True
            End If
            If oBlock.name = Global_Settings.MaxMin_Block4 Then
                aBlock4_Found = True
            End If
        Next

        If LabelStyle_Found = True Then
        Else
            TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & Global_Settings.MaxMin_Block & "' not found."
            Any_Missing = True
        End If

        If aBlock2_Found = True Then
        Else
            TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & Global_Settings.MaxMin_Block2 & "' not found."
            Any_Missing = True
        End If

        If aBlock3_Found = True Then
        Else
            TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & Global_Settings.MaxMin_Block3 & "' not found."
            Any_Missing = True
        End If

        If aBlock4_Found = True Then
        Else
            TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & Global_Settings.MaxMin_Block4 & "' not found."
            Any_Missing = True
        End If

        ' One or more missing style or block names is enough to reach the insert prompt and the
        ' settings reset.
        If Any_Missing = True Then

            Dim X As String = MsgBox("Site Leveller default styles have not been found. Would you like to insert the standard Site Leveller Blocks and Styles into the current DWG?", MsgBoxStyle.YesNo)
            If X = vbYes Then

                ' The path is Settings_Path joined with a Blocks folder and DefaultBlocks.dwg,
                ' using the platform's directory separator.
                lmddStyles = Settings_Path & System.IO.Path.DirectorySeparatorChar & "Blocks" & System.IO.Path.DirectorySeparatorChar & "DefaultBlocks.dwg"

                TextBox1.Text = TextBox1.Text & vbNewLine & vbNewLine & "Default Blocks added to current DWG."

                ' Inserting the whole DWG as a block at the origin, at scale 1 and rotation 0,
                ' adds its block definitions to the drawing.
                Dim lLabelBlock As AcadBlockReference = ThisDrawing.ModelSpace.InsertBlock(InsertionPoint, lmddStyles, 1, 1, 1, 0)

                ' The reference is removed at once, but the imported definitions stay in the
                ' drawing's block table.
                lLabelBlock.Delete()
            End If


            ' These resets run whenever something was missing, whether the user answered Yes or
            ' No.
            Global_Settings.Design_Surface_Styles = "No Display"
            Global_Settings.Volume_Surface_Styles = "No Display"
            Global_Settings.Final_Surface_Styles = "No Display"
            Global_Settings.MaxMin_Block = "Bay_Elevation"
            Global_Settings.MaxMin_Block2 = "Bay_Elevation"
            Global_Settings.MaxMin_Block3 = "Bay_Elevation"
            Global_Settings.MaxMin_Block4 = "Bay_Elevation"
            ' The reset values are saved first and then reopened, so the reload that follows
            ' starts from what was just written.
            Call Save_Global_Settings()
            Call Open_Global_Settings()
            'Open Settings file
            Call Open_Settings_File()

            Call Save_Settings_File()

            Call Open_Label_Styles()

            Call Open_Table_Styles()

            Call Open_Bay_Arrow_Styles()

            Call Open_Settings_File()

            ' The same load sequence runs in both branches. The settings form is initialized only
            ' after it, so it sees the reloaded values.
            Forms_Definition.frm_Settings.Init_Settings()
            Me.Close()
        Else
            Call Open_Global_Settings()
            'Open Settings file
            Call Open_Settings_File()

            Call Save_Settings_File()

            Call Open_Label_Styles()

            Call Open_Table_Styles()

            Call Open_Bay_Arrow_Styles()

            Call Open_Settings_File()

            Forms_Definition.frm_Settings.Init_Settings()
            Me.Close()

        End If

    End Sub


    Private Sub CommandButton5_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub GettingStarted_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' The fixed size is set again on every activation as well as on load, so any resize is
        ' undone when the form regains focus.
        Me.Height = 250
        Me.Width = 520
    End Sub

    Private Sub GettingStarted_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Height = 250
        Me.Width = 520
    End Sub
End Class
