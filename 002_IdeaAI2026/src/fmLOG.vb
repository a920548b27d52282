Option Strict Off
Option Explicit On

''' <summary>
''' 処理のログを表示するウインドウ。呼び出し側が Text1.Text に行を足していく
''' （時間割作成、授業のチェック、結合・連結、ファイルの読込など）。
''' 新しい行が見えるように、文字が変わるたびに末尾までスクロールする。
''' </summary>
Partial Public Class fmLOG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public so that callers can add lines directly. The TextChanged handler below keeps the
    ''' newest text in view.
    ''' </summary>
    Public WithEvents Text1 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns the My.Forms default instance, so code that uses Instance and code that writes
    ''' fmLOG.X share one window and one log text.
    ''' </summary>
    Public Shared ReadOnly Property Instance As fmLOG
        Get
            ' fmLOG.X と書く呼び出し（既定のインスタンス）と同じウインドウ
            Return My.Forms.fmLOG
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Text1 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        Text1.Name = "Text1"
        Text1.Multiline = True
        ' ReadOnly stops the user from typing, but text set from code still raises TextChanged.
        Text1.ReadOnly = True
        Text1.BackColor = System.Drawing.SystemColors.Window
        Text1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Text1.WordWrap = False
        Text1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Text1)
        Me.Name = "fmLOG"
        Me.Text = "ログ"
        Me.ClientSize = New System.Drawing.Size(560, 260)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Location = New System.Drawing.Point(40, 200)
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
    End Sub

    Private Sub Text1_TextChanged(sender As Object, e As EventArgs) Handles Text1.TextChanged
        ' Putting the caret at TextLength and scrolling to it brings the last appended line into
        ' view.
        Text1.SelectionStart = Text1.TextLength
        Text1.ScrollToCaret()
    End Sub
End Class
