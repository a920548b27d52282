' Writes an HTML page with one timetable table per selected room, after a list of links that jump
' to each table. The rooms come from WKintPrnOptRoom, and only those whose gintPrnOptRoom entry
' has FLG = 1 are printed. Each table has a header row of days, then one row per hour, and each
' cell is built from up to four strings for that room, day and hour. The link list is printed
' again at the bottom when more than ten rooms were listed. File errors are caught by a single
' handler that shows a message and closes the file.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module prin


    Sub prnRomKekaDispH()
        Dim bsk As Integer = -16 '教室の授業時間割
        Dim intRoom As Integer
        Dim intR As Integer
        Dim intW As Integer
        Dim strRoom2 As String
        Dim intD As Integer
        Dim intDay As Integer
        Dim intRoom2 As Integer
        Dim intDay2 As Integer
        Dim intHour As Integer
        Dim intFileNo As Integer
        Dim strFileName As String
        Dim strName() As String
        Dim intM As Integer
        Dim strTime2() As String
        Dim strKyositu() As String
        Dim strTanni() As String
        Dim strDay() As String
        Dim strPath As String
        Dim DR As Integer
        Dim intW2 As Integer

        ' An empty path from fstrGetPathName ends the routine before any file is opened.
        strPath = fstrGetPathName(bsk, "RoomJikan.html")
        If strPath = "" Then Exit Sub

        ' A gintLetters value of 6 is replaced by 99 before intLetters is passed as the length
        ' argument to fstrMoji for the day headings.
        intLetters = gintLetters '文字の長さ
        If gintLetters = 6 Then intLetters = 99

        strFileName = strPath
        ' FreeFile returns a file number not in use, and the same number is used for every write
        ' and for both FileClose calls.
        intFileNo = FreeFile() 'ファイル番号の取得

        ' From here until On Error GoTo 0, any runtime error jumps to Err_Renamed, including
        ' errors from FileOpen and from each write.
        On Error GoTo Err_Renamed

        FileOpen(intFileNo, strFileName, OpenMode.Output)

        PrintLine(intFileNo, "<html>")
        PrintLine(intFileNo, "<head>")
        PrintLine(intFileNo, "<Title>＜教室の授業時間割＞</Title>")
        PrintLine(intFileNo, "</head>")
        PrintLine(intFileNo, "<body>")
        PrintLine(intFileNo, "<font size=""" & gstrHTMLSize & """>")
        PrintLine(intFileNo, "<A NAME=""TOP""></A>")
        Print(intFileNo, "<p>＜教室の授業時間割＞　<A href=""" & gstrHTMLHome & """>戻る</A><br>")

        intW2 = 0
        strRoom2 = ""

        ' Link list at the top of the page. Each link points to the anchor that gets the room's
        ' trimmed name further down.
        For intW = 1 To WKintPrnOptRoom(0).iNum
            intRoom2 = WKintPrnOptRoom(intW).iNum
            ' DR counts every listed room before the FLG test, so rooms that are skipped still
            ' count toward the DR > 10 check at the end.
            DR = DR + 1
            If gintPrnOptRoom(intRoom2).FLG <> 1 Then Continue For
            ' A new paragraph starts after ten links, or whenever strZoku1 differs from the
            ' previous printed room. For example, ten rooms with one strZoku1 followed by two with
            ' another give lines of 10 and 2.
            If intW2 >= 10 Or strRoom2 <> Room(intRoom2).strZoku1 Then
                PrintLine(intFileNo, "<p>")
                intW2 = 0
            End If
            intW2 = intW2 + 1
            strRoom2 = Room(intRoom2).strZoku1
            Print(intFileNo, "<A href=""#" & Trim(Room(intRoom2).strName) & """>" & Trim(Room(intRoom2).strName) & "</A>　")
        Next

        PrintLine(intFileNo, "<br>")

        'タイトル
        strDay = New String(14) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        ' strDay holds indices 0 to 14, so gintDay must not exceed 14. When gintPrintDATE = 1 the
        ' headings come from gstrPrintDATE; otherwise they come from Define.gstrDay, passed
        ' through fstrMoji.
        For intD = 1 To gintDay
            If gintPrintDATE = 1 Then
                strDay(intD) = gstrPrintDATE(intD)
            Else
                strDay(intD) = fstrMoji(Define.gstrDay(intD), intLetters, 1) '詰める
            End If
        Next

        ' Each day column gets an equal share of 90% of the width, and the first column takes 5%.
        ' For example, gintDay = 6 gives 15% each, while 7 gives Int(12.86) = 12%.
        intM = Int(90 / gintDay)

        ReDim strName(16)
        ReDim strTime2(16)
        ReDim strKyositu(16)
        ReDim strTanni(16)

        For intRoom = 1 To WKintPrnOptRoom(0).iNum
            intRoom2 = WKintPrnOptRoom(intRoom).iNum
            ' Only rooms with FLG = 1 get a table and a link in the top list.
            If gintPrnOptRoom(intRoom2).FLG = 1 Then

                intR = 0

                ' When gintRColorFlg = 1 the room name is coloured with fstrRGBbColor(lngColor).
                ' Both branches write the same anchor name that the link list refers to.
                If Define.gintRColorFlg = 1 Then
                    PrintLine(intFileNo, "<p><A NAME=""" & Trim(Room(intRoom2).strName) & """>" & "教室：　" & "<font color=" & fstrRGBbColor(Room(intRoom2).lngColor) & ">" & Trim(Room(intRoom2).strName) & "</font></A> 　<A href=""#TOP"">TOPへ</A><br>")
                Else
                    PrintLine(intFileNo, "<p><A NAME=""" & Trim(Room(intRoom2).strName) & """>" & "教室：　" & Trim(Room(intRoom2).strName) & "</A> 　<A href=""#TOP"">TOPへ</A><br>")
                End If

                PrintLine(intFileNo, " ")
                PrintLine(intFileNo, "<table border width=""95%""; cellpadding = ""4"" > ")
                PrintLine(intFileNo, "<tr>")
                PrintLine(intFileNo, "<td width=""5%""> </td>")

                For intDay = 1 To gintDay
                    ' Header row: an empty corner cell, then one centred cell per day.
                    PrintLine(intFileNo, "<td width=""" & intM & "%""><font size=""" & gstrHTMLSize & """><center>" & Trim(strDay(intDay)) & "</center></font></td>")
                Next

                PrintLine(intFileNo, "</tr>")

                '時間
                For intHour = 1 To Define.gintHour

                    ' Each hour starts from fresh 17-element arrays, and indices 1 to gintDay are
                    ' then filled for the current row.
                    strName = New String(16) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    strTanni = New String(16) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    strTime2 = New String(16) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    strKyositu = New String(16) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

                    For intDay2 = 1 To gintDay

                        intD = (intDay2 - 1) * 8 + intHour

                        If InRoom2020(intRoom2).DDHH(intDay2)(intHour).IntNumZero >= 1 Then
                            intR = intR + 1
                        End If

                        ' For each day, the four cell strings all come from the same InRoom2020
                        ' slot DDHH(day)(hour) and the room index, each with the argument 2.
                        strName(intDay2) = fstrJSLH(InRoom2020(intRoom2).DDHH(intDay2)(intHour), intRoom2, 2)
                        strKyositu(intDay2) = fstrJSCH(InRoom2020(intRoom2).DDHH(intDay2)(intHour), intRoom2, 2)
                        strTime2(intDay2) = fstrJSTH(InRoom2020(intRoom2).DDHH(intDay2)(intHour), intRoom2, 2)
                        strTanni(intDay2) = fstrJJSSH(InRoom2020(intRoom2).DDHH(intDay2)(intHour), intRoom2, 2)

                    Next

                    PrintLine(intFileNo, "<tr>")
                    ' The first cell of each row is the trimmed hour label from Define.gstrHour.
                    PrintLine(intFileNo, "<td><font size=""" & gstrHTMLSize & """><center>" & Trim(Define.gstrHour(intHour)) & "</center></font></td>")

                    '横項目
                    For intDay = 1 To gintDay
                        Print(intFileNo, "<td><font size=""" & gstrHTMLSize & """>")

                        ' Each cell part appears only when its gintRHflg entry is greater than 0.
                        ' The output order is flag 1, 2, 4, then 3, so the strTanni text always
                        ' comes last.
                        If gintRHflg(1) > 0 Then
                            Print(intFileNo, Trim(strName(intDay)) & "<br>")
                        End If

                        If gintRHflg(2) > 0 Then
                            Print(intFileNo, Trim(strTime2(intDay)) & "<br>")
                        End If

                        If gintRHflg(4) > 0 Then
                            Print(intFileNo, Trim(strKyositu(intDay)) & "<br>")
                        End If

                        If gintRHflg(3) > 0 Then
                            ' The last part has no trailing <br>, so a cell never ends with an
                            ' empty line.
                            Print(intFileNo, Trim(strTanni(intDay)))
                        End If

                        PrintLine(intFileNo, "</font></td>")
                    Next

                    PrintLine(intFileNo, "</tr>")

                Next

                PrintLine(intFileNo, "</table><p>")
                PrintLine(intFileNo, "<br><p>")

                intR = 0

            End If

        Next

        ' When more than ten rooms were listed, the link list is repeated after the tables using
        ' the same line-break rules, so readers need not scroll back to the top.
        If DR > 10 Then
            intW2 = 0
            strRoom2 = ""

            For intW = 1 To WKintPrnOptRoom(0).iNum
                intRoom2 = WKintPrnOptRoom(intW).iNum
                If gintPrnOptRoom(intRoom2).FLG = 1 Then
                    If intW2 >= 10 Or strRoom2 <> Room(intRoom2).strZoku1 Then
                        PrintLine(intFileNo, "<p>")
                        intW2 = 0
                    End If
                    intW2 = intW2 + 1
                    strRoom2 = Room(intRoom2).strZoku1
                    Print(intFileNo, "<A href=""#" & Trim(Room(intRoom2).strName) & """>" & Trim(Room(intRoom2).strName) & "</A>　")
                End If
            Next

            PrintLine(intFileNo, "<br>")

        End If

        PrintLine(intFileNo, "</font>")
        PrintLine(intFileNo, "</body>")
        PrintLine(intFileNo, "</html>")
        ' The file is closed before error handling is switched off, so an error raised while
        ' closing still reaches Err_Renamed.
        FileClose(intFileNo)
        On Error GoTo 0

        ' The completion message is shown only when GBolTextFile is True.
        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If

        Exit Sub

Err_Renamed:
        ' Each listed Err number gets its own message. Resume re-runs the statement that failed,
        ' and every other path falls through to the cleanup below.
        Select Case Err().Number
            Case 53

                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)

            Case 55

                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)

            Case 57

                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)

            Case 61

                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)

            Case 70

                ' Only codes 70, 68 and 71 offer Retry; every other code shows its message,
                ' closes the file and leaves.
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) =
                        System.Windows.Forms.DialogResult.Retry Then
                    Resume
                End If

            Case 68, 71

                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) =
                        System.Windows.Forms.DialogResult.Retry Then
                    Resume
                End If

            Case 75, 76

                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)

            Case Else

                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)

        End Select
        ' On Error GoTo -1 clears the active error so that the new handler can take effect. Resume
        ' Next then lets FileClose run quietly even if the file was never opened.
        On Error GoTo -1
        On Error Resume Next
        FileClose(intFileNo)

    End Sub

End Module
