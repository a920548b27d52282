' Exports per-room timetables to comma-delimited text files. One routine writes the full
' timetable; the other writes only the slots where InRoom2020 and HnRoom2020 differ. Both get a
' target from fstrGetPathName and open it with FreeFile and FileOpen. For each room listed in
' WKintPrnOptRoom and flagged in gintPrnOptRoom, they write a name line, a day header, up to four
' rows per period and a total count. The four row texts per slot come from fstrJSL, fstrJSC,
' fstrJST and fstrJJSS, and gintRCflg decides their order; both routines share the same file-error
' handling and close the file on every exit path.
Option Strict Off
Option Explicit On

Imports IdeaAI2026
Partial Module prin

	
	'   授業時間を印字(教室)2020.05.14
	Sub prnRomKekaDispF()
		
		' Writes the full room timetable: every slot of every selected room gets its four texts,
		' whether or not it changed.
		Dim strPath As String
		Dim strFNAME As String
		Dim j As Integer
		Dim i, ii As Integer
		Dim k As Integer
		Dim intRoomNo As Integer
		Dim d As Integer
		' Index 0 is unused; slots 1 to 16 hold one day's text each, though only days 1 to 12 are
		' ever written to the file.
		Dim str2Hour(16) As String
		Dim str2Houru(16) As String
		Dim str2Houri(16) As String
		Dim str2Houro(16) As String
		Dim strTOUJITU() As String = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
		Dim ikou As Integer
		Dim intDayNo As Integer
		
		' An empty path means no target was chosen, so the sub returns before any file is opened
		' or any handler is set.
		strPath = fstrGetPathName(-8, "教室時間割.txt")
		
		If strPath = "" Then
			Exit Sub
		End If
		' intLetters is shared module state taken from gintCLetters, except that 6 is stored as
		' 99.
		intLetters = gintCLetters
		If gintCLetters = 6 Then
			intLetters = 99
		End If
		
		strFNAME = strPath
		
		j = FreeFile()
		' FileOpen and the writes up to FileClose run under this handler. Retry on errors 70, 68
		' and 71 resumes at the failed statement.
		On Error GoTo Err_Renamed
		FileOpen(j, strFNAME, OpenMode.Output)
		
		'タイトル印字
		WriteLine(j, "＜教室の授業時間割＞")
		
		'印刷対象データの読込
		If WKintPrnOptRoom(0).iNum > 0 Then
			' WKintPrnOptRoom(0).iNum holds the count, and entries 1 to that count hold room
			' numbers; a listed room is printed only if its gintPrnOptRoom flag is also 1.
			For ii = 1 To WKintPrnOptRoom(0).iNum
				intRoomNo = WKintPrnOptRoom(ii).iNum
				If gintPrnOptRoom(intRoomNo).FLG = 1 Then
					k = 0
					WriteLine(j, " ")
					WriteLine(j, "教室名", " " & Trim(Room(intRoomNo).strName))
					' Day headers come from gstrCSVDATE when gintCSVDATE is 1, otherwise from
					' gstrDay. Entries past gintDay stay empty, so the header line always has a
					' blank first field plus 12 day fields.
					For i = 1 To gintDay
						If gintCSVDATE = 1 Then
							strTOUJITU(i) = gstrCSVDATE(i)
						Else
							strTOUJITU(i) = gstrDay(i)
						End If
					Next i
					WriteLine(j, " ", strTOUJITU(1), strTOUJITU(2), strTOUJITU(3), strTOUJITU(4), strTOUJITU(5), strTOUJITU(6), strTOUJITU(7), strTOUJITU(8), strTOUJITU(9), strTOUJITU(10), strTOUJITU(11), strTOUJITU(12))
					For d = 1 To gintHour
						' Reset every period so text from the previous period never remains in a
						' day column that this period leaves unset.
						str2Hour = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
						str2Houru = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
						str2Houri = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
						str2Houro = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
						For intDayNo = 1 To gintDay
							ikou = (intDayNo - 1) * 8 + d
							' A slot counts toward the room total when IntNumZero is at least 1;
							' with 5 days each holding 2 such periods, k ends at 10.
							If InRoom2020(intRoomNo).DDHH(intDayNo)(d).IntNumZero >= 1 Then
								k = k + 1
							End If
							If InRoom2020(intRoomNo).DDHH(intDayNo)(d).IntNKJH_AR(1).intHOPT < 29 Or 1 Then
								str2Hour(intDayNo) = fstrJSL(InRoom2020(intRoomNo).DDHH(intDayNo)(d), intRoomNo, 2)
								str2Houru(intDayNo) = fstrJSC(InRoom2020(intRoomNo).DDHH(intDayNo)(d), intRoomNo, 2)
								str2Houri(intDayNo) = fstrJST(InRoom2020(intRoomNo).DDHH(intDayNo)(d), intRoomNo, 2)
								str2Houro(intDayNo) = fstrJJSS(InRoom2020(intRoomNo).DDHH(intDayNo)(d), intRoomNo, 2)
							End If
						Next intDayNo
						' Each gintRCflg entry gives the print position, 1 to 4, of one row text:
						' entry 1 for str2Hour, 2 for str2Houri, 4 for str2Houru, 3 for str2Houro.
						' With entries 1 to 4 set to 2, 1, 4, 3, the order is str2Houri, str2Hour,
						' str2Houro, str2Houru. A text whose entry lies outside 1 to 4 is never
						' printed, and two equal entries print both texts in that position.
						For i = 1 To 4
							If gintRCflg(1) = i Then
								If i = 1 Then
									' Write emits the first field without ending the record, so
									' the following WriteLine appends the 12 day fields to the
									' same line. Only the row in position 1 carries the hour
									' label; the others start with a blank field.
									Write(j, gstrHour(d))
								Else
									Write(j, " ")
								End If
								WriteLine(j, str2Hour(1), str2Hour(2), str2Hour(3), str2Hour(4), str2Hour(5), str2Hour(6), str2Hour(7), str2Hour(8), str2Hour(9), str2Hour(10), str2Hour(11), str2Hour(12))
							End If
							If gintRCflg(2) = i Then
								If i = 1 Then
									Write(j, gstrHour(d))
								Else
									Write(j, " ")
								End If
								WriteLine(j, str2Houri(1), str2Houri(2), str2Houri(3), str2Houri(4), str2Houri(5), str2Houri(6), str2Houri(7), str2Houri(8), str2Houri(9), str2Houri(10), str2Houri(11), str2Houri(12))
							End If
							If gintRCflg(4) = i Then
								If i = 1 Then
									Write(j, gstrHour(d))
								Else
									Write(j, " ")
								End If
								WriteLine(j, str2Houru(1), str2Houru(2), str2Houru(3), str2Houru(4), str2Houru(5), str2Houru(6), str2Houru(7), str2Houru(8), str2Houru(9), str2Houru(10), str2Houru(11), str2Houru(12))
							End If
							If gintRCflg(3) = i Then
								If i = 1 Then
									Write(j, gstrHour(d))
								Else
									Write(j, " ")
								End If
								WriteLine(j, str2Houro(1), str2Houro(2), str2Houro(3), str2Houro(4), str2Houro(5), str2Houro(6), str2Houro(7), str2Houro(8), str2Houro(9), str2Houro(10), str2Houro(11), str2Houro(12))
							End If
						Next i
					Next d
					' Written once per room after all periods; k is then cleared for the next
					' room.
					WriteLine(j, "合計時間", k, " 時間")
					k = 0
				End If
			Next ii
		End If
		' On success the file is closed before error handling is switched off, and the completion
		' message appears only when GBolTextFile is set.
		FileClose(j)
		On Error GoTo 0
		If GBolTextFile Then
			MessageBox.Show(mdi2020.Instance, printEnd, "終了")
		End If
		Exit Sub
Err_Renamed: 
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
				If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
					' Resume re-executes the statement that raised the error, so the prompt
					' repeats until the write succeeds or the user cancels.
					Resume
				End If
			' Retry is offered only for 70, 68 and 71. Every other code shows a message and leaves
			' the sub.
			Case 68, 71
				If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
					Resume
				End If
			Case 75, 76
				MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Case Else
				MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Select
		' GoTo -1 clears the active error so that Resume Next takes effect; the final FileClose
		' then cannot raise again, even if the file never opened.
		On Error GoTo -1
		On Error Resume Next
		FileClose(j)
	End Sub

	'   授業振替時間を印字(教室)2020.05.14
	Sub prnRomKekaDispCF()
		
		' Writes only changed slots. A cell is filled when fintCMPInHnDDHH returns nonzero for
		' that room, day and period, and every other cell stays blank. The title line is the same
		' as in the full export.
		Dim strPath As String
		Dim strFNAME As String
		Dim j As Integer
		Dim i, ii As Integer
		Dim k As Integer
		Dim intRoomNo As Integer
		Dim d As Integer
		Dim str2Hour(16) As String
		Dim str2Houru(16) As String
		Dim str2Houri(16) As String
		Dim str2Houro(16) As String
		Dim strTOUJITU() As String = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
		
		Dim lngpnt As Integer
		Dim ikou As Integer
		Dim intDayNo As Integer
		Dim intCMP As Integer
		' An empty path returns before any file is opened.
		strPath = fstrGetPathName(-8, "教室時間割振替分.txt")
		
		If strPath = "" Then
			Exit Sub
		End If
		intLetters = gintCLetters
		If gintCLetters = 6 Then
			intLetters = 99
		End If
		
		strFNAME = strPath
		
		j = FreeFile()
		On Error GoTo Err_Renamed
		FileOpen(j, strFNAME, OpenMode.Output)
		
		'タイトル印字
		WriteLine(j, "＜教室の授業時間割＞")
		
		'印刷対象データの読込
		If WKintPrnOptRoom(0).iNum > 0 Then
			' Room selection follows the same count-then-list layout and flag test as the full
			' export.
			For ii = 1 To WKintPrnOptRoom(0).iNum
				intRoomNo = WKintPrnOptRoom(ii).iNum
				If gintPrnOptRoom(intRoomNo).FLG = 1 Then
					k = 0
					WriteLine(j, " ")
					WriteLine(j, "教室名", " " & Trim(Room(intRoomNo).strName))
					For i = 1 To gintDay
						If gintCSVDATE = 1 Then
							strTOUJITU(i) = gstrCSVDATE(i)
						Else
							strTOUJITU(i) = gstrDay(i)
						End If
					Next i
					WriteLine(j, " ", strTOUJITU(1), strTOUJITU(2), strTOUJITU(3), strTOUJITU(4), strTOUJITU(5), strTOUJITU(6), strTOUJITU(7), strTOUJITU(8), strTOUJITU(9), strTOUJITU(10), strTOUJITU(11), strTOUJITU(12))
					For d = 1 To gintHour
						' Resetting matters here because most cells are left unset in a given
						' period.
						str2Hour = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
						str2Houru = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
						str2Houri = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
						str2Houro = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
						
						For intDayNo = 1 To gintDay
							ikou = (intDayNo - 1) * 8 + d
							' The total still counts every occupied slot in InRoom2020, not just
							' the changed ones.
							If InRoom2020(intRoomNo).DDHH(intDayNo)(d).IntNumZero >= 1 Then
								k = k + 1
							End If
							
							lngpnt = InRoom2020(intRoomNo).DDHH(intDayNo)(d).IntNKJH_AR(1).intNum
							
							i = InRoom2020(intRoomNo).DDHH(intDayNo)(d).IntNKJH_AR(1).intKnum
							
							' The comparison takes both room records plus the day and period, so a
							' mismatch in any compared part of that one slot marks it as changed.
							intCMP = fintCMPInHnDDHH(InRoom2020(intRoomNo), HnRoom2020(intRoomNo), intDayNo, d)
							If intCMP <> 0 Then
								str2Hour(intDayNo) = fstrJSL(InRoom2020(intRoomNo).DDHH(intDayNo)(d), intRoomNo, 2)
								str2Houru(intDayNo) = fstrJSC(InRoom2020(intRoomNo).DDHH(intDayNo)(d), intRoomNo, 2)
								str2Houri(intDayNo) = fstrJST(InRoom2020(intRoomNo).DDHH(intDayNo)(d), intRoomNo, 2)
								str2Houro(intDayNo) = fstrJJSS(InRoom2020(intRoomNo).DDHH(intDayNo)(d), intRoomNo, 2)
								' A slot that changed and is now empty in InRoom2020 shows sPH
								' followed by × in all four rows instead of the formatted text.
								If InRoom2020(intRoomNo).DDHH(intDayNo)(d).IntNumZero <= 0 Then
									'無
									str2Hour(intDayNo) = sPH & "×"
									str2Houru(intDayNo) = sPH & "×"
									str2Houri(intDayNo) = sPH & "×"
									str2Houro(intDayNo) = sPH & "×"
								End If
							End If
						Next intDayNo
						
						' Rows are ordered by gintRCflg exactly as in the full export, with the
						' hour label only on position 1.
						For i = 1 To 4
							If gintRCflg(1) = i Then
								If i = 1 Then
									Write(j, gstrHour(d))
								Else
									Write(j, " ")
								End If
								WriteLine(j, str2Hour(1), str2Hour(2), str2Hour(3), str2Hour(4), str2Hour(5), str2Hour(6), str2Hour(7), str2Hour(8), str2Hour(9), str2Hour(10), str2Hour(11), str2Hour(12))
							End If
							If gintRCflg(2) = i Then
								If i = 1 Then
									Write(j, gstrHour(d))
								Else
									Write(j, " ")
								End If
								WriteLine(j, str2Houri(1), str2Houri(2), str2Houri(3), str2Houri(4), str2Houri(5), str2Houri(6), str2Houri(7), str2Houri(8), str2Houri(9), str2Houri(10), str2Houri(11), str2Houri(12))
							End If
							If gintRCflg(4) = i Then
								If i = 1 Then
									Write(j, gstrHour(d))
								Else
									Write(j, " ")
								End If
								WriteLine(j, str2Houru(1), str2Houru(2), str2Houru(3), str2Houru(4), str2Houru(5), str2Houru(6), str2Houru(7), str2Houru(8), str2Houru(9), str2Houru(10), str2Houru(11), str2Houru(12))
							End If
							If gintRCflg(3) = i Then
								If i = 1 Then
									Write(j, gstrHour(d))
								Else
									Write(j, " ")
								End If
								WriteLine(j, str2Houro(1), str2Houro(2), str2Houro(3), str2Houro(4), str2Houro(5), str2Houro(6), str2Houro(7), str2Houro(8), str2Houro(9), str2Houro(10), str2Houro(11), str2Houro(12))
							End If
						Next i
					Next d
					' The total is written once per room and k is cleared afterwards.
					WriteLine(j, "合計時間", k, " 時間")
					k = 0
				End If
			Next ii
		End If
		' The completion message appears only when GBolTextFile is set.
		FileClose(j)
		On Error GoTo 0
		If GBolTextFile Then
			MessageBox.Show(mdi2020.Instance, printEnd, "終了")
		End If
		Exit Sub
Err_Renamed: 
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
				If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
					' Retry resumes at the failed statement; Cancel falls through to the cleanup
					' below.
					Resume
				End If
			Case 68, 71
				If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
					Resume
				End If
			Case 75, 76
				MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Case Else
				MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Select
		' Clears the active error so the closing FileClose runs under Resume Next and cannot raise
		' again.
		On Error GoTo -1
		On Error Resume Next
		FileClose(j)
	End Sub
End Module
