' Draws the class timetables selected in WKintPrnOptClass onto one print page, one block per
' class, placing each block with FprnDispPage and sizing it from shared layout globals
' (gintzahyoX, gintzahyoY, gintLetters) that prnJIKANSize and SPrnDispSize set first. Each block
' has a header, a grid of days by hours and a total line, and every cell is split into one sub-row
' per field enabled in gintCPflg. A slot's contents are drawn only when fintCMPInHnDDHH returns
' nonzero when comparing InClass2020 with HnClass2020 for that slot. The hour total counts every
' slot whose IntNumZero is at least 1. The routine reads and replaces the module-wide PFont and
' PBrush as it goes, and a runtime error lets the user retry the failing statement.
Option Strict Off
Option Explicit On
Imports IdeaAI2026
Imports VB = Microsoft.VisualBasic
Partial Module prin2
	Public Sub prnClsKekaDispC(ByRef PPEV As Printing.PrintPageEventArgs, ByRef ViewPage As Integer) ' Vien printerへ個人別時間割を描く（一画面）
		'表示においても共通に使うシート
		
		Dim MyGraph As System.Drawing.Graphics
		MyGraph = PPEV.Graphics()
		' The handler is armed only after the Graphics object is fetched, so an error in that
		' first call is not routed to the retry dialog.
		On Error GoTo ErrHandler
		Dim Pxx As Single
		Dim X1A, Y1A, X2A, Y2A As Integer
		Dim X1B As Integer
		Dim XA, YA As Integer
		Dim DD, HH As Integer
		Dim D, H, NN, CC, caramax, Ptotal, i As Integer
		Dim FString As String
		Dim PrintPos As Integer
		Dim PrintNext As Integer
		Dim PPN As Integer
		Dim Hcount As Integer
		Dim Szahyou As Integer
		Dim iJNum As Integer
		Dim iKNum As Integer
		Dim CMPflg As Integer

		'時間割印字
		Pxx = PFont.Size
		' Keeps the font object the routine started with, so the dispose step below never releases
		' the caller's font.
		Dim InFont As Font = PFont

		gintPrintPage = 1

		Dim CPcount As Integer
		CPcount = 0 ''－１揃った数
		For i = 1 To 4 ''###067
			' A VB comparison yields -1 when true, so subtracting it adds one for each field flag
			' above zero. For example, flags 1, 2, 0 and 3 give a CPcount of 3, which becomes the
			' number of sub-rows per cell.
			CPcount = CPcount - (gintCPflg(i) > 0)
		Next i

		If gintPageSizeFlg = 1 Then
			prnJIKANSize(CPcount, PPEV)
		Else
			gintIFontSize = gintRFontSize
		End If


		Szahyou = CPcount
		SPrnDispSize(PPEV, Szahyou, 2) '印刷サイズに応じた値を計算する2625

		YA = 0
		' XA holds the vertical origin despite its name, and it grows downward as the header rows
		' are placed.
		XA = PPEV.PageSettings.Margins.Top
		PrintPos = 0
		Hcount = 0
		If WKintPrnOptClass(0).iNum > 0 Then
			caramax = WKintPrnOptClass(0).iNum
			For NN = 1 To caramax
				CC = WKintPrnOptClass(NN).iNum
				'プロパティ配列で行う
				If FprnDispPage(PPEV, Szahyou, NN, YA, XA, X1A, PrintPos, Ptotal, PrintNext) = 0 Then
					Exit For
				End If
				MyGraph = PPEV.Graphics()
				PBrush = Brushes.Black
				' A YA of zero is taken as the top of a page, so the title and page number are
				' drawn only then.
				If YA = 0 Then
					' The title starts one sixth of the way across the width left after the scaled
					' left margin. For a width of 827 and a margin of 100, that is (827 - 25.4) /
					' 6 + 25.4 = 159.0.
					PrintXY.X = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 0.254) / 6 + PPEV.PageSettings.Margins.Left * 0.254
					PrintXY.Y = XA
					'一行開ける
					PrintXY = PrintXY + PrintBSSize
					Dim OldFont As Font = PFont
					PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
					If OldFont IsNot InFont Then OldFont.Dispose()
					' The title width is estimated as size × characters × 1.1, and the font
					' shrinks by 1% until that fits inside the width minus two left margins. For
					' 30 characters at size 20 with an allowance of 650, the estimate goes 660,
					' then 653.4, then 646.9, so the loop stops at about 19.6.
					Do While PFont.Size * Len(gstrTitles) * 1.1 > PPEV.PageBounds.Width - 2 * PPEV.PageSettings.Margins.Left
						SetPFont(New Font(PFont.FontFamily, PFont.Size * 0.99F, PFont.Style))
					Loop
					' Records the fitted size so that the total line under each class is printed
					' at the header size.
					gHEADFontSize = PFont.Size
					If gintKobetu = 0 Then
						If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0) Then '###034
							MyGraph.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
						End If
					End If
					''右サイド
					PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio * 0.5F, PFont.Style)
					' The page number sits four fifths of the way across the space between the two
					' scaled side margins.
					PrintXY.X = (PPEV.PageBounds.Width - gintRPriterYokoyo / 0.254 * 2) / 5 * 4 + gintRPriterYokoyo / 0.254 * 2
					PrintXY.Y = XA
					PrintXY = PrintXY + PrintBSSize
					If GBolPrinter Then
						If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then '###034
							MyGraph.DrawString(CStr(gintPrintPage) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
						End If
					Else
						If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageP <> 0) Then '###034
							MyGraph.DrawString(CStr(gintPrintPage) & "ページ", PFont, PBrush, PrintXY.X, PrintXY.Y)
						End If
					End If

					If Szahyou > 1 Then
						XA = XA + gintzahyoY ' #0a7
					Else
						XA = XA + gintzahyoY ' #0a7
					End If


					PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
				End If
				' Draws the grid outline from the day and hour counts before any text goes in. The
				' grid is drawn again at the end of the block with the print limits.
				senDraw2(PPEV, X1A, XA + gintzahyoY, gintDay, gintHour, gintzahyoX * gintLetters + 2, gintzahyoY * Szahyou + 2)
				If gintKobetu = 1 And (gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageN <> 0)) Then '###034
					PrintXY.X = X1A + gintzahyoX
					PrintXY.Y = XA - gintzahyoY
					PrintXY = PrintXY + PrintBSSize
					MyGraph.DrawString(gstrTitles, PFont, PBrush, PrintXY.X, PrintXY.Y)
				End If
				PrintXY.X = X1A + gintzahyoX
				PrintXY.Y = XA
				PrintXY = PrintXY + PrintBSSize

				' When a row is well over the font height, text is pushed down by a third of a
				' row. With gintzahyoY 30 and font 10, 22.5 > 12, so Hcount becomes 10.
				If gintzahyoY * 0.75 > (gintIFontSize * 1 + 2) Then
					Hcount = gintzahyoY * 0.33
				Else
					Hcount = 0
				End If
				'時間割表示
				'クラスの時間割表示
				If gintLetters * gintDay > 17 And gintNNoPage = 0 Then '###013
					MyGraph.DrawString("<クラスの時間割>", PFont, PBrush, PrintXY.X, PrintXY.Y)
					PrintXY.X = X1A + gintzahyoX * 0.5
					PrintXY.Y = XA
					PrintXY.X = PrintXY.X + gintzahyoX * 9
					PrintXY = PrintXY + PrintBSSize
				End If


				If gintLetters * gintDay > 7 Then
					If gintNNoPage = 0 Or (gintNNoPage <> 0 And gintNNoPageT <> 0) Then '###034
						MyGraph.DrawString("クラス名  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
					Else
						MyGraph.DrawString("　　　　  ", PFont, PBrush, PrintXY.X, PrintXY.Y)
					End If
				End If

				PrintXY.X = PrintXY.X + gintzahyoX * 4
				prnCColorSet(MyGraph, CC)
				' Only values 0, 1 and 2 choose a name variant. Any other value draws no class
				' name.
				Select Case gintprnRYAKUM
					Case 0 : MyGraph.DrawString(Trim(Class_Renamed(CC).strName), PFont, PBrush, PrintXY.X, PrintXY.Y)
					Case 1 : MyGraph.DrawString(Trim(Class_Renamed(CC).strName1), PFont, PBrush, PrintXY.X, PrintXY.Y)
					Case 2 : MyGraph.DrawString(Trim(Class_Renamed(CC).strName2), PFont, PBrush, PrintXY.X, PrintXY.Y)
				End Select

				PBrush = Brushes.Black ''###050
				'曜日表示
				For DD = 1 To gintDay
					' Each column is gintzahyoX × gintLetters + 2 wide, and column 0 holds the
					' hour labels. With 10 and 4, day 3 starts at X1A + 127.
					PrintXY.X = X1A + DD * (gintzahyoX * gintLetters + 2) + 1
					If Szahyou > 1 Then
						PrintXY.Y = gintzahyoY * 2 + 2 + XA
					Else
						PrintXY.Y = gintzahyoY + 2 + XA + Hcount ' '###044
					End If
					PrintXY = PrintXY + PrintBSSize
					sYoubiDate(MyGraph, DD)
				Next 
				'時限表示
				For HH = 1 To gintHour
					PrintXY.X = X1A + gintzahyoX * 0.35 * gintLetters
					If Szahyou > 1 Then
						' Each row is gintzahyoY × Szahyou + 2 tall. With more than one sub-row,
						' labels start two gintzahyoY below XA and skip the Hcount offset.
						PrintXY.Y = (gintzahyoY * Szahyou + 2) * HH + XA + gintzahyoY * 2 + 1
					Else
						PrintXY.Y = (gintzahyoY * Szahyou + 2) * HH + XA + gintzahyoY + 1 + Hcount ' '###044
					End If
					PrintXY = PrintXY + PrintBSSize
					MyGraph.DrawString(Trim(gstrHour(HH)), PFont, PBrush, PrintXY.X, PrintXY.Y)
				Next 

				Dim jjj As Integer
				Dim jj As Integer
				Dim jq As Integer
				For DD = 1 To gintDay
					For HH = 1 To gintHour
						jjj = (DD - 1) * 8 + HH
						' The total counts every occupied slot, including slots whose contents are
						' skipped below because the comparison found nothing.
						If InClass2020(CC).DDHH(DD)(HH).IntNumZero >= 1 Then
							Ptotal = Ptotal + 1
						End If

						' Only the first assignment of the slot is read. An intHOPT above 29
						' routes it through the Sentaku tables, and any other value routes it
						' through JUGYO.
						If InClass2020(CC).DDHH(DD)(HH).IntNKJH_AR(1).intHOPT > 29 Then
							PPN = 1
						Else
							PPN = 0
						End If
						iJNum = InClass2020(CC).DDHH(DD)(HH).IntNKJH_AR(1).intNum
						iKNum = InClass2020(CC).DDHH(DD)(HH).IntNKJH_AR(1).intKnum

						CMPflg = fintCMPInHnDDHH(InClass2020(CC), HnClass2020(CC), DD, HH)
						' Slots where fintCMPInHnDDHH returns 0 are left blank.
						If CMPflg <> 0 Then
							FString = fstrKakuStar(InClass2020(CC).DDHH(DD)(HH).IntNKJH_AR(1).intHOPT)
							Dim BufFontStyle As Integer
							'インスぺクタから個人IN/OUT人数
							BufFontStyle = ItteModosi.sItteModosiTZN(PPN + 1, iJNum, 0, DD, HH, False, 0)

							FontBI(BufFontStyle)

							' A slot with no count above zero gets a "×" in its top sub-row,
							' without the Hcount offset.
							If InClass2020(CC).DDHH(DD)(HH).IntNumZero > 0 Then
							Else
								PrintXY.X = DD * (gintzahyoX * gintLetters + 2) + X1A + 1
								PrintXY.Y = HH * (gintzahyoY * Szahyou + 2) + gintzahyoY + XA + 1
								PrintXY = PrintXY + PrintBSSize
								MyGraph.DrawString("×", PFont, PBrush, PrintXY.X, PrintXY.Y)
							End If
							' Each field's flag names the sub-row it occupies, and a flag of 0
							' hides that field. With flags 1, 2, 0 and 3 and Szahyou 3, the cell
							' shows the lesson in row 1, the teacher in row 2 and the room in row
							' 3, and the lesson name is not shown.
							For jj = 1 To Szahyou
								If gintCPflg(1) = jj Then
									PrintXY.X = DD * (gintzahyoX * gintLetters + 2) + X1A + 0.5
									' The sub-row offset is gintzahyoY × jj. With Szahyou 2 and
									' gintzahyoY 12, hour 2, sub-row 2 lands at 52 + 24 + XA + 1 +
									' Hcount.
									PrintXY.Y = HH * (gintzahyoY * Szahyou + 2) + gintzahyoY * jj + XA + 1 + Hcount ' '###044
									PrintXY = PrintXY + PrintBSSize
									subPrnStar(MyGraph, FString)
									' When gintSenflg is 1, subSenPRN draws selection slots, and
									' each field passes it a different code.
									If PPN = 1 And gintSenflg = 1 Then '（制約選択で出すか、講座表にしたがうか）
										subSenPRN(PPEV, gintzahyoY + 2, iJNum, 2, iKNum, 3, CC)
									ElseIf PPN = 1 Then
										prnSColorSet(MyGraph, iJNum)
										Select Case gintprnRYAKU
											Case 0 : MyGraph.DrawString(fstrMoji(Sentaku(iJNum).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
											Case 1 : MyGraph.DrawString(fstrMoji(Sentaku(iJNum).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
											Case 2 : MyGraph.DrawString(fstrMoji(Sentaku(iJNum).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
										End Select
									Else
										' For an ordinary lesson, only the first CRLT entry of
										' JUGYO supplies the subject, teacher and room.
										prnLColorSet(MyGraph, JUGYO(iJNum).CRLT(0).intL)
										Select Case gintprnRYAKU
											Case 0 : MyGraph.DrawString(fstrMoji(Lesson(JUGYO(iJNum).CRLT(0).intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
											Case 1 : MyGraph.DrawString(fstrMoji(Lesson(JUGYO(iJNum).CRLT(0).intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
											Case 2 : MyGraph.DrawString(fstrMoji(Lesson(JUGYO(iJNum).CRLT(0).intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
										End Select
									End If
								End If
								If gintCPflg(2) = jj Then
									PrintXY.X = DD * (gintzahyoX * gintLetters + 2) + X1A + 0.5
									PrintXY.Y = HH * (gintzahyoY * Szahyou + 2) + gintzahyoY * jj + XA + 1 + Hcount ' #044
									PrintXY = PrintXY + PrintBSSize
									subPrnStar(MyGraph, FString)
									If PPN = 1 And gintSenflg = 1 Then
										subSenPRN(PPEV, gintzahyoY + 2, iJNum, 1, iKNum, 3, CC)
									ElseIf PPN = 1 Then
										For jq = 1 To Sentaku(iJNum).intCRLTMAX
											' For a selection lesson, only the first entry for
											' this class whose jFlg has "○" at position iKNum is
											' drawn. If none matches, the row stays empty.
											If Sentaku(iJNum).CRLT(jq).intC = CC And Mid(CStr(Sentaku(iJNum).CRLT(jq).jFlg), iKNum, 1) = "○" Then
												prnTColorSet(MyGraph, Sentaku(iJNum).CRLT(jq).intT)
												Select Case gintprnRYAKU
													Case 0 : MyGraph.DrawString(fstrMoji(Teach(Sentaku(iJNum).CRLT(jq).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
													Case 1 : MyGraph.DrawString(fstrMoji(Teach(Sentaku(iJNum).CRLT(jq).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
													Case 2 : MyGraph.DrawString(fstrMoji(Teach(Sentaku(iJNum).CRLT(jq).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
												End Select
												Exit For
											End If
										Next
									Else
										prnTColorSet(MyGraph, JUGYO(iJNum).CRLT(0).intT)
										Select Case gintprnRYAKU
											Case 0 : MyGraph.DrawString(fstrMoji(Teach(JUGYO(iJNum).CRLT(0).intT).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
											Case 1 : MyGraph.DrawString(fstrMoji(Teach(JUGYO(iJNum).CRLT(0).intT).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
											Case 2 : MyGraph.DrawString(fstrMoji(Teach(JUGYO(iJNum).CRLT(0).intT).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
										End Select
									End If
								End If
								If gintCPflg(4) = jj Then
									PrintXY.X = DD * (gintzahyoX * gintLetters + 2) + X1A + 0.5
									PrintXY.Y = HH * (gintzahyoY * Szahyou + 2) + gintzahyoY * jj + XA + 1 + Hcount ' '###044
									PrintXY = PrintXY + PrintBSSize
									subPrnStar(MyGraph, FString)
									If PPN = 1 And gintSenflg = 1 Then
										subSenPRN(PPEV, gintzahyoY + 2, iJNum, 4, iKNum, 3, CC)
									ElseIf PPN = 1 Then
										For jq = 1 To Sentaku(iJNum).intCRLTMAX
											' Uses the same first-match rule as the teacher row:
											' the room comes from the first entry for this class
											' whose jFlg has "○" at position iKNum.
											If Sentaku(iJNum).CRLT(jq).intC = CC And Mid(CStr(Sentaku(iJNum).CRLT(jq).jFlg), iKNum, 1) = "○" Then
												prnRColorSet(MyGraph, Sentaku(iJNum).CRLT(jq).intR)
												Select Case gintprnRYAKU
													Case 0 : MyGraph.DrawString(fstrMoji(Room(Sentaku(iJNum).CRLT(jq).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
													Case 1 : MyGraph.DrawString(fstrMoji(Room(Sentaku(iJNum).CRLT(jq).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
													Case 2 : MyGraph.DrawString(fstrMoji(Room(Sentaku(iJNum).CRLT(jq).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
												End Select
												Exit For
											End If
										Next
									Else
										prnRColorSet(MyGraph, JUGYO(iJNum).CRLT(0).intR)
										Select Case gintprnRYAKU
											Case 0 : MyGraph.DrawString(fstrMoji(Room(JUGYO(iJNum).CRLT(0).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
											Case 1 : MyGraph.DrawString(fstrMoji(Room(JUGYO(iJNum).CRLT(0).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
											Case 2 : MyGraph.DrawString(fstrMoji(Room(JUGYO(iJNum).CRLT(0).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
										End Select
									End If
								End If
								If gintCPflg(3) = jj Then
									PrintXY.X = DD * (gintzahyoX * gintLetters + 2) + X1A + 0.5
									PrintXY.Y = HH * (gintzahyoY * Szahyou + 2) + gintzahyoY * jj + XA + 1 + Hcount ' '###044
									PrintXY = PrintXY + PrintBSSize
									subPrnStar(MyGraph, FString)
									' This field has no subSenPRN path. Its colour is chosen from
									' class, room, lesson and teacher together.
									If PPN = 1 Then
										For jq = 1 To Sentaku(iJNum).intCRLTMAX
											If Sentaku(iJNum).CRLT(jq).intC = CC And Mid(CStr(Sentaku(iJNum).CRLT(jq).jFlg), iKNum, 1) = "○" Then
												prnJColorSet(MyGraph, Sentaku(iJNum).CRLT(jq).intC, Sentaku(iJNum).CRLT(jq).intR, Sentaku(iJNum).CRLT(jq).intL, Sentaku(iJNum).CRLT(jq).intT)
												MyGraph.DrawString(fstrMoji(Sentaku(iJNum).JName(jq), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
												Exit For
											End If
										Next
									Else
										prnJColorSet(MyGraph, JUGYO(iJNum).CRLT(0).intC, JUGYO(iJNum).CRLT(0).intR, JUGYO(iJNum).CRLT(0).intL, JUGYO(iJNum).CRLT(0).intT)
										MyGraph.DrawString(fstrMoji(JUGYO(iJNum).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
									End If
								End If
							Next
						End If
					Next 
				Next 

				'罫線
				'PPP15
				If gintPrintNaname = 0 Then
					For DD = 1 To gintPrnDmax
						For HH = 1 To gintPrnHmax
							jjj = (DD - 1) * 8 + HH
							D = DD
							H = HH
							' A cross line is drawn from the top-left to the bottom-right corner
							' of each slot whose iNM code for this class is 0 or above 89.
							If (Class_Renamed(CC).iOPT.iNM(D, H) > 89 Or Class_Renamed(CC).iOPT.iNM(D, H) = 0 Or jjj = 0) Then
								X1B = (gintzahyoX * gintLetters + 2) * DD + X1A
								X2A = (DD + 1) * (gintzahyoX * gintLetters + 2) + X1A
								Y1A = XA + gintzahyoY + HH * (gintzahyoY * Szahyou + 2)
								Y2A = XA + gintzahyoY + (HH + 1) * (gintzahyoY * Szahyou + 2)
								MyGraph.DrawLine(PPen, X1B, Y1A, X2A, Y2A)
							End If
						Next 
					Next 
				End If

				' Redrawing the grid after the text keeps the ruled lines on top. This pass uses
				' the print limits gintPrnDmax and gintPrnHmax.
				senDraw2(PPEV, X1A, XA + gintzahyoY, gintPrnDmax, gintPrnHmax, gintzahyoX * gintLetters + 2, gintzahyoY * Szahyou + 2)
				'人数の計算をして表示
				gBakFontSize = PFont.Size
				PFont = New Font(PFont.FontFamily, gHEADFontSize, PFont.Style)

				PrintXY.X = X1A + gintzahyoX
				' The total line sits one row below the last printed hour.
				PrintXY.Y = (gintzahyoY * Szahyou + 2) * (gintPrnHmax + 1) + gintzahyoY + XA + 1 ' #044
				PrintXY = PrintXY + PrintBSSize
				If gintNNoPage = 0 Then
					MyGraph.DrawString("合計", PFont, PBrush, PrintXY.X, PrintXY.Y)
				End If
				PrintXY.X = X1A + gintzahyoX * 4
				PrintXY.Y = (gintzahyoY * Szahyou + 2) * (gintPrnHmax + 1) + gintzahyoY + XA + 1 ' #044
				PrintXY = PrintXY + PrintBSSize
				If gintNNoPage = 0 Then
					MyGraph.DrawString(Ptotal & " 時間", PFont, PBrush, PrintXY.X, PrintXY.Y)
				Else
					MyGraph.DrawString(" ", PFont, PBrush, PrintXY.X, PrintXY.Y)
				End If
				' And binds tighter than OrElse. In individual mode the comment prints under every
				' class. Otherwise it prints only after the last class, or after every
				' gintPrintNPP-th class when page sizing is on, so NPP 4 gives classes 4, 8 and
				' the final one.
				If gintKobetu = 1 And gintCMTFlg = 1 OrElse gintKobetu = 0 And gintCMTFlg = 1 AndAlso (NN = WKintPrnOptClass(0).iNum OrElse gintPageSizeFlg = 1 AndAlso NN Mod gintPrintNPP = 0) Then
					PrintXY.X = X1A + gintzahyoX
					PrintXY.Y = (gintzahyoY * Szahyou + 2) * (gintPrnHmax + 1) + gintzahyoY * 2 + XA + 1
					If gintKobetu = 0 And gintCMTFlg = 1 Then
						' In combined mode the comment is aligned from kaishiSNG's width. When
						' several classes share a page, it drops one more row.
						PrintXY.X = kaishiSNG.Width + gintzahyoX
						If gintPrintNPP > 1 Then
							PrintXY.Y = (gintzahyoY * Szahyou + 2) * (gintPrnHmax + 1) + gintzahyoY * 3 + XA + 1
						Else
							PrintXY.Y = (gintzahyoY * Szahyou + 2) * (gintPrnHmax + 1) + gintzahyoY * 2 + XA + 1
						End If
					End If
					PrintXY = PrintXY + PrintBSSize
					PBrush = Brushes.Black
					MyGraph.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
				End If
				PFont = New Font(PFont.FontFamily, gBakFontSize, PFont.Style)
				' Resets the total so that each class counts only its own hours.
				Ptotal = 0
			Next 

		End If

		' The finished message is shown only for real printer output, not for on-screen display.
		sEndDOC(PPEV)
		If GBolPrinter = True Then
			MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")
		Else
		End If

		Exit Sub 

ErrHandler: 
		' Retry resumes at the statement that failed, so a repeating failure brings the dialog
		' back. Cancel leaves the routine with nothing more drawn.
		Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
			Case System.Windows.Forms.DialogResult.Cancel
				If GBolPrinter = True Then
				Else
				End If
			Case System.Windows.Forms.DialogResult.Retry
				Resume
		End Select
	End Sub
End Module
