' Handles the main MDI form's menu commands for opening, saving and starting data sets, for the
' auto-backup interval, and for showing tool forms, and it sets which menu items are enabled
' whenever a menu drops down. The current file is held in gstrDataFileName and gstrDataPathName,
' gintUpdateFlg marks unsaved edits, and the gintClass, gintTeach, gintRoom and gintLesson counts
' decide what may be saved or built. Open and Save both hand off to menuSaveAs_Click, and
' menuKantanT_Click repeats the same save-as steps inline. Each of Open, Save and Save As has its
' own re-entry flag, so one handler can call another without being blocked.
Option Strict Off
Option Explicit On
Partial Public Class mdi2020
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts a new data set from the current timetable. It needs at least one class and one
    ''' teacher. It offers to save unsaved edits first, then unloads every child form before opening
    ''' frmsinki in mode 2.
    ''' </summary>
    Public Sub menuKantanT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuKantanT.Click
        Try
            If gintClass = 0 Then
                MessageBox.Show(Instance, "クラスを登録してから使用してください", "クラス未登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' This is set from the class count before the teacher check, so it changes even when
            ' the handler stops at the teacher check.
            gintShikenCC = gintClass + 1
            If gintTeach = 0 Then
                MessageBox.Show(Instance, "先生を登録してから使用してください", "先生未登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The confirmation only appears while gintGuideMSG is 0. Any other value skips
            ' straight to unloading.
            If gintGuideMSG = 0 Then
                If MessageBox.Show(Instance, "現在の時間割データをもとに試験時間割を作成しますか", "確認", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then Exit Sub
            End If
            subUNLoadAll()
            If gintUpdateFlg <> 0 Then
                If MessageBox.Show(Instance, "現在の編集内容をファイルに保存しますか", "保存の確認", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    Dim dName As String
                    Dim p As String
                    Dim key As String
                    p = gstrDataFileName
                    dName = gstrDataPathName
                    ' Unlike menuSaveAs_Click, only the file name is passed as the starting name
                    ' here. An empty result means the dialog was cancelled, and nothing is saved.
                    key = fstrGetPathName(-2, gstrDataFileName)
                    If key = "" Then
                    Else
                        ' fstrGetPathName leaves the chosen parts in gstrGetFile and gstrGetPath.
                        ' The old name is kept in p and dName so it can be restored if the write
                        ' fails.
                        gstrDataFileName = gstrGetFile
                        gstrDataPathName = gstrGetPath
                        Dim inte As Object = funPutIdeFile(key, False)
                        If inte = 0 Then
                            gintUpdateFlg = 0
                            Me.Text = "ミライのＡＩ時間割 2026 Pro 体験版　" & gstrDataFileName
                            subPutRecentFiles(key)
                        Else
                            gstrDataFileName = p
                            gstrDataPathName = dName
                        End If
                        subPutRecentFiles(gstrDataPathName & gstrDataFileName)
                    End If
                End If
            End If

            ' The new data set starts out marked as unsaved, whether or not the save above ran.
            gintUpdateFlg = 1

            ' The form is opened only when this form is the last open form, that is, when
            ' subUNLoadAll closed every other form. menuShinki_Click checks the return value of
            ' subUNLoadAll instead.
            If System.Windows.Forms.Application.OpenForms.Count = 1 Then
                sinkiMODE = 2
                frmsinki.Instance.Show()
                frmsinki.Instance.BringToFront()
                frmsinki.Instance.WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Sub menuLesson_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuLesson.Click
        ' This runs outside the Try, so an exception here is not caught, unlike one raised while
        ' showing the form.
        komaCHK.sAllFlgSET(20, "L")
        Try
            ' Every handler that shows a form uses the same steps on the form's single Instance:
            ' show it, bring it to the front, and restore it from minimized.
            frmLessonA.Instance.Show()
            frmLessonA.Instance.BringToFront()
            frmLessonA.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception
        End Try
    End Sub
    Public Sub menuLJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuLJyugyo.Click
        Try
            frmLessonJA.Instance.Show()
            frmLessonJA.Instance.BringToFront()
            frmLessonJA.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' This does the same as menuLock2_Click. Both apply flag mode 10 to all entries and then
    ''' repaint every view.
    ''' </summary>
    Public Sub menuLock_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuLock.Click
        Call komaCHK.sAllFlgSET2(10)
        Call MainAndSub.sfrmPaintALL()
    End Sub
    Public Sub menuLock2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuLock2.Click
        Call komaCHK.sAllFlgSET2(10)
        Call MainAndSub.sfrmPaintALL()
    End Sub
    Public Sub menuMake_DropDownOpening(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuMake.DropDownOpening
        ' Grows each selection array to an upper bound of count + 1 and keeps the existing
        ' entries. Code that uses these arrays can then index one past the current count. For
        ' example, with gintClass = 5 the valid indices of gintSELClass run from 0 to 6.
        ReDim Preserve gintSELClass(gintClass + 1)
        ReDim Preserve gintSELRoom(gintRoom + 1)
        ReDim Preserve gintSELLesson(gintLesson + 1)
        ReDim Preserve gintSELTeach(gintTeach + 1)
        gintShiteFLG = 0
        ' The building and listing commands are enabled only when at least one regular or special
        ' lesson entry exists.
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            menuSMake.Enabled = False
            menuSMakeAKA.Enabled = False
            menuDMake.Enabled = False
            menuDMake2.Enabled = False
            _menuSMake2_1.Enabled = False
            _menuSMake2_2.Enabled = False
            _menuSMake2_3.Enabled = False
            _menuSMake2_3.Enabled = False
            menuSMake4.Enabled = False
            menuSMake3.Enabled = False
            menuITIRAN.Enabled = False
            menuNOKORIKOMA.Enabled = False
            menuTAIRUC.Enabled = False
            menuTAIRUR.Enabled = False
            menuTAIRUL.Enabled = False
            menuTAIRUT.Enabled = False
            menuZen1.Enabled = False
            menuZen2.Enabled = False
            menuSHITEI3.Enabled = False
            menuSHITEI4.Enabled = False
            menuSHITEI5.Enabled = False
            menuSHITEI6.Enabled = False
            menuSHITEIs6.Enabled = False
            menuSHITEIA.Enabled = False
            menuSHITEIB.Enabled = False
            menuSHITEIC.Enabled = False

            MenuLearn.Enabled = False
        Else
            menuSMake.Enabled = True
            menuSMakeAKA.Enabled = True
            menuDMake.Enabled = True
            menuDMake2.Enabled = True
            _menuSMake2_1.Enabled = True
            _menuSMake2_2.Enabled = True
            _menuSMake2_3.Enabled = True
            menuSMake3.Enabled = True
            menuSMake4.Enabled = True
            menuITIRAN.Enabled = True
            menuNOKORIKOMA.Enabled = True
            menuTAIRUC.Enabled = True
            menuTAIRUR.Enabled = True
            menuTAIRUL.Enabled = True
            menuTAIRUT.Enabled = True
            menuZen1.Enabled = True
            menuZen2.Enabled = True
            menuSHITEI3.Enabled = True
            menuSHITEI4.Enabled = True
            menuSHITEI5.Enabled = True
            menuSHITEI6.Enabled = True
            menuSHITEIs6.Enabled = True
            menuSHITEIA.Enabled = True
            menuSHITEIB.Enabled = True
            menuSHITEIC.Enabled = True
            MenuLearn.Enabled = True
        End If
        ' A positive gintDAME overrides the step above and disables the building commands. The
        ' list, remaining-slot, tile and Zen views keep the state the step above gave them.
        If gintDAME > 0 Then
            menuSMake.Enabled = False
            menuSMakeAKA.Enabled = False
            menuDMake.Enabled = False
            menuDMake2.Enabled = False
            _menuSMake2_1.Enabled = False
            _menuSMake2_2.Enabled = False
            _menuSMake2_3.Enabled = False
            menuSMake3.Enabled = False
            menuSMake4.Enabled = False
            menuSHITEI3.Enabled = False
            menuSHITEI4.Enabled = False
            menuSHITEI5.Enabled = False
            menuSHITEI6.Enabled = False
            menuSHITEIs6.Enabled = False
            menuSHITEIA.Enabled = False
            menuSHITEIB.Enabled = False
            menuSHITEIC.Enabled = False
            MenuLearn.Enabled = False
        End If
        ' The tile check marks are cleared and then set again from the MDI children that are open
        ' now. A mark stays correct even if a view was closed some other way.
        menuTAIRUT.Checked = False
        menuTAIRUC.Checked = False
        menuTAIRUL.Checked = False
        menuTAIRUR.Checked = False

        Dim frmG As Object
        ' frmG is late bound, which Option Strict Off allows, so .Name is looked up at run time.
        ' Forms are matched by their Name string, not by their type.
        For Each frmG In Me.MdiChildren
            If frmG.Name = "frmClassA" Then
                menuTAIRUC.Checked = True
            ElseIf frmG.Name = "frmTeachA" Then
                menuTAIRUT.Checked = True
            ElseIf frmG.Name = "frmRoomA" Then
                menuTAIRUR.Checked = True
            ElseIf frmG.Name = "frmLessonA" Then
                menuTAIRUL.Checked = True
            End If
        Next
    End Sub
    Public Sub menuMKHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuMKHelp.Click
        Try
            ' The check mark is the only record of whether frmMark is open. It is flipped before
            ' Show or Close runs.
            If menuMKHelp.Checked Then
                menuMKHelp.Checked = False
                frmMark.Instance.Close()
            Else
                menuMKHelp.Checked = True
                frmMark.Instance.Show()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Sub menuNOKORIKOMA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuNOKORIKOMA.Click
        Try
            frmNOKORI.Instance.Show()
            frmNOKORI.Instance.BringToFront()
            frmNOKORI.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception
        End Try
    End Sub
    Private inMenuOpen As Boolean
    Private inMenuSave As Boolean
    Private inMenuSaveAs As Boolean
    Public Sub menuOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuOpen.Click
        If MainMenu1.Enabled = False Then Exit Sub
        ' inMenuOpen is a re-entry guard. Every exit after this point must reset it, or Open stays
        ' blocked.
        If inMenuOpen Then Exit Sub
        inMenuOpen = True
        Dim DestFileName As String
        Dim ret As Integer
        ' gintItteFLG is set to 0 while sItteCLEAR runs, and its old value is put back afterwards.
        Dim bGamen As Integer = gintItteFLG
        gintItteFLG = 0
        ItteModosi.sItteCLEAR()
        gintItteFLG = bGamen

        If gintUpdateFlg <> 0 Then
            If MessageBox.Show(Instance, "現在の編集内容をファイルに保存しますか", "保存の確認", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ' Save As has its own guard flag, so calling it here is not blocked by inMenuOpen.
                menuSaveAs_Click(menuSaveAs, New System.EventArgs())
            End If
        End If
        ret = subUNLoadAll()
        ' Mode 3 asks for a file to open. An empty result means the user cancelled, and the
        ' currently loaded data has already been unloaded by this point.
        DestFileName = fstrGetPathName(3, "")
        If DestFileName = "" Then
            inMenuOpen = False
            Exit Sub
        End If
        gstrDataFileName = gstrGetFile
        gstrDataPathName = gstrGetPath
        ' The tables are reset before the file is read. After a failed load they stay in this
        ' empty state, and the title shows the error marker.
        Call subInitTBL()
        Me.Text = "ミライのＡＩ時間割 2026 Pro 体験版　" & "(新規)"

        ' The tests ignore case on the last 3 or 4 characters. For example, "plan.IDE" and
        ' "plan.idex" both take the .ide path, while "plan.idd" takes the conversion path.
        If InStr(1, Strings.Right(gstrDataFileName, 3), "ide", CompareMethod.Text) > 0 _
        OrElse InStr(1, Strings.Right(gstrDataFileName, 4), "idex", CompareMethod.Text) > 0 Then
            If funGetIdeFile(DestFileName) = 0 Then
                subPutRecentFiles(gstrDataPathName & gstrDataFileName)
                Me.Text = "ミライのＡＩ時間割 2026 Pro 体験版　" & gstrDataFileName
            Else
                Me.Text = "ミライのＡＩ時間割 2026 Pro 体験版　" & "(エラー)"
                inMenuOpen = False
                ' A failed load resets gintModeFLG and rebuilds the menus, so the menus match the
                ' emptied tables.
                gintModeFLG = 0
                Call subMenuSET()
                Exit Sub
            End If
        Else
            ' Any name that does not end in ide or idex is read as an older-format file. The type
            ' string is passed through as it stands.
            If subGetiddFILE(DestFileName, "HCLTSJ") = 0 Then
                subPutRecentFiles(gstrDataPathName & gstrDataFileName)
                ' After a successful conversion the name is changed to .ide, so the next save does
                ' not overwrite the old-format file. For example, "middle.idd" becomes "middle.ide",
                ' "plan.txt" becomes "plan.ide", and "plan" becomes "plan.ide".
                If LCase(Strings.Right(gstrDataFileName, 4)) = ".idd" Then
                    ' The Mid statement overwrites the last three characters. For "middle.idd",
                    ' the length is 10, so it starts at 8 and replaces "idd".
                    Mid(gstrDataFileName, Len(gstrDataFileName) - 2, 3) = "ide"
                ElseIf InStr(1, gstrDataFileName, ".", CompareMethod.Text) > 0 Then
                    ' The name is cut at the first dot and keeps that dot. For example, "a.b.txt"
                    ' becomes "a.ide".
                    gstrDataFileName = Strings.Left(gstrDataFileName, InStr(1, gstrDataFileName, ".", CompareMethod.Text)) & "ide"
                Else
                    gstrDataFileName = gstrDataFileName & ".ide"
                End If
                Me.Text = "ミライのＡＩ時間割 2026 Pro 体験版　" & gstrDataFileName
                MessageBox.Show(Instance, "このデータを新たに保存する際には、新しいファイル形式で保存されます。", "確認")
            Else
                ' A damaged file ends as a failed .ide load does.
                Me.Text = "ミライのＡＩ時間割 2026 Pro 体験版　" & "(エラー)"
                inMenuOpen = False
                gintModeFLG = 0
                Call subMenuSET()
                Exit Sub
            End If
            ' Converted legacy loads are marked unsaved.
            gintUpdateFlg = 1
        End If

        ' If the opened file is the auto-backup file, the user is sent straight to Save As so that
        ' later backups do not write over the data that was just opened.
        If InStr(gstrDataFileName, "自動バックアップ.ide") <> 0 Then
            MessageBox.Show(Instance, "自動バックアップファイルを開きました。名前を変えて保存して下さい", "保存して下さい", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            menuSaveAs_Click(menuSaveAs, New System.EventArgs())
        End If
        Call SetREPandTena()
        ' The guard is cleared before RegSort runs, so only the loading steps are protected from
        ' re-entry.
        inMenuOpen = False
        RegSort(0)
    End Sub
    Public Sub menuOption_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuOption.Click
    End Sub

    Public Sub menuOption1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuOption1.Click
        Try
            frmOption.Instance.Show()
            frmOption.Instance.BringToFront()
            frmOption.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception
        End Try
    End Sub
    Public Sub menuOptionV_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuOptionV.Click
        Try
            frmOption.Instance.Show()
            ' Show comes before the tab is chosen, so the tab change is made on the form instance
            ' that is shown. Index 1 is the tab that the auto-backup path messages refer to.
            frmOption.Instance.TabOptions.SelectedIndex = 1
            frmOption.Instance.BringToFront()
            frmOption.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception
        End Try
    End Sub
    Public Sub menuOptionSP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuOptionSP.Click
        Try
            frmOption.Instance.Show()
            frmOption.Instance.TabOptions.SelectedIndex = 2
            frmOption.Instance.BringToFront()
            frmOption.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception
        End Try
    End Sub
    Public Sub menuRJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuRJyugyo.Click
        Try
            frmRoomJA.Instance.Show()
            frmRoomJA.Instance.BringToFront()
            frmRoomJA.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception
        End Try
    End Sub
    Public Sub menuRoom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuRoom.Click
        ' Flags are set with mode 20 and the room tag "R", the same way menuLesson_Click uses "L",
        ' before the room form is shown.
        komaCHK.sAllFlgSET(20, "R")
        Try
            frmRoomA.Instance.Show()
            frmRoomA.Instance.BringToFront()
            frmRoomA.Instance.WindowState = FormWindowState.Normal
        Catch ex As Exception
        End Try
    End Sub
    Public Sub menuSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSave.Click
        ' When gintDAME is 1 or more, Save quietly does nothing, and the guard flag is never set.
        If gintDAME < 1 Then
        Else : Exit Sub
        End If
        If MainMenu1.Enabled = False Then Exit Sub
        ' inMenuSave guards against re-entry. Each exit path below resets it.
        If inMenuSave Then Exit Sub
        inMenuSave = True
        If gintClass = 0 And gintRoom = 0 And gintLesson = 0 And gintTeach = 0 _
        Then
            MessageBox.Show(Instance, "保存すべきデータがありません。クラス、教室、科目、先生などの設定を行ってください。", "保存すべきデータがありません", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            inMenuSave = False
            Exit Sub
        End If

        ' An unnamed data set goes to Save As. inMenuSave is cleared here, because Save As has its
        ' own guard and does its own follow-up work.
        If gstrDataFileName = "" Then
            menuSaveAs_Click(menuSaveAs, New System.EventArgs())
            inMenuSave = False
            Exit Sub
        End If

        ' gintUpdateFlg is cleared only when the write returns 0. A failed write leaves the data
        ' marked as unsaved.
        Dim inte As Integer = funPutIdeFile(gstrDataPathName & gstrDataFileName, False)
        If inte = 0 Then
            gintUpdateFlg = 0
            subPutRecentFiles(gstrDataPathName & gstrDataFileName)
        End If
        If gstrDataFileName = "" Then
            Me.Text = "ミライのＡＩ時間割 2026 Pro 体験版　" & "(新規)"
        Else
            Me.Text = "ミライのＡＩ時間割 2026 Pro 体験版　" & gstrDataFileName
        End If
        ' The recent-files list is updated on this line whether the write succeeded or failed.
        subPutRecentFiles(gstrDataPathName & gstrDataFileName)
        Call sWindowSave()
        ' frmAutoReport is shown between sWindowSave and sWindowLoad. The report step after each
        ' save runs inside this window save-and-load pair.
        Call frmAutoReport.Instance.Show()
        Call sWindowLoad()

        Dim Msg As String = ""
        ' GetExtension keeps the case of the name, so the state check runs only for a lowercase
        ' ".ide" extension. Any non-empty text it returns is appended to the log form.
        If System.IO.Path.GetExtension(gstrDataFileName) = ".ide" Then
            Msg = funGetIdeFileState() 'エラー情報を取得
        End If

        If Msg = "" Then
        Else
            Call fmLOG.Instance.Show()
            fmLOG.Instance.Text1.Text &= Msg
        End If

        inMenuSave = False
    End Sub
    Public Sub menuSaveAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSaveAs.Click
        ' inMenuSaveAs guards against re-entry. Every exit resets it, and the cancel exits also clear
        ' gintCHUDAN.
        If MainMenu1.Enabled = False Then Exit Sub
        If inMenuSaveAs Then Exit Sub
        inMenuSaveAs = True
        Dim p As String
        Dim dName As String
        Dim DestFileName As String
        p = gstrDataFileName
        dName = gstrDataPathName
        If gintClass = 0 And gintRoom = 0 And gintLesson = 0 And gintTeach = 0 _
        Then
            MessageBox.Show(Instance, "保存すべきデータがありません。クラス、教室、科目、先生などの設定を行ってください。", "保存すべきデータがありません", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            inMenuSaveAs = False
            gintCHUDAN = 0
            Exit Sub
        End If
        ' The current full path is offered as the default. The chosen folder and file come back
        ' through gstrGetPath and gstrGetFile.
        DestFileName = fstrGetPathName(-2, gstrDataPathName & gstrDataFileName)
        If DestFileName = "" Then
            inMenuSaveAs = False
            gintCHUDAN = 0
            Exit Sub
        End If
        gstrDataFileName = gstrGetFile
        gstrDataPathName = gstrGetPath
        Dim inte As Integer = funPutIdeFile(DestFileName, False)
        If inte = 0 Then
            gintUpdateFlg = 0
            Me.Text = "ミライのＡＩ時間割 2026 Pro 体験版　" & gstrDataFileName
            subPutRecentFiles(DestFileName)
        Else
            ' After a failed write, the old name and folder are put back, so the data stays tied
            ' to the last file that was saved correctly.
            gstrDataFileName = p
            gstrDataPathName = dName
        End If
        subPutRecentFiles(gstrDataPathName & gstrDataFileName)
        Call RegSort(0)
        Call sWindowSave()
        Call frmAutoReport.Instance.Show()
        Call sWindowLoad()

        Dim Msg As String = ""
        If System.IO.Path.GetExtension(gstrDataFileName) = ".ide" Then
            Msg = funGetIdeFileState() 'エラー情報を取得
        End If

        If Msg = "" Then
        Else
            Call fmLOG.Instance.Show()
            fmLOG.Instance.Text1.Text &= Msg
        End If
        inMenuSaveAs = False
    End Sub
    Public Sub menuSaveAuto_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSaveAuto.Click
        ' Turning auto-backup off stores the interval as a negative number, so the length is
        ' remembered. For example, 15 becomes -15, and the next dialog offers Abs(-15) = 15 as its
        ' default.
        If gintSaveAuto > 0 Then
            gintSaveAuto = 0 - System.Math.Abs(gintSaveAuto)
            MessageBox.Show(Instance, "自動バックアップは解除されました", "自動バックアップの設定")
            SaveSetting("ideaAI2026T", "OPTION", "SAVEAUTO", gintSaveAuto)
            Exit Sub
        End If

        ' The backup path comes from the SAVEPATH setting. If that is missing, the folder from the
        ' AplPath setting (default ".\") is used with the backup file name, so the default folder
        ' is the current directory. Only the folder has to exist.
        If IO.Directory.Exists(System.IO.Path.GetDirectoryName(GetSetting("ideaAI2026T", "OPTION", "SAVEPATH", GetSetting("ideaAI2026T", "USER", "AplPath", ".\") & "自動バックアップ.ide"))) = False Then
            MessageBox.Show(Instance, "バックアップ先のフォルダが正しく設定されていません。再設定してください。", "自動バックアップの設定")
            frmOption.Instance.Show()
            frmOption.Instance.TabOptions.SelectedIndex = 1
            frmOption.Instance.BringToFront()
            frmOption.Instance.WindowState = FormWindowState.Normal

            If IO.Directory.Exists(System.IO.Path.GetDirectoryName(GetSetting("ideaAI2026T", "OPTION", "SAVEPATH", GetSetting("ideaAI2026T", "USER", "AplPath", ".\") & "自動バックアップ.ide"))) = False Then
                MessageBox.Show(Instance, "自動バックアップは正しく設定されませんでした。", "自動バックアップの設定")
            End If
        End If

        Dim sSaveAuto As String
        sSaveAuto = InhInputBox("自動バックアップのおよその間隔を分単位で指定してください。" & vbCr & "バックアップ先はオプションの「表示＆その他オプション」で指定できます", "自動バックアップの設定", System.Math.Abs(gintSaveAuto), -1, -1)
        ' A cancelled or non-numeric entry leaves gintSaveAuto and the stored setting unchanged.
        If sSaveAuto = "" Then Exit Sub
        If IsNumeric(Trim(sSaveAuto)) = False Then Exit Sub
        Dim iSaveAuto As Integer
        ' CInt rounds a decimal entry to the nearest whole minute. For example, "12.6" becomes 13.
        iSaveAuto = CInt(sSaveAuto)
        ' The timer is enabled even when the entry is 0 or negative. Such a value is still stored,
        ' and the message shown says backup is off.
        Timer1.Enabled = True
        If iSaveAuto <= 0 Then
            MessageBox.Show(Instance, "自動バックアップは解除されました", "自動バックアップの設定")
        End If
        gintSaveAuto = iSaveAuto
        SaveSetting("ideaAI2026T", "OPTION", "SAVEAUTO", gintSaveAuto)

    End Sub
    Public Sub menuSettei_DropDownOpening(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSettei.DropDownOpening
        ' The items are enabled first and then disabled step by step, so each opening starts from
        ' a known state instead of keeping the state from the last opening.
        menuJyugyo.Enabled = True
        menuSjyugyo.Enabled = True
        menuJSJs.Enabled = True
        If gintUsers > 1 Then
            menuSjyugyoA.Enabled = True
            MenuHanZen.Enabled = True
        End If
        menuCJyugyoA.Enabled = True
        menuCJyugyo.Enabled = True
        menuRJyugyo.Enabled = True
        menuLJyugyo.Enabled = True
        menuTJyugyo.Enabled = True
        menuJugyoDel.Enabled = True
        menuJugyoDel2.Enabled = True
        menuJugyoDelJ.Enabled = True
        menuJugyoDelS.Enabled = True
        menuJugyoJisuJ.Enabled = True
        menuJugyoJisuS.Enabled = True
        menuSJyuAdd.Enabled = True
        MenuHanZen.Enabled = True

        ' Adding or editing lessons needs at least one class, teacher, subject and room. If any of
        ' these counts is zero, those commands are disabled.
        If gintClass = 0 Or gintTeach = 0 Or gintLesson = 0 Or gintRoom = 0 _
        Then
            menuCJyugyoA.Enabled = False
            menuJyugyo.Enabled = False
            menuSjyugyo.Enabled = False
            menuJSJs.Enabled = False
            menuSjyugyoA.Enabled = False
            menuCJyugyo.Enabled = False
            menuRJyugyo.Enabled = False
            menuLJyugyo.Enabled = False
            menuTJyugyo.Enabled = False
            menuSJyuAdd.Enabled = False
            MenuHanZen.Enabled = False
        End If
        ' The delete commands are split by lesson kind. Each kind's delete and hour-count commands
        ' are disabled only when there are no entries of that kind.
        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            menuJugyoDel.Enabled = False
            menuJugyoDel2.Enabled = False
        End If
        If gintJyugyo = 0 Then
            menuJugyoJisuJ.Enabled = False
            menuJugyoDelJ.Enabled = False
        End If
        If gintSJyugyo = 0 Then
            menuJugyoJisuS.Enabled = False
            menuJugyoDelS.Enabled = False
        End If
        If frmAutoReportFLG Then
            menuView.Checked = True
        Else
            menuView.Checked = False
        End If
    End Sub
    Public Sub menuShinki_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuShinki.Click
        If MainMenu1.Enabled = False Then Exit Sub
        Try
            ' The new-data form is opened only when subUNLoadAll returns 0. Any other return value
            ' leaves the current data loaded, with no message.
            If subUNLoadAll() = 0 Then
                sinkiMODE = 0
                frmsinki.Instance.Show()
                frmsinki.Instance.BringToFront()
                frmsinki.Instance.WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
