' Writes a set of linked HTML files that show each selected room's timetable in a two-frame
' browser view. A path dialog gives the frame page's location. Its folder and the file's base name
' and extension then name a menu page and the room pages. The menu loop and the page loop walk the
' same room list with the same FLG test and the same counter, so the link numbers match the file
' numbers. Each table cell takes its text from four helper functions over module-wide schedule
' arrays. A single error handler reports file failures and closes the open file.
Option Strict Off
Option Explicit On

Imports IdeaAI2026
Imports VB = Microsoft.VisualBasic
Imports System.IO.Path


Partial Module prin
    ''' <summary>
    ''' Writes the frame page to the chosen path, then a menu page numbered 000 and one page per
    ''' room whose FLG is 1, numbered from 001, all in the same folder. Failures to open or write a
    ''' file reach Err_Renamed, which closes it.
    ''' </summary>
    Public Sub prnRomKekaDispHFr()
        '機能：教室授業情報画面のHTML出力処理を行う。
        '   ：複数の教室のスケージュール結果をHTMLに出力します。変更禁止
        '   ：HTMLのフレームを出力します。
        '引数：なし
        '戻値：なし

        Dim Ret As String
        Dim strPath_ga As String '出力フォルダ名
        Dim strFile_ga As String '出力ファイル名
        '出力フォルダとファイルを取得します。関数を設け、入力できるまで繰り返す
        Dim i As Integer '開く（作成する）HTMLファイル番号
        Dim intCol As Integer '出力列数
        Dim strPCode As String '印刷する列の、項目名（漢字）
        Dim K As Integer '印刷する先生、クラス、教室、教科書の番号ループ用
        Dim strBMei As String '科目の名
        Dim strCMei As String 'クラスの名
        Dim strAA As Object
        Dim intCount As Integer
        Dim xxout As String
        Dim strEE As String
        Dim strFF As String
        Dim j As Integer
        Dim jj As Integer
        Dim ii As Integer
        Dim intACount As Integer

        Dim strPAth As String '関数「fstrGetPathName」に渡す パスのファイル名
        '「パスの取得」画面を表示する
        strPAth = "RoomJikan.html"
        ' An empty result means no path was given, and the routine leaves before any file is
        ' created.
        Ret = fstrGetPathName(-16, strPAth)
        If Ret = "" Then
            Exit Sub
        End If
        ' The folder part is used to build the menu and room page paths. The frame page itself is
        ' written to Ret unchanged, so all the files share one folder.
        Call SeparatePathAndFileName(Ret, strPath_ga, strFile_ga)
        ' With "RoomJikan.html" the split gives ("RoomJikan", "html"), so the base is the first
        ' piece and the extension the last. A name without a dot gives one piece, and then base
        ' and extension are both the whole name.
        strAA = VB.Split(strFile_ga, ".", 100, CompareMethod.Text)
        Dim intFileGen As Integer '個々のファイル名　000
        Dim intFileExt As Integer '個々のファイルの拡張子
        Dim strFileGen As String
        Dim strFileExt As String
        intFileGen = UBound(strAA)
        strFileGen = strAA(0)
        strFileExt = strAA(intFileGen)
        ' The letter count handed to fstrMoji for the day labels is gintLetters, except that 6 is
        ' replaced by 99.
        intLetters = gintLetters
        If gintLetters = 6 Then intLetters = 99
        'HTMLフォルダとファイルをOPENにする。
        'HTMLフォルダのHTMLのファイルをOPENにする。
        strFF = Ret
        i = FreeFile()
        ' The open and the writes up to FileClose are routed to the handler.
        On Error GoTo Err_Renamed
        FileOpen(i, strFF, OpenMode.Output)
        'フレームの出力
        PrintLine(i, "<html>")
        PrintLine(i, "<head>")
        PrintLine(i, "<Title>＜教室の授業時間割＞</Title>")
        PrintLine(i, "</head>")
        PrintLine(i, "</head>")
        PrintLine(i, "<frameset cols=""15%,*"" framespacing=""1"" border=""1"" frameborder=""2"" > ")
        ' The src names have no folder, so the browser looks for them beside the frame page. The
        ' main frame starts on page 001, the first selected room.
        PrintLine(i, "  <frame name=""menu"" target=""mainA"" src=""" & strFileGen & "000." & strFileExt & """scrolling=""auto"" > ")
        PrintLine(i, "  <frame name=""mainA"" target=""_self"" src=""" & strFileGen & "001." & strFileExt & """scrolling=""auto"" > ")
        PrintLine(i, "</frameset>")
        PrintLine(i, "</html>")
        FileClose(i)
        ' The handler is switched off between files and switched on again just before each open.
        On Error GoTo 0

        'メニュー画面の出力
        strEE = strPath_ga & "\" & strFileGen & "000." & strFileExt
        i = FreeFile()
        On Error GoTo Err_Renamed
        FileOpen(i, strEE, OpenMode.Output)
        PrintLine(i, "<html>")
        PrintLine(i, "<head>")
        PrintLine(i, "<Title>＜教室の授業時間割＞</Title>")
        PrintLine(i, "</head>")
        PrintLine(i, "<body>")
        PrintLine(i, "<font size=""" & gstrHTMLSize & """>")
        PrintLine(i, "<p>＜教室の授業時間割＞<br></p>")
        Print(i, "　<A href=""" & gstrHTMLHome & """target=""_top"">戻る</A><br><p>")
        intCount = 0
        xxout = ""
        ' Entry 0 holds the number of list entries. Entries 1 onward hold room indexes into
        ' gintPrnOptRoom, Room and InRoom2020, and their order sets the order of the menu and of
        ' the pages.
        For K = 1 To WKintPrnOptRoom(0).iNum
            intCol = WKintPrnOptRoom(K).iNum
            If gintPrnOptRoom(intCol).FLG = 1 Then
            intCount = intCount + 1
            ' Right("000" & n, 3) pads 7 to "007" and 12 to "012". From 1000 on, only the last
            ' three digits remain, so 1000 becomes "000", the menu page's name. Like the page
            ' loop below, this count includes only rooms whose FLG is
            ' 1.
            PrintLine(i, "<A href=""" & strFileGen & Right("000" & Trim(CStr(intCount)), 3) & "." & strFileExt & """ target=""mainA"">" & Trim(Room(intCol).strName) & "</A><br>")
            End If
        Next K
        PrintLine(i, "<br>")
        Print(i, "　<A href=""" & gstrHTMLHome & """target=""_top"">戻る</A><br><p>")
        PrintLine(i, "</font>")
        PrintLine(i, "</body>")
        PrintLine(i, "</html>")
        FileClose(i)
        On Error GoTo 0

        ' The counter restarts so the first room page again gets 001, matching the first menu
        ' link.
        intCount = 0
        xxout = ""

        Dim strPrintDATE(14) As String
        ' The loop variable i is reused here as a day index. It holds a file number again only
        ' once FreeFile is called for each room.
        For i = 1 To gintDay
            If gintPrintDATE = 1 Then
                strPrintDATE(i) = gstrPrintDATE(i)
            Else
                strPrintDATE(i) = fstrMoji(gstrDay(i), intLetters, 1)
            End If
        Next i

        Dim intTTWidth As Integer
        ' Each day column gets an equal share of 90 percent. For 5 days Int(90 / 5) = 18, and for
        ' 7 days Int(12.85) = 12, which leaves room for the 5 percent period column.
        intTTWidth = Int(90 / gintDay)

        Dim strADD(16) As String
        Dim strAND(16) As String
        Dim strSYU(16) As String
        Dim strSEN(16) As String
        Dim strDate As String
        Dim intWeek As Integer

        For K = 1 To WKintPrnOptRoom(0).iNum
            intCol = WKintPrnOptRoom(K).iNum
            If gintPrnOptRoom(intCol).FLG = 1 Then
                intCount = intCount + 1

                'ファイルのＯＰＥＮ
                strEE = strPath_ga & "\" & strFileGen & Right("000" & Trim(CStr(intCount)), 3) & "." & strFileExt
                i = FreeFile()
                On Error GoTo Err_Renamed
                FileOpen(i, strEE, OpenMode.Output)

                PrintLine(i, "<html>")
                PrintLine(i, "<head>")
                PrintLine(i, "<Title>＜教室の授業時間割＞</Title>")
                PrintLine(i, "</head>")
                PrintLine(i, "<body>")
                PrintLine(i, "<font size=""" & gstrHTMLSize & """>")
                'タイトルと授業時間割を表示する
                '教室コードを取得し、正式名称を取得する

                intACount = 0

                If gintRColorFlg = 1 Then
                    PrintLine(i, "<p>教室：　<font color=" & fstrRGBbColor(Room(intCol).lngColor) & ">" & Trim(Room(intCol).strName) & "</font><br>")
                Else
                    PrintLine(i, "<p>教室：　" & Trim(Room(intCol).strName) & "<br>")
                End If


                PrintLine(i, " ")
                PrintLine(i, "<table border width=""95%""; cellpadding = ""4"" > ")
                PrintLine(i, "<tr>")
                PrintLine(i, "<td width=""5%""> </td>")
                For j = 1 To gintDay
                    PrintLine(i, "<td width=""" & intTTWidth & "%""><font size=""" & gstrHTMLSize & """><center>" & Trim(strPrintDATE(j)) & "</center></font></td>")
                Next j
                PrintLine(i, "</tr>")
                For jj = 1 To gintHour

                    ' ReDim without Preserve gives fresh, empty arrays for each period row before
                    ' the day loop fills them.
                    ReDim strADD(16)
                    ReDim strAND(16)
                    ReDim strSYU(16)
                    ReDim strSEN(16)

                    For ii = 1 To gintDay

                        ' The day and period are folded into one number with a stride of 8, so day
                        ' 2, period 3 gives 1 * 8 + 3 = 11.
                        intWeek = (ii - 1) * 8 + jj

                        ' intACount counts the cells of this room whose IntNumZero is at least 1.
                        ' It is cleared again after the table.
                        If InRoom2020(intCol).DDHH(ii)(jj).IntNumZero >= 1 Then intACount = intACount + 1 '単位数があればＯＫ

                        ' Each helper gets the same cell, the room index and 2. The four strings
                        ' are collected for every day first, so the row can then be written in one
                        ' pass across the days.
                        strADD(ii) = fstrJSLH(InRoom2020(intCol).DDHH(ii)(jj), intCol, 2)
                        strSEN(ii) = fstrJSCH(InRoom2020(intCol).DDHH(ii)(jj), intCol, 2)
                        strSYU(ii) = fstrJSTH(InRoom2020(intCol).DDHH(ii)(jj), intCol, 2)
                        strAND(ii) = fstrJJSSH(InRoom2020(intCol).DDHH(ii)(jj), intCol, 2)

                    Next ii
                    PrintLine(i, "<tr>")
                    ' Each row opens with the period label taken from gstrHour.
                    PrintLine(i, "<td><font size=""" & gstrHTMLSize & """><center>" & Trim(gstrHour(jj)) & "</center></font></td>")

                    For j = 1 To gintDay


                        ' Print adds no line break, so the cell's opening tags and the chosen text
                        ' parts run together until PrintLine closes the cell.
                        Print(i, "<td><font size=""" & gstrHTMLSize & """>")

                        '科目名
                        If gintRHflg(1) > 0 Then Print(i, Trim(strADD(j)) & "<br>")
                        '講座名
                        If gintRHflg(2) > 0 Then Print(i, Trim(strSYU(j)) & "<br>")
                        '専門
                        If gintRHflg(4) > 0 Then Print(i, Trim(strSEN(j)) & "<br>")
                        '教員名
                        If gintRHflg(3) > 0 Then Print(i, Trim(strAND(j)))
                        PrintLine(i, "</font></td>")
                    Next j
                    PrintLine(i, "</tr>")

                Next jj

                PrintLine(i, "</table><p>")
                PrintLine(i, "<br><p>")
                intACount = 0

                PrintLine(i, "</font>")
                PrintLine(i, "</body>")
                PrintLine(i, "</html>")
                FileClose(i)
                On Error GoTo 0
                'HTML出力ここまで


            End If
        Next K

        ' The completion message appears only when GBolTextFile is True. All files are written
        ' either way.
        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If

        ' Leaving here keeps the normal path from falling into the handler below.
        Exit Sub

Err_Renamed: 
        ' The error number picks the message. Only the Retry answers in the retry cases go back to
        ' the failed statement; every other case falls through to the close below.
        Select Case Err().Number
            Case 53 ' ファイルが見つからない。
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' エラーメッセージを表示し中止する
            Case 55 'ファイルが使用中か、フォルダが無い。
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' エラーメッセージを表示し中止する
            Case 57 ' デバイス I/O エラー
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' エラーメッセージを表示し中止する
            Case 61 ' ディスクが一杯です。
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' エラーメッセージを表示し中止する
            Case 70 ' 書き込みが禁止されています。
                ' Choosing Retry runs the failed statement again. Choosing Cancel ends the routine.
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then Resume
            ' 処理を再開する
            Case 68, 71 ' デバイスが見つかりません。ドライブの準備ができていません。
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then Resume
            ' 処理を再開する
            Case 75, 76 ' パス名が無効です。
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' エラーメッセージを表示し中止する
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' エラーメッセージを表示し中止する
        End Select
        ' On Error GoTo -1 clears the active error, so that On Error Resume Next can take effect
        ' inside the handler. Any failure of the following close is then ignored.
        On Error GoTo -1
        On Error Resume Next
        ' The close uses the file number currently in i. After this the routine ends, so rooms
        ' later in the list get no page.
        FileClose(i)
    End Sub
End Module
