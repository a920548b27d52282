' Handles the scroll bars, key presses, mouse moves and the Pic3 double-click for frmTenav3.
' Double-clicking Pic3 takes the selected NOKORI entry and brings up class, room and teacher
' detail windows for it, or only the teacher window when gintRENDO is not 1. Existing windows are
' reused, duplicates are closed, and new ones are opened through the gintCNO, gintRNO and gintTNO
' globals. Escape sets gintCHUDAN while gintDAME is 1, the same busy state in which the
' double-click does nothing. Scroll events are sent on to subYDisp and Hbar_Change, and activation
' redraws through subXDisp.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmTenav3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True while Pic3_DblClick is running, so that a nested call raised during DoEvents or Show
    ''' returns at once.
    ''' </summary>
    Private inPic3DblClick As Boolean

    Private Sub subiCTNINC(ByRef j As Integer)
        Dim I As Integer
        Dim ii As Integer
        Dim x As Integer

        If j = 0 Then Exit Sub
        iCTN(0) = j
        If iCTN(0) = iCTN(1) Then
        Else
            I = 8
            ' The search runs from slot 8 down, so if j appears twice the higher slot is the one
            ' removed.
            For ii = 8 To 1 Step -1
                If iCTN(0) = iCTN(ii) Then
                    I = ii
                    Exit For
                End If
            Next ii
        End If
        x = I
        For ii = x To 1 Step -1
            iCTN(ii) = iCTN(ii - 1)
        Next ii
    End Sub


    Private Sub Pic3_DblClick()
        If gintDAME > 0 Then Exit Sub
        System.Windows.Forms.Application.DoEvents()

        If gintNOKORI = 0 Then Exit Sub
        ' iC must lie in 1..NOKORI(0).intNum; slot 0 holds the count rather than an entry.
        If curOptLesxN + Nstart < 1 Or curOptLesxN + Nstart > NOKORI(0).intNum Then Exit Sub
        ' inPic3DblClick blocks a second run while DoEvents and Show can raise events again. It is cleared
        ' only at the end.
        If inPic3DblClick = True Then Exit Sub
        inPic3DblClick = True

        Dim iC As Integer
        Dim o As Object

        ' All three forms are created up front, but each is shown only when no matching MDI child
        ' already exists.
        Dim s As New frmTeachS
        Dim r As New frmRoomS
        Dim c As New frmClassS
        Dim ni, nr, nt As Integer

        iC = curOptLesxN + Nstart
        ni = 0 : nr = 0 : nt = 0

        If gintRENDO = 1 Then
            ' The first frmClassS, frmRoomS or frmTeachS found is reused: it is restored to
            ' Normal, relabelled with this entry's number and repainted. Any later window of the
            ' same kind that already shows that number is closed, leaving one window per number.
            For Each o In mdi2020.Instance.MdiChildren

                If o.Name = "frmJyugyo" Then
                ElseIf o.Name = "frmSJyugyo" Then
                ElseIf o.Name = "frmClassS" Then
                    If ni = 0 Then
                        o.Show()
                        o.WindowState = 0
                        o.BringToFront()
                        o.lblClass.Text = CStr(NOKORI(iC).intC)
                        o.frmClassS_Paint(o)
                        ni = 1
                    Else
                        If Val(o.lblClass.Text) = NOKORI(iC).intC Then
                            o.Close()
                        End If
                    End If
                ElseIf o.Name = "frmRoomS" Then
                    If nr = 0 Then
                        o.Show()
                        o.WindowState = 0
                        o.BringToFront()
                        o.lblRoom.Text = CStr(NOKORI(iC).intR)
                        o.frmRoomS_Paint(o)
                        nr = 1
                    Else
                        If Val(o.lblRoom.Text) = NOKORI(iC).intR Then
                            o.Close()
                        End If
                    End If
                ElseIf o.Name = "frmLessonS" Then
                ElseIf o.Name = "frmTeachS" Then
                    If nt = 0 Then
                        o.Show()
                        ' Each teacher shown for an entry gets iLock set to 1, whether through a
                        ' reused window or a new one.
                        Teach(NOKORI(iC).intT).iLock = 1
                        o.WindowState = 0
                        o.BringToFront()
                        o.LblTeach.Text = CStr(NOKORI(iC).intT)
                        o.frmTeachS_Paint(o)
                        nt = 1
                    Else
                        If Val(o.LblTeach.Text) = NOKORI(iC).intT Then
                            o.Close()
                        End If
                    End If
                End If
            Next o
            ' ni, nr and nt stay 0 only when no window of that kind existed. In that case the
            ' number goes into the global first, then a new form is shown.
            If ni = 0 Then
                gintCNO = NOKORI(iC).intC
                c.Show()
                c.BringToFront()
            End If
            If nr = 0 Then
                gintRNO = NOKORI(iC).intR
                r.Show()
                r.BringToFront()
            End If
            If nt = 0 Then
                gintTNO = NOKORI(iC).intT
                Teach(gintTNO).iLock = 1
                s.Show()
                s.BringToFront()
            End If
        Else
            ' When gintRENDO is not 1, only the teacher window is synchronised; class and room
            ' windows are left as they are.
            For Each o In mdi2020.Instance.MdiChildren
                If o.Name = "frmJyugyo" Then
                ElseIf o.Name = "frmSJyugyo" Then
                ElseIf o.Name = "frmClassS" Then
                ElseIf o.Name = "frmRoomS" Then
                ElseIf o.Name = "frmLessonS" Then

                ElseIf o.Name = "frmTeachS" Then
                    If nt = 0 Then
                        o.Show()
                        Teach(NOKORI(iC).intT).iLock = 1
                        o.WindowState = 0
                        o.BringToFront()
                        o.LblTeach.Text = CStr(NOKORI(iC).intT)
                        o.frmTeachS_Paint(o)
                        nt = 1
                    Else
                        If Val(o.LblTeach.Text) = NOKORI(iC).intT Then
                            o.Close()
                        End If
                    End If
                End If
            Next o
            If nt = 0 Then
                gintTNO = NOKORI(iC).intT
                Teach(gintTNO).iLock = 1
                s.Show()
                s.BringToFront()
            End If
        End If

        ' This final pass raises the teacher window for this entry above the others after the
        ' shows and closes above.
        For Each o In mdi2020.Instance.MdiChildren
            If o.Name = "frmTeachS" Then
                If Val(o.LblTeach.Text) = NOKORI(iC).intT Then
                    o.BringToFront()
                End If
            End If
        Next o
        ' The flag is cleared before the last DoEvents, so a double-click queued during the run
        ' can start a new pass.
        inPic3DblClick = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub PictIcon_KeyPress(ByRef KeyAscii As Integer)
        ' Escape sets gintCHUDAN only while gintDAME is exactly 1; other key presses leave it
        ' alone.
        If KeyAscii = Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
    End Sub
    Private Sub PictIcon2_KeyPress(ByRef KeyAscii As Integer)
        If KeyAscii = Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
    End Sub

    Private Sub Slider1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
    End Sub

    Private Sub Vbar_Change(ByVal newScrollValue As Integer)
        subYDisp(newScrollValue)
    End Sub

    Private Sub Vbar_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Vbar.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1
        ' KeyChar is written back from KeyAscii, and a value of 0 marks the key as handled so that
        ' it is swallowed.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Vbar_Scroll_Renamed(ByVal newScrollValue As Integer)
    End Sub

    Private Sub Hbar_ValueChanged(sender As Object, e As EventArgs) Handles Hbar.ValueChanged
        Call Hbar_Change(Hbar.Value)
    End Sub

    Private Sub Hbar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Hbar.Scroll

        ' The ThumbTrack case does nothing; EndScroll passes the final position to Hbar_Change,
        ' which ValueChanged also calls.
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.ThumbTrack
            Case System.Windows.Forms.ScrollEventType.EndScroll
                Call Hbar_Change(eventArgs.NewValue)
        End Select

    End Sub

    Private Sub Vbar_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles Vbar.Scroll
        ' ThumbTrack goes to an empty handler, so the vertical view is redrawn through subYDisp
        ' only on EndScroll, which ends each scroll action.
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.ThumbTrack
                Vbar_Scroll_Renamed(eventArgs.NewValue)
            Case System.Windows.Forms.ScrollEventType.EndScroll
                Vbar_Change(eventArgs.NewValue)
        End Select
    End Sub

    Private Sub frmTenav3_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Both TeDDS and TeDDD are cleared before the first paint, so no earlier drag state is
        ' drawn.
        sTeTCRTClear(TeDDS)
        sTeTCRTClear(TeDDD)
        frmTenav3_Paint(Me)
    End Sub

    Private Sub ComboB_Shitei_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboB_Shitei.SelectedIndexChanged
        If ComboB_Shitei.SelectedIndex > -1 Then
            Dim j As Integer = ComboB_Shitei.SelectedIndex + 1
            ' SelectedIndex is 0-based, while TenatblV_Shitei is read 1-based. The tooltip says
            ' whether that entry holds a non-empty designation list.
            If TenatblV_Shitei(ComboB_Shitei.SelectedIndex + 1) IsNot Nothing AndAlso TenatblV_Shitei(ComboB_Shitei.SelectedIndex + 1).Length > 0 Then
                ToolTip1.SetToolTip(ComboB_Shitei, "指定一覧設定あり")
            Else
                ToolTip1.SetToolTip(ComboB_Shitei, "指定一覧設定なし")
            End If
        End If
    End Sub

    Private Sub frmTenav3_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove, Pic1.MouseMove
        ' Activates the form while the left button is held and TeDDD.sJJ is nonzero, so a drag
        ' passing over the form or Pic1 brings it forward.
        If Control.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
            If TeDDD.sJJ <> 0 Then Activate()
        End If
    End Sub

    Private Sub frmTenav3_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter, Pic1.MouseEnter
        If Control.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
            If TeDDD.sJJ <> 0 Then Activate()
        End If
    End Sub

    Private Sub Pic1_MouseCaptureChanged(sender As Object, e As EventArgs) Handles Pic1.MouseCaptureChanged
        ' Any change of capture on Pic1, gained or lost, resets IntDRAGMOVE to 0.
        IntDRAGMOVE = 0
    End Sub

    Private Sub frmTenav3_DragMouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove, Pic1.MouseMove
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                ' If another child is recorded as active, Pic1 releases capture first, which also
                ' resets IntDRAGMOVE through the capture-changed handler. The form is then
                ' activated.
                If GSTR_CurrentActiveChild <> Me.Name Then Pic1.Capture = False
                Activate()
                My.Application.DoEvents()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmTenav3_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Each activation redraws the horizontal display.
        subXDisp()
    End Sub
End Class
