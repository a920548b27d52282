' Drives the in-place combo editors on the lesson grid grdJyu and the form's command buttons. Each
' editor's Leave handler compares the chosen index with the matching field of the current lesson
' JUGYO(JNO). If the value changed, it records an undo step, passes the old and new index to
' sJchange, stores the new index and refreshes the grid cell. It then hides itself and may open
' the next empty field's editor: teacher leads to subject, subject to class, and room to split
' count. KeyUp handlers commit on Return and restore the stored value on Escape. JNO, GrdFlg, bakR
' and sFin are shared by all the handlers.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Partial Public Class frmJyugyo
    Inherits System.Windows.Forms.Form

    Public WithEvents Picture3 As System.Windows.Forms.PictureBox
    Public WithEvents ComboN As System.Windows.Forms.ComboBox
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents comboT As System.Windows.Forms.ComboBox
    Public WithEvents comboR As System.Windows.Forms.ComboBox
    Public WithEvents comboL As System.Windows.Forms.ComboBox
    Public WithEvents comboC As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Number of grid rows treated as one page by the scroll arithmetic in Command7_Click and
    ''' Command8_Click.
    ''' </summary>
    Dim iJYUCount As Integer '１画面の授業数
    ''' <summary>
    ''' Current lesson index, used both as the JUGYO index and as the grid row, so grid row i always
    ''' shows lesson i.
    ''' </summary>
    Dim JNO As Integer
    ''' <summary>
    ''' When 0, a Leave handler may open the next editor or re-enable the grid; comboT's Escape sets
    ''' it to 1 around its Leave call so neither happens.
    ''' </summary>
    Dim GrdFlg As Integer '0:Gridからのcombo処理　1:ADD処理での呼び出し
    ''' <summary>
    ''' Teacher number searched for by Command4_Click; searching runs only while it is between 1 and
    ''' gintTeach.
    ''' </summary>
    Dim iSerch As Integer
    ''' <summary>
    ''' Undo steps (TesuCNT, ItteCount, sItteJ) are recorded only while this is True.
    ''' </summary>
    Dim sFin As Boolean
    ''' <summary>
    ''' A Leave handler chains to the next editor only when JNO equals this row.
    ''' </summary>
    Dim bakR As Integer


    ''' <summary>
    ''' Commits the subject chosen in comboL for lesson JNO and may chain to the class editor
    ''' comboC.
    ''' </summary>
    Private Sub ComboL_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboL.Leave
        Dim strJMei As String

        ' With Resume Next, a failing step is skipped and the rest still runs, so the editor is
        ' always hidden and the form repainted.
        On Error Resume Next

        If comboL.SelectedIndex >= 0 Then
            ' Only a real change is processed, so leaving the editor without picking another
            ' subject records no undo step.
            If comboL.SelectedIndex <> JUGYO(JNO).CRLT(0).intL Then


                '授業履歴の登録を行う
                If sFin = True Then
                    TesuCNT = TesuCNT + 1            '手数の合方
                    ItteCount = ItteCount + 1        '一手前に戻るカウントを+1する

                    gintUpdateFlg = 1                        '取込での更新可能ﾌﾗｸﾞをｾｯﾄする
                    sItteJ(JNO)
                End If

                ' The old subject name is captured before intL is overwritten; the name check
                ' below compares the lesson name against it.
                strJMei = Trim(Lesson(JUGYO(JNO).CRLT(0).intL).strName)

                ' Field code 3 tells sJchange that the subject changed; it receives the old index
                ' first and the new one second.
                Call sJchange(JNO, 3, JUGYO(JNO).CRLT(0).intL, comboL.SelectedIndex) '合体処理

                If comboL.SelectedIndex >= 0 Then
                    JUGYO(JNO).CRLT(0).intL = comboL.SelectedIndex
                    ' A subject with a default room (intRoom > 0) replaces the lesson's room and
                    ' the room cell; intRoom 0 keeps the current room.
                    If Lesson(comboL.SelectedIndex).intRoom > 0 Then
                        JUGYO(JNO).CRLT(0).intR = Lesson(comboL.SelectedIndex).intRoom
                        grdJyu.Item(5, JNO).Value = Trim(Room(JUGYO(JNO).CRLT(0).intR).strName)
                    End If

                    '科目が同じなら、記号違いのグループとみなし科目を再設定する
                    If strJMei = Trim(grdJyu.Item(1, JNO).Value) And comboL.SelectedIndex > 0 Then
                        grdJyu.Item(1, JNO).Value = Trim(Lesson(comboL.SelectedIndex).strName)
                        JUGYO(JNO).strName = Trim(Lesson(comboL.SelectedIndex).strName)
                        JUGYO(JNO).strName1 = Trim(Lesson(comboL.SelectedIndex).strName1)
                        JUGYO(JNO).strName2 = Trim(Lesson(comboL.SelectedIndex).strName2)
                    End If
                End If
                ' Column 0 is cleared on every committed change.
                grdJyu.Item(0, JNO).Value = ""
                grdJyu.Item(3, JNO).Value = Trim(Lesson(JUGYO(JNO).CRLT(0).intL).strName)
            End If
        End If
        comboL.Visible = False

        ' Opens the class editor over column 4 of the same row only when the class is still 0, a
        ' subject is now set, GrdFlg is 0 and JNO equals bakR.
        If JUGYO(JNO).CRLT(0).intC = 0 And JUGYO(JNO).CRLT(0).intL > 0 And GrdFlg = 0 And JNO = bakR Then
            comboC.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(4, JNO, False).Top
            comboC.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(4, JNO, False).Left
            comboC.Visible = True
            '授業番号を表示する
            If JUGYO(JNO).CRLT(0).intC > 0 Then
                comboC.SelectedIndex = JUGYO(JNO).CRLT(0).intC
            End If
            comboC.Focus()
        Else
            If GrdFlg = 0 Then
                grdJyu.Enabled = True
            End If
        End If

        ' Runs whether or not anything changed; False is passed here as in the other single-field
        ' editors, unlike ComboN_Leave.
        Call sJSSETALL(False)
        Call sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Return commits through ComboN_Leave. Escape first puts numMAX back as the selection, so
    ''' ComboN_Leave sees no change.
    ''' </summary>
    Private Sub ComboN_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ComboN.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue

        If KeyCode = System.Windows.Forms.Keys.Return Then
            KeyCode = 0
            Call ComboN_Leave(ComboN, New System.EventArgs()) '前のコマンドを実行
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            ComboN.SelectedIndex = JUGYO(JNO).numMAX
            KeyCode = 0
            Call ComboN_Leave(ComboN, New System.EventArgs()) '前のコマンドを実行
        End If
    End Sub

    ''' <summary>
    ''' Commits a new split count for lesson JNO and rebuilds its 32 slot entries so that only slots
    ''' 1 to the new count stay active.
    ''' </summary>
    Private Sub ComboN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboN.Leave
        '分割授業数
        Dim iNo2 As Integer
        Dim b As Integer
        Dim a As Integer
        Dim ii As Integer
        Dim strNO2 As Integer '変更前の分割数
        Dim ipo As Integer

        On Error Resume Next

        ' Nothing is rebuilt when the chosen index equals the current count; item index n is
        ' treated as count n.
        If ComboN.SelectedIndex <> JUGYO(JNO).numMAX Then

            '----------- 入力値チェックルーチンここから -----------
            If ComboN.SelectedIndex = -1 And ComboN.Text <> "" Then
                '３月２日　変換をコードで対応のための追加
                ii = Val(StrConv(ComboN.Text, vbNarrow, &H411))

                If ii <= 0 Then ii = 0
                If ii > Limit_of_TANISU Then ii = Limit_of_TANISU
                iNo2 = ii
                ComboN.SelectedIndex = iNo2
            Else
                ' An index of 0, or -1 with empty text, gives a count of 0.
                If ComboN.SelectedIndex > 0 Then
                    iNo2 = ComboN.SelectedIndex
                Else
                    iNo2 = 0
                End If
            End If

            '授業履歴の登録を行う
            If sFin = True Then
                TesuCNT = TesuCNT + 1            '手数の合方
                ItteCount = ItteCount + 1        '一手前に戻るカウントを+1する

                gintUpdateFlg = 1                        '取込での更新可能ﾌﾗｸﾞをｾｯﾄする
                sItteJ(JNO)
            End If


            ' On shrinking, each dropped slot restores iOPT at the subject code and stock number
            ' it held from gintKihon.iNM. Example: a count going from 4 to 2 restores slots 3 and
            ' 4.
            If JUGYO(JNO).numMAX > iNo2 Then
                '新１－１１－２３

                For a = iNo2 + 1 To JUGYO(JNO).numMAX
                    b = JUGYO(JNO).intDnum(a)   '教科ｺｰﾄﾞ抽出
                    ipo = JUGYO(JNO).intHnum(a)    '物在庫番号を取り出す
                    JUGYO(JNO).iOPT(b, ipo) = gintKihon.iNM(b, ipo)
                Next
            End If

            ' The old count is kept so the slot loop can tell which slots are new, kept or
            ' dropped.
            strNO2 = JUGYO(JNO).numMAX
            JUGYO(JNO).numMAX = iNo2

            ' A True comparison is -1 in VB. So x * -(a <= iNo2) keeps x for slots within the new
            ' count and gives 0 for the rest. (a <= iNo2) * (-10) gives 10 or 0.
            For a = 1 To 32
                '分割数１以上？
                If a <= iNo2 And JUGYO(JNO).intNKJH(a).intHOPT = 0 Then
                    JUGYO(JNO).intNKJH(a).intHOPT = 10
                ElseIf strNO2 < iNo2 And a > strNO2 Then
                    JUGYO(JNO).intNKJH(a).intHOPT = (a <= iNo2) * (-10)
                    JUGYO(JNO).intDnum(a) = 0
                    JUGYO(JNO).intHnum(a) = 0

                Else
                    ' Any other slot keeps its state if within the new count, otherwise it becomes
                    ' 0.
                    JUGYO(JNO).intNKJH(a).intHOPT = -JUGYO(JNO).intNKJH(a).intHOPT * (a <= iNo2)
                End If
                ' Dropped slots get a full-width space in jFlg and lose their Jnum and Knum.
                If a > iNo2 Then
                    Mid(JUGYO(JNO).CRLT(0).jFlg, a, 1) = "　"
                    JUGYO(JNO).intNKJH(a).intJnum = 0
                    JUGYO(JNO).intNKJH(a).intKnum = 0
                Else
                    ' When growing, only the new slots are marked "○" in jFlg; when shrinking,
                    ' every remaining slot is re-marked.
                    If a > strNO2 Or strNO2 > iNo2 Then
                        Mid(JUGYO(JNO).CRLT(0).jFlg, a, 1) = "○"
                    End If
                    ' The new last slot cannot keep state 11 or 12, so it becomes 10. For 12 the
                    ' walk goes back through earlier slots and turns each 11 or 12 into 10. The
                    ' walk skips slots with a state of 0 or below and stops at the first other
                    ' positive state.
                    If a = iNo2 Then
                        Select Case JUGYO(JNO).intNKJH(a).intHOPT
                            Case 11
                                JUGYO(JNO).intNKJH(a).intHOPT = 10
                            Case 12
                                JUGYO(JNO).intNKJH(a).intHOPT = 10
                                For b = a - 1 To 1 Step -1
                                    If b > 0 Then
                                        If JUGYO(JNO).intNKJH(b).intHOPT > 0 Then
                                            Select Case JUGYO(JNO).intNKJH(b).intHOPT
                                                Case 11
                                                    JUGYO(JNO).intNKJH(b).intHOPT = 10
                                                Case 12
                                                    JUGYO(JNO).intNKJH(b).intHOPT = 10
                                                    '15.12の前に色を戻す処理はしないことする
                                                Case Else
                                                    Exit For
                                            End Select
                                        End If
                                    End If
                                Next
                        End Select
                    End If
                End If

                ' Slot subject codes and stock numbers survive only within the new count; the rest
                ' become 0.
                JUGYO(JNO).intDnum(a) = -JUGYO(JNO).intDnum(a) * (a <= iNo2)
                JUGYO(JNO).intHnum(a) = -JUGYO(JNO).intHnum(a) * (a <= iNo2)
                ' A kept slot with a zero Jnum or Knum gets its own slot number; for example slot
                ' 3 gets 3. Dropped slots stay 0.
                If JUGYO(JNO).intNKJH(a).intJnum = 0 Then
                    JUGYO(JNO).intNKJH(a).intJnum = (-a) * (a <= iNo2)
                End If
                If JUGYO(JNO).intNKJH(a).intKnum = 0 Then
                    JUGYO(JNO).intNKJH(a).intKnum = (-a) * (a <= iNo2)
                End If
            Next
            grdJyu.Item(0, JNO).Value = ""
            ' Column 6 shows the item text at the new count.
            grdJyu.Item(6, JNO).Value = Trim(CMBGetItemString(ComboN, iNo2))


        End If

        ' The Picture1 drawing is repainted only when the count shrank.
        If strNO2 > iNo2 Then
            Picture1_Paint(Picture1)
        End If
        ComboN.Visible = False

        If JNO = gintJyugyo Then
            grdJyu.Enabled = True
        Else
            grdJyu.Enabled = True
        End If
        ' True is passed here, unlike the other editors, after a split count change.
        Call sJSSETALL(True)
        Call sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Return commits through comboR_Leave. Escape restores the stored room first, so comboR_Leave
    ''' sees no change.
    ''' </summary>
    Private Sub comboR_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboR.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue


        If KeyCode = System.Windows.Forms.Keys.Return Then
            KeyCode = 0

            Call comboR_Leave(comboR, New System.EventArgs()) '前のコマンドを実行
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            comboR.SelectedIndex = JUGYO(JNO).CRLT(0).intR
            KeyCode = 0

            Call comboR_Leave(comboR, New System.EventArgs()) '前のコマンドを実行
        End If
    End Sub

    ''' <summary>
    ''' Commits the room chosen in comboR for lesson JNO and may chain to the split-count editor
    ''' ComboN.
    ''' </summary>
    Private Sub comboR_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboR.Leave
        On Error Resume Next

        If comboR.SelectedIndex >= 0 Then
            If comboR.SelectedIndex <> JUGYO(JNO).CRLT(0).intR Then

                '授業履歴の登録を行う
                If sFin = True Then
                    TesuCNT = TesuCNT + 1            '手数の合方
                    ItteCount = ItteCount + 1        '一手前に戻るカウントを+1する

                    gintUpdateFlg = 1                        '取込での更新可能ﾌﾗｸﾞをｾｯﾄする
                    sItteJ(JNO)
                End If


                ' Field code 2 marks a room change for sJchange, with the old and new room index.
                Call sJchange(JNO, 2, JUGYO(JNO).CRLT(0).intR, comboR.SelectedIndex) '合体処理

                If comboR.SelectedIndex >= 0 Then
                    JUGYO(JNO).CRLT(0).intR = comboR.SelectedIndex
                    ' Column 5 shows the room name, the same cell ComboL_Leave fills when a
                    ' subject brings its default room.
                    grdJyu.Item(5, JNO).Value = Trim(Room(JUGYO(JNO).CRLT(0).intR).strName)
                End If
                grdJyu.Item(0, JNO).Value = ""
            End If
        End If

        comboR.Visible = False


        ' ComboN is opened over column 6 only for a lesson with no split count yet, a room set,
        ' GrdFlg 0 and JNO equal to bakR.
        If JUGYO(JNO).numMAX = 0 And JUGYO(JNO).CRLT(0).intR > 0 And GrdFlg = 0 And JNO = bakR Then
            ComboN.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(6, JNO, False).Top
            ComboN.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(6, JNO, False).Left
            ComboN.Visible = True

            '授業列を表示する
            If JUGYO(JNO).numMAX > 0 Then
                ComboN.SelectedIndex = JUGYO(JNO).numMAX
            Else
                ComboN.SelectedIndex = 1
            End If
            ComboN.Focus()
        Else
            If GrdFlg = 0 Then
                grdJyu.Enabled = True
            End If
        End If

        Call sJSSETALL(False)
        Call sfrmPaintALL()

    End Sub

    ''' <summary>
    ''' Return commits through comboT_Leave. Escape restores the stored teacher and raises GrdFlg
    ''' during the call, so no subject editor opens and the grid is not re-enabled there.
    ''' </summary>
    Private Sub comboT_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboT.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue


        If KeyCode = System.Windows.Forms.Keys.Return Then
            KeyCode = 0
            Call comboT_Leave(comboT, New System.EventArgs()) '前のコマンドを実行
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            comboT.SelectedIndex = JUGYO(JNO).CRLT(0).intT
            KeyCode = 0

            GrdFlg = 1
            Call comboT_Leave(comboT, New System.EventArgs())
            GrdFlg = 0
        End If
    End Sub

    ''' <summary>
    ''' Commits the teacher chosen in comboT for lesson JNO and may chain to the subject editor
    ''' comboL.
    ''' </summary>
    Private Sub comboT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboT.Leave
        On Error Resume Next

        If comboT.SelectedIndex >= 0 Then
            If comboT.SelectedIndex <> JUGYO(JNO).CRLT(0).intT Then

                '授業履歴の登録を行う
                If sFin = True Then
                    TesuCNT = TesuCNT + 1            '手数の合方
                    ItteCount = ItteCount + 1        '一手前に戻るカウントを+1する

                    gintUpdateFlg = 1                        '取込での更新可能ﾌﾗｸﾞをｾｯﾄする
                    sItteJ(JNO)
                End If

                '合体処理
                Call sJchange(JNO, 4, JUGYO(JNO).CRLT(0).intT, comboT.SelectedIndex) '合体処理

                If comboT.SelectedIndex >= 0 Then
                    JUGYO(JNO).CRLT(0).intT = comboT.SelectedIndex
                    ' Column 2 holds the teacher name; Command4_Click's search selects this
                    ' column.
                    grdJyu.Item(2, JNO).Value = Trim(Teach(JUGYO(JNO).CRLT(0).intT).strName)
                End If
                grdJyu.Item(0, JNO).Value = ""
            End If
        End If
        comboT.Visible = False

        ' comboL is opened over column 3 only when the lesson has no subject, a teacher is set,
        ' GrdFlg is 0 and JNO equals bakR.
        If JUGYO(JNO).CRLT(0).intL = 0 And JUGYO(JNO).CRLT(0).intT > 0 And GrdFlg = 0 And JNO = bakR Then
            comboL.Top = grdJyu.Top + grdJyu.GetCellDisplayRectangle(3, JNO, False).Top
            comboL.Left = grdJyu.Left + grdJyu.GetCellDisplayRectangle(3, JNO, False).Left
            comboL.Visible = True
            '授業科目を表示する
            If JUGYO(JNO).CRLT(0).intL > 0 Then
                comboL.SelectedIndex = JUGYO(JNO).CRLT(0).intL
            End If
            comboL.Focus()
        Else
            If GrdFlg = 0 Then
                grdJyu.Enabled = True
            End If
        End If

        Call sJSSETALL(False)
        Call sfrmPaintALL()

    End Sub

    ' An in-place editor hidden while it holds the focus gives the focus back to the grid, as Windows
    ' moves it off a hidden control (Mono leaves it there, and later keys would change the lesson).
    Private Sub Editor_VisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboT.VisibleChanged, comboL.VisibleChanged, comboC.VisibleChanged, comboR.VisibleChanged, ComboN.VisibleChanged, TextName.VisibleChanged
        ' The sender is late-bound (Option Strict Off), so one handler serves every editor listed.
        If Not eventSender.Visible AndAlso eventSender.ContainsFocus Then grdJyu.Focus()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click ' 閉じる
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Finds the next lesson, after the selected row, that lacks a split count or has a class,
    ''' room, subject or teacher index of 0 or above its table size. It scrolls that lesson to the
    ''' top and stops.
    ''' </summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click '未設定項目チェック
        ''未設定項目のあるセルをチェックする
        Dim J As Integer
        Dim i As Integer

        Dim jJyu As Integer
        Dim iCol As Integer

        ' Without a selected cell the search starts after the last lesson, so it wraps to lesson
        ' 1.
        If grdJyu.SelectedCells.Count > 0 Then
            jJyu = grdJyu.SelectedCells.Item(0).RowIndex
            iCol = grdJyu.SelectedCells.Item(0).ColumnIndex
        Else
            jJyu = gintJyugyo
            iCol = 0
        End If

        ' Visits every other lesson once, wrapping past the end. Example: 5 lessons, start row 4
        ' checks 5, 1, 2 and 3, then row 4 itself below.
        For J = 2 To gintJyugyo
            i = jJyu + J - 1
            If i > gintJyugyo Then i = i - gintJyugyo
            ' A lesson with no split count is reported before its other fields are looked at.
            If JUGYO(i).numMAX <= 0 Then
                ' Scrolling is set only when the grid shows at least one whole row.
                If grdJyu.DisplayedRowCount(True) > 0 Then
                    grdJyu.FirstDisplayedScrollingRowIndex = i
                End If
                Exit Sub
            Else
                ' The fields are checked in the order class, room, subject, teacher, and the first
                ' problem found ends the search.
                If JUGYO(i).CRLT(0).intC = 0 Or JUGYO(i).CRLT(0).intC > gintClass Then
                    If grdJyu.DisplayedRowCount(True) > 0 Then
                        grdJyu.FirstDisplayedScrollingRowIndex = i
                    End If
                    Exit Sub
                ElseIf JUGYO(i).CRLT(0).intR = 0 Or JUGYO(i).CRLT(0).intR > gintRoom Then
                    If grdJyu.DisplayedRowCount(True) > 0 Then
                        grdJyu.FirstDisplayedScrollingRowIndex = i
                    End If
                    Exit Sub
                ElseIf JUGYO(i).CRLT(0).intL = 0 Or JUGYO(i).CRLT(0).intL > gintLesson Then
                    If grdJyu.DisplayedRowCount(True) > 0 Then
                        grdJyu.FirstDisplayedScrollingRowIndex = i
                    End If
                    Exit Sub
                ElseIf JUGYO(i).CRLT(0).intT = 0 Or JUGYO(i).CRLT(0).intT > gintTeach Then
                    If grdJyu.DisplayedRowCount(True) > 0 Then
                        grdJyu.FirstDisplayedScrollingRowIndex = i
                    End If
                    Exit Sub
                End If
            End If
        Next
        ' The start row is checked last, with the same four field tests as the loop.
        i = jJyu
        If JUGYO(i).CRLT(0).intC = 0 Or JUGYO(i).CRLT(0).intC > gintClass Then
            If grdJyu.DisplayedRowCount(True) > 0 Then
                grdJyu.FirstDisplayedScrollingRowIndex = i
            End If
            Exit Sub
        ElseIf JUGYO(i).CRLT(0).intR = 0 Or JUGYO(i).CRLT(0).intR > gintRoom Then
            If grdJyu.DisplayedRowCount(True) > 0 Then
                grdJyu.FirstDisplayedScrollingRowIndex = i
            End If
            Exit Sub
        ElseIf JUGYO(i).CRLT(0).intL = 0 Or JUGYO(i).CRLT(0).intL > gintLesson Then
            If grdJyu.DisplayedRowCount(True) > 0 Then
                grdJyu.FirstDisplayedScrollingRowIndex = i
            End If
            Exit Sub
        ElseIf JUGYO(i).CRLT(0).intT = 0 Or JUGYO(i).CRLT(0).intT > gintTeach Then
            If grdJyu.DisplayedRowCount(True) > 0 Then
                grdJyu.FirstDisplayedScrollingRowIndex = i
            End If
            Exit Sub
        Else
            ' Shown only when no lesson failed any test.
            MessageBox.Show(mdi2020.Instance, "未設定項目などのエラーは見つかりませんでした。" & _
                              "授業時数の過少や超過など設定エラーはこのチェックでは発見できません。" & _
                               "クラス別授業確認などで確認してください。", "未設定項目チェック")
            Exit Sub
        End If
    End Sub

    Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
        On Error Resume Next
        ' Both globals are set before the time-slot dialog opens modally, with giJIDJJ holding the
        ' current lesson.
        giJIDJS = 0 '  ''時限情報呼出（授業編集告門）
        giJIDJJ = JNO

        frmJID.Instance.ShowDialog(mdi2020.Instance)
    End Sub

    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
        Dim J As Integer

        ' The width is divided by GSngSysFntHRatio. The height is 4/60 of JyugyoYSize when that is
        ' set, otherwise 370.
        Me.Width = 603 / GSngSysFntHRatio
        If JyugyoYSize > 0 Then
            Me.Height = 4 / 60 * JyugyoYSize
        Else
            Me.Height = 370
        End If
        ' Column 0 is hidden, and columns 1 to 6 hold name, teacher, subject, class, room and
        ' split count.
        grdJyu.Columns(0).Visible = False
        grdJyu.Columns(1).Width = 66
        grdJyu.Columns(2).Width = 72
        grdJyu.Columns(3).Width = 72
        grdJyu.Columns(4).Width = 60
        grdJyu.Columns(5).Width = 60
        grdJyu.Columns(6).Width = 50
        ' Columns 7 to 38 are the 32 slot columns, matching the 32 slots rebuilt in ComboN_Leave.
        For J = 7 To 38
            grdJyu.Columns(J).Width = 20
        Next
        ' Run after the fixed widths are set.
        DGVColWidAdjust(grdJyu)
    End Sub


    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Call subHELPOpen("html/05045m7k.htm")
    End Sub

    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        Dim J As Integer
        J = J
    End Sub

    ''' <summary>
    ''' Sorts all lessons by class, room, subject or teacher, chosen by the number in the clicked
    ''' button's Tag.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_4.Click, _Command3_1.Click, _Command3_3.Click ' 教科別授業数順 コマンドボタンのためのイベント手続き， "Command3"によって実行される
        Dim Index As Integer = eventSender.Tag
        Dim J As Integer
        Dim np As Integer
        Dim i As Integer
        ' Static flag that keeps a second click from entering while a sort runs.
        Static mp As Boolean

        If mp = True Then Exit Sub
        mp = True

        '操作の前動作として現在の授業の状態を記録する（その２）
        TesuCNT = TesuCNT + 1            '手数の合方
        ItteCount = ItteCount + 1        '一手前に戻るカウントを+1する

        Call sItteJ(0)
        gintUpdateFlg = 1                        '取込での更新可能ﾌﾗｸﾞをｾｯﾄする

        ' Other screens are unloaded before the lessons are reordered.
        Call subUNLoadWithoutME(Me.Name) '画面アンロード

        ' Bubble sort, ascending. Each pass stops one row earlier because the largest key has
        ' reached the end. Rows swap only on a strictly greater key, so equal keys keep their
        ' order. Example: class keys 3, 1, 2 become 1, 2, 3 after the first pass.
        Select Case Index
            Case 1
                For J = 1 To gintJyugyo - 1
                    For np = 1 To gintJyugyo - J
                        If JUGYO(np).CRLT(0).intC > JUGYO(np + 1).CRLT(0).intC Then '1,1,1,1
                            Dim wJyugyo As TblAllJYUGYO
                            ' A swap goes through three tJYUGYOClones calls and a temporary value.
                            wJyugyo = tJYUGYOClones(JUGYO(np))
                            JUGYO(np) = tJYUGYOClones(JUGYO(np + 1))
                            JUGYO(np + 1) = tJYUGYOClones(wJyugyo)
                        ElseIf JUGYO(np).CRLT(0).intC = JUGYO(np + 1).CRLT(0).intC Then
                        End If
                    Next np
                Next J
            Case 2
                For J = 1 To gintJyugyo - 1
                    For np = 1 To gintJyugyo - J
                        If JUGYO(np).CRLT(0).intR > JUGYO(np + 1).CRLT(0).intR Then '1,1,1,1
                            Dim wJyugyo As TblAllJYUGYO
                            wJyugyo = tJYUGYOClones(JUGYO(np))
                            JUGYO(np) = tJYUGYOClones(JUGYO(np + 1))
                            JUGYO(np + 1) = tJYUGYOClones(wJyugyo)
                        ElseIf JUGYO(np).CRLT(0).intR = JUGYO(np + 1).CRLT(0).intR Then
                        End If
                    Next np
                Next J
            Case 3
                For J = 1 To gintJyugyo - 1
                    For np = 1 To gintJyugyo - J
                        If JUGYO(np).CRLT(0).intL > JUGYO(np + 1).CRLT(0).intL Then '1,1,1,1
                            Dim wJyugyo As TblAllJYUGYO
                            wJyugyo = tJYUGYOClones(JUGYO(np))
                            JUGYO(np) = tJYUGYOClones(JUGYO(np + 1))
                            JUGYO(np + 1) = tJYUGYOClones(wJyugyo)
                        ElseIf JUGYO(np).CRLT(0).intL = JUGYO(np + 1).CRLT(0).intL Then
                        End If
                    Next np
                Next J
            Case 4
                For J = 1 To gintJyugyo - 1
                    For np = 1 To gintJyugyo - J
                        If JUGYO(np).CRLT(0).intT > JUGYO(np + 1).CRLT(0).intT Then '1,1,1,1
                            Dim wJyugyo As TblAllJYUGYO
                            wJyugyo = tJYUGYOClones(JUGYO(np))
                            JUGYO(np) = tJYUGYOClones(JUGYO(np + 1))
                            JUGYO(np + 1) = tJYUGYOClones(wJyugyo)
                        ElseIf JUGYO(np).CRLT(0).intT = JUGYO(np + 1).CRLT(0).intT Then
                        End If
                    Next np
                Next J
        End Select

        ' Lessons are renumbered after any reordering, before the grid is rebuilt.
        Call ReNumJyugyo()

        '全画面を再表示
        Call sJSSETALL(False)

        ' Column 0 is cleared for rows 1 to gintJyugyo with the grid disabled, and then the grid
        ' is re-enabled.
        grdJyu.Enabled = False
        For i = 1 To gintJyugyo
            grdJyu.Item(0, i).Value = ""
        Next i
        grdJyu.Enabled = True

        Call frmJyugyo_Paint(Me, True)
        mp = False

    End Sub

    ''' <summary>
    ''' Buttons tagged 0, 1 and 2 start a teacher search, find the next match and find the previous
    ''' match.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command4_2.Click, _Command4_1.Click, _Command4_0.Click ' 次へ コマンドボタンのためのイベント手続き， "Command4"によって実行される
        Dim Index As Integer = eventSender.Tag
        Dim i As Integer

        On Error Resume Next

        If gintJyugyo = 0 Then
            MessageBox.Show(mdi2020.Instance, "授業が未登録です", "授業のサーチ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Select Case Index
            Case 0
                ' Shows Picture3 for choosing the teacher, and moves JNO to 1 so the next search
                ' starts from the top.
                Picture3.Visible = True
                Picture3.Focus()
                JNO = 1

            Case 1
                ' Searches forward from JNO + 1 for a lesson whose teacher equals iSerch. It
                ' scrolls there, selects the teacher cell and moves JNO.
                If iSerch > 0 And iSerch <= gintTeach And JNO < gintJyugyo Then

                    For i = JNO + 1 To gintJyugyo
                        If iSerch = JUGYO(i).CRLT(0).intT Then
                            If grdJyu.DisplayedRowCount(True) > 0 Then
                                grdJyu.FirstDisplayedScrollingRowIndex = i
                            End If
                            grdJyu.ClearSelection()
                            JNO = i
                            grdJyu(2, i).Selected = True

                            Exit For
                        End If
                    Next i
                    ' With no match, the loop leaves i at gintJyugyo + 1, which differs from JNO,
                    ' so the end-reached message appears.
                    If i <> JNO Then
                        MessageBox.Show(mdi2020.Instance, "最後までサーチしました", "授業のサーチ")

                    End If

                End If
            Case 2 '忘れ防止
                ' Searches backward from JNO - 1. It scrolls and moves JNO but selects no cell.
                ' With no match, i ends at 0 and the top-reached message appears.
                If iSerch > 0 And iSerch <= gintTeach And JNO > 1 Then

                    For i = JNO - 1 To 1 Step -1
                        If iSerch = JUGYO(i).CRLT(0).intT Then
                            If grdJyu.DisplayedRowCount(True) > 0 Then
                                grdJyu.FirstDisplayedScrollingRowIndex = i
                            End If
                            JNO = i
                            Exit For
                        End If
                    Next i
                    If i <> JNO Then
                        MessageBox.Show(mdi2020.Instance, "先頭までサーチしました", "授業のサーチ")
                    End If

                End If

        End Select

        ' Repaints with False after any of the three actions, including a search that found
        ' nothing.
        Call frmJyugyo_Paint(Me, False)

    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click '画面ミシン目表示
        ' Opened modelessly, so editing can continue.
        frmMark.Instance.Show()
    End Sub

    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click '前に戻る
        '授業編集画面より抜ける  抜けれないコードを記述
        Static mq As Boolean

        ' A static flag blocks re-entry, and nothing is undone while gintDAME is above 0.
        If mq = True Then Exit Sub

        If gintDAME > 0 Then Exit Sub
        mq = True

        ' Steps one undo back; Command9_Click is the matching redo.
        Call sItteModosi(True)
        mq = False
    End Sub

    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        Dim T As Integer
        Static mr As Boolean

        ' The selected cell's row is needed for the scroll below, so without a selection nothing
        ' happens.
        If grdJyu.SelectedCells.Count > 0 Then
            T = grdJyu.SelectedCells.Item(0).RowIndex
            Dim iCol As Integer : iCol = grdJyu.SelectedCells.Item(0).ColumnIndex
        Else
            Exit Sub
        End If

        If grdJyu.SelectedCells.Count = 0 Then
            grdJyu.ClearSelection()
        End If

        ' A static flag keeps the dialog from being opened twice.
        If mr = True Then Exit Sub
        mr = True

        ' When gintJTANI is 0 it becomes 3 and gstrSJNAME is cleared, before the teacher dialog
        ' opens.
        If gintJTANI = 0 Then
            gstrSJNAME = ""
            gintJTANI = 3
        End If

        ' Both globals are reset before the modal frmJTeachSEL dialog.
        gintJNameJJ = 0
        gintJNameSFlg = 0
        frmJTeachSEL.Instance.ShowDialog(mdi2020.Instance)

        If gintJNameJJ > 0 Then

        End If
        ' Near the bottom, the grid scrolls so the row sits three rows above the end of a page.
        ' Example: iJYUCount 20 and T 30 give a first row of 13.
        If T <= grdJyu.RowCount - 2 And T > iJYUCount - 3 Then
            'グリッドの最下段の場合
            If grdJyu.DisplayedRowCount(True) > 0 Then
                grdJyu.FirstDisplayedScrollingRowIndex = T - iJYUCount + 3
            End If
        Else
            ' Otherwise, a row past half a page and out of view is centred. Example: iJYUCount 20,
            ' T 12 and first row 14 give a new first row of 3. The division is floating-point and
            ' is rounded when stored.
            If T > iJYUCount / 2 And (T < grdJyu.FirstDisplayedScrollingRowIndex Or T > (grdJyu.FirstDisplayedScrollingRowIndex + iJYUCount - 1)) Then
                If grdJyu.DisplayedRowCount(True) > 0 Then
                    grdJyu.FirstDisplayedScrollingRowIndex = T - iJYUCount / 2 + 1
                End If
            End If
        End If
        Call frmJyugyo_Paint(Me, False)
        mr = False
    End Sub

    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click

        Dim T As Integer
        Static ms As Boolean

        ' Pending window messages are handled before the selection is read.
        Application.DoEvents()

        If grdJyu.SelectedCells.Count > 0 Then
            T = grdJyu.SelectedCells.Item(0).RowIndex
            Dim iCol As Integer : iCol = grdJyu.SelectedCells.Item(0).ColumnIndex
        Else
            Exit Sub
        End If


        If ms = True Then Exit Sub
        ms = True

        If gintJTANI = 0 Then
            gstrSJNAME = ""
            gintJTANI = 3
        End If

        gintJNameJJ = 0
        gintJNameSFlg = 0
        ' Same flow as Command7_Click but with frmJTeachDSEL, and it renumbers and rebuilds the
        ' lessons afterwards.
        frmJTeachDSEL.Instance.ShowDialog(mdi2020.Instance)

        If gintJNameJJ > 0 Then

        End If

        If T <= grdJyu.RowCount - 2 And T > iJYUCount - 3 Then
            'グリッドの最下段の場合
            If grdJyu.DisplayedRowCount(True) > 0 Then
                grdJyu.FirstDisplayedScrollingRowIndex = T - iJYUCount + 3
            End If
        Else
            If T > iJYUCount / 2 And (T < grdJyu.FirstDisplayedScrollingRowIndex Or T > (grdJyu.FirstDisplayedScrollingRowIndex + iJYUCount - 1)) Then
                If grdJyu.DisplayedRowCount(True) > 0 Then
                    grdJyu.FirstDisplayedScrollingRowIndex = T - iJYUCount / 2 + 1
                End If
            End If
        End If

        ' Renumbers and rebuilds the lessons before a full repaint.
        Call ReNumJyugyo()
        Call sJSSETALL(False)

        Call frmJyugyo_Paint(Me, True)
        ms = False
    End Sub

    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click '元に戻る
        '授業編集画面より抜ける  抜けれないコードを記述

        Static mt As Boolean

        ' A static flag blocks re-entry, and nothing is redone while gintDAME is above 0.
        If mt = True Then Exit Sub

        If gintDAME > 0 Then Exit Sub
        mt = True

        ' Steps one undo forward, reversing Command6_Click.
        Call sItteModosiUndo(True)
        mt = False
    End Sub

    Public Sub frmJyugyo_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        On Error Resume Next

        Dim i, J As Integer
        ' Clears column 0 for every grid row from 1 on.
        For i = 1 To grdJyu.RowCount() - 1
            grdJyu.Item(0, i).Value = ""
        Next i
        ' J is never assigned, so it is 0 here, and subJCount receives 0 whenever gintJyugyo is 0
        ' or more.
        If J > gintJyugyo Then
            J = 1
        Else
            Call subJCount(J)
        End If

        Call frmJyugyo_Paint(Me, True)


    End Sub


End Class
