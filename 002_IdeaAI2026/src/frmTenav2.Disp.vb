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
        If GRP Is Nothing OrElse Xdiff <= 0 OrElse Ydiff <= 0 Then Exit Sub
        Dim kind As Integer
        If _Option1_0.Checked Then
            kind = 0
        ElseIf _Option1_1.Checked Then
            kind = 1
        Else
            kind = 2
        End If
        Dim s As Integer = If(i = 0, 0, i + Xstart - 1)
        Dim ent As Integer = If(j = 0, 0, j + Ystart - 1)
        Dim entMax As Integer
        Select Case kind
            Case 0 : entMax = gintTeach
            Case 1 : entMax = gintClass
            Case Else : entMax = If(vRoomNo Is Nothing, 0, vRoomNo(0, 0))
        End Select
        If ent > entMax Then ent = -1
        iXdiff = i * Xdiff
        jYdiff = j * Ydiff
        If SplitFlg Then
            iXdiff = 0
            jYdiff = 0
        End If
        If ent = -1 AndAlso i = 0 Then
            GRP.FillRectangle(SystemBrushes.Control, iXdiff, jYdiff, Xdiff, Ydiff)
            Exit Sub
        End If
        Dim chk() As Boolean = {_Check1_0.Checked, _Check1_1.Checked, _Check1_2.Checked, _Check1_3.Checked}
        Dim bSel As Boolean = (i = 0 AndAlso j > 0 AndAlso j = HeaderOFGy) OrElse (j = 0 AndAlso i > 0 AndAlso i = HeaderOfGx)
        TenaListCell.DrawListCell(GRP, s, kind, ent, vRoomNo, iXdiff, jYdiff, Xdiff, Ydiff, aida, chk, Pic1.Font, bSel, rmgNum)
    End Sub
    Private lastDblTick As Integer

    ''' <summary>
    ''' 補助一覧のダブルクリック: 置かれた駒なら関連画面（オプションのダブルクリック設定、一覧２）を開き、
    ''' 見出し列なら行の先生・クラス・教室の画面を開く。DoubleClick と MouseDoubleClick は同じ
    ''' ダブルクリックで続けて来るので、一度だけ動く。
    ''' </summary>
    Private Sub Pic1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic1.DoubleClick, Pic1.MouseDoubleClick
        If Math.Abs(Environment.TickCount - lastDblTick) < 200 Then Exit Sub
        lastDblTick = Environment.TickCount
        If gintDAME > 0 OrElse Xdiff <= 0 OrElse Ydiff <= 0 Then Exit Sub
        Dim p As Point = Pic1.PointToClient(Cursor.Position)
        If TypeOf e Is MouseEventArgs Then p = CType(e, MouseEventArgs).Location
        Dim kind As Integer = If(_Option1_0.Checked, 0, If(_Option1_1.Checked, 1, 2))
        Dim i As Integer = Int(p.X / Xdiff)
        Dim j As Integer = Int(p.Y / Ydiff)
        If j < 1 Then Exit Sub
        Dim nkjh As Define2.TblNKJH
        Dim ent As Integer = TenaListCell.ListEntry(kind, j + Ystart - 1, If(i = 0, 0, i + Xstart - 1), vRoomNo, nkjh)
        If ent <= 0 Then Exit Sub
        If i = 0 Then
            TenaListCell.ShowRowWindow(kind, ent, vRoomNo)
        ElseIf nkjh.intHOPT > 0 Then
            frmShows.KanrenFrmsS_Show(nkjh, 2, kind)
        End If
    End Sub
End Class
