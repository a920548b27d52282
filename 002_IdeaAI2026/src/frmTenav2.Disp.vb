Option Strict Off
Option Explicit On
Imports IdeaAI2026.Define

Partial Public Class frmTenav2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pic1 の列 i、行 j のセルを GRP に描く（0 は見出しの列と行）。行の種類は一覧の選択
    ''' （先生・クラス・教室）に従い、描き方は一覧表示 frmTenall2 と同じ TenaListCell を使う。
    ''' </summary>
    Friend Sub Disp1(ByVal i As Integer, ByVal j As Integer, ByVal rmgNum As Integer, ByVal GRP As Graphics)
        ' Exits when there is nothing to draw on, or when the cell size is still zero or negative
        ' before layout has set it.
        If GRP Is Nothing OrElse Xdiff <= 0 OrElse Ydiff <= 0 Then Exit Sub
        ' With SplitFlg set, both offsets are 0. Otherwise column 3 with an Xdiff of 60 is offset
        ' by 180.
        iXdiff = If(SplitFlg, 0, i * Xdiff)
        jYdiff = If(SplitFlg, 0, j * Ydiff)
        ' The four check boxes choose, in order, which lines each cell shows.
        Dim chk() As Boolean = {_Check1_0.Checked, _Check1_1.Checked, _Check1_2.Checked, _Check1_3.Checked}
        TenaListCell.DrawViewCell(GRP, i, j, ListKind(), Xstart, Ystart, HeaderOfGx, HeaderOFGy, vRoomNo, iXdiff, jYdiff, Xdiff, Ydiff, aida, chk, NFontSize(Pic1.Font, P1FS), rmgNum)
    End Sub

    ''' <summary>
    ''' Gives 0 or 1 for the first two option buttons. It gives 2 when neither of them is checked.
    ''' </summary>
    Private Function ListKind() As Integer
        Return If(_Option1_0.Checked, 0, If(_Option1_1.Checked, 1, 2))
    End Function

    Private lastDblTick As Integer

    ''' <summary>
    ''' 補助一覧のダブルクリック: 置かれた駒なら関連画面（オプションのダブルクリック設定、一覧２）を開き、
    ''' 見出し列なら行の先生・クラス・教室の画面を開く。DoubleClick と MouseDoubleClick は同じ
    ''' ダブルクリックで続けて来るので、一度だけ動く。
    ''' </summary>
    Private Sub Pic1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic1.DoubleClick, Pic1.MouseDoubleClick
        ' Both handled events fire for one double-click, so a second call within 200 ticks of the
        ' last one is dropped.
        If Math.Abs(Environment.TickCount - lastDblTick) < 200 Then Exit Sub
        lastDblTick = Environment.TickCount
        If gintDAME > 0 OrElse Xdiff <= 0 OrElse Ydiff <= 0 Then Exit Sub
        Dim p As Point = Pic1.PointToClient(Cursor.Position)
        ' The mouse event carries its own location, which replaces the cursor position.
        If TypeOf e Is MouseEventArgs Then p = CType(e, MouseEventArgs).Location
        TenaListCell.OpenCellWindow(ListKind(), p.X, p.Y, Xstart, Ystart, Xdiff, Ydiff, vRoomNo, 2)
    End Sub
End Class
