<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Define_NS
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents Surface_List As System.Windows.Forms.ComboBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents CommandButton5 As System.Windows.Forms.Button
	Public WithEvents CommandButton6 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Surface_List = New System.Windows.Forms.ComboBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.CommandButton5 = New System.Windows.Forms.Button
		Me.CommandButton6 = New System.Windows.Forms.Button
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Surface_List)
		Me.Frame1.Controls.Add(Label1)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 8)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(264, 80)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		Me.Surface_List.BackColor = System.Drawing.SystemColors.Window
		Me.Surface_List.Cursor = System.Windows.Forms.Cursors.Default
		Me.Surface_List.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Surface_List.Location = New System.Drawing.Point(10, 16)
		Me.Surface_List.Name = "Surface_List"
		Me.Surface_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Surface_List.Size = New System.Drawing.Size(248, 21)
		Me.Surface_List.TabIndex = 0
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(18, 40)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(240, 32)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "A defined Natural Surface has ""n-"" written in the Description Field."
		Me.CommandButton5.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton5.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton5.Image = My.Resources.Resources.Apply
		Me.CommandButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton5.Location = New System.Drawing.Point(8, 96)
		Me.CommandButton5.Name = "CommandButton5"
		Me.CommandButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton5.Size = New System.Drawing.Size(264, 32)
		Me.CommandButton5.TabIndex = 1
		Me.CommandButton5.Text = "   Define"
		Me.CommandButton5.UseVisualStyleBackColor = False
		Me.CommandButton6.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton6.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton6.Image = My.Resources.Resources._Exit
		Me.CommandButton6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton6.Location = New System.Drawing.Point(8, 128)
		Me.CommandButton6.Name = "CommandButton6"
		Me.CommandButton6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton6.Size = New System.Drawing.Size(264, 32)
		Me.CommandButton6.TabIndex = 2
		Me.CommandButton6.Text = "    Close"
		Me.CommandButton6.UseVisualStyleBackColor = False
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(281, 168)
		Me.Controls.Add(Frame1)
		Me.Controls.Add(CommandButton5)
		Me.Controls.Add(CommandButton6)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 19)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Define_NS"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Define NS"
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
