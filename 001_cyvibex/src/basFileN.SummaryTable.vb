' Produces the annual lesson-hours summary for the selected classes, either printed as a grid of
' deviations from each subject's class average or written as a comma-delimited text file of raw
' totals. Both outputs call subJikanSu and then rebuild the shared CalALL table. In that table,
' row 0 holds subject headers, and column 0 holds the class names and the total. CONFprncal does
' that rebuild for the file output, while the print routine repeats the same steps inline. Stored
' counts are divided by 10 before output, and both routines end by closing frmMsg and restoring
' the mouse pointer.
Option Strict Off
Option Explicit On

Partial Module basFileN
	
	'******************************************************************************
	'関数名 : prnCALALLCLSDF
	'機能   : 時数集計一覧表(偏差)を印刷
	'引数   :
	'       : なし
	'
	'戻り値 : なし
	
	'備考   : ver1.2のfilenに移入
	'******************************************************************************
	Public Sub prnCALALLCLSDF()
		
		'** マウスポインタをビジー状態にする
		SetMousePtr(gintMOUSE_HOURGLASS)
		prnInit()
		subJikanSu() '全科目、全クラス、時数集計
		
		
		' Reallocating CalALL discards the previous run. Naming the corner cell "." makes row 0
		' and column 0 pass the non-empty-name checks below, so the header row and the total
		' column are both processed.
		ReDim CalALL(ClassCount + 1, LessonColumnMax + 1)
		CalALL(0, 0).iNUM = 0
		CalALL(0, 0).sNAME = "."
		
		Dim intKuMAX As Short ';科目列数
		Dim e, i, m As Object
		Dim n As Short
		
		'クラス数の判定
		intKuMAX = 0
		Dim k As Short
		For k = 1 To ClassCount
			' Only classes marked 1 in gintPrnOptClass are passed to subClsNenRan. intKuMAX counts
			' them and sets the number of grid rows.
			If gintPrnOptClass(k) = 1 Then
				subClsNenRan(k)
				intKuMAX = intKuMAX + 1 '科目数を数える
				gintDONE = gintDONE + 1
			End If
		Next 
		
		ReDim LessonAverages(LessonColumnMax + 1)
		
		' Averages each column over the classes, on the same divided-by-10 scale used for output.
		' Column 0 (the total) is included because its header is ".". Cells whose count is not
		' positive are left out. Example: counts 30, 50 and 0 give 3.0 and 5.0, so the average is
		' 4.0.
		For n = 0 To LessonColumnMax
			ClassLessonSum = 0
			ClassLessonCount = 0
			ClassLessonPer = 0
			For m = 1 To ClassCount
				If CalALL(0, n).sNAME <> "" Then
					i = CalALL(m, n).iCNT
					'合計時間数を分の単位にする
					If i > 0 Then
						ClassLessonSum = ClassLessonSum + (i / 10)
						ClassLessonCount = ClassLessonCount + 1
					End If
				End If
			Next 
			' If no class has hours in a column, its average stays 0 from the ReDim instead of
			' dividing by zero.
			If (ClassLessonCount > 0) Then 
				LessonAverages(n) = ClassLessonSum / ClassLessonCount
			End If 
		Next n
		'時間計算
		
		'印刷対象科目数の取得
		Dim kCnt As Short
		kCnt = 0
		For n = 1 To LessonColumnMax
			If CalALL(0, n).iNUM > 0 Then
				kCnt = kCnt + 1
			End If
		Next n
		
		' The two extra columns hold the class name and the total. Example: page width 827, left
		' margin 50 and kCnt 10 give (827-100)/12, about 60.6 per column.
		_columnStep = (PPEV.PageBounds.Width - PPEV.PageSettings.Margins.Left * 2) / (kCnt + 2)
		' The divisor allows for the header row plus five more rows. The row height is then capped
		' at 1.2 column widths, so a few classes don't produce very tall rows.
		_rowStep = (PPEV.PageBounds.Height - PPEV.PageSettings.Margins.Top * 2) / (intKuMAX + 1 + 5)
		If _rowStep > _columnStep * 1.2 Then
			_rowStep = _columnStep * 1.2
		End If
		
		Dim clNO As Short
		clNO = 0
		
		Dim LeftPoint, TopPoint As Single
		
		LeftPoint = PPEV.PageSettings.Margins.Left
		TopPoint = PPEV.PageSettings.Margins.Top
		
		' The title font takes the smaller of one third of a column width and 1.5 row heights.
		If _rowStep * 1.5 > _columnStep / 3 Then
			PRNfont = CFontSize(PRNfont, _columnStep / 3)
		Else
			PRNfont = CFontSize(PRNfont, _rowStep * 1.5)
		End If
		'項目名称部
		SenDraw(PrintGraphics, LeftPoint, (_rowStep * 2 + TopPoint), _columnStep, _rowStep, (kCnt + 2), (intKuMAX + 1))
		
		CurrentX = LeftPoint
		CurrentY = TopPoint + _rowStep * 0.5
		' The title is fitted across the full kCnt+2 columns.
		FitSTRMaker(CurrentX, CurrentY, PRNfont, System.Drawing.Color.Black, PrintGraphics, "＜年間授業実績一覧表(偏差)＞　　計算期間： ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )", _columnStep * (kCnt + 2))
		' Body text is a sixth of a column width, reduced further if it exceeds two thirds of a
		' row. pointX keeps this size so that shrunken long names can be restored with NFontSize.
		PRNfont = CFontSize(PRNfont, _columnStep / 4 / 1.5)
		If _rowStep / 1.5 < PRNfont.SizeInPoints Then
			PRNfont = CFontSize(PRNfont, _rowStep / 1.5)
		End If
		Dim pointX As Single
		pointX = PRNfont.SizeInPoints
		Dim yNO As Short
		yNO = 0
		'データ部    
		Dim lNO As Short
		lNO = 0
		For i = 0 To ClassCount
			If CalALL(i, 0).sNAME <> "" Then
				lNO = lNO + 1
				clNO = 0
				For e = 0 To LessonColumnMax
					If e = 0 Then
						' Rows start at TopPoint+rowStep*(lNO+1), and lNO is 1 for the header row.
						' This places row 0 at the top of the grid SenDraw drew two rows down, and
						' each printed class takes the next row.
						CurrentY = TopPoint + _rowStep * (lNO + 1)
						If i = 0 Then
							CurrentX = LeftPoint + _columnStep
							PSTRMaker(CurrentX, CurrentY, PRNfont, System.Drawing.Color.Black, PrintGraphics, " 合 計 ")
						Else
							If Len(CalALL(i, e).sNAME) >= 4 Then
								' Names of four or more characters shrink to about 3.6 base
								' widths. For example, a 6-character name at pointX 10 prints at
								' 6.
								PRNfont = CFontSize(PRNfont, (pointX * 3.6) / Len(CalALL(i, e).sNAME))
							End If
							CurrentX = LeftPoint
							PSTRMaker(CurrentX, CurrentY, PRNfont, System.Drawing.Color.Black, PrintGraphics, CalALL(i, e).sNAME)
							PRNfont = NFontSize(PRNfont, pointX)
							CurrentX = LeftPoint + _columnStep
							' Each value is the class count divided by 10 minus the column
							' average, shown to one decimal and right-aligned in seven characters.
							' A class with count 0 shows the negated average.
							PSTRMaker(CurrentX, CurrentY, PRNfont, System.Drawing.Color.Black, PrintGraphics, Right("       " & Format(CType(CalALL(i, e).iCNT / 10, Double) - LessonAverages(0), "####0.0"), 7)) '差計算あり
						End If
						clNO = clNO + 1
					Else
						If CalALL(0, e).sNAME <> "" Then
							' clNO is already 1 after column 0, so the first subject lands in the
							' third grid column, after the name and total columns.
							CurrentX = LeftPoint + _columnStep * (clNO + 1)
							CurrentY = TopPoint + _rowStep * (lNO + 1)
							If i = 0 Or e = 0 Then
								If Len(CalALL(i, e).sNAME) >= 4 Then
									PRNfont = CFontSize(PRNfont, (pointX * 3.6F) / Len(CalALL(i, e).sNAME))
								End If
								PSTRMaker(CurrentX, CurrentY, PRNfont, System.Drawing.Color.Black, PrintGraphics, CalALL(i, e).sNAME)
								PRNfont = NFontSize(PRNfont, pointX)
							Else
								PSTRMaker(CurrentX, CurrentY, PRNfont, System.Drawing.Color.Black, PrintGraphics, Right("       " & Format(CType(CalALL(i, e).iCNT / 10, Double) - LessonAverages(e), "####0.0"), 7))
							End If
							clNO = clNO + 1
						End If
					End If
				Next e
			End If
		Next i
		
		frmMsg.Timer2.Enabled = False
		frmMsg.picBox.Visible = False
		frmMsg.Close()
		
		'** マウスポインタをﾃﾞﾌｫﾙﾄにする
		SetMousePtr(gintMOUSE_DEFAULT)
		Dim msg As String
		msg = "印刷が終了しました"
		MsgBox(msg, MsgBoxStyle.OkOnly, "印刷終了")
		
	End Sub
	
	'******************************************************************************
	'関数名 : prnCALALLCLSF
	'機能   : 時数集計一覧表(偏差)をCSVファイルに出力
	'引数   :
	'       : なし
	'
	'戻り値 : なし
	
	'備考   : ver1.2のfilenに移入
	'******************************************************************************
	Public Function prnCALALLCLSF() As Boolean
		
		Dim i, e As Object
		Dim f As Object
		Dim FILENAME As String
		Dim x_rec As String
		Dim DoneMax As Short
		Dim LessonMAX As Short
		
		' Both dialogs get the same default file name. An empty path from fstrGetPathName returns
		' False before the cursor changes.
		With fmdiSt.cdlgMdiOpen
			.FileName = "時数集計一覧表.txt"
		End With
		With fmdiSt.cdlgMdiSave
			.FileName = "時数集計一覧表.txt"
		End With
		
		'ファイル名を取得する
		FILENAME = fstrGetPathName(gconstFilePrint)
		
		'印刷を中止した場合
		If FILENAME = "" Then
			Return False
		End If
		
		'**************************************************************
		
		'** マウスポインタをビジー状態にする
		SetMousePtr(gintMOUSE_HOURGLASS)
		
		subJikanSu() '全科目、全クラス、時数集計
		
		x_rec = FILENAME
		'CSVファイル出力
		
		'ファイル出力処理
		f = FreeFile
' The error handler covers only the file open. On Error GoTo 0 afterwards means later write errors
' are not routed to openerror.
On Error GoTo openerror
		FileOpen(f, x_rec, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
		On Error GoTo 0
		
		'科目名の取得
		CONFprncal(DoneMax, LessonMAX)
		
		Dim lCount As Short
		
		Dim f1 As String
		Dim f2 As String
		
		lCount = 0
		
		f1 = PeriodStart & "/" & PeriodStartDay
		f2 = PeriodEnd & "/" & PeriodEndDay
		
		' Write and WriteLine emit comma-separated fields with strings quoted. Each Write below
		' adds cells to the current record, and the bare WriteLine ends it.
		WriteLine((f), "＜年間授業実績一覧表＞", TAB, TAB, "計算期間", " ( ", f1, " から ", f2, "まで )")
		WriteLine((f), "")
		
		Dim yNO As Short
		Dim lNO As Short
		yNO = 0
		lNO = 0
		For i = 0 To ClassCount
			If CalALL(i, 0).sNAME <> "" Then
				lNO = lNO + 1
				yNO = 0
				For e = 0 To LessonColumnMax
					If e = 0 Then
						If i = 0 Then
							Write((f), "　", " 合 計 ")
						Else
							' Unlike the printed table, the file holds raw counts divided by 10
							' with a "+" prefix, not deviations from the average.
							Write((f), CalALL(i, e).sNAME, "+" & Trim(CType(CalALL(i, e).iCNT / 10, String)))
						End If
						yNO = yNO + 1
					Else
						If CalALL(0, e).sNAME <> "" Then
							If i = 0 Or e = 0 Then
								Write((f), CalALL(i, e).sNAME)
							Else
								Write((f), "+" & Trim(CType(CalALL(i, e).iCNT / 10, String)))
							End If
							yNO = yNO + 1
						End If
					End If
				Next e
				WriteLine((f))
			End If
		Next i
		
		FileClose((CType(f, Integer)))
		
		frmMsg.Timer2.Enabled = False
		frmMsg.picBox.Visible = False
		frmMsg.Close()
		
		'** マウスポインタをﾃﾞﾌｫﾙﾄにする
		SetMousePtr(gintMOUSE_DEFAULT)
		MsgBox("CSVﾌｧｲﾙへの出力が終了しました", MsgBoxStyle.OkOnly, "出力終了")
		
		prnCALALLCLSF = True
		Exit Function
openerror: 
		' On an open failure, the busy cursor set earlier is reset and frmMsg is closed, matching
		' the cleanup on the success path.
		MsgBox("指定のﾌｧｲﾙはｵｰﾌﾟﾝできません。出力を中止します。他ｱﾌﾟﾘｹｰｼｮﾝで使用中かもしれません", MsgBoxStyle.OkOnly, "オープンエラー")
		
		'エラーをクリアする
		Err.Clear()
		frmMsg.Timer2.Enabled = False
		frmMsg.picBox.Visible = False
		frmMsg.Close()
		
		'** マウスポインタをﾃﾞﾌｫﾙﾄにする
		SetMousePtr(gintMOUSE_DEFAULT)
		prnCALALLCLSF = False
		
	End Function
	
	
	'******************************************************************************
	'関数名 : CONFprncal
	'機能   : 印刷準備
	'引数   : classMAX  対象クラス数(戻り)
	'       : lessonMAX 対象科目数(戻り)
	'
	'戻り値 : なし
	
	'備考   :
	'******************************************************************************
	Public Sub CONFprncal(ByRef classMAX As Short, ByRef lessonMAX As Short)
		
		Dim e As Short
		
		' This is the same rebuild done at the start of prnCALALLCLSDF. The "." corner name lets
		' row 0 and column 0 pass the non-empty-name checks in the callers.
		ReDim CalALL(ClassCount + 1, LessonColumnMax + 1)
		CalALL(0, 0).iNUM = 0
		CalALL(0, 0).sNAME = "."
		
		'クラス数の判定
		classMAX = 0
		lessonMAX = 0
		Dim k As Short
		For k = 1 To ClassCount
			If gintPrnOptClass(k) = 1 Then
				subClsNenRan(k)
				classMAX = classMAX + 1 '科目数を数える
				gintDONE = gintDONE + 1
			End If
		Next 
		
		' lessonMAX counts header columns with a positive iNUM, the same test the print routine
		' uses to size its columns.
		For e = 1 To LessonColumnMax
			If CalALL(0, e).iNUM > 0 Then
				lessonMAX = lessonMAX + 1
			End If
		Next e
	End Sub
	
End Module
