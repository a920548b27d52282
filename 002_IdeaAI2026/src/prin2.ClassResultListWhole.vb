' Prints a whole class timetable result list through the PrintDocument page handler. It fixes the
' font size, the number of day blocks that fit across the page and the number of class rows that
' fit down it. Then, for each period from giKikanTopPage to gKikanCount, it walks the classes in
' WKPrnTable, starting a new page when a page is full or a new period begins. For each class it
' draws the row label and then, for each day and hour, the lesson, teacher, room and name at the
' line chosen for each in gintCPflg. The routine shares printing state through module globals
' (prin, kaishiSNG, PrintBSSize, gintPrintPage) with prnInit, NewPage, prnClsKekaRanM and sEndDOC,
' and it ends the document itself.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing

Partial Module prin2


    ''' <summary>
    ''' PPEV supplies the Graphics and the page size, and every coordinate is built from PageBounds
    ''' plus the kaishiSNG and PrintBSSize offsets. Printer errors go to a Retry/Cancel prompt,
    ''' where Retry runs the failed statement again.
    ''' </summary>
    Public Sub prnClsKekaRanA(ByRef PPEV As PrintPageEventArgs, ByRef ViewPage As Integer)
        Dim PG As Graphics
        PG = PPEV.Graphics

        On Error GoTo errPRINTER_CHK

        Dim bane As Single
        Dim j As Integer
        Dim Wyobi As Integer, wKeka As Integer
        Dim Ci As Integer
        Dim Weki As tblCRLTStar
        Dim clsNo As Integer
        Dim rowLines As Integer
        Dim M As Integer
        Dim kv As Integer
        Dim Wko As Integer

        Dim W_ito As Integer
        Dim wITTE As Integer

        Weki = Nothing

        '丸め誤差を防ぐため
        bane = prin.PFont.Size

        Call sPCLSJCount(WKintPrnOptClass) '指定ページの授業数カウント
        gintPrintPage = 1   'ページ番号リセット =1で渡す

        'ページ内の授業数計算
        '初期値一授業当たり3区分表示で計算
        rowLines = 0
        For Ci = 1 To 4
            ' CShort(True) is -1 in VB, so subtracting it adds one for each enabled slot. With
            ' gintCPflg(1..4) = 2, 1, 0, 3, rowLines ends as 3 lines per class row.
            rowLines = rowLines - CShort(gintCPflg(Ci) > 0)
        Next Ci

        ' WKPrnTable(0).iNum holds the class count, and rows run from 1 to that count.
        ' clsNo is reused later as the class index.
        clsNo = WKPrnTable(0).iNum
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            gintIFontSize = gintRFontSize
            Call prnTITIRANSize(clsNo, rowLines, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If

        '印刷初期設定
        If prnInit(PPEV) Then
            ' prnInit returning True ends the routine, so the font size saved in bane is put back
            ' before leaving.
            prin.PFont = New Font(prin.PFont.FontFamily, bane, prin.PFont.Style)
            Exit Sub
        End If

        ' The font is rebuilt so that gintIFontSize is scaled by prin.PMRatio. Later resets to
        ' bane keep this scaled size.
        prin.PFont = New Font(prin.PFont.FontFamily, gintIFontSize * prin.PMRatio, prin.PFont.Style)

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Day blocks per page come from the page width less both side margins (mm / 0.254
            ' gives hundredths of an inch) and one label column, divided by the cell width and by
            ' gintHour. For example, (1169 - 78.74 - 40) / 42 / 6 = 4.17 gives 4. CInt here rounds
            ' to the nearest whole number, while Int in the other branch truncates, so 2.6 gives 3
            ' here but 2 there.
            gintPageYobiSu = CInt((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2.0# - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour + 0.001)
        Else
            ' The +0.001 lets a quotient such as 2.9995 reach 3 under Int.
            gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2.0# - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour + 0.001)
        End If

        ' A result of zero is raised to 1, so at least one day block prints even on a narrow page.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1
        '1ページ内出力授業数計算

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' For example, a height of 1100, 10 mm margins, gintzahyoY = 20 and rowLines = 3 give
            ' (1100 - 78.74 - 60 - 1) / 62 = 15.49. CInt makes that 15, and less 1 gives 14
            ' rows.
            gintPageClsSu = CInt(((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2.0#) - (gintzahyoY * 3.0#) - 1.0#) / (gintzahyoY * rowLines + 2.0#)) - 1
        Else
            gintPageClsSu = CInt(((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2.0#) - (gintzahyoY * 3.0#) - 1.0#) / (gintzahyoY * rowLines + 2.0#)) - 1
        End If

        ' A page too short for a single row still gets one class row.
        If gintPageClsSu = 0 Then gintPageClsSu = 1

        Dim kaisi_koma As Integer = 0
        Dim Page_break As Integer = 0
        Dim Print_Date As String = ""
        Dim w_kiikan_tb As Integer = 0
        Dim dienbr As Integer
        ' kaisi_koma is set to 1 after each period, so each later period starts on a fresh page.
        For w_kiikan_tb = giKikanTopPage To gKikanCount
            ' kv is the row slot on the current page and restarts at 0 for each period.
            kv = 0
            For Ci = 1 To WKPrnTable(0).iNum

                clsNo = WKPrnTable(Ci).iNum

                ' When gintDelPageFlg is 1, the first class takes the Page_break branch with kv =
                ' 1, so no new page is made and prnClsKekaRanM is not called for that first page.
                If gintDelPageFlg = 1 Then
                    If w_kiikan_tb = giKikanTopPage And Ci = 1 Then
                        Page_break = 1
                    End If
                End If

                kv = kv + 1

                If Page_break = 1 Then
                    ' A new page is needed once kv passes gintPageClsSu or a new period begins.
                    ' The class that overflows becomes row 1 on the new page.
                    If gintPageClsSu < kv Or kaisi_koma = 1 Then
                        '初めてでない場合、改ページ
                        NewP = NewPage(PPEV, PG)
                        ' When printing only some pages to a printer, the class loop stops once
                        ' the page counter passes gintPrintToPage.
                        If Not NewP AndAlso GBolPrinter AndAlso gintPrintRange = System.Drawing.Printing.PrintRange.SomePages Then
                            If gintPrintPage > gintPrintToPage Then
                                Exit For
                            End If
                        ElseIf Not NewP AndAlso Not GBolPrinter Then
                            If gintPrintPage = gintMAXPage Then
                                Exit For
                            Else
                                Exit Sub
                            End If
                        End If
                        ' prnInit's Boolean result is stored in the Single bane, where True
                        ' becomes -1. Any nonzero value therefore ends the routine.
                        bane = prnInit(PPEV)
                        If bane <> 0 Then Exit Sub
                        prin.PFont = New Font(prin.PFont.FontFamily, gintIFontSize * prin.PMRatio, prin.PFont.Style)
                        prin.PrintXY.X = 0
                        prin.PrintXY.Y = 0
                        kaisi_koma = 0
                        kv = 1

                        Call SubHutoAll(Ci)
                        prnClsKekaRanM(PPEV, kv, WKPrnTable(0).iNum)
                    End If
                Else
                    ' The first class of the run draws the heading with row 1 without asking for a
                    ' new page.
                    Page_break = 1

                    Call SubHutoAll(Ci)
                    prnClsKekaRanM(PPEV, 1, WKPrnTable(0).iNum)
                End If

                ' The class label is drawn on the first row of a page or when the class's iCNT is
                ' 1.
                If kv = 1 Or WKPrnTable(Ci).iCNT = 1 Then
                    prin.PrintXY.X = 3
                    'Ｙ印刷時分類のユーザ毎名称印刷
                    bane = prin.PFont.Size

                    Select Case gintprnRYAKUM
                        Case 0
                            Print_Date = Trim(Class_Renamed(clsNo).strName)
                        Case 1
                            Print_Date = Trim(Class_Renamed(clsNo).strName1)
                        Case 2
                            Print_Date = Trim(Class_Renamed(clsNo).strName2)
                    End Select

                    If gintLetters < Len(Print_Date) Then
                        ' A name longer than gintLetters shrinks the font by the same ratio. For
                        ' example, 10 pt with 4 letters and an 8-character name gives 5 pt.
                        prin.PFont = New Font(prin.PFont.FontFamily, prin.PFont.Size * gintLetters / Len(Print_Date), prin.PFont.Style)
                    End If
                    ' Subtracting (new size - bane) moves shrunk text down by the points lost.
                    ' With gintzahyoY = 20, rowLines = 3 and kv = 1, the base Y is 62 + 40 + 1 =
                    ' 103.
                    prin.PrintXY.Y = (kv * (gintzahyoY * rowLines + 2) + gintzahyoY * 2 + 1) - ((prin.PFont.Size - bane) * 1)
                    prin.PrintXY = prin.PrintXY + kaishiSNG + PrintBSSize

                    PG.DrawString(Print_Date, prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)

                    prin.PFont = New Font(prin.PFont.FontFamily, bane, prin.PFont.Style)
                    ' strZoku3 goes one gintzahyoY lower, and only when the row has more than one
                    ' line. The font is back at bane here, so the size correction is zero.
                    If rowLines > 1 Then
                        prin.PrintXY.X = 1
                        prin.PrintXY.Y = (kv * (gintzahyoY * rowLines + 2) + gintzahyoY * 3 + 1) - ((prin.PFont.Size - bane) * 1)
                        prin.PrintXY = prin.PrintXY + kaishiSNG + PrintBSSize
                        If gintLetters < Len(Trim(Class_Renamed(clsNo).strZoku3)) Then
                            prin.PFont = New Font(prin.PFont.FontFamily, bane * gintLetters / Len(Trim(Class_Renamed(clsNo).strZoku3)), prin.PFont.Style)
                        End If
                        PG.DrawString(Trim(Class_Renamed(clsNo).strZoku3), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                    End If
                    prin.PFont = New Font(prin.PFont.FontFamily, bane, prin.PFont.Style)
                End If

                M = 0

                ' M counts the day blocks drawn and places each one gintPrnHmax cells wide. Days
                ' beyond gintDay are not printed.
                For W_ito = 1 To gintPageYobiSu

                    wITTE = W_ito

                    If wITTE > gintDay Then
                        Exit For
                    End If

                    M = M + 1

                    For J = 1 To gintHour
                        wKeka = J + (wITTE - 1) * 8


                        ' Weki is filled with the entry for this day, hour and class row before
                        ' any of its fields are read.
                        Call sPCLSJCRLT(wITTE, J, WKPrnTable(Ci), Weki)

                        ' dienbr is the day offset of the current period. For example, period 3
                        ' with gintDay = 6 gives 12.
                        dienbr = ((w_kiikan_tb - 1) * gintDay)
                        Wyobi = sItteModosiTZN(giKikanTopPage, w_kiikan_tb, 0, dienbr, wITTE, J, False)

                        ' The style set from Wyobi applies to every field drawn in this cell.
                        Call FontBI(CShort(Wyobi))
                        gstrPrnStr = Weki.KakuFLG
                        '線表示
                        For Wko = 1 To rowLines
                            If gintCPflg(1) = Wko Then
                                ' The cell X is the day block offset plus J cell widths. With a
                                ' cell width of 42, M = 2, gintPrnHmax = 6 and J = 3, it is 252 +
                                ' 126 = 378.
                                prin.PrintXY.X = (M - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * J
                                prin.PrintXY.Y = (kv * (gintzahyoY * rowLines + 2)) + (gintzahyoY) + (gintzahyoY * Wko) + 1
                                prin.PrintXY = prin.PrintXY + kaishiSNG + PrintBSSize
                                Call subPrnStar(PG, gstrPrnStr)
                                prnLColorSet(PG, Weki.intL)
                                Select Case gintprnRYAKU
                                    Case 0
                                        PG.DrawString(fstrMoji(Lesson(Weki.intL).strName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    Case 1
                                        PG.DrawString(fstrMoji(Lesson(Weki.intL).strName1, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    Case 2
                                        PG.DrawString(fstrMoji(Lesson(Weki.intL).strName2, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                End Select

                            End If
                            If gintCPflg(2) = Wko Then
                                prin.PrintXY.X = (M - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * J
                                prin.PrintXY.Y = (kv * (gintzahyoY * rowLines + 2)) + (gintzahyoY) + (gintzahyoY * Wko) + 1
                                prin.PrintXY = prin.PrintXY + kaishiSNG + PrintBSSize
                                Call subPrnStar(PG, gstrPrnStr)
                                prnTColorSet(PG, Weki.intT)
                                Select Case gintprnRYAKU
                                    Case 0
                                        PG.DrawString(fstrMoji(Teach(Weki.intT).strName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    Case 1
                                        PG.DrawString(fstrMoji(Teach(Weki.intT).strName1, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    Case 2
                                        PG.DrawString(fstrMoji(Teach(Weki.intT).strName2, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                End Select
                            End If
                            If gintCPflg(4) = Wko Then
                                prin.PrintXY.X = (M - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * J
                                prin.PrintXY.Y = (kv * (gintzahyoY * rowLines + 2)) + (gintzahyoY) + (gintzahyoY * Wko) + 1
                                prin.PrintXY = prin.PrintXY + kaishiSNG + PrintBSSize
                                Call subPrnStar(PG, gstrPrnStr)
                                prnRColorSet(PG, Weki.intR)
                                Select Case gintprnRYAKU
                                    Case 0
                                        PG.DrawString(fstrMoji(Room(Weki.intR).strName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    Case 1
                                        PG.DrawString(fstrMoji(Room(Weki.intR).strName1, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                    Case 2
                                        PG.DrawString(fstrMoji(Room(Weki.intR).strName2, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)
                                End Select
                            End If

                            ' Field 3 uses Weki.sName, coloured from the class, room, lesson and
                            ' teacher together.
                            If gintCPflg(3) = Wko Then
                                prin.PrintXY.X = (M - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * J
                                prin.PrintXY.Y = (kv * (gintzahyoY * rowLines + 2)) + (gintzahyoY) + (gintzahyoY * Wko) + 1
                                prin.PrintXY = prin.PrintXY + kaishiSNG + PrintBSSize
                                Call subPrnStar(PG, gstrPrnStr)

                                prnJColorSet(PG, Weki.intC, Weki.intR, Weki.intL, Weki.intT)
                                PG.DrawString(fstrMoji(Weki.sName, gintLetters, 1), prin.PFont, prin.PBrush, prin.PrintXY.X, prin.PrintXY.Y)

                            End If
                        Next Wko
                        ' The font is rebuilt from gstrRFontBold and gstrRFontItalic, which drops
                        ' the per-cell style before the next cell.
                        prin.PFont = New Font(prin.PFont.FontFamily, prin.PFont.SizeInPoints, CType((gstrRFontBold And FontStyle.Bold) Or (gstrRFontItalic And FontStyle.Italic), FontStyle))
                        '罫線表示

                        If gintPrintNaname = 0 Then
                            '終了行のみ
                            If Class_Renamed(clsNo).iOPT.iNM(wITTE, J) = 0 Or Class_Renamed(clsNo).iOPT.iNM(wITTE, J) > 89 Then
                                ' The line runs from the cell's top-left corner down one full
                                ' class row to its bottom-right corner, and it is drawn only when
                                ' iNM for that day and hour is 0 or above 89.
                                PG.DrawLine(PPen, (M - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * J + kaishiSNG.Width, (kv * (gintzahyoY * rowLines + 2)) + gintzahyoY * 2 + kaishiSNG.Height, (M - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (J + 1) + kaishiSNG.Width, (kv + 1) * (gintzahyoY * rowLines + 2) + gintzahyoY * 2 + kaishiSNG.Height)
                            End If
                        End If

                    Next J


                Next W_ito

            Next Ci

            kaisi_koma = 1
        Next w_kiikan_tb

        ' The comment text goes one line below the last drawn position, starting at the left
        ' offset.
        If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
            PG.DrawString("", prin.PFont, Brushes.Black, prin.PrintXY.X, prin.PrintXY.Y)
            prin.PrintXY.X = kaishiSNG.Width
            prin.PrintXY.Y = prin.PrintXY.Y + gintzahyoY + 1
            PG.DrawString(gstrCMT, prin.PFont, Brushes.Black, prin.PrintXY.X, prin.PrintXY.Y)
        End If
        ' The document is ended here, after every period, so the caller does not end it again.
        Call sEndDOC(PPEV)

        ' The completion message appears only for real printer output.
        If GBolPrinter Then MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        Exit Sub

errPRINTER_CHK:
        ' Retry runs the failing statement again. Cancel leaves through errPRINT_CANCEL without
        ' ending the document.
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case DialogResult.Retry
                Resume

            Case DialogResult.Cancel
                GoTo errPRINT_CANCEL
        End Select

        Exit Sub


errPRINT_CANCEL:
        If GBolPrinter Then

        End If

        Exit Sub

    End Sub

End Module
