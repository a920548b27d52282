Option Strict Off
Option Explicit On

''' <summary>
''' 差し替えの元の曜日・時限を選ぶ（frmMersasikae）。入口と出口は gintSelDD・gintSelHH。
''' [キャンセル] では変えない。
''' </summary>
Public Class frmMerDayHourSet
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Item index plus one is the day number, and ComboHour works the same way for periods.
    ''' </summary>
    Friend WithEvents ComboDay As New ComboBox
    Friend WithEvents ComboHour As New ComboBox
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button

    Public Sub New()
        Me.Text = "元の曜日と時限"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(280, 110)
        Dim ld As New Label With {.Text = "曜日"} : ld.SetBounds(10, 14, 50, 20)
        Dim lh As New Label With {.Text = "時限"} : lh.SetBounds(140, 14, 50, 20)
        ' DropDownList forbids typed text, so SelectedIndex is the only way a value is chosen.
        ComboDay.SetBounds(60, 10, 70, 24) : ComboDay.DropDownStyle = ComboBoxStyle.DropDownList
        ComboHour.SetBounds(190, 10, 70, 24) : ComboHour.DropDownStyle = ComboBoxStyle.DropDownList
        ButtonOK.SetBounds(60, 70, 100, 28) : ButtonOK.Text = "OK"
        ButtonCancel.SetBounds(165, 70, 100, 28) : ButtonCancel.Text = "キャンセル"
        ' Cancel closes through DialogResult alone and never touches gintSelDD or gintSelHH.
        ButtonCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = ButtonOK : Me.CancelButton = ButtonCancel
        Me.Controls.AddRange(New Control() {ld, lh, ComboDay, ComboHour, ButtonOK, ButtonCancel})
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The items are cleared first so that a second Load does not duplicate the lists.
        ComboDay.Items.Clear() : ComboHour.Items.Clear()
        For d As Integer = 1 To gintDay : ComboDay.Items.Add(Trim(gstrDay(d))) : Next
        For h As Integer = 1 To gintHour : ComboHour.Items.Add(Trim(gstrHour(h))) : Next
        ' An out-of-range value leaves the box unselected, and OK then stays inert until the user
        ' picks one. Example: gintSelDD 3 selects index 2.
        If gintSelDD >= 1 AndAlso gintSelDD <= gintDay Then ComboDay.SelectedIndex = gintSelDD - 1
        If gintSelHH >= 1 AndAlso gintSelHH <= gintHour Then ComboHour.SelectedIndex = gintSelHH - 1
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' While either box is empty, OK does nothing and the dialog stays open.
        If ComboDay.SelectedIndex < 0 OrElse ComboHour.SelectedIndex < 0 Then Exit Sub
        gintSelDD = CShort(ComboDay.SelectedIndex + 1)
        gintSelHH = CShort(ComboHour.SelectedIndex + 1)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class

''' <summary>
''' 帯時間割のコマに入れる帯の番号を選ぶ（frmObisasikae）。0 は「なし」（コマを空ける）。
''' 出口は gintSelHH。[キャンセル] では変えない。
''' </summary>
Public Class frmObiDayHourSet
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The item index equals the band number, and item 0 stands for none.
    ''' </summary>
    Friend WithEvents ListObi As New ListBox
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button

    ''' <summary>
    ''' This sets the layout only. The list is filled in Load, so it reflects gintobiNum as it is
    ''' when the form is shown.
    ''' </summary>
    Public Sub New()
        Me.Text = "帯の指定"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(220, 300)
        ListObi.SetBounds(10, 10, 200, 240)
        ButtonOK.SetBounds(10, 262, 95, 28) : ButtonOK.Text = "OK"
        ButtonCancel.SetBounds(115, 262, 95, 28) : ButtonCancel.Text = "キャンセル"
        ButtonCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = ButtonOK : Me.CancelButton = ButtonCancel
        Me.Controls.AddRange(New Control() {ListObi, ButtonOK, ButtonCancel})
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' maxNo ends as the largest number anywhere in gintobiNum. Cells that are zero or negative
        ' leave it at 0, and the list then holds only none.
        Dim maxNo As Integer = 0
        For i As Integer = 0 To gintobiNum.GetUpperBound(0)
            For j As Integer = 0 To gintobiNum.GetUpperBound(1)
                If gintobiNum(i, j) > maxNo Then maxNo = gintobiNum(i, j)
            Next
        Next
        ListObi.Items.Clear()
        ListObi.Items.Add("なし")
        ' Example: a highest band of 5 gives six items, none plus bands 1 to 5.
        For k As Integer = 1 To maxNo : ListObi.Items.Add("帯 " & CStr(k)) : Next
        ' A gintSelHH that is negative or above the highest band leaves nothing selected.
        If gintSelHH >= 0 AndAlso gintSelHH < ListObi.Items.Count Then ListObi.SelectedIndex = gintSelHH
    End Sub

    Private Sub ListObi_DoubleClick(sender As Object, e As EventArgs) Handles ListObi.DoubleClick
        ' Double-click goes through the OK handler, so its empty-selection check still applies.
        ButtonOK.PerformClick()
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        If ListObi.SelectedIndex < 0 Then Exit Sub
        ' The index is stored as it is, so 0 hands none back to the caller.
        gintSelHH = CShort(ListObi.SelectedIndex)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
