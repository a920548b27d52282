' A wizard dialog that fills the class, room, lesson and teacher name lists from saved timetable
' files. Four checkboxes choose which kinds to import, and each enables its own path box and
' browse button. The Back and Complete buttons, or the window's close box, set modeFLG and close
' the form. FormClosing then either restores the previous menu mode or runs the import through
' sMakeKantan, rebuilds the lesson data and offers the next wizard step. The main MDI window stays
' disabled from Load until one of the closing paths re-enables it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class frmSetteiWZ1b
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tells FormClosing why the form is closing: 1 after Load (close box, so ask the user), 2 from
    ''' Back, 0 from Complete; FormClosing may then replace it with a DialogResult value (Yes=6,
    ''' No=7, Cancel=2).
    ''' </summary>
    Private modeFLG As Integer '1〜2-3-0 時間割ファイルから数値のＣＳＶ作成
    ''' <summary>
    ''' Becomes 1 in FormClosing when any of the four name counts is still zero after the import,
    ''' which swaps the "continue?" question for an informational message.
    ''' </summary>
    Private AtodeFLG As Integer    '0 何もなし　1-2-3-0後、データ型編集へ
    ''' <summary>
    ''' Holds the raw CheckState (0, 1 or 2 for indeterminate), and sMakeKantan imports only on 1;
    ''' the same holds for the three fields below.
    ''' </summary>
    Dim pintClassSEL As Integer
    Dim pintRoomSEL As Integer
    Dim pintLessonSEL As Integer
    Dim pintTeachSEL As Integer

    '時間割ファイルからの簡単設定を行うルーチン
    Private Sub sMakeKantan()
        Dim FileName As String

        ' Each selected kind zeroes its global count before reading, so the file contents replace
        ' the old names instead of being appended. The box index differs from the order of the
        ' checks: 0 class, 3 room, 1 lesson, 2 teacher.
        If pintClassSEL = 1 Then
            gintClass = 0
            FileName = TextCSVFile(0).Text
            Call funGetIdeFile2(FileName, " C   ")
            ' FileName is written back to the box after the call, so any value the reader leaves
            ' in it shows on the form.
            TextCSVFile(0).Text = FileName
        End If
        If pintRoomSEL = 1 Then
            gintRoom = 0
            FileName = TextCSVFile(3).Text
            Call funGetIdeFile2(FileName, "  R   ")
            TextCSVFile(3).Text = FileName
        End If
        If pintLessonSEL = 1 Then
            gintLesson = 0
            FileName = TextCSVFile(1).Text
            Call funGetIdeFile2(FileName, "   L  ")
            TextCSVFile(1).Text = FileName
        End If
        If pintTeachSEL = 1 Then
            gintTeach = 0
            FileName = TextCSVFile(2).Text
            Call funGetIdeFile2(FileName, "    T ")
            TextCSVFile(2).Text = FileName
        End If

    End Sub

    '科目読み込み選択(チェックボックス)
    Private Sub ChkLesson_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkLesson.CheckStateChanged
        pintLessonSEL = Me.ChkLesson.CheckState

        ' Disabling first and enabling only on state 1 keeps an indeterminate check (2) disabled
        ' as well.
        TextCSVFile(1).Enabled = False
        ComCSVFile(1).Enabled = False

        If Me.ChkLesson.CheckState = 1 Then
            TextCSVFile(1).Enabled = True
            ComCSVFile(1).Enabled = True
            ' Focus goes to the browse button so a newly ticked kind asks for its file next.
            ComCSVFile(1).Focus()
        End If

    End Sub
    'クラス読み込み選択(チェックボックス)
    Private Sub ChkClass_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkClass.CheckStateChanged
        pintClassSEL = Me.ChkClass.CheckState

        TextCSVFile(0).Enabled = False
        ComCSVFile(0).Enabled = False

        If Me.ChkClass.CheckState = 1 Then
            TextCSVFile(0).Enabled = True
            ComCSVFile(0).Enabled = True
            ComCSVFile(0).Focus()
        End If

    End Sub
    '教室読み込み選択(チェックボックス)
    Private Sub ChkRoom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkRoom.CheckStateChanged
        pintRoomSEL = Me.ChkRoom.CheckState

        TextCSVFile(3).Enabled = False
        ComCSVFile(3).Enabled = False

        If Me.ChkRoom.CheckState = 1 Then
            TextCSVFile(3).Enabled = True
            ComCSVFile(3).Enabled = True
            ComCSVFile(3).Focus()
        End If

    End Sub
    '先生読み込み選択(チェックボックス)
    Private Sub ChkTeach_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkTeach.CheckStateChanged
        pintTeachSEL = Me.ChkTeach.CheckState

        TextCSVFile(2).Enabled = False
        ComCSVFile(2).Enabled = False

        If Me.ChkTeach.CheckState = 1 Then
            TextCSVFile(2).Enabled = True
            ComCSVFile(2).Enabled = True
            ComCSVFile(2).Focus()
        End If

    End Sub
    'ファイル検索ボタン
    Private Sub ComCSVFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComCSVFile_2.Click, _ComCSVFile_1.Click, _ComCSVFile_3.Click, _ComCSVFile_0.Click
        ' The Tag of each browse button holds its array index, which matches the index of its path
        ' box.
        Dim Index As Integer = eventSender.Tag
        Dim intHensu As Integer

        intHensu = 3 '検索結果のためのファイルの種類ＩＤ
        Dim wstrFLNM As String

        wstrFLNM = fstrGetPathName(intHensu, TextCSVFile(Index).Text) '検索
        ' An empty result leaves every box unchanged.
        Select Case wstrFLNM
            Case ""

            Case Else
                TextCSVFile(Index).Text = wstrFLNM
                'フォーム上の該当する名称設定欄に入力された
                If TextCSVFile(0).Text = "" Then TextCSVFile(0).Text = wstrFLNM
                If TextCSVFile(1).Text = "" Then TextCSVFile(1).Text = wstrFLNM
                If TextCSVFile(2).Text = "" Then TextCSVFile(2).Text = wstrFLNM
                If TextCSVFile(3).Text = "" Then TextCSVFile(3).Text = wstrFLNM
        End Select
    End Sub

    'キャンセルボタン（前へ）
    Private Sub ComMae_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComMae_0.Click
        ' 2 makes FormClosing skip the confirmation and restore the previous mode.
        modeFLG = 2
        Me.Close()
    End Sub

    Private Sub ComTUGI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComTUGI_2.Click
        Dim Index As Integer = eventSender.Tag

        ' Checked kinds are validated in the order class, lesson, teacher, room, and the first
        ' failure stops the click. The Leave handler is called directly to test that the file
        ' exists; a non-empty selection in the box afterwards is taken as the sign that the check
        ' failed.
        If Me.ChkClass.CheckState = 1 Then
            If TextCSVFile(0).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                ComCSVFile(0).Focus()
                Exit Sub

            End If
            Call TextCSVFile_Leave(TextCSVFile(0), New System.EventArgs())
            If TextCSVFile(0).SelectionLength > 0 Then
                ComCSVFile(0).Focus()
                Exit Sub

            End If
        End If
        If Me.ChkLesson.CheckState = 1 Then
            If TextCSVFile(1).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                ComCSVFile(1).Focus()
                Exit Sub
            End If
            Call TextCSVFile_Leave(TextCSVFile(1), New System.EventArgs())
            If TextCSVFile(1).SelectionLength > 0 Then
                ComCSVFile(1).Focus()
                Exit Sub

            End If
        End If
        If Me.ChkTeach.CheckState = 1 Then
            If TextCSVFile(2).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                ComCSVFile(2).Focus()
                Exit Sub
            End If
            Call TextCSVFile_Leave(TextCSVFile(Index), New System.EventArgs())

            If TextCSVFile(2).SelectionLength > 0 Then
                ComCSVFile(2).Focus()
                Exit Sub

            End If
        End If
        If Me.ChkRoom.CheckState = 1 Then
            If TextCSVFile(3).Text = "" Then
                MessageBox.Show(mdi2020.Instance, "読み込むテキストファイルを指定してください。", "ファイル名が未入力")
                ComCSVFile(3).Focus()
                Exit Sub

            End If
            Call TextCSVFile_Leave(TextCSVFile(3), New System.EventArgs())
            If TextCSVFile(3).SelectionLength > 0 Then
                ComCSVFile(3).Focus()
                Exit Sub

            End If
        End If
        ' 0 makes FormClosing run the import without asking.
        modeFLG = 0
        Me.Close()

    End Sub

    Private Sub frmSetteiWZ1b_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The size is fixed and scaled by the system font ratio: a ratio of 1 gives 280 by 413,
        ' and a ratio of 2 gives 140 by 207 (413.33/2 = 206.67, rounded by CInt).
        Me.Height = CInt(280 / GSngSysFntHRatio)
        Me.Width = CInt(413.3333333333333 / GSngSysFntHRatio)
        gintDAME = 1
        AtodeFLG = 0
        ' Saved so a Back or No close can put the menu mode back as it was.
        gintModeBAK = gintModeFLG
        CenterToParent()
        ' The control arrays must be built here before any handler indexes them. ComTUGI gets two
        ' Nothing slots so that its Complete button sits at index 2, like its name.
        ComCSVFile = New System.Windows.Forms.Button() {_ComCSVFile_0, _ComCSVFile_1, _ComCSVFile_2, _ComCSVFile_3}
        ComMae = New System.Windows.Forms.Button() {_ComMae_0}
        ComTUGI = New System.Windows.Forms.Button() {Nothing, Nothing, _ComTUGI_2}
        TextCSVFile = New IdeaAI2026.REMOVEcrlfTextBox() {_TextCSVFile_0, _TextCSVFile_1, _TextCSVFile_2, _TextCSVFile_3}
        ' The main window stays disabled while this dialog is open; each closing path that ends
        ' the dialog re-enables it.
        mdi2020.Instance.Enabled = False
        frmAutoReport.Instance.Hide()
        ' 1 marks a close through the window's box, so FormClosing will ask whether to keep the
        ' settings.
        modeFLG = 1
        If gintJyugyo > 0 Or gintSJyugyo > 0 Then MessageBox.Show(mdi2020.Instance, "授業の登録後に名称の簡単設定を行うと、授業設定も影響を受け、エラー原因となる場合があります。" & vbCr & vbCr & "名称の簡単設定を行った後は、必ず授業の再設定を行ってください。", "警告：すでに授業が登録されています", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        FClass.Enabled = True
        FClass.Visible = True
        FClass.Top = 0
        FClass.Left = 0
        ComCSVFile(0).Enabled = False
        TextCSVFile(0).Enabled = False
        ComCSVFile(1).Enabled = False
        TextCSVFile(1).Enabled = False
        ComCSVFile(2).Enabled = False
        TextCSVFile(2).Enabled = False
        ComCSVFile(3).Enabled = False
        TextCSVFile(3).Enabled = False
        ' The guide text is shown only the first time, because the flag is set to 1 afterwards.
        If MESfrmSetteiWZ1a = 0 Then
            gstrGuideMES(1) = "授業を構成する四つの要素、「クラス・教室・科目・先生」を登録します。" & vbCr & vbCr & "イデアのＡＩ時間割ファイルから読み込みます。" & vbCr & vbCr & "イデアのＡＩ時間割で作成して保存してある時間割ファイルが必要です。"
            gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            gintGuideNum = 0
            MESfrmSetteiWZ1a = 1
        End If

    End Sub

    Private Sub frmSetteiWZ1b_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Any resize is undone by reapplying the same scaled size as in Load.
        Me.Height = CInt(280 / GSngSysFntHRatio)
        Me.Width = CInt(413.3333333333333 / GSngSysFntHRatio)

    End Sub

    Private Sub frmSetteiWZ1b_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Visible = False

        Dim L As Integer
        Dim Ret As System.Windows.Forms.DialogResult

        '25/6/24授業の簡単設定を、授業の終了場所を隠蔽するモードでなく、授業の削除後にキャンセルしたときに起こるエラーの修正
        If modeFLG = 1 Then
            ' Yes (6) and No (7) fall into the Select below; Cancel (2) cancels the close and
            ' shows the form again.
            modeFLG = MessageBox.Show(mdi2020.Instance, "簡単設定の内容を有効にして終了しますか", "簡単設定の終了", MessageBoxButtons.YesNoCancel)
            If modeFLG = 2 Then
                eventArgs.Cancel = True
                Me.Visible = True
                Exit Sub
            End If
        End If
        Select Case modeFLG
            ' 2 comes only from the Back button here, because a Cancel answer has already returned
            ' above.
            Case 2, 7
                gintModeFLG = gintModeBAK
                Call subMenuSET()
                mdi2020.Instance.Enabled = True
                gintDAME = 0
                frmAutoReport.Instance.Show()
                Call frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
                Exit Sub
            Case 0, 6
                Dim xxx As Integer
                ' gintItteFLG is zeroed only for the duration of sItteCLEAR and then restored to
                ' its earlier value.
                xxx = gintItteFLG
                gintItteFLG = 0
                Call sItteCLEAR()
                gintItteFLG = xxx

                Call sMakeKantan()

                '授業数を求める
                L = gintJyugyo + gintSJyugyo
                Call sJSLHRsetALL()
                System.Windows.Forms.Application.DoEvents()
                ' Setting mode 2 before subMenuSET refreshes the menus for the state after the
                ' import.
                gintModeFLG = 2
                Call subMenuSET()
                gintUpdateFlg = 1

        End Select

        If gintClass = 0 Or gintRoom = 0 Or gintLesson = 0 Or gintTeach = 0 Then AtodeFLG = 1

        If modeFLG = 0 Or modeFLG = 6 Then
            If AtodeFLG = 0 Then
                ' The answer is stored back into modeFLG, so Yes (6) opens the next wizard and No
                ' (7) goes to the else branch.
                modeFLG = MessageBox.Show(mdi2020.Instance, "引き続き、授業の簡単設定をおこないますか？", "問い合わせ", MessageBoxButtons.YesNo)
            Else
                MessageBox.Show(mdi2020.Instance, "設定を終わったあとで、授業の簡単設定を行うと、学年単位に授業を一括登録できます。", "簡単設定")
                ' 0 is not 6, so this path always takes the branch that deals with existing
                ' lessons.
                modeFLG = 0
            End If

            If modeFLG = 6 Then
                gintDAME = 0
                mdi2020.Instance.Enabled = True
                KYomuFlg = 0

                'ここで、授業への影響を出さない再設定用フォームを呼ぶ
                If (gintJyugyo > 0 Or gintSJyugyo > 0) Then
                    frmSetteiWZ2a.Instance.ShowDialog(mdi2020.Instance)
                Else
                    frmSetteiWZ2.Instance.ShowDialog(mdi2020.Instance)
                End If
            Else
                If L > 0 Then '授業登録がなされていたら、授業を削除するかどうか質問
                    Ret = MessageBox.Show(mdi2020.Instance, "現在登録されている授業を削除しますか", "確認", MessageBoxButtons.YesNo)
                    Select Case Ret
                        ' Yes clears both lesson counts before rebuilding, while No keeps the
                        ' lessons and runs sJSCheck on them before the same sJSSETALL(False) call.
                        Case System.Windows.Forms.DialogResult.Yes
                            gintJyugyo = 0
                            gintSJyugyo = 0
                            Call sJSLHRsetALL()
                            Call sJSSETALL(False)
                        Case System.Windows.Forms.DialogResult.No
                            Call sJSCheck()
                            Call sJSSETALL(False)
                    End Select
                End If
                gintDAME = 0
                mdi2020.Instance.Enabled = True
                frmAutoReport.Instance.Show()
                Call frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)

            End If

        Else

            ' For any other modeFLG value, only the main window and the report window are
            ' restored, with no import.
            gintDAME = 0
            mdi2020.Instance.Enabled = True
            frmAutoReport.Instance.Show()
            Call frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)

        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub TextCSVFile_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextCSVFile_1.Leave, _TextCSVFile_0.Leave, _TextCSVFile_3.Leave, _TextCSVFile_2.Leave
        ' The Tag gives the box index, which selects the checkbox tied to that box.
        Dim Index As Integer = eventSender.Tag
        Select Case Index
            Case 0
                ' The existence check runs only while that kind is checked and the active
                ' control is the Complete button.
                If Me.ChkClass.CheckState = 1 And Me.ActiveControl.Name Like "_ComTUGI_#" Then
                    If basCommon.FileExists(TextCSVFile(Index).Text) = False Then
                        MessageBox.Show(mdi2020.Instance, "指定された時間割ファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                        Call MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If

            Case 1
                If Me.ChkLesson.CheckState = 1 And Me.ActiveControl.Name Like "_ComTUGI_#" Then
                    If basCommon.FileExists(TextCSVFile(Index).Text) = False Then
                        MessageBox.Show(mdi2020.Instance, "指定された時間割ファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                        Call MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If
            Case 2
                If Me.ChkTeach.CheckState = 1 And Me.ActiveControl.Name Like "_ComTUGI_#" Then
                    If basCommon.FileExists(TextCSVFile(Index).Text) = False Then
                        MessageBox.Show(mdi2020.Instance, "指定された時間割ファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                        Call MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If
            Case 3
                If Me.ChkRoom.CheckState = 1 And Me.ActiveControl.Name Like "_ComTUGI_#" Then
                    If basCommon.FileExists(TextCSVFile(Index).Text) = False Then
                        MessageBox.Show(mdi2020.Instance, "指定された時間割ファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", "ファイルのエラー")
                        Call MainAndSub.Text_Sel(TextCSVFile(Index))
                    End If
                End If
        End Select

        ' Lets the message box and selection changes be processed before control returns to the
        ' caller.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub frmSetteiWZ1b_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'フォームが表示された後に作動する
        ChkClass_CheckStateChanged(ChkClass, New System.EventArgs())
        ChkRoom_CheckStateChanged(ChkRoom, New System.EventArgs())
        ChkLesson_CheckStateChanged(ChkLesson, New System.EventArgs())
        ChkTeach_CheckStateChanged(ChkTeach, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Holds the single shared form; a disposed form is replaced on the next access, so a form that
    ''' has been closed and disposed is never returned.
    ''' </summary>
    Private Shared _instance As frmSetteiWZ1b
    Public Shared ReadOnly Property Instance() As frmSetteiWZ1b
        Get
            ' _instance が何も参照していないか、または _instance が破棄されているなら
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                ' 新しいインスタンスを生成する
                _instance = New frmSetteiWZ1b()
            End If
            ' インスタンスへの参照を返す
            Return _instance
        End Get
    End Property

End Class
