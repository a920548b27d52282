' Shows one month of a 367-entry year table as a drawn grid and lets the user open a day for
' editing, either as a plain calendar or, when gintCalender is nonzero, as actual lesson records.
' On Shown the form copies Nenkan into workNenKan and fills the month list. Each month change runs
' subpicCalenderSET to place day indexes in CalendarGrid, then subpicCalenderDISP to paint them.
' Clicking a day fills the shared work* globals, opens a child dialog and repaints. Edits stay in
' workNenKan and WorkNnTBL until FormClosed, which copies them into Nenkan and ActualRecords on
' OK, or on a plain close after any day was opened.
Option Strict Off
Option Explicit On
Friend Class frmCalSet
	Inherits System.Windows.Forms.Form

	Private Const BsizeX As Short = 1000
	Private Const BsizeY As Short = 700
	''' <summary>
	''' Set to 1 once a day cell has been opened, so that closing the form without a button still
	''' counts as OK.
	''' </summary>
	Private UpdateFlg As Short
	''' <summary>
	''' Close result read by the caller: 0 closed without a button, 1 OK, 2 Cancel.
	''' </summary>
	Public FrmCalendType As Short = 0
	Private HelpContextID As String
	''' <summary>
	''' Re-entry guard for picCalender_MouseDown: 1 while a day click is being handled, so clicks
	''' pumped by DoEvents during the child dialog or the redraw are ignored.
	''' </summary>
	Private bk As Short

	Private Sub cmbNenGetu_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbNenGetu.SelectedIndexChanged

		Dim i As Short
		'年月変更時

		cmbNenGetu.Enabled = False
		' Converts the 0-based list index to the 1-based month position that intNenGetu is
		' compared with.
		i = cmbNenGetu.SelectedIndex + 1
		subpicCalenderSET(i)

		'カレンダー表示
		subpicCalenderDISP()

		cmbNenGetu.Enabled = True
		If cmbNenGetu.Visible = True Then cmbNenGetu.Focus()

	End Sub

	Private Sub MonthButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NextMonthButton.Click, PreviousMonthButton.Click

		' Tag 0 is the previous-month button and 1 is the next-month button. Only SelectedIndex is
		' changed here; the SelectedIndexChanged handler does the rebuild and redraw.
		Dim Index As Short = eventSender.Tag
		'UPGRADE_WARNING: イベント cmdCal.Click の動作が Visual Basic 6.0 と Visual Basic .NET で異なる可能性があります。 詳細については、ヘルプを参照してください。
		'ヘルプより「アップグレードする際の警告メッセージ 42」
		Select Case Index
			'UPGRADE_WARNING: オブジェクト cmdCal の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
			Case 0
				If cmbNenGetu.SelectedIndex > 0 Then cmbNenGetu.SelectedIndex = cmbNenGetu.SelectedIndex - 1
			Case 1
				' Keeps the index within the twelve entries (0 to 11), so stepping past either end
				' does nothing.
				If cmbNenGetu.SelectedIndex < 11 Then cmbNenGetu.SelectedIndex = cmbNenGetu.SelectedIndex + 1
		End Select

	End Sub

	Private Sub ComOkCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCancel_3.Click, _ComOkCancel_2.Click, _ComOkCancel_1.Click, _ComOkCancel_0.Click

		Dim Index As Short = eventSender.Tag
		'UPGRADE_WARNING: イベント cmdOkCancel.Click の動作が Visual Basic 6.0 と Visual Basic .NET で異なる可能性があります。 詳細については、ヘルプを参照してください。
		'ヘルプより「アップグレードする際の警告メッセージ 42」
		Select Case Index
			'UPGRADE_WARNING: オブジェクト cmdOkCancel の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
			Case 0 'ＯＫボタンのアクティベートイベント
				' Only sets the result and closes; the copy-back happens in frmCalSet_FormClosed.
				FrmCalendType = 1
				Me.Close()
			Case 1 'ｷｬﾝｾﾙボタンのアクティベートイベント
				FrmCalendType = 2
				Me.Close()
				'UPGRADE_WARNING: オブジェクト cmdOkCancel の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
			Case 2 'ヘルプ
				fileout.subHELPOpen((Me), HelpContextID)
				'UPGRADE_WARNING: オブジェクト cmdOkCancel の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
			Case 3 '計算期間
				frmKikan.ShowDialog(fmdiNenkan)
		End Select

	End Sub

	Private Sub frmCalSet_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
		Dim i As Short

		'終了フラグ初期化
		UpdateFlg = 0
		FrmCalendType = 0

		'UPGRADE_WARNING: オブジェクト gintMOUSE_HOURGLASS の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
		SetMousePtr(gintMOUSE_HOURGLASS)

		' The mode chooses the title and the help page passed to subHELPOpen.
		If gintCalender = 0 Then
			Me.Text = "カレンダ設定"
			HelpContextID = "html/20071cxc.htm"
		Else
			Me.Text = "授業実績の入力"
			HelpContextID = "html/20075mpc.htm"
		End If

		Me.Top = 0 : Me.Left = 0 : Me.Width = CInt(473.6 / GSngSysFntHRatio) : Me.Height = CInt(1120 / 3 / GSngSysFntHRatio)

		'自動表示のための設定
		ReDim workNenKan(366)
		ReDim WorkNnTBL(366)
		For i = 0 To 366
			workNenKan(i).Initialize()
			WorkNnTBL(i).Initialize()
			' Every later edit works on workNenKan, so Nenkan stays as it was unless the form
			' closes with an OK result.
			workNenKan(i) = Nenkan(i).Clone(Nenkan(i))
		Next i

		'プルダウンメニューに年月格納
		cmbNenGetu.Enabled = False
		cmbNenGetu.Items.Clear()
		For i = 1 To 12
			cmbNenGetu.Items.Add(gstrNENGETU(i))
		Next i
		cmbNenGetu.Enabled = True

		' After Items.Clear the index is -1, so assigning a valid stored index raises
		' SelectedIndexChanged, which builds and draws the first month.
		cmbNenGetu.SelectedIndex = gintcmbNenGetu

		'UPGRADE_WARNING: オブジェクト gintMOUSE_DEFAULT の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
		SetMousePtr(gintMOUSE_DEFAULT)

	End Sub

	Private Sub subpicCalenderSET(ByRef NnGg As Short)

		Dim i, ii As Short
		Dim FLG As Short
		Dim wkCnt As Short

		' Only 1 to 12 are valid positions; anything else leaves CalendarGrid and the drawing
		' unchanged.
		If NnGg < 1 Or NnGg > 12 Then Exit Sub

		'カレンダバッファ配列の初期化
		ReDim CalendarGrid(6, 5)
		'該当年月の先頭日に達するまでカーソル移動
		i = 1
		' Entry 0 is skipped. The scan stops at the first day of the requested month, which
		' assumes such a day exists in the table.
		Do Until workNenKan(i).intNenGetu = NnGg
			i = i + 1
		Loop

		'カレンダバッファに日付をセット
		FLG = 0 : ii = 0
		Do Until FLG <> 0
			' Columns are _weekday values, with 0 as Monday and 6 as Sunday, matching the header
			' and the click labels. Rows are weeks. For example, a month starting on Wednesday
			' puts its first index at (2, 0), and the following Monday goes to (0, 1).
			CalendarGrid(workNenKan(i)._weekday, ii) = i
			'土曜日の場合
			If workNenKan(i)._weekday = 6 Then
				ii = ii + 1
				' The grid holds at most six weeks, so filling stops after the sixth Sunday even
				' if days remain.
				If ii = 6 Then FLG = 1
			End If
			i = i + 1
			If i > 366 Then
				FLG = 1
			Else
				' Filling also stops at the end of the table or when the next entry belongs to
				' another month; unused cells stay 0 and are skipped when drawing and clicking.
				If workNenKan(i).intNenGetu <> NnGg Then FLG = 1
			End If
		Loop

	End Sub

	Public Sub subpicCalenderDISP()

		Dim i, J As Short
		Dim ii, jj As Short
		Dim xdot, ydot As Single
		Dim xval, yval As Single
		Dim oldfcolor As Integer
		'１セルのサイズ
		xdot = picCalender.Width / 7
		' One header row plus six week rows gives seven rows, the same divisor as the seven
		' columns. xval and yval are a quarter of a cell and are used as margins.
		ydot = picCalender.Height / 7

		'１ドットに対する座標
		xval = picCalender.Width / 28
		yval = picCalender.Height / 28

		'描画の初期化
		Dim oldImage As System.Drawing.Image = picCalender.Image
		picCalender.Image = Nothing
		' The previous bitmap is disposed before a new one is attached, so repeated redraws do not
		' hold old images.
		If oldImage IsNot Nothing Then oldImage.Dispose()
		'UPGRADE_WARNING: PictureBox プロパティの picCalender.Picture には新しい動作があります。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B9E-B78B-900A57FE16F3"'をクリックしてください。
		picCalender.Image = New System.Drawing.Bitmap(picCalender.Width, picCalender.Height)

		'文字サイズ設定
		picCalender.Font = CFontSize(picCalender.Font, 20)

		'Graphcis 設定 
		Dim gPicCalender As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(picCalender.Image)
		gPicCalender.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

		'曜日表示
		For i = 0 To 6
			' Maps column i to WeekdayName's numbering, where 1 is Sunday: columns 0 to 5 give 2
			' to 7 (Monday to Saturday) and column 6 wraps to 1 (Sunday). Saturday is drawn blue
			' and Sunday red.
			ii = i + 2 : If ii > 7 Then ii = 1
			If ii = 7 Then
				picCalender.ForeColor = System.Drawing.Color.Blue
			ElseIf ii = 1 Then 
				picCalender.ForeColor = System.Drawing.Color.Red
			Else
				picCalender.ForeColor = System.Drawing.Color.Black
			End If

			PFNLMaker(gPicCalender, xdot * i + xval, 0, xdot * (i + 1) - xval, ydot - yval, RGB(255, 255, 255), RGB(0, 0, 0), 1)


			'UPGRADE_WARNING: オブジェクト CFontSize() の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
			PSTRMaker(xdot * i + xval, yval * 0.3!, WeekdayName(ii).Substring(0, 1), picCalender.Font, picCalender.ForeColor, gPicCalender)

		Next i

		'"ﾌﾟﾛｯﾄ"
		picCalender.ForeColor = System.Drawing.Color.Black
		For jj = 0 To 5
			For ii = 0 To 6
				'該当する日がある時
				If CalendarGrid(ii, jj) > 0 Then
					'授業がある場合
					If gintCalender = 0 Then
						' The cell background depends on intJigen(0): codes 2 and 3 get yellow,
						' code 9 gets light red, and anything else gets white.
						Select Case workNenKan(CalendarGrid(ii, jj)).intJigen(0)
							Case 2 'COMMON.InShu_QB_FILEGATHER.gCOBIHOLY
								' Week row jj is drawn one row below the header; its top is (jj +
								' 1) * ydot - yval / 2.
								PRFLMaker(gPicCalender, ii * xdot, jj * ydot + ydot - yval + yval / 2, (ii + 1) * xdot - 8, (jj + 1) * ydot + ydot - yval * 1.5 + yval / 2, QBColor(14))
							Case 3 'YOBIHOLY
								PRFLMaker(gPicCalender, ii * xdot, jj * ydot + ydot - yval + yval / 2, (ii + 1) * xdot - 8, (jj + 1) * ydot + ydot - yval * 1.5 + yval / 2, QBColor(14))
							Case 9 'SENKYO
								PRFLMaker(gPicCalender, ii * xdot, jj * ydot + ydot - yval + yval / 2, (ii + 1) * xdot - 8, (jj + 1) * ydot + ydot - yval * 1.5 + yval / 2, QBColor(12))
							Case Else
								PRFLMaker(gPicCalender, ii * xdot, jj * ydot + ydot - yval + yval / 2, (ii + 1) * xdot - 8, (jj + 1) * ydot + ydot - yval * 1.5 + yval / 2, QBColor(15))
						End Select
					Else
						'授業実績入力の場合
						'試験がある場合
						If ActualRecords(CalendarGrid(ii, jj)).CLMAX > 0 Then
							Select Case workNenKan(CalendarGrid(ii, jj)).intJigen(0)
								Case 2 'COMMON.InShu_QB_FILEGATHER.gCOBIHOLY
									PRFLMaker(gPicCalender, ii * xdot, jj * ydot + ydot - yval + yval / 2, (ii + 1) * xdot - 8, (jj + 1) * ydot + ydot - yval * 1.5 + yval / 2, RGB(255, 255, 0))
								Case 3 'YOBIHOLY
									PRFLMaker(gPicCalender, ii * xdot, jj * ydot + ydot - yval + yval / 2, (ii + 1) * xdot - 8, (jj + 1) * ydot + ydot - yval * 1.5 + yval / 2, RGB(255, 255, 0))
								Case 9 'SENKYO
									PRFLMaker(gPicCalender, ii * xdot, jj * ydot + ydot - yval + yval / 2, (ii + 1) * xdot - 8, (jj + 1) * ydot + ydot - yval * 1.5 + yval / 2, RGB(255, 0, 0))
								Case Else
									PRFLMaker(gPicCalender, ii * xdot, jj * ydot + ydot - yval + yval / 2, (ii + 1) * xdot - 8, (jj + 1) * ydot + ydot - yval * 1.5 + yval / 2, QBColor(15))
							End Select
						Else
							Select Case workNenKan(CalendarGrid(ii, jj)).intJigen(0)
								Case 2 'COMMON.InShu_QB_FILEGATHER.gCOBIHOLY
									PRFLMaker(gPicCalender, ii * xdot, jj * ydot + ydot - yval + yval / 2, (ii + 1) * xdot - 8, (jj + 1) * ydot + ydot - yval * 1.5 + yval / 2, RGB(224, 224, 0))
								Case 3 'YOBIHOLY
									PRFLMaker(gPicCalender, ii * xdot, jj * ydot + ydot - yval + yval / 2, (ii + 1) * xdot - 8, (jj + 1) * ydot + ydot - yval * 1.5 + yval / 2, RGB(224, 224, 0))
								Case 9 'SENKYO
									PRFLMaker(gPicCalender, ii * xdot, jj * ydot + ydot - yval + yval / 2, (ii + 1) * xdot - 8, (jj + 1) * ydot + ydot - yval * 1.5 + yval / 2, RGB(224, 0, 0))
								Case Else
									PRFLMaker(gPicCalender, ii * xdot, jj * ydot + ydot - yval + yval / 2, (ii + 1) * xdot - 8, (jj + 1) * ydot + ydot - yval * 1.5 + yval / 2, RGB(224, 224, 224))
							End Select
						End If
					End If
					'ＤＯＥＶＥＮＴＳ
					System.Windows.Forms.Application.DoEvents()
					'文字列設定(日付け)
					picCalender.Font = CFontSize(picCalender.Font, 9)
					'UPGRADE_WARNING: オブジェクト CFontSize() の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
					PSTRMaker(ii * xdot, jj * ydot + ydot - yval + yval / 2, workNenKan(CalendarGrid(ii, jj)).intNiti & "日", picCalender.Font, picCalender.ForeColor, gPicCalender)

					'授業実績入力の場合
					Dim sngOldSize As Single
					' Shown only when ntype is neither 0 nor 10. The text is ntype followed by
					' "0%", so ntype 5 shows "50%授業". The font is shrunk to 80% for this label and
					' then restored to the day-number size.
					If workNenKan(CalendarGrid(ii, jj)).ntype <> 0 And workNenKan(CalendarGrid(ii, jj)).ntype <> 10 Then
						sngOldSize = picCalender.Font.SizeInPoints
						picCalender.Font = CFontSize(picCalender.Font, picCalender.Font.SizeInPoints * 0.8!)
						'UPGRADE_WARNING: オブジェクト CFontSize() の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
						PSTRMaker((ii * xdot + picCalender.Font.SizeInPoints * 3 / GSngSysFntHRatio), jj * ydot + ydot - yval + yval / 2, Format(workNenKan(CalendarGrid(ii, jj)).ntype, "##") & "0%授業", picCalender.Font, picCalender.ForeColor, gPicCalender)

						'UPGRADE_WARNING: オブジェクト CFontSize() の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
						picCalender.Font = CFontSize(picCalender.Font, sngOldSize)

					End If

					'Memo
					'UPGRADE_WARNING: オブジェクト CFontSize() の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
					PSTRMaker(ii * xdot, jj * ydot + ydot + yval / 3 * 2, WrapTextFirstPage(Trim(CStr(workNenKan(CalendarGrid(ii, jj)).strMemo)), 5, 1), picCalender.Font, picCalender.ForeColor, gPicCalender)

					'行事
					'UPGRADE_WARNING: オブジェクト CFontSize() の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
					PSTRMaker(ii * xdot, (jj * ydot + ydot + yval * 1.5 + yval / 2), WrapTextFirstPage(Trim(CStr(workNenKan(CalendarGrid(ii, jj)).strGyoji)), 5, 1), picCalender.Font, picCalender.ForeColor, gPicCalender)
				End If

			Next ii
		Next jj
		' All drawing has gone into the bitmap; Refresh then makes the picture box show the
		' finished image at once.
		gPicCalender.Dispose()
		'全体表示
		picCalender.Refresh()

		GC.Collect()   ' ガベージコレクションの実行
		'ＤＯＥＶＥＮＴＳ
		System.Windows.Forms.Application.DoEvents()

	End Sub

	Private Sub frmCalSet_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

		Dim i As Short

		'UPGRADE_WARNING: cmbNenGetu の既定プロパティを解決できませんでした。' 年月表示
		gintcmbNenGetu = cmbNenGetu.SelectedIndex

		' A close by the window's close box after a day was opened is treated the same as OK.
		If FrmCalendType = 0 And UpdateFlg = 1 Then
			FrmCalendType = 1
		End If

		' On Cancel, or on a close with nothing opened, only the updated marks are cleared;
		' workNenKan is never copied back.
		If FrmCalendType = 2 Or FrmCalendType = 0 Then
			For i = 0 To 366
				WorkNnTBL(i).updated = False
			Next i
		Else
			'UPGRADE_WARNING: オブジェクト gintMOUSE_HOURGLASS の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
			SetMousePtr(gintMOUSE_HOURGLASS)

			'通常カレンダ、実績カレンダを更新した場合
			For i = 0 To 366
				Nenkan(i) = workNenKan(i).Clone(workNenKan(i))
				'実績日課編集中の日付、またこれまでに更新した日付に対して
				If gintCalender = 1 And WorkNnTBL(i).JikanFile <> "" OrElse WorkNnTBL(i).updated Then
					ActualRecords(i) = WorkNnTBL(i).Clone(WorkNnTBL(i))
				End If
				WorkNnTBL(i).updated = False
			Next i

			' Tells the rest of the program that calendar data changed.
			gintUpdateFlg = 1
			'UPGRADE_WARNING: オブジェクト gintMOUSE_DEFAULT の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
			SetMousePtr(gintMOUSE_DEFAULT)
		End If

	End Sub


	Private Sub picCalender_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picCalender.MouseDown

		' MouseButtons values are bit flags, so this division maps Left to 1, Right to 2, Middle
		' to 4, XButton1 to 8 and XButton2 to 16.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X_Renamed As Single = eventArgs.X
		Dim Y_Renamed As Single = eventArgs.Y
		Dim jjj As Short
		Dim a1 As Short
		Dim a2 As String
		Dim iii, jjjj As Short

		' The mouse side buttons page months the same way as the arrow buttons: XButton2 goes
		' forward and XButton1 goes back.
		If Button = 16 Then
			MonthButton_Click(NextMonthButton, New System.EventArgs())
			Exit Sub
		End If
		If Button = 8 Then
			MonthButton_Click(PreviousMonthButton, New System.EventArgs())
			Exit Sub
		End If
		If bk = 1 Then
			System.Windows.Forms.Application.DoEvents()
			Exit Sub
		End If

		bk = 1

		'ポインタの位置に一致する日付を検索
		jjj = Int((X_Renamed + picCalender.Width * 0.01) / (picCalender.Width / 7))
		If jjj > 6 Then jjj = 6
		' The row subtracts 0.78 of a cell for the header. With a height of 700 (cell 100), Y =
		' 250 gives (250 - 78) / 100 = 1.72, so week row 1. Y = 50 gives -0.28, which Int floors
		' to -1, and that click is rejected below.
		jjjj = Int((Y_Renamed - picCalender.Height / 7 * 0.78) / (picCalender.Height / 7))


		'わく外をクリックし時の処理
		If jjjj < 0 Or jjjj >= 6 Then
			bk = 0
			Exit Sub
		End If
		' Empty cells and clicks outside the six week rows reset the guard and do nothing.
		If Not CalendarGrid(jjj, jjjj) > 0 Then
			bk = 0
			Exit Sub
		End If

		UpdateFlg = 1

		Select Case jjj
			Case 0 : a2 = "（月）"
			Case 1 : a2 = "（火）"
			Case 2 : a2 = "（水）"
			Case 3 : a2 = "（木）"
			Case 4 : a2 = "（金）"
			Case 5 : a2 = "（土）"
			Case 6 : a2 = "（日）"
			Case Else
				a2 = "（曜日エラー）"
		End Select

		'UPGRADE_WARNING: オブジェクト cal() の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
		'UPGRADE_WARNING: オブジェクト jjj, jjjj の既定プロパティを解決できませんでした。 詳細については、ヘルプを参照してください。
		workDaysetcap = gstrNENGETU(workNenKan(CalendarGrid(jjj, jjjj)).intNenGetu) & Format(workNenKan(CalendarGrid(jjj, jjjj)).intNiti, "\/#0 ") & a2
		workNenIndex = CalendarGrid(jjj, jjjj)

		' workIJigen takes a copy of all nine intJigen codes of the clicked day for the child
		' dialog to work on.
		ReDim workIJigen(8)
		For a1 = 0 To 8
			workIJigen(a1) = workNenKan(workNenIndex).intJigen(a1)
		Next a1

		'後は繰り返し値を入力した日まで複写するだけ！
		'通常カレンダー編集
		If gintCalender = 0 Then
			'カレンダー子画面の呼び出し
			frmCalChilSet.ShowDialog(fmdiNenkan)

			'実績カレンダー編集
		Else
			WorkNnTBL(workNenIndex) = ActualRecords(workNenIndex).Clone(ActualRecords(workNenIndex))
			'曜日又は、日の時、通常授業実績から複写
			If strOBIflg = "" = False And ActualRecords(workNenIndex)._periodNumbers(0) = 0 Then
				jjjj = 0
				For iii = workNenIndex To 1 Step -1
					If WorkNnTBL(iii).JikanFile <> "" OrElse WorkNnTBL(iii).updated Then
						jjjj = WorkNnTBL(iii)._periodNumbers(0)
					Else
						jjjj = ActualRecords(iii)._periodNumbers(0)
					End If
					If jjjj > 0 Then Exit For
				Next iii
				For iii = 1 To gintHMAX
					If workNenKan(workNenIndex).intDayindex > 0 Then
						' gintobiNum has 8 slots per day index; for example, day index 2 and
						' period 3 read slot 11. Each flagged period takes the next number and
						' wraps from obiMAX back to 1. For example, with a previous value of 4,
						' obiMAX of 5 and two flagged periods, the periods get 5 and 1, and slot 0
						' gets 1.
						If gintobiNum((workNenKan(workNenIndex).intDayindex - 1) * 8 + iii) > 0 Then
							jjjj = jjjj + 1 : If jjjj > obiMAX Then jjjj = 1
							WorkNnTBL(workNenIndex)._periodNumbers(iii) = jjjj
						End If
					Else
						WorkNnTBL(workNenIndex)._periodNumbers(iii) = 0
					End If
				Next iii
				' Slot 0 keeps the last number used, so the next backward search can continue from
				' it.
				WorkNnTBL(workNenIndex)._periodNumbers(0) = jjjj
			End If
			frmCalChilSet2.ShowDialog(fmdiNenkan)
		End If

		'カレンダー描画
		subpicCalenderDISP()

		' The guard is released only after the dialog and the redraw have finished.
		bk = 0
		Me.BringToFront()
		'ＤＯＥＶＥＮＴＳ
		System.Windows.Forms.Application.DoEvents()

	End Sub

End Class
