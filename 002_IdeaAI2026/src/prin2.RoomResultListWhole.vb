' Prints the room timetable: each room is a row block, and each printed cell shows up to four
' stacked items for one day and period. Days are printed in bands of gintPageYobiSu days across
' the page. Rooms are listed down the page, and a new page starts when the page's room capacity is
' exceeded or a new day band begins. The method depends on shared module state that it reads and
' rewrites throughout: PFont, PrintXY, NewP and the gint* settings. NewPage, prnInit and
' prnRomKekaRanM must run in that order at every page break.
Option Strict Off
Option Explicit On
Partial Module prin2
	
	' Bol: NewPage時に使用する変数
	
    Public Sub prnRomKekaRanA(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
        Dim yy, add As Integer

        ' Any runtime error below jumps to ErrorHandler, which offers Retry or Cancel.
        On Error GoTo ErrorHandler

        Dim PG As System.Drawing.Graphics
        PG = PPEV.Graphics

        ' Fsiz keeps the starting font size so the font can be restored if prnInit fails.
        Dim Fsiz As Single
        Dim i As Integer
		Dim RMJx, COMAno As Integer
		Dim WKRec As tblCRLTStar
		Dim strT As String
        Dim PCount, YouHokoNum As Integer
        Dim Fcheck As Boolean

		'キャンセル印刷に必要
		Fsiz = PFont.Size
        '時間割で使用する行数を求める
        '教室の数
        Dim WKTD1 As Integer
        Dim RoomNo As Integer
        Dim WKString As String

        ' This runs before WKPrnTable is read. Entry 0 of WKPrnTable holds the room count, and
        ' entries 1 onward hold room indexes.
        sPROMJCount(WKintPrnOptRoom)
        gintPrintPage = 1

        PCount = 0
        ' PCount is how many of the four items (subject, teacher, sName, class) are switched on.
        ' It is also the number of text lines in each room's row block.
        For i = 1 To 4
            PCount = PCount + IIf(gintRPflg(i) > 0, 1, 0)
        Next

        YouHokoNum = 0

        '教室枚数を求める
        WKTD1 = WKPrnTable(0).iNum

        ' When either size flag is set, prnTITIRANSize sizes the layout from the room and line
        ' counts. Otherwise the fixed room font size is used.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            prnTITIRANSize(WKTD1, PCount, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If
        ' A nonzero return from prnInit aborts the page, restoring the font size saved in Fsiz.
        If prnInit(PPEV) <> 0 Then
            PFont = New Font(PFont.FontFamily, Fsiz, PFont.Style)
            Exit Sub
        End If

        ' The font is rescaled by PMRatio before any layout values are computed.
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

        'プリンターに教室枚数が書き込み出来るか否かを計算する
        '教室枚数が書き込み出来るか？
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' This computes how many days fit across the page: printable width minus one label
            ' column, divided by the cell width plus 2, divided by gintHour. Example: width 1100,
            ' margin term 100, cell 40, 6 hours gives 960/42/6 = 3.81. CInt rounds that to 4,
            ' while Int in the other branch truncates it to 3.
            gintPageYobiSu = CInt((PPEV.PageBounds.Width - (gintRPriterYokoyo / 0.254) * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour + 0.001)
        Else
            gintPageYobiSu = CInt(Int((PPEV.PageBounds.Width - (gintRPriterYokoyo / 0.254) * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour + 0.001))
        End If
        ' The value is clamped so the day loop's Step is never 0.
        If gintPageYobiSu = 0 Then
            gintPageYobiSu = 1
        End If
        'キャンセル１ページの教室は何グループ書き込み出来るか？
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' This computes how many room blocks fit down the page. It subtracts the margins and
            ' three header rows, then divides by the block height gintzahyoY*PCount+2 and
            ' subtracts one.
            gintPageClsSu = CInt((PPEV.PageBounds.Height - (gintRPriterTateyo / 0.254) * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * PCount + 2)) - 1
        Else
            gintPageClsSu = CInt(Int((PPEV.PageBounds.Height - (gintRPriterTateyo / 0.254) * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * PCount + 2)) - 1)
        End If
        If gintPageClsSu = 0 Then
            gintPageClsSu = 1
        End If
        '1行書き込み
        Dim WK_Rec_WIP As Integer
        Dim WKTD2 As Integer
        Dim H, J, WKNo, Dai As Integer

        Fcheck = False
        WK_Rec_WIP = 0

        WKString = ""
        Dim WKSPDay As Integer = gintDay
        Dim WKPPY As Integer = gintPageYobiSu
        ' Each pass prints one band of gintPageYobiSu days for every room, starting at day i.
        For i = 1 To WKSPDay Step WKPPY

            WKTD1 = 0
            ' WKTD1 counts the room blocks already placed on the current page.
            For RoomNo = 1 To WKPrnTable(0).iNum
                '役職
                RMJx = WKPrnTable(RoomNo).iNum

                WKTD1 = WKTD1 + 1

                '改行する枚数を超えている
                If Fcheck = True Then
                    ' A page break happens when the next room would exceed the page capacity, or
                    ' when the previous band finished (WK_Rec_WIP = 1).
                    If gintPageClsSu < WKTD1 Or WK_Rec_WIP = 1 Then
                        '改ページ
                        NewP = NewPage(PPEV, PG)

                        ' When NewPage returns False, two cases jump to CLS_FOR: printing a page
                        ' range past its last page, and previewing at gintMAXPage. Any other
                        ' preview case leaves this call.
                        If NewP = False AndAlso GBolPrinter = True AndAlso gintPrintRange = System.Drawing.Printing.PrintRange.SomePages Then
                            If gintPrintPage > gintPrintToPage Then
                                GoTo CLS_FOR
                            End If
                        ElseIf NewP = False AndAlso GBolPrinter = False Then
                            If gintPrintPage = gintMAXPage Then
                                GoTo CLS_FOR
                            Else


                                Exit Sub
                            End If
                        End If
                        ' WK_Rec_WIP holds prnInit's status here and is then reset to 0, which
                        ' also clears the band-finished flag.
                        WK_Rec_WIP = prnInit(PPEV)
                        If WK_Rec_WIP <> 0 Then Exit Sub

                        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

                        PrintXY.X = 0
                        PrintXY.Y = 0
                        WK_Rec_WIP = 0
                        ' The room about to be printed becomes the first block on the new page.
                        WKTD1 = 1

                        '役職改行
                        subHutoRom(RoomNo)
                        ' The header for the new page starts at the current band's first day, i.
                        prnRomKekaRanM(PPEV, i, WKPrnTable(0).iNum)
                    End If
                Else
                    ' Only the very first room skips the page break. Its header is always drawn
                    ' from day 1.
                    Fcheck = True

                    '・２行以降
                    subHutoRom(RoomNo)

                    prnRomKekaRanM(PPEV, 1, WKPrnTable(0).iNum)
                End If

                '1行目の時
                If WKTD1 = 1 Or WKPrnTable(RoomNo).iCNT = 1 Then
                    '開始坐標出力桁位置を代入
                    PrintXY.X = 1
                    '役職（教室名）を書き込む
                    prnRColorSet(PG, RMJx)
                    ' Fsiz now holds the colour-set font size, used to restore the font after a
                    ' name is shrunk.
                    Fsiz = PFont.Size

                    '教室名の出力:フォントを元に戻す
                    Select Case gintprnRYAKUM
                        Case 0
                            WKString = Trim(Room(RMJx).strName)
                        Case 1
                            WKString = Trim(Room(RMJx).strName1)
                        Case 2
                            WKString = Trim(Room(RMJx).strName2)
                    End Select

                    ' Names longer than gintLetters shrink the font in proportion. For example,
                    ' size 10 with 4 letters allowed and a 5-character name becomes 8.
                    If gintLetters < Len(WKString) Then
                        PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(WKString), PFont.Style)
                    End If

                    ' The label goes two rows below the top of block WKTD1. It is raised by
                    ' however much the font size grew.
                    PrintXY.Y = (WKTD1) * (gintzahyoY * PCount + 2) + gintzahyoY * 2 + 1 - (PFont.Size - Fsiz) * 1
                    PrintXY = PrintXY + kaishiSNG + PrintBSSize
                    PG.DrawString(WKString, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    PFont = New Font(PFont.FontFamily, Fsiz, PFont.Style)

                    ' With more than one line per block, strZoku3 is printed on the label's second
                    ' line, shrunk the same way.
                    If PCount > 1 Then
                        'ListNo出力
                        PrintXY.X = 1
                        PrintXY.Y = (WKTD1) * (gintzahyoY * PCount + 2) + gintzahyoY * 3 + 1 - (PFont.Size - Fsiz) * 1
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize

                        If gintLetters < Len(Trim(Room(RMJx).strZoku3)) Then
                            PFont = New Font(PFont.FontFamily, Fsiz * gintLetters / Len(Trim(Room(RMJx).strZoku3)), PFont.Style)
                        End If

                        PG.DrawString(Trim(Room(RMJx).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                    PFont = New Font(PFont.FontFamily, Fsiz, PFont.Style)
                End If

                '改日を求める
                WKNo = 0
                ' WKNo is the day's column position within the band. Days past gintDay end the
                ' band early.
                For Dai = i To (i + gintPageYobiSu - 1)
                    J = Dai
                    If J > gintDay Then
                        Exit For
                    End If
                    WKNo = WKNo + 1

                    '時限分出力
                    For H = 1 To gintHour
                        COMAno = (J - 1) * 8 + H

                        '時間割の内容（データを取り出す）
                        sPROMJCRLT(J, H, WKPrnTable(RoomNo), WKRec)

                        ' KakuFLG is passed to subPrnStar before each item is drawn.
                        strT = WKRec.KakuFLG

                        ' sItteModosiTZN's result only drives FontBI, which is applied to every
                        ' item in this cell.
                        YouHokoNum = sItteModosiTZN(add + 1, yy, 0, J, H, False, 0)

                        FontBI(YouHokoNum)


                        '行数時間出力
                        For WKTD2 = 1 To PCount
                            '   科目名
                            If gintRPflg(1) = WKTD2 Then

                                ' The X position is day column (WKNo-1) times cell width times
                                ' gintPrnHmax, plus cell width times period H. The Y position is
                                ' the block top plus one row plus gintzahyoY per line number
                                ' WKTD2.
                                PrintXY.X = (WKNo - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * H
                                PrintXY.Y = (WKTD1) * (gintzahyoY * PCount + 2) + gintzahyoY + (gintzahyoY * WKTD2) + 1
                                PrintXY = PrintXY + kaishiSNG + PrintBSSize

                                '行空白の関数にコールする
                                subPrnStar(PG, strT)

                                '科目色設定 M126-3
                                prnLColorSet(PG, WKRec.intL)

                                '科目名出力設定 M126-3
                                Select Case gintprnRYAKU
                                    Case 0                 '科目名
                                        ' gintRPflg(k) holds the line number for item k, so an
                                        ' item is drawn only on its own line. fstrMoji fits the
                                        ' text to gintLetters.
                                        PG.DrawString(fstrMoji(Lesson(WKRec.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    Case 1                 '略名１
                                        PG.DrawString(fstrMoji(Lesson(WKRec.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    Case 2                 '略名２
                                        PG.DrawString(fstrMoji(Lesson(WKRec.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End Select
                            End If

                            '--------------------------------------------------------------------------------------------------------------
                            '   先生名
                            If gintRPflg(2) = WKTD2 Then
                                PrintXY.X = (WKNo - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * H
                                PrintXY.Y = (WKTD1) * (gintzahyoY * PCount + 2) + gintzahyoY + (gintzahyoY * WKTD2) + 1
                                PrintXY = PrintXY + kaishiSNG + PrintBSSize

                                '行空白の関数にコールする
                                subPrnStar(PG, strT)
                                prnTColorSet(PG, WKRec.intT)

                                Select Case gintprnRYAKU
                                    Case 0  '名称
                                        PG.DrawString(fstrMoji(Teach(WKRec.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                    Case 1  '略名１
                                        PG.DrawString(fstrMoji(Teach(WKRec.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                    Case 2  '略名２
                                        PG.DrawString(fstrMoji(Teach(WKRec.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                End Select
                            End If

                            '----------------------------------------------------------------
                            If gintRPflg(4) = WKTD2 Then
                                PrintXY.X = (WKNo - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * H
                                PrintXY.Y = (WKTD1) * (gintzahyoY * PCount + 2) + gintzahyoY + (gintzahyoY * WKTD2) + 1
                                PrintXY = PrintXY + kaishiSNG + PrintBSSize

                                '行空白の関数にコールする
                                subPrnStar(PG, strT)
                                prnCColorSet(PG, WKRec.intC)
                                Select Case gintprnRYAKU
                                    Case 0  '名称
                                        PG.DrawString(fstrMoji(Class_Renamed(WKRec.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    Case 1  '名称
                                        PG.DrawString(fstrMoji(Class_Renamed(WKRec.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    Case 2  '名称
                                        PG.DrawString(fstrMoji(Class_Renamed(WKRec.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End Select
                            End If

                            '----------------------------------------------------------------
                            If gintRPflg(3) = WKTD2 Then

                                PrintXY.X = (WKNo - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * H
                                PrintXY.Y = (WKTD1) * (gintzahyoY * PCount + 2) + gintzahyoY + (gintzahyoY * WKTD2) + 1
                                PrintXY = PrintXY + kaishiSNG + PrintBSSize

                                '行空白の関数にコールする
                                subPrnStar(PG, strT)
                                prnJColorSet(PG, WKRec.intC, WKRec.intR, WKRec.intL, WKRec.intT)
                                PG.DrawString(fstrMoji(WKRec.sName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                            End If
                        Next
                        ' This resets the style to the configured bold or italic, undoing the
                        ' per-cell FontBI style.
                        PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(IIf(gstrRFontBold = True, FontStyle.Bold, 0) Or IIf(gstrRFontItalic = True, FontStyle.Italic, 0), FontStyle))

                        ' When gintPrintNaname is 0, a slot whose iNM value is 0 or above 89 is
                        ' crossed out.
                        If gintPrintNaname = 0 Then
                            '休講の場合
                            If (Room(RMJx).iOPT.iNM(J, H) = 0) Or (Room(RMJx).iOPT.iNM(J, H) > 89) Then
                                ' The line runs from the cell's top-left corner (period H, block
                                ' WKTD1) to its bottom-right corner (period H+1, block WKTD1+1).
                                PG.DrawLine(PPen, (WKNo - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * H + kaishiSNG.Width _
                                , (WKTD1) * (gintzahyoY * PCount + 2) + gintzahyoY * 2 + kaishiSNG.Height _
                                , (WKNo - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (H + 1) + kaishiSNG.Width _
                                , (WKTD1 + 1) * (gintzahyoY * PCount + 2) + gintzahyoY * 2 + kaishiSNG.Height)

                            End If
                        End If
                    Next
                Next
            Next
            ' This marks the band as done, so the first room of the next band forces a new page.
            WK_Rec_WIP = 1
' Both normal band completion and the early page-limit jumps arrive here, and then the day-band
' loop continues.
CLS_FOR:
            'キャンセル印刷に必要
            If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
                PG.DrawString("", PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
                'gintzahyoYだけ行空白を開ける
                PrintXY.Y = PrintXY.Y - gintzahyoY / 2 + 1
                PG.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
            End If
        Next

        ' sEndDOC runs only after every band has been printed.
        sEndDOC(PPEV)

        If GBolPrinter = True Then

            ' The completion message is shown only when output goes to the printer.
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If

        Exit Sub

ErrorHandler:

        ' The printer error dialog is shown.
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case Windows.Forms.DialogResult.Retry

                ' Retry re-runs the statement that raised the error.
                Resume

            Case Windows.Forms.DialogResult.Cancel

                Exit Sub
        End Select

        ' This is reached only if the dialog returns neither Retry nor Cancel.
        If GBolPrinter = True Then


        End If


    End Sub

End Module
