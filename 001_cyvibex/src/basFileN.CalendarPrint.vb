' Prints a calendar for each month flagged in gintPrnOptTeach. prnCALENDER calls prnInit to
' rebuild font, margins and grid steps. Then, for each month, it has fPRNCalenderSET fill
' CalendarGrid with Nenkan indexes by weekday column and week row, draws the grid with senDrawN,
' and writes headings, day numbers, partial-class labels and one line each of memo and event text
' via PSTRMaker. Months sit side by side while width allows, then in a band below, and a new page
' starts through the print controller when height runs out. The wrap functions cut text to a width
' where wide characters count double.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module basFileN
	
	'-- 授業時間集計用の変数
	
	Public Sub prnCALENDER(ByRef KomaNagasa As Short)
		Dim i, intI, intX, intY, intCol, intRow As Short
		Dim MARGIN_Y1 As Integer
		Dim MARGIN_X1 As Integer
		Dim PseFontszMem As Single
		Dim gintLen As Short
		Dim gstrstr As String
		Dim KOMA, HeiGets As Short
		' The hourglass stays until the block after the month loop, which also closes frmMsg and
		' restores the default pointer.
		SetMousePtr(gintMOUSE_HOURGLASS)
		PrinterSetNT.PageNum = 1
		prnInit()
		Dim PrintSurfaceALL As Rectangle
		PrintSurfaceALL = PRINTEVENTAG.PPEV.PageBounds
		' KOMA is one weekday column's width: the printable width between equal side margins split
		' into seven. Example: width 827 with left margin 76 gives (827 - 152) / 7 = 96.4, stored
		' as 96.
		KOMA = CShort((PrintSurfaceALL.Width - PRINTEVENTAG.PPEV.PageSettings.Margins.Left * 2) / 7)
		prnInit()
		' HeiGets 0 marks a month that opens a page, the only case where the page number is
		' printed; it becomes 1 when a month is placed beside or below an earlier one.
		HeiGets = 0
		MARGIN_Y1 = PRINTEVENTAG.PPEV.PageSettings.Margins.Top
		MARGIN_X1 = PRINTEVENTAG.PPEV.PageSettings.Margins.Left
		intX = 0
		gstrstr = ""
		gintLen = 2
		For i = 1 To 12
			If gintPrnOptTeach(i) = 1 Then
				' The first selected month goes at the top-left margins with no fit check; later
				' months are placed from the CurrentX and CurrentY left by the previous month.
				If intX = 1 Then
					With PRINTEVENTAG.PPEV.PageBounds
						' Compares the width right of the previous month with an estimate of one
						' month's width; if it doesn't fit, the next month starts a new band at
						' the left margin.
						If .Width - CurrentX + PRINTEVENTAG.PPEV.PageSettings.Margins.Left - GridStepX < 7 * (GridStepX * KomaNagasa + 40) + GridStepX * 2 + 20 Then
							MARGIN_X1 = PRINTEVENTAG.PPEV.PageSettings.Margins.Left
							CurrentX = MARGIN_X1
							' intY still holds the previous month's value, so (7 - intY) grid rows
							' plus one more cell height must fit below CurrentY.
							If CurrentY + ((7 - intY) * (GridStepY * 4) + (GridStepY * 4)) > PRINTEVENTAG.PPEV.MarginBounds.Bottom Then
								MARGIN_Y1 = PRINTEVENTAG.PPEV.PageSettings.Margins.Top
								PRINTEVENTAG.PPEV.HasMorePages = True
								' The page is ended and a new one started through the print
								' controller, and PrintGraphics is replaced so later drawing lands
								' on the new page.
								PrinterSetNT.PrnDoc.PrintController.OnEndPage(PrinterSetNT.PrnDoc, PRINTEVENTAG.PPEV)
								PrinterSetNT.PrintGraphics = PrinterSetNT.PrnDoc.PrintController.OnStartPage(PrinterSetNT.PrnDoc, PRINTEVENTAG.PPEV)
								PrinterSetNT.PageNum = PrinterSetNT.PageNum + 1
								HeiGets = 0
								CurrentY = MARGIN_Y1
								gintLen = 2
							Else
								' Moves down by the previous month's grid height plus a five-step
								' gap. Example: GridStepY 14 and a six-week month (intY 0) give 7
								' * 56 + 70 = 462.
								MARGIN_Y1 = (7 - intY) * (GridStepY * 4) + MARGIN_Y1 + (GridStepY * 5)
								gintLen = gintLen + 1
								HeiGets = 1
							End If
						Else
							MARGIN_X1 = MARGIN_X1 + 7 * KOMA + GridStepX * 2
							HeiGets = 1
						End If
					End With
				Else
					intX = 1
				End If
				' fPRNCalenderSET returns 0 for six week rows and 1 for five, so 7 - intY grid
				' rows include the heading row.
				intY = fPRNCalenderSET(i)
				Call senDrawN(MARGIN_X1, MARGIN_Y1 + GridStepY, 7, 7 - intY, KOMA, GridStepY * 4, PrinterSetNT.PRNfont.SizeInPoints / 15)
				CurrentX = MARGIN_X1 + GridStepX * 2
				CurrentY = MARGIN_Y1
				Call PSTRMaker(CurrentX, CurrentY - PrinterSetNT.PRNfont.SizeInPoints / 2, "＜" & gstrNENGETU(i) & "のカレンダー＞", PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
				If HeiGets = 0 Then
					' The page number is centred between the side margins, one top margin above
					' the page's bottom edge.
					CurrentX = (PRINTEVENTAG.PPEV.PageBounds.Width - PRINTEVENTAG.PPEV.PageSettings.Margins.Left * 2) / 2 + PRINTEVENTAG.PPEV.PageSettings.Margins.Left
					CurrentY = PRINTEVENTAG.PPEV.PageBounds.Height - PRINTEVENTAG.PPEV.PageSettings.Margins.Top * 2 + PRINTEVENTAG.PPEV.PageSettings.Margins.Top
					Call PSTRMaker(CurrentX, CurrentY, PrinterSetNT.PageNum.ToString & "ページ", PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
				End If
				intI = 0
				Do
					CurrentX = MARGIN_X1 + (KOMA * 0.3) + intI * KOMA
					CurrentY = GridStepY * 2.7 + MARGIN_Y1
					Select Case intI
						Case 0
							gstrstr = "月曜日"
						Case 1
							gstrstr = "火曜日"
						Case 2
							gstrstr = "水曜日"
						Case 3
							gstrstr = "木曜日"
						Case 4
							gstrstr = "金曜日"
						Case 5
							gstrstr = "土曜日"
						Case 6
							gstrstr = "日曜日"
					End Select
					Call PSTRMaker(CurrentX, CurrentY, gstrstr, PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
					intI = intI + 1
				Loop While intI <= 6
				Dim ikiti As Integer
				' Minutes in a full class: GIntPrint_Tan_NumUD when positive, else 50.
				If GIntPrint_Tan_NumUD > 0 Then
					ikiti = GIntPrint_Tan_NumUD
				Else
					ikiti = 50
				End If
				intCol = 0
				Do
					' Week rows run 0 to 5 - intY; each is drawn one cell lower because the first
					' grid row holds the weekday headings.
					For intRow = 0 To 5 - intY
						If CalendarGrid(intCol, intRow) > 0 Then
							'-- 日
							CurrentX = intCol * KOMA + MARGIN_X1
							CurrentY = (intRow + 1) * (GridStepY * 4) + GridStepY + MARGIN_Y1
							' Str puts a space before the number and Right keeps the last
							' KomaNagasa characters of the padded text, right-aligning the day.
							Call PSTRMaker(CurrentX, CurrentY, Right("      " & Str(Nenkan(CalendarGrid(intCol, intRow)).intNiti), CShort(KomaNagasa)), PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
							' ntype 1 to 9 is a partial class in tenths. Example for ntype 5: the
							' percent form prints "50%授業" (the digit then "0%"); the minutes form
							' prints 5 / 10 * 50 = 25 as "25分授業".
							If Nenkan(CalendarGrid(intCol, intRow)).ntype > 0 And Nenkan(CalendarGrid(intCol, intRow)).ntype < 10 Then
								'-- 単位数
								CurrentY = CurrentY + GridStepY / 4
								CurrentX = CurrentX + KOMA / 2.5
								' The current font is kept and put back after the smaller one
								' is used.
								Dim PseFontMem As Font = PrinterSetNT.PRNfont
								PseFontszMem = PrinterSetNT.PRNfont.Size
								' The label uses a font at 60% of the current size.
								PrinterSetNT.PRNfont = New Font(PrinterSetNT.PRNfont.FontFamily, CSng(PrinterSetNT.PRNfont.Size * 0.6))
								If GIntPrint_Tan_Hun_or_Percent = 0 Then
									' This PSTRMaker call takes the text as its last argument,
									' unlike the other calls here.
									PSTRMaker(CurrentX, CurrentY, PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics, Format(Nenkan(CalendarGrid(intCol, intRow)).ntype, "##") & "0%授業")
								Else
									PSTRMaker(CurrentX, CurrentY, PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics, Format(Nenkan(CalendarGrid(intCol, intRow)).ntype / 10 * ikiti, "#0.##") & "分授業")
								End If
								PrinterSetNT.PRNfont.Dispose()
								PrinterSetNT.PRNfont = PseFontMem
							End If
							'---- 構成文、メモ
							CurrentX = intCol * KOMA + MARGIN_X1
							CurrentY = (intRow + 1) * (GridStepY * 4) + (GridStepY * 2) + MARGIN_Y1
							' Memo and event text are each cut to one line KomaNagasa width units
							' wide; the rest is not printed.
							Call PSTRMaker(CurrentX, CurrentY, WrapTextFirstPage(Nenkan(CalendarGrid(intCol, intRow)).strMemo, KomaNagasa, 1), PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
							CurrentX = intCol * KOMA + MARGIN_X1
							CurrentY = (intRow + 1) * (GridStepY * 4) + (GridStepY * 3) + MARGIN_Y1
							Call PSTRMaker(CurrentX, CurrentY, WrapTextFirstPage(Nenkan(CalendarGrid(intCol, intRow)).strGyoji, KomaNagasa, 1), PrinterSetNT.PRNfont, Color.Black, PrinterSetNT.PrintGraphics)
						End If
					Next intRow
					intCol = intCol + 1
				Loop While intCol <= 6
				gintDONE = gintDONE + 1
				' Leaves CurrentX at this grid's right edge and CurrentY below a six-week block
				' plus 20, the positions the next month's fit checks read.
				CurrentX = MARGIN_X1 + 7 * KOMA
				CurrentY = 6 * (GridStepY * 4) + (GridStepY * 3) + MARGIN_Y1 + 20
			End If
		Next i
		PRINTEVENTAG.PPEV.HasMorePages = False
		frmMsg.Timer2.Enabled = False
		frmMsg.picBox.Visible = False
		frmMsg.Close()
		SetMousePtr(gintMOUSE_DEFAULT)
	End Sub
	
	''' <summary>
	''' Walks the trimmed text counting width: a character whose Asc is negative or above 255 counts
	''' 1, others 0.5, and Asc 0 is skipped. When a wide character would overflow or the width
	''' reaches intLetters, the collected text is dropped and a new line begins, except on line
	''' intLines, where the walk stops. Only line intLines is returned. Example: intLetters 2,
	''' intLines 1, "abcdef" stops after "abcd" at width 2.
	''' </summary>
	Public Function WrapTextFirstPage(ByRef strSr As String, ByRef intLetters As Short, ByRef intLines As Short) As String
		'-- カレンダーとメモのプリントアウト、改行処理
		'--- strSr        :内容
		'--- intLetters   :行の長さ
		'--- intLines     :行数
		Dim strW As String
		Dim strStr As String
		Dim strEStr As String
		Dim Stx As Single
		Dim intC As Short
		Dim intL As Short
		strStr = Trim(strSr)
		strEStr = ""
		If strStr = "" Then Return strEStr
		Stx = 0
		intL = 1
		For intC = 1 To Len(strStr)
			strW = Mid(strStr, intC, 1)
			If Asc(strW) <> 0 Then
				If Asc(strW) < 0 Or Asc(strW) > 255 Then
					If Stx + 1 > intLetters Then
						If intL = intLines Then
							Exit For
						Else
							intL = intL + 1
							Stx = 0
							strEStr = ""
						End If
					End If
					Stx = Stx + 1
				Else
					Stx = Stx + 0.5
				End If
				strEStr = strEStr & strW
			End If
			If Stx >= intLetters Then
				If intL = intLines Then
					Exit For
				Else
					intL = intL + 1
					Stx = 0
					strEStr = ""
				End If
			End If
		Next
		' Text that ends before reaching line intLines yields an empty string.
		If intL <> intLines Then strEStr = ""
		WrapTextFirstPage = strEStr
	End Function
	
	''' <summary>
	''' Cuts lines as WrapTextFirstPage does, but pads the returned line on the left with full-width
	''' spaces up to intLetters.
	''' </summary>
	Public Function WrapTextRightAligned(ByRef strSr As String, ByRef intLetters As Short, ByRef intLines As Short) As String
		'-- カレンダーとメモのプリントアウト、改行処理
		'--- strSr        :内容
		'--- intLetters   :行の長さ
		'--- intLines     :行数
		Dim strW As String
		Dim strStr As String
		Dim strEStr As String
		Dim Stx As Single
		Dim intC As Short
		Dim intL As Short
		
		strStr = Trim(strSr)
		strEStr = ""
		If strStr = "" Then Return strEStr
		Stx = 0
		intL = 1
		For intC = 1 To Len(strStr)
			strW = Mid(strStr, intC, 1)
			If Asc(strW) <> 0 Then
				If Asc(strW) < 0 Or Asc(strW) > 255 Then
					If Stx + 1 > intLetters Then
						If intL = intLines Then
							Exit For
						Else
							intL = intL + 1
							Stx = 0
							strEStr = ""
						End If
					End If
					Stx = Stx + 1
				Else
					Stx = Stx + 0.5
				End If
				strEStr = strEStr & strW
			End If
			If Stx >= intLetters Then
				If intL = intLines Then
					Exit For
				Else
					intL = intL + 1
					Stx = 0
					strEStr = ""
				End If
			End If

		Next
		If intL = intLines Then
			' CInt rounds a half to even. Example: intLetters 4 and "ab" (width 1) give 3 spaces;
			' "a" (width 0.5) gives CInt(3.5) = 4.
			strEStr = New String("　"c, CInt(intLetters - Stx)) & strEStr
		Else
			strEStr = ""
		End If
		WrapTextRightAligned = strEStr
	End Function
	
	''' <summary>
	''' Months outside 1 to 12 return 1 without touching CalendarGrid.
	''' </summary>
	Private Function fPRNCalenderSET(ByRef NnGg As Short) As Short
		Dim cKo As Object
		Dim cKa As Short
		Dim EntryCheck As Short
		fPRNCalenderSET = 1
		If NnGg < 1 Or NnGg > 12 Then
			Exit Function
		End If
		' ReDim clears every cell to 0, which prnCALENDER treats as no day.
		ReDim CalendarGrid(6, 5)
		EntryCheck = 1
		Do While Nenkan(EntryCheck).intNenGetu <> NnGg
			EntryCheck = EntryCheck + 1
		Loop
		cKa = 0
		cKo = 0
		Do While cKo = 0
			' Each day's index goes to column _weekday in the current week row; the row advances
			' after column 6 (日曜日), and filling stops at six rows, past index 366, or at a
			' different month.
			CalendarGrid(Nenkan(EntryCheck)._weekday, cKa) = EntryCheck
			If Nenkan(EntryCheck)._weekday = 6 Then
				cKa = cKa + 1
				If cKa = 6 Then cKo = 1
			End If
			EntryCheck = EntryCheck + 1
			If EntryCheck > 366 Then
				cKo = 1
			ElseIf Nenkan(EntryCheck).intNenGetu <> NnGg Then
				cKo = 1
			End If
		Loop
		'--- カレンダー行の変更
		If CalendarGrid(0, 5) > 0 Then fPRNCalenderSET = 0

	End Function
	
	Public Sub prnInit()
		PrinterSetNT.PRNfont = My.Forms.fmdiSt.cdlgMdiFont.Font
		PrinterSetNT.PRNfont = CFontSize(PrinterSetNT.PRNfont, CSng(gintRFontSize))
		CurrentX = 0
		CurrentY = 0

		' This font replaces the two assigned just before. A style flag is kept when the stored
		' value's bits include it (such as -1) and dropped for 0.
		PrinterSetNT.PRNfont = New Font(Trim(gstrRFontName), gintRFontSize, CType(Math.Abs(FontStyle.Bold And CInt(gstrRFontBold)) Or Math.Abs(FontStyle.Italic And CInt(gstrRFontItalic)) Or Math.Abs(FontStyle.Strikeout And CInt(gstrRFontStrike)) Or Math.Abs(FontStyle.Underline And CInt(gstrRFontLine)), FontStyle))
		' Example: a setting of 20 gives CInt(20 * 56.7 / 15) = CInt(75.6) = 76.
		PRINTEVENTAG.PPEV.PageSettings.Margins.Top = CInt(gintRPriterTateyo * 56.7 / 15)
		PRINTEVENTAG.PPEV.PageSettings.Margins.Left = CInt(gintRPriterYokoyo * 56.7 / 15)

		GridStepY = CShort(gintRFontSize * 1.4)
		GridStepX = CShort(gintRFontSize * 1.4)
		' Whole GridStepY rows between the top margin and an equal bottom margin, e.g. (1169 -
		' 152) / 14 = 72.6, stored as 72.
		gintprnRowALL = Int((PRINTEVENTAG.PPEV.PageBounds.Height - 2 * PRINTEVENTAG.PPEV.PageSettings.Margins.Top) / GridStepY)
		CurrentX = 0
		CurrentY = 0
	End Sub
	
	''' <summary>
	''' For each column index 0 to XX, PFNLMaker gets the shared start corner and a far point at
	''' that column's offset and full height; the row loop does the same at full width for each row
	''' offset. Pen width is 1 plus font size / 33.
	''' </summary>
	Public Sub SenDraw(ByRef prnOBJ As Graphics, ByRef startX As Object, ByRef startY As Object, ByRef difX As Object, ByRef difY As Object, ByRef XX As Object, ByRef yy As Object)
		Dim cntX, cntY As Short
		Dim swd As Single
		swd = 1
		For cntX = 0 To XX
			If cntX Mod 5 = 1 Or cntX = 0 Then
				swd = 1 + PrinterSetNT.PRNfont.SizeInPoints / 33
				PFNLMaker(PrinterSetNT.PrintGraphics, CSng(startX), CSng(startY), CSng(startX + difX * cntX), CSng(startY + yy * difY), Color.Transparent, Color.Black, swd)
			Else
				swd = 1 + PrinterSetNT.PRNfont.SizeInPoints / 33
				PFNLMaker(PrinterSetNT.PrintGraphics, CSng(startX), CSng(startY), CSng(startX + difX * cntX), CSng(startY + yy * difY), Color.Transparent, Color.Black, swd)
			End If
		Next
		For cntY = 0 To yy
			If cntY Mod 5 = 1 Or cntY = 0 Or cntY = 1 Then
				swd = 1 + PrinterSetNT.PRNfont.SizeInPoints / 33
				PFNLMaker(PrinterSetNT.PrintGraphics, CSng(startX), CSng(startY), CSng(startX + difX * XX), CSng(startY + difY * cntY), Color.Transparent, Color.Black, swd)
			Else
				swd = 1 + PrinterSetNT.PRNfont.SizeInPoints / 33
				PFNLMaker(PrinterSetNT.PrintGraphics, CSng(startX), CSng(startY), CSng(startX + difX * XX), CSng(startY + difY * cntY), Color.Transparent, Color.Black, swd)
			End If
		Next
	End Sub
	
	''' <summary>
	''' Like SenDraw with a caller-given pen width: X + 1 column calls and Y + 1 row calls;
	''' prnCALENDER passes X = 7 and Y = 6 or 7.
	''' </summary>
	Public Sub senDrawN(ByRef startX As Object, ByRef startY As Object, ByRef X As Object, ByRef Y As Object, ByRef difX As Object, ByRef difY As Object, ByVal SWid As Single)
		Dim I As Short
		For I = 0 To X
			PFNLMaker(PrinterSetNT.PrintGraphics, CSng(startX), CSng(startY), CSng(startX + difX * I), CSng(startY + Y * difY), Color.Transparent, Color.Black, SWid)
		Next
		For I = 0 To Y
			PFNLMaker(PrinterSetNT.PrintGraphics, CSng(startX), CSng(startY), CSng(startX + difX * X), CSng(startY + difY * I), Color.Transparent, Color.Black, SWid)
		Next
	End Sub
	
	''' <summary>
	''' Returns the first n from 0 to 5 for which paper is below ((20 * point + 1) * (6 + n) + 40) *
	''' 7, else 6. Example: point 1 gives limits 1162 and 1309, so paper 1200 yields 1.
	''' </summary>
	Public Function prnKeisaN(ByRef point As Object, ByRef paper As Object) As Short
		If paper < ((20 * point + 1) * 6 + 40) * 7 Then
			prnKeisaN = 0
		ElseIf paper < ((20 * point + 1) * 7 + 40) * 7 Then
			prnKeisaN = 1
		ElseIf paper < ((20 * point + 1) * 8 + 40) * 7 Then
			prnKeisaN = 2
		ElseIf paper < ((20 * point + 1) * 9 + 40) * 7 Then
			prnKeisaN = 3
		ElseIf paper < ((20 * point + 1) * 10 + 40) * 7 Then
			prnKeisaN = 4
		ElseIf paper < ((20 * point + 1) * 11 + 40) * 7 Then
			prnKeisaN = 5
		ElseIf paper < ((20 * point + 1) * 13 + 40) * 7 Then
			prnKeisaN = 6
		Else
			prnKeisaN = 6
		End If
	End Function
End Module
