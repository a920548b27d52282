' These are day-rule scoring helpers for a timetable search. For a candidate day of a JUGYO or
' Sentaku entry, they scan the class grids InClass2020(CC).DDHH(day)(hour) and return 0 or a
' nonzero code (23, 36 or 37) that the caller compares. fLLPerDaysJ and fLLPerDaysS count, per
' day, the placed entries that already carry lesson LL, then judge the candidate day against that
' count, the free days and Lesson(LL).int2PDState. fLLDaysRun and fLLDaysRunAR check whether the
' same entry already sits on a day next to the candidate, and the two afternoon helpers hand over
' to the entry's own fLL2NoAfterNoon. In every grid slot, entries with intHOPT below 29 are read
' as JUGYO rows and the rest as Sentaku rows; a Sentaku CRLT row counts only where its jFlg holds
' "○" at position intJnum - 1. The tblNOKORI structure describes one unplaced entry and builds
' user-facing text from capacity checks and from the AnCountOf counters.
Option Strict Off
Option Explicit On

Imports IdeaAI2026.Define
Imports IdeaAI2026.prin
Imports IdeaAI2026.Define2
Imports System.Collections.Concurrent
Imports System.Runtime.CompilerServices

Partial Module AIgogo

    ''' <summary>
    ''' Judges day iD for occurrence jnum of JUGYO JNO in class CC. It first fills lsDayMIS(d) with
    ''' the number of slot entries on day d that already carry lesson LL, then applies the rules
    ''' below to return 0, 23 or 36; AddCnt is only read here.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Function fLLPerDaysJ(JNO As Integer, LL As Integer, CC As Integer, iD As Integer, iH As Integer, jnum As Integer, ByRef AddCnt As Integer) As Integer
        '授業が毎日の制約。

        Dim ret As Integer
        ' Days are indexed 1 to gintDay, so element 0 stays 0.
        Dim lsDayMIS(gintDay) As Integer

        ' A positive intNOCount exempts the lesson from this rule, whatever the grid holds.
        If Lesson(LL).intNOCount > 0 Then
            fLLPerDaysJ = 0
            Exit Function
        End If

        Dim iDD As Integer, iHH As Integer, ijlp As Integer, tmpJNO As Integer = 0, jLLL As Integer, jBak As Integer

        Dim blnShortDays As Boolean = JUGYO(JNO).AvailableDays.ContainsKey(jnum) AndAlso JUGYO(JNO).AvailableDays(jnum).Keys.Count < JUGYO(JNO).numMAX

        ' Each slot holds IntNumZero entries, read from IntNKJH_AR starting at index 1.
        For iDD = 1 To gintDay
            For iHH = 1 To gintHour
                If InClass2020(CC).DDHH(iDD)(iHH).IntNumZero > 0 Then

                    ' jBak is reset per slot, so one Sentaku is counted at most once in a slot
                    ' however many of its rows match, yet it can count again in another hour.
                    jBak = 0

                    For ijlp = 1 To InClass2020(CC).DDHH(iDD)(iHH).IntNumZero

                        ' A JUGYO row matches through its first CRLT row's lesson, and the
                        ' candidate's own JNO with the same jnum is skipped so it does not count
                        ' against itself.
                        If InClass2020(CC).DDHH(iDD)(iHH).IntNKJH_AR(ijlp).intHOPT < 29 Then

                            tmpJNO = InClass2020(CC).DDHH(iDD)(iHH).IntNKJH_AR(ijlp).intNum
                            If tmpJNO > 0 Then
                                If JUGYO(tmpJNO).CRLT(0).intL = LL Then
                                    If InClass2020(CC).DDHH(iDD)(iHH).IntNKJH_AR(ijlp).intJnum <> jnum OrElse tmpJNO <> JNO Then
                                        lsDayMIS(iDD) += 1
                                    End If
                                End If
                            End If
                        Else
                            ' Sentaku rows add to a JUGYO's day totals only while gintONAJIJS is
                            ' 0; a Sentaku counts when one of its CRLT rows is lesson LL and
                            ' flagged "○" for that entry's intJnum.
                            If gintONAJIJS = 0 Then
                                tmpJNO = InClass2020(CC).DDHH(iDD)(iHH).IntNKJH_AR(ijlp).intNum
                                For jLLL = 1 To Sentaku(tmpJNO).intCRLTMAX
                                    If tmpJNO <> jBak Then
                                        If Sentaku(tmpJNO).CRLT(jLLL).intL = LL _
                                        AndAlso Sentaku(tmpJNO).CRLT(jLLL).jFlg(InClass2020(CC).DDHH(iDD)(iHH).IntNKJH_AR(ijlp).intJnum - 1) = "○"c Then
                                            lsDayMIS(iDD) += 1
                                            jBak = tmpJNO
                                            Exit For
                                        End If
                                    End If
                                Next jLLL
                            End If
                        End If

                    Next ijlp

                End If

            Next iHH

        Next iDD

        Dim numDunded As Integer, numDefined As Integer

        ' numDunded counts days free of lesson LL. When int2PDEach is set, only the days listed in
        ' AvailableDays(jnum) count: available days 1, 3 and 5 with LL already on day 3 give 2.
        If Lesson(LL).int2PDEach > 0 Then
            numDunded = 0
            For iDD = 1 To gintDay
                If JUGYO(JNO).AvailableDays.ContainsKey(jnum) AndAlso JUGYO(JNO).AvailableDays(jnum).ContainsKey(iDD) AndAlso lsDayMIS(iDD) = 0 Then
                    numDunded = numDunded + 1
                End If
            Next iDD
        Else
            numDunded = 0
            For iDD = 1 To gintDay
                If lsDayMIS(iDD) = 0 Then
                    numDunded = numDunded + 1
                End If
            Next iDD
        End If

        ' With int2PDEach set, a day that already holds lesson LL returns 36 as long as at least
        ' one available day is still free of it.
        If Lesson(LL).int2PDEach > 0 AndAlso numDunded > 0 AndAlso lsDayMIS(iD) > 0 AndAlso (JUGYO(JNO).WK_Dnum(jnum) <> iD OrElse lsDayMIS(JUGYO(JNO).WK_Dnum(jnum)) <> 0) Then
            Return 36
        End If

        ' An empty day returns 0. A day with exactly one entry is tolerated when fewer than a
        ' quarter of all days are free: gintDay = 5 and numDunded = 1 gives 0.2. Otherwise
        ' int2PDState is the limit; with limit 3 and AddCnt 0, a count of 3 or more gives 36, 2
        ' gives 23, and 1 falls through to 0.
        If lsDayMIS(iD) = 0 Then
            ret = 0
        ElseIf numDunded / gintDay < 0.25 AndAlso lsDayMIS(iD) = 1 Then
            ret = 0
        Else
            Dim int2DayMISmin As Integer

            int2DayMISmin = Lesson(LL).int2PDState

            ' AddCnt shifts the test by entries about to be added. Above zero, the count plus
            ' AddCnt must exceed the limit; otherwise the count alone must reach it. A limit of 1
            ' or less never yields 36 here.
            If int2DayMISmin > 1 AndAlso ((AddCnt > 0 AndAlso lsDayMIS(iD) + AddCnt > int2DayMISmin) OrElse (AddCnt <= 0 AndAlso lsDayMIS(iD) >= int2DayMISmin)) Then
                ret = 36
            ElseIf lsDayMIS(iD) = int2DayMISmin - 1 + AddCnt Then
                ret = 23
            End If
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Gives the same day judgement for occurrence jnum of Sentaku SNo. Here JUGYO rows count
    ''' toward lesson LL only while gintONAJIJS is 0, Sentaku rows always count, and the candidate's
    ''' own SNo with the same jnum is skipped. There is no intNOCount exemption, and the free-day
    ''' filter reads Sentaku(SNo).AvailableDays.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Function fLLPerDaysS(SNo As Integer, LL As Integer, CC As Integer, iD As Integer, iH As Integer, jnum As Integer, ByRef AddCnt As Integer) As Integer
        '授業が毎日の制約。

        Dim ret As Integer
        Dim lsDayMIS(gintDay) As Integer

        Dim iDD As Integer, iHH As Integer, ijlp As Integer, jLLL As Integer, tmpSNo As Integer = 0, jBak As Integer

        For iDD = 1 To gintDay
            For iHH = 1 To gintHour

                If InClass2020(CC).DDHH(iDD)(iHH).IntNumZero > 0 Then

                    jBak = 0
                    For ijlp = 1 To InClass2020(CC).DDHH(iDD)(iHH).IntNumZero

                        If InClass2020(CC).DDHH(iDD)(iHH).IntNKJH_AR(ijlp).intHOPT < 29 Then

                            If gintONAJIJS = 0 Then
                                If JUGYO(InClass2020(CC).DDHH(iDD)(iHH).IntNKJH_AR(ijlp).intNum).CRLT(0).intL = LL Then
                                    lsDayMIS(iDD) += 1
                                End If
                            End If
                        Else
                            For jLLL = 1 To Sentaku(InClass2020(CC).DDHH(iDD)(iHH).IntNKJH_AR(ijlp).intNum).intCRLTMAX
                                tmpSNo = InClass2020(CC).DDHH(iDD)(iHH).IntNKJH_AR(ijlp).intNum
                                ' jBak stops a second matching CRLT row of the same Sentaku in
                                ' this slot from adding another count.
                                If tmpSNo <> jBak Then
                                    If Sentaku(tmpSNo).CRLT(jLLL).intL = LL Then
                                        If InClass2020(CC).DDHH(iDD)(iHH).IntNKJH_AR(ijlp).intJnum <> jnum OrElse tmpSNo <> SNo Then
                                            If Sentaku(tmpSNo).CRLT(jLLL).jFlg(InClass2020(CC).DDHH(iDD)(iHH).IntNKJH_AR(ijlp).intJnum - 1) = "○"c Then
                                                lsDayMIS(iDD) += 1
                                                jBak = tmpSNo
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Next jLLL
                        End If

                    Next ijlp
                End If

            Next iHH

        Next iDD

        Dim numDunded As Integer, numDefined As Integer = 0

        If Lesson(LL).int2PDEach > 0 Then
            numDunded = 0
            For iDD = 1 To gintDay
                If Sentaku(SNo).AvailableDays.ContainsKey(jnum) AndAlso Sentaku(SNo).AvailableDays(jnum).ContainsKey(iDD) Then
                    If lsDayMIS(iDD) = 0 Then
                        numDunded = numDunded + 1
                    Else
                        numDefined = numDefined + 1
                    End If
                End If
            Next iDD
        Else
            numDunded = 0
            For iDD = 1 To gintDay
                If lsDayMIS(iDD) = 0 Then
                    numDunded = numDunded + 1
                Else
                    numDefined = numDefined + 1
                End If
            Next iDD
        End If

        ' As in fLLPerDaysJ, with int2PDEach set an occupied iD returns 36 while any available day
        ' of this occurrence is still free of lesson LL.
        If Lesson(LL).int2PDEach > 0 AndAlso numDunded > 0 AndAlso lsDayMIS(iD) > 0 AndAlso (Sentaku(SNo).WK_Dnum(jnum) <> iD OrElse lsDayMIS(Sentaku(SNo).WK_Dnum(jnum)) <> 0) Then
            Return 36
        End If

        ' The remaining rules match fLLPerDaysJ: first the single-entry tolerance when free days
        ' are under a quarter of gintDay, then the int2PDState limit with AddCnt.
        If lsDayMIS(iD) = 0 Then
            ret = 0
        ElseIf numDunded / gintDay < 0.25 AndAlso lsDayMIS(iD) = 1 Then
            ret = 0
        Else
            Dim int2DayMISmin As Integer

            int2DayMISmin = Lesson(LL).int2PDState

            If int2DayMISmin > 1 AndAlso ((AddCnt > 0 AndAlso lsDayMIS(iD) + AddCnt > int2DayMISmin) OrElse (AddCnt <= 0 AndAlso lsDayMIS(iD) >= int2DayMISmin)) Then
                ret = 36
            ElseIf lsDayMIS(iD) = int2DayMISmin - 1 + AddCnt Then
                ret = 23
            End If
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Checks whether entry intN, a JUGYO when intSJ is 1 and a Sentaku when intSJ is 2, already
    ''' sits on a day next to iD in any class of CCAR for the lessons in LLAR. It returns 37 at the
    ''' first class with such an entry on a scanned neighbour day, and 0 when no class has one.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Function fLLDaysRunAR(LLAR() As Integer, CCAR() As Integer, iD As Integer, jnum As Integer, intN As Integer, intSJ As Integer, nummax As Integer) As Integer
        '授業が並んで続かない制約。
        Dim lsDay(gintDay) As Integer

        ' Day 0 is not a real day, so nothing is checked.
        If iD = 0 Then
            Return 0
        End If

        ' The rule applies only if some lesson in LLAR carries the flag: int2DayOBI or membership
        ' in OBISYUSSEKI while OBIGAS is set, and int2DayWKEND otherwise. Any positive gintOBIFLG
        ' turns it off.
        If Array.TrueForAll(LLAR, Function(LL As Integer) If(OBIGAS, (Lesson(LL).int2DayOBI = 0 And Array.IndexOf(OBISYUSSEKI, LL) < 0), Lesson(LL).int2DayWKEND = 0)) _
                OrElse gintOBIFLG > 0 Then Return 0

        Dim iHH As Integer, ijlp As Integer, jLLL As Integer, tmpSNo As Integer = 0, tmpiD As Integer
        Dim blnHit As Boolean

        ' saki holds the neighbour days to scan. The week wraps, so day 1 also checks gintDay and
        ' gintDay also checks day 1; with gintDay 5, iD 3 scans days 4 and 2. When every lesson
        ' has int2DayWKEND set, the wrap is dropped, and a middle day whose gstrDay label equals
        ' the first or last day's label checks only the day after or the day before it.
        Dim saki(1) As Short

        If iD = 1 Then
            saki(0) = iD + 1
            If Array.TrueForAll(LLAR, Function(LL As Integer) gintLesson >= LL AndAlso Lesson(LL).int2DayWKEND > 0) Then
                ReDim Preserve saki(0)
            Else
                saki(1) = gintDay
            End If
        ElseIf iD > 1 AndAlso iD < gintDay Then
            If Array.TrueForAll(LLAR, Function(LL As Integer) Lesson.Length > LL AndAlso Lesson(LL).int2DayWKEND > 0) Then
                If gstrDay(iD) = gstrDay(1) Then
                    saki(0) = iD + 1
                    ReDim Preserve saki(0)
                ElseIf gstrDay(iD) = gstrDay(gintDay) Then
                    saki(0) = iD - 1
                    ReDim Preserve saki(0)
                Else
                    saki(0) = iD + 1
                    saki(1) = iD - 1
                End If
            Else
                saki(0) = iD + 1
                saki(1) = iD - 1
            End If
        ElseIf iD = gintDay Then
            saki(0) = iD - 1
            If Array.TrueForAll(LLAR, Function(LL As Integer) Lesson.Length > LL AndAlso (Lesson(LL).int2DayWKEND > 0)) Then
                ReDim Preserve saki(0)
            Else
                saki(1) = 1
            End If
        End If

        ' A class whose scanned neighbour days all stay at zero lets the loop move on to the next
        ' class; any hit ends the call.
        For Each CC As Integer In CCAR

            For Each tmpiD In saki

                For iHH = 1 To gintHour
                    If InClass2020(CC).DDHH(tmpiD)(iHH).IntNumZero > 0 Then
                        For ijlp = 1 To InClass2020(CC).DDHH(tmpiD)(iHH).IntNumZero
                            ' A JUGYO row counts when intSJ is 1, its intNum is intN, some LLAR
                            ' lesson carries the flag, and its jnum differs from the candidate's.
                            ' Exit For leaves this slot after one hit and moves to the next hour.
                            If InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intHOPT < 29 Then

                                If intSJ = 1 AndAlso InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intNum = intN _
                                        AndAlso Array.Exists(LLAR, Function(LL As Integer) If(OBIGAS, (Lesson(LL).int2DayOBI > 0 OrElse Array.IndexOf(OBISYUSSEKI, LL) >= 0), Lesson(LL).int2DayWKEND > 0)) _
                                        AndAlso Not (InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intJnum = jnum AndAlso InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intNum = intN AndAlso intSJ = 1) Then
                                    lsDay(tmpiD) += 1
                                    Exit For
                                End If
                            Else
                                tmpSNo = InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intNum
                                If intN = tmpSNo Then
                                    blnHit = False
                                    For jLLL = 1 To Sentaku(tmpSNo).intCRLTMAX

                                        ' A Sentaku entry counts only when intSJ = 2, it has a
                                        ' different jnum, its CRLT row is one of LLAR and its jFlg
                                        ' entry is "○". blnHit stops the slot scan after one hit.
                                        If intSJ = 2 AndAlso Not (intSJ = 2 AndAlso tmpSNo = intN AndAlso jnum = InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intJnum) _
                                                AndAlso Array.Exists(LLAR, Function(LL As Integer) If(OBIGAS, ((Lesson(LL).int2DayOBI > 0 Or Array.IndexOf(OBISYUSSEKI, LL) >= 0) AndAlso Sentaku(tmpSNo).CRLT(jLLL).intL = LL), Sentaku(tmpSNo).CRLT(jLLL).intL = LL)) _
                                                AndAlso Sentaku(tmpSNo).CRLT(jLLL).jFlg(InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intJnum - 1) = "○"c _
                                                AndAlso Not (InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intJnum = jnum AndAlso tmpSNo = intN AndAlso intSJ = 2) Then
                                            lsDay(tmpiD) += 1
                                            blnHit = True
                                            Exit For
                                        End If
                                    Next jLLL
                                    If blnHit Then Exit For
                                End If
                            End If
                        Next ijlp
                    End If
                Next iHH

                lsDay(0) += lsDay(tmpiD) '1週間の総数を格納
            Next tmpiD

            ' With more than one day, saki never holds iD, so lsDay(iD) stays 0 and the Select
            ' decides. A neighbour left out of saki keeps 0 and so never blocks; both neighbours,
            ' wrapped at the week ends, must be empty to pass this class.
            If lsDay(iD) = 0 Then
                Select Case iD
                    Case 1
                        If lsDay(gintDay) = 0 AndAlso lsDay(2) = 0 Then
                            Continue For
                        End If
                    Case gintDay
                        If lsDay(gintDay - 1) = 0 AndAlso lsDay(1) = 0 Then
                            Continue For
                        End If
                    Case Else
                        If lsDay(iD - 1) = 0 AndAlso lsDay(iD + 1) = 0 Then
                            Continue For
                        End If
                End Select
                Return 37
            End If

            Return 37

        Next CC

        Return 0

    End Function

    ''' <summary>
    ''' Single-lesson, single-class form of fLLDaysRunAR. The rule applies only when
    ''' Lesson(LL).int2DayRun is 1, and the same neighbour days are chosen from int2DayWKEND and
    ''' gstrDay. It returns 37 when entry intN already sits on a scanned neighbour day, and 0
    ''' otherwise.
    ''' </summary>
    Function fLLDaysRun(LL As Integer, CC As Integer, iD As Integer, jnum As Integer, intN As Integer, intSJ As Integer) As Integer
        '授業が並んで続かない制約。
        Dim lsDay(gintDay) As Integer

        If iD = 0 Then
            Return 0
        End If

        If Lesson(LL).int2DayRun <> 1 OrElse gintOBIFLG > 0 Then Return 0

        Dim iHH As Integer, ijlp As Integer, tmpSNo As Integer = 0, tmpiD As Integer

        Dim saki(1) As Short

        If iD = 1 Then
            saki(0) = iD + 1
            If Lesson.Length > LL AndAlso Lesson(LL).int2DayWKEND > 0 Then
                ReDim Preserve saki(0)
            Else
                saki(1) = gintDay
            End If
        ElseIf iD > 1 AndAlso iD < gintDay Then
            If Lesson.Length > LL AndAlso Lesson(LL).int2DayWKEND > 0 Then
                If gstrDay(iD) = gstrDay(1) Then
                    saki(0) = iD + 1
                    ReDim Preserve saki(0)
                ElseIf gstrDay(iD) = gstrDay(gintDay) Then
                    saki(0) = iD - 1
                    ReDim Preserve saki(0)
                Else
                    saki(0) = iD + 1
                    saki(1) = iD - 1
                End If
            Else
                saki(0) = iD + 1
                saki(1) = iD - 1
            End If
        ElseIf iD = gintDay Then
            saki(0) = iD - 1
            If Lesson.Length > LL AndAlso Lesson(LL).int2DayWKEND > 0 Then
                ReDim Preserve saki(0)
            Else
                saki(1) = 1
            End If
        End If

        For Each tmpiD In saki

            For iHH = 1 To gintHour
                If InClass2020(CC).DDHH(tmpiD)(iHH).IntNumZero > 0 Then
                    For ijlp = 1 To InClass2020(CC).DDHH(tmpiD)(iHH).IntNumZero
                        If InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intHOPT < 29 Then

                            ' A JUGYO row matches by number, by intSJ being 1 and by its first
                            ' CRLT lesson being LL, skipping the candidate's own jnum.
                            If InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intNum = intN AndAlso intSJ = 1 AndAlso JUGYO(InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intNum).CRLT(0).intL = LL _
                                    AndAlso Not (InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intJnum = jnum AndAlso InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intNum = intN AndAlso intSJ = 1) Then
                                lsDay(tmpiD) += 1
                                Exit For
                            End If
                        Else
                            ' A Sentaku row matches when intSJ is 2 and the KLLdict list for the
                            ' row's intKnum contains LL; this branch does not compare jnum.
                            tmpSNo = InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intNum
                            If tmpSNo = intN AndAlso intSJ = 2 AndAlso Array.Exists(Sentaku(tmpSNo).KLLdict(InClass2020(CC).DDHH(tmpiD)(iHH).IntNKJH_AR(ijlp).intKnum), Function(LLL As Integer) LLL = LL) Then
                                lsDay(tmpiD) += 1
                                Exit For
                            End If
                        End If
                    Next ijlp
                End If
            Next iHH

            lsDay(0) += lsDay(tmpiD) '1週間の総数を格納
        Next tmpiD

        ' Ends the same way as fLLDaysRunAR: 0 when both neighbour days of iD, wrapping at the
        ' week ends, are empty, and 37 otherwise.
        If lsDay(iD) = 0 Then
            Select Case iD
                Case 1
                    If lsDay(gintDay) = 0 AndAlso lsDay(2) = 0 Then
                        Return 0
                    End If
                Case gintDay
                    If lsDay(gintDay - 1) = 0 AndAlso lsDay(1) = 0 Then
                        Return 0
                    End If
                Case Else
                    If lsDay(iD - 1) = 0 AndAlso lsDay(iD + 1) = 0 Then
                        Return 0
                    End If
            End Select
            Return 37
        End If

        Return 37

    End Function

    ''' <summary>
    ''' Hands the decision to the JUGYO's own fLL2NoAfterNoon for occurrence jnum; LL does not
    ''' affect the result.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Function fLL2NoAfterNoonJ(JJtarget As Integer, LL As Integer, jnum As Integer) As Integer
        Return JUGYO(JJtarget).fLL2NoAfterNoon(jnum)
    End Function

    ''' <summary>
    ''' Returns 0 unless some lesson in LLAr fails CHECKBOLLA and gintHiruyasumi lies from 1 to
    ''' gintHour, and also returns 0 when gintOBIFLG is positive; otherwise the Sentaku's own
    ''' fLL2NoAfterNoon decides. For example, gintHiruyasumi = 0 always gives 0.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Function fLL2NoAfterNoonS(SStarget As Integer, LLAr() As Integer, jnum As Integer) As Integer

        If Not (Not Array.TrueForAll(LLAr, AddressOf CHECKBOLLA) AndAlso gintHiruyasumi > 0) OrElse gintHiruyasumi > gintHour Then Return 0
        If gintOBIFLG > 0 Then Return 0
        Return Sentaku(SStarget).fLL2NoAfterNoon(jnum)

    End Function

    Partial Public Structure tblNOKORI
        ''' <summary>
        ''' Describes one entry left unplaced. Ktype 0 points intNum at JUGYO and any other value at
        ''' Sentaku, intJnum keys its AvailableDays, and intC, intR, intL and intT index the class,
        ''' room, lesson and teacher tables used in the messages.
        ''' </summary>
        Public Ktype As Integer 'J=0 S=1
        Public intNum As Integer
        Public intKnum As Integer
        Public intJnum As Integer '有時間数
        Public intLEN As Integer '連続数
        Public intJ As Integer
        Public intC As Integer 'Class
        Public intR As Integer 'Room
        Public intL As Integer 'Lesson
        Public intT As Integer 'Teach
        Public intTesu As Integer

        ''' <summary>
        ''' All fields are Integers, so the unboxed MemberwiseClone result is a fully independent
        ''' copy.
        ''' </summary>
        Public Function Clones() As tblNOKORI
            Return CType(MemberwiseClone(), tblNOKORI)
        End Function


        Public Function GetContradictionString(ByRef tiptext As String, TPKind As Integer) As String
            Dim ret As String = ""

            Dim TPSAME As Boolean = False

            tiptext = ""

            Select Case Ktype
                Case 0
                    ' The credit message needs the occurrence to have fewer available days than
                    ' numMAX while gintONAJI is set; for a JUGYO, its lesson's int2PDay must also
                    ' be 0.
                    If JUGYO(intNum).AvailableDays(intJnum) IsNot Nothing Then

                        If JUGYO(intNum).AvailableDays(intJnum).Count < JUGYO(intNum).numMAX Then
                            If gintONAJI > 0 AndAlso Lesson(JUGYO(intNum).CRLT(0).intL).int2PDay = 0 Then
                                ret = "この授業の単位数が多すぎる可能性があります。"
                                tiptext = ret & vbCrLf
                            End If
                        End If
                    End If

                Case 1
                    If Sentaku(intNum).AvailableDays(intJnum) IsNot Nothing Then

                        If Sentaku(intNum).AvailableDays(intJnum).Count < Sentaku(intNum).numMAX Then
                            If gintONAJI > 0 Then
                                ret = "この授業の単位数が多すぎる可能性があります。"
                                tiptext = ret & vbCrLf
                            End If
                        End If
                    End If

            End Select


            ' A run length intLEN above the hours in one day adds the run-length message.
            If intLEN > gintHour Then
                If ret = "" OrElse TPKind >= 3 Then
                    If ret <> "" Then TPSAME = True
                    ret = "この授業の連続数が、基本設定の一日の時間数を超えています。"
                End If
                tiptext &= "この授業の連続数が、基本設定の一日の時間数を超えています。" & vbCrLf
            End If


            Dim iMI As Integer
            Dim ijlpstart As Integer = 0
            Dim ijlpend As Integer = 0
            Dim intNS As Integer = 0


            If fCJcheck(intC, iMI, ijlpstart, ijlpend, intNS) > 0 Then
                If ret = "" OrElse TPKind >= 4 Then
                    If ret <> "" Then TPSAME = True
                    ret = "このクラスに設定されている授業数が多すぎます。"
                End If
                tiptext &= "このクラスに設定されている授業数が多すぎます。" & vbCrLf
            End If

            ' iMI, ijlpstart, ijlpend and intNS are reset to 0 before each later capacity check,
            ' so the room and teacher checks start from the same values as the class check.
            iMI = 0
            ijlpstart = 0
            ijlpend = 0
            intNS = 0
            If fRJcheck(intR, iMI, ijlpstart, ijlpend, intNS) > 0 Then
                If ret = "" OrElse TPKind >= 5 Then
                    If ret <> "" Then TPSAME = True
                    ret = "この教室に設定されている授業数が多すぎます。"
                End If
                tiptext &= "この教室に設定されている授業数が多すぎます。" & vbCrLf
            End If

            iMI = 0
            ijlpstart = 0
            ijlpend = 0
            intNS = 0

            Dim ikX As Integer = 0
            ' The teacher message is added only when fTJcheck is positive and ikX is not 1 after
            ' the call.
            If fTJcheck(intT, iMI, ijlpstart, ijlpend, intNS, ikX) > 0 AndAlso ikX <> 1 Then
                If ret = "" OrElse TPKind >= 7 Then
                    If ret <> "" Then TPSAME = True
                    ret = "この先生に設定されている授業数が多すぎます。"
                End If
                tiptext &= "この先生に設定されている授業数が多すぎます。" & vbCrLf
            End If

            ' With no finding, the fixed no-contradiction text is returned and tiptext stays
            ' empty.
            If ret = "" Then
                Return "論理矛盾を検出できませんでした。"
            Else
                If TPSAME = True Then
                    ret &= "　..."
                End If
                Return ret
            End If
        End Function

        ''' <summary>
        ''' Lists the entry itself, its class, room, lesson and teacher when their counter in the
        ''' matching AnCountOf dictionary is above half of AnIntOptLearns, each as
        ''' name(count回/total周回中). The division is floating, so with AnIntOptLearns 9 a count of 5
        ''' is listed (5 &gt; 4.5), while with 10 it needs 6. A missing key leaves ndlmax at 0, so
        ''' that item is skipped.
        ''' </summary>
        Function GetDifficultString() As String
            Dim ret As String = ""

            Dim strName As String
            Dim ndlmax As Integer

            If Ktype = 0 Then
                If AnCountOfJUGYO.ContainsKey(intNum) Then ndlmax = AnCountOfJUGYO(intNum)
                strName = JUGYO(intNum).strName
            Else
                If AnCountOfSentaku.ContainsKey(intNum) Then ndlmax = AnCountOfSentaku(intNum)
                strName = Sentaku(intNum).strName
            End If
            If ndlmax > AnIntOptLearns / 2 Then ret &= strName & "(" & ndlmax & "回/" & AnIntOptLearns & "周回中)　　"

            ndlmax = 0
            If AnCountOfClass.ContainsKey(intC) Then
                ndlmax = AnCountOfClass(intC)
                strName = Class_Renamed(intC).strName
            End If
            If ndlmax > AnIntOptLearns / 2 Then ret &= strName & "(" & ndlmax & "回/" & AnIntOptLearns & "周回中)　　"

            ndlmax = 0
            If AnCountOfRoom.ContainsKey(intR) Then
                ndlmax = AnCountOfRoom(intR)
                strName = Room(intR).strName
            End If
            If ndlmax > AnIntOptLearns / 2 Then ret &= strName & "(" & ndlmax & "回/" & AnIntOptLearns & "周回中)　　"

            ndlmax = 0
            If AnCountOfLesson.ContainsKey(intL) Then
                ndlmax = AnCountOfLesson(intL)
                strName = Lesson(intL).strName
            End If
            If ndlmax > AnIntOptLearns / 2 Then ret &= strName & "(" & ndlmax & "回/" & AnIntOptLearns & "周回中)　　"

            ndlmax = 0
            If AnCountOfTeach.ContainsKey(intT) Then
                ndlmax = AnCountOfTeach(intT)
                strName = Teach(intT).strName
            End If
            If ndlmax > AnIntOptLearns / 2 Then ret &= strName & "(" & ndlmax & "回/" & AnIntOptLearns & "周回中)　　"

            ndlmax = 0

            Return ret

        End Function

    End Structure

End Module
