Partial Class frmLessonS
    Inherits System.Windows.Forms.Form

    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents _Command7_6 As System.Windows.Forms.Button
    Public WithEvents _Command7_5 As System.Windows.Forms.Button
    Public WithEvents _Command7_4 As System.Windows.Forms.Button
    Public WithEvents _Command7_3 As System.Windows.Forms.Button
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _Command3_4 As System.Windows.Forms.Button
    Public WithEvents _Command3_3 As System.Windows.Forms.Button
    Public WithEvents _Command3_2 As System.Windows.Forms.Button
    Public WithEvents _Command3_0 As System.Windows.Forms.Button
    Public WithEvents _Command3_1 As System.Windows.Forms.Button
    Public WithEvents _Picture2_1 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_41 As System.Windows.Forms.PictureBox
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents _Text1_2 As REMOVEcrlfTextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents comMODE As System.Windows.Forms.Button
    Public WithEvents _txtName_2 As REMOVEcrlfTextBox
    Public WithEvents _txtName_1 As REMOVEcrlfTextBox
    Public WithEvents _txtName_0 As REMOVEcrlfTextBox
    Public WithEvents Picture3 As System.Windows.Forms.PictureBox
    Public WithEvents Check2DayRun As System.Windows.Forms.CheckBox
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents Check2PerDay As System.Windows.Forms.CheckBox
    Public WithEvents PicJ As System.Windows.Forms.PictureBox
    Public WithEvents PicY As System.Windows.Forms.PictureBox
    Public WithEvents lblLesson As System.Windows.Forms.Label
    Public WithEvents _Label1_5 As System.Windows.Forms.Label
    Public WithEvents _Label1_4 As System.Windows.Forms.Label
    Public WithEvents _Label1_3 As System.Windows.Forms.Label
    Public WithEvents _Label1_2 As System.Windows.Forms.Label
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label

End Class
