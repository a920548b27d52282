''' <summary>
''' A dialog where the user picks which classes take part in an exam timetable and gives each picked
''' class an order number, shown in a text box beside its check box. prin.gintSenClass holds, per
''' class index, a selected flag (FLG) and an order number (iJUN), and intTjunMax holds the highest
''' order number in use. Checking, unchecking and editing the boxes keep the numbers of the selected
''' classes running 1..intTjunMax with no gaps. On a confirmed close, FormClosing copies the classes
''' in order into prin.WKintPrnOptClass and starts timetable creation. On any other close it only
''' returns to frmAutoReport.
''' </summary>
Public Class frmTClassSEL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 1 means the OK button closed the dialog and the data is committed; 2, the starting value,
    ''' means return without committing. This includes closing from the title bar.
    ''' </summary>
    Dim closetype As Integer = 2
    Dim WidthMax As Integer
    Dim PageNow As Integer
    Dim PageLow As Integer
    Dim PageMax As Integer
    Dim PagePer As Integer

    Dim teaRes As Integer
    ''' <summary>
    ''' Highest order number currently given out. Load and frmTClassSELchkbox reset it, and
    ''' checking, unchecking and FormClosing all depend on it matching the numbers in
    ''' prin.gintSenClass.
    ''' </summary>
    Dim intTjunMax As Integer
    Dim kaigiCC As Integer
    Dim kaigiRR As Integer
    ''' <summary>
    ''' Both arrays are indexed by class number 1..gintClass, and each control's Tag holds that
    ''' index. Slot 0 holds the designer controls, whose widths serve as templates.
    ''' </summary>
    Public chkSenPrn3() As System.Windows.Forms.CheckBox
    Public txtSenPrin() As REMOVEcrlfTextBox
    Private Shared _instance As frmTClassSEL
    ''' <summary>
    ''' Returns the single open form and builds a new one only when none exists yet or the last one
    ''' was disposed.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmTClassSEL
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmTClassSEL
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Moves class iTD from its stored number to the number now typed in its box and shifts the
    ''' classes in between. Example: moving from 4 to 2 raises the classes numbered 2 and 3 to 3 and
    ''' 4. Moving from 2 to 4 lowers 3 and 4 to 2 and 3. Only selected classes (FLG = 1) are
    ''' shifted, so the numbers stay a gap-free run. If the typed value equals the stored one,
    ''' nothing changes.
    ''' </summary>
    Private Sub gintSenClassR(ByVal iTD As Integer)
        Dim J As Integer
        Dim k As Integer, m As Integer

        If prin.gintSenClass(iTD).iJUN > Val(txtSenPrin(iTD).Text) Then
            m = Val(txtSenPrin(iTD).Text)
            k = prin.gintSenClass(iTD).iJUN

            For J = 1 To gintClass
                If prin.gintSenClass(J).FLG = 1 Then
                    If prin.gintSenClass(J).iJUN >= m And prin.gintSenClass(J).iJUN < k Then
                        prin.gintSenClass(J).iJUN = prin.gintSenClass(J).iJUN + 1
                        txtSenPrin(J).Text = prin.gintSenClass(J).iJUN
                    End If
                End If
            Next J

            prin.gintSenClass(iTD).iJUN = m
        ElseIf prin.gintSenClass(iTD).iJUN < Val(txtSenPrin(iTD).Text) Then
            m = prin.gintSenClass(iTD).iJUN
            k = Val(txtSenPrin(iTD).Text)

            For J = 1 To gintClass
                If prin.gintSenClass(J).FLG = 1 Then
                    If prin.gintSenClass(J).iJUN > m And prin.gintSenClass(J).iJUN <= k Then
                        prin.gintSenClass(J).iJUN = prin.gintSenClass(J).iJUN - 1
                        txtSenPrin(J).Text = prin.gintSenClass(J).iJUN

                    End If
                End If
            Next J
            prin.gintSenClass(iTD).iJUN = k
        End If

    End Sub

    ''' <summary>
    ''' Drops class iTD from the selection and closes the gap its number leaves. Every class
    ''' numbered at or above the removed number moves down by one. The highest number left becomes
    ''' intTjunMax. Example: with 1, 2 and 3 in use, removing 2 turns 3 into 2 and leaves a maximum
    ''' of 2.
    ''' </summary>
    Private Sub gintSenClassD(ByVal iTD As Integer)
        Dim i As Integer
        Dim J As Integer
        Dim intMax As Integer

        intMax = prin.gintSenClass(iTD).iJUN
        prin.gintSenClass(iTD).iJUN = 0
        prin.gintSenClass(iTD).FLG = 0
        txtSenPrin(iTD).Text = ""
        J = 0
        For i = 1 To gintClass
            If intMax <= prin.gintSenClass(i).iJUN Then
                prin.gintSenClass(i).iJUN = prin.gintSenClass(i).iJUN - 1
                txtSenPrin(i).Text = prin.gintSenClass(i).iJUN
            End If
            If prin.gintSenClass(i).iJUN > J Then J = prin.gintSenClass(i).iJUN
        Next i
        intTjunMax = J
    End Sub

    ''' <summary>
    ''' Checking a class reuses its stored number if it has one; otherwise it gives the class the
    ''' next number after intTjunMax. Unchecking removes the class and renumbers the rest through
    ''' gintSenClassD.
    ''' </summary>
    Private Sub chkSenPrn3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag

        If chkSenPrn3(Index).CheckState = CheckState.Checked Then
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

    End Sub

    ''' <summary>
    ''' While Load fills the list it disables the combo, so this returns at once. Indexes 0 and 1
    ''' are not grades; any later item asks for confirmation. On OK it checks every class whose
    ''' strZoku1 matches the item text, and each check numbers that class through
    ''' chkSenPrn3_CheckStateChanged.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        If Combo2.Enabled = False Then Exit Sub
        Dim ret As DialogResult
        Dim i As Integer, tIX As Integer
        ' 2 means nothing was tried, 0 means the user confirmed but no class matched, and 1 means
        ' at least one class matched. Only 0 shows the not-found message.
        Dim intErr As Integer = 2
        If Combo2.SelectedIndex > 1 And Combo2.Enabled = True Then
            ret = MessageBox.Show(mdi2020.Instance, FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを追加します", "学年指定", System.Windows.Forms.MessageBoxButtons.OKCancel)
            ' 1 is DialogResult.OK.
            If ret = 1 Then
                intErr = 0
                For i = 1 To gintClass
                    If Trim(Class_Renamed(i).strZoku1) = Trim(FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
                        tIX = i
                        chkSenPrn3(tIX).CheckState = CheckState.Checked
                        intErr = 1
                    End If
                Next i
            End If
        End If
        If intErr = 0 Then Call MessageBox.Show(mdi2020.Instance, "指定された学年の属性を持つクラスが見つかりませんでした。" & "クラスの詳細設定で学年の指定を確認してください", "学年指定", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

    End Sub


    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("html/05051xwx.htm")
    End Sub

    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_0.Click, _comSenPrn1_1.Click, _comSenPrn1_2.Click, _comSenPrn1_3.Click, _comSenPrn1_4.Click
        Dim Index As Integer = eventSender.Tag
        Dim ret As DialogResult
        Dim i As Integer
        Dim J As Integer
        ' The button's Tag selects the action: 0 confirm, 1 go back, 2 check all, 3 uncheck all, 4
        ' next page.
        Select Case Index
            Case 0
                J = 0
                For i = 1 To gintClass
                    If chkSenPrn3(i).CheckState = CheckState.Checked Then J = J + 1
                Next i
                If J = 0 Then
                    Call MessageBox.Show(mdi2020.Instance, "何も選択されていません。対象のチェックボックスをクリックして選択してください。", "対象を選択してください")
                    Exit Sub
                End If
                closetype = 1
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Case 1
                ret = MessageBox.Show(mdi2020.Instance, "クラスの設定を行わずにひとつ前の画面に戻りますか？", "試験時間割の作成", System.Windows.Forms.MessageBoxButtons.YesNo)
                Select Case ret
                    Case System.Windows.Forms.DialogResult.No
                        ' Load takes the designer's DialogResult Cancel off this button, so the
                        ' form stays open.
                        closetype = 2
                    ' 1 and 6 are DialogResult.OK and DialogResult.Yes.
                    Case 1, 6
                        closetype = 2
                        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                        Me.Close()
                End Select

            Case 2
                ' Each check fires chkSenPrn3_CheckStateChanged. Classes without a number are
                ' therefore numbered in ascending class order after the existing ones.
                For J = 1 To gintClass
                    chkSenPrn3(J).CheckState = CheckState.Checked
                Next J
            Case 3
                For J = 1 To gintClass
                    chkSenPrn3(J).CheckState = CheckState.Unchecked
                Next J
            Case 4
                ' Hides the current page, moves to the next page and wraps to page 1 after
                ' PageMax. It then shows only those classes on the new page for which fChave is
                ' true.
                For J = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If J > gintClass Then Exit For
                    chkSenPrn3(J).Visible = False
                    txtSenPrin(J).Visible = False
                Next J
                PageNow = PageNow + 1
                If PageMax < PageNow Then PageNow = 1
                For J = (PageNow - 1) * PagePer + 1 To PageNow * PagePer
                    If J > gintClass Then Exit For
                    chkSenPrn3(J).Visible = fChave(J)
                    txtSenPrin(J).Visible = fChave(J)
                Next J
                Application.DoEvents()

        End Select
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub frmTClassSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Under Mono a button with a DialogResult closes the dialog before its Click handler has asked; the handler closes it itself.
        _comSenPrn1_1.DialogResult = System.Windows.Forms.DialogResult.None
        Call CheckBoxARM(chkSenPrn3, gintClass)
        Call TextBoxARM(txtSenPrin, gintClass)
        intTjunMax = 0
        ' Clears all selection flags and order numbers before the layout code numbers the classes
        ' again.
        ReDim prin.gintSenClass(gintClass + 1)
        Me._comSenPrn1_5.Visible = False

        ' The combo stays disabled while it is filled, so Combo2_SelectedIndexChanged ignores the
        ' selections made here. The inserted heading at index 1 becomes the starting choice.
        Combo2.Enabled = False
        Call sComb2Set(Me.Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True
        Select Case gintPrnBANGO
            Case 1

            Case 4, 5

            Case 7

            Case 41
                Command1.Left = 360
                _comSenPrn1_5.Visible = True
            Case Else

        End Select
        PageNow = 1

        txtSenPrin(0) = _txtSenPrin_0
        chkSenPrn3(0) = _chkSenPrn1_0
        ' Hands frmTClassSELchkbox over as the layout callback and passes the paging values. This
        ' class never assigns PagePer or PageMax itself, but the paging code reads them after this
        ' call.
        DialogDesign(Me, 554, 600, 500, 2100, chkSenPrn3, _comSenPrn1_4, 10, gintClass, New Task(AddressOf Me.frmTClassSELchkbox),
                     PageLow, 20, PagePer, PageMax, WidthMax, PageNow, True)
        Me.Controls.AddRange(chkSenPrn3)
        Me.Controls.AddRange(txtSenPrin)
        For i As Integer = 1 To gintClass
            txtSenPrin(i).BringToFront()
        Next i
        ' Centres the dialog over its parent when its saved position falls outside the main
        ' window's desktop area.
        If Not mdi2020.DesktopBounds.Contains(Me.Location) Then
            Me.CenterToParent()
        End If
        Me.Enabled = True
    End Sub
    ''' <summary>
    ''' Positions, labels and numbers every class control. Class i sits on page
    ''' Int((i-1)/PagePer)+1, in row ((i-1) Mod PagePer) Mod 20 and in column Int(((i-1) Mod
    ''' PagePer)/20). Sizes in twips are divided by 15 to give pixels. Example: with PagePer 40 and
    ''' a ratio of 1, class 23 is in row 2 and column 1. Its Top is (3*280+2100)/15 = 196 and its
    ''' Left is (2*1700-1000)/15 = 160.
    ''' </summary>
    Private Sub frmTClassSELchkbox()
        Dim i As Integer
        Dim cnt As Integer
        cnt = 0
        For i = 1 To gintClass
            ' With gintCColorFlg at 0, every check box uses one fixed system colour; otherwise
            ' each takes the colour stored for its class.
            If gintCColorFlg = 0 Then
                chkSenPrn3(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Else
                chkSenPrn3(i).ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(i).lngColor)
            End If
            chkSenPrn3(i).Top = (1 / 15) * (((((i - 1) Mod PagePer) Mod 20) + 1) * 280 + 2100) / GSngSysFntHRatio
            chkSenPrn3(i).Left = (1 / 15) * ((Int(((i - 1) Mod PagePer) / 20) + 1) * 1700 - 1000) / GSngSysFntHRatio
            chkSenPrn3(i).Text = Trim(Class_Renamed(i).strName)
            chkSenPrn3(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            chkSenPrn3(i).TabIndex = i
            chkSenPrn3(i).Height = 15 / GSngSysFntHRatio
            chkSenPrn3(i).Width = chkSenPrn3(0).Width
            ' Names of 6 or more characters get a tooltip and a font 2 points smaller. Names of 9
            ' or more lose a further 1.5 points.
            If Len(Trim(Class_Renamed(i).strName)) >= 6 Then
                ToolTip1.SetToolTip(chkSenPrn3(i), Trim(Class_Renamed(i).strName))
                chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(i).Font.SizeInPoints - 2)
                If Len(Trim(Class_Renamed(i).strName)) >= 9 Then
                    chkSenPrn3(i).Font = NFontSize(chkSenPrn3(i).Font, chkSenPrn3(i).Font.SizeInPoints - 1.5)
                End If
            End If
            txtSenPrin(i).Top = (1 / 15) * (((((i - 1) Mod PagePer) Mod 20) + 1) * 280 + 2100) / GSngSysFntHRatio
            txtSenPrin(i).Width = txtSenPrin(0).Width
            txtSenPrin(i).Left = chkSenPrn3(i).Left - txtSenPrin(i).Width
            txtSenPrin(i).Visible = Int((i - 1) / PagePer) + 1 = PageNow
            txtSenPrin(i).TabIndex = i
            txtSenPrin(i).Height = 13.333333333333334 / GSngSysFntHRatio
            ' Classes for which fChave is true are selected and numbered 1, 2, 3… in class order.
            ' All others are cleared and hidden, so cnt ends up as the highest number.
            If fChave(i) Then
                cnt = cnt + 1
                prin.gintSenClass(i).iJUN = cnt
                prin.gintSenClass(i).FLG = 1
                txtSenPrin(i).Text = prin.gintSenClass(i).iJUN
            Else
                prin.gintSenClass(i).iJUN = 0
                prin.gintSenClass(i).FLG = 0
                txtSenPrin(i).Text = ""
                chkSenPrn3(i).Visible = False
                txtSenPrin(i).Visible = False
            End If
            If prin.gintSenClass(i).iJUN > 0 Then txtSenPrin(i).Text = prin.gintSenClass(i).iJUN
            ' FLG 0 or 1 maps straight to Unchecked or Checked. On the first run the change
            ' handler is attached only after this line, so setting the state does not renumber
            ' anything.
            chkSenPrn3(i).CheckState = prin.gintSenClass(i).FLG
            ' Removing each handler before adding it means repeated layout runs never attach a
            ' handler twice.
            RemoveHandler txtSenPrin(i).Enter, AddressOf txtSenPrin_Enter
            RemoveHandler txtSenPrin(i).KeyPress, AddressOf txtSenPrin_KeyPress
            RemoveHandler txtSenPrin(i).Leave, AddressOf txtSenPrin_Leave
            AddHandler txtSenPrin(i).Enter, AddressOf txtSenPrin_Enter
            AddHandler txtSenPrin(i).KeyPress, AddressOf txtSenPrin_KeyPress
            AddHandler txtSenPrin(i).Leave, AddressOf txtSenPrin_Leave
            RemoveHandler chkSenPrn3(i).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
            AddHandler chkSenPrn3(i).CheckStateChanged, AddressOf chkSenPrn3_CheckStateChanged
        Next i
        intTjunMax = cnt
    End Sub

    'UPGRADE_WARNING: イベント RadioB_CGOnly.CheckedChanged は、初期化の場合に発生します。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"' をクリックしてください。
    Private Sub RadioB_CGOnly_CheckedChanged(sender As Object, e As EventArgs) Handles RadioB_CGOnly.CheckedChanged
        ' The only-class option applies only to the CG-only mode, so it is enabled only while that
        ' mode is chosen.
        If RadioB_CGOnly.Checked Then
            CheckOnlyClass.Enabled = True
        Else
            CheckOnlyClass.Enabled = False
        End If
    End Sub

    Private Sub frmTClassSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer, k As Integer
        Try
            ' Copies the final check state of each class into FLG, so FLG matches what the user
            ' saw whatever path closed the form.
            For k = 1 To gintClass
                If chkSenPrn3(k).CheckState = 1 Then
                    prin.gintSenClass(k).FLG = 1
                Else
                    prin.gintSenClass(k).FLG = 0
                End If
            Next k
            If closetype = 2 Then
                mdi2020.Instance.Enabled = True
                gintDAME = 0
                Call frmAutoReport.Instance.Show()
                frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
            Else
                IntIgnoreNoCount = CheckB_IgnoreNoCount.CheckState
                ReDim prin.WKintPrnOptClass(gintClass + 1)
                ' Fills slot k with a copy of the class numbered k and records its class index in
                ' iNum. Slots above intTjunMax are cleared, and slot 0's iNum holds the count.
                ' Example: if class 5 is numbered 1 and class 3 is numbered 2, slot 1 is class 5
                ' and slot 2 is class 3.
                For k = 1 To gintClass
                    If k <= intTjunMax Then
                        For i = 1 To gintClass
                            If prin.gintSenClass(i).iJUN = k Then
                                prin.WKintPrnOptClass(k) = prin.gintSenClass(i).Clones
                                prin.WKintPrnOptClass(k).iNum = i
                                Exit For
                            End If
                        Next i
                    Else
                        prin.WKintPrnOptClass(k).FLG = 0
                        prin.WKintPrnOptClass(k).iNum = 0
                    End If
                Next k
                prin.WKintPrnOptClass(0).iNum = intTjunMax
                ' Mode 1 is chosen for CG-only and mode 2 for forbid-CG; every other choice uses
                ' subCreateJ.
                If RadioB_CGOnly.Checked Then
                    subCreateJ2(CheckOnlyClass.Checked, 1)
                ElseIf RadioB_ForbidCG.Checked Then
                    subCreateJ2(CheckOnlyClass.Checked, 2)
                Else
                    subCreateJ()
                End If
                Call subSetOptReg()
                gintSIKO = 6
                gintABC = 0
                gintOPTYOKO = 0
                gintONAJI = 0
                gintNoTndm = 0
                GintNoOverHiruyasumi = 0
                ' Negating the absolute value makes each option negative whatever its sign was and
                ' keeps its magnitude. The per-teacher loop below does the same.
                gintOPTMAX = (-System.Math.Abs(gintOPTMAX))
                gintOPTREN = (-System.Math.Abs(gintOPTREN))
                gintOPT1JKN = (-System.Math.Abs(gintOPT1JKN))
                gstrOptReg = "0"
                ' Saves the cleared option string under the ideaAI2026T/USER settings, so later
                ' sessions start with it too.
                Call SaveSetting("ideaAI2026T", "USER", "gstrOptReg", "0")
                Call subSetOptReg()
                For i = 1 To gintTeach
                    Teach(i).optMAX = (-System.Math.Abs(Teach(i).optMAX)) 'ラインに依るのを禁止
                    Teach(i).optNJKN = (-System.Math.Abs(Teach(i).optNJKN)) '１時間連続を禁止
                    Teach(i).optONAJ = 0 '授業コマ数をそろえるかどうか
                Next i
                Call sJSSETALL(False)
                gintDAME = 0
                Call frmAutoReport.Instance.Show()
                frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
            End If
            mdi2020.Instance.Enabled = True
            Call subUNLoadAllWithOutAI()
            sinkiMODE = 0
            Me.Visible = False
            If closetype <> 2 Then
                Call MessageBox.Show(mdi2020.Instance, "試験時間割のデータを登録しました。作成をおこなって時間割を完成させてください", "登録終了")
            End If
        Catch ex As System.Exception
        End Try
    End Sub


    Private Sub txtSenPrin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Checking an empty box fires the change handler. This static flag stops a nested call
        ' from running this method again.
        Static bInChange As Boolean
        Dim Index As Integer = eventSender.Tag

        If bInChange Then Exit Sub
        bInChange = True

        ' Entering an empty box selects the class, and the change handler then gives it the next
        ' number.
        If txtSenPrin(Index).Text = "" Then chkSenPrn3(Index).CheckState = 1
        ' Enter and Esc must reach KeyPress while a box is being edited. Leave sets these buttons
        ' back.
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing

        Call Text_Sel(txtSenPrin(Index))
        bInChange = False
        Call System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub txtSenPrin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag

        ' Enter commits the value; Esc first puts back the stored number, so the commit changes
        ' nothing. The later real Leave event runs again, but its text already equals the stored
        ' number, so no renumbering happens.
        If KeyAscii = 13 Then
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            _comSenPrn1_0.Focus()
        ElseIf KeyAscii = 27 Then
            txtSenPrin(Index).Text = prin.gintSenClass(Index).iJUN
            KeyAscii = 0
            Call txtSenPrin_Leave(txtSenPrin(Index), New System.EventArgs())
            _comSenPrn1_0.Focus()
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        ' A KeyAscii of 0 marks the key as consumed, so the box gets no Enter or Esc character.
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub txtSenPrin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        Static bInChange As Boolean
        If bInChange Then Exit Sub
        bInChange = True
        ' Turns full-width characters into half-width ones with Japanese conversion rules, so Val
        ' can read full-width digits.
        txtSenPrin(Index).Text = StrConv(txtSenPrin(Index).Text, VbStrConv.Narrow, 1041)
        ' Clearing a box unchecks its class, and that removal renumbers the others.
        If txtSenPrin(Index).Text = "" Then
            chkSenPrn3(Index).CheckState = 0
        Else
            ' The value is clamped to 1..intTjunMax before the move. For example, typing 9 when 5
            ' is the highest number gives 5, and typing 0 gives 1.
            If Val(txtSenPrin(Index).Text) > intTjunMax Then txtSenPrin(Index).Text = intTjunMax
            If Val(txtSenPrin(Index).Text) < 1 Then txtSenPrin(Index).Text = 1
            Call gintSenClassR(Index)
        End If
        Me.AcceptButton = _comSenPrn1_0
        Me.CancelButton = _comSenPrn1_1
        bInChange = False
        Call System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub frmTClassSEL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The class controls are built in code and added to Controls in Load. They are disposed
        ' here once the form has closed.
        Array.ForEach(chkSenPrn3, Sub(cBX As System.Windows.Forms.CheckBox) cBX.Dispose())
        Array.ForEach(txtSenPrin, Sub(tBX As REMOVEcrlfTextBox) tBX.Dispose())
        GC.Collect()
    End Sub
End Class
