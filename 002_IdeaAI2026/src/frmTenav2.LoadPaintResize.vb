' Lays out and draws a scrollable grid in Pic1. Its rows come from the list picked in Option1, and
' its columns run from Xstart toward AIgogo.Narabi. Shown runs its setup once, guarded by SFin. It
' restores one of four named size presets through the VB GetSetting store, derives the row height
' Ydiff, the column width Xdiff and their ratio Hiritu, and sets the ranges of Vbar, Hbar and
' Slider1. It then calls OnResize so the Resize handler measures and draws. Resize and Paint
' redraw every cell through Disp1 and save the geometry under the preset's section (sAA);
' FormClosing saves it again together with the window position.
Partial Public Class frmTenav2
    Inherits System.Windows.Forms.Form

    Private Sub frmTenav2_Shown(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Shown
        If SFin Then Exit Sub ' Mono raises Shown again when Visible is set True below; Windows raises it once
        ' The control arrays hold Nothing at unused slots, so an array index equals the option
        ' number: Option2 runs 1 to 4 and Option4 is indexed by font ratio 7, 10 or 12.
        Option1 = New System.Windows.Forms.RadioButton() {_Option1_0, _Option1_1, _Option1_2}
        Option2 = New System.Windows.Forms.RadioButton() {Nothing, _Option2_1, _Option2_2, _Option2_3, _Option2_4}
        Option4 = New System.Windows.Forms.RadioButton() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Option4_7, Nothing, Nothing, _Option4_10, Nothing, _Option4_12}
        SFin = True

        mdi2020.Instance.menuITIRAN.Checked = True

        Call sNarabiSET()

        ' From here on, a failing statement is skipped and the next one runs.
        On Error Resume Next
        Array.Clear(gintobiNum, 0, gintobiNum.Length)
        Array.Clear(iCTN, 0, iCTN.Length)

        gintObiMax = 0
        Dim i, j, m, o As Integer

        ' Each day/hour cell with iNM greater than 0 gets the next sequence number, taken day by
        ' day. For example, if only (1,2) and (2,1) are filled, they get 1 and 2, and gintObiMax
        ' ends at 2.
        For m = 1 To gintDay
            For o = 1 To gintHour
                If gintKihon.iNM(m, o) > 0 Then
                    gintObiMax += 1
                    gintobiNum(m, o) = gintObiMax
                End If
            Next o
        Next m
        ' The form stays hidden while sizes and controls are rewritten, and is shown again after
        ' the timer starts.
        Me.Visible = False

        ' Preset m lives in section "v2SIZE" plus m. A saved name becomes the caption of
        ' Option2(m).
        For m = 1 To 4
            sAA = Trim(m)
            gstrItiranSetteiv2(m) = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "SetteiName", "")
            If gstrItiranSetteiv2(m) <> "" Then
                Option2(m).Text = gstrItiranSetteiv2(m)
                ' A True comparison counts as -1, so the size is 8 for names up to 3 characters, 7
                ' for 4, and 6 for 5 or more, because the last term is multiplied by 0.
                Option2(m).Font = NFontSize(Option2(m).Font, 8 + (Len(Trim(gstrItiranSetteiv2(m))) > 3) + (Len(Trim(gstrItiranSetteiv2(m))) > 4) + (Len(Trim(gstrItiranSetteiv2(m))) > 5) * 0)
            End If
        Next m

        ' The selected preset number picks the section suffix sAA, which every later read and save
        ' uses.
        iSizeSEL = GetSetting("ideaAI2026T", "v2SIZE", "iSizeSEL", 1)
        Option2(iSizeSEL).Enabled = False
        Option2(iSizeSEL).Checked = True
        Option2(iSizeSEL).Enabled = True
        sAA = Trim(iSizeSEL)
        iYOKOFLG = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "iYokoFLG", 0)
        BSFLG = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "BSFLG", True)
        YMAX = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "YMAX", 8)
        If YMAX <= 0 Then YMAX = 8
        XMAX = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "XMAX", 12)
        If XMAX <= 0 Then XMAX = 12
        Hiritu = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Hiritu", 4)
        If Hiritu <= 0 Then Hiritu = 8
        gintFontRatiov2 = GetSetting("ideaAI2026T", "SIZE" & sAA, "FontRatiov2", 10)
        ' Only the ratios 12, 10 and 7 have a matching Option4 button. Other values are kept but
        ' check nothing.
        If gintFontRatiov2 = 12 Or gintFontRatiov2 = 10 Or gintFontRatiov2 = 7 Then
            Option4(gintFontRatiov2).Checked = True
        End If

        ' Sizes and positions are stored as 15 times the pixel value, and multiplying by 1/15
        ' converts them back. For example, the default 7830 gives a height of 522 and 14820 gives
        ' a width of 988.
        Me.Height = 0.06666666666666667 * Math.Abs(CDbl(GetSetting("ideaAI2026T", "v2SIZE" & sAA, "TenaHei", 7830)))
        Me.Width = 0.06666666666666667 * Math.Abs(CDbl(GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Tenawid", 14820)))
        Me.Top = 0.06666666666666667 * Math.Abs(CDbl(GetSetting("ideaAI2026T", "v2SIZE", "ATOP", 240)))
        Me.Left = 0.06666666666666667 * Math.Abs(CDbl(GetSetting("ideaAI2026T", "v2SIZE", "ALEFT", 240)))

        _Check1_0.CheckState = CType(CShort(GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Chk10", 1)), System.Windows.Forms.CheckState)
        _Check1_1.CheckState = CType(CShort(GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Chk11", 1)), System.Windows.Forms.CheckState)
        _Check1_2.CheckState = CType(CShort(GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Chk12", 0)), System.Windows.Forms.CheckState)
        _Check1_3.CheckState = CType(CShort(GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Chk13", 0)), System.Windows.Forms.CheckState)

        ' 2450 and 5120 stored units are about 163 and 341 pixels. A smaller restored window is
        ' reset to 521 by 988.
        If 15 * Me.Height <= 2450 Then
            Me.Height = 521
        End If
        If 15 * Me.Width <= 5120 Then
            Me.Width = 988
        End If

        Timer1.Enabled = True
        Me.Visible = True
        Me.SendToBack() : Me.BringToFront() ' Mono leaves a child that is shown again under the other children

        Nstart = 1

        ' vRoomNo is a 3-row table. Column j holds (j, room m, slot o within that room), and (0,0)
        ' holds the total count. For example, rooms of length 2 and 3 give 5 columns, with column
        ' 4 holding (4, 2, 2). ReDim Preserve may only grow the last dimension, so columns are
        ' added room by room.
        ReDim vRoomNo(2, 1)
        j = 0
        For m = 1 To gintRoom
            ReDim Preserve vRoomNo(2, j + Room(m).intLEN + 1)
            For o = 1 To Room(m).intLEN
                j = j + 1
                vRoomNo(0, j) = j
                vRoomNo(1, j) = m
                vRoomNo(2, j) = o
                vRoomNo(0, 0) = j
            Next o
        Next m

        ' Each checked box adds 1, so iLcnt is the number of lines shown per cell. It feeds the
        ' font size.
        iLcnt = CInt(_Check1_0.CheckState) + CInt(_Check1_1.CheckState) + CInt(_Check1_2.CheckState) + CInt(_Check1_3.CheckState)

        ' Without a saved value, Ydiff comes from the height. For example, at a height of 522:
        ' (7830 - 1620) / (8 + 2) / 15 ≈ 41. Xdiff then defaults to 41 × 4 / 5.
        Ydiff = CInt(GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Ydiff", (15 * Me.Height - 1620) / (YMAX + 2) / 15))
        Xdiff = CInt(GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Xdiff", Ydiff * Hiritu / 5))
        If XMAX <= 0 Then XMAX = 7
        If XMAX > AIgogo.Narabi Then
            XMAX = AIgogo.Narabi
        End If
        ' Pic1 is shrunk only when the result stays positive.
        If Me.Height - 138 / GSngSysFntHRatio > 0 Then Pic1.Height = Me.Height - 138 / GSngSysFntHRatio

        ' The font scales with row height, shrinks as more lines share a cell, and is scaled by
        ' gintFontRatiov2 / 10.
        Pic1.Font = CFontSize(Pic1.Font, Ydiff / (0.5 + iLcnt) / 21 * gintFontRatiov2 / 10)
        aida = Ydiff * 0.04

        With Vbar
            .Width /= GSngSysFntHRatio
        End With
        ' Pic1 takes the client width that the scaled vertical bar leaves.
        Pic1.Width = Me.ClientRectangle.Width - Vbar.Width - 3 / GSngSysFntHRatio

        ' The cell size is re-derived from Pic1's real client size. Hiritu is 5 when a cell is
        ' square; Resize inverts it as Xdiff = Ydiff × Hiritu / 5.
        Ydiff = Pic1.ClientRectangle.Height / (YMAX + 1)
        Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1)
        Hiritu = Xdiff / Ydiff * 5
        Xstart = 1
        Ystart = 1
        ' The three scroll controls stay disabled while their ranges are rewritten and are
        ' re-enabled further down.
        Vbar.Enabled = False
        Hbar.Enabled = False
        Slider1.Enabled = False

        Vbar.Height = Pic1.Height
        Vbar.Minimum = 1
        Vbar.Value = 1
        i = YMAX
        Vbar.Maximum += i
        Vbar.LargeChange = i
        ' Whatever the += produced, the maximum ends as the row count of the Option1 choice:
        ' gintTeach, gintClass or the vRoomNo total.
        If _Option1_0.Checked = True Then
            Vbar.Maximum = gintTeach
        Else
            If _Option1_1.Checked = True Then
                Vbar.Maximum = gintClass
            Else
                Vbar.Maximum = vRoomNo(0, 0)
            End If
        End If

        Hbar.Width = Pic1.Width
        With Hbar
            .Height /= GSngSysFntHRatio
        End With
        Hbar.Minimum = 1
        Hbar.Value = 1
        i = XMAX
        Hbar.Maximum = Hbar.Maximum + i - Hbar.LargeChange
        Hbar.LargeChange = i
        ' A WinForms scrollbar can reach at most Maximum - LargeChange + 1. That makes the top
        ' Hbar value Narabi - XMAX + 1, so the last visible column is Narabi. For example, Narabi
        ' 30 and XMAX 12 give values up to 19, showing columns 19 to 30.
        Hbar.Maximum = AIgogo.Narabi - XMAX + 1 + Hbar.LargeChange - 1

        If Hbar.Maximum <= 0 Then Hbar.Maximum = 1

        Slider1.Minimum = 1

        ' YMAX is clamped to the number of rows that exist. The slider gets one extra step beyond
        ' that count.
        If _Option1_0.Checked = True Then
            Slider1.Maximum = gintTeach + 1
            If YMAX > gintTeach Then YMAX = gintTeach
        Else
            If _Option1_1.Checked = True Then
                Slider1.Maximum = gintClass + 1
                If YMAX > gintClass Then YMAX = gintClass
            Else
                Slider1.Maximum = vRoomNo(0, 0) + 1
                If YMAX > vRoomNo(0, 0) Then YMAX = vRoomNo(0, 0)
            End If
        End If
        If Slider1.Maximum < 1 Then Slider1.Maximum = 1
        Slider1.Enabled = False
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            Slider1.Value = Slider1.Minimum
        Else
            ' For example, with 20 rows and YMAX 8 the maximum is 21 and the value becomes 21 - 8
            ' + 1 = 14.
            Slider1.Value = Slider1.Maximum - YMAX + Slider1.Minimum
        End If
        iNokoriDisp = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "iNokoriDisp", 10)
        Vbar.Enabled = True
        Hbar.Enabled = True
        Slider1.Enabled = True

        ' AOption is used directly as an index into the 3-element Option1 array.
        iOption = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "AOption", 1)
        Option1(iOption).Checked = True

        ' When every row fits (YMAX equals the count), BSFLG is set, all columns are shown and
        ' Command7 gets the first caption. Otherwise it gets the other caption and BSFLG is
        ' cleared.
        If gintSINTYOK > 0 And gintDAME > 0 Then

            If _Option1_0.Checked = True Then

                If YMAX = gintTeach Then

                    BSFLG = True
                    XMAX = AIgogo.Narabi
                    Hiritu = Xdiff / Ydiff * 5
                    Command7.Text = "部分表示"
                Else
                    Command7.Text = "全体表示"
                    BSFLG = False
                End If

            Else

                If _Option1_1.Checked = True Then

                    If YMAX = gintClass Then
                        BSFLG = True
                        XMAX = AIgogo.Narabi
                        Hiritu = Xdiff / Ydiff * 5
                        Command7.Text = "部分表示"
                    Else
                        Command7.Text = "全体表示"
                        BSFLG = False
                    End If

                Else

                    If YMAX = vRoomNo(0, 0) Then
                        BSFLG = True
                        XMAX = AIgogo.Narabi
                        Hiritu = Xdiff / Ydiff * 5
                        Command7.Text = "部分表示"
                    Else
                        Command7.Text = "全体表示"
                        BSFLG = False
                    End If

                End If
            End If
        End If

        sTeTCRTClear(TeDDS)
        sTeTCRTClear(TeDDD)


        ' The guide text is shown once per session; MESfrmTenav2 = 1 stops it repeating.
        If MESfrmTenav2 = 0 Then
            gstrGuideMES(1) = "ＡＩ一覧表示の補助表示です。配置された授業を先生・クラス・教室で一覧出来ます。" & vbCr & vbCr & "この補助表示を見ながら、ＡＩ一覧表示でコマの配置調整を行います"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmTenav2 = 1
        End If

        SFin = True
        ' This raises Resize, which needs SFin True and the form visible, so both were set first.
        MyBase.OnResize(New EventArgs())

    End Sub


    Private Sub frmTenav2_LostFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.LostFocus
    End Sub

    ''' <summary>
    ''' These two flags stop Paint and Resize from re-entering themselves.
    ''' </summary>
    Private inPaint As Boolean
    Private inResize As Boolean
    Public Sub frmTenav2_Paint(eventSender As System.Object)
        Dim i, j As Integer

        On Error Resume Next
        ' The inPaint flag blocks re-entry. With Resume Next, an error in the loop still reaches the
        ' reset of inPaint.
        If inPaint Then Exit Sub
        inPaint = True

        ' Pic1's image is cleared and then every cell (0..XMAX, 0..YMAX) is drawn. That is (XMAX +
        ' 1) × (YMAX + 1) calls to Disp1 on one Graphics object.
        ClsP(Pic1)
        Dim GRAPH As Drawing.Graphics = Drawing.Graphics.FromImage(Pic1.Image)

        For i = 0 To XMAX
            For j = 0 To YMAX
                Disp1(i, j, 0, GRAPH)
            Next j
        Next i
        GRAPH.Dispose()

        inPaint = False

        ' The geometry is saved after each paint, under the current preset's section.
        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "YMAX", YMAX)
        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "XMAX", XMAX)
        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Hiritu", Hiritu)
        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "TenaHei", 15 * Me.Height)
        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Tenawid", 15 * Me.Width)
        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Ydiff", Ydiff)
        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Xdiff", Xdiff)
        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "iYokoFLG", iYOKOFLG)

    End Sub

    Private Sub frmTenav2_Resize(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Nothing runs until Shown has finished its setup.
        If SFin = False Then Exit Sub
        Dim i, j As Integer

        If inResize Or (Not Me.Enabled) Or (Not Me.Visible) Then Exit Sub
        inResize = True
        Vbar.Enabled = False
        Hbar.Enabled = False
        Slider1.Enabled = False

        On Error Resume Next
        If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then
            ' The minimum size is enforced again, this time divided by the system font ratio.
            If 15 * Me.Height < 2450 Then
                Me.Height = 2450 / 15 / GSngSysFntHRatio
            End If
            If 15 * Me.Width < 5120 Then
                Me.Width = 5120 / 15 / GSngSysFntHRatio
            End If
            iLcnt = CInt(_Check1_0.CheckState) + CInt(_Check1_1.CheckState) + CInt(_Check1_2.CheckState) + CInt(_Check1_3.CheckState)
            ' With no lines checked, drawing is skipped. ResizeEnd still re-enables the controls
            ' and clears inResize.
            If iLcnt = 0 Then GoTo ResizeEnd
            If _Option1_0.Checked = True Then
                Slider1.Maximum = gintTeach + 1
                If YMAX > gintTeach Then YMAX = gintTeach
            Else
                If _Option1_1.Checked = True Then
                    Slider1.Maximum = gintClass + 1
                    If YMAX > gintClass Then YMAX = gintClass
                Else
                    Slider1.Maximum = vRoomNo(0, 0) + 1
                    If YMAX > vRoomNo(0, 0) Then YMAX = vRoomNo(0, 0)
                End If
            End If

            Ydiff = Pic1.ClientRectangle.Height / (YMAX + 1)
            If Hiritu <= 0 Then Hiritu = 1
            ' Rows fill the height exactly. The column width follows from the saved aspect ratio
            ' Hiritu.
            Xdiff = Ydiff * Hiritu / 5
            ' This rounds the number of columns that fit, minus one because columns run 0..XMAX.
            ' For example, a width of 900 with Xdiff 40 gives Int(23) - 1 = 22.
            XMAX = Int(Pic1.ClientRectangle.Width / Xdiff + 0.5) - 1
            If XMAX <= 0 Then XMAX = 1
            ' CInt of True is -1, so the test is nonzero when XMAX exceeds Narabi or iYOKOFLG is
            ' nonzero. Either case shows all columns.
            If (CInt(XMAX > AIgogo.Narabi) Or iYOKOFLG) Then
                XMAX = AIgogo.Narabi
            End If
            If Me.Height - 138 / GSngSysFntHRatio > 0 Then Pic1.Height = Me.Height - 138 / GSngSysFntHRatio
            Pic1.Font = CFontSize(Pic1.Font, Ydiff / (0.5 + iLcnt) / 21 * gintFontRatiov2 / 10)

            aida = Ydiff * 0.04
            ' The gap aida is capped, so anything above 20 becomes 21.
            If aida > 20 Then aida = 21

            Hiritu = (Xdiff / Ydiff) * 5
            ' At a ratio of 1 or less, _Command2_0 is disabled and Hiritu is held at 1.
            If Hiritu <= 1 Or XMAX = 0 Then
                _Command2_0.Enabled = False
                Hiritu = 1
            Else
                _Command2_0.Enabled = True
            End If

            ' Xdiff is recomputed so that XMAX + 1 columns fill the width exactly, even after XMAX
            ' was capped.
            Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1)

            Vbar.Height = Pic1.Height
            i = YMAX
            Vbar.Maximum += i
            Vbar.LargeChange = i
            If _Option1_0.Checked = True Then
                Vbar.Maximum = gintTeach
            Else
                If _Option1_1.Checked = True Then
                    Vbar.Maximum = gintClass
                Else
                    Vbar.Maximum = vRoomNo(0, 0)
                End If
            End If


            Hbar.Width = Pic1.Width
            i = XMAX
            Hbar.Maximum += i - Hbar.LargeChange
            Hbar.LargeChange = i
            Hbar.Maximum = AIgogo.Narabi - XMAX + 1 + Hbar.LargeChange - 1
            If Hbar.Maximum <= 0 Then Hbar.Maximum = 1

            P1FS = Ydiff / (0.5 + iLcnt) * gintFontRatiov2 / 13.33
            ' Xstart is pulled back so the last visible column is Narabi. For example, Narabi 30,
            ' XMAX 12 and Xstart 25 give Xstart 19.
            If Xstart + XMAX > AIgogo.Narabi And XMAX <= AIgogo.Narabi Then Xstart = AIgogo.Narabi - XMAX + 1 : Hbar.Value = Xstart

            ClsP(Pic1)
            Dim GRAPH As Drawing.Graphics = Drawing.Graphics.FromImage(Pic1.Image)


            For i = 0 To XMAX
                For j = 0 To YMAX
                    Disp1(i, j, 0, GRAPH)
                Next j
            Next i
            GRAPH.Dispose()
            ' The nine iCTN counters are zeroed before subSDisp(0) runs.
            For i = 0 To 8
                iCTN(i) = 0
            Next i

            Call subSDisp(0)

            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "YMAX", YMAX)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "XMAX", XMAX)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Hiritu", Hiritu)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "TenaHei", 15 * Me.Height)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Tenawid", 15 * Me.Width)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Ydiff", Ydiff)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Xdiff", Xdiff)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "iYokoFLG", iYOKOFLG)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "BSFLG", BSFLG)

        End If

ResizeEnd:
        Vbar.Enabled = True
        Hbar.Enabled = True
        ' When the visible rows would pass the end, the view scrolls to the last full page through
        ' Vbar_Scroll. For example, Maximum 20, LargeChange 8 and Value 15 give 15 + 8 + 1 > 20,
        ' so it scrolls to 13.
        If (Vbar.Value + Vbar.LargeChange + 1) > Vbar.Maximum Then
            If (Vbar.Maximum - Vbar.LargeChange + 1) > Vbar.Minimum Then Call Vbar_Scroll(Vbar, New System.Windows.Forms.ScrollEventArgs(System.Windows.Forms.ScrollEventType.SmallIncrement, Vbar.Maximum - Vbar.LargeChange + 1))
        End If
        Slider1.Enabled = True
        inResize = False
    End Sub

    Private Sub frmTenav2_FormClosing(eventSender As System.Object, eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try

            ' The window is restored first, so the saved size and position are those of the normal
            ' window. Any error during saving is swallowed by the empty Catch.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "YMAX", YMAX)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "XMAX", XMAX)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Hiritu", Hiritu)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "TenaHei", 15 * Me.Height)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Tenawid", 15 * Me.Width)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Ydiff", Ydiff)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Xdiff", Xdiff)
            SaveSetting("ideaAI2026T", "v2SIZE", "ATOP", 15 * Me.Top)
            SaveSetting("ideaAI2026T", "v2SIZE", "ALEFT", 15 * Me.Left)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "iYokoFLG", iYOKOFLG)
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "BSFLG", BSFLG)

            ' Three TeDDS fields are zeroed on close. The drop handlers below clear sCC and sTT
            ' too.
            TeDDS.sCC = 0
            TeDDS.sTT = 0
            TeDDS.sTC = 0
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Frame1_DragDrop(ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub

    ''' <summary>
    ''' A change in the horizontal position redraws through subXDisp, then runs subSDisp(0) as
    ''' Resize does.
    ''' </summary>
    Private Sub Hbar_Change(newScrollValue As Integer)
        subXDisp()
        Call subSDisp(0)

    End Sub

    Private Sub Hbar_DragDrop(ByRef Source As Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub

    Private Sub Hbar_DragOver(ByRef Source As Control, ByRef X As Single, ByRef Y As Single, ByRef State As Integer)

    End Sub

End Class
