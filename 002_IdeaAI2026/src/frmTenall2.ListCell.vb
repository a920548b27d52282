Option Strict Off
Option Explicit On
Imports IdeaAI2026.AIgogo
Imports IdeaAI2026.Define
Imports IdeaAI2026.Define2
Imports IdeaAI2026.FandS

''' <summary>
''' 一覧表示（frmTenall2）と補助一覧表示（frmTenav2）の１コマ分の描画。
''' 行の種類 kind は 0 先生、1 クラス、2 教室（ent は vRoomNo の列番号）。
''' 列 s は intNarabiD / intNarabiH の番号で 0 は見出し列、ent 0 は見出し行。
''' </summary>
Friend Module TenaListCell

    ''' <summary>
    ''' 授業コード（intHOPT）をマーク画像 ClsO の番号に置き換える。0～3 と一覧にない値はそのまま。
    ''' </summary>
    Friend Sub GnumSort(ByRef intR As Integer)
        ' Codes in each group of ten map to one mark for the base value and one shared mark for
        ' suffixes 1 to 3, e.g. 20 gives 6 and 21 gives 62. Any other value, such as 57, keeps its
        ' own number.
        Select Case intR
            Case 10
                intR = 2
            Case 11, 12, 13
                intR = 58
            Case 20
                intR = 6
            Case 21, 22, 23
                intR = 62
            Case 30
                intR = 3
            Case 31, 32, 33
                intR = 59
            Case 40
                intR = 4
            Case 41, 42, 43
                intR = 60
            Case 90, 91
                intR = 41
            Case 99
                intR = 49
        End Select
    End Sub

    ''' <summary>行 ent の名前（見出し列用）。範囲外は空文字。</summary>
    Friend Function ListRowName(ByVal kind As Integer, ByVal ent As Integer, ByVal vRoomNo(,) As Integer) As String
        Select Case kind
            Case 0
                If ent >= 1 AndAlso ent <= gintTeach Then Return Trim(Teach(ent).strName)
            Case 1
                If ent >= 1 AndAlso ent <= gintClass Then Return Trim(Class_Renamed(ent).strName)
            Case Else
                ' vRoomNo(0, 0) is the count of room rows. For each row, vRoomNo(1, ent) is the
                ' room number and vRoomNo(2, ent) is the piece index within that room.
                If vRoomNo IsNot Nothing AndAlso ent >= 1 AndAlso ent <= vRoomNo(0, 0) Then
                    Dim r As Integer = vRoomNo(1, ent)
                    ' A room with intLEN > 1 gets its index in brackets, e.g. index 2 gives
                    ' "name(2)", so the rows of one room can be told apart.
                    If Room(r).intLEN > 1 Then Return Trim(Room(r).strName) & "(" & CStr(vRoomNo(2, ent)) & ")"
                    Return Trim(Room(r).strName)
                End If
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' 先生（what 0）・クラス（1）・教室（2）の n 番の名前。その種類の色を使う設定なら fc をその色にする。
    ''' 範囲外は空文字で fc はそのまま。
    ''' </summary>
    Private Function NameAndColor(ByVal what As Integer, ByVal n As Integer, ByRef fc As Color) As String
        ' fc is changed only when that kind's color flag is on, so callers set a default first,
        ' usually black.
        Select Case what
            Case 0
                If n < 1 OrElse n > gintTeach Then Return ""
                If gintTColorFlg <> 0 Then fc = ColorTranslator.FromOle(Teach(n).lngColor)
                Return Trim(Teach(n).strName)
            Case 1
                If n < 1 OrElse n > gintClass Then Return ""
                If gintCColorFlg <> 0 Then fc = ColorTranslator.FromOle(Class_Renamed(n).lngColor)
                Return Trim(Class_Renamed(n).strName)
            Case Else
                If n < 1 OrElse n > gintRoom Then Return ""
                If gintRColorFlg <> 0 Then fc = ColorTranslator.FromOle(Room(n).lngColor)
                Return Trim(Room(n).strName)
        End Select
    End Function

    ''' <summary>
    ''' １コマを描く。x, y, w, h はセルの位置と大きさ、chk(0～3) は表示項目のチェック
    ''' （先生名またはクラス名、科目(選択)名、授業ID、教室名またはクラス名）。
    ''' rmgNum が正のときは同時展開のガイド色をセルの右下に重ねる。
    ''' </summary>
    Friend Sub DrawListCell(ByVal GRP As Graphics, ByVal s As Integer, ByVal kind As Integer, ByVal ent As Integer,
                            ByVal vRoomNo(,) As Integer, ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single,
                            ByVal aida As Single, ByVal chk() As Boolean, ByVal baseFont As Font, ByVal HeaderSel As Boolean,
                            ByVal rmgNum As Integer)
        ' bsh is the border pen width, and it is also used to inset the heading fills.
        Dim bsh As Single = 2
        Dim iLcnt As Integer = 0
        ' iLcnt is the number of checked text items. It is at least 1, so the line height h /
        ' iLcnt never divides by zero.
        For Each c As Boolean In chk
            If c Then iLcnt += 1
        Next
        If iLcnt = 0 Then iLcnt = 1
        If w <= 0 OrElse h <= 0 Then Exit Sub

        Using gray As New Pen(Color.Gray, bsh)
            '見出し（左上・見出し行・見出し列）
            If s = 0 OrElse ent = 0 Then
                GRP.FillRectangle(SystemBrushes.Control, x, y, w - bsh, h - bsh)
                ' The selected heading row or column is framed in lime green instead of gray.
                If HeaderSel Then gray.Color = Color.LimeGreen
                GRP.DrawRectangle(gray, x + bsh / 2, y + bsh / 2, w - bsh * 2, h - bsh * 2)
                ' The corner cell has a background and a frame only.
                If s = 0 AndAlso ent = 0 Then Exit Sub

                ' The heading font is the smaller of h / 3.2 and 1.2 times the base size, e.g. h =
                ' 40 gives 12.5, but a 9 pt base caps it at 10.8.
                Dim hFont As Font = NFontSize(baseFont, Math.Max(0.1F, Math.Min(h / 3.2F, baseFont.SizeInPoints * 1.2F)))
                If ent = 0 Then
                    '曜日と時限
                    If s < 1 OrElse s > Narabi Then Exit Sub
                    Dim dd As Integer = intNarabiD(s)
                    Dim hh As Integer = intNarabiH(s)
                    ' iNM(0, 0) works as the on switch for the mask, and a positive entry for the
                    ' day and period draws a red line across the heading.
                    If gintMASK.iNM(0, 0) <> 0 AndAlso gintMASK.iNM(dd, hh) > 0 Then
                        POLNMaker(GRP, x, y, x + w, y + h, RGB(255, 0, 0), bsh)
                    End If
                    ' The day name is drawn only in the first column of each day, e.g. columns
                    ' with days 1, 1, 2 label columns 1 and 3.
                    If s = 1 OrElse intNarabiD(s - 1) <> dd Then
                        GRPDrawstring(If(prin.gintOBIFLG > 0, "帯", gstrDay(dd)), GRP, hFont, Color.Black, x + aida * 2, y + aida)
                    End If
                    ' With gintOBIFLG on, the band number gintobiNum replaces the period name, and
                    ' the first column of each day shows "帯".
                    If prin.gintOBIFLG > 0 Then
                        GRPDrawstring(CStr(gintobiNum(dd, hh)), GRP, hFont, Color.Black, x + aida * 2, y + h / 2)
                    Else
                        GRPDrawstring(gstrHour(hh), GRP, hFont, Color.Black, x + aida * 2, y + h / 2)
                    End If
                Else
                    '行の名前
                    Dim strN As String = ListRowName(kind, ent, vRoomNo)
                    If strN = "" Then Exit Sub
                    Dim hc As Color = Color.Black
                    ' The returned name is discarded and only the color is kept. Room rows look up
                    ' the color by room number, not by row number.
                    NameAndColor(kind, If(kind = 2, vRoomNo(1, ent), ent), hc)
                    ' A masked teacher gets a red line in the opposite diagonal direction.
                    If kind = 0 AndAlso gintTeachMASK > 0 AndAlso Teach(ent).optMASK = 1 Then POLNMaker(GRP, x + w, y, x, y + h, RGB(255, 0, 0), bsh)
                    Dim sz As SizeF = GRP.MeasureString(strN, hFont)
                    ' The name is shrunk in proportion so it fits the cell width less the margins.
                    If sz.Width > w - aida * 2 AndAlso sz.Width > 0 Then
                        hFont = NFontSize(hFont, hFont.SizeInPoints * (w - aida * 2) / sz.Width)
                    End If
                    GRPDrawstring(strN, GRP, hFont, hc, x + aida, y + aida)
                End If
                Exit Sub
            End If

            '授業のコマ
            If s > Narabi OrElse ent < 0 Then
                GRP.FillRectangle(Brushes.White, x, y, w, h)
                GRP.DrawRectangle(gray, x, y, w - bsh, h - bsh)
                Exit Sub
            End If
            Dim d As Integer = intNarabiD(s)
            Dim hr As Integer = intNarabiH(s)
            Dim slot As tblINDH2020
            ' k selects which piece of the slot to show: 1 for teachers and classes, and the row's
            ' own index within the room for rooms.
            Dim k As Integer = 1
            Dim OPTFLG As Integer
            Select Case kind
                Case 0
                    ' Only the upper bound is checked here. Callers pass ent of at least 1,
                    ' because 0 and -1 are handled above.
                    If ent > gintTeach Then Exit Sub
                    slot = InTeach2020(ent).DDHH(d)(hr)
                    OPTFLG = Teach(ent).iOPT.iNM(d, hr)
                Case 1
                    If ent > gintClass Then Exit Sub
                    slot = InClass2020(ent).DDHH(d)(hr)
                    OPTFLG = Class_Renamed(ent).iOPT.iNM(d, hr)
                Case Else
                    If vRoomNo Is Nothing OrElse ent > vRoomNo(0, 0) Then Exit Sub
                    slot = InRoom2020(vRoomNo(1, ent)).DDHH(d)(hr)
                    OPTFLG = Room(vRoomNo(1, ent)).iOPT.iNM(d, hr)
                    k = vRoomNo(2, ent)
            End Select

            Dim iSJ As Integer = 0, iJJ As Integer = 0, iSS As Integer = 0, cc As Integer = 0
            Dim iCC As Integer = 0, iRR As Integer = 0, iLL As Integer = 0, iTT As Integer = 0
            Dim intJnum As Integer = 0
            Dim intZerosu As Integer = 0
            ' A placed piece is read only when the slot flag is 1, 9 or 57 (or the row is a room),
            ' the slot has at least k pieces and that piece's intHOPT is positive. OPTFLG then
            ' becomes the piece's code.
            If (OPTFLG = 1 OrElse OPTFLG = 9 OrElse OPTFLG = 57 OrElse kind = 2) AndAlso slot.IntNumZero >= k AndAlso slot.IntNKJH_AR(k).intHOPT > 0 Then
                Dim e As TblNKJH = slot.IntNKJH_AR(k)
                OPTFLG = e.intHOPT
                intJnum = e.intJnum
                ' Room rows never show the duplicate count, because intZerosu stays 0.
                If kind <> 2 Then intZerosu = slot.IntNumZero
                ' Codes below 29 are single lessons read from JUGYO, and larger codes are
                ' selections read from Sentaku.
                If e.intHOPT < 29 Then
                    iSJ = 1
                    iJJ = e.intNum
                    iCC = JUGYO(iJJ).CRLT(0).intC : iRR = JUGYO(iJJ).CRLT(0).intR
                    iLL = JUGYO(iJJ).CRLT(0).intL : iTT = JUGYO(iJJ).CRLT(0).intT
                Else
                    iSJ = 2
                    iSS = e.intNum
                    ' この行の先生・クラス・教室で、駒の位置 intKnum に○のある行
                    For cc = 1 To Sentaku(iSS).intCRLTMAX
                        ' jFlg is read as a string, and the character at position intKnum marks
                        ' whether this CRLT line takes part in this piece.
                        If Mid(New String(Sentaku(iSS).CRLT(cc).jFlg), e.intKnum, 1) = "○" Then
                            If (kind = 0 AndAlso Sentaku(iSS).CRLT(cc).intT = ent) OrElse
                               (kind = 1 AndAlso Sentaku(iSS).CRLT(cc).intC = ent) OrElse
                               (kind = 2 AndAlso Sentaku(iSS).CRLT(cc).intR = vRoomNo(1, ent)) Then Exit For
                        End If
                    Next cc
                    ' When no line matches, the loop ends with cc one past intCRLTMAX, so the
                    ' first line is used instead.
                    If cc > Sentaku(iSS).intCRLTMAX Then cc = 1
                    iCC = Sentaku(iSS).CRLT(cc).intC : iRR = Sentaku(iSS).CRLT(cc).intR
                    iLL = Sentaku(iSS).CRLT(cc).intL : iTT = Sentaku(iSS).CRLT(cc).intT
                End If
            ElseIf OPTFLG = 1 OrElse OPTFLG = 9 OrElse OPTFLG = 57 Then
                OPTFLG = 0
            End If

            Dim mark As Integer = OPTFLG
            GnumSort(mark)
            ' Codes with no mark image are clamped to 0, so ClsO is never indexed out of range.
            If mark < 0 OrElse mark > UBound(ClsO) Then mark = 0
            If ClsO(mark) IsNot Nothing Then
                PRcaMaker(ClsO(mark), GRP, x, y, w, h)
            Else
                GRP.FillRectangle(Brushes.White, x, y, w, h)
            End If
            If gintMASK.iNM(0, 0) <> 0 AndAlso gintMASK.iNM(d, hr) > 0 Then
                POLNMaker(GRP, x, y, x + w, y + h, RGB(255, 0, 0), bsh)
            End If
            '曜日の境目
            If hr = 1 OrElse (s > 1 AndAlso intNarabiD(s - 1) <> d) Then
                POLNMaker(GRP, x + bsh / 2, y, x + bsh / 2, y + h, RGB(0, 0, 0), bsh)
            End If
            GRP.DrawRectangle(gray, x, y, w - bsh / 2, h - bsh / 2)

            '同時展開のガイド
            If rmgNum > 0 AndAlso rmgNum <= UBound(ClsO) AndAlso ClsO(rmgNum) IsNot Nothing Then
                PRcaMaker(ClsO(rmgNum), GRP, x + w / 2, y + h / 2, w / 2 - 1, h / 2)
            End If

            ' Empty or unused slots get the mark and frames only, with no text.
            If iSJ = 0 Then Exit Sub

            '文字
            Dim tFont As Font = NFontSize(baseFont, Math.Max(0.1F, Math.Min(h / (iLcnt + 0.5F) * 0.75F, baseFont.SizeInPoints)))
            Dim lineY As Single = y + aida / 2
            Dim lineH As Single = h / iLcnt
            Dim strL As String
            Dim fc As Color
            For ln As Integer = 0 To 3
                ' Unchecked items skip the lineY step too, so the checked lines stack without
                ' gaps.
                If ln > UBound(chk) OrElse Not chk(ln) Then Continue For
                strL = ""
                fc = Color.Black
                Select Case ln
                    Case 0 '先生の行ではクラス名、ほかは先生名
                        ' The first line shows the other side of the row: the class on teacher
                        ' rows and the teacher elsewhere.
                        strL = If(kind = 0, NameAndColor(1, iCC, fc), NameAndColor(0, iTT, fc))
                    Case 1 '科目(選択)名
                        If iSJ = 2 Then
                            ' Only the row's own kind is passed to fstrSSName, and the other two
                            ' numbers are 0.
                            strL = fstrSSName(iSS, intJnum, If(kind = 0, iTT, 0), If(kind = 1, iCC, 0), If(kind = 2, iRR, 0))
                            If gintSColorFlg <> 0 Then fc = ColorTranslator.FromOle(Sentaku(iSS).lngColor)
                        ElseIf iLL > 0 AndAlso iLL <= gintLesson Then
                            strL = Trim(Lesson(iLL).strName)
                            If gintLColorFlg <> 0 Then fc = ColorTranslator.FromOle(Lesson(iLL).lngColor)
                        End If
                    Case 2 '授業ID
                        If iSJ = 2 Then
                            ' cc is the CRLT line matched above, so the ID belongs to this row's
                            ' part of the selection.
                            If Sentaku(iSS).JName IsNot Nothing AndAlso cc <= UBound(Sentaku(iSS).JName) Then strL = Trim(Sentaku(iSS).JName(cc))
                        Else
                            strL = Trim(JUGYO(iJJ).strName)
                        End If
                    Case 3 '教室の行ではクラス名、ほかは教室名
                        strL = If(kind = 2, NameAndColor(1, iCC, fc), NameAndColor(2, iRR, fc))
                End Select
                If strL <> "" Then
                    Dim lf As Font = tFont
                    Dim sz As SizeF = GRP.MeasureString(strL, lf)
                    If sz.Width > w - aida AndAlso sz.Width > 0 Then lf = NFontSize(lf, lf.SizeInPoints * (w - aida) / sz.Width)
                    GRPDrawstring(strL, GRP, lf, fc, x + aida / 2, lineY)
                End If
                lineY += lineH
            Next ln

            '先生か教室が決まっていない授業は黒枠
            If (iTT = 0 AndAlso iCC <> 0) OrElse (iRR = 0 AndAlso iCC <> 0) Then
                PRLNMaker(GRP, x, y, x + w - bsh, y + h - bsh, RGB(0, 0, 0), bsh)
            End If
            '重複の数
            If intZerosu > 1 AndAlso gintOPTDBLV = 1 Then
                Dim strZ As String = If(intZerosu > 20, "*", CStr(intZerosu))
                ' The count is placed one line height in from the right edge, in the slot's own
                ' brush.
                GRP.DrawString(strZ, tFont, slot.GetChofukuOrNotBrush, x + w - lineH, y + aida / 2)
            End If
            '選択中の授業は青枠
            Dim sel As TENAOSI.TenaDDS = TENAOSI.TeBlue
            ' A piece matches the selection when the type, the lesson or selection number and
            ' intJnum all agree.
            If sel.sJJ <> 0 AndAlso sel.sSJ = iSJ AndAlso sel.sJJ = If(iSJ = 1, iJJ, iSS) AndAlso sel.sjNUM = intJnum Then
                PRLNMaker(GRP, x, y, x + w - bsh, y + h - bsh, RGB(0, 0, 255), bsh)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' 行 ent が範囲内ならその番号を返し、列 s（1 以上）の時限の駒を nkjh に入れる（教室の行は
    ''' その教室の vRoomNo(2, ent) 番目の駒）。範囲外は 0。
    ''' </summary>
    Friend Function ListEntry(ByVal kind As Integer, ByVal ent As Integer, ByVal s As Integer, ByVal vRoomNo(,) As Integer, ByRef nkjh As TblNKJH) As Integer
        ' nkjh is reset first, so every early return leaves intHOPT at 0 and callers see no piece.
        nkjh = New TblNKJH
        ' An empty row name means the row is out of range, and 0 tells the caller there is no row.
        If ListRowName(kind, ent, vRoomNo) = "" Then Return 0
        ' Heading and out-of-range columns still return the row, but with an empty piece.
        If s < 1 OrElse s > Narabi Then Return ent
        Dim slot As tblINDH2020
        Dim k As Integer = 1
        Select Case kind
            Case 0 : slot = InTeach2020(ent).DDHH(intNarabiD(s))(intNarabiH(s))
            Case 1 : slot = InClass2020(ent).DDHH(intNarabiD(s))(intNarabiH(s))
            Case Else
                slot = InRoom2020(vRoomNo(1, ent)).DDHH(intNarabiD(s))(intNarabiH(s))
                k = vRoomNo(2, ent)
        End Select
        ' A slot with fewer than k pieces leaves nkjh empty.
        If slot.IntNumZero >= k Then nkjh = slot.IntNKJH_AR(k)
        Return ent
    End Function

    ''' <summary>行 ent（kind: 0 先生、1 クラス、2 教室）の画面を開く。</summary>
    Friend Sub ShowRowWindow(ByVal kind As Integer, ByVal ent As Integer, ByVal vRoomNo(,) As Integer)
        If ListRowName(kind, ent, vRoomNo) = "" Then Exit Sub
        Select Case kind
            Case 0 : frmShows.TeaShow(CStr(ent))
            Case 1 : frmShows.ClsShow(CStr(ent))
            ' Room rows open by room number, taken from vRoomNo(1, ent), not by row number.
            Case Else : frmShows.RomShow(CStr(vRoomNo(1, ent)))
        End Select
    End Sub

    ''' <summary>一覧の行の数（kind: 0 先生、1 クラス、2 教室の vRoomNo の列）。</summary>
    Friend Function ListRowCount(ByVal kind As Integer, ByVal vRoomNo(,) As Integer) As Integer
        Select Case kind
            Case 0 : Return gintTeach
            Case 1 : Return gintClass
            ' Without a room table, the room list has no rows.
            Case Else : Return If(vRoomNo Is Nothing, 0, vRoomNo(0, 0))
        End Select
    End Function

    ''' <summary>
    ''' 一覧の画面（frmTenall2、frmTenav2 の Pic1）の列 i、行 j（0 は見出しの列と行）のセルを (x, y) に
    ''' 大きさ w, h で描く。Xstart, Ystart は左端と上端に出ている列と行の番号、HeaderOfGx, HeaderOFGy は
    ''' 選ばれている見出しの列と行。一覧の行を越えた見出し列は地の色で塗るだけ。
    ''' </summary>
    Friend Sub DrawViewCell(ByVal GRP As Graphics, ByVal i As Integer, ByVal j As Integer, ByVal kind As Integer,
                            ByVal Xstart As Integer, ByVal Ystart As Integer, ByVal HeaderOfGx As Integer, ByVal HeaderOFGy As Integer,
                            ByVal vRoomNo(,) As Integer, ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single,
                            ByVal aida As Single, ByVal chk() As Boolean, ByVal baseFont As Font, ByVal rmgNum As Integer)
        ' Screen index 0 stays the heading, and other indexes are offset by the scroll position,
        ' e.g. i = 3 with Xstart = 4 gives column 6.
        Dim s As Integer = If(i = 0, 0, i + Xstart - 1)
        Dim ent As Integer = If(j = 0, 0, j + Ystart - 1)
        ' Rows past the end become -1, and DrawListCell draws them as blank cells.
        If ent > ListRowCount(kind, vRoomNo) Then ent = -1
        ' Below the last row, the heading column is filled with the background color only, with no
        ' frame.
        If ent = -1 AndAlso i = 0 Then
            GRP.FillRectangle(SystemBrushes.Control, x, y, w, h)
            Exit Sub
        End If
        ' Only heading cells can be selected: the row heading equal to HeaderOFGy or the column
        ' heading equal to HeaderOfGx.
        Dim bSel As Boolean = (i = 0 AndAlso j > 0 AndAlso j = HeaderOFGy) OrElse (j = 0 AndAlso i > 0 AndAlso i = HeaderOfGx)
        DrawListCell(GRP, s, kind, ent, vRoomNo, x, y, w, h, aida, chk, baseFont, bSel, rmgNum)
    End Sub

    ''' <summary>
    ''' 一覧の画面の画素 (px, py) のダブルクリック: 見出し列なら行の先生・クラス・教室の画面を開き、
    ''' 置かれた駒なら関連画面（オプションのダブルクリック設定、IntIchiIndex は一覧１か２）を開く。
    ''' Xdiff, Ydiff はセルの大きさ（0 より大きいこと）。
    ''' </summary>
    Friend Sub OpenCellWindow(ByVal kind As Integer, ByVal px As Single, ByVal py As Single, ByVal Xstart As Integer, ByVal Ystart As Integer,
                              ByVal Xdiff As Single, ByVal Ydiff As Single, ByVal vRoomNo(,) As Integer, ByVal IntIchiIndex As Integer)
        ' Int rounds down, so px = 130 with Xdiff = 40 gives column 3.
        Dim i As Integer = Int(px / Xdiff)
        Dim j As Integer = Int(py / Ydiff)
        ' Clicks on the heading row do nothing.
        If j < 1 Then Exit Sub
        Dim nkjh As TblNKJH
        ' Clicks in the heading column pass column 0, so ListEntry returns the row without reading
        ' a piece.
        Dim ent As Integer = ListEntry(kind, j + Ystart - 1, If(i = 0, 0, i + Xstart - 1), vRoomNo, nkjh)
        If ent <= 0 Then Exit Sub
        If i = 0 Then
            ShowRowWindow(kind, ent, vRoomNo)
        ElseIf nkjh.intHOPT > 0 Then
            frmShows.KanrenFrmsS_Show(nkjh, IntIchiIndex, kind)
        End If
    End Sub
End Module
