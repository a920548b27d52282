Option Strict Off
Option Explicit On

''' <summary>時間割名の変更。[OK] で gstrJName と設定（USER/JNAME）に書き、情報の窓を描き直す。</summary>
Public Class frmJName
    Inherits System.Windows.Forms.Form
    Friend WithEvents TextName As New REMOVEcrlfTextBox
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button

    Private Shared _instance As frmJName
    Public Shared ReadOnly Property Instance As frmJName
        Get
            ' A closed form is disposed, so Instance builds a new one whenever the last one was
            ' closed; callers never get a disposed form back.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmJName
            Return _instance
        End Get
    End Property

    Public Sub New()
        MdiParent = mdi2020.Instance
        Me.Text = "時間割名の変更"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.ClientSize = New Size(360, 90)
        Dim lb As New Label With {.Text = "時間割名"} : lb.SetBounds(10, 14, 70, 20)
        TextName.SetBounds(85, 10, 260, 24)
        ButtonOK.SetBounds(140, 52, 100, 28) : ButtonOK.Text = "OK"
        ButtonCancel.SetBounds(245, 52, 100, 28) : ButtonCancel.Text = "キャンセル"
        Me.AcceptButton = ButtonOK : Me.CancelButton = ButtonCancel
        Me.Controls.AddRange(New Control() {lb, TextName, ButtonOK, ButtonCancel})
    End Sub

    Private Sub frmJName_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Load runs each time a fresh instance is shown, so the box always starts from the current
        ' gstrJName, trimmed.
        TextName.Text = Trim(gstrJName)
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Dim s As String = Trim(TextName.Text)
        ' The name is compared trimmed on both sides, so an edit that only adds spaces changes
        ' nothing and leaves gintUpdateFlg as it was.
        If s <> Trim(gstrJName) Then
            gstrJName = s
            ' An empty name clears gstrJName in memory only; the USER/JNAME setting keeps its
            ' previous value.
            If s <> "" Then SaveSetting("ideaAI2026T", "USER", "JNAME", s)
            gintUpdateFlg = 1
        End If
        Me.Close()
    End Sub
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    ''' <summary>開くときに止めた操作を戻し、情報の窓を出し直す。</summary>
    Private Sub frmJName_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed runs after OK, after Cancel and after the window's own close box, so every
        ' way out resets gintDAME and brings frmAutoReport back enabled.
        gintDAME = 0
        frmAutoReport.Instance.Enabled = True
        frmAutoReport.Instance.Show()
        ' The paint routine is called directly, so the window is redrawn at once with the new
        ' name.
        frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
    End Sub
End Class
