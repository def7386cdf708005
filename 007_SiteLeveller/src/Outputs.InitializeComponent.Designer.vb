Partial Class Outputs
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.COL_1R = New System.Windows.Forms.Label
        Me.COL_2R = New System.Windows.Forms.Label
        Me.COL_1G = New System.Windows.Forms.Label
        Me.COL_1B = New System.Windows.Forms.Label
        Me.COL_2G = New System.Windows.Forms.Label
        Me.COL_2B = New System.Windows.Forms.Label
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.Label_Output = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.Bay_List = New System.Windows.Forms.ComboBox
        Me.CommandButton15 = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label_Style_List = New System.Windows.Forms.ComboBox
        Me.CommandButton16 = New System.Windows.Forms.Button
        Me.CommandButton17 = New System.Windows.Forms.Button
        Me.CommandButton35 = New System.Windows.Forms.Button
        Me.UsePG = New System.Windows.Forms.CheckBox
        Me.Point_Group_List = New System.Windows.Forms.ComboBox
        Me.CommandButton63 = New System.Windows.Forms.Button
        Me.Label_Site_List = New System.Windows.Forms.ComboBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.Delete_Existing = New System.Windows.Forms.CheckBox
        Me.CommandButton13 = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Object_List = New System.Windows.Forms.ComboBox
        Me.CommandButton7 = New System.Windows.Forms.Button
        Me.CommandButton22 = New System.Windows.Forms.Button
        Me.CommandButton14 = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Entry_Text_Layer = New System.Windows.Forms.ComboBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.Value = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CommandButton10 = New System.Windows.Forms.Button
        Me.DP = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Suffix = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Condition = New System.Windows.Forms.ComboBox
        Me.Prefix = New System.Windows.Forms.TextBox
        Me.Factor = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.C1 = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.DV = New System.Windows.Forms.CheckBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Text_Style = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Text_Layer = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Text_Height = New System.Windows.Forms.TextBox
        Me.CommandButton12 = New System.Windows.Forms.Button
        Me.lColour = New System.Windows.Forms.ComboBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.ENO = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.C2 = New System.Windows.Forms.Button
        Me.C3 = New System.Windows.Forms.Button
        Me.CommandButton52 = New System.Windows.Forms.Button
        Me.Frame11 = New System.Windows.Forms.GroupBox
        Me.CommandButton53 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Bay_List4 = New System.Windows.Forms.ComboBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label_Style_List2 = New System.Windows.Forms.ComboBox
        Me.aUpdate = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.cINDEX = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.Entry_List = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader28 = New System.Windows.Forms.ColumnHeader
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CommandButton9 = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabControl3 = New System.Windows.Forms.TabControl
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.TStyle1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.numsort = New System.Windows.Forms.CheckBox
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.Preview_Table = New System.Windows.Forms.CheckBox
        Me.Button11 = New System.Windows.Forms.Button
        Me.TableOutput = New System.Windows.Forms.ListView
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.TBBayList = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.TBSiteList = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.aPrefix = New System.Windows.Forms.TextBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.Cols_List = New System.Windows.Forms.ListView
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader29 = New System.Windows.Forms.ColumnHeader
        Me.CommandButton23 = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.COL_List = New System.Windows.Forms.ComboBox
        Me.CommandButton24 = New System.Windows.Forms.Button
        Me.CommandButton30 = New System.Windows.Forms.Button
        Me.CommandButton31 = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.aHeading = New System.Windows.Forms.TextBox
        Me.COL_Width = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.aSuffix = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.aDP = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Frame12 = New System.Windows.Forms.GroupBox
        Me.Extra_None = New System.Windows.Forms.RadioButton
        Me.Extra_Total = New System.Windows.Forms.RadioButton
        Me.Extra_Average = New System.Windows.Forms.RadioButton
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.Table_List = New System.Windows.Forms.ComboBox
        Me.CommandButton27 = New System.Windows.Forms.Button
        Me.CommandButton28 = New System.Windows.Forms.Button
        Me.CommandButton29 = New System.Windows.Forms.Button
        Me.ACAD_Styles = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Table_Title = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabControl4 = New System.Windows.Forms.TabControl
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.Frame10 = New System.Windows.Forms.GroupBox
        Me.BA_List = New System.Windows.Forms.ListView
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader21 = New System.Windows.Forms.ColumnHeader
        Me.BA_Bay_List = New System.Windows.Forms.ComboBox
        Me.CommandButton47 = New System.Windows.Forms.Button
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Bay_Arrow_List = New System.Windows.Forms.ComboBox
        Me.CommandButton48 = New System.Windows.Forms.Button
        Me.CommandButton49 = New System.Windows.Forms.Button
        Me.CommandButton51 = New System.Windows.Forms.Button
        Me.Label42 = New System.Windows.Forms.Label
        Me.BA_Site_List = New System.Windows.Forms.ComboBox
        Me.CommandButton62 = New System.Windows.Forms.Button
        Me.TabPage10 = New System.Windows.Forms.TabPage
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Block_List3 = New System.Windows.Forms.ComboBox
        Me.Block_List2 = New System.Windows.Forms.ComboBox
        Me.Block_List4 = New System.Windows.Forms.ComboBox
        Me.Block_List = New System.Windows.Forms.ComboBox
        Me.Attribute_List = New System.Windows.Forms.ListView
        Me.ColumnHeader22 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader23 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader24 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader25 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader26 = New System.Windows.Forms.ColumnHeader
        Me.Frame9 = New System.Windows.Forms.GroupBox
        Me.Bay_Arrows_List = New System.Windows.Forms.ComboBox
        Me.CommandButton42 = New System.Windows.Forms.Button
        Me.CommandButton43 = New System.Windows.Forms.Button
        Me.CommandButton44 = New System.Windows.Forms.Button
        Me.Label28 = New System.Windows.Forms.Label
        Me.aAttributes = New System.Windows.Forms.ComboBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.aaDP = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.aaSuffix = New System.Windows.Forms.TextBox
        Me.aVariables = New System.Windows.Forms.ComboBox
        Me.aaPrefix = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.CommandButton45 = New System.Windows.Forms.Button
        Me.CommandButton46 = New System.Windows.Forms.Button
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Frame13 = New System.Windows.Forms.GroupBox
        Me.BR_List = New System.Windows.Forms.ListView
        Me.ColumnHeader27 = New System.Windows.Forms.ColumnHeader
        Me.BR_Bay_List = New System.Windows.Forms.ComboBox
        Me.CommandButton54 = New System.Windows.Forms.Button
        Me.Label38 = New System.Windows.Forms.Label
        Me.CommandButton57 = New System.Windows.Forms.Button
        Me.CommandButton58 = New System.Windows.Forms.Button
        Me.CommandButton65 = New System.Windows.Forms.Button
        Me.BR_Site_List = New System.Windows.Forms.ComboBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Frame14 = New System.Windows.Forms.GroupBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.CommandButton59 = New System.Windows.Forms.Button
        Me.CommandButton60 = New System.Windows.Forms.Button
        Me.Alternate_Grade = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.aGrade_List = New System.Windows.Forms.ComboBox
        Me.Alternate_Grades_List = New System.Windows.Forms.ListBox
        Me.CommandButton56 = New System.Windows.Forms.Button
        Me.CommandButton61 = New System.Windows.Forms.Button
        Me.aCSV = New System.Windows.Forms.CheckBox
        Me.TBOutputCSV = New System.Windows.Forms.CheckBox
        Me.Table_Style_List2 = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.CommandButton34 = New System.Windows.Forms.Button
        Me.CommandButton33 = New System.Windows.Forms.Button
        Me.CommandButton32 = New System.Windows.Forms.Button
        Me.Table_Output = New System.Windows.Forms.Label
        Me.Bay_List2 = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.CommandButton36 = New System.Windows.Forms.Button
        Me.CommandButton39 = New System.Windows.Forms.Button
        Me.CommandButton40 = New System.Windows.Forms.Button
        Me.Output_CSV = New System.Windows.Forms.CheckBox
        Me.CommandButton64 = New System.Windows.Forms.Button
        Me.Table_Site_List = New System.Windows.Forms.ComboBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.zPgroup = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.CommandButton5 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.CommandButton11 = New System.Windows.Forms.Button
        Me.CommandButton21 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.Bay_SelectedList = New System.Windows.Forms.ListBox
        Me.IncludeBF = New System.Windows.Forms.CheckBox
        Me.Frame4.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame11.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame12.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabControl4.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.Frame10.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Frame13.SuspendLayout()
        Me.Frame14.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.SuspendLayout()
        '
        'COL_1R
        '
        Me.COL_1R.BackColor = System.Drawing.SystemColors.Control
        Me.COL_1R.Cursor = System.Windows.Forms.Cursors.Default
        Me.COL_1R.ForeColor = System.Drawing.SystemColors.ControlText
        Me.COL_1R.Location = New System.Drawing.Point(26, 798)
        Me.COL_1R.Name = "COL_1R"
        Me.COL_1R.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.COL_1R.Size = New System.Drawing.Size(72, 16)
        Me.COL_1R.TabIndex = 2
        Me.COL_1R.Text = "0"
        '
        'COL_2R
        '
        Me.COL_2R.BackColor = System.Drawing.SystemColors.Control
        Me.COL_2R.Cursor = System.Windows.Forms.Cursors.Default
        Me.COL_2R.ForeColor = System.Drawing.SystemColors.ControlText
        Me.COL_2R.Location = New System.Drawing.Point(186, 827)
        Me.COL_2R.Name = "COL_2R"
        Me.COL_2R.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.COL_2R.Size = New System.Drawing.Size(72, 16)
        Me.COL_2R.TabIndex = 3
        Me.COL_2R.Text = "0"
        '
        'COL_1G
        '
        Me.COL_1G.BackColor = System.Drawing.SystemColors.Control
        Me.COL_1G.Cursor = System.Windows.Forms.Cursors.Default
        Me.COL_1G.ForeColor = System.Drawing.SystemColors.ControlText
        Me.COL_1G.Location = New System.Drawing.Point(26, 814)
        Me.COL_1G.Name = "COL_1G"
        Me.COL_1G.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.COL_1G.Size = New System.Drawing.Size(72, 16)
        Me.COL_1G.TabIndex = 4
        Me.COL_1G.Text = "0"
        '
        'COL_1B
        '
        Me.COL_1B.BackColor = System.Drawing.SystemColors.Control
        Me.COL_1B.Cursor = System.Windows.Forms.Cursors.Default
        Me.COL_1B.ForeColor = System.Drawing.SystemColors.ControlText
        Me.COL_1B.Location = New System.Drawing.Point(26, 830)
        Me.COL_1B.Name = "COL_1B"
        Me.COL_1B.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.COL_1B.Size = New System.Drawing.Size(72, 16)
        Me.COL_1B.TabIndex = 5
        Me.COL_1B.Text = "0"
        '
        'COL_2G
        '
        Me.COL_2G.BackColor = System.Drawing.SystemColors.Control
        Me.COL_2G.Cursor = System.Windows.Forms.Cursors.Default
        Me.COL_2G.ForeColor = System.Drawing.SystemColors.ControlText
        Me.COL_2G.Location = New System.Drawing.Point(186, 852)
        Me.COL_2G.Name = "COL_2G"
        Me.COL_2G.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.COL_2G.Size = New System.Drawing.Size(72, 16)
        Me.COL_2G.TabIndex = 6
        Me.COL_2G.Text = "0"
        '
        'COL_2B
        '
        Me.COL_2B.BackColor = System.Drawing.SystemColors.Control
        Me.COL_2B.Cursor = System.Windows.Forms.Cursors.Default
        Me.COL_2B.ForeColor = System.Drawing.SystemColors.ControlText
        Me.COL_2B.Location = New System.Drawing.Point(186, 872)
        Me.COL_2B.Name = "COL_2B"
        Me.COL_2B.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.COL_2B.Size = New System.Drawing.Size(72, 16)
        Me.COL_2B.TabIndex = 7
        Me.COL_2B.Text = "0"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.White
        Me.Frame4.Controls.Add(Me.Label_Output)
        Me.Frame4.Controls.Add(Me.Bay_List)
        Me.Frame4.Controls.Add(Me.CommandButton15)
        Me.Frame4.Controls.Add(Me.Label16)
        Me.Frame4.Controls.Add(Me.Label17)
        Me.Frame4.Controls.Add(Me.Label_Style_List)
        Me.Frame4.Controls.Add(Me.CommandButton16)
        Me.Frame4.Controls.Add(Me.CommandButton17)
        Me.Frame4.Controls.Add(Me.CommandButton35)
        Me.Frame4.Controls.Add(Me.UsePG)
        Me.Frame4.Controls.Add(Me.Point_Group_List)
        Me.Frame4.Controls.Add(Me.CommandButton63)
        Me.Frame4.Controls.Add(Me.Label_Site_List)
        Me.Frame4.Controls.Add(Me.Label44)
        Me.Frame4.Controls.Add(Me.Delete_Existing)
        Me.Frame4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(9, 10)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(616, 492)
        Me.Frame4.TabIndex = 15
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Label Output (Grid)"
        '
        'Label_Output
        '
        Me.Label_Output.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.Label_Output.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Output.FullRowSelect = True
        Me.Label_Output.Location = New System.Drawing.Point(10, 128)
        Me.Label_Output.Name = "Label_Output"
        Me.Label_Output.Size = New System.Drawing.Size(590, 278)
        Me.Label_Output.TabIndex = 15
        Me.Label_Output.UseCompatibleStateImageBehavior = False
        Me.Label_Output.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Bay"
        Me.ColumnHeader1.Width = 200
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Label Style"
        Me.ColumnHeader2.Width = 300
        '
        'Bay_List
        '
        Me.Bay_List.BackColor = System.Drawing.SystemColors.Window
        Me.Bay_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bay_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bay_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_List.Location = New System.Drawing.Point(82, 64)
        Me.Bay_List.Name = "Bay_List"
        Me.Bay_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_List.Size = New System.Drawing.Size(421, 21)
        Me.Bay_List.TabIndex = 0
        '
        'CommandButton15
        '
        Me.CommandButton15.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton15.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton15.Image = Global.SiteLeveller.My.Resources.Resources.Create
        Me.CommandButton15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton15.Location = New System.Drawing.Point(6, 412)
        Me.CommandButton15.Name = "CommandButton15"
        Me.CommandButton15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton15.Size = New System.Drawing.Size(72, 27)
        Me.CommandButton15.TabIndex = 1
        Me.CommandButton15.Text = "  Add"
        Me.CommandButton15.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(10, 67)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(72, 16)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "Bay:"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(11, 94)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(64, 16)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "Label Style:"
        '
        'Label_Style_List
        '
        Me.Label_Style_List.BackColor = System.Drawing.SystemColors.Window
        Me.Label_Style_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Style_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Style_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label_Style_List.Location = New System.Drawing.Point(82, 91)
        Me.Label_Style_List.Name = "Label_Style_List"
        Me.Label_Style_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_Style_List.Size = New System.Drawing.Size(520, 21)
        Me.Label_Style_List.TabIndex = 4
        '
        'CommandButton16
        '
        Me.CommandButton16.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton16.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton16.Image = Global.SiteLeveller.My.Resources.Resources._Erase
        Me.CommandButton16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton16.Location = New System.Drawing.Point(82, 412)
        Me.CommandButton16.Name = "CommandButton16"
        Me.CommandButton16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton16.Size = New System.Drawing.Size(84, 27)
        Me.CommandButton16.TabIndex = 6
        Me.CommandButton16.Text = "  Remove"
        Me.CommandButton16.UseVisualStyleBackColor = False
        '
        'CommandButton17
        '
        Me.CommandButton17.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton17.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton17.Image = Global.SiteLeveller.My.Resources.Resources.Apply
        Me.CommandButton17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton17.Location = New System.Drawing.Point(466, 412)
        Me.CommandButton17.Name = "CommandButton17"
        Me.CommandButton17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton17.Size = New System.Drawing.Size(130, 32)
        Me.CommandButton17.TabIndex = 7
        Me.CommandButton17.Text = "   Apply Labels"
        Me.CommandButton17.UseVisualStyleBackColor = False
        '
        'CommandButton35
        '
        Me.CommandButton35.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton35.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton35.Image = Global.SiteLeveller.My.Resources.Resources.Create
        Me.CommandButton35.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton35.Location = New System.Drawing.Point(515, 60)
        Me.CommandButton35.Name = "CommandButton35"
        Me.CommandButton35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton35.Size = New System.Drawing.Size(87, 27)
        Me.CommandButton35.TabIndex = 8
        Me.CommandButton35.Text = "   Add All"
        Me.CommandButton35.UseVisualStyleBackColor = False
        '
        'UsePG
        '
        Me.UsePG.BackColor = System.Drawing.Color.White
        Me.UsePG.Cursor = System.Windows.Forms.Cursors.Default
        Me.UsePG.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsePG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UsePG.Location = New System.Drawing.Point(6, 452)
        Me.UsePG.Name = "UsePG"
        Me.UsePG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UsePG.Size = New System.Drawing.Size(106, 24)
        Me.UsePG.TabIndex = 9
        Me.UsePG.Text = "Use Point Group"
        Me.UsePG.UseVisualStyleBackColor = False
        '
        'Point_Group_List
        '
        Me.Point_Group_List.BackColor = System.Drawing.SystemColors.Window
        Me.Point_Group_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Point_Group_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Point_Group_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Point_Group_List.Location = New System.Drawing.Point(118, 452)
        Me.Point_Group_List.Name = "Point_Group_List"
        Me.Point_Group_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Point_Group_List.Size = New System.Drawing.Size(304, 21)
        Me.Point_Group_List.TabIndex = 10
        '
        'CommandButton63
        '
        Me.CommandButton63.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton63.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton63.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton63.Image = Global.SiteLeveller.My.Resources.Resources.Create
        Me.CommandButton63.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton63.Location = New System.Drawing.Point(515, 31)
        Me.CommandButton63.Name = "CommandButton63"
        Me.CommandButton63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton63.Size = New System.Drawing.Size(87, 27)
        Me.CommandButton63.TabIndex = 11
        Me.CommandButton63.Text = "   Add Site"
        Me.CommandButton63.UseVisualStyleBackColor = False
        '
        'Label_Site_List
        '
        Me.Label_Site_List.BackColor = System.Drawing.SystemColors.Window
        Me.Label_Site_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Site_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Site_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label_Site_List.Location = New System.Drawing.Point(82, 37)
        Me.Label_Site_List.Name = "Label_Site_List"
        Me.Label_Site_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_Site_List.Size = New System.Drawing.Size(419, 21)
        Me.Label_Site_List.TabIndex = 12
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.White
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(11, 40)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(72, 16)
        Me.Label44.TabIndex = 13
        Me.Label44.Text = "Site:"
        '
        'Delete_Existing
        '
        Me.Delete_Existing.AutoSize = True
        Me.Delete_Existing.BackColor = System.Drawing.Color.White
        Me.Delete_Existing.Checked = True
        Me.Delete_Existing.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Delete_Existing.Cursor = System.Windows.Forms.Cursors.Default
        Me.Delete_Existing.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Delete_Existing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Delete_Existing.Location = New System.Drawing.Point(466, 450)
        Me.Delete_Existing.Name = "Delete_Existing"
        Me.Delete_Existing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Delete_Existing.Size = New System.Drawing.Size(130, 17)
        Me.Delete_Existing.TabIndex = 14
        Me.Delete_Existing.Text = "Delete Existing Labels"
        Me.Delete_Existing.UseVisualStyleBackColor = False
        '
        'CommandButton13
        '
        Me.CommandButton13.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton13.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton13.Location = New System.Drawing.Point(569, 736)
        Me.CommandButton13.Name = "CommandButton13"
        Me.CommandButton13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton13.Size = New System.Drawing.Size(27, 27)
        Me.CommandButton13.TabIndex = 28
        Me.CommandButton13.Text = "Move Down"
        Me.CommandButton13.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.Object_List)
        Me.Frame1.Controls.Add(Me.CommandButton7)
        Me.Frame1.Controls.Add(Me.CommandButton22)
        Me.Frame1.Controls.Add(Me.CommandButton14)
        Me.Frame1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 10)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(616, 88)
        Me.Frame1.TabIndex = 17
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Label Styles"
        '
        'Object_List
        '
        Me.Object_List.BackColor = System.Drawing.SystemColors.Window
        Me.Object_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Object_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Object_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Object_List.Location = New System.Drawing.Point(10, 24)
        Me.Object_List.Name = "Object_List"
        Me.Object_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Object_List.Size = New System.Drawing.Size(600, 21)
        Me.Object_List.TabIndex = 0
        '
        'CommandButton7
        '
        Me.CommandButton7.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton7.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton7.Image = Global.SiteLeveller.My.Resources.Resources.Save
        Me.CommandButton7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton7.Location = New System.Drawing.Point(10, 56)
        Me.CommandButton7.Name = "CommandButton7"
        Me.CommandButton7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton7.Size = New System.Drawing.Size(104, 27)
        Me.CommandButton7.TabIndex = 1
        Me.CommandButton7.Text = "   Save Style"
        Me.CommandButton7.UseVisualStyleBackColor = False
        '
        'CommandButton22
        '
        Me.CommandButton22.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton22.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton22.Image = Global.SiteLeveller.My.Resources.Resources._Erase
        Me.CommandButton22.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton22.Location = New System.Drawing.Point(387, 56)
        Me.CommandButton22.Name = "CommandButton22"
        Me.CommandButton22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton22.Size = New System.Drawing.Size(108, 27)
        Me.CommandButton22.TabIndex = 3
        Me.CommandButton22.Text = "  Delete Style"
        Me.CommandButton22.UseVisualStyleBackColor = False
        '
        'CommandButton14
        '
        Me.CommandButton14.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton14.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton14.Image = Global.SiteLeveller.My.Resources.Resources.Modify
        Me.CommandButton14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton14.Location = New System.Drawing.Point(501, 56)
        Me.CommandButton14.Name = "CommandButton14"
        Me.CommandButton14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton14.Size = New System.Drawing.Size(109, 27)
        Me.CommandButton14.TabIndex = 2
        Me.CommandButton14.Text = "   Rename Style"
        Me.CommandButton14.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.Entry_Text_Layer)
        Me.Frame2.Controls.Add(Me.Label49)
        Me.Frame2.Controls.Add(Me.Value)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Controls.Add(Me.CommandButton10)
        Me.Frame2.Controls.Add(Me.DP)
        Me.Frame2.Controls.Add(Me.Label9)
        Me.Frame2.Controls.Add(Me.Suffix)
        Me.Frame2.Controls.Add(Me.Label10)
        Me.Frame2.Controls.Add(Me.Condition)
        Me.Frame2.Controls.Add(Me.Prefix)
        Me.Frame2.Controls.Add(Me.Factor)
        Me.Frame2.Controls.Add(Me.Label11)
        Me.Frame2.Controls.Add(Me.C1)
        Me.Frame2.Controls.Add(Me.Label34)
        Me.Frame2.Controls.Add(Me.DV)
        Me.Frame2.Controls.Add(Me.Label35)
        Me.Frame2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(9, 234)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(616, 208)
        Me.Frame2.TabIndex = 26
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Entry"
        '
        'Entry_Text_Layer
        '
        Me.Entry_Text_Layer.BackColor = System.Drawing.SystemColors.Window
        Me.Entry_Text_Layer.Cursor = System.Windows.Forms.Cursors.Default
        Me.Entry_Text_Layer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Entry_Text_Layer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Entry_Text_Layer.Location = New System.Drawing.Point(106, 171)
        Me.Entry_Text_Layer.Name = "Entry_Text_Layer"
        Me.Entry_Text_Layer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Entry_Text_Layer.Size = New System.Drawing.Size(363, 21)
        Me.Entry_Text_Layer.TabIndex = 22
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.White
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(10, 171)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(48, 24)
        Me.Label49.TabIndex = 23
        Me.Label49.Text = "Layer:"
        '
        'Value
        '
        Me.Value.BackColor = System.Drawing.SystemColors.Window
        Me.Value.Cursor = System.Windows.Forms.Cursors.Default
        Me.Value.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Value.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Value.Location = New System.Drawing.Point(258, 24)
        Me.Value.Name = "Value"
        Me.Value.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Value.Size = New System.Drawing.Size(200, 21)
        Me.Value.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(10, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(56, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Value:"
        '
        'CommandButton10
        '
        Me.CommandButton10.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton10.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton10.Image = Global.SiteLeveller.My.Resources.Resources.Add
        Me.CommandButton10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton10.Location = New System.Drawing.Point(498, 167)
        Me.CommandButton10.Name = "CommandButton10"
        Me.CommandButton10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton10.Size = New System.Drawing.Size(104, 27)
        Me.CommandButton10.TabIndex = 2
        Me.CommandButton10.Text = "  Add Entry"
        Me.CommandButton10.UseVisualStyleBackColor = False
        '
        'DP
        '
        Me.DP.AcceptsReturn = True
        Me.DP.BackColor = System.Drawing.SystemColors.Window
        Me.DP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DP.Location = New System.Drawing.Point(106, 48)
        Me.DP.MaxLength = 0
        Me.DP.Name = "DP"
        Me.DP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DP.Size = New System.Drawing.Size(64, 21)
        Me.DP.TabIndex = 3
        Me.DP.Text = "2"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(10, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(88, 24)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Decimal Places:"
        '
        'Suffix
        '
        Me.Suffix.AcceptsReturn = True
        Me.Suffix.BackColor = System.Drawing.SystemColors.Window
        Me.Suffix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Suffix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Suffix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Suffix.Location = New System.Drawing.Point(458, 24)
        Me.Suffix.MaxLength = 0
        Me.Suffix.Name = "Suffix"
        Me.Suffix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Suffix.Size = New System.Drawing.Size(144, 21)
        Me.Suffix.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(10, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(88, 24)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Condition:"
        '
        'Condition
        '
        Me.Condition.BackColor = System.Drawing.SystemColors.Window
        Me.Condition.Cursor = System.Windows.Forms.Cursors.Default
        Me.Condition.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Condition.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Condition.Location = New System.Drawing.Point(106, 72)
        Me.Condition.Name = "Condition"
        Me.Condition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Condition.Size = New System.Drawing.Size(504, 21)
        Me.Condition.TabIndex = 7
        '
        'Prefix
        '
        Me.Prefix.AcceptsReturn = True
        Me.Prefix.BackColor = System.Drawing.SystemColors.Window
        Me.Prefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Prefix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Prefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Prefix.Location = New System.Drawing.Point(106, 24)
        Me.Prefix.MaxLength = 0
        Me.Prefix.Name = "Prefix"
        Me.Prefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Prefix.Size = New System.Drawing.Size(144, 21)
        Me.Prefix.TabIndex = 8
        '
        'Factor
        '
        Me.Factor.AcceptsReturn = True
        Me.Factor.BackColor = System.Drawing.SystemColors.Window
        Me.Factor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Factor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Factor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Factor.Location = New System.Drawing.Point(106, 96)
        Me.Factor.MaxLength = 0
        Me.Factor.Name = "Factor"
        Me.Factor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Factor.Size = New System.Drawing.Size(64, 21)
        Me.Factor.TabIndex = 10
        Me.Factor.Text = "1"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(10, 96)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(88, 24)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "Factor:"
        '
        'C1
        '
        Me.C1.BackColor = System.Drawing.SystemColors.Control
        Me.C1.Cursor = System.Windows.Forms.Cursors.Default
        Me.C1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.C1.Location = New System.Drawing.Point(106, 144)
        Me.C1.Name = "C1"
        Me.C1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.C1.Size = New System.Drawing.Size(40, 20)
        Me.C1.TabIndex = 15
        Me.C1.UseVisualStyleBackColor = False
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.White
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(10, 120)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(88, 24)
        Me.Label34.TabIndex = 12
        Me.Label34.Text = "Display Value?"
        '
        'DV
        '
        Me.DV.BackColor = System.Drawing.Color.White
        Me.DV.Checked = True
        Me.DV.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DV.Cursor = System.Windows.Forms.Cursors.Default
        Me.DV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DV.Location = New System.Drawing.Point(106, 120)
        Me.DV.Name = "DV"
        Me.DV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DV.Size = New System.Drawing.Size(63, 24)
        Me.DV.TabIndex = 13
        Me.DV.Text = "Yes"
        Me.DV.UseVisualStyleBackColor = False
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.White
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(10, 144)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(72, 16)
        Me.Label35.TabIndex = 14
        Me.Label35.Text = "Colour"
        '
        'Text_Style
        '
        Me.Text_Style.BackColor = System.Drawing.SystemColors.Window
        Me.Text_Style.Cursor = System.Windows.Forms.Cursors.Default
        Me.Text_Style.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_Style.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_Style.Location = New System.Drawing.Point(110, 17)
        Me.Text_Style.Name = "Text_Style"
        Me.Text_Style.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_Style.Size = New System.Drawing.Size(492, 21)
        Me.Text_Style.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(14, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(88, 24)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Text Style:"
        '
        'Text_Layer
        '
        Me.Text_Layer.BackColor = System.Drawing.SystemColors.Window
        Me.Text_Layer.Cursor = System.Windows.Forms.Cursors.Default
        Me.Text_Layer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_Layer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_Layer.Location = New System.Drawing.Point(110, 65)
        Me.Text_Layer.Name = "Text_Layer"
        Me.Text_Layer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_Layer.Size = New System.Drawing.Size(490, 21)
        Me.Text_Layer.TabIndex = 20
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(14, 65)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(48, 24)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Layer:"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(14, 89)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(56, 24)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Colour:"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(14, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(82, 24)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Text Height:"
        '
        'Text_Height
        '
        Me.Text_Height.AcceptsReturn = True
        Me.Text_Height.BackColor = System.Drawing.SystemColors.Window
        Me.Text_Height.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text_Height.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_Height.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_Height.Location = New System.Drawing.Point(110, 41)
        Me.Text_Height.MaxLength = 0
        Me.Text_Height.Name = "Text_Height"
        Me.Text_Height.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_Height.Size = New System.Drawing.Size(64, 21)
        Me.Text_Height.TabIndex = 24
        Me.Text_Height.Text = "2.5"
        '
        'CommandButton12
        '
        Me.CommandButton12.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton12.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton12.Location = New System.Drawing.Point(536, 736)
        Me.CommandButton12.Name = "CommandButton12"
        Me.CommandButton12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton12.Size = New System.Drawing.Size(27, 27)
        Me.CommandButton12.TabIndex = 29
        Me.CommandButton12.UseVisualStyleBackColor = False
        '
        'lColour
        '
        Me.lColour.BackColor = System.Drawing.SystemColors.Window
        Me.lColour.Cursor = System.Windows.Forms.Cursors.Default
        Me.lColour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lColour.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lColour.Location = New System.Drawing.Point(110, 89)
        Me.lColour.Name = "lColour"
        Me.lColour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lColour.Size = New System.Drawing.Size(490, 21)
        Me.lColour.TabIndex = 25
        Me.lColour.Text = "By Layer"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Label13)
        Me.Frame3.Controls.Add(Me.Label14)
        Me.Frame3.Controls.Add(Me.ENO)
        Me.Frame3.Controls.Add(Me.Label15)
        Me.Frame3.Controls.Add(Me.C2)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(22, 911)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(368, 56)
        Me.Frame3.TabIndex = 8
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Custom"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(10, 24)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(72, 16)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "First Colour:"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(130, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(80, 16)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Second Colour:"
        '
        'ENO
        '
        Me.ENO.BackColor = System.Drawing.SystemColors.Window
        Me.ENO.Cursor = System.Windows.Forms.Cursors.Default
        Me.ENO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ENO.Location = New System.Drawing.Point(306, 24)
        Me.ENO.Name = "ENO"
        Me.ENO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ENO.Size = New System.Drawing.Size(48, 21)
        Me.ENO.TabIndex = 2
        Me.ENO.Text = "0"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(266, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(40, 16)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "Entry:"
        '
        'C2
        '
        Me.C2.BackColor = System.Drawing.SystemColors.Control
        Me.C2.Cursor = System.Windows.Forms.Cursors.Default
        Me.C2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.C2.Location = New System.Drawing.Point(210, 16)
        Me.C2.Name = "C2"
        Me.C2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.C2.Size = New System.Drawing.Size(40, 27)
        Me.C2.TabIndex = 4
        Me.C2.UseVisualStyleBackColor = False
        '
        'C3
        '
        Me.C3.BackColor = System.Drawing.SystemColors.Control
        Me.C3.Cursor = System.Windows.Forms.Cursors.Default
        Me.C3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.C3.Location = New System.Drawing.Point(324, 842)
        Me.C3.Name = "C3"
        Me.C3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.C3.Size = New System.Drawing.Size(40, 24)
        Me.C3.TabIndex = 9
        Me.C3.UseVisualStyleBackColor = False
        '
        'CommandButton52
        '
        Me.CommandButton52.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton52.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton52.Location = New System.Drawing.Point(392, 842)
        Me.CommandButton52.Name = "CommandButton52"
        Me.CommandButton52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton52.Size = New System.Drawing.Size(200, 32)
        Me.CommandButton52.TabIndex = 10
        Me.CommandButton52.UseVisualStyleBackColor = False
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.Color.White
        Me.Frame11.Controls.Add(Me.CommandButton53)
        Me.Frame11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame11.Location = New System.Drawing.Point(9, 508)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(616, 62)
        Me.Frame11.TabIndex = 16
        Me.Frame11.TabStop = False
        Me.Frame11.Text = "Label Output (Point Selection)"
        '
        'CommandButton53
        '
        Me.CommandButton53.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton53.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton53.Image = Global.SiteLeveller.My.Resources.Resources.Apply
        Me.CommandButton53.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton53.Location = New System.Drawing.Point(466, 17)
        Me.CommandButton53.Name = "CommandButton53"
        Me.CommandButton53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton53.Size = New System.Drawing.Size(130, 36)
        Me.CommandButton53.TabIndex = 4
        Me.CommandButton53.Text = "   Insert Label (s)"
        Me.CommandButton53.UseVisualStyleBackColor = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.SystemColors.Control
        Me.Button14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button14.Image = Global.SiteLeveller.My.Resources.Resources.icon_picker
        Me.Button14.Location = New System.Drawing.Point(767, 267)
        Me.Button14.Name = "Button14"
        Me.Button14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button14.Size = New System.Drawing.Size(27, 24)
        Me.Button14.TabIndex = 83
        Me.Button14.UseVisualStyleBackColor = False
        '
        'Bay_List4
        '
        Me.Bay_List4.BackColor = System.Drawing.SystemColors.Window
        Me.Bay_List4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bay_List4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bay_List4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_List4.Location = New System.Drawing.Point(784, 297)
        Me.Bay_List4.Name = "Bay_List4"
        Me.Bay_List4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_List4.Size = New System.Drawing.Size(487, 21)
        Me.Bay_List4.TabIndex = 0
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.White
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(712, 297)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(72, 16)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "Bay:"
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.White
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(712, 321)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(64, 16)
        Me.Label37.TabIndex = 2
        Me.Label37.Text = "Label Style:"
        '
        'Label_Style_List2
        '
        Me.Label_Style_List2.BackColor = System.Drawing.SystemColors.Window
        Me.Label_Style_List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Style_List2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Style_List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label_Style_List2.Location = New System.Drawing.Point(784, 321)
        Me.Label_Style_List2.Name = "Label_Style_List2"
        Me.Label_Style_List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_Style_List2.Size = New System.Drawing.Size(520, 21)
        Me.Label_Style_List2.TabIndex = 3
        '
        'aUpdate
        '
        Me.aUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.aUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.aUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aUpdate.Location = New System.Drawing.Point(104, 848)
        Me.aUpdate.Name = "aUpdate"
        Me.aUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aUpdate.Size = New System.Drawing.Size(72, 16)
        Me.aUpdate.TabIndex = 12
        Me.aUpdate.Text = "0"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.SystemColors.Control
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(104, 800)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(72, 16)
        Me.Label43.TabIndex = 13
        Me.Label43.Text = "0"
        '
        'cINDEX
        '
        Me.cINDEX.BackColor = System.Drawing.SystemColors.Control
        Me.cINDEX.Cursor = System.Windows.Forms.Cursors.Default
        Me.cINDEX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cINDEX.Location = New System.Drawing.Point(104, 827)
        Me.cINDEX.Name = "cINDEX"
        Me.cINDEX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cINDEX.Size = New System.Drawing.Size(72, 16)
        Me.cINDEX.TabIndex = 14
        Me.cINDEX.Text = "0"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(4, 9)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(673, 642)
        Me.TabControl1.TabIndex = 31
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TabControl2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(665, 616)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Labels"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Location = New System.Drawing.Point(13, 6)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(649, 604)
        Me.TabControl2.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Frame4)
        Me.TabPage5.Controls.Add(Me.Frame11)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(641, 578)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "Output"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Entry_List)
        Me.TabPage6.Controls.Add(Me.GroupBox3)
        Me.TabPage6.Controls.Add(Me.Frame1)
        Me.TabPage6.Controls.Add(Me.Frame2)
        Me.TabPage6.Controls.Add(Me.CommandButton9)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(641, 578)
        Me.TabPage6.TabIndex = 1
        Me.TabPage6.Text = "Styles"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Entry_List
        '
        Me.Entry_List.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader28})
        Me.Entry_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Entry_List.FullRowSelect = True
        Me.Entry_List.Location = New System.Drawing.Point(9, 448)
        Me.Entry_List.Name = "Entry_List"
        Me.Entry_List.Size = New System.Drawing.Size(616, 90)
        Me.Entry_List.TabIndex = 32
        Me.Entry_List.UseCompatibleStateImageBehavior = False
        Me.Entry_List.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Pr."
        Me.ColumnHeader3.Width = 40
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Value"
        Me.ColumnHeader4.Width = 100
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Su."
        Me.ColumnHeader5.Width = 40
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "DP"
        Me.ColumnHeader6.Width = 40
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Condition"
        Me.ColumnHeader7.Width = 150
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Fa."
        Me.ColumnHeader8.Width = 40
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Disp."
        Me.ColumnHeader9.Width = 40
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "R"
        Me.ColumnHeader10.Width = 40
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "G"
        Me.ColumnHeader11.Width = 40
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "B"
        Me.ColumnHeader12.Width = 40
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Text = "Layer"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Text_Style)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Text_Layer)
        Me.GroupBox3.Controls.Add(Me.Text_Height)
        Me.GroupBox3.Controls.Add(Me.lColour)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox3.Location = New System.Drawing.Point(9, 104)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(616, 124)
        Me.GroupBox3.TabIndex = 27
        Me.GroupBox3.TabStop = False
        '
        'CommandButton9
        '
        Me.CommandButton9.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton9.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton9.Image = Global.SiteLeveller.My.Resources.Resources._Erase
        Me.CommandButton9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton9.Location = New System.Drawing.Point(17, 544)
        Me.CommandButton9.Name = "CommandButton9"
        Me.CommandButton9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton9.Size = New System.Drawing.Size(119, 27)
        Me.CommandButton9.TabIndex = 30
        Me.CommandButton9.Text = "   Delete Entry"
        Me.CommandButton9.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TabControl3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(665, 616)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Tables"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.TabPage7)
        Me.TabControl3.Controls.Add(Me.TabPage8)
        Me.TabControl3.Location = New System.Drawing.Point(14, 6)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(645, 601)
        Me.TabControl3.TabIndex = 1
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Frame7)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(637, 575)
        Me.TabPage7.TabIndex = 0
        Me.TabPage7.Text = "Output"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.Color.White
        Me.Frame7.Controls.Add(Me.TStyle1)
        Me.Frame7.Controls.Add(Me.Label2)
        Me.Frame7.Controls.Add(Me.GroupBox1)
        Me.Frame7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(6, 6)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(616, 564)
        Me.Frame7.TabIndex = 1
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "Table Output"
        '
        'TStyle1
        '
        Me.TStyle1.BackColor = System.Drawing.SystemColors.Window
        Me.TStyle1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TStyle1.Location = New System.Drawing.Point(82, 24)
        Me.TStyle1.Name = "TStyle1"
        Me.TStyle1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TStyle1.Size = New System.Drawing.Size(520, 21)
        Me.TStyle1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(10, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Table Style:"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.numsort)
        Me.GroupBox1.Controls.Add(Me.Button12)
        Me.GroupBox1.Controls.Add(Me.Button13)
        Me.GroupBox1.Controls.Add(Me.Preview_Table)
        Me.GroupBox1.Controls.Add(Me.Button11)
        Me.GroupBox1.Controls.Add(Me.TableOutput)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.TBBayList)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.TBSiteList)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(10, 51)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(592, 500)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'numsort
        '
        Me.numsort.AutoSize = True
        Me.numsort.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numsort.Location = New System.Drawing.Point(10, 94)
        Me.numsort.Name = "numsort"
        Me.numsort.Size = New System.Drawing.Size(87, 17)
        Me.numsort.TabIndex = 37
        Me.numsort.Text = "Numeric Sort"
        Me.numsort.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.SystemColors.Control
        Me.Button12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button12.Image = Global.SiteLeveller.My.Resources.Resources.Down
        Me.Button12.Location = New System.Drawing.Point(542, 88)
        Me.Button12.Name = "Button12"
        Me.Button12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button12.Size = New System.Drawing.Size(27, 27)
        Me.Button12.TabIndex = 35
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.SystemColors.Control
        Me.Button13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button13.Image = Global.SiteLeveller.My.Resources.Resources.Up
        Me.Button13.Location = New System.Drawing.Point(509, 88)
        Me.Button13.Name = "Button13"
        Me.Button13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button13.Size = New System.Drawing.Size(27, 27)
        Me.Button13.TabIndex = 36
        Me.Button13.UseVisualStyleBackColor = False
        '
        'Preview_Table
        '
        Me.Preview_Table.AutoSize = True
        Me.Preview_Table.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Preview_Table.Location = New System.Drawing.Point(353, 470)
        Me.Preview_Table.Name = "Preview_Table"
        Me.Preview_Table.Size = New System.Drawing.Size(93, 17)
        Me.Preview_Table.TabIndex = 34
        Me.Preview_Table.Text = "Preview Table"
        Me.Preview_Table.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.SystemColors.Control
        Me.Button11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button11.Image = Global.SiteLeveller.My.Resources.Resources.Report
        Me.Button11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button11.Location = New System.Drawing.Point(198, 464)
        Me.Button11.Name = "Button11"
        Me.Button11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button11.Size = New System.Drawing.Size(142, 27)
        Me.Button11.TabIndex = 33
        Me.Button11.Text = "   Flow Rate Settings"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'TableOutput
        '
        Me.TableOutput.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13})
        Me.TableOutput.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableOutput.FullRowSelect = True
        Me.TableOutput.HideSelection = False
        Me.TableOutput.Location = New System.Drawing.Point(10, 121)
        Me.TableOutput.Name = "TableOutput"
        Me.TableOutput.Size = New System.Drawing.Size(566, 337)
        Me.TableOutput.TabIndex = 32
        Me.TableOutput.UseCompatibleStateImageBehavior = False
        Me.TableOutput.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Bay"
        Me.ColumnHeader13.Width = 200
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Image = Global.SiteLeveller.My.Resources.Resources.Apply
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(457, 464)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(119, 27)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "   Insert Table"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Image = Global.SiteLeveller.My.Resources.Resources._Erase
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(94, 464)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(98, 27)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "   Remove"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button3.Image = Global.SiteLeveller.My.Resources.Resources.Add
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(10, 464)
        Me.Button3.Name = "Button3"
        Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button3.Size = New System.Drawing.Size(78, 27)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "   Add"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'TBBayList
        '
        Me.TBBayList.BackColor = System.Drawing.SystemColors.Window
        Me.TBBayList.Cursor = System.Windows.Forms.Cursors.Default
        Me.TBBayList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBBayList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBBayList.Location = New System.Drawing.Point(58, 48)
        Me.TBBayList.Name = "TBBayList"
        Me.TBBayList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBBayList.Size = New System.Drawing.Size(425, 21)
        Me.TBBayList.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(18, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(32, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Bay:"
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.Control
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button4.Image = Global.SiteLeveller.My.Resources.Resources.Add
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(489, 50)
        Me.Button4.Name = "Button4"
        Me.Button4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button4.Size = New System.Drawing.Size(87, 27)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "   Add All"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.SystemColors.Control
        Me.Button7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button7.Image = Global.SiteLeveller.My.Resources.Resources.Add
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(489, 17)
        Me.Button7.Name = "Button7"
        Me.Button7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button7.Size = New System.Drawing.Size(89, 27)
        Me.Button7.TabIndex = 10
        Me.Button7.Text = "   Add Site"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'TBSiteList
        '
        Me.TBSiteList.BackColor = System.Drawing.SystemColors.Window
        Me.TBSiteList.Cursor = System.Windows.Forms.Cursors.Default
        Me.TBSiteList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSiteList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBSiteList.Location = New System.Drawing.Point(58, 24)
        Me.TBSiteList.Name = "TBSiteList"
        Me.TBSiteList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBSiteList.Size = New System.Drawing.Size(425, 21)
        Me.TBSiteList.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(18, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(32, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Site:"
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.Frame5)
        Me.TabPage8.Controls.Add(Me.Frame6)
        Me.TabPage8.Controls.Add(Me.ACAD_Styles)
        Me.TabPage8.Controls.Add(Me.Label18)
        Me.TabPage8.Controls.Add(Me.Table_Title)
        Me.TabPage8.Controls.Add(Me.Label22)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(637, 575)
        Me.TabPage8.TabIndex = 1
        Me.TabPage8.Text = "Styles"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.White
        Me.Frame5.Controls.Add(Me.aPrefix)
        Me.Frame5.Controls.Add(Me.Label50)
        Me.Frame5.Controls.Add(Me.Cols_List)
        Me.Frame5.Controls.Add(Me.CommandButton23)
        Me.Frame5.Controls.Add(Me.Label19)
        Me.Frame5.Controls.Add(Me.COL_List)
        Me.Frame5.Controls.Add(Me.CommandButton24)
        Me.Frame5.Controls.Add(Me.CommandButton30)
        Me.Frame5.Controls.Add(Me.CommandButton31)
        Me.Frame5.Controls.Add(Me.Label20)
        Me.Frame5.Controls.Add(Me.aHeading)
        Me.Frame5.Controls.Add(Me.COL_Width)
        Me.Frame5.Controls.Add(Me.Label21)
        Me.Frame5.Controls.Add(Me.aSuffix)
        Me.Frame5.Controls.Add(Me.Label26)
        Me.Frame5.Controls.Add(Me.aDP)
        Me.Frame5.Controls.Add(Me.Label27)
        Me.Frame5.Controls.Add(Me.Frame12)
        Me.Frame5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(6, 158)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(616, 408)
        Me.Frame5.TabIndex = 7
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Columns"
        '
        'aPrefix
        '
        Me.aPrefix.AcceptsReturn = True
        Me.aPrefix.BackColor = System.Drawing.SystemColors.Window
        Me.aPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.aPrefix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aPrefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aPrefix.Location = New System.Drawing.Point(214, 99)
        Me.aPrefix.MaxLength = 0
        Me.aPrefix.Name = "aPrefix"
        Me.aPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aPrefix.Size = New System.Drawing.Size(48, 21)
        Me.aPrefix.TabIndex = 34
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.White
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(142, 99)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(64, 16)
        Me.Label50.TabIndex = 35
        Me.Label50.Text = "Prefix:"
        '
        'Cols_List
        '
        Me.Cols_List.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader29})
        Me.Cols_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cols_List.FullRowSelect = True
        Me.Cols_List.Location = New System.Drawing.Point(10, 147)
        Me.Cols_List.Name = "Cols_List"
        Me.Cols_List.Size = New System.Drawing.Size(592, 223)
        Me.Cols_List.TabIndex = 33
        Me.Cols_List.UseCompatibleStateImageBehavior = False
        Me.Cols_List.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Type"
        Me.ColumnHeader14.Width = 120
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Heading"
        Me.ColumnHeader15.Width = 120
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Width"
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Su."
        Me.ColumnHeader17.Width = 40
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "DP"
        Me.ColumnHeader18.Width = 40
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Extra Row"
        Me.ColumnHeader19.Width = 120
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "Pr."
        '
        'CommandButton23
        '
        Me.CommandButton23.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton23.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton23.Image = Global.SiteLeveller.My.Resources.Resources.Add
        Me.CommandButton23.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton23.Location = New System.Drawing.Point(10, 376)
        Me.CommandButton23.Name = "CommandButton23"
        Me.CommandButton23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton23.Size = New System.Drawing.Size(79, 27)
        Me.CommandButton23.TabIndex = 0
        Me.CommandButton23.Text = "  Add"
        Me.CommandButton23.UseVisualStyleBackColor = False
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.White
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(10, 24)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(64, 16)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "Type:"
        '
        'COL_List
        '
        Me.COL_List.BackColor = System.Drawing.SystemColors.Window
        Me.COL_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.COL_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COL_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.COL_List.Location = New System.Drawing.Point(82, 24)
        Me.COL_List.Name = "COL_List"
        Me.COL_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.COL_List.Size = New System.Drawing.Size(520, 21)
        Me.COL_List.TabIndex = 2
        '
        'CommandButton24
        '
        Me.CommandButton24.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton24.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton24.Image = Global.SiteLeveller.My.Resources.Resources._Erase
        Me.CommandButton24.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton24.Location = New System.Drawing.Point(95, 376)
        Me.CommandButton24.Name = "CommandButton24"
        Me.CommandButton24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton24.Size = New System.Drawing.Size(86, 27)
        Me.CommandButton24.TabIndex = 4
        Me.CommandButton24.Text = "   Remove"
        Me.CommandButton24.UseVisualStyleBackColor = False
        '
        'CommandButton30
        '
        Me.CommandButton30.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton30.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton30.Image = Global.SiteLeveller.My.Resources.Resources.Down
        Me.CommandButton30.Location = New System.Drawing.Point(570, 376)
        Me.CommandButton30.Name = "CommandButton30"
        Me.CommandButton30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton30.Size = New System.Drawing.Size(27, 27)
        Me.CommandButton30.TabIndex = 5
        Me.CommandButton30.UseVisualStyleBackColor = False
        '
        'CommandButton31
        '
        Me.CommandButton31.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton31.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton31.Image = Global.SiteLeveller.My.Resources.Resources.Up
        Me.CommandButton31.Location = New System.Drawing.Point(538, 376)
        Me.CommandButton31.Name = "CommandButton31"
        Me.CommandButton31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton31.Size = New System.Drawing.Size(27, 27)
        Me.CommandButton31.TabIndex = 6
        Me.CommandButton31.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.White
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(10, 48)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(64, 16)
        Me.Label20.TabIndex = 7
        Me.Label20.Text = "Heading:"
        '
        'aHeading
        '
        Me.aHeading.AcceptsReturn = True
        Me.aHeading.BackColor = System.Drawing.SystemColors.Window
        Me.aHeading.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.aHeading.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aHeading.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aHeading.Location = New System.Drawing.Point(82, 48)
        Me.aHeading.MaxLength = 0
        Me.aHeading.Name = "aHeading"
        Me.aHeading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aHeading.Size = New System.Drawing.Size(520, 21)
        Me.aHeading.TabIndex = 8
        Me.aHeading.Text = "Number"
        '
        'COL_Width
        '
        Me.COL_Width.AcceptsReturn = True
        Me.COL_Width.BackColor = System.Drawing.SystemColors.Window
        Me.COL_Width.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.COL_Width.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COL_Width.ForeColor = System.Drawing.SystemColors.WindowText
        Me.COL_Width.Location = New System.Drawing.Point(82, 72)
        Me.COL_Width.MaxLength = 0
        Me.COL_Width.Name = "COL_Width"
        Me.COL_Width.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.COL_Width.Size = New System.Drawing.Size(48, 21)
        Me.COL_Width.TabIndex = 9
        Me.COL_Width.Text = "30"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(10, 72)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(64, 16)
        Me.Label21.TabIndex = 10
        Me.Label21.Text = "Width:"
        '
        'aSuffix
        '
        Me.aSuffix.AcceptsReturn = True
        Me.aSuffix.BackColor = System.Drawing.SystemColors.Window
        Me.aSuffix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.aSuffix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aSuffix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aSuffix.Location = New System.Drawing.Point(82, 96)
        Me.aSuffix.MaxLength = 0
        Me.aSuffix.Name = "aSuffix"
        Me.aSuffix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aSuffix.Size = New System.Drawing.Size(48, 21)
        Me.aSuffix.TabIndex = 11
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.White
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(10, 96)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(64, 16)
        Me.Label26.TabIndex = 12
        Me.Label26.Text = "Suffix:"
        '
        'aDP
        '
        Me.aDP.AcceptsReturn = True
        Me.aDP.BackColor = System.Drawing.SystemColors.Window
        Me.aDP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.aDP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aDP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aDP.Location = New System.Drawing.Point(82, 120)
        Me.aDP.MaxLength = 0
        Me.aDP.Name = "aDP"
        Me.aDP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aDP.Size = New System.Drawing.Size(48, 21)
        Me.aDP.TabIndex = 13
        Me.aDP.Text = "2"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.White
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(10, 120)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(64, 16)
        Me.Label27.TabIndex = 14
        Me.Label27.Text = "Value DP:"
        '
        'Frame12
        '
        Me.Frame12.BackColor = System.Drawing.Color.White
        Me.Frame12.Controls.Add(Me.Extra_None)
        Me.Frame12.Controls.Add(Me.Extra_Total)
        Me.Frame12.Controls.Add(Me.Extra_Average)
        Me.Frame12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame12.Location = New System.Drawing.Point(410, 80)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(192, 56)
        Me.Frame12.TabIndex = 15
        Me.Frame12.TabStop = False
        Me.Frame12.Text = "Extra Total/Average Row"
        '
        'Extra_None
        '
        Me.Extra_None.AutoSize = True
        Me.Extra_None.Checked = True
        Me.Extra_None.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Extra_None.Location = New System.Drawing.Point(12, 23)
        Me.Extra_None.Name = "Extra_None"
        Me.Extra_None.Size = New System.Drawing.Size(50, 17)
        Me.Extra_None.TabIndex = 34
        Me.Extra_None.TabStop = True
        Me.Extra_None.Text = "None"
        Me.Extra_None.UseVisualStyleBackColor = True
        '
        'Extra_Total
        '
        Me.Extra_Total.AutoSize = True
        Me.Extra_Total.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Extra_Total.Location = New System.Drawing.Point(68, 23)
        Me.Extra_Total.Name = "Extra_Total"
        Me.Extra_Total.Size = New System.Drawing.Size(49, 17)
        Me.Extra_Total.TabIndex = 35
        Me.Extra_Total.TabStop = True
        Me.Extra_Total.Text = "Total"
        Me.Extra_Total.UseVisualStyleBackColor = True
        '
        'Extra_Average
        '
        Me.Extra_Average.AutoSize = True
        Me.Extra_Average.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Extra_Average.Location = New System.Drawing.Point(123, 23)
        Me.Extra_Average.Name = "Extra_Average"
        Me.Extra_Average.Size = New System.Drawing.Size(66, 17)
        Me.Extra_Average.TabIndex = 36
        Me.Extra_Average.TabStop = True
        Me.Extra_Average.Text = "Average"
        Me.Extra_Average.UseVisualStyleBackColor = True
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.White
        Me.Frame6.Controls.Add(Me.Table_List)
        Me.Frame6.Controls.Add(Me.CommandButton27)
        Me.Frame6.Controls.Add(Me.CommandButton28)
        Me.Frame6.Controls.Add(Me.CommandButton29)
        Me.Frame6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(6, 6)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(616, 88)
        Me.Frame6.TabIndex = 8
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "Table Styles"
        '
        'Table_List
        '
        Me.Table_List.BackColor = System.Drawing.SystemColors.Window
        Me.Table_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Table_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Table_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Table_List.Location = New System.Drawing.Point(10, 24)
        Me.Table_List.Name = "Table_List"
        Me.Table_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Table_List.Size = New System.Drawing.Size(600, 21)
        Me.Table_List.TabIndex = 0
        '
        'CommandButton27
        '
        Me.CommandButton27.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton27.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton27.Image = Global.SiteLeveller.My.Resources.Resources.Save
        Me.CommandButton27.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton27.Location = New System.Drawing.Point(10, 56)
        Me.CommandButton27.Name = "CommandButton27"
        Me.CommandButton27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton27.Size = New System.Drawing.Size(119, 27)
        Me.CommandButton27.TabIndex = 1
        Me.CommandButton27.Text = "  Save Style"
        Me.CommandButton27.UseVisualStyleBackColor = False
        '
        'CommandButton28
        '
        Me.CommandButton28.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton28.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton28.Image = Global.SiteLeveller.My.Resources.Resources.Modify
        Me.CommandButton28.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton28.Location = New System.Drawing.Point(493, 56)
        Me.CommandButton28.Name = "CommandButton28"
        Me.CommandButton28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton28.Size = New System.Drawing.Size(114, 27)
        Me.CommandButton28.TabIndex = 2
        Me.CommandButton28.Text = "   Rename Style"
        Me.CommandButton28.UseVisualStyleBackColor = False
        '
        'CommandButton29
        '
        Me.CommandButton29.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton29.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton29.Image = Global.SiteLeveller.My.Resources.Resources._Erase
        Me.CommandButton29.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton29.Location = New System.Drawing.Point(372, 56)
        Me.CommandButton29.Name = "CommandButton29"
        Me.CommandButton29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton29.Size = New System.Drawing.Size(115, 27)
        Me.CommandButton29.TabIndex = 3
        Me.CommandButton29.Text = "   Delete Style"
        Me.CommandButton29.UseVisualStyleBackColor = False
        '
        'ACAD_Styles
        '
        Me.ACAD_Styles.BackColor = System.Drawing.SystemColors.Window
        Me.ACAD_Styles.Cursor = System.Windows.Forms.Cursors.Default
        Me.ACAD_Styles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ACAD_Styles.Location = New System.Drawing.Point(88, 102)
        Me.ACAD_Styles.Name = "ACAD_Styles"
        Me.ACAD_Styles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ACAD_Styles.Size = New System.Drawing.Size(524, 21)
        Me.ACAD_Styles.TabIndex = 9
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.White
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(6, 102)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(72, 16)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "ACAD Style:"
        '
        'Table_Title
        '
        Me.Table_Title.AcceptsReturn = True
        Me.Table_Title.BackColor = System.Drawing.SystemColors.Window
        Me.Table_Title.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Table_Title.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Table_Title.Location = New System.Drawing.Point(88, 126)
        Me.Table_Title.MaxLength = 0
        Me.Table_Title.Name = "Table_Title"
        Me.Table_Title.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Table_Title.Size = New System.Drawing.Size(120, 21)
        Me.Table_Title.TabIndex = 11
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.White
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(6, 126)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(72, 21)
        Me.Label22.TabIndex = 12
        Me.Label22.Text = "Table Title:"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TabControl4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(665, 616)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Bay Arrows"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabControl4
        '
        Me.TabControl4.Controls.Add(Me.TabPage9)
        Me.TabControl4.Controls.Add(Me.TabPage10)
        Me.TabControl4.Location = New System.Drawing.Point(8, 8)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(649, 604)
        Me.TabControl4.TabIndex = 2
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.Frame10)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(641, 578)
        Me.TabPage9.TabIndex = 0
        Me.TabPage9.Text = "Output"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.Color.White
        Me.Frame10.Controls.Add(Me.BA_List)
        Me.Frame10.Controls.Add(Me.BA_Bay_List)
        Me.Frame10.Controls.Add(Me.CommandButton47)
        Me.Frame10.Controls.Add(Me.Label32)
        Me.Frame10.Controls.Add(Me.Label33)
        Me.Frame10.Controls.Add(Me.Bay_Arrow_List)
        Me.Frame10.Controls.Add(Me.CommandButton48)
        Me.Frame10.Controls.Add(Me.CommandButton49)
        Me.Frame10.Controls.Add(Me.CommandButton51)
        Me.Frame10.Controls.Add(Me.Label42)
        Me.Frame10.Controls.Add(Me.BA_Site_List)
        Me.Frame10.Controls.Add(Me.CommandButton62)
        Me.Frame10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(6, 6)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(616, 560)
        Me.Frame10.TabIndex = 1
        Me.Frame10.TabStop = False
        Me.Frame10.Text = "Bay Arrow Output"
        '
        'BA_List
        '
        Me.BA_List.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader20, Me.ColumnHeader21})
        Me.BA_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_List.FullRowSelect = True
        Me.BA_List.Location = New System.Drawing.Point(10, 115)
        Me.BA_List.Name = "BA_List"
        Me.BA_List.Size = New System.Drawing.Size(590, 407)
        Me.BA_List.TabIndex = 32
        Me.BA_List.UseCompatibleStateImageBehavior = False
        Me.BA_List.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Bay"
        Me.ColumnHeader20.Width = 200
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "Bay Arrow Style"
        Me.ColumnHeader21.Width = 300
        '
        'BA_Bay_List
        '
        Me.BA_Bay_List.BackColor = System.Drawing.SystemColors.Window
        Me.BA_Bay_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.BA_Bay_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_Bay_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BA_Bay_List.Location = New System.Drawing.Point(82, 64)
        Me.BA_Bay_List.Name = "BA_Bay_List"
        Me.BA_Bay_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BA_Bay_List.Size = New System.Drawing.Size(419, 21)
        Me.BA_Bay_List.TabIndex = 0
        '
        'CommandButton47
        '
        Me.CommandButton47.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton47.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton47.Image = Global.SiteLeveller.My.Resources.Resources.Add
        Me.CommandButton47.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton47.Location = New System.Drawing.Point(10, 528)
        Me.CommandButton47.Name = "CommandButton47"
        Me.CommandButton47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton47.Size = New System.Drawing.Size(72, 27)
        Me.CommandButton47.TabIndex = 1
        Me.CommandButton47.Text = "  Add"
        Me.CommandButton47.UseVisualStyleBackColor = False
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.White
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(10, 64)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(72, 16)
        Me.Label32.TabIndex = 2
        Me.Label32.Text = "Bay:"
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.White
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(10, 88)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(64, 16)
        Me.Label33.TabIndex = 3
        Me.Label33.Text = "Arrow Style:"
        '
        'Bay_Arrow_List
        '
        Me.Bay_Arrow_List.BackColor = System.Drawing.SystemColors.Window
        Me.Bay_Arrow_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bay_Arrow_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bay_Arrow_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_Arrow_List.Location = New System.Drawing.Point(82, 88)
        Me.Bay_Arrow_List.Name = "Bay_Arrow_List"
        Me.Bay_Arrow_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_Arrow_List.Size = New System.Drawing.Size(520, 21)
        Me.Bay_Arrow_List.TabIndex = 4
        '
        'CommandButton48
        '
        Me.CommandButton48.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton48.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton48.Image = Global.SiteLeveller.My.Resources.Resources._Erase
        Me.CommandButton48.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton48.Location = New System.Drawing.Point(88, 528)
        Me.CommandButton48.Name = "CommandButton48"
        Me.CommandButton48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton48.Size = New System.Drawing.Size(82, 27)
        Me.CommandButton48.TabIndex = 6
        Me.CommandButton48.Text = "  Remove"
        Me.CommandButton48.UseVisualStyleBackColor = False
        '
        'CommandButton49
        '
        Me.CommandButton49.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton49.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton49.Image = Global.SiteLeveller.My.Resources.Resources.Apply
        Me.CommandButton49.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton49.Location = New System.Drawing.Point(457, 528)
        Me.CommandButton49.Name = "CommandButton49"
        Me.CommandButton49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton49.Size = New System.Drawing.Size(143, 27)
        Me.CommandButton49.TabIndex = 7
        Me.CommandButton49.Text = "  Apply Bay Arrows"
        Me.CommandButton49.UseVisualStyleBackColor = False
        '
        'CommandButton51
        '
        Me.CommandButton51.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton51.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton51.Image = Global.SiteLeveller.My.Resources.Resources.Add
        Me.CommandButton51.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton51.Location = New System.Drawing.Point(507, 58)
        Me.CommandButton51.Name = "CommandButton51"
        Me.CommandButton51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton51.Size = New System.Drawing.Size(93, 27)
        Me.CommandButton51.TabIndex = 8
        Me.CommandButton51.Text = "   Add All"
        Me.CommandButton51.UseVisualStyleBackColor = False
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.White
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(10, 32)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(72, 16)
        Me.Label42.TabIndex = 9
        Me.Label42.Text = "Site:"
        '
        'BA_Site_List
        '
        Me.BA_Site_List.BackColor = System.Drawing.SystemColors.Window
        Me.BA_Site_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.BA_Site_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_Site_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BA_Site_List.Location = New System.Drawing.Point(82, 32)
        Me.BA_Site_List.Name = "BA_Site_List"
        Me.BA_Site_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BA_Site_List.Size = New System.Drawing.Size(419, 21)
        Me.BA_Site_List.TabIndex = 10
        '
        'CommandButton62
        '
        Me.CommandButton62.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton62.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton62.Image = Global.SiteLeveller.My.Resources.Resources.Add
        Me.CommandButton62.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton62.Location = New System.Drawing.Point(507, 25)
        Me.CommandButton62.Name = "CommandButton62"
        Me.CommandButton62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton62.Size = New System.Drawing.Size(93, 27)
        Me.CommandButton62.TabIndex = 11
        Me.CommandButton62.Text = "   Add Site"
        Me.CommandButton62.UseVisualStyleBackColor = False
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.Label48)
        Me.TabPage10.Controls.Add(Me.Label47)
        Me.TabPage10.Controls.Add(Me.Label25)
        Me.TabPage10.Controls.Add(Me.Label3)
        Me.TabPage10.Controls.Add(Me.Block_List3)
        Me.TabPage10.Controls.Add(Me.Block_List2)
        Me.TabPage10.Controls.Add(Me.Block_List4)
        Me.TabPage10.Controls.Add(Me.Block_List)
        Me.TabPage10.Controls.Add(Me.Attribute_List)
        Me.TabPage10.Controls.Add(Me.Frame9)
        Me.TabPage10.Controls.Add(Me.Label28)
        Me.TabPage10.Controls.Add(Me.aAttributes)
        Me.TabPage10.Controls.Add(Me.Label29)
        Me.TabPage10.Controls.Add(Me.aaDP)
        Me.TabPage10.Controls.Add(Me.Label30)
        Me.TabPage10.Controls.Add(Me.aaSuffix)
        Me.TabPage10.Controls.Add(Me.aVariables)
        Me.TabPage10.Controls.Add(Me.aaPrefix)
        Me.TabPage10.Controls.Add(Me.Label31)
        Me.TabPage10.Controls.Add(Me.CommandButton45)
        Me.TabPage10.Controls.Add(Me.CommandButton46)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(641, 578)
        Me.TabPage10.TabIndex = 1
        Me.TabPage10.Text = "Styles"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.White
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(286, 134)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(62, 21)
        Me.Label48.TabIndex = 42
        Me.Label48.Text = "(Range 2)"
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.White
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(128, 181)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(62, 21)
        Me.Label47.TabIndex = 41
        Me.Label47.Text = "(Range 3)"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.White
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(286, 221)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(56, 21)
        Me.Label25.TabIndex = 40
        Me.Label25.Text = "(Range 4)"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(439, 181)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(59, 21)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "(Range 1)"
        '
        'Block_List3
        '
        Me.Block_List3.BackColor = System.Drawing.SystemColors.Window
        Me.Block_List3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Block_List3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Block_List3.Location = New System.Drawing.Point(95, 157)
        Me.Block_List3.Name = "Block_List3"
        Me.Block_List3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Block_List3.Size = New System.Drawing.Size(149, 21)
        Me.Block_List3.TabIndex = 38
        '
        'Block_List2
        '
        Me.Block_List2.BackColor = System.Drawing.SystemColors.Window
        Me.Block_List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Block_List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Block_List2.Location = New System.Drawing.Point(249, 107)
        Me.Block_List2.Name = "Block_List2"
        Me.Block_List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Block_List2.Size = New System.Drawing.Size(149, 21)
        Me.Block_List2.TabIndex = 37
        '
        'Block_List4
        '
        Me.Block_List4.BackColor = System.Drawing.SystemColors.Window
        Me.Block_List4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Block_List4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Block_List4.Location = New System.Drawing.Point(249, 197)
        Me.Block_List4.Name = "Block_List4"
        Me.Block_List4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Block_List4.Size = New System.Drawing.Size(149, 21)
        Me.Block_List4.TabIndex = 36
        '
        'Block_List
        '
        Me.Block_List.BackColor = System.Drawing.SystemColors.Window
        Me.Block_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Block_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Block_List.Location = New System.Drawing.Point(407, 157)
        Me.Block_List.Name = "Block_List"
        Me.Block_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Block_List.Size = New System.Drawing.Size(149, 21)
        Me.Block_List.TabIndex = 17
        '
        'Attribute_List
        '
        Me.Attribute_List.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26})
        Me.Attribute_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Attribute_List.FullRowSelect = True
        Me.Attribute_List.Location = New System.Drawing.Point(16, 334)
        Me.Attribute_List.Name = "Attribute_List"
        Me.Attribute_List.Size = New System.Drawing.Size(592, 202)
        Me.Attribute_List.TabIndex = 34
        Me.Attribute_List.UseCompatibleStateImageBehavior = False
        Me.Attribute_List.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Attribute"
        Me.ColumnHeader22.Width = 120
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "Prefix"
        Me.ColumnHeader23.Width = 120
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "Value"
        Me.ColumnHeader24.Width = 120
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "Suffix"
        Me.ColumnHeader25.Width = 100
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "DP"
        Me.ColumnHeader26.Width = 100
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.Color.White
        Me.Frame9.Controls.Add(Me.Bay_Arrows_List)
        Me.Frame9.Controls.Add(Me.CommandButton42)
        Me.Frame9.Controls.Add(Me.CommandButton43)
        Me.Frame9.Controls.Add(Me.CommandButton44)
        Me.Frame9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame9.Location = New System.Drawing.Point(6, 6)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(616, 88)
        Me.Frame9.TabIndex = 16
        Me.Frame9.TabStop = False
        Me.Frame9.Text = "Bay Arrow Styles"
        '
        'Bay_Arrows_List
        '
        Me.Bay_Arrows_List.BackColor = System.Drawing.SystemColors.Window
        Me.Bay_Arrows_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bay_Arrows_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bay_Arrows_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_Arrows_List.Location = New System.Drawing.Point(10, 24)
        Me.Bay_Arrows_List.Name = "Bay_Arrows_List"
        Me.Bay_Arrows_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_Arrows_List.Size = New System.Drawing.Size(600, 21)
        Me.Bay_Arrows_List.TabIndex = 0
        '
        'CommandButton42
        '
        Me.CommandButton42.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton42.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton42.Image = Global.SiteLeveller.My.Resources.Resources.Save
        Me.CommandButton42.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton42.Location = New System.Drawing.Point(10, 56)
        Me.CommandButton42.Name = "CommandButton42"
        Me.CommandButton42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton42.Size = New System.Drawing.Size(111, 27)
        Me.CommandButton42.TabIndex = 1
        Me.CommandButton42.Text = "   Save Style"
        Me.CommandButton42.UseVisualStyleBackColor = False
        '
        'CommandButton43
        '
        Me.CommandButton43.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton43.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton43.Image = Global.SiteLeveller.My.Resources.Resources.Modify
        Me.CommandButton43.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton43.Location = New System.Drawing.Point(498, 56)
        Me.CommandButton43.Name = "CommandButton43"
        Me.CommandButton43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton43.Size = New System.Drawing.Size(110, 27)
        Me.CommandButton43.TabIndex = 2
        Me.CommandButton43.Text = "   Rename Style"
        Me.CommandButton43.UseVisualStyleBackColor = False
        '
        'CommandButton44
        '
        Me.CommandButton44.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton44.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton44.Image = Global.SiteLeveller.My.Resources.Resources._Erase
        Me.CommandButton44.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton44.Location = New System.Drawing.Point(382, 56)
        Me.CommandButton44.Name = "CommandButton44"
        Me.CommandButton44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton44.Size = New System.Drawing.Size(110, 27)
        Me.CommandButton44.TabIndex = 3
        Me.CommandButton44.Text = "   Delete Style"
        Me.CommandButton44.UseVisualStyleBackColor = False
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.White
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(20, 110)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(92, 21)
        Me.Label28.TabIndex = 18
        Me.Label28.Text = "AutoCAD Block:"
        '
        'aAttributes
        '
        Me.aAttributes.BackColor = System.Drawing.SystemColors.Window
        Me.aAttributes.Cursor = System.Windows.Forms.Cursors.Default
        Me.aAttributes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aAttributes.Location = New System.Drawing.Point(108, 253)
        Me.aAttributes.Name = "aAttributes"
        Me.aAttributes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aAttributes.Size = New System.Drawing.Size(168, 21)
        Me.aAttributes.TabIndex = 19
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.White
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(20, 253)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(56, 21)
        Me.Label29.TabIndex = 20
        Me.Label29.Text = "Attribute:"
        '
        'aaDP
        '
        Me.aaDP.AcceptsReturn = True
        Me.aaDP.BackColor = System.Drawing.SystemColors.Window
        Me.aaDP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.aaDP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aaDP.Location = New System.Drawing.Point(108, 301)
        Me.aaDP.MaxLength = 0
        Me.aaDP.Name = "aaDP"
        Me.aaDP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aaDP.Size = New System.Drawing.Size(64, 21)
        Me.aaDP.TabIndex = 21
        Me.aaDP.Text = "2"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.White
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(20, 301)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(82, 21)
        Me.Label30.TabIndex = 22
        Me.Label30.Text = "Decimal Places:"
        '
        'aaSuffix
        '
        Me.aaSuffix.AcceptsReturn = True
        Me.aaSuffix.BackColor = System.Drawing.SystemColors.Window
        Me.aaSuffix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.aaSuffix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aaSuffix.Location = New System.Drawing.Point(460, 277)
        Me.aaSuffix.MaxLength = 0
        Me.aaSuffix.Name = "aaSuffix"
        Me.aaSuffix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aaSuffix.Size = New System.Drawing.Size(144, 21)
        Me.aaSuffix.TabIndex = 23
        '
        'aVariables
        '
        Me.aVariables.BackColor = System.Drawing.SystemColors.Window
        Me.aVariables.Cursor = System.Windows.Forms.Cursors.Default
        Me.aVariables.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aVariables.Location = New System.Drawing.Point(260, 277)
        Me.aVariables.Name = "aVariables"
        Me.aVariables.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aVariables.Size = New System.Drawing.Size(192, 21)
        Me.aVariables.TabIndex = 24
        '
        'aaPrefix
        '
        Me.aaPrefix.AcceptsReturn = True
        Me.aaPrefix.BackColor = System.Drawing.SystemColors.Window
        Me.aaPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.aaPrefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aaPrefix.Location = New System.Drawing.Point(108, 277)
        Me.aaPrefix.MaxLength = 0
        Me.aaPrefix.Name = "aaPrefix"
        Me.aaPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aaPrefix.Size = New System.Drawing.Size(144, 21)
        Me.aaPrefix.TabIndex = 25
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.White
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(20, 277)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(56, 21)
        Me.Label31.TabIndex = 26
        Me.Label31.Text = "Value:"
        '
        'CommandButton45
        '
        Me.CommandButton45.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton45.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton45.Image = Global.SiteLeveller.My.Resources.Resources._Erase
        Me.CommandButton45.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton45.Location = New System.Drawing.Point(96, 542)
        Me.CommandButton45.Name = "CommandButton45"
        Me.CommandButton45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton45.Size = New System.Drawing.Size(94, 27)
        Me.CommandButton45.TabIndex = 27
        Me.CommandButton45.Text = "   Remove"
        Me.CommandButton45.UseVisualStyleBackColor = False
        '
        'CommandButton46
        '
        Me.CommandButton46.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton46.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton46.Image = Global.SiteLeveller.My.Resources.Resources.Add
        Me.CommandButton46.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton46.Location = New System.Drawing.Point(14, 542)
        Me.CommandButton46.Name = "CommandButton46"
        Me.CommandButton46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton46.Size = New System.Drawing.Size(76, 27)
        Me.CommandButton46.TabIndex = 28
        Me.CommandButton46.Text = "  Add"
        Me.CommandButton46.UseVisualStyleBackColor = False
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.ProgressBar1)
        Me.TabPage4.Controls.Add(Me.Frame13)
        Me.TabPage4.Controls.Add(Me.Frame14)
        Me.TabPage4.Controls.Add(Me.CommandButton56)
        Me.TabPage4.Controls.Add(Me.CommandButton61)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(665, 616)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Batch Report"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(132, 579)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(348, 27)
        Me.ProgressBar1.TabIndex = 8
        '
        'Frame13
        '
        Me.Frame13.BackColor = System.Drawing.Color.White
        Me.Frame13.Controls.Add(Me.IncludeBF)
        Me.Frame13.Controls.Add(Me.BR_List)
        Me.Frame13.Controls.Add(Me.BR_Bay_List)
        Me.Frame13.Controls.Add(Me.CommandButton54)
        Me.Frame13.Controls.Add(Me.Label38)
        Me.Frame13.Controls.Add(Me.CommandButton57)
        Me.Frame13.Controls.Add(Me.CommandButton58)
        Me.Frame13.Controls.Add(Me.CommandButton65)
        Me.Frame13.Controls.Add(Me.BR_Site_List)
        Me.Frame13.Controls.Add(Me.Label46)
        Me.Frame13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame13.Location = New System.Drawing.Point(12, 10)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame13.Size = New System.Drawing.Size(616, 376)
        Me.Frame13.TabIndex = 4
        Me.Frame13.TabStop = False
        Me.Frame13.Text = "Select Bays"
        '
        'BR_List
        '
        Me.BR_List.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader27})
        Me.BR_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BR_List.FullRowSelect = True
        Me.BR_List.Location = New System.Drawing.Point(10, 99)
        Me.BR_List.Name = "BR_List"
        Me.BR_List.Size = New System.Drawing.Size(590, 234)
        Me.BR_List.TabIndex = 33
        Me.BR_List.UseCompatibleStateImageBehavior = False
        Me.BR_List.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "Bay"
        Me.ColumnHeader27.Width = 200
        '
        'BR_Bay_List
        '
        Me.BR_Bay_List.BackColor = System.Drawing.SystemColors.Window
        Me.BR_Bay_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.BR_Bay_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BR_Bay_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BR_Bay_List.Location = New System.Drawing.Point(82, 72)
        Me.BR_Bay_List.Name = "BR_Bay_List"
        Me.BR_Bay_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BR_Bay_List.Size = New System.Drawing.Size(423, 21)
        Me.BR_Bay_List.TabIndex = 0
        '
        'CommandButton54
        '
        Me.CommandButton54.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton54.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton54.Image = Global.SiteLeveller.My.Resources.Resources.Add
        Me.CommandButton54.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton54.Location = New System.Drawing.Point(10, 344)
        Me.CommandButton54.Name = "CommandButton54"
        Me.CommandButton54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton54.Size = New System.Drawing.Size(74, 27)
        Me.CommandButton54.TabIndex = 1
        Me.CommandButton54.Text = "  Add"
        Me.CommandButton54.UseVisualStyleBackColor = False
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.White
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(10, 72)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(48, 21)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "Bay:"
        '
        'CommandButton57
        '
        Me.CommandButton57.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton57.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton57.Image = Global.SiteLeveller.My.Resources.Resources.Add
        Me.CommandButton57.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton57.Location = New System.Drawing.Point(511, 65)
        Me.CommandButton57.Name = "CommandButton57"
        Me.CommandButton57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton57.Size = New System.Drawing.Size(89, 27)
        Me.CommandButton57.TabIndex = 4
        Me.CommandButton57.Text = "   Add All"
        Me.CommandButton57.UseVisualStyleBackColor = False
        '
        'CommandButton58
        '
        Me.CommandButton58.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton58.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton58.Image = Global.SiteLeveller.My.Resources.Resources._Erase
        Me.CommandButton58.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton58.Location = New System.Drawing.Point(90, 344)
        Me.CommandButton58.Name = "CommandButton58"
        Me.CommandButton58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton58.Size = New System.Drawing.Size(86, 27)
        Me.CommandButton58.TabIndex = 5
        Me.CommandButton58.Text = "  Remove"
        Me.CommandButton58.UseVisualStyleBackColor = False
        '
        'CommandButton65
        '
        Me.CommandButton65.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton65.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton65.Image = Global.SiteLeveller.My.Resources.Resources.Add
        Me.CommandButton65.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton65.Location = New System.Drawing.Point(511, 33)
        Me.CommandButton65.Name = "CommandButton65"
        Me.CommandButton65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton65.Size = New System.Drawing.Size(91, 27)
        Me.CommandButton65.TabIndex = 6
        Me.CommandButton65.Text = "   Add Site"
        Me.CommandButton65.UseVisualStyleBackColor = False
        '
        'BR_Site_List
        '
        Me.BR_Site_List.BackColor = System.Drawing.SystemColors.Window
        Me.BR_Site_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.BR_Site_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BR_Site_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BR_Site_List.Location = New System.Drawing.Point(82, 40)
        Me.BR_Site_List.Name = "BR_Site_List"
        Me.BR_Site_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BR_Site_List.Size = New System.Drawing.Size(423, 21)
        Me.BR_Site_List.TabIndex = 7
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.White
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(10, 40)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(32, 16)
        Me.Label46.TabIndex = 8
        Me.Label46.Text = "Site:"
        '
        'Frame14
        '
        Me.Frame14.BackColor = System.Drawing.Color.White
        Me.Frame14.Controls.Add(Me.Label39)
        Me.Frame14.Controls.Add(Me.CommandButton59)
        Me.Frame14.Controls.Add(Me.CommandButton60)
        Me.Frame14.Controls.Add(Me.Alternate_Grade)
        Me.Frame14.Controls.Add(Me.Label40)
        Me.Frame14.Controls.Add(Me.Label41)
        Me.Frame14.Controls.Add(Me.aGrade_List)
        Me.Frame14.Controls.Add(Me.Alternate_Grades_List)
        Me.Frame14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame14.Location = New System.Drawing.Point(12, 394)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(616, 176)
        Me.Frame14.TabIndex = 6
        Me.Frame14.TabStop = False
        Me.Frame14.Text = "Alternate Grades"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.White
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(330, 32)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(90, 16)
        Me.Label39.TabIndex = 0
        Me.Label39.Text = "Alternate Grade:"
        '
        'CommandButton59
        '
        Me.CommandButton59.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton59.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton59.Image = Global.SiteLeveller.My.Resources.Resources._Erase
        Me.CommandButton59.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton59.Location = New System.Drawing.Point(10, 144)
        Me.CommandButton59.Name = "CommandButton59"
        Me.CommandButton59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton59.Size = New System.Drawing.Size(93, 27)
        Me.CommandButton59.TabIndex = 2
        Me.CommandButton59.Text = "  Remove"
        Me.CommandButton59.UseVisualStyleBackColor = False
        '
        'CommandButton60
        '
        Me.CommandButton60.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton60.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton60.Image = Global.SiteLeveller.My.Resources.Resources.Add
        Me.CommandButton60.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton60.Location = New System.Drawing.Point(524, 20)
        Me.CommandButton60.Name = "CommandButton60"
        Me.CommandButton60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton60.Size = New System.Drawing.Size(82, 27)
        Me.CommandButton60.TabIndex = 3
        Me.CommandButton60.Text = "  Add"
        Me.CommandButton60.UseVisualStyleBackColor = False
        '
        'Alternate_Grade
        '
        Me.Alternate_Grade.AcceptsReturn = True
        Me.Alternate_Grade.BackColor = System.Drawing.SystemColors.Window
        Me.Alternate_Grade.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Alternate_Grade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Alternate_Grade.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Alternate_Grade.Location = New System.Drawing.Point(426, 24)
        Me.Alternate_Grade.MaxLength = 0
        Me.Alternate_Grade.Name = "Alternate_Grade"
        Me.Alternate_Grade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Alternate_Grade.Size = New System.Drawing.Size(56, 21)
        Me.Alternate_Grade.TabIndex = 4
        Me.Alternate_Grade.Text = "0.13"
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.White
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(490, 32)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(16, 16)
        Me.Label40.TabIndex = 5
        Me.Label40.Text = "%"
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
        Me.Label41.Size = New System.Drawing.Size(66, 19)
        Me.Label41.TabIndex = 6
        Me.Label41.Text = "Grade List:"
        '
        'aGrade_List
        '
        Me.aGrade_List.BackColor = System.Drawing.SystemColors.Window
        Me.aGrade_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.aGrade_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aGrade_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aGrade_List.Location = New System.Drawing.Point(90, 24)
        Me.aGrade_List.Name = "aGrade_List"
        Me.aGrade_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aGrade_List.Size = New System.Drawing.Size(224, 21)
        Me.aGrade_List.TabIndex = 7
        '
        'Alternate_Grades_List
        '
        Me.Alternate_Grades_List.BackColor = System.Drawing.SystemColors.Window
        Me.Alternate_Grades_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Alternate_Grades_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Alternate_Grades_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Alternate_Grades_List.Location = New System.Drawing.Point(10, 56)
        Me.Alternate_Grades_List.Name = "Alternate_Grades_List"
        Me.Alternate_Grades_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Alternate_Grades_List.Size = New System.Drawing.Size(596, 82)
        Me.Alternate_Grades_List.TabIndex = 1
        '
        'CommandButton56
        '
        Me.CommandButton56.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton56.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton56.Image = Global.SiteLeveller.My.Resources.Resources.Apply
        Me.CommandButton56.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton56.Location = New System.Drawing.Point(491, 579)
        Me.CommandButton56.Name = "CommandButton56"
        Me.CommandButton56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton56.Size = New System.Drawing.Size(137, 27)
        Me.CommandButton56.TabIndex = 5
        Me.CommandButton56.Text = "  Output Report"
        Me.CommandButton56.UseVisualStyleBackColor = False
        '
        'CommandButton61
        '
        Me.CommandButton61.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton61.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton61.Image = Global.SiteLeveller.My.Resources.Resources.Report
        Me.CommandButton61.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton61.Location = New System.Drawing.Point(12, 579)
        Me.CommandButton61.Name = "CommandButton61"
        Me.CommandButton61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton61.Size = New System.Drawing.Size(114, 27)
        Me.CommandButton61.TabIndex = 7
        Me.CommandButton61.Text = "  View Report"
        Me.CommandButton61.UseVisualStyleBackColor = False
        '
        'aCSV
        '
        Me.aCSV.AutoSize = True
        Me.aCSV.Location = New System.Drawing.Point(788, 490)
        Me.aCSV.Name = "aCSV"
        Me.aCSV.Size = New System.Drawing.Size(45, 17)
        Me.aCSV.TabIndex = 34
        Me.aCSV.Text = "CSV"
        Me.aCSV.UseVisualStyleBackColor = True
        Me.aCSV.Visible = False
        '
        'TBOutputCSV
        '
        Me.TBOutputCSV.BackColor = System.Drawing.Color.White
        Me.TBOutputCSV.Cursor = System.Windows.Forms.Cursors.Default
        Me.TBOutputCSV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBOutputCSV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TBOutputCSV.Location = New System.Drawing.Point(555, 708)
        Me.TBOutputCSV.Name = "TBOutputCSV"
        Me.TBOutputCSV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBOutputCSV.Size = New System.Drawing.Size(116, 22)
        Me.TBOutputCSV.TabIndex = 9
        Me.TBOutputCSV.Text = "Output CSV"
        Me.TBOutputCSV.UseVisualStyleBackColor = False
        Me.TBOutputCSV.Visible = False
        '
        'Table_Style_List2
        '
        Me.Table_Style_List2.BackColor = System.Drawing.SystemColors.Window
        Me.Table_Style_List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Table_Style_List2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Table_Style_List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Table_Style_List2.Location = New System.Drawing.Point(82, 24)
        Me.Table_Style_List2.Name = "Table_Style_List2"
        Me.Table_Style_List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Table_Style_List2.Size = New System.Drawing.Size(520, 21)
        Me.Table_Style_List2.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(10, 24)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(72, 16)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "Table Style:"
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me.CommandButton34)
        Me.Frame8.Controls.Add(Me.CommandButton33)
        Me.Frame8.Controls.Add(Me.CommandButton32)
        Me.Frame8.Controls.Add(Me.Table_Output)
        Me.Frame8.Controls.Add(Me.Bay_List2)
        Me.Frame8.Controls.Add(Me.Label24)
        Me.Frame8.Controls.Add(Me.CommandButton36)
        Me.Frame8.Controls.Add(Me.CommandButton39)
        Me.Frame8.Controls.Add(Me.CommandButton40)
        Me.Frame8.Controls.Add(Me.Output_CSV)
        Me.Frame8.Controls.Add(Me.CommandButton64)
        Me.Frame8.Controls.Add(Me.Table_Site_List)
        Me.Frame8.Controls.Add(Me.Label45)
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(10, 56)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(592, 496)
        Me.Frame8.TabIndex = 2
        Me.Frame8.TabStop = False
        '
        'CommandButton34
        '
        Me.CommandButton34.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton34.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton34.Location = New System.Drawing.Point(410, 464)
        Me.CommandButton34.Name = "CommandButton34"
        Me.CommandButton34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton34.Size = New System.Drawing.Size(168, 27)
        Me.CommandButton34.TabIndex = 0
        Me.CommandButton34.Text = "   Insert Table"
        Me.CommandButton34.UseVisualStyleBackColor = False
        '
        'CommandButton33
        '
        Me.CommandButton33.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton33.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton33.Location = New System.Drawing.Point(106, 464)
        Me.CommandButton33.Name = "CommandButton33"
        Me.CommandButton33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton33.Size = New System.Drawing.Size(96, 27)
        Me.CommandButton33.TabIndex = 1
        Me.CommandButton33.Text = "   Remove"
        Me.CommandButton33.UseVisualStyleBackColor = False
        '
        'CommandButton32
        '
        Me.CommandButton32.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton32.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton32.Location = New System.Drawing.Point(10, 464)
        Me.CommandButton32.Name = "CommandButton32"
        Me.CommandButton32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton32.Size = New System.Drawing.Size(96, 27)
        Me.CommandButton32.TabIndex = 2
        Me.CommandButton32.Text = "   Add"
        Me.CommandButton32.UseVisualStyleBackColor = False
        '
        'Table_Output
        '
        Me.Table_Output.BackColor = System.Drawing.Color.Red
        Me.Table_Output.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table_Output.Cursor = System.Windows.Forms.Cursors.Default
        Me.Table_Output.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Table_Output.Location = New System.Drawing.Point(10, 88)
        Me.Table_Output.Name = "Table_Output"
        Me.Table_Output.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Table_Output.Size = New System.Drawing.Size(568, 368)
        Me.Table_Output.TabIndex = 3
        Me.Table_Output.Text = "Table_Output - ListView"
        Me.Table_Output.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Bay_List2
        '
        Me.Bay_List2.BackColor = System.Drawing.SystemColors.Window
        Me.Bay_List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bay_List2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bay_List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_List2.Location = New System.Drawing.Point(58, 48)
        Me.Bay_List2.Name = "Bay_List2"
        Me.Bay_List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_List2.Size = New System.Drawing.Size(376, 21)
        Me.Bay_List2.TabIndex = 4
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(18, 48)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(32, 16)
        Me.Label24.TabIndex = 5
        Me.Label24.Text = "Bay:"
        '
        'CommandButton36
        '
        Me.CommandButton36.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton36.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton36.Location = New System.Drawing.Point(442, 48)
        Me.CommandButton36.Name = "CommandButton36"
        Me.CommandButton36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton36.Size = New System.Drawing.Size(134, 27)
        Me.CommandButton36.TabIndex = 6
        Me.CommandButton36.Text = "   Add All"
        Me.CommandButton36.UseVisualStyleBackColor = False
        '
        'CommandButton39
        '
        Me.CommandButton39.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton39.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton39.Location = New System.Drawing.Point(242, 464)
        Me.CommandButton39.Name = "CommandButton39"
        Me.CommandButton39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton39.Size = New System.Drawing.Size(27, 27)
        Me.CommandButton39.TabIndex = 7
        Me.CommandButton39.UseVisualStyleBackColor = False
        '
        'CommandButton40
        '
        Me.CommandButton40.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton40.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton40.Location = New System.Drawing.Point(210, 464)
        Me.CommandButton40.Name = "CommandButton40"
        Me.CommandButton40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton40.Size = New System.Drawing.Size(27, 27)
        Me.CommandButton40.TabIndex = 8
        Me.CommandButton40.UseVisualStyleBackColor = False
        '
        'Output_CSV
        '
        Me.Output_CSV.BackColor = System.Drawing.SystemColors.Control
        Me.Output_CSV.Cursor = System.Windows.Forms.Cursors.Default
        Me.Output_CSV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Output_CSV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Output_CSV.Location = New System.Drawing.Point(322, 472)
        Me.Output_CSV.Name = "Output_CSV"
        Me.Output_CSV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Output_CSV.Size = New System.Drawing.Size(80, 22)
        Me.Output_CSV.TabIndex = 9
        Me.Output_CSV.Text = "Output CSV"
        Me.Output_CSV.UseVisualStyleBackColor = False
        '
        'CommandButton64
        '
        Me.CommandButton64.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton64.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton64.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton64.Location = New System.Drawing.Point(442, 16)
        Me.CommandButton64.Name = "CommandButton64"
        Me.CommandButton64.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton64.Size = New System.Drawing.Size(134, 27)
        Me.CommandButton64.TabIndex = 10
        Me.CommandButton64.Text = "   Add Site"
        Me.CommandButton64.UseVisualStyleBackColor = False
        '
        'Table_Site_List
        '
        Me.Table_Site_List.BackColor = System.Drawing.SystemColors.Window
        Me.Table_Site_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Table_Site_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Table_Site_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Table_Site_List.Location = New System.Drawing.Point(58, 24)
        Me.Table_Site_List.Name = "Table_Site_List"
        Me.Table_Site_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Table_Site_List.Size = New System.Drawing.Size(376, 21)
        Me.Table_Site_List.TabIndex = 11
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.SystemColors.Control
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(18, 24)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(32, 16)
        Me.Label45.TabIndex = 12
        Me.Label45.Text = "Site:"
        '
        'zPgroup
        '
        Me.zPgroup.BackColor = System.Drawing.SystemColors.Control
        Me.zPgroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.zPgroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.zPgroup.Location = New System.Drawing.Point(229, 800)
        Me.zPgroup.Name = "zPgroup"
        Me.zPgroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.zPgroup.Size = New System.Drawing.Size(72, 16)
        Me.zPgroup.TabIndex = 35
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.SystemColors.Control
        Me.Button10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button10.Image = Global.SiteLeveller.My.Resources.Resources._Erase
        Me.Button10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button10.Location = New System.Drawing.Point(453, 657)
        Me.Button10.Name = "Button10"
        Me.Button10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button10.Size = New System.Drawing.Size(35, 34)
        Me.Button10.TabIndex = 34
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.SystemColors.Control
        Me.Button9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button9.Image = Global.SiteLeveller.My.Resources.Resources.Create
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button9.Location = New System.Drawing.Point(494, 657)
        Me.Button9.Name = "Button9"
        Me.Button9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button9.Size = New System.Drawing.Size(33, 34)
        Me.Button9.TabIndex = 33
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.SystemColors.Control
        Me.Button8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button8.Image = Global.SiteLeveller.My.Resources.Resources.Apply
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button8.Location = New System.Drawing.Point(533, 656)
        Me.Button8.Name = "Button8"
        Me.Button8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button8.Size = New System.Drawing.Size(107, 35)
        Me.Button8.TabIndex = 32
        Me.Button8.Text = "   Apply All"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'CommandButton5
        '
        Me.CommandButton5.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton5.Image = Global.SiteLeveller.My.Resources.Resources._Exit
        Me.CommandButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton5.Location = New System.Drawing.Point(4, 657)
        Me.CommandButton5.Name = "CommandButton5"
        Me.CommandButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton5.Size = New System.Drawing.Size(92, 32)
        Me.CommandButton5.TabIndex = 1
        Me.CommandButton5.Text = "   Close"
        Me.CommandButton5.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.SystemColors.Control
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button5.Image = Global.SiteLeveller.My.Resources.Resources.Down
        Me.Button5.Location = New System.Drawing.Point(264, 749)
        Me.Button5.Name = "Button5"
        Me.Button5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button5.Size = New System.Drawing.Size(27, 27)
        Me.Button5.TabIndex = 7
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.SystemColors.Control
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button6.Image = Global.SiteLeveller.My.Resources.Resources.Up
        Me.Button6.Location = New System.Drawing.Point(232, 749)
        Me.Button6.Name = "Button6"
        Me.Button6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button6.Size = New System.Drawing.Size(27, 27)
        Me.Button6.TabIndex = 8
        Me.Button6.UseVisualStyleBackColor = False
        '
        'CommandButton11
        '
        Me.CommandButton11.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton11.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton11.Image = Global.SiteLeveller.My.Resources.Resources.Repair
        Me.CommandButton11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton11.Location = New System.Drawing.Point(328, 736)
        Me.CommandButton11.Name = "CommandButton11"
        Me.CommandButton11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton11.Size = New System.Drawing.Size(104, 27)
        Me.CommandButton11.TabIndex = 9
        Me.CommandButton11.Text = "    Edit Entry"
        Me.CommandButton11.UseVisualStyleBackColor = False
        '
        'CommandButton21
        '
        Me.CommandButton21.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton21.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton21.Image = Global.SiteLeveller.My.Resources.Resources.Calculator
        Me.CommandButton21.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton21.Location = New System.Drawing.Point(646, 656)
        Me.CommandButton21.Name = "CommandButton21"
        Me.CommandButton21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton21.Size = New System.Drawing.Size(30, 34)
        Me.CommandButton21.TabIndex = 11
        Me.CommandButton21.UseVisualStyleBackColor = False
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(858, 557)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(119, 35)
        Me.Button15.TabIndex = 84
        Me.Button15.Text = "New Insert Label"
        Me.Button15.UseVisualStyleBackColor = True
        Me.Button15.Visible = False
        '
        'Bay_SelectedList
        '
        Me.Bay_SelectedList.FormattingEnabled = True
        Me.Bay_SelectedList.Location = New System.Drawing.Point(749, 357)
        Me.Bay_SelectedList.Name = "Bay_SelectedList"
        Me.Bay_SelectedList.Size = New System.Drawing.Size(186, 17)
        Me.Bay_SelectedList.TabIndex = 85
        Me.Bay_SelectedList.Visible = False
        '
        'IncludeBF
        '
        Me.IncludeBF.BackColor = System.Drawing.Color.White
        Me.IncludeBF.Checked = True
        Me.IncludeBF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.IncludeBF.Cursor = System.Windows.Forms.Cursors.Default
        Me.IncludeBF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IncludeBF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IncludeBF.Location = New System.Drawing.Point(493, 344)
        Me.IncludeBF.Name = "IncludeBF"
        Me.IncludeBF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IncludeBF.Size = New System.Drawing.Size(106, 24)
        Me.IncludeBF.TabIndex = 34
        Me.IncludeBF.Text = "Include Best Fit"
        Me.IncludeBF.UseVisualStyleBackColor = False
        '
        'Outputs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(681, 697)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Bay_SelectedList)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.aCSV)
        Me.Controls.Add(Me.zPgroup)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Bay_List4)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label_Style_List2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.CommandButton5)
        Me.Controls.Add(Me.COL_1R)
        Me.Controls.Add(Me.TBOutputCSV)
        Me.Controls.Add(Me.CommandButton13)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.COL_2R)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.COL_1G)
        Me.Controls.Add(Me.COL_1B)
        Me.Controls.Add(Me.CommandButton12)
        Me.Controls.Add(Me.COL_2G)
        Me.Controls.Add(Me.CommandButton11)
        Me.Controls.Add(Me.COL_2B)
        Me.Controls.Add(Me.CommandButton21)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.C3)
        Me.Controls.Add(Me.CommandButton52)
        Me.Controls.Add(Me.aUpdate)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.cINDEX)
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
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame11.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame12.ResumeLayout(False)
        Me.Frame12.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabControl4.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.Frame10.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        Me.Frame9.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.Frame13.ResumeLayout(False)
        Me.Frame14.ResumeLayout(False)
        Me.Frame14.PerformLayout()
        Me.Frame8.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
