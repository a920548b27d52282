Partial Class PrnSet
    Inherits System.Windows.Forms.Form

    Public WithEvents _txtTea_2 As System.Windows.Forms.Label
    Public WithEvents _txtTea_3 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents _chkRom_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRom_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRom_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRom_3 As System.Windows.Forms.CheckBox
    Public WithEvents _txtRom_0 As System.Windows.Forms.Label
    Public WithEvents _txtRom_1 As System.Windows.Forms.Label
    Public WithEvents _txtRom_2 As System.Windows.Forms.Label
    Public WithEvents _txtRom_3 As System.Windows.Forms.Label
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents _chkLsn_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkLsn_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkLsn_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkLsn_0 As System.Windows.Forms.CheckBox
    Public WithEvents _txtLsn_0 As System.Windows.Forms.Label
    Public WithEvents _txtLsn_1 As System.Windows.Forms.Label
    Public WithEvents _txtLsn_2 As System.Windows.Forms.Label
    Public WithEvents _txtLsn_3 As System.Windows.Forms.Label
    Public WithEvents Frame9 As System.Windows.Forms.GroupBox
    Public WithEvents Frame11 As System.Windows.Forms.GroupBox
    Public WithEvents _Command1_6 As System.Windows.Forms.Button
    Public WithEvents _Command2_1 As System.Windows.Forms.Button
    Public WithEvents _Command2_2 As System.Windows.Forms.Button
    Public WithEvents _Command1_5 As System.Windows.Forms.Button
    Public WithEvents _Command1_4 As System.Windows.Forms.Button
    Public WithEvents CheckZoom As System.Windows.Forms.CheckBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Frame12 As System.Windows.Forms.GroupBox
End Class
