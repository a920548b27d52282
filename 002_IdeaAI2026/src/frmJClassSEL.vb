' Lets the user pick the classes a new lesson is registered for and put them in order, then on
' completion creates one lesson record for each teacher, lesson and class pairing. Each class has
' a generated check box and an order text box. Checking a class appends it to the order,
' unchecking removes it and closes the gap, and typing a number moves it while the other classes
' shift. After each change sworkSet copies the ordered selection into prin.WKintPrnOptClass, and
' subLblTeach redraws the teacher, lesson and room summary. Closing through the done button builds
' the JUGYO entries; any other close only re-enables the main window and repaints the lesson grid.
Option Strict Off
Option Explicit On


Partial Public Class frmJClassSEL
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' closetype is 1 for complete and 2 for cancel (the default).
    ''' </summary>
    Dim closetype As Integer = 2

    Dim WidthMax As Integer
    ''' <summary>
    ''' Largest unit count (MainAndSub.gintKTANI) among the chosen lessons, as found by subLblTeach.
    ''' It only grows, and Load uses it to enable the two- and three-unit grouping options.
    ''' </summary>
    Dim MaxLtime As Integer
    ''' <summary>
    ''' Set to 1 by subLblTeach once any lesson's unit count differs from MaxLtime.
    ''' </summary>
    Dim fMaxLtime As Integer
    ''' <summary>
    ''' 1-based page of check boxes now shown; page p shows classes (p-1)*PagePer+1 through
    ''' p*PagePer.
    ''' </summary>
    Dim PageNow As Integer
    Dim PageLow As Integer
    Dim PageMax As Integer
    Dim PagePer As Integer
    Dim teaRes As Integer

    ''' <summary>
    ''' Highest order number held by a checked class. A newly checked class takes the next number,
    ''' and a removal lowers this to the highest number that remains.
    ''' </summary>
    Dim intTjunMax As Integer

    Dim kaigiCC As Integer
    Dim kaigiRR As Integer

    Private Shared _instance As frmJClassSEL
    ''' <summary>
    ''' Returns the single form, creating a new one when none exists yet or the last one was
    ''' disposed after closing.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmJClassSEL
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmJClassSEL
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Writes "teacher(lesson:room)" pairs into LblTeach, pairing teacher n with lesson n and room
    ''' n, and the last teacher takes every lesson left over. It also raises MaxLtime to the largest
    ''' unit count among those lessons. For teachers T1,T2, lessons L1,L2,L3 and one room R1 the
    ''' text is " T1(L1:R1)、T2(L2:R1、L3:R1)".
    ''' </summary>
    Private Sub subLblTeach()
        Dim mm As Integer
        Dim m1 As Integer
        Dim LL As String
        Dim gName As String
        m1 = 1
        LblTeach.Text = " "
        LL = ""
        For mm = 1 To prin.WKintPrnOptTeach(0).iNum
            ' LL only changes while rooms remain, so teachers beyond the room list reuse the last
            ' room shown.
            If mm <= prin.WKintPrnOptRoom(0).iNum Then LL = ":" & Trim(Define.Room(prin.WKintPrnOptRoom(mm).iNum).strName)
            If mm <> prin.WKintPrnOptTeach(0).iNum Then
                LblTeach.Text = LblTeach.Text & Trim(Define.Teach(prin.WKintPrnOptTeach(mm).iNum).strName) & "(" & Trim(Define.Lesson(prin.WKintPrnOptLesson(m1).iNum).strName) & LL & ")"
                LblTeach.Text = LblTeach.Text & "、"
            Else
                ' More lessons remain than teachers, so they are all listed under this last
                ' teacher.
                If m1 < prin.WKintPrnOptLesson(0).iNum Then
                    LblTeach.Text = LblTeach.Text & Trim(Define.Teach(prin.WKintPrnOptTeach(mm).iNum).strName) & "("
                    For m1 = mm To prin.WKintPrnOptLesson(0).iNum
                        If MaxLtime <> MainAndSub.gintKTANI(prin.WKintPrnOptLesson(m1).iNum) Then
                            fMaxLtime = 1
                            If MaxLtime < MainAndSub.gintKTANI(prin.WKintPrnOptLesson(m1).iNum) Then MaxLtime = MainAndSub.gintKTANI(prin.WKintPrnOptLesson(m1).iNum)
                        End If
                        LblTeach.Text = LblTeach.Text & Trim(Define.Lesson(prin.WKintPrnOptLesson(m1).iNum).strName)
                        If m1 < prin.WKintPrnOptLesson(0).iNum Then
                            LblTeach.Text = LblTeach.Text & LL & "、"
                        End If
                    Next
                    LblTeach.Text = LblTeach.Text & LL & ")"
                Else
                    LblTeach.Text = LblTeach.Text & Trim(Define.Teach(prin.WKintPrnOptTeach(mm).iNum).strName) & "(" & Trim(Define.Lesson(prin.WKintPrnOptLesson(m1).iNum).strName) & LL & ")"
                End If
            End If
            If MaxLtime <> MainAndSub.gintKTANI(prin.WKintPrnOptLesson(m1).iNum) Then
                fMaxLtime = 1
                If MaxLtime < MainAndSub.gintKTANI(prin.WKintPrnOptLesson(m1).iNum) Then MaxLtime = MainAndSub.gintKTANI(prin.WKintPrnOptLesson(m1).iNum)
            End If
            ' m1 stops at the last lesson, so extra teachers repeat that lesson.
            If m1 < prin.WKintPrnOptLesson(0).iNum Then m1 = m1 + 1
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds prin.WKintPrnOptClass in order: slot n gets a copy of the class whose iJUN is n,
    ''' with iNum set to that class's index, for n up to intTjunMax but at most 32. Slot 0 holds the
    ''' count. For example, if classes 3, 5 and 8 have iJUN 2, 1 and 3, the slots hold classes 5, 3
    ''' and 8.
    ''' </summary>
    Private Sub sworkSet()

        ReDim prin.WKintPrnOptClass(Define.gintClass + 1)
        Dim jMax As Integer = intTjunMax
        If jMax > 32 Then jMax = 32
        For mm As Integer = 1 To Define.gintClass
            If mm <= jMax Then
                For m As Integer = 1 To Define.gintClass
                    If prin.gintSenClass(m).iJUN = mm Then
                        prin.WKintPrnOptClass(mm) = prin.gintSenClass(m).Clones
                        prin.WKintPrnOptClass(mm).iNum = m
                        Exit For
                    End If
                Next m
            Else
                prin.WKintPrnOptClass(mm).FLG = 0
                prin.WKintPrnOptClass(mm).iNum = 0
            End If
        Next mm
        ' Define.intTjunMaxMAX keeps the largest ordered-class count any selection has reached.
        If jMax > Define.intTjunMaxMAX Then Define.intTjunMaxMAX = jMax
        prin.WKintPrnOptClass(0).iNum = jMax

    End Sub
    ''' <summary>
    ''' Moves class iTD to the order typed in its text box and shifts the checked classes between
    ''' the old and new positions. If A,B,C,D hold 1,2,3,4 and D is set to 2, then B becomes 3, C
    ''' becomes 4 and D becomes 2. Moving a class to a higher number shifts the classes in between
    ''' down by one instead.
    ''' </summary>
    Private Sub gintSenClassR(iTD As Integer)
        Dim i As Integer
        Dim fr As Integer
        Dim to_Renamed As Integer
        If prin.gintSenClass(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
            fr = CInt(Val(txtSenPrin(iTD).Text))
            to_Renamed = prin.gintSenClass(iTD).iJUN
            For i = 1 To Define.gintClass
                If prin.gintSenClass(i).FLG = 1 Then
                    If prin.gintSenClass(i).iJUN >= fr And prin.gintSenClass(i).iJUN < to_Renamed Then
                        prin.gintSenClass(i).iJUN = prin.gintSenClass(i).iJUN + 1
                        txtSenPrin(i).Text = prin.gintSenClass(i).iJUN
                    End If
                End If
            Next i
            prin.gintSenClass(iTD).iJUN = fr
        ElseIf prin.gintSenClass(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            fr = prin.gintSenClass(iTD).iJUN
            to_Renamed = CInt(Val(txtSenPrin(iTD).Text))
            For i = 1 To Define.gintClass
                If prin.gintSenClass(i).FLG = 1 Then
                    If prin.gintSenClass(i).iJUN > fr And prin.gintSenClass(i).iJUN <= to_Renamed Then
                        prin.gintSenClass(i).iJUN = prin.gintSenClass(i).iJUN - 1
                        txtSenPrin(i).Text = prin.gintSenClass(i).iJUN
                    End If
                End If
            Next i
            prin.gintSenClass(iTD).iJUN = to_Renamed
        End If
    End Sub
    ''' <summary>
    ''' Takes class iTD out of the order and lowers by one every order number at or above the number
    ''' it held, so the sequence stays gapless. intTjunMax becomes the highest number left. Text
    ''' boxes of classes left without a number are cleared.
    ''' </summary>
    Private Sub gintSenClassD(iTD As Integer)
        Dim i As Integer
        Dim todel As Integer
        todel = prin.gintSenClass(iTD).iJUN
        prin.gintSenClass(iTD).iJUN = 0
        prin.gintSenClass(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""
        Dim st As Integer = 0
        For i = 1 To Define.gintClass
            If todel <= prin.gintSenClass(i).iJUN Then prin.gintSenClass(i).iJUN = prin.gintSenClass(i).iJUN - 1
            If prin.gintSenClass(i).iJUN > st Then st = prin.gintSenClass(i).iJUN
            If prin.gintSenClass(i).iJUN > 0 Then
                txtSenPrin(i).Text = prin.gintSenClass(i).iJUN
            Else
                txtSenPrin(i).Text = ""
            End If
        Next i
        intTjunMax = st
    End Sub
    ''' <summary>
    ''' Shared handler for the generated check boxes; Tag holds the class index. Checking keeps an
    ''' order number the class already has, or else appends it as intTjunMax+1. Unchecking removes
    ''' it from the order. The work list and summary are rebuilt afterwards.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        ' Index 0 is the designer template control, which is not tied to any class.
        If Index = 0 Then Exit Sub

        If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
            prin.gintSenClass(Index).FLG = 1
            If prin.gintSenClass(Index).iJUN > 0 Then
                txtSenPrin(Index).Text = prin.gintSenClass(Index).iJUN
            Else
                intTjunMax = intTjunMax + 1
                prin.gintSenClass(Index).iJUN = intTjunMax
                txtSenPrin(Index).Text = prin.gintSenClass(Index).iJUN
            End If
        Else
            gintSenClassD(Index)
        End If

        sworkSet()
        subLblTeach()

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Checks every class whose strZoku1 matches the grade picked in Combo2, once the user confirms
    ''' with OK.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        ' Load disables the combo while filling it, so setting SelectedIndex there does not
        ' prompt.
        If Combo2.Enabled = True Then
            Dim mm As Integer
            Dim SS As Integer = 2
            ' Items 0 and 1 are not grades; item 1 is the "学年指定" prompt that Load inserts.
            If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
                Select Case MessageBox.Show(mdi2020.Instance, FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを追加します", "学年指定", MessageBoxButtons.OKCancel)
                    Case Windows.Forms.DialogResult.OK
                        SS = 0
                        For i As Integer = 1 To Define.gintClass
                            If Trim(Define.Class_Renamed(i).strZoku1) = Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
                                chkSenPrn1(i).CheckState = System.Windows.Forms.CheckState.Checked
                                SS = 1
                            End If
                        Next i
                    Case Windows.Forms.DialogResult.Cancel
                End Select
            End If
            ' SS stays 2 when nothing was asked or the user chose Cancel; it is 0 only when OK
            ' found no class with that grade.
            If SS = 0 Then MessageBox.Show(mdi2020.Instance, "指定された学年の属性を持つクラスが見つかりませんでした。クラスの詳細設定で学年の指定を確認してください", "学年指定", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        MainAndSub.subHELPOpen("html/05045m9e.htm")
    End Sub

    ''' <summary>
    ''' Button index comes from Tag: 0 done, 1 cancel, 2 check all, 3 uncheck all, 4 next page.
    ''' </summary>
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_5.Click, _comSenPrn1_4.Click, _comSenPrn1_3.Click, _comSenPrn1_2.Click, _comSenPrn1_1.Click, _comSenPrn1_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)
        Dim CNT As Integer
        Dim mm As Integer
        Dim i As Integer
        Select Case Index
            Case 0              '完了
                CNT = 0
                For mm = 1 To Define.gintClass
                    If chkSenPrn1(mm).CheckState = System.Windows.Forms.CheckState.Checked Then CNT = CNT + 1
                Next mm
                If CNT = 0 Then
                    MessageBox.Show(mdi2020.Instance, "何も選択されていません。対象のチェックボックスをクリックして選択してください。", "対象を選択してください")
                    Exit Sub
                End If

                ' 32 matches the cap that sworkSet and FormClosing put on the ordered list.
                If CNT > 32 Then
                    MessageBox.Show(mdi2020.Instance, "選択されているクラスの数が多すぎます。一度の授業登録は３０以下を目安にして登録してください。", "対象を選択してください")
                    Exit Sub
                End If
                ' closetype 1 tells FormClosing to create the lesson records.
                closetype = 1
                Me.Close()
            Case 1
                Select Case MessageBox.Show(mdi2020.Instance, "授業の登録をキャンセルしますか", "授業の新規登録", MessageBoxButtons.YesNo)
                    Case Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.Yes
                        closetype = 2
                        Me.Close()
                    Case Windows.Forms.DialogResult.Cancel, Windows.Forms.DialogResult.No
                        ' Load takes the designer's DialogResult Cancel off this button, so the
                        ' form stays open.
                        closetype = 2
                End Select

            Case 2
                For mm = 1 To Define.gintClass
                    chkSenPrn1(mm).CheckState = System.Windows.Forms.CheckState.Checked
                Next mm
            Case 3
                For mm = 1 To Define.gintClass
                    chkSenPrn1(mm).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next mm
            Case 4
                ' Hides the current page and shows the next one. With PagePer 60 and PageNow 1,
                ' classes 1 to 60 are hidden and 61 to 120 shown.
                For mm = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If mm > Define.gintClass Then
                        Exit For
                    End If
                    chkSenPrn1(mm).Visible = False
                    txtSenPrin(mm).Visible = False
                Next mm
                PageNow = PageNow + 1
                ' Moving past the last page wraps back to page 1.
                If PageMax < PageNow Then PageNow = 1
                For mm = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If mm > Define.gintClass Then
                        Exit For
                    End If
                    chkSenPrn1(mm).Visible = True
                    txtSenPrin(mm).Visible = True
                Next mm
                System.Windows.Forms.Application.DoEvents()
        End Select

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Creates one check box and one text box per class, clears all selection state, lays the
    ''' controls out, and then pre-checks the classes whose names match the chosen rooms.
    ''' </summary>
    Private Sub frmJClassSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load

        Dim m As Integer
        Dim mm As Integer
        Dim ss As String
        Dim rClient As System.Drawing.Rectangle
        Dim IsContained As Boolean

        ' Under Mono a button with a DialogResult closes the dialog before its Click handler has asked; the handler closes it itself.
        _comSenPrn1_1.DialogResult = System.Windows.Forms.DialogResult.None
        rClient = mdi2020.DesktopBounds
        IsContained = rClient.Contains(Me.Location)
        ' The form is centred on its parent only when its saved location lies outside the main
        ' window.
        If IsContained = False Then
            Me.CenterToParent()
        End If

        ReDim Option2(2)
        Option2(0) = _Option2_0
        Option2(1) = _Option2_1
        Option2(2) = _Option2_2

        ' Empty arrays are resized and filled by CntMake with Define.gintClass controls each; the
        ' designer controls then take slot 0.
        ReDim chkSenPrn1(-1)
        ReDim comSenPrn1(5)
        comSenPrn1(0) = _comSenPrn1_0
        comSenPrn1(1) = _comSenPrn1_1
        comSenPrn1(2) = _comSenPrn1_2
        comSenPrn1(3) = _comSenPrn1_3
        comSenPrn1(4) = _comSenPrn1_4
        comSenPrn1(5) = _comSenPrn1_5

        ReDim txtSenPrin(-1)

        CntMake.CheckBoxARM(chkSenPrn1, Define.gintClass)
        CntMake.TextBoxARM(txtSenPrin, Define.gintClass)

        chkSenPrn1(0) = _chkSenPrn1_0 : txtSenPrin(0) = _txtSenPrin_0

        'チェックボックス関係設定初期化
        intTjunMax = 0

        ' Selection and work arrays start empty for each opening, so earlier picks do not carry
        ' over.
        ReDim prin.gintSenClass(Define.gintClass + 1)
        ReDim prin.WKintPrnOptClass(Define.gintClass + 1)
        prin.gintSenClass(0).iNum = 0
        prin.WKintPrnOptClass(0).iNum = 0

        comSenPrn1(5).Visible = False
        Combo2.Enabled = False
        Call MainAndSub.sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True

        'OK押下後にクラス指定する機能を受けて
        '表示印刷に他の×押しても新規追加画面が表示されるように修正
        Select Case prin.gintPrnBANGO
            Case 4, 1
            Case 7
            Case 41
                '新規追加にもヘルプボタンを表示するため
                Command1.Left = 360
                comSenPrn1(5).Visible = True

            Case Else
        End Select

        PageNow = 1
        ' DialogDesign sizes the form and pages the check boxes, calling frmJClassSELchkbox to
        ' place and fill each control.
        DialogDesigner.DialogDesign(Me, 554, 500, 500, 800, chkSenPrn1, _comSenPrn1_4, 10, Define.gintClass, New Task(AddressOf frmJClassSELchkbox), PageLow, 20, PagePer, PageMax, WidthMax, PageNow, True)

        LblTeach.Text = " " : subLblTeach()

        ' Grouping units two or three at a time is only offered when some lesson has at least that
        ' many units.
        If MaxLtime >= 2 Then Option2(1).Enabled = True
        If MaxLtime >= 3 Then Option2(2).Enabled = True

        ' Reset again so that the pre-checking below numbers classes from 1.
        intTjunMax = 0
        CntMake.ReduceTextLength(chkSenPrn1, 16)
        Me.Controls.AddRange(chkSenPrn1)
        Me.Controls.AddRange(txtSenPrin)
        ' Handlers are attached before the room pre-check, so each check below fires
        ' CheckStateChanged and receives an order number.
        Handlers.ControlCheckStateChanged(chkSenPrn1, AddressOf chkSenPrn1_CheckStateChanged)
        Handlers.ControlLeave(txtSenPrin, AddressOf txtSenPrin_Leave)
        Handlers.ControlEnter(txtSenPrin, AddressOf txtSenPrin_Enter)
        Handlers.ControlKeyPress(txtSenPrin, AddressOf txtSenPrin_KeyPress)

        ' A class whose name equals a chosen room's name is checked, in room order.
        If prin.WKintPrnOptRoom(0).iNum > 0 Then
            For m = 1 To prin.WKintPrnOptRoom(0).iNum
                ss = Trim(Define.Room(prin.WKintPrnOptRoom(m).iNum).strName)
                For mm = 1 To Define.gintClass
                    If ss = Trim(Define.Class_Renamed(mm).strName) Then
                        chkSenPrn1(mm).CheckState = System.Windows.Forms.CheckState.Checked
                        Exit For
                    End If
                Next mm
            Next m
        End If

    End Sub
    ''' <summary>
    ''' Places, labels and colours every class check box and its order box, and syncs FLG and iJUN
    ''' for each class.
    ''' </summary>
    Private Sub frmJClassSELchkbox()
        Dim mm As Integer
        For mm = 1 To Define.gintClass
            If Define.gintCColorFlg = 0 Then
                chkSenPrn1(mm).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn1(mm).ForeColor = System.Drawing.ColorTranslator.FromOle(Define.Class_Renamed(mm).lngColor)
            End If

            'リサイズ
            chkSenPrn1(mm).Top = 15 / 225 * ((((mm - 1) Mod PagePer) Mod 20 + 1) * 250 + 1500) / Define.GSngSysFntHRatio
            chkSenPrn1(mm).Left = 15 / 225 * ((Int(((mm - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / Define.GSngSysFntHRatio
            chkSenPrn1(mm).Text = Trim(Define.Class_Renamed(mm).strName)
            chkSenPrn1(mm).Visible = ((Int((mm - 1) / PagePer)) + 1 = PageNow)
            chkSenPrn1(mm).TabIndex = mm
            chkSenPrn1(mm).Height = 13

            ' Names of six or more characters get a tooltip and a font 2 points smaller, and names
            ' of nine or more lose another 1.5 points.
            If Len(Trim(Define.Class_Renamed(mm).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn1(mm), Trim(Define.Class_Renamed(mm).strName))
                chkSenPrn1(mm).Font = FandS.NFontSize(chkSenPrn1(mm).Font, chkSenPrn1(mm).Font.SizeInPoints - 2)
                If Len(Trim(Define.Class_Renamed(mm).strName)) >= 9 Then
                    chkSenPrn1(mm).Font = FandS.NFontSize(chkSenPrn1(mm).Font, chkSenPrn1(mm).Font.SizeInPoints - 1.5)
                End If
            End If

            txtSenPrin(mm).Width = txtSenPrin(0).Width
            txtSenPrin(mm).Top = 15 / 225 * ((((mm - 1) Mod PagePer) Mod 20 + 1) * 250 + 1500) / Define.GSngSysFntHRatio
            ' The order box sits just left of its check box.
            txtSenPrin(mm).Left = chkSenPrn1(mm).Left - (txtSenPrin(mm).Width)
            txtSenPrin(mm).Visible = ((Int((mm - 1) / PagePer)) + 1 = PageNow)
            txtSenPrin(mm).TabIndex = mm
            txtSenPrin(mm).Height = 13
            ' An order number outside 1 to Define.gintClass is dropped, and the class counts as
            ' unchecked.
            If prin.gintSenClass(mm).iJUN > 0 And prin.gintSenClass(mm).iJUN <= Define.gintClass Then
                txtSenPrin(mm).Text = prin.gintSenClass(mm).iJUN
                prin.gintSenClass(mm).FLG = 1
            Else
                prin.gintSenClass(mm).iJUN = 0
                prin.gintSenClass(mm).FLG = 0
                txtSenPrin(mm).Text = ""
            End If

            ' FLG 0 or 1 maps directly to Unchecked or Checked.
            chkSenPrn1(mm).CheckState = prin.gintSenClass(mm).FLG
        Next mm
    End Sub
    ''' <summary>
    ''' Copies the check states into FLG. On cancel it only restores the main window. On done it
    ''' turns the ordered classes, teachers and lessons into new JUGYO records and refreshes the
    ''' lesson grid.
    ''' </summary>
    Private Sub frmJClassSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim mm As Integer
        Dim m As Integer
        Dim mk As Integer
        Dim mr As Integer
        Dim ml As Integer
        Dim mt As Integer
        Dim iSS As Integer
        Dim mR1 As Integer
        Dim mL1 As Integer
        Dim mT1 As Integer
        Dim mL2 As Integer
        Dim mT2 As Integer
        Dim CNT As Integer = 0
        Dim iSEN As Integer
        Dim WIth1 As Object
        Dim iitem As Integer
        Dim ii As Integer
        Dim kaigiHAN() As Integer
        Dim ss As String
        Dim mS As Integer
        Dim i As Integer

        Dim yCNT As Integer
        Dim yNO As Integer

        For mm = 1 To Define.gintClass
            If chkSenPrn1(mm).CheckState = System.Windows.Forms.CheckState.Checked Then prin.gintSenClass(mm).FLG = 1 : CNT = CNT + 1 Else prin.gintSenClass(mm).FLG = 0
        Next mm

        ' Cancel is the default, so closing with the window's close box also lands here.
        If closetype = 2 Then
            mdi2020.Instance.Enabled = True
            frmJyugyo.Instance.grdJyu_ALL()
            frmJyugyo.Instance.frmJyugyo_Paint(frmJyugyo.Instance, True)
            Exit Sub
        End If

        ' Closing is blocked while no class is checked.
        If CNT = 0 Then
            MessageBox.Show(mdi2020.Instance, "何も選択されていません。対象のチェックボックスをクリックして選択してください。", "対象を選択してください")
            eventArgs.Cancel = True
            Exit Sub
        End If

        ReDim prin.WKintPrnOptClass(Define.gintClass + 1)

        ' Same ordered list as sworkSet, except that intTjunMax itself is clamped to 32 here.
        If intTjunMax > 32 Then intTjunMax = 32
        For mm = 1 To Define.gintClass
            If mm <= intTjunMax Then
                For m = 1 To Define.gintClass
                    If prin.gintSenClass(m).iJUN = mm Then
                        prin.WKintPrnOptClass(mm) = prin.gintSenClass(m).Clones
                        prin.WKintPrnOptClass(mm).iNum = m
                        Exit For
                    End If
                Next m
            Else
                prin.WKintPrnOptClass(mm).FLG = 0
                prin.WKintPrnOptClass(mm).iNum = 0
            End If
        Next mm
        If intTjunMax > Define.intTjunMaxMAX Then Define.intTjunMaxMAX = intTjunMax
        prin.WKintPrnOptClass(0).iNum = intTjunMax

        ' TTT is the unit group size chosen in Option2: 1, 2 or 3.
        Dim TTT As Integer
        TTT = 1
        If Option2(1).Checked = True Then
            TTT = 2
        ElseIf Option2(2).Checked = True Then
            TTT = 3
        End If
        Dim ioo As Integer

        ioo = prin.WKintPrnOptTeach(0).iNum * prin.WKintPrnOptClass(0).iNum
        TesuCNT += 1
        ItteCount += 1
        Define.gintUpdateFlg = 1
        Define.JUGYO(0).strName = ""
        Define.JUGYO(0).strName1 = ""
        Define.JUGYO(0).strName2 = ""
        Define.gintUpdateFlg = 1
        ' One pass per teacher or lesson, whichever list is longer.
        iSS = prin.WKintPrnOptTeach(0).iNum
        If iSS < prin.WKintPrnOptLesson(0).iNum Then iSS = prin.WKintPrnOptLesson(0).iNum
        ' The user is asked how to split the classes only when several teachers share one lesson
        ' over several classes.
        If prin.WKintPrnOptTeach(0).iNum > 1 And prin.WKintPrnOptLesson(0).iNum = 1 And prin.WKintPrnOptClass(0).iNum > 1 Then
            ss = FandS.InhInputBox("先生のクラス分担数をカンマで区切って指定してください。（例 3,3,4)", "受け持ち数の指定", "", -1, -1)
            ss = StrConv(Trim(ss), vbNarrow, &H411)
            If ss = "" Then
                ' No answer means a single group holding every class; kaigiHAN(0) is the group
                ' count and kaigiHAN(1..) are the group sizes.
                ReDim kaigiHAN(2)
                kaigiHAN(1) = prin.WKintPrnOptClass(0).iNum : kaigiHAN(0) = 1
            Else
                Dim sArray() As String
                Dim iTOTAL As Integer
                ' "3,3,4" gives kaigiHAN(1..3) = 3,3,4 and a total of 10. With 12 classes a fourth
                ' group of 2 is added and kaigiHAN(0) becomes 4.
                sArray = Split(ss, ",", 40, CompareMethod.Text)

                mm = UBound(sArray)
                ReDim kaigiHAN(mm + 2)
                iTOTAL = 0
                For m = 0 To mm
                    ' An empty first or last item becomes 99, and an empty middle item copies the
                    ' one before it, so "2,,3" reads as 2,2,3.
                    If sArray(m) = "" Then
                        If m = mm Or m = 0 Then
                            sArray(m) = "99"
                        Else
                            sArray(m) = sArray(m - 1)
                        End If
                    End If
                    kaigiHAN(m + 1) = Val(sArray(m))
                    iTOTAL = iTOTAL + kaigiHAN(m + 1)
                Next
                If iTOTAL < prin.WKintPrnOptClass(0).iNum Then
                    mm = mm + 1
                    kaigiHAN(mm + 1) = prin.WKintPrnOptClass(0).iNum - iTOTAL
                End If
                kaigiHAN(0) = mm + 1
            End If
        Else
            ReDim kaigiHAN(2)
            kaigiHAN(1) = prin.WKintPrnOptClass(0).iNum : kaigiHAN(0) = 1
        End If
        mS = 1
        iSEN = 0
        For m = 1 To iSS
            ' Past the end of the teacher or lesson list, the last entry is reused.
            If m > prin.WKintPrnOptTeach(0).iNum Then
                i = prin.WKintPrnOptTeach(prin.WKintPrnOptTeach(0).iNum).iNum
            Else
                i = prin.WKintPrnOptTeach(m).iNum
            End If
            mk = i
            If m > (prin.WKintPrnOptLesson(0).iNum) Then
                mm = prin.WKintPrnOptLesson(prin.WKintPrnOptLesson(0).iNum).iNum
            Else
                mm = prin.WKintPrnOptLesson(m).iNum
            End If
            mR1 = mm
            gintJTANI = MainAndSub.gintKTANI(mm)
            iSEN = iSEN + 1
            ' Each pass takes the next group of classes and wraps to the first group after the
            ' last one. With a single group, every teacher therefore gets all the classes; with
            ' "3,3,4", teacher 1 gets classes 1-3, teacher 2 gets 4-6 and teacher 3 gets 7-10.
            If iSEN > kaigiHAN(0) Then
                iSEN = 1 : mS = 1
            End If
            For ii = mS To mS + kaigiHAN(iSEN) - 1
                ' Without a chosen room for this pass, the lesson's own room is used.
                If m > (prin.WKintPrnOptRoom(0).iNum) Then
                    'ミスのためインデックスに戻す。（室が出来たらa(prin.WKintPrnOptRoom(0).iNum).inumなら良い）
                    mr = 0
                    mr = Define.Lesson(mR1).intRoom
                Else
                    mr = prin.WKintPrnOptRoom(m).iNum
                End If
                If ii > prin.WKintPrnOptClass(0).iNum Then Exit For
                ml = prin.WKintPrnOptClass(ii).iNum
                ' Room 0 falls back to the room named like the class, or else to the room with the
                ' class's index when that many rooms exist.
                If mr = 0 Then
                    '室がすべて０の場合クラスコードと室コードは一致させるようにする
                    Dim iin As Integer
                    iin = 0
                    For iitem = 1 To Define.gintRoom
                        If Trim(Define.Class_Renamed(ml).strName) = Trim(Define.Room(iitem).strName) Then
                            iin = iitem
                            Exit For
                        End If
                    Next
                    If iin = 0 Then
                        If ml <= Define.gintRoom Then mr = ml
                    Else
                        mr = iin
                    End If
                End If
                sItteJ(gintJyugyo + 1)
                gintJyugyo = gintJyugyo + 1
                ' The array keeps one initialized spare slot past the newest record.
                ReDim Preserve JUGYO(gintJyugyo + 1)
                JUGYO(gintJyugyo + 1).Initialize()
                JUGYO(gintJyugyo) = New Define2.TblAllJYUGYO(True)
                JUGYO(gintJyugyo).iOPT = gintKihon.iNM.Clone
                JUGYO(gintJyugyo).strName = Trim(Define.Lesson(mR1).strName)
                JUGYO(gintJyugyo).strName1 = Trim(Define.Lesson(mR1).strName1)
                JUGYO(gintJyugyo).strName2 = Trim(Define.Lesson(mR1).strName2)

                JUGYO(gintJyugyo).CRLT(0).intC = ml
                JUGYO(gintJyugyo).CRLT(0).intR = mr
                JUGYO(gintJyugyo).CRLT(0).intL = mR1
                JUGYO(gintJyugyo).CRLT(0).intT = mk
                JUGYO(gintJyugyo).numMAX = gintJTANI
                ' Units are grouped in runs of TTT that share the first unit's intJnum: 11 opens a
                ' run, 12 continues it and 13 closes it. Units outside whole runs keep 10. With 5
                ' units and TTT 2 the codes are 11,13,11,13,10; with 4 units and TTT 3 they are
                ' 11,12,13,10.
                For mm = 1 To gintJTANI
                    Mid(JUGYO(gintJyugyo).CRLT(0).jFlg, mm, 1) = "○"
                    JUGYO(gintJyugyo).intNKJH(mm).intJnum = mm
                    JUGYO(gintJyugyo).intNKJH(mm).intKnum = mm
                    JUGYO(gintJyugyo).intNKJH(mm).intHOPT = 10
                    If TTT <= 1 Then
                        JUGYO(gintJyugyo).intNKJH(mm).intHOPT = 10
                    ElseIf mm > (Int(JUGYO(gintJyugyo).numMAX / TTT)) * TTT Then
                        JUGYO(gintJyugyo).intNKJH(mm).intHOPT = 10
                    ElseIf TTT > 1 Then
                        If ((mm Mod TTT) = 1) Then
                            JUGYO(gintJyugyo).intNKJH(mm).intHOPT = 11
                        ElseIf (mm Mod TTT) = 0 Then
                            JUGYO(gintJyugyo).intNKJH(mm).intHOPT = 13
                            JUGYO(gintJyugyo).intNKJH(mm).intJnum = JUGYO(gintJyugyo).intNKJH(mm - 1).intJnum
                        Else
                            JUGYO(gintJyugyo).intNKJH(mm).intHOPT = 12
                            JUGYO(gintJyugyo).intNKJH(mm).intJnum = JUGYO(gintJyugyo).intNKJH(mm - 1).intJnum
                        End If
                    Else
                        JUGYO(gintJyugyo).intNKJH(ii).intHOPT = 10
                    End If
                Next
            Next ii
            mS = mS + kaigiHAN(iSEN)
        Next m

        ' The grid gets one row per record plus two more.
        frmJyugyo.Instance.grdJyu.RowCount = gintJyugyo + 1 + 1
        MainAndSub.gintJNameJJ = gintJyugyo
        MainAndSub.sJSSETALL(False)
        MainAndSub.sfrmPaintALL()

        ' The grid scrolls to its last row, where the new lessons were added.
        If frmJyugyo.Instance.grdJyu.DisplayedRowCount(True) > 0 Then
            frmJyugyo.Instance.grdJyu.FirstDisplayedScrollingRowIndex = frmJyugyo.Instance.grdJyu.RowCount - 1
        End If
        mdi2020.Instance.Enabled = True

    End Sub
    ''' <summary>
    ''' Entering an empty order box checks its class, which gives it the next number. It then
    ''' selects the text and frees Enter and Esc from the form buttons so KeyPress can handle them.
    ''' </summary>
    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        ' The static flag stops a nested call while this one runs, for example one raised by the
        ' check-state change or DoEvents below.
        Static txtSenPrinHAN As Boolean
        If txtSenPrinHAN = True Then Exit Sub
        txtSenPrinHAN = True
        'ボタンのフォーカスがはずれてしまうのを防ぐ
        If txtSenPrin(Index).Text = "" Then chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked
        Me.AcceptButton = Nothing : Me.CancelButton = Nothing
        MainAndSub.Text_Sel(txtSenPrin(Index))
        txtSenPrinHAN = False
        System.Windows.Forms.Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Enter commits the typed order; Esc restores the stored order and then commits. Either way
    ''' focus moves to the done button.
    ''' </summary>
    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag

        If KeyAscii = 13 Then
            'Enter
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            comSenPrn1(0).Focus()
        ElseIf KeyAscii = 27 Then
            'ESC
            txtSenPrin(Index).Text = prin.gintSenClass(Index).iJUN
            KeyAscii = 0
            txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            comSenPrn1(0).Focus()
        End If


        ' A key zeroed above is marked handled, so it is not typed into the box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Applies a typed order number. An empty box unchecks the class, a number above intTjunMax
    ''' becomes intTjunMax, and a number below 1 reverts to the stored value; gintSenClassR then
    ''' moves the class. With four ordered classes, typing 9 gives 4.
    ''' </summary>
    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        Static txtSenPrinHAN As Boolean
        If txtSenPrinHAN = True Then Exit Sub
        txtSenPrinHAN = True
        Dim i As Integer
        Dim qw As Integer

        ' Full-width characters are narrowed so typed digits read as numbers.
        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, vbNarrow, &H411)
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            If Val(txtSenPrin(Index).Text) > intTjunMax Then
                txtSenPrin(Index).Text = intTjunMax
            ElseIf Val(txtSenPrin(Index).Text) < 1 Then
                txtSenPrin(Index).Text = prin.gintSenClass(Index).iJUN
            End If
            gintSenClassR(Index)
        End If

        ' Enter and Esc go back to the done and cancel buttons once editing ends.
        Me.AcceptButton = comSenPrn1(0)
        Me.CancelButton = comSenPrn1(1)

        sworkSet()
        subLblTeach()

        txtSenPrinHAN = False

        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' The check boxes and text boxes added to the form at Load are disposed.
    ''' </summary>
    Private Sub frmJClassSEL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(chkSenPrn1, Sub(cbox) cbox.Dispose())
        Array.ForEach(txtSenPrin, Sub(tbox) tbox.Dispose())
    End Sub
End Class
