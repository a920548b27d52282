Option Strict Off
Option Explicit On
Imports IdeaAI2026.AIgogo
Imports IdeaAI2026.Define

''' <summary>
''' 残り駒の一覧: まだ曜日と時限に置かれていない駒（NOKORI）を表で示す MDI 子ウィンドウ。
''' sfrmPaintALL は名前 frmNOKORI を見て frmNOKORI_DoubleClick を呼び、表を作り直させる。
''' 行のダブルクリックでその駒の先生（gintRENDO = 1 ならクラスと教室も）の画面を開く。
''' </summary>
Public Class frmNOKORI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilt by Instance whenever it is missing or disposed, as with the other single-window
    ''' forms here.
    ''' </summary>
    Private Shared _instance As frmNOKORI
    Friend WithEvents grdNokori As System.Windows.Forms.DataGridView
    Friend WithEvents lblCount As System.Windows.Forms.Label

    Public Shared ReadOnly Property Instance() As frmNOKORI
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmNOKORI
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Me.Name = "frmNOKORI"
        Me.Text = "残り駒"
        Me.ClientSize = New Size(560, 320)
        lblCount = New Label With {.Dock = DockStyle.Top, .Height = 20, .TextAlign = ContentAlignment.MiddleLeft}
        grdNokori = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                           .AllowUserToDeleteRows = False, .RowHeadersVisible = False,
                                           .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                                           .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        ' The column order must match the eight values passed to Rows.Add in the refresh method.
        For Each h As String In New String() {"No", "授業", "科目(選択)", "先生", "クラス", "教室", "連続", "手数"}
            grdNokori.Columns.Add(h, h)
        Next
        Me.Controls.Add(grdNokori)
        Me.Controls.Add(lblCount)
        ' Set in the constructor, so every instance opens inside the main window.
        Me.MdiParent = mdi2020.Instance
    End Sub

    Private Sub frmNOKORI_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        mdi2020.Instance.menuNOKORIKOMA.Checked = True
        ' The table is first filled by calling the refresh handler directly with a dummy sender.
        frmNOKORI_DoubleClick(Me, New System.EventArgs)
    End Sub

    Private Sub frmNOKORI_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        mdi2020.Instance.menuNOKORIKOMA.Checked = False
    End Sub

    ''' <summary>残り駒の表を NOKORI から作り直す。</summary>
    Public Sub frmNOKORI_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick, lblCount.DoubleClick
        ' NOKORI is rebuilt with sJSSETNOKORI when it is missing or gintNOKORISJ differs from
        ' gintNOKORI; otherwise the existing array is shown as it is.
        If gintNOKORISJ <> gintNOKORI OrElse NOKORI Is Nothing Then sJSSETNOKORI()
        grdNokori.Rows.Clear()
        Dim cnt As Integer = 0
        ' The row count comes from NOKORI(0).intNum, capped at the last real index. For example,
        ' intNum 12 with Length 10 gives 9 rows.
        If NOKORI IsNot Nothing AndAlso NOKORI.Length > 0 Then cnt = Math.Min(NOKORI(0).intNum, NOKORI.Length - 1)
        For i As Integer = 1 To cnt
            Dim n As tblNOKORI = NOKORI(i)
            Dim strJ, strL As String
            ' Ktype 0 takes its names from JUGYO and Lesson; any other Ktype takes them from
            ' Sentaku and fstrSSName. Each index is checked against its count, and an out-of-range
            ' index shows an empty cell.
            If n.Ktype = 0 Then
                strJ = If(n.intNum > 0 AndAlso n.intNum <= gintJyugyo, Trim(JUGYO(n.intNum).strName), "")
                strL = If(n.intL > 0 AndAlso n.intL <= gintLesson, Trim(Lesson(n.intL).strName), "")
            Else
                strJ = If(n.intNum > 0 AndAlso n.intNum <= gintSJyugyo, Trim(Sentaku(n.intNum).strName), "")
                strL = If(n.intNum > 0 AndAlso n.intNum <= gintSJyugyo, fstrSSName(n.intNum, n.intJnum, n.intT, 0, 0), "")
            End If
            ' The first column holds i, the NOKORI index, and rows are added in order from 1, so
            ' grid row r corresponds to NOKORI(r + 1).
            grdNokori.Rows.Add(i, strJ, strL,
                               If(n.intT > 0 AndAlso n.intT <= gintTeach, Trim(Teach(n.intT).strName), ""),
                               If(n.intC > 0 AndAlso n.intC <= gintClass, Trim(Class_Renamed(n.intC).strName), ""),
                               If(n.intR > 0 AndAlso n.intR <= gintRoom, Trim(Room(n.intR).strName), ""),
                               n.intLEN, n.intTesu)
        Next
        lblCount.Text = " 残り駒 " & CStr(cnt) & " 個"
    End Sub

    Private Sub grdNokori_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdNokori.CellDoubleClick
        ' A header double-click (RowIndex -1) is ignored, and nothing opens while gintDAME is
        ' above 0.
        If e.RowIndex < 0 OrElse gintDAME > 0 Then Exit Sub
        ShowPieceWindows(e.RowIndex + 1)
    End Sub

    ''' <summary>
    ''' 残り駒 NOKORI(i) の先生（gintRENDO = 1 ならクラスと教室も）の画面を開く。残り駒の表と
    ''' 一覧表示の残り駒（frmTenall2.Pic3）のダブルクリックが使う。
    ''' </summary>
    Friend Shared Sub ShowPieceWindows(ByVal i As Integer)
        ' Indices outside 1 to NOKORI(0).intNum return without opening anything.
        If NOKORI Is Nothing OrElse i < 1 OrElse i > NOKORI(0).intNum Then Exit Sub
        If NOKORI(i).intT > 0 AndAlso NOKORI(i).intT <= gintTeach Then
            ' The teacher's iLock is set to 1 before its window is opened.
            Teach(NOKORI(i).intT).iLock = 1
            frmShows.TeaShow(CStr(NOKORI(i).intT))
        End If
        If gintRENDO = 1 Then
            If NOKORI(i).intC > 0 AndAlso NOKORI(i).intC <= gintClass Then frmShows.ClsShow(CStr(NOKORI(i).intC))
            If NOKORI(i).intR > 0 AndAlso NOKORI(i).intR <= gintRoom Then frmShows.RomShow(CStr(NOKORI(i).intR))
        End If
    End Sub
End Class
