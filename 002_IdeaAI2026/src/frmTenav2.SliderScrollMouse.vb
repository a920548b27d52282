' Handles the form's slider, scroll bars, mouse wheel and mouse clicks, and turns each of them
' into updates of shared view state such as YMAX, Xstart and the Hbar and Vbar positions. Slider
' changes invert the slider value into YMAX, save a setting, pull Xstart back inside Narabi and
' re-run the resize handler. Scroll-bar and wheel input go through Hbar_Change or Vbar_Change, and
' the picture box is refreshed afterwards. Clicks on the four Option2 controls are funneled into
' one double-click handler, which a sender-and-time guard keeps from running twice for one
' gesture. Escape sets gintCHUDAN only while gintDAME is 1, and Timer1 keeps repainting until
' gintDAME returns to 0.
Partial Public Class frmTenav2
	Inherits System.Windows.Forms.Form
	
	Public WithEvents Pic1 As System.Windows.Forms.PictureBox
	Public WithEvents Vbar As System.Windows.Forms.VScrollBar
	Public WithEvents Hbar As System.Windows.Forms.HScrollBar
	Public WithEvents Slider1 As System.Windows.Forms.TrackBar
	
	''' <summary>
	''' Returns the index from 1 to intNum with the largest intTesu and leaves that maximum in
	''' NOKORI(0).intTesu. It returns 0 when the list is empty, when ItteCount is 0, or when no
	''' intTesu is above 0. Ties go to the first index because the comparison is strict, so intTesu
	''' values 3, 7, 7 give 2.
	''' </summary>
	Private Function NokoItte() As Integer
		NokoItte = 0
		If (NOKORI(0).intNum = 0) Then Exit Function
        If (ItteModosi.ItteCount = 0) Then Exit Function
		' Slot 0 holds the running maximum, so it is reset before the scan.
		NOKORI(0).intTesu = 0
        For i As Integer = 1 To NOKORI(0).intNum
            If (NOKORI(0).intTesu < NOKORI(i).intTesu) Then
                NOKORI(0).intTesu = NOKORI(i).intTesu
			    NokoItte = i
            End If
        Next 
    End Function
	Public Sub siCRLTJSClear()
		iCC = 0
		iRR_Renamed = 0
		iLL = 0
		iTT = 0
		iJJ = 0
		iSS = 0
		iSJ = 0
	End Sub
	
	
	
	''' <summary>
	''' Moves j to the front of iCTN(1..8) as most recent and shifts the entries before its old slot
	''' down one. For iCTN(1..3)=5,9,4 and j=9, L0 is 2 and the result is 9,5,4. A j that is not
	''' present drops iCTN(8), and a j of 0 is ignored.
	''' </summary>
	Private Sub subiCTNINC(ByRef j As Integer)
		
        Dim L0 As Integer
        If (j = 0) Then Exit Sub
		iCTN(0) = j
		' When j is already first, L0 stays 0 and the shift loop below never runs.
		If (iCTN(0) <> iCTN(1)) Then
			L0 = 8
			For i As Integer = 8 To 1 Step -1
				If (iCTN(0) = iCTN(i)) Then
					L0 = i
					Exit For
				End If
			Next
		End If
        Dim iLLoopEnd As Integer = L0
        For i As Integer = iLLoopEnd To 1 Step -1
            iCTN(i) = iCTN(i - 1)
        Next 
    End Sub
	
    ''' <summary>
    ''' YMAX is the slider value mirrored within its range, so Minimum 1, Maximum 10 and Value 3
    ''' give YMAX 8. It is set even when the slider is disabled.
    ''' </summary>
    Private Sub Slider1_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Slider1.ValueChanged
        If (Not Me.Enabled) Then Exit Sub
        YMAX = Slider1.Maximum - Slider1.Value + Slider1.Minimum
        If (Not Slider1.Enabled) Then Exit Sub
        If (Not BSFLG) Then
            iYOKOFLG = 0
        End If
        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
        ' Keeps the visible window inside Narabi: with Narabi 20 and XMAX 8, Xstart becomes 13.
        ' Setting Hbar.Value also raises Hbar_ValueChanged.
        If (Xstart + XMAX) > Narabi Then
            If (XMAX <= Narabi) Then
                Call frmTenav2_Resize(Me, New EventArgs())
                Xstart = Narabi - XMAX + 1
                Hbar.Value = Xstart
            End If
        End If
        Call frmTenav2_Resize(Me, New EventArgs())
        Exit Sub
    End Sub
	
	''' <summary>
	''' Clears the two TeDDS fields when something is dropped here.
	''' </summary>
	Private Sub Slider1_DragDrop(ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
		TeDDS.sCC = 0
		TeDDS.sTT = 0
	End Sub
	
    Private Sub Slider1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Slider1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Escape requests an interrupt only while gintDAME is 1.
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
    End Sub
	
    ''' <summary>
    ''' Repaints on every tick. When gintDAME is 0, the timer stops after one final paint.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        If (gintDAME = 0) Then
            Timer1.Enabled = False
            frmTenav2_Paint(Me)
        Else
            frmTenav2_Paint(Me)
        End If
    End Sub
	
	Private Sub Vbar_Change(ByVal newScrollValue As Integer)
		subYDisp(newScrollValue)
	End Sub
	
	Private Sub Vbar_DragDrop(ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
		TeDDS.sCC = 0
		TeDDS.sTT = 0
	End Sub
	
	Private Sub Vbar_DragOver(ByRef Source As Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)
	End Sub
	
    Private Sub Vbar_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Vbar.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        ' A character code of 0 is marked handled, so it is swallowed.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
	
	Private Sub Vbar_Scroll_Renamed(ByVal newScrollValue As Integer)
    End Sub
	
    ''' <summary>
    ''' Covers changes made in code, such as those from the slider and wheel handlers. A user scroll
    ''' can reach Hbar_Change through both this handler and Hbar_Scroll.
    ''' </summary>
    Private Sub Hbar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hbar.ValueChanged
        Hbar_Change(Hbar.Value)
    End Sub

    Private Sub Hbar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Hbar.Scroll
        ' NewValue is used because Value may not yet hold the target position while Scroll is
        ' raised.
        Hbar_Change(eventArgs.NewValue)
        Pic1.Refresh()
    End Sub

    Private Sub Vbar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Vbar.Scroll
        Vbar_Change(eventArgs.NewValue)
        Pic1.Refresh()
    End Sub
	
	
	''' <summary>
	''' Remaps a code in place: 12 becomes 58 and 99 becomes 49. Values not listed are left
	''' unchanged.
	''' </summary>
	Private Sub GnumSort(ByRef gnum As Integer)

        If gnum = 0 Or gnum = 1 Or gnum = 2 Or gnum = 3 Then
            gnum = 0
        ElseIf gnum = 10 Then
            gnum = 2
        ElseIf gnum = 11 Or gnum = 12 Or gnum = 13 Then
            gnum = 58
        ElseIf gnum = 20 Then
            gnum = 6
        ElseIf gnum = 21 Or gnum = 22 Or gnum = 23 Then
            gnum = 62
        ElseIf gnum = 30 Then
            gnum = 3
        ElseIf gnum = 31 Or gnum = 32 Or gnum = 33 Then
            gnum = 59
        ElseIf gnum = 40 Then
            gnum = 4
        ElseIf gnum = 41 Or gnum = 42 Or gnum = 43 Then
            gnum = 60
        ElseIf gnum = 90 Or gnum = 91 Then
            gnum = 41
        ElseIf gnum = 99 Then
            gnum = 49
        End If

    End Sub
	
    ''' <summary>
    ''' Forwards wheel input over the picture box so it acts the same as wheel input over the form.
    ''' </summary>
    Private Sub Pic1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseWheel
        frmTenav2_MouseWheel(sender, e)
    End Sub
	
	Private Sub frmTenav2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If (Control.ModifierKeys And Keys.Control) = Keys.Control AndAlso (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
            ' Ctrl+Alt+Any か、Ctrl+Alt は無視
            Exit Sub
        ElseIf Control.ModifierKeys <> 0 Then
            ' それ以外のキーが押されている場合
            ' 横してみよう
            If Hbar.Value + e.Delta / 120 * -1 > 0 AndAlso CDbl(Hbar.Value + Hbar.LargeChange) + e.Delta / 120 * -1 <= Hbar.Maximum AndAlso Hbar.Value + e.Delta / 120 * -1 <= Hbar.Maximum Then
                ' Each 120-unit notch moves one step, and a downward turn (negative Delta) moves
                ' right. With Delta -120, Value 5, LargeChange 10 and Maximum 30, the checks 6 > 0
                ' and 16 <= 30 pass and Value becomes 6.
                Hbar.Value = CInt(Hbar.Value + e.Delta / 120 * -1)
            ElseIf Hbar.Value + e.Delta / 120 * -1 > 0 AndAlso CDbl(Hbar.Value + Hbar.LargeChange) <= Hbar.Maximum AndAlso Not (CDbl(Hbar.Value + 1) > Hbar.Maximum) Then
                ' If the scaled move fails, the bar still advances by one when the scaled position
                ' is above 0 and Value + LargeChange is within Maximum.
                Hbar.Value = Hbar.Value + 1
            Else
                Exit Sub
            End If
            Hbar_Change(Hbar.Value)
        Else
            ' 縦
            If ChangeVScrollBar(e.Delta, Vbar) Then
                ' Vbar_Change runs only when ChangeVScrollBar reports True.
                Vbar_Change(Vbar.Value)
            End If
        End If
        Pic1.Refresh()
    End Sub
	
    ''' <summary>
    ''' Sender and time of the last double-click that was acted on, used to drop repeats of the same
    ''' gesture.
    ''' </summary>
    Private lastDblSender As Object = Nothing
    Private lastDblTime As Date = Date.MinValue

    Private Sub Option2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_4.MouseClick, _Option2_3.MouseClick, _Option2_2.MouseClick, _Option2_1.MouseClick
        Static Eve As Boolean = False
        ' Each handler keeps its own Eve. It is True only during DoEvents, so a second click
        ' handled inside that call is treated as a double-click.
        If Eve Or e.Clicks = 2 Then
            Call Option2_MouseDoubleClick(sender, e)
            Eve = False
        Else
            Eve = True
            System.Windows.Forms.Application.DoEvents()
            Eve = False
        End If
    End Sub

    Private Sub Option2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_4.MouseDown, _Option2_3.MouseDown, _Option2_2.MouseDown, _Option2_1.MouseDown
        Static Eve As Boolean = False
        If Eve Or e.Clicks = 2 Then
            Call Option2_MouseDoubleClick(sender, e)
            Eve = False
        Else
            Eve = True
            System.Windows.Forms.Application.DoEvents()
            Eve = False
        End If
    End Sub

    Private Sub Option2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_4.MouseUp, _Option2_3.MouseUp, _Option2_2.MouseUp, _Option2_1.MouseUp
        Static Eve As Boolean = False
        If Eve Or e.Clicks = 2 Then
            Call Option2_MouseDoubleClick(sender, e)
            Eve = False
        Else
            Eve = True
            System.Windows.Forms.Application.DoEvents()
            Eve = False
        End If
    End Sub

    Private Sub Option2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_4.MouseDoubleClick, _Option2_3.MouseDoubleClick, _Option2_2.MouseDoubleClick, _Option2_1.MouseDoubleClick
        ' One double-click can arrive here from several mouse events; only the first one acts.
        If sender Is lastDblSender AndAlso (Date.UtcNow - lastDblTime).TotalMilliseconds <= System.Windows.Forms.SystemInformation.DoubleClickTime Then Exit Sub
        lastDblSender = sender
        ' Stamped before the call as well, so events raised while Option2_DblClick runs are also
        ' rejected.
        lastDblTime = Date.UtcNow
        ' Each option control's Tag must convert to the integer passed on.
        Option2_DblClick(CInt(sender.Tag))
        ' The events left from the same double-click arrive when the name prompt closes.
        lastDblTime = Date.UtcNow
    End Sub


    Private Sub frmTenav2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, Pic1.MouseMove
        ' A left-button drag across the form or Pic1 activates this form when it is not the
        ' current active child.
        If Control.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
            If GSTR_CurrentActiveChild <> Me.Name Then
                Me.Activate()
            End If
        End If
    End Sub

    Private Sub Pic1_MouseCaptureChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Pic1.MouseCaptureChanged
        ' マウスキャプチャが解除された時 
        ' CVS_MouseUp アクティブウィンドウが違うのに、PIC1がマウスアップを拾った場合、
        IntDRAGMOVE = 0
    End Sub

    ''' <summary>
    ''' Runs alongside frmTenav2_MouseMove for the same events. Releasing capture here raises
    ''' Pic1_MouseCaptureChanged, which clears IntDRAGMOVE. Any exception is discarded.
    ''' </summary>
    Private Sub frmTenav2_DragMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, Pic1.MouseMove
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If GSTR_CurrentActiveChild <> Me.Name Then
                    Pic1.Capture = False
                End If
                Me.Activate()
                My.Application.DoEvents()
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
