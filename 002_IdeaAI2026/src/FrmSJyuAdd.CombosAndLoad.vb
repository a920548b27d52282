' Handles the edit controls of a selection-lesson table: a count list, per-row room and teacher
' drop-downs, a source-selection list, a subject list, and the form's load, close and mouse
' events. Most handlers edit the shared working copy wkSENTAKU, set isEdited, empty column 0 of
' the grid rows and then repaint through sfrmPaintALLnMe and FrmSJyuAdd_Paint under the
' PreventDoublePainted guard. Handlers that check sFin do nothing until FrmSJyuAdd_Load has filled
' the lists and set it, so events raised during setup are ignored. The count, room, teacher and
' subject KeyUp handlers turn Return and Escape into a call to the matching Leave handler, and the
' first three restore the stored value on Escape, so both keys end editing the same way.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmSJyuAdd
    Inherits System.Windows.Forms.Form

#Region "選択授業イベント群"

    ''' <summary>
    ''' Return commits the typed or chosen count through ComboN_Leave. Escape puts the selection
    ''' back to the current count and then commits, which leaves the count as it was. Setting
    ''' KeyCode to 0 marks the key as handled.
    ''' </summary>
    Private Sub ComboN_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ComboN.KeyUp
        Dim KeyCode As Integer = e.KeyValue

        If KeyCode = System.Windows.Forms.Keys.Return Then
            KeyCode = 0
            ComboN_Leave(ComboN, New System.EventArgs())
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Disabling the list makes ComboN_SelectedIndexChanged return at its Enabled check, so
            ' restoring the index does not rerun the update; ComboN_Leave then applies it once.
            ComboN.Enabled = False
            ComboN.SelectedIndex = wkSENTAKU.numMAX
            ComboN.Enabled = True 'キーダウンを再始動
            KeyCode = 0
            ComboN_Leave(ComboN, New System.EventArgs())
        End If

        If KeyCode = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Set while ComboN_SelectedIndexChanged runs, so selection changes raised from inside it
    ''' return at once; it is cleared after the Try, so it is reset even when an exception is
    ''' caught.
    ''' </summary>
    Private hx As Boolean
    ''' <summary>
    ''' Applies a new lesson count from ComboN. Item k of the list holds count k (item 0 is 未設定,
    ''' items 1 to 32 the numbers), so SelectedIndex is used directly as the new count X.
    ''' </summary>
    Private Sub ComboN_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboN.SelectedIndexChanged

        If sFin = False Then Exit Sub

        Dim CRLT As Integer
        Dim i As Integer
        Dim j As Integer
        Dim S As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim p As Integer
        Dim Dnum As Integer
        Dim HNum As Integer
        Dim wkflgE As Boolean
        wkflgE = True

        If ComboN.Enabled = False Then Exit Sub
        If hx Then Exit Sub

        hx = True
        Try

            ' Runs when the list position differs from the stored count or text was typed. With an
            ' empty text and the same index nothing changes, and Y and X stay 0, so the later
            ' shrink step is skipped.
            If ComboN.SelectedIndex <> wkSENTAKU.numMAX _
            Or ComboN.Text <> "" _
                Then
                isEdited = True

                ' wkflgE stays True only when no row has ○ at any position up to the old count; in
                ' that case every kept position is marked again below, not only the added ones.
                For CRLT = 1 To wkSENTAKU.intCRLTMAX
                    For i = 1 To wkSENTAKU.numMAX
                        If wkSENTAKU.CRLT(CRLT).jFlg(i - 1) = "○"c Then
                            wkflgE = False
                            Exit For
                        End If
                    Next i
                    If wkflgE = False Then Exit For
                Next CRLT
                ' Typed text (SelectedIndex -1) is narrowed to half-width with the Japanese locale
                ' before Val, so full-width "１２" becomes 12; the result is clamped to
                ' 0..Limit_of_TANISU.
                If ComboN.SelectedIndex = -1 And ComboN.Text <> "" Then
                    j = Val(StrConv(ComboN.Text, vbNarrow, 1041))
                    If j <= 0 Then j = 0
                    If j > Limit_of_TANISU Then j = Limit_of_TANISU
                    X = j
                Else
                    X = ComboN.SelectedIndex
                End If

                ' When the count shrinks, each dropped position gives its iOPT cell back the value
                ' from gintKihon.iNM, using the day and period indexes stored for that position
                ' before they are zeroed below.
                If wkSENTAKU.numMAX > X Then
                    For j = X + 1 To wkSENTAKU.numMAX
                        Dnum = wkSENTAKU.intDnum(j)
                        HNum = wkSENTAKU.intHnum(j)
                        wkSENTAKU.iOPT(Dnum, HNum) = gintKihon.iNM(Dnum, HNum)
                    Next j
                End If

                ' Y keeps the old count so the loop can tell kept, added and dropped positions
                ' apart.
                Y = wkSENTAKU.numMAX
                wkSENTAKU.numMAX = X
                ' The loop covers all 32 positions, matching grid columns 8 to 39. Comparisons
                ' yield -1 for True, so -30 * (j <= X) gives 30 inside the new count and 0 beyond
                ' it.
                For j = 1 To 32
                    If j <= X And wkSENTAKU.intNKJH(j).intHOPT = 0 Then
                        wkSENTAKU.intNKJH(j).intHOPT = 30
                    ElseIf Y < X And j > Y Then
                        wkSENTAKU.intNKJH(j).intHOPT = -30 * (j <= X)
                        wkSENTAKU.intDnum(j) = 0
                        wkSENTAKU.intHnum(j) = 0
                    Else
                        ' Kept positions keep their value; positions past the new count become 0.
                        wkSENTAKU.intNKJH(j).intHOPT = -wkSENTAKU.intNKJH(j).intHOPT * (j <= X)
                    End If

                    For CRLT = 1 To wkSENTAKU.intCRLTMAX
                        If j <= X Then
                            ' Not (j <= Y AndAlso Y <= X) is true for a position past the old
                            ' count or whenever the count shrinks. Example: Y=3, X=5 marks
                            ' positions 4 and 5 on every row and leaves 1 to 3 as they are, unless
                            ' wkflgE is True.
                            If Not (j <= Y AndAlso Y <= X) OrElse wkflgE Then
                                '追加したセルの追加
                                Mid(wkSENTAKU.CRLT(CRLT).jFlg, j, 1) = "○"
                            End If
                            ' At the last position, 31 or 32 is reset to 30. For 32 the walk goes
                            ' back toward position 1, resetting each 31 or 32 to 30 and skipping
                            ' values of 0 or less, and stops at the first other positive value.
                            If j = X Then
                                Select Case wkSENTAKU.intNKJH(j).intHOPT
                                    Case 31
                                        wkSENTAKU.intNKJH(j).intHOPT = 30
                                    Case 32
                                        wkSENTAKU.intNKJH(j).intHOPT = 30
                                        For p = j To 1 Step -1
                                            If p > 0 AndAlso wkSENTAKU.intNKJH(p).intHOPT > 0 Then
                                                Select Case wkSENTAKU.intNKJH(p).intHOPT
                                                    Case 31
                                                        wkSENTAKU.intNKJH(p).intHOPT = 30
                                                    Case 32
                                                        wkSENTAKU.intNKJH(p).intHOPT = 30
                                                    Case Else
                                                        Exit For
                                                End Select
                                            End If
                                        Next p
                                End Select
                            Else
                                'そのまま
                            End If
                        Else
                            ' Positions past the new count are blanked with a full-width space,
                            ' and their Jnum and Knum are zeroed.
                            Mid(wkSENTAKU.CRLT(CRLT).jFlg, j, 1) = "　"
                            wkSENTAKU.intNKJH(j).intJnum = 0
                            wkSENTAKU.intNKJH(j).intKnum = 0
                        End If
                    Next CRLT
                    ' Multiplying by -(j <= X) keeps the value inside the new count and zeroes it
                    ' beyond. Jnum and Knum left at 0 default to the position number itself
                    ' (position 4 gets 4), while positions past the count stay 0.
                    wkSENTAKU.intDnum(j) = -wkSENTAKU.intDnum(j) * (j <= X)
                    wkSENTAKU.intHnum(j) = -wkSENTAKU.intHnum(j) * (j <= X)
                    If wkSENTAKU.intNKJH(j).intJnum = 0 Then wkSENTAKU.intNKJH(j).intJnum = -j * (j <= X)
                    If wkSENTAKU.intNKJH(j).intKnum = 0 Then wkSENTAKU.intNKJH(j).intKnum = -j * (j <= X)
                Next j

                ' Column 0 is hidden (see FrmSJyuAdd_Load); it is emptied on every data row after
                ' each edit, before repainting.
                For j = 1 To grdSJyu.RowCount - 1
                    If j < grdSJyu.RowCount Then
                    End If
                    grdSJyu(0, j).Value = ""

                Next j

                If p < grdSJyu.RowCount Then
                End If

            End If

            ' Only a shrink (old count Y above new count X) calls sJSSETALL(False).
            If Y > X Then
                sJSSETALL(False)
            End If

            ' PreventDoublePainted stays True across both paint calls, so a paint raised from
            ' within them does not start another full repaint.
            If PreventDoublePainted = False Then
                PreventDoublePainted = True
                Call sfrmPaintALLnMe(Me, False)
                Call FrmSJyuAdd_Paint(Me)
                PreventDoublePainted = False
            End If

        Catch ex As Exception
        End Try
        hx = False

    End Sub

    ''' <summary>
    ''' Applies the same count update as ComboN_SelectedIndexChanged, but without the hx and Enabled
    ''' guards, the wkflgE check and the 31/32 reset at the last position. A kept position is marked
    ''' with ○ only when it lies past the old count or the count shrank. It has no Handles clause
    ''' and is called from ComboN_KeyUp.
    ''' </summary>
    Private Sub ComboN_Leave(sender As Object, e As System.EventArgs)
        If sFin = False Then Exit Sub

        Dim KeyCode As Integer
        Dim i As Integer
        Dim j As Integer
        Dim S As Integer
        Dim CRLT As Integer
        Dim DNLH As Integer
        Dim HNLH As Integer
        Dim p As Integer
        Dim Y As Integer
        Dim Dnum As Integer
        Dim HNum As Integer

        If ComboN.SelectedIndex <> wkSENTAKU.numMAX _
        Or ComboN.Text <> "" _
        Then
            isEdited = True

            If ComboN.SelectedIndex = -1 And ComboN.Text <> "" Then
                j = Val(StrConv(ComboN.Text, vbNarrow, 1041))
                If j <= 0 Then j = 0
                If j > Limit_of_TANISU Then j = Limit_of_TANISU
                S = j
            Else
                S = ComboN.SelectedIndex
            End If

            If wkSENTAKU.numMAX > S Then
                For i = S + 1 To wkSENTAKU.numMAX
                    Dnum = wkSENTAKU.intDnum(i)
                    HNum = wkSENTAKU.intHnum(i)
                    wkSENTAKU.iOPT(Dnum, HNum) = gintKihon.iNM(Dnum, HNum)
                Next i
            End If

            Y = wkSENTAKU.numMAX
            wkSENTAKU.numMAX = S
            For i = 1 To 32
                If i <= S And wkSENTAKU.intNKJH(i).intHOPT = 0 Then
                    wkSENTAKU.intNKJH(i).intHOPT = 30
                ElseIf Y < S And i > Y Then
                    wkSENTAKU.intNKJH(i).intHOPT = -30 * (i <= S)
                    wkSENTAKU.intDnum(i) = 0
                    wkSENTAKU.intHnum(i) = 0
                Else
                    wkSENTAKU.intNKJH(i).intHOPT = -wkSENTAKU.intNKJH(i).intHOPT * (i <= S)
                End If

                For CRLT = 1 To wkSENTAKU.intCRLTMAX
                    If i <= S Then
                        If i > Y Or Y > S Then
                            '追加したセルの追加
                            Mid(wkSENTAKU.CRLT(CRLT).jFlg, i, 1) = "○"
                        End If
                    Else
                        Mid(wkSENTAKU.CRLT(CRLT).jFlg, i, 1) = "　"
                        wkSENTAKU.intNKJH(i).intJnum = 0
                        wkSENTAKU.intNKJH(i).intKnum = 0
                    End If
                Next CRLT
                wkSENTAKU.intDnum(i) = -wkSENTAKU.intDnum(i) * (i <= S)
                wkSENTAKU.intHnum(i) = -wkSENTAKU.intHnum(i) * (i <= S)
                If wkSENTAKU.intNKJH(i).intJnum = 0 Then wkSENTAKU.intNKJH(i).intJnum = -i * (i <= S)
                If wkSENTAKU.intNKJH(i).intKnum = 0 Then wkSENTAKU.intNKJH(i).intKnum = -i * (i <= S)
            Next i

            For i = 1 To grdSJyu.RowCount - 1
                If i < grdSJyu.RowCount Then
                End If
                grdSJyu(0, i).Value = ""
            Next i

            If p < grdSJyu.RowCount Then
            End If

        End If


        If Y > S Then '時数が減ったとき変更セルをクリアする処理を追加
            sJSSETALL(False)
        End If

        If PreventDoublePainted = False Then
            PreventDoublePainted = True
            Call sfrmPaintALLnMe(Me, False)
            Call FrmSJyuAdd_Paint(Me)
            PreventDoublePainted = False
        End If

    End Sub

    ''' <summary>
    ''' Escape restores the row's stored room index, so comboR_Leave finds no change and only hides
    ''' the list and returns focus to the grid.
    ''' </summary>
    Private Sub comboR_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles comboR.KeyUp
        Dim KeyCode As Integer = e.KeyValue

        If KeyCode = System.Windows.Forms.Keys.Return Then
            KeyCode = 0
            comboR_Leave(comboR, New System.EventArgs())

        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            comboR.SelectedIndex = wkSENTAKU.CRLT(JNO).intR
            KeyCode = 0
            comboR_Leave(comboR, New System.EventArgs())
        End If

        If KeyCode = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Commits the room chosen in the drop-down for row JNO into intR and column 5 (教室).
    ''' </summary>
    Private Sub comboR_Leave(sender As Object, e As System.EventArgs) Handles comboR.Leave
        If sFin = False Then Exit Sub

        Dim CRLT As Integer
        Dim j As Integer
        Dim i As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim S As Integer
        Dim wkflgE As String

        Try
            If comboR.SelectedIndex <> wkSENTAKU.CRLT(JNO).intR Then
                isEdited = True

                ' sSchangeOnlyAdd receives both the stored index and the new one, so it is called
                ' before intR is overwritten below.
                Call sSchangeOnlyAdd(wkSENTAKU, 2, wkSENTAKU.CRLT(JNO).intR, comboR.SelectedIndex, JNO)

                ' Choosing a value on the trailing row past the last one grows the row count. The
                ' loop starts after the old last row and marks every lesson position on each row up
                ' to JNO.
                If JNO > wkSENTAKU.intCRLTMAX Then
                    X = wkSENTAKU.intCRLTMAX
                    wkSENTAKU.intCRLTMAX = JNO
                    For S = X + 1 To wkSENTAKU.intCRLTMAX
                        For j = 1 To wkSENTAKU.numMAX
                            Mid(wkSENTAKU.CRLT(S).jFlg, j, 1) = "○"
                        Next j
                    Next S
                End If

                '制約一括変更
                If comboR.SelectedIndex >= 0 Then
                    wkSENTAKU.CRLT(JNO).intR = comboR.SelectedIndex
                    If JNO < grdSJyu.RowCount Then
                    End If
                    grdSJyu(5, JNO).Value = Trim(CMBGetItemString(comboR, comboR.SelectedIndex))
                End If
            End If

            ' The list is hidden and focus returned to the grid whether or not the value changed.
            comboR.Visible = False
            grdSJyu.Focus()

            For i = 1 To grdSJyu.RowCount - 1
                grdSJyu(0, i).Value = ""
            Next i

            'EDIT:050608Q 表の表示更新処理追加
            If PreventDoublePainted = False Then
                PreventDoublePainted = True
                Call sfrmPaintALLnMe(Me, False)
                Call FrmSJyuAdd_Paint(Me)
                PreventDoublePainted = False
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the working copy with a clone of an existing entry after a Yes confirmation. wkSNo
    ''' holds the current index, so a refused or unchanged choice can be put back.
    ''' </summary>
    Private Sub ComboS_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboS.SelectedIndexChanged
        '選択授業変更

        If sFin = False Then Exit Sub

        Dim X As Integer
        Dim wkSNo As Integer

        If ComboS.Enabled = False Then Exit Sub
        wkSNo = SNo

        For X = 1 To grdSJyu.RowCount - 1
            grdSJyu(0, X).Value = ""
        Next X

        If ComboS.SelectedIndex <> wkSNo AndAlso MessageBox.Show(mdi2020.Instance, "表の内容をすべて削除し、既存の選択授業から設定内容をコピーしますか？", "選択授業の参照確認", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            isEdited = True

            SNo = ComboS.SelectedIndex
            wkSENTAKU = Define.Sentaku(SNo).Clones()
            Call AllSJ_PrepareAI()

            ' Setting RowCount to 1 first drops all data rows. The new count is one hidden title
            ' row, intCRLTMAX data rows and one trailing empty row, so 3 data rows give 5.
            grdSJyu.RowCount = 1
            grdSJyu.RowCount = wkSENTAKU.intCRLTMAX + 2
            ' The copied day and period indexes are cleared; Math.Max(Length, 0) equals Length.
            System.Array.Clear(wkSENTAKU.intDnum, 0, System.Math.Max(wkSENTAKU.intDnum.Length, 0))
            System.Array.Clear(wkSENTAKU.intHnum, 0, System.Math.Max(wkSENTAKU.intHnum.Length, 0))
            System.Array.Clear(wkSENTAKU.WK_Dnum, 0, System.Math.Max(wkSENTAKU.WK_Dnum.Length, 0))
            System.Array.Clear(wkSENTAKU.WK_Hnum, 0, System.Math.Max(wkSENTAKU.WK_Hnum.Length, 0))

            For X = 1 To grdSJyu.RowCount - 1
                grdSJyu(0, X).Value = ""
            Next X

            Call FrmSJyuAdd_Paint(Me)

            ComboS.Text = wkSENTAKU.strName
        Else
            ' Disabling first makes this handler return at its Enabled check when the index is set
            ' back.
            ComboS.Enabled = False
            ComboS.SelectedIndex = wkSNo
            ComboS.Enabled = True
        End If

        grdSJyu.Focus()

        ' Selects the first data cell of column 1 when a data row exists.
        If grdSJyu.RowCount > 1 Then grdSJyu(1, 1).Selected = True

    End Sub

    ''' <summary>
    ''' Return clears the active control and refocuses ComboS, which raises ComboS_Leave and stores
    ''' the typed name. Escape sets the index back to SNo and stores the name through ComboS_Leave.
    ''' </summary>
    Private Sub ComboS_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ComboS.KeyUp
        Dim KeyCode As Integer = e.KeyValue

        If KeyCode = System.Windows.Forms.Keys.Return Then
            KeyCode = 0
            Me.ActiveControl = Nothing
            ComboS.Focus()
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            ComboS.SelectedIndex = SNo
            KeyCode = 0
            ComboS_Leave(ComboS, New System.EventArgs())
        ElseIf KeyCode = Keys.PageDown Then '選択授業とコンボボックスだけ '＞キーは別で処理
            KeyCode = Keys.Right
        ElseIf KeyCode = -32408 Then '選択授業とコンボボックスだけ '＞キーは別で処理
            KeyCode = -32410
        End If

        If KeyCode = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the edited name text in wkSENTAKU.strName. It returns while ComboS is disabled, as
    ''' during the revert in ComboS_SelectedIndexChanged.
    ''' </summary>
    Private Sub ComboS_Leave(sender As Object, e As System.EventArgs) Handles ComboS.Leave
        If sFin = False Then Exit Sub

        If ComboS.Enabled = False Then Exit Sub

        If ComboS.Text <> "" Then
            '半角カンマ除去
            ComboS.Text = ComboS.Text.Replace(",", "")
        End If

        wkSENTAKU.strName = ComboS.Text

        isEdited = True

    End Sub

    ''' <summary>
    ''' Escape restores the row's stored teacher index, so comboT_Leave only closes the list, as in
    ''' comboR_KeyUp.
    ''' </summary>
    Private Sub comboT_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles comboT.KeyUp
        Dim KeyCode As Integer = e.KeyValue

        If KeyCode = System.Windows.Forms.Keys.Return Then
            KeyCode = 0
            comboT_Leave(comboT, New System.EventArgs())

        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            comboT.SelectedIndex = wkSENTAKU.CRLT(JNO).intT
            KeyCode = 0
            comboT_Leave(comboT, New System.EventArgs())
        End If

        If KeyCode = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Commits the teacher for row JNO into intT and column 2 (先生), then either opens the subject
    ''' list on the same row or returns focus to the grid.
    ''' </summary>
    Private Sub comboT_Leave(sender As Object, e As System.EventArgs) Handles comboT.Leave

        If sFin = False Then Exit Sub

        Dim CRLT As Integer
        Dim DNLH As Integer
        Dim HNLH As Integer
        Dim i As Integer
        Dim j As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim S As Integer

        Try
            If comboT.SelectedIndex <> wkSENTAKU.CRLT(JNO).intT Then
                isEdited = True

                ' sSchangeOnlyAdd gets the old and new index before intT changes, as with the room
                ' list. Growing past intCRLTMAX marks every position of each new row with ○.
                Call sSchangeOnlyAdd(wkSENTAKU, 4, wkSENTAKU.CRLT(JNO).intT, comboT.SelectedIndex, JNO)

                If JNO > wkSENTAKU.intCRLTMAX Then
                    Y = wkSENTAKU.intCRLTMAX
                    wkSENTAKU.intCRLTMAX = JNO
                    For S = Y + 1 To wkSENTAKU.intCRLTMAX
                        For j = 1 To wkSENTAKU.numMAX
                            Mid(wkSENTAKU.CRLT(S).jFlg, j, 1) = "○"
                        Next j
                    Next S
                End If

                '制約一括変更
                If comboT.SelectedIndex >= 0 Then
                    wkSENTAKU.CRLT(JNO).intT = comboT.SelectedIndex
                    If JNO < grdSJyu.RowCount Then
                        ' DNLH records that a teacher was just set on this row. Together with an
                        ' unset subject, it moves entry straight to the subject combo over column
                        ' 3 of the same row, starting at 未設定; not when a click left the list
                        ' (the click moves the current row).
                        DNLH = JNO
                    End If
                    grdSJyu(2, JNO).Value = Trim(CMBGetItemString(comboT, comboT.SelectedIndex))
                End If
            End If

            comboT.Visible = False
            If wkSENTAKU.CRLT(JNO).intL = 0 And GrdFlg = 0 And DNLH = JNO And MouseButtons = MouseButtons.None Then
                ' The cell rectangle is relative to the grid, so the grid's Top and Left are added
                ' to place comboL over column 3 of row JNO.
                comboL.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(CInt(3), JNO, False).Top
                comboL.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(CInt(3), JNO, False).Left
                comboL.Visible = True
                comboL.SelectedIndex = wkSENTAKU.CRLT(JNO).intL
                ' GrdFlg = 1: the teacher list's Leave that this raises leaves the focus on the subject list.
                GrdFlg = 1 : comboL.Focus() : GrdFlg = 0
            Else
                ' While GrdFlg is set, the grid is not refocused, so focus stays where the caller
                ' put it.
                If GrdFlg = 0 Then
                    grdSJyu.Focus()
                End If
                If DNLH < grdSJyu.RowCount Then
                End If
            End If

            For i = 1 To grdSJyu.RowCount - 1
                grdSJyu(0, i).Value = ""
            Next i

            'EDIT:050608Q 表の表示更新処理追加
            If PreventDoublePainted = False Then
                PreventDoublePainted = True
                Call sfrmPaintALLnMe(Me, False)
                Call FrmSJyuAdd_Paint(Me)
                PreventDoublePainted = False
            End If

        Catch ex As Exception
        End Try

    End Sub

#End Region
#Region "科目のイベント群"

    ''' <summary>
    ''' Once sFin is set, every text change of ComboZ is applied at once through ComboZ_Leave.
    ''' </summary>
    Private Sub ComboZ_TextChanged(sender As Object, e As System.EventArgs) Handles ComboZ.TextChanged
        If sFin = False Then Exit Sub
        ComboZ_Leave(ComboZ, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Return and Escape both call ComboZ_Leave, so Escape applies the current selection rather
    ''' than restoring an earlier one.
    ''' </summary>
    Private Sub ComboZ_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ComboZ.KeyUp
        Dim KeyCode As Integer = e.KeyValue

        If KeyCode = System.Windows.Forms.Keys.Return Then
            KeyCode = 0
            ComboZ_Leave(ComboZ, New System.EventArgs())
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            KeyCode = 0
            ComboZ_Leave(ComboZ, New System.EventArgs())
        ElseIf KeyCode = Keys.PageDown Then 'キーは別で処理
            KeyCode = Keys.Right
        ElseIf KeyCode = -32408 Then 'キーは別で処理
            KeyCode = -32410
        End If

        If KeyCode = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Writes the selected subject text into element 0 of JName, JName1 and JName2, then calls
    ''' SenPrepare and repaints. With no selected item, typed text alone changes nothing.
    ''' </summary>
    Private Sub ComboZ_Leave(sender As Object, e As System.EventArgs) Handles ComboZ.Leave
        If sFin = False Then Exit Sub

        '科目の変更処理
        If ComboZ.SelectedItem IsNot Nothing Then
            isEdited = True

            wkSENTAKU.JName(0) = ComboZ.SelectedItem.ToString
            wkSENTAKU.JName1(0) = ComboZ.SelectedItem.ToString
            wkSENTAKU.JName2(0) = ComboZ.SelectedItem.ToString

            Call SenPrepare()

            If PreventDoublePainted = False Then
                PreventDoublePainted = True
                Call sfrmPaintALLnMe(Me, False)
                Call FrmSJyuAdd_Paint(Me)
                PreventDoublePainted = False
            End If
        End If

    End Sub

#End Region

#Region "基本イベント"

    Private Sub Command1_Click(sender As Object, e As System.EventArgs) Handles Command1.Click
        Try
            Close()
        Catch ex As Exception
        End Try
    End Sub


    Private Sub FrmSJyuAdd_Click(sender As Object, e As System.EventArgs) Handles Me.Click
        grdSJyu.Focus()
    End Sub
    ''' <summary>
    ''' Empties column 0 on every data row and repaints the table.
    ''' </summary>
    Public Sub FrmSJyuAdd_DoubleClick(sender As Object, e As System.EventArgs) Handles Me.DoubleClick
        Dim j As Integer

        For j = 1 To grdSJyu.RowCount - 1
            grdSJyu(0, j).Value = ""
        Next j

        Call FrmSJyuAdd_Paint(Me)
    End Sub

    ''' <summary>
    ''' Builds the empty working copy, fills the lists and lays out the grid while the form is
    ''' disabled and sFin is still False, so handlers that check sFin ignore events raised while
    ''' lists and selections are filled. sFin is set just before the first paint.
    ''' </summary>
    Private Sub FrmSJyuAdd_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Enabled = False
        ' The four -1 flags are passed by name to ClassCHG, RoomCHG, LessonCHG and TeachCHG along
        ' with their lists.
        CCHGFlg0 = -1 : RCHGFlg0 = -1 : LCHGFlg0 = -1 : TCHGFlg0 = -1 : MouseFlg = 0

        ' A new table starts with a count of 1 and no rows.
        wkSENTAKU = New Define2.TblAllJYUGYO(True)
        wkSENTAKU.numMAX = 1
        wkSENTAKU.intCRLTMAX = 0

        '基本制約・科目・選択授業初期設定
        Call SentakuCHG()

        'コンボボックスへの項目追加
        Call ClassCHG(comboC, CCHGFlg0, False)
        Call RoomCHG(comboR, RCHGFlg0, False)
        Call LessonCHG(comboL, LCHGFlg0, False)
        Call TeachCHG(comboT, TCHGFlg0, False)

        Dim i As Integer

        isEdited = False

        '科目数×DNUM数だけグリッドをとる
        grdSJyu.RowCount = 2
        grdSJyu.Rows(0).Visible = 0

        Call DGVRowH(grdSJyu, 16)

        grdSJyu.Columns(0).Visible = 0
        grdSJyu(1, 0).Value = "授業ID"
        grdSJyu(2, 0).Value = "先生"
        grdSJyu(3, 0).Value = "科目"
        grdSJyu(4, 0).Value = "クラス"
        grdSJyu(5, 0).Value = "教室"
        grdSJyu(6, 0).Value = "時数"
        ToolTip1.SetToolTip(grdSJyu, "選択科目ごとに授業の組み合わせを設定します")

        ' The count list is disabled while its items are inserted, so ComboN_SelectedIndexChanged
        ' returns early.
        ComboN.Enabled = False
        ComboN.Items.Clear()
        ComboN.Items.Insert(0, "未設定")
        ' Columns 8 to 39 are the 32 lesson positions: column i has title i - 7 (column 8 is "1"),
        ' and ComboN item i - 7 holds the same number, after 未設定 at item 0.
        For i = 8 To 39 'MaxDENUM+7
            grdSJyu.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdSJyu.Columns(i).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdSJyu(i, 0).Value = CStr(i - 7)
            ComboN.Items.Insert(i - 7, CStr(i - 7)) 'iNJ
        Next i

        Me.Width = 527
        ' A stored height SentakYSize above 0 is divided by 15; otherwise 380 is divided by
        ' GSngSysFntHRatio, so a ratio of 1.25 gives 304.
        If SentakYSize > 0 Then
            Me.Height = 1 / 15 * SentakYSize
        Else
            Me.Height = CInt(380 / GSngSysFntHRatio)
        End If

        ComboN.Visible = True
        ComboN.Enabled = True

        Call sGetRegS()

        sFin = True
        Call FrmSJyuAdd_Paint(Me)
        Me.Enabled = True
    End Sub

#End Region
#Region "フォーム操作(鼠イベント)"

    ''' <summary>
    ''' MouseFlg is 1 while a button is down on the form, 2 after a move and 0 after release.
    ''' Dividing e.Button by &amp;H100000 maps the left button to 1 and the right to 2.
    ''' </summary>
    Private Sub FrmSJyuAdd_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Dim Button As Integer = e.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = e.X
        Dim Y As Single = e.Y

        MouseFlg = 1
    End Sub


    Private Sub FrmSJyuAdd_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Dim Button As Integer = e.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = e.X
        Dim Y As Single = e.Y

        MouseFlg = 2
    End Sub


    Private Sub FrmSJyuAdd_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Dim Button As Integer = e.Button \ &H100000
        Dim Shift As Integer = System.Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = e.X
        Dim Y As Single = e.Y

        MouseFlg = 0
    End Sub

#End Region
End Class
