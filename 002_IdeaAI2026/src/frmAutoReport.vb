' Shows a live status window for the timetable data held in global variables: file name, save
' date, counts of days, hours, classes, rooms, subjects, teachers and lessons, mask settings,
' piece counts, auto-backup state, and a suggested next step. One instance is kept through the
' shared Instance property. Load gathers the designer labels into the Label1, Label2 and Label3
' arrays, which the paint and resize routines index. Shown then starts Timer1 and sets sFin. Each
' tick recounts pieces and redraws everything through frmAutoReport_Paint, which ends in
' sGuideMake. Closing stops the timer and clears the menu check and the shared flag.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class frmAutoReport
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Stays False until Shown runs, so Resize events raised during construction or Load exit early
    ''' instead of indexing label arrays that are not yet filled.
    ''' </summary>
    Dim sFin As Boolean = False

    Private Shared _instance As frmAutoReport
    ''' <summary>
    ''' A closed form is disposed, so the next access builds a fresh form rather than returning the
    ''' dead one.
    ''' </summary>
    Public Shared ReadOnly Property Instance As frmAutoReport
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmAutoReport()
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Tests its conditions in order and only the first true branch sets Label3(2). If none match,
    ''' the plain heading set first remains. For example, with gintKOMA 900 and gintNOKORI 400, 900
    ''' &lt; 800 and 900 &gt; 1200 both fail, so the heading stays unless the gintNOKORISJ test
    ''' holds.
    ''' </summary>
    Private Sub sGuideMake()

        Dim strGUIDEc1 As String
        ' Filled from index 1 upward so that the join loop below can run from 1 to I.
        Dim strGuideMes(16) As String

        Label3(2).Text = "状況２"
        If gintDay = 0 Or gintHour = 0 Then
            Label3(2).Text = "状況２:時間割ファイルを開くか新規に作成します"
        ElseIf gintClass = 0 Or gintRoom = 0 Or gintLesson = 0 Or gintTeach = 0 Then
            strGUIDEc1 = "状況２:"
            Dim I As Integer
            I = 0
            Array.Clear(strGuideMes, 0, strGuideMes.Length)
            If gintClass = 0 Then
                I = I + 1
                strGuideMes(I) = "クラス"
            End If
            If gintRoom = 0 Then
                I = I + 1
                strGuideMes(I) = "教室"
            End If
            If gintLesson = 0 Then
                I = I + 1
                strGuideMes(I) = "科目"
            End If
            If gintTeach = 0 Then
                I = I + 1
                strGuideMes(I) = "先生"
            End If
            ' With all four missing, one fixed combined message replaces the joined list.
            If I = 4 Then
                Label3(2).Text = "状況２:クラス、教室、科目、先生などが未設定です。名称の簡単設定を行うか、個別に登録を行います"
            Else
                Dim J As Integer
                For J = 1 To I
                    strGUIDEc1 = strGUIDEc1 & strGuideMes(J)
                    If J < I Then
                        strGUIDEc1 = strGUIDEc1 & "、"
                    End If
                Next J
                If I > 1 Then
                    strGUIDEc1 = strGUIDEc1 & "など"
                End If
                Label3(2).Text = strGUIDEc1 & "が未設定です。 登録を行います"
            End If
        ElseIf gintJyugyo = 0 Then
            Label3(2).Text = "状況２:授業が未設定です。授業の簡単設定、授業および選択・合同・展開授業の登録を行います"
        ElseIf gintKOMA = gintNOKORI And gintKOMA <> 0 Then
            Label3(2).Text = "状況２:曜日や時限を指定する授業を、確定授業として配置します。また、授業の登録内容をクラス別授業確認などで確認します"
        ElseIf gintKOMA < gintNOKORI * 2 And gintKOMA <> 0 Then
            Label3(2).Text = "状況２:授業の登録内容をクラス別授業確認などで確認します。確認後、作成を行います"
        ElseIf gintNOKORISJ >= 0 And gintNOKORISJ <> gintNOKORI And gintMatteFLG = 0 Then
            Label3(2).Text = "状況２:授業や選択・合同・展開・TT授業の登録内容を確認します。確認後、作成を行います"
        ElseIf gintKOMA > gintNOKORI * 3 And gintNOKORI <> 0 And gintKOMA <> 0 Then
            Label3(2).Text = "状況２:オプションを確認しＡＩ手直しを使用して残り駒の駒入れを行います"
        ElseIf gintNOKORI = 0 And gintKOMA <> 0 Then
            Label3(2).Text = "状況２:駒入れ終了。ＡＩ手直しを使って、授業の配置を変更できます"
        End If

    End Sub

    ''' <summary>
    ''' Must run before Paint or Resize, because both address the labels only through these arrays.
    ''' </summary>
    Private Sub frmAutoReport_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        ReDim Label1(2)
        ReDim Label2(6)
        ReDim Label3(2)

        Label1(0) = _Label1_0
        Label1(1) = _Label1_1
        Label1(2) = _Label1_2

        Label2(0) = _Label2_0
        Label2(1) = _Label2_1
        Label2(2) = _Label2_2
        Label2(3) = _Label2_3
        Label2(4) = _Label2_4
        Label2(5) = _Label2_5
        Label2(6) = _Label2_6

        Label3(0) = _Label3_0
        Label3(1) = _Label3_1
        Label3(2) = _Label3_2
    End Sub

    ''' <summary>
    ''' Sets sFin before forcing one resize and one paint, so layout and text are correct at once
    ''' instead of after the first timer tick.
    ''' </summary>
    Private Sub frmAutoReport_Shown(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Shown
        Me.Top = 0
        Me.Left = 0

        mdi2020.Instance.menuView.Checked = True
        frmAutoReportFLG = True
        Timer1.Enabled = True
        sFin = True

        frmAutoReport_Resize(Me, New System.EventArgs())
        frmAutoReport_Paint(Me)
    End Sub

    ''' <summary>
    ''' Not bound to an event; it is called from Shown and on every timer tick, and it rebuilds
    ''' every label from the globals each time.
    ''' </summary>
    Public Sub frmAutoReport_Paint(ByVal eventSender As Object)
        Dim intI As Integer
        intI = 0
        Dim temp_word2 As String
        temp_word2 = ""

        '情報ウインドウの更新
        If gstrDataFileName = "" And gstrDataPathName = "" Then
            Label1(0).Text = "ファイル名：新規"
        Else
            Label1(0).Text = "ファイル名：" & gstrDataPathName & gstrDataFileName
        End If
        If gstrJName = "" Then
            Label1(1).Text = "　時間割名：未設定"
        Else
            Label1(1).Text = "　時間割名：" & Trim(gstrJName)
        End If
        ' An unsaved state covers both a value that is not a date and the OLE automation zero
        ' date.
        If Not IsDate(gSavedDate) Or gSavedDate = Date.FromOADate(0) Then
            Label1(2).Text = "　保存日付：未保存"
        Else
            Label1(2).Text = "　保存日付：" & Format(gSavedDate, "yyyy/MM/dd") & "　" & Format(gSavedTime, "HH:mm:ss")
        End If

        If gintDay = 0 Or gintHour = 0 Then
            ' Each row below uses one fixed OLE colour for unset items and another for set ones.
            Label2(0).ForeColor = System.Drawing.ColorTranslator.FromOle(240)
            Label2(0).Text = "　基本設定：未設定 [ファイル]-[新規]で設定"
            intI = 10
            temp_word2 = "時間割ファイルを開いて読み込むか新規に設定して下さい"
        Else
            Label2(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Label2(0).Text = "　基本設定：　" & Format(gintDay, "##") & "日　×" & Format(gintHour, "##") & "時限"
        End If
        If gintClass = 0 Then
            Label2(1).ForeColor = System.Drawing.ColorTranslator.FromOle(240)
            Label2(1).Text = "クラス設定：未設定 登録して下さい"
            ' intI records which missing item supplies the status-one message. A missing class
            ' overwrites it unconditionally, while room, subject and teacher write only while it
            ' is still 0. So with days and classes both zero, intI ends as 1 and the class message
            ' wins.
            intI = 1
            temp_word2 = "クラス未登録。メニュー[設定と表示]-[クラス]か[設定と表示]-[名称の簡単設定]で登録"
        Else
            Label2(1).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Label2(1).Text = "クラス設定：　" & Format(gintClass, "##") & " クラス"
        End If
        If gintRoom = 0 Then
            Label2(2).ForeColor = System.Drawing.ColorTranslator.FromOle(240)
            Label2(2).Text = "　教室設定：未設定 登録して下さい"
            If intI = 0 Then
                intI = 2
                temp_word2 = "教室未登録。メニュー[設定と表示]-[教室]か[設定と表示]-[名称の簡単設定]で登録"
            End If
        Else
            Label2(2).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Label2(2).Text = "　教室設定：　" & Format(gintRoom, "##") & " 教室"
        End If
        If gintLesson = 0 Then
            Label2(3).ForeColor = System.Drawing.ColorTranslator.FromOle(240)
            Label2(3).Text = "　科目設定：未設定 登録して下さい"
            If intI = 0 Then
                intI = 3
                temp_word2 = "科目未登録。メニュー[設定と表示]-[科目]か[設定と表示]-[名称の簡単設定]で登録"
            End If
        Else
            Label2(3).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Label2(3).Text = "　科目設定：　" & Format(gintLesson, "##") & " 科目"
        End If
        If gintTeach = 0 Then
            Label2(4).ForeColor = System.Drawing.ColorTranslator.FromOle(240)
            Label2(4).Text = "　先生設定：未設定 登録して下さい"
            If intI = 0 Then
                intI = 4
                temp_word2 = "先生未登録。メニュー[設定と表示]-[先生]か[設定と表示]-[名称の簡単設定]で登録"
            End If
        Else
            Label2(4).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Label2(4).Text = "　先生設定：　" & Format(gintTeach, "##") & " 人"
        End If
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            Label2(5).ForeColor = System.Drawing.ColorTranslator.FromOle(240)
            ' The wording depends on whether the main window's lesson menu is enabled.
            If mdi2020.Instance.menuJyugyo.Enabled = True Then
                Label2(5).Text = "　授業:　未設定 登録して下さい"
            Else
                Label2(5).Text = "　授業:　未設定 ｸﾗｽ等の登録が必須"
            End If
        Else
            Label2(5).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Label2(5).Text = "　授業: " & Format(gintJyugyo, "基本 ##") & " +　" & Format(gintSJyugyo, "選択 ##")
        End If
        ' A nonzero gintMASK.iNM(0, 1) selects the second chain, whose messages add the proposal
        ' mask. In both chains, branch order decides the result. For instance, nonzero teacher and
        ' class masks with a zero subject mask fail the first three tests and land on the "teacher
        ' and class" text.
        If gintMASK.iNM(0, 1) = 0 Then
            If gintTeachMASK = 0 And gintClassMASK = 0 And gintLessonMASK = 0 Then
                Label2(6).Text = "マスク設定：　設定なし"
            ElseIf gintClassMASK = 0 And gintLessonMASK = 0 Then
                Label2(6).Text = "マスク設定：　先生マスクが有効"
            ElseIf gintTeachMASK = 0 And gintLessonMASK = 0 Then
                Label2(6).Text = "マスク設定：　クラスマスクが有効"
            ElseIf gintLessonMASK = 0 Then
                Label2(6).Text = "マスク設定：　先生マスクとクラスマスクが有効"
            ElseIf gintClassMASK = 0 Then
                Label2(6).Text = "マスク設定：　先生マスクと科目マスクが有効"
            ElseIf gintTeachMASK = 0 Then
                Label2(6).Text = "マスク設定：　科目マスクとクラスマスクが有効"
            Else
                Label2(6).Text = "マスク設定：　先生マスクと科目マスクとクラスマスクが有効"
            End If
        Else
            If gintTeachMASK = 0 And gintTeachMASK = 0 And gintClassMASK = 0 And gintLessonMASK = 0 Then
                Label2(6).Text = "マスク設定：　提案マスクが有効"
            ElseIf gintClassMASK = 0 And gintLessonMASK = 0 Then
                Label2(6).Text = "マスク設定：　提案マスクと先生マスクが有効"
            ElseIf gintTeachMASK = 0 And gintLessonMASK = 0 Then
                Label2(6).Text = "マスク設定：　提案マスクとクラスマスクが有効"
            ElseIf gintLessonMASK = 0 Then
                Label2(6).Text = "マスク設定：　提案マスクと先生マスクとクラスマスクが有効"
            ElseIf gintClassMASK = 0 Then
                Label2(6).Text = "マスク設定：　提案マスクと先生マスクと科目マスクが有効"
            ElseIf gintTeachMASK = 0 Then
                Label2(6).Text = "マスク設定：　提案マスクと科目マスクとクラスマスクが有効"
            Else
                Label2(6).Text = "マスク設定：　提案マスクと先生マスクと科目マスクとクラスマスクが有効"
            End If
        End If


        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            Label3(0).Text = "　授業が未設定です登録して下さい"
        Else
            Label3(0).Text = "授業駒数: " & Format(gintKOMA, "##,##0　") & "(残り駒 " & Format(gintNOKORI, "##,##0" & ")")
        End If
        ' sJSSETNOKORI runs before the test below, so that test sees whatever it updates.
        If gintNOKORISJ <> gintNOKORI Then sJSSETNOKORI()
        If gintNOKORISJ >= 0 And gintNOKORISJ <> gintNOKORI And gintMatteFLG = 0 Then
            Label3(1).Text = "状況１: 授業または選択授業の不完全なものが残り駒として認識されています。[未設定ﾁｪｯｸ]で確認してください"
        Else
            ' Flips gintMatteFLG between 2 and 0 on each paint that reaches here. Because the test
            ' above and sGuideMake both require 0, a mismatch appearing while the flag is 2 is
            ' reported from the following paint on.
            If gintMatteFLG = 2 Then gintMatteFLG = 0 Else gintMatteFLG = 2
            ' The main window's file-menu caption serves as the signal that an automatic backup is
            ' running.
            If mdi2020.Instance.menuFile.Text = "自動バックアップ中" Then
                Label3(1).Text = "状況１：自動バックアップ中です"
            Else
                ' intI of 0 means nothing required is missing, so the message falls back to the
                ' unsaved-change flag.
                If intI = 0 Then
                    If gintUpdateFlg = 0 Then
                        Label3(1).Text = "状況１"
                    Else
                        Label3(1).Text = "状況１：変更がありました"
                    End If
                Else
                    Label3(1).Text = "状況１：" & temp_word2
                End If
            End If
        End If

        If gintSaveAuto > 0 Then
            LabelSettingAs.Text = " " & gintSaveAuto & " 分ごと　及び任意のタイミングでバックアップ実行"
        Else
            LabelSettingAs.Text = "任意のタイミングでのみバックアップ実行"
        End If

        ' -1 means never run, 0 shows the failure time in red, and 1 shows the success time. Any
        ' other value only resets the colour and keeps the previous text.
        Select Case GIntSaveAutoSuccessful
            Case -1
                LabelStatusAS.Text = "未実行"
                LabelStatusAS.ForeColor = Color.Black
            Case 0
                LabelStatusAS.Text = GDaySaveAutoFailed.ToString("MM月dd日　HH時mm分ss秒") & "　にバックアップ失敗"
                LabelStatusAS.ForeColor = Color.Red
            Case 1
                LabelStatusAS.Text = GDaySaveAutoSuccessful.ToString("MM月dd日　HH時mm分ss秒") & "　にバックアップ成功"
                LabelStatusAS.ForeColor = Color.Black
            Case Else
                LabelStatusAS.ForeColor = Color.Black
        End Select

        ' With an empty path, the path and generation labels keep whatever they last showed.
        If gstrSavePath <> "" Then
            LabelPathAS.Text = gstrSavePath
            ToolTip1.SetToolTip(LabelPathAS, gstrSavePath)

            If GintAutoSaveByGen > 0 Then

                Label_BackUpFileNo.Visible = True
                LabelGenNum.Visible = True

                LabelGenNum.Text = GintAutoSaveGenNum.ToString()

                ' Case 0 deliberately leaves the current-generation labels as they were after a
                ' failed backup.
                Select Case GIntSaveAutoSuccessful
                    Case -1
                        LabelCurrentGen.Visible = False
                        LabelCurrentGenNo.Visible = False
                    Case 0
                    Case 1
                        LabelCurrentGen.Visible = True
                        LabelCurrentGenNo.Visible = True
                        ' Assigns an integer to Text, which relies on the implicit conversion
                        ' allowed by Option Strict Off.
                        LabelCurrentGenNo.Text = GintAutoSaveGenCurrentNum
                    Case Else
                        LabelStatusAS.ForeColor = Color.Black
                End Select
            Else
                Label_BackUpFileNo.Visible = False
                LabelGenNum.Visible = False

                LabelCurrentGen.Visible = False
                LabelCurrentGenNo.Visible = False
            End If
        End If

        ' Called last so it sees gintMatteFLG after the toggle above.
        sGuideMake()

    End Sub

    ''' <summary>
    ''' Stretches each label to its container width minus a margin. Label2(6) is not included.
    ''' </summary>
    Private Sub frmAutoReport_Resize(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Resize
        If sFin = False Then Exit Sub
        Label1(0).Width = Me.Width - 22
        Label1(1).Width = Me.Width - 22
        Label1(2).Width = Me.Width - 22

        Label2(0).Width = Frame2.Width - 12
        Label2(1).Width = Frame2.Width - 12
        Label2(2).Width = Frame2.Width - 12
        Label2(3).Width = Frame2.Width - 12
        Label2(4).Width = Frame2.Width - 12
        Label2(5).Width = Frame2.Width - 12

        Label3(0).Width = Frame3.Width - 12
        Label3(1).Width = Frame3.Width - 12
        Label3(2).Width = Frame3.Width - 12

    End Sub

    ''' <summary>
    ''' Undoes what Shown set, so that the timer cannot repaint a closing form.
    ''' </summary>
    Private Sub frmAutoReport_FormClosing(ByVal eventSender As Object, ByVal eventArgs As FormClosingEventArgs) Handles MyBase.FormClosing
        Timer1.Enabled = False
        mdi2020.Instance.menuView.Checked = False
        frmAutoReportFLG = False
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer1.Tick
        ' This Static flag persists across ticks and keeps a tick from running while a previous
        ' one is still inside its body.
        Static SOKOKTRUE As Boolean
        If SOKOKTRUE = True Then Exit Sub
        SOKOKTRUE = True

        ' These counters advance on every tick that passes the guard, even when the early exit
        ' below follows.
        gintTeianCNT = gintTeianCNT + 1
        gintTeianCNT2 = gintTeianCNT2 + 1

        ' The guard must be cleared before exiting here, or every later tick would return
        ' immediately.
        If gintDAME >= 1 Or Me.Visible = False Then SOKOKTRUE = False : Exit Sub
        sCountKOMA()
        frmAutoReport_Paint(Me)
        If gintGuideMSGB = 1 Then subGuideMES()
        ' Re-enables the main window once when gintEnableFLG requests it, then clears the request.
        If gintEnableFLG = 1 And mdi2020.Instance.Enabled = False Then
            mdi2020.Instance.Enabled = True
            gintEnableFLG = 0
        End If

        SOKOKTRUE = False

    End Sub


    ''' <summary>
    ''' Caps the size after a style change, scaled by GSngSysFntHRatio. With a ratio of 1.25, a
    ''' width above 280 is set to 268.8, which is stored as 269.
    ''' </summary>
    Private Sub frmAutoReport_StyleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.StyleChanged
        If Me.Width > 350 / GSngSysFntHRatio Then
            Me.Width = 336 / GSngSysFntHRatio
        End If
        If Me.Height > 320 / GSngSysFntHRatio Then
            Me.Height = 309 / GSngSysFntHRatio
        End If
        Me.Top = 0
        Me.Left = 0
    End Sub

    ''' <summary>
    ''' Grows the form by four times the overflow. With Frame3.Width 300, PreferredWidth 290 and
    ''' Left 20, the overflow is 10, so the form widens by 40.
    ''' </summary>
    Private Sub _Label3_0_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _Label3_0.TextChanged
        If Frame3.Width < (_Label3_0.PreferredWidth + _Label3_0.Left) Then
            Me.Width = Me.Width + ((_Label3_0.PreferredWidth - Frame3.Width + _Label3_0.Left) * 4)
        End If
    End Sub

    Private Sub _Label2_5_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _Label2_5.TextChanged
        If Frame2.Width < (_Label2_5.PreferredWidth + _Label2_5.Left) Then
            Me.Width = Me.Width + ((_Label2_5.PreferredWidth - Frame2.Width + _Label2_5.Left) * 4)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the width handlers, this one adds the overflow to the height once, with no
    ''' multiplier.
    ''' </summary>
    Private Sub _Label2_6_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _Label2_6.TextChanged
        If Frame2.Height < (_Label2_6.Height + _Label2_6.Bottom) Then
            Me.Height = Me.Height + ((_Label2_6.Height + _Label2_6.Bottom) - Frame2.Height)
        End If
    End Sub

End Class
