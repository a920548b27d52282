' Drives the timetable-building runs from the menu. fSakusei builds a timetable in phases, fTuduki
' resumes building on the current state, and fCheckSJ only checks the registered lessons. Each run
' opens the frmMsg status window and the fmLOG log window and reports progress through their
' texts. They share module-level state: the teacher, class and lesson masks, gintMASK.iNM,
' gintCHUDAN (abort), gintSIKO (quality level), gintNOKORI (remaining pieces) and the TeNA arrays.
' Every exit path of fSakusei and fTuduki after the masks are saved must put them back and reset
' GInt_DoNotShowRedYellow.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module AIgogo

    ''' <summary>
    ''' Returns -1 when the time limit is 0 or, at the end, when the timer is still running and
    ''' pieces remain; -2 when the check step returns 2 or is aborted; -3 when aborted before
    ''' placement; 0 for sakuseiFLG 1; otherwise a remaining-piece count. Flag 2 stops after
    ''' elective placement, flags 3 and 4 stop after linked-piece placement, and other values run
    ''' the full sequence.
    ''' </summary>
    Function fSakusei(ByVal sakuseiFLG As Integer) As Integer
        'sakuseiFLG = 1 通常の作成(教科指定、普通の連駒、)
        'sakuseiFLG = 2 全クラス同時に割り当て（教科指定、普通の連駒、）
        'sakuseiFLG = 3 スーパー連駒
        'sakuseiFLG = 4 自動割当て現在は全クラス同時だけ

        Dim wkNOKORI As Integer
        Dim wkNOKORI2 As Integer
        Dim intLOOP As Integer
        Dim intLOOP2 As Integer
        Dim intLOOPR As Integer
        Dim intLOOP2R As Integer
        Dim intFLGSAVE As Integer
        Dim intFLGSAVE2 As Integer
        Dim intFLGSAVE3 As Integer
        Dim intENDFLG As Integer
        Dim intShukken As Integer
        Dim wkMASK As Integer
        Dim wkMASK3 As Integer
        Dim wkMASK4 As Integer
        Dim intAUTO As Integer
        Dim bolOptViewSendo As Boolean

        GBolLearning = False
        ' Read once at the start, so a change to the View menu during the run has no effect; it
        ' decides whether frmAutoReport is shown on exit.
        bolOptViewSendo = mdi2020.Instance.menuView.Checked

        ' Set to 3 only while it is already positive; each exit sets it back to 1, so a value of 0
        ' stays 0 throughout.
        If GInt_DoNotShowRedYellow > 0 Then
            GInt_DoNotShowRedYellow = 3
        End If

        ' The three masks are saved before they may be cleared, and every later exit writes these
        ' copies back.
        wkMASK3 = gintTeachMASK
        wkMASK4 = gintClassMASK
        wkMASK = gintLessonMASK


        ' Masks are cleared only when gintSMASK is 0; otherwise placement runs with the masks in
        ' force.
        If gintSMASK = 0 Then
            gintTeachMASK = 0 '禁止マスクを外す
            gintClassMASK = 0 '禁止マスクを外す
            gintLessonMASK = 0 '禁止マスクを外す
            '通常マスク
            gintMASK.iNM(0, 0) = 0
        End If


        gintKamokuLL = 0 '今回の作成では連駒は未選択

        iCHUDAN = 3 '指定なし

        '全クラス割り当てフラグがオンの時は自動時数を設定する
        intAUTO = 1
        intENDFLG = 0
        intFLGSAVE = 1
        wkNOKORI = 1

        If sakuseiFLG = 1 Then
            ' A limit of 0 or below becomes 300, so for sakuseiFLG 1 gintLIMIT is never 0 at the
            ' next check.
            If gintSEIGEN <= 0 Then gintSEIGEN = 300
            gintLIMIT = gintSEIGEN '制限時間
            gintUpdateFlg = 1

        Else
            '詳細設定
            frmCName.Instance.ShowDialog(mdi2020.Instance)
        End If

        ' Reached with 0 only on the dialog path, where frmCName may leave gintLIMIT at 0; nothing
        ' has been changed yet apart from the masks, which are restored here.
        If gintLIMIT = 0 Then
            '制限時間が「LIMITLESS」設定時
            fSakusei = -1
            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)

            gintTeachMASK = wkMASK3 '教諭禁止マスクを戻す
            gintClassMASK = wkMASK4 '学年禁止マスクを戻す
            gintLessonMASK = wkMASK '駒コマ禁止マスクを戻す
            If GInt_DoNotShowRedYellow > 0 Then
                GInt_DoNotShowRedYellow = 1
            End If
            Exit Function

        End If

        gintTeianCNT2 = 0
        wkTeianCNT = 0
        gintDAME = 1 '授業の評価をしなおす
        gintCHUDAN = 0
        mdi2020.Instance.MainMenu1.Enabled = False

        'メッセージウインドウを開く
        frmMsg.Instance.Show()

        'ログウインドウを開く
        fmLOG.Instance.Show()

        fmLOG.Instance.WindowState = FormWindowState.Normal
        ' The log window is placed the message window's height plus 100 below the top; fTuduki
        ' uses the message window's Bottom plus 6 instead.
        fmLOG.Instance.Top = frmMsg.Instance.Height + 100

        'ウインドウを一番手前に
        frmMsg.Instance.Text = "時間割作成"

        fmLOG.Instance.Text = "時間割作成処理のログ"


        frmMsg.Instance.lblMessage.Text = "時間割の作成を始めました（準備中）"
        fmLOG.Instance.Text1.Text = "時間割の作成を始めました" & vbCrLf

        frmMsg.Instance.comCHUDAN.Visible = True '中断ボタンを表示する

        fmLOG.Instance.BringToFront()
        frmMsg.Instance.BringToFront()

        '一括チェック
        frmMsg.Instance.lblMessage.Text = "授業のチェックと評価をしています"
        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業のチェックと評価をしています" & vbCrLf

        Dim wkValErta As Integer
        Dim repSRT As Boolean
        repSRT = True
        ' A result of 2 ends the run with -2, as does an abort raised during the check.
        wkValErta = fChkSRT(repSRT)

        If wkValErta = 2 Or gintCHUDAN > 0 Then
            fSakusei = -2
            '中断した
            frmMsg.Instance.Timer2.Enabled = False
            frmMsg.Instance.Close()

            gintCHUDAN = 0

            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)

            gintTeachMASK = wkMASK3 '教諭禁止マスクを戻す
            gintClassMASK = wkMASK4 '学年禁止マスクを戻す
            gintLessonMASK = wkMASK '駒コマ禁止マスクを戻す
            If GInt_DoNotShowRedYellow > 0 Then
                GInt_DoNotShowRedYellow = 1
            End If

            Exit Function
        End If
        '先生重複チェック
        If gintSINTYOK > 0 Then
            frmTenall2.Instance.Show()
            ' gintSINTYOK 1 selects Option1(1); any other positive value selects Option1(0).
            If gintSINTYOK = 1 Then
                frmTenall2.Instance.Option1(1).Checked = True
            Else
                frmTenall2.Instance.Option1(0).Checked = True
            End If
            frmTenall2.Instance.Timer1.Enabled = True
        End If
        fmLOG.Instance.BringToFront()
        frmMsg.Instance.BringToFront()
        '一度授業マスを外す
        komaCHK.sAllFlgSET(21, "")

        ' Mode 4 keeps the pieces already placed; every other mode removes all placed lessons
        ' first.
        If Not sakuseiFLG = 4 Then
            frmMsg.Instance.lblMessage.Text = "駒を外して駒入れの準備をしています"
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "駒を外して駒入れの準備をしています" & vbCrLf
            '授業を外す
            sJSoutALL()
        End If


        'スタックをクリア
        StackClear()
        komaCHK.fiLCCheck()
        komaCHK.fiLTCCheck()

        '授業禁止マスクをはずす
        sJSSETALL(False)
        ' Mode 1 closes the status window and returns 0 after the preparation steps; no placement
        ' runs in this function for that mode.
        If sakuseiFLG = 1 Then
            '通常の作成処理
            'メッセージウインドウを閉じる
            frmMsg.Instance.Timer2.Enabled = False
            frmMsg.Instance.Close()

            gintCHUDAN = 0

            fSakusei = 0 '意味は駒用合った授業の数（残っていない場合は0だけど）

            If bolOptViewSendo Then
                frmAutoReport.Instance.Show()
            End If

            '2001/05/19 change start----------------------------------------
            TeNaDIM = 0 '数字でなく配列の要素番号　ゼロにしておく
            Array.Clear(TeNA, 0, TeNA.Length()) '手なおし処理の配列を初期化
            '2001/05/19 change end------------------------------------------

            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)

            gintTeachMASK = wkMASK3 '教諭禁止マスクを戻す
            gintClassMASK = wkMASK4 '学年禁止マスクを戻す
            gintLessonMASK = wkMASK '駒コマ禁止マスクを戻す
            If GInt_DoNotShowRedYellow > 0 Then
                GInt_DoNotShowRedYellow = 1
            End If

            Exit Function
            '戻り
        End If

        ' The error counts are drawn into picBox's image; the Graphics object is created from that
        ' image, so picBox.Image must already exist.
        If errJUGYO > 0 Or errSJUGYO > 0 Then
            ClsP(frmMsg.Instance.picBox)
            Dim wkSTR As String
            wkSTR = "基本授業エラー：" & errJUGYO & " 件、選択授業エラー" & errSJUGYO & " 件"
            Dim frmGR As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(frmMsg.Instance.picBox.Image)
            GRPDrawstring(wkSTR, frmGR, frmMsg.Instance.picBox.Font, frmMsg.Instance.picBox.ForeColor, 0, 0)
            frmGR.Dispose()

            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "基本授業エラー：" & errJUGYO & " 件、選択授業エラー" & errSJUGYO & " 件" & vbCrLf
        End If

        ' An abort during preparation ends with -3 before any timers are started.
        If gintCHUDAN > 0 Then
            fSakusei = -3 'Gogo中に中断ボタンが押された
            '中断した
            frmMsg.Instance.Timer2.Enabled = False
            frmMsg.Instance.Close()

            gintCHUDAN = 0

            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)

            gintTeachMASK = wkMASK3 '教諭禁止マスクを戻す
            gintClassMASK = wkMASK4 '学年禁止マスクを戻す
            gintLessonMASK = wkMASK '駒コマ禁止マスクを戻す
            If GInt_DoNotShowRedYellow > 0 Then
                GInt_DoNotShowRedYellow = 1
            End If

            Exit Function
        End If

        frmMsg.Instance.Timer2.Interval = 1000
        frmMsg.Instance.Timer1.Interval = 2000
        ' gintLIMIT is reloaded from gintSEIGEN here, so the limit for the placement phases is the
        ' configured one and not what the dialog left.
        gintLIMIT = gintSEIGEN '制限時間


        frmMsg.Instance.Timer2.Enabled = True
        frmMsg.Instance.Timer1.Enabled = True
        frmMsg.Instance.picBox.Visible = True

        If gintCHUDAN = 0 Then
            frmMsg.Instance.lblMessage.Text = "選択授業の駒入れ中です"
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbCrLf & "選択授業の駒入れ中です" & vbCrLf
        End If

        '選択授業を配置
        intFLGSAVE = 0
        ' gintSIKO is saved, raised for one elective pass and restored two lines later, so later
        ' phases start from the user's level.
        intFLGSAVE2 = Define.gintSIKO
        '質調整を最高にしておく
        Define.gintSIKO = 2
        intFLGSAVE = fSenDO2020(0, False, 0.1)

        fSenDO(0) '質調整をもとに戻す
        Define.gintSIKO = intFLGSAVE2

        ' The argument-2 call runs only when an argument-0 call still reports pieces and no abort
        ' is set; its result feeds the repeat loop below.
        If fSenDO2020(0, False, 0.1) > 0 Then
            Define.iCHUDAN = 2
            '連続して選択授業を入れる場合
            If fSenDO2020(2, False, 0.1) > 0 And gintCHUDAN = 0 Then
                intFLGSAVE = fSenDO2020(1, False, 0.1)
                If intFLGSAVE > 0 Then
                    intFLGSAVE = fSenDO2020(2, False, 0.1)
                    fSenDO(2)
                End If
            End If
        End If

        If intFLGSAVE > 0 Then
            ' Seeding wkNOKORI2 with count+1 and intFLGSAVE with 0 makes the two differ, so the
            ' loop body always runs at least once.
            wkNOKORI2 = intFLGSAVE + 1
            gintGOGOflg = 1
            intFLGSAVE = 0
            Do Until intFLGSAVE = wkNOKORI2 Or gintCHUDAN <> 0
                ' The loop stops when a pass leaves the same count as the previous one: remaining
                ' 5 then 3 continues, 3 then 3 stops.
                wkNOKORI2 = intFLGSAVE '前の残り数に等しければ繰り返し終わり
                intFLGSAVE = fSenDO2020(2, False, 0.1)
                fSenDO(3)
                If sakuseiFLG = 4 Then
                    fSenDO(1)
                    '全クラス自動時、ＧｏＧｏで繰り返す
                    intFLGSAVE = fSenDO2020(1, False, 0.1)
                    ' In mode 4 the saved quality level, when above 4, is added to the previous
                    ' count so that it differs from the new one and the loop runs again while
                    ' pieces remain.
                    If intFLGSAVE > 0 And intFLGSAVE2 > 4 Then wkNOKORI2 = wkNOKORI2 + intFLGSAVE2
                End If
            Loop
            intFLGSAVE = fSenDO2020(0, False, 0.1)

            gintGOGOflg = 0
        End If

        If intFLGSAVE > 0 Then
            frmMsg.Instance.lblMessage.Text = "選択授業に残り駒があります"
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbCrLf & _
                                    "選択授業に残り駒が、" & CStr(intFLGSAVE) & "駒あります" & vbCrLf
        End If

        ' Mode 2 returns the remaining elective count; if aborted it falls through to the
        ' linked-piece phase.
        If sakuseiFLG = 2 And gintCHUDAN = 0 Then
            'メッセージウインドウを閉じる
            frmMsg.Instance.Timer2.Enabled = False
            frmMsg.Instance.Close()

            gintCHUDAN = 0

            fSakusei = intFLGSAVE

            If bolOptViewSendo Then
                frmAutoReport.Instance.Show()
            End If
            '2001/05/19 change start----------------------------------------
            TeNaDIM = 0 '数字でなく配列の要素番号　ゼロにしておく
            Array.Clear(TeNA, 0, TeNA.Length()) '手なおし処理の配列を初期化
            '2001/05/19 change end------------------------------------------

            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)

            gintTeachMASK = wkMASK3 '教諭禁止マスクを戻す
            gintClassMASK = wkMASK4 '学年禁止マスクを戻す
            gintLessonMASK = wkMASK '駒コマ禁止マスクを戻す
            If GInt_DoNotShowRedYellow > 0 Then
                GInt_DoNotShowRedYellow = 1
            End If

            Exit Function
            '戻り
        End If

        If gintCHUDAN = 0 Then
            frmMsg.Instance.lblMessage.Text = "基本授業(連駒）の駒入れ中です"
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "基本授業(連駒）の駒入れ中です" & vbCrLf
        End If

        '基本授業を配置---------------------------------------------------------
        intFLGSAVE2 = Define.gintSIKO
        '質調整を最高にしておく
        Define.gintSIKO = 3
        ' The first linked-piece pass runs at quality level 3; the level is restored before the
        ' two follow-up passes.
        wkNOKORI = fJYURGo(0)

        Define.gintSIKO = intFLGSAVE2
        wkNOKORI = fJYURGo(0) 'この段階で再評価
        wkNOKORI = fJYURGo(2) 'この段階で残をする

        'ちまちまとやって、大きい連駒が残らないようにする
        If gintSEIGEN < 5 Then
            fSakusei = -5
            Do Until (intFLGSAVE = 0 And wkNOKORI = 0) Or gintCHUDAN <> 0
                intFLGSAVE = fSenDO2020(0, False, 0.1)
                wkNOKORI = fJYURGo(0)
            Loop
        End If

        ' One more elective pass runs with gintGOGOflg set to 1, and the flag is cleared right
        ' after.
        If intFLGSAVE > 0 Then
            gintGOGOflg = 1
            intFLGSAVE = fSenDO2020(0, False, 0.1)
            gintGOGOflg = 0
        End If

        If wkNOKORI > 0 Then
            wkNOKORI = fJYURGo(0)
        End If
        If wkNOKORI > 0 Then
            frmMsg.Instance.lblMessage.Text = "基本授業(連駒）に残り駒があります"
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbCrLf & _
                                    "基本授業(連駒）に残り駒が、" & CStr(wkNOKORI) & "駒あります" & vbCrLf
        End If

        ' Mode 3 returns here even after an abort, mode 4 only when not aborted; the result is
        ' remaining electives plus remaining linked pieces.
        If sakuseiFLG = 3 Or (sakuseiFLG = 4 And gintCHUDAN = 0) Then
            'メッセージウインドウを閉じる
            frmMsg.Instance.Timer2.Enabled = False
            frmMsg.Instance.Close()
            gintCHUDAN = 0

            fSakusei = intFLGSAVE + wkNOKORI

            If bolOptViewSendo Then
                frmAutoReport.Instance.Show()
            End If
            '2001/05/19 change start----------------------------------------
            TeNaDIM = 0 '数字でなく配列の要素番号　ゼロにしておく
            Array.Clear(TeNA, 0, TeNA.Length()) '手なおし処理の配列を初期化
            '2001/05/19 change end------------------------------------------

            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)

            gintTeachMASK = wkMASK3 '教諭禁止マスクを戻す
            gintClassMASK = wkMASK4 '学年禁止マスクを戻す
            gintLessonMASK = wkMASK '駒コマ禁止マスクを戻す
            If GInt_DoNotShowRedYellow > 0 Then
                GInt_DoNotShowRedYellow = 1
            End If

            Exit Function
            '戻り
        End If

        If gintCHUDAN = 0 Then
            frmMsg.Instance.lblMessage.Text = "基本授業の駒入れ中です"
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "基本授業の駒入れ中です" & vbCrLf
        End If

        intFLGSAVE2 = Define.gintSIKO
        '質調整を最高にしておく
        Define.gintSIKO = 3
        ' Starts at level 3, retries at level 4 when more than 10 pieces remain and at level 6
        ' when more than 6 remain; with 12 left both retries run if the first retry still leaves
        ' more than 6.
        wkNOKORI2 = fJYUGo(0)

        sJSSETALL(False)

        If wkNOKORI2 > 10 Then
            Define.gintSIKO = 4
            wkNOKORI2 = fJYUGo(2)
        End If
        If wkNOKORI2 > 6 Then
            Define.gintSIKO = 6
            wkNOKORI2 = fJYUGo(2)
        End If
        Define.gintSIKO = intFLGSAVE2

        sJSSETALL(False)

        fJYUDO(0)
        If fJYUGo(0) > 0 And gintCHUDAN = 0 Then
            frmMsg.Instance.lblMessage.Text = "基本授業の駒入れ中です"
            ' The extra retry runs only when the limit is above 60 and both argument-0 and
            ' argument-1 calls report remaining pieces.
            If fJYUGo(1) > 0 And gintCHUDAN = 0 And gintLIMIT > 60 Then
                '残り駒がある場合
                frmMsg.Instance.lblMessage.Text = "基本授業の駒入れ中です"
                fJYUDO(3)
                wkNOKORI2 = fJYUGo(2)
            End If
        End If

        If wkNOKORI2 > 0 Then
            gintGOGOflg = 1
            intFLGSAVE = fJYUGo(0)
            gintGOGOflg = 0
        End If


        If gintCHUDAN = 0 Then
            frmMsg.Instance.lblMessage.Text = "駒の再評価と残り駒の再試行を繰り返しています"
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "駒の再評価と残り駒の再試行を繰り返しています" & vbCrLf
        End If

        intFLGSAVE = fSenDO(3)

        'この先授業が多い場合、制限時間が5分以上の場合は、質調整を段階的に下げてトライ
        '質調整
        Do Until Not gintCHUDAN = 0 Or intENDFLG > 0
            fSenDO2020(3, True, 0.1)
            intFLGSAVE = fSenDO(3)

            Define.gintSIKO = 4 '質調整がすこしでも取れているか？
            wkNOKORI2 = fJYUGo(0)

            ' CInt(True) is -1 in VB, so each test that holds adds 1: a saved level of 9 passes
            ' the >6 and >8 tests and gives 4+1+1 = 6; a level of 17 gives 8.
            Define.gintSIKO = 4 - CInt(intFLGSAVE2 > 6) - _
                             CInt(intFLGSAVE2 > 8) - _
                             CInt(intFLGSAVE2 > 10) - _
                             CInt(intFLGSAVE2 > 16)

            fJYUDO2020(2, True, 0.1)
            wkNOKORI = fJYUDO(2)
            Define.gintSIKO = intFLGSAVE2
            If wkNOKORI > 0 Then
                wkNOKORI = fJYUDO(2)
            End If
            If intFLGSAVE = 0 And wkNOKORI = 0 And NOKORI(0).intNum = 0 Then
                intENDFLG = 1
            End If
            ' Processes pending window messages each pass so the forms stay responsive while this
            ' loop runs.
            System.Windows.Forms.Application.DoEvents()
        Loop

        If intFLGSAVE > 0 Then
            intFLGSAVE = fSenDO2020(0, False, 0.1)
        End If
        If wkNOKORI > 0 Then intFLGSAVE = fJYURGo(0)
        If wkNOKORI2 > 0 Then wkNOKORI2 = fJYUGo(0)

        ' gTimeUp becomes 1 when Timer2 has been disabled by the time placement ends.
        If frmMsg.Instance.Timer2.Enabled = False Then
            gTimeUp = 1
        Else
            gTimeUp = 0
        End If

        'メッセージウインドウを閉じる
        frmMsg.Instance.Timer2.Enabled = False
        frmMsg.Instance.Close()

        ' The result starts as the module-wide remaining count gintNOKORI, not any of the local
        ' counts.
        fSakusei = gintNOKORI

        If gintNOKORI > 0 Then
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbCrLf & _
                                    "残り駒が、" & CStr(gintNOKORI) & "駒あります" & vbCrLf
        End If

        ' And binds tighter than Or, so this reads (gTimeUp = 0 And wkNOKORI2 = 0) Or fSakusei =
        ' 0; with gTimeUp 0, wkNOKORI2 3 and 4 pieces left the result becomes -1.
        If gTimeUp = 0 And wkNOKORI2 = 0 Or fSakusei = 0 Then
            '両駒配置し終えた
            fSakusei = 0
        ElseIf gTimeUp = 0 Then
            '時間がかかりすぎ
            fSakusei = -1
        ElseIf gintCHUDAN > 0 Then
        End If

        ' gintMASK.iNM(0, 0) is copied from iNM(0, 1) even when gintSMASK kept it from being
        ' cleared.
        gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
        gintTeachMASK = wkMASK3 '教諭禁止マスクを戻す
        gintClassMASK = wkMASK4 '学年禁止マスクを戻す
        gintLessonMASK = wkMASK '駒コマ禁止マスクを戻す

        If bolOptViewSendo Then
            frmAutoReport.Instance.Show()
        End If
        If GInt_DoNotShowRedYellow > 0 Then
            GInt_DoNotShowRedYellow = 1
        End If

        '2001/05/19 change start----------------------------------------
        TeNaDIM = 0 '数字でなく配列の要素番号　ゼロにしておく
        Array.Clear(TeNA, 0, TeNA.Length()) '手なおし処理の配列を初期化
        '2001/05/19 change end------------------------------------------

    End Function


    ''' <summary>
    ''' Runs only the lesson checks with gintCheckCHK set to 1, logging each stage; a check result
    ''' of 99 closes the status window and returns at once.
    ''' </summary>
    Function fCheckSJ() As Integer

        Dim wkValErta As Integer
        Dim intRET As Integer

        Dim bolOptViewSendo As Boolean

        bolOptViewSendo = mdi2020.Instance.menuView.Checked

        gintCheckCHK = 1 '授業のチェックモード

        'メッセージウインドウを開く
        frmMsg.Instance.Show()

        'ログウインドウを開く
        fmLOG.Instance.Show()

        fmLOG.Instance.WindowState = FormWindowState.Normal
        fmLOG.Instance.Top = frmMsg.Instance.Height + 100

        'ウインドウを一番手前に
        frmMsg.Instance.Text = "授業のチェック"

        fmLOG.Instance.Text = "授業のチェックメッセージ"

        frmMsg.Instance.lblMessage.Text = "登録済み授業のチェックを始めました"
        fmLOG.Instance.Text1.Text = "登録済み授業のチェックを始めました" & vbCrLf

        frmMsg.Instance.comCHUDAN.Visible = True '中断ボタンを表示する

        fmLOG.Instance.BringToFront()
        frmMsg.Instance.BringToFront()


        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業のチェックをしています" & vbCrLf


        intRET = fChkART() '授業のチェックをして

        If intRET = 99 Then
            'メッセージウインドウを閉じる
            frmMsg.Instance.Timer2.Enabled = False
            frmMsg.Instance.Close()
            Exit Function
        End If

        ' The check is called again, and the log notes that no over-full class or teacher was
        ' found only when this second call returns 0.
        If fChkART() = 0 Then
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & _
            "登録済み授業が多すぎるクラスや先生は見つかりませんでした" & vbCrLf & _
            "引き続き詳細なチェックを行います" & vbCrLf
        End If

        komaCHK.fiLCCheck()
        komaCHK.fiLTCCheck()

        gintCheckCHK = 0

        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業のチェックを終了しました" & vbCrLf

        ' Unlike the other two functions, this tests Timer2.Interval for 0 rather than whether
        ' Timer2 is enabled.
        If frmMsg.Instance.Timer2.Interval = 0 Then
            gTimeUp = 1
        Else
            gTimeUp = 0
        End If

        'メッセージウインドウを閉じる
        frmMsg.Instance.Timer2.Enabled = False
        frmMsg.Instance.Close()

    End Function

    ''' <summary>
    ''' KamokuFLG above 0 first asks for a subject through frmMLessonSEL; returns -1 when the dialog
    ''' is cancelled with no time limit or no subject is chosen, -10 when nothing is left to place,
    ''' and otherwise follows the same remaining-count and timing rules as fSakusei.
    ''' </summary>
    Function fTuduki(ByVal KamokuFLG As Integer) As Integer
        '作成を続ける
        'KamokuFLG = 0 全教科（連駒すべて）
        '          = 1 教科指定ダイアログ表示

        Dim intRET As Integer
        Dim wkNOKORI As Integer
        Dim intLOOP As Integer
        Dim intLOOPR As Integer 'クラスの初期化用
        Dim intLOOP4 As Integer 'クラスの初期化用
        Dim intLOOP2 As Integer '先生の初期化用
        Dim intENDFLG As Integer
        Dim intENDFLG2 As Integer
        Dim intENDFLG3 As Integer
        Dim intMODE As Integer
        Dim bolOptViewSendo As Boolean
        Dim wkMASK As Integer
        Dim wkMASK3 As Integer
        Dim wkMASK4 As Integer

        If GInt_DoNotShowRedYellow > 0 Then
            GInt_DoNotShowRedYellow = 3
        End If

        bolOptViewSendo = mdi2020.Instance.menuView.Checked

        '詳細設定
        If frmCName.Instance.ShowDialog(mdi2020.Instance) = Windows.Forms.DialogResult.Cancel Then
            frmTenall2.Instance.TimerP = False
            If gintLIMIT = 0 Then
                '制限時間が「LIMITLESS」設定時
                fTuduki = -1
                If GInt_DoNotShowRedYellow > 0 Then
                    GInt_DoNotShowRedYellow = 1
                End If
                Exit Function
            End If
        End If

        gintTeianCNT2 = 0
        wkTeianCNT = 0

        gintDAME = 1 '授業の評価をしなおす
        gintCHUDAN = 0
        If KamokuFLG > 0 Then
            frmMLessonSEL.Instance.ShowDialog(mdi2020.Instance)
            ' Choosing no subject restores gintDAME to 0 and returns before the masks are saved,
            ' so nothing needs restoring.
            If gintKamokuLL = 0 Then
                gintDAME = 0
                fTuduki = -1
                KamokuFLG = 0
                If GInt_DoNotShowRedYellow > 0 Then
                    GInt_DoNotShowRedYellow = 1
                End If
                Exit Function

            End If
        Else
            gintKamokuLL = 0
        End If

        ' gintKamokuLLres is loaded with 3, 1, 1, 1 when a subject or gintShiteFLG is set; the
        ' loop below ends once gintKamokuLLres(0) has reached 0.
        If gintKamokuLL <> 0 Or gintShiteFLG > 0 Then
            gintKamokuLLres(0) = 3 '2P以外
            gintKamokuLLres(1) = 1
            gintKamokuLLres(2) = 1
            gintKamokuLLres(3) = 1
        End If
        intENDFLG = 1
        intENDFLG2 = 1
        intENDFLG3 = 1

        wkMASK3 = gintTeachMASK
        wkMASK4 = gintClassMASK
        wkMASK = gintLessonMASK


        If gintSMASK = 0 Then
            gintTeachMASK = 0 '禁止マスクを外す
            gintClassMASK = 0 '禁止マスクを外す
            gintLessonMASK = 0 '禁止マスクを外す
            '通常マスク
            gintMASK.iNM(0, 0) = 0
        End If

        mdi2020.Instance.MainMenu1.Enabled = False

        'メッセージウインドウを開く
        frmMsg.Instance.Show()

        'ログウインドウを開く
        fmLOG.Instance.Show()

        fmLOG.Instance.WindowState = FormWindowState.Normal
        fmLOG.Instance.Top = frmMsg.Instance.Bottom + 6

        'ウインドウを一番手前に
        frmMsg.Instance.Text = "時間割作成（続き）"

        fmLOG.Instance.Text = "時間割作成処理のログ"

        frmMsg.Instance.lblMessage.Text = "時間割の作成を続けます（準備中）"
        fmLOG.Instance.Text1.Text = "時間割の作成（続き）を始めました" & vbCrLf

        frmMsg.Instance.comCHUDAN.Visible = True '中断ボタンを表示する

        fmLOG.Instance.BringToFront()
        frmMsg.Instance.BringToFront()

        frmMsg.Instance.lblMessage.Text = "授業の評価をしています"
        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業の評価をしています" & vbCrLf

        komaCHK.fiLCCheck()
        komaCHK.fiLTCCheck()

        Dim wkValErta As Integer
        Dim repSRT As Boolean
        repSRT = True
        wkValErta = fChkSRT(repSRT)

        If wkValErta = 2 Or gintCHUDAN > 0 Then
            fTuduki = -2
            '中断した
            frmMsg.Instance.Timer2.Enabled = False
            frmMsg.Instance.Close()

            gintCHUDAN = 0

            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)

            gintTeachMASK = wkMASK3 '教諭禁止マスクを戻す
            gintClassMASK = wkMASK4 '学年禁止マスクを戻す
            gintLessonMASK = wkMASK '駒コマ禁止マスクを戻す
            If GInt_DoNotShowRedYellow > 0 Then
                GInt_DoNotShowRedYellow = 1
            End If

            Exit Function
        End If

        '一度授業マスを外す
        komaCHK.sAllFlgSET(21, "")

        'スタックをクリア
        StackClear()

        '授業禁止マスクをはずす
        sJSSETALL(True)

        frmMsg.Instance.Timer2.Interval = 1000
        frmMsg.Instance.Timer1.Interval = 2000
        gintLIMIT = gintSEIGEN '制限時間

        frmMsg.Instance.Timer2.Enabled = True
        frmMsg.Instance.Timer1.Enabled = True
        frmMsg.Instance.picBox.Visible = True

        ' With nothing left, gintCHUDAN is set to 10 so the loop below never runs and the result
        ' becomes -10.
        If gintNOKORI = 0 Then
            frmMsg.Instance.lblMessage.Text = "残り駒がありません。駒入れを終了します"
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & _
                                         "残り駒がありません。駒入れを終了します" & vbCrLf
            gintCHUDAN = 10
        Else
            frmMsg.Instance.lblMessage.Text = "駒の再評価と残り駒の再試行を繰り返しています"
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "駒の再評価と残り駒の再試行を繰り返しています" & vbCrLf
        End If


        '先生重複チェック
        If gintSINTYOK > 0 Then
            frmTenall2.Instance.Show()
            If gintSINTYOK = 1 Then
                frmTenall2.Instance.Option1(1).Checked = True
            Else
                frmTenall2.Instance.Option1(0).Checked = True
            End If
            frmTenall2.Instance.Timer1.Enabled = True
        End If

        fmLOG.Instance.BringToFront()
        frmMsg.Instance.BringToFront()


        intENDFLG2 = 0
        intENDFLG = 0
        intENDFLG3 = 0
        intMODE = 0
        ' Each pass runs the steps once at quality level 3 and once at the user's level, and ends
        ' on an abort, when both steps report 0, or when the subject counter is used up.
        Do Until Not gintCHUDAN = 0 Or intENDFLG > 0 Or wkNOKORI <> 0
            ' gintSIKO is put back after the first round, whatever gintShiteFLG is.
            intRET = Define.gintSIKO
            Define.gintSIKO = 3
            fSenDO2020(2, False, 0.1)

            intENDFLG2 = fSenDO(2)
            ' With gintShiteFLG at 2 or more, only the elective steps run in each pass.
            If gintShiteFLG < 2 Then
                intENDFLG3 = fJYURGo(2)
                intENDFLG3 = fJYUDO(2)
                intENDFLG3 = fJYUDO(3)
            End If
            Define.gintSIKO = intRET

            intENDFLG2 = fSenDO(2)
            If gintShiteFLG < 2 Then
                intENDFLG3 = fJYURGo(2)
                intENDFLG3 = fJYUDO(2)
                intENDFLG3 = fJYUGo(2)
            End If

            sJSSETALL(False)

            If intENDFLG2 = 0 And intENDFLG3 = 0 Then intENDFLG = 1

            If (gintKamokuLL > 0 Or gintShiteFLG > 0) And gintKamokuLLres(0) = 0 Then intENDFLG = 1

        Loop

        If frmMsg.Instance.Timer2.Enabled = False Then
            gTimeUp = 1
        Else
            gTimeUp = 0
        End If

        'メッセージウインドウを閉じる
        frmMsg.Instance.Timer2.Enabled = False
        frmMsg.Instance.Close()


        ' gintCHUDAN 10 is told apart here before it is reset to 0 at the end.
        If gintCHUDAN = 10 Then
            fTuduki = -10
        Else
            fTuduki = gintNOKORI
        End If

        If gintNOKORI > 0 Then
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbCrLf & _
                                    "残り駒が、" & CStr(gintNOKORI) & "駒あります" & vbCrLf
        End If

        ' Read as (gTimeUp = 0 And intENDFLG = 1) Or fTuduki = 0; with gintCHUDAN 10 the result is
        ' -10, neither 0 nor above 0, so it stays -10.
        If gTimeUp = 0 And intENDFLG = 1 Or fTuduki = 0 Then
            '両駒配置し終えた
            fTuduki = 0
        ElseIf gTimeUp = 0 And fTuduki > 0 Then
            '時間がかかりすぎ
            fTuduki = -1
        ElseIf gintCHUDAN > 0 Then
        End If
        gintCHUDAN = 0
        gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)

        gintTeachMASK = wkMASK3 '教諭禁止マスクを戻す
        gintClassMASK = wkMASK4 '学年禁止マスクを戻す
        gintLessonMASK = wkMASK '駒コマ禁止マスクを戻す
        If bolOptViewSendo Then
            frmAutoReport.Instance.Show()
        End If

        '2001/05/19 change start----------------------------------------
        TeNaDIM = 0 '数字でなく配列の要素番号　ゼロにしておく
        Array.Clear(TeNA, 0, TeNA.Length()) '手なおし処理の配列を初期化
        '2001/05/19 change end------------------------------------------

        If GInt_DoNotShowRedYellow > 0 Then
            GInt_DoNotShowRedYellow = 1
        End If

    End Function

End Module
