' Draws class timetables onto one print page. For each class listed in WKintPrnOptClass it draws a
' header, a grid of days by periods, and up to four text rows per cell, whose order is set by
' gintCPflg. It then draws a total and an optional comment. FprnDispPage places each class before
' it is drawn and can stop the class loop, and sEndDOC runs once after the loop. Every text call
' takes its position from the shared PrintXY plus PrintBSSize, and its look from the shared PFont
' and PBrush, so each step sets or restores these before drawing.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module prin

    ''' <summary>
    ''' WKintPrnOptClass(0).iNum holds the class count, and entries 1 to that count hold the class
    ''' indexes to draw. Within a cell, the day and period pick entries in InClass2020, and those
    ''' point into the JUGYO or Sentaku tables of Define, which supply the lesson, teacher, room and
    ''' name text.
    ''' </summary>
    Public Sub prnClsKekaDisp(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, _
                              ByRef ViewPage As Integer)

        ' Any runtime error while drawing jumps to cError, which lets the user retry the failing
        ' statement or cancel.
        On Error GoTo cError

        Dim i As Graphics, tmp As Single, mojiretu As String, str1 As String
        Dim OX As Integer, OY As Integer, ii As Integer, iw As Integer
        Dim texs As SizeF
        Dim md As Integer, kkk As Integer
        Dim hosei As Integer
        Dim keka As Integer
        Dim showPage As Integer
        Dim u As Integer, j As Integer, k As Integer, x As Integer, c As Integer
        Dim kanram As Integer
        Dim max1 As Integer
        Dim a As Integer
        Dim cyou As String
        Dim aa As Integer
        Dim bb As Integer
        Dim jj As Integer
        Dim intD As Integer
        Dim intT As Integer
        Dim SihaTp As Integer
        Dim kk As Integer
        Dim pageFlg As Integer

        Dim YOu As Integer
        Dim RD As Integer
        Dim j0 As Integer
        Dim YOubi As String
        Dim W季 As Integer
        Dim x0 As Integer
        Dim x1 As Integer
        Dim Yos As Integer
        Dim Yosi As Integer
        Dim KnowLetters As Integer
        Dim DTU As Integer
        Dim tmpFontSize As Single
        Dim cnt() As Integer
        Dim rtval As Integer

        tmpFontSize = PFont.Size '印字フォントサイズ保存

        ' Reset to 1 at the start of each call, before the header draws it as the page label.
        gintPrintPage = 1

        ' num is the number of text rows per cell. The loop counts how many of gintCPflg(1..4) are
        ' positive, because a True comparison in VB is -1, so multiplying it by -1 adds 1. For
        ' example, flags 1, 2, 0, 3 give num = 3.
        Dim num As Integer 'ページあたり行数 ３がデフォルト
        num = 0
        For k = 1 To 4
            num = num + (gintCPflg(k) > 0) * -1
        Next
        Call SPrnDispSize(PPEV, num, 2)

        'ビュー上のスタート位置 すべて０から始まる
        Dim iyPP As Integer
        Dim ix As Integer
        ' iy starts at the top margin while ix and iyPP start at 0. Drawing for each class uses
        ' whatever these hold after FprnDispPage returns.
        Dim iy As Integer = PPEV.PageSettings.Margins.Top

        '20140512
        Dim X_ As Integer
        Dim Y_ As Integer
        Dim AP As Integer
        Dim AT0 As Integer
        Dim A1 As Integer
        Dim A2 As Integer
        Dim l0 As Integer
        Dim ap0 As Integer
        Dim K0 As Integer
        Dim ybase As Integer

        ' When no class is listed, nothing is drawn, but sEndDOC and the end message below still
        ' run.
        If WKintPrnOptClass(0).iNum > 0 Then

            '授業1 繰り返し
            For c = 1 To WKintPrnOptClass(0).iNum 'クラスの回数
                kanram = WKintPrnOptClass(c).iNum

                'ページ改ページを加味したループ
                md = FprnDispPage(PPEV, num, c, iyPP, iy, ix, X_, keka, Y_)
                If md = 0 Then
                    Exit For
                End If

                i = PPEV.Graphics

                PBrush = Brushes.Black
                ' The title and page label are drawn only when iyPP is 0 after positioning, and
                ' only then does iy move down one row for them.
                If iyPP = 0 Then
                    ' The title X is one sixth of the page width less 0.254 times the left margin,
                    ' plus that same product. For example, a width of 827 and a margin of 100 give
                    ' (827 - 25.4) / 6 + 25.4 ≈ 159.
                    PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 6 + _
                                           PPEV.PageSettings.Margins.Left * 0.254
                    PrintXY.Y = iy
                    PrintXY = PrintXY + PrintBSSize


                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
                    ' The font shrinks by 1% per pass until its estimated title width (size ×
                    ' characters × 1.1) fits the page width less twice the left margin. For
                    ' example, 20 characters with 627 units free shrink a size of 36 until it
                    ' drops below about 28.5. An empty title skips the loop.
                    Do While PFont.Size * Len(gstrTitles) * 1.1 > PPEV.PageBounds.Width - 2 * PPEV.PageSettings.Margins.Left
                        SetPFont(New Font(PFont.FontFamily, PFont.Size * 0.99F, PFont.Style))
                    Loop
                    ' The fitted title size is kept so the total and comment lines can reuse it
                    ' later.
                    gHEADFontSize = PFont.Size
                    ' In the combined layout (gintKobetu = 0) the title is drawn here. In the
                    ' per-class layout it is drawn beside each grid instead.
                    If gintKobetu = 0 Then
                        If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0) Then
                            i.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    End If
                    ' The page label uses half the body font size and sits four fifths of the way
                    ' across the page.
                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio * 0.5F, PFont.Style)
                    PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5 * 4 + _
                                           PPEV.PageSettings.Margins.Left * 0.254
                    PrintXY.Y = iy
                    PrintXY = PrintXY + PrintBSSize


                    ' Both branches draw the same label, so only the gintNNoPage and gintNNoPageP
                    ' flags decide whether it appears.
                    If GBolPrinter = True Then
                        If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                            i.DrawString(gintPrintPage & "ページ", PFont, PBrush, _
                                        PrintXY.X, PrintXY.Y)
                        End If
                    Else
                        If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                            i.DrawString(gintPrintPage & "ページ", PFont, PBrush, _
                            PrintXY.X, PrintXY.Y)
                        End If
                    End If
                    If num > 1 Then
                        iy = iy + gintzahyoY '20140516
                    Else 'num = 1
                        iy = iy + gintzahyoY
                    End If
                    ' Restores the full body font after the half-size page label.
                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
                End If


                ' The grid is drawn one row below iy, with cell width gintzahyoX * gintLetters + 2
                ' and cell height gintzahyoY * num + 2. All text positions below use these same
                ' pitches, so a change here must be matched there.
                senDraw2(PPEV, _
                         ix + PPen.Width, iy + gintzahyoY, _
                         Define.gintDay, Define.gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * num + 2)

                'クラス別印刷
                If gintKobetu = 1 And (gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0)) Then

                    PrintXY.X = ix + gintzahyoX
                    PrintXY.Y = iy - gintzahyoY
                    PrintXY = PrintXY + PrintBSSize

                    '20140404
                    i.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
                PrintXY.X = ix + gintzahyoX
                PrintXY.Y = iy
                PrintXY = PrintXY + PrintBSSize
                Dim yk As Integer
                ' yk adds a third of a row of top space when the row is roomy enough for the font.
                ' For example, gintzahyoY = 30 and gintIFontSize = 10 give 22.5 > 12, so yk = 10
                ' after 9.9 is rounded to an Integer. A font size of 25 gives yk = 0.
                If gintzahyoY * 0.75 > gintIFontSize * 1 + 2 Then
                    yk = gintzahyoY * 0.33
                Else
                    yk = 0
                End If
                ' The heading shows only when gintLetters × gintDay exceeds 17, for example 3
                ' letters × 6 days = 18, and only when gintNNoPage is 0. X then moves to 9.5 units
                ' of gintzahyoX past ix.
                If gintLetters * Define.gintDay > 17 And gintNNoPage = 0 Then  'if Interrupt
                    i.DrawString("<クラスの時間割>", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    PrintXY.X = ix + gintzahyoX * 1 / 2
                    PrintXY.X = PrintXY.X + gintzahyoX * 9
                    PrintXY = PrintXY + PrintBSSize
                End If

                ' Above a product of 7, a label slot four gintzahyoX wide precedes the class name.
                ' When the flags hide the label, full-width spaces are drawn instead, and X still
                ' advances, so the name stays in the same place.
                If gintLetters * Define.gintDay > 7 Then  'if Interrupt
                    If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
                        i.DrawString("クラス名  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        i.DrawString("　　　　  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                    PrintXY.X = PrintXY.X + (gintzahyoX * 4)

                End If

                ' PBrush is reset to black right after the class name, so the colour set for the
                ' name does not reach the day labels.
                Call prnCColorSet(i, kanram)

                'クラス表示
                Select Case gintprnRYAKUM

                    Case 0 '正式名称
                        i.DrawString(Trim(Define.Class_Renamed(kanram).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    Case 1 '省略名称１
                        i.DrawString(Trim(Define.Class_Renamed(kanram).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    Case 2 '省略名称２
                        i.DrawString(Trim(Define.Class_Renamed(kanram).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)

                End Select 'クラス表示
                PBrush = Brushes.Black

                '曜日表示
                For iw = 1 To Define.gintDay
                    ' Day iw sits in column iw, because column 0 holds the period labels. For
                    ' example, gintzahyoX = 10 and gintLetters = 3 give a cell width of 32, so day
                    ' 2 starts at ix + 65.
                    PrintXY.X = ix + iw * (gintzahyoX * gintLetters + 2) + 1  '罫線がかくれないよう１ミリ右に
                    If num > 1 Then
                        PrintXY.Y = gintzahyoY * 2 + 2 + iy
                    Else
                        PrintXY.Y = gintzahyoY + 2 + iy + yk
                    End If
                    PrintXY = PrintXY + PrintBSSize
                    sYoubiDate(i, iw)

                Next

                '時限表示
                For ii = 1 To Define.gintHour
                    ' Period labels sit inside column 0. Their Y is ii cell heights down, plus one
                    ' or two header rows. For example, gintzahyoY = 20 and num = 3 give a cell
                    ' height of 62, so period 2 sits at iy + 124 + 40 + 1.
                    PrintXY.X = ix + gintzahyoX * 0.35 * gintLetters
                    If num > 1 Then
                        PrintXY.Y = ((gintzahyoY * num) + 2) * ii + iy + gintzahyoY * 2 + 1
                    Else
                        PrintXY.Y = ((gintzahyoY * num) + 2) * ii + iy + gintzahyoY + 1 + yk
                    End If
                    PrintXY = PrintXY + PrintBSSize
                    i.DrawString(Trim(Define.gstrHour(ii)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                Next

                'マトリクス
                For iw = 1 To Define.gintDay
                    For ii = 1 To Define.gintHour
                        YOu = (iw - 1) * 8 + ii
                        ' keka counts the cells whose IntNumZero is at least 1. It is printed as
                        ' the class total and reset after each class.
                        If InClass2020(kanram).DDHH(iw)(ii).IntNumZero >= 1 Then
                            keka = keka + 1
                        End If
                        '8時限以降の個別コマ
                        hosei = 0
                        ' hosei is 1 when the first IntNKJH_AR entry's intHOPT exceeds 29. In that
                        ' case the cell reads from Define.Sentaku rather than Define.JUGYO. Only
                        ' entry 1 of IntNKJH_AR is read for each cell.
                        If InClass2020(kanram).DDHH(iw)(ii).IntNKJH_AR(1).intHOPT > 29 Then hosei = 1
                        'jugyoNO
                        intD = InClass2020(kanram).DDHH(iw)(ii).IntNKJH_AR(1).intNum
                        ' kk is the character position checked in each CRLT entry's jFlg string
                        ' when the Sentaku entry for this class is searched for below.
                        kk = InClass2020(kanram).DDHH(iw)(ii).IntNKJH_AR(1).intKnum
                        str1 = fstrKakuStar(InClass2020(kanram).DDHH(iw)(ii).IntNKJH_AR(1).intHOPT)

                        'space20140506終わり  上を空ける
                        showPage = ItteModosi.sItteModosiTZN(hosei + 1, intD, 0, iw, ii, False, 0)
                        FontBI(showPage)

                        ' Each pass draws the content kind whose gintCPflg value equals j, checked
                        ' in the order 1, 2, 4, 3. A flag of 0 never matches, and two kinds
                        ' sharing a value are drawn on the same row.
                        For j = 1 To num
                            '1
                            If gintCPflg(1) = j Then
                                ' For row j of period ii, Y = ii × cell height + j × gintzahyoY +
                                ' iy + 1 + yk. For example, gintzahyoY = 20 and num = 2 give a
                                ' cell height of 42, so period 1, row 2 lands at iy + 83 + yk.
                                PrintXY.X = iw * (gintzahyoX * gintLetters + 2) + ix + 0.5
                                PrintXY.Y = ii * ((gintzahyoY * num) + 2) + gintzahyoY * j + iy + 1 + yk '下を空ける
                                PrintXY = PrintXY + PrintBSSize
                                subPrnStar(i, str1)
                                ' With gintSenflg = 1, subSenPRN draws the whole row for hosei
                                ' cells. This row passes kind code 2, the teacher row passes 1 and
                                ' the room row passes 4. The gintCPflg(3) row has no such branch.
                                If hosei = 1 And gintSenflg = 1 Then
                                    subSenPRN(PPEV, gintzahyoY + 2, intD, 2, kk, 3, kanram)
                                Else

                                    If hosei = 1 Then
                                        '20140516
                                        Call prnSColorSet(i, intD)
                                        Select Case gintprnRYAKU
                                            Case 0 '正式名称
                                                ' fstrMoji fits each name to gintLetters characters,
                                                ' so the text matches the cell width used by the
                                                ' grid.
                                                i.DrawString(fstrMoji(Define.Sentaku(intD).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1 '省略名称１
                                                i.DrawString(fstrMoji(Define.Sentaku(intD).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2 '省略名称２
                                                i.DrawString(fstrMoji(Define.Sentaku(intD).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select

                                    Else
                                        ' Non-hosei cells take the lesson from entry 0 of
                                        ' JUGYO(intD).CRLT.
                                        Call prnLColorSet(i, Define.JUGYO(intD).CRLT(0).intL)

                                        Select Case gintprnRYAKU
                                            Case 0 '正式名称
                                                i.DrawString(fstrMoji(Define.Lesson(Define.JUGYO(intD).CRLT(0).intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1 '省略名称１
                                                i.DrawString(fstrMoji(Define.Lesson(Define.JUGYO(intD).CRLT(0).intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2 '省略名称２
                                                i.DrawString(fstrMoji(Define.Lesson(Define.JUGYO(intD).CRLT(0).intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                            End If
                            '2
                            If gintCPflg(2) = j Then '主担名
                                PrintXY.X = iw * (gintzahyoX * gintLetters + 2) + ix + 0.5
                                PrintXY.Y = ii * ((gintzahyoY * num) + 2) + gintzahyoY * j + iy + 1 + yk '下を空ける
                                PrintXY = PrintXY + PrintBSSize
                                subPrnStar(i, str1)
                                If hosei = 1 And gintSenflg = 1 Then
                                    subSenPRN(PPEV, gintzahyoY + 2, intD, 1, kk, 3, kanram)
                                Else
                                    If hosei = 1 Then
                                        ' The first CRLT entry whose intC is this class and whose
                                        ' jFlg has "○" at position kk is drawn, and Exit For stops
                                        ' the search. If no entry matches, or intCRLTMAX is 0, the
                                        ' row stays blank.
                                        For SihaTp = 1 To Define.Sentaku(intD).intCRLTMAX
                                            If Define.Sentaku(intD).CRLT(SihaTp).intC = kanram And Mid(Define.Sentaku(intD).CRLT(SihaTp).jFlg, kk, 1) = "○" Then
                                                Dim PNnn As Integer
                                                Dim pn2 As Integer
                                                'SihaTp教師
                                                Call prnTColorSet(i, Define.Sentaku(intD).CRLT(SihaTp).intT)

                                                Select Case gintprnRYAKU
                                                    Case 0 '正式名称
                                                        i.DrawString(fstrMoji(Define.Teach(Define.Sentaku(intD).CRLT(SihaTp).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1 '省略名称１
                                                        i.DrawString(fstrMoji(Define.Teach(Define.Sentaku(intD).CRLT(SihaTp).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2 '省略名称２
                                                        i.DrawString(fstrMoji(Define.Teach(Define.Sentaku(intD).CRLT(SihaTp).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                                End Select
                                                Exit For
                                            End If
                                        Next SihaTp
                                    Else
                                        ' Non-hosei cells take the teacher index from entry 0 of
                                        ' JUGYO(intD).CRLT.
                                        Call prnTColorSet(i, Define.JUGYO(intD).CRLT(0).intT)

                                        Select Case gintprnRYAKU
                                            Case 0 '正式名称
                                                i.DrawString(fstrMoji(Define.Teach(Define.JUGYO(intD).CRLT(0).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1 '省略名称１
                                                i.DrawString(fstrMoji(Define.Teach(Define.JUGYO(intD).CRLT(0).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2 '省略名称２
                                                i.DrawString(fstrMoji(Define.Teach(Define.JUGYO(intD).CRLT(0).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select

                                    End If
                                End If

                            End If
                            If gintCPflg(4) = j Then
                                PrintXY.X = iw * (gintzahyoX * gintLetters + 2) + ix + 0.5
                                PrintXY.Y = ii * ((gintzahyoY * num) + 2) + gintzahyoY * j + iy + 1 + yk '下を空ける
                                PrintXY = PrintXY + PrintBSSize
                                subPrnStar(i, str1)
                                If hosei = 1 And gintSenflg = 1 Then
                                    subSenPRN(PPEV, gintzahyoY + 2, intD, 4, kk, 3, kanram)
                                Else
                                    If hosei = 1 Then
                                        ' Uses the same search as the teacher row, but draws the
                                        ' room of the matching entry.
                                        For SihaTp = 1 To Define.Sentaku(intD).intCRLTMAX
                                            If Define.Sentaku(intD).CRLT(SihaTp).intC = kanram And Mid(Define.Sentaku(intD).CRLT(SihaTp).jFlg, kk, 1) = "○" Then

                                                Call prnRColorSet(i, Define.Sentaku(intD).CRLT(SihaTp).intR)

                                                Select Case gintprnRYAKU
                                                    Case 0 '正式名称
                                                        i.DrawString(fstrMoji(Define.Room(Define.Sentaku(intD).CRLT(SihaTp).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1 '省略名称１
                                                        i.DrawString(fstrMoji(Define.Room(Define.Sentaku(intD).CRLT(SihaTp).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2 '省略名称２
                                                        i.DrawString(fstrMoji(Define.Room(Define.Sentaku(intD).CRLT(SihaTp).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select

                                                Exit For
                                            End If
                                        Next SihaTp
                                    Else
                                        Call prnRColorSet(i, Define.JUGYO(intD).CRLT(0).intR)
                                        Select Case gintprnRYAKU
                                            Case 0 '正式名称
                                                i.DrawString(fstrMoji(Define.Room(Define.JUGYO(intD).CRLT(0).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1 '省略名称１
                                                i.DrawString(fstrMoji(Define.Room(Define.JUGYO(intD).CRLT(0).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2 '省略名称２
                                                i.DrawString(fstrMoji(Define.Room(Define.JUGYO(intD).CRLT(0).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                        End Select
                                    End If
                                End If

                            End If
                            ' PBrush returns to black before the name row, and again on each pass
                            ' of j.
                            PBrush = Brushes.Black
                            If gintCPflg(3) = j Then
                                PrintXY.X = iw * (gintzahyoX * gintLetters + 2) + ix + 0.5
                                PrintXY.Y = ii * ((gintzahyoY * num) + 2) + gintzahyoY * j + iy + 1 + yk '下を空ける
                                PrintXY = PrintXY + PrintBSSize
                                subPrnStar(i, str1)
                                If hosei = 1 Then
                                    ' The name drawn is the JName of the matching entry, not a
                                    ' Sentaku-wide name.
                                    For SihaTp = 1 To Define.Sentaku(intD).intCRLTMAX
                                        If Define.Sentaku(intD).CRLT(SihaTp).intC = kanram And Mid(Define.Sentaku(intD).CRLT(SihaTp).jFlg, kk, 1) = "○" Then

                                            Call prnJColorSet(i, Define.Sentaku(intD).CRLT(SihaTp).intC, _
                                                                 Define.Sentaku(intD).CRLT(SihaTp).intR, _
                                                                 Define.Sentaku(intD).CRLT(SihaTp).intL, _
                                                                 Define.Sentaku(intD).CRLT(SihaTp).intT)
                                            i.DrawString(fstrMoji(Define.Sentaku(intD).JName(SihaTp), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Exit For
                                        End If
                                    Next SihaTp
                                Else
                                    ' The colour is chosen from all four indexes of entry 0, while
                                    ' the text is the JUGYO entry's own name.
                                    Call prnJColorSet(i, Define.JUGYO(intD).CRLT(0).intC, _
                                                         Define.JUGYO(intD).CRLT(0).intR, _
                                                         Define.JUGYO(intD).CRLT(0).intL, _
                                                         Define.JUGYO(intD).CRLT(0).intT)
                                    i.DrawString(fstrMoji(Define.JUGYO(intD).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                End If
                            End If
                        Next j

                    Next ii
                Next iw

                ' A diagonal line is drawn from the top-left to the bottom-right of each cell
                ' whose iNM value is 0 or above 89. This pass walks gintPrnDmax by gintPrnHmax
                ' rather than gintDay by gintHour. Its Y values leave out yk, unlike the text
                ' rows. For example, a cell width of 32 and ix = 0 put day 1 from x0 = 32 to x1 =
                ' 64.
                If gintPrintNaname = 0 Then
                    For iw = 1 To gintPrnDmax '20140516 Define.gintDay
                        For ii = 1 To gintPrnHmax '20140516 Define.gintHour
                            intT = (iw - 1) * 8 + ii
                            j = iw
                            k = ii
                            If (Define.Class_Renamed(kanram).iOPT.iNM(j, k) > 89 Or _
                                Define.Class_Renamed(kanram).iOPT.iNM(j, k) = 0) Or intT = 0 Then
                                x0 = CInt((gintzahyoX * gintLetters + 2) * iw + ix)
                                x1 = CInt((iw + 1) * (gintzahyoX * gintLetters + 2) + ix)
                                Yos = CInt(iy + gintzahyoY + ii * ((gintzahyoY * num) + 2))
                                Yosi = CInt(iy + gintzahyoY + (ii + 1) * ((gintzahyoY * num) + 2))
                                i.DrawLine(PPen, x0, Yos, x1, Yosi)
                            End If
                        Next ii
                    Next iw
                End If


                ' The body font size is saved, the fitted title size is used for the total and
                ' comment, and the body size is restored at the end of the class.
                gBakFontSize = PFont.Size
                PFont = New Font(PFont.FontFamily, gHEADFontSize, PFont.Style)

                '合計表示
                PrintXY.X = ix + gintzahyoX
                ' The total row sits one cell height below the last printed period. For example,
                ' gintPrnHmax = 6, a cell height of 42 and gintzahyoY = 20 give iy + 294 + 20 + 1.
                PrintXY.Y = CLng(gintPrnHmax + 1) * (gintzahyoY * num + 2) + gintzahyoY + iy + 1
                PrintXY = PrintXY + PrintBSSize

                ' "合計" and the count appear only when gintNNoPage is 0. Otherwise a single space
                ' is drawn in the count's place.
                If gintNNoPage = 0 Then
                    i.DrawString("合計", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
                PrintXY.X = ix + gintzahyoX * 4
                PrintXY.Y = CLng(gintPrnHmax + 1) * (gintzahyoY * num + 2) + gintzahyoY + iy + 1
                PrintXY = PrintXY + PrintBSSize

                If gintNNoPage = 0 Then
                    i.DrawString(keka & " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
                Else
                    i.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If

                'コメント表示
                If gintKobetu = 1 And gintCMTFlg = 1 Then
                    pageFlg = True
                ElseIf gintKobetu = 0 And gintCMTFlg = 1 Then
                    If c <> WKintPrnOptClass(0).iNum Then
                        If gintPageSizeFlg = 1 Then
                            pageFlg = c Mod gintPrintNPP = 0
                        Else
                            pageFlg = False
                        End If
                    Else
                        pageFlg = True
                    End If
                Else
                    pageFlg = False
                End If
                ' The comment normally goes two rows below the total row. The combined layout
                ' instead starts it at kaishiSNG.Width plus one unit, and puts it three rows down
                ' when more than one class shares a page.
                If pageFlg = True Then
                    PrintXY.X = ix + gintzahyoX
                    PrintXY.Y = CLng(gintPrnHmax + 1) * (gintzahyoY * num + 2) + gintzahyoY * 2 + iy + 1
                    PrintXY = PrintXY + PrintBSSize
                    If gintKobetu = 0 And gintCMTFlg = 1 Then
                        PrintXY.X = kaishiSNG.Width + gintzahyoX
                        If gintPrintNPP > 1 Then
                            PrintXY.Y = CLng(gintPrnHmax + 1) * (gintzahyoY * num + 2) + gintzahyoY * 3 + iy + 1
                        Else
                            PrintXY.Y = CLng(gintPrnHmax + 1) * (gintzahyoY * num + 2) + gintzahyoY * 2 + iy + 1
                        End If
                        PrintXY = PrintXY + PrintBSSize
                    End If
                    PBrush = Brushes.Black
                    i.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
                End If

                PFont = New Font(PFont.FontFamily, gBakFontSize, PFont.Style)
                ' keka is cleared so the next class counts its cells from zero.
                keka = 0
            Next c 'クラスの回数

        End If '授業名有り

        ' Runs once after the class loop, whether the loop ended normally, ended early, or never
        ' ran.
        Call sEndDOC(PPEV)

        PBrush = Brushes.Black

        ' The completion message is shown only when GBolPrinter is True.
        If GBolPrinter = True Then
            Call MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If

cEOF:

        Exit Sub

cError:
        ' Retry uses Resume to run the failed statement again, so a lasting fault brings the
        ' prompt back. Cancel goes to tError and leaves the method.
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel) '"印刷中にエラーが発生しました"
            Case System.Windows.Forms.DialogResult.Cancel
                GoTo tError
            Case System.Windows.Forms.DialogResult.Retry
                Resume
        End Select
        Exit Sub

tError:

        If GBolPrinter = True Then
        End If

    End Sub

End Module
