' Produces the teacher timetable list in two forms: a comma-separated text file, and the heading
' and grid frame of a printed page. The text routine writes a day row, an hour row, and then for
' each selected teacher up to four detail rows. The order and presence of those rows come from
' gintTCflg. The print routine works out how many days and teacher rows fit on the current page
' and draws the grid through SenDraw3T. It then places the title, the page number, the day and
' hour headings and the total column, using the shared PrintXY position and the PFont font, both
' of which it changes and restores.
Option Strict Off
Option Explicit On
Imports IdeaAI2026
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Partial Module prin




    Rem 一覧

    Public Sub prnTeaKekaRanF()
        Dim intA, intB As Integer
        Dim intC As Integer
        Dim intCC As Integer
        Dim intD As Integer
        Dim intE As Integer
        Dim strText As String
        Dim Gstrs As String
        Dim strPRN() As String

        ' An empty path from fstrGetPathName ends the routine before any file is opened or any
        ' error handler is set.
        Gstrs = fstrGetPathName(-8, "先生一覧.txt")
        If Gstrs = "" Then Exit Sub

        intLetters = gintCLetters

        ' The letter count is copied from gintCLetters, except that a value of 6 is stored as 99.
        If gintCLetters = 6 Then intLetters = 99

        strText = Gstrs
        intA = FreeFile()
        ' The handler is armed only after FreeFile, so every failure from FileOpen through
        ' FileClose goes to OutPutError.
        On Error GoTo OutPutError
        FileOpen(intA, strText, OpenMode.Output)

        ' VB Write and WriteLine emit each value as a quoted, comma-separated field, and WriteLine
        ' ends the record, so every row below becomes one CSV line.
        WriteLine(intA, "＜先生の授業時間割一覧＞")

        strPRN = New String(255) {}
        strPRN = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

        ' Each day label goes only in the first cell of that day's block. For example, with
        ' gintHour = 6, day 1 lands at index 1 and day 2 at index 7, and the cells in between stay
        ' empty.
        For intE = 1 To gintDay
            If gintCSVDATE = 1 Then
                strPRN(1 + (intE - 1) * gintHour) = gstrCSVDATE(intE)
            Else
                strPRN(1 + (intE - 1) * gintHour) = gstrDay(intE)
            End If
        Next intE

        ' The day row is written only when gintOBIFLG is zero or negative. The lone " " field
        ' fills the teacher-name column so the day labels line up with the hour columns.
        If gintOBIFLG <= 0 Then

            Write(intA, " ")

            For intCC = 1 To gintDay * gintHour
                Write(intA, strPRN(intCC))
            Next intCC
            WriteLine(intA, "")
        End If

        strPRN = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

        Write(intA, " ")

        For intE = 1 To gintDay

            '時間
            For intB = 1 To gintHour

                ' When gintOBIFLG is positive, each hour cell shows the number from gintobiNum for
                ' that day and hour. A value of zero or less gives a blank field.
                If gintOBIFLG > 0 Then
                    intC = gintobiNum(intE, intB)
                    If intC > 0 Then
                        Write(intA, CStr(intC))
                    Else
                        Write(intA, " ")
                    End If
                Else
                    Write(intA, gstrHour(intB)) '時間名
                End If
            Next intB

        Next intE
        WriteLine(intA, "")

        ' Element 0 of WKintPrnOptTeach holds the count of selected teachers, and elements 1 to
        ' that count hold the indices into Teach and InTeach2020.
        If WKintPrnOptTeach(0).iNum > 0 Then

            For intCC = 1 To WKintPrnOptTeach(0).iNum

                intD = WKintPrnOptTeach(intCC).iNum

                ' intC is a row position from 1 to 4. Each gintTCflg entry names the position at
                ' which its row kind is written, so an entry outside 1 to 4 suppresses that row.
                ' Two entries with the same value are written one after the other in the order 1,
                ' 2, 4, 3.
                For intC = 1 To 4

                    If gintTCflg(1) = intC Then
                        ' Only the row at position 1 carries the teacher name. The other rows
                        ' start with sPH instead, so the columns stay aligned.
                        If intC = 1 Then
                            Write(intA, sPH & Trim(Teach(intD).strName)) '先生名
                        Else
                            Write(intA, sPH)
                        End If

                        '先生一
                        For intE = 1 To gintDay

                            For intB = 1 To gintHour
                                ' The text of a slot comes from the J-family formatter when
                                ' intHOPT of the first IntNKJH_AR entry is below 29. Otherwise it
                                ' comes from the S-family formatter, which also receives the
                                ' teacher index and 4.
                                If InTeach2020(intD).DDHH(intE)(intB).IntNKJH_AR(1).intHOPT < 29 Then
                                    strText = fstrJL(InTeach2020(intD).DDHH(intE)(intB))
                                Else
                                    strText = fstrSL(InTeach2020(intD).DDHH(intE)(intB), intD, 4)
                                End If
                                ' When gintCSVKome is positive, a slot whose iOPT.iNM value is
                                ' above 89 is printed as "※" instead of its formatted text.
                                If gintCSVKome > 0 Then If Teach(intD).iOPT.iNM(intE, intB) > 89 Then strText = sPH & "※"

                                Write(intA, sPH & Trim(strText))
                            Next intB
                        Next

                        WriteLine(intA, "")
                    End If

                    ' Same layout as the row above, but the slot text comes from fstrJC and
                    ' fstrSC.
                    If gintTCflg(2) = intC Then
                        If intC = 1 Then
                            Write(intA, sPH & Trim(Teach(intD).strName)) '先生名
                        Else
                            Write(intA, sPH)
                        End If

                        '先生二
                        For intE = 1 To gintDay

                            For intB = 1 To gintHour
                                If InTeach2020(intD).DDHH(intE)(intB).IntNKJH_AR(1).intHOPT < 29 Then
                                    strText = fstrJC(InTeach2020(intD).DDHH(intE)(intB))
                                Else
                                    strText = fstrSC(InTeach2020(intD).DDHH(intE)(intB), intD, 4)
                                End If
                                If gintCSVKome > 0 Then If Teach(intD).iOPT.iNM(intE, intB) > 89 Then strText = sPH & "※"

                                Write(intA, sPH & Trim(strText))
                            Next intB
                        Next
                        WriteLine(intA, "")
                    End If

                    ' This check uses the fourth flag before the third, with fstrJR and fstrSR.
                    If gintTCflg(4) = intC Then

                        If intC = 1 Then
                            Write(intA, sPH & Trim(Teach(intD).strName)) '先生名
                        Else
                            Write(intA, sPH)
                        End If

                        For intE = 1 To gintDay

                            For intB = 1 To gintHour
                                If InTeach2020(intD).DDHH(intE)(intB).IntNKJH_AR(1).intHOPT < 29 Then
                                    strText = fstrJR(InTeach2020(intD).DDHH(intE)(intB))
                                Else
                                    strText = fstrSR(InTeach2020(intD).DDHH(intE)(intB), intD, 4)
                                End If
                                If gintCSVKome > 0 Then If Teach(intD).iOPT.iNM(intE, intB) > 89 Then strText = sPH & "※"

                                Write(intA, sPH & Trim(strText))
                            Next intB
                        Next
                        WriteLine(intA, "")
                    End If

                    ' The third flag is handled last. Its S-family call, fstrSS, takes one more
                    ' argument, True.
                    If gintTCflg(3) = intC Then

                        If intC = 1 Then
                            Write(intA, sPH & Trim(Teach(intD).strName)) '先生名
                        Else
                            Write(intA, sPH)
                        End If

                        For intE = 1 To gintDay

                            For intB = 1 To gintHour
                                If InTeach2020(intD).DDHH(intE)(intB).IntNKJH_AR(1).intHOPT < 29 Then
                                    strText = fstrJJ(InTeach2020(intD).DDHH(intE)(intB))
                                Else
                                    strText = fstrSS(InTeach2020(intD).DDHH(intE)(intB), intD, 4, True)
                                End If
                                If gintCSVKome > 0 Then If Teach(intD).iOPT.iNM(intE, intB) > 89 Then strText = sPH & "※"

                                Write(intA, sPH & Trim(strText))
                            Next intB
                        Next
                        WriteLine(intA, "")
                    End If
                Next
            Next
        End If

        FileClose(intA)
        On Error GoTo 0

        ' The completion message appears only when GBolTextFile is set. The file is written either
        ' way.
        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If
        Exit Sub
OutPutError:
        Select Case Err.Number
            Case 53

                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case 55

                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case 57

                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case 61

                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case 70

                ' For error 70, choosing Retry runs the failing statement again. Choosing Cancel
                ' falls through to the cleanup below.
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー",
                            MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = CType(DialogResult.Retry, System.Windows.Forms.DialogResult) Then
                    ' Resume runs the statement that raised the error again.
                    Resume
                End If

            Case 68, 71

                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー",
                    MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = CType(DialogResult.Retry, System.Windows.Forms.DialogResult) Then
                    Resume
                End If

            Case 75, 76

                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case Else

                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。" & "エラー原因を取り除いて、やり直してください。",
                            "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Select
        ' GoTo -1 clears the active error so a new handler can take effect. Resume Next then lets
        ' FileClose run even if the file was never opened, releasing the handle when it was.
        On Error GoTo -1
        On Error Resume Next
        FileClose(intA)
    End Sub

    Public Sub prnTeaKekaRanM(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs _
                            , ByRef Youbi As Integer, ByRef iNum As Integer)

        Dim e As System.Drawing.Graphics
        Dim intA As Integer
        Dim intB As Integer
        Dim intC As Integer
        Dim intD As Integer
        Dim ss As Integer

        e = PPEV.Graphics
        '既存の先生の表の１行内の行数
        ss = 0 'デフォルト
        ' CBool(True) converts to -1 under CShort, so subtracting it adds 1 for each gintTPflg
        ' entry above zero. ss therefore counts the enabled detail rows, from 0 to 4.
        For intA = 1 To 4
            ss = ss - CShort(CBool(gintTPflg(intA) > 0))
        Next intA

        ' intD is the number of day columns on this page, which is gintPageYobiSu capped at
        ' gintDay.
        If gintPageYobiSu > gintDay Then
            intD = gintDay
        Else
            intD = gintPageYobiSu
        End If

        intA = iNum

        ' This takes the ceiling of the teacher count divided by gintPageTeaSu: the floor, plus 1
        ' when there is a remainder. For example, 25 teachers at 10 per page gives 2 + 1 = 3
        ' pages.
        intB = Int(intA / gintPageTeaSu) - CShort(CBool(intA Mod gintPageTeaSu > 0))

        ' intC is the number of teacher rows on this page. With 25 teachers and 3 pages, pages 1
        ' and 2 get 10 rows. Page 3 gives 3 Mod 3 = 0 and so 25 Mod 10 = 5. Because the test uses
        ' gintPrintPage Mod intB, the pattern repeats every intB pages. If the count is an exact
        ' multiple, the zero remainder becomes a full page.
        If gintPageTeaSu > intA Then
            intC = intA
        Else
            If (gintPrintPage Mod intB <> 0) Then
                intC = gintPageTeaSu
            Else
                intC = intA Mod (gintPageTeaSu)
                If intC = 0 Then intC = gintPageTeaSu
            End If
        End If

        ' The grid starts two row heights below kaishiSNG. Each cell is gintzahyoX * gintLetters +
        ' 2 wide, and each teacher row is scaled by the number of enabled detail lines, ss.
        SenDraw3T(PPEV, kaishiSNG.Width, kaishiSNG.Height + (gintzahyoY * 2) _
                , gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * ss + 2, intD, intC)
        PrintXY.X = gintzahyoX * 2
        PrintXY.Y = 0
        PrintXY = PrintXY + kaishiSNG + PrintBSSize
        gBakFontSize = PFont.Size
        ' The title font shrinks by 20 % per step until the title plus 12 character widths fits in
        ' 80 % of the page width. The original size is kept in gBakFontSize and restored after the
        ' page number.
        While PFont.Size * (Len(gstrTitles) + 12) * 1 > PPEV.PageBounds.Width * 0.8
            SetPFont(New System.Drawing.Font(PFont.FontFamily, PFont.Size * 0.8F, PFont.Style))
        End While
        gHEADFontSize = PFont.Size

        ' With gintNNoPage zero, the full heading and title are drawn. Otherwise the title alone
        ' is drawn, and only when gintNNoPageN is non-zero.
        If gintNNoPage = 0 Then e.DrawString("＜先生の授業一覧＞" & "    " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
        If gintNNoPage <> 0 And gintNNoPageN <> 0 Then e.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)

        ' The page number sits four fifths of the way across the width that remains after the left
        ' margin, which is scaled by 0.254.
        PrintXY.X = ((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5) * 4 + (PPEV.PageSettings.Margins.Left * 0.254)
        PrintXY.Y = 0
        PrintXY = PrintXY + kaishiSNG + PrintBSSize
        If GBolPrinter = True Then
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                e.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        Else
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                e.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
            End If
        End If
        SetPFont(New System.Drawing.Font(PFont.FontFamily, gBakFontSize, PFont.Style))

        intA = 0
        If gintOBIFLG <= 0 Then
            ' Days run from Youbi, and the loop stops early once gintDay is passed. intA counts
            ' the columns actually drawn, so each label is placed relative to the page and not to
            ' the week. Each label is offset by half a day block plus one cell.
            For intB = Youbi To Youbi + (intD - 1)
                If intB > gintDay Then Exit For
                '曜日印字
                PrintXY.X = intA * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) * (gintHour + 1) / 2
                PrintXY.Y = gintzahyoY
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                intA = intA + 1
                sYoubiDateM(e, intB)
            Next intB

        End If

        'ここにタイトル
        PrintXY.X = 1
        ' When more than one detail row is enabled, the header line moves down one more gintzahyoY
        ' so it clears the taller grid heading.
        If ss > 1 Then
            PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
        Else
            PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
        End If
        PrintXY = PrintXY + kaishiSNG + PrintBSSize


        ' The "先生名" label is drawn only when cells are wider than two letters. When suppressed by
        ' gintNNoPageT, full-width spaces take its place.
        If gintLetters > 2 Then

            SetPFont(New System.Drawing.Font(PFont.FontFamily, gBakFontSize, PFont.Style))
            If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then e.DrawString("先生名", PFont, PBrush, PrintXY.X, PrintXY.Y)
            If gintNNoPage <> 0 And gintNNoPageT = 0 Then e.DrawString("　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)

            SetPFont(New System.Drawing.Font(PFont.FontFamily, gBakFontSize, PFont.Style))

        End If
        'ここに土計、日計、月計
        PrintXY.X = ((intD * gintHour + 1) * (gintzahyoX * gintLetters + 2)) + ((gintzahyoX * (gintLetters - 1) + 2) * 0.5F) + 1
        PrintXY.X = PrintXY.X + kaishiSNG.Width
        e.DrawString("計", PFont, PBrush, PrintXY.X, PrintXY.Y)

        '時間日付ループ
        For intC = 1 To intD
            For intB = 1 To gintHour
                ' Hour intB is placed at cell intB + 0.5 of its day block, where cell 0 is the
                ' name column, then moved left by half a letter to centre it.
                PrintXY.X = (intC - 1) * (gintzahyoX * gintLetters + 2) * gintHour + (gintzahyoX * gintLetters + 2) * (intB + 0.5) - (gintzahyoX / 2) + 1
                If ss > 1 Then
                    PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2
                Else
                    PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
                End If
                PrintXY = PrintXY + kaishiSNG + PrintBSSize
                '時間印字
                If gintOBIFLG > 0 Then
                    ' Slot numbers from gintobiNum are drawn only for days within gintDay and only
                    ' when positive. Otherwise the cell is left blank.
                    If (Youbi + (intC - 1)) <= gintDay Then
                        intA = gintobiNum(Youbi + (intC - 1), intB)
                        If intA > 0 Then e.DrawString(intA, PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                Else
                    e.DrawString(Trim(gstrHour(intB)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
            Next intB
        Next intC

    End Sub

End Module
