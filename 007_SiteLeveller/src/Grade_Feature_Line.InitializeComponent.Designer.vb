Partial Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Grade_Feature_Line))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChkUseBestBearing = New System.Windows.Forms.CheckBox
        Me.CommandButton1 = New System.Windows.Forms.Button
        Me.FL_Frame = New System.Windows.Forms.GroupBox
        Me.aBestBearing = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.BestFit = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Bearing = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Hinge_Point_Ch = New System.Windows.Forms.ComboBox
        Me.a_Grade = New System.Windows.Forms.TextBox
        Me.Grade_Sign = New System.Windows.Forms.Label
        Me.Hinge_Point_Z = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CommandButton3 = New System.Windows.Forms.Button
        Me.L1 = New System.Windows.Forms.CheckBox
        Me.L2 = New System.Windows.Forms.CheckBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.CommandButton8 = New System.Windows.Forms.Button
        Me.CommandButton9 = New System.Windows.Forms.Button
        Me.CommandButton10 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.a_Slope1 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.FL_Display = New System.Windows.Forms.TextBox
        Me.Grade_Angle = New System.Windows.Forms.TextBox
        Me.CommandButton7 = New System.Windows.Forms.Button
        Me.Change_GS = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.CommandButton13 = New System.Windows.Forms.Button
        Me.CommandButton14 = New System.Windows.Forms.Button
        Me.CommandButton15 = New System.Windows.Forms.Button
        Me.CommandButton16 = New System.Windows.Forms.Button
        Me.CommandButton17 = New System.Windows.Forms.Button
        Me.Create_Surface = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Frame14 = New System.Windows.Forms.GroupBox
        Me.No_Labels = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.aCFRatio = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Bay_Width = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.TC_Text = New System.Windows.Forms.TextBox
        Me.RT_Text = New System.Windows.Forms.TextBox
        Me.CUTHA_Text = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.Haul_Text = New System.Windows.Forms.TextBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.Bay_Area = New System.Windows.Forms.TextBox
        Me.Label57 = New System.Windows.Forms.Label
        Me.Bay_Elevations = New System.Windows.Forms.TextBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.TTC = New System.Windows.Forms.TextBox
        Me.TTF = New System.Windows.Forms.TextBox
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.To_CUT = New System.Windows.Forms.TextBox
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.To_FILL = New System.Windows.Forms.TextBox
        Me.Import_Export = New System.Windows.Forms.TextBox
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.SC_Text = New System.Windows.Forms.TextBox
        Me.SF_Text = New System.Windows.Forms.TextBox
        Me.TC = New System.Windows.Forms.Label
        Me.RT = New System.Windows.Forms.Label
        Me.SC = New System.Windows.Forms.Label
        Me.SF = New System.Windows.Forms.Label
        Me.NV = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.NSV = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Natural_Surface = New System.Windows.Forms.ComboBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.GA_X = New System.Windows.Forms.Label
        Me.GA_Y = New System.Windows.Forms.Label
        Me.Loaded = New System.Windows.Forms.Label
        Me.Temp2 = New System.Windows.Forms.Label
        Me.NSV_Text = New System.Windows.Forms.TextBox
        Me.NV_Text = New System.Windows.Forms.TextBox
        Me.Cutm3_Text = New System.Windows.Forms.TextBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.Temp3 = New System.Windows.Forms.Label
        Me.CommandButton12 = New System.Windows.Forms.Button
        Me.f_Dist_Extension = New System.Windows.Forms.Label
        Me.f_y_intercept2 = New System.Windows.Forms.Label
        Me.f_The_Gradient = New System.Windows.Forms.Label
        Me.f_Perp_Gradient = New System.Windows.Forms.Label
        Me.Design_Surface = New System.Windows.Forms.TextBox
        Me.Label59 = New System.Windows.Forms.Label
        Me.Surface_Frame = New System.Windows.Forms.GroupBox
        Me.CommandButton27 = New System.Windows.Forms.Button
        Me.Surface_Adjust = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.REF_X = New System.Windows.Forms.TextBox
        Me.REF_Z = New System.Windows.Forms.TextBox
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.CommandButton24 = New System.Windows.Forms.Button
        Me.CommandButton26 = New System.Windows.Forms.Button
        Me.REF_Y = New System.Windows.Forms.TextBox
        Me.Temp4 = New System.Windows.Forms.Label
        Me.Feature_Line = New System.Windows.Forms.ComboBox
        Me.Find_Hinge = New System.Windows.Forms.Label
        Me.jHP = New System.Windows.Forms.Label
        Me.jElevation = New System.Windows.Forms.Label
        Me.jGrade = New System.Windows.Forms.Label
        Me.No_Update = New System.Windows.Forms.Label
        Me.Defined_BDY = New System.Windows.Forms.Label
        Me.DF1X = New System.Windows.Forms.Label
        Me.DF1Y = New System.Windows.Forms.Label
        Me.DF2X = New System.Windows.Forms.Label
        Me.DF2Y = New System.Windows.Forms.Label
        Me.HingePX = New System.Windows.Forms.Label
        Me.HingePY = New System.Windows.Forms.Label
        Me.a_Slope = New System.Windows.Forms.TextBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.CommandButton30 = New System.Windows.Forms.Button
        Me.CommandButton31 = New System.Windows.Forms.Button
        Me.Hinge_Pont_Z = New System.Windows.Forms.Label
        Me.ABS_CUTFILL = New System.Windows.Forms.Label
        Me.Batch_Z = New System.Windows.Forms.Label
        Me.aCenter_X = New System.Windows.Forms.Label
        Me.aCenter_Y = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.FL = New System.Windows.Forms.RadioButton
        Me.Surface = New System.Windows.Forms.RadioButton
        Me.Simple = New System.Windows.Forms.Button
        Me.Mean_Grade = New System.Windows.Forms.Label
        Me.Slope_Type = New System.Windows.Forms.Label
        Me.Change_Bay = New System.Windows.Forms.ComboBox
        Me.InProgress = New System.Windows.Forms.Label
        Me.aMean = New System.Windows.Forms.Label
        Me.aMax = New System.Windows.Forms.Label
        Me.Angle_Radians = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.CommandButton32 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.CommandButton4 = New System.Windows.Forms.Button
        Me.CommandButton5 = New System.Windows.Forms.Button
        Me.CommandButton21 = New System.Windows.Forms.Button
        Me.CommandButton28 = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.FL_Frame.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame14.SuspendLayout()
        Me.Surface_Frame.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'ChkUseBestBearing
        '
        Me.ChkUseBestBearing.BackColor = System.Drawing.SystemColors.Control
        Me.ChkUseBestBearing.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkUseBestBearing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkUseBestBearing.Location = New System.Drawing.Point(197, 186)
        Me.ChkUseBestBearing.Name = "ChkUseBestBearing"
        Me.ChkUseBestBearing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkUseBestBearing.Size = New System.Drawing.Size(112, 21)
        Me.ChkUseBestBearing.TabIndex = 92
        Me.ChkUseBestBearing.Text = "Use Best Bearing"
        Me.ToolTip1.SetToolTip(Me.ChkUseBestBearing, "If using the Best Bearing option, it is recommended that you set the calculation grid to 5 or lower.")
        Me.ChkUseBestBearing.UseVisualStyleBackColor = False
        '
        'CommandButton1
        '
        Me.CommandButton1.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton1.Location = New System.Drawing.Point(256, 648)
        Me.CommandButton1.Name = "CommandButton1"
        Me.CommandButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton1.Size = New System.Drawing.Size(208, 32)
        Me.CommandButton1.TabIndex = 0
        Me.CommandButton1.Text = "Set Feature Line Elevations"
        Me.CommandButton1.UseVisualStyleBackColor = False
        '
        'FL_Frame
        '
        Me.FL_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.FL_Frame.Controls.Add(Me.ChkUseBestBearing)
        Me.FL_Frame.Controls.Add(Me.aBestBearing)
        Me.FL_Frame.Controls.Add(Me.Label13)
        Me.FL_Frame.Controls.Add(Me.Label12)
        Me.FL_Frame.Controls.Add(Me.BestFit)
        Me.FL_Frame.Controls.Add(Me.Label10)
        Me.FL_Frame.Controls.Add(Me.Button2)
        Me.FL_Frame.Controls.Add(Me.Bearing)
        Me.FL_Frame.Controls.Add(Me.Label5)
        Me.FL_Frame.Controls.Add(Me.Label2)
        Me.FL_Frame.Controls.Add(Me.Label1)
        Me.FL_Frame.Controls.Add(Me.Hinge_Point_Ch)
        Me.FL_Frame.Controls.Add(Me.a_Grade)
        Me.FL_Frame.Controls.Add(Me.Grade_Sign)
        Me.FL_Frame.Controls.Add(Me.Hinge_Point_Z)
        Me.FL_Frame.Controls.Add(Me.Label6)
        Me.FL_Frame.Controls.Add(Me.CommandButton3)
        Me.FL_Frame.Controls.Add(Me.L1)
        Me.FL_Frame.Controls.Add(Me.L2)
        Me.FL_Frame.Controls.Add(Me.Label52)
        Me.FL_Frame.Controls.Add(Me.CommandButton8)
        Me.FL_Frame.Controls.Add(Me.CommandButton9)
        Me.FL_Frame.Controls.Add(Me.CommandButton10)
        Me.FL_Frame.Controls.Add(Me.ComboBox1)
        Me.FL_Frame.Controls.Add(Me.a_Slope1)
        Me.FL_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FL_Frame.Location = New System.Drawing.Point(8, 36)
        Me.FL_Frame.Name = "FL_Frame"
        Me.FL_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.FL_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FL_Frame.Size = New System.Drawing.Size(316, 210)
        Me.FL_Frame.TabIndex = 1
        Me.FL_Frame.TabStop = False
        '
        'aBestBearing
        '
        Me.aBestBearing.BackColor = System.Drawing.SystemColors.Control
        Me.aBestBearing.Cursor = System.Windows.Forms.Cursors.Default
        Me.aBestBearing.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aBestBearing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aBestBearing.Location = New System.Drawing.Point(103, 187)
        Me.aBestBearing.Name = "aBestBearing"
        Me.aBestBearing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aBestBearing.Size = New System.Drawing.Size(96, 19)
        Me.aBestBearing.TabIndex = 91
        Me.aBestBearing.Text = "--"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(10, 187)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(96, 16)
        Me.Label13.TabIndex = 90
        Me.Label13.Text = "Best Bearing:"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(170, 133)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(18, 15)
        Me.Label12.TabIndex = 89
        Me.Label12.Text = "%"
        '
        'BestFit
        '
        Me.BestFit.BackColor = System.Drawing.SystemColors.Control
        Me.BestFit.Cursor = System.Windows.Forms.Cursors.Default
        Me.BestFit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BestFit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BestFit.Location = New System.Drawing.Point(103, 136)
        Me.BestFit.Name = "BestFit"
        Me.BestFit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BestFit.Size = New System.Drawing.Size(96, 18)
        Me.BestFit.TabIndex = 88
        Me.BestFit.Text = "--"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(10, 136)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(96, 26)
        Me.Label10.TabIndex = 87
        Me.Label10.Text = "Best Fit Grade:"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Image = Global.SiteLeveller.My.Resources.Resources.Apply
        Me.Button2.Location = New System.Drawing.Point(194, 154)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(27, 24)
        Me.Button2.TabIndex = 86
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Bearing
        '
        Me.Bearing.AcceptsReturn = True
        Me.Bearing.BackColor = System.Drawing.SystemColors.Window
        Me.Bearing.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Bearing.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bearing.Location = New System.Drawing.Point(106, 157)
        Me.Bearing.MaxLength = 0
        Me.Bearing.Name = "Bearing"
        Me.Bearing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bearing.Size = New System.Drawing.Size(64, 21)
        Me.Bearing.TabIndex = 85
        Me.Bearing.Text = "0"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(10, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(96, 18)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Grade:             -"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(10, 110)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(96, 26)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Slope:             1:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(10, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(96, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Hinge Point Ch:"
        '
        'Hinge_Point_Ch
        '
        Me.Hinge_Point_Ch.BackColor = System.Drawing.SystemColors.Window
        Me.Hinge_Point_Ch.Cursor = System.Windows.Forms.Cursors.Default
        Me.Hinge_Point_Ch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Hinge_Point_Ch.Location = New System.Drawing.Point(106, 23)
        Me.Hinge_Point_Ch.Name = "Hinge_Point_Ch"
        Me.Hinge_Point_Ch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Hinge_Point_Ch.Size = New System.Drawing.Size(64, 21)
        Me.Hinge_Point_Ch.TabIndex = 1
        '
        'a_Grade
        '
        Me.a_Grade.AcceptsReturn = True
        Me.a_Grade.BackColor = System.Drawing.SystemColors.Window
        Me.a_Grade.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.a_Grade.ForeColor = System.Drawing.SystemColors.WindowText
        Me.a_Grade.Location = New System.Drawing.Point(106, 82)
        Me.a_Grade.MaxLength = 0
        Me.a_Grade.Name = "a_Grade"
        Me.a_Grade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.a_Grade.Size = New System.Drawing.Size(64, 21)
        Me.a_Grade.TabIndex = 2
        Me.a_Grade.Text = ".05"
        '
        'Grade_Sign
        '
        Me.Grade_Sign.BackColor = System.Drawing.SystemColors.Control
        Me.Grade_Sign.Cursor = System.Windows.Forms.Cursors.Default
        Me.Grade_Sign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Grade_Sign.Location = New System.Drawing.Point(170, 85)
        Me.Grade_Sign.Name = "Grade_Sign"
        Me.Grade_Sign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Grade_Sign.Size = New System.Drawing.Size(18, 15)
        Me.Grade_Sign.TabIndex = 4
        Me.Grade_Sign.Text = "%"
        '
        'Hinge_Point_Z
        '
        Me.Hinge_Point_Z.AcceptsReturn = True
        Me.Hinge_Point_Z.BackColor = System.Drawing.SystemColors.Window
        Me.Hinge_Point_Z.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Hinge_Point_Z.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Hinge_Point_Z.Location = New System.Drawing.Point(106, 47)
        Me.Hinge_Point_Z.MaxLength = 0
        Me.Hinge_Point_Z.Name = "Hinge_Point_Z"
        Me.Hinge_Point_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Hinge_Point_Z.Size = New System.Drawing.Size(64, 21)
        Me.Hinge_Point_Z.TabIndex = 5
        Me.Hinge_Point_Z.Text = "100.000"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(10, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(96, 24)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Hinge Point Z:"
        '
        'CommandButton3
        '
        Me.CommandButton3.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton3.Image = Global.SiteLeveller.My.Resources.Resources.icon_picker
        Me.CommandButton3.Location = New System.Drawing.Point(282, 20)
        Me.CommandButton3.Name = "CommandButton3"
        Me.CommandButton3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton3.Size = New System.Drawing.Size(27, 24)
        Me.CommandButton3.TabIndex = 7
        Me.CommandButton3.UseVisualStyleBackColor = False
        '
        'L1
        '
        Me.L1.BackColor = System.Drawing.SystemColors.Control
        Me.L1.Checked = True
        Me.L1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.L1.Cursor = System.Windows.Forms.Cursors.Default
        Me.L1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L1.Location = New System.Drawing.Point(197, 47)
        Me.L1.Name = "L1"
        Me.L1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L1.Size = New System.Drawing.Size(47, 21)
        Me.L1.TabIndex = 8
        Me.L1.Text = "Lock"
        Me.L1.UseVisualStyleBackColor = False
        '
        'L2
        '
        Me.L2.BackColor = System.Drawing.SystemColors.Control
        Me.L2.Checked = True
        Me.L2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.L2.Cursor = System.Windows.Forms.Cursors.Default
        Me.L2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L2.Location = New System.Drawing.Point(197, 93)
        Me.L2.Name = "L2"
        Me.L2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L2.Size = New System.Drawing.Size(63, 21)
        Me.L2.TabIndex = 9
        Me.L2.Text = "Lock"
        Me.L2.UseVisualStyleBackColor = False
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.SystemColors.Control
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(10, 162)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(96, 18)
        Me.Label52.TabIndex = 10
        Me.Label52.Text = "Bearing:"
        '
        'CommandButton8
        '
        Me.CommandButton8.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton8.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton8.Image = Global.SiteLeveller.My.Resources.Resources.icon_picker
        Me.CommandButton8.Location = New System.Drawing.Point(282, 44)
        Me.CommandButton8.Name = "CommandButton8"
        Me.CommandButton8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton8.Size = New System.Drawing.Size(27, 24)
        Me.CommandButton8.TabIndex = 11
        Me.CommandButton8.UseVisualStyleBackColor = False
        '
        'CommandButton9
        '
        Me.CommandButton9.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton9.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton9.Image = CType(resources.GetObject("CommandButton9.Image"), System.Drawing.Image)
        Me.CommandButton9.Location = New System.Drawing.Point(282, 90)
        Me.CommandButton9.Name = "CommandButton9"
        Me.CommandButton9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton9.Size = New System.Drawing.Size(27, 24)
        Me.CommandButton9.TabIndex = 12
        Me.CommandButton9.UseVisualStyleBackColor = False
        '
        'CommandButton10
        '
        Me.CommandButton10.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton10.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton10.Image = CType(resources.GetObject("CommandButton10.Image"), System.Drawing.Image)
        Me.CommandButton10.Location = New System.Drawing.Point(282, 156)
        Me.CommandButton10.Name = "CommandButton10"
        Me.CommandButton10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton10.Size = New System.Drawing.Size(27, 24)
        Me.CommandButton10.TabIndex = 13
        Me.CommandButton10.UseVisualStyleBackColor = False
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox1.Location = New System.Drawing.Point(-62, -32)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox1.Size = New System.Drawing.Size(208, 21)
        Me.ComboBox1.TabIndex = 17
        '
        'a_Slope1
        '
        Me.a_Slope1.AcceptsReturn = True
        Me.a_Slope1.BackColor = System.Drawing.SystemColors.Window
        Me.a_Slope1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.a_Slope1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.a_Slope1.Location = New System.Drawing.Point(106, 107)
        Me.a_Slope1.MaxLength = 0
        Me.a_Slope1.Name = "a_Slope1"
        Me.a_Slope1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.a_Slope1.Size = New System.Drawing.Size(64, 21)
        Me.a_Slope1.TabIndex = 19
        Me.a_Slope1.Text = "700"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(-86, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(96, 24)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Feature Line:"
        '
        'FL_Display
        '
        Me.FL_Display.AcceptsReturn = True
        Me.FL_Display.BackColor = System.Drawing.SystemColors.Window
        Me.FL_Display.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FL_Display.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FL_Display.Location = New System.Drawing.Point(10, 51)
        Me.FL_Display.MaxLength = 0
        Me.FL_Display.Name = "FL_Display"
        Me.FL_Display.ReadOnly = True
        Me.FL_Display.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FL_Display.Size = New System.Drawing.Size(152, 21)
        Me.FL_Display.TabIndex = 16
        '
        'Grade_Angle
        '
        Me.Grade_Angle.AcceptsReturn = True
        Me.Grade_Angle.BackColor = System.Drawing.SystemColors.Window
        Me.Grade_Angle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Grade_Angle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Grade_Angle.Location = New System.Drawing.Point(669, 64)
        Me.Grade_Angle.MaxLength = 0
        Me.Grade_Angle.Name = "Grade_Angle"
        Me.Grade_Angle.ReadOnly = True
        Me.Grade_Angle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Grade_Angle.Size = New System.Drawing.Size(64, 21)
        Me.Grade_Angle.TabIndex = 14
        Me.Grade_Angle.Text = "Not Set"
        '
        'CommandButton7
        '
        Me.CommandButton7.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton7.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton7.Location = New System.Drawing.Point(45, 417)
        Me.CommandButton7.Name = "CommandButton7"
        Me.CommandButton7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton7.Size = New System.Drawing.Size(280, 27)
        Me.CommandButton7.TabIndex = 15
        Me.CommandButton7.Text = "Best Fit Bay"
        Me.CommandButton7.UseVisualStyleBackColor = False
        '
        'Change_GS
        '
        Me.Change_GS.BackColor = System.Drawing.SystemColors.Control
        Me.Change_GS.Cursor = System.Windows.Forms.Cursors.Default
        Me.Change_GS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Change_GS.Location = New System.Drawing.Point(346, 386)
        Me.Change_GS.Name = "Change_GS"
        Me.Change_GS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Change_GS.Size = New System.Drawing.Size(91, 24)
        Me.Change_GS.TabIndex = 18
        Me.Change_GS.Text = "Grade            -"
        Me.Change_GS.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(32, 552)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(96, 24)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "Grade:                  -"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.ListBox1)
        Me.Frame2.Controls.Add(Me.CommandButton13)
        Me.Frame2.Controls.Add(Me.CommandButton14)
        Me.Frame2.Controls.Add(Me.CommandButton15)
        Me.Frame2.Controls.Add(Me.CommandButton16)
        Me.Frame2.Controls.Add(Me.CommandButton17)
        Me.Frame2.Controls.Add(Me.FL_Display)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(792, 64)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(232, 328)
        Me.Frame2.TabIndex = 2
        Me.Frame2.TabStop = False
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.SystemColors.Window
        Me.ListBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListBox1.Location = New System.Drawing.Point(10, 40)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListBox1.Size = New System.Drawing.Size(207, 121)
        Me.ListBox1.TabIndex = 5
        '
        'CommandButton13
        '
        Me.CommandButton13.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton13.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton13.Location = New System.Drawing.Point(10, 176)
        Me.CommandButton13.Name = "CommandButton13"
        Me.CommandButton13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton13.Size = New System.Drawing.Size(208, 27)
        Me.CommandButton13.TabIndex = 0
        Me.CommandButton13.Text = "New Bay"
        Me.CommandButton13.UseVisualStyleBackColor = False
        '
        'CommandButton14
        '
        Me.CommandButton14.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton14.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton14.Location = New System.Drawing.Point(10, 200)
        Me.CommandButton14.Name = "CommandButton14"
        Me.CommandButton14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton14.Size = New System.Drawing.Size(208, 27)
        Me.CommandButton14.TabIndex = 1
        Me.CommandButton14.Text = "Delete Bay (s)"
        Me.CommandButton14.UseVisualStyleBackColor = False
        '
        'CommandButton15
        '
        Me.CommandButton15.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton15.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton15.Location = New System.Drawing.Point(10, 224)
        Me.CommandButton15.Name = "CommandButton15"
        Me.CommandButton15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton15.Size = New System.Drawing.Size(208, 27)
        Me.CommandButton15.TabIndex = 2
        Me.CommandButton15.Text = "Best Fit Bay (s)"
        Me.CommandButton15.UseVisualStyleBackColor = False
        '
        'CommandButton16
        '
        Me.CommandButton16.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton16.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton16.Location = New System.Drawing.Point(10, 248)
        Me.CommandButton16.Name = "CommandButton16"
        Me.CommandButton16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton16.Size = New System.Drawing.Size(208, 27)
        Me.CommandButton16.TabIndex = 3
        Me.CommandButton16.Text = "Summary Table"
        Me.CommandButton16.UseVisualStyleBackColor = False
        '
        'CommandButton17
        '
        Me.CommandButton17.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton17.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton17.Location = New System.Drawing.Point(10, 272)
        Me.CommandButton17.Name = "CommandButton17"
        Me.CommandButton17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton17.Size = New System.Drawing.Size(208, 27)
        Me.CommandButton17.TabIndex = 4
        Me.CommandButton17.Text = "Settings"
        Me.CommandButton17.UseVisualStyleBackColor = False
        '
        'Create_Surface
        '
        Me.Create_Surface.BackColor = System.Drawing.SystemColors.Control
        Me.Create_Surface.Checked = True
        Me.Create_Surface.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Create_Surface.Cursor = System.Windows.Forms.Cursors.Default
        Me.Create_Surface.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Create_Surface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Create_Surface.Location = New System.Drawing.Point(264, 624)
        Me.Create_Surface.Name = "Create_Surface"
        Me.Create_Surface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Create_Surface.Size = New System.Drawing.Size(176, 23)
        Me.Create_Surface.TabIndex = 5
        Me.Create_Surface.Text = "Create Surface"
        Me.Create_Surface.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(96, 24)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Bay Name:"
        '
        'Frame14
        '
        Me.Frame14.BackColor = System.Drawing.SystemColors.Control
        Me.Frame14.Controls.Add(Me.No_Labels)
        Me.Frame14.Controls.Add(Me.Label8)
        Me.Frame14.Controls.Add(Me.aCFRatio)
        Me.Frame14.Controls.Add(Me.Label9)
        Me.Frame14.Controls.Add(Me.Bay_Width)
        Me.Frame14.Controls.Add(Me.Label37)
        Me.Frame14.Controls.Add(Me.Label40)
        Me.Frame14.Controls.Add(Me.TC_Text)
        Me.Frame14.Controls.Add(Me.RT_Text)
        Me.Frame14.Controls.Add(Me.CUTHA_Text)
        Me.Frame14.Controls.Add(Me.Label53)
        Me.Frame14.Controls.Add(Me.Haul_Text)
        Me.Frame14.Controls.Add(Me.Label55)
        Me.Frame14.Controls.Add(Me.Bay_Area)
        Me.Frame14.Controls.Add(Me.Label57)
        Me.Frame14.Controls.Add(Me.Bay_Elevations)
        Me.Frame14.Controls.Add(Me.Label58)
        Me.Frame14.Controls.Add(Me.TTC)
        Me.Frame14.Controls.Add(Me.TTF)
        Me.Frame14.Controls.Add(Me.Label66)
        Me.Frame14.Controls.Add(Me.Label67)
        Me.Frame14.Controls.Add(Me.To_CUT)
        Me.Frame14.Controls.Add(Me.Label71)
        Me.Frame14.Controls.Add(Me.Label72)
        Me.Frame14.Controls.Add(Me.To_FILL)
        Me.Frame14.Controls.Add(Me.Import_Export)
        Me.Frame14.Controls.Add(Me.Label73)
        Me.Frame14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame14.Location = New System.Drawing.Point(330, 3)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(312, 360)
        Me.Frame14.TabIndex = 3
        Me.Frame14.TabStop = False
        '
        'No_Labels
        '
        Me.No_Labels.BackColor = System.Drawing.SystemColors.Control
        Me.No_Labels.Cursor = System.Windows.Forms.Cursors.Default
        Me.No_Labels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.No_Labels.Location = New System.Drawing.Point(197, 339)
        Me.No_Labels.Name = "No_Labels"
        Me.No_Labels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.No_Labels.Size = New System.Drawing.Size(138, 21)
        Me.No_Labels.TabIndex = 31
        Me.No_Labels.Text = "No Label Output"
        Me.No_Labels.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(10, 316)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(128, 18)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "Cut/Fill Ratio:"
        '
        'aCFRatio
        '
        Me.aCFRatio.AcceptsReturn = True
        Me.aCFRatio.BackColor = System.Drawing.SystemColors.Control
        Me.aCFRatio.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.aCFRatio.Enabled = False
        Me.aCFRatio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aCFRatio.Location = New System.Drawing.Point(144, 309)
        Me.aCFRatio.MaxLength = 0
        Me.aCFRatio.Name = "aCFRatio"
        Me.aCFRatio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aCFRatio.Size = New System.Drawing.Size(160, 21)
        Me.aCFRatio.TabIndex = 27
        Me.aCFRatio.Text = "0"
        Me.aCFRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(10, 261)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(128, 24)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Bay Width:"
        '
        'Bay_Width
        '
        Me.Bay_Width.AcceptsReturn = True
        Me.Bay_Width.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Bay_Width.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Bay_Width.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_Width.Location = New System.Drawing.Point(146, 258)
        Me.Bay_Width.MaxLength = 0
        Me.Bay_Width.Name = "Bay_Width"
        Me.Bay_Width.ReadOnly = True
        Me.Bay_Width.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_Width.Size = New System.Drawing.Size(160, 21)
        Me.Bay_Width.TabIndex = 29
        Me.Bay_Width.Text = "- m"
        Me.Bay_Width.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.SystemColors.Control
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(10, 91)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(128, 24)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Exist. Topsoil Removed:"
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.SystemColors.Control
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(10, 115)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(128, 24)
        Me.Label40.TabIndex = 1
        Me.Label40.Text = "Reinst. Topsoil (Total):"
        '
        'TC_Text
        '
        Me.TC_Text.AcceptsReturn = True
        Me.TC_Text.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TC_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TC_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TC_Text.Location = New System.Drawing.Point(146, 91)
        Me.TC_Text.MaxLength = 0
        Me.TC_Text.Name = "TC_Text"
        Me.TC_Text.ReadOnly = True
        Me.TC_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TC_Text.Size = New System.Drawing.Size(160, 21)
        Me.TC_Text.TabIndex = 6
        Me.TC_Text.Text = "-  "
        Me.TC_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RT_Text
        '
        Me.RT_Text.AcceptsReturn = True
        Me.RT_Text.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.RT_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RT_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RT_Text.Location = New System.Drawing.Point(146, 115)
        Me.RT_Text.MaxLength = 0
        Me.RT_Text.Name = "RT_Text"
        Me.RT_Text.ReadOnly = True
        Me.RT_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RT_Text.Size = New System.Drawing.Size(160, 21)
        Me.RT_Text.TabIndex = 7
        Me.RT_Text.Text = "-  "
        Me.RT_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CUTHA_Text
        '
        Me.CUTHA_Text.AcceptsReturn = True
        Me.CUTHA_Text.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CUTHA_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CUTHA_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CUTHA_Text.Location = New System.Drawing.Point(146, 64)
        Me.CUTHA_Text.MaxLength = 0
        Me.CUTHA_Text.Name = "CUTHA_Text"
        Me.CUTHA_Text.ReadOnly = True
        Me.CUTHA_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CUTHA_Text.Size = New System.Drawing.Size(160, 21)
        Me.CUTHA_Text.TabIndex = 22
        Me.CUTHA_Text.Text = "-  "
        Me.CUTHA_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.SystemColors.Control
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(10, 64)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(136, 24)
        Me.Label53.TabIndex = 23
        Me.Label53.Text = "Total Cut/Ha:"
        '
        'Haul_Text
        '
        Me.Haul_Text.AcceptsReturn = True
        Me.Haul_Text.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Haul_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Haul_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Haul_Text.Location = New System.Drawing.Point(146, 187)
        Me.Haul_Text.MaxLength = 0
        Me.Haul_Text.Name = "Haul_Text"
        Me.Haul_Text.ReadOnly = True
        Me.Haul_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Haul_Text.Size = New System.Drawing.Size(160, 21)
        Me.Haul_Text.TabIndex = 8
        Me.Haul_Text.Text = "- m"
        Me.Haul_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.SystemColors.Control
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(10, 187)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(128, 24)
        Me.Label55.TabIndex = 9
        Me.Label55.Text = "Haulage Distance:"
        '
        'Bay_Area
        '
        Me.Bay_Area.AcceptsReturn = True
        Me.Bay_Area.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Bay_Area.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Bay_Area.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_Area.Location = New System.Drawing.Point(146, 211)
        Me.Bay_Area.MaxLength = 0
        Me.Bay_Area.Name = "Bay_Area"
        Me.Bay_Area.ReadOnly = True
        Me.Bay_Area.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_Area.Size = New System.Drawing.Size(160, 21)
        Me.Bay_Area.TabIndex = 10
        Me.Bay_Area.Text = "5000  "
        Me.Bay_Area.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.SystemColors.Control
        Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(10, 211)
        Me.Label57.Name = "Label57"
        Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label57.Size = New System.Drawing.Size(128, 24)
        Me.Label57.TabIndex = 11
        Me.Label57.Text = "Area:"
        '
        'Bay_Elevations
        '
        Me.Bay_Elevations.AcceptsReturn = True
        Me.Bay_Elevations.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Bay_Elevations.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Bay_Elevations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_Elevations.Location = New System.Drawing.Point(146, 235)
        Me.Bay_Elevations.MaxLength = 0
        Me.Bay_Elevations.Name = "Bay_Elevations"
        Me.Bay_Elevations.ReadOnly = True
        Me.Bay_Elevations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_Elevations.Size = New System.Drawing.Size(160, 21)
        Me.Bay_Elevations.TabIndex = 12
        Me.Bay_Elevations.Text = "101.257 (min) 102.879 (max)"
        Me.Bay_Elevations.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.SystemColors.Control
        Me.Label58.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(10, 235)
        Me.Label58.Name = "Label58"
        Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label58.Size = New System.Drawing.Size(128, 24)
        Me.Label58.TabIndex = 13
        Me.Label58.Text = "Bay Elevations:"
        '
        'TTC
        '
        Me.TTC.AcceptsReturn = True
        Me.TTC.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TTC.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TTC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TTC.Location = New System.Drawing.Point(146, 139)
        Me.TTC.MaxLength = 0
        Me.TTC.Name = "TTC"
        Me.TTC.ReadOnly = True
        Me.TTC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TTC.Size = New System.Drawing.Size(160, 21)
        Me.TTC.TabIndex = 14
        Me.TTC.Text = "-  "
        Me.TTC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TTF
        '
        Me.TTF.AcceptsReturn = True
        Me.TTF.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TTF.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TTF.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TTF.Location = New System.Drawing.Point(146, 163)
        Me.TTF.MaxLength = 0
        Me.TTF.Name = "TTF"
        Me.TTF.ReadOnly = True
        Me.TTF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TTF.Size = New System.Drawing.Size(160, 21)
        Me.TTF.TabIndex = 15
        Me.TTF.Text = "-  "
        Me.TTF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.SystemColors.Control
        Me.Label66.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(10, 139)
        Me.Label66.Name = "Label66"
        Me.Label66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label66.Size = New System.Drawing.Size(128, 24)
        Me.Label66.TabIndex = 16
        Me.Label66.Text = "Reinst. Topsoil (Cut):"
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.SystemColors.Control
        Me.Label67.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label67.Location = New System.Drawing.Point(10, 163)
        Me.Label67.Name = "Label67"
        Me.Label67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label67.Size = New System.Drawing.Size(128, 24)
        Me.Label67.TabIndex = 17
        Me.Label67.Text = "Reinst. Topsoil (Fill):"
        '
        'To_CUT
        '
        Me.To_CUT.AcceptsReturn = True
        Me.To_CUT.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.To_CUT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.To_CUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.To_CUT.Location = New System.Drawing.Point(146, 16)
        Me.To_CUT.MaxLength = 0
        Me.To_CUT.Name = "To_CUT"
        Me.To_CUT.ReadOnly = True
        Me.To_CUT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.To_CUT.Size = New System.Drawing.Size(160, 21)
        Me.To_CUT.TabIndex = 18
        Me.To_CUT.Text = "-  "
        Me.To_CUT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.SystemColors.Control
        Me.Label71.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label71.Location = New System.Drawing.Point(10, 16)
        Me.Label71.Name = "Label71"
        Me.Label71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label71.Size = New System.Drawing.Size(128, 24)
        Me.Label71.TabIndex = 19
        Me.Label71.Text = "Total Cut:"
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.SystemColors.Control
        Me.Label72.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label72.Location = New System.Drawing.Point(10, 40)
        Me.Label72.Name = "Label72"
        Me.Label72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label72.Size = New System.Drawing.Size(128, 24)
        Me.Label72.TabIndex = 20
        Me.Label72.Text = "Total Fill:"
        '
        'To_FILL
        '
        Me.To_FILL.AcceptsReturn = True
        Me.To_FILL.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.To_FILL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.To_FILL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.To_FILL.Location = New System.Drawing.Point(146, 40)
        Me.To_FILL.MaxLength = 0
        Me.To_FILL.Name = "To_FILL"
        Me.To_FILL.ReadOnly = True
        Me.To_FILL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.To_FILL.Size = New System.Drawing.Size(160, 21)
        Me.To_FILL.TabIndex = 21
        Me.To_FILL.Text = "-  "
        Me.To_FILL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Import_Export
        '
        Me.Import_Export.AcceptsReturn = True
        Me.Import_Export.BackColor = System.Drawing.Color.White
        Me.Import_Export.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Import_Export.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Import_Export.Location = New System.Drawing.Point(146, 285)
        Me.Import_Export.MaxLength = 0
        Me.Import_Export.Name = "Import_Export"
        Me.Import_Export.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Import_Export.Size = New System.Drawing.Size(160, 21)
        Me.Import_Export.TabIndex = 24
        Me.Import_Export.Text = "0"
        Me.Import_Export.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.SystemColors.Control
        Me.Label73.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(10, 288)
        Me.Label73.Name = "Label73"
        Me.Label73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label73.Size = New System.Drawing.Size(128, 24)
        Me.Label73.TabIndex = 25
        Me.Label73.Text = "Import/Export:"
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.SystemColors.Control
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(441, 515)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(128, 24)
        Me.Label44.TabIndex = 2
        Me.Label44.Text = "Standard Cut:"
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.SystemColors.Control
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(441, 539)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(128, 24)
        Me.Label46.TabIndex = 3
        Me.Label46.Text = "Standard Fill:"
        '
        'SC_Text
        '
        Me.SC_Text.AcceptsReturn = True
        Me.SC_Text.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.SC_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SC_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SC_Text.Location = New System.Drawing.Point(577, 515)
        Me.SC_Text.MaxLength = 0
        Me.SC_Text.Name = "SC_Text"
        Me.SC_Text.ReadOnly = True
        Me.SC_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SC_Text.Size = New System.Drawing.Size(160, 21)
        Me.SC_Text.TabIndex = 4
        Me.SC_Text.Text = "-  "
        Me.SC_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SF_Text
        '
        Me.SF_Text.AcceptsReturn = True
        Me.SF_Text.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.SF_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SF_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SF_Text.Location = New System.Drawing.Point(577, 539)
        Me.SF_Text.MaxLength = 0
        Me.SF_Text.Name = "SF_Text"
        Me.SF_Text.ReadOnly = True
        Me.SF_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SF_Text.Size = New System.Drawing.Size(160, 21)
        Me.SF_Text.TabIndex = 5
        Me.SF_Text.Text = "-  "
        Me.SF_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TC
        '
        Me.TC.BackColor = System.Drawing.SystemColors.Control
        Me.TC.Cursor = System.Windows.Forms.Cursors.Default
        Me.TC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TC.Location = New System.Drawing.Point(256, 544)
        Me.TC.Name = "TC"
        Me.TC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TC.Size = New System.Drawing.Size(160, 24)
        Me.TC.TabIndex = 12
        Me.TC.Text = "-  "
        '
        'RT
        '
        Me.RT.BackColor = System.Drawing.SystemColors.Control
        Me.RT.Cursor = System.Windows.Forms.Cursors.Default
        Me.RT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RT.Location = New System.Drawing.Point(256, 568)
        Me.RT.Name = "RT"
        Me.RT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RT.Size = New System.Drawing.Size(160, 24)
        Me.RT.TabIndex = 13
        Me.RT.Text = "-  "
        '
        'SC
        '
        Me.SC.BackColor = System.Drawing.SystemColors.Control
        Me.SC.Cursor = System.Windows.Forms.Cursors.Default
        Me.SC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SC.Location = New System.Drawing.Point(256, 472)
        Me.SC.Name = "SC"
        Me.SC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SC.Size = New System.Drawing.Size(160, 24)
        Me.SC.TabIndex = 10
        Me.SC.Text = "-  "
        '
        'SF
        '
        Me.SF.BackColor = System.Drawing.SystemColors.Control
        Me.SF.Cursor = System.Windows.Forms.Cursors.Default
        Me.SF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SF.Location = New System.Drawing.Point(256, 496)
        Me.SF.Name = "SF"
        Me.SF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SF.Size = New System.Drawing.Size(160, 24)
        Me.SF.TabIndex = 14
        Me.SF.Text = "-  "
        '
        'NV
        '
        Me.NV.BackColor = System.Drawing.SystemColors.Control
        Me.NV.Cursor = System.Windows.Forms.Cursors.Default
        Me.NV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NV.ForeColor = System.Drawing.SystemColors.InfoText
        Me.NV.Location = New System.Drawing.Point(256, 592)
        Me.NV.Name = "NV"
        Me.NV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NV.Size = New System.Drawing.Size(160, 24)
        Me.NV.TabIndex = 11
        Me.NV.Text = "-  "
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.SystemColors.Control
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(288, 752)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(96, 24)
        Me.Label48.TabIndex = 37
        Me.Label48.Text = "Net Topsoil Vol.:"
        '
        'NSV
        '
        Me.NSV.BackColor = System.Drawing.SystemColors.Control
        Me.NSV.Cursor = System.Windows.Forms.Cursors.Default
        Me.NSV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NSV.ForeColor = System.Drawing.SystemColors.InfoText
        Me.NSV.Location = New System.Drawing.Point(256, 520)
        Me.NSV.Name = "NSV"
        Me.NSV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NSV.Size = New System.Drawing.Size(160, 24)
        Me.NSV.TabIndex = 15
        Me.NSV.Text = "-  "
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.SystemColors.Control
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(288, 776)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(120, 24)
        Me.Label50.TabIndex = 39
        Me.Label50.Text = "Net Standard. Vol.:"
        '
        'Natural_Surface
        '
        Me.Natural_Surface.BackColor = System.Drawing.SystemColors.Window
        Me.Natural_Surface.Cursor = System.Windows.Forms.Cursors.Default
        Me.Natural_Surface.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Natural_Surface.Location = New System.Drawing.Point(774, 37)
        Me.Natural_Surface.Name = "Natural_Surface"
        Me.Natural_Surface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Natural_Surface.Size = New System.Drawing.Size(208, 21)
        Me.Natural_Surface.TabIndex = 25
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.SystemColors.Control
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(678, 37)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(96, 24)
        Me.Label51.TabIndex = 23
        Me.Label51.Text = "Base Surface:"
        '
        'CheckBox3
        '
        Me.CheckBox3.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox3.Location = New System.Drawing.Point(72, 456)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox3.Size = New System.Drawing.Size(63, 21)
        Me.CheckBox3.TabIndex = 22
        Me.CheckBox3.Text = "Lock"
        Me.CheckBox3.UseVisualStyleBackColor = False
        Me.CheckBox3.Visible = False
        '
        'GA_X
        '
        Me.GA_X.BackColor = System.Drawing.SystemColors.Control
        Me.GA_X.Cursor = System.Windows.Forms.Cursors.Default
        Me.GA_X.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GA_X.Location = New System.Drawing.Point(678, 223)
        Me.GA_X.Name = "GA_X"
        Me.GA_X.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GA_X.Size = New System.Drawing.Size(184, 24)
        Me.GA_X.TabIndex = 6
        Me.GA_X.Text = "0"
        '
        'GA_Y
        '
        Me.GA_Y.BackColor = System.Drawing.SystemColors.Control
        Me.GA_Y.Cursor = System.Windows.Forms.Cursors.Default
        Me.GA_Y.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GA_Y.Location = New System.Drawing.Point(678, 193)
        Me.GA_Y.Name = "GA_Y"
        Me.GA_Y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GA_Y.Size = New System.Drawing.Size(184, 24)
        Me.GA_Y.TabIndex = 7
        Me.GA_Y.Text = "0"
        '
        'Loaded
        '
        Me.Loaded.BackColor = System.Drawing.SystemColors.Control
        Me.Loaded.Cursor = System.Windows.Forms.Cursors.Default
        Me.Loaded.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Loaded.Location = New System.Drawing.Point(88, 536)
        Me.Loaded.Name = "Loaded"
        Me.Loaded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Loaded.Size = New System.Drawing.Size(184, 24)
        Me.Loaded.TabIndex = 8
        Me.Loaded.Text = "0"
        '
        'Temp2
        '
        Me.Temp2.BackColor = System.Drawing.SystemColors.Control
        Me.Temp2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Temp2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Temp2.Location = New System.Drawing.Point(638, 179)
        Me.Temp2.Name = "Temp2"
        Me.Temp2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Temp2.Size = New System.Drawing.Size(184, 24)
        Me.Temp2.TabIndex = 9
        '
        'NSV_Text
        '
        Me.NSV_Text.AcceptsReturn = True
        Me.NSV_Text.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.NSV_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NSV_Text.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NSV_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NSV_Text.Location = New System.Drawing.Point(400, 776)
        Me.NSV_Text.MaxLength = 0
        Me.NSV_Text.Name = "NSV_Text"
        Me.NSV_Text.ReadOnly = True
        Me.NSV_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NSV_Text.Size = New System.Drawing.Size(184, 21)
        Me.NSV_Text.TabIndex = 38
        Me.NSV_Text.Text = "-  "
        Me.NSV_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NV_Text
        '
        Me.NV_Text.AcceptsReturn = True
        Me.NV_Text.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.NV_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NV_Text.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NV_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NV_Text.Location = New System.Drawing.Point(400, 752)
        Me.NV_Text.MaxLength = 0
        Me.NV_Text.Name = "NV_Text"
        Me.NV_Text.ReadOnly = True
        Me.NV_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NV_Text.Size = New System.Drawing.Size(184, 21)
        Me.NV_Text.TabIndex = 36
        Me.NV_Text.Text = "-  "
        Me.NV_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Cutm3_Text
        '
        Me.Cutm3_Text.AcceptsReturn = True
        Me.Cutm3_Text.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Cutm3_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Cutm3_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cutm3_Text.Location = New System.Drawing.Point(400, 720)
        Me.Cutm3_Text.MaxLength = 0
        Me.Cutm3_Text.Name = "Cutm3_Text"
        Me.Cutm3_Text.ReadOnly = True
        Me.Cutm3_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cutm3_Text.Size = New System.Drawing.Size(184, 21)
        Me.Cutm3_Text.TabIndex = 34
        Me.Cutm3_Text.Text = "-  "
        Me.Cutm3_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.SystemColors.Control
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(288, 720)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(96, 24)
        Me.Label54.TabIndex = 35
        Me.Label54.Text = "Standard Cut/ :"
        '
        'Temp3
        '
        Me.Temp3.BackColor = System.Drawing.SystemColors.Control
        Me.Temp3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Temp3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Temp3.Location = New System.Drawing.Point(88, 584)
        Me.Temp3.Name = "Temp3"
        Me.Temp3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Temp3.Size = New System.Drawing.Size(184, 24)
        Me.Temp3.TabIndex = 16
        Me.Temp3.Text = "Select Feature Line"
        '
        'CommandButton12
        '
        Me.CommandButton12.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton12.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton12.Location = New System.Drawing.Point(536, 432)
        Me.CommandButton12.Name = "CommandButton12"
        Me.CommandButton12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton12.Size = New System.Drawing.Size(88, 27)
        Me.CommandButton12.TabIndex = 17
        Me.CommandButton12.Text = "--LABEL OUTPUT TEST--"
        Me.CommandButton12.UseVisualStyleBackColor = False
        '
        'f_Dist_Extension
        '
        Me.f_Dist_Extension.BackColor = System.Drawing.SystemColors.Control
        Me.f_Dist_Extension.Cursor = System.Windows.Forms.Cursors.Default
        Me.f_Dist_Extension.ForeColor = System.Drawing.SystemColors.ControlText
        Me.f_Dist_Extension.Location = New System.Drawing.Point(80, 632)
        Me.f_Dist_Extension.Name = "f_Dist_Extension"
        Me.f_Dist_Extension.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.f_Dist_Extension.Size = New System.Drawing.Size(184, 24)
        Me.f_Dist_Extension.TabIndex = 18
        Me.f_Dist_Extension.Text = "0"
        '
        'f_y_intercept2
        '
        Me.f_y_intercept2.BackColor = System.Drawing.SystemColors.Control
        Me.f_y_intercept2.Cursor = System.Windows.Forms.Cursors.Default
        Me.f_y_intercept2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.f_y_intercept2.Location = New System.Drawing.Point(80, 656)
        Me.f_y_intercept2.Name = "f_y_intercept2"
        Me.f_y_intercept2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.f_y_intercept2.Size = New System.Drawing.Size(184, 24)
        Me.f_y_intercept2.TabIndex = 19
        Me.f_y_intercept2.Text = "0"
        '
        'f_The_Gradient
        '
        Me.f_The_Gradient.BackColor = System.Drawing.SystemColors.Control
        Me.f_The_Gradient.Cursor = System.Windows.Forms.Cursors.Default
        Me.f_The_Gradient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.f_The_Gradient.Location = New System.Drawing.Point(80, 680)
        Me.f_The_Gradient.Name = "f_The_Gradient"
        Me.f_The_Gradient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.f_The_Gradient.Size = New System.Drawing.Size(184, 24)
        Me.f_The_Gradient.TabIndex = 20
        Me.f_The_Gradient.Text = "0"
        '
        'f_Perp_Gradient
        '
        Me.f_Perp_Gradient.BackColor = System.Drawing.SystemColors.Control
        Me.f_Perp_Gradient.Cursor = System.Windows.Forms.Cursors.Default
        Me.f_Perp_Gradient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.f_Perp_Gradient.Location = New System.Drawing.Point(80, 704)
        Me.f_Perp_Gradient.Name = "f_Perp_Gradient"
        Me.f_Perp_Gradient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.f_Perp_Gradient.Size = New System.Drawing.Size(184, 24)
        Me.f_Perp_Gradient.TabIndex = 21
        Me.f_Perp_Gradient.Text = "0"
        '
        'Design_Surface
        '
        Me.Design_Surface.AcceptsReturn = True
        Me.Design_Surface.BackColor = System.Drawing.SystemColors.Window
        Me.Design_Surface.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Design_Surface.Enabled = False
        Me.Design_Surface.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Design_Surface.Location = New System.Drawing.Point(519, 472)
        Me.Design_Surface.MaxLength = 0
        Me.Design_Surface.Name = "Design_Surface"
        Me.Design_Surface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Design_Surface.Size = New System.Drawing.Size(208, 21)
        Me.Design_Surface.TabIndex = 26
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.SystemColors.Control
        Me.Label59.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(930, 600)
        Me.Label59.Name = "Label59"
        Me.Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label59.Size = New System.Drawing.Size(80, 24)
        Me.Label59.TabIndex = 29
        Me.Label59.Text = "Bay Type:"
        '
        'Surface_Frame
        '
        Me.Surface_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.Surface_Frame.Controls.Add(Me.CommandButton27)
        Me.Surface_Frame.Controls.Add(Me.Surface_Adjust)
        Me.Surface_Frame.Controls.Add(Me.Label70)
        Me.Surface_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Surface_Frame.Location = New System.Drawing.Point(8, 59)
        Me.Surface_Frame.Name = "Surface_Frame"
        Me.Surface_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.Surface_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Surface_Frame.Size = New System.Drawing.Size(304, 176)
        Me.Surface_Frame.TabIndex = 73
        Me.Surface_Frame.TabStop = False
        Me.Surface_Frame.Visible = False
        '
        'CommandButton27
        '
        Me.CommandButton27.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton27.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton27.Location = New System.Drawing.Point(10, 120)
        Me.CommandButton27.Name = "CommandButton27"
        Me.CommandButton27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton27.Size = New System.Drawing.Size(280, 27)
        Me.CommandButton27.TabIndex = 0
        Me.CommandButton27.Text = "Calculate Best Fit"
        Me.CommandButton27.UseVisualStyleBackColor = False
        '
        'Surface_Adjust
        '
        Me.Surface_Adjust.BackColor = System.Drawing.SystemColors.Control
        Me.Surface_Adjust.Cursor = System.Windows.Forms.Cursors.Default
        Me.Surface_Adjust.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Surface_Adjust.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Surface_Adjust.Location = New System.Drawing.Point(18, 88)
        Me.Surface_Adjust.Name = "Surface_Adjust"
        Me.Surface_Adjust.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Surface_Adjust.Size = New System.Drawing.Size(272, 24)
        Me.Surface_Adjust.TabIndex = 1
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.SystemColors.Control
        Me.Label70.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label70.Location = New System.Drawing.Point(18, 150)
        Me.Label70.Name = "Label70"
        Me.Label70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label70.Size = New System.Drawing.Size(264, 24)
        Me.Label70.TabIndex = 2
        Me.Label70.Text = "Note: Best Fit calculation is not applied to Surface."
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.SystemColors.Control
        Me.Label61.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label61.Location = New System.Drawing.Point(504, 608)
        Me.Label61.Name = "Label61"
        Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label61.Size = New System.Drawing.Size(96, 24)
        Me.Label61.TabIndex = 63
        Me.Label61.Text = "Reference X:"
        '
        'REF_X
        '
        Me.REF_X.AcceptsReturn = True
        Me.REF_X.BackColor = System.Drawing.SystemColors.Window
        Me.REF_X.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.REF_X.ForeColor = System.Drawing.SystemColors.WindowText
        Me.REF_X.Location = New System.Drawing.Point(600, 608)
        Me.REF_X.MaxLength = 0
        Me.REF_X.Name = "REF_X"
        Me.REF_X.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.REF_X.Size = New System.Drawing.Size(64, 21)
        Me.REF_X.TabIndex = 59
        '
        'REF_Z
        '
        Me.REF_Z.AcceptsReturn = True
        Me.REF_Z.BackColor = System.Drawing.SystemColors.Window
        Me.REF_Z.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.REF_Z.ForeColor = System.Drawing.SystemColors.WindowText
        Me.REF_Z.Location = New System.Drawing.Point(600, 656)
        Me.REF_Z.MaxLength = 0
        Me.REF_Z.Name = "REF_Z"
        Me.REF_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.REF_Z.Size = New System.Drawing.Size(64, 21)
        Me.REF_Z.TabIndex = 60
        Me.REF_Z.Text = "100.000"
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.SystemColors.Control
        Me.Label64.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label64.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label64.Location = New System.Drawing.Point(504, 656)
        Me.Label64.Name = "Label64"
        Me.Label64.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label64.Size = New System.Drawing.Size(96, 24)
        Me.Label64.TabIndex = 61
        Me.Label64.Text = "Reference Z:"
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.SystemColors.Control
        Me.Label65.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label65.Location = New System.Drawing.Point(504, 632)
        Me.Label65.Name = "Label65"
        Me.Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label65.Size = New System.Drawing.Size(96, 24)
        Me.Label65.TabIndex = 64
        Me.Label65.Text = "Reference Y:"
        '
        'CommandButton24
        '
        Me.CommandButton24.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton24.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton24.Location = New System.Drawing.Point(680, 600)
        Me.CommandButton24.Name = "CommandButton24"
        Me.CommandButton24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton24.Size = New System.Drawing.Size(27, 24)
        Me.CommandButton24.TabIndex = 65
        Me.CommandButton24.UseVisualStyleBackColor = False
        '
        'CommandButton26
        '
        Me.CommandButton26.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton26.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton26.Location = New System.Drawing.Point(680, 640)
        Me.CommandButton26.Name = "CommandButton26"
        Me.CommandButton26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton26.Size = New System.Drawing.Size(27, 24)
        Me.CommandButton26.TabIndex = 66
        Me.CommandButton26.UseVisualStyleBackColor = False
        '
        'REF_Y
        '
        Me.REF_Y.AcceptsReturn = True
        Me.REF_Y.BackColor = System.Drawing.SystemColors.Window
        Me.REF_Y.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.REF_Y.ForeColor = System.Drawing.SystemColors.WindowText
        Me.REF_Y.Location = New System.Drawing.Point(600, 632)
        Me.REF_Y.MaxLength = 0
        Me.REF_Y.Name = "REF_Y"
        Me.REF_Y.ReadOnly = True
        Me.REF_Y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.REF_Y.Size = New System.Drawing.Size(64, 21)
        Me.REF_Y.TabIndex = 62
        '
        'Temp4
        '
        Me.Temp4.BackColor = System.Drawing.SystemColors.Control
        Me.Temp4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Temp4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Temp4.Location = New System.Drawing.Point(678, 172)
        Me.Temp4.Name = "Temp4"
        Me.Temp4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Temp4.Size = New System.Drawing.Size(184, 24)
        Me.Temp4.TabIndex = 32
        Me.Temp4.Text = "0"
        '
        'Feature_Line
        '
        Me.Feature_Line.BackColor = System.Drawing.SystemColors.Window
        Me.Feature_Line.Cursor = System.Windows.Forms.Cursors.Default
        Me.Feature_Line.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Feature_Line.Location = New System.Drawing.Point(753, 16)
        Me.Feature_Line.Name = "Feature_Line"
        Me.Feature_Line.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Feature_Line.Size = New System.Drawing.Size(208, 21)
        Me.Feature_Line.TabIndex = 33
        '
        'Find_Hinge
        '
        Me.Find_Hinge.BackColor = System.Drawing.SystemColors.Control
        Me.Find_Hinge.Cursor = System.Windows.Forms.Cursors.Default
        Me.Find_Hinge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Find_Hinge.Location = New System.Drawing.Point(1130, 520)
        Me.Find_Hinge.Name = "Find_Hinge"
        Me.Find_Hinge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Find_Hinge.Size = New System.Drawing.Size(96, 24)
        Me.Find_Hinge.TabIndex = 40
        Me.Find_Hinge.Text = "0"
        '
        'jHP
        '
        Me.jHP.BackColor = System.Drawing.SystemColors.Control
        Me.jHP.Cursor = System.Windows.Forms.Cursors.Default
        Me.jHP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.jHP.Location = New System.Drawing.Point(752, 496)
        Me.jHP.Name = "jHP"
        Me.jHP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.jHP.Size = New System.Drawing.Size(96, 24)
        Me.jHP.TabIndex = 41
        Me.jHP.Text = "0"
        '
        'jElevation
        '
        Me.jElevation.BackColor = System.Drawing.SystemColors.Control
        Me.jElevation.Cursor = System.Windows.Forms.Cursors.Default
        Me.jElevation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.jElevation.Location = New System.Drawing.Point(753, 512)
        Me.jElevation.Name = "jElevation"
        Me.jElevation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.jElevation.Size = New System.Drawing.Size(96, 24)
        Me.jElevation.TabIndex = 42
        Me.jElevation.Text = "0"
        '
        'jGrade
        '
        Me.jGrade.BackColor = System.Drawing.SystemColors.Control
        Me.jGrade.Cursor = System.Windows.Forms.Cursors.Default
        Me.jGrade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.jGrade.Location = New System.Drawing.Point(296, 424)
        Me.jGrade.Name = "jGrade"
        Me.jGrade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.jGrade.Size = New System.Drawing.Size(96, 24)
        Me.jGrade.TabIndex = 43
        Me.jGrade.Text = "0"
        '
        'No_Update
        '
        Me.No_Update.BackColor = System.Drawing.SystemColors.Control
        Me.No_Update.Cursor = System.Windows.Forms.Cursors.Default
        Me.No_Update.ForeColor = System.Drawing.SystemColors.ControlText
        Me.No_Update.Location = New System.Drawing.Point(192, 424)
        Me.No_Update.Name = "No_Update"
        Me.No_Update.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.No_Update.Size = New System.Drawing.Size(96, 24)
        Me.No_Update.TabIndex = 44
        Me.No_Update.Text = "0"
        '
        'Defined_BDY
        '
        Me.Defined_BDY.BackColor = System.Drawing.SystemColors.Control
        Me.Defined_BDY.Cursor = System.Windows.Forms.Cursors.Default
        Me.Defined_BDY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Defined_BDY.Location = New System.Drawing.Point(416, 480)
        Me.Defined_BDY.Name = "Defined_BDY"
        Me.Defined_BDY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Defined_BDY.Size = New System.Drawing.Size(184, 24)
        Me.Defined_BDY.TabIndex = 46
        Me.Defined_BDY.Text = "0"
        '
        'DF1X
        '
        Me.DF1X.BackColor = System.Drawing.SystemColors.Control
        Me.DF1X.Cursor = System.Windows.Forms.Cursors.Default
        Me.DF1X.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DF1X.Location = New System.Drawing.Point(416, 504)
        Me.DF1X.Name = "DF1X"
        Me.DF1X.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DF1X.Size = New System.Drawing.Size(184, 24)
        Me.DF1X.TabIndex = 47
        Me.DF1X.Text = "0"
        '
        'DF1Y
        '
        Me.DF1Y.BackColor = System.Drawing.SystemColors.Control
        Me.DF1Y.Cursor = System.Windows.Forms.Cursors.Default
        Me.DF1Y.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DF1Y.Location = New System.Drawing.Point(416, 528)
        Me.DF1Y.Name = "DF1Y"
        Me.DF1Y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DF1Y.Size = New System.Drawing.Size(184, 24)
        Me.DF1Y.TabIndex = 48
        Me.DF1Y.Text = "0"
        '
        'DF2X
        '
        Me.DF2X.BackColor = System.Drawing.SystemColors.Control
        Me.DF2X.Cursor = System.Windows.Forms.Cursors.Default
        Me.DF2X.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DF2X.Location = New System.Drawing.Point(416, 552)
        Me.DF2X.Name = "DF2X"
        Me.DF2X.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DF2X.Size = New System.Drawing.Size(184, 24)
        Me.DF2X.TabIndex = 49
        Me.DF2X.Text = "0"
        '
        'DF2Y
        '
        Me.DF2Y.BackColor = System.Drawing.SystemColors.Control
        Me.DF2Y.Cursor = System.Windows.Forms.Cursors.Default
        Me.DF2Y.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DF2Y.Location = New System.Drawing.Point(416, 576)
        Me.DF2Y.Name = "DF2Y"
        Me.DF2Y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DF2Y.Size = New System.Drawing.Size(184, 24)
        Me.DF2Y.TabIndex = 50
        Me.DF2Y.Text = "0"
        '
        'HingePX
        '
        Me.HingePX.BackColor = System.Drawing.SystemColors.Control
        Me.HingePX.Cursor = System.Windows.Forms.Cursors.Default
        Me.HingePX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HingePX.Location = New System.Drawing.Point(472, 600)
        Me.HingePX.Name = "HingePX"
        Me.HingePX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HingePX.Size = New System.Drawing.Size(96, 24)
        Me.HingePX.TabIndex = 51
        Me.HingePX.Text = "0"
        '
        'HingePY
        '
        Me.HingePY.BackColor = System.Drawing.SystemColors.Control
        Me.HingePY.Cursor = System.Windows.Forms.Cursors.Default
        Me.HingePY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HingePY.Location = New System.Drawing.Point(472, 616)
        Me.HingePY.Name = "HingePY"
        Me.HingePY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HingePY.Size = New System.Drawing.Size(96, 24)
        Me.HingePY.TabIndex = 52
        Me.HingePY.Text = "0"
        '
        'a_Slope
        '
        Me.a_Slope.AcceptsReturn = True
        Me.a_Slope.BackColor = System.Drawing.SystemColors.Window
        Me.a_Slope.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.a_Slope.ForeColor = System.Drawing.SystemColors.WindowText
        Me.a_Slope.Location = New System.Drawing.Point(577, 504)
        Me.a_Slope.MaxLength = 0
        Me.a_Slope.Name = "a_Slope"
        Me.a_Slope.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.a_Slope.Size = New System.Drawing.Size(48, 21)
        Me.a_Slope.TabIndex = 53
        Me.a_Slope.Text = ".05"
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.SystemColors.Control
        Me.Label69.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label69.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label69.Location = New System.Drawing.Point(481, 504)
        Me.Label69.Name = "Label69"
        Me.Label69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label69.Size = New System.Drawing.Size(96, 24)
        Me.Label69.TabIndex = 54
        Me.Label69.Text = "Slope:                -1:"
        '
        'CommandButton30
        '
        Me.CommandButton30.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton30.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton30.Location = New System.Drawing.Point(1067, 554)
        Me.CommandButton30.Name = "CommandButton30"
        Me.CommandButton30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton30.Size = New System.Drawing.Size(34, 30)
        Me.CommandButton30.TabIndex = 56
        Me.CommandButton30.Text = "<<<"
        Me.CommandButton30.UseVisualStyleBackColor = False
        '
        'CommandButton31
        '
        Me.CommandButton31.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton31.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton31.Location = New System.Drawing.Point(1040, 488)
        Me.CommandButton31.Name = "CommandButton31"
        Me.CommandButton31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton31.Size = New System.Drawing.Size(34, 30)
        Me.CommandButton31.TabIndex = 58
        Me.CommandButton31.Text = "C"
        Me.CommandButton31.UseVisualStyleBackColor = False
        '
        'Hinge_Pont_Z
        '
        Me.Hinge_Pont_Z.BackColor = System.Drawing.SystemColors.Control
        Me.Hinge_Pont_Z.Cursor = System.Windows.Forms.Cursors.Default
        Me.Hinge_Pont_Z.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Hinge_Pont_Z.Location = New System.Drawing.Point(80, 768)
        Me.Hinge_Pont_Z.Name = "Hinge_Pont_Z"
        Me.Hinge_Pont_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Hinge_Pont_Z.Size = New System.Drawing.Size(96, 24)
        Me.Hinge_Pont_Z.TabIndex = 68
        Me.Hinge_Pont_Z.Text = "0"
        '
        'ABS_CUTFILL
        '
        Me.ABS_CUTFILL.BackColor = System.Drawing.SystemColors.Control
        Me.ABS_CUTFILL.Cursor = System.Windows.Forms.Cursors.Default
        Me.ABS_CUTFILL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ABS_CUTFILL.Location = New System.Drawing.Point(72, 608)
        Me.ABS_CUTFILL.Name = "ABS_CUTFILL"
        Me.ABS_CUTFILL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ABS_CUTFILL.Size = New System.Drawing.Size(184, 24)
        Me.ABS_CUTFILL.TabIndex = 69
        Me.ABS_CUTFILL.Text = "0"
        '
        'Batch_Z
        '
        Me.Batch_Z.BackColor = System.Drawing.SystemColors.Control
        Me.Batch_Z.Cursor = System.Windows.Forms.Cursors.Default
        Me.Batch_Z.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Batch_Z.Location = New System.Drawing.Point(72, 432)
        Me.Batch_Z.Name = "Batch_Z"
        Me.Batch_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Batch_Z.Size = New System.Drawing.Size(96, 24)
        Me.Batch_Z.TabIndex = 70
        Me.Batch_Z.Text = "0"
        '
        'aCenter_X
        '
        Me.aCenter_X.BackColor = System.Drawing.SystemColors.Control
        Me.aCenter_X.Cursor = System.Windows.Forms.Cursors.Default
        Me.aCenter_X.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aCenter_X.Location = New System.Drawing.Point(72, 808)
        Me.aCenter_X.Name = "aCenter_X"
        Me.aCenter_X.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aCenter_X.Size = New System.Drawing.Size(96, 24)
        Me.aCenter_X.TabIndex = 71
        Me.aCenter_X.Text = "0"
        '
        'aCenter_Y
        '
        Me.aCenter_Y.BackColor = System.Drawing.SystemColors.Control
        Me.aCenter_Y.Cursor = System.Windows.Forms.Cursors.Default
        Me.aCenter_Y.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aCenter_Y.Location = New System.Drawing.Point(64, 832)
        Me.aCenter_Y.Name = "aCenter_Y"
        Me.aCenter_Y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aCenter_Y.Size = New System.Drawing.Size(96, 24)
        Me.aCenter_Y.TabIndex = 72
        Me.aCenter_Y.Text = "0"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 370)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(644, 22)
        Me.StatusStrip1.TabIndex = 74
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(620, 16)
        '
        'FL
        '
        Me.FL.AutoSize = True
        Me.FL.Checked = True
        Me.FL.Location = New System.Drawing.Point(1016, 640)
        Me.FL.Name = "FL"
        Me.FL.Size = New System.Drawing.Size(90, 17)
        Me.FL.TabIndex = 75
        Me.FL.TabStop = True
        Me.FL.Text = "RadioButton1"
        Me.FL.UseVisualStyleBackColor = True
        '
        'Surface
        '
        Me.Surface.AutoSize = True
        Me.Surface.Location = New System.Drawing.Point(1016, 663)
        Me.Surface.Name = "Surface"
        Me.Surface.Size = New System.Drawing.Size(90, 17)
        Me.Surface.TabIndex = 76
        Me.Surface.Text = "RadioButton2"
        Me.Surface.UseVisualStyleBackColor = True
        '
        'Simple
        '
        Me.Simple.BackColor = System.Drawing.SystemColors.Control
        Me.Simple.Cursor = System.Windows.Forms.Cursors.Default
        Me.Simple.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Simple.Location = New System.Drawing.Point(630, 432)
        Me.Simple.Name = "Simple"
        Me.Simple.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Simple.Size = New System.Drawing.Size(34, 30)
        Me.Simple.TabIndex = 77
        Me.Simple.Text = "C"
        Me.Simple.UseVisualStyleBackColor = False
        '
        'Mean_Grade
        '
        Me.Mean_Grade.AutoSize = True
        Me.Mean_Grade.Location = New System.Drawing.Point(716, 431)
        Me.Mean_Grade.Name = "Mean_Grade"
        Me.Mean_Grade.Size = New System.Drawing.Size(29, 13)
        Me.Mean_Grade.TabIndex = 78
        Me.Mean_Grade.Text = ".001"
        '
        'Slope_Type
        '
        Me.Slope_Type.BackColor = System.Drawing.SystemColors.Control
        Me.Slope_Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.Slope_Type.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Slope_Type.Location = New System.Drawing.Point(789, 431)
        Me.Slope_Type.Name = "Slope_Type"
        Me.Slope_Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Slope_Type.Size = New System.Drawing.Size(96, 24)
        Me.Slope_Type.TabIndex = 79
        Me.Slope_Type.Text = "0"
        '
        'Change_Bay
        '
        Me.Change_Bay.BackColor = System.Drawing.SystemColors.Window
        Me.Change_Bay.Cursor = System.Windows.Forms.Cursors.Default
        Me.Change_Bay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Change_Bay.Location = New System.Drawing.Point(104, 9)
        Me.Change_Bay.Name = "Change_Bay"
        Me.Change_Bay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Change_Bay.Size = New System.Drawing.Size(162, 21)
        Me.Change_Bay.TabIndex = 80
        '
        'InProgress
        '
        Me.InProgress.BackColor = System.Drawing.SystemColors.Control
        Me.InProgress.Cursor = System.Windows.Forms.Cursors.Default
        Me.InProgress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InProgress.Location = New System.Drawing.Point(789, 455)
        Me.InProgress.Name = "InProgress"
        Me.InProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InProgress.Size = New System.Drawing.Size(96, 24)
        Me.InProgress.TabIndex = 81
        Me.InProgress.Text = "0"
        '
        'aMean
        '
        Me.aMean.BackColor = System.Drawing.SystemColors.Control
        Me.aMean.Cursor = System.Windows.Forms.Cursors.Default
        Me.aMean.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aMean.Location = New System.Drawing.Point(416, 459)
        Me.aMean.Name = "aMean"
        Me.aMean.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aMean.Size = New System.Drawing.Size(184, 24)
        Me.aMean.TabIndex = 83
        Me.aMean.Text = "0"
        '
        'aMax
        '
        Me.aMax.BackColor = System.Drawing.SystemColors.Control
        Me.aMax.Cursor = System.Windows.Forms.Cursors.Default
        Me.aMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aMax.Location = New System.Drawing.Point(374, 480)
        Me.aMax.Name = "aMax"
        Me.aMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aMax.Size = New System.Drawing.Size(184, 24)
        Me.aMax.TabIndex = 84
        Me.aMax.Text = "0"
        '
        'Angle_Radians
        '
        Me.Angle_Radians.BackColor = System.Drawing.SystemColors.Control
        Me.Angle_Radians.Cursor = System.Windows.Forms.Cursors.Default
        Me.Angle_Radians.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Angle_Radians.Location = New System.Drawing.Point(831, 431)
        Me.Angle_Radians.Name = "Angle_Radians"
        Me.Angle_Radians.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Angle_Radians.Size = New System.Drawing.Size(96, 24)
        Me.Angle_Radians.TabIndex = 85
        Me.Angle_Radians.Text = "0"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(832, 46)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(108, 21)
        Me.Button3.TabIndex = 86
        Me.Button3.Text = "Find C3D Points"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'CommandButton32
        '
        Me.CommandButton32.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton32.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton32.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CommandButton32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton32.Image = Global.SiteLeveller.My.Resources.Resources.Left_right
        Me.CommandButton32.Location = New System.Drawing.Point(731, 209)
        Me.CommandButton32.Name = "CommandButton32"
        Me.CommandButton32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton32.Size = New System.Drawing.Size(34, 30)
        Me.CommandButton32.TabIndex = 67
        Me.CommandButton32.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.Control
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button4.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button4.Image = Global.SiteLeveller.My.Resources.Resources.Top
        Me.Button4.Location = New System.Drawing.Point(254, 333)
        Me.Button4.Name = "Button4"
        Me.Button4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button4.Size = New System.Drawing.Size(34, 30)
        Me.Button4.TabIndex = 87
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Image = Global.SiteLeveller.My.Resources.Resources.icon_picker
        Me.Button1.Location = New System.Drawing.Point(290, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(27, 24)
        Me.Button1.TabIndex = 82
        Me.Button1.UseVisualStyleBackColor = False
        '
        'CommandButton4
        '
        Me.CommandButton4.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton4.Image = Global.SiteLeveller.My.Resources.Resources.BayVolumes
        Me.CommandButton4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton4.Location = New System.Drawing.Point(8, 288)
        Me.CommandButton4.Name = "CommandButton4"
        Me.CommandButton4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton4.Size = New System.Drawing.Size(316, 38)
        Me.CommandButton4.TabIndex = 24
        Me.CommandButton4.Text = "   Calculate Bay Volumes"
        Me.CommandButton4.UseVisualStyleBackColor = False
        '
        'CommandButton5
        '
        Me.CommandButton5.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton5.Image = Global.SiteLeveller.My.Resources.Resources._Exit
        Me.CommandButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton5.Location = New System.Drawing.Point(8, 332)
        Me.CommandButton5.Name = "CommandButton5"
        Me.CommandButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton5.Size = New System.Drawing.Size(96, 32)
        Me.CommandButton5.TabIndex = 4
        Me.CommandButton5.Text = "   Close"
        Me.CommandButton5.UseVisualStyleBackColor = False
        '
        'CommandButton21
        '
        Me.CommandButton21.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton21.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton21.Image = Global.SiteLeveller.My.Resources.Resources.Calculator
        Me.CommandButton21.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton21.Location = New System.Drawing.Point(8, 252)
        Me.CommandButton21.Name = "CommandButton21"
        Me.CommandButton21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton21.Size = New System.Drawing.Size(316, 30)
        Me.CommandButton21.TabIndex = 28
        Me.CommandButton21.Text = "   Calculation Settings"
        Me.CommandButton21.UseVisualStyleBackColor = False
        '
        'CommandButton28
        '
        Me.CommandButton28.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton28.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton28.Image = Global.SiteLeveller.My.Resources.Resources.Zoom
        Me.CommandButton28.Location = New System.Drawing.Point(290, 333)
        Me.CommandButton28.Name = "CommandButton28"
        Me.CommandButton28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton28.Size = New System.Drawing.Size(34, 30)
        Me.CommandButton28.TabIndex = 45
        Me.CommandButton28.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(666, 148)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(184, 24)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "0"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(666, 121)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(184, 24)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "0"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(666, 97)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(184, 24)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "0"
        '
        'Grade_Feature_Line
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CommandButton32
        Me.ClientSize = New System.Drawing.Size(644, 392)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Angle_Radians)
        Me.Controls.Add(Me.aMax)
        Me.Controls.Add(Me.aMean)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.InProgress)
        Me.Controls.Add(Me.Change_Bay)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.Slope_Type)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Mean_Grade)
        Me.Controls.Add(Me.SC_Text)
        Me.Controls.Add(Me.SF_Text)
        Me.Controls.Add(Me.Simple)
        Me.Controls.Add(Me.Surface)
        Me.Controls.Add(Me.FL)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.FL_Frame)
        Me.Controls.Add(Me.Grade_Angle)
        Me.Controls.Add(Me.CommandButton1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CommandButton7)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Create_Surface)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Frame14)
        Me.Controls.Add(Me.TC)
        Me.Controls.Add(Me.RT)
        Me.Controls.Add(Me.Change_GS)
        Me.Controls.Add(Me.SC)
        Me.Controls.Add(Me.SF)
        Me.Controls.Add(Me.NV)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.NSV)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.CommandButton4)
        Me.Controls.Add(Me.Natural_Surface)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.CommandButton5)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.Feature_Line)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.GA_X)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.GA_Y)
        Me.Controls.Add(Me.Loaded)
        Me.Controls.Add(Me.Temp2)
        Me.Controls.Add(Me.NSV_Text)
        Me.Controls.Add(Me.NV_Text)
        Me.Controls.Add(Me.Cutm3_Text)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.Temp3)
        Me.Controls.Add(Me.CommandButton12)
        Me.Controls.Add(Me.f_Dist_Extension)
        Me.Controls.Add(Me.f_y_intercept2)
        Me.Controls.Add(Me.f_The_Gradient)
        Me.Controls.Add(Me.f_Perp_Gradient)
        Me.Controls.Add(Me.CommandButton21)
        Me.Controls.Add(Me.Design_Surface)
        Me.Controls.Add(Me.Label59)
        Me.Controls.Add(Me.Surface_Frame)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.REF_X)
        Me.Controls.Add(Me.REF_Z)
        Me.Controls.Add(Me.Label64)
        Me.Controls.Add(Me.Label65)
        Me.Controls.Add(Me.CommandButton24)
        Me.Controls.Add(Me.CommandButton26)
        Me.Controls.Add(Me.REF_Y)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Temp4)
        Me.Controls.Add(Me.Find_Hinge)
        Me.Controls.Add(Me.jHP)
        Me.Controls.Add(Me.jElevation)
        Me.Controls.Add(Me.jGrade)
        Me.Controls.Add(Me.No_Update)
        Me.Controls.Add(Me.CommandButton28)
        Me.Controls.Add(Me.Defined_BDY)
        Me.Controls.Add(Me.DF1X)
        Me.Controls.Add(Me.DF1Y)
        Me.Controls.Add(Me.DF2X)
        Me.Controls.Add(Me.DF2Y)
        Me.Controls.Add(Me.HingePX)
        Me.Controls.Add(Me.HingePY)
        Me.Controls.Add(Me.a_Slope)
        Me.Controls.Add(Me.Label69)
        Me.Controls.Add(Me.CommandButton30)
        Me.Controls.Add(Me.CommandButton31)
        Me.Controls.Add(Me.CommandButton32)
        Me.Controls.Add(Me.Hinge_Pont_Z)
        Me.Controls.Add(Me.ABS_CUTFILL)
        Me.Controls.Add(Me.Batch_Z)
        Me.Controls.Add(Me.aCenter_X)
        Me.Controls.Add(Me.aCenter_Y)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 19)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Grade_Feature_Line"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Create/Edit Bay"
        Me.FL_Frame.ResumeLayout(False)
        Me.FL_Frame.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame14.ResumeLayout(False)
        Me.Frame14.PerformLayout()
        Me.Surface_Frame.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
