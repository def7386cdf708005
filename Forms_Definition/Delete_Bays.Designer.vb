<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Delete_Bays
	Inherits System.Windows.Forms.Form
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
    Public WithEvents CommandButton16 As System.Windows.Forms.Button
    Public WithEvents Site_List As System.Windows.Forms.ComboBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents CommandButton17 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.CommandButton16 = New System.Windows.Forms.Button
		Me.Site_List = New System.Windows.Forms.ComboBox
		Me.Label18 = New System.Windows.Forms.Label
		Me.CommandButton17 = New System.Windows.Forms.Button
		Me.CommandButton4 = New System.Windows.Forms.Button
		Me.ListBox1 = New System.Windows.Forms.ListBox
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(CommandButton16)
		Me.Frame1.Controls.Add(Site_List)
		Me.Frame1.Controls.Add(Label18)
		Me.Frame1.Controls.Add(CommandButton17)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 8)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(368, 120)
		Me.Frame1.TabIndex = 1
		Me.Frame1.TabStop = False
		Me.CommandButton16.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton16.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton16.Image = My.Resources.Resources._Erase
		Me.CommandButton16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton16.Location = New System.Drawing.Point(10, 16)
		Me.CommandButton16.Name = "CommandButton16"
		Me.CommandButton16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton16.Size = New System.Drawing.Size(344, 27)
		Me.CommandButton16.TabIndex = 0
		Me.CommandButton16.Text = "   Delete Selected Bay"
		Me.CommandButton16.UseVisualStyleBackColor = False
		Me.Site_List.BackColor = System.Drawing.SystemColors.Window
		Me.Site_List.Cursor = System.Windows.Forms.Cursors.Default
		Me.Site_List.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Site_List.Location = New System.Drawing.Point(58, 56)
		Me.Site_List.Name = "Site_List"
		Me.Site_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Site_List.Size = New System.Drawing.Size(296, 21)
		Me.Site_List.TabIndex = 2
		Me.Label18.BackColor = System.Drawing.SystemColors.Control
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(10, 56)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(72, 16)
		Me.Label18.TabIndex = 1
		Me.Label18.Text = "Site:"
		Me.CommandButton17.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton17.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton17.Image = My.Resources.Resources._Erase
		Me.CommandButton17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton17.Location = New System.Drawing.Point(10, 88)
		Me.CommandButton17.Name = "CommandButton17"
		Me.CommandButton17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton17.Size = New System.Drawing.Size(344, 27)
		Me.CommandButton17.TabIndex = 3
		Me.CommandButton17.Text = "   Delete Bays in Site"
		Me.CommandButton17.UseVisualStyleBackColor = False
		Me.CommandButton4.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton4.Image = My.Resources.Resources._Exit
		Me.CommandButton4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton4.Location = New System.Drawing.Point(8, 136)
		Me.CommandButton4.Name = "CommandButton4"
		Me.CommandButton4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton4.Size = New System.Drawing.Size(107, 32)
		Me.CommandButton4.TabIndex = 0
		Me.CommandButton4.Text = "   Close"
		Me.CommandButton4.UseVisualStyleBackColor = False
		Me.ListBox1.BackColor = System.Drawing.SystemColors.Window
		Me.ListBox1.Cursor = System.Windows.Forms.Cursors.Default
		Me.ListBox1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ListBox1.Location = New System.Drawing.Point(382, 21)
		Me.ListBox1.Name = "ListBox1"
		Me.ListBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ListBox1.Size = New System.Drawing.Size(144, 147)
		Me.ListBox1.TabIndex = 2
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(380, 176)
		Me.Controls.Add(Frame1)
		Me.Controls.Add(CommandButton4)
		Me.Controls.Add(ListBox1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 19)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Delete_Bays"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Delete Bays"
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton4 As System.Windows.Forms.Button
    Public WithEvents ListBox1 As System.Windows.Forms.ListBox
#End Region 
End Class
