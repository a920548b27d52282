' Handles the option-button groups of frmTenav2 and stores their state in per-profile registry
' settings. An Option2 button picks a numbered display profile. It sets sAA to that number, asks
' for a name if the profile has none, and loads grid sizes, window size, checkbox states and the
' Option1 choice from section "v2SIZE" & sAA. It then redraws through frmTenav2_Resize. Option1
' and Option4 save under the current sAA, so they depend on Option2 having set it. Every key
' handler sets gintCHUDAN when Escape is pressed while gintDAME is 1.
Option Strict Off
Option Explicit On
Partial Public Class frmTenav2
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Escape (code 27) raises gintCHUDAN only while gintDAME is 1. The key is passed on unchanged,
	''' and a zero code marks the event handled.
	''' </summary>
	Private Sub Hbar_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Hbar.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Hbar_Scroll_Renamed(ByVal newScrollValue As Integer)
		'NOP
	End Sub

    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_2.CheckedChanged, _Option1_0.CheckedChanged, _Option1_1.CheckedChanged
        ' While SFin is False, changes to Checked are ignored, so they neither save settings nor
        ' resize.
        If Not SFin Then Exit Sub
        ' CheckedChanged fires for the button being cleared as well as the one being set, so only
        ' the newly checked button continues.
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            ' Resetting Xstart, Ystart and Vbar lets the newly chosen view start from its
            ' beginning.
            Xstart = 1
            Ystart = 1
            ' Each view relabels _Check1_0 and _Check1_3: view 0 shows class/classroom, view 1
            ' teacher/classroom, view 2 teacher/class.
            If _Option1_0.Checked Then
                iOption = 0
                Vbar.Value = Vbar.Minimum
                _Check1_0.Text = "クラス名"
                _Check1_3.Text = "教室名"
            End If
            If _Option1_1.Checked Then
                iOption = 1
                Vbar.Value = Vbar.Minimum
                _Check1_0.Text = "先生名"
                _Check1_3.Text = "教室名"
            End If
            If _Option1_2.Checked Then
                iOption = 2
                Vbar.Value = Vbar.Minimum
                _Check1_0.Text = "先生名"
                _Check1_3.Text = "クラス名"
            End If
            ' The view index comes from Tag and is saved with the four checkbox states in the
            ' current profile's section. For example, with sAA = "2" they go to v2SIZE2.
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "AOption", CStr(Index))
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Chk10", CStr(_Check1_0.CheckState))
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Chk11", CStr(_Check1_1.CheckState))
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Chk12", CStr(_Check1_2.CheckState))
            SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "Chk13", CStr(_Check1_3.CheckState))
            If Me.Enabled Then
                frmTenav2_Resize(Me, New System.EventArgs())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only clears TeDDS.sCC and TeDDS.sTT.
    ''' </summary>
    Private Sub Option1_DragDrop(ByRef Index As Integer, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        TeDDS.sCC = 0
        TeDDS.sTT = 0
    End Sub

    Private Sub Option1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Option1_2.KeyPress, _Option1_0.KeyPress, _Option1_1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option2_4.CheckedChanged, _Option2_3.CheckedChanged, _Option2_2.CheckedChanged, _Option2_1.CheckedChanged
        If Not SFin Then
            Exit Sub
        End If
        If eventSender.Checked Then
            Dim Index As Short = eventSender.Tag
            ' From here on, any failing line, such as converting an unreadable setting, is skipped
            ' and execution continues.
            On Error Resume Next
            ' If the button for the previously selected profile is disabled, the switch is
            ' abandoned.
            If Not Option2(iSizeSEL).Enabled Then Exit Sub

            Hbar.Value = Hbar.Minimum
            Vbar.Value = Vbar.Minimum

            ' sAA becomes the profile number as text, which selects the settings section, e.g. "3"
            ' selects v2SIZE3.
            sAA = Trim(CStr(Index))
            If gstrItiranSetteiv2(Index) = "" And Me.Visible Then
                Dim ss = InhInputBox("四文字以下で「ｸﾗｽ用」や「教師用」など分かり易い表示設定名を入力してください", "表示設定名変更", gstrItiranSetteiv2(Index))
                If Trim(ss) <> "" Then
                    Option2(Index).Text = Trim(ss)
                    ' Each True comparison counts as -1, so the font shrinks by one point for
                    ' names over 3 characters and one more for names over 4. The >5 term is
                    ' multiplied by 0. A 5-character name gives 8-1-1 = 6.
                    Option2(Index).Font = NFontSize(Option2(Index).Font, 8 + (Len(Trim(ss)) > 3) + (Len(Trim(ss)) > 4) + (Len(Trim(ss)) > 5) * 0)
                    gstrItiranSetteiv2(Index) = Option2(Index).Text
                End If
                SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "SetteiName", gstrItiranSetteiv2(Index))
            End If

            If Option2(Index).Enabled Then
                ' Stored values fall back to the current ones, and non-positive results become 8,
                ' 12 and 8.
                YMAX = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "YMAX", CStr(YMAX))
                If YMAX <= 0 Then YMAX = 8
                XMAX = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "XMAX", CStr(XMAX))
                If XMAX <= 0 Then XMAX = 12
                Hiritu = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Hiritu", CStr(Hiritu))
                If Hiritu <= 0 Then Hiritu = 8
                ' The default Ydiff comes from the form height. With Height 600 and YMAX 8:
                ' (9000-2320)/10/15 ≈ 44.5. Xdiff then defaults to 44.5*8/5 ≈ 71.3.
                Ydiff = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Ydiff", (15 * Me.Height - 2320) / (YMAX + 2) / 15)
                Xdiff = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Xdiff", Ydiff * Hiritu / 5)
                iYOKOFLG = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG))
                iNokoriDisp = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "iNokoriDisp", CStr(10))
                ' The font ratio is read from "SIZE" & sAA, the section Option4 writes. Only 7, 10
                ' and 12 check an Option4 button, and doing so runs its handler.
                gintFontRatiov2 = GetSetting("ideaAI2026T", "SIZE" & sAA, "FontRatiov2", CStr(gintFontRatiov2))
                If gintFontRatiov2 = 7 Or gintFontRatiov2 = 10 Or gintFontRatiov2 = 12 Then
                    Option4(gintFontRatiov2).Checked = True
                End If
            End If
            If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
                ' Sizes are stored times 15 and divided back here. They are applied only in the
                ' Normal window state.
                Me.Height = System.Math.Abs(CDbl(GetSetting("ideaAI2026T", "v2SIZE" & sAA, "TenaHei", CStr(15 * Me.Height)))) / 15
                Me.Width = System.Math.Abs(CDbl(GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Tenawid", CStr(15 * Me.Width)))) / 15
            End If
            _Check1_0.CheckState = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Chk10", 1)
            _Check1_1.CheckState = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Chk11", 1)
            _Check1_2.CheckState = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Chk12", 0)
            _Check1_3.CheckState = GetSetting("ideaAI2026T", "v2SIZE" & sAA, "Chk13", 0)
            ' The view defaults to 1. Setting Checked runs Option1_CheckedChanged, which saves the
            ' just-loaded checkbox states back.
            Option1(GetSetting("ideaAI2026T", "v2SIZE" & sAA, "AOption", 1)).Checked = True
            If Option2(Index).Enabled Then
                iSizeSEL = Index
                ' The chosen profile is saved in the plain "v2SIZE" section, outside any profile.
                SaveSetting("ideaAI2026T", "v2SIZE", "iSizeSEL", CStr(iSizeSEL))
                frmTenav2_Resize(Me, New System.EventArgs())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renames a profile using the same prompt and font rule as first-time naming. The name is
    ''' saved even when the answer is blank.
    ''' </summary>
    Private Sub Option2_DblClick(ByRef Index As Integer)
        sAA = Trim(CStr(Index))
        Dim ss = InhInputBox("四文字以下で「ｸﾗｽ用」や「教師用」など分かり易い表示設定名を入力してください", "表示設定名変更", gstrItiranSetteiv2(Index))
        If Trim(ss) <> "" Then
            Option2(Index).Text = Trim(ss)
            Option2(Index).Font = NFontSize(Option2(Index).Font, 8 + (Len(Trim(ss)) > 3) + (Len(Trim(ss)) > 4) + (Len(Trim(ss)) > 5) * 0)
            gstrItiranSetteiv2(Index) = Option2(Index).Text
        End If
        SaveSetting("ideaAI2026T", "v2SIZE" & sAA, "SetteiName", gstrItiranSetteiv2(Index))
    End Sub

    Private Sub Option2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Option2_4.KeyPress, _Option2_3.KeyPress, _Option2_2.KeyPress, _Option2_1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_12.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
        If Not SFin Then Exit Sub
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            ' Tag carries the ratio itself (7, 10 or 12).
            gintFontRatiov2 = Index
            SaveSetting("ideaAI2026T", "SIZE" & sAA, "FontRatiov2", CStr(gintFontRatiov2))
            frmTenav2_Resize(Me, New System.EventArgs())
        End If
    End Sub

End Class
