Option Strict Off
Option Explicit On

Partial Public Class frmLessonS

    ''' <summary>一手戻しの記録を取る（この科目を変える前に呼ぶ）。</summary>
    Private Sub ItteRecord()
        ' Passes ItteNext a call of sItteL for the current lesson lNO.
        Call ItteNext(Sub() sItteL(lNO))
    End Sub

    ''' <summary>一手戻しの記録を取ってから change でこの科目の設定を変え、ウインドウを描き直す。</summary>
    Private Sub ChangeLesson(ByVal change As Action)
        ' The undo record is taken before change runs, so it holds the setting as it was before
        ' the change.
        Call ItteRecord()
        change()
        Call sfrmPaintALL()
    End Sub

    ''' <summary>禁制表の 複写(0)・貼付(1)・全禁制(2)・全解除(3)・2・4時限を禁制に(4)。Tag が番号。</summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' While Lockflg is 1 the restriction table cannot be changed.
        If Lockflg = 1 Then Exit Sub
        Dim inL As Define2.TblIN2020 = Nothing
        ' inL stays Nothing when InLesson2020 does not exist or has no entry for lNO.
        If InLesson2020 IsNot Nothing AndAlso lNO <= UBound(InLesson2020) Then inL = InLesson2020(lNO)
        ' Val makes a non-numeric Tag 0, which is the copy command. ItteRecord is passed so an
        ' undo step can be taken inside the command, and the window is repainted only when the
        ' command returns True.
        If KinseiEdit.KinseiCommand(CInt(Val(eventSender.Tag)), Lesson(lNO).iOPT, inL, AddressOf ItteRecord) Then Call sfrmPaintALL()
    End Sub

    ''' <summary>この窓の科目を gintLNO から読み込み直す。</summary>
    Private Sub ReloadLesson()
        frmLessonS_Load(Me, New System.EventArgs())
        frmLessonS_Paint(Me)
    End Sub

    ''' <summary>次の科目（最後の次は最初）をこのウインドウに読み込む。</summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' Moves forward one lesson out of gintLesson, with AllLeave and ReloadLesson handed to
        ' StepTo.
        StepTo(lNO + 1, gintLesson, gintLNO, AddressOf AllLeave, AddressOf ReloadLesson)
    End Sub

    ''' <summary>前の科目（最初の前は最後）をこのウインドウに読み込む。</summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        StepTo(lNO - 1, gintLesson, gintLNO, AddressOf AllLeave, AddressOf ReloadLesson)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call AllLeave()
        Me.Close()
    End Sub

    ''' <summary>
    ''' 設定（禁制の指定）と手直し（授業の表示）を切り替える。iLock = Lockflg * 10 + JyuFLG。
    ''' ボタンの文字と Frame2・Frame3 は frmLessonS_Paint が JyuFLG に合わせる。
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        JyuFLG = If(JyuFLG = 1, 0, 1)
        ' Packs both flags into one number; for example, Lockflg 1 with JyuFLG 0 gives 10, and
        ' Lockflg 0 with JyuFLG 1 gives 1.
        Lesson(lNO).iLock = Lockflg * 10 + JyuFLG
        frmLessonS_Paint(Me)
    End Sub

    ''' <summary>一手戻しを取り消す（やり直し）。</summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        Call ItteStep(True)
    End Sub

    ''' <summary>授業時数に数えない科目。</summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        ' Changes made while the box is disabled are not stored and take no undo step; the other
        ' check handlers below follow the same rule.
        If Check1.Enabled = False Then Exit Sub
        ' The check state is stored as 0, 1 or 2, with 2 meaning indeterminate.
        ChangeLesson(Sub() Lesson(lNO).intNOCount = CType(Check1.CheckState, Integer))
    End Sub

    Private Sub Check2DayRun_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2DayRun.CheckStateChanged
        ' 週末・２日のみの指定は連日の指定があるときだけ使える。
        Dim bOn As Boolean = (Check2DayRun.CheckState = CheckState.Checked)
        ' While this box is disabled, the two dependent boxes keep their enabled state.
        If Check2DayRun.Enabled = False Then Exit Sub
        Check2DayWKEND.Enabled = bOn
        Check2DayOnly2.Enabled = bOn
        ChangeLesson(Sub() Lesson(lNO).int2DayRun = CType(Check2DayRun.CheckState, Integer))
    End Sub

    Private Sub Check2PerDay_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2PerDay.CheckStateChanged
        If Check2PerDay.Enabled = False Then Exit Sub
        Dim bOn As Boolean = (Check2PerDay.CheckState = CheckState.Checked)
        ' The per-lesson option and its panel can be used only while the per-day setting is on.
        Check2PDEach.Enabled = bOn
        Panel2PDEach.Enabled = bOn
        ChangeLesson(Sub() Lesson(lNO).int2PDay = CType(Check2PerDay.CheckState, Integer))
    End Sub

    Private Sub Check4_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check4.CheckStateChanged
        If Check4.Enabled = False Then Exit Sub
        ChangeLesson(Sub() Lesson(lNO).int2NoAFTN = CType(Check4.CheckState, Integer))
    End Sub

    ''' <summary>週末曜日と週先頭曜日を連続とみなす。</summary>
    Private Sub Check2DayWKEND_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2DayWKEND.CheckStateChanged
        If Check2DayWKEND.Enabled = False Then Exit Sub
        ChangeLesson(Sub() Lesson(lNO).int2DayWKEND = CType(Check2DayWKEND.CheckState, Integer))
    End Sub

    ''' <summary>２単位の時だけ二日連続で配置しない。</summary>
    Private Sub Check2DayOnly2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2DayOnly2.CheckStateChanged
        If Check2DayOnly2.Enabled = False Then Exit Sub
        ChangeLesson(Sub() Lesson(lNO).int2DayOnly2 = CType(Check2DayOnly2.CheckState, Integer))
    End Sub

    ''' <summary>特別教室。添字 0 は普通教室、1 からは教室番号。</summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        ' Nothing is stored when there are no special rooms (gintRoom 0) or no item is selected.
        If Combo1.Enabled = False OrElse Combo1.SelectedIndex < 0 OrElse gintRoom <= 0 Then Exit Sub
        ' Choosing the room already stored takes no undo step.
        If Lesson(lNO).intRoom = Combo1.SelectedIndex Then Exit Sub
        ChangeLesson(Sub() Lesson(lNO).intRoom = Combo1.SelectedIndex)
    End Sub

    ''' <summary>学年。</summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        If Combo2.Enabled = False OrElse Combo2.SelectedIndex < 0 Then Exit Sub
        ' The stored grade is trimmed before comparing, so extra spaces do not count as a change.
        If Trim(Lesson(lNO).strZoku1) = Combo2.Text Then Exit Sub
        ChangeLesson(Sub() Lesson(lNO).strZoku1 = Combo2.Text)
    End Sub

    ''' <summary>Enter で次の入力欄へ。選択肢にない文字は入れない。</summary>
    Private Sub Combo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress, Combo2.KeyPress
        ' Enter moves to the next control that can take a tab stop, wrapping from the last back to
        ' the first.
        If eventArgs.KeyChar = ChrW(13) Then
            Me.SelectNextControl(CType(eventSender, Control), True, True, True, True)
        End If
        ' Every key is marked handled, so typing never puts text in the combo. Only picking from
        ' the list changes it.
        eventArgs.Handled = True
    End Sub

    ''' <summary>frmShows から、番号で選んだ入力欄へフォーカスを移す。</summary>
    Public Sub FocusControl(ByVal focuscnt As Integer)
        Call AllLeave()
        Me.Focus()
        ' Numbers 4 and anything outside 1 to 7 move focus to no control.
        Select Case focuscnt
            Case 1 : _txtName_0.Focus()
            Case 2 : _txtName_1.Focus()
            Case 3 : _txtName_2.Focus()
            Case 5 : Combo1.Focus()
            Case 6 : Combo2.Focus()
            Case 7 : _Text1_2.Focus()
        End Select
        ' Lets the focus change be processed before the caller goes on.
        Call System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
