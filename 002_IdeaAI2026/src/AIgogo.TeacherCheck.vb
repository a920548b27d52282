' Decides whether teacher TT may take hour iH on day iD and returns 0 when allowed or a numeric
' code otherwise. Mask checks and the teacher's own slot option exit at once with 52, 53, 54, 51
' or 10. The later checks run in order, and each may overwrite the code: 22 for an occupied slot,
' 32 (immediate exit) for exceeding the daily lesson maximum, 33 for too long a run of consecutive
' lessons, and 35 when too few free periods, or no free morning period, would remain. Every scan
' reads the shared timetable InTeach2020 and resolves each occupied slot to a Lesson entry through
' JUGYO or Sentaku, counting only lessons whose intNOCount is 0 toward load and runs. TT, iD and
' iH are ByRef but are never reassigned here.
Partial Module AIgogo
    Function fChkTeacher(ByRef TT As Integer, ByRef iD As Integer, ByRef iH As Integer) As Integer
        Dim i As Integer, j As Integer, m As Integer, s As Integer
        Dim Nyuyoku(100) As Integer
        Dim intBAN(100) As Integer
        Dim Chk As Integer
        Dim EndHi As Integer
        Dim EndNych As Integer
        Dim intTeachOPT As Integer
        Dim intRenMAX As Integer
        Dim intRenBreak As Integer
        Dim iIH As Integer
        Dim kihonCount As Integer
        Dim kchk As Integer
        Dim IF2_Knum As Integer

        ' When both the global and the teacher mask are set, the teacher is rejected with 52
        ' before any slot is examined.
        If gintTeachMASK > 0 And Teach(TT).optMASK > 0 Then
            fChkTeacher = 52
            GoTo Exit_Function
        End If

        'Mask
        If InTeach2020(TT).DDHH(iD)(iH).IntNumZero > 0 Then
            ' For an occupied slot, the first entry's intNum, intHOPT and intJnum go to the
            ' class-mask helper and then the lesson-mask helper; a result of 1 rejects with 53 or
            ' 54 respectively.
            If fintMSKCls(InTeach2020(TT).DDHH(iD)(iH).IntNKJH_AR(1).intNum, InTeach2020(TT).DDHH(iD)(iH).IntNKJH_AR(1).intHOPT, InTeach2020(TT).DDHH(iD)(iH).IntNKJH_AR(1).intJnum) = 1 Then
                fChkTeacher = 53
                GoTo Exit_Function
            End If
            If fintMSKLsn(InTeach2020(TT).DDHH(iD)(iH).IntNKJH_AR(1).intNum, InTeach2020(TT).DDHH(iD)(iH).IntNKJH_AR(1).intHOPT, InTeach2020(TT).DDHH(iD)(iH).IntNKJH_AR(1).intJnum) = 1 Then
                fChkTeacher = 54
                GoTo Exit_Function
            End If
        End If

        ' Every earlier non-zero result has already exited, so checking starts from 0 here.
        fChkTeacher = 0

        ' The per-slot global mask applies only when its switch gintMASK.iNM(0,0) is positive and
        ' both iD and iH are above zero.
        If gintMASK.iNM(0, 0) > 0 And gintMASK.iNM(iD, iH) > 0 And iD > 0 And iH > 0 Then
            fChkTeacher = 51
            GoTo Exit_Function
        End If

        If fChkTeacher > 0 Then GoTo Exit_Function

        ' kihonCount is the number of hours the candidate occupies; it is fixed at 1, so each
        ' range iH to iH + kihonCount - 1 below is just iH.
        kihonCount = 1
        iIH = iH

        ' A teacher option value above 89 for the slot blocks it with code 10; the free-period
        ' count further down treats values below 89 as available.
        If Teach(TT).iOPT.iNM(iD, iIH) > 89 Then
            fChkTeacher = 10
            GoTo Exit_Function
        End If

        ' An occupied slot gives 22 without exiting, so later checks still run and may replace it
        ' with 32, 33 or 35.
        If InTeach2020(TT).DDHH(iD)(iIH).IntNumZero >= 1 Then
            fChkTeacher = 22
        End If

        ' The daily maximum is the teacher's optMAX, falling back to gintOPTMAX when that is zero
        ' or negative; if both are non-positive, the check is skipped.
        intTeachOPT = Teach(TT).optMAX
        If intTeachOPT <= 0 Then intTeachOPT = gintOPTMAX

        ' Teachers whose strZoku5 equals the literal in this condition are exempt from the daily
        ' maximum.
        If Teach(TT).strZoku5 <> "非常勤" And intTeachOPT > 0 Then
            Chk = 0
            ' This counts the other lessons on day iD that count toward load (intNOCount = 0); the
            ' candidate hour is left out here and added as kihonCount.
            For i = 1 To gintHour
                If InTeach2020(TT).DDHH(iD)(i).IntNumZero > 0 And Not (i >= iH And i <= iH + kihonCount - 1) Then
                    ' The slot resolves to a Lesson index j. An intHOPT below 29 takes the lesson
                    ' from JUGYO(intNum).CRLT(0); otherwise intNum indexes a Sentaku group, and
                    ' the CRLT entry whose teacher is TT supplies it. The same lookup repeats in
                    ' every scan below.
                    If InTeach2020(TT).DDHH(iD)(i).IntNKJH_AR(1).intHOPT < 29 Then
                        j = JUGYO(InTeach2020(TT).DDHH(iD)(i).IntNKJH_AR(1).intNum).CRLT(0).intL
                    Else
                        m = InTeach2020(TT).DDHH(iD)(i).IntNKJH_AR(1).intNum
                        For s = 1 To Sentaku(m).intCRLTMAX
                            If Sentaku(m).CRLT(s).intT = TT Then
                                j = Sentaku(m).CRLT(s).intL
                                Exit For
                            End If
                        Next s
                    End If

                    If Lesson(j).intNOCount = 0 Then
                        Chk = Chk + 1
                    End If
                ElseIf InTeach2020(TT).DDHH(iD)(i).IntNumZero > 0 And (i >= iH And i <= iH + kihonCount - 1) Then
                    i = i
                End If
            Next i

            ' Example: with a maximum of 4 and three counted lessons already on the day, 3 + 1 = 4
            ' is allowed; with four lessons the total is 5, which exits with 32.
            If Chk + kihonCount > intTeachOPT Then
                Select Case fChkTeacher
                    Case 0, 20, 22, 24, 27, 62, 63
                        fChkTeacher = 32
                        GoTo Exit_Function
                End Select
                i = i
            End If
        End If

        ' The run limit is the teacher's optRENs if positive, else gintOPTREN. intRenBreak is
        ' non-zero only when both break settings are set, and zero means the lunch break at
        ' gintHiruyasumi ends a run.
        If Teach(TT).optRENs > 0 Then
            intRenMAX = Teach(TT).optRENs
        Else
            intRenMAX = gintOPTREN
        End If

        intRenBreak = gintOPTRENBRK * Teach(TT).optRENBRK

        ' The run check applies only when the teacher's optRENZOK is 0; gintOBIFLG chooses between
        ' a single-day scan and a scan that wraps across days.
        If Teach(TT).optRENZOK = 0 And intRenMAX > 0 Then

            If gintOBIFLG <= 0 Then

                ' The single-day scan walks back from iH and forward from iH + kihonCount,
                ' counting adjacent counted lessons. It stops at the first empty slot, at a lesson
                ' whose intNOCount is not 0, or at the lunch boundary.
                Chk = 0
                EndHi = iH
                EndNych = iH + kihonCount - 1
                If iH > 1 Then
                    For i = iH To 1 Step -1
                        ' Walking back from an iH after lunch, the hour numbered gintHiruyasumi is
                        ' not counted when lunch breaks runs.
                        If i <> iH And i = gintHiruyasumi And intRenBreak = 0 Then Exit For
                        ' The candidate hour is always examined and adds kihonCount rather than 1
                        ' when its resolved lesson counts.
                        If InTeach2020(TT).DDHH(iD)(i).IntNumZero > 0 Or i = iH Then
                            If InTeach2020(TT).DDHH(iD)(i).IntNKJH_AR(1).intHOPT < 29 Then
                                j = JUGYO(InTeach2020(TT).DDHH(iD)(i).IntNKJH_AR(1).intNum).CRLT(0).intL
                            Else
                                m = InTeach2020(TT).DDHH(iD)(i).IntNKJH_AR(1).intNum
                                For s = 1 To Sentaku(m).intCRLTMAX
                                    If Sentaku(m).CRLT(s).intT = TT Then
                                        j = Sentaku(m).CRLT(s).intL
                                        Exit For
                                    End If
                                Next s
                            End If
                            If Lesson(j).intNOCount = 0 Then
                                If i = iH Then
                                    Chk = Chk + kihonCount
                                Else
                                    Chk = Chk + 1
                                End If
                            Else
                                Exit For
                            End If
                        Else
                            Exit For
                        End If
                        EndHi = i
                    Next i
                End If
                ' For iH = 1 the backward loop is skipped, so the candidate hour is counted here.
                If iH = 1 And Chk = 0 Then Chk = 1

                If iH + kihonCount <= gintHour Then
                    For i = iH + kihonCount To gintHour
                        ' Walking forward, the first hour after lunch ends the run when lunch
                        ' breaks runs.
                        If i <> iH And i = gintHiruyasumi + 1 And intRenBreak = 0 Then Exit For
                        If InTeach2020(TT).DDHH(iD)(i).IntNumZero > 0 Then
                            If InTeach2020(TT).DDHH(iD)(i).IntNKJH_AR(1).intHOPT < 29 Then
                                j = JUGYO(InTeach2020(TT).DDHH(iD)(i).IntNKJH_AR(1).intNum).CRLT(0).intL
                            Else
                                m = InTeach2020(TT).DDHH(iD)(i).IntNKJH_AR(1).intNum
                                For s = 1 To Sentaku(m).intCRLTMAX
                                    If Sentaku(m).CRLT(s).intT = TT Then
                                        j = Sentaku(m).CRLT(s).intL
                                        Exit For
                                    End If
                                Next s
                            End If
                            If Lesson(j).intNOCount = 0 Then
                                Chk = Chk + 1
                            Else
                                Exit For
                            End If
                        Else
                            Exit For
                        End If
                        EndNych = i
                    Next i
                End If

                ' Example: limit 3, counted lessons at hours 1, 2 and 4, candidate at 3 counting.
                ' The backward walk gives Chk 3 and hour 4 makes it 4 > 3, so the code is 33. It
                ' is set without exiting, so the free-period check still runs.
                If Chk > intRenMAX And intRenMAX > 0 Then
                    fChkTeacher = 33
                End If
            Else

                ' The wrapping scan treats the week as one strip: hour gintHour of a day is
                ' followed by hour 1 of the next day, and the last day by day 1. Chk starts with
                ' the candidate's kihonCount.
                Chk = kihonCount
                EndHi = iH + kihonCount - 1
                EndNych = iD

                ' Each direction visits at most intRenMAX - kihonCount + 1 slots, one more than
                ' the limit allows, which is enough to detect an excess.
                For i = 1 To intRenMAX - kihonCount + 1
                    EndHi = EndHi + 1
                    If EndHi > gintHour Then
                        EndHi = 1
                        EndNych = EndNych + 1
                        If EndNych > gintDay Then
                            EndNych = 1
                        End If
                    End If

                    ' The jump to Street6 tests the first stepped slot. Street5 steps again past
                    ' any slot whose gintKihon value is 0, 17 or 57, so those slots neither end
                    ' the run nor use up an iteration.
                    GoTo Street6
Street5:
                    EndHi = EndHi + 1
                    If EndHi > gintHour Then
                        EndHi = 1
                        EndNych = EndNych + 1
                        If EndNych > gintDay Then
                            EndNych = 1
                        End If
                    End If
Street6:
                    If gintKihon.iNM(EndNych, EndHi) = 0 Or gintKihon.iNM(EndNych, EndHi) = 17 Or gintKihon.iNM(EndNych, EndHi) = 57 Then
                        GoTo Street5
                    End If
                    ' Reaching the candidate slot, which here can only happen after wrapping round
                    ' the week, adds kihonCount instead of 1.
                    If InTeach2020(TT).DDHH(EndNych)(EndHi).IntNumZero > 0 Or (EndHi = iH And EndNych = iD) Then
                        If InTeach2020(TT).DDHH(EndNych)(EndHi).IntNKJH_AR(1).intHOPT < 29 Then
                            j = JUGYO(InTeach2020(TT).DDHH(EndNych)(EndHi).IntNKJH_AR(1).intNum).CRLT(0).intL
                        Else
                            m = InTeach2020(TT).DDHH(EndNych)(EndHi).IntNKJH_AR(1).intNum
                            For s = 1 To Sentaku(m).intCRLTMAX
                                If Sentaku(m).CRLT(s).intT = TT Then
                                    j = Sentaku(m).CRLT(s).intL
                                    Exit For
                                End If
                            Next s
                        End If

                        If Lesson(j).intNOCount = 0 Then
                            If fChkTeacher = 62 Then
                                If TENAOSI.TenaLEVEL > 1 Then
                                    Chk = Chk + 1
                                Else
                                    If InTeach2020(TT).DDHH(EndNych)(EndHi).IntNKJH_AR(1).intKnum <> IF2_Knum Then
                                        Chk = Chk + 1
                                    Else
                                        Exit For
                                    End If
                                End If
                            Else
                                If EndHi = iH And EndNych = iD Then
                                    Chk = Chk + kihonCount
                                Else
                                    If fChkTeacher <> 62 Then
                                        Chk = Chk + 1
                                    Else
                                        Exit For
                                    End If
                                End If
                            End If
                        Else
                            Exit For
                        End If
                    Else
                        Exit For
                    End If
                Next i

                ' The backward pass restarts from the candidate and adds to the forward count, so
                ' the run is measured on both sides.
                EndHi = iH
                EndNych = iD
                For i = 1 To intRenMAX - kihonCount + 1
                    EndHi = EndHi - 1
                    If EndHi < 1 Then
                        EndHi = gintHour
                        EndNych = EndNych - 1
                        If EndNych < 1 Then
                            EndNych = gintDay
                        End If
                    End If

                    ' Street3 and Street4 apply the same skip as the forward pass, stepping to the
                    ' previous hour and wrapping from hour 1 to gintHour of the previous day.
                    GoTo Street4
Street3:
                    EndHi = EndHi - 1
                    If EndHi < 1 Then
                        EndHi = gintHour
                        EndNych = EndNych - 1
                        If EndNych < 1 Then
                            EndNych = gintDay
                        End If
                    End If
Street4:
                    If gintKihon.iNM(EndNych, EndHi) = 0 Or gintKihon.iNM(EndNych, EndHi) = 17 Or gintKihon.iNM(EndNych, EndHi) = 57 Then
                        GoTo Street3
                    End If
                    If InTeach2020(TT).DDHH(EndNych)(EndHi).IntNumZero > 0 Or (EndHi = iH And EndNych = iD) Then
                        If InTeach2020(TT).DDHH(EndNych)(EndHi).IntNKJH_AR(1).intHOPT < 29 Then
                            j = JUGYO(InTeach2020(TT).DDHH(EndNych)(EndHi).IntNKJH_AR(1).intNum).CRLT(0).intL
                        Else
                            m = InTeach2020(TT).DDHH(EndNych)(EndHi).IntNKJH_AR(1).intNum
                            For s = 1 To Sentaku(m).intCRLTMAX
                                If Sentaku(m).CRLT(s).intT = TT Then
                                    j = Sentaku(m).CRLT(s).intL
                                    Exit For
                                End If
                            Next s
                        End If

                        If Lesson(j).intNOCount = 0 Then
                            If fChkTeacher = 62 Then
                                If TENAOSI.TenaLEVEL > 1 Then
                                    Chk = Chk + 1
                                Else
                                    If InTeach2020(TT).DDHH(EndNych)(EndHi).IntNKJH_AR(1).intKnum <> IF2_Knum Then
                                        Chk = Chk + 1
                                    Else
                                        Exit For
                                    End If
                                End If
                            Else
                                If EndHi = iH And EndNych = iD Then
                                    Chk = Chk + kihonCount
                                Else
                                    If fChkTeacher <> 62 Then
                                        Chk = Chk + 1
                                    Else
                                        Exit For
                                    End If
                                End If
                            End If
                        Else
                            Exit For
                        End If
                    Else
                        Exit For
                    End If
                Next i
                ' Example with gintHour 6, limit 2 and candidate day 2 hour 6: forward reaches day
                ' 3 hour 1, and backward reaches day 2 hour 5. Counted lessons at both, with day 3
                ' hour 2 empty and no skipped slots, give Chk 3 and code 33.
                If Chk > intRenMAX And intRenMAX > 0 Then
                    fChkTeacher = 33
                End If
            End If
        End If

        ' The free-period check runs when the global minimum gintOPT1JKN applies (teacher opt1JKN
        ' is 0) or the teacher has its own minimum optNJKN.
        If (gintOPT1JKN > 0 And Teach(TT).opt1JKN = 0) Or Teach(TT).optNJKN > 0 Then
            Chk = 0
            kchk = 0

            ' Chk counts hours other than iH that stay free. These are empty slots whose option is
            ' below 89 (any empty slot when gintOPT1JKI or opt1JKin is 1) and slots holding
            ' lessons with intNOCount = 1. kchk counts the same hours up to lunch, or up to hour 4
            ' when no lunch hour is set.
            For i = 1 To gintHour
                If i <> iH Then
                    If InTeach2020(TT).DDHH(iD)(i).IntNumZero = 0 Then
                        If Teach(TT).iOPT.iNM(iD, i) < 89 Or gintOPT1JKI = 1 OrElse Teach(TT).opt1JKin = 1 Then
                            Chk = Chk + 1
                            If i <= gintHiruyasumi Or (i <= 4 And gintHiruyasumi <= 0) Then kchk = kchk + 1
                        End If
                    Else
                        If InTeach2020(TT).DDHH(iD)(i).IntNKJH_AR(1).intHOPT < 29 Then
                            j = JUGYO(InTeach2020(TT).DDHH(iD)(i).IntNKJH_AR(1).intNum).CRLT(0).intL
                        Else
                            m = InTeach2020(TT).DDHH(iD)(i).IntNKJH_AR(1).intNum
                            For s = 1 To Sentaku(m).intCRLTMAX
                                If Sentaku(m).CRLT(s).intT = TT Then
                                    j = Sentaku(m).CRLT(s).intL
                                    Exit For
                                End If
                            Next s
                        End If
                        If Lesson(j).intNOCount = 1 Then
                            Chk = Chk + 1
                            If i <= gintHiruyasumi Or (i <= 4 And gintHiruyasumi <= 0) Then kchk = kchk + 1
                        End If
                    End If
                End If
            Next i

            ' The teacher's optNJKN takes precedence over the global minimum. Chk <= minimum - 1
            ' means fewer free periods than required; for example, a minimum of 2 with one free
            ' hour gives 35. Only codes 0, 20, 21, 22 and 33 are replaced.
            If gintOPT1JKN > 0 And Teach(TT).opt1JKN = 0 And Teach(TT).optNJKN <= 0 Then
                If Chk <= gintOPT1JKN - 1 And (fChkTeacher = 0 Or fChkTeacher = 20 Or fChkTeacher = 21 Or fChkTeacher = 22 Or fChkTeacher = 33) Then
                    fChkTeacher = 35
                End If
            ElseIf Teach(TT).optNJKN > 0 Then
                If Chk <= Teach(TT).optNJKN - 1 And (fChkTeacher = 0 Or fChkTeacher = 20 Or fChkTeacher = 21 Or fChkTeacher = 22 Or fChkTeacher = 33) Then
                    fChkTeacher = 35
                End If
            End If

            ' With a morning rule set globally or for the teacher, having no free morning period
            ' gives 35, replacing any earlier code including 33.
            If gintOPTGOZEN > 0 OrElse Teach(TT).optGOZEN > 0 Then
                If kchk = 0 AndAlso ((gintOPT1JKN > 0 AndAlso Teach(TT).opt1JKN = 0) OrElse Teach(TT).optNJKN > 0) Then
                    fChkTeacher = 35
                End If
            End If

        End If

' Every early rejection jumps here, and the function returns whichever code was assigned last.
Exit_Function:
    End Function
End Module
