' Restores a saved display preset and lays out a form that draws a grid in Pic1, a lower strip in
' Pic2 and a paged list in Pic3, then keeps that layout and drawing current on repaint and resize.
' Load reads per-preset values from the "ideaAI2026T" settings under "SIZE<n>". It numbers
' occupied day/hour cells, builds the vRoomNo slot table, sizes the boxes, scrollbars and slider,
' and draws once. frmTenall2_Paint and ReDesigner each rebuild vRoomNo, redraw every grid cell
' through Disp1, then call Disp0 and subSDisp and reapply the same button rules. ReDesigner does
' nothing until Load sets sFin at its end.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Math
Imports System.Threading
Partial Public Class frmTenall2
    Inherits System.Windows.Forms.Form

    Private Sub frmTenall2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The control arrays are filled by index because later code addresses them by value:
        ' Option2 slots 1–4 match saved presets 1–4, and Option4 slots 7, 10 and 12 match the font
        ' ratios tested below.
        ReDim Preserve Option1(2)
        Option1(0) = _Option1_0
        Option1(1) = _Option1_1
        Option1(2) = _Option1_2
        ReDim Preserve Option2(4)
        Option2(1) = _Option2_1
        Option2(2) = _Option2_2
        Option2(3) = _Option2_3
        Option2(4) = _Option2_4
        ReDim Preserve Option3(3)
        Option3(0) = _Option3_0
        Option3(1) = _Option3_1
        Option3(2) = _Option3_2
        Option3(3) = _Option3_3
        ReDim Preserve Option4(12)
        Option4(7) = _Option4_7
        Option4(10) = _Option4_10
        Option4(12) = _Option4_12

        Pic1.ContextMenuStrip = mdi2020.Instance.PopITIRAN
        mdi2020.Instance.menuITIRAN.Checked = True
        '関数名 sNarabiSET
        Call sNarabiSET()

        Dim iSize2 As Integer

        ' From here on any failing statement, such as a setting that cannot convert or an index
        ' out of range, is skipped, and Load carries on with the next line.
        On Error Resume Next
        Array.Clear(gintobiNum, 0, gintobiNum.Length) '駒番用カウント初期化
        Array.Clear(iCTN, 0, iCTN.Length)
        gintObiMax = 0


        ' Cells with a positive gintKihon.iNM are numbered in day-then-hour order into gintobiNum,
        ' and gintObiMax ends as the total. Example: positive cells at (1,2), (1,5) and (2,1) get
        ' 1, 2 and 3, with gintObiMax = 3. Other cells keep the 0 from the Array.Clear above.
        Dim iD1, iS1 As Integer
        For iD1 = 1 To gintDay
            For iS1 = 1 To gintHour
                If gintKihon.iNM(iD1, iS1) > 0 Then
                    gintObiMax = gintObiMax + 1
                    gintobiNum(iD1, iS1) = gintObiMax
                End If
            Next
        Next


        ' A preset with a non-empty saved name shows that name on its Option2 button. In the font
        ' call the length tests are multiplied by 0, so the size passed is always 8.
        For iSize2 = 1 To 4
            sAA = Trim(CStr(iSize2))
            gstrItiranSettei(iSize2) = GetSetting("ideaAI2026T", "SIZE" & sAA, "SetteiName", "")

            If gstrItiranSettei(iSize2) <> "" Then
                Option2(iSize2).Text = gstrItiranSettei(iSize2)
                'スケール調整
                Option2(iSize2).Font = NFontSize(Option2(iSize2).Font, 8 + (CShort(Len(Trim(gstrItiranSettei(iSize2))) > 4) + CShort(Len(Trim(gstrItiranSettei(iSize2))) > 6) + CShort(Len(Trim(gstrItiranSettei(iSize2))) > 7)) * 0)
            End If
        Next iSize2
        ' The chosen preset, default 1, is ticked while its button is briefly disabled. sAA then
        ' keys all further per-preset reads to "SIZE<n>".
        iSizeSEL = GetSetting("ideaAI2026T", "SIZE", "iSizeSEL", CStr(1))
        Option2(iSizeSEL).Enabled = False
        Option2(iSizeSEL).Checked = True
        Option2(iSizeSEL).Enabled = True
        sAA = Trim(CStr(iSizeSEL))
        ' iYOKOFLG and BSFLG are kept for ReDesigner, which passes both to XYDiffReSize.
        iYOKOFLG = GetSetting("ideaAI2026T", "SIZE" & sAA, "iYokoFLG", CStr(0)) '縦　別枠
        BSFLG = GetSetting("ideaAI2026T", "SIZE" & sAA, "BSFLG", CStr(True))
        ChkDisp2.Visible = True
        ' gintDisp2 comes from a CheckState and is used as a multiplier: at 1 it adds three row
        ' heights to the lower strip and takes three rows from the grid's scroll page.
        gintDisp2 = GetSetting("ideaAI2026T", "SIZE" & sAA, "DISP2", CStr(1))
        ChkDisp2.CheckState = gintDisp2
        If gintUsers >= 5 Then
            Command11.Visible = True
        Else
            Command11.Visible = False
        End If


        ' Out-of-range values fall back: a YMAX of 3 or less becomes 8, a non-positive XMAX
        ' becomes 12, and a non-positive Hiritu becomes 8. A font ratio other than 7, 10 or 12
        ' ticks no Option4 but is still used for the font size.
        YMAX = GetSetting("ideaAI2026T", "SIZE" & sAA, "YMAX", CStr(8))
        If YMAX <= 3 Then YMAX = 8
        XMAX = GetSetting("ideaAI2026T", "SIZE" & sAA, "XMAX", CStr(12))
        If XMAX <= 0 Then XMAX = 12
        Hiritu = GetSetting("ideaAI2026T", "SIZE" & sAA, "Hiritu", CStr(4))
        If Hiritu <= 0 Then Hiritu = 8
        gintFontRatio = GetSetting("ideaAI2026T", "SIZE" & sAA, "FontRatio", CStr(10))
        If gintFontRatio = 12 Or gintFontRatio = 10 Or gintFontRatio = 7 Then
            Option4(gintFontRatio).Checked = True
        End If

        ' Stored geometry is divided by 15 and made non-negative, so the defaults give 7830 → 522
        ' high, 14820 → 988 wide and 240 → 16 for Top and Left. Top and Left are read from the
        ' shared "SIZE" key, not the preset key.
        Me.Height = 0.06666666666666667 * ABS(CDbl(GetSetting("ideaAI2026T", "SIZE" & sAA, "TenaHei", CStr(7830))))
        Me.Width = 0.06666666666666667 * ABS(CDbl(GetSetting("ideaAI2026T", "SIZE" & sAA, "Tenawid", CStr(14820))))
        Me.Top = 0.06666666666666667 * ABS(CDbl(GetSetting("ideaAI2026T", "SIZE", "ATOP", CStr(240))))
        Me.Left = 0.06666666666666667 * ABS(CDbl(GetSetting("ideaAI2026T", "SIZE", "ALEFT", CStr(240))))
        _Check1_0.CheckState = CShort(GetSetting("ideaAI2026T", "SIZE" & sAA, "Chk10", CStr(1)))
        _Check1_1.CheckState = CShort(GetSetting("ideaAI2026T", "SIZE" & sAA, "Chk11", CStr(1)))
        _Check1_2.CheckState = CShort(GetSetting("ideaAI2026T", "SIZE" & sAA, "Chk12", CStr(0)))
        _Check1_3.CheckState = CShort(GetSetting("ideaAI2026T", "SIZE" & sAA, "Chk13", CStr(0)))
        ' A restored height of 163 or less is reset to 521, and a width of 341 or less is reset to
        ' 988.
        If 15 * Me.Height <= 2450 Then Me.Height = 521
        If 15 * Me.Width <= 5120 Then Me.Width = 988


        ' Ydiff here still holds whatever value it had before this Load, because it is only
        ' assigned further down.
        Pic1.Height = 0.06666666666666667 * (15 * Me.Height - 2380 - Ydiff - Ydiff * 3 * gintDisp2)
        Pic1.Width = (Me.ClientRectangle.Width - Vbar.Width / GSngSysFntHRatio - 3 / GSngSysFntHRatio)
        Nstart = 1


        ' vRoomNo lists every room slot. Column Qn holds (Qn, room index, slot in room) and (0,0)
        ' holds the count. Example: rooms with intLEN 2 and 1 give (1,1,1), (2,1,2), (3,2,1) and a
        ' count of 3. The ReDim without Preserve resets the count to 0 when there are no slots.
        ReDim vRoomNo(2, 1)
        Dim Qn As Integer '順序
        Dim Qi As Integer
        Dim Qr1 As Integer
        Qn = 0
        For Qr1 = 1 To gintRoom
            ReDim Preserve vRoomNo(2, Qn + Room(Qr1).intLEN + 1)
            For Qi = 1 To Room(Qr1).intLEN
                Qn = Qn + 1
                vRoomNo(0, Qn) = Qn
                vRoomNo(1, Qn) = Qr1
                vRoomNo(2, Qn) = Qi
                vRoomNo(0, 0) = Qn
            Next
        Next


        ' iLcnt counts the ticked Check1 boxes. It divides the row height in the font size below,
        ' and ReDesigner stops when it is 0.
        iLcnt = _Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState
        Ydiff = CInt(GetSetting("ideaAI2026T", "SIZE" & sAA, "Ydiff", CStr((Pic1.ClientSize.Height) / (YMAX + 1.0F))))
        Xdiff = CInt(GetSetting("ideaAI2026T", "SIZE" & sAA, "Xdiff", CStr(Ydiff * Hiritu / 5)))

        ' Row height is client height less 122, divided over YMAX+5 rows with the lower strip or
        ' YMAX+2 without. Example: height 600, YMAX 8, checked gives 478/13 ≈ 36.8.
        If Me.ChkDisp2.Checked = True Then
            Ydiff = (Me.ClientRectangle.Height - 122) / (YMAX + 5)
        Else
            Ydiff = (Me.ClientRectangle.Height - 122) / (YMAX + 2)
        End If

        ' XMAX is kept between 1 and Narabi, so no more columns are drawn than exist.
        If XMAX <= 0 Then XMAX = 1
        If XMAX > Narabi Then XMAX = Narabi

        '保存値が無効の場合再計算
        If 15 * Me.Height - 2380 - Ydiff <= 0 Or Ydiff <= 2 Or Ydiff * 4 > Me.Height Then _
            Ydiff = (Me.ClientRectangle.Height - 159) / (YMAX + 1.0F)
        ' aida is a vertical gap of 4% of the row height, e.g. 1.44 for a row height of 36.
        aida = Ydiff * 0.04 '4%タテ間隔設定
        ' Column width is (15·Width − 650)/(XMAX+1)/15. Example: width 988 and XMAX 12 give
        ' 14170/195 ≈ 72.7. Hiritu is then rederived from the width-to-height ratio.
        Xdiff = (15 * Me.Width - 650) / (XMAX + 1) / 15
        Hiritu = (Xdiff / Ydiff * 5) '初期値
        Xstart = 1
        Ystart = 1


        ' Font size is Ydiff/(0.5+iLcnt)·gintFontRatio/12. Example: Ydiff 36, two boxes ticked and
        ' ratio 10 give 36/2.5·10/12 = 12.
        Pic1Font = CFontSize(Pic1Font, (Ydiff / (0.5 + iLcnt)) * gintFontRatio / 12)


        ' The scrollbars and slider stay disabled while their ranges and values are set, and are
        ' enabled again only after the first Disp0 draw.
        Vbar.Enabled = False
        Hbar.Enabled = False
        Hbar2.Enabled = False
        Slider1.Enabled = False

        Vbar.Left = Pic1.Left + Pic1.Width + 1
        Vbar.Top = Pic1.Top
        Vbar.Width /= GSngSysFntHRatio
        Vbar.Height = Pic1.Height
        Vbar.Minimum = 1
        Vbar.Value = Vbar.Minimum


        ' A scrollbar's highest reachable Value is Maximum − LargeChange + 1, and Maximum is
        ' widened before LargeChange is set so the new page fits the range. Example: 30 teachers,
        ' YMAX 8, gintDisp2 1 give a page of 5 and Maximum 30, so the last top row is 26, showing
        ' rows 26–30.
        NewLargeChange = YMAX - gintDisp2 * 3
        Vbar.Maximum = Vbar.Maximum + NewLargeChange - Vbar.LargeChange
        Vbar.LargeChange = NewLargeChange
        If _Option1_0.Checked Then
            Vbar.Maximum = gintTeach - YMAX + gintDisp2 * 3 + Vbar.LargeChange
        ElseIf _Option1_1.Checked Then
            Vbar.Maximum = gintClass - YMAX + gintDisp2 * 3 + Vbar.LargeChange
        Else
            Vbar.Maximum = vRoomNo(0, 0) - YMAX + gintDisp2 * 3 + Vbar.LargeChange
        End If

        Hbar.Left = Pic1.Left
        Hbar.Top = Pic1.Bottom + 1
        Hbar.Width = Pic1.Width
        Hbar.Height /= GSngSysFntHRatio
        Hbar.Minimum = 1
        Hbar.Value = 1

        ' Maximum works out to Narabi, so the first visible column runs from 1 to Narabi − XMAX +
        ' 1. Example: Narabi 40 and XMAX 12 give values 1–29.
        NewLargeChange = XMAX
        Hbar.Maximum = Hbar.Maximum + NewLargeChange - Hbar.LargeChange
        Hbar.LargeChange = NewLargeChange
        Hbar.Maximum = Narabi - XMAX + 1 + Hbar.LargeChange - 1
        If Hbar.Maximum <= 0 Then Hbar.Maximum = 1

        Pic2.Top = Hbar.Bottom + 1
        Pic2.Left = Pic1.Left
        Pic2.Height = (Ydiff + Ydiff * 3 * gintDisp2)
        Pic2.Width = Pic1.Width

        Slider1.Minimum = 1
        ' Only 20, 30 and 40 select Option3 buttons 1–3. Any other value ticks Option3_0 but is
        ' kept, e.g. the default 10.
        iNokoriDisp = GetSetting("ideaAI2026T", "SIZE" & sAA, "iNokoriDisp", CStr(10))
        If iNokoriDisp = 20 Then
            _Option3_1.Checked = True
        ElseIf iNokoriDisp = 30 Then
            _Option3_2.Checked = True
        ElseIf iNokoriDisp = 40 Then
            _Option3_3.Checked = True
        Else
            _Option3_0.Checked = True
        End If

        ' Pic3 height is CInt(Width·0.10817) divided by iNokoriDisp/10, plus iNokoriDisp/15,
        ' capped by the space left in TableLayoutPanel1. Example: width 900 at 20 gives 97/2 +
        ' 1.33 ≈ 49.8.
        Select Case iNokoriDisp
            Case 20, 30, 40
                If (CInt(Pic3.Width * 0.10817)) / (iNokoriDisp / 10) + iNokoriDisp / 15 < TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3 Then
                    Pic3.Height = (CInt(Pic3.Width * 0.10817)) / (iNokoriDisp / 10) + iNokoriDisp / 15
                Else
                    Pic3.Height = TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3
                End If
            Case Else
                If CInt(Pic3.Width * 0.10817) < TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3 Then
                    Pic3.Height = CInt(Pic3.Width * 0.10817)
                Else
                    Pic3.Height = TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3
                End If
        End Select
        ' Adding 2 to fifteen times Top plus Height and dividing by 15 gives Top + Height + 0.13,
        ' which the integer conversion rounds down, so Hbar2 sits right at Pic3's bottom edge.
        Hbar2.Top = 0.06666666666666667 * (15 * Pic3.Top + 15 * Pic3.Height + 2)
        Hbar2.Left = Pic3.Left
        Hbar2.Width = Pic3.Width
        Hbar2.Height /= GSngSysFntHRatio
        Hbar2.Minimum = 1
        Hbar2.Value = 1
        ' With more NOKORI items than one page, Maximum equals the item count, so the first shown
        ' item runs from 1 to count − iNokoriDisp + 1. Example: 55 items at 20 per page give 1–36.
        NewLargeChange = iNokoriDisp
        Hbar2.Maximum = Hbar2.Maximum + NewLargeChange - Hbar2.LargeChange
        Hbar2.LargeChange = NewLargeChange
        If NOKORI(0).intNum > iNokoriDisp Then
            Hbar2.Maximum = NOKORI(0).intNum - iNokoriDisp + 1 + Hbar2.LargeChange - 1
            Hbar2.Enabled = True
        Else
            Hbar2.Maximum = 1 + Hbar2.LargeChange - 1
            Hbar2.Enabled = False
        End If

        ' Pic3 is hidden while Disp0(1) fills it and shown again afterwards.
        Pic3.Visible = False
        Call Disp0(1)
        Pic3.Visible = True

        Pic2.Visible = False
        Pic2.Visible = True


        ' Command6 needs ItteCount > 0, and Command10 also needs at least one NOKORI item.
        ' Command8 is off when ItteCountMAX is 0 or ItteCount has reached it. Paint and ReDesigner
        ' repeat these same rules.
        If ItteCount > 0 Then
            Command6.Enabled = True
        Else
            Command6.Enabled = False
        End If
        If ItteCount > 0 And NOKORI(0).intNum > 0 Then
            Command10.Enabled = True
        Else
            Command10.Enabled = False
        End If
        If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
            Command8.Enabled = False
        Else
            Command8.Enabled = True
        End If
        Vbar.Enabled = True
        Hbar.Enabled = True
        Hbar2.Enabled = True
        Slider1.Enabled = True
        Me.Enabled = True
        ' The saved view choice sets the slider's range to that view's row count and cuts YMAX to
        ' that count. The value Maximum − YMAX + 1 is set with the slider disabled. Example: 30
        ' rows and YMAX 8 give 23.
        iOption = CShort(GetSetting("ideaAI2026T", "SIZE" & sAA, "AOption", CStr(1)))
        Option1(iOption).Checked = True
        If _Option1_0.Checked Then
            Slider1.Maximum = gintTeach
            If YMAX > gintTeach Then
                YMAX = gintTeach
            End If
        ElseIf _Option1_1.Checked Then
            Slider1.Maximum = gintClass
            If YMAX > gintClass Then
                YMAX = gintClass
            End If
        Else
            Slider1.Maximum = vRoomNo(0, 0)
            If YMAX > vRoomNo(0, 0) Then
                YMAX = vRoomNo(0, 0)
            End If
        End If
        If Slider1.Maximum < 1 Then
            Slider1.Maximum = 1
        End If
        Slider1.Enabled = False
        Slider1.Value = Slider1.Maximum - YMAX + Slider1.Minimum
        Slider1.Enabled = True
        ' When every row of the current view fits, BSFLG becomes True, all Narabi columns are used
        ' and Hiritu is rederived. Otherwise BSFLG is False. Command7's caption follows BSFLG.
        If gintSINTYOK > 0 And gintDAME > 0 Then

            If _Option1_0.Checked Then
                If YMAX = gintTeach Then
                    BSFLG = True
                    XMAX = Narabi
                    Hiritu = (Xdiff / Ydiff * 5)
                    Command7.Text = "部分表示"
                Else
                    Command7.Text = "全体表示"
                    BSFLG = False
                End If
            ElseIf _Option1_1.Checked Then
                If YMAX = gintClass Then
                    BSFLG = True
                    XMAX = Narabi
                    Hiritu = (Xdiff / Ydiff * 5)
                    Command7.Text = "部分表示"
                Else
                    Command7.Text = "全体表示"
                    BSFLG = False
                End If
            Else
                If YMAX = vRoomNo(0, 0) Then
                    BSFLG = True
                    XMAX = Narabi
                    Hiritu = (Xdiff / Ydiff * 5)
                    Command7.Text = "部分表示"
                Else
                    Command7.Text = "全体表示"
                    BSFLG = False
                End If
            End If

        End If

        ' The guide text is shown at most once while MESfrmTenall stays 1.
        If MESfrmTenall = 0 And gintGuideMSG <> 0 Then
            gstrGuideMES(1) = "配置された授業を先生・クラス・教室で一覧出来ます。" & vbCr & vbCr & _
            "配置された駒や残り駒を右クリックして振替提案などの調整を行えます。" & vbCr & vbCr & _
            "駒をドラッグ＆ドロップすることで直接駒を動かせます。" & vbCr & vbCr & _
            "現在のオプションを守って動きますので、必要に応じてオプションを変更してコマを動かします"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmTenall = 1
        End If


        ' sFin is set only now, so the Resize events raised by setting Height and Width earlier
        ' reach ReDesigner while sFin is still False and do nothing.
        sFin = True
        ReDesigner()

        Pic1MSI = System.Windows.Forms.Cursors.Default
        Me.Enabled = True
        OnActivated(New System.EventArgs())

    End Sub

    ''' <summary>
    ''' inPaint stops frmTenall2_Paint from re-entering itself.
    ''' </summary>
    Private inPaint As Boolean
    ''' <summary>
    ''' Paint is called directly rather than through an event. It returns at once while Timer1Thr
    ''' exists and has not stopped, so no redraw runs while that thread is working.
    ''' </summary>
    Public Sub frmTenall2_Paint(ByVal eventSender As Object)
        If Timer1Thr Is Nothing Then
        Else
            If Timer1Thr.ThreadState = System.Threading.ThreadState.Stopped Then
            Else
                Exit Sub
            End If
        End If
        On Error Resume Next
        ' Re-entry guard. Because errors are skipped rather than leaving the sub, inPaint is always
        ' cleared below.
        If inPaint Then Exit Sub
        inPaint = True


        ReDim vRoomNo(2, 1)
        Dim Qn As Integer '順序
        Dim Qi As Integer
        Dim Qr1 As Integer
        Qn = 0
        For Qr1 = 1 To gintRoom
            ReDim Preserve vRoomNo(2, Qn + Room(Qr1).intLEN + 1)
            For Qi = 1 To Room(Qr1).intLEN
                Qn = Qn + 1
                vRoomNo(0, Qn) = Qn
                vRoomNo(1, Qn) = Qr1
                vRoomNo(2, Qn) = Qi
                vRoomNo(0, 0) = Qn
            Next
        Next
        ClsP(Pic1)
        Dim g As Graphics
        g = Graphics.FromImage(Pic1.Image)

        Dim j1, j2 As Integer

        ' Both loops include index 0, so Disp1 runs (XMAX+1)×(YMAX+1) times, e.g. 13×9 = 117 for
        ' 12 by 8, all on one Graphics over Pic1.Image.
        For j1 = 0 To XMAX
            For j2 = 0 To YMAX
                Call Disp1(j1, j2, 0, g)
            Next
        Next
        g.Dispose()

        Call Disp0(0)

        Call subSDisp(0)

        ' This uses the same Hbar2 range rule as Load, except that the short-list branch leaves
        ' Enabled as it was.
        If NOKORI(0).intNum > iNokoriDisp Then
            Hbar2.Maximum = NOKORI(0).intNum - iNokoriDisp + 1 + Hbar2.LargeChange - 1
            Hbar2.Enabled = True
        Else
            Hbar2.Maximum = 1 + Hbar2.LargeChange - 1
        End If
        If ItteCount > 0 Then
            Command6.Enabled = True
        Else
            Command6.Enabled = False
        End If
        If ItteCount > 0 And NOKORI(0).intNum > 0 Then
            Command10.Enabled = True
        Else
            Command10.Enabled = False
        End If
        If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
            Command8.Enabled = False
        Else
            Command8.Enabled = True
        End If
        inPaint = False

        ' A full garbage collection is forced after every repaint.
        GC.Collect()

    End Sub

    Private Sub frmTenall2_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ReDesigner()
    End Sub

    ''' <summary>
    ''' Redraws only after Load has finished, while Pic1 and the form are visible and enabled and at
    ''' least one Check1 box is ticked.
    ''' </summary>
    Public Sub ReDesigner()
        If sFin = False Then Exit Sub

        If Pic1.Visible = False Or Me.Enabled = False Or Me.Visible = False Then Exit Sub
        iLcnt = _Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState
        If iLcnt = 0 Then Exit Sub
        sFin = True


        With Me

            ' When minimized, the grid rebuild and redraw are skipped, but the Option3, button,
            ' Pic3 and Hbar2 updates and the final Disp0(0) still run.
            If .WindowState <> FormWindowState.Minimized Then
                On Error Resume Next
                ReDim vRoomNo(2, 1)
                Dim Qn As Integer '順序
                Dim Qi As Integer
                Dim Qr1 As Integer
                Qn = 0
                For Qr1 = 1 To gintRoom
                    ReDim Preserve vRoomNo(2, Qn + Room(Qr1).intLEN + 1)
                    For Qi = 1 To Room(Qr1).intLEN
                        Qn = Qn + 1
                        vRoomNo(0, Qn) = Qn
                        vRoomNo(1, Qn) = Qr1
                        vRoomNo(2, Qn) = Qi
                        vRoomNo(0, 0) = Qn
                    Next
                Next
                ' XYDiffReSize recomputes the geometry from the two saved flags before any cell is
                ' drawn.
                Call XYDiffReSize(iYOKOFLG, BSFLG)
                ClsP(Pic1)
                Dim g As Graphics
                g = Graphics.FromImage(Pic1.Image)
                g.InterpolationMode = Drawing2D.InterpolationMode.Bilinear


                Dim j1, j2 As Integer

                For j1 = 0 To XMAX
                    For j2 = 0 To YMAX
                        Call Disp1(j1, j2, 0, g)
                    Next
                Next
                g.Dispose()

                ' If items were removed and Hbar2 now points past the list, it moves back to the
                ' last full page or to 1. Example: 25 items, 20 per page, value 30 → 6.
                If NOKORI(0).intNum < Hbar2.Value Then
                    If NOKORI(0).intNum > iNokoriDisp Then
                        Hbar2.Value = NOKORI(0).intNum - iNokoriDisp + 1
                    Else
                        Hbar2.Value = 1
                    End If
                End If

                If NOKORI(0).intNum > iNokoriDisp Then
                    Hbar2.Maximum = NOKORI(0).intNum - iNokoriDisp + 1 + Hbar2.LargeChange - 1
                    Hbar2.Enabled = True
                Else
                    Hbar2.Maximum = 1 + Hbar2.LargeChange - 1
                    Hbar2.Enabled = True
                End If
                ' Pic2 is cleared and the iCTN counters 0–8 are zeroed before subSDisp(0) redraws
                ' the strip.
                ClsP(Pic2)
                For j1 = 0 To 8
                    iCTN(j1) = 0
                Next
                Call subSDisp(0)
            End If
            Select Case iNokoriDisp
                Case 20
                    _Option3_1.Checked = True
                Case 30
                    _Option3_2.Checked = True
                Case 40
                    _Option3_3.Checked = True
                Case Else
                    _Option3_0.Checked = True
            End Select
            If ItteCount > 0 Then
                Command6.Enabled = True
            Else
                Command6.Enabled = False
            End If
            If ItteCount > 0 And NOKORI(0).intNum > 0 Then
                Command10.Enabled = True
            Else
                Command10.Enabled = False
            End If
            If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
                Command8.Enabled = False
            Else
                Command8.Enabled = True
            End If

            ' Hbar2 and Pic3 follow the form width less 490, and Pic3's height is then recomputed
            ' with Load's rule.
            Hbar2.Width = Me.Width - 490

            Pic3.Width = Me.Width - 490
            Select Case iNokoriDisp
                Case 20, 30, 40
                    If (CInt(Pic3.Width * 0.10817)) / (iNokoriDisp / 10) + iNokoriDisp / 15 < TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3 Then
                        Pic3.Height = (CInt(Pic3.Width * 0.10817)) / (iNokoriDisp / 10) + iNokoriDisp / 15
                    Else
                        Pic3.Height = TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3
                    End If
                Case Else
                    If CInt(Pic3.Width * 0.10817) < TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3 Then
                        Pic3.Height = CInt(Pic3.Width * 0.10817)
                    Else
                        Pic3.Height = TableLayoutPanel1.Height - Hbar2.Height - Command4.Height - Command4.Margin.Top * 2 - Pic3.Margin.Top * 3
                    End If
            End Select
            Vbar.Enabled = True
            Hbar.Enabled = True
            Hbar2.Enabled = True
            Slider1.Enabled = True
            Me.Enabled = True
            ' Disp0(0) runs last, after Pic3 has its final size.
            Call Disp0(0)
        End With
    End Sub
End Class
