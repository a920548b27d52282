' Handles in-place editing of the elective-lesson grid grdSJyu. Double-click, Enter and F2 all go
' through grdSJyu_DblClick, which does one of three things: lays an editor control over the cell,
' toggles a slot mark, or adds lesson rows to Sentaku(SNo). The mouse-up handler fills popupDEF1
' for the right-click menu, or handles a left-click selection span and updates the teacher and
' class labels. State is shared through Sentaku(SNo), the editor controls, CausedByMouse and the
' PreventDoublePainted guard. Option Strict Off is needed for the Boolean-as-number row count and
' for comparing cell values with "".
Option Strict Off
Option Explicit On

Imports IdeaAI2026
Imports IdeaAI2026.Define

Partial Public Class frmSJyugyo
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Column layout: 1 name, 2 teacher, 3 講座, 4 class, 5 room, 7 intG, and 8 to 39 are slots 1 to
    ''' 32, so slot = Colin - 7. Row 0 is ignored. Any exception is caught and the handler ends with
    ''' no message.
    ''' </summary>
    Private Sub grdSJyu_DblClick(ByVal Colin As Integer, ByVal Rowin As Integer)
        Dim i, j, jj, jjj, js, str1 As Integer
        If Rowin = 0 Then Exit Sub
        Try
            ' For name and combo columns, Colin - 7 is zero or less, so only slot columns trip
            ' this. Example: with numMAX = 6, Colin = 14 gives slot 7 and the warning.
            If Colin - 7 > Sentaku(SNo).numMAX Then
                MessageBox.Show(mdi2020.Instance, "指定した単位数を超えています", "警告", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If


            ' GrdFlg stays 1 only while the Leave handlers below run, and is reset once they
            ' return.
            GrdFlg = 1

            Dim PKFlg As Integer
            PKFlg = 0

            grdSJyu.CausedByMouse = True         'TST 

            ' Any open editor is committed through its own Leave handler before another is placed.
            ' This keeps a pending value from being lost when the same control is moved to a new
            ' cell.
            If comboC.Visible Then comboC_Leave(comboC, New EventArgs())
            If comboL.Visible Then ComboL_Leave(comboL, New EventArgs())
            If comboR.Visible Then comboR_Leave(comboR, New EventArgs())
            If comboT.Visible Then comboT_Leave(comboT, New EventArgs())
            If TextName.Visible Then TextName_Leave(TextName, New EventArgs())
            If TxtintG.Visible Then TxtintG_Leave(TxtintG, New EventArgs())

            JNO = Rowin
            jj = Colin - 7      'For文で正しく机数を抜くよう修正しました。
            GrdFlg = 0
            If SNo <= 0 Then
                MessageBox.Show(mdi2020.Instance, "[新規]ボタンをクリックして、選択科目を登録して下さい", "選択科目が存在しません")
                Exit Sub
            End If
            ' Clicking below the last lesson extends the lesson count to that row, capped at 50,
            ' and marks the new rows (the rows above keep theirs): slots 1 to numMAX become "○"
            ' and later slots a full-width space.
            If JNO > Sentaku(SNo).intCRLTMAX Then
                '授業の数空枠以降の場合は空枠は１つにする。
                TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
                ' The extension path uses the same bookkeeping as a slot toggle: counters raised,
                ' gintUpdateFlg set, and sItteS called before Sentaku is changed.
                gintUpdateFlg = 1
                sItteS(SNo)
                If (JNO > 50) Then
                    JNO = 50
                End If
                ' Only rows TempMAX + 1 to the new intCRLTMAX are filled. For example, intCRLTMAX
                ' = 5 and a click on row 8 fills rows 6 to 8.
                Dim TempMAX As Integer = Sentaku(SNo).intCRLTMAX
                Sentaku(SNo).intCRLTMAX = JNO
                For i = TempMAX + 1 To Sentaku(SNo).intCRLTMAX
                    For j = 1 To 32
                        If j > Sentaku(SNo).numMAX Then
                            ' The Mid statement overwrites characters in place and never lengthens
                            ' the string, so each jFlg must already be at least 32 characters
                            ' long.
                            Mid(Sentaku(SNo).CRLT(i).jFlg, j, 1) = "　"
                        Else
                            Mid(Sentaku(SNo).CRLT(i).jFlg, j, 1) = "○"
                        End If
                    Next
                Next
                ' Per-slot counts are cleared. Any slot whose intKnum is still 0 gets its own
                ' index as both intKnum and intJnum, so slot 4 becomes 4/4.
                For j = 1 To 32       '最大人数分ループに変更しました。
                    Sentaku(SNo).intDnum(j) = 0
                    Sentaku(SNo).intHnum(j) = 0
                    If Sentaku(SNo).intNKJH(j).intKnum = 0 Then
                        Sentaku(SNo).intNKJH(j).intKnum = j
                        Sentaku(SNo).intNKJH(j).intJnum = j   'ds
                    End If
                Next
                ' Once the data has changed, sOutS and sJSSETALL(False) run on it before the grid
                ' is resized.
                sOutS(SNo, 0)
                MainAndSub.sJSSETALL(False)

                '*****END***********  

                str1 = Colin
                grdSJyu(0, Rowin).Value = ""

                ' Comparing the Boolean with False gives a Boolean, and True counts as -1 in
                ' arithmetic here. So JNO = 10 gives 12 rows, but JNO = 40 gives 41.
                grdSJyu.RowCount = JNO + 2 + ((JNO = 40) <> False)  '40なら-１
            Else
                '授業の数空枠以外の場合は　ROWの選択科目の行数を定義
                For i = 1 To Sentaku(SNo).numMAX
                    ' A slot with intHOPT above 39 (the 40-range codes shown as 確, ≪, ＝ or ≫
                    ' below) sets PKFlg. That triggers the guide warning when a column 2 to 5 is
                    ' edited.
                    If Sentaku(SNo).intNKJH(i).intHOPT > 39 Then
                        PKFlg = 1
                        Exit For
                    End If
                Next
            End If
            ' The condition covers columns 2 to 5 only, and is skipped when gintGuideMSG is
            ' nonzero.
            If Colin > 1 And Colin < 6 And PKFlg = 1 And gintGuideMSG = 0 Then
                MessageBox.Show(mdi2020.Instance, "この変更を行うと配置済みの確定授業が外れる場合があります。" & vbCr &
                  "外れた場合は、変更後に確定授業としてもう一度配置し直しててください。" & vbCr & vbCr &
                  "表示＆その他オプションの「ガイドメッセージを表示しない」にチェックを付けるとメッセージ表示を省略できます",
                  "イデアのＡＩ時間割 2026 Pro 体験版　")
            End If
            Select Case Colin
                Case 0
                Case 1  '名称
                    ' With Option Strict Off, an empty cell whose Value is Nothing also compares
                    ' equal to "". An empty name cell is then prefilled from the row above, when
                    ' there is one.
                    If (grdSJyu(Colin, Rowin).Value = "") Then
                        If JNO > 1 And Trim(Sentaku(SNo).JName(JNO - 1)) <> "" Then TextName.Text = Trim(Sentaku(SNo).JName(JNO - 1)) Else TextName.Text = ""
                    Else
                        TextName.Text = grdSJyu(Colin, Rowin).Value
                    End If
                    TextName.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    TextName.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If 15 * TextName.Width < grdSJyu.Columns(1).Width Then TextName.Width = grdSJyu.Columns(1).Width + 6
                    TextName.Visible = True
                    Text_Sel(TextName)
                Case 2  '教師comboT使用
                    ' The list is expected to hold more than gintTeach entries. If it does not,
                    ' TCHGFlg0 is set and TeachCHG rebuilds it. Lesson, class and room follow the
                    ' same pattern.
                    Call TeachCHG(comboT, TCHGFlg0, False)                                              '2015/02/27
                    comboT.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboT.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If (comboT.Items.Count <= gintTeach) Then
                        TCHGFlg0 = True
                        TeachCHG(comboT, TCHGFlg0, False)
                    End If
                    If 15 * comboT.Width < grdSJyu.Columns(2).Width Then comboT.Width = grdSJyu.Columns(2).Width + 6
                    comboT.Visible = True
                    ' The stored teacher number is used directly as SelectedIndex, so list
                    ' position i must match teacher number i. A value of 0 leaves the selection as
                    ' built.
                    If Sentaku(SNo).CRLT(JNO).intT > 0 Then
                        comboT.SelectedIndex = Sentaku(SNo).CRLT(JNO).intT
                    End If
                    comboT.Focus()
                Case 3  '講座
                    Call LessonCHG(comboL, LCHGFlg0, False)                                              '2015/02/27
                    comboL.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboL.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If (comboL.Items.Count <= gintLesson) Then
                        LCHGFlg0 = True
                        LessonCHG(comboL, LCHGFlg0, False)
                    End If
                    If 15 * comboL.Width < grdSJyu.Columns(3).Width Then comboL.Width = grdSJyu.Columns(3).Width + 6
                    comboL.Visible = True
                    If Sentaku(SNo).CRLT(JNO).intL > 0 Then
                        comboL.SelectedIndex = Sentaku(SNo).CRLT(JNO).intL
                    End If
                    comboL.Focus()
                Case 4  'Class【クラス】
                    Call ClassCHG(comboC, CCHGFlg0, False)
                    comboC.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboC.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If (comboC.Items.Count <= gintClass) Then
                        CCHGFlg0 = True
                        ClassCHG(comboC, CCHGFlg0, False)
                    End If
                    If 15 * comboC.Width < grdSJyu.Columns(4).Width Then comboC.Width = grdSJyu.Columns(4).Width + 6
                    comboC.Visible = True
                    If Sentaku(SNo).CRLT(JNO).intC > 0 Then
                        comboC.SelectedIndex = Sentaku(SNo).CRLT(JNO).intC
                    End If
                    comboC.Focus()

                Case 5
                    Call RoomCHG(comboR, RCHGFlg0, False)                                              '2015/02/27
                    comboR.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    comboR.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left

                    If (comboR.Items.Count <= gintRoom) Then
                        RCHGFlg0 = True
                        RoomCHG(comboR, RCHGFlg0, False)
                    End If
                    If 15 * comboR.Width < grdSJyu.Columns(5).Width Then comboR.Width = grdSJyu.Columns(5).Width + 6
                    comboR.Visible = True
                    If Sentaku(SNo).CRLT(JNO).intR > 0 Then
                        comboR.SelectedIndex = Sentaku(SNo).CRLT(JNO).intR
                    End If
                    comboR.Focus()
                Case 7                         '2017・10 授業固定表示
                    TxtintG.Top = grdSJyu.Top + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Top
                    TxtintG.Left = grdSJyu.Left + grdSJyu.GetCellDisplayRectangle(Colin, Rowin, False).Left
                    If 15 * TxtintG.Width < grdSJyu.Columns(5).Width Then TxtintG.Width = grdSJyu.Columns(5).Width + 6
                    ' intG is shown as text and edited in TxtintG; its Leave handler is the one
                    ' called at the top when it is open.
                    TxtintG.Text = Sentaku(SNo).CRLT(JNO).intG
                    TxtintG.Visible = True
                    TxtintG.Focus()
                Case 6
                Case 8 To 39                      '通常の○☆の表示
                    i = Colin - 7
                    ' This repeats the slot-range check made on entry, which ends the handler
                    ' before anything changes.
                    If i > Sentaku(SNo).numMAX Then
                        i = Sentaku(SNo).numMAX

                        Exit Sub
                    End If
                    TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
                    gintUpdateFlg = 1
                    sItteS(SNo)
                    With Sentaku(SNo).CRLT(JNO)
                        If Mid(.jFlg, jj, 1) = "○" Then
                            Mid(.jFlg, jj, 1) = "　"
                        Else
                            Mid(.jFlg, jj, 1) = "○"
                        End If
                    End With
                    ' A single slot is passed as the range i to i. The drag path passes Cs to Ce
                    ' to sRenSen.
                    sJOutSen(SNo, i, i, 2)

                    If (JNO < grdSJyu.RowCount) Then
                    End If

                    grdSJyu(0, Rowin).Value = ""
                    ' The units digit picks the shape: 0 ○/確, 1 ＜/≪, 2 －/＝, 3 ＞/≫. Tens 10 and 30
                    ' use the single form, and 20 and 40 the double form. Codes 0 and 1 give a
                    ' blank.
                    Select Case Sentaku(SNo).intNKJH(jj).intHOPT   '2016/06/16
                        Case 0, 1
                            grdSJyu(jj + 7, Rowin).Value = ""
                        Case 10, 30
                            grdSJyu(jj + 7, Rowin).Value = "○"
                        Case 20, 40
                            grdSJyu(jj + 7, Rowin).Value = "確"
                        Case 11, 31
                            grdSJyu(jj + 7, Rowin).Value = "＜"
                        Case 21, 41
                            grdSJyu(jj + 7, Rowin).Value = "≪"
                        Case 12, 32
                            grdSJyu(jj + 7, Rowin).Value = "－"
                        Case 22, 42
                            grdSJyu(jj + 7, Rowin).Value = "＝"
                        Case 13, 33
                            grdSJyu(jj + 7, Rowin).Value = "＞"
                        Case 23, 43
                            grdSJyu(jj + 7, Rowin).Value = "≫"
                    End Select


            End Select

            ' Column 0 is blanked on every data row before GridRenew redraws rows 1 to RowCount -
            ' 1.
            For j = 1 To grdSJyu.RowCount - 1
                grdSJyu.Item(0, j).Value = ""
            Next
            GridRenew(1, grdSJyu.RowCount - 1)
            ' PreventDoublePainted keeps the full repaint from starting again while one is already
            ' running, since both mouse handlers use it.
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
    ''' Enter (character 13) acts like a double-click on the first selected cell.
    ''' </summary>
    Private Sub grdSJyu_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdSJyu.KeyPress
        Dim SR As Integer
        Dim SC As Integer
        If grdSJyu.SelectedCells.Count > 0 Then
            SR = grdSJyu.SelectedCells(0).RowIndex
            SC = grdSJyu.SelectedCells(0).ColumnIndex
            If Asc(e.KeyChar) = 13 Then
                Call grdSJyu_DblClick(SC, SR)
            End If
        End If
    End Sub
    ''' <summary>
    ''' F2 opens the editor in the same way. Any key with a selection, and the arrow keys, clear
    ''' CausedByMouse, which grdSJyu_DblClick sets to True.
    ''' </summary>
    Private Sub grdSJyu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSJyu.KeyUp
        Dim SR As Integer
        Dim SC As Integer
        If grdSJyu.SelectedCells.Count > 0 Then
            SR = grdSJyu.SelectedCells(0).RowIndex
            SC = grdSJyu.SelectedCells(0).ColumnIndex
            Select Case e.KeyCode
                Case Keys.F2
                    Call grdSJyu_DblClick(SC, SR)
            End Select
            grdSJyu.CausedByMouse = False  'TST
        End If
        If e.KeyData = Keys.Right OrElse e.KeyData = Keys.Left OrElse
            e.KeyData = Keys.Up OrElse e.KeyData = Keys.Down Then grdSJyu.CausedByMouse = False  'TST
        Exit Sub
    End Sub

    ''' <summary>
    ''' A right-click fills popupDEF1 and shows the context menu. A left-click inside the lesson
    ''' rows applies a selected slot span and refreshes the teacher and class labels.
    ''' </summary>
    Private Sub grdSJyu_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdSJyu.CellMouseUp
        Dim Xp, Yp As Single
        Xp = e.X
        Yp = e.Y
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right And e.RowIndex > 0 Then
                'マウスの右クリック
                Dim J As Integer
                Me.Activate()
                With grdSJyu
                    .Focus()
                End With
                Yp = e.Y
                ' e.Y is measured inside the clicked cell, so 0 ends the handler here.
                If Yp <= 0 Or SNo <= 0 Then Exit Sub
                With grdSJyu
                    J = e.RowIndex    'TST
                    ' Row heights are subtracted until Y is used up, then one is taken back. For
                    ' example, with Y = 5 and height 20, one pass gives J = RowIndex + 1, and the
                    ' final J is RowIndex.
                    While Yp > 0 And J < grdSJyu.RowCount
                        Yp = Yp - .Rows(e.RowIndex).Height
                        J = J + 1
                        If J < grdSJyu.RowCount Then
                        End If
                    End While
                    J = J - 1
                End With
                ' The empty row just below the last lesson still gets the menu; rows beyond it do
                ' not.
                If J > Sentaku(SNo).intCRLTMAX + 1 Then Exit Sub  'TST
                popupDEF1.popSINDEX = J
                popupDEF1.popSENNO = SNo
                '複数選択
                If grdSJyu.SelectedCells(0).RowIndex > grdSJyu.SelectedCells(grdSJyu.SelectedCells.Count - 1).RowIndex Then
                    popupDEF1.MultiJINDEXf = grdSJyu.SelectedCells(grdSJyu.SelectedCells.Count - 1).RowIndex
                    popupDEF1.MultiJINDEXt = grdSJyu.SelectedCells(0).RowIndex
                Else
                    popupDEF1.MultiJINDEXt = grdSJyu.SelectedCells(grdSJyu.SelectedCells.Count - 1).RowIndex
                    popupDEF1.MultiJINDEXf = grdSJyu.SelectedCells(0).RowIndex
                End If
                If popupDEF1.MultiJINDEXt > Sentaku(SNo).intCRLTMAX Then popupDEF1.MultiJINDEXt = Sentaku(SNo).intCRLTMAX
                If popupDEF1.MultiJINDEXf <= 0 Then popupDEF1.MultiJINDEXf = 1
                popupDEF1.GInt_SelectedCellKind = e.ColumnIndex
                ' The menu opens at the cursor, converted to grid coordinates.
                mdi2020.Instance.PopupSJyugyo.Show(grdSJyu, grdSJyu.PointToClient(Cursor.Position))        '2023 

            ElseIf e.Button = System.Windows.Forms.MouseButtons.Left And e.RowIndex > 0 Then
                If grdSJyu.SelectedCells.Count > 0 Then       '**********  複数授業削除ルーチン  2020

                    ROWSEL = e.RowIndex
                    COLSEL = e.ColumnIndex


                    If SNo <= 0 Then Exit Sub
                    Dim ii, js, ss, s, iii As Integer
                    Dim RS, Re, Cs, Ce As Integer
                    Dim tNum, tCout, tBCAP, tFlg, Kum As Integer
                    Dim cNum, KECNO, cBCAP, cFlg As Integer
                    ii = ROWSEL       'TST
                    JCNO = COLSEL       'tst
                    ' Inside the lesson rows, a slot column past numMAX is pulled back to the last
                    ' valid slot. For example, numMAX = 6 maps column 20 to column 13.
                    If ii <= Sentaku(SNo).intCRLTMAX Then
                        If COLI - 7 > Sentaku(SNo).numMAX Then
                        End If
                        If (COLSEL - 7) > Sentaku(SNo).numMAX Then
                            COLSEL = 7 + Sentaku(SNo).numMAX
                        End If
                    End If
                    ' After that clamp, COLSEL can still be out of range only below the lesson
                    ' rows. A COLI past numMAX also ends the handler.
                    If COLI - 7 > Sentaku(SNo).numMAX OrElse
                        COLSEL - 7 > Sentaku(SNo).numMAX Then
                        Exit Sub
                    End If
                    '複数の欄が選択されているとき
                    If COLI > 7 And COLSEL > 7 And COLI <> COLSEL Then
                        If COLI > COLSEL Then
                            Cs = COLSEL - 7
                            Ce = COLI - 7
                        Else
                            Cs = COLI - 7
                            Ce = COLSEL - 7
                        End If
                        If ROWI > ROWSEL Then
                            RS = ROWSEL
                            Re = ROWI
                        Else
                            RS = ROWI
                            Re = ROWSEL
                        End If
                        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
                        gintUpdateFlg = 1
                        sItteS(SNo)
                        sRenSen(SNo, Cs, Ce, 2)
                        For J As Integer = 1 To Sentaku(SNo).intCRLTMAX   'TST       
                            grdSJyu.Item(0, J).Value = ""
                        Next
                    End If
                    JCNO = COLI   'TST 
                    ' Past this point the clicked row must be an existing lesson, because its
                    ' class and teacher are read.
                    If ii > Sentaku(SNo).intCRLTMAX Then
                        Exit Sub
                    End If
                    ss = Sentaku(SNo).CRLT(ii).intC
                    s = Sentaku(SNo).CRLT(ii).intT
                    js = Sentaku(SNo).numMAX
                    ' FromOle(255) gives red, shown when fTJcheck returns a positive value and Kum
                    ' is not 1. Otherwise &H80000012 gives a system colour.
                    If fTJcheck(s, tNum, tCout, tBCAP, tFlg, Kum) > 0 AndAlso Kum <> 1 Then           '教師の単位数チェック
                        _lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
                    Else
                        _lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
                    End If                         ''指導人数を超えている時
                    ' The label is set only for teacher numbers 1 to gintTeach; others clear it.
                    ' The count label uses whatever fTJcheck left in tCout and tBCAP.
                    If s <= gintTeach And s > 0 Then _lblT_0.Text = Trim(Teach(s).strName) & "先生の授業" Else _lblT_0.Text = ""
                    _lblT_1.Text = tCout & " / " & tBCAP
                    If fCJcheck(ss, cNum, KECNO, cBCAP, cFlg) > 0 Then                                           'クラスの単位数チェック
                        _lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
                    Else
                        _lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
                    End If
                    If ss <= gintClass And ss > 0 Then _lblC_0.Text = Trim(Class_Renamed(ss).strName) & " の授業" Else _lblC_0.Text = ""
                    _lblC_1.Text = KECNO & " / " & cBCAP                          'クラスの指導単位数
                    ' The full recompute and repaint happen only after a multi-slot span set Cs
                    ' and Ce. A plain click only repaints the form.
                    If Not PreventDoublePainted Then
                        PreventDoublePainted = True
                        If Cs > 0 AndAlso Ce > 0 Then
                            Call sJSSETALL(True)
                            sfrmPaintALLnMe(Me, False)
                        End If
                        frmSJyugyo_Paint(Me)            '2017・11
                        PreventDoublePainted = False
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Any button press over Picture1 sets DwnFlg to 1.
    ''' </summary>
    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        ' MouseButtons.Left is &H100000, so integer division yields 1 for left, 2 for right and 4
        ' for middle.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' The comparison converts to -1 when Shift is held, and Abs turns that into 1.
        Dim Shift As Integer = System.Math.Abs(CInt((Control.ModifierKeys And Keys.Shift) = Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        DwnFlg = 1
    End Sub
End Class
