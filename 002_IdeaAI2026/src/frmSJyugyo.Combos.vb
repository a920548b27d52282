' Edits one elective subject's setup through combo boxes that sit over the grid grdSJyu and the
' form. SentakuCHG2 fills the elective selector ComboS. The row editors for lesson (column 3),
' class (column 4) and room (column 5) commit in their Leave handlers; the KeyUp handlers call
' those directly on Enter, and on Escape after restoring the stored value so nothing changes.
' ComboN changes the elective's slot count numMAX and rebuilds every slot. Each commit depends on
' the shared SNo (current elective), JNO (current row) and sFin gate, updates TesuCNT, ItteCount
' and gintUpdateFlg, calls sItteS before changing data, and repaints once under the
' PreventDoublePainted guard.
Imports IdeaAI2026.MainAndSub


Partial Public Class frmSJyugyo
    Inherits System.Windows.Forms.Form

    'フォーム上の各コントロール（コンボボックスなど）を通じて、表示内容が02回書き換えられる事態を防ぐ    SEP/26/2025

    Public Sub SentakuCHG2()
        '選択科目切り替え処理
        Try

            '選択科目コンボボックスの処理
            ComboS.Enabled = False
            ' ComboS is disabled during the rebuild so ComboS_SelectedIndexChanged, which exits
            ' when the box is disabled, ignores the Clear and Insert calls.
            ComboS.Items.Clear()
            ' Index 0 is a blank entry, so item i matches elective i in Sentaku and SNo can be
            ' used directly as SelectedIndex.
            ComboS.Items.Insert(0, "")
            Dim i As Integer
            For i = 1 To gintSJyugyo
                ComboS.Items.Insert(i, Trim(Sentaku(i).strName))
            Next i
            ' With no elective chosen, the first is picked only when more than one exists; with
            ' gintSJyugyo = 1 and SNo = 0, SNo stays 0 and the blank entry shows.
            If SNo <= 0 AndAlso gintSJyugyo > 1 _
                AndAlso Sentaku.Length > 1 AndAlso ComboS.Items.Count > 1 Then
                SNo = 1
            End If

            ' An SNo above the elective count is clamped to the last elective; for example SNo = 5
            ' with gintSJyugyo = 3 becomes 3.
            If SNo <= gintSJyugyo Then
                ComboS.SelectedIndex = SNo
            Else
                SNo = gintSJyugyo
                ComboS.SelectedIndex = SNo
            End If
            ' If an exception is thrown earlier, the empty Catch skips these lines and the box
            ' stays disabled.
            ComboS.Visible = True
            ComboS.Enabled = True

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Enter commits the class by running comboC_Leave directly; Escape first puts back the stored
    ''' class intC of row JNO, so comboC_Leave sees no change and only hides the box and repaints.
    ''' </summary>
    Private Sub comboC_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboC.KeyUp

        Dim KeyCode As Integer = eventArgs.KeyValue
        If KeyCode = System.Windows.Forms.Keys.Enter Then

            KeyCode = 0
            comboC_Leave(comboC, New System.EventArgs())

        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then

            comboC.SelectedIndex = Sentaku(SNo).CRLT(JNO).intC
            KeyCode = 0
            comboC_Leave(comboC, New System.EventArgs())

        End If

        ' Only the Enter and Escape paths set KeyCode to 0, so only those keys are marked handled.
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub comboC_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboC.Leave
        ' While sFin is False, leaving the box commits nothing and does not repaint.
        If sFin = False Then Exit Sub

        Try
            Dim K As Integer
            Dim I As Integer
            ' The counters, update flag and sItteS run before any data changes, and sSchange gets
            ' the old and new class (kind 1; the room and lesson handlers pass 2 and 3) before
            ' intC is overwritten.
            If comboC.SelectedIndex <> Sentaku(SNo).CRLT(JNO).intC Then
                TesuCNT += 1
                ItteCount += 1
                gintUpdateFlg = 1
                Call sItteS(SNo)

                ' The old class number is kept so the row's room can be compared with it after
                ' intC changes.
                Dim intCno As Integer = Sentaku(SNo).CRLT(JNO).intC
                Dim intRno As Integer = Sentaku(SNo).CRLT(JNO).intR

                Call sSchange(SNo, 1, Sentaku(SNo).CRLT(JNO).intC, comboC.SelectedIndex, JNO)

                ' Editing a row past intCRLTMAX extends the row count. Rows after the old last row
                ' up to JNO get every slot marked.
                If JNO > Sentaku(SNo).intCRLTMAX Then

                    Dim intSTART As Integer
                    ' Example: intCRLTMAX = 5 and JNO = 7 makes rows 6 and 7 new, each with slots
                    ' 1 to numMAX marked, and intCRLTMAX becomes 7.
                    intSTART = Sentaku(SNo).intCRLTMAX
                    Sentaku(SNo).intCRLTMAX = JNO

                    For I = intSTART + 1 To Sentaku(SNo).intCRLTMAX
                        For K = 1 To Sentaku(SNo).numMAX
                            Mid(Sentaku(SNo).CRLT(I).jFlg, K, 1) = "○"
                        Next K
                    Next I

                End If

                ' A negative index stores nothing, though the counters and sSchange above have
                ' already run.
                If comboC.SelectedIndex >= 0 Then
                    Sentaku(SNo).CRLT(JNO).intC = comboC.SelectedIndex

                    'Roomの連動　変更後の新クラスと連動
                    If Sentaku(SNo).CRLT(JNO).intR = intCno _
                        Or Trim(Room(Sentaku(SNo).CRLT(JNO).intR).strName) =
                        Trim(Class_Renamed(intCno).strName) _
                        Or Sentaku(SNo).CRLT(JNO).intR = 0 Then
                        ' The room follows the class only while it looks tied to the old class:
                        ' same number, same name, or no room. The new room is the first whose name
                        ' equals the new class name. Otherwise it is the room with the class's
                        ' number if that number is within gintRoom, otherwise 0. For example,
                        ' class 4 with no same-named room gets room 4 when gintRoom = 6 and 0 when
                        ' gintRoom = 3.
                        Dim intNewRoomNo As Integer = 0
                        For I = 1 To gintRoom
                            If Trim(Class_Renamed(Sentaku(SNo).CRLT(JNO).intC).strName) =
                                Trim(Room(I).strName) Then
                                intNewRoomNo = I
                                Exit For
                            End If
                        Next I
                        If intNewRoomNo = 0 And Sentaku(SNo).CRLT(JNO).intC <= gintRoom Then
                            intNewRoomNo = Sentaku(SNo).CRLT(JNO).intC
                        End If
                        Sentaku(SNo).CRLT(JNO).intR = intNewRoomNo

                        grdSJyu(5, JNO).Value = Trim(Room(Sentaku(SNo).CRLT(JNO).intR).strName)
                    End If

                    grdSJyu(4, JNO).Value = Trim(CMBGetItemString(comboC, comboC.SelectedIndex))

                End If
            End If
            comboC.Visible = False
            ' JNO - FirstDisplayedScrollingRowIndex > JNO - 3 reduces to the first shown row being
            ' below 3, so in a normal-size window the grid scrolls one row only near its top.
            If JNO - grdSJyu.FirstDisplayedScrollingRowIndex > JNO - 3 And Me.WindowState = FormWindowState.Normal Then
                If grdSJyu.DisplayedRowCount(True) > 0 Then grdSJyu.FirstDisplayedScrollingRowIndex =
                    grdSJyu.FirstDisplayedScrollingRowIndex + 1
            End If
            grdSJyu.Focus()
            ' Column 0 of every row from 1 on is blanked; row 0 is skipped.
            For I = 1 To grdSJyu.RowCount - 1
                grdSJyu(0, I).Value = ""
            Next I

            ' The flag lets the two paint calls run only when no other handler is already
            ' repainting, and it is cleared after them.
            If Not PreventDoublePainted Then
                PreventDoublePainted = True
                sfrmPaintALLnMe(Me, False)
                frmSJyugyo_Paint(Me)
                PreventDoublePainted = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same Enter and Escape handling as the class box, restoring intL on Escape.
    ''' </summary>
    Private Sub ComboL_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboL.KeyUp

        Dim KeyCode As Integer = eventArgs.KeyValue
        If KeyCode = System.Windows.Forms.Keys.Enter Then

            KeyCode = 0
            ComboL_Leave(comboL, New System.EventArgs())

        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then

            comboL.SelectedIndex = Sentaku(SNo).CRLT(JNO).intL
            KeyCode = 0
            ComboL_Leave(comboL, New System.EventArgs())

        End If

        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub ComboL_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboL.Leave
        If sFin = False Then Exit Sub

        Dim RowNow As Integer
        Try
            Dim K As Integer
            Dim I As Integer

            ' Unlike the class and room boxes, a change counts only when an item is selected, so
            ' an empty selection records nothing.
            If comboL.SelectedIndex <> Sentaku(SNo).CRLT(JNO).intL And
                comboL.SelectedIndex >= 0 Then
                TesuCNT += 1
                ItteCount += 1
                gintUpdateFlg = 1
                Call sItteS(SNo)
                ' Kind 3 passes the old and new lesson numbers to sSchange before intL is
                ' overwritten.
                Call sSchange(SNo, 3, Sentaku(SNo).CRLT(JNO).intL, comboL.SelectedIndex, JNO)
                ' Same row extension as in comboC_Leave.
                If JNO > Sentaku(SNo).intCRLTMAX Then
                    Dim intSTART As Integer
                    intSTART = Sentaku(SNo).intCRLTMAX
                    Sentaku(SNo).intCRLTMAX = JNO

                    For I = intSTART + 1 To Sentaku(SNo).intCRLTMAX
                        For K = 1 To Sentaku(SNo).numMAX
                            Mid(Sentaku(SNo).CRLT(I).jFlg, K, 1) = "○"
                        Next K
                    Next I

                End If

                If comboL.SelectedIndex >= 0 Then
                    Sentaku(SNo).CRLT(JNO).intL = comboL.SelectedIndex
                    'Room#とClass#は連動
                    If Lesson(comboL.SelectedIndex).intRoom > 0 Then
                        ' A lesson with its own room (intRoom > 0) sets that room on the row; a
                        ' lesson with room 0 leaves the row's room as it is.
                        Sentaku(SNo).CRLT(JNO).intR =
                            Lesson(comboL.SelectedIndex).intRoom
                        grdSJyu(5, JNO).Value = Trim(Room(Sentaku(SNo).CRLT(JNO).intR).strName)
                    End If
                    grdSJyu(3, JNO).Value = Trim(CMBGetItemString(comboL, comboL.SelectedIndex))
                End If
            End If
            comboL.Visible = False

            ' If the row still has no class, GrdFlg is 0 and the current cell is still on row JNO,
            ' the class box is placed over column 4 of that row and focused, so entry moves from
            ' lesson straight to class.
            RowNow = grdSJyu.CurrentCellAddress.Y
            If Sentaku(SNo).CRLT(JNO).intC = 0 And GrdFlg = 0 And RowNow = JNO Then
                comboC.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(4, JNO, False).Top
                comboC.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(4, JNO, False).Left
                comboC.Visible = True
                If Sentaku(SNo).CRLT(JNO).intC > 0 Then comboC.SelectedIndex = Sentaku(SNo).CRLT(JNO).intC
                comboC.Focus()

            Else
                If GrdFlg = 0 Then grdSJyu.Focus()

            End If
            For I = 1 To grdSJyu.RowCount - 1
                grdSJyu(0, I).Value = ""
            Next I
            ' Here the form paint runs before sfrmPaintALLnMe, the reverse of the other handlers.
            If Not PreventDoublePainted Then
                PreventDoublePainted = True
                frmSJyugyo_Paint(Me)
                sfrmPaintALLnMe(Me, False)
                PreventDoublePainted = False
            End If

        Catch ex As Exception

        End Try
    End Sub
    '人数
    Private Sub ComboN_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ComboN.KeyUp

        Dim KeyCode As Integer = eventArgs.KeyValue
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            KeyCode = 0
            ComboN_Leave(ComboN, New System.EventArgs())
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            ' ComboN is disabled while numMAX is put back, so ComboN_SelectedIndexChanged exits on
            ' its Enabled check; ComboN_Leave then finds the index equal to numMAX and only
            ' repaints.
            ComboN.Enabled = False
            ComboN.SelectedIndex = Sentaku(SNo).numMAX
            ComboN.Enabled = True
            KeyCode = 0
            ComboN_Leave(ComboN, New System.EventArgs())
        End If
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub ComboN_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboN.SelectedIndexChanged
        If sFin = False Then Exit Sub
        Static EntryTime As Boolean 'Call ComboN_Leaveが、KeyEvent Enter/送信元で2重に呼ばれる場合があるのを防ぐ
        Dim I, J, K, H As Integer
        Dim oldmax As Integer
        Dim flgALL As Boolean = True
        ' EntryTime is Static and persists across calls; after it is set it is cleared on every
        ' exit path, including after an exception, because the reset sits outside the Try.
        If EntryTime Then Exit Sub
        If ComboN.Enabled = False Then Exit Sub
        EntryTime = True '2重呼びを防ぐスイッチ
        Try
            If SNo < 1 Then
                MessageBox.Show(mdi2020.Instance, "[新規]ボタンをクリックして、選択科目を登録して下さい",
                                "選択科目が存在しません")
                EntryTime = False
                Exit Sub
            End If
            ' Any non-empty text also triggers the update, so re-picking the current count still
            ' rebuilds the slots.
            If ComboN.SelectedIndex <> Sentaku(SNo).numMAX Or Not ComboN.Text = "" Then
                ' flgALL is taken from the marks before numMAX changes.
                flgALL = fNoMark()

                If ComboN.SelectedIndex = -1 And ComboN.Text <> "" Then
                    Dim numx As Integer
                    ' Text that matches no item is converted to half-width with locale 1041, so
                    ' full-width digits such as １２ read as 12; the result is clamped to 0 through
                    ' Limit_of_TANISU.
                    numx = Val(StrConv(ComboN.Text, VbStrConv.Narrow, 1041))
                    If numx <= 0 Then numx = 0
                    If numx > Limit_of_TANISU Then numx = Limit_of_TANISU
                    K = numx
                Else
                    K = ComboN.SelectedIndex
                End If

                If ComboN.Enabled = True Then
                    TesuCNT += 1
                    ItteCount += 1
                    gintUpdateFlg = 1
                    Call sItteS(SNo)
                End If

                ' When the count shrinks, each dropped slot's iOPT entry, addressed by that slot's
                ' intDnum and intHnum, is restored from gintKihon.iNM before those indices are
                ' cleared below.
                If Sentaku(SNo).numMAX > K Then '人数が減少
                    For J = K + 1 To Sentaku(SNo).numMAX
                        I = Sentaku(SNo).intDnum(J)
                        H = Sentaku(SNo).intHnum(J)
                        Sentaku(SNo).iOPT(I, H) = gintKihon.iNM(I, H)
                    Next J
                End If

                oldmax = Sentaku(SNo).numMAX
                Sentaku(SNo).numMAX = K
                ' All 32 slots are visited so those beyond K are cleared. VB's True is -1, so x *
                ' (J <= K) with a leading minus keeps x for slots within K and gives 0 beyond.
                For J = 1 To 32

                    ' A kept slot with no value gets 30. On growth, new slots get 30 and have
                    ' intDnum and intHnum reset; for oldmax = 2 and K = 4, slots 3 and 4 get 30
                    ' and slots 5 to 32 get 0.
                    If J <= K And Sentaku(SNo).intNKJH(J).intHOPT = 0 Then
                        Sentaku(SNo).intNKJH(J).intHOPT = 30
                    Else

                        If oldmax < K And J > oldmax Then
                            Sentaku(SNo).intNKJH(J).intHOPT = (-30) * (J <= K)
                            Sentaku(SNo).intDnum(J) = 0
                            Sentaku(SNo).intHnum(J) = 0
                        Else
                            Sentaku(SNo).intNKJH(J).intHOPT =
                                (-Sentaku(SNo).intNKJH(J).intHOPT) * (J <= K)
                        End If
                    End If
                    ' Within K, a slot is marked on each row unless it already existed and the
                    ' count did not shrink, so existing marks survive growth. When the count
                    ' shrank or no row had a mark (flgALL), every kept slot is marked. Beyond K,
                    ' the slot is blanked with a full-width space and its intJnum and intKnum are
                    ' zeroed, but only if there is at least one row.
                    For I = 1 To Sentaku(SNo).intCRLTMAX
                        If J <= K Then
                            If Not (J <= oldmax AndAlso oldmax <= K) OrElse flgALL Then
                                Mid(Sentaku(SNo).CRLT(I).jFlg, J, 1) = "○"
                            End If
                            ' For the last slot, 31 becomes 30. For 32, the slot becomes 30 and
                            ' the loop walks back toward slot 1, turning consecutive 31 or 32
                            ' values into 30, skipping values of 0 or less and stopping at the
                            ' first other positive value. It repeats for each row with the same
                            ' result.
                            If J = K Then
                                'New 人数>=31,32部分を上方へ移動　SEP/20/2020
                                Select Case Sentaku(SNo).intNKJH(J).intHOPT
                                    Case 31
                                        Sentaku(SNo).intNKJH(J).intHOPT = 30
                                    Case 32
                                        Sentaku(SNo).intNKJH(J).intHOPT = 30
                                        For H = J To 1 Step -1
                                            If H > 0 AndAlso Sentaku(SNo).intNKJH(H).intHOPT > 0 Then
                                                Select Case Sentaku(SNo).intNKJH(H).intHOPT
                                                    Case 31
                                                        Sentaku(SNo).intNKJH(H).intHOPT = 30
                                                    Case 32
                                                        Sentaku(SNo).intNKJH(H).intHOPT = 30
                                                    Case Else
                                                        Exit For
                                                End Select
                                            End If
                                        Next
                                End Select
                            End If
                        Else
                            Mid(Sentaku(SNo).CRLT(I).jFlg, J, 1) = "　"
                            Sentaku(SNo).intNKJH(J).intJnum = 0
                            Sentaku(SNo).intNKJH(J).intKnum = 0
                        End If
                    Next I

                    ' intDnum and intHnum are kept within K and zeroed beyond it.
                    Sentaku(SNo).intDnum(J) =
                        (-Sentaku(SNo).intDnum(J)) * (J <= K)

                    Sentaku(SNo).intHnum(J) =
                        (-Sentaku(SNo).intHnum(J)) * (J <= K)
                    ' An unset intJnum or intKnum within K defaults to the slot number; slot 3
                    ' with K = 4 gets (-3) * (-1) = 3.
                    If Sentaku(SNo).intNKJH(J).intJnum = 0 Then
                        Sentaku(SNo).intNKJH(J).intJnum =
                            (-J) * (J <= K)
                    End If
                    If Sentaku(SNo).intNKJH(J).intKnum = 0 Then
                        Sentaku(SNo).intNKJH(J).intKnum =
                            (-J) * (J <= K)
                    End If
                Next J
                ' CheckAndFixSENTAKU runs only after all 32 slots have been rewritten.
                Sentaku(SNo).CheckAndFixSENTAKU()
                For J = 1 To grdSJyu.RowCount - 1
                    grdSJyu(0, J).Value = ""
                Next J
            End If
            ' oldmax stays 0 when no update ran, so sJSSETALL is called only after an actual
            ' decrease.
            If oldmax > K Then sJSSETALL(False)
            If Not PreventDoublePainted Then
                PreventDoublePainted = True
                sfrmPaintALLnMe(Me, False)
                frmSJyugyo_Paint(Me)
                PreventDoublePainted = False
            End If

        Catch ex As Exception
        End Try
        EntryTime = False
    End Sub
    ''' <summary>
    ''' True when no row of the current elective has a mark in its first numMAX slots.
    ''' </summary>
    Private Function fNoMark() As Boolean
        ' With no rows, or numMAX = 0, the loops do not run and the result is True, which makes
        ' the count handlers mark every kept slot.
        For I As Integer = 1 To Sentaku(SNo).intCRLTMAX
            For J As Integer = 1 To Sentaku(SNo).numMAX
                ' jFlg is indexed from 0 here, while Mid uses J from 1, so both address the same slot.
                If Sentaku(SNo).CRLT(I).jFlg(J - 1) = "○"c Then Return False
            Next J
        Next I
        Return True
    End Function
    ''' <summary>
    ''' Applies the same count change as ComboN_SelectedIndexChanged, but only when the index
    ''' differs from numMAX. It has no reentrancy flag, no Try, and no 31/32 handling of the last
    ''' slot. Once that handler has applied a picked count, numMAX equals the index and this one
    ''' only repaints.
    ''' </summary>
    Private Sub ComboN_Leave(ByVal eventSender As System.Object,
                             ByVal eventArgs As System.EventArgs) _
                             Handles ComboN.Leave
        If sFin = False Then Exit Sub

        Dim I, K, J, H, oldmax As Integer
        Dim flgALL As Boolean = True
        If SNo < 1 Then
            MessageBox.Show(mdi2020.Instance, "[新規]ボタンをクリックして、選択科目を登録して下さい", "選択科目が存在しません")
            Exit Sub
        End If

        If ComboN.SelectedIndex <> Sentaku(SNo).numMAX Then
            flgALL = fNoMark()

            If ComboN.SelectedIndex = -1 And ComboN.Text <> "" Then
                Dim numx As Integer
                numx = Val(StrConv(ComboN.Text, VbStrConv.Narrow, 1041))
                If numx <= 0 Then numx = 0
                If numx > Limit_of_TANISU Then numx = Limit_of_TANISU
                K = numx
            Else
                K = ComboN.SelectedIndex
            End If

            TesuCNT += 1
            ItteCount += 1
            gintUpdateFlg = 1
            Call sItteS(SNo)

            If Sentaku(SNo).numMAX > K Then '人数が減少
                For J = K + 1 To Sentaku(SNo).numMAX
                    I = Sentaku(SNo).intDnum(J)
                    H = Sentaku(SNo).intHnum(J)
                    Sentaku(SNo).iOPT(I, H) = gintKihon.iNM(I, H)
                Next J
            End If


            oldmax = Sentaku(SNo).numMAX
            Sentaku(SNo).numMAX = K
            For J = 1 To 32

                If J <= K And Sentaku(SNo).intNKJH(J).intHOPT = 0 Then
                    Sentaku(SNo).intNKJH(J).intHOPT = 30
                Else

                    If oldmax < K And J > oldmax Then
                        Sentaku(SNo).intNKJH(J).intHOPT = (-30) * (J <= K)
                        Sentaku(SNo).intDnum(J) = 0
                        Sentaku(SNo).intHnum(J) = 0
                    Else
                        Sentaku(SNo).intNKJH(J).intHOPT =
                            (-Sentaku(SNo).intNKJH(J).intHOPT) * (J <= K)
                    End If
                End If
                For I = 1 To Sentaku(SNo).intCRLTMAX
                    If J <= K Then
                        ' Same marking rule as in ComboN_SelectedIndexChanged, written as a plain
                        ' Or.
                        If J > oldmax Or oldmax > K Or flgALL Then
                            Mid(Sentaku(SNo).CRLT(I).jFlg, J, 1) = "○"
                        End If
                    Else
                        Mid(Sentaku(SNo).CRLT(I).jFlg, J, 1) = "　"
                        Sentaku(SNo).intNKJH(J).intJnum = 0
                        Sentaku(SNo).intNKJH(J).intKnum = 0
                    End If
                Next I

                Sentaku(SNo).intDnum(J) =
                    (-Sentaku(SNo).intDnum(J)) * (J <= K)

                Sentaku(SNo).intHnum(J) =
                    (-Sentaku(SNo).intHnum(J)) * (J <= K)
                If Sentaku(SNo).intNKJH(J).intJnum = 0 Then
                    Sentaku(SNo).intNKJH(J).intJnum =
                        (-J) * (J <= K)
                End If
                If Sentaku(SNo).intNKJH(J).intKnum = 0 Then
                    Sentaku(SNo).intNKJH(J).intKnum =
                        (-J) * (J <= K)
                End If
            Next J
            Sentaku(SNo).CheckAndFixSENTAKU()

            For J = 1 To grdSJyu.RowCount - 1
                grdSJyu(0, J).Value = ""
            Next J
        End If
        If oldmax > K Then sJSSETALL(False)

        If Not PreventDoublePainted Then
            PreventDoublePainted = True
            sfrmPaintALLnMe(Me, False)
            frmSJyugyo_Paint(Me)
            PreventDoublePainted = False
        End If

    End Sub


    ''' <summary>
    ''' Same Enter and Escape handling as the class box, restoring intR on Escape.
    ''' </summary>
    Private Sub comboR_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboR.KeyUp

        Dim KeyCode As Integer = eventArgs.KeyValue
        If KeyCode = System.Windows.Forms.Keys.Enter Then

            KeyCode = 0
            comboR_Leave(comboR, New System.EventArgs())

        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then

            comboR.SelectedIndex = Sentaku(SNo).CRLT(JNO).intR
            KeyCode = 0
            comboR_Leave(comboR, New System.EventArgs())

        End If

        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub comboR_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboR.Leave
        If sFin = False Then Exit Sub

        Try
            Dim K As Integer
            Dim I As Integer
            ' A change is counted even when the new index is -1, but only a non-negative index is
            ' stored below.
            If comboR.SelectedIndex <> Sentaku(SNo).CRLT(JNO).intR Then
                TesuCNT += 1
                ItteCount += 1
                gintUpdateFlg = 1
                Call sItteS(SNo)
                ' Kind 2 passes the old and new room numbers before intR is overwritten.
                Call sSchange(SNo, 2, Sentaku(SNo).CRLT(JNO).intR, comboR.SelectedIndex, JNO)
                ' Same row extension as in comboC_Leave.
                If JNO > Sentaku(SNo).intCRLTMAX Then

                    Dim intSTART As Integer
                    intSTART = Sentaku(SNo).intCRLTMAX
                    Sentaku(SNo).intCRLTMAX = JNO

                    For I = intSTART + 1 To Sentaku(SNo).intCRLTMAX
                        For K = 1 To Sentaku(SNo).numMAX
                            Mid(Sentaku(SNo).CRLT(I).jFlg, K, 1) = "○"
                        Next K
                    Next I

                End If

                If comboR.SelectedIndex >= 0 Then
                    Sentaku(SNo).CRLT(JNO).intR = comboR.SelectedIndex
                    ' A room choice updates only column 5 and leaves the class unchanged.
                    grdSJyu(5, JNO).Value = Trim(CMBGetItemString(comboR, comboR.SelectedIndex))
                End If

            End If
            comboR.Visible = False
            grdSJyu.Focus()

            For I = 1 To grdSJyu.RowCount - 1
                grdSJyu(0, I).Value = ""
            Next I

            If Not PreventDoublePainted Then
                PreventDoublePainted = True
                sfrmPaintALLnMe(Me, False)
                frmSJyugyo_Paint(Me)
                PreventDoublePainted = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    '選択科目コンボボックス
    Private Sub ComboS_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboS.SelectedIndexChanged
        If sFin = False Then Exit Sub
        ' A disabled box means SentakuCHG2 is rebuilding the list, so those index changes are
        ' ignored.
        If ComboS.Enabled = False Then Exit Sub

        Dim I As Integer
        For I = 1 To grdSJyu.RowCount - 1
            grdSJyu(0, I).Value = ""
        Next I
        ' CMBSLeave(False) is the same switch step ComboS_Leave runs; afterwards cell (1,1) is
        ' selected when nothing is, so the grid has a current cell.
        CMBSLeave(False)
        If grdSJyu.RowCount > 1 AndAlso grdSJyu.SelectedCells.Count = 0 Then _
            grdSJyu.Item(1, 1).Selected = True

    End Sub

    Private Sub ComboS_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ComboS.KeyUp

        Dim KeyCode As Integer = eventArgs.KeyValue
        If KeyCode = System.Windows.Forms.Keys.Enter Then

            KeyCode = 0
            ' Enter clears the active control and focuses ComboS again, rather than calling
            ' ComboS_Leave directly.
            Me.ActiveControl = Nothing
            ComboS.Focus()

        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then

            ' Escape puts back the current elective SNo before running the Leave handler.
            ComboS.SelectedIndex = SNo
            KeyCode = 0
            ComboS_Leave(ComboS, New System.EventArgs())

        ElseIf KeyCode = System.Windows.Forms.Keys.PageDown Then
            ' These remaps leave KeyCode non-zero, so neither key is marked handled.
            KeyCode = 39
        ElseIf KeyCode = -32408 Then
            KeyCode = -32410
        End If


        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub ComboS_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboS.Leave
        If sFin = False Then Exit Sub
        If ComboS.Enabled = False Then Exit Sub

        ' Leaving runs the same CMBSLeave(False) as a selection change, behind the same sFin and
        ' Enabled gates.
        CMBSLeave(False)

    End Sub
End Class
