' Writes selected teachers' timetables to comma-separated text files and builds the flag array
' that picks which printed rows get a thick horizontal line. The two export subs walk the teachers
' listed in WKintPrnOptTeach and turn each day and period slot of InTeach2020 into four text rows.
' They write those rows in the order set by gintTCflg and end each teacher with a line of counted
' periods. The transfer variant only fills slots where prin2.fintCMPInHnDDHH reports a nonzero
' result against HnTeach2020. The subHuto subs and SubHutoAll each replace the shared gintHutoSen
' array, so it always reflects the most recent page start passed in; a 1 at index n marks row n of
' that page.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Partial Module prin

#Region "クラス時間報告"
    '*******************************************************************************
    '*　機能　：　先生の授業時間割をテキストファイルに出力する
    '*　返値　：　なし
    Public Sub prnTeaKekaDispF()
        ' The output comes from the VB Write and WriteLine statements, so fields are
        ' comma-separated and strings are quoted. Each teacher gets a blank line, a name line, a
        ' day header, up to four rows per period and a total line. The header and every row always
        ' have 12 day cells, whatever gintDay is. The CH arrays run from 0 to 16, so cells 13 to
        ' 16 can be filled but are never written.
        Dim ti As Integer
        Dim tj As Integer
        Dim fName As String
        Dim fn As Integer
        Dim msg As String
        Dim tt As Integer
        Dim tk As Integer
        Dim ti1 As Integer
        Dim i4 As Integer
        Dim CH1() As String
        Dim CH2() As String
        Dim CH3() As String
        Dim CH4() As String
        Dim strDayOfWH() As String
        ' LineCntF becomes the first figure of the total line and LineCntT the figure after ＋他.
        Dim LineCntF As Integer
        Dim LineCntT As Integer

        Const actHelpContextID As Integer = -8

        ' An empty path from fstrGetPathName ends the sub before any file is opened, so nothing is
        ' written.
        fName = MainAndSub.fstrGetPathName(actHelpContextID, "先生時間割.txt")
        If fName = "" Then
            Exit Sub
        End If

        ' intLetters is module-wide state set here before any cell formatter runs. A gintCLetters
        ' of 6 is stored as 99, and every other value is copied unchanged.
        intLetters = gintCLetters
        If gintCLetters = 6 Then
            intLetters = 99
        End If
        msg = fName

        ' The file number is taken before the handler is armed, so the handler's closing FileClose
        ' always has a number to refer to.
        fn = FreeFile()
        ' The handler covers FileOpen and the writes up to FileClose.
        On Error GoTo ErrorHandler3
        FileOpen(fn, msg, OpenMode.Output)
        WriteLine(fn, "＜先生の授業時間割＞")

        ReDim CH1(16)
        ReDim CH2(16)
        ReDim CH3(16)
        ReDim CH4(16)
        ' Seventeen empty entries keep the header cells for days beyond gintDay blank.
        strDayOfWH = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        ' Entry 0's iNum holds the count of selected teachers, and entries 1 to that count hold
        ' indexes into Teach and InTeach2020. With a count of 0, the file holds only the title
        ' line.
        If WKintPrnOptTeach(0).iNum > 0 Then
            For ti = 1 To WKintPrnOptTeach(0).iNum
                tj = WKintPrnOptTeach(ti).iNum
                ' Only LineCntF is cleared here. LineCntT starts at 0 from its declaration and is
                ' cleared after each total line.
                LineCntF = 0
                WriteLine(fn, " ")
                WriteLine(fn, "先生名", sPH + Trim$(Teach(tj).strName))
                ' A gintCSVDATE of 1 takes the column headers from gstrCSVDATE; any other value
                ' takes them from gstrDay.
                For tt = 1 To gintDay
                    If gintCSVDATE = 1 Then
                        strDayOfWH(tt) = gstrCSVDATE(tt)
                    Else
                        strDayOfWH(tt) = gstrDay(tt)
                    End If
                Next tt
                WriteLine(fn,
                          " ",
                          strDayOfWH(1),
                          strDayOfWH(2),
                          strDayOfWH(3),
                          strDayOfWH(4),
                          strDayOfWH(5),
                          strDayOfWH(6),
                          strDayOfWH(7),
                          strDayOfWH(8),
                          strDayOfWH(9),
                          strDayOfWH(10),
                          strDayOfWH(11),
                          strDayOfWH(12))
                For ti1 = 1 To gintHour

                    ' The four row arrays are replaced with fresh blank arrays each period, so a
                    ' day cell never keeps the previous period's text.
                    CH1 = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    CH2 = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    CH3 = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    CH4 = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

                    For tt = 1 To gintDay

                        tk = (tt - 1) * 8 + ti1

                        ' Only slots with IntNumZero of 1 or more are counted. A fintLjikanT
                        ' result of 1 adds to LineCntF and 2 adds to LineCntT. Results 3 and 4 add
                        ' to the same counters only when gintLSPCNT is 0, and any other result
                        ' adds nothing. Example: five slots rating 1, two rating 3 and one rating
                        ' 2, with gintLSPCNT at 0, give a total of 7 ＋他 1.
                        If InTeach2020(tj).DDHH(tt)(ti1).IntNumZero >= 1 Then
                            Select Case fintLjikanT(InTeach2020(tj).DDHH(tt)(ti1), tj)
                                Case 1
                                    LineCntF = LineCntF + 1
                                Case 2
                                    LineCntT = LineCntT + 1
                                Case 3
                                    If gintLSPCNT = 0 Then
                                        LineCntF = LineCntF + 1
                                    End If
                                Case 4
                                    If gintLSPCNT = 0 Then
                                        LineCntT = LineCntT + 1
                                    End If
                            End Select
                        End If

                        ' The first entry's intHOPT picks the formatter family. Below 29, the
                        ' fstrJ functions get only the slot; at 29 or more, the fstrS functions
                        ' also get the teacher index and 4. The formatters run even for slots that
                        ' were not counted above.
                        If InTeach2020(tj).DDHH(tt)(ti1).IntNKJH_AR(1).intHOPT < 29 Then
                            CH1(tt) = fstrJL(InTeach2020(tj).DDHH(tt)(ti1))
                            CH2(tt) = fstrJC(InTeach2020(tj).DDHH(tt)(ti1))
                            CH3(tt) = fstrJR(InTeach2020(tj).DDHH(tt)(ti1))
                            CH4(tt) = fstrJJ(InTeach2020(tj).DDHH(tt)(ti1))
                        Else
                            CH1(tt) = fstrSL(InTeach2020(tj).DDHH(tt)(ti1), tj, 4)
                            CH2(tt) = fstrSC(InTeach2020(tj).DDHH(tt)(ti1), tj, 4)
                            CH3(tt) = fstrSR(InTeach2020(tj).DDHH(tt)(ti1), tj, 4)
                            CH4(tt) = fstrSS(InTeach2020(tj).DDHH(tt)(ti1), tj, 4, True)
                        End If

                        ' When gintCSVKome is above 0, an iNM value above 89 for this day and
                        ' period replaces all four rows with ※, overriding the formatter text.
                        ' Example: 90 gives ※, while 89 keeps the formatter text.
                        If gintCSVKome > 0 Then
                            If Teach(tj).iOPT.iNM(tt, ti1) > 89 Then
                                CH1(tt) = sPH + "※"
                                CH2(tt) = sPH + "※"
                                CH3(tt) = sPH + "※"
                                CH4(tt) = sPH + "※"
                            End If
                        End If
                    Next tt

                    ' i4 is the output position from 1 to 4. gintTCflg(1), (2), (4) and (3) give
                    ' the positions of CH1, CH2, CH3 and CH4 in that order, so CH3 follows index 4
                    ' and CH4 follows index 3. A row whose flag is outside 1 to 4 is left out.
                    ' Rows sharing a position print one after another in CH1, CH2, CH3, CH4 order.
                    For i4 = 1 To 4
                        If gintTCflg(1) = i4 Then
                            ' Only a row at position 1 starts with the period label from gstrHour,
                            ' and other rows start with a blank field. If no flag is 1, the period
                            ' has no label.
                            If i4 = 1 Then
                                ' Write adds the field without ending the line, so the WriteLine
                                ' that follows appends the 12 cells to the same record.
                                Write(fn, gstrHour(ti1))
                            Else
                                Write(fn, " ")
                            End If
                            WriteLine(fn,
                                      CH1(1),
                                      CH1(2),
                                      CH1(3),
                                      CH1(4),
                                      CH1(5),
                                      CH1(6),
                                      CH1(7),
                                      CH1(8),
                                      CH1(9),
                                      CH1(10),
                                      CH1(11),
                                      CH1(12))
                        End If
                        If gintTCflg(2) = i4 Then
                            If i4 = 1 Then
                                Write(fn, gstrHour(ti1))
                            Else
                                Write(fn, " ")
                            End If
                            WriteLine(fn,
                                      CH2(1),
                                      CH2(2),
                                      CH2(3),
                                      CH2(4),
                                      CH2(5),
                                      CH2(6),
                                      CH2(7),
                                      CH2(8),
                                      CH2(9),
                                      CH2(10),
                                      CH2(11),
                                      CH2(12))
                        End If
                        If gintTCflg(4) = i4 Then
                            If i4 = 1 Then
                                Write(fn, gstrHour(ti1))
                            Else
                                Write(fn, " ")
                            End If
                            WriteLine(fn,
                                      CH3(1),
                                      CH3(2),
                                      CH3(3),
                                      CH3(4),
                                      CH3(5),
                                      CH3(6),
                                      CH3(7),
                                      CH3(8),
                                      CH3(9),
                                      CH3(10),
                                      CH3(11),
                                      CH3(12))
                        End If
                        If gintTCflg(3) = i4 Then
                            If i4 = 1 Then
                                Write(fn, gstrHour(ti1))
                            Else
                                Write(fn, " ")
                            End If
                            WriteLine(fn,
                                      CH4(1),
                                      CH4(2),
                                      CH4(3),
                                      CH4(4),
                                      CH4(5),
                                      CH4(6),
                                      CH4(7),
                                      CH4(8),
                                      CH4(9),
                                      CH4(10),
                                      CH4(11),
                                      CH4(12))
                        End If
                    Next i4
                Next ti1

                '合計時間追記
                If LineCntT = 0 Then
                    WriteLine(fn, "合計時間", LineCntF & " 時間")
                Else
                    WriteLine(fn, "合計時間", LineCntF & " 時間　＋他　" & LineCntT & " 時間")
                End If
                ' Both counters are cleared so the next teacher's total starts from zero.
                LineCntF = 0
                LineCntT = 0

            Next ti
        End If

        ' The file is closed and the handler removed before the message, so an error raised by the
        ' message box propagates instead of being reported as a save error.
        FileClose(fn)
        On Error GoTo 0
        ' The completion message printEnd is shown only when GBolTextFile is True.
        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了", MessageBoxButtons.OK)
        End If
        Exit Sub

' Known file error numbers each get their own message, and any other number gets a general one.
' Cases without Retry fall through to the closing steps below.
ErrorHandler3:
        Select Case Err().Number
            Case 53 ' ファイルが見つかりません
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55 ' すでに開かれている
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57  ' デバイス I/O エラーです。
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61  ' ディスクの空き容量が不足しています。
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 70  ' 書き込みが禁止されている
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Retry Then
                    ' Resume runs the failed statement again. Choosing Cancel closes the file and
                    ' ends the sub.
                    Resume
                End If
            Case 68, 71  ' その他の存在しないデバイスエラー
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Retry Then
                    ' Retry reruns the failed statement as above; Cancel ends the sub.
                    Resume
                End If
            Case 75, 76  ' パス名/デバイスが存在しない
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' GoTo -1 clears the pending error so a new handler can be set. Resume Next then lets the
        ' final FileClose run with any error it raises ignored.
        On Error GoTo -1
        On Error Resume Next
        FileClose(fn)
    End Sub

    '*******************************************************************************
    '*　機能　：　先生の授業時間割（振替分）をテキストファイルに出力する
    '*　返値　：　なし
    Public Sub prnTeaKekaDispCF()
        ' Uses the same layout, row order and totals as prnTeaKekaDispF, written to a separate
        ' file. A slot is filled and counted only when prin2.fintCMPInHnDDHH returns nonzero for
        ' that teacher, day and period; other slots stay blank unless the ※ rule applies.
        Dim ti As Integer
        Dim tj As Integer
        Dim DDneed As Integer
        Dim KKneed As Integer
        Dim fName As String
        Dim fn As Integer
        Dim msg As String
        Dim tt As Integer
        Dim tk As Integer
        Dim i1 As Integer
        Dim ti1 As Integer
        Dim i4 As Integer
        Dim CH1() As String
        Dim CH2() As String
        Dim CH3() As String
        Dim CH4() As String
        Dim strDayOfWH() As String
        Dim LineCntF As Integer
        Dim LineCntT As Integer

        Const actHelpContextID As Integer = -8

        ' Only the default file name differs from the plain version, and an empty path again ends
        ' the sub without writing.
        fName = MainAndSub.fstrGetPathName(actHelpContextID, "先生時間割振替分.txt")
        If fName = "" Then
            Exit Sub
        End If

        ' The same intLetters rule applies: 6 becomes 99 and other values are copied.
        intLetters = gintCLetters
        If gintCLetters = 6 Then
            intLetters = 99
        End If
        msg = fName


        fn = FreeFile()
        ' As in the plain version, FileOpen and the writes are covered by the handler.
        On Error GoTo ErrorHandler3
        FileOpen(fn, msg, OpenMode.Output)
        WriteLine(fn, "＜先生の授業時間割＞")

        ReDim CH1(16)
        ReDim CH2(16)
        ReDim CH3(16)
        ReDim CH4(16)
        strDayOfWH = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        If WKintPrnOptTeach(0).iNum > 0 Then
            For ti = 1 To WKintPrnOptTeach(0).iNum
                tj = WKintPrnOptTeach(ti).iNum
                LineCntF = 0
                WriteLine(fn, " ")
                WriteLine(fn, "先生名", sPH + Trim$(Teach(tj).strName))
                For tt = 1 To gintDay
                    If gintCSVDATE = 1 Then
                        strDayOfWH(tt) = gstrCSVDATE(tt)
                    Else
                        strDayOfWH(tt) = gstrDay(tt)
                    End If
                Next tt
                WriteLine(fn,
                          " ",
                          strDayOfWH(1),
                          strDayOfWH(2),
                          strDayOfWH(3),
                          strDayOfWH(4),
                          strDayOfWH(5),
                          strDayOfWH(6),
                          strDayOfWH(7),
                          strDayOfWH(8),
                          strDayOfWH(9),
                          strDayOfWH(10),
                          strDayOfWH(11),
                          strDayOfWH(12))
                ' The four rows are reset each period, so a slot skipped by the comparison shows
                ' as blank cells.
                For ti1 = 1 To gintHour

                    CH1 = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    CH2 = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    CH3 = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    CH4 = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

                    For tt = 1 To gintDay
                        tk = (tt - 1) * 8 + ti1

                        DDneed = InTeach2020(tj).DDHH(tt)(ti1).IntNKJH_AR(1).intNum
                        KKneed = InTeach2020(tj).DDHH(tt)(ti1).IntNKJH_AR(1).intKnum

                        ' The result compares this slot of InTeach2020 with the same slot of
                        ' HnTeach2020. A result of 0 leaves the four cells blank and adds nothing
                        ' to either counter.
                        i1 = prin2.fintCMPInHnDDHH(InTeach2020(tj), HnTeach2020(tj), tt, ti1)
                        If i1 <> 0 Then
                            If InTeach2020(tj).DDHH(tt)(ti1).IntNumZero >= 1 Then
                                Select Case fintLjikanT(InTeach2020(tj).DDHH(tt)(ti1), tj)
                                    Case 1
                                        LineCntF = LineCntF + 1
                                    Case 2
                                        LineCntT = LineCntT + 1
                                    Case 3
                                        If gintLSPCNT = 0 Then
                                            LineCntF = LineCntF + 1
                                        End If
                                    Case 4
                                        If gintLSPCNT = 0 Then
                                            LineCntT = LineCntT + 1
                                        End If
                                End Select
                            Else
                                ' A compared slot with IntNumZero below 1 is not counted and shows
                                ' × in all four rows.
                                CH1(tt) = sPH + "×"
                                CH2(tt) = sPH + "×"
                                CH3(tt) = sPH + "×"
                                CH4(tt) = sPH + "×"
                            End If

                            ' PFont is shared module state. If it is not Regular in points, it is
                            ' rebuilt as Regular at the same point size, and this Font constructor
                            ' uses points by default, so later slots skip the rebuild.
                            If PFont.Style <> FontStyle.Regular OrElse PFont.Unit <> GraphicsUnit.Point Then
                                PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, FontStyle.Regular)
                            End If
                            ' Same formatter choice as the plain version, applied only to the
                            ' compared slots with an IntNumZero of 1 or more; others keep ×.
                            If InTeach2020(tj).DDHH(tt)(ti1).IntNumZero < 1 Then
                                ' × set above is kept.
                            ElseIf InTeach2020(tj).DDHH(tt)(ti1).IntNKJH_AR(1).intHOPT < 29 Then
                                CH1(tt) = fstrJL(InTeach2020(tj).DDHH(tt)(ti1))
                                CH2(tt) = fstrJC(InTeach2020(tj).DDHH(tt)(ti1))
                                CH3(tt) = fstrJR(InTeach2020(tj).DDHH(tt)(ti1))
                                CH4(tt) = fstrJJ(InTeach2020(tj).DDHH(tt)(ti1))
                            Else
                                CH1(tt) = fstrSL(InTeach2020(tj).DDHH(tt)(ti1), tj, 4)
                                CH2(tt) = fstrSC(InTeach2020(tj).DDHH(tt)(ti1), tj, 4)
                                CH3(tt) = fstrSR(InTeach2020(tj).DDHH(tt)(ti1), tj, 4)
                                CH4(tt) = fstrSS(InTeach2020(tj).DDHH(tt)(ti1), tj, 4, True)
                            End If
                        End If

                        ' The ※ override sits outside the comparison check, so it also fills slots
                        ' the comparison left blank.
                        If gintCSVKome > 0 Then
                            If Teach(tj).iOPT.iNM(tt, ti1) > 89 Then
                                CH1(tt) = sPH + "※"
                                CH2(tt) = sPH + "※"
                                CH3(tt) = sPH + "※"
                                CH4(tt) = sPH + "※"
                            End If
                        End If
                    Next tt

                    ' Row placement follows gintTCflg exactly as in the plain version, including
                    ' CH3 on index 4 and CH4 on index 3.
                    For i4 = 1 To 4
                        If gintTCflg(1) = i4 Then
                            If i4 = 1 Then
                                Write(fn, gstrHour(ti1))
                            Else
                                Write(fn, " ")
                            End If
                            WriteLine(fn,
                                      CH1(1),
                                      CH1(2),
                                      CH1(3),
                                      CH1(4),
                                      CH1(5),
                                      CH1(6),
                                      CH1(7),
                                      CH1(8),
                                      CH1(9),
                                      CH1(10),
                                      CH1(11),
                                      CH1(12))
                        End If
                        If gintTCflg(2) = i4 Then
                            If i4 = 1 Then
                                Write(fn, gstrHour(ti1))
                            Else
                                Write(fn, " ")
                            End If
                            WriteLine(fn,
                                      CH2(1),
                                      CH2(2),
                                      CH2(3),
                                      CH2(4),
                                      CH2(5),
                                      CH2(6),
                                      CH2(7),
                                      CH2(8),
                                      CH2(9),
                                      CH2(10),
                                      CH2(11),
                                      CH2(12))
                        End If
                        If gintTCflg(4) = i4 Then
                            If i4 = 1 Then
                                Write(fn, gstrHour(ti1))
                            Else
                                Write(fn, " ")
                            End If
                            WriteLine(fn,
                                      CH3(1),
                                      CH3(2),
                                      CH3(3),
                                      CH3(4),
                                      CH3(5),
                                      CH3(6),
                                      CH3(7),
                                      CH3(8),
                                      CH3(9),
                                      CH3(10),
                                      CH3(11),
                                      CH3(12))
                        End If
                        If gintTCflg(3) = i4 Then
                            If i4 = 1 Then
                                Write(fn, gstrHour(ti1))
                            Else
                                Write(fn, " ")
                            End If
                            WriteLine(fn,
                                      CH4(1),
                                      CH4(2),
                                      CH4(3),
                                      CH4(4),
                                      CH4(5),
                                      CH4(6),
                                      CH4(7),
                                      CH4(8),
                                      CH4(9),
                                      CH4(10),
                                      CH4(11),
                                      CH4(12))
                        End If
                    Next i4
                Next ti1

                '合計時間追記
                If LineCntT = 0 Then
                    ' The total covers only compared slots. Example: three compared slots rating 1
                    ' and none rating 2 print "3 時間".
                    WriteLine(fn, "合計時間", LineCntF & " 時間")
                Else
                    WriteLine(fn, "合計時間", LineCntF & " 時間　＋他　" & LineCntT & " 時間")
                End If
                LineCntF = 0
                LineCntT = 0

            Next ti
        End If

        ' As in the plain version, the file is closed before the handler is removed.
        FileClose(fn)
        On Error GoTo 0
        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了", MessageBoxButtons.OK)
        End If

        Exit Sub

ErrorHandler3:
        Select Case Err().Number
            Case 53 ' ファイルが見つかりません
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55 ' すでに開かれている
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57  ' デバイス I/O エラーです。
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61  ' ディスクの空き容量が不足しています。
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 70  ' 書き込みが禁止されている
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Retry Then
                    ' Retry reruns the statement that failed; Cancel falls through to the closing
                    ' steps below.
                    Resume
                End If
            Case 68, 71  ' その他の存在しないデバイスエラー
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Retry Then
                    Resume
                End If
            Case 75, 76  ' パス名/デバイスが存在しない
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' The pending error is cleared, and any error from the closing FileClose is ignored.
        On Error GoTo -1
        On Error Resume Next
        FileClose(fn)
    End Sub
#End Region

#Region "手動空行設定"
    '********************************************************************************
    '*　機能　：　クラス名以外による水平線の選択をする
    Public Sub subHutoCls(ByVal cntCCC As Integer)
        ' Builds gintHutoSen for one page of classes starting at list position cntCCC. Index n
        ' stands for position cntCCC + n - 1. With both grouping flags at 0, every fifth list
        ' position counted from 1 is marked. Otherwise a row is marked where strZoku1
        ' (gintPrintKeiN 1) or strZoku2 (gintPrintKeiL 1) differs from the previous row.
        Dim i As Integer
        Dim i1 As Integer
        Dim ii As Integer

        ' ReDim drops the previous page's flags and gives zeros for indexes 0 to gintPageClsSu +
        ' 1; index 0 is never set.
        ReDim gintHutoSen(gintPageClsSu + 1)
        i1 = 0
        ' The loop spans gintPageClsSu + 1 list positions.
        For i = cntCCC To cntCCC + gintPageClsSu
            ' ii is the previous row's class index. It is 0 on the page's first row, so that row
            ' is never compared and cannot get an attribute line.
            If i = cntCCC Then
                ii = 0
            Else
                ii = i1
            End If
            ' Past the last class the sub ends, leaving the remaining indexes at 0.
            If i > gintClass Then
                Exit Sub
            End If

            If gintPrintKeiN = 0 And gintPrintKeiL = 0 Then
                ' The test uses the list position, not the row on the page, so lines stay on
                ' positions 1, 6, 11 and so on. Example: cntCCC 4 with gintPageClsSu 10 marks
                ' positions 6 and 11, which are indexes 3 and 8.
                If i Mod 5 = 1 Then
                    gintHutoSen(i - cntCCC + 1) = 1
                End If
            Else
                ' WKintPrnOptClass maps the list position to a Class_Renamed index, which becomes
                ' ii for the next row.
                i1 = WKintPrnOptClass(i).iNum
                ' With both flags at 1, a change in either attribute marks the row.
                If gintPrintKeiN = 1 And ii <> 0 Then
                    If Class_Renamed(i1).strZoku1 <> Class_Renamed(ii).strZoku1 Then
                        gintHutoSen(i - cntCCC + 1) = 1
                    End If
                End If
                If gintPrintKeiL = 1 And ii <> 0 Then
                    If Class_Renamed(i1).strZoku2 <> Class_Renamed(ii).strZoku2 Then
                        gintHutoSen(i - cntCCC + 1) = 1
                    End If
                End If
            End If
        Next
    End Sub

    '********************************************************************************
    '*　機能　：　教室名による水平線の選択をする
    Public Sub SubHutoAll(ByVal CountSen As Integer)
        ' Builds gintHutoSen with one element per WKPrnTable entry, then shifts it so that the
        ' element at index CountSen lands at index 1.
        Dim KK As Integer

        KK = 0
        ' The lambda yields KK for entries whose iCNT is 0 and 0 for the rest. KK is 0 here, so
        ' each element starts as 0.
        gintHutoSen = Array.ConvertAll(WKPrnTable, Function(e) If(e.iCNT = 0, KK, 0))
        ' Moves Length - CountSen elements from index CountSen down to index 1, and Array.Copy
        ' handles the overlap. Index 0 and the last CountSen - 1 elements keep their values.
        ' CountSen must be from 1 to the array length, or the copy throws. Example: length 10 with
        ' CountSen 4 moves elements 4 to 9 into 1 to 6.
        Array.Copy(gintHutoSen, CountSen, gintHutoSen, 1, gintHutoSen.Length - CountSen)
    End Sub

    '********************************************************************************
    '*　機能　：　クラス名以外による水平線の選択をする
    Public Sub subHutoRom(ByVal cntRRR As Integer)
        ' Room version of subHutoCls: positions go through WKintPrnOptRoom into Room, the page
        ' still spans gintPageClsSu + 1 positions, and the list ends at gintRoom.
        Dim i As Integer
        Dim i1 As Integer
        Dim ii As Integer

        ReDim gintHutoSen(gintPageClsSu + 1)
        i1 = 0
        For i = cntRRR To cntRRR + gintPageClsSu
            ' The page's first row has no previous room, so it is never compared.
            If i = cntRRR Then
                ii = 0
            Else
                ii = i1
            End If
            If i > gintRoom Then
                Exit Sub
            End If

            ' The five-row rule again uses the absolute list position.
            If gintPrintKeiN = 0 And gintPrintKeiL = 0 Then
                If i Mod 5 = 1 Then
                    gintHutoSen(i - cntRRR + 1) = 1
                End If
            Else
                i1 = WKintPrnOptRoom(i).iNum
                If gintPrintKeiN = 1 And ii <> 0 Then
                    If Room(i1).strZoku1 <> Room(ii).strZoku1 Then
                        gintHutoSen(i - cntRRR + 1) = 1
                    End If
                End If
                If gintPrintKeiL = 1 And ii <> 0 Then
                    If Room(i1).strZoku2 <> Room(ii).strZoku2 Then
                        gintHutoSen(i - cntRRR + 1) = 1
                    End If
                End If
            End If
        Next
    End Sub

    '********************************************************************************
    '*　機能　：　クラス名以外による水平線の選択をする
    Public Sub subHutoTea(ByVal cntTTT As Integer)
        ' Teacher version of subHutoCls: the page size comes from gintPageTeaSu, the list ends at
        ' gintTeach, and positions go through WKintPrnOptTeach into Teach.
        Dim i As Integer
        Dim i1 As Integer
        Dim ii As Integer

        ReDim gintHutoSen(gintPageTeaSu + 1)
        i1 = 0
        For i = cntTTT To cntTTT + gintPageTeaSu
            If i = cntTTT Then
                ii = 0
            Else
                ii = i1
            End If
            If i > gintTeach Then
                Exit Sub
            End If
            ' Without grouping flags, every fifth list position counted from 1 is marked, as for
            ' classes.
            If gintPrintKeiN = 0 And gintPrintKeiL = 0 Then
                If i Mod 5 = 1 Then
                    gintHutoSen(i - cntTTT + 1) = 1
                End If
            Else
                i1 = WKintPrnOptTeach(i).iNum
                If gintPrintKeiN = 1 And ii <> 0 Then
                    If Teach(i1).strZoku1 <> Teach(ii).strZoku1 Then
                        gintHutoSen(i - cntTTT + 1) = 1
                    End If
                End If
                If gintPrintKeiL = 1 And ii <> 0 Then
                    If Teach(i1).strZoku2 <> Teach(ii).strZoku2 Then
                        gintHutoSen(i - cntTTT + 1) = 1
                    End If
                End If
            End If
        Next
    End Sub

    '********************************************************************************
    '*　機能　：　クラス名以外による水平線の選択をする
    Public Sub subHutoCT(cntCT As Integer)
        ' Handles a page of a combined list. Classes take positions 1 to WKintPrnOptClass(0).iNum
        ' and teachers follow, so teacher k sits at position class count + k. The first teacher
        ' position is always marked to separate the groups. Apart from that, each group follows
        ' the rules of subHutoCls or subHutoTea.
        Dim i As Integer
        Dim i1 As Integer
        Dim ii As Integer
        Dim i3 As Integer
        Dim i31 As Integer
        Dim i0 As Integer

        ReDim gintHutoSen(gintPageClsSu + 1)
        i1 = 0
        i3 = 0
        For i = cntCT To cntCT + gintPageClsSu
            ' The boundary row is marked whatever the grouping flags are. Example: 7 classes with
            ' cntCT 1 mark index 8.
            If i = WKintPrnOptClass(0).iNum + 1 Then
                gintHutoSen(i - cntCT + 1) = 1
            End If

            ' ii tracks the previous class index, and it is 0 on the page's first row.
            If i = cntCT Then
                ii = 0
            Else
                ii = i1
            End If

            ' Positions up to the class count are classes. The gintClass limit ends the sub only
            ' inside this branch.
            If i <= WKintPrnOptClass(0).iNum Then
                If i > gintClass Then
                    Exit Sub
                End If

                If gintPrintKeiN = 0 And gintPrintKeiL = 0 Then
                    If i Mod 5 = 1 Then
                        gintHutoSen(i - cntCT + 1) = 1
                    End If
                Else
                    i1 = WKintPrnOptClass(i).iNum
                    If gintPrintKeiN = 1 And ii <> 0 Then
                        If Class_Renamed(i1).strZoku1 <> Class_Renamed(ii).strZoku1 Then
                            gintHutoSen(i - cntCT + 1) = 1
                        End If
                    End If
                    If gintPrintKeiL = 1 And ii <> 0 Then
                        If Class_Renamed(i1).strZoku2 <> Class_Renamed(ii).strZoku2 Then
                            gintHutoSen(i - cntCT + 1) = 1
                        End If
                    End If
                End If
            Else
                ' i31 is the previous teacher index. It is 0 on the page's first row, and also on
                ' the first teacher row after classes on the same page, because i3 starts at 0.
                ' That row therefore gets only the boundary line.
                If i = cntCT Then
                    i31 = 0
                Else
                    i31 = i3
                End If
                ' Past the class count plus gintTeach the sub ends, leaving later indexes at 0.
                If i > gintTeach + WKintPrnOptClass(0).iNum Then
                    Exit Sub
                End If
                ' Converts the combined position to a teacher list position. Example: with 7
                ' classes, position 9 is teacher entry 2.
                i0 = i - WKintPrnOptClass(0).iNum
                If gintPrintKeiN = 0 And gintPrintKeiL = 0 Then
                    ' The test uses the combined position i, not i0. With 7 classes, teacher lines
                    ' fall at i 11 and 16, which are teacher entries 4 and 9.
                    If i Mod 5 = 1 Then
                        gintHutoSen(i - cntCT + 1) = 1
                    End If
                Else
                    ' i3 is kept for the next row's comparison.
                    i3 = WKintPrnOptTeach(i0).iNum
                    If gintPrintKeiN = 1 And i31 <> 0 Then
                        If Teach(i3).strZoku1 <> Teach(i31).strZoku1 Then
                            gintHutoSen(i - cntCT + 1) = 1
                        End If
                    End If
                    If gintPrintKeiL = 1 And i31 <> 0 Then
                        If Teach(i3).strZoku2 <> Teach(i31).strZoku2 Then
                            gintHutoSen(i - cntCT + 1) = 1
                        End If
                    End If
                End If
            End If
        Next
    End Sub

#End Region

End Module
