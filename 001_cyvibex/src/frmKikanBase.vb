Option Strict Off
Option Explicit On

''' <summary>
''' 年度内の期間（開始日と終了日）を選ぶダイアログの共通部分。frmKikan（計算期間）、frmKikan3
''' （休業日の一括設定）、frmKikan4（休業日の一括解除）が、題、足す欄と、ＯＫで行うこと（Apply）を決める。
''' </summary>
Friend MustInherit Class frmKikanBase
    Inherits System.Windows.Forms.Form

    Friend WithEvents dtpStart As New System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEnd As New System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdOK As New System.Windows.Forms.Button
    Friend WithEvents cmdCancel As New System.Windows.Forms.Button
    ''' <summary>
    ''' This counts the fields added so far. AddField uses it to place the next row and resize the
    ''' form.
    ''' </summary>
    Private intRows As Integer

    Protected Sub New(ByVal strName As String, ByVal strCaption As String)
        MyBase.New()
        Me.Name = strName
        Me.Text = strCaption
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        dtpStart.Format = DateTimePickerFormat.Long
        dtpEnd.Format = DateTimePickerFormat.Long
        cmdOK.Text = "ＯＫ"
        cmdCancel.Text = "キャンセル"
        Me.AcceptButton = cmdOK : Me.CancelButton = cmdCancel
        Me.Controls.AddRange(New Control() {cmdOK, cmdCancel})
        ' The base fields are added first, so fields a subclass adds in its constructor appear
        ' below the start and end dates.
        AddField("開始日", dtpStart)
        AddField("終了日", dtpEnd)
    End Sub

    ''' <summary>見出し strLabel の欄 ctl を次の行に置き、ボタンをその下へ移す。</summary>
    Protected Sub AddField(ByVal strLabel As String, ByVal ctl As Control)
        ' Each row is 30 high. The third field (intRows 2) sits at top 70. After it, the form is
        ' 140 high and the buttons sit at 106.
        Dim intTop As Integer = 10 + 30 * intRows
        Dim lbl As New Label With {.Text = strLabel}
        lbl.SetBounds(10, intTop + 4, 60, 20)
        ctl.SetBounds(80, intTop, 200, 24)
        Me.Controls.AddRange(New Control() {lbl, ctl})
        intRows = intRows + 1
        Me.ClientSize = New Size(300, 50 + 30 * intRows)
        cmdOK.SetBounds(110, 16 + 30 * intRows, 80, 26)
        cmdCancel.SetBounds(200, 16 + 30 * intRows, 80, 26)
        ' ボタンは欄のあとにタブで回る
        cmdOK.TabIndex = Me.Controls.Count : cmdCancel.TabIndex = Me.Controls.Count + 1
    End Sub

    Private Sub frmKikanBase_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The year runs from April 1 to March 31 of the next calendar year. For gintNENDO 2024,
        ' this is 2024-04-01 to 2025-03-31.
        Dim dFirst As New Date(gintNENDO, 4, 1)
        Dim dLast As New Date(gintNENDO + 1, 3, 31)
        dtpStart.MinDate = dFirst : dtpStart.MaxDate = dLast
        dtpEnd.MinDate = dFirst : dtpEnd.MaxDate = dLast
        ' SetDates runs after MinDate and MaxDate are set. DateTimePicker throws if Value is set
        ' outside that range, so overrides must keep dates within dFirst to dLast.
        SetDates(dFirst, dLast)
    End Sub

    ''' <summary>開いたときの開始日と終了日（年度の初日と最終日を受ける）。既定はどちらも年度の初日。</summary>
    Protected Overridable Sub SetDates(ByVal dFirst As Date, ByVal dLast As Date)
        dtpStart.Value = dFirst
        dtpEnd.Value = dFirst
    End Sub

    ''' <summary>ＯＫで選んだ期間に行うこと。</summary>
    Protected MustOverride Sub Apply(ByVal dStart As Date, ByVal dEnd As Date)

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' Only the date parts are compared. A start later than the end keeps the dialog open.
        ' Equal dates are allowed, giving a one-day period.
        If dtpStart.Value.Date > dtpEnd.Value.Date Then
            MsgBox("開始日が終了日より後になっています。", MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If
        ' Apply runs before DialogResult is set, so a caller of ShowDialog that sees OK finds the
        ' change already made.
        Apply(dtpStart.Value.Date, dtpEnd.Value.Date)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>年度の 4月1日を 1 とする日番号。</summary>
    Public Shared Function DayIndex(ByVal d As Date) As Short
        ' April 1 gives 1, April 30 gives 30 and May 1 gives 31. A date before April 1 gives 0 or
        ' less, which callers skip.
        Return CShort(DateDiff(DateInterval.Day, New Date(gintNENDO, 4, 1), d) + 1)
    End Function
End Class
