' Writes a class timetable as a set of linked HTML files: a frameset page at the chosen path, a
' menu page whose name ends in 000, and one timetable page for each selected class, numbered from
' 001. The frameset puts the menu on the left and loads pages into the right frame. Menu links and
' page files share the same counter, so both loops must pick the same classes in the same order.
' Each cell's text comes from four formatting helpers called for one day and period slot, and
' display flags decide which of them appear. Any file error jumps to one handler that reports it,
' may retry, and closes the open handle.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Partial Module prin

    ''	追加	2007/11/27

#Region "クラス表の授業時間割"
    Public Sub prnClsKekaDispHFr()
        Dim strPath As String
        Dim strFile As String
        Dim strFilename As String
        Dim ii As Integer
        Dim j, k As Integer
        Dim Filename As String
        Dim S1 As String
        Dim WKstrExt As String
        Dim Wkstr() As String
        Dim Z As Object
        Dim WKintUB As Integer
        Dim K4 As Integer
        Dim K5 As Integer
        Dim i1 As Integer
        Dim j1 As Integer
        Dim i As Integer
        Dim jj As Integer
        Dim WKintW As Integer
        Dim WKintWI As Integer
        Dim WKstrS6() As String
        ' こまあみ追加2018
        Dim WKstrS7() As String
        ' こまあみ追加2018
        Dim WKstrS1 As String
        Dim WKstrS() As String
        ' こまあみ追加2018
        Dim WKstrSS() As String
        Dim KAMOKU As String = "ClassJikan.html"
        strPath = fstrGetPathName(-16, KAMOKU)
        ' An empty path from fstrGetPathName ends the routine before any file is opened or
        ' written.
        If strPath = vbNullString Then
            Exit Sub
        End If
        Call SeparatePathAndFileName(strPath, strFile, strFilename)

        ' Splitting on dots takes the text before the first dot as the base and the text after the
        ' last dot as the extension. For ClassJikan.html this gives ClassJikan and html, so the
        ' pages become ClassJikan000.html, ClassJikan001.html and so on. A name with no dot gives
        ' the whole name for both parts.
        Z = Split(strFilename, ".", 100, CompareMethod.Text)
        WKintUB = UBound(Z)
        WKstrS1 = CType(Z(0), String)
        WKstrExt = CType(Z(WKintUB), String)

        ' A letter setting of 6 is replaced by 99 before it is passed to fstrMoji for the day
        ' labels; any other value passes through unchanged.
        intLetters = gintLetters
        If gintLetters = 6 Then
            intLetters = 99
        End If

        ' The frameset is written to the exact chosen path, while the menu and class pages are
        ' built from the folder part plus the base name.
        Filename = strPath

        j = FreeFile()

        On Error GoTo ErrTrap
        FileOpen(j, Filename, OpenMode.Output)
        ' The handler stays on for the frameset, the menu page and the class pages.
        'フレームセットファイル
        PrintLine(j, "<html>")
        PrintLine(j, "<head>")
        PrintLine(j, "<Title>＜クラスの授業時間割＞</Title>")
        PrintLine(j, "</head>")

        PrintLine(j, "<frameset cols=""15%,*"" framespacing=""1"" border=""1"" frameborder=""2"" > ")

        PrintLine(j, "  <frame name=""menu"" target=""mainA"" src=""" & WKstrS1 & "000." & WKstrExt & """scrolling=""auto"" > ")
        ' The right frame first shows page 001, the first selected class, and menu links load into
        ' it through the frame name mainA.
        PrintLine(j, "  <frame name=""mainA"" target=""_self"" src=""" & WKstrS1 & "001." & WKstrExt & """scrolling=""auto"" > ")
        PrintLine(j, "</frameset>")
        PrintLine(j, "</html>")

        FileClose(j)

        Filename = strFile & "\" & WKstrS1 & "000." & WKstrExt


        j = FreeFile()

        On Error GoTo ErrTrap
        FileOpen(j, Filename, OpenMode.Output)

        PrintLine(j, "<html>")
        PrintLine(j, "<head>")
        PrintLine(j, "<Title>＜クラスの授業時間割＞</Title>")
        PrintLine(j, "</head>")
        PrintLine(j, "<body>")

        PrintLine(j, "<font size=""" & gstrHTMLSize & """>")


        PrintLine(j, "<p>" & "＜クラスの授業時間割＞" & "<br></p>")

        Print(j, "　<A href=""" & gstrHTMLHome & """target=""_top"">戻る</A><br><p>")


        k = 0
        S1 = ""

        ' Element 0 of WKintPrnOptClass holds the entry count, and each later entry's iNum is a
        ' class index. Only classes whose gintPrnOptClass flag is 1 get a link, and k counts just
        ' those.
        For i1 = 1 To WKintPrnOptClass(0).iNum

            WKintW = WKintPrnOptClass(i1).iNum

            If gintPrnOptClass(WKintW).FLG = 1 Then
            k = k + 1

            ' Link numbers are the counter padded to three digits, so k = 7 gives 007.
            PrintLine(j, "<A href=""" & WKstrS1 & Microsoft.VisualBasic.Right("000" & Trim(CStr(k)), 3) & "." & WKstrExt & """ target=""mainA"">" & Microsoft.VisualBasic.Trim(Class_Renamed(WKintW).strName) & "</A><br>")
            End If

        Next i1

        PrintLine(j, "<br>")

        Print(j, "　<A href=""" & gstrHTMLHome & """target=""_top"">戻る</A><br><p>")
        PrintLine(j, "</font>")
        PrintLine(j, "</body>")
        PrintLine(j, "</html>")

        FileClose(j)
        ' Resetting k lets the page loop below repeat the menu's numbering, so link 007 opens the
        ' page of the seventh selected class.
        k = 0
        S1 = ""

        ' Day labels are 1-based and slot 0 stays empty. When gintPrintDATE is 1 the printed dates
        ' are used; otherwise the day names are shortened by fstrMoji.
        Wkstr = New String(14) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

        For ii = 1 To gintDay
            If gintPrintDATE = 1 Then
                Wkstr(ii) = gstrPrintDATE(ii)
            Else
                Wkstr(ii) = fstrMoji(gstrDay(ii), intLetters, 1)
            End If
        Next ii


        ' Each day column gets an equal share of 90 percent, and the period column takes 5
        ' percent. For 6 days, Int(90 / 6) = 15, giving 5 + 6 × 15 = 95. For 7 days, Int(12.85...)
        ' = 12, so rounding down keeps the total at or under 95.
        K4 = Int(90 / gintDay)
        ReDim WKstrS6(16)
        ReDim WKstrS7(16)
        ReDim WKstrS(16)
        ReDim WKstrSS(16)
        For i1 = 1 To WKintPrnOptClass(0).iNum

            WKintW = WKintPrnOptClass(i1).iNum

            If gintPrnOptClass(WKintW).FLG = 1 Then
                k = k + 1
                Filename = strFile & "\" & WKstrS1 & Microsoft.VisualBasic.Right("000" & Trim(CStr(k)), 3) & "." & WKstrExt

                j = FreeFile()

                On Error GoTo ErrTrap
                FileOpen(j, Filename, OpenMode.Output)

                PrintLine(j, "<html>")
                PrintLine(j, "<head>")
                PrintLine(j, "<Title>＜クラスの授業時間割＞</Title>")
                PrintLine(j, "</head>")
                PrintLine(j, "<body>")

                PrintLine(j, "<font size=""" & gstrHTMLSize & """>")

                K5 = 0
                ' When gintCColorFlg is 1, the class name is wrapped in a font tag coloured from
                ' the class's lngColor through fstrRGBbColor.
                If gintCColorFlg = 1 Then
                    PrintLine(j, "<p>クラス：　<font color=" & fstrRGBbColor(Class_Renamed(WKintW).lngColor) & ">" & Microsoft.VisualBasic.Trim(Class_Renamed(WKintW).strName) & "</font><br>")
                Else
                    PrintLine(j, "<p>クラス：　" & Microsoft.VisualBasic.Trim(Class_Renamed(WKintW).strName) & "<br>")
                End If
                PrintLine(j, " ")

                PrintLine(j, "<table border width=""95%""; cellpadding = ""4"" > ")

                PrintLine(j, "<tr>")

                PrintLine(j, "<td width=""5%""> </td>")
                For j1 = 1 To gintDay
                    PrintLine(j, "<td width=""" & K4 & "%""><font size=""" & gstrHTMLSize & """><center>" & Microsoft.VisualBasic.Trim(Wkstr(j1)) & "</center></font></td>")
                Next j1

                PrintLine(j, "</tr>")
                For jj = 1 To gintHour
                    ' All four per-day arrays are recreated for every period, so a cell never
                    ' carries text over from the previous row.
                    WKstrS6 = New String(16) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    WKstrSS = New String(16) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}      ' こまあみ追加2018
                    WKstrS7 = New String(16) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}      ' こまあみ追加2018
                    WKstrS = New String(16) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    ' こまあみ修正2018
                    For i = 1 To gintDay

                        WKintWI = (i - 1) * 8 + jj

                        If InClass2020(WKintW).DDHH(i)(jj).IntNumZero >= 1 Then
                            K5 = K5 + 1
                        End If
                        ' The four helpers each format the same day and period slot of this class,
                        ' giving up to four text lines per cell.
                        WKstrS6(i) = fstrJSLH(InClass2020(WKintW).DDHH(i)(jj), WKintW, 1)
                        ' こまあみ追加2018
                        WKstrS7(i) = fstrJSTH(InClass2020(WKintW).DDHH(i)(jj), WKintW, 1)
                        ' こまあみ追加2018
                        WKstrS(i) = fstrJSRH(InClass2020(WKintW).DDHH(i)(jj), WKintW, 1)
                        WKstrSS(i) = fstrJJSSH(InClass2020(WKintW).DDHH(i)(jj), WKintW, 1)
                    Next i
                    ' こまあみ追加2018
                    PrintLine(j, "<tr>")
                    PrintLine(j, "<td><font size=""" & gstrHTMLSize & """><center>" & Microsoft.VisualBasic.Trim(gstrHour(jj)) & "</center></font></td>")

                    ' gintCHflg chooses the lines in this order: flag 1 prints the fstrJSLH text,
                    ' 2 the fstrJSTH text, 4 the fstrJSRH text and 3 the fstrJJSSH text, the last
                    ' with no trailing break. Print writes without a newline, so the cell stays on
                    ' one output line until PrintLine closes it.
                    For j1 = 1 To gintDay
                        Print(j, "<td><font size=""" & gstrHTMLSize & """>")
                        If gintCHflg(1) > 0 Then Print(j, Microsoft.VisualBasic.Trim(WKstrS6(j1)) & "<br>")
                        ' こまあみ追加2018
                        If gintCHflg(2) > 0 Then Print(j, Microsoft.VisualBasic.Trim(WKstrS7(j1)) & "<br>")
                        If gintCHflg(4) > 0 Then Print(j, Microsoft.VisualBasic.Trim(WKstrS(j1)) & "<br>")
                        If gintCHflg(3) > 0 Then Print(j, Microsoft.VisualBasic.Trim(WKstrSS(j1)))
                        PrintLine(j, "</font></td>")

                    Next j1

                    PrintLine(j, "</tr>")


                Next jj

                PrintLine(j, "</table><p>")

                PrintLine(j, "<br><p>")


                K5 = 0
                PrintLine(j, "</font>")
                PrintLine(j, "</body>")
                PrintLine(j, "</html>")
                FileClose(j)
            End If

        Next i1

        ' The completion message appears only when GBolTextFile is True and only on the normal
        ' path, because the error handler ends the Sub without reaching this point.
        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If

        Exit Sub
ErrTrap:
        ' Err.Number values are standard Visual Basic runtime file errors, each mapped to a
        ' Japanese message. Once an error reaches here, no further pages are written.
        Select Case Err.Number
            Case 53
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 68, 71
                If (System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry) Then
                    ' Resume re-runs the statement that failed, so Retry attempts the same open or
                    ' write again, while Cancel falls through to cleanup.
                    Resume
                End If
            Case 70
                If (System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry) Then
                    Resume
                End If
            Case 75, 76
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' On Error GoTo -1 clears the active error so a new handler can take effect. Resume Next
        ' then lets FileClose run even if handle j was never opened or is already closed.
        On Error GoTo -1
        On Error Resume Next
        FileClose(j)
    End Sub
#End Region

End Module
