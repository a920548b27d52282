' Handles the option buttons and text boxes of a popup form, turning each change into a rebuilt
' preview. The option groups Optsc, Optsl, Optsr, Optss and Optst each read the chosen index from
' the button's Tag and store it under "ideaAI2026T"/"JID" in the VB registry settings. The
' TextLetter boxes hold one letter count in the shared senLetters, which is checked to lie in 1–9
' when a box is left. Most handlers do nothing until SFin is True, and every refresh goes through
' PreViewmake.
Imports VB = Microsoft.VisualBasic
Partial Public Class frmJID
    Inherits System.Windows.Forms.Form
    ''    POPUP画面

	Private Sub Optsc_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optsc_13.CheckedChanged, _Optsc_11.CheckedChanged, _Optsc_4.CheckedChanged, _Optsc_3.CheckedChanged, _Optsc_0.CheckedChanged, _Optsc_1.CheckedChanged, _Optsc_2.CheckedChanged
		' While SFin is False the handler returns at once, so option changes made before then are
		' neither saved nor previewed.
		If Not SFin Then Exit Sub
		' CheckedChanged fires for the button losing its check as well as the one gaining it, so
		' only the newly checked button saves and refreshes.
		If CBool(eventSender.Checked) Then
			' Tag holds the button's index in its group and is converted to Integer through late
			' binding.
			Dim index As Integer = eventSender.Tag
			' The choice is saved only while the form is visible, so a selection set while the
			' form is hidden is not written back, but the preview is still rebuilt.
			If Me.Visible Then SaveSetting("ideaAI2026T", "JID", "OptSC", CStr(index))
            PreViewmake()
        End If
    End Sub
    Private Sub Optsl_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optsl_13.CheckedChanged, _Optsl_7.CheckedChanged, _Optsl_6.CheckedChanged, _Optsl_0.CheckedChanged, _Optsl_1.CheckedChanged, _Optsl_2.CheckedChanged, _Optsl_12.CheckedChanged
        If Not SFin Then Exit Sub
        If CBool(eventSender.Checked) Then
            Dim index As Integer = eventSender.Tag
            If Me.Visible Then SaveSetting("ideaAI2026T", "JID", "OptSL", CStr(index))
            PreViewmake()
        End If
    End Sub

    Private Sub Optsr_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optsr_13.CheckedChanged, _Optsr_12.CheckedChanged, _Optsr_2.CheckedChanged, _Optsr_1.CheckedChanged, _Optsr_0.CheckedChanged, _Optsr_6.CheckedChanged, _Optsr_3.CheckedChanged
        If Not SFin Then Exit Sub
        If CBool(eventSender.Checked) Then
            Dim index As Integer = eventSender.Tag
            If Me.Visible Then SaveSetting("ideaAI2026T", "JID", "OptSR", CStr(index))
            PreViewmake()
        End If
    End Sub
    Private Sub Optss_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optss_4.CheckedChanged, _Optss_0.CheckedChanged, _Optss_3.CheckedChanged, _Optss_1.CheckedChanged, _Optss_2.CheckedChanged, _Optss_5.CheckedChanged
        If Not SFin Then Exit Sub
        If CBool(eventSender.Checked) Then
            Dim index As Integer = eventSender.Tag
            If Me.Visible Then SaveSetting("ideaAI2026T", "JID", "OptSS", CStr(index))
            PreViewmake()
            ' Focus is also moved to the count box with the same index, but only on a visible
            ' form.
            If Me.Visible Then TextLetter(index).Focus()
        End If
    End Sub

    'UPGRADE_WARNING: イベント Optss.KeyPress は keycodeパラメータとして最初に押されたキーを返さなくなりました。新しい keycodeパラメータ は KeyDown を使って実装してください。 詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="597476A3-5CE6-479C-A164-C2DA1B5D64ED"' をクリックしてください。
    Private Sub Optss_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Optss_4.KeyPress, _Optss_0.KeyPress, _Optss_3.KeyPress, _Optss_1.KeyPress, _Optss_2.KeyPress, _Optss_5.KeyPress
        If Not SFin Then Exit Sub
        ' Typing on one of these buttons moves focus to its count box, and the key itself is
        ' passed on unchanged.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim index As Integer = eventSender.Tag
        TextLetter(index).Focus()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Optst_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Optst_13.CheckedChanged, _Optst_12.CheckedChanged, _Optst_2.CheckedChanged, _Optst_1.CheckedChanged, _Optst_0.CheckedChanged, _Optst_6.CheckedChanged, _Optst_7.CheckedChanged
        If Not SFin Then Exit Sub
        If CBool(eventSender.Checked) Then
            Dim index As Integer = eventSender.Tag
            If Me.Visible Then SaveSetting("ideaAI2026T", "JID", "OptST", CStr(index))
            PreViewmake()
        End If
    End Sub

    Private Sub TextJ_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextJ.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Return and Escape become 0 and are marked handled, so they insert nothing.
        If KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        ElseIf KeyAscii = System.Windows.Forms.Keys.Escape Then
            KeyAscii = 0
        ElseIf KeyAscii = 34 Then
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then
            KeyAscii = -32410
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Each edit rebuilds the preview at once.
    ''' </summary>
    Private Sub TextJ_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextJ.TextChanged
        If Not SFin Then Exit Sub
        PreViewmake()
    End Sub

    Private Sub TextLetter_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextLetter_2.Enter, _TextLetter_5.Enter, _TextLetter_4.Enter, _TextLetter_1.Enter, _TextLetter_0.Enter, _TextLetter_3.Enter
        If Not SFin Then Exit Sub
        Dim index As Integer = eventSender.Tag
        ' Entering a box also checks its option button. The box then shows the shared senLetters
        ' value, so any earlier text in it is replaced.
        Optss(index).Checked = True
        TextLetter(index).Text = Trim(CStr(senLetters))
    End Sub

    'UPGRADE_WARNING: イベント TextLetter.KeyPress は keycodeパラメータとして最初に押されたキーを返さなくなりました。新しい keycodeパラメータ は KeyDown を使って実装してください。 詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="597476A3-5CE6-479C-A164-C2DA1B5D64ED"' をクリックしてください。
    Private Sub TextLetter_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _TextLetter_2.KeyPress, _TextLetter_5.KeyPress, _TextLetter_4.KeyPress, _TextLetter_1.KeyPress, _TextLetter_0.KeyPress, _TextLetter_3.KeyPress
        If Not SFin Then Exit Sub
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim index As Integer = eventSender.Tag
        If KeyAscii = System.Windows.Forms.Keys.Return Then
            ' Return runs the Leave validation directly and then moves focus to the matching
            ' option button. The key is swallowed.
            TextLetter_Leave(TextLetter(index), New System.EventArgs())
            KeyAscii = 0
            Optss(index).Focus()
        ElseIf KeyAscii = System.Windows.Forms.Keys.Escape Then
            ' Escape throws away the edit and shows the stored count again.
            TextLetter(index).Text = Trim(CStr(senLetters))
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TextLetter_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextLetter_2.TextChanged, _TextLetter_5.TextChanged, _TextLetter_4.TextChanged, _TextLetter_1.TextChanged, _TextLetter_0.TextChanged, _TextLetter_3.TextChanged
        If Not SFin Then Exit Sub
        Dim index As Integer = eventSender.Tag
        TextLetter(index).ForceLeave()
    End Sub

    Private Sub TextLetter_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextLetter_2.Leave, _TextLetter_5.Leave, _TextLetter_4.Leave, _TextLetter_1.Leave, _TextLetter_0.Leave, _TextLetter_3.Leave
        If Not SFin Then Exit Sub
        Dim index As Integer = eventSender.Tag
        ' Wide characters are converted to narrow ones using the Japanese locale (1041), so a
        ' full-width "３" becomes "3" before it is checked.
        TextLetter(index).Text = Trim(StrConv(TextLetter(index).Text, VbStrConv.Narrow, 1041))
        '未入力または数値以外はエラーにする
        If TextLetter(index).Text = "" Or Not IsNumeric(TextLetter(index).Text) Then
            MessageBox.Show(mdi2020.Instance, "文字数は１～９の範囲で指定してください", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning) 'エラーメッセージを表示
            TextLetter(index).Focus()
            Exit Sub
        End If
        ' The text is already known to be numeric, so the Double conversion cannot fail; any value
        ' outside 1..9, including negative or very long numbers, gives the range error.
        If TextLetter(index).Text = "" Or CDbl(TextLetter(index).Text) < 1 Or CDbl(TextLetter(index).Text) > 9 Then
            MessageBox.Show(mdi2020.Instance, "文字数は１～９の範囲で指定してください", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning) 'エラーメッセージを表示
            TextLetter(index).Focus()
            Exit Sub
        End If
        ' Fractions inside the range pass both checks and are rounded by CShort: "2.5" becomes 2
        ' and "3.5" becomes 4.
        senLetters = CShort(TextLetter(index).Text)
        ' The key carries the box index, for example "txtSS3", while the value saved is the single
        ' shared count.
        SaveSetting("ideaAI2026T", "JID", "txtSS" & index.ToString, CStr(senLetters))
        PreViewmake()
    End Sub

    ''' <summary>
    ''' This handler does the same as TextJ_KeyPress, but only once SFin is True.
    ''' </summary>
    Private Sub TextS_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextS.KeyPress
        If Not SFin Then Exit Sub
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        ElseIf KeyAscii = System.Windows.Forms.Keys.Escape Then
            KeyAscii = 0
        ElseIf KeyAscii = 34 Then
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then
            KeyAscii = -32410
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TextS_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextS.TextChanged
        If Not SFin Then Exit Sub
        PreViewmake()
    End Sub

    ''' <summary>
    ''' Every handler in this form refreshes through this method. Define.giJIDJS equal to 0 chooses
    ''' sJIDJpreV, and any other value chooses sJIDSpreV.
    ''' </summary>
    Private Sub PreViewmake()
        If Define.giJIDJS = 0 Then
            Call sJIDJpreV()
        Else
            Call sJIDSpreV()
        End If
    End Sub

    ''' <summary>
    ''' This handler is not gated by SFin, so it also refreshes during setup whenever the selection
    ''' changes.
    ''' </summary>
    Private Sub comboL_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboL.SelectedIndexChanged
        PreViewmake()
    End Sub

    Private Sub TextT_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextT.KeyPress, TextB_Sentaku.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Enter in TextT or TextB_Sentaku refreshes the preview. The key is not suppressed, so it
        ' still reaches the box.
        If KeyAscii = 13 Then 'リターンキーが押されたら
            PreViewmake()
        End If
    End Sub
End Class
