Option Strict Off
Option Explicit On
Imports IdeaAI2026.Define

''' <summary>
''' 駒の色の自動設定: 先生・クラス・教室・科目・選択授業ごとに色を使うかを決め、
''' 「自動設定」で使う種類の全件に色表（glngColorTBL の 1～32）を順に割り当てる。
''' 設定はデータ（gint?ColorFlg と lngColor）に入り、画面はすぐ描き直す。
''' </summary>
Public Class frmColor
    Inherits System.Windows.Forms.Form

    Private Shared _instance As frmColor
    ''' <summary>
    ''' One box for each kind. Each change is written straight into the gint?ColorFlg globals.
    ''' </summary>
    Friend WithEvents chkT, chkC, chkR, chkL, chkS As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAuto, cmdClose As System.Windows.Forms.Button
    ''' <summary>
    ''' True while Load copies the flags into the boxes, so CheckedChanged neither writes them back
    ''' nor marks the data as changed.
    ''' </summary>
    Private bolLoading As Boolean

    Public Shared ReadOnly Property Instance() As frmColor
        Get
            ' Only a missing or disposed form is replaced. Otherwise the open window is reused.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmColor
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Me.Name = "frmColor"
        Me.Text = "色の自動設定"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.ClientSize = New Size(260, 200)
        chkT = NewCheck("先生の色を使う", 0)
        chkC = NewCheck("クラスの色を使う", 1)
        chkR = NewCheck("教室の色を使う", 2)
        chkL = NewCheck("科目の色を使う", 3)
        chkS = NewCheck("選択授業の色を使う", 4)
        cmdAuto = New Button With {.Text = "自動設定", .Location = New Point(12, 160), .Size = New Size(110, 28)}
        cmdClose = New Button With {.Text = "閉じる", .Location = New Point(138, 160), .Size = New Size(110, 28)}
        Me.Controls.Add(cmdAuto)
        Me.Controls.Add(cmdClose)
        ' Opens as a child of the main MDI window.
        Me.MdiParent = mdi2020.Instance
    End Sub

    Private Function NewCheck(ByVal strText As String, ByVal idx As Integer) As CheckBox
        ' The boxes are stacked 28 px apart: idx 0..4 sit at y 10, 38, 66, 94 and 122, above the
        ' buttons at y 160.
        Dim c As New CheckBox With {.Text = strText, .Location = New Point(16, 10 + idx * 28), .AutoSize = True}
        Me.Controls.Add(c)
        Return c
    End Function

    Private Sub frmColor_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        bolLoading = True
        chkT.Checked = gintTColorFlg <> 0
        chkC.Checked = gintCColorFlg <> 0
        chkR.Checked = gintRColorFlg <> 0
        chkL.Checked = gintLColorFlg <> 0
        chkS.Checked = gintSColorFlg <> 0
        bolLoading = False
    End Sub

    Private Sub chk_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkT.CheckedChanged, chkC.CheckedChanged, chkR.CheckedChanged, chkL.CheckedChanged, chkS.CheckedChanged
        If bolLoading Then Exit Sub
        ' Any single change rewrites all five flags from the boxes, so the flags always match the
        ' boxes as a set.
        gintTColorFlg = If(chkT.Checked, 1, 0)
        gintCColorFlg = If(chkC.Checked, 1, 0)
        gintRColorFlg = If(chkR.Checked, 1, 0)
        gintLColorFlg = If(chkL.Checked, 1, 0)
        gintSColorFlg = If(chkS.Checked, 1, 0)
        gintUpdateFlg = 1
        sfrmPaintALL()
    End Sub

    ''' <summary>色を使う種類の全件に、番号順に色表の 1～32 を割り当てる（33 件目からまた 1）。</summary>
    Friend Sub AutoColor()
        ' Loops to the largest of the five counts so one pass covers every kind. Each line then
        ' checks its own count.
        Dim n As Integer = Math.Max(Math.Max(gintTeach, gintClass), Math.Max(Math.Max(gintRoom, gintLesson), gintSJyugyo))
        For i As Integer = 1 To n
            ' Cycles through table entries 1..32. Example: i = 1 uses entry 1, 32 uses 32, 33 uses
            ' 1 again, and 40 uses 8. Items of different kinds with the same number get the same
            ' colour.
            Dim c As Integer = glngColorTBL(((i - 1) Mod 32) + 1)
            If gintTColorFlg <> 0 AndAlso i <= gintTeach Then Teach(i).lngColor = c
            If gintCColorFlg <> 0 AndAlso i <= gintClass Then Class_Renamed(i).lngColor = c
            If gintRColorFlg <> 0 AndAlso i <= gintRoom Then Room(i).lngColor = c
            If gintLColorFlg <> 0 AndAlso i <= gintLesson Then Lesson(i).lngColor = c
            If gintSColorFlg <> 0 AndAlso i <= gintSJyugyo Then Sentaku(i).lngColor = c
        Next
        ' Only marks the data as changed. The caller calls sfrmPaintALL afterwards.
        gintUpdateFlg = 1
    End Sub

    Private Sub cmdAuto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAuto.Click
        ' Checks the boxes, which match the flags because each change of a box writes all five
        ' flags.
        If Not (chkT.Checked OrElse chkC.Checked OrElse chkR.Checked OrElse chkL.Checked OrElse chkS.Checked) Then
            MessageBox.Show(Me, "色を使う項目にチェックをつけてください", "色の自動設定", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        AutoColor()
        sfrmPaintALL()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
