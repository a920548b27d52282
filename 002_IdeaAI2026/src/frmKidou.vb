Option Strict Off
Option Explicit On

''' <summary>
''' 起動時に Main が出す最初の画面（体験版）。はじめにする操作を選ぶ：
''' 新しい時間割（メニュー「新規」）、ファイルを開く（「開く」）、最近扱ったファイル
''' （mdi2020.RecentOpen）、ヘルプ。どれを選んでもこの画面は閉じ、メニューと同じ処理に進む。
''' </summary>
Partial Public Class frmKidou
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the one cached start screen that Instance hands out.
    ''' </summary>
    Private Shared _instance As frmKidou
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents comShinki As System.Windows.Forms.Button
    Friend WithEvents comOpen As System.Windows.Forms.Button
    Friend WithEvents lstRecent As System.Windows.Forms.ListBox
    Friend WithEvents comRecent As System.Windows.Forms.Button
    Friend WithEvents comHelp As System.Windows.Forms.Button
    Friend WithEvents comClose As System.Windows.Forms.Button

    Public Shared ReadOnly Property Instance As frmKidou
        Get
            ' A new form is made when none exists or the cached one has been disposed, as happens
            ' when a form opened with Show is closed.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmKidou()
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        lblTitle = New System.Windows.Forms.Label()
        comShinki = New System.Windows.Forms.Button()
        comOpen = New System.Windows.Forms.Button()
        lstRecent = New System.Windows.Forms.ListBox()
        comRecent = New System.Windows.Forms.Button()
        comHelp = New System.Windows.Forms.Button()
        comClose = New System.Windows.Forms.Button()
        ' Layout is held off while the controls are set up and resumed once at the end.
        Me.SuspendLayout()

        lblTitle.Name = "lblTitle"
        lblTitle.Text = "はじめに行う操作を選んでください。"
        lblTitle.Location = New System.Drawing.Point(16, 12)
        lblTitle.Size = New System.Drawing.Size(420, 20)

        comShinki.Name = "comShinki"
        comShinki.Text = "新しい時間割を作る"
        comShinki.Location = New System.Drawing.Point(16, 40)
        comShinki.Size = New System.Drawing.Size(200, 32)

        comOpen.Name = "comOpen"
        comOpen.Text = "時間割ファイルを開く"
        comOpen.Location = New System.Drawing.Point(236, 40)
        comOpen.Size = New System.Drawing.Size(200, 32)

        lstRecent.Name = "lstRecent"
        lstRecent.Location = New System.Drawing.Point(16, 84)
        lstRecent.Size = New System.Drawing.Size(420, 100)
        lstRecent.HorizontalScrollbar = True

        comRecent.Name = "comRecent"
        comRecent.Text = "最近扱ったファイルを開く"
        comRecent.Location = New System.Drawing.Point(16, 190)
        comRecent.Size = New System.Drawing.Size(200, 28)

        comHelp.Name = "comHelp"
        comHelp.Text = "ヘルプ"
        comHelp.Location = New System.Drawing.Point(236, 190)
        comHelp.Size = New System.Drawing.Size(96, 28)

        comClose.Name = "comClose"
        comClose.Text = "閉じる"
        comClose.Location = New System.Drawing.Point(340, 190)
        comClose.Size = New System.Drawing.Size(96, 28)

        Me.Controls.AddRange(New System.Windows.Forms.Control() {lblTitle, comShinki, comOpen, lstRecent, comRecent, comHelp, comClose})
        Me.Name = "frmKidou"
        Me.Text = gconstProgramName
        Me.ClientSize = New System.Drawing.Size(452, 232)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        ' Esc works like the Close button.
        Me.CancelButton = comClose
        Me.ResumeLayout(False)
    End Sub

    '最近扱ったファイルの一覧（subPutRecentFiles が書く "Recent" の 1～Num）
    Private Sub frmKidou_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lstRecent.Items.Clear()
        ' Val turns a missing or non-numeric count into 0, so the list is simply empty.
        Dim num As Integer = CInt(Val(GetSetting("ideaAI2026T", "Recent", "Num", "0")))
        For j As Integer = 1 To num
            ' Entries are read in key order 1 to num, so list position k holds key k+1. The open
            ' handler relies on this.
            lstRecent.Items.Add(GetSetting("ideaAI2026T", "Recent", CStr(j), ""))
        Next j
        ' Selecting the first entry lets the open button work without a click in the list first.
        If lstRecent.Items.Count > 0 Then lstRecent.SelectedIndex = 0
        ' The open button is usable only when the list has entries.
        comRecent.Enabled = lstRecent.Items.Count > 0
    End Sub

    Private Sub comShinki_Click(sender As Object, e As EventArgs) Handles comShinki.Click
        ' This screen closes before the menu action runs, so the action carries on with the start
        ' screen already gone.
        Me.Close()
        mdi2020.Instance.menuShinki_Click(mdi2020.Instance.menuShinki, New EventArgs())
    End Sub

    Private Sub comOpen_Click(sender As Object, e As EventArgs) Handles comOpen.Click
        Me.Close()
        mdi2020.Instance.menuOpen_Click(mdi2020.Instance.menuOpen, New EventArgs())
    End Sub

    ''' <summary>
    ''' A double-click in the list does the same as the button.
    ''' </summary>
    Private Sub comRecent_Click(sender As Object, e As EventArgs) Handles comRecent.Click, lstRecent.DoubleClick
        ' Nothing happens when no entry is selected.
        If lstRecent.SelectedIndex < 0 Then Exit Sub
        ' Turns the 0-based list position into the 1-based Recent key; for example, the third
        ' entry, index 2, opens key 3. The index is read before Close.
        Dim index As Short = CShort(lstRecent.SelectedIndex + 1)
        Me.Close()
        mdi2020.Instance.RecentOpen(index)
    End Sub

    Private Sub comHelp_Click(sender As Object, e As EventArgs) Handles comHelp.Click
        ' Unlike the other actions, Help leaves this screen open.
        mdi2020.Instance.menuHelp_Click(mdi2020.Instance.menuHelp, New EventArgs())
    End Sub

    Private Sub comClose_Click(sender As Object, e As EventArgs) Handles comClose.Click
        Me.Close()
    End Sub
End Class
