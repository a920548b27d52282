' Runs a name-setting form with four grids for classes, rooms, lessons and teachers. Load builds
' the control arrays, attaches the shared context menu, picks default options and sizes the grids.
' Shown fills the grids and only then sets SFin, so the CellValueChanged handlers react to user
' edits and not to the load itself. Edits clear a row's Tag, colour and tooltip and set Complete
' False, which makes FormClosing ask before closing. The three quick-setting button handlers check
' the chosen source, call ItteIfNotSinki, rebuild data through the sMakeKantan routines and reload
' their grid.
Imports IdeaAI2026.Define
Partial Public Class frmTsuika
    Inherits System.Windows.Forms.Form

    Private Sub frmTsuika_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The arrays are built here, before anything indexes them; CheckKamoku holds sixteen boxes
        ' (0 to 15), matching the loop in _ComTUGI_1_Click, and each file-box array holds four (0
        ' to 3).
        CheckKamoku = New CheckBox() {_CheckKamoku_0, _CheckKamoku_1, _CheckKamoku_2, _CheckKamoku_3, _CheckKamoku_4, _CheckKamoku_5, _CheckKamoku_6, _CheckKamoku_7, _CheckKamoku_8, _CheckKamoku_9, _CheckKamoku_10, _CheckKamoku_11, _CheckKamoku_12, _CheckKamoku_13, _CheckKamoku_14, _CheckKamoku_15}
        TextCSVFile = New REMOVEcrlfTextBox() {_TextCSVFile_0, _TextCSVFile_1, _TextCSVFile_2, _TextCSVFile_3}
        TextJikanFile = New REMOVEcrlfTextBox() {_TextJikanFile_0, _TextJikanFile_1, _TextJikanFile_2, _TextJikanFile_3}
        MainAndSub.sComb2Set(cGaku, "")
        MainAndSub.sComb2Set(rGaku, "")
        MainAndSub.sComb2Set(TGaku, "")
        MainAndSub.sComb2Set(LGaku, "")

        ' All four grids share one context menu owned by the mdi2020 instance, so any change to
        ' that menu shows on every grid.
        DGVclass.ContextMenuStrip = mdi2020.Instance.PopDGV
        DGVroom.ContextMenuStrip = mdi2020.Instance.PopDGV
        DGVLesson.ContextMenuStrip = mdi2020.Instance.PopDGV
        DGVteach.ContextMenuStrip = mdi2020.Instance.PopDGV

        ' These lines force one option in each group to be checked when none is, so the later
        ' button handlers always find a selected source.
        If Not _OptClass_0.Checked AndAlso Not _OptClass_1.Checked AndAlso Not _OptClass_2.Checked Then _OptClass_0.Checked = True
        If Not _OptRoom_1.Checked AndAlso Not _OptRoom_2.Checked Then _OptRoom_1.Checked = True

        If Not _OptLesson_0.Checked AndAlso Not _OptLesson_1.Checked AndAlso Not _OptLesson_2.Checked Then _OptLesson_0.Checked = True
        If Not _OptTeach_1.Checked AndAlso Not _OptTeach_2.Checked Then _OptTeach_1.Checked = True


        ' Column widths and row height are applied the same way to all four grids, keeping their
        ' layout consistent.
        FandS.DGVColWidAdjust(DGVclass)
        FandS.DGVColWidAdjust(DGVroom)
        FandS.DGVColWidAdjust(DGVLesson)
        FandS.DGVColWidAdjust(DGVteach)
        FandS.DGVRowH(DGVclass, 18)
        FandS.DGVRowH(DGVroom, 18)
        FandS.DGVRowH(DGVLesson, 18)
        FandS.DGVRowH(DGVteach, 18)
    End Sub

    ''' <summary>
    ''' The four grids load before SFin is set, so values written while loading do not clear row
    ''' tags or colours through the CellValueChanged handlers.
    ''' </summary>
    Public Sub frmTsuika_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Call DGVclassLoad()
        Call DGVroomLoad()
        Call DGVlessonLoad()
        Call DGVteachLoad()

        SFin = True
        ' Outside Sinki mode a guide message appears when gintGuideMSG is 0 and column reordering
        ' is locked; in Sinki mode the ChkCurrent and BtnReLoad controls are hidden.
        If Not Sinki Then
            If gintGuideMSG = 0 Then MessageBox.Show(mdi2020.Instance, "ここでは名称の設定を行います。", "ガイドメッセージ", MessageBoxButtons.OK)
            DGVclass.AllowUserToOrderColumns = False
            DGVroom.AllowUserToOrderColumns = False
            DGVLesson.AllowUserToOrderColumns = False
            DGVteach.AllowUserToOrderColumns = False
        Else
            ChkCurrent.Visible = False
            BtnReLoad.Visible = False
        End If

        setTabs.SelectedTab = TabPage1
        DGVclass.Select()

        ' PanelAutoSet runs once here so the panel height and the frame for the first tab match
        ' the checkbox state at startup.
        PanelAutoSet()

        ' Complete True marks the form as unedited; a later edit or combo check resets it, and
        ' FormClosing then asks for confirmation.
        Complete = True
    End Sub

    Private Sub CancelB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelB.Click
        ' In Sinki mode gintDAME is cleared before closing; FormClosing clears it again on every
        ' close attempt.
        If Sinki Then gintDAME = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' A change in column 1 first resyncs the TTan combo items from that column, then resets the
    ''' row; a change in columns 2 or 3 only resets the row's Tag, tooltip and colour.
    ''' </summary>
    Private Sub DGVclass_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGVclass.CellValueChanged
        If SFin Then
            If e.ColumnIndex = 1 Then
                If e.RowIndex >= 0 Then
                    Call DGVComboCheck(TTan, 1, DGVclass)
                    DGVclass.Rows(e.RowIndex).Tag = Nothing
                    If Not Sinki Then DGVRowCellsSetTipText(DGVclass.Rows(e.RowIndex), TipText_Reset)
                    DGVclass.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
                End If
            ElseIf e.ColumnIndex > 1 And e.ColumnIndex < 4 Then
                If e.RowIndex >= 0 Then
                    DGVclass.Rows(e.RowIndex).Tag = Nothing
                    If Not Sinki Then DGVRowCellsSetTipText(DGVclass.Rows(e.RowIndex), TipText_Reset)
                    DGVclass.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Makes the combo column's items match the names now in column ColumnIndex of DGVRef, blanks
    ''' combo cells whose choice no longer exists, and keeps a single full-width space entry at
    ''' index 0 as the blank choice.
    ''' </summary>
    Private Function DGVComboCheck(ByRef CMB As DataGridViewComboBoxColumn, ByVal ColumnIndex As Short, ByVal DGVRef As DataGridView) As Boolean
        Dim I As Integer
        Dim Listed As New ArrayList(New Object() {})
        Dim Del As New ArrayList(New Object() {})

        ' Listed collects every value in the source column, including Nothing; these values decide
        ' below which combo items survive.
        For I = 0 To DGVRef.RowCount - 1 'プロシージャ前段でコンボボックスに入っていない名称を追加 (コンボボックスに追加して選択状態とはしない)
            Listed.Add(DGVRef(ColumnIndex, I).Value)
            If Not DGVRef(ColumnIndex, I).Value Is Nothing Then
                ' CInt(True) is -1 in VB, so the index is I+1 when I+1 fits within the item count
                ' and 0 otherwise; for example, I=2 with five items inserts at 3, but I=2 with two
                ' items inserts at 0.
                If Not CMB.Items.Contains(DGVRef(ColumnIndex, I).Value) Then CMB.Items.Insert((I + 1) * (-CInt(I + 1 <= CMB.Items.Count)), DGVRef(ColumnIndex, I).Value)
            End If
        Next

        ' The cells cleared here belong to the grid that owns the combo column, which need not be
        ' DGVRef; that grid is cast to DBDataGridView.
        With CType(CMB.DataGridView, DBDataGridView)
            For I = 0 To .RowCount - 1 'コンボボックス項目に存在しない名前を選択している場合、nullvalue(ブランク)とする
                If Not .Item(CMB.Index, I).Value Is Nothing Then
                    ' A selected value missing from the items becomes the cell's NullValue; a
                    ' value that is still an item but no longer in the source column is queued in
                    ' Del and also blanked.
                    If .Item(CMB.Index, I).Value <> "" AndAlso Not CMB.Items.Contains(.Item(CMB.Index, I).Value) Then
                        .Item(CMB.Index, I).Value = .Item(CMB.Index, I).Style.NullValue
                    ElseIf .Item(CMB.Index, I).Value <> "" AndAlso CMB.Items.Contains(.Item(CMB.Index, I).Value) AndAlso Not Listed.Contains(.Item(CMB.Index, I).Value) Then
                        Del.Add(.Item(CMB.Index, I).Value)
                        .Item(CMB.Index, I).Value = .Item(CMB.Index, I).Style.NullValue
                    End If
                End If
            Next
        End With

        For Each val As Object In CMB.Items
            ' Any remaining item that is not blank (Nothing, half-width or full-width space,
            ' empty) and not in Listed is queued for removal as well.
            If Not val Is Nothing AndAlso val <> "　" AndAlso val <> " " AndAlso val <> "" Then If Not Listed.Contains(val) Then Del.Add(val)
        Next

        For Each kv As Object In Del
            CMB.Items.Remove(kv)
        Next
        ' The full-width space is removed and then inserted again, so it appears exactly once and
        ' always at index 0.
        CMB.Items.Remove("　")
        CMB.Items.Insert(0, "　")
        ' Complete False is set whenever a combo check runs, including runs caused by paste and
        ' delete, so closing will ask for confirmation.
        Complete = False
    End Function

    Private Sub DGVroom_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGVroom.CellValueChanged
        If SFin Then
            If e.RowIndex >= 0 Then
                Dim iTEMP As Integer = 0
                Select Case e.ColumnIndex
                    ' Column 5 accepts only whole numbers from 1 to 20; anything else, such as 25,
                    ' 0, text or an empty cell, is replaced with 1. Writing 1 raises this event
                    ' again, but 1 passes the check, so it stops there.
                    Case 5
                        If Not DGVroom.Item(e.ColumnIndex, e.RowIndex).Value Is Nothing AndAlso Integer.TryParse(DGVroom.Item(e.ColumnIndex, e.RowIndex).Value.ToString, iTEMP) Then
                            If iTEMP > 0 AndAlso iTEMP < 21 Then
                            Else
                                DGVroom.Item(e.ColumnIndex, e.RowIndex).Value = 1
                            End If
                        Else
                            DGVroom.Item(e.ColumnIndex, e.RowIndex).Value = 1
                        End If
                    Case 1 To 3
                        DGVroom.Rows(e.RowIndex).Tag = Nothing
                        If Not Sinki Then DGVRowCellsSetTipText(DGVroom.Rows(e.RowIndex), TipText_Reset)
                        DGVroom.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
                End Select

                ' The LRoom combo is resynced only for column 1, after the row reset done by the
                ' Case 1 To 3 branch.
                If e.ColumnIndex = 1 Then Call DGVComboCheck(LRoom, 1, DGVroom)
            End If
        End If
    End Sub

    Private Sub DGVteach_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGVteach.CellValueChanged
        If SFin Then
            If e.RowIndex >= 0 Then
                Select Case e.ColumnIndex
                    ' Teacher rows reset for columns 0 to 3, while lesson rows below reset only
                    ' for columns 1 to 3.
                    Case 0 To 3
                        DGVteach.Rows(e.RowIndex).Tag = Nothing
                        DGVteach.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
                        If Not Sinki Then DGVRowCellsSetTipText(DGVteach.Rows(e.RowIndex), TipText_Reset)
                End Select
            End If
        End If
    End Sub

    Private Sub DGVLesson_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGVLesson.CellValueChanged
        If SFin Then
            If e.RowIndex >= 0 Then
                Select Case e.ColumnIndex
                    Case 1 To 3
                        DGVLesson.Rows(e.RowIndex).Tag = Nothing
                        DGVLesson.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
                        If Not Sinki Then DGVRowCellsSetTipText(DGVLesson.Rows(e.RowIndex), TipText_Reset)
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any exception from either combo check is caught and discarded, so callers of this public
    ''' method never see one.
    ''' </summary>
    Public Sub AllComboCheck()
        Try '例外的にコンボのチェックにてエラーをトラップ処理する
            Call DGVComboCheck(LRoom, 1, DGVroom)
            Call DGVComboCheck(TTan, 1, DGVclass)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Paste and delete on the room and class grids rerun the combo check, because those bulk
    ''' changes may replace column 1 values without the per-cell path running.
    ''' </summary>
    Private Sub DGVroom_Pasted() Handles DGVroom.Pasted
        Call DGVComboCheck(LRoom, 1, DGVroom)
    End Sub

    Private Sub DGVroom_Deleted() Handles DGVroom.Deleted
        Call DGVComboCheck(LRoom, 1, DGVroom)
    End Sub

    Private Sub DGVclass_Pasted() Handles DGVclass.Pasted
        Call DGVComboCheck(TTan, 1, DGVclass)
    End Sub

    Private Sub DGVclass_Deleted() Handles DGVclass.Deleted
        Call DGVComboCheck(TTan, 1, DGVclass)
    End Sub


    Private Sub ComClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComClose.Click
        Close()
    End Sub

    Private Sub frmTsuika_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt appears only for a user-initiated close while Complete is False; answering No
        ' cancels the close.
        If e.CloseReason = CloseReason.UserClosing AndAlso Not Complete AndAlso
            MessageBox.Show(mdi2020.Instance, "変更が反映されないまま画面が閉じられようとしています。編集を中止しますか？", "確認", MessageBoxButtons.YesNo) = DialogResult.No Then
            e.Cancel = True
        End If

        ' gintDAME is reset on every FormClosing, whether or not the close was cancelled above.
        gintDAME = 0
    End Sub

    ''' <summary>
    ''' One handler covers both the lesson and teacher grids; the room and class grids have their
    ''' own handlers below that do the same thing.
    ''' </summary>
    Private Sub DGVteach_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGVLesson.CellEndEdit, DGVteach.CellEndEdit
        Complete = False
    End Sub

    Private Sub DGVclass_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles DGVclass.DataError
        ' The class and teacher grids set Cancel True here, while the room and lesson grids set it
        ' False.
        e.Cancel = True
    End Sub

    Private Sub DGVroom_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles DGVroom.DataError
        e.Cancel = False
    End Sub

    Private Sub DGVLesson_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles DGVLesson.DataError
        e.Cancel = False
    End Sub

    Private Sub DGVteach_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles DGVteach.DataError
        e.Cancel = True
    End Sub

    Private Sub DGVroom_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGVroom.CellEndEdit
        Complete = False
    End Sub

    Private Sub DGVclass_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGVclass.CellEndEdit
        Complete = False
    End Sub

    Private Sub DGVclass_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DGVclass.RowsRemoved, DGVroom.RowsRemoved, DGVLesson.RowsRemoved, DGVteach.RowsRemoved
        ' After rows are removed, a grid left with 0 or 1 rows is reset to 2 rows; the Disposing
        ' check skips this while the form is being torn down. sender is late-bound, so it must
        ' expose RowCount.
        If Not Disposing AndAlso (sender.RowCount = 1 OrElse sender.RowCount = 0) Then sender.RowCount = 2
    End Sub

    Private Sub CheckAutosetVis_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckAutosetVis.CheckStateChanged
        PanelAutoSet()
    End Sub
    Private Sub PanelAutoSet()
        ' The form height changes by the panel's height only when visibility really changes; for
        ' example, with a 500 form and a 120 panel, unchecking gives 380. The check that the
        ' difference is greater than 1 stops the form from shrinking to zero or below.
        If PanelAuto.Visible AndAlso Not CheckAutosetVis.Checked AndAlso Me.Height - PanelAuto.Height > 1 Then Me.Height -= PanelAuto.Height
        If Not PanelAuto.Visible AndAlso CheckAutosetVis.Checked Then Me.Height += PanelAuto.Height

        PanelAuto.Visible = CheckAutosetVis.Checked

        ' Only the frame for the selected tab (0 class, 1 room, 2 lesson, 3 teacher) is shown; any
        ' other index leaves the frames as they are.
        Select Case setTabs.SelectedIndex
            Case 0 : FClass.Visible = True : FTeach.Visible = False : FLesson.Visible = False : FRoom.Visible = False
            Case 1 : FRoom.Visible = True : FLesson.Visible = False : FClass.Visible = False : FTeach.Visible = False
            Case 2 : FLesson.Visible = True : FTeach.Visible = False : FClass.Visible = False : FRoom.Visible = False
            Case 3 : FTeach.Visible = True : FLesson.Visible = False : FClass.Visible = False : FRoom.Visible = False
        End Select

    End Sub

    Private Sub OptClass_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptClass_0.CheckedChanged, _OptClass_1.CheckedChanged, _OptClass_2.CheckedChanged
        Dim i As Integer
        ' The option's Tag gives the selection number; a Tag that does not parse leaves i at 0,
        ' and negative values are raised to 0.
        Call Integer.TryParse(eventSender.Tag, i)
        If i < 0 Then i = 0
        pintClassSEL = i
    End Sub

    Private Sub OptLesson_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _OptLesson_0.CheckedChanged, _OptLesson_1.CheckedChanged, _OptLesson_2.CheckedChanged
        Dim i As Integer
        Call Integer.TryParse(sender.Tag, i)
        If i < 0 Then i = 0
        pintLessonSEL = i
    End Sub

    Private Sub OptTeach_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _OptTeach_1.CheckedChanged, _OptTeach_2.CheckedChanged
        Dim i As Integer
        Call Integer.TryParse(sender.Tag, i)
        If i < 0 Then i = 0
        pintTeachSEL = i
    End Sub

    ''' <summary>
    ''' Outside Sinki mode this counts the step, sets gintUpdateFlg, calls the sItte routine for the
    ''' active tab (the class tab also covers rooms when bolRomRep is set), always calls sItteJ and
    ''' sItteS, and then calls ReDimIN. In Sinki mode it does nothing.
    ''' </summary>
    Private Sub ItteIfNotSinki()
        '名称ファイル入力が新規でない場合は一時待避と初期化
        If Not Sinki Then
            TesuCNT += 1
            ItteCount += 1
            gintUpdateFlg = 1
            Select Case setTabs.SelectedIndex
                Case 0
                    sItteC(0)
                    If bolRomRep Then sItteR(0)
                Case 1 : sItteR(0)
                Case 2 : sItteL(0)
                Case 3 : sItteT(0)
            End Select
            sItteJ(0) : sItteS(0)

            ReDimIN()
        End If
    End Sub

    Private Sub _ComTUGI_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _ComTUGI_0.Click, _ComTUGI_0_2.Click

        Dim strCName As String
        ' Two buttons share this handler; bolBut is True for _ComTUGI_0, the replace button. The
        ' message below shows that the other button adds, and auto-generation refuses to add.
        Dim bolBut As Boolean = CBool(sender Is _ComTUGI_0)

        If _OptClass_0.Checked Then
            If Not bolBut Then MessageBox.Show(mdi2020.Instance, "自動生成には追加機能がありません。追加する場合はファイルからの読み込みを指定してください。", "置換をクリックしてください") : Exit Sub

            pintClassSEL = 0
            ' At least one year box and one class box are forced on, so the preview name is never
            ' empty of both parts.
            If _CheckNen_0.CheckState <> CheckState.Checked And _CheckNen_1.CheckState <> CheckState.Checked Then _CheckNen_0.CheckState = CheckState.Checked
            If _CheckCLS_0.CheckState <> CheckState.Checked And _CheckCLS_1.CheckState <> CheckState.Checked And _CheckCLS_2.CheckState <> CheckState.Checked Then _CheckCLS_0.CheckState = CheckState.Checked

            strCName = ""
            ' The preview joins the first character of each checked box text, with "－" between the
            ' year part and the class part when _Checkh_0 is checked. For example, with
            ' _CheckNen_0, _Checkh_0 and _CheckCLS_0 checked, it is the first character of the
            ' year text, "－", then the first character of the class text.
            If _CheckNen_0.CheckState = CheckState.Checked Then strCName &= Microsoft.VisualBasic.Left(_CheckNen_0.Text, 1)
            If _CheckNen_1.CheckState = CheckState.Checked Then strCName &= Microsoft.VisualBasic.Left(_CheckNen_1.Text, 1)
            If _Checkh_0.CheckState = CheckState.Checked Then strCName &= "－"
            If _CheckCLS_0.CheckState = CheckState.Checked Then strCName &= Microsoft.VisualBasic.Left(_CheckCLS_0.Text, 1)
            If _CheckCLS_1.CheckState = CheckState.Checked Then strCName &= Microsoft.VisualBasic.Left(_CheckCLS_1.Text, 1)
            If _CheckCLS_2.CheckState = CheckState.Checked Then strCName &= Microsoft.VisualBasic.Left(_CheckCLS_2.Text, 1)
            ' StrConv with locale 1041 (Japanese) turns the joined name into narrow (half-width)
            ' characters.
            If _Checkh_1.CheckState = CheckState.Checked Then strCName = StrConv(strCName, VbStrConv.Narrow, 1041)
            LabelClass.Text = "クラスの設定：クラスを自動設定（例：" & strCName & ")"
        End If

        If _OptClass_1.Checked Then

            pintClassSEL = 1
            If TextJikanFile(0).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込む時間割ファイルを指定してください。", "ファイル名が未入力")
                _ComJikanFile_0.Focus()
                Exit Sub
            End If

            ' The Leave handler is called directly so its file check runs even if focus never left
            ' the box; a selection left in the box afterwards means the check failed, and the
            ' handler stops.
            TextJikanFile_Leave(TextJikanFile(0), New System.EventArgs())

            If TextJikanFile(0).SelectionLength > 0 Then 'レジストリファイルを見つけられない場合
                _ComJikanFile_0.Focus()
                Exit Sub
            End If

            ' Reading classes from the timetable also switches the lesson source to the timetable.
            _OptLesson_1.Checked = True

            If TextJikanFile(1).Text = "" Then TextJikanFile(1).Text = TextJikanFile(0).Text '科目を時間割より読み込む場合に空なら時間割ファイルをコピー
            If TextJikanFile(2).Text = "" Then TextJikanFile(2).Text = TextJikanFile(0).Text '教員を時間割より読み込む場合に空なら時間割ファイルをコピー
            LabelClass.Text = "クラスの設定：時間割ファイルから読み込む（" & TextJikanFile(0).Text & ")"
        End If

        If _OptClass_2.Checked Then
            pintClassSEL = 2
            If TextCSVFile(0).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                _ComCSVFile_0.Focus()
                Exit Sub
            End If

            TextCSVFile_Leave(TextCSVFile(0), New System.EventArgs())
            If TextCSVFile(0).SelectionLength > 0 Then 'レジストリファイルを見つけられない場合
                _ComCSVFile_0.Focus()
                Exit Sub
            End If

            LabelClass.Text = "クラスの設定：テキストファイルから読み込む（" & TextCSVFile(0).Text & ")"
        End If

        Call ItteIfNotSinki()

        ' Replace clears gintClass, and gintRoom as well when bolRomRep is set, before
        ' sMakeKantanC runs; add keeps the existing counts so new entries are appended.
        If bolBut Then
            gintClass = 0
            If bolRomRep Then gintRoom = 0
        End If

        Call sMakeKantanC()

        ' ERASE_BY_CRLT runs only for a replace outside Sinki mode, with only the class flag and
        ' the room flag (from bolRomRep) on.
        If Sinki = False AndAlso bolBut Then Call ERASE_BY_CRLT(True, bolRomRep, False, False) '一致時のみ (setClass)
        Call sJSSETALL(True)
        Call sfrmPaintALLnMe(Me, False)

        Call DGVclassLoad()
        ' The room grid is reloaded only when rooms were replaced together with classes.
        If bolRomRep AndAlso bolBut = True Then DGVroomLoad()
    End Sub

    Private Sub _ComTUGI_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _ComTUGI_1.Click, _ComTUGI_1_2.Click
        Dim intLGN As Integer
        Dim bolBut As Boolean = CBool(sender Is _ComTUGI_1)
        Dim I As Integer

        ' The sender's Tag picks which file box to use; intLGN+1 is used below, so with four boxes
        ' the Tag must be 0 to 2. For example, Tag 1 reads box 1 and copies it into box 2 when box
        ' 2 is empty.
        Call Integer.TryParse(sender.Tag, intLGN)
        If _OptLesson_0.Checked Then
            If Not bolBut Then MessageBox.Show(mdi2020.Instance, "自動生成には追加機能がありません。追加する場合はファイルからの読み込みを指定してください。", "置換をクリックしてください") : Exit Sub

            pintLessonSEL = 0
            Dim strCName As String, intCName As Integer
            intCName = 0
            strCName = ""
            ' Checked subject-set names are joined with "、" for the label; if none is checked, the
            ' first box is checked and the user is asked to confirm before anything runs.
            For I = 0 To 15
                If CheckKamoku(I).CheckState = CheckState.Checked Then
                    intCName += 1
                    If strCName <> "" Then strCName += "、"
                    strCName += CheckKamoku(I).Text
                End If
            Next
            If intCName = 0 Then
                CheckKamoku(0).CheckState = CheckState.Checked
                MessageBox.Show(mdi2020.Instance, "読み込む科目名セットをクリックして、チェックをつけてください。", "ファイル名が未入力")
                CheckKamoku(0).Focus()
                Exit Sub
            End If
            LabelLesson.Text = "科目の設定：科目名セットを読み込む（" & strCName & ")"
        End If

        If _OptLesson_1.Checked Then
            pintLessonSEL = 1
            If TextJikanFile(intLGN).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込む時間割ファイルを指定してください。", "ファイル名が未入力")
                _ComJikanFile_1.Focus()
                Exit Sub
            End If

            TextJikanFile_Leave(TextJikanFile(intLGN), New System.EventArgs())
            If TextJikanFile(intLGN).SelectionLength > 0 Then 'レジストリファイルを見つけられない場合
                _ComJikanFile_1.Focus()
                Exit Sub
            End If

            ' Reading lessons from the timetable also switches the teacher source to the
            ' timetable.
            _OptTeach_1.Checked = True

            If TextJikanFile(intLGN + 1).Text = "" Then TextJikanFile(intLGN + 1).Text = TextJikanFile(intLGN).Text '科目を時間割より読み込む場合に空なら時間割ファイルをコピー
            LabelLesson.Text = "科目の設定：時間割ファイルから読み込む（" & TextJikanFile(1).Text & ")"
        End If

        If _OptLesson_2.Checked Then
            pintLessonSEL = 2
            If TextCSVFile(intLGN).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                _ComCSVFile_1.Focus()
                Exit Sub
            End If

            TextCSVFile_Leave(TextCSVFile(intLGN), New System.EventArgs())
            If TextCSVFile(intLGN).SelectionLength > 0 Then 'レジストリファイルを見つけられない場合
                _ComCSVFile_1.Focus()
                Exit Sub
            End If

            LabelLesson.Text = "科目の設定：テキストファイルから読み込む（" & TextCSVFile(1).Text & ")"
        End If

        Call ItteIfNotSinki()
        ' Replace clears gintLesson before sMakeKantanL runs; the erase call below runs only for a
        ' replace outside Sinki mode, with only the lesson flag on.
        If bolBut Then gintLesson = 0
        Call sMakeKantanL()

        If Sinki = False AndAlso bolBut Then Call ERASE_BY_CRLT(False, False, True, False) '一致時のみ (setClass)

        Call sJSSETALL(True)
        Call sfrmPaintALLnMe(Me, False)

        Call DGVlessonLoad()
    End Sub

    Private Sub BtnTeachReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTeachReplace.Click, BtnTeachAdd.Click
        Dim bolBut As Boolean

        ' Teachers have no auto-generate option, so one of the two file options must be chosen.
        If _OptTeach_1.Checked = False AndAlso _OptTeach_2.Checked = False Then
            MessageBox.Show(mdi2020.Instance, "先生の名称の簡単設定に対する操作を選択してください。")
            Exit Sub
        End If

        If _OptTeach_1.Checked Then
            pintTeachSEL = 1
            If TextJikanFile(2).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込む時間割ファイルを指定してください。", "ファイル名が未入力")
                _ComJikanFile_2.Focus()
                Exit Sub
            End If

            TextJikanFile_Leave(TextJikanFile(2), New System.EventArgs())
            If TextJikanFile(2).SelectionLength > 0 Then 'レジストリファイルを見つけられない場合
                _ComJikanFile_2.Focus()
                Exit Sub
            End If
        End If

        If _OptTeach_2.Checked Then
            pintTeachSEL = 2
            If TextCSVFile(2).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                _ComCSVFile_2.Focus()
                Exit Sub
            End If
            TextCSVFile_Leave(TextCSVFile(2), New System.EventArgs())
            If TextCSVFile(2).SelectionLength > 0 Then 'レジストリファイルを見つけられない場合
                _ComCSVFile_2.Focus()
                Exit Sub
            End If
        End If

        ' bolBut is worked out only after the file checks pass; BtnTeachReplace replaces,
        ' BtnTeachAdd adds.
        bolBut = CBool(sender Is BtnTeachReplace)

        Call ItteIfNotSinki()
        ' As with classes and lessons, replace clears gintTeach before sMakeKantanT runs, and
        ' ERASE_BY_CRLT runs only for a replace outside Sinki mode, with only the teacher flag on.
        If bolBut Then gintTeach = 0 '自動追加でない時二次元配列に格納したものをクリアする
        Call sMakeKantanT()

        If Sinki = False AndAlso bolBut Then Call ERASE_BY_CRLT(False, False, False, True) '一致時のみ (setClass)

        Call sJSSETALL(True)
        Call sfrmPaintALLnMe(Me, False)

        ' sJSSETALL and sfrmPaintALLnMe run before the teacher grid reload, in the same order as
        ' in the class and lesson handlers.
        Call DGVteachLoad()

    End Sub
End Class
