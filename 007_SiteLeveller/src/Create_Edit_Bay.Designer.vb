Partial Class Create_Edit_Bay
    Inherits System.Windows.Forms.Form

    Public WithEvents NV As System.Windows.Forms.Label
    Public WithEvents Label48 As System.Windows.Forms.Label
    Public WithEvents NSV As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents Frame14 As System.Windows.Forms.GroupBox
    Public WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Public WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Public WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Public WithEvents Frame16 As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton13 As System.Windows.Forms.Button
    Public WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Public WithEvents Balanced_Design_Surface As System.Windows.Forms.CheckBox
    Public WithEvents Frame17 As System.Windows.Forms.GroupBox
    Public WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Public WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Public WithEvents Frame18 As System.Windows.Forms.GroupBox
    Public WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Public WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Public WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Public WithEvents Frame19 As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton14 As System.Windows.Forms.Button
    Public WithEvents CommandButton15 As System.Windows.Forms.Button
    Public WithEvents AutoCAD_Markers As System.Windows.Forms.CheckBox
    Public WithEvents Frame20 As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton16 As System.Windows.Forms.Button
    Public WithEvents Text_Rotation As System.Windows.Forms.TextBox
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents Frame21 As System.Windows.Forms.GroupBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Design_Surface As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Natural_Surface As System.Windows.Forms.ComboBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents CFT As System.Windows.Forms.TextBox
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents FFT As System.Windows.Forms.TextBox
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents Frame22 As System.Windows.Forms.GroupBox
    Public WithEvents SEP_FA As System.Windows.Forms.CheckBox
End Class
