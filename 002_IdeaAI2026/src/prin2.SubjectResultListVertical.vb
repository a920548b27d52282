' Draws a vertical grid, for printing or preview, in which each column is a lesson from
' WKintPrnOptLesson and each row block is one day split into gintHour hour cells. Page size is
' used first to work out how many days (gintPageYobiSu) and lesson columns (gintPageClsSu) fit on
' a page. The outer loop then takes the days in page-sized groups and walks every lesson column
' for each group. It starts a new page through NewPage, prnInit, subHutoLsn and prnLsnKekaRanTM
' whenever the columns overflow or a new day group begins. Each cell stacks up to four items from
' a Sentaku entry or from JUGYO, and shared state such as PFont, PrintXY, NewP and gintPrintPage
' is rewritten throughout.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Friend Module prin2
    ''' <summary>
    ''' Runs as the page handler and stops early in two cases: when NewPage reports no further page
    ''' in preview, and when prnInit fails. In those cases sEndDOC is not reached.
    ''' </summary>
    Public Sub prnLsnKekaRanT(ByRef PPEV As PrintPageEventArgs, ByRef ViewPage As Integer)


        Dim graph As Graphics
        graph = PPEV.Graphics

        Dim i, n, flg, MotoYokosu, MAXYokosu() As Integer
        Dim w As Single
        Dim tYoko, tTate, Penw, GYokosu, GTatesu, mojiretu, Z, yy, Lel, Cyokosu, yyySt, YYY, TYY, CYY, RYY, JYY, mono As Integer
        Dim mojiW As Single
        Dim YOBItatesu, yobisuu, j As Integer
        Dim yUbi, yTate7, StartDay, EndDay As Integer
        Dim JTYPE As String
        Dim pt, inpt, pt7, ii, Ri, Ti, ji As Integer
        Dim SDAY, HH As Integer
        Dim SYPT2, SYPT1 As Integer
        Dim PRN, YPT As Integer
        Dim MAXPT, MAXTZN As Integer
        Dim bTateCnt As Integer
        Dim ko As Integer
        Dim kind As Integer
        Dim pUbi As Integer
        Dim gRMax As Integer
        Dim MAJ As Integer
        Dim SAJ(), kepj As Integer
        Dim fname8 As String
        Dim bolMAJ As String
        Dim Cat1 As Integer
        Dim intShare() As SByte
        Dim Sub_page As Integer
        Dim strTanSeiyaku As String
        Dim bolTantou As Boolean

        ' Any runtime error goes to PrnError, where the user can retry the failing statement or
        ' cancel.
        On Error GoTo PrnError
        ' The page counter restarts at 1 on each call, so the page-range and preview checks below
        ' count from the first page.
        gintPrintPage = 1

        ' tLines counts how many of the four item slots in gintLPflg are switched on. In VB a true
        ' comparison is -1, so subtracting it adds one.
        Dim tLines, c As Integer
        tLines = 0
        For c = 1 To 4
            tLines = tLines - (gintLPflg(c) > 0)
        Next c

        Dim tJugyou As Integer
        tJugyou = WKintPrnOptLesson(0).iNum

        ' With either size flag set, prnITIRANSizeT receives the lesson count and line count.
        ' Otherwise the print font size is taken directly from gintRFontSize.
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then Call prnITIRANSizeT(tJugyou, tLines, PPEV) Else gintIFontSize = gintRFontSize

        ' The font is rebuilt at the scaled size on both branches, so PFont matches gintIFontSize
        ' even when setup fails and the routine leaves.
        If prnInit(PPEV) <> 0 Then
            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
            Exit Sub
        Else
            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
            w = PFont.Size
        End If

        '縦の利用可能最大文字数
        With PPEV.PageBounds
            ' The divide by 0.254 treats the margin as millimetres and turns it into the
            ' hundredths of an inch that PageBounds uses. One hour cell is gintzahyoY*tLines+2
            ' tall. Example: height 1169, margin 10, gintzahyoY 15, tLines 3 and gintHour 6 give
            ' (1169-78.74-45-30)/47/6 = 3.6, which truncates to 3 days.
            gintPageYobiSu = Int(((.Height - gintRPriterTateyo / 0.254 * 2) - (gintzahyoY * tLines) - gintzahyoY * 2) / (gintzahyoY * tLines + 2) / gintHour)
        End With

        ' The day count is clamped to the range 1..gintDay, so the Step in the day loop is never
        ' zero and never exceeds the days available.
        If gintPageYobiSu = 0 Then gintPageYobiSu = 1
        If gintPageYobiSu > gintDay Then gintPageYobiSu = gintDay

        '横の利用可能最大文字数
        If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
            ' Each lesson column is gintzahyoX*gintLetters+2 wide, and one column is subtracted
            ' because column 0 holds no lesson. Example: width 827, margin 10, gintzahyoX 12 and 4
            ' letters give (827-78.74-37)/50 = 14.2, hence 13 columns. This branch rounds with
            ' CInt.
            gintPageClsSu = CInt((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * 3 - 1) / (gintzahyoX * gintLetters + 2)) - 1
        Else
            ' Without the size flags the quotient is truncated with Int instead of rounded.
            gintPageClsSu = Int(((PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2 - gintzahyoX * 3 - 1) / (gintzahyoX * gintLetters + 2))) - 1
        End If

        If gintPageClsSu = 0 Then gintPageClsSu = 1

        ' flg marks that a day group has finished, and Lel marks that the first page frame has
        ' been drawn.
        flg = 0
        Lel = 0
        ' pt7 is the first day of the current page-sized day group. YPT restarts at 0 so column
        ' numbering starts again.
        For pt7 = 1 To gintDay Step gintPageYobiSu
            YPT = 0
            If WKintPrnOptLesson(0).iNum > 0 Then
                For j = 1 To WKintPrnOptLesson(0).iNum Step 1 '授業数分－－－－－－－－－－－
                    PRN = WKintPrnOptLesson(j).iNum
                    YPT = YPT + 1
                    ' The first lesson ever printed draws the frame on the page already open,
                    ' starting at day 1. Every later page break passes pt7 instead.
                    If Lel = 1 Then
                        ' A new page is needed when the column index passes the page capacity, or
                        ' on the first lesson of a new day group (flg = 1).
                        If YPT > gintPageClsSu Or flg = 1 Then
                            NewP = NewPage(PPEV, graph)
                            ' For a printer run limited to SomePages, printing stops at PrnEnd
                            ' once the counter passes gintPrintToPage. In preview, a false result
                            ' either finishes at the last page or ends this call.
                            If NewP = False AndAlso GBolPrinter = True AndAlso gintPrintRange = PrintRange.SomePages Then
                                If gintPrintPage > gintPrintToPage Then GoTo PrnEnd
                            ElseIf Not NewP AndAlso Not GBolPrinter Then
                                If gintPrintPage = gintMAXPage Then
                                    GoTo PrnEnd
                                Else
                                    Exit Sub
                                End If
                            End If

                            ' The page is set up again after the break; if that fails the routine
                            ' ends without drawing on it.
                            ko = prnInit(PPEV)
                            If ko <> 0 Then Exit Sub
                            PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

                            PrintXY.X = 0
                            PrintXY.Y = 0
                            flg = 0
                            ' The lesson that triggered the break becomes column 1 on the new
                            ' page. The frame drawn next starts at day pt7, so a page split by
                            ' columns repeats the same days.
                            YPT = 1
                            Call subHutoLsn(j)
                            Call prnLsnKekaRanTM(PPEV, pt7)
                        End If
                    Else
                        Lel = 1
                        Call subHutoLsn(j)
                        Call prnLsnKekaRanTM(PPEV, 1)
                    End If
                    ' The column's X position is its index times the column width, offset by the
                    ' pen width. This X is recomputed for every item below because PrintXY is
                    ' shifted each time.
                    PrintXY.X = (gintzahyoX * gintLetters + 2) * YPT + PPen.Width
                    Call prnLColorSet(graph, PRN)

                    w = PFont.Size
                    ' gintprnRYAKUM chooses which lesson name form heads the column. Any value
                    ' other than 0 or 1 uses strName2.
                    Select Case gintprnRYAKUM
                        Case 0
                            bolMAJ = Trim(Lesson(PRN).strName)
                        Case 1
                            bolMAJ = Trim(Lesson(PRN).strName1)
                        Case Else
                            bolMAJ = Trim(Lesson(PRN).strName2)
                    End Select

                    ' Over-long headers are shrunk in proportion, for example a 6-character name
                    ' with 4 letters allowed at 9pt becomes 6pt. The size saved in w is restored
                    ' afterwards.
                    If gintLetters < Len(bolMAJ) Then PFont = New Font(PFont.FontFamily, PFont.Size * gintLetters / Len(bolMAJ), PFont.Style)
                    ' With more than two item lines the header starts one row lower, and the room
                    ' name below it moves down with it.
                    If tLines > 2 Then
                        PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
                    Else
                        PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
                    End If
                    ' Every position is shifted by the page origin kaishiSNG plus PrintBSSize
                    ' before drawing.
                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                    graph.DrawString(bolMAJ, PFont, PBrush, PrintXY.X, PrintXY.Y)

                    PFont = New Font(PFont.FontFamily, w, PFont.Style)

                    ' The room name row is drawn only when at least two item lines are enabled,
                    ' and it shrinks the same way as the header.
                    If tLines > 1 Then
                        PrintXY.X = (gintzahyoX * gintLetters + 2) * YPT + PPen.Width
                        If tLines > 2 Then
                            PrintXY.Y = gintzahyoY * 4 + PPen.Width * 2
                        Else
                            PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
                        End If
                        If gintLetters < Len(Trim(Room(Lesson(PRN).intRoom).strName)) Then PFont = New Font(PFont.FontFamily, w * gintLetters / Len(Trim(Room(Lesson(PRN).intRoom).strName)), PFont.Style)

                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        graph.DrawString(Trim(Room(Lesson(PRN).intRoom).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                    PFont = New Font(PFont.FontFamily, w, PFont.Style)
                    ' SDAY is the day's 1-based position on the current page, used for vertical
                    ' placement. pt is the absolute day number.
                    SDAY = 0
                    For pt = pt7 To pt7 + gintPageYobiSu - 1 Step 1
                        StartDay = pt
                        ' The last group can be shorter than gintPageYobiSu; days past gintDay are
                        ' skipped.
                        If StartDay > gintDay Then Exit For
                        SDAY = SDAY + 1
                        For HH = 1 To gintHour Step 1
                            pUbi = (StartDay - 1) * 8 + HH
                            ' A slot whose intHOPT exceeds 29 is read from Sentaku(MAJ); any other
                            ' slot is read from JUGYO(MAJ).
                            If InLesson2020(PRN).DDHH(StartDay)(HH).IntNKJH_AR(1).intHOPT > 29 Then
                                SYPT1 = 1
                            Else
                                SYPT1 = 0
                            End If
                            MAJ = InLesson2020(PRN).DDHH(StartDay)(HH).IntNKJH_AR(1).intNum
                            kind = InLesson2020(PRN).DDHH(StartDay)(HH).IntNKJH_AR(1).intKnum
                            ' bolMAJ now holds the marker text that subPrnStar draws first in
                            ' every enabled item row.
                            bolMAJ = fstrKakuStar(InLesson2020(PRN).DDHH(StartDay)(HH).IntNKJH_AR(1).intHOPT)

                            inpt = sItteModosiTZN(SYPT1 + 1, MAJ, 0, StartDay, HH, False, 0)
                            Call FontBI(inpt)
                            '縦の項目数分繰り返し
                            For Z = 1 To 4
                                ' gintLPflg(k) holds the row (1-4) in which item k appears, so the
                                ' Z loop places each enabled item in its chosen row. Item 1 is the
                                ' teacher name taken from Teach.
                                If gintLPflg(1) = Z Then
                                    PrintXY.X = (gintzahyoX * gintLetters + 2) * YPT + PPen.Width
                                    ' Y = day block offset + hour offset + row offset. Example:
                                    ' cell height 47, gintHour 6, SDAY 2, HH 3, Z 1 gives 282 +
                                    ' 141 + 30 = 453 plus the pen width. Because HH starts at 1,
                                    ' the first hour sits one cell below the day block's top.
                                    PrintXY.Y = ((SDAY - 1) * (gintzahyoY * tLines + 2) * gintHour) + (gintzahyoY * tLines + 2) * HH + (gintzahyoY * (Z + 1)) + PPen.Width
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                    Call subPrnStar(graph, bolMAJ)

                                    ' When gintSenflg is 1, Sentaku slots are drawn by subSenPRN.
                                    ' The fourth argument selects the item: 1 here for teacher, 3
                                    ' for class, 4 for room.
                                    If SYPT1 = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, MAJ, 1,
                                        kind, 2, PRN)
                                    ElseIf SYPT1 = 1 Then
                                        ' Only the first Sentaku entry whose intL is this lesson
                                        ' and whose jFlg has "○" at position kind is drawn. If
                                        ' none matches, only the marker appears.
                                        For MAXPT = 1 To Sentaku(MAJ).intCRLTMAX
                                            If Sentaku(MAJ).CRLT(MAXPT).intL = PRN And
                                           Mid(Sentaku(MAJ).CRLT(MAXPT).jFlg, kind, 1) = "○" Then
                                                Call prnTColorSet(graph, Sentaku(MAJ).CRLT(MAXPT).intT)
                                                ' gintprnRYAKU picks strName, strName1 or strName2.
                                                ' Any other value leaves the row blank.
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        graph.DrawString(fstrMoji(Teach(Sentaku(MAJ).CRLT(MAXPT).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                                    Case 1
                                                        graph.DrawString(fstrMoji(Teach(Sentaku(MAJ).CRLT(MAXPT).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                                    Case 2
                                                        graph.DrawString(fstrMoji(Teach(Sentaku(MAJ).CRLT(MAXPT).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        ' Slots not read from Sentaku always use the first entry,
                                        ' CRLT(0), of JUGYO(MAJ).
                                        Call prnTColorSet(graph, JUGYO(MAJ).CRLT(0).intT)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                graph.DrawString(fstrMoji(Teach(JUGYO(MAJ).CRLT(0).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                graph.DrawString(fstrMoji(Teach(JUGYO(MAJ).CRLT(0).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                graph.DrawString(fstrMoji(Teach(JUGYO(MAJ).CRLT(0).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                ' Item 2 is the class name, drawn like item 1 but using
                                ' Class_Renamed and the class colour.
                                If gintLPflg(2) = Z Then
                                    PrintXY.X = (gintzahyoX * gintLetters + 2) * YPT + PPen.Width
                                    PrintXY.Y = ((SDAY - 1) * (gintzahyoY * tLines + 2) * gintHour) + (gintzahyoY * tLines + 2) * HH + (gintzahyoY * (Z + 1)) + PPen.Width
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                    Call subPrnStar(graph, bolMAJ)

                                    If SYPT1 = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, MAJ, 3,
                                        kind, 2, PRN)
                                    ElseIf SYPT1 = 1 Then
                                        For MAXPT = 1 To Sentaku(MAJ).intCRLTMAX
                                            If Sentaku(MAJ).CRLT(MAXPT).intL = PRN And
                                           Mid(Sentaku(MAJ).CRLT(MAXPT).jFlg, kind, 1) = "○" Then
                                                Call prnCColorSet(graph, Sentaku(MAJ).CRLT(MAXPT).intC)
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        graph.DrawString(fstrMoji(Class_Renamed(Sentaku(MAJ).CRLT(MAXPT).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        graph.DrawString(fstrMoji(Class_Renamed(Sentaku(MAJ).CRLT(MAXPT).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        graph.DrawString(fstrMoji(Class_Renamed(Sentaku(MAJ).CRLT(MAXPT).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Call prnCColorSet(graph, JUGYO(MAJ).CRLT(0).intC)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                graph.DrawString(fstrMoji(Class_Renamed(JUGYO(MAJ).CRLT(0).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                graph.DrawString(fstrMoji(Class_Renamed(JUGYO(MAJ).CRLT(0).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                graph.DrawString(fstrMoji(Class_Renamed(JUGYO(MAJ).CRLT(0).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                ' Item 4 is the room name, taken from Room.
                                If gintLPflg(4) = Z Then
                                    PrintXY.X = (gintzahyoX * gintLetters + 2) * YPT + PPen.Width
                                    PrintXY.Y = ((SDAY - 1) * (gintzahyoY * tLines + 2) * gintHour) + (gintzahyoY * tLines + 2) * HH + (gintzahyoY * (Z + 1)) + PPen.Width
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                    Call subPrnStar(graph, bolMAJ)

                                    If SYPT1 = 1 And gintSenflg = 1 Then
                                        Call subSenPRN(PPEV, gintzahyoY + 2, MAJ, 4,
                                        kind, 2, PRN)
                                    ElseIf SYPT1 = 1 Then
                                        For MAXPT = 1 To Sentaku(MAJ).intCRLTMAX
                                            If Sentaku(MAJ).CRLT(MAXPT).intL = PRN And
                                           Mid(Sentaku(MAJ).CRLT(MAXPT).jFlg, kind, 1) = "○" Then
                                                Call prnRColorSet(graph, Sentaku(MAJ).CRLT(MAXPT).intR)
                                                Select Case gintprnRYAKU
                                                    Case 0
                                                        graph.DrawString(fstrMoji(Room(Sentaku(MAJ).CRLT(MAXPT).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 1
                                                        graph.DrawString(fstrMoji(Room(Sentaku(MAJ).CRLT(MAXPT).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                    Case 2
                                                        graph.DrawString(fstrMoji(Room(Sentaku(MAJ).CRLT(MAXPT).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Call prnRColorSet(graph, JUGYO(MAJ).CRLT(0).intR)
                                        Select Case gintprnRYAKU
                                            Case 0
                                                graph.DrawString(fstrMoji(Room(JUGYO(MAJ).CRLT(0).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 1
                                                graph.DrawString(fstrMoji(Room(JUGYO(MAJ).CRLT(0).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                            Case 2
                                                graph.DrawString(fstrMoji(Room(JUGYO(MAJ).CRLT(0).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                        End Select
                                    End If
                                End If
                                ' Item 3 prints the name of the Sentaku entry (JName) or of
                                ' JUGYO(MAJ). It has no subSenPRN branch and does not depend on
                                ' gintprnRYAKU.
                                If gintLPflg(3) = Z Then
                                    PrintXY.X = (gintzahyoX * gintLetters + 2) * YPT + PPen.Width
                                    PrintXY.Y = ((SDAY - 1) * (gintzahyoY * tLines + 2) * gintHour) + (gintzahyoY * tLines + 2) * HH + (gintzahyoY * (Z + 1)) + PPen.Width
                                    PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                                    Call subPrnStar(graph, bolMAJ)

                                    If SYPT1 = 1 Then
                                        For MAXPT = 1 To Sentaku(MAJ).intCRLTMAX
                                            If Sentaku(MAJ).CRLT(MAXPT).intL = PRN And
                                           Mid(Sentaku(MAJ).CRLT(MAXPT).jFlg, kind, 1) = "○" Then
                                                Call prnJColorSet(graph, Sentaku(MAJ).CRLT(MAXPT).intC, Sentaku(MAJ).CRLT(MAXPT).intR, Sentaku(MAJ).CRLT(MAXPT).intL, Sentaku(MAJ).CRLT(MAXPT).intT)
                                                graph.DrawString(fstrMoji(Sentaku(MAJ).JName(MAXPT), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)

                                                Exit For
                                            End If
                                        Next
                                    Else
                                        ' The colour here is chosen from all four CRLT(0) fields
                                        ' together.
                                        Call prnJColorSet(graph, JUGYO(MAJ).CRLT(0).intC, JUGYO(MAJ).CRLT(0).intR, JUGYO(MAJ).CRLT(0).intL, JUGYO(MAJ).CRLT(0).intT)
                                        graph.DrawString(fstrMoji(JUGYO(MAJ).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
                                    End If
                                End If
                            Next
                            ' Style is rebuilt from the bold and italic settings after each hour
                            ' so FontBI's change does not carry into the next cell. Math.Abs lets
                            ' a flag stored as -1 still yield the style bit.
                            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(FontStyle.Bold And gstrRFontBold) Or Math.Abs(FontStyle.Italic And gstrRFontItalic), FontStyle))
                        Next
                    Next
                Next
            End If
            ' Marking the group finished makes the first lesson of the next day group open a new
            ' page.
            flg = 1
        Next
        '------------------------------------------
PrnEnd:

        ' The comment goes below the last day block drawn. After a completed hour loop HH is
        ' gintHour+1, so with cell height 47, gintHour 6 and SDAY 3 the text starts at 564 + 329 +
        ' 30 plus the origin height and pen width.
        If gintCMTFlg = 1 AndAlso gintKobetu = 0 Then
            PrintXY.Y = (SDAY - 1) * (gintzahyoY * tLines + 2) * gintHour + (gintzahyoY * tLines + 2) * HH + gintzahyoY + gintzahyoY + kaishiSNG.Height + PPen.Width
            PrintXY.X = kaishiSNG.Width

            graph.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)

        End If

        ' sEndDOC runs on normal completion and on the early finishes that jump to PrnEnd. The
        ' completion message is shown only for real printer output.
        Call sEndDOC(PPEV)
        If GBolPrinter Then MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        Exit Sub

PrnError:

        ' Retry resumes at the statement that raised the error. Cancel leaves through EndErrP, and
        ' any other result simply exits.
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case Windows.Forms.DialogResult.Cancel
                GoTo EndErrP
            Case Windows.Forms.DialogResult.Retry
                Resume
        End Select

        Exit Sub

EndErrP:
        If GBolPrinter Then
        End If
    End Sub

End Module
