' Scans each start period HH of day iDD for a block of jLen periods of Sentaku(SS) at index jnum,
' and writes the verdict into INM(iDD). RType = -1 rejects a start, Canremove = 1 marks a start
' that needs existing entries moved, and the BolAR index records which check fired. A first pass
' tests every covered period against the day sheet, the availability tables and the occupants in
' InClass2020, InTeach2020 and InRoom2020. Starts that pass then meet option rules on adjacency,
' daily counts, consecutive runs and room continuity. GoTo NEXTHH abandons one start, while
' day-wide checks flag every period and leave with Exit Sub.
Imports System.Data.OleDb
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports IdeaAI2026.Define
Imports IdeaAI2026.Define2
Imports IdeaAI2026.prin

Partial Module AI2020
    '講師1人ずつのチェック部分を共用化
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Friend Sub FCSTHR2020Next(TenaTeian As TENAOSI.tblTEIAN, iDD As Integer, jLen As Integer, ByRef INM()() As INMSet, SS As Integer, jnum As Short, knum As Short, wkJCC As Integer(), wkJRR As Integer(), wkJLL As Integer(), wkJTT As Integer())
        ' The body uses the parameters as follows. iDD picks the day in INM and in every DDHH
        ' table, and jLen is the number of periods in the block. jnum keys the per-index
        ' dictionaries of Sentaku(SS). knum is compared with intKnum of placed entries and,
        ' together with jnum, shifts the period taken as following the block. wkJCC, wkJRR, wkJLL
        ' and wkJTT feed the option checks, while the availability pass uses per-period lists.
        ' TenaTeian is read only for the day-run check.
        Dim wkL, y As Integer
        ' BolLL is never reassigned below, so in the room capacity check a True RoomOK always
        ' takes the displaceable branch.
        Dim BolLL As Boolean = True
        Dim HH, kk, kushiKT, iTT, iCC, iLL, WK1, WK2 As Integer
        Dim abcSet As HashSet(Of Integer)
        Dim i, j, m, x, wkR, wkC2, wkKOMA, wkKOMA2, iHP, iRR, MAXLL, RENMAX, TeachOPTBrkMAX, WK3, wkLLby, wkNum As Integer
        Dim kCC, kRR, kLL, kTT As Integer()
        ' All per-index lists are read from this Sentaku entry, as are numMAX and the option
        ' fields. These include KCCdict, JCCdict, JOPT_NoCountOrnot, the ABC set and the
        ' before/after sets.
        Dim wkJUGYO As TblAllJYUGYO = Sentaku(SS)
        ' INM is an array of arrays, so wkDDHH refers to the same INMSet array as INM(iDD). Every
        ' flag written through wkDDHH(...) is therefore what the caller later reads from INM.
        ' Other days are reached only through INM(wkR), in the cross-day run count.
        Dim wkDDHH As INMSet() = INM(iDD)
        ' Becomes True after the first start that reaches the per-day school check. That scan does
        ' not depend on HH, so it runs at most once per call.
        Dim BolPerDay As Boolean = False

        ' An intSpecialP of 1 relaxes several checks. A closed day-sheet or class period then
        ' rejects only when it is the first covered period. A class occupant with code 20–23 or
        ' 40–43 can also be waived by HOPTsafeRoom. A value below 1 drops the shared-teacher
        ' condition for class occupants with codes 10–13 and 30–33.
        Dim intSTR As Integer = wkJUGYO.intSpecialP
        Dim NoCount As Integer
        ' A missing jnum key leaves NoCount at 0. The value is only handed to TeachOPTMAX_Check.
        If Not wkJUGYO.JOPT_NoCountOrnot.TryGetValue(jnum, NoCount) Then NoCount = 0

        ' Declared outside the start loop, so TeachOPTMAX_Check runs once per teacher per call, at
        ' the first start that reaches the teacher limit section, rather than once per start. It
        ' is handed the whole wkDDHH array, not a single start.
        Dim TeachOPTMAX_Check_Listed As New HashSet(Of Integer)
        Dim intLT As Integer

        ' Counts the starts that have run the ABC scan. The scan stops once jLen starts have used
        ' it.
        Dim intNoCountABC As Integer = 0

        Dim optionOPTREN, optionOPTMAX, optionOPT1JKN, optionOPTTCLSRen, optionOPTNoTndm As Integer
        ' Per-day overrides apply only when gint_OPT_DAYS_ONOFF is nonzero and iDD has an entry.
        ' OPTREN and OPTMAX fall back to the global values. The other three fall back to -1, and
        ' their checks further down run only when the value is -1. Any per-day entry holding
        ' another value therefore switches that check off for the day.
        If gint_OPT_DAYS_ONOFF = 0 OrElse Not CLOPT_DAYS_ONOFF.DIC_OPT_OPTREN_ONOFF.TryGetValue(iDD, optionOPTREN) Then optionOPTREN = gintOPTREN
        If gint_OPT_DAYS_ONOFF = 0 OrElse Not CLOPT_DAYS_ONOFF.DIC_OPT_OPTMAX_ONOFF.TryGetValue(iDD, optionOPTMAX) Then optionOPTMAX = gintOPTMAX
        If gint_OPT_DAYS_ONOFF = 0 OrElse Not CLOPT_DAYS_ONOFF.DIC_OPT_OPT1JKN_ONOFF.TryGetValue(iDD, optionOPT1JKN) Then optionOPT1JKN = -1
        If gint_OPT_DAYS_ONOFF = 0 OrElse Not CLOPT_DAYS_ONOFF.DIC_OPT_OPTTCLSRen_ONOFF.TryGetValue(iDD, optionOPTTCLSRen) Then optionOPTTCLSRen = -1
        If gint_OPT_DAYS_ONOFF = 0 OrElse Not CLOPT_DAYS_ONOFF.DIC_OPT_OPTNoTndm_ONOFF.TryGetValue(iDD, optionOPTNoTndm) Then optionOPTNoTndm = -1

        Dim OptionTCLSRen, OptionSAME_Gakunen, OptionSAME_REN As Boolean
        OptionTCLSRen = False : OptionSAME_Gakunen = False : OptionSAME_REN = False

        Dim wkCCs As Integer()
        Dim nextHH As Integer = HH + jLen + jnum - knum
        ' A positive intRoomOpt enables the room continuity and room timing checks at the end of
        ' the start loop.
        Dim roomOpt As Integer = wkJUGYO.intRoomOpt
        Dim ABset As HashSet(Of Integer)

        ' Lunch pre-pass. It runs when GintNoOverHiruyasumi and gintHiruyasumi are set and a block
        ' of jLen > 1 fits in either the morning or the afternoon. Each morning start whose block
        ' would run past period gintHiruyasumi gets flag 44. With gintHiruyasumi = 4 and jLen = 2,
        ' start 4 is flagged (4 + 2 - 1 = 5 > 4) and start 3 is not. These starts still pass
        ' through the availability checks, which may add flags, but skip every option check.
        If GintNoOverHiruyasumi > 0 AndAlso gintHiruyasumi > 0 AndAlso (jLen > 1 AndAlso (jLen <= gintHiruyasumi OrElse jLen <= gintHour - gintHiruyasumi)) Then
            For kk = 1 To gintHiruyasumi
                If jLen + kk - 1 > gintHiruyasumi Then
                    wkDDHH(kk).BolAR(44) = True : wkDDHH(kk).RType = -1
                End If
            Next
        End If

        ' One iteration per start period. Every early exit for a start goes to NEXTHH, and flags
        ' set before the exit stay in place, so a start can carry several BolAR flags at once.
        For HH = 1 To gintHour
            intLT = 0
            ' The period taken as the one after the block, shifted by jnum - knum. With HH = 3,
            ' jLen = 2 and jnum = knum it is 5. The room checks use nextHH, and the teacher and
            ' class adjacency checks repeat the same expression inline.
            nextHH = HH + jLen + jnum - knum

            ' Availability pass over each covered position kk. A per-position list keyed by jnum +
            ' kk - 1 wins over the jnum-level list. With jnum = 2 and jLen = 3 the keys 2, 3 and 4
            ' are tried, and a missing key falls back to JCCdict(2), JRRdict(2) and the others.
            For kk = 1 To jLen
                If wkJUGYO.KCCdict.ContainsKey(CShort(jnum + kk - 1)) Then kCC = wkJUGYO.KCCdict(CShort(jnum + kk - 1)) Else kCC = wkJUGYO.JCCdict(jnum)
                If wkJUGYO.KRRdict.ContainsKey(CShort(jnum + kk - 1)) Then kRR = wkJUGYO.KRRdict(CShort(jnum + kk - 1)) Else kRR = wkJUGYO.JRRdict(jnum)
                If wkJUGYO.KLLdict.ContainsKey(CShort(jnum + kk - 1)) Then kLL = wkJUGYO.KLLdict(CShort(jnum + kk - 1)) Else kLL = wkJUGYO.JLLdict(jnum)
                If wkJUGYO.KTTdict.ContainsKey(CShort(jnum + kk - 1)) Then kTT = wkJUGYO.KTTdict(CShort(jnum + kk - 1)) Else kTT = wkJUGYO.JTTdict(jnum)

                ' The test reduces to jnum + kk >= 2. kushiKT is the absolute period of day iDD
                ' that position kk lands on.
                If jnum + kk - 2 > -1 Then
                    kushiKT = HH + kk - 1

                    ' A block that runs past gintHour cannot start here. With gintHour = 6, HH = 6
                    ' and jLen = 2, position 2 lands on period 7 and the start gets flag 99.
                    If kushiKT > gintHour Then
                        wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(99) = True
                        GoTo NEXTHH
                    End If

                    '起点以降に講座が設定されていても処理対象にしないように
                    If Not (gintKihon.iNM(iDD, kushiKT) <> 0 AndAlso gintKihon.iNM(iDD, kushiKT) <> 17) OrElse gintKihon.iNM(iDD, kushiKT) = 57 Then
                        '起点が講座側で登録されていなかったとき
                        If intSTR <> 1 OrElse kushiKT = HH Then
                            ' Reached when the day sheet gintKihon holds 0, 17 or 57 for this
                            ' period. With intSTR = 1 only the first covered period (kushiKT = HH)
                            ' rejects. Later periods of the block fall through to the class,
                            ' teacher and room checks.
                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(99) = True
                            GoTo NEXTHH
                        End If
                    Else
                        If kushiKT > gintHour Then
                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(99) = True
                            GoTo NEXTHH
                        Else
                            ' This tests the slot's own period kushiKT. It does not jump to
                            ' NEXTHH, so the checks that follow can still add more flags to the
                            ' same start.
                            For Each iLesson As Integer In kLL
                                ' One lesson in kLL with a value above 89 for this day and period
                                ' is enough to set flag 11.
                                If Lesson(iLesson).iOPT.iNM(iDD, kushiKT) > 89 Then
                                    wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(11) = True
                                End If
                            Next
                        End If
                    End If

                    For Each iCls As Integer In kCC
                        ' A class whose availability is 0 here follows the same intSTR rule as the
                        ' day-sheet test.
                        If Class_Renamed(iCls).iOPT.iNM(iDD, kushiKT) = 0 Then
                            If intSTR <> 1 OrElse kushiKT = HH Then
                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(99) = True
                                GoTo NEXTHH
                            End If
                        End If

                        ' Only the first placed entry, IntNKJH_AR(1), of an occupied class period
                        ' is inspected. AIgogo.fTeachMASKCheckAI must return 0 for the start to
                        ' stay open. Any other result rejects the start with flag 52 and ends it.
                        If InClass2020(iCls).DDHH(iDD)(kushiKT).IntNumZero >= 1 Then

                            '試験中じゃないよう
                            If AIgogo.fTeachMASKCheckAI(InClass2020(iCls).DDHH(iDD)(kushiKT).IntNKJH_AR(1).intNum, InClass2020(iCls).DDHH(iDD)(kushiKT).IntNKJH_AR(1).intHOPT, 0, kTT) = 0 Then
                                ' Codes 20–23 and 40–43 reject the start. Codes 30–33 and 10–13
                                ' only mark it displaceable (Canremove = 1). Any other code leaves
                                ' the start untouched.
                                Select Case InClass2020(iCls).DDHH(iDD)(kushiKT).IntNKJH_AR(1).intHOPT
                                    ' Rejected with flag 25 unless intSTR = 1 and the occupant's
                                    ' HOPTsafeRoom(20, 1) returns True.
                                    Case 20, 21, 22, 23, 40, 41, 42, 43
                                        'セルフチェックだからSYOに限らず全てチェック
                                        'クラス会議室講座はOK
                                        If intSTR <> 1 OrElse Not InClass2020(iCls).DDHH(iDD)(kushiKT).HOPTsafeRoom(20, 1) Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(25) = True
                                        End If
                                    Case 30, 31, 32, 33
                                        '必要講師で確定したので処理中講師が含まれる時
                                        '決定＝入れ替え禁止ではない時のみ
                                        If Not wkDDHH(HH).Bol62 AndAlso Not wkDDHH(HH).Bol63 Then
                                            ' Skipped when Bol62 or Bol63 is already set on this
                                            ' start; Bol63 can come from the teacher check of an
                                            ' earlier covered period. With intSTR >= 1, the start
                                            ' is marked displaceable (flag 27) only when a teacher
                                            ' in wkJTT is also listed in the occupant's Sentaku
                                            ' JTTdict at its intJnum.
                                            If intSTR < 1 OrElse Array.Exists(wkJTT, Function(t) Array.IndexOf(Sentaku(InClass2020(iCls).DDHH(iDD)(kushiKT).IntNKJH_AR(1).intNum).JTTdict(InClass2020(iCls).DDHH(iDD)(kushiKT).IntNKJH_AR(1).intJnum), t) > -1) Then
                                                wkDDHH(HH).Canremove = 1 : wkDDHH(HH).BolAR(27) = True
                                            End If
                                        End If
                                    Case 10, 11, 12, 13
                                        'ラフ
                                        '必要講師で確定したので処理中講師が含まれる時
                                        '決定＝入れ替え禁止ではない時のみ
                                        If Not wkDDHH(HH).Bol62 AndAlso Not wkDDHH(HH).Bol63 Then
                                            ' Same rule for codes 10–13, but the occupant's
                                            ' teacher comes from JUGYO(...).CRLT(0).intT and the
                                            ' flag is 20.
                                            If intSTR < 1 OrElse Array.IndexOf(wkJTT, JUGYO(InClass2020(iCls).DDHH(iDD)(kushiKT).IntNKJH_AR(1).intNum).CRLT(0).intT) > -1 Then
                                                wkDDHH(HH).Canremove = 1 : wkDDHH(HH).BolAR(20) = True
                                            End If
                                        End If

                                End Select
                            Else
                                '試験中はNG
                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(52) = True
                                GoTo NEXTHH
                            End If
                        End If
                    Next

                    ' Teacher check; entries of 0 or below are skipped. The occupant is classified
                    ' like a class occupant unless it is this same entry SS with a code above 29.
                    ' In that case the start is rejected and Bol63 is set, unless Bol62 is set at
                    ' index kushiKT of wkDDHH.
                    For Each iTT In kTT
                        If iTT > 0 Then
                            If InTeach2020(iTT).DDHH(iDD)(kushiKT).IntNumZero >= 1 Then
                                ' Unlike the class check, this branch does not consult Bol62 or
                                ' Bol63 on the start. Codes 30–33 and 10–13 here always mark the
                                ' start displaceable, with flags 27 and 22.
                                If InTeach2020(iTT).DDHH(iDD)(kushiKT).IntNKJH_AR(1).intNum <> SS OrElse InTeach2020(iTT).DDHH(iDD)(kushiKT).IntNKJH_AR(1).intHOPT <= 29 Then

                                    Select Case InTeach2020(iTT).DDHH(iDD)(kushiKT).IntNKJH_AR(1).intHOPT
                                        Case 20, 21, 22, 23, 40, 41, 42, 43
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(25) = True

                                        Case 30, 31, 32, 33
                                            wkDDHH(HH).Canremove = 1 : wkDDHH(HH).BolAR(27) = True

                                        Case 10, 11, 12, 13
                                            wkDDHH(HH).Canremove = 1 : wkDDHH(HH).BolAR(22) = True

                                    End Select
                                ElseIf InTeach2020(iTT).DDHH(iDD)(kushiKT).IntNKJH_AR(1).intHOPT > 29 AndAlso wkDDHH(kushiKT).Bol62 = False Then
                                    wkDDHH(HH).RType = -1 : wkDDHH(HH).Bol63 = True
                                End If
                            End If

                            ' Teacher availability above 89 rejects with flag 10 and ends the
                            ' start. It runs after the occupant test, so the start may already
                            ' carry displacement flags from this period.
                            If Teach(iTT).iOPT.iNM(iDD, kushiKT) > 89 Then
                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(10) = True
                                GoTo NEXTHH
                            End If
                        End If
                    Next

                    ' Room check. iHP is the amount this entry needs in room iRR at this position.
                    ' The room is over capacity when current use plus iHP exceeds intLEN, or when
                    ' use already reaches intLEN. With intLEN = 2, use 1 and iHP = 2, 1 + 2 = 3 >
                    ' 2 is over capacity. Bol21 records the overflow.
                    For Each iRR In kRR
                        If iRR > 0 Then
                            iHP = wkJUGYO.DiciRR_Renamed(iRR)(jnum + kk - 1)
                            If InRoom2020(iRR).DDHH(iDD)(kushiKT).IntNumZero <> 0 Then
                                If InRoom2020(iRR).DDHH(iDD)(kushiKT).IntNumZero + iHP > Room(iRR).intLEN OrElse InRoom2020(iRR).DDHH(iDD)(kushiKT).IntNumZero >= Room(iRR).intLEN Then
                                    wkDDHH(HH).Bol21 = True
                                    ' With gintOSIDASIRoom = 1, HOPTsafeRoom decides. False
                                    ' rejects with flag 25. True clears Bol21 and marks the start
                                    ' displaceable with flag 24. Without that setting, any
                                    ' overflow rejects with flag 24.
                                    If gintOSIDASIRoom = 1 Then
                                        Dim RoomOK As Boolean
                                        RoomOK = InRoom2020(iRR).DDHH(iDD)(kushiKT).HOPTsafeRoom(Room(iRR).intLEN, iHP)
                                        If RoomOK = False Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(25) = True
                                        ElseIf RoomOK AndAlso BolLL Then
                                            wkDDHH(HH).Bol21 = False : wkDDHH(HH).Canremove = 1 : wkDDHH(HH).BolAR(24) = True
                                        End If
                                    Else
                                        wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(24) = True

                                    End If

                                End If
                            End If

                            ' Room availability of 0 rejects with flag 99 and ends the start. It
                            ' runs after the capacity test, so any capacity flags stay set.
                            If Room(iRR).iOPT.iNM(iDD, kushiKT) = 0 Then
                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(99) = True
                                GoTo NEXTHH
                            End If

                        End If
                    Next
                End If
            Next

            ' Any start with RType = -1 skips every option check, whether it came from the lunch
            ' pre-pass or from a flag set without GoTo, such as 11, 24 or 25. Starts marked only
            ' Canremove still go through them. All option checks are skipped when gSPFlgUnlockAll
            ' is nonzero and gstrOptionState is 4.
            If wkDDHH(HH).RType = -1 Then
            ElseIf gSPFlgUnlockAll = 0 OrElse gstrOptionState <> 4 Then

                ' Adjacency check for each teacher in wkJTT. A block may not sit next to another
                ' entry of the same teacher that shares a class (flag 38), has a different
                ' strZoku1 (flag 43) or has a different intSchool (flag 45). The period before is
                ' skipped at HH = 1 and when it is period gintHiruyasumi, so a run is not treated
                ' as continuing across lunch.
                For Each iTT In wkJTT

                    ' TCLSRen applies when either the global gintTCLSRen or the teacher's
                    ' optTCLSRen is positive, and no per-day entry has switched it off.
                    OptionTCLSRen = (gintTCLSRen > 0 OrElse Teach(iTT).optTCLSRen > 0) AndAlso optionOPTTCLSRen = -1
                    OptionSAME_Gakunen = Teach(iTT).optSameGakunen > 0
                    OptionSAME_REN = Teach(iTT).optSameSchoolREN > 0

                    If OptionTCLSRen OrElse OptionSAME_Gakunen OrElse OptionSAME_REN Then

                        '校舎・学年固定連続チェック
                        '連結・第4講座もチェックする
                        If HH > 1 AndAlso HH - 1 <> gintHiruyasumi Then
                            ' Only the first entry of the neighbouring period is checked. A
                            ' neighbour whose start carries Bol62 is ignored unless
                            ' TENAOSI.TenaLEVEL exceeds 1.
                            If InTeach2020(iTT).DDHH(iDD)(HH - 1).IntNumZero > 0 AndAlso (TENAOSI.TenaLEVEL > 1 OrElse wkDDHH(HH - 1).Bol62 = False) Then
                                Select Case InTeach2020(iTT).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intHOPT
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        ' For codes 10–13 and 20–23 the neighbour's class is
                                        ' JUGYO(...).CRLT(0).intC. For flags 43 and 45, a single
                                        ' class in wkJCC with a different strZoku1 or intSchool is
                                        ' enough to reject.
                                        If OptionTCLSRen AndAlso Array.Exists(wkJCC, Function(c) c = JUGYO(InTeach2020(iTT).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intNum).CRLT(0).intC) Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(38) = True : GoTo NEXTHH
                                        End If

                                        If OptionSAME_Gakunen AndAlso Array.Exists(wkJCC, Function(c) Class_Renamed(c).strZoku1 <> Class_Renamed(JUGYO(InTeach2020(iTT).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1) Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(43) = True : GoTo NEXTHH
                                        End If

                                        If OptionSAME_REN AndAlso Array.Exists(wkJCC, Function(c) Class_Renamed(c).intSchool <> Class_Renamed(JUGYO(InTeach2020(iTT).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool) Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(45) = True : GoTo NEXTHH
                                        End If

                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        WK1 = InTeach2020(iTT).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intNum
                                        WK2 = InTeach2020(iTT).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intJnum
                                        ' A Sentaku neighbour counts only when its entry is not
                                        ' CannotIn, has a teacher list at its intJnum, and that
                                        ' list holds this teacher. The strZoku1 and intSchool
                                        ' comparisons use only the first class in the neighbour's
                                        ' JCCdict list, while the shared-class test searches the
                                        ' whole list.
                                        If Sentaku(WK1).CannotIn = False AndAlso Sentaku(WK1).JTTdict.ContainsKey(WK2) AndAlso Array.Exists(Sentaku(WK1).JTTdict(WK2), Function(t) t = iTT) Then
                                            If OptionTCLSRen AndAlso Array.Exists(wkJCC, Function(c) Array.IndexOf(Sentaku(WK1).JCCdict(WK2), c) > -1) Then
                                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(38) = True : GoTo NEXTHH
                                            End If

                                            If OptionSAME_Gakunen AndAlso Array.Exists(wkJCC, Function(c) Class_Renamed(c).strZoku1 <> Class_Renamed(Sentaku(WK1).JCCdict(WK2)(0)).strZoku1) Then
                                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(43) = True : GoTo NEXTHH
                                            End If

                                            If OptionSAME_REN AndAlso Array.Exists(wkJCC, Function(c) Class_Renamed(c).intSchool <> Class_Renamed(Sentaku(WK1).JCCdict(WK2)(0)).intSchool) Then
                                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(45) = True : GoTo NEXTHH
                                            End If
                                        End If
                                End Select
                            End If
                        End If

                        '後校舎・後固定チェック
                        If HH + jLen + jnum - knum <= gintHour AndAlso HH + jLen + jnum - knum <> gintHiruyasumi + 1 Then

                            ' The period after the block, HH + jLen + jnum - knum, must lie within
                            ' the day and must not be gintHiruyasumi + 1, the first period after
                            ' lunch. With gintHiruyasumi = 4, HH = 3, jLen = 2 and jnum = knum it
                            ' is 5, so it is skipped. The tests mirror the period-before check.
                            If InTeach2020(iTT).DDHH(iDD)(HH + jLen + jnum - knum).IntNumZero > 0 AndAlso (TENAOSI.TenaLEVEL > 1 OrElse wkDDHH(HH + jLen + jnum - knum).Bol62 = False) Then
                                Select Case InTeach2020(iTT).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intHOPT
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        If OptionTCLSRen AndAlso Array.Exists(wkJCC, Function(c) c = JUGYO(InTeach2020(iTT).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intC) Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(38) = True : GoTo NEXTHH
                                        End If

                                        If OptionSAME_Gakunen AndAlso Array.Exists(wkJCC, Function(c) Class_Renamed(c).strZoku1 <> Class_Renamed(JUGYO(InTeach2020(iTT).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1) Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(43) = True : GoTo NEXTHH
                                        End If

                                        If OptionSAME_REN AndAlso Array.Exists(wkJCC, Function(c) Class_Renamed(c).intSchool <> Class_Renamed(JUGYO(InTeach2020(iTT).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool) Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(45) = True : GoTo NEXTHH
                                        End If

                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        WK1 = InTeach2020(iTT).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intNum
                                        WK2 = InTeach2020(iTT).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intJnum
                                        If Sentaku(WK1).CannotIn = False AndAlso Sentaku(WK1).JTTdict.ContainsKey(WK2) AndAlso Array.Exists(Sentaku(WK1).JTTdict(WK2), Function(t) t = iTT) Then
                                            If OptionTCLSRen AndAlso Array.Exists(wkJCC, Function(c) Array.IndexOf(Sentaku(WK1).JCCdict(WK2), c) > -1) Then
                                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(38) = True : GoTo NEXTHH
                                            End If

                                            If OptionSAME_Gakunen AndAlso Array.Exists(wkJCC, Function(c) Class_Renamed(c).strZoku1 <> Class_Renamed(Sentaku(WK1).JCCdict(WK2)(0)).strZoku1) Then
                                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(43) = True : GoTo NEXTHH
                                            End If

                                            If OptionSAME_REN AndAlso Array.Exists(wkJCC, Function(c) Class_Renamed(c).intSchool <> Class_Renamed(Sentaku(WK1).JCCdict(WK2)(0)).intSchool) Then
                                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(45) = True : GoTo NEXTHH
                                            End If
                                        End If
                                End Select
                            End If
                        End If

                    End If
                Next

                ' Per-day school check, run at most once per call. For each teacher with
                ' optNoSameSchoolPDay, every period of the day is searched for an entry of that
                ' teacher whose class has a nonzero intSchool different from a class in wkJCC. One
                ' such period flags every period of the day with 57 and ends the method. For
                ' example, with wkJCC in school 1 and the teacher already holding a school 2 class
                ' at period 3, the whole day is closed.
                For Each iTT In wkJTT
                    If Not BolPerDay AndAlso Teach(iTT).optNoSameSchoolPDay > 0 Then
                        For y2 As Integer = 1 To gintHour
                            For Each iCC In wkJCC
                                If Class_Renamed(iCC).intSchool > 0 Then
                                    Select Case InTeach2020(iTT).DDHH(iDD)(y2).IntNKJH_AR(1).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            ' The JUGYO entry's class comes from CRLT(0).intC.
                                            ' Both schools must be nonzero and differ.
                                            If Class_Renamed(JUGYO(InTeach2020(iTT).DDHH(iDD)(y2).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool > 0 AndAlso Class_Renamed(iCC).intSchool <> Class_Renamed(JUGYO(InTeach2020(iTT).DDHH(iDD)(y2).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool Then
                                                For y3 As Integer = 1 To gintHour
                                                    wkDDHH(y3).RType = -1 : wkDDHH(y3).BolAR(57) = True
                                                Next
                                                Exit Sub
                                            End If
                                        ' For Sentaku entries, one class in JCCdict at intJnum is
                                        ' enough if it has a nonzero school different from iCC's.
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            WK1 = InTeach2020(iTT).DDHH(iDD)(y2).IntNKJH_AR(1).intNum
                                            WK2 = InTeach2020(iTT).DDHH(iDD)(y2).IntNKJH_AR(1).intJnum
                                            If Array.Exists(Sentaku(WK1).JCCdict(WK2), Function(c) Class_Renamed(c).intSchool > 0 AndAlso Class_Renamed(c).intSchool <> Class_Renamed(iCC).intSchool) Then
                                                For y3 As Integer = 1 To gintHour
                                                    wkDDHH(y3).RType = -1 : wkDDHH(y3).BolAR(57) = True
                                                Next
                                                Exit Sub
                                            End If
                                    End Select
                                End If
                            Next
                        Next
                    End If
                Next
                ' Set even when no teacher has the option, so the day scan is not repeated for
                ' later starts.
                BolPerDay = True

                ' Tandem check, gated by gintNoTndm and the per-day switch. For each class in
                ' wkJCC, neither the period before nor the period after the block may hold a
                ' lesson that shares a nonempty strZoku2 with a lesson in wkJLL (flag 42).
                ' Neighbours marked Bol62 are ignored unless TenaLEVEL exceeds 1.
                If gintNoTndm > 0 AndAlso optionOPTNoTndm = -1 Then
                    For Each iCC In wkJCC
                        If HH > 1 AndAlso HH - 1 <> gintHiruyasumi Then
                            If InClass2020(iCC).DDHH(iDD)(HH - 1).IntNumZero > 0 AndAlso (TENAOSI.TenaLEVEL > 1 OrElse Not wkDDHH(HH - 1).Bol62) Then
                                Select Case InClass2020(iCC).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intHOPT
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        If Lesson(JUGYO(InClass2020(iCC).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 <> "" AndAlso Array.Exists(wkJLL, Function(l) Lesson(l).strZoku2 = Lesson(JUGYO(InClass2020(iCC).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2) AndAlso (TENAOSI.TenaLEVEL > 1 OrElse Not wkDDHH(HH - 1).Bol62) Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(42) = True
                                            GoTo NEXTHH
                                        End If
                                    ' For a Sentaku neighbour, the class must be in its JCCdict at
                                    ' intJnum, and intJnum must not exceed its numMAX. The test
                                    ' then looks for a lesson with a nonempty strZoku2 that is
                                    ' itself in wkJLL, rather than for a matching strZoku2 value.
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        WK1 = InClass2020(iCC).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intNum
                                        WK2 = InClass2020(iCC).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intJnum
                                        If Sentaku(WK1).JCCdict.ContainsKey(WK2) AndAlso Array.Exists(Sentaku(WK1).JCCdict(WK2), Function(c) c = iCC) Then
                                            If WK2 <= Sentaku(WK1).numMAX Then
                                                If Sentaku(WK1).JLLdict.ContainsKey(WK2) AndAlso Array.Exists(Sentaku(WK1).JLLdict(WK2), Function(l) Lesson(l).strZoku2 <> "" AndAlso Array.IndexOf(wkJLL, l) > -1) Then
                                                    wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(42) = True
                                                    GoTo NEXTHH
                                                End If
                                            End If
                                        End If
                                End Select
                            End If
                        End If

                        ' The period after uses the same bounds as the teacher adjacency check and
                        ' the same two neighbour tests.
                        If HH + jLen + jnum - knum <= gintHour AndAlso HH + jLen + jnum - knum <> gintHiruyasumi + 1 Then
                            If InClass2020(iCC).DDHH(iDD)(HH + jLen + jnum - knum).IntNumZero > 0 AndAlso (TENAOSI.TenaLEVEL > 1 OrElse Not wkDDHH(HH + jLen + jnum - knum).Bol62) Then
                                Select Case InClass2020(iCC).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intHOPT
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        If Lesson(JUGYO(InClass2020(iCC).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 <> "" AndAlso Array.Exists(wkJLL, Function(l) Lesson(l).strZoku2 = Lesson(JUGYO(InClass2020(iCC).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2) AndAlso (TENAOSI.TenaLEVEL > 1 OrElse Not wkDDHH(HH + jLen + jnum - knum).Bol62) Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(42) = True
                                            GoTo NEXTHH
                                        End If
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        WK1 = InClass2020(iCC).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intNum
                                        WK2 = InClass2020(iCC).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intJnum
                                        If Sentaku(WK1).JCCdict.ContainsKey(WK2) AndAlso Array.Exists(Sentaku(WK1).JCCdict(WK2), Function(c) c = iCC) Then
                                            If WK2 <= Sentaku(WK1).numMAX Then
                                                If Sentaku(WK1).JLLdict.ContainsKey(WK2) AndAlso Array.Exists(Sentaku(WK1).JLLdict(WK2), Function(l) Lesson(l).strZoku2 <> "" AndAlso Array.IndexOf(wkJLL, l) > -1) Then
                                                    wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(42) = True
                                                    GoTo NEXTHH
                                                End If
                                            End If
                                        End If
                                End Select
                            End If
                        End If
                    Next
                End If

                ' Day-run checks apply only to entries with numMAX of 2 or more. If fLLDaysRunAR
                ' returns 37, every period of the day gets flag 37 and the method ends. A result
                ' of 0, or any other value, lets the start continue. HH is not among its
                ' arguments, yet the function is called again for each start that reaches it.
                If wkJUGYO.numMAX >= 2 Then
                    Select Case AIgogo.fLLDaysRunAR(wkJLL, wkJCC, iDD, jnum, TenaTeian.intNum, TenaTeian.intSJ, wkJUGYO.numMAX)
                        Case 0
                        Case 37
                            For cb As Integer = 1 To gintHour
                                wkDDHH(cb).RType = -1 : wkDDHH(cb).BolAR(37) = True
                            Next
                            Exit Sub
                    End Select

                    ' Applies to afternoon starts (HH after gintHiruyasumi) when jLen differs from
                    ' numMAX. If fLL2NoAfterNoonS returns 40, only this start is rejected.
                    If HH > gintHiruyasumi AndAlso wkJUGYO.numMAX <> jLen Then
                        Select Case AIgogo.fLL2NoAfterNoonS(SS, wkJLL, jnum)
                            Case 0
                            Case 40
                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(40) = True
                                GoTo NEXTHH
                        End Select
                    End If
                End If

                ' Same-lesson-per-day check, enabled by gintONAJI, run for each lesson in wkJLL.
                If gintONAJI > 0 Then
                    For Each iLL In wkJLL
                        ' Lessons with int2PDay = 1 defer to fLLPerDaysS for each class. Results
                        ' 30 and 36 reject this start with flag 36, while 0, 23 and other values
                        ' pass. WK3 is zeroed before each call.
                        If Lesson(iLL).int2PDay = 1 Then
                            For Each iCC In wkJCC
                                WK3 = 0
                                Select Case AIgogo.fLLPerDaysS(SS, iLL, iCC, iDD, HH, jnum, WK3)
                                    Case 0
                                    Case 23
                                    Case 30, 36
                                        wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(36) = True
                                        GoTo NEXTHH
                                End Select
                            Next
                        Else
                            ' For other lessons, every entry m placed in each period kk of the day
                            ' is scanned for each class. When a period already holds lesson iLL,
                            ' every other period of the day gets flag 30, so the lesson can only
                            ' go where it already is. These marks ignore HH and do not end the
                            ' start.
                            For Each iCC In wkJCC
                                For kk = 1 To gintHour
                                    WK1 = 0
                                    If InClass2020(iCC).DDHH(iDD)(kk).IntNumZero > 0 Then
                                        For m = 1 To InClass2020(iCC).DDHH(iDD)(kk).IntNumZero
                                            ' Codes below 29 compare JUGYO(...).CRLT(0).intL with
                                            ' iLL, and only while gintONAJIJS is 0. Codes of 29
                                            ' and above go to the Sentaku branch.
                                            If InClass2020(iCC).DDHH(iDD)(kk).IntNKJH_AR(m).intHOPT < 29 Then
                                                If gintONAJIJS = 0 Then
                                                    If JUGYO(InClass2020(iCC).DDHH(iDD)(kk).IntNKJH_AR(m).intNum).CRLT(0).intL = iLL Then
                                                        For cb As Integer = 1 To gintHour
                                                            If cb <> kk Then
                                                                wkDDHH(cb).RType = -1 : wkDDHH(cb).BolAR(30) = True
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                            Else
                                                ' WK1 holds the last Sentaku number seen in this
                                                ' period, so consecutive entries with one Sentaku
                                                ' number are examined once. The entry that is SS at
                                                ' jnum itself is excluded. With gintONAJIJSEN = 1,
                                                ' only other indexes of SS close the day. Otherwise
                                                ' any Sentaku entry listing iLL does.
                                                If WK1 <> InClass2020(iCC).DDHH(iDD)(kk).IntNKJH_AR(m).intNum Then
                                                    WK1 = InClass2020(iCC).DDHH(iDD)(kk).IntNKJH_AR(m).intNum
                                                    If Array.Exists(Sentaku(WK1).JLLdict(InClass2020(iCC).DDHH(iDD)(kk).IntNKJH_AR(m).intJnum), Function(l) l = iLL) AndAlso (WK1 <> SS OrElse InClass2020(iCC).DDHH(iDD)(kk).IntNKJH_AR(m).intJnum <> jnum) Then
                                                        If gintONAJIJSEN = 1 Then
                                                            If WK1 = SS Then
                                                                For cb As Integer = 1 To gintHour
                                                                    If cb <> kk Then
                                                                        wkDDHH(cb).RType = -1 : wkDDHH(cb).BolAR(30) = True
                                                                    End If
                                                                Next
                                                            End If
                                                        Else
                                                            For cb As Integer = 1 To gintHour
                                                                If cb <> kk Then
                                                                    wkDDHH(cb).RType = -1 : wkDDHH(cb).BolAR(30) = True
                                                                End If
                                                            Next
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                            Next
                        End If
                    Next
                End If

                ' ABC check. The counter rises each time a start reaches here, so at most jLen
                ' starts run it; with jLen = 2 only the first two such starts do. For each class
                ' in wkJCC, any period holding a lesson from JABCdictLL(jnum) flags every other
                ' period with 31. These marks ignore HH and do not end the start.
                If gintABC = 1 AndAlso intNoCountABC < jLen AndAlso wkJUGYO.JABCdictLL.Count > 0 Then
                    intNoCountABC += 1
                    For Each i In wkJCC
                        If wkJUGYO.JABCdictLL.ContainsKey(jnum) AndAlso wkJUGYO.JABCdictLL.TryGetValue(jnum, abcSet) Then
                            For y2 As Integer = 1 To gintHour
                                ' Periods whose start carries Bol62 are skipped, with no TenaLEVEL
                                ' exception, and every entry m in the period is examined.
                                If InClass2020(i).DDHH(iDD)(y2).IntNumZero > 0 AndAlso Not wkDDHH(y2).Bol62 Then
                                    For m = 1 To InClass2020(i).DDHH(iDD)(y2).IntNumZero
                                        wkNum = InClass2020(i).DDHH(iDD)(y2).IntNKJH_AR(m).intNum
                                        ' Codes 10–13 and 20–23 take the lesson from
                                        ' JUGYO(...).CRLT(0).intL. Codes 30–33 and 40–43 test
                                        ' every lesson in the Sentaku JLLdict at intJnum.
                                        Select Case InClass2020(i).DDHH(iDD)(y2).IntNKJH_AR(m).intHOPT
                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                wkLLby = JUGYO(wkNum).CRLT(0).intL
                                                If abcSet.Contains(wkLLby) Then
                                                    For y3 As Integer = 1 To gintHour
                                                        If y2 <> y3 Then
                                                            wkDDHH(y3).RType = -1 : wkDDHH(y3).BolAR(31) = True
                                                        End If
                                                    Next
                                                End If
                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                If Array.Exists(Sentaku(wkNum).JLLdict(InClass2020(i).DDHH(iDD)(y2).IntNKJH_AR(m).intJnum), Function(l) abcSet.Contains(l)) Then
                                                    For y3 As Integer = 1 To gintHour
                                                        If y2 <> y3 Then
                                                            wkDDHH(y3).RType = -1 : wkDDHH(y3).BolAR(31) = True
                                                        End If
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If

                ' Before/after class sets, checked for each class in wkJCC. A lesson in
                ' KBeforeCL_ABdictLL(jnum) may not occupy the period before the block, and a
                ' lesson in KAfterCL_ABdictLL(jnum) may not occupy the period after it (flag 47).
                ' A missing jnum key skips that side. Neighbours marked Bol62 are skipped, with no
                ' TenaLEVEL exception here.
                If GintAfter_CLAB = 1 AndAlso (gintOPTAfterCLMAX > 0 AndAlso (wkJUGYO.KAfterCL_ABdictLL.Count > 0 OrElse wkJUGYO.KBeforeCL_ABdictLL.Count > 0)) Then
                    For Each i In wkJCC
                        If HH > 1 AndAlso HH - 1 <> gintHiruyasumi AndAlso Not wkDDHH(HH - 1).Bol62 Then
                            If InClass2020(i).DDHH(iDD)(HH - 1).IntNumZero > 0 AndAlso wkJUGYO.KBeforeCL_ABdictLL.TryGetValue(jnum, ABset) Then
                                Select Case InClass2020(i).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intHOPT
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        wkLLby = JUGYO(InClass2020(i).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        If ABset.Contains(wkLLby) Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(47) = True
                                            GoTo NEXTHH
                                        End If
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        WK1 = InClass2020(i).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intNum
                                        WK2 = InClass2020(i).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intJnum
                                        ' Every lesson of the Sentaku neighbour at intJnum is
                                        ' tested against the set, not only the first.
                                        For Each abLL As Integer In Sentaku(WK1).JLLdict(WK2)
                                            If ABset.Contains(abLL) Then
                                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(47) = True
                                                GoTo NEXTHH
                                            End If
                                        Next
                                End Select
                            End If
                        End If

                        ' The after side is not examined when the block ends on the last period or
                        ' earlier-bounded period, when the following period is gintHiruyasumi + 1,
                        ' or when that period is marked Bol62.
                        If HH + jLen - 1 < gintHour AndAlso HH + jLen + jnum - knum <> gintHiruyasumi + 1 AndAlso Not wkDDHH(HH + jLen + jnum - knum).Bol62 Then
                            If InClass2020(i).DDHH(iDD)(HH + jLen + jnum - knum).IntNumZero > 0 AndAlso wkJUGYO.KAfterCL_ABdictLL.TryGetValue(jnum, ABset) Then
                                Select Case InClass2020(i).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intHOPT
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        wkLLby = JUGYO(InClass2020(i).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        If ABset.Contains(wkLLby) Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(47) = True
                                            GoTo NEXTHH
                                        End If
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        WK1 = InClass2020(i).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intNum
                                        WK2 = InClass2020(i).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intJnum
                                        For Each abLL As Integer In Sentaku(WK1).JLLdict(WK2)
                                            If ABset.Contains(abLL) Then
                                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(47) = True
                                                GoTo NEXTHH
                                            End If
                                        Next
                                End Select
                            End If
                        End If
                    Next
                End If

                ' Teacher version of the same rule for each teacher in wkJTT. It uses
                ' KBeforeTE_ABdictLL and KAfterTE_ABdictLL, flag 49, and the same bounds and Bol62
                ' skips.
                If GintAfter_TEAB = 1 AndAlso (gintOPTAfterTEMAX > 0 AndAlso (wkJUGYO.KAfterTE_ABdictLL.Count > 0 OrElse wkJUGYO.KBeforeTE_ABdictLL.Count > 0)) Then
                    For Each abTT As Integer In wkJTT
                        If HH > 1 AndAlso HH - 1 <> gintHiruyasumi AndAlso Not wkDDHH(HH - 1).Bol62 Then
                            If InTeach2020(abTT).DDHH(iDD)(HH - 1).IntNumZero > 0 AndAlso wkJUGYO.KBeforeTE_ABdictLL.TryGetValue(jnum, ABset) Then
                                Select Case InTeach2020(abTT).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intHOPT
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        wkLLby = JUGYO(InTeach2020(abTT).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        If ABset.Contains(wkLLby) Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(49) = True
                                            GoTo NEXTHH
                                        End If
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        WK1 = InTeach2020(abTT).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intNum
                                        WK2 = InTeach2020(abTT).DDHH(iDD)(HH - 1).IntNKJH_AR(1).intJnum
                                        For Each abLL As Integer In Sentaku(WK1).JLLdict(WK2)
                                            If ABset.Contains(abLL) Then
                                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(49) = True
                                                GoTo NEXTHH
                                            End If
                                        Next
                                End Select
                            End If
                        End If

                        If HH + jLen - 1 < gintHour AndAlso HH + jLen + jnum - knum <> gintHiruyasumi + 1 AndAlso Not wkDDHH(HH + jLen + jnum - knum).Bol62 Then
                            If InTeach2020(abTT).DDHH(iDD)(HH + jLen + jnum - knum).IntNumZero > 0 AndAlso wkJUGYO.KAfterTE_ABdictLL.TryGetValue(jnum, ABset) Then
                                Select Case InTeach2020(abTT).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intHOPT
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        wkLLby = JUGYO(InTeach2020(abTT).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        If ABset.Contains(wkLLby) Then
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(49) = True
                                            GoTo NEXTHH
                                        End If
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        WK1 = InTeach2020(abTT).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intNum
                                        WK2 = InTeach2020(abTT).DDHH(iDD)(HH + jLen + jnum - knum).IntNKJH_AR(1).intJnum
                                        For Each abLL As Integer In Sentaku(WK1).JLLdict(WK2)
                                            If ABset.Contains(abLL) Then
                                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(49) = True
                                                GoTo NEXTHH
                                            End If
                                        Next
                                End Select
                            End If
                        End If
                    Next
                End If

                ' Teacher limit section, run for each teacher in wkJTT and each lesson listed for
                ' that teacher in DicTTandLL. Every limit below applies only to lessons with
                ' intNOCount = 0.
                For Each iTT In wkJTT
                    For Each iLL In wkJUGYO.DicTTandLL(iTT)
                        ' A teacher optMAX of 0 or less falls back to the per-day or global
                        ' optionOPTMAX.
                        MAXLL = Teach(iTT).optMAX
                        If MAXLL <= 0 Then MAXLL = optionOPTMAX

                        If iTT > 0 Then
                            ' TeachOPTMAX_Check runs when the teacher has a morning, afternoon or
                            ' Kousoku limit. It also runs when strZoku5 differs from the literal
                            ' in this condition and MAXLL is positive.
                            If (Teach(iTT).optMAXAM > 0 OrElse Teach(iTT).optMAXPM > 0 OrElse Teach(iTT).optMAXKousoku > 0 OrElse (Teach(iTT).strZoku5 <> "非常勤" AndAlso MAXLL > 0)) AndAlso Lesson(iLL).intNOCount = 0 Then
                                If TeachOPTMAX_Check_Listed.Contains(iTT) = False Then
                                    ' The teacher is looked up in the set before the call and
                                    ' added after it. A teacher repeated in wkJTT, or listed with
                                    ' several lessons, is therefore still checked only once.
                                    TeachOPTMAX_Check(jLen, iTT, MAXLL, InTeach2020(iTT).DDHH(iDD), wkDDHH, NoCount)
                                    TeachOPTMAX_Check_Listed.Add(iTT)
                                End If
                            End If
                        End If

                        If iTT > 0 Then
                            ' The run limit is the teacher's optRENs when positive, otherwise the
                            ' per-day or global value.
                            If Teach(iTT).optRENs > 0 Then
                                RENMAX = Teach(iTT).optRENs
                            Else
                                RENMAX = optionOPTREN
                            End If

                            ' TeachOPTBrkMAX is zero unless both gintOPTRENBRK and the teacher's
                            ' optRENBRK are nonzero, and zero means a run of periods is cut at
                            ' lunch. With gintOPTRENBRK = 1 and optRENBRK = 0 it is 0.
                            TeachOPTBrkMAX = gintOPTRENBRK * Teach(iTT).optRENBRK

                            ' The run limit applies only when optRENZOK is 0 and RENMAX is
                            ' positive. A gintOBIFLG of 0 or below counts within day iDD, while a
                            ' positive value counts across day boundaries.
                            If Teach(iTT).optRENZOK = 0 AndAlso RENMAX > 0 AndAlso Lesson(iLL).intNOCount = 0 Then
                                If prin.gintOBIFLG <= 0 Then
                                    'いれかえなし
                                    wkKOMA = 0
                                    If HH > 0 Then
                                        ' Backward walk from HH. The start itself counts jLen, and
                                        ' each earlier period holding a counting lesson of this
                                        ' teacher counts 1. The walk stops at an empty period, a
                                        ' non-counting lesson or the lunch cut. With jLen = 1, HH
                                        ' = 4, counting lessons at 2 and 3 and period 1 empty,
                                        ' wkKOMA becomes 3.
                                        For kk = HH To 1 Step -1
                                            ' When lunch cuts runs, a start after lunch stops
                                            ' before reaching period gintHiruyasumi, so morning
                                            ' periods never join an afternoon run.
                                            If TeachOPTBrkMAX = 0 AndAlso HH > gintHiruyasumi AndAlso kk = gintHiruyasumi Then
                                                Exit For
                                            End If
                                            ' The start period is treated as occupied even when
                                            ' the teacher has nothing there yet.
                                            If InTeach2020(iTT).DDHH(iDD)(kk).IntNumZero > 0 OrElse kk = HH Then
                                                ' The occupying entry's lesson is found as follows.
                                                ' Codes below 29 read JUGYO(...).CRLT(0).intL. Other
                                                ' codes search the Sentaku CRLT rows 1 to intCRLTMAX
                                                ' for this teacher, stopping at the first counting
                                                ' lesson and otherwise keeping the last match.
                                                If InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intHOPT < 29 Then
                                                    wkL = JUGYO(InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intNum).CRLT(0).intL
                                                Else
                                                    WK1 = InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intNum
                                                    For j = 1 To Sentaku(WK1).intCRLTMAX
                                                        If Sentaku(WK1).CRLT(j).intT = iTT Then
                                                            wkL = Sentaku(WK1).CRLT(j).intL
                                                            If Lesson(wkL).intNOCount = 0 Then Exit For
                                                        End If
                                                    Next
                                                End If


                                                If kk = HH OrElse Lesson(wkL).intNOCount = 0 Then
                                                    If kk = HH Then
                                                        wkKOMA += jLen
                                                    Else
                                                        wkKOMA += 1
                                                    End If
                                                Else
                                                    Exit For
                                                End If
                                            Else
                                                Exit For
                                            End If

                                            ' After counting the first period after lunch, the
                                            ' walk stops if lunch cuts runs.
                                            If kk = gintHiruyasumi + 1 AndAlso (TeachOPTBrkMAX = 0 OrElse Teach(iTT).optRENBRK = 0) Then Exit For

                                        Next
                                    End If

                                    ' Case of a block that itself spans lunch while lunch cuts
                                    ' runs. The morning count is compared first (flag 33, without
                                    ' ending the start). wkKOMA then restarts at the number of
                                    ' block periods after lunch, HH + jLen - gintHiruyasumi - 1.
                                    ' With gintHiruyasumi = 4, HH = 4 and jLen = 2 that is 1.
                                    If TeachOPTBrkMAX = 0 AndAlso HH <= gintHiruyasumi AndAlso HH + jLen - 1 > gintHiruyasumi Then
                                        If wkKOMA > RENMAX AndAlso RENMAX > 0 Then
                                            wkDDHH(HH).BolAR(33) = True : wkDDHH(HH).RType = -1
                                        End If
                                        If HH <= gintHiruyasumi AndAlso HH - gintHiruyasumi + jLen > 1 Then wkKOMA = HH + jLen - gintHiruyasumi - 1
                                    End If

                                    ' Forward walk from HH + jLen, skipped when that period is the
                                    ' first after lunch and lunch cuts runs. Each following period
                                    ' with a counting lesson adds 1. The walk stops at an empty
                                    ' period, a non-counting lesson, the TeNa-detected period, or
                                    ' just after period gintHiruyasumi when lunch cuts runs.
                                    ' Continuing the example above, a counting lesson at 5 gives
                                    ' 4, which exceeds RENMAX = 3.
                                    If HH + jLen <= gintHour AndAlso (HH + jLen <> gintHiruyasumi + 1 OrElse TeachOPTBrkMAX <> 0) Then
                                        For kk = HH + jLen To gintHour
                                            If InTeach2020(iTT).DDHH(iDD)(kk).IntNumZero > 0 Then
                                                If InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intHOPT < 29 Then
                                                    wkL = JUGYO(InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intNum).CRLT(0).intL
                                                Else
                                                    WK1 = InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intNum

                                                    For j = 1 To Sentaku(WK1).intCRLTMAX
                                                        If Sentaku(WK1).CRLT(j).intT = iTT Then
                                                            wkL = Sentaku(WK1).CRLT(j).intL
                                                            If Lesson(wkL).intNOCount = 0 Then Exit For
                                                        End If
                                                    Next
                                                End If

                                                ' In TeachTeNaMode 2 with gintSIKO = 1, the period
                                                ' that TEACHTeNA points to ends the run without
                                                ' being counted.
                                                If TENAOSI.TeachTeNaMode = 2 AndAlso gintSIKO = 1 AndAlso TENAOSI.TEACHTeNA.intSDD = iDD AndAlso TENAOSI.TEACHTeNA.intSHH = kk Then
                                                    Exit For
                                                End If

                                                If Lesson(wkL).intNOCount = 0 Then wkKOMA += 1 Else Exit For
                                            Else
                                                Exit For
                                            End If

                                            x = kk
                                            If kk = gintHiruyasumi AndAlso (TeachOPTBrkMAX = 0 OrElse Teach(iTT).optRENBRK = 0) Then
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    'TeNa検出枠についてチェックを外す（ハイライト枠に講師配置済みでも再度ハイライトチェックをする。）
                                    If TENAOSI.TeachTeNaMode = 2 AndAlso gintSIKO = 1 AndAlso TENAOSI.TEACHTeNA.intSDD = iDD AndAlso TENAOSI.TEACHTeNA.intSHH = HH Then
                                        ' With wkKOMA = 4 and jLen = 2, the compared count becomes
                                        ' 2, so only the neighbours of the TeNa-detected start are
                                        ' judged.
                                        wkKOMA -= jLen
                                    End If


                                    ' Flag 33 ends the start, while a run exactly equal to RENMAX
                                    ' passes.
                                    If wkKOMA > RENMAX AndAlso RENMAX > 0 Then
                                        wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(33) = True : GoTo NEXTHH
                                    End If

                                Else
                                    ' Cross-day count (gintOBIFLG > 0). wkKOMA starts at jLen, and
                                    ' the forward walk takes up to RENMAX - jLen + 1 steps from
                                    ' the block's last period. Past gintHour the walk moves to
                                    ' period 1 of the next day, and past gintDay back to day 1.
                                    ' With gintHour = 6, gintDay = 5, iDD = 5, HH = 6 and jLen =
                                    ' 1, the first step lands on day 1, period 1.
                                    wkKOMA = jLen
                                    wkC2 = HH + jLen - 1
                                    wkR = iDD

                                    For kk = 1 To RENMAX - jLen + 1

                                        '月ずれ対策　前
                                        wkC2 += 1
                                        If wkC2 > gintHour Then
                                            wkC2 = 1
                                            wkR += 1
                                            If wkR > gintDay Then wkR = 1

                                        End If

                                        '基本講座シートから空きコマ　前
                                        Do While Not (gintKihon.iNM(wkR, wkC2) <> 0 AndAlso gintKihon.iNM(wkR, wkC2) <> 17) OrElse gintKihon.iNM(wkR, wkC2) = 57
                                            wkC2 += 1
                                            If wkC2 > gintHour Then
                                                wkC2 = 1
                                                wkR += 1
                                                If wkR > gintDay Then wkR = 1

                                            End If
                                        Loop

                                        ' Occupied periods, and the start itself if the walk
                                        ' reaches it, continue the run; anything else ends it.
                                        If InTeach2020(iTT).DDHH(wkR)(wkC2).IntNumZero > 0 OrElse (wkC2 = HH AndAlso wkR = iDD) Then
                                            If InTeach2020(iTT).DDHH(wkR)(wkC2).IntNKJH_AR(1).intHOPT < 29 Then
                                                wkL = JUGYO(InTeach2020(iTT).DDHH(wkR)(wkC2).IntNKJH_AR(1).intNum).CRLT(0).intL
                                            Else
                                                WK1 = InTeach2020(iTT).DDHH(wkR)(wkC2).IntNKJH_AR(1).intNum

                                                For j = 1 To Sentaku(WK1).intCRLTMAX
                                                    If Sentaku(WK1).CRLT(j).intT = iTT Then
                                                        wkL = Sentaku(WK1).CRLT(j).intL
                                                        If Lesson(wkL).intNOCount = 0 Then Exit For
                                                    End If
                                                Next
                                            End If

                                            If Lesson(wkL).intNOCount = 0 Then
                                                ' A period marked Bol62 counts when TenaLEVEL
                                                ' exceeds 1. Otherwise it counts only if the placed
                                                ' entry's intKnum differs from knum, and an equal
                                                ' intKnum ends the run.
                                                If INM(wkR)(wkC2).Bol62 = True Then
                                                    If TENAOSI.TenaLEVEL > 1 Then
                                                        wkKOMA += 1
                                                    Else
                                                        If InTeach2020(iTT).DDHH(wkR)(wkC2).IntNKJH_AR(1).intKnum <> knum Then
                                                            wkKOMA += 1
                                                        Else
                                                            Exit For
                                                        End If
                                                    End If
                                                Else
                                                    ' Reaching the start adds jLen and moves on to the
                                                    ' next step.
                                                    If wkC2 = HH AndAlso wkR = iDD Then
                                                        wkKOMA += jLen
                                                        GoTo NEXTY1a
                                                    End If

                                                    If INM(wkR)(wkC2).Bol62 = True Then
                                                        If InTeach2020(iTT).DDHH(wkR)(wkC2).INumFind(CShort(y)) Then
                                                            Exit For
                                                        End If
                                                    End If
                                                    wkKOMA += 1
                                                End If
                                            Else
                                                Exit For
                                            End If
                                        Else
                                            Exit For
                                        End If
NEXTY1a:
                                    Next

                                    ' Backward walk with the same rules, adding to the same wkKOMA
                                    ' and starting one period before HH. Before period 1 it moves
                                    ' to gintHour of the previous day, and before day 1 to
                                    ' gintDay.
                                    wkC2 = HH
                                    wkR = iDD
                                    For kk = 1 To RENMAX - jLen + 1
                                        wkC2 -= 1
                                        If wkC2 < 1 Then
                                            wkC2 = gintHour
                                            wkR -= 1
                                            If wkR < 1 Then wkR = gintDay
                                        End If

                                        Do While Not (gintKihon.iNM(wkR, wkC2) <> 0 AndAlso gintKihon.iNM(wkR, wkC2) <> 17) OrElse gintKihon.iNM(wkR, wkC2) = 57
                                            wkC2 -= 1
                                            If wkC2 < 1 Then
                                                wkC2 = gintHour
                                                wkR -= 1
                                                If wkR < 1 Then wkR = gintDay
                                            End If
                                        Loop

                                        If InTeach2020(iTT).DDHH(wkR)(wkC2).IntNumZero > 0 OrElse (wkC2 = HH AndAlso wkR = iDD) Then
                                            If InTeach2020(iTT).DDHH(wkR)(wkC2).IntNKJH_AR(1).intHOPT < 29 Then
                                                wkL = JUGYO(InTeach2020(iTT).DDHH(wkR)(wkC2).IntNKJH_AR(1).intNum).CRLT(0).intL
                                            Else
                                                WK1 = InTeach2020(iTT).DDHH(wkR)(wkC2).IntNKJH_AR(1).intNum
                                                For j = 1 To Sentaku(WK1).intCRLTMAX
                                                    If Sentaku(WK1).CRLT(j).intT = iTT Then
                                                        wkL = Sentaku(WK1).CRLT(j).intL
                                                        If Lesson(wkL).intNOCount = 0 Then Exit For
                                                    End If
                                                Next
                                            End If

                                            If Lesson(wkL).intNOCount = 0 Then
                                                If INM(wkR)(wkC2).Bol62 = True Then
                                                    If TENAOSI.TenaLEVEL > 1 Then
                                                        wkKOMA += 1
                                                    Else
                                                        If InTeach2020(iTT).DDHH(wkR)(wkC2).IntNKJH_AR(1).intKnum <> knum Then
                                                            wkKOMA += 1
                                                        Else
                                                            Exit For
                                                        End If
                                                    End If
                                                Else
                                                    If wkC2 = HH AndAlso wkR = iDD Then
                                                        wkKOMA += jLen
                                                        GoTo NEXTxx
                                                    End If

                                                    If INM(wkR)(wkC2).Bol62 = True Then
                                                        If InTeach2020(iTT).DDHH(wkR)(wkC2).INumFind(CShort(y)) Then
                                                            Exit For
                                                        End If
                                                    End If

                                                    wkKOMA += 1
                                                End If
                                            Else
                                                Exit For
                                            End If
                                        Else
                                            Exit For
                                        End If
NEXTxx:
                                    Next

                                    ' If the combined forward and backward count exceeds RENMAX,
                                    ' the start is rejected with flag 33.
                                    If wkKOMA > RENMAX AndAlso RENMAX > 0 Then
                                        wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(33) = True : GoTo NEXTHH
                                    End If

                                End If

                            End If


                            ' Daily minimum rule. It applies when the global gintOPT1JKN is
                            ' positive and the teacher has no opt1JKN, or when the teacher has
                            ' optNJKN, and only while the per-day switch is off. wkKOMA counts
                            ' periods outside the block that are empty and open, or that hold a
                            ' non-counting lesson. wkKOMA2 counts those up to gintHiruyasumi, or
                            ' up to period 4 when gintHiruyasumi is not set.
                            If ((gintOPT1JKN > 0 AndAlso Teach(iTT).opt1JKN = 0) OrElse Teach(iTT).optNJKN > 0) AndAlso
                                (Lesson(iLL).intNOCount = 0) AndAlso
                                optionOPT1JKN = -1 Then
                                wkKOMA = 0
                                wkKOMA2 = 0
                                For kk = 1 To gintHour
                                    ' Considers periods outside the block whose start is not
                                    ' Bol62, or all such periods when TenaLEVEL exceeds 1.
                                    If (kk <> HH) AndAlso (kk < HH OrElse kk > HH + jLen - 1) AndAlso
                                       (wkDDHH(kk).Bol62 = False OrElse TENAOSI.TenaLEVEL > 1) Then
                                        If InTeach2020(iTT).DDHH(iDD)(kk).IntNumZero = 0 AndAlso Teach(iTT).iOPT.iNM(iDD, kk) > 0 Then
                                            ' An empty period counts when the teacher's iOPT value
                                            ' is positive. Values of 89 and above count only when
                                            ' gintOPT1JKI is 1 or the teacher's opt1JKin is 1.
                                            If Not (Teach(iTT).iOPT.iNM(iDD, kk) >= 89 AndAlso gintOPT1JKI <> 1) OrElse Teach(iTT).opt1JKin = 1 Then
                                                wkKOMA += 1
                                                If kk <= gintHiruyasumi OrElse (kk <= 4 AndAlso gintHiruyasumi <= 0) Then
                                                    wkKOMA2 += 1
                                                End If
                                            End If
                                        Else
                                            ' An occupied period counts only when its lesson is
                                            ' non-counting: intNOCount = 1 for JUGYO entries, or
                                            ' JOPT_NoCountOrnot = 1 at intJnum for Sentaku
                                            ' entries.
                                            If InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intHOPT < 29 Then
                                                wkL = JUGYO(InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intNum).CRLT(0).intL
                                                If Lesson(wkL).intNOCount = 1 Then
                                                    wkKOMA += 1
                                                    If kk <= gintHiruyasumi OrElse (kk <= 4 AndAlso gintHiruyasumi <= 0) Then
                                                        wkKOMA2 += 1
                                                    End If
                                                End If
                                            Else
                                                WK1 = InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intNum
                                                If Sentaku(WK1).JOPT_NoCountOrnot(InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intJnum) = 1 Then
                                                    wkKOMA += 1
                                                    If kk <= gintHiruyasumi OrElse (kk <= 4 AndAlso gintHiruyasumi <= 0) Then
                                                        wkKOMA2 += 1
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' Block periods and Bol62 periods land here. A Bol62
                                        ' period after the block counts when the teacher has
                                        ' nothing there, or in any case under TeachTeNaMode 2.
                                        If InTeach2020(iTT).DDHH(iDD)(kk).IntNumZero = 0 AndAlso wkDDHH(kk).Bol62 AndAlso kk >= HH + jLen Then
                                            wkKOMA += 1
                                            If kk <= gintHiruyasumi OrElse (kk <= 4 AndAlso gintHiruyasumi <= 0) Then
                                                wkKOMA2 += 1
                                            End If
                                        Else
                                            If TENAOSI.TeachTeNaMode = 2 AndAlso wkDDHH(kk).Bol62 AndAlso kk >= HH + jLen Then
                                                wkKOMA += 1
                                                If kk <= gintHiruyasumi OrElse (kk <= 4 AndAlso gintHiruyasumi <= 0) Then
                                                    wkKOMA2 += 1
                                                End If
                                            End If
                                        End If
                                    End If
                                Next

                                ' The global rule is used only when the teacher has neither
                                ' opt1JKN nor optNJKN, and it requires at least gintOPT1JKN
                                ' counted periods. With gintOPT1JKN = 2, wkKOMA = 1 rejects with
                                ' flag 35 and wkKOMA = 2 passes.
                                If gintOPT1JKN > 0 AndAlso Teach(iTT).opt1JKN = 0 AndAlso Teach(iTT).optNJKN <= 0 Then
                                    If wkKOMA > gintOPT1JKN - 1 Then
                                    Else
                                        wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(35) = True : GoTo NEXTHH
                                    End If
                                Else
                                    ' A teacher optNJKN takes the place of the global minimum in
                                    ' the same way.
                                    If Teach(iTT).optNJKN > 0 Then
                                        'その日on/offでは無視するとき解除なのだけれど
                                        'その日On/Offのときに「1日に登録数を超えない」指定が増える世界なんて嫌だ
                                        'Teachテーブル1日に登録数を超えないのOn/Off制御は追加を見送る
                                        If wkKOMA > Teach(iTT).optNJKN - 1 Then
                                        Else
                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(35) = True : GoTo NEXTHH
                                        End If
                                    End If
                                End If

                                ' Morning rule. With gintOPTGOZEN or the teacher's optGOZEN set,
                                ' and one of the two minimums in force, a day with no counted
                                ' morning period is rejected with flag 35.
                                If gintOPTGOZEN > 0 OrElse Teach(iTT).optGOZEN > 0 Then
                                    If wkKOMA2 = 0 AndAlso (Not (gintOPT1JKN <= 0 OrElse Teach(iTT).opt1JKN > 0) OrElse Teach(iTT).optNJKN > 0) Then
                                        wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(35) = True : GoTo NEXTHH
                                    End If
                                End If

                            End If


                            ' Same-class rule for teachers with optONAJ = 1. Any other period of
                            ' the day where this teacher already holds a counting entry for a
                            ' class in wkJCC rejects with flag 39. Bol62 periods are ignored
                            ' unless TenaLEVEL exceeds 1.
                            If Teach(iTT).optONAJ = 1 AndAlso (Lesson(iLL).intNOCount = 0) Then
                                For kk = 1 To gintHour
                                    If kk <> HH AndAlso InTeach2020(iTT).DDHH(iDD)(kk).IntNumZero > 0 AndAlso (wkDDHH(kk).Bol62 = False OrElse TENAOSI.TenaLEVEL > 1) Then
                                        If InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intHOPT < 29 Then
                                            ' JUGYO entries are matched by CRLT(0).intC and must
                                            ' have an IntCountOrNot other than 1.
                                            If Array.Exists(wkJCC, Function(c) c = JUGYO(InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intNum).CRLT(0).intC) AndAlso InTeach2020(iTT).DDHH(iDD)(kk).IntCountOrNot <> 1 Then
                                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(39) = True : GoTo NEXTHH
                                            End If
                                        Else
                                            WK1 = InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intNum
                                            WK2 = InTeach2020(iTT).DDHH(iDD)(kk).IntNKJH_AR(1).intJnum

                                            ' A Sentaku entry matches only when it has class,
                                            ' teacher and count lists at intJnum, a count value
                                            ' other than 1, a class shared with wkJCC, and this
                                            ' teacher in its teacher list.
                                            If Sentaku(WK1).JCCdict.ContainsKey(WK2) AndAlso Sentaku(WK1).JTTdict.ContainsKey(WK2) AndAlso Sentaku(WK1).JOPT_NoCountOrnot.ContainsKey(WK2) AndAlso Sentaku(WK1).JOPT_NoCountOrnot.Item(WK2) <> 1 Then
                                                If Array.Exists(Sentaku(WK1).JCCdict(WK2), Function(c) Array.IndexOf(wkJCC, c) > -1) AndAlso Array.Exists(Sentaku(WK1).JTTdict(WK2), Function(t) t = iTT) Then
                                                    wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(39) = True : GoTo NEXTHH
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If

                    Next
                Next

                ' Room continuity, enabled by intRoomOpt, for each room in wkJRR.
                ' intNoGakkouRenzoku forbids mixing intSchool values, and intNoGakunenRenzoku
                ' forbids mixing strZoku1 values. Each is tested on the period before the block,
                ' on every block period when jLen and the room's intLEN both exceed 1, and on
                ' nextHH. Every entry in the room period is examined, not only the first.
                If roomOpt > 0 Then
                    For Each iRR In wkJRR
                        If iRR > 0 Then

                            ' School version, flag 46. For JUGYO entries, both schools must be
                            ' nonzero to conflict. For Sentaku entries, each class in its JCCdict
                            ' list at intJnum with a nonzero school is compared with each class in
                            ' wkJCC.
                            If Room(iRR).intNoGakkouRenzoku > 0 Then
                                If HH > 1 AndAlso HH - 1 <> gintHiruyasumi Then
                                    With InRoom2020(iRR).DDHH(iDD)(HH - 1)
                                        If .IntNumZero > 0 AndAlso (TENAOSI.TenaLEVEL > 1 OrElse Not wkDDHH(HH - 1).Bol62) Then
                                            For k1 As Integer = 1 To .IntNumZero
                                                Select Case .IntNKJH_AR(k1).intHOPT
                                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                                        If Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).intSchool <> 0 Then
                                                            For Each c1 As Integer In wkJCC
                                                                If Class_Renamed(c1).intSchool <> 0 AndAlso Class_Renamed(c1).intSchool <> Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).intSchool Then
                                                                    wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(46) = True
                                                                    GoTo NEXTHH
                                                                End If
                                                            Next
                                                        End If
                                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                                        WK1 = .IntNKJH_AR(k1).intNum
                                                        WK2 = .IntNKJH_AR(k1).intJnum
                                                        ' A Sentaku entry with no class list at intJnum is
                                                        ' skipped.
                                                        If Sentaku(WK1).JCCdict.TryGetValue(WK2, wkCCs) Then
                                                            For Each c1 As Integer In wkJCC
                                                                For Each c2 As Integer In wkCCs
                                                                    If Class_Renamed(c2).intSchool <> 0 AndAlso Class_Renamed(c2).intSchool <> Class_Renamed(c1).intSchool Then
                                                                        wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(46) = True
                                                                        GoTo NEXTHH
                                                                    End If
                                                                Next
                                                            Next
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    End With
                                End If

                                ' Block periods are examined only for a multi-period block in a
                                ' room whose intLEN is above 1.
                                If jLen > 1 AndAlso Room(iRR).intLEN > 1 Then
                                    For k2 As Integer = 1 To jLen
                                        If HH + k2 - 1 <= gintHour Then
                                            With InRoom2020(iRR).DDHH(iDD)(HH + k2 - 1)
                                                If .IntNumZero > 0 AndAlso (TENAOSI.TenaLEVEL > 1 OrElse Not wkDDHH(HH + k2 - 1).Bol62) Then
                                                    For k1 As Integer = 1 To .IntNumZero
                                                        Select Case .IntNKJH_AR(k1).intHOPT
                                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                                If Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).intSchool <> 0 Then
                                                                    For Each c1 As Integer In wkJCC
                                                                        If Class_Renamed(c1).intSchool <> 0 AndAlso Class_Renamed(c1).intSchool <> Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).intSchool Then
                                                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(46) = True
                                                                            GoTo NEXTHH
                                                                        End If
                                                                    Next
                                                                End If
                                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                                WK1 = .IntNKJH_AR(k1).intNum
                                                                WK2 = .IntNKJH_AR(k1).intJnum
                                                                If Sentaku(WK1).JCCdict.TryGetValue(WK2, wkCCs) Then
                                                                    For Each c1 As Integer In wkJCC
                                                                        For Each c2 As Integer In wkCCs
                                                                            If Class_Renamed(c2).intSchool <> 0 AndAlso Class_Renamed(c2).intSchool <> Class_Renamed(c1).intSchool Then
                                                                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(46) = True
                                                                                GoTo NEXTHH
                                                                            End If
                                                                        Next
                                                                    Next
                                                                End If
                                                        End Select
                                                    Next
                                                End If
                                            End With
                                        End If
                                    Next
                                End If

                                ' nextHH must lie within the day and must not be the first period
                                ' after lunch.
                                If nextHH <= gintHour AndAlso nextHH <> gintHiruyasumi + 1 Then
                                    With InRoom2020(iRR).DDHH(iDD)(nextHH)
                                        If .IntNumZero > 0 AndAlso (TENAOSI.TenaLEVEL > 1 OrElse Not wkDDHH(nextHH).Bol62) Then
                                            For k1 As Integer = 1 To .IntNumZero
                                                Select Case .IntNKJH_AR(k1).intHOPT
                                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                                        If Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).intSchool <> 0 Then
                                                            For Each c1 As Integer In wkJCC
                                                                If Class_Renamed(c1).intSchool <> 0 AndAlso Class_Renamed(c1).intSchool <> Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).intSchool Then
                                                                    wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(46) = True
                                                                    GoTo NEXTHH
                                                                End If
                                                            Next
                                                        End If
                                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                                        WK1 = .IntNKJH_AR(k1).intNum
                                                        WK2 = .IntNKJH_AR(k1).intJnum
                                                        If Sentaku(WK1).JCCdict.TryGetValue(WK2, wkCCs) Then
                                                            For Each c1 As Integer In wkJCC
                                                                For Each c2 As Integer In wkCCs
                                                                    If Class_Renamed(c2).intSchool <> 0 AndAlso Class_Renamed(c2).intSchool <> Class_Renamed(c1).intSchool Then
                                                                        wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(46) = True
                                                                        GoTo NEXTHH
                                                                    End If
                                                                Next
                                                            Next
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    End With
                                End If
                            End If

                            ' Grade version using strZoku1 and flag 50, tested on the same period
                            ' before, block periods and nextHH.
                            If Room(iRR).intNoGakunenRenzoku > 0 Then
                                If HH > 1 AndAlso HH - 1 <> gintHiruyasumi Then
                                    With InRoom2020(iRR).DDHH(iDD)(HH - 1)
                                        If .IntNumZero > 0 AndAlso (TENAOSI.TenaLEVEL > 1 OrElse Not wkDDHH(HH - 1).Bol62) Then
                                            For k1 As Integer = 1 To .IntNumZero
                                                Select Case .IntNKJH_AR(k1).intHOPT
                                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                                        If Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).strZoku1 <> "" Then
                                                            For Each c1 As Integer In wkJCC
                                                                If Class_Renamed(c1).strZoku1 <> "" AndAlso Class_Renamed(c1).strZoku1 <> Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).strZoku1 Then
                                                                    wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(50) = True
                                                                    GoTo NEXTHH
                                                                End If
                                                            Next
                                                        End If
                                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                                        WK1 = .IntNKJH_AR(k1).intNum
                                                        WK2 = .IntNKJH_AR(k1).intJnum
                                                        If Sentaku(WK1).JCCdict.TryGetValue(WK2, wkCCs) Then
                                                            For Each c1 As Integer In wkJCC
                                                                For Each c2 As Integer In wkCCs
                                                                    If Class_Renamed(c2).strZoku1 <> "" AndAlso Class_Renamed(c2).strZoku1 <> Class_Renamed(c1).strZoku1 Then
                                                                        wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(50) = True
                                                                        GoTo NEXTHH
                                                                    End If
                                                                Next
                                                            Next
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    End With
                                End If

                                If jLen > 1 AndAlso Room(iRR).intLEN > 1 Then
                                    For k2 As Integer = 1 To jLen
                                        If HH + k2 - 1 <= gintHour Then
                                            With InRoom2020(iRR).DDHH(iDD)(HH + k2 - 1)
                                                If .IntNumZero > 0 AndAlso (TENAOSI.TenaLEVEL > 1 OrElse Not wkDDHH(HH + k2 - 1).Bol62) Then
                                                    For k1 As Integer = 1 To .IntNumZero
                                                        Select Case .IntNKJH_AR(k1).intHOPT
                                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                                If Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).strZoku1 <> "" Then
                                                                    For Each c1 As Integer In wkJCC
                                                                        If Class_Renamed(c1).strZoku1 <> "" AndAlso Class_Renamed(c1).strZoku1 <> Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).strZoku1 Then
                                                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(50) = True
                                                                            GoTo NEXTHH
                                                                        End If
                                                                    Next
                                                                End If
                                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                                WK1 = .IntNKJH_AR(k1).intNum
                                                                WK2 = .IntNKJH_AR(k1).intJnum
                                                                If Sentaku(WK1).JCCdict.TryGetValue(WK2, wkCCs) Then
                                                                    For Each c1 As Integer In wkJCC
                                                                        For Each c2 As Integer In wkCCs
                                                                            If Class_Renamed(c2).strZoku1 <> "" AndAlso Class_Renamed(c2).strZoku1 <> Class_Renamed(c1).strZoku1 Then
                                                                                wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(50) = True
                                                                                GoTo NEXTHH
                                                                            End If
                                                                        Next
                                                                    Next
                                                                End If
                                                        End Select
                                                    Next
                                                End If
                                            End With
                                        End If
                                    Next
                                End If

                                If nextHH <= gintHour AndAlso nextHH <> gintHiruyasumi + 1 Then
                                    With InRoom2020(iRR).DDHH(iDD)(nextHH)
                                        If .IntNumZero > 0 AndAlso (TENAOSI.TenaLEVEL > 1 OrElse Not wkDDHH(nextHH).Bol62) Then
                                            For k1 As Integer = 1 To .IntNumZero
                                                Select Case .IntNKJH_AR(k1).intHOPT
                                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                                        If Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).strZoku1 <> "" Then
                                                            For Each c1 As Integer In wkJCC
                                                                If Class_Renamed(c1).strZoku1 <> "" AndAlso Class_Renamed(c1).strZoku1 <> Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).strZoku1 Then
                                                                    wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(50) = True
                                                                    GoTo NEXTHH
                                                                End If
                                                            Next
                                                        End If
                                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                                        WK1 = .IntNKJH_AR(k1).intNum
                                                        WK2 = .IntNKJH_AR(k1).intJnum
                                                        If Sentaku(WK1).JCCdict.TryGetValue(WK2, wkCCs) Then
                                                            For Each c1 As Integer In wkJCC
                                                                For Each c2 As Integer In wkCCs
                                                                    If Class_Renamed(c2).strZoku1 <> "" AndAlso Class_Renamed(c2).strZoku1 <> Class_Renamed(c1).strZoku1 Then
                                                                        wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(50) = True
                                                                        GoTo NEXTHH
                                                                    End If
                                                                Next
                                                            Next
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    End With
                                End If
                            End If

                            ' Room timing rule for each block period in a room whose intLEN is
                            ' above 1 and that already holds entries. The test (schools differ) =
                            ' (noTime = 1) means that intRNoGakkouTime = 1 rejects a different
                            ' nonzero school with flag 55. Any other positive value rejects the
                            ' same school instead: with noTime = 2, equal schools give False =
                            ' False, which is True.
                            For k2 As Integer = 1 To jLen
                                If HH + k2 - 1 <= gintHour Then
                                    With InRoom2020(iRR).DDHH(iDD)(HH + k2 - 1)
                                        If Room(iRR).intLEN > 1 AndAlso .IntNumZero > 0 Then
                                            Dim noTime As Integer = Room(iRR).intRNoGakkouTime
                                            If noTime > 0 Then
                                                For k1 As Integer = 1 To .IntNumZero
                                                    Select Case .IntNKJH_AR(k1).intHOPT
                                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                                            If Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).intSchool <> 0 Then
                                                                For Each c1 As Integer In wkJCC
                                                                    If Class_Renamed(c1).intSchool <> 0 AndAlso (Class_Renamed(c1).intSchool <> Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).intSchool) = (noTime = 1) Then
                                                                        wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(55) = True
                                                                        GoTo NEXTHH
                                                                    End If
                                                                Next
                                                            End If
                                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                                            WK1 = .IntNKJH_AR(k1).intNum
                                                            WK2 = .IntNKJH_AR(k1).intJnum
                                                            ' The placed entry that is SS at jnum itself is
                                                            ' skipped before the comparison.
                                                            If (SS <> WK1 OrElse WK2 <> jnum) AndAlso Sentaku(WK1).JCCdict.TryGetValue(WK2, wkCCs) Then
                                                                For Each c1 As Integer In wkJCC
                                                                    For Each c2 As Integer In wkCCs
                                                                        If Class_Renamed(c2).intSchool <> 0 AndAlso (Class_Renamed(c2).intSchool <> Class_Renamed(c1).intSchool) = (noTime = 1) Then
                                                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(55) = True
                                                                            GoTo NEXTHH
                                                                        End If
                                                                    Next
                                                                Next
                                                            End If
                                                    End Select
                                                Next
                                            End If

                                            ' Grade version using intRNoGakunenTime, strZoku1 and
                                            ' flag 56, with the same = (noTime = 1) switch.
                                            noTime = Room(iRR).intRNoGakunenTime
                                            If noTime > 0 Then
                                                For k1 As Integer = 1 To .IntNumZero
                                                    Select Case .IntNKJH_AR(k1).intHOPT
                                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                                            If Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).strZoku1 <> "" Then
                                                                For Each c1 As Integer In wkJCC
                                                                    If Class_Renamed(c1).strZoku1 <> "" AndAlso (Class_Renamed(c1).strZoku1 <> Class_Renamed(JUGYO(.IntNKJH_AR(k1).intNum).CRLT(0).intC).strZoku1) = (noTime = 1) Then
                                                                        wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(56) = True
                                                                        GoTo NEXTHH
                                                                    End If
                                                                Next
                                                            End If
                                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                                            WK1 = .IntNKJH_AR(k1).intNum
                                                            WK2 = .IntNKJH_AR(k1).intJnum
                                                            If Sentaku(WK1).JCCdict.TryGetValue(WK2, wkCCs) Then
                                                                For Each c1 As Integer In wkJCC
                                                                    For Each c2 As Integer In wkCCs
                                                                        If Class_Renamed(c2).strZoku1 <> "" AndAlso (Class_Renamed(c2).strZoku1 <> Class_Renamed(c1).strZoku1) = (noTime = 1) Then
                                                                            wkDDHH(HH).RType = -1 : wkDDHH(HH).BolAR(56) = True
                                                                            GoTo NEXTHH
                                                                        End If
                                                                    Next
                                                                Next
                                                            End If
                                                    End Select
                                                Next
                                            End If
                                        End If
                                    End With
                                End If
                            Next
                        End If
                    Next
                End If
            End If
' Every GoTo NEXTHH lands here and moves on to the next start. Flags already written for the
' abandoned start stay in place.
NEXTHH:
        Next

    End Sub
End Module
