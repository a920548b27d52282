Option Strict Off
Option Explicit On

''' <summary>
''' 学校の休業日（長期休業など）を期間で一括設定する。期間の各日を休み（intJigen(0) = 9、
''' 時限 0）にして、行事欄に名前を入れる。
''' </summary>
Friend Class frmKikan3
    Inherits System.Windows.Forms.Form

    Friend WithEvents dtpStart As New System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEnd As New System.Windows.Forms.DateTimePicker
    Friend WithEvents txtName As New System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As New System.Windows.Forms.Button
    Friend WithEvents cmdCancel As New System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        Me.Name = "frmKikan3"
        Me.Text = "学校の休業日の一括設定"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(300, 140)
        Dim l1 As New Label With {.Text = "開始日", .Left = 10, .Top = 14, .Width = 60}
        Dim l2 As New Label With {.Text = "終了日", .Left = 10, .Top = 44, .Width = 60}
        Dim l3 As New Label With {.Text = "名前", .Left = 10, .Top = 74, .Width = 60}
        dtpStart.SetBounds(80, 10, 200, 24) : dtpStart.Format = DateTimePickerFormat.Long
        dtpEnd.SetBounds(80, 40, 200, 24) : dtpEnd.Format = DateTimePickerFormat.Long
        txtName.SetBounds(80, 70, 200, 24) : txtName.Text = "休業日"
        cmdOK.Text = "ＯＫ" : cmdOK.SetBounds(110, 104, 80, 26)
        cmdCancel.Text = "キャンセル" : cmdCancel.SetBounds(200, 104, 80, 26)
        Me.AcceptButton = cmdOK : Me.CancelButton = cmdCancel
        Me.Controls.AddRange(New Control() {l1, l2, l3, dtpStart, dtpEnd, txtName, cmdOK, cmdCancel})
    End Sub

    Private Sub frmKikan3_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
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
        SetHolidays(dtpStart.Value.Date, dtpEnd.Value.Date, Trim(txtName.Text))
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>年度の 4月1日を 1 とする日番号。</summary>
    Public Shared Function DayIndex(ByVal d As Date) As Short
        Return CShort(DateDiff(DateInterval.Day, New Date(gintNENDO, 4, 1), d) + 1)
    End Function

    Public Shared Sub SetHolidays(ByVal dStart As Date, ByVal dEnd As Date, ByVal strName As String)
        Dim k As Short
        For hi As Short = DayIndex(dStart) To DayIndex(dEnd)
            If hi < 1 OrElse hi > Nenkan.Length - 1 Then Continue For
            Nenkan(hi).strMemo = strName
            For k = 1 To gintHMAX
                Nenkan(hi).intJigen(k) = 0
            Next k
            Nenkan(hi).intJigen(0) = 9
        Next hi
        gintUpdateFlg = 1
    End Sub
End Class
