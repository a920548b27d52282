Partial Class frmRoomS
    Inherits System.Windows.Forms.Form

    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents comMODE As System.Windows.Forms.Button
    Public WithEvents Picture3 As System.Windows.Forms.PictureBox
    Public WithEvents lblRoom As System.Windows.Forms.Label
End Class
