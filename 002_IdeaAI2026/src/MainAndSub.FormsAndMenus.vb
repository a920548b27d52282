' Helpers for the MDI main window: opening the help PDF, enabling or closing its child forms,
' setting which menu commands are available, and turning a two-dimensional integer grid into text
' and back. Forms are reached through mdi2020.Instance. Each closing routine sets the shared flag
' ForceCloseAll to True before closing anything and back to False afterwards, so the flag is True
' for any code that runs while those forms close. subMenuSET reads the shared state gintModeFLG,
' gintItteFLG, ItteCount, gintItteView and gintUsers. fstriNMComp and fstriNMExpand undo each
' other only while gintDay and gintHour hold the same values for both calls.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.IO

Partial Module MainAndSub
    '＊＊＊＊＊＊＊＊＊＊＊
    '　詳細ガイドを開く
    '＊＊＊＊＊＊＊＊＊＊＊
    Public Sub subHELPOpen(ByVal iD As String)
        Dim prcs() As Process
        Dim winTitle As String
        Dim i As Integer

        Try
            ' The PDF must sit in the application folder. If it is missing, the user sees a
            ' message and nothing is started.
            If Not File.Exists(gstrAplPath & "\詳細ガイド.pdf") Then
                MessageBox.Show(mdi2020.Instance, "ヘルプ用のファイルが見つかりません。再インストールにより復旧してください。")
                Exit Sub
            End If

            ' GstrNameOfHelpP holds the process name saved from an earlier launch. If it is set,
            ' the code looks for a running process with that name whose window title contains the
            ' PDF file name and brings it forward, so asking for help again reuses the open viewer
            ' instead of starting a new one.
            If GstrNameOfHelpP <> "" Then
                prcs = Process.GetProcessesByName(GstrNameOfHelpP)
                For i = 0 To prcs.Length - 1
                    winTitle = prcs(i).MainWindowTitle
                    If winTitle.Contains("詳細ガイド.pdf") Then
                        AppActivate(prcs(i).Id)
                        Exit Sub
                    End If
                Next
            End If

            PRCHelp = New Process()
            ' The document path itself is given as the file to start, not a viewer program.
            PINFHelp = New ProcessStartInfo(gstrAplPath & "\詳細ガイド.pdf")
            PINFHelp.WindowStyle = ProcessWindowStyle.Normal
            PRCHelp.StartInfo = PINFHelp
            PRCHelp.Start()
            ' Reading ProcessName throws if no process object can be reached or the process has
            ' already exited. This inner catch ignores that, so help still counts as opened. When
            ' it succeeds, the name is stored with SaveSetting for later lookups.
            Try
                GstrNameOfHelpP = PRCHelp.ProcessName
                SaveSetting("ideaAI2026T", "USER", "NameOfHelp", GstrNameOfHelpP)
            Catch ex As Exception
                '何もしない
            End Try

        Catch ex As Exception
            ' Any other failure clears PRCHelp and reports the error without rethrowing.
            PRCHelp = Nothing
            MessageBox.Show(mdi2020.Instance, "ヘルプを開けませんでした。実行中にエラーが発生しました。")
            Exit Sub
        End Try

    End Sub

    '*****************************
    'すべてのフォームを操作不能にする
    '*****************************
    Public Function subEnabledAll(ByRef inST As Boolean) As Integer
        ' Sets Enabled to inST on every MDI child that is not disposed and not named "mdi2020".
        ' inST is passed ByRef but never changed.
        Dim AForm As Form

        For Each AForm In mdi2020.Instance.MdiChildren
            If "mdi2020" <> AForm.Name Then
                If Not AForm.IsDisposed Then
                    AForm.Enabled = inST
                End If
            End If
        Next

        ' The result counts every open form, not only MDI children, minus one. For example, the
        ' main window plus three children returns 3.
        subEnabledAll = Application.OpenForms.Count - 1
    End Function

    '*****************************
    '全てのｆｒｍAIを閉じるサブ
    '*****************************
    Public Function subUNLoadAll() As Integer
        ' All children are disabled before any is closed, so none takes input while the closing
        ' runs.
        ForceCloseAll = True
        'Ｍｄｉ２０２０以外は閉じる

        Array.ForEach(mdi2020.Instance.MdiChildren, Sub(Aform) Aform.Enabled = False)

SKIP:
        ' Closing a form changes Application.OpenForms while it is being enumerated. After each
        ' close the loop jumps back to SKIP and scans from the start. Only visible forms other
        ' than the main window are closed; hidden forms stay open and are included in the returned
        ' count.
        For Each ALLform As Form In Application.OpenForms
            If mdi2020.Instance IsNot ALLform Then
                If ALLform.Visible = True Then
                    ALLform.Enabled = True ' Mono: Close() does nothing on a disabled form
                    ALLform.Close()
                    ' Lets pending window messages run before the collection is scanned again.
                    System.Windows.Forms.Application.DoEvents()
                    GoTo SKIP
                End If
            End If
        Next

        ForceCloseAll = False
        subUNLoadAll = Application.OpenForms.Count - 1
    End Function

    '*****************************
    '全てのＡＩを操作不能にＡＩを閉じる
    '*****************************
    Public Function subUNLoadAllWithOutAI() As Integer
        ' Any error from closing a child is ignored and the next child is handled, so
        ' ForceCloseAll is still reset afterwards.
        On Error Resume Next

        ForceCloseAll = True
        'Ｍｄｉ２０２０以外は閉じる

        Array.ForEach(mdi2020.Instance.MdiChildren, Sub(aobj)
                                                        If "mdi2020" <> aobj.Name Then
                                                            ' When gintSINTYOK is 1, the child named frmTenall2
                                                            ' is kept and restored to normal window state
                                                            ' instead of closed. Every other child not named
                                                            ' "mdi2020" is closed. And evaluates both operands.
                                                            If Not (gintSINTYOK = 1 And "frmTenall2" = aobj.Name) Then
                                                                aobj.Close()
                                                            Else
                                                                aobj.WindowState = FormWindowState.Normal
                                                            End If
                                                        End If
                                                    End Sub)

        ForceCloseAll = False
        subUNLoadAllWithOutAI = Application.OpenForms.Count - 1
    End Function

    '″″″″″″″″″″″″″″″″″″″
    '　   各設定を閉じる。
    '″″″″″″″″″″″″″″″″″″″
    Public Sub subUNLoadSetteiTOnly()
        ' Errors are ignored, so the flag reset and GC.Collect still run if a close fails.
        On Error Resume Next

        ForceCloseAll = True
        Array.ForEach(mdi2020.Instance.MdiChildren,
            Sub(aobj)
                ' Only the child that is the same object as PrnSetT.Instance is closed, and only
                ' if it is not already disposed. Every other child is left open.
                If mdi2020.Instance IsNot aobj And
                    (PrnSetT.Instance Is aobj) Then

                    If Not aobj.IsDisposed Then aobj.Close()

                End If
            End Sub)

        ForceCloseAll = False
        GC.Collect()
    End Sub

    '*****************************
    '指定フォームを除き全てのＡＩを閉じる
    '*****************************
    Public Function subUNLoadWithoutME(ByVal strMe As String) As Integer
        ' Children are matched by Name, so every child whose name equals strMe stays open.
        ' ForceCloseAll is set before error handling starts, and On Error Resume Next lets
        ' execution reach the reset even if a close fails.
        ForceCloseAll = True
        On Error Resume Next

        Array.ForEach(mdi2020.Instance.MdiChildren, Sub(aobj)
                                                        If strMe <> aobj.Name Then
                                                            aobj.Close()
                                                        End If
                                                    End Sub)

        ForceCloseAll = False

        GC.Collect()
        subUNLoadWithoutME = Application.OpenForms.Count - 1
    End Function

    '*****************************
    'メニューの選択制限
    'MainMenuアップデート
    '*****************************
    Public Sub subMenuSET()
        ' Any failing menu assignment is skipped and the rest still run. A gintModeFLG value
        ' outside 0 to 3 leaves every menu as it was.
        On Error Resume Next

        Select Case gintModeFLG
            ' Mode 0 enables only File, New, Open and End. Mode 1 disables File but enables New,
            ' Open, End and Window. Mode 3 enables the save, print, text and html commands but
            ' keeps tools, settings, lists, Window and Make disabled.
            Case 0
                mdi2020.Instance.menuFile.Enabled = True
                mdi2020.Instance.menuShinki.Enabled = True
                mdi2020.Instance.menuOpen.Enabled = True
                mdi2020.Instance.menuSave.Enabled = False
                mdi2020.Instance.menuSaveAs.Enabled = False
                mdi2020.Instance.menuSaveAuto.Enabled = False
                mdi2020.Instance.menuInsatuS.Enabled = False
                mdi2020.Instance.menuTools.Enabled = False
                mdi2020.Instance.menuTEXTS.Enabled = False
                mdi2020.Instance.menuhtmlS.Enabled = False
                mdi2020.Instance.menuEnd.Enabled = True
                mdi2020.Instance.menuItte.Enabled = False
                mdi2020.Instance.menuSettei.Enabled = False
                mdi2020.Instance.menuITIRAN0.Enabled = False
                mdi2020.Instance.menuShiteiITIRAN.Enabled = False
                mdi2020.Instance.menuShiteiNo1.Enabled = False
                mdi2020.Instance.menuShiteiNo2.Enabled = False
                mdi2020.Instance.menuShiteiNo3.Enabled = False
                mdi2020.Instance.menuShiteiNo4.Enabled = False
                mdi2020.Instance.window.Enabled = False
                mdi2020.Instance.menuMake.Enabled = False
            Case 1
                mdi2020.Instance.menuFile.Enabled = False
                mdi2020.Instance.menuShinki.Enabled = True
                mdi2020.Instance.menuOpen.Enabled = True
                mdi2020.Instance.menuSave.Enabled = False
                mdi2020.Instance.menuSaveAs.Enabled = False
                mdi2020.Instance.menuSaveAuto.Enabled = False
                mdi2020.Instance.menuTools.Enabled = False
                mdi2020.Instance.menuInsatuS.Enabled = False
                mdi2020.Instance.menuTEXTS.Enabled = False
                mdi2020.Instance.menuhtmlS.Enabled = False
                mdi2020.Instance.menuEnd.Enabled = True
                mdi2020.Instance.menuSettei.Enabled = False
                mdi2020.Instance.menuITIRAN0.Enabled = False
                mdi2020.Instance.menuShiteiITIRAN.Enabled = False
                mdi2020.Instance.menuShiteiNo1.Enabled = False
                mdi2020.Instance.menuShiteiNo2.Enabled = False
                mdi2020.Instance.menuShiteiNo3.Enabled = False
                mdi2020.Instance.menuShiteiNo4.Enabled = False
                mdi2020.Instance.window.Enabled = True
                mdi2020.Instance.menuItte.Enabled = False
                mdi2020.Instance.menuMake.Enabled = False
            Case 2
                mdi2020.Instance.menuFile.Enabled = True
                mdi2020.Instance.menuShinki.Enabled = True
                mdi2020.Instance.menuOpen.Enabled = True
                mdi2020.Instance.menuSave.Enabled = True
                mdi2020.Instance.menuSaveAs.Enabled = True
                mdi2020.Instance.menuSaveAuto.Enabled = True
                mdi2020.Instance.menuInsatuS.Enabled = True
                mdi2020.Instance.menuTEXTS.Enabled = True
                mdi2020.Instance.menuTools.Enabled = True
                mdi2020.Instance.menuhtmlS.Enabled = True
                mdi2020.Instance.menuEnd.Enabled = True

                ' Only mode 2 touches the sub-items of menuItte. In other modes they keep whatever
                ' state mode 2 last gave them.
                mdi2020.Instance.menuItte.Enabled = True

                '訂正モードの表示
                If gintItteFLG = 0 Then         '###訂正モード###
                    mdi2020.Instance.menuItteModosi.Enabled = False
                    mdi2020.Instance.menuIttecls.Enabled = False
                    mdi2020.Instance.menuItteLittle.Checked = False
                    mdi2020.Instance.menuItteNot.Checked = True
                ElseIf gintItteFLG = 2 Then     '###戻り訂正中###

                    mdi2020.Instance.menuItteLittle.Checked = True
                    mdi2020.Instance.menuItteNot.Checked = False

                    ' With gintItteFLG equal to 2, or any value other than 0, the two undo
                    ' commands are enabled only while ItteCount is above zero. So a count of 0
                    ' leaves them disabled even though menuItte is enabled.
                    If ItteCount > 0 Then
                        mdi2020.Instance.menuItteModosi.Enabled = True
                        mdi2020.Instance.menuIttecls.Enabled = True
                    Else
                        mdi2020.Instance.menuItteModosi.Enabled = False
                        mdi2020.Instance.menuIttecls.Enabled = False
                    End If
                Else
                    mdi2020.Instance.menuItteLittle.Checked = False
                    mdi2020.Instance.menuItteNot.Checked = False

                    If ItteCount > 0 Then
                        mdi2020.Instance.menuItteModosi.Enabled = True
                        mdi2020.Instance.menuIttecls.Enabled = True
                    Else
                        mdi2020.Instance.menuItteModosi.Enabled = False
                        mdi2020.Instance.menuIttecls.Enabled = False
                    End If
                End If
                '訂正順表示モードの表示
                If gintItteView = 0 Then 'no
                    ' Values 0, 1 and 2 make the two view checks mutually exclusive. Any other
                    ' gintItteView value leaves both checks as they were.
                    mdi2020.Instance.menuItteView.Checked = False
                    mdi2020.Instance.menuItteViewAll.Checked = False
                ElseIf gintItteView = 1 Then '空白も表示
                    mdi2020.Instance.menuItteView.Checked = True
                    mdi2020.Instance.menuItteViewAll.Checked = False
                ElseIf gintItteView = 2 Then '表示も表示
                    mdi2020.Instance.menuItteView.Checked = False
                    mdi2020.Instance.menuItteViewAll.Checked = True
                End If

                mdi2020.Instance.menuSettei.Enabled = True

                mdi2020.Instance.menuITIRAN0.Enabled = True
                ' These items are only switched on here, never off. With gintUsers below 5 they
                ' keep their earlier state; for example, going from mode 0 to mode 2 with 3 users
                ' leaves them disabled.
                If gintUsers >= 5 Then
                    mdi2020.Instance.menuShiteiITIRAN.Enabled = True
                End If
                If gintUsers >= 5 Then
                    mdi2020.Instance.menuShiteiNo1.Enabled = True
                End If
                If gintUsers >= 5 Then
                    mdi2020.Instance.menuShiteiNo2.Enabled = True
                End If
                If gintUsers >= 5 Then
                    mdi2020.Instance.menuShiteiNo3.Enabled = True
                End If
                If gintUsers >= 5 Then
                    mdi2020.Instance.menuShiteiNo4.Enabled = True
                End If

                mdi2020.Instance.window.Enabled = True

                mdi2020.Instance.menuMake.Enabled = True
            Case 3
                mdi2020.Instance.menuFile.Enabled = False
                mdi2020.Instance.menuShinki.Enabled = True
                mdi2020.Instance.menuOpen.Enabled = True
                mdi2020.Instance.menuSave.Enabled = True
                mdi2020.Instance.menuSaveAs.Enabled = True
                mdi2020.Instance.menuSaveAuto.Enabled = True
                mdi2020.Instance.menuInsatuS.Enabled = True
                mdi2020.Instance.menuTools.Enabled = False
                mdi2020.Instance.menuTEXTS.Enabled = True
                mdi2020.Instance.menuhtmlS.Enabled = True
                mdi2020.Instance.menuEnd.Enabled = True
                mdi2020.Instance.menuSettei.Enabled = False
                mdi2020.Instance.menuITIRAN0.Enabled = False
                mdi2020.Instance.menuShiteiITIRAN.Enabled = False
                mdi2020.Instance.menuShiteiNo1.Enabled = False
                mdi2020.Instance.menuShiteiNo2.Enabled = False
                mdi2020.Instance.menuShiteiNo3.Enabled = False
                mdi2020.Instance.menuShiteiNo4.Enabled = False
                mdi2020.Instance.menuItte.Enabled = False
                mdi2020.Instance.window.Enabled = False
                mdi2020.Instance.menuMake.Enabled = False
        End Select

    End Sub

    '*****************************
    '帳合ワークテキストの作成
    '*****************************
    Public Function fstriNMComp(ByRef InTBL As tbl1416) As String
        ' Writes each value as at least two digits. Only 0 to 99 gives the fixed width that
        ' fstriNMExpand reads; values such as 100 or -5 shift every later field. The array must
        ' have at least 17 columns and cover gintDay and gintHour; otherwise the index error
        ' reaches the caller.
        Dim T As String = ""
        Dim LN As Integer
        Dim OU As Integer

        For LN = 0 To gintDay
            For OU = 0 To gintHour
                T = T & String.Format("{0:00}", InTBL.iNM(LN, OU))
            Next OU
            ' Each row ends with "-". With gintDay = 1, gintHour = 1 and rows {3,12} and {0,7},
            ' the grid part is "0312-0007-".
            T = T & "-"
        Next LN

        ' The tail is always "CJ" plus columns 0 to 16 of row 0, so it is 36 characters. Those
        ' row-0 values appear in both the grid part and the tail.
        T = T & "CJ"
        'CJコード
        LN = 0
        For OU = 0 To 16
            T = T & String.Format("{0:00}", InTBL.iNM(LN, OU))
        Next OU

        fstriNMComp = T
    End Function

    '*****************************
    '帳合ワークテキストの作成
    '*****************************
    Public Function fstriNMComp(ByRef InTBL(,) As Integer) As String
        ' Same layout as the tbl1416 overload, read from a plain array. Any difference between the
        ' two must be made in both.
        Dim T As String = ""
        Dim LN As Integer
        Dim OU As Integer

        For LN = 0 To gintDay
            For OU = 0 To gintHour
                T = T & String.Format("{0:00}", InTBL(LN, OU))
            Next OU
            T = T & "-"
        Next LN

        T = T & "CJ"
        'CJコード
        LN = 0
        For OU = 0 To 16
            T = T & String.Format("{0:00}", InTBL(LN, OU))
        Next OU

        fstriNMComp = T
    End Function


    '*****************************
    '帳合ワークテキストの展開
    '*****************************
    Public Function fstriNMExpand(ByVal inST As String) As tbl1416
        Dim LN As Integer
        Dim OU As Integer
        Dim CNT As Integer
        Dim stCJ As String
        ' A new tbl1416 is created first. Whatever rows were filled before an exception is what
        ' gets returned, because the catch swallows the error.
        fstriNMExpand = New tbl1416(True)

        Try
            CNT = 1
            For LN = 0 To gintDay
                For OU = 0 To gintHour
                    ' Val turns a non-numeric pair, or the empty text Mid returns past the end of
                    ' the string, into 0. A short input therefore leaves the remaining cells 0.
                    fstriNMExpand.iNM(LN, OU) = Val(Mid(inST, CNT, 2))
                    CNT = CNT + 2
                Next OU
                ' Skips the "-" after each row. Tracing "0312-0007-": positions 1 and 3 give 3 and
                ' 12, CNT moves to 6, positions 6 and 8 give 0 and 7, and CNT ends at 11.
                CNT = CNT + 1
            Next LN
            'CJコード
            stCJ = Right(inST, 36)
            ' The last 36 characters are taken as the tail only if they start with "CJ". In that
            ' case, columns 0 to 16 of row 0 are overwritten from position 3 onward, and those
            ' values replace the row-0 values read from the grid part.
            If Left(stCJ, 2) = "CJ" Then
                CNT = 3
                LN = 0
                For OU = 0 To 16
                    fstriNMExpand.iNM(LN, OU) = Val(Mid(stCJ, CNT, 2))
                    CNT = CNT + 2
                Next OU
            End If
        Catch ex As Exception
            '何もしない
        End Try

    End Function

End Module
