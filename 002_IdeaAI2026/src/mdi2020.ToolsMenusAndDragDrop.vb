' Handles the main MDI form's context-menu openings, the menu commands that add or convert
' elective lessons and merge, join or split timetable files, and dropping a timetable file onto
' the window. The commands that change loaded data first increment TesuCNT and
' ItteModosi.ItteCount, set gintUpdateFlg to 1 and call the sItte routines, and only then edit the
' shared arrays Jugyo and Sentaku and their counts gintJyugyo and gintSJyugyo. Both arrays keep
' index 0 as a blank slot, so real entries run from 1 to the count. After editing, each command
' redraws with sfrmPaintALL; all but the add command call sJSSETALL first. A file is accepted when
' its name ends in ide or idex in any letter case, and the same test is used by drag-enter, drop,
' merge and join.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports System.Linq

Partial Public Class mdi2020
    Inherits System.Windows.Forms.Form


#Region "メニュー・右クリックメニューの設定"
#Region "右クリックメニューイベント"
    Private Sub popITIRANK_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopITIRANK.Opening
        ' The window clicked (the active child: a click activates it) is brought forward before the menu appears;
        ' Mono leaves SourceControl Nothing when the menu is shown by code.
        ActiveMdiChild.BringToFront()
        ActiveMdiChild.Focus()
        '教科書の場合は、コマの配置に関連した操作は不可
        If TENAOSI.TeDDS.sCRLT = 3 Then
            pop1HazusiK.Enabled = False
            pop1HuriK.Enabled = False
            pop1idoK.Enabled = False
            pop1JyugyouK.Enabled = False
            pop1TuKakuK.Enabled = False
        Else
            pop1HazusiK.Enabled = True
            pop1HuriK.Enabled = True
            pop1idoK.Enabled = True
            pop1JyugyouK.Enabled = True
            pop1TuKakuK.Enabled = True
        End If
        ' pop1KinseiK is the opposite case: it is enabled only when sCRLT is exactly 4.
        If TENAOSI.TeDDS.sCRLT = 4 Then
            pop1KinseiK.Enabled = True
        Else
            pop1KinseiK.Enabled = False
        End If
    End Sub
    Private Sub Pop1komaAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pop1komaAdd.Click
        ' Forwards the same sender and arguments to the second menu's handler, so both menu items
        ' run one implementation.
        Pop2komaAdd_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 画面上の右クリックメニュー popupSentakuA.Opening イベントの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub popupSentakuA_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopupSentakuA.Opening
        ' Paste is enabled only after a cut has left cutSAFLG non-zero; a value of 0 greys it out.
        If popupDEF1.cutSAFLG = 0 Then
            popSAPASTE.Enabled = False
        Else
            popSAPASTE.Enabled = True
        End If
    End Sub


#End Region

#End Region

#Region "選択授業を追加する：menuJSJaddSJ_Click"
    Private Sub menuJSJaddSJ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuJSJaddSJ.Click
        ' The counters and the sItteS call run before the input box, so they are recorded even if
        ' the user then cancels or types an invalid count.
        ItteModosi.TesuCNT += 1 : ItteModosi.ItteCount += 1
        gintUpdateFlg = 1
        ItteModosi.sItteS(gintSJyugyo)

        Dim intAddSentakuNum As Integer
        Dim intPos As Integer
        Dim strInput As String

        'ユーザーに選択授業を追加する数を入力してもらう
        strInput = FandS.InhInputBox("追加する選択授業の数を指定してください。", "空白の選択授業の追加", "1", -1, -1)
        '入力された数値が正しいかどうかのチェック
        If Integer.TryParse(strInput, intAddSentakuNum) AndAlso intAddSentakuNum > 0 Then

            '加算処理
            For intPos = 1 To intAddSentakuNum
                ' Each pass appends one entry after the current last one: with gintSJyugyo at 3
                ' and an input of 2, entries 4 and 5 are created, named 選択4 and 選択5, and
                ' gintSJyugyo ends at 5.
                gintSJyugyo += 1
                ' The array is kept one slot longer than the count, so after this ReDim the upper
                ' bound is gintSJyugyo + 1.
                ReDim Preserve Sentaku(gintSJyugyo + 1)

                '選択授業データを初期化しておく
                Sentaku(0).strName = "" : Sentaku(0).strName1 = "" : Sentaku(0).strName2 = ""
                Sentaku(gintSJyugyo) = New TblAllJYUGYO(True)
                Sentaku(gintSJyugyo).intNum = gintSJyugyo
                '基本オプション初期値
                Sentaku(gintSJyugyo).iOPT = DirectCast(gintKihon.iNM.Clone(), Integer(,))

                Sentaku(gintSJyugyo).strName = "選択" & CStr(gintSJyugyo)
                Sentaku(gintSJyugyo).strName1 = "選択" & CStr(gintSJyugyo)
                Sentaku(gintSJyugyo).strName2 = "選択" & CStr(gintSJyugyo)
                'ダミー項目         
                Sentaku(gintSJyugyo).JName(0) = "" : Sentaku(gintSJyugyo).JName1(0) = "" : Sentaku(gintSJyugyo).JName2(0) = "" 'ダミー項目
                ' A new elective starts with one slot, and slot 1 gets Jnum and Knum of 1 and
                ' intHOPT of 30.
                Sentaku(gintSJyugyo).numMAX = 1

                Sentaku(gintSJyugyo).JName(1) = "" : Sentaku(gintSJyugyo).JName1(1) = "" : Sentaku(gintSJyugyo).JName2(1) = ""      'ダミー項目
                Sentaku(gintSJyugyo).intNKJH(1).intHOPT = 30 : Sentaku(gintSJyugyo).intNKJH(1).intJnum = 1 : Sentaku(gintSJyugyo).intNKJH(1).intKnum = 1
            Next intPos

            '再描画
            sfrmPaintALL()

            '処理の結果はユーザーに表示
            MessageBox.Show(Instance, CStr(intAddSentakuNum) & "個の空白の選択授業が追加されました。", "空白の選択授業の追加：完了", MessageBoxButtons.OK)

            'のこりゴマ処理
            Sentaku(gintSJyugyo).S_PrepareForAI(gintSJyugyo)

        Else
            '数字が入力された以外の入力がされたら、処理をキャンセルする
            If Not strInput = "" Then '何もせずにキャンセルの場合は、何もしない
                MessageBox.Show(Instance, "数字以外の文字列が入力されたか、１未満の数字が入力された可能性があります。", "入力内容の確認", MessageBoxButtons.OK)
            End If

            Exit Sub
        End If
    End Sub

#End Region

#Region "選択授業を単独授業に変換する：MenuJSJconvertStoJ_Click"
    ''' <summary>
    ''' 選択授業を単独授業に変換する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuJSJconvertStoJ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuJSJconvertStoJ.Click
        Dim intMoveToJswitch As Integer
        Dim intRoopCnt1 As Integer

        frmSenCheck.Instance.TitleText = "選択授業の単独授業への変換"
        ' gintSNO is cleared before the dialog that marks which electives to convert.
        gintSNO = 0
        Dim JUGYOPwk As List(Of TblAllJYUGYO)
        If frmSenCheck.Instance.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

            ' TrueForAll returns False when any element has FLG 1, so the body runs only when at
            ' least one elective is marked.
            If Array.TrueForAll(Of prin.tprnTBL)(prin.gintPrnOptSen, Function(tptbl As prin.tprnTBL)
                                                                         If tptbl.FLG = 1 Then
                                                                             Return False
                                                                         Else
                                                                             Return True
                                                                         End If
                                                                     End Function) = False Then

                'コンバートする選択授業を新たに保存するバッファ
                JUGYOPwk = New List(Of TblAllJYUGYO)

                TesuCNT += 1 : ItteModosi.ItteCount += 1
                gintUpdateFlg = 1
                sItteJ(gintJyugyo)
                sItteS(0)

                ' PwkSENTAKU is sized like Sentaku, and slots 0 and gintSJyugyo + 1 are reset to
                ' blank entries so the copy-back below starts from a blank slot 0.
                ReDim Preserve PwkSENTAKU(gintSJyugyo + 1)

                PwkSENTAKU(gintSJyugyo + 1) = New TblAllJYUGYO(True) '各授業のデータを初期化
                PwkSENTAKU(0) = New TblAllJYUGYO(True) '各授業のデータを初期化

                'コンバートするか否かに分けて選択授業を再配置
                For intRoopCnt1 = 1 To gintSJyugyo
                    If prin.gintPrnOptSen(intRoopCnt1).FLG = 1 Then
                        JUGYOPwk.Add(Sentaku(intRoopCnt1).Clones)
                    Else
                        intMoveToJswitch += 1
                        PwkSENTAKU(intMoveToJswitch) = tblGoudoClones(Sentaku(intRoopCnt1))
                    End If
                Next

                ' Copies slots 0 to intMoveToJswitch back, so in that example Sentaku 0 to 2 are
                ' rewritten and gintSJyugyo becomes 2.
                For intRoopCnt1 = 0 To intMoveToJswitch
                    Sentaku(intRoopCnt1) = tblGoudoClones(PwkSENTAKU(intRoopCnt1))
                Next
                gintSJyugyo = intMoveToJswitch

                'データのコンバード処理
                If JUGYOPwk.Count > 0 Then

                    For Each tmpTbl As TblAllJYUGYO In JUGYOPwk
                        ' Each marked elective is turned into an array of ordinary lessons; a
                        ' Nothing or empty result adds nothing.
                        Dim tt As TblAllJYUGYO() = tmpTbl.ConvertToJyugyo(1, tmpTbl.intCRLTMAX)

                        If tt Is Nothing OrElse tt.Length <= 0 Then Continue For

                        ' The new lessons are appended after the last ordinary lesson, and
                        ' gintJyugyo grows by the array length so the next elective lands after
                        ' them.
                        AddJyuGyoRange(tt, gintJyugyo + 1)
                        gintJyugyo += tt.Length
                    Next

                    MessageBox.Show(Instance, "選択授業が単独の授業に変換されました。", "選択授業の変換", MessageBoxButtons.OK)
                End If

                sJSSETALL(True)
                sfrmPaintALL()
            Else
                FandS.MsgBaloon("何も選択されていなかったため、操作はキャンセルされました。", MsgBoxStyle.OkOnly, "選択授業の変換")
            End If
        Else 'キャンセル
            Exit Sub
        End If
    End Sub

#End Region

    Private Sub MenuLearn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLearn.Click
        ' Does nothing while the main menu is disabled.
        If Not MainMenu1.Enabled Then Return

        TENAOSINEXT.MenuLearnClick()
    End Sub
#Region "ドラッグ＆ドロップ 処理"
    Private Sub mdi2020_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Try
            Dim FNames() As String

            'ファイル名の取り出し
            FNames = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
            'ファイル数を取得
            If FNames.Length = 1 Then '１個のデータだったらドロップされたデータを現行の時間割データとする
                '　時間割ファイルかどうかチェックする
                If InStr(1, Microsoft.VisualBasic.Right(FNames(0), 3), "ide", CompareMethod.Text) > 0 OrElse InStr(1, Microsoft.VisualBasic.Right(FNames(0), 4), "idex", CompareMethod.Text) > 0 Then
                    If MessageBox.Show(Instance, "ドロップされたファイルを開きますか？", "ドラッグ＆ドロップの確認", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                        ' Loaded data is unloaded before the load is tried, so a file that fails
                        ' to load still leaves the previous timetable closed.
                        subUNLoadAll()
                        ' A return of 0 means success: the file name and its folder, with a
                        ' trailing backslash, become the current data location, gintModeFLG
                        ' becomes 2, and the file is added to the recent list.
                        If funGetIdeFile(FNames(0)) = 0 Then
                            gstrDataFileName = System.IO.Path.GetFileName(FNames(0))
                            gstrDataPathName = System.IO.Path.GetDirectoryName(FNames(0)) & "\"
                            Me.Text = "ルミナのＡＩ時間割 2026 Pro 体験版　" & gstrDataFileName
                            gintModeFLG = 2
                            subMenuSET()
                            subPutRecentFiles(IO.Path.Combine(gstrDataPathName, gstrDataFileName))
                            RegSort(0)
                            SetREPandTena()
                        Else
                            ' On failure the title shows an error, gintModeFLG is set to 0, and
                            ' the handler leaves without redrawing.
                            Me.Text = "ルミナのＡＩ時間割 2026 Pro 体験版　(エラー)"
                            gintModeFLG = 0
                            subMenuSET()
                            Exit Sub
                        End If
                        '描画
                        sfrmPaintALL()
                    End If
                End If
            ElseIf frmNameBAK.length < 5 Then '複数にデータがあるときは処理を行わない
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub menuPICS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuPICS.Click
        PrnPICS.Instance.Show()
        PrnPICS.Instance.BringToFront()
    End Sub

    Public Sub menuketugoOP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuketugoOP.Click
        ' Shown without an owner, then restored to normal size in case it was minimized.
        frmMerOption.Show()
        frmMerOption.BringToFront()
        frmMerOption.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Public Sub menuObiO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuObiO.Click

        ' Shown modeless with this form as owner; DoEvents lets pending window messages run before
        ' the handler returns.
        frmObiOption.Show(Me)
        frmObiOption.BringToFront()
        frmObiOption.WindowState = System.Windows.Forms.FormWindowState.Normal
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub menuObiSASIKAE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuObiSASIKAE.Click
        ' Opened modally, so this handler waits until the dialog closes.
        frmObisasikae.ShowDialog(Me)
    End Sub

    Public Sub menuketuM_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuketuM.Click
        ' The static flag blocks re-entry while a merge is running, and every exit path sets it
        ' back to False.
        Static fl As Boolean
        If fl Then Exit Sub

        fl = True

        Dim tmpFile As String
        ' With no file loaded, the open command runs first; the merge continues whatever that open
        ' did.
        If gstrDataFileName = "" Then
            MessageBox.Show(Instance, "最初に結合元の時間割ファイルを読み込みます", "読み込みの確認")
            menuOpen_Click(menuOpen, New System.EventArgs())
        End If

        ' An empty result means no file was picked, and the merge stops before any data is
        ' touched.
        tmpFile = fstrGetPathName(13, "")

        If tmpFile = "" Then
            fl = False : Exit Sub
        End If

        ' The values of gstrGetFile and gstrGetPath at this point become the name and path of the
        ' file being merged.
        gstrMDataFileName = gstrGetFile
        gstrMDataPathName = gstrGetPath
        subInitTBLM()
        ' The form is disabled while loading and merging, and re-enabled on both the reject path
        ' and the normal path.
        Me.Enabled = False
        If InStr(1, Microsoft.VisualBasic.Right(tmpFile, 3), "ide", CompareMethod.Text) > 0 OrElse InStr(1, Microsoft.VisualBasic.Right(tmpFile, 4), "idex", CompareMethod.Text) > 0 Then
            TesuCNT += 1 : ItteModosi.ItteCount += 1
            gintUpdateFlg = 1
            sItteK() : sItteO() : sItteS(0) : sItteJ(0) : sItteC(0) : sItteR(0) : sItteL(0) : sItteT(0)
            ' A name ending in idex fails this test because its last three letters are dex, so it
            ' goes to the idex loader below; a loader that does not return 0 skips the merge, but
            ' the refresh below still runs.
            If InStr(1, Microsoft.VisualBasic.Right(tmpFile, 3), "ide", CompareMethod.Text) > 0 AndAlso funGetIdeFileM(tmpFile) = 0 Then
                FunMergeFile(tmpFile)
                Me.Text = Me.Text & " + " & gstrMDataFileName
                gstrReport = "を結合"
                gintUpdateFlg = 1
            ElseIf InStr(1, Microsoft.VisualBasic.Right(tmpFile, 4), "idex", CompareMethod.Text) > 0 AndAlso funGetIdexFileM(tmpFile) = 0 Then
                FunMergeFile(tmpFile)
                Me.Text = Me.Text & " + " & gstrMDataFileName
                gstrReport = "を結合"
                gintUpdateFlg = 1
            End If
        Else
            MessageBox.Show(Instance, "この形式のデータは結合処理できません。ルミナのＡＩ時間割形式のファイルを指定してください。", "確認")
            Me.Enabled = True
            fl = False : Exit Sub
        End If
        Me.Enabled = True

        ' The rebuild, redraw and report window run whether or not the merge happened.
        sJSSETALL(False)
        sJSSETNOKORI()

        sfrmPaintALL()

        frmAutoReport.Instance.Show()
        frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)

        ' The warning appears only when NOKORIMsgFlg is 1 and shows gintNOKORI as the count.
        If NOKORIMsgFlg = 1 Then
            MessageBox.Show(Instance, "ほかの授業と重複するコマが残りゴマとなりました。詳細はログをご覧ください。残りゴマ数：" & gintNOKORI, "授業の重複配置", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        fl = False
    End Sub

    Public Sub menuketuJ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuketuJ.Click
        Static fl As Boolean
        If fl Then Exit Sub

        fl = True

        Dim tmpFile As String, MDataFileNametmp As String
        ' The current merge file name is saved so it can be put back if the join does not happen.
        MDataFileNametmp = gstrMDataFileName
        If gstrDataFileName = "" Then
            MessageBox.Show(Instance, "最初に結合元の時間割ファイルを読み込みます", "読み込みの確認")
            menuOpen_Click(menuOpen, New System.EventArgs())
        End If

        tmpFile = fstrGetPathName(14, "")

        If tmpFile = "" Then
            fl = False : Exit Sub
        End If

        gstrMDataFileName = gstrGetFile
        gstrMDataPathName = gstrGetPath
        subInitTBLM()
        Me.Enabled = False
        If InStr(1, Microsoft.VisualBasic.Right(tmpFile, 3), "ide", CompareMethod.Text) > 0 OrElse InStr(1, Microsoft.VisualBasic.Right(tmpFile, 4), "idex", CompareMethod.Text) > 0 Then
            TesuCNT += 1 : ItteModosi.ItteCount += 1
            gintUpdateFlg = 1
            sItteK() : sItteO() : sItteS(0) : sItteJ(0) : sItteC(0) : sItteR(0) : sItteL(0) : sItteT(0)
            ' AndAlso stops at the first failing step, so FunJoinFile runs only after the loader
            ' returns 0.
            If InStr(1, Microsoft.VisualBasic.Right(tmpFile, 3), "ide", CompareMethod.Text) > 0 AndAlso funGetIdeFileM(tmpFile) = 0 AndAlso FunJoinFile(tmpFile) = 0 Then
                Me.Text = Me.Text & " ＋ " & gstrMDataFileName
                gstrReport = "を連結"
                gintUpdateFlg = 1
            ElseIf InStr(1, Microsoft.VisualBasic.Right(tmpFile, 4), "idex", CompareMethod.Text) > 0 AndAlso funGetIdexFileM(tmpFile) = 0 AndAlso FunJoinFile(tmpFile) = 0 Then
                Me.Text = Me.Text & " ＋ " & gstrMDataFileName
                gstrReport = "を連結"
                gintUpdateFlg = 1
            Else
                ' Neither loader returned 0 or the join was refused, so the title and report text stay unchanged.
                gstrMDataFileName = MDataFileNametmp
            End If
        Else
            MessageBox.Show(Instance, "この形式のデータは結合処理できません。ルミナのＡＩ時間割 の形式のファイルを指定してください。", "確認")
            Me.Enabled = True
            fl = False : Exit Sub
        End If
        Me.Enabled = True

        sJSSETALL(False)
        sfrmPaintALL()
        frmAutoReport.Instance.Show()
        frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
        fl = False
    End Sub

    Public Sub menuBUN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuBUN.Click
        ' The name dialog sets iMODE to 1 to cancel, so it is reset to 0 first and checked when
        ' the dialog closes.
        iMODE = 0

        frmMerBName.ShowDialog(Me)
        If iMODE = 1 Then Exit Sub

        Static fl As Boolean
        If fl Then Exit Sub

        fl = True
        TesuCNT += 1 : ItteModosi.ItteCount += 1
        gintUpdateFlg = 1
        sItteK() : sItteO() : sItteS(0) : sItteJ(0) : sItteC(0) : sItteR(0) : sItteL(0) : sItteT(0)

        ' sbunGM runs once with BunMDay and mode 0 before the split file is read; after the read,
        ' BunGDay(0) picks the second call, which is BunMDay with mode 3 when it is 0 and BunGDay
        ' with mode 1 otherwise.
        sbunGM(BunMDay, 0)
        ' The split file path is formed by joining gstrMDataPathName and gstrMDataFileName
        ' directly.
        funBunIdeFile(gstrMDataPathName & gstrMDataFileName)
        If BunGDay(0) = 0 Then
            sbunGM(BunMDay, 3)
        Else
            sbunGM(BunGDay, 1)
        End If
        sbunMGcopy()

        Me.Text = Me.Text & " － " & gstrMDataFileName
        gstrReport = "に分割"
        gintUpdateFlg = 1
        sJSSETALL(False)
        sJSSETNOKORI()
        sfrmPaintALL()
        fl = False
    End Sub

    Private Sub menuketuSASIKAE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuketuSASIKAE.Click
        ' Opened modeless, so the main window stays usable.
        frmMersasikae.Show()
    End Sub

    Private Sub mdi2020_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        Dim FNames() As String

        ' The drop cursor becomes Copy only for a single file with an ide or idex ending; for
        ' example plan.IDEX passes on its last four letters. Every other case falls through to
        ' None.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            'ファイル名の取り出し
            FNames = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
            'ファイル数を取得
            If FNames.Length = 1 Then
                If InStr(1, Microsoft.VisualBasic.Right(FNames(0), 3), "ide", CompareMethod.Text) > 0 OrElse InStr(1, Microsoft.VisualBasic.Right(FNames(0), 4), "idex", CompareMethod.Text) > 0 Then
                    e.Effect = System.Windows.Forms.DragDropEffects.Copy
                    Exit Sub
                End If
            End If
        End If
        e.Effect = System.Windows.Forms.DragDropEffects.None

    End Sub

#End Region

#Region "通常授業を選択授業に変換する MenuJSJconvertJtoS_Click"
    '''<param name="sender"></param>
    ''' <param name="e"></param> 
    Private Sub MenuJSJconvertJtoS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuJSJconvertJtoS.Click
        ' 教師の作成と自動変換の設定をする
        If frmJyuSen.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

        TesuCNT += 1 : ItteModosi.ItteCount += 1 : gintUpdateFlg = 1

        Try
            sItteJ(0) : sItteS(gintSJyugyo)

            'チェック用通常授業オプション
            If gintPrnOptJyu(0).iNum <= 50 Then


                '選択授業カウンタ
                Dim SENTAKUCount As Integer
                '通常授業カウンタ
                Dim NORMALCount As Integer
                'コピー元データ
                Dim JUGYOPwk As List(Of TblAllJYUGYO)
                '移動先データ
                Dim NORMALJYUGYOPwk As List(Of TblAllJYUGYO)
                '各通常授業を選択授業に移動してよいコマ数をバッファ
                Dim SentakuCCount As Integer

                JUGYOPwk = New List(Of TblAllJYUGYO)
                NORMALJYUGYOPwk = New List(Of TblAllJYUGYO)

                'ダミー
                NORMALJYUGYOPwk.Add(Jugyo(0).Clones)

                ' Marked lessons are cloned into JUGYOPwk and the largest numMAX among them is
                ' kept; unmarked lessons are cloned into the new list in their original order.
                For intRoopCnt1 As Integer = 1 To gintJyugyo
                    If prin.gintPrnOptJyu(intRoopCnt1).FLG = 1 Then

                        JUGYOPwk.Add(Jugyo(intRoopCnt1).Clones)

                        If SentakuCCount < Jugyo(intRoopCnt1).numMAX Then
                            SentakuCCount = Jugyo(intRoopCnt1).numMAX
                        End If
                    Else
                        NORMALJYUGYOPwk.Add(Jugyo(intRoopCnt1).Clones)
                    End If
                Next

                '移動する授業数を減算する
                gintJyugyo -= JUGYOPwk.Count

                ' The moved clones are renumbered from 0 in list order before they are handed to
                ' the new elective.
                NORMALCount = 0
                For Each tmpTbl As TblAllJYUGYO In JUGYOPwk
                    tmpTbl.intNum = NORMALCount : NORMALCount += 1
                Next
                ' The ordinary lesson array is replaced by the kept lessons, so the remaining
                ' lessons move down to fill the gaps left by the moved ones.
                JUGYO = NORMALJYUGYOPwk.ToArray()


                '変換する授業を選択授業に変換し、その選択授業に移動する
                gintSJyugyo += 1
                ' One new elective is appended, laid out the same way as in the add command, with
                ' the array kept one slot longer than the count.
                ReDim Preserve Sentaku(gintSJyugyo + 1)

                '選択授業データを初期化しておく
                Sentaku(0).strName = "" : Sentaku(0).strName1 = "" : Sentaku(0).strName2 = ""
                Sentaku(gintSJyugyo) = New TblAllJYUGYO(True)
                Sentaku(gintSJyugyo).intNum = gintSJyugyo
                '基本オプション初期値
                Sentaku(gintSJyugyo).iOPT = DirectCast(gintKihon.iNM.Clone(), Integer(,))


                '変換する選択授業の名称が決まっている場合
                If GStrConvertSentakuName = "" OrElse Trim(GStrConvertSentakuName) = "" Then
                    Sentaku(gintSJyugyo).strName = "選択" & CStr(gintSJyugyo)
                    Sentaku(gintSJyugyo).strName1 = "選択" & CStr(gintSJyugyo)
                    Sentaku(gintSJyugyo).strName2 = "選択" & CStr(gintSJyugyo)
                Else
                    Sentaku(gintSJyugyo).strName = GStrConvertSentakuName
                    Sentaku(gintSJyugyo).strName1 = GStrConvertSentakuName
                    Sentaku(gintSJyugyo).strName2 = GStrConvertSentakuName
                End If


                'ダミー項目         
                Sentaku(gintSJyugyo).JName(0) = "" : Sentaku(gintSJyugyo).JName1(0) = "" : Sentaku(gintSJyugyo).JName2(0) = "" 'ダミー項目
                ' The slot count comes from the largest moved lesson: lessons with numMAX 2 and 3
                ' give 3, and a result of 0 is raised to 1.
                Sentaku(gintSJyugyo).numMAX = SentakuCCount
                If Sentaku(gintSJyugyo).numMAX <= 0 Then Sentaku(gintSJyugyo).numMAX = 1
                '標準語群NOは、JNUMとKNUMの対応関係で
                For intRoopCNT As Integer = 1 To Sentaku(gintSJyugyo).numMAX
                    ' Each slot n gets Jnum n, Knum n and intHOPT 30, so with numMAX 3 slots 1 to
                    ' 3 pair up one to one.
                    Sentaku(gintSJyugyo).intNKJH(intRoopCNT).intJnum = intRoopCNT : Sentaku(gintSJyugyo).intNKJH(intRoopCNT).intKnum = intRoopCNT : Sentaku(gintSJyugyo).intNKJH(intRoopCNT).intHOPT = 30
                Next

                Sentaku(gintSJyugyo).JName(1) = "" : Sentaku(gintSJyugyo).JName1(1) = "" : Sentaku(gintSJyugyo).JName2(1) = ""      'ダミー項目
                Sentaku(gintSJyugyo).intNKJH(1).intJnum = 1 : Sentaku(gintSJyugyo).intNKJH(1).intKnum = 1

                ' The cloned lessons are handed to the new elective starting from slot 1.
                Sentaku(gintSJyugyo).ConvertFromJyugyo(JUGYOPwk.ToArray(), 1)

                'コンバード処理
                MessageBox.Show(Instance, Sentaku(gintSJyugyo).strName & "として選択授業の末尾に変換されました。", "通常授業の選択授業への変換")


            End If
            '再描画
            sJSSETALL(False)
            sfrmPaintALL()

        Catch ex As Exception
        End Try

    End Sub

#End Region
End Class
