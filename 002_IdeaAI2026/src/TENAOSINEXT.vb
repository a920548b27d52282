' Moves timetable lessons by depth-first search. STeianGONext tries every day and hour start for
' one proposal. At a blocked start it takes the blocking lessons out, places the proposal and
' calls STeianGoNext2, which re-homes the displaced lessons one at a time, recursing while the
' rest wait on the STKTEIAN stack. Each trial placement is removed, and the displaced lessons put
' back, once the deeper call returns. Both methods share TenaLEVEL, iSTKCNT, TeNAMAX, TeAnnMAX,
' TELVL and gintSIKO, the depth budget they read and adjust. MenuLearnClick runs learning rounds
' that clear unfixed lessons with AllOut before calling fTuduki2020.
Option Strict Off
Option Explicit On
Imports System.Runtime.CompilerServices
Module TENAOSINEXT
    ''' <summary>
    ''' Number of displaced lessons still waiting on STKTEIAN. Entries 1 to iSTKCNT are pending, and
    ''' STKTEIAN(0).intNum is kept equal to it. Zero means every displaced lesson has a home, which
    ''' STeianGoNext2 treats as a finished move.
    ''' </summary>
    Friend iSTKCNT As Integer
    ''' <summary>
    ''' Limit on how many lessons one start may displace. A single-length regular lesson may push
    ''' out at most PhaseOfTeian lessons, and an elective or longer lesson twice that; zero or less
    ''' lifts the limit. MenuLearnClick sets it to 1 for elective passes.
    ''' </summary>
    Friend PhaseOfTeian As Integer
    ''' <summary>
    ''' Per-depth availability grids reused by STeianGoNext2, indexed by TenaLEVEL, then day, then
    ''' hour. Each recursion level owns one grid, so a deeper level never overwrites a shallower
    ''' one. STeianGONext rebuilds them when gintSIKO, gintDay or gintHour no longer match their
    ''' shape.
    ''' </summary>
    Private WKtariAR As INMSet()()()
    ''' <summary>
    ''' Phase in effect for the current level: 1 once TenaLEVEL passes 7, otherwise PhaseOfTeian.
    ''' </summary>
    Friend CurPhase As Integer
    Private notforthisDD As Integer
    Private notforthisHH As Integer
    ''' <summary>
    ''' Stack of displaced lessons still to be re-homed. Slot 0 holds no lesson but keeps the count
    ''' in intNum, and slots above iSTKCNT are not read as pending.
    ''' </summary>
    Friend STKTEIAN(100) As TENAOSI.tblTEIAN
    ''' <summary>
    ''' Stays True until some level finds a home for the last displaced lesson, when STeianGoNext2
    ''' sets it False. While it is still True, each level resets the TELVL entry of the level below
    ''' after its deeper call returns. STeianGONext sets it True again for every start it tries.
    ''' </summary>
    Public SwitchTeNA As Boolean = True

    ''' <summary>
    ''' True while the last popped lesson is searched with a depth budget raised by 3. It is reset
    ''' when the stack is empty again after that call.
    ''' </summary>
    Friend IsISTKTry As Boolean = False
    ''' <summary>
    ''' Set by pop1HuriSeigen: the proposal may not stay at its own slot (F_Int_LimitDHType 1) or day.
    ''' F_CRLT_LimitDHCRLT holds which of class, room, subject and teacher the displaced lessons must share.
    ''' </summary>
    Friend F_Bol_LimitDH As Boolean
    Friend F_CRLT_LimitDHCRLT As Define2.tblCRLT
    ''' <summary>True while a learning round of MenuLearnClick places lessons.</summary>
    Friend F_Bol_KomaireMode As Boolean
    ''' <summary>
    ''' Free and Selection are INMSet.RType values: Selection (0) is a start the lesson can take now,
    ''' Free (-1) a blocked start that only displacing other lessons could open. Lunch, H3 and
    ''' NotReplaceSpecial are the ToIntegerAI codes of a start held by a regular lesson of the class
    ''' (20) or of the teacher (22), or by an elective lesson (27); modes 2 and 5 push those out.
    ''' </summary>
    Friend Enum enuINMSetRType As Short
        Free = -1
        Selection = 0
        Lunch = 20
        H3 = 22
        NotReplaceSpecial = 27
    End Enum
    ''' <summary>
    ''' Takes unfixed lessons out of the timetable by setting their day and hour to 0. A lesson is
    ''' kept when gintMASK is on (its (0,0) cell nonzero) and marks the lesson's slot, or when
    ''' teacher, class or subject masking is on and that teacher, class or subject has optMASK 1.
    ''' intsentaku covers electives and intjyugyo covers regular lessons; Three narrows the regular
    ''' lessons to those with intHOPT 10. Any error ends the pass silently, keeping what was cleared
    ''' so far.
    ''' </summary>
    Friend Sub AllOut(ByVal intsentaku As Boolean, ByVal intjyugyo As Boolean, ByVal Three As Boolean)
        Try
            Dim i, j, k, m As Integer
            Dim bolALLOK As Integer

            ' Each elective j has lessons 1 to numMAX, and for each lesson the masks of all its
            ' CRLT members are checked.
            If intsentaku = True Then
                For j = 0 To gintSJyugyo
                    For k = 1 To Sentaku(j).numMAX
                        bolALLOK = 0
                        ' "And" evaluates both sides, so the mask cell for the lesson's slot is
                        ' read even when gintMASK is off; an unplaced lesson reads cell (0,0).
                        If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(Sentaku(j).intDnum(k), Sentaku(j).intHnum(k)) > 0 Then
                            bolALLOK = 1
                        End If
                        For m = 1 To Sentaku(j).intCRLTMAX
                            If gintTeachMASK = 1 Then
                                If Teach(Sentaku(j).CRLT(m).intT).optMASK = 1 And _
                            Mid$(CStr(Sentaku(j).CRLT(m).jFlg), k, 1) = "○" Then
                                    bolALLOK = 1
                                End If
                            End If
                            If gintClassMASK = 1 Then
                                If Class_Renamed(Sentaku(j).CRLT(m).intC).optMASK = 1 And _
                           Mid$(Sentaku(j).CRLT(m).jFlg, k, 1) = "○" Then
                                    bolALLOK = 1
                                End If
                            End If
                            If gintLessonMASK = 1 Then
                                If Lesson(Sentaku(j).CRLT(m).intL).optMASK = 1 And _
                    Mid$(Sentaku(j).CRLT(m).jFlg, k, 1) = "○" Then
                                    bolALLOK = 1
                                End If
                            End If
                        Next m
                        If bolALLOK = 0 Then
                            ' Electives with intHOPT 39 or more stay placed regardless of masks.
                            If Sentaku(j).intNKJH(k).intHOPT >= 39 Then
                            Else
                                Sentaku(j).intDnum(k) = 0
                                Sentaku(j).intHnum(k) = 0
                            End If
                        Else
                        End If
                    Next k
                Next j
            End If
            If intjyugyo = True Then
                For i = 0 To gintJyugyo
                    For k = 1 To JUGYO(i).numMAX
                        bolALLOK = 0


                        ' Only CRLT(0) of a regular lesson is checked against the same three
                        ' masks.
                        If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(JUGYO(i).intDnum(k), JUGYO(i).intHnum(k)) > 0 Then
                            bolALLOK = 1
                        End If

                        If gintTeachMASK = 1 Then
                            If Teach(JUGYO(i).CRLT(0).intT).optMASK = 1 Then
                                bolALLOK = 1
                            End If
                        End If
                        If gintClassMASK = 1 Then
                            If Class_Renamed(JUGYO(i).CRLT(0).intC).optMASK = 1 Then
                                bolALLOK = 1
                            End If
                        End If
                        If gintLessonMASK = 1 Then
                            If Lesson(JUGYO(i).CRLT(0).intL).optMASK = 1 Then
                                bolALLOK = 1
                            End If
                        End If
                        If bolALLOK = 0 Then

                            ' Regular lessons with intHOPT 19 or more stay placed.
                            If JUGYO(i).intNKJH(k).intHOPT >= 19 Then

                            Else
                                ' With Three False, every unmasked regular lesson below 19 is
                                ' cleared; with Three True, only those with intHOPT exactly 10 are
                                ' cleared.
                                If Three = False OrElse JUGYO(i).intNKJH(k).intHOPT = 10 Then
                                    JUGYO(i).intDnum(k) = 0
                                    JUGYO(i).intHnum(k) = 0

                                End If
                            End If
                        Else
                        End If
                    Next k
                Next i
            End If
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Runs learning rounds. After the settings dialog it clears the lessons that are not fixed and
    ''' calls fTuduki2020 for each pass. It repeats until the rounds in GintOptLearns are used,
    ''' nothing is left, a pass returns 0 or gintLIMIT runs out. gintSIKO and gintCheckCHK are saved
    ''' here and restored after the loop because the passes change them.
    ''' </summary>
    Friend Sub MenuLearnClick()
        Dim wkSIKO, wkCheckCHK As Integer
        Dim bolBUBUNKAIHI As Boolean
        wkSIKO = gintSIKO
        wkCheckCHK = gintCheckCHK

        bolBUBUNKAIHI = True
        ' Cancelling the dialog stops the run only when gintLIMIT is already 0; otherwise the run
        ' goes ahead.
        If frmLearnGo.ShowDialog(mdi2020) = System.Windows.Forms.DialogResult.Cancel Then
            frmTenall2.Instance.TimerP = False

            If gintLIMIT = 0 Then
                Exit Sub
            Else

            End If
        End If
        ' A nonzero GInt_DoNotShowRedYellow is raised to 3 for the run, which makes the search use
        ' the 0000 and 2024 place and remove variants. It is set back to 1 at the end.
        If GInt_DoNotShowRedYellow > 0 Then GInt_DoNotShowRedYellow = 3
        ' When gintSINTYOK is above 0, frmTenall2 stays loaded and is shown below, with Option1(1)
        ' checked for 1 and Option1(0) for other values.
        If gintSINTYOK > 0 Then
            Call subUNLoadAllWithOutAI()

        Else

            Call subUNLoadAll()
        End If
        ' wkOptLearns counts down the rounds left; GintOptLearns minus wkOptLearns gives the
        ' rounds run, which is reported in the log.
        wkOptLearns = GintOptLearns
        GBolLearning = True
        Dim wkint, loopCNT As Integer
        wkint = gintSIKO
        TesuCNT += 1
        ItteCount += 1

        gintUpdateFlg = 1
        sItteS(0)
        sItteJ(0)
        loopCNT = 1
        frmMsg.Show()
        fmLOG.Show()
        Call fiLCCheck()
        Call fiLTCCheck()
        fmLOG.WindowState = FormWindowState.Normal
        fmLOG.Top = frmMsg.Bottom + 6
        frmMsg.Text = "時間割作成（学習）"
        fmLOG.Text = "時間割作成処理のログ"

        frmMsg.lblMessage.Text = "時間割の作成を続けます（準備中）"
        fmLOG.Text1.Text = "時間割の作成（続き）を始めました" & vbCrLf
        frmMsg.comCHUDAN.Visible = True
        fmLOG.BringToFront()
        frmMsg.BringToFront()

        frmMsg.lblMessage.Text = "授業の評価をしています"
        fmLOG.Text1.Text = fmLOG.Text1.Text & "授業の評価をしています" & vbCrLf
        frmMsg.Timer2.Interval = 1000
        frmMsg.Timer1.Interval = 2000
        ' The loop and both passes end once gintLIMIT is 0, so it is loaded from gintSEIGEN before
        ' the timers start.
        gintLIMIT = gintSEIGEN
        frmMsg.Timer2.Enabled = True
        frmMsg.Timer1.Enabled = True
        frmMsg.picBox.Visible = True


        If gintSINTYOK > 0 Then
            frmTenall2.Instance.Show()
            If gintSINTYOK = 1 Then
                frmTenall2.Instance.Option1(1).Checked = True

            Else
                frmTenall2.Instance.Option1(0).Checked = True
            End If
            frmTenall2.Instance.Timer1.Enabled = True
        End If
        fmLOG.BringToFront()
        frmMsg.BringToFront()
        frmMsg.Timer2.Enabled = True
        frmMsg.Timer1.Enabled = True
        ' The learning type picks what is cleared. Types 1 and 2 pass (True, True, False),
        ' clearing unfixed electives and regular lessons. Type 3 passes (False, True, True),
        ' clearing only regular lessons with intHOPT 10. Any other type clears nothing.
        Call AllOut(GintOptLearnType = 1 OrElse GintOptLearnType = 2, _
GintOptLearnType = 1 OrElse GintOptLearnType = 2 OrElse GintOptLearnType = 3, GintOptLearnType = 3)

        sJSSETALL(False)
        Call sJSLHRsetALL()
        ' With nothing left, type 1 never enters the loop, because its loop test needs gintNOKORI
        ' to be nonzero.
        If gintNOKORI = 0 Then
            frmMsg.lblMessage.Text = "残り駒がありません。駒入れを終了します"
            fmLOG.Text1.Text = fmLOG.Text1.Text & "残り駒がありません。駒入れを終了します" & vbCrLf
            gintCHUDAN = 10
        Else
            frmMsg.lblMessage.Text = "駒の再評価と残り駒の再試行を繰り返しています"
            fmLOG.Text1.Text = fmLOG.Text1.Text & "駒の再評価と残り駒の再試行を繰り返しています" & vbCrLf
        End If

        AnIntOptLearns = GintOptLearns
        Call AnDictionaryClear()
        BolLearnSaved = False
        ' Each remaining-count test applies to one type only: gintNOKORI to type 1,
        ' gintNOKORISentaku to type 2 and gintNOKORIJugyo to type 3. Example: type 2 with 0
        ' electives left stops even if regular lessons remain.
        While loopCNT > 0 AndAlso wkOptLearns > 0 AndAlso (gintNOKORI <> 0 OrElse GintOptLearnType <> 1) AndAlso (gintNOKORISentaku <> 0 OrElse GintOptLearnType <> 2) AndAlso (gintNOKORIJugyo <> 0 OrElse GintOptLearnType <> 3) AndAlso gintLIMIT > 0

            Call AllOut(GintOptLearnType = 1 OrElse GintOptLearnType = 2, _
        GintOptLearnType = 1 OrElse GintOptLearnType = 2 OrElse GintOptLearnType = 3, GintOptLearnType = 3)

            ' Each round starts from the same cleared state: unfixed lessons are taken out again
            ' and the stack is emptied before the passes.
            StackClear()
            Call sJSSETALL(False)
            ' F_Bol_KomaireMode is True only inside a round. It is reset at the end of each round
            ' and again after the loop, which covers the Exit While paths that skip the first
            ' reset.
            F_Bol_KomaireMode = True
            ' Elective pass for types 1 and 2, with gintShiteFLG 3 and PhaseOfTeian 1; only type 2
            ' counts this pass as a round.
            If GintOptLearnType = 1 OrElse GintOptLearnType = 2 Then
                gintShiteFLG = 3
                Call TENAOSI.TenaTBLMake()
                gintCHUDAN = 0
                PhaseOfTeian = 1
                loopCNT = fTuduki2020(0, False, bolBUBUNKAIHI)

                sJSSETALL(True)
                If GintOptLearnType = 2 Then
                    wkOptLearns -= 1
                End If
                If gintLIMIT = 0 Then Exit While


                Call NokoriExamine(gintShiteFLG)

            End If
            ' Once a round has been used, gintCheckCHK is reset to 0 for the passes that follow.
            If wkOptLearns = GintOptLearns Then

            Else

                gintCheckCHK = 0
            End If
            ' Regular pass for types 1 and 3, with gintShiteFLG 0; type 1 passes True as the
            ' second argument of fTuduki2020. Each run of this pass counts as one round, so type 1
            ' spends a single round on both passes.
            If GintOptLearnType = 3 OrElse GintOptLearnType = 1 Then
                gintShiteFLG = 0
                Call TENAOSI.TenaTBLMake()
                gintCHUDAN = 0
                frmTenall2.Instance.TimerP = False
                loopCNT = fTuduki2020(0, GintOptLearnType = 1, bolBUBUNKAIHI)

                sJSSETALL(True)
                wkOptLearns -= 1


                If gintLIMIT = 0 Then Exit While

                Call NokoriExamine(gintShiteFLG)
            End If
            ' AlwaysThis runs only while gintLIMIT is above 0; otherwise the loop ends before the
            ' per-round reset.
            If gintLIMIT > 0 Then Call AlwaysThis(gintShiteFLG) Else Exit While
            gintCheckCHK = 0
            ' JyuDoSTK and SenDoSTK are emptied so the next round starts without entries from this
            ' one.
            JyuDoSTK.Clear()
            SenDoSTK.Clear()
            F_Bol_KomaireMode = False
        End While
        F_Bol_KomaireMode = False
        gintCheckCHK = wkCheckCHK
        gintSIKO = wkSIKO


        ' Timer2's state is read before it is switched off: already off gives gTimeUp 1, still on
        ' gives 0.
        Dim bolTimer2On As Boolean = frmMsg.Timer2.Enabled
        frmMsg.Timer2.Enabled = False
        frmMsg.Timer1.Enabled = False
        gintDAME = 0
        ' gintCHUDAN stays 1 after the loop, and STeianGoNext2 returns at once while it is 1.
        gintCHUDAN = 1
        If frmTenall2.Instance.Timer1.Enabled = True Then
            frmTenall2.Instance.Timer1.Enabled = False
        End If

        If bolTimer2On = False Then
            gTimeUp = 1
        Else
            gTimeUp = 0
        End If
        sJSSETALL(False)
        frmTenall2.Instance.Timer1.Enabled = True
        frmMsg.Close()
        Call sfrmPaintALL()
        Call subEnabledAll(True)


        If gintNOKORI > 0 Then fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "残り駒が、" & gintNOKORI & "駒あります" & vbCrLf
        ' Example: GintOptLearns 5 with 2 rounds left logs 3 rounds.
        fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & vbCrLf & CStr(GintOptLearns - wkOptLearns) & "周で終了しました" & vbCrLf
        sJSSETALL(False)
        MessageBox.Show(mdi2020, "駒入れを終了しました。", "ミナトのＡＩ時間割 2026 Pro 体験版　")
        Call subEnabledAll(True)
        gintCHUDAN = 0
        GBolLearning = False
        ' The assist window opens only when analysis is on, gintLIMIT was not used up, lessons
        ' remain and at least one An collection holds entries.
        If GintLearnAnNOKORI = 1 AndAlso gintLIMIT > 0 AndAlso gintNOKORI > 0 Then


            If AnCountOfClass.Count <> 0 OrElse AnCountOfCRLT.Count <> 0 OrElse AnCountOfGakunen.Count <> 0 OrElse AnCountOfJUGYO.Count <> 0 OrElse AnCountOfSentaku.Count <> 0 OrElse AnCountOfTeach.Count <> 0 OrElse AnCountOfYohbi.Count <> 0 Then

                FrmAssistAI.Show()
            Else
            End If
        Else
            ' This note is written only when the run ended with gintLIMIT at 0 or below, whatever
            ' the other conditions were.
            If gintLIMIT <= 0 Then fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "中断されたため、残り駒の解析は行われませんでした。" & vbCrLf
        End If

        ' Errors from the menu or the save path check are swallowed, so the repaint below still
        ' happens. When a save was made, the folder holding LearnedSavePath is opened with
        ' Process.Start.
        Try
            mdi2020.Instance.MainMenuStrip.Enabled = True
            If GintLearnedSave > 0 Then

                If System.IO.File.Exists(LearnedSavePath) Then
                    If BolLearnSaved Then
                        Process.Start(System.IO.Path.GetDirectoryName(LearnedSavePath))

                    Else
                        fmLOG.Text1.Text &= vbCrLf & "今回の学習駒入れでは、よりよい駒入れ結果が得られませんでした。"
                    End If

                Else
                    fmLOG.Text1.Text &= vbCrLf & "保存先のフォルダが見つかりませんでした。"
                End If
            End If
        Catch

        End Try
        ' Set back to 1 only if it was above 0, and so raised to 3, for the run.
        If GInt_DoNotShowRedYellow > 0 Then GInt_DoNotShowRedYellow = 1
        Call sfrmPaintALL()
    End Sub


    ''' <summary>
    ''' Tries every start for the proposal Tteian. Direct starts are recorded. A blocked start is
    ''' opened by taking out its blocking lessons and placing the proposal, and then STeianGoNext2
    ''' re-homes the displaced lessons. Afterward anAri holds a code for each day and hour, ANN the
    ''' number of code 0 starts, and ANN2 the starts that push modes 2 and 5 can open. TeachTeNaMode
    ''' 1 takes the proposal's lesson out for the search and restores a clone at the end.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Friend Sub STeianGONext(ByRef Tteian As TENAOSI.tblTEIAN, ByRef anAri As tbl1416, ByRef ANN As Integer, ByRef ANN2 As Integer, Optional ByVal AutoMode As Boolean = False)
        Dim wkJyugyou As TblAllJYUGYO
        Dim wkTeian As TENAOSI.tblTEIAN
        Dim wkGoTeian As TENAOSI.tblTEIAN
        Dim nextANN, planD As Integer


        ' The shared grids are reused only if there are gintSIKO + 5 levels and level 1 covers
        ' gintDay and gintHour. Otherwise every level is rebuilt, so any change to gintSIKO
        ' discards them.
        If WKtariAR IsNot Nothing AndAlso WKtariAR.Length = gintSIKO + 5 AndAlso WKtariAR(1).Length - 1 >= gintDay AndAlso WKtariAR(1)(0).Length - 1 >= gintHour Then
        Else
            ReDim Preserve WKtariAR(gintSIKO + 4)

            WKtariAR = Array.ConvertAll(WKtariAR, Function(wkinside As INMSet()()) As INMSet()()
                                                      ' ReDim without Preserve gives each level a fresh
                                                      ' day array. Each day then gets hours 0 to gintHour,
                                                      ' filled with New INMSet(True) only when gintOBIFLG
                                                      ' is above 0, and hour 0 is marked Free (-1).
                                                      ReDim wkinside(gintDay)
                                                      wkinside = Array.ConvertAll(wkinside, Function(wkAR As INMSet()) As INMSet()
                                                                                                ReDim Preserve wkAR(gintHour)
                                                                                                If prin.gintOBIFLG > 0 Then
                                                                                                    wkAR = Array.ConvertAll(wkAR, Function(chNH As INMSet) As INMSet
                                                                                                                                      Return New INMSet(True)
                                                                                                                                  End Function)
                                                                                                End If
                                                                                                wkAR(0).RType = -1
                                                                                                Return wkAR
                                                                                            End Function)
                                                      Return wkinside
                                                  End Function)
        End If

        Dim wkGoteians() As TENAOSI.tblTEIAN
        ' The root level uses its own local grid with fresh cells, not WKtariAR, which
        ' STeianGoNext2 reads from level 2 up.
        Dim wkTari(gintDay)() As INMSet


        wkTari = Array.ConvertAll(wkTari, Function(wkAR As INMSet()) As INMSet()
                                              ReDim Preserve wkAR(gintHour)
                                              wkAR = Array.ConvertAll(wkAR, Function(chNH As INMSet) As INMSet
                                                                                Return New INMSet(True)
                                                                            End Function)
                                              wkAR(0).RType = -1
                                              Return wkAR
                                          End Function)

        Dim dd, hh, N As Integer
        Dim wkGCOUNTER, wkcount As Integer
        Dim WKTeiCnt, WKLEVL As Integer
        wkTeian = Tteian

        ' Resets the search: the proposal list and level table are emptied, the counters set to
        ' zero, the depth set to 1 and the stack emptied. TELVL(1) holds the root proposal, which
        ' STeianGoNext2 compares against for F_Bol_LimitDH.
        Array.Clear(TeNA, 0, TeNA.Length)
        Array.Clear(TELVL, 0, TELVL.Length)
        TeNAMAX = 0
        TeAnnMAX = 0
        TenaLEVEL = 1
        iSTKCNT = 0
        STKTEIAN(0).intNum = 0
        ' wkGCOUNTER keeps the caller's gintSIKO because STeianGoNext2 changes it; it is restored
        ' before every start and at the end. giSikoBAK keeps the same value for STeianGoNext2's
        ' own budget adjustments.
        wkGCOUNTER = gintSIKO
        giSikoBAK = gintSIKO
        TELVL(TenaLEVEL) = wkTeian

        ' Before the check runs, the proposal's own start gets flag 62 and is marked Free with
        ' flag 51. With F_Int_LimitDHType other than 1, every hour of that day is marked Free with
        ' flag 51 instead.
        If F_Bol_LimitDH Then
            wkTari(TELVL(1).intSDD)(TELVL(1).intSHH).BolAR(62) = True
            wkTari(TELVL(1).intSDD)(TELVL(1).intSHH).Bol62 = True
            If F_Int_LimitDHType = 1 Then
                wkTari(TELVL(1).intSDD)(TELVL(1).intSHH).RType = -1
                wkTari(TELVL(1).intSDD)(TELVL(1).intSHH).BolAR(51) = True
            Else
                For hh = 1 To gintHour
                    wkTari(TELVL(1).intSDD)(hh).RType = -1
                    wkTari(TELVL(1).intSDD)(hh).BolAR(51) = True
                Next hh
            End If
        End If

        ' Mode 1 searches with the proposal's lesson out of the timetable. A clone is kept, every
        ' entry with the proposal's intJnum gets day and hour 0, and the lesson is removed from
        ' its slot; the clone is put back after the search.
        If TeachTeNaMode = 1 Then
            If Tteian.intSJ = 1 Then
                wkJyugyou = tJYUGYOClones(JUGYO(Tteian.intNum))
                For N = 1 To JUGYO(Tteian.intNum).numMAX
                    If JUGYO(Tteian.intNum).intNKJH(N).intJnum = Tteian.intJnum Then
                        JUGYO(Tteian.intNum).intDnum(N) = 0
                        JUGYO(Tteian.intNum).intHnum(N) = 0
                    End If
                Next N
                Call sJOutTujyo(Tteian.intNum, Tteian.intJnum, Tteian.intLEN, Tteian.intSDD, Tteian.intSHH)
            ElseIf Tteian.intSJ = 2 Then
                wkJyugyou = tblGoudoClones(Sentaku(Tteian.intNum))
                For N = 1 To Sentaku(Tteian.intNum).numMAX
                    If Sentaku(Tteian.intNum).intNKJH(N).intJnum = Tteian.intJnum Then
                        Sentaku(Tteian.intNum).intDnum(N) = 0
                        Sentaku(Tteian.intNum).intHnum(N) = 0
                    End If
                Next N
                Call sJOutTujyo2(Tteian.intNum, Tteian.intJnum, Tteian.intLEN, Tteian.intSDD, Tteian.intSHH)
            End If
        End If

        ' The check fills wkTari with a code for each start; its result in ANN is replaced by the
        ' recount near the end.
        If wkTeian.intSJ = 1 Then
            ANN = fChkJ2020Next(wkTeian, wkTari)
        Else
            ANN = fChkS2020Next(wkTeian, wkTari)
        End If
        ' TeiNow holds the root proposal only while the depth is 1, and it is cleared at the end.
        If TenaLEVEL <= 1 Then TeiNow = wkTeian

        ' planD counts starts tried, directly or by displacement; when there is no direct start it
        ' becomes a difficulty score below.
        planD = 0
        gintTeianCNT2 = 0
        wkTeianCNT = 0

        Dim bolTeian As Boolean
        For dd = 1 To gintDay
            gintDD = dd
            For hh = 1 To gintHour
                iTeianCNT = 0
                gintTeianCNT = 0
                iSTKCNT = 0

                ' Levels 0 and 1 of TELVL stay, and the deeper levels are wiped, so each start
                ' begins its chain afresh.
                Array.Clear(TELVL, 2, TELVL.Length - 2)
                gintSIKO = wkGCOUNTER
                SwitchTeNA = True
                ' Selection starts are recorded at once, Free starts go on to displacement, and
                ' every other code is skipped.
                Select Case wkTari(dd)(hh).RType

                    Case enuINMSetRType.Selection
                        iTeianCNT += 1
                        wkTeianCNT += 1
                        TeAnnMAX += 1
                        TeAnnEDA = 0
                        sTeianINC(wkTeian, dd, hh)
                        planD += 1
                        GoTo next_hoel
                    Case enuINMSetRType.Free
                    Case Else
                        GoTo next_hoel

                End Select

                ' Displacement is tried only while there are fewer than 32000 entries. It is not
                ' tried in mode 5 with AutoMode once direct starts exist, nor in mode 2 at the
                ' proposal's own start.
                If TeNAMAX < 32000 AndAlso (Not TeachTeNaMode = 5 OrElse ANN <= 0 OrElse Not AutoMode) AndAlso (Not TeachTeNaMode = 2 OrElse dd <> wkTeian.intSDD OrElse hh <> wkTeian.intSHH) Then
                    ' A provisional entry is made for this start, and WKTeiCnt and WKLEVL snapshot
                    ' TeNAMAX and TeAnnMAX. Every branch that gives up lowers TeNAMAX by one and
                    ' sets TeAnnMAX to WKLEVL - 1.
                    TeAnnMAX += 1
                    TeAnnEDA = 0
                    sTeianINC(wkTeian, dd, hh)

                    WKTeiCnt = TeNAMAX
                    WKLEVL = TeAnnMAX
                    If TeNAMAX < 22000 Then
                        wkGoteians = wkTari(dd)(hh).Goteians
                        If wkGoteians IsNot Nothing Then wkcount = wkGoteians.Length Else wkcount = 0
                        If wkGoteians IsNot Nothing AndAlso wkcount > 0 Then
                            ' With PhaseOfTeian 1, a regular single-length proposal may push out 1
                            ' lesson and an elective or longer one 2, in both cases at most
                            ' gintSIKO. A PhaseOfTeian of 0 or less drops every limit here,
                            ' gintSIKO included.
                            If PhaseOfTeian <= 0 OrElse ((wkTeian.intSJ <> 1 OrElse wkTeian.intLEN <> 1 OrElse wkcount <= PhaseOfTeian) AndAlso ((Not (wkTeian.intSJ = 2 OrElse wkTeian.intLEN > 1) OrElse wkcount <= PhaseOfTeian * 2) AndAlso wkcount <= gintSIKO)) Then
                                If wkcount > 0 Then


                                    ' The comparer returns right minus left, so the sort orders by
                                    ' intDifficulty2 from high to low. The hardest displaced
                                    ' lesson is re-homed first, and the others wait on the stack.
                                    bolTeian = wkcount > 1
                                    If bolTeian Then

                                        Array.Sort(wkGoteians, Function(left As TENAOSI.tblTEIAN, right As TENAOSI.tblTEIAN) As Short
                                                                   If left.intSJ = 2 Then
                                                                       If right.intSJ = 2 Then
                                                                           Return (Sentaku(right.intNum).intDifficulty2 - Sentaku(left.intNum).intDifficulty2)
                                                                       Else
                                                                           Return (JUGYO(right.intNum).intDifficulty2 - Sentaku(left.intNum).intDifficulty2)
                                                                       End If

                                                                   Else
                                                                       If right.intSJ = 2 Then
                                                                           Return (Sentaku(right.intNum).intDifficulty2 - JUGYO(left.intNum).intDifficulty2)
                                                                       Else
                                                                           Return (JUGYO(right.intNum).intDifficulty2 - JUGYO(left.intNum).intDifficulty2)
                                                                       End If

                                                                   End If

                                                               End Function)
                                    End If

                                    planD += 1

                                    ' The first displaced lesson goes to wkGoTeian and the rest to
                                    ' stack slots above the current top. All of them are removed
                                    ' from day dd at their own start hours, using the 0000 and
                                    ' 2024 variants while GInt_DoNotShowRedYellow is 3.
                                    For N = 0 To wkcount - 1
                                        If N = 0 Then
                                            wkGoTeian = wkGoteians(N)
                                        Else
                                            STKTEIAN(iSTKCNT + N) = wkGoteians(N)
                                        End If
                                        If GInt_DoNotShowRedYellow = 3 Then
                                            If wkGoteians(N).intSJ = 1 Then sJOutTujyo0000(wkGoteians(N).intNum, wkGoteians(N).intJnum, wkGoteians(N).intLEN, dd, wkGoteians(N).intSHH) Else sJOutTujyo2024(wkGoteians(N).intNum, wkGoteians(N).intJnum, wkGoteians(N).intLEN, dd, wkGoteians(N).intSHH)


                                        Else
                                            If wkGoteians(N).intSJ = 1 Then sJOutTujyo(wkGoteians(N).intNum, wkGoteians(N).intJnum, wkGoteians(N).intLEN, dd, wkGoteians(N).intSHH) Else sJOutTujyo2(wkGoteians(N).intNum, wkGoteians(N).intJnum, wkGoteians(N).intLEN, dd, wkGoteians(N).intSHH)


                                        End If
                                    Next N
                                    ' Example: 3 displaced lessons on an empty stack fill
                                    ' STKTEIAN(1) and (2) and set iSTKCNT to 2.
                                    iSTKCNT += wkcount - 1
                                    STKTEIAN(0).intNum = iSTKCNT

                                    ' The proposal takes the opened start before the deeper call
                                    ' re-homes the displaced lessons.
                                    If wkTeian.intSJ = 1 Then
                                        sJSetTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh, wkTeian.intKnum)
                                    Else
                                        sJSetTujyo2(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh)
                                    End If


                                    ' One level deeper; nextANN is not read afterwards.
                                    TenaLEVEL += 1
                                    STeianGoNext2(wkGoTeian, nextANN, 0, AutoMode)
                                    TenaLEVEL -= 1

                                    ' Undo in reverse order: the proposal comes out, then the
                                    ' displaced lessons go back to day dd at their own hours.
                                    If wkTeian.intSJ = 1 Then
                                        sJOutTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh)
                                    Else
                                        sJOutTujyo2(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh)
                                    End If


                                    If wkGoTeian.intSJ = 1 Then
                                        sJSetTujyo(wkGoTeian.intNum, wkGoTeian.intJnum, wkGoTeian.intLEN, dd, wkGoTeian.intSHH, wkGoTeian.intKnum)
                                    Else
                                        sJSetTujyo2(wkGoTeian.intNum, wkGoTeian.intJnum, wkGoTeian.intLEN, dd, wkGoTeian.intSHH)
                                    End If
                                    If bolTeian Then
                                        For N = 1 To wkcount - 1
                                            If GInt_DoNotShowRedYellow = 3 Then
                                                If wkGoteians(N).intSJ = 1 Then sJSetTujyo0000(wkGoteians(N).intNum, wkGoteians(N).intJnum, wkGoteians(N).intLEN, dd, wkGoteians(N).intSHH, wkGoteians(N).intKnum) Else sJSetTujyo2024(wkGoteians(N).intNum, wkGoteians(N).intJnum, wkGoteians(N).intLEN, dd, wkGoteians(N).intSHH)


                                            Else
                                                If wkGoteians(N).intSJ = 1 Then sJSetTujyo(wkGoteians(N).intNum, wkGoteians(N).intJnum, wkGoteians(N).intLEN, dd, wkGoteians(N).intSHH, wkGoteians(N).intKnum) Else sJSetTujyo2(wkGoteians(N).intNum, wkGoteians(N).intJnum, wkGoteians(N).intLEN, dd, wkGoteians(N).intSHH)


                                            End If
                                        Next N
                                    End If
                                    ' The stack is empty again at the root before the next start.
                                    iSTKCNT = 0
                                    STKTEIAN(0).intNum = iSTKCNT

                                    ' If the chain added no entry, the provisional one is
                                    ' withdrawn. Otherwise iSTKCNT, just set to 0, always passes
                                    ' the test, and the cell is reset to its default value before
                                    ' the final scan.
                                    If WKTeiCnt = TeNAMAX Then
                                        TeNAMAX -= 1
                                        TeAnnMAX = WKLEVL - 1
                                    Else
                                        If iSTKCNT = 0 Then
                                            wkTari(dd)(hh) = Nothing
                                        End If
                                    End If
                                Else
                                    TeNAMAX -= 1
                                    TeAnnMAX = WKLEVL - 1
                                End If
                            Else
                                TeNAMAX -= 1
                                TeAnnMAX = WKLEVL - 1
                            End If
                        Else
                            TeNAMAX -= 1
                            TeAnnMAX = WKLEVL - 1
                        End If
                    Else
                        TeNAMAX -= 1
                        TeAnnMAX = WKLEVL - 1
                    End If

                End If
next_hoel:
            Next hh
        Next dd

        ' Tteian is written back from wkTeian through ByRef.
        Tteian = wkTeian

        If Tteian.intSJ = 1 Then


            ' The current day and hour of entry intJnum are copied to WK_Dnum and WK_Hnum after
            ' the search.
            JUGYO(Tteian.intNum).WK_Dnum(Tteian.intJnum) = JUGYO(Tteian.intNum).intDnum(Tteian.intJnum)
            JUGYO(Tteian.intNum).WK_Hnum(Tteian.intJnum) = JUGYO(Tteian.intNum).intHnum(Tteian.intJnum)

        Else
            Sentaku(Tteian.intNum).WK_Dnum(Tteian.intJnum) = Sentaku(Tteian.intNum).intDnum(Tteian.intJnum)
            Sentaku(Tteian.intNum).WK_Hnum(Tteian.intJnum) = Sentaku(Tteian.intNum).intHnum(Tteian.intJnum)

        End If
        ANN = 0
        ANN2 = 0
        For dd = 1 To gintDay
            For hh = 1 To gintHour

                ' In AutoMode a Free start is reported as 99; otherwise each cell's ToIntegerAI
                ' code is stored.
                If AutoMode AndAlso wkTari(dd)(hh).RType = -1 Then anAri.iNM(dd, hh) = 99 Else anAri.iNM(dd, hh) = wkTari(dd)(hh).ToIntegerAI

            Next hh
        Next dd


        For dd = 1 To gintDay
            For hh = 1 To gintHour


                ' ANN counts code 0 starts. In modes 2 and 5, ANN2 counts starts held by class or
                ' teacher lessons (20, 22), and elective-held starts (27) only when gintOSIDASI is
                ' 0.
                If anAri.iNM(dd, hh) = 0 Then ANN = ANN + 1
                If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then

                    If anAri.iNM(dd, hh) = enuINMSetRType.Lunch Or anAri.iNM(dd, hh) = enuINMSetRType.H3 Then
                        ANN2 = ANN2 + 1

                    ElseIf anAri.iNM(dd, hh) = enuINMSetRType.NotReplaceSpecial AndAlso gintOSIDASI = 0 Then
                        ANN2 = ANN2 + 1
                    End If
                End If
            Next hh
        Next dd

        ' With no direct start, planD becomes the number of starts not tried and is kept as
        ' intDifficulty2 if higher. Example: 5 days of 6 hours with 1 start tried gives 29, which
        ' is at least 30 - 2. So intJnum becomes intPRjnum, unless the current intPRjnum entry is
        ' longer than this lesson.
        If gintCHUDAN = 0 AndAlso ANN = 0 Then
            planD = gintDay * gintHour - planD
            If Tteian.intSJ = 1 Then
                If planD > JUGYO(Tteian.intNum).intDifficulty2 Then JUGYO(Tteian.intNum).intDifficulty2 = planD

                If (planD >= gintDay * gintHour - 2) AndAlso (JUGYO(Tteian.intNum).intPRjnum = 0 OrElse Not JUGYO(Tteian.intNum).intLenJ(JUGYO(Tteian.intNum).intPRjnum) > Tteian.intLEN) Then JUGYO(Tteian.intNum).intPRjnum = Tteian.intJnum
            ElseIf Tteian.intSJ = 2 Then
                If planD > Sentaku(Tteian.intNum).intDifficulty2 Then Sentaku(Tteian.intNum).intDifficulty2 = planD

                If (planD >= gintDay * gintHour - 2) AndAlso (Sentaku(Tteian.intNum).intPRjnum = 0 OrElse Not Sentaku(Tteian.intNum).intLenJ(Sentaku(Tteian.intNum).intPRjnum) > Tteian.intLEN) Then Sentaku(Tteian.intNum).intPRjnum = Tteian.intJnum
            End If

        End If

        ' In mode 1 the clone taken before the search replaces the lesson, and the proposal is set
        ' again at its original day and hour.
        If TeachTeNaMode = 1 AndAlso Tteian.intSJ = 1 Then
            JUGYO(Tteian.intNum) = tJYUGYOClones(wkJyugyou)
            Call sJSetTujyo(Tteian.intNum, Tteian.intJnum, Tteian.intLEN, Tteian.intSDD, Tteian.intSHH, Tteian.intKnum)

        ElseIf TeachTeNaMode = 1 AndAlso Tteian.intSJ = 2 Then
            Sentaku(Tteian.intNum) = tblGoudoClones(wkJyugyou)
            Call sJSetTujyo2(Tteian.intNum, Tteian.intJnum, Tteian.intLEN, Tteian.intSDD, Tteian.intSHH)

        End If
        ' gintSIKO is restored for the caller.
        gintSIKO = wkGCOUNTER
        If TenaLEVEL <= 1 Then
            TeiNow.intNum = 0
            TeiNow.intJnum = 0
            TeiNow.intKnum = 0
        End If

    End Sub


    ''' <summary>
    ''' Re-homes one displaced lesson at depth TenaLEVEL. A direct start finishes the move when the
    ''' stack is empty; otherwise it places this lesson and pops the next waiting lesson into a
    ''' deeper call. A blocked start displaces further lessons, pushes all but the hardest and
    ''' recurses with that one. Every placement is undone after the deeper call, and entries that
    ''' lead nowhere are withdrawn from TeNAMAX. WithOutDD skips one day, and 0 skips none.
    ''' </summary>
    Friend Sub STeianGoNext2(ByRef Tteian As TENAOSI.tblTEIAN, ByRef ANN As Integer, ByVal WithOutDD As Integer, ByVal Automode As Boolean, Optional ByVal IsItSTK As Boolean = False)
        ' Static, so it counts across calls: every sixth call with gintCHUDAN 0 runs DoEvents to
        ' let the window process pending messages.
        Static xu As Integer
        Dim wkjjJ, wkjjS As TENAOSI.tblTEIAN

        Dim dd, hh As Integer
        Dim wkGCOUNTER As Integer
        Dim i2, i3 As Integer
        Dim wkTeian As TENAOSI.tblTEIAN
        Dim wkTari As INMSet()()
        Dim wkGoteians() As TENAOSI.tblTEIAN
        Dim wkcount As Integer
        Dim wkEDA As Integer
        Dim oneNow As Integer
        Dim ochk As Integer
        Dim SKanon As Integer
        Dim oshite As Integer
        Dim bolSikoUp As Boolean
        ochk = 0
        wkGCOUNTER = 0
        wkTeian = Tteian


        ' At level 2, outside mode 2, the budget follows the number of lessons left. With gintSIKO
        ' at least 6, gintLIMIT low and over 20 lessons left, it drops to 5 or 6. With 4 to 9 left
        ' it becomes the saved value, and with 1 to 3 left the saved value plus 2.
        If Not TenaLEVEL = 2 OrElse TeachTeNaMode = 2 Then
        Else

            If gintLIMIT < gintNOKORI * 2 AndAlso gintLIMIT < 120 AndAlso gintSIKO >= 6 AndAlso gintNOKORI > 20 Then
                ' CShort(True) is -1, and gintSIKO is at least 6 here, so only the last term can
                ' count: 6 becomes 5 and any larger value becomes 6.
                gintSIKO = 6 + CShort(gintSIKO <= 3) + CShort(gintSIKO <= 4) + CShort(gintSIKO <= 5) + CShort(gintSIKO <= 6)
            ElseIf gintNOKORI < 10 AndAlso gintNOKORI > 3 Then

                gintSIKO = giSikoBAK
            ElseIf gintNOKORI < 4 AndAlso gintNOKORI > 0 Then
                gintSIKO = giSikoBAK + 2
            End If
        End If




        If gintCHUDAN = 1 Then
            ANN = 0
            GoTo chutan
        End If
        ' Depth budget: each true CShort term tightens it by 3 or 2, and each entry in
        ' gintTeianCNT by 4. The whole adjustment is multiplied by 0 in mode 5, leaving plain
        ' gintSIKO. Example: mode 1, gintSIKO 8, iTeianCNT 4, gintOPTCHO 0 and gintTeianCNT 0 give
        ' 8 - 3 = 5, so the branch stops when level plus stack minus 1 exceeds 5.
        If TenaLEVEL + iSTKCNT - 1 > gintSIKO + (CShort(iTeianCNT > 3 AndAlso Not gintOPTCHO > 0) * 3 + CShort(iTeianCNT > 5) * 3 + CShort(iTeianCNT > 10 AndAlso gintTEIAN = 0) * 3 + CShort(iTeianCNT > 20 AndAlso gintTEIAN = 0) * 3 + CShort(iTeianCNT > 30) * 2 + CShort(iTeianCNT > 40) * 2 - gintTeianCNT * 4 + gintTeianCNT / 4 * CShort(iTeianCNT < 3) + CShort(gintTeianCNT > gintDD) * 3) * -CShort(Not TeachTeNaMode = 5) Then
            ANN = 0
            GoTo chutan
        ElseIf TeachTeNaMode <> 5 AndAlso TenaLEVEL > gintSIKO Then
            ANN = 0
            GoTo chutan
        ElseIf iSTKCNT > 170 Then
            ANN = 0
            GoTo chutan
        ElseIf Not (TeachTeNaMode = 5 AndAlso BolShuffleMode = False) AndAlso ((gintTeianCNT >= (gintSIKO / 16) + 1 AndAlso gintOPTCHO < 1) OrElse (iTeianCNT * gintTeianCNT > 10 + gintSIKO AndAlso gintTeianCNT > 1 + gintOPTCHO)) Then
            ANN = 0
            GoTo chutan
        ElseIf (wkTeianCNT > 0 OrElse TeachTeNaMode <> 5 OrElse BolShuffleMode) AndAlso gintTeianCNT2 > 10 + gintSIKO - CShort(gintOPTCHO = 1) * 30 Then
            ANN = 0
            GoTo chutan

        End If

        ' The level's shared grid is reused, so it is cleared or rebuilt before the check fills
        ' it.
        wkTari = WKtariAR(TenaLEVEL)

        If prin.gintOBIFLG <= 0 Then
            For wkint31 As Integer = 1 To gintDay

                ' Hours 1 and up are reset to defaults, and hour 0 keeps the Free mark from
                ' allocation.
                Array.Clear(wkTari(wkint31), 1, wkTari(wkint31).Length - 1)

            Next
            ' The root's start, or its whole day, is blocked for this lesson only when
            ' F_Bol_LimitAll is set or the lesson shares the relationships chosen in
            ' F_CRLT_LimitDHCRLT with the root proposal. The last two numeric arguments give the
            ' kinds, 1 for regular and 2 for elective.
            If F_Bol_LimitDH Then
                Dim wcheckflg As Boolean = False

                If Not F_Bol_LimitAll Then
                    If TELVL(1).intSJ = 1 Then

                        If Tteian.intSJ = 1 Then
                            wcheckflg = JUGYO(Tteian.intNum).HasCRLTRelationships(Tteian.intJnum, JUGYO(TELVL(1).intNum), TELVL(1).intJnum, 1, 1, F_CRLT_LimitDHCRLT.intC > 0, F_CRLT_LimitDHCRLT.intR > 0, F_CRLT_LimitDHCRLT.intL > 0, F_CRLT_LimitDHCRLT.intT > 0)
                        Else
                            wcheckflg = Sentaku(Tteian.intNum).HasCRLTRelationships(Tteian.intJnum, JUGYO(TELVL(1).intNum), TELVL(1).intJnum, 2, 1, F_CRLT_LimitDHCRLT.intC > 0, F_CRLT_LimitDHCRLT.intR > 0, F_CRLT_LimitDHCRLT.intL > 0, F_CRLT_LimitDHCRLT.intT > 0)
                        End If

                    Else

                        If Tteian.intSJ = 1 Then
                            wcheckflg = JUGYO(Tteian.intNum).HasCRLTRelationships(Tteian.intJnum, Sentaku(TELVL(1).intNum), TELVL(1).intJnum, 1, 2, F_CRLT_LimitDHCRLT.intC > 0, F_CRLT_LimitDHCRLT.intR > 0, F_CRLT_LimitDHCRLT.intL > 0, F_CRLT_LimitDHCRLT.intT > 0)
                        Else
                            wcheckflg = Sentaku(Tteian.intNum).HasCRLTRelationships(Tteian.intJnum, Sentaku(TELVL(1).intNum), TELVL(1).intJnum, 2, 2, F_CRLT_LimitDHCRLT.intC > 0, F_CRLT_LimitDHCRLT.intR > 0, F_CRLT_LimitDHCRLT.intL > 0, F_CRLT_LimitDHCRLT.intT > 0)
                        End If

                    End If
                Else
                    wcheckflg = True
                End If
                If wcheckflg Then
                    If F_Int_LimitDHType = 1 Then
                        wkTari(TELVL(1).intSDD)(TELVL(1).intSHH).RType = -1
                    Else
                        For wkint31 As Integer = 1 To gintHour
                            wkTari(TELVL(1).intSDD)(wkint31).RType = -1

                        Next
                    End If
                End If
            End If


        Else
            ' With gintOBIFLG above 0, fresh cells are built instead of clearing. This grid is a
            ' new array not stored in WKtariAR, and the F_Bol_LimitDH marks are not applied to it.
            wkTari = Array.ConvertAll(wkTari, Function(wkAR As INMSet()) As INMSet()
                                                  wkAR = Array.ConvertAll(wkAR, Function(chNH As INMSet) As INMSet
                                                                                    Return New INMSet(True)
                                                                                End Function)
                                                  wkAR(0).RType = -1
                                                  Return wkAR
                                              End Function)
        End If




        ' Beyond level 7 the phase drops to 1.
        If TenaLEVEL > 7 Then
            CurPhase = 1
        Else
            CurPhase = PhaseOfTeian
        End If

        If wkTeian.intSJ = 1 Then
            ANN = fChkJ2020Auto(wkTeian, wkTari)
        Else
            ANN = fChkS2020AutoNext(wkTeian, wkTari)
        End If
        ' With no direct start and level plus stack already at gintSIKO, no deeper level fits the
        ' budget, so the branch ends.
        If TenaLEVEL + iSTKCNT >= gintSIKO AndAlso ANN = 0 Then

            ANN = 0
            GoTo chutan
        End If
        If gintCHUDAN = 0 Then
            If xu = 5 Then
                System.Windows.Forms.Application.DoEvents()
                xu = 0
            Else
                xu += 1
            End If
        End If


        ' wkGCOUNTER becomes the number of starts that are not Free. When it equals all cells and
        ' there is no direct start, nothing can be tried and the call returns.
        If gintCHUDAN = 0 AndAlso ANN = 0 Then
            Dim tmpPlanD As Integer
            For wkint1 As Integer = 1 To gintDay
                For hhint1 As Integer = 1 To gintHour
                    If wkTari(wkint1)(hhint1).RType = enuINMSetRType.Free Then
                        tmpPlanD += 1
                    End If
                Next
            Next
            wkGCOUNTER = gintDay * gintHour - tmpPlanD
        End If

        If ANN = 0 AndAlso wkGCOUNTER = gintDay * gintHour Then
            Return
        End If

        If TenaLEVEL > 7 Then
            oneNow = 1
        Else
            oneNow = PhaseOfTeian
        End If
        wkcount = 0

        For dd = 1 To gintDay
            If dd <> WithOutDD Then
                For hh = 1 To gintHour
                    ' At level 2, wkTeianCNT is reset for each start.
                    If TenaLEVEL = 2 Then

                        wkTeianCNT = 0
                    End If

                    Select Case wkTari(dd)(hh).RType

                        Case enuINMSetRType.Selection
                            ' A direct start with lessons waiting: the top waiting lesson is read
                            ' without removing it.
                            If iSTKCNT > 0 Then wkjjS = STKTEIAN(iSTKCNT)
                            ' If the top lesson differs from this one, this lesson is placed here
                            ' and the top is popped into a deeper call.
                            If iSTKCNT > 0 AndAlso wkTeian <> wkjjS Then


                                TeAnnEDA += 1

                                sTeianINC(wkTeian, dd, hh)
                                SKanon = TeNAMAX
                                wkEDA = TeAnnEDA
                                If GInt_DoNotShowRedYellow = 3 Then
                                    If wkTeian.intSJ = 1 Then sJSetTujyo0000(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh, wkTeian.intKnum) Else sJSetTujyo2024(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh)


                                Else
                                    If wkTeian.intSJ = 1 Then sJSetTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh, wkTeian.intKnum) Else sJSetTujyo2(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh)


                                End If
                                oshite = iSTKCNT
                                TenaLEVEL += 1
                                iSTKCNT -= 1
                                ' Popping the last waiting lesson at or past the budget raises
                                ' gintSIKO by 3 (minus CShort(True) * 3), but only while it still
                                ' equals giSikoBAK. bolSikoUp records whether that raise happened.
                                bolSikoUp = (iSTKCNT = 0 AndAlso TenaLEVEL >= gintSIKO AndAlso gintSIKO = giSikoBAK)
                                If iSTKCNT = 0 AndAlso TenaLEVEL >= gintSIKO Then
                                    IsISTKTry = True
                                    gintSIKO -= CShort(gintSIKO = giSikoBAK) * 3
                                End If
                                STeianGoNext2(wkjjS, i2, 0, Automode, True)
                                ' Adding CShort(True) * 3 lowers gintSIKO by 3 and undoes the
                                ' raise above. It runs only when the stack is empty again,
                                ' gintSIKO is above giSikoBAK and the raise above was made.
                                If iSTKCNT = 0 AndAlso giSikoBAK < gintSIKO Then
                                    IsISTKTry = False
                                    gintSIKO += CShort(bolSikoUp) * 3
                                End If
                                ' The stack pointer, and below it the popped entry, are put back
                                ' so sibling starts see the same waiting lessons.
                                iSTKCNT = oshite
                                ' wkjjJ is never assigned, so while SwitchTeNA is True this resets
                                ' the deeper TELVL entry to a default proposal.
                                If SwitchTeNA Then TELVL(TenaLEVEL) = wkjjJ

                                TenaLEVEL -= 1
                                If GInt_DoNotShowRedYellow = 3 Then
                                    If wkTeian.intSJ = 1 Then sJOutTujyo0000(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh) Else sJOutTujyo2024(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh)


                                Else
                                    If wkTeian.intSJ = 1 Then sJOutTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh) Else sJOutTujyo2(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh)


                                End If
                                STKTEIAN(oshite) = wkjjS

                                ' If nothing was added below, the entry for this start is
                                ' withdrawn.
                                If TeNAMAX = SKanon Then
                                    TeNAMAX -= 1
                                    TeAnnEDA = wkEDA - 1
                                End If
                            ElseIf iSTKCNT = 0 Then

                                ' No lesson waits, so the chain is complete: the entry is counted,
                                ' ochk rises and SwitchTeNA turns False so that ancestors keep
                                ' their TELVL entries.
                                iTeianCNT += 1
                                wkTeianCNT += 1

                                TeAnnEDA += 1
                                sTeianINC(wkTeian, dd, hh)
                                ochk += 1
                                SwitchTeNA = False

                            Else
                                ' The top waiting lesson is this same lesson, so the call returns
                                ' with ANN 0.
                                ANN = 0
                                Return
                            End If
                        Case enuINMSetRType.Free
                            ' Displacement is skipped in AutoMode once direct starts exist, and
                            ' once there are 22000 entries or more.
                            If TeNAMAX < 22000 AndAlso (Not Automode OrElse ANN <= 0) Then

                                TeAnnEDA += 1
                                sTeianINC(wkTeian, dd, hh)
                                SKanon = TeNAMAX
                                wkEDA = TeAnnEDA


                                ' The number of displacing branches allowed per level shrinks with
                                ' the square of the depth. gintSIKO 8 allows ochk up to 2 at level
                                ' 2 but only 0 at level 3.
                                If ochk <= (gintSIKO / (TenaLEVEL * TenaLEVEL)) Then

                                    wkGoteians = wkTari(dd)(hh).Goteians
                                    If wkGoteians Is Nothing Then

                                        TeNAMAX -= 1
                                        TeAnnEDA = wkEDA - 1
                                        GoTo next_hoel
                                    End If
                                    wkcount = wkGoteians.Length
                                    If wkcount <= 0 Then

                                        TeNAMAX -= 1
                                        TeAnnEDA = wkEDA - 1
                                        GoTo next_hoel
                                    End If

                                    ' The displaced lessons, the waiting ones and the depth
                                    ' together must fit within gintSIKO.
                                    If wkcount + iSTKCNT + TenaLEVEL > gintSIKO Then
                                        TeNAMAX -= 1
                                        TeAnnEDA = wkEDA - 1
                                        GoTo next_hoel
                                    End If

                                    ' The same phase limit as at the root, but judged by length
                                    ' only: oneNow lessons for length 1 and twice oneNow for
                                    ' longer lessons.
                                    If oneNow > 0 AndAlso ((wkTeian.intLEN = 1 AndAlso wkcount > oneNow) OrElse (wkTeian.intLEN > 1 AndAlso wkcount > oneNow * 2)) Then
                                        TeNAMAX -= 1
                                        TeAnnEDA = wkEDA - 1
                                        GoTo next_hoel
                                    End If

                                    If wkcount > 1 Then

                                        Array.Sort(wkGoteians, Function(left As TENAOSI.tblTEIAN, right As TENAOSI.tblTEIAN) As Integer
                                                                   If left.intSJ = 2 Then
                                                                       If right.intSJ = 2 Then
                                                                           Return (Sentaku(right.intNum).intDifficulty2 - Sentaku(left.intNum).intDifficulty2)
                                                                       Else
                                                                           Return (JUGYO(right.intNum).intDifficulty2 - Sentaku(left.intNum).intDifficulty2)
                                                                       End If
                                                                   Else
                                                                       If right.intSJ = 2 Then
                                                                           Return (Sentaku(right.intNum).intDifficulty2 - JUGYO(left.intNum).intDifficulty2)
                                                                       Else
                                                                           Return (JUGYO(right.intNum).intDifficulty2 - JUGYO(left.intNum).intDifficulty2)
                                                                       End If
                                                                   End If
                                                               End Function)

                                    End If
                                    ' oshite keeps the stack top so the push below can be undone
                                    ' after the deeper call.
                                    oshite = iSTKCNT
                                    For i3 = 0 To wkcount - 1

                                        If i3 = 0 Then
                                            wkjjS = wkGoteians(i3)
                                        Else
                                            STKTEIAN(iSTKCNT + i3) = wkGoteians(i3)
                                        End If
                                        If GInt_DoNotShowRedYellow = 3 Then
                                            If wkGoteians(i3).intSJ = 1 Then sJOutTujyo0000(wkGoteians(i3).intNum, wkGoteians(i3).intJnum, wkGoteians(i3).intLEN, dd, wkGoteians(i3).intSHH) Else sJOutTujyo2024(wkGoteians(i3).intNum, wkGoteians(i3).intJnum, wkGoteians(i3).intLEN, dd, wkGoteians(i3).intSHH)


                                        Else
                                            If wkGoteians(i3).intSJ = 1 Then sJOutTujyo(wkGoteians(i3).intNum, wkGoteians(i3).intJnum, wkGoteians(i3).intLEN, dd, wkGoteians(i3).intSHH) Else sJOutTujyo2(wkGoteians(i3).intNum, wkGoteians(i3).intJnum, wkGoteians(i3).intLEN, dd, wkGoteians(i3).intSHH)


                                        End If

                                    Next i3

                                    iSTKCNT += wkcount - 1
                                    STKTEIAN(0).intNum = iSTKCNT

                                    If GInt_DoNotShowRedYellow = 3 Then
                                        If wkTeian.intSJ = 1 Then sJSetTujyo0000(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh, wkTeian.intKnum) Else sJSetTujyo2024(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh)


                                    Else
                                        If wkTeian.intSJ = 1 Then sJSetTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh, wkTeian.intKnum) Else sJSetTujyo2(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh)


                                    End If
                                    ' Deeper call for the hardest displaced lesson.
                                    TenaLEVEL += 1
                                    STeianGoNext2(wkjjS, i2, 0, Automode)
                                    If SwitchTeNA Then TELVL(TenaLEVEL) = wkjjJ
                                    TenaLEVEL -= 1

                                    If GInt_DoNotShowRedYellow = 3 Then
                                        If wkTeian.intSJ = 1 Then sJOutTujyo0000(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh) Else sJOutTujyo2024(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh)


                                    Else
                                        If wkTeian.intSJ = 1 Then sJOutTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh) Else sJOutTujyo2(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, dd, hh)


                                    End If

                                    ' Unlike at the root, every displaced lesson, the first
                                    ' included, is put back in one loop here.
                                    For i3 = 0 To wkcount - 1

                                        If GInt_DoNotShowRedYellow = 3 Then
                                            If wkGoteians(i3).intSJ = 1 Then sJSetTujyo0000(wkGoteians(i3).intNum, wkGoteians(i3).intJnum, wkGoteians(i3).intLEN, dd, wkGoteians(i3).intSHH, wkGoteians(i3).intKnum) Else sJSetTujyo2024(wkGoteians(i3).intNum, wkGoteians(i3).intJnum, wkGoteians(i3).intLEN, dd, wkGoteians(i3).intSHH)


                                        Else
                                            If wkGoteians(i3).intSJ = 1 Then sJSetTujyo(wkGoteians(i3).intNum, wkGoteians(i3).intJnum, wkGoteians(i3).intLEN, dd, wkGoteians(i3).intSHH, wkGoteians(i3).intKnum) Else sJSetTujyo2(wkGoteians(i3).intNum, wkGoteians(i3).intJnum, wkGoteians(i3).intLEN, dd, wkGoteians(i3).intSHH)


                                        End If


                                    Next i3
                                    iSTKCNT = oshite

                                    ' With no new entry the start is withdrawn; otherwise ochk
                                    ' counts a successful branch toward the limit above.
                                    If SKanon = TeNAMAX Then
                                        TeNAMAX -= 1
                                        TeAnnEDA = wkEDA - 1
                                    Else
                                        ochk += 1
                                    End If

                                Else
                                    TeNAMAX -= 1
                                    TeAnnEDA = wkEDA - 1

                                End If
                            End If
                    End Select
next_hoel:
                Next hh

            End If
        Next dd

' Every early stop jumps here and leaves ANN as it was set.
chutan:
    End Sub

End Module
