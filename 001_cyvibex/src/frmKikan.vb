Option Strict Off
Option Explicit On

''' <summary>
''' 集計の計算期間（開始日と終了日、年度内）を決める。PeriodStart/PeriodStartDay、
''' PeriodEnd/PeriodEndDay と月ごとの gintKeisan を書き換える。
''' </summary>
Friend Class frmKikan
    Inherits System.Windows.Forms.Form

    Friend WithEvents dtpStart As New System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEnd As New System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdOK As New System.Windows.Forms.Button
    Friend WithEvents cmdCancel As New System.Windows.Forms.Button
    Private lblS As New System.Windows.Forms.Label
    Private lblE As New System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        Me.Name = "frmKikan"
        Me.Text = "計算期間"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(300, 110)
        lblS.Text = "開始日" : lblS.SetBounds(10, 14, 60, 20)
        lblE.Text = "終了日" : lblE.SetBounds(10, 44, 60, 20)
        dtpStart.SetBounds(80, 10, 200, 24) : dtpStart.Format = DateTimePickerFormat.Long
        dtpEnd.SetBounds(80, 40, 200, 24) : dtpEnd.Format = DateTimePickerFormat.Long
        cmdOK.Text = "ＯＫ" : cmdOK.SetBounds(110, 76, 80, 26)
        cmdCancel.Text = "キャンセル" : cmdCancel.SetBounds(200, 76, 80, 26)
        Me.AcceptButton = cmdOK : Me.CancelButton = cmdCancel
        Me.Controls.AddRange(New Control() {lblS, lblE, dtpStart, dtpEnd, cmdOK, cmdCancel})
    End Sub

    Private Sub frmKikan_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim dFirst As New Date(gintNENDO, 4, 1)
        Dim dLast As New Date(gintNENDO + 1, 3, 31)
        dtpStart.MinDate = dFirst : dtpStart.MaxDate = dLast
        dtpEnd.MinDate = dFirst : dtpEnd.MaxDate = dLast
        Dim d As Date
        If IsDate(PeriodStart & "/" & Trim(PeriodStartDay)) Then d = CDate(PeriodStart & "/" & Trim(PeriodStartDay)) Else d = dFirst
        If d >= dFirst AndAlso d <= dLast Then dtpStart.Value = d Else dtpStart.Value = dFirst
        If IsDate(PeriodEnd & "/" & Trim(PeriodEndDay)) Then d = CDate(PeriodEnd & "/" & Trim(PeriodEndDay)) Else d = dLast
        If d >= dFirst AndAlso d <= dLast Then dtpEnd.Value = d Else dtpEnd.Value = dLast
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        If dtpStart.Value.Date > dtpEnd.Value.Date Then
            MsgBox("開始日が終了日より後になっています。", MsgBoxStyle.OkOnly, "計算期間")
            Exit Sub
        End If
        SetPeriod(dtpStart.Value.Date, dtpEnd.Value.Date)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>期間を年月（gstrNENGETU の形）と日（2 文字右寄せ）で置き、月ごとの計算印を付け直す。</summary>
    Public Shared Sub SetPeriod(ByVal dStart As Date, ByVal dEnd As Date)
        PeriodStart = Format(dStart.Year, "###0") & "/" & Format(dStart.Month, "#0")
        PeriodStartDay = Strings.Right(" " & dStart.Day.ToString, 2)
        PeriodEnd = Format(dEnd.Year, "###0") & "/" & Format(dEnd.Month, "#0")
        PeriodEndDay = Strings.Right(" " & dEnd.Day.ToString, 2)
        Dim intFK As Short = 0
        For i As Integer = 1 To 12
            If PeriodStart = gstrNENGETU(i) Then intFK = 1
            gintKeisan(i) = intFK
            If PeriodEnd = gstrNENGETU(i) Then intFK = 0
        Next
        gintUpdateFlg = 1
        If frmReport.Visible Then frmReport.frmReport_Paint(frmReport)
    End Sub
End Class
