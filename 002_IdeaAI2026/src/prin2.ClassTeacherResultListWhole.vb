' Draws one print or preview page of a timetable list in which every class row is followed by
' every teacher row, with the days laid across the page in bands that fit its width. The routine
' first merges the class and teacher work tables into WKPrnTable and sizes the font. It then
' derives how many days fit across a page and how many rows fit down it. It walks the day bands,
' then the class rows, then the teacher rows, and calls NewPage, prnInit and prnCTKekaRanM
' whenever a row overflows the page or a new band starts. Each cell is filled from a tblCRLTStar
' record, and gintCPflg and gintTPflg decide which field goes on which line of a row.
Imports System.Runtime.InteropServices 'インポート情報


Partial Module prin2
#Region "クラス別印刷全体　1.26.1.3   blnKankaku改行なし"
    ''' <summary>
    ''' PPEV supplies the Graphics and the page bounds for every measure below, and ViewPage is not
    ''' read here. The layout lives in module-level fields such as PFont, PrintXY, gintPageYobiSu,
    ''' gintPageClsSu and gintPrintPage, which this routine overwrites as it goes.
    ''' </summary>
    Public Sub prnCTKekaRanA(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
        '1.26.1.3      blnKankaku改行なし
        '1.26.1.2      Delete-------------ViewPageを追加。
        '1.25.0.0      object宣言を追加    Nomration(Graphics) -> Nomration(ByVal g As System.Drawing.Graphics)
        '1.24.6.0      行間調整。Check:i
        '1.23.0.7      印刷文字ピッチ設定
        '1.23.0.7      A3製紙対応
        '1.23.0.6      31行印刷対応
        '1.21.0.0      gintLetters*prnH
        '2015/05/02 1.21.0.0-----gintLetters,gintPrnHmax==2
        '2015/04/10 1.21.0.0-----gintKeiStarX* gintprnH 追加
        '2015/01/07 1.21.0.0-----     .SomePages 設定
        '2014/10/12 1.20.0.4 prn21 prnCTKekaRanY,Mからコピー
        '2014/10/08 1.20.0.4-----gintPageYobiSu =External
        '2014/10/06 1.20.0.4-----星のフォントカラー
        '2014/09/23 1.20.0.4-----1行に複数印刷
        Dim IP, I, J, Jt2, Kt2, K, L, m As Integer, R As Integer  'ループカウンタ
        ' KN holds the class or teacher number of the current row, CC the value from
        ' sItteModosiTZN handed to FontBI, and JK the line slot in the teacher section.
        Dim KN, CC, CLH, JK, I_Renamed As Integer
        Dim gintstrNum, STRNG As Integer
        Dim str1, STR2 As String
        ' Cline and CL become the number of visible line slots for class rows and teacher rows,
        ' counted from gintCPflg and gintTPflg below.
        Dim Cline, CL As Integer
        Dim G As System.Drawing.Graphics = PPEV.Graphics '----ClassX----for On Error
        ' PrintFont4 first keeps the caller's font size so an early exit can restore it. Later it
        ' holds the row font size while a long name is printed in a shrunken font.
        Dim PrintFont4 As Single
        ' Any runtime error raised from here on jumps to PrintError.
        On Error GoTo PrintError 'エラートラップのルーチン指定

        ' One record is reused for every cell: each cell passes it to sPCLSJCRLT or sPTEAJCRLT and
        ' then draws its intL, intT, intR, intC, sName and KakuFLG fields.
        Dim da As New prin2.tblCRLTStar
        '-------------------------------------------
        PrintFont4 = PFont.Size      '9/18
        '-------------------------------------------
        'ワーク領域作成
        sPTEAJCount(prin.WKintPrnOptTeach)
        ' Both count routines must run first, because the lengths of WKPrnTableC and WKPrnTableT
        ' are read on the next line.
        sPCLSJCount(prin.WKintPrnOptClass)
        ' WKPrnTable keeps its content and is resized to hold as many entries as both tables
        ' together; ReDim takes an upper bound, hence the minus 1.
        ReDim Preserve basLogging.WKPrnTable(basLogging.WKPrnTableC.Length + basLogging.WKPrnTableT.Length - 1)
        '印刷範囲Yobiを印刷する
        Dim WKPrnT = basLogging.WKPrnTable(basLogging.WKPrnTableC.Length - 2).Clones()
        basLogging.WKPrnTableT.CopyTo(basLogging.WKPrnTable, basLogging.WKPrnTableC.Length - 2)
        basLogging.WKPrnTable(basLogging.WKPrnTableC.Length - 2) = WKPrnT.Clones()
        '-------------------------------------------
        gintPrintPage = 1           ', gintMAXPage As Integer   '現在,MAX,

        Cline = 0
        CL = 0
        ' VB turns a true comparison into -1, so subtracting it adds one per nonzero flag.
        ' Example: gintCPflg values 1, 2, 0, 3 give Cline = 3.
        For I = 1 To 4
            Cline = Cline - (prin.gintCPflg(I) > 0)
            CL = CL - (prin.gintTPflg(I) > 0)
        Next

        ' gintClsZ, the lines per row, is the larger of the two counts, so class and teacher rows
        ' share one row height of gintzahyoY * gintClsZ + 2.
        Dim gintClsZ As Integer = Cline
        If CL > Cline Then gintClsZ = CL

        I = WKPrnTableC(0).iNum
        J = WKPrnTableT(0).iNum
        ' When either size flag is set, prnITIRANSize2 receives the total row count and the lines
        ' per row; otherwise the list font size is taken straight from gintRFontSize.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then '１１０％でも出力できる      Does not exist
            Call prnITIRANSize2(I + J, gintClsZ, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If
        '-------------------------------------------

        If prnInit(PPEV) <> 0 Then
            ' prnInit returned nonzero: the font goes back to the size saved on entry and nothing
            ' is drawn.
            PFont = New Font(PFont.FontFamily, PrintFont4, PFont.Style)
            Exit Sub
        End If
        '↓--------------------------------------------------
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)      '----2003/10/10
        ' CountTjikan runs before any row is drawn; Tjikan is read later for the hour totals at
        ' the end of each teacher row.
        CountTjikan()

        '印刷列数    gintHour、gintzahyoX文字幅、gintLetters文字数
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then         '１１０％でも出力できる      Does not exist
            ' Days per band: take the page width less the margin term for both sides and one label
            ' column, divide by the column width gintzahyoX * gintLetters + 2, then by periods per
            ' day. The 0.001 lifts a quotient that rounding left just under a whole number.
            ' Example: width 850, margin total 50, gintzahyoX 10, gintLetters 3 and 6 periods give
            ' 770 / 32 / 6 ≈ 4.01, so 4 days.
            gintPageYobiSu = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / Define.gintHour + 0.001
        Else
            gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / Define.gintHour + 0.001)
        End If
        ' A page too narrow for one full day still prints one day per band, which also keeps the
        ' Step of the day loop from being zero.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1
        '印刷行数    gintzahyoY文字幅、gintClsZ文字数
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Rows per page: take the height less both margins, three heading line heights and 1,
            ' divide by the row height, then subtract one row. Example: height 1100, margin total
            ' 100, gintzahyoY 12 and gintClsZ 3 give 963 / 38 ≈ 25.3, so 25, minus 1 = 24. This
            ' branch rounds with CInt; the other truncates with Int.
            gintPageClsSu = CInt((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * gintClsZ + 2)) - 1
        Else
            gintPageClsSu = Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.254 * 2 - gintzahyoY * 3 - 1) / (gintzahyoY * gintClsZ + 2)) - 1
        End If
        ' Only a zero result is raised to 1.
        If gintPageClsSu = 0 Then gintPageClsSu = 1

        Dim CCAA As Integer '--Line初期設定--------------------------------------------
        ' VCount is set to 1 at the end of each day band, which forces the first row of the next
        ' band onto a new page, and it is cleared after each page break.
        Dim VCount As Integer '--Line初期設定--------------------------------------------
        '先生
        VCount = 0
        ' IP stays 0 until the first row; that row uses the page prnInit already prepared above
        ' and only needs its headings, while every later page comes from NewPage.
        IP = 0
        ' Each pass prints one band of gintPageYobiSu days, first for all class rows and then for
        ' all teacher rows. Example: gintDay 6 with 4 days per band gives m = 1 and m = 5, and the
        ' second band holds only days 5 and 6.
        For m = 1 To gintDay Step gintPageYobiSu    '曜日表示の繰り返し
            ' J is the row number on the current page; it restarts per band and keeps counting
            ' from the class rows into the teacher rows.
            J = 0
            If WKPrnTableC(0).iNum > 0 Then
                For Kt2 = 1 To WKPrnTableC(0).iNum
                    ' KN is the class number stored in the work table entry, and Kt2 is only its
                    ' position in the table.
                    KN = WKPrnTableC(Kt2).iNum
                    J = J + 1
                    If IP = 1 Then
                        ' A break happens when this row would exceed gintPageClsSu rows or is the
                        ' first row of a new band. Example: with 24 rows per page, J = 25 triggers
                        ' it and the row is drawn again as row 1.
                        If gintPageClsSu < J Or VCount = 1 Then
                            NewP = NewPage(PPEV, G)
                            ' NewPage returning False ends output when printing a page range past
                            ' its last page, or in preview once gintMAXPage is reached; both jump
                            ' to 4001 to finish. A preview below gintMAXPage leaves the routine
                            ' with the page as drawn.
                            If NewP = False And GBolPrinter = True And gintPrintRange = Printing.PrintRange.SomePages Then
                                If gintPrintPage > gintPrintToPage Then
                                    GoTo 4001
                                End If
                            ElseIf NewP = False And GBolPrinter = False Then 'プレビュー
                                If gintPrintPage = gintMAXPage Then
                                    GoTo 4001
                                Else
                                    Exit Sub
                                End If
                            End If
                            ' Each new page calls prnInit again, and a nonzero result ends the
                            ' routine before the font and position resets below.
                            CCAA = prnInit(PPEV)              '--Line初期設定--------------------------------------------
                            If CCAA <> 0 Then Exit Sub
                            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
                            PrintXY.X = 0
                            PrintXY.Y = 0
                            VCount = 0
                            ' The row that caused the break becomes row 1, and the headings are
                            ' redrawn through SubHutoAll and prnCTKekaRanM with the band start m
                            ' and both row counts.
                            J = 1
                            Call SubHutoAll(Kt2)             '曜日先生ずれ分類
                            Call prnCTKekaRanM(PPEV, m, WKPrnTableC(0).iNum, WKPrnTableT(0).iNum)
                        End If
                    Else
                        IP = 1
                        Call SubHutoAll(Kt2)           'Sub name　--①
                        ' Day 1 is passed, which is the band start here because only the very
                        ' first row reaches this branch.
                        Call prnCTKekaRanM(PPEV, 1, WKPrnTableC(0).iNum, WKPrnTableT(0).iNum)
                    End If
                    '①
                    If J = 1 Or WKPrnTable(Kt2).iCNT = 1 Then
                        PrintXY.X = 1
                        Call prnCColorSet(G, KN)         '先生ColorSet
                        PrintFont4 = PFont.Size
                        ' gintprnRYAKUM picks one of three name fields; any other value leaves
                        ' str1 as it was.
                        Select Case gintprnRYAKUM
                            Case 0
                                str1 = Trim$(Class_Renamed(KN).strName)
                            Case 1
                                str1 = Trim$(Class_Renamed(KN).strName1)
                            Case 2
                                str1 = Trim$(Class_Renamed(KN).strName2)
                        End Select
                        ' A name longer than gintLetters gets a proportionally smaller font so it
                        ' fits the label column. Example: size 9, gintLetters 4 and a 6-character
                        ' name give 9 * 4 / 6 = 6 points.
                        If gintLetters < Len(str1) Then
                            PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(str1), PFont.Style)
                        End If
                        ' Subtracting the size change moves shrunken text down by the size lost, 3
                        ' in the 9-to-6 example.
                        PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY * 2 + 1 - (PFont.Size - PrintFont4) * 1
                        ' kaishiSNG and PrintBSSize are added to every computed position, so all
                        ' formulas give offsets from that origin.
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        G.DrawString(str1, PFont, PBrush, PrintXY.X, PrintXY.Y)
                        ' The saved size is restored at once so the second line and the cells are
                        ' not drawn small.
                        PFont = New Font(PFont.FontFamily, PrintFont4, PFont.Style)
                        ' With more than one line per row, strZoku3 goes one gintzahyoY lower and
                        ' is shrunk the same way when too long; the size term is zero there
                        ' because the font was just restored.
                        If gintClsZ > 1 Then
                            PrintXY.X = 1
                            PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY * 3 + 1 - (PFont.Size - PrintFont4) * 1
                            PrintXY = PrintXY + kaishiSNG + PrintBSSize
                            If gintLetters < Len(Trim$(Class_Renamed(KN).strZoku3)) Then
                                PFont = New Font(PFont.FontFamily, PrintFont4 * gintLetters / Len(Trim$(Class_Renamed(KN).strZoku3)), PFont.Style)
                            End If
                            G.DrawString(Trim$(Class_Renamed(KN).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                        PFont = New Font(PFont.FontFamily, PrintFont4, PFont.Style)
                    End If
                    '-------------------------------------------------------------------
                    '① End

                    '-------------------------------------------------------------------
                    '②先生    ----gintKekku = 1 And gintUnkyo = 0（欠講前を取消しのみ）
                    R = 0
                    ' L walks the days of the band, and R is the 1-based day block within it. The
                    ' Exit For stops a short final band at gintDay.
                    For L = m To m + gintPageYobiSu - 1
                        Dim gintDayL As Integer = L
                        If gintDayL > gintDay Then Exit For                  'gintDay
                        R = R + 1
                        ' K runs over the periods of the day, and each day and period pair is one
                        ' cell.
                        For K = 1 To gintHour                        'gintHour
                            CLH = (gintDayL - 1) * 8 + K

                            ' The cell record for this class, day and period goes into da, and its
                            ' KakuFLG is kept in STR2 for subPrnStar on each line of the cell.
                            Call sPCLSJCRLT(gintDayL, K, WKPrnTableC(Kt2), da)
                            STR2 = da.KakuFLG  '-------------------------------

                            ' The result of sItteModosiTZN sets the cell font through FontBI
                            ' before any line is drawn.
                            CC = sItteModosiTZN(gintstrNum + 1, STRNG, 0, gintDayL, K, False, 0)
                            Call FontBI(CC)  'cor
                            '-------prnKamoku---------------------但し先生の設定。出力学年は選択しない，
                            '上下段-------------------------------------
                            '--------------------------

                            For Jt2 = 1 To Cline                      '行数gintCPflg
                                '②0101
                                If gintCPflg(1) = Jt2 Then
                                    ' gintCPflg(n) holds the line slot of field n (1 lesson, 2
                                    ' teacher, 4 room, 3 the record's own name), and 0 hides it;
                                    ' since Cline counts the nonzero flags, Jt2 never reaches a
                                    ' flag above Cline. X: each band day spans gintPrnHmax columns
                                    ' and period K sits K columns in. Example: column width 32,
                                    ' gintPrnHmax 6, R = 2 and K = 3 give 192 + 96 = 288.
                                    PrintXY.X = (R - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * K '＋.Ｘ列
                                    ' Slot Jt2 lies gintzahyoY * (Jt2 + 1) + 1 below the row top,
                                    ' so slot 1 lines up with the row label.
                                    PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY + (gintzahyoY * Jt2) + 1
                                    PrintXY = PrintXY + kaishiSNG + PrintBSSize
                                    ' subPrnStar is called before each field with the cell's
                                    ' KakuFLG, once PrintXY holds the field position.
                                    Call subPrnStar(G, STR2)  '----------2019/10/28
                                    Call prnLColorSet(G, da.intL)      'ColorSet
                                    Select Case gintprnRYAKU
                                        Case 0
                                            G.DrawString(fstrMoji(Lesson(da.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            G.DrawString(fstrMoji(Lesson(da.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            G.DrawString(fstrMoji(Lesson(da.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                                '-------------------------------

                                If gintCPflg(2) = Jt2 Then
                                    PrintXY.X = (R - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * K
                                    PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY + (gintzahyoY * Jt2) + 1
                                    PrintXY = PrintXY + kaishiSNG + PrintBSSize
                                    Call subPrnStar(G, STR2)  '----------2019/10/28
                                    Call prnTColorSet(G, da.intT)      'ColorSet
                                    Select Case gintprnRYAKU
                                        Case 0
                                            G.DrawString(fstrMoji(Teach(da.intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            G.DrawString(fstrMoji(Teach(da.intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            G.DrawString(fstrMoji(Teach(da.intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                                If gintCPflg(4) = Jt2 Then
                                    PrintXY.X = (R - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * K
                                    PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY + (gintzahyoY * Jt2) + 1
                                    PrintXY = PrintXY + kaishiSNG + PrintBSSize
                                    Call subPrnStar(G, STR2)
                                    Call prnRColorSet(G, da.intR)      'ColorSet
                                    Select Case gintprnRYAKU
                                        Case 0
                                            G.DrawString(fstrMoji(Room(da.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            G.DrawString(fstrMoji(Room(da.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            G.DrawString(fstrMoji(Room(da.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                                If gintCPflg(3) = Jt2 Then
                                    PrintXY.X = (R - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * K
                                    PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY + (gintzahyoY * Jt2) + 1
                                    PrintXY = PrintXY + kaishiSNG + PrintBSSize
                                    Call subPrnStar(G, STR2)  '----------2019/10/28
                                    Call prnJColorSet(G, da.intC, da.intR, da.intL, da.intT)      'ColorSet
                                    ' Slot 3 prints the record's sName directly, and prnJColorSet
                                    ' receives all four numbers of the record.
                                    G.DrawString(fstrMoji(da.sName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End If
                            Next Jt2
                            'PFont.Bold Italic ↓
                            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(1 And gstrRFontBold) Or Math.Abs(2 And gstrRFontItalic), FontStyle))
                            If gintPrintNaname = 0 Then  'IIdea7（年）
                                ' With gintPrintNaname 0 and this class's iNM value for the day
                                ' and period either 0 or above 89, a line crosses the cell from
                                ' its top-left corner to the top-left corner of the cell one down
                                ' and one right.
                                If (Class_Renamed(KN).iOPT.iNM(gintDayL, K) = 0 Or (Class_Renamed(KN).iOPT.iNM(gintDayL, K) > 89)) Then          '２月１４日→先生コード
                                    G.DrawLine(PPen, (R - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * K + kaishiSNG.Width, J * (gintzahyoY * gintClsZ + 2) + gintzahyoY * 2 + kaishiSNG.Height, (R - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (K + 1) + kaishiSNG.Width, (J + 1) * (gintzahyoY * gintClsZ + 2) + gintzahyoY * 2 + kaishiSNG.Height)
                                End If
                            End If
                        Next K
                    Next L
                    '②End----------先生------------------------------------
                Next Kt2
                '①End------先生------------------------------------------------------------------

            End If

            '③End------先生------------------------------------------------------------------

            '-------------------------------------------------------------------
            '教室先生     --合併時の処理-------------------
            '-------------------------------------------------------------------
            '先生は生徒の下
            If WKPrnTableT(0).iNum > 0 Then
                ' Teacher rows repeat the class-row steps with teacher data; J continues from the
                ' last class row, so teachers follow the classes on the same page while rows
                ' remain.
                For Kt2 = 1 To WKPrnTableT(0).iNum
                    KN = WKPrnTableT(Kt2).iNum
                    J = J + 1
                    '-----------------------------------------------
                    If IP = 1 Then
                        If gintPageClsSu < J Or VCount = 1 Then
                            NewP = NewPage(PPEV, G)
                            If NewP = False And GBolPrinter = True And gintPrintRange = Printing.PrintRange.SomePages Then
                                If gintPrintPage > gintPrintToPage Then
                                    GoTo 4001
                                End If
                            ElseIf NewP = False And GBolPrinter = False Then 'プレビュー
                                If gintPrintPage = gintMAXPage Then
                                    GoTo 4001
                                Else
                                    Exit Sub
                                End If
                            End If
                            ' Here a nonzero result from prnInit stops drawing, as in the class
                            ' section.
                            If prnInit(PPEV) Then '--Line初期設定--------------------------------------------
                                Exit Sub
                            End If
                            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
                            PrintXY.X = 0
                            PrintXY.Y = 0
                            VCount = 0
                            J = 1
                            Call SubHutoAll(Kt2)        '曜日先生ずれ分類
                            Call prnCTKekaRanM(PPEV, m, WKPrnTableC(0).iNum, WKPrnTableT(0).iNum)
                        End If
                    Else
                        IP = 1
                        Call SubHutoAll(Kt2)        '曜日先生ずれ分類
                        ' m is 1 here as well, because IP is 0 only before the first row of the
                        ' first band.
                        Call prnCTKekaRanM(PPEV, m, WKPrnTableC(0).iNum, WKPrnTableT(0).iNum)
                    End If
                    '①
                    If J = 1 Or WKPrnTable(Kt2).iCNT = 1 Then
                        PrintXY.X = 1
                        Call prnTColorSet(G, KN)        '先生ColorSet
                        PrintFont4 = PFont.Size
                        Select Case gintprnRYAKUM
                            Case 0
                                STR2 = Trim$(Teach(KN).strName)
                            Case 1
                                STR2 = Trim$(Teach(KN).strName1)
                            Case 2
                                STR2 = Trim$(Teach(KN).strName2)
                        End Select
                        If gintLetters < Len(STR2) Then  '2003/09/18
                            PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(STR2), PFont.Style)
                        End If
                        PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY * 2 + 1 - (PFont.Size - PrintFont4) * 1
                        PrintXY = PrintXY + kaishiSNG + PrintBSSize
                        G.DrawString(STR2, PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PFont = New Font(PFont.FontFamily, PrintFont4, PFont.Style)
                        If gintClsZ > 1 Then
                            PrintXY.X = 1
                            PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY * 3 + 1 - (PFont.Size - PrintFont4) * 1

                            If gintLetters < Len(Trim$(Teach(KN).strZoku3)) Then
                                PFont = New Font(PFont.FontFamily, PrintFont4 * gintLetters / Len(Trim$(Teach(KN).strZoku3)), PFont.Style)
                            End If

                            PrintXY = PrintXY + kaishiSNG + PrintBSSize
                            G.DrawString(Trim$(Teach(KN).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                        PFont = New Font(PFont.FontFamily, PrintFont4, PFont.Style)

                        '-----------------------------------------------------
                        '時間数の表示

                        If gintClsZ > 1 Then
                            '上下段
                            PrintXY.X = gintDay * Define.gintHour * (gintzahyoX * gintLetters + 2) + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                            ' The teacher's hour totals go in a column after all gintDay days of
                            ' periods, whatever band is printing, shifted right by half of
                            ' gintLetters - 1 characters. Two-line rows show Tjikan(KN, 1) and,
                            ' when it is above 0, "+" with Tjikan(KN, 2) below. Single-line rows
                            ' show Tjikan(KN, 0).
                            PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY * 2 + 1
                            PrintXY = PrintXY + kaishiSNG + PrintBSSize
                            G.DrawString(fstrMoji(CStr(Tjikan(KN, 1)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            If Tjikan(KN, 2) > 0 Then
                                PrintXY.X = gintDay * Define.gintHour * (gintzahyoX * gintLetters + 2) + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                                PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY * 3 + 1
                                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                                G.DrawString("+" & fstrMoji(CStr(Tjikan(KN, 2)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            End If
                        Else
                            PrintXY.X = gintDay * Define.gintHour * (gintzahyoX * gintLetters + 2) + (gintzahyoX * gintLetters + 2) + gintzahyoX * (gintLetters - 1) / 2
                            PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY * 2 + 1
                            PrintXY = PrintXY + kaishiSNG + PrintBSSize
                            G.DrawString(fstrMoji(CStr(Tjikan(KN, 0)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    End If
                    '②先生    ----gintKekku = 1 And gintUnkyo = 0（欠講前を取消しのみ）
                    R = 0
                    ' Same band walk as for class rows, but the period loop here runs to
                    ' Define.gintHour.
                    For L = m To m + gintPageYobiSu - 1
                        Dim gintDayL As Integer = L
                        If gintDayL > gintDay Then Exit For                  'gintDay
                        R = R + 1
                        For I_Renamed = 1 To Define.gintHour                            'gintHour
                            '2007/10/07
                            CLH = (gintDayL - 1) * 8 + I_Renamed

                            ' The teacher cell record is loaded from the merged WKPrnTable entry
                            ' at position Kt2.
                            Call sPTEAJCRLT(gintDayL, I_Renamed, WKPrnTable(Kt2), da)
                            STR2 = da.KakuFLG  '-------------------------------
                            CC = sItteModosiTZN(gintstrNum + 1, STRNG, 0, gintDayL, I_Renamed, False, 0)
                            Call FontBI(CC)   'cor
                            '-------prnKamoku---------------------但し先生の設定。出力学年は選択しない，
                            '上下段-------------------------------------
                            '--------------------------
                            For JK = 1 To CL                      '行数gintTPflg
                                '②0130
                                If gintTPflg(1) = JK Then
                                    ' gintTPflg plays the role of gintCPflg for teacher rows: 1
                                    ' lesson, 2 class, 4 room and 3 the record's name, each placed
                                    ' on its slot JK up to CL.
                                    PrintXY.X = (R - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * I_Renamed '＋.Ｘ列
                                    PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY + (gintzahyoY * JK) + 1
                                    PrintXY = PrintXY + kaishiSNG + PrintBSSize
                                    Call subPrnStar(G, STR2)
                                    Call prnLColorSet(G, da.intL)      'ColorSet
                                    Select Case gintprnRYAKU
                                        Case 0
                                            G.DrawString(fstrMoji(Lesson(da.intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            G.DrawString(fstrMoji(Lesson(da.intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            G.DrawString(fstrMoji(Lesson(da.intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If

                                If gintTPflg(2) = JK Then
                                    PrintXY.X = (R - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * I_Renamed
                                    PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY + (gintzahyoY * JK) + 1
                                    PrintXY = PrintXY + kaishiSNG + PrintBSSize
                                    Call subPrnStar(G, STR2)
                                    Call prnCColorSet(G, da.intC)      'ColorSet
                                    Select Case gintprnRYAKU
                                        Case 0
                                            G.DrawString(fstrMoji(Class_Renamed(da.intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            G.DrawString(fstrMoji(Class_Renamed(da.intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            G.DrawString(fstrMoji(Class_Renamed(da.intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                                If gintTPflg(4) = JK Then
                                    PrintXY.X = (R - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * I_Renamed
                                    PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY + (gintzahyoY * JK) + 1
                                    PrintXY = PrintXY + kaishiSNG + PrintBSSize
                                    Call subPrnStar(G, STR2)
                                    Call prnRColorSet(G, da.intR)      'ColorSet
                                    Select Case gintprnRYAKU
                                        Case 0
                                            G.DrawString(fstrMoji(Room(da.intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            G.DrawString(fstrMoji(Room(da.intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            G.DrawString(fstrMoji(Room(da.intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End Select
                                End If
                                If gintTPflg(3) = JK Then
                                    PrintXY.X = (R - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * I_Renamed
                                    PrintXY.Y = J * (gintzahyoY * gintClsZ + 2) + gintzahyoY + (gintzahyoY * JK) + 1
                                    PrintXY = PrintXY + kaishiSNG + PrintBSSize
                                    Call subPrnStar(G, STR2)
                                    Call prnJColorSet(G, da.intC, da.intR, da.intL, da.intT)      'ColorSet
                                    G.DrawString(fstrMoji(da.sName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End If
                            Next JK
                            'PFont.Bold Italic ↓
                            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(1 And gstrRFontBold) Or Math.Abs(2 And gstrRFontItalic), FontStyle))
                            If gintPrintNaname = 0 Then  'IIdea7（年）
                                ' Same diagonal rule as for class rows, tested against the
                                ' teacher's iNM value for this day and period.
                                If (Teach(KN).iOPT.iNM(gintDayL, I_Renamed) = 0 Or (Teach(KN).iOPT.iNM(gintDayL, I_Renamed) > 89)) Then          '２月１４日→先生コード--会場
                                    G.DrawLine(PPen, (R - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * I_Renamed + kaishiSNG.Width, J * (gintzahyoY * gintClsZ + 2) + gintzahyoY * 2 + kaishiSNG.Height, (R - 1) * (gintzahyoX * gintLetters + 2) * gintPrnHmax + (gintzahyoX * gintLetters + 2) * (I_Renamed + 1) + kaishiSNG.Width, (J + 1) * (gintzahyoY * gintClsZ + 2) + gintzahyoY * 2 + kaishiSNG.Height)
                                End If
                            End If
                        Next I_Renamed
                    Next L
                    '②End----------先生------------------------------------
                Next Kt2
            End If
            '③End------教室先生---------------------------------------------------
            VCount = 1        '２ページめ以降に
        Next m

        '--------------------------------------------------------------------
        '下に出力
4001:
        ' Reached after the last band or by a jump from a page break. When gintCMTFlg is 1 and
        ' gintKobetu is 0, gstrCMT is printed one line height plus 1 below the last drawn
        ' position.
        If gintCMTFlg = 1 And gintKobetu = 0 Then
            PrintXY.Y = PrintXY.Y + gintzahyoY + 1
            PrintXY.X = kaishiSNG.Width
            G.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If
        ' sEndDOC ends the output, and the completion message appears only when GBolPrinter is
        ' True.
        Call sEndDOC(PPEV)
        If GBolPrinter = True Then
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If
        Exit Sub

PrintError:                                     ''エラートラップ
        ' Retry re-runs the statement that failed. Cancel falls out of the Select and reaches End
        ' Sub without sEndDOC or any message.
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case Windows.Forms.DialogResult.Retry
                Resume
            Case Windows.Forms.DialogResult.Cancel
        End Select

        If GBolPrinter = True Then

        End If

    End Sub

#End Region
End Module
