Partial Class Grade_Feature_Line
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Private aTick As Double = 0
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
	Public WithEvents CommandButton1 As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Hinge_Point_Ch As System.Windows.Forms.ComboBox
	Public WithEvents a_Grade As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Grade_Sign As System.Windows.Forms.Label
	Public WithEvents Hinge_Point_Z As System.Windows.Forms.TextBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents CommandButton3 As System.Windows.Forms.Button
	Public WithEvents L1 As System.Windows.Forms.CheckBox
	Public WithEvents L2 As System.Windows.Forms.CheckBox
	Public WithEvents Label52 As System.Windows.Forms.Label
	Public WithEvents CommandButton7 As System.Windows.Forms.Button
	Public WithEvents CommandButton8 As System.Windows.Forms.Button
	Public WithEvents CommandButton9 As System.Windows.Forms.Button
	Public WithEvents CommandButton10 As System.Windows.Forms.Button
	Public WithEvents Grade_Angle As System.Windows.Forms.TextBox
	Public WithEvents FL_Display As System.Windows.Forms.TextBox
	Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
	Public WithEvents Change_GS As System.Windows.Forms.Button
	Public WithEvents a_Slope1 As System.Windows.Forms.TextBox
	Public WithEvents FL_Frame As System.Windows.Forms.GroupBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents ListBox1 As System.Windows.Forms.ListBox
	Public WithEvents CommandButton13 As System.Windows.Forms.Button
	Public WithEvents CommandButton14 As System.Windows.Forms.Button
	Public WithEvents CommandButton15 As System.Windows.Forms.Button
	Public WithEvents CommandButton16 As System.Windows.Forms.Button
	Public WithEvents CommandButton17 As System.Windows.Forms.Button
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Create_Surface As System.Windows.Forms.CheckBox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label37 As System.Windows.Forms.Label
	Public WithEvents Label40 As System.Windows.Forms.Label
	Public WithEvents Label44 As System.Windows.Forms.Label
	Public WithEvents Label46 As System.Windows.Forms.Label
	Public WithEvents SC_Text As System.Windows.Forms.TextBox
	Public WithEvents SF_Text As System.Windows.Forms.TextBox
	Public WithEvents TC_Text As System.Windows.Forms.TextBox
	Public WithEvents RT_Text As System.Windows.Forms.TextBox
	Public WithEvents CUTHA_Text As System.Windows.Forms.TextBox
	Public WithEvents Label53 As System.Windows.Forms.Label
	Public WithEvents Haul_Text As System.Windows.Forms.TextBox
	Public WithEvents Label55 As System.Windows.Forms.Label
	Public WithEvents Bay_Area As System.Windows.Forms.TextBox
	Public WithEvents Label57 As System.Windows.Forms.Label
	Public WithEvents Bay_Elevations As System.Windows.Forms.TextBox
	Public WithEvents Label58 As System.Windows.Forms.Label
	Public WithEvents TTC As System.Windows.Forms.TextBox
	Public WithEvents TTF As System.Windows.Forms.TextBox
	Public WithEvents Label66 As System.Windows.Forms.Label
	Public WithEvents Label67 As System.Windows.Forms.Label
	Public WithEvents To_CUT As System.Windows.Forms.TextBox
	Public WithEvents Label71 As System.Windows.Forms.Label
	Public WithEvents Label72 As System.Windows.Forms.Label
	Public WithEvents To_FILL As System.Windows.Forms.TextBox
	Public WithEvents Import_Export As System.Windows.Forms.TextBox
	Public WithEvents Label73 As System.Windows.Forms.Label
	Public WithEvents Frame14 As System.Windows.Forms.GroupBox
	Public WithEvents TC As System.Windows.Forms.Label
	Public WithEvents RT As System.Windows.Forms.Label
	Public WithEvents SC As System.Windows.Forms.Label
	Public WithEvents SF As System.Windows.Forms.Label
	Public WithEvents NV As System.Windows.Forms.Label
	Public WithEvents Label48 As System.Windows.Forms.Label
	Public WithEvents NSV As System.Windows.Forms.Label
	Public WithEvents Label50 As System.Windows.Forms.Label
#End Region
End Class
