' Screens every possible start hour on one day for a jLen-hour block of lesson JJ (class CC, room
' RR, lesson LL, teacher TT) and writes the verdict into the caller's INM(iDD) hour table. RType =
' -1 rejects a start, a BolAR(code) flag records the reason, and Canremove = 1 marks a start that
' is blocked only by bookings that may be displaced. Hard checks come first and test each hour of
' the block against the day grids of the class, room and teacher and against the base, lesson,
' teacher and room option masks. The optional rules follow unless gSPFlgUnlockAll is nonzero while
' gstrOptionState is 4. Most rejections end work on the current start through Continue For or GoTo
' NextHour, but a few whole-day rules reject every hour and leave with Exit Sub, and some
' whole-day scans run once per call behind local flags. RType is only ever set to -1, so a start
' already rejected on entry stays rejected and is skipped.
Option Strict On

Partial Module AI2020
    ' 前後に同じ授業を入れる（　例連続授業数と3時間目授業15回で5時間目に2回の授業が入っている前提でも6時間目に演習が入ったとして計算する）
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.AggressiveInlining)>
    Friend Sub FCJTHR2020Next(TenaTeian As TENAOSI.tblTEIAN, iDD As Integer, jLen As Integer,
                             ByRef INM()() As INMSet, JJ As Integer, CC As Integer, RR As Integer, LL As Integer, TT As Integer, jnum As Integer, knum As Integer)
        ' Working copies of the class, lesson and teacher indexes; the parameters CC, LL and TT
        ' are not read again below, while RR is used directly.
        Dim iCC As Integer = CC, iLL As Integer = LL, iTT As Integer = TT
        ' shmin is reused as a counter: it holds the consecutive-hour total in the REN rule and
        ' the free-hour total in the 1JKN rule, with shmin2 holding the morning share of the
        ' latter. Addiwatasi is the hour after the block and is recomputed for each start. s, X
        ' and nnn hold a booking's index and slot when that booking is a group (Sentaku) entry.
        Dim Addiwatasi As Integer = 0, Copyrewrite As Integer, i As Integer, kCH As Integer = 0, j As Integer, X As Short,
            k As Integer, L As Integer, p As Integer, s As Integer, nn As Integer = 0, u As Integer, nnn As Integer, v As Integer,
            mm As Integer, IM As Integer, JL As Integer, shmin As Integer, shmin2 As Integer, OPTRENi As Integer, r As Integer
        ' Filled by TryGetValue with the lessons tied to iLL in OPTABCdictLL during the
        ' once-per-call ABC scan.
        Dim ABCLL As HashSet(Of Integer) = Nothing
        ' Hour-indexed occupancy for this day of the class, the room and the teacher, read over
        ' hours 1 to gintHour. IntNumZero is the number of bookings and IntNKJH_AR(1..IntNumZero)
        ' holds them; most checks read only the first booking.
        Dim tblINDH2020From() As tblINDH2020 = InClass2020(iCC).DDHH(iDD), tblINDH2020To() As tblINDH2020 = InRoom2020(RR).DDHH(iDD),
            tblINDH2020TeacherFrom() As tblINDH2020 = InTeach2020(iTT).DDHH(iDD)
        ' tblINM aliases the INM row for this day. Because arrays are reference types, every
        ' RType, BolAR, Canremove and Bol21 write below lands in the caller's INM. Bol62 is read
        ' as a condition throughout but is never written here.
        Dim tblINM() As INMSet = INM(iDD)
        ' teaOPT = 1 is a lenient mode: only the first hour of the block must sit on an open slot,
        ' a fixed class booking passes when HOPTsafeRoom(20, 1) holds, and a room closed by its
        ' option mask is tolerated. teaOPT < 1 turns on the lesson-distribution rules further
        ' down. The Boolean flags make the whole-day scans run at most once per call.
        Dim teaOPT As Integer = JUGYO(JJ).intSpecialP, RoomOPT As Integer = JUGYO(JJ).intRoomOpt, OPTABCFLG As Boolean = False,
            TeachOPTMAXCHKflg As Boolean = False, OPTNoSameSchoolflg As Boolean = False, OPTTCLSRENflg As Boolean = False,
            OPTSameGaknnen As Boolean = False, OPTSameSchool As Boolean = False
        Dim dBIntARR() As Integer
        Dim OPTRENk As Integer
        ' Per-day overrides. When day options are on and iDD has an entry, that value replaces the
        ' global REN and MAX limits. For the three rules below, -1 means there is no entry. Those
        ' rules run only while the value is -1, so any other stored value switches the matching
        ' rule off for this day.
        If Gint_OPT_DAYS_ONOFF = 0 OrElse Not CLOPT_DAYS_ONOFF.DIC_OPT_OPTREN_ONOFF.TryGetValue(iDD, OPTRENk) Then OPTRENk = gintOPTREN
        Dim OPTMAXk As Integer
        If Gint_OPT_DAYS_ONOFF = 0 OrElse Not CLOPT_DAYS_ONOFF.DIC_OPT_OPTMAX_ONOFF.TryGetValue(iDD, OPTMAXk) Then OPTMAXk = gintOPTMAX
        Dim OPT1JKNk As Integer
        If Gint_OPT_DAYS_ONOFF = 0 OrElse Not CLOPT_DAYS_ONOFF.DIC_OPT_OPT1JKN_ONOFF.TryGetValue(iDD, OPT1JKNk) Then _
            OPT1JKNk = -1
        Dim OPTTClsRenk As Integer
        If Gint_OPT_DAYS_ONOFF = 0 OrElse Not CLOPT_DAYS_ONOFF.DIC_OPT_OPTTCLSRen_ONOFF.TryGetValue(iDD, OPTTClsRenk) _
            Then OPTTClsRenk = -1
        Dim OPTNoTndmk As Integer
        If Gint_OPT_DAYS_ONOFF = 0 OrElse Not CLOPT_DAYS_ONOFF.DIC_OPT_OPTNoTndm_ONOFF.TryGetValue(iDD, OPTNoTndmk) _
            Then OPTNoTndmk = -1

        ' Lunch rule. When a block of this length fits wholly in the morning or wholly in the
        ' afternoon, any morning start whose block would run past the last morning hour is
        ' rejected with 44. Example: gintHiruyasumi = 4 and jLen = 2: a start at 3 covers hours
        ' 3-4 and passes, while a start at 4 covers hours 4-5 and is rejected.
        If GintNoOverHiruyasumi > 0 AndAlso gintHiruyasumi > 0 AndAlso jLen > 1 AndAlso
                (jLen <= gintHiruyasumi OrElse jLen <= gintHour - gintHiruyasumi) Then
            For p = 1 To gintHiruyasumi
                If jLen + p - 1 > gintHiruyasumi Then tblINM(p).BolAR(44) = True : tblINM(p).RType = -1
            Next
        End If
        ' Main pass over every start hour. Starts rejected earlier are skipped, including those
        ' rejected by a rule inside this loop that marks later hours.
        For i = 1 To gintHour
            If tblINM(i).RType = -1 Then Continue For
            ' The hour right after the block, shifted by jnum - knum. With jnum = knum, a start at
            ' 3 with jLen = 2 gives 5. The neighbour rules below compare i - 1 and this hour.
            Addiwatasi = i + jLen + jnum - knum
            ' Hard checks on each hour kCH that the block would cover.
            For k = 1 To jLen
                kCH = i + k - 1
                ' A block that would run past the last hour of the day cannot start here.
                If kCH > gintHour Then tblINM(i).RType = -1 : tblINM(i).BolAR(99) = True : GoTo NextHour
                ' The slot is open when its base value is nonzero and not 17 or 57 and the class
                ' mask is nonzero. Even then, a lesson or teacher mask above 89 rejects the start.
                ' The lesson case (11) keeps checking later hours. The teacher case (10) leaves
                ' this hour loop but still falls through to the optional rules below.
                If gintKihon.iNM(iDD, kCH) <> 0 AndAlso gintKihon.iNM(iDD, kCH) <> 17 AndAlso gintKihon.iNM(iDD, kCH) <> 57 AndAlso
                     Class_Renamed(iCC).iOPT.iNM(iDD, kCH) <> 0 Then
                    If Lesson(iLL).iOPT.iNM(iDD, kCH) > 89 Then
                        tblINM(i).RType = -1 : tblINM(i).BolAR(11) = True
                    ElseIf Teach(iTT).iOPT.iNM(iDD, kCH) > 89 Then
                        tblINM(i).RType = -1 : tblINM(i).BolAR(10) = True : Exit For
                    End If
                Else
                    '演習とその他は混在許可
                    If teaOPT <> 1 OrElse kCH = i Then tblINM(i).RType = -1 : tblINM(i).BolAR(99) = True : GoTo NextHour
                End If
                ' Teacher clash, checked only when a teacher is given. A booking of another JUGYO,
                ' or any booking with HOPT 29 or more, decides by its HOPT. 20-23 and 40-43 reject
                ' with 25, while 30-33 and 10-13 only mark the start removable (27, 22). Other
                ' HOPT values leave the start untouched.
                If iTT > 0 Then
                    'teacher
                    If tblINDH2020TeacherFrom(kCH).IntNumZero >= 1 Then
                        If tblINDH2020TeacherFrom(kCH).IntNKJH_AR(1).intNum <> JJ OrElse tblINDH2020TeacherFrom(kCH).IntNKJH_AR(1).intHOPT >= 29 Then
                            Select Case tblINDH2020TeacherFrom(kCH).IntNKJH_AR(1).intHOPT
                                Case 20, 21, 22, 23, 40, 41, 42, 43
                                    tblINM(i).RType = -1 : tblINM(i).BolAR(25) = True
                                Case 30, 31, 32, 33
                                    tblINM(i).Canremove = 1 : tblINM(i).BolAR(27) = True
                                Case 10, 11, 12, 13
                                    tblINM(i).Canremove = 1 : tblINM(i).BolAR(22) = True
                            End Select
                        ElseIf tblINDH2020TeacherFrom(kCH).IntNKJH_AR(1).intHOPT < 29 Then
                            ' The teacher already holds this same JUGYO here as a single booking.
                            ' The start is rejected with Bol63 unless that hour is flagged Bol62.
                            ' Bol62 is read at the clashing hour kCH, but the flags are set on the
                            ' start hour i.
                            If tblINM(kCH).Bol62 = False Then tblINM(i).RType = -1 : tblINM(i).Bol63 = True
                        End If
                    End If
                End If
                'class
                If tblINDH2020From(kCH).IntNumZero >= 1 Then
                    ' Class clash. fTeachMASKCheck on the first booking must return 0 for the HOPT
                    ' rules to apply; any other result rejects the start with 52 and moves on.
                    If fTeachMASKCheck(tblINDH2020From(kCH).IntNKJH_AR(1).intNum, tblINDH2020From(kCH).IntNKJH_AR(1).intHOPT, 0) = 0 Then
                        Select Case tblINDH2020From(kCH).IntNKJH_AR(1).intHOPT
                            Case 20, 21, 22, 23, 40, 41, 42, 43
                                ' In lenient mode a fixed class booking is tolerated when
                                ' HOPTsafeRoom(20, 1) holds for that hour; otherwise fixed
                                ' bookings (20-23, 40-43) reject with 25.
                                If teaOPT = 1 AndAlso tblINDH2020From(kCH).HOPTsafeRoom(20, 1) Then
                                Else
                                    tblINM(i).RType = -1 : tblINM(i).BolAR(25) = True
                                End If
                            Case 30, 31, 32, 33
                                tblINM(i).Canremove = 1 : tblINM(i).BolAR(27) = True
                            Case 10, 11, 12, 13
                                'すでに授業予約確定されているブロックならkouho入れない　残りのkouhoに使用するため
                                If tblINM(i).Bol62 = False AndAlso tblINM(i).Bol63 = False Then
                                    ' A 10-13 class booking makes the start removable only when
                                    ' teaOPT < 1 or that booking's first teacher is iTT.
                                    If teaOPT < 1 OrElse JUGYO(tblINDH2020From(kCH).IntNKJH_AR(1).intNum).CRLT(0).intT = iTT Then
                                        tblINM(i).Canremove = 1 : tblINM(i).BolAR(20) = True
                                    End If
                                End If
                        End Select
                    Else
                        tblINM(i).RType = -1 : tblINM(i).BolAR(52) = True : GoTo NextHour
                    End If
                End If
                If RR > 0 Then
                    'room
                    If tblINDH2020To(kCH).IntNumZero <> 0 Then
                        ' The room is full when its occupancy count has reached the capacity
                        ' intLEN. With gintOSIDASIRoom = 1 the start survives as removable (24)
                        ' when HOPTsafeRoom(intLEN, 1) holds and is rejected with 25 otherwise.
                        ' Without that switch a full room always rejects with 24. Bol21 stays True
                        ' only on the reject paths.
                        If tblINDH2020To(kCH).IntNumZero >= Room(RR).intLEN Then
                            tblINM(i).Bol21 = True
                            If gintOSIDASIRoom = 1 Then
                                Dim b5 As Boolean = tblINDH2020To(kCH).HOPTsafeRoom(Room(RR).intLEN, 1)
                                If b5 = False Then
                                    tblINM(i).RType = -1 : tblINM(i).BolAR(25) = True
                                ElseIf b5 = True Then
                                    tblINM(i).Bol21 = False : tblINM(i).Canremove = 1 : tblINM(i).BolAR(24) = True
                                End If
                            Else
                                tblINM(i).RType = -1 : tblINM(i).BolAR(24) = True
                            End If
                        End If
                    End If
                    ' A room closed by its option mask at this hour rejects the start unless
                    ' teaOPT = 1.
                    If Room(RR).iOPT.iNM(iDD, kCH) = 0 AndAlso teaOPT <> 1 Then tblINM(i).RType = -1 : tblINM(i).BolAR(99) = True : GoTo NextHour
                End If
            Next

            ' These rules also run for starts already rejected above without a jump, such as codes
            ' 10, 11, 24 and 25 or Bol63. Such starts may therefore collect further BolAR reasons.
            If gSPFlgUnlockAll = 0 OrElse gstrOptionState <> 4 Then

                ' The TCLSRen flag needs either the global or the teacher setting and no day
                ' override. It is recomputed for each start, like the two flags after it.
                OPTTCLSRENflg = (gintTCLSRen > 0 OrElse Teach(iTT).optTCLSRen > 0) AndAlso OPTTClsRenk = -1
                OPTSameGaknnen = Teach(iTT).optSameGakunen > 0
                OPTSameSchool = Teach(iTT).optSameSchoolREN > 0
                ' AndAlso binds tighter than OrElse, so each of the three rules can open this
                ' block on its own. The strZoku1 rule also needs a non-empty value for iCC, and
                ' the school rule needs a nonzero intSchool.
                If OPTTCLSRENflg OrElse OPTSameGaknnen AndAlso Class_Renamed(iCC).strZoku1 <> "" OrElse
                    OPTSameSchool AndAlso Class_Renamed(iCC).intSchool <> 0 Then
                    ' Hour before the block. It is skipped at the first hour and when i - 1 is the
                    ' last morning hour, because lunch separates them. A neighbour flagged Bol62
                    ' counts only when TenaLEVEL > 1. For a single booking of the teacher: the
                    ' same class rejects with 38, a class with a different non-empty strZoku1
                    ' rejects with 43, and a class of another school rejects with 45, even when
                    ' that class's intSchool is 0.
                    If i > 1 AndAlso i - 1 <> gintHiruyasumi AndAlso tblINDH2020TeacherFrom(i - 1).IntNumZero > 0 _
                      AndAlso (tblINM(i - 1).Bol62 = False OrElse TENAOSI.TenaLEVEL > 1) Then
                        Select Case tblINDH2020TeacherFrom(i - 1).IntNKJH_AR(1).intHOPT
                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                If OPTTCLSRENflg AndAlso JUGYO(tblINDH2020TeacherFrom(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intC =
                                    iCC Then tblINM(i).RType = -1 : tblINM(i).BolAR(38) = True : Continue For
                                If OPTSameGaknnen AndAlso Class_Renamed(iCC).strZoku1 <> "" AndAlso
                                    Class_Renamed(JUGYO(tblINDH2020TeacherFrom(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1 <>
                                    "" AndAlso Class_Renamed(iCC).strZoku1 <>
                                    Class_Renamed(JUGYO(tblINDH2020TeacherFrom(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1 _
                                    Then tblINM(i).RType = -1 : tblINM(i).BolAR(43) = True : Continue For
                                If OPTSameSchool AndAlso Class_Renamed(iCC).intSchool <> 0 AndAlso
                                    Class_Renamed(iCC).intSchool <> Class_Renamed(JUGYO(tblINDH2020TeacherFrom(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool _
                                    Then tblINM(i).RType = -1 : tblINM(i).BolAR(45) = True : Continue For
                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                '選択者の授業チェックし被りあればNo
                                s = tblINDH2020TeacherFrom(i - 1).IntNKJH_AR(1).intNum
                                X = tblINDH2020TeacherFrom(i - 1).IntNKJH_AR(1).intJnum
                                ' A group booking counts only when it is not CannotIn, has slot X,
                                ' and includes this teacher. Each rule then blocks as for a single
                                ' booking: iCC among the group's classes (38), or a group class of a
                                ' different non-empty grade (43) or a different school (45).
                                If Sentaku(s).CannotIn = False AndAlso Sentaku(s).JTTdict.ContainsKey(X) AndAlso
                                    Array.Exists(Sentaku(s).JTTdict(X), Function(ii) ii = iTT) Then
                                    If OPTTCLSRENflg AndAlso Array.Exists(Sentaku(s).JCCdict(X), Function(ii) ii = iCC) Then _
                                       tblINM(i).RType = -1 : tblINM(i).BolAR(38) = True : Continue For
                                    If OPTSameGaknnen AndAlso Class_Renamed(iCC).strZoku1 <> "" AndAlso Array.Exists(Sentaku(s).JCCdict(X), Function(ii) Class_Renamed(ii).strZoku1 <> "" AndAlso Class_Renamed(ii).strZoku1 <> Class_Renamed(iCC).strZoku1) Then _
                                       tblINM(i).RType = -1 : tblINM(i).BolAR(43) = True : Continue For
                                    If OPTSameSchool AndAlso Class_Renamed(iCC).intSchool <> 0 AndAlso Array.Exists(Sentaku(s).JCCdict(X), Function(ii) Class_Renamed(ii).intSchool <> Class_Renamed(iCC).intSchool) Then _
                                       tblINM(i).RType = -1 : tblINM(i).BolAR(45) = True : Continue For
                                End If
                        End Select
                    End If
                    ' The same three rules on the hour after the block. They apply only when the
                    ' block ends before the last hour and Addiwatasi is not the first afternoon
                    ' hour.
                    If i + jLen - 1 < gintHour AndAlso Addiwatasi <> gintHiruyasumi + 1 AndAlso
                       tblINDH2020TeacherFrom(Addiwatasi).IntNumZero > 0 AndAlso (tblINM(Addiwatasi).Bol62 = False OrElse TENAOSI.TenaLEVEL > 1) Then
                        Select Case tblINDH2020TeacherFrom(Addiwatasi).IntNKJH_AR(1).intHOPT
                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                If OPTTCLSRENflg AndAlso JUGYO(tblINDH2020TeacherFrom(Addiwatasi).IntNKJH_AR(1).intNum).CRLT(0).intC = iCC Then _
                                    tblINM(i).RType = -1 : tblINM(i).BolAR(38) = True : Continue For
                                If OPTSameGaknnen AndAlso Class_Renamed(iCC).strZoku1 <> "" AndAlso
                                   Class_Renamed(JUGYO(tblINDH2020TeacherFrom(Addiwatasi).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1 <> "" AndAlso
                                   Class_Renamed(iCC).strZoku1 <>
                                   Class_Renamed(JUGYO(tblINDH2020TeacherFrom(Addiwatasi).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1 Then _
                                   tblINM(i).RType = -1 : tblINM(i).BolAR(43) = True : Continue For
                                If OPTSameSchool AndAlso Class_Renamed(iCC).intSchool <> 0 AndAlso Class_Renamed(iCC).intSchool <>
                                   Class_Renamed(JUGYO(tblINDH2020TeacherFrom(Addiwatasi).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool Then _
                                   tblINM(i).RType = -1 : tblINM(i).BolAR(45) = True : Continue For

                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                s = tblINDH2020TeacherFrom(Addiwatasi).IntNKJH_AR(1).intNum
                                X = tblINDH2020TeacherFrom(Addiwatasi).IntNKJH_AR(1).intJnum
                                If Sentaku(s).CannotIn = False AndAlso Sentaku(s).JTTdict.ContainsKey(X) AndAlso
                                    Array.Exists(Sentaku(s).JTTdict(X), Function(ii) ii = iTT) Then
                                    If OPTTCLSRENflg AndAlso Array.Exists(Sentaku(s).JCCdict(X), Function(ii) ii = iCC) Then _
                                       tblINM(i).RType = -1 : tblINM(i).BolAR(38) = True : Continue For
                                    If OPTSameGaknnen AndAlso Class_Renamed(iCC).strZoku1 <> "" AndAlso Array.Exists(Sentaku(s).JCCdict(X), Function(ii) Class_Renamed(ii).strZoku1 <> "" AndAlso Class_Renamed(ii).strZoku1 <> Class_Renamed(iCC).strZoku1) Then _
                                       tblINM(i).RType = -1 : tblINM(i).BolAR(43) = True : Continue For
                                    If OPTSameSchool AndAlso Class_Renamed(iCC).intSchool <> 0 AndAlso Array.Exists(Sentaku(s).JCCdict(X), Function(ii) Class_Renamed(ii).intSchool <> Class_Renamed(iCC).intSchool) Then _
                                       tblINM(i).RType = -1 : tblINM(i).BolAR(45) = True : Continue For
                                End If
                        End Select
                    End If
                End If

                ' NoTndm rule. The class may not hold a lesson that shares iLL's strZoku2 directly
                ' before or after the block (42). A strZoku2 of only spaces turns the rule off, as
                ' does a day override.
                If gintNoTndm > 0 AndAlso Lesson(iLL).strZoku2 <> "" AndAlso Lesson(iLL).strZoku2.Trim <> "" AndAlso OPTNoTndmk = -1 Then
                    If i > 1 AndAlso i - 1 <> gintHiruyasumi AndAlso tblINDH2020From(i - 1).IntNumZero > 0 AndAlso
                       (TENAOSI.TenaLEVEL > 1 OrElse tblINM(i - 1).Bol62 = False) Then
                        Select Case tblINDH2020From(i - 1).IntNKJH_AR(1).intHOPT
                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                ' A single booking rejects only when its lesson has the same
                                ' strZoku2 and the start hour itself is not flagged Bol62.
                                If Lesson(JUGYO(tblINDH2020From(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 = Lesson(iLL).strZoku2 AndAlso (tblINM(i - 1).Bol62 = False OrElse TENAOSI.TenaLEVEL > 1) AndAlso tblINM(i).Bol62 = False _
                                    Then tblINM(i).RType = -1 : tblINM(i).BolAR(42) = True : Continue For
                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                '選択者の授業チェックし被りあればNo
                                s = tblINDH2020From(i - 1).IntNKJH_AR(1).intNum
                                X = tblINDH2020From(i - 1).IntNKJH_AR(1).intJnum
                                ' A group booking is tested more narrowly. iCC must be among its
                                ' classes at slot X, X must not exceed numMAX, and iLL itself must
                                ' be among the slot's lessons; a lesson that merely shares
                                ' strZoku2 is not enough.
                                If Sentaku(s).JCCdict.ContainsKey(X) AndAlso
                                    Array.Exists(Sentaku(s).JCCdict(X), Function(ii) ii = iCC) Then
                                    If X <= Sentaku(s).numMAX Then
                                        If Sentaku(s).JLLdict.ContainsKey(X) AndAlso
                                           Array.Exists(Sentaku(s).JLLdict(X), Function(ii) ii = iLL) Then _
                                           tblINM(i).RType = -1 : tblINM(i).BolAR(42) = True : Continue For
                                    End If
                                End If
                        End Select
                    End If
                    ' The same test on the hour after the block, under the same edge conditions as
                    ' the teacher rules.
                    If i + jLen - 1 < gintHour AndAlso Addiwatasi <> gintHiruyasumi + 1 AndAlso
                       tblINDH2020From(Addiwatasi).IntNumZero > 0 AndAlso (TENAOSI.TenaLEVEL > 1 OrElse tblINM(Addiwatasi).Bol62 = False) Then
                        Select Case tblINDH2020From(Addiwatasi).IntNKJH_AR(1).intHOPT
                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                If Lesson(JUGYO(tblINDH2020From(Addiwatasi).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 = Lesson(iLL).strZoku2 AndAlso
                                   (TENAOSI.TenaLEVEL > 1 OrElse tblINM(Addiwatasi).Bol62 = False) AndAlso tblINM(i).Bol62 = False Then _
                                    tblINM(i).RType = -1 : tblINM(i).BolAR(42) = True : Continue For

                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                s = tblINDH2020From(Addiwatasi).IntNKJH_AR(1).intNum
                                X = tblINDH2020From(Addiwatasi).IntNKJH_AR(1).intJnum
                                If Sentaku(s).JCCdict.ContainsKey(X) AndAlso
                                    Array.Exists(Sentaku(s).JCCdict(X), Function(ii) ii = iCC) Then
                                    If X <= Sentaku(s).numMAX Then
                                        If Sentaku(s).JLLdict.ContainsKey(X) AndAlso
                                            Array.Exists(Sentaku(s).JLLdict(X), Function(ii) ii = iLL) Then
                                            tblINM(i).RType = -1 : tblINM(i).BolAR(42) = True : Continue For
                                        End If
                                    End If
                                End If
                        End Select
                    End If
                End If

                ' One-school-per-day rule for the teacher. It runs once per call, on the first
                ' start that reaches it. If any hour of the teacher's day holds a single booking,
                ' or any class of a group slot, whose nonzero school differs from iCC's, every
                ' hour gets 57 and the method returns. The scan never looks at i, so its verdict
                ' holds for the whole day.
                If OPTNoSameSchoolflg = False AndAlso Teach(iTT).optNoSameSchoolPDay > 0 AndAlso Class_Renamed(iCC).intSchool > 0 Then
                    OPTNoSameSchoolflg = True
                    For hh As Integer = 1 To gintHour
                        Select Case tblINDH2020TeacherFrom(hh).IntNKJH_AR(1).intHOPT
                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                If Class_Renamed(JUGYO(tblINDH2020TeacherFrom(hh).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool > 0 AndAlso
                                   Class_Renamed(iCC).intSchool <> Class_Renamed(JUGYO(tblINDH2020TeacherFrom(hh).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool Then
                                    For h2 As Integer = 1 To gintHour
                                        tblINM(h2).RType = -1 : tblINM(h2).BolAR(57) = True
                                    Next
                                    Exit Sub
                                End If
                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                s = tblINDH2020TeacherFrom(hh).IntNKJH_AR(1).intNum
                                X = tblINDH2020TeacherFrom(hh).IntNKJH_AR(1).intJnum
                                If Array.Exists(Sentaku(s).JCCdict(X), Function(ii) Class_Renamed(ii).intSchool > 0 AndAlso
                                                    Class_Renamed(ii).intSchool <> Class_Renamed(iCC).intSchool) Then
                                    For h2 As Integer = 1 To gintHour
                                        tblINM(h2).RType = -1 : tblINM(h2).BolAR(57) = True
                                    Next
                                    Exit Sub
                                End If
                        End Select
                    Next
                End If

                If teaOPT < 1 Then
                    ' Two-day-run rule. It applies when numMAX is 2, or when numMAX is above 2 and
                    ' int2DayOnly2 <= 0. fLLDaysRun takes no start hour, so a result of 37 rejects
                    ' the whole day and ends the call. Any other result leaves the day open.
                    If Lesson(iLL).int2DayRun > 0 AndAlso JUGYO(JJ).numMAX >= 2 AndAlso
                       (JUGYO(JJ).numMAX <= 2 OrElse Lesson(iLL).int2DayOnly2 <= 0) Then
                        Select Case fLLDaysRun(iLL, iCC, iDD, jnum, TenaTeian.intNum, TenaTeian.intSJ)
                            Case 0
                            Case 37
                                For p = 1 To gintHour
                                    tblINM(p).RType = -1 : tblINM(p).BolAR(37) = True
                                Next
                                Exit Sub
                        End Select
                    End If
                    ' Afternoon care, checked for afternoon starts of a lesson with intCareAFTN =
                    ' 1 whose block does not cover all numMAX hours. A result of 40 rejects this
                    ' hour and every later one. The later hours are then skipped by the RType test
                    ' at the top of the loop.
                    If JUGYO(JJ).numMAX >= 2 AndAlso i > gintHiruyasumi AndAlso Lesson(iLL).intCareAFTN = 1 AndAlso JUGYO(JJ).numMAX <> jLen Then
                        Select Case fLL2NoAfterNoonJ(JJ, iLL, jnum)
                            Case 0
                            Case 40
                                For p = i To gintHour
                                    tblINM(p).RType = -1 : tblINM(p).BolAR(40) = True
                                Next
                                Continue For
                        End Select
                    End If
                    If gintONAJI > 0 Then
                        ' With int2PDay = 1, fLLPerDaysJ judges this start. Results 30 and 36
                        ' reject it with 36, while 0 and 23 leave it open.
                        If Lesson(iLL).int2PDay = 1 Then
                            Select Case fLLPerDaysJ(JJ, iLL, iCC, iDD, i, jnum, 0)
                                Case 0
                                Case 23
                                Case 30, 36
                                    tblINM(i).RType = -1 : tblINM(i).BolAR(36) = True : Continue For
                            End Select
                        Else
                            ' Otherwise the lesson may appear only once a day. If another single
                            ' booking of iLL (not this JJ and jnum) sits at hour k, every hour
                            ' except k is rejected with 30. Example: iLL already at hour 3 leaves
                            ' only start 3 unmarked. The scan marks hours across the whole day and
                            ' repeats for each start that gets this far.
                            For k = 1 To gintHour
                                s = 0
                                If tblINDH2020From(k).IntNumZero > 0 Then
                                    For v = 1 To tblINDH2020From(k).IntNumZero
                                        If tblINDH2020From(k).IntNKJH_AR(v).intHOPT < 29 Then
                                            If JUGYO(tblINDH2020From(k).IntNKJH_AR(v).intNum).CRLT(0).intL = iLL AndAlso
                                               (tblINDH2020From(k).IntNKJH_AR(v).intNum <> JJ OrElse tblINDH2020From(k).IntNKJH_AR(v).intJnum <> jnum) Then
                                                For p = 1 To gintHour
                                                    If p <> k Then tblINM(p).RType = -1 : tblINM(p).BolAR(30) = True
                                                Next
                                            End If
                                        Else
                                            ' Group bookings take part only when gintONAJIJS = 0
                                            ' and the slot's lesson list contains iLL. s remembers
                                            ' the last group tested at hour k, so repeated entries
                                            ' of one group in a row are tested once.
                                            If gintONAJIJS = 0 AndAlso s <> tblINDH2020From(k).IntNKJH_AR(v).intNum Then
                                                s = tblINDH2020From(k).IntNKJH_AR(v).intNum
                                                If Array.Exists(Sentaku(s).JLLdict(tblINDH2020From(k).IntNKJH_AR(v).intJnum), Function(ii) ii = iLL) Then
                                                    For p = 1 To gintHour
                                                        If p <> k Then tblINM(p).RType = -1 : tblINM(p).BolAR(30) = True
                                                    Next
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    End If
                End If

                ' ABC rule, run once per call; every branch leaves OPTABCFLG True. When iLL has a
                ' set in OPTABCdictLL and the class holds a booking of any lesson in that set at
                ' an hour not flagged Bol62, every other hour is rejected with 31. The booking can
                ' be a single lesson or any lesson of a group slot, and only that booking's hour
                ' escapes the code.
                If gintABC = 1 AndAlso OPTABCFLG = False AndAlso OPTABCdictLL.Count > 0 Then
                    If OPTABCdictLL.TryGetValue(iLL, ABCLL) Then
                        OPTABCFLG = True
                        For hh As Integer = 1 To gintHour
                            If tblINDH2020From(hh).IntNumZero > 0 AndAlso tblINM(hh).Bol62 = False Then
                                For v = 1 To tblINDH2020From(hh).IntNumZero
                                    nnn = tblINDH2020From(hh).IntNKJH_AR(v).intNum
                                    Select Case tblINDH2020From(hh).IntNKJH_AR(v).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            u = JUGYO(nnn).CRLT(0).intL
                                            If ABCLL.Contains(u) Then
                                                For h2 As Integer = 1 To gintHour
                                                    If hh <> h2 Then tblINM(h2).RType = -1 : tblINM(h2).BolAR(31) = True
                                                Next
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                            If Array.Exists(Sentaku(nnn).JLLdict(tblINDH2020From(hh).IntNKJH_AR(v).intJnum), Function(ii) ABCLL.Contains(ii)) Then
                                                For h2 As Integer = 1 To gintHour
                                                    If hh <> h2 Then tblINM(h2).RType = -1 : tblINM(h2).BolAR(31) = True
                                                Next
                                            End If
                                    End Select
                                Next
                            End If
                        Next
                    Else
                        OPTABCFLG = True
                    End If
                Else
                    OPTABCFLG = True
                End If

                ' Ordering rules from the four OPTBefore/OPTAfter dictionaries. They are active
                ' when either After switch is 1 and either MAX setting is positive. ABLLset
                ' receives the lessons that may not stand next to iLL. Class neighbours reject
                ' with 47 and teacher neighbours with 49; the teacher test runs only if the class
                ' test did not reject.
                If GintAfter_CLAB = 1 OrElse GintAfter_TEAB = 1 Then
                    If gintOPTAfterCLMAX > 0 OrElse gintOPTAfterTEMAX > 0 Then
                        Dim ABLLset As HashSet(Of Integer) = Nothing
                        ' Hour before the block. It is skipped at hour 1, right after lunch, and
                        ' when that hour is flagged Bol62.
                        If i > 1 AndAlso i - 1 <> gintHiruyasumi AndAlso tblINM(i - 1).Bol62 = False Then
                            If tblINDH2020From(i - 1).IntNumZero > 0 AndAlso GintAfter_CLAB = 1 AndAlso OPTBeforeCL_ABdictLL.TryGetValue(iLL, ABLLset) Then
                                Select Case tblINDH2020From(i - 1).IntNKJH_AR(1).intHOPT
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        u = JUGYO(tblINDH2020From(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        If ABLLset.Contains(u) Then tblINM(i).RType = -1 : tblINM(i).BolAR(47) = True : Continue For
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        s = tblINDH2020From(i - 1).IntNKJH_AR(1).intNum
                                        X = tblINDH2020From(i - 1).IntNKJH_AR(1).intJnum
                                        ' GoTo NextHour is required inside For Each. A Continue
                                        ' For there would only advance the For Each over the
                                        ' group's lessons instead of moving to the next start
                                        ' hour.
                                        For Each LLnum As Integer In Sentaku(s).JLLdict(X)
                                            If ABLLset.Contains(LLnum) Then tblINM(i).RType = -1 : tblINM(i).BolAR(47) = True : GoTo NextHour
                                        Next
                                End Select
                            End If
                            If tblINDH2020TeacherFrom(i - 1).IntNumZero > 0 AndAlso GintAfter_TEAB = 1 AndAlso OPTBeforeTE_ABdictLL.TryGetValue(iLL, ABLLset) Then
                                Select Case tblINDH2020TeacherFrom(i - 1).IntNKJH_AR(1).intHOPT
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        u = JUGYO(tblINDH2020TeacherFrom(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        If ABLLset.Contains(u) Then tblINM(i).RType = -1 : tblINM(i).BolAR(49) = True : Continue For
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        s = tblINDH2020TeacherFrom(i - 1).IntNKJH_AR(1).intNum
                                        X = tblINDH2020TeacherFrom(i - 1).IntNKJH_AR(1).intJnum
                                        For Each LLnum As Integer In Sentaku(s).JLLdict(X)
                                            If ABLLset.Contains(LLnum) Then tblINM(i).RType = -1 : tblINM(i).BolAR(49) = True : GoTo NextHour
                                        Next
                                End Select
                            End If
                        End If
                        ' Hour after the block. The block must end before the last hour,
                        ' Addiwatasi must not be the first afternoon hour, and it must not be
                        ' flagged Bol62. The After dictionaries supply the sets here.
                        If i + jLen - 1 < gintHour AndAlso Addiwatasi <> gintHiruyasumi + 1 AndAlso tblINM(Addiwatasi).Bol62 = False Then
                            If GintAfter_CLAB = 1 AndAlso tblINDH2020From(Addiwatasi).IntNumZero > 0 AndAlso OPTAfterCL_ABdictLL.TryGetValue(iLL, ABLLset) Then
                                Select Case tblINDH2020From(Addiwatasi).IntNKJH_AR(1).intHOPT
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        u = JUGYO(tblINDH2020From(Addiwatasi).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        If ABLLset.Contains(u) Then tblINM(i).RType = -1 : tblINM(i).BolAR(47) = True : Continue For
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        s = tblINDH2020From(Addiwatasi).IntNKJH_AR(1).intNum
                                        X = tblINDH2020From(Addiwatasi).IntNKJH_AR(1).intJnum
                                        For Each LLnum As Integer In Sentaku(s).JLLdict(X)
                                            If ABLLset.Contains(LLnum) Then tblINM(i).RType = -1 : tblINM(i).BolAR(47) = True : GoTo NextHour
                                        Next
                                End Select
                            End If
                            If GintAfter_TEAB = 1 AndAlso tblINDH2020TeacherFrom(Addiwatasi).IntNumZero > 0 AndAlso OPTAfterTE_ABdictLL.TryGetValue(iLL, ABLLset) Then
                                Select Case tblINDH2020TeacherFrom(Addiwatasi).IntNKJH_AR(1).intHOPT
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        u = JUGYO(tblINDH2020TeacherFrom(Addiwatasi).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        If ABLLset.Contains(u) Then tblINM(i).RType = -1 : tblINM(i).BolAR(49) = True : Continue For
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        s = tblINDH2020TeacherFrom(Addiwatasi).IntNKJH_AR(1).intNum
                                        X = tblINDH2020TeacherFrom(Addiwatasi).IntNKJH_AR(1).intJnum
                                        For Each LLnum As Integer In Sentaku(s).JLLdict(X)
                                            If ABLLset.Contains(LLnum) Then tblINM(i).RType = -1 : tblINM(i).BolAR(49) = True : GoTo NextHour
                                        Next
                                End Select
                            End If
                        End If
                    End If
                End If

                ' Daily maximum. IM is the teacher's optMAX or, when that is not positive, the day
                ' or global limit. TeachOPTMAX_Check receives the teacher's day grid and tblINM
                ' and runs at most once per call. It runs only for counted lessons (intNOCount =
                ' 0), and only when the teacher has an AM, PM or Kousoku limit or, with IM > 0,
                ' strZoku5 is not "非常勤".
                IM = Teach(iTT).optMAX
                If IM <= 0 Then IM = OPTMAXk
                If iTT > 0 AndAlso TeachOPTMAXCHKflg = False Then
                    If Teach(iTT).optMAXAM > 0 OrElse Teach(iTT).optMAXPM > 0 OrElse Teach(iTT).optMAXKousoku > 0 OrElse
                    (Teach(iTT).strZoku5 <> "非常勤" AndAlso IM > 0) Then
                        If Lesson(iLL).intNOCount = 0 Then
                            shmin = 0 : shmin2 = 0 : Copyrewrite = 0
                            Call TeachOPTMAX_Check(jLen, iTT, IM, tblINDH2020TeacherFrom, tblINM, Lesson(iLL).intNOCount)
                            TeachOPTMAXCHKflg = True
                        End If
                    End If
                End If

                If iTT > 0 Then
                    ' Consecutive-hour limit (REN). OPTRENi is the teacher's optRENs or, when that
                    ' is not positive, the day or global value. The rule runs only for counted
                    ' lessons, with optRENZOK = 0 and a positive limit.
                    If Teach(iTT).optRENs > 0 Then
                        OPTRENi = Teach(iTT).optRENs
                    Else
                        OPTRENi = OPTRENk
                    End If
                    ' JL is nonzero only when both the global and the teacher's break settings are
                    ' nonzero. With JL = 0, the lunch hour breaks a run of consecutive hours.
                    JL = gintOPTRENBRK * Teach(iTT).optRENBRK
                    If Teach(iTT).optRENZOK = 0 AndAlso OPTRENi > 0 AndAlso Lesson(iLL).intNOCount = 0 Then
                        ' With gintOBIFLG > 0, runs are counted across day boundaries. The walk
                        ' goes from the last hour of one day to the first hour of the next,
                        ' wrapping from day gintDay back to day 1, and skips slots whose base
                        ' value is 0, 17 or 57. shmin starts at jLen to count the block itself.
                        If gintOBIFLG > 0 Then
                            shmin = jLen : mm = i + jLen - 1 : nn = iDD
                            ' Forward walk from the block's last hour, taking at most OPTRENi -
                            ' jLen + 1 steps, which is just enough for the total to exceed the
                            ' limit. Each busy slot with a counted lesson adds 1. The walk stops
                            ' at a free slot or an uncounted lesson.
                            For k = 1 To OPTRENi - jLen + 1
                                mm += 1
                                If mm > gintHour Then mm = 1 : nn += 1 : If nn > gintDay Then nn = 1
                                Do While gintKihon.iNM(nn, mm) = 0 OrElse gintKihon.iNM(nn, mm) = 17 OrElse gintKihon.iNM(nn, mm) = 57
                                    mm += 1
                                    If mm > gintHour Then mm = 1 : nn += 1 : If nn > gintDay Then nn = 1
                                Loop
                                ' If the walk wraps all the way round onto the candidate slot,
                                ' that slot adds the whole block again as jLen.
                                If InTeach2020(iTT).DDHH(nn)(mm).IntNumZero > 0 OrElse (mm = i AndAlso nn = iDD) Then
                                    If InTeach2020(iTT).DDHH(nn)(mm).IntNKJH_AR(1).intHOPT < 29 Then
                                        j = JUGYO(InTeach2020(iTT).DDHH(nn)(mm).IntNKJH_AR(1).intNum).CRLT(0).intL
                                    Else
                                        ' For a group booking the lesson comes from this teacher's
                                        ' CRLT entries. The first entry whose lesson is counted is
                                        ' used; otherwise the last entry for this teacher is used.
                                        s = InTeach2020(iTT).DDHH(nn)(mm).IntNKJH_AR(1).intNum
                                        For r = 1 To Sentaku(s).intCRLTMAX
                                            If Sentaku(s).CRLT(r).intT = iTT Then j = Sentaku(s).CRLT(r).intL : If Lesson(j).intNOCount = 0 Then Exit For
                                        Next
                                    End If
                                    If Lesson(j).intNOCount = 0 Then
                                        ' A Bol62 slot keeps the walk going and adds 1 when
                                        ' TenaLEVEL > 1 or when its booking's intKnum differs from
                                        ' knum. It ends the walk when it carries this same knum.
                                        If INM(nn)(mm).Bol62 Then
                                            If TENAOSI.TenaLEVEL > 1 Then
                                                shmin += 1
                                            ElseIf InTeach2020(iTT).DDHH(nn)(mm).IntNKJH_AR(1).intKnum <> knum Then
                                                shmin += 1
                                            Else
                                                Exit For
                                            End If
                                        Else
                                            If mm = i AndAlso nn = iDD Then
                                                shmin += jLen
                                            ElseIf INM(nn)(mm).Bol62 = False OrElse
                                            InTeach2020(iTT).DDHH(nn)(mm).IntNKJH_AR(1).intNum <> JJ Then
                                                shmin += 1
                                            Else
                                                Exit For
                                            End If
                                        End If
                                    Else
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            Next
                            ' Backward walk from the start hour under the same rules, adding to
                            ' the same shmin, so the total is the block plus the run after plus
                            ' the run before. Example: OPTRENi = 4, jLen = 2, counted lessons at i
                            ' + 2 and i - 1, free beyond them: 2 + 1 + 1 = 4, which is not above
                            ' 4, so the start is kept.
                            mm = i : nn = iDD
                            For k = 1 To OPTRENi - jLen + 1
                                mm -= 1
                                If mm < 1 Then mm = gintHour : nn -= 1 : If nn < 1 Then nn = gintDay
                                Do While gintKihon.iNM(nn, mm) = 0 OrElse gintKihon.iNM(nn, mm) = 17 OrElse gintKihon.iNM(nn, mm) = 57
                                    mm -= 1
                                    If mm < 1 Then mm = gintHour : nn -= 1 : If nn < 1 Then nn = gintDay
                                Loop
                                If InTeach2020(iTT).DDHH(nn)(mm).IntNumZero > 0 OrElse (mm = i AndAlso nn = iDD) Then
                                    If InTeach2020(iTT).DDHH(nn)(mm).IntNKJH_AR(1).intHOPT < 29 Then
                                        j = JUGYO(InTeach2020(iTT).DDHH(nn)(mm).IntNKJH_AR(1).intNum).CRLT(0).intL
                                    Else
                                        s = InTeach2020(iTT).DDHH(nn)(mm).IntNKJH_AR(1).intNum
                                        For r = 1 To Sentaku(s).intCRLTMAX
                                            If Sentaku(s).CRLT(r).intT = iTT Then j = Sentaku(s).CRLT(r).intL : If Lesson(j).intNOCount = 0 Then Exit For
                                        Next
                                    End If
                                    If Lesson(j).intNOCount = 0 Then
                                        If INM(nn)(mm).Bol62 Then
                                            If TENAOSI.TenaLEVEL > 1 Then
                                                shmin += 1
                                            ElseIf InTeach2020(iTT).DDHH(nn)(mm).IntNKJH_AR(1).intKnum <> knum Then
                                                shmin += 1
                                            Else
                                                Exit For
                                            End If
                                        Else
                                            If mm = i AndAlso nn = iDD Then
                                                shmin += jLen
                                            ElseIf INM(nn)(mm).Bol62 = False OrElse
                                            InTeach2020(iTT).DDHH(nn)(mm).IntNKJH_AR(1).intNum <> JJ Then
                                                shmin += 1
                                            Else
                                                Exit For
                                            End If
                                        End If
                                    Else
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            Next
                        Else
                            ' Same-day counting, first going backward from i. The start hour adds
                            ' jLen and each earlier busy hour with a counted lesson adds 1. A
                            ' Bol62 hour adds nothing unless TenaLEVEL > 1, but it does not end
                            ' the run. The run ends at a free hour, at an uncounted lesson, at the
                            ' slot held in TENAOSI.TEACHTeNA when TeachTeNaMode = 2 and gintSIKO =
                            ' 1, and, with JL = 0, at the last morning hour when the start is
                            ' after lunch.
                            shmin = 0
                            If i > 0 Then
                                For k = i To 1 Step -1
                                    If tblINDH2020TeacherFrom(k).IntNumZero > 0 OrElse k = i Then
                                        If JL = 0 AndAlso i > gintHiruyasumi AndAlso k = gintHiruyasumi Then Exit For
                                        If tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intHOPT < 29 Then
                                            j = JUGYO(tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        Else
                                            s = tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intNum
                                            For r = 1 To Sentaku(s).intCRLTMAX
                                                If Sentaku(s).CRLT(r).intT = iTT Then j = Sentaku(s).CRLT(r).intL : If Lesson(j).intNOCount = 0 Then Exit For
                                            Next
                                        End If
                                        If TENAOSI.TeachTeNaMode = 2 AndAlso gintSIKO = 1 AndAlso TENAOSI.TEACHTeNA.intSDD = iDD AndAlso
                                           TENAOSI.TEACHTeNA.intSHH = k Then Exit For
                                        If k = i OrElse Lesson(j).intNOCount = 0 Then
                                            If k = i Then
                                                shmin += jLen
                                            ElseIf tblINM(k).Bol62 = False OrElse TENAOSI.TenaLEVEL > 1 Then
                                                shmin += 1
                                            End If
                                        Else
                                            Exit For
                                        End If
                                    Else
                                        Exit For
                                    End If
                                Next
                            End If
                            ' With JL = 0, a start on the first afternoon hour counts only its own
                            ' block.
                            If JL = 0 AndAlso i > gintHiruyasumi AndAlso i - 1 = gintHiruyasumi Then shmin = jLen
                            ' With JL = 0 and a block that reaches the last morning hour, the
                            ' morning run is checked here (33). When the block crosses lunch,
                            ' shmin then restarts at the block's afternoon hours. Example:
                            ' gintHiruyasumi = 4, i = 4, jLen = 2: shmin becomes 4 + 2 - 4 - 1 = 1
                            ' before the forward scan.
                            If JL = 0 AndAlso i <= gintHiruyasumi AndAlso i + jLen > gintHiruyasumi Then
                                If shmin > OPTRENi AndAlso OPTRENi > 0 Then tblINM(i).RType = -1 : tblINM(i).BolAR(33) = True
                                If i <= gintHiruyasumi AndAlso i - gintHiruyasumi + jLen > 1 Then shmin = i + jLen - gintHiruyasumi - 1
                            End If
                            ' Forward scan from the hour after the block. It is skipped when JL =
                            ' 0 and that hour is the first afternoon hour. Each counted busy hour
                            ' adds 1, but a Bol62 hour adds 1 only when TenaLEVEL > 1. The scan
                            ' stops at a free hour, an uncounted lesson or the TeNa slot, and with
                            ' JL = 0 after the last morning hour.
                            If i + jLen <= gintHour AndAlso (i + jLen <> gintHiruyasumi + 1 OrElse JL <> 0) Then
                                For k = i + jLen To gintHour
                                    If tblINDH2020TeacherFrom(k).IntNumZero > 0 Then
                                        If tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intHOPT < 29 Then
                                            j = JUGYO(tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        Else
                                            s = tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intNum
                                            For r = 1 To Sentaku(s).intCRLTMAX
                                                If Sentaku(s).CRLT(r).intT = iTT Then j = Sentaku(s).CRLT(r).intL : If Lesson(j).intNOCount = 0 Then Exit For
                                            Next
                                        End If
                                        If TENAOSI.TeachTeNaMode = 2 AndAlso gintSIKO = 1 AndAlso TENAOSI.TEACHTeNA.intSDD = iDD AndAlso
                                           TENAOSI.TEACHTeNA.intSHH = k Then Exit For
                                        If Lesson(j).intNOCount = 0 Then
                                            If tblINM(k).Bol62 = False OrElse TENAOSI.TenaLEVEL > 1 Then shmin += 1
                                        Else
                                            Exit For
                                        End If
                                    Else
                                        Exit For
                                    End If
                                    nn = k
                                    If JL = 0 AndAlso i <= gintHiruyasumi AndAlso k = gintHiruyasumi Then Exit For
                                Next
                            End If
                        End If
                        ' Reject when the run including the block exceeds the limit, for example 5
                        ' hours against OPTRENi = 4.
                        If shmin > OPTRENi AndAlso OPTRENi > 0 Then tblINM(i).RType = -1 : tblINM(i).BolAR(33) = True : Continue For

                    End If
                    ' Free-hour rule (1JKN). It applies when the global minimum is set and the
                    ' teacher's opt1JKN is 0, or when the teacher has optNJKN. It also needs a
                    ' counted lesson and no day override; inside the parentheses, AndAlso binds
                    ' before OrElse.
                    If (gintOPT1JKN > 0 AndAlso Teach(iTT).opt1JKN = 0 OrElse Teach(iTT).optNJKN > 0) AndAlso Lesson(iLL).intNOCount = 0 AndAlso OPT1JKNk = -1 Then
                        shmin = 0 : shmin2 = 0
                        ' shmin counts the teacher's other hours that stay free or hold only
                        ' uncounted teaching. shmin2 counts the morning ones among them, where
                        ' morning means up to the lunch hour or, with no lunch hour set, hours
                        ' 1-4.
                        For k = 1 To gintHour
                            ' The start hour is always left out. i + 1 is left out for jLen 2 or
                            ' 3, and i + 2 for jLen 3.
                            If k = i OrElse (k = i + 1 AndAlso jLen = 2) OrElse (k = i + 1 AndAlso jLen = 3) OrElse (k = i + 2 AndAlso jLen = 3) Then Continue For
                            If k <> i AndAlso (tblINM(k).Bol62 = False OrElse TENAOSI.TenaLEVEL > 1) Then
                                ' A free hour counts only where the teacher's mask is positive.
                                ' The mask must also be below 89, unless gintOPT1JKI or the
                                ' teacher's opt1JKin is 1.
                                If tblINDH2020TeacherFrom(k).IntNumZero = 0 AndAlso Teach(iTT).iOPT.iNM(iDD, k) > 0 Then
                                    If Teach(iTT).iOPT.iNM(iDD, k) < 89 OrElse gintOPT1JKI = 1 OrElse Teach(iTT).opt1JKin = 1 Then
                                        shmin += 1
                                        If k <= gintHiruyasumi OrElse (k <= 4 AndAlso gintHiruyasumi <= 0) Then shmin2 += 1
                                    End If
                                Else
                                    ' A booked hour counts only when its teaching is uncounted:
                                    ' intNOCount = 1 for a single booking, or JOPT_NoCountOrnot =
                                    ' 1 for the group slot.
                                    If tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intHOPT < 29 Then
                                        j = JUGYO(tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        If Lesson(j).intNOCount = 1 Then
                                            shmin += 1
                                            If k <= gintHiruyasumi OrElse (k <= 4 AndAlso gintHiruyasumi <= 0) Then shmin2 += 1
                                        End If
                                    Else
                                        s = tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intNum
                                        If Sentaku(s).JOPT_NoCountOrnot(tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intJnum) = 1 Then
                                            shmin += 1
                                            If k <= gintHiruyasumi OrElse (k <= 4 AndAlso gintHiruyasumi <= 0) Then shmin2 += 1
                                        End If
                                    End If
                                End If
                            ElseIf tblINDH2020TeacherFrom(k).IntNumZero = 0 AndAlso tblINM(k).Bol62 Then
                                shmin += 1
                                If k <= gintHiruyasumi OrElse (k <= 4 AndAlso gintHiruyasumi <= 0) Then shmin2 += 1
                            ElseIf TENAOSI.TeachTeNaMode = 2 AndAlso tblINM(k).Bol62 Then
                                shmin += 1 '入れ替えの場合は自分もカウント
                                If k <= gintHiruyasumi OrElse (k <= 4 AndAlso gintHiruyasumi <= 0) Then shmin2 += 1
                            End If
                        Next

                        ' Reject when fewer free hours remain than required. Example: the global
                        ' minimum gintOPT1JKN = 2 with one free hour gives 2 - 1 >= 1, so the
                        ' start gets 35. A positive optNJKN on the teacher replaces the global
                        ' value.
                        If gintOPT1JKN > 0 AndAlso Teach(iTT).opt1JKN <= 0 AndAlso Teach(iTT).optNJKN <= 0 Then
                            If gintOPT1JKN - 1 >= shmin Then tblINM(i).RType = -1 : tblINM(i).BolAR(35) = True : Continue For
                        Else
                            If Teach(iTT).optNJKN > 0 Then
                                If Teach(iTT).optNJKN - 1 >= shmin Then tblINM(i).RType = -1 : tblINM(i).BolAR(35) = True : Continue For
                            End If
                        End If
                        ' Morning rule. Under the same applicability test as above, at least one
                        ' counted free hour must fall in the morning; otherwise the start gets 35.
                        If gintOPTGOZEN > 0 OrElse Teach(iTT).optGOZEN > 0 Then
                            If shmin2 = 0 AndAlso (Not (gintOPT1JKN <= 0 OrElse Teach(iTT).opt1JKN > 0) OrElse Teach(iTT).optNJKN > 0) Then _
                                tblINM(i).RType = -1 : tblINM(i).BolAR(35) = True : Continue For
                        End If
                    End If

                End If
                ' The teacher may not meet class iCC twice a day. Any other hour where the teacher
                ' has a counted booking involving iCC rejects the start with 39. That is a single
                ' booking with IntCountOrNot <> 1, or a group slot listing both iCC and iTT with
                ' JOPT_NoCountOrnot <> 1. GoTo NextHour leaves both the k loop and the start in
                ' one step.
                If Teach(iTT).optONAJ = 1 AndAlso Lesson(iLL).intNOCount = 0 Then
                    For k = 1 To gintHour
                        If k <> i AndAlso tblINDH2020TeacherFrom(k).IntNumZero > 0 AndAlso
                           (tblINM(k).Bol62 = False OrElse TENAOSI.TenaLEVEL > 1) Then
                            If tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intHOPT < 29 Then
                                If iCC = JUGYO(tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intNum).CRLT(0).intC AndAlso
                                    tblINDH2020TeacherFrom(k).IntCountOrNot <> 1 Then tblINM(i).RType = -1 : tblINM(i).BolAR(39) = True : GoTo NextHour
                            Else
                                s = tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intNum
                                X = tblINDH2020TeacherFrom(k).IntNKJH_AR(1).intJnum
                                If Sentaku(s).JCCdict.ContainsKey(X) AndAlso Sentaku(s).JTTdict.ContainsKey(X) AndAlso
                                    Sentaku(s).JOPT_NoCountOrnot.ContainsKey(X) AndAlso Sentaku(s).JOPT_NoCountOrnot(X) <> 1 AndAlso
                                    Array.Exists(Sentaku(s).JCCdict(X), Function(ii) ii = iCC) AndAlso
                                    Array.Exists(Sentaku(s).JTTdict(X), Function(ii) ii = iTT) Then tblINM(i).RType = -1 : tblINM(i).BolAR(39) = True : GoTo NextHour
                            End If
                        End If
                    Next
                End If

                ' Room sharing rules, applied only when the lesson has a room option and a room.
                ' Each rule reads all of the room's bookings at three places: the hour before the
                ' block, the block's own hours when the room holds more than one class and jLen >
                ' 1, and the hour after the block.
                If RoomOPT > 0 AndAlso RR > 0 Then
                    'room検索
                    '同じ学校
                    If Room(RR).intNoGakkouRenzoku > 0 Then
                        ' intNoGakkouRenzoku rejects with 46 when a neighbouring or co-booked
                        ' class, or any class of a group slot, has a nonzero school different from
                        ' iCC's. The hour before is skipped at hour 1 and right after lunch.
                        If i > 1 AndAlso i - 1 <> gintHiruyasumi Then
                            With tblINDH2020To(i - 1)
                                If .IntNumZero > 0 Then
                                    For v = 1 To .IntNumZero
                                        Select Case .IntNKJH_AR(v).intHOPT
                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                If Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).intSchool <> 0 AndAlso
                                                    Class_Renamed(iCC).intSchool <> 0 AndAlso
                                                    Class_Renamed(iCC).intSchool <> Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).intSchool Then _
                                                    tblINM(i).RType = -1 : tblINM(i).BolAR(46) = True : GoTo NextHour
                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                s = .IntNKJH_AR(v).intNum
                                                X = .IntNKJH_AR(v).intJnum
                                                If Sentaku(s).JCCdict.TryGetValue(X, dBIntARR) Then
                                                    For Each C As Integer In dBIntARR
                                                        If Class_Renamed(C).intSchool <> 0 AndAlso Class_Renamed(C).intSchool <>
                                                            Class_Renamed(iCC).intSchool Then tblINM(i).RType = -1 : tblINM(i).BolAR(46) = True : GoTo NextHour
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                            End With
                        End If

                        If jLen > 1 AndAlso Room(RR).intLEN > 1 Then
                            For k = 1 To jLen
                                If i + k - 1 <= gintHour Then
                                    With tblINDH2020To(i + k - 1)
                                        If .IntNumZero > 0 Then
                                            For v = 1 To .IntNumZero
                                                Select Case .IntNKJH_AR(v).intHOPT
                                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                                        If Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).intSchool <> 0 AndAlso
                                                            Class_Renamed(iCC).intSchool <> 0 AndAlso
                                                            Class_Renamed(iCC).intSchool <> Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).intSchool Then _
                                                            tblINM(i).RType = -1 : tblINM(i).BolAR(46) = True : GoTo NextHour
                                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                                        s = .IntNKJH_AR(v).intNum
                                                        X = .IntNKJH_AR(v).intJnum
                                                        If Sentaku(s).JCCdict.TryGetValue(X, dBIntARR) Then
                                                            For Each C As Integer In dBIntARR
                                                                If Class_Renamed(C).intSchool <> 0 AndAlso Class_Renamed(C).intSchool <>
                                                                    Class_Renamed(iCC).intSchool Then tblINM(i).RType = -1 : tblINM(i).BolAR(46) = True : GoTo NextHour
                                                            Next
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    End With
                                End If
                            Next
                        End If
                        ' Here Addiwatasi only needs to lie within the day and must not be the
                        ' first afternoon hour.
                        If Addiwatasi <= gintHour AndAlso Addiwatasi <> gintHiruyasumi + 1 Then
                            With tblINDH2020To(Addiwatasi)
                                If .IntNumZero > 0 Then
                                    For v = 1 To .IntNumZero
                                        Select Case .IntNKJH_AR(v).intHOPT
                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                If Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).intSchool <> 0 AndAlso
                                                    Class_Renamed(iCC).intSchool <> 0 AndAlso
                                                    Class_Renamed(iCC).intSchool <> Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).intSchool Then _
                                                    tblINM(i).RType = -1 : tblINM(i).BolAR(46) = True : GoTo NextHour
                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                s = .IntNKJH_AR(v).intNum
                                                X = .IntNKJH_AR(v).intJnum
                                                If Sentaku(s).JCCdict.TryGetValue(X, dBIntARR) Then
                                                    For Each C As Integer In dBIntARR
                                                        If Class_Renamed(C).intSchool <> 0 AndAlso Class_Renamed(C).intSchool <>
                                                            Class_Renamed(iCC).intSchool Then tblINM(i).RType = -1 : tblINM(i).BolAR(46) = True : GoTo NextHour
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                            End With
                        End If
                    End If
                    '同じ学年
                    If Room(RR).intNoGakunenRenzoku > 0 Then
                        ' intNoGakunenRenzoku applies the same three places, rejecting with 50
                        ' when a class's non-empty strZoku1 differs from iCC's.
                        If i > 1 AndAlso i - 1 <> gintHiruyasumi Then
                            With tblINDH2020To(i - 1)
                                If .IntNumZero > 0 Then
                                    For v = 1 To .IntNumZero
                                        Select Case .IntNKJH_AR(v).intHOPT
                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                If Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).strZoku1 <> "" AndAlso
                                                    Class_Renamed(iCC).strZoku1 <> "" AndAlso Class_Renamed(iCC).strZoku1 <>
                                                    Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).strZoku1 Then _
                                                    tblINM(i).RType = -1 : tblINM(i).BolAR(50) = True : GoTo NextHour
                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                s = .IntNKJH_AR(v).intNum
                                                X = .IntNKJH_AR(v).intJnum
                                                If Sentaku(s).JCCdict.TryGetValue(X, dBIntARR) Then
                                                    For Each C As Integer In dBIntARR
                                                        If Class_Renamed(C).strZoku1 <> "" AndAlso
                                                            Class_Renamed(C).strZoku1 <> Class_Renamed(iCC).strZoku1 Then tblINM(i).RType = -1 : tblINM(i).BolAR(50) = True : GoTo NextHour
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                            End With
                        End If
                        If jLen > 1 AndAlso Room(RR).intLEN > 1 Then
                            For k = 1 To jLen
                                If i + k - 1 <= gintHour Then
                                    With tblINDH2020To(i + k - 1)
                                        If .IntNumZero > 0 Then
                                            For v = 1 To .IntNumZero
                                                Select Case .IntNKJH_AR(v).intHOPT
                                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                                        If Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).strZoku1 <> "" AndAlso
                                                            Class_Renamed(iCC).strZoku1 <> "" AndAlso Class_Renamed(iCC).strZoku1 <>
                                                            Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).strZoku1 Then _
                                                            tblINM(i).RType = -1 : tblINM(i).BolAR(50) = True : GoTo NextHour
                                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                                        s = .IntNKJH_AR(v).intNum
                                                        X = .IntNKJH_AR(v).intJnum
                                                        If Sentaku(s).JCCdict.TryGetValue(X, dBIntARR) Then
                                                            For Each C As Integer In dBIntARR
                                                                If Class_Renamed(C).strZoku1 <> "" AndAlso
                                                                    Class_Renamed(C).strZoku1 <> Class_Renamed(iCC).strZoku1 Then tblINM(i).RType = -1 : tblINM(i).BolAR(50) = True : GoTo NextHour
                                                            Next
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    End With
                                End If
                            Next
                        End If
                        If Addiwatasi <= gintHour AndAlso Addiwatasi <> gintHiruyasumi + 1 Then
                            With tblINDH2020To(Addiwatasi)
                                If .IntNumZero > 0 Then
                                    For v = 1 To .IntNumZero
                                        Select Case .IntNKJH_AR(v).intHOPT
                                            Case 10, 11, 12, 13, 20, 21, 22, 23
                                                If Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).strZoku1 <> "" AndAlso
                                                    Class_Renamed(iCC).strZoku1 <> "" AndAlso Class_Renamed(iCC).strZoku1 <>
                                                    Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).strZoku1 Then _
                                                    tblINM(i).RType = -1 : tblINM(i).BolAR(50) = True : GoTo NextHour
                                            Case 30, 31, 32, 33, 40, 41, 42, 43
                                                s = .IntNKJH_AR(v).intNum
                                                X = .IntNKJH_AR(v).intJnum
                                                If Sentaku(s).JCCdict.TryGetValue(X, dBIntARR) Then
                                                    For Each C As Integer In dBIntARR
                                                        If Class_Renamed(C).strZoku1 <> "" AndAlso
                                                            Class_Renamed(C).strZoku1 <> Class_Renamed(iCC).strZoku1 Then tblINM(i).RType = -1 : tblINM(i).BolAR(50) = True : GoTo NextHour
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                            End With
                        End If
                    End If
                    ' Rules for classes sharing the room in the same hours, checked on every block
                    ' hour when the room holds more than one class. intRNoGakkouTime = 1 rejects
                    ' (55) a co-booked class of another school. Any other positive value rejects a
                    ' class of the same school, because the test compares 'schools differ' with 'L
                    ' = 1'. Example: L = 2 with both classes in school 3 gives False = False, so
                    ' the start is rejected. Classes with school 0 are ignored.
                    For k = 1 To jLen
                        If i + k - 1 <= gintHour Then
                            'room
                            With tblINDH2020To(i + k - 1)
                                If Room(RR).intLEN > 1 AndAlso .IntNumZero > 0 Then
                                    L = Room(RR).intRNoGakkouTime
                                    If L > 0 Then
                                        For v = 1 To .IntNumZero
                                            Select Case .IntNKJH_AR(v).intHOPT
                                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                                    If Class_Renamed(iCC).intSchool <> 0 AndAlso
                                                        Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).intSchool <> 0 AndAlso
                                                        (Class_Renamed(iCC).intSchool <> Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).intSchool) = (L = 1) Then _
                                                        tblINM(i).BolAR(55) = True : tblINM(i).RType = -1 : GoTo NextHour
                                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                                    s = .IntNKJH_AR(v).intNum
                                                    X = .IntNKJH_AR(v).intJnum
                                                    If Sentaku(s).JCCdict.TryGetValue(X, dBIntARR) Then
                                                        For Each C As Integer In dBIntARR
                                                            If Class_Renamed(C).intSchool <> 0 AndAlso
                                                                (Class_Renamed(C).intSchool <> Class_Renamed(iCC).intSchool) = (L = 1) Then
                                                                tblINM(i).BolAR(55) = True : tblINM(i).RType = -1 : GoTo NextHour
                                                            End If
                                                        Next
                                                    End If
                                            End Select
                                        Next
                                    End If

                                    ' intRNoGakunenTime works the same way on non-empty strZoku1
                                    ' values, rejecting with 56.
                                    L = Room(RR).intRNoGakunenTime
                                    If L > 0 Then
                                        For v = 1 To .IntNumZero
                                            Select Case .IntNKJH_AR(v).intHOPT
                                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                                    If Class_Renamed(iCC).strZoku1 <> "" AndAlso
                                                        Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).strZoku1 <> "" AndAlso
                                                        (Class_Renamed(iCC).strZoku1 <> Class_Renamed(JUGYO(.IntNKJH_AR(v).intNum).CRLT(0).intC).strZoku1) = (L = 1) Then _
                                                        tblINM(i).RType = -1 : tblINM(i).BolAR(56) = True : GoTo NextHour
                                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                                    s = .IntNKJH_AR(v).intNum
                                                    X = .IntNKJH_AR(v).intJnum
                                                    If Sentaku(s).JCCdict.TryGetValue(X, dBIntARR) Then
                                                        For Each C As Integer In dBIntARR
                                                            If Class_Renamed(C).strZoku1 <> "" AndAlso
                                                                (Class_Renamed(C).strZoku1 <> Class_Renamed(iCC).strZoku1) = (L = 1) Then
                                                                tblINM(i).RType = -1 : tblINM(i).BolAR(56) = True : GoTo NextHour
                                                            End If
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
            End If
' Target of GoTo NextHour, used wherever a Continue For would only leave an inner loop rather than
' the loop over start hours.
NextHour:
        Next
    End Sub
End Module
