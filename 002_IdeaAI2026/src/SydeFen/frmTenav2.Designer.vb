Imports IdeaAI2026
Namespace Global.SydeFen
Partial Class frmTenav2
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents _Command2_0 As System.Windows.Forms.Button
	Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _Com1_0 As System.Windows.Forms.Button
	Public WithEvents Pic1 As System.Windows.Forms.PictureBox
	Public WithEvents Vbar As System.Windows.Forms.VScrollBar
	Public WithEvents Hbar As System.Windows.Forms.HScrollBar
	Public WithEvents _Command1_0 As System.Windows.Forms.Button
	Public WithEvents _Command1_1 As System.Windows.Forms.Button
	Public WithEvents Slider1 As System.Windows.Forms.TrackBar
#End Region 
End Class
End Namespace
