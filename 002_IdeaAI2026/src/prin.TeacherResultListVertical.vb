' Prints a timetable with one column per selected teacher and, down the page, blocks of days split
' into period rows; each period cell holds up to four text lines whose order gintTPflg sets. Each
' call sizes the font, works out how many days and teachers fit on a page, then loops over day
' blocks and teachers, calling NewPage, prnInit, subHutoTea and prnTeaKekaRanTM whenever a new
' page is needed. Cell contents come from InTeach2020 and are looked up in JUGYO or Sentaku, then
' in Lesson, Class_Renamed and Room, with a colour helper called before each draw. Position, font
' and brush live in module-wide state (PrintXY, PFont, PBrush), so each drawing step resets what
' it needs. The run ends with an optional comment line, sEndDOC and, on a real printer, a finish
' message.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic
Partial Module prin

	'**************************************************************
	'**
	'**呼び出し元
	'** frmPrintRange.cls
	'**
	'**機能
	'** 現在保存されているデータの教師別時間割表をプリンターに出力する
	'**
	'**戻り値
	'** なし
	'**
	'** 作成日  1996/06/10
	'**
	'**更新履歴
	'**
	'**************************************************************
	'外部設定ディメンション
	'プリントショートカットレンジ選択

	'Keep track of whether the GBolPrinter line is initialized.


	''[add]2009/06/15
	Dim xx As Integer
	''' <summary>
	''' Module-level; receives the value sItteModosiTZN returns for each period cell and is passed
	''' straight on to FontBI before that cell's items are drawn.
	''' </summary>
	Dim xy As Integer

	''' <summary>
	''' Every coordinate is built from the unit gintzahyoX by gintzahyoY: a column is gintLetters
	''' units plus 2 wide, a period row intZahyou units plus 2 tall, and each point is shifted by
	''' kaishiSNG and PrintBSSize.
	''' </summary>
	Public Sub prnTeaKekaRanT(ByRef PPEV As Printing.PrintPageEventArgs, ByRef ViewPage As Integer)

		Dim hhNum, teaNum, DD, hh, ttNo, lngcount, intColor As Integer
		Dim iOLDFontSize As Single
		Dim intR, intK, intWAR, intNum, MTeacher As Integer
		Dim DD2 As Integer
		Dim i As Integer
		Dim st, tName As String
		Dim gPrint As Graphics

		gPrint = PPEV.Graphics

		' Any runtime error jumps to the retry/cancel dialog at the end of the method.
		On Error GoTo prnTeaKekaRanT_err

		' Saved so the font size can be put back if prnInit stops printing straight away, and
		' reused as the base size for shrinking long names.
		iOLDFontSize = PFont.Size

		' Page numbering restarts at 1 on each call; the range checks after NewPage compare
		' against it.
		gintPrintPage = 1

		Dim intZahyou As Integer = 0

		' Counts how many of the four cell items are switched on: a True comparison is -1 in
		' Visual Basic, so subtracting it adds 1. For example gintTPflg(1..4) = 1, 2, 0, 3 gives
		' intZahyou = 3, and each period row is three text lines tall.
		For i = 1 To 4
			intZahyou = intZahyou - ((gintTPflg(i) > 0))
		Next i

		' Element 0 of WKintPrnOptTeach holds the number of selected teachers; elements 1 to that
		' number hold their indices into Teach.
		teaNum = WKintPrnOptTeach(0).iNum

		'列と行のサイズ決定
		If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
			' With either fit flag set, PrnItiranSize sizes the layout for teaNum columns and
			' intZahyou lines; otherwise the fixed size gintRFontSize is used.
			Call PrnItiranSize(teaNum, intZahyou, PPEV)
		Else
			gintIFontSize = gintRFontSize
		End If

		' A True result from prnInit ends the call before anything is drawn, with the font
		' restored to its saved size.
		If prnInit(PPEV) Then
			PFont = New Font(PFont.FontFamily, iOLDFontSize, PFont.Style)
			Exit Sub
		Else
			PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)
		End If


		' Called once per call, before any cell or total is drawn.
		CountTjikan()

		'１ページの行数計算
		gintPageYobiSu = Int((PPEV.PageBounds.Height - PPEV.PageSettings.Margins.Top * 2 - gintzahyoY * intZahyou * 3 - gintzahyoY * 2) / (gintzahyoY * intZahyou + 2) / gintHour)
		'１ページの行数計算

		If gintPageYobiSu = 0 Then gintPageYobiSu = 1
		' Days per page, computed above, are the page height less twice the top margin and a band
		' of 3*intZahyou+2 units, divided by the row height and by gintHour, then truncated:
		' height 1169, margin 50, gintzahyoY 10, intZahyou 3, gintHour 6 gives
		' (1169-100-90-20)/32/6 ≈ 4.99, so 4. The result is kept between 1 and gintDay.
		If gintPageYobiSu > gintDay Then
			gintPageYobiSu = gintDay
		End If
		'１ページの列数計算

		If gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1 Then
			' Teachers per page are the usable width over one column width, less one. With the fit
			' flags CInt rounds, otherwise Int truncates: width 827, margin 50, gintzahyoX 10,
			' gintLetters 4 gives 696/42 ≈ 16.57, so 16 columns here and 15 in the Else branch.
			gintPageTeaSu = CInt((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 2 - gintzahyoX * 3 - 1) / (gintzahyoX * gintLetters + 2)) - 1
		Else
			gintPageTeaSu = Int((PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 2 - gintzahyoX * 3 - 1) / (gintzahyoX * gintLetters + 2)) - 1
		End If

		' A page always holds at least one teacher column.
		If gintPageTeaSu = 0 Then gintPageTeaSu = 1

		'１ページの列数計算
		If xx = 0 And teaNum > gintPageTeaSu And (gintPageSizeFlg = 1 Or gintWidthSizeFlg = 1) Then

			' xx is module-level and is not cleared in this method, so once set it keeps the
			' warning from showing again on later page events.
			xx = 1

			' The warning appears only when fitting to the page size rather than to the width.
			If gintWidthSizeFlg = 0 Then
				MessageBox.Show(mdi2020.Instance, "文字サイズが小さくなりすぎるために、１ページに収めることができません。", "文字サイズが小さすぎます", MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If

		End If

		' PCount2 stays 0 until the first teacher has drawn the page header; gC2 becomes 1 at the
		' end of each day block so the next block's first teacher starts a new page.
		Dim gC2, PCount2 As Integer

		gC2 = 0
		PCount2 = 0
		Dim hh3 As Integer
		Dim hh5 As Integer

		' Outer loop over blocks of gintPageYobiSu days; with gintDay 5 and 2 days per page the
		' blocks start at days 1, 3 and 5, the last holding only day 5.
		For DD = 1 To gintDay Step gintPageYobiSu
			gPrint = PPEV.Graphics

			' The column counter restarts for each block; teachers fill columns from 1 upward, so
			' this loop draws nothing in column 0.
			teaNum = 0
			If WKintPrnOptTeach(0).iNum > 0 Then
				For i = 1 To WKintPrnOptTeach(0).iNum
					PBrush = Brushes.Black
					ttNo = WKintPrnOptTeach(i).iNum
					teaNum = teaNum + 1
					' Every teacher after the very first may need a page break: when its column
					' would pass gintPageTeaSu or a new day block has begun.
					If PCount2 = 1 Then
						If gintPageTeaSu < teaNum Or gC2 = 1 Then

							NewP = NewPage(PPEV, gPrint)							'改ページ

							' When NewPage returns False on a printer with a page range, printing
							' stops once the page number passes gintPrintToPage; in preview it
							' stops at gintMAXPage and otherwise returns from this call. A True
							' result carries on drawing.
							If NewP = False AndAlso GBolPrinter AndAlso gintPrintRange = PrintRange.SomePages Then
								If gintPrintPage > gintPrintToPage Then
									GoTo prnTeaKekaRanT_end		'2000/03/20a
								End If
							ElseIf NewP = False AndAlso GBolPrinter = False Then
								If gintPrintPage = gintMAXPage Then
									GoTo prnTeaKekaRanT_end		'2000/03/20a
								End If
								Exit Sub
							End If

							' As on the first call, a True result stops printing.
							If prnInit(PPEV) Then Exit Sub

							PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

							PFont = New Font(PFont.FontFamily, gintIFontSize * PMRatio, PFont.Style)

							' The new page restarts at the origin with this teacher in column 1,
							' and its header is drawn for the block starting at day DD.
							PrintXY.X = 0
							PrintXY.Y = 0

							gC2 = 0

							teaNum = 1

							Call subHutoTea(i)

							Call prnTeaKekaRanTM(PPEV, DD)

						End If
					Else
						' First teacher overall: no page break, and the header is drawn for day 1.
						PCount2 = 1
						Call subHutoTea(i)
						Call prnTeaKekaRanTM(PPEV, 1)
					End If


					' Left edge of this teacher's column; gintzahyoX 10, gintLetters 4 and teaNum
					' 2 give 42 * 2 + 1 = 85.
					PrintXY.X = (gintzahyoX * gintLetters + 2) * teaNum + 1
					'全国模試(Start)
					prnTColorSet(gPrint, ttNo)
					'全国模試(End)

					iOLDFontSize = PFont.Size

					' Name form is chosen by gintprnRYAKUM; for any other value tName keeps
					' whatever it held before.
					Select Case gintprnRYAKUM
						Case 0
							tName = Trim(Teach(ttNo).strName)
						Case 1
							tName = Trim(Teach(ttNo).strName1)
						Case 2
							tName = Trim(Teach(ttNo).strName2)
					End Select

					' Names longer than gintLetters shrink the font in proportion: 12 pt, 4
					' letters and a 6-character name give 8 pt.
					If gintLetters < Len(tName) Then
						PFont = New Font(PFont.FontFamily, iOLDFontSize * gintLetters / Len(tName), PFont.Style)
					End If
					' The name sits on unit row 3 when more than two items are shown, else on row
					' 2.
					If intZahyou > 2 Then
						PrintXY.Y = gintzahyoY * 3 + PPen.Width * 2

					Else
						PrintXY.Y = gintzahyoY * 2 + PPen.Width * 2
					End If
					' Adding kaishiSNG and PrintBSSize shifts the point by both offsets; every
					' DrawString here is preceded by the same shift.
					PrintXY += kaishiSNG + PrintBSSize
					gPrint.DrawString(tName, PFont, PBrush, PrintXY.X, PrintXY.Y)

					'教科書
					If intZahyou > 1 Then
						' With two or more items, strZoku3 is drawn one unit below the name at the
						' saved size, shrunk the same way when too long.
						PFont = New Font(PFont.FontFamily, iOLDFontSize, PFont.Style)
						PrintXY.X = (gintzahyoX * gintLetters + 2) * teaNum + 1

						If intZahyou > 2 Then
							PrintXY.Y = gintzahyoY * 4 + 2 - (PFont.Size - iOLDFontSize) * 1
						Else
							PrintXY.Y = gintzahyoY * 3 + 2 - (PFont.Size - iOLDFontSize) * 1
						End If

						If gintLetters < Len(Trim(Teach(ttNo).strZoku3)) Then
							PFont = New Font(PFont.FontFamily, iOLDFontSize * gintLetters / Len(Trim(Teach(ttNo).strZoku3)), PFont.Style)
						End If
						PrintXY += kaishiSNG + PrintBSSize
						gPrint.DrawString(Trim(Teach(ttNo).strZoku3), PFont, PBrush, PrintXY.X, PrintXY.Y)

					End If
					' Back to the saved size before drawing the totals and cells.
					PFont = New Font(PFont.FontFamily, iOLDFontSize, PFont.Style)
					PBrush = Brushes.Black

					' Totals go below the last day row of the page, roughly centred in the column.
					' With two or more items Tjikan(ttNo, 1) is printed, plus Tjikan(ttNo, 2) with
					' a leading + on the next unit row when above zero; with one item only
					' Tjikan(ttNo, 0) is printed.
					If intZahyou > 1 Then
						PrintXY.X = (gintzahyoX * gintLetters + 2) * teaNum + gintzahyoX * (gintLetters - 1) / 2 + 2

						' (intZahyou > 2) is -1 when True, so with three or four items the total
						' moves up by gintzahyoY; otherwise that term is 0.
						PrintXY.Y = (gintPageYobiSu * gintHour + 2) * (gintzahyoY * intZahyou + 2) + gintzahyoY * ((intZahyou > 2)) + 2
						PrintXY += kaishiSNG + PrintBSSize
						gPrint.DrawString(fstrMoji(CStr(Tjikan(ttNo, 1)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
						'つづけて行う場合
						If Tjikan(ttNo, 2) > 0 Then
							PrintXY.X = (gintzahyoX * gintLetters + 2) * teaNum + gintzahyoX * (gintLetters - 1) / 2 + 2
							PrintXY.Y = (gintPageYobiSu * gintHour + 2) * (gintzahyoY * intZahyou + 2) + gintzahyoY * ((intZahyou > 2)) + gintzahyoY + 2
							PrintXY += kaishiSNG + PrintBSSize
							gPrint.DrawString("+" & fstrMoji(CStr(Tjikan(ttNo, 2)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
						End If
					Else
						PrintXY.X = (gintzahyoX * gintLetters + 2) * teaNum + gintzahyoX * (gintLetters - 1) / 2 + 2
						PrintXY.Y = (gintPageYobiSu * gintHour + 2) * (gintzahyoY * intZahyou + 2) + gintzahyoY + 2
						PrintXY += kaishiSNG + PrintBSSize
						gPrint.DrawString(fstrMoji(CStr(Tjikan(ttNo, 0)), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
					End If

					' 1日の日数分、授業時間数を計算する
					' ここがやっぱ最も計算量の大きいところかな・・・
					'１ｐに何日表示か？
					hhNum = 0
					' Walks the days of this block; hhNum counts them from 1 to place each day's
					' rows, and the Exit For ends a short last block at gintDay.
					For hh3 = DD To (DD + gintPageYobiSu - 1)
						DD2 = hh3
						If DD2 > gintDay Then
							Exit For
						Else
							'gintHourまわす
							hhNum = hhNum + 1
							hh5 = (gintHour)
							For hh = 1 To hh5 Step 1

								intColor = (DD2 - 1) * 8 + hh

								'全国模試(Start)
								intR = InTeach2020(ttNo).DDHH(DD2)(hh).IntNKJH_AR(1).intHOPT
								' An intHOPT above 29 marks the cell's first entry as an index
								' into Sentaku (intWAR = 1); otherwise intNum indexes JUGYO.
								If intR > 29 Then ' Ver4.00.02
									intWAR = 1
								Else
									intWAR = 0
								End If
								intNum = InTeach2020(ttNo).DDHH(DD2)(hh).IntNKJH_AR(1).intNum
								' intK picks which character of each Sentaku CRLT jFlg string is
								' tested below.
								intK = InTeach2020(ttNo).DDHH(DD2)(hh).IntNKJH_AR(1).intKnum

								' st is passed to subPrnStar at the start of every item line of
								' this cell.
								st = fstrKakuStar(InTeach2020(ttNo).DDHH(DD2)(hh).IntNKJH_AR(1).intHOPT)

								'正規データへの置き換え
								'会議、全要素会議表時試作１（時間一覧）ここから
								xy = sItteModosiTZN(intWAR + 1, intNum, 0, DD2, hh, False, 0)
								'内容がなかった場合の背景の色
								Call FontBI(xy)
								'会議、全要素会議表時試作１（時間一覧）ここまで

								For lngcount = 1 To 4
									' For each line position 1 to 4, each item whose gintTPflg
									' entry equals that position is drawn there: entry 1 the
									' lesson name, 2 the class, 4 the room and 3 the unit's own
									' name.
									If gintTPflg(1) = lngcount Then
										PrintXY.X = (gintzahyoX * gintLetters + 2) * teaNum + 1
										' Line position in the cell: earlier days on this page,
										' then hh rows of intZahyou+2 units, then lngcount units.
										' With gintzahyoY 10, intZahyou 3, gintHour 6, hhNum 2, hh
										' 3 and lngcount 2: 192 + 96 + 10 + 20 + 1 = 319.
										PrintXY.Y = (hhNum - 1) * (gintzahyoY * intZahyou + 2) * gintHour + (gintzahyoY * intZahyou + 2) * hh + gintzahyoY + gintzahyoY * lngcount + 1
										PrintXY += kaishiSNG + PrintBSSize
										Call subPrnStar(gPrint, st)
										' With gintSenflg = 1 a Sentaku entry is drawn by
										' subSenPRN instead, with item code 2 here, 3 for the
										' class line and 4 for the room line.
										If intWAR = 1 And gintSenflg = 1 Then
											Call subSenPRN(PPEV, gintzahyoY + 2, intNum, 2, intK, 1, ttNo)
										Else
											'全国模試(Start)
											If intWAR = 1 Then
												prnSColorSet(gPrint, intNum)

												Select Case gintprnRYAKU
													Case 0
														gPrint.DrawString(fstrMoji(Sentaku(intNum).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
													Case 1
														gPrint.DrawString(fstrMoji(Sentaku(intNum).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
													Case 2
														gPrint.DrawString(fstrMoji(Sentaku(intNum).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
												End Select
											Else
												prnLColorSet(gPrint, JUGYO(intNum).CRLT(0).intL)
												Select Case gintprnRYAKU
													Case 0
														gPrint.DrawString(fstrMoji(Lesson(JUGYO(intNum).CRLT(0).intL).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
													Case 1
														gPrint.DrawString(fstrMoji(Lesson(JUGYO(intNum).CRLT(0).intL).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
													Case 2
														gPrint.DrawString(fstrMoji(Lesson(JUGYO(intNum).CRLT(0).intL).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
												End Select
											End If
										End If
									End If
									If gintTPflg(2) = lngcount Then
										PrintXY.X = (gintzahyoX * gintLetters + 2) * teaNum + 1
										PrintXY.Y = (hhNum - 1) * (gintzahyoY * intZahyou + 2) * gintHour + (gintzahyoY * intZahyou + 2) * hh + gintzahyoY + gintzahyoY * lngcount + 1
										PrintXY += kaishiSNG + PrintBSSize
										Call subPrnStar(gPrint, st)
										If intWAR = 1 And gintSenflg = 1 Then
											Call subSenPRN(PPEV, gintzahyoY + 2, intNum, 3, intK, 1, ttNo)
										Else
											'全国模試(Start)
											If intWAR = 1 Then
												' Only the first CRLT entry that belongs to this
												' teacher and has ○ at position intK of jFlg is
												' printed; with no match this line stays empty.
												For MTeacher = 1 To Sentaku(intNum).intCRLTMAX
													If Sentaku(intNum).CRLT(MTeacher).intT = ttNo And Mid(Sentaku(intNum).CRLT(MTeacher).jFlg, intK, 1) = "○" Then
														prnCColorSet(gPrint, Sentaku(intNum).CRLT(MTeacher).intC)
														Select Case gintprnRYAKU
															Case 0
																gPrint.DrawString(fstrMoji(Class_Renamed(Sentaku(intNum).CRLT(MTeacher).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
															Case 1
																gPrint.DrawString(fstrMoji(Class_Renamed(Sentaku(intNum).CRLT(MTeacher).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
															Case 2
																gPrint.DrawString(fstrMoji(Class_Renamed(Sentaku(intNum).CRLT(MTeacher).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
														End Select
														Exit For
													End If
												Next MTeacher
											Else
												prnCColorSet(gPrint, JUGYO(intNum).CRLT(0).intC)
												Select Case gintprnRYAKU
													Case 0
														gPrint.DrawString(fstrMoji(Class_Renamed(JUGYO(intNum).CRLT(0).intC).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
													Case 1
														gPrint.DrawString(fstrMoji(Class_Renamed(JUGYO(intNum).CRLT(0).intC).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
													Case 2
														gPrint.DrawString(fstrMoji(Class_Renamed(JUGYO(intNum).CRLT(0).intC).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
												End Select
											End If
										End If
									End If
									If gintTPflg(4) = lngcount Then
										PrintXY.X = (gintzahyoX * gintLetters + 2) * teaNum + 1
										PrintXY.Y = (hhNum - 1) * (gintzahyoY * intZahyou + 2) * gintHour + (gintzahyoY * intZahyou + 2) * hh + gintzahyoY + gintzahyoY * lngcount + 1
										PrintXY += kaishiSNG + PrintBSSize
										Call subPrnStar(gPrint, st)
										If intWAR = 1 And gintSenflg = 1 Then
											Call subSenPRN(PPEV, gintzahyoY + 2, intNum, 4, intK, 1, ttNo)
										Else
											'全国模試(Start)
											If intWAR = 1 Then
												For MTeacher = 1 To Sentaku(intNum).intCRLTMAX
													If Sentaku(intNum).CRLT(MTeacher).intT = ttNo And Mid(Sentaku(intNum).CRLT(MTeacher).jFlg, intK, 1) = "○" Then
														prnRColorSet(gPrint, Sentaku(intNum).CRLT(MTeacher).intR)
														Select Case gintprnRYAKU
															Case 0
																gPrint.DrawString(fstrMoji(Room(Sentaku(intNum).CRLT(MTeacher).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
															Case 1
																gPrint.DrawString(fstrMoji(Room(Sentaku(intNum).CRLT(MTeacher).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
															Case 2
																gPrint.DrawString(fstrMoji(Room(Sentaku(intNum).CRLT(MTeacher).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
														End Select
														Exit For
													End If
												Next MTeacher
											Else
												prnRColorSet(gPrint, JUGYO(intNum).CRLT(0).intR)
												Select Case gintprnRYAKU
													Case 0
														gPrint.DrawString(fstrMoji(Room(JUGYO(intNum).CRLT(0).intR).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
													Case 1
														gPrint.DrawString(fstrMoji(Room(JUGYO(intNum).CRLT(0).intR).strName1, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
													Case 2
														gPrint.DrawString(fstrMoji(Room(JUGYO(intNum).CRLT(0).intR).strName2, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
												End Select
											End If
										End If
									End If
									' The brush goes back to black before the unit-name line.
									PBrush = Brushes.Black
									If gintTPflg(3) = lngcount Then
										PrintXY.X = (gintzahyoX * gintLetters + 2) * teaNum + 1
										PrintXY.Y = (hhNum - 1) * (gintzahyoY * intZahyou + 2) * gintHour + (gintzahyoY * intZahyou + 2) * hh + gintzahyoY + gintzahyoY * lngcount + 1
										PrintXY += kaishiSNG + PrintBSSize
										Call subPrnStar(gPrint, st)
										' The unit-name line has no subSenPRN path; it uses the
										' same first-match search to pick the colour and the JName
										' entry.
										If intWAR = 1 Then
											For MTeacher = 1 To Sentaku(intNum).intCRLTMAX
												If Sentaku(intNum).CRLT(MTeacher).intT = ttNo And Mid(Sentaku(intNum).CRLT(MTeacher).jFlg, intK, 1) = "○" Then
													prnJColorSet(gPrint, Sentaku(intNum).CRLT(MTeacher).intC, Sentaku(intNum).CRLT(MTeacher).intR, Sentaku(intNum).CRLT(MTeacher).intL, Sentaku(intNum).CRLT(MTeacher).intT)
													gPrint.DrawString(fstrMoji(Sentaku(intNum).JName(MTeacher), gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
													Exit For
												End If
											Next MTeacher
										Else
											prnJColorSet(gPrint, JUGYO(intNum).CRLT(0).intC, JUGYO(intNum).CRLT(0).intR, JUGYO(intNum).CRLT(0).intL, JUGYO(intNum).CRLT(0).intT)
											gPrint.DrawString(fstrMoji(JUGYO(intNum).strName, gintLetters, 1), PFont, PBrush, PrintXY.X, PrintXY.Y)
										End If
									End If
								Next lngcount

								' Keeps the current size and sets Bold from bit 1 of gstrRFontBold
								' and Italic from bit 2 of gstrRFontItalic, matching
								' FontStyle.Bold = 1 and Italic = 2.
								SetPFont(New Font(PFont.FontFamily, PFont.SizeInPoints, CType((System.Math.Abs(1 And gstrRFontBold) Or System.Math.Abs(2 And gstrRFontItalic)), FontStyle)))

								' When gintPrintNaname is 0, a diagonal runs from the cell's
								' top-left to its bottom-right wherever iNM for that day and
								' period is 0 or at least 90.
								If gintPrintNaname = 0 Then
									If Teach(ttNo).iOPT.iNM(DD2, hh) = 0 Or Teach(ttNo).iOPT.iNM(DD2, hh) >= 90 Then
										gPrint.DrawLine(PPen, (gintzahyoX * gintLetters + 2) * teaNum + kaishiSNG.Width, (hhNum - 1) * (gintzahyoY * intZahyou + 2) * gintHour + (gintzahyoY * intZahyou + 2) * hh + gintzahyoY * 2 + kaishiSNG.Height, (gintzahyoX * gintLetters + 2) * (teaNum + 1) + kaishiSNG.Width, (hhNum - 1) * (gintzahyoY * intZahyou + 2) * gintHour + (gintzahyoY * intZahyou + 2) * (hh + 1) + gintzahyoY * 2 + kaishiSNG.Height)
									End If
								End If

							Next hh
						End If
					Next hh3

				Next i

			End If

			' Forces a page break at the first teacher of the next day block.
			gC2 = 1

		Next DD
prnTeaKekaRanT_end:
		' Reached after the last block or by the range jumps above. After a completed For hh loop
		' hh is gintHour + 1, so the comment line lands at row gintHour + 2 of the last day drawn.
		If gintCMTFlg = 1 And gintKobetu = 0 Then

			PrintXY.Y = (hhNum - 1) * (gintzahyoY * intZahyou + 2) * gintHour + (gintzahyoY * intZahyou + 2) * (hh + 1) + gintzahyoY + gintzahyoY + 1
			PrintXY.X = 0
			PrintXY += kaishiSNG + PrintBSSize
			gPrint.DrawString(gstrCMT, PFont, Brushes.Black, PrintXY.X, PrintXY.Y)
		End If

		' sEndDOC runs whether the loops finished or jumped here; the finish message is shown only
		' when printing to the printer.
		Call sEndDOC(PPEV)

		PBrush = Brushes.Black
		If GBolPrinter = True Then
			MessageBox.Show(mdi2020.Instance, "印刷が終了しました", "印刷終了")	'2000/07/18
			Exit Sub
		End If
		Exit Sub

prnTeaKekaRanT_err:
		' Retry re-executes the failing statement; Cancel leaves the method for both printer and
		' preview.
		Select Case MessageBox.Show(mdi2020.Instance, printErr, "プリンタエラー", MessageBoxButtons.RetryCancel)
			Case DialogResult.Cancel
				If GBolPrinter Then
					Exit Sub
				End If
			Case DialogResult.Retry
				Resume
		End Select
	End Sub

End Module
