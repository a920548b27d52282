Option Strict Off
Option Explicit On

''' <summary>
''' 結合処理（データのマージ・時間割の連結）のオプション。ketugou の gintOPTM* / gintOPTDbl を設定し、
''' MainAndSub が起動時に読む "OPTION" の値として保存する。
''' </summary>
Public Class frmMerOption
    Inherits frmOptionDialogBase

    Friend WithEvents chkMC As New System.Windows.Forms.CheckBox()
    Friend WithEvents chkMR As New System.Windows.Forms.CheckBox()
    Friend WithEvents chkML As New System.Windows.Forms.CheckBox()
    Friend WithEvents chkMT As New System.Windows.Forms.CheckBox()
    Friend WithEvents chkMAdd As New System.Windows.Forms.CheckBox()
    Friend WithEvents chkMSAdd As New System.Windows.Forms.CheckBox()
    Friend WithEvents chkMdbl As New System.Windows.Forms.CheckBox()
    Friend WithEvents optDblNokori As New System.Windows.Forms.RadioButton()
    Friend WithEvents optDblUwagaki As New System.Windows.Forms.RadioButton()

    Public Sub New()
        SuspendLayout()
        chkMC.Text = "同じ名前のクラスは同じクラスとする"
        chkMR.Text = "同じ名前の教室は同じ教室とする"
        chkML.Text = "同じ名前の科目は同じ科目とする"
        chkMT.Text = "同じ名前の先生は同じ先生とする"
        chkMAdd.Text = "同じ授業は追加せずに同じ授業とする"
        chkMSAdd.Text = "同じ選択・合同・展開・ＴＴ授業は追加せずに同じ授業とする"
        chkMdbl.Text = "ほかの授業と重なる駒を処理する"
        optDblNokori.Text = "重なる駒は残り駒にする（上書きしない）"
        optDblUwagaki.Text = "重なる駒もそのまま配置する（上書き）"
        Dim y As Integer = 10
        ' The seven check boxes are stacked 28 pixels apart from y 10, so y reaches 206 before the
        ' radio buttons.
        For Each c As System.Windows.Forms.Control In New System.Windows.Forms.Control() {chkMC, chkMR, chkML, chkMT, chkMAdd, chkMSAdd, chkMdbl}
            c.SetBounds(12, y, 460, 24)
            y += 28
        Next
        ' The two radio buttons are indented to 36 so they read as sub-options of chkMdbl; after
        ' them y is 270.
        optDblNokori.SetBounds(36, y, 436, 24) : y += 28
        optDblUwagaki.SetBounds(36, y, 436, 24) : y += 36
        Controls.AddRange(New System.Windows.Forms.Control() {chkMC, chkMR, chkML, chkMT, chkMAdd, chkMSAdd, chkMdbl, optDblNokori, optDblUwagaki})
        ' The running y, 270 with this layout, is passed on with the title and the width 484.
        FinishLayout("結合処理のオプション", 484, y)
        ResumeLayout(False)
    End Sub

    Private Sub frmMerOption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only a stored 1 shows as checked; 0 or any other value shows unchecked.
        chkMC.Checked = (gintOPTMC = 1)
        chkMR.Checked = (gintOPTMR = 1)
        chkML.Checked = (gintOPTML = 1)
        chkMT.Checked = (gintOPTMT = 1)
        chkMAdd.Checked = (gintOPTMAdd = 1)
        chkMSAdd.Checked = (gintOPTMSAdd = 1)
        chkMdbl.Checked = (gintOPTMdbl = 1)
        ' Exactly one radio button ends up checked: 1 selects optDblNokori and any other value
        ' selects optDblUwagaki.
        optDblNokori.Checked = (gintOPTDbl = 1)
        optDblUwagaki.Checked = (gintOPTDbl <> 1)
        ' Assigning chkMdbl.Checked raises CheckedChanged only when the value actually changes, so
        ' this explicit call sets the radios' enabled state in every case.
        sDblEnabled()
    End Sub

    ''' <summary>
    ''' The radio buttons can be changed only while overlap handling is on. They keep their Checked
    ''' state while disabled.
    ''' </summary>
    Private Sub sDblEnabled()
        optDblNokori.Enabled = chkMdbl.Checked
        optDblUwagaki.Enabled = chkMdbl.Checked
    End Sub

    Private Sub chkMdbl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMdbl.CheckedChanged
        sDblEnabled()
    End Sub

    ''' <summary>
    ''' 設定を ketugou に入れて保存する（MainAndSub が読むキーと同じ "OPTION" の OPTM*）
    ''' </summary>
    Friend Overrides Sub sSaveOption()
        ' The globals are updated first, then each one is written as "1" or "0" under the "OPTION"
        ' section.
        gintOPTMC = CShort(If(chkMC.Checked, 1, 0))
        gintOPTMR = CShort(If(chkMR.Checked, 1, 0))
        gintOPTML = CShort(If(chkML.Checked, 1, 0))
        gintOPTMT = CShort(If(chkMT.Checked, 1, 0))
        gintOPTMAdd = CShort(If(chkMAdd.Checked, 1, 0))
        gintOPTMSAdd = CShort(If(chkMSAdd.Checked, 1, 0))
        gintOPTMdbl = CShort(If(chkMdbl.Checked, 1, 0))
        ' Only optDblNokori is stored: 1 means it was chosen and 0 means optDblUwagaki. The value
        ' is saved even when chkMdbl is off, so the last choice returns when the box is ticked
        ' again.
        gintOPTDbl = CShort(If(optDblNokori.Checked, 1, 0))
        SaveSetting("ideaAI2026T", "OPTION", "OPTMC", CStr(gintOPTMC))
        SaveSetting("ideaAI2026T", "OPTION", "OPTMR", CStr(gintOPTMR))
        SaveSetting("ideaAI2026T", "OPTION", "OPTML", CStr(gintOPTML))
        SaveSetting("ideaAI2026T", "OPTION", "OPTMT", CStr(gintOPTMT))
        SaveSetting("ideaAI2026T", "OPTION", "OPTMAdd", CStr(gintOPTMAdd))
        SaveSetting("ideaAI2026T", "OPTION", "OPTMSAdd", CStr(gintOPTMSAdd))
        SaveSetting("ideaAI2026T", "OPTION", "OPTMdbl", CStr(gintOPTMdbl))
        SaveSetting("ideaAI2026T", "OPTION", "OPTDbl", CStr(gintOPTDbl))
    End Sub
End Class
