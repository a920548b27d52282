Option Strict Off
Option Explicit On
Imports IdeaAI2026.AIgogo
Imports IdeaAI2026.Define
Imports IdeaAI2026.FandS
Imports IdeaAI2026.TENAOSI

Partial Public Class frmTenall2
    Inherits System.Windows.Forms.Form

    ' 補助表示（Pic2）に出しているクラスか先生の番号
    Private Pic2ID As Integer

    ' VB6 のマウスボタン定数（右ボタン）
    Private Const vbRightButton As Integer = 2

    ''' <summary>一覧の行の種類: 0 先生、1 クラス、2 教室。</summary>
    Private Function ListKind() As Integer
        ' _Option1_0 is tested first, so it decides the kind if both were checked; whenever
        ' neither of the first two options is checked, the rows are rooms.
        If _Option1_0.Checked Then Return 0
        If _Option1_1.Checked Then Return 1
        Return 2
    End Function

    ''' <summary>
    ''' The order matters: index 0 to 3 must match the four text lines that DrawListCell draws for
    ''' chk(0) to chk(3).
    ''' </summary>
    Private Function ListChecks() As Boolean()
        Return New Boolean() {_Check1_0.Checked, _Check1_1.Checked, _Check1_2.Checked, _Check1_3.Checked}
    End Function

    ''' <summary>
    ''' Pic1 の列 i、行 j のセルを GRP に描く。0 は見出しの列と行。rmgNum は同時展開のガイド色。
    ''' </summary>
    Friend Sub Disp1(ByVal i As Integer, ByVal j As Integer, ByVal rmgNum As Integer, ByVal GRP As Graphics)
        ' A cell size of zero or less would give empty or negative cells, so nothing is drawn
        ' until the sizes are set.
        If GRP Is Nothing OrElse Xdiff <= 0 OrElse Ydiff <= 0 Then Exit Sub
        ' iXdiff and jYdiff are shared fields. With SplitFlg set, the cell is drawn at the origin
        ' of GRP; otherwise it is offset by its index, e.g. column 3 with Xdiff 40 starts at x =
        ' 120.
        iXdiff = If(SplitFlg, 0, i * Xdiff)
        jYdiff = If(SplitFlg, 0, j * Ydiff)
        ' Screen indexes i and j are passed with the current Xstart and Ystart so that
        ' DrawViewCell can turn them into list column and row numbers.
        TenaListCell.DrawViewCell(GRP, i, j, ListKind(), Xstart, Ystart, HeaderOfGx, HeaderOFGy, vRoomNo, iXdiff, jYdiff, Xdiff, Ydiff, aida, ListChecks(), Pic1Font, rmgNum)
    End Sub

    ''' <summary>
    ''' Pic2（補助表示）の列 X に、ポイントした授業のクラス（先生の一覧のとき）または先生の時間割を描く。
    ''' ID は subiCTNSet が返したクラスまたは先生の番号。
    ''' </summary>
    Friend Sub Disp2(ByVal X As Integer, ByVal ID As Integer, ByVal GRP As Graphics)
        If GRP Is Nothing OrElse Xdiff <= 0 OrElse Pic2.Height <= 0 Then Exit Sub
        ' Pic2 shows the other kind: a teacher list gives class rows (kind 1), and a class or room
        ' list gives teacher rows (kind 0).
        Dim kind As Integer = If(ListKind() = 0, 1, 0)
        ' An out-of-range ID returns before Pic2ID is set, so a later Pic2 double click still
        ' opens the row drawn before.
        If ID < 1 OrElse ID > TenaListCell.ListRowCount(kind, vRoomNo) Then Exit Sub
        ' Pic2_DoubleClick reads this value to open the matching teacher or class window.
        Pic2ID = ID
        ' This uses the same column mapping as DrawViewCell: X = 0 is the heading column, and X =
        ' 2 with Xstart = 5 gives period column 6.
        Dim s As Integer = If(X = 0, 0, X + Xstart - 1)
        ' 見出し列はクラス名か先生名、ほかは１行の高さ一杯のセル
        TenaListCell.DrawListCell(GRP, s, kind, ID, vRoomNo, X * Xdiff, 0, Xdiff, Pic2.Height, aida, ListChecks(), Pic2.Font, False, 0)
    End Sub

    ''' <summary>
    ''' 残り駒（Pic3）を描く。iStart が 1 以上ならそこから表示し、0 なら今の Nstart のまま描き直す。
    ''' </summary>
    Friend Sub Disp0(ByVal iStart As Integer)
        ' Nstart is shared state that this call keeps, so a later Disp0(0) redraws from the same
        ' piece. It is clamped to at least 1.
        If iStart > 0 Then Nstart = iStart
        If Nstart < 1 Then Nstart = 1
        ' iNokoriDisp is the number of pieces across Pic3 and the divisor for each piece's width,
        ' so zero draws nothing.
        If Pic3.Width <= 0 OrElse Pic3.Height <= 0 OrElse iNokoriDisp <= 0 Then Exit Sub
        NokoricountForPaintPic3 = NOKORI(0).intNum
        ' A new bitmap is built on every call and swapped in at the end.
        Dim bmp As New Bitmap(Pic3.Width, Pic3.Height)
        ' For example, a width of 600 with iNokoriDisp 6 gives 100-pixel pieces.
        Dim wid As Single = Pic3.Width / iNokoriDisp
        Dim hei As Single = Pic3.Height
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Pic3.BackColor)
            g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            Dim baseFont As Font = Pic3.Font
            For k As Integer = 0 To iNokoriDisp - 1
                Dim n As Integer = Nstart + k
                Dim x As Single = k * wid
                ' NOKORI(0).intNum holds the count of remaining pieces, so drawing stops at the
                ' last one and leaves the rest of the strip blank.
                If n > NOKORI(0).intNum Then Exit For
                ' Ktype 0 gives code 10 and other types give 30, plus 2 when intLEN > 1. GnumSort
                ' then maps 10 to 2, 12 to 58, 30 to 3 and 32 to 59.
                Dim code As Integer = If(NOKORI(n).Ktype = 0, 10, 30)
                If NOKORI(n).intLEN > 1 Then code += 2
                GnumSort(code)
                If ClsO(code) IsNot Nothing Then PRcaMaker(ClsO(code), g, x, 0, wid, hei)
                Dim tt As Integer = NOKORI(n).intT
                Dim cc As Integer = NOKORI(n).intC
                Dim ll As Integer = NOKORI(n).intL
                Dim strT As String = If(tt > 0 AndAlso tt <= gintTeach, Trim(Teach(tt).strName), "")
                Dim strL As String
                If NOKORI(n).Ktype = 0 Then
                    strL = If(ll > 0 AndAlso ll <= gintLesson, Trim(Lesson(ll).strName), "")
                Else
                    ' For a selection piece, the middle line is the selection name built from its
                    ' number and intJnum.
                    strL = fstrSSName(NOKORI(n).intNum, NOKORI(n).intJnum, tt, 0, 0)
                End If
                Dim strC As String = If(cc > 0 AndAlso cc <= gintClass, Trim(Class_Renamed(cc).strName), "")
                Dim lines() As String = {strT, strL, strC}
                ' A name's own color is used only when its color flag is on and the name is not
                ' empty. Otherwise the line is black.
                Dim colors() As Color = {If(gintTColorFlg <> 0 AndAlso strT <> "", ColorTranslator.FromOle(Teach(tt).lngColor), Color.Black),
                                         Color.Black,
                                         If(gintCColorFlg <> 0 AndAlso strC <> "", ColorTranslator.FromOle(Class_Renamed(cc).lngColor), Color.Black)}
                If NOKORI(n).Ktype = 0 Then
                    If gintLColorFlg <> 0 AndAlso strL <> "" Then colors(1) = ColorTranslator.FromOle(Lesson(ll).lngColor)
                ElseIf gintSColorFlg <> 0 Then
                    colors(1) = ColorTranslator.FromOle(Sentaku(NOKORI(n).intNum).lngColor)
                End If
                ' The font is 60% of a third of the height, e.g. a height of 60 gives 12 pt, with
                ' a floor of 0.1.
                Dim fnt As Font = NFontSize(baseFont, Math.Max(0.1F, hei / 3.0F * 0.6F))
                For ln As Integer = 0 To 2
                    If lines(ln) = "" Then Continue For
                    Dim lf As Font = fnt
                    Dim sz As SizeF = g.MeasureString(lines(ln), lf)
                    ' A line that is too wide shrinks in proportion, e.g. text 120 wide at 12 pt
                    ' in a 98-pixel space becomes 9.8 pt.
                    If sz.Width > wid - 2 AndAlso sz.Width > 0 Then lf = NFontSize(lf, lf.SizeInPoints * (wid - 2) / sz.Width)
                    GRPDrawstring(lines(ln), g, lf, colors(ln), x + 1, ln * hei / 3.0F)
                Next
                g.DrawRectangle(Pens.Gray, x, 0, wid - 1, hei - 1)
                ' 選択中の残り駒は青枠
                If TeBlue.sJJ <> 0 AndAlso TeBlue.sJJ = NOKORI(n).intNum AndAlso TeBlue.sSJ = NOKORI(n).Ktype + 1 AndAlso TeBlue.sjNUM = NOKORI(n).intJnum Then
                    PRLNMaker(g, x + 1, 1, x + wid - 2, hei - 2, RGB(0, 0, 255), 2)
                End If
            Next
        End Using
        ' The new image is set before the old one is disposed, so Pic3 never holds a disposed
        ' image.
        Dim old As Image = Pic3.Image
        Pic3.Image = bmp
        If old IsNot Nothing Then old.Dispose()
        Pic3.Refresh()
    End Sub

    ''' <summary>最後に外した駒（手数の一番大きい残り駒）の番号。ないときは 0。</summary>
    Private Function NokoItte() As Integer
        ' This delegates to frmTenav3.NokoItte.
        Return frmTenav3.NokoItte()
    End Function

    ''' <summary>
    ''' Pic1_MouseMove が別スレッドから呼ぶ。コントロールに触るので MouseMoveWorker.Run は UI スレッドで動かす。
    ''' Run は最後に inPicMouseMove を戻す。
    ''' </summary>
    Private Sub ThreadPicMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim w As New MouseMoveWorker
        w.MouseArgs = e
        w.OwnerForm = Me
        Try
            ' Invoke cannot run on a closed form or one with no handle, so the busy flag is
            ' cleared here to let later mouse moves through.
            If Me.IsDisposed OrElse Not Me.IsHandleCreated Then
                inPicMouseMove = False
                Exit Sub
            End If
            ' Invoke blocks this thread until Run has finished on the UI thread.
            Me.Invoke(New MethodInvoker(AddressOf w.Run))
        Catch ex As Exception
            ' Any failure, including a form closed during Invoke, clears the flag so that mouse
            ' tracking is not left stuck.
            inPicMouseMove = False
        End Try
    End Sub

    ''' <summary>
    ''' 残り駒のダブルクリック: その駒の先生（gintRENDO = 1 ならクラスと教室も）の画面を開く。
    ''' </summary>
    Private Sub Pic3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Pic3.MouseDoubleClick
        ' Nothing opens while gintDAME is positive or while gintNOKORI is zero.
        If gintDAME > 0 OrElse gintNOKORI = 0 Then Exit Sub
        ' The piece number is curOptLesxN offset by the first piece shown in Pic3.
        frmNOKORI.ShowPieceWindows(curOptLesxN + Nstart)
    End Sub
    ''' <summary>
    ''' 一覧のダブルクリック: 置かれた駒なら関連画面（オプションのダブルクリック設定、一覧１）を開き、
    ''' 見出し列なら行の先生・クラス・教室の画面を開く。
    ''' </summary>
    Private Sub Pic1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseDoubleClick
        If gintDAME > 0 OrElse Xdiff <= 0 OrElse Ydiff <= 0 Then Exit Sub
        ' The pixel position is passed with the current scroll position, and 1 selects list window
        ' 1 for the related windows.
        TenaListCell.OpenCellWindow(ListKind(), e.X, e.Y, Xstart, Ystart, Xdiff, Ydiff, vRoomNo, 1)
    End Sub

    ''' <summary>補助表示のダブルクリック: 表示中のクラス（先生の一覧のとき）か先生の画面を開く。</summary>
    Private Sub Pic2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic2.DoubleClick
        ' Pic2ID is 0 until Disp2 has drawn a valid row.
        If gintDAME > 0 OrElse Pic2ID <= 0 Then Exit Sub
        ' This uses the same kind flip as Disp2, so the window matches the rows shown in Pic2.
        TenaListCell.ShowRowWindow(If(ListKind() = 0, 1, 0), Pic2ID, vRoomNo)
    End Sub
End Class
