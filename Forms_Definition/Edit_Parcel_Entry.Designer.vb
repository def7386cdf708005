<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Edit_Parcel_Entry
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Edit_Parcel_Entry))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.a_Slope1 = New System.Windows.Forms.TextBox()
        Me.Grade_Set = New System.Windows.Forms.GroupBox()
        Me.GradeSet = New System.Windows.Forms.RadioButton()
        Me.Grade_Ignore = New System.Windows.Forms.RadioButton()
        Me.a_Grade = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Best_Fit_Set = New System.Windows.Forms.RadioButton()
        Me.Best_Fit_Ignore = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Output_Set = New System.Windows.Forms.RadioButton()
        Me.Output_Ignore = New System.Windows.Forms.RadioButton()
        Me.Best_Fit = New System.Windows.Forms.CheckBox()
        Me.Label_Output = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Arrow_Set = New System.Windows.Forms.RadioButton()
        Me.Arrow_Ignore = New System.Windows.Forms.RadioButton()
        Me.BA_Arrow = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label_Set = New System.Windows.Forms.RadioButton()
        Me.Label_Ignore = New System.Windows.Forms.RadioButton()
        Me.CommandButton10 = New System.Windows.Forms.Button()
        Me.BL_Style = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Bearing_Set = New System.Windows.Forms.RadioButton()
        Me.Bearing_Ignore = New System.Windows.Forms.RadioButton()
        Me.Bearing = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.aBay_Name = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CommandButton5 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.Grade_Set.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.a_Slope1)
        Me.GroupBox1.Controls.Add(Me.Grade_Set)
        Me.GroupBox1.Controls.Add(Me.a_Grade)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.Best_Fit)
        Me.GroupBox1.Controls.Add(Me.Label_Output)
        Me.GroupBox1.Controls.Add(Me.CommandButton10)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.Bearing)
        Me.GroupBox1.Controls.Add(Me.Label52)
        Me.GroupBox1.Controls.Add(Me.aBay_Name)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(504, 213)
        Me.GroupBox1.TabIndex = 98
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Override Entry"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(172, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(96, 26)
        Me.Label4.TabIndex = 119
        Me.Label4.Text = "Slope:             1:"
        '
        'a_Slope1
        '
        Me.a_Slope1.AcceptsReturn = True
        Me.a_Slope1.BackColor = System.Drawing.SystemColors.Window
        Me.a_Slope1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.a_Slope1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.a_Slope1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.a_Slope1.Location = New System.Drawing.Point(268, 94)
        Me.a_Slope1.MaxLength = 0
        Me.a_Slope1.Name = "a_Slope1"
        Me.a_Slope1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.a_Slope1.Size = New System.Drawing.Size(64, 20)
        Me.a_Slope1.TabIndex = 118
        Me.a_Slope1.Text = "700"
        '
        'Grade_Set
        '
        Me.Grade_Set.Controls.Add(Me.GradeSet)
        Me.Grade_Set.Controls.Add(Me.Grade_Ignore)
        Me.Grade_Set.Location = New System.Drawing.Point(376, 88)
        Me.Grade_Set.Name = "Grade_Set"
        Me.Grade_Set.Size = New System.Drawing.Size(122, 34)
        Me.Grade_Set.TabIndex = 117
        Me.Grade_Set.TabStop = False
        '
        'GradeSet
        '
        Me.GradeSet.AutoSize = True
        Me.GradeSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GradeSet.Location = New System.Drawing.Point(8, 9)
        Me.GradeSet.Name = "GradeSet"
        Me.GradeSet.Size = New System.Drawing.Size(41, 17)
        Me.GradeSet.TabIndex = 101
        Me.GradeSet.Text = "Set"
        Me.GradeSet.UseVisualStyleBackColor = True
        '
        'Grade_Ignore
        '
        Me.Grade_Ignore.AutoSize = True
        Me.Grade_Ignore.Checked = True
        Me.Grade_Ignore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grade_Ignore.Location = New System.Drawing.Point(55, 9)
        Me.Grade_Ignore.Name = "Grade_Ignore"
        Me.Grade_Ignore.Size = New System.Drawing.Size(55, 17)
        Me.Grade_Ignore.TabIndex = 102
        Me.Grade_Ignore.TabStop = True
        Me.Grade_Ignore.Text = "Ignore"
        Me.Grade_Ignore.UseVisualStyleBackColor = True
        '
        'a_Grade
        '
        Me.a_Grade.AcceptsReturn = True
        Me.a_Grade.BackColor = System.Drawing.SystemColors.Window
        Me.a_Grade.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.a_Grade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.a_Grade.ForeColor = System.Drawing.SystemColors.WindowText
        Me.a_Grade.Location = New System.Drawing.Point(102, 94)
        Me.a_Grade.MaxLength = 0
        Me.a_Grade.Name = "a_Grade"
        Me.a_Grade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.a_Grade.Size = New System.Drawing.Size(64, 20)
        Me.a_Grade.TabIndex = 116
        Me.a_Grade.Text = "0"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(6, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(96, 18)
        Me.Label3.TabIndex = 115
        Me.Label3.Text = "Grade:            %"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Best_Fit_Set)
        Me.GroupBox6.Controls.Add(Me.Best_Fit_Ignore)
        Me.GroupBox6.Location = New System.Drawing.Point(375, 168)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(122, 34)
        Me.GroupBox6.TabIndex = 114
        Me.GroupBox6.TabStop = False
        '
        'Best_Fit_Set
        '
        Me.Best_Fit_Set.AutoSize = True
        Me.Best_Fit_Set.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Best_Fit_Set.Location = New System.Drawing.Point(8, 9)
        Me.Best_Fit_Set.Name = "Best_Fit_Set"
        Me.Best_Fit_Set.Size = New System.Drawing.Size(41, 17)
        Me.Best_Fit_Set.TabIndex = 101
        Me.Best_Fit_Set.Text = "Set"
        Me.Best_Fit_Set.UseVisualStyleBackColor = True
        '
        'Best_Fit_Ignore
        '
        Me.Best_Fit_Ignore.AutoSize = True
        Me.Best_Fit_Ignore.Checked = True
        Me.Best_Fit_Ignore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Best_Fit_Ignore.Location = New System.Drawing.Point(55, 9)
        Me.Best_Fit_Ignore.Name = "Best_Fit_Ignore"
        Me.Best_Fit_Ignore.Size = New System.Drawing.Size(55, 17)
        Me.Best_Fit_Ignore.TabIndex = 102
        Me.Best_Fit_Ignore.TabStop = True
        Me.Best_Fit_Ignore.Text = "Ignore"
        Me.Best_Fit_Ignore.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Output_Set)
        Me.GroupBox5.Controls.Add(Me.Output_Ignore)
        Me.GroupBox5.Location = New System.Drawing.Point(375, 128)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(122, 34)
        Me.GroupBox5.TabIndex = 113
        Me.GroupBox5.TabStop = False
        '
        'Output_Set
        '
        Me.Output_Set.AutoSize = True
        Me.Output_Set.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Output_Set.Location = New System.Drawing.Point(8, 9)
        Me.Output_Set.Name = "Output_Set"
        Me.Output_Set.Size = New System.Drawing.Size(41, 17)
        Me.Output_Set.TabIndex = 101
        Me.Output_Set.Text = "Set"
        Me.Output_Set.UseVisualStyleBackColor = True
        '
        'Output_Ignore
        '
        Me.Output_Ignore.AutoSize = True
        Me.Output_Ignore.Checked = True
        Me.Output_Ignore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Output_Ignore.Location = New System.Drawing.Point(55, 9)
        Me.Output_Ignore.Name = "Output_Ignore"
        Me.Output_Ignore.Size = New System.Drawing.Size(55, 17)
        Me.Output_Ignore.TabIndex = 102
        Me.Output_Ignore.TabStop = True
        Me.Output_Ignore.Text = "Ignore"
        Me.Output_Ignore.UseVisualStyleBackColor = True
        '
        'Best_Fit
        '
        Me.Best_Fit.AutoSize = True
        Me.Best_Fit.Checked = True
        Me.Best_Fit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Best_Fit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Best_Fit.Location = New System.Drawing.Point(105, 177)
        Me.Best_Fit.Name = "Best_Fit"
        Me.Best_Fit.Size = New System.Drawing.Size(61, 17)
        Me.Best_Fit.TabIndex = 112
        Me.Best_Fit.Text = "Best Fit"
        Me.Best_Fit.UseVisualStyleBackColor = True
        '
        'Label_Output
        '
        Me.Label_Output.AutoSize = True
        Me.Label_Output.Checked = True
        Me.Label_Output.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Label_Output.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Output.Location = New System.Drawing.Point(105, 138)
        Me.Label_Output.Name = "Label_Output"
        Me.Label_Output.Size = New System.Drawing.Size(87, 17)
        Me.Label_Output.TabIndex = 111
        Me.Label_Output.Text = "Label Output"
        Me.Label_Output.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(552, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(96, 18)
        Me.Label2.TabIndex = 110
        Me.Label2.Text = "Bay Arrow Style:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Arrow_Set)
        Me.GroupBox3.Controls.Add(Me.Arrow_Ignore)
        Me.GroupBox3.Location = New System.Drawing.Point(921, 141)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(122, 34)
        Me.GroupBox3.TabIndex = 109
        Me.GroupBox3.TabStop = False
        '
        'Arrow_Set
        '
        Me.Arrow_Set.AutoSize = True
        Me.Arrow_Set.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Arrow_Set.Location = New System.Drawing.Point(8, 9)
        Me.Arrow_Set.Name = "Arrow_Set"
        Me.Arrow_Set.Size = New System.Drawing.Size(41, 17)
        Me.Arrow_Set.TabIndex = 101
        Me.Arrow_Set.Text = "Set"
        Me.Arrow_Set.UseVisualStyleBackColor = True
        '
        'Arrow_Ignore
        '
        Me.Arrow_Ignore.AutoSize = True
        Me.Arrow_Ignore.Checked = True
        Me.Arrow_Ignore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Arrow_Ignore.Location = New System.Drawing.Point(55, 9)
        Me.Arrow_Ignore.Name = "Arrow_Ignore"
        Me.Arrow_Ignore.Size = New System.Drawing.Size(55, 17)
        Me.Arrow_Ignore.TabIndex = 102
        Me.Arrow_Ignore.TabStop = True
        Me.Arrow_Ignore.Text = "Ignore"
        Me.Arrow_Ignore.UseVisualStyleBackColor = True
        '
        'BA_Arrow
        '
        Me.BA_Arrow.BackColor = System.Drawing.SystemColors.Window
        Me.BA_Arrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.BA_Arrow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_Arrow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BA_Arrow.Location = New System.Drawing.Point(648, 146)
        Me.BA_Arrow.Name = "BA_Arrow"
        Me.BA_Arrow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BA_Arrow.Size = New System.Drawing.Size(262, 21)
        Me.BA_Arrow.TabIndex = 101
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(552, 110)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(82, 18)
        Me.Label1.TabIndex = 108
        Me.Label1.Text = "Label Style:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label_Set)
        Me.GroupBox2.Controls.Add(Me.Label_Ignore)
        Me.GroupBox2.Location = New System.Drawing.Point(921, 101)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(122, 34)
        Me.GroupBox2.TabIndex = 107
        Me.GroupBox2.TabStop = False
        '
        'Label_Set
        '
        Me.Label_Set.AutoSize = True
        Me.Label_Set.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Set.Location = New System.Drawing.Point(8, 9)
        Me.Label_Set.Name = "Label_Set"
        Me.Label_Set.Size = New System.Drawing.Size(41, 17)
        Me.Label_Set.TabIndex = 101
        Me.Label_Set.Text = "Set"
        Me.Label_Set.UseVisualStyleBackColor = True
        '
        'Label_Ignore
        '
        Me.Label_Ignore.AutoSize = True
        Me.Label_Ignore.Checked = True
        Me.Label_Ignore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Ignore.Location = New System.Drawing.Point(55, 9)
        Me.Label_Ignore.Name = "Label_Ignore"
        Me.Label_Ignore.Size = New System.Drawing.Size(55, 17)
        Me.Label_Ignore.TabIndex = 102
        Me.Label_Ignore.TabStop = True
        Me.Label_Ignore.Text = "Ignore"
        Me.Label_Ignore.UseVisualStyleBackColor = True
        '
        'CommandButton10
        '
        Me.CommandButton10.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton10.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton10.Image = CType(resources.GetObject("CommandButton10.Image"), System.Drawing.Image)
        Me.CommandButton10.Location = New System.Drawing.Point(172, 62)
        Me.CommandButton10.Name = "CommandButton10"
        Me.CommandButton10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton10.Size = New System.Drawing.Size(27, 24)
        Me.CommandButton10.TabIndex = 106
        Me.CommandButton10.UseVisualStyleBackColor = False
        '
        'BL_Style
        '
        Me.BL_Style.BackColor = System.Drawing.SystemColors.Window
        Me.BL_Style.Cursor = System.Windows.Forms.Cursors.Default
        Me.BL_Style.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BL_Style.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BL_Style.Location = New System.Drawing.Point(648, 114)
        Me.BL_Style.Name = "BL_Style"
        Me.BL_Style.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BL_Style.Size = New System.Drawing.Size(262, 21)
        Me.BL_Style.TabIndex = 102
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Bearing_Set)
        Me.GroupBox4.Controls.Add(Me.Bearing_Ignore)
        Me.GroupBox4.Location = New System.Drawing.Point(375, 53)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(122, 34)
        Me.GroupBox4.TabIndex = 105
        Me.GroupBox4.TabStop = False
        '
        'Bearing_Set
        '
        Me.Bearing_Set.AutoSize = True
        Me.Bearing_Set.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bearing_Set.Location = New System.Drawing.Point(8, 9)
        Me.Bearing_Set.Name = "Bearing_Set"
        Me.Bearing_Set.Size = New System.Drawing.Size(41, 17)
        Me.Bearing_Set.TabIndex = 101
        Me.Bearing_Set.Text = "Set"
        Me.Bearing_Set.UseVisualStyleBackColor = True
        '
        'Bearing_Ignore
        '
        Me.Bearing_Ignore.AutoSize = True
        Me.Bearing_Ignore.Checked = True
        Me.Bearing_Ignore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bearing_Ignore.Location = New System.Drawing.Point(55, 9)
        Me.Bearing_Ignore.Name = "Bearing_Ignore"
        Me.Bearing_Ignore.Size = New System.Drawing.Size(55, 17)
        Me.Bearing_Ignore.TabIndex = 102
        Me.Bearing_Ignore.TabStop = True
        Me.Bearing_Ignore.Text = "Ignore"
        Me.Bearing_Ignore.UseVisualStyleBackColor = True
        '
        'Bearing
        '
        Me.Bearing.AcceptsReturn = True
        Me.Bearing.BackColor = System.Drawing.SystemColors.Window
        Me.Bearing.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Bearing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bearing.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bearing.Location = New System.Drawing.Point(102, 62)
        Me.Bearing.MaxLength = 0
        Me.Bearing.Name = "Bearing"
        Me.Bearing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bearing.Size = New System.Drawing.Size(64, 20)
        Me.Bearing.TabIndex = 97
        Me.Bearing.Text = "0"
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.SystemColors.Control
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(6, 64)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(96, 18)
        Me.Label52.TabIndex = 96
        Me.Label52.Text = "Bearing:"
        '
        'aBay_Name
        '
        Me.aBay_Name.AcceptsReturn = True
        Me.aBay_Name.BackColor = System.Drawing.SystemColors.Window
        Me.aBay_Name.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.aBay_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aBay_Name.ForeColor = System.Drawing.SystemColors.WindowText
        Me.aBay_Name.Location = New System.Drawing.Point(102, 27)
        Me.aBay_Name.MaxLength = 0
        Me.aBay_Name.Name = "aBay_Name"
        Me.aBay_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aBay_Name.Size = New System.Drawing.Size(395, 20)
        Me.aBay_Name.TabIndex = 94
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(6, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(96, 24)
        Me.Label6.TabIndex = 95
        Me.Label6.Text = "Bay Name:"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Image = Global.Forms_Definition.My.Resources.Resources._Exit
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(12, 231)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(98, 32)
        Me.Button1.TabIndex = 100
        Me.Button1.Text = "   Close"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'CommandButton5
        '
        Me.CommandButton5.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton5.Image = Global.Forms_Definition.My.Resources.Resources.Apply
        Me.CommandButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton5.Location = New System.Drawing.Point(125, 231)
        Me.CommandButton5.Name = "CommandButton5"
        Me.CommandButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton5.Size = New System.Drawing.Size(391, 32)
        Me.CommandButton5.TabIndex = 99
        Me.CommandButton5.Text = "   Override Entry (s)"
        Me.CommandButton5.UseVisualStyleBackColor = False
        '
        'Edit_Parcel_Entry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 270)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CommandButton5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BL_Style)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BA_Arrow)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Edit_Parcel_Entry"
        Me.Text = "Override Entry"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Grade_Set.ResumeLayout(False)
        Me.Grade_Set.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Button1 As Button
    Public WithEvents CommandButton5 As Button
    Friend WithEvents GroupBox1 As GroupBox
    Public WithEvents CommandButton10 As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Bearing_Set As RadioButton
    Friend WithEvents Bearing_Ignore As RadioButton
    Public WithEvents Bearing As TextBox
    Public WithEvents Label52 As Label
    Public WithEvents aBay_Name As TextBox
    Public WithEvents Label6 As Label
    Public WithEvents Label2 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Arrow_Set As RadioButton
    Friend WithEvents Arrow_Ignore As RadioButton
    Public WithEvents BA_Arrow As ComboBox
    Public WithEvents Label1 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label_Set As RadioButton
    Friend WithEvents Label_Ignore As RadioButton
    Public WithEvents BL_Style As ComboBox
    Friend WithEvents Best_Fit As CheckBox
    Friend WithEvents Label_Output As CheckBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents Best_Fit_Set As RadioButton
    Friend WithEvents Best_Fit_Ignore As RadioButton
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Output_Set As RadioButton
    Friend WithEvents Output_Ignore As RadioButton
    Friend WithEvents Grade_Set As GroupBox
    Friend WithEvents GradeSet As RadioButton
    Friend WithEvents Grade_Ignore As RadioButton
    Public WithEvents a_Grade As TextBox
    Public WithEvents Label3 As Label
    Public WithEvents Label4 As Label
    Public WithEvents a_Slope1 As TextBox
End Class
