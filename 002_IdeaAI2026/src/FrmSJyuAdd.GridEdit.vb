' Handles in-place editing of the lesson grid grdSJyu, where each grid row JNO maps to lesson row
' JNO in wkSENTAKU and each column from 8 onward maps to slot number column minus 7. A
' double-click or F2 either places a text box or combo over the cell in columns 1–5 and 7, or
' toggles that row's mark for a slot. Editing a row past intCRLTMAX grows the lesson count up to
' that row. The handlers share form fields: JNO and JCNO track the current row and slot column,
' and GrdFlg is 1 while the double-click commits any open editor. PreventDoublePainted stops a
' repaint from starting inside another. Mouse-up records the row range for later use, applies
' sRenSen across a dragged slot span and refreshes the teacher and class summary labels.
Option Strict Off
Option Explicit On

Imports System.Runtime

Partial Public Class FrmSJyuAdd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Colin and Rowin are the grid column and row, in that order, as also passed by the F2
    ''' handler. Row 0 is the header row and is ignored.
    ''' </summary>
    Private Sub grdSJyu_DblClick(Colin As Integer, Rowin As Integer)
        Dim RowCTop As Integer
        If Rowin = 0 Then Exit Sub
        Try
            isEdited = True
            ' Slot columns start at 8, so column c is slot c − 7. With numMAX 5, column 13 is slot
            ' 6 and is refused here before any state changes. Columns up to 7 give zero or less
            ' and always pass.
            If Colin - 7 > wkSENTAKU.numMAX Then '指定した単位数をこえた
                MessageBox.Show(mdi2020.Instance, "指定した単位数を超えています", "警告", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End If
            ' Any editor still open is committed first, while GrdFlg is 1. TextName_Leave checks
            ' GrdFlg = 0 before opening the teacher combo or focusing the grid, so neither happens
            ' during this commit and the new editor opened below is not disturbed.
            GrdFlg = 1
            Dim i, j, kflg As Integer
            kflg = 0
            grdSJyu.CausedByMouse = True
            If comboC.Visible = True Then comboC_Leave(comboC, New System.EventArgs())
            If comboL.Visible = True Then ComboL_Leave(comboL, New System.EventArgs())
            If comboR.Visible = True Then comboR_Leave(comboR, New System.EventArgs())
            If comboT.Visible = True Then comboT_Leave(comboT, New System.EventArgs())
            If TextName.Visible = True Then TextName_Leave(TextName, New System.EventArgs())
            If TxtintG.Visible = True Then TxtintG_Leave(TxtintG, New System.EventArgs())

            ' JNO is both the grid row and the index into wkSENTAKU.CRLT and JName. RowCTop is the
            ' slot number, which is only meaningful for columns 8 and above.
            JNO = Rowin
            RowCTop = Colin - 7

            GrdFlg = 0

            If JNO > wkSENTAKU.intCRLTMAX Then 'ダブルクリックした行が配置科目の数より多い場合 
                ' Lesson rows are capped at 50. A double-click further down still grows intCRLTMAX
                ' only to 50.
                If JNO > 50 Then JNO = 50
                Dim TempMAX As Integer = wkSENTAKU.intCRLTMAX
                wkSENTAKU.intCRLTMAX = JNO
                ' Only the new lesson rows are written; the rows above keep their slots. Slots up
                ' to numMAX become "○" and the rest become full-width spaces. For example, numMAX
                ' 5 gives five "○" followed by 27 spaces.
                For i = TempMAX + 1 To wkSENTAKU.intCRLTMAX
                    For j = 1 To 32
                        If j <= wkSENTAKU.numMAX Then
                            Mid(wkSENTAKU.CRLT(i).jFlg, j, 1) = "○"
                        Else
                            Mid(wkSENTAKU.CRLT(i).jFlg, j, 1) = "　"
                        End If
                    Next j
                Next i
                ' After new rows are added, the per-slot counters intDnum and intHnum are zeroed
                ' for all 32 slots. Any intNKJH entry whose intKnum is still 0 gets slot number j
                ' as both intKnum and intJnum.
                For j = 1 To 32
                    wkSENTAKU.intDnum(j) = 0
                    wkSENTAKU.intHnum(j) = 0
                    If wkSENTAKU.intNKJH(j).intKnum = 0 Then
                        wkSENTAKU.intNKJH(j).intKnum = j
                        wkSENTAKU.intNKJH(j).intJnum = j
                    End If
                Next

                grdSJyu(0, Rowin).Value = "" '授業配置がされた科目はマークを消す

                ' In Visual Basic True is −1, so the row count is JNO + 2 except when JNO is 40,
                ' where it becomes 41. For example, JNO 12 gives 14 rows, which is the lessons
                ' plus the header and one empty row.
                grdSJyu.RowCount = JNO + 2 + (JNO = 40)
            Else '最後の授業よりダブルクリックした授業が上
                ' kflg becomes 1 if any slot up to numMAX has intHOPT above 39. That check only
                ' runs when the clicked row is an existing lesson.
                For i = 1 To wkSENTAKU.numMAX
                    If wkSENTAKU.intNKJH(i).intHOPT > 39 Then '同時配置中なら
                        kflg = 1
                        Exit For
                    End If
                Next i
            End If

            ' The guide message appears only when all three hold: the column is teacher, lesson
            ' content, class or room (2–5), a slot had intHOPT over 39, and gintGuideMSG is 0.
            If (Colin > 1 And Colin < 6) And kflg = 1 And Define.gintGuideMSG = 0 Then
                MessageBox.Show(mdi2020.Instance, "この変更を行うと配置済みの確定授業が外れる場合があります。" & vbCr & "外れた場合は、変更後に確定授業としてもう一度配置し直しててください。" & vbCr & vbCr & "表示＆その他オプションの「ガイドメッセージを表示しない」にチェックを付けるとメッセージ表示を省略できます", "イデアのＡＩ時間割 2026 Pro 体験版　")
            End If
            Select Case Colin
                Case 0 '○印で選択
                Case 1 '科目名称

                    ' An empty name cell is prefilled with the previous row's trimmed name. On row
                    ' 1, or when the previous name is blank, it starts empty.
                    If grdSJyu(Colin, Rowin).Value = "" Then
                        If JNO > 1 And Trim(wkSENTAKU.JName(JNO - 1)) <> "" Then
                            TextName.Text = Trim(wkSENTAKU.JName(JNO - 1))
                        Else
                            TextName.Text = ""
                        End If
                    Else
                        TextName.Text = CType(grdSJyu(Colin, Rowin).Value, String)
                    End If

                    TextName.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    TextName.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    ' The editor is widened only when 15 times its current width is below the
                    ' column width. For example, width 10 gives 150; with a 200-wide column it is
                    ' set to 206. Otherwise it keeps its size.
                    If (15 * TextName.Width) < grdSJyu.Columns(1).Width Then
                        TextName.Width = grdSJyu.Columns(1).Width + 6
                    End If

                    TextName.Visible = True
                    Text_Sel(TextName)
                Case 2 '先生
                    ' The teacher combo is refilled through modShell.TeachCHG. If it then holds no
                    ' more items than gintTeach, the flag is reset to −1 and it is refilled once
                    ' more. The stored teacher number intT is used directly as SelectedIndex.
                    modShell.TeachCHG(comboT, TCHGFlg0, False)
                    comboT.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboT.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If comboT.Items.Count <= gintTeach Then 'グローバル変数のgintTeachとTeachの数が違っていたら
                        TCHGFlg0 = -1
                        modShell.TeachCHG(comboT, TCHGFlg0, False)
                    End If
                    If (15 * comboT.Width) < grdSJyu.Columns(2).Width Then
                        comboT.Width = grdSJyu.Columns(2).Width + 6
                    End If
                    comboT.Visible = True
                    If wkSENTAKU.CRLT(JNO).intT > 0 Then
                        comboT.SelectedIndex = wkSENTAKU.CRLT(JNO).intT
                    End If
                    comboT.Focus()
                Case 3 '授業内容
                    ' Same pattern as the teacher combo, using LessonCHG, LCHGFlg0, gintLesson and
                    ' the row's intL.
                    modShell.LessonCHG(comboL, LCHGFlg0, False)
                    comboL.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboL.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If comboL.Items.Count <= gintLesson Then 'グローバル変数のgintLessonとLessonの数が違っていたら
                        LCHGFlg0 = -1
                        modShell.LessonCHG(comboL, LCHGFlg0, False)
                    End If
                    If (15 * comboL.Width) < grdSJyu.Columns(3).Width Then
                        comboL.Width = grdSJyu.Columns(3).Width + 6
                    End If
                    comboL.Visible = True
                    If wkSENTAKU.CRLT(JNO).intL > 0 Then
                        comboL.SelectedIndex = wkSENTAKU.CRLT(JNO).intL
                    End If
                    comboL.Focus()
                Case 4 'クラス
                    ' Same pattern, using ClassCHG, CCHGFlg0, gintClass and the row's intC.
                    modShell.ClassCHG(comboC, CCHGFlg0, False)
                    comboC.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboC.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If comboC.Items.Count <= gintClass Then 'グローバル変数のgintClassとClassの数が違っていたら
                        CCHGFlg0 = -1
                        modShell.ClassCHG(comboC, CCHGFlg0, False)
                    End If
                    If (15 * comboC.Width) < grdSJyu.Columns(4).Width Then
                        comboC.Width = grdSJyu.Columns(4).Width + 6
                    End If
                    comboC.Visible = True
                    If wkSENTAKU.CRLT(JNO).intC > 0 Then
                        comboC.SelectedIndex = wkSENTAKU.CRLT(JNO).intC
                    End If
                    comboC.Focus()
                Case 5 '教室
                    ' Same pattern, using RoomCHG, RCHGFlg0, gintRoom and the row's intR.
                    modShell.RoomCHG(comboR, RCHGFlg0, False)
                    comboR.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboR.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If comboR.Items.Count <= gintRoom Then 'グローバル変数のgintRoomとRoomの数が違っていたら
                        RCHGFlg0 = -1
                        modShell.RoomCHG(comboR, RCHGFlg0, False)
                    End If
                    If (15 * comboR.Width) < grdSJyu.Columns(5).Width Then
                        comboR.Width = grdSJyu.Columns(5).Width + 6
                    End If
                    comboR.Visible = True
                    If wkSENTAKU.CRLT(JNO).intR > 0 Then
                        comboR.SelectedIndex = wkSENTAKU.CRLT(JNO).intR
                    End If
                    comboR.Focus()
                Case 7
                    ' Column 7 edits the row's intG as text in TxtintG. Its width is compared
                    ' against column 5's width, not column 7's.
                    TxtintG.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    TxtintG.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If (15 * TxtintG.Width) < grdSJyu.Columns(5).Width Then
                        TxtintG.Width = grdSJyu.Columns(5).Width + 6
                    End If
                    TxtintG.Text = CType(wkSENTAKU.CRLT(JNO).intG, String)
                    TxtintG.Visible = True
                    TxtintG.Focus()
                Case 6
                Case 8 To 39
                    i = Colin - 7
                    If i > wkSENTAKU.numMAX Then 'この科目が最大値なら
                        i = wkSENTAKU.numMAX
                        JNO = i
                        Exit Sub
                    Else
                        'この科目がまだ日程に登録されていない
                    End If

                    ' Each double-click flips one character of jFlg, at position RowCTop, between
                    ' "○" and a full-width space. For example, a second double-click on column 10
                    ' restores slot 3 to its earlier mark.
                    If Mid(wkSENTAKU.CRLT(JNO).jFlg, RowCTop, 1) = "○" Then
                        Mid(wkSENTAKU.CRLT(JNO).jFlg, RowCTop, 1) = "　"
                    Else
                        Mid(wkSENTAKU.CRLT(JNO).jFlg, RowCTop, 1) = "○"
                    End If
                    If JNO < grdSJyu.RowCount Then
                    End If

                    grdSJyu(0, Rowin).Value = "" '授業配置がされた科目はマークを消す

                    ' The cell text comes from the slot's intHOPT, not from the jFlg value just
                    ' toggled. Values 0 and 1 clear the cell. Groups 10–13 and 30–33 show ○ ＜ － ＞,
                    ' and groups 20–23 and 40–43 show 確 ≪ ＝ ≫. Values 14–19, 34–39 and anything
                    ' else leave the cell as it was.
                    Select Case wkSENTAKU.intNKJH(RowCTop).intHOPT
                        Case 0
                            grdSJyu(RowCTop + 7, Rowin).Value = ""
                        Case 1
                            grdSJyu(RowCTop + 7, Rowin).Value = ""

                        Case 10 '固定授業配置
                            grdSJyu(RowCTop + 7, Rowin).Value = "○"
                        Case 11
                            grdSJyu(RowCTop + 7, Rowin).Value = "＜"
                        Case 12
                            grdSJyu(RowCTop + 7, Rowin).Value = "－"
                        Case 13
                            grdSJyu(RowCTop + 7, Rowin).Value = "＞"
                        Case 14 To 19

                        Case 20 '固定授業配置
                            grdSJyu(RowCTop + 7, Rowin).Value = "確"
                        Case 21
                            grdSJyu(RowCTop + 7, Rowin).Value = "≪"
                        Case 22
                            grdSJyu(RowCTop + 7, Rowin).Value = "＝"
                        Case 23
                            grdSJyu(RowCTop + 7, Rowin).Value = "≫"

                        Case 30 '固定授業配置
                            grdSJyu(RowCTop + 7, Rowin).Value = "○"
                        Case 31
                            grdSJyu(RowCTop + 7, Rowin).Value = "＜"
                        Case 32
                            grdSJyu(RowCTop + 7, Rowin).Value = "－"
                        Case 33
                            grdSJyu(RowCTop + 7, Rowin).Value = "＞"
                        Case 34 To 39

                        Case 40 '固定授業配置
                            grdSJyu(RowCTop + 7, Rowin).Value = "確"
                        Case 41
                            grdSJyu(RowCTop + 7, Rowin).Value = "≪"
                        Case 42
                            grdSJyu(RowCTop + 7, Rowin).Value = "＝"
                        Case 43
                            grdSJyu(RowCTop + 7, Rowin).Value = "≫"
                    End Select

                Case Else

            End Select
            ' After any column's edit, wkSENTAKU is checked by CheckAndFixSENTAKU. Then the
            ' column-0 marks are cleared on every data row, and rows 1 to the last row are redrawn
            ' by GridRenew.
            wkSENTAKU.CheckAndFixSENTAKU()
            For i = 1 To grdSJyu.RowCount - 1
                grdSJyu(0, i).Value = ""
            Next i
            GridRenew(1, grdSJyu.RowCount - 1)

            ' The flag is set around both paint calls, so a handler triggered while painting sees
            ' it as True and skips its own repaint.
            If PreventDoublePainted = False Then
                PreventDoublePainted = True
                sfrmPaintALLnMe(Me, False)
                FrmSJyuAdd_Paint(Me)
                PreventDoublePainted = False
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub grdSJyu_KeyUp(sender As Object, e As KeyEventArgs) Handles grdSJyu.KeyUp
        ' F2 opens the same editor as a double-click on the first selected cell. CausedByMouse is
        ' cleared afterwards, because grdSJyu_DblClick sets it to True.
        If grdSJyu.SelectedCells.Count > 0 Then
            Dim ROWSEL, COLSEL As Integer
            ROWSEL = grdSJyu.SelectedCells(0).RowIndex
            COLSEL = grdSJyu.SelectedCells(0).ColumnIndex

            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.F2
                    grdSJyu_DblClick(COLSEL, ROWSEL)
                Case Else

            End Select

            grdSJyu.CausedByMouse = False
        End If

        If e.KeyData = System.Windows.Forms.Keys.Right OrElse e.KeyData = System.Windows.Forms.Keys.Left OrElse e.KeyData = System.Windows.Forms.Keys.Up OrElse e.KeyData = System.Windows.Forms.Keys.Down Then
            grdSJyu.CausedByMouse = False
        End If

    End Sub

    Private Sub grdSJyu_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdSJyu.CellMouseUp
        Dim fX As Single
        Dim fY As Single
        fX = e.X
        fY = e.Y
        Try
            ' A right-click on a data row records the clicked row in popSaddINDEX and the selected
            ' row range in MultiJINDEXaddF and MultiJINDEXaddT.
            If e.Button = System.Windows.Forms.MouseButtons.Right AndAlso e.RowIndex > 0 Then
                grdSJyu.Focus() '右クリックしたグリッドにフォーカスを移す

                Dim i As Single
                i = e.Y

                If 0 >= i Then Exit Sub
                Dim Rowin As Integer
                Rowin = e.RowIndex

                ' e.Y is measured from the top of the clicked cell, and the clicked row's height
                ' is subtracted until it is no longer positive. With Y 5 and height 20, one pass
                ' leaves −15 and Rowin one past the row, and the decrement below brings it back to
                ' the clicked row.
                Do While i > 0 And Rowin < grdSJyu.RowCount
                    i = i - grdSJyu.Rows(e.RowIndex).Height
                    Rowin += 1
                    If Rowin < grdSJyu.RowCount Then
                    End If
                Loop

                Rowin += -1
                ' Rows more than one past the last lesson do not record anything. The first empty
                ' row, intCRLTMAX + 1, is still accepted.
                If Rowin > wkSENTAKU.intCRLTMAX + 1 Then
                    Exit Sub
                End If
                popSaddINDEX = Rowin

                ' SelectedCells can list cells in either order, so the first and last rows are
                ' sorted into F ≤ T. They are then clamped to 1…intCRLTMAX. For example, rows 7
                ' and 3 with 5 lessons give F 3 and T 5.
                If grdSJyu.SelectedCells(0).RowIndex > grdSJyu.SelectedCells(grdSJyu.SelectedCells.Count - 1).RowIndex Then
                    MultiJINDEXaddF = grdSJyu.SelectedCells(grdSJyu.SelectedCells.Count - 1).RowIndex
                    MultiJINDEXaddT = grdSJyu.SelectedCells(0).RowIndex
                Else
                    MultiJINDEXaddT = grdSJyu.SelectedCells(grdSJyu.SelectedCells.Count - 1).RowIndex
                    MultiJINDEXaddF = grdSJyu.SelectedCells(0).RowIndex
                End If
                If MultiJINDEXaddT > wkSENTAKU.intCRLTMAX Then MultiJINDEXaddT = wkSENTAKU.intCRLTMAX
                If MultiJINDEXaddF <= 0 Then MultiJINDEXaddF = 1


            ElseIf e.Button = System.Windows.Forms.MouseButtons.Left AndAlso e.RowIndex > 0 Then
                If grdSJyu.SelectedCells.Count <= 0 Then Exit Sub
                ROWSEL = e.RowIndex
                COLSEL = e.ColumnIndex
                Dim BRow, LSO As Integer
                BRow = ROWSEL

                JCNO = COLSEL

                LSO = BRow

                ' On lesson rows, a release column past the last slot is pulled back to the last
                ' slot column, 7 + numMAX.
                If LSO <= wkSENTAKU.intCRLTMAX Then
                    If COLI - 7 > wkSENTAKU.numMAX Then
                    End If
                    If COLSEL - 7 > wkSENTAKU.numMAX Then
                        COLSEL = 7 + wkSENTAKU.numMAX
                    End If
                End If

                ' Nothing below runs if either COLI or the release column lies beyond numMAX.
                If COLI - 7 > wkSENTAKU.numMAX OrElse COLSEL - 7 > wkSENTAKU.numMAX Then Exit Sub
                Dim ColSta, ColFin, RowSta, RowFin As Integer
                ' When COLI and the release column are both slot columns and differ, the slot span
                ' between them is ordered and passed to sRenSen with wkSENTAKU and 2. For example,
                ' COLI 12 and release column 9 give ColSta 2 and ColFin 5. The loop that follows
                ' reuses RowFin as its counter.
                If COLI > 7 And COLSEL > 7 And COLI <> COLSEL Then

                    If COLI > COLSEL Then
                        ColSta = COLSEL - 7
                        ColFin = COLI - 7
                    Else
                        ColSta = COLI - 7
                        ColFin = COLSEL - 7
                    End If
                    If ROWI > ROWSEL Then
                        RowSta = ROWSEL
                        RowFin = ROWI
                    Else
                        RowSta = ROWI
                        RowFin = ROWSEL
                    End If

                    isEdited = True

                    sRenSen(wkSENTAKU, ColSta, ColFin, 2)
                    For RowFin = 1 To wkSENTAKU.intCRLTMAX
                        grdSJyu(0, RowFin).Value = ""
                    Next
                End If
                ' JCNO is set to COLI after the span handling, replacing the release column
                ' assigned earlier.
                JCNO = COLI


                ' The summary labels below are refreshed only for existing lesson rows.
                If LSO > wkSENTAKU.intCRLTMAX Then Exit Sub
                Dim JD, LD, TD, CD, RD As Integer
                Dim JDDD, LDDD, TDDD, CDDD, RDDD As Integer
                Dim CJD, CLD As Integer

                CD = wkSENTAKU.CRLT(LSO).intC
                TD = wkSENTAKU.CRLT(LSO).intT
                RD = wkSENTAKU.numMAX

                ' fTJcheck fills JD, LD and the other outputs for teacher TD. The label turns red
                ' only when it returns a positive value and LDDD is not 1; otherwise it uses a
                ' system color.
                If fTJcheck(TD, TDDD, JD, LD, JDDD, LDDD) > 0 AndAlso LDDD <> 1 Then
                    _lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                Else
                    _lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
                End If
                ' The teacher's name is shown only for numbers 1 to gintTeach, which guards the
                ' Teach array index. The counts JD / LD are shown in every case.
                If (TD <= gintTeach And TD > 0) Then
                    _lblT_0.Text = Trim(Teach(TD).strName) & "先生の授業"
                Else
                    _lblT_0.Text = ""
                End If
                _lblT_1.Text = CType(JD, String) & " / " & CType(LD, String)

                ' fCJcheck does the same for class CD: a positive result makes the label red. The
                ' label shows CDDD / RDDD. RD is not passed to it.
                If fCJcheck(CD, CJD, CDDD, RDDD, CLD) > 0 Then
                    _lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                Else
                    _lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
                End If
                If (CD <= gintClass And CD > 0) Then
                    _lblC_0.Text = Trim(Class_Renamed(CD).strName) & " の授業"
                Else
                    _lblC_0.Text = ""
                End If
                _lblC_1.Text = CType(CDDD, String) & " / " & CType(RDDD, String)

                If PreventDoublePainted = False Then
                    PreventDoublePainted = True

                    ' ColSta and ColFin are still 0 unless a slot span was processed above, so
                    ' sJSSETALL and the full repaint run only after sRenSen.
                    If ColSta > 0 AndAlso ColFin > 0 Then
                        sJSSETALL(True)
                        sfrmPaintALLnMe(Me, False)
                    End If
                    FrmSJyuAdd_Paint(Me)
                    PreventDoublePainted = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub grdSJyu_SelectionChanged(sender As Object, e As EventArgs) Handles grdSJyu.SelectionChanged
        ' prevJNO is Static, so it keeps the last selected row between calls. Changing rows resets
        ' JCNO to slot column 8.
        Static prevJNO As Integer
        If grdSJyu.SelectedCells.Count > 0 AndAlso Not grdSJyu.Pasting Then
            ' Rows from 1 up to two past the last lesson can become JNO. A selection while the
            ' grid is pasting is ignored.
            If grdSJyu.SelectedCells(0).RowIndex > 0 AndAlso grdSJyu.SelectedCells(0).RowIndex <= wkSENTAKU.intCRLTMAX + 2 Then
                JNO = grdSJyu.SelectedCells(0).RowIndex
                ' JCNO follows the selected column only for non-empty slot cells. The reset to 8
                ' on the next line overrides this whenever the row changed.
                If grdSJyu.SelectedCells(0).Value <> "" AndAlso JCNO <> grdSJyu.SelectedCells(0).ColumnIndex AndAlso grdSJyu.SelectedCells(0).ColumnIndex >= 8 Then
                    JCNO = grdSJyu.SelectedCells(0).ColumnIndex
                End If
                If prevJNO <> JNO Then JCNO = 8
                prevJNO = JNO
                ' The current cell is moved to the first selected cell when there is none or it
                ' lies outside the selection, keeping it on the row that JNO points to.
                If grdSJyu.CurrentCell Is Nothing OrElse Not grdSJyu.CurrentCell.Selected Then grdSJyu.CurrentCell = grdSJyu.SelectedCells(0)
                ' Repainting waits until sFin is set and happens only for rows up to 50, matching
                ' the lesson cap.
                If sFin AndAlso JNO < 51 Then
                    If PreventDoublePainted = False Then
                        PreventDoublePainted = True
                        FrmSJyuAdd_Paint(Me)
                        PreventDoublePainted = False
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextName_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles TextName.KeyPress
        ' Enter (character 13) commits the name through the same path as losing focus.
        If Asc(eventArgs.KeyChar) = 13 Then
            TextName_Leave(TextName, New System.EventArgs())
        End If
    End Sub

    Private Sub TextName_KeyUp(eventSender As Object, eventArgs As KeyEventArgs) Handles TextName.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Return

            Case System.Windows.Forms.Keys.Escape
                ' Escape puts back the stored name before committing, so TextName_Leave sees no
                ' change and writes no name.
                TextName.Text = Trim(wkSENTAKU.JName(JNO))
                TextName_Leave(TextName, New System.EventArgs())

            Case 34
                KeyCode = 39 '全角の「'」
            Case -32408
                KeyCode = -32410 '半角の「'」

        End Select
        ' Handled is set only when the key value is 0.
        If KeyCode = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    '授業入力中
    Private Sub TextName_Leave(eventSender As Object, eventArgs As EventArgs) Handles TextName.Leave

        ' Until sFin is set, losing focus changes nothing.
        If sFin = False Then Exit Sub
        Dim flgG As Integer = 0
        Dim JNOonMemory As Integer
        Try
            isEdited = True
            Dim i, j As Integer

            ' Typing on a row past the last lesson extends the lesson count to that row. Rows after
            ' the old last row through JNO get "○" in every slot up to numMAX.
            If JNO > wkSENTAKU.intCRLTMAX Then '新しい授業を入力する場合
                ' flgG records that this edit created new rows. Unlike the double-click path, only
                ' slots 1 to numMAX are set to "○", and the other characters of jFlg are left as
                ' they were.
                flgG = 1
                If JNO > wkSENTAKU.intCRLTMAX Then
                    Dim TempMAX As Integer = wkSENTAKU.intCRLTMAX
                    wkSENTAKU.intCRLTMAX = JNO
                    For i = TempMAX + 1 To wkSENTAKU.intCRLTMAX
                        For j = 1 To wkSENTAKU.numMAX
                            Mid(wkSENTAKU.CRLT(i).jFlg, j, 1) = "○"
                        Next
                    Next
                End If
            End If
            If Trim(TextName.Text) <> Trim(wkSENTAKU.JName(JNO)) Then '授業名が変わっていたら
                If flgG = 0 Then
                End If
                ' All three name fields get the text after fstrCRcut and Trim. The grid cell gets
                ' the trimmed text as typed.
                wkSENTAKU.JName(JNO) = Trim(fstrCRcut((TextName.Text), 0))
                wkSENTAKU.JName1(JNO) = Trim(fstrCRcut((TextName.Text), 0))
                wkSENTAKU.JName2(JNO) = Trim(fstrCRcut((TextName.Text), 0))
                JNOonMemory = JNO
                grdSJyu(1, JNO).Value = Trim(TextName.Text)
            End If
            TextName.Visible = False
            ' JNOonMemory is set only when the name changed, so the teacher combo opens only when
            ' three things hold: a new name was entered, the row has no teacher yet, and the
            ' commit was not started by a double-click (GrdFlg 0). It is then preselected with the
            ' previous row's teacher when that row has one.
            If wkSENTAKU.CRLT(JNO).intT = 0 And GrdFlg = 0 And JNO = JNOonMemory Then
                comboT.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(2, JNO, False).Top
                comboT.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(2, JNO, False).Left
                comboT.Visible = True
                If JNO > 1 Then
                    If wkSENTAKU.CRLT(JNO - 1).intT > 0 Then
                        comboT.SelectedIndex = wkSENTAKU.CRLT(JNO - 1).intT
                    End If
                Else
                    If wkSENTAKU.CRLT(JNO).intT > 0 Then
                        comboT.SelectedIndex = wkSENTAKU.CRLT(JNO).intT
                    End If
                End If
                comboT.Focus()
            Else
                If GrdFlg = 0 Then grdSJyu.Focus()
            End If

            ' SenPrepare runs after every commit, whether or not the name changed.
            SenPrepare()

        Catch ex As Exception

        End Try
    End Sub
End Class
