' Part of the PrnSet print-settings form. It switches its option controls on or off according to
' the print type held in gintPrnBANGO. It lays out the four numbered row lists (Cls, Tea, Rom,
' Lsn) so that checked rows sit at the position given by their number. Its CheckStateChanged
' handlers copy each checkbox state into a global setting and then redraw the preview, first with
' PicPreView_Paint(Me) and then with PicPreview.InvalidatePreview(). Every handler does nothing
' while sfin is False, so controls can be filled during setup without touching the globals or the
' preview.
Imports System.ComponentModel

Partial Public Class PrnSet
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで必要です。"
    Public WithEvents PicPreview As ScrollPrintPreviewControl
    Public WithEvents pdPreview As System.Drawing.Printing.PrintDocument
    Public WithEvents LineScontrol3 As LineSControl
    Public WithEvents LineSControl2 As LineSControl
    Public WithEvents LineSControl1 As LineSControl
    Public WithEvents CheckBitSmaller As System.Windows.Forms.CheckBox
    Public WithEvents CheckB_ChangeHn As System.Windows.Forms.CheckBox
    Public WithEvents CheckB_ExpandVH As System.Windows.Forms.CheckBox
    Public WithEvents CheckB_LegacyMode As System.Windows.Forms.CheckBox
#End Region

    ''' <summary>
    ''' Returns one shared form, and builds a new one only when none exists yet or the last one was
    ''' closed and disposed, so callers never get a disposed form.
    ''' </summary>
    Public Shared ReadOnly Property Instance As PrnSet
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New PrnSet
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Works in two passes: it first disables every type-dependent control and frame, then
    ''' re-enables only what the current gintPrnBANGO allows. The result therefore never depends on
    ''' the previous state. Each FrameN_SET call follows right after that frame's Enabled changes,
    ''' both when it is reset and when it is enabled again.
    ''' </summary>
    Private Sub sEnblCtrl()

        ' The form itself is re-enabled in case a caller left it disabled.
        If Me.Enabled = False Then Me.Enabled = True

        CheckSIZE.Enabled = False
        chkHaBaSize.Enabled = False
        ChkTate.Enabled = False
        CheckPrnALL.Enabled = False
        OptSen(0).Enabled = False
        OptSen(1).Enabled = False
        ChkScls.Enabled = False
        OptsenM(0).Enabled = False
        OptsenM(1).Enabled = False
        CheckKaku.Enabled = False
        CheckItte.Enabled = False
        ChkNaname.Enabled = False
        Me.CheckKeiN.Enabled = False
        Me.CheckKeiL.Enabled = False
        Me.CheckB_ExpandVH.Enabled = False
        Me.CheckB_LegacyMode.Enabled = False
        Me.TextBExpandHorizontal.Enabled = False
        Me.TextBExpandVertical.Enabled = False

        Frame4.Enabled = False
        Frame4_SET()
        Frame5.Enabled = False
        Frame5_SET()
        Frame7.Enabled = False
        Frame7_SET()
        Frame8.Enabled = False
        Frame8_SET()
        Frame9.Enabled = False
        Frame9_SET()
        Frame13.Enabled = False
        Frame13_SET()

        ' This first pass chooses frames only. Types 1, 2, 3, 6 and 9 leave every frame disabled,
        ' and type 13 is the only one that gets both Frame5 and Frame4.
        Select Case gintPrnBANGO
            Case 1, 2, 3
            Case 6 'FACSIMILE
            Case 5, 8, 55 '領収書
                Frame5.Enabled = True
                Frame5_SET()
            Case 4, 7, 54 '見積・請求
                Frame4.Enabled = True
                Frame4_SET()
            Case 13 '見積・請求

                Frame5.Enabled = True
                Frame5_SET()

                Frame4.Enabled = True
                Frame4_SET()
            Case 10, 11, 56 '伝票,伝票品名
                Frame8.Enabled = True
                Frame8_SET()
            Case 12 '売上伝票
                Frame9.Enabled = True
                Frame9_SET()
            Case 9 'SORTコード

        End Select

        ' CheckB_ChangeHn is offered only for types 54 to 56. For every other type it is also
        ' unchecked, so a stale tick cannot carry over into a print type that does not use it.
        Select Case gintPrnBANGO
            Case 54, 55, 56
                CheckB_ChangeHn.Enabled = True
            Case Else
                CheckB_ChangeHn.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckB_ChangeHn.Enabled = False
        End Select

        ' This pass sets the size, line and expansion options. Types not listed here, and 1, 2, 3,
        ' 6 and 9, keep everything disabled from the reset above.
        Select Case gintPrnBANGO
            Case 1, 2, 3, 6, 9

            Case 4, 5, 10, 54 To 56
                CheckSIZE.Enabled = True
                OptSen(0).Enabled = True
                OptSen(1).Enabled = True
                ' The ChkScls and OptsenM sub-options depend on OptSen(1). When OptSen(1) is not
                ' checked they stay disabled from the reset.
                If OptSen(1).Checked = True Then
                    ChkScls.Enabled = True
                    OptsenM(0).Enabled = True
                    OptsenM(1).Enabled = True
                End If
                CheckKaku.Enabled = True
                CheckItte.Enabled = True
                ChkNaname.Enabled = True
                Frame7.Enabled = True
                Frame7_SET()
                Frame13.Enabled = True
                Frame13_SET()
                Me.CheckB_ExpandVH.Enabled = True
                Me.CheckB_LegacyMode.Enabled = True
                Me.TextBExpandHorizontal.Enabled = True
                Me.TextBExpandVertical.Enabled = True
                ' Option3 entries 1, 4, 6 and 8 follow gintPageSizeFlg. That is why
                ' CheckSIZE_CheckStateChanged updates the flag before it calls this method.
                If gintPageSizeFlg = 1 Then
                    Option3(1).Enabled = True
                    Option3(4).Enabled = True
                    Option3(6).Enabled = True
                    Option3(8).Enabled = True
                Else
                    Option3(1).Enabled = False
                    Option3(4).Enabled = False
                    Option3(6).Enabled = False
                    Option3(8).Enabled = False
                End If
                Me.CheckKeiN.Enabled = False
                Me.CheckKeiL.Enabled = False
            ' These types also get chkHaBaSize, ChkTate and the CheckKeiN/CheckKeiL pair. They
            ' leave CheckB_ExpandVH, the expand text boxes and Option3 entries 1, 4, 6 and 8
            ' disabled whatever gintPageSizeFlg is.
            Case 7, 8, 11, 12, 13
                CheckSIZE.Enabled = True
                chkHaBaSize.Enabled = True
                ChkTate.Enabled = True
                ' CheckPrnALL is offered only while ChkTate is unchecked.
                If ChkTate.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                    CheckPrnALL.Enabled = True
                End If
                OptSen(0).Enabled = True
                OptSen(1).Enabled = True
                If OptSen(1).Checked = True Then
                    ChkScls.Enabled = True
                    OptsenM(0).Enabled = True
                    OptsenM(1).Enabled = True
                End If
                CheckKaku.Enabled = True
                CheckItte.Enabled = True
                ChkNaname.Enabled = True
                Frame7.Enabled = True
                Frame7_SET()
                Frame13.Enabled = True
                Frame13_SET()
                Me.CheckB_LegacyMode.Enabled = False
                Option3(1).Enabled = False
                Option3(4).Enabled = False
                Option3(6).Enabled = False
                Option3(8).Enabled = False
                Me.CheckKeiN.Enabled = True
                Me.CheckKeiL.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Sets the vertical position of the four txtCls/chkCls pairs. A checked row goes to the slot
    ''' given by the number in its text box. Unchecked rows then fill the slots after the count of
    ''' checked rows, in index order. Each slot is 240/15 = 16 units, divided by GSngSysFntHRatio.
    ''' </summary>
    Private Sub ClsPaint()
        Dim CLineCnt As Integer
        Dim ii As Integer

        CLineCnt = 0
        For ii = 0 To 3
            If chkCls(ii).CheckState = System.Windows.Forms.CheckState.Checked Then
                ' Prefixing "0" turns an empty box into 0. For example, text "2" with a ratio of 1
                ' gives Top = 32, and an empty box gives Top = 0.
                txtCls(ii).Top = 0.06666666666666667 * (CInt("0" & Trim(txtCls(ii).Text)) * 240) / GSngSysFntHRatio
                chkCls(ii).Top = 0.06666666666666667 * (CInt("0" & Trim(txtCls(ii).Text)) * 240) / GSngSysFntHRatio
                CLineCnt = CLineCnt + 1
            End If
        Next

        ' Example: rows 0 and 2 are checked as 1 and 2, so CLineCnt is 2. Row 1 then gets slot 3
        ' (Top 48) and row 3 gets slot 4 (Top 64), at a ratio of 1.
        For ii = 0 To 3
            If chkCls(ii).CheckState <> System.Windows.Forms.CheckState.Checked Then
                CLineCnt = CLineCnt + 1
                txtCls(ii).Top = 0.06666666666666667 * (CLineCnt * 240) / GSngSysFntHRatio
                chkCls(ii).Top = 0.06666666666666667 * (CLineCnt * 240) / GSngSysFntHRatio
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the same two-pass layout as ClsPaint, applied to the txtTea/chkTea rows.
    ''' </summary>
    Private Sub TeaPaint()
        Dim TLineCnt As Integer
        Dim ii As Integer

        TLineCnt = 0
        For ii = 0 To 3
            If chkTea(ii).CheckState = System.Windows.Forms.CheckState.Checked Then
                txtTea(ii).Top = 0.06666666666666667 * (CInt("0" & Trim(txtTea(ii).Text)) * 240) / GSngSysFntHRatio
                chkTea(ii).Top = 0.06666666666666667 * (CInt("0" & Trim(txtTea(ii).Text)) * 240) / GSngSysFntHRatio
                TLineCnt = TLineCnt + 1
            End If
        Next

        For ii = 0 To 3
            If chkTea(ii).CheckState <> System.Windows.Forms.CheckState.Checked Then
                TLineCnt = TLineCnt + 1
                txtTea(ii).Top = 0.06666666666666667 * (TLineCnt * 240) / GSngSysFntHRatio
                chkTea(ii).Top = 0.06666666666666667 * (TLineCnt * 240) / GSngSysFntHRatio
            End If
        Next

    End Sub

    ''' <summary>
    ''' Uses the same two-pass layout as ClsPaint, applied to the txtRom/chkRom rows.
    ''' </summary>
    Private Sub RomPaint()
        Dim rLineCnt As Integer
        Dim ii As Integer

        rLineCnt = 0
        For ii = 0 To 3
            If chkRom(ii).CheckState = System.Windows.Forms.CheckState.Checked Then
                txtRom(ii).Top = 0.06666666666666667 * (CInt("0" & Trim(txtRom(ii).Text)) * 240) / GSngSysFntHRatio
                chkRom(ii).Top = 0.06666666666666667 * (CInt("0" & Trim(txtRom(ii).Text)) * 240) / GSngSysFntHRatio
                rLineCnt = rLineCnt + 1
            End If
        Next

        For ii = 0 To 3
            If chkRom(ii).CheckState <> System.Windows.Forms.CheckState.Checked Then
                rLineCnt = rLineCnt + 1
                txtRom(ii).Top = 0.06666666666666667 * (rLineCnt * 240) / GSngSysFntHRatio
                chkRom(ii).Top = 0.06666666666666667 * (rLineCnt * 240) / GSngSysFntHRatio
            End If
        Next

    End Sub
    ''' <summary>
    ''' Uses the same two-pass layout as ClsPaint, applied to the txtLsn/chkLsn rows. LsnPaint is
    ''' called after the chkLsn handler renumbers them.
    ''' </summary>
    Private Sub LsnPaint()
        Dim rLineCnt As Integer
        Dim ii As Integer

        rLineCnt = 0
        For ii = 0 To 3
            If chkLsn(ii).CheckState = System.Windows.Forms.CheckState.Checked Then
                txtLsn(ii).Top = 0.06666666666666667 * (CInt("0" & Trim(txtLsn(ii).Text)) * 240) / GSngSysFntHRatio
                chkLsn(ii).Top = 0.06666666666666667 * (CInt("0" & Trim(txtLsn(ii).Text)) * 240) / GSngSysFntHRatio
                rLineCnt = rLineCnt + 1
            End If
        Next

        For ii = 0 To 3
            If chkLsn(ii).CheckState <> System.Windows.Forms.CheckState.Checked Then
                rLineCnt = rLineCnt + 1
                txtLsn(ii).Top = 0.06666666666666667 * (rLineCnt * 240) / GSngSysFntHRatio
                chkLsn(ii).Top = 0.06666666666666667 * (rLineCnt * 240) / GSngSysFntHRatio
            End If
        Next

    End Sub

    ''' <summary>
    ''' Stores the raw CheckState value (0 unchecked, 1 checked, 2 indeterminate) in the global
    ''' flag, then repaints the preview. The kaku, KeiL, KeiN, habasize and naname handlers below
    ''' follow the same pattern.
    ''' </summary>
    Private Sub CheckItte_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckItte.CheckStateChanged
        If sfin = False Then
            Exit Sub
        End If
        gintIttePrintFLG = CheckItte.CheckState
        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    Private Sub CheckKaku_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckKaku.CheckStateChanged
        If sfin = False Then
            Exit Sub
        End If
        gintPRNStarFLG = CheckKaku.CheckState
        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    Private Sub CheckKeiL_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckKeiL.CheckStateChanged
        If sfin = False Then
            Exit Sub
        End If
        gintPrintKeiL = Me.CheckKeiL.CheckState
        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    Private Sub CheckKeiN_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckKeiN.CheckStateChanged
        If sfin = False Then
            Exit Sub
        End If
        gintPrintKeiN = Me.CheckKeiN.CheckState
        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Turns any state other than Unchecked into 1 and stores it with SaveSetting under section
    ''' OPTION, key OPTLCNT. This makes it the only checkbox in this part whose value is kept
    ''' between runs.
    ''' </summary>
    Private Sub CheckLCNT_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckLCNT.CheckStateChanged
        If sfin = False Then
            Exit Sub
        End If
        If CheckLCNT.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            gintLCNT = 0
        Else
            gintLCNT = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "OPTLCNT", gintLCNT)

        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()

    End Sub

    ''' <summary>
    ''' Updates gintPRNALLFLG and only invalidates the preview. Unlike the other handlers, it does
    ''' not call PicPreView_Paint first.
    ''' </summary>
    Private Sub CheckPrnALL_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckPrnALL.CheckStateChanged
        If sfin = False Then
            Exit Sub
        End If
        gintPRNALLFLG = CheckPrnALL.CheckState
        PicPreview.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Both page-size flags take the new state. When the size option is on, the page count is reset
    ''' to gintPrintSNPP.
    ''' </summary>
    Private Sub CheckSIZE_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckSIZE.CheckStateChanged

        If sfin = False Then
            Exit Sub
        End If

        gintPageSizeFlg = CheckSIZE.CheckState
        gintPageSizeFlg2 = CheckSIZE.CheckState

        If gintPageSizeFlg = 1 Then
            gintPrintNPP = gintPrintSNPP
        End If

        ' sEnblCtrl must run after the flag is written, because it reads gintPageSizeFlg to decide
        ' whether Option3 entries 1, 4, 6 and 8 are available.
        Call sEnblCtrl()
        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()

    End Sub

    ''' <summary>
    ''' Switches the preview between automatic fitting and a fixed zoom held in gDblPrintVZoom.
    ''' Command1 buttons 4 to 6 can be used only while the zoom is fixed.
    ''' </summary>
    Private Sub CheckZoom_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CheckZoom.CheckStateChanged
        If sfin = False Then
            Exit Sub
        End If

        gintPrintEViewZoom = CheckZoom.CheckState

        If gintPrintEViewZoom > 0 Then

            CheckZoom.CheckState = System.Windows.Forms.CheckState.Checked
            PicPreview.AutoZoom = False
            ' Restores the zoom that was saved the last time fixed zoom was turned off.
            PicPreview.Zoom = gDblPrintVZoom

        Else
            CheckZoom.CheckState = System.Windows.Forms.CheckState.Unchecked
            ' The current zoom is read before AutoZoom is turned on, so the saved value is the
            ' user's manual zoom and not the auto-fitted one.
            gDblPrintVZoom = PicPreview.Zoom
            PicPreview.AutoZoom = True
        End If

        If CheckZoom.CheckState = System.Windows.Forms.CheckState.Checked Then
            Command1(4).Enabled = True
            Command1(5).Enabled = True
            Command1(6).Enabled = True
        Else
            Command1(4).Enabled = False
            Command1(5).Enabled = False
            Command1(6).Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Keeps a running order of the checked detail rows. gintCPflg(0) counts the numbers in use,
    ''' and gintCPflg(1..4) holds each row's number, with 0 meaning none. The row comes from the
    ''' sender's Tag.
    ''' </summary>
    Private Sub chkCls_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles _chkCls_2.CheckStateChanged, _chkCls_1.CheckStateChanged, _chkCls_0.CheckStateChanged, _chkCls_3.CheckStateChanged

        Dim kk, ii, lngD, iD As Integer
        Dim idx As Integer
        If sfin = False Then
            Exit Sub
        End If

        idx = eventSender.Tag
        ' A disabled box means this event came from the revert below, which disables the box while
        ' it sets it back to Checked. This exit stops that change from being handled a second
        ' time.
        If chkCls(idx).Enabled = False Then
            Exit Sub
        End If

        kk = 0
        For ii = 0 To 3
            If chkCls(ii).CheckState = System.Windows.Forms.CheckState.Checked Then
                kk = kk + 1
            End If
        Next ii

        ' The box that was just cleared is set back to Checked so that at least one row stays
        ' selected. No numbering changes in this case.
        If kk = 0 Then
            MessageBox.Show(mdi2020.Instance, "少なくとも一行の明細行を指定する必要があります。", "印刷設定")
            chkCls(idx).Enabled = False
            chkCls(idx).CheckState = System.Windows.Forms.CheckState.Checked
            chkCls(idx).Enabled = True
            Exit Sub
        End If

        ' A newly checked row with no number gets the next number, count + 1.
        If Trim(txtCls(idx).Text) = "" And chkCls(idx).CheckState = System.Windows.Forms.CheckState.Checked Then
            gintCPflg(idx + 1) = gintCPflg(0) + 1
            gintCPflg(0) = gintCPflg(0) + 1
            txtCls(idx).Text = CStr(gintCPflg(0))
        Else
            ' Otherwise the row's number lngD is removed and every higher number moves down by
            ' one. Example: rows 0, 1 and 2 hold 1, 2 and 3. Unchecking row 1 (lngD = 2) lowers
            ' the count to 2 and turns row 2's number 3 into 2.
            lngD = CInt("0" & txtCls(idx).Text)
            txtCls(idx).Text = ""
            gintCPflg(idx + 1) = 0
            gintCPflg(0) = gintCPflg(0) - 1

            For iD = 1 To 4
                If gintCPflg(iD) > lngD Then
                    gintCPflg(iD) = gintCPflg(iD) - 1
                    If gintCPflg(iD) > 0 Then
                        txtCls(iD - 1).Text = CStr(gintCPflg(iD))
                    Else
                        txtCls(iD - 1).Text = ""
                    End If
                End If
            Next iD
        End If

        ' The rows are repositioned from the new numbers before the preview is redrawn.
        Call ClsPaint()
        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub
    Private Sub chkHaBaSize_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkHaBaSize.CheckStateChanged
        If sfin = False Then
            Exit Sub
        End If
        gintWidthSizeFlg = chkHaBaSize.CheckState

        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Uses the same numbering scheme as chkCls_CheckStateChanged, but with gintLPflg and the Lsn
    ''' controls. Here the choice between adding and removing a number depends only on whether the
    ''' row's text box is empty.
    ''' </summary>
    Private Sub chkLsn_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles _chkLsn_3.CheckStateChanged, _chkLsn_2.CheckStateChanged, _chkLsn_1.CheckStateChanged, _chkLsn_0.CheckStateChanged
        Dim kk, ii As Integer
        Dim lngD, iD As Integer
        Dim idx As Integer

        If sfin = False Then
            Exit Sub
        End If

        idx = eventSender.Tag
        If chkLsn(idx).Enabled = False Then
            Exit Sub
        End If

        kk = 0
        For ii = 0 To 3
            If chkLsn(ii).CheckState = System.Windows.Forms.CheckState.Checked Then
                kk = kk + 1
            End If
        Next ii

        If kk = 0 Then
            MessageBox.Show(mdi2020.Instance, "少なくとも一行の明細行を指定する必要があります。", "印刷設定")
            chkLsn(idx).Enabled = False
            chkLsn(idx).CheckState = System.Windows.Forms.CheckState.Checked
            chkLsn(idx).Enabled = True
            Exit Sub
        End If

        ' An empty box gets the next number, count + 1. A box that already has a number loses it,
        ' and every higher number moves down by one.
        If Trim(txtLsn(idx).Text) = "" Then
            gintLPflg(idx + 1) = gintLPflg(0) + 1
            gintLPflg(0) = gintLPflg(0) + 1
            txtLsn(idx).Text = CStr(gintLPflg(0))
        Else
            lngD = CInt("0" & txtLsn(idx).Text)
            txtLsn(idx).Text = ""
            gintLPflg(idx + 1) = 0
            gintLPflg(0) = gintLPflg(0) - 1

            For iD = 1 To 4
                If gintLPflg(iD) > lngD Then
                    gintLPflg(iD) = gintLPflg(iD) - 1
                    If gintLPflg(iD) > 0 Then
                        txtLsn(iD - 1).Text = CStr(gintLPflg(iD))
                    Else
                        txtLsn(iD - 1).Text = ""
                    End If
                End If
            Next iD
        End If

        ' LsnPaint repositions the rows from the new numbers, and then the preview is redrawn.
        Call LsnPaint()
        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

    Private Sub ChkNaname_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles ChkNaname.CheckStateChanged
        If sfin = False Then
            Exit Sub
        End If
        gintPrintNaname = ChkNaname.CheckState
        Call PicPreView_Paint(Me)
        PicPreview.InvalidatePreview()
    End Sub

End Class
