Partial Class frmOption
#Region "Windows フォーム デザイナで必要です。"
    Inherits System.Windows.Forms.Form
    Public WithEvents CheckTryLIMIT As System.Windows.Forms.CheckBox
    Public WithEvents CheckOSIDASIRoom As System.Windows.Forms.CheckBox
    Public WithEvents CheckChoukou As System.Windows.Forms.CheckBox
    Public WithEvents CheckTEIAN As System.Windows.Forms.CheckBox
    Public WithEvents CheckOSIDASI As System.Windows.Forms.CheckBox
    Public WithEvents _Label2_4 As System.Windows.Forms.Label
    Public WithEvents _Label2_3 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents _Option2_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
#End Region
End Class
