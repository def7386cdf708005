Partial Class Outputs
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		components = New System.ComponentModel.Container
		ToolTip1 = New System.Windows.Forms.ToolTip(components)
		COL_1R = New System.Windows.Forms.Label()
		COL_2R = New System.Windows.Forms.Label()
		COL_1G = New System.Windows.Forms.Label()
		COL_1B = New System.Windows.Forms.Label()
		COL_2G = New System.Windows.Forms.Label()
		COL_2B = New System.Windows.Forms.Label()
		Frame4 = New System.Windows.Forms.GroupBox()
		Label_Output = New System.Windows.Forms.ListView()
		ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
		Bay_List = New System.Windows.Forms.ComboBox()
		CommandButton15 = New System.Windows.Forms.Button()
		Label16 = New System.Windows.Forms.Label()
		Label17 = New System.Windows.Forms.Label()
		Label_Style_List = New System.Windows.Forms.ComboBox()
		CommandButton16 = New System.Windows.Forms.Button()
		CommandButton17 = New System.Windows.Forms.Button()
		CommandButton35 = New System.Windows.Forms.Button()
		UsePG = New System.Windows.Forms.CheckBox()
		Point_Group_List = New System.Windows.Forms.ComboBox()
		CommandButton63 = New System.Windows.Forms.Button()
		Label_Site_List = New System.Windows.Forms.ComboBox()
		Label44 = New System.Windows.Forms.Label()
		Delete_Existing = New System.Windows.Forms.CheckBox()
		CommandButton13 = New System.Windows.Forms.Button()
		Frame1 = New System.Windows.Forms.GroupBox()
		Object_List = New System.Windows.Forms.ComboBox()
		CommandButton7 = New System.Windows.Forms.Button()
		CommandButton22 = New System.Windows.Forms.Button()
		CommandButton14 = New System.Windows.Forms.Button()
		Frame2 = New System.Windows.Forms.GroupBox()
		Entry_Text_Layer = New System.Windows.Forms.ComboBox()
		Label49 = New System.Windows.Forms.Label()
		Value = New System.Windows.Forms.ComboBox()
		Label1 = New System.Windows.Forms.Label()
		CommandButton10 = New System.Windows.Forms.Button()
		DP = New System.Windows.Forms.TextBox()
		Label9 = New System.Windows.Forms.Label()
		Suffix = New System.Windows.Forms.TextBox()
		Label10 = New System.Windows.Forms.Label()
		Condition = New System.Windows.Forms.ComboBox()
		Prefix = New System.Windows.Forms.TextBox()
		Factor = New System.Windows.Forms.TextBox()
		Label11 = New System.Windows.Forms.Label()
		C1 = New System.Windows.Forms.Button()
		Label34 = New System.Windows.Forms.Label()
		DV = New System.Windows.Forms.CheckBox()
		Label35 = New System.Windows.Forms.Label()
		Text_Style = New System.Windows.Forms.ComboBox()
		Label6 = New System.Windows.Forms.Label()
		Text_Layer = New System.Windows.Forms.ComboBox()
		Label8 = New System.Windows.Forms.Label()
		Label12 = New System.Windows.Forms.Label()
		Label7 = New System.Windows.Forms.Label()
		Text_Height = New System.Windows.Forms.TextBox()
		CommandButton12 = New System.Windows.Forms.Button()
		lColour = New System.Windows.Forms.ComboBox()
		Frame3 = New System.Windows.Forms.GroupBox()
		Label13 = New System.Windows.Forms.Label()
		Label14 = New System.Windows.Forms.Label()
		ENO = New System.Windows.Forms.ComboBox()
		Label15 = New System.Windows.Forms.Label()
		C2 = New System.Windows.Forms.Button()
		C3 = New System.Windows.Forms.Button()
		CommandButton52 = New System.Windows.Forms.Button()
		Frame11 = New System.Windows.Forms.GroupBox()
		CommandButton53 = New System.Windows.Forms.Button()
		Button14 = New System.Windows.Forms.Button()
		Bay_List4 = New System.Windows.Forms.ComboBox()
		Label36 = New System.Windows.Forms.Label()
		Label37 = New System.Windows.Forms.Label()
		Label_Style_List2 = New System.Windows.Forms.ComboBox()
		aUpdate = New System.Windows.Forms.Label()
		Label43 = New System.Windows.Forms.Label()
		cINDEX = New System.Windows.Forms.Label()
		TabControl1 = New System.Windows.Forms.TabControl()
		TabPage1 = New System.Windows.Forms.TabPage()
		TabControl2 = New System.Windows.Forms.TabControl()
		TabPage5 = New System.Windows.Forms.TabPage()
		TabPage6 = New System.Windows.Forms.TabPage()
		Entry_List = New System.Windows.Forms.ListView()
		ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader8 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader9 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader10 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader11 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader12 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader28 = New System.Windows.Forms.ColumnHeader()
		GroupBox3 = New System.Windows.Forms.GroupBox()
		CommandButton9 = New System.Windows.Forms.Button()
		TabPage2 = New System.Windows.Forms.TabPage()
		TabControl3 = New System.Windows.Forms.TabControl()
		TabPage7 = New System.Windows.Forms.TabPage()
		Frame7 = New System.Windows.Forms.GroupBox()
		TStyle1 = New System.Windows.Forms.ComboBox()
		Label2 = New System.Windows.Forms.Label()
		GroupBox1 = New System.Windows.Forms.GroupBox()
		numsort = New System.Windows.Forms.CheckBox()
		Button12 = New System.Windows.Forms.Button()
		Button13 = New System.Windows.Forms.Button()
		Preview_Table = New System.Windows.Forms.CheckBox()
		Button11 = New System.Windows.Forms.Button()
		TableOutput = New System.Windows.Forms.ListView()
		ColumnHeader13 = New System.Windows.Forms.ColumnHeader()
		Button1 = New System.Windows.Forms.Button()
		Button2 = New System.Windows.Forms.Button()
		Button3 = New System.Windows.Forms.Button()
		TBBayList = New System.Windows.Forms.ComboBox()
		Label4 = New System.Windows.Forms.Label()
		Button4 = New System.Windows.Forms.Button()
		Button7 = New System.Windows.Forms.Button()
		TBSiteList = New System.Windows.Forms.ComboBox()
		Label5 = New System.Windows.Forms.Label()
		TabPage8 = New System.Windows.Forms.TabPage()
		Frame5 = New System.Windows.Forms.GroupBox()
		aPrefix = New System.Windows.Forms.TextBox()
		Label50 = New System.Windows.Forms.Label()
		Cols_List = New System.Windows.Forms.ListView()
		ColumnHeader14 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader15 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader16 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader17 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader18 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader19 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader29 = New System.Windows.Forms.ColumnHeader()
		CommandButton23 = New System.Windows.Forms.Button()
		Label19 = New System.Windows.Forms.Label()
		COL_List = New System.Windows.Forms.ComboBox()
		CommandButton24 = New System.Windows.Forms.Button()
		CommandButton30 = New System.Windows.Forms.Button()
		CommandButton31 = New System.Windows.Forms.Button()
		Label20 = New System.Windows.Forms.Label()
		aHeading = New System.Windows.Forms.TextBox()
		COL_Width = New System.Windows.Forms.TextBox()
		Label21 = New System.Windows.Forms.Label()
		aSuffix = New System.Windows.Forms.TextBox()
		Label26 = New System.Windows.Forms.Label()
		aDP = New System.Windows.Forms.TextBox()
		Label27 = New System.Windows.Forms.Label()
		Frame12 = New System.Windows.Forms.GroupBox()
		Extra_None = New System.Windows.Forms.RadioButton()
		Extra_Total = New System.Windows.Forms.RadioButton()
		Extra_Average = New System.Windows.Forms.RadioButton()
		Frame6 = New System.Windows.Forms.GroupBox()
		Table_List = New System.Windows.Forms.ComboBox()
		CommandButton27 = New System.Windows.Forms.Button()
		CommandButton28 = New System.Windows.Forms.Button()
		CommandButton29 = New System.Windows.Forms.Button()
		ACAD_Styles = New System.Windows.Forms.ComboBox()
		Label18 = New System.Windows.Forms.Label()
		Table_Title = New System.Windows.Forms.TextBox()
		Label22 = New System.Windows.Forms.Label()
		TabPage3 = New System.Windows.Forms.TabPage()
		TabControl4 = New System.Windows.Forms.TabControl()
		TabPage9 = New System.Windows.Forms.TabPage()
		Frame10 = New System.Windows.Forms.GroupBox()
		BA_List = New System.Windows.Forms.ListView()
		ColumnHeader20 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader21 = New System.Windows.Forms.ColumnHeader()
		BA_Bay_List = New System.Windows.Forms.ComboBox()
		CommandButton47 = New System.Windows.Forms.Button()
		Label32 = New System.Windows.Forms.Label()
		Label33 = New System.Windows.Forms.Label()
		Bay_Arrow_List = New System.Windows.Forms.ComboBox()
		CommandButton48 = New System.Windows.Forms.Button()
		CommandButton49 = New System.Windows.Forms.Button()
		CommandButton51 = New System.Windows.Forms.Button()
		Label42 = New System.Windows.Forms.Label()
		BA_Site_List = New System.Windows.Forms.ComboBox()
		CommandButton62 = New System.Windows.Forms.Button()
		TabPage10 = New System.Windows.Forms.TabPage()
		Label48 = New System.Windows.Forms.Label()
		Label47 = New System.Windows.Forms.Label()
		Label25 = New System.Windows.Forms.Label()
		Label3 = New System.Windows.Forms.Label()
		Block_List3 = New System.Windows.Forms.ComboBox()
		Block_List2 = New System.Windows.Forms.ComboBox()
		Block_List4 = New System.Windows.Forms.ComboBox()
		Block_List = New System.Windows.Forms.ComboBox()
		Attribute_List = New System.Windows.Forms.ListView()
		ColumnHeader22 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader23 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader24 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader25 = New System.Windows.Forms.ColumnHeader()
		ColumnHeader26 = New System.Windows.Forms.ColumnHeader()
		Frame9 = New System.Windows.Forms.GroupBox()
		Bay_Arrows_List = New System.Windows.Forms.ComboBox()
		CommandButton42 = New System.Windows.Forms.Button()
		CommandButton43 = New System.Windows.Forms.Button()
		CommandButton44 = New System.Windows.Forms.Button()
		Label28 = New System.Windows.Forms.Label()
		aAttributes = New System.Windows.Forms.ComboBox()
		Label29 = New System.Windows.Forms.Label()
		aaDP = New System.Windows.Forms.TextBox()
		Label30 = New System.Windows.Forms.Label()
		aaSuffix = New System.Windows.Forms.TextBox()
		aVariables = New System.Windows.Forms.ComboBox()
		aaPrefix = New System.Windows.Forms.TextBox()
		Label31 = New System.Windows.Forms.Label()
		CommandButton45 = New System.Windows.Forms.Button()
		CommandButton46 = New System.Windows.Forms.Button()
		TabPage4 = New System.Windows.Forms.TabPage()
		ProgressBar1 = New System.Windows.Forms.ProgressBar()
		Frame13 = New System.Windows.Forms.GroupBox()
		IncludeBF = New System.Windows.Forms.CheckBox()
		BR_List = New System.Windows.Forms.ListView()
		ColumnHeader27 = New System.Windows.Forms.ColumnHeader()
		BR_Bay_List = New System.Windows.Forms.ComboBox()
		CommandButton54 = New System.Windows.Forms.Button()
		Label38 = New System.Windows.Forms.Label()
		CommandButton57 = New System.Windows.Forms.Button()
		CommandButton58 = New System.Windows.Forms.Button()
		CommandButton65 = New System.Windows.Forms.Button()
		BR_Site_List = New System.Windows.Forms.ComboBox()
		Label46 = New System.Windows.Forms.Label()
		Frame14 = New System.Windows.Forms.GroupBox()
		Label39 = New System.Windows.Forms.Label()
		CommandButton59 = New System.Windows.Forms.Button()
		CommandButton60 = New System.Windows.Forms.Button()
		Alternate_Grade = New System.Windows.Forms.TextBox()
		Label40 = New System.Windows.Forms.Label()
		Label41 = New System.Windows.Forms.Label()
		aGrade_List = New System.Windows.Forms.ComboBox()
		Alternate_Grades_List = New System.Windows.Forms.ListBox()
		CommandButton56 = New System.Windows.Forms.Button()
		CommandButton61 = New System.Windows.Forms.Button()
		aCSV = New System.Windows.Forms.CheckBox()
		TBOutputCSV = New System.Windows.Forms.CheckBox()
		Table_Style_List2 = New System.Windows.Forms.ComboBox()
		Label23 = New System.Windows.Forms.Label()
		Frame8 = New System.Windows.Forms.GroupBox()
		CommandButton34 = New System.Windows.Forms.Button()
		CommandButton33 = New System.Windows.Forms.Button()
		CommandButton32 = New System.Windows.Forms.Button()
		Table_Output = New System.Windows.Forms.Label()
		Bay_List2 = New System.Windows.Forms.ComboBox()
		Label24 = New System.Windows.Forms.Label()
		CommandButton36 = New System.Windows.Forms.Button()
		CommandButton39 = New System.Windows.Forms.Button()
		CommandButton40 = New System.Windows.Forms.Button()
		Output_CSV = New System.Windows.Forms.CheckBox()
		CommandButton64 = New System.Windows.Forms.Button()
		Table_Site_List = New System.Windows.Forms.ComboBox()
		Label45 = New System.Windows.Forms.Label()
		zPgroup = New System.Windows.Forms.Label()
		SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
		Button10 = New System.Windows.Forms.Button()
		Button9 = New System.Windows.Forms.Button()
		Button8 = New System.Windows.Forms.Button()
		CommandButton5 = New System.Windows.Forms.Button()
		Button5 = New System.Windows.Forms.Button()
		Button6 = New System.Windows.Forms.Button()
		CommandButton11 = New System.Windows.Forms.Button()
		CommandButton21 = New System.Windows.Forms.Button()
		Button15 = New System.Windows.Forms.Button()
		Bay_SelectedList = New System.Windows.Forms.ListBox()
		Frame4.SuspendLayout()
		Frame1.SuspendLayout()
		Frame2.SuspendLayout()
		Frame3.SuspendLayout()
		Frame11.SuspendLayout()
		TabControl1.SuspendLayout()
		TabPage1.SuspendLayout()
		TabControl2.SuspendLayout()
		TabPage5.SuspendLayout()
		TabPage6.SuspendLayout()
		GroupBox3.SuspendLayout()
		TabPage2.SuspendLayout()
		TabControl3.SuspendLayout()
		TabPage7.SuspendLayout()
		Frame7.SuspendLayout()
		GroupBox1.SuspendLayout()
		TabPage8.SuspendLayout()
		Frame5.SuspendLayout()
		Frame12.SuspendLayout()
		Frame6.SuspendLayout()
		TabPage3.SuspendLayout()
		TabControl4.SuspendLayout()
		TabPage9.SuspendLayout()
		Frame10.SuspendLayout()
		TabPage10.SuspendLayout()
		Frame9.SuspendLayout()
		TabPage4.SuspendLayout()
		Frame13.SuspendLayout()
		Frame14.SuspendLayout()
		Frame8.SuspendLayout()
		Me.SuspendLayout()
		COL_1R.BackColor = System.Drawing.SystemColors.Control
		COL_1R.Cursor = System.Windows.Forms.Cursors.Default
		COL_1R.ForeColor = System.Drawing.SystemColors.ControlText
		COL_1R.Location = New System.Drawing.Point(26, 798)
		COL_1R.Name = "COL_1R"
		COL_1R.RightToLeft = System.Windows.Forms.RightToLeft.No
		COL_1R.Size = New System.Drawing.Size(72, 16)
		COL_1R.TabIndex = 2
		COL_1R.Text = "0"
		COL_2R.BackColor = System.Drawing.SystemColors.Control
		COL_2R.Cursor = System.Windows.Forms.Cursors.Default
		COL_2R.ForeColor = System.Drawing.SystemColors.ControlText
		COL_2R.Location = New System.Drawing.Point(186, 827)
		COL_2R.Name = "COL_2R"
		COL_2R.RightToLeft = System.Windows.Forms.RightToLeft.No
		COL_2R.Size = New System.Drawing.Size(72, 16)
		COL_2R.TabIndex = 3
		COL_2R.Text = "0"
		COL_1G.BackColor = System.Drawing.SystemColors.Control
		COL_1G.Cursor = System.Windows.Forms.Cursors.Default
		COL_1G.ForeColor = System.Drawing.SystemColors.ControlText
		COL_1G.Location = New System.Drawing.Point(26, 814)
		COL_1G.Name = "COL_1G"
		COL_1G.RightToLeft = System.Windows.Forms.RightToLeft.No
		COL_1G.Size = New System.Drawing.Size(72, 16)
		COL_1G.TabIndex = 4
		COL_1G.Text = "0"
		COL_1B.BackColor = System.Drawing.SystemColors.Control
		COL_1B.Cursor = System.Windows.Forms.Cursors.Default
		COL_1B.ForeColor = System.Drawing.SystemColors.ControlText
		COL_1B.Location = New System.Drawing.Point(26, 830)
		COL_1B.Name = "COL_1B"
		COL_1B.RightToLeft = System.Windows.Forms.RightToLeft.No
		COL_1B.Size = New System.Drawing.Size(72, 16)
		COL_1B.TabIndex = 5
		COL_1B.Text = "0"
		COL_2G.BackColor = System.Drawing.SystemColors.Control
		COL_2G.Cursor = System.Windows.Forms.Cursors.Default
		COL_2G.ForeColor = System.Drawing.SystemColors.ControlText
		COL_2G.Location = New System.Drawing.Point(186, 852)
		COL_2G.Name = "COL_2G"
		COL_2G.RightToLeft = System.Windows.Forms.RightToLeft.No
		COL_2G.Size = New System.Drawing.Size(72, 16)
		COL_2G.TabIndex = 6
		COL_2G.Text = "0"
		COL_2B.BackColor = System.Drawing.SystemColors.Control
		COL_2B.Cursor = System.Windows.Forms.Cursors.Default
		COL_2B.ForeColor = System.Drawing.SystemColors.ControlText
		COL_2B.Location = New System.Drawing.Point(186, 872)
		COL_2B.Name = "COL_2B"
		COL_2B.RightToLeft = System.Windows.Forms.RightToLeft.No
		COL_2B.Size = New System.Drawing.Size(72, 16)
		COL_2B.TabIndex = 7
		COL_2B.Text = "0"
		Frame4.BackColor = System.Drawing.Color.White
		Frame4.Controls.Add(Label_Output)
		Frame4.Controls.Add(Bay_List)
		Frame4.Controls.Add(CommandButton15)
		Frame4.Controls.Add(Label16)
		Frame4.Controls.Add(Label17)
		Frame4.Controls.Add(Label_Style_List)
		Frame4.Controls.Add(CommandButton16)
		Frame4.Controls.Add(CommandButton17)
		Frame4.Controls.Add(CommandButton35)
		Frame4.Controls.Add(UsePG)
		Frame4.Controls.Add(Point_Group_List)
		Frame4.Controls.Add(CommandButton63)
		Frame4.Controls.Add(Label_Site_List)
		Frame4.Controls.Add(Label44)
		Frame4.Controls.Add(Delete_Existing)
		Frame4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Frame4.Location = New System.Drawing.Point(9, 10)
		Frame4.Name = "Frame4"
		Frame4.Padding = New System.Windows.Forms.Padding(0)
		Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame4.Size = New System.Drawing.Size(616, 492)
		Frame4.TabIndex = 15
		Frame4.TabStop = False
		Frame4.Text = "Label Output (Grid)"
		Label_Output.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
		Label_Output.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label_Output.FullRowSelect = True
		Label_Output.Location = New System.Drawing.Point(10, 128)
		Label_Output.Name = "Label_Output"
		Label_Output.Size = New System.Drawing.Size(590, 278)
		Label_Output.TabIndex = 15
		Label_Output.UseCompatibleStateImageBehavior = False
		Label_Output.View = System.Windows.Forms.View.Details
		ColumnHeader1.Text = "Bay"
		ColumnHeader1.Width = 200
		ColumnHeader2.Text = "Label Style"
		ColumnHeader2.Width = 300
		Bay_List.BackColor = System.Drawing.SystemColors.Window
		Bay_List.Cursor = System.Windows.Forms.Cursors.Default
		Bay_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Bay_List.ForeColor = System.Drawing.SystemColors.WindowText
		Bay_List.Location = New System.Drawing.Point(82, 64)
		Bay_List.Name = "Bay_List"
		Bay_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Bay_List.Size = New System.Drawing.Size(421, 21)
		Bay_List.TabIndex = 0
		CommandButton15.BackColor = System.Drawing.SystemColors.Control
		CommandButton15.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton15.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton15.Image = Global.Forms_Definition.My.Resources.Resources.Create
		CommandButton15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton15.Location = New System.Drawing.Point(6, 412)
		CommandButton15.Name = "CommandButton15"
		CommandButton15.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton15.Size = New System.Drawing.Size(72, 27)
		CommandButton15.TabIndex = 1
		CommandButton15.Text = "  Add"
		CommandButton15.UseVisualStyleBackColor = False
		Label16.BackColor = System.Drawing.Color.White
		Label16.Cursor = System.Windows.Forms.Cursors.Default
		Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Label16.Location = New System.Drawing.Point(10, 67)
		Label16.Name = "Label16"
		Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label16.Size = New System.Drawing.Size(72, 16)
		Label16.TabIndex = 2
		Label16.Text = "Bay:"
		Label17.BackColor = System.Drawing.Color.White
		Label17.Cursor = System.Windows.Forms.Cursors.Default
		Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Label17.Location = New System.Drawing.Point(11, 94)
		Label17.Name = "Label17"
		Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label17.Size = New System.Drawing.Size(64, 16)
		Label17.TabIndex = 3
		Label17.Text = "Label Style:"
		Label_Style_List.BackColor = System.Drawing.SystemColors.Window
		Label_Style_List.Cursor = System.Windows.Forms.Cursors.Default
		Label_Style_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label_Style_List.ForeColor = System.Drawing.SystemColors.WindowText
		Label_Style_List.Location = New System.Drawing.Point(82, 91)
		Label_Style_List.Name = "Label_Style_List"
		Label_Style_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label_Style_List.Size = New System.Drawing.Size(520, 21)
		Label_Style_List.TabIndex = 4
		CommandButton16.BackColor = System.Drawing.SystemColors.Control
		CommandButton16.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton16.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton16.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		CommandButton16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton16.Location = New System.Drawing.Point(82, 412)
		CommandButton16.Name = "CommandButton16"
		CommandButton16.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton16.Size = New System.Drawing.Size(84, 27)
		CommandButton16.TabIndex = 6
		CommandButton16.Text = "  Remove"
		CommandButton16.UseVisualStyleBackColor = False
		CommandButton17.BackColor = System.Drawing.SystemColors.Control
		CommandButton17.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton17.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton17.Image = Global.Forms_Definition.My.Resources.Resources.Apply
		CommandButton17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton17.Location = New System.Drawing.Point(466, 412)
		CommandButton17.Name = "CommandButton17"
		CommandButton17.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton17.Size = New System.Drawing.Size(130, 32)
		CommandButton17.TabIndex = 7
		CommandButton17.Text = "   Apply Labels"
		CommandButton17.UseVisualStyleBackColor = False
		CommandButton35.BackColor = System.Drawing.SystemColors.Control
		CommandButton35.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton35.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton35.Image = Global.Forms_Definition.My.Resources.Resources.Create
		CommandButton35.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton35.Location = New System.Drawing.Point(515, 60)
		CommandButton35.Name = "CommandButton35"
		CommandButton35.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton35.Size = New System.Drawing.Size(87, 27)
		CommandButton35.TabIndex = 8
		CommandButton35.Text = "   Add All"
		CommandButton35.UseVisualStyleBackColor = False
		UsePG.BackColor = System.Drawing.Color.White
		UsePG.Cursor = System.Windows.Forms.Cursors.Default
		UsePG.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		UsePG.ForeColor = System.Drawing.SystemColors.ControlText
		UsePG.Location = New System.Drawing.Point(6, 452)
		UsePG.Name = "UsePG"
		UsePG.RightToLeft = System.Windows.Forms.RightToLeft.No
		UsePG.Size = New System.Drawing.Size(106, 24)
		UsePG.TabIndex = 9
		UsePG.Text = "Use Point Group"
		UsePG.UseVisualStyleBackColor = False
		Point_Group_List.BackColor = System.Drawing.SystemColors.Window
		Point_Group_List.Cursor = System.Windows.Forms.Cursors.Default
		Point_Group_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Point_Group_List.ForeColor = System.Drawing.SystemColors.WindowText
		Point_Group_List.Location = New System.Drawing.Point(118, 452)
		Point_Group_List.Name = "Point_Group_List"
		Point_Group_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Point_Group_List.Size = New System.Drawing.Size(304, 21)
		Point_Group_List.TabIndex = 10
		CommandButton63.BackColor = System.Drawing.SystemColors.Control
		CommandButton63.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton63.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton63.Image = Global.Forms_Definition.My.Resources.Resources.Create
		CommandButton63.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton63.Location = New System.Drawing.Point(515, 31)
		CommandButton63.Name = "CommandButton63"
		CommandButton63.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton63.Size = New System.Drawing.Size(87, 27)
		CommandButton63.TabIndex = 11
		CommandButton63.Text = "   Add Site"
		CommandButton63.UseVisualStyleBackColor = False
		Label_Site_List.BackColor = System.Drawing.SystemColors.Window
		Label_Site_List.Cursor = System.Windows.Forms.Cursors.Default
		Label_Site_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label_Site_List.ForeColor = System.Drawing.SystemColors.WindowText
		Label_Site_List.Location = New System.Drawing.Point(82, 37)
		Label_Site_List.Name = "Label_Site_List"
		Label_Site_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label_Site_List.Size = New System.Drawing.Size(419, 21)
		Label_Site_List.TabIndex = 12
		Label44.BackColor = System.Drawing.Color.White
		Label44.Cursor = System.Windows.Forms.Cursors.Default
		Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label44.ForeColor = System.Drawing.SystemColors.ControlText
		Label44.Location = New System.Drawing.Point(11, 40)
		Label44.Name = "Label44"
		Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label44.Size = New System.Drawing.Size(72, 16)
		Label44.TabIndex = 13
		Label44.Text = "Site:"
		Delete_Existing.AutoSize = True
		Delete_Existing.BackColor = System.Drawing.Color.White
		Delete_Existing.Checked = True
		Delete_Existing.CheckState = System.Windows.Forms.CheckState.Checked
		Delete_Existing.Cursor = System.Windows.Forms.Cursors.Default
		Delete_Existing.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Delete_Existing.ForeColor = System.Drawing.SystemColors.ControlText
		Delete_Existing.Location = New System.Drawing.Point(466, 450)
		Delete_Existing.Name = "Delete_Existing"
		Delete_Existing.RightToLeft = System.Windows.Forms.RightToLeft.No
		Delete_Existing.Size = New System.Drawing.Size(130, 17)
		Delete_Existing.TabIndex = 14
		Delete_Existing.Text = "Delete Existing Labels"
		Delete_Existing.UseVisualStyleBackColor = False
		CommandButton13.BackColor = System.Drawing.SystemColors.Control
		CommandButton13.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton13.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton13.Location = New System.Drawing.Point(569, 736)
		CommandButton13.Name = "CommandButton13"
		CommandButton13.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton13.Size = New System.Drawing.Size(27, 27)
		CommandButton13.TabIndex = 28
		CommandButton13.Text = "Move Down"
		CommandButton13.UseVisualStyleBackColor = False
		Frame1.BackColor = System.Drawing.Color.White
		Frame1.Controls.Add(Object_List)
		Frame1.Controls.Add(CommandButton7)
		Frame1.Controls.Add(CommandButton22)
		Frame1.Controls.Add(CommandButton14)
		Frame1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Frame1.Location = New System.Drawing.Point(9, 10)
		Frame1.Name = "Frame1"
		Frame1.Padding = New System.Windows.Forms.Padding(0)
		Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame1.Size = New System.Drawing.Size(616, 88)
		Frame1.TabIndex = 17
		Frame1.TabStop = False
		Frame1.Text = "Label Styles"
		Object_List.BackColor = System.Drawing.SystemColors.Window
		Object_List.Cursor = System.Windows.Forms.Cursors.Default
		Object_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Object_List.ForeColor = System.Drawing.SystemColors.WindowText
		Object_List.Location = New System.Drawing.Point(10, 24)
		Object_List.Name = "Object_List"
		Object_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Object_List.Size = New System.Drawing.Size(600, 21)
		Object_List.TabIndex = 0
		CommandButton7.BackColor = System.Drawing.SystemColors.Control
		CommandButton7.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton7.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton7.Image = Global.Forms_Definition.My.Resources.Resources.Save
		CommandButton7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton7.Location = New System.Drawing.Point(10, 56)
		CommandButton7.Name = "CommandButton7"
		CommandButton7.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton7.Size = New System.Drawing.Size(104, 27)
		CommandButton7.TabIndex = 1
		CommandButton7.Text = "   Save Style"
		CommandButton7.UseVisualStyleBackColor = False
		CommandButton22.BackColor = System.Drawing.SystemColors.Control
		CommandButton22.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton22.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton22.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		CommandButton22.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton22.Location = New System.Drawing.Point(387, 56)
		CommandButton22.Name = "CommandButton22"
		CommandButton22.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton22.Size = New System.Drawing.Size(108, 27)
		CommandButton22.TabIndex = 3
		CommandButton22.Text = "  Delete Style"
		CommandButton22.UseVisualStyleBackColor = False
		CommandButton14.BackColor = System.Drawing.SystemColors.Control
		CommandButton14.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton14.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton14.Image = Global.Forms_Definition.My.Resources.Resources.Modify
		CommandButton14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton14.Location = New System.Drawing.Point(501, 56)
		CommandButton14.Name = "CommandButton14"
		CommandButton14.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton14.Size = New System.Drawing.Size(109, 27)
		CommandButton14.TabIndex = 2
		CommandButton14.Text = "   Rename Style"
		CommandButton14.UseVisualStyleBackColor = False
		Frame2.BackColor = System.Drawing.Color.White
		Frame2.Controls.Add(Entry_Text_Layer)
		Frame2.Controls.Add(Label49)
		Frame2.Controls.Add(Value)
		Frame2.Controls.Add(Label1)
		Frame2.Controls.Add(CommandButton10)
		Frame2.Controls.Add(DP)
		Frame2.Controls.Add(Label9)
		Frame2.Controls.Add(Suffix)
		Frame2.Controls.Add(Label10)
		Frame2.Controls.Add(Condition)
		Frame2.Controls.Add(Prefix)
		Frame2.Controls.Add(Factor)
		Frame2.Controls.Add(Label11)
		Frame2.Controls.Add(C1)
		Frame2.Controls.Add(Label34)
		Frame2.Controls.Add(DV)
		Frame2.Controls.Add(Label35)
		Frame2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Frame2.Location = New System.Drawing.Point(9, 234)
		Frame2.Name = "Frame2"
		Frame2.Padding = New System.Windows.Forms.Padding(0)
		Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame2.Size = New System.Drawing.Size(616, 208)
		Frame2.TabIndex = 26
		Frame2.TabStop = False
		Frame2.Text = "Entry"
		Entry_Text_Layer.BackColor = System.Drawing.SystemColors.Window
		Entry_Text_Layer.Cursor = System.Windows.Forms.Cursors.Default
		Entry_Text_Layer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Entry_Text_Layer.ForeColor = System.Drawing.SystemColors.WindowText
		Entry_Text_Layer.Location = New System.Drawing.Point(106, 171)
		Entry_Text_Layer.Name = "Entry_Text_Layer"
		Entry_Text_Layer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Entry_Text_Layer.Size = New System.Drawing.Size(363, 21)
		Entry_Text_Layer.TabIndex = 22
		Label49.BackColor = System.Drawing.Color.White
		Label49.Cursor = System.Windows.Forms.Cursors.Default
		Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label49.ForeColor = System.Drawing.SystemColors.ControlText
		Label49.Location = New System.Drawing.Point(10, 171)
		Label49.Name = "Label49"
		Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label49.Size = New System.Drawing.Size(48, 24)
		Label49.TabIndex = 23
		Label49.Text = "Layer:"
		Value.BackColor = System.Drawing.SystemColors.Window
		Value.Cursor = System.Windows.Forms.Cursors.Default
		Value.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Value.ForeColor = System.Drawing.SystemColors.WindowText
		Value.Location = New System.Drawing.Point(258, 24)
		Value.Name = "Value"
		Value.RightToLeft = System.Windows.Forms.RightToLeft.No
		Value.Size = New System.Drawing.Size(200, 21)
		Value.TabIndex = 0
		Label1.BackColor = System.Drawing.Color.White
		Label1.Cursor = System.Windows.Forms.Cursors.Default
		Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Label1.Location = New System.Drawing.Point(10, 24)
		Label1.Name = "Label1"
		Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label1.Size = New System.Drawing.Size(56, 24)
		Label1.TabIndex = 1
		Label1.Text = "Value:"
		CommandButton10.BackColor = System.Drawing.SystemColors.Control
		CommandButton10.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton10.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton10.Image = Global.Forms_Definition.My.Resources.Resources.Add
		CommandButton10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton10.Location = New System.Drawing.Point(498, 167)
		CommandButton10.Name = "CommandButton10"
		CommandButton10.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton10.Size = New System.Drawing.Size(104, 27)
		CommandButton10.TabIndex = 2
		CommandButton10.Text = "  Add Entry"
		CommandButton10.UseVisualStyleBackColor = False
		DP.AcceptsReturn = True
		DP.BackColor = System.Drawing.SystemColors.Window
		DP.Cursor = System.Windows.Forms.Cursors.IBeam
		DP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DP.ForeColor = System.Drawing.SystemColors.WindowText
		DP.Location = New System.Drawing.Point(106, 48)
		DP.MaxLength = 0
		DP.Name = "DP"
		DP.RightToLeft = System.Windows.Forms.RightToLeft.No
		DP.Size = New System.Drawing.Size(64, 21)
		DP.TabIndex = 3
		DP.Text = "2"
		Label9.BackColor = System.Drawing.Color.White
		Label9.Cursor = System.Windows.Forms.Cursors.Default
		Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Label9.Location = New System.Drawing.Point(10, 48)
		Label9.Name = "Label9"
		Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label9.Size = New System.Drawing.Size(88, 24)
		Label9.TabIndex = 4
		Label9.Text = "Decimal Places:"
		Suffix.AcceptsReturn = True
		Suffix.BackColor = System.Drawing.SystemColors.Window
		Suffix.Cursor = System.Windows.Forms.Cursors.IBeam
		Suffix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Suffix.ForeColor = System.Drawing.SystemColors.WindowText
		Suffix.Location = New System.Drawing.Point(458, 24)
		Suffix.MaxLength = 0
		Suffix.Name = "Suffix"
		Suffix.RightToLeft = System.Windows.Forms.RightToLeft.No
		Suffix.Size = New System.Drawing.Size(144, 21)
		Suffix.TabIndex = 5
		Label10.BackColor = System.Drawing.Color.White
		Label10.Cursor = System.Windows.Forms.Cursors.Default
		Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Label10.Location = New System.Drawing.Point(10, 72)
		Label10.Name = "Label10"
		Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label10.Size = New System.Drawing.Size(88, 24)
		Label10.TabIndex = 6
		Label10.Text = "Condition:"
		Condition.BackColor = System.Drawing.SystemColors.Window
		Condition.Cursor = System.Windows.Forms.Cursors.Default
		Condition.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Condition.ForeColor = System.Drawing.SystemColors.WindowText
		Condition.Location = New System.Drawing.Point(106, 72)
		Condition.Name = "Condition"
		Condition.RightToLeft = System.Windows.Forms.RightToLeft.No
		Condition.Size = New System.Drawing.Size(504, 21)
		Condition.TabIndex = 7
		Prefix.AcceptsReturn = True
		Prefix.BackColor = System.Drawing.SystemColors.Window
		Prefix.Cursor = System.Windows.Forms.Cursors.IBeam
		Prefix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Prefix.ForeColor = System.Drawing.SystemColors.WindowText
		Prefix.Location = New System.Drawing.Point(106, 24)
		Prefix.MaxLength = 0
		Prefix.Name = "Prefix"
		Prefix.RightToLeft = System.Windows.Forms.RightToLeft.No
		Prefix.Size = New System.Drawing.Size(144, 21)
		Prefix.TabIndex = 8
		Factor.AcceptsReturn = True
		Factor.BackColor = System.Drawing.SystemColors.Window
		Factor.Cursor = System.Windows.Forms.Cursors.IBeam
		Factor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Factor.ForeColor = System.Drawing.SystemColors.WindowText
		Factor.Location = New System.Drawing.Point(106, 96)
		Factor.MaxLength = 0
		Factor.Name = "Factor"
		Factor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Factor.Size = New System.Drawing.Size(64, 21)
		Factor.TabIndex = 10
		Factor.Text = "1"
		Label11.BackColor = System.Drawing.Color.White
		Label11.Cursor = System.Windows.Forms.Cursors.Default
		Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Label11.Location = New System.Drawing.Point(10, 96)
		Label11.Name = "Label11"
		Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label11.Size = New System.Drawing.Size(88, 24)
		Label11.TabIndex = 11
		Label11.Text = "Factor:"
		C1.BackColor = System.Drawing.SystemColors.Control
		C1.Cursor = System.Windows.Forms.Cursors.Default
		C1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		C1.ForeColor = System.Drawing.SystemColors.ControlText
		C1.Location = New System.Drawing.Point(106, 144)
		C1.Name = "C1"
		C1.RightToLeft = System.Windows.Forms.RightToLeft.No
		C1.Size = New System.Drawing.Size(40, 20)
		C1.TabIndex = 15
		C1.UseVisualStyleBackColor = False
		Label34.BackColor = System.Drawing.Color.White
		Label34.Cursor = System.Windows.Forms.Cursors.Default
		Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label34.ForeColor = System.Drawing.SystemColors.ControlText
		Label34.Location = New System.Drawing.Point(10, 120)
		Label34.Name = "Label34"
		Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label34.Size = New System.Drawing.Size(88, 24)
		Label34.TabIndex = 12
		Label34.Text = "Display Value?"
		DV.BackColor = System.Drawing.Color.White
		DV.Checked = True
		DV.CheckState = System.Windows.Forms.CheckState.Checked
		DV.Cursor = System.Windows.Forms.Cursors.Default
		DV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DV.ForeColor = System.Drawing.SystemColors.ControlText
		DV.Location = New System.Drawing.Point(106, 120)
		DV.Name = "DV"
		DV.RightToLeft = System.Windows.Forms.RightToLeft.No
		DV.Size = New System.Drawing.Size(63, 24)
		DV.TabIndex = 13
		DV.Text = "Yes"
		DV.UseVisualStyleBackColor = False
		Label35.BackColor = System.Drawing.Color.White
		Label35.Cursor = System.Windows.Forms.Cursors.Default
		Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label35.ForeColor = System.Drawing.SystemColors.ControlText
		Label35.Location = New System.Drawing.Point(10, 144)
		Label35.Name = "Label35"
		Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label35.Size = New System.Drawing.Size(72, 16)
		Label35.TabIndex = 14
		Label35.Text = "Colour"
		Text_Style.BackColor = System.Drawing.SystemColors.Window
		Text_Style.Cursor = System.Windows.Forms.Cursors.Default
		Text_Style.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Text_Style.ForeColor = System.Drawing.SystemColors.WindowText
		Text_Style.Location = New System.Drawing.Point(110, 17)
		Text_Style.Name = "Text_Style"
		Text_Style.RightToLeft = System.Windows.Forms.RightToLeft.No
		Text_Style.Size = New System.Drawing.Size(492, 21)
		Text_Style.TabIndex = 19
		Label6.BackColor = System.Drawing.Color.White
		Label6.Cursor = System.Windows.Forms.Cursors.Default
		Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Label6.Location = New System.Drawing.Point(14, 17)
		Label6.Name = "Label6"
		Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label6.Size = New System.Drawing.Size(88, 24)
		Label6.TabIndex = 18
		Label6.Text = "Text Style:"
		Text_Layer.BackColor = System.Drawing.SystemColors.Window
		Text_Layer.Cursor = System.Windows.Forms.Cursors.Default
		Text_Layer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Text_Layer.ForeColor = System.Drawing.SystemColors.WindowText
		Text_Layer.Location = New System.Drawing.Point(110, 65)
		Text_Layer.Name = "Text_Layer"
		Text_Layer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Text_Layer.Size = New System.Drawing.Size(490, 21)
		Text_Layer.TabIndex = 20
		Label8.BackColor = System.Drawing.Color.White
		Label8.Cursor = System.Windows.Forms.Cursors.Default
		Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Label8.Location = New System.Drawing.Point(14, 65)
		Label8.Name = "Label8"
		Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label8.Size = New System.Drawing.Size(48, 24)
		Label8.TabIndex = 21
		Label8.Text = "Layer:"
		Label12.BackColor = System.Drawing.Color.White
		Label12.Cursor = System.Windows.Forms.Cursors.Default
		Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Label12.Location = New System.Drawing.Point(14, 89)
		Label12.Name = "Label12"
		Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label12.Size = New System.Drawing.Size(56, 24)
		Label12.TabIndex = 22
		Label12.Text = "Colour:"
		Label7.BackColor = System.Drawing.Color.White
		Label7.Cursor = System.Windows.Forms.Cursors.Default
		Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Label7.Location = New System.Drawing.Point(14, 41)
		Label7.Name = "Label7"
		Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label7.Size = New System.Drawing.Size(82, 24)
		Label7.TabIndex = 23
		Label7.Text = "Text Height:"
		Text_Height.AcceptsReturn = True
		Text_Height.BackColor = System.Drawing.SystemColors.Window
		Text_Height.Cursor = System.Windows.Forms.Cursors.IBeam
		Text_Height.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Text_Height.ForeColor = System.Drawing.SystemColors.WindowText
		Text_Height.Location = New System.Drawing.Point(110, 41)
		Text_Height.MaxLength = 0
		Text_Height.Name = "Text_Height"
		Text_Height.RightToLeft = System.Windows.Forms.RightToLeft.No
		Text_Height.Size = New System.Drawing.Size(64, 21)
		Text_Height.TabIndex = 24
		Text_Height.Text = "2.5"
		CommandButton12.BackColor = System.Drawing.SystemColors.Control
		CommandButton12.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton12.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton12.Location = New System.Drawing.Point(536, 736)
		CommandButton12.Name = "CommandButton12"
		CommandButton12.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton12.Size = New System.Drawing.Size(27, 27)
		CommandButton12.TabIndex = 29
		CommandButton12.UseVisualStyleBackColor = False
		lColour.BackColor = System.Drawing.SystemColors.Window
		lColour.Cursor = System.Windows.Forms.Cursors.Default
		lColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		lColour.ForeColor = System.Drawing.SystemColors.WindowText
		lColour.Location = New System.Drawing.Point(110, 89)
		lColour.Name = "lColour"
		lColour.RightToLeft = System.Windows.Forms.RightToLeft.No
		lColour.Size = New System.Drawing.Size(490, 21)
		lColour.TabIndex = 25
		lColour.Text = "By Layer"
		Frame3.BackColor = System.Drawing.SystemColors.Control
		Frame3.Controls.Add(Label13)
		Frame3.Controls.Add(Label14)
		Frame3.Controls.Add(ENO)
		Frame3.Controls.Add(Label15)
		Frame3.Controls.Add(C2)
		Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Frame3.Location = New System.Drawing.Point(22, 911)
		Frame3.Name = "Frame3"
		Frame3.Padding = New System.Windows.Forms.Padding(0)
		Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame3.Size = New System.Drawing.Size(368, 56)
		Frame3.TabIndex = 8
		Frame3.TabStop = False
		Frame3.Text = "Custom"
		Label13.BackColor = System.Drawing.SystemColors.Control
		Label13.Cursor = System.Windows.Forms.Cursors.Default
		Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Label13.Location = New System.Drawing.Point(10, 24)
		Label13.Name = "Label13"
		Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label13.Size = New System.Drawing.Size(72, 16)
		Label13.TabIndex = 0
		Label13.Text = "First Colour:"
		Label14.BackColor = System.Drawing.SystemColors.Control
		Label14.Cursor = System.Windows.Forms.Cursors.Default
		Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Label14.Location = New System.Drawing.Point(130, 24)
		Label14.Name = "Label14"
		Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label14.Size = New System.Drawing.Size(80, 16)
		Label14.TabIndex = 1
		Label14.Text = "Second Colour:"
		ENO.BackColor = System.Drawing.SystemColors.Window
		ENO.Cursor = System.Windows.Forms.Cursors.Default
		ENO.ForeColor = System.Drawing.SystemColors.WindowText
		ENO.Location = New System.Drawing.Point(306, 24)
		ENO.Name = "ENO"
		ENO.RightToLeft = System.Windows.Forms.RightToLeft.No
		ENO.Size = New System.Drawing.Size(48, 21)
		ENO.TabIndex = 2
		ENO.Text = "0"
		Label15.BackColor = System.Drawing.SystemColors.Control
		Label15.Cursor = System.Windows.Forms.Cursors.Default
		Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Label15.Location = New System.Drawing.Point(266, 24)
		Label15.Name = "Label15"
		Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label15.Size = New System.Drawing.Size(40, 16)
		Label15.TabIndex = 3
		Label15.Text = "Entry:"
		C2.BackColor = System.Drawing.SystemColors.Control
		C2.Cursor = System.Windows.Forms.Cursors.Default
		C2.ForeColor = System.Drawing.SystemColors.ControlText
		C2.Location = New System.Drawing.Point(210, 16)
		C2.Name = "C2"
		C2.RightToLeft = System.Windows.Forms.RightToLeft.No
		C2.Size = New System.Drawing.Size(40, 27)
		C2.TabIndex = 4
		C2.UseVisualStyleBackColor = False
		C3.BackColor = System.Drawing.SystemColors.Control
		C3.Cursor = System.Windows.Forms.Cursors.Default
		C3.ForeColor = System.Drawing.SystemColors.ControlText
		C3.Location = New System.Drawing.Point(324, 842)
		C3.Name = "C3"
		C3.RightToLeft = System.Windows.Forms.RightToLeft.No
		C3.Size = New System.Drawing.Size(40, 24)
		C3.TabIndex = 9
		C3.UseVisualStyleBackColor = False
		CommandButton52.BackColor = System.Drawing.SystemColors.Control
		CommandButton52.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton52.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton52.Location = New System.Drawing.Point(392, 842)
		CommandButton52.Name = "CommandButton52"
		CommandButton52.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton52.Size = New System.Drawing.Size(200, 32)
		CommandButton52.TabIndex = 10
		CommandButton52.UseVisualStyleBackColor = False
		Frame11.BackColor = System.Drawing.Color.White
		Frame11.Controls.Add(CommandButton53)
		Frame11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame11.ForeColor = System.Drawing.SystemColors.ControlText
		Frame11.Location = New System.Drawing.Point(9, 508)
		Frame11.Name = "Frame11"
		Frame11.Padding = New System.Windows.Forms.Padding(0)
		Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame11.Size = New System.Drawing.Size(616, 62)
		Frame11.TabIndex = 16
		Frame11.TabStop = False
		Frame11.Text = "Label Output (Point Selection)"
		CommandButton53.BackColor = System.Drawing.SystemColors.Control
		CommandButton53.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton53.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton53.Image = Global.Forms_Definition.My.Resources.Resources.Apply
		CommandButton53.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton53.Location = New System.Drawing.Point(466, 17)
		CommandButton53.Name = "CommandButton53"
		CommandButton53.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton53.Size = New System.Drawing.Size(130, 36)
		CommandButton53.TabIndex = 4
		CommandButton53.Text = "   Insert Label (s)"
		CommandButton53.UseVisualStyleBackColor = False
		Button14.BackColor = System.Drawing.SystemColors.Control
		Button14.Cursor = System.Windows.Forms.Cursors.Default
		Button14.ForeColor = System.Drawing.SystemColors.ControlText
		Button14.Image = Global.Forms_Definition.My.Resources.Resources.icon_picker
		Button14.Location = New System.Drawing.Point(767, 267)
		Button14.Name = "Button14"
		Button14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button14.Size = New System.Drawing.Size(27, 24)
		Button14.TabIndex = 83
		Button14.UseVisualStyleBackColor = False
		Bay_List4.BackColor = System.Drawing.SystemColors.Window
		Bay_List4.Cursor = System.Windows.Forms.Cursors.Default
		Bay_List4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Bay_List4.ForeColor = System.Drawing.SystemColors.WindowText
		Bay_List4.Location = New System.Drawing.Point(784, 297)
		Bay_List4.Name = "Bay_List4"
		Bay_List4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Bay_List4.Size = New System.Drawing.Size(487, 21)
		Bay_List4.TabIndex = 0
		Label36.BackColor = System.Drawing.Color.White
		Label36.Cursor = System.Windows.Forms.Cursors.Default
		Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label36.ForeColor = System.Drawing.SystemColors.ControlText
		Label36.Location = New System.Drawing.Point(712, 297)
		Label36.Name = "Label36"
		Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label36.Size = New System.Drawing.Size(72, 16)
		Label36.TabIndex = 1
		Label36.Text = "Bay:"
		Label37.BackColor = System.Drawing.Color.White
		Label37.Cursor = System.Windows.Forms.Cursors.Default
		Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label37.ForeColor = System.Drawing.SystemColors.ControlText
		Label37.Location = New System.Drawing.Point(712, 321)
		Label37.Name = "Label37"
		Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label37.Size = New System.Drawing.Size(64, 16)
		Label37.TabIndex = 2
		Label37.Text = "Label Style:"
		Label_Style_List2.BackColor = System.Drawing.SystemColors.Window
		Label_Style_List2.Cursor = System.Windows.Forms.Cursors.Default
		Label_Style_List2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label_Style_List2.ForeColor = System.Drawing.SystemColors.WindowText
		Label_Style_List2.Location = New System.Drawing.Point(784, 321)
		Label_Style_List2.Name = "Label_Style_List2"
		Label_Style_List2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label_Style_List2.Size = New System.Drawing.Size(520, 21)
		Label_Style_List2.TabIndex = 3
		aUpdate.BackColor = System.Drawing.SystemColors.Control
		aUpdate.Cursor = System.Windows.Forms.Cursors.Default
		aUpdate.ForeColor = System.Drawing.SystemColors.ControlText
		aUpdate.Location = New System.Drawing.Point(104, 848)
		aUpdate.Name = "aUpdate"
		aUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
		aUpdate.Size = New System.Drawing.Size(72, 16)
		aUpdate.TabIndex = 12
		aUpdate.Text = "0"
		Label43.BackColor = System.Drawing.SystemColors.Control
		Label43.Cursor = System.Windows.Forms.Cursors.Default
		Label43.ForeColor = System.Drawing.SystemColors.ControlText
		Label43.Location = New System.Drawing.Point(104, 800)
		Label43.Name = "Label43"
		Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label43.Size = New System.Drawing.Size(72, 16)
		Label43.TabIndex = 13
		Label43.Text = "0"
		cINDEX.BackColor = System.Drawing.SystemColors.Control
		cINDEX.Cursor = System.Windows.Forms.Cursors.Default
		cINDEX.ForeColor = System.Drawing.SystemColors.ControlText
		cINDEX.Location = New System.Drawing.Point(104, 827)
		cINDEX.Name = "cINDEX"
		cINDEX.RightToLeft = System.Windows.Forms.RightToLeft.No
		cINDEX.Size = New System.Drawing.Size(72, 16)
		cINDEX.TabIndex = 14
		cINDEX.Text = "0"
		TabControl1.Controls.Add(TabPage1)
		TabControl1.Controls.Add(TabPage2)
		TabControl1.Controls.Add(TabPage3)
		TabControl1.Controls.Add(TabPage4)
		TabControl1.Location = New System.Drawing.Point(4, 9)
		TabControl1.Name = "TabControl1"
		TabControl1.SelectedIndex = 0
		TabControl1.Size = New System.Drawing.Size(673, 642)
		TabControl1.TabIndex = 31
		TabPage1.Controls.Add(TabControl2)
		TabPage1.Location = New System.Drawing.Point(4, 22)
		TabPage1.Name = "TabPage1"
		TabPage1.Padding = New System.Windows.Forms.Padding(3)
		TabPage1.Size = New System.Drawing.Size(665, 616)
		TabPage1.TabIndex = 0
		TabPage1.Text = "Labels"
		TabPage1.UseVisualStyleBackColor = True
		TabControl2.Controls.Add(TabPage5)
		TabControl2.Controls.Add(TabPage6)
		TabControl2.Location = New System.Drawing.Point(13, 6)
		TabControl2.Name = "TabControl2"
		TabControl2.SelectedIndex = 0
		TabControl2.Size = New System.Drawing.Size(649, 604)
		TabControl2.TabIndex = 0
		TabPage5.Controls.Add(Frame4)
		TabPage5.Controls.Add(Frame11)
		TabPage5.Location = New System.Drawing.Point(4, 22)
		TabPage5.Name = "TabPage5"
		TabPage5.Padding = New System.Windows.Forms.Padding(3)
		TabPage5.Size = New System.Drawing.Size(641, 578)
		TabPage5.TabIndex = 0
		TabPage5.Text = "Output"
		TabPage5.UseVisualStyleBackColor = True
		TabPage6.Controls.Add(Entry_List)
		TabPage6.Controls.Add(GroupBox3)
		TabPage6.Controls.Add(Frame1)
		TabPage6.Controls.Add(Frame2)
		TabPage6.Controls.Add(CommandButton9)
		TabPage6.Location = New System.Drawing.Point(4, 22)
		TabPage6.Name = "TabPage6"
		TabPage6.Padding = New System.Windows.Forms.Padding(3)
		TabPage6.Size = New System.Drawing.Size(641, 578)
		TabPage6.TabIndex = 1
		TabPage6.Text = "Styles"
		TabPage6.UseVisualStyleBackColor = True
		Entry_List.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader28})
		Entry_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Entry_List.FullRowSelect = True
		Entry_List.Location = New System.Drawing.Point(9, 448)
		Entry_List.Name = "Entry_List"
		Entry_List.Size = New System.Drawing.Size(616, 90)
		Entry_List.TabIndex = 32
		Entry_List.UseCompatibleStateImageBehavior = False
		Entry_List.View = System.Windows.Forms.View.Details
		ColumnHeader3.Text = "Pr."
		ColumnHeader3.Width = 40
		ColumnHeader4.Text = "Value"
		ColumnHeader4.Width = 100
		ColumnHeader5.Text = "Su."
		ColumnHeader5.Width = 40
		ColumnHeader6.Text = "DP"
		ColumnHeader6.Width = 40
		ColumnHeader7.Text = "Condition"
		ColumnHeader7.Width = 150
		ColumnHeader8.Text = "Fa."
		ColumnHeader8.Width = 40
		ColumnHeader9.Text = "Disp."
		ColumnHeader9.Width = 40
		ColumnHeader10.Text = "R"
		ColumnHeader10.Width = 40
		ColumnHeader11.Text = "G"
		ColumnHeader11.Width = 40
		ColumnHeader12.Text = "B"
		ColumnHeader12.Width = 40
		ColumnHeader28.Text = "Layer"
		GroupBox3.BackColor = System.Drawing.Color.White
		GroupBox3.Controls.Add(Label6)
		GroupBox3.Controls.Add(Label7)
		GroupBox3.Controls.Add(Text_Style)
		GroupBox3.Controls.Add(Label12)
		GroupBox3.Controls.Add(Text_Layer)
		GroupBox3.Controls.Add(Text_Height)
		GroupBox3.Controls.Add(lColour)
		GroupBox3.Controls.Add(Label8)
		GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
		GroupBox3.Location = New System.Drawing.Point(9, 104)
		GroupBox3.Name = "GroupBox3"
		GroupBox3.Padding = New System.Windows.Forms.Padding(0)
		GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
		GroupBox3.Size = New System.Drawing.Size(616, 124)
		GroupBox3.TabIndex = 27
		GroupBox3.TabStop = False
		CommandButton9.BackColor = System.Drawing.SystemColors.Control
		CommandButton9.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton9.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton9.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		CommandButton9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton9.Location = New System.Drawing.Point(17, 544)
		CommandButton9.Name = "CommandButton9"
		CommandButton9.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton9.Size = New System.Drawing.Size(119, 27)
		CommandButton9.TabIndex = 30
		CommandButton9.Text = "   Delete Entry"
		CommandButton9.UseVisualStyleBackColor = False
		TabPage2.Controls.Add(TabControl3)
		TabPage2.Location = New System.Drawing.Point(4, 22)
		TabPage2.Name = "TabPage2"
		TabPage2.Padding = New System.Windows.Forms.Padding(3)
		TabPage2.Size = New System.Drawing.Size(665, 616)
		TabPage2.TabIndex = 1
		TabPage2.Text = "Tables"
		TabPage2.UseVisualStyleBackColor = True
		TabControl3.Controls.Add(TabPage7)
		TabControl3.Controls.Add(TabPage8)
		TabControl3.Location = New System.Drawing.Point(14, 6)
		TabControl3.Name = "TabControl3"
		TabControl3.SelectedIndex = 0
		TabControl3.Size = New System.Drawing.Size(645, 601)
		TabControl3.TabIndex = 1
		TabPage7.Controls.Add(Frame7)
		TabPage7.Location = New System.Drawing.Point(4, 22)
		TabPage7.Name = "TabPage7"
		TabPage7.Padding = New System.Windows.Forms.Padding(3)
		TabPage7.Size = New System.Drawing.Size(637, 575)
		TabPage7.TabIndex = 0
		TabPage7.Text = "Output"
		TabPage7.UseVisualStyleBackColor = True
		Frame7.BackColor = System.Drawing.Color.White
		Frame7.Controls.Add(TStyle1)
		Frame7.Controls.Add(Label2)
		Frame7.Controls.Add(GroupBox1)
		Frame7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame7.ForeColor = System.Drawing.SystemColors.ControlText
		Frame7.Location = New System.Drawing.Point(6, 6)
		Frame7.Name = "Frame7"
		Frame7.Padding = New System.Windows.Forms.Padding(0)
		Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame7.Size = New System.Drawing.Size(616, 564)
		Frame7.TabIndex = 1
		Frame7.TabStop = False
		Frame7.Text = "Table Output"
		TStyle1.BackColor = System.Drawing.SystemColors.Window
		TStyle1.Cursor = System.Windows.Forms.Cursors.Default
		TStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		TStyle1.ForeColor = System.Drawing.SystemColors.WindowText
		TStyle1.Location = New System.Drawing.Point(82, 24)
		TStyle1.Name = "TStyle1"
		TStyle1.RightToLeft = System.Windows.Forms.RightToLeft.No
		TStyle1.Size = New System.Drawing.Size(520, 21)
		TStyle1.TabIndex = 0
		Label2.BackColor = System.Drawing.Color.White
		Label2.Cursor = System.Windows.Forms.Cursors.Default
		Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Label2.Location = New System.Drawing.Point(10, 24)
		Label2.Name = "Label2"
		Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label2.Size = New System.Drawing.Size(72, 16)
		Label2.TabIndex = 1
		Label2.Text = "Table Style:"
		GroupBox1.BackColor = System.Drawing.Color.White
		GroupBox1.Controls.Add(numsort)
		GroupBox1.Controls.Add(Button12)
		GroupBox1.Controls.Add(Button13)
		GroupBox1.Controls.Add(Preview_Table)
		GroupBox1.Controls.Add(Button11)
		GroupBox1.Controls.Add(TableOutput)
		GroupBox1.Controls.Add(Button1)
		GroupBox1.Controls.Add(Button2)
		GroupBox1.Controls.Add(Button3)
		GroupBox1.Controls.Add(TBBayList)
		GroupBox1.Controls.Add(Label4)
		GroupBox1.Controls.Add(Button4)
		GroupBox1.Controls.Add(Button7)
		GroupBox1.Controls.Add(TBSiteList)
		GroupBox1.Controls.Add(Label5)
		GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
		GroupBox1.Location = New System.Drawing.Point(10, 51)
		GroupBox1.Name = "GroupBox1"
		GroupBox1.Padding = New System.Windows.Forms.Padding(0)
		GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
		GroupBox1.Size = New System.Drawing.Size(592, 500)
		GroupBox1.TabIndex = 2
		GroupBox1.TabStop = False
		numsort.AutoSize = True
		numsort.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		numsort.Location = New System.Drawing.Point(10, 94)
		numsort.Name = "numsort"
		numsort.Size = New System.Drawing.Size(87, 17)
		numsort.TabIndex = 37
		numsort.Text = "Numeric Sort"
		numsort.UseVisualStyleBackColor = True
		Button12.BackColor = System.Drawing.SystemColors.Control
		Button12.Cursor = System.Windows.Forms.Cursors.Default
		Button12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Button12.ForeColor = System.Drawing.SystemColors.ControlText
		Button12.Image = Global.Forms_Definition.My.Resources.Resources.Down
		Button12.Location = New System.Drawing.Point(542, 88)
		Button12.Name = "Button12"
		Button12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button12.Size = New System.Drawing.Size(27, 27)
		Button12.TabIndex = 35
		Button12.UseVisualStyleBackColor = False
		Button13.BackColor = System.Drawing.SystemColors.Control
		Button13.Cursor = System.Windows.Forms.Cursors.Default
		Button13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Button13.ForeColor = System.Drawing.SystemColors.ControlText
		Button13.Image = Global.Forms_Definition.My.Resources.Resources.Up
		Button13.Location = New System.Drawing.Point(509, 88)
		Button13.Name = "Button13"
		Button13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button13.Size = New System.Drawing.Size(27, 27)
		Button13.TabIndex = 36
		Button13.UseVisualStyleBackColor = False
		Preview_Table.AutoSize = True
		Preview_Table.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Preview_Table.Location = New System.Drawing.Point(353, 470)
		Preview_Table.Name = "Preview_Table"
		Preview_Table.Size = New System.Drawing.Size(93, 17)
		Preview_Table.TabIndex = 34
		Preview_Table.Text = "Preview Table"
		Preview_Table.UseVisualStyleBackColor = True
		Button11.BackColor = System.Drawing.SystemColors.Control
		Button11.Cursor = System.Windows.Forms.Cursors.Default
		Button11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Button11.ForeColor = System.Drawing.SystemColors.ControlText
		Button11.Image = Global.Forms_Definition.My.Resources.Resources.Report
		Button11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Button11.Location = New System.Drawing.Point(198, 464)
		Button11.Name = "Button11"
		Button11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button11.Size = New System.Drawing.Size(142, 27)
		Button11.TabIndex = 33
		Button11.Text = "   Flow Rate Settings"
		Button11.UseVisualStyleBackColor = False
		TableOutput.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13})
		TableOutput.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		TableOutput.FullRowSelect = True
		TableOutput.HideSelection = False
		TableOutput.Location = New System.Drawing.Point(10, 121)
		TableOutput.Name = "TableOutput"
		TableOutput.Size = New System.Drawing.Size(566, 337)
		TableOutput.TabIndex = 32
		TableOutput.UseCompatibleStateImageBehavior = False
		TableOutput.View = System.Windows.Forms.View.Details
		ColumnHeader13.Text = "Bay"
		ColumnHeader13.Width = 200
		Button1.BackColor = System.Drawing.SystemColors.Control
		Button1.Cursor = System.Windows.Forms.Cursors.Default
		Button1.ForeColor = System.Drawing.SystemColors.ControlText
		Button1.Image = Global.Forms_Definition.My.Resources.Resources.Apply
		Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Button1.Location = New System.Drawing.Point(457, 464)
		Button1.Name = "Button1"
		Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button1.Size = New System.Drawing.Size(119, 27)
		Button1.TabIndex = 0
		Button1.Text = "   Insert Table"
		Button1.UseVisualStyleBackColor = False
		Button2.BackColor = System.Drawing.SystemColors.Control
		Button2.Cursor = System.Windows.Forms.Cursors.Default
		Button2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Button2.ForeColor = System.Drawing.SystemColors.ControlText
		Button2.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Button2.Location = New System.Drawing.Point(94, 464)
		Button2.Name = "Button2"
		Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button2.Size = New System.Drawing.Size(98, 27)
		Button2.TabIndex = 1
		Button2.Text = "   Remove"
		Button2.UseVisualStyleBackColor = False
		Button3.BackColor = System.Drawing.SystemColors.Control
		Button3.Cursor = System.Windows.Forms.Cursors.Default
		Button3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Button3.ForeColor = System.Drawing.SystemColors.ControlText
		Button3.Image = Global.Forms_Definition.My.Resources.Resources.Add
		Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Button3.Location = New System.Drawing.Point(10, 464)
		Button3.Name = "Button3"
		Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button3.Size = New System.Drawing.Size(78, 27)
		Button3.TabIndex = 2
		Button3.Text = "   Add"
		Button3.UseVisualStyleBackColor = False
		TBBayList.BackColor = System.Drawing.SystemColors.Window
		TBBayList.Cursor = System.Windows.Forms.Cursors.Default
		TBBayList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		TBBayList.ForeColor = System.Drawing.SystemColors.WindowText
		TBBayList.Location = New System.Drawing.Point(58, 48)
		TBBayList.Name = "TBBayList"
		TBBayList.RightToLeft = System.Windows.Forms.RightToLeft.No
		TBBayList.Size = New System.Drawing.Size(425, 21)
		TBBayList.TabIndex = 4
		Label4.BackColor = System.Drawing.Color.White
		Label4.Cursor = System.Windows.Forms.Cursors.Default
		Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Label4.Location = New System.Drawing.Point(18, 48)
		Label4.Name = "Label4"
		Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label4.Size = New System.Drawing.Size(32, 16)
		Label4.TabIndex = 5
		Label4.Text = "Bay:"
		Button4.BackColor = System.Drawing.SystemColors.Control
		Button4.Cursor = System.Windows.Forms.Cursors.Default
		Button4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Button4.ForeColor = System.Drawing.SystemColors.ControlText
		Button4.Image = Global.Forms_Definition.My.Resources.Resources.Add
		Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Button4.Location = New System.Drawing.Point(489, 50)
		Button4.Name = "Button4"
		Button4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button4.Size = New System.Drawing.Size(87, 27)
		Button4.TabIndex = 6
		Button4.Text = "   Add All"
		Button4.UseVisualStyleBackColor = False
		Button7.BackColor = System.Drawing.SystemColors.Control
		Button7.Cursor = System.Windows.Forms.Cursors.Default
		Button7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Button7.ForeColor = System.Drawing.SystemColors.ControlText
		Button7.Image = Global.Forms_Definition.My.Resources.Resources.Add
		Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Button7.Location = New System.Drawing.Point(489, 17)
		Button7.Name = "Button7"
		Button7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button7.Size = New System.Drawing.Size(89, 27)
		Button7.TabIndex = 10
		Button7.Text = "   Add Site"
		Button7.UseVisualStyleBackColor = False
		TBSiteList.BackColor = System.Drawing.SystemColors.Window
		TBSiteList.Cursor = System.Windows.Forms.Cursors.Default
		TBSiteList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		TBSiteList.ForeColor = System.Drawing.SystemColors.WindowText
		TBSiteList.Location = New System.Drawing.Point(58, 24)
		TBSiteList.Name = "TBSiteList"
		TBSiteList.RightToLeft = System.Windows.Forms.RightToLeft.No
		TBSiteList.Size = New System.Drawing.Size(425, 21)
		TBSiteList.TabIndex = 11
		Label5.BackColor = System.Drawing.Color.White
		Label5.Cursor = System.Windows.Forms.Cursors.Default
		Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Label5.Location = New System.Drawing.Point(18, 24)
		Label5.Name = "Label5"
		Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label5.Size = New System.Drawing.Size(32, 16)
		Label5.TabIndex = 12
		Label5.Text = "Site:"
		TabPage8.Controls.Add(Frame5)
		TabPage8.Controls.Add(Frame6)
		TabPage8.Controls.Add(ACAD_Styles)
		TabPage8.Controls.Add(Label18)
		TabPage8.Controls.Add(Table_Title)
		TabPage8.Controls.Add(Label22)
		TabPage8.Location = New System.Drawing.Point(4, 22)
		TabPage8.Name = "TabPage8"
		TabPage8.Padding = New System.Windows.Forms.Padding(3)
		TabPage8.Size = New System.Drawing.Size(637, 575)
		TabPage8.TabIndex = 1
		TabPage8.Text = "Styles"
		TabPage8.UseVisualStyleBackColor = True
		Frame5.BackColor = System.Drawing.Color.White
		Frame5.Controls.Add(aPrefix)
		Frame5.Controls.Add(Label50)
		Frame5.Controls.Add(Cols_List)
		Frame5.Controls.Add(CommandButton23)
		Frame5.Controls.Add(Label19)
		Frame5.Controls.Add(COL_List)
		Frame5.Controls.Add(CommandButton24)
		Frame5.Controls.Add(CommandButton30)
		Frame5.Controls.Add(CommandButton31)
		Frame5.Controls.Add(Label20)
		Frame5.Controls.Add(aHeading)
		Frame5.Controls.Add(COL_Width)
		Frame5.Controls.Add(Label21)
		Frame5.Controls.Add(aSuffix)
		Frame5.Controls.Add(Label26)
		Frame5.Controls.Add(aDP)
		Frame5.Controls.Add(Label27)
		Frame5.Controls.Add(Frame12)
		Frame5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame5.ForeColor = System.Drawing.SystemColors.ControlText
		Frame5.Location = New System.Drawing.Point(6, 158)
		Frame5.Name = "Frame5"
		Frame5.Padding = New System.Windows.Forms.Padding(0)
		Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame5.Size = New System.Drawing.Size(616, 408)
		Frame5.TabIndex = 7
		Frame5.TabStop = False
		Frame5.Text = "Columns"
		aPrefix.AcceptsReturn = True
		aPrefix.BackColor = System.Drawing.SystemColors.Window
		aPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
		aPrefix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		aPrefix.ForeColor = System.Drawing.SystemColors.WindowText
		aPrefix.Location = New System.Drawing.Point(214, 99)
		aPrefix.MaxLength = 0
		aPrefix.Name = "aPrefix"
		aPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
		aPrefix.Size = New System.Drawing.Size(48, 21)
		aPrefix.TabIndex = 34
		Label50.BackColor = System.Drawing.Color.White
		Label50.Cursor = System.Windows.Forms.Cursors.Default
		Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label50.ForeColor = System.Drawing.SystemColors.ControlText
		Label50.Location = New System.Drawing.Point(142, 99)
		Label50.Name = "Label50"
		Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label50.Size = New System.Drawing.Size(64, 16)
		Label50.TabIndex = 35
		Label50.Text = "Prefix:"
		Cols_List.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader29})
		Cols_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Cols_List.FullRowSelect = True
		Cols_List.Location = New System.Drawing.Point(10, 147)
		Cols_List.Name = "Cols_List"
		Cols_List.Size = New System.Drawing.Size(592, 223)
		Cols_List.TabIndex = 33
		Cols_List.UseCompatibleStateImageBehavior = False
		Cols_List.View = System.Windows.Forms.View.Details
		ColumnHeader14.Text = "Type"
		ColumnHeader14.Width = 120
		ColumnHeader15.Text = "Heading"
		ColumnHeader15.Width = 120
		ColumnHeader16.Text = "Width"
		ColumnHeader17.Text = "Su."
		ColumnHeader17.Width = 40
		ColumnHeader18.Text = "DP"
		ColumnHeader18.Width = 40
		ColumnHeader19.Text = "Extra Row"
		ColumnHeader19.Width = 120
		ColumnHeader29.Text = "Pr."
		CommandButton23.BackColor = System.Drawing.SystemColors.Control
		CommandButton23.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton23.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton23.Image = Global.Forms_Definition.My.Resources.Resources.Add
		CommandButton23.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton23.Location = New System.Drawing.Point(10, 376)
		CommandButton23.Name = "CommandButton23"
		CommandButton23.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton23.Size = New System.Drawing.Size(79, 27)
		CommandButton23.TabIndex = 0
		CommandButton23.Text = "  Add"
		CommandButton23.UseVisualStyleBackColor = False
		Label19.BackColor = System.Drawing.Color.White
		Label19.Cursor = System.Windows.Forms.Cursors.Default
		Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Label19.Location = New System.Drawing.Point(10, 24)
		Label19.Name = "Label19"
		Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label19.Size = New System.Drawing.Size(64, 16)
		Label19.TabIndex = 1
		Label19.Text = "Type:"
		COL_List.BackColor = System.Drawing.SystemColors.Window
		COL_List.Cursor = System.Windows.Forms.Cursors.Default
		COL_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		COL_List.ForeColor = System.Drawing.SystemColors.WindowText
		COL_List.Location = New System.Drawing.Point(82, 24)
		COL_List.Name = "COL_List"
		COL_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		COL_List.Size = New System.Drawing.Size(520, 21)
		COL_List.TabIndex = 2
		CommandButton24.BackColor = System.Drawing.SystemColors.Control
		CommandButton24.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton24.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton24.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		CommandButton24.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton24.Location = New System.Drawing.Point(95, 376)
		CommandButton24.Name = "CommandButton24"
		CommandButton24.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton24.Size = New System.Drawing.Size(86, 27)
		CommandButton24.TabIndex = 4
		CommandButton24.Text = "   Remove"
		CommandButton24.UseVisualStyleBackColor = False
		CommandButton30.BackColor = System.Drawing.SystemColors.Control
		CommandButton30.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton30.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton30.Image = Global.Forms_Definition.My.Resources.Resources.Down
		CommandButton30.Location = New System.Drawing.Point(570, 376)
		CommandButton30.Name = "CommandButton30"
		CommandButton30.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton30.Size = New System.Drawing.Size(27, 27)
		CommandButton30.TabIndex = 5
		CommandButton30.UseVisualStyleBackColor = False
		CommandButton31.BackColor = System.Drawing.SystemColors.Control
		CommandButton31.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton31.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton31.Image = Global.Forms_Definition.My.Resources.Resources.Up
		CommandButton31.Location = New System.Drawing.Point(538, 376)
		CommandButton31.Name = "CommandButton31"
		CommandButton31.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton31.Size = New System.Drawing.Size(27, 27)
		CommandButton31.TabIndex = 6
		CommandButton31.UseVisualStyleBackColor = False
		Label20.BackColor = System.Drawing.Color.White
		Label20.Cursor = System.Windows.Forms.Cursors.Default
		Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label20.ForeColor = System.Drawing.SystemColors.ControlText
		Label20.Location = New System.Drawing.Point(10, 48)
		Label20.Name = "Label20"
		Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label20.Size = New System.Drawing.Size(64, 16)
		Label20.TabIndex = 7
		Label20.Text = "Heading:"
		aHeading.AcceptsReturn = True
		aHeading.BackColor = System.Drawing.SystemColors.Window
		aHeading.Cursor = System.Windows.Forms.Cursors.IBeam
		aHeading.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		aHeading.ForeColor = System.Drawing.SystemColors.WindowText
		aHeading.Location = New System.Drawing.Point(82, 48)
		aHeading.MaxLength = 0
		aHeading.Name = "aHeading"
		aHeading.RightToLeft = System.Windows.Forms.RightToLeft.No
		aHeading.Size = New System.Drawing.Size(520, 21)
		aHeading.TabIndex = 8
		aHeading.Text = "Number"
		COL_Width.AcceptsReturn = True
		COL_Width.BackColor = System.Drawing.SystemColors.Window
		COL_Width.Cursor = System.Windows.Forms.Cursors.IBeam
		COL_Width.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		COL_Width.ForeColor = System.Drawing.SystemColors.WindowText
		COL_Width.Location = New System.Drawing.Point(82, 72)
		COL_Width.MaxLength = 0
		COL_Width.Name = "COL_Width"
		COL_Width.RightToLeft = System.Windows.Forms.RightToLeft.No
		COL_Width.Size = New System.Drawing.Size(48, 21)
		COL_Width.TabIndex = 9
		COL_Width.Text = "30"
		Label21.BackColor = System.Drawing.Color.White
		Label21.Cursor = System.Windows.Forms.Cursors.Default
		Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label21.ForeColor = System.Drawing.SystemColors.ControlText
		Label21.Location = New System.Drawing.Point(10, 72)
		Label21.Name = "Label21"
		Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label21.Size = New System.Drawing.Size(64, 16)
		Label21.TabIndex = 10
		Label21.Text = "Width:"
		aSuffix.AcceptsReturn = True
		aSuffix.BackColor = System.Drawing.SystemColors.Window
		aSuffix.Cursor = System.Windows.Forms.Cursors.IBeam
		aSuffix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		aSuffix.ForeColor = System.Drawing.SystemColors.WindowText
		aSuffix.Location = New System.Drawing.Point(82, 96)
		aSuffix.MaxLength = 0
		aSuffix.Name = "aSuffix"
		aSuffix.RightToLeft = System.Windows.Forms.RightToLeft.No
		aSuffix.Size = New System.Drawing.Size(48, 21)
		aSuffix.TabIndex = 11
		Label26.BackColor = System.Drawing.Color.White
		Label26.Cursor = System.Windows.Forms.Cursors.Default
		Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label26.ForeColor = System.Drawing.SystemColors.ControlText
		Label26.Location = New System.Drawing.Point(10, 96)
		Label26.Name = "Label26"
		Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label26.Size = New System.Drawing.Size(64, 16)
		Label26.TabIndex = 12
		Label26.Text = "Suffix:"
		aDP.AcceptsReturn = True
		aDP.BackColor = System.Drawing.SystemColors.Window
		aDP.Cursor = System.Windows.Forms.Cursors.IBeam
		aDP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		aDP.ForeColor = System.Drawing.SystemColors.WindowText
		aDP.Location = New System.Drawing.Point(82, 120)
		aDP.MaxLength = 0
		aDP.Name = "aDP"
		aDP.RightToLeft = System.Windows.Forms.RightToLeft.No
		aDP.Size = New System.Drawing.Size(48, 21)
		aDP.TabIndex = 13
		aDP.Text = "2"
		Label27.BackColor = System.Drawing.Color.White
		Label27.Cursor = System.Windows.Forms.Cursors.Default
		Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label27.ForeColor = System.Drawing.SystemColors.ControlText
		Label27.Location = New System.Drawing.Point(10, 120)
		Label27.Name = "Label27"
		Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label27.Size = New System.Drawing.Size(64, 16)
		Label27.TabIndex = 14
		Label27.Text = "Value DP:"
		Frame12.BackColor = System.Drawing.Color.White
		Frame12.Controls.Add(Extra_None)
		Frame12.Controls.Add(Extra_Total)
		Frame12.Controls.Add(Extra_Average)
		Frame12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame12.ForeColor = System.Drawing.SystemColors.ControlText
		Frame12.Location = New System.Drawing.Point(410, 80)
		Frame12.Name = "Frame12"
		Frame12.Padding = New System.Windows.Forms.Padding(0)
		Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame12.Size = New System.Drawing.Size(192, 56)
		Frame12.TabIndex = 15
		Frame12.TabStop = False
		Frame12.Text = "Extra Total/Average Row"
		Extra_None.AutoSize = True
		Extra_None.Checked = True
		Extra_None.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Extra_None.Location = New System.Drawing.Point(12, 23)
		Extra_None.Name = "Extra_None"
		Extra_None.Size = New System.Drawing.Size(50, 17)
		Extra_None.TabIndex = 34
		Extra_None.TabStop = True
		Extra_None.Text = "None"
		Extra_None.UseVisualStyleBackColor = True
		Extra_Total.AutoSize = True
		Extra_Total.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Extra_Total.Location = New System.Drawing.Point(68, 23)
		Extra_Total.Name = "Extra_Total"
		Extra_Total.Size = New System.Drawing.Size(49, 17)
		Extra_Total.TabIndex = 35
		Extra_Total.TabStop = True
		Extra_Total.Text = "Total"
		Extra_Total.UseVisualStyleBackColor = True
		Extra_Average.AutoSize = True
		Extra_Average.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Extra_Average.Location = New System.Drawing.Point(123, 23)
		Extra_Average.Name = "Extra_Average"
		Extra_Average.Size = New System.Drawing.Size(66, 17)
		Extra_Average.TabIndex = 36
		Extra_Average.TabStop = True
		Extra_Average.Text = "Average"
		Extra_Average.UseVisualStyleBackColor = True
		Frame6.BackColor = System.Drawing.Color.White
		Frame6.Controls.Add(Table_List)
		Frame6.Controls.Add(CommandButton27)
		Frame6.Controls.Add(CommandButton28)
		Frame6.Controls.Add(CommandButton29)
		Frame6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame6.ForeColor = System.Drawing.SystemColors.ControlText
		Frame6.Location = New System.Drawing.Point(6, 6)
		Frame6.Name = "Frame6"
		Frame6.Padding = New System.Windows.Forms.Padding(0)
		Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame6.Size = New System.Drawing.Size(616, 88)
		Frame6.TabIndex = 8
		Frame6.TabStop = False
		Frame6.Text = "Table Styles"
		Table_List.BackColor = System.Drawing.SystemColors.Window
		Table_List.Cursor = System.Windows.Forms.Cursors.Default
		Table_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Table_List.ForeColor = System.Drawing.SystemColors.WindowText
		Table_List.Location = New System.Drawing.Point(10, 24)
		Table_List.Name = "Table_List"
		Table_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Table_List.Size = New System.Drawing.Size(600, 21)
		Table_List.TabIndex = 0
		CommandButton27.BackColor = System.Drawing.SystemColors.Control
		CommandButton27.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton27.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton27.Image = Global.Forms_Definition.My.Resources.Resources.Save
		CommandButton27.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton27.Location = New System.Drawing.Point(10, 56)
		CommandButton27.Name = "CommandButton27"
		CommandButton27.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton27.Size = New System.Drawing.Size(119, 27)
		CommandButton27.TabIndex = 1
		CommandButton27.Text = "  Save Style"
		CommandButton27.UseVisualStyleBackColor = False
		CommandButton28.BackColor = System.Drawing.SystemColors.Control
		CommandButton28.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton28.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton28.Image = Global.Forms_Definition.My.Resources.Resources.Modify
		CommandButton28.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton28.Location = New System.Drawing.Point(493, 56)
		CommandButton28.Name = "CommandButton28"
		CommandButton28.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton28.Size = New System.Drawing.Size(114, 27)
		CommandButton28.TabIndex = 2
		CommandButton28.Text = "   Rename Style"
		CommandButton28.UseVisualStyleBackColor = False
		CommandButton29.BackColor = System.Drawing.SystemColors.Control
		CommandButton29.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton29.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton29.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		CommandButton29.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton29.Location = New System.Drawing.Point(372, 56)
		CommandButton29.Name = "CommandButton29"
		CommandButton29.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton29.Size = New System.Drawing.Size(115, 27)
		CommandButton29.TabIndex = 3
		CommandButton29.Text = "   Delete Style"
		CommandButton29.UseVisualStyleBackColor = False
		ACAD_Styles.BackColor = System.Drawing.SystemColors.Window
		ACAD_Styles.Cursor = System.Windows.Forms.Cursors.Default
		ACAD_Styles.ForeColor = System.Drawing.SystemColors.WindowText
		ACAD_Styles.Location = New System.Drawing.Point(88, 102)
		ACAD_Styles.Name = "ACAD_Styles"
		ACAD_Styles.RightToLeft = System.Windows.Forms.RightToLeft.No
		ACAD_Styles.Size = New System.Drawing.Size(524, 21)
		ACAD_Styles.TabIndex = 9
		Label18.BackColor = System.Drawing.Color.White
		Label18.Cursor = System.Windows.Forms.Cursors.Default
		Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Label18.Location = New System.Drawing.Point(6, 102)
		Label18.Name = "Label18"
		Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label18.Size = New System.Drawing.Size(72, 16)
		Label18.TabIndex = 10
		Label18.Text = "ACAD Style:"
		Table_Title.AcceptsReturn = True
		Table_Title.BackColor = System.Drawing.SystemColors.Window
		Table_Title.Cursor = System.Windows.Forms.Cursors.IBeam
		Table_Title.ForeColor = System.Drawing.SystemColors.WindowText
		Table_Title.Location = New System.Drawing.Point(88, 126)
		Table_Title.MaxLength = 0
		Table_Title.Name = "Table_Title"
		Table_Title.RightToLeft = System.Windows.Forms.RightToLeft.No
		Table_Title.Size = New System.Drawing.Size(120, 21)
		Table_Title.TabIndex = 11
		Label22.BackColor = System.Drawing.Color.White
		Label22.Cursor = System.Windows.Forms.Cursors.Default
		Label22.ForeColor = System.Drawing.SystemColors.ControlText
		Label22.Location = New System.Drawing.Point(6, 126)
		Label22.Name = "Label22"
		Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label22.Size = New System.Drawing.Size(72, 21)
		Label22.TabIndex = 12
		Label22.Text = "Table Title:"
		TabPage3.Controls.Add(TabControl4)
		TabPage3.Location = New System.Drawing.Point(4, 22)
		TabPage3.Name = "TabPage3"
		TabPage3.Size = New System.Drawing.Size(665, 616)
		TabPage3.TabIndex = 2
		TabPage3.Text = "Bay Arrows"
		TabPage3.UseVisualStyleBackColor = True
		TabControl4.Controls.Add(TabPage9)
		TabControl4.Controls.Add(TabPage10)
		TabControl4.Location = New System.Drawing.Point(8, 8)
		TabControl4.Name = "TabControl4"
		TabControl4.SelectedIndex = 0
		TabControl4.Size = New System.Drawing.Size(649, 604)
		TabControl4.TabIndex = 2
		TabPage9.Controls.Add(Frame10)
		TabPage9.Location = New System.Drawing.Point(4, 22)
		TabPage9.Name = "TabPage9"
		TabPage9.Padding = New System.Windows.Forms.Padding(3)
		TabPage9.Size = New System.Drawing.Size(641, 578)
		TabPage9.TabIndex = 0
		TabPage9.Text = "Output"
		TabPage9.UseVisualStyleBackColor = True
		Frame10.BackColor = System.Drawing.Color.White
		Frame10.Controls.Add(BA_List)
		Frame10.Controls.Add(BA_Bay_List)
		Frame10.Controls.Add(CommandButton47)
		Frame10.Controls.Add(Label32)
		Frame10.Controls.Add(Label33)
		Frame10.Controls.Add(Bay_Arrow_List)
		Frame10.Controls.Add(CommandButton48)
		Frame10.Controls.Add(CommandButton49)
		Frame10.Controls.Add(CommandButton51)
		Frame10.Controls.Add(Label42)
		Frame10.Controls.Add(BA_Site_List)
		Frame10.Controls.Add(CommandButton62)
		Frame10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame10.ForeColor = System.Drawing.SystemColors.ControlText
		Frame10.Location = New System.Drawing.Point(6, 6)
		Frame10.Name = "Frame10"
		Frame10.Padding = New System.Windows.Forms.Padding(0)
		Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame10.Size = New System.Drawing.Size(616, 560)
		Frame10.TabIndex = 1
		Frame10.TabStop = False
		Frame10.Text = "Bay Arrow Output"
		BA_List.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader20, Me.ColumnHeader21})
		BA_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		BA_List.FullRowSelect = True
		BA_List.Location = New System.Drawing.Point(10, 115)
		BA_List.Name = "BA_List"
		BA_List.Size = New System.Drawing.Size(590, 407)
		BA_List.TabIndex = 32
		BA_List.UseCompatibleStateImageBehavior = False
		BA_List.View = System.Windows.Forms.View.Details
		ColumnHeader20.Text = "Bay"
		ColumnHeader20.Width = 200
		ColumnHeader21.Text = "Bay Arrow Style"
		ColumnHeader21.Width = 300
		BA_Bay_List.BackColor = System.Drawing.SystemColors.Window
		BA_Bay_List.Cursor = System.Windows.Forms.Cursors.Default
		BA_Bay_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		BA_Bay_List.ForeColor = System.Drawing.SystemColors.WindowText
		BA_Bay_List.Location = New System.Drawing.Point(82, 64)
		BA_Bay_List.Name = "BA_Bay_List"
		BA_Bay_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		BA_Bay_List.Size = New System.Drawing.Size(419, 21)
		BA_Bay_List.TabIndex = 0
		CommandButton47.BackColor = System.Drawing.SystemColors.Control
		CommandButton47.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton47.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton47.Image = Global.Forms_Definition.My.Resources.Resources.Add
		CommandButton47.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton47.Location = New System.Drawing.Point(10, 528)
		CommandButton47.Name = "CommandButton47"
		CommandButton47.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton47.Size = New System.Drawing.Size(72, 27)
		CommandButton47.TabIndex = 1
		CommandButton47.Text = "  Add"
		CommandButton47.UseVisualStyleBackColor = False
		Label32.BackColor = System.Drawing.Color.White
		Label32.Cursor = System.Windows.Forms.Cursors.Default
		Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label32.ForeColor = System.Drawing.SystemColors.ControlText
		Label32.Location = New System.Drawing.Point(10, 64)
		Label32.Name = "Label32"
		Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label32.Size = New System.Drawing.Size(72, 16)
		Label32.TabIndex = 2
		Label32.Text = "Bay:"
		Label33.BackColor = System.Drawing.Color.White
		Label33.Cursor = System.Windows.Forms.Cursors.Default
		Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label33.ForeColor = System.Drawing.SystemColors.ControlText
		Label33.Location = New System.Drawing.Point(10, 88)
		Label33.Name = "Label33"
		Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label33.Size = New System.Drawing.Size(64, 16)
		Label33.TabIndex = 3
		Label33.Text = "Arrow Style:"
		Bay_Arrow_List.BackColor = System.Drawing.SystemColors.Window
		Bay_Arrow_List.Cursor = System.Windows.Forms.Cursors.Default
		Bay_Arrow_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Bay_Arrow_List.ForeColor = System.Drawing.SystemColors.WindowText
		Bay_Arrow_List.Location = New System.Drawing.Point(82, 88)
		Bay_Arrow_List.Name = "Bay_Arrow_List"
		Bay_Arrow_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Bay_Arrow_List.Size = New System.Drawing.Size(520, 21)
		Bay_Arrow_List.TabIndex = 4
		CommandButton48.BackColor = System.Drawing.SystemColors.Control
		CommandButton48.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton48.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton48.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		CommandButton48.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton48.Location = New System.Drawing.Point(88, 528)
		CommandButton48.Name = "CommandButton48"
		CommandButton48.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton48.Size = New System.Drawing.Size(82, 27)
		CommandButton48.TabIndex = 6
		CommandButton48.Text = "  Remove"
		CommandButton48.UseVisualStyleBackColor = False
		CommandButton49.BackColor = System.Drawing.SystemColors.Control
		CommandButton49.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton49.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton49.Image = Global.Forms_Definition.My.Resources.Resources.Apply
		CommandButton49.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton49.Location = New System.Drawing.Point(457, 528)
		CommandButton49.Name = "CommandButton49"
		CommandButton49.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton49.Size = New System.Drawing.Size(143, 27)
		CommandButton49.TabIndex = 7
		CommandButton49.Text = "  Apply Bay Arrows"
		CommandButton49.UseVisualStyleBackColor = False
		CommandButton51.BackColor = System.Drawing.SystemColors.Control
		CommandButton51.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton51.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton51.Image = Global.Forms_Definition.My.Resources.Resources.Add
		CommandButton51.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton51.Location = New System.Drawing.Point(507, 58)
		CommandButton51.Name = "CommandButton51"
		CommandButton51.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton51.Size = New System.Drawing.Size(93, 27)
		CommandButton51.TabIndex = 8
		CommandButton51.Text = "   Add All"
		CommandButton51.UseVisualStyleBackColor = False
		Label42.BackColor = System.Drawing.Color.White
		Label42.Cursor = System.Windows.Forms.Cursors.Default
		Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label42.ForeColor = System.Drawing.SystemColors.ControlText
		Label42.Location = New System.Drawing.Point(10, 32)
		Label42.Name = "Label42"
		Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label42.Size = New System.Drawing.Size(72, 16)
		Label42.TabIndex = 9
		Label42.Text = "Site:"
		BA_Site_List.BackColor = System.Drawing.SystemColors.Window
		BA_Site_List.Cursor = System.Windows.Forms.Cursors.Default
		BA_Site_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		BA_Site_List.ForeColor = System.Drawing.SystemColors.WindowText
		BA_Site_List.Location = New System.Drawing.Point(82, 32)
		BA_Site_List.Name = "BA_Site_List"
		BA_Site_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		BA_Site_List.Size = New System.Drawing.Size(419, 21)
		BA_Site_List.TabIndex = 10
		CommandButton62.BackColor = System.Drawing.SystemColors.Control
		CommandButton62.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton62.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton62.Image = Global.Forms_Definition.My.Resources.Resources.Add
		CommandButton62.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton62.Location = New System.Drawing.Point(507, 25)
		CommandButton62.Name = "CommandButton62"
		CommandButton62.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton62.Size = New System.Drawing.Size(93, 27)
		CommandButton62.TabIndex = 11
		CommandButton62.Text = "   Add Site"
		CommandButton62.UseVisualStyleBackColor = False
		TabPage10.Controls.Add(Label48)
		TabPage10.Controls.Add(Label47)
		TabPage10.Controls.Add(Label25)
		TabPage10.Controls.Add(Label3)
		TabPage10.Controls.Add(Block_List3)
		TabPage10.Controls.Add(Block_List2)
		TabPage10.Controls.Add(Block_List4)
		TabPage10.Controls.Add(Block_List)
		TabPage10.Controls.Add(Attribute_List)
		TabPage10.Controls.Add(Frame9)
		TabPage10.Controls.Add(Label28)
		TabPage10.Controls.Add(aAttributes)
		TabPage10.Controls.Add(Label29)
		TabPage10.Controls.Add(aaDP)
		TabPage10.Controls.Add(Label30)
		TabPage10.Controls.Add(aaSuffix)
		TabPage10.Controls.Add(aVariables)
		TabPage10.Controls.Add(aaPrefix)
		TabPage10.Controls.Add(Label31)
		TabPage10.Controls.Add(CommandButton45)
		TabPage10.Controls.Add(CommandButton46)
		TabPage10.Location = New System.Drawing.Point(4, 22)
		TabPage10.Name = "TabPage10"
		TabPage10.Padding = New System.Windows.Forms.Padding(3)
		TabPage10.Size = New System.Drawing.Size(641, 578)
		TabPage10.TabIndex = 1
		TabPage10.Text = "Styles"
		TabPage10.UseVisualStyleBackColor = True
		Label48.BackColor = System.Drawing.Color.White
		Label48.Cursor = System.Windows.Forms.Cursors.Default
		Label48.ForeColor = System.Drawing.SystemColors.ControlText
		Label48.Location = New System.Drawing.Point(286, 134)
		Label48.Name = "Label48"
		Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label48.Size = New System.Drawing.Size(62, 21)
		Label48.TabIndex = 42
		Label48.Text = "(Range 2)"
		Label47.BackColor = System.Drawing.Color.White
		Label47.Cursor = System.Windows.Forms.Cursors.Default
		Label47.ForeColor = System.Drawing.SystemColors.ControlText
		Label47.Location = New System.Drawing.Point(128, 181)
		Label47.Name = "Label47"
		Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label47.Size = New System.Drawing.Size(62, 21)
		Label47.TabIndex = 41
		Label47.Text = "(Range 3)"
		Label25.BackColor = System.Drawing.Color.White
		Label25.Cursor = System.Windows.Forms.Cursors.Default
		Label25.ForeColor = System.Drawing.SystemColors.ControlText
		Label25.Location = New System.Drawing.Point(286, 221)
		Label25.Name = "Label25"
		Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label25.Size = New System.Drawing.Size(56, 21)
		Label25.TabIndex = 40
		Label25.Text = "(Range 4)"
		Label3.BackColor = System.Drawing.Color.White
		Label3.Cursor = System.Windows.Forms.Cursors.Default
		Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Label3.Location = New System.Drawing.Point(439, 181)
		Label3.Name = "Label3"
		Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label3.Size = New System.Drawing.Size(59, 21)
		Label3.TabIndex = 39
		Label3.Text = "(Range 1)"
		Block_List3.BackColor = System.Drawing.SystemColors.Window
		Block_List3.Cursor = System.Windows.Forms.Cursors.Default
		Block_List3.ForeColor = System.Drawing.SystemColors.WindowText
		Block_List3.Location = New System.Drawing.Point(95, 157)
		Block_List3.Name = "Block_List3"
		Block_List3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Block_List3.Size = New System.Drawing.Size(149, 21)
		Block_List3.TabIndex = 38
		Block_List2.BackColor = System.Drawing.SystemColors.Window
		Block_List2.Cursor = System.Windows.Forms.Cursors.Default
		Block_List2.ForeColor = System.Drawing.SystemColors.WindowText
		Block_List2.Location = New System.Drawing.Point(249, 107)
		Block_List2.Name = "Block_List2"
		Block_List2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Block_List2.Size = New System.Drawing.Size(149, 21)
		Block_List2.TabIndex = 37
		Block_List4.BackColor = System.Drawing.SystemColors.Window
		Block_List4.Cursor = System.Windows.Forms.Cursors.Default
		Block_List4.ForeColor = System.Drawing.SystemColors.WindowText
		Block_List4.Location = New System.Drawing.Point(249, 197)
		Block_List4.Name = "Block_List4"
		Block_List4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Block_List4.Size = New System.Drawing.Size(149, 21)
		Block_List4.TabIndex = 36
		Block_List.BackColor = System.Drawing.SystemColors.Window
		Block_List.Cursor = System.Windows.Forms.Cursors.Default
		Block_List.ForeColor = System.Drawing.SystemColors.WindowText
		Block_List.Location = New System.Drawing.Point(407, 157)
		Block_List.Name = "Block_List"
		Block_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Block_List.Size = New System.Drawing.Size(149, 21)
		Block_List.TabIndex = 17
		Attribute_List.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26})
		Attribute_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Attribute_List.FullRowSelect = True
		Attribute_List.Location = New System.Drawing.Point(16, 334)
		Attribute_List.Name = "Attribute_List"
		Attribute_List.Size = New System.Drawing.Size(592, 202)
		Attribute_List.TabIndex = 34
		Attribute_List.UseCompatibleStateImageBehavior = False
		Attribute_List.View = System.Windows.Forms.View.Details
		ColumnHeader22.Text = "Attribute"
		ColumnHeader22.Width = 120
		ColumnHeader23.Text = "Prefix"
		ColumnHeader23.Width = 120
		ColumnHeader24.Text = "Value"
		ColumnHeader24.Width = 120
		ColumnHeader25.Text = "Suffix"
		ColumnHeader25.Width = 100
		ColumnHeader26.Text = "DP"
		ColumnHeader26.Width = 100
		Frame9.BackColor = System.Drawing.Color.White
		Frame9.Controls.Add(Bay_Arrows_List)
		Frame9.Controls.Add(CommandButton42)
		Frame9.Controls.Add(CommandButton43)
		Frame9.Controls.Add(CommandButton44)
		Frame9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame9.ForeColor = System.Drawing.SystemColors.ControlText
		Frame9.Location = New System.Drawing.Point(6, 6)
		Frame9.Name = "Frame9"
		Frame9.Padding = New System.Windows.Forms.Padding(0)
		Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame9.Size = New System.Drawing.Size(616, 88)
		Frame9.TabIndex = 16
		Frame9.TabStop = False
		Frame9.Text = "Bay Arrow Styles"
		Bay_Arrows_List.BackColor = System.Drawing.SystemColors.Window
		Bay_Arrows_List.Cursor = System.Windows.Forms.Cursors.Default
		Bay_Arrows_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Bay_Arrows_List.ForeColor = System.Drawing.SystemColors.WindowText
		Bay_Arrows_List.Location = New System.Drawing.Point(10, 24)
		Bay_Arrows_List.Name = "Bay_Arrows_List"
		Bay_Arrows_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Bay_Arrows_List.Size = New System.Drawing.Size(600, 21)
		Bay_Arrows_List.TabIndex = 0
		CommandButton42.BackColor = System.Drawing.SystemColors.Control
		CommandButton42.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton42.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton42.Image = Global.Forms_Definition.My.Resources.Resources.Save
		CommandButton42.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton42.Location = New System.Drawing.Point(10, 56)
		CommandButton42.Name = "CommandButton42"
		CommandButton42.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton42.Size = New System.Drawing.Size(111, 27)
		CommandButton42.TabIndex = 1
		CommandButton42.Text = "   Save Style"
		CommandButton42.UseVisualStyleBackColor = False
		CommandButton43.BackColor = System.Drawing.SystemColors.Control
		CommandButton43.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton43.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton43.Image = Global.Forms_Definition.My.Resources.Resources.Modify
		CommandButton43.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton43.Location = New System.Drawing.Point(498, 56)
		CommandButton43.Name = "CommandButton43"
		CommandButton43.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton43.Size = New System.Drawing.Size(110, 27)
		CommandButton43.TabIndex = 2
		CommandButton43.Text = "   Rename Style"
		CommandButton43.UseVisualStyleBackColor = False
		CommandButton44.BackColor = System.Drawing.SystemColors.Control
		CommandButton44.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton44.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton44.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		CommandButton44.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton44.Location = New System.Drawing.Point(382, 56)
		CommandButton44.Name = "CommandButton44"
		CommandButton44.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton44.Size = New System.Drawing.Size(110, 27)
		CommandButton44.TabIndex = 3
		CommandButton44.Text = "   Delete Style"
		CommandButton44.UseVisualStyleBackColor = False
		Label28.BackColor = System.Drawing.Color.White
		Label28.Cursor = System.Windows.Forms.Cursors.Default
		Label28.ForeColor = System.Drawing.SystemColors.ControlText
		Label28.Location = New System.Drawing.Point(20, 110)
		Label28.Name = "Label28"
		Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label28.Size = New System.Drawing.Size(92, 21)
		Label28.TabIndex = 18
		Label28.Text = "AutoCAD Block:"
		aAttributes.BackColor = System.Drawing.SystemColors.Window
		aAttributes.Cursor = System.Windows.Forms.Cursors.Default
		aAttributes.ForeColor = System.Drawing.SystemColors.WindowText
		aAttributes.Location = New System.Drawing.Point(108, 253)
		aAttributes.Name = "aAttributes"
		aAttributes.RightToLeft = System.Windows.Forms.RightToLeft.No
		aAttributes.Size = New System.Drawing.Size(168, 21)
		aAttributes.TabIndex = 19
		Label29.BackColor = System.Drawing.Color.White
		Label29.Cursor = System.Windows.Forms.Cursors.Default
		Label29.ForeColor = System.Drawing.SystemColors.ControlText
		Label29.Location = New System.Drawing.Point(20, 253)
		Label29.Name = "Label29"
		Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label29.Size = New System.Drawing.Size(56, 21)
		Label29.TabIndex = 20
		Label29.Text = "Attribute:"
		aaDP.AcceptsReturn = True
		aaDP.BackColor = System.Drawing.SystemColors.Window
		aaDP.Cursor = System.Windows.Forms.Cursors.IBeam
		aaDP.ForeColor = System.Drawing.SystemColors.WindowText
		aaDP.Location = New System.Drawing.Point(108, 301)
		aaDP.MaxLength = 0
		aaDP.Name = "aaDP"
		aaDP.RightToLeft = System.Windows.Forms.RightToLeft.No
		aaDP.Size = New System.Drawing.Size(64, 21)
		aaDP.TabIndex = 21
		aaDP.Text = "2"
		Label30.BackColor = System.Drawing.Color.White
		Label30.Cursor = System.Windows.Forms.Cursors.Default
		Label30.ForeColor = System.Drawing.SystemColors.ControlText
		Label30.Location = New System.Drawing.Point(20, 301)
		Label30.Name = "Label30"
		Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label30.Size = New System.Drawing.Size(82, 21)
		Label30.TabIndex = 22
		Label30.Text = "Decimal Places:"
		aaSuffix.AcceptsReturn = True
		aaSuffix.BackColor = System.Drawing.SystemColors.Window
		aaSuffix.Cursor = System.Windows.Forms.Cursors.IBeam
		aaSuffix.ForeColor = System.Drawing.SystemColors.WindowText
		aaSuffix.Location = New System.Drawing.Point(460, 277)
		aaSuffix.MaxLength = 0
		aaSuffix.Name = "aaSuffix"
		aaSuffix.RightToLeft = System.Windows.Forms.RightToLeft.No
		aaSuffix.Size = New System.Drawing.Size(144, 21)
		aaSuffix.TabIndex = 23
		aVariables.BackColor = System.Drawing.SystemColors.Window
		aVariables.Cursor = System.Windows.Forms.Cursors.Default
		aVariables.ForeColor = System.Drawing.SystemColors.WindowText
		aVariables.Location = New System.Drawing.Point(260, 277)
		aVariables.Name = "aVariables"
		aVariables.RightToLeft = System.Windows.Forms.RightToLeft.No
		aVariables.Size = New System.Drawing.Size(192, 21)
		aVariables.TabIndex = 24
		aaPrefix.AcceptsReturn = True
		aaPrefix.BackColor = System.Drawing.SystemColors.Window
		aaPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
		aaPrefix.ForeColor = System.Drawing.SystemColors.WindowText
		aaPrefix.Location = New System.Drawing.Point(108, 277)
		aaPrefix.MaxLength = 0
		aaPrefix.Name = "aaPrefix"
		aaPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
		aaPrefix.Size = New System.Drawing.Size(144, 21)
		aaPrefix.TabIndex = 25
		Label31.BackColor = System.Drawing.Color.White
		Label31.Cursor = System.Windows.Forms.Cursors.Default
		Label31.ForeColor = System.Drawing.SystemColors.ControlText
		Label31.Location = New System.Drawing.Point(20, 277)
		Label31.Name = "Label31"
		Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label31.Size = New System.Drawing.Size(56, 21)
		Label31.TabIndex = 26
		Label31.Text = "Value:"
		CommandButton45.BackColor = System.Drawing.SystemColors.Control
		CommandButton45.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton45.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton45.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		CommandButton45.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton45.Location = New System.Drawing.Point(96, 542)
		CommandButton45.Name = "CommandButton45"
		CommandButton45.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton45.Size = New System.Drawing.Size(94, 27)
		CommandButton45.TabIndex = 27
		CommandButton45.Text = "   Remove"
		CommandButton45.UseVisualStyleBackColor = False
		CommandButton46.BackColor = System.Drawing.SystemColors.Control
		CommandButton46.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton46.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton46.Image = Global.Forms_Definition.My.Resources.Resources.Add
		CommandButton46.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton46.Location = New System.Drawing.Point(14, 542)
		CommandButton46.Name = "CommandButton46"
		CommandButton46.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton46.Size = New System.Drawing.Size(76, 27)
		CommandButton46.TabIndex = 28
		CommandButton46.Text = "  Add"
		CommandButton46.UseVisualStyleBackColor = False
		TabPage4.Controls.Add(ProgressBar1)
		TabPage4.Controls.Add(Frame13)
		TabPage4.Controls.Add(Frame14)
		TabPage4.Controls.Add(CommandButton56)
		TabPage4.Controls.Add(CommandButton61)
		TabPage4.Location = New System.Drawing.Point(4, 22)
		TabPage4.Name = "TabPage4"
		TabPage4.Size = New System.Drawing.Size(665, 616)
		TabPage4.TabIndex = 3
		TabPage4.Text = "Batch Report"
		TabPage4.UseVisualStyleBackColor = True
		ProgressBar1.Location = New System.Drawing.Point(132, 579)
		ProgressBar1.Name = "ProgressBar1"
		ProgressBar1.Size = New System.Drawing.Size(348, 27)
		ProgressBar1.TabIndex = 8
		Frame13.BackColor = System.Drawing.Color.White
		Frame13.Controls.Add(IncludeBF)
		Frame13.Controls.Add(BR_List)
		Frame13.Controls.Add(BR_Bay_List)
		Frame13.Controls.Add(CommandButton54)
		Frame13.Controls.Add(Label38)
		Frame13.Controls.Add(CommandButton57)
		Frame13.Controls.Add(CommandButton58)
		Frame13.Controls.Add(CommandButton65)
		Frame13.Controls.Add(BR_Site_List)
		Frame13.Controls.Add(Label46)
		Frame13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame13.ForeColor = System.Drawing.SystemColors.ControlText
		Frame13.Location = New System.Drawing.Point(12, 10)
		Frame13.Name = "Frame13"
		Frame13.Padding = New System.Windows.Forms.Padding(0)
		Frame13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame13.Size = New System.Drawing.Size(616, 376)
		Frame13.TabIndex = 4
		Frame13.TabStop = False
		Frame13.Text = "Select Bays"
		IncludeBF.BackColor = System.Drawing.Color.White
		IncludeBF.Checked = True
		IncludeBF.CheckState = System.Windows.Forms.CheckState.Checked
		IncludeBF.Cursor = System.Windows.Forms.Cursors.Default
		IncludeBF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		IncludeBF.ForeColor = System.Drawing.SystemColors.ControlText
		IncludeBF.Location = New System.Drawing.Point(493, 344)
		IncludeBF.Name = "IncludeBF"
		IncludeBF.RightToLeft = System.Windows.Forms.RightToLeft.No
		IncludeBF.Size = New System.Drawing.Size(106, 24)
		IncludeBF.TabIndex = 34
		IncludeBF.Text = "Include Best Fit"
		IncludeBF.UseVisualStyleBackColor = False
		BR_List.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader27})
		BR_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		BR_List.FullRowSelect = True
		BR_List.Location = New System.Drawing.Point(10, 99)
		BR_List.Name = "BR_List"
		BR_List.Size = New System.Drawing.Size(590, 234)
		BR_List.TabIndex = 33
		BR_List.UseCompatibleStateImageBehavior = False
		BR_List.View = System.Windows.Forms.View.Details
		ColumnHeader27.Text = "Bay"
		ColumnHeader27.Width = 200
		BR_Bay_List.BackColor = System.Drawing.SystemColors.Window
		BR_Bay_List.Cursor = System.Windows.Forms.Cursors.Default
		BR_Bay_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		BR_Bay_List.ForeColor = System.Drawing.SystemColors.WindowText
		BR_Bay_List.Location = New System.Drawing.Point(82, 72)
		BR_Bay_List.Name = "BR_Bay_List"
		BR_Bay_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		BR_Bay_List.Size = New System.Drawing.Size(423, 21)
		BR_Bay_List.TabIndex = 0
		CommandButton54.BackColor = System.Drawing.SystemColors.Control
		CommandButton54.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton54.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton54.Image = Global.Forms_Definition.My.Resources.Resources.Add
		CommandButton54.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton54.Location = New System.Drawing.Point(10, 344)
		CommandButton54.Name = "CommandButton54"
		CommandButton54.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton54.Size = New System.Drawing.Size(74, 27)
		CommandButton54.TabIndex = 1
		CommandButton54.Text = "  Add"
		CommandButton54.UseVisualStyleBackColor = False
		Label38.BackColor = System.Drawing.Color.White
		Label38.Cursor = System.Windows.Forms.Cursors.Default
		Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label38.ForeColor = System.Drawing.SystemColors.ControlText
		Label38.Location = New System.Drawing.Point(10, 72)
		Label38.Name = "Label38"
		Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label38.Size = New System.Drawing.Size(48, 21)
		Label38.TabIndex = 2
		Label38.Text = "Bay:"
		CommandButton57.BackColor = System.Drawing.SystemColors.Control
		CommandButton57.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton57.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton57.Image = Global.Forms_Definition.My.Resources.Resources.Add
		CommandButton57.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton57.Location = New System.Drawing.Point(511, 65)
		CommandButton57.Name = "CommandButton57"
		CommandButton57.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton57.Size = New System.Drawing.Size(89, 27)
		CommandButton57.TabIndex = 4
		CommandButton57.Text = "   Add All"
		CommandButton57.UseVisualStyleBackColor = False
		CommandButton58.BackColor = System.Drawing.SystemColors.Control
		CommandButton58.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton58.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton58.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		CommandButton58.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton58.Location = New System.Drawing.Point(90, 344)
		CommandButton58.Name = "CommandButton58"
		CommandButton58.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton58.Size = New System.Drawing.Size(86, 27)
		CommandButton58.TabIndex = 5
		CommandButton58.Text = "  Remove"
		CommandButton58.UseVisualStyleBackColor = False
		CommandButton65.BackColor = System.Drawing.SystemColors.Control
		CommandButton65.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton65.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton65.Image = Global.Forms_Definition.My.Resources.Resources.Add
		CommandButton65.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton65.Location = New System.Drawing.Point(511, 33)
		CommandButton65.Name = "CommandButton65"
		CommandButton65.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton65.Size = New System.Drawing.Size(91, 27)
		CommandButton65.TabIndex = 6
		CommandButton65.Text = "   Add Site"
		CommandButton65.UseVisualStyleBackColor = False
		BR_Site_List.BackColor = System.Drawing.SystemColors.Window
		BR_Site_List.Cursor = System.Windows.Forms.Cursors.Default
		BR_Site_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		BR_Site_List.ForeColor = System.Drawing.SystemColors.WindowText
		BR_Site_List.Location = New System.Drawing.Point(82, 40)
		BR_Site_List.Name = "BR_Site_List"
		BR_Site_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		BR_Site_List.Size = New System.Drawing.Size(423, 21)
		BR_Site_List.TabIndex = 7
		Label46.BackColor = System.Drawing.Color.White
		Label46.Cursor = System.Windows.Forms.Cursors.Default
		Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label46.ForeColor = System.Drawing.SystemColors.ControlText
		Label46.Location = New System.Drawing.Point(10, 40)
		Label46.Name = "Label46"
		Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label46.Size = New System.Drawing.Size(32, 16)
		Label46.TabIndex = 8
		Label46.Text = "Site:"
		Frame14.BackColor = System.Drawing.Color.White
		Frame14.Controls.Add(Label39)
		Frame14.Controls.Add(CommandButton59)
		Frame14.Controls.Add(CommandButton60)
		Frame14.Controls.Add(Alternate_Grade)
		Frame14.Controls.Add(Label40)
		Frame14.Controls.Add(Label41)
		Frame14.Controls.Add(aGrade_List)
		Frame14.Controls.Add(Alternate_Grades_List)
		Frame14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Frame14.ForeColor = System.Drawing.SystemColors.ControlText
		Frame14.Location = New System.Drawing.Point(12, 394)
		Frame14.Name = "Frame14"
		Frame14.Padding = New System.Windows.Forms.Padding(0)
		Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame14.Size = New System.Drawing.Size(616, 176)
		Frame14.TabIndex = 6
		Frame14.TabStop = False
		Frame14.Text = "Alternate Grades"
		Label39.BackColor = System.Drawing.Color.White
		Label39.Cursor = System.Windows.Forms.Cursors.Default
		Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label39.ForeColor = System.Drawing.SystemColors.ControlText
		Label39.Location = New System.Drawing.Point(330, 32)
		Label39.Name = "Label39"
		Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label39.Size = New System.Drawing.Size(90, 16)
		Label39.TabIndex = 0
		Label39.Text = "Alternate Grade:"
		CommandButton59.BackColor = System.Drawing.SystemColors.Control
		CommandButton59.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton59.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton59.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		CommandButton59.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton59.Location = New System.Drawing.Point(10, 144)
		CommandButton59.Name = "CommandButton59"
		CommandButton59.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton59.Size = New System.Drawing.Size(93, 27)
		CommandButton59.TabIndex = 2
		CommandButton59.Text = "  Remove"
		CommandButton59.UseVisualStyleBackColor = False
		CommandButton60.BackColor = System.Drawing.SystemColors.Control
		CommandButton60.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton60.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton60.Image = Global.Forms_Definition.My.Resources.Resources.Add
		CommandButton60.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton60.Location = New System.Drawing.Point(524, 20)
		CommandButton60.Name = "CommandButton60"
		CommandButton60.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton60.Size = New System.Drawing.Size(82, 27)
		CommandButton60.TabIndex = 3
		CommandButton60.Text = "  Add"
		CommandButton60.UseVisualStyleBackColor = False
		Alternate_Grade.AcceptsReturn = True
		Alternate_Grade.BackColor = System.Drawing.SystemColors.Window
		Alternate_Grade.Cursor = System.Windows.Forms.Cursors.IBeam
		Alternate_Grade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Alternate_Grade.ForeColor = System.Drawing.SystemColors.WindowText
		Alternate_Grade.Location = New System.Drawing.Point(426, 24)
		Alternate_Grade.MaxLength = 0
		Alternate_Grade.Name = "Alternate_Grade"
		Alternate_Grade.RightToLeft = System.Windows.Forms.RightToLeft.No
		Alternate_Grade.Size = New System.Drawing.Size(56, 21)
		Alternate_Grade.TabIndex = 4
		Alternate_Grade.Text = "0.13"
		Label40.BackColor = System.Drawing.Color.White
		Label40.Cursor = System.Windows.Forms.Cursors.Default
		Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label40.ForeColor = System.Drawing.SystemColors.ControlText
		Label40.Location = New System.Drawing.Point(490, 32)
		Label40.Name = "Label40"
		Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label40.Size = New System.Drawing.Size(16, 16)
		Label40.TabIndex = 5
		Label40.Text = "%"
		Label41.BackColor = System.Drawing.Color.White
		Label41.Cursor = System.Windows.Forms.Cursors.Default
		Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label41.ForeColor = System.Drawing.SystemColors.ControlText
		Label41.Location = New System.Drawing.Point(18, 32)
		Label41.Name = "Label41"
		Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label41.Size = New System.Drawing.Size(66, 19)
		Label41.TabIndex = 6
		Label41.Text = "Grade List:"
		aGrade_List.BackColor = System.Drawing.SystemColors.Window
		aGrade_List.Cursor = System.Windows.Forms.Cursors.Default
		aGrade_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		aGrade_List.ForeColor = System.Drawing.SystemColors.WindowText
		aGrade_List.Location = New System.Drawing.Point(90, 24)
		aGrade_List.Name = "aGrade_List"
		aGrade_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		aGrade_List.Size = New System.Drawing.Size(224, 21)
		aGrade_List.TabIndex = 7
		Alternate_Grades_List.BackColor = System.Drawing.SystemColors.Window
		Alternate_Grades_List.Cursor = System.Windows.Forms.Cursors.Default
		Alternate_Grades_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Alternate_Grades_List.ForeColor = System.Drawing.SystemColors.WindowText
		Alternate_Grades_List.Location = New System.Drawing.Point(10, 56)
		Alternate_Grades_List.Name = "Alternate_Grades_List"
		Alternate_Grades_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Alternate_Grades_List.Size = New System.Drawing.Size(596, 82)
		Alternate_Grades_List.TabIndex = 1
		CommandButton56.BackColor = System.Drawing.SystemColors.Control
		CommandButton56.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton56.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton56.Image = Global.Forms_Definition.My.Resources.Resources.Apply
		CommandButton56.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton56.Location = New System.Drawing.Point(491, 579)
		CommandButton56.Name = "CommandButton56"
		CommandButton56.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton56.Size = New System.Drawing.Size(137, 27)
		CommandButton56.TabIndex = 5
		CommandButton56.Text = "  Output Report"
		CommandButton56.UseVisualStyleBackColor = False
		CommandButton61.BackColor = System.Drawing.SystemColors.Control
		CommandButton61.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton61.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton61.Image = Global.Forms_Definition.My.Resources.Resources.Report
		CommandButton61.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton61.Location = New System.Drawing.Point(12, 579)
		CommandButton61.Name = "CommandButton61"
		CommandButton61.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton61.Size = New System.Drawing.Size(114, 27)
		CommandButton61.TabIndex = 7
		CommandButton61.Text = "  View Report"
		CommandButton61.UseVisualStyleBackColor = False
		aCSV.AutoSize = True
		aCSV.Location = New System.Drawing.Point(788, 490)
		aCSV.Name = "aCSV"
		aCSV.Size = New System.Drawing.Size(45, 17)
		aCSV.TabIndex = 34
		aCSV.Text = "CSV"
		aCSV.UseVisualStyleBackColor = True
		aCSV.Visible = False
		TBOutputCSV.BackColor = System.Drawing.Color.White
		TBOutputCSV.Cursor = System.Windows.Forms.Cursors.Default
		TBOutputCSV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		TBOutputCSV.ForeColor = System.Drawing.SystemColors.ControlText
		TBOutputCSV.Location = New System.Drawing.Point(555, 708)
		TBOutputCSV.Name = "TBOutputCSV"
		TBOutputCSV.RightToLeft = System.Windows.Forms.RightToLeft.No
		TBOutputCSV.Size = New System.Drawing.Size(116, 22)
		TBOutputCSV.TabIndex = 9
		TBOutputCSV.Text = "Output CSV"
		TBOutputCSV.UseVisualStyleBackColor = False
		TBOutputCSV.Visible = False
		Table_Style_List2.BackColor = System.Drawing.SystemColors.Window
		Table_Style_List2.Cursor = System.Windows.Forms.Cursors.Default
		Table_Style_List2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Table_Style_List2.ForeColor = System.Drawing.SystemColors.WindowText
		Table_Style_List2.Location = New System.Drawing.Point(82, 24)
		Table_Style_List2.Name = "Table_Style_List2"
		Table_Style_List2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Table_Style_List2.Size = New System.Drawing.Size(520, 21)
		Table_Style_List2.TabIndex = 0
		Label23.BackColor = System.Drawing.SystemColors.Control
		Label23.Cursor = System.Windows.Forms.Cursors.Default
		Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label23.ForeColor = System.Drawing.SystemColors.ControlText
		Label23.Location = New System.Drawing.Point(10, 24)
		Label23.Name = "Label23"
		Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label23.Size = New System.Drawing.Size(72, 16)
		Label23.TabIndex = 1
		Label23.Text = "Table Style:"
		Frame8.BackColor = System.Drawing.SystemColors.Control
		Frame8.Controls.Add(CommandButton34)
		Frame8.Controls.Add(CommandButton33)
		Frame8.Controls.Add(CommandButton32)
		Frame8.Controls.Add(Table_Output)
		Frame8.Controls.Add(Bay_List2)
		Frame8.Controls.Add(Label24)
		Frame8.Controls.Add(CommandButton36)
		Frame8.Controls.Add(CommandButton39)
		Frame8.Controls.Add(CommandButton40)
		Frame8.Controls.Add(Output_CSV)
		Frame8.Controls.Add(CommandButton64)
		Frame8.Controls.Add(Table_Site_List)
		Frame8.Controls.Add(Label45)
		Frame8.ForeColor = System.Drawing.SystemColors.ControlText
		Frame8.Location = New System.Drawing.Point(10, 56)
		Frame8.Name = "Frame8"
		Frame8.Padding = New System.Windows.Forms.Padding(0)
		Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Frame8.Size = New System.Drawing.Size(592, 496)
		Frame8.TabIndex = 2
		Frame8.TabStop = False
		CommandButton34.BackColor = System.Drawing.SystemColors.Control
		CommandButton34.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton34.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton34.Location = New System.Drawing.Point(410, 464)
		CommandButton34.Name = "CommandButton34"
		CommandButton34.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton34.Size = New System.Drawing.Size(168, 27)
		CommandButton34.TabIndex = 0
		CommandButton34.Text = "   Insert Table"
		CommandButton34.UseVisualStyleBackColor = False
		CommandButton33.BackColor = System.Drawing.SystemColors.Control
		CommandButton33.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton33.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton33.Location = New System.Drawing.Point(106, 464)
		CommandButton33.Name = "CommandButton33"
		CommandButton33.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton33.Size = New System.Drawing.Size(96, 27)
		CommandButton33.TabIndex = 1
		CommandButton33.Text = "   Remove"
		CommandButton33.UseVisualStyleBackColor = False
		CommandButton32.BackColor = System.Drawing.SystemColors.Control
		CommandButton32.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton32.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton32.Location = New System.Drawing.Point(10, 464)
		CommandButton32.Name = "CommandButton32"
		CommandButton32.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton32.Size = New System.Drawing.Size(96, 27)
		CommandButton32.TabIndex = 2
		CommandButton32.Text = "   Add"
		CommandButton32.UseVisualStyleBackColor = False
		Table_Output.BackColor = System.Drawing.Color.Red
		Table_Output.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Table_Output.Cursor = System.Windows.Forms.Cursors.Default
		Table_Output.ForeColor = System.Drawing.SystemColors.ControlText
		Table_Output.Location = New System.Drawing.Point(10, 88)
		Table_Output.Name = "Table_Output"
		Table_Output.RightToLeft = System.Windows.Forms.RightToLeft.No
		Table_Output.Size = New System.Drawing.Size(568, 368)
		Table_Output.TabIndex = 3
		Table_Output.Text = "Table_Output - ListView"
		Table_Output.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Bay_List2.BackColor = System.Drawing.SystemColors.Window
		Bay_List2.Cursor = System.Windows.Forms.Cursors.Default
		Bay_List2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Bay_List2.ForeColor = System.Drawing.SystemColors.WindowText
		Bay_List2.Location = New System.Drawing.Point(58, 48)
		Bay_List2.Name = "Bay_List2"
		Bay_List2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Bay_List2.Size = New System.Drawing.Size(376, 21)
		Bay_List2.TabIndex = 4
		Label24.BackColor = System.Drawing.SystemColors.Control
		Label24.Cursor = System.Windows.Forms.Cursors.Default
		Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label24.ForeColor = System.Drawing.SystemColors.ControlText
		Label24.Location = New System.Drawing.Point(18, 48)
		Label24.Name = "Label24"
		Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label24.Size = New System.Drawing.Size(32, 16)
		Label24.TabIndex = 5
		Label24.Text = "Bay:"
		CommandButton36.BackColor = System.Drawing.SystemColors.Control
		CommandButton36.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton36.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton36.Location = New System.Drawing.Point(442, 48)
		CommandButton36.Name = "CommandButton36"
		CommandButton36.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton36.Size = New System.Drawing.Size(134, 27)
		CommandButton36.TabIndex = 6
		CommandButton36.Text = "   Add All"
		CommandButton36.UseVisualStyleBackColor = False
		CommandButton39.BackColor = System.Drawing.SystemColors.Control
		CommandButton39.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton39.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton39.Location = New System.Drawing.Point(242, 464)
		CommandButton39.Name = "CommandButton39"
		CommandButton39.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton39.Size = New System.Drawing.Size(27, 27)
		CommandButton39.TabIndex = 7
		CommandButton39.UseVisualStyleBackColor = False
		CommandButton40.BackColor = System.Drawing.SystemColors.Control
		CommandButton40.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton40.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton40.Location = New System.Drawing.Point(210, 464)
		CommandButton40.Name = "CommandButton40"
		CommandButton40.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton40.Size = New System.Drawing.Size(27, 27)
		CommandButton40.TabIndex = 8
		CommandButton40.UseVisualStyleBackColor = False
		Output_CSV.BackColor = System.Drawing.SystemColors.Control
		Output_CSV.Cursor = System.Windows.Forms.Cursors.Default
		Output_CSV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Output_CSV.ForeColor = System.Drawing.SystemColors.ControlText
		Output_CSV.Location = New System.Drawing.Point(322, 472)
		Output_CSV.Name = "Output_CSV"
		Output_CSV.RightToLeft = System.Windows.Forms.RightToLeft.No
		Output_CSV.Size = New System.Drawing.Size(80, 22)
		Output_CSV.TabIndex = 9
		Output_CSV.Text = "Output CSV"
		Output_CSV.UseVisualStyleBackColor = False
		CommandButton64.BackColor = System.Drawing.SystemColors.Control
		CommandButton64.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton64.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton64.Location = New System.Drawing.Point(442, 16)
		CommandButton64.Name = "CommandButton64"
		CommandButton64.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton64.Size = New System.Drawing.Size(134, 27)
		CommandButton64.TabIndex = 10
		CommandButton64.Text = "   Add Site"
		CommandButton64.UseVisualStyleBackColor = False
		Table_Site_List.BackColor = System.Drawing.SystemColors.Window
		Table_Site_List.Cursor = System.Windows.Forms.Cursors.Default
		Table_Site_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Table_Site_List.ForeColor = System.Drawing.SystemColors.WindowText
		Table_Site_List.Location = New System.Drawing.Point(58, 24)
		Table_Site_List.Name = "Table_Site_List"
		Table_Site_List.RightToLeft = System.Windows.Forms.RightToLeft.No
		Table_Site_List.Size = New System.Drawing.Size(376, 21)
		Table_Site_List.TabIndex = 11
		Label45.BackColor = System.Drawing.SystemColors.Control
		Label45.Cursor = System.Windows.Forms.Cursors.Default
		Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label45.ForeColor = System.Drawing.SystemColors.ControlText
		Label45.Location = New System.Drawing.Point(18, 24)
		Label45.Name = "Label45"
		Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label45.Size = New System.Drawing.Size(32, 16)
		Label45.TabIndex = 12
		Label45.Text = "Site:"
		zPgroup.BackColor = System.Drawing.SystemColors.Control
		zPgroup.Cursor = System.Windows.Forms.Cursors.Default
		zPgroup.ForeColor = System.Drawing.SystemColors.ControlText
		zPgroup.Location = New System.Drawing.Point(229, 800)
		zPgroup.Name = "zPgroup"
		zPgroup.RightToLeft = System.Windows.Forms.RightToLeft.No
		zPgroup.Size = New System.Drawing.Size(72, 16)
		zPgroup.TabIndex = 35
		Button10.BackColor = System.Drawing.SystemColors.Control
		Button10.Cursor = System.Windows.Forms.Cursors.Default
		Button10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Button10.ForeColor = System.Drawing.SystemColors.ControlText
		Button10.Image = Global.Forms_Definition.My.Resources.Resources._Erase
		Button10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Button10.Location = New System.Drawing.Point(453, 657)
		Button10.Name = "Button10"
		Button10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button10.Size = New System.Drawing.Size(35, 34)
		Button10.TabIndex = 34
		Button10.UseVisualStyleBackColor = False
		Button9.BackColor = System.Drawing.SystemColors.Control
		Button9.Cursor = System.Windows.Forms.Cursors.Default
		Button9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Button9.ForeColor = System.Drawing.SystemColors.ControlText
		Button9.Image = Global.Forms_Definition.My.Resources.Resources.Create
		Button9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Button9.Location = New System.Drawing.Point(494, 657)
		Button9.Name = "Button9"
		Button9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button9.Size = New System.Drawing.Size(33, 34)
		Button9.TabIndex = 33
		Button9.UseVisualStyleBackColor = False
		Button8.BackColor = System.Drawing.SystemColors.Control
		Button8.Cursor = System.Windows.Forms.Cursors.Default
		Button8.ForeColor = System.Drawing.SystemColors.ControlText
		Button8.Image = Global.Forms_Definition.My.Resources.Resources.Apply
		Button8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Button8.Location = New System.Drawing.Point(533, 656)
		Button8.Name = "Button8"
		Button8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button8.Size = New System.Drawing.Size(107, 35)
		Button8.TabIndex = 32
		Button8.Text = "   Apply All"
		Button8.UseVisualStyleBackColor = False
		CommandButton5.BackColor = System.Drawing.SystemColors.Control
		CommandButton5.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton5.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton5.Image = Global.Forms_Definition.My.Resources.Resources._Exit
		CommandButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton5.Location = New System.Drawing.Point(4, 657)
		CommandButton5.Name = "CommandButton5"
		CommandButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton5.Size = New System.Drawing.Size(92, 32)
		CommandButton5.TabIndex = 1
		CommandButton5.Text = "   Close"
		CommandButton5.UseVisualStyleBackColor = False
		Button5.BackColor = System.Drawing.SystemColors.Control
		Button5.Cursor = System.Windows.Forms.Cursors.Default
		Button5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Button5.ForeColor = System.Drawing.SystemColors.ControlText
		Button5.Image = Global.Forms_Definition.My.Resources.Resources.Down
		Button5.Location = New System.Drawing.Point(264, 749)
		Button5.Name = "Button5"
		Button5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button5.Size = New System.Drawing.Size(27, 27)
		Button5.TabIndex = 7
		Button5.UseVisualStyleBackColor = False
		Button6.BackColor = System.Drawing.SystemColors.Control
		Button6.Cursor = System.Windows.Forms.Cursors.Default
		Button6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Button6.ForeColor = System.Drawing.SystemColors.ControlText
		Button6.Image = Global.Forms_Definition.My.Resources.Resources.Up
		Button6.Location = New System.Drawing.Point(232, 749)
		Button6.Name = "Button6"
		Button6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Button6.Size = New System.Drawing.Size(27, 27)
		Button6.TabIndex = 8
		Button6.UseVisualStyleBackColor = False
		CommandButton11.BackColor = System.Drawing.SystemColors.Control
		CommandButton11.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		CommandButton11.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton11.Image = Global.Forms_Definition.My.Resources.Resources.Repair
		CommandButton11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton11.Location = New System.Drawing.Point(328, 736)
		CommandButton11.Name = "CommandButton11"
		CommandButton11.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton11.Size = New System.Drawing.Size(104, 27)
		CommandButton11.TabIndex = 9
		CommandButton11.Text = "    Edit Entry"
		CommandButton11.UseVisualStyleBackColor = False
		CommandButton21.BackColor = System.Drawing.SystemColors.Control
		CommandButton21.Cursor = System.Windows.Forms.Cursors.Default
		CommandButton21.ForeColor = System.Drawing.SystemColors.ControlText
		CommandButton21.Image = Global.Forms_Definition.My.Resources.Resources.Calculator
		CommandButton21.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		CommandButton21.Location = New System.Drawing.Point(646, 656)
		CommandButton21.Name = "CommandButton21"
		CommandButton21.RightToLeft = System.Windows.Forms.RightToLeft.No
		CommandButton21.Size = New System.Drawing.Size(30, 34)
		CommandButton21.TabIndex = 11
		CommandButton21.UseVisualStyleBackColor = False
		Button15.Location = New System.Drawing.Point(858, 557)
		Button15.Name = "Button15"
		Button15.Size = New System.Drawing.Size(119, 35)
		Button15.TabIndex = 84
		Button15.Text = "New Insert Label"
		Button15.UseVisualStyleBackColor = True
		Button15.Visible = False
		Bay_SelectedList.FormattingEnabled = True
		Bay_SelectedList.Location = New System.Drawing.Point(749, 357)
		Bay_SelectedList.Name = "Bay_SelectedList"
		Bay_SelectedList.Size = New System.Drawing.Size(186, 17)
		Bay_SelectedList.TabIndex = 85
		Bay_SelectedList.Visible = False
		'Outputs
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(681, 697)
		Me.Controls.Add(Button15)
		Me.Controls.Add(Bay_SelectedList)
		Me.Controls.Add(Button14)
		Me.Controls.Add(aCSV)
		Me.Controls.Add(zPgroup)
		Me.Controls.Add(Button10)
		Me.Controls.Add(Bay_List4)
		Me.Controls.Add(Button9)
		Me.Controls.Add(Label36)
		Me.Controls.Add(Button8)
		Me.Controls.Add(Label37)
		Me.Controls.Add(Label_Style_List2)
		Me.Controls.Add(TabControl1)
		Me.Controls.Add(CommandButton5)
		Me.Controls.Add(COL_1R)
		Me.Controls.Add(TBOutputCSV)
		Me.Controls.Add(CommandButton13)
		Me.Controls.Add(Button5)
		Me.Controls.Add(COL_2R)
		Me.Controls.Add(Button6)
		Me.Controls.Add(COL_1G)
		Me.Controls.Add(COL_1B)
		Me.Controls.Add(CommandButton12)
		Me.Controls.Add(COL_2G)
		Me.Controls.Add(CommandButton11)
		Me.Controls.Add(COL_2B)
		Me.Controls.Add(CommandButton21)
		Me.Controls.Add(Frame3)
		Me.Controls.Add(C3)
		Me.Controls.Add(CommandButton52)
		Me.Controls.Add(aUpdate)
		Me.Controls.Add(Label43)
		Me.Controls.Add(cINDEX)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 19)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Outputs"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Outputs"
		Frame4.ResumeLayout(False)
		Frame4.PerformLayout()
		Frame1.ResumeLayout(False)
		Frame2.ResumeLayout(False)
		Frame2.PerformLayout()
		Frame3.ResumeLayout(False)
		Frame11.ResumeLayout(False)
		TabControl1.ResumeLayout(False)
		TabPage1.ResumeLayout(False)
		TabControl2.ResumeLayout(False)
		TabPage5.ResumeLayout(False)
		TabPage6.ResumeLayout(False)
		GroupBox3.ResumeLayout(False)
		GroupBox3.PerformLayout()
		TabPage2.ResumeLayout(False)
		TabControl3.ResumeLayout(False)
		TabPage7.ResumeLayout(False)
		Frame7.ResumeLayout(False)
		GroupBox1.ResumeLayout(False)
		GroupBox1.PerformLayout()
		TabPage8.ResumeLayout(False)
		TabPage8.PerformLayout()
		Frame5.ResumeLayout(False)
		Frame5.PerformLayout()
		Frame12.ResumeLayout(False)
		Frame12.PerformLayout()
		Frame6.ResumeLayout(False)
		TabPage3.ResumeLayout(False)
		TabControl4.ResumeLayout(False)
		TabPage9.ResumeLayout(False)
		Frame10.ResumeLayout(False)
		TabPage10.ResumeLayout(False)
		TabPage10.PerformLayout()
		Frame9.ResumeLayout(False)
		TabPage4.ResumeLayout(False)
		Frame13.ResumeLayout(False)
		Frame14.ResumeLayout(False)
		Frame14.PerformLayout()
		Frame8.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Label_Output As System.Windows.Forms.ListView
	Public WithEvents Entry_Text_Layer As System.Windows.Forms.ComboBox
	Public WithEvents Label49 As System.Windows.Forms.Label
	Public WithEvents Button14 As System.Windows.Forms.Button
	Public WithEvents TabControl1 As System.Windows.Forms.TabControl
	Public WithEvents TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents TabControl2 As System.Windows.Forms.TabControl
	Public WithEvents TabPage5 As System.Windows.Forms.TabPage
	Public WithEvents TabPage6 As System.Windows.Forms.TabPage
	Public WithEvents Entry_List As System.Windows.Forms.ListView
	Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Public WithEvents TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents TabControl3 As System.Windows.Forms.TabControl
	Public WithEvents TabPage7 As System.Windows.Forms.TabPage
	Public WithEvents Frame7 As System.Windows.Forms.GroupBox
	Public WithEvents TStyle1 As System.Windows.Forms.ComboBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Public WithEvents numsort As System.Windows.Forms.CheckBox
	Public WithEvents Button12 As System.Windows.Forms.Button
	Public WithEvents Button13 As System.Windows.Forms.Button
	Public WithEvents Preview_Table As System.Windows.Forms.CheckBox
	Public WithEvents Button11 As System.Windows.Forms.Button
	Public WithEvents TableOutput As System.Windows.Forms.ListView
	Public WithEvents Button1 As System.Windows.Forms.Button
	Public WithEvents Button2 As System.Windows.Forms.Button
	Public WithEvents Button3 As System.Windows.Forms.Button
	Public WithEvents TBBayList As System.Windows.Forms.ComboBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Button4 As System.Windows.Forms.Button
	Public WithEvents Button7 As System.Windows.Forms.Button
	Public WithEvents TBSiteList As System.Windows.Forms.ComboBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents TabPage8 As System.Windows.Forms.TabPage
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	Public WithEvents aPrefix As System.Windows.Forms.TextBox
	Public WithEvents Label50 As System.Windows.Forms.Label
	Public WithEvents Cols_List As System.Windows.Forms.ListView
	Public WithEvents CommandButton23 As System.Windows.Forms.Button
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents COL_List As System.Windows.Forms.ComboBox
	Public WithEvents CommandButton24 As System.Windows.Forms.Button
	Public WithEvents CommandButton30 As System.Windows.Forms.Button
	Public WithEvents CommandButton31 As System.Windows.Forms.Button
	Public WithEvents Label20 As System.Windows.Forms.Label
	Public WithEvents aHeading As System.Windows.Forms.TextBox
	Public WithEvents COL_Width As System.Windows.Forms.TextBox
	Public WithEvents Label21 As System.Windows.Forms.Label
	Public WithEvents aSuffix As System.Windows.Forms.TextBox
	Public WithEvents Label26 As System.Windows.Forms.Label
	Public WithEvents aDP As System.Windows.Forms.TextBox
	Public WithEvents Label27 As System.Windows.Forms.Label
	Public WithEvents Frame12 As System.Windows.Forms.GroupBox
	Public WithEvents Extra_None As System.Windows.Forms.RadioButton
	Public WithEvents Extra_Total As System.Windows.Forms.RadioButton
	Public WithEvents Extra_Average As System.Windows.Forms.RadioButton
	Public WithEvents Frame6 As System.Windows.Forms.GroupBox
	Public WithEvents Table_List As System.Windows.Forms.ComboBox
	Public WithEvents CommandButton27 As System.Windows.Forms.Button
	Public WithEvents CommandButton28 As System.Windows.Forms.Button
	Public WithEvents CommandButton29 As System.Windows.Forms.Button
	Public WithEvents ACAD_Styles As System.Windows.Forms.ComboBox
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents Table_Title As System.Windows.Forms.TextBox
	Public WithEvents Label22 As System.Windows.Forms.Label
	Public WithEvents TabPage3 As System.Windows.Forms.TabPage
	Public WithEvents TabControl4 As System.Windows.Forms.TabControl
	Public WithEvents TabPage9 As System.Windows.Forms.TabPage
	Public WithEvents Frame10 As System.Windows.Forms.GroupBox
	Public WithEvents BA_List As System.Windows.Forms.ListView
	Public WithEvents BA_Bay_List As System.Windows.Forms.ComboBox
	Public WithEvents CommandButton47 As System.Windows.Forms.Button
	Public WithEvents Label32 As System.Windows.Forms.Label
	Public WithEvents Label33 As System.Windows.Forms.Label
	Public WithEvents Bay_Arrow_List As System.Windows.Forms.ComboBox
	Public WithEvents CommandButton48 As System.Windows.Forms.Button
	Public WithEvents CommandButton49 As System.Windows.Forms.Button
	Public WithEvents CommandButton51 As System.Windows.Forms.Button
	Public WithEvents Label42 As System.Windows.Forms.Label
	Public WithEvents BA_Site_List As System.Windows.Forms.ComboBox
	Public WithEvents CommandButton62 As System.Windows.Forms.Button
	Public WithEvents TabPage10 As System.Windows.Forms.TabPage
	Public WithEvents Label48 As System.Windows.Forms.Label
	Public WithEvents Label47 As System.Windows.Forms.Label
	Public WithEvents Label25 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Block_List3 As System.Windows.Forms.ComboBox
	Public WithEvents Block_List2 As System.Windows.Forms.ComboBox
	Public WithEvents Block_List4 As System.Windows.Forms.ComboBox
	Public WithEvents Block_List As System.Windows.Forms.ComboBox
	Public WithEvents Attribute_List As System.Windows.Forms.ListView
	Public WithEvents Frame9 As System.Windows.Forms.GroupBox
	Public WithEvents Bay_Arrows_List As System.Windows.Forms.ComboBox
	Public WithEvents CommandButton42 As System.Windows.Forms.Button
	Public WithEvents CommandButton43 As System.Windows.Forms.Button
	Public WithEvents CommandButton44 As System.Windows.Forms.Button
	Public WithEvents Label28 As System.Windows.Forms.Label
	Public WithEvents aAttributes As System.Windows.Forms.ComboBox
	Public WithEvents Label29 As System.Windows.Forms.Label
	Public WithEvents aaDP As System.Windows.Forms.TextBox
	Public WithEvents Label30 As System.Windows.Forms.Label
	Public WithEvents aaSuffix As System.Windows.Forms.TextBox
	Public WithEvents aVariables As System.Windows.Forms.ComboBox
	Public WithEvents aaPrefix As System.Windows.Forms.TextBox
	Public WithEvents Label31 As System.Windows.Forms.Label
	Public WithEvents CommandButton45 As System.Windows.Forms.Button
	Public WithEvents CommandButton46 As System.Windows.Forms.Button
	Public WithEvents TabPage4 As System.Windows.Forms.TabPage
	Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Public WithEvents Frame13 As System.Windows.Forms.GroupBox
	Public WithEvents IncludeBF As System.Windows.Forms.CheckBox
	Public WithEvents BR_List As System.Windows.Forms.ListView
	Public WithEvents BR_Bay_List As System.Windows.Forms.ComboBox
	Public WithEvents CommandButton54 As System.Windows.Forms.Button
	Public WithEvents Label38 As System.Windows.Forms.Label
	Public WithEvents CommandButton57 As System.Windows.Forms.Button
	Public WithEvents CommandButton58 As System.Windows.Forms.Button
	Public WithEvents CommandButton65 As System.Windows.Forms.Button
	Public WithEvents BR_Site_List As System.Windows.Forms.ComboBox
	Public WithEvents Label46 As System.Windows.Forms.Label
	Public WithEvents Frame14 As System.Windows.Forms.GroupBox
	Public WithEvents Label39 As System.Windows.Forms.Label
	Public WithEvents CommandButton59 As System.Windows.Forms.Button
	Public WithEvents CommandButton60 As System.Windows.Forms.Button
	Public WithEvents Alternate_Grade As System.Windows.Forms.TextBox
	Public WithEvents Label40 As System.Windows.Forms.Label
	Public WithEvents Label41 As System.Windows.Forms.Label
	Public WithEvents aGrade_List As System.Windows.Forms.ComboBox
	Public WithEvents Alternate_Grades_List As System.Windows.Forms.ListBox
	Public WithEvents CommandButton56 As System.Windows.Forms.Button
	Public WithEvents CommandButton61 As System.Windows.Forms.Button
	Public WithEvents aCSV As System.Windows.Forms.CheckBox
	Public WithEvents TBOutputCSV As System.Windows.Forms.CheckBox
	Public WithEvents Table_Style_List2 As System.Windows.Forms.ComboBox
	Public WithEvents Label23 As System.Windows.Forms.Label
	Public WithEvents Frame8 As System.Windows.Forms.GroupBox
	Public WithEvents CommandButton34 As System.Windows.Forms.Button
	Public WithEvents CommandButton33 As System.Windows.Forms.Button
	Public WithEvents CommandButton32 As System.Windows.Forms.Button
	Public WithEvents Table_Output As System.Windows.Forms.Label
	Public WithEvents Bay_List2 As System.Windows.Forms.ComboBox
	Public WithEvents Label24 As System.Windows.Forms.Label
	Public WithEvents CommandButton36 As System.Windows.Forms.Button
	Public WithEvents CommandButton39 As System.Windows.Forms.Button
	Public WithEvents CommandButton40 As System.Windows.Forms.Button
	Public WithEvents Output_CSV As System.Windows.Forms.CheckBox
	Public WithEvents CommandButton64 As System.Windows.Forms.Button
	Public WithEvents Table_Site_List As System.Windows.Forms.ComboBox
	Public WithEvents Label45 As System.Windows.Forms.Label
	Public WithEvents zPgroup As System.Windows.Forms.Label
	Public WithEvents Button10 As System.Windows.Forms.Button
	Public WithEvents Button9 As System.Windows.Forms.Button
	Public WithEvents Button8 As System.Windows.Forms.Button
	Public WithEvents Button5 As System.Windows.Forms.Button
	Public WithEvents Button6 As System.Windows.Forms.Button
	Public WithEvents Button15 As System.Windows.Forms.Button
	Public WithEvents Bay_SelectedList As System.Windows.Forms.ListBox
#End Region 
End Class
