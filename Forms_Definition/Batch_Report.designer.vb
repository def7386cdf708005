<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Batch_Report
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
	Public WithEvents CommandButton17 As System.Windows.Forms.Button
    Public WithEvents CommandButton18 As System.Windows.Forms.Button
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents Bay_Select As System.Windows.Forms.ComboBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton5 As System.Windows.Forms.Button
    Public WithEvents BS As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.CommandButton18 = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Button7 = New System.Windows.Forms.Button
		Me.Button6 = New System.Windows.Forms.Button
		Me.Button5 = New System.Windows.Forms.Button
		Me.Button4 = New System.Windows.Forms.Button
		Me.Button3 = New System.Windows.Forms.Button
		Me.Button2 = New System.Windows.Forms.Button
		Me.Button1 = New System.Windows.Forms.Button
		Me.Batch_Output = New System.Windows.Forms.ListView
		Me.ColumnHeader27 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
		Me.CommandButton17 = New System.Windows.Forms.Button
		Me.Label52 = New System.Windows.Forms.Label
		Me.Bay_Select = New System.Windows.Forms.ComboBox
		Me.BS = New System.Windows.Forms.Label
		Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
		Me.CommandButton5 = New System.Windows.Forms.Button
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
		Me.L2 = New System.Windows.Forms.CheckBox
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.CommandButton18.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton18.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton18.Image = Global.Forms_Definition.My.Resources.Resources.Report
		Me.CommandButton18.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton18.Location = New System.Drawing.Point(198, 15)
		Me.CommandButton18.Name = "CommandButton18"
		Me.CommandButton18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton18.Size = New System.Drawing.Size(98, 27)
		Me.CommandButton18.TabIndex = 2
		Me.CommandButton18.Text = "   Export"
		Me.CommandButton18.UseVisualStyleBackColor = False
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.L2)
		Me.Frame1.Controls.Add(Me.Button7)
		Me.Frame1.Controls.Add(Me.Button6)
		Me.Frame1.Controls.Add(Me.Button5)
		Me.Frame1.Controls.Add(Me.Button4)
		Me.Frame1.Controls.Add(Me.Button3)
		Me.Frame1.Controls.Add(Me.Button2)
		Me.Frame1.Controls.Add(Me.Button1)
		Me.Frame1.Controls.Add(Me.Batch_Output)
		Me.Frame1.Controls.Add(Me.CommandButton17)
		Me.Frame1.Controls.Add(Me.CommandButton18)
		Me.Frame1.Controls.Add(Me.Label52)
		Me.Frame1.Controls.Add(Me.Bay_Select)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 8)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(1132, 632)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		Me.Button7.BackColor = System.Drawing.SystemColors.Control
		Me.Button7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button7.Image = Global.Forms_Definition.My.Resources.Resources.Save
		Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Button7.Location = New System.Drawing.Point(104, 15)
		Me.Button7.Name = "Button7"
		Me.Button7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button7.Size = New System.Drawing.Size(88, 27)
		Me.Button7.TabIndex = 102
		Me.Button7.Text = "   Save"
		Me.Button7.UseVisualStyleBackColor = False
		Me.Button6.BackColor = System.Drawing.SystemColors.Control
		Me.Button6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button6.Image = Global.Forms_Definition.My.Resources.Resources.Folder
		Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Button6.Location = New System.Drawing.Point(10, 15)
		Me.Button6.Name = "Button6"
		Me.Button6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button6.Size = New System.Drawing.Size(88, 27)
		Me.Button6.TabIndex = 101
		Me.Button6.Text = "   Open"
		Me.Button6.UseVisualStyleBackColor = False
		Me.Button5.BackColor = System.Drawing.SystemColors.Control
		Me.Button5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button5.Image = Global.Forms_Definition.My.Resources.Resources.Modify
		Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Button5.Location = New System.Drawing.Point(178, 592)
		Me.Button5.Name = "Button5"
		Me.Button5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button5.Size = New System.Drawing.Size(90, 27)
		Me.Button5.TabIndex = 100
		Me.Button5.Text = "   Override"
		Me.Button5.UseVisualStyleBackColor = False
		Me.Button4.BackColor = System.Drawing.SystemColors.Control
		Me.Button4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button4.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Button4.Location = New System.Drawing.Point(87, 592)
		Me.Button4.Name = "Button4"
		Me.Button4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button4.Size = New System.Drawing.Size(85, 27)
		Me.Button4.TabIndex = 99
		Me.Button4.Text = "   Delete "
		Me.Button4.UseVisualStyleBackColor = False
		Me.Button3.BackColor = System.Drawing.SystemColors.Control
		Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button3.Image = Global.Forms_Definition.My.Resources.Resources.Up
		Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Button3.Location = New System.Drawing.Point(1064, 15)
		Me.Button3.Name = "Button3"
		Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button3.Size = New System.Drawing.Size(28, 27)
		Me.Button3.TabIndex = 98
		Me.Button3.UseVisualStyleBackColor = False
		Me.Button2.BackColor = System.Drawing.SystemColors.Control
		Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button2.Image = Global.Forms_Definition.My.Resources.Resources.Down
		Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Button2.Location = New System.Drawing.Point(1098, 15)
		Me.Button2.Name = "Button2"
		Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button2.Size = New System.Drawing.Size(28, 27)
		Me.Button2.TabIndex = 97
		Me.Button2.UseVisualStyleBackColor = False
		Me.Button1.BackColor = System.Drawing.SystemColors.Control
		Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button1.Image = Global.Forms_Definition.My.Resources.Resources.Add
		Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Button1.Location = New System.Drawing.Point(10, 592)
		Me.Button1.Name = "Button1"
		Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button1.Size = New System.Drawing.Size(71, 27)
		Me.Button1.TabIndex = 95
		Me.Button1.Text = "   Add"
		Me.Button1.UseVisualStyleBackColor = False
		Me.Batch_Output.CheckBoxes = True
		Me.Batch_Output.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader27, Me.ColumnHeader1, Me.ColumnHeader13, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader12, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11})
		Me.Batch_Output.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Batch_Output.FullRowSelect = True
		Me.Batch_Output.LabelEdit = True
		Me.Batch_Output.LabelWrap = False
		Me.Batch_Output.Location = New System.Drawing.Point(10, 46)
		Me.Batch_Output.Name = "Batch_Output"
		Me.Batch_Output.Size = New System.Drawing.Size(1116, 540)
		Me.Batch_Output.TabIndex = 34
		Me.Batch_Output.UseCompatibleStateImageBehavior = False
		Me.Batch_Output.View = System.Windows.Forms.View.Details
		Me.ColumnHeader27.Text = "Bay"
		Me.ColumnHeader27.Width = 100
		Me.ColumnHeader1.Text = "Grade %"
		Me.ColumnHeader1.Width = 80
		Me.ColumnHeader13.Text = "Slope 1:?"
		Me.ColumnHeader13.Width = 80
		Me.ColumnHeader2.Text = "Max Z"
		Me.ColumnHeader2.Width = 80
		Me.ColumnHeader3.Text = "Min Z"
		Me.ColumnHeader3.Width = 80
		Me.ColumnHeader12.Text = "Bearing"
		Me.ColumnHeader12.Width = 80
		Me.ColumnHeader4.Text = "Total Cut"
		Me.ColumnHeader4.Width = 80
		Me.ColumnHeader5.Text = "Total Fill"
		Me.ColumnHeader5.Width = 80
		Me.ColumnHeader6.Text = "Cut/Ha"
		Me.ColumnHeader6.Width = 80
		Me.ColumnHeader7.Text = "Topsoil Rem."
		Me.ColumnHeader7.Width = 80
		Me.ColumnHeader8.Text = "Topsoil Reinst."
		Me.ColumnHeader8.Width = 80
		Me.ColumnHeader9.Text = "Haulage"
		Me.ColumnHeader9.Width = 80
		Me.ColumnHeader10.Text = "ABS"
		Me.ColumnHeader10.Width = 0
		Me.ColumnHeader11.Text = "Notes"
		Me.ColumnHeader11.Width = 120
		Me.CommandButton17.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton17.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton17.Image = Global.Forms_Definition.My.Resources.Resources.Apply
		Me.CommandButton17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton17.Location = New System.Drawing.Point(939, 592)
		Me.CommandButton17.Name = "CommandButton17"
		Me.CommandButton17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton17.Size = New System.Drawing.Size(187, 27)
		Me.CommandButton17.TabIndex = 1
		Me.CommandButton17.Text = "   Apply Selected To Bay(s)"
		Me.CommandButton17.UseVisualStyleBackColor = False
		Me.Label52.BackColor = System.Drawing.SystemColors.Control
		Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label52.Location = New System.Drawing.Point(869, 22)
		Me.Label52.Name = "Label52"
		Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label52.Size = New System.Drawing.Size(64, 16)
		Me.Label52.TabIndex = 3
		Me.Label52.Text = "Bay Select:"
		Me.Bay_Select.BackColor = System.Drawing.SystemColors.Window
		Me.Bay_Select.Cursor = System.Windows.Forms.Cursors.Default
		Me.Bay_Select.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Bay_Select.Location = New System.Drawing.Point(939, 19)
		Me.Bay_Select.Name = "Bay_Select"
		Me.Bay_Select.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Bay_Select.Size = New System.Drawing.Size(120, 21)
		Me.Bay_Select.TabIndex = 4
		Me.Bay_Select.Text = "Best Alternative"
		Me.BS.BackColor = System.Drawing.SystemColors.Control
		Me.BS.Cursor = System.Windows.Forms.Cursors.Default
		Me.BS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BS.Location = New System.Drawing.Point(56, 816)
		Me.BS.Name = "BS"
		Me.BS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BS.Size = New System.Drawing.Size(224, 24)
		Me.BS.TabIndex = 2
		Me.BS.Text = "Best Fit"
		Me.CommandButton5.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton5.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton5.Image = Global.Forms_Definition.My.Resources.Resources._Exit
		Me.CommandButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton5.Location = New System.Drawing.Point(8, 646)
		Me.CommandButton5.Name = "CommandButton5"
		Me.CommandButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton5.Size = New System.Drawing.Size(98, 32)
		Me.CommandButton5.TabIndex = 1
		Me.CommandButton5.Text = "   Close"
		Me.CommandButton5.UseVisualStyleBackColor = False
		Me.OpenFileDialog1.FileName = "OpenFileDialog1"
		Me.L2.BackColor = System.Drawing.SystemColors.Control
		Me.L2.Checked = True
		Me.L2.CheckState = System.Windows.Forms.CheckState.Checked
		Me.L2.Cursor = System.Windows.Forms.Cursors.Default
		Me.L2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.L2.Location = New System.Drawing.Point(302, 19)
		Me.L2.Name = "L2"
		Me.L2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.L2.Size = New System.Drawing.Size(291, 21)
		Me.L2.TabIndex = 103
		Me.L2.Text = "Include Headings on Export"
		Me.L2.UseVisualStyleBackColor = False
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(1146, 685)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.CommandButton5)
		Me.Controls.Add(Me.BS)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 19)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Batch_Report"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Batch Report"
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Batch_Output As System.Windows.Forms.ListView
	Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
	Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
	Public WithEvents Button1 As System.Windows.Forms.Button
	Public WithEvents Button2 As System.Windows.Forms.Button
	Public WithEvents Button3 As System.Windows.Forms.Button
	Public WithEvents Button4 As System.Windows.Forms.Button
	Public WithEvents Button5 As System.Windows.Forms.Button
	Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
	Public WithEvents Button7 As System.Windows.Forms.Button
	Public WithEvents Button6 As System.Windows.Forms.Button
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Public WithEvents L2 As System.Windows.Forms.CheckBox
#End Region
End Class
