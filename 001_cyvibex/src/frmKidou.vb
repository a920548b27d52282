Option Strict Off
Option Explicit On

''' <summary>
''' 起動時のダイアログ：新規作成、ファイルを開く、最近使ったファイル（ダブルクリックで開く）。
''' </summary>
Friend Class frmKidou
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdNew As New System.Windows.Forms.Button
    Friend WithEvents cmdOpen As New System.Windows.Forms.Button
    Friend WithEvents cmdRecent As New System.Windows.Forms.Button
    Friend WithEvents cmdClose As New System.Windows.Forms.Button
    Friend WithEvents lstRecent As New System.Windows.Forms.ListBox
    ''' <summary>閉じたあとに fmdiNenkan で行うこと（0 なし、1 新規、2 開く、3 最近）</summary>
    Private intAction As Short
    Private intRecent As Short

    Public Sub New()
        MyBase.New()
        Me.Name = "frmKidou"
        Me.Text = "年間実績の開始"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(420, 230)
        cmdNew.Text = "新しい年度を作る" : cmdNew.SetBounds(10, 10, 130, 30)
        cmdOpen.Text = "ファイルを開く" : cmdOpen.SetBounds(10, 48, 130, 30)
        cmdRecent.Text = "選んだファイルを開く" : cmdRecent.SetBounds(10, 86, 130, 30)
        cmdClose.Text = "閉じる" : cmdClose.SetBounds(10, 190, 130, 30)
        lstRecent.SetBounds(150, 10, 260, 210)
        lstRecent.HorizontalScrollbar = True
        Me.CancelButton = cmdClose
        Me.Controls.AddRange(New Control() {cmdNew, cmdOpen, cmdRecent, cmdClose, lstRecent})
    End Sub

    Private Sub frmKidou_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        intAction = 0
        lstRecent.Items.Clear()
        ' The recent list is read from the registry section "Recent": "Num" holds the count and
        ' keys "1" to "Num" hold the entries. A missing or non-numeric count gives 0, so the list
        ' is empty.
        Dim num As Integer = CInt(Val(GetSetting(gconstCyviBexRegName, "Recent", "Num", "0")))
        For i As Integer = 1 To num
            lstRecent.Items.Add(GetSetting(gconstCyviBexRegName, "Recent", CStr(i), ""))
        Next i
        ' The first entry is preselected. The button is disabled when the list is empty, so
        ' cmdRecent_Click always has a selection when it runs from the button.
        If lstRecent.Items.Count > 0 Then lstRecent.SelectedIndex = 0
        cmdRecent.Enabled = lstRecent.Items.Count > 0
    End Sub

    Private Sub cmdNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNew.Click
        intAction = 1 : Me.Close()
    End Sub
    Private Sub cmdOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpen.Click
        intAction = 2 : Me.Close()
    End Sub
    ''' <summary>
    ''' A double-click on the list shares this handler. With no selection, it does nothing and the
    ''' dialog stays open.
    ''' </summary>
    Private Sub cmdRecent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRecent.Click, lstRecent.DoubleClick
        If lstRecent.SelectedIndex < 0 Then Exit Sub
        intRecent = CShort(lstRecent.SelectedIndex + 1)
        intAction = 3 : Me.Close()
    End Sub
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        intAction = 0 : Me.Close()
    End Sub

    Private Sub frmKidou_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The action is copied, then reset, so a later close cannot repeat it. Closing with Esc or
        ' the window's close box leaves the 0 set at load, so nothing is done.
        Dim act As Short = intAction
        intAction = 0
        Select Case act
            Case 1
                ' BeginInvoke queues the call on fmdiNenkan's message loop, so it runs after this
                ' dialog has finished closing, not inside FormClosed. 0 is passed for new and 1
                ' for open.
                fmdiNenkan.BeginInvoke(New MethodInvoker(Sub() fmdiNenkan.FileItemClick(0)))
            Case 2
                fmdiNenkan.BeginInvoke(New MethodInvoker(Sub() fmdiNenkan.FileItemClick(1)))
            Case 3
                ' The index is copied to a local, so the queued lambda uses the value as it was at
                ' close.
                Dim idx As Short = intRecent
                fmdiNenkan.BeginInvoke(New MethodInvoker(Sub() fmdiNenkan.RECENTopen(idx)))
        End Select
    End Sub
End Class
