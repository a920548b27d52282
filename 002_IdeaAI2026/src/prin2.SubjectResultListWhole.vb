' Prints a timetable grid for each entry in WKPrnTable, with days and periods as columns. Each
' entry's block of rows shows the teacher, class, lesson name and room, and gintLPflg places each
' of these on its own row. sPLSNJCount must run first, because it fills WKPrnTable. The layout
' then sizes the grid from the page bounds and walks day bands across and entries down. Each new
' page gets a header from SubHutoAll and prnLsnKekaRanM, and each cell is filled from sPLSNJCRLT.
' Drawing shares the module-level PrintXY, PFont and PBrush, so every position and font change
' affects the next DrawString.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Module prin2

    Public Sub prnLsnKekaRanA(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)

        Dim g As Graphics, i As Integer, j As Single
        Dim Y, k, o As Integer, s As String

        ' Any failure jumps to the handler at the end. There Retry re-runs the failing statement
        ' and Cancel leaves the procedure.
        On Error GoTo Err_Renamed

        g = PPEV.Graphics

        Dim CLT As New tblCRLTStar
        Dim NowY As Integer      '現在の位置情報取得

        Dim ATama As Integer, MeisaiSu As Integer, OPrnP As Integer

        Dim add, yy As Integer
        Dim Hiduke As Integer, intYobi As Integer, intBI As Integer

        ' Builds WKPrnTable for the chosen lesson option. Slot 0 holds the entry count and slots
        ' 1..n each hold a lesson index in iNum.
        Call sPLSNJCount(prin.WKintPrnOptLesson)

        gintPrintPage = 1

        '行数の設定
        Y = 0
        ' Counts the categories that are switched on. CShort(True) is -1, so subtracting it adds
        ' one, and Y becomes the number of text rows in each entry's block (0 to 4).
        For k = 1 To 4
            Y = Y - CShort(gintLPflg(k) > 0)
        Next k
        '1頁あたりのクラス数を取得
        NowY = WKPrnTable(0).iNum

        ' In fit-to-page or fit-to-width mode, PrnItiranSize sizes the layout from the entry count
        ' and rows per block. Otherwise the report font size is used as it is.
        If CDbl(gintPageSizeFlg) = 1 Or CDbl(gintWidthSizeFlg) = 1 Then
            Call PrnItiranSize(NowY, Y, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If

        ' A nonzero result from prnInit skips all drawing. Only the font is rebuilt at its current
        ' size.
        If prnInit(PPEV) <> 0 Then
            j = PFont.Size
            PFont = New Font(PFont.FontFamily, j, PFont.Style)
        Else

            j = PFont.Size
            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
            If CDbl(gintPageSizeFlg) = 1 Or CDbl(gintWidthSizeFlg) = 1 Then
                ' Days per page equals the usable width, after both side margins and the label
                ' column, divided by the cell pitch (label width + 2) and then by periods per day.
                ' The extra 0.001 stops a result that is just under a whole number from dropping.
                ' For example, 1000 units left, a pitch of 22 and 6 periods give 1000/22/6 = 7.58,
                ' which Int cuts to 7 days.
                gintPageYobiSu = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2.0!) / gintHour + 0.001#
            Else
                ' Outside fit mode, Int truncates so that only whole days that fit are printed.
                gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2.0!) / gintHour + 0.001#)
            End If
            ' Keeps the For Step below from being zero.
            If gintPageYobiSu = 0 Then gintPageYobiSu = 1
            If CDbl(gintPageSizeFlg) = 1 Or CDbl(gintWidthSizeFlg) = 1 Then
                ' Entries per page equals the usable height, minus three header rows and 1,
                ' divided by the block height (gintzahyoY*Y + 2). One more is subtracted for the
                ' heading row.
                gintPageClsSu = (PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * Y + 2) - 1
            Else
                gintPageClsSu = Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * Y + 2)) - 1
            End If
            If gintPageClsSu = 0 Then gintPageClsSu = 1

            ' intCRasj_FLG forces a page break at the start of every day band after the first.
            ' intZahyou_FLG marks that the first page header has been drawn.
            Dim intCRasj_FLG As Integer = 0
            Dim intZahyou_FLG As Integer = 0

            Dim strNameReyaku As String = ""
            Dim intTable As Integer
            Dim gintPrintDay As Integer
            ' The outer loop steps through day bands of gintPageYobiSu days, and each band lists
            ' all entries again from the top of a page.
            For ATama = 1 To gintDay Step gintPageYobiSu
                NowY = 0
                For intTable = 1 To WKPrnTable(0).iNum
                    o = WKPrnTable(intTable).iNum
                    NowY = NowY + 1
                    ' The first entry of the whole print draws its header straight away. Later
                    ' entries break the page when the row count passes gintPageClsSu or a new band
                    ' begins.
                    If intZahyou_FLG = 1 Then
                        If gintPageClsSu < NowY Or intCRasj_FLG = 1 Then
                            NewP = NewPage(PPEV, g)
                            ' When NewPage returns False, printing to a printer with a page range
                            ' stops once the last requested page is passed. In preview, the page
                            ' is ended without drawing more, unless the maximum page has been
                            ' reached.
                            If Not NewP AndAlso GBolPrinter AndAlso gintPrintRange = PrintRange.SomePages Then
                                If gintPrintPage > gintPrintToPage Then
                                    GoTo PrnEnd
                                End If
                            ElseIf Not NewP AndAlso Not GBolPrinter Then
                                If gintPrintPage = gintMAXPage Then
                                    GoTo PrnEnd
                                End If
                                Exit Sub
                            End If
                            ' Each new page is set up again and the font is rebuilt at the scaled
                            ' size, because earlier cells may have changed its size or style.
                            OPrnP = prnInit(PPEV)
                            If OPrnP <> 0 Then Exit Sub
                            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
                            PrintXY.X = 0
                            PrintXY.Y = 0
                            intCRasj_FLG = 0
                            NowY = 1
                            Call SubHutoAll(intTable)
                            Call prnLsnKekaRanM(PPEV, ATama, WKPrnTable(0).iNum)
                        End If
                    Else
                        intZahyou_FLG = 1
                        Call SubHutoAll(intTable)
                        Call prnLsnKekaRanM(PPEV, 1, WKPrnTable(0).iNum)
                    End If

                    ' The lesson label is drawn only on the first row of a page or on an entry
                    ' whose iCNT is 1, so repeated entries of one lesson stay blank.
                    If NowY = 1 Or WKPrnTable(intTable).iCNT = 1 Then
                        PrintXY.X = PPen.Width * 1.1!
                        j = PFont.Size
                        Select Case gintprnRYAKUM
                            Case 0
                                strNameReyaku = Trim(Lesson(o).strName)
                            Case 1
                                strNameReyaku = Trim(Lesson(o).strName1)
                            Case 2
                                strNameReyaku = Trim(Lesson(o).strName2)
                        End Select
                        ' Long names shrink the font in proportion to the name's length. For
                        ' example, a 10 pt font, 4 letters allowed and a 5-character name give 8
                        ' pt.
                        If gintLetters < Len(strNameReyaku) Then
                            PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(strNameReyaku), PFont.Style)
                        End If
                        PrintXY.Y = NowY * (gintzahyoY * Y + 2.0!) + PPen.Width * 1.1! + gintzahyoY * 2
                        PrintXY += kaishiSNG + PrintBSSize
                        g.DrawString(strNameReyaku, PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PFont = New Font(PFont.FontFamily, j, PFont.Style)
                        ' With more than one row per block, the lesson's room name is printed
                        ' under the lesson name, and it is shrunk the same way.
                        If Y > 1 Then
                            PrintXY.X = 1
                            PrintXY.Y = NowY * (gintzahyoY * Y + 2.0!) + gintzahyoY * 3 + 1 - (PFont.Size - j) * 1 + gintzahyoY * 2
                            PrintXY += kaishiSNG + PrintBSSize
                            If gintLetters < Len(Trim(Room(Lesson(o).intRoom).strName)) Then
                                PFont = New Font(PFont.FontFamily, j * gintLetters / Len(Trim(Room(Lesson(o).intRoom).strName)), PFont.Style)
                            End If
                            g.DrawString(Trim(Room(Lesson(o).intRoom).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                        PFont = New Font(PFont.FontFamily, j, PFont.Style)
                    End If

                    gintPrintDay = 0
                    ' Goes through the days of the current band and stops early at the last day,
                    ' so the final band can be narrower. gintPrintDay is the column index within
                    ' the page.
                    For intYobi = ATama To ATama + gintPageYobiSu - 1
                        Hiduke = intYobi
                        '日付が1週間範囲外の場合　ループ中止
                        If Hiduke > gintDay Then Exit For

                        gintPrintDay = gintPrintDay + 1           '印刷カウント
                        For MeisaiSu = 1 To gintHour

                            Dim lngCount As Integer
                            lngCount = (Hiduke - 1) * 8 + MeisaiSu
                            ' Fills CLT with the teacher, class, room, lesson and star flag for
                            ' this day, period and entry.
                            Call sPLSNJCRLT(Hiduke, MeisaiSu, WKPrnTable(intTable), CLT)
                            'Star
                            s = CLT.KakuFLG
                            intBI = sItteModosiTZN(add + 1, yy, 0, Hiduke, MeisaiSu, False, 0)

                            FontBI(CShort(intBI))
                            ' Each category is drawn on the block row i that gintLPflg assigns to
                            ' it, so the order of rows follows the settings.
                            For i = 1 To Y
                                '先生
                                If gintLPflg(1) = i Then
                                    ' X skips the label column and then steps by whole days
                                    ' (gintPrnHmax pitches) and by periods. For example, with a
                                    ' pitch of 22 and gintPrnHmax 6, day column 2, period 3 starts
                                    ' at 22*6 + 22*3 = 198, plus the pen width.
                                    PrintXY.X = (gintPrintDay - 1) * (gintzahyoX * gintLetters + 2.0!) * gintPrnHmax + (gintzahyoX * gintLetters + 2.0!) * MeisaiSu + PPen.Width
                                    ' Y moves down NowY whole blocks plus i-1 text rows and two
                                    ' header rows.
                                    PrintXY.Y = (NowY * (gintzahyoY * Y + 2.0!) + gintzahyoY * (i - 1)) + (PPen.Width / 1.333!) + gintzahyoY * 2
                                    PrintXY += kaishiSNG + PrintBSSize
                                    ' The star marker and the teacher's colour are set before the
                                    ' name is drawn, so the text is drawn in that colour.
                                    Call subPrnStar(g, s)
                                    Call prnTColorSet(g, CLT.intT)
                                    Select Case CDbl(gintprnRYAKU)
                                        Case 0
                                            g.DrawString(fstrMoji(Teach(CLT.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                        Case 1
                                            g.DrawString(fstrMoji(Teach(CLT.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                        Case 2
                                            g.DrawString(fstrMoji(Teach(CLT.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If

                                'クラス
                                If gintLPflg(2) = i Then
                                    PrintXY.X = (gintPrintDay - 1) * (gintzahyoX * gintLetters + 2.0!) * gintPrnHmax + (gintzahyoX * gintLetters + 2.0!) * MeisaiSu + PPen.Width
                                    PrintXY.Y = (NowY * (gintzahyoY * Y + 2.0!) + gintzahyoY * (i - 1)) + (PPen.Width / 1.333!) + gintzahyoY * 2
                                    PrintXY += kaishiSNG + PrintBSSize
                                    Call subPrnStar(g, s)
                                    Call prnCColorSet(g, CLT.intC)
                                    Select Case CDbl(gintprnRYAKU)
                                        Case 0
                                            g.DrawString(fstrMoji(Class_Renamed(CLT.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                        Case 1
                                            g.DrawString(fstrMoji(Class_Renamed(CLT.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                        Case 2
                                            g.DrawString(fstrMoji(Class_Renamed(CLT.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If

                                '教室
                                If gintLPflg(4) = i Then
                                    PrintXY.X = (gintPrintDay - 1) * (gintzahyoX * gintLetters + 2.0!) * gintPrnHmax + (gintzahyoX * gintLetters + 2.0!) * MeisaiSu + PPen.Width
                                    PrintXY.Y = (NowY * (gintzahyoY * Y + 2.0!) + gintzahyoY * (i - 1)) + (PPen.Width / 1.333!) + gintzahyoY * 2
                                    PrintXY += kaishiSNG + PrintBSSize
                                    Call subPrnStar(g, s)
                                    Call prnRColorSet(g, CLT.intR)
                                    Select Case CDbl(gintprnRYAKU)
                                        Case 0
                                            g.DrawString(fstrMoji(Room(CLT.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                        Case 1
                                            g.DrawString(fstrMoji(Room(CLT.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                        Case 2
                                            g.DrawString(fstrMoji(Room(CLT.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If

                                '授業
                                If gintLPflg(3) = i Then
                                    PrintXY.X = (gintPrintDay - 1) * (gintzahyoX * gintLetters + 2.0!) * gintPrnHmax + (gintzahyoX * gintLetters + 2.0!) * MeisaiSu + PPen.Width
                                    PrintXY.Y = (NowY * (gintzahyoY * Y + 2.0!) + gintzahyoY * (i - 1)) + (PPen.Width / 1.333!) + gintzahyoY * 2
                                    PrintXY += kaishiSNG + PrintBSSize
                                    Call subPrnStar(g, s)
                                    ' The lesson name is coloured using all four of the cell's
                                    ' identifiers together.
                                    Call prnJColorSet(g, CLT.intC, CLT.intR, CLT.intL, CLT.intT)
                                    g.DrawString(fstrMoji(CLT.sName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End If
                            Next i
                            ' Rebuilds the font with the configured bold (bit 1) and italic (bit
                            ' 2) settings, which match FontStyle.Bold and FontStyle.Italic. This
                            ' undoes whatever style FontBI applied to the cell.
                            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(1 And gstrRFontBold) Or Math.Abs(2 And gstrRFontItalic), FontStyle))
                        Next MeisaiSu
                    Next intYobi
                Next intTable
                ' Makes the first entry of the next day band start on a new page.
                intCRasj_FLG = 1
            Next ATama

PrnEnd:
            ' For a print that is not individual, the optional comment is drawn just below the
            ' last position that was written.
            If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
                PrintXY.Y = PrintXY.Y - gintzahyoY / 2 + 1 + kaishiSNG.Height + gintzahyoY * 2
                PrintXY.X = kaishiSNG.Width
                g.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
            End If
            ' Ends the document. Only a real print run, not a preview, reports completion.
            Call sEndDOC(PPEV)
            If GBolPrinter Then
                MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
            End If
        End If

        Exit Sub

Err_Renamed:
        ' Retry repeats the statement that failed. Cancel falls through and the procedure ends
        ' without finishing the document.
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case System.Windows.Forms.DialogResult.Retry
                Resume
            Case System.Windows.Forms.DialogResult.Cancel
        End Select
        If GBolPrinter Then
        End If

    End Sub


End Module
