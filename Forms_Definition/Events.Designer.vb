<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Events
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
        Me.Event_Text = New System.Windows.Forms.TextBox()
        Me.CommandButton4 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Event_Text
        '
        Me.Event_Text.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Event_Text.Location = New System.Drawing.Point(2, 3)
        Me.Event_Text.Multiline = True
        Me.Event_Text.Name = "Event_Text"
        Me.Event_Text.Size = New System.Drawing.Size(600, 323)
        Me.Event_Text.TabIndex = 0
        '
        'CommandButton4
        '
        Me.CommandButton4.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton4.Image = Global.Forms_Definition.My.Resources.Resources._Exit
        Me.CommandButton4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommandButton4.Location = New System.Drawing.Point(12, 332)
        Me.CommandButton4.Name = "CommandButton4"
        Me.CommandButton4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton4.Size = New System.Drawing.Size(101, 32)
        Me.CommandButton4.TabIndex = 2
        Me.CommandButton4.Text = "   Close"
        Me.CommandButton4.UseVisualStyleBackColor = False
        '
        'Events
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(606, 376)
        Me.Controls.Add(Me.CommandButton4)
        Me.Controls.Add(Me.Event_Text)
        Me.Name = "Events"
        Me.Text = "Events"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Event_Text As System.Windows.Forms.TextBox
    Public WithEvents CommandButton4 As System.Windows.Forms.Button
End Class
