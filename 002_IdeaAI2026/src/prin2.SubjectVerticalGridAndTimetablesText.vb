' Produces subject timetables in two forms: a printed page of a grid with one row per day and
' period, and a comma-separated text export with one block per selected subject. Both read the
' selection list WKintPrnOptLesson, whose element 0 holds the count and whose elements 1 onward
' hold subject numbers. The print routine draws the grid, title, page number and row labels on one
' page per call, starting at day Youbi. It relies on module state (PFont, PrintXY, kaishiSNG,
' PrintBSSize, the layout globals) set by other code, and it changes PFont's size while it runs.
' The export routine asks for a path and writes each subject's periods as up to four lines per
' period, ordered by gintLPflg.
Option Strict Off
Option Explicit On

Partial Module prin2
    ''' <summary>
    ''' Draws one page of the grid. Youbi is the absolute index of the first day on this page, and
    ''' each hour row is one cell whose height grows with the number of enabled line kinds.
    ''' </summary>
    Private Sub prnLsnKekaRanTM(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef Youbi As Integer)
        Dim oGr1 As System.Drawing.Graphics = PPEV.Graphics
        Dim intzahyoY As Integer
        Dim intPageKousu As Integer
        Dim lopY, lopX, i, intObiNo As Integer

        i = 0

        ' i counts how many of the four line kinds have a non-zero gintLPflg. It sets each cell's
        ' height to gintzahyoY*i+2 and picks the label layout further down.
        For lopX = 1 To 4
            If gintLPflg(lopX) > 0 Then
                i = i + 1
            End If
        Next lopX

        ' Subtracting a Boolean adds 1 when there is a remainder, because True is -1. This gives
        ' the page count rounded up: 7 items at 3 per page gives Int(2.33)=2, minus True, which is
        ' 3.
        intzahyoY = Int(WKintPrnOptLesson(0).iNum / gintPageClsSu) - (WKintPrnOptLesson(0).iNum Mod gintPageClsSu > 0)
        If gintPageClsSu <= WKintPrnOptLesson(0).iNum Then
            ' A page number that is not a multiple of the page count gets a full page. Otherwise
            ' the remainder is used: with 7 items, 3 per page and 3 pages, page 3 gets 7 Mod 3 =
            ' 1, and an exact split falls back to the full 3.
            If gintPrintPage Mod intzahyoY <> 0 Then
                intPageKousu = gintPageClsSu
            Else
                intPageKousu = WKintPrnOptLesson(0).iNum Mod gintPageClsSu
                If intPageKousu = 0 Then intPageKousu = gintPageClsSu
            End If
        Else
            intPageKousu = WKintPrnOptLesson(0).iNum
        End If

        ' Draws the grid lines. The cell width is the label width for gintLetters characters, and
        ' the cell height is the stacked height for i line kinds.
        Call SenDraw4(PPEV, kaishiSNG.Width, kaishiSNG.Height + gintzahyoY * 2, gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * i + 2, gintPageYobiSu, intPageKousu)

        PrintXY.X = gintzahyoX * 2
        PrintXY.Y = 0
        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
        gBakFontSize = PFont.Size
        ' Shrinks the font by 20% per pass until the estimated title width (size times the length
        ' plus 12) fits within 80% of the page width. The original size is kept in gBakFontSize so
        ' it can be restored afterwards.
        Do While PFont.Size * (Len(gstrTitles) + 12) * 1 > PPEV.PageBounds.Width * 0.8
            SetPFont(New Font(PFont.FontFamily, PFont.Size * 0.8F, PFont.Style))
        Loop
        gHEADFontSize = PFont.Size
        PrintXY.Y = PrintXY.Y - gintzahyoY
        ' When gintNNoPage is 0 the title gets the fixed heading prefix. Otherwise the bare title
        ' is drawn only if gintNNoPageN is set.
        If gintNNoPage = 0 Then
            oGr1.DrawString("＜科目の授業一覧＞    " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        ElseIf gintNNoPage <> 0 And gintNNoPageN <> 0 Then
            oGr1.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If

        ' Places the page number four fifths of the way across the width left after taking off
        ' twice the scaled margin gintRPriterYokoyo, then adds the margin back.
        PrintXY.X = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2) / 5 * 4 + gintRPriterYokoyo / 0.254 * 2
        PrintXY.Y = 0
        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
        If GBolPrinter = True Then  '20040529 start
            ' And binds tighter than Or. The number is printed when gintNNoPage is 0, or when it
            ' is non-zero and gintNNoPageP is also set.
            If gintNNoPage = 0 Or gintNNoPage <> 0 And gintNNoPageP <> 0 Then
                oGr1.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        Else
            If gintNNoPage = 0 Or gintNNoPage <> 0 And gintNNoPageP <> 0 Then
                oGr1.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        End If ' 20040528 end
        ' Restores the body font size after the header, which may have been drawn smaller.
        SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))

        PrintXY.X = 0
        ' With more than one line kind the column heading sits one row lower, leaving room for the
        ' extra header row.
        If i > 1 Then
            PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
        Else
            PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
        End If
        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
        If gintLetters > 2 Then
            SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
            If gintNNoPage = 0 Or gintNNoPage <> 0 And gintNNoPageT <> 0 Then
                oGr1.DrawString("科目名", PFont, PBrush, PrintXY.X, PrintXY.Y)
            Else
                oGr1.DrawString("　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
            SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
        End If
        ' Stops early once the absolute day index passes gintDay, so the last page can hold fewer
        ' days than gintPageYobiSu.
        For lopY = 1 To gintPageYobiSu
            If lopY + Youbi - 1 > gintDay Then Exit For
            For lopX = 1 To gintHour
                If i > 1 Then
                    ' The row top is ((day-1)*gintHour + hour) cell heights plus a header offset.
                    ' For example, with gintzahyoY=20 and i=2 the cell is 42, so with 6 hours the
                    ' first hour of the second day sits at 7*42+40, plus twice the pen width.
                    PrintXY.Y = (lopY - 1) * gintHour * (gintzahyoY * i + 2) + lopX * (gintzahyoY * i + 2) + gintzahyoY * 2 + PPen.Width * 2
                Else
                    PrintXY.Y = (lopY - 1) * gintHour * (gintzahyoY * i + 2) + lopX * (gintzahyoY * i + 2) + gintzahyoY + PPen.Width * 2
                End If
                ' In band mode each row is labelled only with its band number from gintobiNum, and
                ' empty bands (0) get no label.
                If gintOBIFLG > 0 Then
                    intObiNo = gintobiNum(Youbi + lopY - 1, lopX)
                    If intObiNo > 0 Then
                        ' 20031119
                        PrintXY.X = PFont.Size
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        oGr1.DrawString(intObiNo, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                Else
                    If i > 1 Then
                        ' 20031119
                        PrintXY.X = PPen.Width
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        ' sYoubiDate draws the day label at the current PrintXY. The hour name
                        ' then goes one row lower and gintLetters characters to the right, inside
                        ' the same stacked cell.
                        sYoubiDate(oGr1, lopY + Youbi - 1)
                        PrintXY.X = 1 + PFont.Size * gintLetters
                        PrintXY.Y = (lopY - 1) * gintHour * (gintzahyoY * i + 2) + lopX * (gintzahyoY * i + 2) + gintzahyoY * 3 + PPen.Width
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        oGr1.DrawString(Trim(gstrHour(lopX)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        PrintXY.Y = (lopY - 1) * gintHour * (gintzahyoY * i + 2) + lopX * (gintzahyoY * i + 2) + gintzahyoY * 2 + PPen.Width * 2
                        ' 20031119
                        PrintXY.X = PPen.Width
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        ' With a single line kind the day text and the trimmed hour name are
                        ' joined into one label on the cell's line.
                        oGr1.DrawString(fstrMoji(gstrDay(lopY + Youbi - 1), gintLetters - 1, 1) & Trim(gstrHour(lopX)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Exports the selected subjects' timetables to a text file. VB WriteLine writes quoted,
    ''' comma-separated fields, so each call becomes one CSV-style record.
    ''' </summary>
    Public Sub prnLsnKekaDispF()

        Const intFIL As Integer = -8
        Dim Gakka As String
        Dim mypath As String
        mypath = "科目時間割.txt"
        ' An empty path from the chooser means the user cancelled, and nothing is written.
        mypath = fstrGetPathName(intFIL, mypath)
        If mypath = "" Then Exit Sub

        ' A character setting of 6 is stored as 99 in intLetters, and any other value is copied
        ' unchanged.
        If gintCLetters = 6 Then
            intLetters = 99
        Else
            intLetters = gintCLetters
        End If
        Dim i, lopX, lopX1, lopY, j, Hour As Integer
        Gakka = mypath
        Dim kamokuNo As Integer
        Dim intFileD As Integer

        intFileD = FreeFile()
        On Error GoTo ErrPrintSAve
        FileOpen(intFileD, Gakka, OpenMode.Output)

        'ヘッダーを押す
        WriteLine(intFileD, "＜科目の授業時間割＞")

        ' Four per-period buffers, indexed by day from 1, hold the four text kinds for the current
        ' period across all days.
        Dim kekLForH(16) As String
        Dim kekLSForH(16) As String
        Dim kekLJForH(16) As String
        Dim kekLTForH(16) As String
        ' The day header always writes Daily(1) to Daily(12). Entries beyond gintDay keep the text
        ' from an earlier subject or stay empty.
        Dim Daily() As String = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        Dim TExam As Integer = 0

        If WKintPrnOptLesson(0).iNum > 0 Then
            For i = 1 To WKintPrnOptLesson(0).iNum
                kamokuNo = WKintPrnOptLesson(i).iNum
                ' Only subjects whose print option FLG is 1 are exported. Others in the selection
                ' list are skipped silently.
                If gintPrnOptLesson(kamokuNo).FLG = 1 Then
                    TExam = 0
                    WriteLine(intFileD, " ")
                    WriteLine(intFileD, "科目名", " " & Trim(Lesson(kamokuNo).strName))
                    For lopX = 1 To gintDay
                        If gintCSVDATE = 1 Then
                            Daily(lopX) = gstrCSVDATE(lopX)
                        Else
                            Daily(lopX) = gstrDay(lopX)
                        End If
                    Next lopX
                    WriteLine(intFileD, " ", Daily(1), Daily(2), Daily(3), Daily(4), Daily(5), Daily(6), Daily(7), Daily(8), Daily(9), Daily(10), Daily(11), Daily(12))

                    For Hour = 1 To gintHour
                        ' The buffers are cleared for each period so days beyond gintDay print as
                        ' empty fields rather than the previous period's text.
                        Array.Clear(kekLForH, 0, kekLForH.Length)
                        Array.Clear(kekLJForH, 0, kekLJForH.Length)
                        Array.Clear(kekLSForH, 0, kekLSForH.Length)
                        Array.Clear(kekLTForH, 0, kekLTForH.Length)
                        For lopY = 1 To gintDay
                            lopX1 = (lopY - 1) * 8 + Hour
                            With InLesson2020(kamokuNo).DDHH(lopY)(Hour)
                                ' TExam counts the day/period slots with IntNumZero of at least 1.
                                ' It becomes this subject's total-hours line.
                                If .IntNumZero >= 1 Then TExam = TExam + 1
                                ' The intHOPT of the slot's first entry picks the formatter
                                ' family. Values below 29 use the fstrJ* functions, and the others
                                ' use fstrS* with the subject number and 3.
                                If InLesson2020(kamokuNo).DDHH(lopY)(Hour).IntNKJH_AR(1).intHOPT < 29 Then
                                    kekLForH(lopY) = fstrJR(InLesson2020(kamokuNo).DDHH(lopY)(Hour))
                                    kekLJForH(lopY) = fstrJC(InLesson2020(kamokuNo).DDHH(lopY)(Hour))
                                    kekLTForH(lopY) = fstrJT(InLesson2020(kamokuNo).DDHH(lopY)(Hour))
                                    kekLSForH(lopY) = fstrJJ(InLesson2020(kamokuNo).DDHH(lopY)(Hour))
                                Else
                                    kekLForH(lopY) = fstrSR(InLesson2020(kamokuNo).DDHH(lopY)(Hour), kamokuNo, 3)
                                    kekLJForH(lopY) = fstrSC(InLesson2020(kamokuNo).DDHH(lopY)(Hour), kamokuNo, 3)
                                    kekLTForH(lopY) = fstrST(InLesson2020(kamokuNo).DDHH(lopY)(Hour), kamokuNo, 3)
                                    kekLSForH(lopY) = fstrSS(InLesson2020(kamokuNo).DDHH(lopY)(Hour), kamokuNo, 3, True)
                                End If
                            End With
                        Next lopY
                        ' Writes the line kinds in the order given by their gintLPflg value 1 to
                        ' 4, and a kind whose flag is 0 is left out. For example, flags (2,1,0,3)
                        ' write the fstrJC row first, then the fstrJT row, then the fstrJJ row.
                        For j = 1 To 4
                            If gintLPflg(1) = j Then
                                If j = 1 Then
                                    ' Write appends a field followed by a separator without ending
                                    ' the line. The hour name (or a blank on later positions)
                                    ' therefore becomes the first field of the row that follows.
                                    Write(intFileD, gstrHour(Hour))
                                Else
                                    Write(intFileD, " ")
                                End If
                                WriteLine(intFileD, kekLTForH(1), kekLTForH(2), kekLTForH(3), kekLTForH(4), kekLTForH(5), kekLTForH(6), kekLTForH(7), kekLTForH(8), kekLTForH(9), kekLTForH(10), kekLTForH(11), kekLTForH(12))
                            End If
                            If gintLPflg(2) = j Then
                                If j = 1 Then
                                    Write(intFileD, gstrHour(Hour))
                                Else
                                    Write(intFileD, " ")
                                End If
                                WriteLine(intFileD, kekLJForH(1), kekLJForH(2), kekLJForH(3), kekLJForH(4), kekLJForH(5), kekLJForH(6), kekLJForH(7), kekLJForH(8), kekLJForH(9), kekLJForH(10), kekLJForH(11), kekLJForH(12))
                            End If
                            If gintLPflg(4) = j Then
                                If j = 1 Then
                                    Write(intFileD, gstrHour(Hour))
                                Else
                                    Write(intFileD, " ")
                                End If
                                WriteLine(intFileD, kekLForH(1), kekLForH(2), kekLForH(3), kekLForH(4), kekLForH(5), kekLForH(6), kekLForH(7), kekLForH(8), kekLForH(9), kekLForH(10), kekLForH(11), kekLForH(12))
                            End If
                            If gintLPflg(3) = j Then
                                If j = 1 Then
                                    Write(intFileD, gstrHour(Hour))
                                Else
                                    Write(intFileD, " ")
                                End If
                                WriteLine(intFileD, kekLSForH(1), kekLSForH(2), kekLSForH(3), kekLSForH(4), kekLSForH(5), kekLSForH(6), kekLSForH(7), kekLSForH(8), kekLSForH(9), kekLSForH(10), kekLSForH(11), kekLSForH(12))
                            End If
                        Next j
                    Next Hour
                    WriteLine(intFileD, "合計時間", TExam, " 時間")
                    TExam = 0
                End If
            Next i
        End If

        ' 印刷終了時、ダイヤログ表示(必要な時"True")
        FileClose(intFileD)
        ' The completion dialog appears only when GBolTextFile is set. On success the file is
        ' already closed at this point.
        If GBolTextFile = True Then MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        Exit Sub
ErrPrintSAve:
        ' Maps common VB file error numbers to messages. For write-protect (70) and
        ' drive-not-ready (68, 71) errors, Retry uses Resume to run the failing statement again.
        Select Case Err.Number
            Case 53
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 55
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 57
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 61
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 70
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = DialogResult.Retry Then
                    Resume
                End If
            Case 68, 71
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = DialogResult.Retry Then
                    Resume
                End If
            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
        ' Clears the active error so the handler can be left. Resume Next then stops a second
        ' failure in the final FileClose from raising.
        On Error GoTo -1
        On Error Resume Next
        FileClose(intFileD)
        Exit Sub

    End Sub

End Module
