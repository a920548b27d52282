' Removes and adds pieces of a lesson, gives copy and paste to DBDataGridView grids, sets which
' popup items are enabled as menus open, clears TENAOSI selection data when a popup closes without
' a choice, and keeps the active MDI child visible. The piece handlers read the current pick from
' TENAOSI.TeMigi: sSJ picks JUGYO or Sentaku, sJJ gives the entry index, and sjNUM, sKnum and sLEN
' locate the block. They may record an undo step, then rewrite the arrays, then call
' MainAndSub.sJSSETALL(True) and sfrmPaintALL. For each piece position, intDnum, intHnum, intNKJH
' and the matching character of each jFlg string are edited together.
Partial Public Class mdi2020
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes the picked block of pieces from the entry TENAOSI.TeMigi points at, after recording
    ''' an undo step. Nothing changes unless sCC and sLL are positive, sTT is positive or gSPFlg is
    ''' 5, and sRR is positive or gSPFlg2 is 5. When sSJ is 1 the entry is JUGYO(sJJ). Any other
    ''' value uses Sentaku, indexed by the same sJJ.
    ''' </summary>
    Private Sub pop2komaDel_Click(sender As Object, e As EventArgs) Handles pop2komaDel.Click
        Dim i As Integer
        Dim j As Integer
        Dim KOMAMAX As Integer
        Dim m As Integer
        Dim iCC As Integer = TENAOSI.TeMigi.sCC
        Dim iRR As Integer = TENAOSI.TeMigi.sRR
        Dim iLL As Integer = TENAOSI.TeMigi.sLL
        Dim iTT As Integer = TENAOSI.TeMigi.sTT
        Dim iJJ As Integer = TENAOSI.TeMigi.sJJ
        Dim iSID As Integer = TENAOSI.TeMigi.sJJ

        If iCC > 0 And (iTT > 0 Or gSPFlg = 5) And (iRR > 0 Or gSPFlg2 = 5) And iLL > 0 Then
            If TENAOSI.TeMigi.sSJ = 1 Then
                ' The counters, gintUpdateFlg and the sItteJ snapshot come before any array
                ' change, so the snapshot holds the entry as it was before the removal.
                ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                gintUpdateFlg = 1
                ItteModosi.sItteJ(iJJ)

                ' When the picked block is the last one (sjNUM equals numMAX), slots from sKnum -
                ' sLEN + 1 up to numMAX are blanked and numMAX drops by the number of slots
                ' visited. Example: numMAX 6, sKnum 6 and sLEN 2 clear slots 5 and 6 and leave
                ' numMAX at 4.
                If TENAOSI.TeMigi.sjNUM = JUGYO(iJJ).numMAX Then
                    j = 0
                    For i = TENAOSI.TeMigi.sKnum - TENAOSI.TeMigi.sLEN + 1 To JUGYO(iJJ).numMAX
                        j = j + 1
                        JUGYO(iJJ).intDnum(i) = 0
                        JUGYO(iJJ).intHnum(i) = 0
                        JUGYO(iJJ).intNKJH(i).intHOPT = 0
                        JUGYO(iJJ).intNKJH(i).intJnum = 0
                        JUGYO(iJJ).intNKJH(i).intKnum = 0
                        ' The slot's marker in CRLT(0).jFlg is overwritten in place with a
                        ' full-width space. The Sentaku branch below writes a half-width space
                        ' instead.
                        Mid(JUGYO(iJJ).CRLT(0).jFlg, i, 1) = "　"
                    Next
                    JUGYO(iJJ).numMAX = JUGYO(iJJ).numMAX - j
                Else
                    ' Otherwise the later pieces slide down by sLEN over the removed block and the
                    ' last sLEN slots are blanked. The loop's upper bound is fixed when the loop
                    ' starts and numMAX is not changed inside it. Example: numMAX 6, sjNUM 2 and
                    ' sLEN 2 copy slots 4..6 into 2..4 and clear slots 5 and 6.
                    j = 0
                    For i = TENAOSI.TeMigi.sjNUM To JUGYO(iJJ).numMAX
                        ' j counts slots whose intJnum equals sjNUM. The test reads slot i before
                        ' that slot is overwritten, so it sees the value from before the shift.
                        ' numMAX is then reduced by j, not by sLEN.
                        If JUGYO(iJJ).intNKJH(i).intJnum = TENAOSI.TeMigi.sjNUM Then
                            j = j + 1
                        End If
                        ' In this JUGYO branch only intDnum, intHnum and intNKJH are shifted. The
                        ' CRLT(0).jFlg marker is changed only in the cleared tail.
                        If i < JUGYO(iJJ).numMAX - TENAOSI.TeMigi.sLEN + 1 Then
                            JUGYO(iJJ).intDnum(i) = JUGYO(iJJ).intDnum(i + TENAOSI.TeMigi.sLEN)
                            JUGYO(iJJ).intHnum(i) = JUGYO(iJJ).intHnum(i + TENAOSI.TeMigi.sLEN)
                            JUGYO(iJJ).intNKJH(i).intHOPT = JUGYO(iJJ).intNKJH(i + TENAOSI.TeMigi.sLEN).intHOPT
                            ' Moved pieces keep their grouping because intJnum and intKnum drop by
                            ' the same sLEN as the move. For example, the piece in slot 5 with
                            ' intJnum 5 lands in slot 3 with intJnum 3.
                            JUGYO(iJJ).intNKJH(i).intJnum = JUGYO(iJJ).intNKJH(i + TENAOSI.TeMigi.sLEN).intJnum - TENAOSI.TeMigi.sLEN
                            JUGYO(iJJ).intNKJH(i).intKnum = JUGYO(iJJ).intNKJH(i + TENAOSI.TeMigi.sLEN).intKnum - TENAOSI.TeMigi.sLEN
                        Else
                            JUGYO(iJJ).intDnum(i) = 0
                            JUGYO(iJJ).intHnum(i) = 0
                            JUGYO(iJJ).intNKJH(i).intHOPT = 0
                            JUGYO(iJJ).intNKJH(i).intJnum = 0
                            JUGYO(iJJ).intNKJH(i).intKnum = 0
                            Mid(JUGYO(iJJ).CRLT(0).jFlg, i, 1) = "　"
                        End If
                    Next
                    JUGYO(iJJ).numMAX = JUGYO(iJJ).numMAX - j
                End If
            Else
                ' The Sentaku path does the same two-case removal. It records its undo step with
                ' sItteS and keeps every CRLT row from 1 to intCRLTMAX in step, not only CRLT(0).
                ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
                ItteModosi.ItteCount = ItteModosi.ItteCount + 1
                gintUpdateFlg = 1
                ItteModosi.sItteS(iSID)


                If TENAOSI.TeMigi.sjNUM = Sentaku(iSID).numMAX Then
                    j = 0
                    For i = TENAOSI.TeMigi.sKnum - TENAOSI.TeMigi.sLEN + 1 To Sentaku(iSID).numMAX
                        j = j + 1
                        Sentaku(iSID).intDnum(i) = 0
                        Sentaku(iSID).intHnum(i) = 0
                        Sentaku(iSID).intNKJH(i).intHOPT = 0
                        Sentaku(iSID).intNKJH(i).intJnum = 0
                        Sentaku(iSID).intNKJH(i).intKnum = 0
                        For m = 1 To Sentaku(iSID).intCRLTMAX
                            Mid(Sentaku(iSID).CRLT(m).jFlg, i, 1) = " "
                        Next
                    Next
                    Sentaku(iSID).numMAX = Sentaku(iSID).numMAX - j
                Else
                    j = 0
                    For i = TENAOSI.TeMigi.sjNUM To Sentaku(iSID).numMAX
                        If Sentaku(iSID).intNKJH(i).intJnum = TENAOSI.TeMigi.sjNUM Then
                            j = j + 1
                        End If
                        If i < Sentaku(iSID).numMAX - TENAOSI.TeMigi.sLEN + 1 Then
                            Sentaku(iSID).intDnum(i) = Sentaku(iSID).intDnum(i + TENAOSI.TeMigi.sLEN)
                            Sentaku(iSID).intHnum(i) = Sentaku(iSID).intHnum(i + TENAOSI.TeMigi.sLEN)
                            Sentaku(iSID).intNKJH(i).intHOPT = Sentaku(iSID).intNKJH(i + TENAOSI.TeMigi.sLEN).intHOPT
                            Sentaku(iSID).intNKJH(i).intJnum = Sentaku(iSID).intNKJH(i + TENAOSI.TeMigi.sLEN).intJnum - TENAOSI.TeMigi.sLEN
                            Sentaku(iSID).intNKJH(i).intKnum = Sentaku(iSID).intNKJH(i + TENAOSI.TeMigi.sLEN).intKnum - TENAOSI.TeMigi.sLEN
                            For m = 1 To Sentaku(iSID).intCRLTMAX
                                ' Each row's marker character moves down with its piece, so every
                                ' row's pattern stays lined up with the shifted slots.
                                Mid(Sentaku(iSID).CRLT(m).jFlg, i, 1) = Mid(Sentaku(iSID).CRLT(m).jFlg, i + TENAOSI.TeMigi.sLEN, 1)
                            Next
                        Else
                            Sentaku(iSID).intDnum(i) = 0
                            Sentaku(iSID).intHnum(i) = 0
                            Sentaku(iSID).intNKJH(i).intHOPT = 0
                            Sentaku(iSID).intNKJH(i).intJnum = 0
                            Sentaku(iSID).intNKJH(i).intKnum = 0
                            For m = 1 To Sentaku(iSID).intCRLTMAX
                                Mid(Sentaku(iSID).CRLT(m).jFlg, i, 1) = " "
                            Next
                        End If
                    Next
                    Sentaku(iSID).numMAX = Sentaku(iSID).numMAX - j
                    If Sentaku(iSID).numMAX < 0 Then
                        Sentaku(iSID).numMAX = Sentaku(iSID).numMAX
                    End If
                End If
            End If
        End If

        ' These two calls run after every click, including when the guard failed and nothing was
        ' removed.
        MainAndSub.sJSSETALL(True)
        MainAndSub.sfrmPaintALL()

    End Sub
    Private Sub CopyToClipB_Click(sender As Object, e As EventArgs) Handles CopyToClipB.Click
        ' sender is the menu item, and Owner is its ContextMenuStrip. SourceControl is the grid
        ' that was right-clicked. The member lookup is resolved at run time. Mono leaves SourceControl
        ' Nothing for a popup shown by code (Show(control, x, y)); the right-clicked grid then has
        ' the focus in the active window.
        Dim src As Object = If(sender.Owner.SourceControl, ActiveMdiChild.ActiveControl)
        ' Only a DBDataGridView with at least one selected cell is copied. Its GetClipboardContent
        ' builds the data object from the selection, and that object replaces the clipboard
        ' contents.
        If TypeOf src Is DBDataGridView Then
            Dim DGV As DBDataGridView = src
            If DGV.SelectedCells IsNot Nothing AndAlso DGV.SelectedCells.Count > 0 Then
                Clipboard.SetDataObject(DGV.GetClipboardContent())
            End If
        End If
    End Sub
    ''' <summary>
    ''' Pastes into the grid the popup came from, found the same way as in CopyToClipB_Click, using
    ''' the grid's own COPY_PASTE_MODE.
    ''' </summary>
    Private Sub PasteFromClipB_Click(sender As Object, e As EventArgs) Handles PasteFromClipB.Click
        Dim src As Object = If(sender.Owner.SourceControl, ActiveMdiChild.ActiveControl)
        If src IsNot Nothing Then
            If TypeOf src Is DBDataGridView Then
                Dim DGV As DBDataGridView = src
                ' For a grid on the frmTsuika instance, SFin stays False for the length of
                ' PasteData and is set back to True. Only then does AllComboCheck run, once, over
                ' the pasted result. Grids on other forms just paste.
                If src.FindForm Is frmTsuika.Instance Then
                    frmTsuika.Instance.SFin = False
                    DGV.PasteData(DGV.COPY_PASTE_MODE)
                    frmTsuika.Instance.SFin = True
                    frmTsuika.Instance.AllComboCheck()
                Else
                    DGV.PasteData(DGV.COPY_PASTE_MODE)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lets the cell popup's copy item reuse the shared handler. sender is passed on unchanged, so
    ''' the Owner.SourceControl lookup runs against this item's own menu.
    ''' </summary>
    Private Sub POPJCelCOPY_Click(sender As Object, e As EventArgs) Handles POPJCelCOPY.Click
        CopyToClipB_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Paste counterpart of POPJCelCOPY_Click, passing sender on unchanged for the same lookup.
    ''' </summary>
    Private Sub POPJCelPASTE_Click(sender As Object, e As EventArgs) Handles POPJCelPASTE.Click
        PasteFromClipB_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Copy and paste are offered only when the grid under the popup has a selection. When
    ''' SourceControl is not a DBDataGridView, including when it is Nothing, both items keep the
    ''' Enabled state left from the last opening.
    ''' </summary>
    Private Sub PopDGV_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PopDGV.Opening
        If TypeOf sender.SourceControl Is DBDataGridView Then
            Dim DGV As DBDataGridView = sender.SourceControl
            If DGV.SelectedCells IsNot Nothing AndAlso DGV.SelectedCells.Count > 0 Then
                CopyToClipB.Enabled = True
                PasteFromClipB.Enabled = True
            Else
                CopyToClipB.Enabled = False
                PasteFromClipB.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Whenever a child window becomes active, it is restored if minimized and moved so its
    ''' top-left corner is not above or left of the client area. Its Name is then stored in
    ''' GSTR_CurrentActiveChild. ActiveMdiChild is tested each time because it is Nothing when no
    ''' child is active. Any exception in these steps is caught and ignored.
    ''' </summary>
    Private Sub mdi2020_MdiChildActivate(sender As Object, e As EventArgs) Handles Me.MdiChildActivate
        Try
            If ActiveMdiChild IsNot Nothing AndAlso ActiveMdiChild.WindowState = FormWindowState.Minimized Then
                ActiveMdiChild.WindowState = FormWindowState.Normal
            End If

            If ActiveMdiChild IsNot Nothing AndAlso ActiveMdiChild.Top < 0 Then
                ActiveMdiChild.Top = 0
            End If

            If ActiveMdiChild IsNot Nothing AndAlso ActiveMdiChild.Left < 0 Then
                ActiveMdiChild.Left = 0
            End If

            If ActiveMdiChild IsNot Nothing Then
                GSTR_CurrentActiveChild = ActiveMdiChild.Name
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' TeDDS and TeDDD are cleared on every dismissal except choosing an item. A chosen item's
    ''' handler can still use them, while Escape or a click outside drops them.
    ''' </summary>
    Private Sub popITIRAN_Closing(sender As Object, e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles PopITIRAN.Closing
        '先生数のクリア
        If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then
            TENAOSI.sTeTCRTClear(TENAOSI.TeDDS)
            TENAOSI.sTeTCRTClear(TENAOSI.TeDDD)
        End If
    End Sub
    ''' <summary>
    ''' Labels the details item for the kind of cell that was clicked. Kinds 2 to 5 open the
    ''' teacher, subject, class or classroom details. Any other kind disables the item and gives it
    ''' a generic label.
    ''' </summary>
    Private Sub popupSJyugyo_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PopupSJyugyo.Opening
        POPSJ_Show_SFrms.Enabled = True
        Select Case popupDEF1.GInt_SelectedCellKind
            Case 2
                POPSJ_Show_SFrms.Text = "先生の詳細設定を開く (&R)"
            Case 3
                POPSJ_Show_SFrms.Text = "科目の詳細設定を開く (&R)"
            Case 4
                POPSJ_Show_SFrms.Text = "クラスの詳細設定を開く (&R)"
            Case 5
                POPSJ_Show_SFrms.Text = "教室の詳細設定を開く (&R)"
            Case Else
                POPSJ_Show_SFrms.Enabled = False
                POPSJ_Show_SFrms.Text = "詳細設定画面を開く (&R)"
        End Select
        ' Delete, edit and cut are offered only while popSINDEX does not exceed the intCRLTMAX of
        ' Sentaku(popSENNO). For example, with intCRLTMAX 3, an index of 4 disables all three.
        If popupDEF1.popSINDEX > Sentaku(popupDEF1.popSENNO).intCRLTMAX Then
            Me.popSJDEL.Enabled = False
            Me.popSJEDIT.Enabled = False
            Me.popSJCUT.Enabled = False
        Else
            Me.popSJDEL.Enabled = True
            Me.popSJEDIT.Enabled = True
            Me.popSJCUT.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Follows the rule of popITIRAN_Closing, but only TeDDS is cleared, and a close by item click
    ''' leaves it untouched.
    ''' </summary>
    Private Sub popITIRANN_Closing(sender As Object, e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles PopITIRANN.Closing
        'クラス数のクリア
        If e.CloseReason = ToolStripDropDownCloseReason.ItemClicked Then

        Else
            TENAOSI.sTeTCRTClear(TENAOSI.TeDDS)
        End If
    End Sub
    ''' <summary>
    ''' pop1Kanren is always enabled, while pop1Kinsei is enabled only when the first Option1 button
    ''' on frmTenall2 is checked.
    ''' </summary>
    Private Sub popITIRAN_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PopITIRAN.Opening
        Me.pop1Kanren.Enabled = True
        If frmTenall2.Instance.Option1(0).Checked = True Then
            Me.pop1Kinsei.Enabled = True
        Else
            Me.pop1Kinsei.Enabled = False
        End If
        ' The list clicked is the active child (a click activates it); Mono leaves SourceControl Nothing when the menu is shown by code.
        ActiveMdiChild.BringToFront()
        ActiveMdiChild.Focus()

    End Sub
    Private Sub popITIRANN_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PopITIRANN.Opening
        ' With no pick at all (sCC, sLL, sRR and sTT all zero), the lesson, piece and related
        ' items are disabled. Any one nonzero value enables all three.
        If TENAOSI.TeMigi.sCC = 0 And TENAOSI.TeMigi.sLL = 0 And TENAOSI.TeMigi.sRR = 0 And TENAOSI.TeMigi.sTT = 0 Then
            Me.pop2Jyugyou.Enabled = False
            Me.pop2Koma.Enabled = False
            Me.pop2Kanren.Enabled = False
        Else
            Me.pop2Jyugyou.Enabled = True
            Me.pop2Koma.Enabled = True
            Me.pop2Kanren.Enabled = True
        End If
        ActiveMdiChild.BringToFront()
        ActiveMdiChild.Focus()
    End Sub

    ''' <summary>
    ''' Runs pop1Hazusi_Click first, then removes the picked block in the same two cases as
    ''' pop2komaDel_Click. The TeMigi values are read only after that call returns, so they reflect
    ''' any change it made. This path does not bump TesuCNT or ItteCount, set gintUpdateFlg, or call
    ''' sItteJ or sItteS before editing the arrays.
    ''' </summary>
    Private Sub Pop1komaDel_Click(sender As Object, e As EventArgs) Handles Pop1komaDel.Click
        pop1Hazusi_Click(sender, e)

        Dim i As Integer
        Dim j As Integer
        Dim KOMAMAX As Integer
        Dim m As Integer
        Dim iCC As Integer = TENAOSI.TeMigi.sCC
        Dim iRR As Integer = TENAOSI.TeMigi.sRR
        Dim iLL As Integer = TENAOSI.TeMigi.sLL
        Dim iTT As Integer = TENAOSI.TeMigi.sTT
        Dim iJJ As Integer = TENAOSI.TeMigi.sJJ
        Dim iSID As Integer = TENAOSI.TeMigi.sJJ
        If iCC > 0 And (iTT > 0 Or gSPFlg = 5) And (iRR > 0 Or gSPFlg2 = 5) And iLL > 0 Then
            If TENAOSI.TeMigi.sSJ = 1 Then

                ' Same last-block and shift-down cases as in pop2komaDel_Click, with the same
                ' marker handling for JUGYO.
                If TENAOSI.TeMigi.sjNUM = JUGYO(iJJ).numMAX Then
                    j = 0
                    For i = TENAOSI.TeMigi.sKnum - TENAOSI.TeMigi.sLEN + 1 To JUGYO(iJJ).numMAX
                        j = j + 1
                        JUGYO(iJJ).intDnum(i) = 0
                        JUGYO(iJJ).intHnum(i) = 0
                        JUGYO(iJJ).intNKJH(i).intHOPT = 0
                        JUGYO(iJJ).intNKJH(i).intJnum = 0
                        JUGYO(iJJ).intNKJH(i).intKnum = 0
                        Mid(JUGYO(iJJ).CRLT(0).jFlg, i, 1) = "　"
                    Next
                    JUGYO(iJJ).numMAX = JUGYO(iJJ).numMAX - j
                Else
                    j = 0
                    For i = TENAOSI.TeMigi.sjNUM To JUGYO(iJJ).numMAX
                        If JUGYO(iJJ).intNKJH(i).intJnum = TENAOSI.TeMigi.sjNUM Then
                            j = j + 1
                        End If
                        If i < JUGYO(iJJ).numMAX - TENAOSI.TeMigi.sLEN + 1 Then
                            JUGYO(iJJ).intDnum(i) = JUGYO(iJJ).intDnum(i + TENAOSI.TeMigi.sLEN)
                            JUGYO(iJJ).intHnum(i) = JUGYO(iJJ).intHnum(i + TENAOSI.TeMigi.sLEN)
                            JUGYO(iJJ).intNKJH(i).intHOPT = JUGYO(iJJ).intNKJH(i + TENAOSI.TeMigi.sLEN).intHOPT
                            JUGYO(iJJ).intNKJH(i).intJnum = JUGYO(iJJ).intNKJH(i + TENAOSI.TeMigi.sLEN).intJnum - TENAOSI.TeMigi.sLEN
                            JUGYO(iJJ).intNKJH(i).intKnum = JUGYO(iJJ).intNKJH(i + TENAOSI.TeMigi.sLEN).intKnum - TENAOSI.TeMigi.sLEN
                        Else
                            JUGYO(iJJ).intDnum(i) = 0
                            JUGYO(iJJ).intHnum(i) = 0
                            JUGYO(iJJ).intNKJH(i).intHOPT = 0
                            JUGYO(iJJ).intNKJH(i).intJnum = 0
                            JUGYO(iJJ).intNKJH(i).intKnum = 0
                            Mid(JUGYO(iJJ).CRLT(0).jFlg, i, 1) = "　"
                        End If
                    Next
                    JUGYO(iJJ).numMAX = JUGYO(iJJ).numMAX - j
                End If
            Else

                ' Sentaku removal as in pop2komaDel_Click, shifting or blanking the markers in
                ' every CRLT row.
                If TENAOSI.TeMigi.sjNUM = Sentaku(iSID).numMAX Then
                    j = 0
                    For i = TENAOSI.TeMigi.sKnum - TENAOSI.TeMigi.sLEN + 1 To Sentaku(iSID).numMAX
                        j = j + 1
                        Sentaku(iSID).intDnum(i) = 0
                        Sentaku(iSID).intHnum(i) = 0
                        Sentaku(iSID).intNKJH(i).intHOPT = 0
                        Sentaku(iSID).intNKJH(i).intJnum = 0
                        Sentaku(iSID).intNKJH(i).intKnum = 0
                        For m = 1 To Sentaku(iSID).intCRLTMAX
                            Mid(Sentaku(iSID).CRLT(m).jFlg, i, 1) = " "
                        Next
                    Next
                    Sentaku(iSID).numMAX = Sentaku(iSID).numMAX - j
                Else
                    j = 0
                    For i = TENAOSI.TeMigi.sjNUM To Sentaku(iSID).numMAX
                        If Sentaku(iSID).intNKJH(i).intJnum = TENAOSI.TeMigi.sjNUM Then
                            j = j + 1
                        End If
                        If i < Sentaku(iSID).numMAX - TENAOSI.TeMigi.sLEN + 1 Then
                            Sentaku(iSID).intDnum(i) = Sentaku(iSID).intDnum(i + TENAOSI.TeMigi.sLEN)
                            Sentaku(iSID).intHnum(i) = Sentaku(iSID).intHnum(i + TENAOSI.TeMigi.sLEN)
                            Sentaku(iSID).intNKJH(i).intHOPT = Sentaku(iSID).intNKJH(i + TENAOSI.TeMigi.sLEN).intHOPT
                            Sentaku(iSID).intNKJH(i).intJnum = Sentaku(iSID).intNKJH(i + TENAOSI.TeMigi.sLEN).intJnum - TENAOSI.TeMigi.sLEN
                            Sentaku(iSID).intNKJH(i).intKnum = Sentaku(iSID).intNKJH(i + TENAOSI.TeMigi.sLEN).intKnum - TENAOSI.TeMigi.sLEN
                            For m = 1 To Sentaku(iSID).intCRLTMAX
                                Mid(Sentaku(iSID).CRLT(m).jFlg, i, 1) = Mid(Sentaku(iSID).CRLT(m).jFlg, i + TENAOSI.TeMigi.sLEN, 1)
                            Next
                        Else
                            Sentaku(iSID).intDnum(i) = 0
                            Sentaku(iSID).intHnum(i) = 0
                            Sentaku(iSID).intNKJH(i).intHOPT = 0
                            Sentaku(iSID).intNKJH(i).intJnum = 0
                            Sentaku(iSID).intNKJH(i).intKnum = 0
                            For m = 1 To Sentaku(iSID).intCRLTMAX
                                Mid(Sentaku(iSID).CRLT(m).jFlg, i, 1) = " "
                            Next
                        End If
                    Next
                    Sentaku(iSID).numMAX = Sentaku(iSID).numMAX - j
                    If Sentaku(iSID).numMAX < 0 Then
                        Sentaku(iSID).numMAX = Sentaku(iSID).numMAX
                    End If
                End If
            End If
        End If

        ' Recompute and repaint run whether or not the guard let anything change.
        MainAndSub.sJSSETALL(True)
        MainAndSub.sfrmPaintALL()

    End Sub
    ''' <summary>
    ''' Adds one piece to the picked lesson or selection entry, up to 32 pieces in all. The same
    ''' pick guard as in the removal handlers applies.
    ''' </summary>
    Private Sub Pop2komaAdd_Click(sender As Object, e As EventArgs) Handles Pop2komaAdd.Click
        Dim i As Integer
        Dim j As Integer
        Dim KOMAMAX As Integer
        Dim m As Integer
        Dim iCC As Integer = TENAOSI.TeMigi.sCC
        Dim iRR As Integer = TENAOSI.TeMigi.sRR
        Dim iLL As Integer = TENAOSI.TeMigi.sLL
        Dim iTT As Integer = TENAOSI.TeMigi.sTT
        Dim iJJ As Integer = TENAOSI.TeMigi.sJJ
        Dim iSID As Integer = TENAOSI.TeMigi.sJJ
        If iCC > 0 And (iTT > 0 Or gSPFlg = 5) And (iRR > 0 Or gSPFlg2 = 5) And iLL > 0 Then
            If TENAOSI.TeMigi.sSJ = 1 Then
                ' For JUGYO the limit is checked before the undo step, so a full entry only shows
                ' the message and is left unchanged.
                If JUGYO(iJJ).numMAX < 32 Then
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteJ(iJJ)
                    KOMAMAX = JUGYO(iJJ).numMAX
                    ' After numMAX grows, all 32 slots are rebuilt. Slots up to the new numMAX
                    ' each become their own one-piece block: marked "○", with intJnum = intKnum =
                    ' m and intHOPT 10. The remaining slots are copied from the JUGYO(0) template.
                    ' Example: numMAX 3 becomes 4, so slots 1..4 are reset to singles and slots
                    ' 5..32 take the template. intDnum and intHnum are not touched, and any
                    ' earlier grouping is replaced.
                    JUGYO(iJJ).numMAX += 1
                    For m = 1 To 32
                        If m <= JUGYO(iJJ).numMAX Then
                            Mid(JUGYO(iJJ).CRLT(0).jFlg, m, 1) = "○"
                            JUGYO(iJJ).intNKJH(m).intJnum = m
                            JUGYO(iJJ).intNKJH(m).intKnum = m
                            JUGYO(iJJ).intNKJH(m).intHOPT = 10
                            JUGYO(iJJ).intNKJH(m).intHOPT = 10
                        Else
                            JUGYO(iJJ).intNKJH(m).intJnum = JUGYO(0).intNKJH(m).intJnum
                            JUGYO(iJJ).intNKJH(m).intKnum = JUGYO(0).intNKJH(m).intKnum
                            JUGYO(iJJ).intNKJH(m).intHOPT = JUGYO(0).intNKJH(m).intHOPT
                        End If
                    Next
                Else
                    MessageBox.Show(Me.Instance, "この授業はこれ以上増やすことができません。別途授業を登録してください。")
                End If

            Else
                ' For Sentaku the counters, gintUpdateFlg and the sItteS snapshot come before the
                ' 32 check, so they happen even when the message is shown.
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                gintUpdateFlg = 1
                sItteS(iSID)
                If Sentaku(iSID).numMAX < 32 Then
                    ' Only the new last slot is filled: intDnum and intHnum 0, intHOPT 30, intJnum
                    ' = intKnum = its index, and "○" in every CRLT row from 1 to intCRLTMAX.
                    ' Existing pieces keep their values. Example: numMAX 5 becomes 6 and only slot
                    ' 6 is written.
                    Sentaku(iSID).numMAX += 1
                    i = Sentaku(iSID).numMAX
                    Sentaku(iSID).intDnum(i) = 0
                    Sentaku(iSID).intHnum(i) = 0
                    Sentaku(iSID).intNKJH(i).intHOPT = 30
                    Sentaku(iSID).intNKJH(i).intJnum = i
                    Sentaku(iSID).intNKJH(i).intKnum = i
                    For j = 1 To Sentaku(iSID).intCRLTMAX
                        Mid(Sentaku(iSID).CRLT(j).jFlg, i, 1) = "○"
                    Next
                Else
                    MessageBox.Show(Me.Instance, "この授業はこれ以上増やすことができません。別途授業を登録してください。")
                End If

            End If
        End If

        ' Recompute and repaint run whether or not a piece was added, including after the limit
        ' message.
        MainAndSub.sJSSETALL(True)
        MainAndSub.sfrmPaintALL()

    End Sub

End Class
