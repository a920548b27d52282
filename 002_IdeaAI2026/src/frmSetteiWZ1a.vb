''' <summary>
''' Lets the user choose which of four name lists (classes, rooms, subjects, teachers) to load from
''' text files, then loads them into the shared global arrays and gives each entry a display color.
''' Each checkbox enables its own path box and browse button; index 0 is class, 1 subject, 2 teacher
''' and 3 room. Back and Next only set modeFLG and close the form, and the real work happens in
''' FormClosing. A Next, or a Yes to the close prompt, calls ItteModosi.sItteCLEAR, runs
''' sMakeKantan, calls the shared rebuild routines and offers to continue to the next wizard form.
''' While the form is open the main window is disabled and gintDAME is 1.
''' </summary>
Public Class frmSetteiWZ1a

    ''' <summary>
    ''' Close mode read by FormClosing. Load sets 1 (closed by the close box, so prompt), Next sets
    ''' 0 and Back sets 2. It is then overwritten by the prompt result (6 Yes, 7 No, 2 Cancel) and
    ''' later by the continue question.
    ''' </summary>
    Dim modeFLG As Integer
    ''' <summary>
    ''' Set to 1 in FormClosing when any of the four counts is zero; this replaces the continue
    ''' question with an informational message.
    ''' </summary>
    Dim AtodeFLG As Integer
    ''' <summary>
    ''' These four mirror the CheckState of the matching checkbox. sMakeKantan loads a list only
    ''' when its value is 1 (Checked).
    ''' </summary>
    Dim pintClassSEL As Integer
    Dim pintRoomSEL As Integer
    Dim pintLessonSEL As Integer
    Dim pintTeachSEL As Integer

    Private Shared _instance As frmSetteiWZ1a

    ''' <summary>
    ''' Returns the single form, creating a new one when none exists or the previous one was
    ''' disposed after closing.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmSetteiWZ1a
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmSetteiWZ1a
            End If
            Return _instance
        End Get
    End Property


    ''' <summary>
    ''' For each selected list: zero the global count, call the fileinout loader with the path from
    ''' the matching text box, then recolor. Teacher assignment per class runs last.
    ''' </summary>
    Private Sub sMakeKantan()
        Dim i As Integer

        If pintClassSEL = 1 Then
            gintClass = 0 '初めに初期化
            ' With the room option ticked, the class loader receives the option state and the room
            ' count is cleared here as well.
            If chkRoomOP1.CheckState = 1 Then gintRoom = 0
            Call fileinout.subClassGet(TextCSVFile(0).Text, chkRoomOP1.CheckState)
            Call subColCRset()
        End If
        If pintRoomSEL = 1 Then
            ' The room count is kept only when the option is ticked and classes were loaded this
            ' time. In that case subRoomGet runs without clearing the rooms the class load
            ' produced; otherwise rooms start from zero.
            If chkRoomOP1.CheckState <> 1 Or pintClassSEL <> 1 Then
                gintRoom = 0 '初めに初期化
            End If
            Call fileinout.subRoomGet(TextCSVFile(3).Text)
            ' subColCRset recolors both classes and rooms, so it runs after either load.
            Call subColCRset()
        End If
        If pintLessonSEL = 1 Then
            gintLesson = 0 '初めに初期化
            Call fileinout.subKamGet(TextCSVFile(1).Text)
            Call subColLset()
        End If
        If pintTeachSEL = 1 Then
            gintTeach = 0 '初めに初期化
            Call fileinout.subTeachGet(TextCSVFile(2).Text)
            Call subColTset()
        End If

        ' Uses the current counts, including lists not reloaded now. For example, if teachers were
        ' loaded earlier and only classes are reloaded, sTanninSet still runs for every class
        ' 1..gintClass.
        If gintClass > 0 And gintTeach > 0 Then
            For i = 1 To gintClass
                Call MainAndSub.sTanninSet(i)
            Next
        End If


    End Sub

    ''' <summary>
    ''' Colors classes and rooms in two passes each. The first pass colors by the strZoku1 grade
    ''' value; the second colors the still-uncolored entries by the first character of their name.
    ''' </summary>
    Private Sub subColCRset()
        Dim i As Integer
        Dim j As Integer
        Dim mpchr As String
        Dim USEcolNUM As Integer

        For i = 1 To gintClass
            ' lngColor 0 marks an entry as uncolored for the second pass.
            Class_Renamed(i).lngColor = 0
            If Trim(Class_Renamed(i).strZoku1) <> "" Then
                ' strZoku1 is trimmed and compared with the 19 gstrNEN entries; the first match
                ' supplies glngNENColor(j). With no match the entry stays 0.
                For j = 1 To 19 '1-4nen
                    If Trim(Class_Renamed(i).strZoku1) = gstrNEN(j) Then
                        Class_Renamed(i).lngColor = glngNENColor(j)
                        Exit For
                    End If
                Next j
            End If
        Next i
        '-----
        '頭のカナが同じ科目は同じ色に
        '-----
        mpchr = ""
        USEcolNUM = 0
        ' Only uncolored entries are handled. The palette index advances when the first character
        ' differs from that of the previous uncolored entry, so names A1, A2, B1 get slots 1, 1,
        ' 2. Non-adjacent entries with the same initial get new slots: A, B, A gives 1, 2, 3.
        For i = 1 To gintClass
            If Class_Renamed(i).lngColor = 0 Then
                If Strings.Left(Class_Renamed(i).strName, 1) <> mpchr Then
                    mpchr = Strings.Left(Class_Renamed(i).strName, 1)
                    USEcolNUM = USEcolNUM + 1
                    ' The counter wraps after slot 32 back to slot 1, so a 33rd initial reuses the
                    ' first color.
                    If USEcolNUM > 32 Then USEcolNUM = 1
                End If
                Class_Renamed(i).lngColor = glngColorTBL(USEcolNUM)
            End If
        Next i

        ' Rooms repeat both passes with their own counter, which restarts from zero.
        For i = 1 To gintRoom
            Room(i).lngColor = 0
            If Trim(Room(i).strZoku1) <> "" Then
                For j = 1 To 19 '1-4nen
                    If Trim(Room(i).strZoku1) = gstrNEN(j) Then
                        Room(i).lngColor = glngNENColor(j)
                        Exit For
                    End If
                Next j
            End If
        Next i
        '-----
        '頭のカナが同じ科目は同じ色に
        '-----
        mpchr = ""
        USEcolNUM = 0
        For i = 1 To gintRoom
            If Room(i).lngColor = 0 Then
                If Strings.Left(Room(i).strName, 1) <> mpchr Then
                    mpchr = Strings.Left(Room(i).strName, 1)
                    USEcolNUM = USEcolNUM + 1
                    If USEcolNUM > 32 Then USEcolNUM = 1
                End If
                Room(i).lngColor = glngColorTBL(USEcolNUM)
            End If
        Next i


    End Sub
    ''' <summary>
    ''' Colors subjects first by their strZoku2 group text, giving one palette slot per distinct
    ''' group. Entries left uncolored then get colors by the first character of their name,
    ''' continuing the slot numbering.
    ''' </summary>
    Private Sub subColLset()
        Dim i As Integer
        Dim j As Integer
        Dim mpchr As String
        Dim USEcolNUM As Integer

        USEcolNUM = 0

        ' gstrColor(j) holds the group text assigned to palette slot j. It is shared with
        ' subColTset, so it is cleared here. Slot 0 is never written and stays empty.
        For j = 0 To 32
            gstrColor(j) = "" '32色使える
        Next j

        '自由拡大の科目(教科名)で色決め
        For i = 1 To gintLesson
            Lesson(i).lngColor = 0
            If Trim(Lesson(i).strZoku2) <> "" Then
                ' Only slots up to USEcolNUM are searched. Slot 0 is empty and the trimmed text is
                ' non-empty, so slot 0 never matches.
                For j = 0 To USEcolNUM '使っている色に一致するか調べる
                    If Trim(Lesson(i).strZoku2) = gstrColor(j) Then
                        Lesson(i).lngColor = glngColorTBL(j)
                        Exit For
                    End If
                Next j
                '使っていない色なら割り当てる
                If Lesson(i).lngColor = 0 Then
                    ' The counter stops at 32. Once 32 distinct groups exist, each further new
                    ' group takes slot 32 and overwrites the text stored there, so a later entry
                    ' of the earlier group gets a new slot.
                    If USEcolNUM < 32 Then USEcolNUM = USEcolNUM + 1
                    gstrColor(USEcolNUM) = Trim(Lesson(i).strZoku2)
                    Lesson(i).lngColor = glngColorTBL(USEcolNUM)
                End If
            End If
        Next i
        '自由拡大で黒になった科目は頭のカナで色を決める
        mpchr = ""
        ' The counter carries over from the group pass. If three groups used slots 1-3, the first
        ' initial-based entry gets slot 4; past 32 it wraps to 1 and can share a group color.
        USEcolNUM = USEcolNUM
        For i = 1 To gintLesson
            If Lesson(i).lngColor = 0 Then
                If Strings.Left(Lesson(i).strName, 1) <> mpchr Then
                    mpchr = Strings.Left(Lesson(i).strName, 1)
                    USEcolNUM = USEcolNUM + 1
                    If USEcolNUM > 32 Then USEcolNUM = 1
                End If
                Lesson(i).lngColor = glngColorTBL(USEcolNUM)
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Same two-pass scheme for teachers. gstrColor is cleared again, so after sMakeKantan it holds
    ''' the teacher groups whenever teachers were loaded.
    ''' </summary>
    Private Sub subColTset()
        Dim i As Integer
        Dim j As Integer
        Dim mpchr As String
        Dim USEcolNUM As Integer

        USEcolNUM = 0

        For j = 0 To 32
            gstrColor(j) = "" '32色使える
        Next j

        '自由拡大の科目(教科名)で色決め
        For i = 1 To gintTeach
            Teach(i).lngColor = 0
            If Trim(Teach(i).strZoku2) <> "" Then
                For j = 0 To USEcolNUM '使っている色に一致するか調べる
                    If Trim(Teach(i).strZoku2) = gstrColor(j) Then
                        Teach(i).lngColor = glngColorTBL(j)
                        Exit For
                    End If
                Next j
                '使っていない色なら割り当てる
                If Teach(i).lngColor = 0 Then
                    If USEcolNUM < 32 Then USEcolNUM = USEcolNUM + 1
                    gstrColor(USEcolNUM) = Trim(Teach(i).strZoku2)
                    Teach(i).lngColor = glngColorTBL(USEcolNUM)
                End If
            End If
        Next i

        mpchr = ""
        USEcolNUM = USEcolNUM
        For i = 1 To gintTeach
            If Teach(i).lngColor = 0 Then
                If Strings.Left(Teach(i).strName, 1) <> mpchr Then
                    mpchr = Strings.Left(Teach(i).strName, 1)
                    USEcolNUM = USEcolNUM + 1
                    If USEcolNUM > 32 Then USEcolNUM = 1
                End If
                Teach(i).lngColor = glngColorTBL(USEcolNUM)
            End If
        Next i


    End Sub


    Private Sub Check1_Click()

    End Sub

    Private Sub ChkLesson_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkLesson.CheckStateChanged

        ' CheckState 1 is Checked; 2 (Indeterminate) is stored too but does not trigger loading.
        pintLessonSEL = ChkLesson.CheckState

        ' Disable first and re-enable only when checked, so both states need one path.
        Me.TextCSVFile(1).Enabled = False
        Me.ComCSVFile(1).Enabled = False

        If ChkLesson.CheckState = 1 Then
            Me.TextCSVFile(1).Enabled = True
            Me.ComCSVFile(1).Enabled = True
        End If

    End Sub

    Private Sub ChkClass_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkClass.CheckStateChanged

        pintClassSEL = ChkClass.CheckState

        Me.TextCSVFile(0).Enabled = False
        Me.ComCSVFile(0).Enabled = False
        ' chkRoomOP1 is enabled only when both Class and Room are checked; both handlers recompute
        ' it.
        chkRoomOP1.Enabled = False

        If ChkClass.CheckState = 1 Then
            Me.TextCSVFile(0).Enabled = True
            Me.ComCSVFile(0).Enabled = True
            If ChkRoom.CheckState = 1 Then
                chkRoomOP1.Enabled = True
            End If

        End If

    End Sub
    Private Sub ChkRoom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkRoom.CheckStateChanged

        pintRoomSEL = ChkRoom.CheckState

        Me.TextCSVFile(3).Enabled = False
        Me.ComCSVFile(3).Enabled = False
        chkRoomOP1.Enabled = False

        If ChkRoom.CheckState = 1 Then
            Me.TextCSVFile(3).Enabled = True
            Me.ComCSVFile(3).Enabled = True
            If ChkClass.CheckState = 1 Then
                chkRoomOP1.Enabled = True
            End If
        End If

    End Sub

    Private Sub ChkTeach_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkTeach.CheckStateChanged

        pintTeachSEL = ChkTeach.CheckState
        Me.TextCSVFile(2).Enabled = False
        Me.ComCSVFile(2).Enabled = False

        If ChkTeach.CheckState = 1 Then
            Me.TextCSVFile(2).Enabled = True
            Me.ComCSVFile(2).Enabled = True
        End If
    End Sub

    Private Sub ComCSVFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComCSVFile_2.Click, _ComCSVFile_1.Click, _ComCSVFile_3.Click, _ComCSVFile_0.Click
        ' The Tag of each browse button holds its array index, converted by late binding.
        Dim Index As Integer = eventSender.Tag
        Dim pstrFile As String 'ファイル名(フルパス)
        ' The room box passes 9, and the other three pass 8, as fstrGetPathName's first argument.
        If Index = 3 Then
            pstrFile = fstrGetPathName(9, TextCSVFile(Index).Text)
        Else
            pstrFile = fstrGetPathName(8, TextCSVFile(Index).Text)
        End If
        ' An empty result leaves the current path unchanged.
        If pstrFile <> "" Then
            TextCSVFile(Index).Text = pstrFile
        End If
    End Sub

    Private Sub ComMae_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComMae_0.Click
        Dim Index As Integer = eventSender.Tag
        If Index <> 0 Then Exit Sub
        ' Value 2 sends FormClosing into its 2/7 branch: no prompt, nothing loaded, and the
        ' previous mode is restored.
        modeFLG = 2
        Me.Close()
    End Sub

    Private Sub ComTUGI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComTUGI_2.Click
        Dim Index As Integer = eventSender.Tag

        '未入力の時と入力域選択時のエラー対応
        If ChkClass.CheckState = 1 Then
            If TextCSVFile(0).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                ComCSVFile(0).Focus()
                Exit Sub
            Else
                ' Calls the Leave handler directly. Because the clicked Next button is the active
                ' control, the existence check runs there. On failure that handler selects the
                ' text, so SelectionLength > 0 signals the error.
                Call TextCSVFile_Leave(TextCSVFile(0), New System.EventArgs())
                If TextCSVFile(0).SelectionLength > 0 Then
                    ComCSVFile(0).Focus() '入力域選択エラーの時の対応
                    Exit Sub
                End If
            End If

        End If
        If ChkLesson.CheckState = 1 Then
            If TextCSVFile(1).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                ComCSVFile(1).Focus()
                Exit Sub
            Else
                Call TextCSVFile_Leave(TextCSVFile(1), New System.EventArgs())
                If TextCSVFile(1).SelectionLength > 0 Then
                    ComCSVFile(1).Focus() '入力域選択エラーの時の対応
                    Exit Sub
                End If
            End If
        End If
        If ChkTeach.CheckState = 1 Then
            If TextCSVFile(2).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                ComCSVFile(2).Focus()
                Exit Sub
            Else
                Call TextCSVFile_Leave(TextCSVFile(Index), New System.EventArgs())
                If TextCSVFile(2).SelectionLength > 0 Then
                    ComCSVFile(2).Focus() '入力域選択エラーの時の対応
                    Exit Sub
                End If
            End If
        End If
        If ChkRoom.CheckState = 1 Then
            If TextCSVFile(3).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                ComCSVFile(3).Focus()
                Exit Sub
            Else
                Call TextCSVFile_Leave(TextCSVFile(3), New System.EventArgs())
                If TextCSVFile(3).SelectionLength > 0 Then
                    ComCSVFile(3).Focus() '入力域選択エラーの時の対応
                    Exit Sub
                End If
            End If
        End If
        ' Value 0 makes FormClosing load the lists without asking.
        modeFLG = 0
        Me.Close()

    End Sub

    Private Sub frmSetteiWZ1a_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        ' Builds the control arrays from the named controls. Each array index equals the control's
        ' Tag, which the shared handlers use.
        ReDim ComCSVFile(3)
        ReDim ComMae(0)
        ReDim ComTUGI(2)
        ReDim TextCSVFile(3)

        ComCSVFile(0) = _ComCSVFile_0
        ComCSVFile(1) = _ComCSVFile_1
        ComCSVFile(2) = _ComCSVFile_2
        ComCSVFile(3) = _ComCSVFile_3
        ComMae(0) = _ComMae_0
        ComTUGI(2) = _ComTUGI_2
        TextCSVFile(0) = _TextCSVFile_0
        TextCSVFile(1) = _TextCSVFile_1
        TextCSVFile(2) = _TextCSVFile_2
        TextCSVFile(3) = _TextCSVFile_3

        ' At 15 twips per pixel, a ratio of 1 gives a height of 280 and a width of 413 (6200/15 =
        ' 413.33, rounded on Integer assignment).
        Me.Height = 4200 / 15 / GSngSysFntHRatio
        Me.Width = 6200 / 15 / GSngSysFntHRatio

        ' Stays 1 while this form is open; each closing path resets it to 0.
        gintDAME = 1

        AtodeFLG = 0 'リサイズ時の再入

        ' Saved so the Back/No path can restore the mode.
        gintModeBAK = gintModeFLG

        Me.CenterToParent() '意味なし
        ' The main window is disabled here and re-enabled in FormClosing.
        mdi2020.Instance.Enabled = False

        frmAutoReport.Instance.Hide()

        '初期処理
        modeFLG = 1

        '手入力の後で簡単設定を行った場合の警告
        If gintJyugyo > 0 Or gintSJyugyo > 0 Then
            ' Shown only when lessons are already registered.
            Call MessageBox.Show(mdi2020.Instance, "授業の登録後に名称の簡単設定を行うと、授業設定も影響を受け、エラー原因となる場合があります。" & vbCr & vbCr & "名称の簡単設定を行った後は、必ず授業の再設定を行ってください。", "警告：すでに授業が登録されています", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        FClass.Enabled = True
        FClass.Visible = True
        FClass.Top = 0
        FClass.Left = 0

        '参照ボタンをすべて無効にする
        ComCSVFile(0).Enabled = False
        ComCSVFile(1).Enabled = False
        ComCSVFile(2).Enabled = False
        ComCSVFile(3).Enabled = False
        '入力域ボックスをすべて閉じる
        TextCSVFile(0).Enabled = False
        TextCSVFile(1).Enabled = False
        TextCSVFile(2).Enabled = False
        TextCSVFile(3).Enabled = False

        '前回使用したファイルを読み込む
        Call fileinout.subGakujjiniGet()

        'チェックボックスにも反映

        If fileinout.gstrClassFile <> "" Then
            ' Only files that still exist are ticked. Setting CheckState raises CheckStateChanged,
            ' which sets pint*SEL, so a remembered file is reloaded on Next unless the user
            ' unticks it.
            If System.IO.File.Exists(fileinout.gstrClassFile) = True Then
                ChkClass.CheckState = 1
                'クラスファイルの欄に設定と同じファイル名が入っている場合、すでに前回使用した設定が行われていることを示す
                TextCSVFile(0).Text = fileinout.gstrClassFile
            End If
        End If
        If fileinout.gstrRoomFile <> "" Then
            If System.IO.File.Exists(fileinout.gstrRoomFile) = True Then
                ChkRoom.CheckState = CheckState.Checked
                TextCSVFile(3).Text = fileinout.gstrRoomFile
            End If
        End If
        If fileinout.gstrLessonFile <> "" Then
            If System.IO.File.Exists(fileinout.gstrLessonFile) = True Then
                ChkLesson.CheckState = CheckState.Checked
                TextCSVFile(1).Text = fileinout.gstrLessonFile
            End If
        End If
        If fileinout.gstrTeachFile <> "" Then
            If System.IO.File.Exists(fileinout.gstrTeachFile) = True Then
                ChkTeach.CheckState = CheckState.Checked
                TextCSVFile(2).Text = fileinout.gstrTeachFile
            End If
        End If

        ' The guide text is shown only once per run, because the flag is set right after.
        If MESfrmSetteiWZ1a = 0 Then
            gstrGuideMES(1) = "授業を構成する四つの要素、「クラス・教室・科目・先生」を登録します。" & vbCr & vbCr & "エクセルで作成したテキストファイルから読み込みます。" & vbCr & vbCr & "エクセルから出力したファイルが必要です。"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmSetteiWZ1a = 1
        End If

    End Sub

    Private Sub frmSetteiWZ1a_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Reapplies the Load size on every resize, so the form keeps a fixed size.
        Me.Height = 4200 / 15 / GSngSysFntHRatio
        Me.Width = 6200 / 15 / GSngSysFntHRatio
    End Sub

    Private Sub frmSetteiWZ1a_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim i As Integer
        Dim lngCnt As Integer

        ' Close-box path: Yes 6 loads, No 7 discards, and Cancel 2 keeps the form open.
        If modeFLG = 1 Then
            modeFLG = MessageBox.Show(mdi2020.Instance, "簡単設定の内容を有効にして終了しますか", "簡単設定の終了", MessageBoxButtons.YesNoCancel)
            If modeFLG = 2 Then
                eventArgs.Cancel = True
                Exit Sub
            End If
        End If
        ' Hidden before the loading work starts.
        Me.Visible = False

        Select Case modeFLG
            ' Back or No: restore the mode and menus, re-enable the main window and show the
            ' report window. Nothing is loaded.
            Case 2, 7

                gintModeFLG = gintModeBAK
                Call MainAndSub.subMenuSET()

                mdi2020.Instance.Enabled = True
                gintDAME = 0
                frmAutoReport.Instance.Show()
                frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
                Exit Sub
            Case 0, 6

                ' gintItteFLG is saved and set to 0 for the sItteCLEAR call, then restored.
                i = ItteModosi.gintItteFLG
                ItteModosi.gintItteFLG = 0
                Call ItteModosi.sItteCLEAR()
                ItteModosi.gintItteFLG = i

                Call sMakeKantan() '簡単設定を行う

                ' The count is taken after loading and before the rebuild call. It decides below
                ' whether to ask about deleting existing lessons.
                lngCnt = gintJyugyo + gintSJyugyo

                Call AIgogo.sJSLHRsetALL()
                System.Windows.Forms.Application.DoEvents()
                gintModeFLG = 2
                Call MainAndSub.subMenuSET()
                gintUpdateFlg = 1

        End Select

        ' If any list is empty, the continue question is skipped in favour of an informational
        ' message.
        If gintClass = 0 Or gintRoom = 0 Or gintLesson = 0 Or gintTeach = 0 Then
            AtodeFLG = 1
        End If

        If modeFLG = 0 Or modeFLG = 6 Then
            If AtodeFLG = 0 Then
                ' Yes (6) opens the next wizard form; No (7) falls to the cleanup branch.
                modeFLG = MessageBox.Show(mdi2020.Instance, "引き続き、授業の簡単設定をおこないますか？", "問い合わせ", MessageBoxButtons.YesNo)
            Else
                Call MessageBox.Show(mdi2020.Instance, "設定を終わったあとで、授業の簡単設定を行うと、学年単位に授業を一括登録できます。", "簡単設定")
                modeFLG = 0
            End If

            If modeFLG = 6 Then
                gintDAME = 0
                mdi2020.Instance.Enabled = True
                JKantan.KYomuFlg = 0
                ' frmSetteiWZ2a is used when lessons already exist, otherwise frmSetteiWZ2. Either
                ' is shown modally with the main window as owner.
                If gintJyugyo > 0 Or gintSJyugyo > 0 Then
                    frmSetteiWZ2a.Instance.ShowDialog(mdi2020.Instance)
                Else
                    frmSetteiWZ2.Instance.ShowDialog(mdi2020.Instance)
                End If

            Else

                ' Asks only when lessons existed before. Yes zeroes both lesson counts and
                ' rebuilds; No calls JKantan.sJSCheck and then rebuilds.
                If lngCnt > 0 Then '授業がある時の対応
                    Select Case MessageBox.Show(mdi2020.Instance, "現在登録されている授業を削除しますか", "確認", MessageBoxButtons.YesNo)
                        Case System.Windows.Forms.DialogResult.Yes
                            '現在の授業設定を削除し白紙
                            gintJyugyo = 0
                            gintSJyugyo = 0
                            AIgogo.sJSLHRsetALL()
                            Call MainAndSub.sJSSETALL(False)
                        Case System.Windows.Forms.DialogResult.No
                            '移行・授業情報を修正(ただし音楽などは移行されない)
                            Call JKantan.sJSCheck()
                            Call MainAndSub.sJSSETALL(False)
                    End Select
                End If
                gintDAME = 0
                mdi2020.Instance.Enabled = True
                frmAutoReport.Instance.Show()
                frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
            End If

        Else
            gintDAME = 0
            mdi2020.Instance.Enabled = True
            frmAutoReport.Instance.Show()
            frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
        End If
        ' Runs on every path that reaches the end, after the loading branches.
        Call MainAndSub.sJSSETALL(True)

        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Checks a box only while the Next button is the active control, so moving between boxes
    ''' raises no error. The check runs only for a box whose list is checked.
    ''' </summary>
    Private Sub TextCSVFile_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextCSVFile_0.Leave, _TextCSVFile_1.Leave, _TextCSVFile_2.Leave, _TextCSVFile_3.Leave
        Dim Index As Integer = eventSender.Tag
        Select Case Index

            Case 0 'クラス
                If ChkClass.CheckState = 1 And Me.ActiveControl.Name = "_ComTUGI_2" Then
                    If basCommon.FileExists(TextCSVFile(Index).Text) = False Then
                        MessageBox.Show(mdi2020.Instance, "指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                        Call MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If
            Case 1 '科目
                If ChkLesson.CheckState = 1 And Me.ActiveControl.Name = "_ComTUGI_2" Then
                    If basCommon.FileExists(TextCSVFile(Index).Text) = False Then
                        MessageBox.Show(mdi2020.Instance, "指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                        Call MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If
            Case 2 '先生
                If ChkTeach.CheckState = 1 And Me.ActiveControl.Name = "_ComTUGI_2" Then
                    If basCommon.FileExists(TextCSVFile(Index).Text) = False Then
                        MessageBox.Show(mdi2020.Instance, "指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                        Call MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If
            Case 3 '教室
                If ChkRoom.CheckState = 1 And Me.ActiveControl.Name = "_ComTUGI_2" Then
                    If basCommon.FileExists(TextCSVFile(Index).Text) = False Then
                        MessageBox.Show(mdi2020.Instance, "指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                        Call MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If
        End Select
        System.Windows.Forms.Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Reapplies all four handlers so that enabled states match the check states. An unchanged
    ''' CheckState raises no event during Load, so the handlers may not have run there.
    ''' </summary>
    Private Sub frmSetteiWZ1a_Shown(sender As Object, e As EventArgs) Handles Me.Shown


        ChkClass_CheckStateChanged(ChkClass, New System.EventArgs)
        ChkRoom_CheckStateChanged(ChkRoom, New System.EventArgs)
        ChkLesson_CheckStateChanged(ChkLesson, New System.EventArgs)
        ChkTeach_CheckStateChanged(ChkTeach, New System.EventArgs)


    End Sub
End Class
