Partial Class frmsinki
    Inherits System.Windows.Forms.Form

    Public WithEvents _Text2_1 As REMOVEcrlfTextBox
    Public WithEvents PicYoubi As PictureBox
    Public WithEvents PicJigen As PictureBox
    Public WithEvents _Command2_0 As Button
    Public WithEvents _Label2_0 As Label
    Public WithEvents _Label2_1 As Label
    Public WithEvents _Label2_2 As Label
    Public WithEvents _Label2_3 As Label
    Public WithEvents Frame2 As GroupBox
    Public WithEvents _Option1_8 As RadioButton
    Public WithEvents _Option1_5 As RadioButton
    Public WithEvents _Option1_4 As RadioButton
    Public WithEvents _Option1_3 As RadioButton
    Public WithEvents Frame1 As GroupBox
    Public WithEvents _Command1_0 As Button
    Public WithEvents _Command1_1 As Button
    Public WithEvents _Command1_2 As Button
    Public WithEvents _Check1_5 As CheckBox
    Public WithEvents _Check1_4 As CheckBox
    Public WithEvents _Check1_3 As CheckBox
    Public WithEvents _Check1_2 As CheckBox
    Public WithEvents _Check1_1 As CheckBox
    Public WithEvents framGakkou As GroupBox
    Public WithEvents _Text1_Jikanwarimei As REMOVEcrlfTextBox
    Public WithEvents _Text1_Gakkoumei As REMOVEcrlfTextBox
    Public WithEvents _Label1_1 As Label
    Public WithEvents _Label1_0 As Label
End Class
