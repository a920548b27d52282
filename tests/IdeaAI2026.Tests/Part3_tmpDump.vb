Imports IdeaAI2026.Define
<Collection("IdeaAI2026 global state")>
Public Class Part3_TmpDump
    <Fact>
    Public Sub Dump()
        Dim log = Sub(s As String) IO.File.AppendAllText("/tmp/h3/trace2.txt", s & " mdiVisible=" & mdi2020.Instance.Visible & vbLf)
        log("start")
        frmMsg.Instance.Show() : log("frmMsg")
        fmLOG.Instance.Show() : log("fmLOG")
        log("menuView=" & mdi2020.Instance.menuView.Checked)
        frmTenall2.Instance.Show() : log("frmTenall2")
    End Sub
End Class
