Partial Class Settings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GMA = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CommandButton6 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GS = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Min_Grade = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.STR_8 = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.STR_7 = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.STR_6 = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.STR_5 = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.STR_4 = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.STR_3 = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.STR_2 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.STR_1 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.CommandButton21 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Decimal_Places = New System.Windows.Forms.TextBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Pick_Tolerance = New System.Windows.Forms.TextBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Frame14 = New System.Windows.Forms.GroupBox()
        Me.Alternate_Grades_List = New System.Windows.Forms.ListBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.aGrade_List = New System.Windows.Forms.ComboBox()
        Me.CommandButton60 = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Alternate_Grade = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.CommandButton61 = New System.Windows.Forms.Button()
        Me.CommandButton62 = New System.Windows.Forms.Button()
        Me.CommandButton43 = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Frame13 = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.BDY_Layer = New System.Windows.Forms.ComboBox()
        Me.MAXEL_Layer = New System.Windows.Forms.ComboBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.MINEL_Layer = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Table_Layers = New System.Windows.Forms.ComboBox()
        Me.Bay_Arrow_Layers = New System.Windows.Forms.ComboBox()
        Me.Bay_Z_Layers = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Cut_Fill_Layers = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.GD_Layer = New System.Windows.Forms.ComboBox()
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Cut_Block = New System.Windows.Forms.ComboBox()
        Me.Fill_Block = New System.Windows.Forms.ComboBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Design_Surface_Styles = New System.Windows.Forms.ComboBox()
        Me.Volume_Surface_Styles = New System.Windows.Forms.ComboBox()
        Me.Final_Surface_Styles = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Frame11 = New System.Windows.Forms.GroupBox()
        Me.R1_Max = New System.Windows.Forms.TextBox()
        Me.R2_Max = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.R1_Min = New System.Windows.Forms.TextBox()
        Me.R2_Min = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ESR = New System.Windows.Forms.TextBox()
        Me.GSR = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Best_Fit_Type = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.aBalanced = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.BTextSize = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.BText_Style = New System.Windows.Forms.ComboBox()
        Me.aBayText = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.aMaxMin_Labels = New System.Windows.Forms.CheckBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.MaxMin_Block4 = New System.Windows.Forms.ComboBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.MaxMin_Block3 = New System.Windows.Forms.ComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.MaxMin_Block2 = New System.Windows.Forms.ComboBox()
        Me.MaxMin_Factor = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.MaxMin_Block = New System.Windows.Forms.ComboBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.VCS = New System.Windows.Forms.CheckBox()
        Me.Bay_Labels = New System.Windows.Forms.CheckBox()
        Me.Bay_Arrow = New System.Windows.Forms.CheckBox()
        Me.CF_Centroid = New System.Windows.Forms.CheckBox()
        Me.Bay_Elevations = New System.Windows.Forms.CheckBox()
        Me.BA_Arrow = New System.Windows.Forms.ComboBox()
        Me.BL_Style = New System.Windows.Forms.ComboBox()
        Me.BE_Style = New System.Windows.Forms.ComboBox()
        Me.Frame12 = New System.Windows.Forms.GroupBox()
        Me.Extra_Label_Pos = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Extra_Label_F2 = New System.Windows.Forms.TextBox()
        Me.Extra_Label_F1 = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.ExtraLabel_Style = New System.Windows.Forms.ComboBox()
        Me.aExtra_Labels = New System.Windows.Forms.CheckBox()
        Me.GD_Linetype = New System.Windows.Forms.ComboBox()
        Me.Display_Grid = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.CommandButton5 = New System.Windows.Forms.Button()
        Me.Frame4.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.Frame14.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Frame13.SuspendLayout()
        Me.Frame10.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame11.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame12.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Label8)
        Me.Frame4.Controls.Add(Me.GMA)
        Me.Frame4.Controls.Add(Me.Label9)
        Me.Frame4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 1064)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(400, 72)
        Me.Frame4.TabIndex = 3
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Grid Memory Allocation"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(10, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(128, 24)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Grid Value:"
        '
        'GMA
        '
        Me.GMA.AcceptsReturn = True
        Me.GMA.BackColor = System.Drawing.SystemColors.Window
        Me.GMA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.GMA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GMA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GMA.Location = New System.Drawing.Point(138, 24)
        Me.GMA.MaxLength = 0
        Me.GMA.Name = "GMA"
        Me.GMA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GMA.Size = New System.Drawing.Size(32, 21)
        Me.GMA.TabIndex = 1
        Me.GMA.Text = "2"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(178, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(216, 32)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "(Only increase if working with very large sized Bays)"
        '
        'CommandButton6
        '
        Me.CommandButton6.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton6.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton6.Location = New System.Drawing.Point(862, 646)
        Me.CommandButton6.Name = "CommandButton6"
        Me.CommandButton6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton6.Size = New System.Drawing.Size(96, 32)
        Me.CommandButton6.TabIndex = 2
        Me.CommandButton6.Text = "   About"
        Me.CommandButton6.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox1.Location = New System.Drawing.Point(8, 1032)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox1.Size = New System.Drawing.Size(380, 24)
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Text = "Recalculate (all Bays are recalculated when outputting)"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.GroupBox7)
        Me.TabPage7.Controls.Add(Me.GroupBox6)
        Me.TabPage7.Controls.Add(Me.GroupBox5)
        Me.TabPage7.Controls.Add(Me.GroupBox3)
        Me.TabPage7.Controls.Add(Me.CommandButton21)
        Me.TabPage7.Controls.Add(Me.GroupBox2)
        Me.TabPage7.Controls.Add(Me.Frame2)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(496, 550)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "General"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.White
        Me.GroupBox7.Controls.Add(Me.Label20)
        Me.GroupBox7.Controls.Add(Me.GS)
        Me.GroupBox7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox7.Location = New System.Drawing.Point(8, 409)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox7.Size = New System.Drawing.Size(485, 56)
        Me.GroupBox7.TabIndex = 15
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Best Fit Grade"
        Me.GroupBox7.Visible = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.White
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(10, 24)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(128, 24)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Tolerance:"
        '
        'GS
        '
        Me.GS.AcceptsReturn = True
        Me.GS.BackColor = System.Drawing.SystemColors.Window
        Me.GS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.GS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GS.Location = New System.Drawing.Point(139, 21)
        Me.GS.MaxLength = 0
        Me.GS.Name = "GS"
        Me.GS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GS.Size = New System.Drawing.Size(48, 21)
        Me.GS.TabIndex = 6
        Me.GS.Text = "50"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.White
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.Min_Grade)
        Me.GroupBox6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox6.Location = New System.Drawing.Point(10, 347)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox6.Size = New System.Drawing.Size(485, 56)
        Me.GroupBox6.TabIndex = 14
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Minimum Grade %"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(10, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(128, 24)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Min. Grade %:"
        '
        'Min_Grade
        '
        Me.Min_Grade.AcceptsReturn = True
        Me.Min_Grade.BackColor = System.Drawing.SystemColors.Window
        Me.Min_Grade.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Min_Grade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Min_Grade.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Min_Grade.Location = New System.Drawing.Point(138, 24)
        Me.Min_Grade.MaxLength = 0
        Me.Min_Grade.Name = "Min_Grade"
        Me.Min_Grade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Min_Grade.Size = New System.Drawing.Size(60, 21)
        Me.Min_Grade.TabIndex = 1
        Me.Min_Grade.Text = ".1"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.White
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.Button2)
        Me.GroupBox5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox5.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox5.Size = New System.Drawing.Size(485, 78)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Site Leveller Drawing Setup"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(222, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(247, 50)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Run this command to setup your current drawing with the default Site Leveller Bloc" & _
            "ks and Styles."
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Image = Global.Forms_Definition.My.Resources.Resources.Equipment
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(14, 28)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(186, 34)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "Site Leveller Drawing Setup"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.STR_8)
        Me.GroupBox3.Controls.Add(Me.Label48)
        Me.GroupBox3.Controls.Add(Me.STR_7)
        Me.GroupBox3.Controls.Add(Me.Label49)
        Me.GroupBox3.Controls.Add(Me.STR_6)
        Me.GroupBox3.Controls.Add(Me.Label46)
        Me.GroupBox3.Controls.Add(Me.STR_5)
        Me.GroupBox3.Controls.Add(Me.Label47)
        Me.GroupBox3.Controls.Add(Me.STR_4)
        Me.GroupBox3.Controls.Add(Me.Label44)
        Me.GroupBox3.Controls.Add(Me.STR_3)
        Me.GroupBox3.Controls.Add(Me.Label45)
        Me.GroupBox3.Controls.Add(Me.STR_2)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.STR_1)
        Me.GroupBox3.Controls.Add(Me.Label38)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox3.Location = New System.Drawing.Point(9, 152)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(485, 127)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Slope Type Ranges"
        '
        'STR_8
        '
        Me.STR_8.AcceptsReturn = True
        Me.STR_8.BackColor = System.Drawing.SystemColors.Window
        Me.STR_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.STR_8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STR_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.STR_8.Location = New System.Drawing.Point(235, 93)
        Me.STR_8.MaxLength = 0
        Me.STR_8.Name = "STR_8"
        Me.STR_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.STR_8.Size = New System.Drawing.Size(32, 21)
        Me.STR_8.TabIndex = 15
        Me.STR_8.Text = "360"
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.White
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(10, 96)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(128, 24)
        Me.Label48.TabIndex = 12
        Me.Label48.Text = "Range 4:"
        '
        'STR_7
        '
        Me.STR_7.AcceptsReturn = True
        Me.STR_7.BackColor = System.Drawing.SystemColors.Window
        Me.STR_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.STR_7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STR_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.STR_7.Location = New System.Drawing.Point(138, 93)
        Me.STR_7.MaxLength = 0
        Me.STR_7.Name = "STR_7"
        Me.STR_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.STR_7.Size = New System.Drawing.Size(32, 21)
        Me.STR_7.TabIndex = 13
        Me.STR_7.Text = "270"
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.White
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(188, 96)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(30, 24)
        Me.Label49.TabIndex = 14
        Me.Label49.Text = "to"
        '
        'STR_6
        '
        Me.STR_6.AcceptsReturn = True
        Me.STR_6.BackColor = System.Drawing.SystemColors.Window
        Me.STR_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.STR_6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STR_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.STR_6.Location = New System.Drawing.Point(235, 69)
        Me.STR_6.MaxLength = 0
        Me.STR_6.Name = "STR_6"
        Me.STR_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.STR_6.Size = New System.Drawing.Size(32, 21)
        Me.STR_6.TabIndex = 11
        Me.STR_6.Text = "270"
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.White
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(10, 72)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(128, 24)
        Me.Label46.TabIndex = 8
        Me.Label46.Text = "Range 3:"
        '
        'STR_5
        '
        Me.STR_5.AcceptsReturn = True
        Me.STR_5.BackColor = System.Drawing.SystemColors.Window
        Me.STR_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.STR_5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STR_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.STR_5.Location = New System.Drawing.Point(138, 69)
        Me.STR_5.MaxLength = 0
        Me.STR_5.Name = "STR_5"
        Me.STR_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.STR_5.Size = New System.Drawing.Size(32, 21)
        Me.STR_5.TabIndex = 9
        Me.STR_5.Text = "180"
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.White
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(188, 72)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(30, 24)
        Me.Label47.TabIndex = 10
        Me.Label47.Text = "to"
        '
        'STR_4
        '
        Me.STR_4.AcceptsReturn = True
        Me.STR_4.BackColor = System.Drawing.SystemColors.Window
        Me.STR_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.STR_4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STR_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.STR_4.Location = New System.Drawing.Point(235, 45)
        Me.STR_4.MaxLength = 0
        Me.STR_4.Name = "STR_4"
        Me.STR_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.STR_4.Size = New System.Drawing.Size(32, 21)
        Me.STR_4.TabIndex = 7
        Me.STR_4.Text = "180"
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.White
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(10, 48)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(128, 24)
        Me.Label44.TabIndex = 4
        Me.Label44.Text = "Range 2:"
        '
        'STR_3
        '
        Me.STR_3.AcceptsReturn = True
        Me.STR_3.BackColor = System.Drawing.SystemColors.Window
        Me.STR_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.STR_3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STR_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.STR_3.Location = New System.Drawing.Point(138, 45)
        Me.STR_3.MaxLength = 0
        Me.STR_3.Name = "STR_3"
        Me.STR_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.STR_3.Size = New System.Drawing.Size(32, 21)
        Me.STR_3.TabIndex = 5
        Me.STR_3.Text = "90"
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.White
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(188, 48)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(30, 24)
        Me.Label45.TabIndex = 6
        Me.Label45.Text = "to"
        '
        'STR_2
        '
        Me.STR_2.AcceptsReturn = True
        Me.STR_2.BackColor = System.Drawing.SystemColors.Window
        Me.STR_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.STR_2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STR_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.STR_2.Location = New System.Drawing.Point(235, 21)
        Me.STR_2.MaxLength = 0
        Me.STR_2.Name = "STR_2"
        Me.STR_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.STR_2.Size = New System.Drawing.Size(32, 21)
        Me.STR_2.TabIndex = 3
        Me.STR_2.Text = "90"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(10, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(128, 24)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Range 1:"
        '
        'STR_1
        '
        Me.STR_1.AcceptsReturn = True
        Me.STR_1.BackColor = System.Drawing.SystemColors.Window
        Me.STR_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.STR_1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STR_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.STR_1.Location = New System.Drawing.Point(138, 21)
        Me.STR_1.MaxLength = 0
        Me.STR_1.Name = "STR_1"
        Me.STR_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.STR_1.Size = New System.Drawing.Size(32, 21)
        Me.STR_1.TabIndex = 1
        Me.STR_1.Text = "0"
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.White
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(188, 24)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(30, 24)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "to"
        '
        'CommandButton21
        '
        Me.CommandButton21.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton21.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton21.Image = Global.Forms_Definition.My.Resources.Resources.Calculator
        Me.CommandButton21.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton21.Location = New System.Drawing.Point(345, 510)
        Me.CommandButton21.Name = "CommandButton21"
        Me.CommandButton21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton21.Size = New System.Drawing.Size(145, 34)
        Me.CommandButton21.TabIndex = 12
        Me.CommandButton21.Text = "Calculation Settings"
        Me.CommandButton21.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Decimal_Places)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(9, 90)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(485, 56)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Decimal Places"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(10, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(128, 24)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Decimal Places:"
        '
        'Decimal_Places
        '
        Me.Decimal_Places.AcceptsReturn = True
        Me.Decimal_Places.BackColor = System.Drawing.SystemColors.Window
        Me.Decimal_Places.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Decimal_Places.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Decimal_Places.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Decimal_Places.Location = New System.Drawing.Point(138, 24)
        Me.Decimal_Places.MaxLength = 0
        Me.Decimal_Places.Name = "Decimal_Places"
        Me.Decimal_Places.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Decimal_Places.Size = New System.Drawing.Size(32, 21)
        Me.Decimal_Places.TabIndex = 1
        Me.Decimal_Places.Text = "2"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.Pick_Tolerance)
        Me.Frame2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(9, 285)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(485, 56)
        Me.Frame2.TabIndex = 8
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Pick Point Tolerance"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(10, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(128, 24)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Tolerance:"
        '
        'Pick_Tolerance
        '
        Me.Pick_Tolerance.AcceptsReturn = True
        Me.Pick_Tolerance.BackColor = System.Drawing.SystemColors.Window
        Me.Pick_Tolerance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Pick_Tolerance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pick_Tolerance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Pick_Tolerance.Location = New System.Drawing.Point(138, 24)
        Me.Pick_Tolerance.MaxLength = 0
        Me.Pick_Tolerance.Name = "Pick_Tolerance"
        Me.Pick_Tolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pick_Tolerance.Size = New System.Drawing.Size(32, 21)
        Me.Pick_Tolerance.TabIndex = 1
        Me.Pick_Tolerance.Text = "10"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Frame14)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(496, 550)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Alternate Grades"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Frame14
        '
        Me.Frame14.BackColor = System.Drawing.Color.White
        Me.Frame14.Controls.Add(Me.Alternate_Grades_List)
        Me.Frame14.Controls.Add(Me.Label41)
        Me.Frame14.Controls.Add(Me.aGrade_List)
        Me.Frame14.Controls.Add(Me.CommandButton60)
        Me.Frame14.Controls.Add(Me.Label40)
        Me.Frame14.Controls.Add(Me.Alternate_Grade)
        Me.Frame14.Controls.Add(Me.Label39)
        Me.Frame14.Controls.Add(Me.CommandButton61)
        Me.Frame14.Controls.Add(Me.CommandButton62)
        Me.Frame14.Controls.Add(Me.CommandButton43)
        Me.Frame14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame14.Location = New System.Drawing.Point(6, 6)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(485, 224)
        Me.Frame14.TabIndex = 13
        Me.Frame14.TabStop = False
        Me.Frame14.Text = "Alternate Grades"
        '
        'Alternate_Grades_List
        '
        Me.Alternate_Grades_List.BackColor = System.Drawing.SystemColors.Window
        Me.Alternate_Grades_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Alternate_Grades_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Alternate_Grades_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Alternate_Grades_List.Location = New System.Drawing.Point(10, 96)
        Me.Alternate_Grades_List.Name = "Alternate_Grades_List"
        Me.Alternate_Grades_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Alternate_Grades_List.Size = New System.Drawing.Size(460, 82)
        Me.Alternate_Grades_List.TabIndex = 2
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.White
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label41.Location = New System.Drawing.Point(18, 32)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(82, 16)
        Me.Label41.TabIndex = 1
        Me.Label41.Text = "Grade List:"
        '
        'aGrade_List
        '
        Me.aGrade_List.BackColor = System.Drawing.SystemColors.Window
        Me.aGrade_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.aGrade_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aGrade_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aGrade_List.Location = New System.Drawing.Point(116, 29)
        Me.aGrade_List.Name = "aGrade_List"
        Me.aGrade_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aGrade_List.Size = New System.Drawing.Size(354, 21)
        Me.aGrade_List.TabIndex = 0
        '
        'CommandButton60
        '
        Me.CommandButton60.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton60.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton60.Image = Global.Forms_Definition.My.Resources.Resources.Add
        Me.CommandButton60.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton60.Location = New System.Drawing.Point(288, 61)
        Me.CommandButton60.Name = "CommandButton60"
        Me.CommandButton60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton60.Size = New System.Drawing.Size(88, 27)
        Me.CommandButton60.TabIndex = 3
        Me.CommandButton60.Text = "  Add"
        Me.CommandButton60.UseVisualStyleBackColor = False
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.White
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(181, 69)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(16, 16)
        Me.Label40.TabIndex = 4
        Me.Label40.Text = "%"
        '
        'Alternate_Grade
        '
        Me.Alternate_Grade.AcceptsReturn = True
        Me.Alternate_Grade.BackColor = System.Drawing.SystemColors.Window
        Me.Alternate_Grade.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Alternate_Grade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Alternate_Grade.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Alternate_Grade.Location = New System.Drawing.Point(116, 61)
        Me.Alternate_Grade.MaxLength = 0
        Me.Alternate_Grade.Name = "Alternate_Grade"
        Me.Alternate_Grade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Alternate_Grade.Size = New System.Drawing.Size(56, 21)
        Me.Alternate_Grade.TabIndex = 5
        Me.Alternate_Grade.Text = "0.13"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.White
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(18, 64)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(128, 16)
        Me.Label39.TabIndex = 6
        Me.Label39.Text = "Alternate Grade:"
        '
        'CommandButton61
        '
        Me.CommandButton61.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton61.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton61.Image = Global.Forms_Definition.My.Resources.Resources.Apply
        Me.CommandButton61.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton61.Location = New System.Drawing.Point(10, 184)
        Me.CommandButton61.Name = "CommandButton61"
        Me.CommandButton61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton61.Size = New System.Drawing.Size(150, 27)
        Me.CommandButton61.TabIndex = 7
        Me.CommandButton61.Text = "  Add/Edit Grade List"
        Me.CommandButton61.UseVisualStyleBackColor = False
        '
        'CommandButton62
        '
        Me.CommandButton62.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton62.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton62.Image = Global.Forms_Definition.My.Resources.Resources._Erase
        Me.CommandButton62.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton62.Location = New System.Drawing.Point(382, 61)
        Me.CommandButton62.Name = "CommandButton62"
        Me.CommandButton62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton62.Size = New System.Drawing.Size(88, 27)
        Me.CommandButton62.TabIndex = 8
        Me.CommandButton62.Text = "  Remove"
        Me.CommandButton62.UseVisualStyleBackColor = False
        '
        'CommandButton43
        '
        Me.CommandButton43.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton43.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton43.Image = Global.Forms_Definition.My.Resources.Resources.Modify
        Me.CommandButton43.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton43.Location = New System.Drawing.Point(318, 184)
        Me.CommandButton43.Name = "CommandButton43"
        Me.CommandButton43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton43.Size = New System.Drawing.Size(152, 27)
        Me.CommandButton43.TabIndex = 9
        Me.CommandButton43.Text = "   Rename Grade List"
        Me.CommandButton43.UseVisualStyleBackColor = False
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Frame13)
        Me.TabPage4.Controls.Add(Me.Frame10)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(496, 550)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "AutoCAD Output"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Frame13
        '
        Me.Frame13.BackColor = System.Drawing.Color.White
        Me.Frame13.Controls.Add(Me.Label26)
        Me.Frame13.Controls.Add(Me.Label62)
        Me.Frame13.Controls.Add(Me.BDY_Layer)
        Me.Frame13.Controls.Add(Me.MAXEL_Layer)
        Me.Frame13.Controls.Add(Me.Label60)
        Me.Frame13.Controls.Add(Me.Label61)
        Me.Frame13.Controls.Add(Me.MINEL_Layer)
        Me.Frame13.Controls.Add(Me.Label32)
        Me.Frame13.Controls.Add(Me.Label33)
        Me.Frame13.Controls.Add(Me.Table_Layers)
        Me.Frame13.Controls.Add(Me.Bay_Arrow_Layers)
        Me.Frame13.Controls.Add(Me.Bay_Z_Layers)
        Me.Frame13.Controls.Add(Me.Label34)
        Me.Frame13.Controls.Add(Me.Cut_Fill_Layers)
        Me.Frame13.Controls.Add(Me.Label35)
        Me.Frame13.Controls.Add(Me.Label36)
        Me.Frame13.Controls.Add(Me.GD_Layer)
        Me.Frame13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame13.Location = New System.Drawing.Point(6, 92)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame13.Size = New System.Drawing.Size(485, 296)
        Me.Frame13.TabIndex = 13
        Me.Frame13.TabStop = False
        Me.Frame13.Text = "Layers"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.White
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(137, 226)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(337, 50)
        Me.Label26.TabIndex = 16
        Me.Label26.Text = "It is recommended that the Bay Boundary Layer is turned OFF, so that you don't se" & _
            "e the linework displayed in the drawing."
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.White
        Me.Label62.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label62.Location = New System.Drawing.Point(10, 198)
        Me.Label62.Name = "Label62"
        Me.Label62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label62.Size = New System.Drawing.Size(128, 24)
        Me.Label62.TabIndex = 14
        Me.Label62.Text = "Bay Boundary:"
        '
        'BDY_Layer
        '
        Me.BDY_Layer.BackColor = System.Drawing.SystemColors.Window
        Me.BDY_Layer.Cursor = System.Windows.Forms.Cursors.Default
        Me.BDY_Layer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BDY_Layer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BDY_Layer.Location = New System.Drawing.Point(138, 198)
        Me.BDY_Layer.Name = "BDY_Layer"
        Me.BDY_Layer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BDY_Layer.Size = New System.Drawing.Size(336, 21)
        Me.BDY_Layer.TabIndex = 15
        '
        'MAXEL_Layer
        '
        Me.MAXEL_Layer.BackColor = System.Drawing.SystemColors.Window
        Me.MAXEL_Layer.Cursor = System.Windows.Forms.Cursors.Default
        Me.MAXEL_Layer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAXEL_Layer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MAXEL_Layer.Location = New System.Drawing.Point(138, 147)
        Me.MAXEL_Layer.Name = "MAXEL_Layer"
        Me.MAXEL_Layer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MAXEL_Layer.Size = New System.Drawing.Size(336, 21)
        Me.MAXEL_Layer.TabIndex = 10
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.White
        Me.Label60.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label60.Location = New System.Drawing.Point(10, 147)
        Me.Label60.Name = "Label60"
        Me.Label60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label60.Size = New System.Drawing.Size(128, 24)
        Me.Label60.TabIndex = 11
        Me.Label60.Text = "Max. Elevation Label:"
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.White
        Me.Label61.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label61.Location = New System.Drawing.Point(10, 171)
        Me.Label61.Name = "Label61"
        Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label61.Size = New System.Drawing.Size(128, 24)
        Me.Label61.TabIndex = 12
        Me.Label61.Text = "Min. Elevation Label:"
        '
        'MINEL_Layer
        '
        Me.MINEL_Layer.BackColor = System.Drawing.SystemColors.Window
        Me.MINEL_Layer.Cursor = System.Windows.Forms.Cursors.Default
        Me.MINEL_Layer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MINEL_Layer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MINEL_Layer.Location = New System.Drawing.Point(138, 171)
        Me.MINEL_Layer.Name = "MINEL_Layer"
        Me.MINEL_Layer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MINEL_Layer.Size = New System.Drawing.Size(336, 21)
        Me.MINEL_Layer.TabIndex = 13
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.White
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(10, 24)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(128, 24)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "Tables:"
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.White
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(10, 48)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(128, 24)
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "Bay Arrows:"
        '
        'Table_Layers
        '
        Me.Table_Layers.BackColor = System.Drawing.SystemColors.Window
        Me.Table_Layers.Cursor = System.Windows.Forms.Cursors.Default
        Me.Table_Layers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Table_Layers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Table_Layers.Location = New System.Drawing.Point(138, 24)
        Me.Table_Layers.Name = "Table_Layers"
        Me.Table_Layers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Table_Layers.Size = New System.Drawing.Size(336, 21)
        Me.Table_Layers.TabIndex = 2
        '
        'Bay_Arrow_Layers
        '
        Me.Bay_Arrow_Layers.BackColor = System.Drawing.SystemColors.Window
        Me.Bay_Arrow_Layers.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bay_Arrow_Layers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bay_Arrow_Layers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_Arrow_Layers.Location = New System.Drawing.Point(138, 48)
        Me.Bay_Arrow_Layers.Name = "Bay_Arrow_Layers"
        Me.Bay_Arrow_Layers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_Arrow_Layers.Size = New System.Drawing.Size(336, 21)
        Me.Bay_Arrow_Layers.TabIndex = 3
        '
        'Bay_Z_Layers
        '
        Me.Bay_Z_Layers.BackColor = System.Drawing.SystemColors.Window
        Me.Bay_Z_Layers.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bay_Z_Layers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bay_Z_Layers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_Z_Layers.Location = New System.Drawing.Point(138, 72)
        Me.Bay_Z_Layers.Name = "Bay_Z_Layers"
        Me.Bay_Z_Layers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_Z_Layers.Size = New System.Drawing.Size(336, 21)
        Me.Bay_Z_Layers.TabIndex = 4
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.White
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(10, 72)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(128, 24)
        Me.Label34.TabIndex = 5
        Me.Label34.Text = "AutoCAD Text:"
        '
        'Cut_Fill_Layers
        '
        Me.Cut_Fill_Layers.BackColor = System.Drawing.SystemColors.Window
        Me.Cut_Fill_Layers.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cut_Fill_Layers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cut_Fill_Layers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cut_Fill_Layers.Location = New System.Drawing.Point(138, 96)
        Me.Cut_Fill_Layers.Name = "Cut_Fill_Layers"
        Me.Cut_Fill_Layers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cut_Fill_Layers.Size = New System.Drawing.Size(336, 21)
        Me.Cut_Fill_Layers.TabIndex = 6
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.White
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(10, 96)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(128, 24)
        Me.Label35.TabIndex = 7
        Me.Label35.Text = "Cut && Fill Centroid:"
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.White
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(10, 120)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(128, 24)
        Me.Label36.TabIndex = 8
        Me.Label36.Text = "Display Grid:"
        '
        'GD_Layer
        '
        Me.GD_Layer.BackColor = System.Drawing.SystemColors.Window
        Me.GD_Layer.Cursor = System.Windows.Forms.Cursors.Default
        Me.GD_Layer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GD_Layer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GD_Layer.Location = New System.Drawing.Point(138, 120)
        Me.GD_Layer.Name = "GD_Layer"
        Me.GD_Layer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GD_Layer.Size = New System.Drawing.Size(336, 21)
        Me.GD_Layer.TabIndex = 9
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.Color.White
        Me.Frame10.Controls.Add(Me.Label15)
        Me.Frame10.Controls.Add(Me.Label16)
        Me.Frame10.Controls.Add(Me.Cut_Block)
        Me.Frame10.Controls.Add(Me.Fill_Block)
        Me.Frame10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(6, 6)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(485, 80)
        Me.Frame10.TabIndex = 11
        Me.Frame10.TabStop = False
        Me.Frame10.Text = "Blocks"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(10, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(128, 24)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Cut Centroid:"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(10, 48)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(128, 24)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Fill Centroid:"
        '
        'Cut_Block
        '
        Me.Cut_Block.BackColor = System.Drawing.SystemColors.Window
        Me.Cut_Block.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cut_Block.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cut_Block.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cut_Block.Location = New System.Drawing.Point(138, 24)
        Me.Cut_Block.Name = "Cut_Block"
        Me.Cut_Block.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cut_Block.Size = New System.Drawing.Size(336, 21)
        Me.Cut_Block.TabIndex = 2
        '
        'Fill_Block
        '
        Me.Fill_Block.BackColor = System.Drawing.SystemColors.Window
        Me.Fill_Block.Cursor = System.Windows.Forms.Cursors.Default
        Me.Fill_Block.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fill_Block.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Fill_Block.Location = New System.Drawing.Point(138, 48)
        Me.Fill_Block.Name = "Fill_Block"
        Me.Fill_Block.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fill_Block.Size = New System.Drawing.Size(336, 21)
        Me.Fill_Block.TabIndex = 3
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Frame5)
        Me.TabPage3.Controls.Add(Me.Frame11)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(496, 550)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Civil3D Output"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.White
        Me.Frame5.Controls.Add(Me.Label10)
        Me.Frame5.Controls.Add(Me.Label12)
        Me.Frame5.Controls.Add(Me.Design_Surface_Styles)
        Me.Frame5.Controls.Add(Me.Volume_Surface_Styles)
        Me.Frame5.Controls.Add(Me.Final_Surface_Styles)
        Me.Frame5.Controls.Add(Me.Label19)
        Me.Frame5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(6, 6)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(485, 109)
        Me.Frame5.TabIndex = 9
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Surface Styles"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(10, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(128, 24)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Design Surface:"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(10, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(128, 24)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Volume Comp. Surface:"
        '
        'Design_Surface_Styles
        '
        Me.Design_Surface_Styles.BackColor = System.Drawing.SystemColors.Window
        Me.Design_Surface_Styles.Cursor = System.Windows.Forms.Cursors.Default
        Me.Design_Surface_Styles.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Design_Surface_Styles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Design_Surface_Styles.Location = New System.Drawing.Point(138, 24)
        Me.Design_Surface_Styles.Name = "Design_Surface_Styles"
        Me.Design_Surface_Styles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Design_Surface_Styles.Size = New System.Drawing.Size(317, 21)
        Me.Design_Surface_Styles.TabIndex = 2
        '
        'Volume_Surface_Styles
        '
        Me.Volume_Surface_Styles.BackColor = System.Drawing.SystemColors.Window
        Me.Volume_Surface_Styles.Cursor = System.Windows.Forms.Cursors.Default
        Me.Volume_Surface_Styles.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Volume_Surface_Styles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Volume_Surface_Styles.Location = New System.Drawing.Point(138, 48)
        Me.Volume_Surface_Styles.Name = "Volume_Surface_Styles"
        Me.Volume_Surface_Styles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Volume_Surface_Styles.Size = New System.Drawing.Size(317, 21)
        Me.Volume_Surface_Styles.TabIndex = 3
        '
        'Final_Surface_Styles
        '
        Me.Final_Surface_Styles.BackColor = System.Drawing.SystemColors.Window
        Me.Final_Surface_Styles.Cursor = System.Windows.Forms.Cursors.Default
        Me.Final_Surface_Styles.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Final_Surface_Styles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Final_Surface_Styles.Location = New System.Drawing.Point(138, 72)
        Me.Final_Surface_Styles.Name = "Final_Surface_Styles"
        Me.Final_Surface_Styles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Final_Surface_Styles.Size = New System.Drawing.Size(317, 21)
        Me.Final_Surface_Styles.TabIndex = 4
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.White
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(10, 72)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(128, 24)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "Final Surface:"
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.Color.White
        Me.Frame11.Controls.Add(Me.R1_Max)
        Me.Frame11.Controls.Add(Me.R2_Max)
        Me.Frame11.Controls.Add(Me.Label22)
        Me.Frame11.Controls.Add(Me.Label23)
        Me.Frame11.Controls.Add(Me.Label24)
        Me.Frame11.Controls.Add(Me.Label25)
        Me.Frame11.Controls.Add(Me.R1_Min)
        Me.Frame11.Controls.Add(Me.R2_Min)
        Me.Frame11.Controls.Add(Me.Label30)
        Me.Frame11.Controls.Add(Me.Label31)
        Me.Frame11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame11.Location = New System.Drawing.Point(6, 121)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(485, 88)
        Me.Frame11.TabIndex = 10
        Me.Frame11.TabStop = False
        Me.Frame11.Text = "Volume Comparison - Elevation Ranges"
        '
        'R1_Max
        '
        Me.R1_Max.AcceptsReturn = True
        Me.R1_Max.BackColor = System.Drawing.SystemColors.Window
        Me.R1_Max.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.R1_Max.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R1_Max.ForeColor = System.Drawing.SystemColors.WindowText
        Me.R1_Max.Location = New System.Drawing.Point(313, 27)
        Me.R1_Max.MaxLength = 0
        Me.R1_Max.Name = "R1_Max"
        Me.R1_Max.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.R1_Max.Size = New System.Drawing.Size(48, 21)
        Me.R1_Max.TabIndex = 10
        Me.R1_Max.Text = "-.2"
        '
        'R2_Max
        '
        Me.R2_Max.AcceptsReturn = True
        Me.R2_Max.BackColor = System.Drawing.SystemColors.Window
        Me.R2_Max.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.R2_Max.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R2_Max.ForeColor = System.Drawing.SystemColors.WindowText
        Me.R2_Max.Location = New System.Drawing.Point(313, 51)
        Me.R2_Max.MaxLength = 0
        Me.R2_Max.Name = "R2_Max"
        Me.R2_Max.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.R2_Max.Size = New System.Drawing.Size(48, 21)
        Me.R2_Max.TabIndex = 13
        Me.R2_Max.Text = "1000"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.White
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(10, 30)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(99, 24)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Range 1:"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(10, 54)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(99, 24)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "Range 2:"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.White
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(138, 54)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(26, 24)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Min:"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.White
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(138, 30)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(26, 24)
        Me.Label25.TabIndex = 3
        Me.Label25.Text = "Min:"
        '
        'R1_Min
        '
        Me.R1_Min.AcceptsReturn = True
        Me.R1_Min.BackColor = System.Drawing.SystemColors.Window
        Me.R1_Min.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.R1_Min.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R1_Min.ForeColor = System.Drawing.SystemColors.WindowText
        Me.R1_Min.Location = New System.Drawing.Point(174, 27)
        Me.R1_Min.MaxLength = 0
        Me.R1_Min.Name = "R1_Min"
        Me.R1_Min.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.R1_Min.Size = New System.Drawing.Size(48, 21)
        Me.R1_Min.TabIndex = 5
        Me.R1_Min.Text = "-1000"
        '
        'R2_Min
        '
        Me.R2_Min.AcceptsReturn = True
        Me.R2_Min.BackColor = System.Drawing.SystemColors.Window
        Me.R2_Min.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.R2_Min.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R2_Min.ForeColor = System.Drawing.SystemColors.WindowText
        Me.R2_Min.Location = New System.Drawing.Point(174, 51)
        Me.R2_Min.MaxLength = 0
        Me.R2_Min.Name = "R2_Min"
        Me.R2_Min.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.R2_Min.Size = New System.Drawing.Size(48, 21)
        Me.R2_Min.TabIndex = 7
        Me.R2_Min.Text = ".2"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.White
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(270, 30)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(37, 24)
        Me.Label30.TabIndex = 11
        Me.Label30.Text = "Max:"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.White
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(270, 54)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(37, 24)
        Me.Label31.TabIndex = 12
        Me.Label31.Text = "Max:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(767, 267)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(128, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Elevation Search Range:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(767, 296)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(128, 24)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Grade Search Range:"
        '
        'ESR
        '
        Me.ESR.AcceptsReturn = True
        Me.ESR.BackColor = System.Drawing.SystemColors.Window
        Me.ESR.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ESR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ESR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ESR.Location = New System.Drawing.Point(915, 264)
        Me.ESR.MaxLength = 0
        Me.ESR.Name = "ESR"
        Me.ESR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ESR.Size = New System.Drawing.Size(32, 21)
        Me.ESR.TabIndex = 2
        Me.ESR.Text = "4"
        '
        'GSR
        '
        Me.GSR.AcceptsReturn = True
        Me.GSR.BackColor = System.Drawing.SystemColors.Window
        Me.GSR.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.GSR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GSR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GSR.Location = New System.Drawing.Point(915, 293)
        Me.GSR.MaxLength = 0
        Me.GSR.Name = "GSR"
        Me.GSR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GSR.Size = New System.Drawing.Size(32, 21)
        Me.GSR.TabIndex = 3
        Me.GSR.Text = "4"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(955, 272)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(16, 24)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "m"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(955, 301)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(16, 19)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "%"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(758, 399)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(78, 24)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Grid Spacing:"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.White
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(924, 407)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(16, 24)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "m"
        '
        'Best_Fit_Type
        '
        Me.Best_Fit_Type.BackColor = System.Drawing.SystemColors.Window
        Me.Best_Fit_Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.Best_Fit_Type.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Best_Fit_Type.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Best_Fit_Type.Location = New System.Drawing.Point(721, 157)
        Me.Best_Fit_Type.Name = "Best_Fit_Type"
        Me.Best_Fit_Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Best_Fit_Type.Size = New System.Drawing.Size(304, 21)
        Me.Best_Fit_Type.TabIndex = 12
        Me.Best_Fit_Type.Text = "Minimum Total Cut + Total Fill"
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.White
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(573, 157)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(128, 24)
        Me.Label37.TabIndex = 13
        Me.Label37.Text = "Best Fit Type:"
        '
        'aBalanced
        '
        Me.aBalanced.AcceptsReturn = True
        Me.aBalanced.BackColor = System.Drawing.SystemColors.Window
        Me.aBalanced.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.aBalanced.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aBalanced.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aBalanced.Location = New System.Drawing.Point(804, 452)
        Me.aBalanced.MaxLength = 0
        Me.aBalanced.Name = "aBalanced"
        Me.aBalanced.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aBalanced.Size = New System.Drawing.Size(32, 21)
        Me.aBalanced.TabIndex = 14
        Me.aBalanced.Text = "15"
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.White
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(656, 452)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(128, 24)
        Me.Label42.TabIndex = 15
        Me.Label42.Text = "Balanced:"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.White
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(844, 455)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(128, 24)
        Me.Label43.TabIndex = 16
        Me.Label43.Text = "%"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.Frame3)
        Me.TabPage1.Controls.Add(Me.Frame12)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(496, 550)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Outputs"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.White
        Me.GroupBox4.Controls.Add(Me.BTextSize)
        Me.GroupBox4.Controls.Add(Me.Label57)
        Me.GroupBox4.Controls.Add(Me.Label59)
        Me.GroupBox4.Controls.Add(Me.BText_Style)
        Me.GroupBox4.Controls.Add(Me.aBayText)
        Me.GroupBox4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox4.Location = New System.Drawing.Point(6, 457)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox4.Size = New System.Drawing.Size(485, 87)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "       Bay Name Text"
        '
        'BTextSize
        '
        Me.BTextSize.AcceptsReturn = True
        Me.BTextSize.BackColor = System.Drawing.SystemColors.Window
        Me.BTextSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.BTextSize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTextSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BTextSize.Location = New System.Drawing.Point(201, 51)
        Me.BTextSize.MaxLength = 0
        Me.BTextSize.Name = "BTextSize"
        Me.BTextSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTextSize.Size = New System.Drawing.Size(48, 21)
        Me.BTextSize.TabIndex = 16
        Me.BTextSize.Text = "5"
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.White
        Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(6, 54)
        Me.Label57.Name = "Label57"
        Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label57.Size = New System.Drawing.Size(128, 24)
        Me.Label57.TabIndex = 15
        Me.Label57.Text = "Text Size:"
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.White
        Me.Label59.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(7, 27)
        Me.Label59.Name = "Label59"
        Me.Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label59.Size = New System.Drawing.Size(128, 24)
        Me.Label59.TabIndex = 10
        Me.Label59.Text = "Text Style:"
        '
        'BText_Style
        '
        Me.BText_Style.BackColor = System.Drawing.SystemColors.Window
        Me.BText_Style.Cursor = System.Windows.Forms.Cursors.Default
        Me.BText_Style.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BText_Style.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BText_Style.Location = New System.Drawing.Point(202, 24)
        Me.BText_Style.Name = "BText_Style"
        Me.BText_Style.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BText_Style.Size = New System.Drawing.Size(262, 21)
        Me.BText_Style.TabIndex = 8
        '
        'aBayText
        '
        Me.aBayText.BackColor = System.Drawing.Color.White
        Me.aBayText.Checked = True
        Me.aBayText.CheckState = System.Windows.Forms.CheckState.Checked
        Me.aBayText.Cursor = System.Windows.Forms.Cursors.Default
        Me.aBayText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aBayText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aBayText.Location = New System.Drawing.Point(10, 0)
        Me.aBayText.Name = "aBayText"
        Me.aBayText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aBayText.Size = New System.Drawing.Size(21, 24)
        Me.aBayText.TabIndex = 2
        Me.aBayText.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.aMaxMin_Labels)
        Me.GroupBox1.Controls.Add(Me.Label56)
        Me.GroupBox1.Controls.Add(Me.MaxMin_Block4)
        Me.GroupBox1.Controls.Add(Me.Label55)
        Me.GroupBox1.Controls.Add(Me.MaxMin_Block3)
        Me.GroupBox1.Controls.Add(Me.Label54)
        Me.GroupBox1.Controls.Add(Me.MaxMin_Block2)
        Me.GroupBox1.Controls.Add(Me.MaxMin_Factor)
        Me.GroupBox1.Controls.Add(Me.Label53)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.MaxMin_Block)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(5, 279)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(485, 172)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "       Max/Min Elevation Labels"
        '
        'aMaxMin_Labels
        '
        Me.aMaxMin_Labels.AutoSize = True
        Me.aMaxMin_Labels.BackColor = System.Drawing.Color.White
        Me.aMaxMin_Labels.Checked = True
        Me.aMaxMin_Labels.CheckState = System.Windows.Forms.CheckState.Checked
        Me.aMaxMin_Labels.Cursor = System.Windows.Forms.Cursors.Default
        Me.aMaxMin_Labels.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aMaxMin_Labels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aMaxMin_Labels.Location = New System.Drawing.Point(10, 0)
        Me.aMaxMin_Labels.Name = "aMaxMin_Labels"
        Me.aMaxMin_Labels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aMaxMin_Labels.Size = New System.Drawing.Size(15, 14)
        Me.aMaxMin_Labels.TabIndex = 3
        Me.aMaxMin_Labels.UseVisualStyleBackColor = False
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.White
        Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(7, 108)
        Me.Label56.Name = "Label56"
        Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label56.Size = New System.Drawing.Size(128, 24)
        Me.Label56.TabIndex = 20
        Me.Label56.Text = "Range 4 (Block):"
        '
        'MaxMin_Block4
        '
        Me.MaxMin_Block4.BackColor = System.Drawing.SystemColors.Window
        Me.MaxMin_Block4.Cursor = System.Windows.Forms.Cursors.Default
        Me.MaxMin_Block4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaxMin_Block4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MaxMin_Block4.Location = New System.Drawing.Point(202, 105)
        Me.MaxMin_Block4.Name = "MaxMin_Block4"
        Me.MaxMin_Block4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MaxMin_Block4.Size = New System.Drawing.Size(262, 21)
        Me.MaxMin_Block4.TabIndex = 19
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.White
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(7, 81)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(128, 24)
        Me.Label55.TabIndex = 18
        Me.Label55.Text = "Range 3 (Block):"
        '
        'MaxMin_Block3
        '
        Me.MaxMin_Block3.BackColor = System.Drawing.SystemColors.Window
        Me.MaxMin_Block3.Cursor = System.Windows.Forms.Cursors.Default
        Me.MaxMin_Block3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaxMin_Block3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MaxMin_Block3.Location = New System.Drawing.Point(202, 78)
        Me.MaxMin_Block3.Name = "MaxMin_Block3"
        Me.MaxMin_Block3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MaxMin_Block3.Size = New System.Drawing.Size(262, 21)
        Me.MaxMin_Block3.TabIndex = 17
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.White
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(7, 54)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(128, 24)
        Me.Label54.TabIndex = 16
        Me.Label54.Text = "Range 2 (Block):"
        '
        'MaxMin_Block2
        '
        Me.MaxMin_Block2.BackColor = System.Drawing.SystemColors.Window
        Me.MaxMin_Block2.Cursor = System.Windows.Forms.Cursors.Default
        Me.MaxMin_Block2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaxMin_Block2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MaxMin_Block2.Location = New System.Drawing.Point(202, 51)
        Me.MaxMin_Block2.Name = "MaxMin_Block2"
        Me.MaxMin_Block2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MaxMin_Block2.Size = New System.Drawing.Size(262, 21)
        Me.MaxMin_Block2.TabIndex = 15
        '
        'MaxMin_Factor
        '
        Me.MaxMin_Factor.AcceptsReturn = True
        Me.MaxMin_Factor.BackColor = System.Drawing.SystemColors.Window
        Me.MaxMin_Factor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MaxMin_Factor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaxMin_Factor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MaxMin_Factor.Location = New System.Drawing.Point(202, 132)
        Me.MaxMin_Factor.MaxLength = 0
        Me.MaxMin_Factor.Name = "MaxMin_Factor"
        Me.MaxMin_Factor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MaxMin_Factor.Size = New System.Drawing.Size(48, 21)
        Me.MaxMin_Factor.TabIndex = 14
        Me.MaxMin_Factor.Text = ".5"
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.White
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(7, 135)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(128, 24)
        Me.Label53.TabIndex = 12
        Me.Label53.Text = "Distance Factor:"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(7, 27)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(128, 18)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "Range 1 (Block):"
        '
        'MaxMin_Block
        '
        Me.MaxMin_Block.BackColor = System.Drawing.SystemColors.Window
        Me.MaxMin_Block.Cursor = System.Windows.Forms.Cursors.Default
        Me.MaxMin_Block.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaxMin_Block.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MaxMin_Block.Location = New System.Drawing.Point(202, 24)
        Me.MaxMin_Block.Name = "MaxMin_Block"
        Me.MaxMin_Block.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MaxMin_Block.Size = New System.Drawing.Size(262, 21)
        Me.MaxMin_Block.TabIndex = 8
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.White
        Me.Frame3.Controls.Add(Me.VCS)
        Me.Frame3.Controls.Add(Me.Bay_Labels)
        Me.Frame3.Controls.Add(Me.Bay_Arrow)
        Me.Frame3.Controls.Add(Me.CF_Centroid)
        Me.Frame3.Controls.Add(Me.Bay_Elevations)
        Me.Frame3.Controls.Add(Me.BA_Arrow)
        Me.Frame3.Controls.Add(Me.BL_Style)
        Me.Frame3.Controls.Add(Me.BE_Style)
        Me.Frame3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(6, 7)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(485, 152)
        Me.Frame3.TabIndex = 5
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Calculate Bay Volumes Command (Default Styles)"
        '
        'VCS
        '
        Me.VCS.BackColor = System.Drawing.Color.White
        Me.VCS.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VCS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCS.Location = New System.Drawing.Point(10, 24)
        Me.VCS.Name = "VCS"
        Me.VCS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCS.Size = New System.Drawing.Size(184, 24)
        Me.VCS.TabIndex = 0
        Me.VCS.Text = "Volume Comparison Surface"
        Me.VCS.UseVisualStyleBackColor = False
        '
        'Bay_Labels
        '
        Me.Bay_Labels.BackColor = System.Drawing.Color.White
        Me.Bay_Labels.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bay_Labels.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bay_Labels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Bay_Labels.Location = New System.Drawing.Point(10, 48)
        Me.Bay_Labels.Name = "Bay_Labels"
        Me.Bay_Labels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_Labels.Size = New System.Drawing.Size(159, 24)
        Me.Bay_Labels.TabIndex = 1
        Me.Bay_Labels.Text = "Bay Labels"
        Me.Bay_Labels.UseVisualStyleBackColor = False
        '
        'Bay_Arrow
        '
        Me.Bay_Arrow.BackColor = System.Drawing.Color.White
        Me.Bay_Arrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bay_Arrow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bay_Arrow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Bay_Arrow.Location = New System.Drawing.Point(10, 72)
        Me.Bay_Arrow.Name = "Bay_Arrow"
        Me.Bay_Arrow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_Arrow.Size = New System.Drawing.Size(159, 24)
        Me.Bay_Arrow.TabIndex = 2
        Me.Bay_Arrow.Text = "Bay Arrow"
        Me.Bay_Arrow.UseVisualStyleBackColor = False
        '
        'CF_Centroid
        '
        Me.CF_Centroid.BackColor = System.Drawing.Color.White
        Me.CF_Centroid.Cursor = System.Windows.Forms.Cursors.Default
        Me.CF_Centroid.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CF_Centroid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CF_Centroid.Location = New System.Drawing.Point(10, 96)
        Me.CF_Centroid.Name = "CF_Centroid"
        Me.CF_Centroid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CF_Centroid.Size = New System.Drawing.Size(159, 24)
        Me.CF_Centroid.TabIndex = 3
        Me.CF_Centroid.Text = "Cut && Fill Centroid"
        Me.CF_Centroid.UseVisualStyleBackColor = False
        '
        'Bay_Elevations
        '
        Me.Bay_Elevations.BackColor = System.Drawing.Color.White
        Me.Bay_Elevations.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bay_Elevations.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bay_Elevations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Bay_Elevations.Location = New System.Drawing.Point(10, 120)
        Me.Bay_Elevations.Name = "Bay_Elevations"
        Me.Bay_Elevations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_Elevations.Size = New System.Drawing.Size(159, 24)
        Me.Bay_Elevations.TabIndex = 4
        Me.Bay_Elevations.Text = "Vertex Elevations"
        Me.Bay_Elevations.UseVisualStyleBackColor = False
        '
        'BA_Arrow
        '
        Me.BA_Arrow.BackColor = System.Drawing.SystemColors.Window
        Me.BA_Arrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.BA_Arrow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_Arrow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BA_Arrow.Location = New System.Drawing.Point(202, 74)
        Me.BA_Arrow.Name = "BA_Arrow"
        Me.BA_Arrow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BA_Arrow.Size = New System.Drawing.Size(262, 21)
        Me.BA_Arrow.TabIndex = 5
        '
        'BL_Style
        '
        Me.BL_Style.BackColor = System.Drawing.SystemColors.Window
        Me.BL_Style.Cursor = System.Windows.Forms.Cursors.Default
        Me.BL_Style.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BL_Style.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BL_Style.Location = New System.Drawing.Point(202, 45)
        Me.BL_Style.Name = "BL_Style"
        Me.BL_Style.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BL_Style.Size = New System.Drawing.Size(262, 21)
        Me.BL_Style.TabIndex = 6
        '
        'BE_Style
        '
        Me.BE_Style.BackColor = System.Drawing.SystemColors.Window
        Me.BE_Style.Cursor = System.Windows.Forms.Cursors.Default
        Me.BE_Style.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BE_Style.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BE_Style.Location = New System.Drawing.Point(202, 117)
        Me.BE_Style.Name = "BE_Style"
        Me.BE_Style.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BE_Style.Size = New System.Drawing.Size(262, 21)
        Me.BE_Style.TabIndex = 7
        '
        'Frame12
        '
        Me.Frame12.BackColor = System.Drawing.Color.White
        Me.Frame12.Controls.Add(Me.Extra_Label_Pos)
        Me.Frame12.Controls.Add(Me.Label58)
        Me.Frame12.Controls.Add(Me.Extra_Label_F2)
        Me.Frame12.Controls.Add(Me.Extra_Label_F1)
        Me.Frame12.Controls.Add(Me.Label52)
        Me.Frame12.Controls.Add(Me.Label51)
        Me.Frame12.Controls.Add(Me.Label50)
        Me.Frame12.Controls.Add(Me.ExtraLabel_Style)
        Me.Frame12.Controls.Add(Me.aExtra_Labels)
        Me.Frame12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame12.Location = New System.Drawing.Point(6, 167)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(485, 106)
        Me.Frame12.TabIndex = 6
        Me.Frame12.TabStop = False
        Me.Frame12.Text = "       Extra Labels"
        '
        'Extra_Label_Pos
        '
        Me.Extra_Label_Pos.AcceptsReturn = True
        Me.Extra_Label_Pos.BackColor = System.Drawing.SystemColors.Window
        Me.Extra_Label_Pos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Extra_Label_Pos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Extra_Label_Pos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Extra_Label_Pos.Location = New System.Drawing.Point(202, 75)
        Me.Extra_Label_Pos.MaxLength = 0
        Me.Extra_Label_Pos.Name = "Extra_Label_Pos"
        Me.Extra_Label_Pos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Extra_Label_Pos.Size = New System.Drawing.Size(48, 21)
        Me.Extra_Label_Pos.TabIndex = 16
        Me.Extra_Label_Pos.Text = ".5"
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.White
        Me.Label58.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(7, 78)
        Me.Label58.Name = "Label58"
        Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label58.Size = New System.Drawing.Size(128, 24)
        Me.Label58.TabIndex = 15
        Me.Label58.Text = "New Position Factor:"
        '
        'Extra_Label_F2
        '
        Me.Extra_Label_F2.AcceptsReturn = True
        Me.Extra_Label_F2.BackColor = System.Drawing.SystemColors.Window
        Me.Extra_Label_F2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Extra_Label_F2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Extra_Label_F2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Extra_Label_F2.Location = New System.Drawing.Point(416, 48)
        Me.Extra_Label_F2.MaxLength = 0
        Me.Extra_Label_F2.Name = "Extra_Label_F2"
        Me.Extra_Label_F2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Extra_Label_F2.Size = New System.Drawing.Size(48, 21)
        Me.Extra_Label_F2.TabIndex = 14
        Me.Extra_Label_F2.Text = "45"
        '
        'Extra_Label_F1
        '
        Me.Extra_Label_F1.AcceptsReturn = True
        Me.Extra_Label_F1.BackColor = System.Drawing.SystemColors.Window
        Me.Extra_Label_F1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Extra_Label_F1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Extra_Label_F1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Extra_Label_F1.Location = New System.Drawing.Point(202, 48)
        Me.Extra_Label_F1.MaxLength = 0
        Me.Extra_Label_F1.Name = "Extra_Label_F1"
        Me.Extra_Label_F1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Extra_Label_F1.Size = New System.Drawing.Size(48, 21)
        Me.Extra_Label_F1.TabIndex = 13
        Me.Extra_Label_F1.Text = "10"
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.White
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(269, 51)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(128, 24)
        Me.Label52.TabIndex = 12
        Me.Label52.Text = "Max. Distance:"
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.White
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(7, 51)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(128, 24)
        Me.Label51.TabIndex = 11
        Me.Label51.Text = "Min. Distance:"
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.White
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(7, 27)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(128, 24)
        Me.Label50.TabIndex = 10
        Me.Label50.Text = "Label Style:"
        '
        'ExtraLabel_Style
        '
        Me.ExtraLabel_Style.BackColor = System.Drawing.SystemColors.Window
        Me.ExtraLabel_Style.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExtraLabel_Style.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExtraLabel_Style.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ExtraLabel_Style.Location = New System.Drawing.Point(202, 24)
        Me.ExtraLabel_Style.Name = "ExtraLabel_Style"
        Me.ExtraLabel_Style.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExtraLabel_Style.Size = New System.Drawing.Size(262, 21)
        Me.ExtraLabel_Style.TabIndex = 8
        '
        'aExtra_Labels
        '
        Me.aExtra_Labels.BackColor = System.Drawing.Color.White
        Me.aExtra_Labels.Checked = True
        Me.aExtra_Labels.CheckState = System.Windows.Forms.CheckState.Checked
        Me.aExtra_Labels.Cursor = System.Windows.Forms.Cursors.Default
        Me.aExtra_Labels.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aExtra_Labels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aExtra_Labels.Location = New System.Drawing.Point(10, 0)
        Me.aExtra_Labels.Name = "aExtra_Labels"
        Me.aExtra_Labels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aExtra_Labels.Size = New System.Drawing.Size(21, 24)
        Me.aExtra_Labels.TabIndex = 2
        Me.aExtra_Labels.UseVisualStyleBackColor = False
        '
        'GD_Linetype
        '
        Me.GD_Linetype.BackColor = System.Drawing.SystemColors.Window
        Me.GD_Linetype.Cursor = System.Windows.Forms.Cursors.Default
        Me.GD_Linetype.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GD_Linetype.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GD_Linetype.Location = New System.Drawing.Point(207, 691)
        Me.GD_Linetype.Name = "GD_Linetype"
        Me.GD_Linetype.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GD_Linetype.Size = New System.Drawing.Size(262, 21)
        Me.GD_Linetype.TabIndex = 0
        '
        'Display_Grid
        '
        Me.Display_Grid.BackColor = System.Drawing.Color.White
        Me.Display_Grid.Cursor = System.Windows.Forms.Cursors.Default
        Me.Display_Grid.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Display_Grid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Display_Grid.Location = New System.Drawing.Point(15, 689)
        Me.Display_Grid.Name = "Display_Grid"
        Me.Display_Grid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Display_Grid.Size = New System.Drawing.Size(131, 24)
        Me.Display_Grid.TabIndex = 1
        Me.Display_Grid.Text = "Display Grid"
        Me.Display_Grid.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Location = New System.Drawing.Point(8, 11)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(504, 576)
        Me.TabControl1.TabIndex = 14
        '
        'CommandButton5
        '
        Me.CommandButton5.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton5.Image = Global.Forms_Definition.My.Resources.Resources._Exit
        Me.CommandButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton5.Location = New System.Drawing.Point(8, 593)
        Me.CommandButton5.Name = "CommandButton5"
        Me.CommandButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton5.Size = New System.Drawing.Size(93, 32)
        Me.CommandButton5.TabIndex = 1
        Me.CommandButton5.Text = "   Close"
        Me.CommandButton5.UseVisualStyleBackColor = False
        '
        'Settings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(519, 637)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.CommandButton5)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.aBalanced)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GD_Linetype)
        Me.Controls.Add(Me.ESR)
        Me.Controls.Add(Me.Display_Grid)
        Me.Controls.Add(Me.GSR)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CommandButton6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Best_Fit_Type)
        Me.Controls.Add(Me.Label37)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 19)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Settings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.Frame14.ResumeLayout(False)
        Me.Frame14.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.Frame13.ResumeLayout(False)
        Me.Frame10.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame11.ResumeLayout(False)
        Me.Frame11.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame12.ResumeLayout(False)
        Me.Frame12.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
