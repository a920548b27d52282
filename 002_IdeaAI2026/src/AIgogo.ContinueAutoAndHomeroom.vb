' Two routines drive timetable building through module-wide state rather than parameters: the
' lesson, teacher and unit arrays, the mask globals, and the cancel and time flags. fTudukiAK
' resumes automatic building by repeating the fSenDO, fJYURGo and fJYUDO passes until they report
' nothing left, the user cancels or the time limit ends, then turns the outcome into a status
' code. sJSLHRsetALL pins every LHR slot marked in the base grid gintKihon onto one lesson unit
' per class. That unit is reused where one exists and created otherwise. Both routines need the
' day, hour, class, room and teacher counts loaded first.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module AIgogo

    ''' <summary>
    ''' Returns -1 when the subject dialog ends with no subject chosen and -2 when normalization
    ''' fails or a cancel is already raised. Otherwise it returns 0 when the loop finished in time
    ''' or nothing remains, -1 when it stopped early in time with pieces left, and otherwise -10
    ''' (gintCHUDAN = 10) or the remaining piece count after a time-out.
    ''' </summary>
    Public Function fTudukiAK(KamokuFLG As Integer) As Integer

        Dim w1 As Integer
        Dim KAIFLGz As Integer

        ' BolAKorNot stays True only while this run is active; every return path after this line
        ' sets it back to False.
        BolAKorNot = True

        Dim blnView As Boolean

        ' The menu state is read at the start, so the report shown at the end follows the setting
        ' the run began with.
        blnView = mdi2020.Instance.menuView.Checked

        TENAOSI.gintTeianCNT2 = 0
        TENAOSI.wkTeianCNT = 0

        gintDAME = 1

        gintCHUDAN = 0

        ' A positive KamokuFLG asks for a subject through a modal dialog, which leaves its choice
        ' in gintKamokuLL.
        If KamokuFLG > 0 Then
            frmMLessonSEL.Instance.ShowDialog(mdi2020.Instance)

            ' No subject chosen aborts before any mask is saved or progress form shown, so nothing
            ' needs restoring.
            If gintKamokuLL = 0 Then

                gintDAME = 0

                fTudukiAK = -1
                KamokuFLG = 0
                BolAKorNot = False
                Exit Function

            End If
        Else
            ' Without the subject dialog, any earlier subject restriction is cleared so it cannot
            ' limit this run.
            gintKamokuLL = 0
        End If


        ' When a subject or gintShiteFLG restriction applies, element 0 is seeded with 3; the loop
        ' below ends once it reads 0.
        If gintKamokuLL <> 0 Or gintShiteFLG > 0 Then
            gintKamokuLLres(0) = 3
            gintKamokuLLres(1) = 1
            gintKamokuLLres(2) = 1
            gintKamokuLLres(3) = 1
        End If


        Dim I1, J1, w As Integer

        I1 = 1
        J1 = 1
        w = 1

        Dim gintSaveTeachMASK, gintSaveLessonMASK, gintSaveClassMASK As Integer

        ' The masks are saved here so both exits after this point can put them back, even when
        ' gintSMASK clears them for the run.
        gintSaveTeachMASK = gintTeachMASK
        gintSaveClassMASK = gintClassMASK
        gintSaveLessonMASK = gintLessonMASK


        ' With gintSMASK = 0 every mask is lifted for the run; on exit gintMASK.iNM(0,0) is
        ' refilled from iNM(0,1) rather than from a saved copy.
        If gintSMASK = 0 Then
            gintTeachMASK = 0
            gintClassMASK = 0
            gintLessonMASK = 0
            gintMASK.iNM(0, 0) = 0
        End If

        mdi2020.Instance.MainMenu1.Enabled = False

        frmMsg.Instance.Show()
        fmLOG.Instance.Show()


        fmLOG.Instance.WindowState = FormWindowState.Normal
        fmLOG.Instance.Top = frmMsg.Instance.Height + 100

        frmMsg.Instance.Text = "時間割作成（続き　赤駒の自動振替）"
        fmLOG.Instance.Text = "時間割作成処理のログ"
        frmMsg.Instance.lblMessage.Text = "時間割の作成を続けます（準備中）"

        fmLOG.Instance.Text1.Text = "時間割の作成（続き　赤駒の自動振替）を始めました" & vbCrLf

        frmMsg.Instance.comCHUDAN.Visible = True

        fmLOG.Instance.BringToFront()
        frmMsg.Instance.BringToFront()

        '正規化処理実行
        If fChkSRT(True) = 2 Or gintCHUDAN > 0 Then
            ' fChkSRT returning 2, or a cancel raised while it ran, aborts with -2 after closing
            ' the message form and restoring the saved masks.
            fTudukiAK = -2

            frmMsg.Instance.Timer2.Enabled = False
            frmMsg.Instance.Close()

            gintCHUDAN = 0
            gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
            gintTeachMASK = gintSaveTeachMASK
            gintClassMASK = gintSaveClassMASK
            gintLessonMASK = gintSaveLessonMASK
            BolAKorNot = False
            Exit Function
        End If

        sJSSETALL(True)

        ' DoEvents lets the newly shown forms paint and lets the cancel button be handled before
        ' the long loop starts.
        Application.DoEvents()

        Dim KAIFAG As Integer

        ' Timer2 ticks each second and Timer1 every two seconds; whether Timer2 is still enabled
        ' after the loop decides gTimeUp.
        frmMsg.Instance.Timer2.Interval = 1000
        frmMsg.Instance.Timer1.Interval = 2000

        gintLIMIT = gintSEIGEN       '時間制限(単位:秒)

        frmMsg.Instance.Timer2.Enabled = True
        frmMsg.Instance.Timer1.Enabled = True
        frmMsg.Instance.picBox.Visible = True
        frmMsg.Instance.lblMessage.Text = "駒の再評価と赤駒の振替の試行を繰り返しています"
        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "駒の再評価と赤駒の振替の試行を繰り返しています" & vbCrLf
        ' Any positive gintSINTYOK shows the progress window; 1 selects option 1, and any other
        ' positive value selects option 0.
        If gintSINTYOK > 0 Then
            frmTenall2.Instance.Show()
            If gintSINTYOK = 1 Then
                frmTenall2.Instance.Option1(1).Checked = True
            Else
                frmTenall2.Instance.Option1(0).Checked = True
            End If
            frmTenall2.Instance.Timer1.Enabled = True
        End If

        ' I1 must start at 0 for the loop to run; it becomes 1 only when a round reports no
        ' further work.
        J1 = 0
        w = 0
        I1 = 0
        w1 = 0

        '１．教授の自動選択の休止
        '２．全教師連結による教授の自動選択の実行

        Dim w2 As Integer

        ' The loop repeats whole rounds until a cancel sets gintCHUDAN or a round sets I1.
        Do While (gintCHUDAN = 0 And I1 = 0 And KAIFAG = 0)

            ' gintSIKO is forced to 3 for the first fSenDO and is put back after the first round,
            ' whatever gintShiteFLG is.
            w2 = gintSIKO
            gintSIKO = 3
            J1 = fSenDO(2)
            ' When gintShiteFLG is 2 or more, fJYURGo and fJYUDO are skipped, so w keeps the 0 set
            ' before the loop and only fSenDO's result decides completion.
            If gintShiteFLG < 2 Then
                w = fJYURGo(2)
                w = fJYUDO(2)
            End If
            gintSIKO = w2
            J1 = fSenDO(2)

            If gintShiteFLG < 2 Then
                w = fJYURGo(2)
                w = fJYUDO(2)
            End If


            ' Example: the second fSenDO returns 0 and fJYUDO returns 0, so I1 = 1 and the loop
            ' ends; a nonzero value from either keeps it going.
            If J1 = 0 And w = 0 Then I1 = 1

            ' Under a subject or gintShiteFLG restriction, gintKamokuLLres(0) reaching 0 also ends
            ' the loop even while passes still report work.
            If (gintKamokuLL > 0 Or gintShiteFLG > 0) And gintKamokuLLres(0) = 0 Then
                I1 = 1
            End If


        Loop

        ' Timer2 was enabled before the loop, so finding it disabled here is recorded as the
        ' time-limit case.
        If frmMsg.Instance.Timer2.Enabled = False Then
            gTimeUp = 1
        Else
            gTimeUp = 0
        End If

        frmMsg.Instance.Timer2.Enabled = False
        frmMsg.Instance.Close()

        BolAKorNot = False

        ' gintCHUDAN = 10 is kept as -10; otherwise the remaining piece count gintNOKORI becomes
        ' the provisional result.
        If gintCHUDAN = 10 Then
            KAIFLGz = -10
        Else
            KAIFLGz = gintNOKORI    '残りのコマ数
        End If

        If gintNOKORI > 0 Then
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & vbCrLf & "残り駒が、" & CStr(gintNOKORI) & "駒あります" & vbCrLf
        End If

        ' And binds tighter than Or here, so the test is (not timed out and I1 = 1) or nothing
        ' remaining. Example: time-out with 5 pieces left gives gTimeUp = 1 and KAIFLGz = 5, so
        ' both branches fail and 5 is returned. A cancel of 10 gives -10, which is also left
        ' unchanged.
        If gTimeUp = 0 And I1 = 1 Or (KAIFLGz = 0) Then
            '　戻り値の設定
            '   ０：未処理コマあり、完了
            KAIFLGz = 0
        ElseIf (gTimeUp = 0) And KAIFLGz > 0 Then
            '　戻り値の設定
            '   -1:未処理コマあり、処理を中断して終了
            KAIFLGz = -1
        ElseIf gintCHUDAN > 0 Then
            '   後は、処理なし
        End If

        ' The same restore as the early -2 exit, so masks and the cancel flag do not leak into
        ' later runs.
        gintCHUDAN = 0
        gintMASK.iNM(0, 0) = gintMASK.iNM(0, 1)
        gintTeachMASK = gintSaveTeachMASK
        gintClassMASK = gintSaveClassMASK
        gintLessonMASK = gintSaveLessonMASK

        If blnView Then frmAutoReport.Instance.Show()

        TENAOSI.TeNaDIM = 0

        ' The TENAOSI list is emptied and its count zeroed so the next run starts without entries
        ' from this one.
        Array.Clear(TENAOSI.TeNA, 0, TENAOSI.TeNA.Length)

        Application.DoEvents()

        fTudukiAK = KAIFLGz

    End Function

    ''' <summary>
    ''' Collects the grid cells coded 57 in gintKihon and makes sure each class, up to the room
    ''' count, has one unit for the LHR lesson fixed on exactly those cells. It first looks for a
    ''' selection unit, then a regular unit, and creates a regular unit otherwise.
    ''' </summary>
    Public Sub sJSLHRsetALL()

        Dim wk1, I, J, I1, w1 As Integer
        Dim intKomaH() As Integer
        Dim intKomaD() As Integer
        Dim CInt2020 As TblIN2020

        ' Index 0 is unused, so the arrays hold at most 32 slots, matching the 32 slot positions
        ' reset on each unit below.
        ReDim intKomaH(32)
        ReDim intKomaD(32)

        ' With any count still zero there is no grid or data to work on, so nothing changes.
        If gintDay = 0 Or gintHour = 0 Or gintClass = 0 Or gintRoom = 0 Or gintTeach = 0 Then Exit Sub

        ' Any exception ends the routine silently, leaving whatever changes were already applied
        ' in place.
        Try

            I = 0

            Array.Clear(intKomaH, 0, intKomaH.Length)
            Array.Clear(intKomaD, 0, intKomaD.Length)

            Dim K, J2, TIM, d, X, Z As Integer
            Dim bolSUPERVAIZER As Integer

            bolSUPERVAIZER = 0
            ' Slots are collected by day, then hour. Example: cells (1,6) and (5,5) give I = 2,
            ' with intKomaD = {1,5} and intKomaH = {6,5} at indices 1 and 2.
            For d = 1 To gintDay
                For TIM = 1 To gintHour
                    If gintKihon.iNM(d, TIM) = 57 Then   '追加　Ｌ.Ｈ.Ｒ.組み込み　2015/04/04　試験的項目23
                        I += 1
                        intKomaD(I) = d
                        intKomaH(I) = TIM
                    End If
                Next
            Next

            If I = 0 Then Exit Sub

            ' gintUpdateFlg is set only when at least one LHR slot exists.
            gintUpdateFlg = 1

            '追加　Ｌ.Ｈ.Ｒ.組み込み　2015/04/04　試験的項目23  START
            K = 0
            ' The first lesson matching any LHR spelling is used. A full-width "ｌｈｒ" narrowed with
            ' the Japanese locale and uppercased compares equal to "LHR"; the other names are
            ' compared only after trimming.
            For w1 = 1 To gintLesson
                If (UCase(VB.StrConv(Trim(Lesson(w1).strName), VbStrConv.Narrow, &H411)) <> "LHR" AndAlso Trim(Lesson(w1).strName) <> "学活" AndAlso Trim(Lesson(w1).strName) <> "がっかつ") AndAlso Trim(Lesson(w1).strName) <> GSTRLHRname Then
                    GoTo next1
                Else
                    K = w1
                    GoTo exit1
                End If
next1:
            Next

exit1:
            ' With no matching lesson, a one-length lesson is appended under GSTRLHRname,
            ' defaulting to "ＬＨＲ", and its parallel InLesson2020 entry is grown to match.
            If K = 0 Then
                If GSTRLHRname = "" Then
                    GSTRLHRname = "ＬＨＲ"
                End If
                gintLesson = gintLesson + 1
                ReDim Preserve Lesson(gintLesson)
                ReDim Preserve InLesson2020(gintLesson)
                CInt2020 = New TblIN2020(True)
                InLesson2020(gintLesson) = CInt2020

                Lesson(gintLesson).intNum = gintLesson
                Lesson(gintLesson).strName = GSTRLHRname
                Lesson(gintLesson).strName1 = GSTRLHRname
                Lesson(gintLesson).strName2 = GSTRLHRname
                Lesson(gintLesson).strZoku1 = ""
                Lesson(gintLesson).strZoku2 = ""
                Lesson(gintLesson).strZoku3 = ""
                Lesson(gintLesson).intLEN = 1
                Lesson(gintLesson).intRoom = 0
                Lesson(gintLesson).intSchool = GintGakkoFLG
                ' Clone gives the new lesson its own copy of the base grid, so later edits do not
                ' alter gintKihon.
                Lesson(gintLesson).iOPT.iNM = gintKihon.iNM.Clone
                K = gintLesson
                bolSUPERVAIZER = 1
                '追加　Ｌ.Ｈ.Ｒ.組み込み　2015/04/04　試験的項目23  END
            End If


            J = 0

            ' J keeps the first teacher named "担任", or 0 when none exists, in which case one is
            ' created the first time a new unit needs it.
            If gintTeach > 0 Then
                For J2 = 1 To gintTeach
                    If Trim(Teach(J2).strName) = "担任" Then
                        J = J2
                        Exit For
                    End If
                Next
            End If

            '２．教授データからセットする仮の教授データの準備
            For X = 1 To gintClass
                ' Each new unit uses the class index as its room index, so classes beyond the room
                ' count are skipped.
                If X > gintRoom Then Exit For

                wk1 = 0

                Dim IDH As Integer

                ' Only the first selection unit with an entry for this class and the LHR lesson is
                ' reworked; its existing placements are undone before the slots are rewritten.
                If gintSJyugyo > 0 Then

                    For J2 = 1 To gintSJyugyo
                        If Sentaku(J2).intCRLTMAX > 0 Then
                            For IDH = 1 To Sentaku(J2).intCRLTMAX
                                If Sentaku(J2).CRLT(IDH).intC = X And Sentaku(J2).CRLT(IDH).intL = K Then
                                    wk1 = 1

                                    For I1 = 1 To Sentaku(J2).numMAX
                                        '   ここではいって、その教授の決定済みコマを元にもどす。

                                        If (Sentaku(J2).intDnum(I1) > 0 And Sentaku(J2).intHnum(I1) > 0) Then
                                            ' Placements are undone through the intJnum mapping,
                                            ' because the slot positions are renumbered right
                                            ' after.
                                            sJOutTujyo2(J2, Sentaku(J2).intNKJH(I1).intJnum, 1, Sentaku(J2).intDnum(Sentaku(J2).intNKJH(I1).intJnum), Sentaku(J2).intHnum(Sentaku(J2).intNKJH(I1).intJnum))
                                        End If
                                    Next

                                    ' The unit's slot count is forced to the number of LHR cells
                                    ' found, whatever it was before.
                                    Sentaku(J2).numMAX = I

                                    ' All 32 positions are reset to identity numbering; positions
                                    ' up to numMAX take the LHR cells in scan order, and the rest
                                    ' are emptied.
                                    For I1 = 1 To 32
                                        '   一旦すべてのコマをクリアする。
                                        Sentaku(J2).intNKJH(I1).intKnum = I1  'Knum  Ｋコマ：日Ｄ時Ｈ
                                        Sentaku(J2).intNKJH(I1).intJnum = I1  'Ｊコマ：日Ｄ時Ｈ
                                        If (I1 <= Sentaku(J2).numMAX) Then

                                            Sentaku(J2).intNKJH(I1).intHOPT = 40   'OPT
                                            Sentaku(J2).intDnum(I1) = intKomaD(I1)  'D
                                            Sentaku(J2).intHnum(I1) = intKomaH(I1)  'H

                                            For Z = 1 To Sentaku(J2).intCRLTMAX
                                                ' Every class entry of the selection unit gets the
                                                ' mark at this slot position, not only the entry for
                                                ' class X.
                                                Mid(Sentaku(J2).CRLT(Z).jFlg, I1, 1) = "○"
                                            Next

                                            Call sJSetKakutei2(J2, I1, 1, Sentaku(J2).intDnum(I1), Sentaku(J2).intHnum(I1))

                                        Else
                                            '追加　Ｌ.Ｈ.Ｒ.組み込み　2015/04/04　試験的項目23  START

                                            Sentaku(J2).intNKJH(I1).intHOPT = 0   'OPT
                                            Sentaku(J2).intDnum(I1) = 0  'D
                                            Sentaku(J2).intHnum(I1) = 0  'H


                                            For Z = 1 To Sentaku(J2).intCRLTMAX
                                                Mid(Sentaku(J2).CRLT(Z).jFlg, I1, 1) = "　"
                                            Next

                                        End If

                                    Next

                                    Exit For

                                End If
                            Next
                        End If
                        If wk1 = 1 Then Exit For
                    Next
                    ' Runs after each class's selection scan whenever selection units exist,
                    ' whether or not a match was found.
                    Call AllSJ_PrepareAI()

                End If
                '
                If wk1 = 0 Then

                    ' Reached only when no selection unit matched; the first regular unit whose
                    ' entry 0 has this class and the LHR lesson is reworked the same way, with
                    ' HOPT 20 instead of 40.
                    If gintJyugyo > 0 Then
                        For J2 = 1 To gintJyugyo
                            If JUGYO(J2).CRLT(0).intC = X And JUGYO(J2).CRLT(0).intL = K Then
                                wk1 = 1

                                For I1 = 1 To JUGYO(J2).numMAX
                                    '   ここではいって、その教授の決定済みコマを元にもどす。
                                    If (JUGYO(J2).intDnum(I1) > 0 And JUGYO(J2).intHnum(I1) > 0) Then
                                        sJOutTujyo(J2, JUGYO(J2).intNKJH(I1).intJnum, 1, JUGYO(J2).intDnum(JUGYO(J2).intNKJH(I1).intJnum), JUGYO(J2).intHnum(JUGYO(J2).intNKJH(I1).intJnum))
                                    End If
                                Next

                                '   全教授のコマ数を１のコマ数に一致
                                JUGYO(J2).numMAX = I

                                For I1 = 1 To 32
                                    '   一旦すべてのコマをクリアする。
                                    JUGYO(J2).intNKJH(I1).intKnum = I1  'Knum  Ｋコマ：日Ｄ時Ｈ
                                    JUGYO(J2).intNKJH(I1).intJnum = I1  'Ｊコマ：日Ｄ時Ｈ
                                    If (I1 <= JUGYO(J2).numMAX) Then

                                        JUGYO(J2).intNKJH(I1).intHOPT = 20   'OPT
                                        JUGYO(J2).intDnum(I1) = intKomaD(I1)  'D
                                        JUGYO(J2).intHnum(I1) = intKomaH(I1)  'H
                                        Mid(JUGYO(J2).CRLT(0).jFlg, I1, 1) = "○"
                                        Call sJSetKakutei(J2, I1, 1, JUGYO(J2).intDnum(I1), JUGYO(J2).intHnum(I1))

                                    Else
                                        '追加　Ｌ.Ｈ.Ｒ.組み込み　2015/04/04　試験的項目23  START

                                        JUGYO(J2).intNKJH(I1).intHOPT = 0   'OPT
                                        JUGYO(J2).intDnum(I1) = 0  'D
                                        JUGYO(J2).intHnum(I1) = 0  'H
                                        Mid(JUGYO(J2).CRLT(0).jFlg, I1, 1) = "　"

                                    End If

                                Next
                                Exit For

                            End If
                        Next

                    End If
                End If

                ' No unit of either kind matched, so a new regular unit is built for this class.
                If wk1 = 0 Then
                    If J = 0 Then

                        gintTeach = gintTeach + 1
                        ReDim Preserve Teach(gintTeach)
                        Teach(gintTeach).Initialize()
                        J = gintTeach

                        ReDim Preserve InTeach2020(gintTeach)
                        CInt2020 = New TblIN2020(True)
                        InTeach2020(gintTeach) = CInt2020

                        Teach(gintTeach).intNum = gintTeach
                        Teach(gintTeach).strName = "担任"
                        Teach(gintTeach).strName1 = "担任"
                        Teach(gintTeach).strName2 = "担任"
                        Teach(gintTeach).strZoku1 = ""
                        Teach(gintTeach).strZoku2 = ""
                        Teach(gintTeach).strZoku3 = ""
                        Teach(gintTeach).strZoku4 = ""
                        Teach(gintTeach).strZoku5 = ""
                        Teach(gintTeach).intLEN = 1
                        Teach(gintTeach).intRoom = 0
                        Teach(gintTeach).intSchool = GintGakkoFLG
                        Teach(gintTeach).iOPT.iNM = gintKihon.iNM.Clone
                    End If

                    gintJyugyo = gintJyugyo + 1
                    ' The array is grown one past the new count and that extra entry initialized;
                    ' the unit itself is then replaced at index gintJyugyo.
                    ReDim Preserve JUGYO(gintJyugyo + 1)
                    JUGYO(gintJyugyo + 1).Initialize()
                    J2 = gintJyugyo

                    JUGYO(J2) = New TblAllJYUGYO(True)
                    JUGYO(J2).iOPT = gintKihon.iNM.Clone
                    JUGYO(J2).strName = Trim(Lesson(K).strName)
                    JUGYO(J2).strName1 = Trim(Lesson(K).strName1)
                    JUGYO(J2).strName2 = Trim(Lesson(K).strName2)
                    JUGYO(J2).numMAX = I
                    JUGYO(J2).CRLT(0).intC = X  'C
                    ' The room is set equal to the class, which is why the class loop stops once X
                    ' exceeds gintRoom.
                    JUGYO(J2).CRLT(0).intR = X  'C   2023/08/29
                    JUGYO(J2).CRLT(0).intL = K  'L
                    JUGYO(J2).CRLT(0).intT = J  'T
                    JUGYO(J2).numMAX = I
                    For I1 = 1 To 32
                        '   一旦すべてのコマをクリアする。
                        JUGYO(J2).intNKJH(I1).intKnum = I1  'Knum  Ｋコマ：日Ｄ時Ｈ
                        JUGYO(J2).intNKJH(I1).intJnum = I1  'Ｊコマ：日Ｄ時Ｈ
                        If (I1 <= JUGYO(J2).numMAX) Then

                            JUGYO(J2).intNKJH(I1).intHOPT = 20   'OPT
                            JUGYO(J2).intDnum(I1) = intKomaD(I1)  'D
                            JUGYO(J2).intHnum(I1) = intKomaH(I1)  'H
                            Mid(JUGYO(J2).CRLT(0).jFlg, I1, 1) = "○"
                            Call sJSetKakutei(J2, I1, 1, JUGYO(J2).intDnum(I1), JUGYO(J2).intHnum(I1))

                        Else
                            '追加　Ｌ.Ｈ.Ｒ.組み込み　2015/04/04　試験的項目23  START

                            JUGYO(J2).intNKJH(I1).intHOPT = 0   'OPT
                            JUGYO(J2).intDnum(I1) = 0  'D
                            JUGYO(J2).intHnum(I1) = 0  'H
                            Mid(JUGYO(J2).CRLT(0).jFlg, I1, 1) = "　"

                        End If

                    Next
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

End Module
