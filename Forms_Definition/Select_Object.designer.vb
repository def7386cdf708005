<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Select_Object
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    Public WithEvents Object_List As System.Windows.Forms.ComboBox
    Public WithEvents CommandButton2 As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton5 As System.Windows.Forms.Button
    Public WithEvents CommandButton6 As System.Windows.Forms.Button
    Public WithEvents aSource As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Object_List = New System.Windows.Forms.ComboBox()
        Me.CommandButton5 = New System.Windows.Forms.Button()
        Me.CommandButton6 = New System.Windows.Forms.Button()
        Me.aSource = New System.Windows.Forms.Label()
        Me.CommandButton2 = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Object_List)
        Me.Frame1.Controls.Add(Me.CommandButton2)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(264, 48)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'Object_List
        '
        Me.Object_List.BackColor = System.Drawing.SystemColors.Window
        Me.Object_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Object_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Object_List.Location = New System.Drawing.Point(10, 16)
        Me.Object_List.Name = "Object_List"
        Me.Object_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Object_List.Size = New System.Drawing.Size(208, 21)
        Me.Object_List.TabIndex = 0
        '
        'CommandButton5
        '
        Me.CommandButton5.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton5.Image = Global.Forms_Definition.My.Resources.Resources.Apply
        Me.CommandButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton5.Location = New System.Drawing.Point(8, 64)
        Me.CommandButton5.Name = "CommandButton5"
        Me.CommandButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton5.Size = New System.Drawing.Size(264, 32)
        Me.CommandButton5.TabIndex = 1
        Me.CommandButton5.Text = "   Create"
        Me.CommandButton5.UseVisualStyleBackColor = False
        '
        'CommandButton6
        '
        Me.CommandButton6.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton6.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton6.Image = Global.Forms_Definition.My.Resources.Resources._Exit
        Me.CommandButton6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton6.Location = New System.Drawing.Point(8, 96)
        Me.CommandButton6.Name = "CommandButton6"
        Me.CommandButton6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton6.Size = New System.Drawing.Size(264, 32)
        Me.CommandButton6.TabIndex = 2
        Me.CommandButton6.Text = "    Close"
        Me.CommandButton6.UseVisualStyleBackColor = False
        '
        'aSource
        '
        Me.aSource.BackColor = System.Drawing.SystemColors.Control
        Me.aSource.Cursor = System.Windows.Forms.Cursors.Default
        Me.aSource.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aSource.Location = New System.Drawing.Point(80, 224)
        Me.aSource.Name = "aSource"
        Me.aSource.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aSource.Size = New System.Drawing.Size(136, 24)
        Me.aSource.TabIndex = 3
        '
        'CommandButton2
        '
        Me.CommandButton2.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton2.Image = Global.Forms_Definition.My.Resources.Resources.icon_picker
        Me.CommandButton2.Location = New System.Drawing.Point(226, 16)
        Me.CommandButton2.Name = "CommandButton2"
        Me.CommandButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton2.Size = New System.Drawing.Size(27, 24)
        Me.CommandButton2.TabIndex = 1
        Me.CommandButton2.UseVisualStyleBackColor = False
        '
        'Select_Object
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(279, 136)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.CommandButton5)
        Me.Controls.Add(Me.CommandButton6)
        Me.Controls.Add(Me.aSource)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 19)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Select_Object"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Object"
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
