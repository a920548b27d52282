' Prints the room-by-room timetable onto print pages. Each room gets a band of rows, one per
' enabled item (lesson, teacher, class and the item the code labels textbook), and columns run
' across days and hours. prnRomKekaRan sizes the font, then works out how many days fit across the
' page and how many rooms fit down it. It then walks day blocks and rooms, drawing headers with
' prnRomKekaRanM and breaking pages with NewPage. It shares module state (PFont, PBrush, PrintXY,
' gintPrintPage) with those helpers and closes the document through sEndDOC.
Imports System.Drawing.Printing

Partial Module prin

#Region "新規定義"

#End Region

#Region "宣言"

#End Region

#Region "部屋課課表印刷2"
    ''' <summary>
    ''' Draws the room list for one PrintPage event. Day blocks of gintPageYobiSu days form the
    ''' outer loop, and the selected rooms form the inner loop. Every new day block, and every room
    ''' past gintPageClsSu rows, forces NewPage. For preview it may leave early and rely on later
    ''' events to continue.
    ''' </summary>
    Public Sub prnRomKekaRan(ByRef PPEV As PrintPageEventArgs, ByRef ViewPage As Integer)
        Dim PGrp As Graphics
        PGrp = PPEV.Graphics
        ' A printer error goes to ErrPrn. Retry there re-runs the failing statement; Cancel skips
        ' sEndDOC.
        On Error GoTo ErrPrn
        Dim SetFontSize As Single
        ' Keeps the caller's font size so it can be put back if prnInit fails.
        SetFontSize = PFont.Size

        Dim I As Integer
        Dim I1 As Integer
        Dim I2 As Integer
        Dim I3 As Integer
        Dim intPgFlg As Integer
        Dim PGX As Integer
        Dim PGY As Integer

        '------------------
        '1ルート目
        '------------------
        gintPrintPage = 1

        ' Each gintRPflg entry holds the row (1..intFlgs) its item prints on, or 0 to omit it. The
        ' count is therefore the number of rows in each room's band.
        Dim intFlgs As Integer 'A〜Eのプリントするうちの数をカウント

        intFlgs = 0
        For I = 1 To 4
            If gintRPflg(I) > 0 Then intFlgs = intFlgs + 1
        Next

        '----セッティングサイズでの課数計算----
        I = WKintPrnOptRoom(0).iNum

        ' In fit-to-page or fit-to-width mode, PrnItiranSize derives the sizes from the room count
        ' and row count. Otherwise the fixed room font size gintRFontSize is used.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            PrnItiranSize(I, intFlgs, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If
        ' When prnInit reports a nonzero code, the original font size is restored and nothing is
        ' drawn.
        If prnInit(PPEV) <> 0 Then
            PFont = New Font(PFont.FontFamily, SetFontSize, PFont.Style)
            Exit Sub
        Else
            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
        End If
        '日ごとの課数設定

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Days per page is (printable width minus one name column) divided by the column width
            ' (gintzahyoX*gintLetters+2), divided by hours per day. Example: width 1169, left
            ' margin 50, gintzahyoX 10, gintLetters 4 and gintHour 6 give (1169-100-40)/42/6 ≈
            ' 4.08, so 4 days. Fit mode rounds with CInt, so 4.6 becomes 5; the other branch
            ' truncates with Int, so 4.6 becomes 4.
            gintPageYobiSu = CInt((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour)
        Else
            gintPageYobiSu = Int((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour)

        End If

        ' A zero step would make the day-block For loop below never advance.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Rooms per page is (printable height minus three header rows) divided by one room
            ' band (gintzahyoY*intFlgs+2), less one. Example: height 827, top margin 40,
            ' gintzahyoY 12 and intFlgs 3 give (827-80-36-1)/38 ≈ 18.7. That truncates to 18,
            ' minus 1 leaves 17 rooms.
            gintPageClsSu = CInt((PPEV.PageBounds.Height - PPEV.PageSettings.Margins.Top * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * intFlgs + 2)) - 1

        Else
            gintPageClsSu = Int((PPEV.PageBounds.Height - PPEV.PageSettings.Margins.Top * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * intFlgs + 2)) - 1
        End If

        ' At least one room goes on each page.
        If gintPageClsSu = 0 Then gintPageClsSu = 1

        PrintXY.X = 0
        PrintXY.Y = 0

        ' intPgFlg forces a page break at the start of every day block after the first. I2 marks
        ' whether the first room has been laid out yet.
        intPgFlg = 0
        I2 = 0

        ' The For bound is evaluated once on entry, so reusing I3 later as the inner day counter
        ' does not change this loop.
        I3 = Define.gintDay
        For I1 = 1 To I3 Step gintPageYobiSu

            PBrush = Brushes.Black
            Dim II As Integer
            Dim III As Integer
            PGY = 0
            ' Entry 0 of WKintPrnOptRoom holds the count of selected rooms. Entries 1..count hold
            ' room indexes into Room and InRoom2020.
            I = WKintPrnOptRoom(0).iNum
            For III = 1 To I
                II = WKintPrnOptRoom(III).iNum

                '-----曜日上限改ページ　ライン1↑
                PGY = PGY + 1
                ' The first room of the whole job prints on the page already started, with a
                ' header from day 1. Later rooms break the page on overflow or at a new day block.
                If I2 = 1 Then
                    If gintPageClsSu < PGY Or intPgFlg = 1 Then

                        NewP = NewPage(PPEV, PGrp)

                        ' When NewPage returns False, printing to a printer with a page range
                        ' stops once gintPrintPage passes gintPrintToPage. In preview the job
                        ' finishes only on gintMAXPage; otherwise the handler exits here.
                        If Not NewP AndAlso GBolPrinter AndAlso gintPrintRange = PrintRange.SomePages Then
                            If gintPrintPage > gintPrintToPage Then
                                GoTo Last0
                            End If
                        ElseIf Not NewP AndAlso Not GBolPrinter Then
                            If gintPrintPage = gintMAXPage Then
                                GoTo Last0
                            Else
                                Exit Sub
                            End If
                        End If

                        Dim lintRC As Integer
                        ' The new page is set up again and this room becomes row 1. The header is
                        ' drawn for the current day block I1.
                        lintRC = prnInit(PPEV)
                        If lintRC <> 0 Then Exit Sub
                        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
                        PrintXY.X = 0
                        PrintXY.Y = 0
                        intPgFlg = 0
                        PGY = 1
                        Call subHutoRom(III)
                        prnRomKekaRanM(PPEV, I1, WKintPrnOptRoom(0).iNum)

                    End If
                Else
                    I2 = 1
                    Call subHutoRom(III)
                    Call prnRomKekaRanM(PPEV, 1, WKintPrnOptRoom(0).iNum)
                End If

                '-----曜日上限改ページ　ライン1↑

                PrintXY.X = 1

                '##色設定的
                Call prnRColorSet(PGrp, II)

                Dim PStrs As String
                ' Records the room's normal font size so that each shrunken label can be restored
                ' afterwards.
                SetFontSize = PFont.Size

                '部屋タイトル
                Select Case gintprnRYAKUM
                    Case 0
                        PStrs = Trim$(Room(II).strName)
                    Case 1
                        PStrs = Trim$(Room(II).strName1)
                    Case 2
                        PStrs = Trim$(Room(II).strName2)
                End Select
                ' A name longer than gintLetters gets a proportionally smaller font. Example: size
                ' 9, gintLetters 4, a 6-character name gives 9*4/6 = 6.
                If gintLetters < Len(PStrs) Then
                    SetPFont(New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(PStrs), PFont.Style))
                End If
                ' The title sits on the band's first item row. Subtracting (new size − old size)
                ' lowers a shrunken title; the example above moves it down by 3.
                PrintXY.Y = PGY * (gintzahyoY * intFlgs + 2) + (gintzahyoY * 2) + 1 - (PFont.Size - SetFontSize)
                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                PGrp.DrawString(PStrs, PFont, PBrush, PrintXY.X, PrintXY.Y)
                ' With more than one row per band, the room's strZoku3 value fills the second row.
                ' It is shrunk the same way when it is too long.
                If intFlgs > 1 Then
                    SetPFont(New Font(PFont.FontFamily, SetFontSize, PFont.Style))
                    '########################################
                    '部屋略称2行目
                    PrintXY.X = 1
                    PrintXY.Y = PGY * (gintzahyoY * intFlgs + 2) + (gintzahyoY * 3) + 1 - (PFont.Size - SetFontSize)
                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                    Dim gstrZoku_id As String
                    gstrZoku_id = Room(II).strZoku3

                    If gintLetters < Len(Trim$(gstrZoku_id)) Then
                        SetPFont(New Font(PFont.FontFamily, SetFontSize * gintLetters / Len(Trim$(gstrZoku_id)), PFont.Style))
                    End If
                    PGrp.DrawString(Trim$(gstrZoku_id), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    '########################################
                End If

                SetPFont(New Font(PFont.FontFamily, SetFontSize, PFont.Style))
                PBrush = Brushes.Black

                Dim III2 As Integer

                III2 = 0
                ' Walks the days of the current block; III2 is the 1-based column group on this
                ' page. The loop stops at the last day when the block runs past it.
                For I3 = I1 To I1 + gintPageYobiSu - 1
                    PGX = I3
                    If PGX > Define.gintDay Then Exit For
                    III2 = III2 + 1
                    Dim intFlgs2 As Integer
                    For intFlgs2 = 1 To Define.gintHour

                        Dim PnxH As Integer = (PGX - 1) * 8 + intFlgs2

                        Dim I9 As Integer
                        ' Only the first slot of the cell is read. intHOPT above 29 means R
                        ' indexes Sentaku; otherwise R indexes JUGYO.
                        If InRoom2020(II).DDHH(PGX)(intFlgs2).IntNKJH_AR(1).intHOPT > 29 Then
                            I9 = 1
                        Else
                            I9 = 0
                        End If

                        Dim R As Integer
                        Dim C As Integer

                        R = InRoom2020(II).DDHH(PGX)(intFlgs2).IntNKJH_AR(1).intNum
                        C = InRoom2020(II).DDHH(PGX)(intFlgs2).IntNKJH_AR(1).intKnum
                        Dim I10 As Integer
                        Dim STAR As String
                        STAR = fstrKakuStar(InRoom2020(II).DDHH(PGX)(intFlgs2).IntNKJH_AR(1).intHOPT)
                        ' The value returned for this cell sets the cell's font style through
                        ' prin2.FontBI. The style is reset to the room bold/italic settings after
                        ' the cell.
                        I10 = ItteModosi.sItteModosiTZN(I9 + 1, R, 0, PGX, intFlgs2, False, 0)

                        '##星字色設定的
                        Call prin2.FontBI(I10)
                        Dim I13 As Integer
                        ' For each row in the band, the item whose gintRPflg equals that row
                        ' number is drawn. Items set to 0 never match.
                        For I13 = 1 To intFlgs
                            If gintRPflg(1) = I13 Then
                                ' Column x is the day group offset plus the hour offset, with hour
                                ' 0 left for the room name. Example: column width 42, gintPrnHmax
                                ' 6, second day, hour 3 gives 42*6 + 42*3 = 378.
                                PrintXY.X = (III2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intFlgs2
                                PrintXY.Y = PGY * (gintzahyoY * intFlgs + 2) + gintzahyoY + gintzahyoY * I13 + 1

                                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                Call subPrnStar(PGrp, STAR)

                                ' With gintSenflg set, subSenPRN draws the Sentaku cell. The item
                                ' code is 2 for lesson, 1 for teacher and 3 for class; the
                                ' textbook row has no such branch.
                                If I9 = 1 And gintSenflg = 1 Then
                                    Call subSenPRN(PPEV, gintzahyoY + 2, R, 2, C, 4, II)
                                ElseIf I9 = 1 Then
                                    Call prnSColorSet(PGrp, R)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            PGrp.DrawString(fstrMoji(Sentaku(R).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            PGrp.DrawString(fstrMoji(Sentaku(R).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            PGrp.DrawString(fstrMoji(Sentaku(R).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                Else
                                    Call prnLColorSet(PGrp, JUGYO(R).CRLT(0).intL)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            PGrp.DrawString(fstrMoji(Lesson(JUGYO(R).CRLT(0).intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            PGrp.DrawString(fstrMoji(Lesson(JUGYO(R).CRLT(0).intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            PGrp.DrawString(fstrMoji(Lesson(JUGYO(R).CRLT(0).intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                            End If


                            If gintRPflg(2) = I13 Then
                                PrintXY.X = (III2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intFlgs2
                                PrintXY.Y = PGY * (gintzahyoY * intFlgs + 2) + gintzahyoY + gintzahyoY * I13 + 1

                                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                Call subPrnStar(PGrp, STAR)

                                If I9 = 1 And gintSenflg = 1 Then
                                    Call subSenPRN(PPEV, gintzahyoY + 2, R, 1, C, 4, II)

                                ElseIf I9 = 1 Then
                                    Dim I4 As Integer
                                    For I4 = 1 To Sentaku(R).intCRLTMAX
                                        ' Uses the first Sentaku CRLT entry that belongs to this
                                        ' room and has "○" at position C of jFlg. If no entry
                                        ' matches, the row stays blank.
                                        If Sentaku(R).CRLT(I4).intR = II And Mid(Sentaku(R).CRLT(I4).jFlg, C, 1) = "○" Then
                                            Call prnTColorSet(PGrp, Sentaku(R).CRLT(I4).intT)
                                            'ビューの先生表示
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    PGrp.DrawString(fstrMoji(Teach(Sentaku(R).CRLT(I4).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    PGrp.DrawString(fstrMoji(Teach(Sentaku(R).CRLT(I4).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    PGrp.DrawString(fstrMoji(Teach(Sentaku(R).CRLT(I4).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                            Exit For
                                        End If
                                    Next
                                Else
                                    Call prnTColorSet(PGrp, JUGYO(R).CRLT(0).intT)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            PGrp.DrawString(fstrMoji(Teach(JUGYO(R).CRLT(0).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            PGrp.DrawString(fstrMoji(Teach(JUGYO(R).CRLT(0).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            PGrp.DrawString(fstrMoji(Teach(JUGYO(R).CRLT(0).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                            End If


                            If gintRPflg(4) = I13 Then
                                PrintXY.X = (III2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intFlgs2
                                PrintXY.Y = PGY * (gintzahyoY * intFlgs + 2) + gintzahyoY + gintzahyoY * I13 + 1

                                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                Call subPrnStar(PGrp, STAR)

                                If I9 = 1 And gintSenflg = 1 Then
                                    Call subSenPRN(PPEV, gintzahyoY + 2, R, 3, C, 4, II)

                                ElseIf I9 = 1 Then
                                    Dim I4 As Integer
                                    For I4 = 1 To Sentaku(R).intCRLTMAX
                                        If Sentaku(R).CRLT(I4).intR = II And Mid(Sentaku(R).CRLT(I4).jFlg, C, 1) = "○" Then
                                            Call prnCColorSet(PGrp, Sentaku(R).CRLT(I4).intC)
                                            'ビューの組表示
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    PGrp.DrawString(fstrMoji(Class_Renamed(Sentaku(R).CRLT(I4).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    PGrp.DrawString(fstrMoji(Class_Renamed(Sentaku(R).CRLT(I4).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    PGrp.DrawString(fstrMoji(Class_Renamed(Sentaku(R).CRLT(I4).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                            Exit For
                                        End If
                                    Next
                                Else
                                    Call prnCColorSet(PGrp, JUGYO(R).CRLT(0).intC)
                                    Select Case gintprnRYAKU
                                        Case 0
                                            PGrp.DrawString(fstrMoji(Class_Renamed(JUGYO(R).CRLT(0).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            PGrp.DrawString(fstrMoji(Class_Renamed(JUGYO(R).CRLT(0).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            PGrp.DrawString(fstrMoji(Class_Renamed(JUGYO(R).CRLT(0).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                            End If

                            '########################################################
                            '--------教科書出力
                            PBrush = Brushes.Black
                            If gintRPflg(3) = I13 Then
                                PrintXY.X = (III2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intFlgs2
                                PrintXY.Y = PGY * (gintzahyoY * intFlgs + 2) + gintzahyoY + gintzahyoY * I13 + 1

                                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                Call subPrnStar(PGrp, STAR)

                                If I9 = 1 Then

                                    Dim I4 As Integer
                                    For I4 = 1 To Sentaku(R).intCRLTMAX
                                        If Sentaku(R).CRLT(I4).intR = II And Mid(Sentaku(R).CRLT(I4).jFlg, C, 1) = "○" Then
                                            Call prnJColorSet(PGrp, Sentaku(R).CRLT(I4).intC, Sentaku(R).CRLT(I4).intR, Sentaku(R).CRLT(I4).intL, Sentaku(R).CRLT(I4).intT)
                                            PGrp.DrawString(fstrMoji(Sentaku(R).JName(I4), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Exit For
                                        End If
                                    Next
                                Else
                                    Call prnJColorSet(PGrp, JUGYO(R).CRLT(0).intC, JUGYO(R).CRLT(0).intR, JUGYO(R).CRLT(0).intL, JUGYO(R).CRLT(0).intT)
                                    PGrp.DrawString(fstrMoji(JUGYO(R).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End If
                            End If
                            '########################################################

                        Next

                        ' Resets the style that FontBI changed to the configured room bold/italic
                        ' flags, keeping the current size.
                        SetPFont(New Font(PFont.FontFamily, PFont.SizeInPoints, CType((gstrRFontBold And FontStyle.Bold) Or (gstrRFontItalic And FontStyle.Italic), FontStyle)))

                        If gintPrintNaname = 0 Then
                            ' Unless diagonals are turned off, a cell whose iNM value is 0 or
                            ' above 89 is crossed out. The line runs from its top-left corner to
                            ' its bottom-right corner across the room band.
                            If Room(II).iOPT.iNM(PGX, intFlgs2) = 0 Or Room(II).iOPT.iNM(PGX, intFlgs2) > 89 Then
                                PGrp.DrawLine(PPen, (III2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * intFlgs2 + kaishiSNG.Width, PGY * (gintzahyoY * intFlgs + 2) + gintzahyoY * 2 + kaishiSNG.Height, (III2 - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (intFlgs2 + 1) + kaishiSNG.Width, (PGY + 1) * (gintzahyoY * intFlgs + 2) + gintzahyoY * 2 + kaishiSNG.Height)
                            End If
                        End If

                    Next
                Next
            Next
            ' The next day block must start on a fresh page.
            intPgFlg = 1
        Next
Last0:
        ' The comment text is printed one row below the last drawn position, and only when
        ' gintCMTFlg is 1 and gintKobetu is 0.
        If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
            PGrp.DrawString("", PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
            PrintXY.X = 0
            PrintXY.Y = PrintXY.Y + gintzahyoY + 1
            PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
            PGrp.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If
        ' The document is closed before the completion message. The message is shown only when
        ' output goes to a real printer.
        sEndDOC(PPEV)
        PBrush = Brushes.Black

        If Not GBolPrinter Then
        Else
            System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If
        Exit Sub

ErrPrn:
        ' Retry resumes at the statement that raised the error; Cancel ends without closing the
        ' document.
        Select Case System.Windows.Forms.MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", System.Windows.Forms.MessageBoxButtons.RetryCancel)
            Case System.Windows.Forms.DialogResult.Retry
                Resume
            Case System.Windows.Forms.DialogResult.Cancel
                GoTo Last1
        End Select
        Exit Sub
Last1:
        If GBolPrinter Then
        End If
    End Sub
#End Region

End Module
