' Lays out each selected class's lesson settings, either on printed pages or in a text file, and
' supplies row-counting helpers. Entries 1..iNum of WKintPrnOptClass hold the class indexes to
' output, and entry 0's iNum holds their count. For each class, both routines emit a heading, one
' row per matching selective-lesson entry in Sentaku, then one row per matching regular lesson in
' JUGYO, and a total line. Names are looked up in the shared Class_Renamed, Lesson, Teach and Room
' tables by the indexes stored in each CRLT entry. Before drawing a class, the print routine calls
' subClsJyuPRN to size its block and starts a new page if it will not fit.
Imports IdeaAI2026.prin
Imports IdeaAI2026.AIgogo
Imports IdeaAI2026.MainAndSub
Imports IdeaAI2026.Define
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D

Partial Module prin

#Region "印刷"
'------------------

    Public Sub prnClsOpt(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
        ' Tracks position as a row counter o. Each string's point is a column multiple of
        ' gintzahyoX, with Y set to o times gintzahyoY, both shifted by kaishiSNG and PrintBSSize.
        ' The routine returns early when prnInit returns True or when NewPage returns False and no
        ' further page is wanted.
        Dim g As Graphics  'PPEV.Graphics
        '-----クラスの授業設定----------------------

        On Error GoTo ErrorHandler

        Dim i As Integer
        Dim j As Integer
        Dim cc As Integer
        Dim y As Integer
        Dim w As Integer
        Dim h As Integer
        Dim s As Integer
        Dim x As Integer

        Dim cc1 As Integer
        Dim cc2 As Integer
        Dim cc3 As Integer
        Dim jyu As Integer


        g = PPEV.Graphics
        ' The page number restarts at 1 on every call, and the report font size gintRFontSize
        ' becomes the working size before prnInit runs.
        gintPrintPage = 1
        gintIFontSize = gintRFontSize

        If prnInit(PPEV) Then
            Exit Sub
        End If

        ' The font is rebuilt at the configured size scaled by PMRatio, keeping the current family
        ' and style; the same step follows each page break.
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

        Dim k As Integer
        Dim n As Integer
        Dim ccc As Integer
        Dim nnn As Integer

        Dim mmm As Integer
        Dim o As Integer       '現在の行位置 
        ' Row 0 holds the title and page number. Each class block starts two rows further down.
        o = 0
        PBrush = Brushes.Black

        '----タイトル測定&設定----
        PrintXY.X = gintzahyoX
        PrintXY.Y = gintzahyoY * o
        PrintXY += kaishiSNG
        PrintXY += PrintBSSize
        g.DrawString("＜クラスの授業設定＞", PFont, PBrush, PrintXY.X, PrintXY.Y)
        ' Places the page number two thirds across. The left margin, in hundredths of an inch, is
        ' scaled by 0.254. Example: width 827, margin 100 gives (827 - 25.4) / 3 * 2 + 25.4 ≈
        ' 559.8.
        PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 3 * 2 + PPEV.PageSettings.Margins.Left * 0.254
        PrintXY.Y = gintzahyoY * o
        PrintXY += kaishiSNG
        PrintXY += PrintBSSize

        ' On the first page, preview output always shows the literal 1 rather than gintPrintPage.
        If GBolPrinter Then
            g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        Else
            g.DrawString(1 & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If
        If WKintPrnOptClass(0).iNum > 0 Then
            For k = 1 To WKintPrnOptClass(0).iNum
                ccc = WKintPrnOptClass(k).iNum
                PBrush = Brushes.Black
                ' nnn is the number of body rows this class will take: one per regular lesson plus
                ' one per selective entry for the class.
                nnn = subClsJyuPRN(ccc)                                     '授業数
                ' A class's total is drawn at the start of the next class's iteration. o is 0 only
                ' for the first class or right after a page reset, and in those cases no pending
                ' total is drawn.
                If o <> 0 Then
                    o += 1
                    PrintXY.X = gintzahyoX * 23
                    PrintXY.Y = gintzahyoY * o
                    PrintXY += kaishiSNG
                    PrintXY += PrintBSSize
                    g.DrawString("　　合計時間" & "　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    PrintXY.X = gintzahyoX * 33
                    PrintXY.Y = gintzahyoY * o
                    PrintXY += kaishiSNG
                    PrintXY += PrintBSSize
                    ' mmm is not assigned directly in this routine; the figure drawn is whatever
                    ' mmm holds after the previous class's fCJcheck call.
                    g.DrawString(mmm, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    cc = 0
                End If
                ' Starts a new page when the rows left cannot hold the block plus about five extra
                ' rows for gap, heading, column titles and total. Example: gintprnRowALL 60, o 50,
                ' nnn 6 gives 10 < 11, so a new page begins.
                If gintprnRowALL - o < nnn + 5 Then
                    NewP = NewPage(PPEV, g)
                    ' When NewPage returns False, the routine stops in two cases: when printing a
                    ' page range and gintPrintPage has passed gintPrintToPage, and in preview. In
                    ' the remaining case, drawing continues on the same Graphics.
                    If NewP = False AndAlso GBolPrinter AndAlso gintPrintRange = PrintRange.SomePages Then
                        If gintPrintPage > gintPrintToPage Then
                            Exit Sub
                        End If
                    ElseIf NewP = False AndAlso GBolPrinter = False Then
                        Exit Sub
                    End If
                    If prnInit(PPEV) Then
                        Exit Sub
                    End If

                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

                    ' The row counter restarts at the top of the new page, and the title and page
                    ' number are drawn again.
                    o = 0
                    '----タイトル測定&設定----
                    PrintXY.X = gintzahyoX
                    PrintXY.Y = gintzahyoY * o
                    PrintXY += kaishiSNG
                    PrintXY += PrintBSSize
                    g.DrawString("＜クラスの授業設定＞", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 3 * 2 + PPEV.PageSettings.Margins.Left * 0.254
                    PrintXY.Y = gintzahyoY * o
                    PrintXY += kaishiSNG
                    PrintXY += PrintBSSize

                    ' After a page break, both branches draw gintPrintPage, so preview pages past
                    ' the first also show the running page number.
                    If GBolPrinter Then
                        g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        g.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If
                ' Skips one blank row between classes, or below the title.
                o = o + 2
                PrintXY.X = gintzahyoX * 2
                PrintXY.Y = gintzahyoY * o
                PrintXY += kaishiSNG
                PrintXY += PrintBSSize
                ' PBrush is set back to black right after the class name, so the header labels do
                ' not depend on the brush prnCColorSet leaves.
                prnCColorSet(g, ccc)
                g.DrawString("クラス名", PFont, PBrush, PrintXY.X, PrintXY.Y)
                ' Only X moves here; the class name shares the heading row with its label.
                PrintXY.X = gintzahyoX * 7 + kaishiSNG.Width
                g.DrawString(Class_Renamed(ccc).strName, PFont, PBrush, PrintXY.X, PrintXY.Y)

                PBrush = Brushes.Black
                o += 1
                PrintXY.X = gintzahyoX * 0
                PrintXY.Y = gintzahyoY * o
                PrintXY += kaishiSNG
                PrintXY += PrintBSSize
                g.DrawString("授業ID　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                ' Column starts are fixed multiples of gintzahyoX: 0 ID, 9 selective name, 17
                ' subject, 25 teacher, 33 room, 41 hours(count). Rows below reuse the same
                ' multiples.
                PrintXY.X = gintzahyoX * 9
                PrintXY.Y = gintzahyoY * o
                PrintXY += kaishiSNG
                PrintXY += PrintBSSize
                g.DrawString("選択授業名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 17
                PrintXY.Y = gintzahyoY * o
                PrintXY += kaishiSNG
                PrintXY += PrintBSSize
                g.DrawString("科目　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 25
                PrintXY.Y = gintzahyoY * o
                PrintXY += kaishiSNG
                PrintXY += PrintBSSize
                g.DrawString("先生名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 33
                PrintXY.Y = gintzahyoY * o
                PrintXY += kaishiSNG
                PrintXY += PrintBSSize
                g.DrawString("教室名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 41
                PrintXY.Y = gintzahyoY * o
                PrintXY += kaishiSNG
                PrintXY += PrintBSSize
                g.DrawString("授業時数（回数）", PFont, PBrush, PrintXY.X, PrintXY.Y)
                jyu = gintSJyugyo
                ' Selective lessons come first. Each Sentaku(s) holds intCRLTMAX entries, and only
                ' entries whose class index equals ccc produce a row.
                For s = 1 To jyu

                    w = Sentaku(s).intCRLTMAX

                    For x = 1 To w
                        If Sentaku(s).CRLT(x).intC = ccc Then

                            o += 1
                            PrintXY.X = gintzahyoX * 0
                            PrintXY.Y = gintzahyoY * o
                            PrintXY += kaishiSNG
                            PrintXY += PrintBSSize
                            ' Every cell in the row gets its own colour call (lesson, selective
                            ' group, subject, teacher, room) before it is drawn.
                            prnJColorSet(g, Sentaku(s).CRLT(x).intC, Sentaku(s).CRLT(x).intR, Sentaku(s).CRLT(x).intL, Sentaku(s).CRLT(x).intT)
                            g.DrawString(Trim(Sentaku(s).JName(x)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            PrintXY.X = gintzahyoX * 9
                            PrintXY.Y = gintzahyoY * o
                            PrintXY += kaishiSNG
                            PrintXY += PrintBSSize
                            prnSColorSet(g, s)
                            g.DrawString(Trim(Sentaku(s).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            PrintXY.X = gintzahyoX * 17
                            PrintXY.Y = gintzahyoY * o
                            PrintXY += kaishiSNG
                            PrintXY += PrintBSSize
                            prnLColorSet(g, Sentaku(s).CRLT(x).intL)
                            g.DrawString(Trim(Lesson(Sentaku(s).CRLT(x).intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            PrintXY.X = gintzahyoX * 25
                            PrintXY.Y = gintzahyoY * o
                            PrintXY += kaishiSNG
                            PrintXY += PrintBSSize
                            prnTColorSet(g, Sentaku(s).CRLT(x).intT)
                            g.DrawString(Trim(Teach(Sentaku(s).CRLT(x).intT).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            PrintXY.X = gintzahyoX * 33
                            PrintXY.Y = gintzahyoY * o
                            PrintXY += kaishiSNG
                            PrintXY += PrintBSSize
                            prnRColorSet(g, Sentaku(s).CRLT(x).intR)
                            g.DrawString(Trim(Room(Sentaku(s).CRLT(x).intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            PrintXY.X = gintzahyoX * 41
                            PrintXY.Y = gintzahyoY * o
                            PrintXY += kaishiSNG
                            PrintXY += PrintBSSize
                            ' The hours cell is always drawn in black, whatever brush the room
                            ' colour call left.
                            PBrush = Brushes.Black

                            ' The counters restart for each entry, so each row's figures cover
                            ' only that entry.
                            cc2 = 0
                            cc3 = 0
                            cc1 = 0
                            If Sentaku(s).numMAX > 0 Then
                                For n = 1 To Sentaku(s).numMAX
                                    ' jFlg holds one character per slot 1..numMAX, and a ○ marks a
                                    ' slot this entry takes part in. cc1 counts the marked slots.
                                    If Mid(Sentaku(s).CRLT(x).jFlg, n, 1) = "○" Then
                                        cc1 += 1
                                        ' cc2 counts changes of intNKJH(n).intJnum across marked
                                        ' slots. Example: marked slots with intJnum 1,1,2,2,3 give
                                        ' cc1 = 5 and cc2 = 3. A first value of 0 adds nothing,
                                        ' because cc3 starts at 0.
                                        If Sentaku(s).intNKJH(n).intJnum <> cc3 Then
                                            cc2 += 1
                                            cc3 = Sentaku(s).intNKJH(n).intJnum
                                        End If

                                    End If
                                Next
                            End If

                            ' Right("  " & value, 2) pads each figure to two characters: 5 becomes
                            ' " 5", and values above 99 keep only their last two digits.
                            g.DrawString(Microsoft.VisualBasic.Right("  " & cc1, 2) & "(" & Microsoft.VisualBasic.Right("  " & cc2, 2) & "）", PFont, PBrush, PrintXY.X, PrintXY.Y)
                            cc = cc + cc1
                        End If
                    Next

                Next s

                ' Regular lessons come next. Each JUGYO entry has a single assignment in CRLT(0),
                ' and it is matched on the class index only.
                w = gintJyugyo
                For y = 1 To w
                    If JUGYO(y).CRLT(0).intC = ccc Then
                        o += 1
                        PrintXY.X = gintzahyoX * 0
                        PrintXY.Y = gintzahyoY * o
                        PrintXY += kaishiSNG
                        PrintXY += PrintBSSize
                        ' Regular rows leave the selective-name column at gintzahyoX * 9 empty.
                        prnJColorSet(g, JUGYO(y).CRLT(0).intC, JUGYO(y).CRLT(0).intR, JUGYO(y).CRLT(0).intL, JUGYO(y).CRLT(0).intT)
                        g.DrawString(Trim(JUGYO(y).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 17
                        PrintXY.Y = gintzahyoY * o
                        PrintXY += kaishiSNG
                        PrintXY += PrintBSSize
                        prnLColorSet(g, JUGYO(y).CRLT(0).intL)
                        g.DrawString(Trim(Lesson(JUGYO(y).CRLT(0).intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 25
                        PrintXY.Y = gintzahyoY * o
                        PrintXY += kaishiSNG
                        PrintXY += PrintBSSize
                        prnTColorSet(g, JUGYO(y).CRLT(0).intT)
                        g.DrawString(Trim(Teach(JUGYO(y).CRLT(0).intT).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 33
                        PrintXY.Y = gintzahyoY * o
                        PrintXY += kaishiSNG
                        PrintXY += PrintBSSize
                        prnRColorSet(g, JUGYO(y).CRLT(0).intR)
                        g.DrawString(Trim(Room(JUGYO(y).CRLT(0).intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 41
                        PrintXY.Y = gintzahyoY * o
                        PrintXY += kaishiSNG
                        PrintXY += PrintBSSize
                        PBrush = Brushes.Black
                        cc2 = 0
                        cc3 = 0
                        ' Regular lessons have no slot flags, so every slot 1..numMAX counts
                        ' toward the hours. cc2 counts changes of intJnum in the same way as for
                        ' selective entries.
                        If JUGYO(y).numMAX > 0 Then
                            For n = 1 To JUGYO(y).numMAX
                                If JUGYO(y).intNKJH(n).intJnum <> cc3 Then
                                    cc2 += 1
                                    cc3 = JUGYO(y).intNKJH(n).intJnum
                                End If
                            Next
                        End If
                        g.DrawString(Microsoft.VisualBasic.Right("  " & JUGYO(y).numMAX, 2) & "(" & Microsoft.VisualBasic.Right("  " & cc2, 2) & "）", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        cc = cc + JUGYO(y).numMAX
                    End If
                Next

                ' Called once per class after its rows are drawn, with the class index, the
                ' counters left over from the last row loop, and mmm. The total shown for this
                ' class is mmm as it stands after this call.
                h = AIgogo.fCJcheck(ccc, cc1, cc2, mmm, cc3)
            Next
        End If

        ' After the For loop completes, k is iNum + 1; when iNum is 0, k stays 0. Either way the
        ' condition holds, and the last class's total, or an empty total, is drawn here.
        If k >= WKintPrnOptClass(0).iNum Then
            o += 1
            PrintXY.X = gintzahyoX * 23
            PrintXY.Y = gintzahyoY * o
            PrintXY += kaishiSNG
            PrintXY += PrintBSSize
            g.DrawString("　　合計時間" & "　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            PrintXY.X = gintzahyoX * 33
            PrintXY.Y = gintzahyoY * o
            PrintXY += kaishiSNG
            PrintXY += PrintBSSize
            g.DrawString(mmm, PFont, PBrush, PrintXY.X, PrintXY.Y)
            cc = 0
        End If
        ' When gintCMTFlg is 1, the free comment gstrCMT goes on the next row at X 0.
        If gintCMTFlg = 1 Then 'コメントある？
            o += 1
            PrintXY.X = 0
            PrintXY.Y = gintzahyoY * o
            PrintXY += kaishiSNG
            PrintXY += PrintBSSize
            g.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If

        ' Only a real printer run calls sEndDOC and reports completion; preview ends silently.
        If GBolPrinter = True Then
            sEndDOC(PPEV)
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If

        Exit Sub
' Retry runs the failing statement again. Cancel jumps to PrintExit, which just ends the routine,
' so the page may be left partly drawn.
ErrorHandler:
        Select Case MessageBox.Show(mdi2020.Instance, printErr, _
                    "プリンタエラー", MessageBoxButtons.RetryCancel)

            Case DialogResult.Retry
                Resume

            Case DialogResult.Cancel
                GoTo PrintExit

        End Select
        Exit Sub
PrintExit:
    End Sub
    ''' <summary>
    ''' Writes the same class report as comma-separated lines, with quoted strings, through the VB
    ''' file I/O functions. jj sums each class's hours: after a class with nonzero hours, its total
    ''' and a blank line are written before the next class starts. A single closing total line
    ''' always ends the file, even when no class is selected.
    ''' </summary>
    Public Sub prnClsOptF()
        '-----クラスの授業設定----------------------
        Dim Wsys As Integer
        Dim cc As Integer
        Dim h As Integer
        Dim hh As Integer
        Dim s As Integer
        Dim ss As Integer
        Dim w As Integer
        Dim y As Integer
        Dim x As Integer

        Dim jj As Integer
        Dim cc1 As Integer
        Dim cc2 As Integer
        Dim cc3 As Integer
        Dim pathname As String
        Dim fp As String

        Dim k As Integer
        Dim n As Integer
        Dim ccc As Integer
        Dim nnn As Integer
        Dim hch As Integer
        Dim H1 As Integer
        Dim H2 As Integer
        Dim mmm As Integer
        Dim Rtn As Integer
        Wsys = -8
        ' An empty path from fstrGetPathName ends the routine before any file is opened.
        pathname = MainAndSub.fstrGetPathName(Wsys, "クラスの授業設定.txt")
        If pathname = "" Then

            Exit Sub
        End If

        fp = pathname
        ' FreeFile supplies an unused file number, which the handler also uses to close the file.
        hch = FreeFile()

        ' FileOpen and the writes up to FileClose are covered.
        On Error GoTo ErrorHandler
        FileOpen(hch, fp, OpenMode.Output)
        WriteLine(hch, "＜クラス毎の授業設定＞")
        If WKintPrnOptClass(0).iNum > 0 Then
            For k = 1 To WKintPrnOptClass(0).iNum
                hh = WKintPrnOptClass(k).iNum
                ' jj is only reset here. If a class adds no hours, no total or blank line
                ' separates it from the following class.
                If jj <> 0 Then

                    WriteLine(hch, "合計時間", mmm)
                    WriteLine(hch, " ")
                    jj = 0

                End If

                WriteLine(hch, "クラス名", " " & Microsoft.VisualBasic.Trim(Class_Renamed(hh).strName))
                ' The final two columns are the hours (count of ○ slots) and the count of changes
                ' of intJnum. The printed report shows the same two figures as hours(count).
                WriteLine(hch, "授業ID", "選択授業名", "科目", "先生名", "教室名", "授業時数", "授業回数")

                For s = 1 To gintSJyugyo

                    y = Sentaku(s).intCRLTMAX

                    For x = 1 To y
                        If Sentaku(s).CRLT(x).intC = hh Then
                            ' H1 counts changes of intJnum, H2 holds the previous intJnum, and cc2
                            ' counts ○ slots. All three restart for each entry.
                            H1 = 0         '個数

                            H2 = 0

                            cc2 = 0

                            If Sentaku(s).numMAX > 0 Then
                                For n = 1 To Sentaku(s).numMAX
                                    If Mid(Sentaku(s).CRLT(x).jFlg, n, 1) = "○" Then
                                        cc2 = cc2 + 1
                                        If Sentaku(s).intNKJH(n).intJnum <> H2 Then
                                            H1 = H1 + 1
                                            H2 = Sentaku(s).intNKJH(n).intJnum
                                        End If

                                    End If
                                Next
                            End If
                            WriteLine(hch, Trim(Sentaku(s).JName(x)), Trim(Sentaku(s).strName), Trim(Lesson(Sentaku(s).CRLT(x).intL).strName), Trim(Teach(Sentaku(s).CRLT(x).intT).strName), Trim(Room(Sentaku(s).CRLT(x).intR).strName), CStr(cc2), CStr(H1))
                            jj = jj + cc2
                        End If
                    Next

                Next s


                ' Regular lessons have no selective name, so a tab string fills that field to keep
                ' the later columns aligned with the header.
                For j = 1 To gintJyugyo
                    If JUGYO(j).CRLT(0).intC = hh Then
                        H1 = 0


                        H2 = 0

                        If JUGYO(j).numMAX > 0 Then       '個数
                            For n = 1 To JUGYO(j).numMAX
                                If JUGYO(j).intNKJH(n).intJnum <> H2 Then
                                    H1 = H1 + 1
                                    H2 = JUGYO(j).intNKJH(n).intJnum
                                End If
                            Next
                        End If

                        WriteLine(hch, Trim(JUGYO(j).strName), vbTab, Trim(Lesson(JUGYO(j).CRLT(0).intL).strName), Trim(Teach(JUGYO(j).CRLT(0).intT).strName), Trim(Room(JUGYO(j).CRLT(0).intR).strName), CStr(JUGYO(j).numMAX), CStr(H1))
                        ' Every slot of a regular lesson counts toward the class hours.
                        jj = jj + JUGYO(j).numMAX
                    End If
                Next


                ' Called once per class with the figures left from the last entry processed. The
                ' value of mmm after this call is the total written for the class.
                Rtn = fCJcheck(hh, cc2, H1, mmm, H2)
            Next
        End If

        WriteLine(hch, "合計時間", mmm)
        jj = 0

        ' The handler is switched off once the file is closed, so later statements raise errors in
        ' the normal way.
        FileClose(hch)
        On Error GoTo 0


        ' The completion message appears only when GBolTextFile is set.
        If GBolTextFile Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If
        Exit Sub
ErrorHandler:
        ' Each known file error number gets its own message. Any unknown code falls to the generic
        ' save-error message.
        Select Case Err.Number
            Case 53
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", _
                   "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", _
                   "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", _
                   "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", _
                   "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 70
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", _
                    "エラー", MessageBoxButtons.RetryCancel, _
                    MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    ' Resume here runs the failed statement again. Errors that offer only OK, and
                    ' Cancel on 70, 68 or 71, end the routine.
                    Resume
                End If
            Case 68, 71
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", _
                    "エラー", MessageBoxButtons.RetryCancel, _
                    MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    Resume
                End If

            ' Path errors offer only OK and end the routine after the file is closed.
            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", _
                   "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case Else
                MessageBox.Show(mdi2020.Instance, _
                "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", _
                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Select
        ' Clears the active error so the new Resume Next handler takes effect. Closing then cannot
        ' raise again, even if the file never opened.
        On Error GoTo -1
        On Error Resume Next
        FileClose(hch)
    End Sub
    '---------------------------

    '======================以下共通ルーチン=================================
    '-- クラス 選択一 lief_gintJyugyoから授業数
    Public Function subClsJyuPRN(ByRef Clsnum As Integer) As Integer
        ' Returns the number of rows a class will need: regular lessons whose CRLT(0) class index
        ' matches, plus selective entries, over every Sentaku group, whose class matches. Example:
        ' 3 regular lessons and 2 selective entries give 5.
        subClsJyuPRN = 0

        Dim j As Integer
        Dim n As Integer
        Dim h As Integer

        ' A zero index, or an empty regular-lesson list, skips that half of the count, because
        ' lessons are numbered from 1.
        If Clsnum = 0 Or gintJyugyo = 0 Then
            '授業は1から
        Else
            For j = 1 To gintJyugyo
                If JUGYO(j).CRLT(0).intC = Clsnum Then
                    subClsJyuPRN = subClsJyuPRN + 1
                End If
            Next
        End If

        '選択授業の処理

        If Clsnum = 0 Or gintSJyugyo = 0 Then
            '授業は1から
        Else
            ' Selective groups are scanned entry by entry, so one group can add several rows for
            ' the same class.
            For n = 1 To gintSJyugyo
                h = Sentaku(n).intCRLTMAX
                For j = 1 To h
                    If Sentaku(n).CRLT(j).intC = Clsnum Then
                        subClsJyuPRN = subClsJyuPRN + 1
                    End If
                Next
            Next
        End If

    End Function
    '---
    '-- 教室 選択一 lief_gintJyugyoから授業数
    Public Function subRomJyuPRN(ByRef Clsnum As Integer) As Integer
        ' Counts in the same way as the class version, but compares the argument with the room
        ' index intR of each regular lesson and selective entry.
        subRomJyuPRN = 0

        Dim j As Integer
        Dim n As Integer
        Dim h As Integer

        If Clsnum = 0 Or gintJyugyo = 0 Then
            '授業は1から
        Else
            For j = 1 To gintJyugyo
                If JUGYO(j).CRLT(0).intR = Clsnum Then
                    subRomJyuPRN = subRomJyuPRN + 1
                End If
            Next
        End If

        '選択授業の処理

        If Clsnum = 0 Or gintSJyugyo = 0 Then
            '授業は1から
        Else
            For n = 1 To gintSJyugyo
                h = Sentaku(n).intCRLTMAX
                For j = 1 To h
                    If Sentaku(n).CRLT(j).intR = Clsnum Then
                        subRomJyuPRN = subRomJyuPRN + 1
                    End If
                Next
            Next
        End If

    End Function
    '---
    '-- 講座 選択一 lief_gintJyugyoから授業数
    Public Function subLsnJyuPRN(ByRef Clsnum As Integer) As Integer
        ' Counts in the same way, comparing the argument with the subject index intL; a zero
        ' argument returns 0.
        subLsnJyuPRN = 0

        Dim j As Integer
        Dim n As Integer
        Dim h As Integer

        If Clsnum = 0 Or gintJyugyo = 0 Then
            '授業は1から
        Else
            For j = 1 To gintJyugyo
                If JUGYO(j).CRLT(0).intL = Clsnum Then
                    subLsnJyuPRN = subLsnJyuPRN + 1
                End If
            Next
        End If

        '選択授業の処理

        If Clsnum = 0 Or gintSJyugyo = 0 Then
            '授業は1から
        Else
            For n = 1 To gintSJyugyo
                h = Sentaku(n).intCRLTMAX
                For j = 1 To h
                    If Sentaku(n).CRLT(j).intL = Clsnum Then
                        subLsnJyuPRN = subLsnJyuPRN + 1
                    End If
                Next
            Next
        End If

    End Function
#End Region
End Module
