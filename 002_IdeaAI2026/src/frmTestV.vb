''' <summary>
''' Lays out one thumbnail picture box for each class whose name ends in "試験時間割", in a grid inside a
''' scrolling panel, and draws each day/hour cell as a symbol, sometimes with a one-character lesson
''' initial. Load sizes the form from the stored view sizes, and frmTestV_Paint then works out the
''' columns, fonts and cell pitches. It also places and draws the visible boxes. Command3_Click
''' changes the view sizes and repaints. Double-clicking a box opens or reuses a frmClassT for that
''' class. Closing goes through a teacher-selection dialog and returns to frmAutoReport, and
''' FormClosed saves the view sizes with SaveSetting.
''' </summary>
Public Class frmTestV

	''' <summary>
	''' Number of tiles that fit across the form. A value of zero makes frmTestV_Paint exit, so
	''' nothing paints before Load computes it.
	''' </summary>
	Private XX As Integer
	''' <summary>
	''' Tiles per page, which is the step used by the paging buttons.
	''' </summary>
	Private Pcount As Integer
	Private yy As Integer
	''' <summary>
	''' One-based slot number of the first tile shown.
	''' </summary>
	Private CurPoint As Integer
	Private modeFLG As Integer
	Private updateFLG As Integer
	Private popupMODE As Integer

	Private fonSZ As Single
	Private fonSZW As Single
	''' <summary>
	''' Zoom step: view width is gintDay*20*fonSZRate.
	''' </summary>
	Private fonSZRate As Double
	Dim pX As Single
	Dim pY As Single
	''' <summary>
	''' pXX/pYY are the per-day and per-hour cell pitches in pixels; pX/pY are 80% of them and give
	''' the drawn symbol size.
	''' </summary>
	Dim pXX As Single
	Dim pYY As Single
	Dim busy As Integer
	''' <summary>
	''' Set at the end of Load so Resize ignores the resizes made during setup.
	''' </summary>
	Dim sFin As Boolean = False
	''' <summary>
	''' Indexed by class number from 1, and each box's Tag holds that index.
	''' </summary>
	Public Picture1() As System.Windows.Forms.PictureBox
	''' <summary>
	''' Set by Button1 so FormClosing skips the teacher dialog; reset in Shown.
	''' </summary>
	Private ForceCancel As Boolean
	Private Shared _instance As frmTestV
	''' <summary>
	''' frmTestV のインスタンス
	''' </summary>
	Public Shared ReadOnly Property Instance As frmTestV
		Get
			' A closed form is disposed, so a fresh one is created on the next access.
			If _instance Is Nothing OrElse _instance.IsDisposed Then
				_instance = New frmTestV()
			End If
			Return _instance
		End Get
	End Property
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		If gintSJyugyo = 0 Then
			MessageBox.Show(mdi2020.Instance, "学年別の試験科目と待機する先生を設定してください", "試験科目未設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
			' Bounds check before opening the class form for gintShikenCC.
			If Picture1.Length > gintShikenCC Then
				Picture1_DoubleClick(Picture1(gintShikenCC), New EventArgs())
			End If
		Else
			Me.Close()
		End If
	End Sub

	Public Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_2.Click, _Command3_3.Click
		' Tag 0 and 1 move a page forward and back; 2 and 3 raise and lower fonSZRate.
		Select Case CInt(eventSender.Tag)
			Case 0
				If CurPoint + Pcount <= gintTeach Then
					CurPoint = CurPoint + Pcount
					frmTestV_Paint(Me)
					Application.DoEvents()
				End If
			Case 1
				If CurPoint > 1 Then
					' Stepping back from a partial page can go below 1, so it is clamped.
					CurPoint = CurPoint - Pcount
					If CurPoint < 1 Then
						CurPoint = 1
					End If
					frmTestV_Paint(Me)
					Application.DoEvents()
				End If
			Case 3
				' Keeps fonSZRate at 2 or more. The Y size gets one extra 20*rate row for the
				' header; e.g. gintDay 5, gintHour 6, rate 3 give 300 and 420.
				If fonSZRate > 2 Then
					fonSZRate = fonSZRate - 1
					ViewXpVT = gintDay * 20 * fonSZRate
					ViewYpVT = gintHour * 20 * fonSZRate + (20 * fonSZRate)
					frmTestV_Paint(Me)
					Application.DoEvents()
				End If
			Case 2
				' Zooms in only while one more step still fits in the main window width, in units
				' of 15 per pixel.
				If ViewXpVT + gintDay * 20 < 15 * mdi2020.Instance.Width Then
					fonSZRate = fonSZRate + 1
					ViewXpVT = gintDay * 20 * fonSZRate
					ViewYpVT = gintHour * 20 * fonSZRate + (20 * fonSZRate)
					frmTestV_Paint(Me)
					Application.DoEvents()
				End If
		End Select
	End Sub

	Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
		If MessageBox.Show(mdi2020.Instance, "試験時間割を作成せずに終了します。よろしいですか？", "試験時間割作成の終了", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
			Exit Sub
		End If
		ForceCancel = True
		Me.Close()
	End Sub

	Private Sub frmTestV_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Enabled = False
		Dim a As Integer = 0
		modeFLG = 0
		CurPoint = 1
		gintDAME = 0
		' With no stored form size, the default is 6400x5120 units scaled by GSngSysFntHRatio.
		If ViewXFVT = 0 Then
			Me.Width = 6400 / 15 / GSngSysFntHRatio
			Me.Height = 5120 / 15 / GSngSysFntHRatio
		Else
			Me.Width = (1 / 15) * ViewXFVT
			Me.Height = (1 / 15) * ViewYFVT
		End If
		Me.Top = 0
		Me.Left = 0
		If ViewXpVT = 0 Then
			ViewXpVT = gintDay * 500
			ViewYpVT = gintHour * 350 + 200
		End If

		' Tiles per row include a 5% gap. Example: width 640 gives 9600-60 = 9540, and a tile of
		' 2500*1.05 = 2625 gives Int(3.63) = 3.
		XX = Int((15 * Me.Width - 60 / GSngSysFntHRatio) / (ViewXpVT * 1.05))
		yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpVT * 1.05))
		' If not even one tile fits, the form grows to hold exactly one.
		If XX = 0 Then
			Me.Width = (1 / 15) * (ViewXpVT * 1.05)
			XX = 1
		End If
		If yy = 0 Then
			Me.Height = (1 / 15) * (ViewYpVT * 1.05 + 822 / GSngSysFntHRatio)
			yy = 1
		End If

		If Me.Width < 6400 / 15 / GSngSysFntHRatio Then
			Me.Width = 6400 / 15 / GSngSysFntHRatio
		End If
		If Me.Height < 5120 / 15 / GSngSysFntHRatio Then
			Me.Height = 5120 / 15 / GSngSysFntHRatio
		End If
		Pcount = XX * yy
		Me.Enabled = True
		sFin = True
		frmTestV_Paint(Me)
		Application.DoEvents()
		' frmTestV_FormClosed sets this back to 1.
		GintFileState = 2 '所見入力に入ると真
	End Sub

	''' <summary>
	''' A routine that does the layout and drawing and is called after each change; it is not the
	''' Paint event handler.
	''' </summary>
	Public Sub frmTestV_Paint(ByVal eventSender As System.Object)
		' Set on the first call so the Command3_Click call near the end runs only once per program
		' run.
		Static firstZoom As Integer
		Dim z As Integer
		On Error Resume Next
		If XX = 0 Or Me.WindowState = FormWindowState.Minimized Then
			Exit Sub
		Else
			' Needs gintClass+1 boxes so the loop can use class numbers from 1 directly as
			' indexes.
			If Picture1 Is Nothing OrElse Picture1.Length < gintClass + 1 Then
				PictureBoxARM(Picture1, gintClass, False)
			End If
			If ViewXpVT = 0 Then
				ViewXpVT = gintDay * 500
				ViewYpVT = gintHour * 350 + 200
			End If

			' Uses a 360-unit horizontal margin, compared with 60 in Load.
			XX = Int((15 * Me.Width - 360 / GSngSysFntHRatio) / (ViewXpVT * 1.05))
			yy = Int((15 * Me.Height - 820 / GSngSysFntHRatio) / (ViewYpVT * 1.05))
			If XX = 0 Then
				Me.Width = (1 / 15) * (ViewXpVT * 1.05)
				XX = 1
			End If
			If yy = 0 Then
				Me.Height = (1 / 15) * (ViewYpVT * 1.05 + 822 / GSngSysFntHRatio)
				yy = 1
			End If
			' With classes present, one page holds them all and the panel scrolls for overflow.
			If gintClass > 0 Then
				Pcount = gintClass
			Else
				Pcount = XX * yy
			End If

			' Recovers the zoom rate from the current size, taking the smaller axis: 2500/20/5 =
			' 25 and 2300/20/6 ≈ 19.2 give 19.2.
			fonSZRate = ViewXpVT / 20 / gintDay
			If fonSZRate > (ViewYpVT / 20 / gintHour) Then
				fonSZRate = (ViewYpVT / 20 / gintHour)
			End If
			' fonSZ follows the width (2500 gives 25) but is capped by height (2300/190 ≈ 12.1).
			fonSZ = ViewXpVT / 20 / 5
			If fonSZ > ViewYpVT / 20 / 9.5 Then
				fonSZ = ViewYpVT / 20 / 9.5
			End If
			fonSZW = fonSZ * 1.333F
			' Removes an 80-unit margin, and for rows also the header height fonSZW*15:
			' (2500-80)/5/15 ≈ 32.3 pixels per day, with symbol width pX ≈ 25.8.
			pX = CDbl(ViewXpVT - 80) / gintDay * 0.8 / 15
			pXX = CDbl(ViewXpVT - 80) / gintDay / 15
			pY = (ViewYpVT - fonSZW * 15 - 80) / gintHour * 0.8 / 15
			pYY = (ViewYpVT - fonSZW * 15 - 80) / gintHour / 15
			If Pcount > 1 Then
				' Moves CurPoint to the first slot of its page. Example: Pcount 6 and CurPoint 8
				' give Int(7/6)*6+1 = 7.
				CurPoint = (Int((CurPoint - 1) / Pcount) * Pcount) + 1
			End If
			If CurPoint > gintClass Then
				CurPoint = 1
			End If
			' j numbers only the placed tiles, so skipped classes leave no gaps in the grid.
			Dim j As Integer = 1
			For Di = 1 To gintClass
				If (j >= CurPoint) And (j < CurPoint + Pcount) Then
					'試験時間割のみ抽出
					If Microsoft.VisualBasic.Right(Trim(Class_Renamed(Di).strName), 5) = "試験時間割" Then
						Picture1(Di).Font = CFontSize(Picture1(Di).Font, fonSZ * 0.35F)
						Picture1(Di).Width = (1 / 15) * ViewXpVT
						Picture1(Di).Height = (1 / 15) * ViewYpVT
						' Column is (j-1) Mod XX and row is ((j-1) Mod Pcount)\XX; with XX 3, j 5
						' is column 1, row 1. AutoScrollPosition keeps positions relative to the
						' scrolled content.
						Picture1(Di).Left = (1 / 15) * (((j - 1) Mod XX) * ViewXpVT * 1.05 + 10) + Me.PanelPBAR.AutoScrollPosition.X
						Picture1(Di).Top = (1 / 15) * (Int(((j - 1) Mod Pcount) / XX) * ViewYpVT * 1.05 + 30 / GSngSysFntHRatio) + Me.PanelPBAR.AutoScrollPosition.Y
						Picture1(Di).Visible = True
						Picture1_Paint(Picture1(Di))
						' Removing first stops repeated paints from stacking duplicate handlers.
						RemoveHandler Picture1(Di).DoubleClick, AddressOf Picture1_DoubleClick
						AddHandler Picture1(Di).DoubleClick, AddressOf Picture1_DoubleClick
						j = j + 1
					Else
						Picture1(Di).Visible = False
					End If
				Else
					Picture1(Di).Visible = False
				End If
			Next

			For Each picbox As PictureBox In Picture1
				' Adds each visible box to the panel only once.
				If Not Me.PanelPBAR.Controls.Contains(picbox) AndAlso picbox.Visible Then
					Me.PanelPBAR.Controls.Add(picbox)
				End If
			Next

			If firstZoom = 0 Then
				firstZoom = 1
				Command3_Click(_Command3_2, New System.EventArgs())
				Application.DoEvents()
			End If
			Application.DoEvents()

			Exit Sub
		End If


		Select Case Err.Number
			Case 7 ' メモリ不足
				If z > 5 Then
					MessageBox.Show(mdi2020.Instance, "メモリまたはディスクの作業領域が不足しています。処理を正常に続けられません。", "memory error", MessageBoxButtons.OK, MessageBoxIcon.Error)
					Me.Close()
					Exit Sub
				Else
					z = z + 1
					Application.DoEvents()
					Resume
				End If
			Case Else
				MessageBox.Show(mdi2020.Instance, "Load Error " & Err.Number, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Resume Next
		End Select

	End Sub

	Private Sub frmTestV_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' Skips resizes that happen before Load has finished.
		If sFin = False Then
			Exit Sub
		End If
		frmTestV_Paint(Me)
		Application.DoEvents()
	End Sub

	Private Sub frmTestV_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As FormClosingEventArgs) Handles MyBase.FormClosing
		' On a whole-application close, no dialog is shown.
		If MainAndSub.ForceCloseAll OrElse eventArgs.CloseReason = CloseReason.ApplicationExitCall OrElse eventArgs.CloseReason = CloseReason.MdiFormClosing Then
			Exit Sub
		End If
		Application.DoEvents()
		On Error Resume Next
		Me.WindowState = FormWindowState.Normal
		gTeachAFLG = 0
		On Error Resume Next
		' Hidden while the modal dialog runs. Cancel keeps this form open and shows it again.
		frmTestV.Instance.Visible = False
		If Not ForceCancel AndAlso frmTTeachSEL.Instance.ShowDialog(mdi2020.Instance) = Windows.Forms.DialogResult.Cancel Then
			eventArgs.Cancel = True
			frmTestV.Instance.Visible = True
		Else
			gintDAME = 0
			frmAutoReport.Instance.Enabled = True
			frmAutoReport.Instance.Show()
			frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
		End If
	End Sub

	Private Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' The box Tag carries the class number.
		Dim Index As Integer = eventSender.Tag
		' Blocks re-entry through the DoEvents calls below.
		Static indbl As Boolean
		If indbl Then Exit Sub
		indbl = True
		gintCNO = Index
		Me.WindowState = FormWindowState.Normal
		' クラス名の重複チェック
		For Each cf As Object In mdi2020.Instance.MdiChildren
			If cf.Name = "frmClassT" AndAlso Val(cf.lblClass.Text) = Index Then
				cf.Show()
				cf.WindowState = FormWindowState.Normal
				cf.BringToFront()
				indbl = False
				Return
			End If
		Next
		GC.Collect()
		Application.DoEvents()
		Dim vs As New frmClassT
		vs.Show()
		vs.BringToFront()
		indbl = False
	End Sub

	Public Sub Picture1_Paint(ByVal eventSender As System.Object)
		Dim Index As Integer = eventSender.Tag
		Dim ib As Integer
		' Indexes above gintClass have no class record.
		If Index > gintClass Then Exit Sub
		On Error Resume Next
		If Not Picture1(Index).Visible Or fonSZ = 0 Then
			Exit Sub
		End If
		' Guards against re-entry from the DoEvents call at the end.
		Static nesting As Boolean
		If nesting Then Exit Sub
		nesting = True
		ClsP(Picture1(Index))

		Dim IX As Integer
		Dim Sx As String
		Dim MP As Integer
		Dim SZK As Integer

		' Draws into the box's Image, so the box must already hold a bitmap.
		Dim g1 As Graphics = Graphics.FromImage(Picture1(Index).Image)
		g1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias

		If gintCColorFlg > 0 Then
			Picture1(Index).ForeColor = ColorTranslator.FromOle(Class_Renamed(Index).lngColor)
		Else
			Picture1(Index).ForeColor = Color.Black
		End If

		Sx = ""

		Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.65)
		' Shrinks the title font when the estimated width (length*fonSZ*1.433) overflows. Example:
		' 10 characters at fonSZ 12 give 172 against a width of 150, so the size becomes
		' 150/10/1.433 ≈ 10.5.
		If Trim(Class_Renamed(Index).strName).Length >= gintDay AndAlso (Trim(Class_Renamed(Index).strName).Length * fonSZ * 1.433) > Picture1(Index).ClientRectangle.Width Then
			Picture1(Index).Font = CFontSize(Picture1(Index).Font, Picture1(Index).ClientRectangle.Width / Trim(Class_Renamed(Index).strName).Length / 1.433F)
		End If

		Dim x1 As Single = 1
		Dim y1 As Single = 1
		GRPDrawstring(Trim(Class_Renamed(Index).strName) & Sx, g1, Picture1(Index).Font, Picture1(Index).ForeColor, x1, y1)
		Picture1(Index).Font = CFontSize(Picture1(Index).Font, fonSZ * 0.65)
		Dim X As Integer
		Dim y As Integer
		If pXX > pYY Then
			SZK = pYY / 3
			IX = SZK / 2
		Else
			SZK = pXX / 3
			IX = SZK / 2
		End If
		If IX < 1 Then IX = 1
		If SZK < 2 Then SZK = 2

		' Each cell starts 10% into its column and below the header row, which is fonSZW high.
		For ia = 1 To gintDay
			X = pXX * (ia - 1) + pXX * 0.1
			For ib = 1 To gintHour
				y = pYY * (ib - 1) + fonSZW
				MP = Class_Renamed(Index).iOPT.iNM(ia, ib)
				' intHOPT overrides the default symbol: a code ending in 0 and codes ending in 1-3
				' of the same tens group map to different symbols. Codes 0-3 and unlisted codes
				' keep the iOPT value.
				Select Case InClass2020(Index).DDHH(ia)(ib).IntNKJH_AR(1).intHOPT
					Case 0, 1, 2, 3
					Case 10
						MP = 2
					Case 11, 12, 13
						MP = 58
					Case 20
						MP = 6
					Case 21, 22, 23
						MP = 62
					Case 30
						MP = 3
					Case 31, 32, 33
						MP = 59
					Case 40
						MP = 4
					Case 41, 42, 43
						MP = 60
					Case 90, 91
						MP = 41
					Case 99
						MP = 49
				End Select

				PRcaMaker(ClsO(MP), g1, X, y, pX, pY)
				x1 = X
				y1 = y
				' Symbols 6/62 (codes 20-23) get the first letter of the JUGYO lesson, and 4/60
				' (codes 40-43) the first letter of the Sentaku entry's CRLT(1) lesson. Padding
				' makes an empty name draw a space.
				If MP = 6 Or MP = 62 Then
					GRPDrawstring(Microsoft.VisualBasic.Left(Lesson(JUGYO(InClass2020(Index).DDHH(ia)(ib).IntNKJH_AR(1).intNum).CRLT(0).intL).strName, 1), g1, Picture1(Index).Font, Picture1(Index).ForeColor, x1, y1)
				End If
				If MP = 4 Or MP = 60 Then
					GRPDrawstring(Mid(Lesson(Sentaku(InClass2020(Index).DDHH(ia)(ib).IntNKJH_AR(1).intNum).CRLT(1).intL).strName & "   ", 1, 1), g1, Picture1(Index).Font, Picture1(Index).ForeColor, x1, y1)
				End If
			Next
		Next
		g1.Dispose()
		' Cleared only on the normal path, after drawing finishes.
		nesting = False
		Application.DoEvents()
	End Sub

	Private Sub frmTestV_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Saves all four view sizes so a later session can reuse them.
		Array.ForEach(Picture1, Sub(pic As PictureBox) pic.Dispose())
		SaveSetting("ideaAI2026T", "SIZE", "ViewXpVT", CStr(ViewXpVT))
		SaveSetting("ideaAI2026T", "SIZE", "ViewYpVT", CStr(ViewYpVT))
		SaveSetting("ideaAI2026T", "SIZE", "ViewXFVT", CStr(ViewXFVT))
		SaveSetting("ideaAI2026T", "SIZE", "ViewYFVT", CStr(ViewYFVT))
		GintFileState = 1 '所見入力に入ると真
	End Sub

	Private Sub frmTestV_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		ForceCancel = False
	End Sub
End Class
