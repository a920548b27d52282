Option Strict Off
Option Explicit On

''' <summary>
''' 読込・保存・印刷中の「お待ち下さい」表示。Pict1 は読込の進み（ImageList1 の 9 コマ）、
''' picBox と Timer2 は印刷中の動き。
''' </summary>
Friend Class frmMsg
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblMessage As New System.Windows.Forms.Label
    Friend WithEvents Pict1 As New System.Windows.Forms.PictureBox
    Friend WithEvents picBox As New System.Windows.Forms.PictureBox
    Friend WithEvents Timer2 As New System.Windows.Forms.Timer
    Friend ImageList1 As New System.Windows.Forms.ImageList
    ''' <summary>
    ''' This holds the bar step, from 0 to 9. Each timer tick moves it on by one and wraps it after
    ''' 9.
    ''' </summary>
    Private intTick As Integer

    Public Sub New()
        MyBase.New()
        Me.Name = "frmMsg"
        Me.Text = "お待ち下さい"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ClientSize = New Size(290, 100)
        Pict1.SetBounds(8, 8, 32, 32)
        picBox.SetBounds(8, 48, 274, 12)
        picBox.Visible = False
        lblMessage.SetBounds(48, 8, 234, 36)
        lblMessage.AutoEllipsis = True
        ' 読込の進み（9 コマ：円が 1 周する）
        ImageList1.ImageSize = New Size(32, 32)
        ' Frame i fills a sector of 40 * i degrees, starting at the top. Frame 0 is an empty
        ' circle and frame 8 fills 320 degrees.
        For i As Integer = 0 To 8
            Dim bmp As New Bitmap(32, 32)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(SystemColors.Control)
                g.DrawEllipse(Pens.Gray, 2, 2, 27, 27)
                g.FillPie(Brushes.SteelBlue, 2, 2, 27, 27, -90, 40 * i)
            End Using
            ImageList1.Images.Add(bmp)
        Next i
        Me.Controls.AddRange(New Control() {Pict1, picBox, lblMessage})
    End Sub

    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer2.Tick
        intTick = (intTick + 1) Mod 10
        ' Invalidate makes picBox repaint, so picBox_Paint draws the bar at the new step.
        picBox.Invalidate()
    End Sub

    Private Sub picBox_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles picBox.Paint
        ' The bar fills (intTick + 1) tenths of the width. Step 4 fills 274 * 5 / 10 = 137 pixels,
        ' and step 9 fills the whole box.
        e.Graphics.FillRectangle(Brushes.SteelBlue, 0, 0, CInt(picBox.Width * (intTick + 1) / 10), picBox.Height)
    End Sub
End Class
