<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FlowRate_Selection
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
        Me.Flow_Rate_List = New System.Windows.Forms.ListView()
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.txt_FlowRate = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CommandButton5 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Flow_Rate_List
        '
        Me.Flow_Rate_List.AccessibleDescription = ""
        Me.Flow_Rate_List.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13, Me.ColumnHeader1})
        Me.Flow_Rate_List.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Flow_Rate_List.FullRowSelect = True
        Me.Flow_Rate_List.Location = New System.Drawing.Point(6, 46)
        Me.Flow_Rate_List.Name = "Flow_Rate_List"
        Me.Flow_Rate_List.Size = New System.Drawing.Size(328, 493)
        Me.Flow_Rate_List.TabIndex = 34
        Me.Flow_Rate_List.UseCompatibleStateImageBehavior = False
        Me.Flow_Rate_List.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Bay"
        Me.ColumnHeader13.Width = 200
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Flow Rate"
        Me.ColumnHeader1.Width = 100
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button8)
        Me.GroupBox1.Controls.Add(Me.txt_FlowRate)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Flow_Rate_List)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(344, 547)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.SystemColors.Control
        Me.Button8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button8.Image = Global.Forms_Definition.My.Resources.Resources.Apply
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button8.Location = New System.Drawing.Point(227, 13)
        Me.Button8.Name = "Button8"
        Me.Button8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button8.Size = New System.Drawing.Size(107, 27)
        Me.Button8.TabIndex = 37
        Me.Button8.Text = "   Apply "
        Me.Button8.UseVisualStyleBackColor = False
        '
        'txt_FlowRate
        '
        Me.txt_FlowRate.AcceptsReturn = True
        Me.txt_FlowRate.BackColor = System.Drawing.Color.White
        Me.txt_FlowRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_FlowRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_FlowRate.Location = New System.Drawing.Point(111, 16)
        Me.txt_FlowRate.MaxLength = 0
        Me.txt_FlowRate.Name = "txt_FlowRate"
        Me.txt_FlowRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_FlowRate.Size = New System.Drawing.Size(59, 20)
        Me.txt_FlowRate.TabIndex = 36
        Me.txt_FlowRate.Text = "0"
        Me.txt_FlowRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Flow Rate:"
        '
        'CommandButton5
        '
        Me.CommandButton5.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton5.Image = Global.Forms_Definition.My.Resources.Resources._Exit
        Me.CommandButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton5.Location = New System.Drawing.Point(12, 565)
        Me.CommandButton5.Name = "CommandButton5"
        Me.CommandButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton5.Size = New System.Drawing.Size(96, 32)
        Me.CommandButton5.TabIndex = 36
        Me.CommandButton5.Text = "   Close"
        Me.CommandButton5.UseVisualStyleBackColor = False
        '
        'FlowRate_Selection
        '
        Me.AccessibleDescription = "v"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(364, 605)
        Me.Controls.Add(Me.CommandButton5)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FlowRate_Selection"
        Me.Text = "Bay Flow Rate"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Flow_Rate_List As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txt_FlowRate As System.Windows.Forms.TextBox
    Public WithEvents Button8 As System.Windows.Forms.Button
    Public WithEvents CommandButton5 As System.Windows.Forms.Button
End Class
