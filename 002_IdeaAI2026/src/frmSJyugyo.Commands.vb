' Drives the command buttons, key handlers and combo-box commits of the form that edits the
' Sentaku table, with SNo as the current entry and ComboS list positions matching entry numbers.
' Each edit bumps TesuCNT and ItteCount, sets gintUpdateFlg (Command9_Click excepted) and calls
' sItteS with the entry number before anything is changed. Key-up handlers route Enter and Escape
' into the Leave handlers, so one commit path serves both keyboard and focus loss. sFin gates
' those Leave handlers, PreventDoublePainted keeps nested repaints from running twice, and the qw,
' qx, qy and qz flags stop a button handler from re-entering itself. After an entry switch the
' grid is rebuilt with intCRLTMAX + 2 rows, one past the entry's last row.
Imports System.Drawing.Color
Imports VB = Microsoft.VisualBasic

Partial Public Class frmSJyugyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Commits ComboS. A typed name (SelectedIndex -1) renames entry SNo, a real pick switches SNo,
    ''' and either way the side text boxes, ComboN and the grid reload from the entry. Picking
    ''' position 0 when entries exist only snaps the list back to SNo. DoNotPaint lets a caller skip
    ''' the repaint at the end.
    ''' </summary>
    Private Sub CMBSLeave(Optional DoNotPaint As Boolean = False)

        Dim I As Integer
        Dim wkName As String
        Dim i1 As Integer
        ' Nothing happens when the selection still equals SNo. Position 0 falls through to the
        ' ElseIf at the bottom.
        If ComboS.SelectedIndex <> SNo And ComboS.SelectedIndex <> 0 Then
            ' Index -1 with non-empty text means the user typed into the box rather than choosing
            ' an item, so the typed text becomes the new name of entry SNo.
            If ComboS.SelectedIndex = -1 And SNo > 0 And ComboS.Text <> "" Then
                TesuCNT = TesuCNT + 1
                ItteCount += 1
                gintUpdateFlg = 1
                ' The old name is kept before strName is overwritten, so fields that held the old
                ' name can follow the rename below.
                wkName = VB.Trim(Sentaku(SNo).strName)
                sItteS((SNo))
                ' Commas are taken out before the text is stored, so a name saved by this path
                ' carries no comma.
                If Not ComboS.Text Is Nothing Then If ComboS.Text.Contains(",") Then ComboS.Text = ComboS.Text.Replace(",", "")
                Sentaku(SNo).strName = ComboS.Text
                Sentaku(SNo).strName1 = TextRY1.Text
                Sentaku(SNo).strName2 = TextRY2.Text
                If Sentaku(SNo).intCRLTMAX > 0 Then
                    ' strName1 and strName2 were just loaded from the text boxes, so they follow
                    ' the rename only if the user left them equal to the old name. Example: old
                    ' "A", TextRY1 "A", new "B" gives strName1 "B" and TextRY1 shows "B", while a
                    ' TextRY1 of "X" stays "X".
                    If wkName = VB.Trim(Sentaku(SNo).strName1) Then Sentaku(SNo).strName1 = VB.Trim(Sentaku(SNo).strName) : TextRY1.Text = VB.Trim(Sentaku(SNo).strName)
                    If wkName = VB.Trim(Sentaku(SNo).strName2) Then Sentaku(SNo).strName2 = VB.Trim(Sentaku(SNo).strName) : TextRY2.Text = VB.Trim(Sentaku(SNo).strName)
                    ' Row names in JName(1 to intCRLTMAX) that matched the old name are replaced
                    ' the same way.
                    For i1 = 1 To Sentaku(SNo).intCRLTMAX
                        If wkName = VB.Trim(Sentaku(SNo).JName(i1)) Then Sentaku(SNo).JName(i1) = VB.Trim(Sentaku(SNo).strName)
                    Next
                End If
                ' After SentakuCHG, ComboS is pointed back at SNo if it no longer selects it.
                SentakuCHG()
                If ComboS.SelectedIndex <> SNo Then
                    ComboS.SelectedIndex = SNo
                End If
                ' With gintSColorFlg set, the combo text takes the entry's stored OLE colour;
                ' otherwise it is black.
                If gintSColorFlg > 0 Then
                    ComboS.ForeColor = ColorTranslator.FromOle(Sentaku(SNo).lngColor)
                Else

                    ComboS.ForeColor = Color.Black
                End If
                ComboN.Focus()
            ElseIf ComboS.SelectedIndex > 0 Then
                SNo = ComboS.SelectedIndex
            End If
            TextRY1.Text = VB.Trim(Sentaku(SNo).strName1)
            TextRY2.Text = VB.Trim(Sentaku(SNo).strName2)
            ' ComboN is disabled around the numMAX assignment, the same pattern used wherever this
            ' file sets ComboN from numMAX.
            ComboN.Enabled = False
            If ComboN.SelectedIndex <> Sentaku(SNo).numMAX Then
                ComboN.SelectedIndex = Sentaku(SNo).numMAX
            End If
            ComboN.Enabled = True
            ' Dropping to one row before setting the real count discards every old row, so nothing
            ' from the previous entry survives even when the count is unchanged.
            grdSJyu.RowCount = 1
            grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2
            ' Column 0 is blanked on every row from 1 down to the spare row.
            For I = 1 To grdSJyu.RowCount - 1
                If I < grdSJyu.RowCount Then
                Else
                End If
                grdSJyu.Item(0, I).Value = ""
            Next
            If grdSJyu.RowCount > 1 Then
            End If
            ' PreventDoublePainted is raised during the paint, so any Leave handler fired while
            ' painting skips its own repaint.
            If DoNotPaint = False AndAlso PreventDoublePainted = False Then
                PreventDoublePainted = True
                frmSJyugyo_Paint(Me)
                PreventDoublePainted = False
            End If
        ElseIf ComboS.SelectedIndex = 0 And gintSJyugyo > 0 Then
            ComboS.Enabled = False
            ComboS.SelectedIndex = SNo
            If ComboN.Items.Count > 0 Then
                ComboN.Enabled = False
                ComboN.SelectedIndex = Sentaku(SNo).numMAX
                ComboN.Enabled = True
            End If
            ComboS.Enabled = True
            If DoNotPaint = False AndAlso PreventDoublePainted = False Then
                PreventDoublePainted = True
                frmSJyugyo_Paint(Me)
                PreventDoublePainted = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Escape first restores comboT to the stored intT, so the following Leave sees no change and
    ''' only hides the box and moves focus. Enter commits whatever is selected.
    ''' </summary>
    Private Sub comboT_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboT.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue
        Select Case KeyCode

            Case System.Windows.Forms.Keys.Enter
                KeyCode = 0
                comboT_Leave(comboT, New System.EventArgs())
            Case System.Windows.Forms.Keys.Escape
                comboT.SelectedIndex = Sentaku(SNo).CRLT(JNO).intT
                KeyCode = 0
                comboT_Leave(comboT, New System.EventArgs())
        End Select
        If KeyCode = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Commits the teacher chosen in comboT for row JNO of entry SNo. It does nothing while sFin is
    ''' False. Errors anywhere in the commit or repaint are shown in a message box instead of
    ''' propagating.
    ''' </summary>
    Private Sub comboT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboT.Leave

        If sFin = False Then
            Exit Sub
        End If
        Try

            Dim I As Integer
            Dim i1 As Integer
            Dim K As Integer

            Dim GYONo As Integer
            ' Counters, undo snapshot and sSchange run only when the pick differs from the stored
            ' intT. sSchange receives the old and new index and the row before the store is
            ' updated.
            If comboT.SelectedIndex <> Sentaku(SNo).CRLT(JNO).intT Then

                TesuCNT = TesuCNT + 1
                ItteCount += 1
                gintUpdateFlg = 1
                sItteS((SNo)) : sSchange((SNo), 4, Sentaku(SNo).CRLT(JNO).intT, comboT.SelectedIndex, JNO)
                ' Row JNO past intCRLTMAX is the spare blank row. Editing it appends the row, and
                ' its jFlg gets "○" in positions 1 to numMAX. The loop starts after the old last row,
                ' which keeps its marks. Mid assignment never lengthens jFlg.
                If JNO > Sentaku(SNo).intCRLTMAX Then
                    GYONo = Sentaku(SNo).intCRLTMAX
                    Sentaku(SNo).intCRLTMAX = JNO
                    For i1 = GYONo + 1 To Sentaku(SNo).intCRLTMAX
                        For K = 1 To Sentaku(SNo).numMAX
                            Mid(Sentaku(SNo).CRLT(i1).jFlg, K, 1) = "○"
                        Next K
                    Next i1
                End If
                '複数教師対応
                If comboT.SelectedIndex >= 0 Then
                    ' A negative index (nothing selected) leaves the stored teacher untouched.
                    Sentaku(SNo).CRLT(JNO).intT = comboT.SelectedIndex
                    If JNO < grdSJyu.RowCount Then
                        I = JNO
                    End If
                    ' Column 2 of the grid shows the teacher's display text.
                    grdSJyu.Item(2, JNO).Value = VB.Trim(CMBGetItemString(comboT, comboT.SelectedIndex))

                End If
            End If
            comboT.Visible = False
            ' After a teacher is set on a row with no lesson (intL 0) and GrdFlg 0, editing moves
            ' straight on to comboL over column 3 of the same row. In every other case focus
            ' returns to the grid when GrdFlg is 0.
            If Sentaku(SNo).CRLT(JNO).intL = 0 And GrdFlg = 0 And I = JNO Then
                comboL.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(3, JNO, False).Top
                comboL.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(3, JNO, False).Left
                comboL.Visible = True
                If Sentaku(SNo).CRLT(JNO).intL > 0 Then
                    comboL.SelectedIndex = Sentaku(SNo).CRLT(JNO).intL
                End If
                comboL.Focus()
            Else
                If GrdFlg = 0 Then grdSJyu.Focus()
                If I < grdSJyu.RowCount Then
                End If
            End If
            For I = 1 To grdSJyu.RowCount - 1
                grdSJyu.Item(0, I).Value = ""
            Next
            ' Try/Finally clears PreventDoublePainted even if painting throws, so later handlers
            ' are not locked out of repainting.
            If PreventDoublePainted = False Then
                PreventDoublePainted = True
                Try
                    sfrmPaintALLnMe(Me, False)
                    frmSJyugyo_Paint(Me)
                Finally
                    PreventDoublePainted = False
                End Try
            End If
        Catch ex As Exception
            MessageBox.Show(mdi2020.Instance, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every text change of ComboZ commits at once through ComboZ_Leave, subject to the same sFin
    ''' gate.
    ''' </summary>
    Private Sub ComboZ_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboZ.TextChanged

        If sFin = False Then Exit Sub
        ComboZ_Leave(ComboZ, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Unlike comboT, Escape here does not restore anything. Enter and Escape both commit the
    ''' current selection and mark the key handled.
    ''' </summary>
    Private Sub ComboZ_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ComboZ.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue
        Select Case KeyCode

            Case System.Windows.Forms.Keys.Enter
                KeyCode = 0
                ComboZ_Leave(ComboZ, New System.EventArgs())
            Case System.Windows.Forms.Keys.Escape
                KeyCode = 0
                ComboZ_Leave(ComboZ, New System.EventArgs())
            Case System.Windows.Forms.Keys.PageDown
                KeyCode = 39
            Case -32408
                KeyCode = -32410
        End Select
        If KeyCode = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The selected ComboZ text is written into slot 0 of JName, JName1 and JName2. With no
    ''' selection those slots keep their values, but SenPrepare and the repaint still run.
    ''' </summary>
    Private Sub ComboZ_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboZ.Leave

        If sFin = False Then
            Exit Sub
        End If
        If ComboZ.SelectedItem IsNot Nothing Then
            Sentaku(SNo).JName(0) = ComboZ.SelectedItem.ToString
            Sentaku(SNo).JName1(0) = ComboZ.SelectedItem.ToString
            Sentaku(SNo).JName2(0) = ComboZ.SelectedItem.ToString
        End If
        SenPrepare()
        If PreventDoublePainted = False Then
            PreventDoublePainted = True
            sfrmPaintALLnMe(Me, False)
            frmSJyugyo_Paint(Me)
            PreventDoublePainted = False
        End If
    End Sub

    ''' <summary>
    ''' Any exception raised while closing is swallowed.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        Try
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Finds the next entry with unset or out-of-range data and reports it by selecting it in
    ''' ComboS. The search starts just after SNo, wraps past gintSJyugyo and checks SNo last.
    ''' Example: with 5 entries and SNo 4, the order is 5, 1, 2, 3, then 4.
    ''' </summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click

        Dim I As Integer
        Dim Ik As Integer
        Dim I1 As Integer
        'ｴﾗｰのある科目を探す。
        'まず、後続科目
        For I = 2 To gintSJyugyo
            I1 = SNo + I - 1
            If I1 > gintSJyugyo Then I1 = I1 - gintSJyugyo
            ' An entry with no rows or no numMAX counts as an error before its rows are examined.
            If Sentaku(I1).intCRLTMAX <= 0 Or Sentaku(I1).numMAX <= 0 Then
                'エラー
                ComboS.SelectedIndex = I1
                Exit Sub
                'エラー発見
            End If
            ' Each row needs intC, intR, intL and intT between 1 and gintClass, gintRoom,
            ' gintLesson and gintTeach respectively. A zero means unset.
            For Ik = 1 To Sentaku(I1).intCRLTMAX
                If Sentaku(I1).CRLT(Ik).intC = 0 Or Sentaku(I1).CRLT(Ik).intC > gintClass Then
                    'エラー
                    ComboS.SelectedIndex = I1
                    Exit Sub
                End If
                If Sentaku(I1).CRLT(Ik).intR = 0 Or Sentaku(I1).CRLT(Ik).intR > gintRoom Then
                    'エラー
                    ComboS.SelectedIndex = I1
                    Exit Sub
                End If
                If Sentaku(I1).CRLT(Ik).intL = 0 Or Sentaku(I1).CRLT(Ik).intL > gintLesson Then
                    'エラー
                    ComboS.SelectedIndex = I1
                    Exit Sub
                End If
                If Sentaku(I1).CRLT(Ik).intT = 0 Or Sentaku(I1).CRLT(Ik).intT > gintTeach Then
                    'エラー
                    ComboS.SelectedIndex = I1
                    Exit Sub
                End If
            Next
            ' Any entry in DisabledJnums also stops the search on this entry.
            If Sentaku(I1).DisabledJnums IsNot Nothing AndAlso Sentaku(I1).DisabledJnums.Count > 0 Then
                'エラー
                ComboS.SelectedIndex = I1
                Exit Sub
            End If
        Next ' I
        ' The current entry is checked last, so the search lands on it only after every other
        ' entry has passed.
        I1 = SNo
        For Ik = 1 To Sentaku(I1).intCRLTMAX
            If Sentaku(I1).CRLT(Ik).intC = 0 Or Sentaku(I1).CRLT(Ik).intC > gintClass Then
                'エラー
                ComboS.SelectedIndex = I1
                Exit Sub
            End If
            If Sentaku(I1).CRLT(Ik).intR = 0 Or Sentaku(I1).CRLT(Ik).intR > gintRoom Then
                'エラー
                ComboS.SelectedIndex = I1
                Exit Sub
            End If
            If Sentaku(I1).CRLT(Ik).intL = 0 Or Sentaku(I1).CRLT(Ik).intL > gintLesson Then
                'エラー
                ComboS.SelectedIndex = I1
                Exit Sub
            End If
            If Sentaku(I1).CRLT(Ik).intT = 0 Or Sentaku(I1).CRLT(Ik).intT > gintTeach Then
                'エラー
                ComboS.SelectedIndex = I1
                Exit Sub
            End If
        Next
        If Sentaku(I1).DisabledJnums IsNot Nothing AndAlso Sentaku(I1).DisabledJnums.Count > 0 Then
            'エラー
            ComboS.SelectedIndex = I1
            Exit Sub
        End If
        ' Reached only when no entry failed. The message notes that lesson counts that are too low
        ' or too high are not checked here.
        MessageBox.Show(mdi2020.Instance, "未設定項目などのエラーは見つかりませんでした。授業時数の過少や超過など設定エラーはこのチェックでは発見できません。クラス別授業確認などで確認してください。", "未設定項目チェック")
        'エラーなし

    End Sub

    ''' <summary>
    ''' giJIDJS and giJIDSS are set before the modal frmJID opens, so the dialog can read them and
    ''' find the current entry.
    ''' </summary>
    Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click

        Try
            giJIDJS = 1
            giJIDSS = SNo
            frmJID.Instance.ShowDialog(mdi2020.Instance)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Restores the default layout. Width comes from fixed figures divided by GSngSysFntHRatio,
    ''' height from SentakYSize when that is positive, then fixed column widths are applied before
    ''' FandS.DGVColWidAdjust.
    ''' </summary>
    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click

        If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        End If
        Me.Width = CInt(7900 / 15 / GSngSysFntHRatio)
        If SentakYSize > 0 Then
            Me.Height = CInt(1 / 15 * SentakYSize)
        Else
            Me.Height = CInt(5700 / 15 / GSngSysFntHRatio)
        End If
        grdSJyu.Columns(0).Visible = False
        grdSJyu.Columns(1).Width = 66
        grdSJyu.Columns(2).Width = 72
        grdSJyu.Columns(3).Width = 72
        grdSJyu.Columns(4).Width = 60
        grdSJyu.Columns(5).Width = 60
        grdSJyu.Columns(6).Width = 31
        For I As Integer = 8 To 39
            grdSJyu.Columns(I).Width = 23
        Next
        FandS.DGVColWidAdjust(grdSJyu)

    End Sub
    ''' <summary>
    ''' Re-entry guard for Command3_Click, set for the whole handler.
    ''' </summary>
    Private qw As Boolean

    ''' <summary>
    ''' The button's Tag picks the action: 0 rename, 1 new, 2 delete, 3 copy, 4 paste, 5 move.
    ''' AllSJ_PrepareAI runs after each of them.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_0.Click, _Command3_1.Click, _Command3_2.Click, _Command3_3.Click, _Command3_4.Click, _Command3_5.Click

        Dim index As Integer = CInt(eventSender.Tag)
        If qw = True Then Exit Sub
        qw = True

        Dim i As Integer
        Dim i1 As Integer
        ' With no current entry, a rename becomes a new-entry command. Example: with 0 entries,
        ' clicking rename creates entry 1.
        If SNo < 1 And index = 0 Then SNo = 1 : index = 1
        SelSentaku = SNo
        Select Case index
            Case 0
                TesuCNT = TesuCNT + 1
                ItteCount += 1
                gintUpdateFlg = 1
                sItteS((SNo))
                ' The names and numMAX are handed to frmSName through globals. gintSNameSFlg is 1
                ' here and 0 for a new entry.
                gstrSNAME = VB.Trim(Sentaku(SNo).strName)
                gstrSNAME1 = VB.Trim(Sentaku(SNo).strName1)
                gstrSNAME2 = VB.Trim(Sentaku(SNo).strName2)
                gintSTANI = Sentaku(SNo).numMAX
                gintSNameSS = SNo
                gintSNameSFlg = 1
                frmSName.Instance.ShowDialog(mdi2020.Instance)
            Case 1                    '新規
                TesuCNT = TesuCNT + 1
                ItteCount += 1
                gintUpdateFlg = 1
                ' The snapshot is taken under the new entry's number before the count grows. The
                ' array is then resized to one slot past the last entry. Example: 3 entries gives
                ' new entry 4 and bounds 0 to 5.
                sItteS((gintSJyugyo + 1))
                gintSJyugyo = gintSJyugyo + 1
                SNo = gintSJyugyo
                ReDim Preserve Sentaku(gintSJyugyo + 1)
                Sentaku(0).strName = ""
                Sentaku(0).strName1 = ""
                Sentaku(0).strName2 = ""
                Sentaku(gintSJyugyo) = New TblAllJYUGYO(True)
                Sentaku(gintSJyugyo).intNum = gintSJyugyo
                ' The default option table is cloned, so the new entry gets its own array object
                ' rather than sharing gintKihon.iNM.
                Sentaku(gintSJyugyo).iOPT = CType(gintKihon.iNM.Clone, Integer(,))
                Sentaku(gintSJyugyo).strName = "選択" & gintSJyugyo
                Sentaku(gintSJyugyo).strName1 = "選択" & gintSJyugyo
                Sentaku(gintSJyugyo).strName2 = "選択" & gintSJyugyo
                Sentaku(gintSJyugyo).JName(0) = ""
                Sentaku(gintSJyugyo).JName1(0) = ""
                Sentaku(gintSJyugyo).JName2(0) = ""
                ' A new entry starts with numMAX 1 and a single intNKJH slot filled in: intHOPT
                ' 30, intJnum 1, intKnum 1.
                Sentaku(gintSJyugyo).numMAX = 1
                Sentaku(gintSJyugyo).JName(1) = ""
                Sentaku(gintSJyugyo).JName1(1) = ""
                Sentaku(gintSJyugyo).JName2(1) = ""
                Sentaku(gintSJyugyo).intNKJH(1).intHOPT = 30
                Sentaku(gintSJyugyo).intNKJH(1).intJnum = 1
                Sentaku(gintSJyugyo).intNKJH(1).intKnum = 1
                ' The name is inserted at position gintSJyugyo, keeping ComboS positions equal to
                ' entry numbers.
                ComboS.Items.Insert((gintSJyugyo), VB.Trim(Sentaku(gintSJyugyo).strName))

                ComboS.SelectedIndex = gintSJyugyo
                gstrSNAME = VB.Trim(Sentaku(gintSJyugyo).strName)
                gstrSNAME1 = VB.Trim(Sentaku(gintSJyugyo).strName1)
                gstrSNAME2 = VB.Trim(Sentaku(gintSJyugyo).strName2)
                ' gintSTANI falls back to 4 when it lies outside 1 to 32.
                If gintSTANI <= 0 Or gintSTANI > 32 Then gintSTANI = 4
                gintSNameSS = gintSJyugyo
                gintSNameSFlg = 0
                frmSName.Instance.ShowDialog(mdi2020.Instance)
                ' SNo is set again after the dialog in case the dialog changed it.
                SNo = gintSJyugyo
            Case 2 '削除
                ' The count before deletion is passed to ReNumSJyugyo. SNo is then clamped to the
                ' new count if it fell out of range.
                i = gintSJyugyo
                FrmSDelNew.Instance.ShowDialog(mdi2020.Instance)
                ReNumSJyugyo(i)
                SentakuCHG()
                If SNo > gintSJyugyo Or SNo < 0 Then SNo = gintSJyugyo
                ComboS.SelectedIndex = SNo
                grdSJyu.RowCount = 1
                grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2
                sfrmPaintALLnMe(Me, False)
            Case 3 'クローン
                If gintSJyugyo > 0 And SNo > 0 And SNo <= gintSJyugyo Then
                    ' Copy keeps a clone of the whole entry in wkSENTAKU and enables the paste
                    ' button.
                    wkSENTAKU = tblGoudoClones(Sentaku(SNo))
                    _Command3_4.Enabled = True
                End If
            Case 4 'ペースト
                If gintSJyugyo > 0 And SNo > 0 And SNo <= gintSJyugyo Then
                    TesuCNT = TesuCNT + 1
                    ItteCount += 1
                    gintUpdateFlg = 1
                    sItteS((SNo))
                    ' Paste clones only CRLT rows 0 to 50 and intCRLTMAX into the current entry.
                    ' Names, numMAX and other fields stay as they were.
                    For i = 0 To 50
                        Sentaku(SNo).CRLT(i) = wkSENTAKU.CRLT(i).Clones
                    Next
                    Sentaku(SNo).intCRLTMAX = wkSENTAKU.intCRLTMAX

                    ComboN.Enabled = False
                    ComboN.SelectedIndex = Sentaku(SNo).numMAX
                    ComboN.Enabled = True
                    grdSJyu.RowCount = 1
                    grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2
                    For i = 1 To grdSJyu.RowCount - 1
                        grdSJyu.Item(0, i).Value = ""
                    Next
                    If 1 < grdSJyu.RowCount Then
                    End If

                End If
                sfrmPaintALLnMe(Me, False)
            Case 5 '移動
                ' Move reuses frmSSelect with its title, description and action button retitled
                ' for choosing the target entry.
                frmSSelect.Instance.TitleText = "選択合同展開ＴＴ授業の選択"
                frmSSelect.Instance.LabelDescription.Text = "移動先の選択合同展開ＴＴ授業をダブルクリックするかチェックをつけて移動ボタンをクリックしてください。背景がピンク色の選択・合同・展開・ＴＴ授業は未設定などのエラーがあります。設定内容を修正してください。"

                frmSSelect.Instance._comSenPrn3_0.Text = "移動"
                frmSSelect.Instance.ShowDialog(mdi2020.Instance)
        End Select

        ' Whatever the action, the first cell of the first data row is selected when the grid has
        ' one.
        If grdSJyu.RowCount > 1 Then grdSJyu.Item(1, 1).Selected = True

        Call AllSJ_PrepareAI()

        qw = False

    End Sub
    Private qx As Boolean

    ''' <summary>
    ''' Steps to the next (Tag 0) or previous (Tag 1) entry. Any open cell editor is hidden and
    ''' committed first, while sFin is still True. sFin stays False during the switch so the
    ''' sFin-gated handlers do nothing, and every exit path restores both sFin and qx.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command4_1.Click, _Command4_0.Click

        Dim index As Integer = CInt(eventSender.Tag)
        If SNo < 1 Then MessageBox.Show(mdi2020.Instance, "[新規]ボタンをクリックして、選択科目を登録して下さい", "選択科目が存在しません") : Exit Sub
        If qx = True Then Exit Sub
        qx = True
        If comboC.Visible = True Then comboC.Hide() : Call comboC_Leave(comboC, New System.EventArgs())
        If comboL.Visible = True Then comboL.Hide() : Call ComboL_Leave(comboL, New System.EventArgs())
        If comboR.Visible = True Then comboR.Hide() : Call comboR_Leave(comboR, New System.EventArgs())
        If comboT.Visible = True Then comboT.Hide() : Call comboT_Leave(comboT, New System.EventArgs())
        If TextName.Visible = True Then TextName.Hide() : Call TextName_Leave(TextName, New System.EventArgs())
        If TxtintG.Visible = True Then TxtintG_Leave(TxtintG, New System.EventArgs())

        sFin = False
        Select Case index
            Case 0
                If SNo < gintSJyugyo Then
                    SNo = SNo + 1
                    ComboS.SelectedIndex = SNo
                    ComboN.Enabled = False
                    ComboN.SelectedIndex = Sentaku(SNo).numMAX
                    ComboN.Enabled = True
                Else
                    ' Past the last entry, Yes creates a new entry via Command3_Click, No wraps to
                    ' entry 1, and Cancel leaves everything as it was.
                    Select Case MessageBox.Show(mdi2020.Instance, "次はありません。新しい選択科目を登録しますか？" & vbCrLf & "「はい」で新規登録、「いいえ」で先頭へ移動します。", "次の選択科目", MessageBoxButtons.YesNoCancel)
                        Case System.Windows.Forms.DialogResult.Yes
                            Call Command3_Click(_Command3_1, New System.EventArgs())
                            qx = False
                            sFin = True
                            Exit Sub
                        Case System.Windows.Forms.DialogResult.Cancel
                            qx = False
                            sFin = True
                            Exit Sub
                        Case System.Windows.Forms.DialogResult.No
                            If gintSJyugyo > 0 Then
                                SNo = 1
                                ComboS.SelectedIndex = SNo
                                ComboN.Enabled = False
                                ComboN.SelectedIndex = Sentaku(SNo).numMAX
                                ComboN.Enabled = True

                            End If
                    End Select
                End If
            Case 1
                If SNo > 1 Then
                    SNo = SNo - 1
                    ComboS.SelectedIndex = SNo
                    ComboN.Enabled = False
                    ComboN.SelectedIndex = Sentaku(SNo).numMAX
                    ComboN.Enabled = True
                Else
                    ' Before the first entry, OK wraps to the last entry.
                    Select Case MessageBox.Show(mdi2020.Instance, "前はありません。末尾に移動しますか？", "前の選択科目", MessageBoxButtons.OKCancel)
                        Case System.Windows.Forms.DialogResult.OK
                            SNo = gintSJyugyo
                            ComboS.SelectedIndex = SNo
                            ComboN.SelectedIndex = Sentaku(SNo).numMAX
                        Case System.Windows.Forms.DialogResult.Cancel
                            qx = False
                            sFin = True
                            Exit Sub
                    End Select
                End If
        End Select
        ' The grid is rebuilt for the new SNo and painted directly.
        grdSJyu.RowCount = 1
        grdSJyu.RowCount = Sentaku(SNo).intCRLTMAX + 2
        frmSJyugyo_Paint(Me)
        If grdSJyu.RowCount > 1 Then grdSJyu.Item(1, 1).Selected = True
        sFin = True
        qx = False
    End Sub

    ''' <summary>
    ''' frmMark is shown modeless, so this form stays usable while it is open.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        'マークの大きさを設定します

        frmMark.Instance.Show()

    End Sub
    ''' <summary>
    ''' Re-entry guard for Command6_Click.
    ''' </summary>
    Private qy As Boolean

    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click

        If qy = True Then Exit Sub
        ' Nothing runs while gintDAME is positive. The same check guards Command7_Click.
        If gintDAME > 0 Then Exit Sub
        qy = True
        sItteModosi((True))
        qy = False
    End Sub
    ''' <summary>
    ''' Re-entry guard for Command7_Click, which calls sItteModosiUndo where Command6_Click calls
    ''' sItteModosi.
    ''' </summary>
    Private qz As Boolean

    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click

        If qz = True Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        qz = True
        sItteModosiUndo((True))
        qz = False
    End Sub

    ''' <summary>
    ''' After frmSSort reorders the entries, SNo moves to the entry whose intNum equals the old SNo,
    ''' so the same entry stays current. Example: SNo 2 sorted to position 5 gives SNo 5. Numbering,
    ''' lists, grid and painting are then rebuilt in order.
    ''' </summary>
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        Dim I As Integer

        frmSSort.Instance.ShowDialog(mdi2020.Instance)

        For I = 1 To gintSJyugyo
            If Sentaku(I).intNum = SNo Then SNo = I : Exit For
        Next
        ReNumSJyugyo(gintSJyugyo)
        SentakuCHG()
        sJSSETALL((False))
        grdSJyu_ALL()
        If PreventDoublePainted = False Then
            PreventDoublePainted = True
            sfrmPaintALLnMe(Me, False)
            frmSJyugyo_Paint(Me)
            PreventDoublePainted = False
        End If
    End Sub

    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        Dim x As Integer

        ' The undo snapshot and counters run only when x differs from the stored colour after
        ' comColorSetl. gintUpdateFlg is not set here.
        x = Sentaku(SNo).lngColor
        colorSet.comColorSetl(x)
        If x <> Sentaku(SNo).lngColor Then
            TesuCNT = TesuCNT + 1
            ItteCount += 1
            sItteS((SNo))
            Sentaku(SNo).lngColor = x
        End If
        If Sentaku(SNo).lngColor = 0 Then
        Else
        End If
        If PreventDoublePainted = False Then
            PreventDoublePainted = True
            sfrmPaintALLnMe(Me, False)
            frmSJyugyo_Paint(Me)
            PreventDoublePainted = False
        End If

    End Sub
    ''' <summary>
    ''' A click on the form's background hands focus to the grid.
    ''' </summary>
    Private Sub frmSJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Click

        grdSJyu.Focus()
    End Sub

    ''' <summary>
    ''' Blanks column 0 of the grid and repaints directly, without the PreventDoublePainted guard.
    ''' </summary>
    Public Sub frmSJyugyo_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick

        Dim I As Integer

        For I = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, I).Value = ""
        Next
        frmSJyugyo_Paint(Me)
    End Sub

End Class
