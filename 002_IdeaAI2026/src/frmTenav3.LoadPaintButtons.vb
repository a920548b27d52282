' Drives a tile-style list view on one form: it builds slot and room index tables, sizes the
' drawing surface and scrollbars, and redraws each cell into Pic1's image through Disp1.
' frmTenav3_Load fills the control arrays and the slot tables (Narabi, gintobiNum, vRoomNo), then
' restores settings with GetSetting and runs frmTenav3_Resize. The buttons and checkboxes change
' shared layout state (XMAX, YMAX, Hiritu, Xdiff, Ydiff, iYOKOFLG, BSFLG), save some of it with
' SaveSetting and then run frmTenav3_Resize again. sFin stays False until Load finishes, and the
' handlers that save settings check it first. Several handlers use a Static flag so that a second
' call made while the first is still running returns at once.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Public Class frmTenav3
	Inherits System.Windows.Forms.Form
	'
	'
    '
    Private Sub ChangeHScroll(nVal As Integer, ByRef HB As HScrollBar)
        ' Moves the bar by a step that depends on its range: 10 when Maximum > 150, 5 when Maximum
        ' > 50, otherwise 1. The larger step is only used when it stays inside the limit. For
        ' example, with Maximum 200, LargeChange 12 and Value 180, the 10-step fails (180+12+10 =
        ' 202) but the 5-step works (197 < 200), so Value becomes 185.
        Dim nLCh As Integer = HB.LargeChange
        ' Any multiple of 120, including 0 and negative multiples, takes the forward branch. Every
        ' other value moves the bar backward.
        If nVal Mod 120 = 0 Then ' 矢印キーが押されている
            If HB.Maximum > 150 Then
                ' つまみの最大値（クリックの位置によらず移動しているので要考慮）
                If HB.Value + nLCh + 10 < HB.Maximum Then
                    HB.Value = HB.Value + 10
                    Exit Sub
                End If
            End If
            If HB.Maximum > 50 Then
                If HB.Value + nLCh + 5 < HB.Maximum Then
                    HB.Value = HB.Value + 5
                    Exit Sub
                End If
            End If
            ' Stops the 1-step once the visible window reaches the end. With Maximum 40,
            ' LargeChange 12 and SmallChange 1, Value 29 gives 29+12-1+1 = 41 > 40, so nothing
            ' changes.
            If HB.Value + nLCh - HB.SmallChange + 1 > HB.Maximum Then Exit Sub ' タイルでいうと末尾の終わりを超える表示は不要
            HB.Value = HB.Value + 1
        Else
            If HB.Maximum > 150 Then
                ' The result must be strictly above Minimum. With Minimum 1 and Value 11, the
                ' 10-step is refused (11-10 = 1), and the 5-step then moves the bar to 6.
                If HB.Value - 10 > HB.Minimum Then
                    HB.Value = HB.Value - 10
                    Exit Sub
                End If
            End If
            If HB.Maximum > 50 Then
                If HB.Value - 5 > HB.Minimum Then
                    HB.Value = HB.Value - 5
                    Exit Sub
                End If
            End If
            If HB.Value - 1 < HB.Minimum Then Exit Sub
            HB.Value = HB.Value - 1
        End If
    End Sub
    Private Sub subiCTNSetandsubDisp(ByRef inTCR As tblINDH2020, ByRef inTCR2 As tblINDH2020, ByRef iCRLTFlg As Integer, ByRef CC As Integer, ByRef RR As Integer, ByRef LL As Integer, ByRef TT As Integer, ByRef JJ As Integer, ByRef SS As Integer)
        ' Only a positive result from subiCTNSet is passed on to subiCTNINC. A zero or negative
        ' result changes nothing more here.
        Dim iWKI As Integer = subiCTNSet(inTCR, vRoomNo, iCRLTFlg, CC, RR, LL, TT, JJ, SS, Nothing)
        If iWKI > 0 Then
            subiCTNINC(iWKI)
        End If
    End Sub
    Public Sub sNarabiSET()
        ' Builds a 1-based list of the (day, hour) pairs whose gintKihon.iNM is positive, day by
        ' day, and stores the count in Narabi. For example, with 2 days, 3 hours and only (1,2)
        ' and (2,1) active, the result is intNarabiD(1..2) = 1,2, intNarabiH(1..2) = 2,1 and
        ' Narabi = 2.
        Dim j As Integer
        ' Index 0 is never filled, so the fixed size holds at most 225 slots.
        ReDim intNarabiD(225)
        ReDim intNarabiH(225)
        Dim DD As Integer
        Dim KK As Integer
        j = 0
        For DD = 1 To gintDay
            For KK = 1 To gintHour
                If gintKihon.iNM(DD, KK) > 0 Then
                    j = j + 1
                    intNarabiD(j) = DD
                    intNarabiH(j) = KK
                End If
            Next
        Next
        Narabi = j
    End Sub
    Private Sub subXDisp()
        '+++++++++++++++++++++++++
        '一覧のタイルでの横表示 
        '+++++++++++++++++++++++++
        Dim i, ii As Integer
        ' Takes the first column from the horizontal bar, then repaints columns 1..XMAX. Column 0
        ' is not redrawn here, unlike in subYDisp and frmTenav3_Paint.
        Xstart = Hbar.Value
        ' Graphics.FromImage needs an existing bitmap, so ClsP creates one if the picture has none
        ' yet.
        If Pic1.Image Is Nothing Then
            ClsP(Pic1)
        End If
        Dim GR As Graphics = Graphics.FromImage(Me.Pic1.Image)    'GDI+ 作成

        GR.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias    'GDI+ 高品質表示
        For i = 1 To XMAX
            For ii = 0 To YMAX
                Disp1(i, ii, fRGuide(i, ii, TeDDS.sSJ, TeDDS.sJJ, True, Ystart, Xstart, vRoomNo), GR)
            Next
        Next
        ' Disp1 draws every cell through this single Graphics object, so it is disposed only after
        ' both loops end.
        GR.Dispose()
        Me.Pic1.Visible = True
    End Sub
    Private Sub subYDisp(ByVal ivalue As Integer)
        '+++++++++++++++++++++++++
        '一覧のタイルでの縦表示 
        '+++++++++++++++++++++++++
        Dim i, ii As Integer
        ' Stores the caller's row offset in Ystart, then repaints every column, including column
        ' 0.
        Ystart = ivalue
        If Pic1.Image Is Nothing Then
            ClsP(Pic1)
        End If
        Dim GR As Graphics = Graphics.FromImage(Me.Pic1.Image)    'GDI+ 作成

        GR.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias    'GDI+ 高品質表示
        ' The form is disabled during the full repaint so that no input arrives until drawing
        ' ends.
        Me.Enabled = False
        For i = 0 To XMAX
            For ii = 0 To YMAX
                Disp1(i, ii, fRGuide(i, ii, TeDDS.sSJ, TeDDS.sJJ, True, Ystart, Xstart, vRoomNo), GR)
            Next
        Next
        GR.Dispose()
        Me.Enabled = True
        Me.Pic1.Visible = True
    End Sub
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Check1_0.CheckStateChanged, _Check1_1.CheckStateChanged, _Check1_2.CheckStateChanged, _Check1_3.CheckStateChanged
        ' sFin is set only at the end of Load, and Load assigns saved check states, which fires
        ' this handler. The guard stops those assignments from being saved back and from
        ' re-running the layout.
        If sFin = False Then Exit Sub
        ' Tag holds the box index 0..3, which also forms the setting key suffix (Chk10..Chk13).
        Dim i As Integer = eventSender.Tag

        Dim sai As String = Trim(CStr(i))
        ' Counts the checked boxes. A checked box adds 1 and an unchecked box adds 0. Load uses
        ' iLcnt to size the font.
        iLcnt = Check1(0).CheckState + Check1(1).CheckState + Check1(2).CheckState + Check1(3).CheckState
        ' If the user clears the last box, it is checked again. That assignment raises this
        ' handler once more, now with a count of 1.
        If iLcnt = 0 Then
            MessageBox.Show(mdi2020.Instance, "どれかひとつにチェックをつける必要があります", "表示項目の選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Check1(i).CheckState = System.Windows.Forms.CheckState.Checked
        End If
        SaveSetting("ideaAI2026T", "v3SIZE" & sAA, "Chk1" & sai, Check1(i).CheckState)
        frmTenav3_Resize(Me, New System.EventArgs())
        Application.DoEvents()
    End Sub
    Private Sub Check1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Check1_0.KeyPress, _Check1_1.KeyPress, _Check1_2.KeyPress, _Check1_3.KeyPress
        ' Escape (27) sets gintCHUDAN only while gintDAME is 1. KeyAscii is never changed, so the
        ' key char is written back unchanged, and only a NUL char is marked handled. The other
        ' KeyPress handlers in this form follow the same pattern.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim i As Integer = eventSender.Tag
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1 '中止
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Com1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Com1_0.Click

        Dim i As Integer = eventSender.Tag

        ' Errors raised while closing are skipped.
        On Error Resume Next
        Me.Close()
    End Sub
    Private Sub Com1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Com1_0.KeyPress

        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim i As Integer = eventSender.Tag
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1 '中止
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Command1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim i As Integer = eventSender.Tag
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1 '中止
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_1.Click, _Command2_0.Click
        ' Static flag that persists across clicks. While a click is still being handled (Resize
        ' and DoEvents run inside it), later clicks return at once.
        Static ObjSet As Boolean

        Dim i As Integer = eventSender.Tag


        If ObjSet Then Exit Sub
        ObjSet = True
        ' The value saved here is the iYOKOFLG in effect before this click, because case 1 only
        ' changes it afterwards.
        SaveSetting("ideaAI2026T", "v3SIZE" & sAA, "iYokoFLG", iYOKOFLG)
        Dim iYdiff As Integer = Ydiff
        ' Tag 1 widens the columns (Hiritu goes up) and Tag 0 narrows them.
        Select Case i
            Case 1
                iYOKOFLG = 0
                Hiritu = Hiritu + 1
                Dim Xdif As Integer = iYdiff * Hiritu / 5
                ' Keeps stepping Hiritu while the column count for the new width still equals
                ' XMAX, so each click changes the count. For example, with Width 1000, Ydiff 40
                ' and Hiritu 8: Xdif = 64, giving Int(14350/64/15 - 1) = 13. If XMAX is 13, Hiritu
                ' becomes 9 and Xdif 72, which gives 12, and the loop ends.
                Do While XMAX = Int((15 * Me.Width - 650) / Xdif / 15 - 1)
                    Hiritu = Hiritu + 1
                    Xdif = iYdiff * Hiritu / 5
                Loop
                ' Hiritu is capped at 20, and the widen button is disabled at the cap.
                If Hiritu >= 20 Then
                    Command2(1).Enabled = False
                    Hiritu = 20
                End If
                Command2(0).Enabled = True
            Case 0
                Hiritu = Hiritu - 1
                Dim Xdif As Integer = iYdiff * Hiritu / 5
                Do While XMAX = Int((15 * Me.Width - 650) / Xdif / 15 - 1)
                    Hiritu = Hiritu - 1
                    Xdif = iYdiff * Hiritu / 5
                Loop
                ' At the lower limit, or when there are no columns, the narrow button is disabled
                ' and Hiritu is clamped to 1.
                If Hiritu <= 1 Or XMAX = 0 Then
                    Command2(0).Enabled = False
                    Hiritu = 1
                End If
                ' Narrowing is also disabled once the column count would exceed eight times
                ' gintDay.
                If Int((15 * Me.Width - 650) / Xdif / 15 - 1) > gintDay * 8 Then
                    Command2(0).Enabled = False
                End If
                Command2(1).Enabled = True
                ' If the view runs past the last slot, Xstart is pulled back so that the last
                ' column shows slot Narabi. For example, Narabi 30 and XMAX 12 give Xstart 19,
                ' showing columns 19..30.
                If ((Xstart + XMAX) > Narabi) Then
                    If XMAX <= Narabi Then
                        frmTenav3_Resize(Me, New System.EventArgs())
                        Xstart = Narabi - XMAX + 1
                        Hbar.Value = Xstart
                    End If
                End If

        End Select
        frmTenav3_Resize(Me, New System.EventArgs())
        ' The guard is cleared before DoEvents, so click messages that DoEvents delivers are
        ' handled again.
        ObjSet = False
        Application.DoEvents()

    End Sub
    Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Command2_1.KeyPress, _Command2_0.KeyPress

        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim i As Integer = eventSender.Tag
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1 '中止
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Static His2Modosi As Boolean
        If His2Modosi Then Exit Sub
        ' Ignored while gintDAME is positive. The Static flag blocks nested calls during
        ' sItteModosi.
        If gintDAME > 0 Then Exit Sub
        His2Modosi = True

        sItteModosi(True)
        His2Modosi = False
    End Sub
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        Static His2Zenkai As Boolean
        If His2Zenkai Then Exit Sub
        His2Zenkai = True
        ' When BSFLG is set, the view returns to a fixed 18 by 10 grid with Hiritu 8. Otherwise
        ' every slot is shown from column 1, and Hiritu is derived from XMAX / YMAX / 5.
        If BSFLG Then
            iYOKOFLG = 0
            YMAX = 10
            XMAX = 18
            Hiritu = 8
            Command7.Text = "全体表示"
            BSFLG = False
        Else
            Xstart = 1
            iYOKOFLG = 1
            XMAX = Narabi
            Hiritu = XMAX / YMAX / 5
            Command7.Text = "部分表示"
            BSFLG = True
        End If
        SaveSetting("ideaAI2026T", "v3SIZE" & sAA, "iYokoFLG", iYOKOFLG)
        frmTenav3_Resize(Me, New System.EventArgs())
        His2Zenkai = False
        Application.DoEvents()
    End Sub
    Private Sub Command7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command7.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1 '中止
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        Static His2Old As Boolean
        If His2Old Then Exit Sub
        ' Same gating as Command6: nothing happens while gintDAME is positive or while a previous
        ' call is still running.
        If gintDAME > 0 Then Exit Sub
        His2Old = True

        sItteModosiUndo(True)
        His2Old = False
    End Sub
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        Static His2Clear As Boolean
        If His2Clear Then Exit Sub
        His2Clear = True

        ' Resets to a view that fits every slot across the picture, with Xstart and the iYOKOFLG
        ' setting reset as well.
        Xstart = 1
        iYOKOFLG = 1
        SaveSetting("ideaAI2026T", "v3SIZE" & sAA, "iYokoFLG", iYOKOFLG)
        Command7.Text = "全体表示"
        BSFLG = False
        XMAX = Narabi
        ' Column width comes from the picture width divided over Narabi + 1 columns. For example,
        ' width 620 with Narabi 30 gives Xdiff = 20.
        Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1.0F)

        ' With Hiritu 5, Ydiff equals Xdiff, so the cells are square.
        Hiritu = 5
        Ydiff = Xdiff * 5 / Hiritu
        frmTenav3_Resize(Me, New System.EventArgs())
        His2Clear = False
        ' Both bars return to their first position only after the layout is rebuilt.
        Vbar.Value = 1
        Hbar.Value = 1
        Application.DoEvents()
    End Sub
    Private Sub Command9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command9.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1 '中止
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub frmTenav3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1 '中止
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Public Sub frmTenav3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '**********************************************
        '            初期処理
        '**********************************************
        Check1 = New System.Windows.Forms.CheckBox() {_Check1_0, _Check1_1, _Check1_2, _Check1_3}
        ' The control arrays must exist before any handler indexes Check1, Command2 or Option4.
        Command2 = New System.Windows.Forms.Button() {_Command2_0, _Command2_1}
        ' Option4 is indexed directly by font ratio. Only 7, 10 and 12 hold buttons, and the other
        ' entries are Nothing.
        Option4 = New System.Windows.Forms.RadioButton() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Option4_7, Nothing, Nothing, _Option4_10, Nothing, _Option4_12}
        If Not Me.Visible Then
            Me.Visible = True
        End If
        Dim i, ii, iii, iiii As Integer
        Tenav3tblVICnt = TenatblVCnt
        ' Sized Tenav3tblVICnt + 1, and the loop below fills entries 0..Tenav3tblVICnt with Clones
        ' of TenatblV_Kanren.
        ReDim Tenav3tblVI(Tenav3tblVICnt + 1)
        If TitleText <> "" Then
            Me.Text = TitleText
        End If

        For ii = 0 To Tenav3tblVICnt
            Tenav3tblVI(ii) = TenatblV_Kanren(ii).Clones
        Next

        mdi2020.Instance.menuITIRAN.Checked = True
        sNarabiSET()
        ' From here to the end of Load, a failing statement, such as a bad registry value in
        ' CShort, is skipped and the next one runs.
        On Error Resume Next
        Array.Clear(gintobiNum, 0, gintobiNum.Length)
        Array.Clear(iCTN, 0, iCTN.Length)

        ' Uses the same scan and condition as sNarabiSET. So gintobiNum(intNarabiD(j),
        ' intNarabiH(j)) = j, and gintObiMax ends equal to Narabi.
        gintObiMax = 0
        For iii = 1 To gintDay
            For iiii = 1 To gintHour
                If gintKihon.iNM(iii, iiii) > 0 Then
                    gintObiMax = gintObiMax + 1
                    gintobiNum(iii, iiii) = gintObiMax
                End If
            Next
        Next

        iYOKOFLG = CShort(GetSetting("ideaAI2026T", "v3SIZE" & sAA, "iYokoFLG", 0))
        YMAX = CShort(GetSetting("ideaAI2026T", "v3SIZE" & sAA, "YMAX", 8))
        ' Non-positive saved values fall back: YMAX becomes 1, XMAX becomes 12, and Hiritu becomes
        ' 8, not its read default of 4.
        If YMAX <= 0 Then YMAX = 1
        XMAX = CShort(GetSetting("ideaAI2026T", "v3SIZE" & sAA, "XMAX", 12))
        If XMAX <= 0 Then XMAX = 12
        Hiritu = CShort(GetSetting("ideaAI2026T", "v3SIZE" & sAA, "Hiritu", 4))
        If Hiritu <= 0 Then Hiritu = 8
        gintFontRatiov3 = CShort(GetSetting("ideaAI2026T", "SIZE" & sAA, "FontRatiov3", 10))
        ' Only ratios 7, 10 and 12 have a radio button. Any other saved ratio is kept, but no
        ' button is checked.
        If gintFontRatiov3 = 12 Or gintFontRatiov3 = 10 Or gintFontRatiov3 = 7 Then
            Option4(gintFontRatiov3).Checked = True
        End If

        Check1(0).CheckState = CShort(GetSetting("ideaAI2026T", "v3SIZE" & sAA, "Chk10", 1))
        Check1(1).CheckState = CShort(GetSetting("ideaAI2026T", "v3SIZE" & sAA, "Chk11", 1))
        Check1(2).CheckState = CShort(GetSetting("ideaAI2026T", "v3SIZE" & sAA, "Chk12", 0))
        Check1(3).CheckState = CShort(GetSetting("ideaAI2026T", "v3SIZE" & sAA, "Chk13", 0))
        ' Sizes and positions are stored as 15 per pixel, and multiplying by 1/15 converts them
        ' back. For example, the default width 14820 becomes 988 pixels.
        Me.Height = 0.06666666666666667 * Abs(CInt(GetSetting("ideaAI2026T", "v3SIZE" & sAA, "TenaHei", 7830)))
        Me.Width = 0.06666666666666667 * Abs(CInt(GetSetting("ideaAI2026T", "v3SIZE" & sAA, "Tenawid", 14820)))
        ' ATOP and ALEFT use the bare v3SIZE section without sAA, so every sAA variant shares one
        ' window position.
        Me.Top = 0.06666666666666667 * Abs(CInt(GetSetting("ideaAI2026T", "v3SIZE", "ATOP", 240)))
        Me.Left = 0.06666666666666667 * Abs(CInt(GetSetting("ideaAI2026T", "v3SIZE", "ALEFT", 240)))

        Nstart = 1
        Dim C As Integer 'AddRoomNo
        Dim RL As Integer 'AddRoomNo
        ' Builds one column per room unit: vRoomNo(0..2, RL) holds (RL, room index, unit within
        ' room), and vRoomNo(0,0) holds the total. For example, rooms with 2 and 1 units give
        ' (1,1,1), (2,1,2), (3,2,1) and a total of 3. With no units the total stays 0.
        ReDim vRoomNo(2, 1)
        RL = 0 'AddRoomNo
        For ii = 1 To gintRoom
            ReDim Preserve vRoomNo(2, RL + Room(ii).intLEN + 1)
            For C = 1 To Room(ii).intLEN
                RL = RL + 1
                vRoomNo(0, RL) = RL
                vRoomNo(1, RL) = ii
                vRoomNo(2, RL) = C
                vRoomNo(0, 0) = RL
            Next
        Next ii

        iLcnt = Check1(0).CheckState + Check1(1).CheckState + Check1(2).CheckState + Check1(3).CheckState

        ' Default row height is the form height, in 1/15 units minus 1620, split over YMAX + 2
        ' rows. For example, 7830 with YMAX 8 gives 621.
        Ydiff = GetSetting("ideaAI2026T", "v3SIZE" & sAA, "Ydiff", (15 * Me.Height - 1620) / (YMAX + 2))
        Xdiff = GetSetting("ideaAI2026T", "v3SIZE" & sAA, "Xdiff", Ydiff * Hiritu / 5)
        If XMAX <= 0 Then XMAX = 1
        If XMAX > Narabi Then
            XMAX = Narabi
        End If
        ' 期間が小さいときのチェック
        If (15 * Me.Height - 1620) - Ydiff <= 0 Or Ydiff <= 2 Then
            ' When that height is too large for the form or no more than 2, it is recomputed from
            ' the pixel height instead.
            Ydiff = (Me.Height - 108) / (YMAX + 2.0F)
        End If

        Pic1.Height = 0.06666666666666667 * (15 * Me.Height - 1620 / GSngSysFntHRatio)
        ' Font size shrinks as more items are checked and scales with gintFontRatiov3 / 10. For
        ' example, Ydiff 60, iLcnt 2 and ratio 10 give 60/2.5/21/1.3, about 0.88.
        Pic1.Font = CFontSize(Pic1.Font, CSng(Ydiff / (0.5 + iLcnt) / 21 * gintFontRatiov3 / 10 / 1.3F))
        aida = Ydiff * 0.04
        Pic1.Width = Me.ClientRectangle.Width - Vbar.Width / GSngSysFntHRatio - 18 / GSngSysFntHRatio
        ' Column width is recomputed from the form width. Width 988 with XMAX 12 gives
        ' (14820-650)/13/15, about 72.7. Hiritu is then derived so that Xdiff = Ydiff * Hiritu / 5
        ' holds, the relation Command2 relies on.
        Xdiff = (15 * Me.Width - 650) / (XMAX + 1) / 15
        Hiritu = Xdiff / Ydiff * 5
        Xstart = 1
        Ystart = 1
        Dim X5 As Integer
        ' Both bars stay disabled while their limits are rewritten, and are enabled again once
        ' iNokoriDisp is read.
        Vbar.Enabled = False
        Hbar.Enabled = False
        With Vbar
            .Width = .Width / GSngSysFntHRatio
            .Height = Pic1.Height
            .Minimum = 1
            .Value = 1
            X5 = YMAX
            .Maximum = .Maximum + X5 - .LargeChange
            .LargeChange = X5
            ' LargeChange equals the visible row count, so the highest value the user can reach,
            ' Maximum - LargeChange + 1, is Tenav3tblVICnt + 1.
            .Maximum = Tenav3tblVICnt + 1 + .LargeChange - 1
        End With
        With Hbar
            .Width = Pic1.Width
            .Height = .Height / GSngSysFntHRatio
            .Minimum = 1
            .Value = 1
            X5 = XMAX
            .Maximum = .Maximum + X5 - .LargeChange
            .LargeChange = X5


            ' The highest reachable value is Narabi - XMAX + 1, so the last window ends at slot
            ' Narabi. For example, Narabi 30 and XMAX 12 give Maximum 30 and a top value of 19.
            .Maximum = Narabi - XMAX + 1 + .LargeChange - 1
            If .Maximum <= 0 Then .Maximum = 1
        End With

        iNokoriDisp = CShort(GetSetting("ideaAI2026T", "v3SIZE" & sAA, "iNokoriDisp", 10))
        Vbar.Enabled = True
        Hbar.Enabled = True


        ' Command6 is enabled only when ItteCount is positive. Command8 is enabled only when
        ' ItteCountMAX is nonzero and differs from ItteCount. frmTenav3_Paint repeats the same
        ' rule.
        If ItteCount > 0 Then
            Command6.Enabled = True
        Else
            Command6.Enabled = False
        End If
        If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
            Command8.Enabled = False
        Else
            Command8.Enabled = True
        End If
        Me.BringToFront()
        ' When both gintSINTYOK and gintDAME are positive, the full-view state depends on whether
        ' YMAX equals the row count, and the Command7 caption is set to match.
        If gintSINTYOK > 0 And gintDAME > 0 Then
            If YMAX = Tenav3tblVICnt Then
                BSFLG = True
                XMAX = Narabi
                Hiritu = Xdiff / Ydiff * 5
                Command7.Text = "部分表示"
            Else
                Command7.Text = "全体表示"
                BSFLG = False
            End If
        End If
        frmTenav3_Resize(Me, New System.EventArgs())

        ' Setting sFin last is what enables the Check1 handler and position saving.
        sFin = True
        ' The guide text is shown only while MESfrmTenav3 is 0, and the flag is then set to 1.
        If MESfrmTenav3 = 0 Then
            gstrGuideMES(1) = "ＡＩ一覧表示の関連情報表示です。配置された授業を先生・クラス・教室・科目をまとめて一覧出来ます。オプションの指定でタイル形式のグラフィック表示と切り替えられます。" & vbCr & vbCr & _
                              "この表示を見ながら、ＡＩ一覧表示でコマの配置調整を行います"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmTenav3 = 1
        End If
    End Sub
    Private Sub frmTenav3_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        ' Saves nothing before Load has finished. Otherwise positions are stored ×15, the same
        ' units Load divides by.
        If sFin = False Then Exit Sub
        On Error Resume Next
        SaveSetting("ideaAI2026T", "v3SIZE", "ATOP", 15 * Me.Top)
        SaveSetting("ideaAI2026T", "v3SIZE", "ALEFT", 15 * Me.Left)
    End Sub
    Public Sub frmTenav3_Paint(ByVal eventSender As System.Object)
        ' Static guard because frmTenav3_Resize runs inside this method. With On Error Resume
        ' Next, execution still reaches the reset at the end after an error.
        Static HanSoPanShow As Boolean
        If Me.Visible = False Then Exit Sub
        On Error Resume Next
        ' #001 Code Start ################################
        If HanSoPanShow = True Then Exit Sub
        HanSoPanShow = True
        frmTenav3_Resize(Me, New System.EventArgs())
        If Pic1.Image Is Nothing Then
            ClsP(Pic1)
        End If
        Dim objGraphicsB As Graphics = Graphics.FromImage(Me.Pic1.Image)    'GDI+ 作成

        objGraphicsB.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias    'GDI+ 高品質表示
        Dim i, ii As Integer
        For i = 0 To XMAX
            For ii = 0 To YMAX
                ' Redraws every cell, including column 0, with 0 as the third argument instead of
                ' an fRGuide result.
                Disp1(i, ii, 0, objGraphicsB)
            Next
        Next
        objGraphicsB.Dispose()
        If ItteCount > 0 Then
            Command6.Enabled = True
        Else
            Command6.Enabled = False
        End If
        If ItteCountMAX = 0 Or ItteCount = ItteCountMAX Then
            Command8.Enabled = False
        Else
            Command8.Enabled = True
        End If
        HanSoPanShow = False
        ' #001 Code End ##################################
    End Sub
    Public Sub ReDesigner()
        ' Raises the form's Resize event through the base class, so the form's resize handling
        ' runs.
        OnResize(New System.EventArgs())
    End Sub
End Class
