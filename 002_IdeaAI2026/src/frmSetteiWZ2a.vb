' Asks, before lesson entry, whether to clear existing lesson data, add to it, or cancel, and acts
' on the choice only as the form closes. Command1 stops the timer, sets endType to 1 and closes.
' FormClosing reads the radio buttons only when endType is 1 and the user closed the form, and it
' sets gintDAME to 0 on every path.
Option Strict Off
Option Explicit On
Public Class frmSetteiWZ2a
    Inherits System.Windows.Forms.Form
    Public Option1() As System.Windows.Forms.RadioButton
    Dim endType As Integer
    ''' <summary>
    ''' Returns one shared form, making a new one when the last was disposed so it can be reopened
    ''' after closing.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmSetteiWZ2a
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmSetteiWZ2a
            End If

            Return _instance
        End Get
    End Property
    Private Shared _instance As frmSetteiWZ2a

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        Me.Timer1.Enabled = False
        ' FormClosing acts on the options only when endType is 1.
        endType = 1
        Me.Close()

    End Sub
    'UPGRADE_WARNING: Form_Load イベントはフォームのインスタンスが生成された時に発生します
    Private Sub frmSetteiWZ2a_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Option1 = New System.Windows.Forms.RadioButton() {_Option1_0, _Option1_1, _Option1_2}
        CenterToParent()

        endType = 0
        ' Size is divided by GSngSysFntHRatio; a ratio of 1.25 gives width 400 and height about
        ' 171.
        Me.Width = CInt(500 / GSngSysFntHRatio)
        Me.Height = CInt(213.33333333333334 / GSngSysFntHRatio)
        Me.Enabled = True
    End Sub
    'UPGRADE_WARNING: Form_QueryUnload イベントには新しい動作が含まれています。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
    Private Sub frmSetteiWZ2a_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Hidden first so the next wizard form shown below doesn't sit behind it.
        Me.Visible = False

        ' Closing before Command1, or by code or system, skips every option.
        If endType = 0 OrElse eventArgs.CloseReason <> System.Windows.Forms.CloseReason.UserClosing Then
            gintDAME = 0
        Else
            If _Option1_0.Checked Then
                gintJyugyo = 0
                gintSJyugyo = 0
                ' Sentaku is replaced by two new entries before sJSSETALL(False) runs.
                Sentaku = New TblAllJYUGYO() {New TblAllJYUGYO(True), New TblAllJYUGYO(True)}
                Call MainAndSub.sJSSETALL(False)
                MessageBox.Show(mdi2020.Instance, "授業と選択・合同・展開・ＴＴ授業の内容を削除しました", "確認")
                frmSetteiWZ2.Instance.ShowDialog(mdi2020.Instance)
            ElseIf _Option1_1.Checked Then
                MessageBox.Show(mdi2020.Instance, "これから登録する授業は、現在の授業に追加されます", "確認")
                frmSetteiWZ2.Instance.ShowDialog(mdi2020.Instance)
            Else
                gintDAME = 0
                ' With neither option chosen, the dialog reports Cancel.
                MyBase.DialogResult = DialogResult.Cancel
            End If
            gintDAME = 0
        End If
    End Sub

    'UPGRADE_WARNING: Timer イベントは Control.Enabled が True に設定されている場合、フォームのロード時に発生します
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick

        ' Each tick raises the form again and keeps it enabled.
        Me.BringToFront()
        Me.Enabled = True

    End Sub
    Private Sub frmSetteiWZ2a_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.BringToFront()
    End Sub
End Class
