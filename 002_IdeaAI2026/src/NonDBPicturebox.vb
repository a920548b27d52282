''' <summary>
''' PictureBox that turns off double buffering at construction and otherwise behaves unchanged.
''' </summary>
Public Class NonDBPicturebox
    Inherits System.Windows.Forms.PictureBox

    Sub New()
        MyBase.New()

        '建構函式

        Me.DoubleBuffered = False
    End Sub
End Class
