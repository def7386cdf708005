<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Convert_Parcel_To_Bay
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents Bay_Name_Prefix As System.Windows.Forms.TextBox
    Public WithEvents Label61 As System.Windows.Forms.Label
    Public WithEvents Site_List As System.Windows.Forms.ComboBox
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Offset_Distance As System.Windows.Forms.TextBox
    Public WithEvents Label62 As System.Windows.Forms.Label
    Public WithEvents Label63 As System.Windows.Forms.Label
    Public WithEvents Base_Surface As System.Windows.Forms.ComboBox
    Public WithEvents Label72 As System.Windows.Forms.Label
    Public WithEvents Use_PN As System.Windows.Forms.CheckBox
    Public WithEvents Surface_Frame As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton4 As System.Windows.Forms.Button
    Public WithEvents CommandButton5 As System.Windows.Forms.Button
    Public WithEvents HP As System.Windows.Forms.ComboBox
    Public WithEvents Label68 As System.Windows.Forms.Label
    Public WithEvents GAP As System.Windows.Forms.ComboBox
    Public WithEvents Label71 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents AE As System.Windows.Forms.CheckBox
    Public WithEvents Label69 As System.Windows.Forms.Label
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents Drape As System.Windows.Forms.CheckBox
    Public WithEvents Label70 As System.Windows.Forms.Label
    Public WithEvents Increment As System.Windows.Forms.TextBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Specify_Grade As System.Windows.Forms.CheckBox
    Public WithEvents Label73 As System.Windows.Forms.Label
    Public WithEvents Bay_Grade As System.Windows.Forms.TextBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Best_Fit As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Surface_Frame = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.QC = New System.Windows.Forms.CheckBox()
        Me.aUSEPG = New System.Windows.Forms.CheckBox()
        Me.Use_PN = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.LPointGroup = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Parcel_List = New System.Windows.Forms.ListView()
        Me.ColumnHeader27 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.Parcel_Name = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Bay_Name_Prefix = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Site_List = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Base_Surface = New System.Windows.Forms.ComboBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.UseAG = New System.Windows.Forms.CheckBox()
        Me.Alt_Grades = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Do_Best_Fit = New System.Windows.Forms.CheckBox()
        Me.Offset_Distance = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Init_Grade = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.HP = New System.Windows.Forms.ComboBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.GAP = New System.Windows.Forms.ComboBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.AE = New System.Windows.Forms.CheckBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Drape = New System.Windows.Forms.CheckBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Increment = New System.Windows.Forms.TextBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Specify_Grade = New System.Windows.Forms.CheckBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Bay_Grade = New System.Windows.Forms.TextBox()
        Me.Best_Fit = New System.Windows.Forms.CheckBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.CommandButton21 = New System.Windows.Forms.Button()
        Me.CommandButton4 = New System.Windows.Forms.Button()
        Me.CommandButton5 = New System.Windows.Forms.Button()
        Me.UseBB = New System.Windows.Forms.CheckBox()
        Me.Surface_Frame.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Surface_Frame
        '
        Me.Surface_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.Surface_Frame.Controls.Add(Me.UseBB)
        Me.Surface_Frame.Controls.Add(Me.GroupBox1)
        Me.Surface_Frame.Controls.Add(Me.Button2)
        Me.Surface_Frame.Controls.Add(Me.LPointGroup)
        Me.Surface_Frame.Controls.Add(Me.Label3)
        Me.Surface_Frame.Controls.Add(Me.ProgressBar1)
        Me.Surface_Frame.Controls.Add(Me.Parcel_List)
        Me.Surface_Frame.Controls.Add(Me.Button5)
        Me.Surface_Frame.Controls.Add(Me.Bay_Name_Prefix)
        Me.Surface_Frame.Controls.Add(Me.Button4)
        Me.Surface_Frame.Controls.Add(Me.Label61)
        Me.Surface_Frame.Controls.Add(Me.Site_List)
        Me.Surface_Frame.Controls.Add(Me.Label51)
        Me.Surface_Frame.Controls.Add(Me.Base_Surface)
        Me.Surface_Frame.Controls.Add(Me.Label72)
        Me.Surface_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Surface_Frame.Location = New System.Drawing.Point(8, -2)
        Me.Surface_Frame.Name = "Surface_Frame"
        Me.Surface_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.Surface_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Surface_Frame.Size = New System.Drawing.Size(1035, 501)
        Me.Surface_Frame.TabIndex = 0
        Me.Surface_Frame.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.QC)
        Me.GroupBox1.Controls.Add(Me.aUSEPG)
        Me.GroupBox1.Controls.Add(Me.Use_PN)
        Me.GroupBox1.Location = New System.Drawing.Point(815, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(204, 113)
        Me.GroupBox1.TabIndex = 111
        Me.GroupBox1.TabStop = False
        '
        'QC
        '
        Me.QC.BackColor = System.Drawing.SystemColors.Control
        Me.QC.Cursor = System.Windows.Forms.Cursors.Default
        Me.QC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.QC.Location = New System.Drawing.Point(21, 20)
        Me.QC.Name = "QC"
        Me.QC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.QC.Size = New System.Drawing.Size(168, 24)
        Me.QC.TabIndex = 108
        Me.QC.Text = "Quick Create"
        Me.QC.UseVisualStyleBackColor = False
        '
        'aUSEPG
        '
        Me.aUSEPG.BackColor = System.Drawing.SystemColors.Control
        Me.aUSEPG.Checked = True
        Me.aUSEPG.CheckState = System.Windows.Forms.CheckState.Checked
        Me.aUSEPG.Cursor = System.Windows.Forms.Cursors.Default
        Me.aUSEPG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aUSEPG.Location = New System.Drawing.Point(21, 50)
        Me.aUSEPG.Name = "aUSEPG"
        Me.aUSEPG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aUSEPG.Size = New System.Drawing.Size(168, 24)
        Me.aUSEPG.TabIndex = 107
        Me.aUSEPG.Text = "Use Point Group (Labelling)"
        Me.aUSEPG.UseVisualStyleBackColor = False
        '
        'Use_PN
        '
        Me.Use_PN.BackColor = System.Drawing.SystemColors.Control
        Me.Use_PN.Checked = True
        Me.Use_PN.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Use_PN.Cursor = System.Windows.Forms.Cursors.Default
        Me.Use_PN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Use_PN.Location = New System.Drawing.Point(21, 80)
        Me.Use_PN.Name = "Use_PN"
        Me.Use_PN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Use_PN.Size = New System.Drawing.Size(152, 24)
        Me.Use_PN.TabIndex = 9
        Me.Use_PN.Text = "Use Parcel Name"
        Me.Use_PN.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Image = My.Resources.Apply
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(18, 420)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(145, 27)
        Me.Button2.TabIndex = 110
        Me.Button2.Text = "  Refresh Bay List"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'LPointGroup
        '
        Me.LPointGroup.BackColor = System.Drawing.SystemColors.Window
        Me.LPointGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.LPointGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LPointGroup.Location = New System.Drawing.Point(129, 70)
        Me.LPointGroup.Name = "LPointGroup"
        Me.LPointGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LPointGroup.Size = New System.Drawing.Size(665, 21)
        Me.LPointGroup.TabIndex = 106
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(10, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(88, 24)
        Me.Label3.TabIndex = 105
        Me.Label3.Text = "Point Group"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(13, 453)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(1006, 24)
        Me.ProgressBar1.TabIndex = 103
        '
        'Parcel_List
        '
        Me.Parcel_List.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader27, Me.ColumnHeader6, Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader17, Me.ColumnHeader9, Me.ColumnHeader12, Me.ColumnHeader4, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader2, Me.ColumnHeader5, Me.Parcel_Name, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16})
        Me.Parcel_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Parcel_List.FullRowSelect = True
        Me.Parcel_List.LabelEdit = True
        Me.Parcel_List.LabelWrap = False
        Me.Parcel_List.Location = New System.Drawing.Point(13, 130)
        Me.Parcel_List.Name = "Parcel_List"
        Me.Parcel_List.Size = New System.Drawing.Size(1007, 284)
        Me.Parcel_List.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.Parcel_List.TabIndex = 36
        Me.Parcel_List.UseCompatibleStateImageBehavior = False
        Me.Parcel_List.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "Bay Name"
        Me.ColumnHeader27.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Area"
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Bearing"
        Me.ColumnHeader1.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Grade"
        Me.ColumnHeader3.Width = 0
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Alt. Grade"
        Me.ColumnHeader17.Width = 0
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Slope"
        Me.ColumnHeader9.Width = 0
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "0"
        Me.ColumnHeader12.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "0"
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Label Style"
        Me.ColumnHeader7.Width = 0
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Bay Arrow Style"
        Me.ColumnHeader8.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Label ?"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Best Fit ?"
        '
        'Parcel_Name
        '
        Me.Parcel_Name.Text = "Parcel_Name"
        Me.Parcel_Name.Width = 0
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Width = 0
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Width = 0
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Width = 0
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Width = 0
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Width = 0
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.SystemColors.Control
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button5.Image = My.Resources.Modify
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(312, 420)
        Me.Button5.Name = "Button5"
        Me.Button5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button5.Size = New System.Drawing.Size(145, 27)
        Me.Button5.TabIndex = 102
        Me.Button5.Text = "   Override Entry (s)"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Bay_Name_Prefix
        '
        Me.Bay_Name_Prefix.AcceptsReturn = True
        Me.Bay_Name_Prefix.BackColor = System.Drawing.SystemColors.Window
        Me.Bay_Name_Prefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Bay_Name_Prefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_Name_Prefix.Location = New System.Drawing.Point(130, 97)
        Me.Bay_Name_Prefix.MaxLength = 0
        Me.Bay_Name_Prefix.Name = "Bay_Name_Prefix"
        Me.Bay_Name_Prefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_Name_Prefix.Size = New System.Drawing.Size(664, 21)
        Me.Bay_Name_Prefix.TabIndex = 0
        Me.Bay_Name_Prefix.Text = "B"
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.Control
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button4.Image = My.Resources._Erase
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(169, 420)
        Me.Button4.Name = "Button4"
        Me.Button4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button4.Size = New System.Drawing.Size(137, 27)
        Me.Button4.TabIndex = 101
        Me.Button4.Text = "   Remove Entry (s)"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.SystemColors.Control
        Me.Label61.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label61.Location = New System.Drawing.Point(10, 100)
        Me.Label61.Name = "Label61"
        Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label61.Size = New System.Drawing.Size(88, 24)
        Me.Label61.TabIndex = 1
        Me.Label61.Text = "Bay Name:"
        '
        'Site_List
        '
        Me.Site_List.BackColor = System.Drawing.SystemColors.Window
        Me.Site_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Site_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Site_List.Location = New System.Drawing.Point(130, 16)
        Me.Site_List.Name = "Site_List"
        Me.Site_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Site_List.Size = New System.Drawing.Size(664, 21)
        Me.Site_List.TabIndex = 2
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.SystemColors.Control
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(10, 19)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(80, 24)
        Me.Label51.TabIndex = 3
        Me.Label51.Text = "Select Site:"
        '
        'Base_Surface
        '
        Me.Base_Surface.BackColor = System.Drawing.SystemColors.Window
        Me.Base_Surface.Cursor = System.Windows.Forms.Cursors.Default
        Me.Base_Surface.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Base_Surface.Location = New System.Drawing.Point(129, 43)
        Me.Base_Surface.Name = "Base_Surface"
        Me.Base_Surface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Base_Surface.Size = New System.Drawing.Size(665, 21)
        Me.Base_Surface.TabIndex = 7
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.SystemColors.Control
        Me.Label72.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label72.Location = New System.Drawing.Point(10, 46)
        Me.Label72.Name = "Label72"
        Me.Label72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label72.Size = New System.Drawing.Size(80, 16)
        Me.Label72.TabIndex = 8
        Me.Label72.Text = "Base Surface:"
        '
        'UseAG
        '
        Me.UseAG.BackColor = System.Drawing.SystemColors.Control
        Me.UseAG.Cursor = System.Windows.Forms.Cursors.Default
        Me.UseAG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UseAG.Location = New System.Drawing.Point(1923, 41)
        Me.UseAG.Name = "UseAG"
        Me.UseAG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UseAG.Size = New System.Drawing.Size(186, 24)
        Me.UseAG.TabIndex = 111
        Me.UseAG.Text = "Use Alt. Grades for Calculation"
        Me.UseAG.UseVisualStyleBackColor = False
        '
        'Alt_Grades
        '
        Me.Alt_Grades.BackColor = System.Drawing.SystemColors.Window
        Me.Alt_Grades.Cursor = System.Windows.Forms.Cursors.Default
        Me.Alt_Grades.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Alt_Grades.Location = New System.Drawing.Point(1236, 43)
        Me.Alt_Grades.Name = "Alt_Grades"
        Me.Alt_Grades.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Alt_Grades.Size = New System.Drawing.Size(664, 21)
        Me.Alt_Grades.TabIndex = 109
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(1116, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(88, 24)
        Me.Label4.TabIndex = 108
        Me.Label4.Text = "Alt. Grades List:"
        '
        'Do_Best_Fit
        '
        Me.Do_Best_Fit.BackColor = System.Drawing.SystemColors.Control
        Me.Do_Best_Fit.Checked = True
        Me.Do_Best_Fit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Do_Best_Fit.Cursor = System.Windows.Forms.Cursors.Default
        Me.Do_Best_Fit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Do_Best_Fit.Location = New System.Drawing.Point(1094, 257)
        Me.Do_Best_Fit.Name = "Do_Best_Fit"
        Me.Do_Best_Fit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Do_Best_Fit.Size = New System.Drawing.Size(152, 24)
        Me.Do_Best_Fit.TabIndex = 13
        Me.Do_Best_Fit.Text = "Calculate  Best Fit"
        Me.Do_Best_Fit.UseVisualStyleBackColor = False
        '
        'Offset_Distance
        '
        Me.Offset_Distance.AcceptsReturn = True
        Me.Offset_Distance.BackColor = System.Drawing.SystemColors.Window
        Me.Offset_Distance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Offset_Distance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Offset_Distance.Location = New System.Drawing.Point(1156, 396)
        Me.Offset_Distance.MaxLength = 0
        Me.Offset_Distance.Name = "Offset_Distance"
        Me.Offset_Distance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Offset_Distance.Size = New System.Drawing.Size(48, 21)
        Me.Offset_Distance.TabIndex = 4
        Me.Offset_Distance.Text = ".01"
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.SystemColors.Control
        Me.Label62.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label62.Location = New System.Drawing.Point(1116, 437)
        Me.Label62.Name = "Label62"
        Me.Label62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label62.Size = New System.Drawing.Size(88, 24)
        Me.Label62.TabIndex = 5
        Me.Label62.Text = "Offset Distance:"
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.SystemColors.Control
        Me.Label63.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label63.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label63.Location = New System.Drawing.Point(1212, 404)
        Me.Label63.Name = "Label63"
        Me.Label63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label63.Size = New System.Drawing.Size(88, 24)
        Me.Label63.TabIndex = 6
        Me.Label63.Text = "m"
        '
        'Init_Grade
        '
        Me.Init_Grade.AcceptsReturn = True
        Me.Init_Grade.BackColor = System.Drawing.SystemColors.Window
        Me.Init_Grade.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Init_Grade.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Init_Grade.Location = New System.Drawing.Point(1341, 297)
        Me.Init_Grade.MaxLength = 0
        Me.Init_Grade.Name = "Init_Grade"
        Me.Init_Grade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Init_Grade.Size = New System.Drawing.Size(48, 21)
        Me.Init_Grade.TabIndex = 10
        Me.Init_Grade.Text = ".08"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(1221, 294)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(114, 24)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Initial Grade:             -"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(1397, 305)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(88, 24)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "%"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.HP)
        Me.Frame1.Controls.Add(Me.Label68)
        Me.Frame1.Controls.Add(Me.GAP)
        Me.Frame1.Controls.Add(Me.Label71)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(1094, 464)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(384, 80)
        Me.Frame1.TabIndex = 3
        Me.Frame1.TabStop = False
        '
        'HP
        '
        Me.HP.BackColor = System.Drawing.SystemColors.Window
        Me.HP.Cursor = System.Windows.Forms.Cursors.Default
        Me.HP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HP.Location = New System.Drawing.Point(130, 16)
        Me.HP.Name = "HP"
        Me.HP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HP.Size = New System.Drawing.Size(248, 21)
        Me.HP.TabIndex = 0
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.SystemColors.Control
        Me.Label68.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label68.Location = New System.Drawing.Point(10, 16)
        Me.Label68.Name = "Label68"
        Me.Label68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label68.Size = New System.Drawing.Size(88, 24)
        Me.Label68.TabIndex = 1
        Me.Label68.Text = "Hinge Point:"
        '
        'GAP
        '
        Me.GAP.BackColor = System.Drawing.SystemColors.Window
        Me.GAP.Cursor = System.Windows.Forms.Cursors.Default
        Me.GAP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GAP.Location = New System.Drawing.Point(130, 48)
        Me.GAP.Name = "GAP"
        Me.GAP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GAP.Size = New System.Drawing.Size(248, 21)
        Me.GAP.TabIndex = 2
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.SystemColors.Control
        Me.Label71.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label71.Location = New System.Drawing.Point(10, 48)
        Me.Label71.Name = "Label71"
        Me.Label71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label71.Size = New System.Drawing.Size(112, 24)
        Me.Label71.TabIndex = 3
        Me.Label71.Text = "Grade Angle Point:"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.AE)
        Me.Frame2.Controls.Add(Me.Label69)
        Me.Frame2.Controls.Add(Me.TextBox1)
        Me.Frame2.Controls.Add(Me.Drape)
        Me.Frame2.Controls.Add(Me.Label70)
        Me.Frame2.Controls.Add(Me.Increment)
        Me.Frame2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(16, 632)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(368, 80)
        Me.Frame2.TabIndex = 5
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Hinge Point Elevation"
        '
        'AE
        '
        Me.AE.BackColor = System.Drawing.SystemColors.Control
        Me.AE.Checked = True
        Me.AE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AE.Cursor = System.Windows.Forms.Cursors.Default
        Me.AE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AE.Location = New System.Drawing.Point(10, 24)
        Me.AE.Name = "AE"
        Me.AE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AE.Size = New System.Drawing.Size(160, 25)
        Me.AE.TabIndex = 0
        Me.AE.Text = "Assign Elevation:"
        Me.AE.UseVisualStyleBackColor = False
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.SystemColors.Control
        Me.Label69.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label69.Location = New System.Drawing.Point(178, 32)
        Me.Label69.Name = "Label69"
        Me.Label69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label69.Size = New System.Drawing.Size(88, 24)
        Me.Label69.TabIndex = 1
        Me.Label69.Text = "m"
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(122, 24)
        Me.TextBox1.MaxLength = 0
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox1.Size = New System.Drawing.Size(48, 21)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = "100"
        '
        'Drape
        '
        Me.Drape.BackColor = System.Drawing.SystemColors.Control
        Me.Drape.Cursor = System.Windows.Forms.Cursors.Default
        Me.Drape.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drape.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Drape.Location = New System.Drawing.Point(10, 48)
        Me.Drape.Name = "Drape"
        Me.Drape.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Drape.Size = New System.Drawing.Size(197, 25)
        Me.Drape.TabIndex = 3
        Me.Drape.Text = "Drape onto Surface && Increment by:"
        Me.Drape.UseVisualStyleBackColor = False
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.SystemColors.Control
        Me.Label70.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label70.Location = New System.Drawing.Point(266, 56)
        Me.Label70.Name = "Label70"
        Me.Label70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label70.Size = New System.Drawing.Size(32, 24)
        Me.Label70.TabIndex = 4
        Me.Label70.Text = "m"
        '
        'Increment
        '
        Me.Increment.AcceptsReturn = True
        Me.Increment.BackColor = System.Drawing.SystemColors.Window
        Me.Increment.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Increment.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Increment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Increment.Location = New System.Drawing.Point(210, 48)
        Me.Increment.MaxLength = 0
        Me.Increment.Name = "Increment"
        Me.Increment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Increment.Size = New System.Drawing.Size(48, 21)
        Me.Increment.TabIndex = 5
        Me.Increment.Text = "0"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Specify_Grade)
        Me.Frame3.Controls.Add(Me.Label73)
        Me.Frame3.Controls.Add(Me.Bay_Grade)
        Me.Frame3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(24, 568)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(368, 56)
        Me.Frame3.TabIndex = 4
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Grade"
        '
        'Specify_Grade
        '
        Me.Specify_Grade.BackColor = System.Drawing.SystemColors.Control
        Me.Specify_Grade.Checked = True
        Me.Specify_Grade.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Specify_Grade.Cursor = System.Windows.Forms.Cursors.Default
        Me.Specify_Grade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Specify_Grade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Specify_Grade.Location = New System.Drawing.Point(10, 24)
        Me.Specify_Grade.Name = "Specify_Grade"
        Me.Specify_Grade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Specify_Grade.Size = New System.Drawing.Size(160, 25)
        Me.Specify_Grade.TabIndex = 0
        Me.Specify_Grade.Text = "Specify Grade:    -"
        Me.Specify_Grade.UseVisualStyleBackColor = False
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.SystemColors.Control
        Me.Label73.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label73.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(178, 32)
        Me.Label73.Name = "Label73"
        Me.Label73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label73.Size = New System.Drawing.Size(88, 24)
        Me.Label73.TabIndex = 1
        Me.Label73.Text = "%"
        '
        'Bay_Grade
        '
        Me.Bay_Grade.AcceptsReturn = True
        Me.Bay_Grade.BackColor = System.Drawing.SystemColors.Window
        Me.Bay_Grade.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Bay_Grade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bay_Grade.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_Grade.Location = New System.Drawing.Point(122, 24)
        Me.Bay_Grade.MaxLength = 0
        Me.Bay_Grade.Name = "Bay_Grade"
        Me.Bay_Grade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_Grade.Size = New System.Drawing.Size(48, 21)
        Me.Bay_Grade.TabIndex = 2
        Me.Bay_Grade.Text = "1"
        '
        'Best_Fit
        '
        Me.Best_Fit.BackColor = System.Drawing.SystemColors.Control
        Me.Best_Fit.Checked = True
        Me.Best_Fit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Best_Fit.Cursor = System.Windows.Forms.Cursors.Default
        Me.Best_Fit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Best_Fit.Location = New System.Drawing.Point(32, 728)
        Me.Best_Fit.Name = "Best_Fit"
        Me.Best_Fit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Best_Fit.Size = New System.Drawing.Size(168, 24)
        Me.Best_Fit.TabIndex = 6
        Me.Best_Fit.Text = "Best Fit Bays"
        Me.Best_Fit.UseVisualStyleBackColor = False
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(1250, 30)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox2.Size = New System.Drawing.Size(51, 290)
        Me.TextBox2.TabIndex = 13
        '
        'CommandButton21
        '
        Me.CommandButton21.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton21.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton21.Image = My.Resources.Calculator
        Me.CommandButton21.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton21.Location = New System.Drawing.Point(813, 505)
        Me.CommandButton21.Name = "CommandButton21"
        Me.CommandButton21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton21.Size = New System.Drawing.Size(30, 32)
        Me.CommandButton21.TabIndex = 103
        Me.CommandButton21.UseVisualStyleBackColor = False
        '
        'CommandButton4
        '
        Me.CommandButton4.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton4.Image = My.Resources._Exit
        Me.CommandButton4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton4.Location = New System.Drawing.Point(8, 505)
        Me.CommandButton4.Name = "CommandButton4"
        Me.CommandButton4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton4.Size = New System.Drawing.Size(90, 32)
        Me.CommandButton4.TabIndex = 1
        Me.CommandButton4.Text = "   Close"
        Me.CommandButton4.UseVisualStyleBackColor = False
        '
        'CommandButton5
        '
        Me.CommandButton5.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton5.Image = My.Resources.OffsetParcels
        Me.CommandButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton5.Location = New System.Drawing.Point(849, 505)
        Me.CommandButton5.Name = "CommandButton5"
        Me.CommandButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton5.Size = New System.Drawing.Size(178, 32)
        Me.CommandButton5.TabIndex = 2
        Me.CommandButton5.Text = "   Convert Parcel To Bay"
        Me.CommandButton5.UseVisualStyleBackColor = False
        '
        'UseBB
        '
        Me.UseBB.BackColor = System.Drawing.SystemColors.Control
        Me.UseBB.Cursor = System.Windows.Forms.Cursors.Default
        Me.UseBB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UseBB.Location = New System.Drawing.Point(836, 420)
        Me.UseBB.Name = "UseBB"
        Me.UseBB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UseBB.Size = New System.Drawing.Size(183, 24)
        Me.UseBB.TabIndex = 112
        Me.UseBB.Text = "Use Best Bearing (on Best Fit)"
        Me.UseBB.UseVisualStyleBackColor = False
        '
        'Convert_Parcel_To_Bay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1047, 544)
        Me.Controls.Add(Me.UseAG)
        Me.Controls.Add(Me.CommandButton21)
        Me.Controls.Add(Me.Do_Best_Fit)
        Me.Controls.Add(Me.Alt_Grades)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Surface_Frame)
        Me.Controls.Add(Me.Init_Grade)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Offset_Distance)
        Me.Controls.Add(Me.Label62)
        Me.Controls.Add(Me.CommandButton4)
        Me.Controls.Add(Me.Label63)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CommandButton5)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Best_Fit)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 19)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Convert_Parcel_To_Bay"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Convert Parcel (s) to Bay"
        Me.Surface_Frame.ResumeLayout(False)
        Me.Surface_Frame.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Do_Best_Fit As System.Windows.Forms.CheckBox
    Public WithEvents Init_Grade As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Public WithEvents Button5 As System.Windows.Forms.Button
    Public WithEvents Button4 As System.Windows.Forms.Button
    Public WithEvents CommandButton21 As System.Windows.Forms.Button
    Friend WithEvents Parcel_List As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Parcel_Name As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents aUSEPG As System.Windows.Forms.CheckBox
    Public WithEvents LPointGroup As System.Windows.Forms.ComboBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Alt_Grades As System.Windows.Forms.ComboBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents UseAG As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents QC As System.Windows.Forms.CheckBox
    Public WithEvents UseBB As System.Windows.Forms.CheckBox
#End Region
End Class
