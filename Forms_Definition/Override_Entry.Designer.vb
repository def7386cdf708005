<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Override_Entry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Override_Entry))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CommandButton10 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Bearing_Set = New System.Windows.Forms.RadioButton()
        Me.Bearing_Ignore = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.HP_Calculate = New System.Windows.Forms.RadioButton()
        Me.HP_Set = New System.Windows.Forms.RadioButton()
        Me.HP_Ignore = New System.Windows.Forms.RadioButton()
        Me.Bearing = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Hinge_Point_Z = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Grade_Set = New System.Windows.Forms.RadioButton()
        Me.Grade_Ignore = New System.Windows.Forms.RadioButton()
        Me.a_Slope1 = New System.Windows.Forms.TextBox()
        Me.Grade_Sign = New System.Windows.Forms.Label()
        Me.a_Grade = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CommandButton5 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CommandButton10)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.Bearing)
        Me.GroupBox1.Controls.Add(Me.Label52)
        Me.GroupBox1.Controls.Add(Me.Hinge_Point_Z)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(391, 155)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Override Entry"
        '
        'CommandButton10
        '
        Me.CommandButton10.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton10.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton10.Image = CType(resources.GetObject("CommandButton10.Image"), System.Drawing.Image)
        Me.CommandButton10.Location = New System.Drawing.Point(343, 58)
        Me.CommandButton10.Name = "CommandButton10"
        Me.CommandButton10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton10.Size = New System.Drawing.Size(27, 24)
        Me.CommandButton10.TabIndex = 106
        Me.CommandButton10.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Bearing_Set)
        Me.GroupBox4.Controls.Add(Me.Bearing_Ignore)
        Me.GroupBox4.Location = New System.Drawing.Point(215, 52)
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
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.HP_Calculate)
        Me.GroupBox3.Controls.Add(Me.HP_Set)
        Me.GroupBox3.Controls.Add(Me.HP_Ignore)
        Me.GroupBox3.Location = New System.Drawing.Point(172, 13)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(205, 34)
        Me.GroupBox3.TabIndex = 104
        Me.GroupBox3.TabStop = False
        '
        'HP_Calculate
        '
        Me.HP_Calculate.AutoSize = True
        Me.HP_Calculate.Checked = True
        Me.HP_Calculate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HP_Calculate.Location = New System.Drawing.Point(116, 9)
        Me.HP_Calculate.Name = "HP_Calculate"
        Me.HP_Calculate.Size = New System.Drawing.Size(69, 17)
        Me.HP_Calculate.TabIndex = 103
        Me.HP_Calculate.TabStop = True
        Me.HP_Calculate.Text = "Calculate"
        Me.HP_Calculate.UseVisualStyleBackColor = True
        '
        'HP_Set
        '
        Me.HP_Set.AutoSize = True
        Me.HP_Set.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HP_Set.Location = New System.Drawing.Point(8, 9)
        Me.HP_Set.Name = "HP_Set"
        Me.HP_Set.Size = New System.Drawing.Size(41, 17)
        Me.HP_Set.TabIndex = 101
        Me.HP_Set.Text = "Set"
        Me.HP_Set.UseVisualStyleBackColor = True
        '
        'HP_Ignore
        '
        Me.HP_Ignore.AutoSize = True
        Me.HP_Ignore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HP_Ignore.Location = New System.Drawing.Point(55, 9)
        Me.HP_Ignore.Name = "HP_Ignore"
        Me.HP_Ignore.Size = New System.Drawing.Size(55, 17)
        Me.HP_Ignore.TabIndex = 102
        Me.HP_Ignore.Text = "Ignore"
        Me.HP_Ignore.UseVisualStyleBackColor = True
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
        'Hinge_Point_Z
        '
        Me.Hinge_Point_Z.AcceptsReturn = True
        Me.Hinge_Point_Z.BackColor = System.Drawing.SystemColors.Window
        Me.Hinge_Point_Z.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Hinge_Point_Z.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Hinge_Point_Z.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Hinge_Point_Z.Location = New System.Drawing.Point(102, 27)
        Me.Hinge_Point_Z.MaxLength = 0
        Me.Hinge_Point_Z.Name = "Hinge_Point_Z"
        Me.Hinge_Point_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Hinge_Point_Z.Size = New System.Drawing.Size(64, 20)
        Me.Hinge_Point_Z.TabIndex = 94
        Me.Hinge_Point_Z.Text = "100.000"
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
        Me.Label6.Text = "Hinge Point Z:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.a_Slope1)
        Me.GroupBox2.Controls.Add(Me.Grade_Sign)
        Me.GroupBox2.Controls.Add(Me.a_Grade)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 84)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(368, 65)
        Me.GroupBox2.TabIndex = 93
        Me.GroupBox2.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Grade_Set)
        Me.GroupBox5.Controls.Add(Me.Grade_Ignore)
        Me.GroupBox5.Location = New System.Drawing.Point(206, 19)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(122, 34)
        Me.GroupBox5.TabIndex = 106
        Me.GroupBox5.TabStop = False
        '
        'Grade_Set
        '
        Me.Grade_Set.AutoSize = True
        Me.Grade_Set.Checked = True
        Me.Grade_Set.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grade_Set.Location = New System.Drawing.Point(8, 9)
        Me.Grade_Set.Name = "Grade_Set"
        Me.Grade_Set.Size = New System.Drawing.Size(41, 17)
        Me.Grade_Set.TabIndex = 101
        Me.Grade_Set.TabStop = True
        Me.Grade_Set.Text = "Set"
        Me.Grade_Set.UseVisualStyleBackColor = True
        '
        'Grade_Ignore
        '
        Me.Grade_Ignore.AutoSize = True
        Me.Grade_Ignore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grade_Ignore.Location = New System.Drawing.Point(55, 9)
        Me.Grade_Ignore.Name = "Grade_Ignore"
        Me.Grade_Ignore.Size = New System.Drawing.Size(55, 17)
        Me.Grade_Ignore.TabIndex = 102
        Me.Grade_Ignore.Text = "Ignore"
        Me.Grade_Ignore.UseVisualStyleBackColor = True
        '
        'a_Slope1
        '
        Me.a_Slope1.AcceptsReturn = True
        Me.a_Slope1.BackColor = System.Drawing.SystemColors.Window
        Me.a_Slope1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.a_Slope1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.a_Slope1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.a_Slope1.Location = New System.Drawing.Point(108, 36)
        Me.a_Slope1.MaxLength = 0
        Me.a_Slope1.Name = "a_Slope1"
        Me.a_Slope1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.a_Slope1.Size = New System.Drawing.Size(56, 20)
        Me.a_Slope1.TabIndex = 86
        Me.a_Slope1.Text = "700"
        '
        'Grade_Sign
        '
        Me.Grade_Sign.BackColor = System.Drawing.SystemColors.Control
        Me.Grade_Sign.Cursor = System.Windows.Forms.Cursors.Default
        Me.Grade_Sign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grade_Sign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Grade_Sign.Location = New System.Drawing.Point(172, 14)
        Me.Grade_Sign.Name = "Grade_Sign"
        Me.Grade_Sign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Grade_Sign.Size = New System.Drawing.Size(18, 15)
        Me.Grade_Sign.TabIndex = 84
        Me.Grade_Sign.Text = "%"
        '
        'a_Grade
        '
        Me.a_Grade.AcceptsReturn = True
        Me.a_Grade.BackColor = System.Drawing.SystemColors.Window
        Me.a_Grade.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.a_Grade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.a_Grade.ForeColor = System.Drawing.SystemColors.WindowText
        Me.a_Grade.Location = New System.Drawing.Point(108, 11)
        Me.a_Grade.MaxLength = 0
        Me.a_Grade.Name = "a_Grade"
        Me.a_Grade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.a_Grade.Size = New System.Drawing.Size(56, 20)
        Me.a_Grade.TabIndex = 83
        Me.a_Grade.Text = ".05"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(12, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(96, 18)
        Me.Label5.TabIndex = 88
        Me.Label5.Text = "Grade:             -"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(96, 23)
        Me.Label2.TabIndex = 87
        Me.Label2.Text = "Slope:             1:"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Image = Global.Forms_Definition.My.Resources.Resources._Exit
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(12, 211)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(98, 32)
        Me.Button1.TabIndex = 97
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
        Me.CommandButton5.Location = New System.Drawing.Point(12, 173)
        Me.CommandButton5.Name = "CommandButton5"
        Me.CommandButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton5.Size = New System.Drawing.Size(391, 32)
        Me.CommandButton5.TabIndex = 96
        Me.CommandButton5.Text = "   Override Entry (s)"
        Me.CommandButton5.UseVisualStyleBackColor = False
        '
        'Override_Entry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(411, 247)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CommandButton5)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Override_Entry"
        Me.Text = "Override Entry"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Public WithEvents Button1 As Button
    Public WithEvents CommandButton5 As Button
    Friend WithEvents GroupBox2 As GroupBox
    Public WithEvents a_Slope1 As TextBox
    Public WithEvents Grade_Sign As Label
    Public WithEvents a_Grade As TextBox
    Public WithEvents Label5 As Label
    Public WithEvents Label2 As Label
    Public WithEvents Hinge_Point_Z As TextBox
    Public WithEvents Label6 As Label
    Public WithEvents Bearing As TextBox
    Public WithEvents Label52 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Bearing_Set As RadioButton
    Friend WithEvents Bearing_Ignore As RadioButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents HP_Calculate As RadioButton
    Friend WithEvents HP_Set As RadioButton
    Friend WithEvents HP_Ignore As RadioButton
    Public WithEvents CommandButton10 As Button
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Grade_Set As RadioButton
    Friend WithEvents Grade_Ignore As RadioButton
End Class
