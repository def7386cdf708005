Partial Class Outputs
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public WithEvents CommandButton5 As System.Windows.Forms.Button
	Public WithEvents COL_1R As System.Windows.Forms.Label
	Public WithEvents COL_2R As System.Windows.Forms.Label
	Public WithEvents COL_1G As System.Windows.Forms.Label
	Public WithEvents COL_1B As System.Windows.Forms.Label
	Public WithEvents COL_2G As System.Windows.Forms.Label
	Public WithEvents COL_2B As System.Windows.Forms.Label
	Public WithEvents Bay_List As System.Windows.Forms.ComboBox
	Public WithEvents CommandButton15 As System.Windows.Forms.Button
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents Label_Style_List As System.Windows.Forms.ComboBox
	Public WithEvents CommandButton16 As System.Windows.Forms.Button
	Public WithEvents CommandButton17 As System.Windows.Forms.Button
	Public WithEvents CommandButton35 As System.Windows.Forms.Button
	Public WithEvents UsePG As System.Windows.Forms.CheckBox
	Public WithEvents Point_Group_List As System.Windows.Forms.ComboBox
	Public WithEvents CommandButton63 As System.Windows.Forms.Button
	Public WithEvents Label_Site_List As System.Windows.Forms.ComboBox
	Public WithEvents Label44 As System.Windows.Forms.Label
	Public WithEvents Delete_Existing As System.Windows.Forms.CheckBox
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents CommandButton21 As System.Windows.Forms.Button
	Public WithEvents CommandButton13 As System.Windows.Forms.Button
	Public WithEvents Object_List As System.Windows.Forms.ComboBox
	Public WithEvents CommandButton7 As System.Windows.Forms.Button
	Public WithEvents CommandButton22 As System.Windows.Forms.Button
	Public WithEvents CommandButton14 As System.Windows.Forms.Button
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Value As System.Windows.Forms.ComboBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents CommandButton10 As System.Windows.Forms.Button
	Public WithEvents DP As System.Windows.Forms.TextBox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Suffix As System.Windows.Forms.TextBox
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Condition As System.Windows.Forms.ComboBox
	Public WithEvents Prefix As System.Windows.Forms.TextBox
	Public WithEvents CommandButton11 As System.Windows.Forms.Button
	Public WithEvents Factor As System.Windows.Forms.TextBox
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents C1 As System.Windows.Forms.Button
	Public WithEvents Label34 As System.Windows.Forms.Label
	Public WithEvents DV As System.Windows.Forms.CheckBox
	Public WithEvents Label35 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents CommandButton9 As System.Windows.Forms.Button
	Public WithEvents Text_Style As System.Windows.Forms.ComboBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Text_Layer As System.Windows.Forms.ComboBox
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Text_Height As System.Windows.Forms.TextBox
	Public WithEvents CommandButton12 As System.Windows.Forms.Button
	Public WithEvents lColour As System.Windows.Forms.ComboBox
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents ENO As System.Windows.Forms.ComboBox
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents C2 As System.Windows.Forms.Button
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents C3 As System.Windows.Forms.Button
	Public WithEvents CommandButton52 As System.Windows.Forms.Button
	Public WithEvents Bay_List4 As System.Windows.Forms.ComboBox
	Public WithEvents Label36 As System.Windows.Forms.Label
	Public WithEvents Label37 As System.Windows.Forms.Label
	Public WithEvents Label_Style_List2 As System.Windows.Forms.ComboBox
	'End of VB6 added code
#End Region
End Class
