' Carries grid paste and delete on grdSJyu into the lesson rows of Sentaku(SNo), plus the form's
' inline editors and mouse handling. Each handler that changes data first increments TesuCNT and
' ItteCount, sets gintUpdateFlg to 1 and calls sItteS(SNo), then edits Sentaku. It then runs
' CheckAndFixSENTAKU, sJSSETALL or SenPrepare, and repaints. Repaints are wrapped in the shared
' PreventDoublePainted flag, so a paint already under way is not started again. Open editors are
' committed by calling their Leave handlers directly. The mouse enter, up and wheel handlers share
' currentMouseOverControl to move ActiveControl to the hovered control.
Partial Public Class frmSJyugyo
    Inherits System.Windows.Forms.Form

#Disable Warning BC42105, BC42107
#Enable Warning BC42105, BC42107
    'Form内の全てのコントロール（サブコントロールを含む）にホットトラッキングを実装する。
    'まず、コントロールにマウスがEnterしたときのイベントのみを検出する。
    '次にEnter時に記録されたコントロールにマウスがWheelしたときに、
    'アクティブコントロールを ホットトラッキングによって制御するのだ。
    Private rb As Integer
    ''' <summary>
    ''' Runs after the grid already holds the pasted text, and reads each selected cell back by
    ''' column. Column 1 is a name, 2 to 5 are combo indices, 6 is a candidate count, 7 is a group
    ''' and 8 onward are flag symbols. A rejected value is blanked in the grid and raises one flag,
    ''' so all rejects produce a single message after the loop.
    ''' </summary>
    Private Sub grdSJyu_Pasted() Handles grdSJyu.Pasted 'グリッドSA.Pasted
        ' Each flag becomes True when a cell of its category is rejected, and the flags together
        ' pick the words of the warning.
        Dim flgDOW As Boolean, flgKYOSHI As Boolean, flgKAMOKU As Boolean, flgKYOKAKU As Boolean, flgTANN As Boolean, flgGroup As Boolean 'ペーストの本文の中で、現在無い記述を検出したら True とする。不具合を使用者に知らせる為。
        Dim Cel As DataGridViewCell
        Dim strResult As String = ""
        Dim intI As Integer
        Dim bolWholeFail As Boolean = False
        ' An empty selection exits before any counter or state is touched.
        If grdSJyu.SelectedCells Is Nothing OrElse grdSJyu.SelectedCells.Count <= 0 Then Exit Sub
        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1
        sItteS(SNo)
        Dim colNo1 As Integer, colNo2 As Integer, rowNo1 As Integer, rowNo2 As Integer, jds As Integer, intNumMaxUP As Integer
        Dim bolSenWakuNashi As Boolean = False
        ' sOutS(SNo, 0) is called once, and only when some selected cell is outside column 1, so a
        ' paste limited to the name column skips it.
        For Each Cel In grdSJyu.SelectedCells
            If Cel.ColumnIndex <> 1 Then bolSenWakuNashi = True
        Next
        If bolSenWakuNashi Then sOutS(SNo, 0)
        sFin = False
        ' A paste that grew the grid past 52 rows is cut back. Setting 51 drops every row from
        ' index 51 on, and setting 52 adds one fresh empty row. For example, 60 rows become 51 and
        ' then 52, and bolWholeFail triggers the oversize message.
        If grdSJyu.RowCount > 52 Then
            bolWholeFail = True
            grdSJyu.RowCount = 51
            grdSJyu.RowCount = 52
        End If

        For Each Cel In grdSJyu.SelectedCells
            ' JNO is the form-level current row. After the loop it holds the row of the last cell
            ' processed.
            Dim colNo As Integer = Cel.ColumnIndex : JNO = Cel.RowIndex

            ' A cell below the last used row raises intCRLTMAX to that row and marks flag
            ' positions 1 to numMAX with "○" in each newly covered row. For example, with a max of
            ' 3, numMAX 4 and a paste at row 5, rows 4 and 5 get "○" in positions 1 to 4.
            If JNO > Sentaku(SNo).intCRLTMAX Then
                Dim iMax As Integer = Sentaku(SNo).intCRLTMAX, i As Integer
                Sentaku(SNo).intCRLTMAX = JNO
                For i = iMax + 1 To Sentaku(SNo).intCRLTMAX
                    '選択授業構造体の中には未だ無い可能性を承知の上で指定し、
                    '時限ごとのフラグを書いていく
                    For intI = 1 To Sentaku(SNo).numMAX
                        Mid(Sentaku(SNo).CRLT(i).jFlg, intI, 1) = "○"
                    Next
                Next
            End If
            ' Rows with no CRLT entry are skipped, so a pasted value there is left in the grid but
            ' not stored.
            If Sentaku(SNo).CRLT.Length > JNO Then
                Select Case colNo
                    ' Name text is trimmed, then padded or cut by LSet to exactly 16 characters,
                    ' with commas turned into "・". The same value goes into JName, JName1 and
                    ' JName2.
                    Case 1
                        'Paste内容の記憶　乃至コントロール継承
                        Sentaku(SNo).JName(JNO) = LSet(Trim(grdSJyu(colNo, JNO).Value), 16).Replace(",", "・")
                        Sentaku(SNo).JName1(JNO) = LSet(Trim(grdSJyu(colNo, JNO).Value), 16).Replace(",", "・")
                        Sentaku(SNo).JName2(JNO) = LSet(Trim(grdSJyu(colNo, JNO).Value), 16).Replace(",", "・")
                    ' Columns 2 to 5 store the item's position in comboT, comboL, comboC and
                    ' comboR as intT, intL, intC and intR. Text not found in the list leaves the
                    ' stored index as it was.
                    Case 2
                        If comboT.Items.Contains(CStr(grdSJyu(colNo, JNO).Value)) Then
                            'Paste内容の記憶　乃至コントロール継承
                            jds = comboT.Items.IndexOf(CStr(grdSJyu(colNo, JNO).Value))
                            Sentaku(SNo).CRLT(JNO).intT = jds
                        Else
                            flgTANN = True
                            grdSJyu(colNo, JNO).Value = ""
                        End If
                    Case 3
                        If comboL.Items.Contains(CStr(grdSJyu(colNo, JNO).Value)) Then
                            'Paste内容の記憶　乃至コントロール継承
                            jds = comboL.Items.IndexOf(CStr(grdSJyu(colNo, JNO).Value))
                            Sentaku(SNo).CRLT(JNO).intL = jds
                        Else
                            flgKAMOKU = True
                            grdSJyu(colNo, JNO).Value = ""
                        End If
                    Case 4
                        If comboC.Items.Contains(CStr(grdSJyu(colNo, JNO).Value)) Then
                            'Paste内容の記憶　乃至コントロール継承
                            jds = comboC.Items.IndexOf(CStr(grdSJyu(colNo, JNO).Value))
                            Sentaku(SNo).CRLT(JNO).intC = jds
                        Else
                            flgKYOSHI = True
                            grdSJyu(colNo, JNO).Value = ""
                        End If
                    Case 5
                        If comboR.Items.Contains(CStr(grdSJyu(colNo, JNO).Value)) Then
                            'Paste内容の記憶　乃至コントロール継承
                            jds = comboR.Items.IndexOf(CStr(grdSJyu(colNo, JNO).Value))
                            Sentaku(SNo).CRLT(JNO).intR = jds
                        Else
                            flgKYOKAKU = True
                            grdSJyu(colNo, JNO).Value = ""
                        End If
                    Case 7
                        ' TryParse writes straight into intG, so a failed parse, or a value above
                        ' 32767 that the CShort below cannot hold, leaves intG at 0 as well as
                        ' blanking the cell.
                        If Integer.TryParse(CStr(grdSJyu(colNo, JNO).Value), Sentaku(SNo).CRLT(JNO).intG) AndAlso Sentaku(SNo).CRLT(JNO).intG <= Short.MaxValue Then
                            ' intGroupMax only ever rises here. For example, with a max of 3,
                            ' pasting 5 makes it 5, while pasting 2 leaves it at 3.
                            If Sentaku(SNo).intGroupMax < Sentaku(SNo).CRLT(JNO).intG Then
                                Sentaku(SNo).intGroupMax = CShort(Sentaku(SNo).CRLT(JNO).intG)
                            End If
                        Else
                            Sentaku(SNo).CRLT(JNO).intG = 0
                            flgGroup = True
                            grdSJyu(colNo, JNO).Value = ""
                        End If
                    ' Column 6 stores nothing per row. A value from 1 to 32 that beats both numMAX
                    ' and earlier candidates is kept in intNumMaxUP, which widens numMAX after the
                    ' loop.
                    Case 6
                        If Integer.TryParse(CStr(grdSJyu(6, JNO).Value), jds) Then
                            If jds > 0 AndAlso jds <= 32 AndAlso jds > intNumMaxUP AndAlso jds > Sentaku(SNo).numMAX Then
                                intNumMaxUP = jds
                            End If
                        End If
                    ' Column c maps to flag position c - 7, so column 8 is position 1. A blank or
                    ' a half- or full-width space clears the position, and so does unknown text,
                    ' which is also erased from the grid. Each accepted symbol sets the position
                    ' to "○" and writes 30 to 33 to intNKJH(position).intHOPT, which is indexed by
                    ' position only, not by row.
                    Case Is >= 8
                        Select Case grdSJyu(colNo, JNO).Value
                            Case Is = Nothing, "", " ", "　"
                                grdSJyu(colNo, JNO).Value = "" 'グリッドの上のText内容も消す。スペースが入れられては困る。
                                Mid(Sentaku(SNo).CRLT(JNO).jFlg, colNo - 7, 1) = " "
                            Case "○", "確"
                                Sentaku(SNo).intNKJH(colNo - 7).intHOPT = 30
                                Mid(Sentaku(SNo).CRLT(JNO).jFlg, colNo - 7, 1) = "○"
                            Case "＜", "≪" 'up
                                Sentaku(SNo).intNKJH(colNo - 7).intHOPT = 31
                                Mid(Sentaku(SNo).CRLT(JNO).jFlg, colNo - 7, 1) = "○"
                            Case "－", "＝" 'through
                                Sentaku(SNo).intNKJH(colNo - 7).intHOPT = 32
                                Mid(Sentaku(SNo).CRLT(JNO).jFlg, colNo - 7, 1) = "○"
                            Case "＞", "≫" ' down
                                Sentaku(SNo).intNKJH(colNo - 7).intHOPT = 33
                                Mid(Sentaku(SNo).CRLT(JNO).jFlg, colNo - 7, 1) = "○"
                            Case Else
                                '記号なし
                                grdSJyu(colNo, JNO).Value = ""
                                Mid(Sentaku(SNo).CRLT(JNO).jFlg, colNo - 7, 1) = " "
                        End Select
                End Select
            End If
        Next
        ' The message names each rejected category followed by "・". Remove drops the last "・"
        ' before the closing sentence is appended.
        If flgKYOSHI OrElse flgKYOKAKU OrElse flgKAMOKU OrElse flgTANN OrElse flgDOW OrElse flgGroup Then
            strResult = "クリップボードの中に、現在の設定にはない　"
            If flgKYOSHI Then strResult = strResult + "クラス・"
            If flgKYOKAKU Then strResult += "教室・"
            If flgKAMOKU Then strResult += "科目・"
            If flgTANN Then strResult += "先生・"
            If flgDOW Then strResult += "単位数・"
            If flgGroup Then strResult += "グループ・"
            strResult = strResult.Remove(strResult.Length - 1, 1) + "　がありました。" + vbCrLf + "一部の貼り付けが反映されませんでした。"
            MessageBox.Show(mdi2020.Instance, strResult, "コピー＆ペーストの失敗", MessageBoxButtons.OK)
        End If
        ' This oversize message is shown separately and after the rejected-values message when
        ' both apply.
        If bolWholeFail Then
            strResult = "貼り付け元のデータが大きすぎます。50項目を超えるデータは選択授業に登録できません。" + vbCrLf + "50項目を超えるデータは反映されませんでした。"
            MessageBox.Show(mdi2020.Instance, strResult, "イデアのＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.OK)
        End If

        ' This replaces any intCRLTMAX set inside the loop. rowNo2 is used only when SColRowRange
        ' returns True and rowNo2 lies between RowCount - 1 and 50. Otherwise the value is
        ' RowCount - 2. For example, RowCount 20 and rowNo2 25 give 25, while RowCount 52 gives 50
        ' either way.
        If grdSJyu.SColRowRange(colNo1, rowNo1, rowNo2, colNo2, True) AndAlso rowNo2 > grdSJyu.RowCount - 2 AndAlso rowNo2 <= 50 Then
            Sentaku(SNo).intCRLTMAX = rowNo2
        Else
            Sentaku(SNo).intCRLTMAX = grdSJyu.RowCount - 2
        End If
        '数値の最大値
        If colNo2 - 7 > Sentaku(SNo).numMAX Then
            Sentaku(SNo).numMAX = colNo2 - 7
        End If
        ' Widening starts at the old numMAX, so its last position is rewritten as well. For
        ' example, numMAX 5 and a pasted 8 mark positions 5 to 8 with "○" in rows 1 to intCRLTMAX.
        If intNumMaxUP > 0 AndAlso intNumMaxUP > Sentaku(SNo).numMAX Then
            Dim jStart As Integer = Sentaku(SNo).numMAX
            If jStart <= 0 Then jStart = 1
            Sentaku(SNo).numMAX = intNumMaxUP
            For jCol As Integer = jStart To intNumMaxUP
                For jRow As Integer = 1 To Sentaku(SNo).intCRLTMAX
                    Mid(Sentaku(SNo).CRLT(jRow).jFlg, jCol, 1) = "○"
                Next
            Next
        End If
        ' The grid is cleared only after the model is updated and sJSSETALL has run. sFin returns
        ' to True so SelectionChanged may repaint again.
        Sentaku(SNo).CheckAndFixSENTAKU() 'SENTAKUのデータの不足を補う
        sJSSETALL(True)
        grdSJyu.DeleteAllCells()
        sFin = True
        ' While PreventDoublePainted is True the repaint is skipped, so a repaint already under
        ' way is not re-entered.
        If PreventDoublePainted = False Then
            PreventDoublePainted = True
            sfrmPaintALLnMe(Me, False)
            frmSJyugyo_Paint(Me)
            PreventDoublePainted = False
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the paste handler for cleared cells. Names are emptied, indices and the group are
    ''' set to 0, column 6 is left alone and flag positions become " ". Unlike paste, it leaves
    ''' intCRLTMAX, numMAX and intGroupMax unchanged.
    ''' </summary>
    Private Sub grdSJyu_Deleted() Handles grdSJyu.Deleted
        Dim Cel As DataGridViewCell
        Dim colNo1 As Integer
        If grdSJyu.SelectedCells Is Nothing OrElse grdSJyu.SelectedCells.Count <= 0 Then Exit Sub
        Dim iMax As New HashSet(Of Integer)
        Dim bolFC As Boolean = False
        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1
        sItteS(SNo)
        Dim bolSenWakuNashi As Boolean = False
        For Each Cel In grdSJyu.SelectedCells
            If Cel.ColumnIndex <> 1 Then bolSenWakuNashi = True
        Next
        If bolSenWakuNashi Then sOutS(SNo, 0)
        For Each objCel As Object In grdSJyu.SelectedCells
            colNo1 = objCel.ColumnIndex : JNO = objCel.RowIndex
            ' Rows without a CRLT entry are ignored, as in paste.
            If Sentaku(SNo).CRLT.Length > JNO Then
                Select Case colNo1
                    Case 1
                        'Paste内容の記憶　乃至コントロール継承
                        Sentaku(SNo).JName(JNO) = ""
                        Sentaku(SNo).JName1(JNO) = ""
                        Sentaku(SNo).JName2(JNO) = ""
                    Case 2
                        'Paste内容の記憶　乃至コントロール継承
                        Sentaku(SNo).CRLT(JNO).intT = 0
                    Case 3
                        'Paste内容の記憶　乃至コントロール継承
                        Sentaku(SNo).CRLT(JNO).intL = 0
                    Case 4
                        'Paste内容の記憶　乃至コントロール継承
                        Sentaku(SNo).CRLT(JNO).intC = 0
                    Case 5
                        Sentaku(SNo).CRLT(JNO).intR = 0
                    Case 7
                        Sentaku(SNo).CRLT(JNO).intG = 0
                    Case 6

                    Case Else
                        ' Only flag columns blank their grid text here; the other columns change
                        ' the model alone.
                        If colNo1 >= 8 Then
                            grdSJyu(colNo1, JNO).Value = ""
                            Mid(Sentaku(SNo).CRLT(JNO).jFlg, colNo1 - 7, 1) = " "
                        End If
                End Select
            End If
        Next
        Sentaku(SNo).CheckAndFixSENTAKU() 'SENTAKUのデータの不足を補う
        sJSSETALL(True)
        grdSJyu.DeleteAllCells()
        If PreventDoublePainted = False Then
            PreventDoublePainted = True
            sfrmPaintALLnMe(Me, False)
            frmSJyugyo_Paint(Me)
            PreventDoublePainted = False
        End If
    End Sub

    ''' <summary>
    ''' Paints the form and both picture boxes once the form is on screen.
    ''' </summary>
    Private Sub frmSJyugyo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        frmSJyugyo_Paint(Me)
        PictJ_Paint(PicJ)
        PictY_Paint(PicY)
    End Sub


    ''' <summary>
    ''' Commits whichever inline editor is showing by calling its Leave handler. Layout is suspended
    ''' so hiding several editors costs one layout pass.
    ''' </summary>
    Friend Sub frmSJyugyo_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        If Me.Visible = False Then Exit Sub

        Me.SuspendLayout()
        If comboC.Visible Then comboC_Leave(comboC, New EventArgs())
        If comboR.Visible Then comboR_Leave(comboR, New EventArgs())
        If comboL.Visible Then ComboL_Leave(comboL, New EventArgs())
        If comboT.Visible Then comboT_Leave(comboT, New EventArgs())
        If TextName.Visible Then TextName_Leave(TextName, New EventArgs())
        If TxtintG.Visible Then TxtintG_Leave(TxtintG, New EventArgs())
        Me.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Selection is ignored while a paste is in progress, on row 0, and on rows more than two past
    ''' intCRLTMAX.
    ''' </summary>
    Private Sub grdSJyu_SelectionChanged(sender As Object, e As EventArgs) Handles grdSJyu.SelectionChanged
        If grdSJyu.SelectedCells.Count > 0 AndAlso grdSJyu.Pasting = False Then
            If grdSJyu.SelectedCells(0).RowIndex > 0 AndAlso grdSJyu.SelectedCells(0).RowIndex <= Sentaku(SNo).intCRLTMAX + 2 Then
                JNO = grdSJyu.SelectedCells(0).RowIndex
                ' JCNO follows a non-empty flag cell (column 8 or above) when the column changes.
                If grdSJyu.SelectedCells(0).Value <> "" AndAlso JCNO <> grdSJyu.SelectedCells(0).ColumnIndex AndAlso grdSJyu.SelectedCells(0).ColumnIndex >= 8 Then
                    JCNO = grdSJyu.SelectedCells(0).ColumnIndex
                End If
                ' Moving to another row resets JCNO to 8 even if the line above just set it. For
                ' example, going from row 3 to column 10 of row 4 ends with JCNO 8, and rb then
                ' records row 4.
                If rb <> JNO Then JCNO = 8
                rb = JNO
                ' Repaints only outside a paste (sFin) and above row 51.
                If sFin AndAlso JNO < 51 Then
                    If PreventDoublePainted = False Then
                        PreventDoublePainted = True
                        frmSJyugyo_Paint(Me)
                        PreventDoublePainted = False
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' JyuGroup visibility always follows the box. A step is recorded only when sFin is True and
    ''' the state really differs from bolGroupEnabled, so setting the box to the stored value
    ''' records nothing.
    ''' </summary>
    Private Sub ChkGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkGroup.CheckedChanged
        JyuGroup.Visible = ChkGroup.Checked
        If sFin AndAlso Sentaku(SNo).bolGroupEnabled <> ChkGroup.Checked Then
            TesuCNT += 1
            ItteCount += 1
            gintUpdateFlg = 1
            sItteS(SNo)
            Sentaku(SNo).bolGroupEnabled = ChkGroup.Checked
            SenPrepare()
            If PreventDoublePainted = False Then
                PreventDoublePainted = True
                sfrmPaintALLnMe(Me, False)
                frmSJyugyo_Paint(Me)
                PreventDoublePainted = False
            End If
        End If
    End Sub

    Private Sub ButtonDeleteCircle_Click(sender As Object, e As EventArgs) Handles ButtonDeleteCircle.Click
        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1
        sItteS(SNo)
        ' sJOutSen runs over positions 1 to numMAX before DeleteCircle changes the flags, and the
        ' grid is then cleared and repainted.
        sJOutSen(SNo, 1, Sentaku(SNo).numMAX, 2)
        Sentaku(SNo).DeleteCircle()
        grdSJyu.DeleteAllCells()
        If PreventDoublePainted = False Then
            PreventDoublePainted = True
            sfrmPaintALLnMe(Me, False)
            frmSJyugyo_Paint(Me)
            PreventDoublePainted = False
        End If

    End Sub

    ''' <summary>
    ''' Commits open editors as LostFocus does, but without suspending layout.
    ''' </summary>
    Private Sub grdSJyu_Scroll(sender As Object, e As ScrollEventArgs) Handles grdSJyu.Scroll
        If Me.Visible = False Then Exit Sub
        If comboC.Visible Then comboC_Leave(comboC, New EventArgs())
        If comboR.Visible Then comboR_Leave(comboR, New EventArgs())
        If comboL.Visible Then ComboL_Leave(comboL, New EventArgs())
        If comboT.Visible Then comboT_Leave(comboT, New EventArgs())
        If TextName.Visible Then TextName_Leave(TextName, New EventArgs())
        If TxtintG.Visible Then TxtintG_Leave(TxtintG, New EventArgs())
    End Sub

    ''' <summary>
    ''' Only exact KeyData matches count, so a key with a modifier such as Shift+Right does not set
    ''' CausedByMouse.
    ''' </summary>
    Private Sub grdSJyu_KeyDown(sender As Object, e As KeyEventArgs) Handles grdSJyu.KeyDown
        If e.KeyData = Keys.Right _
            OrElse e.KeyData = Keys.Left _
            OrElse e.KeyData = Keys.Up _
            OrElse e.KeyData = Keys.Down _
            OrElse e.KeyData = Keys.Enter _
            OrElse e.KeyData = Keys.F2 Then
            grdSJyu.CausedByMouse = True
        End If
    End Sub

    ''' <summary>
    ''' Handles both Leave and LostFocus. The Visible test followed by hiding the editor makes the
    ''' second event exit at once, so an edit commits at most once.
    ''' </summary>
    Private Sub TxtintG_Leave(sender As Object, e As EventArgs) Handles TxtintG.Leave, TxtintG.LostFocus
        Dim strText As String = TxtintG.Text
        Dim jfi As Integer, jci As Integer, rnB As Integer, jMaxI As Integer
        Dim intGroupMax As Int16
        If TxtintG.Visible = False Then Exit Sub
        TxtintG.Visible = False
        Select Case strText
            Case ""
            Case Else
                ' Blank, non-numeric, negative or above 32767 input is dropped without a step, and
                ' the editor is still hidden.
                If Integer.TryParse(strText, jfi) AndAlso jfi >= 0 AndAlso jfi <= Short.MaxValue Then
                    TesuCNT += 1
                    ItteCount += 1
                    rnB = 1
                    gintUpdateFlg = 1
                    sItteS(SNo)
                    ' Extends the used rows the same way as a paste into a new row, using the
                    ' current JNO.
                    If JNO > Sentaku(SNo).intCRLTMAX Then
                        If JNO > Sentaku(SNo).intCRLTMAX Then
                            Dim iMax As Integer = Sentaku(SNo).intCRLTMAX
                            Sentaku(SNo).intCRLTMAX = JNO
                            For jMaxI = iMax + 1 To Sentaku(SNo).intCRLTMAX
                                '選択授業構造体の中には未だ無い可能性を承知の上で指定し、
                                '時限ごとのフラグを書いていく
                                For jci = 1 To Sentaku(SNo).numMAX
                                    Mid(Sentaku(SNo).CRLT(jMaxI).jFlg, jci, 1) = "○"
                                Next
                            Next
                        End If
                    End If
                    ' The stored group is mirrored into grid column 7 so grid and model show the
                    ' same number.
                    Sentaku(SNo).CRLT(JNO).intG = jfi
                    grdSJyu(7, JNO).Value = CStr(jfi)
                    ' The row maximum is recomputed but only ever raises the stored value. For
                    ' example, groups 2, 7 and 4 with a stored 5 give 7, while a stored 9 stays 9.
                    For jMaxI = 1 To Sentaku(SNo).intCRLTMAX
                        If Sentaku(SNo).CRLT(jMaxI).intG > intGroupMax Then
                            intGroupMax = CShort(Sentaku(SNo).CRLT(jMaxI).intG)
                        End If
                    Next
                    If Sentaku(SNo).intGroupMax < intGroupMax Then
                        Sentaku(SNo).intGroupMax = intGroupMax
                    End If
                    ' Focus returns to the grid only when GrdFlg is 0.
                    If GrdFlg = 0 Then
                        grdSJyu.Focus()
                    End If
                    SenPrepare()
                    If PreventDoublePainted = False Then
                        PreventDoublePainted = True
                        sfrmPaintALLnMe(Me, False)
                        frmSJyugyo_Paint(Me)
                        PreventDoublePainted = False
                    End If
                End If
        End Select
        TxtintG.Visible = False
    End Sub

    ''' <summary>
    ''' Enter commits and marks the key handled. Escape first puts the stored group back into the
    ''' text, so the following Leave re-stores the same number.
    ''' </summary>
    Private Sub TxtintG_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtintG.KeyUp
        Dim Code As Integer = e.KeyValue
        Select Case Code
            Case 13 'エンター　Enter
                Code = 0
                TxtintG_Leave(TxtintG, New EventArgs())
            Case Keys.Escape
                TxtintG.Text = CStr(Sentaku(SNo).CRLT(JNO).intG)
                TxtintG_Leave(TextName, New EventArgs())
            Case 34 '”
                Code = 39 '’
            Case -32408 '”
                Code = -32410 '’
        End Select
        If Code = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Both calls share one Try, so an exception from sJSSETALL skips StackClear, and any exception
    ''' is dropped without notice.
    ''' </summary>
    Private Sub SenPrepare()
        Try
            sJSSETALL(True)
            AI2020.StackClear()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Back and forward mouse buttons act as the two Command4 buttons, but only while
    ''' GintMoveWithXButtonWheel is above 0.
    ''' </summary>
    Private Sub frmSJyugyo_MouseClick(sender As Object, e As MouseEventArgs) Handles grdSJyu.MouseClick, Panel1.MouseClick
        If GintMoveWithXButtonWheel > 0 Then
            If e.Button = Windows.Forms.MouseButtons.XButton1 Then
                Command4_Click(_Command4_1, New EventArgs())
            ElseIf e.Button = Windows.Forms.MouseButtons.XButton2 Then
                Command4_Click(_Command4_0, New EventArgs())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wheel from a container or from the tracked control is left alone. Otherwise focus moves to
    ''' the control last entered by the mouse.
    ''' </summary>
    Private Sub childcontrolmousewheel(sender As Object, e As MouseEventArgs)
        'マウスのホーバしたコントロールの起こすWheelイベントをアクティブとなし制御するのだ
        If TypeOf sender Is ContainerControl OrElse sender Is currentMouseOverControl Then
            '何もしない
        Else
            If TypeOf currentMouseOverControl Is Control Then
                Me.ActiveControl = currentMouseOverControl
            End If
        End If
    End Sub

    ''' <summary>
    ''' After a click release on a different control, focus moves to the control last entered by the
    ''' mouse.
    ''' </summary>
    Private Sub childcontrolmouseUp(sender As Object, e As MouseEventArgs)
        '最前面にマウスを持っていったらアクティブコントロールを、その最前面に移行させる。
        If sender Is currentMouseOverControl Then
            '何もしない
        Else
            If TypeOf currentMouseOverControl Is Control Then
                Me.ActiveControl = currentMouseOverControl
            End If
        End If
    End Sub


    ''' <summary>
    ''' Only non-container controls are tracked, so entering a panel or form keeps the previous
    ''' child as the target.
    ''' </summary>
    Private Sub childcontrolmouseEnter(sender As Object, e As EventArgs)
        '下位 最前面コントロールのセット
        If TypeOf sender Is Control AndAlso TryCast(sender, ContainerControl) Is Nothing Then
            'NON-containerControlのみを対象とするのは、Wheelが起きたのは子コントロールの方で親コントロールの方には起きないらしいからだ。
            currentMouseOverControl = sender
        End If
    End Sub

End Class
