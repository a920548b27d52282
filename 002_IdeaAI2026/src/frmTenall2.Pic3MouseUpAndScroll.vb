' Handles mouse, keyboard, scroll, timer and activation events for a form that draws a grid into
' Pic1 and a strip of slots into Pic3. Releasing the left button over Pic3 places the entry held
' in TeDDS. sOsiMAKE fills the TeOSI list, each TeOSI entry is written into either JUGYO or
' Sentaku, and then the views are repainted. The slider, scroll bars and mouse wheel change XMAX,
' YMAX, Xstart and Ystart and call the resize or redraw helpers. Timer1_Tick re-enables the Pic
' controls once gintDAME, gintCHUDAN and the background threads allow it. Most handlers return
' early while sFin is False.
#Region "Imports"
Imports System.Threading

#End Region

Partial Public Class frmTenall2
    Inherits System.Windows.Forms.Form

    '--------------------------------------------------------------------------
    '**

    Private Sub Pic3_MouseUp(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic3.MouseUp
        ' MouseButtons values are bit flags, so integer division by &H100000 turns Left into 1 and
        ' Right into 2. These are the old button codes that vbRightButton is compared against.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' A True comparison converts to -1, so Abs gives 1 when Shift is held and 0 when it is
        ' not.
        Dim Shift As Integer = System.Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        Cursor.Current = Cursors.Default

        ' Splits Pic3 into iNokoriDisp equal slots and takes the zero-based slot under the cursor;
        ' for example, width 600, 10 slots and X = 130 give Int(130 / 60) = 2.
        curOptLesxN = Int(X / (Pic3.Width / iNokoriDisp))
        Try

            If Button = vbRightButton Then
                ' The context menu opens only when this form is the active MDI child and the slot,
                ' offset by Nstart, is within NOKORI(0).intNum. Otherwise the click only activates
                ' the form.
                If Me Is mdi2020.Instance.ActiveMdiChild And (curOptLesxN + Nstart) <= NOKORI(0).intNum Then
                    mdi2020.Instance.PopITIRANN.Show(eventSender, CInt(X), CInt(Y))
                Else
                    Me.Activate()
                End If

            Else
                '******
                If gintDAME > 0 Then
                    ' While gintDAME is positive, a left release only clears TeDDD and places
                    ' nothing.
                    sTeTCRTClear(TeDDD)
                Else
                    ' TeDDD copies the sCC, sRR, sTT and sTC fields from TeDDS and zeroes the
                    ' position fields, so sOsiMAKE below receives day 0 and hour 0 as the
                    ' destination.
                    With TeDDD
                        .sDD = 0
                        .sHH = 0
                        .sJJ = 0
                        .sCC = TeDDS.sCC
                        .sRR = TeDDS.sRR
                        .sLL = 0
                        .sTT = TeDDS.sTT
                        .sSJ = 0
                        .sTC = TeDDS.sTC
                    End With
                    TeachTeNaMode = 2

                    ' TEACHTeNA takes its source fields from TeDDS. A CShort on a value outside
                    ' the Int16 range throws, and the Catch below handles it.
                    With TEACHTeNA
                        .intSJ = CShort(TeDDS.sSJ)
                        .intNum = TeDDS.sJJ
                        .intJnum = CShort(TeDDS.sjNUM)
                        .intKnum = CShort(TeDDS.sKnum)
                        .intLEN = TeDDS.sLEN
                        .intSDD = CShort(TeDDS.sDD)
                        .intSHH = CShort(TeDDS.sHH)
                        .intDDD = 0
                        .intDHH = 0
                    End With

                    Dim iii As Integer
                    Dim xxx As Integer
                    With TEACHTeNA
                        .intDDD = 0
                        .intDHH = 0
                        ' sOsiMAKE is followed by reads of TeOSI(1..TeOSIMAX), which it is
                        ' expected to have filled for this placement.
                        sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, 0)

                        Dim GokurPakFLG As Boolean = False
                        ' The scan visits every entry. If any entry has both source day and source
                        ' hour at zero, the placement is abandoned with a repaint before the
                        ' counters change.
                        For iii = TeOSIMAX To 1 Step -1
                            If TeOSI(iii).intSDD = 0 AndAlso TeOSI(iii).intSHH = 0 Then
                                GokurPakFLG = True
                            End If
                        Next iii
                        If GokurPakFLG = True Then
                            Call frmTenall2_Paint(Me)
                            Exit Sub
                        End If
                    End With

                    ' Both counters rise once per placement, not once per entry moved.
                    TesuCNT += 1
                    ItteCount += 1
                    ' Entries are applied from the last to the first. When intSJ = 1, the entry
                    ' goes to JUGYO through the sItteJ and sJOutTujyo routines; otherwise it goes
                    ' to Sentaku through the sItteS and "2" variants.
                    For iii = TeOSIMAX To 1 Step -1
                        If TeOSI(iii).intSJ = 1 Then

                            sItteJ(TeOSI(iii).intNum)
                            If TeOSI(iii).intSDD > 0 And TeOSI(iii).intSHH > 0 Then
                                ' The first slot's hour is the start hour shifted by intJnum -
                                ' intKnum; for example, intSHH 3, intJnum 2 and intKnum 1 give 4.
                                ' The old position is released only when both its day and hour are
                                ' positive.
                                xxx = TeOSI(iii).intSHH + TeOSI(iii).intJnum - TeOSI(iii).intKnum
                                sJOutTujyo(TeOSI(iii).intNum, TeOSI(iii).intJnum, TeOSI(iii).intLEN, TeOSI(iii).intSDD, xxx)
                            End If
                            ' Each of the intLEN slots from intJnum on gets day intDDD and hour
                            ' intDHH + slot - intKnum; for example, intDHH 5, intJnum 1, intKnum 1
                            ' and intLEN 2 give hours 5 and 6.
                            For xxx = TeOSI(iii).intJnum To (TeOSI(iii).intJnum + TeOSI(iii).intLEN - 1)
                                JUGYO(TeOSI(iii).intNum).intDnum(xxx) = TeOSI(iii).intDDD
                                JUGYO(TeOSI(iii).intNum).intHnum(xxx) = TeOSI(iii).intDHH + xxx - TeOSI(iii).intKnum
                            Next xxx
                            ' The new position is registered only when the destination day and
                            ' hour are both positive.
                            If TeOSI(iii).intDDD > 0 And TeOSI(iii).intDHH > 0 Then
                                xxx = TeOSI(iii).intDHH + TeOSI(iii).intJnum - TeOSI(iii).intKnum
                                sJSetTujyo(TeOSI(iii).intNum, TeOSI(iii).intJnum, TeOSI(iii).intLEN, TeOSI(iii).intDDD, xxx, TeOSI(iii).intKnum)
                            End If
                        Else
                            sItteS(TeOSI(iii).intNum)
                            If TeOSI(iii).intSDD > 0 And TeOSI(iii).intSHH > 0 Then
                                xxx = TeOSI(iii).intSHH + TeOSI(iii).intJnum - TeOSI(iii).intKnum
                                ' The Sentaku variants receive the raw start hour intSHH or intDHH
                                ' rather than the shifted hour passed on the JUGYO path.
                                sJOutTujyo2(TeOSI(iii).intNum, TeOSI(iii).intJnum, TeOSI(iii).intLEN,
                                             TeOSI(iii).intSDD, TeOSI(iii).intSHH)
                            End If
                            For xxx = TeOSI(iii).intJnum To (TeOSI(iii).intJnum + TeOSI(iii).intLEN - 1)
                                Sentaku(TeOSI(iii).intNum).intDnum(xxx) = TeOSI(iii).intDDD
                                Sentaku(TeOSI(iii).intNum).intHnum(xxx) = TeOSI(iii).intDHH + xxx - TeOSI(iii).intKnum
                            Next xxx
                            If TeOSI(iii).intDDD > 0 And TeOSI(iii).intDHH > 0 Then
                                xxx = TeOSI(iii).intDHH + TeOSI(iii).intJnum - TeOSI(iii).intKnum
                                sJSetTujyo2(TeOSI(iii).intNum, TeOSI(iii).intJnum, TeOSI(iii).intLEN, TeOSI(iii).intDDD, TeOSI(iii).intDHH)
                            End If
                        End If
                    Next iii
                    ' sJSSETALL runs once, after every entry has been written.
                    Call sJSSETALL(True)

                    ' A full repaint happens only when the source had both a day and an hour.
                    If TeDDS.sDD <> 0 AndAlso TeDDS.sHH <> 0 Then Call sfrmPaintALL()

                    ' The selection fields of TeDDS and TeDDD are cleared before Command10's click
                    ' handler runs. Then frmTenav3 and this form are repainted in that order.
                    TeDDS.sCC = 0
                    TeDDS.sTT = 0
                    TeDDS.sRR = 0
                    TeDDS.sLL = 0
                    TeDDS.sTC = 0
                    TeDDD.sCC = 0
                    TeDDD.sTT = 0
                    TeDDD.sRR = 0
                    TeDDD.sTC = 0
                    Command10_Click(Command10, New System.EventArgs())
                    Call sfrmPaintSpecific(frmTenav3)
                    Call frmTenall2_Paint(Me)

                End If
                '--------------------------------------------
                '****
            End If


            ' Any exception in this block is reported and the selection is cleared, but a failure
            ' midway still leaves earlier entries moved and the counters already incremented.
            Exit Sub
        Catch ex As Exception
            ' Clears the same selection fields as the success path, repaints everything, and then
            ' shows the error.
            TeDDS.sCC = 0
            TeDDS.sTT = 0
            TeDDS.sRR = 0
            TeDDS.sLL = 0
            TeDDS.sTC = 0
            TeDDD.sCC = 0
            TeDDD.sTT = 0
            TeDDD.sRR = 0
            TeDDD.sTC = 0
            Call sfrmPaintALL()
            Call frmTenall2_Paint(Me)
            MessageBox.Show(Me, ex.Message, "ＡＩ手直し", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PictIcon_KeyPress(ByRef KeyAscii As Integer)
        ' Keys.Escape is 27, the ASCII Escape code. Setting gintCHUDAN to 1 during a gintDAME = 1
        ' run lets Timer1_Tick end the wait state.
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
    End Sub

    Private Sub PictIcon2_KeyPress(ByRef KeyAscii As Integer)
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
    End Sub

    Private Sub Slider1_ValueChanged(sender As Object, e As System.EventArgs) Handles Slider1.ValueChanged 'XMAX
        ' ov keeps the previous slider value between calls and starts at 1, so the direction of
        ' each move is judged against the last one.
        If sFin = False Then Exit Sub

        Static ov As Integer = 1

        If Slider1.Enabled = True Then

            ' Raising the slider narrows the view by two columns while XMAX > 3; for example, 5
            ' becomes 3 and 4 becomes 2.
            If Slider1.Value > ov Then
                If XMAX > 3 Then XMAX -= 2
            Else
                ' Lowering the slider widens the view by two columns, or by one when only one more
                ' fits within Narabi; for example, with Narabi 10, XMAX 9 becomes 10.
                If XMAX + 2 <= Narabi Then
                    XMAX += 2
                ElseIf XMAX + 1 <= Narabi Then
                    XMAX += 1
                End If
            End If

            ' YMAX runs opposite to the slider; for example, Minimum 1, Maximum 10 and Value 3
            ' give YMAX 8.
            YMAX = Slider1.Maximum - Slider1.Value + Slider1.Minimum
            If Slider1.Enabled = False Then Exit Sub

            ' A view narrower than Narabi resets BSFLG and iYOKOFLG. Both flags are then saved per
            ' sAA in the application settings store.
            If XMAX < Narabi Then
                BSFLG = False
                iYOKOFLG = 0
            End If

            SaveSetting("ideaAI2026T", "SIZE" + sAA, "iYokoFLG", CStr(iYOKOFLG))
            SaveSetting("ideaAI2026T", "SIZE" + sAA, "BSFLG", CStr(BSFLG))

            ' When the view would run past the last column, Xstart is pulled back so that the view
            ' ends at Narabi; for example, Narabi 20 and XMAX 6 give Xstart 15.
            If Xstart + XMAX > Narabi AndAlso XMAX <= Narabi Then

                Call frmTenall2_Resize(Me, New System.EventArgs())

                Xstart = Narabi - XMAX + 1
                Hbar.Value = Xstart
            End If

            Call frmTenall2_Resize(Me, New System.EventArgs())
        End If
        ' ov is updated even when the slider is disabled, so the next move compares against the
        ' current value.
        ov = Slider1.Value

    End Sub

    Private Sub Timer1_Tick(eventSender As Object, eventArgs As System.EventArgs) Handles Timer1.Tick
        If sFin = False OrElse Me.Visible = False Then Exit Sub

        If gintLIMIT > 0 Then
            ' The whole form stays disabled while gintLIMIT is positive.
            Me.Enabled = False
        Else
            Me.Enabled = True
        End If
        ' TimerP stays True for the rest of the tick and is reset only when the completion branch
        ' below runs.
        TimerP = True
        Ystart = Vbar.Value

        Dim ctl As System.Windows.Forms.Control
        ' The handler proceeds when there is no gintDAME run or it was interrupted, and also
        ' either no background thread exists without an interruption, or the background thread is
        ' not running.
        If (gintDAME = 0 OrElse gintCHUDAN = 1) AndAlso
           ((mdi2020.Instance.BGThread Is Nothing AndAlso gintCHUDAN = 0) OrElse
            (mdi2020.Instance.BGThread IsNot Nothing AndAlso mdi2020.Instance.BGThread.ThreadState <> System.Threading.ThreadState.Running)) Then

            ' Join blocks the UI thread until Timer1Thr and BGThread end. Only after that is every
            ' control whose name contains "Pic" enabled again.
            If Timer1Thr IsNot Nothing AndAlso Timer1Thr.ThreadState <> System.Threading.ThreadState.Stopped Then Timer1Thr.Join()
            Timer1.Enabled = False
            If mdi2020.Instance.BGThread IsNot Nothing AndAlso mdi2020.Instance.BGThread.ThreadState <> System.Threading.ThreadState.Stopped Then mdi2020.Instance.BGThread.Join()

            For Each ctl In Me.Controls
                If InStr(ctl.Name, "Pic") <> 0 Then ctl.Enabled = True
            Next
            Me.Enabled = True
            TimerP = False
        End If
    End Sub

    Public Sub Timer1sub()
        Try
            VokFlg = False
            If Me.InvokeRequired Then  ' cross-thread
                ' BeginInvoke only queues the redraw on the UI thread, so VokFlg turns True once
                ' the call is posted, not once drawing ends. Exceptions here are swallowed.
                Me.BeginInvoke(New System.Threading.ThreadStart(AddressOf Timer1SubINV))
            Else
                Call Timer1SubINV()
            End If
        Catch ex As Exception
            ex.Data.Clear()
        End Try
        VokFlg = True
    End Sub

    Public Sub Timer1SubINV()
        ' Layout is suspended for the whole redraw.
        Me.SuspendLayout()
        Static iii As Integer
        Dim i As Integer
        Dim j As Integer

        ' Graphics.FromImage needs Pic1.Image to be a non-indexed image; otherwise it throws.
        Dim ggg As Graphics = Graphics.FromImage(Pic1.Image)
        Try
            ggg.InterpolationMode = (System.Drawing.Drawing2D.InterpolationMode.Low)
            ggg.SmoothingMode = (System.Drawing.Drawing2D.SmoothingMode.HighSpeed)


            ' Disp1 draws each grid cell from column 1 to XMAX and row 1 to YMAX onto the shared
            ' Graphics object.
            For i = 1 To XMAX
                For j = 1 To YMAX
                    Call Disp1(i, j, 0, ggg)
                Next j
            Next i
            ggg.Dispose()

        Finally
            If ggg IsNot Nothing Then DirectCast(ggg, IDisposable).Dispose()
        End Try
        Pic1.Refresh()

        ' subSDisp and Disp0 run after Pic1 has been refreshed.
        Call subSDisp(0)


        Call Disp0(0)

        ' The static counter forces a garbage collection on every tenth redraw.
        iii += 1
        If iii = 10 Then
            iii = 0
            System.GC.Collect()
        End If
        Me.ResumeLayout()

    End Sub

    Private Sub Vbar_Change(newScrollValue As Integer)
        Call subYDisp()

    End Sub

    Private Sub Vbar_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Vbar.KeyPress
        ' The key is converted to a code and back, and a code of 0 marks the keypress as handled.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Hbar_ValueChanged(sender As Object, e As System.EventArgs) Handles Hbar.ValueChanged
        If sFin = False Then Exit Sub

        ' Hbar_Change runs first so that Pic1 repaints with the new Xstart.
        Call Hbar_Change(CInt(Hbar.Value))
        Pic1.Refresh()

    End Sub

    Private Sub Hbar2_Scroll(eventSender As Object, eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Hbar2.Scroll
        If sFin = False Then Exit Sub
        Dim NewScrollValue As Integer = eventArgs.NewValue

        ' Hbar2_ValueChanged also calls Hbar2_Change, and it has no sFin guard, so a single scroll
        ' can reach Hbar2_Change twice.
        Call Hbar2_Change(NewScrollValue)

    End Sub

    Private Sub Vbar_ValueChanged(sender As Object, e As System.EventArgs) Handles Vbar.ValueChanged
        If sFin = False Then Exit Sub

        Call Vbar_Change(Vbar.Value)
    End Sub

    Private Sub frmTenall2_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Dim act As Boolean

        With e
            ' The wheel is ignored while Ctrl and Alt are both held.
            If (Control.ModifierKeys And Keys.Control) = Keys.Control AndAlso (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
                Exit Sub
            End If
            ' Only Shift held alone scrolls horizontally, so Shift+Ctrl falls through to vertical
            ' scrolling.
            If Control.ModifierKeys = Keys.Shift Then
                ' Hbar2 is scrolled when the cursor is over Pic3 or Hbar2; otherwise Hbar is
                ' scrolled.
                If Pic3.ClientRectangle.Contains(Pic3.PointToClient(Cursor.Position)) OrElse Hbar2.ClientRectangle.Contains(Hbar2.PointToClient(Cursor.Position)) Then
                    If e.Delta > 0 Then
                        ' An upward turn passes 1, while a downward turn passes the raw Delta, for
                        ' example -120.
                        Call ChangeHScroll(1, Hbar2)
                    Else
                        Call ChangeHScroll(e.Delta, Hbar2)
                    End If
                Else
                    If e.Delta > 0 Then
                        Call ChangeHScroll(1, Hbar)
                    Else
                        Call ChangeHScroll(e.Delta, Hbar)
                    End If
                End If

            Else
                ' ChangeVScrollBar reports whether it moved Vbar, and the view is redrawn only in
                ' that case.
                act = ChangeVScrollBar(e.Delta, Vbar)
                If act = True Then
                    Call Vbar_Change(Vbar.Value)
                    Pic1.Refresh()
                End If

            End If


        End With
    End Sub


    Private Sub frmTenall2_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Call ReDesigner()
        Call Me.Refresh()

        Pic1.Capture = False
        Pic1.Enabled = True

        ' The usage guide appears once, because TenaAflg is set after the first showing, and it is
        ' skipped during a gintDAME run or when gintGuideMSG is set.
        If TenaAflg = 0 And gintDAME = 0 And gintGuideMSG = 0 Then
            MessageBox.Show(mdi2020.Instance, "一覧表示の授業をドラッグして、授業を押し出しながら調整できます。" +
                               vbCr +
                               vbCr +
                               "授業をダブルクリックすると、先生別のＡＩ手直し画面が開きます。" +
                               vbCr +
                               vbCr +
                               "授業を右クリックすると、ＡＩ手直しのショートカットメニューが開きます。",
                               "ＡＩ手直し",
                               MessageBoxButtons.OK,
                               MessageBoxIcon.None,
                               MessageBoxDefaultButton.Button1)

            TenaAflg = 1
        End If
        _Com1_0.Focus()

    End Sub

    Public Sub MeDeactivation()
        ' TimerP is True while the form is inactive and is cleared on activation.
        TimerP = True
    End Sub
    Public Sub MeActivation()
        TimerP = False
    End Sub

    Private Sub Hbar2_ValueChanged(sender As Object, e As System.EventArgs) Handles Hbar2.ValueChanged
        Call Hbar2_Change(Hbar2.Value)
    End Sub

    Private Sub Option2_Mousedown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles _Option2_1.MouseDown,
                                                                                                 _Option2_2.MouseDown,
                                                                                                 _Option2_3.MouseDown,
                                                                                                 _Option2_4.MouseDown

        ' DoEvents lets queued mouse messages run while the static flag is True. A MouseDown that
        ' arrives during that re-entry, or one with Clicks = 2, is handled as a double click.
        System.Windows.Forms.Application.DoEvents()
        Static DownCLiCK As Boolean = False
        If DownCLiCK = True Or e.Clicks = 2 Then
            Call Option2_DoubleClick(sender, e)
            DownCLiCK = False
        Else
            DownCLiCK = True
            System.Windows.Forms.Application.DoEvents()
            DownCLiCK = False
        End If
    End Sub

    Private Sub Option2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_1.MouseUp,
                                                                                                 _Option2_2.MouseUp,
                                                                                                 _Option2_3.MouseUp,
                                                                                                 _Option2_4.MouseUp

        Static UpCLiCK As Boolean = False
        ' Uses the same re-entrancy check as MouseDown, so a second release during DoEvents also
        ' triggers Option2_DoubleClick.
        If UpCLiCK = True Or e.Clicks = 2 Then
            Call Option2_DoubleClick(sender, e)
            UpCLiCK = False
        Else
            UpCLiCK = True
            System.Windows.Forms.Application.DoEvents()
            UpCLiCK = False
        End If
    End Sub

    Private Sub Option2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_1.MouseClick,
                                                                                                 _Option2_2.MouseClick,
                                                                                                 _Option2_3.MouseClick,
                                                                                                 _Option2_4.MouseClick

        Static DoubleCLiCK As Boolean = False
        ' Performs the same double-click detection but does nothing when a double click is found.
        If DoubleCLiCK = True Or e.Clicks = 2 Then

            DoubleCLiCK = False
        Else
            DoubleCLiCK = True
            System.Windows.Forms.Application.DoEvents()
            DoubleCLiCK = False
        End If
    End Sub

    Private Sub frmTenall2_Deactivate(sender As Object, e As System.EventArgs) Handles Me.Deactivate

    End Sub
    Private Sub frmTenall2_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' Keeps the form's top-left corner at non-negative coordinates whenever it is activated.
        If Me.Top < 0 Then Me.Top = 0
        If Me.Left < 0 Then Me.Left = 0
    End Sub
#Region "mouse"

    Private Sub Pic1_MouseCaptureChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic1.MouseCaptureChanged
        ' Losing mouse capture ends any drag by resetting IntDRAGMOVE.
        IntDRAGMOVE = 0
    End Sub

    Private Sub frmTenall2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, Pic1.MouseMove

        Try
            ' During a left-button drag, capture is released if another child is recorded as
            ' active, and then this form is activated. Any exception is ignored.
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                If GSTR_CurrentActiveChild <> Me.Name Then
                    Pic1.Capture = False
                End If
                Me.Activate()
                My.Application.DoEvents()
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

    Private Sub Pic1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic1.MouseEnter
        ' Both entering and hovering over Pic1 set mouseDowned.
        mouseDowned = True
    End Sub

    Private Sub Pic1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic1.MouseHover
        mouseDowned = True
    End Sub

End Class
