' Handles the main window's close, the commands behind its menus, and the refreshing of menu items
' as they open. Closing can offer to save, can be cancelled, and otherwise stores the window state
' and bounds and closes the help viewer. Generation, unassignment and printing share global flags:
' each edit sets gintUpdateFlg, which later triggers the save prompt on close. While work runs,
' gintDAME is nonzero, and the dropdown handler wired up by HandlerofMenu uses it to block the
' menus. Placements live in the JUGYO and Sentaku arrays and are repainted through sJSSETALL and
' sfrmPaintALL.
Option Strict Off
Option Explicit On
Imports System.Math
Partial Public Class mdi2020
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Steps run in a fixed order. A Windows shutdown auto-saves before anything else, and the save
    ''' prompt comes next because either of its cancel paths exits before any setting is written.
    ''' Timer3 is stopped only once the close is sure to go ahead, so a cancelled close leaves it
    ''' running.
    ''' </summary>
    Private Sub mdi2020_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.WindowsShutDown Then
            If gintUpdateFlg > 0 Then fileinout.subSaveAuto()
        End If
        ' With GBolTimer2En set, FunCheckTimeContradiction(True) is called before the flags below
        ' are reset.
        If GBolTimer2En = True Then FunCheckTimeContradiction(True)
        ' gintCHUDAN is set to 1 here so the check after Save As can tell whether that call
        ' cleared it back to 0.
        gintCHUDAN = 1
        gintLIMIT = 0
        Application.DoEvents()
        If gintDAME <> 0 Then
        End If
        ' A nonzero gintUpdateFlg means an edit was made, since every editing command in this form
        ' sets it to 1.
        If gintUpdateFlg <> 0 Then
            Dim intRtn As System.Windows.Forms.DialogResult = MessageBox.Show(Instance,
                                  "現在の編集内容をファイルに保存しますか", "終了の確認", MessageBoxButtons.YesNoCancel)
            If intRtn = Windows.Forms.DialogResult.Yes Then
                ' Save As is run through its click handler. If it leaves gintCHUDAN at 0, the
                ' close is cancelled below; if it leaves it at 1, the close continues.
                menuSaveAs_Click(menuSaveAs, New System.EventArgs())
                If gintCHUDAN = 0 Then
                    ' Cancelling puts the app back into its report view: menuView is checked and
                    ' frmAutoReport is shown and painted at once.
                    e.Cancel = True
                    menuView.Checked = True
                    frmAutoReportFLG = True
                    frmAutoReport.Instance.Show()
                    frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
                    Exit Sub
                End If
            ElseIf intRtn = Windows.Forms.DialogResult.Cancel Then
                ' Choosing Cancel keeps the app open and restores the same report view as the Save
                ' As path above. Choosing No falls through and closes without saving.
                e.Cancel = True
                menuView.Checked = True
                frmAutoReportFLG = True
                frmAutoReport.Instance.Show()
                frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
                Exit Sub
            End If
        End If
        Timer3.Enabled = False
        System.Threading.Thread.Sleep(100)

        Try
            Dim MainProcess() As System.Diagnostics.Process
            ' Counts running processes that share this executable's file name.
            MainProcess = System.Diagnostics.Process.GetProcessesByName(System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath))
            If MainProcess IsNot Nothing Then
                ' 動作中の同プロセス数が1個なら自分自身が動作していると判断します
                If MainProcess.Length = 1 Then
                    ' The arguments are the user ID, the licence string and the literal 5, joined
                    ' with spaces. Any failure here is swallowed so that closing never stops at
                    ' this step.
                    Dim strArgs As String = gstrUserID & " " & GStrUSERLicence & " " & 5
                    LaunchActivator(True, strArgs)
                End If
            End If
        Catch ex As Exception
        End Try

        ' GBolAppClosing is raised before the window is resized below.
        GBolAppClosing = True
        Select Case WindowState
            Case FormWindowState.Normal
                ' FormWindowState is stored as its numeric text: "0" for Normal and "2" for
                ' Maximized.
                SaveSetting("ideaAI2026T", "Rect", "state", CStr(Me.WindowState))
                ' ウィンドウの状態を保存する 
            Case FormWindowState.Minimized
                ' A minimized window is restored first, so the stored state is Normal ("0") and
                ' the bounds below are its normal size and position.
                WindowState = FormWindowState.Normal
                ' 通常に戻してからウィンドウの位置やサイズを記録する 
                SaveSetting("ideaAI2026T", "Rect", "state", CStr(Me.WindowState))
            Case FormWindowState.Maximized
                ' A maximized window stores its state before being restored. The saved state stays
                ' Maximized while the bounds saved below are the restored size.
                SaveSetting("ideaAI2026T", "Rect", "state", CStr(Me.WindowState))
                ' 通常に戻してからウィンドウの位置やサイズを記録する 
                WindowState = FormWindowState.Normal
        End Select
        ' Each bound is multiplied by 15 before it is stored, so a Left of 100 pixels is saved as
        ' "1500".
        SaveSetting("ideaAI2026T", "Rect", "top", CStr(15 * Me.Top))
        SaveSetting("ideaAI2026T", "Rect", "left", CStr(15 * Me.Left))
        SaveSetting("ideaAI2026T", "Rect", "height", CStr(15 * Me.Height))
        SaveSetting("ideaAI2026T", "Rect", "width", CStr(15 * Me.Width))
        Try
            ' The help viewer is closed only if the guide PDF is in the current directory, PRCHelp
            ' is set and the viewer's process name is known.
            If System.IO.File.Exists(CurDir() & "\詳細ガイド.pdf") = True Then
                If PRCHelp IsNot Nothing Then
                    If GstrNameOfHelpP <> "" Then

                        Dim MainProcess2() As System.Diagnostics.Process
                        MainProcess2 = System.Diagnostics.Process.GetProcessesByName(GstrNameOfHelpP)
                        Dim i As Integer
                        For i = 0 To MainProcess2.Length - 1
                            ' Only the first process whose main window title contains the guide's
                            ' file name is asked to close. CloseMainWindow sends a close request
                            ' and does not kill the process.
                            If MainProcess2(i).MainWindowTitle.Contains("詳細ガイド.pdf") Then
                                MainProcess2(i).CloseMainWindow()
                                Exit For
                            End If
                        Next

                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Brings the frmClassJA form forward and un-minimizes it. Any exception is ignored.
    ''' </summary>
    Public Sub menuCJyugyo_Click(sender As Object, e As EventArgs) Handles menuCJyugyo.Click
        Try

            frmClassJA.Instance.Show()
            frmClassJA.Instance.BringToFront()
            frmClassJA.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception

        End Try
    End Sub
    Public Sub menuCJyugyoA_Click(sender As Object, e As EventArgs) Handles menuCJyugyoA.Click
        Try

            frmClassJSA.Instance.Show()
            frmClassJSA.Instance.BringToFront()
            frmClassJSA.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' sAllFlgSET(20, "C") runs before the form opens, and it runs outside the Try block.
    ''' </summary>
    Public Sub menuClass_Click(sender As Object, e As EventArgs) Handles menuClass.Click
        sAllFlgSET(20, "C")
        Try

            frmClassA.Instance.Show()
            frmClassA.Instance.BringToFront()
            frmClassA.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' All ten menu items share this handler, and each item's Tag selects the action. Option Strict
    ''' Off allows sender.Tag to be read late-bound. A Tag outside 1 to 10 does nothing, and a Tag
    ''' that is not numeric makes CInt throw.
    ''' </summary>
    Public Sub menuClassJM_Click(sender As Object, e As EventArgs) Handles _menuClassJM_1.Click, _menuClassJM_2.Click, _menuClassJM_3.Click, _menuClassJM_4.Click, _menuClassJM_5.Click, _menuClassJM_6.Click, _menuClassJM_7.Click, _menuClassJM_8.Click, _menuClassJM_9.Click, _menuClassJM_10.Click

        Select Case CInt(sender.Tag)
            ' Tags 1 to 4 open the class, room, lesson or teacher form and then show the record
            ' for the current number (gintCNO, gintRNO, gintLNO or gintTNO), passing 0 as the
            ' second argument.
            Case 1
                frmClassA.Instance().Show()
                frmShows.ClsShow(CStr(gintCNO), 0)

            Case 2
                frmRoomA.Instance().Show()
                frmShows.RomShow(CStr(gintRNO), 0)

            Case 3
                frmLessonA.Instance().Show()
                frmShows.LsnShow(CStr(gintLNO), 0)

            Case 4
                frmTeachA.Instance().Show()
                frmShows.TeaShow(CStr(gintTNO), 0)
            Case 5
                frmJyugyo.Instance().Show()
                frmJyugyo.Instance.BringToFront()
                frmJyugyo.Instance.WindowState = FormWindowState.Normal
            Case 6
                frmSJyugyo.Instance().Show()
                frmSJyugyo.Instance.BringToFront()
                frmSJyugyo.Instance.WindowState = FormWindowState.Normal
            ' Tags 7 to 10 call the Js display routine for the current class, room, lesson or
            ' teacher without opening a form first.
            Case 7
                frmShows.ClsJsShow(CStr(gintCNO))
            Case 8
                frmShows.RomJsShow(CStr(gintRNO))
            Case 9
                frmShows.LsnJsShow(CStr(gintLNO))
            Case 10
                frmShows.TeaJsShow(CStr(gintTNO))
        End Select
    End Sub

    Public Sub menuColor_Click(sender As Object, e As EventArgs) Handles menuColor.Click
        Try

            frmColor.Instance.Show()
            frmColor.Instance.BringToFront()
            frmColor.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The menu item's Tag becomes BGIndex, which BGWork passes to fTuduki. Setting frmTenall2's
    ''' TimerP comes before the run starts.
    ''' </summary>
    Public Sub menuDMake_Click(sender As Object, e As EventArgs) Handles menuDMake.Click

        Dim Index As Integer = CInt(sender.Tag)
        BGIndex = Index
        frmTenall2.Instance.TimerP = True
        BGWork()
    End Sub
    ''' <summary>
    ''' Runs a timetable generation pass in full on the UI thread. It sets the busy flags, unloads
    ''' the other forms, rebuilds the working tables, calls fTuduki, reports the result and can then
    ''' open the overview. gintDAME stays 1 for the whole run, and during that time
    ''' MenuStrips_DropDownOpening refuses to open the menus.
    ''' </summary>
    Private Sub BGWork()
        ' menuView.Checked is read first because the report view is shown again at the end only if
        ' it was on before the run.
        Dim MFlg As Boolean = menuView.Checked
        gintDAME = 1
        gintMatteFLG = 1
        subUNLoadAllWithOutAI()
        ' Like the other editing commands, this bumps both step counters and marks the document as
        ' changed before the data is modified.
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        sItteS(0)
        sItteJ(0)
        TenaTBLMake()
        sJSLHRsetALL()
        Dim j As Short
        Dim EndRTN As Integer = 0
        subUNLoadWithoutME("frmCName")
        GBolLearning = False

        ' fTuduki's return code picks the report: 0 means a normal finish, -1 to -5 also mean
        ' finished, -10 means no pieces remain, and any other value means the set time ran out.
        j = fTuduki(BGIndex)
        Select Case j
            Case 0
                ' A nonzero gintGuideMSG suppresses the dialog. In that case EndRTN is set to 6
                ' (DialogResult.Yes) when gintCHUDAN is 0, and stays 0 otherwise.
                If gintGuideMSG = 0 Then
                    If gintCHUDAN = 0 Then
                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbNewLine & "時間割作成を終了しました" & vbNewLine
                    Else
                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbNewLine & "時間割作成を終了しました" & vbNewLine
                    End If
                    'この時点で一覧表示をおこなうか...。
                    If gintCHUDAN = 0 Then
                        ' When gintSINTYOK is 0 or less, a Yes/No box offers the overview.
                        ' Otherwise a plain OK box is shown.
                        If gintSINTYOK <= 0 Then
                            EndRTN = MessageBox.Show(Instance, "時間割作成を終了しました。一覧表示をおこないますか？" _
                                             , "時間割作成", MessageBoxButtons.YesNo)
                        Else
                            EndRTN = MessageBox.Show(Instance, "時間割作成を終了しました。" _
                                             , "時間割作成")
                        End If
                    Else
                        ' An OK box returns 1, and 1 also leads to the overview below.
                        EndRTN = MessageBox.Show(Instance, "時間割作成を終了しました。" _
                                         , "時間割作成")
                    End If
                Else
                    If gintCHUDAN = 0 Then
                        EndRTN = 6
                    End If
                End If

            ' Return codes -5 to -1 log a finish message. The dialog is shown unless gintGuideMSG
            ' is set, and in that case EndRTN becomes 6 directly.
            Case -5 To -1
                fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbNewLine & "時間割作成を終了しました" & vbNewLine
                If gintGuideMSG = 0 Then
                    EndRTN = MessageBox.Show(Instance, "時間割作成を終了しました" _
                                    , "時間割作成")
                Else
                    EndRTN = 6
                End If

            Case -10
                fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbNewLine & "残り駒がありません。作成を終了しました" & vbNewLine
                If gintSINTYOK <= 0 Then
                    EndRTN = MessageBox.Show(Instance, "残り駒がありません。作成を終了しました。一覧表示をおこないますか？" _
                                     , "時間割作成", MessageBoxButtons.YesNo)
                Else
                    EndRTN = MessageBox.Show(Instance, "残り駒がありません。作成を終了しました。" _
                                     , "時間割作成")
                End If

            Case Else
                fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbNewLine & "指定時間になりましたので、時間割作成を終了しました" & vbNewLine

                If gintSINTYOK <= 0 Then
                    EndRTN = MessageBox.Show(Instance, "指定時間になりましたので、時間割作成を終了しました。一覧表示をおこないますか？" _
                                     , "時間割作成", MessageBoxButtons.YesNo)
                Else
                    EndRTN = MessageBox.Show(Instance, "指定時間になりましたので、時間割作成を終了しました。" _
                                     , "時間割作成")

                End If
        End Select

        ' The busy flag and the menu bar are released only after the report has been dismissed.
        Cursor.Current = Cursors.Default
        gintDAME = 0
        MainMenu1.Enabled = True

        If MFlg = True Then
            frmAutoReport.Instance().Show()
            frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
        End If
        ' 6 is DialogResult.Yes and 1 is DialogResult.OK, so only No (7) or a suppressed dialog
        ' with EndRTN left at 0 skip the overview. For example, when gintSINTYOK is above 0, the
        ' OK-only box still returns 1 and the overview opens.
        If EndRTN = 6 Or EndRTN = 1 Then
            sAllFlgSET(21, "")
            TenaTBLMake()

            frmTenall2.Instance.Show()
            ' frmNOKORI is also shown, in front, whenever gintNOKORI is above 0.
            If gintNOKORI > 0 Then
                frmNOKORI.Instance().Show()
                frmNOKORI.Instance.BringToFront()
                frmNOKORI.Instance.WindowState = FormWindowState.Normal
            End If
        End If
        sfrmPaintALL()


    End Sub

    Public Sub menuDMake2_Click(sender As Object, e As EventArgs) Handles menuDMake2.Click
        Dim Index As Integer = CInt(menuDMake2.Tag)
        ' Forwards to menuDMake_Click with menuDMake2 as the sender, so menuDMake2's own Tag
        ' supplies BGIndex.
        menuDMake_Click(menuDMake2, New System.EventArgs())
    End Sub
    Public Sub menuEnd_Click(sender As Object, e As EventArgs) Handles menuEnd.Click
        ' The form closes only when subUNLoadAll returns 0. Any other result keeps the application
        ' open, and FormClosing then runs its own save prompt.
        If subUNLoadAll() = 0 Then Close()
    End Sub
    Public Sub menuFile_Click(sender As Object, e As EventArgs) Handles menuFile.Click
        ' Rebuilds the auto-backup item each time the File menu is clicked. A positive
        ' gintSaveAuto is shown as the interval in minutes, for example 10 gives "(約10分間隔)", and
        ' Timer1 is enabled.
        If gintSaveAuto > 0 Then
            menuSaveAuto.Checked = True
            menuSaveAuto.Text = "自動バックアップ（約" & CStr(gintSaveAuto) & "分間隔）"
            Timer1.Enabled = True
        Else
            menuSaveAuto.Checked = False
            menuSaveAuto.Text = "自動バックアップの設定"

        End If
    End Sub
    ''' <summary>
    ''' Attaches one shared Opening handler to five top-level dropdowns. Each call adds another
    ''' handler, so calling this more than once would show the busy message repeatedly.
    ''' </summary>
    Private Sub HandlerofMenu()
        AddHandler menuFile.DropDown.Opening,
            New System.ComponentModel.CancelEventHandler(AddressOf MenuStrips_DropDownOpening)
        AddHandler menuSettei.DropDown.Opening,
            New System.ComponentModel.CancelEventHandler(AddressOf MenuStrips_DropDownOpening)
        AddHandler menuItte.DropDown.Opening,
            New System.ComponentModel.CancelEventHandler(AddressOf MenuStrips_DropDownOpening)
        AddHandler menuMake.DropDown.Opening,
            New System.ComponentModel.CancelEventHandler(AddressOf MenuStrips_DropDownOpening)
        AddHandler menuTools.DropDown.Opening,
            New System.ComponentModel.CancelEventHandler(AddressOf MenuStrips_DropDownOpening)
    End Sub
    Private Sub MenuStrips_DropDownOpening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' While gintDAME is nonzero, the dropdown is cancelled and a notice asks the user to wait
        ' until the current work finishes.
        If gintDAME <> 0 Then
            MessageBox.Show(Instance, "現在進行中の作業が完了するまでは、他の操作を行わないでください",
                            "サンプルのＡＩ時間割 2026 Pro 体験版　",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
        End If
    End Sub
    Public Sub menuHAZUSHIDH_Click(sender As Object, e As EventArgs) Handles menuHAZUSHIDH.Click
        ' If both gintJyugyo and gintSJyugyo are 0, the dialog is not opened and the user is told
        ' that no lessons are registered.
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            MessageBox.Show(Instance, "登録されている授業や選択合同展開ＴＴ授業がありません" _
                            , "授業未登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The main form is disabled before the modal dialog opens.
        Me.Enabled = False
        frmJDHHaz.Instance.ShowDialog(Me)

    End Sub
    ''' <summary>
    ''' Removes placements from regular lessons only, by zeroing each slot's day and period. A slot
    ''' is left as it is if it is masked by the period grid or by its teacher, class or lesson mask.
    ''' A slot is cleared only when its intHOPT is exactly 10. The two flags record what was left
    ''' behind, and they choose the message shown afterwards.
    ''' </summary>
    Public Sub menuHAZUSHIT_Click(sender As Object, e As EventArgs) Handles menuHAZUSHIT.Click
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        sItteJ(0)
        Try
            Dim i2 As Integer
            Dim i As Integer
            Dim j As Integer
            Dim iSEE As Integer = 0
            Dim iSEE2 As Integer = 0
            ' The loop starts at index 0 and runs up to gintJyugyo, and each lesson's placements
            ' are indexed from 1 to numMAX.
            For i = 0 To gintJyugyo
                For i2 = 1 To JUGYO(i).numMAX
                    j = 0
                    ' A nonzero gintMASK.iNM(0, 0) switches the period mask on. After that, a
                    ' positive entry for the slot's day and period masks it. VB's And evaluates
                    ' both sides, so the cell lookup runs even when the mask is off.
                    If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(JUGYO(i).intDnum(i2), JUGYO(i).intHnum(i2)) > 0 Then
                        j = 1
                    End If
                    If gintTeachMASK = 1 Then
                        ' Regular lessons are checked only against their first CRLT entry (index
                        ' 0) for the teacher, class and lesson masks.
                        If Teach(JUGYO(i).CRLT(0).intT).optMASK = 1 Then
                            j = 1
                        End If
                    End If
                    If gintClassMASK = 1 Then
                        If Class_Renamed(JUGYO(i).CRLT(0).intC).optMASK = 1 Then
                            j = 1
                        End If
                    End If
                    If gintLessonMASK = 1 Then
                        If Lesson(JUGYO(i).CRLT(0).intL).optMASK = 1 Then
                            j = 1
                        End If
                    End If
                    If j = 0 Then
                        ' Only placements with intHOPT equal to 10 are cleared. Any other value
                        ' sets iSEE, which leads to the "only single pieces were removed" message.
                        If JUGYO(i).intNKJH(i2).intHOPT = 10 Then
                            JUGYO(i).intDnum(i2) = 0
                            JUGYO(i).intHnum(i2) = 0
                        Else
                            iSEE = 1
                        End If
                    Else
                        iSEE2 = 1
                    End If
                Next i2
            Next i
            ' Placements are recalculated and every form repainted before the message, so the grid
            ' already shows the result. An exception skips this and the message, and slots cleared
            ' before it stay cleared.
            sJSSETALL(True)
            sfrmPaintALL()
            If iSEE = 1 And iSEE2 = 0 Then
                MessageBox.Show(Instance, "連続授業や確定授業は駒はずしできませんでした。単駒の授業のみ駒はずししました" _
                              , "確定授業です", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf iSEE = 1 And iSEE2 = 1 Then
                MessageBox.Show(Instance, "マスクされた授業や連続授業や確定授業は駒はずしできませんでした。単駒の授業のみ駒はずししました" _
                              , "確定授業です", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf iSEE = 0 And iSEE2 = 1 Then
                MessageBox.Show(Instance, "マスクされた授業や連続授業は駒はずしできませんでした。単駒の授業のみ駒はずししました" _
                              , "確定授業です", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes placements from both elective (Sentaku) lessons and regular lessons. It uses the
    ''' same mask rules as menuHAZUSHIT, but the intHOPT thresholds are wider and differ by array.
    ''' Both undo snapshots (sItteS and sItteJ) are taken first because both arrays may change.
    ''' </summary>
    Public Sub menuHAZUSHIZ_Click(sender As Object, e As EventArgs) Handles menuHAZUSHIZ.Click
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        sItteS(0)
        sItteJ(0)

        Try
            Dim i2 As Integer
            Dim i As Integer
            Dim i3 As Integer
            Dim j As Integer
            Dim ij As Integer
            Dim iSEE As Integer = 0
            Dim iSEE2 As Integer = 0
            For j = 0 To gintSJyugyo
                For i2 = 1 To Sentaku(j).numMAX
                    ij = 0
                    If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(Sentaku(j).intDnum(i2), Sentaku(j).intHnum(i2)) > 0 Then
                        ij = 1
                    End If
                    ' An elective has several CRLT members, indexed from 1. A member's mask counts
                    ' only if the character at position i2 of its jFlg is "○", meaning that member
                    ' takes part in this placement.
                    For i3 = 1 To Sentaku(j).intCRLTMAX
                        If gintTeachMASK = 1 Then
                            If Teach(Sentaku(j).CRLT(i3).intT).optMASK = 1 And Mid(Sentaku(j).CRLT(i3).jFlg, i2, 1) = "○" Then
                                ij = 1
                            End If
                        End If
                        If gintClassMASK = 1 Then
                            If Class_Renamed(Sentaku(j).CRLT(i3).intC).optMASK = 1 And Mid(Sentaku(j).CRLT(i3).jFlg, i2, 1) = "○" Then
                                ij = 1
                            End If
                        End If
                        If gintLessonMASK = 1 Then
                            If Lesson(Sentaku(j).CRLT(i3).intL).optMASK = 1 And Mid(Sentaku(j).CRLT(i3).jFlg, i2, 1) = "○" Then
                                ij = 1
                            End If
                        End If
                    Next
                    If ij = 0 Then
                        ' Electives are cleared when intHOPT is below 39, and regular lessons
                        ' below 19. For example, an intHOPT of 25 is cleared from an elective but
                        ' kept in a regular lesson, where it is reported as a fixed lesson.
                        If Sentaku(j).intNKJH(i2).intHOPT < 39 Then
                            Sentaku(j).intDnum(i2) = 0
                            Sentaku(j).intHnum(i2) = 0
                        Else
                            iSEE = 1
                        End If
                    Else
                        iSEE2 = 1
                    End If
                Next i2
            Next j
            For i = 0 To gintJyugyo
                For i2 = 1 To JUGYO(i).numMAX
                    ij = 0
                    If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(JUGYO(i).intDnum(i2), JUGYO(i).intHnum(i2)) > 0 Then
                        ij = 1
                    End If
                    If gintTeachMASK = 1 Then
                        If Teach(JUGYO(i).CRLT(0).intT).optMASK = 1 Then
                            ij = 1
                        End If
                    End If
                    If gintClassMASK = 1 Then
                        If Class_Renamed(JUGYO(i).CRLT(0).intC).optMASK = 1 Then
                            ij = 1
                        End If
                    End If
                    If gintLessonMASK = 1 Then
                        If Lesson(JUGYO(i).CRLT(0).intL).optMASK = 1 Then
                            ij = 1
                        End If
                    End If
                    If ij = 0 Then
                        If JUGYO(i).intNKJH(i2).intHOPT < 19 Then
                            JUGYO(i).intDnum(i2) = 0
                            JUGYO(i).intHnum(i2) = 0
                        Else
                            iSEE = 1
                        End If
                    Else
                        iSEE2 = 1
                    End If
                Next i2
            Next i
            sJSSETALL(True)
            sfrmPaintALL()
            ' The messages cover three cases: fixed lessons only, masked and fixed lessons, and
            ' masked lessons only. Each tells the user what to turn off before trying again.
            If iSEE = 1 And iSEE2 = 0 Then
                MessageBox.Show(Instance, "確定授業は駒はずしできませんでした。通常授業に変えてから作業して下さい" _
                              , "確定授業があります", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf iSEE = 1 And iSEE2 = 1 Then
                MessageBox.Show(Instance, "マスクされた授業や確定授業は駒はずしできませんでした。マスクを無効にし、確定授業は通常授業に変えてから作業して下さい" _
                              , "マスクが有効で確定授業があります", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf iSEE = 0 And iSEE2 = 1 Then
                MessageBox.Show(Instance, "マスクされた授業は駒はずしできませんでした。オプションのマスクを無効にしてから作業して下さい" _
                              , "マスクが有効です", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub menuHelpA_DropDownOpening(sender As Object, e As EventArgs) Handles menuHelpA.DropDownOpening
        ' Reads the file version of the running assembly each time the Help menu opens, and shows
        ' its four parts separated by " . ".
        Dim CV = FileVersionInfo.GetVersionInfo(System.Reflection.
           Assembly.GetExecutingAssembly.Location)
        menuVER.Text = "バージョン　V " & CV.FileMajorPart & " . " & CV.FileMinorPart & " . " & CV.FileBuildPart & " . " & CV.FilePrivatePart
    End Sub
    Public Sub menuHelp_Click(sender As Object, e As EventArgs) Handles menuHelp.Click

        subHELPOpen(0)

    End Sub
    ''' <summary>
    ''' frmTenall2's Pic1 is disabled while the other forms are unloaded and PrnSet2 opens at the
    ''' top-left corner. It is re-enabled only if frmTenall2 is still visible afterwards.
    ''' </summary>
    Public Sub menuhtmlS_Click(sender As Object, e As EventArgs) Handles menuhtmlS.Click
        Try
            If frmTenall2.Instance.Visible = True Then
                frmTenall2.Instance.Pic1.Enabled = False
            End If
            GBolPrinter = True
            subUNLoadAllWithOutAI()
            PrnSet2.Instance.Show()
            PrnSet2.Instance.BringToFront()
            PrnSet2.Instance.WindowState = FormWindowState.Normal
            PrnSet2.Instance.Top = 0
            PrnSet2.Instance.Left = 0
            If frmTenall2.Instance.Visible = True Then
                frmTenall2.Instance.Pic1.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Sub menuInsatuS_Click(sender As Object, e As EventArgs) Handles menuInsatuS.Click
        ' Does nothing while the main menu is disabled. If no printer is set up (GBolPrinterSet),
        ' the user is told so. Otherwise the work is auto-saved before the other forms are
        ' unloaded and PrnSet opens at the top-left corner.
        If Not MainMenu1.Enabled Then Exit Sub
        If GBolPrinterSet = False Then
            MessageBox.Show(Instance, "プリンターが正常にインストールされていません。", "サンプルのＡＩ時間割 2026 Pro 体験版　",
                            MessageBoxButtons.OK)
        Else
            fileinout.subSaveAuto()
            subUNLoadAllWithOutAI()
            GBolPrinter = True
            PrnSet.Instance.Show()
            PrnSet.Instance.BringToFront()
            PrnSet.Instance.WindowState = FormWindowState.Normal
            PrnSet.Instance.Visible = True
            PrnSet.Instance.Top = 0
            PrnSet.Instance.Left = 0
        End If
    End Sub
    ''' <summary>
    ''' Shows the overview form and moves it back to a top or left position of 0 if either was
    ''' negative.
    ''' </summary>
    Public Sub menuITIRAN_Click(sender As Object, e As EventArgs) Handles menuITIRAN.Click
        Try

            frmTenall2.Instance.Show()
            frmTenall2.Instance.BringToFront()
            frmTenall2.Instance.WindowState = FormWindowState.Normal
            frmTenall2.Instance.Enabled = True
            If frmTenall2.Instance.Top < 0 Then
                frmTenall2.Instance.Top = 0
            End If
            If frmTenall2.Instance.Left < 0 Then
                frmTenall2.Instance.Left = 0
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Sub menuITIRAN0_Click(sender As Object, e As EventArgs) Handles menuITIRAN0.Click
        ' Forwards to the overview handler with menuITIRAN as the sender.
        menuITIRAN_Click(menuITIRAN, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Refreshes the undo and redo items each time their menu opens. The back items are enabled
    ''' when ItteCount is above 0, and their count label appears only if gintItteFLG is on.
    ''' </summary>
    Private Sub menuItte_DropDownOpening(sender As Object, e As EventArgs) Handles menuItte.DropDownOpening

        If ItteCount > 0 Then
            If gintItteFLG > 0 Then
                MenuIttebar.Visible = True
                MenuIttebar.Text = " (" & CStr(ItteCount) & "手記憶)"
            Else
                MenuIttebar.Visible = False
                MenuIttebar.Text = "-"
            End If
            menuItteModosi.Enabled = True
            menuIttecls.Enabled = True
            MenuItteModoshiFirst.Enabled = True

        Else
            menuItteModosi.Enabled = False
            menuIttecls.Enabled = False
            MenuIttebar.Text = "-"
            MenuIttebar.Visible = False
            MenuItteModoshiFirst.Enabled = False
        End If
        ' Redo is disabled when the feature is off, when nothing has been recorded, or when the
        ' step counters are at their maximum. Otherwise the label shows how many steps can be
        ' redone: an ItteCountMAX of 5 with an ItteCount of 3 gives "(2手記憶)".
        If gintItteFLG = 0 Or ItteCountMAX = 0 Or (ItteCount = ItteCountMAX Or TesuCNTMAX = TesuCNT) Then
            menuItteModosiUndo.Enabled = False
            MenuItteModoshiUndoEnd.Enabled = False
            MenuIttebarU.Text = "-"
            MenuIttebarU.Visible = False
        Else
            MenuIttebarU.Text = " (" & CStr(ItteCountMAX - ItteCount) & "手記憶)"
            MenuIttebarU.Visible = True
            menuItteModosiUndo.Enabled = True
            MenuItteModoshiUndoEnd.Enabled = True
            ' The clear item is enabled here too, so the history can be cleared even when
            ' ItteCount is 0.
            menuIttecls.Enabled = True
        End If
        If gintItteFLG > 0 Then
            MenuItteAlls.Enabled = True
        Else
            MenuItteAlls.Enabled = False
        End If
    End Sub
    Public Sub menuIttecls_Click(sender As Object, e As EventArgs) Handles menuIttecls.Click
        ' gintItteFLG is set to 0 while the history is cleared and every form repainted, then
        ' restored to its previous value. The feature's setting is not changed. GC.Collect then
        ' runs a full collection.
        Dim intK As Integer = gintItteFLG
        gintItteFLG = 0
        sItteCLEAR()
        sfrmPaintALL()
        gintItteFLG = intK
        GC.Collect()

    End Sub
End Class
