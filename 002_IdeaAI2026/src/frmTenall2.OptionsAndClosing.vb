' Lays out the frmTenall2 grid and keeps its display settings. XYDiffReSize sizes Pic1, Vbar, Hbar
' and Pic2 from YMAX, XMAX and the selected view, works out the cell sizes Xdiff and Ydiff and the
' font size P1FS, and then stores them through SaveREG. Settings go under "ideaAI2026T" in the
' section "SIZE" & sAA, so each Option2 preset keeps its own sizes, view and check states; only
' the window position goes to the shared "SIZE" section. Every CheckedChanged handler does nothing
' until sFin is True, saves its choice and then relayouts through frmTenall2_Resize. Each KeyPress
' handler sets gintCHUDAN when Escape is pressed while gintDAME is 1.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmTenall2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Yoko=1 fits all Narabi columns, and BSF=True also shows every row of the current view. The
    ''' row count is gintTeach for _Option1_0, gintClass for _Option1_1 and vRoomNo(0, 0) otherwise.
    ''' </summary>
    Private Sub XYDiffReSize(ByRef Yoko As Integer, ByVal BSF As Boolean)
        'メニューにて画面レイアウトを一定の割合に変更した場合の処理
        Dim WRatio As Single
        Dim HRatio As Single
        ' Yoko is ByRef, so the caller's variable also becomes 1 here.
        If BSF = True And Yoko = 0 Then Yoko = 1
        ' Pic1 takes the client width left over after Vbar and a small margin scaled by
        ' gSngSysFntHRatio.
        Pic1.Width = Me.ClientRectangle.Width - Vbar.Width - 3.0F / gSngSysFntHRatio

        ' Clamps YMAX into 0..row count of the view, so a stored YMAX of 40 becomes 30 when
        ' gintClass is 30. A negative YMAX becomes the full count.
        If _Option1_0.Checked Then
            If YMAX > gintTeach Or YMAX < 0 Then
                YMAX = gintTeach
            End If
        ElseIf _Option1_1.Checked Then
            If YMAX > gintClass Or YMAX < 0 Then
                YMAX = gintClass
            End If
        Else
            If YMAX > vRoomNo(0, 0) Or YMAX < 0 Then
                YMAX = vRoomNo(0, 0)
            End If
        End If
        ' All columns are shown, so Xdiff = width / (Narabi + 1). For example, a width of 1300
        ' with Narabi 12 gives 100 per column.
        If Yoko = 1 Then

            XMAX = Narabi
            Xdiff = (Pic1.ClientRectangle.Width) / (XMAX + 1)

            If BSF = True Then
                If _Option1_0.Checked Then
                    YMAX = gintTeach
                ElseIf _Option1_1.Checked Then
                    YMAX = gintClass
                Else
                    YMAX = vRoomNo(0, 0)
                End If
            End If
            ' One scroll page equals the visible row count.
            Vbar.LargeChange = YMAX
            If _Option1_0.Checked Then
                Vbar.Maximum = gintTeach
                Slider1.Maximum = gintTeach
            ElseIf _Option1_1.Checked Then
                Vbar.Maximum = gintClass
                Slider1.Maximum = gintClass
            Else
                Vbar.Maximum = vRoomNo(0, 0)
                Slider1.Maximum = vRoomNo(0, 0)
            End If
        Else
            'Vbar.LargeChangeを決定する。
            Vbar.LargeChange = YMAX

            If _Option1_0.Checked Then
                Vbar.Maximum = gintTeach
                Slider1.Maximum = gintTeach
            ElseIf _Option1_1.Checked Then
                Vbar.Maximum = gintClass
                Slider1.Maximum = gintClass
            Else
                Vbar.Maximum = vRoomNo(0, 0)
                Slider1.Maximum = vRoomNo(0, 0)
            End If
            ' The stored XMAX is kept, so only XMAX + 1 column widths fit Pic1.
            Xdiff = (Pic1.ClientRectangle.Width) / (XMAX + 1)
        End If
        ' Keeps the scroll bar usable when the view has no rows.
        If Vbar.Maximum <= 0 Then
            Vbar.Maximum = 1
        End If
        ' With ChkDisp2 checked, 5 extra row heights are reserved instead of 2. For 600 px
        ' available and YMAX 10, Ydiff is 40 rather than 50.
        If ChkDisp2.Checked = True Then
            Ydiff = (Me.ClientSize.Height - Hbar.Height - 10 - TableLayoutPanel2.Bottom) / (YMAX + 5)
        Else
            Ydiff = (Me.ClientSize.Height - Hbar.Height - 10 - TableLayoutPanel2.Bottom) / (YMAX + 2)
        End If
        ' Pic1 holds YMAX + 1 rows of height Ydiff.
        Pic1.Height = Ydiff * (YMAX + 1)
        Vbar.Left = Pic1.Left + Pic1.Width + 1
        Vbar.Top = Pic1.Top
        Vbar.Height = Pic1.Height
        If YMAX - gintDisp2 * 3 > 0 Then
            NewLargeChange = YMAX - gintDisp2 * 3
        Else
            NewLargeChange = 1
        End If

        Hbar.Left = Pic1.Left
        Hbar.Top = Pic1.Bottom + 1
        Hbar.Width = Pic1.Width
        NewLargeChange = XMAX
        Hbar.Maximum = Hbar.Maximum + NewLargeChange - Hbar.LargeChange
        Hbar.LargeChange = NewLargeChange

        ' LargeChange equals XMAX, so Maximum works out to Narabi. The highest reachable Value is
        ' Maximum - LargeChange + 1, which for Narabi 20 and XMAX 12 is 9, leaving the last 12
        ' columns on screen.
        Hbar.Maximum = Narabi - XMAX + 1 + Hbar.LargeChange - 1
        ' Narabi of 0 would otherwise leave Maximum at 0.
        If Hbar.Maximum <= 0 Then
            Hbar.Maximum = 1
        End If

        Pic2.Top = Hbar.Bottom + 1
        Pic2.Left = Pic1.Left
        ' Pic2 holds one row plus three rows for each gintDisp2 level, plus 4 px.
        Pic2.Height = (Ydiff) + (Ydiff) * 3 * gintDisp2 + 4
        Pic2.Width = Pic1.Width
        Pic2.Visible = True

        ' (iLcnt = 1) is True = -1 in VB, so the divisor is 2 for one line and 0.3*iLcnt + iLcnt
        ' otherwise (2.6 for two lines). With Ydiff 40, iLcnt 1 and gintFontRatio 10, P1FS =
        ' 40/2*10/13.33 ≈ 15.
        P1FS = (Ydiff / (0.3 * iLcnt - (iLcnt = 1) * 0.7 + iLcnt)) * gintFontRatio / 13.33F
        ' Pulls Value back into the reachable range. With Maximum 30, LargeChange 10 and Value 25,
        ' Value becomes 21.
        If Vbar.LargeChange + Vbar.Value > Vbar.Maximum Then
            Vbar.Value = Vbar.Maximum - Vbar.LargeChange + 1
        End If
        ' The first drawn row follows the vertical scroll position.
        Ystart = Vbar.Value
        SaveREG()
    End Sub

    ''' <summary>
    ''' Errors are skipped so that closing is never blocked. The window is restored from minimized
    ''' first, so SaveREG stores its normal size and position.
    ''' </summary>
    Private Sub frmTenall2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
        SaveREG()

        ' Unchecks the menu entry for this window and clears the three TeDDS selections.
        mdi2020.Instance.menuITIRAN.Checked = False
        TeDDS.sCC = 0
        TeDDS.sTT = 0
        TeDDS.sTC = 0
    End Sub

    ''' <summary>
    ''' Sizes are stored times 15, which is twips at 15 per pixel. Option2_CheckedChanged reads them
    ''' back times 15/225, that is divided by 15.
    ''' </summary>
    Private Sub SaveREG()
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "YMAX", CStr(YMAX))
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "XMAX", CStr(XMAX))
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "Hiritu", CStr(Hiritu))
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "TenaHei", CStr(15 * Me.Height))
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "Tenawid", CStr(15 * Me.Width))
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "Ydiff", CStr(Ydiff))
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "Xdiff", CStr(Xdiff))
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "DISP2", CStr(gintDisp2))
        SaveSetting("ideaAI2026T", "SIZE", "ATOP", CStr(15 * Me.Top))
        SaveSetting("ideaAI2026T", "SIZE", "ALEFT", CStr(15 * Me.Left))
    End Sub

    ''' <summary>
    ''' Redraws the grid columns and the lower area after horizontal scrolling.
    ''' </summary>
    Private Sub Hbar_Change(ByVal newScrollValue As Integer)
        subXDisp()
        subSDisp(0)
    End Sub
    ''' <summary>
    ''' KeyAscii is round-tripped into KeyChar, and a value of 0 marks the key as handled.
    ''' Keys.Escape is 27.
    ''' </summary>
    Private Sub Hbar_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Hbar.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Passes the new scroll value straight to Disp0.
    ''' </summary>
    Private Sub Hbar2_Change(ByVal newScrollValue As Integer)
        Disp0(newScrollValue)
    End Sub
    Private Sub Hbar2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Chooses which of teacher, class or room forms the rows; the two other kinds label _Check1_0
    ''' and _Check1_3.
    ''' </summary>
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_0.CheckedChanged, _Option1_1.CheckedChanged, _Option1_2.CheckedChanged
        If Not sFin Then Exit Sub

        ' CheckedChanged also fires on the button being unchecked; only the newly checked one
        ' acts.
        If eventSender.Checked Then
            ' The Tag is the button index, saved as AOption and used by Option2_CheckedChanged to
            ' restore this choice.
            Dim Index As Integer = eventSender.Tag
            If _Option1_0.Checked = True Then
                iOption = 0
                ' The row count changes with the view, so scrolling restarts at the top.
                Vbar.Value = Vbar.Minimum
                _Check1_0.Text = "クラス名"
                _Check1_3.Text = "教室名"
            End If
            If _Option1_1.Checked = True Then
                iOption = 1
                Vbar.Value = Vbar.Minimum
                _Check1_0.Text = "先生名"
                _Check1_3.Text = "教室名"
            End If
            If _Option1_2.Checked = True Then
                iOption = 2
                Vbar.Value = Vbar.Minimum
                _Check1_0.Text = "先生名"
                _Check1_3.Text = "クラス名"
            End If

            ' Saved into the section of the current preset sAA, together with the four check
            ' states.
            SaveSetting("ideaAI2026T", "SIZE" & sAA, "AOption", CStr(Index))
            SaveSetting("ideaAI2026T", "SIZE" & sAA, "Chk10", CStr(CInt(_Check1_0.CheckState)))
            SaveSetting("ideaAI2026T", "SIZE" & sAA, "Chk11", CStr(CInt(_Check1_1.CheckState)))
            SaveSetting("ideaAI2026T", "SIZE" & sAA, "Chk12", CStr(CInt(_Check1_2.CheckState)))
            SaveSetting("ideaAI2026T", "SIZE" & sAA, "Chk13", CStr(CInt(_Check1_3.CheckState)))
            ' No relayout while the form is disabled.
            If Me.Enabled Then
                frmTenall2_Resize(Me, New System.EventArgs())
            End If
        End If
    End Sub
    Private Sub Option1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Option1_0.KeyPress, _Option1_1.KeyPress, _Option1_2.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Switches to preset Index, loads its stored layout and check states, then relayouts.
    ''' </summary>
    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option2_1.CheckedChanged, _Option2_2.CheckedChanged, _Option2_3.CheckedChanged, _Option2_4.CheckedChanged
        Dim Index As Short = eventSender.Tag
        If Not sFin Then
            Exit Sub
        End If

        If eventSender.Checked Then
            On Error Resume Next
            ' iSizeSEL still holds the previous preset here; if its button is disabled, nothing is
            ' switched.
            If Option2(iSizeSEL).Enabled = False Then
                Exit Sub
            End If
            ' Scroll positions are reset before the new layout is loaded.
            Hbar.Value = 1
            Vbar.Value = Vbar.Minimum

            ' sAA changes before any GetSetting or SaveSetting, so every later read and write,
            ' including SaveREG during the resize, uses the new section.
            sAA = Trim(CStr(Index))
            ' An unnamed preset whose caption contains "デザイン" prompts for a name, but only while
            ' the form is visible.
            If gstrItiranSettei(Index) = "" Then
                If Option2(Index).Text.Contains("デザイン") And Me.Visible Then
                    Dim sTmp As String = InhInputBox("四文字以下で「ｸﾗｽ用」や「教師用」など分かり易い表示設定名を入力してください", "表示設定名変更", gstrItiranSettei(Index), -1, -1)
                    If Not Trim(sTmp) = "" Then
                        Option2(Index).Text = Trim(sTmp)
                        ' The length terms are multiplied by 0, so the size passed is 8 for any
                        ' name length.
                        Option2(Index).Font = NFontSize(Option2(Index).Font, 8 + (CShort(Len(Trim(sTmp)) > 4) + CShort(Len(Trim(sTmp)) > 6) + CShort(Len(Trim(sTmp)) > 7)) * 0)
                        gstrItiranSettei(Index) = Option2(Index).Text
                    End If
                    SaveSetting("ideaAI2026T", "SIZE" & sAA, "SetteiName", gstrItiranSettei(Index))
                End If
            End If

            If Option2(Index).Enabled Then
                ' Stored values of 0 or less fall back to YMAX 8, XMAX 12 and Hiritu 8.
                YMAX = GetSetting("ideaAI2026T", "SIZE" & sAA, "YMAX", CStr(YMAX))
                If YMAX <= 0 Then
                    YMAX = 8
                End If

                XMAX = GetSetting("ideaAI2026T", "SIZE" & sAA, "XMAX", CStr(XMAX))
                If XMAX <= 0 Then
                    XMAX = 12
                End If

                Hiritu = GetSetting("ideaAI2026T", "SIZE" & sAA, "Hiritu", CStr(Hiritu))
                If Hiritu <= 0 Then
                    Hiritu = 8
                End If

                ' The default Ydiff splits the height in twips, less 2320, over YMAX + 1 rows. The
                ' default Xdiff is Ydiff * Hiritu / 5, which is 1.6 × Ydiff for Hiritu 8.
                Ydiff = GetSetting("ideaAI2026T", "SIZE" & sAA, "Ydiff", CStr((15 * Me.Height - 2320) / (YMAX + 1.0F)))
                Xdiff = GetSetting("ideaAI2026T", "SIZE" & sAA, "Xdiff", CStr((Ydiff * Hiritu) / 5.0F))
                iYOKOFLG = GetSetting("ideaAI2026T", "SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
                iNokoriDisp = GetSetting("ideaAI2026T", "SIZE" & sAA, "iNokoriDisp", CStr(10))
                BSFLG = GetSetting("ideaAI2026T", "SIZE" & sAA, "BSFLG", CStr(True))
                gintFontRatio = GetSetting("ideaAI2026T", "SIZE" & sAA, "FontRatio", CStr(gintFontRatio))
                ' Only 7, 10 and 12 have Option4 buttons. Checking one raises
                ' Option4_CheckedChanged, which saves and relayouts.
                If gintFontRatio = 7 Or gintFontRatio = 10 Or gintFontRatio = 12 Then
                    Option4(gintFontRatio).Checked = True
                End If
            End If
            ' The size is applied only in Normal state. A stored 9000 twips becomes 600 px, and
            ' Abs guards against a negative stored value.
            If Me.WindowState = FormWindowState.Normal Then
                Me.Height = (15 / 225) * Math.Abs(CDbl(GetSetting("ideaAI2026T", "SIZE" & sAA, "TenaHei", CStr(15 * Me.Height))))
                Me.Width = (15 / 225) * Math.Abs(CDbl(GetSetting("ideaAI2026T", "SIZE" & sAA, "Tenawid", CStr(15 * Me.Width))))
            End If

            ' DISP2 is read only when gintUsers is 5; otherwise the extra rows are off.
            If gintUsers = 5 Then
                gintDisp2 = CShort(GetSetting("ideaAI2026T", "SIZE" & sAA, "DISP2", CStr(0)))
            Else
                gintDisp2 = 0
            End If
            ChkDisp2.Enabled = False
            ChkDisp2.CheckState = gintDisp2
            ChkDisp2.Enabled = True

            _Check1_0.CheckState = CShort(GetSetting("ideaAI2026T", "SIZE" & sAA, "Chk10", CStr(1)))
            _Check1_1.CheckState = CShort(GetSetting("ideaAI2026T", "SIZE" & sAA, "Chk11", CStr(1)))
            _Check1_2.CheckState = CShort(GetSetting("ideaAI2026T", "SIZE" & sAA, "Chk12", CStr(0)))
            _Check1_3.CheckState = CShort(GetSetting("ideaAI2026T", "SIZE" & sAA, "Chk13", CStr(0)))

            ' AOption defaults to 1. Checking it raises Option1_CheckedChanged, which resaves the
            ' check states loaded just above.
            Option1(CShort(GetSetting("ideaAI2026T", "SIZE" & sAA, "AOption", CStr(1)))).Checked = True
            If Option2(Index).Enabled Then
                ' iSizeSEL is saved in the shared section, so the chosen preset is remembered
                ' across all presets.
                iSizeSEL = Index
                SaveSetting("ideaAI2026T", "SIZE", "iSizeSEL", CStr(iSizeSEL))
                frmTenall2_Resize(Me, New System.EventArgs())

            End If
        End If
    End Sub

    ''' <summary>
    ''' The last double-click sender and its time, used to drop repeated events for the same click.
    ''' </summary>
    Private lastDblSender As Object = Nothing
    Private lastDblTime As Date = Date.MinValue

    ''' <summary>
    ''' Renames preset Index and saves the name under its section.
    ''' </summary>
    Private Sub Option2_DoubleClick(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles _Option2_1.MouseDoubleClick, _Option2_2.MouseDoubleClick, _Option2_3.MouseDoubleClick, _Option2_4.MouseDoubleClick, _Option2_1.DoubleClick, _Option2_2.DoubleClick, _Option2_3.DoubleClick, _Option2_4.DoubleClick
        ' One double-click can arrive here from several mouse events; only the first one acts.
        If eventSender Is lastDblSender AndAlso (Date.UtcNow - lastDblTime).TotalMilliseconds <= System.Windows.Forms.SystemInformation.DoubleClickTime Then Exit Sub
        lastDblSender = eventSender
        lastDblTime = Date.UtcNow
        Dim Index As Integer = eventSender.tag
        Dim sInp As String
        ' sAA is switched to the clicked preset without loading its settings.
        sAA = Index.ToString
        sInp = InhInputBox("四文字以下で「ｸﾗｽ用」や「教師用」など分かり易い表示設定名を入力してください", "表示設定名変更", gstrItiranSettei(Index), -1, -1)
        ' The time is refreshed after the modal input box closes, so a duplicate event delivered
        ' right after it still falls inside the window.
        lastDblTime = Date.UtcNow
        If Not Trim(sInp) = "" Then
            Option2(Index).Text = Trim(sInp)
            Option2(Index).Font = NFontSize(Option2(Index).Font, 8 + (CShort(Len(Trim(sInp)) > 4) + CShort(Len(Trim(sInp)) > 6) + CShort(Len(Trim(sInp)) > 7)) * 0)
            gstrItiranSettei(Index) = Option2(Index).Text
        End If
        ' Runs even on blank input, rewriting the existing name.
        SaveSetting("ideaAI2026T", "SIZE" & sAA, "SetteiName", gstrItiranSettei(Index))
    End Sub

    Private Sub Option2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Option2_4.KeyPress, _Option2_3.KeyPress, _Option2_2.KeyPress, _Option2_1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Sets how many remaining entries are shown: Index 0 to 3 gives 10, 20, 30 or 40. It then
    ''' relayouts and redraws from Disp0(0).
    ''' </summary>
    Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option3_0.CheckedChanged, _Option3_1.CheckedChanged, _Option3_2.CheckedChanged, _Option3_3.CheckedChanged
        If Not sFin Then Exit Sub
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            If Option3(Index).Enabled Then
                iNokoriDisp = 10 + (Index * 10)
                SaveSetting("ideaAI2026T", "SIZE" & sAA, "iNokoriDisp", CStr(iNokoriDisp))
                frmTenall2_Resize(Me, New System.EventArgs())
                Disp0(0)
            End If
        End If
    End Sub
    Private Sub Option3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Option3_3.KeyPress, _Option3_2.KeyPress, _Option3_1.KeyPress, _Option3_0.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The button Tag (7, 10 or 12) becomes gintFontRatio, which scales P1FS in XYDiffReSize
    ''' linearly, so 12 gives 1.2 times the size of 10.
    ''' </summary>
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_7.CheckedChanged, _Option4_10.CheckedChanged, _Option4_12.CheckedChanged
        If Not sFin Then Exit Sub
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            gintFontRatio = Index
            SaveSetting("ideaAI2026T", "SIZE" & sAA, "FontRatio", CStr(gintFontRatio))
            frmTenall2_Resize(Me, New System.EventArgs())
        End If
    End Sub
End Class
