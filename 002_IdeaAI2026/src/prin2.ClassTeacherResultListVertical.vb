' Prints a vertical timetable list. Each selected class gets a column, followed by each selected
' teacher, and rows run over days and hours with up to four text lines per cell. The routine reads
' only module-wide state: page metrics from prnInit, the shared PFont, PPen and PBrush, the
' field-to-line flags gintCPflg and gintTPflg, and the timetable arrays InClass2020 and
' InTeach2020 with their look-ups in JUGYO, Sentaku, Lesson, Teach, Class_Renamed and Room. Days
' are taken in bands of gintPageYobiSu. Within a band, classes and then teachers are laid out left
' to right. When a column no longer fits or a new band starts, NewPage, prnInit, subHutoCT and
' prnCTKekaRanTM run in that order. At the end an optional comment line is drawn and sEndDOC is
' called.
Imports System.Drawing.Printing
Imports System.Drawing.Text

Partial Module prin2
    ''' <summary>
    ''' Draws every page of the list in one call. PPEV supplies the Graphics and page bounds.
    ''' NewPage is handed the same event arguments and Graphics to move on to the next page.
    ''' </summary>
    Sub prnCTKekaRanT(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
        ' Any runtime error below jumps to L1. There the user can retry the failing statement or
        ' cancel.
        On Error GoTo L1

        Dim g As System.Drawing.Graphics = PPEV.Graphics
        ' Keeps the entry font size so an early exit from prnInit can put PFont back. Later this
        ' variable is reused as the base size of each column heading.
        Dim sngSize As Single = PFont.Size
        Dim i, k, w, j, x, y, intPage, m, n, t, k1, intRet As Integer
        Dim gintSNum, gintKnum As Integer
        Dim intMaxhanni As Integer
        Dim intWMax, intSMax, intHMax, intShiftMin, intShiftMinVal As Integer
        ' Resets the page count. The page-break branches compare it with gintPrintToPage and
        ' gintMAXPage to decide when to stop.
        gintPrintPage = 1
        intWMax = 0
        ' Counts how many of the four cell fields are switched on for classes (intWMax) and for
        ' teachers (intSMax).
        For i = 1 To 4
            ' CShort(True) is -1, so subtracting it adds one for each nonzero flag. For example,
            ' gintCPflg(1..4) = 2,1,0,3 gives intWMax = 3.
            If gintCPflg(i) > 0 Then intWMax = intWMax - CShort(True)
            If gintTPflg(i) > 0 Then intSMax = intSMax - CShort(True)
        Next
        ' intHMax is the larger of the two counts. It is the number of text lines every cell is
        ' sized for, so class and teacher columns share one row height.
        intHMax = intWMax
        If intSMax > intHMax Then intHMax = intSMax
        ' Element 0 of each option list holds its count, and the loops below read entries 1 to
        ' that count. The sum of the two counts is the total number of columns.
        intShiftMin = WKintPrnOptClass(0).iNum : intShiftMinVal = WKintPrnOptTeach(0).iNum
        '用紙に収まるか？です
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' In fit-to-page or fit-to-width mode, the sizing routine gets the total column count
            ' and the lines per cell. In any other mode, the item font size is copied from
            ' gintRFontSize.
            Call prnTITIRANSizeT(intShiftMin + intShiftMinVal, intHMax, PPEV)
        Else
            gintIFontSize = gintRFontSize
        End If
        'プリンタの実印刷部分サイズがX座標一単位です。（長さ０．２５４ｃｍ）
        If prnInit(PPEV) Then
            ' Rebuilds PFont at the size it had on entry before leaving, so a failed set-up leaves
            ' the shared font as it was.
            PFont = New System.Drawing.Font(PFont.FontFamily, sngSize, PFont.Style) '元に戻して。
            Exit Sub
        End If
        ' Every page uses the item font size scaled by PMRatio. The same expression is repeated
        ' after each page break.
        PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

        ' Called before any Tjikan total is read at the foot of the teacher columns.
        Call CountTjikan()

        '１ページに印刷する日数は、プリンタの実印刷部分のＹ座標から求める。
        gintPageYobiSu = CInt(Int((PPEV.PageBounds.Height - gintRPriterYokoyo / 0.254 * 2 - gintzahyoY * intHMax * 3 - gintzahyoY * 2) / (gintzahyoY * intHMax + 2) / gintHour))
        ' A page always holds at least one day, and never more days than exist.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1
        If gintPageYobiSu > gintDay Then gintPageYobiSu = gintDay
        'X座標に印刷する部分数
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            'Valueにして、少数点以下はとりあえず四捨五入する。
            gintPageTeaSu = CInt(((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * 3 - 1) / ((gintzahyoX * gintLetters + 2)))) - 1
        Else
            'Int関数を使い、少数点以下は切り捨てる。
            gintPageTeaSu = CInt(Int(((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * 3 - 1) / ((gintzahyoX * gintLetters + 2)))) - 1)
        End If
        ' Example: width 1000 with a zero margin term, gintzahyoX 10 and 4 letters gives a column
        ' width of 42. Then (1000-30-1)/42 = 23.07, which becomes 23, and 23 - 1 = 22 data
        ' columns. One column width is held back because data columns start at index 1.
        If gintPageTeaSu = 0 Then gintPageTeaSu = 1
        ' Classes and teachers share one column budget per page.
        gintPageClsSu = gintPageTeaSu
        ' If the fit modes still cannot get every column onto one page, a warning is raised. ya is
        ' set to 1, so the warning comes at most once while ya stays 1. The message box appears
        ' only when gintWidthSizeFlg is 0.
        If ya = 0 And intShiftMin + intShiftMinVal > gintPageTeaSu And (gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1) Then
            ya = 1
            If gintWidthSizeFlg = 0 Then
                MessageBox.Show(mdi2020.Instance, "文字サイズが小さくなりすぎるために、１ページに収めることができません。", "文字サイズが小さすぎます", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
        ' intTY stays 0 until the first column has been placed, because that column uses the page
        ' already prepared above. intTX is set to 1 after each band so the next band's first
        ' column forces a new page.
        Dim intTX As Integer = 0
        Dim intTY As Integer = 0
        Dim intUX As Integer = gintDay : Dim intUY As Integer = gintPageYobiSu
        ' Each pass prints one band of days starting at intPage. Example: 6 days and 4 per page
        ' gives passes at 1 and 5. The second band stops after day 6 through the check inside the
        ' day loop.
        For intPage = 1 To intUX Step intUY '総日数をイテレートする
            If True Then 'GoTo-WarningDisable
            ' w is the class column's position on the current page, starting from 1.
            w = 0
            If WKintPrnOptClass(0).iNum > 0 Then
                For j = 1 To WKintPrnOptClass(0).iNum
                    ' i is the class index used for every look-up in this column.
                    i = WKintPrnOptClass(j).iNum
                    w = w + 1
                    If intTY = 1 Then
                        ' A page break happens when the next column would exceed the per-page
                        ' count, or when this is the first column of a later band.
                        If gintPageClsSu < w Or intTX = 1 Then
                            NewP = NewPage(PPEV, g)
                            ' NewPage returned False while printing. Output stops only when a page
                            ' range was chosen and the page count has passed its last page;
                            ' otherwise drawing carries on.
                            If (Not NewP) And (GBolPrinter) Then
                                If gintPrintRange = PrintRange.SomePages Then
                                    If gintPrintPage > gintPrintToPage Then
                                        GoTo EXIT_FUNCTION
                                    End If
                                End If
                            Else
                                ' NewPage returned False in preview. At the last page the routine
                                ' goes to the common finish; otherwise it returns at once, without
                                ' the comment line or sEndDOC.
                                If (Not NewP) And (Not GBolPrinter) Then
                                    If gintPrintPage = gintMAXPage Then
                                        GoTo EXIT_FUNCTION
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                            ' As on the first call, a failed page set-up stops drawing.
                            intRet = prnInit(PPEV)
                            If intRet <> 0 Then Exit Sub
                            ' prnInit may change the page set-up, so PFont is rebuilt at the item
                            ' size for the fresh page.
                            PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
                            'プリンタの実印刷部分サイズがX座標一単位です。（長さ０．２５４ｃｍ）
                            'キャレット位置初期化
                            PrintXY.X = 0
                            PrintXY.Y = 0
                            intTX = 0
                            ' The column that triggered the break becomes the first data column of
                            ' the new page. The page header is then drawn for the current band
                            ' start and both column counts.
                            w = 1
                            subHutoCT(j)
                            Call prnCTKekaRanTM(PPEV, intPage, WKintPrnOptClass(0).iNum, WKintPrnOptTeach(0).iNum)
                        End If
                    Else
                        ' First column of the whole job: no NewPage is needed, only the header for
                        ' this page.
                        intTY = 1
                        subHutoCT(j)
                        Call prnCTKekaRanTM(PPEV, intPage, WKintPrnOptClass(0).iNum, WKintPrnOptTeach(0).iNum)
                    End If
                    'キャレット位置計算
                    PrintXY.X = (gintzahyoX * gintLetters + 2) * w + 1
                    Call prnCColorSet(g, i)
                    sngSize = PFont.Size
                    Dim strCMoji As String
                    ' gintprnRYAKUM picks which of the three stored names heads the column (0, 1
                    ' or 2). Any other value leaves strCMoji unassigned.
                    Select Case gintprnRYAKUM
                        Case 0
                            strCMoji = Trim(Class_Renamed(i).strName)
                        Case 1
                            strCMoji = Trim(Class_Renamed(i).strName1)
                        Case 2
                            strCMoji = Trim(Class_Renamed(i).strName2)
                    End Select
                    'プリント文字長さ分フォントを小さくする。
                    If gintLetters < Len(strCMoji) Then
                        PFont = New System.Drawing.Font(PFont.FontFamily, PFont.Size * gintLetters / Len(strCMoji), PFont.Style)
                    End If

                    ' With more than two lines per cell, the heading drops to the fourth unit row
                    ' instead of the third, two pen widths lower.
                    If intHMax > 2 Then
                        PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
                    Else
                        PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
                    End If
                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                    g.DrawString(strCMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    PFont = New System.Drawing.Font(PFont.FontFamily, sngSize, PFont.Style)
                    If intHMax > 1 Then
                        'キャレット位置計算
                        PrintXY.X = (gintzahyoX * gintLetters + 2) * w + 1
                        ' CShort(intHMax > 2) is -1 when true, so the second heading line sits at
                        ' unit row 4 for tall cells and at row 3 otherwise. PFont was just reset
                        ' to sngSize, so the size-difference term is zero here.
                        PrintXY.Y = gintzahyoY * CShort(3 - CShort(intHMax > 2)) + 2 - (PFont.Size - sngSize) * 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                        ' strZoku3 is shrunk to gintLetters characters' width in the same way as
                        ' the name, but measured from the base size sngSize.
                        If gintLetters < Len(Trim(Class_Renamed(i).strZoku3)) Then
                            PFont = New System.Drawing.Font(PFont.FontFamily, sngSize * gintLetters / Len(Trim(Class_Renamed(i).strZoku3)), PFont.Style)
                        End If
                        g.DrawString(Trim(Class_Renamed(i).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                    PFont = New System.Drawing.Font(PFont.FontFamily, sngSize, PFont.Style) '元に戻して。

                    ' k1 counts day rows on this page from 1. It places each day's block of hour
                    ' rows.
                    k1 = 0
                    For k = intPage To gintPageYobiSu + intPage - 1
                        intMaxhanni = k
                        ' The last band may hold fewer days than gintPageYobiSu, so the loop ends
                        ' at gintDay.
                        If intMaxhanni > gintDay Then Exit For
                        k1 = k1 + 1
                        For y = 1 To gintHour
                            ' Only the first entry of the slot's array is read. An intHOPT above
                            ' 29 marks the slot for the Sentaku tables (x = 1); otherwise the
                            ' JUGYO tables are used (x = 0).
                            If InClass2020(i).DDHH(intMaxhanni)(y).IntNKJH_AR(1).intHOPT > 29 Then
                                x = 1
                            Else
                                x = 0
                            End If
                            gintSNum = InClass2020(i).DDHH(intMaxhanni)(y).IntNKJH_AR(1).intNum
                            gintKnum = InClass2020(i).DDHH(intMaxhanni)(y).IntNKJH_AR(1).intKnum
                            Dim strKSMoji As String = fstrKakuStar(InClass2020(i).DDHH(intMaxhanni)(y).IntNKJH_AR(1).intHOPT)
                            ' sItteModosiTZN is passed 1 for a JUGYO slot and 2 for a Sentaku
                            ' slot. Its result feeds FontBI before any text in the cell is drawn.
                            yb = sItteModosiTZN(x + 1, gintSNum, 0, intMaxhanni, y, False, 0)
                            Call FontBI(CShort(yb))
                            ' n is the text line within the cell. gintCPflg(f) names the line for
                            ' field f. A field whose flag is 0 or outside 1 to 4 never matches and
                            ' is not printed.
                            For n = 1 To 4
                                Dim strTZNMoji As String
                                If gintCPflg(1) = n Then
                                    'キャレット位置計算
                                    PrintXY.X = (gintzahyoX * gintLetters + 2) * w
                                    ' Y is the day block offset, plus y row heights, plus n+1 line
                                    ' units and 1. Example: gintzahyoY 10, intHMax 2 (row 22), 6
                                    ' hours, k1 2, y 3, n 1: 132 + 66 + 10 + 1 + 10 = 219. The
                                    ' same formula is used for every field.
                                    PrintXY.Y = (k1 - 1) * (gintzahyoY * intHMax + 2) * gintHour + (gintzahyoY * intHMax + 2) * y + gintzahyoY * n + 1 + gintzahyoY
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                    ' The mark from fstrKakuStar is drawn first, at the same point
                                    ' as the field text.
                                    Call subPrnStar(g, strKSMoji)
                                    ' When gintSenflg is 1, Sentaku slots are drawn by subSenPRN
                                    ' instead of as single text. This field passes code 2 and the
                                    ' table code 3 with the class index.
                                    If x = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, CInt(gintzahyoY + 2), gintSNum, 2, gintKnum, 3, i)
                                    Else
                                        If x = 1 Then
                                            Call prnSColorSet(g, gintSNum)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    ' Every cell text goes through fstrMoji with
                                                    ' gintLetters, so it is fitted to the column width.
                                                    strTZNMoji = fstrMoji(Sentaku(gintSNum).strName, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    strTZNMoji = fstrMoji(Sentaku(gintSNum).strName1, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    strTZNMoji = fstrMoji(Sentaku(gintSNum).strName2, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        Else
                                            ' A JUGYO slot's first CRLT entry (index 0) supplies
                                            ' the lesson shown for this field.
                                            Call prnLColorSet(g, JUGYO(gintSNum).CRLT(0).intL)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    strTZNMoji = fstrMoji(Lesson(JUGYO(gintSNum).CRLT(0).intL).strName, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    strTZNMoji = fstrMoji(Lesson(JUGYO(gintSNum).CRLT(0).intL).strName1, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    strTZNMoji = fstrMoji(Lesson(JUGYO(gintSNum).CRLT(0).intL).strName2, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        End If
                                    End If
                                End If
                                If gintCPflg(2) = n Then
                                    'キャレット位置計算
                                    PrintXY.X = (gintzahyoX * gintLetters + 2) * w
                                    PrintXY.Y = (k1 - 1) * (gintzahyoY * intHMax + 2) * gintHour + (gintzahyoY * intHMax + 2) * y + gintzahyoY * n + 1 + gintzahyoY
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                    Call subPrnStar(g, strKSMoji)
                                    If x = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, CInt(gintzahyoY + 2), gintSNum, 1, gintKnum, 3, i)
                                    Else
                                        If x = 1 Then
                                            ' Among the Sentaku entries, the first one for this
                                            ' class whose jFlg has "○" at position gintKnum is
                                            ' drawn. If no entry matches, the line stays blank.
                                            For m = 1 To Sentaku(gintSNum).intCRLTMAX
                                                If Sentaku(gintSNum).CRLT(m).intC = i And Mid(Sentaku(gintSNum).CRLT(m).jFlg, gintKnum, 1) = "○" Then
                                                    Call prnTColorSet(g, Sentaku(gintSNum).CRLT(m).intT)
                                                    Select Case gintprnRYAKU
                                                        Case 0
                                                            strTZNMoji = fstrMoji(Teach(Sentaku(gintSNum).CRLT(m).intT).strName, gintLetters, 1)
                                                            g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 1
                                                            strTZNMoji = fstrMoji(Teach(Sentaku(gintSNum).CRLT(m).intT).strName1, gintLetters, 1)
                                                            g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 2
                                                            strTZNMoji = fstrMoji(Teach(Sentaku(gintSNum).CRLT(m).intT).strName2, gintLetters, 1)
                                                            g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    End Select
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            ' A JUGYO slot shows the teacher from its entry 0.
                                            ' Colour and name come from the same index.
                                            Call prnTColorSet(g, JUGYO(gintSNum).CRLT(0).intT)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    strTZNMoji = fstrMoji(Teach(JUGYO(gintSNum).CRLT(0).intT).strName, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    strTZNMoji = fstrMoji(Teach(JUGYO(gintSNum).CRLT(0).intT).strName1, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    strTZNMoji = fstrMoji(Teach(JUGYO(gintSNum).CRLT(0).intT).strName2, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        End If
                                    End If
                                End If
                                If gintCPflg(4) = n Then
                                    'キャレット位置計算
                                    PrintXY.X = (gintzahyoX * gintLetters + 2) * w
                                    PrintXY.Y = (k1 - 1) * (gintzahyoY * intHMax + 2) * gintHour + (gintzahyoY * intHMax + 2) * y + gintzahyoY * n + 1 + gintzahyoY
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                    Call subPrnStar(g, strKSMoji)
                                    If x = 1 And gintSenflg = 1 Then
                                        ' Same as the other fields, but with subSenPRN field code
                                        ' 4 for the room.
                                        Call subSenPRN(PPEV, CInt(gintzahyoY + 2), gintSNum, 4, gintKnum, 3, i)
                                    Else
                                        If x = 1 Then
                                            For m = 1 To Sentaku(gintSNum).intCRLTMAX
                                                If Sentaku(gintSNum).CRLT(m).intC = i And Mid(Sentaku(gintSNum).CRLT(m).jFlg, gintKnum, 1) = "○" Then
                                                    Call prnRColorSet(g, Sentaku(gintSNum).CRLT(m).intR)
                                                    Select Case gintprnRYAKU
                                                        Case 0
                                                            strTZNMoji = fstrMoji(Room(Sentaku(gintSNum).CRLT(m).intR).strName, gintLetters, 1)
                                                            g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 1
                                                            strTZNMoji = fstrMoji(Room(Sentaku(gintSNum).CRLT(m).intR).strName1, gintLetters, 1)
                                                            g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 2
                                                            strTZNMoji = fstrMoji(Room(Sentaku(gintSNum).CRLT(m).intR).strName2, gintLetters, 1)
                                                            g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    End Select
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            Call prnRColorSet(g, JUGYO(gintSNum).CRLT(0).intR)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    strTZNMoji = fstrMoji(Room(JUGYO(gintSNum).CRLT(0).intR).strName, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    strTZNMoji = fstrMoji(Room(JUGYO(gintSNum).CRLT(0).intR).strName1, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    strTZNMoji = fstrMoji(Room(JUGYO(gintSNum).CRLT(0).intR).strName2, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        End If
                                    End If
                                End If
                                ' Field 3 has no gintSenflg branch, so a Sentaku slot always
                                ' prints the matching entry's JName as text.
                                If gintCPflg(3) = n Then
                                    'キャレット位置計算
                                    PrintXY.X = (gintzahyoX * gintLetters + 2) * w
                                    PrintXY.Y = (k1 - 1) * (gintzahyoY * intHMax + 2) * gintHour + (gintzahyoY * intHMax + 2) * y + gintzahyoY * n + 1 + gintzahyoY
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                    Call subPrnStar(g, strKSMoji)
                                    If x = 1 Then
                                        For m = 1 To Sentaku(gintSNum).intCRLTMAX
                                            If Sentaku(gintSNum).CRLT(m).intC = i And Mid(Sentaku(gintSNum).CRLT(m).jFlg, gintKnum, 1) = "○" Then
                                                ' The colour is chosen from the entry's class, room,
                                                ' lesson and teacher together, not from a single
                                                ' index.
                                                Call prnJColorSet(g, Sentaku(gintSNum).CRLT(m).intC, Sentaku(gintSNum).CRLT(m).intR, Sentaku(gintSNum).CRLT(m).intL, Sentaku(gintSNum).CRLT(m).intT)
                                                strTZNMoji = fstrMoji(Sentaku(gintSNum).JName(m), gintLetters, 1)
                                                g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Call prnJColorSet(g, JUGYO(gintSNum).CRLT(0).intC, JUGYO(gintSNum).CRLT(0).intR, JUGYO(gintSNum).CRLT(0).intL, JUGYO(gintSNum).CRLT(0).intT)
                                        strTZNMoji = fstrMoji(JUGYO(gintSNum).strName, gintLetters, 1)
                                        g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End If
                                End If
                            Next n
                            ' PFont is rebuilt at its current point size with the report-wide bold
                            ' and italic settings, before the next cell is styled by FontBI.
                            PFont = New System.Drawing.Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(FontStyle.Bold And CInt(gstrRFontBold)) Or Math.Abs(FontStyle.Italic And CInt(gstrRFontItalic)), FontStyle)) '元に戻して。

                            If gintPrintNaname = 0 Then
                                ' When gintPrintNaname is 0, a slot whose iNM value is 0 or at
                                ' least 90 gets a diagonal. The line runs from the column's left
                                ' edge at this row to the next column's left edge one row lower.
                                If Class_Renamed(i).iOPT.iNM(intMaxhanni, y) = 0 Or Class_Renamed(i).iOPT.iNM(intMaxhanni, y) >= 90 Then
                                    g.DrawLine(PPen, (gintzahyoX * gintLetters + 2) * w + kaishiSNG.Width, (k1 - 1) * (gintzahyoY * intHMax + 2) * gintHour + (gintzahyoY * intHMax + 2) * y + gintzahyoY * 2 + kaishiSNG.Height, (gintzahyoX * gintLetters + 2) * (w + 1) + kaishiSNG.Width, (k1 - 1) * (gintzahyoY * intHMax + 2) * gintHour + (gintzahyoY * intHMax + 2) * (y + 1) + gintzahyoY * 2 + kaishiSNG.Height)
                                End If
                            End If
                        Next y
                    Next k
                Next j
            End If

            '先生のオーバーパートの印刷
            'キャレットを初期位置より開始
            ''X座標
            x = w
            ' x carries the column position on from the last class column, so teacher columns
            ' follow the classes on the same page. From here, w is reused as the Sentaku flag and
            ' i as the line number.
            If WKintPrnOptTeach(0).iNum > 0 Then
                For t = 1 To WKintPrnOptTeach(0).iNum
                    k = WKintPrnOptTeach(t).iNum
                    x = x + 1
                    If intTY = 1 Then
                        ' Same page-break rule as for classes, tested against gintPageTeaSu.
                        If gintPageTeaSu < x Or intTX = 1 Then
                            NewP = NewPage(PPEV, g)
                            If (Not NewP) And (GBolPrinter) Then
                                If gintPrintRange = PrintRange.SomePages Then
                                    If gintPrintPage > gintPrintToPage Then
                                        GoTo EXIT_FUNCTION
                                    End If
                                End If
                            Else
                                If (Not NewP) And (Not GBolPrinter) Then
                                    If gintPrintPage = gintMAXPage Then
                                        GoTo EXIT_FUNCTION
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                            intRet = prnInit(PPEV)
                            If intRet <> 0 Then Exit Sub
                            PFont = New System.Drawing.Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
                            'プリンタの実印刷部分サイズがX座標一単位です。（長さ０．２５４ｃｍ）
                            'キャレット位置初期化
                            PrintXY.X = 0
                            PrintXY.Y = 0
                            intTX = 0
                            ' As for classes, the breaking teacher column becomes column 1.
                            ' subHutoCT gets t, the teacher's position in its option list.
                            x = 1
                            subHutoCT(t)
                            Call prnCTKekaRanTM(PPEV, intPage, WKintPrnOptClass(0).iNum, WKintPrnOptTeach(0).iNum)
                        End If
                    Else
                        intTY = 1
                        subHutoCT(t)
                        Call prnCTKekaRanTM(PPEV, intPage, WKintPrnOptClass(0).iNum, WKintPrnOptTeach(0).iNum)
                    End If
                    'キャレット位置計算
                    PrintXY.X = (gintzahyoX * gintLetters + 2) * x + 1
                    ' The heading colour comes from the teacher index k.
                    Call prnTColorSet(g, k)
                    sngSize = PFont.Size
                    Dim strCMoji As String
                    Select Case gintprnRYAKUM
                        Case 0
                            strCMoji = Trim(Teach(k).strName)
                        Case 1
                            strCMoji = Trim(Teach(k).strName1)
                        Case 2
                            strCMoji = Trim(Teach(k).strName2)
                    End Select

                    'プリント文字長さ分フォントを小さくする。
                    If gintLetters < Len(strCMoji) Then
                        PFont = New System.Drawing.Font(PFont.FontFamily, PFont.Size * gintLetters / Len(strCMoji), PFont.Style)
                    End If
                    If intHMax > 2 Then
                        PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
                    Else
                        PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
                    End If
                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                    g.DrawString(strCMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    PFont = New System.Drawing.Font(PFont.FontFamily, sngSize, PFont.Style)
                    If intHMax > 1 Then
                        'キャレット位置計算
                        PrintXY.X = (gintzahyoX * gintLetters + 2) * x + 1
                        ' Same heading-line rule as for classes: unit row 4 when intHMax is above
                        ' 2, otherwise row 3.
                        PrintXY.Y = gintzahyoY * CShort(3 - CShort(intHMax > 2)) + 2 - (PFont.Size - sngSize) * 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        If gintLetters < Len(Trim(Teach(k).strZoku3)) Then
                            PFont = New System.Drawing.Font(PFont.FontFamily, sngSize * gintLetters / Len(Trim(Teach(k).strZoku3)), PFont.Style)
                        End If
                        g.DrawString(Trim(Teach(k).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                    PFont = New System.Drawing.Font(PFont.FontFamily, sngSize, PFont.Style) '元に戻して。
                    ' Teacher columns also print a total below the last hour row of the page,
                    ' roughly centred in the column by adding half of (gintLetters-1) character
                    ' widths.
                    If intHMax > 1 Then
                        '得時間数
                        'キャレット位置計算
                        PrintXY.X = (gintzahyoX * gintLetters + 2) * x + gintzahyoX * (gintLetters - 1) / 2 + 2
                        ' CShort(intHMax > 2) is -1 for tall cells, which lifts the total one
                        ' unit. Example: 7 days, 6 hours, row 22 and gintzahyoY 10 with intHMax 2
                        ' give (42+2)*22 + 0 + 2 = 970.
                        PrintXY.Y = (gintPageYobiSu * gintHour + 2) * (gintzahyoY * intHMax + 2) + gintzahyoY * CShort(intHMax > 2) + 2
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        ' Tjikan(k, 1) is printed as the first total line, and Tjikan(k, 2)
                        ' follows on the next line with a "+" only when it is positive.
                        g.DrawString(fstrMoji(CStr(Tjikan(k, 1)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        'キャレット位置計算
                        If Tjikan(k, 2) > 0 Then
                            PrintXY.X = (gintzahyoX * gintLetters + 2) * x + gintzahyoX * (gintLetters - 1) / 2 + 2
                            PrintXY.Y = (gintPageYobiSu * gintHour + 2) * (gintzahyoY * intHMax + 2) + gintzahyoY * CShort(intHMax > 2) + gintzahyoY + 2
                            PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                            g.DrawString("+" & fstrMoji(CStr(Tjikan(k, 2)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        End If
                    Else
                        '得時間数
                        'キャレット位置計算
                        PrintXY.X = (gintzahyoX * gintLetters + 2) * x + gintzahyoX * (gintLetters - 1) / 2 + 2
                        ' With single-line cells only Tjikan(k, 0) is printed, one unit below the
                        ' last row.
                        PrintXY.Y = (gintPageYobiSu * gintHour + 2) * (gintzahyoY * intHMax + 2) + gintzahyoY + 2
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        g.DrawString(fstrMoji(CStr(Tjikan(k, 0)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                    k1 = 0
                    For j = intPage To gintPageYobiSu + intPage - 1
                        intMaxhanni = j
                        If intMaxhanni > gintDay Then Exit For
                        k1 = k1 + 1
                        For y = 1 To gintHour
                            ' w is reused as the Sentaku flag here. The class loop of the next
                            ' band sets it back to 0 before counting columns.
                            If InTeach2020(k).DDHH(intMaxhanni)(y).IntNKJH_AR(1).intHOPT > 29 Then
                                w = 1
                            Else
                                w = 0
                            End If
                            gintSNum = InTeach2020(k).DDHH(intMaxhanni)(y).IntNKJH_AR(1).intNum
                            gintKnum = InTeach2020(k).DDHH(intMaxhanni)(y).IntNKJH_AR(1).intKnum
                            Dim strKSMoji As String = fstrKakuStar(InTeach2020(k).DDHH(intMaxhanni)(y).IntNKJH_AR(1).intHOPT)
                            yb = sItteModosiTZN(w + 1, gintSNum, 0, intMaxhanni, y, False, 0)
                            Call FontBI(CShort(yb))
                            ' i is the cell line number here. gintTPflg decides which line each
                            ' field takes.
                            For i = 1 To 4
                                Dim strTZNMoji As String
                                If gintTPflg(1) = i Then
                                    'キャレット位置計算
                                    PrintXY.X = (gintzahyoX * gintLetters + 2) * x
                                    PrintXY.Y = (k1 - 1) * (gintzahyoY * intHMax + 2) * gintHour + (gintzahyoY * intHMax + 2) * y + gintzahyoY * i + 1 + gintzahyoY
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                    Call subPrnStar(g, strKSMoji)
                                    If w = 1 And gintSenflg = 1 Then
                                        ' In the teacher view, the lesson field passes subSenPRN
                                        ' code 2 and the teacher field passes 3. The table code 1
                                        ' is passed with the teacher index.
                                        Call subSenPRN(PPEV, CInt(gintzahyoY + 2), gintSNum, 2, gintKnum, 1, k)
                                    Else
                                        If w = 1 Then
                                            Call prnSColorSet(g, gintSNum)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    strTZNMoji = fstrMoji(Sentaku(gintSNum).strName, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    strTZNMoji = fstrMoji(Sentaku(gintSNum).strName1, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    strTZNMoji = fstrMoji(Sentaku(gintSNum).strName2, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        Else
                                            Call prnLColorSet(g, JUGYO(gintSNum).CRLT(0).intL)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    strTZNMoji = fstrMoji(Lesson(JUGYO(gintSNum).CRLT(0).intL).strName, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    strTZNMoji = fstrMoji(Lesson(JUGYO(gintSNum).CRLT(0).intL).strName1, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    strTZNMoji = fstrMoji(Lesson(JUGYO(gintSNum).CRLT(0).intL).strName2, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        End If
                                    End If
                                End If
                                If gintTPflg(2) = i Then
                                    'キャレット位置計算
                                    PrintXY.X = (gintzahyoX * gintLetters + 2) * x
                                    PrintXY.Y = (k1 - 1) * (gintzahyoY * intHMax + 2) * gintHour + (gintzahyoY * intHMax + 2) * y + gintzahyoY * i + 1 + gintzahyoY
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                    Call subPrnStar(g, strKSMoji)
                                    If w = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, CInt(gintzahyoY + 2), gintSNum, 3, gintKnum, 1, k)
                                    Else
                                        If w = 1 Then
                                            For m = 1 To Sentaku(gintSNum).intCRLTMAX
                                                ' Teacher columns match Sentaku entries on intT = k
                                                ' rather than on the class, with the same "○" test
                                                ' at position gintKnum.
                                                If Sentaku(gintSNum).CRLT(m).intT = k And Mid(Sentaku(gintSNum).CRLT(m).jFlg, gintKnum, 1) = "○" Then
                                                    Call prnCColorSet(g, Sentaku(gintSNum).CRLT(m).intC)
                                                    Select Case gintprnRYAKU
                                                        Case 0
                                                            strTZNMoji = fstrMoji(Class_Renamed(Sentaku(gintSNum).CRLT(m).intC).strName, gintLetters, 1)
                                                            g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 1
                                                            strTZNMoji = fstrMoji(Class_Renamed(Sentaku(gintSNum).CRLT(m).intC).strName1, gintLetters, 1)
                                                            g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 2
                                                            strTZNMoji = fstrMoji(Class_Renamed(Sentaku(gintSNum).CRLT(m).intC).strName2, gintLetters, 1)
                                                            g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    End Select
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            ' A JUGYO slot shows the class from its entry 0 in
                                            ' place of the teacher.
                                            Call prnCColorSet(g, JUGYO(gintSNum).CRLT(0).intC)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    strTZNMoji = fstrMoji(Class_Renamed(JUGYO(gintSNum).CRLT(0).intC).strName, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    strTZNMoji = fstrMoji(Class_Renamed(JUGYO(gintSNum).CRLT(0).intC).strName1, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    strTZNMoji = fstrMoji(Class_Renamed(JUGYO(gintSNum).CRLT(0).intC).strName2, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        End If
                                    End If
                                End If
                                If gintTPflg(4) = i Then
                                    'キャレット位置計算
                                    PrintXY.X = (gintzahyoX * gintLetters + 2) * x
                                    PrintXY.Y = (k1 - 1) * (gintzahyoY * intHMax + 2) * gintHour + (gintzahyoY * intHMax + 2) * y + gintzahyoY * i + 1 + gintzahyoY
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                    Call subPrnStar(g, strKSMoji)
                                    If w = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, CInt(gintzahyoY + 2), gintSNum, 4, gintKnum, 1, k)
                                    Else
                                        If w = 1 Then
                                            For m = 1 To Sentaku(gintSNum).intCRLTMAX
                                                If Sentaku(gintSNum).CRLT(m).intT = k And Mid(Sentaku(gintSNum).CRLT(m).jFlg, gintKnum, 1) = "○" Then
                                                    Call prnRColorSet(g, Sentaku(gintSNum).CRLT(m).intR)
                                                    Select Case gintprnRYAKU
                                                        Case 0
                                                            strTZNMoji = fstrMoji(Room(Sentaku(gintSNum).CRLT(m).intR).strName, gintLetters, 1)
                                                            g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 1
                                                            strTZNMoji = fstrMoji(Room(Sentaku(gintSNum).CRLT(m).intR).strName1, gintLetters, 1)
                                                            g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                        Case 2
                                                            strTZNMoji = fstrMoji(Room(Sentaku(gintSNum).CRLT(m).intR).strName2, gintLetters, 1)
                                                            g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    End Select
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            Call prnRColorSet(g, JUGYO(gintSNum).CRLT(0).intR)
                                            Select Case gintprnRYAKU
                                                Case 0
                                                    strTZNMoji = fstrMoji(Room(JUGYO(gintSNum).CRLT(0).intR).strName, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 1
                                                    strTZNMoji = fstrMoji(Room(JUGYO(gintSNum).CRLT(0).intR).strName1, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Case 2
                                                    strTZNMoji = fstrMoji(Room(JUGYO(gintSNum).CRLT(0).intR).strName2, gintLetters, 1)
                                                    g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            End Select
                                        End If
                                    End If
                                End If
                                If gintTPflg(3) = i Then
                                    'キャレット位置計算
                                    PrintXY.X = (gintzahyoX * gintLetters + 2) * x
                                    PrintXY.Y = (k1 - 1) * (gintzahyoY * intHMax + 2) * gintHour + (gintzahyoY * intHMax + 2) * y + gintzahyoY * i + 1 + gintzahyoY
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                    Call subPrnStar(g, strKSMoji)
                                    ' In the teacher view, field 3 is printed without a colour
                                    ' call, so it uses whatever brush the previous field left.
                                    If w = 1 Then
                                        For m = 1 To Sentaku(gintSNum).intCRLTMAX
                                            If Sentaku(gintSNum).CRLT(m).intT = k And Mid(Sentaku(gintSNum).CRLT(m).jFlg, gintKnum, 1) = "○" Then
                                                strTZNMoji = fstrMoji(Sentaku(gintSNum).JName(m), gintLetters, 1)
                                                g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        strTZNMoji = fstrMoji(JUGYO(gintSNum).strName, gintLetters, 1)
                                        g.DrawString(strTZNMoji, PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End If
                                End If
                            Next i
                            ' Same style reset as in the class cells, so each cell starts from the
                            ' report settings.
                            PFont = New System.Drawing.Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(FontStyle.Bold And CInt(gstrRFontBold)) Or Math.Abs(FontStyle.Italic And CInt(gstrRFontItalic)), FontStyle))
                            If gintPrintNaname = 0 Then
                                ' The diagonal test reads the teacher's own iNM table for this day
                                ' and hour.
                                If Teach(k).iOPT.iNM(intMaxhanni, y) = 0 Or Teach(k).iOPT.iNM(intMaxhanni, y) >= 90 Then
                                    g.DrawLine(PPen, (gintzahyoX * gintLetters + 2) * x + kaishiSNG.Width, (k1 - 1) * (gintzahyoY * intHMax + 2) * gintHour + (gintzahyoY * intHMax + 2) * y + gintzahyoY * 2 + kaishiSNG.Height, (gintzahyoX * gintLetters + 2) * (x + 1) + kaishiSNG.Width, (k1 - 1) * (gintzahyoY * intHMax + 2) * gintHour + (gintzahyoY * intHMax + 2) * (y + 1) + gintzahyoY * 2 + kaishiSNG.Height)
                                End If
                            End If
                        Next y
                    Next j
                Next t
            End If
            ' After the first block, every later column goes through the page-break test, and the
            ' next block starts on a new page.
            intTY = 1
            intTX = 1
            End If 'GoTo-WarningDisable
        Next
EXIT_FUNCTION:
        ' The comment text is drawn once, at the left margin, below the last row reached. It uses
        ' the k1 and y left by the last loop that ran, so its height depends on where drawing
        ' stopped.
        If gintCMTFlg = 1 And gintKobetu = 0 Then
            PrintXY.Y = (k1 - 1) * (gintzahyoY * intHMax + 2) * gintHour + (gintzahyoY * intHMax + 2) * (y + 1) + (gintzahyoY) * 1 + gintzahyoY + 1
            PrintXY.X = kaishiSNG.Width
            g.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If
        ' sEndDOC runs both after a normal finish and after a stop for page range or last preview
        ' page.
        Call sEndDOC(PPEV)
        '印刷終了のＭｓｇ
        If GBolPrinter Then
            ' The completion message is shown only for real printing, not for preview.
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If
        Exit Sub
L1:
        ' printErr is shown with Retry and Cancel. Retry resumes at the statement that failed, and
        ' Cancel goes to L2.
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case Windows.Forms.DialogResult.Retry
                Resume
            Case Windows.Forms.DialogResult.Cancel
                GoTo L2
        End Select
        Exit Sub
L2:
        ' Both paths out of L2 return without calling sEndDOC.
        If GBolPrinter Then
            Exit Sub
        End If
    End Sub

End Module
