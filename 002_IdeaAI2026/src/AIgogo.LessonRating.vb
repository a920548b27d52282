' Scores one proposed placement of a lesson block (TenaTEIAN) at a day and period. It checks the
' placement against the timetable grids already filled for its class, teacher and room
' (InClass2020, InTeach2020, InRoom2020), and against global, per-day, per-teacher, per-lesson and
' per-room options. fWatchJ clears the flags on Hyouka, lets fWatchObi mark them when gintOBIFLG
' is positive, then runs its rule checks in a fixed order over shared locals such as intLEN,
' Set_ABC_Add and the neighbour periods before and after the block. A rejecting rule folds 7 into
' Hyouka.StatFLG through fHyoukaADD, sets the result to 7 and jumps to line13250, so later rules
' are skipped. Most softer rules fold 4 into both StatFLG and the result, and checking continues.
Imports IdeaAI2026.prin
Imports IdeaAI2026.Define
Imports IdeaAI2026.Define2
Imports IdeaAI2026.AI2020

Partial Module AIgogo

    ''' <summary>
    ''' Reads intNum, intJnum, intKnum, intDDD, intDHH and intSJ from TenaTEIAN and writes the flags
    ''' of Hyouka. The result starts at 99. It can become 11 or 10 when the lesson or teacher option
    ''' for a period of the block exceeds 89, and it is 7 when a rejecting rule fires. Otherwise it
    ''' is passed through fHyoukaADD(i, 4) or set to 4 by the softer rules. The function's own
    ''' statements never assign TenaTEIAN.
    ''' </summary>
    Public Function fWatchJ(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef Hyouka As tblHYOUKA) As Integer
        Dim i As Integer
        Dim s As Integer
        Dim m As Integer
        Dim j As Integer
        ' Holds strZoku1 of the class in the teacher's neighbouring period during the OPT4 checks;
        ' it is reassigned right before each comparison that reads it.
        Dim strEigyou As String = ""

        Dim intLESSONNO As Integer
        Dim intCLASSNO As Integer
        Dim intTEACHERNO As Integer
        Dim intROOMNO As Integer
        Dim intDDD As Integer
        Dim intDHH As Integer
        Dim intNum As Integer
        Dim intJnum As Integer
        Dim intKnum As Integer
        Dim intLen As Integer
        Dim iLNo As Integer
        Dim iCNo As Integer
        Dim iMAX As Integer
        Dim iR As Integer
        Dim RopOPT As Integer
        Dim intLCOUNTJ As Integer
        Dim intN As Integer
        Dim intW As Integer
        Dim intK As Integer
        Dim intAfterDHH As Integer
        Dim intRoomOPT As Integer
        Dim intNumNext As Integer
        Dim intCRLT As Integer
        Dim iix As Integer
        Dim intKnumNext As Integer
        Dim intChk1JIKAN As Integer

        ' bytCOMDATA1 and intCOMDATA2 are scratch values reused by many checks for a Sentaku index
        ' and a j-number taken from a grid entry; each check assigns them before reading. The
        ' optONAJ check also reuses intCOMDATA2 for the teacher's j-number at intDHH.
        Dim bytCOMDATA1 As Integer
        Dim intCOMDATA2 As Short
        Dim intSchoolNO As Short
        Dim bytLESSONNO_NEXT As Short
        Dim bytCLASSNO_NEXT As Short
        Dim intLESSONNO_NEXT As Integer

        ' Both arrays are filled by TryGetValue as out arguments. int2DANUKA_KNUM receives the
        ' JLLdict lessons of a Sentaku j-number in the ABC scan, and int2NO_CLNUM_KNUM receives
        ' the JCCdict classes used by the room checks.
        Dim int2DANUKA_KNUM() As Integer
        Dim int2NO_CLNUM_KNUM() As Integer
        Dim IntMINUS As Integer
        Dim intHiruMINUS As Integer
        Dim bytAfter As Integer
        ' intTCSR, bln2PDAY and bln2NO_CLNUM are set in the OPT4 section and choose which of its
        ' neighbour tests apply; bln_noABCofClass gates the ABC scan.
        Dim intTCSR As Boolean = False
        Dim bln2PDAY As Boolean = False
        Dim bln2NO_CLNUM As Boolean = False
        Dim bln_noABCofClass As Boolean = False
        ' iStartT and iEndT record the first and last counted periods the teacher already has that
        ' day, for the optMAXKousoku span. intYAFLG and IntMINUS count the morning and afternoon
        ' periods outside the block.
        Dim iStartT As Integer
        Dim iEndT As Integer
        Dim intYAFLG As Integer
        Dim intSP1JKi As Integer
        ' Starts as Nothing and is reused. First it receives this lesson's set from OPTABCdictLL.
        ' The OPT10_2a checks then overwrite it with sets from OPTBeforeCL_ABdictLL,
        ' OPTAfterCL_ABdictLL, OPTBeforeTE_ABdictLL and OPTAfterTE_ABdictLL in turn. The ABC scan
        ' must therefore stay ahead of those checks, or it would test the wrong set.
        Dim Set_ABC_Add As HashSet(Of Integer) = Nothing

        intNum = TenaTEIAN.intNum
        intJnum = TenaTEIAN.intJnum
        intKnum = TenaTEIAN.intKnum
        ' VB names are case-insensitive, so intLen and intLEN are one variable. The value copied
        ' here is replaced by the recount below before anything reads it, so the block length
        ' comes from the JUGYO entries rather than from TenaTEIAN.intLEN.
        intLen = TenaTEIAN.intLEN

        ' Every later test on this entry keys off the class, room, lesson and teacher in CRLT(0)
        ' of the JUGYO entry; no other CRLT row of JUGYO(intNum) is read here.
        intCLASSNO = Define.JUGYO(intNum).CRLT(0).intC
        intROOMNO = Define.JUGYO(intNum).CRLT(0).intR
        intLESSONNO = Define.JUGYO(intNum).CRLT(0).intL
        intTEACHERNO = Define.JUGYO(intNum).CRLT(0).intT
        ' An intSpecialP of 1 exempts the entry from the same-lesson-per-day check guarded by
        ' gintONAJI.
        intSP1JKi = Define.JUGYO(intNum).intSpecialP

        ' bln_noABCofClass ends False only when OPTABCdictLL exists and holds a non-Nothing set
        ' for this lesson. Trace: a Nothing dictionary gives an inner True, negated to False, but
        ' Set_ABC_Add is still Nothing, so the flag becomes True. A missing key gives an inner
        ' False, negated to True. The flag keeps Set_ABC_Add.Contains in the ABC scan from running
        ' on Nothing.
        If Not (AI2020.OPTABCdictLL Is Nothing OrElse AI2020.OPTABCdictLL.TryGetValue(intLESSONNO, Set_ABC_Add)) OrElse Set_ABC_Add Is Nothing Then bln_noABCofClass = True

        ' 99 is the result when nothing changes i. The availability scan below may turn it into 10
        ' or 11, and the softer rules pass it through fHyoukaADD.
        i = 99
        ' Every flag is cleared before fWatchObi runs, so whatever that call sets is kept into the
        ' rule checks, and the caller sees only this evaluation's state.
        Hyouka.StatFLG = 0
        Hyouka.i1JIKANFLG = 0
        Hyouka.iABCFLG = 0
        Hyouka.iAKIFLG = 0
        Hyouka.iDMAXFLG = 0
        Hyouka.iOBIFLG = 0
        Hyouka.iOnajiFLG = 0
        Hyouka.iRMAXFLG = 0
        Hyouka.iYOKOFLG = 0

        ' The same gintOBIFLG switch also silences the soft same-lesson penalty and makes the
        ' consecutive-period rule walk across days instead of within one day.
        If prin.gintOBIFLG > 0 Then Call fWatchObi(TenaTEIAN, Hyouka)

        ' intLEN counts the entries of this JUGYO whose intNKJH j-number equals intJnum, which is
        ' the number of periods the block occupies. Example: numMAX 3 with j-numbers 1, 1, 2 and
        ' intJnum 1 gives intLEN 2.
        intLEN = 0
        m = 1
        While m <= Define.JUGYO(intNum).numMAX
            If intJnum = Define.JUGYO(intNum).intNKJH(m).intJnum Then
                intLEN = intLEN + 1
            End If
            m = m + 1
        End While
        intDDD = TenaTEIAN.intDDD
        intDHH = TenaTEIAN.intDHH
        ' The period just after the block, shifted by intJnum - intKnum like the other neighbour
        ' lookups. Example: intDHH 3, intLEN 2 and intJnum equal to intKnum give 5. The room
        ' checks use it as the following neighbour.
        intAfterDHH = intDHH + intLEN + intJnum - intKnum
        intRoomOPT = Define.JUGYO(intNum).intRoomOpt

        ' Per-day overrides apply only when Gint_OPT_DAYS_ONOFF is non-zero. On a miss,
        ' TryGetValue writes 0 into OPTREN, so the body puts the global gintOPTREN back; on a hit,
        ' the day's value stays.
        Dim OPTREN As Integer = Define.gintOPTREN
        If Define2.Gint_OPT_DAYS_ONOFF <> 0 AndAlso Define2.CLOPT_DAYS_ONOFF.DIC_OPT_OPTREN_ONOFF.TryGetValue(intDDD, OPTREN) = False Then
            OPTREN = Define.gintOPTREN
        End If
        ' Same per-day override pattern. OPTMAX is the fallback daily maximum for teachers whose
        ' own optMAX is not positive.
        Dim OPTMAX As Integer = Define.gintOPTMAX
        If Define2.Gint_OPT_DAYS_ONOFF <> 0 AndAlso Define2.CLOPT_DAYS_ONOFF.DIC_OPT_OPTMAX_ONOFF.TryGetValue(intDDD, OPTMAX) = False Then
            OPTMAX = Define.gintOPTMAX
        End If
        ' For OPT1JKn, OPTTCLSRen and OPTNoTndm, -1 means no per-day entry. The later checks treat
        ' -1 as the strict case: a rejection for the free-period rules, intTCSR enabled, and OPT6
        ' enabled. Any per-day value other than -1 therefore relaxes them.
        Dim OPT1JKn As Integer = -1
        If Define2.Gint_OPT_DAYS_ONOFF <> 0 AndAlso Define2.CLOPT_DAYS_ONOFF.DIC_OPT_OPT1JKN_ONOFF.TryGetValue(intDDD, OPT1JKn) = False Then
            OPT1JKn = -1
        End If
        Dim OPTTCLSRen As Integer = -1
        If Define2.Gint_OPT_DAYS_ONOFF <> 0 AndAlso Define2.CLOPT_DAYS_ONOFF.DIC_OPT_OPTTCLSRen_ONOFF.TryGetValue(intDDD, OPTTCLSRen) = False Then
            OPTTCLSRen = -1
        End If
        Dim OPTNoTndm As Integer = -1
        If Define2.Gint_OPT_DAYS_ONOFF <> 0 AndAlso Define2.CLOPT_DAYS_ONOFF.DIC_OPT_OPTNoTndm_ONOFF.TryGetValue(intDDD, OPTNoTndm) = False Then
            OPTNoTndm = -1
        End If

        ' Marks a block that would straddle the break after period gintHiruyasumi when its length
        ' would fit in the morning or the afternoon alone. Example: gintHiruyasumi 4, gintHour 6,
        ' intLEN 2, intDHH 4, offset 0 gives start 4 ≤ 4 and end 5 > 4, so the test holds. Only
        ' StatFLG receives the 7 here; i and the flow continue unchanged.
        If Define.GintNoOverHiruyasumi > 0 AndAlso Define.gintHiruyasumi > 0 AndAlso _
        (intLEN <= Define.gintHiruyasumi OrElse intLEN <= Define.gintHour - Define.gintHiruyasumi) _
        AndAlso intDHH - intKnum + intJnum <= Define.gintHiruyasumi AndAlso intDHH + intLEN - intKnum + intJnum - 1 > Define.gintHiruyasumi Then
            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
        End If

        ' Walks the block's periods from intDHH. It stops quietly at a period outside 0..gintHour,
        ' at a period whose gintKihon value is 0, 17 or 57, or at one with a class option of 0. A
        ' lesson option above 89 sets i to 11 and a teacher option above 89 sets 10, both ending
        ' the walk. These results do not jump to the exit, so later rules may still overwrite i.
        For intN = 1 To intLEN
            iR = intDHH + intN - 1
            If iR > Define.gintHour OrElse iR < 0 Then Exit For
            If Not (Define.gintKihon.iNM(intDDD, iR) <> 0 AndAlso Define.gintKihon.iNM(intDDD, iR) <> 17 AndAlso Define.gintKihon.iNM(intDDD, iR) <> 57) OrElse _
                Define.Class_Renamed(intCLASSNO).iOPT.iNM(intDDD, iR) = 0 Then Exit For

            ' The lesson is tested before the teacher, so when both exceed 89 in the same period
            ' the result is 11.
            If Define.Lesson(intLESSONNO).iOPT.iNM(intDDD, iR) > 89 Then
                i = 11
                Exit For
            End If
            If Define.Teach(intTEACHERNO).iOPT.iNM(intDDD, iR) > 89 Then
                i = 10
                Exit For
            End If
        Next

        ' The rule checks inside run unless gSPFlgUnlockAll is non-zero and gstrOptionState equals
        ' 4. In that case only the same-period spread check and the room capacity check after this
        ' block apply.
        If Define.gSPFlgUnlockAll = 0 OrElse Define.gstrOptionState <> 4 Then
            ' fLLDaysRun is consulted when the lesson has int2DayRun, numMAX is at least 2, and
            ' either numMAX is exactly 2 or int2DayOnly2 is not positive. A return of 37 rejects;
            ' 0 and any other value let checking continue.
            If Define.Lesson(intLESSONNO).int2DayRun > 0 AndAlso Define.JUGYO(intNum).numMAX >= 2 AndAlso (Define.JUGYO(intNum).numMAX <= 2 OrElse Define.Lesson(intLESSONNO).int2DayOnly2 <= 0) Then
                Select Case fLLDaysRun(intLESSONNO, intCLASSNO, intDDD, intJnum, TenaTEIAN.intNum, TenaTEIAN.intSJ)
                    Case 0 '' 正常
                    Case 37
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                        i = 7
                        GoTo line13250
                End Select
            End If

            '' OPT11_1日2時間講座_複数講座 午後はすべて同じ講座
            If Define.JUGYO(intNum).numMAX >= 2 AndAlso intDHH > Define.gintHiruyasumi AndAlso Define.Lesson(intLESSONNO).intCareAFTN = 1 AndAlso _
            Define.JUGYO(intNum).numMAX <> intLen Then
                ' Applies to blocks starting after gintHiruyasumi, for lessons with intCareAFTN 1,
                ' when the block does not cover the whole entry (numMAX differs from intLen). Only
                ' a return of 40 from fLL2NoAfterNoonJ rejects.
                Select Case fLL2NoAfterNoonJ(intNum, intLESSONNO, intJnum)
                    Case 0 '' 正常
                    Case 40
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                        i = 7
                        GoTo line13250
                End Select
            End If

            ' Same-lesson-per-day rule. Lessons with int2PDay 1 delegate to fLLPerDaysJ, where 30
            ' or 36 reject and 0 or 23 pass. Otherwise the class's grid for the day is scanned
            ' directly below.
            If Define.gintONAJI > 0 AndAlso intSP1JKi <> 1 Then
                If Define.Lesson(intLESSONNO).int2PDay = 1 Then
                    Select Case fLLPerDaysJ(intNum, intLESSONNO, intCLASSNO, intDDD, intDHH, intJnum, 1)
                        Case 0
                        Case 23
                        Case 30, 36
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            i = 7
                            GoTo line13250
                    End Select
                Else
                    '' 他の授業で同じ講座にあたっている
                    For intW = 1 To Define.gintHour
                        ' Every period of the class's day is examined, including the block's own.
                        ' Once iOnajiFLG is 1, the remaining periods fail this test and are
                        ' skipped.
                        If Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNumZero > 0 AndAlso Hyouka.iOnajiFLG = 0 Then
                            intN = Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNumZero

                            For intLCOUNTJ = 1 To intN
                                ' An intHOPT below 29 marks an entry that indexes Define.JUGYO; 29
                                ' and above index Define.Sentaku. Elsewhere in this function the
                                ' same split appears as the case lists 10–13, 20–23 and 30–33,
                                ' 40–43.
                                If Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNKJH_AR(intLCOUNTJ).intHOPT < 29 Then
                                    ' A hit is the same lesson in another JUGYO entry or in
                                    ' another j-number of this one. The block's own entry with the
                                    ' same intJnum therefore does not count against itself.
                                    If Define.JUGYO(Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNKJH_AR(intLCOUNTJ).intNum).CRLT(0).intL = intLESSONNO AndAlso _
                                    (Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNKJH_AR(intLCOUNTJ).intNum <> intNum OrElse Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNKJH_AR(intLCOUNTJ).intJnum <> intJnum) Then
                                        Hyouka.iOnajiFLG = 1

                                        If Define.gintONAJI > 0 Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            i = 7
                                            GoTo line13250
                                        End If
                                        If prin.gintOBIFLG <= 0 Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                            i = fHyoukaADD(i, 4)
                                        End If

                                        ' Leaves the entry loop; the outer period loop then skips
                                        ' the remaining periods because iOnajiFLG is set.
                                        Exit For
                                    End If
                                Else
                                    ' With gintONAJIJS 0, Sentaku entries are also searched. A
                                    ' CRLT row with this lesson and a "○" mark in jFlg for the
                                    ' entry's j-number counts as the same lesson. jFlg is read at
                                    ' intCOMDATA2 - 1, so j-number 1 reads jFlg(0), and the
                                    ' intCOMDATA2 > 0 test keeps the index from going negative.
                                    If Define.gintONAJIJS = 0 Then
                                        intCOMDATA2 = Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNKJH_AR(intLCOUNTJ).intJnum
                                        For intCRLT = 1 To Define.Sentaku(Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNKJH_AR(intLCOUNTJ).intNum).intCRLTMAX
                                            If intCOMDATA2 > 0 AndAlso Define.Sentaku(Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNKJH_AR(intLCOUNTJ).intNum).CRLT(intCRLT).intL = intLESSONNO AndAlso Define.Sentaku(Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNKJH_AR(intLCOUNTJ).intNum).CRLT(intCRLT).jFlg(intCOMDATA2 - 1) = "○"c Then
                                                Hyouka.iOnajiFLG = 1
                                                If Define.gintONAJI > 0 Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    i = 7
                                                    GoTo line13250
                                                End If
                                                If prin.gintOBIFLG <= 0 Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                                    i = fHyoukaADD(i, 4)
                                                End If
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            Next

                        End If
                    Next
                End If
            End If

            '' 全授業において ABCの時　クラス配置済
            For intW = 1 To Define.gintHour
                If Hyouka.iABCFLG = 0 AndAlso bln_noABCofClass = False Then
                    ' The block's own periods intDHH..intDHH + intLEN - 1 are excluded here,
                    ' without the intJnum - intKnum shift used by the neighbour checks.
                    If Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNumZero > 0 AndAlso (intW < intDHH OrElse intW > intDHH + intLEN - 1) Then
                        intN = Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNumZero
                        For intLCOUNTJ = 1 To intN
                            intNumNext = Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNKJH_AR(intLCOUNTJ).intNum

                            Select Case Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNKJH_AR(intLCOUNTJ).intHOPT
                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                    intLESSONNO_NEXT = Define.JUGYO(intNumNext).CRLT(0).intL
                                    ' Set_ABC_Add is non-Nothing at this point because
                                    ' bln_noABCofClass is False.
                                    If Set_ABC_Add.Contains(intLESSONNO_NEXT) Then
                                        Hyouka.iABCFLG = 1 '' AB確定
                                        If Define.gintABC = 1 Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            i = 7
                                            GoTo line13250
                                        End If
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                        i = fHyoukaADD(i, 4)
                                        ' Stops after the first JUGYO hit in the period, so such a
                                        ' period folds in 4 once.
                                        Exit For
                                    End If

                                    Continue For
                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                    ' For a Sentaku entry, each listed lesson that is in the ABC
                                    ' set folds in another 4, since this loop has no Exit For. A
                                    ' j-number missing from JLLdict is skipped by TryGetValue.
                                    If Define.Sentaku(intNumNext).JLLdict.TryGetValue(Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intW).IntNKJH_AR(intLCOUNTJ).intJnum, int2DANUKA_KNUM) Then
                                        For Each AA As Integer In int2DANUKA_KNUM
                                            If Set_ABC_Add.Contains(AA) = True Then
                                                Hyouka.iABCFLG = 1 '' AB確定
                                                If Define.gintABC = 1 Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    i = 7
                                                    GoTo line13250
                                                Else
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                                    i = fHyoukaADD(i, 4)
                                                End If
                                            End If
                                        Next
                                    End If

                                    Continue For
                                Case Else
                                    Continue For
                            End Select
                        Next
                    End If
                End If
            Next

            '' OPT10_2a_連続授業_類似講座 クラス
            If Define.GintAfter_CLAB = 1 AndAlso Define.gintOPTAfterCLMAX > 0 Then
                '' 前に入っている
                If intDHH > 1 AndAlso intDHH - 1 + intJnum - intKnum <> Define.gintHiruyasumi Then
                    If Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNumZero > 0 Then
                        ' From here on, Set_ABC_Add holds the set from OPTBeforeCL_ABdictLL, no
                        ' longer the ABC set.
                        If Define.GintAfter_CLAB = 1 AndAlso AI2020.OPTBeforeCL_ABdictLL.TryGetValue(intLESSONNO, Set_ABC_Add) = True Then
                            Select Case Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intHOPT
                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                    intLESSONNO_NEXT = Define.JUGYO(Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intNum).CRLT(0).intL
                                    If Set_ABC_Add.Contains(intLESSONNO_NEXT) Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        i = 7
                                        GoTo line13250
                                    End If
                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                    '' 選択
                                    bytCOMDATA1 = Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intNum
                                    intCOMDATA2 = Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intJnum
                                    ' Unlike the ABC scan, this reads JLLdict without TryGetValue,
                                    ' so the neighbour's j-number must be a key of that Sentaku's
                                    ' JLLdict.
                                    For Each LNO_NEXT As Integer In Define.Sentaku(bytCOMDATA1).JLLdict(intCOMDATA2)
                                        If Set_ABC_Add.Contains(LNO_NEXT) Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            i = 7
                                            GoTo line13250
                                        End If
                                    Next
                            End Select
                        End If
                    End If
                End If

                ' The following neighbour is the period after the block, shifted by intJnum -
                ' intKnum. It is skipped when the block ends at gintHour or when that neighbour is
                ' the first period after the break. Example: gintHiruyasumi 4, intDHH 3, intLEN 2,
                ' offset 0 gives 5, which equals 4 + 1 and is skipped.
                If intDHH + intLEN - 1 < Define.gintHour AndAlso intDHH + intLEN + intJnum - intKnum <> Define.gintHiruyasumi + 1 Then
                    If Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNumZero > 0 Then
                        ' Set_ABC_Add is replaced again, now by this lesson's set from
                        ' OPTAfterCL_ABdictLL.
                        If Define.GintAfter_CLAB = 1 AndAlso AI2020.OPTAfterCL_ABdictLL.TryGetValue(intLESSONNO, Set_ABC_Add) = True Then
                            Select Case Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intHOPT
                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                    intLESSONNO_NEXT = Define.JUGYO(Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intNum).CRLT(0).intL
                                    If Set_ABC_Add.Contains(intLESSONNO_NEXT) Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        i = 7
                                        GoTo line13250
                                    End If
                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                    '' 選択
                                    bytCOMDATA1 = Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intNum
                                    intCOMDATA2 = Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intJnum
                                    For Each LNO_NEXT As Integer In Define.Sentaku(bytCOMDATA1).JLLdict(intCOMDATA2)
                                        If Set_ABC_Add.Contains(LNO_NEXT) Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            i = 7
                                            GoTo line13250
                                        End If
                                    Next
                            End Select
                        End If
                    End If
                End If
            End If

            '' OPT10_2a_連続授業_類似講座 教員
            If Define.GintAfter_TEAB = 1 AndAlso Define.gintOPTAfterTEMAX > 0 Then
                '' 前に入っている
                If intDHH > 1 AndAlso intDHH - 1 + intJnum - intKnum <> Define.gintHiruyasumi Then
                    If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNumZero > 0 Then
                        If Define.GintAfter_TEAB = 1 AndAlso AI2020.OPTBeforeTE_ABdictLL.TryGetValue(intLESSONNO, Set_ABC_Add) = True Then
                            Select Case Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intHOPT
                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                    intLESSONNO_NEXT = Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intNum).CRLT(0).intL
                                    If Set_ABC_Add.Contains(intLESSONNO_NEXT) Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        i = 7
                                        GoTo line13250
                                    End If
                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                    bytCOMDATA1 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intNum
                                    intCOMDATA2 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intJnum
                                    For Each LNO_NEXT As Integer In Define.Sentaku(bytCOMDATA1).JLLdict(intCOMDATA2)
                                        If Set_ABC_Add.Contains(LNO_NEXT) Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            i = 7
                                            GoTo line13250
                                        End If
                                    Next
                            End Select
                        End If
                    End If
                End If

                If intDHH + intLEN - 1 < Define.gintHour AndAlso intDHH + intLEN + intJnum - intKnum <> Define.gintHiruyasumi + 1 Then
                    If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNumZero > 0 Then
                        If Define.GintAfter_TEAB = 1 AndAlso AI2020.OPTAfterTE_ABdictLL.TryGetValue(intLESSONNO, Set_ABC_Add) = True Then
                            Select Case Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intHOPT
                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                    intLESSONNO_NEXT = Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intNum).CRLT(0).intL
                                    If Set_ABC_Add.Contains(intLESSONNO_NEXT) Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        i = 7
                                        GoTo line13250
                                    End If
                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                    bytCOMDATA1 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intNum
                                    intCOMDATA2 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intJnum
                                    For Each LNO_NEXT As Integer In Define.Sentaku(bytCOMDATA1).JLLdict(intCOMDATA2)
                                        If Set_ABC_Add.Contains(LNO_NEXT) Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            i = 7
                                            GoTo line13250
                                        End If
                                    Next
                            End Select
                        End If
                    End If
                End If
            End If

            ' The teacher's own daily maximum wins. When it is not positive, the day-adjusted
            ' OPTMAX is used, and a non-positive result disables the total-count test further
            ' down.
            iMAX = Define.Teach(intTEACHERNO).optMAX
            If iMAX <= 0 Then iMAX = OPTMAX

            '' OPT4_序論
            bln2PDAY = False  '' 同学年
            intTCSR = False  '' 同時刻
            bln2NO_CLNUM = False  '' 同学校種

            ' intTCSR is enabled by the global or teacher option only when no per-day OPTTCLSRen
            ' value exists for this day.
            If Define.gintTCLSRen > 0 OrElse Define.Teach(intTEACHERNO).optTCLSRen > 0 Then
                If OPTTCLSRen = -1 Then intTCSR = True  '' 異クラス最優先
            End If
            If Define.Teach(intTEACHERNO).optSameGakunen > 0 Then bln2PDAY = True '' 同学年
            If Define.Teach(intTEACHERNO).optSameSchoolREN > 0 Then bln2NO_CLNUM = True

            ' AndAlso binds tighter than OrElse, so this reads intTCSR OrElse bln2PDAY OrElse
            ' (bln2NO_CLNUM AndAlso the class has a non-zero intSchool).
            If intTCSR OrElse bln2PDAY OrElse bln2NO_CLNUM AndAlso Define.Class_Renamed(intCLASSNO).intSchool <> 0 Then
                ' Teacher's preceding neighbour, with the same shift and break rule as OPT10_2a.
                ' For a JUGYO entry: intTCSR rejects the same class; bln2PDAY rejects a class
                ' whose non-empty strZoku1 differs from this class's; bln2NO_CLNUM rejects a
                ' non-zero intSchool that differs.
                If intDHH > 1 AndAlso intDHH - 1 + intJnum - intKnum <> Define.gintHiruyasumi Then
                    If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNumZero > 0 Then
                        Select Case Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intHOPT

                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                If intTCSR AndAlso Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intNum).CRLT(0).intC = intCLASSNO Then
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    i = 7
                                    GoTo line13250
                                End If
                                strEigyou = Define.Class_Renamed(Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1

                                If bln2PDAY AndAlso Define.Class_Renamed(intCLASSNO).strZoku1 <> "" AndAlso strEigyou <> "" AndAlso Define.Class_Renamed(intCLASSNO).strZoku1 <> strEigyou Then
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    i = 7
                                    GoTo line13250
                                End If
                                intSchoolNO = Define.Class_Renamed(Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool
                                If bln2NO_CLNUM AndAlso intSchoolNO <> 0 AndAlso Define.Class_Renamed(intCLASSNO).intSchool <> intSchoolNO Then
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    i = 7
                                    GoTo line13250
                                End If

                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                bytCOMDATA1 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intNum
                                intCOMDATA2 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intJnum
                                ' A Sentaku neighbour counts only when CannotIn is False and this
                                ' teacher is listed in JTTdict for its j-number. The three tests
                                ' then run against every class listed in JCCdict for that
                                ' j-number, and any match rejects. JCCdict is indexed directly, so
                                ' it must also hold that key.
                                If Define.Sentaku(bytCOMDATA1).CannotIn = False _
                                AndAlso Define.Sentaku(bytCOMDATA1).JTTdict.ContainsKey(intCOMDATA2) _
                                AndAlso Array.Exists(Define.Sentaku(bytCOMDATA1).JTTdict(intCOMDATA2), Function(x) x = intTEACHERNO) Then
                                    If intTCSR AndAlso Array.Exists(Define.Sentaku(bytCOMDATA1).JCCdict(intCOMDATA2), Function(x) x = intCLASSNO) Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        i = 7
                                        GoTo line13250
                                    End If
                                    If bln2PDAY AndAlso Define.Class_Renamed(intCLASSNO).strZoku1 <> "" _
                                    AndAlso Array.Exists(Define.Sentaku(bytCOMDATA1).JCCdict(intCOMDATA2), Function(x) Define.Class_Renamed(x).strZoku1 <> "" AndAlso Define.Class_Renamed(x).strZoku1 <> Define.Class_Renamed(intCLASSNO).strZoku1) Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        i = 7
                                        GoTo line13250
                                    End If
                                    If bln2NO_CLNUM AndAlso Array.Exists(Define.Sentaku(bytCOMDATA1).JCCdict(intCOMDATA2), Function(x) Define.Class_Renamed(x).intSchool <> 0 AndAlso Define.Class_Renamed(intCLASSNO).intSchool <> Define.Class_Renamed(x).intSchool) Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        i = 7
                                        GoTo line13250
                                    End If
                                End If
                        End Select
                    End If
                End If

                ' The same three tests, applied to the teacher's following neighbour after the
                ' block.
                If intDHH + intLEN - 1 < Define.gintHour AndAlso intDHH + intLEN + intJnum - intKnum <> Define.gintHiruyasumi + 1 Then
                    If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNumZero > 0 Then
                        Select Case Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intHOPT

                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                If intTCSR AndAlso Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intNum).CRLT(0).intC = intCLASSNO Then
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    i = 7
                                    GoTo line13250
                                End If
                                strEigyou = Define.Class_Renamed(Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1
                                If bln2PDAY AndAlso Define.Class_Renamed(intCLASSNO).strZoku1 <> "" AndAlso strEigyou <> "" AndAlso Define.Class_Renamed(intCLASSNO).strZoku1 <> strEigyou Then
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    i = 7
                                    GoTo line13250
                                End If

                                intSchoolNO = Define.Class_Renamed(Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool
                                If bln2NO_CLNUM AndAlso intSchoolNO <> 0 AndAlso Define.Class_Renamed(intCLASSNO).intSchool <> intSchoolNO Then
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    i = 7
                                    GoTo line13250
                                End If

                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                bytCOMDATA1 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intNum
                                intCOMDATA2 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intJnum
                                If Define.Sentaku(bytCOMDATA1).CannotIn = False _
                                AndAlso Define.Sentaku(bytCOMDATA1).JTTdict.ContainsKey(intCOMDATA2) _
                                AndAlso Array.Exists(Define.Sentaku(bytCOMDATA1).JTTdict(intCOMDATA2), Function(x) x = intTEACHERNO) Then
                                    If intTCSR AndAlso Array.Exists(Define.Sentaku(bytCOMDATA1).JCCdict(intCOMDATA2), Function(x) x = intCLASSNO) Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        i = 7
                                        GoTo line13250
                                    End If
                                    If bln2PDAY AndAlso Define.Class_Renamed(intCLASSNO).strZoku1 <> "" _
                                    AndAlso Array.Exists(Define.Sentaku(bytCOMDATA1).JCCdict(intCOMDATA2), Function(x) Define.Class_Renamed(x).strZoku1 <> "" AndAlso Define.Class_Renamed(x).strZoku1 <> Define.Class_Renamed(intCLASSNO).strZoku1) Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        i = 7
                                        GoTo line13250
                                    End If
                                    If bln2NO_CLNUM AndAlso Array.Exists(Define.Sentaku(bytCOMDATA1).JCCdict(intCOMDATA2), Function(x) Define.Class_Renamed(x).intSchool <> 0 AndAlso Define.Class_Renamed(intCLASSNO).intSchool <> Define.Class_Renamed(x).intSchool) Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        i = 7
                                        GoTo line13250
                                    End If
                                End If
                        End Select
                    End If
                End If
            End If

            ' optNoSameSchoolPDay checks the teacher's whole day, not just the neighbours, and
            ' only the first entry of each period. A JUGYO entry whose class has a non-zero
            ' intSchool different from this class's rejects. For a Sentaku entry, the test instead
            ' rejects when this class itself is listed in JCCdict for its j-number.
            If Define.Teach(intTEACHERNO).optNoSameSchoolPDay <> 0 AndAlso Define.Class_Renamed(intCLASSNO).intSchool > 0 Then
                '' 教員のその日の講義時間中を見る
                For intW = 1 To Define.gintHour
                    Select Case Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intW).IntNKJH_AR(1).intHOPT
                        Case 10, 11, 12, 13, 20, 21, 22, 23
                            If Define.Class_Renamed(Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intW).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool > 0 AndAlso Define.Class_Renamed(intCLASSNO).intSchool <> Define.Class_Renamed(Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intW).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool Then
                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                i = 7
                                GoTo line13250
                            End If
                            Continue For
                        ' The Sentaku codes leave the Select and reach the JCCdict test below.
                        ' Other codes, and JUGYO entries that passed, go on to the next period.
                        Case 30, 31, 32, 33, 40, 41, 42, 43

                        Case Else
                            Continue For
                    End Select
                    bytCOMDATA1 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intW).IntNKJH_AR(1).intNum
                    intCOMDATA2 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intW).IntNKJH_AR(1).intJnum
                    ' JCCdict is indexed directly here, so the entry's j-number must be a key.
                    If Array.Exists(Define.Sentaku(bytCOMDATA1).JCCdict(intCOMDATA2), Function(x) x = intCLASSNO) Then
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                        i = 7
                        GoTo line13250
                    End If
                Next
            End If

            '' OPT6_異クラス連日NG
            If Define.gintNoTndm > 0 AndAlso Trim(Define.Lesson(intLESSONNO).strZoku2) <> "" AndAlso OPTNoTndm = -1 Then
                If intDHH > 1 AndAlso intDHH - 1 + intJnum - intKnum <> Define.gintHiruyasumi Then
                    If Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNumZero > 0 Then
                        ' On this preceding side only HOPT codes 10, 13, 20, 23 and 30, 33, 40, 43
                        ' are tested. The following side tests the full 10–13, 20–23 and 30–33,
                        ' 40–43 lists.
                        Select Case Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intHOPT
                            Case 10, 13, 20, 23
                                If Define.Lesson(Define.JUGYO(Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 = Define.Lesson(intLESSONNO).strZoku2 Then
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    i = 7
                                    GoTo line13250
                                End If

                            Case 30, 33, 40, 43
                                '' 選択
                                bytCOMDATA1 = Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intNum
                                intCOMDATA2 = Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH - 1 + intJnum - intKnum).IntNKJH_AR(1).intJnum
                                ' For a Sentaku neighbour, rejection needs all three: intLESSONNO
                                ' appears in the JCCdict array for the j-number, the j-number is
                                ' at most numMAX, and intLESSONNO appears in the JLLdict array.
                                If Define.Sentaku(bytCOMDATA1).JCCdict.ContainsKey(intCOMDATA2) AndAlso Array.Exists(Define.Sentaku(bytCOMDATA1).JCCdict(intCOMDATA2), Function(x) x = intLESSONNO) Then
                                    If intCOMDATA2 <= Define.Sentaku(bytCOMDATA1).numMAX Then
                                        If Define.Sentaku(bytCOMDATA1).JLLdict.ContainsKey(intCOMDATA2) AndAlso Array.Exists(Define.Sentaku(bytCOMDATA1).JLLdict(intCOMDATA2), Function(x) x = intLESSONNO) Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            i = 7
                                            GoTo line13250
                                        End If
                                    End If
                                End If
                        End Select
                    End If
                End If
                If intDHH + intLEN - 1 < Define.gintHour AndAlso intDHH + intLEN + intJnum - intKnum <> Define.gintHiruyasumi + 1 Then
                    If Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNumZero > 0 Then
                        Select Case Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intHOPT
                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                If Define.Lesson(Define.JUGYO(Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 = Define.Lesson(intLESSONNO).strZoku2 Then
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    i = 7
                                    GoTo line13250
                                End If

                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                '' 選択
                                bytCOMDATA1 = Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intNum
                                intCOMDATA2 = Define2.InClass2020(intCLASSNO).DDHH(intDDD)(intDHH + intLEN + intJnum - intKnum).IntNKJH_AR(1).intJnum
                                If Define.Sentaku(bytCOMDATA1).JCCdict.ContainsKey(intCOMDATA2) AndAlso Array.Exists(Define.Sentaku(bytCOMDATA1).JCCdict(intCOMDATA2), Function(x) x = intLESSONNO) Then
                                    If intCOMDATA2 <= Define.Sentaku(bytCOMDATA1).numMAX Then
                                        If Define.Sentaku(bytCOMDATA1).JLLdict.ContainsKey(intCOMDATA2) AndAlso Array.Exists(Define.Sentaku(bytCOMDATA1).JLLdict(intCOMDATA2), Function(x) x = intLESSONNO) Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            i = 7
                                            GoTo line13250
                                        End If
                                    End If
                                End If
                        End Select
                    End If
                End If
            End If

            ' Daily load rules. They apply to teachers with an AM, PM or span limit, or whose
            ' strZoku5 differs from the literal and who have a positive iMAX (AndAlso binds before
            ' OrElse). They also require a counting lesson (intNOCount 0).
            If (Define.Teach(intTEACHERNO).optMAXAM > 0 OrElse Define.Teach(intTEACHERNO).optMAXPM > 0 OrElse Define.Teach(intTEACHERNO).optMAXKousoku > 0 OrElse Define.Teach(intTEACHERNO).strZoku5 <> "非常勤" AndAlso (iMAX > 0)) AndAlso Define.Lesson(intLESSONNO).intNOCount = 0 Then
                s = 0
                intYAFLG = 0
                IntMINUS = 0
                iStartT = 0
                iEndT = 0
                ' Collects the teacher's counted periods that day outside the block's interior.
                ' The test m <= intDHH OrElse m >= intDHH + intLEN - 1 admits the block's first
                ' and last periods and everything outside them. A Sentaku entry's lesson is taken
                ' from the first CRLT row taught by this teacher.
                For m = 1 To Define.gintHour
                    If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNumZero > 0 AndAlso (m <= intDHH OrElse m >= intDHH + intLEN - 1) Then
                        If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intHOPT < 29 Then
                            iLNo = Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intNum).CRLT(0).intL
                        Else
                            bytCOMDATA1 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intNum
                            For j = 1 To Define.Sentaku(bytCOMDATA1).intCRLTMAX
                                If Define.Sentaku(bytCOMDATA1).CRLT(j).intT = intTEACHERNO Then
                                    iLNo = Define.Sentaku(bytCOMDATA1).CRLT(j).intL
                                    Exit For
                                End If
                            Next
                        End If
                        ' Only lessons with intNOCount 0 count toward the limits and the span.
                        If Define.Lesson(iLNo).intNOCount = 0 Then   '' noCountでない講座か
                            If iStartT = 0 Then iStartT = m
                            iEndT = m
                            ' Periods of this block, or holding this same block, widen the span
                            ' but are not added to s, since intLEN adds them in the tests below.
                            If (m >= intDHH AndAlso m <= intDHH + intLEN - 1) OrElse Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intHOPT < 29 AndAlso Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intNum = intNum AndAlso Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intJnum = intJnum Then
                                s = s
                            Else
                                ' Periods up to gintHiruyasumi count as morning (intYAFLG) and
                                ' later ones as afternoon (IntMINUS); s counts both.
                                If m <= Define.gintHiruyasumi Then
                                    intYAFLG = intYAFLG + 1
                                Else
                                    IntMINUS = IntMINUS + 1
                                End If
                                s = s + 1
                            End If
                        End If
                    Else
                        If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNumZero > 0 AndAlso (m >= intDHH AndAlso m <= intDHH + intLEN - 1) Then
                            m = m
                        End If
                    End If
                Next
                ' Total limit: counted periods elsewhere plus the block. Example: s 3, intLEN 2
                ' and iMAX 4 give 5 > 4, so iDMAXFLG is set and the placement rejected.
                If iMAX > 0 AndAlso s + intLEN > iMAX Then
                    Hyouka.iDMAXFLG = 1
                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                    i = 7
                    GoTo line13250
                End If
                If Define.Teach(intTEACHERNO).optMAXKousoku > 0 Then
                    ' The span from the first to the last counted period shrinks by one when
                    ' optMAXKousokuHiruyasumi is set and the span crosses the break. Example:
                    ' periods 2 and 6 with gintHiruyasumi 4 give 6 - 2 - 1 + 1 = 4, which exceeds
                    ' an optMAXKousoku of 3.
                    intHiruMINUS = If(Define.Teach(intTEACHERNO).optMAXKousokuHiruyasumi > 0 AndAlso iStartT <= Define.gintHiruyasumi AndAlso iEndT > Define.gintHiruyasumi, 1, 0)
                    If iEndT - iStartT - intHiruMINUS + 1 > Define.Teach(intTEACHERNO).optMAXKousoku Then
                        Hyouka.iDMAXFLG = 1
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                        i = 7
                        GoTo line13250
                    End If
                End If

                ' The morning limit applies when the block starts by period gintHiruyasumi, adding
                ' intLEN to the morning periods elsewhere. Example: intYAFLG 2, intLEN 2 and
                ' optMAXAM 3 give 4 > 3.
                If intDHH <= Define.gintHiruyasumi AndAlso Define.Teach(intTEACHERNO).optMAXAM > 0 Then
                    If intYAFLG + intLEN > Define.Teach(intTEACHERNO).optMAXAM Then
                        Hyouka.iDMAXFLG = 1
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                        i = 7
                        GoTo line13250
                    End If
                End If

                ' The afternoon limit applies to blocks starting after gintHiruyasumi, counted the
                ' same way from IntMINUS.
                If intDHH > Define.gintHiruyasumi AndAlso Define.Teach(intTEACHERNO).optMAXPM > 0 Then
                    If IntMINUS + intLEN > Define.Teach(intTEACHERNO).optMAXPM Then
                        Hyouka.iDMAXFLG = 1
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                        i = 7
                        GoTo line13250
                    End If
                End If
            End If

            '' OPT3_連続授業不可
            If Define.Teach(intTEACHERNO).optRENs > 0 Then
                RopOPT = Define.Teach(intTEACHERNO).optRENs
            Else
                RopOPT = OPTREN
            End If
            ' bytAfter is zero when either the global or the teacher break setting is zero; the
            ' break after gintHiruyasumi then ends a run.
            bytAfter = Define.gintOPTRENBRK * Define.Teach(intTEACHERNO).optRENBRK

            ' Skipped for teachers with optRENZOK set, or when no limit is in force.
            If Define.Teach(intTEACHERNO).optRENZOK = 0 AndAlso RopOPT > 0 Then
                ' Same-day walk, used when gintOBIFLG is not positive. It counts backward from
                ' intDHH while the teacher holds counted lessons, then forward from intDHH + 1. A
                ' free period, an intNOCount lesson, or the break (when bytAfter is 0) ends each
                ' direction. Example: RopOPT 2, counted lessons at periods 1 and 2, block at 3:
                ' the backward walk counts 3, 2, 1, s reaches 3 > 2, and the placement is
                ' rejected.
                If prin.gintOBIFLG <= 0 Then
                    s = 0 '' 連日状況　初期化
                    intK = intDHH
                    intW = intDHH + intLEN - 1
                    If intDHH > 0 Then
                        For m = intDHH To 1 Step -1
                            ' Period intDHH is counted even when the teacher's grid is empty
                            ' there, because it is the block itself.
                            If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNumZero > 0 OrElse m = intDHH Then
                                If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intHOPT < 29 Then
                                    iLNo = Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intNum).CRLT(0).intL
                                Else
                                    bytCOMDATA1 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intNum
                                    For j = 1 To Define.Sentaku(bytCOMDATA1).intCRLTMAX
                                        If Define.Sentaku(bytCOMDATA1).CRLT(j).intT = intTEACHERNO Then
                                            iLNo = Define.Sentaku(bytCOMDATA1).CRLT(j).intL
                                            Exit For
                                        End If
                                    Next
                                End If

                                If Define.Lesson(iLNo).intNOCount = 0 Then   '' noCountでない講座か
                                    s = s + 1
                                    ' Stops as soon as the limit is exceeded; the forward walk
                                    ' then keeps adding to the same s.
                                    If s > RopOPT Then Exit For
                                Else
                                    Exit For   '' カウント外の講座
                                End If
                            Else
                                '' 他の教員が入っている
                                Exit For
                            End If

                            '' 休み時間
                            If m - 1 = Define.gintHiruyasumi AndAlso bytAfter = 0 Then Exit For
                        Next

                        ' The forward walk starts at intDHH + 1, so it counts the block's later
                        ' periods only when the teacher's grid already holds them.
                        For m = intDHH + 1 To Define.gintHour
                            '' 休み時間
                            If m - 1 = Define.gintHiruyasumi AndAlso bytAfter = 0 Then Exit For

                            If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNumZero > 0 OrElse m = intDHH Then
                                If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intHOPT < 29 Then
                                    iLNo = Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intNum).CRLT(0).intL
                                Else
                                    bytCOMDATA1 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intNum
                                    For j = 1 To Define.Sentaku(bytCOMDATA1).intCRLTMAX
                                        If Define.Sentaku(bytCOMDATA1).CRLT(j).intT = intTEACHERNO Then
                                            iLNo = Define.Sentaku(bytCOMDATA1).CRLT(j).intL
                                            Exit For
                                        End If
                                    Next
                                End If

                                If Define.Lesson(iLNo).intNOCount = 0 Then   '' noCountでない講座か
                                    s = s + 1
                                    If s > RopOPT Then Exit For
                                Else
                                    Exit For   '' カウント外の講座
                                End If
                            Else
                                '' 他の教員が入っている
                                Exit For
                            End If
                        Next
                    End If

                    If s > RopOPT AndAlso RopOPT > 0 Then
                        Hyouka.iRMAXFLG = 1
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                        i = 7
                        GoTo line13250
                    End If
                Else
                    s = 0 '' 連日状況　初期化
                    intK = intDHH - 1
                    intW = intDDD

                    ' The first step moves intK from intDHH - 1 to intDHH, so the block's slot is
                    ' counted first. Example: gintHour 6, gintDay 5, block at day 5 period 6: step
                    ' 1 is (5,6) and step 2 wraps to (1,1).
                    For m = 1 To RopOPT + 1
                        intK = intK + 1
                        If intK > Define.gintHour Then
                            intK = 1
                            intW = intW + 1
                            If intW > Define.gintDay Then intW = 1
                        End If
                        ' Skips periods whose gintKihon value is 0, 17 or 57, so those slots
                        ' neither count nor break the run.
                        While Not (Define.gintKihon.iNM(intW, intK) <> 0 AndAlso Define.gintKihon.iNM(intW, intK) <> 17) OrElse Define.gintKihon.iNM(intW, intK) = 57
                            intK = intK + 1
                            If intK > Define.gintHour Then
                                intK = 1
                                intW = intW + 1
                                If intW > Define.gintDay Then intW = 1
                            End If
                        End While

                        ' intK = intDHH AndAlso intW = intDDD binds before OrElse, so the block's
                        ' own slot counts even when the grid there is empty.
                        If Define2.InTeach2020(intTEACHERNO).DDHH(intW)(intK).IntNumZero > 0 OrElse intK = intDHH AndAlso intW = intDDD Then
                            If Define2.InTeach2020(intTEACHERNO).DDHH(intW)(intK).IntNKJH_AR(1).intHOPT < 29 Then
                                iLNo = Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intW)(intK).IntNKJH_AR(1).intNum).CRLT(0).intL
                            Else
                                bytCOMDATA1 = Define2.InTeach2020(intTEACHERNO).DDHH(intW)(intK).IntNKJH_AR(1).intNum
                                For j = 1 To Define.Sentaku(bytCOMDATA1).intCRLTMAX
                                    If Define.Sentaku(bytCOMDATA1).CRLT(j).intT = intTEACHERNO Then
                                        iLNo = Define.Sentaku(bytCOMDATA1).CRLT(j).intL
                                        Exit For
                                    End If
                                Next
                            End If

                            If Define.Lesson(iLNo).intNOCount = 0 Then   '' noCountでない講座か
                                s = s + 1
                            Else
                                Exit For   '' カウント外の講座
                            End If
                        Else
                            '' 他の教員が入っている
                            Exit For
                        End If
                    Next

                    intK = intDHH
                    intW = intDDD

                    ' Goes backward from the block's slot for RopOPT steps, with the same skipping
                    ' and wrapping rules.
                    For m = 1 To RopOPT
                        intK = intK - 1
                        If intK < 1 Then
                            intK = Define.gintHour
                            intW = intW - 1
                            If intW < 1 Then intW = Define.gintDay
                        End If
                        While Not (Define.gintKihon.iNM(intW, intK) <> 0 AndAlso Define.gintKihon.iNM(intW, intK) <> 17) OrElse Define.gintKihon.iNM(intW, intK) = 57
                            intK = intK - 1
                            If intK < 1 Then
                                intK = Define.gintHour
                                intW = intW - 1
                                If intW < 1 Then intW = Define.gintDay
                            End If
                        End While

                        If Define2.InTeach2020(intTEACHERNO).DDHH(intW)(intK).IntNumZero > 0 OrElse intK = intDHH AndAlso intW = intDDD Then
                            If Define2.InTeach2020(intTEACHERNO).DDHH(intW)(intK).IntNKJH_AR(1).intHOPT < 29 Then
                                iLNo = Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intW)(intK).IntNKJH_AR(1).intNum).CRLT(0).intL
                            Else
                                bytCOMDATA1 = Define2.InTeach2020(intTEACHERNO).DDHH(intW)(intK).IntNKJH_AR(1).intNum
                                For j = 1 To Define.Sentaku(bytCOMDATA1).intCRLTMAX
                                    If Define.Sentaku(bytCOMDATA1).CRLT(j).intT = intTEACHERNO Then
                                        iLNo = Define.Sentaku(bytCOMDATA1).CRLT(j).intL
                                        Exit For
                                    End If
                                Next
                            End If

                            If Define.Lesson(iLNo).intNOCount = 0 Then   '' noCountでない講座か
                                s = s + 1
                            Else
                                Exit For   '' カウント外の講座
                            End If
                        Else
                            '' 他の教員が入っている
                            Exit For
                        End If
                    Next

                    ' Same verdict as the same-day walk: more than RopOPT consecutive counted
                    ' slots sets iRMAXFLG and rejects.
                    If s > RopOPT AndAlso RopOPT > 0 Then
                        Hyouka.iRMAXFLG = 1
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                        i = 7
                        GoTo line13250
                    End If
                End If
            End If

            '' 空き時間数を見る
            s = 0
            intChk1JIKAN = 0
            If Define.Lesson(intLESSONNO).intNOCount = 0 Then
                For m = 1 To Define.gintHour
                    '' 空き時間が
                    If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNumZero = 0 AndAlso Define.Teach(intTEACHERNO).iOPT.iNM(intDDD, m) > 0 Then
                        If Define.Teach(intTEACHERNO).iOPT.iNM(intDDD, m) < 89 OrElse Define.gintOPT1JKI = 1 OrElse Define.Teach(intTEACHERNO).opt1JKin = 1 Then
                            s = s + 1
                            '' 11_対象の時間が午前かどうか
                            If m <= Define.gintHiruyasumi OrElse m <= 4 AndAlso Define.gintHiruyasumi <= 0 Then
                                intChk1JIKAN = intChk1JIKAN + 1
                            End If
                        End If
                    Else
                        If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intHOPT < 29 Then
                            iLNo = Define.JUGYO(Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intNum).CRLT(0).intL
                        Else
                            bytCOMDATA1 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intNum
                            For j = 1 To Define.Sentaku(bytCOMDATA1).intCRLTMAX
                                If Define.Sentaku(bytCOMDATA1).CRLT(j).intT = intTEACHERNO Then
                                    iLNo = Define.Sentaku(bytCOMDATA1).CRLT(j).intL
                                    Exit For
                                End If
                            Next
                        End If
                        If Define.Lesson(iLNo).intNOCount = 1 Then
                            s = s + 1
                            '' 11_対象の時間が午前かどうか
                            If m <= Define.gintHiruyasumi OrElse m <= 4 AndAlso Define.gintHiruyasumi <= 0 Then
                                intChk1JIKAN = intChk1JIKAN + 1
                            End If
                        End If
                    End If
                Next
                ' Fewer free periods than gintOPT1JKN (s <= gintOPT1JKN - 1) sets i1JIKANFLG.
                ' Example: gintOPT1JKN 2 and s 1 gives 1 <= 1.
                If s <= Define.gintOPT1JKN - 1 Then
                    Hyouka.i1JIKANFLG = 1
                    ' The global minimum applies only to teachers with opt1JKN 0 and no positive
                    ' optNJKN. Without a per-day OPT1JKn value it rejects. Otherwise it folds in 4
                    ' and sets i to 4 outright, dropping any earlier value of i such as 99, 10 or
                    ' 11.
                    If Define.gintOPT1JKN > 0 AndAlso Define.Teach(intTEACHERNO).opt1JKN = 0 AndAlso Define.Teach(intTEACHERNO).optNJKN <= 0 Then
                        If OPT1JKn = -1 Then   '' 1_最優先
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            i = 7
                            GoTo line13250
                        End If
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                        i = 4
                    End If
                End If

                '' 1日時間数上限コマ数
                If s <= Define.Teach(intTEACHERNO).optNJKN - 1 Then
                    Hyouka.i1JIKANFLG = 1
                    If Define.Teach(intTEACHERNO).optNJKN > 0 Then
                        If OPT1JKn = -1 Then   '' 1_最優先
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            i = 7
                            GoTo line13250
                        End If
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                        i = 4
                    End If
                End If

                ' Morning-free rule. When morning free periods are required and a minimum
                ' free-period rule is active, a day with no morning free period (intChk1JIKAN 0)
                ' is rejected if there is no per-day OPT1JKn value; otherwise i is set to 4.
                If (Define.gintOPTGOZEN > 0 OrElse Define.Teach(intTEACHERNO).optGOZEN > 0) AndAlso ((Define.gintOPT1JKN > 0 AndAlso Define.Teach(intTEACHERNO).opt1JKN <= 0) OrElse Define.Teach(intTEACHERNO).optNJKN > 0) Then
                    If intChk1JIKAN = 0 Then
                        If OPT1JKn = -1 Then   '' 1_最優先
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            i = 7
                            GoTo line13250
                        End If
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                        i = 4
                    End If
                End If
            End If

            ' A two-part entry whose intDnum values differ by exactly one, such as 2 and 3, sets
            ' iAKIFLG and folds in 4.
            If Define.JUGYO(intNum).numMAX = 2 Then
                If Math.Abs(Define.JUGYO(intNum).intDnum(1) - Define.JUGYO(intNum).intDnum(2)) = 1 Then
                    Hyouka.iAKIFLG = 1
                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                    i = fHyoukaADD(i, 4)
                End If
            End If

            ' optONAJ, for counting lessons: each other occupied period of the teacher's day is
            ' compared with the teacher's entry at intDHH by intNum, j-number and intHOPT, to find
            ' this class in a different entry.
            If Define.Teach(intTEACHERNO).optONAJ = 1 AndAlso Define.Lesson(intLESSONNO).intNOCount = 0 Then
                '' 当日授業間同一クラスＮＧ
                For m = 1 To Define.gintHour
                    If m <> intDHH AndAlso Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNumZero > 0 Then
                        ' bytCLASSNO_NEXT takes the intNum at period m and bytLESSONNO_NEXT the
                        ' intNum at intDHH. intLESSONNO_NEXT takes the j-number at m and
                        ' intCOMDATA2 the j-number at intDHH.
                        bytCLASSNO_NEXT = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intNum
                        bytLESSONNO_NEXT = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH).IntNKJH_AR(1).intNum
                        intLESSONNO_NEXT = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intJnum
                        intCOMDATA2 = Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH).IntNKJH_AR(1).intJnum
                        If bytCLASSNO_NEXT <> bytLESSONNO_NEXT OrElse intLESSONNO_NEXT <> intCOMDATA2 OrElse _
                        Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intHOPT <> Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(intDHH).IntNKJH_AR(1).intHOPT Then
                            If Define2.InTeach2020(intTEACHERNO).DDHH(intDDD)(m).IntNKJH_AR(1).intHOPT < 29 Then
                                ' A JUGYO entry at m rejects only when its intNum or j-number
                                ' differs, its class is this class, and its lesson counts. An
                                ' entry that differs only in intHOPT passes.
                                If (bytCLASSNO_NEXT <> bytLESSONNO_NEXT OrElse intLESSONNO_NEXT <> intCOMDATA2) AndAlso intCLASSNO = Define.JUGYO(bytCLASSNO_NEXT).CRLT(0).intC AndAlso Define.Lesson(Define.JUGYO(bytCLASSNO_NEXT).CRLT(0).intL).intNOCount <> 1 Then
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    i = 7
                                    GoTo line13250
                                End If
                            Else
                                '' 選択
                                bytCOMDATA1 = bytCLASSNO_NEXT
                                intCOMDATA2 = intLESSONNO_NEXT
                                ' A Sentaku entry at m rejects when all three dictionaries hold
                                ' its j-number, JOPT_NoCountOrnot is not 1, and both this class
                                ' and this teacher are listed.
                                If Define.Sentaku(bytCOMDATA1).JCCdict.ContainsKey(intCOMDATA2) AndAlso Define.Sentaku(bytCOMDATA1).JTTdict.ContainsKey(intCOMDATA2) AndAlso _
                                Define.Sentaku(bytCOMDATA1).JOPT_NoCountOrnot.ContainsKey(intCOMDATA2) AndAlso Define.Sentaku(bytCOMDATA1).JOPT_NoCountOrnot(intCOMDATA2) <> 1 Then
                                    If Array.Exists(Define.Sentaku(bytCOMDATA1).JCCdict(intCOMDATA2), Function(x) x = intCLASSNO) AndAlso Array.Exists(Define.Sentaku(bytCOMDATA1).JTTdict(intCOMDATA2), Function(x) x = intTEACHERNO) Then
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        i = 7
                                        GoTo line13250
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Room rules run only when the entry has intRoomOpt and a non-zero room.
            If intRoomOPT > 0 Then
                If intROOMNO > 0 Then

                    '' 教室重複チェック
                    If Define.Room(intROOMNO).intNoGakkouRenzoku > 0 Then
                        If intDHH > 1 AndAlso intDHH - 1 <> Define.gintHiruyasumi Then
                            With Define2.InRoom2020(intROOMNO).DDHH(intDDD)(intDHH - 1)
                                If .IntNumZero > 0 Then
                                    intN = .IntNumZero
                                    For iix = 1 To intN
                                        Select Case .IntNKJH_AR(iix).intHOPT
                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                ' intNum <> intNum keeps the entry from being tested
                                                ' against itself, and both schools must be non-zero
                                                ' for a difference to reject.
                                                If .IntNKJH_AR(iix).intNum <> intNum AndAlso Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(iix).intNum).CRLT(0).intC).intSchool <> 0 AndAlso Define.Class_Renamed(intCLASSNO).intSchool <> 0 AndAlso Define.Class_Renamed(intCLASSNO).intSchool <> Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(iix).intNum).CRLT(0).intC).intSchool Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    i = 7
                                                    GoTo line13250
                                                End If

                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                '' 複数クラス可能　選択のために　クラス指定されているインデックスを見る
                                                bytCOMDATA1 = .IntNKJH_AR(iix).intNum
                                                intCOMDATA2 = .IntNKJH_AR(iix).intJnum
                                                ' For a Sentaku entry, any listed class whose
                                                ' non-zero school differs from this class's rejects;
                                                ' here this class's own school need not be non-zero.
                                                If Define.Sentaku(bytCOMDATA1).JCCdict.TryGetValue(intCOMDATA2, int2NO_CLNUM_KNUM) Then
                                                    For Each xxClass As Integer In int2NO_CLNUM_KNUM
                                                        If Define.Class_Renamed(xxClass).intSchool <> 0 AndAlso Define.Class_Renamed(xxClass).intSchool <> Define.Class_Renamed(intCLASSNO).intSchool Then
                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                            i = 7
                                                            GoTo line13250
                                                        End If
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                            End With
                        End If

                        If intAfterDHH <= Define.gintHour AndAlso intAfterDHH <> Define.gintHiruyasumi + 1 Then
                            With Define2.InRoom2020(intROOMNO).DDHH(intDDD)(intAfterDHH)
                                If .IntNumZero > 0 Then
                                    intN = .IntNumZero
                                    For iix = 1 To intN
                                        Select Case .IntNKJH_AR(iix).intHOPT
                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                If .IntNKJH_AR(iix).intNum <> intNum AndAlso Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(iix).intNum).CRLT(0).intC).intSchool <> 0 AndAlso Define.Class_Renamed(intCLASSNO).intSchool <> 0 AndAlso Define.Class_Renamed(intCLASSNO).intSchool <> Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(iix).intNum).CRLT(0).intC).intSchool Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    i = 7
                                                    GoTo line13250
                                                End If

                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                '' 複数クラス可能　選択のために　クラス指定されているインデックスを見る
                                                bytCOMDATA1 = .IntNKJH_AR(iix).intNum
                                                intCOMDATA2 = .IntNKJH_AR(iix).intJnum
                                                If Define.Sentaku(bytCOMDATA1).JCCdict.TryGetValue(intCOMDATA2, int2NO_CLNUM_KNUM) Then
                                                    For Each xxClass As Integer In int2NO_CLNUM_KNUM
                                                        If Define.Class_Renamed(xxClass).intSchool <> 0 AndAlso Define.Class_Renamed(xxClass).intSchool <> Define.Class_Renamed(intCLASSNO).intSchool Then
                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                            i = 7
                                                            GoTo line13250
                                                        End If
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                            End With
                        End If
                    End If

                    ' intNoGakunenRenzoku: the same two room-neighbour tests with strZoku1 in
                    ' place of intSchool. On the JUGYO side both values must be non-empty; on the
                    ' Sentaku side only the listed class's value must be.
                    If Define.Room(intROOMNO).intNoGakunenRenzoku > 0 Then
                        If intDHH > 1 AndAlso intDHH - 1 <> Define.gintHiruyasumi Then
                            With Define2.InRoom2020(intROOMNO).DDHH(intDDD)(intDHH - 1)
                                If .IntNumZero > 0 Then
                                    intN = .IntNumZero
                                    For iix = 1 To intN
                                        Select Case .IntNKJH_AR(iix).intHOPT
                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                If .IntNKJH_AR(iix).intNum <> intNum AndAlso Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(iix).intNum).CRLT(0).intC).strZoku1 <> "" Then
                                                    If Define.Class_Renamed(intCLASSNO).strZoku1 <> "" AndAlso Define.Class_Renamed(intCLASSNO).strZoku1 <> Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(iix).intNum).CRLT(0).intC).strZoku1 Then
                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                        i = 7
                                                        GoTo line13250
                                                    End If
                                                End If

                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                '' 複数クラス可能　選択のために　クラス指定されているインデックスを見る
                                                bytCOMDATA1 = .IntNKJH_AR(iix).intNum
                                                intCOMDATA2 = .IntNKJH_AR(iix).intJnum
                                                If Define.Sentaku(bytCOMDATA1).JCCdict.TryGetValue(intCOMDATA2, int2NO_CLNUM_KNUM) Then
                                                    For Each xxClass As Integer In int2NO_CLNUM_KNUM
                                                        If Define.Class_Renamed(xxClass).strZoku1 <> "" AndAlso Define.Class_Renamed(xxClass).strZoku1 <> Define.Class_Renamed(intCLASSNO).strZoku1 Then
                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                            i = 7
                                                            GoTo line13250
                                                        End If
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                            End With
                        End If

                        If intAfterDHH <= Define.gintHour AndAlso intAfterDHH <> Define.gintHiruyasumi + 1 Then
                            With Define2.InRoom2020(intROOMNO).DDHH(intDDD)(intAfterDHH)
                                If .IntNumZero > 0 Then
                                    intN = .IntNumZero
                                    For iix = 1 To intN
                                        Select Case .IntNKJH_AR(iix).intHOPT
                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                If .IntNKJH_AR(iix).intNum <> intNum AndAlso Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(iix).intNum).CRLT(0).intC).strZoku1 <> "" Then
                                                    If Define.Class_Renamed(intCLASSNO).strZoku1 <> "" AndAlso Define.Class_Renamed(intCLASSNO).strZoku1 <> Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(iix).intNum).CRLT(0).intC).strZoku1 Then
                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                        i = 7
                                                        GoTo line13250
                                                    End If
                                                End If

                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                '' 複数クラス可能　選択のために　クラス指定されているインデックスを見る
                                                bytCOMDATA1 = .IntNKJH_AR(iix).intNum
                                                intCOMDATA2 = .IntNKJH_AR(iix).intJnum
                                                If Define.Sentaku(bytCOMDATA1).JCCdict.TryGetValue(intCOMDATA2, int2NO_CLNUM_KNUM) Then
                                                    For Each xxClass As Integer In int2NO_CLNUM_KNUM
                                                        If Define.Class_Renamed(xxClass).strZoku1 <> "" AndAlso Define.Class_Renamed(xxClass).strZoku1 <> Define.Class_Renamed(intCLASSNO).strZoku1 Then
                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                            i = 7
                                                            GoTo line13250
                                                        End If
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                            End With
                        End If
                    End If

                    ' Sharing within the same period applies only to rooms with intLEN above 1
                    ' that already hold entries at intDHH.
                    With Define2.InRoom2020(intROOMNO).DDHH(intDDD)(intDHH)
                        If Define.Room(intROOMNO).intLEN > 1 AndAlso .IntNumZero > 0 Then
                            '' 小学中学小中分離
                            iCNo = Define.Room(intROOMNO).intRNoGakkouTime
                            If iCNo > 0 Then
                                intN = .IntNumZero
                                For m = 1 To intN
                                    Select Case .IntNKJH_AR(m).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            If .IntNKJH_AR(m).intNum <> intNum AndAlso Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(m).intNum).CRLT(0).intC).intSchool <> 0 AndAlso Define.Class_Renamed(intCLASSNO).intSchool <> 0 AndAlso _
                                                (Define.Class_Renamed(intCLASSNO).intSchool <> Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(m).intNum).CRLT(0).intC).intSchool) = (iCNo = 1) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                i = 7
                                                GoTo line13250
                                            End If

                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            '' 複数クラス可能　選択のために　クラス指定されているインデックスを見る
                                            bytCOMDATA1 = .IntNKJH_AR(m).intNum
                                            intCOMDATA2 = .IntNKJH_AR(m).intJnum
                                            If Define.Sentaku(bytCOMDATA1).JCCdict.TryGetValue(intCOMDATA2, int2NO_CLNUM_KNUM) Then
                                                For Each xxClass As Integer In int2NO_CLNUM_KNUM
                                                    If Define.Class_Renamed(xxClass).intSchool <> 0 AndAlso (Define.Class_Renamed(xxClass).intSchool <> Define.Class_Renamed(intCLASSNO).intSchool) = (iCNo = 1) Then
                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                        i = 7
                                                        GoTo line13250
                                                    End If
                                                Next
                                            End If
                                    End Select
                                Next
                            End If

                            '' OPT9_同一教室可能
                            iCNo = Define.Room(intROOMNO).intRNoGakunenTime
                            ' intRNoGakunenTime applies the same two-way test to strZoku1,
                            ' requiring non-empty values.
                            If iCNo > 0 Then
                                intN = .IntNumZero
                                For intKnumNext = 1 To intN
                                    Select Case .IntNKJH_AR(intKnumNext).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            If .IntNKJH_AR(intKnumNext).intNum <> intNum AndAlso Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(intKnumNext).intNum).CRLT(0).intC).strZoku1 <> "" AndAlso _
                                                Define.Class_Renamed(intCLASSNO).strZoku1 <> "" AndAlso (Define.Class_Renamed(intCLASSNO).strZoku1 <> Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(intKnumNext).intNum).CRLT(0).intC).strZoku1) = (iCNo = 1) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                i = 7
                                                GoTo line13250
                                            End If

                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            '' 複数クラス可能　選択のために　クラス指定されているインデックスを見る
                                            bytCOMDATA1 = .IntNKJH_AR(intKnumNext).intNum
                                            intCOMDATA2 = .IntNKJH_AR(intKnumNext).intJnum
                                            If Define.Sentaku(bytCOMDATA1).JCCdict.TryGetValue(intCOMDATA2, int2NO_CLNUM_KNUM) Then
                                                For Each xxClass As Integer In int2NO_CLNUM_KNUM
                                                    If Define.Class_Renamed(xxClass).strZoku1 <> "" AndAlso (Define.Class_Renamed(xxClass).strZoku1 <> Define.Class_Renamed(intCLASSNO).strZoku1) = (iCNo = 1) Then
                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                        i = 7
                                                        GoTo line13250
                                                    End If
                                                Next
                                            End If
                                    End Select
                                Next
                            End If

                        End If
                    End With
                End If
            End If
        End If

        ' Counts how many parts of this entry already sit at period intDHH in intHnum. This runs
        ' whatever the unlock switch above decided.
        s = 0
        For m = 1 To Define.JUGYO(intNum).numMAX
            If Define.JUGYO(intNum).intHnum(m) = intDHH Then
                s = s + 1
            End If
        Next

        ' Soft spread penalty when more than one part, and more than half of numMAX, share the
        ' period. Example: numMAX 3 with s 2 gives 4 > 3 and sets iYOKOFLG; numMAX 4 with s 2
        ' gives 4 > 4, which does not.
        If s > 1 AndAlso s * 2 > Define.JUGYO(intNum).numMAX Then
            Hyouka.iYOKOFLG = 1
            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
            i = fHyoukaADD(i, 4)
        End If

        '' 空き教室　定員超過チェック
        If Define.Room(intROOMNO).intLEN >= 1 AndAlso Define.Room(intROOMNO).intLEN < Define2.InRoom2020(intROOMNO).DDHH(intDDD)(intDHH).IntNumZero Then
            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
            i = 7
        End If

' Single exit. Each GoTo here comes right after i = 7, so the first rejecting rule in code order
' decides which flags Hyouka carries; flags of later rules stay at 0.
line13250:
        Return i

    End Function

End Module
