<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Bay_Selection
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Bay_List As System.Windows.Forms.ListBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents CommandButton10 As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton4 As System.Windows.Forms.Button
    Public WithEvents CommandButton7 As System.Windows.Forms.Button
    Public WithEvents CommandButton8 As System.Windows.Forms.Button
    Public WithEvents CommandButton9 As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton12 As System.Windows.Forms.Button
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton16 As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.Bay_List = New System.Windows.Forms.ListBox
        Me.CommandButton12 = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.CommandButton8 = New System.Windows.Forms.Button
        Me.CommandButton10 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.CommandButton4 = New System.Windows.Forms.Button
        Me.CommandButton7 = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.CommandButton9 = New System.Windows.Forms.Button
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.CommandButton16 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        Me.Bay_List.BackColor = System.Drawing.SystemColors.Window
        Me.Bay_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bay_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_List.Location = New System.Drawing.Point(10, 16)
        Me.Bay_List.Name = "Bay_List"
        Me.Bay_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_List.Size = New System.Drawing.Size(279, 264)
        Me.Bay_List.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Bay_List, "Dbl-click to open Bay")
        Me.CommandButton12.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton12.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton12.Location = New System.Drawing.Point(10, 352)
        Me.CommandButton12.Name = "CommandButton12"
        Me.CommandButton12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton12.Size = New System.Drawing.Size(280, 27)
        Me.CommandButton12.TabIndex = 0
        Me.CommandButton12.Text = "Create Final Surface"
        Me.ToolTip1.SetToolTip(Me.CommandButton12, "Combine Bays into final TIN surface")
        Me.CommandButton12.UseVisualStyleBackColor = False
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Button2)
        Me.Frame1.Controls.Add(Me.Button1)
        Me.Frame1.Controls.Add(Me.CommandButton12)
        Me.Frame1.Controls.Add(Me.CommandButton8)
        Me.Frame1.Controls.Add(Me.Bay_List)
        Me.Frame1.Controls.Add(Me.CommandButton10)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(296, 424)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.CommandButton8.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton8.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton8.Location = New System.Drawing.Point(10, 319)
        Me.CommandButton8.Name = "CommandButton8"
        Me.CommandButton8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton8.Size = New System.Drawing.Size(280, 27)
        Me.CommandButton8.TabIndex = 0
        Me.CommandButton8.Text = "Create New Bay (Feature Line)"
        Me.CommandButton8.UseVisualStyleBackColor = False
        Me.CommandButton10.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton10.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton10.Location = New System.Drawing.Point(9, 286)
        Me.CommandButton10.Name = "CommandButton10"
        Me.CommandButton10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton10.Size = New System.Drawing.Size(280, 27)
        Me.CommandButton10.TabIndex = 2
        Me.CommandButton10.Text = "Select Bay on Screen"
        Me.CommandButton10.UseVisualStyleBackColor = False
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(388, 240)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(232, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Note: Double-click entry to edit Bay"
        Me.CommandButton4.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton4.Image = Global.Forms_Definition.My.Resources.Resources._Exit
        Me.CommandButton4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton4.Location = New System.Drawing.Point(8, 438)
        Me.CommandButton4.Name = "CommandButton4"
        Me.CommandButton4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton4.Size = New System.Drawing.Size(97, 32)
        Me.CommandButton4.TabIndex = 1
        Me.CommandButton4.Text = "   Close"
        Me.CommandButton4.UseVisualStyleBackColor = False
        Me.CommandButton7.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton7.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton7.Location = New System.Drawing.Point(428, 506)
        Me.CommandButton7.Name = "CommandButton7"
        Me.CommandButton7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton7.Size = New System.Drawing.Size(280, 27)
        Me.CommandButton7.TabIndex = 2
        Me.CommandButton7.Text = "Edit Bay"
        Me.CommandButton7.UseVisualStyleBackColor = False
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.CommandButton9)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(352, 284)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(296, 72)
        Me.Frame2.TabIndex = 3
        Me.Frame2.TabStop = False
        Me.CommandButton9.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton9.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton9.Location = New System.Drawing.Point(10, 43)
        Me.CommandButton9.Name = "CommandButton9"
        Me.CommandButton9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton9.Size = New System.Drawing.Size(280, 27)
        Me.CommandButton9.TabIndex = 1
        Me.CommandButton9.Text = "Create New Bay (Surface)"
        Me.CommandButton9.UseVisualStyleBackColor = False
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(342, 362)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(296, 48)
        Me.Frame3.TabIndex = 4
        Me.Frame3.TabStop = False
        Me.CommandButton16.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton16.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton16.Image = Global.Forms_Definition.My.Resources.Resources._Erase
        Me.CommandButton16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton16.Location = New System.Drawing.Point(192, 438)
        Me.CommandButton16.Name = "CommandButton16"
        Me.CommandButton16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton16.Size = New System.Drawing.Size(112, 32)
        Me.CommandButton16.TabIndex = 5
        Me.CommandButton16.Text = "  Delete Bay(s)"
        Me.CommandButton16.UseVisualStyleBackColor = False
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(10, 385)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(140, 27)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Combine Bays"
        Me.ToolTip1.SetToolTip(Me.Button1, "Combine Bays into single Bay")
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(156, 385)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(133, 27)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Split Bay"
        Me.ToolTip1.SetToolTip(Me.Button2, "Combine Bays into single Bay")
        Me.Button2.UseVisualStyleBackColor = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(310, 477)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CommandButton4)
        Me.Controls.Add(Me.CommandButton7)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.CommandButton16)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 19)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Bay_Selection"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bay Selection"
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button
#End Region
End Class
