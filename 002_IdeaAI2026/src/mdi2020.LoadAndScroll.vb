' This is the MDI frame form. A shared accessor keeps one live instance. The load handler disables
' menus, runs startup routines, restores the saved window rectangle and finds the MdiClient. Tilt
' messages decoded in WndProc and FireHScroll, and Ctrl+Alt wheel turns from the MouseWheel
' handler, all end in ChangeHScroll or ChangeVScroll, which send one-line scroll messages to
' ClientofMDI.
Option Strict Off
Option Explicit On

Partial Public Class mdi2020
	Inherits System.Windows.Forms.Form

	Public Shared ReadOnly Property Instance() As mdi2020
		Get
			' Visual styles are enabled on every access. A missing or disposed cached form is
			' replaced by the default My.Forms instance.
			System.Windows.Forms.Application.EnableVisualStyles()
			If _instance Is Nothing OrElse _instance.IsDisposed Then
				_instance = My.Forms.mdi2020
			End If
			Return _instance
		End Get
	End Property

	'=== マウス　ホイール ================================================= */
	Protected Overrides Sub WndProc(ByRef m As Message)

		' WM_MOUSEHWHEEL is handled here only when tilt is enabled, the message targets
		' this frame, the MDI client has been found and the pointer is not over a child.
		If (GintTiltWheel > 0 AndAlso m.Msg = WM_MOUSEHWHEEL AndAlso m.HWnd = MyBase.Handle AndAlso Not ClientofMDI Is Nothing AndAlso Not IsInMdiChild = True) Then
			' The base procedure runs first, so the tilt keeps its default handling before the
			' extra scroll is sent.
			MyBase.WndProc(m)

			'ホイールチルトで、左右にページをスクロールする(誤動作防止のためAltキーを利用)。
			If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
				If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
					FireHScroll(m.WParam, m.LParam)
					MyBase.Refresh()
				End If
			End If

		Else
			MyBase.WndProc(m)
		End If

	End Sub
	''' <summary>
	''' Alt and Ctrl must both be held. With Shift the turn scrolls horizontally, a negative Delta
	''' going right; without Shift it scrolls vertically.
	''' </summary>
	Private Sub mdi2020_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
		If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
			If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
				If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
					If e.Delta < 0 Then
						ChangeHScroll(120)
					Else
						ChangeHScroll(1)
					End If
				Else
					Dim nDelta = e.Delta
					ChangeVScroll(nDelta, Me.VerticalScroll)
				End If
			End If
		End If
	End Sub
	Public Sub FireHScroll(ByVal wParam As System.IntPtr, ByVal lParam As IntPtr)
		' The high word of wParam holds the tilt delta as an unsigned 16-bit value: +120 gives
		' &H78, which is below &H8000, so the result is right; -120 gives &HFF88, so the result is
		' left.
		Dim nVal As Long
		'オブジェクト座標で右へスクロールは0
		'左へスクロールは65535で来る。なので120で割る
		nVal = (wParam.ToInt64 >> 16) And &HFFFFL
		' Only the sign is passed on: 120 for a right tilt, 1 for a left tilt (&H8000 and up).
		ChangeHScroll(If(nVal < &H8000, 120, 1))
	End Sub
	Private Sub ChangeHScroll(nVal As Integer)
		Try
			' Any multiple of 120, including 0, sends SB_LINERIGHT (1), and other values send
			' SB_LINELEFT (0). Errors, such as ClientofMDI still being Nothing, are swallowed.
			If (nVal Mod 120 = 0) Then '右に移動
				SendMessage(ClientofMDI.Handle, WM_HSCROLL, 1, 0)
			Else '左に移動
				SendMessage(ClientofMDI.Handle, WM_HSCROLL, 0, 0)
			End If
		Catch ex As Exception
		End Try
	End Sub
	Private Sub ChangeVScroll(nVal As Integer, ByRef HB As VScrollProperties)
		Dim DV = HB.LargeChange
		Try
			' A negative delta sends SB_LINEDOWN (1), and zero or positive sends SB_LINEUP (0).
			' Each event scrolls one line whatever the delta's size.
			If (nVal < 0) Then '下に移動
				SendMessage(ClientofMDI.Handle, WM_VSCROLL, 1, 0)
			Else '上に移動
				SendMessage(ClientofMDI.Handle, WM_VSCROLL, 0, 0)
			End If

		Catch ex As Exception
		End Try
	End Sub

	Private Sub HNDmake()
		' Slots 1 to 10 take the designer items, while slot 0 keeps the placeholder made in the
		' load handler. The array must therefore exist before this runs.
		menuClassJM(1) = _menuClassJM_1
		menuClassJM(2) = _menuClassJM_2
		menuClassJM(3) = _menuClassJM_3
		menuClassJM(4) = _menuClassJM_4
		menuClassJM(5) = _menuClassJM_5
		menuClassJM(6) = _menuClassJM_6
		menuClassJM(7) = _menuClassJM_7
		menuClassJM(8) = _menuClassJM_8
		menuClassJM(9) = _menuClassJM_9
		menuClassJM(10) = _menuClassJM_10
	End Sub

	Private Sub mdi2020_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If Me.IsDisposed Then Exit Sub
		menuBar.Enabled = False
		menuBar2.Enabled = False
		menuBar3.Enabled = False
		menuBar4.Enabled = False
		menuBar5.Enabled = False
		menuBar6.Enabled = False
		menuBar7.Enabled = False
		menuBar8.Enabled = False
		menuBar9.Enabled = False
		menuKoma.Enabled = False
		menuKOMA1.Enabled = False
		menuKoma2.Enabled = False
		menuKOMA3.Enabled = False
		menuMakebar.Enabled = False
		MenuitteLine.Enabled = False
		menuItteLineU.Enabled = False
		menuIttebar2.Enabled = False
		menuIttebar3.Enabled = False
		ToolStripSeparator5.Enabled = False
		ToolStripSeparator6.Enabled = False
		ToolStripSeparator1.Enabled = False
		ToolStripSeparator2.Enabled = False
		ToolStripSeparator3.Enabled = False
		ToolStripSeparator4.Enabled = False

		HandlerofMenu()

		CmnDialogSave.Reset()

		' From here on, Instance returns this form rather than creating another.
		_instance = Me


		EncodeofSJis = System.Text.Encoding.GetEncoding("shift-jis")

		Main()

		Timer2.Enabled = GBolTimer2En


		menuClassJM = New System.Windows.Forms.ToolStripMenuItem() {New System.Windows.Forms.ToolStripMenuItem, New System.Windows.Forms.ToolStripMenuItem, New System.Windows.Forms.ToolStripMenuItem, New System.Windows.Forms.ToolStripMenuItem, New System.Windows.Forms.ToolStripMenuItem, New System.Windows.Forms.ToolStripMenuItem, New System.Windows.Forms.ToolStripMenuItem, New System.Windows.Forms.ToolStripMenuItem, New System.Windows.Forms.ToolStripMenuItem, New System.Windows.Forms.ToolStripMenuItem, New System.Windows.Forms.ToolStripMenuItem}
		HNDmake()
		' Each step runs in its own Try, so an exception in one step does not skip the others.
		Try

			subGetRecentFiles()
		Catch ex As Exception

		End Try
		Try
			Dim L As Integer
			Dim T As Integer
			T = GetSetting("ideaAI2026T", "Rect", "top", 0)
			L = GetSetting("ideaAI2026T", "Rect", "left", 0)
			If T < 0 Then T = 0
			If L < 0 Then L = 0

			' Saved values are twips, and multiplying by 1/15 gives pixels: the default width
			' 11840 becomes 789 and the height 8804 becomes 587. Negative positions were clamped
			' to 0, and a 0,0 position centers the form instead.
			Me.Top = 0.06666666666666667 * (T)
			Me.Left = 0.06666666666666667 * (L)
			Me.Height = 0.06666666666666667 * CSng(GetSetting("ideaAI2026T", "Rect", "height", 8804))
			Me.Width = 0.06666666666666667 * CSng(GetSetting("ideaAI2026T", "Rect", "width", 11840))
			Me.WindowState = GetSetting("ideaAI2026T", "Rect",
									"state", System.Windows.Forms.FormWindowState.Normal)
			If (15 * Me.Top < 0 Or 15 * Me.Left < 0) Or (15 * Me.Top = 0 And 15 * Me.Left = 0) Then
				Me.CenterToParent()
			End If
			If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
				Me.WindowState = System.Windows.Forms.FormWindowState.Normal
			End If
		Catch ex As Exception

		End Try
		Try

			subMenuSET()
		Catch ex As Exception

		End Try
		Try

			' WndProc and the scroll methods need ClientofMDI. Until this loop sets it, tilt is
			' ignored and wheel scrolling does nothing.
			For Each Ctl In Me.Controls
				If TypeOf Ctl Is MdiClient Then
					ClientofMDI = CType(Ctl, MdiClient)
				End If
			Next
		Catch ex As Exception

		End Try
	End Sub

	Private Sub mdi2020_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
		' Each mouse release over the frame zeroes these two fields and restores the default
		' cursor.
		TENAOSI.TeDDS.sCC = 0
		TENAOSI.TeDDS.sTT = 0
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	Private Sub mdi2020_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

		' Only in Normal state is a negative top or left pulled back to 0. Multiplying by 15 turns
		' pixels into twips without changing the sign.
		If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then

			If 15 * Me.Top < 0 Then
				Me.Top = 0
			End If

			If 15 * Me.Left < 0 Then
				Me.Left = 0
			End If


		End If


	End Sub

	Private Sub mdi2020_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Try
			' Pending messages are pumped and the message loops are told to stop. End then
			' terminates the process.
			Application.DoEvents()
			Application.Exit()
			Application.ExitThread()
			Application.ExitThread()
			End
		Catch ex As Exception

		End Try
	End Sub
End Class
