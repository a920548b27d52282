' Writes an HTML page of timetables for the teachers listed in WKintPrnOptTeach, where element 0
' holds the count and elements 1 to that count hold indexes into Teach and InTeach2020. The page
' starts with an index of links to every listed teacher, then has one table per teacher with a row
' of day labels and one row per hour. Each cell joins up to four text pieces from fstrJSLH,
' fstrJSCH, fstrJSRH and fstrJJSSH, each shown only when its gintTHflg entry is above zero.
' fstrGetPathName supplies the output path first, and any file error goes to printError.
Option Strict Off
Option Explicit On

Partial Module prin
    ''' <summary>
    ''' One double-quote character, used to wrap HTML attribute values such as href, NAME and width.
    ''' </summary>
    Private Const CON_DQw As String = """"

    Sub prnTeaKekaDispH()
        Dim Xsw As Integer
        Dim ErrMSG As String
        Dim wkstrFileName As String
        Dim wkintFileNum As Integer
        Dim wkintHTeach As Integer
        Dim wkintTLine As Integer
        Dim wkintDAY As Integer
        Dim wkintHOUR As Integer
        Dim wkintX As Integer
        Dim wkstrPrintDATE() As String

        Dim wkintK As Integer

        Dim wkintOneLenght As Integer

        Dim k1 As Integer

        Dim wkintMM As Integer

        Dim wkSL() As String
        Dim wkSC() As String
        Dim wkSR() As String
        Dim wkJSS() As String

        Dim wksbjeckcode As Integer

        'ワーク変数初期化

        If WKintPrnOptTeach(0).iNum = 0 Then Exit Sub

        wkstrFileName = "TeachJikan.html"

        ' An empty result ends the sub before any file is opened; otherwise the returned string
        ' becomes the path that FileOpen uses below.
        ErrMSG = fstrGetPathName(-16, wkstrFileName)

        If ErrMSG = "" Then
            Exit Sub
        End If

        ' intLetters is set at module level before fstrMoji uses it for the day labels; a
        ' gintLetters of 6 is passed on as 99 and any other value unchanged.
        intLetters = gintLetters
        If gintLetters = 6 Then
            intLetters = 99
        End If

        '印刷出力処理
        wkstrFileName = ErrMSG

        ' FreeFile must be called before FileOpen so the number handed to every Print and
        ' PrintLine call is not already in use.
        wkintFileNum = FreeFile()


        ' FileOpen and the writes up to FileClose are covered by printError. Resume there
        ' re-runs the failed statement.
        On Error GoTo printError

        ' Output mode creates the file or overwrites an existing one.
        FileOpen(wkintFileNum, wkstrFileName, OpenMode.Output)

        '印刷出力
        PrintLine(wkintFileNum, "<html>")

        PrintLine(wkintFileNum, "<head>")

        PrintLine(wkintFileNum, "<Title>＜先生の授業時間割＞</Title>")

        PrintLine(wkintFileNum, "</head>")

        PrintLine(wkintFileNum, "<body>")

        PrintLine(wkintFileNum, "<font size=" & CON_DQw & gstrHTMLSize & CON_DQw & ">")

        PrintLine(wkintFileNum, "<A NAME=" & CON_DQw & "TOP" & CON_DQw & "></A>")

        ' Print rather than PrintLine keeps the line open, so the teacher links written next
        ' follow the back link on the same line.
        Print(wkintFileNum, "<p>" & "＜先生の授業時間割＞" & ChrW(&H3000) & "<A href=" & CON_DQw & gstrHTMLHome & CON_DQw & ">" & "戻る" & "</A>" & "<br>")

        wkintTLine = 0

        ' Every 10 links a <p> starts a new paragraph, so 23 teachers give link groups of 10, 10
        ' and 3. Xsw ends up equal to the teacher count and later decides whether the index is
        ' repeated.
        For wkintHTeach = 1 To WKintPrnOptTeach(0).iNum
            wksbjeckcode = WKintPrnOptTeach(wkintHTeach).iNum

            Xsw = Xsw + 1

            If wkintTLine >= 10 Then
                PrintLine(wkintFileNum, "<p>")
                wkintTLine = 0
            End If

            wkintTLine = wkintTLine + 1

            ' The link target is the trimmed teacher name, matching the NAME anchor written before
            ' each table, so two teachers with the same trimmed name share one target.
            Print(wkintFileNum, "<A href=" & CON_DQw & "#" & Trim(Teach(wksbjeckcode).strName) & CON_DQw & ">" & Trim(Teach(wksbjeckcode).strName) & "</A>" & ChrW(&H3000))
        Next wkintHTeach
        PrintLine(wkintFileNum, "<br>")

        ' Index 0 is left unused. Labels come from gstrPrintDATE when gintPrintDATE is 1,
        ' otherwise from gstrDay cut by fstrMoji.
        ReDim wkstrPrintDATE(gintDay)

        For wkintX = 1 To gintDay
            If gintPrintDATE = 1 Then
                wkstrPrintDATE(wkintX) = gstrPrintDATE(wkintX)
            Else
                wkstrPrintDATE(wkintX) = fstrMoji(gstrDay(wkintX), intLetters, 1)
            End If
        Next wkintX

        ' Int truncates the share of 90 percent given to each day column, so 5 days give 18, 6
        ' give 15 and 7 give 12. The hour column adds another 5.
        wkintMM = Int(90 / gintDay)

        ' These buffers are indexed by day, 0 to 16, so the loops below rely on gintDay being at
        ' most 16.
        ReDim wkSL(16)
        ReDim wkSC(16)
        ReDim wkSR(16)
        ReDim wkJSS(16)

        '1人の先生毎
        For wkintHTeach = 1 To WKintPrnOptTeach(0).iNum
            wksbjeckcode = WKintPrnOptTeach(wkintHTeach).iNum
            wkintOneLenght = 0

            ' When gintTColorFlg is 1, the name is wrapped in a font color taken from the
            ' teacher's lngColor through fstrRGBbColor; otherwise it is written plain.
            If gintTColorFlg = 1 Then
                PrintLine(wkintFileNum, "<p>" & "<A NAME=" & CON_DQw & Trim(Teach(wksbjeckcode).strName) & CON_DQw & ">" & "先生：" & ChrW(&H3000) & "<font color=" & fstrRGBbColor(Teach(wksbjeckcode).lngColor) & ">" & Trim(Teach(wksbjeckcode).strName) & "</font></A> " & ChrW(&H3000) & "<A href=" & CON_DQw & "#TOP" & CON_DQw & ">" & "TOPへ" & "</A><br>")
            Else
                PrintLine(wkintFileNum, "<p>" & "<A NAME=" & CON_DQw & Trim(Teach(wksbjeckcode).strName) & CON_DQw & ">" & "先生：" & ChrW(&H3000) & Trim(Teach(wksbjeckcode).strName) & "</A> " & ChrW(&H3000) & "<A href=" & CON_DQw & "#TOP" & CON_DQw & ">" & "TOPへ" & "</A><br>")
            End If
            PrintLine(wkintFileNum, " ")
            PrintLine(wkintFileNum, "<table border width=" & CON_DQw & "95" & "%" & CON_DQw & "; cellpadding = " & CON_DQw & "4" & CON_DQw & " >" & " ")
            PrintLine(wkintFileNum, "<tr>")
            PrintLine(wkintFileNum, "<td width=" & CON_DQw & "5" & "%" & CON_DQw & "> </td>")
            For wkintDAY = 1 To gintDay
                PrintLine(wkintFileNum, "<td width=" & CON_DQw & wkintMM & "%" & CON_DQw & "><font size=" & CON_DQw & gstrHTMLSize & CON_DQw & "><center>" & Trim(wkstrPrintDATE(wkintDAY)) & "</center></font></td>")
            Next wkintDAY
            PrintLine(wkintFileNum, "</tr>")

            For wkintHOUR = 1 To gintHour

                ' The buffers are cleared for each hour so that text from the previous hour can
                ' never appear in this row.
                For k1 = 0 To 16
                    wkSL(k1) = ""
                    wkSC(k1) = ""
                    wkSR(k1) = ""
                    wkJSS(k1) = ""
                Next k1

                For wkintDAY = 1 To gintDay

                    wkintK = (wkintDAY - 1) * 8 + wkintHOUR

                    If InTeach2020(wksbjeckcode).DDHH(wkintDAY)(wkintHOUR).IntNumZero >= 1 Then
                        wkintOneLenght = wkintOneLenght + 1
                    End If
                    ' All four pieces for every day are built before the row is written, because
                    ' the HTML row runs across days while the loop runs by hour.
                    wkSL(wkintDAY) = fstrJSLH(InTeach2020(wksbjeckcode).DDHH(wkintDAY)(wkintHOUR), wksbjeckcode, 4)
                    wkSC(wkintDAY) = fstrJSCH(InTeach2020(wksbjeckcode).DDHH(wkintDAY)(wkintHOUR), wksbjeckcode, 4)
                    wkSR(wkintDAY) = fstrJSRH(InTeach2020(wksbjeckcode).DDHH(wkintDAY)(wkintHOUR), wksbjeckcode, 4)
                    wkJSS(wkintDAY) = fstrJJSSH(InTeach2020(wksbjeckcode).DDHH(wkintDAY)(wkintHOUR), wksbjeckcode, 4)

                Next wkintDAY

                PrintLine(wkintFileNum, "<tr>")

                PrintLine(wkintFileNum, "<td><font size=" & CON_DQw & gstrHTMLSize & CON_DQw & "><center>" & Trim(gstrHour(wkintHOUR)) & "</center></font></td>")

                For wkintDAY = 1 To gintDay

                    Print(wkintFileNum, "<td><font size=" & CON_DQw & gstrHTMLSize & CON_DQw & ">")

                    ' The pieces are written in flag order 1, 2, 4, then 3. Each of the first
                    ' three is followed by <br>, and the last is not.
                    If gintTHflg(1) > 0 Then
                        Print(wkintFileNum, Trim(wkSL(wkintDAY)) & "<br>")
                    End If

                    If gintTHflg(2) > 0 Then
                        Print(wkintFileNum, Trim(wkSC(wkintDAY)) & "<br>")
                    End If

                    If gintTHflg(4) > 0 Then
                        Print(wkintFileNum, Trim(wkSR(wkintDAY)) & "<br>")
                    End If

                    If gintTHflg(3) > 0 Then
                        Print(wkintFileNum, Trim(wkJSS(wkintDAY)))
                    End If

                    PrintLine(wkintFileNum, "</font></td>")
                Next wkintDAY

                PrintLine(wkintFileNum, "</tr>")

            Next wkintHOUR


            PrintLine(wkintFileNum, "</table><p>")

            PrintLine(wkintFileNum, "<br><p>")

            wkintOneLenght = 0

        Next wkintHTeach

        ' With more than 10 teachers, the same index of links is written again at the bottom of
        ' the page, grouped in tens as at the top.
        If Xsw > 10 Then
            wkintTLine = 0
            For wkintHTeach = 1 To WKintPrnOptTeach(0).iNum

                wksbjeckcode = WKintPrnOptTeach(wkintHTeach).iNum

                If wkintTLine >= 10 Then
                    PrintLine(wkintFileNum, "<p>")
                    wkintTLine = 0
                End If

                wkintTLine = wkintTLine + 1

                Print(wkintFileNum, "<A href=" & CON_DQw & "#" & Trim(Teach(wksbjeckcode).strName) & CON_DQw & ">" & Trim(Teach(wksbjeckcode).strName) & "</A>" & ChrW(&H3000))
            Next wkintHTeach
            PrintLine(wkintFileNum, "<br>")
        End If
        PrintLine(wkintFileNum, "</font>")
        PrintLine(wkintFileNum, "</body>")
        PrintLine(wkintFileNum, "</html>")

        ' ファイルをクローズ
        FileClose(wkintFileNum)
        ' The handler is switched off after the close so that an error from the completion message
        ' does not run printError.
        On Error GoTo 0
        ' GBolTextFile decides whether the completion message printEnd is shown.
        If GBolTextFile Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If

        Exit Sub

printError:
        ' Err.Number decides the message. Only codes 70, 68 and 71 offer Retry, and the other
        ' codes show a message and fall through to the close.
        Select Case Err.Number
            Case 53                     ' ファイル名が無効
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55                     ' パスまたはファイル名が無効
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57                     ' デバイス I/O エラー
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61                     ' ディスクの空き容量が不足
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 70                     ' ディスクが書込み禁止または書込み禁止のファイルを開こうとしています
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    ' Resume runs again the statement that failed. Choosing Cancel leaves the
                    ' Select and goes on to close the file.
                    Resume  ' 再試行
                End If

            Case 68, 71                     ' ドライブにディスクがない、ディスク ドライブのドアが開いている
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    Resume
                End If
            Case 75, 76                     ' パスまたはファイル名が無効
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。" _
                  & "ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。" _
                    & "エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' GoTo -1 clears the active error so that Resume Next can take effect, and FileClose then
        ' runs with errors ignored, including when FileOpen itself failed.
        On Error GoTo -1
        On Error Resume Next
        FileClose(wkintFileNum)

    End Sub

End Module
