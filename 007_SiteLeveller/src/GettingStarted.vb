' Startup check run from a button: it loads the saved settings and styles, then searches the
' active drawing's block table for the block names the configured bay arrow style and the four
' max/min elevation settings refer to, and lists every missing name in the text box. If anything
' is missing it offers to import a default blocks drawing, resets several global settings, and
' saves them. Either way the settings and style files are reloaded, the shared Settings form is
' refreshed from them, and this form closes.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Public Class GettingStarted

    ''' <summary>
    ''' Re-evaluated on each access, so it always wraps whichever drawing is active at that moment
    ''' as a COM AcadDocument.
    ''' </summary>
    Private ReadOnly Property ThisDrawing() As AcadDocument
        Get
            Return Autodesk.AutoCAD.ApplicationServices.DocumentExtension.GetAcadDocument(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument)
        End Get
    End Property

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim Ans As String

        Dim AcadApp As AcadApplication
        Dim iLand As Object
        Dim doc As Object
        Dim db As Object

        AcadApp = ThisDrawing.Application
        ' The Land application object supplies the ActiveDocument whose Blocks collection is
        ' searched below, through late binding; a Nothing result ends the handler with only a
        ' message.
        iLand = AcadApp.GetInterfaceObject("AeccXUiLand.AeccApplication.10.3")

        If iLand Is Nothing Then
            MsgBox("Error creating AeccXUiLand.AeccApplication.10.3, exit.")
        Else
            doc = iLand.ActiveDocument
            db = doc.Database


            ' The settings, label, table and bay arrow styles must all be loaded before the
            ' lookups below, which read Global_Settings and LForm_Bay_Arrow_Styles.
            Call Set_Paths_Registry()
            Call Open_Global_Settings()
            Call Open_Settings_File()
            Call Save_Settings_File()
            Call Open_Label_Styles()
            Call Open_Table_Styles()
            Call Open_Bay_Arrow_Styles()
            Call Open_Settings_File()
            Dim Pt(2) As Double
            Dim FOUND As Boolean
            Dim MyBlock As Object
            Dim NewRef As AcadBlockReference
            Dim FileName As String
            Dim Index As Short
            Dim x As Boolean
            Dim x2 As Boolean
            Dim x3 As Boolean
            Dim x4 As Boolean
            Dim SLC_BAY_Index As Integer
            Dim AddBlocks As Boolean
            TextBox1.Text = ""
            TextBox1.Text = "Site Leveller Style Checks" & vbNewLine
            ' Scans indexes 0 to 122, so the style array needs at least 123 entries; with no Exit
            ' For the last matching entry wins, and with no match SLC_BAY_Index stays 0.
            For Index = 0 To 122
                If Global_Settings.BA_Arrow = LForm_Bay_Arrow_Styles(Index).Bay_Arrow_Name Then
                    SLC_BAY_Index = Index
                    FOUND = True
                End If

            Next Index
            If FOUND = False Then
                TextBox1.Text = TextBox1.Text & vbNewLine & "Bay Arrow Style named '" & Global_Settings.BA_Arrow & "' not found."
                AddBlocks = True
            End If
            ' When the style is missing these flags start True, so entry 0's blocks are not
            ' reported as missing; only the style name is. When it is found they start False and
            ' must be set by a matching block.
            x = Not FOUND
            x2 = Not FOUND
            x3 = Not FOUND
            x4 = Not FOUND
            For Each MyBlock In doc.blocks
                If MyBlock.name = LForm_Bay_Arrow_Styles(SLC_BAY_Index).aBlock Then
                    x = True
                End If
                If MyBlock.name = LForm_Bay_Arrow_Styles(SLC_BAY_Index).aBlock2 Then
                    x2 = True
                End If
                If MyBlock.name = LForm_Bay_Arrow_Styles(SLC_BAY_Index).aBlock3 Then
                    x3 = True
                End If
                If MyBlock.name = LForm_Bay_Arrow_Styles(SLC_BAY_Index).aBlock4 Then
                    x4 = True
                End If

            Next
            If x = True Then
                'yay
            Else
                'arrow
                TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & LForm_Bay_Arrow_Styles(SLC_BAY_Index).aBlock & "' not found."
                AddBlocks = True
            End If
            If x2 = True Then
                'yay
            Else
                'arrow
                TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & LForm_Bay_Arrow_Styles(SLC_BAY_Index).aBlock2 & "' not found."
                AddBlocks = True
            End If
            If x3 = True Then
                'yay
            Else
                'arrow
                TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & LForm_Bay_Arrow_Styles(SLC_BAY_Index).aBlock3 & "' not found."
                AddBlocks = True
            End If
            If x4 = True Then
                'yay
            Else
                'arrow
                TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & LForm_Bay_Arrow_Styles(SLC_BAY_Index).aBlock4 & "' not found."
                AddBlocks = True
            End If
            If AddBlocks = False Then
            End If
            Dim maxblk As Boolean
            Dim maxblk2 As Boolean
            Dim maxblk3 As Boolean
            Dim maxblk4 As Boolean
            maxblk = False
            maxblk2 = False
            maxblk3 = False
            maxblk4 = False
            ' A second pass, independent of the arrow style, checks the four max/min block names
            ' held in Global_Settings.
            For Each MyBlock In doc.blocks
                If MyBlock.name = Global_Settings.MaxMin_Block Then
                    maxblk = True
                End If
                If MyBlock.name = Global_Settings.MaxMin_Block2 Then
                    maxblk2 = True
                End If
                If MyBlock.name = Global_Settings.MaxMin_Block3 Then
                    maxblk3 = True
                End If
                If MyBlock.name = Global_Settings.MaxMin_Block4 Then
                    maxblk4 = True
                End If

            Next
            If maxblk = True Then
                'yay
            Else
                TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & Global_Settings.MaxMin_Block & "' not found."
                AddBlocks = True
            End If
            If maxblk2 = True Then
                'yay
            Else
                TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & Global_Settings.MaxMin_Block2 & "' not found."
                AddBlocks = True
            End If
            If maxblk3 = True Then
                'yay
            Else
                TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & Global_Settings.MaxMin_Block3 & "' not found."
                AddBlocks = True
            End If
            If maxblk4 = True Then
                'yay
            Else
                TextBox1.Text = TextBox1.Text & vbNewLine & "Block named '" & Global_Settings.MaxMin_Block4 & "' not found."
                AddBlocks = True
            End If
            ' Set when the style or any of the eight block names is missing; for example, a found
            ' style with all arrow blocks present but MaxMin_Block3 absent still writes one line
            ' and shows this prompt.
            If AddBlocks = True Then
                ' Only a Yes answer imports the blocks; the reset of settings below runs whatever
                ' the answer.
                Ans = MsgBox("Site Leveller default styles have not been found. Would you like to insert the standard Site Leveller Blocks and Styles into the current DWG?", vbYesNo)
                If Ans = vbYes Then
                    FileName = Settings_Path & "\Blocks\DefaultBlocks.dwg"
                    TextBox1.Text = TextBox1.Text & vbNewLine & vbNewLine & "Default Blocks added to current DWG."

                    ' Inserting the whole drawing file at the origin with unit scale and zero
                    ' rotation brings its block definitions into this drawing; deleting the
                    ' reference straight away leaves only those definitions behind.
                    NewRef = ThisDrawing.ModelSpace.InsertBlock(Pt, FileName, 1, 1, 1, 0)

                    NewRef.Delete()
                End If
                ' The three surface styles and all four max/min blocks are overwritten, but
                ' BA_Arrow is left as it was; saving and then reopening makes the values in memory
                ' match the file.
                Global_Settings.Design_Surface_Styles = "No Display"
                Global_Settings.Volume_Surface_Styles = "No Display"
                Global_Settings.Final_Surface_Styles = "No Display"
                Global_Settings.MaxMin_Block = "Bay_Elevation"
                Global_Settings.MaxMin_Block2 = "Bay_Elevation"
                Global_Settings.MaxMin_Block3 = "Bay_Elevation"
                Global_Settings.MaxMin_Block4 = "Bay_Elevation"
                Call Save_Global_Settings()
                Call Open_Global_Settings()

                Call Open_Settings_File()
                Call Save_Settings_File()
                Call Open_Label_Styles()
                Call Open_Table_Styles()
                Call Open_Bay_Arrow_Styles()
                Call Open_Settings_File()
                ' Refreshes the shared Settings form from the values just reloaded, before this
                ' form closes.
                Forms_Definition.frm_Settings.Init_Settings()
                Me.Close()

            Else
                ' Nothing was missing, so the same reload sequence runs without changing any
                ' settings.
                Call Open_Global_Settings()
                Call Open_Settings_File()
                Call Save_Settings_File()

                Call Open_Label_Styles()
                Call Open_Table_Styles()
                Call Open_Bay_Arrow_Styles()
                Call Open_Settings_File()
                Forms_Definition.frm_Settings.Init_Settings()

                Me.Close()
            End If
        End If
    End Sub
    Private Sub CommandButton5_Click(ByVal sender As Object, ByVal e As EventArgs)

        Me.Close()

    End Sub

    ''' <summary>
    ''' Together with the Load handler, forces the size back to 250 by 520 each time the form gains
    ''' focus, undoing any resize by the user.
    ''' </summary>
    Private Sub GettingStarted_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Height = 250
        Me.Width = 520
    End Sub

    Private Sub GettingStarted_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Height = 250
        Me.Width = 520
    End Sub
End Class
