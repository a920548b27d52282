Option Strict Off
Option Explicit On
Imports IdeaAI2026.Define
Imports IdeaAI2026.FandS

''' <summary>
''' マークヘルプ: 一覧表示や時間割で使うマーク（ClsO）の意味を示す小さな窓。
''' mdi2020 の menuMKHelp で開閉し、閉じるとメニューのチェックも外れる。
''' </summary>
Public Class frmMark
    Inherits System.Windows.Forms.Form

    Private Shared _instance As frmMark
    Friend WithEvents PicMark As System.Windows.Forms.PictureBox

    ' マークの番号と意味（番号は TenaListCell.GnumSort が授業コードから選ぶもの）
    Private Shared ReadOnly MarkNo() As Integer = {1, 2, 58, 6, 62, 3, 59, 4, 60, 41, 49}
    ''' <summary>
    ''' MarkText(k) is the label for code MarkNo(k), so the two arrays must stay the same length and
    ''' in the same order; the paint loop takes its count from MarkNo and indexes MarkText with the
    ''' same k.
    ''' </summary>
    Private Shared ReadOnly MarkText() As String = {"空き", "授業", "連続授業", "確定授業", "確定の連続授業",
                                                    "選択授業", "連続の選択授業", "確定の選択授業", "確定の連続選択授業",
                                                    "禁制（授業を配置できない時間）", "授業が入らない時間"}

    Public Shared ReadOnly Property Instance() As frmMark
        Get
            ' Closing this non-modal window disposes it, so the next call to Instance builds a
            ' fresh window instead of returning the dead one.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmMark
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Me.Name = "frmMark"
        Me.Text = "マークヘルプ"
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        ' Each mark gets a 22-pixel row, plus 8 pixels of margin; with the 11 marks here the
        ' client area is 230 by 250.
        Me.ClientSize = New Size(230, MarkNo.Length * 22 + 8)
        PicMark = New PictureBox With {.Dock = DockStyle.Fill, .BackColor = SystemColors.Window}
        Me.Controls.Add(PicMark)
        ' Owned by the main window, so it stays above it; the position is fixed to 30 pixels in
        ' from its right edge and 120 below its top.
        Me.Owner = mdi2020.Instance
        Me.Location = New Point(mdi2020.Instance.Right - Me.Width - 30, mdi2020.Instance.Top + 120)
    End Sub

    Private Sub PicMark_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PicMark.Paint
        Dim g As Graphics = e.Graphics
        For k As Integer = 0 To MarkNo.Length - 1
            ' Row k starts at 4 + 22k, and the 18-pixel box leaves a 4-pixel gap before the next
            ' row.
            Dim y As Single = 4 + k * 22
            ' Without a ClsO entry for the code, the row still gets the gray outline and its text,
            ' just no filled sample.
            If ClsO(MarkNo(k)) IsNot Nothing Then
                PRcaMaker(ClsO(MarkNo(k)), g, 6, y, 30, 18)
            End If
            g.DrawRectangle(Pens.Gray, 6, y, 30, 18)
            GRPDrawstring(MarkText(k), g, Me.Font, Color.Black, 42, y + 2)
        Next
    End Sub

    Private Sub frmMark_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The menu check follows the window: it is cleared on close and set again in Shown.
        mdi2020.Instance.menuMKHelp.Checked = False
    End Sub

    Private Sub frmMark_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        mdi2020.Instance.menuMKHelp.Checked = True
    End Sub
End Class
