' Shows a partly masked license key and offers two support actions: launching the activator with
' the user's ID and key, and releasing the license from this PC. A release goes ahead only when a
' single instance of the program is running, offers to save unsaved edits, and needs two
' confirmations.
Imports IdeaAI2026
Public Class FrmAboutSupport

    Private Sub FrmAboutSupport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If "サクラのＡＩ時間割 2026 Pro 体験版　".Contains("体験版") Then
            LabelLicense.Text = "製品版ではここにライセンスキーの" + vbCrLf + "一部が表示されます。"
        Else
            ' Keeps characters 0–5 and 10–12 of the key, each followed by four asterisks;
            ' Substring needs a key of at least 13 characters.
            LabelLicense.Text = GStrUSERLicence.Substring(0, 6) + "****" + GStrUSERLicence.Substring(10, 3) + "****"
        End If
    End Sub

    Private Sub ButtonOpenActivator_Click(sender As Object, e As EventArgs) Handles ButtonOpenActivator.Click
        Try
            ' The arguments are space-separated: the user ID, the license key, then 1.
            Dim strArgs As String = gstrUserID + " " + GStrUSERLicence + " 1"
            LaunchActivator(True, strArgs)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ButtonLicenseRelease_Click(sender As Object, e As EventArgs) Handles ButtonLicenseRelease.Click
        Try
            ' Counts running processes with this executable's name; any count other than one shows
            ' the failure message instead.
            Dim processes As Process() = Process.GetProcessesByName(System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)) 'プロセスを取得
            If processes IsNot Nothing AndAlso processes.Length = 1 Then
                If gintUpdateFlg <> 0 Then
                    ' Yes saves through the Save As handler, No continues without saving, and
                    ' Cancel abandons the release.
                    Dim YesNoCancel As DialogResult = MessageBox.Show(mdi2020.Instance, "現在の編集内容をファイルに保存しますか", "終了の確認", MessageBoxButtons.YesNoCancel)
                    If YesNoCancel = System.Windows.Forms.DialogResult.Yes Then
                        mdi2020.menuSaveAs_Click(mdi2020.menuSaveAs, New System.EventArgs()) '別名で保存をサブルーチン化したが、他のSubからコールじゃサブルーチン名がわからないため
                    ElseIf YesNoCancel = System.Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                End If


                If MessageBox.Show(mdi2020.Instance, "このパソコン上でのライセンスキーの使用をやめ、ほかのパソコン上で利用できるようにします。" + vbCrLf + "よろしいですか？", "ライセンスキーの使用解除", MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                    If MessageBox.Show(mdi2020.Instance, "現在編集中の変更は破棄されます。ライセンスキーの使用を解除しますか？" + vbCrLf, "ライセンスキーの使用解除　最終確認", MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                        OptOutLicense()
                    End If
                End If
            Else
                MessageBox.Show(mdi2020.Instance, "まだ作業中のウィンドウがあるようです。他のサクラのAI時間割を閉じてからもう一度実行してください。", "ライセンスキーの使用解除　失敗")
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub FrmAboutSupport_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ' Moves the form back to the screen origin whenever it is activated above or left of it.
        If Me.Top < 0 Then Me.Top = 0
        If Me.Left < 0 Then Me.Left = 0
    End Sub
End Class
