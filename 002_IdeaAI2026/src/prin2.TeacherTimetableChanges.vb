' Prints one timetable block per teacher listed in WKintPrnOptTeach onto the page of a
' PrintPageEventArgs. For each teacher it places the block through FprnDispPage, draws a title and
' page number when the block starts a page, then the grid frame, the day headings and hour labels,
' and up to four text rows per cell in the order given by gintTPflg, followed by optional diagonal
' strokes, a totals line and an optional comment. Layout state is shared through module-level
' fields (PrintXY, PFont, PBrush, gintzahyoX/Y, gintLetters), and FprnDispPage moves the block
' origin fprny1/FPRNY/FPRNX between teachers. The hour counters cc and jcnt build up while cells
' are drawn and are cleared after each teacher's totals line. Any runtime error opens a
' Retry/Cancel dialog, where Retry re-runs the failing statement.
Imports System.Drawing.Printing
Partial Module prin2


    '先生時間割Ｃ処理
    Public Sub prnTeaKekaDispC(ByRef PPEV As PrintPageEventArgs, ByRef ViewPage As Integer)

        ' cc counts the teacher's ordinary hours and jcnt the hours counted as other; both feed
        ' the totals line and are reset after each teacher.
        Dim cc As Integer
        Dim DSG As Graphics = PPEV.Graphics 'グラフィックスオブジェクト＝PrintPageEventArgs
        Dim iRec As Integer

        Dim iL As Integer
        Dim pg As Integer

        ' Any error below jumps to prnTEACHER_Err, whose Retry choice resumes at the statement
        ' that failed.
        On Error GoTo prnTEACHER_Err

        Dim hh As Integer

        Dim i As Integer
        Dim x As Integer
        Dim y As Integer
        Dim a As Integer
        Dim FPRNX As Integer
        Dim fprny As Integer
        Dim fprny1 As Integer
        Dim h As Integer
        Dim x5 As Integer
        Dim y5 As Integer
        Dim y1 As Integer

        Dim bflg As Integer
        Dim hflg As Integer
        Dim MODIFY As Integer
        Dim strStar As Integer
        Dim stargaiji As Integer
        Dim strStarMark As String
        Dim F2Size As Single

        Dim TCZFLG As Integer
        Dim cnt As Integer

        Dim jcnt As Integer = 0

        F2Size = PFont.Size
        ' The page number drawn in the header starts at 1.
        gintPrintPage = 1
        iL = 0

        ' A True comparison is -1 in VB, so subtracting it adds one, and iL becomes the number of
        ' the four row flags that are set; e.g. gintTPflg(1..4) = 1,2,0,3 gives iL = 3, so each
        ' grid cell is three text rows tall.
        For pg = 1 To 4
            iL = iL - (gintTPflg(pg) > 0)
        Next pg

        ' Called with the per-cell row count iL before any coordinate below is computed.
        SPrnDispSize(PPEV, iL, 2)

        fprny1 = 0
        FPRNY = PPEV.PageSettings.Margins.Top
        hflg = 0

        ' Element 0 of WKintPrnOptTeach holds the count, and elements 1..count hold the Teach
        ' record indices to print.
        For hh = 1 To WKintPrnOptTeach(0).iNum

            iRec = WKintPrnOptTeach(hh).iNum

            'タイトル１行目印字
            If FprnDispPage(PPEV, iL, hh, fprny1, FPRNY, FPRNX, hflg, cc, jcnt) = 0 Then
                Exit For
            End If

            DSG = PPEV.Graphics 'グラフィックスオブジェクト＝PrintPageEventArgs
            PBrush = Brushes.Black

            If fprny1 = 0 Then

                ' The title sits one sixth of the way across, past the left margin; the margin is
                ' scaled by 0.254, the factor from hundredths of an inch to millimetres.
                PrintXY.X = (PPEV.PageBounds.Width - (PPEV.PageSettings.Margins.Left * 0.254)) / 6 + (PPEV.PageSettings.Margins.Left * 0.254)
                PrintXY.Y = FPRNY
                PrintXY += PrintBSSize

                PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style) '23

                ' The title width is estimated as size × character count × 1.1, and the font
                ' shrinks by 1% per pass until it fits between the margins; e.g. size 23 with 30
                ' characters gives 759, so against a 627 limit it shrinks to about 19.
                Do While PFont.Size * Len(gstrTitles) * 1.1 > (PPEV.PageBounds.Width - (2 * PPEV.PageSettings.Margins.Left))
                    SetPFont(New Font(PFont.FontFamily, PFont.Size * 0.99F, PFont.Style))
                Loop

                gHEADFontSize = PFont.Size

                If gintKobetu = 0 Then
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0) Then
                        DSG.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If

                ' The page number is drawn at half the body font size.
                PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio * 1 / 2, PFont.Style) '約10・5ポイント
                ' The page number is placed four fifths of the way across the width that remains
                ' after the two gintRPriterYokoyo-based margins are removed.
                PrintXY.X = (PPEV.PageBounds.Width - ((gintRPriterYokoyo / 0.254) * 2)) / 5 * 4 + ((gintRPriterYokoyo / 0.254) * 2)
                PrintXY.Y = FPRNY
                PrintXY += PrintBSSize

                If GBolPrinter = True Then
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                        DSG.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                Else
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                        DSG.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If

                ' The header takes one row height, so the frame that follows starts one row lower.
                If iL > 1 Then
                    FPRNY = CInt(FPRNY + gintzahyoY)
                Else
                    FPRNY = CInt(FPRNY + gintzahyoY)
                End If

                ' The body of the block goes back to the full font size.
                PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style) '23

            End If


            'ワクの出力部
            senDraw2(PPEV, FPRNX, FPRNY + gintzahyoY, gintPrnDmax, gintPrnHmax, gintzahyoX * gintLetters + 2, gintzahyoY * iL + 2)
            ' The frame has already been drawn with cell width gintzahyoX × gintLetters + 2 and
            ' cell height gintzahyoY × iL + 2; in gintKobetu mode the title goes one row above the
            ' block origin, outside the frame.
            If gintKobetu = 1 Then
                If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0) Then
                    PrintXY.X = FPRNX + gintzahyoX
                    PrintXY.Y = FPRNY - gintzahyoY
                    PrintXY += PrintBSSize
                    DSG.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
                '枠外に束別タイトル
            End If


            '先生時間割の共通部　印字処理
            PrintXY.X = FPRNX + gintzahyoX
            PrintXY.Y = FPRNY
            PrintXY += PrintBSSize

            ' h is an extra downward offset for cell text: when three quarters of a row exceeds
            ' the font size plus 2, text drops by a third of a row; e.g. a row of 40 with font 10
            ' gives 30 > 12, so h = 13 (13.2 rounded on assignment to Integer).
            If (gintzahyoY * 3 / 4) > (gintIFontSize * 1 + 2) Then
                h = gintzahyoY * 0.33
            Else
                h = 0
            End If


            ' The "<先生の時間割>" label needs more than 17 characters across the day columns; only in
            ' that case is X moved 9.5 units right for the name label, and otherwise the name
            ' label starts at FPRNX + gintzahyoX.
            If gintLetters * gintPrnDmax > 17 And gintNNoPage = 0 Then
                DSG.DrawString("<先生の時間割>", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = (FPRNX) + gintzahyoX * 0.5
                PrintXY.X = PrintXY.X + (gintzahyoX * 9)
                PrintXY.Y = FPRNY
                PrintXY += PrintBSSize
            End If

            ' When the label is suppressed by gintNNoPageT, full-width blanks of the same width
            ' are drawn, so the teacher name still lands 4 units to the right.
            If gintLetters * gintPrnDmax > 7 Then
                If (gintNNoPage = 0) Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
                    DSG.DrawString("先生名  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                Else
                    DSG.DrawString("　　　  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
                PrintXY.X = PrintXY.X + (gintzahyoX * 4)
            End If

            ' PBrush is set back to black after the name, so any colour chosen for the teacher
            ' does not spread to the headings.
            prnTColorSet(DSG, iRec)

            ' gintprnRYAKUM picks the full name or one of two abbreviations; any other value draws
            ' no name.
            Select Case gintprnRYAKUM
                Case prnRyaku.Zen : DSG.DrawString(Trim(Teach(iRec).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                Case prnRyaku.Ryaku1 : DSG.DrawString(Trim(Teach(iRec).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                Case prnRyaku.Ryaku2 : DSG.DrawString(Trim(Teach(iRec).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
            End Select
            PBrush = Brushes.Black

            ' Column 0 holds the hour labels, so day x starts x cell widths right of FPRNX; with
            ' more than one text row the headings sit two rows down, otherwise one row plus h.
            For x = 1 To gintPrnDmax
                PrintXY.X = (FPRNX + (x * (gintzahyoX * gintLetters + 2))) + 1
                If iL > 1 Then
                    PrintXY.Y = gintzahyoY * 2 + 2 + FPRNY
                Else
                    PrintXY.Y = gintzahyoY + 2 + FPRNY + h
                End If
                PrintXY += PrintBSSize

                Call sYoubiDate(DSG, x)

            Next x

            ' Hour row y is placed y cell heights below the heading band; e.g. gintzahyoY 20, iL
            ' 3, y = 2, h = 0 gives FPRNY + 62×2 + 40 + 1 = FPRNY + 165.
            For y = 1 To gintPrnHmax
                PrintXY.X = FPRNX + (gintzahyoX * 0.35 * gintLetters)

                If iL > 1 Then
                    PrintXY.Y = ((gintzahyoY * iL) + 2) * y + FPRNY + (gintzahyoY * 2) + 1
                Else
                    PrintXY.Y = ((gintzahyoY * iL) + 2) * y + FPRNY + gintzahyoY + 1 + h
                End If
                PrintXY += PrintBSSize
                DSG.DrawString(Trim(gstrHour(y)), PFont, PBrush, PrintXY.X, PrintXY.Y)
            Next y

            ' In this loop a is the day (column) and x is the hour (row); the heading loops above
            ' used x for days.
            For a = 1 To gintPrnDmax

                For x = 1 To gintPrnHmax
                    bflg = (((a - 1) * 8) + x)
                    ' Only the cell's first entry, IntNKJH_AR(1), is examined; an intHOPT above 29
                    ' sets MODIFY to 1, which makes every lookup below use Sentaku instead of
                    ' JUGYO.
                    If InTeach2020(iRec).DDHH(a)(x).IntNKJH_AR(1).intHOPT > 29 Then
                        MODIFY = 1
                    Else
                        MODIFY = 0
                    End If
                    ' strStar is the index into Sentaku or JUGYO, and stargaiji is the character
                    ' position checked in each CRLT's jFlg.
                    strStar = InTeach2020(iRec).DDHH(a)(x).IntNKJH_AR(1).intNum
                    stargaiji = InTeach2020(iRec).DDHH(a)(x).IntNKJH_AR(1).intKnum

                    ' A cell is drawn only when fintCMPInHnDDHH returns nonzero for the In and Hn
                    ' records of this teacher; a zero leaves the cell blank.
                    Dim intAR As Integer = fintCMPInHnDDHH(InTeach2020(iRec), HnTeach2020(iRec), a, x)
                    If intAR Then

                        ' The mark from intHOPT is drawn ahead of each text row through
                        ' subPrnStar.
                        strStarMark = fstrKakuStar(InTeach2020(iRec).DDHH(a)(x).IntNKJH_AR(1).intHOPT)

                        TCZFLG = sItteModosiTZN(MODIFY + 1, strStar, 0, a, x, False, 0)
                        FontBI(TCZFLG)


                        ' Cells with IntNumZero ≥ 1 are counted by category: Teach adds to cc and
                        ' TeachExcept to jcnt, while the small categories count only when
                        ' gintLSPCNT is 0; other cells get a "×" instead.
                        If InTeach2020(iRec).DDHH(a)(x).IntNumZero >= 1 Then
                            Select Case fintLjikanT(InTeach2020(iRec).DDHH(a)(x), iRec)
                                Case ljkn.Teach
                                    cc = cc + 1
                                Case ljkn.TeachExcept
                                    jcnt = jcnt + 1
                                Case ljkn.small : If gintLSPCNT = 0 Then cc = cc + 1
                                Case ljkn.smallexcept : If gintLSPCNT = 0 Then jcnt = jcnt + 1
                            End Select
                        Else
                            ' The "×" sits one row below the cell top and, unlike the text rows,
                            ' does not add h.
                            PrintXY.X = ((a * (gintzahyoX * gintLetters + 2)) + FPRNX + 1)
                            PrintXY.Y = ((x * ((gintzahyoY * iL) + 2)) + gintzahyoY + FPRNY + 1)
                            PrintXY += PrintBSSize
                            DSG.DrawString("×", PFont, PBrush, PrintXY.X, PrintXY.Y)

                        End If


                        ' For each text row i, whichever gintTPflg slot equals i is drawn there (1
                        ' subject, 2 class, 4 room, 3 lesson name); two slots with the same value
                        ' print over each other.
                        For i = 1 To iL

                            If gintTPflg(1) = i Then

                                ' Row i of the cell at hour x is at x cell heights + i rows + h;
                                ' e.g. row 20, iL 3, x = 1, i = 2, h = 0 gives FPRNY + 62 + 40 + 1
                                ' = FPRNY + 103.
                                PrintXY.X = (a * (gintzahyoX * gintLetters + 2)) + FPRNX + 0.5
                                PrintXY.Y = ((x * ((gintzahyoY * iL) + 2)) + (gintzahyoY * i) + FPRNY + 1) + h
                                PrintXY += PrintBSSize
                                subPrnStar(DSG, strStarMark)

                                ' With gintSenflg = 1, a selection entry is handed to subSenPRN
                                ' with slot code 2 for subject, 3 for class and 4 for room, in
                                ' place of the name drawing below.
                                If MODIFY = 1 And gintSenflg = 1 Then '  ５／２３追加　（ｻﾌﾞﾙｰﾁﾝ微調整要）
                                    subSenPRN(PPEV, gintzahyoY + 2, strStar, 2, stargaiji, 1, iRec)

                                ElseIf MODIFY = 1 Then

                                    ' A selection entry's subject row shows the Sentaku name
                                    ' itself, fitted to gintLetters by fstrMoji.
                                    prnSColorSet(DSG, strStar)
                                    Select Case gintprnRYAKU
                                        Case prnRyaku.Zen : DSG.DrawString(fstrMoji(Sentaku(strStar).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case prnRyaku.Ryaku1 : DSG.DrawString(fstrMoji(Sentaku(strStar).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case prnRyaku.Ryaku2 : DSG.DrawString(fstrMoji(Sentaku(strStar).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                Else
                                    ' An ordinary lesson takes its subject from Lesson through the
                                    ' first CRLT record of JUGYO.
                                    prnLColorSet(DSG, JUGYO(strStar).CRLT(0).intL)
                                    Select Case gintprnRYAKU
                                        Case prnRyaku.Zen : DSG.DrawString(fstrMoji(Lesson(JUGYO(strStar).CRLT(0).intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case prnRyaku.Ryaku1 : DSG.DrawString(fstrMoji(Lesson(JUGYO(strStar).CRLT(0).intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case prnRyaku.Ryaku2 : DSG.DrawString(fstrMoji(Lesson(JUGYO(strStar).CRLT(0).intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                                '１行目科目

                            End If
                            If gintTPflg(2) = i Then

                                PrintXY.X = (a * (gintzahyoX * gintLetters + 2)) + FPRNX + 0.5
                                PrintXY.Y = ((x * ((gintzahyoY * iL) + 2)) + (gintzahyoY * i) + FPRNY + 1) + h
                                PrintXY += PrintBSSize
                                subPrnStar(DSG, strStarMark)

                                If MODIFY = 1 And gintSenflg = 1 Then '  ５／２３追加　（ｻﾌﾞﾙｰﾁﾝ微調整要）
                                    subSenPRN(PPEV, gintzahyoY + 2, strStar, 3, stargaiji, 1, iRec)

                                ElseIf MODIFY = 1 Then

                                    ' Only the first CRLT entry whose teacher is this teacher and
                                    ' whose jFlg has "○" at position stargaiji is printed; with no
                                    ' match the row stays empty.
                                    For cnt = 1 To Sentaku(strStar).intCRLTMAX
                                        If Sentaku(strStar).CRLT(cnt).intT = iRec And Mid(Sentaku(strStar).CRLT(cnt).jFlg, stargaiji, 1) = "○" Then
                                            prnCColorSet(DSG, Sentaku(strStar).CRLT(cnt).intC)

                                            Select Case gintprnRYAKU
                                                Case prnRyaku.Zen : DSG.DrawString(fstrMoji(Class_Renamed(Sentaku(strStar).CRLT(cnt).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case prnRyaku.Ryaku1 : DSG.DrawString(fstrMoji(Class_Renamed(Sentaku(strStar).CRLT(cnt).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case prnRyaku.Ryaku2 : DSG.DrawString(fstrMoji(Class_Renamed(Sentaku(strStar).CRLT(cnt).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                            Exit For
                                        End If
                                    Next cnt
                                Else
                                    prnCColorSet(DSG, JUGYO(strStar).CRLT(0).intC)
                                    Select Case gintprnRYAKU
                                        Case prnRyaku.Zen : DSG.DrawString(fstrMoji(Class_Renamed(JUGYO(strStar).CRLT(0).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case prnRyaku.Ryaku1 : DSG.DrawString(fstrMoji(Class_Renamed(JUGYO(strStar).CRLT(0).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case prnRyaku.Ryaku2 : DSG.DrawString(fstrMoji(Class_Renamed(JUGYO(strStar).CRLT(0).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                            End If

                            If gintTPflg(4) = i Then

                                PrintXY.X = (a * (gintzahyoX * gintLetters + 2)) + FPRNX + 0.5
                                PrintXY.Y = ((x * ((gintzahyoY * iL) + 2)) + (gintzahyoY * i) + FPRNY + 1) + h
                                PrintXY += PrintBSSize
                                subPrnStar(DSG, strStarMark)

                                If MODIFY = 1 And gintSenflg = 1 Then '  ５／２３追加　（ｻﾌﾞﾙｰﾁﾝ微調整要　文字位置）
                                    subSenPRN(PPEV, gintzahyoY + 2, strStar, 4, stargaiji, 1, iRec)

                                ElseIf MODIFY = 1 Then

                                    For cnt = 1 To Sentaku(strStar).intCRLTMAX
                                        If Sentaku(strStar).CRLT(cnt).intT = iRec And Mid(Sentaku(strStar).CRLT(cnt).jFlg, stargaiji, 1) = "○" Then
                                            prnRColorSet(DSG, Sentaku(strStar).CRLT(cnt).intR)

                                            Select Case gintprnRYAKU
                                                Case prnRyaku.Zen : DSG.DrawString(fstrMoji(Room(Sentaku(strStar).CRLT(cnt).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case prnRyaku.Ryaku1 : DSG.DrawString(fstrMoji(Room(Sentaku(strStar).CRLT(cnt).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case prnRyaku.Ryaku2 : DSG.DrawString(fstrMoji(Room(Sentaku(strStar).CRLT(cnt).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                            Exit For
                                        End If
                                    Next cnt

                                Else
                                    prnRColorSet(DSG, JUGYO(strStar).CRLT(0).intR)
                                    Select Case gintprnRYAKU
                                        Case prnRyaku.Zen : DSG.DrawString(fstrMoji(Room(JUGYO(strStar).CRLT(0).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case prnRyaku.Ryaku1 : DSG.DrawString(fstrMoji(Room(JUGYO(strStar).CRLT(0).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case prnRyaku.Ryaku2 : DSG.DrawString(fstrMoji(Room(JUGYO(strStar).CRLT(0).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                            End If

                            ' The lesson-name row has no subSenPRN branch, so selection entries
                            ' always use JName of the matching CRLT.
                            If gintTPflg(3) = i Then

                                PrintXY.X = (a * (gintzahyoX * gintLetters + 2)) + FPRNX + 0.5
                                PrintXY.Y = ((x * ((gintzahyoY * iL) + 2)) + (gintzahyoY * i) + FPRNY + 1) + h

                                PrintXY += PrintBSSize

                                subPrnStar(DSG, strStarMark)

                                If MODIFY = 1 Then

                                    For cnt = 1 To Sentaku(strStar).intCRLTMAX
                                        If Sentaku(strStar).CRLT(cnt).intT = iRec And Mid(Sentaku(strStar).CRLT(cnt).jFlg, stargaiji, 1) = "○" Then
                                            prnJColorSet(DSG, Sentaku(strStar).CRLT(cnt).intC, Sentaku(strStar).CRLT(cnt).intR, Sentaku(strStar).CRLT(cnt).intL, Sentaku(strStar).CRLT(cnt).intT)
                                            DSG.DrawString(fstrMoji(Sentaku(strStar).JName(cnt), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Exit For
                                        End If
                                    Next cnt

                                Else
                                    prnJColorSet(DSG, JUGYO(strStar).CRLT(0).intC, JUGYO(strStar).CRLT(0).intR, JUGYO(strStar).CRLT(0).intL, JUGYO(strStar).CRLT(0).intT)
                                    DSG.DrawString(fstrMoji(JUGYO(strStar).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End If

                            End If

                        Next i

                        ' SizeInPoints keeps the current size and drops the bold or italic style
                        ' set for this cell.
                        SetPFont(New Font(PFont.FontFamily, PFont.SizeInPoints, FontStyle.Regular))

                    End If
                Next x
            Next a

            ' Here y is the day and x the hour; a stroke runs from the cell's top-left to its
            ' bottom-right when the teacher's iNM value is above 89 or is 0, and the loop reuses a
            ' as the left X.
            If gintPrintNaname = 0 Then
                For y = 1 To gintPrnDmax
                    For x = 1 To gintPrnHmax
                        bflg = (((y - 1) * 8) + x)
                        If (Teach(iRec).iOPT.iNM(y, x) > 89 Or Teach(iRec).iOPT.iNM(y, x) = 0) Or bflg = 0 Then
                            a = CInt(((gintzahyoX * gintLetters + 2) * y) + FPRNX)
                            x5 = CInt((y + 1) * (gintzahyoX * gintLetters + 2) + FPRNX)
                            y5 = CInt(FPRNY + gintzahyoY + (x * ((gintzahyoY * iL) + 2)))
                            y1 = CInt(FPRNY + gintzahyoY + ((x + 1) * ((gintzahyoY * iL) + 2)))
                            DSG.DrawLine(PPen, a, y5, x5, y1)
                        End If
                    Next x
                Next y
            End If


            ' The frame is drawn a second time after the contents and diagonals, so its lines lie
            ' on top of them.
            senDraw2(PPEV, FPRNX, FPRNY + gintzahyoY, gintPrnDmax, gintPrnHmax, gintzahyoX * gintLetters + 2, gintzahyoY * iL + 2)

            gBakFontSize = PFont.Size

            PFont = New Font(PFont.FontFamily, gHEADFontSize, PFont.Style)

            PrintXY.X = FPRNX + gintzahyoX
            ' The totals line sits one cell height below the last hour row.
            PrintXY.Y = ((gintPrnHmax + 1) * (((gintzahyoY * iL) + 2)) + gintzahyoY + FPRNY + 1)
            PrintXY += PrintBSSize
            If gintNNoPage = 0 Then
                DSG.DrawString("合計", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
            PrintXY.X = FPRNX + (gintzahyoX * 4)
            PrintXY.Y = ((gintPrnHmax + 1) * ((gintzahyoY * iL) + 2)) + gintzahyoY + FPRNY + 1
            PrintXY += PrintBSSize
            ' With no other hours only cc is shown, and otherwise both counts; with gintNNoPage
            ' set a blank is drawn instead.
            If jcnt = 0 Then
                If gintNNoPage = 0 Then
                    DSG.DrawString(cc & " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
                Else
                    DSG.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
            Else
                If gintNNoPage = 0 Then
                    DSG.DrawString(cc & " 時間　＋他　" & jcnt & " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
                Else
                    DSG.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
            End If

            ' Comment handling: with gintKobetu = 1 and gintCMTFlg = 1 control falls through to
            ' aaa, so each teacher gets the comment; with gintKobetu = 0 only the last teacher, or
            ' every gintPrintNPP-th teacher when gintPageSizeFlg = 1, reaches aaa; every other
            ' case jumps to BBBB and skips it.
            If gintKobetu = 1 And gintCMTFlg = 1 Then

            ElseIf gintKobetu = 0 And gintCMTFlg = 1 Then

                If (hh <> WKintPrnOptTeach(0).iNum) Then
                    If gintPageSizeFlg = 1 Then
                        If hh Mod gintPrintNPP = 0 Then
                            GoTo aaa
                        End If
                    End If
                    GoTo bbb
                End If
            Else
bbb:
                GoTo BBBB
            End If
aaa:
            ''' 20191218 コメント
            PrintXY.X = FPRNX + gintzahyoX
            PrintXY.Y = ((gintPrnHmax + 1) * ((gintzahyoY * iL) + 2)) + (gintzahyoY * 2) + FPRNY + 1
            PrintXY += PrintBSSize

            ' In shared mode X starts from kaishiSNG.Width, and with more than one teacher per
            ' page the comment drops one more row.
            If gintKobetu = 0 And gintCMTFlg = 1 Then
                PrintXY.X = kaishiSNG.Width + gintzahyoX
                If gintPrintNPP > 1 Then
                    PrintXY.Y = ((gintPrnHmax + 1) * ((gintzahyoY * iL) + 2)) + (gintzahyoY * 3) + FPRNY + 1
                Else
                    PrintXY.Y = ((gintPrnHmax + 1) * ((gintzahyoY * iL) + 2)) + (gintzahyoY * 2) + FPRNY + 1
                End If
                PrintXY += PrintBSSize
            End If

            PBrush = System.Drawing.Brushes.Black '20211019追加

            ' The comment is drawn with a fixed black brush, whatever brush was set before.
            DSG.DrawString(gstrCMT, PFont, System.Drawing.Brushes.Black, PrintXY.X, PrintXY.Y)

BBBB:
            PFont = New Font(PFont.FontFamily, gBakFontSize, PFont.Style) ''6倍数 Pfont  9→7.2太くなるの対策
            jcnt = 0
            cc = 0

        Next hh

        ' sEndDOC runs once, after the teacher loop has finished or been stopped by FprnDispPage.
        Call sEndDOC(PPEV)

        ' The completion message is shown only when GBolPrinter is True.
        If GBolPrinter = True Then
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If


        Exit Sub

'エラー部-----------------------------------------------------------------------------------------------

prnTEACHER_Err:
        ' Cancel goes to prnTEACHER_Err3, which leaves the routine; Retry uses Resume to run the
        ' failing statement again, with every variable as it was.
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case DialogResult.Cancel
                GoTo prnTEACHER_Err3            '処理中止
            Case DialogResult.Retry
                Resume '処理を再試行
        End Select

Exit_prnTEACHER_L:
        Exit Sub

prnTEACHER_Err3:
        If GBolPrinter = True Then
            GoTo Exit_prnTEACHER_L
        End If

    End Sub

End Module
