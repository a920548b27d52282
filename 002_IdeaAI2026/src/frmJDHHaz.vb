''' <summary>
''' Lets the user mark day-and-hour slots on a timetable grid and then unschedule each lesson
''' placement that sits in a marked slot. A click on Picture1 toggles one slot, and a click on PicY
''' or PicJ sets or clears a whole day column or hour row. Each change is stored in gintJDEL and
''' redrawn by Picture1_Paint, which also computes the cell sizes that the click handler needs.
''' Command4 walks the JUGYO and Sentaku arrays and clears the day and hour of each placement in a
''' marked slot unless a mask protects it, then refreshes the main window and closes. Command1,
''' Command4 and closing all re-enable mdi2020.
''' </summary>
Public Class frmJDHHaz
	''' <summary>
	''' Marks indexed by (day, hour), where a value above zero selects the slot for clearing. The
	''' three MouseUp handlers write it, and Picture1_Paint and Command4 read it.
	''' </summary>
	Dim gintJDEL As New tbl1416(True)

	Dim L2, l0, L1, L3 As Integer
	Dim JNO, Jnum As Integer
	''' <summary>
	''' Grid geometry written by Picture1_Paint: the *size values are the drawn cell size, *Osize is
	''' the slot pitch, and *Gsize is the margin that centres a cell in its slot.
	''' </summary>
	Dim Xsize, Ysize, XOsize, YOsize, XGsize, YGsize As Single
	Private Shared _instance As frmJDHHaz

	Public Shared ReadOnly Property Instance As frmJDHHaz
		Get
			' Once the form has been disposed, a fresh instance with its own new mark table is
			' built rather than handing back the dead one.
			If _instance Is Nothing OrElse _instance.IsDisposed Then
				_instance = New frmJDHHaz()
			End If

			Return _instance
		End Get
	End Property

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		mdi2020.Instance.Enabled = True
		Close()
	End Sub

	Private Sub _Label3_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Label3_0.Click

	End Sub
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		' These counters, the update flag and the two calls run before any placement is touched,
		' and they run even if no slot is marked.
		TesuCNT = TesuCNT + 1
		ItteCount = ItteCount + 1
		gintUpdateFlg = 1
		sItteJ(0)
		sItteS(0)
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		'授業データ
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		On Error Resume Next
		Dim intIX, intKX, intXX, intYX, intADD, intKSU As Integer
		Dim intX, intY As Integer
		Dim intCRLTX As Integer
		Dim intBAITU As Integer
		Dim blMASK As Short

		' From here on, On Error Resume Next is in force, so a failing statement, such as an
		' out-of-range index, is skipped and the loops carry on.
		If gintJyugyo > 0 Then
			For intY = 1 To gintJyugyo
				If JUGYO(intY).numMAX > 0 Then
					intKSU = JUGYO(intY).numMAX
					For intX = intKSU To 1 Step -1
						If gintJDEL.iNM(JUGYO(intY).intDnum(intX), JUGYO(intY).intHnum(intX)) > 0 Then
							blMASK = 0
							' gintMASK.iNM(0, 0) works as the on-switch for the per-slot mask. The
							' teacher, class and lesson masks below look only at the first CRLT
							' entry, index 0.
							If (gintMASK.iNM(0, 0) <> 0) And (gintMASK.iNM(JUGYO(intY).intDnum(intX), JUGYO(intY).intHnum(intX)) > 0) Then
								blMASK = 1
							End If
							If gintTeachMASK = 1 Then
								If Teach(JUGYO(intY).CRLT(0).intT).optMASK = 1 Then
									blMASK = 1
								End If
							End If
							If gintClassMASK = 1 Then
								If Class_Renamed(JUGYO(intY).CRLT(0).intC).optMASK = 1 Then
									blMASK = 1
								End If
							End If
							If gintLessonMASK = 1 Then
								If Lesson(JUGYO(intY).CRLT(0).intL).optMASK = 1 Then
									blMASK = 1
								End If
							End If
							' An unchecked ChkMask overrides every mask, so every placement in a
							' marked slot is cleared.
							If ChkMask.CheckState = System.Windows.Forms.CheckState.Unchecked Then
								blMASK = 0
							End If
							If blMASK = 0 Then
								JUGYO(intY).intDnum(intX) = 0
								JUGYO(intY).intHnum(intX) = 0
								intADD = JUGYO(intY).intNKJH(intX).intJnum
								intKX = JUGYO(intY).intNKJH(intX).intKnum
								' For the fixed-time options, every placement of this lesson that
								' shares intJnum is cleared too, even outside marked slots. For
								' example, if placements 2 and 3 both have intJnum 7 and option
								' 12, marking the slot of placement 3 clears both.
								Select Case JUGYO(intY).intNKJH(intX).intHOPT
									Case 11 To 13, 21 To 23
										'時間が固定されている場合
										For intXX = 1 To JUGYO(intY).numMAX
											If intADD = JUGYO(intY).intNKJH(intXX).intJnum Then
												JUGYO(intY).intDnum(intXX) = 0
												JUGYO(intY).intHnum(intXX) = 0
											End If
										Next intXX
									Case Else
								End Select
							End If
						End If
					Next intX
				End If
			Next intY
		End If
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		'選択講座
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		If gintSJyugyo > 0 Then
			For intY = 1 To gintSJyugyo
				If Sentaku(intY).numMAX > 0 Then
					intKSU = Sentaku(intY).numMAX
					For intX = intKSU To 1 Step -1
						If gintJDEL.iNM(Sentaku(intY).intDnum(intX), Sentaku(intY).intHnum(intX)) > 0 Then
							blMASK = 0
							If (gintMASK.iNM(0, 0) <> 0) And (gintMASK.iNM(Sentaku(intY).intDnum(intX), Sentaku(intY).intHnum(intX)) > 0) Then
								blMASK = 1
							End If
							' Each CRLT entry from 1 to intCRLTMAX is checked, and a single masked
							' teacher, class or lesson is enough to protect the placement.
							For intBAITU = 1 To Sentaku(intY).intCRLTMAX
								If gintTeachMASK = 1 Then
									If Teach(Sentaku(intY).CRLT(intBAITU).intT).optMASK = 1 Then
										blMASK = 1
									End If
								End If
								If gintClassMASK = 1 Then
									If Class_Renamed(Sentaku(intY).CRLT(intBAITU).intC).optMASK = 1 Then
										blMASK = 1
									End If
								End If
								If gintLessonMASK = 1 Then
									If Lesson(Sentaku(intY).CRLT(intBAITU).intL).optMASK = 1 Then
										blMASK = 1
									End If
								End If
							Next intBAITU
							If ChkMask.CheckState = System.Windows.Forms.CheckState.Unchecked Then
								blMASK = 0
							End If
							If blMASK = 0 Then
								Sentaku(intY).intDnum(intX) = 0
								Sentaku(intY).intHnum(intX) = 0
								intADD = Sentaku(intY).intNKJH(intX).intJnum
								intKX = Sentaku(intY).intNKJH(intX).intKnum
								' Same group rule as for JUGYO, but keyed on options 31–33 and
								' 41–43.
								Select Case Sentaku(intY).intNKJH(intX).intHOPT
									Case 31 To 33, 41 To 43
										'時間が固定されている場合
										For intXX = 1 To Sentaku(intY).numMAX
											If intADD = Sentaku(intY).intNKJH(intXX).intJnum Then
												Sentaku(intY).intDnum(intXX) = 0
												Sentaku(intY).intHnum(intXX) = 0
											End If
										Next intXX
									Case Else
								End Select
							End If
						End If
					Next intX
				End If
			Next intY
		End If
		sJSSETALL(False)
		sfrmPaintALLnMe(Me, False) 'メイン画面反転処理
		mdi2020.Instance.Enabled = True
		Close()
	End Sub

	Private Sub frmJDHHaz_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' The design size is divided by the font ratio, so a ratio of 1.25 gives 272 by 312.
		Me.Width = CInt(340 / GSngSysFntHRatio)
		Me.Height = CInt(390 / GSngSysFntHRatio)
		Picture1_Paint(Picture1)
		' The form is re-centred only when its top-left corner lies outside mdi2020's desktop
		' bounds.
		If Not mdi2020.DesktopBounds.Contains(Me.Location) Then Me.CenterToParent()
		PictJ_Paint(PicJ)
		PictY_Paint(PicY)
	End Sub

	Private Sub frmJDHHaz_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Cancel is written back unchanged, so closing is never blocked and the main window is
		' always re-enabled.
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

		Picture1_Paint(Picture1)
		eventArgs.Cancel = Cancel
		mdi2020.Instance.Enabled = True
	End Sub

	Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
		' MouseButtons.Left is &H100000 and Right is &H200000, so the integer division gives 1 or
		' 2.
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y

		Dim DD As Single = 2
		Dim intX, intY As Integer
		Dim i As Integer
		' This relies on XOsize and YOsize having been set by Picture1_Paint. For example, with
		' XOsize 60, X = 130 gives Int(2.17) + 1 = 3, the third day.
		intX = Int(X / XOsize) + 1
		intY = Int(Y / YOsize) + 1

		If intX <= gintDay AndAlso intX > 0 AndAlso intY <= gintHour AndAlso intY > 0 Then
			Dim g As Graphics = Graphics.FromImage(Picture1.Image)

			' Only the values 0 and 1 are toggled, and any other value is left as it is.
			Select Case gintJDEL.iNM(intX, intY)
				Case 0
					gintJDEL.iNM(intX, intY) = 1
				Case 1
					gintJDEL.iNM(intX, intY) = 0
			End Select

			' The fill colour comes from gintKihon, but a marked slot uses colour 5 with a red X
			' drawn corner to corner.
			i = gintKihon.iNM(intX, intY)
			If gintJDEL.iNM(intX, intY) > 0 Then
				i = 5
			End If

			PRcaMaker(ClsO(i), g, (XOsize * (intX - 1)) + XGsize, (YOsize * (intY - 1)) + YGsize, Xsize, Ysize)
			If i = 5 Then
				POLNMaker(g, (XOsize * (intX - 1)) + XGsize, (YOsize * (intY - 1)) + YGsize, _
				(XOsize * (intX - 1)) + XGsize + Xsize, (YOsize * (intY - 1)) + YGsize + Ysize, RGB(255, 0, 0), DD)
				POLNMaker(g, (XOsize * (intX - 1)) + XGsize + Xsize, (YOsize * (intY - 1)) + YGsize, _
				(XOsize * (intX - 1)) + XGsize, (YOsize * (intY - 1)) + YGsize + Ysize, RGB(255, 0, 0), DD)
			End If
			g.Dispose()

			' The whole grid is repainted over the single-cell drawing, and DoEvents lets both
			' this form and the main window show the change at once.
			Picture1_Paint(Picture1)

			'メイン画面反転処理
			sfrmPaintALLnMe(Me, False)
			System.Windows.Forms.Application.DoEvents()
		End If
	End Sub

	Private Sub PicY_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseUp
		Dim Button As Integer = e.Button \ &H100000
		Dim X As Single = e.X
		Dim Y As Single = e.Y
		Dim intX As Integer
		Dim i As Integer
		Dim j, k As Integer
		If Button = 2 Then Exit Sub ' 右ボタンのアクションはなし.
		If Button = 1 Then
			' For example, with PicY 300 wide and 6 days each column is 50 wide, so X = 120 gives
			' Int(119 / 50) + 1 = 3.
			intX = Int((X - 1) / (PicY.Width / gintDay)) + 1
			If intX >= 1 Then
				If intX <= gintDay Then
					' The new value for the whole column depends on hour 1 alone. A mixed column
					' becomes fully marked unless its first hour is already marked, in which case
					' it is fully cleared.
					If gintJDEL.iNM(intX, 1) = 1 Then
						i = 0
					Else
						i = 1
					End If
					For j = 1 To gintHour
						gintJDEL.iNM(intX, j) = i
					Next j
				End If
			End If
		End If

		' Unlike a single-slot click, this does not repaint the main window.
		Picture1_Paint(Picture1)
		Picture1.Refresh()
	End Sub

	Private Sub PicJ_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseUp
		Dim Button As Integer = e.Button \ &H100000
		Dim X As Single = e.X
		Dim Y As Single = e.Y
		Dim intY As Integer
		Dim i As Integer
		Dim j, k As Integer
		If Button = 2 Then Exit Sub ' 右ボタンのアクションはなし.
		If Button = 1 Then
			' Same rule for a row: the row's height comes from PicJ.Height / gintHour, and the
			' value for the whole row depends on day 1.
			intY = Int((Y - 1) / (PicJ.Height / gintHour)) + 1
			If intY >= 1 Then
				If intY <= gintHour Then
					If gintJDEL.iNM(1, intY) = 1 Then
						i = 0
					Else
						i = 1
					End If
					For k = 1 To gintDay
						gintJDEL.iNM(k, intY) = i
					Next k
				End If
			End If
		End If
		Picture1_Paint(Picture1)
		Picture1.Refresh()
	End Sub

	Private Sub Picture1_Paint(ByVal eventSender As Object)

		Dim i, j, k As Integer
		Dim DD As Single = 2
		On Error Resume Next
		ClsP(Picture1)
		Dim g As Graphics = Graphics.FromImage(Picture1.Image)

		' セルの大きさを求める
		Xsize = Picture1.ClientRectangle.Width / (gintDay + 1)
		' For example, a width of 300 with 5 days gives Xsize 50, XOsize 60 and XGsize 5, so each
		' 50-pixel cell sits centred in its 60-pixel slot.
		XOsize = Picture1.ClientRectangle.Width / gintDay
		XGsize = (XOsize - Xsize) / 2
		Ysize = Picture1.ClientRectangle.Height / (gintHour + 1)
		YOsize = Picture1.ClientRectangle.Height / gintHour
		YGsize = (YOsize - Ysize) / 2

		' 表の表示
		For i = 1 To gintDay
			For j = 1 To gintHour
				k = gintKihon.iNM(i, j)
				' The same colour rule as the click handler, so a full repaint matches the
				' single-cell drawing.
				If gintJDEL.iNM(i, j) > 0 Then
					k = 5
				End If
				PRcaMaker(ClsO(k), g, (XOsize * (i - 1)) + XGsize, (YOsize * (j - 1)) + YGsize, Xsize, Ysize)
				If k = 5 Then
					POLNMaker(g, (XOsize * (i - 1)) + XGsize, (YOsize * (j - 1)) + YGsize, _
					(XOsize * (i - 1)) + XGsize + Xsize, (YOsize * (j - 1)) + YGsize + Ysize, RGB(255, 0, 0), DD)
					POLNMaker(g, (XOsize * (i - 1)) + XGsize + Xsize, (YOsize * (j - 1)) + YGsize, _
					(XOsize * (i - 1)) + XGsize, (YOsize * (j - 1)) + YGsize + Ysize, RGB(255, 0, 0), DD)
				End If
			Next j
		Next i
		g.Dispose()

	End Sub

End Class
