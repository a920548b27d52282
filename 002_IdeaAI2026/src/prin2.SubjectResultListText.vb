' Writes the subject timetable list to a text file in two layouts: prnLsnKekaRanF puts one row per
' selected subject and timetable kind, with a column per day-and-hour slot, while prnLsnKekaRanTF
' turns this round, with a column per subject and a row per slot and kind. Both take the subject
' selection from WKintPrnOptLesson, whose entry 0 holds the count and entries 1 onward the lesson
' indices, and read each cell from InLesson2020(k).DDHH(day)(hour). Up to four kinds are written,
' ordered by the values in gintLCflg, and each cell is formatted by one of a pair of fstr
' functions chosen by the intHOPT of the slot's first IntNKJH_AR entry. Fields go out through
' Write, so the file is comma-separated with quoted strings. Both routines share the same error
' handling, which offers a retry for write and disk-not-ready errors.
Partial Module prin2

    ''' <summary>
    ''' Builds the horizontal layout: a day-title row, then a row of hour labels or gintobiNum
    ''' values, then for each selected subject one row per enabled kind.
    ''' </summary>
    Friend Sub prnLsnKekaRanF() '科目確き欄用紙出力（項目が科目の場合）
        Dim strFName As String
        Dim j As Integer ''↑ワークシート用

        Dim m As Integer
        Dim k As Integer
        Dim strConm As String
        Dim ii As Integer
        Dim strKaTitle() As String
        Dim iDay As Integer, iHour As Integer
        Dim strJTT As String, strJTC As String, strJTR As String, strJTJ As String

        ' An empty path ends the routine before anything is opened, so no file is written and no
        ' message is shown.
        strFName = fstrGetPathName(-8, "科目一覧.txt")
        If strFName = "" Then Exit Sub

        ' A gintCLetters of 6 is mapped to 99 in intLetters; any other value is copied unchanged.
        ' It is set before any output starts.
        If gintCLetters = 6 Then
            intLetters = 99
        Else
            intLetters = gintCLetters
        End If

        strConm = strFName 'tuika0612

        ' The file number is taken before the handler is armed, and the handler's final
        ' FileClose(j) relies on j holding it.
        j = FreeFile()
        On Error GoTo prnLsnKekaRanF_err

        ' OpenMode.Output creates the file or overwrites an existing one, so each run replaces the
        ' previous list.
        FileOpen(j, strConm, OpenMode.Output)
        WriteLine(j, "＜科目の授業時間割一覧＞")
        ReDim strKaTitle(255)
        ' The literal holds 256 empty strings, indices 0 to 255, and replaces the array made by
        ' the ReDim. Only the first slot of each day gets a title, and the rest stay empty so the
        ' titles line up over the hour columns. A gintDay*gintHour above 255 would index past the
        ' end and drop into the error handler.
        strKaTitle = {"", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", ""}

        For iDay = 1 To gintDay
            If gintCSVDATE = 1 Then
                ' Example: with gintHour = 6, day 2's title goes to index 1 + 1*6 = 7, the first
                ' column of that day.
                strKaTitle(1 + (iDay - 1) * gintHour) = gstrCSVDATE(iDay)
            Else
                strKaTitle(1 + (iDay - 1) * gintHour) = gstrDay(iDay)
            End If
        Next
        ' The title row is written only when gintOBIFLG is zero or less; with it set, the row of
        ' gintobiNum values below is the only header.
        If gintOBIFLG <= 0 Then
            ' The leading blank field sits above the column that holds the subject names in later
            ' rows.
            Write(j, " ")
            For ii = 1 To gintDay * gintHour
                Write(j, strKaTitle(ii))
            Next
            WriteLine(j, "")
        End If

        strKaTitle = {"", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "", "",
        "", "", ""}
        Write(j, " ")
        For iDay = 1 To gintDay
            For iHour = 1 To gintHour
                ' For each slot, a positive gintobiNum value is written as its number and zero or
                ' less as a blank. Without gintOBIFLG, the hour label is written for every day, so
                ' the hour labels repeat once per day.
                If gintOBIFLG > 0 Then
                    m = gintobiNum(iDay, iHour)
                    If m > 0 Then
                        Write(j, CStr(m))
                    Else
                        Write(j, " ")
                    End If
                Else
                    Write(j, gstrHour(iHour))
                End If

            Next
        Next
        WriteLine(j, "")
        ' With a count of zero, only the header rows are written. Otherwise each index k is used
        ' for both Lesson and InLesson2020.
        If WKintPrnOptLesson(0).iNum > 0 Then
            For ii = 1 To WKintPrnOptLesson(0).iNum
                k = WKintPrnOptLesson(ii).iNum
                ' Each pass of m writes the kinds whose gintLCflg value equals m, so the flag
                ' values set the row order, and a kind whose flag lies outside 1 to 4 is never
                ' written. Within one pass the checks run over flags 1, 2, 4, 3 in that order.
                For m = 1 To 4 Step 1 '時間割４種出力  m=3がDHB TCHに相応
                    If gintLCflg(1) = m Then
                        ' Only a row written on pass m = 1 carries the subject name, and rows from
                        ' later passes start with sPH alone. If no flag equals 1, no row for the
                        ' subject shows its name.
                        If m = 1 Then
                            Write(j, sPH & Trim(Lesson(k).strName))
                        Else
                            Write(j, sPH)
                        End If
                        For iDay = 1 To gintDay
                            For iHour = 1 To gintHour
                                If InLesson2020(k).DDHH(iDay)(iHour).IntNKJH_AR(1).intHOPT < 29 Then
                                    strJTT = fstrJT(InLesson2020(k).DDHH(iDay)(iHour))
                                Else
                                    strJTT = fstrST(InLesson2020(k).DDHH(iDay)(iHour), k, 3)
                                End If
                                Write(j, strJTT)
                            Next
                        Next
                        ' Each enabled kind ends its own line, so a subject yields as many lines
                        ' as there are kinds whose flag lies in 1 to 4.
                        WriteLine(j, "")
                    End If
                    If gintLCflg(2) = m Then
                        If m = 1 Then
                            Write(j, sPH & Trim(Lesson(k).strName))
                        Else
                            Write(j, sPH)
                        End If
                        For iDay = 1 To gintDay
                            For iHour = 1 To gintHour
                                If InLesson2020(k).DDHH(iDay)(iHour).IntNKJH_AR(1).intHOPT < 29 Then
                                    strJTC = fstrJC(InLesson2020(k).DDHH(iDay)(iHour))
                                Else
                                    strJTC = fstrSC(InLesson2020(k).DDHH(iDay)(iHour), k, 3)
                                End If
                                Write(j, strJTC)
                            Next
                        Next
                        WriteLine(j, "")
                    End If
                    If gintLCflg(4) = m Then
                        If m = 1 Then
                            Write(j, sPH & Trim(Lesson(k).strName))
                        Else
                            Write(j, sPH)
                        End If
                        For iDay = 1 To gintDay
                            For iHour = 1 To gintHour
                                If InLesson2020(k).DDHH(iDay)(iHour).IntNKJH_AR(1).intHOPT < 29 Then
                                    strJTR = fstrJR(InLesson2020(k).DDHH(iDay)(iHour))
                                Else
                                    strJTR = fstrSR(InLesson2020(k).DDHH(iDay)(iHour), k, 3)
                                End If
                                Write(j, strJTR)
                            Next
                        Next
                        WriteLine(j, "")
                    End If
                    If gintLCflg(3) = m Then
                        If m = 1 Then
                            Write(j, sPH & Trim(Lesson(k).strName))
                        Else
                            Write(j, sPH)
                        End If
                        For iDay = 1 To gintDay
                            For iHour = 1 To gintHour
                                If InLesson2020(k).DDHH(iDay)(iHour).IntNKJH_AR(1).intHOPT < 29 Then
                                    strJTJ = fstrJJ(InLesson2020(k).DDHH(iDay)(iHour))
                                Else
                                    strJTJ = fstrSS(InLesson2020(k).DDHH(iDay)(iHour), k, 3, True)
                                End If
                                Write(j, strJTJ)
                            Next
                        Next
                        WriteLine(j, "")
                    End If
                Next m '４種類
            Next ii
        End If

        ' This point is reached only when every write has succeeded, and the completion message
        ' depends on GBolTextFile.
        FileClose(j)

        If GBolTextFile Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If

        Exit Sub
' Codes 70, 68 and 71 offer Retry; choosing Cancel, or any other code, shows the message and falls
' through to the cleanup below.
prnLsnKekaRanF_err:
        Select Case Err.Number
            Case 70
                '印刷できないのでリトライしてください。--------------------------------
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    ' Resume re-runs the statement that failed, either the FileOpen or a Write
                    ' partway through, so a retry continues writing where it stopped.
                    Resume
                End If
            Case 68, 71
                '印刷できないのでリトライするか、中止してください。--------------------------------
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    Resume
                End If
            ' These codes offer only an OK button, so the routine ends after cleanup, and a file
            ' that was already opened may hold partial output.
            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 53
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' On Error GoTo -1 clears the error being handled so that the Resume Next handler can take
        ' effect. FileClose then runs with errors ignored, closing the file if it was opened
        ' before the failure.
        On Error GoTo -1
        On Error Resume Next
        FileClose(j)

    End Sub


    ''' <summary>
    ''' Writes the same data turned round: a header row of subject names, then for every day and
    ''' hour one row per enabled kind, each with one column per selected subject.
    ''' </summary>
    Friend Sub prnLsnKekaRanTF() ''' tuika0126
        Dim strFName As String

        Dim j As Integer ''↑ワークシート用
        Dim m As Integer
        Dim iLsn As Integer

        Dim k As Integer
        Dim strConm As String
        Dim jj As Integer
        Dim iDay As Integer, iHour As Integer, iLay As Integer, iihh As Integer
        Dim strJTT As String, strJTC As String, strJTR As String, strJTJ As String

        ' An empty path returns before the file is opened, exactly as in prnLsnKekaRanF.
        strFName = fstrGetPathName(-8, "科目一覧.txt")
        If strFName = "" Then Exit Sub

        If gintCLetters = 6 Then
            intLetters = 99
        Else
            intLetters = gintCLetters
        End If

        strConm = strFName 'tuika0612
        j = FreeFile()
        On Error GoTo prnLsnKekaRanTF_err

        FileOpen(j, strConm, OpenMode.Output)
        WriteLine(j, "＜科目の授業時間割一覧＞")
        Write(j, "科目名 ")
        ' A count of zero skips this loop, so the header holds just the label field, and every
        ' slot row then has only its label.
        For jj = 1 To WKintPrnOptLesson(0).iNum
            k = WKintPrnOptLesson(jj).iNum
            Write(j, sPH & Trim(Lesson(k).strName))
        Next
        WriteLine(j, "")

        ' Example: with gintDay = 5, gintHour = 6 and two enabled kinds, 5*6*2 = 60 rows follow
        ' the header.
        For iDay = 1 To gintDay
            For iHour = 1 To gintHour
                iLay = iDay
                iihh = iHour
                iLsn = (iLay - 1) * 8 + iihh
                ' As in prnLsnKekaRanF, the gintLCflg values decide which kinds appear and in what
                ' order, here repeated for every slot.
                For m = 1 To 4 Step 1 '時間割４種出力  m=3がDHB TCHに相応
                    If gintLCflg(1) = m Then
                        ' Only the row from pass m = 1 carries a label. That label is the
                        ' gintobiNum value when gintOBIFLG is set and the value is positive;
                        ' without gintOBIFLG, it is the CSV date or day name, then a space, then
                        ' the hour label. Rows from later passes get a blank first field.
                        If gintOBIFLG > 0 Then
                            If gintobiNum(iLay, iihh) > 0 And m = 1 Then
                                Write(j, CStr(gintobiNum(iLay, iihh)))
                            Else
                                Write(j, " ")
                            End If
                        Else
                            If m = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(j, Trim(gstrCSVDATE(iDay)) + " " + Trim(gstrHour(iHour)))
                                Else
                                    Write(j, Trim(gstrDay(iDay)) + " " + Trim(gstrHour(iHour)))
                                End If
                            Else
                                Write(j, " ")
                            End If
                        End If
                        If WKintPrnOptLesson(0).iNum > 0 Then
                            For jj = 1 To WKintPrnOptLesson(0).iNum
                                k = WKintPrnOptLesson(jj).iNum
                                ' This uses the same formatter choice as the horizontal layout,
                                ' but the slot indices stay fixed while k runs across the
                                ' subjects, so one line holds one slot for every subject.
                                If InLesson2020(k).DDHH(iLay)(iihh).IntNKJH_AR(1).intHOPT < 29 Then
                                    strJTT = fstrJT(InLesson2020(k).DDHH(iLay)(iihh))
                                Else
                                    strJTT = fstrST(InLesson2020(k).DDHH(iLay)(iihh), k, 3)
                                End If
                                Write(j, strJTT)
                            Next
                        End If
                        WriteLine(j, "")
                    End If
                    If gintLCflg(2) = m Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(iLay, iihh) > 0 And m = 1 Then
                                Write(j, CStr(gintobiNum(iLay, iihh)))
                            Else
                                Write(j, " ")
                            End If
                        Else
                            If m = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(j, Trim(gstrCSVDATE(iDay)) + " " + Trim(gstrHour(iHour)))
                                Else
                                    Write(j, Trim(gstrDay(iDay)) + " " + Trim(gstrHour(iHour)))
                                End If
                            Else
                                Write(j, " ")
                            End If
                        End If
                        If WKintPrnOptLesson(0).iNum > 0 Then
                            For jj = 1 To WKintPrnOptLesson(0).iNum
                                k = WKintPrnOptLesson(jj).iNum
                                If InLesson2020(k).DDHH(iLay)(iihh).IntNKJH_AR(1).intHOPT < 29 Then
                                    strJTC = fstrJC(InLesson2020(k).DDHH(iLay)(iihh))
                                Else
                                    strJTC = fstrSC(InLesson2020(k).DDHH(iLay)(iihh), k, 3)
                                End If
                                Write(j, strJTC)
                            Next
                        End If
                        WriteLine(j, "")
                    End If
                    If gintLCflg(4) = m Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(iLay, iihh) > 0 And m = 1 Then
                                Write(j, CStr(gintobiNum(iLay, iihh)))
                            Else
                                Write(j, " ")
                            End If
                        Else
                            If m = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(j, Trim(gstrCSVDATE(iDay)) + " " + Trim(gstrHour(iHour)))
                                Else
                                    Write(j, Trim(gstrDay(iDay)) + " " + Trim(gstrHour(iHour)))
                                End If
                            Else
                                Write(j, " ")
                            End If
                        End If
                        If WKintPrnOptLesson(0).iNum > 0 Then
                            For jj = 1 To WKintPrnOptLesson(0).iNum
                                k = WKintPrnOptLesson(jj).iNum
                                If InLesson2020(k).DDHH(iLay)(iihh).IntNKJH_AR(1).intHOPT < 29 Then
                                    strJTR = fstrJR(InLesson2020(k).DDHH(iLay)(iihh))
                                Else
                                    strJTR = fstrSR(InLesson2020(k).DDHH(iLay)(iihh), k, 3)
                                End If
                                Write(j, strJTR)
                            Next
                        End If
                        WriteLine(j, "")
                    End If
                    If gintLCflg(3) = m Then
                        If gintOBIFLG > 0 Then
                            If gintobiNum(iLay, iihh) > 0 And m = 1 Then
                                Write(j, CStr(gintobiNum(iLay, iihh)))
                            Else
                                Write(j, " ")
                            End If
                        Else
                            If m = 1 Then
                                If gintCSVDATE = 1 Then
                                    Write(j, Trim(gstrCSVDATE(iDay)) + " " + Trim(gstrHour(iHour)))
                                Else
                                    Write(j, Trim(gstrDay(iDay)) + " " + Trim(gstrHour(iHour)))
                                End If
                            Else
                                Write(j, " ")
                            End If
                        End If
                        If WKintPrnOptLesson(0).iNum > 0 Then
                            For jj = 1 To WKintPrnOptLesson(0).iNum
                                k = WKintPrnOptLesson(jj).iNum
                                If InLesson2020(k).DDHH(iLay)(iihh).IntNKJH_AR(1).intHOPT < 29 Then
                                    strJTJ = fstrJJ(InLesson2020(k).DDHH(iLay)(iihh))
                                Else
                                    strJTJ = fstrSS(InLesson2020(k).DDHH(iLay)(iihh), k, 3, True)
                                End If
                                Write(j, strJTJ)
                            Next
                        End If
                        WriteLine(j, "")
                    End If

                Next m '4回廻し
            Next iHour
        Next iDay

        ' The completion message is shown only when GBolTextFile is set.
        FileClose(j)
        If GBolTextFile Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If


        Exit Sub

' This is the same handling as in prnLsnKekaRanF_err. A Retry resumes the failing Write inside the
' nested loops and keeps the rows already written.
prnLsnKekaRanTF_err:
        Select Case Err.Number
            Case 70
                '印刷できないのでリトライしてください。--------------------------------
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    Resume
                End If
            Case 68, 71
                '印刷できないのでリトライするか、中止してください。--------------------------------
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    Resume
                End If
            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 53
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' The handled error is cleared, then the file is closed with any further errors ignored.
        On Error GoTo -1
        On Error Resume Next
        FileClose(j)

    End Sub


End Module
