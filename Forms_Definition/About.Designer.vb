<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents aVersion As System.Windows.Forms.Label
    Public WithEvents aDate As System.Windows.Forms.Label
    Public WithEvents Image2 As System.Windows.Forms.PictureBox
    Public WithEvents Image3 As System.Windows.Forms.PictureBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(About))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.aVersion = New System.Windows.Forms.Label()
        Me.aDate = New System.Windows.Forms.Label()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.Image3 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'About
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.ClientSize = New System.Drawing.Size(561, 443)
        Me.Location = New System.Drawing.Point(3, 19)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "About"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Text = "Developed by Alex Example"
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Size = New System.Drawing.Size(432, 24)
        Me.Label1.Location = New System.Drawing.Point(8, 400)
        Me.Label1.TabIndex = 0
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.Enabled = True
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.UseMnemonic = True
        Me.Label1.Visible = True
        Me.Label1.AutoSize = False
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Text = "Version:"
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Size = New System.Drawing.Size(112, 40)
        Me.Label2.Location = New System.Drawing.Point(112, 200)
        Me.Label2.TabIndex = 2
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.Enabled = True
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.UseMnemonic = True
        Me.Label2.Visible = True
        Me.Label2.AutoSize = False
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Text = "Date:"
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Size = New System.Drawing.Size(120, 24)
        Me.Label3.Location = New System.Drawing.Point(112, 240)
        Me.Label3.TabIndex = 4
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label3.Enabled = True
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.UseMnemonic = True
        Me.Label3.Visible = True
        Me.Label3.AutoSize = False
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label3.Name = "Label3"
        '
        'aVersion
        '
        Me.aVersion.BackColor = System.Drawing.Color.Transparent
        Me.aVersion.Text = "BETA 1"
        Me.aVersion.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aVersion.Size = New System.Drawing.Size(432, 40)
        Me.aVersion.Location = New System.Drawing.Point(232, 200)
        Me.aVersion.TabIndex = 3
        Me.aVersion.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.aVersion.Enabled = True
        Me.aVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.aVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aVersion.UseMnemonic = True
        Me.aVersion.Visible = True
        Me.aVersion.AutoSize = False
        Me.aVersion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.aVersion.Name = "aVersion"
        '
        'aDate
        '
        Me.aDate.BackColor = System.Drawing.Color.Transparent
        Me.aDate.Text = "12th November, 2009"
        Me.aDate.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aDate.Size = New System.Drawing.Size(408, 32)
        Me.aDate.Location = New System.Drawing.Point(232, 240)
        Me.aDate.TabIndex = 1
        Me.aDate.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.aDate.Enabled = True
        Me.aDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.aDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aDate.UseMnemonic = True
        Me.aDate.Visible = True
        Me.aDate.AutoSize = False
        Me.aDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.aDate.Name = "aDate"
        '
        'Image2
        '
        Me.Image2.Size = New System.Drawing.Size(216, 72)
        Me.Image2.Location = New System.Drawing.Point(8, 336)
        Me.Image2.Enabled = True
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.Image2.Visible = True
        Me.Image2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Image2.Name = "Image2"
        '
        'Image3
        '
        Me.Image3.Size = New System.Drawing.Size(488, 128)
        Me.Image3.Location = New System.Drawing.Point(32, 16)
        Me.Image3.Enabled = True
        Me.Image3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.Image3.Visible = True
        Me.Image3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Image3.Name = "Image3"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label4.Text = "With input from Sam Sample && Jo Placeholder"
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Size = New System.Drawing.Size(432, 24)
        Me.Label4.Location = New System.Drawing.Point(8, 422)
        Me.Label4.TabIndex = 5
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label4.Enabled = True
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.UseMnemonic = True
        Me.Label4.Visible = True
        Me.Label4.AutoSize = False
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label4.Name = "Label4"
        '
        'About
        '
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.aVersion)
        Me.Controls.Add(Me.aDate)
        Me.Controls.Add(Me.Image2)
        Me.Controls.Add(Me.Image3)
        Me.Controls.Add(Me.Label4)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
