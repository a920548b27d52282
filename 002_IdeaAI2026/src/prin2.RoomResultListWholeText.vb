' Exports a room-by-room timetable as a comma-delimited text file. The routine gets the output
' path and the row set, then writes a title line and two header rows. It then writes one block of
' rows per room, with one cell for each day and period. The globals gintRCflg, gintCSVRYAKU and
' gintCLetters decide which rows appear, in what order, and how each name is shortened. Errors
' jump to a handler that reports common runtime file errors, can retry some of them, and then
' closes the file.
Option Strict Off
Option Explicit On

Imports vb = Microsoft.VisualBasic
Partial Module prin2
    Public Sub prnRomKekaRanFA()
        Dim s As tblCRLTStar
        Dim j As Integer
        Dim dataF As String
        Dim wKyo As Integer
        Dim f As Integer
        Dim stmp, strtmp As String
        Dim strL As String
        Dim mm As Integer
        Dim strClass As String
        Dim i, k, l, M As Integer
        Dim strEnt As String

        ' An empty path from fstrGetPathName ends the routine before any file is opened or
        ' anything is counted.
        dataF = MainAndSub.fstrGetPathName(-8, "教室一覧.txt")
        If dataF = "" Then Exit Sub

        ' This runs before the room loop, which reads WKPrnTable afterwards, so it must keep this
        ' position.
        Call sPROMJCount(WKintPrnOptRoom)
        intLetters = gintCLetters
        ' A letter setting of 6 becomes 99 in intLetters. The name cells below are shortened with
        ' gintCLetters, not with intLetters.
        If gintCLetters = 6 Then            '### 2009.01.05
            intLetters = 99
        End If

        strEnt = dataF
        ' Open TEXTFILE
        j = FreeFile()
        ' The handler is armed only after the path check and FreeFile, so a failure in either of
        ' those is not reported by it.
        On Error GoTo Err_Renamed
        FileOpen(j, strEnt, OpenMode.Output)

        ' Write and WriteLine quote strings and separate fields with commas, so every row in the
        ' file is a delimited record.
        WriteLine(j, "＜教室の授業時間割一覧＞")

        Dim strData(255) As String

        strData = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", ""}

        ' Only the first period cell of each day gets a label, at index 1 + (i - 1) * gintHour.
        ' With 6 periods, day 2 lands at index 7 and indexes 8 to 12 stay empty.
        For i = 1 To gintDay
            If gintCSVDATE = 1 Then
                strData(1 + ((i - 1) * gintHour)) = gstrCSVDATE(i)
            Else
                strData(1 + ((i - 1) * gintHour)) = gstrDay(i)
            End If
        Next i

        ' The day row is written only when gintOBIFLG is not positive. The leading " " fills the
        ' room-name column so the day labels line up with the period cells.
        If gintOBIFLG <= 0 Then
            Write(j, " ")
            For k = 1 To gintDay * gintHour
                Write(j, strData(k))
            Next k
            WriteLine(j, "")
        End If

        '     曜日時限データ出力（１行目）
        strData = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                   "", "", "", "", "", "", "", ""}

        ' The second header row always appears. It starts with a blank room-name cell.
        Write(j, " ")

        For i = 1 To gintDay
            For l = 1 To gintHour    'クラス情報
                ' With gintOBIFLG set, each cell shows gintobiNum for that day and period, and a
                ' zero or negative value prints as a blank. Otherwise each day repeats the
                ' gstrHour period labels.
                If gintOBIFLG > 0 Then
                    mm = gintobiNum(i, l)
                    If mm > 0 Then
                        Write(j, CStr(mm))
                    Else
                        Write(j, " ")
                    End If
                Else
                    Write(j, gstrHour(l))
                End If
            Next l
        Next i
        WriteLine(j, "")

        ' Entry 0 of WKPrnTable holds the number of rows to print, so the data rows run from index
        ' 1 to that count.
        If (Not WKPrnTable(0).iNum <= 0) Then
            For M = 1 To WKPrnTable(0).iNum

                '     教室ＮＯ設定
                wKyo = WKPrnTable(M).iNum

                ' f is the output position, 1 to 4. On each pass, every row kind whose gintRCflg
                ' entry equals f is written. Rows then come out in the order of their positions,
                ' not in the order of the blocks below. A kind whose flag is outside 1 to 4 is
                ' never written. Kinds that share a position come out in the block order: lesson,
                ' teacher, class, then sName.
                f = 1

                Do    '### 2005.12.07
                    If gintRCflg(1) = f Then

                        ' The room name is written only on the position-1 row and only when iCNT
                        ' is 1. Every other row starts with just sPH, so one room's rows read as a
                        ' group under a single name.
                        If (f = 1 And WKPrnTable(M).iCNT = 1) Then
                            Write(j, sPH & Trim(Room(wKyo).strName))
                        Else
                            Write(j, sPH)
                        End If

                        For i = 1 To gintDay
                            For l = 1 To gintHour    'クラス情報

                                ' The cell record s is refilled for each day and period. Each row
                                ' kind calls this again rather than reusing an earlier result.
                                Call sPROMJCRLT(i, l, WKPrnTable(M), s)

                                ' gintCSVRYAKU chooses which of the three stored names to use.
                                ' fstrMoji then shortens that name to gintCLetters.
                                Select Case gintCSVRYAKU
                                    Case 0 '教科略称１
                                        strL = fstrMoji(Lesson(s.intL).strName, gintCLetters, 1)
                                    Case 1 '教科略称２
                                        strL = fstrMoji(Lesson(s.intL).strName1, gintCLetters, 1)
                                    Case 2 '教科略称３
                                        strL = fstrMoji(Lesson(s.intL).strName2, gintCLetters, 1)
                                End Select

                                ' Only non-empty cells get the sPH prefix, so an empty slot stays
                                ' an empty field.
                                If strL <> "" Then
                                    strL = sPH & strL
                                End If

                                Write(j, strL)

                            Next l
                        Next i

                        WriteLine(j, "")

                    End If

                    ' This block handles the teacher row. It follows the same label and cell rules
                    ' as the lesson row, using s.intT.
                    If gintRCflg(2) = f Then

                        If (f = 1 And WKPrnTable(M).iCNT = 1) Then
                            Write(j, sPH & Trim(Room(wKyo).strName))                ' 改行していない
                        Else
                            Write(j, sPH)
                        End If

                        For i = 1 To gintDay
                            For l = 1 To gintHour    'クラス情報

                                Call sPROMJCRLT(i, l, WKPrnTable(M), s)

                                Select Case gintCSVRYAKU
                                    Case 0
                                        strtmp = fstrMoji(Teach(s.intT).strName, gintCLetters, 1)
                                    Case 1
                                        strtmp = fstrMoji(Teach(s.intT).strName1, gintCLetters, 1)
                                    Case 2
                                        strtmp = fstrMoji(Teach(s.intT).strName2, gintCLetters, 1)
                                End Select

                                If strtmp <> "" Then
                                    strtmp = sPH & strtmp
                                End If

                                Write(j, strtmp)

                            Next l
                        Next i

                        WriteLine(j, "")

                    End If

                    ' This block handles the class row. It is checked third, although its position
                    ' comes from gintRCflg(4).
                    If gintRCflg(4) = f Then

                        If (f = 1 And WKPrnTable(M).iCNT = 1) Then
                            Write(j, sPH & Trim(Room(wKyo).strName))                ' 改行していない
                        Else
                            Write(j, sPH)
                        End If

                        For i = 1 To gintDay
                            For l = 1 To gintHour    'クラス情報

                                Call sPROMJCRLT(i, l, WKPrnTable(M), s)

                                Select Case gintCSVRYAKU
                                    Case 0
                                        strClass = fstrMoji(Class_Renamed(s.intC).strName, gintCLetters, 1)
                                    Case 1
                                        strClass = fstrMoji(Class_Renamed(s.intC).strName1, gintCLetters, 1)
                                    Case 2
                                        strClass = fstrMoji(Class_Renamed(s.intC).strName2, gintCLetters, 1)
                                End Select

                                If strClass <> "" Then
                                    strClass = sPH & strClass
                                End If

                                Write(j, strClass)

                            Next l
                        Next i

                        WriteLine(j, "")

                    End If

                    ' This block handles the s.sName row. Its position comes from gintRCflg(3),
                    ' and it has no name-variant choice.
                    If gintRCflg(3) = f Then
                        If (f = 1 And WKPrnTable(M).iCNT = 1) Then
                            Write(j, sPH & Trim(Room(wKyo).strName))                ' 改行していない
                        Else
                            Write(j, sPH)
                        End If

                        For i = 1 To gintDay
                            For l = 1 To gintHour    'クラス情報

                                Call sPROMJCRLT(i, l, WKPrnTable(M), s)
                                stmp = fstrMoji(s.sName, gintCLetters, 1)
                                If stmp <> "" Then
                                    stmp = sPH & stmp
                                End If

                                Write(j, stmp)

                            Next l
                        Next i

                        WriteLine(j, "")

                    End If

                    f = f + 1
                Loop While f <= 4
            Next M
        End If

        ' The file is closed before the completion message, so the text is complete on disk by the
        ' time the user sees the message.
        FileClose(j)

        '     印刷が終了しました。
        If GBolTextFile Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If

        ' Exit Sub keeps normal execution from falling into the error handler.
        Exit Sub

Err_Renamed:
        '     エラーメッセージを表示する。
        ' These are Visual Basic runtime error numbers. Any other error gets the generic save
        ' message.
        Select Case Err.Number
            Case 53
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 70
                ' Choosing Retry runs Resume, which repeats the statement that failed. Choosing
                ' Cancel falls through to the final close.
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    Resume
                End If
            ' Error codes 68 and 71 get the same Retry or Cancel choice as code 70, with a
            ' not-ready message.
            Case 68, 71
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    Resume
                End If
            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select

        ' On Error GoTo -1 clears the error that is being handled. On Error Resume Next then stops
        ' the following close from raising a new error if the file was never opened.
        On Error GoTo -1
        On Error Resume Next
        FileClose(j)

    End Sub
End Module
