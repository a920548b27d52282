Option Strict Off
Option Explicit On

''' <summary>
''' 時間のかかる処理（時間割作成、残り駒処理、赤駒の自動振替、提案の検索など）の間に出す
''' 進み具合のウインドウ。
'''   lblMessage : 今している処理の説明（呼び出し側が書く）
'''   comCHUDAN  : 中断ボタン。押すと gintCHUDAN = 1 にして処理に止まってもらう
'''   picBox     : 状況の表示。呼び出し側が picBox.Image に書き込むこともある
'''   Timer2/Timer4 : 1 秒ごとに制限時間 gintLIMIT を 1 減らし、0 になったら止まって、作成中
'''                   （gintDAME = 1）なら gintCHUDAN = 1 にする。処理の後で Enabled = False なら
'''                   時間切れと分かる（Timer4 は赤駒の自動振替用）
'''   Timer1     : 2 秒ごとに picBox の下の行に残り時間と残り駒数を書き直す
''' </summary>
Partial Public Class frmMsg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The container owns the three timers, so the Dispose override releases them along with the
    ''' form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Public WithEvents lblMessage As System.Windows.Forms.Label
    Public WithEvents comCHUDAN As System.Windows.Forms.Button
    Public WithEvents picBox As System.Windows.Forms.PictureBox
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents Timer4 As System.Windows.Forms.Timer

    ''' <summary>
    ''' My.Forms creates a new default instance whenever the old one is Nothing or disposed, so
    ''' callers always get a usable window.
    ''' </summary>
    Public Shared ReadOnly Property Instance As frmMsg
        Get
            ' frmMsg.X と書く呼び出し（既定のインスタンス）と同じウインドウ
            Return My.Forms.frmMsg
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        components = New System.ComponentModel.Container()
        lblMessage = New System.Windows.Forms.Label()
        comCHUDAN = New System.Windows.Forms.Button()
        picBox = New System.Windows.Forms.PictureBox()
        Timer1 = New System.Windows.Forms.Timer(components)
        Timer2 = New System.Windows.Forms.Timer(components)
        Timer4 = New System.Windows.Forms.Timer(components)
        Me.SuspendLayout()

        lblMessage.Name = "lblMessage"
        lblMessage.Location = New System.Drawing.Point(12, 10)
        lblMessage.Size = New System.Drawing.Size(396, 36)

        picBox.Name = "picBox"
        picBox.Location = New System.Drawing.Point(12, 50)
        picBox.Size = New System.Drawing.Size(396, 40)
        ' The bitmap is the same size as the box. Timer1 draws straight into this image, so its
        ' lower half starts at pixel row 20.
        picBox.Image = New System.Drawing.Bitmap(396, 40)
        ' The status box and the stop button start hidden; a caller that wants them must make them
        ' visible.
        picBox.Visible = False

        comCHUDAN.Name = "comCHUDAN"
        comCHUDAN.Text = "中断"
        comCHUDAN.Location = New System.Drawing.Point(316, 96)
        comCHUDAN.Size = New System.Drawing.Size(92, 26)
        comCHUDAN.Visible = False

        ' The intervals are in milliseconds: Timer1 redraws every 2 seconds, and Timer2 and Timer4
        ' count down once a second.
        Timer1.Interval = 2000
        Timer2.Interval = 1000
        Timer4.Interval = 1000

        Me.Controls.Add(lblMessage)
        Me.Controls.Add(picBox)
        Me.Controls.Add(comCHUDAN)
        Me.Name = "frmMsg"
        Me.Text = "処理中"
        Me.ClientSize = New System.Drawing.Size(420, 130)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        ' 閉じるのは呼び出し側。利用者は中断ボタンで止める
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Location = New System.Drawing.Point(40, 40)
        Me.ResumeLayout(False)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub comCHUDAN_Click(sender As Object, e As EventArgs) Handles comCHUDAN.Click
        ' Only the shared flag is set; the running job must poll gintCHUDAN and close this window
        ' itself.
        gintCHUDAN = 1
        lblMessage.Text = "中断しています"
    End Sub

    '制限時間を 1 秒ずつ減らす。0 になったらタイマーを止め（時間切れの印）、作成中なら処理にも止まってもらう
    Private Sub TimerLimit_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick, Timer4.Tick
        ' The guard keeps the countdown from going below zero even if ticks continue.
        If gintLIMIT > 0 Then gintLIMIT -= 1
        ' Whichever of Timer2 or Timer4 raised the tick is the one stopped, so a caller can check
        ' that timer's Enabled.
        If gintLIMIT <= 0 Then CType(sender, System.Windows.Forms.Timer).Enabled = False
        ' A stop already requested with the button (gintCHUDAN not 0) is left unchanged.
        If gintLIMIT <= 0 And gintDAME = 1 And gintCHUDAN = 0 Then gintCHUDAN = 1
    End Sub

    '残り時間と残り駒数を picBox の下の行に書く（上の行は呼び出し側の表示に残す）
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' When a caller has removed the image there is nothing to draw into, so the tick does
        ' nothing.
        If picBox.Image Is Nothing Then Exit Sub
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(picBox.Image)
            ' Integer half of the height, 40 \ 2 = 20 here. Only rows 20 to 39 are whitened, so
            ' the caller's upper line survives.
            Dim y As Integer = picBox.Image.Height \ 2
            g.FillRectangle(System.Drawing.Brushes.White, 0, y, picBox.Image.Width, picBox.Image.Height - y)
            ' Seconds are zero-padded: gintLIMIT 125 gives "残り時間 2分05秒".
            Dim s As String = "残り時間 " & (gintLIMIT \ 60).ToString() & "分" & (gintLIMIT Mod 60).ToString("00") & "秒"
            If gintKOMA > 0 Then s &= "　残り駒 " & gintNOKORI.ToString() & " / " & gintKOMA.ToString()
            g.DrawString(s, picBox.Font, System.Drawing.Brushes.Black, 0, y)
        End Using
        ' Drawing into the Image does not repaint the PictureBox, so it is invalidated explicitly.
        picBox.Invalidate()
    End Sub
End Class
