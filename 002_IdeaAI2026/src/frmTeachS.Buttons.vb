Option Strict Off
Option Explicit On

Partial Public Class frmTeachS

    ''' <summary>XButton1 は前へ、XButton2 は次へ（GintMoveWithXButtonWheel が 0 より大きいとき）。</summary>
    Private Sub XButton_Click(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If GintMoveWithXButtonWheel > 0 Then
            If e.Button = Windows.Forms.MouseButtons.XButton1 Then
                ' Commits any value still being typed before the previous/next handler switches
                ' the teacher shown in this window.
                Call AllLeave()
                Command5_Click(Command5, New EventArgs())
            ElseIf e.Button = Windows.Forms.MouseButtons.XButton2 Then
                Call AllLeave()
                Command4_Click(Command4, New EventArgs())
            End If
        End If
    End Sub

    ''' <summary>入力中の欄の確定処理を、ほかの操作より先に走らせる。</summary>
    Private Sub AllLeave()
        ' Only the box that holds focus is committed; boxes that are not being edited are skipped.
        If _txtName_0.Focused Then _txtName_0.ForceLeave()
        If _txtName_1.Focused Then _txtName_1.ForceLeave()
        If _txtName_2.Focused Then _txtName_2.ForceLeave()
        If _Text1_0.Focused Then _Text1_0.ForceLeave()
        If _Text1_2.Focused Then _Text1_2.ForceLeave()
        If _Text1_3.Focused Then _Text1_3.ForceLeave()
        If TextRen.Focused Then TextRen.ForceLeave()
        If TextDAY.Focused Then TextDAY.ForceLeave()
        If TextDAY_AM.Focused Then TextDAY_AM.ForceLeave()
        If TextDAY_PM.Focused Then TextDAY_PM.ForceLeave()
        If TextDAY_Kousoku.Focused Then TextDAY_Kousoku.ForceLeave()
    End Sub

    ''' <summary>一手戻しの記録を取る（この先生を変える前に呼ぶ）。</summary>
    Private Sub ItteRecord()
        ' The snapshot of teacher tNO is handed to ItteNext as a delegate rather than run here.
        Call ItteNext(Sub() sItteT(tNO))
    End Sub

    ''' <summary>一手戻しの記録を取ってから change でこの先生の設定を変え、ウインドウを描き直す。</summary>
    Private Sub ChangeTeach(ByVal change As Action)
        ' The snapshot is taken before change runs, so undo restores the old value rather than the
        ' new one.
        Call ItteRecord()
        change()
        Call sfrmPaintALL()
        ' Repainting the other views can cover this window, so it is raised again afterwards.
        Me.BringToFront()
    End Sub

    ''' <summary>禁制表の 複写(0)・貼付(1)・全禁制(2)・全解除(3)。Tag が番号。</summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' While Lockflg is 1 the settings part is hidden, and the restriction table commands do
        ' nothing.
        If Lockflg = 1 Then Exit Sub
        Dim inT As Define2.TblIN2020 = Nothing
        ' inT stays Nothing when InTeach2020 is missing or has no entry for tNO.
        If InTeach2020 IsNot Nothing AndAlso tNO <= UBound(InTeach2020) Then inT = InTeach2020(tNO)
        ' Val turns a non-numeric Tag into 0. ItteRecord is passed so KinseiCommand can record
        ' undo itself, and the window is repainted only when it returns True.
        If KinseiEdit.KinseiCommand(CInt(Val(eventSender.Tag)), Teach(tNO).iOPT, inT, AddressOf ItteRecord) Then Call sfrmPaintALL()
    End Sub

    ''' <summary>この窓の先生を gintTNO から読み込み直す。読み込みの間は変更の処理を止める（読み込みの最後に戻る）。</summary>
    Private Sub ReloadTeach()
        ' With sFin False, the combo, check box and text handlers return early, so filling the
        ' controls during the reload records no undo steps.
        sFin = False
        frmTeachS_Load(Me, New System.EventArgs())
        frmTeachS_Paint(Me)
    End Sub

    ''' <summary>次の先生（最後の次は最初）をこのウインドウに読み込む。</summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' The raw neighbour index is passed, for example 6 when five teachers exist and tNO is 5.
        ' Bringing it back into range, committing the edit and reloading are all left to StepTo.
        StepTo(tNO + 1, gintTeach, gintTNO, AddressOf AllLeave, AddressOf ReloadTeach)
    End Sub

    ''' <summary>前の先生（最初の前は最後）をこのウインドウに読み込む。</summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        ' tNO - 1 can be 0 here. StepTo receives it unchanged, the same way as in Command4_Click.
        StepTo(tNO - 1, gintTeach, gintTNO, AddressOf AllLeave, AddressOf ReloadTeach)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Commits the focused box so a typed value is not lost when the window closes.
        Call AllLeave()
        Me.Close()
    End Sub

    ''' <summary>設定（禁制の指定）と手直し（授業の表示）を切り替える。iLock = Lockflg * 10 + JyuFLG。</summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        JyuFLG = If(JyuFLG = 1, 0, 1)
        ' Both flags are packed into one value: Lockflg 1 with JyuFLG 0 gives 10, and Lockflg 0
        ' with JyuFLG 1 gives 1.
        Teach(tNO).iLock = Lockflg * 10 + JyuFLG
        ' 読み込み直しは gintTNO の先生を開くので、この窓の先生にしておく。
        gintTNO = tNO
        ' A reload is used because the mode decides which controls are set up.
        Call ReloadTeach()
    End Sub

    ''' <summary>一手戻し。</summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        ' False steps backward, while Command8 passes True to step forward.
        Call ItteStep(False)
    End Sub

    ''' <summary>先生の色。キャンセルなら変えない。名前の欄と色見本は sfrmPaintALL（frmTeachS_Paint）が描き直す。</summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        ' lngC starts at the current colour, so a cancelled dialog leaves it equal and no undo
        ' step is recorded.
        Dim lngC As Integer = Teach(tNO).lngColor
        Call comColorSetl(lngC)
        If lngC <> Teach(tNO).lngColor Then
            Call ItteRecord()
            Teach(tNO).lngColor = lngC
        End If
        ' The repaint runs whether or not the colour changed.
        Call sfrmPaintALL()
    End Sub

    ''' <summary>一手戻しを取り消す（やり直し）。</summary>
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        Call ItteStep(True)
    End Sub

    ''' <summary>上部（設定のタブ）を隠す／全て表示。ボタンの文字とタブは frmTeachS_Paint が Lockflg に合わせる。</summary>
    Private Sub comMODE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comMODE.Click
        Lockflg = If(Lockflg = 0, 1, 0)
        ' Uses the same packing as Command2_Click, so the JyuFLG half is kept.
        Teach(tNO).iLock = Lockflg * 10 + JyuFLG
        ' Only this window is repainted, not every view as sfrmPaintALL does.
        frmTeachS_Paint(Me)
    End Sub

    ''' <summary>番号の表示が正しくないウインドウはダブルクリックで閉じる。</summary>
    Public Sub frmTeachS_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        ' A label that is not a number gives 0. For example, label 7 with gintTeach 5 also closes
        ' the window.
        Dim n As Integer = CInt(Val(lblTeach.Text))
        If n = 0 Or n > gintTeach Then Me.Close()
    End Sub

    ''' <summary>担任のクラス。添字 0 は担任なし、1 からはクラス番号。</summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        ' Ignored while loading, while disabled, when nothing is selected, or when there are no
        ' classes.
        If sFin = False OrElse Combo1.Enabled = False OrElse Combo1.SelectedIndex < 0 OrElse gintClass <= 0 Then Exit Sub
        ' Reselecting the same class records no undo step.
        If Teach(tNO).intRoom = Combo1.SelectedIndex Then Exit Sub
        ChangeTeach(Sub() Teach(tNO).intRoom = Combo1.SelectedIndex)
    End Sub

    ''' <summary>学年。</summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        If sFin = False OrElse Combo2.Enabled = False OrElse Combo2.SelectedIndex < 0 Then Exit Sub
        ' The stored grade is trimmed before comparing, so padding alone does not count as a
        ' change.
        If Trim(Teach(tNO).strZoku1) = Combo2.Text Then Exit Sub
        ChangeTeach(Sub() Teach(tNO).strZoku1 = Combo2.Text)
    End Sub

    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
        If eventArgs.KeyChar = ChrW(13) Then
            Me.SelectNextControl(Combo2, True, True, True, True)
        End If
        ' Every key is marked handled, so nothing can be typed into the box. Only picking from the
        ' list changes it.
        eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' 一日・午前・午後・拘束の上限時数の欄。1 ～ 一日の時限数。値は有効なら正、チェックを外すと
    ''' 負で持つので、ここでは有効なときだけ書く。
    ''' </summary>
    Private Sub TextDAYs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextDAY.Leave, TextDAY_AM.Leave, TextDAY_PM.Leave, TextDAY_Kousoku.Leave
        Dim tb As REMOVEcrlfTextBox = CType(sender, REMOVEcrlfTextBox)
        If sFin = False OrElse tb.Enabled = False Then Exit Sub
        ' Full-width digits are made half-width first so that IsNumeric and Val accept them.
        tb.Text = StrConv(tb.Text, vbNarrow, 1041)
        If Not IsNumeric(tb.Text) Then
            MessageBox.Show(mdi2020.Instance, "数字で入力してください", "入力エラー")
            Call Text_Sel(tb)
            Exit Sub
        End If
        Dim v As Integer = CInt(Val(tb.Text))
        ' With gintHour 6, entering 7 or 0 shows the message and keeps the stored limit.
        If v <= 0 Or v > gintHour Then
            MessageBox.Show(mdi2020.Instance, "時限数は１～一日の時限数までの範囲で指定してください", "入力エラー")
            Call Text_Sel(tb)
            Exit Sub
        End If
        ' The Else branch covers TextDAY_Kousoku.
        If tb Is TextDAY Then
            ' The field is passed ByRef, so SetDayLimit writes straight into the teacher's record.
            Call SetDayLimit(Teach(tNO).optMAX, v)
        ElseIf tb Is TextDAY_AM Then
            Call SetDayLimit(Teach(tNO).optMAXAM, v)
        ElseIf tb Is TextDAY_PM Then
            Call SetDayLimit(Teach(tNO).optMAXPM, v)
        Else
            Call SetDayLimit(Teach(tNO).optMAXKousoku, v)
        End If
    End Sub

    ''' <summary>この先生の上限時数 limit を v にする。同じなら何もしない。</summary>
    Private Sub SetDayLimit(ByRef limit As Integer, ByVal v As Integer)
        If limit = v Then Exit Sub
        ' The snapshot is taken before the write so undo brings back the old limit.
        Call ItteRecord()
        limit = v
        ' Repainting and raising the window happen only while it is shown.
        If Me.Visible = True Then
            Call sfrmPaintALL()
            Me.BringToFront()
        End If
    End Sub

    Private Sub TextDAYs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextDAY.KeyPress, TextDAY_AM.KeyPress, TextDAY_PM.KeyPress, TextDAY_Kousoku.KeyPress
        If e.KeyChar = ChrW(13) Then
            ' The real Leave event fires again later, but SetDayLimit then finds the value
            ' unchanged and records no second undo step.
            Call TextDAYs_Leave(sender, New System.EventArgs())
            ' Marking Enter handled keeps it from reaching the box.
            e.Handled = True
        End If
    End Sub
End Class
