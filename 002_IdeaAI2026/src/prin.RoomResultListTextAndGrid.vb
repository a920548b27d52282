' Produces the room timetable in two forms: a comma-separated text export written to a file chosen
' through fstrGetPathName, and the header of a printed or previewed room grid drawn on a
' PrintPageEventArgs page. Both lay out columns as day blocks of gintHour or gintPrnHmax slots.
' Each slot is labelled either with a band number from gintobiNum when gintOBIFLG is positive or
' with the hour name from gstrHour. They share module-level layout state such as gintDay,
' gintHour, gintLetters and the font set through SetPFont. The drawing method works out how many
' day blocks and rows fit on the current page before drawing the title, page number and labels.
Partial Module prin

	''' <summary>
	''' Writes a title line, a day-label row (skipped when band numbers are on) and a slot-label
	''' row, then up to four rows for each selected room; Write emits each value quoted and
	''' comma-separated, and WriteLine ends the record.
	''' </summary>
	Public Sub prnRomKekaRanF()
		Const intAA = -8
		Const k_CommandName = "教室一覧.txt"
		Dim strFile As String
		Dim intI As Integer
		Dim intA As Integer
		Dim intB As Integer
		Dim intC As Integer
		Dim intD As Integer
		Dim strD As String
		Dim intE As Integer
		Dim intClassNum As Integer
		Dim strCSV() As String
		Dim strC As String
		Dim strD2 As String
		Dim i50 As Integer

		strFile = fstrGetPathName(intAA, k_CommandName)

        If strFile = "" Then
            Exit Sub
        End If

        ' intLetters is not declared in this method; it takes gintCLetters, except that 6 becomes
        ' 99.
        intLetters = gintCLetters
		If gintCLetters = 6 Then
			intLetters = 99
		End If
		'------------------------------------------------------------
		'プリントファイルオープン（一覧用）
		'------------------------------------------------------------
		strD = strFile
		intI = FreeFile()
		' The error trap covers the open and the writes. Resume runs the failed statement again.
		On Error GoTo Err_Renamed
		FileOpen(intI, strD, OpenMode.Output)

		WriteLine(intI, "＜教室の授業時間割一覧＞")


		' The array literal below replaces the ReDim with 256 elements (indices 0 to 255), so the
		' day labels stay in range only while gintDay*gintHour is at most 255.
		ReDim strCSV(255)
		strCSV = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

		' Each day label goes into the first slot of its day block: with gintHour = 6, day 2 lands
		' at index 7, and indices 8 to 12 stay empty.
		For intA = 1 To gintDay
			If gintCSVDATE = 1 Then
				strCSV((intA - 1) * gintHour + 1) = gstrCSVDATE(intA)
			Else
				strCSV((intA - 1) * gintHour + 1) = gstrDay(intA)
			End If
		Next


		If gintOBIFLG <= 0 Then
			' The leading blank fills the room-name column so the labels line up with the slot
			' cells in the room rows.
			Write(intI, " ")
			'CSVフォーマット出力

			For intA = 1 To (gintDay * gintHour)
				Write(intI, strCSV(intA))
			Next

			WriteLine(intI, "")
		End If

		strCSV = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
			"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}


		Write(intI, " ")
		For intA = 1 To gintDay
			For intB = 1 To gintHour
				'＊＊＊２００８／１１／１９＊＊＊＊＊（前）

				If gintOBIFLG > 0 Then
					' A band number of zero or less is written as a single blank, so every slot
					' still gets a field.
					i50 = gintobiNum(intA, intB)
					If i50 > 0 Then
						Write(intI, CStr(i50))
					Else
						Write(intI, " ")
					End If
				Else

					Write(intI, gstrHour(intB))

				End If

			Next
		Next

		WriteLine(intI, "")

		'---------------------------------------------
		'教室分ループ
		'---------------------------------------------
		If WKintPrnOptRoom(0).iNum > 0 Then
			' Entry 0 of WKintPrnOptRoom holds the count, and entries 1 onward hold indexes into
			' Room and InRoom2020.
			For intC = 1 To WKintPrnOptRoom(0).iNum
				intClassNum = WKintPrnOptRoom(intC).iNum
				' intA is the row position 1 to 4, and each item kind is written when its
				' gintRCflg entry equals that position, so row order follows the flag values. A
				' kind whose flag lies outside 1 to 4 gets no row, and kinds sharing a position
				' come out in the order 1, 2, 4, 3.
				For intA = 1 To 4
					If gintRCflg(1) = intA Then

                        ' Only the row at position 1 carries the room name, so if no kind sits at
                        ' position 1 the name is not written at all.
                        If intA = 1 Then
							Write(intI, sPH & Trim(Room(intClassNum).strName))
						Else
							Write(intI, sPH)
						End If
						' *** 2010/01/08
						For intD = 1 To gintDay
							For intE = 1 To gintHour
                                ' Each slot is formatted per kind by fstrJSL, fstrJST, fstrJSC or
                                ' fstrJJSS, given the room index and 2, then trimmed and prefixed
                                ' with sPH.
                                strC = fstrJSL(InRoom2020(intClassNum).DDHH(intD)(intE), intClassNum, 2)
								Write(intI, sPH & Trim(strC))
							Next
						Next


						' *** 2010/01/08

						WriteLine(intI, "")

					End If

					If gintRCflg(2) = intA Then
                        If intA = 1 Then
							Write(intI, sPH & Trim(Room(intClassNum).strName))
						Else
							Write(intI, sPH)
						End If
						' *** 2010/01/08
						For intD = 1 To gintDay
							For intE = 1 To gintHour
                                strC = fstrJST(InRoom2020(intClassNum).DDHH(intD)(intE), intClassNum, 2)
								Write(intI, sPH & Trim(strC))
							Next
						Next


						' *** 2010/01/08

						WriteLine(intI, "")

					End If

					If gintRCflg(4) = intA Then
                        If intA = 1 Then
							Write(intI, sPH & Trim(Room(intClassNum).strName))
						Else
							Write(intI, sPH)
						End If

						' *** 2010/01/08
						For intD = 1 To gintDay
							For intE = 1 To gintHour
                                strC = fstrJSC(InRoom2020(intClassNum).DDHH(intD)(intE), intClassNum, 2)
								Write(intI, sPH & Trim(strC))
							Next
						Next


						' *** 2010/01/08

						WriteLine(intI, "")

					End If

					If gintRCflg(3) = intA Then
                        If intA = 1 Then
							Write(intI, sPH & Trim(Room(intClassNum).strName))
						Else
							Write(intI, sPH)
						End If

						' *** 2010/01/08
						For intD = 1 To gintDay
							For intE = 1 To gintHour

                                strD2 = fstrJJSS(InRoom2020(intClassNum).DDHH(intD)(intE), intClassNum, 2)
								Write(intI, sPH & Trim(strD2))
							Next
						Next

						' *** 2010/01/08

						WriteLine(intI, "")

					End If


				Next

			Next


		End If

		' The close sits before On Error GoTo 0, so a failure while closing still reaches the
		' handler.
		FileClose(intI)
		On Error GoTo 0

        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, printEnd, "終了")
        End If

        Exit Sub
Err_Renamed:
		Select Case Err.Number
			Case 53 '該当するファイルなし
				MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Case 55 '既に開かれているファイルです
				MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Case 57 'デバイスI/Oエラー
				MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Case 61 'ディスクの空き容量が不足
				MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Case 70 '書き込みエラー
				' Choosing Retry runs the failing statement again; Cancel falls through to the
				' cleanup below.
				If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
					Resume
				End If
			Case 68, 71
				If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
					Resume
				End If
			Case 75, 76 '不正なパス名かフォルダ
				MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Case Else
				MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Select
		' GoTo -1 clears the active error so that Resume Next can take effect, letting FileClose
		' fail quietly if the file never opened.
		On Error GoTo -1
		On Error Resume Next
		FileClose(intI)
	End Sub



	'<方向>　　　：　I/O,Out,In　　　　　　ByVal,ByRef
	'<説明>　　　：　当プログラム専用
	'<機能>　　　：　プリントプレビュー表示
	Public Sub prnRomKekaRanM(ByRef PPEV As System.Drawing.Printing.PrintPageEventArgs, ByRef Youbi As Integer, ByRef iNum As Integer)


		' Draws the page header of the room grid: the frame via SenDraw3, the title, page number,
		' day labels, the room-name heading and the slot labels. Youbi is the first day on the
		' page, and iNum is the item count split into pages of gintPageClsSu rows.
		Dim GPicture As Graphics
		Dim intI As Integer
		Dim intJ As Integer
		Dim intL As Integer
		GPicture = PPEV.Graphics

		Dim intI50 As Integer

		Dim intRPCNT As Integer
		Dim intDAY As Integer


		Dim intPosPrint As Integer




		Dim intJJJ As Integer


		Dim sPHN As Integer


		For intI = 1 To 4
			' A True comparison is -1 in Visual Basic, so subtracting it counts the positive
			' gintRPflg entries; that count sets the cell height and the header depth.
			intRPCNT = intRPCNT - (gintRPflg(intI) > 0)
		Next

		' Days per page is the smaller of gintPageYobiSu and gintDay.
		If gintPageYobiSu > gintDay Then
			intPosPrint = gintDay
		Else
			intPosPrint = gintPageYobiSu
		End If

		intDAY = iNum

		' Ceiling division: 25 items at 10 per page gives Int(2.5) = 2, plus 1 for the remainder,
		' so there are 3 pages per day group.
		sPHN = (Int(intDAY / gintPageClsSu) - (intDAY Mod gintPageClsSu > 0))


		' Rows on this page: all items when they fit on one page, otherwise a full page except on
		' every sPHN-th page, which gets the remainder. With 25 items at 10 per page, pages 1, 2,
		' 4 and 5 get 10 rows, and pages 3 and 6 get 5.
		If gintPageClsSu > intDAY Then
			intJJJ = intDAY
		ElseIf gintPrintPage Mod sPHN <> 0 Then
			intJJJ = gintPageClsSu
		Else
			intJJJ = intDAY Mod gintPageClsSu
			If intJJJ = 0 Then
				intJJJ = gintPageClsSu
			End If
		End If


		' The cell width gintzahyoX*gintLetters+2 passed here is the same width the label X
		' formulas below use, so changing one means changing both.
		SenDraw3(PPEV, kaishiSNG.Width, kaishiSNG.Height + gintzahyoX * 2, gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * intRPCNT + 2, intPosPrint, intJJJ)

		'Print ヘッダ出力
		PrintXY.X = gintzahyoX * 2
		PrintXY.Y = 0
		PrintXY += kaishiSNG + PrintBSSize
		gBakFontSize = PFont.Size
		' *** 2010/01/07
		'タイトルの文字が長い場合にフォントサイズを縮小
		While PFont.Size * (Len(gstrTitles) + 12) * 1 > PPEV.PageBounds.Width * 0.8
            SetPFont(New Font(PFont.FontFamily, PFont.Size * 0.8F, PFont.Style))
        End While
            gHEADFontSize = PFont.Size

            ' With gintNNoPage zero the prefixed title is drawn; otherwise the bare title is drawn
            ' only when gintNNoPageN is nonzero.
            If gintNNoPage = 0 Then


                GPicture.DrawString("＜教室の授業一覧＞  " & gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)


            ElseIf (gintNNoPage <> 0 And gintNNoPageN <> 0) Then


                GPicture.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)


            End If

            ' The left margin is scaled by 0.254, and the page number sits four-fifths of the way
            ' across the width that remains beyond it.
            PrintXY.X = CSng((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 5 * 4 + PPEV.PageSettings.Margins.Left * 0.254)
            PrintXY.Y = 0
            PrintXY += kaishiSNG + PrintBSSize

            If GBolPrinter = True Then         'プリンタ
                If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                    GPicture.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
            Else                                ' ***プレビュー
                If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then
                    GPicture.DrawString(gintPrintPage & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
                End If
            End If
            ' Restores the size saved before the title shrink, so the reduction does not carry
            ' over into the labels.
            SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
            intI = 0

            If gintOBIFLG <= 0 Then
                For intJ = Youbi To Youbi + intPosPrint - 1
                    If intJ > gintDay Then
                        Exit For
                    End If
                    ' Day labels step one whole day block apart: with cell width 50 and gintHour 6
                    ' they sit at 175 and 475 before the page origin is added.
                    PrintXY.X = intI * (gintzahyoX * gintLetters + 2.0!) * gintHour + (gintzahyoX * gintLetters + 2.0!) * (gintHour + 1) / 2
                    PrintXY.Y = gintzahyoY

                    PrintXY += kaishiSNG + PrintBSSize
                    intI = intI + 1

                    sYoubiDateM(GPicture, intJ)
                Next

            End If

            PrintXY.X = PPen.Width
            ' With more than one positive gintRPflg entry the header is three gintzahyoY rows
            ' deep, otherwise two.
            If intRPCNT > 1 Then
                PrintXY.Y = gintzahyoY * 3 + (PPen.Width * 2)
            Else
                PrintXY.Y = gintzahyoY * 2 + (PPen.Width * 2)
            End If
            PrintXY += kaishiSNG + PrintBSSize

            ' The heading is drawn only when gintLetters exceeds 2, and a full-width blank stands
            ' in when gintNNoPageT hides it.
            If gintLetters > 2 Then
                SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
                If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then

                    GPicture.DrawString("教室名", PFont, PBrush, PrintXY.X, PrintXY.Y)

                Else

                    GPicture.DrawString("　　　", PFont, PBrush, PrintXY.X, PrintXY.Y)

                End If
                SetPFont(New Font(PFont.FontFamily, gBakFontSize, PFont.Style))
            End If

            For intJ = 1 To intPosPrint


                For intL = 1 To gintPrnHmax

                    ' Slot labels use gintPrnHmax slots per day: with cell width 50, gintPrnHmax 6
                    ' and gintzahyoX 10, day 1 slot 1 sits at 0 + 75 + 1 - 5 = 71.
                    PrintXY.X = (intJ - 1) * (gintzahyoX * gintLetters + 2.0!) * gintPrnHmax + (gintzahyoX * gintLetters + 2.0!) * (intL + 0.5) + 1 - gintzahyoX / 2
                    If intRPCNT > 1 Then
                        PrintXY.Y = gintzahyoY * 3 + (PPen.Width * 2)
                    Else
                        PrintXY.Y = gintzahyoY * 2 + (PPen.Width * 2)
                    End If
                    PrintXY += kaishiSNG + PrintBSSize

                    If gintOBIFLG > 0 Then
                        ' Band numbers are skipped for days past gintDay, while hour names are
                        ' drawn in every column regardless.
                        If (Youbi + intJ - 1) <= gintDay Then
                            intI50 = gintobiNum(Youbi + intJ - 1, intL)
                            If intI50 > 0 Then
                                GPicture.DrawString(intI50, PFont, PBrush, PrintXY.X, PrintXY.Y)
                            End If
                        End If
                    Else
                        GPicture.DrawString(Trim(gstrHour(intL)), PFont, PBrush, PrintXY.X, PrintXY.Y)
                    End If
                Next
            Next


    End Sub

End Module
