' Lets the user set one per-teacher option for every teacher at once: a page of checkboxes with
' one per teacher and, for count options, a number box beside each. gintTeaOptsel (0 to 17) picks
' the option. sSetValue copies Teach into the controls, the user edits, and sSetOption writes the
' controls back into Teach before moving to another option or closing with OK. iCHGFLG marks edits
' since the last load or commit and iSAVFLG marks that a commit happened; FormClosing reads both
' to decide whether to prompt. Count options are stored signed: positive when on, negated when
' off, so the count survives while switched off.
Option Strict Off
Option Explicit On

Partial Public Class frmTeachOPTSet
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' After Load, element 0 holds the designer control _chkSenPrn1_0, which frmTeachOPTSetchkbox
	''' uses as the size and font template; elements 1 to gintTeach each belong to the teacher with
	''' the same index in Teach.
	''' </summary>
	Public chkSenPrn1() As System.Windows.Forms.CheckBox
	''' <summary>
	''' Handler dispatch goes by Tag: 0 commits and closes, 1 cancels, 2 checks all, 3 unchecks all,
	''' 4 turns the page, and 5 is hidden in Load.
	''' </summary>
	Public comSenPrn1() As System.Windows.Forms.Button
	''' <summary>
	''' Parallel to chkSenPrn1. Slot 0 is the template _txtSenPrin_0 and slots 1 to gintTeach hold
	''' each teacher's count.
	''' </summary>
	Public txtSenPrin() As REMOVEcrlfTextBox
    ''' <summary>
    ''' Sparse array indexed by font ratio, so only indexes 7, 10 and 13 hold buttons; every other
    ''' slot is Nothing.
    ''' </summary>
    Public Option4() As System.Windows.Forms.RadioButton
	
	''' <summary>
	''' Close state: 1 means saved, 2 means cancelled, 9 means still open.
	''' </summary>
	Dim closetype As Short
	
	'ダイアログサイズの設計
	Dim WidthMax As Integer
	'メニュー設定変更があるかどうか
	Dim iCHGFLG As Short
	''' <summary>
	''' Set to 1 by sSetOption after any commit and reset in Load, so FormClosing can still prompt
	''' after edits were already written while moving between options.
	''' </summary>
	Dim iSAVFLG As Short
    ''' <summary>
    ''' PagePer is teachers per page, PageMax the page count, PageNow the 1-based current page and
    ''' LowPer the rows per column. No statement here assigns PagePer directly; it is only passed to
    ''' DialogDesign.
    ''' </summary>
    Dim PagePer As Integer
    Dim PageMax As Integer
    Dim PageLow As Integer
    Dim PageNow As Integer
    ''' <summary>
    ''' LowPer is 20 + 2 * (10 - gintFontRatioT): ratio 10 gives 20 rows, 7 gives 26 and 13 gives
    ''' 14.
    ''' </summary>
    Dim LowPer As Integer
    Dim teaRes As Short
    Dim intTjunMax As Short
	
	Private Shared _instance As frmTeachOPTSet
	Public Shared ReadOnly Property Instance() As frmTeachOPTSet
		Get
			' Once a previous instance has been disposed, a fresh form is built, so callers get a
			' usable instance.
			If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmTeachOPTSet
			End If
			Return _instance
		End Get
	End Property
    ''' <summary>
    ''' For the six count options, checking a box enables its number box and fills in a default when
    ''' the box is empty or reads as zero. Unchecking only disables the box and keeps its text, so
    ''' sSetOption can store the count negated. Every state change sets iCHGFLG, including changes
    ''' made in code once the handler is attached.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = eventSender.Tag
        If gintTeaOptsel = 3 Then
            If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                txtSenPrin(Index).Enabled = True
                ' Only boxes that are visible on the current page get a default and the focus, so
                ' checks made on other pages (for example by Select All) leave those boxes' text
                ' unchanged.
                If txtSenPrin(Index).Text = "" And txtSenPrin(Index).Visible Then 'txtSenPrin1を入力可に変えたから
                    txtSenPrin(Index).Text = System.Math.Abs(gintOPTMAX)
                    txtSenPrin(Index).Focus()
                    'そのほかの時自動入力
                ElseIf Val(txtSenPrin(Index).Text) = 0 And txtSenPrin(Index).Visible Then
                    txtSenPrin(Index).Text = System.Math.Abs(gintOPTMAX)
                    txtSenPrin(Index).Focus()
                End If
            Else
                txtSenPrin(Index).Enabled = False
            End If
        ElseIf gintTeaOptsel = 4 Then
            If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                txtSenPrin(Index).Enabled = True
                If txtSenPrin(Index).Text = "" And txtSenPrin(Index).Visible Then
                    ' The default is gintHiruyasumi when it is positive, otherwise 1.
                    If gintHiruyasumi > 0 Then
                        txtSenPrin(Index).Text = gintHiruyasumi
                    Else
                        txtSenPrin(Index).Text = 1
                    End If
                    txtSenPrin(Index).Focus()
                ElseIf Val(txtSenPrin(Index).Text) = 0 And txtSenPrin(Index).Visible Then
                    If gintHiruyasumi > 0 Then
                        txtSenPrin(Index).Text = gintHiruyasumi
                    Else
                        txtSenPrin(Index).Text = 1
                    End If
                    txtSenPrin(Index).Focus()
                End If
            Else
                txtSenPrin(Index).Enabled = False
            End If
        ElseIf gintTeaOptsel = 5 Then
            If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                txtSenPrin(Index).Enabled = True
                If txtSenPrin(Index).Text = "" And txtSenPrin(Index).Visible Then
                    ' Worked example: gintHour 6 and gintHiruyasumi 4 give a default of 2. If
                    ' gintHiruyasumi is 0, or not below gintHour, the default is 1.
                    If gintHiruyasumi > 0 AndAlso gintHour - gintHiruyasumi > 0 Then
                        txtSenPrin(Index).Text = gintHour - gintHiruyasumi
                    Else
                        txtSenPrin(Index).Text = 1
                    End If
                    txtSenPrin(Index).Focus()
                ElseIf Val(txtSenPrin(Index).Text) = 0 And txtSenPrin(Index).Visible Then
                    If gintHiruyasumi > 0 AndAlso gintHour - gintHiruyasumi > 0 Then
                        txtSenPrin(Index).Text = gintHour - gintHiruyasumi
                    Else
                        txtSenPrin(Index).Text = 1
                    End If
                    txtSenPrin(Index).Focus()
                End If
            Else
                txtSenPrin(Index).Enabled = False
            End If
        ElseIf gintTeaOptsel = 6 Then
            If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                txtSenPrin(Index).Enabled = True
                If txtSenPrin(Index).Text = "" And txtSenPrin(Index).Visible Then
                    ' gintOPTMAX is used directly when positive, otherwise 1. Option 3 above uses
                    ' its absolute value instead.
                    If gintOPTMAX > 0 Then
                        txtSenPrin(Index).Text = gintOPTMAX
                    Else
                        txtSenPrin(Index).Text = 1
                    End If
                    txtSenPrin(Index).Focus()
                ElseIf Val(txtSenPrin(Index).Text) = 0 And txtSenPrin(Index).Visible Then
                    If gintOPTMAX > 0 Then
                        txtSenPrin(Index).Text = gintOPTMAX
                    Else
                        txtSenPrin(Index).Text = 1
                    End If
                    txtSenPrin(Index).Focus()
                End If
            Else
                txtSenPrin(Index).Enabled = False
            End If
        ElseIf gintTeaOptsel = 8 Then
            If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                txtSenPrin(Index).Enabled = True
                If txtSenPrin(Index).Text = "" And txtSenPrin(Index).Visible Then
                    txtSenPrin(Index).Text = System.Math.Abs(gintOPTREN)
                    txtSenPrin(Index).Focus()
                ElseIf Val(txtSenPrin(Index).Text) = 0 And txtSenPrin(Index).Visible Then
                    txtSenPrin(Index).Text = System.Math.Abs(gintOPTREN)
                    txtSenPrin(Index).Focus()
                End If
            Else
                txtSenPrin(Index).Enabled = False
            End If
        ElseIf gintTeaOptsel = 10 Then
            If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                txtSenPrin(Index).Enabled = True
                If txtSenPrin(Index).Text = "" And txtSenPrin(Index).Visible Then
                    txtSenPrin(Index).Text = "1"
                    txtSenPrin(Index).Focus()
                ElseIf Val(txtSenPrin(Index).Text) = 0 And txtSenPrin(Index).Visible Then
                    txtSenPrin(Index).Text = "1"
                    txtSenPrin(Index).Focus()
                End If
            Else
                txtSenPrin(Index).Enabled = False
            End If
        End If
        ' Runs for every option, including the checkbox-only ones, so any toggle marks the page as
        ' changed.
        iCHGFLG = 1
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' sSetOption must run before gintTeaOptsel changes because it switches on the current
        ' option; reversing the order would write these checkboxes into the wrong Teach field.
        Call sSetOption()
        gintTeaOptsel = gintTeaOptsel - 1
        ' Steps back through the 0 to 17 cycle, so from 0 it goes to 17.
        If gintTeaOptsel < 0 Then gintTeaOptsel = 17
        Call sSetCaption()
        Call sSetValue()
        ' sSetValue makes a count option's boxes visible for every teacher. This relayout hides
        ' the ones that are not on PageNow again.
        frmTeachOPTSet_Paint(Me)
        Call sfrmPaintALL()
    End Sub
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Call sSetOption()
        gintTeaOptsel = gintTeaOptsel + 1
        ' Steps forward, so 17 goes to 0.
        If gintTeaOptsel > 17 Then gintTeaOptsel = 0
        Call sSetCaption()
        Call sSetValue()
        frmTeachOPTSet_Paint(Me)
        Call sfrmPaintALL()
    End Sub
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Dim Ritem As Short
        Dim strRitem As String
        Dim Index As Short
        ' The Static flag lives across calls on this instance and blocks a second search while the
        ' input box is still open. It is cleared after the Try block, so an exception cannot leave
        ' it set.
        Static flag As Boolean
        If flag = True Then Exit Sub
        flag = True
        Try
            If gintTeach > 0 Then
                Index = 0
                strRitem = FandS.InhInputBox("検索する先生名称を入力してください" & vbCr & vbCr & _
                    "名称に検索文字列が含まれる先生にチェックをつけます", "先生名称の検索", "", -1, -1)
                ' An empty reply, which includes dismissing the box, does nothing.
                If strRitem <> "" Then
                    ' Searches all teachers on every page, not just the visible one. InStr returns
                    ' the match position, and any nonzero value counts as True under Option Strict
                    ' Off. For example, "ab" matches "Nabe". Matches only add checks and never
                    ' clear existing ones.
                    For Ritem = 1 To CShort(gintTeach)
                        If InStr(Trim(Teach(Ritem).strName), Trim(strRitem)) Then
                            ' Disabled checkboxes are skipped, and Index is reused as a flag
                            ' recording that at least one teacher was checked.
                            If chkSenPrn1(Ritem).Enabled = True Then
                                Index = 1
                                chkSenPrn1(Ritem).CheckState = System.Windows.Forms.CheckState.Checked
                            End If
                        End If
                    Next
                    If Index = 0 Then
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "[" & strRitem & "]を含む先生が見つかりませんでした", "先生名称の検索", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        flag = False
    End Sub
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_4.Click, _comSenPrn1_3.Click, _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_5.Click
        Dim Index As Short = eventSender.Tag
        Select Case Index
            Case 0
                ' Commits the current option, then sets closetype 1 so FormClosing closes without
                ' prompting.
                Call sSetOption()
                closetype = 1
                Me.Close()
            Case 1
                Select Case System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "個別オプションの一括設定・変更をキャンセルしますか", "設定・変更のキャンセル", System.Windows.Forms.MessageBoxButtons.YesNo)
                    Case System.Windows.Forms.DialogResult.No, System.Windows.Forms.DialogResult.Cancel
                        ' The dialog stays open in the display phase, so a later close still asks.
                        closetype = 9
                    Case System.Windows.Forms.DialogResult.Yes, System.Windows.Forms.DialogResult.OK
                        ' closetype 2 is set before Close so that FormClosing does not ask a
                        ' second time.
                        closetype = 2
                        Call sItteModosi(True)
                        Me.Close()
                End Select
            ' Each check fires chkSenPrn1_CheckStateChanged, which sets iCHGFLG and may fill in
            ' defaults for visible number boxes.
            Case 2 '全選択
                Dim Ritem As Short
                For Ritem = 1 To CShort(gintTeach)
                    If chkSenPrn1(Ritem).Enabled = True Then chkSenPrn1(Ritem).CheckState = System.Windows.Forms.CheckState.Checked
                Next
            ' Unlike Select All, this clears disabled checkboxes as well.
            Case 3 '選択解除
                Dim Ritem As Short
                For Ritem = 1 To CShort(gintTeach)
                    chkSenPrn1(Ritem).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next
            Case 4
                Dim Ritem As Short
                ' Page ranges are 1-based: with PagePer 40, page 2 covers teachers 41..80, cut off
                ' at gintTeach. The checkboxes and their number boxes are toggled here.
                For Ritem = CShort((PageNow - 1) * PagePer + 1) To CShort(PageNow * PagePer)
                    ' Stops at the last teacher on a partial last page. For example, with 50
                    ' teachers and PagePer 40, page 2 covers only 41 to 50.
                    If Ritem > gintTeach Then Exit For
                    chkSenPrn1(Ritem).Visible = False
                    txtSenPrin(Ritem).Visible = False
                Next Ritem
                ' Wraps from the last page back to page 1. For example, with PageMax 3, page 3
                ' goes to 1.
                PageNow = PageNow + 1
                If PageMax < PageNow Then
                    PageNow = 1
                End If
                For Ritem = CShort((PageNow - 1) * PagePer + 1) To CShort(PageNow * PagePer)
                    If Ritem > gintTeach Then Exit For
                    chkSenPrn1(Ritem).Visible = True
                    ' Number boxes come back only for count options; for the others they stay
                    ' hidden.
                    txtSenPrin(Ritem).Visible = fOptWithNumber()
                Next Ritem
        End Select
    End Sub
    ''' <summary>
    ''' Order matters here. The layout pass with firsttime True disables the checkboxes and clears
    ''' the boxes, then sSetValue re-enables and fills them. The change handlers are attached only
    ''' at the end, so loading the values neither runs the default logic nor sets iCHGFLG.
    ''' </summary>
    Private Sub frmTeachOPTSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The array has 14 slots so a ratio of 7, 10 or 13 can index it directly.
        Me.Option4 = New System.Windows.Forms.RadioButton(){Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _Option4_7, Nothing, Nothing, _Option4_10, Nothing, Nothing, _Option4_13}
        ' Both arrays start empty (upper bound -1) and are handed with gintTeach to CheckBoxARM
        ' and TextBoxARM before slot 0 receives its designer control.
        chkSenPrn1 = New System.Windows.Forms.CheckBox(-1) {}
        comSenPrn1 = New System.Windows.Forms.Button() {_comSenPrn1_0, _comSenPrn1_1, _comSenPrn1_2, _comSenPrn1_3, _comSenPrn1_4, _comSenPrn1_5}
        txtSenPrin = New REMOVEcrlfTextBox(-1) {}

        ' A saved location that is not on the primary screen is replaced by centering over the
        ' parent.
        If Screen.PrimaryScreen.Bounds.Contains(Me.Location) = False Then Me.CenterToParent()

        Call CheckBoxARM(chkSenPrn1, gintTeach)
        chkSenPrn1(0) = _chkSenPrn1_0
        Call TextBoxARM(txtSenPrin, gintTeach)
        txtSenPrin(0) = _txtSenPrin_0
        comSenPrn1(5).Visible = False '変更分ボタンを非表示
        ' Under Mono a button with a DialogResult closes the dialog before its Click handler has asked; the handler closes it itself.
        _comSenPrn1_1.DialogResult = System.Windows.Forms.DialogResult.None
        Call sItteT(0) : TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        ' The stored ratio defaults to 10 when the setting is missing.
        gintFontRatioT = Val(GetSetting("ideaAI2026T", "SIZE", "FontRatioT", 10))
        ' Only 7, 10 and 13 have radio buttons. Any other stored value is kept as the ratio, but
        ' no button is checked.
        If gintFontRatioT = 13 Or gintFontRatioT = 10 Or gintFontRatioT = 7 Then
            Option4(gintFontRatioT).Checked = True
        End If
        LowPer = 20 + 2 * (10 - gintFontRatioT)
        Call sSetCaption()
        PageNow = 1
        ' The layout routine receives a Task wrapping frmTeachOPTSetchkbox(True). That first pass
        ' clears every number box and disables every checkbox.
        Call DialogDesigner.DialogDesign(Me, 554, 510, 1000, 1400, chkSenPrn1, _comSenPrn1_4, gintFontRatioT, gintTeach, New Task(Sub() frmTeachOPTSetchkbox(True)), PageLow, LowPer, PagePer, PageMax, WidthMax, PageNow, True)

        'チェックメイク
        Call sSetValue()
        ' Re-applies the page visibility that sSetValue overrode for count options.
        frmTeachOPTSet_Paint(Me)
        ''画面が表示されたら  
        If MESfrmTeachOPTSet = 0 Then
            gstrGuideMES(1) = "先生個別のオプションを一括して設定・変更します。" & vbCr & vbCr & _
                  "変更するオプション項目は左上とタイトルバーに表示されています。" & vbCr & vbCr & _
                  "オプションを変更する先生をクリックして設定してください。" & vbCr & vbCr & _
            "[キャンセル]で変更を中止します"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmTeachOPTSet = 1
        End If
        ' The teacher controls are added to the form only after layout and values are in place.
        Me.Controls.AddRange(chkSenPrn1)
        Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
        Me.Controls.AddRange(txtSenPrin)
        Handlers.ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
        Handlers.ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)
        ' TextChanged is hooked per box, so any edit (including a restore on Escape) sets iCHGFLG.
        For Each tbox As REMOVEcrlfTextBox In txtSenPrin
            AddHandler tbox.TextChanged, AddressOf txtSenPrin_TextChanged
        Next
        ' Marks the dialog as open with nothing committed, which is the state in which FormClosing
        ' asks before closing.
        closetype = 9
        iSAVFLG = 0
    End Sub
    ''' <summary>True for the options that take a number in a box beside each teacher's checkbox.</summary>
    Private Function fOptWithNumber() As Boolean
        ' These are the same six options that get defaults in chkSenPrn1_CheckStateChanged and are
        ' stored as signed counts in sSetOption.
        Return gintTeaOptsel = 3 OrElse gintTeaOptsel = 4 OrElse gintTeaOptsel = 5 OrElse gintTeaOptsel = 6 OrElse gintTeaOptsel = 8 OrElse gintTeaOptsel = 10
    End Function
    ''' <summary>
    ''' Positions are computed in twips and divided by 15 to give pixels. A teacher's slot on the
    ''' page is (SenCNT - 1) Mod PagePer, its row is slot Mod LowPer and its column is Int(slot /
    ''' LowPer). With PagePer 40 and LowPer 20, teacher 65 has slot 24, so it goes to row 4, column
    ''' 1 on page 2.
    ''' </summary>
    Private Sub frmTeachOPTSetchkbox(ByVal firsttime As Boolean)
        Dim SenCNT As Short
        For SenCNT = 1 To CShort(gintTeach)
            ' When gintTColorFlg is 0 a single fixed system color is used; otherwise each
            ' teacher's own lngColor is used.
            If gintTColorFlg = 0 Then ' 3D
                chkSenPrn1(SenCNT).ForeColor = ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(SenCNT).ForeColor = ColorTranslator.FromOle(Teach(SenCNT).lngColor)
            End If
            chkSenPrn1(SenCNT).Top = 1 / 15 * ((((SenCNT - 1) Mod PagePer) Mod LowPer) * 280 / GSngSysFntHRatio / LowPer * 20 + 1300 / GSngSysFntHRatio)
            ' (gintFontRatioT = 7) is -1 when True, so at ratio 7 the column spacing divides by
            ' LowPer - 1, which is 25 rather than 26.
            chkSenPrn1(SenCNT).Left = 1 / 15 * (Int(((SenCNT - 1) Mod PagePer) / LowPer) * 1700 / CShort(LowPer + (gintFontRatioT = 7)) * 20 + 600) / GSngSysFntHRatio
            chkSenPrn1(SenCNT).Text = Trim(Teach(SenCNT).strName)
            ' A teacher's page is Int((SenCNT - 1) / PagePer) + 1; teacher 41 with PagePer 40 is
            ' on page 2.
            chkSenPrn1(SenCNT).Visible = (Int((SenCNT - 1) / PagePer) + 1) = PageNow
            ' Only the first pass disables checkboxes; sSetValue and sSetOption re-enable them.
            If firsttime Then chkSenPrn1(SenCNT).Enabled = False
            chkSenPrn1(SenCNT).TabIndex = SenCNT
            ' Size and font scale from the slot-0 template by ratio / 10, so ratio 13 gives 1.3
            ' times the template.
            chkSenPrn1(SenCNT).Font = NFontSize(chkSenPrn1(SenCNT).Font, chkSenPrn1(0).Font.SizeInPoints * gintFontRatioT / 10)
            chkSenPrn1(SenCNT).Height = chkSenPrn1(0).Height * gintFontRatioT / 10
            ' Comparisons are -1 when True, so the correction is added. At ratio 13, -(-50 - 280)
            ' / 15 adds 22 pixels; at ratio 7 it adds about 3.3; at ratio 10 it adds nothing.
            chkSenPrn1(SenCNT).Width = chkSenPrn1(0).Width * gintFontRatioT / 10 - ((gintFontRatioT <> 10) * 50 + (gintFontRatioT = 13) * 280) / 15
            ' Names of six or more characters get a tooltip and a font 2 points smaller. Names of
            ' nine or more lose a further 1.5 points, 3.5 in all.
            If Len(Trim(Teach(SenCNT).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(SenCNT), Trim(Teach(SenCNT).strName))
                chkSenPrn1(SenCNT).Font = NFontSize(chkSenPrn1(SenCNT).Font, chkSenPrn1(SenCNT).Font.SizeInPoints - 2)
                If Len(Trim(Teach(SenCNT).strName)) >= 9 Then
                    chkSenPrn1(SenCNT).Font = NFontSize(chkSenPrn1(SenCNT).Font, chkSenPrn1(SenCNT).Font.SizeInPoints - 1.5)
                End If
            End If
            If fOptWithNumber() Then
                ' Each number box shares its checkbox's row and sits directly to its left. Its
                ' width scales by (10 + ratio) / 20, so ratio 13 gives 1.15 times the template and
                ' ratio 7 gives 0.85.
                txtSenPrin(SenCNT).Top = 1 / 15 * ((((SenCNT - 1) Mod PagePer) Mod LowPer) * 280 / GSngSysFntHRatio / LowPer * 20 + 1300 / GSngSysFntHRatio)
                txtSenPrin(SenCNT).Visible = True
                txtSenPrin(SenCNT).Width = txtSenPrin(0).Width * (10 + gintFontRatioT) / 20
                txtSenPrin(SenCNT).Left = chkSenPrn1(SenCNT).Left - txtSenPrin(SenCNT).Width
                txtSenPrin(SenCNT).TabIndex = SenCNT
                txtSenPrin(SenCNT).Font = NFontSize(txtSenPrin(SenCNT).Font, txtSenPrin(0).Font.SizeInPoints * gintFontRatioT / 10)
                txtSenPrin(SenCNT).Height = txtSenPrin(0).Height * gintFontRatioT / 10
                '初期化時のみ
                If firsttime = True Then txtSenPrin(SenCNT).Text = ""
                txtSenPrin(SenCNT).Visible = (Int((SenCNT - 1) / PagePer) + 1) = PageNow
            Else
                txtSenPrin(SenCNT).Visible = False
            End If
        Next SenCNT
    End Sub
    ''' <summary>
    ''' Has no Handles clause and is called directly. It reruns the layout with firsttime False, so
    ''' enabled states and typed text are kept.
    ''' </summary>
    Private Sub frmTeachOPTSet_Paint(ByVal eventSender As Object)
        Call DialogDesigner.DialogDesign(Me, 554, 510, 1000, 1400, chkSenPrn1, _comSenPrn1_4, gintFontRatioT, gintTeach, New Task(Sub() frmTeachOPTSetchkbox(False)), PageLow, LowPer, PagePer, PageMax, WidthMax, PageNow, True)

    End Sub
    ''' <summary>
    ''' The prompt appears only for state 9 with edits pending,
    ''' and answering Yes closes without writing the current option.
    ''' </summary>
    Private Sub frmTeachOPTSet_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'メッセージ出力
        Try
            ' Closes started by OK or Cancel carry closetype 1 or 2 and skip the prompt. iSAVFLG
            ' makes commits already made while moving between options count as pending too.
            If closetype = 9 And (iCHGFLG <> 0 Or iSAVFLG <> 0) Then
                Select Case System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "個別オプションの変更をキャンセルしますか", "変更のキャンセル", System.Windows.Forms.MessageBoxButtons.YesNo)
                    Case System.Windows.Forms.DialogResult.Yes, System.Windows.Forms.DialogResult.OK
                        Call sItteModosi(True)
                        closetype = 2
                    Case System.Windows.Forms.DialogResult.No, System.Windows.Forms.DialogResult.Cancel
                        ' Cancelling the close returns before the main window is re-enabled,
                        ' because this dialog stays open.
                        eventArgs.Cancel = True
                        Exit Sub
                End Select
            End If

            ' Any exception inside the Try ends the handler without a message, and the close then
            ' proceeds.
            mdi2020.Instance.Enabled = True
            Call sfrmPaintALL()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option4_7.CheckedChanged, _Option4_13.CheckedChanged, _Option4_10.CheckedChanged
        ' The handler also fires for the button being unchecked, so it acts only on the newly
        ' checked one. Its Tag is the ratio itself.
        If eventSender.Checked Then
            Dim Index As Short = eventSender.Tag
            gintFontRatioT = Index
            Call SaveSetting("ideaAI2026T", "SIZE", "FontRatioT", gintFontRatioT)
            LowPer = 20 + 2 * (10 - gintFontRatioT)
            ' Worked example: 50 teachers and LowPer 20 give 3 columns, (3 * 1700 / 20 * 20 +
            ' 1668) = 6768 twips. With a 600 pixel wide form, 6768 / 9000 + 1 truncates to 1 page.
            PageMax = Int(((Int(gintTeach / LowPer) + 1) * 1700 / LowPer * 20 + 1668) / (15 * Me.Width) + 1) 'スクロールバーの差分を追加
            Call frmTeachOPTSet_Paint(Me)
        End If
    End Sub
    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim Index As Short
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Index = eventSender.Tag
        Select Case KeyAscii
            ' Enter runs the same validation as leaving the box. Setting KeyAscii to 0 marks the
            ' key as handled so it is not inserted.
            Case System.Windows.Forms.Keys.Return
                txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
                KeyAscii = 0
            Case System.Windows.Forms.Keys.Escape
                ' Escape restores the last committed Teach value as a positive number, not the
                ' text that was there before typing. Case Else covers option 3.
                Select Case gintTeaOptsel
                    Case 4
                        txtSenPrin(Index).Text = System.Math.Abs(Teach(Index).optMAXAM)
                    Case 5
                        txtSenPrin(Index).Text = System.Math.Abs(Teach(Index).optMAXPM)
                    Case 6
                        txtSenPrin(Index).Text = System.Math.Abs(Teach(Index).optMAXKousoku)
                    Case 8
                        txtSenPrin(Index).Text = System.Math.Abs(Teach(Index).optRENs)
                    Case 10
                        txtSenPrin(Index).Text = System.Math.Abs(Teach(Index).optNJKN)
                    Case Else
                        txtSenPrin(Index).Text = System.Math.Abs(Teach(Index).optMAX)
                End Select
                KeyAscii = 0
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
	
	
	Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		Dim Index As Short
        Index = eventSender.Tag
		
		' Disabled boxes belong to unchecked teachers and are not validated.
		If txtSenPrin(Index).Enabled = False Then Exit Sub
		
		System.Windows.Forms.Application.DoEvents()
		' Converts full-width characters to half-width under locale 0x411 (Japanese), so digits
		' typed in full-width form pass IsNumeric.
		txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow, &H411)
		If IsNumeric(txtSenPrin(Index).Text) Then
			' Accepts values from above 0 up to gintHour whose integer rounding is still positive.
			' With gintHour 6, "7" and "0" are rejected and "2.5" passes, while "0.4" fails
			' because CInt gives 0.
			If Val(txtSenPrin(Index).Text) > 0 And Val(txtSenPrin(Index).Text) <= gintHour AndAlso CInt(Val(txtSenPrin(Index).Text)) > 0 Then
			Else
				MessageBox.Show(mdi2020.Instance, "時限数は１～一日の時限数までの範囲で指定してください", _
							"入力エラー")
				Call Text_Sel(txtSenPrin(Index))
            End If
		Else
			MessageBox.Show(mdi2020.Instance, "数字で入力してください", "入力エラー")
			Call Text_Sel(txtSenPrin(Index))
		End If
		
	End Sub
    Private Sub txtSenPrin_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        iCHGFLG = 1
    End Sub
    ''' <summary>
    ''' Writes each checkbox into the Teach field for the current option and re-enables it. Count
    ''' options store the box value, negated when unchecked: an unchecked "3" becomes -3. An empty
    ''' box gives Val 0, which is stored as 0 either way.
    ''' </summary>
    Private Sub sSetOption()
        ' Nothing is written unless a checkbox or number box changed since the last load or commit.
        If iCHGFLG = 0 Then Exit Sub
        Dim SenCNT As Short
        For SenCNT = 1 To CShort(gintTeach)
            '対象全教師選択可
            chkSenPrn1(SenCNT).Enabled = True
            Select Case gintTeaOptsel
                Case 0 '非常勤
                    'チェックありの時
                    If chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Checked Then
                        Teach(SenCNT).strZoku5 = "非常勤"
                    Else
                        Teach(SenCNT).strZoku5 = ""
                    End If
                Case 1 '連続可
                    ' Checkbox-only options store the raw CheckState value: 0 for unchecked and 1
                    ' for checked.
                    Teach(SenCNT).optRENZOK = chkSenPrn1(SenCNT).CheckState
                Case 2 '休憩不要
                    ' Checking this option negates optNJKN so option 10 is switched off while
                    ' keeping its count. Option 10 likewise clears opt1JKN, so the two cannot both
                    ' be on.
                    Teach(SenCNT).opt1JKN = chkSenPrn1(SenCNT).CheckState
                    If chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Checked Then Teach(SenCNT).optNJKN = -Math.Abs(Teach(SenCNT).optNJKN)
                Case 3 '一日の授業時間制限
                    If chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Checked Then
                        Teach(SenCNT).optMAX = Val(txtSenPrin(SenCNT).Text)
                    Else
                        Teach(SenCNT).optMAX = (-1) * Val(txtSenPrin(SenCNT).Text)
                    End If
                Case 4 '午前授業時間数
                    If chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Checked Then
                        Teach(SenCNT).optMAXAM = Val(txtSenPrin(SenCNT).Text)
                    Else
                        Teach(SenCNT).optMAXAM = (-1) * Val(txtSenPrin(SenCNT).Text)
                    End If
                Case 5 '午後授業時間数
                    If chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Checked Then
                        Teach(SenCNT).optMAXPM = Val(txtSenPrin(SenCNT).Text)
                    Else
                        Teach(SenCNT).optMAXPM = (-1) * Val(txtSenPrin(SenCNT).Text)
                    End If
                Case 6 '拘束時間
                    If chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Checked Then
                        Teach(SenCNT).optMAXKousoku = Val(txtSenPrin(SenCNT).Text)
                    Else
                        Teach(SenCNT).optMAXKousoku = (-1) * Val(txtSenPrin(SenCNT).Text)
                    End If
                Case 7 '拘束に昼休みを１コマとしてカウントする
                    Teach(SenCNT).optMAXKousokuHiruyasumi = chkSenPrn1(SenCNT).CheckState
                Case 8 '連続可能コマ数
                    If chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Checked Then
                        Teach(SenCNT).optRENs = Val(txtSenPrin(SenCNT).Text)
                    Else
                        Teach(SenCNT).optRENs = (-1) * Val(txtSenPrin(SenCNT).Text)
                    End If
                Case 9 '連続コマは昼休みで切る
                    ' This option is stored inverted: checked writes 0 and unchecked writes 1.
                    If chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Checked Then
                        Teach(SenCNT).optRENBRK = 0
                    Else
                        Teach(SenCNT).optRENBRK = 1
                    End If
                Case 10 '一日に開けるコマ数
                    If chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Checked Then
                        Teach(SenCNT).optNJKN = Val(txtSenPrin(SenCNT).Text)
                        Teach(SenCNT).opt1JKN = 0 '休憩不要はキャンセル
                    Else
                        Teach(SenCNT).optNJKN = (-1) * Val(txtSenPrin(SenCNT).Text)
                    End If
                Case 11 '禁則を空き時間とみなす
                    Teach(SenCNT).opt1JKin = chkSenPrn1(SenCNT).CheckState
                Case 12 '午前中に空き時間を作る
                    Teach(SenCNT).optGOZEN = chkSenPrn1(SenCNT).CheckState
                Case 13 '一日に同クラス２度授業しない
                    Teach(SenCNT).optONAJ = chkSenPrn1(SenCNT).CheckState
                Case 14 '同じクラスを連続させない
                    Teach(SenCNT).optTCLSRen = chkSenPrn1(SenCNT).CheckState
                Case 15 '違う学年を連続させない
                    Teach(SenCNT).optSameGakunen = chkSenPrn1(SenCNT).CheckState
                Case 16 '違う学校区分を連続させない
                    Teach(SenCNT).optSameSchoolREN = chkSenPrn1(SenCNT).CheckState
                Case 17 '一日に違う学校区分を行わない
                    Teach(SenCNT).optNoSameSchoolPDay = chkSenPrn1(SenCNT).CheckState

            End Select
        Next SenCNT
        ' Records that Teach now holds committed changes and clears the edit flag, so a repeat
        ' call with no new edits writes nothing.
        iSAVFLG = 1
        iCHGFLG = 0
        Call sfrmPaintALL()
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Reverses sSetOption. -(x &gt; 0) turns True (-1) into 1, which is Checked, and False into 0.
    ''' For example, optMAX -4 gives an unchecked box showing "4", disabled.
    ''' </summary>
    Private Sub sSetValue()
        Dim SenCNT As Short
        For SenCNT = 1 To CShort(gintTeach)
            '対象全教師選択可
            chkSenPrn1(SenCNT).Enabled = True
            Select Case gintTeaOptsel
                Case 0 '非常勤
                    txtSenPrin(SenCNT).Visible = False
                    'チェックありの時
                    If Teach(SenCNT).strZoku5 = "非常勤" Then
                        chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                Case 1 '連続可
                    txtSenPrin(SenCNT).Visible = False
                    chkSenPrn1(SenCNT).CheckState = Teach(SenCNT).optRENZOK
                Case 2 '休憩不要
                    txtSenPrin(SenCNT).Visible = False
                    chkSenPrn1(SenCNT).CheckState = Teach(SenCNT).opt1JKN
                Case 3 '一日の授業時間制限
                    txtSenPrin(SenCNT).Visible = True
                    chkSenPrn1(SenCNT).CheckState = -(Teach(SenCNT).optMAX > 0)
                    txtSenPrin(SenCNT).Text = System.Math.Abs(Teach(SenCNT).optMAX)
                    txtSenPrin(SenCNT).Enabled = (Teach(SenCNT).optMAX > 0)
                Case 4 '午前授業時間数
                    txtSenPrin(SenCNT).Visible = True
                    chkSenPrn1(SenCNT).CheckState = -(Teach(SenCNT).optMAXAM > 0)
                    txtSenPrin(SenCNT).Text = System.Math.Abs(Teach(SenCNT).optMAXAM)
                    txtSenPrin(SenCNT).Enabled = (Teach(SenCNT).optMAXAM > 0)
                Case 5 '午後授業時間数
                    txtSenPrin(SenCNT).Visible = True
                    chkSenPrn1(SenCNT).CheckState = -(Teach(SenCNT).optMAXPM > 0)
                    txtSenPrin(SenCNT).Text = System.Math.Abs(Teach(SenCNT).optMAXPM)
                    txtSenPrin(SenCNT).Enabled = (Teach(SenCNT).optMAXPM > 0)
                Case 6 '拘束時間
                    txtSenPrin(SenCNT).Visible = True
                    chkSenPrn1(SenCNT).CheckState = -(Teach(SenCNT).optMAXKousoku > 0)
                    txtSenPrin(SenCNT).Text = System.Math.Abs(Teach(SenCNT).optMAXKousoku)
                    txtSenPrin(SenCNT).Enabled = (Teach(SenCNT).optMAXKousoku > 0)
                Case 7 '拘束に昼休みを１コマとしてカウントする
                    txtSenPrin(SenCNT).Visible = False
                    ' Any positive value counts as checked here, although sSetOption writes only
                    ' the CheckState value.
                    If Teach(SenCNT).optMAXKousokuHiruyasumi > 0 Then
                        chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If

                Case 8 '連続可能コマ数
                    txtSenPrin(SenCNT).Visible = True
                    chkSenPrn1(SenCNT).CheckState = -(Teach(SenCNT).optRENs > 0)
                    txtSenPrin(SenCNT).Text = System.Math.Abs(Teach(SenCNT).optRENs)
                    txtSenPrin(SenCNT).Enabled = (Teach(SenCNT).optRENs > 0)
                Case 9 '連続コマは昼休みで切る
                    txtSenPrin(SenCNT).Visible = False
                    If Teach(SenCNT).optRENBRK = 0 Then
                        chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkSenPrn1(SenCNT).CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                Case 10 '一日に開けるコマ数
                    txtSenPrin(SenCNT).Visible = True
                    chkSenPrn1(SenCNT).CheckState = -(Teach(SenCNT).optNJKN > 0)
                    txtSenPrin(SenCNT).Text = System.Math.Abs(Teach(SenCNT).optNJKN)
                    txtSenPrin(SenCNT).Enabled = (Teach(SenCNT).optNJKN > 0)
                Case 11 '禁則を空き時間とみなす
                    txtSenPrin(SenCNT).Visible = False
                    chkSenPrn1(SenCNT).CheckState = Teach(SenCNT).opt1JKin
                Case 12 '午前中に空き時間を作る
                    txtSenPrin(SenCNT).Visible = False
                    chkSenPrn1(SenCNT).CheckState = Teach(SenCNT).optGOZEN
                Case 13 '一日に同クラス２度授業しない
                    txtSenPrin(SenCNT).Visible = False
                    chkSenPrn1(SenCNT).CheckState = Teach(SenCNT).optONAJ
                Case 14 '同じクラスを連続させない
                    txtSenPrin(SenCNT).Visible = False
                    chkSenPrn1(SenCNT).CheckState = Teach(SenCNT).optTCLSRen
                Case 15 '違う学年を連続させない
                    txtSenPrin(SenCNT).Visible = False
                    chkSenPrn1(SenCNT).CheckState = Teach(SenCNT).optSameGakunen
                Case 16 '違う学校区分を連続させない
                    txtSenPrin(SenCNT).Visible = False
                    chkSenPrn1(SenCNT).CheckState = Teach(SenCNT).optSameSchoolREN
                Case 17 '一日に違う学校区分を行わない
                    txtSenPrin(SenCNT).Visible = False
                    chkSenPrn1(SenCNT).CheckState = Teach(SenCNT).optNoSameSchoolPDay
            End Select
        Next SenCNT
        ' Once the handlers are attached, the CheckState and Text assignments above set iCHGFLG,
        ' so it is cleared here to leave freshly loaded values counted as unedited.
        iCHGFLG = 0
    End Sub
    Private Sub sSetCaption()
        ' Each case sets the window title, the label explaining what a check means, and the
        ' captions of the back (Command2) and forward (Command3) buttons. These must stay in step
        ' with the numbering in sSetOption and sSetValue when options are added or reordered.
        Select Case gintTeaOptsel
            Case 0 '非常勤
                Text = "先生個別オプション「非常勤」の一括変更"
                Label1.Text = "チェックありで非常勤"
                Command2.Text = "「個別に違う学校区分のクラスの授業を連続させない」へ"
                Command3.Text = "「連続可」へ"
            Case 1 '連続可
                Text = "先生個別オプション「連続可」の一括変更"
                Label1.Text = "チェックありで連続可"
                Command2.Text = "「非常勤」へ"
                Command3.Text = "「休憩不要」へ"
            Case 2 '休憩不要
                Text = "先生個別オプション「休憩不要」の一括変更"
                Label1.Text = "チェックありで休憩不要"
                Command2.Text = "「連続可」へ"
                Command3.Text = "「個別に一日の授業時間を制限する」へ"
            Case 3 '一日の授業時間制限
                Text = "先生個別オプション「個別に一日の授業時間を制限する」の一括変更"
                Label1.Text = "チェックありで一日の授業時間を制限する、Ｎ時間"
                Command2.Text = "「休憩不要」へ"
                Command3.Text = "「個別に午前の授業時間を制限する」へ"
            Case 4 '午前授業時間数
                Text = "先生個別オプション「個別に午前の授業時間を制限する」の一括変更"
                Label1.Text = "チェックありで午前の授業時間を制限する、Ｎ時間"
                Command2.Text = "「個別に一日の授業時間を制限する」へ"
                Command3.Text = "「個別に午後の授業時間を制限する」へ"
            Case 5 '午後授業時間数
                Text = "先生個別オプション「個別に午後の授業時間を制限する」の一括変更"
                Label1.Text = "チェックありで午後の授業時間を制限する、Ｎ時間"
                Command2.Text = "「個別に午前の授業時間を制限する」へ"
                Command3.Text = "「個別に一日の拘束時間を制限する」へ"
            Case 6 '拘束時間
                Text = "先生個別オプション「個別に一日の拘束時間を制限する」の一括変更"
                Label1.Text = "チェックありで一日の拘束時間を制限する、Ｎ時間"
                Command2.Text = "「個別に午後の授業時間を制限する」へ"
                Command3.Text = "「個別に昼休みを１時間分としてカウントする」へ"
            Case 7 '拘束に昼休みを１コマとしてカウントする
                Text = "先生個別オプション「個別に昼休みを１時間分としてカウントする」の一括変更"
                Label1.Text = "チェックありで昼休みを１時間分としてカウントする"
                Command2.Text = "「個別に一日の拘束時間を制限する」へ"
                Command3.Text = "「個別に授業の連続を制限する」へ"
            Case 8 '連続可能コマ数
                Text = "先生個別オプション「個別に授業の連続を制限する」の一括変更"
                Label1.Text = "チェックありで授業の連続を制限する、Ｎ時間"
                Command2.Text = "「個別に昼休みを１時間分としてカウントする」へ"
                Command3.Text = "「個別に連続のカウントは昼休みで区切る」へ"
            Case 9 '連続コマは昼休みで切る
                Text = "先生個別オプション「個別に連続のカウントは昼休みで区切る」の一括変更"
                Label1.Text = "チェックありで連続のカウントは昼休みで区切る"
                Command2.Text = "「個別に授業の連続を制限する」へ"
                Command3.Text = "「個別に一日に最低Ｎ時間は空ける」へ"
            Case 10 '一日に開けるコマ数
                Text = "先生個別オプション「個別に一日に最低Ｎ時間は空ける」の一括変更"
                Label1.Text = "チェックありで一日に最低Ｎ時間は空ける"
                Command2.Text = "「個別に連続のカウントは昼休みで区切る」へ"
                Command3.Text = "「個別に先生禁制を空き時間とみなす」へ"
            Case 11 '禁則を空き時間とみなす
                Text = "先生個別オプション「個別に先生禁制を空き時間とみなす」の一括変更"
                Label1.Text = "チェックありで先生禁制を空き時間とみなす"
                Command2.Text = "「個別に一日に最低Ｎ時間は空ける」へ"
                Command3.Text = "「個別に午前中に空き時間を確保する」へ"
            Case 12 '午前中に空き時間を作る
                Text = "先生個別オプション「個別に午前中に空き時間を確保する」の一括変更"
                Label1.Text = "チェックありで午前中に空き時間を確保する"
                Command2.Text = "「個別に先生禁制を空き時間とみなす」へ"
                Command3.Text = "「≪非推奨≫個別に一日に同じクラスで２度授業しない」へ"
            Case 13 '一日に同クラス２度授業しない
                Text = "先生個別オプション「≪非推奨≫個別に一日に同じクラスで２度授業しない」の一括変更"
                Label1.Text = "チェックありで一日に同クラスで２度授業しない"
                Command2.Text = "「個別に午前中に空き時間を確保する」へ"
                Command3.Text = "「個別に同じクラスの授業を連続させない」へ"
            Case 14 '同じクラスを連続させない
                Text = "先生個別オプション「個別に同じクラスの授業を連続させない」の一括変更"
                Label1.Text = "チェックありで同じクラスの授業を連続させない"
                Command2.Text = "「≪非推奨≫個別に一日に同じクラスで２度授業しない」へ"
                Command3.Text = "「個別に違う学年のクラスの授業を連続させない」へ"
            Case 15 '違う学年を連続させない
                Text = "先生個別オプション「個別に違う学年のクラスの授業を連続させない」の一括変更"
                Label1.Text = "チェックありで違う学年のクラスの授業を連続させない"
                Command2.Text = "「個別に同じクラスの授業を連続させない」へ"
                Command3.Text = "「個別に違う学校区分のクラスの授業を連続させない」へ"
            Case 16 '違う学校区分を連続させない
                Text = "先生個別オプション「個別に違う学校区分のクラスの授業を連続させない」の一括変更"
                Label1.Text = "チェックありで違う学校区分のクラスの授業を連続させない"
                Command2.Text = "「個別に違う学年のクラスの授業を連続させない」へ"
                Command3.Text = "「個別に一日に違う学校区分のクラスの授業を行わない」へ"
            Case 17 '一日に違う学校区分を行わない
                Text = "先生個別オプション「個別に一日に違う学校区分のクラスの授業を行わない」の一括変更"
                Label1.Text = "チェックありで一日に違う学校区分のクラスの授業を行わない"
                Command2.Text = "「個別に違う学校区分のクラスの授業を連続させない」へ"
                Command3.Text = "「非常勤」へ"
        End Select
    End Sub

    Private Sub frmTeachOPTSet_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes every element of both arrays, including the slot-0 templates. Once the form is
        ' disposed, Instance builds a new form on the next request.
        Array.ForEach(Of System.Windows.Forms.CheckBox)(chkSenPrn1, Sub(cbox) cbox.Dispose())
        Array.ForEach(Of REMOVEcrlfTextBox)(txtSenPrin, Sub(tbox) tbox.Dispose())
    End Sub

End Class
