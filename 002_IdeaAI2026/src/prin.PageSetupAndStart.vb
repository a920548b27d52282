' Sizes the print font for list and timetable layouts from the printed page and its margins,
' prepares the page font, pens and layout globals, builds the print-order table, and starts
' printing, preview or file output. Everything moves through shared module-level state rather than
' return values. CDLinsatu or sINSATU set AddWidth and number the band cells before printing
' starts. A size routine writes gintIFontSize from the PrintPageEventArgs of the page being
' printed, and prnInit then turns that size into PFont, PPen and the row pitch. prnTITIRANSize
' also rescales AddWidth by the new size, so repeated calls compound that scaling.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Module prin
    '印刷関連


    '1行に入れられる文字列の長さを求める
    Public Function fstrMoji(ByRef strSr As String, ByRef intLetters As Integer, ByRef intLines As Integer) As String
        ' The ByRef parameters are only read. The result is the text that falls on line intLines
        ' when the trimmed string is wrapped at intLetters width units per line.
        Dim strWk, strWRead As String
        Dim fltWk As Single
        Dim intLinesWk, intNread As Integer

        'スペースで始まると正しくないので予めTRIMする
        strWk = Trim(strSr)
        '一応初期化
        fstrMoji = ""

        ' An empty or all-space input returns "" before any width is counted.
        If strWk = "" Then Exit Function


        '１行の文字列
        fltWk = 0
        '行数
        intLinesWk = 1

        ' fltWk holds the width used on the current line. fstrMoji is cleared at each wrap, so it
        ' only ever holds the current line's text.
        For intNread = 1 To Len(strWk)
            '１文字取り出す
            strWRead = Mid(strWk, intNread, 1)
            'UTF-8の場合と異なりByteCount/2=Lengthか暫定対策
            If EncodeofSJis.GetByteCount(strWRead) / 2 = strWRead.Length Then
                ' This branch takes characters that encode to two bytes each under EncodeofSJis.
                ' They cost exactly 1 unit and wrap first if that unit would overflow the line.
                If fltWk + 1 > intLetters Then
                    If intLinesWk = intLines Then
                        Exit For '行数に達したので終了
                    Else
                        intLinesWk = intLinesWk + 1
                        fltWk = 0
                        fstrMoji = ""
                    End If
                End If
                fltWk = fltWk + 1
            Else
                '漢字の場合
                If Len(strWk) > intNread Then
                    'UTF-8の変更
                    If EncodeofSJis.GetByteCount(Mid(strWk, intNread + 1, 1)) <> Mid(strWk, intNread + 1, 1).Length * 2 Then
                        ' A one-byte character followed by another one-byte character costs 0.8
                        ' units. One followed by a two-byte character, or the last character of
                        ' the string, costs 1.
                        fltWk = fltWk + 0.8
                    Else
                        fltWk = fltWk + 1
                    End If
                Else
                    fltWk = fltWk + 1
                End If
            End If

            ' Example with intLetters=3, intLines=2 and "ABCDEFG", all one-byte: A, B and C make
            ' 2.4. D makes 3.2, so the line count becomes 2 and the text is cleared. E and F make
            ' 1.6, and G, the last character, adds 1 to give 2.6, so the result is "EFG".
            If fltWk >= intLetters Then
                If intLinesWk = intLines Then
                    fstrMoji = fstrMoji & strWRead
                    Exit For '行数に達したので終了

                Else
                    intLinesWk = intLinesWk + 1
                    fltWk = 0
                    ' On a line before the last, the character that reaches the limit is not
                    ' appended to the new line's text.
                    fstrMoji = ""
                End If
            Else
                fstrMoji = fstrMoji & strWRead
            End If
        Next intNread
        ' If the string runs out before reaching line intLines, there is no text for that line and
        ' "" is returned.
        If intLinesWk <> intLines Then
            fstrMoji = ""
        End If
    End Function
    ''' <summary>
    ''' Width-based size: the printable width is the page width minus both side margins and an
    ''' AddWidth-scaled allowance for grid lines, divided over label columns plus one column per
    ''' day-hour cell. The result is then divided by 1.333.
    ''' </summary>
    Public Sub prnITIRANSize2(LCNT As Integer, lcnt2 As Integer, PPEV As System.Drawing.Printing.PrintPageEventArgs)
        'プリンタ印刷
        '一覧表のフォントを計算する
        gintIFontSize = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127 - (1 + AddWidth) / 8 * (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127) / (gintLetters + gintLetters * gintHour * gintDay) / 1.333 * (4 + 3 * gintDay * gintHour - gintDay)) / (gintLetters * 2 + gintLetters * gintHour * gintDay) / 1.333
        ' Only when gintWidthSizeFlg is 0 is the size also capped by what fits vertically for LCNT
        ' rows of lcnt2 lines each.
        If gintWidthSizeFlg = 0 Then
            Dim sngFSIZE As Single
            ' Dividing a margin by 0.127 gives twice the value of dividing it by 0.254, the form
            ' prnInit writes to PageSettings.Margins, so both margins are subtracted. A
            ' non-positive height result is ignored, not applied as a cap.
            sngFSIZE = (PPEV.PageBounds.Height - gintRPriterTateyo / 0.127 - (1 + AddWidth) * (1 + LCNT) / 0.5) / (3 + (LCNT + 1) * lcnt2) / 1.333
            If sngFSIZE > 0 Then
                If gintIFontSize > sngFSIZE Then
                    gintIFontSize = sngFSIZE
                End If
            End If
        End If
        ' A width result of zero or less falls back to 0.6.
        If gintIFontSize <= 0 Then
            gintIFontSize = 0.6
        End If

    End Sub
    ''' <summary>
    ''' Like prnITIRANSize2, but grid lines cost (1+AddWidth) per column separator (days×hours +
    ''' days + 3). The label column counts 3.3 letters wide.
    ''' </summary>
    Public Sub prnTITIRANSize(LCNT As Integer, lcnt2 As Integer, PPEV As System.Drawing.Printing.PrintPageEventArgs)
        'プリンタ印刷
        '一覧表のフォントを計算する
        gintIFontSize = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127 - (1 + AddWidth) * (gintDay * gintHour + gintDay + 3)) / (gintLetters * 3.3 + gintLetters * gintHour * gintDay) / 1.333
        If gintWidthSizeFlg = 0 Then
            Dim sngFSIZE As Single
            sngFSIZE = (PPEV.PageBounds.Height - gintRPriterTateyo * 2 / 0.254 - 2 * LCNT - 3) / (LCNT * lcnt2 + lcnt2 + 3) / 1.333
            If gintIFontSize > sngFSIZE Then
                gintIFontSize = sngFSIZE
            End If
        End If
        ' Only a negative size is floored to 0.6 here. A zero result reaches prnInit, which
        ' replaces any size of 0.01 or less with gintRFontSize. The AddWidth rescale that follows
        ' runs on every call, so calling twice scales AddWidth twice.
        If gintIFontSize < 0 Then
            gintIFontSize = 0.6
        End If
        '一覧表枠サイズ調整
        AddWidth = AddWidth * gintIFontSize / 10


    End Sub
    ''' <summary>
    ''' Timetable sizing. Comparing with = yields a Boolean, which is -1 when true under Option
    ''' Strict Off, so subtracting it adds 1. For gintDay=5 and gintPrintNPP=6 the margin term is
    ''' divided by 5+2+1=8.
    ''' </summary>
    Public Sub prnJIKANSize(lcnt2 As Integer, PPEV As System.Drawing.Printing.PrintPageEventArgs)
        'プリンタ印刷
        '時間表のフォントを計算する
        gintIFontSize = ((PPEV.PageBounds.Width - gintRPriterYokoyo * 56.7 / (gintDay + 2 - (gintPrintNPP = 4) - (gintPrintNPP = 6) - (gintPrintNPP = 8)) - 60) / gintLetters - 0.5) / 21
        ' With gintPageSizeFlg=1 and 4, 6 or 8 pages per sheet, the width-based size is shrunk by
        ' 2.2.
        If gintPageSizeFlg = 1 And (gintPrintNPP = 4 Or gintPrintNPP = 6 Or gintPrintNPP = 8) Then
            gintIFontSize = gintIFontSize / 2.2
        End If
        Dim sngFSIZE As Single
        ' Math.Abs keeps the height-based size non-negative. The hour count in the divisor gets
        ' the same +1 for 4, 6 or 8 pages per sheet.
        sngFSIZE = (Math.Abs((PPEV.PageBounds.Height - gintRPriterTateyo * 86.7 - (gintHour + 1) * 37.8 * lcnt2 / (gintHour + 2 - (gintPrintNPP = 4) - (gintPrintNPP = 6) - (gintPrintNPP = 8)) - 2) / lcnt2 - 1)) / 21
        If gintPageSizeFlg = 1 And gintPrintNPP = 6 Then
            sngFSIZE = sngFSIZE / 3.3
        End If
        If gintPageSizeFlg = 1 And gintPrintNPP = 8 Then
            sngFSIZE = sngFSIZE / 4.5
        End If
        ' The smaller of the width and height sizes wins. Unlike the list routines, the height cap
        ' is applied without checking gintWidthSizeFlg.
        If gintIFontSize > sngFSIZE Then
            gintIFontSize = sngFSIZE
        Else
            sngFSIZE = gintIFontSize
        End If
        If gintIFontSize < 0 Then
            gintIFontSize = 0.6
        End If

    End Sub

    ''' <summary>
    ''' Same width formula as prnITIRANSize2, except that the label column counts gintLetters
    ''' instead of gintLetters×2. There is no lower floor here, so zero or negative sizes are left
    ''' for prnInit to replace.
    ''' </summary>
    Public Sub prnITIRANSizeT(ByRef LCNT As Integer, ByRef lcnt2 As Integer, PPEV As System.Drawing.Printing.PrintPageEventArgs)
        'プリンタ印刷
        '一覧表のフォントを計算する
        gintIFontSize = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127 - (1 + AddWidth) / 8 * (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127) / (gintLetters + gintLetters * gintHour * gintDay) / 1.333 * (4 + 3 * gintDay * gintHour - gintDay)) / (gintLetters + gintLetters * gintHour * gintDay) / 1.333
        If gintWidthSizeFlg = 0 Then
            Dim sngFSIZE As Single
            ' Height cap: the page height minus both margins and one line per cell, spread over
            ' days×hours + 3 rows and then per line of lcnt2.
            sngFSIZE = ((PPEV.PageBounds.Height - gintRPriterTateyo / 0.127 - gintDay * gintHour * lcnt2) / (gintDay * gintHour + 3) - 2) / lcnt2 - 1
            '20050629時間表タテの印刷 The end
            If gintIFontSize > sngFSIZE Then
                gintIFontSize = sngFSIZE
            End If
        End If

    End Sub
    ''' <summary>
    ''' Width is split over LCNT+4 columns of gintLetters characters each, minus 0.5. Nothing here
    ''' floors the result.
    ''' </summary>
    Public Sub prnTITIRANSizeT(ByRef LCNT As Integer, ByRef lcnt2 As Integer, PPEV As System.Drawing.Printing.PrintPageEventArgs)
        'プリンタ印刷
        '一覧表のフォントを計算する
        gintIFontSize = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127 - 2) / (LCNT + 4) / gintLetters - 0.5
        If gintWidthSizeFlg = 0 Then
            Dim sngFSIZE As Single
            sngFSIZE = (((PPEV.PageBounds.Height - gintRPriterTateyo * 86.7 - 2 - gintDay * gintHour * 37.8 * lcnt2) / (gintDay * gintHour + 4) - 2) / lcnt2 - 1) / 21
            If gintIFontSize > sngFSIZE Then
                gintIFontSize = sngFSIZE
            End If
        End If

    End Sub
    ''' <summary>
    ''' The label column counts 2.2 letters. Grid allowance is (1+AddWidth) per separator, over
    ''' days×hours + days + 2 separators.
    ''' </summary>
    Public Sub PrnItiranSize(ByRef LCNT As Integer, ByRef lcnt2 As Integer, PPEV As System.Drawing.Printing.PrintPageEventArgs)
        'プリンタ印刷
        '一覧表のフォントを計算する
        gintIFontSize = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127 - (1 + AddWidth) * (gintDay * gintHour + gintDay + 2)) / (gintLetters * 2.2 + gintLetters * gintHour * gintDay) / 1.333
        If gintWidthSizeFlg = 0 Then
            Dim sngFSIZE As Single, intWK As Integer
            ' LCNT/5 is a Double under Option Strict Off and is rounded when stored in the
            ' Integer. LCNT=12 gives 3.4, stored as 3. This counts extra separator rows for
            ' titles.
            intWK = LCNT / 5 + 1
            'タイトルは最大5行としておく...MAX112クラス
            sngFSIZE = (PPEV.PageBounds.Height - (1 + AddWidth) * (LCNT + 2 + intWK) - gintRPriterTateyo / 0.127) / (3 + (LCNT + 4) * lcnt2) / 1.333
            If sngFSIZE > 0 Then
                If gintIFontSize > sngFSIZE Then
                    gintIFontSize = sngFSIZE
                End If
            End If
        End If
        If gintIFontSize <= 0 Then
            gintIFontSize = 0.6
        End If

    End Sub

    '印刷の初期設定
    Public Function prnInit(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs) As Integer
        ' Returns 0 on success. Any runtime error jumps to ErrorPrint, which returns -1 after a
        ' message box.
        On Error GoTo ErrorPrint

        PrintXY.X = 0
        PrintXY.Y = 0
        PBrush = System.Drawing.Brushes.Black
        ' This first pen uses the size of the PFont left from earlier. It is replaced further down
        ' once the new font exists.
        PPen = New Pen(PBrush, 2 + Int(PFont.Size / 33) + AddWidth * 2)

        ' Any size of 0.01 or less, including a zero or negative one from the size routines, falls
        ' back to gintRFontSize.
        If gintIFontSize <= 0.01 Then gintIFontSize = gintRFontSize
        ' The first Font only carries the new size forward. The next statement rebuilds it with
        ' the configured name and style while keeping SizeInPoints.
        PFont = New Font(PFont.FontFamily, gintIFontSize, PFont.Style)

        ' Each IIf yields a style bit or 0 as Object. Or combines them late-bound and CType turns
        ' the result into a FontStyle, so several styles can be set at once.
        PFont = New Font(Trim(gstrRFontName), _
            PFont.SizeInPoints, _
             CType(IIf(gstrRFontBold = True, FontStyle.Bold, 0) Or _
             IIf(gstrRFontItalic = True, FontStyle.Italic, 0) Or _
             IIf(gstrRFontStrike = True, FontStyle.Strikeout, 0) Or _
            IIf(gstrRFontLine = True, FontStyle.Underline, 0), FontStyle))
        PBrush = System.Drawing.Brushes.Black

        ' Margins are set from the margin values divided by 0.254, the same form the size routines
        ' subtract.
        PPEV.PageSettings.Margins.Top = CInt(gintRPriterTateyo / 0.254)
        PPEV.PageSettings.Margins.Left = CInt(gintRPriterYokoyo / 0.254)
        PPen = New Pen(System.Drawing.Color.Black, (PFont.Size / 33) + AddWidth) '罫線


        ' The row and column pitch is reset to 1.333×font size only for these report numbers.
        ' Other reports keep whatever pitch was set before.
        Select Case gintPrnBANGO
            Case 21, 22, 19, 27, 30, 35, 36, 37, 7, 8, 11, 12, 13, 1, 2, 3, 6
                gintzahyoY = gintIFontSize * 1.333
                gintzahyoX = gintIFontSize * 1.333
        End Select
        kaishiSNG.Width = gintRPriterYokoyo / 0.254 + PPen.Width '開始X位置
        kaishiSNG.Height = gintRPriterTateyo / 0.254 + PPen.Width '開始Y位置

        ' Rows per page is the height left after both margins divided by the row pitch, truncated
        ' by Int.
        gintprnRowALL = Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.127) / gintzahyoY)

        '細文字対応？
        If GintPrintBitSmall = 1 Then
            ' Example: gintIFontSize=9 and GSngPrintBitSmaller=0.25 give 9×0.75/1.5 = 4.5 for both
            ' dimensions. Otherwise the size is zeroed.
            PrintBSSize.Width = gintIFontSize * (1 - GSngPrintBitSmaller) / 1.5
            PrintBSSize.Height = gintIFontSize * (1 - GSngPrintBitSmaller) / 1.5
        Else
            PrintBSSize.Width = 0
            PrintBSSize.Height = 0
        End If


        PrintXY.X = 0
        PrintXY.Y = 0
        GSngThickL = (2 + AddWidth * 2) * (PFont.Size / 8)
        GSngThinL = (1 + AddWidth) * (PFont.Size / 8)

        Exit Function
ErrorPrint:
        ' Execution reaches here only through the error handler, because the success path exits
        ' earlier.
        prnInit = -1
        If GBolPrinter = True Then
        End If
        MsgBox(printErr, , "プリンタエラー")
    End Function

    ''' <summary>
    ''' Kinds 1, 2 and 4 compare the In and Hn entries of class, room or teacher number Inum through
    ''' prin2.fintCMPInHn. Kind 3 always gives 1. Any other kind, or an exception, gives 0.
    ''' </summary>
    Friend Function FResintCMPInHn(KindsofType As Integer, Inum As Integer) As Integer
        Dim GintIFCMP As Integer
        Try
            Select Case KindsofType
                Case 1
                    GintIFCMP = prin2.fintCMPInHn(InClass2020(Inum), HnClass2020(Inum))
                Case 2
                    GintIFCMP = prin2.fintCMPInHn(InRoom2020(Inum), HnRoom2020(Inum))
                Case 3
                    GintIFCMP = 1
                Case 4
                    GintIFCMP = prin2.fintCMPInHn(InTeach2020(Inum), HnTeach2020(Inum))
            End Select
        Catch ex As Exception

        End Try
        Return GintIFCMP
    End Function


    'TprnTBL全体と一部の入れ替え
    Public Sub TprnTBLSet(ByRef GintPrnTBL() As tprnTBL, ByRef WKintPrnTBL() As tprnTBL, ByVal GintSize As Integer, KindsofType As Integer)
        Dim i, j, k, l, m As Integer
        ':クラスデータ読込み
        ReDim Preserve GintPrnTBL(GintSize + 1)
        ' Both arrays get upper bound GintSize+1 with existing entries kept. Index 0 of the work
        ' table is used as a flag and count slot.
        ReDim Preserve WKintPrnTBL(GintSize + 1)
        ' Each item's print order is read from the record type chosen by KindsofType: class, room,
        ' lesson or teacher.
        For i = 1 To GintSize '番号毎に処理
            Select Case KindsofType
                Case 1
                    m = Class_Renamed(i).intPRTJun
                Case 2
                    m = Room(i).intPRTJun
                Case 3
                    m = Lesson(i).intPRTJun
                Case 4
                    m = Teach(i).intPRTJun
            End Select
            GintPrnTBL(i).iJUN = m

            ' An order beyond GintSize, or one equal to an earlier item's order, is cleared to 0
            ' and the item unflagged. The first item with a given order keeps it.
            If GintPrnTBL(i).iJUN > GintSize Then
                GintPrnTBL(i).iJUN = 0
                GintPrnTBL(i).FLG = 0
            ElseIf i > 1 Then
                For k = 1 To i - 1
                    If GintPrnTBL(i).iJUN = GintPrnTBL(k).iJUN Then
                        GintPrnTBL(i).iJUN = 0
                        GintPrnTBL(i).FLG = 0
                    End If
                Next k
            End If
            ' The work table is indexed by order and maps back to the item number. Items with
            ' order 0 write into slot 0, whose iNum is overwritten at the end.
            WKintPrnTBL(GintPrnTBL(i).iJUN).iNum = i
        Next i
        WKintPrnTBL(0).iJUN = 0

        ' WKintPrnTBL(0).iJUN serves as a gap flag. Once an order slot with no item is met, every
        ' item in later slots is cleared. gintPrnTjunMax ends at the last slot before the first
        ' gap.
        For i = 1 To GintSize
            If gintPrnBANGO <> 55 Then
                If WKintPrnTBL(i).iNum = 0 Then
                    WKintPrnTBL(0).iJUN = 1 'Next
                End If
                If WKintPrnTBL(0).iJUN = 1 Then
                    GintPrnTBL(WKintPrnTBL(i).iNum).iJUN = 0
                    GintPrnTBL(WKintPrnTBL(i).iNum).FLG = 0
                Else
                    gintPrnTjunMax = i
                End If
            Else
                ' For report 55 each slot's item is first checked with FResintCMPInHn. A 0 result
                ' drops the item and empties the slot without raising the gap flag.
                l = FResintCMPInHn(KindsofType, WKintPrnTBL(i).iNum)
                If l = 0 Then
                    GintPrnTBL(WKintPrnTBL(i).iNum).iJUN = 0
                    GintPrnTBL(WKintPrnTBL(i).iNum).FLG = 0
                    WKintPrnTBL(i).iNum = 0
                Else
                    If WKintPrnTBL(i).iNum = 0 Then
                        WKintPrnTBL(0).iJUN = 1 'Next
                    End If
                    If WKintPrnTBL(0).iJUN = 1 Then
                        GintPrnTBL(WKintPrnTBL(i).iNum).iJUN = 0
                        GintPrnTBL(WKintPrnTBL(i).iNum).FLG = 0
                    Else
                        gintPrnTjunMax = i
                    End If
                End If
            End If
        Next i

        ' Example: with orders 2, 1, 4, 0 for items 1 to 4, slot 3 is empty. gintPrnTjunMax
        ' becomes 2, item 3 is cleared, and the table is rebuilt as slot 1→item 2 and slot 2→item
        ' 1.
        For j = 1 To GintSize
            If j <= gintPrnTjunMax Then
                For l = 1 To GintSize
                    If GintPrnTBL(l).iJUN = j Then
                        'クラスデータ全てコピー
                        WKintPrnTBL(j) = GintPrnTBL(l).Clones
                        WKintPrnTBL(j).iNum = l
                        Exit For
                    End If
                Next l
            Else
                WKintPrnTBL(j).FLG = 0
                WKintPrnTBL(j).iNum = 0
            End If
        Next j
        ' Slot 0 ends up holding the number of entries kept in print order.
        WKintPrnTBL(0).iNum = gintPrnTjunMax
    End Sub
    ''' <summary>
    ''' Entry point for printing and output. It sets the shared layout globals, then either hands
    ''' off to a settings form, shows the print dialog and prints or exports, or opens the preview.
    ''' </summary>
    Public Sub CDLinsatu()
        Dim intPrnDay, intPrnHour As Integer

        gintPrnMojiNum = gintLetters '１行に入れる文字数
        gintPrnDmax = gintDay
        If gintPrnBANGO = 7 Or gintPrnBANGO = 8 Or gintPrnBANGO = 11 Or gintPrnBANGO = 12 Or gintPrnBANGO = 13 Or gintPrnBANGO = 14 Then '講座用↑一覧の場合コンマ数は少ないので
            ' The comparison is -1 when true, so one day column is added when gintPrintKei is 0.
            gintPrnDmax = gintPrnDmax - (gintPrintKei = 0)
        End If
        gintPrnHmax = gintHour

        ' With gintPrintKei=0 this gives gintPrintKeiMulti-1, for example 2 when the multiplier is
        ' 3. Otherwise it gives gintPrintKei×gintPrintKeiMulti, for example 6 for 2 and 3.
        AddWidth = 0 + gintPrintKei * gintPrintKeiMulti - (gintPrintKei = 0) * (gintPrintKeiMulti - 1)
        sPH = ""
        If gintFileMoji > 0 Then
            sPH = gstrFileMoji
        End If


        '帯の処理ΔWUJ1204
        System.Array.Clear(gintobiNum, 0, gintobiNum.Length)
        ' Band cells are numbered 1, 2, … in day-then-hour order, only where gintKihon.iNM is
        ' positive. The others stay 0 after the Clear. Cells (1,2) and (2,1) become 1 and 2.
        gintObiMax = 0
        For intPrnDay = 1 To gintDay
            For intPrnHour = 1 To gintHour
                If gintKihon.iNM(intPrnDay, intPrnHour) > 0 Then
                    gintObiMax = gintObiMax + 1
                    gintobiNum(intPrnDay, intPrnHour) = gintObiMax
                End If
            Next intPrnHour
        Next intPrnDay

        gstrTitles = Trim(gstrJName)
        If gintNNoPage = 0 Or gintNNoPageN = 0 Then
            ' A missing or non-date save date, or one equal to OADate 0, marks the title as
            ' unsaved. Otherwise the save date and time are appended.
            If Not IsDate(gSavedDate) Or gSavedDate = System.DateTime.FromOADate(0) Then
                gstrTitles = gstrTitles & "( 未保存 )"
            Else
                '上書き保存
                gstrTitles = gstrTitles & "(" & String.Format("{0:yyyy/MM/dd}　", gSavedDate) & String.Format("{0:HH:mm:ss}", gSavedTime) & " )"
            End If
        End If
        ':プレビュー関連
        If GBolPrinter = True Then
            '行数を変えなけれならない

            gintViewPage = 0
            mdi2020.Instance.CmnDialogPrint.ShowHelp = True
            mdi2020.Instance.CmnDialogPrint.PrinterSettings.Collate = True

            'まとめて印刷の印刷設定の宣言
            If gintPrnBANGO = 15 Then
                ' Reports 15, 14 and 20 run their display routine, the frame variant when
                ' gintFRAME is not 0, then open PrnSet2 and return without showing the print
                ' dialog.
                If gintFRAME = 0 Then
                    prnClsKekaDispH()
                Else
                    prnClsKekaDispHFr()
                End If
                PrnSet2.Instance.Show()
                Exit Sub
            ElseIf gintPrnBANGO = 14 Then
                If gintFRAME = 0 Then
                    prnTeaKekaDispH()
                Else
                    prnTeaKekaDispHFr()
                End If
                PrnSet2.Instance.Show()
                Exit Sub
            ElseIf gintPrnBANGO = 20 Then
                If gintFRAME = 0 Then
                    prnRomKekaDispH()
                Else
                    prnRomKekaDispHFr()
                End If
                PrnSet2.Instance.Show()
                Exit Sub
            End If


            Try

                If gintFileflg = 0 Then ':印刷の場合

                    ' gintDAME is 1 only while the print dialog is open. Cancel clears it and ends
                    ' here.
                    gintDAME = 1
                    If mdi2020.Instance.CmnDialogPrint.ShowDialog(mdi2020.Instance) = System.Windows.Forms.DialogResult.Cancel Then
                        gintDAME = 0
                        Exit Sub
                    End If
                    gintDAME = 0
                End If

            Catch
                ' If showing the dialog throws, the matching settings form is reopened and no
                ' output happens.
                gintDAME = 0
                Try
                    If gintFileflg = 0 Then
                        PrnSet.Instance.Show()
                    Else
                        PrnSet1.Instance.Show() 'ファイル出力
                    End If
                Catch
                End Try


                Exit Sub
            End Try


            Dim prtSettings As PrinterSettings = mdi2020.Instance.CmnDialogPrint.PrinterSettings
            ' AddWidth is recomputed from the dialog's printer resolution. At 1200 dpi or more
            ' with gintPrintKei=1 and multiplier 1 it is 3+10 = 13, and at 600 dpi or more it is
            ' 1+4 = 5. Lower resolutions, or when GBolPrinterSet is not True, give 0+5 = 5.
            AddWidth = 0 + gintPrintKei * 3 * gintPrintKeiMulti
            If GBolPrinter = True Then
                If GBolPrinterSet = True AndAlso prtSettings.DefaultPageSettings.PrinterResolution.X >= 600 Then
                    If prtSettings.DefaultPageSettings.PrinterResolution.X >= 1200 Then
                        AddWidth = 3 + gintPrintKei * 10 * gintPrintKeiMulti
                    Else
                        AddWidth = 1 + gintPrintKei * 4 * gintPrintKeiMulti
                    End If
                Else
                    AddWidth = 0 + gintPrintKei * 5 * gintPrintKeiMulti
                End If
            End If


            Try
                If mdi2020.Instance.CmnDialogPrint.PrintToFile = True Or gintFileflg = 1 Then 'ファイル出力の場合
                    '一時的な変更ファイル出力の場合----->>
                    Dim Temp1 As String = gintprnRYAKU, Temp2 As Integer = gintLetters, Temp3 As Integer = intLetters, Temp4 As Object = gintSenflg, Temp5, Temp6, Temp7, Temp8 As Integer
                    ' Eight output-related globals are saved here and restored in the Finally
                    ' block, so an export routine can change them without affecting later prints.
                    Temp5 = gintSenClsflg : Temp6 = gintSenMeiflg : Temp7 = gintTateFlg : Temp8 = gintCSVTateFlg
                    Try
                    Select Case gintPrnBANGO
                        Case 1
                            prnTeaOptF()
                        Case 2
                            prnClsOptF()
                        Case 3
                            prnSenOptF()
                        Case 4
                            prnTeaKekaDispF()
                        Case 5
                            prnClsKekaDispF()
                        Case 10
                            prnRomKekaDispF()
                        Case 6
                            prnNokoriKekaF()
                        Case 7
                            If gintCSVTateFlg = 1 Then
                                prnTeaKekaRanTF()
                            Else
                                If gintCSVALLFLG = 1 Then
                                    prin2.prnTeaKekaRanFA()
                                Else
                                    prnTeaKekaRanF()
                                End If
                            End If
                        Case 8
                            If gintCSVTateFlg = 1 Then
                                prnClsKekaRanTF()
                            Else
                                If gintCSVALLFLG = 1 Then
                                    prin2.prnClsKekaRanFA()
                                Else
                                    prnClsKekaRanF()
                                End If
                            End If
                        Case 11
                            If gintCSVTateFlg = 1 Then
                                prnRomKekaRanTF()
                            Else
                                If gintCSVALLFLG = 1 Then
                                    prin2.prnRomKekaRanFA()
                                Else
                                    prnRomKekaRanF()
                                End If
                            End If
                        Case 12
                            If gintCSVTateFlg = 1 Then
                                prin2.prnLsnKekaRanTF()
                            Else
                                If gintCSVALLFLG = 1 Then
                                    prin2.prnLsnKekaRanFA()
                                Else
                                    prin2.prnLsnKekaRanF()
                                End If
                            End If
                        Case 13
                            If gintCSVTateFlg = 1 Then
                            Else
                            End If
                        Case 19
                            prnTeaKekaDispCF()
                        Case 21
                            prnClsKekaDispCF()
                        Case 22
                            prnRomKekaDispCF()
                        Case 32 'クラスデータ出力
                            subClassPut("クラス名出力.txt")
                        Case 33 '教室データ出力
                            subRoomPut("教室名出力.txt")
                        Case 34 '科目データ出力
                            subKamPut("科目名出力.txt")
                        Case 35 '先生データ出力
                            subTeachPut("先生名出力.txt")
                        Case 36
                            '簡単ソフトエクセル出力
                            subJyugyoPut2("授業簡単設定.idx")
                        Case 37
                            subGakujjiniGet()
                            subJyugyoPutG(gstrGoutFile)
                    End Select
                    Finally
                    ' gintprnRYAKU was saved through a String, so it is converted back with
                    ' CShort.
                    gintprnRYAKU = CShort(Temp1) : gintLetters = Temp2 : intLetters = Temp3 : gintSenflg = Temp4 : gintSenClsflg = Temp5 : gintSenMeiflg = Temp6 : gintTateFlg = Temp7 : gintCSVTateFlg = Temp8
                    End Try
                    '一時的な変更ファイル出力の場合-----<<
                Else
                    ' Ordinary printing starts from page 0.
                    Dim prnPage As Integer = 0
                    sINSATU(prnPage)
                End If

            Catch
                MsgBox(If(gintFileflg = 0, printErr, printErr2), , "プリンタエラー")
            End Try
            Try
                ' The settings form is reopened after output, whether it went to the printer
                ' or to a file, and after a failed one.
                If gintFileflg = 0 Then
                    PrnSet.Instance.Show()
                Else
                    PrnSet1.Instance.Show() 'ファイル出力
                End If
            Catch
            End Try

        Else
            ' The preview path shows one page as both the current page and the page count, and
            ' prints nothing here.
            gintViewPage = 1
            gintMAXPage = 1
            frmPreView.Instance.Show(mdi2020.Instance)
        End If

    End Sub

    ''' <summary>
    ''' Repeats the column and band setup of CDLinsatu, takes AddWidth from the print document's
    ''' printer, then starts PrintDocument.Print with a controller that sends pages to the printer
    ''' or records them for preview.
    ''' </summary>
    Public Sub sINSATU(ByRef prnPage As Integer)
        Dim intPrnDay, intPrnHour As Integer

        gintPrnMojiNum = gintLetters '１行に入れる文字数
        gintPrnDmax = gintDay
        If gintPrnBANGO = 7 Or gintPrnBANGO = 8 Or gintPrnBANGO = 11 Or gintPrnBANGO = 12 Or gintPrnBANGO = 13 Or gintPrnBANGO = 14 Then '講座用↑一覧の場合コンマ数は少ないので
            gintPrnDmax = gintPrnDmax - (gintPrintKei = 0)
        End If
        gintPrnHmax = gintHour

        AddWidth = 0 - ((gintPrintKei = 0) * (gintPrintKeiMulti - 1))
        Dim prtSettings As PrinterSettings
        If GBolPrinter = True Then
            prtSettings = mdi2020.Instance.pdPrinter.PrinterSettings
            ' The first listed printer resolution decides the base line allowance. Both branches
            ' compute it the same way, overwriting the value set just above.
            If prtSettings.PrinterResolutions(0).X >= 600 Then
                If prtSettings.PrinterResolutions(0).X >= 1200 Then
                    AddWidth = 3 + gintPrintKei * 10 * gintPrintKeiMulti
                Else
                    AddWidth = 1 + gintPrintKei * 4 * gintPrintKeiMulti
                End If
            Else
                AddWidth = 0 + gintPrintKei * 5 * gintPrintKeiMulti
            End If
            ' With gintPrintKei=0 the resolution value is replaced by gintPrintKeiMulti-1.
            If gintPrintKei = 0 Then AddWidth = gintPrintKeiMulti - 1
            ' The allowance is then divided by 10. For example, 600 dpi with gintPrintKei=1 and
            ' multiplier 2 gives (1+8)/10 = 0.9.
            AddWidth = AddWidth / 10
        Else
            prtSettings = mdi2020.Instance.pdPrinter.PrinterSettings
            If prtSettings.PrinterResolutions(0).X >= 600 Then
                If prtSettings.PrinterResolutions(0).X >= 1200 Then
                    AddWidth = 3 + gintPrintKei * 10 * gintPrintKeiMulti
                Else
                    AddWidth = 1 + gintPrintKei * 4 * gintPrintKeiMulti
                End If
            Else
                AddWidth = 0 + gintPrintKei * 5 * gintPrintKeiMulti
            End If
            If gintPrintKei = 0 Then AddWidth = gintPrintKeiMulti - 1
            AddWidth = AddWidth / 10
        End If
        '帯の処理
        System.Array.Clear(gintobiNum, 0, gintobiNum.Length) : gintObiMax = 0
        For intPrnDay = 1 To gintDay
            For intPrnHour = 1 To gintHour
                If gintKihon.iNM(intPrnDay, intPrnHour) > 0 Then
                    gintObiMax = gintObiMax + 1
                    gintobiNum(intPrnDay, intPrnHour) = gintObiMax
                End If
            Next intPrnHour
        Next intPrnDay
        '印刷枚数
        gintPrintPage = prnPage

        If GBolPrinter = True Then
            ' StandardPrintController sends pages to the printer without a status dialog.
            ' PreviewPrintController keeps the pages for preview.
            mdi2020.Instance.pdPrinter.PrintController = New System.Drawing.Printing.StandardPrintController()
        Else
            mdi2020.Instance.pdPrinter.PrintController = New System.Drawing.Printing.PreviewPrintController()
        End If
        ' Print raises the document's page events, which receive the PrintPageEventArgs the size
        ' routines and prnInit take.
        mdi2020.Instance.pdPrinter.Print()
    End Sub

End Module
