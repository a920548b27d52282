Option Strict Off
Option Explicit On

''' <summary>
''' 学校の休業日を期間で一括解除する。期間の休みの日（日曜と、土曜休みのときの土曜を除く）を
''' 授業日に戻し（日課のある日は各時限 1）、行事欄を空ける。
''' </summary>
Friend Class frmKikan4
    Inherits System.Windows.Forms.Form

    Friend WithEvents dtpStart As New System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEnd As New System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdOK As New System.Windows.Forms.Button
    Friend WithEvents cmdCancel As New System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        Me.Name = "frmKikan4"
        Me.Text = "学校の休業日の一括解除"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(300, 110)
        Dim l1 As New Label With {.Text = "開始日", .Left = 10, .Top = 14, .Width = 60}
        Dim l2 As New Label With {.Text = "終了日", .Left = 10, .Top = 44, .Width = 60}
        dtpStart.SetBounds(80, 10, 200, 24) : dtpStart.Format = DateTimePickerFormat.Long
        dtpEnd.SetBounds(80, 40, 200, 24) : dtpEnd.Format = DateTimePickerFormat.Long
        cmdOK.Text = "ＯＫ" : cmdOK.SetBounds(110, 76, 80, 26)
        cmdCancel.Text = "キャンセル" : cmdCancel.SetBounds(200, 76, 80, 26)
        Me.AcceptButton = cmdOK : Me.CancelButton = cmdCancel
        Me.Controls.AddRange(New Control() {l1, l2, dtpStart, dtpEnd, cmdOK, cmdCancel})
    End Sub

    Private Sub frmKikan4_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim dFirst As New Date(gintNENDO, 4, 1)
        Dim dLast As New Date(gintNENDO + 1, 3, 31)
        dtpStart.MinDate = dFirst : dtpStart.MaxDate = dLast : dtpStart.Value = dFirst
        dtpEnd.MinDate = dFirst : dtpEnd.MaxDate = dLast : dtpEnd.Value = dFirst
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        If dtpStart.Value.Date > dtpEnd.Value.Date Then
            MsgBox("開始日が終了日より後になっています。", MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If
        ClearHolidays(dtpStart.Value.Date, dtpEnd.Value.Date)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Public Shared Sub ClearHolidays(ByVal dStart As Date, ByVal dEnd As Date)
        Dim k As Short
        For hi As Short = frmKikan3.DayIndex(dStart) To frmKikan3.DayIndex(dEnd)
            If hi < 1 OrElse hi > Nenkan.Length - 1 Then Continue For
            If Nenkan(hi).intJigen(0) <> 9 Then Continue For
            If Nenkan(hi)._weekday = 6 Then Continue For
            If Nenkan(hi)._weekday = 5 AndAlso GintNoDoyoubi = 0 Then Continue For
            Nenkan(hi).strMemo = "          "
            Nenkan(hi).intJigen(0) = 0
            For k = 1 To gintHMAX
                Nenkan(hi).intJigen(k) = If(Nenkan(hi).intDayindex > 0, 1, 0)
            Next k
        Next hi
        gintUpdateFlg = 1
    End Sub
End Class
