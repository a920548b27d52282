' Lets the user pick the classes whose lessons get the units of the currently chosen lessons, then
' rewrites those lessons in bulk when the dialog closes. Load enables only the check boxes of
' classes that have a lesson for one of the lessons in prin.WKintPrnOptLesson, and shows those
' lessons with their units. Each tick or untick keeps prin.gintSenClass order numbers (iJUN)
' packed as 1..n and mirrors them into prin.WKintPrnOptClass. The buttons set closetype before
' closing, and FormClosing reads it to choose between restoring the screens and rewriting every
' matching lesson, with slots optionally grouped into 2- or 3-period blocks.
Option Strict Off
Option Explicit On
Partial Public Class frmJTClassSEL
    Inherits System.Windows.Forms.Form
    Public Option2() As System.Windows.Forms.RadioButton
    Public chkSenPrn1() As System.Windows.Forms.CheckBox
    Public comSenPrn1() As System.Windows.Forms.Button
    ''' <summary>
    ''' Closing mode read by FormClosing: 1 applies the bulk change, 2 (the default) only refreshes
    ''' the screens, and -1 cancels the next close once.
    ''' </summary>
    Dim closetype As Integer = 2

    Dim WidthMax As Integer
    ''' <summary>
    ''' Largest unit count among the shown lessons, kept at 1 or more by subLblTeach; load uses it
    ''' to enable the 2- and 3-period options.
    ''' </summary>
    Dim MaxLtime As Integer
    Dim fMaxLtime As Integer
    ''' <summary>
    ''' Paging values are passed to DialogDesigner during load and read by the page button; PageNow
    ''' is 1-based and PagePer is check boxes per page.
    ''' </summary>
    Dim PageNow As Integer
    Dim PageLow As Integer
    Dim PageMax As Integer
    Dim PagePer As Integer


    Private teaRes As Integer
    ''' <summary>
    ''' Highest iJUN order number currently handed out; the next ticked class gets one more than
    ''' this.
    ''' </summary>
    Dim intTjunMax As Integer   'クラスの表示順用の最大数値
    Dim kaigiCC As Integer
    Dim kaigiRR As Integer

    Private Shared _instance As frmJTClassSEL

    ''' <summary>
    ''' Hands back the one live dialog and builds a new one once the old one has been disposed, so a
    ''' closed dialog is never shown again.
    ''' </summary>
    Public Shared ReadOnly Property Instance As frmJTClassSEL
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmJTClassSEL()
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Removes class iTD from the tick order and closes the gap. Example: orders 1,2,3 and class
    ''' iTD holds 2, so iJO = 2; the class with 1 is kept, iTD itself now holds 0 and is kept, and
    ''' the class with 3 drops to 2, so intTjunMax becomes 2.
    ''' </summary>
    Private Sub gintSenClassD(ByVal iTD As Integer)
        Dim ii As Integer
        Dim iJO As Integer
        Dim jMax As Integer

        iJO = prin.gintSenClass(iTD).iJUN

        prin.gintSenClass(iTD).iJUN = 0
        prin.gintSenClass(iTD).FLG = 0

        jMax = 0
        ' Unticked classes hold order 0, which is below iJO, so they stay at 0.
        For ii = 1 To Define.gintClass
            If iJO > prin.gintSenClass(ii).iJUN Then
            Else
                prin.gintSenClass(ii).iJUN = prin.gintSenClass(ii).iJUN - 1
            End If
            If prin.gintSenClass(ii).iJUN > jMax Then
                jMax = prin.gintSenClass(ii).iJUN
            End If
        Next ii

        intTjunMax = jMax
    End Sub

    ''' <summary>
    ''' Rebuilds the lesson label as name(units) for every chosen lesson and records the largest
    ''' unit count in MaxLtime.
    ''' </summary>
    Private Sub subLblTeach()
        Dim i As Integer
        Dim [iF] As Integer
        Dim fR As Integer
        Dim fC As Integer
        Dim tanLe As String
        Dim m As Integer
        Dim WK1 As String
        Dim WK2 As String

        [iF] = 1
        Me.LblTeach.Text = " "
        tanLe = ""
        Me.LblTeach.Text = " "
        MaxLtime = 1
        For i = 1 To Define.gintLesson
            If prin.WKintPrnOptLesson(i).iNum > 0 Then

                Me.LblTeach.Text = (Me.LblTeach.Text & Trim(Define.Lesson(prin.WKintPrnOptLesson(i).iNum).strName) _
                                        & "(" & Trim(CStr(gintKTANI(prin.WKintPrnOptLesson(i).iNum))) & ")")
                ' No separator follows the lesson whose index equals the value kept in entry 0.
                If i = prin.WKintPrnOptLesson(0).iNum Then
                Else
                    Me.LblTeach.Text = Me.LblTeach.Text & "、"
                End If
                If MaxLtime < gintKTANI(prin.WKintPrnOptLesson(i).iNum) Then
                    MaxLtime = gintKTANI(prin.WKintPrnOptLesson(i).iNum)
                End If
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Rebuilds prin.WKintPrnOptClass in tick order: rank ii holds a clone of the class whose iJUN
    ''' is ii, with iNum set to that class number, and entry 0 holds the count.
    ''' </summary>
    Private Sub sworkSet()
        Dim ii As Integer
        Dim jj As Integer
        Dim fMax As Integer
        fMax = 0

        ' ReDim throws the old list away, so every entry is rebuilt from the iJUN values alone.
        ReDim prin.WKintPrnOptClass(Define.gintClass + 1)

        ' The shared order maximum is itself capped at 32 here, which matches the 32-class limit
        ' checked by the finish button.
        If intTjunMax > 32 Then
            intTjunMax = 32
        End If

        For ii = 1 To Define.gintClass
            If ii <= intTjunMax Then
                For jj = 1 To Define.gintClass

                    If prin.gintSenClass(jj).iJUN = ii Then
                        prin.WKintPrnOptClass(ii) = prin.gintSenClass(jj).Clones ' 無名のコピーを代わりに作成し戻す
                        prin.WKintPrnOptClass(ii).iNum = jj
                        Exit For
                    End If
                Next jj
            Else
                prin.WKintPrnOptClass(ii).FLG = 0
                prin.WKintPrnOptClass(ii).iNum = 0
            End If
        Next ii
        ' intTjunMaxMAX keeps the largest count seen so far and is never lowered.
        If intTjunMax > intTjunMaxMAX Then
            intTjunMaxMAX = intTjunMax
        End If
        prin.WKintPrnOptClass(0).iNum = intTjunMax

    End Sub
    ''' <summary>
    ''' Wired to every class check box by DialogDesigner during load; the box's Tag carries its
    ''' class number.
    ''' </summary>
    Private Sub chkSenPrn1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Integer = eventSender.Tag
        ' Index 0 is the designer's template check box and stands for no class.
        If (Index = 0) Then
            Exit Sub
        End If
        If chkSenPrn1(Index).CheckState = System.Windows.Forms.CheckState.Checked Then

            prin.gintSenClass(Index).FLG = 1


            ' A class that already has an order keeps it, so setting Checked again does not move
            ' it to the end.
            If prin.gintSenClass(Index).iJUN > 0 Then
            Else
                intTjunMax = intTjunMax + 1
                prin.gintSenClass(Index).iJUN = intTjunMax
            End If

        Else
            Call gintSenClassD(Index)

        End If

        Call sworkSet()

        Call subLblTeach()


    End Sub
    ''' <summary>
    ''' Ticks every class whose grade attribute (strZoku1) equals the chosen grade text, after an
    ''' OK/Cancel prompt.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        If Me.Combo2.Enabled = False Then
            Exit Sub
        End If
        Dim bres As Integer
        Dim III As Integer
        ' bres starts at 2 so that a cancelled prompt or a non-grade entry shows no message; only
        ' OK with no matching class leaves it at 0.
        bres = 2
        ' Entries 0 and 1 are not grades, because entry 1 is the "学年指定" prompt inserted during
        ' load.
        If (Me.Combo2.SelectedIndex > 1) And (Me.Combo2.Enabled = True) Then


            Select Case MessageBox.Show(mdi2020.Instance, CMBGetItemString(Combo2, Combo2.SelectedIndex) & "のクラスを追加します", "学年指定", MessageBoxButtons.OKCancel)

                Case System.Windows.Forms.DialogResult.OK

                    bres = 0
                    For III = 1 To Define.gintClass

                        If Trim(Define.Class_Renamed(III).strZoku1) = Trim(CMBGetItemString(Combo2, Combo2.SelectedIndex)) Then
                            ' Setting CheckState fires chkSenPrn1_CheckStateChanged, so each
                            ' matched class also gets a tick order number.
                            chkSenPrn1(III).CheckState = System.Windows.Forms.CheckState.Checked
                            bres = 1
                        End If

                    Next III

                Case System.Windows.Forms.DialogResult.Cancel


            End Select
        End If
        If bres = 0 Then
            MessageBox.Show(mdi2020.Instance, "指定された学年の属性を持つクラスが見つかりませんでした。クラスの詳細設定で学年の指定を確認してください", "学年指定", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        subHELPOpen("html/05045m9e.htm")
    End Sub

    ''' <summary>
    ''' Index comes from the button's Tag: 0 finish, 1 cancel, 2 tick all, 3 untick all, 4 next
    ''' page.
    ''' </summary>
    Private Sub comSenPrn1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_4.Click, _comSenPrn1_5.Click, _comSenPrn1_3.Click, _comSenPrn1_2.Click, _comSenPrn1_1.Click, _comSenPrn1_0.Click
        Dim ii As Integer
        Dim jj As Integer
        Dim Index As Integer = eventSender.Tag

        Select Case Index

            Case 0      '選択完了
                ii = 0
                For jj = 1 To Define.gintClass
                    If chkSenPrn1(jj).CheckState = System.Windows.Forms.CheckState.Checked Then
                        ii = ii + 1
                    End If
                Next jj
                ' The same empty check runs again in FormClosing, which guards closes that do not
                ' come through this button.
                If ii = 0 Then
                    MessageBox.Show(mdi2020.Instance, "何も選択されていません。対象のチェックボックスをクリックして選択してください。", "対象を選択してください")
                    Exit Sub
                End If
                If ii > 32 Then
                    MessageBox.Show(mdi2020.Instance, "選択されているクラスの数が多すぎます。一度の授業登録は３０以下を目安にして登録してください。", "対象を選択してください")
                    Exit Sub
                End If
                closetype = 1
                Me.Close()

            Case 1  'キャンセル
                Select Case MessageBox.Show(mdi2020.Instance, "単位数の一括変更をキャンセルしますか", "授業の単位数一括変更", MessageBoxButtons.YesNo)

                    Case System.Windows.Forms.DialogResult.OK, System.Windows.Forms.DialogResult.Yes
                        closetype = 2
                        Me.Close()

                    ' Answering No sets -1 but does not close; if a close comes next, FormClosing
                    ' cancels it once and resets the mode to 2.
                    Case System.Windows.Forms.DialogResult.Cancel, System.Windows.Forms.DialogResult.No
                        closetype = -1

                End Select

            Case 2
                For jj = 1 To Define.gintClass
                    ' Only enabled boxes are ticked, so classes without a lesson for the chosen
                    ' lessons stay out.
                    If chkSenPrn1(jj).Enabled = True Then
                        chkSenPrn1(jj).CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                Next jj

            Case 3
                For jj = 1 To Define.gintClass
                    chkSenPrn1(jj).CheckState = System.Windows.Forms.CheckState.Unchecked
                Next jj
            Case 4
                ' Hides the current page's boxes, moves to the next page and wraps to page 1 after
                ' PageMax, then shows that page. The range stops at gintClass because the last
                ' page may be short.
                For jj = (PageNow - 1) * PagePer + 1 To (PageNow * PagePer)


                    If jj > Define.gintClass Then
                        Exit For
                    End If
                    chkSenPrn1(jj).Visible = False

                Next jj

                PageNow = PageNow + 1
                If PageMax < PageNow Then
                    PageNow = 1
                End If

                For jj = (PageNow - 1) * PagePer + 1 To (PageNow * PagePer)

                    If jj > Define.gintClass Then
                        Exit For
                    End If
                    chkSenPrn1(jj).Visible = True

                Next jj


        End Select
    End Sub

    ''' <summary>
    ''' The order matters here: arrays are built first, then the layout is made, then boxes are
    ''' enabled from the lesson data, and finally the label is filled.
    ''' </summary>
    Private Sub frmJTClassSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim iBuf As System.Drawing.Rectangle
        Dim ii As Integer
        Dim jj As Integer
        Dim bChk As Boolean

        Dim cWidth As Integer


        iBuf = mdi2020.DesktopBounds
        ' A dialog whose saved location lies outside the main window's desktop bounds is centred
        ' on its parent.
        bChk = Not iBuf.Contains(Location)
        If bChk Then
            CenterToParent()
        End If

        ReDim Option2(2)
        ' The array starts empty and is filled by CntMake.CheckBoxARM; slot 0 is then replaced by
        ' the designer's template box.
        ReDim chkSenPrn1(-1)
        ReDim comSenPrn1(5)
        intTjunMax = 0
        ' Reallocation clears every order and flag, so each opening of the dialog starts with no
        ' class selected.
        ReDim prin.gintSenClass(Define.gintClass + 1)
        ReDim prin.WKintPrnOptClass(Define.gintClass + 1)

        Call CntMake.CheckBoxARM(chkSenPrn1, Define.gintClass)
        Me.chkSenPrn1(0) = Me._chkSenPrn1_0
        prin.gintSenClass(0).iNum = 0
        prin.WKintPrnOptClass(0).iNum = 0

        Option2(0) = Me._Option2_0
        Option2(1) = Me._Option2_1
        Option2(2) = Me._Option2_2
        comSenPrn1(0) = Me._comSenPrn1_0
        comSenPrn1(1) = Me._comSenPrn1_1
        comSenPrn1(2) = Me._comSenPrn1_2
        comSenPrn1(3) = Me._comSenPrn1_3
        comSenPrn1(4) = Me._comSenPrn1_4
        comSenPrn1(5) = Me._comSenPrn1_5


        Me.comSenPrn1(5).Visible = False
        ' Combo2 is disabled while it is filled, so its SelectedIndexChanged handler returns early
        ' and no grade prompt appears during load.
        Me.Combo2.Enabled = False
        Call sComb2Set(Combo2, "")
        Combo2.Items.Insert(1, "学年指定")
        Combo2.SelectedIndex = 1
        Combo2.Enabled = True

        ' Only print mode 41 shows the sixth button and moves the help button.
        Select Case gintPrnBANGO
            Case 1
            Case 4
            Case 7
            Case 41
                Command1.Left = 360
                comSenPrn1(5).Visible = True
            Case Else

        End Select

        DialogDesigner.DialogDesign(
            Me,
            554,  'width
            500,   'HIGHT
            500,  'BUTTONm
            1600,  'NAMESIZE
            Me.chkSenPrn1,     '.add arrymoto
               Me._comSenPrn1_4,  'Page change button
               10,       'space
               Define.gintClass, 'rows
            New System.Threading.Tasks.Task(Sub() DialogDesigner.CDialogCheckBoxD(500, 1600, chkSenPrn1, prin.gintSenClass, 10, PageLow, 20, PagePer, PageMax, WidthMax, PageNow, AddressOf chkSenPrn1_CheckStateChanged, Nothing, Nothing, Nothing)),
            PageLow,      'SET STOTALLOW (ERROR)
               20,      '.add rows (OUT)
               PagePer, '(PageChk)
               PageMax, '(PageChk)
               WidthMax,  '(PageChk)
               PageNow,  '(PageChk)
               True
            )


        ' Every class starts disabled and is enabled only if some lesson for a chosen lesson
        ' (CRLT(0).intL) belongs to it, with the class number checked against 1..gintClass.
        For ii = 1 To Define.gintClass
            Me.chkSenPrn1(ii).Enabled = False
        Next ii
        jj = 1
        Me.LblTeach.Text = " "
        For ii = 1 To Define.gintLesson
            If prin.WKintPrnOptLesson(ii).iNum > 0 Then
                Me.LblTeach.Text = (Me.LblTeach.Text & Trim(Define.Lesson(prin.WKintPrnOptLesson(ii).iNum).strName))
                If ii = prin.WKintPrnOptLesson(0).iNum Then
                Else
                    Me.LblTeach.Text = Me.LblTeach.Text & "、"
                End If

                For jj = 1 To Define.gintJyugyo
                    If Define.JUGYO(jj).CRLT(0).intL = prin.WKintPrnOptLesson(ii).iNum Then
                        If (Define.JUGYO(jj).CRLT(0).intC > 0) And (Define.JUGYO(jj).CRLT(0).intC <= Define.gintClass) Then
                            Me.chkSenPrn1(Define.JUGYO(jj).CRLT(0).intC).Enabled = True
                        End If
                    End If
                Next jj
            End If
        Next ii

        Call subLblTeach()

        ' The 2-period and 3-period block options need a lesson with at least that many units.
        If MaxLtime >= 2 Then
            Option2(1).Enabled = True
        End If

        If MaxLtime >= 3 Then
            Option2(2).Enabled = True
        End If
        ' Reset because every box starts unticked and no order numbers have been handed out yet.
        intTjunMax = 0

        Me.Controls.AddRange(Me.chkSenPrn1)

    End Sub

    ''' <summary>
    ''' Copies the tick states into prin.gintSenClass FLG, then either only refreshes the screens
    ''' (mode 2) or rewrites every lesson that pairs a chosen lesson with a ticked class.
    ''' </summary>
    Private Sub frmJTClassSEL_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If closetype = -1 Then
            eventArgs.Cancel = True
            closetype = 2
            Exit Sub
        End If
        Dim kk As Integer
        Dim jj As Integer
        Dim fMax As Integer
        Dim iGetCnt As Integer
        Dim T_Lcnt As Integer
        Dim iSetUp As Integer

        Dim aBAN() As Integer
        Dim work1 As Integer
        Dim work2 As Integer
        Dim work3 As Integer
        Dim work4 As Integer
        Dim work5 As Integer

        iGetCnt = 0
        For jj = 1 To Define.gintClass
            If chkSenPrn1(jj).CheckState = System.Windows.Forms.CheckState.Checked Then
                prin.gintSenClass(jj).FLG = 1
                iGetCnt = iGetCnt + 1
            Else
                prin.gintSenClass(jj).FLG = 0
            End If
        Next jj
        If closetype = 2 Then

            Call sJSSETALL(False)
            Call sfrmPaintALL()
        Else
            If iGetCnt = 0 Then
                MessageBox.Show(mdi2020.Instance, "何も選択されていません。対象のチェックボックスをクリックして選択してください。", "対象を選択してください")
                eventArgs.Cancel = True
                Exit Sub
            End If

            ' This rebuild lists the ticked classes in class-number order rather than tick order.
            ReDim prin.WKintPrnOptClass(Define.gintClass + 1)
            intTjunMax = 0
            For jj = 1 To Define.gintClass
                If prin.gintSenClass(jj).FLG = 1 Then
                    intTjunMax = intTjunMax + 1
                    prin.WKintPrnOptClass(intTjunMax).FLG = 1
                    prin.WKintPrnOptClass(intTjunMax).iNum = jj
                End If
            Next jj
            If intTjunMax > intTjunMaxMAX Then
                intTjunMaxMAX = intTjunMax
            End If
            prin.WKintPrnOptClass(0).iNum = intTjunMax

            '!!!一括変更スタート!!!

            iSetUp = 1
            If Option2(1).Checked = True Then
                '２時限設定
                iSetUp = 2
            ElseIf Option2(2).Checked = True Then
                '３時限設定
                iSetUp = 3
            End If

            TESUCNT += 1
            ItteCount += 1
            gintUpdateFlg = 1

            Call sItteJ(0)

            Define.JUGYO(0).strName = ""
            Define.JUGYO(0).strName1 = ""
            Define.JUGYO(0).strName2 = ""

            gintUpdateFlg = 1

            ReDim aBAN(2)
            ' Each lesson's first CRLT entry (lesson intL, class intC) is matched against both
            ' selections.
            aBAN(1) = prin.WKintPrnOptClass(0).iNum
            aBAN(0) = 1
            work1 = 1
            work2 = 0
            For work3 = 1 To gintJyugyo
                For work4 = 1 To prin.WKintPrnOptLesson(0).iNum
                    If Define.JUGYO(work3).CRLT(0).intL = prin.WKintPrnOptLesson(work4).iNum Then
                        ' The new unit count comes from the lesson's own gintKTANI value and
                        ' becomes numMAX.
                        gintJTANI = gintKTANI(Define.JUGYO(work3).CRLT(0).intL)
                        For work5 = 1 To prin.WKintPrnOptClass(0).iNum
                            If Define.JUGYO(work3).CRLT(0).intC = prin.WKintPrnOptClass(work5).iNum Then

                                Define.JUGYO(work3).numMAX = gintJTANI
                                ' The slot flags start as a copy of lesson 0's flags, and each of
                                ' the first numMAX positions is then marked "○".
                                Define.JUGYO(work3).CRLT(0).jFlg = CType(Define.JUGYO(0).CRLT(0).jFlg.Clone, Char())

                                ' Slots above the unit count copy lesson 0's slot values, so all
                                ' 32 slots are rewritten.
                                For jj = 1 To 32
                                    If jj <= gintJTANI Then
                                        Mid(Define.JUGYO(work3).CRLT(0).jFlg, jj, 1) = "○"
                                        Define.JUGYO(work3).intNKJH(jj).intJnum = jj
                                        Define.JUGYO(work3).intNKJH(jj).intKnum = jj
                                        Define.JUGYO(work3).intNKJH(jj).intHOPT = 10

                                        '「n / 2」（nは０を含む自然数)
                                        If iSetUp <= 1 Then
                                            Define.JUGYO(work3).intNKJH(jj).intHOPT = 10
                                        ElseIf jj > Int(Define.JUGYO(work3).numMAX / iSetUp) * iSetUp Then
                                            Define.JUGYO(work3).intNKJH(jj).intHOPT = 10
                                        ElseIf iSetUp > 1 Then
                                            ' Start of a block is 11, end of a block is 13, and 12
                                            ' marks the middle slot, which only occurs when iSetUp
                                            ' is 3. Slots after the first share the first slot's
                                            ' Jnum, so the whole block carries one number.
                                            If jj Mod iSetUp = 1 Then
                                                Define.JUGYO(work3).intNKJH(jj).intHOPT = 11
                                            ElseIf jj Mod iSetUp = 0 Then
                                                Define.JUGYO(work3).intNKJH(jj).intHOPT = 13
                                                Define.JUGYO(work3).intNKJH(jj).intJnum = Define.JUGYO(work3).intNKJH(jj - 1).intJnum
                                            Else
                                                Define.JUGYO(work3).intNKJH(jj).intHOPT = 12
                                                Define.JUGYO(work3).intNKJH(jj).intJnum = Define.JUGYO(work3).intNKJH(jj - 1).intJnum

                                            End If
                                        Else
                                            Define.JUGYO(work3).intNKJH(work5).intHOPT = 10
                                        End If


                                    Else
                                        Define.JUGYO(work3).intNKJH(jj).intJnum = Define.JUGYO(0).intNKJH(jj).intJnum
                                        Define.JUGYO(work3).intNKJH(jj).intKnum = Define.JUGYO(0).intNKJH(jj).intKnum
                                        Define.JUGYO(work3).intNKJH(jj).intHOPT = Define.JUGYO(0).intNKJH(jj).intHOPT
                                    End If
                                Next jj
                            End If

                        Next work5
                    End If
                Next work4
            Next work3
            Call sJSSETALL(False)         '科目・授業数・クラス番号の設定
            Call sfrmPaintALL()
        End If
        ' Re-enables the main window, which stays disabled while this dialog is open.
        mdi2020.Instance.Enabled = True
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The class check boxes are built at run time, so they are disposed here with the form.
    ''' </summary>
    Private Sub frmJTClassSEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Array.ForEach(Me.chkSenPrn1, Sub(cbox) cbox.Dispose())
    End Sub

End Class
