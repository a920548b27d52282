' Handles the editing of this form's selection-lesson rows, which live in the working record
' wkSENTAKU and are shown in grdSJyu. The context menu copies or cuts a row range into the shared
' buffer popupDEF1.PopJUGYOS, and insert and paste write that buffer back into wkSENTAKU. After
' every row-level change, the handlers run S_PrepareForAI, then grdSJyu_INS to rebuild the grid,
' then FrmSJyuAdd_Paint. The TxtintG box edits the group number of row JNO. Any change sets
' isEdited.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class FrmSJyuAdd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' After grid rows are deleted, column 0 is blanked for rows 1 through RowCount - 1, so row 0
    ''' keeps its value. The form is then repainted.
    ''' </summary>
    Private Sub grdSJyu_Deleted() Handles grdSJyu.Deleted  ' add 20200109
        Dim i As Integer
        For i = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, i).Value = ""
        Next i
        Call FrmSJyuAdd_Paint(Me)
        isEdited = True  ' add 20191120
    End Sub

    ''' <summary>
    ''' Only the arrow keys, Enter and F2 set CausedByMouse on the grid. Other keys leave the flag
    ''' unchanged.
    ''' </summary>
    Private Sub grdSJyu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSJyu.KeyDown
        If e.KeyData = Keys.Right OrElse e.KeyData = Keys.Left OrElse e.KeyData = Keys.Up OrElse e.KeyData = Keys.Down OrElse e.KeyData = Keys.Enter OrElse e.KeyData = Keys.F2 Then
            grdSJyu.CausedByMouse = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' This runs on both Leave and LostFocus, so one focus change can call it twice.
    ''' </summary>
    Private Sub TxtintG_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtintG.Leave, TxtintG.LostFocus
        Dim pinttama As String
        Dim wkSotoNo As Integer
        Dim wkComNo As Integer
        Dim CCNT As Integer
        Dim CRLT As Integer
        Dim w As Integer
        Dim wkGroupMax As Int16 = 0

        pinttama = TxtintG.Text

        ' Empty or non-numeric text skips every update, but the box is still hidden at the end.
        If pinttama <> "" Then
            ' Negative numbers pass this test. Only values above Short.MaxValue are refused.
            If Integer.TryParse(pinttama, wkSotoNo) AndAlso wkSotoNo <= Short.MaxValue Then

                CCNT = 1

                isEdited = True

                ' When JNO points past the last row, the row count grows to JNO so that the new
                ' group can be stored.
                If JNO > wkSENTAKU.intCRLTMAX Then

                    If JNO > wkSENTAKU.intCRLTMAX Then
                        CRLT = wkSENTAKU.intCRLTMAX
                        wkSENTAKU.intCRLTMAX = JNO

                        ' The loop starts after the old maximum, so that row keeps its data. With an
                        ' old max of 3 and JNO 5, every column mark of rows 4 and 5 becomes
                        ' "○".
                        For wkComNo = CRLT + 1 To wkSENTAKU.intCRLTMAX
                            For w = 1 To wkSENTAKU.numMAX
                                Mid(wkSENTAKU.CRLT(wkComNo).jFlg, w, 1) = "○"
                            Next w
                        Next wkComNo
                    End If
                End If

                ' The group is written to the data row and to grid column 7 of the same row.
                wkSENTAKU.CRLT(JNO).intG = wkSotoNo


                grdSJyu.Item(7, JNO).Value = CStr(wkSotoNo)

                ' The highest group across all rows is taken, and intGroupMax only ever rises to
                ' it. With groups 2, 5 and 3 and a stored maximum of 7, the maximum stays 7.
                For CRLT = 1 To wkSENTAKU.intCRLTMAX
                    ' Numbers above 32767 are dropped above, so the CType to Int16 cannot overflow.
                    If wkSENTAKU.CRLT(CRLT).intG > wkGroupMax Then wkGroupMax = CType(wkSENTAKU.CRLT(CRLT).intG, Int16)
                Next CRLT
                If wkSENTAKU.intGroupMax < wkGroupMax Then wkSENTAKU.intGroupMax = wkGroupMax


                If GrdFlg = 0 Then
                    grdSJyu.Focus()
                End If

                Call SenPrepare()
                ' 2回目のPaint処理をスキップ
                If PreventDoublePainted = False Then
                    PreventDoublePainted = True
                    sfrmPaintALLnMe(Me, False)
                    Call FrmSJyuAdd_Paint(Me)
                    PreventDoublePainted = False
                End If
            End If
        End If

        ' The box is hidden whether or not the text was accepted.
        TxtintG.Visible = 0
    End Sub

    ''' <summary>
    ''' Enter commits through TxtintG_Leave. Escape first restores the stored group, so the leave
    ''' handler writes back the old value. Only Enter marks the key as handled.
    ''' </summary>
    Private Sub TxtintG_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtintG.KeyUp
        Dim KeyNo As Integer

        KeyNo = e.KeyValue

        If KeyNo = Keys.Enter Then
            KeyNo = 0
            Call TxtintG_Leave(TxtintG, New System.EventArgs())
        ElseIf KeyNo = Keys.Escape Then
            TxtintG.Text = CStr(wkSENTAKU.CRLT(JNO).intG)
            Call TxtintG_Leave(TextName, New System.EventArgs())
        ElseIf KeyNo = 34 Then
            KeyNo = 39
        ElseIf KeyNo = -32408 Then
            KeyNo = -32410
        End If

        If KeyNo = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Any exception from the recalculation or from clearing the stack is swallowed, so the caller
    ''' goes on to repaint.
    ''' </summary>
    Private Sub SenPrepare()
        Try

            sJSSETALL(True)
            StackClear()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected cells in the grid's own clipboard format. Nothing is copied when no cell
    ''' is selected.
    ''' </summary>
    Private Sub PopSJaddCelCOPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PopSJaddCelCOPY.Click
        If Me.grdSJyu.SelectedCells IsNot Nothing AndAlso Me.grdSJyu.SelectedCells.Count > 0 Then
            Clipboard.SetDataObject(Me.grdSJyu.GetClipboardContent)
        End If
    End Sub

    Private Sub PopSJaddCelPASTE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PopSJaddCelPASTE.Click
        ' The owning menu's source control is reached through late binding, which relies on Option
        ' Strict Off. Both branches paste the same way. Only a paste into a grid outside frmTsuika
        ' marks the form as edited.
        If sender.Owner.SourceControl.FindForm Is frmTsuika.Instance Then
            Me.grdSJyu.PasteData(grdSJyu.COPY_PASTE_MODE)
        Else
            Me.grdSJyu.PasteData(grdSJyu.COPY_PASTE_MODE)
            isEdited = True  ' add 20191120
        End If

    End Sub

    ''' <summary>
    ''' Restores a maximized window, then resets the size and column widths. All widths are divided
    ''' by 15, so column 1 becomes 66 and columns 8 to 39 become 23 each. Column 7 keeps its width
    ''' and column 0 is hidden.
    ''' </summary>
    Private Sub Command12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command12.Click
        If Me.WindowState = 2 Then
            Me.WindowState = 0
        End If

        Me.Width = CInt(7900 / 15 / Define.GSngSysFntHRatio)

        ' A positive SentakYSize sets the height. Otherwise a fixed 380 is scaled by the font
        ' ratio.
        If Define.SentakYSize > 0 Then
            Me.Height = CInt(1 / 15 * Define.SentakYSize)

        Else

            Me.Height = CInt(380 / Define.GSngSysFntHRatio)
        End If

        grdSJyu.Columns(0).Visible = False
        grdSJyu.Columns(1).Width = 990 / 15
        grdSJyu.Columns(2).Width = 1080 / 15
        grdSJyu.Columns(3).Width = 1080 / 15
        grdSJyu.Columns(4).Width = 900 / 15
        grdSJyu.Columns(5).Width = 900 / 15
        grdSJyu.Columns(6).Width = 750 / 15
        For i As Integer = 8 To 39
            grdSJyu.Columns(i).Width = 345 / 15
        Next

        Call DGVColWidAdjust(grdSJyu)
    End Sub

    ''' <summary>
    ''' Insertion is refused once 50 rows exist or when the buffer is empty. Otherwise the buffered
    ''' rows are inserted at MultiJINDEXaddF and validated.
    ''' </summary>
    Public Sub PopSJaddCINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopSJaddCINS.Click
        If wkSENTAKU.intCRLTMAX >= 50 Then
            'CRLTのMAXは50行まで
            Call MessageBox.Show(mdi2020.Instance, "一つの選択合同展開ＴＴ授業に登録できるのは、50明細以下です", "これ以上挿入できません", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf popupDEF1.PopJUGYOS Is Nothing OrElse popupDEF1.PopJUGYOS.Length = 0 Then
            Call MessageBox.Show(mdi2020.Instance, "行のデータが格納されていません。基本授業または選択授業で行のコピー操作を行ってください。")
        Else
            wkSENTAKU.InsertRange(MultiJINDEXaddF, popupDEF1.PopJUGYOS)
            wkSENTAKU.CheckAndFixSENTAKU()
            wkSENTAKU.S_PrepareForAI(popupDEF1.popSENNO)
            grdSJyu_INS()

            Call FrmSJyuAdd_Paint(Me)
            PopSJaddCUT.Enabled = True
            isEdited = True  ' add 20191120

        End If
    End Sub

    ''' <summary>
    ''' Stores rows MultiJINDEXaddF through MultiJINDEXaddT, plus the name of the clicked row, in
    ''' the shared buffer, and enables paste and insert. wkSENTAKU itself is not changed.
    ''' </summary>
    Private Sub PopSJaddCOPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PopSJaddCOPY.Click
        PopSJaddPASTE.Enabled = True
        PopSJaddCINS.Enabled = True

        popupDEF1.popSJNAME = wkSENTAKU.JName(popSaddINDEX)    'Popupメニュー改善宣言　1/6/2021

        PopSJaddCUT.Enabled = True
        popupDEF1.cutSFLG = 1

        popupDEF1.PopJUGYOS = wkSENTAKU.ConvertToJyugyo(MultiJINDEXaddF, MultiJINDEXaddT)
    End Sub

    Private Sub PopSJaddCUT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PopSJaddCUT.Click
        Dim w As Integer
        Dim W1 As Integer
        Dim W2 As Integer

        ' For each column whose intDnum and intHnum are both positive, sOutKakutei2 is called
        ' before the rows are removed.
        If wkSENTAKU.numMAX > 0 Then
            For w = 1 To wkSENTAKU.numMAX
                W1 = wkSENTAKU.intDnum(w)
                W2 = wkSENTAKU.intHnum(w)
                If W1 > 0 And W2 > 0 Then
                    Call sOutKakutei2(Define.SELECTgrdFLG, popupDEF1.popSENNO, w, 0, W1, W2)
                End If
            Next w
        End If

        PopSJaddPASTE.Enabled = True
        PopSJaddCINS.Enabled = True

        popupDEF1.popSJNAME = wkSENTAKU.JName(popSaddINDEX)    'Popupメニュー改善宣言　1/6/2021

        popupDEF1.cutSFLG = 1

        ' The range is captured into the buffer before RemoveRange, so the cut rows can be pasted
        ' later.
        popupDEF1.PopJUGYOS = wkSENTAKU.ConvertToJyugyo(MultiJINDEXaddF, MultiJINDEXaddT)
        wkSENTAKU.RemoveRange(MultiJINDEXaddF, MultiJINDEXaddT)

        wkSENTAKU.S_PrepareForAI(popupDEF1.popSENNO)

        grdSJyu_INS()

        Call FrmSJyuAdd_Paint(Me)
        isEdited = True  ' add 20191120
    End Sub
    ''' <summary>
    ''' Works like cut, but nothing is kept in the buffer.
    ''' </summary>
    Private Sub PopSJaddDEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PopSJaddDEL.Click
        Dim w As Integer
        Dim W1 As Integer
        Dim W2 As Integer

        If wkSENTAKU.numMAX > 0 Then
            For w = 1 To wkSENTAKU.numMAX
                W1 = wkSENTAKU.intDnum(w)
                W2 = wkSENTAKU.intHnum(w)
                If W1 > 0 And W2 > 0 Then
                    Call sOutKakutei2(Define.SELECTgrdFLG, popupDEF1.popSENNO, w, 0, W1, W2)
                End If
            Next w
        End If

        wkSENTAKU.RemoveRange(MultiJINDEXaddF, MultiJINDEXaddT)

        wkSENTAKU.S_PrepareForAI(popupDEF1.popSENNO)
        grdSJyu_INS()
        Call FrmSJyuAdd_Paint(Me)
        isEdited = True  ' add 20191120
        PopSJaddCUT.Enabled = True
    End Sub

    Private Sub PopSJaddNINS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PopSJaddNINS.Click
        If wkSENTAKU.intCRLTMAX >= 50 Then
            'CRLTのMAXは50行まで
            Call MessageBox.Show(mdi2020.Instance, "一つの選択合同展開ＴＴ授業に登録できるのは、50明細以下です", "これ以上挿入できません", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' The array upper bound T - F gives T - F + 1 new rows. Each row is built from the
            ' marks of row MultiJINDEXaddF, so F = 3 and T = 5 inserts three rows carrying row 3's
            ' marks.
            wkSENTAKU.InsertRange(MultiJINDEXaddF, Array.ConvertAll(New Define2.TblAllJYUGYO(MultiJINDEXaddT - MultiJINDEXaddF) {}, Function(foo As Define2.TblAllJYUGYO) New Define2.TblAllJYUGYO(wkSENTAKU.CRLT(MultiJINDEXaddF).jFlg)))
            wkSENTAKU.CheckAndFixSENTAKU()
            wkSENTAKU.S_PrepareForAI(popupDEF1.popSENNO)
            grdSJyu_INS()

            Call FrmSJyuAdd_Paint(Me)
            PopSJaddCUT.Enabled = True

            isEdited = True  ' add 20191120
        End If
    End Sub

    ''' <summary>
    ''' Any exception in this handler is shown in a message box instead of propagating.
    ''' </summary>
    Private Sub PopSJaddPASTE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PopSJaddPASTE.Click
        ' Any exception in this handler is shown in a message box.
        Try

            frmSJyugyo.Instance.grdSJyu_PASTE() '基本授業行コピー

            If popupDEF1.PopJUGYOS Is Nothing OrElse popupDEF1.PopJUGYOS.Length = 0 Then
                Call MessageBox.Show(mdi2020.Instance, "行のデータが格納されていません。基本授業または選択授業で行のコピー操作を行ってください。")

            ElseIf popupDEF1.PopJUGYOS.Length + (popSaddINDEX - If(popSaddINDEX > 0, 1, 0)) > 50 Then
                Call MessageBox.Show(mdi2020.Instance, "選択授業は50行までしか登録できません。選択授業の変更を中止します。")
            Else
                Dim fromColNum As Integer
                fromColNum = wkSENTAKU.numMAX
                ' Each buffered row's marks are cut or extended to numMAX characters, then padded
                ' with spaces to at least 33. With numMAX 5, the result is five marks followed by
                ' 28 spaces.
                If fromColNum > 0 Then
                    Dim jyugyou As Define2.TblAllJYUGYO
                    Dim aftBoxVale As Integer
                    For Each jyugyou In popupDEF1.PopJUGYOS
                        aftBoxVale = jyugyou.CRLT(0).jFlg.Length
                        'カラム数を加算
                        Array.Resize(jyugyou.CRLT(0).jFlg, fromColNum)

                        jyugyou.CRLT(0).jFlg = New String(jyugyou.CRLT(0).jFlg).PadRight(33).ToCharArray
                    Next
                End If
                wkSENTAKU.ConvertFromJyugyo(popupDEF1.PopJUGYOS, popSaddINDEX)

                wkSENTAKU.CheckAndFixSENTAKU()
                wkSENTAKU.S_PrepareForAI(popupDEF1.popSENNO)

                PopSJaddCUT.Enabled = True

                grdSJyu_INS()

                Call FrmSJyuAdd_Paint(Me)

                isEdited = True
            End If
        Catch ex As Exception
            Call MessageBox.Show(mdi2020.Instance, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Delete and cut are disabled when there are no rows or when the clicked index lies past the
    ''' last row.
    ''' </summary>
    Private Sub PopSJyuAdd_Opening(ByVal sender As System.Object, ByVal e As CancelEventArgs) Handles PopSJyuAdd.Opening
        ' 文脈メニュー開く
        If popSaddINDEX > wkSENTAKU.intCRLTMAX OrElse wkSENTAKU.intCRLTMAX <= 0 Then
            PopSJaddDEL.Enabled = False
            PopSJaddCUT.Enabled = False

        Else
            PopSJaddDEL.Enabled = True
            PopSJaddCUT.Enabled = True
        End If
    End Sub

End Class
