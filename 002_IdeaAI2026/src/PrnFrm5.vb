''' <summary>
''' Lets the user pick which rooms to print and in what order. Each room gets a check box and a text
''' box. The shared gintPrnOptRoom entries hold each room's selection flag (FLG) and order number
''' (iJUN), and gintPrnTjunMax holds the highest number handed out. Load cleans the saved numbers so
''' that only an unbroken run starting at 1 survives, then builds the paged layout through
''' PrnFrm5chkbox. After that, checking, typing and the command buttons keep the numbers gap-free
''' through MoveRoomRank and DropRoomRank. FormClosing writes the numbers back to Room and builds
''' WKintPrnOptRoom, an order-indexed list, for the print step or for the settings form.
''' </summary>
Public Class PrnFrm5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chosen exit action: 1 prints, 5 saves and returns to the settings form, 2 returns without
    ''' saving. Load resets it to 2, so closing by the window's own button counts as a cancel.
    ''' </summary>
    Private closetype As Integer = 2
    Private WidthMax As Integer
    Private PageNow As Integer
    Private PageLow As Integer
    Private PageMax As Integer
    Private PagePer As Integer
    Private roomRes As Integer
    ''' <summary>
    ''' Stays 0 until Load sets it to -1. Until then the check-box handler ignores every change.
    ''' </summary>
    Private sFin As Integer = 0
    ''' <summary>
    ''' Set to 1 by PrnFrm5chkbox when at least one room is left enabled; Load warns the user when
    ''' it stays 0.
    ''' </summary>
    Private tCount As Integer
    Private Shared _instance As PrnFrm5
    ''' <summary>
    ''' Set to 1 once the "no free number" error has been raised, so the message appears only once
    ''' until a number is assigned successfully again.
    ''' </summary>
    Private prnError As Integer
    ''' <summary>
    ''' True while "select all" runs, which suppresses the no-free-number message and the
    ''' uncheck-everything response.
    ''' </summary>
    Private allFLG As Boolean
    Public Shared ReadOnly Property Instance As PrnFrm5
        Get
            ' Closing a form shown without ShowDialog disposes it, so the next access builds a
            ' fresh form instead of returning the dead one.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New PrnFrm5()
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Moves room iTD to the number typed in its text box and shifts only the checked rooms in
    ''' between by one. This keeps the numbers unique and gap-free. Example: moving 4 to 2 turns 2
    ''' and 3 into 3 and 4; moving 2 to 4 turns 3 and 4 into 2 and 3.
    ''' </summary>
    Private Sub MoveRoomRank(ByVal iTD As Integer)

        Dim i, h, l As Integer

        If gintPrnOptRoom(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
            h = Val(txtSenPrin(iTD).Text)
            l = gintPrnOptRoom(iTD).iJUN
            For i = 1 To gintRoom
                If gintPrnOptRoom(i).FLG = 1 Then
                    ' iTD itself still holds l, which the strict upper bound excludes, so only the
                    ' other rooms are shifted.
                    If gintPrnOptRoom(i).iJUN >= h And gintPrnOptRoom(i).iJUN < l Then
                        gintPrnOptRoom(i).iJUN = gintPrnOptRoom(i).iJUN + 1
                        txtSenPrin(i).Text = gintPrnOptRoom(i).iJUN
                    End If
                End If
            Next
            gintPrnOptRoom(iTD).iJUN = h
        ElseIf gintPrnOptRoom(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            h = gintPrnOptRoom(iTD).iJUN
            l = Val(txtSenPrin(iTD).Text)
            For i = 1 To gintRoom
                If gintPrnOptRoom(i).FLG = 1 Then
                    ' The strict lower bound leaves out iTD, which still holds h.
                    If gintPrnOptRoom(i).iJUN > h And gintPrnOptRoom(i).iJUN <= l Then
                        gintPrnOptRoom(i).iJUN = gintPrnOptRoom(i).iJUN - 1
                        txtSenPrin(i).Text = gintPrnOptRoom(i).iJUN
                    End If
                End If
            Next
            gintPrnOptRoom(iTD).iJUN = l
        End If

    End Sub

    ''' <summary>
    ''' Takes room iTD out of the order and closes the gap it leaves. Example: with numbers 1 to 4,
    ''' dropping 2 makes 3 into 2 and 4 into 3, and gintPrnTjunMax becomes 3. A room that had no
    ''' number (d = 0) shifts nothing, but the maximum is still recalculated.
    ''' </summary>
    Private Sub DropRoomRank(ByVal iTD As Integer)

        Dim i, d, MaxNum As Integer

        d = gintPrnOptRoom(iTD).iJUN
        gintPrnOptRoom(iTD).iJUN = 0
        gintPrnOptRoom(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""

        MaxNum = 0
        'エラーが起きた場合無視してください
        On Error Resume Next
        For i = 1 To gintRoom
            ' Every room above the dropped number moves down, whether or not it is checked.
            If d > 0 And d < gintPrnOptRoom(i).iJUN Then
                If gintPrnOptRoom(i).iJUN > 0 Then
                    gintPrnOptRoom(i).iJUN = gintPrnOptRoom(i).iJUN - 1
                    txtSenPrin(i).Text = gintPrnOptRoom(i).iJUN
                Else
                End If
            Else
            End If
            ' The maximum is rebuilt from all rooms after shifting, so gintPrnTjunMax always
            ' matches the highest number still in use.
            If gintPrnOptRoom(i).iJUN > MaxNum Then
                MaxNum = gintPrnOptRoom(i).iJUN
            End If
        Next
        gintPrnTjunMax = MaxNum

    End Sub

    ''' <summary>
    ''' Checking a box gives the room the next free order number unless it already has one.
    ''' Unchecking removes the number through DropRoomRank.
    ''' </summary>
    Private Sub chkSenPrn2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Load and later code set CheckState while filling the form; this guard keeps those early
        ' changes from renumbering rooms.
        If sFin = 0 Then Exit Sub
        Dim Index As Integer = CInt(eventSender.Tag)
        If chkSenPrn2(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            gintPrnOptRoom(Index).FLG = 1
            If gintPrnOptRoom(Index).iJUN > 0 Then
                txtSenPrin(Index).Text = gintPrnOptRoom(Index).iJUN
            Else
                ' Every number up to gintRoom is already taken, so a new one cannot be given
                ' without a gap or a duplicate.
                If gintPrnTjunMax >= gintRoom Then
                    If prnError = 0 Then
                        If allFLG = False Then
                            MessageBox.Show(mdi2020.Instance, "印刷の番号指定に欠番がありました。再度選択しなおしてください。",
                                            "印刷順のエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ' Each uncheck here raises this handler again, which sends the room
                            ' through DropRoomRank and clears its number.
                            For i As Integer = 1 To gintRoom
                                chkSenPrn2(i).CheckState = CheckState.Unchecked
                                gintPrnOptRoom(i).FLG = 0
                            Next
                        End If
                        prnError = 1
                    End If
                Else
                    prnError = 0
                    ' The next number is always max + 1, so checking boxes one by one numbers the
                    ' rooms in click order.
                    gintPrnTjunMax = gintPrnTjunMax + 1
                    gintPrnOptRoom(Index).iJUN = gintPrnTjunMax
                    txtSenPrin(Index).Text = gintPrnOptRoom(Index).iJUN
                End If
            End If
        Else
            DropRoomRank(Index)
        End If

    End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        ' Load fills the combo while it is disabled, so selecting the header item there does not
        ' prompt the user.
        If Combo2.Enabled = False Then Exit Sub
        Dim dlgRslt2 As DialogResult

        ' Index 1 is the "学年指定" header that Load inserts, so only the items after it are real
        ' grades.
        If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
            dlgRslt2 = MessageBox.Show(mdi2020.Instance, FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "の教室を追加します", "学年指定", MessageBoxButtons.OKCancel)
            Select Case dlgRslt2
                Case System.Windows.Forms.DialogResult.OK
                    Dim i As Integer
                    For i = 1 To gintRoom
                        ' Rooms are matched on trimmed strZoku1 against the item text. Setting
                        ' Checked runs the check handler, which numbers each matched room.
                        If chkSenPrn2(i).Enabled AndAlso Trim(Room(i).strZoku1) = Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
                            chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked
                            gintPrnOptRoom(i).FLG = 1
                        End If
                    Next

                Case System.Windows.Forms.DialogResult.Cancel
            End Select
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        subHELPOpen("html/0508235e.htm")

    End Sub

    Private Sub comSenPrn2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn2_6.Click, _comSenPrn2_5.Click, _comSenPrn2_4.Click, _comSenPrn2_3.Click, _comSenPrn2_2.Click, _comSenPrn2_1.Click, _comSenPrn2_0.Click

        Dim Index As Integer = eventSender.Tag
        Dim i, CheckNum As Integer

        Select Case Index
            ' Button 0 prints (closetype 1) and button 6 saves and returns (closetype 5). Both
            ' refuse to close while no box is checked. The actual work happens in FormClosing.
            Case 0, 6 'Index = 0, 6
                CheckNum = 0
                For i = 1 To gintRoom
                    If chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                        CheckNum = 1
                    End If
                Next
                If CheckNum = 0 Then
                    MessageBox.Show(mdi2020.Instance, "何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。",
                                    "印刷対象を選択してください", MessageBoxButtons.OK)
                    Exit Sub
                End If
                If Index = 0 Then
                    closetype = 1
                Else
                    closetype = 5
                End If
                Me.Close()

            Case 1
                closetype = 2
                Me.Close()

            Case 2
                allFLG = True
                Array.ForEach(chkSenPrn2, Sub(chk)
                                              ' Tag 0 marks the designer template at index 0,
                                              ' which is not a room.
                                              If chk.Enabled AndAlso chk.Tag <> 0 Then
                                                  chk.CheckState = CheckState.Checked
                                                  gintPrnOptRoom(i).FLG = 1
                                              End If
                                          End Sub)
                ' When a gap was hit, unchecking everything clears the numbers through
                ' DropRoomRank, and the second pass numbers the rooms again.
                If prnError = 1 Then
                    Array.ForEach(chkSenPrn2, Sub(chk) chk.CheckState = CheckState.Unchecked)
                    Array.ForEach(chkSenPrn2, Sub(chk)
                                                  If chk.Enabled AndAlso chk.Tag <> 0 Then
                                                      chk.CheckState = CheckState.Checked
                                                      gintPrnOptRoom(i).FLG = 1
                                                  End If
                                              End Sub)
                    prnError = 0
                End If
                allFLG = False
            Case 3
                ' The unchecks are queued to the UI thread with BeginInvoke, so they run after
                ' this handler returns, not before the next line.
                Parallel.ForEach(chkSenPrn2, Sub(chk)
                                                 BeginInvoke(Sub() chk.CheckState = CheckState.Unchecked)
                                             End Sub)
                Array.ForEach(gintPrnOptRoom, Sub(TPL) TPL.FLG = 0)
            Case 4
                ' Hides the current page's controls and then shows the next page, wrapping after
                ' PageMax. Example: with PagePer 30, page 2 covers rooms 31 to 60.
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > gintRoom Then
                        Exit For
                    End If
                    chkSenPrn2(i).Visible = False
                    txtSenPrin(i).Visible = False
                Next i
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                For i = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If i > gintRoom Then
                        Exit For
                    End If
                    chkSenPrn2(i).Visible = True
                    txtSenPrin(i).Visible = True
                Next i
        End Select

    End Sub

    Private Sub fmdcPrnFrm5_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Preserve keeps any selection flags already stored. Slots run from 0 to gintRoom + 1, and
        ' rooms use indexes 1 and up.
        ReDim Preserve gintPrnOptRoom(gintRoom + 1)
        ReDim WKintPrnOptRoom(gintRoom + 1)

        ReDim chkSenPrn2(-1)
        comSenPrn2 = {_comSenPrn2_0, _comSenPrn2_1, _comSenPrn2_2, _comSenPrn2_3, _comSenPrn2_4, _comSenPrn2_5, _comSenPrn2_6}
        ReDim txtSenPrin(-1)
        comSenPrn2(5).Visible = False
        ' Index 0 of each control array is replaced by the designer-placed template. PrnFrm5chkbox
        ' copies its width into every room's control.
        CntMake.CheckBoxARM(chkSenPrn2, gintRoom)
        chkSenPrn2(0) = _chkSenPrn2_0
        CntMake.TextBoxARM(txtSenPrin, gintRoom)
        txtSenPrin(0) = _txtSenPrin_0

        Dim i, j As Integer

        ' Unlocks the check-box handler. Because the handler is only wired further down, it still
        ' cannot fire yet.
        sFin = -1
        tCount = 0
        gintPrnTjunMax = 0
        closetype = 2
        For i = 1 To gintRoom
            gintPrnOptRoom(i).iJUN = Room(i).intPRTJun
            ' Saved numbers above gintRoom, or equal to a number taken by an earlier room, are
            ' cleared, so every remaining number is unique.
            If gintPrnOptRoom(i).iJUN > gintRoom Then
                gintPrnOptRoom(i).iJUN = 0 : gintPrnOptRoom(i).FLG = 0
            Else
                If i > 1 Then
                    For j = 1 To i - 1
                        If gintPrnOptRoom(i).iJUN = gintPrnOptRoom(j).iJUN Then
                            gintPrnOptRoom(i).iJUN = 0 : gintPrnOptRoom(i).FLG = 0
                        End If
                    Next
                End If
            End If
            ' Builds a reverse map from order number to room index. Rooms without a number all
            ' write to slot 0, which is not read as an order number.
            WKintPrnOptRoom(gintPrnOptRoom(i).iJUN).iNum = i
        Next
        WKintPrnOptRoom(0).iJUN = 0
        ' Walks the numbers 1, 2, 3 and so on. WKintPrnOptRoom(0).iJUN marks that a gap was found,
        ' and every number after the first gap is cleared. Example: numbers 1, 2 and 4 keep 1 and
        ' 2, clear the room holding 4, and leave gintPrnTjunMax at 2.
        For i = 1 To gintRoom
            If gintPrnBANGO <> 56 Then
                If WKintPrnOptRoom(i).iNum = 0 Then WKintPrnOptRoom(0).iJUN = 1
                If WKintPrnOptRoom(0).iJUN = 1 Then
                    gintPrnOptRoom(WKintPrnOptRoom(i).iNum).iJUN = 0
                    gintPrnOptRoom(WKintPrnOptRoom(i).iNum).FLG = 0
                Else
                    gintPrnTjunMax = i
                End If
            Else
                ' For report 56, fintCMPInHn is checked for the room holding each number. A zero
                ' result takes that number out of the reverse map without marking a gap.
                j = fintCMPInHn(InRoom2020(WKintPrnOptRoom(i).iNum), HnRoom2020(WKintPrnOptRoom(i).iNum))
                If j = 0 Then
                    WKintPrnOptRoom(i).iNum = 0
                    gintPrnOptRoom(WKintPrnOptRoom(i).iNum).iJUN = 0
                    gintPrnOptRoom(WKintPrnOptRoom(i).iNum).FLG = 0
                Else
                    If WKintPrnOptRoom(i).iNum = 0 Then WKintPrnOptRoom(0).iJUN = 1
                    If WKintPrnOptRoom(0).iJUN = 1 Then
                        gintPrnOptRoom(WKintPrnOptRoom(i).iNum).iJUN = 0
                        gintPrnOptRoom(WKintPrnOptRoom(i).iNum).FLG = 0
                    Else
                        gintPrnTjunMax = i
                    End If
                End If
            End If
        Next

        ' The combo is disabled while it is filled and the header item is selected, so
        ' Combo2_SelectedIndexChanged exits early.
        Combo2.Enabled = False
        sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True

        '教室の配列し替えを行った際、授業単位での入れ替えにチェックをいれた場合と
        '依存する部分を変更します。
        Select Case gintPrnBANGO
            Case 5, 8
            Case 2
            Case 42
                ' Only report 42 changes the layout: it moves the help button and shows button 5.
                Command1.Left = 360
                comSenPrn2(5).Visible = True
            Case Else
        End Select

        Me.Text = gstrPrnCapName
        ' The caption also chooses where FormClosing returns: "HTMLへ" leads to PrnSet2.
        comSenPrn2(0).Text = gstrComCapName

        PageNow = 1

        ControlCheckStateChanged(chkSenPrn2, AddressOf chkSenPrn2_CheckStateChanged)
        ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
        ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
        ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)

        ' PrnFrm5chkbox reads PagePer and PageNow, so it relies on those values being set when
        ' DialogDesigner runs the task.
        DialogDesigner.DialogDesign(Me, 554, 300, 500, 500,
                                    chkSenPrn2, _comSenPrn2_4,
                                    10, gintRoom, New Task(AddressOf PrnFrm5chkbox), PageLow, 10,
                                    PagePer, PageMax, WidthMax, PageNow, True)

        ' tCount is only set by PrnFrm5chkbox, so this test reflects the layout pass above.
        If tCount = 0 Then
            If gintRoom > 0 Then
                MessageBox.Show(mdi2020.Instance, "印刷対象になる授業を変更された教室がありません。振り替えの作業を行ったあとで印刷を行ってください。",
                                    "印刷対象がありません", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show(mdi2020.Instance, "教室が登録されていません。",
                                    "印刷対象がありません", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Else
            ' The guide text is shown once per run, because MESfmdcPrnFrm5 stays 1 afterwards.
            If MESfmdcPrnFrm5 = 0 Then
                gstrGuideMES(1) = "チェックを付けて対象の教室を指定します。「全解除」や「全選択」などまとめての処理も可能です"
                gintGuideFLG = 1
                frmAutoReport.Instance.Visible = True
                gintGuideNum = 0
                MESfmdcPrnFrm5 = 1
            End If
        End If

        CntMake.ReduceTextLength(chkSenPrn2, 16)
        ' The room controls are added to the form only after layout and text trimming.
        Me.Controls.AddRange(chkSenPrn2)
        Me.Controls.AddRange(txtSenPrin)

    End Sub

    ''' <summary>
    ''' Lays out, labels and pre-checks one check box and text box per room. Slots are grouped ten
    ''' per column and PagePer per page.
    ''' </summary>
    Private Sub PrnFrm5chkbox()

        Dim i As Integer

        For i = 1 To gintRoom
            If gintRColorFlg = 0 Then
                chkSenPrn2(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn2(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Room(i).lngColor)
            End If
            ' Row = ((i − 1) mod PagePer) mod 10 and column = ((i − 1) mod PagePer) \ 10, scaled
            ' by 1/15 and by the font ratio. Example: with PagePer 30 and i = 14, row 3 and column
            ' 1 give Top 1620/15 and Left 2400/15 before the font ratio is applied.
            chkSenPrn2(i).Top = CInt(0.06666666666666667 * (((i - 1) Mod PagePer Mod 10 + 1) * 280 + 500) / GSngSysFntHRatio)
            chkSenPrn2(i).Left = CInt(0.06666666666666667 * ((Int(((i - 1) Mod PagePer) / 10) + 1) * 1700 - 1000) / GSngSysFntHRatio)
            chkSenPrn2(i).Text = Trim(Room(i).strName)
            chkSenPrn2(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            chkSenPrn2(i).TabIndex = i
            chkSenPrn2(i).Height = 15
            chkSenPrn2(i).Width = chkSenPrn2(0).Width
            ' Names of 6 or more characters are shrunk by 2 points, and names of 9 or more by a
            ' further 1.5 points.
            If Len(Trim(Room(i).strName)) >= 6 Then
                chkSenPrn2(i).Font = NFontSize(chkSenPrn2(i).Font, chkSenPrn2(i).Font.SizeInPoints - 2)
                If Len(Trim(Room(i).strName)) >= 9 Then
                    chkSenPrn2(i).Font = NFontSize(chkSenPrn2(i).Font, chkSenPrn2(i).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(i).Top = CInt(0.06666666666666667 * (((i - 1) Mod PagePer Mod 10 + 1) * 280 + 500) / GSngSysFntHRatio)
            txtSenPrin(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            txtSenPrin(i).TabIndex = i
            txtSenPrin(i).Height = 13
            txtSenPrin(i).Width = txtSenPrin(0).Width
            ' The number box sits just left of its check box.
            txtSenPrin(i).Left = chkSenPrn2(i).Left - txtSenPrin(i).Width

            ' Only numbers from 1 to gintRoom count as a selection. Anything else clears both the
            ' number and the flag.
            If gintPrnOptRoom(i).iJUN > 0 And gintPrnOptRoom(i).iJUN <= gintRoom Then
                txtSenPrin(i).Text = gintPrnOptRoom(i).iJUN
                gintPrnOptRoom(i).FLG = 1
            Else
                gintPrnOptRoom(i).iJUN = 0 : gintPrnOptRoom(i).FLG = 0
                txtSenPrin(i).Text = ""
            End If

            ' FLG is 0 or 1, which maps directly to Unchecked or Checked.
            chkSenPrn2(i).CheckState = gintPrnOptRoom(i).FLG
            ' For reports 56 and 22, rooms for which fintCMPInHn returns 0 are disabled and
            ' unchecked, and they do not count toward tCount.
            If gintPrnBANGO = 56 AndAlso fintCMPInHn(InRoom2020(i), HnRoom2020(i)) = 0 Then
                txtSenPrin(i).Enabled = False
                chkSenPrn2(i).Enabled = False
                chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
            ElseIf gintPrnBANGO = 22 AndAlso fintCMPInHn(InRoom2020(i), HnRoom2020(i)) = 0 Then
                txtSenPrin(i).Enabled = False
                chkSenPrn2(i).Enabled = False
                chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                tCount = 1
            End If
        Next

    End Sub

    Private Sub fmdcPrnFrm5_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim i, j As Integer

        '非表示にする
        If closetype = 2 Then
            If comSenPrn2(0).Text <> "HTMLへ" Then
                If gintFileflg = 0 Then
                    PrnSet.Instance.Show()
                Else
                    PrnSet1.Instance.Show()
                End If
            Else
                PrnSet2.Instance.Show()
            End If
        Else
            ' FLG is taken from the boxes as they finally stand, because the handlers may not have
            ' updated every entry.
            For i = 1 To gintRoom
                If chkSenPrn2(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                    gintPrnOptRoom(i).FLG = 1
                Else
                    gintPrnOptRoom(i).FLG = 0
                End If
            Next
            For i = 1 To gintRoom
                Room(i).intPRTJun = gintPrnOptRoom(i).iJUN
            Next
            ' Builds an order-indexed list: WKintPrnOptRoom(k) is a copy of the room numbered k,
            ' with iNum set to that room's index, and WKintPrnOptRoom(0).iNum holds the count.
            ' Example: rooms 3 and 7 numbered 1 and 2 give iNum 3 and 7 in slots 1 and 2, and 2 in
            ' slot 0.
            ReDim WKintPrnOptRoom(gintRoom + 1)
            For i = 1 To gintRoom
                If i <= gintPrnTjunMax Then
                    For j = 1 To gintRoom
                        If gintPrnOptRoom(j).iJUN = i Then
                            WKintPrnOptRoom(i) = gintPrnOptRoom(j).Clones
                            WKintPrnOptRoom(i).iNum = j
                            Exit For
                        End If
                    Next
                Else
                    WKintPrnOptRoom(i).FLG = 0
                    WKintPrnOptRoom(i).iNum = 0
                End If
            Next
            WKintPrnOptRoom(0).iNum = gintPrnTjunMax

            Me.Visible = False
            If closetype = 1 Then
                CDLinsatu()
            Else
                If comSenPrn2(0).Text <> "HTMLへ" Then
                    If gintFileflg = 0 Then
                        PrnSet.Instance.Show()
                        ' DoEvents lets the shown form process its pending messages before it is
                        ' repainted or reactivated by direct calls.
                        Application.DoEvents()
                        PrnSet.Instance.PicPreView_Paint(PrnSet.Instance.PicPreview)
                    Else
                        PrnSet1.Instance.Show()
                        Application.DoEvents()
                        PrnSet1.Instance.fmdcPrnSettei1_Activated(PrnSet1.Instance, New System.EventArgs())
                    End If
                Else
                    PrnSet2.Instance.Show()
                End If
            End If
        End If

    End Sub

    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The Static flag stops the handler from re-entering while it is setting CheckState.
        Static InAct As Boolean
        Dim Index As Integer = eventSender.Tag

        If InAct = True Then Exit Sub
        InAct = True

        ' Focusing an empty box checks the room, which gives it the next free number through the
        ' check handler.
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn2(Index).CheckState = System.Windows.Forms.CheckState.Checked
        End If

        ' AcceptButton and CancelButton are cleared so that Enter and Esc reach
        ' txtSenPrin_KeyPress instead of pressing the form's buttons.
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        Text_Sel(txtSenPrin(Index))

        InAct = False

        Application.DoEvents() '雑音を捨てる

    End Sub

    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag

        ' Enter commits the typed number through txtSenPrin_Leave. Esc first restores the stored
        ' number, so the later commit leaves the order unchanged.
        If KeyAscii = 13 Then
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            Me.comSenPrn2(0).Focus()
        ElseIf KeyAscii = 27 Then
            txtSenPrin(Index).Text = gintPrnOptRoom(Index).iJUN
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            Me.comSenPrn2(0).Focus()
        End If
        ' Setting KeyChar to Chr(0) and Handled to True keeps Enter and Esc from being inserted
        ' into the text.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Static InAct As Boolean
        Dim Index As Integer = eventSender.Tag

        If InAct = True Then Exit Sub
        InAct = True

        ' Converting full-width characters to half-width (locale 1041) lets Val read digits typed
        ' in full width.
        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow, 1041)
        If txtSenPrin(Index).Text = "" Then
            ' An emptied box unchecks the room, and the check handler then drops its number
            ' through DropRoomRank.
            chkSenPrn2(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            ' The value is clamped to 1 through gintPrnTjunMax, so moving a room never creates a
            ' gap. Example: with a maximum of 5, typing 9 becomes 5 and typing 0 becomes 1.
            If Val(txtSenPrin(Index).Text) > gintPrnTjunMax Then
                txtSenPrin(Index).Text = gintPrnTjunMax
            ElseIf Val(txtSenPrin(Index).Text) < 1 Then
                txtSenPrin(Index).Text = 1
            End If
            MoveRoomRank((Index))
        End If

        ' The form's Enter and Esc buttons are restored after they were cleared in
        ' txtSenPrin_Enter.
        Me.AcceptButton = Me.comSenPrn2(0)
        Me.CancelButton = Me.comSenPrn2(1)

        InAct = False

        Application.DoEvents() '雑音を捨てる

    End Sub

    ''' <summary>
    ''' Disposes every control in both room arrays, including the index-0 template controls.
    ''' </summary>
    Private Sub fmdcPrnFrm5_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        For Each cbox In chkSenPrn2
            cbox.Dispose()
        Next

        For Each tbox In txtSenPrin
            tbox.Dispose()
        Next
    End Sub
End Class
