' Draws a timetable list for the printer or a preview. Each selected class, then each selected
' teacher, gets a row band; for every day and period the band shows up to four items, placed on
' sub-lines chosen by gintCPflg or gintTPflg. Days run across the page in bands of gintPageYobiSu,
' and rows run down the page up to gintPageClsSu. A header is redrawn through NewPage, prnInit,
' subHutoCT and prnCTKekaRanM whenever a row overflows or a new day band starts. Cell text comes
' from the InClass2020 and InTeach2020 slot data, resolved through Sentaku when intHOPT exceeds 29
' and through Define.JUGYO otherwise, while drawing state (PFont, PBrush, PPen, PrintXY, the page
' counters) is shared with those helpers. After the last row it can add the gstrCMT comment, then
' calls sEndDOC and, for a real printer, shows a completion message.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Partial Module prin2

    ''' <summary>
    ''' Works from the module settings: the selected class list WKintPrnOptClass and teacher list
    ''' WKintPrnOptTeach, whose element 0 holds the count and elements 1..count the indices. PPEV
    ''' supplies the Graphics and the page bounds used for layout.
    ''' </summary>
    Public Sub prnCTKekaRan(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)

        Dim Graph As Graphics = PPEV.Graphics

        ' Any runtime error from here on jumps to PrnErr, where the user chooses Retry, which
        ' re-runs the failing statement, or Cancel.
        On Error GoTo PrnErr

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim strprint As String
        Dim strjikanwari As String
        Dim c As Integer
        Dim FS As Single
        Dim WKClass As Integer
        Dim WKTeach As Integer
        Dim WKC As Integer
        Dim clsc As Integer
        Dim Tclsc As Integer
        Dim c1flg As Integer
        Dim cS As Integer
        Dim cE As Integer
        Dim pc As Integer
        Dim prnflg As Integer
        Dim ti As Integer
        Dim tno As Integer
        Dim TC As Integer
        Dim iDay As Integer
        Dim nichi As Integer
        Dim intRet As Integer

        ' Restarts the page counter that the page-break code compares with gintPrintToPage and
        ' gintMAXPage.
        gintPrintPage = 1

        '縦何コマ分か、ここ本当はわからない
        Dim bRai As Integer
        ' Ren becomes 1 at the end of each day band, so the first row of the next band always
        ' starts a new page.
        Dim jugyo As Integer, Ren As Integer
        Dim ChkJ As Integer

        ' cS counts the class-side items switched on and cE the teacher-side ones; each gintCPflg
        ' or gintTPflg entry above 0 adds one.
        cS = 0
        cE = 0
        For i = 1 To 4
            ' A True comparison is -1 in VB, so subtracting it adds 1; for example gintCPflg = (1,
            ' 2, 0, 3) gives cS = 3.
            cS = cS - (gintCPflg(i) > 0)
            cE = cE - (gintTPflg(i) > 0)
        Next
        'ダメだよ
        Tclsc = cS '# of master records which is Class
        ' Tclsc is the larger of the two counts, so every row, class or teacher, is Tclsc
        ' sub-lines high and the two kinds of rows line up on one grid.
        If cE > Tclsc Then Tclsc = cE    '# of master records which is teacher (排他的

        '教室用括弧データの数の存在分ループ
        WKClass = WKintPrnOptClass(0).iNum
        ' WKClass and WKTeach are taken before the teacher count can be clamped further down.
        WKTeach = WKintPrnOptTeach(0).iNum
        ' In fit-to-page or fit-to-width mode, prnTITIRANSize gets the total number of rows and
        ' the sub-lines per row; otherwise the item font size is simply the regular font size.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            Call prnTITIRANSize(WKClass + WKTeach, Tclsc, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If

        ' A nonzero result from prnInit means the cancel button was pressed; the font is rebuilt
        ' unchanged and the routine ends without sEndDOC.
        If prnInit(PPEV) <> 0 Then
            '中止ボタンが押されていた
            PFont = New Font(PFont.FontFamily, PFont.Size, PFont.Style)
            Exit Sub
        End If
        ' The item font is scaled by PMRatio on each page setup, and the same line is repeated
        ' after each page break.
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

        ' CountTjikan runs once, before the Tjikan totals are read in the teacher rows.
        Call CountTjikan()

        ' InjNum stays 0 until the first row is drawn, so that first row reuses the current page
        ' instead of calling NewPage; pr is the class index of the current class row; rainichi is
        ' the first day of the current band.
        Dim InjNum As Integer, pr As Integer, rainichi As Integer
        '１ページに収まる行数の計算
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Days per page: the page width minus both side margins (dividing millimetres by 0.254
            ' gives hundredths of an inch) minus one name column, divided by the cell width and by
            ' gintHour. For example, width 1169, margin 10 mm (78.74 each side), gintzahyoX 10,
            ' gintLetters 4, gintHour 6: (1169 - 157.48 - 40) / 42 / 6 = 3.86. CInt rounds this to
            ' 4 in fit mode.
            gintPageYobiSu = CInt((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour + 0.001)
        Else
            ' Without fitting, Int floors the value, so 3.86 gives 3 days; the 0.001 keeps a value
            ' such as 3.9999 caused by float error from dropping to 3.
            gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour + 0.001)
        End If

        '何も収まらなかったり、マイナスデータってあるのか?
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1

        '上の連数から何連印刷できるのかを算出(クラス基準)
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Rows per page: the usable height less three header lines, divided by the row height
            ' gintzahyoY * Tclsc + 2, minus one. For example, height 827, margin 10 mm, gintzahyoY
            ' 15, Tclsc 3: (827 - 157.48 - 45 - 1) / 47 = 13.27, giving 13 - 1 = 12 rows.
            gintPageClsSu = CInt((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * Tclsc + 2)) - 1
        Else
            gintPageClsSu = Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * Tclsc + 2)) - 1
        End If

        '1行も収まらなかったり、「-1」ってあるのか?
        If gintPageClsSu = 0 Then gintPageClsSu = 1

        Ren = 0
        InjNum = 0
        ' prnflg records whether the last row drawn was a class row (1) or a teacher row (2); the
        ' comment placement at PrnEnd depends on it.
        prnflg = 0

        ' Each pass prints all selected class rows, then all teacher rows, for the days rainichi
        ' .. rainichi + gintPageYobiSu - 1.
        For rainichi = 1 To gintDay Step gintPageYobiSu
            ' clsc is the row position on the current page; a page break sets it back to 1.
            clsc = 0
            '最初のｸﾗｽのｸﾗｽ名印刷
            If WKintPrnOptClass(0).iNum > 0 Then
                For c = 1 To WKintPrnOptClass(0).iNum
                    ' c is the position in the selection list, and pr is the class index used for
                    ' all data lookups in this row.
                    pr = WKintPrnOptClass(c).iNum
                    clsc = clsc + 1
                    If InjNum = 1 Then
                        ' A new page is needed when this row would pass the last row that fits, or
                        ' when this is the first row of a later day band.
                        If gintPageClsSu < clsc Or Ren = 1 Then   'ここは、クラス行数で判断しなきゃいけない
                            '１ページは印刷できないんだな
                            NewP = NewPage(PPEV, Graph)
                            ' When NewPage returns False while printing a chosen page range,
                            ' printing stops once the page counter is past gintPrintToPage.
                            If NewP = False AndAlso GBolPrinter = True AndAlso gintPrintRange = PrintRange.SomePages Then
                                If gintPrintPage > gintPrintToPage Then GoTo PrnEnd
                            ElseIf NewP = False AndAlso GBolPrinter = False Then
                                If gintPrintPage = gintMAXPage Then GoTo PrnEnd
                                Exit Sub
                            End If

                            ' The page setup repeats for the new page, and a cancel here leaves
                            ' immediately.
                            intRet = prnInit(PPEV)
                            If intRet <> 0 Then
                                Exit Sub
                            End If
                            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

                            PrintXY.X = 0
                            PrintXY.Y = 0
                            Ren = 0
                            ' The row that caused the break becomes the first row of the new page.
                            clsc = 1
                            Call subHutoCT(c)
                            ' The header for the new page starts at this band's first day
                            ' rainichi.
                            Call prnCTKekaRanM(PPEV, rainichi, WKintPrnOptClass(0).iNum, WKintPrnOptTeach(0).iNum)
                        End If
                    Else
                        ' The first row ever drawn is always in the band that starts at day 1, so
                        ' the header below can pass 1 directly.
                        InjNum = 1

                        '最初のｸﾗｽのｸﾗｽ名印刷
                        Call subHutoCT(c)
                        Call prnCTKekaRanM(PPEV, 1, WKintPrnOptClass(0).iNum, WKintPrnOptTeach(0).iNum)
                    End If

                    '一度印刷した場合
                    prnflg = 1
                    ' PrintXY.X = 1 places the name in the leftmost column, just inside the frame.
                    PrintXY.X = 1

                    Call prnCColorSet(Graph, pr)
                    ' FS keeps the unshrunk font size, so every shrink below can be undone.
                    FS = PFont.Size

                    ' gintprnRYAKUM picks which of the three stored names is printed for the row
                    ' heading; gintprnRYAKU does the same for the cell items.
                    Select Case gintprnRYAKUM
                        Case 0
                            strprint = Trim(Class_Renamed(pr).strName)
                        Case 1
                            strprint = Trim(Class_Renamed(pr).strName1)
                        Case 2
                            strprint = Trim(Class_Renamed(pr).strName2)
                    End Select

                    ' A name longer than gintLetters characters shrinks the font in proportion;
                    ' for example, size 10 with 4 letters and a 5-character name gives size 8.
                    If gintLetters < Len(strprint) Then
                        PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(strprint), PFont.Style)
                    End If

                    ' The name sits on the second line of the row band. Subtracting (PFont.Size -
                    ' FS) moves a shrunken name down by the size it lost, 2 units in the 10-to-8
                    ' example.
                    PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY * 2 + 1 - (PFont.Size - FS) * 1
                    ' Every text position is shifted by kaishiSNG + PrintBSSize, while the
                    ' diagonal lines below use kaishiSNG only.
                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                    Graph.DrawString(strprint, PFont, PBrush, PrintXY.X, PrintXY.Y)

                    PFont = New Font(PFont.FontFamily, FS, PFont.Style)

                    ' With more than one sub-line per row, strZoku3 is drawn one line lower and
                    ' shrunk the same way if it is too long.
                    If Tclsc > 1 Then
                        PrintXY.X = 1

                        PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY * 3 + 1 - (PFont.Size - FS) * 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                        If gintLetters < Len(Trim(Class_Renamed(pr).strZoku3)) Then
                            PFont = New Font(PFont.FontFamily, FS * gintLetters / Len(Trim(Class_Renamed(pr).strZoku3)), PFont.Style)
                        End If
                        Graph.DrawString(Trim(Class_Renamed(pr).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If

                    PFont = New Font(PFont.FontFamily, FS, PFont.Style)
                    ' pc is the day column within the current band, starting at 1, and it sets the
                    ' horizontal block of each cell.
                    pc = 0
                    For iDay = rainichi To gintPageYobiSu + rainichi - 1
                        nichi = iDay
                        ' The last band can hold fewer days than gintPageYobiSu; the loop stops at
                        ' gintDay.
                        If nichi > gintDay Then
                            Exit For
                        End If
                        pc = pc + 1
                        For j = 1 To gintHour
                            k = (nichi - 1) * 8 + j
                            ' A slot whose intHOPT is above 29 is treated as a Sentaku entry, and
                            ' its lookups go through Sentaku; otherwise they go through
                            ' Define.JUGYO.
                            If InClass2020(pr).DDHH(nichi)(j).IntNKJH_AR(1).intHOPT > 29 Then
                                bRai = 1
                            Else
                                bRai = 0
                            End If

                            jugyo = InClass2020(pr).DDHH(nichi)(j).IntNKJH_AR(1).intNum
                            ' ChkJ is the character position in a Sentaku CRLT entry's jFlg string
                            ' that is checked for "○" below.
                            ChkJ = InClass2020(pr).DDHH(nichi)(j).IntNKJH_AR(1).intKnum
                            ' strjikanwari is the slot's marker text, which subPrnStar draws
                            ' before the items of every sub-line.
                            strjikanwari = fstrKakuStar(InClass2020(pr).DDHH(nichi)(j).IntNKJH_AR(1).intHOPT)
                            ' The result of sItteModosiTZN decides, through FontBI, the font used
                            ' for this cell's items.
                            WKC = sItteModosiTZN(bRai + 1, jugyo, 0, nichi, j, False, 0)

                            Call FontBI(WKC)
                            ' Each c1flg is one sub-line. An item prints on the sub-line whose
                            ' number equals its gintCPflg entry, so an item whose flag is 0 or
                            ' above cS never prints, and two items with the same number overlap.
                            ' The items are checked in the order 1, 2, 4, 3.
                            For c1flg = 1 To cS
                                If gintCPflg(1) = c1flg Then
                                    ' Cell X: for example cell width 42, gintPrnHmax 6, pc 2, j 3
                                    ' gives 42 * 6 + 42 * 3 = 378. The day block uses gintPrnHmax
                                    ' and the period step uses j.
                                    PrintXY.X = (pc - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * j
                                    PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY + gintzahyoY * c1flg + 1

                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                    Call subPrnStar(Graph, strjikanwari)
                                    ' With gintSenflg set, subSenPRN draws Sentaku slots. On class
                                    ' rows it gets item code 2 for item 1, 1 for item 2 and 4 for
                                    ' item 4, with mode 3 and the class index pr.
                                    If bRai = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, _
                                        jugyo, 2, ChkJ, 3, pr)
                                    ElseIf bRai = 1 Then
                                        Call prnSColorSet(Graph, jugyo)

                                        Select Case gintprnRYAKU
                                            Case 0
                                                Graph.DrawString(fstrMoji(Sentaku(jugyo).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                Graph.DrawString(fstrMoji(Sentaku(jugyo).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                Graph.DrawString(fstrMoji(Sentaku(jugyo).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    Else
                                        ' For an ordinary slot, the lesson comes from the first
                                        ' CRLT entry (index 0) of Define.JUGYO.
                                        Call prnLColorSet(Graph, Define.JUGYO(jugyo).CRLT(0).intL)

                                        Select Case gintprnRYAKU
                                            Case 0
                                                Graph.DrawString(fstrMoji(Lesson(Define.JUGYO(jugyo).CRLT(0).intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                Graph.DrawString(fstrMoji(Lesson(Define.JUGYO(jugyo).CRLT(0).intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                Graph.DrawString(fstrMoji(Lesson(Define.JUGYO(jugyo).CRLT(0).intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If

                                End If
                                If gintCPflg(2) = c1flg Then
                                    PrintXY.X = (pc - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * j
                                    PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY + gintzahyoY * c1flg + 1
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                    Call subPrnStar(Graph, strjikanwari)
                                    If bRai = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, _
                                        jugyo, 1, ChkJ, 3, pr)
                                    ElseIf bRai = 1 Then
                                        ' For a Sentaku slot, only the CRLT entry for this class
                                        ' whose jFlg has "○" at position ChkJ supplies the
                                        ' teacher. The first match is drawn and the search stops;
                                        ' with no match nothing is drawn on this sub-line.
                                        For TC = 1 To Sentaku(jugyo).intCRLTMAX
                                            If Sentaku(jugyo).CRLT(TC).intC = pr And Mid(Sentaku(jugyo).CRLT(TC).jFlg, ChkJ, 1) = "○" Then
                                                Call prnTColorSet(Graph, Sentaku(jugyo).CRLT(TC).intT)
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        Graph.DrawString(fstrMoji(Teach(Sentaku(jugyo).CRLT(TC).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        Graph.DrawString(fstrMoji(Teach(Sentaku(jugyo).CRLT(TC).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        Graph.DrawString(fstrMoji(Teach(Sentaku(jugyo).CRLT(TC).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next

                                    Else
                                        ' For an ordinary slot, the teacher is CRLT(0).intT of
                                        ' Define.JUGYO.
                                        Call prnTColorSet(Graph, Define.JUGYO(jugyo).CRLT(0).intT)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                Graph.DrawString(fstrMoji(Teach(Define.JUGYO(jugyo).CRLT(0).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                Graph.DrawString(fstrMoji(Teach(Define.JUGYO(jugyo).CRLT(0).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                Graph.DrawString(fstrMoji(Teach(Define.JUGYO(jugyo).CRLT(0).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                ' Item 4 is the room, found with the same matching rule as item 2
                                ' but drawn from Room.
                                If gintCPflg(4) = c1flg Then
                                    PrintXY.X = (pc - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * j
                                    PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY + gintzahyoY * c1flg + 1
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)


                                    Call subPrnStar(Graph, strjikanwari)
                                    If bRai = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, _
                                        jugyo, 4, ChkJ, 3, pr)
                                    ElseIf bRai = 1 Then
                                        For TC = 1 To Sentaku(jugyo).intCRLTMAX
                                            If Sentaku(jugyo).CRLT(TC).intC = pr And Mid(Sentaku(jugyo).CRLT(TC).jFlg, ChkJ, 1) = "○" Then
                                                Call prnRColorSet(Graph, Sentaku(jugyo).CRLT(TC).intR)
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        Graph.DrawString(fstrMoji(Room(Sentaku(jugyo).CRLT(TC).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        Graph.DrawString(fstrMoji(Room(Sentaku(jugyo).CRLT(TC).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        Graph.DrawString(fstrMoji(Room(Sentaku(jugyo).CRLT(TC).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Call prnRColorSet(Graph, Define.JUGYO(jugyo).CRLT(0).intR)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                Graph.DrawString(fstrMoji(Room(Define.JUGYO(jugyo).CRLT(0).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                Graph.DrawString(fstrMoji(Room(Define.JUGYO(jugyo).CRLT(0).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                Graph.DrawString(fstrMoji(Room(Define.JUGYO(jugyo).CRLT(0).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                ' Item 3 is the slot's own name: for a Sentaku slot the matching
                                ' entry's JName(TC), otherwise the Define.JUGYO name, colored by
                                ' prnJColorSet from all four indices.
                                If gintCPflg(3) = c1flg Then
                                    PrintXY.X = (pc - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * j
                                    PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY + gintzahyoY * c1flg + 1
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                    Call subPrnStar(Graph, strjikanwari)
                                    ' Item 3 has no subSenPRN branch, so it is drawn the same way
                                    ' whatever gintSenflg is.
                                    If bRai = 1 Then
                                        For TC = 1 To Sentaku(jugyo).intCRLTMAX
                                            If Sentaku(jugyo).CRLT(TC).intC = pr And Mid(Sentaku(jugyo).CRLT(TC).jFlg, ChkJ, 1) = "○" Then
                                                Call prnJColorSet(Graph, Sentaku(jugyo).CRLT(TC).intC, Sentaku(jugyo).CRLT(TC).intR, Sentaku(jugyo).CRLT(TC).intL, Sentaku(jugyo).CRLT(TC).intT)
                                                Graph.DrawString(fstrMoji(Sentaku(jugyo).JName(TC), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Call prnJColorSet(Graph, Define.JUGYO(jugyo).CRLT(0).intC, Define.JUGYO(jugyo).CRLT(0).intR, Define.JUGYO(jugyo).CRLT(0).intL, Define.JUGYO(jugyo).CRLT(0).intT)
                                        Graph.DrawString(fstrMoji(Define.JUGYO(jugyo).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End If
                                End If
                            Next
                            ' After each cell, the font style is rebuilt from gstrRFontBold (bit
                            ' 1, Bold) and gstrRFontItalic (bit 2, Italic), replacing the style
                            ' FontBI chose for the cell.
                            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(1 And CInt(gstrRFontBold)) Or Math.Abs(2 And CInt(gstrRFontItalic)), FontStyle))
                            If gintPrintNaname = 0 Then
                                ' When gintPrintNaname is 0, a cell whose iNM value is 0 or above
                                ' 89 is crossed by a diagonal line.
                                If Class_Renamed(pr).iOPT.iNM(nichi, j) = 0 Or Class_Renamed(pr).iOPT.iNM(nichi, j) > 89 Then
                                    ' The line runs from the cell's top-left, at period j and row
                                    ' clsc, to its bottom-right, at period j + 1 and row clsc + 1.
                                    Graph.DrawLine(PPen, (pc - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * j + kaishiSNG.Width, _
                                        clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY * 2 + kaishiSNG.Height, _
                                        (pc - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (j + 1) + kaishiSNG.Width, _
                                        (clsc + 1) * (gintzahyoY * Tclsc + 2) + gintzahyoY * 2 + kaishiSNG.Height)
                                End If
                            End If
                        Next j
                    Next iDay

                Next c
            End If

            ' This caps the selected teacher count at gintTeach, and the capped value stays in
            ' WKintPrnOptTeach(0) after the routine ends.
            If WKintPrnOptTeach(0).iNum > gintTeach Then
                WKintPrnOptTeach(0).iNum = gintTeach
            End If

            '次の行に進む。（クラス）
            If WKintPrnOptTeach(0).iNum > 0 Then

                ' The teacher rows follow the class rows in the same band, and the same page-break
                ' rules apply.
                For tno = 1 To WKintPrnOptTeach(0).iNum


                    ti = WKintPrnOptTeach(tno).iNum

                    ' clsc continues from the last class row, so teacher rows fill the rest of the
                    ' page before breaking.
                    clsc = clsc + 1
                    If InjNum = 1 Then
                        If gintPageClsSu < clsc Or Ren = 1 Then   'ここは、クラス行数で判断しなきゃいけない
                            '１ページは印刷できないんだな
                            NewP = NewPage(PPEV, Graph)
                            If NewP = False AndAlso GBolPrinter = True AndAlso gintPrintRange = PrintRange.SomePages Then
                                If gintPrintPage > gintPrintToPage Then GoTo PrnEnd
                            ElseIf NewP = False AndAlso GBolPrinter = False Then
                                If gintPrintPage = gintMAXPage Then GoTo PrnEnd
                                Exit Sub
                            End If

                            ' Any nonzero prnInit result counts as True here, so a cancel leaves
                            ' immediately, as on the class side.
                            If prnInit(PPEV) Then
                                Exit Sub
                            End If
                            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

                            PrintXY.X = 0
                            PrintXY.Y = 0
                            Ren = 0
                            clsc = 1
                            ' Header indexes for teachers continue after the class count; for
                            ' example, with 5 classes the first teacher is 6.
                            Call subHutoCT(WKintPrnOptClass(0).iNum + tno)
                            Call prnCTKekaRanM(PPEV, rainichi, WKintPrnOptClass(0).iNum, WKintPrnOptTeach(0).iNum)
                        End If
                    Else
                        InjNum = 1
                        '最初のｸﾗｽのｸﾗｽ名印刷
                        Call subHutoCT(WKintPrnOptClass(0).iNum + tno)
                        Call prnCTKekaRanM(PPEV, rainichi, WKintPrnOptClass(0).iNum, WKintPrnOptTeach(0).iNum)
                    End If


                    '一度印刷した場合
                    prnflg = 2
                    ' prnflg = 2 now marks a teacher row for PrnEnd. Teacher names use the teacher
                    ' color and follow the same shrink and offset rules as class names.
                    PrintXY.X = 1

                    Call prnTColorSet(Graph, ti)
                    FS = PFont.Size

                    Select Case gintprnRYAKUM
                        Case 0
                            strprint = Trim(Teach(ti).strName)
                        Case 1
                            strprint = Trim(Teach(ti).strName1)
                        Case 2
                            strprint = Trim(Teach(ti).strName2)
                    End Select

                    If gintLetters < Len(strprint) Then
                        PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(strprint), PFont.Style)
                    End If

                    PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY * 2 + 1 - (PFont.Size - FS) * 1
                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                    Graph.DrawString(strprint, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    PFont = New Font(PFont.FontFamily, FS, PFont.Style)

                    If Tclsc > 1 Then
                        PrintXY.X = 1
                        PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY * 3 + 1 - (PFont.Size - FS) * 1
                        '教師 UDE
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                        ' Unlike the class side, this branch also sets the font back to FS
                        ' explicitly when no shrink is needed.
                        If gintLetters < Len(Trim(Teach(ti).strZoku3)) Then
                            PFont = New Font(PFont.FontFamily, FS * gintLetters / Len(Trim(Teach(ti).strZoku3)), PFont.Style)
                        Else
                            PFont = New Font(PFont.FontFamily, FS, PFont.Style)
                        End If
                        Graph.DrawString(Trim(Teach(ti).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    End If
                    PFont = New Font(PFont.FontFamily, FS, PFont.Style)
                    ' pc is the number of day columns in a full band, so the totals column keeps
                    ' the same X in a shorter last band.
                    pc = Math.Min(gintPageYobiSu, gintDay)
                    If Tclsc > 1 Then

                        ' The totals sit one cell past the period grid, moved right by half of
                        ' (gintLetters - 1) character widths. The step here uses gintHour, whereas
                        ' the cells use gintPrnHmax.
                        PrintXY.X = 1 + pc * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                        PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY * 2 + 1
                        '教師 UDE
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                        ' With several sub-lines, Tjikan(ti, 1) goes on the second line, and
                        ' Tjikan(ti, 2) is added below with a "+" only when it is above 0.
                        Graph.DrawString(fstrMoji(Tjikan(ti, 1), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        If Tjikan(ti, 2) > 0 Then

                            PrintXY.X = 1 + pc * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                            PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY * 3 + 1
                            '教師 UDE
                            PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                            Graph.DrawString("+" & fstrMoji(Tjikan(ti, 2), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                        End If
                    Else
                        PrintXY.X = 1 + pc * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                        PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY * 2 + 1
                        '教師 UDE
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                        ' With a single sub-line, only Tjikan(ti, 0) is printed.
                        Graph.DrawString(fstrMoji(Tjikan(ti, 0), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                    End If

                    ' pc is reset to count day columns for the cell loop.
                    pc = 0

                    For iDay = rainichi To gintPageYobiSu + rainichi - 1

                        nichi = iDay
                        If nichi > gintDay Then
                            Exit For
                        End If

                        pc = pc + 1

                        For j = 1 To gintHour
                            k = (nichi - 1) * 8 + j
                            ' The same slot decoding as for classes, reading from InTeach2020 with
                            ' the teacher index ti.
                            If InTeach2020(ti).DDHH(nichi)(j).IntNKJH_AR(1).intHOPT > 29 Then
                                bRai = 1
                            Else
                                bRai = 0
                            End If

                            jugyo = InTeach2020(ti).DDHH(nichi)(j).IntNKJH_AR(1).intNum
                            ChkJ = InTeach2020(ti).DDHH(nichi)(j).IntNKJH_AR(1).intKnum
                            strjikanwari = fstrKakuStar(InTeach2020(ti).DDHH(nichi)(j).IntNKJH_AR(1).intHOPT)

                            WKC = sItteModosiTZN(bRai + 1, jugyo, 0, nichi, j, False, 0)

                            Call FontBI(WKC)
                            For c1flg = 1 To cE

                                If gintTPflg(1) = c1flg Then
                                    PrintXY.X = (pc - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * j
                                    PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY + gintzahyoY * c1flg + 1
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                    Call subPrnStar(Graph, strjikanwari)

                                    ' Here prnSColorSet runs before subSenPRN. Teacher rows pass
                                    ' item code 2 for item 1, 3 for item 2 and 4 for item 4, with
                                    ' mode 1 and ti.
                                    If bRai = 1 And gintSenflg = 1 Then
                                        Call prnSColorSet(Graph, jugyo)
                                        Call subSenPRN(PPEV, gintzahyoY + 2, _
                                        jugyo, 2, ChkJ, 1, ti)
                                    ElseIf bRai = 1 Then

                                        Call prnSColorSet(Graph, jugyo)

                                        Select Case gintprnRYAKU
                                            Case 0
                                                Graph.DrawString(fstrMoji(Sentaku(jugyo).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                Graph.DrawString(fstrMoji(Sentaku(jugyo).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                Graph.DrawString(fstrMoji(Sentaku(jugyo).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    Else
                                        Call prnLColorSet(Graph, Define.JUGYO(jugyo).CRLT(0).intL)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                Graph.DrawString(fstrMoji(Lesson(Define.JUGYO(jugyo).CRLT(0).intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                Graph.DrawString(fstrMoji(Lesson(Define.JUGYO(jugyo).CRLT(0).intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                Graph.DrawString(fstrMoji(Lesson(Define.JUGYO(jugyo).CRLT(0).intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If

                                End If
                                If gintTPflg(2) = c1flg Then
                                    PrintXY.X = (pc - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * j
                                    PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY + gintzahyoY * c1flg + 1
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                    Call subPrnStar(Graph, strjikanwari)
                                    If bRai = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, _
                                         jugyo, 3, ChkJ, 1, ti)
                                    ElseIf bRai = 1 Then

                                        For TC = 1 To Sentaku(jugyo).intCRLTMAX
                                            ' On teacher rows, the Sentaku entry must match this
                                            ' teacher (intT = ti) and have "○" at ChkJ; item 2
                                            ' then prints that entry's class.
                                            If Sentaku(jugyo).CRLT(TC).intT = ti And Mid(Sentaku(jugyo).CRLT(TC).jFlg, ChkJ, 1) = "○" Then
                                                Call prnCColorSet(Graph, Sentaku(jugyo).CRLT(TC).intC)
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        Graph.DrawString(fstrMoji(Class_Renamed(Sentaku(jugyo).CRLT(TC).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        Graph.DrawString(fstrMoji(Class_Renamed(Sentaku(jugyo).CRLT(TC).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        Graph.DrawString(fstrMoji(Class_Renamed(Sentaku(jugyo).CRLT(TC).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next

                                    Else
                                        ' For an ordinary slot, the class is CRLT(0).intC of
                                        ' Define.JUGYO.
                                        Call prnCColorSet(Graph, Define.JUGYO(jugyo).CRLT(0).intC)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                Graph.DrawString(fstrMoji(Class_Renamed(Define.JUGYO(jugyo).CRLT(0).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                Graph.DrawString(fstrMoji(Class_Renamed(Define.JUGYO(jugyo).CRLT(0).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                Graph.DrawString(fstrMoji(Class_Renamed(Define.JUGYO(jugyo).CRLT(0).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If

                                If gintTPflg(4) = c1flg Then
                                    PrintXY.X = (pc - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * j
                                    PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY + gintzahyoY * c1flg + 1
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                                    Call subPrnStar(Graph, strjikanwari)

                                    If bRai = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, _
                                         jugyo, 4, ChkJ, 1, ti)
                                    ElseIf bRai = 1 Then
                                        For TC = 1 To Sentaku(jugyo).intCRLTMAX
                                            If Sentaku(jugyo).CRLT(TC).intT = ti And Mid(Sentaku(jugyo).CRLT(TC).jFlg, ChkJ, 1) = "○" Then
                                                Call prnRColorSet(Graph, Sentaku(jugyo).CRLT(TC).intR)
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        Graph.DrawString(fstrMoji(Room(Sentaku(jugyo).CRLT(TC).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        Graph.DrawString(fstrMoji(Room(Sentaku(jugyo).CRLT(TC).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        Graph.DrawString(fstrMoji(Room(Sentaku(jugyo).CRLT(TC).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Call prnRColorSet(Graph, Define.JUGYO(jugyo).CRLT(0).intR)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                Graph.DrawString(fstrMoji(Room(Define.JUGYO(jugyo).CRLT(0).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                Graph.DrawString(fstrMoji(Room(Define.JUGYO(jugyo).CRLT(0).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                Graph.DrawString(fstrMoji(Room(Define.JUGYO(jugyo).CRLT(0).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                ' Item 3 on teacher rows is drawn without any color call, so it
                                ' keeps the brush set by the last item drawn before it.
                                If gintTPflg(3) = c1flg Then
                                    PrintXY.X = (pc - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * j
                                    PrintXY.Y = clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY + gintzahyoY * c1flg + 1
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                    Call subPrnStar(Graph, strjikanwari)

                                    If bRai = 1 Then
                                        For TC = 1 To Sentaku(jugyo).intCRLTMAX
                                            If Sentaku(jugyo).CRLT(TC).intT = ti And Mid(Sentaku(jugyo).CRLT(TC).jFlg, ChkJ, 1) = "○" Then
                                                Graph.DrawString(fstrMoji(Sentaku(jugyo).JName(TC), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Graph.DrawString(fstrMoji(Define.JUGYO(jugyo).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End If

                                End If
                            Next
                            ' The style is reset after every teacher cell, as on the class side.
                            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(1 And CInt(gstrRFontBold)) Or Math.Abs(2 And CInt(gstrRFontItalic)), FontStyle))
                            If gintPrintNaname = 0 Then
                                ' The diagonal line uses the teacher's iNM table, with the same 0
                                ' or above-89 rule.
                                If Teach(ti).iOPT.iNM(nichi, j) = 0 Or Teach(ti).iOPT.iNM(nichi, j) > 89 Then
                                    Graph.DrawLine(PPen, (pc - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * j + kaishiSNG.Width, _
                                        clsc * (gintzahyoY * Tclsc + 2) + gintzahyoY * 2 + kaishiSNG.Height, _
                                        (pc - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (j + 1) + kaishiSNG.Width, _
                                        (clsc + 1) * (gintzahyoY * Tclsc + 2) + gintzahyoY * 2 + kaishiSNG.Height)
                                End If
                            End If
                        Next j
                    Next iDay

                Next tno
            End If
            ' Marks the end of a band, so the next band's first row forces a new page.
            Ren = 1
        Next rainichi
' Reached after the last band, or from a page-range or preview stop. PrintXY.Y still holds the
' last text position set while drawing.
PrnEnd:
        ' The comment text is drawn only when gintCMTFlg is 1 and gintKobetu is 0.
        If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
            ' When the last row was a class row and teacher rows are taller (cE > cS), the comment
            ' moves down (cE - cS - 0.5) lines; for example cE 3, cS 2, gintzahyoY 15 gives 7.5 +
            ' 1.
            If cE > cS And prnflg = 1 Then

                PrintXY.Y = PrintXY.Y + gintzahyoY * ((cE - cS) - 0.5) + 1
            ElseIf cE < cS And prnflg = 2 Then
                ' When the last row was a teacher row and class rows are taller, the shift is (cS
                ' - cE - 0.5) lines down.
                PrintXY.Y = PrintXY.Y - gintzahyoY * ((cE - cS) + 0.5) + 1
            Else
                ' In every other case it moves up half a line.
                PrintXY.Y = PrintXY.Y - (gintzahyoY / 2) + 1
            End If

            ' It then drops two more lines and draws gstrCMT at the left edge kaishiSNG.Width.
            PrintXY.Y = PrintXY.Y + gintzahyoY * 2
            PrintXY.X = kaishiSNG.Width
            Graph.DrawString(gstrCMT, PFont, PBrush, kaishiSNG.Width, PrintXY.Y)
        End If

        ' sEndDOC is reached only through PrnEnd; the early Exit Sub paths and a Cancel at PrnErr
        ' skip it.
        sEndDOC(PPEV)
        ' The completion message appears only for a real printer, not for a preview.
        If GBolPrinter Then
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If
        Exit Sub
PrnErr:
        ' printErr is shown with Retry and Cancel; no other result is handled, so such a result
        ' simply falls out of the Select.
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case DialogResult.Cancel
                GoTo PrnEnd2
            Case DialogResult.Retry
                ' Resume re-runs the statement that raised the error.
                Resume
        End Select

        Exit Sub
' On Cancel the routine ends here without sEndDOC and without the completion message.
PrnEnd2:

        If GBolPrinter Then

        End If
    End Sub

End Module
