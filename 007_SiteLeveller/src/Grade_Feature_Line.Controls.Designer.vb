Partial Class Grade_Feature_Line
    Inherits System.Windows.Forms.Form

    Public WithEvents f_Perp_Gradient As System.Windows.Forms.Label
    Public WithEvents CommandButton21 As System.Windows.Forms.Button
    Public WithEvents Design_Surface As System.Windows.Forms.TextBox
    Public WithEvents Label59 As System.Windows.Forms.Label
    Public WithEvents CommandButton27 As System.Windows.Forms.Button

    Public WithEvents Surface_Adjust As System.Windows.Forms.Label
    Public WithEvents Label70 As System.Windows.Forms.Label
    Public WithEvents Surface_Frame As System.Windows.Forms.GroupBox
    Public WithEvents Label61 As System.Windows.Forms.Label
    Public WithEvents REF_X As System.Windows.Forms.TextBox
    Public WithEvents REF_Z As System.Windows.Forms.TextBox
    Public WithEvents Label64 As System.Windows.Forms.Label
    Public WithEvents Label65 As System.Windows.Forms.Label
    Public WithEvents CommandButton24 As System.Windows.Forms.Button
    Public WithEvents CommandButton26 As System.Windows.Forms.Button
    Public WithEvents REF_Y As System.Windows.Forms.TextBox
    Public WithEvents Temp4 As System.Windows.Forms.Label
    Public WithEvents Feature_Line As System.Windows.Forms.ComboBox
    Public WithEvents Find_Hinge As System.Windows.Forms.Label
    Public WithEvents jHP As System.Windows.Forms.Label
    Public WithEvents jElevation As System.Windows.Forms.Label
    Public WithEvents jGrade As System.Windows.Forms.Label
    Public WithEvents No_Update As System.Windows.Forms.Label
    Public WithEvents CommandButton28 As System.Windows.Forms.Button

    Public WithEvents Defined_BDY As System.Windows.Forms.Label
    Public WithEvents DF1X As System.Windows.Forms.Label
    Public WithEvents DF1Y As System.Windows.Forms.Label
    Public WithEvents DF2X As System.Windows.Forms.Label
    Public WithEvents DF2Y As System.Windows.Forms.Label
    Public WithEvents HingePX As System.Windows.Forms.Label
    Public WithEvents HingePY As System.Windows.Forms.Label
    Public WithEvents a_Slope As System.Windows.Forms.TextBox
    Public WithEvents Label69 As System.Windows.Forms.Label
    Public WithEvents CommandButton30 As System.Windows.Forms.Button
    Public WithEvents CommandButton31 As System.Windows.Forms.Button
    Public WithEvents CommandButton32 As System.Windows.Forms.Button
    Public WithEvents Hinge_Pont_Z As System.Windows.Forms.Label
    Public WithEvents ABS_CUTFILL As System.Windows.Forms.Label
    Public WithEvents Batch_Z As System.Windows.Forms.Label
    Public WithEvents aCenter_X As System.Windows.Forms.Label
    Public WithEvents aCenter_Y As System.Windows.Forms.Label

End Class
