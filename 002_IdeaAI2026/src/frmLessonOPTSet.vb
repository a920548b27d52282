' Lets the user set one per-lesson option for every lesson at once. Each lesson gets a check box,
' plus a numeric text box for option 7, laid out in columns across pages, and gintLesOptsel picks
' which of the nine Lesson fields the boxes edit. sSetValue copies the chosen field from Lesson
' into the boxes and disables boxes whose prerequisite option is off. sSetOption copies the boxes
' back, but only when iCHGFLG shows an edit, so switching options, changing font size and Apply
' each call it first. closetype records how the form is closing, and FormClosing asks before
' discarding edits only in the display phase (9).
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmLessonOPTSet
#Region " Singleton Instance "

    ''' <summary>デフォルトインスタンスを提供する</summary>
    Public Shared ReadOnly Property Instance() As frmLessonOPTSet
        Get
            ' A closed form is disposed, so a fresh instance is made rather than handing back a
            ' dead one.
            If (_instance Is Nothing) OrElse (_instance.IsDisposed = True) Then
                _instance = New frmLessonOPTSet
            End If

            Return _instance
        End Get
    End Property
    Private Shared _instance As frmLessonOPTSet

#End Region

    ''' <summary>
    ''' How the form is closing: 1 after Apply, 2 after a confirmed cancel, 9 while displayed;
    ''' FormClosing prompts only on 9.
    ''' </summary>
    Dim closetype As Short
    Dim WidthMax As Integer
    Dim iCHGFLG As Short 'ページ内容変更を検出
    ''' <summary>
    ''' Set by sSetOption once edits have been written into Lesson; unlike iCHGFLG, sSetValue does
    ''' not clear it, so a later close still prompts.
    ''' </summary>
    Dim iSAVFLG As Short
    Dim PagePer As Integer 'ページあたりの科目数
    Dim PageMax As Integer '表示ページ数
    Dim PageLow As Integer 'ページの最上位置
    Dim PageNow As Integer '現在のページ
    Dim LowPer As Integer '横の科目数
    Dim teaRes As Short '応援情報

    Dim intTjunMax As Short '更新日数の最大まで描画

    ''' <summary>
    ''' Option titles cut at the first '(' so that a title 'X(Y)' becomes 'X'; used for Label1 and
    ''' the previous/next button captions.
    ''' </summary>
    Dim wk_opt_stringsLesson() As String = Array.ConvertAll(Of String, String)(Define2.OPTstringsLesson, Function(wkstr) wkstr.Split("("c)(0))
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The control's Tag is taken as the lesson index into chkSenPrn1 and txtSenPrn1.
        Dim Index As Short = eventSender.Tag
        iCHGFLG = 1
        ' For option 7 the sign of the text carries the check state: checking turns '-3' into '3'
        ' (empty, unreadable or zero becomes 2), and unchecking turns '3' into '-3'. sSetOption
        ' parses this text into int2PDState, and sSetValue ticks the box only when that value is
        ' positive.
        If gintLesOptsel = 7 Then
            Try
                Dim wktxt As Integer
                If Integer.TryParse(txtSenPrn1(Index).Text, wktxt) = False Then
                    wktxt = 2
                End If
                wktxt = Math.Abs(wktxt)
                If eventSender.Checked = True Then
                    If wktxt = 0 Then
                        txtSenPrn1(Index).Text = 2
                    Else
                        txtSenPrn1(Index).Text = wktxt.ToString
                    End If
                Else
                    txtSenPrn1(Index).Text = -CDbl(wktxt.ToString)
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' Stores the current option's clicks into Lesson before switching; otherwise sSetValue
        ' would overwrite them with the stored values.
        sSetOption() '状態の保存
        gintLesOptsel = gintLesOptsel - 1
        ' Steps backwards through options 0 to 8, wrapping from 0 to 8.
        If gintLesOptsel < 0 Then gintLesOptsel = 8
        sSetCaption()
        sSetValue()
        frmLessonOPTSet_Paint(Me) ''再描画

        sfrmPaintALL()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        sSetOption() '状態の保存
        gintLesOptsel = gintLesOptsel + 1
        ' Steps forwards through options 0 to 8, wrapping from 8 to 0.
        If gintLesOptsel > 8 Then gintLesOptsel = 0
        sSetCaption()
        sSetValue()
        frmLessonOPTSet_Paint(Me) ''再描画

        sfrmPaintALL()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Dim nw As Boolean
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        ' nw stops a second search from starting while one is still running.
        If nw = True Then Exit Sub
        nw = True

        On Error Resume Next '　処理中断を利用者に委ねる
        Dim casesrv As String
        Dim siz As Short
        Dim FLG As Short
        Dim wk As Short
        If gintLesson > 0 Then
            FLG = 0
            casesrv = FandS.InhInputBox("検索する科目名称を入力してください" & vbCr & vbCr & "名称に検索文字列が含まれる科目にチェックをつけます", "科目名称の検索", "", -1, -1)
            If casesrv <> "" Then
                wk = gintLesson
                For siz = 1 To wk
                    ' InStr returns a 1-based position, so any match counts as true; searching 'A'
                    ' ticks every lesson whose trimmed name contains 'A'. Disabled boxes, whose
                    ' prerequisite option is off, are skipped.
                    If InStr(Trim(Lesson(siz).strName), Trim(casesrv)) Then
                        If chkSenPrn1(siz).Enabled = True Then
                            FLG = 1
                            chkSenPrn1(siz).CheckState = System.Windows.Forms.CheckState.Checked
                        End If
                    End If
                Next siz
                If FLG = 0 Then
                    System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "[" & casesrv & "]を含む科目が見つかりませんでした", "科目名称の検索", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                End If
            End If
        End If
        nw = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
   
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_5.Click, _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click
        Dim Index As Short = eventSender.Tag
        Dim i As Short
        Dim intRtn As System.Windows.Forms.DialogResult
        Select Case Index
            Case 0 : '設定ボタン
                '一応オプションを読む（チェック後のFORM再描画対策）
                sSetOption()
                ' Apply: closetype 1 lets FormClosing close without its prompt.
                closetype = 1
                Me.Close()

            Case 1 : 'キャンセルボタン                                '前画面(一括設定画面)への帰り
                intRtn = System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "個別オプションの一括設定・変更をキャンセルしますか", "設定・変更のキャンセル", System.Windows.Forms.MessageBoxButtons.YesNo)
                Select Case intRtn
                    Case System.Windows.Forms.DialogResult.OK, System.Windows.Forms.DialogResult.Yes
                        sItteModosi(True) '引数有知らせコンフィグレーションを戻す
                        closetype = 2
                        Me.Close()
                    Case System.Windows.Forms.DialogResult.Cancel, System.Windows.Forms.DialogResult.No
                        ' Load takes the designer's DialogResult Cancel off this button, so the
                        ' form stays open, and the display phase value keeps the title-bar prompt.
                        closetype = 9
                End Select

            Case 2 : '全選択

                ' Only enabled boxes are ticked, whereas Clear all below also unchecks disabled
                ' ones.
                For i = 1 To gintLesson
                    If chkSenPrn1(i).Enabled = True Then chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                Next i
            Case 3 : '全解除
                For i = 1 To gintLesson
                    chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next i
            Case 4 : '頁選択
                Dim fin As Short
                Dim fst As Short
                ' With 40 per page on page 2, lessons 41 to 80 are hidden, then the next page is
                ' shown; stepping past PageMax wraps to page 1. Indices beyond gintLesson are
                ' skipped.
                fst = (PageNow - 1) * PagePer + 1
                fin = (PageNow) * PagePer
                For i = fst To fin
                    If i > gintLesson Then Exit For
                    chkSenPrn1(i).Visible = False
                    txtSenPrn1(i).Visible = False
                Next i
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1

                fst = (PageNow - 1) * PagePer + 1
                fin = (PageNow) * PagePer
                For i = fst To fin
                    If i > gintLesson Then Exit For
                    chkSenPrn1(i).Visible = True
                    ' Text boxes belong only to option 7, so other options show check boxes alone.
                    txtSenPrn1(i).Visible = (gintLesOptsel = 7)
                Next i
                System.Windows.Forms.Application.DoEvents()
        End Select
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub frmLessonOPTSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim mainsize As System.Drawing.Rectangle = My.Forms.mdi2020.DesktopBounds
        'MDIの範囲内に無い場合＞
        If mainsize.Contains(Me.Location) = False Then
            Me.CenterToParent()
        End If

        ' Option4 is indexed by the font ratio itself (7, 10, 13); Option4_CheckedChanged reads
        ' the ratio from each button's Tag.
        ReDim Option4(13)
        Option4(7) = _Option4_7
        Option4(10) = _Option4_10
        Option4(13) = _Option4_13

        ' After CntMake builds the lesson controls, slot 0 is set to the designer controls, which
        ' frmLessonOPTSETchkbox uses as size and font templates; lesson loops start at 1.
        ReDim chkSenPrn1(-1)
        ReDim comSenPrn1(5)
        comSenPrn1(0) = _comSenPrn1_0
        comSenPrn1(1) = _comSenPrn1_1
        comSenPrn1(2) = _comSenPrn1_2
        comSenPrn1(3) = _comSenPrn1_3
        comSenPrn1(4) = _comSenPrn1_4
        comSenPrn1(5) = _comSenPrn1_5

        CntMake.CheckBoxARM(chkSenPrn1, gintLesson)
        CntMake.TextBoxARM(txtSenPrn1, gintLesson)
        chkSenPrn1(0) = _chkSenPrn1_0
        txtSenPrn1(0) = TextBox1
      
        ' _comSenPrn1_5 has no case in comSenPrn1_Click and is kept hidden.
        _comSenPrn1_5.Visible = False
        ' Under Mono a button with a DialogResult closes the dialog before its Click handler has asked; the handler closes it itself.
        _comSenPrn1_1.DialogResult = System.Windows.Forms.DialogResult.None

        TesuCNT = TesuCNT + 1

        ItteCount = ItteCount + 1
        sItteL(0)

        Dim K As Short
        Dim L As Short
        Dim M As Short
        ' Grows gintSenLesson so frmLessonOPTSETchkbox can read FLG for lessons 1 to gintLesson.
        ReDim Preserve gintSenLesson(gintLesson)

        ' A close without saving can leave the flags set; the font button below saves through them.
        iCHGFLG = 0
        iSAVFLG = 0
        'フォントサイズ設定
        gintFontRatioL = GetSetting("ideaAI2026T", "SIZE", "FontRatioL", "10")
        Select Case gintFontRatioL
            Case 7
                _Option4_7.Checked = True
            Case 10
                _Option4_10.Checked = True
            Case 13
                _Option4_13.Checked = True
        End Select
        ' Rows per column: ratio 7 gives 26, 10 gives 20 and 13 gives 14, so larger text fits
        ' fewer rows.
        LowPer = 20 + 2 * (10 - gintFontRatioL)

        sSetCaption()
        PageNow = 1
        ' Layout is handed to DialogDesigner with frmLessonOPTSETchkbox wrapped in a Task.
        ' sSetValue has to run afterwards, because that routine sets check states from
        ' gintSenLesson rather than from the selected option.
        DialogDesigner.DialogDesign(Me, 554, 500, 800, 800, chkSenPrn1, _comSenPrn1_4, gintFontRatioL, gintLesson, New Task(Sub() frmLessonOPTSETchkbox()), PageLow, LowPer, PagePer, PageMax, WidthMax, PageNow, True)

        sSetValue()

        Call CntMake.ReduceTextLength(chkSenPrn1, 16)

        ' The guide text is shown only once, as MESfrmLessonOPTSet is then set to 1.
        If MESfrmLessonOPTSet = 0 Then
            gstrGuideMES(1) = "科目個別のオプションを一括して設定・変更します。" + vbCr + vbCr + "変更するオプション項目は左上とタイトルバーに表示されています。" + vbCr + vbCr + _
            "オプションを変更する科目をクリックして設定してください。" + vbCr + vbCr + "[キャンセル]で変更を中止します"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmLessonOPTSet = 1
        End If

        ' The check handler is attached only after sSetValue, so the initial load raises no change
        ' into chkSenPrn1_CheckStateChanged.
        Me.Controls.AddRange(chkSenPrn1)
        Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)

        Me.Controls.AddRange(txtSenPrn1)

        'テキストボックス
        Handlers.ControlLeave(txtSenPrn1, AddressOf txtSenPrn1_Leave)
        Handlers.ControlKeyPress(txtSenPrn1, AddressOf txtSenPrn1_KeyPress)

        ' From here on, a close from the title bar counts as the display phase and may prompt.
        closetype = 9 '表示フェイズ時拒否
    End Sub

    Private Sub frmLessonOPTSETchkbox()
        Dim i As Short
        For i = 1 To gintLesson
            ' With gintLColorFlg 0 every lesson gets one fixed OLE colour; otherwise each lesson
            ' uses its own lngColor.
            If gintLColorFlg = 0 Then
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(-2147483630)
            Else
                chkSenPrn1(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(i).lngColor)
            End If
            ' Positions are worked out in twips and divided by 15. The index within the page gives
            ' row = pos Mod LowPer and column = pos \ LowPer. At ratio 10 (LowPer 20), lesson 25
            ' on a 60-per-page layout is row 4, column 1: Top = (4*280/20*20+1200)/15 ≈ 154.7 and
            ' Left = (1*1700/20*20+500)/15 ≈ 146.7, both then divided by GSngSysFntHRatio.
            chkSenPrn1(i).Top = CInt(1 / 15 * ((((i - 1) Mod PagePer) Mod LowPer) * 280 / LowPer * 20 + 1200) / GSngSysFntHRatio)
            ' (gintFontRatioL = 7) is -1 when true, so at ratio 7 the columns divide by LowPer-1
            ' (25) and sit slightly wider apart.
            chkSenPrn1(i).Left = CInt(1 / 15 * (Int(((i - 1) Mod PagePer) / LowPer) * 1700 / (LowPer + (gintFontRatioL = 7)) * 20 + 500) / GSngSysFntHRatio)
            chkSenPrn1(i).Text = Trim(Lesson(i).strName)
            ' Visible only on its own page: with 60 per page, lessons 61 to 120 give
            ' Int((i-1)/60)+1 = 2.
            chkSenPrn1(i).Visible = Int(((i - 1) / PagePer)) + 1 = PageNow
            chkSenPrn1(i).TabIndex = i
            chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, (chkSenPrn1(0).Font.SizeInPoints * gintFontRatioL / 10))
            chkSenPrn1(i).Height = CInt(chkSenPrn1(0).Height * gintFontRatioL / 10)
            ' A true comparison is -1 in VB, so both terms add width rather than subtract it. With
            ' a template width of 86: ratio 7 gives 60.2+50/15=63.5, ratio 10 gives 86, and ratio 13
            ' gives 111.8+330/15=133.8 (the 50 and 280 are twips).
            chkSenPrn1(i).Width = CInt(chkSenPrn1(0).Width * gintFontRatioL / 10 - ((gintFontRatioL <> 10) * 50 + (gintFontRatioL = 13) * 280) / 15)
            ' Names of 6 or more characters lose 2 points and get a tooltip with the full name;
            ' names of 9 or more lose a further 1.5.
            If Len(Trim(Lesson(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(i), Trim(Lesson(i).strName))
                chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, (chkSenPrn1(i).Font.SizeInPoints - 2))
                If Len(Trim(Lesson(i).strName)) >= 9 Then
                    chkSenPrn1(i).Font = FandS.NFontSize(chkSenPrn1(i).Font, chkSenPrn1(i).Font.SizeInPoints - 1.5)
                End If
            End If
            ' Initial state comes from gintSenLesson; sSetValue, run after every layout, replaces
            ' it with the selected option's value.
            chkSenPrn1(i).CheckState = gintSenLesson(i).FLG
            If gintLesOptsel = 7 Then
                txtSenPrn1(i).Top = chkSenPrn1(i).Top
                txtSenPrn1(i).Visible = True
                ' Text box width scales by (10+ratio)/20, which is 0.85 at ratio 7 and 1.15 at 13,
                ' and the box sits just left of its check box.
                txtSenPrn1(i).Width = CInt(txtSenPrn1(0).Width * (10 + gintFontRatioL) / 20)
                txtSenPrn1(i).Left = chkSenPrn1(i).Left - txtSenPrn1(i).Width
                txtSenPrn1(i).TabIndex = i
                txtSenPrn1(i).Font = FandS.NFontSize(txtSenPrn1(i).Font, (txtSenPrn1(0).Font.SizeInPoints * gintFontRatioL / 10))
                txtSenPrn1(i).Height = CInt(txtSenPrn1(0).Height * gintFontRatioL / 10)
                txtSenPrn1(i).Visible = Int(((i - 1) / PagePer)) + 1 = PageNow
            Else
                txtSenPrn1(i).Visible = False
            End If
        Next i
    End Sub

    Private Sub txtSenPrn1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(eventArgs.KeyChar)
        Dim Index As Short = eventSender.Tag
        ' Enter validates the entry as leaving the box would. Esc restores the stored int2PDState
        ' as a positive number without changing the check box. Both keys are then swallowed.
        If KeyAscii = 13 Then
            txtSenPrn1_Leave(txtSenPrn1(Index), New System.EventArgs())
            KeyAscii = 0
        ElseIf KeyAscii = 27 Then
            txtSenPrn1(Index).Text = Math.Abs(Lesson(Index).int2PDState)
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Microsoft.VisualBasic.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub txtSenPrn1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = eventSender.Tag
        ' Marked as changed even when the validation below fails, so sSetOption will still run.
        iCHGFLG = 1

        If txtSenPrn1(Index).Enabled = False Then Exit Sub
        ' Wide digits and signs are converted to narrow form (locale 1041) before IsNumeric.
        txtSenPrn1(Index).Text = StrConv(txtSenPrn1(Index).Text, VbStrConv.Narrow, 1041)
        If IsNumeric(txtSenPrn1(Index).Text) Then
            Try
                Dim work As Integer
                work = Val(txtSenPrn1(Index).Text)
                ' With gintHour 6: '3' is accepted and, for option 7, ticks the box; '-3' or '0'
                ' is kept as an off value for option 7; '7' or '-7' is rejected. A Val result
                ' beyond Integer range throws into the Catch. A rejected entry stays in the box
                ' with its text reselected.
                If work > 0 And Math.Abs(work) <= gintHour Then
                    If gintLesOptsel = 7 Then
                        chkSenPrn1(Index).Checked = True
                    End If
                Else
                    If gintLesOptsel = 7 AndAlso Math.Abs(work) <= gintHour Then
                        'そのまま
                    Else
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "時限数は一日の時限数までの範囲で指定してください", "入力エラー")
                        Text_Sel(txtSenPrn1(Index))
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "時限数は一日の時限数までの範囲で指定してください", "入力エラー")
                Text_Sel(txtSenPrn1(Index))
                Exit Sub

            End Try
        Else
            System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "数字で入力してください", "入力エラー")
            Text_Sel(txtSenPrn1(Index))
            Exit Sub
        End If
    End Sub

    Private Sub frmLessonOPTSet_Paint(ByVal eventSender As System.Object)
        ' Not the Paint event: called directly after an option or font change.
        Me.SuspendLayout()
        ReDim Preserve gintSenLesson(gintLesson)
        ' PageNow outside 1..PageMax is reset to 1, as happens when a font change alters the page
        ' count.
        If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1

        'フォントを基準サイズに設定
        DialogDesigner.DialogDesign(Me, 554, 500, 800, 800, chkSenPrn1, _comSenPrn1_4, gintFontRatioL, gintLesson, New Task(Sub() frmLessonOPTSETchkbox()), PageLow, LowPer, PagePer, PageMax, WidthMax, PageNow, True)

        Me.ResumeLayout(True)
        ' Reloads the selected option into the rebuilt boxes, which also clears the iCHGFLG set by
        ' the CheckStateChanged events this reload raises.
        Call sSetValue()
    End Sub
    Private Sub frmLessonOPTSet_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim intRtn As System.Windows.Forms.DialogResult
        ' Only a close in the display phase with unsaved or stored edits asks first. Apply (1) and
        ' confirmed cancel (2) skip the prompt.
        If closetype = 9 And (iCHGFLG <> 0 Or iSAVFLG <> 0) Then
            intRtn = System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "個別オプションの変更をキャンセルしますか", "変更のキャンセル", System.Windows.Forms.MessageBoxButtons.YesNo)
            Select Case intRtn
                ' Yes restores the configuration through sItteModosi and lets the close continue;
                ' No cancels the close.
                Case System.Windows.Forms.DialogResult.OK, System.Windows.Forms.DialogResult.Yes
                    sItteModosi(True) '引数有知らせコンフィグレーションを戻す
                    closetype = 2
                Case System.Windows.Forms.DialogResult.Cancel, System.Windows.Forms.DialogResult.No
                    eventArgs.Cancel = True
                    Exit Sub
            End Select
        End If
        ' Runs for every close that goes ahead, including Apply and confirmed cancel.
        mdi2020.Instance.Enabled = True
        sfrmPaintALL()
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_13.CheckedChanged, _Option4_10.CheckedChanged, _Option4_7.CheckedChanged
        ' CheckedChanged also fires on the button being unchecked; only the newly checked one
        ' acts.
        If eventSender.Checked Then
            Dim Index As Short = eventSender.Tag
            gintFontRatioL = Index
            SaveSetting("ideaAI2026T", "SIZE", "FontRatioL", CStr(gintFontRatioL))
            LowPer = 20 + 2 * (10 - gintFontRatioL)
            ' Estimates the page count from the number of columns and the form width. With 50
            ' lessons at ratio 10 (LowPer 20) and Me.Width 800: Int(50/20)+1 = 3 columns,
            ' 3*1700/20*20+1668 = 6768 twips, /12000 = 0.564, and +1 then Int gives 1 page.
            PageMax = Int(((Int(gintLesson / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1)
            ' Clicks are saved before the repaint, whose sSetValue reloads from Lesson.
            sSetOption() '状態の保存
            frmLessonOPTSet_Paint(Me)
        End If
    End Sub

    Private Sub sSetOption()
        Dim i As Short
        If iCHGFLG = 0 Then Exit Sub '内容変更無しの場合処理を行わない。
        For i = 1 To gintLesson
            ' Every box is re-enabled here; sSetValue decides enabling again on the next reload.
            chkSenPrn1(i).Enabled = True
            Select Case gintLesOptsel
                ' CheckState is stored as its number, so Lesson fields receive 0 (unchecked), 1
                ' (checked) or 2 (indeterminate). Lessons whose box is disabled are written too.
                Case 0 : Lesson(i).intNOCount = chkSenPrn1(i).CheckState
                Case 1 : Lesson(i).int2DayRun = chkSenPrn1(i).CheckState
                Case 2 : Lesson(i).int2DayOnly2 = chkSenPrn1(i).CheckState
                Case 3 : Lesson(i).int2DayWKEND = chkSenPrn1(i).CheckState
                Case 4 : Lesson(i).intCareAFTN = chkSenPrn1(i).CheckState
                Case 5 : Lesson(i).int2NoAFTN = chkSenPrn1(i).CheckState
                Case 6 : Lesson(i).int2PDay = chkSenPrn1(i).CheckState
                ' TryParse writes straight into int2PDState, and the sign kept by
                ' chkSenPrn1_CheckStateChanged leaves an unchecked value negative. Unreadable text
                ' falls back to 2 when checked and 0 when not.
                Case 7
                    If chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                        If Integer.TryParse(txtSenPrn1(i).Text, Lesson(i).int2PDState) = False Then
                            Lesson(i).int2PDState = 2
                        End If
                    Else
                        If Integer.TryParse(txtSenPrn1(i).Text, Lesson(i).int2PDState) = False Then
                            Lesson(i).int2PDState = 0
                        End If
                    End If
                Case 8 : Lesson(i).int2PDEach = chkSenPrn1(i).CheckState
            End Select
        Next i
        ' iSAVFLG records that Lesson now holds edits; FormClosing still sees it after iCHGFLG is
        ' cleared.
        iSAVFLG = 1
        iCHGFLG = 0
        sfrmPaintALL()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub sSetValue()
        ToolTip1.SetToolTip(Me, "")

        Dim i As Short
        For i = 1 To gintLesson
            chkSenPrn1(i).Enabled = True
            Select Case gintLesOptsel
                Case 0 : chkSenPrn1(i).CheckState = Lesson(i).intNOCount

                Case 1 : chkSenPrn1(i).CheckState = Lesson(i).int2DayRun

                Case 2 : chkSenPrn1(i).CheckState = Lesson(i).int2DayOnly2
                    ' Options 2 and 3 need int2DayRun, option 5 needs intCareAFTN, and options 7
                    ' and 8 need int2PDay. Without it the box is disabled, so Select all and the
                    ' name search skip it.
                    If Lesson(i).int2DayRun = 0 Then chkSenPrn1(i).Enabled = False
                Case 3 : chkSenPrn1(i).CheckState = Lesson(i).int2DayWKEND
                    If Lesson(i).int2DayRun = 0 Then chkSenPrn1(i).Enabled = False
                Case 4 : chkSenPrn1(i).CheckState = Lesson(i).intCareAFTN

                Case 5
                    If Lesson(i).intCareAFTN = 0 Then chkSenPrn1(i).Enabled = False
                    chkSenPrn1(i).CheckState = Lesson(i).int2NoAFTN
                Case 6 : chkSenPrn1(i).CheckState = Lesson(i).int2PDay
                Case 7
                    If Lesson(i).int2PDay > 0 Then
                        chkSenPrn1(i).Enabled = True
                        txtSenPrn1(i).Text = Lesson(i).int2PDState.ToString
                    Else
                        chkSenPrn1(i).Enabled = False
                        txtSenPrn1(i).Text = ""
                        txtSenPrn1(i).Text = Lesson(i).int2PDState.ToString
                    End If
                    txtSenPrn1(i).Enabled = chkSenPrn1(i).Enabled
                    ' Ticked only for a positive stored count; zero or a negative value shows
                    ' unchecked, with that same number in the text box.
                    chkSenPrn1(i).Checked = Lesson(i).int2PDState > 0
                Case 8
                    If Lesson(i).int2PDay = 0 Then chkSenPrn1(i).Enabled = False
                    chkSenPrn1(i).CheckState = Lesson(i).int2PDEach
            End Select
        Next i
        ' Setting CheckState above raises CheckStateChanged, which sets iCHGFLG; clearing it here
        ' stops a plain reload from counting as an edit.
        iCHGFLG = 0
    End Sub

    Private Sub setMyTexts()
        ' Errors are swallowed, so an out-of-range gintLesOptsel leaves the earlier captions in
        ' place.
        Try
            ' Neighbour indices wrap over OPTstringsLesson; for a list of nine, option 0's
            ' previous is 8 and option 8's next is 0.
            Dim index_reducer As Integer = gintLesOptsel - 1
            If index_reducer < 0 Then index_reducer = Define2.OPTstringsLesson.Length - 1
            Dim index_increase As Integer = gintLesOptsel + 1
            If index_increase >= Define2.OPTstringsLesson.Length Then index_increase = 0

            Me.Text = "科目個別オプション「" & Define2.OPTstringsLesson(gintLesOptsel) & "」の一括変更"
            Label1.Text = "チェックありで" & wk_opt_stringsLesson(gintLesOptsel)
            Command2.Text = "「" & wk_opt_stringsLesson(index_reducer) & "」へ"
            Command3.Text = "「" & wk_opt_stringsLesson(index_increase) & "」へ"
        Catch ex As Exception

        End Try


    End Sub
    Private Sub sSetCaption()

        setMyTexts()
        
    End Sub

   
    Private Sub frmLessonOPTSet_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes the lesson controls, including the slot-0 designer templates.
        System.Array.ForEach(chkSenPrn1, Sub(cbox As CheckBox) cbox.Dispose())
        System.Array.ForEach(txtSenPrn1, Sub(cbox As REMOVEcrlfTextBox) cbox.Dispose())
    End Sub

End Class
