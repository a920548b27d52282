' Turns the option form's check boxes, radio buttons, trackbar, tab control and two editable grids
' into shared global settings. Most handlers copy a control's state into a global, persist it with
' SaveSetting under "ideaAI2026T", and repaint through sfrmPaintALLnMe only when the displayed
' result can change. The sFin flag is shared state: several handlers exit while it is False, and
' the tab and trackbar handlers clear it while they change controls themselves. The grid handlers
' record an undo step through ItteModosi, then write pasted combo-box indexes into gintOPTKam or
' into the work array wkAfterCLTEs. ButtonShowSettingCLTEs_Click later copies that work array into
' gintOPTAfterCLs or gintOPTAfterTEs, depending on wkAfterTypeOfCLTE.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO

Partial Public Class frmOption
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves all three radio buttons, and each button's Tag holds the integer that
    ''' goes into gintSSName. CheckedChanged fires for the button being cleared as well as the one
    ''' being set, so the Checked test lets only the newly selected button act. A Tag that does not
    ''' parse as an integer leaves the setting unchanged and saves nothing.
    ''' </summary>
    Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option3_1.CheckedChanged, _Option3_2.CheckedChanged, _Option3_3.CheckedChanged
        If eventSender.Checked AndAlso eventSender.Tag IsNot Nothing Then
            Dim myStr As String = eventSender.Tag.ToString
            Dim i As Integer
            If Integer.TryParse(myStr, i) = False Then
                Exit Sub
            End If
            gintSSName = i
            SaveSetting("ideaAI2026T", "OPTION", "SSName", CStr(gintSSName))
            sfrmPaintALLnMe(Me, False)
        End If
    End Sub


    ''' <summary>
    ''' Reuses the Leave logic on every text change, so the stored path follows each keystroke
    ''' instead of waiting for focus to leave.
    ''' </summary>
    Private Sub TextSavePath_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextSavePath.TextChanged
        TextSavePath_Leave(TextSavePath, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' filechk runs only when the trimmed text differs from the stored gstrSavePath, so leaving an
    ''' unchanged box does not re-check it.
    ''' </summary>
    Private Sub TextSavePath_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextSavePath.Leave
        'ファイルディレクトリの長さチェック
        If Trim(TextSavePath.Text) <> gstrSavePath Then
            filechk(Trim(TextSavePath.Text))
        End If
        ' Empty text is not stored, so clearing the box keeps the previously saved path.
        If Not TextSavePath.Text = "" Then
            gstrSavePath = Trim(TextSavePath.Text)
            SaveSetting("ideaAI2026T", "OPTION", "SAVEPATH", gstrSavePath)
        End If
    End Sub



    ''' <summary>
    ''' sFin is held False while Redesign rebuilds the page, so handlers that test sFin ignore the
    ''' control changes Redesign makes. It is set back to True afterwards.
    ''' </summary>
    Private Sub TabOptions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabOptions.SelectedIndexChanged
        If TabOptions.SelectedTab IsNot Nothing Then
            Me.Text = "全体オプション（" & TabOptions.SelectedTab.Text & "）"
        End If
        sFin = False
        Call Redesign()
        sFin = True
    End Sub

    ''' <summary>
    ''' Selecting fires before the page changes. If the CLTE edit panel is still open, clicking its
    ''' close button commits the work array, so edits are not left behind on the old page.
    ''' </summary>
    Private Sub TabOptions_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabOptions.Selecting
        If PanelAfterCLTE.Visible Then
            ButtonShowSettingCLTEs.PerformClick()
        End If
    End Sub


    ''' <summary>
    ''' Any state other than Unchecked, including Indeterminate, maps to 5. The GSPFLGDG, GSPFLG2
    ''' and GSPFLG settings below use the same 0/5 encoding.
    ''' </summary>
    Private Sub CheckBUNKATU_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBUNKATU.CheckStateChanged

        If CheckBUNKATU.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gSPFlgS = 0
        Else
            gSPFlgS = 5
        End If

        SaveSetting("ideaAI2026T", "OPTION", "GSPFLGS", CStr(gSPFlgS))
    End Sub

    Private Sub CheckDGuide_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckDGuide.CheckStateChanged
        If CheckDGuide.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gSPFlgDG = 0
        Else
            gSPFlgDG = 5
        End If

        SaveSetting("ideaAI2026T", "OPTION", "GSPFLGDG", CStr(gSPFlgDG))
    End Sub

    ''' <summary>
    ''' Unlike the 0/5 flags around it, this setting is stored as 0 or 1.
    ''' </summary>
    Private Sub CheckIdoSel_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckIdoSel.CheckStateChanged
        If CheckIdoSel.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintIdoSel = 0
        Else
            gintIdoSel = 1
        End If

        SaveSetting("ideaAI2026T", "OPTION", "IDOSEL", CStr(gintIdoSel))
    End Sub


    ''' <summary>
    ''' reHyouji records whether gintClassMASK really changed, so the setting is saved every time
    ''' but repainted only on a real change. CommandMASKC, which opens the selection dialog, is
    ''' usable only while the mask is on.
    ''' </summary>
    Private Sub CheckMASKC_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckMASKC.CheckStateChanged
        Dim reHyouji As Integer = 0

        If CheckMASKC.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            If gintClassMASK <> 0 Then
                reHyouji = 1
                gintClassMASK = 0
            End If
            CommandMASKC.Enabled = False
        Else
            If gintClassMASK <> 1 Then
                reHyouji = 1
                gintClassMASK = 1
            End If
            CommandMASKC.Enabled = True
        End If

        SaveSetting("ideaAI2026T", "OPTION", "OPTMASKC", CStr(gintClassMASK))

        If reHyouji = 1 Then
            sfrmPaintALLnMe(Me, False)
        End If
    End Sub

    Private Sub ButtonOPTDAYS_Click(sender As Object, e As EventArgs) Handles ButtonOPTDAYS.Click
        FrmOPTDAYS.ShowDialog(Me, True)
    End Sub


    ''' <summary>
    ''' Follows the same pattern as CheckMASKC, using gintLessonMASK and the CommandMASKL button.
    ''' </summary>
    Private Sub CheckMASKL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckMASKL.CheckStateChanged
        Dim reHyouji As Integer = 0

        If CheckMASKL.CheckState = System.Windows.Forms.CheckState.Unchecked Then

            If gintLessonMASK <> 0 Then
                reHyouji = 1
                gintLessonMASK = 0
            End If
            CommandMASKL.Enabled = False
        Else
            If gintLessonMASK <> 1 Then
                reHyouji = 1
                gintLessonMASK = 1
            End If
            CommandMASKL.Enabled = True
        End If

        SaveSetting("ideaAI2026T", "OPTION", "OPTMASKL", CStr(gintLessonMASK))

        If reHyouji = 1 Then
            sfrmPaintALLnMe(Me, False)
        End If
    End Sub

    Private Sub CheckRNULL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckRNULL.CheckStateChanged
        If CheckRNULL.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gSPFlg2 = 0
        Else
            gSPFlg2 = 5
        End If

        SaveSetting("ideaAI2026T", "OPTION", "GSPFLG2", CStr(gSPFlg2))
    End Sub

    Private Sub CheckTNULL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckTNULL.CheckStateChanged
        If CheckTNULL.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gSPFlg = 0
        Else
            gSPFlg = 5
        End If

        SaveSetting("ideaAI2026T", "OPTION", "GSPFLG", CStr(gSPFlg))
    End Sub

    ''' <summary>
    ''' Stored as 0 or 1, with Indeterminate counting as 1.
    ''' </summary>
    Private Sub Checkv3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Checkv3.CheckStateChanged
        If Checkv3.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintSPv3 = 0
        Else
            gintSPv3 = 1
        End If

        SaveSetting("ideaAI2026T", "OPTION", "SPv3", CStr(gintSPv3))
    End Sub

    Private Sub Button_RemoveUIShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_RemoveUIShow.Click
        FrmRemoveFromThisDH.ShowDialog(mdi2020.Instance)
    End Sub

    ''' <summary>
    ''' Repaints after the modal selection dialog closes, whether or not anything was changed in it.
    ''' </summary>
    Private Sub CommandMASKC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandMASKC.Click

        frmMASKClassSEL.Instance.ShowDialog(mdi2020.Instance)

        sfrmPaintALLnMe(Me, False)
    End Sub

    Private Sub CommandMASKL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandMASKL.Click

        frmMASKLessonSEL.Instance.ShowDialog(mdi2020.Instance)

        sfrmPaintALLnMe(Me, False)
    End Sub

    Private Sub ButtonOptKomaNext_Click(sender As Object, e As EventArgs) Handles ButtonOptKomaNext.Click
        TabKomaOP.SelectedTab = TabKomaPage2
    End Sub
    Private Sub ButtonOptKomaBack_Click(sender As Object, e As EventArgs) Handles ButtonOptKomaBack.Click
        TabKomaOP.SelectedTab = TabKomaPage1
    End Sub


    ''' <summary>
    ''' Closes the CLTE edit panel and commits the work copy. A wkAfterTypeOfCLTE of 1 writes the
    ''' count and array to the gintOPTAfterCL globals, 2 writes them to the gintOPTAfterTE globals,
    ''' and any other value commits nothing. Clone gives the global its own integer array, so later
    ''' edits to wkAfterCLTEs leave the committed settings alone.
    ''' </summary>
    Private Sub ButtonShowSettingCLTEs_Click(sender As Object, e As EventArgs) Handles ButtonShowSettingCLTEs.Click
        PanelAfterCLTE.Visible = False

        If wkAfterTypeOfCLTE = 1 Then
            gintOPTAfterCLMAX = wkAfterMaxCountCLTE
            gintOPTAfterCLs = CType(wkAfterCLTEs.Clone(), Integer(,))
        ElseIf wkAfterTypeOfCLTE = 2 Then
            gintOPTAfterTEMAX = wkAfterMaxCountCLTE
            gintOPTAfterTEs = CType(wkAfterCLTEs.Clone(), Integer(,))
        End If

        '調整時間の自動計算または設定時間の試行
        Call AllSJ_PrepareAI()
        ' Both preparation routines run after the commit, so the repaint below reflects the new
        ' values.
        Call JugyoPrepareAI_ABC()

        sfrmPaintALLnMe(Me, False)
    End Sub

    ''' <summary>
    ''' The on/off value lives only in Gint_OPT_DAYS_ONOFF. The handler makes no SaveSetting call,
    ''' and its detail button is usable only while the box is checked.
    ''' </summary>
    Private Sub CheckOPTDAYS_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckOPTDAYS.CheckStateChanged
        If CheckOPTDAYS.CheckState = CheckState.Unchecked Then
            Gint_OPT_DAYS_ONOFF = 0
            ButtonOPTDAYS.Enabled = False
        Else
            Gint_OPT_DAYS_ONOFF = 1
            ButtonOPTDAYS.Enabled = True
        End If

        sfrmPaintALLnMe(Me, False)

    End Sub

    Private Sub CheckMoveWithXButtonWheel_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckMoveWithXButtonWheel.CheckStateChanged
        ' CheckState is stored as its numeric value: 0 unchecked, 1 checked, 2 indeterminate.
        GintMoveWithXButtonWheel = CheckMoveWithXButtonWheel.CheckState
        SaveSetting("ideaAI2026T", "OPTION", "MXButtonW", CStr(GintMoveWithXButtonWheel))
    End Sub

    Private Sub CheckTiltWheel_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckTiltWheel.CheckStateChanged
        GintTiltWheel = CheckTiltWheel.CheckState
        SaveSetting("ideaAI2026T", "OPTION", "TiltWheel", CStr(GintTiltWheel))
    End Sub


    ''' <summary>
    ''' The sFin guard skips the save and repaint when the box is set by code while sFin is False.
    ''' </summary>
    Private Sub CheckNoOverHiruyasumi_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckNoOverHiruyasumi.CheckStateChanged
        If Not sFin Then Exit Sub
        Dim rehyouji As Integer = 0
        If CheckNoOverHiruyasumi.CheckState = CheckState.Unchecked Then
            If GintNoOverHiruyasumi <> 0 Then rehyouji = 1
            GintNoOverHiruyasumi = 0
        Else
            If GintNoOverHiruyasumi <> 1 Then rehyouji = 1
            GintNoOverHiruyasumi = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "NOOVHIRUYASUMI", CStr(GintNoOverHiruyasumi))
        If rehyouji = 1 Then sfrmPaintALLnMe(Me, False)

    End Sub

    Private Sub CheckUseLegacyUI_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckUseLegacyUI.CheckStateChanged
        If Not sFin Then Exit Sub
        Dim rehyouji As Integer = 0
        If CheckUseLegacyUI.CheckState = CheckState.Unchecked Then
            If GBolUseLegacyUI <> False Then rehyouji = 1
            GBolUseLegacyUI = False
        Else
            If GBolUseLegacyUI <> True Then rehyouji = 1
            GBolUseLegacyUI = True
        End If
        ' CInt(True) is -1 in Visual Basic, so multiplying by -1 stores 1 for True and 0 for
        ' False.
        SaveSetting("ideaAI2026T", "OPTION", "USELEGACYUI", CStr(CInt(GBolUseLegacyUI) * -1))
        If rehyouji = 1 Then sfrmPaintALLnMe(Me, False)
    End Sub


    ''' <summary>
    ''' A fresh form is created for each click and disposed once its modal session ends.
    ''' </summary>
    Private Sub ButtonOpenShitei_Click(sender As Object, e As EventArgs) Handles ButtonOpenShitei.Click
        Dim open As New FrmSpecificTenaV3
        open.ShowDialog(mdi2020.Instance)
        open.Dispose()

    End Sub

    Private Sub ButtonDblC_Click(sender As Object, e As EventArgs) Handles ButtonDblC.Click
        ' The Instance form is shared, and ShowDialog on a form that is already visible throws
        ' InvalidOperationException. The Visible test avoids that.
        If Not FrmOptionDblC.Instance.Visible Then FrmOptionDblC.Instance.ShowDialog(mdi2020.Instance)
    End Sub

    Private Sub CheckB_DblC_Behavior_CheckedChanged(sender As Object, e As EventArgs) Handles CheckB_DblC_Behavior.CheckedChanged
        If sender.Checked = True Then
            GINT_DBLC_BEHAVIOR = 1
        Else
            GINT_DBLC_BEHAVIOR = 0
        End If
        ' Saved under the OPTVIEW section, unlike the OPTION section the other handlers here use.
        SaveSetting("ideaAI2026T", "OPTVIEW", "DBLC_BEHAV", CStr(GINT_DBLC_BEHAVIOR))
    End Sub

    Private Sub CheckAfterCL_AB_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckAfterCL_AB.CheckStateChanged
        If Not sFin Then Exit Sub
        Dim rehyouji As Integer = 0
        If CheckAfterCL_AB.CheckState = CheckState.Unchecked Then
            If GintAfter_CLAB <> 0 Then rehyouji = 1
            GintAfter_CLAB = 0
            ButtonAfterCL_AB.Enabled = False
        Else
            If GintAfter_CLAB <> 1 Then rehyouji = 1
            GintAfter_CLAB = 1
            ButtonAfterCL_AB.Enabled = True
        End If
        SaveSetting("ideaAI2026T", "OPTION", "AfterCLAB", CStr(GintAfter_CLAB))

        ' The setting is already saved at this point. Any exception from the preparation routine
        ' is discarded, so the repaint below still runs.
        Try
            '調整時間の自動計算または設定時間の試行
            Call AllSJ_PrepareAI()
        Catch ex As Exception
        End Try

        If rehyouji = 1 Then sfrmPaintALLnMe(Me, False)
    End Sub


    ''' <summary>
    ''' Clamps the trackbar value to the range 2 to 18 and keeps the exact value in wkDSIKO. It then
    ''' picks warning lines and a tier for the tooltip and the matching Option1 radio button.
    ''' Finally it restores and saves the exact value. sFin is False during the radio update, so
    ''' handlers that test sFin ignore it.
    ''' </summary>
    Private Sub TrackBar_ginstSIKO_Scroll(sender As Object, e As EventArgs) Handles TrackBar_ginstSIKO.Scroll
        If Not sFin Then Exit Sub
        gintSIKO = TrackBar_ginstSIKO.Value
        If gintSIKO < 2 Then
            gintSIKO = 2
        ElseIf gintSIKO > 18 Then
            gintSIKO = 18
        End If
        Dim wkDSIKO As Integer = gintSIKO

        sFin = False
        Dim chuusyaku1 As String = vbCrLf & "　" & "自動駒入れでは非推奨です"
        Dim chuusyaku2 As String = vbCrLf & "　" & "赤駒自動振替では場合により非常に時間がかかります"

        ' Each warning line is dropped when the level is at or below a threshold that rises with
        ' GIntCPUCores. For 10 or more cores, a high GIntCPUFRQ or GIntRealCPUCores raises the
        ' second threshold further. Example: 4 cores and level 8 gives 8 <= 8 and 8 <= 13, so both
        ' warnings are cleared.
        Select Case GIntCPUCores
            Case Is <= 3
                If gintSIKO <= 6 Then chuusyaku1 = ""
                If gintSIKO <= 10 Then chuusyaku2 = ""
            Case 4, 5
                If gintSIKO <= 8 Then chuusyaku1 = ""
                If gintSIKO <= 13 Then chuusyaku2 = ""
            Case 6, 7, 8, 9
                If gintSIKO <= 8 Then chuusyaku1 = ""
                If gintSIKO <= 15 Then chuusyaku2 = ""
            Case 10, 11, 12, 13, 14
                If gintSIKO <= 10 Then chuusyaku1 = ""
                If gintSIKO <= 15 Then chuusyaku2 = ""
                If GIntCPUFRQ >= 2500 AndAlso gintSIKO <= 16 Then chuusyaku2 = ""
            Case Is > 14
                If gintSIKO <= 10 Then chuusyaku1 = ""
                If gintSIKO <= 16 Then chuusyaku2 = ""
                If (GIntCPUFRQ > 3500 OrElse GIntRealCPUCores >= 16) AndAlso gintSIKO <= 18 Then chuusyaku2 = ""
        End Select

        ' Maps the level onto the five tier bases 2, 6, 10, 15 and 18, showing any excess as " +
        ' n". Example: level 8 shows the tier-6 label with + 2, and gintSIKO becomes 6 for the
        ' radio choice.
        If gintSIKO <= 2 Then
            'ミニマムだけ速度優先とする
            gintSIKO = 2
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "速度優先" & chuusyaku1 & chuusyaku2)
        ElseIf gintSIKO < 6 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "速度優先 + " & CStr(gintSIKO - 2.ToString) & chuusyaku1 & chuusyaku2)
            gintSIKO = 2
        ElseIf gintSIKO = 6 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "標準" & chuusyaku1 & chuusyaku2)
        ElseIf gintSIKO < 10 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "標準 + " & CStr(gintSIKO - 6.ToString) & chuusyaku1 & chuusyaku2)
            gintSIKO = 6
        ElseIf gintSIKO = 10 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "深読み優先" & chuusyaku1 & chuusyaku2)
        ElseIf gintSIKO < 15 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "深読み優先 + " & CStr(gintSIKO - 10.ToString) & chuusyaku1 & chuusyaku2)
            gintSIKO = 10
        ElseIf gintSIKO = 15 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "準熟考" & chuusyaku1 & chuusyaku2)
        ElseIf gintSIKO < 18 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "準熟考 + " & CStr(gintSIKO - 15.ToString) & chuusyaku1 & chuusyaku2)
            gintSIKO = 15
        Else
            'マックスだけ熟考とする
            gintSIKO = 18
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "熟考" & chuusyaku1 & chuusyaku2)
        End If

        ' Option1 is indexed by the tier base, so only the indexes 2, 6, 10, 15 and 18 are reached
        ' here.
        Option1(gintSIKO).Checked = True
        sFin = True

        ' Puts back the exact trackbar level, so the saved SIKO value is 8 in the example above,
        ' not the tier base 6.
        gintSIKO = wkDSIKO
        SaveSetting("ideaAI2026T", "OPTION", "SIKO", CStr(gintSIKO))
    End Sub

    ''' <summary>
    ''' Mirrors CheckAfterCL_AB_CheckStateChanged, using GintAfter_TEAB and ButtonAfterTE_AB.
    ''' </summary>
    Private Sub CheckAfterTE_AB_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckAfterTE_AB.CheckStateChanged
        If Not sFin Then Exit Sub
        Dim rehyouji As Integer = 0
        If CheckAfterTE_AB.CheckState = CheckState.Unchecked Then
            If GintAfter_TEAB <> 0 Then rehyouji = 1
            GintAfter_TEAB = 0
            ButtonAfterTE_AB.Enabled = False
        Else
            If GintAfter_TEAB <> 1 Then rehyouji = 1
            GintAfter_TEAB = 1
            ButtonAfterTE_AB.Enabled = True
        End If
        SaveSetting("ideaAI2026T", "OPTION", "AfterTEAB", CStr(GintAfter_TEAB))
        Try
            '調整時間の自動計算または設定時間の試行
            Call AllSJ_PrepareAI()
        Catch ex As Exception
        End Try
        If rehyouji = 1 Then sfrmPaintALLnMe(Me, False)
    End Sub

    ''' <summary>
    ''' Saves 0 or 1, and the sFin guard ignores changes made by code while sFin is False.
    ''' </summary>
    Private Sub CheckSINT_NoRedYellowChofuku_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckSINT_NoRedYellowChofuku.CheckStateChanged
        If Not sFin Then Exit Sub
        If CheckSINT_NoRedYellowChofuku.CheckState = CheckState.Unchecked Then
            GInt_DoNotShowRedYellow = 0
        Else
            GInt_DoNotShowRedYellow = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "DoNotShowREDYELLOW", CStr(GInt_DoNotShowRedYellow))
    End Sub

    ''' <summary>
    ''' Runs after values have been pasted into the selected grdABC cells. It records one undo step
    ''' and sets gintUpdateFlg before touching data, then turns each pasted cell into a gintOPTKam
    ''' entry or clears it. Column 0 is never processed.
    ''' </summary>
    Private Sub grdABC_Pasted() Handles grdABC.Pasted
        If Me.grdABC.SelectedCells Is Nothing OrElse Me.grdABC.SelectedCells.Count <= 0 Then Exit Sub '選択セルすらなし

        Dim hashset As New System.Collections.Generic.HashSet(Of Integer)
        Dim errorf As Boolean = False '科目名が不正な場合のフラグ

        ItteModosi.TesuCNT += 1
        ItteModosi.ItteCount += 1
        gintUpdateFlg = 1
        ItteModosi.sItteO()

        For Each _selCell As System.Windows.Forms.DataGridViewCell In Me.grdABC.SelectedCells
            '項目順号が1以上である場合
            If _selCell.ColumnIndex > 0 Then
                If _selCell.Value Is Nothing Then Continue For
                Dim _selRow As Integer = _selCell.RowIndex
                Dim _selCol As Integer = _selCell.ColumnIndex

                '項目順号つまり列の値による分岐    1
                Select Case _selCol
                    '「無効」及び空白以外の項目名を除去しようとした場合
                    Case 1
                        '上記項目を除去しようとした場合
                        If _selCell.Value = "無効" Then
                            'ハッシュセットに取っておいて後処理で列の符号を拡張する
                            hashset.Add(_selRow)
                        Else '空白とした場合
                            _selCell.Value = ""
                        End If
                    ' Columns 2 to 4 store the ComboL index at gintOPTKam indexes 1 to 3. A name
                    ' not in ComboL sets errorf and clears the cell, and any exception is
                    ' discarded before the next cell. gintOPTKamMAX follows the highest pasted row
                    ' but is capped at 100: pasting into row 120 sets 120, then 100.
                    Case 2, 3, 4
                        Try
                            '存在しない選択肢の場合にはエラー処理となる
                            If Me.ComboL.Items IsNot Nothing AndAlso Me.ComboL.Items.Contains(_selCell.Value) Then
                                'ゼロ列目は項目名や備考であるためずらす 2,3,4 -> 1,2,3
                                gintOPTKam(_selCol - 1, _selRow) = Me.ComboL.Items.IndexOf(_selCell.Value)
                                '最前行変動なし、ただし100を超えてしまったら100にする
                                If gintOPTKamMAX < _selRow Then
                                    gintOPTKamMAX = _selRow
                                End If
                                If gintOPTKamMAX > 100 Then
                                    gintOPTKamMAX = 100
                                End If
                            Else
                                errorf = True
                                _selCell.Value = ""
                            End If
                        Catch ex As Exception
                        End Try
                    Case Else
                        _selCell.Value = ""
                End Select
            End If
        Next

        If errorf Then
            MessageBox.Show(mdi2020.Instance, "クリップボードの中に、現在の設定にはない科目名がありました。", _
                                    "コピー＆ペーストの失敗")
        End If

        '最後に無効変換をかけてPaint
        If hashset.Count > 0 Then
            For Each _row As Integer In hashset
                '無効とする場合は１列目をマイナス値にする。
                gintOPTKam(1, _row) = 1 * Math.Abs(gintOPTKam(1, _row)) * -1
            Next
        End If
        ' Repaints, hides the ComboL editor in case it was showing, and returns focus to the grid.
        Call Picture2_Paint(Me)
        Me.ComboL.Visible = False
        Me.grdABC.Focus()
    End Sub

    ''' <summary>
    ''' Handles deletion in grdABC with the same undo step as the paste handler. Columns 2 to 4 are
    ''' zeroed in gintOPTKam and emptied, other columns above 0 are emptied, and column 1 being
    ''' empty marks its row for re-enabling.
    ''' </summary>
    Private Sub grdABC_Deleted() Handles grdABC.Deleted
        If Me.grdABC.SelectedCells Is Nothing OrElse Me.grdABC.SelectedCells.Count <= 0 Then Exit Sub 'セルがないので処理無し
        Dim hashset As New System.Collections.Generic.HashSet(Of Integer)
        ItteModosi.TesuCNT += 1
        ItteModosi.ItteCount += 1
        gintUpdateFlg = 1
        ItteModosi.sItteO()
        '選択されたセルをひとつずつ処理する
        For Each _selCell As System.Windows.Forms.DataGridViewCell In Me.grdABC.SelectedCells
            '項目順号（列）が0ならわざわざループに入る前に掃き出し
            If _selCell.ColumnIndex > 0 Then
                Dim _selRow As Integer = _selCell.RowIndex
                Dim _selCol As Integer = _selCell.ColumnIndex
                Select Case _selCol
                    Case 1 '項目名列ならば無効分を復帰するフラグを引っ掛ける
                        If _selCell.Value = "" Then
                            'ハッシュセットに取っておいて後処理で列の符号を拡張する
                            hashset.Add(_selRow)
                        End If
                    Case 2, 3, 4
                        Try
                            'ゼロ列目は項目名や備考であるためずらす 2,3,4 -> 1,2,3
                            gintOPTKam(_selCol - 1, _selRow) = 0
                            _selCell.Value = ""
                        Catch ex As Exception
                        End Try
                    Case Else
                        _selCell.Value = ""
                End Select
            End If
        Next
        '完了後最後に無効をラベルの符合反転で修正する。
        If hashset.Count > 0 Then
            For Each _row As Integer In hashset
                gintOPTKam(1, _row) = Math.Abs(gintOPTKam(1, _row))
            Next
        End If
        Call Picture2_Paint(Me)
        Me.ComboL.Visible = False
        Me.grdABC.Focus()
    End Sub


    ''' <summary>
    ''' The paste counterpart for DGV_CLTEAB. It writes to the work array wkAfterCLTEs instead of
    ''' the globals, which stay unchanged until ButtonShowSettingCLTEs_Click commits them. Column 0
    ''' of a row holds the type tag rather than a value.
    ''' </summary>
    Private Sub DGV_CLTEAB_Pasted() Handles DGV_CLTEAB.Pasted
        If Me.DGV_CLTEAB.SelectedCells Is Nothing OrElse Me.DGV_CLTEAB.SelectedCells.Count <= 0 Then Exit Sub '選択セルすらなし

        Dim hashset As New System.Collections.Generic.HashSet(Of Integer)
        Dim errorf As Boolean = False '科目名が不正な場合のフラグ

        ItteModosi.TesuCNT += 1
        ItteModosi.ItteCount += 1
        gintUpdateFlg = 1
        ItteModosi.sItteO()

        For Each _selCell As System.Windows.Forms.DataGridViewCell In Me.DGV_CLTEAB.SelectedCells
            '項目順号が1以上である場合
            If _selCell.ColumnIndex > 0 Then
                If _selCell.Value Is Nothing Then Continue For
                Dim _selRow As Integer = _selCell.RowIndex
                Dim _selCol As Integer = _selCell.ColumnIndex

                '項目順号つまり列の値による分岐    1
                Select Case _selCol
                    '「無効」及び空白以外の項目名を除去しようとした場合
                    Case 1
                        '上記項目を除去しようとした場合
                        If _selCell.Value = "無効" Then
                            'ハッシュセットに取っておいて後処理で列の符号を拡張する
                            hashset.Add(_selRow)
                        Else '空白とした場合
                            _selCell.Value = ""
                        End If
                    Case 2, 3, 4
                        Try
                            '存在しない選択肢の場合にはエラー処理となる
                            If Me.ComboL_CLTEAB.Items IsNot Nothing AndAlso Me.ComboL_CLTEAB.Items.Contains(_selCell.Value) Then
                                'ゼロ列目は項目名や備考であるためずらす 2,3,4 -> 1,2,3
                                wkAfterCLTEs(_selCol - 1, _selRow) = Me.ComboL_CLTEAB.Items.IndexOf(_selCell.Value)
                                ' A row with no tag yet receives wkAfterTypeOfCLTE the first time
                                ' a valid name is pasted into it.
                                If wkAfterCLTEs(0, _selRow) = 0 Then
                                    wkAfterCLTEs(0, _selRow) = wkAfterTypeOfCLTE
                                End If
                                '最前行変動なし、ただし100を超えてしまったら100にする
                                If wkAfterMaxCountCLTE < _selRow Then
                                    wkAfterMaxCountCLTE = _selRow
                                End If
                                If wkAfterMaxCountCLTE > 100 Then
                                    wkAfterMaxCountCLTE = 100
                                End If
                            Else
                                errorf = True
                                _selCell.Value = ""
                            End If
                        Catch ex As Exception
                        End Try
                    Case Else
                        _selCell.Value = ""
                End Select
            End If
        Next

        If errorf Then
            MessageBox.Show(mdi2020.Instance, "クリップボードの中に、現在の設定にはない科目名がありました。", _
                                    "コピー＆ペーストの失敗")
        End If

        '最後に無効変換をかけてPaint
        If hashset.Count > 0 Then
            For Each _row As Integer In hashset
                '無効とする場合は１列目をマイナス値にする。
                wkAfterCLTEs(0, _row) = -wkAfterTypeOfCLTE

            Next
        End If
        ' Redraws the CLTE grid from the work array, hides its combo editor and refocuses the
        ' grid.
        Call draw_DGV_CLTEAB()
        Me.ComboL_CLTEAB.Visible = False
        Me.DGV_CLTEAB.Focus()

    End Sub
End Class
