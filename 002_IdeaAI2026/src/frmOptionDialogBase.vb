Option Strict Off
Option Explicit On

''' <summary>
''' [OK] で sSaveOption を呼んで閉じ、[ｷｬﾝｾﾙ] では何も変えずに閉じる設定ダイアログ（frmMerOption・frmObiOption）の共通部分。
''' </summary>
Public Class frmOptionDialogBase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The two buttons exist from construction, but they only appear once a derived form calls
    ''' FinishLayout, which adds them to Controls.
    ''' </summary>
    Friend WithEvents comOK As New System.Windows.Forms.Button()
    Friend WithEvents comCancel As New System.Windows.Forms.Button()

    ''' <summary>派生フォームの部品の下（上端 y）に [OK]・[ｷｬﾝｾﾙ] を右寄せに置き、幅 width の固定の大きさのダイアログにする。</summary>
    Protected Sub FinishLayout(ByVal title As String, ByVal width As Integer, ByVal y As Integer)
        comOK.Text = "OK"
        comCancel.Text = "ｷｬﾝｾﾙ"
        ' Both buttons are 96 wide and end 12 from the right edge, with a 10 gap between them. For
        ' example, with width 400, OK spans x 186–282 and Cancel spans 292–388.
        comOK.SetBounds(width - 214, y, 96, 30)
        comCancel.SetBounds(width - 108, y, 96, 30)
        Controls.Add(comOK)
        Controls.Add(comCancel)
        ' The height is y plus 30 for the buttons plus 12 below them.
        ClientSize = New System.Drawing.Size(width, y + 42)
        ' Enter raises comOK.Click and so saves. Escape raises comCancel.Click and closes without
        ' calling sSaveOption.
        AcceptButton = comOK
        CancelButton = comCancel
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Text = title
    End Sub

    ''' <summary>設定を入れて保存する。</summary>
    Friend Overridable Sub sSaveOption()
    End Sub

    Private Sub comOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comOK.Click
        ' Saving happens before Close. The base sSaveOption is empty, so a derived form saves
        ' nothing unless it overrides it.
        sSaveOption()
        Close()
    End Sub

    Private Sub comCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comCancel.Click
        Close()
    End Sub
End Class
