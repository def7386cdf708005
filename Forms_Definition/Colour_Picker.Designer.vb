Partial Class Colour_Picker
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose([Disposing] As Boolean)
		If [Disposing] Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose([Disposing])
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.c1 = New System.Windows.Forms.Button()
        Me.wR = New System.Windows.Forms.HScrollBar()
        Me.wG = New System.Windows.Forms.HScrollBar()
        Me.wB = New System.Windows.Forms.HScrollBar()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.xR = New System.Windows.Forms.TextBox()
        Me.xG = New System.Windows.Forms.TextBox()
        Me.xB = New System.Windows.Forms.TextBox()
        Me.g1 = New System.Windows.Forms.Button()
        Me.g2 = New System.Windows.Forms.Button()
        Me.g3 = New System.Windows.Forms.Button()
        Me.g4 = New System.Windows.Forms.Button()
        Me.g5 = New System.Windows.Forms.Button()
        Me.g6 = New System.Windows.Forms.Button()
        Me.g7 = New System.Windows.Forms.Button()
        Me.g8 = New System.Windows.Forms.Button()
        Me.g9 = New System.Windows.Forms.Button()
        Me.g10 = New System.Windows.Forms.Button()
        Me.g11 = New System.Windows.Forms.Button()
        Me.g22 = New System.Windows.Forms.Button()
        Me.g12 = New System.Windows.Forms.Button()
        Me.g13 = New System.Windows.Forms.Button()
        Me.g14 = New System.Windows.Forms.Button()
        Me.g15 = New System.Windows.Forms.Button()
        Me.g16 = New System.Windows.Forms.Button()
        Me.g17 = New System.Windows.Forms.Button()
        Me.g18 = New System.Windows.Forms.Button()
        Me.g19 = New System.Windows.Forms.Button()
        Me.g20 = New System.Windows.Forms.Button()
        Me.g21 = New System.Windows.Forms.Button()
        Me.Colour_Set = New System.Windows.Forms.CheckBox()
        Me.aR = New System.Windows.Forms.Label()
        Me.aG = New System.Windows.Forms.Label()
        Me.aB = New System.Windows.Forms.Label()
        Me.CommandButton4 = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.c1)
        Me.Frame1.Controls.Add(Me.wR)
        Me.Frame1.Controls.Add(Me.wG)
        Me.Frame1.Controls.Add(Me.wB)
        Me.Frame1.Controls.Add(Me.Label51)
        Me.Frame1.Controls.Add(Me.Label52)
        Me.Frame1.Controls.Add(Me.Label53)
        Me.Frame1.Controls.Add(Me.xR)
        Me.Frame1.Controls.Add(Me.xG)
        Me.Frame1.Controls.Add(Me.xB)
        Me.Frame1.Controls.Add(Me.g1)
        Me.Frame1.Controls.Add(Me.g2)
        Me.Frame1.Controls.Add(Me.g3)
        Me.Frame1.Controls.Add(Me.g4)
        Me.Frame1.Controls.Add(Me.g5)
        Me.Frame1.Controls.Add(Me.g6)
        Me.Frame1.Controls.Add(Me.g7)
        Me.Frame1.Controls.Add(Me.g8)
        Me.Frame1.Controls.Add(Me.g9)
        Me.Frame1.Controls.Add(Me.g10)
        Me.Frame1.Controls.Add(Me.g11)
        Me.Frame1.Controls.Add(Me.g22)
        Me.Frame1.Controls.Add(Me.g12)
        Me.Frame1.Controls.Add(Me.g13)
        Me.Frame1.Controls.Add(Me.g14)
        Me.Frame1.Controls.Add(Me.g15)
        Me.Frame1.Controls.Add(Me.g16)
        Me.Frame1.Controls.Add(Me.g17)
        Me.Frame1.Controls.Add(Me.g18)
        Me.Frame1.Controls.Add(Me.g19)
        Me.Frame1.Controls.Add(Me.g20)
        Me.Frame1.Controls.Add(Me.g21)
        Me.Frame1.Controls.Add(Me.Colour_Set)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(288, 240)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'c1
        '
        Me.c1.BackColor = System.Drawing.SystemColors.Control
        Me.c1.Cursor = System.Windows.Forms.Cursors.Default
        Me.c1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c1.Location = New System.Drawing.Point(10, 104)
        Me.c1.Name = "c1"
        Me.c1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c1.Size = New System.Drawing.Size(272, 40)
        Me.c1.TabIndex = 0
        Me.c1.UseVisualStyleBackColor = False
        '
        'wR
        '
        Me.wR.Cursor = System.Windows.Forms.Cursors.Default
        Me.wR.LargeChange = 1
        Me.wR.Location = New System.Drawing.Point(68, 24)
        Me.wR.Maximum = 255
        Me.wR.Name = "wR"
        Me.wR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.wR.Size = New System.Drawing.Size(166, 24)
        Me.wR.TabIndex = 1
        Me.wR.TabStop = True
        '
        'wG
        '
        Me.wG.Cursor = System.Windows.Forms.Cursors.Default
        Me.wG.LargeChange = 1
        Me.wG.Location = New System.Drawing.Point(68, 48)
        Me.wG.Maximum = 255
        Me.wG.Name = "wG"
        Me.wG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.wG.Size = New System.Drawing.Size(166, 24)
        Me.wG.TabIndex = 2
        Me.wG.TabStop = True
        '
        'wB
        '
        Me.wB.Cursor = System.Windows.Forms.Cursors.Default
        Me.wB.LargeChange = 1
        Me.wB.Location = New System.Drawing.Point(68, 72)
        Me.wB.Maximum = 255
        Me.wB.Name = "wB"
        Me.wB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.wB.Size = New System.Drawing.Size(166, 24)
        Me.wB.TabIndex = 3
        Me.wB.TabStop = True
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.SystemColors.Control
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(10, 24)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(44, 24)
        Me.Label51.TabIndex = 4
        Me.Label51.Text = "Red:"
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.SystemColors.Control
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(10, 48)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(55, 24)
        Me.Label52.TabIndex = 5
        Me.Label52.Text = "Green:"
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.SystemColors.Control
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(10, 72)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(55, 24)
        Me.Label53.TabIndex = 6
        Me.Label53.Text = "Blue:"
        '
        'xR
        '
        Me.xR.AcceptsReturn = True
        Me.xR.BackColor = System.Drawing.SystemColors.Window
        Me.xR.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.xR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.xR.Location = New System.Drawing.Point(242, 24)
        Me.xR.MaxLength = 0
        Me.xR.Name = "xR"
        Me.xR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.xR.Size = New System.Drawing.Size(40, 21)
        Me.xR.TabIndex = 7
        Me.xR.Text = "0"
        '
        'xG
        '
        Me.xG.AcceptsReturn = True
        Me.xG.BackColor = System.Drawing.SystemColors.Window
        Me.xG.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.xG.ForeColor = System.Drawing.SystemColors.WindowText
        Me.xG.Location = New System.Drawing.Point(242, 48)
        Me.xG.MaxLength = 0
        Me.xG.Name = "xG"
        Me.xG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.xG.Size = New System.Drawing.Size(40, 21)
        Me.xG.TabIndex = 8
        Me.xG.Text = "0"
        '
        'xB
        '
        Me.xB.AcceptsReturn = True
        Me.xB.BackColor = System.Drawing.SystemColors.Window
        Me.xB.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.xB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.xB.Location = New System.Drawing.Point(242, 72)
        Me.xB.MaxLength = 0
        Me.xB.Name = "xB"
        Me.xB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.xB.Size = New System.Drawing.Size(40, 21)
        Me.xB.TabIndex = 9
        Me.xB.Text = "0"
        '
        'g1
        '
        Me.g1.BackColor = System.Drawing.SystemColors.Control
        Me.g1.Cursor = System.Windows.Forms.Cursors.Default
        Me.g1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g1.Location = New System.Drawing.Point(10, 152)
        Me.g1.Name = "g1"
        Me.g1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g1.Size = New System.Drawing.Size(20, 20)
        Me.g1.TabIndex = 10
        Me.g1.UseVisualStyleBackColor = False
        '
        'g2
        '
        Me.g2.BackColor = System.Drawing.SystemColors.Control
        Me.g2.Cursor = System.Windows.Forms.Cursors.Default
        Me.g2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g2.Location = New System.Drawing.Point(34, 152)
        Me.g2.Name = "g2"
        Me.g2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g2.Size = New System.Drawing.Size(20, 20)
        Me.g2.TabIndex = 11
        Me.g2.UseVisualStyleBackColor = False
        '
        'g3
        '
        Me.g3.BackColor = System.Drawing.SystemColors.Control
        Me.g3.Cursor = System.Windows.Forms.Cursors.Default
        Me.g3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g3.Location = New System.Drawing.Point(58, 152)
        Me.g3.Name = "g3"
        Me.g3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g3.Size = New System.Drawing.Size(20, 20)
        Me.g3.TabIndex = 12
        Me.g3.UseVisualStyleBackColor = False
        '
        'g4
        '
        Me.g4.BackColor = System.Drawing.SystemColors.Control
        Me.g4.Cursor = System.Windows.Forms.Cursors.Default
        Me.g4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g4.Location = New System.Drawing.Point(82, 152)
        Me.g4.Name = "g4"
        Me.g4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g4.Size = New System.Drawing.Size(20, 20)
        Me.g4.TabIndex = 13
        Me.g4.UseVisualStyleBackColor = False
        '
        'g5
        '
        Me.g5.BackColor = System.Drawing.SystemColors.Control
        Me.g5.Cursor = System.Windows.Forms.Cursors.Default
        Me.g5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g5.Location = New System.Drawing.Point(106, 152)
        Me.g5.Name = "g5"
        Me.g5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g5.Size = New System.Drawing.Size(20, 20)
        Me.g5.TabIndex = 14
        Me.g5.UseVisualStyleBackColor = False
        '
        'g6
        '
        Me.g6.BackColor = System.Drawing.SystemColors.Control
        Me.g6.Cursor = System.Windows.Forms.Cursors.Default
        Me.g6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g6.Location = New System.Drawing.Point(130, 152)
        Me.g6.Name = "g6"
        Me.g6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g6.Size = New System.Drawing.Size(20, 20)
        Me.g6.TabIndex = 15
        Me.g6.UseVisualStyleBackColor = False
        '
        'g7
        '
        Me.g7.BackColor = System.Drawing.SystemColors.Control
        Me.g7.Cursor = System.Windows.Forms.Cursors.Default
        Me.g7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g7.Location = New System.Drawing.Point(154, 152)
        Me.g7.Name = "g7"
        Me.g7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g7.Size = New System.Drawing.Size(20, 20)
        Me.g7.TabIndex = 16
        Me.g7.UseVisualStyleBackColor = False
        '
        'g8
        '
        Me.g8.BackColor = System.Drawing.SystemColors.Control
        Me.g8.Cursor = System.Windows.Forms.Cursors.Default
        Me.g8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g8.Location = New System.Drawing.Point(178, 152)
        Me.g8.Name = "g8"
        Me.g8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g8.Size = New System.Drawing.Size(20, 20)
        Me.g8.TabIndex = 17
        Me.g8.UseVisualStyleBackColor = False
        '
        'g9
        '
        Me.g9.BackColor = System.Drawing.SystemColors.Control
        Me.g9.Cursor = System.Windows.Forms.Cursors.Default
        Me.g9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g9.Location = New System.Drawing.Point(202, 152)
        Me.g9.Name = "g9"
        Me.g9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g9.Size = New System.Drawing.Size(20, 20)
        Me.g9.TabIndex = 18
        Me.g9.UseVisualStyleBackColor = False
        '
        'g10
        '
        Me.g10.BackColor = System.Drawing.SystemColors.Control
        Me.g10.Cursor = System.Windows.Forms.Cursors.Default
        Me.g10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g10.Location = New System.Drawing.Point(226, 152)
        Me.g10.Name = "g10"
        Me.g10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g10.Size = New System.Drawing.Size(20, 20)
        Me.g10.TabIndex = 19
        Me.g10.UseVisualStyleBackColor = False
        '
        'g11
        '
        Me.g11.BackColor = System.Drawing.SystemColors.Control
        Me.g11.Cursor = System.Windows.Forms.Cursors.Default
        Me.g11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g11.Location = New System.Drawing.Point(250, 152)
        Me.g11.Name = "g11"
        Me.g11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g11.Size = New System.Drawing.Size(20, 20)
        Me.g11.TabIndex = 20
        Me.g11.UseVisualStyleBackColor = False
        '
        'g22
        '
        Me.g22.BackColor = System.Drawing.SystemColors.Control
        Me.g22.Cursor = System.Windows.Forms.Cursors.Default
        Me.g22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g22.Location = New System.Drawing.Point(250, 176)
        Me.g22.Name = "g22"
        Me.g22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g22.Size = New System.Drawing.Size(20, 20)
        Me.g22.TabIndex = 21
        Me.g22.UseVisualStyleBackColor = False
        '
        'g12
        '
        Me.g12.BackColor = System.Drawing.SystemColors.Control
        Me.g12.Cursor = System.Windows.Forms.Cursors.Default
        Me.g12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g12.Location = New System.Drawing.Point(10, 176)
        Me.g12.Name = "g12"
        Me.g12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g12.Size = New System.Drawing.Size(20, 20)
        Me.g12.TabIndex = 22
        Me.g12.UseVisualStyleBackColor = False
        '
        'g13
        '
        Me.g13.BackColor = System.Drawing.SystemColors.Control
        Me.g13.Cursor = System.Windows.Forms.Cursors.Default
        Me.g13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g13.Location = New System.Drawing.Point(34, 176)
        Me.g13.Name = "g13"
        Me.g13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g13.Size = New System.Drawing.Size(20, 20)
        Me.g13.TabIndex = 23
        Me.g13.UseVisualStyleBackColor = False
        '
        'g14
        '
        Me.g14.BackColor = System.Drawing.SystemColors.Control
        Me.g14.Cursor = System.Windows.Forms.Cursors.Default
        Me.g14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g14.Location = New System.Drawing.Point(58, 176)
        Me.g14.Name = "g14"
        Me.g14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g14.Size = New System.Drawing.Size(20, 20)
        Me.g14.TabIndex = 24
        Me.g14.UseVisualStyleBackColor = False
        '
        'g15
        '
        Me.g15.BackColor = System.Drawing.SystemColors.Control
        Me.g15.Cursor = System.Windows.Forms.Cursors.Default
        Me.g15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g15.Location = New System.Drawing.Point(82, 176)
        Me.g15.Name = "g15"
        Me.g15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g15.Size = New System.Drawing.Size(20, 20)
        Me.g15.TabIndex = 25
        Me.g15.UseVisualStyleBackColor = False
        '
        'g16
        '
        Me.g16.BackColor = System.Drawing.SystemColors.Control
        Me.g16.Cursor = System.Windows.Forms.Cursors.Default
        Me.g16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g16.Location = New System.Drawing.Point(106, 176)
        Me.g16.Name = "g16"
        Me.g16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g16.Size = New System.Drawing.Size(20, 20)
        Me.g16.TabIndex = 26
        Me.g16.UseVisualStyleBackColor = False
        '
        'g17
        '
        Me.g17.BackColor = System.Drawing.SystemColors.Control
        Me.g17.Cursor = System.Windows.Forms.Cursors.Default
        Me.g17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g17.Location = New System.Drawing.Point(130, 176)
        Me.g17.Name = "g17"
        Me.g17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g17.Size = New System.Drawing.Size(20, 20)
        Me.g17.TabIndex = 27
        Me.g17.UseVisualStyleBackColor = False
        '
        'g18
        '
        Me.g18.BackColor = System.Drawing.SystemColors.Control
        Me.g18.Cursor = System.Windows.Forms.Cursors.Default
        Me.g18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g18.Location = New System.Drawing.Point(154, 176)
        Me.g18.Name = "g18"
        Me.g18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g18.Size = New System.Drawing.Size(20, 20)
        Me.g18.TabIndex = 28
        Me.g18.UseVisualStyleBackColor = False
        '
        'g19
        '
        Me.g19.BackColor = System.Drawing.SystemColors.Control
        Me.g19.Cursor = System.Windows.Forms.Cursors.Default
        Me.g19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g19.Location = New System.Drawing.Point(178, 176)
        Me.g19.Name = "g19"
        Me.g19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g19.Size = New System.Drawing.Size(20, 20)
        Me.g19.TabIndex = 29
        Me.g19.UseVisualStyleBackColor = False
        '
        'g20
        '
        Me.g20.BackColor = System.Drawing.SystemColors.Control
        Me.g20.Cursor = System.Windows.Forms.Cursors.Default
        Me.g20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g20.Location = New System.Drawing.Point(202, 176)
        Me.g20.Name = "g20"
        Me.g20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g20.Size = New System.Drawing.Size(20, 20)
        Me.g20.TabIndex = 30
        Me.g20.UseVisualStyleBackColor = False
        '
        'g21
        '
        Me.g21.BackColor = System.Drawing.SystemColors.Control
        Me.g21.Cursor = System.Windows.Forms.Cursors.Default
        Me.g21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.g21.Location = New System.Drawing.Point(226, 176)
        Me.g21.Name = "g21"
        Me.g21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.g21.Size = New System.Drawing.Size(20, 20)
        Me.g21.TabIndex = 31
        Me.g21.UseVisualStyleBackColor = False
        '
        'Colour_Set
        '
        Me.Colour_Set.BackColor = System.Drawing.SystemColors.Control
        Me.Colour_Set.Cursor = System.Windows.Forms.Cursors.Default
        Me.Colour_Set.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Colour_Set.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Colour_Set.Location = New System.Drawing.Point(10, 208)
        Me.Colour_Set.Name = "Colour_Set"
        Me.Colour_Set.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Colour_Set.Size = New System.Drawing.Size(267, 24)
        Me.Colour_Set.TabIndex = 32
        Me.Colour_Set.Text = "Set Colours"
        Me.Colour_Set.UseVisualStyleBackColor = False
        '
        'aR
        '
        Me.aR.BackColor = System.Drawing.SystemColors.Control
        Me.aR.Cursor = System.Windows.Forms.Cursors.Default
        Me.aR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aR.Location = New System.Drawing.Point(8, 336)
        Me.aR.Name = "aR"
        Me.aR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aR.Size = New System.Drawing.Size(216, 24)
        Me.aR.TabIndex = 1
        '
        'aG
        '
        Me.aG.BackColor = System.Drawing.SystemColors.Control
        Me.aG.Cursor = System.Windows.Forms.Cursors.Default
        Me.aG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aG.Location = New System.Drawing.Point(8, 352)
        Me.aG.Name = "aG"
        Me.aG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aG.Size = New System.Drawing.Size(216, 24)
        Me.aG.TabIndex = 2
        '
        'aB
        '
        Me.aB.BackColor = System.Drawing.SystemColors.Control
        Me.aB.Cursor = System.Windows.Forms.Cursors.Default
        Me.aB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aB.Location = New System.Drawing.Point(8, 376)
        Me.aB.Name = "aB"
        Me.aB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aB.Size = New System.Drawing.Size(216, 24)
        Me.aB.TabIndex = 3
        '
        'CommandButton4
        '
        Me.CommandButton4.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton4.Image = Global.Forms_Definition.My.Resources.Resources._Exit
        Me.CommandButton4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton4.Location = New System.Drawing.Point(8, 256)
        Me.CommandButton4.Name = "CommandButton4"
        Me.CommandButton4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton4.Size = New System.Drawing.Size(93, 32)
        Me.CommandButton4.TabIndex = 4
        Me.CommandButton4.Text = "   Close"
        Me.CommandButton4.UseVisualStyleBackColor = False
        '
        'Colour_Picker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(306, 295)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.aR)
        Me.Controls.Add(Me.aG)
        Me.Controls.Add(Me.aB)
        Me.Controls.Add(Me.CommandButton4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 19)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Colour_Picker"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Colour Picker"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents c1 As Button
    Public WithEvents wR As HScrollBar
    Public WithEvents wG As HScrollBar
    Public WithEvents wB As HScrollBar
    Public WithEvents Label51 As Label
    Public WithEvents Label52 As Label
    Public WithEvents Label53 As Label
    Public WithEvents xR As TextBox
    Public WithEvents xG As TextBox
    Public WithEvents xB As TextBox
    Public WithEvents g1 As Button
    Public WithEvents g2 As Button
    Public WithEvents g3 As Button
    Public WithEvents g4 As Button
    Public WithEvents g5 As Button
    Public WithEvents g6 As Button
    Public WithEvents g7 As Button
    Public WithEvents g8 As Button
    Public WithEvents g9 As Button
    Public WithEvents g10 As Button
    Public WithEvents g11 As Button
    Public WithEvents g22 As Button
    Public WithEvents g12 As Button
    Public WithEvents g13 As Button
    Public WithEvents g14 As Button
    Public WithEvents g15 As Button
    Public WithEvents g16 As Button
    Public WithEvents g17 As Button
    Public WithEvents g18 As Button
    Public WithEvents g19 As Button
    Public WithEvents g20 As Button
    Public WithEvents g21 As Button
    Public WithEvents Colour_Set As CheckBox
    Public WithEvents Frame1 As GroupBox
    Public WithEvents aR As Label
    Public WithEvents aG As Label
    Public WithEvents aB As Label
    Public WithEvents CommandButton4 As Button
#End Region
End Class
