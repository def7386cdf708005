<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BestFit_Report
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
        Me.CommandButton5 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BF_Report = New System.Windows.Forms.ListView()
        Me.ColumnHeader27 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.rHeading = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CommandButton5
        '
        Me.CommandButton5.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton5.Image = Global.Forms_Definition.My.Resources.Resources._Exit
        Me.CommandButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton5.Location = New System.Drawing.Point(12, 498)
        Me.CommandButton5.Name = "CommandButton5"
        Me.CommandButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton5.Size = New System.Drawing.Size(98, 32)
        Me.CommandButton5.TabIndex = 2
        Me.CommandButton5.Text = "   Close"
        Me.CommandButton5.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rHeading)
        Me.GroupBox1.Controls.Add(Me.BF_Report)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(757, 480)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'BF_Report
        '
        Me.BF_Report.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader27, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader12, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.BF_Report.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BF_Report.FullRowSelect = True
        Me.BF_Report.Location = New System.Drawing.Point(17, 43)
        Me.BF_Report.Name = "BF_Report"
        Me.BF_Report.Size = New System.Drawing.Size(734, 419)
        Me.BF_Report.TabIndex = 35
        Me.BF_Report.UseCompatibleStateImageBehavior = False
        Me.BF_Report.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "Pass"
        Me.ColumnHeader27.Width = 50
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Total Cut"
        Me.ColumnHeader1.Width = 120
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Total Fill"
        Me.ColumnHeader2.Width = 120
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "% Fit"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Elevation"
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Grade"
        Me.ColumnHeader4.Width = 80
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Earthworks"
        Me.ColumnHeader5.Width = 80
        '
        'rHeading
        '
        Me.rHeading.AutoSize = True
        Me.rHeading.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rHeading.Location = New System.Drawing.Point(14, 16)
        Me.rHeading.Name = "rHeading"
        Me.rHeading.Size = New System.Drawing.Size(0, 19)
        Me.rHeading.TabIndex = 36
        '
        'BestFit_Report
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(781, 535)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CommandButton5)
        Me.Name = "BestFit_Report"
        Me.Text = "Best Fit Report"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CommandButton5 As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents BF_Report As ListView
    Friend WithEvents ColumnHeader27 As ColumnHeader
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader12 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents rHeading As Label
End Class
