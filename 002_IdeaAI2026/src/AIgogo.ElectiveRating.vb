Option Explicit On
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports System.Management

Partial Module AIgogo

#Region "GAの改善処理"

    ''' <summary>
    ''' Scores one proposed placement (TenaTEIAN) against the timetable rules and fills Hyouka with
    ''' per-rule flags. The return value is 7 as soon as a hard rule fails, since every such rule
    ''' jumps to LastOUT and skips all later checks. So the order of the sections decides which
    ''' Hyouka flag gets set. With no failure it returns 99, 11, 4, or whatever fHyoukaADD builds
    ''' from iMSG.
    ''' </summary>
    Function fWatchS(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef Hyouka As tblHYOUKA) As Integer
        ' The function result variable fWatchS is never assigned, so this early exit returns 0. A
        ' proposal with no Sentaku index is treated as not scorable rather than as a violation.
        If TenaTEIAN.intNum <= 0 Then Return fWatchS
        ' iMSG is the value handed back at LastOUT. It starts at 99 once the flags are cleared. A
        ' soft rule folds 4 into it through fHyoukaADD, a hard rule sets it to 7, and a failed
        ' lesson check sets it to 11.
        Dim iMSG As Integer
        Dim ixx As Integer
        ' IctCount is reused as the counter for several unrelated checks: teacher lessons per day,
        ' run length, free periods, entries sharing a period, and distinct intNum values in a
        ' room. Each check resets it to 0 before it starts counting.
        Dim IctCount As Integer
        Dim intROOM As Integer
        ' intKam and iILL are filled from index 1 upward, with m as the fill count. The two arrays
        ' are read together: intKam(j) is the first partner subject found for a lesson and iILL(j)
        ' is the second one, or 0.
        Dim intKam() As Integer
        Dim iILL() As Integer
        ' qKyNo first walks the columns of the gintOPTKam table. It is reused later for the Jnum
        ' of whatever entry a neighbour check is looking at, so its value only means something
        ' right after it is assigned.
        Dim qKyNo As Integer
        ' qGkNo holds the Sentaku index of a group entry found on a grid. Together with qKyNo it
        ' selects that group's JCCdict, JLLdict or JTTdict arrays.
        Dim qGkNo As Integer
        ' s receives the lesson that a teacher's grid slot stands for. It is then used to read
        ' that lesson's intNOCount. When no CRLT row of a group matches the teacher, s keeps
        ' whatever value the previous slot left in it.
        Dim s As Integer
        ' prevKyo is declared without an initializer, so the first lesson of the Jnum is always
        ' looked up in the pairing table.
        Dim prevKyo As Integer
        Dim prevNum As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim n As Integer
        Dim i As Integer
        Dim hh As Integer
        Dim clh As Integer
        Dim numb As Integer
        Dim iHH As Integer
        ' optRen, optMax, optTK, optNo and optNoTndm are the day-level settings for J_intDDD. They
        ' are chosen once, before the teacher loop, and every teacher in jtt sees the same values.
        Dim optRen As Integer
        Dim optMax As Integer
        Dim optTK As Integer
        Dim optNo As Integer
        Dim optNoTndm As Integer
        ' intRen is the consecutive-lesson limit and intBRK is the flag that says whether a run
        ' may continue across gintHiruyasumi. Both are recomputed for every teacher and every
        ' lesson of that teacher.
        Dim intRen As Integer
        Dim intBRK As Integer
        Dim intMax As Integer
        ' intHiru is 0 or 1. It is subtracted from a teacher's first-to-last span so that the
        ' break period does not count toward optMAXKousoku.
        Dim intHiru As Integer
        ' intGozen counts the free periods that fall on the morning side. The optGOZEN rule needs
        ' it to be at least 1.
        Dim intGozen As Integer
        ' intRoomFlg holds either intRNoGakkouTime or intRNoGakunenTime of the room being checked.
        ' Its value 1 or greater than 1 decides which way the same-period comparison fires.
        Dim intRoomFlg As Integer
        ' intS and intE walk the teacher's grid in OBI mode. intS is the period and intE is the
        ' day, and both wrap around the ends of the week.
        Dim intS As Integer
        Dim intE As Integer
        ' kamA is the lesson id read from a neighbouring or same-day entry. It is compared against
        ' the partner subjects or against a before/after set.
        Dim kamA As Integer
        Dim ttt_school1 As Integer
        ' abSet receives the HashSet found by TryGetValue in the before and after dictionaries.
        ' The same variable is reused for every class and teacher lookup.
        Dim abSet As HashSet(Of Integer)
        ' w_Jcc_Webuild receives the class list of a neighbouring group entry during the room
        ' checks. It is overwritten by each TryGetValue call.
        Dim w_Jcc_Webuild() As Integer

        ' Both arrays get indexes 0 to 100. Index 0 is never written, because m is incremented
        ' before each store.
        ReDim intKam(100)
        ReDim iILL(100)
        Dim ttt_zoku1 As String
        ttt_zoku1 = ""
        ' flg2, flg3 and flg4 are recomputed for every teacher in jtt, because two of them depend
        ' on that teacher's own options.
        Dim flg2 As Boolean = False
        Dim flg3 As Boolean = False
        Dim flg4 As Boolean = False
        Dim intNum As Integer
        Dim qTeNo As Integer
        Dim qCLNo As Integer
        Dim intLEN As Integer  '追加授業時限
        Dim J_intDDD As Integer
        Dim J_intHHH As Integer
        ' jcc and jll come from the whole Jnum entry, and every rule reads them. kcc, krr, kll and
        ' ktt are the per-period overrides chosen inside the block walk.
        Dim jcc() As Integer
        Dim jll() As Integer
        Dim kcc() As Integer
        Dim krr() As Integer
        Dim kll() As Integer
        Dim ktt() As Integer
        ' FLG only carries the result of the lunch-boundary test for a block that crosses
        ' gintHiruyasumi.
        Dim FLG As Boolean
        ' intSTotalOBI is the number of block periods charged to the current teacher. It is reset
        ' at the start of each teacher's pass.
        Dim intSTotalOBI As Integer

        ' From here to End With, a name that starts with a dot refers to Define.Sentaku(intNum).
        ' Inside the nested With blocks the dot refers to the day-option object or to a room slot
        ' instead.
        intNum = TenaTEIAN.intNum
        With Define.Sentaku(intNum)
            ' qTeNo is the Jnum of the block and qCLNo is its Knum. Their difference is added to
            ' neighbour period numbers throughout, so when the two are equal the neighbours are
            ' simply J_intHHH - 1 and the period after the block.
            qTeNo = TenaTEIAN.intJnum
            qCLNo = TenaTEIAN.intKnum
            intLEN = TenaTEIAN.intLEN

            ' Same 0 result for a Jnum listed in DisabledJnums. None of the Hyouka flags are reset
            ' on this path.
            If .DisabledJnums.Contains(qTeNo) Then Return fWatchS

            ' The four arrays describe the whole Jnum: its classes, rooms, lessons and teachers.
            ' The class, teacher and room loops below iterate these arrays rather than the
            ' per-period overrides.
            jcc = .JCCdict(qTeNo)   '所属クラス
            Dim jrr = .JRRdict(qTeNo)
            jll = .JLLdict(qTeNo)   '授業
            Dim jtt = .JTTdict(qTeNo)   '先生

            ' 99 is the result when no rule fires. Hard failures overwrite it with 7, and soft
            ' ones fold 4 into it through fHyoukaADD.
            iMSG = 99
            ' All flags are cleared before any check. The caller may pass a Hyouka left over from
            ' an earlier proposal.
            Hyouka.StatFLG = 0
            ' Each flag is set to 1 by its own rule family, and only when that rule fires before
            ' LastOUT is reached. A caller can therefore read which family rejected or penalised
            ' the proposal.
            Hyouka.i1JIKANFLG = 0
            Hyouka.iABCFLG = 0
            Hyouka.iAKIFLG = 0
            Hyouka.iDMAXFLG = 0
            Hyouka.iOBIFLG = 0
            Hyouka.iOnajiFLG = 0
            Hyouka.iRMAXFLG = 0
            Hyouka.iYOKOFLG = 0

            ' fWatchObi runs after the Hyouka reset above, so whatever it leaves in Hyouka is not
            ' cleared. Moving it above the reset would wipe that.
            If prin.gintOBIFLG > 0 Then
                ' fWatchObi receives the same ByRef Hyouka, and its return value is ignored here.
                ' Only its effect on Hyouka carries forward.
                fWatchObi(TenaTEIAN, Hyouka)
            End If
            ' intLEN is recounted here as the number of entries in .intNKJH whose intJnum equals
            ' qTeNo. The value read from TenaTEIAN.intLEN above is not used past this point.
            intLEN = 0

            ' Example: entries with Jnum 3, 3 and 4 and a qTeNo of 3 give intLEN 2. That length is
            ' then used for J_CLmax, the block walk, and the morning and afternoon limits.
            For i = 1 To .numMAX
                If qTeNo = .intNKJH(i).intJnum Then
                    intLEN = intLEN + 1
                End If
            Next i

            ' A positive intRoomOpt turns on all the shared-room rules further down.
            intROOM = .intRoomOpt
            ' k_FLG is a plain 0 or 1 switch. It is kept separate from the unlock test so that the
            ' room overfill test can still run when the rule block is unlocked.
            Dim k_FLG As Integer = 0
            intSTotalOBI = 0
            ' k_FLG stays 0 when JCCdict has no entry for this Jnum, and then every class, teacher
            ' and room check in the block below is skipped.
            If .DisabledJnums.Contains(qTeNo) = False AndAlso .JCCdict.ContainsKey(qTeNo) Then k_FLG = 1
            If k_FLG = 1 Then
                ' The rule checks are skipped only when gSPFlgUnlockAll is nonzero and
                ' gstrOptionState is 4 together.
                If Define.gSPFlgUnlockAll = 0 OrElse Define.gstrOptionState <> 4 Then
                    Dim J_CLmax As Integer
                    ' m must be 0 before the pairing scan. When gintABC is not 1, m stays 0 and
                    ' the paired-subject rule further down does nothing.
                    m = 0
                    If Define.gintABC = 1 Then
                        ' This is the same lesson list as jll. Lessons are walked in the order
                        ' they are stored, and that order only matters for the prevKyo shortcut.
                        For Each kyo In .JLLdict(qTeNo)
                            ' prevKyo starts at 0 and only suppresses a lesson that repeats the
                            ' one just before it, so the same lesson appearing again later is
                            ' looked up again.
                            If prevKyo <> kyo Then
                                prevKyo = kyo
                                ' Columns 1 to gintOPTKamMAX of gintOPTKam are scanned. A lesson
                                ' can match in several columns, and each match adds another intKam
                                ' entry.
                                For qKyNo = 1 To Define.gintOPTKamMAX
                                    ' A column of gintOPTKam is considered only when its row 1 is
                                    ' positive. Rows 1 to 3 hold up to three subjects that belong
                                    ' together.
                                    If Define.gintOPTKam(1, qKyNo) > 0 Then
                                        ' Whichever row matches kyo, the other two rows are
                                        ' recorded: the first nonzero one in intKam(m) and the
                                        ' remaining one in iILL(m), or 0 when it is empty. If only
                                        ' the later row is filled, it moves up into intKam(m).
                                        If Define.gintOPTKam(1, qKyNo) = kyo Then
                                            If Define.gintOPTKam(2, qKyNo) > 0 Then
                                                m = m + 1
                                                intKam(m) = Define.gintOPTKam(2, qKyNo)
                                                If Define.gintOPTKam(3, qKyNo) > 0 Then
                                                    iILL(m) = Define.gintOPTKam(3, qKyNo)
                                                Else
                                                    iILL(m) = 0
                                                End If
                                            Else
                                                If Define.gintOPTKam(3, qKyNo) > 0 Then
                                                    m = m + 1
                                                    intKam(m) = Define.gintOPTKam(3, qKyNo)
                                                    iILL(m) = 0
                                                End If
                                            End If
                                        ElseIf Define.gintOPTKam(2, qKyNo) = kyo Then
                                            If Define.gintOPTKam(1, qKyNo) > 0 Then
                                                m = m + 1
                                                intKam(m) = Define.gintOPTKam(1, qKyNo)
                                                If Define.gintOPTKam(3, qKyNo) > 0 Then
                                                    iILL(m) = Define.gintOPTKam(3, qKyNo)
                                                Else
                                                    iILL(m) = 0
                                                End If
                                            Else
                                                If Define.gintOPTKam(2, qKyNo) > 0 Then
                                                    m = m + 1
                                                    intKam(m) = Define.gintOPTKam(2, qKyNo)
                                                    iILL(m) = 0
                                                End If
                                            End If
                                        ElseIf Define.gintOPTKam(3, qKyNo) = kyo Then
                                            If Define.gintOPTKam(1, qKyNo) > 0 Then
                                                m = m + 1
                                                intKam(m) = Define.gintOPTKam(1, qKyNo)
                                                If Define.gintOPTKam(2, qKyNo) > 0 Then
                                                    iILL(m) = Define.gintOPTKam(2, qKyNo)
                                                Else
                                                    iILL(m) = 0
                                                End If
                                            Else
                                                If Define.gintOPTKam(2, qKyNo) > 0 Then
                                                    m = m + 1
                                                    intKam(m) = Define.gintOPTKam(2, qKyNo)
                                                    iILL(m) = 0
                                                End If
                                            End If
                                        End If
                                        ' intKam and iILL were ReDim'd to 100, so index 100 is the
                                        ' last usable slot. The scan of the table stops once it is
                                        ' filled.
                                        If m = 100 Then Exit For
                                    End If
                                Next
                            End If
                        Next
                    End If

                    ' J_intDDD and J_intHHH are the day and start period of the proposal. Every
                    ' grid lookup below is indexed by them.
                    J_intDDD = TenaTEIAN.intDDD
                    J_intHHH = TenaTEIAN.intDHH
                    ' J_CLmax is the period right after the block. Example: start 3, intLEN 2,
                    ' qTeNo equal to qCLNo gives J_CLmax 5, after periods 3 and 4. The qTeNo -
                    ' qCLNo offset shifts both neighbour periods used below.
                    J_CLmax = J_intHHH + intLEN + qTeNo - qCLNo
                    ' Flags a block that straddles gintHiruyasumi. Example: gintHiruyasumi 4,
                    ' intLEN 2, no offset. Start 3 ends at 4 and passes. Start 4 ends at 5 and is
                    ' flagged.
                    If Define.GintNoOverHiruyasumi > 0 AndAlso Define.gintHiruyasumi > 0 Then
                        ' A block longer than both the morning and the afternoon side cannot avoid
                        ' the boundary, so it is never flagged here.
                        If (intLEN <= Define.gintHiruyasumi) OrElse (intLEN <= (Define.gintHour - Define.gintHiruyasumi)) Then
                            ' The left test says the shifted start is on the morning side, and the
                            ' right test says the shifted last period is past gintHiruyasumi. Both
                            ' must hold for FLG to be True.
                            FLG = (J_intHHH - qCLNo + qTeNo <= Define.gintHiruyasumi) AndAlso (J_intHHH + intLEN - qCLNo + qTeNo - 1 > Define.gintHiruyasumi)
                        Else
                            FLG = False
                        End If
                        ' This rule adds 7 to StatFLG but neither sets iMSG nor jumps to LastOUT,
                        ' so the remaining checks still run.
                        If FLG Then
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                        End If
                    End If

                    ' Per-day overrides are looked up by J_intDDD. TryGetValue zeroes its out
                    ' value on a miss, which is why each miss reassigns the fallback afterwards.
                    With Define2.CLOPT_DAYS_ONOFF
                        ' optRen and optMax fall back to the global limits when day options are
                        ' off or the day has no entry.
                        If Define2.Gint_OPT_DAYS_ONOFF = 0 OrElse (.DIC_OPT_OPTREN_ONOFF.TryGetValue(J_intDDD, optRen) = False) Then
                            optRen = Define.gintOPTREN
                        End If
                        If Define2.Gint_OPT_DAYS_ONOFF = 0 OrElse (.DIC_OPT_OPTMAX_ONOFF.TryGetValue(J_intDDD, optMax) = False) Then
                            optMax = Define.gintOPTMAX
                        End If
                        ' -1 in optTK, optNo and optNoTndm means "no per-day entry". A per-day
                        ' entry for optTK turns the free-period rules from hard (7) into soft (4).
                        ' Entries for optNo and optNoTndm switch the back-to-back class rule and
                        ' the strZoku2 neighbour rule off for that day.
                        If Define2.Gint_OPT_DAYS_ONOFF = 0 OrElse (.DIC_OPT_OPT1JKN_ONOFF.TryGetValue(J_intDDD, optTK) = False) Then
                            optTK = -1
                        End If
                        If Define2.Gint_OPT_DAYS_ONOFF = 0 OrElse (.DIC_OPT_OPTTCLSRen_ONOFF.TryGetValue(J_intDDD, optNo) = False) Then
                            optNo = -1
                        End If
                        If Define2.Gint_OPT_DAYS_ONOFF = 0 OrElse (.DIC_OPT_OPTNoTndm_ONOFF.TryGetValue(J_intDDD, optNoTndm) = False) Then
                            optNoTndm = -1
                        End If
                    End With

                    ' Walks each period of the block. A period with its own KLLdict entry must use
                    ' only lessons that also appear in the block-wide jll.
                    For i = 1 To intLEN
                        ' Each period falls back to the block-wide dictionaries keyed by qTeNo
                        ' when it has no entry of its own.
                        If .KCCdict.ContainsKey(qTeNo + i - 1) Then
                            ' Keys for the per-period dictionaries are consecutive Jnum values.
                            ' The i-th period of the block looks up qTeNo + i - 1. Example: qTeNo
                            ' 6 and intLEN 3 give keys 6, 7 and 8.
                            kcc = .KCCdict(qTeNo + i - 1)
                        Else
                            kcc = .JCCdict(qTeNo)
                        End If
                        If .KRRdict.ContainsKey(qTeNo + i - 1) Then
                            krr = .KRRdict(qTeNo + i - 1)
                        Else
                            krr = .JRRdict(qTeNo)
                        End If
                        If .KLLdict.ContainsKey(qTeNo + i - 1) Then
                            kll = .KLLdict(qTeNo + i - 1)
                        Else
                            kll = .JLLdict(qTeNo)
                        End If
                        If .KTTdict.ContainsKey(qTeNo + i - 1) Then
                            ktt = .KTTdict(qTeNo + i - 1)
                        Else
                            ktt = .JTTdict(qTeNo)
                        End If
                        ' iHH is the actual period number being examined. It grows from J_intHHH
                        ' without the qTeNo - qCLNo offset.
                        iHH = J_intHHH + i - 1
                        ' The walk ends at the last period of the day or at the first period whose
                        ' base-grid value is 0, 17 or 57, so later periods are not compared.
                        If iHH > Define.gintHour Then Exit For

                        If Define.gintKihon.iNM(J_intDDD, iHH) = 0 _
                                    OrElse Define.gintKihon.iNM(J_intDDD, iHH) = 17 _
                                        OrElse Define.gintKihon.iNM(J_intDDD, iHH) = 57 Then Exit For

                        ' Example: jll {3, 5} and kll {3, 7} give 11, because 7 is not among the
                        ' block's lessons. An empty kll passes, since TrueForAll is True for an
                        ' empty array.
                        If Not Array.TrueForAll(kll, Function(lsn) Array.IndexOf(jll, lsn) >= 0) Then
                            ' 11 is not a hard stop. Later soft rules can fold 4 into it, a
                            ' free-period rule can replace it with 4, and a hard rule still
                            ' replaces it with 7.
                            iMSG = 11
                            Exit For
                        End If
                    Next

                    ' Same subject twice in one day for any class of this group.
                    If Define.gintONAJI > 0 Then
                        ' Each lesson of the block is compared with each class. Three lessons and
                        ' two classes therefore mean six scans of the day in the non-double path.
                        For Each kyo In jll
                            ' Lessons with int2PDay 1 are judged by fLLPerDaysS. Only results 30
                            ' and 36 fail. 0, 23 and any result without a Case here pass.
                            If Define.Lesson(kyo).int2PDay = 1 Then   'ダブルの場合は同一クラス1日のみ処理する
                                For Each gak In jcc
                                    ' fLLPerDaysS is given the group, the lesson, the class, the
                                    ' day, the start period, the Jnum and a fixed last argument of
                                    ' 1. Only its result code is used here.
                                    Select Case fLLPerDaysS(intNum, kyo, gak, J_intDDD, J_intHHH, qTeNo, 1)
                                        Case 0
                                        Case 23
                                        Case 30, 36
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            iMSG = 7
                                            GoTo LastOUT
                                    End Select
                                Next gak
                            Else
                                ' Otherwise every period of J_intDDD is scanned for each class,
                                ' including the block's own periods.
                                For Each gak In jcc
                                    ' This loop reuses i, which is free again because the block
                                    ' walk has finished.
                                    For i = 1 To Define.gintHour
                                        If Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNumZero > 0 Then
                                            ' A grid slot can hold several entries, counted by
                                            ' IntNumZero. IntNKJH_AR is read from index 1 up to
                                            ' that count.
                                            For n = 1 To Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNumZero
                                                ' Entries with intHOPT below 29 are single lessons
                                                ' read through JUGYO(...).CRLT(0). Everything else
                                                ' is a Sentaku group, whose rows count only where
                                                ' jFlg marks this class's position.
                                                If Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNKJH_AR(n).intHOPT < 29 Then
                                                    ' Single lessons take part only when gintONAJIJS is
                                                    ' 0.
                                                    If Define.gintONAJIJS = 0 Then
                                                        ' For a single lesson, CRLT(0).intL is its lesson
                                                        ' id. A match with kyo means the class already has
                                                        ' this subject on J_intDDD.
                                                        If Define.JUGYO(Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNKJH_AR(n).intNum).CRLT(0).intL = kyo Then   '同一クラス判定
                                                            Hyouka.iOnajiFLG = 1
                                                            If Define.gintONAJI > 0 Then
                                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                iMSG = 7
                                                                GoTo LastOUT
                                                            Else
                                                                If prin.gintOBIFLG <= 0 Then
                                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                                                    iMSG = fHyoukaADD(iMSG, 4)
                                                                End If
                                                            End If
                                                            ' This Exit For leaves only the loop over entries in
                                                            ' the slot, so the scan moves on to the next period.
                                                            Exit For
                                                        End If
                                                    End If
                                                Else
                                                    ' Each CRLT row of the other group is a lesson,
                                                    ' teacher and class combination. The rows run from 1
                                                    ' to intCRLTMAX.
                                                    For k = 1 To Define.Sentaku(Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNKJH_AR(n).intNum).intCRLTMAX
                                                        ' Mid reads one character of jFlg at position
                                                        ' intKnum, counting from 1. That is the mark saying
                                                        ' whether this row applies to the Knum the grid
                                                        ' entry was placed with.
                                                        If Mid(Define.Sentaku(Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNKJH_AR(n).intNum).CRLT(k).jFlg, Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNKJH_AR(n).intKnum, 1) = "○" Then
                                                            ' The proposal's own group entry (same intNum and
                                                            ' same Jnum) is excluded, so the block does not
                                                            ' conflict with itself.
                                                            If Define.Sentaku(Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNKJH_AR(n).intNum).CRLT(k).intL = kyo AndAlso
                                                            (Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNKJH_AR(n).intNum <> intNum OrElse Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNKJH_AR(n).intJnum <> qTeNo) Then
                                                                Hyouka.iOnajiFLG = 1
                                                                If Define.gintONAJI > 0 Then
                                                                    ' With gintONAJIJSEN on, a match in another group's
                                                                    ' entry fails only when it is in this same Sentaku
                                                                    ' or its intHOPT is 29 or less.
                                                                    If Define.gintONAJIJSEN > 0 Then
                                                                        If Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNKJH_AR(n).intNum = intNum OrElse Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNKJH_AR(n).intHOPT <= 29 Then
                                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                            iMSG = 7
                                                                            GoTo LastOUT
                                                                        End If
                                                                    Else
                                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                        iMSG = 7
                                                                        GoTo LastOUT
                                                                    End If
                                                                Else
                                                                    If prin.gintOBIFLG <= 0 Then
                                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                                                        iMSG = fHyoukaADD(iMSG, 4)
                                                                    End If
                                                                End If
                                                                ' This Exit For leaves the CRLT row loop after the
                                                                ' first match, so one entry is not scored twice.
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            Next n
                                        End If
                                    Next i
                                Next gak
                            End If
                        Next kyo
                    End If

                    ' Paired subjects (intKam and iILL from the gintOPTKam table) may not appear
                    ' on the same day as this group's lessons in any of its classes.
                    If Define.gintABC = 1 Then
                        If m > 0 Then
                            ' The loops run class, then period, then partner entry. The occupancy
                            ' check sits inside the partner loop, so empty periods cost only that
                            ' test.
                            For Each gak In jcc
                                For i = 1 To Define.gintHour
                                    For j = 1 To m
                                        If Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNumZero > 0 Then
                                            ' The block's own periods are excluded. Only the rest
                                            ' of the day is compared.
                                            If i < J_intHHH OrElse i > J_intHHH + intLEN - 1 Then
                                                For n = 1 To Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNumZero
                                                    ' numb is the JUGYO or Sentaku index of the entry,
                                                    ' depending on intHOPT, and qKyNo is its Jnum. Both
                                                    ' are read before the code is known.
                                                    numb = Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNKJH_AR(n).intNum
                                                    qKyNo = Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNKJH_AR(n).intJnum
                                                    Select Case Define2.InClass2020(gak).DDHH(J_intDDD)(i).IntNKJH_AR(n).intHOPT
                                                        ' Codes 10 to 13 and 20 to 23 are handled as single
                                                        ' lessons. Codes 30 to 33 and 40 to 43 are handled
                                                        ' as groups. Other intHOPT values are ignored by
                                                        ' every check of this kind.
                                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                                            kamA = Define.JUGYO(numb).CRLT(0).intL
                                                            ' iILL(j) is 0 when a column had no third subject,
                                                            ' so the comparison with it only matters for lesson
                                                            ' ids equal to that value.
                                                            If kamA = intKam(j) OrElse kamA = iILL(j) Then
                                                                Hyouka.iABCFLG = 1
                                                                If Define.gintABC = 1 Then
                                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                    iMSG = 7
                                                                    GoTo LastOUT
                                                                Else
                                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                                                    iMSG = fHyoukaADD(iMSG, 4)
                                                                    GoTo NEXTEXIT003
                                                                End If
                                                            End If
                                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                                            For k = 1 To Define.Sentaku(numb).intCRLTMAX
                                                                kamA = Define.Sentaku(numb).CRLT(k).intL
                                                                ' For a group entry, a CRLT row counts only when its
                                                                ' jFlg has "○" at this entry's Jnum position.
                                                                If (kamA = intKam(j) OrElse kamA = iILL(j)) AndAlso Define.Sentaku(numb).CRLT(k).jFlg(qKyNo - 1) = "○"c Then
                                                                    Hyouka.iABCFLG = 1
                                                                    If Define.gintABC = 1 Then
                                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                        iMSG = 7
                                                                        GoTo LastOUT
                                                                    Else
                                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                                                        iMSG = fHyoukaADD(iMSG, 4)
                                                                        ' This Exit For leaves only the CRLT row loop, and
                                                                        ' the next entry in the slot is still examined.
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next
                                                    End Select
                                                Next n
NEXTEXIT003:
                                            End If
                                        End If
                                    Next j
                                Next i
                            Next gak
                        End If
                    End If

                    '前後の調査（クラス）
                    If Define.GintAfter_CLAB = 1 AndAlso Define.gintOPTAfterCLMAX > 0 Then
                        ' Rules about which subjects may sit directly before or after this Jnum in
                        ' a class. The sets come from KBeforeCL_ABdictLL and KAfterCL_ABdictLL. A
                        ' Jnum without an entry there is not checked.
                        For Each gak In jcc
                            ' The preceding period is not adjacent when it is gintHiruyasumi, so
                            ' no neighbour is checked across the boundary.
                            If J_intHHH > 1 AndAlso Not (J_intHHH - 1 + qTeNo - qCLNo = Define.gintHiruyasumi) Then
                                ' TryGetValue also fills abSet, so the Contains tests below use
                                ' the "not before" set for this Jnum.
                                If Define2.InClass2020(gak).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNumZero > 0 AndAlso .KBeforeCL_ABdictLL.TryGetValue(qTeNo, abSet) Then
                                    ' Only the first entry (IntNKJH_AR(1)) of the neighbouring
                                    ' slot is compared.
                                    Select Case Define2.InClass2020(gak).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            kamA = Define.JUGYO(Define2.InClass2020(gak).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intNum).CRLT(0).intL
                                            If abSet.Contains(kamA) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                iMSG = 7
                                                GoTo LastOUT
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            ' The neighbouring group is identified by its Sentaku
                                            ' index and Jnum. Its full lesson list is then fetched
                                            ' through that group's JLLdict.
                                            qGkNo = Define2.InClass2020(gak).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intNum
                                            qKyNo = Define2.InClass2020(gak).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intJnum
                                            ' For a neighbouring group, every lesson of that
                                            ' group's Jnum entry is tested, not only the row for
                                            ' this class.
                                            For Each selKyo In Define.Sentaku(qGkNo).JLLdict(qKyNo)
                                                If abSet.Contains(selKyo) Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    iMSG = 7
                                                    GoTo LastOUT
                                                End If
                                            Next
                                    End Select
                                End If
                            End If
                            ' The following slot is J_CLmax. It is skipped when the block ends at
                            ' the last period or when J_CLmax is the first period after
                            ' gintHiruyasumi.
                            If J_intHHH + intLEN - 1 < Define.gintHour AndAlso Not (J_CLmax = Define.gintHiruyasumi + 1) Then
                                ' The "not after" set for this Jnum comes from KAfterCL_ABdictLL.
                                ' An empty neighbour slot or a missing set skips the test.
                                If Define2.InClass2020(gak).DDHH(J_intDDD)(J_CLmax).IntNumZero > 0 AndAlso .KAfterCL_ABdictLL.TryGetValue(qTeNo, abSet) Then
                                    Select Case Define2.InClass2020(gak).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            kamA = Define.JUGYO(Define2.InClass2020(gak).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intNum).CRLT(0).intL
                                            If abSet.Contains(kamA) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                iMSG = 7
                                                GoTo LastOUT
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            qGkNo = Define2.InClass2020(gak).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intNum
                                            qKyNo = Define2.InClass2020(gak).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intJnum
                                            For Each selKyo In Define.Sentaku(qGkNo).JLLdict(qKyNo)
                                                If abSet.Contains(selKyo) Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    iMSG = 7
                                                    GoTo LastOUT
                                                End If
                                            Next
                                    End Select
                                End If
                            End If
                        Next gak
                    End If

                    '前後の調査（先生）
                    If Define.GintAfter_TEAB = 1 AndAlso Define.gintOPTAfterTEMAX > 0 Then
                        ' Same before and after rule as for classes, but on each teacher's grid
                        ' with KBeforeTE_ABdictLL and KAfterTE_ABdictLL.
                        For Each teil In jtt
                            ' Teacher neighbours use the same period arithmetic as class
                            ' neighbours, including the qTeNo - qCLNo offset and the skip at
                            ' gintHiruyasumi.
                            If J_intHHH > 1 AndAlso Not (J_intHHH - 1 + qTeNo - qCLNo = Define.gintHiruyasumi) Then
                                ' The teacher's grid slot is read before TryGetValue is tried. A
                                ' teacher with nothing in the preceding period needs no set
                                ' lookup.
                                If Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNumZero > 0 AndAlso .KBeforeTE_ABdictLL.TryGetValue(qTeNo, abSet) Then
                                    Select Case Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            kamA = Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intNum).CRLT(0).intL
                                            If abSet.Contains(kamA) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                iMSG = 7
                                                GoTo LastOUT
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            qGkNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intNum
                                            qKyNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intJnum
                                            For Each selKyo In Define.Sentaku(qGkNo).JLLdict(qKyNo)
                                                If abSet.Contains(selKyo) Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    iMSG = 7
                                                    GoTo LastOUT
                                                End If
                                            Next
                                    End Select
                                End If
                            End If
                            ' As with classes, the following slot is J_CLmax, and it is skipped
                            ' when J_CLmax is the first period after gintHiruyasumi.
                            If J_intHHH + intLEN - 1 < Define.gintHour AndAlso Not (J_CLmax = Define.gintHiruyasumi + 1) Then
                                If Define2.InTeach2020(teil).DDHH(J_intDDD)(J_CLmax).IntNumZero > 0 AndAlso .KAfterTE_ABdictLL.TryGetValue(qTeNo, abSet) Then
                                    Select Case Define2.InTeach2020(teil).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            kamA = Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intNum).CRLT(0).intL
                                            If abSet.Contains(kamA) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                iMSG = 7
                                                GoTo LastOUT
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            qGkNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intNum
                                            qKyNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intJnum
                                            For Each selKyo In Define.Sentaku(qGkNo).JLLdict(qKyNo)
                                                If abSet.Contains(selKyo) Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    iMSG = 7
                                                    GoTo LastOUT
                                                End If
                                            Next
                                    End Select
                                End If
                            End If
                        Next teil
                    End If

                    '各先生の調査
                    For Each teil In jtt
                        ' intSTotalOBI counts only the block periods whose KTTdict entry lists
                        ' this teacher. A teacher known only through JTTdict gets 0 here, so the
                        ' block adds nothing to that teacher's daily, morning and afternoon
                        ' totals.
                        intSTotalOBI = 0
                        ' Example: intLEN 3 with this teacher listed under KTTdict keys qTeNo and
                        ' qTeNo + 2 gives intSTotalOBI 2.
                        For clh = 1 To intLEN
                            If .KTTdict.ContainsKey(clh + qTeNo - 1) AndAlso Array.Exists(.KTTdict(clh + qTeNo - 1), Function(tch) tch = teil) Then
                                intSTotalOBI = intSTotalOBI + 1
                            End If
                        Next
                        ' The school, daily, morning, afternoon, consecutive and span limits below
                        ' apply only to teacher IDs above 0.
                        If teil > 0 Then
                            ' optNoSameSchoolPDay: the teacher may not teach classes of two
                            ' different schools on one day. Classes with intSchool 0 neither
                            ' trigger the rule nor conflict.
                            If Define.Teach(teil).optNoSameSchoolPDay > 0 Then
                                ' Every period of J_intDDD is compared, not only the neighbours,
                                ' and each class of jcc is paired with the teacher's entry in that
                                ' period.
                                For hh = 1 To Define.gintHour
                                    For Each gak In jcc
                                        If Define.Class_Renamed(gak).intSchool > 0 Then
                                            ' Each period of the day is judged by the teacher's
                                            ' first entry only.
                                            Select Case Define2.InTeach2020(teil).DDHH(J_intDDD)(hh).IntNKJH_AR(1).intHOPT
                                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                                    ' For a single lesson the other class is
                                                    ' CRLT(0).intC. The test fails only when both that
                                                    ' class and gak have a nonzero intSchool and the two
                                                    ' differ.
                                                    If Define.Class_Renamed(Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(hh).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool > 0 AndAlso Define.Class_Renamed(gak).intSchool <> Define.Class_Renamed(Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(hh).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool Then
                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                        iMSG = 7
                                                        GoTo LastOUT
                                                    End If
                                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                                    qGkNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(hh).IntNKJH_AR(1).intNum
                                                    qKyNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(hh).IntNKJH_AR(1).intJnum
                                                    ' In a group, any class of a different nonzero
                                                    ' school fails, even if that class is not taught by
                                                    ' this teacher.
                                                    If Array.Exists(Define.Sentaku(qGkNo).JCCdict(qKyNo), Function(cls) Define.Class_Renamed(cls).intSchool > 0 AndAlso Define.Class_Renamed(cls).intSchool <> Define.Class_Renamed(gak).intSchool) Then
                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                        iMSG = 7
                                                        GoTo LastOUT
                                                    End If
                                            End Select
                                        End If
                                    Next gak
                                Next hh
                            End If
                        End If

                        ' The limits are checked once per lesson this teacher has in the group.
                        ' Most are skipped for lessons whose intNOCount is not 0.
                        For Each ttKyo In .DicTTandLL(teil)
                            If teil > 0 Then
                                ' A teacher's own optMAX wins. 0 or less falls back to the per-day
                                ' or global optMax.
                                intMax = Define.Teach(teil).optMAX
                                If intMax <= 0 Then
                                    intMax = optMax
                                End If
                                ' Teachers with strZoku5 "非常勤" skip the daily maximum unless they
                                ' also have a morning, afternoon or span limit.
                                If (Define.Teach(teil).optMAXAM > 0 OrElse Define.Teach(teil).optMAXPM > 0 OrElse Define.Teach(teil).optMAXKousoku > 0 OrElse (Define.Teach(teil).strZoku5 <> "非常勤" AndAlso intMax > 0)) AndAlso (Define.Lesson(ttKyo).intNOCount = 0) Then
                                    IctCount = 0
                                    Dim wTeAM_NOT As Integer = 0
                                    Dim wTePM_NOT As Integer = 0
                                    Dim fstTeCL As Integer = 0
                                    Dim nowTeCL As Integer = 0
                                    ' Counts the teacher's lessons on J_intDDD that count
                                    ' (intNOCount 0), split into the morning and afternoon sides
                                    ' of gintHiruyasumi.
                                    For i = 1 To Define.gintHour
                                        ' Periods strictly between J_intHHH and J_intHHH +
                                        ' intSTotalOBI - 1 are skipped. Example: start 3 and
                                        ' intSTotalOBI 3 leave out period 4 only. With
                                        ' intSTotalOBI of 2 or less nothing is skipped.
                                        If Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNumZero > 0 AndAlso (i <= J_intHHH OrElse i >= J_intHHH + intSTotalOBI - 1) Then
                                            ' Below 29 the entry is a single lesson read from
                                            ' CRLT(0). Otherwise the first CRLT row whose intT is
                                            ' this teacher supplies the lesson.
                                            If Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intHOPT < 29 Then
                                                s = Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intNum).CRLT(0).intL
                                            Else
                                                qGkNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intNum
                                                For ixx = 1 To Define.Sentaku(qGkNo).intCRLTMAX
                                                    If Define.Sentaku(qGkNo).CRLT(ixx).intT = teil Then
                                                        s = Define.Sentaku(qGkNo).CRLT(ixx).intL
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            ' fstTeCL and nowTeCL end up as the first and last
                                            ' counted periods. They include this proposal's own
                                            ' entries, which are left out of IctCount only.
                                            If Define.Lesson(s).intNOCount = 0 Then
                                                If fstTeCL = 0 Then fstTeCL = i
                                                nowTeCL = i
                                                ' The test uses intHOPT > 29, so an entry coded
                                                ' exactly 29 is never treated as the proposal's own
                                                ' entry and is always counted.
                                                If Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intHOPT > 29 AndAlso
                                                        Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intNum = intNum AndAlso
                                                        Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intJnum = qTeNo Then
                                                    IctCount = IctCount
                                                Else
                                                    ' The period gintHiruyasumi itself belongs to the
                                                    ' morning side. Only periods after it add to
                                                    ' wTePM_NOT.
                                                    If i <= Define.gintHiruyasumi Then
                                                        wTeAM_NOT = wTeAM_NOT + 1
                                                    Else
                                                        wTePM_NOT = wTePM_NOT + 1
                                                    End If
                                                    IctCount = IctCount + 1
                                                End If
                                            End If
                                        End If
                                    Next
                                    ' Example: intMax 5, 4 other lessons and a 2-period block
                                    ' gives 6 > 5, which fails.
                                    If intMax > 0 AndAlso IctCount + intSTotalOBI > intMax Then
                                        Hyouka.iDMAXFLG = 1
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        iMSG = 7
                                        GoTo LastOUT
                                    End If
                                    ' The span test uses fstTeCL and nowTeCL from the counting
                                    ' loop above, so it sees only lessons with intNOCount 0.
                                    If Define.Teach(teil).optMAXKousoku > 0 Then
                                        ' intHiru is 1 when the teacher's first and last counted
                                        ' lessons sit on opposite sides of gintHiruyasumi and
                                        ' optMAXKousokuHiruyasumi is on, and 0 otherwise. Example:
                                        ' first 2, last 6, gintHiruyasumi 4 gives 6 - 2 - 1 + 1 = 4.
                                        intHiru = If(Define.Teach(teil).optMAXKousokuHiruyasumi > 0 AndAlso fstTeCL <= Define.gintHiruyasumi AndAlso nowTeCL > Define.gintHiruyasumi, 1, 0)
                                        ' The span from the first to the last counted lesson may
                                        ' not exceed optMAXKousoku. Example: first 2, last 5,
                                        ' intHiru 0 gives 4.
                                        If nowTeCL - fstTeCL - intHiru + 1 > Define.Teach(teil).optMAXKousoku Then
                                            Hyouka.iDMAXFLG = 1
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            iMSG = 7
                                            GoTo LastOUT
                                        End If
                                    End If

                                    ' The whole block is charged to the side where it starts: the
                                    ' morning limit only when J_intHHH is at or before
                                    ' gintHiruyasumi.
                                    If J_intHHH <= Define.gintHiruyasumi AndAlso Define.Teach(teil).optMAXAM > 0 AndAlso (wTeAM_NOT + intSTotalOBI > Define.Teach(teil).optMAXAM) Then
                                        Hyouka.iDMAXFLG = 1
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        iMSG = 7
                                        GoTo LastOUT
                                    End If
                                    ' Example: optMAXPM 2 with one afternoon lesson and a
                                    ' one-period block starting after gintHiruyasumi gives 2,
                                    ' which is within the limit and passes.
                                    If J_intHHH > Define.gintHiruyasumi AndAlso Define.Teach(teil).optMAXPM > 0 AndAlso (wTePM_NOT + intSTotalOBI > Define.Teach(teil).optMAXPM) Then
                                        Hyouka.iDMAXFLG = 1
                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                        iMSG = 7
                                        GoTo LastOUT
                                    End If
                                End If
                                ' Consecutive-lesson limit: the teacher's optRENs wins, and 0 or
                                ' less falls back to the per-day or global optRen.
                                If Define.Teach(teil).optRENs > 0 Then
                                    ' Example: teacher optRENs 0 with a global optRen of 4 gives
                                    ' intRen 4. A teacher optRENs of 2 replaces it with 2.
                                    intRen = Define.Teach(teil).optRENs
                                Else
                                    intRen = optRen
                                End If
                                ' intBRK is 0 when either the global or the teacher's optRENBRK is
                                ' 0, and then the run stops at gintHiruyasumi.
                                intBRK = Define.gintOPTRENBRK * Define.Teach(teil).optRENBRK
                                ' Skipped for teachers with optRENZOK set, and when no limit
                                ' applies.
                                If Define.Teach(teil).optRENZOK = 0 AndAlso intRen > 0 Then
                                    ' Without OBI mode, the run is counted on J_intDDD only. It
                                    ' goes backward from J_intHHH, then forward from J_intHHH + 1,
                                    ' and stops at an empty slot or a lesson that does not count.
                                    If prin.gintOBIFLG <= 0 Then
                                        IctCount = 0
                                        intS = J_intHHH
                                        intE = J_intHHH + intLEN - 1
                                        ' J_intHHH is at least 1 for a placed block, so both walks
                                        ' normally run. The count starts from 0 each time.
                                        If J_intHHH > 0 Then
                                            ' J_intHHH itself counts only if the teacher's grid
                                            ' already holds an entry there.
                                            For i = J_intHHH To 1 Step -1
                                                If Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNumZero > 0 Then
                                                    If Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intHOPT < 29 Then
                                                        s = Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intNum).CRLT(0).intL
                                                    Else
                                                        qGkNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intNum
                                                        For ixx = 1 To Define.Sentaku(qGkNo).intCRLTMAX
                                                            If Define.Sentaku(qGkNo).CRLT(ixx).intT = teil Then
                                                                s = Define.Sentaku(qGkNo).CRLT(ixx).intL
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    ' A lesson with intNOCount other than 0 ends the
                                                    ' run, just as an empty slot does.
                                                    If Define.Lesson(s).intNOCount = 0 Then
                                                        IctCount = IctCount + 1
                                                        ' Counting stops as soon as the run exceeds intRen,
                                                        ' since one more is enough to fail.
                                                        If IctCount > intRen Then
                                                            Exit For
                                                        End If
                                                    Else
                                                        Exit For
                                                    End If
                                                Else
                                                    Exit For
                                                End If
                                                ' After counting the first afternoon period, the
                                                ' backward walk stops, so the run never continues
                                                ' into the morning when intBRK is 0.
                                                If i - 1 = Define.gintHiruyasumi AndAlso intBRK = 0 Then
                                                    Exit For
                                                End If
                                            Next
                                            ' The break test comes before the slot is read. When
                                            ' the block starts at gintHiruyasumi and intBRK is 0,
                                            ' the forward walk stops immediately. Example:
                                            ' gintHiruyasumi 4 and J_intHHH 4 stop at i 5.
                                            For i = J_intHHH + 1 To Define.gintHour
                                                If i - 1 = Define.gintHiruyasumi AndAlso intBRK = 0 Then
                                                    Exit For
                                                End If
                                                If Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNumZero > 0 Then
                                                    If Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intHOPT < 29 Then
                                                        s = Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intNum).CRLT(0).intL
                                                    Else
                                                        qGkNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intNum
                                                        For ixx = 1 To Define.Sentaku(qGkNo).intCRLTMAX
                                                            If Define.Sentaku(qGkNo).CRLT(ixx).intT = teil Then
                                                                s = Define.Sentaku(qGkNo).CRLT(ixx).intL
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    If Define.Lesson(s).intNOCount = 0 Then
                                                        IctCount = IctCount + 1
                                                        If IctCount > intRen Then
                                                            Exit For
                                                        End If
                                                    Else
                                                        Exit For
                                                    End If
                                                Else
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        ' Example: lessons at 1, 2 and 3 plus 4 with intRen 3
                                        ' count 3 backward and 1 forward. 4 > 3 fails.
                                        If IctCount > intRen AndAlso intRen > 0 Then
                                            Hyouka.iRMAXFLG = 1
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            iMSG = 7
                                            GoTo LastOUT
                                        End If
                                    Else
                                        ' OBI mode counts the run across days. intS is the period
                                        ' and intE is the day. It wraps past gintHour to the next
                                        ' day and past gintDay back to day 1, and it ignores
                                        ' gintHiruyasumi.
                                        IctCount = 0
                                        ' intS starts one period early because the loop steps
                                        ' first. The first slot visited is therefore the
                                        ' proposal's own start.
                                        intS = J_intHHH - 1
                                        intE = J_intDDD
                                        ' Up to intRen + 1 slots are visited forward, which is
                                        ' enough to detect a run longer than intRen without the
                                        ' backward part.
                                        For i = 1 To intRen + 1
                                            intS = intS + 1
                                            If intS > Define.gintHour Then
                                                intS = 1
                                                intE = intE + 1
                                                If intE > Define.gintDay Then
                                                    intE = 1
                                                End If
                                            End If
                                            ' Slots whose base-grid value is 0, 17 or 57 are
                                            ' stepped over. The loop assumes the grid has at least
                                            ' one slot with another value.
                                            Do While (Define.gintKihon.iNM(intE, intS) = 0 OrElse Define.gintKihon.iNM(intE, intS) = 17 OrElse Define.gintKihon.iNM(intE, intS) = 57)
                                                intS = intS + 1
                                                If intS > Define.gintHour Then
                                                    intS = 1
                                                    intE = intE + 1
                                                    If intE > Define.gintDay Then
                                                        intE = 1
                                                    End If
                                                End If
                                            Loop

                                            ' The proposal's own slot counts even when the
                                            ' teacher's grid is still empty there.
                                            If Define2.InTeach2020(teil).DDHH(intE)(intS).IntNumZero > 0 OrElse (intS = J_intHHH AndAlso intE = J_intDDD) Then
                                                If Define2.InTeach2020(teil).DDHH(intE)(intS).IntNKJH_AR(1).intHOPT < 29 Then
                                                    s = Define.JUGYO(Define2.InTeach2020(teil).DDHH(intE)(intS).IntNKJH_AR(1).intNum).CRLT(0).intL
                                                Else
                                                    qGkNo = Define2.InTeach2020(teil).DDHH(intE)(intS).IntNKJH_AR(1).intNum
                                                    For ixx = 1 To Define.Sentaku(qGkNo).intCRLTMAX
                                                        If Define.Sentaku(qGkNo).CRLT(ixx).intT = teil Then
                                                            s = Define.Sentaku(qGkNo).CRLT(ixx).intL
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                                If Define.Lesson(s).intNOCount = 0 Then
                                                    IctCount = IctCount + 1
                                                Else
                                                    Exit For
                                                End If
                                            Else
                                                Exit For
                                            End If
                                        Next i
                                        ' The backward walk starts at J_intHHH and steps back
                                        ' before reading, so the start slot is counted only once,
                                        ' by the forward walk. Example: intRen 2 with counting
                                        ' lessons at 1 and 2, an own start at 3 and an empty 4
                                        ' gives 1 forward and 2 back, 3 > 2, which fails.
                                        intS = J_intHHH
                                        intE = J_intDDD
                                        For i = 1 To intRen
                                            intS = intS - 1
                                            If intS < 1 Then
                                                intS = Define.gintHour
                                                intE = intE - 1
                                                If intE < 1 Then
                                                    intE = Define.gintDay
                                                End If
                                            End If
                                            Do While (Define.gintKihon.iNM(intE, intS) = 0 OrElse Define.gintKihon.iNM(intE, intS) = 17 OrElse Define.gintKihon.iNM(intE, intS) = 57)
                                                intS = intS - 1
                                                If intS < 1 Then
                                                    intS = Define.gintHour
                                                    intE = intE - 1
                                                    If intE < 1 Then
                                                        intE = Define.gintDay
                                                    End If
                                                End If
                                            Loop

                                            If Define2.InTeach2020(teil).DDHH(intE)(intS).IntNumZero > 0 OrElse (intS = J_intHHH AndAlso intE = J_intDDD) Then
                                                If Define2.InTeach2020(teil).DDHH(intE)(intS).IntNKJH_AR(1).intHOPT < 29 Then
                                                    s = Define.JUGYO(Define2.InTeach2020(teil).DDHH(intE)(intS).IntNKJH_AR(1).intNum).CRLT(0).intL
                                                Else
                                                    qGkNo = Define2.InTeach2020(teil).DDHH(intE)(intS).IntNKJH_AR(1).intNum
                                                    For ixx = 1 To Define.Sentaku(qGkNo).intCRLTMAX
                                                        If Define.Sentaku(qGkNo).CRLT(ixx).intT = teil Then
                                                            s = Define.Sentaku(qGkNo).CRLT(ixx).intL
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                                If Define.Lesson(s).intNOCount = 0 Then
                                                    IctCount = IctCount + 1
                                                Else
                                                    Exit For
                                                End If
                                            Else
                                                Exit For
                                            End If
                                        Next i
                                        ' Forward and backward counts are added together, so a run
                                        ' that spans a day boundary in OBI mode is judged as one
                                        ' run.
                                        If IctCount > intRen AndAlso intRen > 0 Then
                                            Hyouka.iRMAXFLG = 1
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            iMSG = 7
                                            GoTo LastOUT
                                        End If
                                    End If
                                End If
                            End If

                            ' Free-period minimum. It applies when the global gintOPT1JKN is set
                            ' and the teacher has not opted out with opt1JKN, or when the teacher
                            ' has an own optNJKN.
                            If (Define.gintOPT1JKN > 0 AndAlso Define.Teach(teil).opt1JKN = 0 OrElse Define.Teach(teil).optNJKN > 0) AndAlso Define.Lesson(ttKyo).intNOCount = 0 Then
                                ' IctCount now counts free periods of this teacher on J_intDDD,
                                ' and intGozen counts the morning part of them.
                                IctCount = 0
                                intGozen = 0
                                For i = 1 To Define.gintHour
                                    ' A free period is an empty slot where the teacher's iOPT grid
                                    ' is positive. Values of 89 and up count only when gintOPT1JKI
                                    ' is 1 or the teacher has opt1JKin.
                                    If Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNumZero = 0 AndAlso Define.Teach(teil).iOPT.iNM(J_intDDD, i) > 0 Then
                                        ' Example: an iOPT value of 90 with gintOPT1JKI 0 and
                                        ' opt1JKin 0 is not counted as free. The same value with
                                        ' gintOPT1JKI 1 is counted.
                                        If Not (Define.Teach(teil).iOPT.iNM(J_intDDD, i) >= 89 AndAlso Define.gintOPT1JKI <> 1) OrElse Define.Teach(teil).opt1JKin = 1 Then
                                            IctCount = IctCount + 1
                                            ' With gintHiruyasumi at 0 or less, periods 1 to 4 are
                                            ' taken as the morning side.
                                            If i <= Define.gintHiruyasumi OrElse (i <= 4 AndAlso Not Define.gintHiruyasumi > 0) Then
                                                intGozen = intGozen + 1
                                            End If
                                        End If
                                    Else
                                        If Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intHOPT < 29 Then
                                            s = Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        Else
                                            qGkNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intNum
                                            For ixx = 1 To Define.Sentaku(qGkNo).intCRLTMAX
                                                If Define.Sentaku(qGkNo).CRLT(ixx).intT = teil Then
                                                    s = Define.Sentaku(qGkNo).CRLT(ixx).intL
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        ' A slot holding a lesson that does not count (intNOCount
                                        ' 1) counts as free as well.
                                        If Define.Lesson(s).intNOCount = 1 Then
                                            IctCount = IctCount + 1
                                            If i <= Define.gintHiruyasumi OrElse (i <= 4 AndAlso Not Define.gintHiruyasumi > 0) Then
                                                intGozen = intGozen + 1
                                            End If
                                        End If
                                    End If
                                Next
                                ' Fails when fewer than gintOPT1JKN periods are free. Example:
                                ' minimum 2 and 1 free period. With a minimum of 0, the test can
                                ' never be true.
                                If IctCount <= Define.gintOPT1JKN - 1 Then
                                    Hyouka.i1JIKANFLG = 1
                                    ' i1JIKANFLG is set above even for teachers excused here. The
                                    ' score is added only when the global rule really applies to
                                    ' this teacher.
                                    If Define.gintOPT1JKN > 0 AndAlso Define.Teach(teil).opt1JKN = 0 AndAlso Define.Teach(teil).optNJKN <= 0 Then
                                        ' optTK is -1 when the day has no entry. The free-period
                                        ' shortage is then a hard failure. With a day entry it
                                        ' only adds 4 and processing continues.
                                        If optTK = -1 Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            iMSG = 7
                                            GoTo LastOUT
                                        Else
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                            ' Plain assignment: a soft free-period result replaces
                                            ' any earlier iMSG, such as 11 or a folded 4.
                                            iMSG = 4
                                        End If
                                    End If
                                End If
                                ' Same test against the teacher's own optNJKN minimum.
                                If IctCount <= Define.Teach(teil).optNJKN - 1 Then
                                    Hyouka.i1JIKANFLG = 1
                                    If Define.Teach(teil).optNJKN > 0 Then
                                        If optTK = -1 Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            iMSG = 7
                                            GoTo LastOUT
                                        Else
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                            iMSG = 4
                                        End If
                                    End If
                                End If
                                ' At least one free morning period is required whenever the
                                ' free-period rule above applies to this teacher.
                                If Define.gintOPTGOZEN > 0 OrElse Define.Teach(teil).optGOZEN > 0 Then
                                    ' intGozen must be 0 for this to fire, so one free morning
                                    ' period, including a morning slot holding a non-counting
                                    ' lesson, satisfies it.
                                    If (intGozen = 0) AndAlso (Not (Define.gintOPT1JKN <= 0 OrElse Define.Teach(teil).opt1JKN > 0) OrElse Define.Teach(teil).optNJKN > 0) Then
                                        If optTK = -1 Then
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                            iMSG = 7
                                            GoTo LastOUT
                                        Else
                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                                            iMSG = 4
                                        End If
                                    End If
                                End If
                            End If

                            ' optONAJ: the teacher may not meet any class of this group twice on
                            ' J_intDDD.
                            If Define.Teach(teil).optONAJ = 1 AndAlso Define.Lesson(ttKyo).intNOCount = 0 Then   '同じ先生に同じ時間は×処理
                                For i = 1 To Define.gintHour
                                    ' The start period is skipped, and every other occupied period
                                    ' of the teacher's day is compared with what the teacher has
                                    ' at J_intHHH.
                                    If i <> J_intHHH AndAlso Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNumZero > 0 Then
                                        ' The slot is compared with whatever the teacher has at
                                        ' J_intHHH. Entries of that same group Jnum with the same
                                        ' intHOPT are part of the block and are skipped.
                                        If Not (Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intNum = Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH).IntNKJH_AR(1).intNum AndAlso Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intJnum = Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH).IntNKJH_AR(1).intJnum) OrElse
                                                Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intHOPT <> Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH).IntNKJH_AR(1).intHOPT Then
                                            If Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intHOPT < 29 Then
                                                ' A single lesson fails when its class is one of jcc
                                                ' and its lesson counts. Single lessons with
                                                ' intNOCount 1 are let through.
                                                If Array.Exists(jcc, Function(cls) cls = Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intNum).CRLT(0).intC) AndAlso
                                                        Define.Lesson(Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intNum).CRLT(0).intL).intNOCount <> 1 Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    iMSG = 7
                                                    GoTo LastOUT
                                                End If
                                            Else
                                                qGkNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intNum
                                                qKyNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(i).IntNKJH_AR(1).intJnum
                                                ' The proposal's own group entry is excluded by
                                                ' comparing both the Sentaku index and the Jnum.
                                                If intNum <> qGkNo OrElse qKyNo <> qTeNo Then
                                                    ' Only group entries whose JOPT_NoCountOrnot is
                                                    ' present and not 1 count. The group must share a
                                                    ' class with jcc and list this teacher.
                                                    If Define.Sentaku(qGkNo).JCCdict.ContainsKey(qKyNo) AndAlso Define.Sentaku(qGkNo).JTTdict.ContainsKey(qKyNo) AndAlso Define.Sentaku(qGkNo).JOPT_NoCountOrnot.ContainsKey(qKyNo) AndAlso Define.Sentaku(qGkNo).JOPT_NoCountOrnot(qKyNo) <> 1 Then
                                                        ' Both conditions must hold: the other group shares
                                                        ' at least one class with jcc, and it lists this
                                                        ' teacher for that Jnum.
                                                        If Array.Exists(Define.Sentaku(qGkNo).JCCdict(qKyNo), Function(cls) Array.IndexOf(jcc, cls) >= 0) AndAlso
                                                                Array.Exists(Define.Sentaku(qGkNo).JTTdict(qKyNo), Function(tch) tch = teil) Then
                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                            iMSG = 7
                                                            GoTo LastOUT
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next ttKyo

                        ' flg2: the same class back to back with this teacher. A per-day optNo
                        ' entry switches it off.
                        flg2 = (Define.gintTCLSRen > 0 OrElse Define.Teach(teil).optTCLSRen > 0) AndAlso (optNo = -1)
                        ' flg3: back to back with a class of another strZoku1. flg4: back to back
                        ' with a class of another intSchool.
                        flg3 = (Define.Teach(teil).optSameGakunen > 0)
                        flg4 = (Define.Teach(teil).optSameSchoolREN > 0)

                        ' The neighbour checks run when at least one of the three back-to-back
                        ' rules is on for this teacher, and each test inside is gated by its own
                        ' flag.
                        If (flg2 OrElse flg3) OrElse flg4 = True Then
                            ' The neighbours are checked at J_intHHH - 1 and J_CLmax, never across
                            ' gintHiruyasumi, and only through the teacher's first entry in that
                            ' slot.
                            If J_intHHH > 1 _
                                AndAlso Not (J_intHHH - 1 + qTeNo - qCLNo = Define.gintHiruyasumi) Then
                                If Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNumZero > 0 Then
                                    Select Case Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            ' flg2 fails when the neighbouring single lesson is
                                            ' taught to one of this group's classes, so the
                                            ' teacher would meet that class in consecutive
                                            ' periods.
                                            If flg2 AndAlso Array.Exists(jcc, Function(cls) cls = Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intNum).CRLT(0).intC) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                iMSG = 7
                                                GoTo LastOUT
                                            End If
                                            ' ttt_zoku1 is the strZoku1 of the neighbouring
                                            ' lesson's class. An empty value switches flg3 off for
                                            ' this neighbour.
                                            ttt_zoku1 = Define.Class_Renamed(Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1
                                            ' Example: neighbour class strZoku1 "1" with jcc
                                            ' classes "1" and "2" fails, because "2" differs. jcc
                                            ' classes "1" and "" pass.
                                            If flg3 AndAlso ttt_zoku1 <> "" AndAlso Array.Exists(jcc, Function(cls) Define.Class_Renamed(cls).strZoku1 <> "" AndAlso Define.Class_Renamed(cls).strZoku1 <> ttt_zoku1) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                iMSG = 7
                                                GoTo LastOUT
                                            End If
                                            ttt_school1 = Define.Class_Renamed(Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool
                                            ' This is the same rule with intSchool. Schools of 0,
                                            ' on either side, never take part.
                                            If flg4 AndAlso ttt_school1 <> 0 AndAlso Array.Exists(jcc, Function(cls) Define.Class_Renamed(cls).intSchool <> 0 AndAlso Define.Class_Renamed(cls).intSchool <> ttt_school1) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                iMSG = 7
                                                GoTo LastOUT
                                            End If

                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            qGkNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intNum
                                            qKyNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intJnum
                                            ' A neighbouring group counts only if it is not
                                            ' CannotIn and this teacher is listed for its Jnum.
                                            If Not Define.Sentaku(qGkNo).CannotIn AndAlso Define.Sentaku(qGkNo).JTTdict.ContainsKey(qKyNo) AndAlso
                                                    Array.Exists(Define.Sentaku(qGkNo).JTTdict(qKyNo), Function(tch) tch = teil) Then
                                                ' For a neighbouring group, flg2 fails when any
                                                ' class of jcc is in that group's class list for its
                                                ' Jnum.
                                                If flg2 AndAlso Array.Exists(jcc, Function(cls) Define.Sentaku(qGkNo).JCCdict.ContainsKey(qKyNo) AndAlso Array.IndexOf(Define.Sentaku(qGkNo).JCCdict(qKyNo), cls) >= 0) Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    iMSG = 7
                                                    GoTo LastOUT
                                                End If
                                                ' flg3 compares every pair of a jcc class and a
                                                ' neighbour class. It fails on the first pair where
                                                ' both strZoku1 values are set and differ.
                                                If flg3 AndAlso Array.Exists(jcc, Function(cls) Define.Sentaku(qGkNo).JCCdict.ContainsKey(qKyNo) AndAlso Array.Exists(Define.Sentaku(qGkNo).JCCdict(qKyNo), Function(cls2) Define.Class_Renamed(cls2).strZoku1 <> "" AndAlso Define.Class_Renamed(cls).strZoku1 <> "" AndAlso Define.Class_Renamed(cls2).strZoku1 <> Define.Class_Renamed(cls).strZoku1)) Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    iMSG = 7
                                                    GoTo LastOUT
                                                End If
                                                ' This is the flg4 pair test on intSchool. Zero
                                                ' schools on either side are ignored.
                                                If flg4 AndAlso Array.Exists(jcc, Function(cls) Define.Sentaku(qGkNo).JCCdict.ContainsKey(qKyNo) AndAlso Array.Exists(Define.Sentaku(qGkNo).JCCdict(qKyNo), Function(cls2) Define.Class_Renamed(cls2).intSchool <> 0 AndAlso Define.Class_Renamed(cls).intSchool <> 0 AndAlso Define.Class_Renamed(cls2).intSchool <> Define.Class_Renamed(cls).intSchool)) Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    iMSG = 7
                                                    GoTo LastOUT
                                                End If
                                            End If
                                    End Select
                                End If
                            End If
                            ' The following slot exists only while J_CLmax is within the day.
                            If J_CLmax <= Define.gintHour AndAlso J_CLmax <> Define.gintHiruyasumi + 1 Then
                                If Define2.InTeach2020(teil).DDHH(J_intDDD)(J_CLmax).IntNumZero > 0 Then
                                    Select Case Define2.InTeach2020(teil).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            If flg2 AndAlso Array.Exists(jcc, Function(cls) cls = Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intNum).CRLT(0).intC) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                iMSG = 7
                                                GoTo LastOUT
                                            End If
                                            ttt_zoku1 = Define.Class_Renamed(Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1
                                            If flg3 AndAlso ttt_zoku1 <> "" AndAlso Array.Exists(jcc, Function(cls) Define.Class_Renamed(cls).strZoku1 <> "" AndAlso Define.Class_Renamed(cls).strZoku1 <> ttt_zoku1) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                iMSG = 7
                                                GoTo LastOUT
                                            End If
                                            ttt_school1 = Define.Class_Renamed(Define.JUGYO(Define2.InTeach2020(teil).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool
                                            If flg4 AndAlso ttt_school1 <> 0 AndAlso Array.Exists(jcc, Function(cls) Define.Class_Renamed(cls).intSchool <> 0 AndAlso Define.Class_Renamed(cls).intSchool <> ttt_school1) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                iMSG = 7
                                                GoTo LastOUT
                                            End If

                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            qGkNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intNum
                                            qKyNo = Define2.InTeach2020(teil).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intJnum
                                            ' The following group must also pass the CannotIn and
                                            ' teacher-listing test before any of the three rules
                                            ' is applied.
                                            If Not Define.Sentaku(qGkNo).CannotIn AndAlso Define.Sentaku(qGkNo).JTTdict.ContainsKey(qKyNo) AndAlso
                                                    Array.Exists(Define.Sentaku(qGkNo).JTTdict(qKyNo), Function(tch) tch = teil) Then
                                                If flg2 AndAlso Array.Exists(jcc, Function(cls) Define.Sentaku(qGkNo).JCCdict.ContainsKey(qKyNo) AndAlso Array.IndexOf(Define.Sentaku(qGkNo).JCCdict(qKyNo), cls) >= 0) Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    iMSG = 7
                                                    GoTo LastOUT
                                                End If
                                                If flg3 AndAlso Array.Exists(jcc, Function(cls) Define.Sentaku(qGkNo).JCCdict.ContainsKey(qKyNo) AndAlso Array.Exists(Define.Sentaku(qGkNo).JCCdict(qKyNo), Function(cls2) Define.Class_Renamed(cls2).strZoku1 <> "" AndAlso Define.Class_Renamed(cls).strZoku1 <> "" AndAlso Define.Class_Renamed(cls2).strZoku1 <> Define.Class_Renamed(cls).strZoku1)) Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    iMSG = 7
                                                    GoTo LastOUT
                                                End If
                                                If flg4 AndAlso Array.Exists(jcc, Function(cls) Define.Sentaku(qGkNo).JCCdict.ContainsKey(qKyNo) AndAlso Array.Exists(Define.Sentaku(qGkNo).JCCdict(qKyNo), Function(cls2) Define.Class_Renamed(cls2).intSchool <> 0 AndAlso Define.Class_Renamed(cls).intSchool <> 0 AndAlso Define.Class_Renamed(cls2).intSchool <> Define.Class_Renamed(cls).intSchool)) Then
                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                    iMSG = 7
                                                    GoTo LastOUT
                                                End If
                                            End If
                                    End Select
                                End If
                            End If
                        End If
                    Next teil

                    ' Neighbouring lessons in the same class may not share a non-empty strZoku2
                    ' with any lesson of this group. A per-day optNoTndm entry switches the rule
                    ' off.
                    For Each gak In jcc
                        ' The gate is tested inside the class loop, so with gintNoTndm 0 or a day
                        ' entry the loop still runs but does nothing.
                        If Define.gintNoTndm > 0 AndAlso optNoTndm = -1 Then
                            If J_intHHH > 1 AndAlso Not (J_intHHH - 1 + qTeNo - qCLNo = Define.gintHiruyasumi) Then
                                If Define2.InClass2020(gak).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNumZero > 0 Then
                                    Select Case Define2.InClass2020(gak).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intHOPT
                                        ' For the preceding slot only codes 10, 13, 20 and 23 for
                                        ' single lessons, and 30, 33, 40 and 43 for groups, are
                                        ' compared. The following slot accepts all eight codes of
                                        ' each kind.
                                        Case 10, 13, 20, 23
                                            ' Example: the neighbouring lesson has strZoku2 "X"
                                            ' and one lesson of jll also has "X", so the rule
                                            ' fails. An empty strZoku2 on the neighbour never
                                            ' fails.
                                            If Define.Lesson(Define.JUGYO(Define2.InClass2020(gak).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 <> "" AndAlso
                                                    Array.Exists(jll, Function(lsn) Define.Lesson(lsn).strZoku2 = Define.Lesson(Define.JUGYO(Define2.InClass2020(gak).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                iMSG = 7
                                                GoTo LastOUT
                                            End If
                                        Case 30, 33, 40, 43
                                            qGkNo = Define2.InClass2020(gak).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intNum
                                            qKyNo = Define2.InClass2020(gak).DDHH(J_intDDD)(J_intHHH - 1 + qTeNo - qCLNo).IntNKJH_AR(1).intJnum
                                            ' A neighbouring group entry counts only when this
                                            ' class gak is one of its classes for that Jnum.
                                            If Define.Sentaku(qGkNo).JCCdict.ContainsKey(qKyNo) AndAlso Array.Exists(Define.Sentaku(qGkNo).JCCdict(qKyNo), Function(cls) cls = gak) Then
                                                ' Only Jnum values within the neighbouring group's
                                                ' numMAX are compared.
                                                If qKyNo <= Define.Sentaku(qGkNo).numMAX Then
                                                    If Define.Sentaku(qGkNo).JLLdict.ContainsKey(qKyNo) AndAlso
                                                            Array.Exists(Define.Sentaku(qGkNo).JLLdict(qKyNo), Function(lsn) Define.Lesson(lsn).strZoku2 <> "" AndAlso Array.Exists(jll, Function(lsn2) Define.Lesson(lsn2).strZoku2 = Define.Lesson(lsn).strZoku2)) Then
                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                        iMSG = 7
                                                        GoTo LastOUT
                                                    End If
                                                End If
                                            End If
                                    End Select
                                End If
                            End If
                            If J_CLmax <= Define.gintHour AndAlso J_CLmax <> Define.gintHiruyasumi + 1 Then
                                If Define2.InClass2020(gak).DDHH(J_intDDD)(J_CLmax).IntNumZero > 0 Then
                                    Select Case Define2.InClass2020(gak).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intHOPT
                                        ' The following slot is J_CLmax in the class grid, with
                                        ' the same skip after gintHiruyasumi as the teacher and
                                        ' class before/after rules.
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            If Define.Lesson(Define.JUGYO(Define2.InClass2020(gak).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 <> "" AndAlso
                                                    Array.Exists(jll, Function(lsn) Define.Lesson(lsn).strZoku2 = Define.Lesson(Define.JUGYO(Define2.InClass2020(gak).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2) Then
                                                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                iMSG = 7
                                                GoTo LastOUT
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            qGkNo = Define2.InClass2020(gak).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intNum
                                            qKyNo = Define2.InClass2020(gak).DDHH(J_intDDD)(J_CLmax).IntNKJH_AR(1).intJnum
                                            If Define.Sentaku(qGkNo).JCCdict.ContainsKey(qKyNo) AndAlso Array.Exists(Define.Sentaku(qGkNo).JCCdict(qKyNo), Function(cls) cls = gak) Then
                                                If qKyNo <= Define.Sentaku(qGkNo).numMAX Then
                                                    If Define.Sentaku(qGkNo).JLLdict.ContainsKey(qKyNo) AndAlso
                                                            Array.Exists(Define.Sentaku(qGkNo).JLLdict(qKyNo), Function(lsn) Define.Lesson(lsn).strZoku2 <> "" AndAlso Array.Exists(jll, Function(lsn2) Define.Lesson(lsn2).strZoku2 = Define.Lesson(lsn).strZoku2)) Then
                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                        iMSG = 7
                                                        GoTo LastOUT
                                                    End If
                                                End If
                                            End If
                                    End Select
                                End If
                            End If
                        End If
                    Next gak

                    '共教室
                    If intROOM > 0 Then
                        ' Room rules for every room of this Jnum. Room 0 is skipped.
                        For Each roomid In jrr
                            If roomid > 0 Then
                                ' intNoGakkouRenzoku: the slot just before or after in the room
                                ' may not hold a class from a different nonzero school.
                                If Define.Room(roomid).intNoGakkouRenzoku > 0 Then
                                    ' The room's preceding slot is J_intHHH - 1, and is skipped
                                    ' when that period is gintHiruyasumi.
                                    If J_intHHH > 1 AndAlso Not (J_intHHH - 1 = Define.gintHiruyasumi) Then
                                        ' Inside this With block, names that start with a dot
                                        ' refer to the room slot, not to the Sentaku. This holds
                                        ' until End With.
                                        With Define2.InRoom2020(roomid).DDHH(J_intDDD)(J_intHHH - 1)
                                            If .IntNumZero > 0 Then
                                                For n = 1 To .IntNumZero
                                                    Select Case .IntNKJH_AR(n).intHOPT
                                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                                            ' A single-lesson neighbour fails when its class has
                                                            ' a nonzero school and some class of jcc has a
                                                            ' different nonzero school.
                                                            If Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(n).intNum).CRLT(0).intC).intSchool <> 0 Then
                                                                For Each gak In jcc
                                                                    If Define.Class_Renamed(gak).intSchool <> 0 AndAlso Define.Class_Renamed(gak).intSchool <> Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(n).intNum).CRLT(0).intC).intSchool Then
                                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                        iMSG = 7
                                                                        GoTo LastOUT
                                                                    End If
                                                                Next
                                                            End If
                                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                                            qGkNo = .IntNKJH_AR(n).intNum
                                                            qKyNo = .IntNKJH_AR(n).intJnum
                                                            ' TryGetValue fills w_Jcc_Webuild with the
                                                            ' neighbouring group's classes. The proposal's own
                                                            ' group entry is excluded.
                                                            If Define.Sentaku(qGkNo).JCCdict.TryGetValue(qKyNo, w_Jcc_Webuild) AndAlso (qGkNo <> intNum OrElse qKyNo <> qTeNo) Then
                                                                For Each gak In jcc
                                                                    For Each gak2 In w_Jcc_Webuild
                                                                        ' In the group case only gak2 must have a nonzero
                                                                        ' school. A class of jcc with intSchool 0 therefore
                                                                        ' differs from any neighbour class that has a
                                                                        ' school.
                                                                        If Define.Class_Renamed(gak2).intSchool <> 0 AndAlso Define.Class_Renamed(gak2).intSchool <> Define.Class_Renamed(gak).intSchool Then
                                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                            iMSG = 7
                                                                            GoTo LastOUT
                                                                        End If
                                                                    Next
                                                                Next
                                                            End If
                                                    End Select
                                                Next n
                                            End If
                                        End With
                                    End If
                                    ' The following room slot is J_CLmax, and it is skipped when
                                    ' that is the first period after gintHiruyasumi.
                                    If J_CLmax <= Define.gintHour AndAlso J_CLmax <> Define.gintHiruyasumi + 1 Then
                                        With Define2.InRoom2020(roomid).DDHH(J_intDDD)(J_CLmax)
                                            If .IntNumZero > 0 Then
                                                For n = 1 To .IntNumZero
                                                    Select Case .IntNKJH_AR(n).intHOPT
                                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                                            If Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(n).intNum).CRLT(0).intC).intSchool <> 0 Then
                                                                For Each gak In jcc
                                                                    If Define.Class_Renamed(gak).intSchool <> 0 AndAlso Define.Class_Renamed(gak).intSchool <> Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(n).intNum).CRLT(0).intC).intSchool Then
                                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                        iMSG = 7
                                                                        GoTo LastOUT
                                                                    End If
                                                                Next
                                                            End If
                                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                                            qGkNo = .IntNKJH_AR(n).intNum
                                                            qKyNo = .IntNKJH_AR(n).intJnum
                                                            If Define.Sentaku(qGkNo).JCCdict.TryGetValue(qKyNo, w_Jcc_Webuild) AndAlso (qGkNo <> intNum OrElse qKyNo <> qTeNo) Then
                                                                For Each gak In jcc
                                                                    For Each gak2 In w_Jcc_Webuild
                                                                        If Define.Class_Renamed(gak2).intSchool <> 0 AndAlso Define.Class_Renamed(gak2).intSchool <> Define.Class_Renamed(gak).intSchool Then
                                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                            iMSG = 7
                                                                            GoTo LastOUT
                                                                        End If
                                                                    Next
                                                                Next
                                                            End If
                                                    End Select
                                                Next n
                                            End If
                                        End With
                                    End If
                                End If

                                ' intNoGakunenRenzoku: same neighbour rule, using strZoku1. Empty
                                ' strZoku1 values never take part.
                                If Define.Room(roomid).intNoGakunenRenzoku > 0 Then
                                    If J_intHHH > 1 AndAlso Not (J_intHHH - 1 = Define.gintHiruyasumi) Then
                                        With Define2.InRoom2020(roomid).DDHH(J_intDDD)(J_intHHH - 1)
                                            If .IntNumZero > 0 Then
                                                For n = 1 To .IntNumZero
                                                    Select Case .IntNKJH_AR(n).intHOPT
                                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                                            ' An empty strZoku1 on the neighbouring single
                                                            ' lesson's class switches the test off for that
                                                            ' entry.
                                                            If Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(n).intNum).CRLT(0).intC).strZoku1 <> "" Then
                                                                For Each gak In jcc
                                                                    If Define.Class_Renamed(gak).strZoku1 <> "" AndAlso Define.Class_Renamed(gak).strZoku1 <> Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(n).intNum).CRLT(0).intC).strZoku1 Then
                                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                        iMSG = 7
                                                                        GoTo LastOUT
                                                                    End If
                                                                Next
                                                            End If
                                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                                            qGkNo = .IntNKJH_AR(n).intNum
                                                            qKyNo = .IntNKJH_AR(n).intJnum
                                                            If Define.Sentaku(qGkNo).JCCdict.TryGetValue(qKyNo, w_Jcc_Webuild) AndAlso (qGkNo <> intNum OrElse qKyNo <> qTeNo) Then
                                                                For Each gak In jcc
                                                                    For Each gak2 In w_Jcc_Webuild
                                                                        ' As in the school rule, only gak2's strZoku1 must
                                                                        ' be non-empty. A jcc class with an empty strZoku1
                                                                        ' differs from any set value.
                                                                        If Define.Class_Renamed(gak2).strZoku1 <> "" AndAlso Define.Class_Renamed(gak2).strZoku1 <> Define.Class_Renamed(gak).strZoku1 Then
                                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                            iMSG = 7
                                                                            GoTo LastOUT
                                                                        End If
                                                                    Next
                                                                Next
                                                            End If
                                                    End Select
                                                Next n
                                            End If
                                        End With
                                    End If
                                    If J_CLmax <= Define.gintHour AndAlso J_CLmax <> Define.gintHiruyasumi + 1 Then
                                        With Define2.InRoom2020(roomid).DDHH(J_intDDD)(J_CLmax)
                                            If .IntNumZero > 0 Then
                                                For n = 1 To .IntNumZero
                                                    Select Case .IntNKJH_AR(n).intHOPT
                                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                                            If Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(n).intNum).CRLT(0).intC).strZoku1 <> "" Then
                                                                For Each gak In jcc
                                                                    If Define.Class_Renamed(gak).strZoku1 <> "" AndAlso Define.Class_Renamed(gak).strZoku1 <> Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(n).intNum).CRLT(0).intC).strZoku1 Then
                                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                        iMSG = 7
                                                                        GoTo LastOUT
                                                                    End If
                                                                Next
                                                            End If
                                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                                            qGkNo = .IntNKJH_AR(n).intNum
                                                            qKyNo = .IntNKJH_AR(n).intJnum
                                                            If Define.Sentaku(qGkNo).JCCdict.TryGetValue(qKyNo, w_Jcc_Webuild) AndAlso (qGkNo <> intNum OrElse qKyNo <> qTeNo) Then
                                                                For Each gak In jcc
                                                                    For Each gak2 In w_Jcc_Webuild
                                                                        If Define.Class_Renamed(gak2).strZoku1 <> "" AndAlso Define.Class_Renamed(gak2).strZoku1 <> Define.Class_Renamed(gak).strZoku1 Then
                                                                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                            iMSG = 7
                                                                            GoTo LastOUT
                                                                        End If
                                                                    Next
                                                                Next
                                                            End If
                                                    End Select
                                                Next n
                                            End If
                                        End With
                                    End If
                                End If

                                ' Only the start period J_intHHH of the room is examined for
                                ' same-period sharing. Later periods of the block are not.
                                With Define2.InRoom2020(roomid).DDHH(J_intDDD)(J_intHHH)
                                    ' Same-time rules apply only to rooms that can hold more than
                                    ' one lesson (intLEN > 1) and that already hold one.
                                    If Define.Room(roomid).intLEN > 1 AndAlso .IntNumZero > 0 Then
                                        ' intRNoGakkouTime of 0 or less switches off the school
                                        ' comparison for this room.
                                        intRoomFlg = Define.Room(roomid).intRNoGakkouTime
                                        If intRoomFlg > 0 Then
                                            For n = 1 To .IntNumZero
                                                Select Case .IntNKJH_AR(n).intHOPT
                                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                                        If Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(n).intNum).CRLT(0).intC).intSchool <> 0 Then
                                                            For Each gak In jcc
                                                                ' The comparison of two Booleans makes one test
                                                                ' serve both modes. intRNoGakkouTime 1 fires when
                                                                ' the schools differ. Any other positive value fires
                                                                ' when they match. Example: flag 1 with schools 1
                                                                ' and 2 gives True = True. Flag 2 with schools 1 and
                                                                ' 1 gives False = False. Classes with intSchool 0
                                                                ' never take part.
                                                                If Define.Class_Renamed(gak).intSchool <> 0 AndAlso ((Define.Class_Renamed(gak).intSchool <> Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(n).intNum).CRLT(0).intC).intSchool) = (intRoomFlg = 1)) Then
                                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                    iMSG = 7
                                                                    GoTo LastOUT
                                                                End If
                                                            Next
                                                        End If
                                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                                        qGkNo = .IntNKJH_AR(n).intNum
                                                        qKyNo = .IntNKJH_AR(n).intJnum
                                                        If Define.Sentaku(qGkNo).JCCdict.TryGetValue(qKyNo, w_Jcc_Webuild) AndAlso (qGkNo <> intNum OrElse qKyNo <> qTeNo) Then
                                                            For Each gak In jcc
                                                                For Each gak2 In w_Jcc_Webuild
                                                                    ' This is the group form of the same test. gak2's
                                                                    ' school must be nonzero, and the Boolean comparison
                                                                    ' again picks "differ" for flag 1 and "match"
                                                                    ' otherwise.
                                                                    If Define.Class_Renamed(gak2).intSchool <> 0 AndAlso ((Define.Class_Renamed(gak2).intSchool <> Define.Class_Renamed(gak).intSchool) = (intRoomFlg = 1)) Then
                                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                        iMSG = 7
                                                                        GoTo LastOUT
                                                                    End If
                                                                Next
                                                            Next
                                                        End If
                                                End Select
                                            Next n
                                        End If
                                        ' Same test with strZoku1 in place of intSchool,
                                        ' controlled by intRNoGakunenTime.
                                        intRoomFlg = Define.Room(roomid).intRNoGakunenTime
                                        If intRoomFlg > 0 Then
                                            For n = 1 To .IntNumZero
                                                Select Case .IntNKJH_AR(n).intHOPT
                                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                                        If Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(n).intNum).CRLT(0).intC).strZoku1 <> "" Then
                                                            For Each gak In jcc
                                                                ' Example: flag 1 with strZoku1 values "1" and "2"
                                                                ' fails. Flag 2 with "1" and "1" fails. Flag 2 with
                                                                ' "1" and "2" passes.
                                                                If Define.Class_Renamed(gak).strZoku1 <> "" AndAlso ((Define.Class_Renamed(gak).strZoku1 <> Define.Class_Renamed(Define.JUGYO(.IntNKJH_AR(n).intNum).CRLT(0).intC).strZoku1) = (intRoomFlg = 1)) Then
                                                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                    iMSG = 7
                                                                    GoTo LastOUT
                                                                End If
                                                            Next
                                                        End If
                                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                                        qGkNo = .IntNKJH_AR(n).intNum
                                                        qKyNo = .IntNKJH_AR(n).intJnum
                                                        If Define.Sentaku(qGkNo).JCCdict.TryGetValue(qKyNo, w_Jcc_Webuild) AndAlso (qGkNo <> intNum OrElse qKyNo <> qTeNo) Then
                                                            For Each gak In jcc
                                                                For Each gak2 In w_Jcc_Webuild
                                                                    If Define.Class_Renamed(gak2).strZoku1 <> "" AndAlso ((Define.Class_Renamed(gak2).strZoku1 <> Define.Class_Renamed(gak).strZoku1) = (intRoomFlg = 1)) Then
                                                                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                                                        iMSG = 7
                                                                        GoTo LastOUT
                                                                    End If
                                                                Next
                                                            Next
                                                        End If
                                                End Select
                                            Next n
                                        End If
                                    End If
                                End With
                            End If
                        Next roomid
                    End If
                End If

                ' Runs whenever k_FLG is 1, including when the rule block above is unlocked.
                For Each roomid In jrr
                    ' Applies only when the slot holds more entries than the room's intLEN. Rooms
                    ' with intLEN 0 are never checked here.
                    If Define.Room(roomid).intLEN >= 1 AndAlso Define.Room(roomid).intLEN < Define2.InRoom2020(roomid).DDHH(J_intDDD)(J_intHHH).IntNumZero Then
                        IctCount = 0
                        prevNum = 0
                        For j = 1 To Define2.InRoom2020(roomid).DDHH(J_intDDD)(J_intHHH).IntNumZero
                            ' prevNum counts changes between neighbouring entries. Because any
                            ' count above 1 fails, an overfull room is tolerated only when all
                            ' entries share one intNum.
                            If Define2.InRoom2020(roomid).DDHH(J_intDDD)(J_intHHH).IntNKJH_AR(j).intNum <> prevNum Then
                                ' Example: intNum sequence 5, 5, 8 gives 2 and fails. The sequence
                                ' 5, 8, 5 gives 3, because a repeat that is not adjacent counts
                                ' again.
                                IctCount = IctCount + 1
                                prevNum = Define2.InRoom2020(roomid).DDHH(J_intDDD)(J_intHHH).IntNKJH_AR(j).intNum
                            End If
                        Next
                        If IctCount > 1 Then
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            iMSG = 7
                            GoTo LastOUT
                        End If
                    End If
                Next roomid
            End If

            ' Group-wide rules, skipped under the same unlock condition as above.
            If Define.gSPFlgUnlockAll = 0 OrElse Define.gstrOptionState <> 4 Then
                ' The group rules need at least two entries in the Sentaku.
                If .numMAX >= 2 Then
                    ' fLLDaysRunAR fails the proposal only with result 37. Every other result
                    ' passes.
                    Select Case fLLDaysRunAR(jll, jcc, J_intDDD, qTeNo, TenaTEIAN.intNum, TenaTEIAN.intSJ, .numMAX)
                        Case 0
                        Case 37
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            iMSG = 7
                            GoTo LastOUT
                    End Select
                End If

                ' Only for a block that starts after gintHiruyasumi, in a group with at least two
                ' entries that are not all this Jnum. Only result 40 fails.
                If .numMAX >= 2 AndAlso J_intHHH > Define.gintHiruyasumi AndAlso .numMAX <> intLEN Then
                    ' fLL2NoAfterNoonS receives the group, its lessons and the Jnum. Any code
                    ' other than 40 passes.
                    Select Case fLL2NoAfterNoonS(intNum, jll, qTeNo)
                        Case 0
                        Case 40
                            Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                            iMSG = 7
                            GoTo LastOUT
                    End Select
                End If

                ' A two-entry group whose two intDnum values differ by exactly 1 gets a soft 4 and
                ' iAKIFLG, not a hard stop.
                If .numMAX = 2 Then
                    ' Example: intDnum values 2 and 3 differ by 1 and are flagged. 2 and 4 are
                    ' not.
                    If Math.Abs(.intDnum(1) - .intDnum(2)) = 1 Then
                        Hyouka.iAKIFLG = 1
                        Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                        iMSG = fHyoukaADD(iMSG, 4)
                    End If
                End If
            End If

            '横の最大数オーバーの広域調査
            IctCount = 0
            ' Counts the group's entries whose intHnum equals this proposal's period.
            For i = 1 To .numMAX
                ' intHnum(i) is the period of entry i. The count includes this proposal's own
                ' entries when they share J_intHHH.
                If .intHnum(i) = J_intHHH Then
                    IctCount = IctCount + 1
                End If
            Next i
            ' Soft only, and only when more than one entry and more than half of them share that
            ' period. Example: 2 of 3 gives 4 > 3 and is flagged. 2 of 4 gives 4 > 4 and is not.
            If IctCount > 1 AndAlso IctCount * 2 > .numMAX Then
                Hyouka.iYOKOFLG = 1
                Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 4)
                iMSG = fHyoukaADD(iMSG, 4)
            End If
        End With
' Every hard failure lands here with iMSG 7. Checks after the failing one have not run, so their
' Hyouka flags stay 0.
LastOUT:
        ' Hyouka is ByRef, so its flags and StatFLG reach the caller alongside this value, even
        ' when an early failure leaves later flags at 0.
        Return iMSG

    End Function

#End Region

End Module
