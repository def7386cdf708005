<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class New_Entry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(New_Entry))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CommandButton10 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.HA_Y = New System.Windows.Forms.Label()
        Me.a_Slope1 = New System.Windows.Forms.TextBox()
        Me.HA_X = New System.Windows.Forms.Label()
        Me.Grade_Sign = New System.Windows.Forms.Label()
        Me.a_Grade = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Bearing = New System.Windows.Forms.TextBox()
        Me.Bay_List = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CommandButton5 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CommandButton10)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Bearing)
        Me.GroupBox1.Controls.Add(Me.Bay_List)
        Me.GroupBox1.Controls.Add(Me.Label52)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(391, 156)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Add Design Entry"
        '
        'CommandButton10
        '
        Me.CommandButton10.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton10.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton10.Image = CType(resources.GetObject("CommandButton10.Image"), System.Drawing.Image)
        Me.CommandButton10.Location = New System.Drawing.Point(172, 54)
        Me.CommandButton10.Name = "CommandButton10"
        Me.CommandButton10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton10.Size = New System.Drawing.Size(27, 24)
        Me.CommandButton10.TabIndex = 109
        Me.CommandButton10.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.HA_Y)
        Me.GroupBox2.Controls.Add(Me.a_Slope1)
        Me.GroupBox2.Controls.Add(Me.HA_X)
        Me.GroupBox2.Controls.Add(Me.Grade_Sign)
        Me.GroupBox2.Controls.Add(Me.a_Grade)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 81)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(368, 65)
        Me.GroupBox2.TabIndex = 92
        Me.GroupBox2.TabStop = False
        '
        'HA_Y
        '
        Me.HA_Y.AutoSize = True
        Me.HA_Y.Location = New System.Drawing.Point(224, 38)
        Me.HA_Y.Name = "HA_Y"
        Me.HA_Y.Size = New System.Drawing.Size(45, 13)
        Me.HA_Y.TabIndex = 97
        Me.HA_Y.Text = "Label3"
        Me.HA_Y.Visible = False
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
        'HA_X
        '
        Me.HA_X.AutoSize = True
        Me.HA_X.Location = New System.Drawing.Point(224, 18)
        Me.HA_X.Name = "HA_X"
        Me.HA_X.Size = New System.Drawing.Size(45, 13)
        Me.HA_X.TabIndex = 96
        Me.HA_X.Text = "Label1"
        Me.HA_X.Visible = False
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
        'Bearing
        '
        Me.Bearing.AcceptsReturn = True
        Me.Bearing.BackColor = System.Drawing.SystemColors.Window
        Me.Bearing.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Bearing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bearing.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bearing.Location = New System.Drawing.Point(102, 58)
        Me.Bearing.MaxLength = 0
        Me.Bearing.Name = "Bearing"
        Me.Bearing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bearing.Size = New System.Drawing.Size(64, 20)
        Me.Bearing.TabIndex = 108
        Me.Bearing.Text = "0"
        '
        'Bay_List
        '
        Me.Bay_List.BackColor = System.Drawing.SystemColors.Window
        Me.Bay_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bay_List.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bay_List.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bay_List.Location = New System.Drawing.Point(102, 31)
        Me.Bay_List.Name = "Bay_List"
        Me.Bay_List.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bay_List.Size = New System.Drawing.Size(272, 21)
        Me.Bay_List.TabIndex = 82
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.SystemColors.Control
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(6, 60)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(96, 18)
        Me.Label52.TabIndex = 107
        Me.Label52.Text = "Bearing:"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(6, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(96, 24)
        Me.Label7.TabIndex = 81
        Me.Label7.Text = "Bay Name:"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Image = Global.Forms_Definition.My.Resources.Resources._Exit
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(12, 212)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(98, 32)
        Me.Button1.TabIndex = 95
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
        Me.CommandButton5.Location = New System.Drawing.Point(12, 174)
        Me.CommandButton5.Name = "CommandButton5"
        Me.CommandButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton5.Size = New System.Drawing.Size(391, 32)
        Me.CommandButton5.TabIndex = 94
        Me.CommandButton5.Text = "   Add Entry"
        Me.CommandButton5.UseVisualStyleBackColor = False
        '
        'New_Entry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 250)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CommandButton5)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "New_Entry"
        Me.Text = "New Entry"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Bay_List As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents a_Grade As System.Windows.Forms.TextBox
    Public WithEvents Grade_Sign As System.Windows.Forms.Label
    Public WithEvents a_Slope1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton5 As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents CommandButton10 As System.Windows.Forms.Button
    Public WithEvents Bearing As System.Windows.Forms.TextBox
    Public WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents HA_X As System.Windows.Forms.Label
    Friend WithEvents HA_Y As System.Windows.Forms.Label
End Class
