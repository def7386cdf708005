Partial Class Outputs
    Inherits System.Windows.Forms.Form

    Public WithEvents CommandButton53 As System.Windows.Forms.Button
    Public WithEvents Frame11 As System.Windows.Forms.GroupBox
    Public WithEvents aUpdate As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents cINDEX As System.Windows.Forms.Label
End Class
