Option Strict Off
Option Explicit On

''' <summary>
''' 現在の設定（年度、時間割ファイル、コメント、計算期間、クラス・先生・教科の数、土曜と祝日の
''' 扱い）を示す子ウィンドウ。開く・読込のたびに frmReport_Paint で書き直す。
''' </summary>
Friend Class frmReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblReport As New System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        Me.Name = "frmReport"
        Me.Text = "現在の設定"
        Me.MdiParent = fmdiNenkan
        Me.ClientSize = New Size(360, 200)
        Me.MinimizeBox = True
        Me.MaximizeBox = False
        lblReport.Dock = DockStyle.Fill
        lblReport.Padding = New Padding(8)
        Me.Controls.Add(lblReport)
    End Sub

    ''' <summary>
    ''' This is public so frmKikan.SetPeriod can refresh the text. It writes to the form passed in,
    ''' not to Me.
    ''' </summary>
    Public Sub frmReport_Paint(ByVal frm As frmReport)
        Dim s As New System.Text.StringBuilder
        ' The "not loaded" text appears only when both the file name is empty and the year is 0.
        If gstrNDestName = "" AndAlso gintNENDO = 0 Then
            s.AppendLine("ファイルが読み込まれていません")
        Else
            s.AppendLine("年度：" & gintNENDO.ToString & "年度")
            s.AppendLine("年間ファイル：" & gstrNDestName)
            s.AppendLine("時間割ファイル：" & gstrJikanFile)
            s.AppendLine("コメント：" & Trim(gstrNComent))
            s.AppendLine("計算期間：" & PeriodStart & "/" & Trim(PeriodStartDay) & " - " & PeriodEnd & "/" & Trim(PeriodEndDay))
            s.AppendLine("クラス数：" & ClassCount & "　先生数：" & TeacherCount & "　教科数：" & LessonColumnMax)
            ' GintNoDoyoubi 1 shows Saturdays as lesson days, and any other value as days off.
            ' GintNoJPNHoliday 1 shows holidays as not set.
            s.AppendLine("土曜日：" & If(GintNoDoyoubi = 1, "授業あり", "休み") & "　祝日：" & If(GintNoJPNHoliday = 1, "設定しない", "設定する"))
        End If
        frm.lblReport.Text = s.ToString
    End Sub

    Private Sub frmReport_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' The text is rebuilt each time the window is shown, so it reflects the globals at that
        ' moment.
        If Me.Visible Then frmReport_Paint(Me)
    End Sub
End Class
