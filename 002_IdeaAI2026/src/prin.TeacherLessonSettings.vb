' Produces the per-teacher lesson-settings report, either drawn onto print or preview pages or
' written as a comma-separated text file. For each teacher index listed in
' WKintPrnOptTeach(1..iNum), both outputs scan the selection lessons in Sentaku and the regular
' lessons in JUGYO. They emit one row per assignment to that teacher, with lesson, class and room
' names and two period counts, followed by a total-hours line taken from the fTJcheck call.
' prnTeaOpt tracks its position in the row counter w and calls subTeaJyuPRN before each teacher to
' decide whether the block still fits on the page, paging through NewPage and prnInit. Both
' routines read shared module state (layout units, font, page range, the printer-or-preview flag)
' and report problems in message boxes owned by mdi2020.Instance.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Runtime

Partial Module prin
    '印刷


    'ビュー印刷
    Sub prnTeaOpt(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef ViewPage As Integer)
        ' Draws the whole report within a single PrintPage event: page breaks are made inside this
        ' routine through NewPage rather than by returning with HasMorePages set, and the normal
        ' path ends with HasMorePages False.
        Dim gr As Graphics = PPEV.Graphics
        Dim w As Integer
        Dim x As Integer
        Dim y As Integer
        Dim vj As Integer
        Dim vi As Integer
        Dim JTime As Integer

        Dim JTFsuu As Integer
        Dim CntL As Integer    '科目用
        Dim CntC As Integer    '科目用
        Dim Cnt As Integer
        Dim Cnt1 As Integer
        Dim CntJ As Integer
        Dim Teachnum As Integer
        Dim retkikan As Integer
        Dim retkouza As Integer
        Dim retmenjyo As Integer
        Dim retkoma As Integer
        Dim retkomaKahu As Integer
        Dim retkomaKono As Integer
        Dim retkoma1 As Integer
        Dim retmenjyoJ As Integer
        ' Any runtime error, including one from a drawing call, jumps to ERR_TAG.
        On Error GoTo ERR_TAG
        ' Page numbering restarts at 1 on each call. This routine never increments it itself; the
        ' page-range check after NewPage compares it with gintPrintToPage.
        gintPrintPage = 1

        gintIFontSize = gintRFontSize

        ' A nonzero result from prnInit ends printing before anything is drawn. On success the
        ' font is rebuilt so that its size is gintIFontSize scaled by PMRatio.
        If Not (prnInit(PPEV) = 0) Then
            Exit Sub
        End If
        PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

        '先生授業設定
        w = 0
        ' The row counter w counts lines in units of gintzahyoY from the top of the page, so row 0
        ' is the title row; every point also gets the offset kaishiSNG + PrintBSSize added.
        PrintXY.X = gintzahyoX
        PrintXY.Y = gintzahyoY * w
        PrintXY += kaishiSNG + PrintBSSize
        gr.DrawString("＜先生の授業設定＞", PFont, PBrush, PrintXY.X, PrintXY.Y)
        ' The page number sits two-thirds of the way across the width that remains after the left
        ' margin, with that margin scaled by 0.254 (hundredths of an inch to millimetres). For
        ' example, width 827 and left margin 100 give (827 - 25.4) / 3 * 2 + 25.4 = 559.8.
        PrintXY.X = (PPEV.PageBounds.Width - (PPEV.PageSettings.Margins.Left * 0.254)) / 3 * 2 + PPEV.PageSettings.Margins.Left * 0.254
        PrintXY.Y = gintzahyoY * w
        PrintXY += kaishiSNG + PrintBSSize
        ' On a real printer the running page number is shown; in preview this first page is always
        ' labelled page 1.
        If GBolPrinter Then
            gr.DrawString(CStr(gintPrintPage) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        Else
            gr.DrawString(CStr(1) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
        End If

        ' Entries 1..iNum of WKintPrnOptTeach hold teacher indices into Teach, and element 0
        ' carries only the count. An empty list skips straight to the closing total and the
        ' comment.
        If WKintPrnOptTeach(0).iNum > 0 Then
            For vj = 1 To WKintPrnOptTeach(0).iNum
                Teachnum = WKintPrnOptTeach(vj).iNum
                ' Cnt is the number of lesson rows this teacher will produce. It is used only in
                ' the fit test below.
                Cnt = subTeaJyuPRN(Teachnum)
                ' The total line for the previous teacher is drawn here, before the next teacher
                ' starts, using the JTime passed to the previous fTJcheck call. On the first pass
                ' w is still 0, so no total appears above the first teacher.
                If w <> 0 Then
                    w = w + 1
                    PrintXY.X = gintzahyoX * 23
                    PrintXY.Y = gintzahyoY * w
                    PrintXY += kaishiSNG + PrintBSSize
                    gr.DrawString("　　合計時間　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    PrintXY.X = gintzahyoX * 33
                    PrintXY.Y = gintzahyoY * w
                    PrintXY += kaishiSNG + PrintBSSize
                    gr.DrawString(CStr(JTime), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Cnt1 = 0
                End If

                ' The block needs Cnt rows plus a margin of 5. For example, with gintprnRowALL 60,
                ' w 50 and Cnt 6, the test 10 < 11 holds, so a new page starts before the teacher
                ' header.
                If gintprnRowALL - w < Cnt + 5 Then
                    NewP = NewPage(PPEV, gr)
                    ' When NewPage returns False, printing to a printer with a page range stops
                    ' once gintPrintPage passes the last requested page, and preview stops at
                    ' once. In every other case the loop goes on.
                    If NewP = False And GBolPrinter = True Then            '自動（NG）でプリンタから印刷なら
                        If gintPrintRange = PrintRange.SomePages Then    'ページ指定なら
                            If gintPrintPage > gintPrintToPage Then
                                Exit Sub
                            End If
                        End If
                    ElseIf NewP = False And GBolPrinter = False Then     '自動（NG）でプレビューなら
                        Exit Sub
                    End If
                    ' The new page is initialised like the first one, and its title and page
                    ' number are redrawn with w back at 0.
                    If prnInit(PPEV) = 0 Then '1～はプリンタ用紙の向き、大きさ、ビュー表示・印刷を設定する。
                    Else    'NG
                        Exit Sub
                    End If
                    PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

                    '先生授業設定
                    w = 0
                    PrintXY.X = gintzahyoX
                    PrintXY.Y = gintzahyoY * w
                    PrintXY += kaishiSNG + PrintBSSize
                    gr.DrawString("＜先生の授業設定＞", PFont, PBrush, PrintXY.X, PrintXY.Y)

                    PrintXY.X = (PPEV.PageBounds.Width - (PPEV.PageSettings.Margins.Left * 0.254)) / 3 * 2 + PPEV.PageSettings.Margins.Left * 0.254
                    PrintXY.Y = gintzahyoY * w
                    PrintXY += kaishiSNG + PrintBSSize
                    If GBolPrinter Then
                        gr.DrawString(CStr(gintPrintPage) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    Else
                        gr.DrawString(CStr(gintPrintPage) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                End If

                ' Moving two rows down leaves a blank line before each teacher block.
                w = w + 2
                PrintXY.X = gintzahyoX * 0
                PrintXY.Y = gintzahyoY * w
                PrintXY += kaishiSNG + PrintBSSize
                ' The teacher name row uses the teacher's colour. The name's X is column 4 plus
                ' only the horizontal part of the offset, because PrintXY.Y already carries the
                ' vertical part.
                prnTColorSet(gr, Teachnum)
                gr.DrawString("先生名", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 4 + kaishiSNG.Width
                gr.DrawString(Trim(Teach(Teachnum).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                ' This is the column header row. The six columns start at gintzahyoX multiples 0,
                ' 9, 17, 25, 33 and 41, and every data row below uses the same positions.
                w = w + 1
                PrintXY.X = gintzahyoX * 0
                PrintXY.Y = gintzahyoY * w
                PrintXY += kaishiSNG + PrintBSSize
                gr.DrawString("授業ID　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 9
                PrintXY.Y = gintzahyoY * w
                PrintXY += kaishiSNG + PrintBSSize
                gr.DrawString("選択授業名　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 17
                PrintXY.Y = gintzahyoY * w
                PrintXY += kaishiSNG + PrintBSSize
                gr.DrawString("科目　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 25
                PrintXY.Y = gintzahyoY * w
                PrintXY += kaishiSNG + PrintBSSize
                gr.DrawString("クラス名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 33
                PrintXY.Y = gintzahyoY * w
                PrintXY += kaishiSNG + PrintBSSize
                gr.DrawString("教室名　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)
                PrintXY.X = gintzahyoX * 41
                PrintXY.Y = gintzahyoY * w
                PrintXY += kaishiSNG + PrintBSSize
                gr.DrawString("授業時数（回数）", PFont, PBrush, PrintXY.X, PrintXY.Y)
                '選択授業
                For y = 1 To gintSJyugyo
                    For x = 1 To Sentaku(y).intCRLTMAX
                        If Sentaku(y).CRLT(x).intT = Teachnum Then
                            w = w + 1
                            PrintXY.X = gintzahyoX * 0
                            PrintXY.Y = gintzahyoY * w
                            PrintXY += kaishiSNG + PrintBSSize
                            prnJColorSet(gr, Sentaku(y).CRLT(x).intC, Sentaku(y).CRLT(x).intR, Sentaku(y).CRLT(x).intL, Sentaku(y).CRLT(x).intT)
                            gr.DrawString(Trim(Sentaku(y).JName(x)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            PrintXY.X = gintzahyoX * 9
                            PrintXY.Y = gintzahyoY * w
                            PrintXY += kaishiSNG + PrintBSSize
                            prnSColorSet(gr, y)
                            gr.DrawString(Trim(Sentaku(y).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            PrintXY.X = gintzahyoX * 17
                            PrintXY.Y = gintzahyoY * w
                            PrintXY += kaishiSNG + PrintBSSize
                            prnLColorSet(gr, Sentaku(y).CRLT(x).intL)
                            gr.DrawString(Trim(Lesson(Sentaku(y).CRLT(x).intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            PrintXY.X = gintzahyoX * 25
                            PrintXY.Y = gintzahyoY * w
                            PrintXY += kaishiSNG + PrintBSSize
                            prnCColorSet(gr, Sentaku(y).CRLT(x).intC)
                            gr.DrawString(Trim(Class_Renamed(Sentaku(y).CRLT(x).intC).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            PrintXY.X = gintzahyoX * 33
                            PrintXY.Y = gintzahyoY * w
                            PrintXY += kaishiSNG + PrintBSSize
                            prnRColorSet(gr, Sentaku(y).CRLT(x).intR)
                            gr.DrawString(Trim(Room(Sentaku(y).CRLT(x).intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                            PrintXY.X = gintzahyoX * 41
                            PrintXY.Y = gintzahyoY * w
                            PrintXY += kaishiSNG + PrintBSSize
                            ' retkoma1 counts the periods 1..numMAX marked ○ in this slot's jFlg.
                            ' retkoma rises only when a marked period's intNKJH().intJnum differs
                            ' from the last one counted. For example, jFlg ○×○○ with intJnum
                            ' 3,3,5,5 gives retkoma1 3 and retkoma 2. A sequence 3,5,3 counts 3
                            ' again, and a first intJnum of 0 is not counted because retmenjyoJ
                            ' starts at 0.
                            retkoma = 0
                            retmenjyoJ = 0
                            retkoma1 = 0
                            If Sentaku(y).numMAX > 0 Then
                                For vi = 1 To Sentaku(y).numMAX
                                    If Mid(Sentaku(y).CRLT(x).jFlg, vi, 1) = "○" Then
                                        retkoma1 = retkoma1 + 1       '全体コマ数
                                        If Not (Sentaku(y).intNKJH(vi).intJnum = retmenjyoJ) Then
                                            retkoma = retkoma + 1   '全体のコマ数
                                            retmenjyoJ = Sentaku(y).intNKJH(vi).intJnum
                                        End If
                                    End If
                                Next vi
                            End If
                            ' Right("  " & n, 2) pads each count to two characters, so 3 and 2
                            ' print as " 3( 2）".
                            gr.DrawString(Microsoft.VisualBasic.Right("  " & retkoma1, 2) & "(" & Microsoft.VisualBasic.Right("  " & retkoma, 2) & "）", PFont, PBrush, PrintXY.X, PrintXY.Y)
                            ' Cnt1 accumulates this teacher's counted periods and is cleared when
                            ' a total line is drawn.
                            Cnt1 = Cnt1 + retkoma1
                        End If
                    Next
                Next
                '授業
                For y = 1 To gintJyugyo
                    If JUGYO(y).CRLT(0).intT = Teachnum Then
                        w = w + 1
                        PrintXY.X = gintzahyoX * 0
                        PrintXY.Y = gintzahyoY * w
                        PrintXY += kaishiSNG + PrintBSSize
                        prnJColorSet(gr, JUGYO(y).CRLT(0).intC, JUGYO(y).CRLT(0).intR, JUGYO(y).CRLT(0).intL, JUGYO(y).CRLT(0).intT)
                        gr.DrawString(Trim(JUGYO(y).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 17
                        PrintXY.Y = gintzahyoY * w
                        PrintXY += kaishiSNG + PrintBSSize
                        prnLColorSet(gr, JUGYO(y).CRLT(0).intL)
                        gr.DrawString(Trim(Lesson(JUGYO(y).CRLT(0).intL).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 25
                        PrintXY.Y = gintzahyoY * w
                        PrintXY += kaishiSNG + PrintBSSize
                        prnCColorSet(gr, JUGYO(y).CRLT(0).intC)
                        gr.DrawString(Trim(Class_Renamed(JUGYO(y).CRLT(0).intC).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 33
                        PrintXY.Y = gintzahyoY * w
                        PrintXY += kaishiSNG + PrintBSSize
                        prnRColorSet(gr, JUGYO(y).CRLT(0).intR)
                        gr.DrawString(Trim(Room(JUGYO(y).CRLT(0).intR).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
                        PrintXY.X = gintzahyoX * 41
                        PrintXY.Y = gintzahyoY * w
                        PrintXY += kaishiSNG + PrintBSSize
                        ' Here all numMAX periods count toward the hours. retkoma uses the same
                        ' change-of-intJnum count as above, but over every period rather than only
                        ' ○-marked ones.
                        retkoma = 0
                        retmenjyoJ = 0
                        If JUGYO(y).numMAX > 0 Then
                            For vi = 1 To JUGYO(y).numMAX
                                If Not (JUGYO(y).intNKJH(vi).intJnum = retmenjyoJ) Then
                                    retkoma = retkoma + 1   '全体のコマ数
                                    retmenjyoJ = JUGYO(y).intNKJH(vi).intJnum
                                End If
                            Next vi
                        End If
                        gr.DrawString(Microsoft.VisualBasic.Right("  " & JUGYO(y).numMAX, 2) & "(" & Microsoft.VisualBasic.Right("  " & retkoma, 2) & "）", PFont, PBrush, PrintXY.X, PrintXY.Y)
                        Cnt1 = Cnt1 + JUGYO(y).numMAX
                    End If
                Next
                ' fTJcheck is called for this teacher after the rows. The JTime variable passed to
                ' it is what the next iteration, or the closing block, prints as 合計時間; its other
                ' outputs are not read here.
                JTFsuu = fTJcheck(Teachnum, retkikan, retkouza, JTime, retmenjyo, retkomaKahu)

            Next vj
        End If
        ' When the For loop runs to its end, vj is iNum + 1; when the list is empty, vj is still
        ' 0. In both cases the Else branch draws the last teacher's total.
        If vj < WKintPrnOptTeach(0).iNum Then

        Else
            w = w + 1
            PrintXY.X = gintzahyoX * 23
            PrintXY.Y = gintzahyoY * w
            PrintXY += kaishiSNG + PrintBSSize
            gr.DrawString("　　合計時間　", PFont, PBrush, PrintXY.X, PrintXY.Y)
            PrintXY.X = gintzahyoX * 33
            PrintXY.Y = gintzahyoY * w
            PrintXY += kaishiSNG + PrintBSSize
            gr.DrawString(CStr(JTime), PFont, PBrush, PrintXY.X, PrintXY.Y)
            Cnt1 = 0
        End If

        ' An optional footer comment, gstrCMT, is drawn in black one row below, at X 0 plus the
        ' usual offset.
        If gintCMTFlg = 1 Then  '応答が「はい」なら
            w = w + 1
            PrintXY.X = 0
            PrintXY.Y = gintzahyoY * w
            PrintXY += kaishiSNG + PrintBSSize
            gr.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
        End If

        ' All output has already been laid out across pages through NewPage, so the event reports
        ' no further pages. The completion message appears only for a real printer, not for
        ' preview.
        PPEV.HasMorePages = False
        If GBolPrinter Then '印刷ｴﾝｼﾞﾝは本物。
            MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
        End If
        Exit Sub
ERR_TAG:
        ' Retry resumes at the statement that raised the error. Cancel goes to ERR_TAG02, which
        ' leaves the routine with nothing more drawn.
        Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
            Case System.Windows.Forms.DialogResult.Retry
                Resume
            Case System.Windows.Forms.DialogResult.Cancel
                GoTo ERR_TAG02
        End Select
ERR_TAG02:
        If GBolPrinter Then   '印刷ｴﾝｼﾞﾝは本物。
        End If
    End Sub

    '先生毎の時数設定を印刷するため、テキストファイルに出力する
    Sub prnTeaOptF()
        ' Writes the same per-teacher report as prnTeaOpt to a text file through WriteLine, which
        ' writes its arguments as one comma-separated record with strings in quotes. Each lesson
        ' therefore becomes one record under the seven-field header.
        Dim retkikan As Integer
        Dim retkouza As Integer
        Dim retmenjyo As Integer
        Dim retkikan02 As Integer
        Dim retkoma02 As Integer
        Dim JTcntall As Integer
        Dim shiteFileBL As String = "先生の授業設定.txt"

        Dim ArgFName As String
        Dim ChkStr As String
        Dim FName As String
        Dim wF As Integer
        Dim w As Integer
        Dim x As Integer
        Dim y As Integer
        Dim vi As Integer
        Dim JTime As Integer
        Dim JTFsuu As Integer

        Dim CntL As Integer    '科目用
        Dim CntC As Integer    '科目用
        Dim Cnt As Integer
        Dim Cnt1 As Integer
        Dim CntJ As Integer
        Dim Teachnum As Integer

        Dim retkoma As Integer
        Dim retempNKJH As Integer

        ' The path comes from the fixed file name and the selector -8. An empty result ends the
        ' export before any file is opened.
        ArgFName = fstrGetPathName(-8, shiteFileBL)
        ChkStr = ArgFName
        If ChkStr = "" Then
            Exit Sub
        End If
        FName = ChkStr
        ' FreeFile supplies an unused file number, which the error handler also closes.
        wF = FreeFile()
        ' FileOpen and the writes below are routed to ERR_TAG.
        On Error GoTo ERR_TAG
        FileOpen(wF, FName, OpenMode.Output)
        WriteLine(wF, "＜先生毎の授業設定＞")
        If WKintPrnOptTeach(0).iNum > 0 Then
            ' In this loop Teachnum is the list position and w is the teacher index read from it.
            For Teachnum = 1 To WKintPrnOptTeach(0).iNum
                w = WKintPrnOptTeach(Teachnum).iNum
                ' The previous teacher's total is written, followed by a blank record, before the
                ' next teacher starts. This happens only when Cnt1, the sum of that teacher's
                ' counted periods, is nonzero.
                If Cnt1 <> 0 Then
                    WriteLine(wF, "合計時間", JTime)
                    WriteLine(wF, " ")
                    Cnt1 = 0
                End If
                WriteLine(wF, "先生名", " " & Trim(Teach(w).strName))
                WriteLine(wF, "授業ID", "選択授業名", "科目", "クラス名", "教室名", "授業時数", "授業回数")
                For CntJ = 1 To gintSJyugyo
                    For y = 1 To Sentaku(CntJ).intCRLTMAX
                        If Sentaku(CntJ).CRLT(y).intT = w Then
                            ' The counting is the same as in prnTeaOpt: retkikan is the number of
                            ' ○ periods in the slot's jFlg, and retkoma counts changes of
                            ' intNKJH().intJnum among them. fTJcheck gets the separate retkikan02
                            ' and retkoma02, so these counts are not passed to it.
                            retkoma = 0
                            retempNKJH = 0
                            retkikan = 0
                            If Sentaku(CntJ).numMAX > 0 Then
                                For vi = 1 To Sentaku(CntJ).numMAX
                                    If Mid(Sentaku(CntJ).CRLT(y).jFlg, vi, 1) = "○" Then
                                        retkikan = retkikan + 1       '全体コマ数
                                        If Not (Sentaku(CntJ).intNKJH(vi).intJnum = retempNKJH) Then
                                            retkoma = retkoma + 1   '全体のコマ数
                                            retempNKJH = Sentaku(CntJ).intNKJH(vi).intJnum
                                        End If
                                    End If
                                Next vi
                            End If
                            WriteLine(wF, Trim(Sentaku(CntJ).JName(y)), Trim(Sentaku(CntJ).strName), Trim(Lesson(Sentaku(CntJ).CRLT(y).intL).strName), Trim(Class_Renamed(Sentaku(CntJ).CRLT(y).intC).strName), Trim(Room(Sentaku(CntJ).CRLT(y).intR).strName), CStr(retkikan), CStr(retkoma))

                            Cnt1 = Cnt1 + retkikan
                        End If
                    Next
                Next
                '授業
                For x = 1 To gintJyugyo
                    If JUGYO(x).CRLT(0).intT = w Then
                        retkoma = 0
                        retempNKJH = 0
                        If JUGYO(x).numMAX > 0 Then
                            For vi = 1 To JUGYO(x).numMAX
                                If Not (JUGYO(x).intNKJH(vi).intJnum = retempNKJH) Then
                                    retkoma = retkoma + 1   '全体のコマ数
                                    retempNKJH = JUGYO(x).intNKJH(vi).intJnum
                                End If
                            Next vi
                        End If
                        ' vbTab fills the 選択授業名 field, so the regular lesson's name lands under
                        ' 授業ID and the remaining fields line up with the seven-field header.
                        WriteLine(wF, Trim(JUGYO(x).strName), vbTab, Trim(Lesson(JUGYO(x).CRLT(0).intL).strName), Trim(Class_Renamed(JUGYO(x).CRLT(0).intC).strName), Trim(Room(JUGYO(x).CRLT(0).intR).strName), CStr(JUGYO(x).numMAX), CStr(retkoma))
                        Cnt1 = Cnt1 + JUGYO(x).numMAX
                    End If
                Next
                JTFsuu = fTJcheck(w, retkikan02, retkouza, JTime, retmenjyo, retkoma02)

            Next Teachnum

        End If
        ' The last teacher's total is written unconditionally after the loop, using the JTime
        ' passed to the final fTJcheck call. With no teachers, JTime is still 0.
        WriteLine(wF, "合計時間", JTime)
        Cnt1 = 0
        FileClose(wF)
        ' Error trapping is turned off before the completion message, so a failure there is not
        ' handled as a file error.
        On Error GoTo 0
        If GBolTextFile Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If
        Exit Sub
ERR_TAG:
        ' Common VB file-error numbers get specific messages. Only the write-protected and
        ' not-ready cases offer Retry, which re-runs the failed statement; every other outcome
        ' ends the export.
        Select Case Err.Number
            Case 53         'ファイルが見つかりません。
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55         'そのファイルは使われているか、そのフォルダはありません。
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57         'デバイスI/Oエラー
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61         'ディスクがいっぱいです。
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 70         'ディスクは書込み禁止です。
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    ' Retry re-runs the failed statement. The other cases end the export.
                    Resume
                End If
            Case 68, 71     'デバイスが準備されていません。ドアが開いています。
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    Resume
                End If
            Case 75, 76     'パスまたはファイルが見つかりません。
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else           'その他のエラー
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' GoTo -1 clears the active error so that the following Resume Next takes effect, and
        ' FileClose then cannot raise a second error even when the file never opened.
        On Error GoTo -1
        On Error Resume Next
        FileClose(wF)
    End Sub


    ''' <summary>
    ''' Returns how many lesson rows a teacher produces: one per JUGYO entry whose slot-0 teacher
    ''' matches, plus one per matching Sentaku slot, the same rows prnTeaOpt draws. Teacher 0, or
    ''' empty lesson lists, contribute nothing. Teanum is passed ByRef but never changed.
    ''' </summary>
    Function subTeaJyuPRN(ByRef Teanum As Integer) As Integer
        Dim CntJ As Integer
        Dim fi As Integer
        Dim fj As Integer
        Dim fk As Integer
        subTeaJyuPRN = 0
        If Not (Teanum = 0 Or gintJyugyo = 0) Then
            For fj = 1 To gintJyugyo
                If JUGYO(fj).CRLT(0).intT = Teanum Then
                    subTeaJyuPRN = subTeaJyuPRN + 1
                End If
            Next fj
        End If
        If Not (Teanum = 0 Or gintSJyugyo = 0) Then
            For fk = 1 To gintSJyugyo
                For CntJ = 1 To Sentaku(fk).intCRLTMAX
                    If Sentaku(fk).CRLT(CntJ).intT = Teanum Then
                        subTeaJyuPRN = subTeaJyuPRN + 1
                    End If
                Next
            Next
        End If
    End Function

End Module
