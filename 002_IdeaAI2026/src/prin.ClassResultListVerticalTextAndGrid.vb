' Produces two class-by-period timetable listings from the same shared state. A text export writes
' every selected class side by side for each day and period. A drawing routine lays out one
' printed page: the frame, the title, the page number and the day/period labels. Both take the
' selected classes from WKintPrnOptClass, whose element 0 holds the count and elements 1 onward
' hold class indices. Both use gintDay and gintHour for the day and period counts. When gintOBIFLG
' is set, both replace the day/period label with a number from gintobiNum.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Module prin

    '//=== 20120312 CSV時間を選択できるよう変更 ===

    '枠取り

    '印刷順番保存用

    '大きさ、間隔
    '//256

    'Yは日数の幅(横)

    'Xは1日の中の時間を区切る。
    '科目区分

#Region "クラス別時間割テキスト"

    'テキスト
    Public Sub prnClsKekaRanTF()
        Dim txtFileName As String     '// OUTファイル名
        Dim strS2 As String
        Dim FP As Integer
        Dim xLP As Integer
        Dim intCL As Integer
        Dim d作業 As Integer
        Dim w作業 As Integer
        Dim i作業 As Integer
        Dim x作業 As Integer
        Dim y作業 As Integer
        Dim strL As String
        Dim strT As String
        Dim strR As String
        Dim strJ As String

        ' Asks for the output path. An empty result means no path was chosen, so nothing is opened
        ' or written.
        txtFileName = fstrGetPathName(-8, "クラス一覧.txt")
        If txtFileName = "" Then
            Exit Sub
        End If

        ' intLetters is shared state and is set before any field helper runs. A letter count of 6
        ' is stored as 99.
        intLetters = gintCLetters
        If gintCLetters = 6 Then
            intLetters = 99
        End If

        strS2 = txtFileName
        ' FreeFile gives an unused file number. The error path below also closes FP, so the file
        ' is closed on both exits.
        FP = FreeFile()

        ' The trap covers FileOpen and the writes up to FileClose. Resume in the handler retries
        ' the failed statement.
        On Error GoTo Err_sav

        FileOpen(FP, strS2, OpenMode.Output)

        ' Write and WriteLine put strings in double quotes and separate items with commas, so the
        ' header and every row become comma-delimited fields.
        WriteLine(FP, "＜クラスの授業時間割一覧＞")
        Write(FP, "ｸﾗｽ名 ")
        ' The class columns follow the order of WKintPrnOptClass. Every data row below uses the
        ' same order, so the columns stay lined up under these names.
        For xLP = 1 To WKintPrnOptClass(0).iNum
            intCL = WKintPrnOptClass(xLP).iNum
            Write(FP, sPH & Trim(Class_Renamed(intCL).strName))
        Next

        WriteLine(FP, "")
        ' Each day/period pair gets up to four lines, one per row kind: the L, T, R and J field
        ' helpers. gintCCflg decides where each kind goes.
        For d作業 = 1 To gintDay
            For w作業 = 1 To gintHour
                i作業 = d作業
                x作業 = w作業
                ' y作業 is the line position. A kind is written on the pass whose position equals
                ' its gintCCflg entry, and the kinds are checked in the order 1, 2, 4, 3. Example:
                ' gintCCflg(1)=1, (2)=3, (3)=2, (4)=0 gives L, then J, then T, and no R line at
                ' all. Two kinds with the same flag come out as consecutive lines.
                For y作業 = 1 To 4
                    ' The first field is the line label. With obi numbering on, position 1 gets
                    ' the period's obi number when it is positive. Otherwise position 1 gets the
                    ' day, or the CSV date when gintCSVDATE is 1, followed by the period name.
                    ' Every other case writes one blank field so the class columns do not shift.
                    If gintCCflg(1) = y作業 Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(i作業, x作業) > 0 And y作業 = 1 Then
                                Write(FP, CStr(gintobiNum(i作業, x作業)))
                            Else
                                Write(FP, " ")
                            End If
                        Else
                            If y作業 = 1 Then
                                '//20110422 CSV時間を選択
                                If gintCSVDATE = 1 Then
                                    Write(FP, Trim(gstrCSVDATE(d作業)) & " " & Trim(gstrHour(w作業)))
                                Else
                                    Write(FP, Trim(gstrDay(d作業)) & " " & Trim(gstrHour(w作業)))
                                End If
                            Else
                                Write(FP, " ")
                            End If
                        End If
                        If WKintPrnOptClass(0).iNum > 0 Then
                            For xLP = 1 To WKintPrnOptClass(0).iNum
                                intCL = WKintPrnOptClass(xLP).iNum
                                ' The intHOPT of the cell's first entry picks the formatter. Below
                                ' 29, the J-prefixed helper gets the cell alone. At 29 or above,
                                ' the S-prefixed helper gets the cell, the class index and 1.
                                If InClass2020(intCL).DDHH(i作業)(x作業).IntNKJH_AR(1).intHOPT < 29 Then
                                    strL = fstrJL(InClass2020(intCL).DDHH(i作業)(x作業))
                                Else
                                    strL = fstrSL(InClass2020(intCL).DDHH(i作業)(x作業), intCL, 1)
                                End If
                                Write(FP, strL)
                            Next
                        End If
                        WriteLine(FP, "")
                    End If

                    ' Same label and class-column logic as above, for the T kind.
                    If gintCCflg(2) = y作業 Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(i作業, x作業) > 0 And y作業 = 1 Then
                                Write(FP, CStr(gintobiNum(i作業, x作業)))
                            Else
                                Write(FP, " ")
                            End If
                        Else
                            If y作業 = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FP, Trim(gstrCSVDATE(d作業)) & " " & Trim(gstrHour(w作業)))
                                Else
                                    Write(FP, Trim(gstrDay(d作業)) & " " & Trim(gstrHour(w作業)))
                                End If
                            Else
                                Write(FP, " ")
                            End If
                        End If
                        If WKintPrnOptClass(0).iNum > 0 Then
                            For xLP = 1 To WKintPrnOptClass(0).iNum
                                intCL = WKintPrnOptClass(xLP).iNum
                                If InClass2020(intCL).DDHH(i作業)(x作業).IntNKJH_AR(1).intHOPT < 29 Then
                                    strT = fstrJT(InClass2020(intCL).DDHH(i作業)(x作業))
                                Else
                                    strT = fstrST(InClass2020(intCL).DDHH(i作業)(x作業), intCL, 1)
                                End If
                                Write(FP, strT)
                            Next
                        End If
                        WriteLine(FP, "")
                    End If

                    ' R kind. It is checked before J, so when both have the same flag the R line
                    ' is written first.
                    If gintCCflg(4) = y作業 Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(i作業, x作業) > 0 And y作業 = 1 Then
                                Write(FP, CStr(gintobiNum(i作業, x作業)))
                            Else
                                Write(FP, " ")
                            End If
                        Else
                            If y作業 = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FP, Trim(gstrCSVDATE(d作業)) & " " & Trim(gstrHour(w作業)))
                                Else
                                    Write(FP, Trim(gstrDay(d作業)) & " " & Trim(gstrHour(w作業)))
                                End If
                            Else
                                Write(FP, " ")
                            End If
                        End If
                        If WKintPrnOptClass(0).iNum > 0 Then
                            For xLP = 1 To WKintPrnOptClass(0).iNum
                                intCL = WKintPrnOptClass(xLP).iNum
                                If InClass2020(intCL).DDHH(i作業)(x作業).IntNKJH_AR(1).intHOPT < 29 Then
                                    strR = fstrJR(InClass2020(intCL).DDHH(i作業)(x作業))
                                Else
                                    strR = fstrSR(InClass2020(intCL).DDHH(i作業)(x作業), intCL, 1)
                                End If
                                Write(FP, strR)
                            Next
                        End If
                        WriteLine(FP, "")
                    End If

                    ' J kind. Unlike the other three kinds, its S branch passes an extra True.
                    If gintCCflg(3) = y作業 Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(i作業, x作業) > 0 And y作業 = 1 Then
                                Write(FP, CStr(gintobiNum(i作業, x作業)))
                            Else
                                Write(FP, " ")
                            End If
                        Else
                            If y作業 = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(FP, Trim(gstrCSVDATE(d作業)) & " " & Trim(gstrHour(w作業)))
                                Else
                                    Write(FP, Trim(gstrDay(d作業)) & " " & Trim(gstrHour(w作業)))
                                End If
                            Else
                                Write(FP, " ")
                            End If
                        End If
                        If WKintPrnOptClass(0).iNum > 0 Then
                            For xLP = 1 To WKintPrnOptClass(0).iNum
                                intCL = WKintPrnOptClass(xLP).iNum
                                If InClass2020(intCL).DDHH(i作業)(x作業).IntNKJH_AR(1).intHOPT < 29 Then
                                    strJ = fstrJJ(InClass2020(intCL).DDHH(i作業)(x作業))
                                Else
                                    strJ = fstrSS(InClass2020(intCL).DDHH(i作業)(x作業), intCL, 1, True)
                                End If
                                Write(FP, strJ)
                            Next
                        End If
                        WriteLine(FP, "")
                    End If
                Next y作業

            Next w作業
        Next d作業

        ' The trap is turned off right after the close, so the completion message cannot jump into
        ' the error handler.
        FileClose(FP)
        On Error GoTo 0
        ' GBolTextFile only gates the completion notice. The error messages below are shown either
        ' way.
        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If
        Exit Sub

Err_sav:

        ' Known file errors get their own messages. Only 70 and 68/71 offer Retry.
        Select Case Err.Number

            '  ファイルが見つかりません。
            Case 53
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー",
                      MessageBoxButtons.OK, MessageBoxIcon.Warning)

            '  パスまたはファイルが使用中です。
            Case 55
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー",
                      MessageBoxButtons.OK, MessageBoxIcon.Warning)

            '  I/O エラー。
            Case 57
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー",
                      MessageBoxButtons.OK, MessageBoxIcon.Warning)

            '  ディスクの空き容量がありません。
            Case 61
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー",
                      MessageBoxButtons.OK, MessageBoxIcon.Warning)

            '  書き込みエラーです。
            Case 70
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー",
                    MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Retry Then
                    ' Retries the failed statement. Cancel falls through and leaves the sub.
                    Resume
                End If

            ' ディスクの準備ができていません
            Case 68, 71
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー",
                     MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Retry Then
                    Resume
                End If

            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー",
                       MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー",
                     MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Select
        ' GoTo -1 clears the active error so a new handler can be set. Resume Next then lets
        ' FileClose run even when the file never opened.
        On Error GoTo -1
        On Error Resume Next
        FileClose(FP)

    End Sub

    '//クラス時間割
    Private Sub prnClsKekaRanTM(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef Youbi As Integer)

        Dim Graphics21 As Graphics = PPEV.Graphics
        Dim intNN As Integer

        Dim NN As Integer       '一ページに印刷するクラス数

        Dim Col教科書 As Integer
        Dim acCol教科書 As Integer

        Dim xLP As Integer
        Dim i作業 As Integer
        Dim w作業 As Integer

        Col教科書 = 0
        ' Col教科書 counts how many of the four gintCPflg kinds are on. Each period cell is that many
        ' gintzahyoY lines tall, plus 2.
        For xLP = 1 To 4
            If gintCPflg(xLP) > 0 Then Col教科書 = Col教科書 + 1
        Next xLP

        ' Computes the ceiling of class count over classes per page. Under Option Strict Off a
        ' True comparison converts to -1, so subtracting it adds one when there is a remainder.
        ' Example: 7 classes at 3 per page gives Int(2.33)=2, and 7 Mod 3 > 0 is True, so 2 - (-1)
        ' = 3.
        intNN = Int(WKintPrnOptClass(0).iNum / gintPageClsSu) - (WKintPrnOptClass(0).iNum Mod gintPageClsSu > 0)

        ' NN is the number of class columns on this page. If all classes fit on one page, they all
        ' go on it. Otherwise every intNN-th page number gets the remainder, so the class groups
        ' repeat as gintPrintPage rises. With 7 and 3, pages 1 and 2 get 3, page 3 gets 1, and
        ' page 4 starts again at 3.
        If gintPageClsSu > WKintPrnOptClass(0).iNum Then
            NN = WKintPrnOptClass(0).iNum

        Else
            If gintPrintPage Mod intNN <> 0 Then
                NN = gintPageClsSu

            Else
                '最後は、余り
                NN = WKintPrnOptClass(0).iNum Mod gintPageClsSu
                ' An exact division leaves a remainder of 0, so the last group is a full page
                ' instead.
                If NN = 0 Then
                    NN = gintPageClsSu
                End If
            End If
        End If

        '枠線
        Call SenDraw4(PPEV,
            kaishiSNG.Width, kaishiSNG.Height + (gintzahyoY * 2), gintHour,
            gintzahyoX * gintLetters + 2, gintzahyoY * Col教科書 + 2, gintPageYobiSu, NN)
        '##################################################################################################
        'タイトル
        PrintXY.X = gintzahyoX * 2
        PrintXY.Y = 0

        ' Every position is first computed within the drawing area and then shifted by kaishiSNG
        ' plus PrintBSSize. The same shift is applied after each position set below.
        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

        ' Saves the body font size so it can be restored after the heading shrinks it.
        gBakFontSize = PFont.Size
        '//256
        Do While PFont.Size * (Len(gstrTitles) + 12) * 1 > PPEV.PageBounds.Width * 0.8

            ' Shrinks the font by 20% until the title plus 12 character widths fits in 80% of the
            ' page width. Example: at size 10 a 38-character title needs 500; on a page 600 wide
            ' the limit is 480, so one step to size 8 (400) fits.
            SetPFont(New Font(PFont.FontFamily, PFont.Size * 0.8F, PFont.Style))

        Loop

        ' gHEADFontSize keeps the shrunk heading size. The page number below is also drawn at this
        ' size, before the restore.
        gHEADFontSize = PFont.Size

        ' When gintNNoPage is 0, the fixed heading and the titles are printed. When it is nonzero,
        ' the titles alone are printed, and only if gintNNoPageN is set.
        If gintNNoPage = 0 Then
            '//256
            Graphics21.DrawString("＜クラスの授業一覧＞    " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)

        ElseIf gintNNoPage <> 0 And gintNNoPageN <> 0 Then
            '//256

            Graphics21.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)

        End If

        'タイトル
        PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5 * 4 + PPEV.PageSettings.Margins.Left * 0.254
        ' The page number sits about four fifths of the way across the page width.
        PrintXY.Y = 0
        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
        ' Both branches apply the same rule: the page number shows when gintNNoPage is 0 or
        ' gintNNoPageP is set.
        If GBolPrinter = True Then
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                '//256
                Graphics21.DrawString(CStr(gintPrintPage) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y) 'ページ印刷

            End If
        Else
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                '//256
                Graphics21.DrawString(CStr(gintPrintPage) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y) 'ページ印刷

            End If
        End If

        ' Restores the saved body size before the header and labels are drawn.
        SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))


        PrintXY.X = 3
        ' The class-name header moves down one gintzahyoY when periods have two or more text
        ' lines, matching the taller labels below.
        If Col教科書 > 1 Then
            '教科書行は、２行ある
            PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
        Else
            PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
        End If
        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

        ' The header is drawn only when the label column is wider than 2 letters. When
        ' gintNNoPageT blocks it, a blank string is drawn in its place.
        If gintLetters > 2 Then
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then
                '//256

                Graphics21.DrawString("ｸﾗｽ名", PFont, PBrush, PrintXY.X, PrintXY.Y)


            Else
                '//256

                Graphics21.DrawString("   　", PFont, PBrush, PrintXY.X, PrintXY.Y)

            End If

            SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))

        End If


        ' i作業 is the day slot on this page, and Youbi + i作業 - 1 is the real day. The routine
        ' returns once that passes gintDay, which happens on a final page holding fewer days.
        For i作業 = 1 To gintPageYobiSu
            If i作業 + Youbi - 1 > gintDay Then
                Exit Sub
            End If
            For w作業 = 1 To gintHour

                ' Each period is one step of gintzahyoY*Col教科書+2, the same cell height passed to
                ' SenDraw4. A day block is gintHour steps, and 2*gintzahyoY+1 clears the header.
                ' Example: gintzahyoY 20, Col教科書 2, gintHour 6 gives a step of 42, so slot 2,
                ' period 1 lands at 252+42+41=335.
                PrintXY.Y = (i作業 - 1) * gintHour * (gintzahyoY * Col教科書 + 2) + w作業 * (gintzahyoY * Col教科書 + 2) + (gintzahyoY * 2) + 1

                ' With obi numbering on, only the obi number is drawn, to the right of the label
                ' column. Periods whose number is 0 get nothing.
                If gintOBIFLG > 0 Then
                    acCol教科書 = gintobiNum(Youbi + i作業 - 1, w作業)

                    If acCol教科書 > 0 Then
                        PrintXY.X = 1 + PFont.Size * gintLetters
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                        Graphics21.DrawString(CStr(acCol教科書), PFont, PBrush, PrintXY.X, PrintXY.Y) 'ページ印刷

                    End If

                Else
                    ' With two or more text lines, sYoubiDate draws the day at the left edge. The
                    ' period name goes one gintzahyoY lower, in the right part of the label
                    ' column.
                    If Col教科書 > 1 Then

                        PrintXY.X = 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                        sYoubiDate(Graphics21, i作業 + Youbi - 1)
                        PrintXY.X = 1 + PFont.Size * gintLetters
                        PrintXY.Y = (i作業 - 1) * gintHour * (gintzahyoY * Col教科書 + 2) + w作業 * (gintzahyoY * Col教科書 + 2) + (gintzahyoY * 3) + 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)
                        Graphics21.DrawString(Trim(gstrHour(w作業)), PFont, PBrush, PrintXY.X, PrintXY.Y) 'ページ印刷

                    Else

                        ' With a single text line, the day name is cut by fstrMoji to
                        ' gintLetters-1, and the period name shares its line.
                        PrintXY.X = 1
                        PrintXY = PrintXY + (kaishiSNG + PrintBSSize)

                        Graphics21.DrawString(fstrMoji(gstrDay(i作業 + Youbi - 1), gintLetters - 1, 1) & Trim(gstrHour(w作業)), PFont, PBrush, PrintXY.X, PrintXY.Y) 'ページ印刷

                    End If
                End If

            Next w作業
        Next i作業

    End Sub

#End Region

End Module
