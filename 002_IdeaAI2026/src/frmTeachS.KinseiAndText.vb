' Event handlers for the teacher settings form, where each edit is written into the shared
' Teach(tNO) record for the selected teacher and the form is then redrawn. Every handler that
' changes a teacher field follows the same order: bump ItteModosi.TesuCNT and ItteCount, call
' ItteModosi.sItteT(tNO) while the field still holds its old value, then assign the new value.
' Text boxes commit on Leave or on Enter. Check boxes commit on CheckStateChanged, but only once
' sFin is True and the box is enabled. After a change, the form repaints through sfrmPaintALL or
' frmTeachA's paint and is brought to the front again.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Partial Public Class frmTeachS
    Inherits System.Windows.Forms.Form

#Region "SS"

    '教師選択

#End Region

    Private Sub Picture2_Paint(eventSender As Object)

        ' The sender's Tag is used as an index into ClsO. The drawing goes into the control's
        ' Image bitmap rather than a paint event Graphics, so the control must already have an
        ' Image, since Graphics.FromImage rejects Nothing.
        Dim iNO As Integer = eventSender.Tag
        FandS.ClsP(eventSender)
        Using pc2 As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(eventSender.Image)
            FandS.PRcaMaker(ClsO(iNO), pc2, 0, 0, eventSender.ClientRectangle.Width, eventSender.ClientRectangle.Height)
        End Using

    End Sub

    Private Sub Text1_KeyPress(eventSender As Object, e As KeyPressEventArgs)

        ' Key filter shared with txtName_KeyPress: a double quote is swapped for an apostrophe,
        ' and one other character code is swapped for another, before the key reaches the box.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            'Enterキー入力時
            Text1_Leave(eventSender, New System.EventArgs())
        ElseIf KeyAscii = 34 Then
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then
            KeyAscii = -32410
        End If
        ' KeyAscii only becomes 0 if the incoming character was already Chr(0), so in practice
        ' keys are passed through, possibly substituted.
        e.KeyChar = Chr(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If

    End Sub

    Private Sub Text1_Leave(eventSender As Object, e As EventArgs)

        ' The Tag selects the Teach field: 0 maps to strZoku4, 2 to strZoku2 and 3 to strZoku6.
        ' Any other Tag changes nothing but still reaches the repaint check below.
        Dim iNO As Integer = eventSender.Tag
        Select Case iNO
            Case 0 '教師名
                ' Unchanged text is skipped, so leaving a box without editing records no step in
                ' ItteModosi.
                If Teach(tNO).strZoku4 <> _Text1_0.Text Then
                    ItteModosi.TesuCNT += 1
                    ItteModosi.ItteCount += 1
                    Call ItteModosi.sItteT(tNO)
                    Teach(tNO).strZoku4 = _Text1_0.Text
                End If
            Case 2 '連続禁止科目
                If Teach(tNO).strZoku2 <> _Text1_2.Text Then
                    ItteModosi.TesuCNT += 1
                    ItteModosi.ItteCount += 1
                    Call ItteModosi.sItteT(tNO)
                    Teach(tNO).strZoku2 = _Text1_2.Text
                End If
            Case 3 '他拘束科目
                If Teach(tNO).strZoku6 <> _Text1_3.Text Then
                    ItteModosi.TesuCNT += 1
                    ItteModosi.ItteCount += 1
                    Call ItteModosi.sItteT(tNO)
                    Teach(tNO).strZoku6 = _Text1_3.Text
                End If
        End Select

        ' frmTeachA is repainted only when MojFLGT is 1, JyuFLG is 0 and gTeachAFLG is 1.
        If MojFLGT = 1 And JyuFLG = 0 Then
            If gTeachAFLG = 1 Then Call frmTeachA.Instance.frmTeachA_Paint(frmTeachA.Instance)
        End If

        Me.BringToFront()

    End Sub

    Private Sub txtName_KeyPress(eventSender As Object, e As KeyPressEventArgs)

        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            'Enterキー入力時
            txtNameC(eventSender)
        ElseIf KeyAscii = 34 Then
            KeyAscii = 39
        ElseIf KeyAscii = -32408 Then
            KeyAscii = -32410
        End If
        e.KeyChar = Chr(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Toggles the blocked state of one whole day (row iD) for teacher TT across hours 1 to
    ''' gintHour. If any hour in the row already holds 90, the whole row is restored from gintKihon.
    ''' Otherwise, hours are set to 90 as described below.
    ''' </summary>
    Private Sub sKinseiCHGY(ByRef TT As Integer, ByRef iD As Integer)
        '禁則制限を変更
        Dim i As Integer
        Dim ii As Integer = 0
        For i = 1 To gintHour
            ' One 90 anywhere in the row is enough to choose restore. Example: gintHour = 6 and
            ' only hour 3 of day 2 is 90, so all six cells of day 2 are copied back from
            ' gintKihon.
            If Teach(TT).iOPT.iNM(iD, i) = 90 Then
                ii = 1
                Exit For
            End If
        Next i
        If ii = 0 Then
            For i = 1 To gintHour
                ' An empty slot (IntNumZero = 0) is always set to 90. A filled slot is set to 90
                ' only when the intHOPT of its first IntNKJH_AR entry is 10 to 13 or 30 to 33, and
                ' then AIgogo.TsjOut(TT, iD, i, 2) is also called for that slot. Slots with
                ' intHOPT 1 to 4, or any other value, keep their current setting.
                If InTeach2020(TT).DDHH(iD)(i).IntNumZero > 0 Then
                    Select Case InTeach2020(TT).DDHH(iD)(i).IntNKJH_AR(1).intHOPT
                        Case 1, 2, 3, 4
                            'In教員時間最優先
                        Case 10, 11, 12, 13, 30, 31, 32, 33
                            '空時間、最優先移動以外OK(20170130)
                            Teach(TT).iOPT.iNM(iD, i) = 90
                            Call AIgogo.TsjOut(TT, iD, i, 2)
                    End Select
                Else
                    Teach(TT).iOPT.iNM(iD, i) = 90
                End If
            Next i
        Else
            For i = 1 To gintHour
                Teach(TT).iOPT.iNM(iD, i) = gintKihon.iNM(iD, i)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Column counterpart of sKinseiCHGY: it toggles hour iH for teacher TT across days 1 to
    ''' gintDay, using the same 90 test, the same intHOPT cases and the same restore from gintKihon.
    ''' </summary>
    Private Sub sKinseiCHGH(ByRef TT As Integer, ByRef iH As Integer)
        '禁則制限を変更
        Dim i As Integer
        Dim ii As Integer = 0
        For i = 1 To gintDay
            If Teach(TT).iOPT.iNM(i, iH) = 90 Then
                ii = 1
                Exit For
            End If
        Next i
        If ii = 0 Then
            For i = 1 To gintDay
                If InTeach2020(TT).DDHH(i)(iH).IntNumZero > 0 Then
                    Select Case InTeach2020(TT).DDHH(i)(iH).IntNKJH_AR(1).intHOPT
                        Case 1, 2, 3, 4
                            'In教員時間最優先
                        Case 10, 11, 12, 13, 30, 31, 32, 33
                            '空時間、最優先移動以外OK(20170130)
                            Teach(TT).iOPT.iNM(i, iH) = 90
                            Call AIgogo.TsjOut(TT, i, iH, 2)
                    End Select
                Else
                    Teach(TT).iOPT.iNM(i, iH) = 90
                End If
            Next i
        Else
            For i = 1 To gintDay
                Teach(TT).iOPT.iNM(i, iH) = gintKihon.iNM(i, iH)
            Next
        End If
    End Sub

    Private Sub txtName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '科目名称が変更された場合の処理
        If sFin And sender.text <> "" Then Call txtNameC(sender)
    End Sub

    ''' <summary>
    ''' Applies the name box selected by the sender's Tag: 0 is the full name, 1 and 2 are the other
    ''' two name fields. Nothing runs when no teacher is selected (tNO = 0) or when JyuFLG is 1. Any
    ''' exception inside is swallowed, so a failed update leaves partial changes without notice.
    ''' </summary>
    Private Sub txtNameC(sender As Object)

        Dim iNO As Integer = sender.tag

        If tNO = 0 Then Exit Sub
        'フォーカスをもっていくとクラス名称が消える不具合対応20110110
        If JyuFLG = 1 Then Exit Sub

        Try

            Select Case iNO
                Case 0 '教師名
                    If Trim(_txtName_0.Text) <> Trim(Teach(tNO).strName) Then
                        Dim strName As String
                        ' The old name is kept before Teach is overwritten, because both the class
                        ' rename and the short-name checks below compare against it.
                        strName = Trim(Teach(tNO).strName) '教師名称

                        ItteModosi.TesuCNT += 1
                        ItteModosi.ItteCount += 1
                        Call ItteModosi.sItteT(tNO)
                        Dim j As Integer
                        _txtName_0.Text = Trim(_txtName_0.Text)
                        Teach(tNO).strName = Trim(_txtName_0.Text)

                        '名称をクラスに反映
                        For j = 0 To gintClass
                            If Trim(Class_Renamed(j).strZoku3) = strName Then
                                Call ItteModosi.sItteC(j)
                                Class_Renamed(j).strZoku3 = Trim(Teach(tNO).strName)
                            End If
                        Next
                        '一覧表の変更
                        If _txtName_1.Text = "" Or _txtName_1.Text = "新規" Or _txtName_1.Text = strName OrElse _txtName_1.Text = Trim(Strings.Left(fsMTrim(strName) & "    ", 4)) Then
                            _txtName_1.Text = Trim(Strings.Left(fsMTrim(_txtName_0.Text) & "    ", 4))
                            Teach(tNO).strName1 = Trim(_txtName_1.Text)
                            ' _txtName_2 is checked only after _txtName_1 was regenerated. It is
                            ' rebuilt as a narrow-width (locale 1041) copy of the new short form
                            ' when it matches the narrowed old name or the narrowed old short
                            ' form.
                            If _txtName_2.Text = "" Or _txtName_2.Text = "新規" Or _txtName_2.Text = StrConv(strName, vbNarrow, 1041) OrElse _txtName_2.Text = StrConv(Trim(Strings.Left(fsMTrim(strName) & "    ", 4)), vbNarrow, 1041) Then
                                _txtName_2.Text = StrConv(_txtName_1.Text, vbNarrow, 1041)
                                Teach(tNO).strName2 = Trim(_txtName_2.Text)
                            End If
                        End If
                    End If
                Case 1 '教師名ヨミ
                    If Trim(_txtName_1.Text) <> Trim(Teach(tNO).strName1) Then
                        ItteModosi.TesuCNT += 1
                        ItteModosi.ItteCount += 1
                        Call ItteModosi.sItteT(tNO)
                        _txtName_1.Text = Trim(_txtName_1.Text)
                        Teach(tNO).strName1 = Trim(_txtName_1.Text)
                    End If
                Case 2 '教師名ヨミ
                    If Trim(_txtName_2.Text) <> Trim(Teach(tNO).strName2) Then
                        ItteModosi.TesuCNT += 1
                        ItteModosi.ItteCount += 1
                        Call ItteModosi.sItteT(tNO)
                        _txtName_2.Text = Trim(_txtName_2.Text)
                        Teach(tNO).strName2 = Trim(_txtName_2.Text)
                    End If
            End Select
            ' The repaint and UpdateTJAJS run after every case, including ones where nothing
            ' changed.
            If gTeachAFLG = 1 Then Call frmTeachA.Instance.frmTeachA_Paint(frmTeachA.Instance)
            Call UpdateTJAJS()
        Catch ex As Exception
        End Try
        ' DoEvents lets pending paint messages from the updates above be processed before the form
        ' is raised again.
        Application.DoEvents()

        Me.BringToFront()

    End Sub

    Private Sub frmTeachS_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Layout runs before the first paint, so drawing uses the resized client area.
        Call OnResize(New System.EventArgs())
        Call frmTeachS_Paint(Me)
    End Sub

    Private Sub grdNokori_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdNokori.ColumnWidthChanged
        ' Grid column widths are saved by sSaveRegS only after sFin is set, so width changes made
        ' while sFin is False are not stored.
        If sFin = False Then Exit Sub
        Call sSaveRegS()
    End Sub

    Private Sub CheckRENBRK_CheckStateChanged(sender As Object, e As System.EventArgs) Handles CheckRENBRK.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckRENBRK.Enabled = False Then Exit Sub
        Try
            ItteModosi.TesuCNT += 1
            ItteModosi.ItteCount += 1
            Call ItteModosi.sItteT(tNO)
            ' The stored flag is the inverse of the box: Checked stores 0 and Unchecked stores 1.
            ' The sibling handlers store CheckState directly.
            If CheckRENBRK.CheckState = CheckState.Checked Then
                Teach(tNO).optRENBRK = 0
            Else
                Teach(tNO).optRENBRK = 1
            End If
            If Me.Visible = True Then
                Call sfrmPaintALL()
                Me.BringToFront()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Check1JKin_CheckStateChanged(sender As Object, e As System.EventArgs) Handles Check1JKin.CheckStateChanged
        If sFin = False Then Exit Sub
        If Check1JKin.Enabled = False Then Exit Sub
        Try
            ItteModosi.TesuCNT += 1
            ItteModosi.ItteCount += 1
            Call ItteModosi.sItteT(tNO)
            ' The CheckState value is stored as-is: Unchecked 0, Checked 1, Indeterminate 2.
            Teach(tNO).opt1JKin = Check1JKin.CheckState
            If Me.Visible = True Then
                Call sfrmPaintALL()
                Me.BringToFront()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CheckCLREN_CheckStateChanged(sender As Object, e As System.EventArgs) Handles CheckCLREN.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckCLREN.Enabled = False Then Exit Sub
        Try
            ItteModosi.TesuCNT += 1
            ItteModosi.ItteCount += 1
            Call ItteModosi.sItteT(tNO)
            Teach(tNO).optTCLSRen = CheckCLREN.CheckState
            If Me.Visible = True Then
                Call sfrmPaintALL()
                Me.BringToFront()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CheckGOZEN_CheckStateChanged(sender As Object, e As System.EventArgs) Handles CheckGOZEN.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckGOZEN.Enabled = False Then Exit Sub
        Try
            ItteModosi.TesuCNT += 1
            ItteModosi.ItteCount += 1
            Call ItteModosi.sItteT(tNO)
            Teach(tNO).optGOZEN = CheckGOZEN.CheckState
            If Me.Visible = True Then
                Call sfrmPaintALL()
                Me.BringToFront()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CheckREN_CheckStateChanged(sender As Object, e As System.EventArgs) Handles CheckREN.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckREN.Enabled = False Then Exit Sub
        ItteModosi.TesuCNT += 1
        ItteModosi.ItteCount += 1
        Call ItteModosi.sItteT(tNO)
        ' optRENs keeps its magnitude in both states, and its sign records whether the rule is on.
        ' Unchecking makes it zero or negative and disables TextRen. Example: 4 becomes -4, and
        ' checking again restores 4.
        If CheckREN.CheckState = CheckState.Unchecked Then
            Teach(tNO).optRENs = -System.Math.Abs(Teach(tNO).optRENs)
            TextRen.Enabled = False
        Else
            Teach(tNO).optRENs = System.Math.Abs(Teach(tNO).optRENs)
            ' A magnitude of 0 has nothing to restore, so a default is chosen. It is gintOPTREN
            ' when positive, else 3 when the day has more than three hours, else 1. Example:
            ' gintOPTREN = 0 and gintHour = 6 gives 3.
            If Teach(tNO).optRENs = 0 Then
                If gintOPTREN > 0 Then
                    'TextRen にフォーカスが飛ぶのを回避
                    TextRen.Text = System.Math.Abs(gintOPTREN).ToString
                    Teach(tNO).optRENs = System.Math.Abs(gintOPTREN)
                ElseIf gintHour > 3 Then
                    TextRen.Text = System.Math.Abs(3).ToString
                    Teach(tNO).optRENs = System.Math.Abs(3)
                Else
                    TextRen.Text = System.Math.Abs(1).ToString
                    Teach(tNO).optRENs = System.Math.Abs(1)
                End If
            End If
            TextRen.Enabled = True
            ' Turning this rule on always clears _Check1_1.
            _Check1_1.CheckState = CheckState.Unchecked
        End If
        If Me.Visible = True Then
            Call sfrmPaintALL()
            Me.BringToFront()
        End If

    End Sub

    Private Sub TextRen_Leave(sender As Object, e As System.EventArgs) Handles TextRen.Leave
        If TextRen.Enabled = False Then Exit Sub
        ' Input is converted to narrow width first, so full-width digits pass IsNumeric and Val.
        TextRen.Text = StrConv(TextRen.Text, vbNarrow, 1041)
        If IsNumeric(TextRen.Text) = True Then
            ' Accepted range is 1 to gintHour. Example: with gintHour = 6, both 0 and 7 are
            ' rejected, the text is reselected through Text_Sel, and optRENs keeps its previous
            ' value.
            If Val(TextRen.Text) > 0 And Val(TextRen.Text) <= gintHour Then
                If Teach(tNO).optRENs <> Val(TextRen.Text) Then
                    ItteModosi.TesuCNT += 1
                    ItteModosi.ItteCount += 1
                    Call ItteModosi.sItteT(tNO)
                    Teach(tNO).optRENs = Val(TextRen.Text)
                Else
                    Exit Sub
                End If
            Else
                MessageBox.Show(mdi2020.Instance, "時限数は１～一日の時限数までの範囲で指定してください", "入力エラー")
                Call Text_Sel(TextRen)
                Exit Sub
            End If
        Else
            MessageBox.Show(mdi2020.Instance, "数字で入力してください", "入力エラー")
            Call Text_Sel(TextRen)
            Exit Sub
        End If
        If Me.Visible = True Then
            Call sfrmPaintALL()
            Me.BringToFront()
        End If

    End Sub

    Private Sub TextRen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextRen.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Enter commits through the Leave handler, and the key is then swallowed.
            Call TextRen_Leave(TextRen, New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            ' Escape discards the typed text by showing the magnitude of the stored value, so a
            ' disabled (negative) setting shows as positive.
            TextRen.Text = System.Math.Abs(Teach(tNO).optRENs)
            KeyAscii = 0
        End If

        e.KeyChar = Chr(KeyAscii)
        If (KeyAscii = 0) Then
            e.Handled = True
        End If

    End Sub

    Private Sub CheckGakunen_CheckStateChanged(sender As Object, e As System.EventArgs) Handles CheckGakunen.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckGakunen.Enabled = False Then Exit Sub
        Try
            ItteModosi.TesuCNT += 1
            ItteModosi.ItteCount += 1
            Call ItteModosi.sItteT(tNO)
            Teach(tNO).optSameGakunen = CheckGakunen.CheckState
            If Me.Visible = True Then
                Call sfrmPaintALL()
                Me.BringToFront()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CheckSchoolRen_CheckStateChanged(sender As Object, e As System.EventArgs) Handles CheckSchoolRen.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckSchoolRen.Enabled = False Then Exit Sub
        Try
            ItteModosi.TesuCNT += 1
            ItteModosi.ItteCount += 1
            Call ItteModosi.sItteT(tNO)
            Teach(tNO).optSameSchoolREN = CheckSchoolRen.CheckState
            If Me.Visible = True Then
                Call sfrmPaintALL()
                Me.BringToFront()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CheckSchoolPerDay_CheckStateChanged(sender As Object, e As System.EventArgs) Handles CheckSchoolPerDay.CheckStateChanged
        If sFin = False Then Exit Sub
        If CheckSchoolPerDay.Enabled = False Then Exit Sub
        Try
            ItteModosi.TesuCNT += 1
            ItteModosi.ItteCount += 1
            Call ItteModosi.sItteT(tNO)
            Teach(tNO).optNoSameSchoolPDay = CheckSchoolPerDay.CheckState
            If Me.Visible = True Then
                Call sfrmPaintALL()
                Me.BringToFront()
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
