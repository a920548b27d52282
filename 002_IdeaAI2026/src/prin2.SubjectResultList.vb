' Prints a timetable list by subject. Each lesson picked in WKintPrnOptLesson gets one row block
' whose columns are days times hours, and each cell shows up to four items (teacher, class, room
' and lesson name) stacked in sub-rows set by gintLPflg. The font is sized first, then the code
' works out how many days fit across a page and how many lesson rows fit down it. Days are walked
' in bands of that width, and every band starts a new page that repeats the header rows and
' labels. Layout state is shared through module fields such as PFont, PrintXY and the gintPage*
' counters, page breaks go through NewPage and prnInit, and the job ends with sEndDOC.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Partial Module prin2

    ''' <summary>
    ''' Renders the whole list in one call and opens the later pages itself through NewPage instead
    ''' of returning per page.
    ''' </summary>
    Public Sub prnLsnKekaRan(ByRef PPEV As Printing.PrintPageEventArgs, ByRef ViewPage As Integer)

        ' Any runtime error, whether from drawing or from an index lookup, jumps to PrnErr, where
        ' the user can retry the failing statement or cancel.
        On Error GoTo PrnErr

        Dim MOJI As String

        Dim n, i As Integer
        Dim MOJISIZE As Single
        Dim ss As Integer

        Dim GR As Graphics
        GR = PPEV.Graphics

        '行数
        gintPrintPage = 1
        ' ss counts the enabled item slots: a True comparison is -1 in VB, so subtracting it adds
        ' one. Example: gintLPflg(1..4) = 1, 2, 0, 3 gives ss = 3, so each lesson row is three
        ' sub-rows tall.
        ss = 0
        For i = 1 To 4
            ss -= (gintLPflg(i) > 0)
        Next

        ' Entry 0 of WKintPrnOptLesson holds the count of selected lessons and entries 1..count
        ' hold lesson indices; n carries the count to PrnItiranSize here and is reused later as
        ' the row counter.
        n = WKintPrnOptLesson(0).iNum

        ' When either fit flag is set, PrnItiranSize derives the item font size from the lesson
        ' count and sub-row count; otherwise the fixed size gintRFontSize is used.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            PrnItiranSize(n, ss, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If
        ' A nonzero result from prnInit stops the job before anything is drawn; the font is
        ' rebuilt at its current size before leaving.
        If prnInit(PPEV) Then

            MOJISIZE = PFont.Size
            PFont = New Font(PFont.FontFamily, MOJISIZE, PFont.Style)
            Exit Sub
        End If

        MOJISIZE = PFont.Size

        ' The item font is gintIFontSize scaled by PMRatio; the same font is rebuilt after every
        ' page break.
        PFont = New Font(PFont.FontFamily, CSng(gintIFontSize * PMRatio), PFont.Style)


        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Days per page: page width minus both side margins (gintRPriterYokoyo scaled by
            ' 1/0.254) and the label column, divided by the cell width gintzahyoX * gintLetters +
            ' 2 and by gintHour. Fit mode rounds with CInt, otherwise Int truncates. Example:
            ' width 827, margin 10, gintzahyoX 10, gintLetters 4 and 6 hours give (827 - 78.74 -
            ' 40) / 42 / 6 ≈ 2.81, so 2 days, or 3 in fit mode.
            gintPageYobiSu = CInt((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / Define.gintHour + 0.001)
        Else
            gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / Define.gintHour + 0.001)
        End If

        ' A zero step would stop the band loop from advancing, so at least one day is shown per
        ' page.
        If gintPageYobiSu = 0 Then
            gintPageYobiSu = 1
        End If

        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Rows per page: height minus both margins (gintRPriterTateyo), three header lines and
            ' 1, divided by the row height gintzahyoY * ss + 2, then minus one. Example: height
            ' 1169, margin 10, gintzahyoY 12 and ss 3 give (1169 - 78.74 - 36 - 1) / 38 ≈ 27.7, so
            ' Int gives 27 and the result is 26.
            gintPageClsSu = CInt((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * ss + 2)) - 1
        Else
            gintPageClsSu = Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * ss + 2)) - 1
        End If

        ' Each page must hold at least one lesson row.
        If (gintPageClsSu = 0) Then
            gintPageClsSu = 1
        End If

        ' pflag = 1 means a new day band has begun and the next lesson must open a new page. flag
        ' stays 0 only until the first lesson, which is drawn on the page the caller supplied.
        Dim pflag As Integer = 0
        Dim flag As Integer = 0


        Dim flag2, j2, ix As Integer
        Dim day As Integer
        Dim intRet As Integer
        Dim kyo, line As Integer
        Dim strStar As String
        Dim s, k, HOPT As Integer
        Dim INum As Integer
        Dim sFlg As Integer
        Dim lan, hsum As Integer
        Dim intSen As Integer
        Dim topS As Integer

        ' VB evaluates a For limit once, so reusing day below as the inner day counter does not
        ' change how many bands run.
        day = Define.gintDay

        j2 = gintPageYobiSu
        '１ページあたりの表示日数(gintPageYobiSu)ごと
        For flag2 = 1 To day Step j2

            '１ページ何個表示できるか(gintPageClsSu)ごと
            n = 0

            '選択授業があるとき
            INum = WKintPrnOptLesson(0).iNum

            ' n counts the rows drawn on the current page and sets each row's Y position.
            For ix = 1 To INum
                i = WKintPrnOptLesson(ix).iNum
                n = n + 1
                '1ページに表示した個数が 1ページあたりの表示限界数より多いとき
                If flag = 1 Then
                    ' A page break happens when this row would pass the per-page limit or when a
                    ' new band has started; the very first lesson skips it and only draws the
                    ' header.
                    If gintPageClsSu < n Or pflag = 1 Then
                        '次のページへ
                        NewP = NewPage(PPEV, GR)
                        ' When NewPage returns False during ranged printing, printing ends once
                        ' the page counter passes gintPrintToPage.
                        If Not NewP AndAlso GBolPrinter AndAlso gintPrintRange = PrintRange.SomePages Then
                            If gintPrintPage > gintPrintToPage Then
                                GoTo FinExit
                            End If
                        ElseIf Not NewP AndAlso Not GBolPrinter Then
                            ' In preview, reaching gintMAXPage still runs the comment and sEndDOC
                            ' at FinExit; any other page leaves the sub without them.
                            If gintPrintPage = gintMAXPage Then GoTo FinExit
                            Exit Sub
                        End If
                        ' The page is re-initialised and the scaled item font is rebuilt; a
                        ' nonzero prnInit result stops printing.
                        intRet = prnInit(PPEV)
                        If intRet <> 0 Then Exit Sub

                        PFont = New Font(PFont.FontFamily, CSng(gintIFontSize * PMRatio), PFont.Style)


                        ' Positions are page-relative, so the cursor returns to the origin, and
                        ' the current lesson becomes row 1 of the new page.
                        PrintXY.X = 0
                        PrintXY.Y = 0
                        'Rec数,Page数に関するカウンターは、０ＲＥＳＥＴ
                        pflag = 0
                        'ページの一行目に書く項目は、再度書く
                        n = 1
                        ' These are the same two calls made for the first lesson, so the top items
                        ' for the band starting at day flag2 appear on every page.
                        subHutoLsn(ix)
                        prnLsnKekaRanM(PPEV, flag2, WKintPrnOptLesson(0).iNum)
                    End If
                Else
                    flag = 1
                    subHutoLsn(ix)
                    prnLsnKekaRanM(PPEV, flag2, WKintPrnOptLesson(0).iNum)
                End If
                '科目名（一番左上の)表示
                PrintXY.X = 2
                ' The lesson index is passed to prnLColorSet before the label is drawn.
                prnLColorSet(GR, i)
                MOJISIZE = PFont.Size

                ' gintprnRYAKUM picks strName, strName1 or strName2; any other value leaves MOJI
                ' holding the previous lesson's text.
                Select Case gintprnRYAKUM
                    Case 0
                        MOJI = Trim(Define.Lesson(i).strName)
                    Case 1
                        MOJI = Trim(Define.Lesson(i).strName1)
                    Case 2
                        MOJI = Trim(Define.Lesson(i).strName2)
                End Select

                ' A name longer than gintLetters gets a proportionally smaller font: size 10, 4
                ' letters and a 5-character name give size 8.
                If gintLetters < Len(MOJI) Then
                    PFont = New Font(PFont.FontFamily, CSng((PFont.Size * gintLetters) / Len(MOJI)), PFont.Style)
                End If

                ' Row Y is n row heights down plus two header lines. Subtracting the size change
                ' (8 - 10 = -2) moves a shrunk label 2 units lower. The kaishiSNG plus PrintBSSize
                ' offset is then added to both coordinates, as for every item here.
                PrintXY.Y = n * (gintzahyoY * ss + 2) + 2 - (PFont.Size - MOJISIZE) * 1 + gintzahyoY * 2
                PrintXY.X = PrintXY.X + (kaishiSNG.Width + PrintBSSize.Width)
                PrintXY.Y = PrintXY.Y + (kaishiSNG.Height + PrintBSSize.Height)
                GR.DrawString(MOJI, PFont, PBrush, PrintXY.X, PrintXY.Y)

                PFont = New Font(PFont.FontFamily, MOJISIZE, PFont.Style)
                '教室標示
                If ss > 1 Then
                    ' The room is printed under the name only when rows have more than one
                    ' sub-row, always from the room's strName. The font was just restored, so the
                    ' size-change term here is zero.
                    PrintXY.X = 1
                    PrintXY.Y = n * (gintzahyoY * ss + 2) + gintzahyoY * 3 + 1 - (PFont.Size - MOJISIZE) * 1 + gintzahyoY * 2
                    If gintLetters < Len(Trim(Define.Room(Define.Lesson(i).intRoom).strName)) Then
                        PFont = New Font(PFont.FontFamily, CSng((MOJISIZE * gintLetters) / Len(Trim(Define.Room(Define.Lesson(i).intRoom).strName))), PFont.Style)
                    End If
                    PrintXY.X = PrintXY.X + (kaishiSNG.Width + PrintBSSize.Width)
                    PrintXY.Y = PrintXY.Y + (kaishiSNG.Height + PrintBSSize.Height)
                    GR.DrawString(Trim(Define.Room(Define.Lesson(i).intRoom).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
                PFont = New Font(PFont.FontFamily, MOJISIZE, PFont.Style)

                ' line counts the day columns drawn in this band and drives the X offset.
                line = 0
                '１ページに表示する日数分ループ
                For day = flag2 To flag2 + gintPageYobiSu - 1
                    '曜日
                    k = day
                    ' The last band can be partial: with 5 days and 2 per page, the third band
                    ' covers day 5 only.
                    If k > Define.gintDay Then
                        '規定曜日数を越えたら抜ける
                        Exit For
                    End If

                    line = line + 1
                    '授業のコマ数ループ
                    For HOPT = 1 To Define.gintHour
                        hsum = (k - 1) * 8 + HOPT
                        ' Each cell reads entry 1 of the lesson's slot for day k and hour HOPT. An
                        ' intHOPT above 29 marks a selection lesson whose data sit in
                        ' Define.Sentaku(lan); otherwise they sit in Define.JUGYO(lan). sFlg is
                        ' the character position tested in each candidate's jFlg.
                        If Define2.InLesson2020(i).DDHH(k)(HOPT).IntNKJH_AR(1).intHOPT > 29 Then
                            intSen = 1
                        Else
                            intSen = 0
                        End If
                        lan = Define2.InLesson2020(i).DDHH(k)(HOPT).IntNKJH_AR(1).intNum
                        sFlg = Define2.InLesson2020(i).DDHH(k)(HOPT).IntNKJH_AR(1).intKnum
                        strStar = fstrKakuStar(Define2.InLesson2020(i).DDHH(k)(HOPT).IntNKJH_AR(1).intHOPT)

                        topS = ItteModosi.sItteModosiTZN((intSen + 1), lan, 0, k, HOPT, False, 0)
                        FontBI(topS)
                        '１項目につき

                        For s = 1 To ss
                            ' A slot is drawn when its gintLPflg value equals sub-row s, so
                            ' gintLPflg sets the vertical order; all four slot blocks share this
                            ' placement formula.
                            If gintLPflg(1) = s Then
                                PrintXY.X = (line - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * HOPT + 1
                                PrintXY.Y = n * (gintzahyoY * ss + 2) + gintzahyoY * (s - 1) + 2 + gintzahyoY * 2
                                PrintXY.X = PrintXY.X + (kaishiSNG.Width + PrintBSSize.Width)
                                PrintXY.Y = PrintXY.Y + (kaishiSNG.Height + PrintBSSize.Height)
                                subPrnStar(GR, strStar)

                                ' With gintSenflg = 1, selection cells are handed to subSenPRN
                                ' with item code 1 for this slot (3 for class, 4 for room) instead
                                ' of being drawn inline.
                                If intSen = 1 And gintSenflg = 1 Then
                                    subSenPRN(PPEV, (gintzahyoY + 2), lan, 1, sFlg, 2, CInt(i))
                                Else
                                    ' Inline, a selection cell shows only the first Sentaku
                                    ' candidate whose intL is this lesson and whose jFlg has "○"
                                    ' at position sFlg. If none matches, the cell holds only the
                                    ' star.
                                    If intSen = 1 Then
                                        '選択授業のループ
                                        For kyo = 1 To Define.Sentaku(lan).intCRLTMAX
                                            If Define.Sentaku(lan).CRLT(kyo).intL = i And Mid(Define.Sentaku(lan).CRLT(kyo).jFlg, sFlg, 1) = "○" Then
                                                prnTColorSet(GR, Define.Sentaku(lan).CRLT(kyo).intT)

                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        GR.DrawString(fstrMoji(Define.Teach(Define.Sentaku(lan).CRLT(kyo).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        GR.DrawString(fstrMoji(Define.Teach(Define.Sentaku(lan).CRLT(kyo).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        GR.DrawString(fstrMoji(Define.Teach(Define.Sentaku(lan).CRLT(kyo).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        ' Normal lessons use entry 0 of the JUGYO record, and
                                        ' gintprnRYAKU chooses the name form as gintprnRYAKUM does
                                        ' for the label.
                                        prnTColorSet(GR, Define.JUGYO(lan).CRLT(0).intT)

                                        Select Case gintprnRYAKU
                                            Case 0
                                                GR.DrawString(fstrMoji(Define.Teach(Define.JUGYO(lan).CRLT(0).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                GR.DrawString(fstrMoji(Define.Teach(Define.JUGYO(lan).CRLT(0).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                GR.DrawString(fstrMoji(Define.Teach(Define.JUGYO(lan).CRLT(0).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                            End If

                            ' The class slot uses the same placement and selection rules as the
                            ' teacher slot, drawing from Class_Renamed.
                            If gintLPflg(2) = s Then
                                PrintXY.X = (line - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * HOPT + 1
                                PrintXY.Y = n * (gintzahyoY * ss + 2) + gintzahyoY * (s - 1) + 2 + gintzahyoY * 2
                                PrintXY.X = PrintXY.X + (kaishiSNG.Width + PrintBSSize.Width)
                                PrintXY.Y = PrintXY.Y + (kaishiSNG.Height + PrintBSSize.Height)
                                subPrnStar(GR, strStar)
                                If intSen = 1 And gintSenflg = 1 Then
                                    subSenPRN(PPEV, (gintzahyoY + 2), lan, 3, sFlg, 2, CInt(i))
                                Else
                                    If intSen = 1 Then
                                        '選択授業のループ
                                        For kyo = 1 To Define.Sentaku(lan).intCRLTMAX
                                            If Define.Sentaku(lan).CRLT(kyo).intL = i And Mid(Define.Sentaku(lan).CRLT(kyo).jFlg, sFlg, 1) = "○" Then
                                                prnCColorSet(GR, Define.Sentaku(lan).CRLT(kyo).intC)

                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        GR.DrawString(fstrMoji(Define.Class_Renamed(Define.Sentaku(lan).CRLT(kyo).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        GR.DrawString(fstrMoji(Define.Class_Renamed(Define.Sentaku(lan).CRLT(kyo).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        GR.DrawString(fstrMoji(Define.Class_Renamed(Define.Sentaku(lan).CRLT(kyo).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        prnCColorSet(GR, Define.JUGYO(lan).CRLT(0).intC)

                                        Select Case gintprnRYAKU
                                            Case 0
                                                GR.DrawString(fstrMoji(Define.Class_Renamed(Define.JUGYO(lan).CRLT(0).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                GR.DrawString(fstrMoji(Define.Class_Renamed(Define.JUGYO(lan).CRLT(0).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                GR.DrawString(fstrMoji(Define.Class_Renamed(Define.JUGYO(lan).CRLT(0).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                            End If

                            ' The room slot follows the same pattern, drawing from Define.Room.
                            If gintLPflg(4) = s Then
                                PrintXY.X = (line - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * HOPT + 1
                                PrintXY.Y = n * (gintzahyoY * ss + 2) + gintzahyoY * (s - 1) + 2 + gintzahyoY * 2
                                PrintXY.X = PrintXY.X + (kaishiSNG.Width + PrintBSSize.Width)
                                PrintXY.Y = PrintXY.Y + (kaishiSNG.Height + PrintBSSize.Height)
                                subPrnStar(GR, strStar)
                                If intSen = 1 And gintSenflg = 1 Then
                                    subSenPRN(PPEV, (gintzahyoY + 2), lan, 4, sFlg, 2, CInt(i))
                                Else
                                    If intSen = 1 Then
                                        '選択授業のループ
                                        For kyo = 1 To Define.Sentaku(lan).intCRLTMAX
                                            If Define.Sentaku(lan).CRLT(kyo).intL = i And Mid(Define.Sentaku(lan).CRLT(kyo).jFlg, sFlg, 1) = "○" Then
                                                prnRColorSet(GR, Define.Sentaku(lan).CRLT(kyo).intR)

                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        GR.DrawString(fstrMoji(Define.Room(Define.Sentaku(lan).CRLT(kyo).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        GR.DrawString(fstrMoji(Define.Room(Define.Sentaku(lan).CRLT(kyo).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        GR.DrawString(fstrMoji(Define.Room(Define.Sentaku(lan).CRLT(kyo).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        prnRColorSet(GR, Define.JUGYO(lan).CRLT(0).intR)

                                        Select Case gintprnRYAKU
                                            Case 0
                                                GR.DrawString(fstrMoji(Define.Room(Define.JUGYO(lan).CRLT(0).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                GR.DrawString(fstrMoji(Define.Room(Define.JUGYO(lan).CRLT(0).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                GR.DrawString(fstrMoji(Define.Room(Define.JUGYO(lan).CRLT(0).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                            End If

                            ' Unlike the other slots, the lesson-name slot ignores gintSenflg and
                            ' always resolves selection lessons inline, printing the matching
                            ' candidate's JName. prnJColorSet receives the class, room, lesson and
                            ' teacher indices.
                            If gintLPflg(3) = s Then
                                PrintXY.X = (line - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * HOPT + 1
                                PrintXY.Y = n * (gintzahyoY * ss + 2) + gintzahyoY * (s - 1) + 2 + gintzahyoY * 2
                                PrintXY.X = PrintXY.X + (kaishiSNG.Width + PrintBSSize.Width)
                                PrintXY.Y = PrintXY.Y + (kaishiSNG.Height + PrintBSSize.Height)
                                subPrnStar(GR, strStar)
                                If intSen = 1 Then
                                    '選択授業のループ
                                    For kyo = 1 To Define.Sentaku(lan).intCRLTMAX
                                        If Define.Sentaku(lan).CRLT(kyo).intL = i And Mid(Define.Sentaku(lan).CRLT(kyo).jFlg, sFlg, 1) = "○" Then
                                            prnJColorSet(GR, Define.Sentaku(lan).CRLT(kyo).intC,
                                                Define.Sentaku(lan).CRLT(kyo).intR, Define.Sentaku(lan).CRLT(kyo).intL, Define.Sentaku(lan).CRLT(kyo).intT)

                                            GR.DrawString(fstrMoji(Define.Sentaku(lan).JName(kyo), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Exit For
                                        End If
                                    Next
                                Else
                                    prnJColorSet(GR, Define.JUGYO(lan).CRLT(0).intC,
                                        Define.JUGYO(lan).CRLT(0).intR, Define.JUGYO(lan).CRLT(0).intL, Define.JUGYO(lan).CRLT(0).intT)

                                    GR.DrawString(fstrMoji(Define.JUGYO(lan).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End If
                            End If
                        Next
                        ' After each cell the font is rebuilt at its point size. Its style comes
                        ' from gstrRFontBold and gstrRFontItalic, each converted to an integer and
                        ' ANDed with its FontStyle flag, which replaces whatever FontBI set; for
                        ' example, "1" for bold keeps Bold.
                        PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(FontStyle.Bold And CInt(gstrRFontBold)) Or Math.Abs(FontStyle.Italic And CInt(gstrRFontItalic)), FontStyle))

                    Next
                Next

            Next
            ' This is set after the lesson loop, so the first lesson of the next band forces a
            ' page break.
            pflag = 1

        Next

FinExit:
        ' When gintCMTFlg is 1 and gintKobetu is 0, gstrCMT is printed at the left edge
        ' kaishiSNG.Width, below the last drawn Y.
        If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
            GR.DrawString("", PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
            PrintXY.Y = PrintXY.Y - gintzahyoY / 2 + 1 + gintzahyoY * 2
            PrintXY.X = kaishiSNG.Width
            GR.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If

        ' sEndDOC runs for both printer and preview, but only real printing shows the completion
        ' message.
        sEndDOC(PPEV)
        If GBolPrinter Then
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If
        Exit Sub
PrnErr:
        Dim ANS As DialogResult
        ' Retry resumes at the statement that raised the error. Cancel jumps to EndExit, which
        ' returns without sEndDOC or the message, and any other result simply exits.
        ANS = MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
        Select Case ANS
            Case System.Windows.Forms.DialogResult.Cancel
                GoTo EndExit
            Case System.Windows.Forms.DialogResult.Retry
                Resume
        End Select
        Exit Sub

EndExit:
        If GBolPrinter Then
        End If
    End Sub
End Module
