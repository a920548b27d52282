' Writes class timetables to text files through the Visual Basic file functions. Each sub gets a
' path from fstrGetPathName and opens it with FreeFile. It then walks the classes listed in
' WKintPrnOptClass and writes, for each class, a name line, a day-header line, up to four lines
' per hour built by the prin cell formatters, and an hour total. The line order inside each hour
' comes from the module array gintCCflg. prnClsKekaDispCF fills only the slots that
' prin2.fintCMPInHnDDHH flags when it compares InClass2020 with HnClass2020. Both subs share one
' runtime-error handler pattern, and some error numbers offer Retry.
Option Strict Off
Option Explicit On

Partial Module prin

    ''' <summary>
    ''' Writes every slot of each selected class to "クラス時間割.txt". A slot with IntNKJH_AR(1).intHOPT
    ''' below 29 is formatted with the fstrJ* functions. Any other slot uses the fstrS* functions,
    ''' which also receive the class index o and the value 1.
    ''' </summary>
    Public Sub prnClsKekaDispF() 'クラス加授業表示

        Dim i As String
        Dim j As Integer
        Dim s As Integer
        Dim x As Integer
        Dim o As Integer 'クラス
        Dim tstr As String
        Dim wi As Integer

        Dim iDay As Integer
        Dim iHH As Integer
        Dim iNum As Integer
        Dim strL1() As String
        Dim strT1() As String
        Dim strR1() As String
        Dim strB1() As String
        Dim foo() As String

        ' An empty path ends the sub before FreeFile or FileOpen run, so no file is created and no
        ' message is shown.
        i = fstrGetPathName(-8, "クラス時間割.txt")
        If i = "" Then Exit Sub

        ' intLetters is set before any cell formatter is called, copied from gintCLetters except
        ' that 6 is replaced by 99. This sub reads it nowhere else.
        intLetters = gintCLetters
        If gintCLetters = 6 Then intLetters = 99

        tstr = i
        ' FreeFile returns an unused file number. The same number j is used by every write and by
        ' both FileClose calls.
        j = FreeFile()
        ' FileOpen and the writes up to FileClose are covered by ErrHand.
        On Error GoTo ErrHand
        FileOpen(j, tstr, OpenMode.Output)

        WriteLine(j, "＜クラスの授業時間割＞")

        ' Each line buffer has 17 entries, indexes 0 to 16, and is indexed by day number, so index
        ' 0 is never filled or written.
        strL1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        strT1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        strR1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        strB1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        ' Day-header buffer with 15 entries, indexes 0 to 14, filled from index 1 for days 1 to
        ' gintDay.
        foo = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

        ' Entry 0 of WKintPrnOptClass holds the number of selected classes, and entries 1 to n
        ' hold class indexes into Class_Renamed and InClass2020. With a count of 0 the file holds
        ' only the title line.
        If WKintPrnOptClass(0).iNum > 0 Then

            For s = 1 To WKintPrnOptClass(0).iNum
                o = WKintPrnOptClass(s).iNum
                x = 0

                WriteLine(j, " ")
                WriteLine(j, "クラス名 ", prin.sPH & Trim(Define.Class_Renamed(o).strName))

                ' The header labels come from gstrCSVDATE when gintCSVDATE is 1, otherwise from
                ' the day names in Define.gstrDay.
                For iDay = 1 To Define.gintDay
                    If gintCSVDATE = 1 Then
                        foo(iDay) = gstrCSVDATE(iDay)
                    Else
                        foo(iDay) = Define.gstrDay(iDay)
                    End If
                Next
                ' The header and every timetable line pass exactly columns 1 to 12. Columns past
                ' gintDay stay as empty strings.
                WriteLine(j, " ", foo(1), foo(2), foo(3), foo(4), foo(5), foo(6), foo(7), foo(8), foo(9), foo(10), foo(11), foo(12))

                For iHH = 1 To Define.gintHour
                    '空にする
                    strL1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    strT1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    strR1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    strB1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

                    For iDay = 1 To Define.gintDay
                        iNum = ((iDay - 1) * 8) + iHH
                        ' x counts the slots of this class whose IntNumZero is at least 1. For
                        ' example, 3 such slots across the week give "合計時間", 3, " 時間".
                        If InClass2020(o).DDHH(iDay)(iHH).IntNumZero >= 1 Then x = x + 1

                        ' The test reads only the first IntNKJH_AR entry. For example, intHOPT 28
                        ' selects fstrJL/JT/JR/JJ, while 29 or more selects fstrSL/ST/SR/SS.
                        If (InClass2020(o).DDHH(iDay)(iHH).IntNKJH_AR(1).intHOPT < 29) Then
                            strL1(iDay) = prin.fstrJL(InClass2020(o).DDHH(iDay)(iHH))
                            strT1(iDay) = prin.fstrJT(InClass2020(o).DDHH(iDay)(iHH))
                            strR1(iDay) = prin.fstrJR(InClass2020(o).DDHH(iDay)(iHH))
                            strB1(iDay) = prin.fstrJJ(InClass2020(o).DDHH(iDay)(iHH))
                        Else
                            strL1(iDay) = prin.fstrSL(InClass2020(o).DDHH(iDay)(iHH), o, 1)
                            strT1(iDay) = prin.fstrST(InClass2020(o).DDHH(iDay)(iHH), o, 1)
                            strR1(iDay) = prin.fstrSR(InClass2020(o).DDHH(iDay)(iHH), o, 1)
                            strB1(iDay) = prin.fstrSS(InClass2020(o).DDHH(iDay)(iHH), o, 1, True)
                        End If
                    Next
                    ' gintCCflg gives the output position, 1 to 4, of the four line kinds: index 1
                    ' for strL1, 2 for strT1, 4 for strR1 and 3 for strB1. For example, with
                    ' values 2,1,4,3 the order is T, L, B, R. A kind whose value is not 1 to 4 is
                    ' never written. Kinds sharing a value are written in the order L, T, R, B.
                    For wi = 1 To 4
                        ' Only the line in position 1 starts with the hour label from
                        ' Define.gstrHour. The lines in later positions start with a single space.
                        ' Write leaves the record open, so the 12 cells follow on the same line.
                        If prin.gintCCflg(1) = wi Then
                            If wi = 1 Then
                                Write(j, Define.gstrHour(iHH))
                            Else
                                Write(j, " ")
                            End If
                            WriteLine(j, strL1(1), strL1(2), strL1(3), strL1(4), strL1(5), strL1(6), strL1(7), strL1(8), strL1(9), strL1(10), strL1(11), strL1(12))
                        End If
                        If prin.gintCCflg(2) = wi Then
                            If wi = 1 Then
                                Write(j, Define.gstrHour(iHH))
                            Else
                                Write(j, " ")
                            End If
                            WriteLine(j, strT1(1), strT1(2), strT1(3), strT1(4), strT1(5), strT1(6), strT1(7), strT1(8), strT1(9), strT1(10), strT1(11), strT1(12))
                        End If
                        If prin.gintCCflg(4) = wi Then
                            If wi = 1 Then
                                Write(j, Define.gstrHour(iHH))
                            Else
                                Write(j, " ")
                            End If
                            WriteLine(j, strR1(1), strR1(2), strR1(3), strR1(4), strR1(5), strR1(6), strR1(7), strR1(8), strR1(9), strR1(10), strR1(11), strR1(12))
                        End If
                        If gintCCflg(3) = wi Then
                            If wi = 1 Then
                                Write(j, Define.gstrHour(iHH))
                            Else
                                Write(j, " ")
                            End If
                            WriteLine(j, strB1(1), strB1(2), strB1(3), strB1(4), strB1(5), strB1(6), strB1(7), strB1(8), strB1(9), strB1(10), strB1(11), strB1(12))
                        End If
                    Next
                Next

                ' The total follows the last hour of the class. x is reset here and again at the
                ' start of the next class.
                WriteLine(j, "合計時間", x, " 時間")
                x = 0

            Next
        End If

        ' On success the file is closed before the error trap is switched off. A later failure in
        ' the completion message therefore does not reach ErrHand. The message appears only when
        ' GBolTextFile is True.
        FileClose(j)
        On Error GoTo 0
        '保存完了の表示
        If GBolTextFile = True Then MessageBox.Show(mdi2020.Instance, printEnd, "終了")

        Exit Sub
ErrHand:
        ' These are Visual Basic runtime error numbers raised by FileOpen or a write. Only 70 and
        ' 68/71 offer Retry; the rest only report the error and end the sub.
        Select Case Err().Number
            Case 53 '指定されたファイルが見つかりません
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55 '指定されたファイルが使用中か、指定したフォルダが見つかりません
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57 'デバイス I/O エラーが起きました
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61 'ディスクの空き容量が不足しています
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case 70 'ディスクに書き込みできません (プリンタの場合は “印刷しようとしているファイル または 印刷しようとしているファイルの作成に使用するディレクトリ に書き込みできません” と表示されます)
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    ' Resume runs the failed statement again. On Cancel the Select ends, the file
                    ' is closed and the sub exits.
                    Resume
                End If
            Case 68, 71 'ディスクの準備ができていません
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    Resume
                End If
            Case 75, 76 'パス名が無効です (プリンタの場合は “印刷しようとしているファイル または 印刷しようとしているファイルの作成に使用するディレクトリ の名前が無効です” と表示されます)
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' On Error GoTo -1 clears the active error so that a new handler can be set. Resume Next
        ' then lets FileClose run even when the file was never opened or is already closed.
        On Error GoTo -1
        On Error Resume Next
        FileClose(j)

    End Sub
    ''' <summary>
    ''' Uses the same layout as prnClsKekaDispF but writes "クラス時間割振替分.txt". A slot gets text only
    ''' when prin2.fintCMPInHnDDHH returns non-zero for it, and every other slot is written as an
    ''' empty cell.
    ''' </summary>
    Public Sub prnClsKekaDispCF() 'クラス加加授業表示(振替）

        Dim i As String
        Dim j As Integer
        Dim s As Integer
        Dim x As Integer
        Dim o As Integer 'クラス
        Dim tstr As String
        Dim wi As Integer

        Dim iDay As Integer
        Dim iHH As Integer
        Dim iNum As Integer
        Dim kNC As Integer
        Dim fCMP As Integer

        Dim strL1() As String
        Dim strT1() As String
        Dim strR1() As String
        Dim strB1() As String
        Dim foo() As String

        i = fstrGetPathName(-8, "クラス時間割振替分.txt")
        If i = "" Then Exit Sub

        intLetters = gintCLetters
        If gintCLetters = 6 Then intLetters = 99

        tstr = i
        j = FreeFile()
        ' The trap covers FileOpen and every write up to FileClose, as in the first sub.
        On Error GoTo ErrHand
        FileOpen(j, tstr, OpenMode.Output)

        WriteLine(j, "＜クラスの授業時間割＞")

        strL1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        strT1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        strR1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        strB1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        foo = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

        ' The class list, header and hour loops work exactly as in prnClsKekaDispF.
        If WKintPrnOptClass(0).iNum > 0 Then
            For s = 1 To WKintPrnOptClass(0).iNum
                o = WKintPrnOptClass(s).iNum

                x = 0

                WriteLine(j, " ")
                WriteLine(j, "クラス名 ", prin.sPH & Trim(Define.Class_Renamed(o).strName))

                For iDay = 1 To Define.gintDay
                    If gintCSVDATE = 1 Then
                        foo(iDay) = gstrCSVDATE(iDay)
                    Else
                        foo(iDay) = Define.gstrDay(iDay)
                    End If
                Next
                WriteLine(j, " ", foo(1), foo(2), foo(3), foo(4), foo(5), foo(6), foo(7), foo(8), foo(9), foo(10), foo(11), foo(12))

                For iHH = 1 To Define.gintHour
                    ' Resetting each hour matters more here, because slots the comparison passes
                    ' as 0 are never assigned. Without the reset they would repeat the previous
                    ' hour's text.
                    strL1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    strT1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    strR1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    strB1 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

                    For iDay = 1 To Define.gintDay
                        iNum = ((iDay - 1) * 8) + iHH
                        ' The total still counts every slot with IntNumZero of at least 1,
                        ' whatever the comparison returns. It is therefore not limited to the
                        ' slots printed below.
                        If InClass2020(o).DDHH(iDay)(iHH).IntNumZero >= 1 Then x = x + 1

                        kNC = InClass2020(o).DDHH(iDay)(iHH).IntNKJH_AR(1).intNum
                        iNum = InClass2020(o).DDHH(iDay)(iHH).IntNKJH_AR(1).intKnum
                        ' The comparison receives this class's entries from InClass2020 and
                        ' HnClass2020 plus the day and hour. Per the comment, 0 means OK, and such
                        ' slots print as empty.
                        fCMP = prin2.fintCMPInHnDDHH(InClass2020(o), HnClass2020(o), iDay, iHH) '戻り値0=> OK
                        If fCMP <> 0 Then
                            ' A flagged slot with IntNumZero below 1 puts sPH followed by "×" in
                            ' all four line kinds. A flagged slot with at least 1 is formatted by
                            ' the same intHOPT rule as in the first sub.
                            If InClass2020(o).DDHH(iDay)(iHH).IntNumZero < 1 Then
                                strL1(iDay) = prin.sPH & "×"
                                strT1(iDay) = prin.sPH & "×"
                                strR1(iDay) = prin.sPH & "×"
                                strB1(iDay) = prin.sPH & "×"
                            ElseIf (InClass2020(o).DDHH(iDay)(iHH).IntNKJH_AR(1).intHOPT < 29) Then
                                strL1(iDay) = prin.fstrJL(InClass2020(o).DDHH(iDay)(iHH))
                                strT1(iDay) = prin.fstrJT(InClass2020(o).DDHH(iDay)(iHH))
                                strR1(iDay) = prin.fstrJR(InClass2020(o).DDHH(iDay)(iHH))
                                strB1(iDay) = prin.fstrJJ(InClass2020(o).DDHH(iDay)(iHH))
                            Else
                                strL1(iDay) = prin.fstrSL(InClass2020(o).DDHH(iDay)(iHH), o, 1)
                                strT1(iDay) = prin.fstrST(InClass2020(o).DDHH(iDay)(iHH), o, 1)
                                strR1(iDay) = prin.fstrSR(InClass2020(o).DDHH(iDay)(iHH), o, 1)
                                strB1(iDay) = prin.fstrSS(InClass2020(o).DDHH(iDay)(iHH), o, 1, True)
                            End If
                        End If
                    Next
                    ' The lines are ordered by gintCCflg and labelled with the hour, as in
                    ' prnClsKekaDispF.
                    For wi = 1 To 4
                        If prin.gintCCflg(1) = wi Then
                            If wi = 1 Then
                                Write(j, Define.gstrHour(iHH))
                            Else
                                Write(j, " ")
                            End If
                            WriteLine(j, strL1(1), strL1(2), strL1(3), strL1(4), strL1(5), strL1(6), strL1(7), strL1(8), strL1(9), strL1(10), strL1(11), strL1(12))
                        End If
                        If prin.gintCCflg(2) = wi Then
                            If wi = 1 Then
                                Write(j, Define.gstrHour(iHH))
                            Else
                                Write(j, " ")
                            End If
                            WriteLine(j, strT1(1), strT1(2), strT1(3), strT1(4), strT1(5), strT1(6), strT1(7), strT1(8), strT1(9), strT1(10), strT1(11), strT1(12))
                        End If
                        If prin.gintCCflg(4) = wi Then
                            If wi = 1 Then
                                Write(j, Define.gstrHour(iHH))
                            Else
                                Write(j, " ")
                            End If
                            WriteLine(j, strR1(1), strR1(2), strR1(3), strR1(4), strR1(5), strR1(6), strR1(7), strR1(8), strR1(9), strR1(10), strR1(11), strR1(12))
                        End If
                        If gintCCflg(3) = wi Then
                            If wi = 1 Then
                                Write(j, Define.gstrHour(iHH))
                            Else
                                Write(j, " ")
                            End If
                            WriteLine(j, strB1(1), strB1(2), strB1(3), strB1(4), strB1(5), strB1(6), strB1(7), strB1(8), strB1(9), strB1(10), strB1(11), strB1(12))
                        End If
                    Next
                Next

                WriteLine(j, "合計時間", x, " 時間")
                x = 0

            Next
        End If

        ' The close, the trap reset and the GBolTextFile-gated message follow the same order as in
        ' the first sub.
        FileClose(j)
        On Error GoTo 0
        '保存完了の表示
        If GBolTextFile = True Then MessageBox.Show(mdi2020.Instance, printEnd, "終了")


        Exit Sub
ErrHand:
        ' The error numbers and messages match prnClsKekaDispF. Retry on 70, 68 or 71 runs the
        ' failed statement again, and the other numbers end the sub after the message.
        Select Case Err().Number
            Case 53 '指定されたファイルが見つかりません
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55 '指定されたファイルが使用中か、指定したフォルダが見つかりません
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57 'デバイス I/O エラーが起きました
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61 'ディスクの空き容量が不足しています
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case 70 'ディスクに書き込みできません (プリンタの場合は “印刷しようとしているファイル または 印刷しようとしているファイルの作成に使用するディレクトリ に書き込みできません” と表示されます)
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    Resume
                End If
            Case 68, 71 'ディスクの準備ができていません
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    Resume
                End If
            Case 75, 76 'パス名が無効です (プリンタの場合は “印刷しようとしているファイル または 印刷しようとしているファイルの作成に使用するディレクトリ の名前が無効です” と表示されます)
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' Clears the error and closes file j while ignoring any further error, so the file number
        ' is released on every error path.
        On Error GoTo -1
        On Error Resume Next
        FileClose(j)

    End Sub
End Module
