Partial Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.CommandButton4 = New System.Windows.Forms.Button
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Cut_Trigger = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Fill_Trigger = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ED = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.DD = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.Cut_Factor = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Fill_Factor = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.GS_Y = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.GS_X = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.CommandButton10 = New System.Windows.Forms.Button
        Me.Frame11 = New System.Windows.Forms.GroupBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Grid_Rotation = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.CommandButton11 = New System.Windows.Forms.Button
        Me.Frame13 = New System.Windows.Forms.GroupBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.DGSY = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.DGSX = New System.Windows.Forms.TextBox
        Me.Frame14 = New System.Windows.Forms.GroupBox
        Me.TC = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.RT = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.SC = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.SF = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.NV = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.NSV = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Frame16 = New System.Windows.Forms.GroupBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.CheckBox11 = New System.Windows.Forms.CheckBox
        Me.CommandButton13 = New System.Windows.Forms.Button
        Me.Frame17 = New System.Windows.Forms.GroupBox
        Me.CheckBox12 = New System.Windows.Forms.CheckBox
        Me.Balanced_Design_Surface = New System.Windows.Forms.CheckBox
        Me.Frame18 = New System.Windows.Forms.GroupBox
        Me.CheckBox14 = New System.Windows.Forms.CheckBox
        Me.CheckBox18 = New System.Windows.Forms.CheckBox
        Me.Frame19 = New System.Windows.Forms.GroupBox
        Me.CheckBox15 = New System.Windows.Forms.CheckBox
        Me.CheckBox16 = New System.Windows.Forms.CheckBox
        Me.CheckBox17 = New System.Windows.Forms.CheckBox
        Me.CommandButton14 = New System.Windows.Forms.Button
        Me.CommandButton15 = New System.Windows.Forms.Button
        Me.Frame20 = New System.Windows.Forms.GroupBox
        Me.AutoCAD_Markers = New System.Windows.Forms.CheckBox
        Me.CommandButton16 = New System.Windows.Forms.Button
        Me.Frame21 = New System.Windows.Forms.GroupBox
        Me.Text_Rotation = New System.Windows.Forms.TextBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Design_Surface = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Natural_Surface = New System.Windows.Forms.ComboBox
        Me.Frame22 = New System.Windows.Forms.GroupBox
        Me.CFT = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.FFT = New System.Windows.Forms.TextBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.SEP_FA = New System.Windows.Forms.CheckBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Button8 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CF_Ratio = New System.Windows.Forms.TextBox
        Me.CF_Buffer = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label_X = New System.Windows.Forms.TextBox
        Me.Label_Y = New System.Windows.Forms.TextBox
        Me.Frame3.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame11.SuspendLayout()
        Me.Frame13.SuspendLayout()
        Me.Frame14.SuspendLayout()
        Me.Frame16.SuspendLayout()
        Me.Frame17.SuspendLayout()
        Me.Frame18.SuspendLayout()
        Me.Frame19.SuspendLayout()
        Me.Frame20.SuspendLayout()
        Me.Frame21.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame22.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CommandButton4
        '
        Me.CommandButton4.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton4.Image = Global.SiteLeveller.My.Resources.Resources._Exit
        Me.CommandButton4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton4.Location = New System.Drawing.Point(6, 296)
        Me.CommandButton4.Name = "CommandButton4"
        Me.CommandButton4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton4.Size = New System.Drawing.Size(100, 32)
        Me.CommandButton4.TabIndex = 0
        Me.CommandButton4.Text = "   Close"
        Me.CommandButton4.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.White
        Me.Frame3.Controls.Add(Me.Cut_Trigger)
        Me.Frame3.Controls.Add(Me.Label9)
        Me.Frame3.Controls.Add(Me.Fill_Trigger)
        Me.Frame3.Controls.Add(Me.Label8)
        Me.Frame3.Controls.Add(Me.ED)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.Controls.Add(Me.DD)
        Me.Frame3.Controls.Add(Me.Label11)
        Me.Frame3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(6, 6)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(312, 160)
        Me.Frame3.TabIndex = 19
        Me.Frame3.TabStop = False
        '
        'Cut_Trigger
        '
        Me.Cut_Trigger.AcceptsReturn = True
        Me.Cut_Trigger.BackColor = System.Drawing.SystemColors.Window
        Me.Cut_Trigger.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Cut_Trigger.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cut_Trigger.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cut_Trigger.Location = New System.Drawing.Point(117, 22)
        Me.Cut_Trigger.MaxLength = 0
        Me.Cut_Trigger.Name = "Cut_Trigger"
        Me.Cut_Trigger.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cut_Trigger.Size = New System.Drawing.Size(54, 21)
        Me.Cut_Trigger.TabIndex = 0
        Me.Cut_Trigger.Text = ".07"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(13, 58)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(80, 24)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Fill Trigger:"
        '
        'Fill_Trigger
        '
        Me.Fill_Trigger.AcceptsReturn = True
        Me.Fill_Trigger.BackColor = System.Drawing.SystemColors.Window
        Me.Fill_Trigger.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Fill_Trigger.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fill_Trigger.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Fill_Trigger.Location = New System.Drawing.Point(117, 55)
        Me.Fill_Trigger.MaxLength = 0
        Me.Fill_Trigger.Name = "Fill_Trigger"
        Me.Fill_Trigger.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fill_Trigger.Size = New System.Drawing.Size(54, 21)
        Me.Fill_Trigger.TabIndex = 2
        Me.Fill_Trigger.Text = ".1"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(13, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(88, 24)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Cut Trigger:"
        '
        'ED
        '
        Me.ED.AcceptsReturn = True
        Me.ED.BackColor = System.Drawing.SystemColors.Window
        Me.ED.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ED.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ED.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ED.Location = New System.Drawing.Point(117, 87)
        Me.ED.MaxLength = 0
        Me.ED.Name = "ED"
        Me.ED.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ED.Size = New System.Drawing.Size(54, 21)
        Me.ED.TabIndex = 4
        Me.ED.Text = ".07"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(13, 90)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(88, 24)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Ex.Topsoil Depth:"
        '
        'DD
        '
        Me.DD.AcceptsReturn = True
        Me.DD.BackColor = System.Drawing.SystemColors.Window
        Me.DD.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DD.Location = New System.Drawing.Point(117, 119)
        Me.DD.MaxLength = 0
        Me.DD.Name = "DD"
        Me.DD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DD.Size = New System.Drawing.Size(54, 21)
        Me.DD.TabIndex = 6
        Me.DD.Text = ".07"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(13, 122)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(88, 33)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Design Topsoil Depth:"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.White
        Me.Frame4.Controls.Add(Me.Cut_Factor)
        Me.Frame4.Controls.Add(Me.Label12)
        Me.Frame4.Controls.Add(Me.Fill_Factor)
        Me.Frame4.Controls.Add(Me.Label13)
        Me.Frame4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(393, 349)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(312, 90)
        Me.Frame4.TabIndex = 20
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Factors for all volume output"
        '
        'Cut_Factor
        '
        Me.Cut_Factor.AcceptsReturn = True
        Me.Cut_Factor.BackColor = System.Drawing.SystemColors.Window
        Me.Cut_Factor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Cut_Factor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cut_Factor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cut_Factor.Location = New System.Drawing.Point(114, 28)
        Me.Cut_Factor.MaxLength = 0
        Me.Cut_Factor.Name = "Cut_Factor"
        Me.Cut_Factor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cut_Factor.Size = New System.Drawing.Size(54, 21)
        Me.Cut_Factor.TabIndex = 0
        Me.Cut_Factor.Text = "1"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(10, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(80, 24)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Fill:"
        '
        'Fill_Factor
        '
        Me.Fill_Factor.AcceptsReturn = True
        Me.Fill_Factor.BackColor = System.Drawing.SystemColors.Window
        Me.Fill_Factor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Fill_Factor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fill_Factor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Fill_Factor.Location = New System.Drawing.Point(114, 61)
        Me.Fill_Factor.MaxLength = 0
        Me.Fill_Factor.Name = "Fill_Factor"
        Me.Fill_Factor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fill_Factor.Size = New System.Drawing.Size(54, 21)
        Me.Fill_Factor.TabIndex = 2
        Me.Fill_Factor.Text = "1"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(10, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(88, 24)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Cut:"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.White
        Me.Frame5.Controls.Add(Me.GS_Y)
        Me.Frame5.Controls.Add(Me.Label24)
        Me.Frame5.Controls.Add(Me.GS_X)
        Me.Frame5.Controls.Add(Me.Label26)
        Me.Frame5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(6, 72)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(312, 56)
        Me.Frame5.TabIndex = 18
        Me.Frame5.TabStop = False
        '
        'GS_Y
        '
        Me.GS_Y.AcceptsReturn = True
        Me.GS_Y.BackColor = System.Drawing.SystemColors.Window
        Me.GS_Y.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.GS_Y.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GS_Y.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GS_Y.Location = New System.Drawing.Point(178, 24)
        Me.GS_Y.MaxLength = 0
        Me.GS_Y.Name = "GS_Y"
        Me.GS_Y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GS_Y.Size = New System.Drawing.Size(54, 21)
        Me.GS_Y.TabIndex = 0
        Me.GS_Y.Text = "10"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.White
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(10, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(96, 32)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "Calculated Grid Spacing (X,Y):"
        '
        'GS_X
        '
        Me.GS_X.AcceptsReturn = True
        Me.GS_X.BackColor = System.Drawing.SystemColors.Window
        Me.GS_X.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.GS_X.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GS_X.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GS_X.Location = New System.Drawing.Point(114, 24)
        Me.GS_X.MaxLength = 0
        Me.GS_X.Name = "GS_X"
        Me.GS_X.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GS_X.Size = New System.Drawing.Size(54, 21)
        Me.GS_X.TabIndex = 2
        Me.GS_X.Text = "10"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.White
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(170, 32)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(8, 24)
        Me.Label26.TabIndex = 3
        Me.Label26.Text = ","
        '
        'CommandButton10
        '
        Me.CommandButton10.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton10.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton10.Location = New System.Drawing.Point(880, 768)
        Me.CommandButton10.Name = "CommandButton10"
        Me.CommandButton10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton10.Size = New System.Drawing.Size(104, 32)
        Me.CommandButton10.TabIndex = 2
        Me.CommandButton10.Text = "Create Grid Function"
        Me.CommandButton10.UseVisualStyleBackColor = False
        Me.CommandButton10.Visible = False
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.Color.Transparent
        Me.Frame11.Controls.Add(Me.Label32)
        Me.Frame11.Controls.Add(Me.Grid_Rotation)
        Me.Frame11.Controls.Add(Me.Label27)
        Me.Frame11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame11.Location = New System.Drawing.Point(16, 450)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(312, 56)
        Me.Frame11.TabIndex = 15
        Me.Frame11.TabStop = False
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.White
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(175, 27)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(80, 18)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "Degrees"
        '
        'Grid_Rotation
        '
        Me.Grid_Rotation.AcceptsReturn = True
        Me.Grid_Rotation.BackColor = System.Drawing.SystemColors.Window
        Me.Grid_Rotation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Grid_Rotation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Grid_Rotation.Location = New System.Drawing.Point(114, 24)
        Me.Grid_Rotation.MaxLength = 0
        Me.Grid_Rotation.Name = "Grid_Rotation"
        Me.Grid_Rotation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Grid_Rotation.Size = New System.Drawing.Size(54, 21)
        Me.Grid_Rotation.TabIndex = 1
        Me.Grid_Rotation.Text = "0"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.White
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(10, 24)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(80, 24)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Display Grid Rotation:"
        '
        'CommandButton11
        '
        Me.CommandButton11.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton11.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton11.Location = New System.Drawing.Point(984, 768)
        Me.CommandButton11.Name = "CommandButton11"
        Me.CommandButton11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton11.Size = New System.Drawing.Size(80, 32)
        Me.CommandButton11.TabIndex = 3
        Me.CommandButton11.Text = "Volume Output"
        Me.CommandButton11.UseVisualStyleBackColor = False
        Me.CommandButton11.Visible = False
        '
        'Frame13
        '
        Me.Frame13.BackColor = System.Drawing.Color.White
        Me.Frame13.Controls.Add(Me.Label34)
        Me.Frame13.Controls.Add(Me.DGSY)
        Me.Frame13.Controls.Add(Me.Label35)
        Me.Frame13.Controls.Add(Me.DGSX)
        Me.Frame13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame13.Location = New System.Drawing.Point(6, 8)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame13.Size = New System.Drawing.Size(312, 56)
        Me.Frame13.TabIndex = 17
        Me.Frame13.TabStop = False
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.White
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(10, 16)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(96, 32)
        Me.Label34.TabIndex = 1
        Me.Label34.Text = "Display Grid Spacing (X,Y):"
        '
        'DGSY
        '
        Me.DGSY.AcceptsReturn = True
        Me.DGSY.BackColor = System.Drawing.SystemColors.Window
        Me.DGSY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DGSY.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGSY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DGSY.Location = New System.Drawing.Point(178, 24)
        Me.DGSY.MaxLength = 0
        Me.DGSY.Name = "DGSY"
        Me.DGSY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DGSY.Size = New System.Drawing.Size(54, 21)
        Me.DGSY.TabIndex = 0
        Me.DGSY.Text = "30"
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.White
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(170, 32)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(8, 24)
        Me.Label35.TabIndex = 3
        Me.Label35.Text = ","
        '
        'DGSX
        '
        Me.DGSX.AcceptsReturn = True
        Me.DGSX.BackColor = System.Drawing.SystemColors.Window
        Me.DGSX.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DGSX.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGSX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DGSX.Location = New System.Drawing.Point(114, 24)
        Me.DGSX.MaxLength = 0
        Me.DGSX.Name = "DGSX"
        Me.DGSX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DGSX.Size = New System.Drawing.Size(54, 21)
        Me.DGSX.TabIndex = 2
        Me.DGSX.Text = "30"
        '
        'Frame14
        '
        Me.Frame14.BackColor = System.Drawing.SystemColors.Control
        Me.Frame14.Controls.Add(Me.TC)
        Me.Frame14.Controls.Add(Me.Label37)
        Me.Frame14.Controls.Add(Me.RT)
        Me.Frame14.Controls.Add(Me.Label40)
        Me.Frame14.Controls.Add(Me.SC)
        Me.Frame14.Controls.Add(Me.Label44)
        Me.Frame14.Controls.Add(Me.SF)
        Me.Frame14.Controls.Add(Me.Label46)
        Me.Frame14.Controls.Add(Me.NV)
        Me.Frame14.Controls.Add(Me.Label48)
        Me.Frame14.Controls.Add(Me.NSV)
        Me.Frame14.Controls.Add(Me.Label50)
        Me.Frame14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame14.Location = New System.Drawing.Point(1082, 378)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(312, 176)
        Me.Frame14.TabIndex = 7
        Me.Frame14.TabStop = False
        '
        'TC
        '
        Me.TC.BackColor = System.Drawing.SystemColors.Control
        Me.TC.Cursor = System.Windows.Forms.Cursors.Default
        Me.TC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TC.Location = New System.Drawing.Point(114, 96)
        Me.TC.Name = "TC"
        Me.TC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TC.Size = New System.Drawing.Size(184, 24)
        Me.TC.TabIndex = 0
        Me.TC.Text = "-  "
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.SystemColors.Control
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(10, 96)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(96, 24)
        Me.Label37.TabIndex = 1
        Me.Label37.Text = "Topsoil Cut Vol.:"
        '
        'RT
        '
        Me.RT.BackColor = System.Drawing.SystemColors.Control
        Me.RT.Cursor = System.Windows.Forms.Cursors.Default
        Me.RT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RT.Location = New System.Drawing.Point(114, 120)
        Me.RT.Name = "RT"
        Me.RT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RT.Size = New System.Drawing.Size(184, 24)
        Me.RT.TabIndex = 2
        Me.RT.Text = "-  "
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.SystemColors.Control
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(10, 120)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(96, 24)
        Me.Label40.TabIndex = 3
        Me.Label40.Text = "Reinst. Topsoil Vol.:"
        '
        'SC
        '
        Me.SC.BackColor = System.Drawing.SystemColors.Control
        Me.SC.Cursor = System.Windows.Forms.Cursors.Default
        Me.SC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SC.Location = New System.Drawing.Point(114, 24)
        Me.SC.Name = "SC"
        Me.SC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SC.Size = New System.Drawing.Size(184, 24)
        Me.SC.TabIndex = 4
        Me.SC.Text = "-  "
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.SystemColors.Control
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(10, 24)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(96, 24)
        Me.Label44.TabIndex = 5
        Me.Label44.Text = "Std. Cut Vol.:"
        '
        'SF
        '
        Me.SF.BackColor = System.Drawing.SystemColors.Control
        Me.SF.Cursor = System.Windows.Forms.Cursors.Default
        Me.SF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SF.Location = New System.Drawing.Point(114, 48)
        Me.SF.Name = "SF"
        Me.SF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SF.Size = New System.Drawing.Size(184, 24)
        Me.SF.TabIndex = 6
        Me.SF.Text = "-  "
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.SystemColors.Control
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(10, 48)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(96, 24)
        Me.Label46.TabIndex = 7
        Me.Label46.Text = "Std. Fill Vol.:"
        '
        'NV
        '
        Me.NV.BackColor = System.Drawing.SystemColors.Control
        Me.NV.Cursor = System.Windows.Forms.Cursors.Default
        Me.NV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NV.ForeColor = System.Drawing.SystemColors.InfoText
        Me.NV.Location = New System.Drawing.Point(114, 144)
        Me.NV.Name = "NV"
        Me.NV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NV.Size = New System.Drawing.Size(184, 24)
        Me.NV.TabIndex = 8
        Me.NV.Text = "-  "
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.SystemColors.Control
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(10, 144)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(96, 24)
        Me.Label48.TabIndex = 9
        Me.Label48.Text = "Net Topsoil Vol.:"
        '
        'NSV
        '
        Me.NSV.BackColor = System.Drawing.SystemColors.Control
        Me.NSV.Cursor = System.Windows.Forms.Cursors.Default
        Me.NSV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NSV.ForeColor = System.Drawing.SystemColors.InfoText
        Me.NSV.Location = New System.Drawing.Point(114, 72)
        Me.NSV.Name = "NSV"
        Me.NSV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NSV.Size = New System.Drawing.Size(184, 24)
        Me.NSV.TabIndex = 10
        Me.NSV.Text = "-  "
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.SystemColors.Control
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(10, 72)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(96, 24)
        Me.Label50.TabIndex = 11
        Me.Label50.Text = "Net Std. Vol.:"
        '
        'Frame16
        '
        Me.Frame16.BackColor = System.Drawing.SystemColors.Control
        Me.Frame16.Controls.Add(Me.CheckBox8)
        Me.Frame16.Controls.Add(Me.CheckBox9)
        Me.Frame16.Controls.Add(Me.CheckBox11)
        Me.Frame16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame16.Location = New System.Drawing.Point(786, 164)
        Me.Frame16.Name = "Frame16"
        Me.Frame16.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame16.Size = New System.Drawing.Size(312, 104)
        Me.Frame16.TabIndex = 11
        Me.Frame16.TabStop = False
        Me.Frame16.Text = "Point Files"
        '
        'CheckBox8
        '
        Me.CheckBox8.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox8.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox8.Location = New System.Drawing.Point(10, 24)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox8.Size = New System.Drawing.Size(287, 24)
        Me.CheckBox8.TabIndex = 0
        Me.CheckBox8.Text = "Create Point File (Design Elevation)"
        Me.CheckBox8.UseVisualStyleBackColor = False
        '
        'CheckBox9
        '
        Me.CheckBox9.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox9.Checked = True
        Me.CheckBox9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox9.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox9.Location = New System.Drawing.Point(10, 48)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox9.Size = New System.Drawing.Size(287, 24)
        Me.CheckBox9.TabIndex = 1
        Me.CheckBox9.Text = "Create Point File (Subbase Elevation)"
        Me.CheckBox9.UseVisualStyleBackColor = False
        '
        'CheckBox11
        '
        Me.CheckBox11.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox11.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox11.Location = New System.Drawing.Point(10, 72)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox11.Size = New System.Drawing.Size(287, 24)
        Me.CheckBox11.TabIndex = 2
        Me.CheckBox11.Text = "Create Point by Point Report (CSV)"
        Me.CheckBox11.UseVisualStyleBackColor = False
        '
        'CommandButton13
        '
        Me.CommandButton13.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton13.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton13.Location = New System.Drawing.Point(1082, 554)
        Me.CommandButton13.Name = "CommandButton13"
        Me.CommandButton13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton13.Size = New System.Drawing.Size(304, 32)
        Me.CommandButton13.TabIndex = 8
        Me.CommandButton13.Text = "Process Bay (s)"
        Me.CommandButton13.UseVisualStyleBackColor = False
        '
        'Frame17
        '
        Me.Frame17.BackColor = System.Drawing.SystemColors.Control
        Me.Frame17.Controls.Add(Me.CheckBox12)
        Me.Frame17.Controls.Add(Me.Balanced_Design_Surface)
        Me.Frame17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame17.Location = New System.Drawing.Point(1114, 12)
        Me.Frame17.Name = "Frame17"
        Me.Frame17.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame17.Size = New System.Drawing.Size(312, 80)
        Me.Frame17.TabIndex = 12
        Me.Frame17.TabStop = False
        Me.Frame17.Text = "Balanced Earthworks"
        '
        'CheckBox12
        '
        Me.CheckBox12.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox12.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox12.Location = New System.Drawing.Point(10, 24)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox12.Size = New System.Drawing.Size(287, 24)
        Me.CheckBox12.TabIndex = 0
        Me.CheckBox12.Text = "Create Balanced Subbase Surface"
        Me.CheckBox12.UseVisualStyleBackColor = False
        '
        'Balanced_Design_Surface
        '
        Me.Balanced_Design_Surface.BackColor = System.Drawing.SystemColors.Control
        Me.Balanced_Design_Surface.Checked = True
        Me.Balanced_Design_Surface.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Balanced_Design_Surface.Cursor = System.Windows.Forms.Cursors.Default
        Me.Balanced_Design_Surface.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Balanced_Design_Surface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Balanced_Design_Surface.Location = New System.Drawing.Point(10, 48)
        Me.Balanced_Design_Surface.Name = "Balanced_Design_Surface"
        Me.Balanced_Design_Surface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Balanced_Design_Surface.Size = New System.Drawing.Size(287, 24)
        Me.Balanced_Design_Surface.TabIndex = 1
        Me.Balanced_Design_Surface.Text = "Create Balanced Design Surface"
        Me.Balanced_Design_Surface.UseVisualStyleBackColor = False
        '
        'Frame18
        '
        Me.Frame18.BackColor = System.Drawing.SystemColors.Control
        Me.Frame18.Controls.Add(Me.CheckBox14)
        Me.Frame18.Controls.Add(Me.CheckBox18)
        Me.Frame18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame18.Location = New System.Drawing.Point(786, 76)
        Me.Frame18.Name = "Frame18"
        Me.Frame18.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame18.Size = New System.Drawing.Size(312, 80)
        Me.Frame18.TabIndex = 13
        Me.Frame18.TabStop = False
        Me.Frame18.Text = "Subbase Surface"
        '
        'CheckBox14
        '
        Me.CheckBox14.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox14.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox14.Location = New System.Drawing.Point(10, 24)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox14.Size = New System.Drawing.Size(287, 24)
        Me.CheckBox14.TabIndex = 0
        Me.CheckBox14.Text = "Create Subbase Surface"
        Me.CheckBox14.UseVisualStyleBackColor = False
        '
        'CheckBox18
        '
        Me.CheckBox18.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox18.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox18.Location = New System.Drawing.Point(10, 48)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox18.Size = New System.Drawing.Size(287, 24)
        Me.CheckBox18.TabIndex = 1
        Me.CheckBox18.Text = "Create Cut/Fill Surface"
        Me.CheckBox18.UseVisualStyleBackColor = False
        '
        'Frame19
        '
        Me.Frame19.BackColor = System.Drawing.SystemColors.Control
        Me.Frame19.Controls.Add(Me.CheckBox15)
        Me.Frame19.Controls.Add(Me.CheckBox16)
        Me.Frame19.Controls.Add(Me.CheckBox17)
        Me.Frame19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame19.Location = New System.Drawing.Point(1114, 100)
        Me.Frame19.Name = "Frame19"
        Me.Frame19.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame19.Size = New System.Drawing.Size(312, 104)
        Me.Frame19.TabIndex = 14
        Me.Frame19.TabStop = False
        Me.Frame19.Text = "Civil3D Points"
        '
        'CheckBox15
        '
        Me.CheckBox15.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox15.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox15.Location = New System.Drawing.Point(10, 24)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox15.Size = New System.Drawing.Size(287, 24)
        Me.CheckBox15.TabIndex = 0
        Me.CheckBox15.Text = "Design Elevations"
        Me.CheckBox15.UseVisualStyleBackColor = False
        '
        'CheckBox16
        '
        Me.CheckBox16.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox16.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox16.Location = New System.Drawing.Point(10, 48)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox16.Size = New System.Drawing.Size(287, 24)
        Me.CheckBox16.TabIndex = 1
        Me.CheckBox16.Text = "Subbase Elevations"
        Me.CheckBox16.UseVisualStyleBackColor = False
        '
        'CheckBox17
        '
        Me.CheckBox17.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox17.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox17.Location = New System.Drawing.Point(10, 72)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox17.Size = New System.Drawing.Size(287, 24)
        Me.CheckBox17.TabIndex = 2
        Me.CheckBox17.Text = "Cut/Fill Surface Elevations"
        Me.CheckBox17.UseVisualStyleBackColor = False
        '
        'CommandButton14
        '
        Me.CommandButton14.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton14.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton14.Location = New System.Drawing.Point(1105, 736)
        Me.CommandButton14.Name = "CommandButton14"
        Me.CommandButton14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton14.Size = New System.Drawing.Size(144, 32)
        Me.CommandButton14.TabIndex = 4
        Me.CommandButton14.Text = "Options"
        Me.CommandButton14.UseVisualStyleBackColor = False
        '
        'CommandButton15
        '
        Me.CommandButton15.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton15.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton15.Location = New System.Drawing.Point(1138, 220)
        Me.CommandButton15.Name = "CommandButton15"
        Me.CommandButton15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton15.Size = New System.Drawing.Size(256, 32)
        Me.CommandButton15.TabIndex = 10
        Me.CommandButton15.Text = "Output AutoCAD Table"
        Me.CommandButton15.UseVisualStyleBackColor = False
        '
        'Frame20
        '
        Me.Frame20.BackColor = System.Drawing.SystemColors.Control
        Me.Frame20.Controls.Add(Me.AutoCAD_Markers)
        Me.Frame20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame20.Location = New System.Drawing.Point(786, 12)
        Me.Frame20.Name = "Frame20"
        Me.Frame20.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame20.Size = New System.Drawing.Size(312, 56)
        Me.Frame20.TabIndex = 9
        Me.Frame20.TabStop = False
        Me.Frame20.Text = "AutoCAD Labels"
        '
        'AutoCAD_Markers
        '
        Me.AutoCAD_Markers.BackColor = System.Drawing.SystemColors.Control
        Me.AutoCAD_Markers.Checked = True
        Me.AutoCAD_Markers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AutoCAD_Markers.Cursor = System.Windows.Forms.Cursors.Default
        Me.AutoCAD_Markers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoCAD_Markers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AutoCAD_Markers.Location = New System.Drawing.Point(10, 24)
        Me.AutoCAD_Markers.Name = "AutoCAD_Markers"
        Me.AutoCAD_Markers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AutoCAD_Markers.Size = New System.Drawing.Size(287, 24)
        Me.AutoCAD_Markers.TabIndex = 0
        Me.AutoCAD_Markers.Text = "AutoCAD Labels/Markers"
        Me.AutoCAD_Markers.UseVisualStyleBackColor = False
        '
        'CommandButton16
        '
        Me.CommandButton16.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton16.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton16.Location = New System.Drawing.Point(920, 840)
        Me.CommandButton16.Name = "CommandButton16"
        Me.CommandButton16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton16.Size = New System.Drawing.Size(128, 24)
        Me.CommandButton16.TabIndex = 5
        Me.CommandButton16.Text = "CommandButton16"
        Me.CommandButton16.UseVisualStyleBackColor = False
        '
        'Frame21
        '
        Me.Frame21.BackColor = System.Drawing.Color.White
        Me.Frame21.Controls.Add(Me.Label_Y)
        Me.Frame21.Controls.Add(Me.Label_X)
        Me.Frame21.Controls.Add(Me.Label5)
        Me.Frame21.Controls.Add(Me.Label4)
        Me.Frame21.Controls.Add(Me.Text_Rotation)
        Me.Frame21.Controls.Add(Me.Label52)
        Me.Frame21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame21.Location = New System.Drawing.Point(6, 134)
        Me.Frame21.Name = "Frame21"
        Me.Frame21.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame21.Size = New System.Drawing.Size(312, 98)
        Me.Frame21.TabIndex = 16
        Me.Frame21.TabStop = False
        '
        'Text_Rotation
        '
        Me.Text_Rotation.AcceptsReturn = True
        Me.Text_Rotation.BackColor = System.Drawing.SystemColors.Window
        Me.Text_Rotation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text_Rotation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_Rotation.Location = New System.Drawing.Point(114, 17)
        Me.Text_Rotation.MaxLength = 0
        Me.Text_Rotation.Name = "Text_Rotation"
        Me.Text_Rotation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_Rotation.Size = New System.Drawing.Size(54, 21)
        Me.Text_Rotation.TabIndex = 1
        Me.Text_Rotation.Text = "0"
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.White
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(10, 21)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(80, 24)
        Me.Label52.TabIndex = 2
        Me.Label52.Text = "Text Rotation:"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Design_Surface)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Natural_Surface)
        Me.Frame1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(1082, 274)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(312, 96)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(10, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(104, 33)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Design Surface:"
        '
        'Design_Surface
        '
        Me.Design_Surface.BackColor = System.Drawing.SystemColors.Window
        Me.Design_Surface.Cursor = System.Windows.Forms.Cursors.Default
        Me.Design_Surface.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Design_Surface.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Design_Surface.Location = New System.Drawing.Point(114, 24)
        Me.Design_Surface.Name = "Design_Surface"
        Me.Design_Surface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Design_Surface.Size = New System.Drawing.Size(184, 21)
        Me.Design_Surface.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(10, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(104, 24)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Natural Surface:"
        '
        'Natural_Surface
        '
        Me.Natural_Surface.BackColor = System.Drawing.SystemColors.Window
        Me.Natural_Surface.Cursor = System.Windows.Forms.Cursors.Default
        Me.Natural_Surface.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Natural_Surface.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Natural_Surface.Location = New System.Drawing.Point(114, 56)
        Me.Natural_Surface.Name = "Natural_Surface"
        Me.Natural_Surface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Natural_Surface.Size = New System.Drawing.Size(184, 21)
        Me.Natural_Surface.TabIndex = 3
        '
        'Frame22
        '
        Me.Frame22.BackColor = System.Drawing.Color.White
        Me.Frame22.Controls.Add(Me.CFT)
        Me.Frame22.Controls.Add(Me.Label53)
        Me.Frame22.Controls.Add(Me.FFT)
        Me.Frame22.Controls.Add(Me.Label54)
        Me.Frame22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame22.Location = New System.Drawing.Point(393, 450)
        Me.Frame22.Name = "Frame22"
        Me.Frame22.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame22.Size = New System.Drawing.Size(312, 87)
        Me.Frame22.TabIndex = 22
        Me.Frame22.TabStop = False
        Me.Frame22.Text = "Topsoil Factors"
        Me.Frame22.Visible = False
        '
        'CFT
        '
        Me.CFT.AcceptsReturn = True
        Me.CFT.BackColor = System.Drawing.SystemColors.Window
        Me.CFT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CFT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CFT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CFT.Location = New System.Drawing.Point(114, 28)
        Me.CFT.MaxLength = 0
        Me.CFT.Name = "CFT"
        Me.CFT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CFT.Size = New System.Drawing.Size(54, 21)
        Me.CFT.TabIndex = 0
        Me.CFT.Text = "1"
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.White
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(10, 63)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(80, 18)
        Me.Label53.TabIndex = 1
        Me.Label53.Text = "Fill:"
        '
        'FFT
        '
        Me.FFT.AcceptsReturn = True
        Me.FFT.BackColor = System.Drawing.SystemColors.Window
        Me.FFT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FFT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FFT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FFT.Location = New System.Drawing.Point(114, 60)
        Me.FFT.MaxLength = 0
        Me.FFT.Name = "FFT"
        Me.FFT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FFT.Size = New System.Drawing.Size(54, 21)
        Me.FFT.TabIndex = 2
        Me.FFT.Text = "1"
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.White
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(10, 31)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(88, 24)
        Me.Label54.TabIndex = 3
        Me.Label54.Text = "Cut:"
        '
        'SEP_FA
        '
        Me.SEP_FA.BackColor = System.Drawing.Color.White
        Me.SEP_FA.Cursor = System.Windows.Forms.Cursors.Default
        Me.SEP_FA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SEP_FA.Location = New System.Drawing.Point(393, 553)
        Me.SEP_FA.Name = "SEP_FA"
        Me.SEP_FA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SEP_FA.Size = New System.Drawing.Size(312, 24)
        Me.SEP_FA.TabIndex = 21
        Me.SEP_FA.Text = "Specify separate factors for Topsoil?"
        Me.SEP_FA.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(6, 6)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(338, 288)
        Me.TabControl1.TabIndex = 23
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Frame21)
        Me.TabPage1.Controls.Add(Me.Frame13)
        Me.TabPage1.Controls.Add(Me.Frame5)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(330, 262)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Grid Spacing"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Frame3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(330, 262)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Topsoiling"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Button8)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(330, 262)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Cut/Fill Ratio"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.SystemColors.Control
        Me.Button8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button8.Image = Global.SiteLeveller.My.Resources.Resources.Apply
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button8.Location = New System.Drawing.Point(6, 72)
        Me.Button8.Name = "Button8"
        Me.Button8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button8.Size = New System.Drawing.Size(125, 35)
        Me.Button8.TabIndex = 33
        Me.Button8.Text = "   Apply to all Bays"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CF_Ratio)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(6, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(312, 56)
        Me.GroupBox1.TabIndex = 27
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(7, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(88, 24)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Cut/Fill Ratio:"
        '
        'CF_Ratio
        '
        Me.CF_Ratio.AcceptsReturn = True
        Me.CF_Ratio.BackColor = System.Drawing.SystemColors.Window
        Me.CF_Ratio.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CF_Ratio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CF_Ratio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CF_Ratio.Location = New System.Drawing.Point(111, 21)
        Me.CF_Ratio.MaxLength = 0
        Me.CF_Ratio.Name = "CF_Ratio"
        Me.CF_Ratio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CF_Ratio.Size = New System.Drawing.Size(54, 21)
        Me.CF_Ratio.TabIndex = 23
        Me.CF_Ratio.Text = "1.3"
        '
        'CF_Buffer
        '
        Me.CF_Buffer.AcceptsReturn = True
        Me.CF_Buffer.BackColor = System.Drawing.SystemColors.Window
        Me.CF_Buffer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CF_Buffer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CF_Buffer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CF_Buffer.Location = New System.Drawing.Point(550, 270)
        Me.CF_Buffer.MaxLength = 0
        Me.CF_Buffer.Name = "CF_Buffer"
        Me.CF_Buffer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CF_Buffer.Size = New System.Drawing.Size(54, 21)
        Me.CF_Buffer.TabIndex = 26
        Me.CF_Buffer.Text = ".01"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(491, 270)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(88, 24)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Buffer:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(10, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(80, 24)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Label X Offset:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(10, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(80, 24)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Label Y Offset:"
        '
        'Label_X
        '
        Me.Label_X.AcceptsReturn = True
        Me.Label_X.BackColor = System.Drawing.SystemColors.Window
        Me.Label_X.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Label_X.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label_X.Location = New System.Drawing.Point(114, 42)
        Me.Label_X.MaxLength = 0
        Me.Label_X.Name = "Label_X"
        Me.Label_X.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_X.Size = New System.Drawing.Size(54, 21)
        Me.Label_X.TabIndex = 5
        Me.Label_X.Text = "0"
        '
        'Label_Y
        '
        Me.Label_Y.AcceptsReturn = True
        Me.Label_Y.BackColor = System.Drawing.SystemColors.Window
        Me.Label_Y.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Label_Y.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label_Y.Location = New System.Drawing.Point(114, 69)
        Me.Label_Y.MaxLength = 0
        Me.Label_Y.Name = "Label_Y"
        Me.Label_Y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_Y.Size = New System.Drawing.Size(54, 21)
        Me.Label_Y.TabIndex = 6
        Me.Label_Y.Text = "0"
        '
        'Create_Edit_Bay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(349, 333)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.CF_Buffer)
        Me.Controls.Add(Me.CommandButton4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CommandButton10)
        Me.Controls.Add(Me.Frame11)
        Me.Controls.Add(Me.SEP_FA)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame22)
        Me.Controls.Add(Me.CommandButton11)
        Me.Controls.Add(Me.Frame14)
        Me.Controls.Add(Me.Frame16)
        Me.Controls.Add(Me.CommandButton13)
        Me.Controls.Add(Me.Frame17)
        Me.Controls.Add(Me.Frame18)
        Me.Controls.Add(Me.Frame19)
        Me.Controls.Add(Me.CommandButton14)
        Me.Controls.Add(Me.CommandButton15)
        Me.Controls.Add(Me.Frame20)
        Me.Controls.Add(Me.CommandButton16)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 26)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Create_Edit_Bay"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Calculation Settings"
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame11.ResumeLayout(False)
        Me.Frame11.PerformLayout()
        Me.Frame13.ResumeLayout(False)
        Me.Frame13.PerformLayout()
        Me.Frame14.ResumeLayout(False)
        Me.Frame16.ResumeLayout(False)
        Me.Frame17.ResumeLayout(False)
        Me.Frame18.ResumeLayout(False)
        Me.Frame19.ResumeLayout(False)
        Me.Frame20.ResumeLayout(False)
        Me.Frame21.ResumeLayout(False)
        Me.Frame21.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame22.ResumeLayout(False)
        Me.Frame22.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
