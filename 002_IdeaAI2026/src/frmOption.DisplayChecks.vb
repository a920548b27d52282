' Handlers for the options form that check typed numbers, store check-box and radio choices in
' shared global settings, and keep linked controls and menus in step. Text boxes first turn
' full-width digits into half-width, then check the range, then either set a global or show an
' error and hand the box to Text_Sel. Most check boxes map their state to 0 or 1, persist it with
' SaveSetting under the "OPTION" section, and some then call sfrmPaintALLnMe to redraw. Several
' settings keep an on/off flag in the sign of a value and a choice in its magnitude, and the radio
' handlers respect that sign.
Option Strict Off
Option Explicit On

Imports IdeaAI2026.prin
Imports IdeaAI2026.Define
Imports IdeaAI2026.MainAndSub

Partial Public Class frmOption
    Inherits System.Windows.Forms.Form

    Private Sub TextDAY_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextDAY.Leave

        '※時限数は13/06/30にユーザー設定が出来るに変更


        Me.TextDAY.Text = StrConv(Me.TextDAY.Text, VbStrConv.Narrow, 1041)

        If IsNumeric(Me.TextDAY.Text) Then
            ' Both Val and the rounded CInt must be above zero: "0.4" passes Val > 0 but CInt
            ' gives 0, so it is refused. "3.7" becomes 4 and is accepted if gintHour is at least
            ' 4.
            If Val(Me.TextDAY.Text) > 0 AndAlso Val(Me.TextDAY.Text) <= gintHour AndAlso CInt(Val(Me.TextDAY.Text)) > 0 Then
                gintOPTMAX = CInt(Val(Me.TextDAY.Text))
            Else
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "時限数は１～一日の時限数までの範囲で指定してください", "入力エラー")
                ' On an error the global keeps its old value and the method returns before the
                ' redraw.
                Text_Sel(Me.TextDAY)
                Exit Sub
            End If
        Else
            System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "数字で入力してください", "入力エラー")
            Text_Sel(Me.TextDAY)
            Exit Sub
        End If

        ' The redraw runs only while the form is shown, so values set during loading do not
        ' trigger it.
        If Me.Visible Then sfrmPaintALLnMe(Me, False)

    End Sub


    Private Sub TextObi_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextObi.KeyPress
        ' Enter (13) runs the same check as leaving the box. Escape (27) puts back the stored
        ' value and moves focus. Setting KeyAscii to 0 marks the key handled, so neither character
        ' reaches the text box.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            TextObi_Leave(Me.TextObi, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            ' Abs drops any sign on the stored value, so a negative value is shown as its size.
            ' Moving focus to CheckObi raises Leave, which checks the restored text again.
            Me.TextObi.Text = CStr(System.Math.Abs(prin.gintOBIFLG))
            KeyAscii = 0
            Me.CheckObi.Focus()
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TextObi_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextObi.Leave
        ' While sFin is False the box is not checked at all, so text can stay in it without
        ' changing gintOBIFLG.
        If sFin = False Then Exit Sub

        Me.TextObi.Text = StrConv(Me.TextObi.Text, VbStrConv.Narrow, 1041)

        If IsNumeric(Me.TextObi.Text) Then
            ' The upper bound is gintHour * gintDay - 1. For example, with gintHour 6 and gintDay
            ' 5 the box accepts 1 to 29. This limit is worked out from the globals and is not the
            ' number shown in the message.
            If Val(Me.TextObi.Text) > 0 And Val(Me.TextObi.Text) <= gintHour * gintDay - 1 AndAlso CInt(Val(Me.TextObi.Text)) > 0 Then
                gintOBIFLG = CInt(Val(Me.TextObi.Text))
            Else
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "あける時限数は１～３２までの範囲で指定してください", "入力エラー")
                Text_Sel(Me.TextObi)
                Exit Sub
            End If
        Else
            System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "数字で入力してください", "入力エラー")
            Text_Sel(Me.TextObi)
            Exit Sub
        End If

        If Me.Visible Then sfrmPaintALLnMe(Me, False)

    End Sub

    Private Sub TextRen_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextRen.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            ' Enter routes to the Leave check. Escape puts back the stored value and moves focus
            ' to CheckREN, whose focus change runs that check on the restored text.
            TextRen_Leave(Me.TextRen, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            Me.TextRen.Text = Math.Abs(gintOPTREN).ToString
            KeyAscii = 0
            Me.CheckREN.Focus()
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TextRen_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextRen.Leave
        ' A disabled box is skipped, so gintOPTREN keeps whatever value it had when CheckREN
        ' turned the box off.
        If Me.TextRen.Enabled = False Then Exit Sub
        Me.TextRen.Text = StrConv(Me.TextRen.Text, VbStrConv.Narrow, 1041)

        If IsNumeric(Me.TextRen.Text) Then
            ' Same rule as the day box: 1 up to gintHour after rounding. For example, with
            ' gintHour 6, "6.4" rounds to 6 and passes, while "6.6" fails because Val is above 6.
            If Val(Me.TextRen.Text) > 0 And Val(Me.TextRen.Text) <= gintHour AndAlso CInt(Val(Me.TextRen.Text)) > 0 Then
                gintOPTREN = CInt(Val(Me.TextRen.Text))
            Else
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "時限数は１～一日の時限数までの範囲で指定してください", "入力エラー")
                Text_Sel(Me.TextRen)
                Exit Sub
            End If
        Else
            System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "数字で入力してください", "入力エラー")
            Text_Sel(Me.TextRen)
            Exit Sub
        End If

        If Me.Visible Then sfrmPaintALLnMe(Me, False)
    End Sub


    Private Sub TextTRY_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextTRY.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            ' Enter runs the time-limit check. Escape puts back the stored limit and moves focus
            ' to CheckTryLIMIT.
            TextTRY_Leave(Me.TextTRY, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            Me.TextTRY.Text = CStr(System.Math.Abs(gintTryLIMIT))
            KeyAscii = 0
            Me.CheckTryLIMIT.Focus()
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TextTRY_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextTRY.Leave
        If Me.TextTRY.Enabled = False Then Exit Sub

        Me.TextTRY.Text = StrConv(Me.TextTRY.Text, VbStrConv.Narrow, 1041)

        If IsNumeric(Me.TextTRY.Text) Then
            ' The inclusive range 5 to 600 is tested on Val before rounding. "599.5" passes and
            ' CInt rounds it to 600, while "4.6" is refused.
            If Val(Me.TextTRY.Text) >= 5 And Val(Me.TextTRY.Text) <= 600 Then
                gintTryLIMIT = CInt(Val(Me.TextTRY.Text))
                ' Unlike the other text boxes here, an accepted time limit is saved at once under
                ' OPTTRYLIMIT.
                SaveSetting("ideaAI2026T", "OPTION", "OPTTRYLIMIT", CStr(gintTryLIMIT))
            Else
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "制限時間は、５～６００秒の範囲で指定してください", "入力エラー")
                Text_Sel(Me.TextTRY)
                Exit Sub
            End If
        Else
            System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "数字で入力してください", "入力エラー")
            Text_Sel(Me.TextTRY)
            Exit Sub
        End If

        If Me.Visible Then sfrmPaintALLnMe(Me, False)
    End Sub

    Private Sub grdABC_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdABC.CellMouseDoubleClick

        ' Header cells report an index of -1, so double-clicks on row or column headers are
        ' ignored.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then
            Return
        End If

        grdABC_DblClick(e.RowIndex, e.ColumnIndex)

    End Sub


    Private Sub PanelAfterCLTE_VisibleChanged(sender As Object, e As EventArgs) Handles PanelAfterCLTE.VisibleChanged

        ' While shown, the panel fills its parent. Its docking is reset to None when it is hidden.
        If PanelAfterCLTE.Visible Then
            PanelAfterCLTE.Dock = DockStyle.Fill
        Else
            PanelAfterCLTE.Dock = DockStyle.None
        End If

    End Sub

    Private Sub Picture2_VisibleChanged(sender As Object, e As EventArgs) Handles Picture2.VisibleChanged
        ' Same docking rule as PanelAfterCLTE: fill while visible, none while hidden.
        If Picture2.Visible Then
            Picture2.Dock = DockStyle.Fill
        Else
            Picture2.Dock = DockStyle.None
        End If
    End Sub

    Private Sub Picture5_VisibleChanged(sender As Object, e As EventArgs) Handles Picture5.VisibleChanged
        ' Same docking rule for Picture5.
        If Picture5.Visible Then
            Picture5.Dock = DockStyle.Fill
        Else
            Picture5.Dock = DockStyle.None
        End If
    End Sub

    Private Sub Option2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_3.MouseClick, _Option2_2.MouseClick, _Option2_1.MouseClick, _Option2_4.MouseClick

        ' The static flag is True only while DoEvents below is pumping messages. If a second click
        ' reaches this handler during that time, it is treated as a double-click, as is any event
        ' that already reports two clicks.
        Static stOP2fg0 As Boolean
        If stOP2fg0 = True Or e.Clicks = 2 Then
            Option2_MouseDoubleClick(sender, e)
            stOP2fg0 = False
        Else
            stOP2fg0 = True
            ' DoEvents lets queued mouse messages run now, so a quick second click can re-enter
            ' this handler while the flag is set.
            System.Windows.Forms.Application.DoEvents()
            stOP2fg0 = False
        End If

    End Sub
    Private Sub Option2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_3.MouseDown, _Option2_2.MouseDown, _Option2_1.MouseDown, _Option2_4.MouseDown

        ' Same re-entry test as the click handler, with a separate static flag so down, up and
        ' click events do not share state.
        Static stOP2fg2 As Boolean
        If stOP2fg2 = True Or e.Clicks = 2 Then
            Option2_MouseDoubleClick(sender, e)
            stOP2fg2 = False
        Else
            stOP2fg2 = True
            System.Windows.Forms.Application.DoEvents()
            stOP2fg2 = False
        End If

    End Sub

    Private Sub Option2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_3.MouseUp, _Option2_2.MouseUp, _Option2_1.MouseUp, _Option2_4.MouseUp

        ' Same re-entry test for mouse-up, again with its own flag.
        Static stOP2fg1 As Boolean
        If stOP2fg1 = True Or e.Clicks = 2 Then
            Option2_MouseDoubleClick(sender, e)
            stOP2fg1 = False
        Else
            stOP2fg1 = True
            System.Windows.Forms.Application.DoEvents()
            stOP2fg1 = False
        End If

    End Sub

    Private Sub Option2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _Option2_3.MouseDoubleClick, _Option2_2.MouseDoubleClick, _Option2_1.MouseDoubleClick, _Option2_4.MouseDoubleClick

        ' The option button's Tag holds its index. Option Strict Off allows the late-bound read of
        ' sender.Tag.
        Dim index As Integer = CInt(sender.Tag)
        Option2_DblClick(index)

    End Sub

    ''' <summary>
    ''' This writes and then deletes a probe file: FileName, the backup file chosen, with "aaaa"
    ''' appended. Failure at any of the open, close or delete steps shows the same error message.
    ''' </summary>
    Public Sub filechk(ByRef FileName As String)

        ' Nothing is returned, so Command02_Click keeps the chosen path whatever the probe finds.
        ' A failure shows only the message.
        Try
            Dim intFI As Integer
            ' FreeFile supplies an unused file number for the probe.
            intFI = FreeFile()
            FileOpen(intFI, FileName & "aaaa", OpenMode.Output)
            FileClose(intFI)
            Kill(FileName & "aaaa")
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定された保存先にはバックアップファイルを書き出せません。権限なども確認して保存できる先を設定して下さい。", "保存先指定エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Check1_3.CheckStateChanged, _Check1_2.CheckStateChanged, _Check1_1.CheckStateChanged, _Check1_0.CheckStateChanged
        ' Each of the four boxes carries its index in Tag, and that index picks which global is
        ' set and which key is saved.
        Select Case CInt(eventSender.Tag)
            Case 0
                ' The raw CheckState is stored, not a 0/1 flag: Unchecked is 0, Checked is 1 and
                ' Indeterminate is 2.
                TenaVFLGT = _Check1_0.CheckState
                SaveSetting("ideaAI2026T", "OPTION", "TenaVFLGT", CStr(TenaVFLGT))
            Case 1
                TenaVFLGC = _Check1_1.CheckState
                SaveSetting("ideaAI2026T", "OPTION", "TenaVFLGC", CStr(TenaVFLGC))
            Case 2
                TenaVFLGR = _Check1_2.CheckState
                SaveSetting("ideaAI2026T", "OPTION", "TenaVFLGR", CStr(TenaVFLGR))
            Case 3
                TenaVFLGL = _Check1_3.CheckState
                SaveSetting("ideaAI2026T", "OPTION", "TenaVFLGL", CStr(TenaVFLGL))
        End Select
    End Sub

    Private Sub CheckAutoNum_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckAutoNum.CheckStateChanged
        ' Any state other than Unchecked, including Indeterminate, counts as 1. The same mapping
        ' is used by the simple flag boxes that follow.
        If CheckAutoNum.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintAutoNUM = 0
        Else
            gintAutoNUM = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "AUTONUM", CStr(gintAutoNUM))
    End Sub

    Private Sub CheckColor_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckColor.CheckStateChanged
        If CheckColor.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintTEIANColor = 0
        Else
            gintTEIANColor = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "OPTTEICOLOR", CStr(gintTEIANColor))
    End Sub

    Private Sub CheckDBL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckDBL.CheckStateChanged
        If CheckDBL.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintOPTDBLV = 0
        Else
            gintOPTDBLV = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "OPTDBLV", CStr(gintOPTDBLV))
        ' A change to this setting redraws the form at once, unlike the number and colour flags
        ' above.
        sfrmPaintALLnMe(Me, False)
    End Sub

    Private Sub CheckGuideB_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckGuideB.CheckStateChanged
        If CheckGuideB.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintGuideMSGB = 0
        Else
            gintGuideMSGB = 1
            ' The two guide-message options exclude each other. Clearing CheckGuide here raises
            ' its own handler, which sets gintGuideMSG to 0 and saves GUIDEMSG before these lines
            ' repeat that.
            CheckGuide.CheckState = System.Windows.Forms.CheckState.Unchecked
            gintGuideMSG = 0
            SaveSetting("ideaAI2026T", "OPTION", "GUIDEMSG", CStr(gintGuideMSG))
        End If
        SaveSetting("ideaAI2026T", "OPTION", "GUIDEMSGB", CStr(gintGuideMSGB))
    End Sub

    Private Sub CheckGuide_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckGuide.CheckStateChanged
        If CheckGuide.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintGuideMSG = 0
        Else
            gintGuideMSG = 1
            ' Mirror of CheckGuideB. Checking this box clears CheckGuideB, whose handler saves
            ' GUIDEMSGB as 0, then GUIDEMSG is saved as 1.
            CheckGuideB.CheckState = System.Windows.Forms.CheckState.Unchecked
            gintGuideMSGB = 0
            SaveSetting("ideaAI2026T", "OPTION", "GUIDEMSGB", CStr(gintGuideMSGB))
        End If
        SaveSetting("ideaAI2026T", "OPTION", "GUIDEMSG", CStr(gintGuideMSG))
    End Sub


    Private Sub CheckItteV_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckItteV.CheckStateChanged

        Dim intChange As Short

        ' With On Error Resume Next, a failure in any step, such as the menu updates, is skipped
        ' and the rest still runs.
        On Error Resume Next

        intChange = 0

        ' This box only ever yields 1 (checked) or 2 (unchecked). The value 0 is set only by
        ' CheckItteVA.
        If CheckItteV.CheckState = System.Windows.Forms.CheckState.Checked Then
            If gintItteView <> 1 Then
                intChange = 1
            End If
            gintItteView = 1
        Else
            If gintItteView <> 2 Then
                intChange = 1
            End If
            gintItteView = 2
        End If

        ' The two menu items on mdi2020 mirror gintItteView: 2 ticks menuItteViewAll, 1 ticks
        ' menuItteView, and 0 ticks neither.
        If gintItteView = 2 Then
            mdi2020.Instance.menuItteViewAll.Checked = True
            mdi2020.Instance.menuItteView.Checked = False
        ElseIf gintItteView = 1 Then
            mdi2020.Instance.menuItteViewAll.Checked = False
            mdi2020.Instance.menuItteView.Checked = True
        Else
            mdi2020.Instance.menuItteViewAll.Checked = False
            mdi2020.Instance.menuItteView.Checked = False
        End If

        SaveSetting("ideaAI2026T", "OPTION", "ITTEVIEW", CStr(gintItteView))

        ' The form is redrawn only when gintItteView actually changed. Repeating the same state
        ' just saves again.
        If intChange = 1 Then
            sfrmPaintALLnMe(Me, False)
        End If

    End Sub

    Private Sub CheckItteVA_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckItteVA.CheckStateChanged

        Dim intChange As Short
        intChange = 0

        On Error Resume Next

        ' This box is the master switch. Checked enables CheckItteV and takes 1 or 2 from it.
        ' Unchecked sets 0 and disables CheckItteV.
        If CheckItteVA.CheckState = System.Windows.Forms.CheckState.Checked Then
            CheckItteV.Enabled = True
            If CheckItteV.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                If gintItteView <> 2 Then
                    intChange = 1
                End If
                gintItteView = 2
            Else
                If gintItteView <> 1 Then
                    intChange = 1
                End If
                gintItteView = 1
            End If
        Else
            If gintItteView <> 0 Then
                intChange = 1
            End If
            gintItteView = 0
            CheckItteV.Enabled = False
        End If

        ' Same menu mirroring as in CheckItteV_CheckStateChanged, so both boxes leave the menus
        ' consistent.
        If gintItteView = 2 Then
            mdi2020.Instance.menuItteViewAll.Checked = True
            mdi2020.Instance.menuItteView.Checked = False
        ElseIf gintItteView = 1 Then
            mdi2020.Instance.menuItteViewAll.Checked = False
            mdi2020.Instance.menuItteView.Checked = True
        Else
            mdi2020.Instance.menuItteViewAll.Checked = False
            mdi2020.Instance.menuItteView.Checked = False
        End If

        SaveSetting("ideaAI2026T", "OPTION", "ITTEVIEW", CStr(gintItteView))

        ' A redraw follows only a real change. For example, going from 1 to 0 redraws, while
        ' setting 0 again does not.
        If intChange = 1 Then
            sfrmPaintALLnMe(Me, False)
        End If

    End Sub

    Private Sub CheckLCNT_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckLCNT.CheckStateChanged
        If CheckLCNT.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintLCNT = 0
        Else
            gintLCNT = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "OPTLCNT", CStr(gintLCNT))
        sfrmPaintALLnMe(Me, False)
    End Sub

    Private Sub CheckLSPCNT_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckLSPCNT.CheckStateChanged
        If CheckLSPCNT.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintLSPCNT = 0
        Else
            gintLSPCNT = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "OPTLSPCNT", CStr(gintLSPCNT))
        sfrmPaintALLnMe(Me, False)
    End Sub

    Private Sub CheckRENDO_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckRENDO.CheckStateChanged
        If CheckRENDO.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintRENDO = 0
        Else
            gintRENDO = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "RENDO", CStr(gintRENDO))

    End Sub

    Private Sub CheckRY_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckRY.CheckStateChanged
        If CheckRY.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintJOHOV = 0
        Else
            gintJOHOV = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "JOHOV", CStr(gintJOHOV))
        sfrmPaintALLnMe(Me, False)
    End Sub

    Private Sub CheckSINTYOK_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSINTYOK.CheckStateChanged
        ' The sign of gintSINTYOK holds on/off and its size (1 or 2) picks a radio button. A value
        ' of 0, or a size above 2, is reset to 1 first.
        If gintSINTYOK = 0 Or Math.Abs(gintSINTYOK) > 2 Then gintSINTYOK = 1
        If CheckSINTYOK.CheckState = System.Windows.Forms.CheckState.Checked Then
            gintSINTYOK = Math.Abs(gintSINTYOK)
            _Option02_0.Enabled = True
            _Option02_1.Enabled = True
            ' Checking a radio raises Option02_CheckedChanged, which writes back the same value.
            ' For example, 2 checks _Option02_0, whose handler sets 2 again.
            If gintSINTYOK = 1 Then
                _Option02_1.Checked = True
            Else
                _Option02_0.Checked = True
            End If
        Else
            ' Turning off keeps the size and only flips the sign. For example, 2 becomes -2, and
            ' switching on again restores 2 with the same radio.
            gintSINTYOK = -Math.Abs(gintSINTYOK)
            _Option02_0.Enabled = False
            _Option02_1.Enabled = False
        End If
        ' The signed value is saved after the radios are updated, so the saved key matches the
        ' final global.
        SaveSetting("ideaAI2026T", "OPTION", "SINTYOK", CStr(gintSINTYOK))
    End Sub

    Private Sub CheckSSName_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSSName.CheckStateChanged
        If CheckSSName.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            ' Same sign scheme as gintSINTYOK: unchecking makes the value negative and disables
            ' the three choices, but keeps the size for when the box is checked again.
            gintSSName = -Math.Abs(gintSSName)
            _Option3_1.Enabled = False
            _Option3_2.Enabled = False
            _Option3_3.Enabled = False
        Else
            gintSSName = Math.Abs(gintSSName)
            _Option3_1.Enabled = True
            _Option3_2.Enabled = True
            _Option3_3.Enabled = True
        End If
        SaveSetting("ideaAI2026T", "OPTION", "SSName", CStr(gintSSName))
        sfrmPaintALLnMe(Me, False)
    End Sub

    Private Sub CheckTEIANV_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckTEIANV.CheckStateChanged
        ' The four Check1 boxes can be changed only while this box is on. Their saved values are
        ' left untouched when it is turned off.
        If CheckTEIANV.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintTEIANV = 0
            _Check1_0.Enabled = False
            _Check1_1.Enabled = False
            _Check1_2.Enabled = False
            _Check1_3.Enabled = False
        Else
            gintTEIANV = 1
            _Check1_0.Enabled = True
            _Check1_1.Enabled = True
            _Check1_2.Enabled = True
            _Check1_3.Enabled = True
        End If
        SaveSetting("ideaAI2026T", "OPTION", "TEIANV", CStr(gintTEIANV))
    End Sub

    Private Sub CheckTenAll_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckTenAll.CheckStateChanged
        If CheckTenAll.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintAIRENDO = 0
        Else
            gintAIRENDO = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "AIRENDO", CStr(gintAIRENDO))
    End Sub

    Private Sub CheckB_AutoSaveNumbering_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckB_AutoSaveNumbering.CheckStateChanged
        ' While sFin is False, changes to this box are neither stored nor saved.
        If sFin = False Then Exit Sub
        If CheckB_AutoSaveNumbering.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            GintAutoSaveByGen = 0
        Else
            GintAutoSaveByGen = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "AutoSaveByGen", CStr(GintAutoSaveByGen))
    End Sub

    Private Sub NumUD_AutoSaveGen_ValueChanged(sender As Object, e As EventArgs) Handles NumUD_AutoSaveGen.ValueChanged
        If sFin = False Then Exit Sub

        ' The up-down Value is a Decimal and is converted on assignment, which Option Strict Off
        ' allows.
        GintAutoSaveGenNum = NumUD_AutoSaveGen.Value
        SaveSetting("ideaAI2026T", "OPTION", "AutoSaveGenNum", CStr(GintAutoSaveGenNum))
    End Sub

    Private Sub Command01_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command01.Click
        ' Any error raised while closing is ignored.
        On Error Resume Next
        Me.Close()
    End Sub

    Private Sub Command02_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command02.Click
        Dim pathT As String
        ' The old path is kept so it can be put back if fstrGetPathName returns an empty string.
        pathT = gstrSavePath
        gstrSavePath = fstrGetPathName(-2, (TextSavePath.Text))
        ' An empty result leaves the text box, the saved setting and gstrSavePath as they were.
        If gstrSavePath <> "" Then
            TextSavePath.Text = (gstrSavePath)
            ' SAVEPATH is stored, then the probe tests the folder just chosen.
            SaveSetting("ideaAI2026T", "OPTION", "SAVEPATH", gstrSavePath)
            filechk(gstrSavePath)
        Else
            gstrSavePath = pathT
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Command03_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command03.Click
        ' This only switches the tab and changes no setting.
        TabOptions.SelectedTab = TabSP
    End Sub

    ''' <summary>
    ''' Command05 and Button2 share this handler, and both open the TabKoma page.
    ''' </summary>
    Private Sub Command05_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command05.Click, Button2.Click
        TabOptions.SelectedTab = TabKoma
    End Sub

    Private Sub Option02_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option02_0.CheckedChanged, _Option02_1.CheckedChanged
        ' Only the button that became checked acts. The one being unchecked raises the event too
        ' and is ignored.
        If eventSender.Checked Then
            Dim Index As Integer = CInt(eventSender.Tag)
            ' The choice is stored only while gintSINTYOK is positive (switched on), so a disabled
            ' setting keeps its size. Tag 1 gives 1, and any other tag gives 2.
            If gintSINTYOK > 0 Then
                If Index = 1 Then gintSINTYOK = 1 Else gintSINTYOK = 2
            End If
        End If
    End Sub
End Class
