' Drives a three-page setup wizard that registers classes with rooms, lessons and teachers. Each
' part can come from automatic generation or built-in subject sets, an earlier timetable file, a
' text file, or be left for later. Only one of the stacked frames FClass, FLesson and FTeach shows
' at a time. The Next and Back buttons validate a page, record its choice in pintClassSEL,
' pintLessonSEL or pintTeachSEL, and swap frames, while check boxes and counts are written to the
' registry as they change once SFin is set. No data is loaded until FormClosing: it reads modeFLG
' to either discard, or to clear undo data, run sMakeKantan, rebuild lesson data and optionally
' open lesson setup.
Imports VB = Microsoft.VisualBasic

Partial Public Class frmSetteiWZ
    Inherits System.Windows.Forms.Form

    Private Shared _instance As frmSetteiWZ
    ''' <summary>
    ''' Returns the shared form, creating a new one whenever none exists or the last one was
    ''' disposed by closing, so reopening the wizard gets fresh controls and Load runs again.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frmSetteiWZ
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmSetteiWZ
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Control arrays are built in Load from the designer's _Name_N controls. Each control's Tag
    ''' holds its index, which the shared event handlers use to pick the element. They are Nothing
    ''' until Load has run.
    ''' </summary>
    Public CheckCLS() As System.Windows.Forms.CheckBox
    Public CheckKamoku() As System.Windows.Forms.CheckBox
    Public CheckNen() As System.Windows.Forms.CheckBox
    Public Checkh() As System.Windows.Forms.CheckBox
    Public ComCSVFile() As System.Windows.Forms.Button
    Public ComJikanFile() As System.Windows.Forms.Button
    Public ComMae() As System.Windows.Forms.Button
    Public ComTUGI() As System.Windows.Forms.Button
    ''' <summary>
    ''' Index equals the selection code that sMakeKantan reads: 0 automatic, 1 timetable file, 2
    ''' text file, 3 later. OptLesson uses the same codes.
    ''' </summary>
    Public OptClass() As System.Windows.Forms.RadioButton
    Public OptLesson() As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Element 0 is Nothing, so the three teacher radios at 1 to 3 share their codes with the class
    ''' and lesson groups.
    ''' </summary>
    Public OptTeach() As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Element 0 holds the grade count and element 1 the classes per grade, both used by automatic
    ''' class generation.
    ''' </summary>
    Public Text1() As REMOVEcrlfTextBox
    ''' <summary>
    ''' Element 0 is the class file, 1 the lesson file, 2 the teacher file and 3 the separate room
    ''' file.
    ''' </summary>
    Public TextCSVFile() As REMOVEcrlfTextBox
    ''' <summary>
    ''' Element 0 is the class page, 1 the lesson page and 2 the teacher page; the same order
    ''' applies to ComJikanFile.
    ''' </summary>
    Public TextJikanFile() As REMOVEcrlfTextBox

    ''' <summary>
    ''' FormClosing also sees 2, set by Back on the first page, and MessageBox results stored back
    ''' into this field (DialogResult Yes = 6, No = 7, Cancel = 2). The values 2 and 7 discard,
    ''' while 0 and 6 apply.
    ''' </summary>
    Dim modeFLG As Integer  '0=tugi 1:ima
    ''' <summary>
    ''' Bits add up when several parts are deferred; for example, classes and teachers left for
    ''' later give 1 + 4 = 5. Any nonzero value skips the question about continuing to lesson setup.
    ''' </summary>
    Dim AtodeFLG As Integer '1=クラス　２＝科目 ４＝先生

    ''' <summary>
    ''' Set by the radio handlers and again by the Next buttons, then read by sMakeKantan when the
    ''' form closes with the settings applied.
    ''' </summary>
    Dim pintClassSEL As Integer
    Dim pintLessonSEL As Integer
    Dim pintTeachSEL As Integer

    ''' <summary>
    ''' Stays False until Load has filled the control arrays. Handlers that index those arrays
    ''' return early while it is False.
    ''' </summary>
    Dim SFin As Boolean = False

    ''' <summary>
    ''' Loads classes with rooms, then lessons, then teachers according to the three selection
    ''' codes. Each source first zeroes the matching global count, so the load replaces the previous
    ''' list rather than appending to it. FormClosing calls this after clearing the undo data.
    ''' </summary>
    Friend Sub sMakeKantan()
        '-------------------------------------------------------------------------------
        ' 機能      :簡単設定が選択された
        '
        ' 返り値    :なし
        '-------------------------------------------------------------------------------
        Dim a As Integer

        Select Case pintClassSEL
            Case 0  ' 自動生成
                gintClass = 0                               'ｸﾗｽ数ｸﾘｱ
                gintRoom = 0                                '教室数クリア
                sMakeClassRoom()                            ' ｸﾗｽ･教室を生成
                subColCRset()                               '色のラベル設定
            Case 1  ' JikanFile
                gintClass = 0
                gintRoom = 0
                ' The reader is chosen by file extension. "x.IDE" lowercases to "ide" and "x.idex"
                ' passes the trimmed four-character test; both go to funGetIdeFile2. Any other
                ' name goes to subGetiddFILE. Each section passes its own fixed second argument.
                If LCase(VB.Right$(TextJikanFile(0).Text, 3)) = "ide" _
                                        OrElse LCase(VB.Right$(Trim(TextJikanFile(0).Text), 4)) = "idex" Then
                    With TextJikanFile(0)
                        fileinout.funGetIdeFile2(.Text, " CR   ")
                    End With
                Else
                    a = fileinout.subGetiddFILE(TextJikanFile(0).Text, " C    ")
                    subColCRset()
                End If
            Case 2  ' CSVFile
                gintClass = 0                               'ｸﾗｽ数ｸﾘｱ
                gintRoom = 0                                '教室数クリア
                fileinout.subClassGet(TextCSVFile(0).Text, 1)  '読み込み
                ' The separate room file is read only while Checkroom is ticked.
                If Checkroom.CheckState = CheckState.Checked Then
                    fileinout.subRoomGet(TextCSVFile(3).Text)   'あったらその教室
                End If
                subColCRset()                               '色のラベル設定
            Case 3  ' Atode
                ' A plain assignment is enough because this is the first section to touch AtodeFLG
                ' after Load reset it to 0; the lesson and teacher sections add their bits.
                AtodeFLG = 1  'Junbi当日は、対象にならない
        End Select

        Select Case pintLessonSEL
            Case 0  ' Standard
                gintLesson = 0                              'ｸﾗｽ数ｸﾘｱ
                ' Each ticked box among the 16 subject sets is read from gstrAplPath plus its
                ' caption plus ".dat". Several sets accumulate after the single clear above.
                For a = 0 To 15
                    If CheckKamoku(a).CheckState = CheckState.Checked Then
                        fileinout.subKamGet(gstrAplPath & CheckKamoku(a).Text & ".dat")   '読み込み
                    End If
                Next
                subColLset()                               '色のラベル設定
            Case 1  ' JikanFile
                gintLesson = 0                              'ｸﾗｽ数ｸﾘｱ
                If LCase(VB.Right$(TextJikanFile(1).Text, 3)) = "ide" _
                                        OrElse LCase(VB.Right$(Trim(TextJikanFile(1).Text), 4)) = "idex" Then
                    With TextJikanFile(1)
                        fileinout.funGetIdeFile2(.Text, "   L  ")
                    End With
                Else
                    a = fileinout.subGetiddFILE(TextJikanFile(1).Text, "  L   ")
                    subColLset()                               '色のラベル設定
                End If
            Case 2  ' CSVFile
                gintLesson = 0                              'ｸﾗｽ数ｸﾘｱ
                fileinout.subKamGet(TextCSVFile(1).Text)  '読み込み
                subColLset()                               '色のラベル設定
            Case 3  ' Atode
                AtodeFLG = AtodeFLG + 2
        End Select

        Select Case pintTeachSEL
            ' Code 0 leaves the current teacher list untouched.
            Case 0  ' Standard
            Case 1  ' JikanFile
                gintTeach = 0                       '先生リストクリア
                If LCase(VB.Right$(TextJikanFile(2).Text, 3)) = "ide" _
                                            OrElse LCase(VB.Right$(Trim(TextJikanFile(2).Text), 4)) = "idex" Then
                    With TextJikanFile(2)
                        fileinout.funGetIdeFile2(.Text, "    T ")
                    End With
                Else
                    a = fileinout.subGetiddFILE(TextJikanFile(2).Text, "   T  ")
                    subColTset()
                End If
            Case 2  ' CSVFile
                gintTeach = 0                       '先生リストクリア
                fileinout.subTeachGet(TextCSVFile(2).Text)
                subColTset()
            Case 3  ' Atode
                AtodeFLG = AtodeFLG + 4
        End Select

        ' After all three sections have loaded, sTanninSet runs once for each class from 1 to
        ' gintClass. It is skipped when no class exists.
        If gintClass > 0 Then
            Dim i As Integer
            For i = 1 To gintClass
                MainAndSub.sTanninSet(i)
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Generates classes and rooms from the grade count, classes per grade and the naming check
    ''' boxes, then adds the room list from a fixed data file. On Error Resume Next lets later steps
    ''' run even if an earlier one fails.
    ''' </summary>
    Private Sub sMakeClassRoom()
        '-------------------------------------------------------------------------------
        ' 機能      : クラス・教室の自動生成
        '
        ' 返り値    : なし
        '-------------------------------------------------------------------------------
        Dim gnen As Integer
        Dim gclass As Integer
        Dim hfstr As String
        Dim Nen As Integer
        Dim CLS As Integer
        On Error Resume Next

        ' Val yields 0 for non-numeric text; Text1_Leave normally keeps both values within 1 to
        ' 24.
        gnen = Val(Text1(0).Text)
        gclass = Val(Text1(1).Text)
        ' Checkh(0) puts a full-width dash between the grade part and the class part of generated
        ' names.
        If Checkh(0).CheckState = CheckState.Checked Then
            hfstr = "－"
        Else
            hfstr = ""
        End If

        '時間割に表示するクラスか（常に表示する）
        Nen = 0
        ' Nen and CLS are bit sums of the ticked boxes: CheckNen 0 and 1 give 1 and 2, and
        ' CheckCLS 0, 1 and 2 give 1, 2 and 4. For example, CheckCLS(0) and CheckCLS(2) ticked
        ' give CLS = 5.
        If CheckNen(0).CheckState = CheckState.Checked Then
            Nen = 1
        End If
        If CheckNen(1).CheckState = CheckState.Checked Then
            Nen = Nen + 2
        End If

        CLS = 0
        '通常クラスか
        If CheckCLS(0).CheckState = CheckState.Checked Then
            CLS = CLS + 1
        End If
        If CheckCLS(1).CheckState = CheckState.Checked Then
            CLS = CLS + 2
        End If
        If CheckCLS(2).CheckState = CheckState.Checked Then
            CLS = CLS + 4
        End If

        ' Six grades with both the TYUU and KOUK flags set use the TK variant. With just those two
        ' flags set, Load's default grade count also comes to 3 + 3 = 6.
        If gnen = 6 And GetSetting("ideaAI2026T", "USER", "TYUU", 0) = 1 And GetSetting("ideaAI2026T", "USER", "KOUK", 0) = 1 Then
            MainAndSub.subMakeClassRoomTK(gnen, gclass, hfstr, Nen, CLS, _Checkh_1.Checked, True)
        Else
            'クラスと教室を作成します
            MainAndSub.subMakeClassRoom(gnen, gclass, hfstr, Nen, CLS, _Checkh_1.Checked, True)
        End If

        '共通教室を作成します
        fileinout.subRoomGet(gstrAplPath & "特別教室.dat")

        ' Restores normal error handling before returning.
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Saves each class-label box to the KNTN section as soon as it changes, keyed by its Tag. The
    ''' SFin guard returns before Load has built the arrays.
    ''' </summary>
    Private Sub CheckCLS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CheckCLS_0.CheckStateChanged, _CheckCLS_1.CheckStateChanged, _CheckCLS_2.CheckStateChanged
        If SFin = False Then Exit Sub
        Select Case CInt(eventSender.Tag)
            Case 0
                SaveSetting("ideaAI2026T", "KNTN", "CLSC0", CheckCLS(0).CheckState)
            Case 1
                SaveSetting("ideaAI2026T", "KNTN", "CLSC1", CheckCLS(1).CheckState)
            Case 2
                SaveSetting("ideaAI2026T", "KNTN", "CLSC2", CheckCLS(2).CheckState)
        End Select
    End Sub

    ''' <summary>
    ''' Same pattern for the dash and narrow-text boxes, keys HFNC0 and HFNC1.
    ''' </summary>
    Private Sub Checkh_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Checkh_0.CheckStateChanged, _Checkh_1.CheckStateChanged
        If SFin = False Then Exit Sub
        Select Case CInt(eventSender.Tag)
            Case 0
                SaveSetting("ideaAI2026T", "KNTN", "HFNC0", Checkh(0).CheckState)
            Case 1
                SaveSetting("ideaAI2026T", "KNTN", "HFNC1", Checkh(1).CheckState)
        End Select
    End Sub

    ''' <summary>
    ''' Same pattern for the 16 subject-set boxes, keys KAMC0 to KAMC15. Load reads these keys back.
    ''' </summary>
    Private Sub CheckKamoku_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CheckKamoku_0.CheckStateChanged, _CheckKamoku_1.CheckStateChanged, _CheckKamoku_2.CheckStateChanged, _CheckKamoku_3.CheckStateChanged, _CheckKamoku_4.CheckStateChanged, _CheckKamoku_5.CheckStateChanged, _CheckKamoku_6.CheckStateChanged, _CheckKamoku_7.CheckStateChanged, _CheckKamoku_8.CheckStateChanged, _CheckKamoku_9.CheckStateChanged, _CheckKamoku_10.CheckStateChanged, _CheckKamoku_11.CheckStateChanged, _CheckKamoku_12.CheckStateChanged, _CheckKamoku_13.CheckStateChanged, _CheckKamoku_14.CheckStateChanged, _CheckKamoku_15.CheckStateChanged
        If SFin = False Then Exit Sub
        Select Case CInt(eventSender.Tag)
            Case 0
                SaveSetting("ideaAI2026T", "KNTN", "KAMC0", CheckKamoku(0).CheckState)
            Case 1
                SaveSetting("ideaAI2026T", "KNTN", "KAMC1", CheckKamoku(1).CheckState)
            Case 2
                SaveSetting("ideaAI2026T", "KNTN", "KAMC2", CheckKamoku(2).CheckState)
            Case 3
                SaveSetting("ideaAI2026T", "KNTN", "KAMC3", CheckKamoku(3).CheckState)
            Case 4
                SaveSetting("ideaAI2026T", "KNTN", "KAMC4", CheckKamoku(4).CheckState)
            Case 5
                SaveSetting("ideaAI2026T", "KNTN", "KAMC5", CheckKamoku(5).CheckState)
            Case 6
                SaveSetting("ideaAI2026T", "KNTN", "KAMC6", CheckKamoku(6).CheckState)
            Case 7
                SaveSetting("ideaAI2026T", "KNTN", "KAMC7", CheckKamoku(7).CheckState)
            Case 8
                SaveSetting("ideaAI2026T", "KNTN", "KAMC8", CheckKamoku(8).CheckState)
            Case 9
                SaveSetting("ideaAI2026T", "KNTN", "KAMC9", CheckKamoku(9).CheckState)
            Case 10
                SaveSetting("ideaAI2026T", "KNTN", "KAMC10", CheckKamoku(10).CheckState)
            Case 11
                SaveSetting("ideaAI2026T", "KNTN", "KAMC11", CheckKamoku(11).CheckState)
            Case 12
                SaveSetting("ideaAI2026T", "KNTN", "KAMC12", CheckKamoku(12).CheckState)
            Case 13
                SaveSetting("ideaAI2026T", "KNTN", "KAMC13", CheckKamoku(13).CheckState)
            Case 14
                SaveSetting("ideaAI2026T", "KNTN", "KAMC14", CheckKamoku(14).CheckState)
            Case 15
                SaveSetting("ideaAI2026T", "KNTN", "KAMC15", CheckKamoku(15).CheckState)
        End Select
    End Sub

    ''' <summary>
    ''' Same pattern for the grade-label boxes, keys NENC0 and NENC1.
    ''' </summary>
    Private Sub CheckNen_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CheckNen_0.CheckStateChanged, _CheckNen_1.CheckStateChanged
        If SFin = False Then Exit Sub
        Select Case CInt(eventSender.Tag)
            Case 0
                SaveSetting("ideaAI2026T", "KNTN", "NENC0", CheckNen(0).CheckState)
            Case 1
                SaveSetting("ideaAI2026T", "KNTN", "NENC1", CheckNen(1).CheckState)
        End Select
    End Sub

    ''' <summary>
    ''' The room file box and its browse button follow this check box. OptClass_CheckedChanged
    ''' applies the same rule when the text-file option is chosen.
    ''' </summary>
    Private Sub Checkroom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Checkroom.CheckStateChanged
        If Checkroom.CheckState = CheckState.Checked Then
            TextCSVFile(3).Enabled = True
            ComCSVFile(3).Enabled = True
        Else
            TextCSVFile(3).Enabled = False
            ComCSVFile(3).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The room file box (tag 3) passes 9 to fstrGetPathName and the other boxes pass 8. An empty
    ''' result leaves the current text unchanged.
    ''' </summary>
    Private Sub ComCSVFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComCSVFile_0.Click, _ComCSVFile_1.Click, _ComCSVFile_2.Click, _ComCSVFile_3.Click
        Dim Index As Integer = eventSender.Tag
        Select Case Index
            Case 3
                Dim POSX As String = MainAndSub.fstrGetPathName(9, TextCSVFile(Index).Text)
                If POSX <> "" Then
                    TextCSVFile(Index).Text = POSX
                End If
            Case Else
                Dim POSX As String = MainAndSub.fstrGetPathName(8, TextCSVFile(Index).Text)
                If POSX <> "" Then
                    TextCSVFile(Index).Text = POSX
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Browse buttons for the three timetable file boxes. An empty result from fstrGetPathName
    ''' keeps the old path.
    ''' </summary>
    Private Sub ComJikanFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComJikanFile_0.Click, _ComJikanFile_1.Click, _ComJikanFile_2.Click
        Dim Index As Integer = eventSender.Tag
        Dim POSX As String = MainAndSub.fstrGetPathName(3, TextJikanFile(Index).Text)
        If POSX <> "" Then
            TextJikanFile(Index).Text = POSX
        End If
    End Sub

    ''' <summary>
    ''' Tag 0 on the class page closes the form with modeFLG 2, which FormClosing treats as leaving
    ''' without applying. Tags 1 and 2 hide the current frame and show the previous one.
    ''' </summary>
    Private Sub ComMae_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComMae_0.Click, _ComMae_1.Click, _ComMae_2.Click
        Select Case CInt(eventSender.Tag)
            Case 0
                modeFLG = 2
                Me.Close()
            Case 1
                FLesson.Enabled = False
                FLesson.Visible = False
                FClass.Enabled = True
                FClass.Visible = True
            Case 2
                FTeach.Enabled = False
                FTeach.Visible = False
                FLesson.Enabled = True
                FLesson.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Tag 0 to 2 is the page. Each branch validates its page, stores the selection code, and
    ''' writes a summary into LabelClass or LabelLesson before showing the next frame. A failed
    ''' check exits and leaves the page showing. The teacher page ends by setting modeFLG to 0 and
    ''' closing, so FormClosing applies the settings without asking.
    ''' </summary>
    Private Sub ComTUGI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComTUGI_0.Click, _ComTUGI_1.Click, _ComTUGI_2.Click
        Dim Index As Integer = eventSender.Tag
        Dim i As Integer
        Select Case Index
            Case 0
                '次へ　＝　クラス・教室の決定
                If OptClass(0).Checked Then
                    '自動設定
                    pintClassSEL = 0

                    '最小限のがなければセット
                    If CheckNen(0).CheckState <> CheckState.Checked And CheckNen(1).CheckState <> CheckState.Checked Then
                        ' Generation needs at least one grade box and one class box ticked, so the
                        ' first of each is forced on otherwise. Changing CheckState also runs the
                        ' save handlers, which store the forced value.
                        CheckNen(0).CheckState = CheckState.Checked
                    End If
                    If CheckCLS(0).CheckState <> CheckState.Checked And CheckCLS(1).CheckState <> CheckState.Checked And CheckCLS(2).CheckState <> CheckState.Checked Then
                        CheckCLS(0).CheckState = CheckState.Checked
                    End If

                    '表示する内容を表示
                    Dim str As String = ""
                    ' The example is built from the first character of each ticked caption: grade
                    ' part, then the optional dash, then the class part. With captions starting
                    ' "X" and "Y" and Checkh(0) ticked it reads "X－Y". Checkh(1) narrows the whole
                    ' example to half-width characters.
                    If CheckNen(0).CheckState = CheckState.Checked Then
                        str = str & VB.Left$(CheckNen(0).Text, 1)
                    End If
                    If CheckNen(1).CheckState = CheckState.Checked Then
                        str = str & VB.Left$(CheckNen(1).Text, 1)
                    End If
                    If Checkh(0).CheckState = CheckState.Checked Then
                        str = str & "－"
                    End If
                    If CheckCLS(0).CheckState = CheckState.Checked Then
                        str = str & VB.Left$(CheckCLS(0).Text, 1)
                    End If
                    If CheckCLS(1).CheckState = CheckState.Checked Then
                        str = str & VB.Left$(CheckCLS(1).Text, 1)
                    End If
                    If CheckCLS(2).CheckState = CheckState.Checked Then
                        str = str & VB.Left$(CheckCLS(2).Text, 1)
                    End If
                    If Checkh(1).CheckState = CheckState.Checked Then
                        str = StrConv(str, VbStrConv.Narrow, 1041)
                    End If
                    LabelClass.Text = "クラスの設定：クラスを自動設定（例：" & str & ")"
                End If

                If OptClass(1).Checked Then
                    'ファイルの状態を確認する
                    pintClassSEL = 1
                    ' An empty path is rejected before the existence check. Focus moves to the
                    ' browse button so the user can pick a file.
                    If TextJikanFile(0).Text = "" Then
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "読み込む時間割ファイルを指定してください。", "ファイル名が未入力")
                        ComJikanFile(0).Focus()
                        Exit Sub
                    End If

                    ' Calls the Leave handler directly so the existence check runs now; it applies
                    ' because the clicked Next button is the active control. A selection left in
                    ' the box afterwards marks a failed check.
                    TextJikanFile_Leave(TextJikanFile(0), New System.EventArgs())
                    If TextJikanFile(0).SelectionLength > 0 Then
                        ComJikanFile(0).Focus()
                        Exit Sub
                    End If
                    '他がなければ、セットしてしまう
                    OptLesson(1).Checked = True
                    ' Choosing a timetable file for classes also selects it for lessons, which
                    ' runs OptLesson_CheckedChanged. The path is copied into the lesson and
                    ' teacher boxes when those are empty.
                    If TextJikanFile(1).Text = "" Then
                        TextJikanFile(1).Text = TextJikanFile(0).Text
                    End If
                    If TextJikanFile(2).Text = "" Then
                        TextJikanFile(2).Text = TextJikanFile(0).Text
                    End If
                    LabelClass.Text = "クラスの設定：時間割ファイルから読込む（" & TextJikanFile(0).Text & ")"
                End If

                If OptClass(2).Checked Then
                    'ファイルの状態を確認する
                    pintClassSEL = 2
                    If TextCSVFile(0).Text = "" Then
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                        ComCSVFile(0).Focus()
                        Exit Sub
                    End If
                    ' Same direct existence check as above, for the class text file.
                    TextCSVFile_Leave(TextCSVFile(0), New System.EventArgs())
                    If TextCSVFile(0).SelectionLength > 0 Then
                        ComCSVFile(0).Focus()
                        Exit Sub
                    End If

                    LabelClass.Text = "クラスの設定：テキストファイルから読込む（" & TextCSVFile(0).Text & ")"
                End If
                If OptClass(3).Checked Then
                    pintClassSEL = 3
                    LabelClass.Text = "クラスの設定：あとで入力する（ここではなにもしない)"
                End If
                ' The frames are stacked at the origin, so hiding one and showing the next is the
                ' page change.
                FClass.Enabled = False
                FClass.Visible = False
                FLesson.Top = 0
                FLesson.Left = 0
                FLesson.Enabled = True
                FLesson.Visible = True
            Case 1
                If OptLesson(0).Checked Then
                    '自動設定
                    pintLessonSEL = 0
                    ' Counts the ticked subject sets and joins their captions with the Japanese
                    ' comma for the summary label. With none ticked, the first set is forced on
                    ' and the page stays.
                    Dim ichki As Integer = 0
                    Dim LESSON As String = ""
                    For i = 0 To 15
                        If CheckKamoku(i).CheckState = CheckState.Checked Then
                            ichki = ichki + 1
                            If LESSON <> "" Then
                                LESSON = LESSON & "、"
                            End If
                            LESSON = LESSON & CheckKamoku(i).Text
                        End If
                    Next i
                    If ichki = 0 Then
                        CheckKamoku(0).CheckState = CheckState.Checked
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "読み込む科目名セットをクリックして、チェックをつけてください。", "ファイル名が未入力")
                        CheckKamoku(0).Focus()
                        Exit Sub
                    End If
                    LabelLesson.Text = "科目の設定：科目名セットを読込む（" & LESSON & ")"
                End If

                If OptLesson(1).Checked Then
                    'ファイルの状態を確認する
                    pintLessonSEL = 1
                    ' Index is 1 here, so these are the lesson elements. Index + 1 is the teacher
                    ' timetable box, which takes the lesson path when empty, and the teacher radio
                    ' is switched to the timetable option first.
                    If TextJikanFile(Index).Text = "" Then
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "読み込む時間割ファイルを指定してください。", "ファイル名が未入力")
                        ComJikanFile(Index).Focus()
                        Exit Sub
                    End If
                    TextJikanFile_Leave(TextJikanFile(Index), New System.EventArgs())
                    If TextJikanFile(Index).SelectionLength > 0 Then
                        ComJikanFile(Index).Focus()
                        Exit Sub
                    End If
                    OptTeach(1).Checked = True
                    If TextJikanFile(Index + 1).Text = "" Then
                        TextJikanFile(Index + 1).Text = TextJikanFile(Index).Text
                    End If
                    LabelLesson.Text = "科目の設定：時間割ファイルから読込む（" & TextJikanFile(1).Text & ")"
                End If

                If OptLesson(2).Checked Then
                    'ファイルの状態を確認する
                    pintLessonSEL = 2
                    ' Text-file option for lessons, checked the same way as the class text file.
                    If TextCSVFile(Index).Text = "" Then
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                        ComCSVFile(Index).Focus()
                        Exit Sub
                    End If
                    TextCSVFile_Leave(TextCSVFile(Index), New System.EventArgs())
                    If TextCSVFile(Index).SelectionLength > 0 Then
                        ComCSVFile(Index).Focus()
                        Exit Sub
                    End If
                    LabelLesson.Text = "科目の設定：テキストファイルから読込む（" & TextCSVFile(1).Text & ")"
                End If

                If OptLesson(3).Checked Then
                    pintLessonSEL = 3
                    LabelLesson.Text = "科目の設定：あとで入力する（ここではなにもしない)"
                End If

                FLesson.Enabled = True
                FLesson.Visible = False
                FTeach.Top = 0
                FTeach.Left = 0
                FTeach.Enabled = True
                FTeach.Visible = True
            Case 2
                ' The teacher page has no default radio, so finishing requires one of the three to
                ' be chosen.
                If OptTeach(1).Checked = False AndAlso OptTeach(2).Checked = False AndAlso OptTeach(3).Checked = False Then
                    System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "先生の名称の簡単設定に対する操作を選択してください。")
                    Exit Sub
                End If
                If OptTeach(1).Checked Then
                    'ファイルの状態を確認する
                    pintTeachSEL = 1
                    ' Teacher timetable and text file paths get the same empty and existence
                    ' checks as the other pages.
                    If TextJikanFile(Index).Text = "" Then
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "読み込む時間割ファイルを指定してください。", "ファイル名が未入力")
                        ComJikanFile(Index).Focus()
                        Exit Sub
                    End If
                    TextJikanFile_Leave(TextJikanFile(Index), New System.EventArgs())
                    If TextJikanFile(Index).SelectionLength > 0 Then
                        ComJikanFile(Index).Focus()
                        Exit Sub
                    End If
                End If

                If OptTeach(2).Checked Then
                    'ファイルの状態を確認する
                    pintTeachSEL = 2
                    If TextCSVFile(Index).Text = "" Then
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                        ComCSVFile(Index).Focus()
                        Exit Sub
                    End If
                    TextCSVFile_Leave(TextCSVFile(Index), New System.EventArgs())
                    If TextCSVFile(Index).SelectionLength > 0 Then
                        ComCSVFile(Index).Focus()
                        Exit Sub
                    End If
                End If

                If OptTeach(3).Checked Then
                    pintTeachSEL = 3
                End If
                ' Going through Close with modeFLG 0 skips the Yes/No/Cancel prompt in
                ' FormClosing.
                modeFLG = 0
                Me.Close()
        End Select

    End Sub

    ''' <summary>
    ''' Builds the control arrays and enables the handlers, then restores saved counts, labels,
    ''' subject sets and earlier file names. It shows the class frame and disables the MDI parent
    ''' and the report form until closing.
    ''' </summary>
    Private Sub frmSetteiWZ_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        CheckCLS = New System.Windows.Forms.CheckBox() {_CheckCLS_0, _CheckCLS_1, _CheckCLS_2}
        CheckKamoku = New System.Windows.Forms.CheckBox() {_CheckKamoku_0, _CheckKamoku_1, _CheckKamoku_2, _CheckKamoku_3, _CheckKamoku_4, _CheckKamoku_5, _CheckKamoku_6, _CheckKamoku_7, _CheckKamoku_8, _CheckKamoku_9, _CheckKamoku_10, _CheckKamoku_11, _CheckKamoku_12, _CheckKamoku_13, _CheckKamoku_14, _CheckKamoku_15}
        CheckNen = New System.Windows.Forms.CheckBox() {_CheckNen_0, _CheckNen_1}
        Checkh = New System.Windows.Forms.CheckBox() {_Checkh_0, _Checkh_1}
        ComCSVFile = New System.Windows.Forms.Button() {_ComCSVFile_0, _ComCSVFile_1, _ComCSVFile_2, _ComCSVFile_3}
        ComJikanFile = New System.Windows.Forms.Button() {_ComJikanFile_0, _ComJikanFile_1, _ComJikanFile_2}
        ComMae = New System.Windows.Forms.Button() {_ComMae_0, _ComMae_1, _ComMae_2}
        ComTUGI = New System.Windows.Forms.Button() {_ComTUGI_0, _ComTUGI_1, _ComTUGI_2}
        OptClass = New System.Windows.Forms.RadioButton() {_OptClass_0, _OptClass_1, _OptClass_2, _OptClass_3}
        OptLesson = New System.Windows.Forms.RadioButton() {_OptLesson_0, _OptLesson_1, _OptLesson_2, _OptLesson_3}
        ' The Nothing at index 0 keeps OptTeach aligned with tags 1 to 3. Any loop over this array
        ' must skip that slot, as the ForEach at the end does.
        OptTeach = New System.Windows.Forms.RadioButton() {Nothing, _OptTeach_1, _OptTeach_2, _OptTeach_3}
        Text1 = New REMOVEcrlfTextBox() {_Text1_0, _Text1_1}
        TextCSVFile = New REMOVEcrlfTextBox() {_TextCSVFile_0, _TextCSVFile_1, _TextCSVFile_2, _TextCSVFile_3}
        TextJikanFile = New REMOVEcrlfTextBox() {_TextJikanFile_0, _TextJikanFile_1, _TextJikanFile_2}
        ' From here the check-box and radio handlers are live. The restored values assigned below
        ' also run those handlers, which write the same values back.
        SFin = True

        ' The fixed size is divided by the system font ratio. Resize reapplies it, so the window
        ' cannot be resized.
        Me.Height = CInt(273.3333333333333# / Define.GSngSysFntHRatio)
        Me.Width = CInt(413.3333333333333# / Define.GSngSysFntHRatio)
        ' Setting gintDAME to 1 marks the wizard as open. Each path in FormClosing that restores
        ' the main window sets it back to 0.
        gintDAME = 1    ' 入らないところにマウスがあるとき
        AtodeFLG = 0    ' 後で入力するものがあるとき 0:なし 1:クラス

        ' Saved so the discard path in FormClosing can restore the mode that was active before the
        ' wizard.
        gintModeBAK = gintModeFLG

        Me.CenterToParent()     '親フォームの中央に表示
        mdi2020.Instance.Enabled = False ' MDI親フォームのメニューを使用禁止
        frmAutoReport.Instance.Hide()
        ' Stays 1 until Next on the last page or Back on the first page changes it. A value of 1
        ' at closing means the window was closed directly, so the user is asked.
        modeFLG = 1
        ' 注意　授業の簡単設定を行った後で、名称の簡単設定は行えない
        If gintJyugyo > 0 Or gintSJyugyo > 0 Then
            ' Warns when any lesson is already registered, counted by gintJyugyo or gintSJyugyo.
            MessageBox.Show(mdi2020.Instance, "授業の登録後に名称の簡単設定を行うと、授業設定も影響を受け、エラー原因となる場合があります。" & vbCr & vbCr & "名称の簡単設定を行った後は、必ず授業の再設定を行ってください。", "警告：すでに授業が登録されています", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        FClass.Enabled = True
        FClass.Visible = True

        'フレームを重ねる
        FClass.Top = 0
        FClass.Left = 0

        '処理モードをセット
        pintClassSEL = 3
        ' All three pages start on code 3 (later), so a page whose radio is never changed loads
        ' nothing.
        pintLessonSEL = 3
        pintTeachSEL = 3

        'クラスデータ
        Dim DataFName As String
        Dim sKeySetting As Integer
        ' The default grade count comes from the USER school-type flags, weighted 6, 3, 3, 2 and
        ' 4. For example, TYUU alone gives 3 and TYUU with KOUK gives 6, and with no flag set the
        ' default is 3. It is used only when KNTN NEN holds no stored value.
        sKeySetting = 6 * GetSetting("ideaAI2026T", "USER", "SYOU", 0) _
                        + 3 * GetSetting("ideaAI2026T", "USER", "TYUU", 0) _
                        + 3 * GetSetting("ideaAI2026T", "USER", "KOUK", 0) _
                        + 2 * GetSetting("ideaAI2026T", "USER", "TANK", 0) _
                        + 4 * GetSetting("ideaAI2026T", "USER", "DAIG", 0)
        If sKeySetting = 0 Then
            sKeySetting = 3 '規定値の設定　（中学）
        End If
        DataFName = CStr(sKeySetting)

        '学年数の設定
        Text1(0).Text = GetSetting("ideaAI2026T", "KNTN", "NEN", DataFName)
        ' Classes per grade default to "10" when nothing was saved.
        Text1(1).Text = GetSetting("ideaAI2026T", "KNTN", "KUM", "10")
        Text1(0).Enabled = True
        Text1(1).Enabled = True

        '表記設定
        CheckNen(0).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "NENC0", "1"))
        ' Stored strings are CheckState numbers, "1" for Checked and "0" for Unchecked, converted
        ' with CShort before assignment.
        CheckNen(1).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "NENC1", "0"))
        CheckNen(0).Enabled = True
        CheckNen(1).Enabled = True

        CheckCLS(0).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "CLSC0", "1"))
        CheckCLS(1).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "CLSC1", "0"))
        CheckCLS(2).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "CLSC2", "0"))
        CheckCLS(0).Enabled = True
        CheckCLS(1).Enabled = True
        CheckCLS(2).Enabled = True

        Checkh(0).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "HFNC0", "1"))
        Checkh(1).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "HFNC1", "0"))
        Checkh(0).Enabled = True
        Checkh(1).Enabled = True

        ' The class-file inputs start disabled. The OptClass replay at the end enables those that
        ' belong to the selected source.
        TextJikanFile(0).Enabled = False
        TextCSVFile(0).Enabled = False
        ComJikanFile(0).Enabled = False
        ComCSVFile(0).Enabled = False

        Checkroom.Enabled = False
        TextCSVFile(3).Enabled = False
        ComCSVFile(3).Enabled = False

        ' クラスの表の作成の部品初期化
        Checkroom.CheckState = CheckState.Checked

        '科目データ
        CheckKamoku(0).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC0", GetSetting("ideaAI2026T", "USER", "SYOU", "0")))
        ' When no KNTN choice is stored, the first three subject sets fall back to the SYOU, TYUU
        ' and KOUK flags. A school type whose flag is set therefore starts with its set ticked.
        CheckKamoku(1).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC1", GetSetting("ideaAI2026T", "USER", "TYUU", "0")))
        CheckKamoku(2).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC2", GetSetting("ideaAI2026T", "USER", "KOUK", "0")))
        CheckKamoku(3).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC3", "0"))
        CheckKamoku(4).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC4", "0"))
        CheckKamoku(5).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC5", "0"))
        CheckKamoku(6).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC6", "0"))
        CheckKamoku(7).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC7", "0"))
        CheckKamoku(8).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC8", "0"))
        CheckKamoku(9).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC9", "0"))
        CheckKamoku(10).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC10", "0"))
        CheckKamoku(11).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC11", "0"))
        CheckKamoku(12).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC12", "0"))
        CheckKamoku(13).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC13", "0"))
        CheckKamoku(14).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC14", "0"))
        CheckKamoku(15).CheckState = CShort(GetSetting("ideaAI2026T", "KNTN", "KAMC15", "0"))

        FLesson.Enabled = False
        FLesson.Visible = False

        FTeach.Enabled = False
        FTeach.Visible = False

        ' 前回のファイル名
        Call fileinout.subGakujjiniGet()

        ' When subGakujjiniGet reports earlier file names (gintGakujiFFLG = 1), each non-empty
        ' name selects the text-file option of its page and fills its box. Checking a radio here
        ' runs its CheckedChanged handler immediately.
        If fileinout.gintGakujiFFLG = 1 Then
            If gstrClassFile <> "" Then
                OptClass(2).Checked = True
                TextCSVFile(0).Text = gstrClassFile
            End If
            If gstrRoomFile <> "" Then
                Checkroom.CheckState = CheckState.Checked
                TextCSVFile(3).Text = gstrRoomFile
            End If
            If gstrLessonFile <> "" Then
                OptLesson(2).Checked = True
                TextCSVFile(1).Text = gstrLessonFile
            End If
            If gstrTeachFile <> "" Then
                OptTeach(2).Checked = True
                TextCSVFile(2).Text = gstrTeachFile
            End If
        End If

        'MESSAGE設定
        If MESfrmSetteiWZ = 0 Then
            ' The guide texts and their counters are set once, guarded by MESfrmSetteiWZ.
            gstrGuideMES(1) = "授業を構成する四つの要素、「クラス・教室・科目・先生」を登録します。" & vbCr & vbCr & "エクセルで作成したテキストファイルがある場合はテキストファイルからの入力を選びます。"
            gstrGuideMES(2) = "以前の時間割データ（イデアのAI時間割）がある場合は、時間割ファイルからの入力を選びます。" & vbCr & vbCr & "ファイルの準備が無い場合は、自動生成や用意されている科目名セットを指定するか、ここでは何もしないで個別にクラス・教室・科目・先生を登録します。"
            gintGuideFLG = 2
            gintGuideNum = 0
            MESfrmSetteiWZ = 1
        End If

        ' Re-runs the CheckedChanged handler for the checked radio of each group. This makes the
        ' enabled inputs match the selection, whether it came from the designer or from the file
        ' names above.
        System.Array.ForEach(OptClass, Sub(RDB As RadioButton)
                                           If RDB.Checked Then
                                               OptClass_CheckedChanged(RDB, New EventArgs)
                                           End If
                                       End Sub)
        System.Array.ForEach(OptLesson, Sub(RDB As RadioButton)
                                            If RDB.Checked Then
                                                OptLesson_CheckedChanged(RDB, New EventArgs)
                                            End If
                                        End Sub)
        System.Array.ForEach(OptTeach, Sub(RDB As RadioButton)
                                           If RDB IsNot Nothing AndAlso RDB.Checked Then
                                               OptTeach_CheckedChanged(RDB, New EventArgs)
                                           End If
                                       End Sub)

    End Sub

    ''' <summary>
    ''' Keeps the form at the size set in Load. SFin makes this return while Load has not yet
    ''' reached that point.
    ''' </summary>
    Private Sub frmSetteiWZ_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If SFin = False Then Exit Sub
        Me.Height = CInt(273.3333333333333# / Define.GSngSysFntHRatio)
        Me.Width = CInt(413.3333333333333# / Define.GSngSysFntHRatio)

    End Sub

    ''' <summary>
    ''' The outcome depends on modeFLG: discard (2 or 7), or apply (0 or 6) and then either open
    ''' lesson setup or return to the main window.
    ''' </summary>
    Private Sub frmSetteiWZ_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The form is hidden first so the questions below appear without the wizard behind them.
        ' It is shown again when the user cancels.
        Me.Visible = False

        If modeFLG = 1 Then
            ' メッセージボックス
            modeFLG = MessageBox.Show(mdi2020.Instance, "簡単設定の内容を有効にして終了しますか", "簡単設定の終了", MessageBoxButtons.YesNoCancel)
            If modeFLG = MsgBoxResult.Cancel Then
                eventArgs.Cancel = True
                modeFLG = 1
                Me.Visible = True
                Exit Sub
            End If

        End If
        Dim jyoguOLD As Integer = 0
        ' Discard path: restore the earlier mode and menus, re-enable the MDI parent, clear
        ' gintDAME and bring back the report form. Nothing in this form's data is loaded.
        If modeFLG = 2 Or modeFLG = 7 Then  'NO EXIT

            gintModeFLG = gintModeBAK

            Call MainAndSub.subMenuSET()

            mdi2020.Instance.Enabled = True
            gintDAME = 0 ' 解除（解除5) フォーム重ね合わせOK

            frmAutoReport.Instance.Enabled = True
            frmAutoReport.Instance.Show()
            frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)

            Exit Sub
        End If

        ' Apply path, reached by Next on the last page (0) or by Yes (6).
        If modeFLG = 0 Or modeFLG = MsgBoxResult.Yes Then

            'UPDATE　すべてを入れ替えるので、元に戻す処理を行わない
            Dim intitflg As Integer
            ' gintItteFLG is zeroed only around sItteCLEAR and then put back. The loaded data
            ' replace everything, so there is nothing to undo.
            intitflg = gintItteFLG  ' すべての戻し処理を行わせない
            gintItteFLG = 0 ' すべての戻し処理を行わせない
            sItteCLEAR()
            gintItteFLG = intitflg  ' すべての戻し処理を戻した

            sMakeKantan()   '簡単設定

            ' The lesson count is taken before sJSLHRsetALL runs. It later decides whether to ask
            ' about deleting the old lessons.
            jyoguOLD = gintJyugyo + gintSJyugyo

            ' 授業設定もそえる
            AIgogo.sJSLHRsetALL()
            ' DoEvents lets pending paint and input messages run before the menus are rebuilt.
            System.Windows.Forms.Application.DoEvents()

            ' Mode 2 is set before subMenuSET, so the menus are built for that mode.
            gintModeFLG = 2

            Call MainAndSub.subMenuSET()
            gintUpdateFlg = 1   ' データ変更フラグ

        End If
        ' After applying, modeFLG is 0 or 6 here. With nothing deferred, the user is asked whether
        ' to continue with lesson setup and the answer (6 or 7) goes into modeFLG. With deferred
        ' parts, a hint appears when gintGuideMSG is 0 and modeFLG becomes 0, which leads to the
        ' return-to-main path.
        If modeFLG = 0 Or modeFLG = 6 Then
            'more Class Set ?
            If AtodeFLG = 0 Then
                modeFLG = MessageBox.Show(mdi2020.Instance, "引き続き、授業の簡単設定をおこないますか？", "問い合わせ", MessageBoxButtons.YesNo)
            Else
                If gintGuideMSG = 0 Then
                    'GuideMes設定を行っても、簡単設定後の修正でエラーが起こるため。又、簡単設定を行う前に授業設定は行われているケースも多いため
                    MessageBox.Show(mdi2020.Instance, "設定を終わったあとで、授業の簡単設定を行うと、学年単位に授業を一括登録できます。", "簡単設定")
                End If
                modeFLG = 0
            End If

            ' Yes opens lesson setup modally over the MDI parent. frmSetteiWZ2a is used when
            ' lessons already exist, and frmSetteiWZ2 otherwise.
            If modeFLG = 6 Then
                JKantan.KYomuFlg = 0
                If gintJyugyo > 0 Or gintSJyugyo > 0 Then
                    ' Cancelling frmSetteiWZ2a rechecks the existing lessons against the new data
                    ' with sJSCheck and then calls sJSSETALL(False).
                    If frmSetteiWZ2a.Instance.ShowDialog(mdi2020.Instance) = System.Windows.Forms.DialogResult.Cancel Then
                        JKantan.sJSCheck()
                        MainAndSub.sJSSETALL(False)
                    End If
                    mdi2020.Instance.Enabled = True
                Else
                    frmSetteiWZ2.Instance.ShowDialog(mdi2020.Instance)
                End If
            Else

                '登録済みのJSLデータをクリア
                If jyoguOLD > 0 Then
                    ' Asked only when lessons existed before applying. Yes zeroes both lesson
                    ' counts and rebuilds; No keeps them and rechecks them against the newly
                    ' loaded names.
                    Select Case MessageBox.Show(mdi2020.Instance, "現在登録されている授業を削除しますか", "確認", MessageBoxButtons.YesNo)
                        Case DialogResult.Yes
                            gintJyugyo = 0
                            gintSJyugyo = 0
                            sJSLHRsetALL()
                            sJSSETALL(False)
                        Case DialogResult.No
                            JKantan.sJSCheck()
                            MainAndSub.sJSSETALL(False)
                    End Select
                End If

                ' Clears gintDAME, re-enables the MDI parent and the report form, repaints it and
                ' sends it behind the other windows.
                gintDAME = 0 ' 解除（解除4) フォーム重ね合わせOK

                mdi2020.Instance.Enabled = True
                frmAutoReport.Instance.Enabled = True
                frmAutoReport.Instance.Show()
                frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
                frmAutoReport.Instance.SendToBack()
            End If

        Else
            ' Same restore of the main window for any other modeFLG value.
            gintDAME = 0 ' 解除（解除4) フォーム重ね合わせOK

            mdi2020.Instance.Enabled = True
            frmAutoReport.Instance.Enabled = True
            frmAutoReport.Instance.Show()
            frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
            frmAutoReport.Instance.SendToBack()
        End If

        ' A final DoEvents lets the restored windows repaint before the close completes.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Disables every class input, then enables only those for the selected source. Focus moves to
    ''' a browse button only while FClass is visible.
    ''' </summary>
    Private Sub OptClass_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptClass_0.CheckedChanged, _OptClass_1.CheckedChanged, _OptClass_2.CheckedChanged, _OptClass_3.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            pintClassSEL = Index

            Text1(0).Enabled = False
            Text1(1).Enabled = False
            CheckNen(0).Enabled = False
            CheckNen(1).Enabled = False
            CheckCLS(0).Enabled = False
            CheckCLS(1).Enabled = False
            CheckCLS(2).Enabled = False
            Checkh(0).Enabled = False
            Checkh(1).Enabled = False

            Checkroom.Enabled = False

            TextJikanFile(0).Enabled = False
            TextCSVFile(0).Enabled = False
            ComJikanFile(0).Enabled = False
            ComCSVFile(0).Enabled = False

            TextCSVFile(3).Enabled = False
            ComCSVFile(3).Enabled = False

            Select Case Index
                Case 0
                    Text1(0).Enabled = True
                    Text1(1).Enabled = True
                    CheckNen(0).Enabled = True
                    CheckNen(1).Enabled = True
                    CheckCLS(0).Enabled = True
                    CheckCLS(1).Enabled = True
                    CheckCLS(2).Enabled = True
                    Checkh(0).Enabled = True
                    Checkh(1).Enabled = True
                    Text1(0).Focus()
                Case 1
                    TextJikanFile(0).Enabled = True
                    ComJikanFile(0).Enabled = True
                    If FClass.Visible Then
                        ComJikanFile(0).Focus()
                    End If
                Case 2
                    TextCSVFile(0).Enabled = True
                    ComCSVFile(0).Enabled = True

                    ' Under the text-file option, the room file inputs also depend on Checkroom.
                    Checkroom.Enabled = True
                    If Checkroom.CheckState = CheckState.Checked Then
                        TextCSVFile(3).Enabled = True
                        ComCSVFile(3).Enabled = True
                    Else
                        TextCSVFile(3).Enabled = False
                        ComCSVFile(3).Enabled = False
                    End If
                    If FClass.Visible Then
                        ComCSVFile(0).Focus()
                    End If
                Case 3
                    ComTUGI(0).Focus()
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Same pattern for the lesson page: all 16 subject-set boxes are enabled only for code 0.
    ''' </summary>
    Private Sub OptLesson_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptLesson_0.CheckedChanged, _OptLesson_1.CheckedChanged, _OptLesson_2.CheckedChanged, _OptLesson_3.CheckedChanged
        If SFin = False Then Exit Sub
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            pintLessonSEL = Index

            Dim i As Integer
            For i = 0 To 15
                CheckKamoku(i).Enabled = False
            Next

            TextJikanFile(1).Enabled = False
            TextCSVFile(1).Enabled = False
            ComJikanFile(1).Enabled = False
            ComCSVFile(1).Enabled = False

            Select Case Index
                Case 0
                    For i = 0 To 15
                        CheckKamoku(i).Enabled = True
                    Next
                    CheckKamoku(0).Focus()
                Case 1
                    TextJikanFile(1).Enabled = True
                    ComJikanFile(1).Enabled = True
                    If FLesson.Visible Then
                        ComJikanFile(1).Focus()
                    End If
                Case 2
                    TextCSVFile(1).Enabled = True
                    ComCSVFile(1).Enabled = True
                    If FLesson.Visible Then
                        ComCSVFile(1).Focus()
                    End If
                Case 3
                    ComTUGI(1).Focus()
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Teacher page version; code 0 has no radio, so its case does nothing.
    ''' </summary>
    Private Sub OptTeach_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _OptTeach_1.CheckedChanged, _OptTeach_2.CheckedChanged, _OptTeach_3.CheckedChanged
        If SFin = False Then Exit Sub
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            pintTeachSEL = Index

            TextJikanFile(2).Enabled = False
            TextCSVFile(2).Enabled = False
            ComJikanFile(2).Enabled = False
            ComCSVFile(2).Enabled = False

            Select Case Index
                Case 0
                Case 1
                    TextJikanFile(2).Enabled = True
                    ComJikanFile(2).Enabled = True
                    If FTeach.Visible Then
                        ComJikanFile(2).Focus()
                    End If
                Case 2
                    TextCSVFile(2).Enabled = True
                    ComCSVFile(2).Enabled = True
                    If FTeach.Visible Then
                        ComCSVFile(2).Focus()
                    End If
                Case 3
                    ComTUGI(2).Focus()
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Enter runs the same validation as leaving the box. A NUL character is marked handled so it
    ''' never reaches the text box.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text1_0.KeyPress, _Text1_1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer = eventSender.Tag
        If KeyAscii = 13 Then
            Text1_Leave(Text1(Index), New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Converts full-width characters to narrow ones under locale 1041, then accepts values from 1
    ''' to 24 and saves them to KNTN. For example, "３０" becomes "30" and is rejected. A rejected
    ''' class count is reset to "24", while a rejected grade count is left as typed; in both cases
    ''' the text is selected.
    ''' </summary>
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text1_0.Leave, _Text1_1.Leave
        Dim Index As Integer = eventSender.Tag
        Text1(Index).Text = StrConv(Text1(Index).Text, VbStrConv.Narrow, 1041)
        Select Case Index
            Case 0
                If IsNumeric(Text1(0).Text) Then
                    If Val(Text1(0).Text) > 0 And Val(Text1(0).Text) < 25 Then
                        SaveSetting("ideaAI2026T", "KNTN", "NEN", Text1(0).Text)
                    Else
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "学年数は１～２４で指定してください。自動設定できるのは、１～２４学年までです。")
                        Call Text1_Sel(0)
                    End If
                Else
                    System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "学年数は数字で入力してください")
                    Call Text1_Sel(0)
                End If
            Case 1
                If IsNumeric(Text1(1).Text) Then
                    If Val(Text1(1).Text) > 0 And Val(Text1(1).Text) < 25 Then
                        SaveSetting("ideaAI2026T", "KNTN", "KUM", Text1(1).Text)
                    Else
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "学級数は１～２４の範囲で指定してください。自動設定できるのは、学年あたり、１～２４学級までです。" & vbCrLf & "あとで、「設定と表示」-「クラス」と「教室」で必要な数を追加登録してください。")
                        Text1(1).Text = "24"
                        Call Text1_Sel(1)
                    End If
                Else
                    System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "学級数は数字で入力してください")
                    Call Text1_Sel(1)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Selects the whole text, unless the box is empty, and returns focus to the box.
    ''' </summary>
    Private Sub Text1_Sel(ByVal Index As Integer)
        If Text1(Index).Text <> "" Then
            Text1(Index).SelectionStart = 0
            Text1(Index).SelectionLength = Len(Text1(Index).Text)
        End If
        Text1(Index).Focus()
    End Sub

    ''' <summary>
    ''' Checks the class and lesson text files only when the matching text-file option is selected
    ''' and the active control's name is "_ComTUGI_" followed by one digit. Tabbing away or using
    ''' browse never triggers it. When the file is missing the box goes through Text_Sel, and
    ''' ComTUGI_Click then looks at its selection.
    ''' </summary>
    Private Sub TextCSVFile_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextCSVFile_0.Leave, _TextCSVFile_1.Leave, _TextCSVFile_2.Leave, _TextCSVFile_3.Leave
        Dim Index As Integer = eventSender.Tag
        Select Case Index
            Case 0
                If OptClass(2).Checked And ActiveControl.Name Like "_ComTUGI_#" Then
                    '存在チェック
                    If Not FileExists(TextCSVFile(Index).Text) Then
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                        Call MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If
            Case 1
                If OptLesson(2).Checked And ActiveControl.Name Like "_ComTUGI_#" Then
                    '存在チェック
                    If Not FileExists(TextCSVFile(Index).Text) Then
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                        Call MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If
        End Select
        ' DoEvents lets the message box and focus changes settle before control returns to
        ' ComTUGI_Click.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same existence check for the class and lesson timetable boxes, tied to their timetable
    ''' options and to a Next button being active.
    ''' </summary>
    Private Sub TextJikanFile_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextJikanFile_0.Leave, _TextJikanFile_1.Leave, _TextJikanFile_2.Leave
        Dim Index As Integer = eventSender.Tag
        Select Case Index
            Case 0
                If OptClass(1).Checked And ActiveControl.Name Like "_ComTUGI_#" Then
                    '存在チェック
                    If Not FileExists(TextJikanFile(Index).Text) Then
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定された時間割データファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                        Call MainAndSub.Text_Sel(TextJikanFile(Index))
                    End If
                End If
            Case 1
                If OptLesson(1).Checked And ActiveControl.Name Like "_ComTUGI_#" Then
                    '存在チェック
                    If Not FileExists(TextJikanFile(Index).Text) Then
                        System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定された時間割データファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                        Call MainAndSub.Text_Sel(TextJikanFile(Index))
                    End If
                End If
        End Select
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
