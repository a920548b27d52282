Option Strict Off
Option Explicit On
Imports System.IO

''' <summary>
''' 年間実績の共通定義と小さな共通処理（時間割の読込は IdeaAI2026 の fileinout を使う）。
''' </summary>
Module basCommonN
    ''' <summary>年間実績の設定（最近使ったファイル、印刷設定など）を置くレジストリ名</summary>
    Public Const gconstCyviBexRegName As String = "cyvibex"

    ''' <summary>年間ファイルを読み込むか新規に作ると 1（実績・集計メニューが使える）</summary>
    Public GintFileSuccess As Short
    ''' <summary>印刷の取り消し（1 = 取り消し）</summary>
    Public gintPrtCancelFlg As Short

    ''' <summary>
    ''' Pointer codes for SetMousePtr. Only 11 gives the wait cursor; 0 and any other value give the
    ''' default cursor.
    ''' </summary>
    Public Const gintMOUSE_DEFAULT As Short = 0
    Public Const gintMOUSE_HOURGLASS As Short = 11

    ''' <summary>祝日の名前（subCALKyuSET が登録し、日の設定で空欄の行事に残す判定に使う）</summary>
    Public StrArlHoliday As New ArrayList

    Public Sub SetMousePtr(ByVal intPointer As Short)
        If intPointer = gintMOUSE_HOURGLASS Then
            Cursor.Current = Cursors.WaitCursor
        Else
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' 番号で文字列リソース（str番号）を読み、"|1","|2"... を置き換える。
    ''' </summary>
    Public Function ResolveResString(ByVal resID As Integer, ByVal ParamArray varReplacements() As Object) As String
        ' Resource keys are "str" followed by the number, so 1001 reads "str1001". A missing key
        ' returns "" before any replacement is made.
        Dim strResString As String = My.Resources.ResourceManager.GetString("str" & resID.ToString)
        If strResString Is Nothing Then Return ""
        For i As Integer = 0 To varReplacements.Length - 1
            ' The n-th argument, counted from 1, replaces every "|n" in the string.
            strResString = Replace(strResString, "|" & (i + 1).ToString, CStr(varReplacements(i)))
        Next
        Return strResString
    End Function

    ''' <summary>文字列を (x, y) に描く。</summary>
    Public Sub PSTRMaker(ByVal x As Single, ByVal y As Single, ByVal STRS As String, ByVal STRFONT As Font, ByVal colorC As Color, ByRef kmGPC As Graphics)
        kmGPC.DrawString(STRS, STRFONT, New SolidBrush(colorC), x, y, New StringFormat(StringFormatFlags.NoClip))
    End Sub

    ''' <summary>文字列を (x, y) に描く（フォントと色を先に渡す形）。</summary>
    Public Sub PSTRMaker(ByVal x As Single, ByVal y As Single, ByVal STRFONT As Font, ByVal colorC As Color, ByRef kmGPC As Graphics, ByVal STRS As String)
        ' This overload only reorders the arguments and passes them to the first form.
        PSTRMaker(x, y, STRS, STRFONT, colorC, kmGPC)
    End Sub

    ''' <summary>文字列を幅 wid に収まるよう（はみ出すときだけ）縮めて (x, y) に描く。</summary>
    Public Sub FitSTRMaker(ByVal x As Single, ByVal y As Single, ByVal STRFONT As Font, ByVal colorC As Color, ByRef kmGPC As Graphics, ByVal STRS As String, ByVal wid As Single)
        Dim fnt As Font = STRFONT
        Dim sSize As SizeF = kmGPC.MeasureString(STRS, fnt)
        ' The text shrinks only when a positive width is given and the measured text is wider. The
        ' size scales by wid over the measured width, with a floor of 1: 12pt text measuring 200
        ' with wid 150 is drawn at 9pt.
        If wid > 0 AndAlso sSize.Width > wid Then
            fnt = New Font(STRFONT.FontFamily, Math.Max(1.0F, STRFONT.Size * wid / sSize.Width), STRFONT.Style, STRFONT.Unit)
        End If
        kmGPC.DrawString(STRS, fnt, New SolidBrush(colorC), x, y, New StringFormat(StringFormatFlags.NoClip))
    End Sub

    ''' <summary>(x, y)-(x2, y2) の四角を colorF で塗り、colorL・太さ PenSize で枠を描く。</summary>
    Public Sub PFNLMaker(ByRef kmGPC As Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorF As Color, ByVal colorL As Color, ByVal PenSize As Single)
        ' The fill is skipped for Color.Transparent, which gives an outline-only box. Width and
        ' height come from x2 - x and y2 - y.
        If colorF <> Color.Transparent Then kmGPC.FillRectangle(New SolidBrush(colorF), x, y, x2 - x, y2 - y)
        kmGPC.DrawRectangle(New Pen(colorL, PenSize), x, y, x2 - x, y2 - y)
    End Sub

    ''' <summary>色を OLE 色（RGB の値）で渡す形。</summary>
    Public Sub PFNLMaker(ByRef kmGPC As Graphics, ByVal x As Single, ByVal y As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal colorF As Integer, ByVal colorL As Integer, ByVal PenSize As Single)
        ' FromOle reads the integer as an OLE color, with red in the low byte, so &HFF gives red.
        PFNLMaker(kmGPC, x, y, x2, y2, ColorTranslator.FromOle(colorF), ColorTranslator.FromOle(colorL), PenSize)
    End Sub

    ''' <summary>
    ''' 中ボタンのクリック：押したセルを現在のセルにして選択する。セルの上なら True。
    ''' </summary>
    Public Function DataGrid_DeltaClick(ByVal DGV As DataGridView, ByVal e As DataGridViewCellMouseEventArgs) As Boolean
        ' Header cells (index -1) and out-of-range indexes return False and leave the selection
        ' unchanged.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return False
        If e.RowIndex >= DGV.RowCount OrElse e.ColumnIndex >= DGV.ColumnCount Then Return False
        ' The selection is cleared first, so only the clicked cell ends up selected.
        DGV.ClearSelection()
        DGV.CurrentCell = DGV.Item(e.ColumnIndex, e.RowIndex)
        DGV.Item(e.ColumnIndex, e.RowIndex).Selected = True
        Return True
    End Function

    ''' <summary>
    ''' 最近使ったファイルの先頭に sAddFile を入れる（同じファイルは先頭へ移す）。fmdiNenkan の
    ''' subGetRecentFiles / RegSort が読む gconstCyviBexRegName の Recent に書く。
    ''' </summary>
    Public Sub subPutRecentFiles(ByVal sAddFile As String)
        Dim j As Short
        Dim s1 As String
        Dim s2 As String

        ' An empty name is never stored.
        If sAddFile = "" Then Exit Sub
        ' Num holds the entry count. A missing or non-numeric value reads as 0.
        giRecentNumber = CShort(Val(GetSetting(gconstCyviBexRegName, "Recent", "Num", "0")))
        ' LastFile is written even when the file is already in the list.
        SaveSetting(gconstCyviBexRegName, "USER", "LastFile", sAddFile)

        s2 = sAddFile
        ' Entries shift down one slot, with sAddFile going into slot 1. The shift stops where the
        ' old value equals sAddFile, so its old slot is overwritten. Adding B to A,B,C writes slot
        ' 1 = B and slot 2 = A, then stops, giving B,A,C with the count still 3.
        For j = 1 To giRecentNumber
            s1 = GetSetting(gconstCyviBexRegName, "Recent", CStr(j), "")
            SaveSetting(gconstCyviBexRegName, "Recent", CStr(j), s2)
            If s1 = sAddFile Then Exit Sub
            If s1 = "" Then Exit Sub
            s2 = s1
        Next j
        ' This runs only when sAddFile was not found. The old last entry moves into a new slot and
        ' the count grows by one, with no upper limit applied here.
        giRecentNumber = giRecentNumber + 1
        SaveSetting(gconstCyviBexRegName, "Recent", CStr(giRecentNumber), s2)
        SaveSetting(gconstCyviBexRegName, "Recent", "Num", CStr(giRecentNumber))
    End Sub

    ''' <summary>
    ''' 最近使ったファイルの項目に、そのファイルの年度とコメント（1行目）をツールチップで付ける。
    ''' </summary>
    Public Sub Load_Recent_comment(ByVal FName As String, ByVal item As ToolStripItem)
        ' Any exception is swallowed, so an unreadable file leaves the tooltip unchanged.
        Try
            If Not File.Exists(FName) Then
                item.ToolTipText = "ファイルが見つかりません"
                Exit Sub
            End If
            Dim strLine As String
            ' Only the first line is read, decoded as Shift_JIS.
            Using sr As New StreamReader(FName, System.Text.Encoding.GetEncoding("shift_jis"))
                strLine = sr.ReadLine()
            End Using
            If strLine Is Nothing Then Exit Sub
            Dim idxs() As String = Replace(strLine, """", "").Split(","c)
            If idxs.Length > 2 Then
                item.ToolTipText = idxs(0) & "年度　" & idxs(2)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 年間ファイルが名指す時間割ファイル（.ide / .idex）を IdeaAI2026 の読込で読み、その曜日数・
    ''' 時限数・各日の曜日（gstrDay の 1 文字目、月=0 … 日=6）を年間実績の gintDMAX、gintHMAX、
    ''' gintYOBI に移し、テキスト形式の読込と同じ帯の表（gintobiNum、gintNumobi、obiMAX）を、曜日数×
    ''' 時限数のこまをすべて使える形（fstrAstrMake の既定）で作り、授業時刻の表をその大きさにする。
    ''' 読めたら 1、読めなければ 0 を返す。
    ''' </summary>
    Public Function FunGetIdeFileJ(ByRef FileName As String) As Short
        ' Any nonzero result from the reader counts as failure, and the function returns before
        ' any year-record globals are changed.
        If fileinout.funGetIdeFile(FileName) <> 0 Then Return 0
        Dim i, w As Integer
        gintDMAX = CShort(定義.gintDay)
        ' The period count is capped at 16.
        gintHMAX = CShort(Math.Min(定義.gintHour, 16))
        ' gintYOBI grows so that index gintDMAX fits; slot 0 is not filled here.
        If gintYOBI.Length <= gintDMAX Then ReDim Preserve gintYOBI(gintDMAX)
        For i = 1 To gintDMAX
            ' InStr is 1-based, so a day name starting with 火 gives 2 - 1 = 1. An unmatched or
            ' empty name gives -1.
            w = InStr("月火水木金土日", Left(Trim(定義.gstrDay(i)), 1)) - 1
            ' The fallback uses the day's position in the week: day 9 gives 8 Mod 7 = 1.
            If w < 0 Then w = (i - 1) Mod 7
            gintYOBI(i) = CShort(w)
        Next i
        ' 601 entries are allocated only when the array does not exist yet.
        If ClassCLTR Is Nothing Then ReDim ClassCLTR(600)
        ' This is set after gintDMAX and gintHMAX have been updated and before subObiSET and
        ' InitDateTimeKihon run.
        ClassCLTR(0).strOPT = fstrAstrMake("")
        ' 帯の表はテキスト形式の読込と同じ手続き（fileout.subObiSET）で作る
        fileout.subObiSET()
        ' 授業時刻の表を新しい曜日数・時限数に合わせる（年間ファイルの読込と同じ）
        InitDateTimeKihon()
        Return 1
    End Function
End Module
