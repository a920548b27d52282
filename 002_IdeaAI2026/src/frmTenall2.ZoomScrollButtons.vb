' Part of the frmTenall2 form that keeps a single live instance, changes how many columns are
' shown, steps the date slider, redraws the two grid pictures over the scrolled window, saves
' display choices with SaveSetting, and scrolls sideways with the tilt wheel. Buttons and check
' boxes change shared fields such as XMAX, Xstart, Ystart and iYOKOFLG, then call
' frmTenall2_Resize to lay out and redraw. subXDisp and subYDisp repaint every Pic1 cell from
' Xstart (Hbar) and Ystart (Vbar), and subSDisp repaints Pic2 for one row. WndProc sends
' tilt-wheel messages to FireHScroll, which reduces the delta to its sign and lets ChangeHScroll
' move the chosen bar by 10, 5 or 1.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VS = Microsoft.VisualBasic.Strings

Imports System.Drawing.Drawing2D
Partial Public Class frmTenall2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' A new form is built when none exists yet or the last one was closed and disposed, so callers
    ''' always get a usable form and never a disposed one.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmTenall2
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmTenall2
            End If
            Return _instance
        End Get
    End Property

    Private Property Pic1Font() As Font
        Get

            ' Until a font is assigned, each read returns Pic1's font.
            If Not pk1font Is Nothing Then Return pk1font
            Return Pic1.Font

        End Get

        Set(ByVal value As Font)
            ' Assigning Nothing makes the getter follow Pic1's font again.
            pk1font = value
        End Set
    End Property

#Region "Windows フォーム デザイナで生成されたコード "
    Public WithEvents _Option4_7 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_10 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_12 As System.Windows.Forms.RadioButton
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Pic3 As System.Windows.Forms.PictureBox
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents Hbar2 As System.Windows.Forms.HScrollBar
    Public WithEvents Command12 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
#End Region

    ''' <summary>
    ''' Setting through this property also changes the Command7 caption between its two labels, so
    ''' writing BSFG directly leaves the caption out of step.
    ''' </summary>
    Private Property BSFLG() As Boolean
        Get
            BSFLG = BSFG
        End Get
        Set(ByVal Value As Boolean)
            BSFG = Value
            If BSFLG = True Then
                Command7.Text = "部分表示"
            Else
                Command7.Text = "全体表示"
            End If
        End Set
    End Property
    ''' <summary>
    ''' MainAndSub.subiCTNSet also receives vRoomNo and iCTN; Pic2 is redrawn only when it returns a
    ''' positive row, and zero or a negative result leaves it as it was.
    ''' </summary>
    Private Sub subiCTNSetandsubDisp(ByRef inTCR As Define2.tblINDH2020, ByRef inTCR2 As Define2.tblINDH2020, ByRef iCRLTFlg As Integer, ByRef CC As Integer, ByRef RR As Integer, ByRef LL As Integer, ByRef TT As Integer, ByRef JJ As Integer, ByRef SS As Integer, ByRef TTa As Integer)
        Dim i As Integer
        i = MainAndSub.subiCTNSet(inTCR, vRoomNo, iCRLTFlg, CC, RR, LL, TT, JJ, SS, iCTN)
        If i > 0 Then
            subSDisp(i)
        End If
    End Sub
    ''' <summary>
    ''' Builds a 1-based list of every day/hour slot whose gintKihon.iNM count is positive, days
    ''' outer and hours inner; index 0 stays unused and more than 225 slots would run past the
    ''' arrays. Example: day 1 hours 2 and 4 and day 2 hour 1 give entries (1,2), (1,4), (2,1) and
    ''' Narabi = 3.
    ''' </summary>
    Public Sub sNarabiSET()
        Dim X As Integer, Y As Integer
        AIgogo.intNarabiD = New Integer(225) {}
        AIgogo.intNarabiH = New Integer(225) {}
        Dim Narabi2 As Integer = 0
        For X = 1 To Define.gintDay
            For Y = 1 To Define.gintHour
                If Define.gintKihon.iNM(X, Y) > 0 Then
                    Narabi2 += 1
                    AIgogo.intNarabiD(Narabi2) = X
                    AIgogo.intNarabiH(Narabi2) = Y
                End If
            Next
        Next
        AIgogo.Narabi = Narabi2
    End Sub
    Private Sub subSDisp(ByRef j As Integer)
        ' TIMESUB remembers the last row drawn, so a call with 0 repeats it; before any row has
        ' been drawn, 0 just returns. Because j is ByRef, the caller's 0 is replaced by that row.
        Static TIMESUB As Integer = 0
        Dim X As Integer
        If j = 0 And TIMESUB > 0 Then
            j = TIMESUB
        ElseIf j = 0 And TIMESUB <= 0 Then
            Exit Sub
        End If
        TIMESUB = j
        ' Any failure, for example Pic2 having no image for Graphics.FromImage, is swallowed and
        ' Pic2 is simply not redrawn.
        Try
            Xstart = Hbar.Value
            ' Pic2's font is resized to Pic1's point size so both pictures' text matches.
            Pic2.Font = FandS.CFontSize(Pic2.Font, Pic1Font.SizeInPoints)
            Using ggzg6 As Graphics = Graphics.FromImage(Pic2.Image)
                ggzg6.InterpolationMode = InterpolationMode.NearestNeighbor   '補間しない
                ggzg6.SmoothingMode = SmoothingMode.HighSpeed   '速度優先
                ' Columns run 0 to XMAX inclusive, so XMAX + 1 columns are drawn starting at
                ' Xstart.
                For X = 0 To XMAX
                    Disp2(X, j, ggzg6)
                Next
            End Using
            Pic2.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Repaints every cell of the XMAX+1 by YMAX+1 window after taking Xstart from Hbar; it does
    ''' not refresh Pic1, so the change shows when Pic1 is next repainted.
    ''' </summary>
    Private Sub subXDisp()
        Dim X As Integer, Y As Integer
        Dim ggzg6 As Graphics
        Xstart = Hbar.Value
        ggzg6 = Graphics.FromImage(Pic1.Image)
        For X = 0 To XMAX
            For Y = 0 To YMAX
                Disp1(X, Y, AIgogo.fRGuide(X, Y, TENAOSI.TeDDS.sSJ, TENAOSI.TeDDS.sJJ, _Option1_2.Checked, Ystart, Xstart, vRoomNo), ggzg6)
            Next
        Next
        ggzg6.Dispose()
    End Sub
    Private Sub subYDisp()
        Dim X As Integer, Y As Integer
        Dim ggzg6 As Graphics
        ' Returning here also leaves Ystart unchanged, since Vbar is read only after this check.
        If Pic1.Image Is Nothing Then Exit Sub
        ggzg6 = Graphics.FromImage(Pic1.Image)
        Ystart = Vbar.Value
        For X = 0 To XMAX
            For Y = 0 To YMAX
                Disp1(X, Y, AIgogo.fRGuide(X, Y, TENAOSI.TeDDS.sSJ, TENAOSI.TeDDS.sJJ, _Option1_2.Checked, Ystart, Xstart, vRoomNo), ggzg6)
            Next
        Next
        ggzg6.Dispose()
        Pic1.Refresh()

    End Sub
    ''' <summary>
    ''' sFin keeps these handlers quiet until it is set. Checked is 1, so the sum counts checked
    ''' boxes. Re-checking the sender when the count is 0 raises this event again; that nested call
    ''' saves and resizes, then the outer call does the same.
    ''' </summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Check1_0.CheckStateChanged, _Check1_1.CheckStateChanged, _Check1_2.CheckStateChanged, _Check1_3.CheckStateChanged
        If sFin = False Then Exit Sub
        Dim Index As Integer = CInt(eventSender.Tag)

        Dim Chk1$ = Trim(CStr(Index))

        iLcnt = _Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState

        If iLcnt = 0 Then
            MessageBox.Show(mdi2020.Instance, "どれかひとつにチェックをつける必要があります", "表示項目の選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
            eventSender.CheckState = System.Windows.Forms.CheckState.Checked

        End If
        ' Each box is saved under "Chk1" plus its Tag index in the "SIZE" & sAA section.
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "Chk1" & Chk1$, CStr(eventSender.CheckState))

        frmTenall2_Resize(Me, New System.EventArgs())
    End Sub
    Private Sub ChkDisp2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkDisp2.CheckStateChanged
        If sFin = False Then Exit Sub

        gintDisp2 = ChkDisp2.CheckState
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "DISP2", CStr(gintDisp2))
        ' The choice is always saved, but layout is redone only while the box is enabled.
        If ChkDisp2.Enabled = True Then
            frmTenall2_Resize(Me, New System.EventArgs())
        End If
    End Sub
    Private Sub Com1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Com1_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        On Error Resume Next
        Me.Close()
    End Sub
    ''' <summary>
    ''' Esc sets gintCHUDAN only while gintDAME is 1, the emergency stop; a key code of 0 marks the
    ''' key handled. Command1, Command2 and Command3 key handlers repeat this.
    ''' </summary>
    Private Sub Com1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Com1_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1 '緊急脱出
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Both buttons reset Ystart to 1 and clear iYOKOFLG before saving. Index 0 moves the slider up
    ''' within Maximum; index 1 moves it down, not below 1.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_1.Click, _Command1_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        Ystart = 1
        iYOKOFLG = 0
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "BSFLG", CStr(BSFLG))
        Select Case Index
            Case 0 '日付
                If (Slider1.Value + 1) <= Slider1.Maximum Then
                    Slider1.Value += 1
                End If
            Case 1 '日付
                If (Slider1.Value - 1) >= 1 Then
                    Slider1.Value -= 1
                End If
                If Slider1.Value = Slider1.Minimum Then
                    ' At the slider's minimum one more column is shown, up to Narabi.
                    If XMAX < Narabi Then XMAX += 1
                End If
                ' Pulls the window back so it ends at the last slot: Narabi 30, XMAX 10, Xstart 25
                ' gives 25 + 10 > 30, so Xstart becomes 30 - 10 + 1 = 21.
                If (Xstart + XMAX) > Narabi AndAlso XMAX <= Narabi Then
                    Xstart = Narabi - XMAX + 1
                    Hbar.Value = Xstart
                    frmTenall2_Resize(Me, New System.EventArgs())
                End If
                ReDesigner()
        End Select
    End Sub
    Private Sub Command1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1 '緊急脱出
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        Dim iTemp As Integer
        ' A result of 0 or less leaves Hbar2 alone; otherwise Maximum grows to fit it first.
        iTemp = NokoItte()
        If iTemp <= 0 Then
            Exit Sub
        End If

        If Hbar2.Maximum < iTemp Then
            Hbar2.Maximum = iTemp
        End If
        ' Trace with Value 10 and LargeChange 5: 8 sets Value 8; 20 (past 15) sets 20; 12 with
        ' Maximum 13 sets 13 - 5 + 1 = 9; 12 with Maximum 30 sets 12.
        If iTemp < Hbar2.Value Then
            Hbar2.Value = iTemp
        ElseIf iTemp > (Hbar2.Value + Hbar2.LargeChange) Then
            Hbar2.Value = iTemp
        ElseIf iTemp > (Hbar2.Maximum - Hbar2.LargeChange + 1) Then
            Hbar2.Value = Hbar2.Maximum - Hbar2.LargeChange + 1
        Else
            Hbar2.Value = iTemp
        End If
    End Sub
    Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
        frmTenav2.Instance.Show()
    End Sub
    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
        mdi2020.Instance.menuSMakeAKA.PerformClick()
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_1.Click, _Command2_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        ' zudai blocks a nested run while the layout calls below are in progress and is cleared at
        ' the end.
        Static zudai As Boolean
        If zudai = True Then Exit Sub
        zudai = True

        BSFLG = False
        iYOKOFLG = 0
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "BSFLG", CStr(BSFLG))

        Dim XWARI As Integer = CInt(Ydiff)
        Dim uaa As Integer
        Dim iXMAXOld As Integer = XMAX

        Select Case Index
            ' Each branch re-enables the opposite button. Once Xdiff / Ydiff exceeds 20 the shrink
            ' button is disabled instead of shrinking; XMAX never goes below 0.
            Case 1 '　1  表示幅の縮小

                If _Command2_0.Enabled = False Then _Command2_0.Enabled = True
                If (Xdiff / Ydiff) > 20 Then
                    _Command2_1.Enabled = False
                Else
                    If XMAX > 0 Then XMAX -= 1
                End If
            Case 0 '　    表示幅の拡大
                If _Command2_1.Enabled = False Then _Command2_1.Enabled = True
                ' XMAX is capped at Narabi, at which point the widen button is disabled.
                If XMAX >= Narabi Then
                    XMAX = Narabi
                    _Command2_0.Enabled = False
                Else
                    XMAX += 1
                    If (Xstart + XMAX) > Narabi AndAlso XMAX <= Narabi Then
                        frmTenall2_Resize(Me, New System.EventArgs())
                        ' Same pull-back as in Command1_Click, so the wider window does not run
                        ' past Narabi.
                        Xstart = Narabi - XMAX + 1
                        Hbar.Value = Xstart
                    End If
                End If

        End Select
        frmTenall2_Resize(Me, New System.EventArgs())
        zudai = False
    End Sub
    Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1 '緊急脱出
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        frmOption.Instance.Show()
        frmOption.Instance.BringToFront()     ' 最適化 To BringToFront：より望ましい Form メソッドのプロパティの組み合わせを使います
    End Sub
    Private Sub Command3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command3.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1 '緊急脱出
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Friend Sub IMEBACK()

    End Sub
    Friend Sub IMEENG()

    End Sub
#Region " マウスホイールでスクロールできるようにする追加部分 "

    ''' <summary>
    ''' With Ctrl and Alt held every message only gets default handling. A tilt-wheel message is
    ''' acted on only when GintTiltWheel is on, it is addressed to the form itself and one of the
    ''' two bars is visible.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If (Control.ModifierKeys And Keys.Control) = Keys.Control AndAlso (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
            MyBase.WndProc(m)
        ElseIf Define.GintTiltWheel > 0 AndAlso m.Msg = WM_MOUSEHWHEEL AndAlso m.HWnd = Handle AndAlso (Hbar.Visible OrElse Hbar2.Visible) Then
            MyBase.WndProc(m)

            ' The bar is chosen by cursor position: over Pic3 or Hbar2 it moves Hbar2, anywhere
            ' else Hbar.
            If Pic3.ClientRectangle.Contains(Pic3.PointToClient(Cursor.Position)) OrElse Hbar2.ClientRectangle.Contains(Hbar2.PointToClient(Cursor.Position)) Then
                FireHScroll(m.WParam, m.LParam, Hbar2)
            Else
                FireHScroll(m.WParam, m.LParam, Hbar)
            End If
            Refresh()

        Else
            MyBase.WndProc(m)
        End If
    End Sub

    '「マウスのフック」ではなく「Windows」の機能である
    '「プロパティーのマウス」を「5」などにしていると
    '既存の水平スクロールを無効にしてしまうため
    '（垂直スクロールが機能するため）
    '新たに「水平スクロール」を有効にする
    Public Sub FireHScroll(ByVal wParam As IntPtr, ByVal lParam As IntPtr, ByRef HB As HScrollBar)
        Dim nVal As Long
        Dim mVal As Long

        nVal = wParam.ToInt64
        ' The high word of wParam is the signed wheel delta. Masking with &HFFFF drops the sign,
        ' so +120 arrives as 120 and -120 arrives as 65416. Only the sign is passed on, as 120 to
        ' scroll right and 1 to scroll left, the values the Shift wheel passes too.
        mVal = (nVal >> 16) And &HFFFF
        ChangeHScroll(If(mVal < &H8000, 120, 1), HB)
    End Sub

    ''' <summary>
    ''' Step size depends on Maximum: above 150 it tries 10, above 50 it tries 5, otherwise 1,
    ''' falling back to a smaller step when the larger would pass the end. Moving right keeps Value
    ''' + LargeChange inside Maximum: Maximum 200, LargeChange 20, Value 175 fails 205 and 200 &lt;
    ''' 200, then steps by 1 to 176.
    ''' </summary>
    Private Sub ChangeHScroll(ByVal nVal As Integer, ByRef HB As HScrollBar)
        Dim A As Integer = HB.LargeChange
        If nVal Mod 120 = 0 Then
            '下にホイール
            If HB.Maximum > 150 AndAlso HB.Value + A + 10 < HB.Maximum Then
                HB.Value += 10
                'ほとんど使われない
            ElseIf HB.Maximum > 50 AndAlso HB.Value + A + 5 < HB.Maximum Then
                HB.Value += 5
            ElseIf HB.Value + A - HB.SmallChange + 1 <= HB.Maximum Then
                HB.Value += 1
            End If
        Else
            '上にホイール
            If HB.Maximum > 150 AndAlso HB.Value - 10 > HB.Minimum Then
                HB.Value -= 10
                'ほとんど使われない
            ElseIf HB.Maximum > 50 AndAlso HB.Value - 5 > HB.Minimum Then
                HB.Value -= 5
            ElseIf HB.Value - 1 >= HB.Minimum Then
                HB.Value -= 1
            End If
        End If
    End Sub

#End Region

End Class
