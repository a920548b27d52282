' Exports the NOKORI entries as a comma-separated text file, using either of two subs that produce
' the same layout. Each sub asks fstrGetPathName for a path and writes a title line and a
' six-column header. It then writes one row for each entry from 1 to NOKORI(0).intNum and ends
' with a total taken from gintNOKORI. gintCSVRYAKU picks which name field of Teach, Lesson,
' Class_Renamed and Room appears in each row. prnNokoriKekaF quotes every field itself and writes
' through the shared GObjTextWriter in Shift-JIS, while prnNokoriKekaF2 trims the values and
' leaves the quoting to VB file-number I/O.
Option Strict Off
Option Explicit On
Partial Module prin

    ''' <summary>
    ''' Writes the list through a StreamWriter, building each quoted CSV row by string
    ''' concatenation, and shows the end message only when GBolTextFile is set.
    ''' </summary>
    Public Sub prnNokoriKekaF()
        Dim strFileName As String
        Dim intPrt, i As Integer
        Dim s As String
        Dim iCount As Integer

        ' An empty path ends the sub before any file is created or overwritten.
        strFileName = fstrGetPathName(-8, "残り駒.txt")

        If strFileName = "" Then Exit Sub

        s = strFileName

        ' The handler is installed only after the path check, so any failure from opening the file
        ' through the final Close jumps to FileErr.
        On Error GoTo FileErr

        ' Passing False overwrites an existing file instead of appending to it. The writer lives
        ' in the module-level GObjTextWriter field, so the handler at FileErr can close it.
        GObjTextWriter = New System.IO.StreamWriter(s, False, System.Text.Encoding.GetEncoding("shift-jis"))

        GObjTextWriter.WriteLine("＜残り駒＞")
        ' Every row must match these six quoted columns, in this order.
        GObjTextWriter.WriteLine("""授業ＩＤ"",""選択授業"",""先生名"",""科目名"",""クラス名"",""教室名""")

        ' Index 0 holds the count and the entries start at 1. With a count of 0 the loop is
        ' skipped, and the file holds only the header lines and the total.
        For iCount = 1 To NOKORI(0).intNum

            ' A value of 0, 1 or 2 selects strName, strName1 or strName2 for the last four
            ' columns. Any other value writes no row for the entry, though the loop still
            ' advances.
            Select Case gintCSVRYAKU
                Case 0

                    ' For Ktype 1, intNum indexes Sentaku and intJnum picks the entry in its JName
                    ' list. Otherwise intNum indexes JUGYO, and the second column is a quoted
                    ' single space.
                    If NOKORI(iCount).Ktype = 1 Then
                        ' Each value is wrapped in double quotes and joined with commas, giving a
                        ' line such as "a","b","c","d","e","f". Values are written untrimmed.
                        GObjTextWriter.WriteLine("""" & Sentaku(NOKORI(iCount).intNum).JName(NOKORI(iCount).intJnum) & """" & "," & """" & Sentaku(NOKORI(iCount).intNum).strName & """" & "," & """" & Teach(NOKORI(iCount).intT).strName & """" & "," & """" & Lesson(NOKORI(iCount).intL).strName & """" & "," & """" & Class_Renamed(NOKORI(iCount).intC).strName & """" & "," & """" & Room(NOKORI(iCount).intR).strName & """")
                    Else
                        GObjTextWriter.WriteLine("""" & JUGYO(NOKORI(iCount).intNum).strName & """" & "," & """" & " " & """," & """" & Teach(NOKORI(iCount).intT).strName & """" & "," & """" & Lesson(NOKORI(iCount).intL).strName & """" & "," & """" & Class_Renamed(NOKORI(iCount).intC).strName & """" & "," & """" & Room(NOKORI(iCount).intR).strName & """")
                    End If

                Case 1

                    If NOKORI(iCount).Ktype = 1 Then

                        GObjTextWriter.WriteLine("""" & Sentaku(NOKORI(iCount).intNum).JName(NOKORI(iCount).intJnum) & """" & "," & """" & Sentaku(NOKORI(iCount).intNum).strName & """" & "," & """" & Teach(NOKORI(iCount).intT).strName1 & """" & "," & """" & Lesson(NOKORI(iCount).intL).strName1 & """" & "," & """" & Class_Renamed(NOKORI(iCount).intC).strName1 & """" & "," & """" & Room(NOKORI(iCount).intR).strName1 & """")
                    Else
                        GObjTextWriter.WriteLine("""" & JUGYO(NOKORI(iCount).intNum).strName & """" & "," & """" & " " & """," & """" & Teach(NOKORI(iCount).intT).strName1 & """" & "," & """" & Lesson(NOKORI(iCount).intL).strName1 & """" & "," & """" & Class_Renamed(NOKORI(iCount).intC).strName1 & """" & "," & """" & Room(NOKORI(iCount).intR).strName1 & """")
                    End If

                Case 2
                    If NOKORI(iCount).Ktype = 1 Then
                        GObjTextWriter.WriteLine("""" & Sentaku(NOKORI(iCount).intNum).JName(NOKORI(iCount).intJnum) & """" & "," & """" & Sentaku(NOKORI(iCount).intNum).strName & """" & "," & """" & Teach(NOKORI(iCount).intT).strName2 & """" & "," & """" & Lesson(NOKORI(iCount).intL).strName2 & """" & "," & """" & Class_Renamed(NOKORI(iCount).intC).strName2 & """" & "," & """" & Room(NOKORI(iCount).intR).strName2 & """")
                    Else
                        GObjTextWriter.WriteLine("""" & JUGYO(NOKORI(iCount).intNum).strName & """" & "," & """" & " " & """," & """" & Teach(NOKORI(iCount).intT).strName2 & """" & "," & """" & Lesson(NOKORI(iCount).intL).strName2 & """" & "," & """" & Class_Renamed(NOKORI(iCount).intC).strName2 & """" & "," & """" & Room(NOKORI(iCount).intR).strName2 & """")

                    End If

            End Select

            intPrt = intPrt + 1
        Next

        ' The total comes from gintNOKORI rather than from the loop count, so it can differ from
        ' the number of rows written.
        GObjTextWriter.WriteLine("""残り駒の総合計数"",""" & CStr(gintNOKORI) & """")

        ' Close flushes the buffered text to disk, so it has to run before the end message is
        ' shown.
        GObjTextWriter.Close()
        On Error GoTo 0

        If GBolTextFile Then

            MessageBox.Show(mdi2020.Instance, printEnd, "終了")

        End If

        ' Leaving here keeps the success path from falling into the error handler.
        Exit Sub

FileErr:
        ' Codes 70, 68 and 71 offer Retry. Every other code, and Cancel, only reports the error,
        ' closes the writer and leaves the sub.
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
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    ' Resume runs the failed statement (the StreamWriter construction or a write)
                    ' again.
                    Resume
                End If

            Case 68, 71
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    Resume
                End If

            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' GoTo -1 clears the active error so that Resume Next can take effect. A failing Close
        ' inside the handler is then ignored instead of raising again.
        On Error GoTo -1
        On Error Resume Next
        ' The check skips the Close when the field holds no writer at all.
        If GObjTextWriter IsNot Nothing Then GObjTextWriter.Close()

    End Sub

    ''' <summary>
    ''' Writes the same list with FreeFile, FileOpen and WriteLine instead of a StreamWriter,
    ''' trimming every value taken from the arrays.
    ''' </summary>
    Public Sub prnNokoriKekaF2()
        Dim strFileName As String
        Dim intPrt, i, intFILE As Integer
        Dim s As String
        Dim iCount As Integer
        strFileName = fstrGetPathName(-8, "残り駒.txt")

        If strFileName = "" Then Exit Sub

        s = strFileName

        ' The file number is taken before the handler is installed, so the FileClose at the end of
        ' the handler refers to the number chosen here.
        intFILE = FreeFile()

        On Error GoTo FileErr

        ' Output mode creates the file or truncates an existing one.
        FileOpen(intFILE, s, OpenMode.Output)

        ' VB WriteLine puts quotes around string arguments and commas between them, so these rows
        ' take the same shape as the hand-built rows in prnNokoriKekaF.
        WriteLine(intFILE, "＜残り駒＞")

        WriteLine(intFILE, "授業ＩＤ", "選択授業", "先生名", "科目名", "クラス名", "教室名")
        For iCount = 1 To NOKORI(0).intNum

            Select Case gintCSVRYAKU
                Case 0

                    If NOKORI(iCount).Ktype = 1 Then
                        ' Trim removes leading and trailing spaces from each name. For example,
                        ' "Room 1  " is written as "Room 1".
                        WriteLine(intFILE, Trim(Sentaku(NOKORI(iCount).intNum).JName(NOKORI(iCount).intJnum)), Trim(Sentaku(NOKORI(iCount).intNum).strName), Trim(Teach(NOKORI(iCount).intT).strName), Trim(Lesson(NOKORI(iCount).intL).strName), Trim(Class_Renamed(NOKORI(iCount).intC).strName), Trim(Room(NOKORI(iCount).intR).strName))
                    Else
                        ' The literal " " is not trimmed, so the second column stays a quoted
                        ' single space, as in prnNokoriKekaF.
                        WriteLine(intFILE, Trim(JUGYO(NOKORI(iCount).intNum).strName), " ", Trim(Teach(NOKORI(iCount).intT).strName), Trim(Lesson(NOKORI(iCount).intL).strName), Trim(Class_Renamed(NOKORI(iCount).intC).strName), Trim(Room(NOKORI(iCount).intR).strName))
                    End If

                Case 1

                    If NOKORI(iCount).Ktype = 1 Then

                        WriteLine(intFILE, Trim(Sentaku(NOKORI(iCount).intNum).JName(NOKORI(iCount).intJnum)), Trim(Sentaku(NOKORI(iCount).intNum).strName), Trim(Teach(NOKORI(iCount).intT).strName1), Trim(Lesson(NOKORI(iCount).intL).strName1), Trim(Class_Renamed(NOKORI(iCount).intC).strName1), Trim(Room(NOKORI(iCount).intR).strName1))
                    Else
                        WriteLine(intFILE, Trim(JUGYO(NOKORI(iCount).intNum).strName), " ", Trim(Teach(NOKORI(iCount).intT).strName1), Trim(Lesson(NOKORI(iCount).intL).strName1), Trim(Class_Renamed(NOKORI(iCount).intC).strName1), Trim(Room(NOKORI(iCount).intR).strName1))
                    End If

                Case 2
                    If NOKORI(iCount).Ktype = 1 Then
                        WriteLine(intFILE, Trim(Sentaku(NOKORI(iCount).intNum).JName(NOKORI(iCount).intJnum)), Trim(Sentaku(NOKORI(iCount).intNum).strName), Trim(Teach(NOKORI(iCount).intT).strName2), Trim(Lesson(NOKORI(iCount).intL).strName2), Trim(Class_Renamed(NOKORI(iCount).intC).strName2), Trim(Room(NOKORI(iCount).intR).strName2))
                    Else
                        WriteLine(intFILE, Trim(JUGYO(NOKORI(iCount).intNum).strName), " ", Trim(Teach(NOKORI(iCount).intT).strName2), Trim(Lesson(NOKORI(iCount).intL).strName2), Trim(Class_Renamed(NOKORI(iCount).intC).strName2), Trim(Room(NOKORI(iCount).intR).strName2))

                    End If

            End Select

            intPrt = intPrt + 1
        Next

        ' gintNOKORI is passed as a number, so WriteLine writes it without quotes. prnNokoriKekaF
        ' writes the same total inside quotes.
        WriteLine(intFILE, "残り駒の総合計数", gintNOKORI)

        FileClose(intFILE)
        On Error GoTo 0

        If GBolTextFile Then

            MessageBox.Show(mdi2020.Instance, printEnd, "終了")

        End If

        ' Leaving here keeps the success path from falling into the error handler.
        Exit Sub

FileErr:
        ' As in prnNokoriKekaF, only codes 70, 68 and 71 offer Retry. Every other code, and
        ' Cancel, reports the error and then closes the file number.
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
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Retry Then
                    Resume
                End If

            Case 68, 71
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Retry Then
                    ' Resume runs the failed statement again with the same file number.
                    Resume
                End If

            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' Clearing the error first lets Resume Next apply, so a FileClose on a number that never
        ' opened is ignored.
        On Error GoTo -1
        On Error Resume Next
        FileClose(intFILE)

    End Sub

End Module
