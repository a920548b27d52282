' Draws a class-by-period overview onto one print page: each class gets a horizontal band whose
' first column holds its name, followed by one cell per period for each day in the current day
' group. The sub first sets the font size and works out how many days fit across the page and how
' many class bands fit down it. It then loops over day groups on the outside and classes on the
' inside, calling NewPage, prnInit, subHutoCls and prnClsKekaRanM to start a fresh page with
' headings when the band count is exceeded or a new day group begins. Each cell stacks up to four
' text rows, ordered by gintCPflg and filled from JUGYO, or from Sentaku when the slot's intHOPT
' exceeds 29. PFont, PBrush, PrintXY and the gint* layout values are module state that is read and
' rewritten throughout, so they must be set before the call.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Management

Partial Module prin


    '２００３追加
    ''' <summary>
    ''' Draws the class overview for every class in WKintPrnOptClass(1..iNum), with days grouped
    ''' across the width and classes stacked down the page. It relies on the module globals being
    ''' set before the call.
    ''' </summary>
    Public Sub prnClsKekaRan(ByRef PPEV As PrintPageEventArgs, ByRef ViewPage As Integer)
        Dim PG As Graphics = PPEV.Graphics
        ' Clearing any handler and then installing PrinterError sends every runtime error in the
        ' sub to the retry dialog, where Retry re-runs the statement that failed.
        On Error GoTo 0
        On Error GoTo PrinterError
        ' The incoming font size is kept so it can be restored if prnInit fails; later PF is
        ' reused as the unshrunk size of each name.
        Dim PF As Single = PFont.Size
        Dim B As Integer
        Dim intCpcnt As Integer
        Dim intClsNo As Integer
        Dim intRet As Integer
        gintPrintPage = 1
        Dim CNT As Integer
        Dim strOCDay As String
        Dim Iyoubi As Integer
        Dim Kk As Integer
        Dim k As Integer
        Dim hyoudaiGYO As Integer
        Dim index As Integer
        ' 行数をカウントしておく時にCP表示フラグが優先
        intCpcnt = 0
        ' In VB a True comparison converts to -1, so subtracting it adds one for each of the four
        ' flags above zero; intCpcnt is the number of text rows in each cell. For example, flags
        ' 1, 0, 2, 0 give intCpcnt = 2.
        For index = 1 To 4  '2:講師3:教師4.教室の順
            intCpcnt -= (gintCPflg(index) > 0)
        Next index
PrintBashoHieiji:
        Dim hyo As Integer
        Dim INum As Integer
        ' Element 0 of WKintPrnOptClass holds the number of selected classes, and elements 1..hyo
        ' hold their class numbers.
        hyo = WKintPrnOptClass(0).iNum
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            PrnItiranSize(hyo, intCpcnt, PPEV)
        Else
            'ここへ来るときがその紙幅に入ります。
            gintIFontSize = gintRFontSize
        End If
        ' A nonzero result from prnInit aborts the page after restoring the original font size.
        B = prnInit(PPEV)
        If B Then
            PFont = New Font(PFont.FontFamily, PF, PFont.Style)
            Exit Sub
        End If
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

        'gintPageYobiSu＝印刷用紙幅　/ 印刷する曜日・行の高さ（mm / 0.127）
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Days per page are found from the usable width (the page width minus the horizontal
            ' margin and the name column) divided by the cell width and then by the periods per
            ' day. For example, usable 827-40 = 787, divided by 42 is 18.7, and divided by 6
            ' periods is 3.1. Int then gives 3 days, while in this fit-to-page branch the value is
            ' not truncated here.
            gintPageYobiSu = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127F - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour
        Else
            gintPageYobiSu = Int((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.127F - gintzahyoX * gintLetters) / (gintzahyoX * gintLetters + 2) / gintHour)
        End If
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1 '曜日が余白に入りきらない時１日印刷する
        'gintPageClsSu＝印刷用紙長さ / 1行見出し(要素数)（mm / 0.127）
        gintPageClsSu = Int((PPEV.PageBounds.Height - gintRPriterTateyo / 0.127F - gintzahyoY * 4 - 1) / (gintzahyoY * intCpcnt + 2)) - 1
        If gintPageClsSu = 0 Then gintPageClsSu = 1  　'用紙長さが見出しよりも小さい時
        Dim strName As String

        Dim clsflg As Integer

        Dim Kyoushu As Integer
        Dim cntNewPage As Integer
        cntNewPage = 0
        clsflg = 0
        ' The outer loop steps through the days in groups of gintPageYobiSu, and each group prints
        ' every class again on following pages.
        For Kyoushu = 1 To gintDay Step gintPageYobiSu
            PBrush = Brushes.Black
            INum = 0
            hyo = WKintPrnOptClass(0).iNum
            For B = 1 To hyo '1line1line印刷
                intClsNo = WKintPrnOptClass(B).iNum
                INum = INum + 1
                ' clsflg is 0 only for the very first band, which uses the page already begun by
                ' prnInit and draws its heading starting from day 1; every later page goes through
                ' NewPage.
                If clsflg = 1 Then
                    If gintPageClsSu < INum Or cntNewPage = 1 Then
                        NewP = NewPage(PPEV, PG)
                        'Now printing a page of multiple pages
                        If Not NewP AndAlso GBolPrinter AndAlso gintPrintRange = PrintRange.SomePages Then
                            If gintPrintPage > gintPrintToPage Then GoTo Kekkaran1
                        ElseIf Not NewP AndAlso Not GBolPrinter Then
                            ' When not printing to the printer, the sub either finishes at
                            ' gintMAXPage or returns from this page event.
                            If gintPrintPage = gintMAXPage Then
                                GoTo Kekkaran1
                            Else
                                Exit Sub
                            End If
                        End If 'NOT NEWP
                        intRet = prnInit(PPEV)
                        If intRet <> 0 Then Exit Sub
                        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
                        ' 位置をリセットしないと２ページ目以降の余白が印刷されない
                        PrintXY.X = 0
                        PrintXY.Y = 0
                        cntNewPage = 0
                        ' The band index restarts at 1 because band 0's height is taken by the
                        ' headings drawn by prnClsKekaRanM.
                        INum = 1
                        Call subHutoCls(B)
                        Call prnClsKekaRanM(PPEV, Kyoushu, WKintPrnOptClass(0).iNum)
                    End If
                Else
                    clsflg = 1
                    Call subHutoCls(B)
                    Call prnClsKekaRanM(PPEV, 1, WKintPrnOptClass(0).iNum)
                End If '※1　データが１行目に入る

                PrintXY.X = 1
                'スタート

                Call prnCColorSet(PG, intClsNo)
                PF = PFont.Size
                ' gintprnRYAKUM selects which of the three class name fields is printed.
                Select Case gintprnRYAKUM
                    Case 0
                        strName = Trim(Class_Renamed(intClsNo).strName)
                    Case 1
                        strName = Trim(Class_Renamed(intClsNo).strName1)
                    Case 2
                        strName = Trim(Class_Renamed(intClsNo).strName2)
                End Select
                ' A name longer than gintLetters characters gets a proportionally smaller font.
                ' For example, size 10 with 4 letters and a 5-character name gives 8.
                If gintLetters < Len(Trim(strName)) Then
                    PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(strName), PFont.Style)
                End If
                ' The name sits on the band's first row, two heading rows down. Subtracting (new
                ' size - PF), which is negative after shrinking, pushes a smaller name down by the
                ' same amount.
                PrintXY.Y = INum * ((gintzahyoY * intCpcnt) + 2) + (gintzahyoY * 2) + 1 - ((PFont.Size - PF) * 1)
                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                PG.DrawString(strName, PFont, PBrush, PrintXY.X, PrintXY.Y)
                PFont = New Font(PFont.FontFamily, PF, PFont.Style)
                ' With more than one row per cell, strZoku3 is printed on the next line of the
                ' name column, shrunk the same way when it is too long.
                If intCpcnt > 1 Then
                    PrintXY.X = 1
                    PrintXY.Y = INum * ((gintzahyoY * intCpcnt) + 2) + (gintzahyoY * 3) + 1 - ((PFont.Size - PF) * 1)
                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                    If gintLetters < Len(Trim(Class_Renamed(intClsNo).strZoku3)) Then
                        PFont = New Font(PFont.FontFamily, PF * gintLetters / Len(Trim(Class_Renamed(intClsNo).strZoku3)), PFont.Style)
                    End If
                    PG.DrawString(Trim(Class_Renamed(intClsNo).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
                PFont = New Font(PFont.FontFamily, PF, PFont.Style)

                PBrush = Brushes.Black
                Iyoubi = 0
                ' Iyoubi counts the day column within the page and starts from 1 for each group.
                ' The loop stops early on the last group when the days run out before gintDay.
                For Kk = Kyoushu To Kyoushu + gintPageYobiSu - 1
                    hyoudaiGYO = Kk
                    If hyoudaiGYO > gintDay Then Exit For
                    Iyoubi = Iyoubi + 1
                    'hyoudaiGYOは曜日
                    For index = 1 To gintHour
                        CNT = (hyoudaiGYO - 1) * 8 + index
                        Dim inTtekx As Integer
                        ' An intHOPT above 29 marks the slot as a Sentaku entry, so Cnum indexes
                        ' Sentaku; otherwise it indexes JUGYO.
                        If InClass2020(intClsNo).DDHH(hyoudaiGYO)(index).IntNKJH_AR(1).intHOPT > 29 Then
                            inTtekx = 1
                        Else
                            inTtekx = 0
                        End If
                        Dim Cnum As Integer
                        Dim intKflg As Integer

                        Cnum = InClass2020(intClsNo).DDHH(hyoudaiGYO)(index).IntNKJH_AR(1).intNum
                        ' intKflg is used below as the character position in a CRLT entry's jFlg
                        ' string that must hold "○" for that entry to be printed.
                        intKflg = InClass2020(intClsNo).DDHH(hyoudaiGYO)(index).IntNKJH_AR(1).intKnum
                        strOCDay = fstrKakuStar(InClass2020(intClsNo).DDHH(hyoudaiGYO)(index).IntNKJH_AR(1).intHOPT)

                        Dim WINTK As Integer
                        'WKintPrnOptClass(2)=講師　3=教師　1=学級教科　4=教室
                        WINTK = sItteModosiTZN(inTtekx + 1, Cnum, 0, hyoudaiGYO, index, False, 0)
                        '２００３追加
                        FontBI(WINTK)
                        ' Each row number CNT is matched against gintCPflg(1..4), so the flag
                        ' values decide the vertical order of lesson, teacher, room and name rows
                        ' in the cell.
                        For CNT = 1 To intCpcnt
                            '1.学級教科2.講師3.教師4.教室
                            If gintCPflg(1) = CNT Then
                                ' The cell's X is the day-column offset (cell width times
                                ' gintPrnHmax periods) plus the cell width times the period index;
                                ' index starts at 1, so position 0 stays free for the name column.
                                ' For example, width 42, gintPrnHmax 6, Iyoubi 2, index 3 gives
                                ' 252+126 = 378.
                                PrintXY.X = (Iyoubi - 1) * ((gintzahyoX * gintLetters) + 2) * gintPrnHmax + ((gintzahyoX * gintLetters) + 2) * index
                                ' Row CNT lies CNT lines under the band top plus one line, so row
                                ' 1 lines up with the class name.
                                PrintXY.Y = INum * ((gintzahyoY * intCpcnt) + 2) + gintzahyoY + (gintzahyoY * CNT) + 1
                                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                Call subPrnStar(PG, strOCDay)
                                ' When gintSenflg is 1, Sentaku slots are drawn by subSenPRN
                                ' instead of a single name.
                                If inTtekx = 1 And gintSenflg = 1 Then
                                    Call subSenPRN(PPEV, gintzahyoY + 2, Cnum, 2, intKflg, 3, intClsNo)
                                Else
                                    If inTtekx = 1 Then
                                        Call prnSColorSet(PG, Cnum)
                                        Select Case gintprnRYAKU
                                        Case 0
                                            PG.DrawString(fstrMoji(Sentaku(Cnum).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            PG.DrawString(fstrMoji(Sentaku(Cnum).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            PG.DrawString(fstrMoji(Sentaku(Cnum).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    Else
                                        Call prnLColorSet(PG, JUGYO(Cnum).CRLT(0).intL)
                                        Select Case gintprnRYAKU
                                        Case 0
                                            PG.DrawString(fstrMoji(Lesson(JUGYO(Cnum).CRLT(0).intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            PG.DrawString(fstrMoji(Lesson(JUGYO(Cnum).CRLT(0).intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            PG.DrawString(fstrMoji(Lesson(JUGYO(Cnum).CRLT(0).intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                            End If
                            If gintCPflg(2) = CNT Then
                                PrintXY.X = (Iyoubi - 1) * ((gintzahyoX * gintLetters) + 2) * gintPrnHmax + ((gintzahyoX * gintLetters) + 2) * index
                                PrintXY.Y = INum * ((gintzahyoY * intCpcnt) + 2) + gintzahyoY + (gintzahyoY * CNT) + 1
                                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                Call subPrnStar(PG, strOCDay)
                                If inTtekx = 1 And gintSenflg = 1 Then
                                    Call subSenPRN(PPEV, gintzahyoY + 2, Cnum, 1, intKflg, 3, intClsNo)
                                Else
                                    If inTtekx = 1 Then
                                        ' Only the first CRLT entry that belongs to this class and
                                        ' has "○" at position intKflg is printed; if none matches,
                                        ' the row stays empty.
                                        For k = 1 To Sentaku(Cnum).intCRLTMAX
                                            If Sentaku(Cnum).CRLT(k).intC = intClsNo And Mid(Sentaku(Cnum).CRLT(k).jFlg, intKflg, 1) = "○" Then
                                                Call prnTColorSet(PG, Sentaku(Cnum).CRLT(k).intT)
                                                Select Case gintprnRYAKU
                                                Case 0
                                                    PG.DrawString(fstrMoji(Teach(Sentaku(Cnum).CRLT(k).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    PG.DrawString(fstrMoji(Teach(Sentaku(Cnum).CRLT(k).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    PG.DrawString(fstrMoji(Teach(Sentaku(Cnum).CRLT(k).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        ' Ordinary slots always take the teacher, room or lesson
                                        ' from the JUGYO entry's CRLT(0).
                                        Call prnTColorSet(PG, JUGYO(Cnum).CRLT(0).intT)
                                        Select Case gintprnRYAKU
                                        Case 0
                                            PG.DrawString(fstrMoji(Teach(JUGYO(Cnum).CRLT(0).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            PG.DrawString(fstrMoji(Teach(JUGYO(Cnum).CRLT(0).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            PG.DrawString(fstrMoji(Teach(JUGYO(Cnum).CRLT(0).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                            End If
                            If gintCPflg(4) = CNT Then
                                PrintXY.X = (Iyoubi - 1) * ((gintzahyoX * gintLetters) + 2) * gintPrnHmax + ((gintzahyoX * gintLetters) + 2) * index
                                PrintXY.Y = INum * ((gintzahyoY * intCpcnt) + 2) + gintzahyoY + (gintzahyoY * CNT) + 1
                                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                Call subPrnStar(PG, strOCDay)
                                If inTtekx = 1 And gintSenflg = 1 Then
                                    Call subSenPRN(PPEV, gintzahyoY + 2, Cnum, 4, intKflg, 3, intClsNo)
                                Else
                                    If inTtekx = 1 Then
                                        For k = 1 To Sentaku(Cnum).intCRLTMAX
                                            If Sentaku(Cnum).CRLT(k).intC = intClsNo And Mid(Sentaku(Cnum).CRLT(k).jFlg, intKflg, 1) = "○" Then
                                                Call prnRColorSet(PG, Sentaku(Cnum).CRLT(k).intR)
                                                Select Case gintprnRYAKU
                                                Case 0
                                                    PG.DrawString(fstrMoji(Room(Sentaku(Cnum).CRLT(k).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    PG.DrawString(fstrMoji(Room(Sentaku(Cnum).CRLT(k).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    PG.DrawString(fstrMoji(Room(Sentaku(Cnum).CRLT(k).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Call prnRColorSet(PG, JUGYO(Cnum).CRLT(0).intR)
                                        Select Case gintprnRYAKU
                                        Case 0
                                            PG.DrawString(fstrMoji(Room(JUGYO(Cnum).CRLT(0).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 1
                                            PG.DrawString(fstrMoji(Room(JUGYO(Cnum).CRLT(0).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        Case 2
                                            PG.DrawString(fstrMoji(Room(JUGYO(Cnum).CRLT(0).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                            End If
                            ' The brush is set back to black before the row driven by
                            ' gintCPflg(3), because the colour set calls above may have changed
                            ' PBrush.
                            PBrush = Brushes.Black
                            If gintCPflg(3) = CNT Then
                                PrintXY.X = (Iyoubi - 1) * ((gintzahyoX * gintLetters) + 2) * gintPrnHmax + ((gintzahyoX * gintLetters) + 2) * index
                                PrintXY.Y = INum * ((gintzahyoY * intCpcnt) + 2) + gintzahyoY + (gintzahyoY * CNT) + 1
                                PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                Call subPrnStar(PG, strOCDay)
                                ' This row has no subSenPRN branch, so Sentaku slots always print
                                ' the matching entry's JName here.
                                If inTtekx = 1 Then
                                    For k = 1 To Sentaku(Cnum).intCRLTMAX
                                        If Sentaku(Cnum).CRLT(k).intC = intClsNo And Mid(Sentaku(Cnum).CRLT(k).jFlg, intKflg, 1) = "○" Then
                                            Call prnJColorSet(PG, Sentaku(Cnum).CRLT(k).intC, Sentaku(Cnum).CRLT(k).intR, Sentaku(Cnum).CRLT(k).intL, Sentaku(Cnum).CRLT(k).intT)
                                            PG.DrawString(fstrMoji(Sentaku(Cnum).JName(k), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Exit For
                                        End If
                                    Next
                                Else
                                    Call prnJColorSet(PG, JUGYO(Cnum).CRLT(0).intC, JUGYO(Cnum).CRLT(0).intR, JUGYO(Cnum).CRLT(0).intL, JUGYO(Cnum).CRLT(0).intT)
                                    PG.DrawString(fstrMoji(JUGYO(Cnum).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                End If
                            End If
                        Next
                        '2003追加
                        PFont = New Font(PFont.FontFamily, PFont.Size, FontStyle.Regular)
                        If gintPrintNaname = 0 Then
                            '斜線を引く
                            If Class_Renamed(intClsNo).iOPT.iNM(hyoudaiGYO, index) = 0 Or Class_Renamed(intClsNo).iOPT.iNM(hyoudaiGYO, index) > 89 Then
                                PG.DrawLine(PPen, (Iyoubi - 1) * ((gintzahyoX * gintLetters) + 2) * gintPrnHmax + ((gintzahyoX * gintLetters) + 2) * index + kaishiSNG.Width, INum * ((gintzahyoY * intCpcnt) + 2) + (gintzahyoY * 2) + kaishiSNG.Height, (Iyoubi - 1) * ((gintzahyoX * gintLetters) + 2) * gintPrnHmax + ((gintzahyoX * gintLetters) + 2) * (index + 1) + kaishiSNG.Width, (INum + 1) * ((gintzahyoY * intCpcnt) + 2) + (gintzahyoY * 2) + kaishiSNG.Height)
                            End If
                        End If
                    Next
                Next
            Next '学級印刷
            ' Setting cntNewPage makes the first class of the next day group force a new page.
            cntNewPage = 1
        Next
Kekkaran1:
        ' The optional comment line is printed one line under the last drawn position and at the
        ' left starting edge, and only when gintKobetu is 0.
        If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
            '2006/3/17以後
            PG.DrawString("", PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
            PrintXY.Y = PrintXY.Y + gintzahyoY + 1
            PrintXY.X = kaishiSNG.Width
            PG.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If
        ' sEndDOC runs both after a normal finish and after the range or maximum page jumps above.
        Call sEndDOC(PPEV)
        PBrush = Brushes.Black
        If GBolPrinter Then
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If
        Exit Sub
PrinterError:
        ' Retry resumes at the failing statement and Cancel jumps to PrinterCancel; any other
        ' result returns at once.
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case DialogResult.Cancel
                GoTo PrinterCancel
            Case DialogResult.Retry
                Resume
            Case Else
                Exit Sub
        End Select
PrinterCancel:
        ' On cancel, control falls through to the end of the sub without calling sEndDOC.
        If GBolPrinter Then
        End If
    End Sub
End Module
