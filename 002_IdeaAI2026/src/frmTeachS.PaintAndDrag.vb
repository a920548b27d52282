' Loads one teacher's record from the shared Teach array into the detail form: name fields,
' colours, per-day and per-period limits, constraint checkboxes and the homeroom list. It then
' sizes the font from the picture area and repaints the timetable pictures. Resize saves the
' normal window size and reruns that load. Hovering the timetable maps the pointer to a day/hour
' cell and shows a tooltip for the lesson there. Double-clicking the remaining-lessons grid copies
' that row into shared proposal variables and opens the proposal window. sFin, tb and ta keep
' handlers from running during a load or running twice at once.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmTeachS
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
#End Region 
	
	Public Sub frmTeachS_Paint(ByVal eventSender As System.Object) 
		eventSender = Me
		
		Dim c As Integer
		Dim tCNT As Integer
		Dim jJD As Integer
		Dim jJH As Integer
		Dim Max1 As Integer
		Dim Ten As Integer
		' sFin stays False until the end of the load, so Resize and Option2_CheckedChanged return
		' at once while controls are being set from code.
		sFin = False
		Me.SuspendLayout()
		
		Try
			
			
			' Val gives 0 for empty or non-numeric caption text, which selects record 0.
			tNO = Val(lblTeach.Text) 'V1.24.1.0
			' And binds tighter than Or, so this reads (tNO = 0 And gintUsers = 1) Or tNO >
			' gintTeach. Record 0 is shown as unset when gintUsers is not 1, while a number past
			' the teacher count closes the form.
			If tNO = 0 And gintUsers = 1 Or tNO > gintTeach Then  'V1.24.1.0
			Close()
			Exit Sub
			End If
			' A stored colour of 0 counts as no colour, so the swatch falls back to the button
			' face colour instead of black.
			If gintTColorFlg > 0 Then
				_txtName_0.ForeColor = ColorTranslator.FromOle(Teach(tNO).lngColor)
				_txtName_1.ForeColor = ColorTranslator.FromOle(Teach(tNO).lngColor)
				_txtName_2.ForeColor = ColorTranslator.FromOle(Teach(tNO).lngColor)
				Command7.Enabled = True
				If Teach(tNO).lngColor = 0 Then
					Picture3.BackColor = SystemColors.Control  'vbButtonFace
				Else
					Picture3.BackColor = ColorTranslator.FromOle(Teach(tNO).lngColor) 'lngColor
				End If
			Else
				_txtName_0.ForeColor = Color.Black
				_txtName_1.ForeColor = Color.Black
				_txtName_2.ForeColor = Color.Black
				Command7.Enabled = False
				Picture3.BackColor = System.Drawing.SystemColors.Control  'vbButtonFace
			End If
			_txtName_0.Text = Trim(Teach(tNO).strName) 'V1.24.1.0
			_txtName_1.Text = Trim(Teach(tNO).strName1)
			_txtName_2.Text = Trim(Teach(tNO).strName2)
			' iLock packs two flags into its digits: tens give Lockflg and units give JyuFLG. For
			' example, 11 gives 1 and 1, and 10 gives 1 and 0.
			Lockflg = Int(Teach(tNO).iLock / 10)
			JyuFLG = Teach(tNO).iLock Mod 10
			If tNO = 0 Then
				Text = "先生の詳細（ 未設定 )"
			Else '授業数計上
				' Only real teachers get a lesson count; the caption shows tCNT as it stands after
				' fTJcheck is called with it.
				fTJcheck(tNO, jJD, jJH, tCNT, Max1, Ten)
				Me.Text = "先生の詳細（" & Trim(Teach(tNO).strName) & " " & tCNT & "h)"
			End If
			_Text1_0.Text = Trim(Teach(tNO).strZoku4)
			_Text1_2.Text = Trim(Teach(tNO).strZoku2)
			
			_Text1_3.Text = Trim(Teach(tNO).strZoku6)
			
			' Limits are stored signed: a positive value means the limit is on, and a negative one
			' keeps the number while it is off. Abs therefore shows the magnitude in either case.
			Text1JKN.Text = Trim(System.Math.Abs(Teach(tNO).optNJKN) & "") 'V1.24.2.1
			If gintJyugyo > 0 Or gintSJyugyo > 0 Then
				Command2.Enabled = True
			Else
				Command2.Enabled = False
			End If
			' Each limit checkbox is disabled while its state is set and enabled again afterwards.
			' The same pattern repeats for the AM, PM and Kousoku limits below.
			CheckJIKAN.Enabled = False
			If Teach(tNO).optMAX > 0 Then
				CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Checked
				TextDAY.Enabled = True
				TextDAY.Text = System.Math.Abs(Teach(tNO).optMAX) 'V1.24.2.1
			Else
				CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Unchecked
				' Under Option Strict Off any non-zero number is True, so this branch catches
				' negative (switched-off) values. For example, -5 shows "5" in a disabled box,
				' while 0 shows "0".
				If Teach(tNO).optMAX Then   'V1.26.0.3
					TextDAY.Text = System.Math.Abs(Teach(tNO).optMAX)  'V1.24.2.1
				Else
					TextDAY.Text = 0
				End If
				TextDAY.Enabled = False
			End If
			CheckJIKAN.Enabled = True
			
			
			CheckJIKAN_AM.Enabled = False
			If Teach(tNO).optMAXAM > 0 Then
				CheckJIKAN_AM.CheckState = System.Windows.Forms.CheckState.Checked
				TextDAY_AM.Enabled = True
				TextDAY_AM.Text = System.Math.Abs(Teach(tNO).optMAXAM)    'V1.24.2.1
			Else
				CheckJIKAN_AM.CheckState = System.Windows.Forms.CheckState.Unchecked
				
				If Teach(tNO).optMAXAM Then   'V1.26.0.3
					TextDAY_AM.Text = System.Math.Abs(Teach(tNO).optMAXAM)  'V1.24.2.1
				Else
					TextDAY_AM.Text = 0
				End If
				TextDAY_AM.Enabled = False
			End If
			CheckJIKAN_AM.Enabled = True
			
			
			CheckJIKAN_PM.Enabled = False
			If Teach(tNO).optMAXPM > 0 Then
				CheckJIKAN_PM.CheckState = System.Windows.Forms.CheckState.Checked
				TextDAY_PM.Enabled = True
				TextDAY_PM.Text = System.Math.Abs(Teach(tNO).optMAXPM)    'V1.24.2.1
			Else
				CheckJIKAN_PM.CheckState = System.Windows.Forms.CheckState.Unchecked
				
				If Teach(tNO).optMAXPM Then   'V1.26.0.3
					TextDAY_PM.Text = System.Math.Abs(Teach(tNO).optMAXPM)  'V1.24.2.1
				Else
					TextDAY_PM.Text = 0
				End If
				TextDAY_PM.Enabled = False
			End If
			CheckJIKAN_PM.Enabled = True
			
			
			CheckJIKAN_Kousoku.Enabled = False
			If Teach(tNO).optMAXKousoku > 0 Then
				CheckJIKAN_Kousoku.CheckState = System.Windows.Forms.CheckState.Checked
				TextDAY_Kousoku.Enabled = True
				TextDAY_Kousoku.Text = System.Math.Abs(Teach(tNO).optMAXKousoku) 'V1.24.2.1
			Else
				CheckJIKAN_Kousoku.CheckState = System.Windows.Forms.CheckState.Unchecked
				
				If Teach(tNO).optMAXKousoku Then   'V1.26.0.3
					TextDAY_Kousoku.Text = System.Math.Abs(Teach(tNO).optMAXKousoku)  'V1.24.2.1
				Else
					TextDAY_Kousoku.Text = 0
				End If
				TextDAY_Kousoku.Enabled = False
			End If
			CheckJIKAN_Kousoku.Enabled = True
			
			
			' The Hiruyasumi option is only enabled when the Kousoku limit is on, whatever its own
			' stored state.
			CheckJIKAN_KousokuHiruyasumi.Enabled = False
			If Teach(tNO).optMAXKousokuHiruyasumi > 0 Then
				CheckJIKAN_KousokuHiruyasumi.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				CheckJIKAN_KousokuHiruyasumi.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			If Teach(tNO).optMAXKousoku > 0 Then
				CheckJIKAN_KousokuHiruyasumi.Enabled = True
			End If
			
			
			CheckREN.Enabled = False
			' A teacher with no own value of their own still gets the REN section when the global
			' gintOPTREN is set. In that case the text shows the global default.
			If Teach(tNO).optRENs > 0 OrElse gintOPTREN > 0 Then      'V1.24.2.2
				
				If Teach(tNO).optRENs > 0 Then      'V1.24.2.2
					CheckREN.CheckState = System.Windows.Forms.CheckState.Checked
					TextRen.Enabled = True
				Else
					TextRen.Enabled = False
				End If
				
				TextRen.Text = System.Math.Abs(Teach(tNO).optRENs)   'V1.24.2.1
				If gintHiruyasumi > 0 Then
					CheckRENBRK.Enabled = True
				Else
					CheckRENBRK.Enabled = False
				End If
			Else
				CheckREN.CheckState = System.Windows.Forms.CheckState.Unchecked
				TextRen.Text = System.Math.Abs(gintOPTREN)   'V1.24.2.1
				CheckRENBRK.Enabled = False
			End If
			CheckREN.Enabled = True
			
			
			' JyuFLG 1 switches to the Frame3 panel. Command6 needs itteCount above 0, and
			' Command8 stays off when itteCountMAX is 0 or the count has reached it.
			If JyuFLG = 1 Then
				Command2.Text = "設定へ"
				Frame2.Visible = False
				Frame3.Visible = True
				If ItteModosi.itteCount > 0 Then
					Command6.Enabled = True
				Else
					Command6.Enabled = False
				End If
				
				If ItteModosi.itteCountMAX = 0 Or ItteModosi.itteCount = ItteModosi.itteCountMAX Then
					Command8.Enabled = False
				Else
					Command8.Enabled = True
				End If
			Else
				Frame2.Visible = True
				Frame3.Visible = False
				Command2.Text = "手直しへ"
			End If
			
			grdNOKORISET()
			' Lockflg 1 hides the tab area and sets the toggle button caption to show all.
			If Lockflg = 1 Then
				comMODE.Text = "全て表示"
				TabControl1.Visible = False
			Else
				comMODE.Text = "上部を隠す"
				TabControl1.Visible = True
			End If
			
			
			' Combo item 0 is the no-homeroom entry and item c is class c. intRoom is found by
			' matching strZoku3 against class names, and the last match wins. If nothing matches,
			' the earlier intRoom is kept.
			If gintClass > 0 Then
				Combo1.Items.Clear()
				Combo1.Enabled = False
				Combo1.Items.Insert(0, "担任なし")
				For c = 1 To gintClass
					Combo1.Items.Insert(c, Trim(Class_Renamed(c).strName))
					If Trim(Teach(tNO).strZoku3) = Trim(Class_Renamed(c).strName) Then
						Teach(tNO).intRoom = c
					End If
				Next 
				' Keeps SelectedIndex inside the item range when intRoom points past the current
				' class count.
				If Teach(tNO).intRoom > gintClass Then    '2005/02/11
					Teach(tNO).intRoom = 0
				End If
				Combo1.SelectedIndex = Teach(tNO).intRoom
				Combo1.Enabled = True
			Else
				Combo1.Items.Clear()
				Combo1.Items.Add("＊")
				Combo1.Enabled = False
			End If
			
			' These boxes stay disabled while their states are written below and are all enabled
			' again together afterwards.
			_Check1_0.Enabled = False
			_Check1_1.Enabled = False
			_Check1_2.Enabled = False
			CheckNJKN.Enabled = False
			CheckONAJ.Enabled = False
			CheckCLREN.Enabled = False
			CheckGOZEN.Enabled = False
			Check1JKin.Enabled = False
			CheckREN.Enabled = False
			'2019.09.07  追加 学年希望、同一学校希望、同一学校重複不希望
			CheckGakunen.Enabled = False
			CheckSchoolRen.Enabled = False
			CheckSchoolPerDay.Enabled = False
			'2019.09.07  追加 学年希望、同一学校希望、同一学校重複不希望
			
			If Teach(tNO).strZoku5 = "非常勤" Then
				_Check1_0.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				_Check1_0.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			
			If Teach(tNO).optRENZOK = 1 Then
				_Check1_1.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				_Check1_1.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			
			If Teach(tNO).opt1JKN = 1 Then
				_Check1_2.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				_Check1_2.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			
			If Teach(tNO).optNJKN >= 1 Then
				CheckNJKN.CheckState = System.Windows.Forms.CheckState.Checked
				Text1JKN.Enabled = True
			Else
				CheckNJKN.CheckState = System.Windows.Forms.CheckState.Unchecked
				Text1JKN.Enabled = False
			End If
			
			' The morning and single-period options are available when the teacher's own optNJKN
			' is set or the global gintOPT1JKN is on. Otherwise CheckNJKN is forced off.
			If Teach(tNO).optNJKN >= 1 OrElse gintOPT1JKN > 0 Then
				CheckGOZEN.Enabled = True
				Check1JKin.Enabled = True
			Else
				CheckNJKN.CheckState = System.Windows.Forms.CheckState.Unchecked
				CheckGOZEN.Enabled = False
				Check1JKin.Enabled = False
			End If
			
			'2019.08.07 オリジナル制約依頼 追加
			If Teach(tNO).optONAJ >= 1 Then
				CheckONAJ.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				CheckONAJ.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			'2019.08.07 オリジナル制約依頼 追加
			If Teach(tNO).optRENBRK = 0 Then
				CheckRENBRK.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				CheckRENBRK.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			If Teach(tNO).optTCLSRen = 1 Then
				CheckCLREN.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				CheckCLREN.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			If Teach(tNO).optGOZEN = 1 Then
				CheckGOZEN.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				CheckGOZEN.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			If Teach(tNO).opt1JKin = 1 Then
				Check1JKin.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				Check1JKin.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			' This runs after the earlier REN branch, so TextRen ends up with the teacher's own
			' magnitude even where the global default was shown before.
			TextRen.Text = System.Math.Abs(Teach(tNO).optRENs).ToString  'V1.24.1.0
			If Teach(tNO).optRENs > 0 Then 'V1.24.1.0
				CheckREN.CheckState = System.Windows.Forms.CheckState.Checked
				TextRen.Enabled = True
			Else
				CheckREN.CheckState = System.Windows.Forms.CheckState.Unchecked
				TextRen.Enabled = False
			End If
			
			If Teach(tNO).optSameGakunen > 0 Then
				CheckGakunen.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				CheckGakunen.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			If Teach(tNO).optSameSchoolREN > 0 Then
				CheckSchoolRen.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				CheckSchoolRen.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			If Teach(tNO).optNoSameSchoolPDay > 0 Then
				CheckSchoolPerDay.CheckState = System.Windows.Forms.CheckState.Checked
			Else
				CheckSchoolPerDay.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			
			CheckREN.Enabled = True
			_Check1_0.Enabled = True
			_Check1_1.Enabled = True
			_Check1_2.Enabled = True
			CheckNJKN.Enabled = True
			CheckONAJ.Enabled = True
			CheckCLREN.Enabled = True
			CheckGakunen.Enabled = True
			CheckSchoolRen.Enabled = True
			CheckSchoolPerDay.Enabled = True
			sComb2Set(Combo2, Teach(tNO).strZoku1)
			' Font size is the smaller of a width-based and a height-based value. For example,
			' width 420 with 5 days gives 15, and height 300 with 6 hours gives
			' (4500-40)/20/2.5/6, about 14.9, so the height value is used.
			fonSZ = 15 * Picture1.Width / 20 / 4.2 / gintDay
			If fonSZ > (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour Then
				fonSZ = (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour
			End If
			fonSZW = fonSZ + 1
			' The pictures are repainted only after fonSZ and fonSZW are set, since the new size
			' must be in place first.
			Call Picture1_Paint(Picture1)
			PictY_Paint(PicY)
			PictJ_Paint(PicJ)
			
			If gintOBIFLG > 0 Then
				TabKobetsu.Enabled = False
			Else
				TabKobetsu.Enabled = True
			End If
			
		Catch ExceptionE As Exception
			
		End Try
		' Any exception inside the Try is swallowed, but layout is still resumed and sFin is still
		' set True.
		Me.ResumeLayout(False)
		sFin = True
		
	End Sub
	 ''' <summary>
	 ''' Resize is ignored during a load, when minimized or when the form is disabled. Only a
	 ''' normal-state size is saved, multiplied by 15, under the ideaAI2026T SIZE key, and the whole
	 ''' form is then reloaded.
	 ''' </summary>
	 Private Sub frmTeachS_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
		
		If Not sFin Then Exit Sub
		If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Or Not Me.Enabled Then Exit Sub
		If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
			ViewSXPic = 15 * Me.Width
			SaveSetting("ideaAI2026T", "SIZE", "ViewSXPic", CStr(ViewSXPic))
			ViewSYPic = 15 * Me.Height
			SaveSetting("ideaAI2026T", "SIZE", "ViewSYPic", CStr(ViewSYPic))
		End If
		
		fonSZ = 15 * Picture1.Width / 20 / 4.2 / gintDay
		If fonSZ > (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour Then
			fonSZ = (15 * Picture1.Height - 40) / 20 / 2.5 / gintHour
		End If
		
		fonSZW = fonSZ + 1
		frmTeachS_Paint(Me)
	End Sub
	''' <summary>
	''' tb blocks reentry into Picture1_MouseMove. td, tc and te hold the last class, lesson and
	''' room passed to sRendo, so it only runs again when the hovered lesson changes.
	''' </summary>
	Dim tb As Boolean
	Dim tc As Integer
	Dim td As Integer
	Dim te As Integer
	
	''' <summary>
	''' In mode 5 a single click does the same as a double click.
	''' </summary>
	Private Sub grdNokori_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdNokori.CellMouseClick
		
		'---------------------------
		
		If TenaFLG = 5 Then    'V1.25.0.2
			Call grdNokori_CellMouseDoubleClick(sender, e)
		End If
		
	End Sub
	''' <summary>
	''' ta stops a second double-click from running while the first is still opening the proposal
	''' window.
	''' </summary>
	Dim ta As Boolean
	Private Sub grdNokori_CellMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdNokori.CellMouseDoubleClick
		
		Dim i As Integer
		Try
			' Row 0 doubles as the marker for the list: an intNum of 0 there means this teacher
			' has no remaining lessons.
			If tNOKORI(0).intNum = 0 Then
				
				MessageBox.Show(mdi2020.Instance, Trim(Teach(tNO).strName) & "先生には残り駒がありません", "残り駒なし")
				
				Exit Sub
				
			End If
			If ta Then Exit Sub     '不具合対処 Invoke
			ta = True
			TeachTeNaMode = 5     'V1.25.0.2
			i = e.RowIndex '.Row
			' The row's type, numbers and length are copied into shared proposal variables, and
			' the day and hour are reset to 0. A row index of 0 or below is rejected after this
			' copy.
			TenaSJ = tNOKORI(i).Ktype + 1
			tenaNUM = tNOKORI(i).intNum
			tenaJnum = tNOKORI(i).intJnum
			tenaKnum = tNOKORI(i).intKnum
			tenaLen = tNOKORI(i).intLEN
			TenaDD = 0
			TenaHH = 0
			If i <= 0 Then
				ta = False
				Exit Sub
			End If
			' A teacher mask blocks the proposal; the guard is cleared on each exit path.
			If fTeachMASKCheck(tenaNUM, (TenaSJ * 20), 0) Then   'V1.19.3.1
				MessageBox.Show(mdi2020.Instance, "先生マスクが有効なため、提案できません", "マスクされています")
				ta = False
				Exit Sub
			End If
			' The form is restored to normal size before the proposal window opens, owned by the
			' main window.
			Me.WindowState = FormWindowState.Normal
			frmTEIAN.Instance.Show(mdi2020.Instance)
			
			
		Catch ExceptionE As Exception
			
		End Try
		ta = False
	End Sub
	
	
	
	
	Private Sub grdNokori_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		grdNOKORISET()
		
	End Sub
	
	''' <summary>
	''' The checked radio button's Tag gives the grid mode stored in TenaFLG. Unchecking does
	''' nothing.
	''' </summary>
	Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		If Not sFin Then Exit Sub
		If eventSender.Checked Then
			Dim tenaMode As Integer = eventSender.Tag
			TenaFLG = tenaMode
			Exit Sub
		End If
	End Sub
	 Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
		' Dividing by &H100000 maps Left, Right and Middle of MouseButtons to 1, 2 and 4. Only
		' DwnFlg is used here.
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		DwnFlg = 1
		
	End Sub
	Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		
		' Zero cell sizes would divide by zero below, so the handler exits, as it does for
		' negative coordinates or a move already in progress.
		If tb Or pXX = 0 Or pYY = 0 Or X < 0 Or Y < 0 Or pXX = 0 Or pYY = 0 Then Exit Sub
		tb = True
		Dim jy As Integer
		Dim jX As Integer
		Dim J As Integer
		Dim k As Integer 'jXX
		Dim C As Integer
		Dim r As Integer
		Dim l As Integer
		Dim Sss2 As Integer
		Dim ddd2 As Integer
		
		Dim NOTE As String
		Dim kk As Integer
		Dim bb As Integer
		
		
		' The pixel position maps to a 1-based cell. For example, X 130 with pXX 60 gives
		' Int(2.17)+1, which is day 3, and the result is clamped to gintDay and gintHour.
		jX = Int(X / pXX) + 1
		jy = Int(Y / pYY) + 1
		
		If jX < 0 Then jX = 0
		If jX > gintDay Then jX = gintDay
		If jy < 0 Then jy = 0
		If jy > gintHour Then jy = gintHour
		
		' The old highlight is saved so a repaint happens only when the hovered item changes.
		ddd2 = Gint_CTSSJJ
		Sss2 = Gint_CTsjFlg
		J = tNO
		If J > gintTeach Then
			ToolTip1.SetToolTip(Picture1, "")
			Gint_CTSSJJ = 0
			Gint_CTsjFlg = 0
		Else
			' When more than one item shares the cell, the tooltip appends the number of extra
			' items.
			If InTeach2020(J).DDHH(jX)(jy).IntNumZero > 1 Then
				NOTE = "、ほか" & InTeach2020(J).DDHH(jX)(jy).IntNumZero - 1
			Else
				NOTE = ""
			End If
			' intHOPT 0 means the cell is empty. The teacher-forbidden text appears only where iNM
			' holds 90.
			If InTeach2020(J).DDHH(jX)(jy).IntNKJH_AR(1).intHOPT = 0 Then '駒置けない
				With Teach(J)
					If .iOPT.iNM(jX, jy) = 90 Then
						ToolTip1.SetToolTip(Picture1, "先生禁制:ここには授業が配置できません")
					Else
						ToolTip1.SetToolTip(Picture1, "")
					End If
				End With
			ElseIf InTeach2020(J).DDHH(jX)(jy).IntNKJH_AR(1).intHOPT < 29 Then
				kk = InTeach2020(J).DDHH(jX)(jy).IntNKJH_AR(1).intNum
				Gint_CTSSJJ = kk
				Gint_CTsjFlg = 1
				C = Jugyo(kk).CRLT(0).intC
				r = Jugyo(kk).CRLT(0).intR
				l = Jugyo(kk).CRLT(0).intL
				' J now holds the lesson's own teacher, which is no longer necessarily tNO.
				J = Jugyo(kk).CRLT(0).intT
				bb = 0
				ToolTip1.SetToolTip(Picture1, "ｸﾗｽ:" & Trim(Class_Renamed(C).strName) & "、科目:" & Trim(Lesson(l).strName) & "、教室:" & Trim(Room(r).strName) & NOTE)
			Else
				bb = InTeach2020(J).DDHH(jX)(jy).IntNKJH_AR(1).intNum
				Gint_CTSSJJ = bb
				Gint_CTsjFlg = 2
				' Row 1 is the default. The loop then looks for the row whose jFlg has "○" at this
				' cell's intKnum position and whose teacher is the shown teacher.
				C = Sentaku(bb).CRLT(1).intC  'V1.17.1.6
				r = Sentaku(bb).CRLT(1).intR  'V1.17.1.6
				l = Sentaku(bb).CRLT(1).intL  'V1.17.1.6
				kk = 0
				For k = 1 To Sentaku(bb).intCRLTMAX
					If Mid(New String(Sentaku(bb).CRLT(k).jFlg), InTeach2020(J).DDHH(jX)(jy).IntNKJH_AR(1).intKnum, 1) = "○" And J = Sentaku(bb).CRLT(k).intT Then
						C = Sentaku(bb).CRLT(k).intC
						r = Sentaku(bb).CRLT(k).intR
						l = Sentaku(bb).CRLT(k).intL
						J = Sentaku(bb).CRLT(k).intT
						Exit For
					End If
				Next 
				ToolTip1.SetToolTip(Picture1, "ｸﾗｽ:" & Trim(Class_Renamed(C).strName) & "、科目:" & Trim(Sentaku(bb).strName) & "(" & Trim(Lesson(l).strName) & ")、教室:" & Trim(Room(r).strName) & NOTE)
			End If
			' sRendo is called only when the class, lesson or room triple differs from the last
			' one.
			If td <> C Or tc <> l Or te <> r Then
				sRendo(C, l, r)
				td = C
				tc = l
				te = r
				
			End If
		End If
		
		
		' Picture1 and the class form are repainted only when the highlighted item changed while
		' JyuFLG is 1.
		If (ddd2 <> Gint_CTSSJJ Or Sss2 <> Gint_CTsjFlg) And JyuFLG = 1 Then
			
			Call Picture1_Paint(Picture1)
			Call sfrmPaintByType(My.Forms.frmClassS.GetType())    'V1.18.2.1
			
		End If
		tb = False
	End Sub
End Class
