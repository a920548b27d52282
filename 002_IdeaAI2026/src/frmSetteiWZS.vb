' Offers a choice of follow-up setting screens as an MDI child of mdi2020.Instance, and acts on
' the choice when the form closes. Load resets endType to 0, and Command1 sets it to 1 before
' closing. FormClosing opens the chosen screen only after a Command1 close; any other close
' returns to frmAutoReport.
Option Strict Off
Option Explicit On

Partial Public Class frmSetteiWZS
	Inherits System.Windows.Forms.Form

	Public Option1() As System.Windows.Forms.RadioButton
	''' <summary>
	''' 0 means the form was closed some way other than Command1; 1 means Command1 confirmed the
	''' choice.
	''' </summary>
	Dim endType As Integer

    Private Shared _instance As frmSetteiWZS

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
		MdiParent = mdi2020.Instance
		mdi2020.Instance.Show()
	End Sub

    ''' <summary>
    ''' A new form is created when none exists or the last one was disposed, so a closed form is
    ''' replaced rather than reused.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmSetteiWZS
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmSetteiWZS()
            End If
            Return _instance
        End Get
    End Property

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next

        ' The timer is stopped first so a tick cannot bring the form forward again while it
        ' closes.
        Timer1.Enabled = False

        endType = 1
        Me.Close()


    End Sub

    Private Sub frmSetteiWZS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        endType = 0

        Me.Width = 327
        Me.Height = 213

        Me.Enabled = True
        ' Indexes 4 to 8 are Nothing so that _Option1_9 sits at index 9, which means Option1(4) to
        ' Option1(8) must never be read.
        Option1 = New RadioButton() {Me._Option1_0, Me._Option1_1, Me._Option1_2, Me._Option1_3, Nothing, Nothing, Nothing, Nothing, Nothing, Me._Option1_9}

    End Sub

    Private Sub frmSetteiWZS_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' 自動入力なし
        If endType = 0 Then

            Define.gintDAME = 0

            frmAutoReport.Instance.Show()

            Call frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)


            Exit Sub

        End If

        ' The form is hidden so it does not stay on screen while the modal dialogs below block
        ' this handler.
        Me.Visible = False


        If Option1(0).Checked = True Then

            Call frmSetteiWZ.Instance.ShowDialog(mdi2020.Instance)

        ElseIf Option1(1).Checked = True Then

            Call frmSetteiWZ1a.Instance.ShowDialog(mdi2020.Instance)

        ElseIf Option1(2).Checked = True Then

            Call frmSetteiWZ1b.Instance.ShowDialog(mdi2020.Instance)

        ElseIf Option1(3).Checked = True Then

            ' 新規設定
            frmTsuika.Instance.Sinki = True

            Call frmTsuika.Instance.Show()

            System.Windows.Forms.Application.DoEvents()

        Else

            ' This branch is reached when none of buttons 0 to 3 is checked, such as with
            ' _Option1_9, and it returns to the auto report as a non-Command1 close does.
            Define.gintDAME = 0

            Call frmAutoReport.Instance.Show()

            Call frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)

        End If


    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Me.BringToFront()
        Me.Enabled = True
    End Sub
End Class
