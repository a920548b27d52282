' Runs automatic timetable creation and automatic 赤駒 reassignment, opens the class, lesson, room,
' teacher and print windows, and acts on the single placed period picked from the right-click
' popup. Both automatic runs follow the same sequence: set gintDAME and gintMatteFLG, unload every
' window but the AI one, count the operation, rebuild the display work table with TenaTBLMake, and
' call the worker (fSakusei or fTudukiAK). Each then turns the worker's result code into a log
' line and an optional prompt, clears the busy state, and may open frmTenall2. The popup handlers
' read the selected period from TeMigi and stop when a mask is on or the period is confirmed.
' Otherwise they remove the period's pieces, or copy the selection into the Tena or Jisyu fields
' before opening a form that reads them. Every "K" popup item forwards to its plain handler, and
' most actions end with sfrmPaintALL to redraw.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class mdi2020
    Inherits System.Windows.Forms.Form

    ' intHOPT of a placed period (TeMigi.sOPT): 10 to 13 a regular lesson, 20 to 23 the same
    ' confirmed, 30 to 33 an elective (リ) lesson and 40 to 43 the same confirmed. The last digit
    ' gives the period's place in its block: 0 single, 1 first, 2 middle, 3 last.
    Private Const OpeFLG通常 As Integer = 10, OpeFLG通常CK As Integer = 11, OpeFLG通常C As Integer = 12, OpeFLG通常K As Integer = 13
    Private Const OpeFLG確定 As Integer = 20, OpeFLG確定CK As Integer = 21, OpeFLG確定C As Integer = 22, OpeFLG確定K As Integer = 23
    ''' <summary>
    ''' Every handler below lists the regular and elective (リ) codes together in one Case, so
    ''' whether a period is elective never changes what they do. Only regular versus confirmed
    ''' matters.
    ''' </summary>
    Private Const OpeFLG通常リ As Integer = 30, OpeFLG通常リCK As Integer = 31, OpeFLG通常リC As Integer = 32, OpeFLG通常リK As Integer = 33
    Private Const OpeFLG確定リ As Integer = 40, OpeFLG確定リCK As Integer = 41, OpeFLG確定リC As Integer = 42, OpeFLG確定リK As Integer = 43

    ''' <summary>
    ''' Runs automatic timetable creation over all grades (fSakusei(0)), then reports the outcome
    ''' and may open the list view.
    ''' </summary>
    Sub menuSMake_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSMake.Click

        ' TimerP stays True for the whole run, including the closing prompts, and is reset only at
        ' the end of this method.
        frmTenall2.Instance.TimerP = True


        ' menuView is read before the run, so the report window shown afterwards follows the
        ' setting as it was when the run began.
        Dim hnTen As Boolean = menuView.Checked 'add 1.15.0.0


        ' Both flags are set before the other windows are unloaded. gintDAME is cleared again
        ' after the result is handled.
        gintDAME = 1
        gintMatteFLG = 1
        subUNLoadAllWithOutAI()

        TesuCNT += 1   'add 1.5.4.6
        ItteCount += 1   'add 1.5.4.6
        gintUpdateFlg = 1   'add 1.14.4.6

        ' The sItteS and sItteJ resets and sJSLHRsetALL run before TenaTBLMake, so the work table
        ' is built from the reset state.
        Call sItteS(0) 'add 20120131
        Call sItteJ(0) 'add 20120131

        sJSLHRsetALL()

        Call TenaTBLMake()


        Dim iDame As Integer
        ' The code returned by fSakusei picks the message. 0 is a normal finish, -5 means the
        ' given time was too short, -4 to -1 is a plain finish, and any other value means the time
        ' limit was reached. Only the 0 and Else branches assign iDame. For example, a result of
        ' -3 shows an OK box whose answer is discarded, iDame stays 0, and the list is not opened.
        Select Case fSakusei(0)
            Case 0
                'add start 1.6.0.4 ＡＩ２０１２全学年指定
                If gintCHUDAN = 0 Then
                    ' Both branches of gintCHUDAN append the same log text. gintCHUDAN only
                    ' changes which prompt follows.
                    fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "時間割作成を終了しました" & vbCrLf
                Else
                    fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "時間割作成を終了しました" & vbCrLf
                End If
                'add end   1.6.0.4 ＡＩ２０１２全学年指定
                If gintGuideMSG = 0 Then 'add if 1.15.0.6

                    If gintCHUDAN = 0 Then
                        ' The Yes/No prompt that offers the list appears only when gintSINTYOK is
                        ' 0 or less. Otherwise an OK-only box is shown.
                        If gintSINTYOK <= 0 Then
                            iDame = MessageBox.Show(Me, "時間割作成を終了しました。一覧表示をおこないますか？", "時間割作成", MessageBoxButtons.YesNo)
                        Else
                            iDame = MessageBox.Show(Me, "時間割作成を終了しました。", "時間割作成")
                        End If
                    Else
                        iDame = MessageBox.Show(Me, "時間割作成を終了しました。", "時間割作成")
                    End If
                Else 'add 1.15.0.6
                    ' 6 is the value of vbYes, so with guide messages turned off the list opens as
                    ' if the user had answered Yes.
                    iDame = 6 'add 1.15.0.6
                End If 'add 1.15.0.6
            Case -5
                'add 1.12.0.0
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "指定時間が短いので、選択と連続授業の一部のみ試行して終了しました" & vbCrLf
                'add 1.12.0.0
                If gintGuideMSG = 0 Then 'add if 1.15.0.6
                    MessageBox.Show(Me, "指定時間が短いので、選択と連続授業の一部のみ試行して終了しました", "時間割作成")
                End If 'add 1.15.0.6
            Case -4, -3, -2, -1
                'add start 1.6.0.4 ＡＩ２０１２全学年指定
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "時間割作成を終了しました" & vbCrLf
                'add end   1.6.0.4 ＡＩ２０１２全学年指定
                If gintGuideMSG = 0 Then 'add if 1.15.0.6
                    MessageBox.Show(Me, "時間割作成を終了しました", "時間割作成")
                End If 'add 1.15.0.6
            Case Else
                'add start 1.6.0.4 ＡＩ２０１２全学年指定
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "時間割作成を終了しました" & vbCrLf
                'add end   1.6.0.4 ＡＩ２０１２全学年指定
                If gintGuideMSG = 0 Then 'add if 1.15.0.6

                    If gintSINTYOK <= 0 Then
                        iDame = MessageBox.Show(Me, "指定時間になりましたので、時間割作成を終了しました。一覧表示をおこないますか？", "時間割作成", MessageBoxButtons.YesNo)
                    Else
                        iDame = MessageBox.Show(Me, "時間割作成を終了しました。", "時間割作成")
                    End If
                Else 'add 1.15.0.6
                    iDame = 6 'add 1.15.0.6
                End If 'add 1.15.0.6
        End Select

        ' Restores the cursor, clears the busy flag, re-enables the main menu and clears
        ' gintCHUDAN. gintCHUDAN is reset only after it was read above, so the next run starts
        ' uninterrupted.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        gintDAME = 0
        MainMenu1.Enabled = True
        gintCHUDAN = 0
        If hnTen = True Then
            frmAutoReport.Instance.Show()
            frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
        End If

        ' An OK-only MessageBox returns OK (1), which equals vbOK. So the single-button messages
        ' in the 0 and Else branches open the list too, and only a No answer (7) or an untouched 0
        ' skips it.
        If iDame = vbYes Or iDame = vbOK Then
            'add start 1.9.3.1 // 表示とエクセル関連で全てクリアにしておく
            Call sAllFlgSET(21, "")
            Call TenaTBLMake()
            frmTenall2.Instance.Show()
            ' When gintNOKORI is above 0, frmNOKORI is also shown, brought to front and restored
            ' from minimized.
            If gintNOKORI > 0 Then
                frmNOKORI.Instance.Show()
                frmNOKORI.Instance.BringToFront()
                frmNOKORI.Instance.WindowState = FormWindowState.Normal
            End If
            'add end   1.9.3.1 // 表示とエクセル関連で全てクリアにしておく
        End If
        frmTenall2.Instance.TimerP = False

        sfrmPaintALL()
    End Sub

    

    '自動作成３　一年　２年　３年　全学年
    Sub menuSMake3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSMake3.Click

        Dim ss As Integer 'add 1.12.0.1
        ' Tag is an Object converted to Integer implicitly under Option Strict Off. A Tag of
        ' Nothing becomes 0, which means all grades.
        ss = menuSMake3.Tag 'add 1.12.0.1
        menuMAKEclicks(ss) 'ss= 0 全学年 1 １年 2 ２年 3 ３年 'add 1.12.0.1

    End Sub
    '赤駒自動振替
    Sub menuSMake4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuSMake4.Click

        ' Automatic 赤駒 reassignment through fTudukiAK(1). The sequence matches menuSMake_Click,
        ' but TenaTBLMake runs before sJSLHRsetALL, TimerP is not touched, and gintCHUDAN is not
        ' cleared here.
        Dim hnTen As Boolean = menuView.Checked 'add 1.15.0.0

        gintDAME = 1
        gintMatteFLG = 1

        subUNLoadAllWithOutAI()
        TesuCNT += 1     '手数（手作業を行った回数）追加　add 1.5.4.6
        ItteCount += 1   '（AIの）作業回数 追加　add 1.5.4.6
        gintUpdateFlg = 1   'add 1.14.4.6

        Call sItteS(0) 'add 20120131
        Call sItteJ(0) 'add 20120131
        Call TenaTBLMake() '表示用ワーク作成
        sJSLHRsetALL()

        Dim iDame As Integer

        ' Result codes: 0 means tried (or interrupted when gintCHUDAN is set), -5 to -1 means
        ' interrupted, -10 means there was no 赤駒 to move, and any other value means the time limit
        ' was reached.
        Select Case fTudukiAK(1)
            Case 0
                ' In the 0 case the log line is written only when gintGuideMSG is 0. With guide
                ' messages off, nothing is logged for this result.
                If gintGuideMSG = 0 Then 'add if 1.15.0.6

                    'add start 1.6.0.4 ＡＩ２０１２全学年指定
                    If gintCHUDAN = 0 Then
                        fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "赤駒の自動振替を試行しました" & vbCrLf
                    Else
                        fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "赤駒の自動振替を中断しました" & vbCrLf
                    End If
                    'add end   1.6.0.4 ＡＩ２０１２全学年指定
                    If gintCHUDAN = 0 Then
                        If gintSINTYOK <= 0 Then
                            iDame = MessageBox.Show(Me, "赤駒の自動振替を試行しました。一覧表示をおこないますか？", "時間割作成", MessageBoxButtons.YesNo)
                        Else
                            iDame = MessageBox.Show(Me, "赤駒の自動振替を試行しました。", "時間割作成")
                        End If
                    Else
                        iDame = MessageBox.Show(Me, "赤駒の自動振替を中断しました。", "時間割作成")
                    End If
                Else 'add 1.15.0.6
                    ' With guide messages off, an interrupted run (gintCHUDAN not 0) leaves iDame
                    ' at 0, so the list is not opened.
                    If gintCHUDAN = 0 Then iDame = 6 'add 1.15.0.6
                End If 'add 1.15.0.4
            Case -5, -4, -3, -2, -1
                'add start 1.6.0.4 ＡＩ２０１２全学年指定
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "赤駒の自動振替を中断しました" & vbCrLf
                'add end   1.6.0.4 ＡＩ２０１２全学年指定
                If gintGuideMSG = 0 Then 'add if 1.15.0.6
                    MessageBox.Show(Me, "赤駒の自動振替を中断しました", "時間割作成")
                Else 'add 1.15.0.6
                    ' With guide messages on, the answer to the box above is discarded and iDame
                    ' stays 0. With them off, iDame is 6 and the list opens.
                    iDame = 6 'add 1.15.0.6
                End If 'add 1.15.0.6
            Case -10
                ' The -10 and Else branches show their message whatever gintGuideMSG is.
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "振替対象の赤駒がありません。赤駒の自動振替を終了しました" & vbCrLf

                If gintSINTYOK <= 0 Then
                    iDame = MessageBox.Show(Me, "振替対象の赤駒がありません。赤駒の自動振替を終了しました。一覧表示をおこないますか？", "時間割作成", MessageBoxButtons.YesNo)
                Else
                    iDame = MessageBox.Show(Me, "振替対象の赤駒がありません。赤駒の自動振替を終了しました。", "時間割作成")
                End If
            Case Else
                'add start 1.6.0.4 ＡＩ２０１２全学年指定
                fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "指定時間になりましたので、赤駒の自動振替を中断しました" & vbCrLf
                'add end   1.6.0.4 ＡＩ２０１２全学年指定
                If gintSINTYOK <= 0 Then
                    iDame = MessageBox.Show(Me, "指定時間になりましたので、赤駒の自動振替を中断しました。一覧表示をおこないますか？", "時間割作成", MessageBoxButtons.YesNo)
                Else
                    iDame = MessageBox.Show(Me, "指定時間になりましたので、赤駒の自動振替を中断しました。", "時間割作成")
                End If
        End Select

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        gintDAME = 0
        MainMenu1.Enabled = True

        If hnTen = True Then
            frmAutoReport.Instance.Show()
            frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
        End If

        ' Unlike menuSMake_Click, sAllFlgSET is not called and the table is not rebuilt before the
        ' list is shown; the table built before the run is used.
        If iDame = vbYes Or iDame = vbOK Then
            frmTenall2.Instance.Show()
        End If

        sfrmPaintALL()
    End Sub

    Sub menuTAIRUC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTAIRUC.Click
        ' sAllFlgSET(21, letter) runs before each window is shown: "C" class, "L" lesson, "R"
        ' room, "T" teacher. Any exception raised while showing the window is swallowed.
        Call sAllFlgSET(21, "C")

        Try


            frmClassA.Instance.Show()
            frmClassA.Instance.BringToFront()
            frmClassA.Instance.WindowState = FormWindowState.Normal

        Catch exc As Exception

        End Try
    End Sub

    Sub menuTAIRUL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTAIRUL.Click
        Call sAllFlgSET(21, "L")

        Try


            frmLessonA.Instance.Show()
            frmLessonA.Instance.BringToFront()
            frmLessonA.Instance.WindowState = FormWindowState.Normal
        Catch exc As Exception

        End Try
    End Sub

    Sub menuTAIRUR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTAIRUR.Click
        Call sAllFlgSET(21, "R")

        Try

            frmRoomA.Instance.Show()
            frmRoomA.Instance.BringToFront()
            frmRoomA.Instance.WindowState = FormWindowState.Normal
        Catch exc As Exception

        End Try

    End Sub

    Sub menuTAIRUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTAIRUT.Click
        Call sAllFlgSET(21, "T")

        Try


            frmTeachA.Instance.Show()
            frmTeachA.Instance.BringToFront()
            frmTeachA.Instance.WindowState = FormWindowState.Normal
        Catch exc As Exception

        End Try
    End Sub

    Sub menuTeach_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTeach.Click
        ' The same teacher window as menuTAIRUT_Click, but prepared with sAllFlgSET mode 20
        ' instead of 21.
        Call sAllFlgSET(20, "T")

        Try


            frmTeachA.Instance.Show()
            frmTeachA.Instance.BringToFront()
            frmTeachA.Instance.WindowState = FormWindowState.Normal
        Catch exc As Exception

        End Try
    End Sub
    Sub menuTEXTS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTEXTS.Click


        Try

            ' GBolPrinter is set before the other windows are unloaded. PrnSet1 is then restored
            ' and placed at the top-left corner.
            GBolPrinter = True

            Call subUNLoadAllWithOutAI()

            PrnSet1.Show()
            PrnSet1.BringToFront()
            PrnSet1.WindowState = FormWindowState.Normal
            PrnSet1.Top = 0
            PrnSet1.Left = 0


        Catch exc As Exception

        End Try


    End Sub
    Sub menuTJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuTJyugyo.Click

        Try

            frmTeachJA.Instance.Show()
            frmTeachJA.Instance.BringToFront()
            frmTeachJA.Instance.WindowState = FormWindowState.Normal
        Catch exc As Exception

        End Try

    End Sub

    Sub menuUnlock_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuUnlock.Click
        ' menuUnlock and menuUnlock2 do the same thing: sAllFlgSET2(0) followed by a full repaint.
        Call sAllFlgSET2(0)
        sfrmPaintALL()
    End Sub
    Sub menuUnlock2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuUnlock2.Click
        Call sAllFlgSET2(0)
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Toggles the report view. The menu check mark and frmAutoReportFLG are kept equal, and the
    ''' automatic runs above read this check mark to decide whether to show frmAutoReport.
    ''' </summary>
    Sub menuView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuView.Click
        'added from here 1.27.0.7
        Try
            If menuView.Checked = True Then
                menuView.Checked = False
                frmAutoReportFLG = False
                frmAutoReport.Instance.Close()
            Else
                menuView.Checked = True
                frmAutoReportFLG = True
                frmAutoReport.Instance.Show()
                frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
            End If
        Catch ex As Exception
        End Try
        'added fromm here 1.27.0.7

    End Sub
    Sub menuVER_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuVER.Click
        Dim fvi As System.Diagnostics.FileVersionInfo
        ' The version shown comes from the file version resource of the running executable, as
        ' four parts joined by " . ".
        fvi = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)

        Dim iret As Integer
        iret = MessageBox.Show(Me, "現在のバージョン　V " & fvi.FileMajorPart & " . " & fvi.FileMinorPart & " . " & fvi.FileBuildPart & " . " & fvi.FilePrivatePart, _
                                    "バージョン情報", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
    Sub menuZen1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuZen1.Click

        ' menuZen1 and menuZen12 both call sAllFlgSET3(0), and menuZen2 and menuZen22 both call
        ' sAllFlgSET3(1).
        Call sAllFlgSET3(0)

        sfrmPaintALL()

    End Sub
    Sub menuZen12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuZen12.Click
        Call sAllFlgSET3(0)
        sfrmPaintALL()
    End Sub

    Sub menuZen2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuZen2.Click
        Call sAllFlgSET3(1)
        sfrmPaintALL()
    End Sub
    Sub menuZen22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menuZen22.Click
        Call sAllFlgSET3(1)
        sfrmPaintALL()
    End Sub

    '１個はずし
    Sub pop1Hazusi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Hazusi.Click

        ' Removes the selected placed period. The suggestion, teacher, class and lesson masks are
        ' checked in turn, and any hit stops with a message.
        Dim cc As Integer
        Dim rr As Integer
        Dim ll As Integer
        Dim tt As Integer
        Dim kk As Integer
        Dim JJ As Integer
        Dim dd As Integer
        Dim hh As Integer


        dd = TeMigi.sDD
        hh = TeMigi.sHH
        cc = TeMigi.sCC
        rr = TeMigi.sRR
        ll = TeMigi.sLL
        tt = TeMigi.sTT

        ' kk and JJ both take TeMigi.sJJ. JJ goes to tenaNUM below.
        kk = TeMigi.sJJ

        JJ = TeMigi.sJJ


        '//==== mask check START====2005/10/11 追加 
        '//==== そのコマが提案マスクされている場合 ====//
        If gintMASK.iNM(0, 0) = 1 And gintMASK.iNM(dd, hh) = 1 And dd > 0 And hh > 0 Then
            ' Refused only when element (0,0) of gintMASK.iNM, which acts as the on switch, is 1
            ' and the cell (dd, hh) is 1. A dd or hh of 0 is never treated as masked.
            MessageBox.Show(Me, "提案マスクが有効なため、提案できません", _
                                "マスクされています")
            Exit Sub
        End If

        '//==== 先生マスクの場合 ====//
        If gintTeachMASK > 0 And Teach(tt).optMASK > 0 Then
            ' And does not short-circuit, so Teach(tt).optMASK is read even when gintTeachMASK is
            ' 0, including Teach(0) when tt is 0.
            MessageBox.Show(Me, "先生マスクが有効なため、提案できません", _
                                "マスクされています")
            Exit Sub
        End If
        ' Entry 1 of the teacher's IntNKJH_AR for this cell supplies the number and intHOPT to
        ' fTeachMASKCheck. A True result blocks the action. Class and lesson are checked the same
        ' way below.
        If fTeachMASKCheck(InTeach2020(tt).DDHH(dd)(hh).IntNKJH_AR(1).intNum, _
                           InTeach2020(tt).DDHH(dd)(hh).IntNKJH_AR(1).intHOPT, 0) Then
            MessageBox.Show(Me, "先生マスクが有効なため、提案できません", _
                                "マスクされています")
            Exit Sub
        End If


        '//==== クラスマスクの場合 ====//
        If gintClassMASK > 0 And Class_Renamed(cc).optMASK > 0 Then
            MessageBox.Show(Me, "クラスマスクが有効なため、提案できません", _
                                "マスクされています")
            Exit Sub
        End If
        If fClassMASKCheck(InClass2020(cc).DDHH(dd)(hh).IntNKJH_AR(1).intNum, _
                           InClass2020(cc).DDHH(dd)(hh).IntNKJH_AR(1).intHOPT, 0) Then
            MessageBox.Show(Me, "クラスマスクが有効なため、提案できません", _
                                "マスクされています")
            Exit Sub
        End If

        '//==== 科目マスクの場合 ====//
        If gintLessonMASK > 0 And Lesson(ll).optMASK > 0 Then
            MessageBox.Show(Me, "科目マスクが有効なため、提案できません", _
                                "マスクされています")
            Exit Sub
        End If
        If fLessonMASKCheck(InLesson2020(ll).DDHH(dd)(hh).IntNKJH_AR(1).intNum, _
                           InLesson2020(ll).DDHH(dd)(hh).IntNKJH_AR(1).intHOPT, 0) Then
            MessageBox.Show(Me, "科目マスクが有効なため、提案できません", _
                                "マスクされています")
            Exit Sub
        End If
        '//==== mask check END 2005/10/11 追加



        'NEWSET
        If cc > 0 And (tt > 0 Or gSPFlg = 5) And (rr > 0 Or gSPFlg2 = 5) And ll > 0 Then
            ' Runs only when the class and lesson are set, and the teacher and room are either set
            ' or excused by gSPFlg or gSPFlg2 being 5. Removal uses TeachTeNaMode 1, and moving
            ' uses 2.
            TeachTeNaMode = 1
            tenaNUM = JJ
            tenaJnum = TeMigi.sjNUM
            tenaKnum = TeMigi.sKnum

            ' Walks the sLEN periods starting at sHH. For example, sHH=3 and sLEN=2 removes
            ' periods 3 and 4. An sLEN of 0 removes nothing, and an sOPT outside the listed codes
            ' does nothing.
            For kii As Integer = 1 To TeMigi.sLEN
                hh = TeMigi.sHH + kii - 1

                Select Case TeMigi.sOPT
                    Case OpeFLG通常, OpeFLG通常CK, OpeFLG通常C, OpeFLG通常K, OpeFLG通常リ, OpeFLG通常リCK, OpeFLG通常リC, OpeFLG通常リK
                        ' tt can be 0 here only through gSPFlg=5. The piece is then removed
                        ' through the class with CsjOut, and otherwise through the teacher with
                        ' TsjOut. sJSSETALL(False) follows each removed period.
                        If tt = 0 Then
                            Call CsjOut(cc, dd, hh, 1)
                        Else
                            Call TsjOut(tt, dd, hh, 1)
                        End If
                        sJSSETALL(False)
                    Case OpeFLG確定, OpeFLG確定CK, OpeFLG確定C, OpeFLG確定K, OpeFLG確定リ, OpeFLG確定リCK, OpeFLG確定リC, OpeFLG確定リK
                        ' sOPT is the same on every pass, so a confirmed period is refused on the
                        ' first pass and nothing is removed.
                        MessageBox.Show(Me, "確定授業は駒はずしできません。通常授業に変えてから作業して下さい", _
                                            "確定授業です", MessageBoxButtons.OKCancel)
                        Exit For
                End Select
            Next
            sfrmPaintALL()
        End If

    End Sub
    Sub pop1HazusiK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1HazusiK.Click
        ' Every K handler passes the plain menu item as the sender, so the shared handler runs
        ' exactly as for the plain item.
        Call pop1Hazusi_Click(pop1Hazusi, New System.EventArgs())
    End Sub
    Private Sub pop1HuriSeigen_Click(sender As Object, e As EventArgs) Handles pop1HuriSeigen.Click
        ' F_Bol_LimitDH turns on the limit dialog in pop1Huri_Click. Exceptions are swallowed, so
        ' the flag is always reset afterwards.
        F_Bol_LimitDH = True
        Try

            Call pop1Huri_Click(sender, e)
        Catch ex As Exception

        End Try
        F_Bol_LimitDH = False
    End Sub
    '１個振替

    'MODEの指定の設定

    Public Sub pop1Huri_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Huri.Click

        ' Pic1 of the list view is disabled while the handler runs and re-enabled at the end. The
        ' mask checks form one ElseIf chain with no early exit, so that re-enable is always
        ' reached except on the Cancel path below.
        If frmTenall2.Instance.Visible AndAlso frmTenall2.Instance.Pic1.Visible Then
            frmTenall2.Instance.Pic1.Enabled = False
        End If

        Dim cc As Integer
        Dim rr As Integer
        Dim ll As Integer
        Dim tt As Integer
        Dim kk As Integer
        Dim JJ As Integer
        Dim dd As Integer
        Dim hh As Integer


        dd = TeMigi.sDD
        hh = TeMigi.sHH
        cc = TeMigi.sCC
        rr = TeMigi.sRR
        ll = TeMigi.sLL
        tt = TeMigi.sTT

        kk = TeMigi.sJJ

        JJ = TeMigi.sJJ

        '//==== mask check START====2005/10/11 追加 
        '//==== そのコマが提案マスクされている場合 ====//
        If gintMASK.iNM(0, 0) = 1 And gintMASK.iNM(dd, hh) = 1 And dd > 0 And hh > 0 Then
            ' Only the suggestion and teacher masks are checked here. Class and lesson masks do
            ' not block a suggestion.
            MessageBox.Show(Me, "提案マスクが有効なため、提案できません", _
                                "マスクされています")

            '//==== 先生マスクの場合 ====//
        ElseIf gintTeachMASK > 0 And Teach(tt).optMASK > 0 Then
            MessageBox.Show(Me, "先生マスクが有効なため、提案できません", _
                                "マスクされています")
        ElseIf fTeachMASKCheck(InTeach2020(tt).DDHH(dd)(hh).IntNKJH_AR(1).intNum, _
                           InTeach2020(tt).DDHH(dd)(hh).IntNKJH_AR(1).intHOPT, 0) Then
            MessageBox.Show(Me, "先生マスクが有効なため、提案できません", _
                                "マスクされています")

            '//==== mask check END 2005/10/11 追加

        Else
            'NEWSET
            If cc > 0 And (tt > 0 Or gSPFlg = 5) And (rr > 0 Or gSPFlg2 = 5) And ll > 0 Then
                TeachTeNaMode = 1
                tenaNUM = JJ
                tenaJnum = TeMigi.sjNUM
                tenaKnum = TeMigi.sKnum

                ' The limit dialog appears only when this handler is reached through a Seigen
                ' item, which sets F_Bol_LimitDH, and F_Int_LimitAlwaysViewUI is above 0. Cancel
                ' ends the action.
                If F_Bol_LimitDH Then
                    If F_Int_LimitAlwaysViewUI > 0 Then
                        '上限ダイアログがあり。
                        If FrmRemoveFromThisDH.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                            ' This returns early, so Pic1 is re-enabled here directly, without the
                            ' visibility test used at the end.
                            frmTenall2.Instance.Pic1.Enabled = True
                            Exit Sub
                        End If
                    End If
                End If

                Select Case TeMigi.sOPT
                    Case OpeFLG通常, OpeFLG通常CK, OpeFLG通常C, OpeFLG通常K, OpeFLG通常リ, OpeFLG通常リCK, OpeFLG通常リC, OpeFLG通常リK

                        '=====見えないフィールドに入れてTeian函数にわたす add 20060403
                        TenaSJ = TeMigi.sSJ
                        tenaLen = TeMigi.sLEN
                        TenaDD = TeMigi.sDD
                        TenaHH = TeMigi.sHH

                        ' Show(Me) is modeless, so this handler goes on and re-enables Pic1 while
                        ' frmTEIAN stays open with the Tena values.
                        frmTEIAN.Instance.Show(Me)

                    Case OpeFLG確定, OpeFLG確定CK, OpeFLG確定C, OpeFLG確定K, OpeFLG確定リ, OpeFLG確定リCK, OpeFLG確定リC, OpeFLG確定リK
                        MessageBox.Show(Me, "確定授業は提案できません。通常授業に変えてから作業して下さい", _
                                            "確定授業です", MessageBoxButtons.OKCancel)
                End Select
            End If
        End If


        If frmTenall2.Instance.Visible AndAlso frmTenall2.Instance.Pic1.Visible Then
            frmTenall2.Instance.Pic1.Enabled = True
        End If
    End Sub

    Private Sub pop1HuriSeigenK_Click(sender As Object, e As EventArgs) Handles pop1HuriSeigenK.Click
        Call pop1HuriSeigen_Click(pop1HuriSeigenK, New System.EventArgs())
    End Sub

    '１個振替
    Sub pop1HuriK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1HuriK.Click
        Call pop1Huri_Click(pop1Huri, New System.EventArgs())
    End Sub

    '１個移動
    Sub pop1ido_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1ido.Click
        Dim cc As Integer
        Dim rr As Integer
        Dim ll As Integer
        Dim tt As Integer
        Dim kk As Integer
        Dim JJ As Integer
        Dim dd As Integer
        Dim hh As Integer


        dd = TeMigi.sDD
        hh = TeMigi.sHH
        cc = TeMigi.sCC
        rr = TeMigi.sRR
        ll = TeMigi.sLL
        tt = TeMigi.sTT

        kk = TeMigi.sJJ

        JJ = TeMigi.sJJ

        '//==== mask check START====2005/10/11 追加 
        '//==== そのコマが提案マスクされている場合 ====//
        If gintMASK.iNM(0, 0) = 1 And gintMASK.iNM(dd, hh) = 1 And dd > 0 And hh > 0 Then
            MessageBox.Show(Me, "提案マスクが有効なため、提案できません", _
                                "マスクされています")
            Exit Sub
        End If

        '//==== 先生マスクの場合 ====//
        If gintTeachMASK > 0 And Teach(tt).optMASK > 0 Then
            MessageBox.Show(Me, "先生マスクが有効なため、提案できません", _
                                "マスクされています")
            Exit Sub
        End If
        If fTeachMASKCheck(InTeach2020(tt).DDHH(dd)(hh).IntNKJH_AR(1).intNum, _
                           InTeach2020(tt).DDHH(dd)(hh).IntNKJH_AR(1).intHOPT, 0) Then
            MessageBox.Show(Me, "先生マスクが有効なため、提案できません", _
                                "マスクされています")
            Exit Sub
        End If

        '//==== mask check END 2005/10/11 追加

        'NEWSET
        If cc > 0 And (tt > 0 Or gSPFlg = 5) And (rr > 0 Or gSPFlg2 = 5) And ll > 0 Then
            ' Moving uses the same Tena handoff as pop1Huri_Click but with TeachTeNaMode 2. A mask
            ' hit ends the handler at once, and Pic1 is never disabled.
            TeachTeNaMode = 2
            tenaNUM = JJ
            tenaJnum = TeMigi.sjNUM
            tenaKnum = TeMigi.sKnum

            Select Case TeMigi.sOPT
                Case OpeFLG通常, OpeFLG通常CK, OpeFLG通常C, OpeFLG通常K, OpeFLG通常リ, OpeFLG通常リCK, OpeFLG通常リC, OpeFLG通常リK

                    '=====見えないフィールドに入れてTeian函数にわたす     add 20060403
                    TenaSJ = TeMigi.sSJ
                    tenaLen = TeMigi.sLEN
                    TenaDD = TeMigi.sDD
                    TenaHH = TeMigi.sHH

                    frmTEIAN.Instance.Show(Me)

                Case OpeFLG確定, OpeFLG確定CK, OpeFLG確定C, OpeFLG確定K, OpeFLG確定リ, OpeFLG確定リCK, OpeFLG確定リC, OpeFLG確定リK
                    MessageBox.Show(Me, "確定授業は提案できません。通常授業に変えてから作業して下さい", _
                                        "確定授業です", MessageBoxButtons.OKCancel)
            End Select
            ' This repaint runs right after frmTEIAN is shown modelessly, before the user acts in
            ' it.
            sfrmPaintALL()
        End If


    End Sub
    Sub pop1idoK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1idoK.Click
        Call pop1ido_Click(pop1ido, New System.EventArgs())
    End Sub


    '  MODEの指定のばらし
    Sub pop1Jisyu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Jisyu.Click

        ' The whole selection, including JNO, sOPT and the place in the grid, is copied into the
        ' Jisyu fields before the modal frmJiTeachSEL opens, since that form takes its input from
        ' these fields.
        JisyuTT = TeMigi.sTT
        JisyuCC = TeMigi.sCC
        JisyuLL = TeMigi.sLL
        JisyuRR = TeMigi.sRR
        JisyuSJ = TeMigi.sSJ

        JisyuJNO = TeMigi.JNO
        JisyuJJ = TeMigi.sJJ
        JisyuJnum = TeMigi.sjNUM
        JisyuKnum = TeMigi.sKnum
        JisyuHOPT = TeMigi.sOPT
        JisyuHH = TeMigi.sHH
        JisyuDD = TeMigi.sDD
        frmJiTeachSEL.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' sSJ picks the editor: 1 opens frmJyugyo and 2 opens frmSJyugyo. Any other value does
    ''' nothing.
    ''' </summary>
    Sub pop1Jyugyou_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Jyugyou.Click
        '1==============================================================
        '------------ ここから通常授業入力 ----------------------------        

        If TeMigi.sSJ = 1 Then


            frmJyugyo.Instance.Show()
            frmJyugyo.Instance.BringToFront()
            ' DoEvents lets the form finish loading and drawing before its grid is scrolled and
            ' selected.
            Application.DoEvents()

            ' sJJ is used directly as the grid row index, so it is only used within 1 to
            ' gintJyugyo.
            If TeMigi.sJJ > 0 And TeMigi.sJJ <= gintJyugyo Then


                ' The grid is scrolled only when it has displayed rows.
                If frmJyugyo.Instance.grdJyu.DisplayedRowCount(True) > 0 Then
                    frmJyugyo.Instance.grdJyu.FirstDisplayedScrollingRowIndex = TeMigi.sJJ
                End If

                frmJyugyo.Instance.grdJyu.ClearSelection()
                ' Column 6 is selected and then cleared, and the cell at column sKnum+6 is
                ' selected; for example, sKnum=2 selects column 8. The repaint comes last so
                ' ClearSelection cannot undo its work.
                frmJyugyo.Instance.grdJyu.Item(6, TeMigi.sJJ).Selected = True
                frmJyugyo.Instance.grdJyu.ClearSelection()
                frmJyugyo.Instance.grdJyu.Item(TeMigi.sKnum + 6, TeMigi.sJJ).Selected = True

                '1.26.1.3 20240810 複数クラス選択時に、最後の要素が選択されないケース対応 ClearSelectionで全消しをしているのでここが処理されないためPaint直後にしてみる
                Call frmJyugyo.Instance.frmJyugyo_Paint((frmJyugyo.Instance), True)

            End If


            '------------ ここから専科授業クラス指定 ------------------------
        ElseIf TeMigi.sSJ = 2 Then

            frmSJyugyo.Show()
            frmSJyugyo.BringToFront()
            Application.DoEvents()

            If TeMigi.sJJ > 0 And TeMigi.sJJ <= gintSJyugyo Then

                ' sJJ is used as the combo index and is accepted only within 1 to gintSJyugyo.
                frmSJyugyo.ComboS.SelectedIndex = TeMigi.sJJ 'add 2004/02/11

            End If

        End If
        '------------ ここまで専科授業入力 ----------------------------


    End Sub

    Sub pop1JyugyouK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1JyugyouK.Click
        Call pop1Jyugyou_Click(pop1Jyugyou, New System.EventArgs())
    End Sub


    Sub pop1Kakikae_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pop1Kakikae.Click
        ' These checks read TeDDS, not TeMigi. The dialog opens only when teacher, lesson, class
        ' and room are all nonzero. pop2Kakikae below does the same.
        If TeDDS.sTT = 0 Or TeDDS.sLL = 0 Or TeDDS.sCC = 0 Or TeDDS.sRR = 0 Then Exit Sub
        frmKMKakikae.ShowDialog(Me)

        sfrmPaintALL()



    End Sub

    Private Sub pop2Kakikae_Click(sender As Object, e As EventArgs) Handles pop2Kakikae.Click
        If TeDDS.sTT = 0 Or TeDDS.sLL = 0 Or TeDDS.sCC = 0 Or TeDDS.sRR = 0 Then Exit Sub
        frmKMKakikae.ShowDialog(Me)

        sfrmPaintALL()
    End Sub
End Class
