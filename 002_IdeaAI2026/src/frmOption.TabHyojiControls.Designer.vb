Partial Class frmOption
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーによって生成されたコード "
	Public WithEvents grdABC As DBDataGridView
    Public WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents _Option2_4 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_18 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_10 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
    Public WithEvents TabOptions As System.Windows.Forms.TabControl
    Public WithEvents TabKoma As System.Windows.Forms.TabPage
    Public WithEvents TabHyoji As System.Windows.Forms.TabPage
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Command02 As System.Windows.Forms.Button
    Public WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Public WithEvents TextSavePath As REMOVEcrlfTextBox
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents CheckTenAll As System.Windows.Forms.CheckBox
    Public WithEvents _Option02_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Option02_1 As System.Windows.Forms.RadioButton
    Public WithEvents CheckSINTYOK As System.Windows.Forms.CheckBox
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents CheckLCNT As System.Windows.Forms.CheckBox
    Public WithEvents _Option3_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Option3_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option3_1 As System.Windows.Forms.RadioButton
    Public WithEvents CheckSSName As System.Windows.Forms.CheckBox
    Public WithEvents CheckDBL As System.Windows.Forms.CheckBox
    Public WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CheckRY As System.Windows.Forms.CheckBox
    Public WithEvents CheckItteVA As System.Windows.Forms.CheckBox
    Public WithEvents CheckItteV As System.Windows.Forms.CheckBox
    Public WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Public WithEvents _Check1_3 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_2 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_1 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_0 As System.Windows.Forms.CheckBox
    Public WithEvents CheckTEIANV As System.Windows.Forms.CheckBox
    Public WithEvents CheckRENDO As System.Windows.Forms.CheckBox
    Public WithEvents Command05 As System.Windows.Forms.Button
    Public WithEvents Command01 As System.Windows.Forms.Button
    Public WithEvents Command03 As System.Windows.Forms.Button
	Public WithEvents _Picture3_2 As System.Windows.Forms.Panel
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Picture3_3 As System.Windows.Forms.Panel
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	
    Public WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Public WithEvents CheckGuideB As System.Windows.Forms.CheckBox
    Public WithEvents CheckGuide As System.Windows.Forms.CheckBox
#End Region 
End Class
