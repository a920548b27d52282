' Handles the form that edits one selective-class entry (wkSENTAKU) before it is appended to the
' Sentaku array. Grid edits, pastes and the two name boxes write into wkSENTAKU and set isEdited.
' After each change the grid is redrawn from wkSENTAKU with grdSJyu_ALL and the form is repainted.
' Window size, grid column widths and two option checkboxes persist through VB registry settings.
' sFin is cleared while a paste rebuilds the data, and ChkGroup_CheckedChanged checks it before
' recording a change.
Option Strict Off
Option Explicit On

Imports IdeaAI2026
Imports VB = Microsoft.VisualBasic
Imports HH = System.Runtime.InteropServices
Imports System.Management
Partial Public Class FrmSJyuAdd
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Values are saved multiplied by GSngSysFntHRatio, and sGetRegS divides by it again, so a
    ''' width of 600 with a ratio of 1.25 is stored as 750 and restored as 600.
    ''' </summary>
    Private Sub sSaveRegS()
        SaveSetting("zenbeTo", "SJADDSIZE", "MeW", CInt(Me.Width * Define.GSngSysFntHRatio))
        SaveSetting("zenbeTo", "SJADDSIZE", "MeH", CInt(Me.Height * Define.GSngSysFntHRatio))
        SaveSetting("zenbeTo", "SJADDSIZE", "COLW01", CInt(grdSJyu.Columns(1).Width * Define.GSngSysFntHRatio))
        SaveSetting("zenbeTo", "SJADDSIZE", "COLW02", CInt(grdSJyu.Columns(2).Width * Define.GSngSysFntHRatio))
        SaveSetting("zenbeTo", "SJADDSIZE", "COLW03", CInt(grdSJyu.Columns(3).Width * Define.GSngSysFntHRatio))
        SaveSetting("zenbeTo", "SJADDSIZE", "COLW04", CInt(grdSJyu.Columns(4).Width * Define.GSngSysFntHRatio))
        SaveSetting("zenbeTo", "SJADDSIZE", "COLW05", CInt(grdSJyu.Columns(5).Width * Define.GSngSysFntHRatio))
        SaveSetting("zenbeTo", "SJADDSIZE", "COLW06", CInt(grdSJyu.Columns(6).Width * Define.GSngSysFntHRatio))
        ' Columns 8 to 39 are the 32 flag slots and are stored under keys COLW08 to COLW39. The
        ' {0:00} format gives the two digits.
        For j = 8 To 8 + 32 - 1
            SaveSetting("zenbeTo", "SJADDSIZE", "COLW" & String.Format("{0:00}", j), CInt(grdSJyu.Columns(j).Width * Define.GSngSysFntHRatio))
        Next
        SaveSetting("zenbeTo", "SJADDSIZE", "ADelete", CheckAlwaysDelete.CheckState)
        SaveSetting("zenbeTo", "SJADDSIZE", "EMPTYMSG", CheckEmptyMSG.CheckState)
    End Sub
    ''' <summary>
    ''' Reads back what sSaveRegS wrote, with defaults for a first run. Any exception is swallowed,
    ''' so the settings applied before the failing line stay in effect and the remaining controls
    ''' keep their designer values.
    ''' </summary>
    Private Sub sGetRegS()
        Try
            Me.Width = CInt(GetSetting("zenbeTo", "SJADDSIZE", "MeW", 527)) / Define.GSngSysFntHRatio
            If 15 * Me.Width < 7900 Then Me.Width = 527
            Me.Height = CInt(GetSetting("zenbeTo", "SJADDSIZE", "MeH", 380)) / Define.GSngSysFntHRatio
            If 15 * Me.Height < 4000 / Define.GSngSysFntHRatio Then Me.Height = 380.0 / Define.GSngSysFntHRatio
            ' Column 0 is always hidden, whatever was stored.
            grdSJyu.Columns(0).Visible = False
            grdSJyu.Columns(1).Width = CInt(GetSetting("zenbeTo", "SJADDSIZE", "COLW01", 66)) / Define.GSngSysFntHRatio
            grdSJyu.Columns(2).Width = CInt(GetSetting("zenbeTo", "SJADDSIZE", "COLW02", 72)) / Define.GSngSysFntHRatio
            grdSJyu.Columns(3).Width = CInt(GetSetting("zenbeTo", "SJADDSIZE", "COLW03", 72)) / Define.GSngSysFntHRatio
            grdSJyu.Columns(4).Width = CInt(GetSetting("zenbeTo", "SJADDSIZE", "COLW04", 60)) / Define.GSngSysFntHRatio
            grdSJyu.Columns(5).Width = CInt(GetSetting("zenbeTo", "SJADDSIZE", "COLW05", 60)) / Define.GSngSysFntHRatio
            grdSJyu.Columns(6).Width = CInt(GetSetting("zenbeTo", "SJADDSIZE", "COLW06", 50)) / Define.GSngSysFntHRatio
            For j = 8 To 8 + 32 - 1
                grdSJyu.Columns(j).Width = CInt(GetSetting("zenbeTo", "SJADDSIZE", "COLW" & String.Format("{0:00}", j), 23)) / Define.GSngSysFntHRatio
                ' A restored slot-column width outside 23 to 60 (both scaled by the ratio) falls
                ' back to 23 scaled. This keeps damaged or extreme stored values from making the
                ' flag columns unusable.
                If (grdSJyu.Columns(j).Width < 23 / Define.GSngSysFntHRatio) Or (grdSJyu.Columns(j).Width > 60 / Define.GSngSysFntHRatio) Then grdSJyu.Columns(j).Width = 23 / Define.GSngSysFntHRatio
            Next
            ' With Option Strict Off, the stored string "0" or "1" converts implicitly to a
            ' CheckState value.
            CheckAlwaysDelete.CheckState = GetSetting("zenbeTo", "SJADDSIZE", "ADelete", "0")
            CheckEmptyMSG.CheckState = GetSetting("zenbeTo", "SJADDSIZE", "EMPTYMSG", "1")
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Enter is swallowed (KeyAscii 0 sets Handled) and commits through TextRY1_Leave. That handler
    ''' also moves focus to TextRY2, so Enter steps from the first name box to the second.
    ''' </summary>
    Private Sub TextRY1_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles TextRY1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            KeyAscii = 0
            TextRY1_Leave(TextRY1, New System.EventArgs()) '20170628
        ElseIf KeyAscii = 27 Then
            ' Escape puts TextRY1 back to the stored strName1, then commits.
            TextRY1.Text = wkSENTAKU.strName1 '20170628
            TextRY1_Leave(TextRY1, New System.EventArgs()) '20170628
        ElseIf KeyAscii = 34 Then '"
            ' A typed double quote (34) is replaced with a single quote (39) before it reaches the
            ' box.
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then '”
            KeyAscii = -32410 '’
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The trimmed text is compared with the stored name, but the untrimmed text is what gets
    ''' stored. A change made only by surrounding spaces therefore is not counted as an edit.
    ''' </summary>
    Private Sub TextRY1_Leave(eventSender As Object, eventArgs As EventArgs) Handles TextRY1.Leave
        If Trim(TextRY1.Text) <> wkSENTAKU.strName1 Then
            isEdited = True
            wkSENTAKU.strName1 = TextRY1.Text
        End If
        TextRY2.Focus()
    End Sub

    ''' <summary>
    ''' Works like TextRY1_KeyPress. Enter commits, and Escape restores strName2 and then commits.
    ''' </summary>
    Private Sub TextRY2_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles TextRY2.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            KeyAscii = 0
            TextRY2_Leave(TextRY2, New System.EventArgs()) '20170628
        ElseIf KeyAscii = 27 Then
            TextRY2.Text = wkSENTAKU.strName2 '20170628
            TextRY2_Leave(TextRY2, New System.EventArgs()) '20170628
        ElseIf KeyAscii = 34 Then '"
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then '”
            KeyAscii = -32410 '’
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike TextRY1_Leave, this does not move focus anywhere after committing.
    ''' </summary>
    Private Sub TextRY2_Leave(eventSender As Object, eventArgs As EventArgs) Handles TextRY2.Leave
        If Trim(TextRY2.Text) <> wkSENTAKU.strName2 Then
            isEdited = True
            wkSENTAKU.strName2 = TextRY2.Text
        End If
    End Sub
    ''' <summary>
    ''' Runs after a paste into grdSJyu. It reads every selected cell back into wkSENTAKU by column
    ''' and clears cells whose text cannot be matched. It then reports what was rejected, recomputes
    ''' the entry count and slot count, and redraws.
    ''' </summary>
    Private Sub grdSJyu_Pasted() Handles grdSJyu.Pasted
        Dim bolClass As Boolean = False
        Dim bolRoom As Boolean = False
        Dim bolJyu As Boolean = False
        Dim bolTantou As Boolean = False
        Dim bolTani As Boolean = False
        Dim bolIgenG As Boolean = False
        Dim bolNyugakuGroup As Boolean = False
        Dim kseikaijyu As Integer, num As Integer
        Dim strMSG As String = ""
        Dim intNumMAXws As Integer
        Dim bolisALLNumber As Boolean = False
        ' Both guards exit before isEdited is set, so a paste with no selection leaves the form
        ' unedited.
        If grdSJyu.SelectedCells Is Nothing Then Exit Sub
        If Not (grdSJyu.SelectedCells.Count > 0) Then Exit Sub
        isEdited = True
        For Each cell As DataGridViewCell In grdSJyu.SelectedCells
            If cell.ColumnIndex <> 1 Then
                bolisALLNumber = True
            End If
        Next cell
        ' sFin stays False until the rebuild finishes, so ChkGroup_CheckedChanged ignores checkbox
        ' events raised while the form is refreshed.
        sFin = False
        ' The grid holds two more rows than there are entries, so 52 rows means 50 entries.
        ' Setting RowCount to 51 drops every pasted row past that point, and setting it back to 52
        ' restores the trailing row.
        If grdSJyu.RowCount > 52 Then
            bolNyugakuGroup = True
            grdSJyu.RowCount = 51
            grdSJyu.RowCount = 52
        End If

        For Each download As DataGridViewCell In grdSJyu.SelectedCells
            Dim coli As Integer = download.ColumnIndex
            JNO = download.RowIndex
            ' Pasting below the last entry extends intCRLTMAX to that row. Each row after the old
            ' maximum up to the new one gets ○ in slots 1 to numMAX.
            If JNO > wkSENTAKU.intCRLTMAX Then
                Dim iCRLTMAXpre As Integer = wkSENTAKU.intCRLTMAX
                wkSENTAKU.intCRLTMAX = JNO
                For i As Integer = iCRLTMAXpre + 1 To wkSENTAKU.intCRLTMAX
                    For num = 1 To wkSENTAKU.numMAX
                        ' Newly reached rows start with every active slot set to ○. A paste into
                        ' row 7 when intCRLTMAX is 4 fills slots 1 to numMAX of rows 5, 6 and 7.
                        Mid(wkSENTAKU.CRLT(i).jFlg, num, 1) = "○"
                    Next
                Next
            End If
            ' Cells in rows beyond the CRLT array bounds are skipped without touching any data.
            If wkSENTAKU.CRLT.Length > JNO Then
                Select Case coli
                    Case 1
                        ' LSet pads or cuts the trimmed text to 16 characters, and commas become
                        ' ・. All three name arrays receive the same value.
                        wkSENTAKU.JName(JNO) = LSet(Trim(grdSJyu.Item(coli, JNO).Value), 16).Replace(",", "・")
                        wkSENTAKU.JName1(JNO) = LSet(Trim(grdSJyu.Item(coli, JNO).Value), 16).Replace(",", "・")
                        wkSENTAKU.JName2(JNO) = LSet(Trim(grdSJyu.Item(coli, JNO).Value), 16).Replace(",", "・")
                    Case 2
                        ' Column 2 text must exactly match an item in comboT. The matching item's
                        ' index is stored in intT. Otherwise the category is flagged for the
                        ' message and the cell is blanked. Columns 3 to 5 follow the same pattern
                        ' with comboL, comboC and comboR.
                        If comboT.Items.Contains(CStr(grdSJyu.Item(coli, JNO).Value)) Then
                            comboT.SelectedIndex = comboT.Items.IndexOf(CStr(grdSJyu.Item(coli, JNO).Value))
                            wkSENTAKU.CRLT(JNO).intT = comboT.SelectedIndex
                        Else
                            bolTantou = True
                            grdSJyu.Item(coli, JNO).Value = ""
                        End If
                    Case 3
                        If comboL.Items.Contains(CStr(grdSJyu.Item(coli, JNO).Value)) Then
                            comboL.SelectedIndex = comboL.Items.IndexOf(CStr(grdSJyu.Item(coli, JNO).Value))
                            wkSENTAKU.CRLT(JNO).intL = comboL.SelectedIndex
                        Else
                            bolJyu = True
                            grdSJyu.Item(coli, JNO).Value = ""
                        End If
                    Case 4
                        If comboC.Items.Contains(CStr(grdSJyu.Item(coli, JNO).Value)) Then
                            comboC.SelectedIndex = comboC.Items.IndexOf(CStr(grdSJyu.Item(coli, JNO).Value))
                            wkSENTAKU.CRLT(JNO).intC = comboC.SelectedIndex
                        Else
                            bolClass = True
                            grdSJyu.Item(coli, JNO).Value = ""
                        End If
                    Case 5
                        If comboR.Items.Contains(CStr(grdSJyu.Item(coli, JNO).Value)) Then
                            comboR.SelectedIndex = comboR.Items.IndexOf(CStr(grdSJyu.Item(coli, JNO).Value))
                            wkSENTAKU.CRLT(JNO).intR = comboR.SelectedIndex
                        Else
                            bolRoom = True
                            grdSJyu.Item(coli, JNO).Value = ""
                        End If
                    Case 7
                        ' TryParse writes the group number straight into intG. intGroupMax only
                        ' ever grows here, so a pasted 5 with a current maximum of 3 raises it to
                        ' 5.
                        If Integer.TryParse(grdSJyu.Item(coli, JNO).Value, wkSENTAKU.CRLT(JNO).intG) Then
                            If wkSENTAKU.intGroupMax < wkSENTAKU.CRLT(JNO).intG Then wkSENTAKU.intGroupMax = wkSENTAKU.CRLT(JNO).intG
                        Else
                            bolIgenG = True
                            grdSJyu.Item(coli, JNO).Value = ""
                        End If
                    ' Column 6 is only collected here: kseikaijyu keeps the largest value from 1
                    ' to 32 that exceeds the current numMAX. It is applied after the loop, once
                    ' all cells are read.
                    Case 6
                        If Integer.TryParse(grdSJyu.Item(6, JNO).Value, intNumMAXws) Then
                            If (intNumMAXws > 0) AndAlso
                                    (intNumMAXws <= 32) AndAlso
                                    (intNumMAXws > kseikaijyu) AndAlso
                                    (intNumMAXws > wkSENTAKU.numMAX) Then
                                kseikaijyu = intNumMAXws
                            End If
                        End If
                    ' Columns 8 and beyond map to jFlg slots by coli - 7, so column 8 is slot 1
                    ' and column 39 is slot 32. Blank, a half-width space or a full-width space
                    ' clears the slot.
                    Case Is >= 8
                        Select Case True
                            Case grdSJyu.Item(coli, JNO).Value = Nothing Or grdSJyu.Item(coli, JNO).Value = "" Or grdSJyu.Item(coli, JNO).Value = " " Or grdSJyu.Item(coli, JNO).Value = "　"
                                grdSJyu.Item(coli, JNO).Value = ""
                                Mid(wkSENTAKU.CRLT(JNO).jFlg, coli - 7, 1) = " "
                            Case grdSJyu.Item(coli, JNO).Value = "○" Or grdSJyu.Item(coli, JNO).Value = "確"
                                ' Each accepted mark pair sets the slot's intHOPT to its own code
                                ' (30, 31, 32 or 33) and always stores ○ in jFlg. Any other text
                                ' clears both the cell and the slot.
                                wkSENTAKU.intNKJH(coli - 7).intHOPT = 30
                                Mid(wkSENTAKU.CRLT(JNO).jFlg, coli - 7, 1) = "○"
                            Case grdSJyu.Item(coli, JNO).Value = "＜" Or grdSJyu.Item(coli, JNO).Value = "≪"
                                wkSENTAKU.intNKJH(coli - 7).intHOPT = 31
                                Mid(wkSENTAKU.CRLT(JNO).jFlg, coli - 7, 1) = "○"
                            Case grdSJyu.Item(coli, JNO).Value = "－" Or grdSJyu.Item(coli, JNO).Value = "＝"
                                wkSENTAKU.intNKJH(coli - 7).intHOPT = 32
                                Mid(wkSENTAKU.CRLT(JNO).jFlg, coli - 7, 1) = "○"
                            Case grdSJyu.Item(coli, JNO).Value = "＞" Or grdSJyu.Item(coli, JNO).Value = "≫"
                                wkSENTAKU.intNKJH(coli - 7).intHOPT = 33
                                Mid(wkSENTAKU.CRLT(JNO).jFlg, coli - 7, 1) = "○"
                            Case Else
                                grdSJyu.Item(coli, JNO).Value = ""
                                Mid(wkSENTAKU.CRLT(JNO).jFlg, coli - 7, 1) = " "
                        End Select
                End Select
            End If
        Next download
        If bolClass Or bolRoom Or bolJyu Or bolTantou Or bolTani Then
            strMSG = "クリップボードの中に、現在の設定にはない　"
            If bolClass Then strMSG = strMSG & "クラス・"
            If bolRoom Then strMSG = strMSG & "教室・"
            If bolJyu Then strMSG = strMSG & "科目・"
            If bolTantou Then strMSG = strMSG & "先生・"
            If bolTani Then strMSG = strMSG & "単位数・"
            ' Strips the trailing ・ left by the last category appended above before adding the
            ' closing sentence.
            strMSG = strMSG.Remove(strMSG.Length - 1, 1) & "　がありました。" & vbCrLf & "一部の貼り付けが反映されませんでした。"
            MessageBox.Show(mdi2020.Instance, strMSG, "コピー＆ペーストの失敗", MessageBoxButtons.OK)
        End If
        If bolNyugakuGroup Then
            strMSG = "貼り付け元のデータが大きすぎます。50項目を超えるデータは選択授業に登録できません。" & vbCrLf &
                "50項目を超えるデータは反映されませんでした。"
            MessageBox.Show(mdi2020.Instance, strMSG, "サンプルのＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.OK)
        End If
        Dim ctemax As Integer, ktemax As Integer
        Dim j As Integer, k As Integer
        ' When SColRowRange fails, or its row result is not above RowCount - 2 or is more than 50,
        ' the entry count falls back to RowCount - 2. With 12 grid rows and a result of 11,
        ' intCRLTMAX becomes 11. With a result of 10, it becomes 10.
        If Not (grdSJyu.SColRowRange(j, k, ctemax, ktemax, True)) OrElse
                ctemax <= grdSJyu.RowCount - 2 OrElse
                ctemax > 50 Then
            wkSENTAKU.intCRLTMAX = grdSJyu.RowCount - 2
        Else
            wkSENTAKU.intCRLTMAX = ctemax
        End If
        ' A paste reaching column ktemax widens numMAX to cover it. For example, ktemax 20 makes
        ' numMAX at least 13.
        If ktemax - 7 > wkSENTAKU.numMAX Then wkSENTAKU.numMAX = ktemax - 7
        If kseikaijyu > 0 Then
            If kseikaijyu > wkSENTAKU.numMAX Then '最大週数を更新する
                Dim numMAXpre As Integer = wkSENTAKU.numMAX
                If numMAXpre <= 0 Then numMAXpre = 1
                wkSENTAKU.numMAX = kseikaijyu
                ' Slots from the old numMAX up to the new value are set to ○ for every entry.
                ' Raising numMAX from 10 to 12 marks slots 10, 11 and 12. A numMAX of 0 starts
                ' from slot 1, because Mid positions are 1-based.
                For i = numMAXpre To kseikaijyu
                    For num = 1 To wkSENTAKU.intCRLTMAX
                        Mid(wkSENTAKU.CRLT(num).jFlg, i, 1) = "○"
                    Next
                Next
            End If
        End If
        ' The entry is normalised before sJSSETALL and grdSJyu_ALL redraw from it.
        wkSENTAKU.CheckAndFixSENTAKU()

        sJSSETALL(True)
        grdSJyu_ALL()
        sFin = True
        ' PreventDoublePainted stops a nested call from repainting again while this repaint is
        ' still running.
        If Not (PreventDoublePainted) Then
            PreventDoublePainted = True
            sfrmPaintALLnMe(Me, False)
            FrmSJyuAdd_Paint(Me)
            PreventDoublePainted = False
        End If
    End Sub

    ''' <summary>
    ''' Any editor overlay still visible when the form loses focus is committed through its Leave
    ''' handler, so pending edits reach wkSENTAKU. Layout is suspended while they run.
    ''' </summary>
    Private Sub FrmSJyuAdd_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        If Not (Me.Visible) Then Exit Sub
        Me.SuspendLayout()
        If comboC.Visible Then comboC_Leave(comboC, New System.EventArgs())
        If comboR.Visible Then comboR_Leave(comboR, New System.EventArgs())
        If comboL.Visible Then ComboL_Leave(comboL, New System.EventArgs())
        If comboT.Visible Then comboT_Leave(comboT, New System.EventArgs())
        If TextName.Visible Then TextName_Leave(TextName, New System.EventArgs())
        If TxtintG.Visible Then TxtintG_Leave(TxtintG, New System.EventArgs())
        Me.ResumeLayout(True)
    End Sub
    Private Sub ChkGroup_CheckedChanged(sender As Object, e As EventArgs) Handles ChkGroup.CheckedChanged
        JyuGroup.Visible = ChkGroup.Checked
        ' The group panel's visibility always follows the checkbox. The data and edit flag change
        ' only after the form has finished a fill, and only when the value actually differs.
        If Not (sFin) Then Exit Sub
        If wkSENTAKU.bolGroupEnabled <> ChkGroup.Checked Then
            isEdited = True
            wkSENTAKU.bolGroupEnabled = ChkGroup.Checked
            FrmSJyuAdd_Paint(Me)
        End If
    End Sub

    ''' <summary>
    ''' DeleteCircle changes wkSENTAKU. The grid and form are then rebuilt from it.
    ''' </summary>
    Private Sub ButtonDeleteCircle_Click(sender As Object, e As EventArgs) Handles ButtonDeleteCircle.Click
        wkSENTAKU.DeleteCircle()
        grdSJyu_ALL()
        FrmSJyuAdd_Paint(Me)
    End Sub

    Private Sub CommandAdd_Click(sender As Object, e As EventArgs) Handles CommandAdd.Click
        ' An entry with no rows cannot be added.
        If wkSENTAKU.intCRLTMAX <= 0 Then
            MessageBox.Show(mdi2020.Instance, "設定内容がありません。表に設定項目を入力してください。", "選択授業の設定確認", MessageBoxButtons.OK)
            Exit Sub
        End If
        For i As Integer = 1 To wkSENTAKU.intCRLTMAX
            ' Only the first row with an unset class, subject, teacher or room index (value 0)
            ' triggers the prompt, and Exit For ends the check either way. With CheckEmptyMSG
            ' cleared, incomplete rows are added without asking.
            If wkSENTAKU.CRLT(i).intC = 0 OrElse wkSENTAKU.CRLT(i).intL = 0 OrElse wkSENTAKU.CRLT(i).intT = 0 OrElse wkSENTAKU.CRLT(i).intR = 0 Then
                If CheckEmptyMSG.Checked Then
                    If MessageBox.Show(mdi2020.Instance, "設定内容に未設定の項目がありますが、選択授業の追加を行いますか？",
                                  "選択授業の設定確認", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
                End If
                Exit For
            End If
        Next
        ' ReDim to the current Length adds exactly one slot. If Sentaku holds indices 0 to 4 and
        ' gintSJyugyo is 4, the array grows to 0 to 5 and the clone is stored at index 5.
        ReDim Preserve Sentaku(Sentaku.Length)
        TesuCNT += 1
        ItteCount += 1
        gintUpdateFlg = 1
        ' sItteS receives the index from before the increment.
        sItteS(gintSJyugyo)
        gintSJyugyo += 1
        Sentaku(gintSJyugyo) = wkSENTAKU.Clones()
        If CheckAlwaysDelete.Checked Then
            ' A fresh entry keeps the numMAX just added. Setting RowCount to 1 and then to
            ' intCRLTMAX + 2 (which is 2) clears all old grid rows.
            wkSENTAKU = New Define2.TblAllJYUGYO(True)
            wkSENTAKU.numMAX = Sentaku(gintSJyugyo).numMAX
            wkSENTAKU.intCRLTMAX = 0
            grdSJyu.RowCount = 1
            grdSJyu.RowCount = wkSENTAKU.intCRLTMAX + 2
        End If
        sJSSETALL(False)
        grdSJyu_ALL()
        sfrmPaintALL()
        FrmSJyuAdd_Paint(Me)
        ' isEdited is cleared only after the entry has been stored and every view redrawn.
        isEdited = False
        MessageBox.Show(mdi2020.Instance, "選択授業を追加しました。", "選択授業の追加が完了", MessageBoxButtons.OK)
    End Sub

    ''' <summary>
    ''' Scrolling would leave an editor overlay over the wrong cell, so each visible overlay commits
    ''' through its Leave handler first, as in FrmSJyuAdd_LostFocus.
    ''' </summary>
    Private Sub grdSJyu_Scroll(sender As Object, e As ScrollEventArgs) Handles grdSJyu.Scroll
        If Not (Me.Visible) Then Exit Sub
        If comboC.Visible Then comboC_Leave(comboC, New System.EventArgs())
        If comboR.Visible Then comboR_Leave(comboR, New System.EventArgs())
        If comboL.Visible Then ComboL_Leave(comboL, New System.EventArgs())
        If comboT.Visible Then comboT_Leave(comboT, New System.EventArgs())
        If TextName.Visible Then TextName_Leave(TextName, New System.EventArgs())
        If TxtintG.Visible Then TxtintG_Leave(TxtintG, New System.EventArgs())
    End Sub

End Class
