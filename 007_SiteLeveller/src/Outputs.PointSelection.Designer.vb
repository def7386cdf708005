Partial Class Outputs
    Inherits System.Windows.Forms.Form

    Public WithEvents Label36 As System.Windows.Forms.Label
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents Label_Style_List2 As System.Windows.Forms.ComboBox
    Public WithEvents CommandButton53 As System.Windows.Forms.Button
    Public WithEvents Frame11 As System.Windows.Forms.GroupBox
    Public WithEvents aUpdate As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents cINDEX As System.Windows.Forms.Label
End Class
