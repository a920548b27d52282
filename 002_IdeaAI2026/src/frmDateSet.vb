Option Strict Off
Option Explicit On

''' <summary>
''' 印刷の見出しに曜日の代わりに日付を使う設定。[日付を印刷] と、曜日ごとの文字（gstrPrintDATE）。
''' 週の初めの日を選ぶと各曜日の欄を「月/日」で埋める（gintPCDateFlg = 1）。
''' [OK] で印刷の設定（Print &amp; gstrPrtReg の DATE, DATE01…）に保存する。
''' </summary>
Public Class frmDateSet
    Inherits System.Windows.Forms.Form
    Friend WithEvents CheckDate As New CheckBox
    Friend WithEvents PickStart As New DateTimePicker
    ''' <summary>
    ''' Indexed from 1 to the row count, and slot 0 stays Nothing. Load rebuilds the array each time
    ''' it runs.
    ''' </summary>
    Friend txtDay() As TextBox
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button

    Private Shared _instance As frmDateSet
    Public Shared ReadOnly Property Instance As frmDateSet
        Get
            ' A disposed form cannot be shown again, so a fresh one replaces it. Otherwise the
            ' same form is reused.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmDateSet
            Return _instance
        End Get
    End Property

    Public Sub New()
        Me.Text = "印刷する日付"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        CheckDate.SetBounds(10, 8, 200, 22) : CheckDate.Text = "曜日の代わりに日付を印刷"
        Dim ls As New Label With {.Text = "週の初めの日"} : ls.SetBounds(10, 38, 90, 20)
        PickStart.SetBounds(105, 34, 140, 24) : PickStart.Format = DateTimePickerFormat.Short
        ButtonOK.Text = "OK" : ButtonCancel.Text = "キャンセル"
        ButtonCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = ButtonOK : Me.CancelButton = ButtonCancel
        Me.Controls.AddRange(New Control() {CheckDate, ls, PickStart, ButtonOK, ButtonCancel})
    End Sub

    Private Sub frmDateSet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Rows are clamped to the range 1 to UBound(gstrPrintDATE), so txtDay never reads past the
        ' saved texts. Example: gintDay 6 and UBound 7 give 6 rows, and gintDay 0 still gives one
        ' row.
        Dim n As Integer = Math.Max(1, Math.Min(gintDay, UBound(gstrPrintDATE)))
        ' Load can run again on a reused form, so the boxes from the previous run are removed and
        ' disposed before new ones are built.
        If txtDay IsNot Nothing Then
            For Each t As TextBox In txtDay
                If t IsNot Nothing Then Me.Controls.Remove(t) : t.Dispose()
            Next
        End If
        ReDim txtDay(n)
        For d As Integer = 1 To n
            Dim lb As New Label With {.Text = Trim(gstrDay(d))} : lb.SetBounds(10, 40 + d * 28, 60, 20)
            txtDay(d) = New TextBox With {.Text = gstrPrintDATE(d)}
            txtDay(d).SetBounds(75, 36 + d * 28, 170, 24)
            Me.Controls.Add(lb) : Me.Controls.Add(txtDay(d))
        Next
        ' The buttons sit below the last row. Example: n = 6 gives y = 238 and a client height of
        ' 276.
        Dim y As Integer = 70 + n * 28
        ButtonOK.SetBounds(40, y, 100, 28) : ButtonCancel.SetBounds(145, y, 100, 28)
        Me.ClientSize = New Size(260, y + 38)
        CheckDate.Checked = (gintPrintDATE = 1)
    End Sub

    ''' <summary>
    ''' txtDay is Nothing until the first Load, so a change before that is ignored.
    ''' </summary>
    Private Sub PickStart_ValueChanged(sender As Object, e As EventArgs) Handles PickStart.ValueChanged
        If txtDay Is Nothing Then Exit Sub
        For d As Integer = 1 To UBound(txtDay)
            ' Row d gets the start day plus d - 1 days, written as month/day with no padding and
            ' no year.
            Dim dt As Date = PickStart.Value.Date.AddDays(d - 1)
            txtDay(d).Text = dt.Month & "/" & dt.Day
        Next
        ' The flag stays 1 even if the dialog is then cancelled.
        gintPCDateFlg = 1
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        gintPrintDATE = If(CheckDate.Checked, 1, 0)
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE", gintPrintDATE)
        For d As Integer = 1 To UBound(txtDay)
            gstrPrintDATE(d) = Trim(txtDay(d).Text)
            ' Keys are zero-padded to two digits, so day 1 is saved as DATE01 and day 10 as
            ' DATE10.
            SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DATE" & String.Format("{0:00}", d), gstrPrintDATE(d))
        Next
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
