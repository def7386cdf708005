<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Create_Final_Surface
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
	Public WithEvents Bay_List As System.Windows.Forms.ComboBox
	Public WithEvents CommandButton15 As System.Windows.Forms.Button
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents CommandButton16 As System.Windows.Forms.Button
	Public WithEvents CommandButton35 As System.Windows.Forms.Button
	Public WithEvents CommandButton36 As System.Windows.Forms.Button
	Public WithEvents Site_List As System.Windows.Forms.ComboBox
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents CommandButton17 As System.Windows.Forms.Button
	Public WithEvents CommandButton4 As System.Windows.Forms.Button
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents Final_Surface_Name As System.Windows.Forms.TextBox
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.Final_Surface = New System.Windows.Forms.ListView
		Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
		Me.Bay_List = New System.Windows.Forms.ComboBox
		Me.CommandButton15 = New System.Windows.Forms.Button
		Me.Label16 = New System.Windows.Forms.Label
		Me.CommandButton16 = New System.Windows.Forms.Button
		Me.CommandButton35 = New System.Windows.Forms.Button
		Me.CommandButton36 = New System.Windows.Forms.Button
		Me.Site_List = New System.Windows.Forms.ComboBox
		Me.Label18 = New System.Windows.Forms.Label
		Me.CommandButton17 = New System.Windows.Forms.Button
		Me.CommandButton4 = New System.Windows.Forms.Button
		Me.Frame5 = New System.Windows.Forms.GroupBox
		Me.Label17 = New System.Windows.Forms.Label
		Me.Final_Surface_Name = New System.Windows.Forms.TextBox
		Me.Frame4.SuspendLayout()
		Me.Frame5.SuspendLayout()
		Me.SuspendLayout()
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.SystemColors.Control
		Me.Frame4.Controls.Add(Me.Final_Surface)
		Me.Frame4.Controls.Add(Me.Bay_List)
		Me.Frame4.Controls.Add(Me.CommandButton15)
		Me.Frame4.Controls.Add(Me.Label16)
		Me.Frame4.Controls.Add(Me.CommandButton16)
		Me.Frame4.Controls.Add(Me.CommandButton35)
		Me.Frame4.Controls.Add(Me.CommandButton36)
		Me.Frame4.Controls.Add(Me.Site_List)
		Me.Frame4.Controls.Add(Me.Label18)
		Me.Frame4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(8, 72)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(616, 328)
		Me.Frame4.TabIndex = 0
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "Bay Selection"
		'
		'Final_Surface
		'
		Me.Final_Surface.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13})
		Me.Final_Surface.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Final_Surface.FullRowSelect = True
		Me.Final_Surface.Location = New System.Drawing.Point(13, 83)
		Me.Final_Surface.Name = "Final_Surface"
		Me.Final_Surface.Size = New System.Drawing.Size(589, 199)
		Me.Final_Surface.TabIndex = 33
		Me.Final_Surface.UseCompatibleStateImageBehavior = False
		Me.Final_Surface.View = System.Windows.Forms.View.Details
		'
		'ColumnHeader13
		'
		Me.ColumnHeader13.Text = "Bay"
		Me.ColumnHeader13.Width = 200
		'
		'Bay_List
		'
		Me.Bay_List.BackColor = System.Drawing.SystemColors.Window
		Me.Bay_List.Cursor = System.Windows.Forms.Cursors.Default
		Me.Bay_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Bay_List.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Bay_List.Location = New System.Drawing.Point(90, 56)
		Me.Bay_List.Name = "Bay_List"
		Me.Bay_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Bay_List.Size = New System.Drawing.Size(419, 21)
		Me.Bay_List.TabIndex = 0
		'
		'CommandButton15
		'
		Me.CommandButton15.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton15.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton15.Image = Global.Forms_Definition.My.Resources.Resources.Add
		Me.CommandButton15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton15.Location = New System.Drawing.Point(10, 288)
		Me.CommandButton15.Name = "CommandButton15"
		Me.CommandButton15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton15.Size = New System.Drawing.Size(80, 27)
		Me.CommandButton15.TabIndex = 1
		Me.CommandButton15.Text = "   Add"
		Me.CommandButton15.UseVisualStyleBackColor = False
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.SystemColors.Control
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Location = New System.Drawing.Point(18, 56)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(72, 16)
		Me.Label16.TabIndex = 2
		Me.Label16.Text = "Bay:"
		'
		'CommandButton16
		'
		Me.CommandButton16.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton16.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton16.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		Me.CommandButton16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton16.Location = New System.Drawing.Point(96, 288)
		Me.CommandButton16.Name = "CommandButton16"
		Me.CommandButton16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton16.Size = New System.Drawing.Size(89, 27)
		Me.CommandButton16.TabIndex = 4
		Me.CommandButton16.Text = "   Remove"
		Me.CommandButton16.UseVisualStyleBackColor = False
		'
		'CommandButton35
		'
		Me.CommandButton35.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton35.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton35.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton35.Image = Global.Forms_Definition.My.Resources.Resources.Add
		Me.CommandButton35.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton35.Location = New System.Drawing.Point(515, 49)
		Me.CommandButton35.Name = "CommandButton35"
		Me.CommandButton35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton35.Size = New System.Drawing.Size(87, 27)
		Me.CommandButton35.TabIndex = 5
		Me.CommandButton35.Text = "   Add All"
		Me.CommandButton35.UseVisualStyleBackColor = False
		'
		'CommandButton36
		'
		Me.CommandButton36.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton36.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton36.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton36.Image = Global.Forms_Definition.My.Resources.Resources.Add
		Me.CommandButton36.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton36.Location = New System.Drawing.Point(515, 17)
		Me.CommandButton36.Name = "CommandButton36"
		Me.CommandButton36.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton36.Size = New System.Drawing.Size(87, 27)
		Me.CommandButton36.TabIndex = 6
		Me.CommandButton36.Text = "   Add Site"
		Me.CommandButton36.UseVisualStyleBackColor = False
		'
		'Site_List
		'
		Me.Site_List.BackColor = System.Drawing.SystemColors.Window
		Me.Site_List.Cursor = System.Windows.Forms.Cursors.Default
		Me.Site_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Site_List.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Site_List.Location = New System.Drawing.Point(90, 24)
		Me.Site_List.Name = "Site_List"
		Me.Site_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Site_List.Size = New System.Drawing.Size(419, 21)
		Me.Site_List.TabIndex = 7
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.SystemColors.Control
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(18, 24)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(72, 16)
		Me.Label18.TabIndex = 8
		Me.Label18.Text = "Site:"
		'
		'CommandButton17
		'
		Me.CommandButton17.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton17.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton17.Image = Global.Forms_Definition.My.Resources.Resources.Apply
		Me.CommandButton17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton17.Location = New System.Drawing.Point(476, 408)
		Me.CommandButton17.Name = "CommandButton17"
		Me.CommandButton17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton17.Size = New System.Drawing.Size(148, 32)
		Me.CommandButton17.TabIndex = 2
		Me.CommandButton17.Text = "   Build Final Surface"
		Me.CommandButton17.UseVisualStyleBackColor = False
		'
		'CommandButton4
		'
		Me.CommandButton4.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton4.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton4.Image = Global.Forms_Definition.My.Resources.Resources._Exit
		Me.CommandButton4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CommandButton4.Location = New System.Drawing.Point(8, 408)
		Me.CommandButton4.Name = "CommandButton4"
		Me.CommandButton4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton4.Size = New System.Drawing.Size(101, 32)
		Me.CommandButton4.TabIndex = 1
		Me.CommandButton4.Text = "   Close"
		Me.CommandButton4.UseVisualStyleBackColor = False
		'
		'Frame5
		'
		Me.Frame5.BackColor = System.Drawing.SystemColors.Control
		Me.Frame5.Controls.Add(Me.Label17)
		Me.Frame5.Controls.Add(Me.Final_Surface_Name)
		Me.Frame5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame5.Location = New System.Drawing.Point(8, 8)
		Me.Frame5.Name = "Frame5"
		Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame5.Size = New System.Drawing.Size(616, 56)
		Me.Frame5.TabIndex = 3
		Me.Frame5.TabStop = False
		Me.Frame5.Text = "Final Surface Name"
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.SystemColors.Control
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.Location = New System.Drawing.Point(10, 24)
		Me.Label17.Name = "Label17"
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.Size = New System.Drawing.Size(58, 21)
		Me.Label17.TabIndex = 0
		Me.Label17.Text = "Name:"
		'
		'Final_Surface_Name
		'
		Me.Final_Surface_Name.AcceptsReturn = True
		Me.Final_Surface_Name.BackColor = System.Drawing.SystemColors.Window
		Me.Final_Surface_Name.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Final_Surface_Name.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Final_Surface_Name.Location = New System.Drawing.Point(74, 24)
		Me.Final_Surface_Name.MaxLength = 0
		Me.Final_Surface_Name.Name = "Final_Surface_Name"
		Me.Final_Surface_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Final_Surface_Name.Size = New System.Drawing.Size(528, 21)
		Me.Final_Surface_Name.TabIndex = 1
		Me.Final_Surface_Name.Text = "Final"
		'
		'Create_Final_Surface
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(631, 448)
		Me.Controls.Add(Me.Frame4)
		Me.Controls.Add(Me.CommandButton17)
		Me.Controls.Add(Me.CommandButton4)
		Me.Controls.Add(Me.Frame5)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 19)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Create_Final_Surface"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Create Final Surface"
		Me.Frame4.ResumeLayout(False)
		Me.Frame5.ResumeLayout(False)
		Me.Frame5.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Final_Surface As System.Windows.Forms.ListView
	Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
#End Region 
End Class
