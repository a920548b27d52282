' Writes the class timetables as an HTML file, to the path fstrGetPathName returns for
' ClassJikan.html, with one table per selected class. The sub walks the class order in
' WKintPrnOptClass and keeps only classes whose gintPrnOptClass entry has FLG = 1. It writes a
' link list at the top, then an anchored section and a day-by-hour table for each class, then a
' second link list at the bottom when more than ten entries were counted. Cell text comes from
' fstrJSLH, fstrJSTH, fstrJSRH and fstrJJSSH, and the gintCHflg switches pick which of them
' appear. File errors go to one handler that shows a message, offers a retry for some codes and
' closes the file.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Module prin
	
	Public Sub prnClsKekaDispH()
		Dim strFname As String
		Dim intFileNo As Integer
		
		Dim intDay As Integer
		Dim intClsLoop As Integer
		Dim intClass As Integer
		Dim intSetColumn As Integer
		Dim intColumnCnt As Integer
		Dim strNowClass As String
		Dim intHed2ClassPageCnt As Integer
		
		Dim intKosuCnt As Integer
		Dim STRDAY(14) As String
        Dim strTANTOU() As String
        Dim strBIKOU() As String
        Dim strKAMOKU() As String
        Dim strROOM() As String
		Dim kNum As Integer
		Dim gL As Integer
		
		' An empty path from fstrGetPathName ends the sub before any file is opened.
		strFname = MainAndSub.fstrGetPathName(-16, "ClassJikan.html")
		If strFname = "" Then Exit Sub
		'データ印刷
		intLetters = gintLetters
		' intLetters is a module-level value passed to fstrMoji when day names are built; a
		' setting of 6 becomes 99 there.
		If gintLetters = 6 Then
			intLetters = 99
		End If
		
		intFileNo = FreeFile
        ' FileOpen and the writes up to FileClose are covered by this handler, which closes the
        ' file.
        On Error GoTo err_Renamed
		
		FileOpen(intFileNo, strFname, OpenMode.Output)
		
		PrintLine(intFileNo, "<html>")
		PrintLine(intFileNo, "<head>")
		PrintLine(intFileNo, "<Title>＜クラスの授業時間割＞</Title>")
		PrintLine(intFileNo, "</head>")
		PrintLine(intFileNo, "<body>")
		
		PrintLine(intFileNo, "<font size=""" & gstrHTMLSize & """>")
		PrintLine(intFileNo, "<A NAME=""TOP""></A>")
        ' Print rather than PrintLine leaves the heading line open, so the class links follow on
        ' the same output line.
        Print(intFileNo, "<p>＜クラスの授業時間割＞　<A href=""" & gstrHTMLHome & """>戻る</A><br>")
		
		'クラス名の表示
		intColumnCnt = 0
		strNowClass = ""
        ' Entry 0 holds the count, and entries 1 to count hold class indexes. This top list counts
        ' every entry, but links only those with FLG = 1.
        For kNum = 1 To WKintPrnOptClass(0).iNum
            intClass = WKintPrnOptClass(kNum).iNum
            intHed2ClassPageCnt = intHed2ClassPageCnt + 1
            If gintPrnOptClass(intClass).FLG <> 1 Then Continue For

            ' A new paragraph starts after ten links or when strZoku1 differs from the previous
            ' linked class, so classes that share strZoku1 stay together in rows of at most ten;
            ' twelve such classes give rows of 10 and 2.
            If intColumnCnt >= 10 Or strNowClass <> Class_Renamed(intClass).strZoku1 Then
                PrintLine(intFileNo, "<p>")
                intColumnCnt = 0
            End If
            intColumnCnt = intColumnCnt + 1
            strNowClass = Class_Renamed(intClass).strZoku1
            Print(intFileNo, "<A href=""#" & Trim(Class_Renamed(intClass).strName) & """>" & Trim(Class_Renamed(intClass).strName) & "</A>　")
        Next
		PrintLine(intFileNo, "<br>")
		
		' STRDAY has entries 0 to 14, so gintDay must not exceed 14. When gintPrintDATE is 1,
		' dates from gstrPrintDATE replace the day names.
		For intDay = 1 To gintDay
			If gintPrintDATE = 1 Then
				STRDAY(intDay) = gstrPrintDATE(intDay)
			Else
                STRDAY(intDay) = fstrMoji(gstrDay(intDay), intLetters, 1)
			End If
		Next intDay
		' The first column takes 5 percent for the hour labels, and 90 percent is split evenly
		' across the days: 6 days give Int(90 / 6) = 15 percent each, and 7 days give Int(12.857)
		' = 12.
		intSetColumn = Int(90 / gintDay)
		
        ReDim strTANTOU(16)
        ReDim strROOM(16)
        ReDim strBIKOU(16)
        ReDim strKAMOKU(16)
        For kNum = 1 To WKintPrnOptClass(0).iNum
            intClass = WKintPrnOptClass(kNum).iNum
            If gintPrnOptClass(intClass).FLG <> 1 Then GoTo CONTINUE1
			intKosuCnt = 0
			
			'クラスのＴＯＰへのリンクを作る
			If gintCColorFlg = 1 Then
				Print(intFileNo, "<p><A NAME=""" & Trim(Class_Renamed(intClass).strName) & """>クラス：　<font color=" & fstrRGBbColor(Class_Renamed(intClass).lngColor) & ">" & Trim(Class_Renamed(intClass).strName) & "</font></A> 　<A href=""#TOP"">TOPへ</A><br>　")
			Else
				PrintLine(intFileNo, "<p><A NAME=""" & Trim(Class_Renamed(intClass).strName) & """>クラス：　" & Trim(Class_Renamed(intClass).strName) & "</A> 　<A href=""#TOP"">TOPへ</A><br>")
			End If
			PrintLine(intFileNo, " ")
			
			PrintLine(intFileNo, "<table border width=""95%""; cellpadding = ""4"" > ")
			
			PrintLine(intFileNo, "<tr>")
			PrintLine(intFileNo, "<td width=""5%""> </td>")
			For intDay = 1 To gintDay
				PrintLine(intFileNo, "<td width=""" & CStr(intSetColumn) & "%""><font size=""" & gstrHTMLSize & """><center>" & Trim(STRDAY(intDay)) & "</center></font></td>")
			Next intDay
			
			PrintLine(intFileNo, "</tr>")
			
            For intClsLoop = 1 To gintHour
				' Fresh 17-entry arrays (indexes 0 to 16) are built for each hour, so no text from
				' the previous hour carries into the next row; only indexes 1 to gintDay are
				' filled.
				strTANTOU = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
				strBIKOU = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
				strKAMOKU = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
				strROOM = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
				For intDay = 1 To gintDay
                    gL = (intDay - 1) * 8 + intClsLoop
                    If InClass2020(intClass).DDHH(intDay)(intClsLoop).IntNumZero >= 1 Then
                        intKosuCnt = intKosuCnt + 1
                    End If
                    ' All four helpers receive the same DDHH(day)(hour) slot of InClass2020 for
                    ' this class, with 1 as the last argument, and each returns one of the texts
                    ' the cell can show.
                    strTANTOU(intDay) = fstrJSLH(InClass2020(intClass).DDHH(intDay)(intClsLoop), intClass, 1)
                    strKAMOKU(intDay) = fstrJSTH(InClass2020(intClass).DDHH(intDay)(intClsLoop), intClass, 1)
                    strROOM(intDay) = fstrJSRH(InClass2020(intClass).DDHH(intDay)(intClsLoop), intClass, 1)
                    strBIKOU(intDay) = fstrJJSSH(InClass2020(intClass).DDHH(intDay)(intClsLoop), intClass, 1)
                Next intDay
				PrintLine(intFileNo, "<tr>")
				PrintLine(intFileNo, "<td><font size=""" & gstrHTMLSize & """><center>" & Trim(gstrHour(intClsLoop)) & "</center></font></td>")
				For intDay = 1 To gintDay
					Print(intFileNo, "<td><font size=""" & gstrHTMLSize & """>")
                    ' The switches are checked in the order 1, 2, 4, 3, so the fstrJSRH text comes
                    ' before the fstrJJSSH text. Each part except the last is followed by <br>,
                    ' and a cell with all switches off stays empty.
                    If gintCHflg(1) > 0 Then Print(intFileNo, Trim(strTANTOU(intDay)) & "<br>")
                    If gintCHflg(2) > 0 Then Print(intFileNo, Trim(strKAMOKU(intDay)) & "<br>")
                    If gintCHflg(4) > 0 Then Print(intFileNo, Trim(strROOM(intDay)) & "<br>")
                    If gintCHflg(3) > 0 Then Print(intFileNo, Trim(strBIKOU(intDay)))
					PrintLine(intFileNo, "</font></td>")
				Next intDay
				PrintLine(intFileNo, "</tr>")
			Next intClsLoop
			
			PrintLine(intFileNo, "</table><p>")
			
			PrintLine(intFileNo, "<br><p>")
			intKosuCnt = 0
CONTINUE1: 
		Next kNum
		
        Dim WKclassNum As Integer
        ' The bottom list repeats the top one only when more than ten entries were counted, and
        ' that count includes entries without FLG = 1.
        If intHed2ClassPageCnt > 10 Then
            intColumnCnt = 0
            strNowClass = ""
            For kNum = 1 To WKintPrnOptClass(0).iNum
                WKclassNum = WKintPrnOptClass(kNum).iNum
                If gintPrnOptClass(WKclassNum).FLG <> 1 Then GoTo Cont
                If intColumnCnt >= 10 Or strNowClass <> Class_Renamed(WKclassNum).strZoku1 Then
                    PrintLine(intFileNo, "<p>")
                    intColumnCnt = 0
                End If
                intColumnCnt = intColumnCnt + 1
                strNowClass = Class_Renamed(WKclassNum).strZoku1
                Print(intFileNo, "<A href=""#" & Trim(Class_Renamed(WKclassNum).strName) & """>" & Trim(Class_Renamed(WKclassNum).strName) & "</A>　")
Cont:
            Next
            PrintLine(intFileNo, "<br>")
        End If

        PrintLine(intFileNo, "</font>")
		PrintLine(intFileNo, "</body>")
		PrintLine(intFileNo, "</html>")
		
		' The file is closed and the handler is switched off before the message box, so an error
		' in the message is not reported as a write error.
		FileClose(intFileNo)
        On Error GoTo 0
		
		' The completion message is shown only when GBolTextFile is set.
		If GBolTextFile Then
            Call MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If

        Exit Sub

err_Renamed:
        ' Err.Number picks the message: 53 file not found, 55 file in use or folder missing, 57
        ' device I/O error, 61 disk full, 75 and 76 invalid path, and any other code a general
        ' save error; only 70, 68 and 71 offer Retry.
        Select Case Err.Number
            Case 53
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 55
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 57
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 61
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 70
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Retry Then 'やり直し
                    ' Resume runs the failed statement again. Cancel, like every other case,
                    ' leaves the sub.
                    Resume
                End If
            Case 68, 71
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Retry Then 'やり直し
                    Resume
                End If
            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
        ' GoTo -1 clears the active error so that Resume Next takes effect. FileClose then closes
        ' a file that may still be open after a failed write, and any error it raises is ignored.
        On Error GoTo -1
        On Error Resume Next
        FileClose(intFileNo)
    End Sub
End Module
