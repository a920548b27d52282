' Handles scrolling and zoom for the frmTenav2 grid. WndProc turns horizontal tilt-wheel messages
' into Hbar steps. The zoom, row-count and whole/partial-view buttons rewrite the shared layout
' state (XMAX, YMAX, Xstart, Ystart, Hiritu), then call frmTenav2_Resize to lay the view out
' again. Narabi is filled by sNarabiSET with the number of active day/hour slots, and it bounds
' the horizontal range used by those handlers. subXDisp and subYDisp repaint Pic1 cell by cell
' through Disp1 and fRGuide, and view changes persist iYOKOFLG in the settings section chosen by
' sAA.
Option Strict Off
Option Explicit On
Partial Public Class frmTenav2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Command2_Click enables and disables this button when Hiritu reaches its lower limit.
    ''' </summary>
    Public WithEvents _Command2_0 As System.Windows.Forms.Button
    ''' <summary>
    ''' Its Checked value is passed to fRGuide on every redraw, and in Command7_Click it selects
    ''' vRoomNo(0,0) as the row count.
    ''' </summary>
    Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton

    '---- 2024/09/07
    '

    '
    Public Shared ReadOnly Property Instance() As frmTenav2
        Get
            ' A new form is built on first use and again after the old one is disposed, which a
            ' modeless form is once it has been closed, so callers never get a dead instance.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmTenav2
            End If

            Return _instance
        End Get
    End Property

    ' メッセージループをオーバーライドしてマウスのtilt wheel を読み取る
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' With Ctrl+Alt both held, every message, tilt wheel included, goes straight to the base
        ' handler.
        If Not ((ModifierKeys And Keys.Control) = Keys.Control AndAlso (ModifierKeys And Keys.Alt) = Keys.Alt) Then
            '横方向マウスホイールに対応する
            If gintTiltWheel > 0 AndAlso _
                m.Msg = WM_MOUSEHWHEEL AndAlso _
                m.HWnd = Me.Handle AndAlso (Hbar.Visible OrElse Hbar.Visible) Then

                ' The base handler still sees the message before the scrollbar is moved by hand.
                MyBase.WndProc(m)

                FireHScroll(m.WParam, m.LParam, Hbar)
                ' Refresh is called after the scrollbar value changes so the grid is repainted at
                ' once.
                Refresh()
                Exit Sub
            End If
        End If
        MyBase.WndProc(m)
    End Sub

    '横方向スクロールバーの値を変更する
    Public Sub FireHScroll(ByVal wParam As System.IntPtr, ByVal lParam As IntPtr, ByRef HB As HScrollBar)
        Dim intValue As Integer

        ' The high word of wParam is the wheel delta; masking to 16 bits gives it unsigned. For
        ' example, +120 stays 120, while -120 becomes 65416.
        intValue = (wParam.ToInt64() >> 16) And &HFFFF

        ChangeHScroll(intValue, HB)

    End Sub

    'スクロールバーの値を変える
    'nVal=スクロール量（＋方向（上に回した）は上にスクロールバーを動かす）
    Private Sub ChangeHScroll(ByVal nVal As Integer, ByRef HB As HScrollBar)
        Dim nPageSize As Integer


        ' LargeChange is subtracted from the reachable range because an HScrollBar's Value can go
        ' no higher than Maximum - LargeChange + 1.
        nPageSize = HB.LargeChange


        '横向きマウスホイールで上に動かしたとき
        If nVal < 32768 Then
            ' Step size depends on the range: 10 when Maximum > 150, 5 when > 50, otherwise 1.
            ' Each step is taken only if it stays inside the range. Example with Maximum 200,
            ' LargeChange 20, SmallChange 1: Value 165 gives 195 < 200, so +10. At Value 175, both
            ' bigger steps fail, and 175+20-1+1 <= 200 allows +1.
            If HB.Maximum > 150 AndAlso HB.Value + nPageSize + 10 < HB.Maximum Then
                'スクロールバーの範囲が広いとき10ずつ移動
                HB.Value += 10
            ElseIf HB.Maximum > 50 AndAlso HB.Value + nPageSize + 5 < HB.Maximum Then
                'スクロールバーの範囲が中くらいのとき5ずつ移動
                HB.Value += 5
            ElseIf HB.Value + nPageSize - HB.SmallChange + 1 <= HB.Maximum Then
                '1ずつ移動
                HB.Value += 1
            End If
            '横向きマウスホイールで下に動かしたとき
        Else
            ' The comparisons against Minimum are strict, so a smaller step is tried instead. With
            ' Maximum 200, Minimum 0 and Value 8: 8-10 is not > 0, but 8-5 = 3 is, so the value
            ' drops by 5.
            If HB.Maximum > 150 AndAlso HB.Value - 10 > HB.Minimum Then
                HB.Value -= 10
            ElseIf HB.Maximum > 50 AndAlso HB.Value - 5 > HB.Minimum Then
                HB.Value -= 5
            ElseIf HB.Value - 1 >= HB.Minimum Then
                HB.Value -= 1
            End If
        End If
    End Sub

    '---- 2024/09/08
    Private Sub subiCTNSetandsubDisp(ByRef inTCR As tblINDH2020, ByRef inTCR2 As tblINDH2020, _
                                 ByRef iCRLTFlg As Integer, ByRef CC As Integer, ByRef RR As Integer, _
                                 ByRef LL As Integer, ByRef TT As Integer, ByRef JJ As Integer, _
                                 ByRef SS As Integer)

        Dim j As Integer

        ' Only a positive result from subiCTNSet is passed on to subiCTNINC.
        j = subiCTNSet(inTCR, vRoomNo, iCRLTFlg, CC, RR, LL, TT, JJ, SS, Nothing)

        If j > 0 Then subiCTNINC(j)      '2009/7/24


    End Sub
    Public Sub sNarabiSET()
        Dim voj As Integer
        Dim voh As Integer
        Dim j As Integer

        ' Slots are stored from index 1 and index 0 is left unused, so up to 225 slots fit.
        ReDim intNarabiD(225)
        ReDim intNarabiH(225)
        j = 0
        ' Slots are listed day-major, then by hour. Example: with only (day 1, hour 2) and (day 2,
        ' hour 1) active, intNarabiD = 1,2, intNarabiH = 2,1, and Narabi = 2.
        For voj = 1 To gintDay
            For voh = 1 To gintHour
                If gintKihon.iNM(voj, voh) > 0 Then
                    j = j + 1
                    intNarabiD(j) = voj
                    intNarabiH(j) = voh
                End If
            Next
        Next
        Narabi = j

    End Sub
    Public Sub ReDesigner()
        ' Runs the resize handler directly so layout is recomputed from the current XMAX, YMAX and
        ' Hiritu.
        frmTenav2_Resize(Me, New System.EventArgs())
    End Sub

    '2005/4/22 一人分表示関連 
    '
    Private Sub subSDisp(ByRef j As Integer)
    End Sub


    Private Sub subXDisp()
        Dim i As Integer
        Dim j As Integer
        Dim g2 As Graphics

        ' The visible column window starts at the scrollbar position.
        Xstart = Hbar.Value

        If Pic1.Image Is Nothing Then
            ' ClsP is called when Pic1 has no image, because Graphics.FromImage needs one to draw
            ' on.
            ClsP(Pic1)
        End If

        g2 = Graphics.FromImage(Pic1.Image)

        ' Columns start at 1, so column 0 is not redrawn on a horizontal scroll; subYDisp starts
        ' at 0.
        For j = 1 To XMAX
            For i = 0 To YMAX
                Call Disp1(j, i, _
                            fRGuide(j, i, TENAOSI.TeDDS.sSJ, TENAOSI.TeDDS.sJJ, _
                                    _Option1_2.Checked, Ystart, Xstart, vRoomNo), g2)

            Next i
        Next j
        ' The Graphics object is released once per repaint, not per cell.
        g2.Dispose()

        Pic1.Visible = True
    End Sub

    Private Sub subYDisp(ByVal istart As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim g2 As Graphics

        Ystart = istart

        If Pic1.Image Is Nothing Then
            ClsP(Pic1)
        End If
        g2 = Graphics.FromImage(Pic1.Image)

        For j = 0 To XMAX
            For i = 0 To YMAX
                Call Disp1(j, i, _
                            fRGuide(j, i, TENAOSI.TeDDS.sSJ, TENAOSI.TeDDS.sJJ, _
                                    _Option1_2.Checked, Ystart, Xstart, vRoomNo), g2)
            Next i
        Next j
        g2.Dispose()

    End Sub

    '縦と横の相互変更
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Check1_0.CheckStateChanged, _Check1_1.CheckStateChanged, _Check1_2.CheckStateChanged, _Check1_3.CheckStateChanged
        Dim ii As String
        ' Changes are ignored until SFin is set.
        If SFin = False Then Exit Sub
        Dim Index As Integer = CInt(eventSender.Tag)
        ii = Trim(CStr(Index))
        ' CheckState values are summed (Unchecked 0, Checked 1), so a zero total means no item is
        ' left checked.
        iLcnt = _Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState
        If iLcnt = 0 Then
            MessageBox.Show(mdi2020.Instance, "どれかひとつにチェックをつける必要があります", "表示項目の選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Re-checking the sender raises this handler again, so the setting is saved and the
            ' layout resized once in the nested call and once more here.
            eventSender.CheckState = System.Windows.Forms.CheckState.Checked
        End If
        ' Each box's state is stored under "Chk" plus its Tag index.
        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Chk1" & ii, eventSender.CheckState)
        frmTenav2_Resize(Me, New System.EventArgs())
    End Sub

    Private Sub Check1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Check1_0.KeyPress, _Check1_1.KeyPress, _Check1_2.KeyPress, _Check1_3.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        ' Esc pressed while gintDAME is 1 sets gintCHUDAN. The key itself passes through
        ' unchanged, and a zero character is marked handled.
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Com1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Com1_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        ' Errors raised while closing are ignored.
        On Error Resume Next
        Me.Close()


    End Sub
    Private Sub Com1_DragDrop(ByRef Index As Integer, ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
        ' Dropping here resets the drag state held in TENAOSI.TeDDS.
        TENAOSI.TeDDS.sCC = 0
        TENAOSI.TeDDS.sTT = 0
    End Sub
    Private Sub Com1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Com1_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_0.Click, _Command1_1.Click
        Dim Index As Integer = CInt(eventSender.Tag)

        ' The slider is disabled while its value is set from code, then re-enabled.
        Slider1.Enabled = False
        iYOKOFLG = 0
        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "iYokoFLG", iYOKOFLG)


        Select Case Index
            ' Tag 0 removes a row (never below 1); tag 1 adds one (never above Slider1.Maximum).
            Case 0 : If YMAX > 1 Then YMAX = YMAX - 1
            Case 1 : If YMAX < Slider1.Maximum Then YMAX = YMAX + 1
        End Select
        If gintJyugyo <> 0 Or gintSJyugyo <> 0 Then
            ' The slider runs inverted to the row count. Example: Minimum 1, Maximum 20, YMAX 5
            ' gives Value 16.
            Slider1.Value = Slider1.Maximum - YMAX + Slider1.Minimum
        Else
            Slider1.Value = Slider1.Minimum
        End If
        Slider1.Enabled = True
        ' If the window now runs past the last column, it is shifted back so the last column
        ' shows. Example: Narabi 30, XMAX 10, Xstart 25 gives Xstart 21 (columns 21..30). Resize
        ' runs first so the layout matches the new size before Hbar.Value is set.
        If (Xstart + XMAX) > Narabi Then
            If XMAX <= Narabi Then
                frmTenav2_Resize(Me, New System.EventArgs())
                Xstart = Narabi - XMAX + 1
                Hbar.Value = Xstart
            End If
        End If
        frmTenav2_Resize(Me, New System.EventArgs())

    End Sub

    Private Sub Command1_DragDrop(ByRef Index As Integer, ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
        TENAOSI.TeDDS.sCC = 0
        TENAOSI.TeDDS.sTT = 0
    End Sub

    Private Sub Command1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Command1_0.KeyPress, _Command1_1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Drops a click that arrives while a previous zoom is still being applied.
    ''' </summary>
    Private BCLICK As Boolean
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_1.Click, _Command2_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim w_sdiff As Integer
        Dim ij As Integer

        If BCLICK = True Then Exit Sub
        BCLICK = True
        iYOKOFLG = 0
        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "iYokoFLG", iYOKOFLG)
        w_sdiff = Ydiff

        Select Case Index
            Case 1
                Hiritu = Hiritu + 1
                ' ij is the cell size for the new ratio; Hiritu keeps moving until the width-based
                ' column count differs from XMAX.
                ij = w_sdiff * Hiritu / 5
                Do While XMAX = Int((15 * Me.Width - 650) / ij - 1) / 15
                    Hiritu = Hiritu + 1
                    ij = w_sdiff * Hiritu / 5
                Loop
                If Hiritu >= 20 Then
                    _Command2_1.Enabled = False
                    Hiritu = 20
                End If
                _Command2_0.Enabled = True
            Case 0
                Hiritu = Hiritu - 1
                ij = w_sdiff * Hiritu / 5
                ' Example: Width 1000, Ydiff 40, Hiritu 6 to 5 gives ij 40 and Int(14350/40/15 -
                ' 1) = 22. If XMAX is already 22, Hiritu drops to 4 and ij to 32, giving 28.
                Do While XMAX = Int((15 * Me.Width - 650) / ij / 15 - 1)
                    Hiritu = Hiritu - 1
                    ij = w_sdiff * Hiritu / 5
                Loop
                ' Zoom-out stops at Hiritu 1, or when no column fits.
                If Hiritu <= 1 Or XMAX = 0 Then
                    _Command2_0.Enabled = False
                    Hiritu = 1
                End If
                ' Zoom-out is also disabled once the column count would pass eight per day.
                If (Int((15 * Me.Width - 650) / ij - 1) / 15) > gintDay * 8 Then
                    _Command2_0.Enabled = False
                End If
                _Command2_1.Enabled = True
                If (Xstart + XMAX) > Narabi Then
                    If XMAX <= Narabi Then
                        frmTenav2_Resize(Me, New System.EventArgs())
                        Xstart = Narabi - XMAX + 1
                        Hbar.Value = Xstart
                    End If
                End If
        End Select

        frmTenav2_Resize(Me, New System.EventArgs())
        BCLICK = False
    End Sub

    Private Sub Command2_DragDrop(ByRef Index As Integer, ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
        TENAOSI.TeDDS.sCC = 0
        TENAOSI.TeDDS.sTT = 0
    End Sub

    Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Command2_1.KeyPress, _Command2_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = CInt(eventSender.Tag)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private BSCLICK As Boolean '2009/3/7
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        If BSCLICK = True Then Exit Sub
        BSCLICK = True
        YMAX = Slider1.Maximum

        ' BSFLG true means the whole view is showing, so this branch restores the preset partial
        ' view.
        If BSFLG = True Then
            iYOKOFLG = 0
            YMAX = 10
            XMAX = 18
            Hiritu = 8
            Command7.Text = "全体表示"
            BSFLG = False
            Slider1.Value = Slider1.Maximum - YMAX + Slider1.Minimum
        Else
            iYOKOFLG = 1
            Xstart = 1
            Ystart = 1
            ' The row count follows the selected option: teachers, classes, or vRoomNo(0,0).
            If _Option1_0.Checked = True Then
                YMAX = gintTeach
            ElseIf _Option1_1.Checked = True Then
                YMAX = gintClass
            ElseIf _Option1_2.Checked = True Then
                YMAX = vRoomNo(0, 0)
            End If
            XMAX = Narabi
            '======2009/3/5
            If Not (gintJyugyo = 0 And gintSJyugyo = 0) AndAlso XMAX > 0 AndAlso YMAX > 0 Then

                ' Integer conversion rounds the ratio. Example: 40 columns and 4 rows gives 40/4/5
                ' = 2.
                Hiritu = XMAX / YMAX / 5
            Else
            End If
            '======

            Slider1.Value = Slider1.Minimum
            Command7.Text = "部分表示"
            BSFLG = True
        End If

        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "iYokoFLG", iYOKOFLG)
        frmTenav2_Resize(Me, New System.EventArgs())
        BSCLICK = False
    End Sub


    Private Sub Command7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command7.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private BCLICK9 As Boolean
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click

        If BCLICK9 = True Then Exit Sub
        BCLICK9 = True

        YMAX = Slider1.Maximum
        iYOKOFLG = 1
        Xstart = 1
        Ystart = 1

        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "iYokoFLG", iYOKOFLG)
        Command7.Text = "全体表示"
        BSFLG = False
        XMAX = Narabi
        ' One extra column width is reserved beside the Narabi columns. Hiritu 5 makes Ydiff equal
        ' Xdiff.
        Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1)
        Hiritu = 5

        Ydiff = Xdiff * 5 / Hiritu
        ' Example: Pic1 width 620 and Narabi 30 give Xdiff 20. With a form Height of 600,
        ' (9000-2320)/20/15 = 22.27, so Int gives 22 and YMAX becomes 21.
        YMAX = Int((15 * Me.Height - 2320) / Ydiff / 15) - 1
        If YMAX < 0 Then
            YMAX = 0
        End If
        ' The row height is then stretched so the rows fill Pic1 exactly.
        If YMAX > 0 Then Ydiff = Pic1.ClientRectangle.Height / YMAX
        Slider1.Enabled = False
        ' The inverted slider value is used only when it lies in range; otherwise the slider is
        ' pinned to an end.
        If Slider1.Maximum + Slider1.Minimum - YMAX >= Slider1.Minimum AndAlso _
                Slider1.Maximum + Slider1.Minimum - YMAX <= Slider1.Maximum Then
            Slider1.Value = Slider1.Maximum + Slider1.Minimum - YMAX
        Else
            If gintJyugyo <> 0 Or gintSJyugyo <> 0 Then
                Slider1.Value = Slider1.Maximum
            Else
                Slider1.Value = Slider1.Minimum
            End If
        End If
        Slider1.Enabled = True

        frmTenav2_Resize(Me, New System.EventArgs())
        BCLICK9 = False
    End Sub


    Private Sub Command9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command9.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Form_DragDrop(ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
        TENAOSI.TeDDS.sCC = 0
        TENAOSI.TeDDS.sTT = 0
    End Sub
    Private Sub Form_DragOver(ByRef Source As Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)
        ' PictIcnMou is shown as the cursor while something is dragged over the form.
        System.Windows.Forms.Cursor.Current = PictIcnMou 'vb2017 Cursor
    End Sub

    Private Sub frmTenav2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
