' Records timetable placements onto a day-by-hour grid and sets up the tables those placements go
' into. Four placing routines take a lesson, a starting entry Jnum, a run length, a day iD and a
' first hour iH. Regular lessons come from MJUGYO and selective lessons from MSentaku. Each
' routine gives every consecutive period a position code (single, first, middle or last), whose
' tens digit is 10, 20, 30 or 40 depending on the routine, and appends a record to the class,
' room, lesson and teacher slot lists for that day and hour. MinitWork and subInitTBLM size or
' reset the master arrays, and MinitWork2 sizes the slot tables that every placing routine writes
' into. KihonMerge fills empty cells of the base day/hour grid from MintKihon.
Partial Module ketugou
    ''' <summary>
    ''' Places regular lesson JyUGYO as a run of jLen consecutive periods on day iD, starting at
    ''' hour iH, using position codes 20 to 23. Only row 0 of CRLT is read, so one class, room,
    ''' lesson and teacher get every period of the run.
    ''' </summary>
    Sub MsJSetKakutei(ByVal JyUGYO As Short, ByVal Jnum As Short, ByVal jLen As Short, ByVal iD As Short, ByVal iH As Short)
        Dim intCRLTMAX, kou As Short
        Dim i As Short
        Dim Class1, Room1, Lesson1, Teach1 As Short
        Dim h, p, sCntK, iT, k1 As Short

        Class1 = MJUGYO(JyUGYO).CRLT(0).intC
        Room1 = MJUGYO(JyUGYO).CRLT(0).intR
        ' A room index above MintRoom would index past the end of MInRoom2020, which MinitWork2
        ' sizes to MintRoom. It is clamped to the last room and written back into the lesson, so
        ' later reads see the clamped value.
        If Room1 > MintRoom Then
            MJUGYO(JyUGYO).CRLT(0).intR = MintRoom
            Room1 = MintRoom
        End If

        Lesson1 = MJUGYO(JyUGYO).CRLT(0).intL
        Teach1 = MJUGYO(JyUGYO).CRLT(0).intT

        ' A length of 0 means "derive it": count the entries 1..numMAX whose intJnum equals that
        ' of entry Jnum. For example, if entries 4, 5 and 6 share intJnum 2 and no others do, jLen
        ' becomes 3. iT only holds that group number here and is reused as the hour below.
        If jLen = 0 Then
            iT = MJUGYO(JyUGYO).intNKJH(Jnum).intJnum    'ciJ1
            intCRLTMAX = MJUGYO(JyUGYO).numMAX
            sCntK = 1
            Do Until sCntK > intCRLTMAX
                If iT = MJUGYO(JyUGYO).intNKJH(sCntK).intJnum Then
                    jLen = jLen + 1
                End If
                sCntK = sCntK + 1
            Loop
        End If

        ' Period h maps entry p = Jnum+h-1 to hour iT = iH+h-1. For example, Jnum=4, jLen=3 and
        ' iH=2 place entries 4, 5 and 6 at hours 2, 3 and 4.
        For h = 1 To jLen
            iT = iH + h - 1             'ciH0
            p = Jnum + h - 1            'ciJ1

            ' The code is 20 for a one-period run. Otherwise the first period gets 21, the last
            ' gets 23 and any between get 22, so the run above gets 21, 22 and 23.
            If jLen = 1 Then
                MJUGYO(JyUGYO).intNKJH(p).intHOPT = 20
            ElseIf h = 1 Then
                MJUGYO(JyUGYO).intNKJH(p).intHOPT = 21
            ElseIf h = jLen Then
                MJUGYO(JyUGYO).intNKJH(p).intHOPT = 23
            Else
                MJUGYO(JyUGYO).intNKJH(p).intHOPT = 22
            End If
            ' The lesson's own day/hour grid receives the same code, so the slot records below and
            ' iOPT stay in step.
            MJUGYO(JyUGYO).iOPT(iD, iT) = MJUGYO(JyUGYO).intNKJH(p).intHOPT
            'クラス	
            kou = MInClass2020(Class1).DDHH(iD)(iT).IntNumZero + 1
            ' Each slot keeps at most 10 records. When IntNumZero is already 10, kou stays 10 and
            ' the count is not raised, so an eleventh placement overwrites record 10 instead of
            ' adding one.
            If kou > 10 Then kou = 10 Else MInClass2020(Class1).DDHH(iD)(iT).IntNumZero = kou
            ' Each record stores the lesson index, its Knum, the run's starting Jnum (not p, so
            ' all periods of a run share it) and the position code.
            MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = JyUGYO
            MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MJUGYO(JyUGYO).intNKJH(p).intKnum
            MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
            MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MJUGYO(JyUGYO).iOPT(iD, iT)


            'Room1　教室	
            kou = MInRoom2020(Room1).DDHH(iD)(iT).IntNumZero + 1
            ' Room1 is the value clamped above, so an out-of-range room is filed under the last
            ' room.
            If kou > 10 Then kou = 10 Else MInRoom2020(Room1).DDHH(iD)(iT).IntNumZero = kou
            MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = JyUGYO
            MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MJUGYO(JyUGYO).intNKJH(p).intKnum
            MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
            MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MJUGYO(JyUGYO).iOPT(iD, iT)

            'Lesson1	科目
            kou = MInLesson2020(Lesson1).DDHH(iD)(iT).IntNumZero + 1
            If kou > 10 Then kou = 10 Else MInLesson2020(Lesson1).DDHH(iD)(iT).IntNumZero = kou
            MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = JyUGYO
            MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MJUGYO(JyUGYO).intNKJH(p).intKnum
            MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
            MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MJUGYO(JyUGYO).iOPT(iD, iT)

            'Teach1	担当
            kou = MInTeach2020(Teach1).DDHH(iD)(iT).IntNumZero + 1
            If kou > 10 Then kou = 10 Else MInTeach2020(Teach1).DDHH(iD)(iT).IntNumZero = kou
            MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = JyUGYO
            MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MJUGYO(JyUGYO).intNKJH(p).intKnum
            MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
            MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MJUGYO(JyUGYO).iOPT(iD, iT)
        Next
    End Sub
    ''' <summary>
    ''' Places selective lesson SNo as fixed, with codes 40 to 43. Every CRLT row from 1 to
    ''' intCRLTMAX is placed separately, so one period can add several records to the slot tables.
    ''' Unlike MsJSetTujyo2, this routine checks neither a positive day and hour nor the index
    ''' ranges.
    ''' </summary>
    Sub MsJSetKakutei2(ByVal SNo As Short, ByVal Jnum As Short, ByVal jLen As Short, ByVal iD As Short, ByVal iH As Short)
        Dim intCRLTMAX, kou As Short
        Dim i, m, k, Class1, Room1, Lesson1, Teach1 As Short
        Dim h, p, sCntK, iT, k1 As Short

        ' Same length derivation as for regular lessons, counted over the selective lesson's
        ' entries.
        If jLen = 0 Then
            iT = MSentaku(SNo).intNKJH(Jnum).intJnum    'ciJ1
            intCRLTMAX = MSentaku(SNo).numMAX
            sCntK = 1
            Do Until sCntK > intCRLTMAX
                If iT = MSentaku(SNo).intNKJH(sCntK).intJnum Then
                    jLen = jLen + 1
                End If
                sCntK = sCntK + 1
            Loop
        End If

        ' From here intCRLTMAX holds the number of class/room/lesson/teacher rows, no longer the
        ' entry count used above.
        intCRLTMAX = MSentaku(SNo).intCRLTMAX

        'クラス	
        For m = 1 To intCRLTMAX
            Class1 = MSentaku(SNo).CRLT(m).intC
            Room1 = MSentaku(SNo).CRLT(m).intR
            Lesson1 = MSentaku(SNo).CRLT(m).intL
            Teach1 = MSentaku(SNo).CRLT(m).intT

            For h = 1 To jLen
                iT = iH + h - 1             'ciH0
                p = Jnum + h - 1          'ciJ1

                ' jFlg holds one character per entry. Row m takes part in period p only when that
                ' character is "○". With jFlg "×○○" and Jnum=2, the row joins periods 2 and 3,
                ' while a row without "○" at those positions adds nothing.
                If Mid(MSentaku(SNo).CRLT(m).jFlg, p, 1) = "○" Then
                    If jLen = 1 Then
                        ' The code still follows h and jLen for the whole run. A row that skips
                        ' some periods therefore keeps the codes those periods would have had, for
                        ' example 41 and 43 with no 42.
                        MSentaku(SNo).intNKJH(p).intHOPT = 40
                    ElseIf h = 1 Then
                        MSentaku(SNo).intNKJH(p).intHOPT = 41
                    ElseIf h = jLen Then
                        MSentaku(SNo).intNKJH(p).intHOPT = 43
                    Else
                        MSentaku(SNo).intNKJH(p).intHOPT = 42
                    End If
                    MSentaku(SNo).iOPT(iD, iT) = MSentaku(SNo).intNKJH(p).intHOPT

                    'クラス	
                    kou = MInClass2020(Class1).DDHH(iD)(iT).IntNumZero + 1
                    If kou > 10 Then kou = 10 Else MInClass2020(Class1).DDHH(iD)(iT).IntNumZero = kou
                    ' intNum holds the selective index SNo in tables shared with regular lessons.
                    ' Only the tens digit of intHOPT (30 or 40 against 10 or 20) tells which array
                    ' the number refers to.
                    MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = SNo
                    MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MSentaku(SNo).intNKJH(p).intKnum
                    MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
                    MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MSentaku(SNo).iOPT(iD, iT)

                    'Room1　教室	
                    kou = MInRoom2020(Room1).DDHH(iD)(iT).IntNumZero + 1
                    If kou > 10 Then kou = 10 Else MInRoom2020(Room1).DDHH(iD)(iT).IntNumZero = kou
                    MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = SNo
                    MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MSentaku(SNo).intNKJH(p).intKnum
                    MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
                    MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MSentaku(SNo).iOPT(iD, iT)

                    'Lesson1	科目
                    kou = MInLesson2020(Lesson1).DDHH(iD)(iT).IntNumZero + 1
                    If kou > 10 Then kou = 10 Else MInLesson2020(Lesson1).DDHH(iD)(iT).IntNumZero = kou
                    MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = SNo
                    MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MSentaku(SNo).intNKJH(p).intKnum
                    MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
                    MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MSentaku(SNo).iOPT(iD, iT)

                    'Teach1	担当
                    kou = MInTeach2020(Teach1).DDHH(iD)(iT).IntNumZero + 1
                    If kou > 10 Then kou = 10 Else MInTeach2020(Teach1).DDHH(iD)(iT).IntNumZero = kou
                    MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = SNo
                    MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MSentaku(SNo).intNKJH(p).intKnum
                    MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
                    MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MSentaku(SNo).iOPT(iD, iT)

                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Places regular lesson JyUGYO as normal (not fixed), with codes 10 to 13, in the same way as
    ''' MsJSetKakutei. It differs in exiting on a non-positive day or hour and in not clamping the
    ''' room. The knum argument only appears in a comparison that has no effect.
    ''' </summary>
    Sub MsJSetTujyo(ByVal JyUGYO As Short, ByVal Jnum As Short, ByVal jLen As Short, ByVal iD As Short, ByVal iH As Short, ByVal knum As Short)
        Dim intCRLTMAX, kou As Short
        Dim i As Short
        Dim Class1, Room1, Lesson1, Teach1 As Short
        Dim h, p, sCntK, iT, k1 As Short

        ' Day and hour start at 1, and 0 or less would index below the grids. Note the guard is on
        ' iH only, so iH+jLen-1 may still pass the last hour.
        If iD <= 0 Or iH <= 0 Then Exit Sub
        If Jnum <> knum Then
            Jnum = Jnum
        End If

        ' These indices are used as read. Nothing here limits them to the sizes MinitWork2 gives
        ' the slot tables.
        Class1 = MJUGYO(JyUGYO).CRLT(0).intC
        Room1 = MJUGYO(JyUGYO).CRLT(0).intR
        Lesson1 = MJUGYO(JyUGYO).CRLT(0).intL
        Teach1 = MJUGYO(JyUGYO).CRLT(0).intT

        If jLen = 0 Then
            iT = MJUGYO(JyUGYO).intNKJH(Jnum).intJnum    'ciJ1
            intCRLTMAX = MJUGYO(JyUGYO).numMAX
            sCntK = 1
            Do Until sCntK > intCRLTMAX
                If iT = MJUGYO(JyUGYO).intNKJH(sCntK).intJnum Then
                    jLen = jLen + 1
                End If
                sCntK = sCntK + 1
            Loop
        End If

        If jLen > 1 Then
            jLen = jLen
        End If
        ' Same period mapping as in MsJSetKakutei: entry Jnum+h-1 goes to hour iH+h-1.
        For h = 1 To jLen
            iT = iH + h - 1             'ciH0
            p = Jnum + h - 1            'ciJ1

            ' Normal regular placements use 10 for a single period, then 11, 12 and 13 for first,
            ' middle and last.
            If jLen = 1 Then
                MJUGYO(JyUGYO).intNKJH(p).intHOPT = 10
            ElseIf h = 1 Then
                MJUGYO(JyUGYO).intNKJH(p).intHOPT = 11
            ElseIf h = jLen Then
                MJUGYO(JyUGYO).intNKJH(p).intHOPT = 13
            Else
                MJUGYO(JyUGYO).intNKJH(p).intHOPT = 12
            End If
            MJUGYO(JyUGYO).iOPT(iD, iT) = MJUGYO(JyUGYO).intNKJH(p).intHOPT
            'クラス	
            kou = MInClass2020(Class1).DDHH(iD)(iT).IntNumZero + 1
            If kou > 10 Then kou = 10 Else MInClass2020(Class1).DDHH(iD)(iT).IntNumZero = kou
            MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = JyUGYO
            MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MJUGYO(JyUGYO).intNKJH(p).intKnum
            MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
            MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MJUGYO(JyUGYO).iOPT(iD, iT)


            'Room1　教室	
            kou = MInRoom2020(Room1).DDHH(iD)(iT).IntNumZero + 1
            If kou > 10 Then kou = 10 Else MInRoom2020(Room1).DDHH(iD)(iT).IntNumZero = kou
            MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = JyUGYO
            MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MJUGYO(JyUGYO).intNKJH(p).intKnum
            MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
            MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MJUGYO(JyUGYO).iOPT(iD, iT)

            'Lesson1	科目
            kou = MInLesson2020(Lesson1).DDHH(iD)(iT).IntNumZero + 1
            If kou > 10 Then kou = 10 Else MInLesson2020(Lesson1).DDHH(iD)(iT).IntNumZero = kou
            MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = JyUGYO
            MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MJUGYO(JyUGYO).intNKJH(p).intKnum
            MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
            MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MJUGYO(JyUGYO).iOPT(iD, iT)

            'Teach1	担当
            kou = MInTeach2020(Teach1).DDHH(iD)(iT).IntNumZero + 1
            If kou > 10 Then kou = 10 Else MInTeach2020(Teach1).DDHH(iD)(iT).IntNumZero = kou
            MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = JyUGYO
            MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MJUGYO(JyUGYO).intNKJH(p).intKnum
            MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
            MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MJUGYO(JyUGYO).iOPT(iD, iT)
        Next
    End Sub
    ''' <summary>
    ''' Places selective lesson SNo as normal, with codes 30 to 33, per CRLT row and per "○" flag as
    ''' in MsJSetKakutei2. Before use, each index above its table's maximum is reset to 0.
    ''' </summary>
    Sub MsJSetTujyo2(ByVal SNo As Short, ByVal Jnum As Short, ByVal jLen As Short, ByVal iD As Short, ByVal iH As Short)
        Dim intCRLTMAX, kou As Short
        Dim i, m, k, Class1, Room1, Lesson1, Teach1 As Short
        Dim h, p, sCntK, iT, k1 As Short

        ' Exits on a non-positive day or hour, before any lesson data is changed.
        If iD <= 0 Or iH <= 0 Then Exit Sub

        If jLen = 0 Then
            iT = MSentaku(SNo).intNKJH(Jnum).intJnum    'ciJ1
            intCRLTMAX = MSentaku(SNo).numMAX
            sCntK = 1
            Do Until sCntK > intCRLTMAX
                If iT = MSentaku(SNo).intNKJH(sCntK).intJnum Then
                    jLen = jLen + 1
                End If
                sCntK = sCntK + 1
            Loop
        End If

        ' The rows loop below uses the row count, not the entry count used for the length.
        intCRLTMAX = MSentaku(SNo).intCRLTMAX

        'クラス	
        For m = 1 To intCRLTMAX
            Class1 = MSentaku(SNo).CRLT(m).intC
            ' An index past the table end becomes 0 both locally and in the lesson. For example,
            ' class 12 with MintClass=10 files the record under class 0 and stays 0 on later
            ' calls. Rooms, lessons and teachers below are treated the same way.
            If Class1 > MintClass Then
                Class1 = 0
                MSentaku(SNo).CRLT(m).intC = 0
            End If
            Room1 = MSentaku(SNo).CRLT(m).intR
            If Room1 > MintRoom Then
                Room1 = 0
                MSentaku(SNo).CRLT(m).intR = 0
            End If
            Lesson1 = MSentaku(SNo).CRLT(m).intL
            If Lesson1 > MintLesson Then
                Lesson1 = 0
                MSentaku(SNo).CRLT(m).intL = 0
            End If
            Teach1 = MSentaku(SNo).CRLT(m).intT
            If Teach1 > MintTeach Then
                Teach1 = 0
                MSentaku(SNo).CRLT(m).intT = 0
            End If

            For h = 1 To jLen
                iT = iH + h - 1             'ciH0
                p = Jnum + h - 1          'ciJ1

                ' A row joins period p only when jFlg has "○" at position p, as in MsJSetKakutei2.
                If Mid(MSentaku(SNo).CRLT(m).jFlg, p, 1) = "○" Then
                    If jLen = 1 Then
                        ' Normal selective placements use 30 for a single period, then 31, 32 and
                        ' 33 for first, middle and last.
                        MSentaku(SNo).intNKJH(p).intHOPT = 30
                    ElseIf h = 1 Then
                        MSentaku(SNo).intNKJH(p).intHOPT = 31
                    ElseIf h = jLen Then
                        MSentaku(SNo).intNKJH(p).intHOPT = 33
                    Else
                        MSentaku(SNo).intNKJH(p).intHOPT = 32
                    End If
                    MSentaku(SNo).iOPT(iD, iT) = MSentaku(SNo).intNKJH(p).intHOPT

                    'クラス	
                    kou = MInClass2020(Class1).DDHH(iD)(iT).IntNumZero + 1
                    ' Same as for regular lessons: the count stops at 10 and surplus placements
                    ' overwrite entry 10.
                    If kou > 10 Then kou = 10 Else MInClass2020(Class1).DDHH(iD)(iT).IntNumZero = kou
                    MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = SNo
                    MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MSentaku(SNo).intNKJH(p).intKnum
                    MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
                    MInClass2020(Class1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MSentaku(SNo).iOPT(iD, iT)

                    'Room1　教室	
                    kou = MInRoom2020(Room1).DDHH(iD)(iT).IntNumZero + 1
                    If kou > 10 Then kou = 10 Else MInRoom2020(Room1).DDHH(iD)(iT).IntNumZero = kou
                    MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = SNo
                    MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MSentaku(SNo).intNKJH(p).intKnum
                    MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
                    MInRoom2020(Room1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MSentaku(SNo).iOPT(iD, iT)

                    'Lesson1	科目
                    kou = MInLesson2020(Lesson1).DDHH(iD)(iT).IntNumZero + 1
                    If kou > 10 Then kou = 10 Else MInLesson2020(Lesson1).DDHH(iD)(iT).IntNumZero = kou
                    MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = SNo
                    MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MSentaku(SNo).intNKJH(p).intKnum
                    MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
                    MInLesson2020(Lesson1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MSentaku(SNo).iOPT(iD, iT)

                    'Teach1	担当
                    kou = MInTeach2020(Teach1).DDHH(iD)(iT).IntNumZero + 1
                    If kou > 10 Then kou = 10 Else MInTeach2020(Teach1).DDHH(iD)(iT).IntNumZero = kou
                    MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intNum = SNo
                    MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intKnum = MSentaku(SNo).intNKJH(p).intKnum
                    MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intJnum = Jnum
                    MInTeach2020(Teach1).DDHH(iD)(iT).IntNKJH_AR(kou).intHOPT = MSentaku(SNo).iOPT(iD, iT)

                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sizes the class, room, lesson and teacher slot tables from the current MintClass, MintRoom,
    ''' MintLesson and MintTeach. Each element is initialized so its DDHH day/hour lists exist
    ''' before any MsJSet routine writes into them. ReDim without Preserve discards every earlier
    ''' placement, so this starts a fresh grid.
    ''' </summary>
    Sub MinitWork2()
        Dim i As Integer
        ' Upper bound MintClass gives indices 0..MintClass, which covers index 0, where
        ' MsJSetTujyo2 files out-of-range entries.
        ReDim MInClass2020(MintClass)
        For i = 0 To MintClass
            MInClass2020(i).Initialize()
        Next i

        ReDim MInClass2020(MintClass)
        For i = 0 To MintClass
            MInClass2020(i).Initialize()
        Next i

        ReDim MInRoom2020(MintRoom)
        For i = 0 To MintRoom
            MInRoom2020(i).Initialize()
        Next i

        ReDim MInRoom2020(MintRoom)
        For i = 0 To MintRoom
            MInRoom2020(i).Initialize()
        Next i

        ReDim MInLesson2020(MintLesson)
        For i = 0 To MintLesson
            MInLesson2020(i).Initialize()
        Next i

        ReDim MInLesson2020(MintLesson)
        For i = 0 To MintLesson
            MInLesson2020(i).Initialize()
        Next i

        ' The teacher table gets upper bound MintTeach+1, while the loop initializes 0..MintTeach.
        ReDim MInTeach2020(MintTeach + 1)
        For i = 0 To MintTeach
            MInTeach2020(i).Initialize()
        Next i

        ReDim MInTeach2020(MintTeach + 1)
        For i = 0 To MintTeach
            MInTeach2020(i).Initialize()
        Next i

    End Sub

    ''' <summary>
    ''' Sizes the master arrays from the Define limits and initializes every element, including the
    ''' extra top index.
    ''' </summary>
    Public Sub MinitWork()
        Dim i As Integer
        ' Upper bound gintClass+1 with a loop to gintClass+1: for example, gintClass=30 gives 32
        ' initialized elements, 0 to 31.
        ReDim MClass(Define.gintClass + 1)
        For i = 0 To Define.gintClass + 1
            MClass(i).Initialize()
        Next i

        ReDim MRoom(Define.gintRoom + 1)
        For i = 0 To Define.gintRoom + 1
            MRoom(i).Initialize()
        Next i

        ReDim MLesson(Define.gintLesson + 1)
        For i = 0 To Define.gintLesson + 1
            MLesson(i).Initialize()
        Next i

        ReDim MTeach(Define.gintTeach + 1)
        For i = 0 To Define.gintTeach + 1
            MTeach(i).Initialize()
        Next i

        ' MJUGYO is sized from gintJyugyo and MSentaku from gintSJyugyo, so regular and selective
        ' lessons have separate limits.
        ReDim MJUGYO(Define.gintJyugyo + 1)
        For i = 0 To Define.gintJyugyo + 1
            MJUGYO(i).Initialize()
        Next i


        ReDim MSentaku(Define.gintSJyugyo + 1)
        For i = 0 To Define.gintSJyugyo + 1
            MSentaku(i).Initialize()
        Next i

    End Sub

    ''' <summary>
    ''' Resets every count to 0 and shrinks the master arrays and slot tables to two elements each.
    ''' Only element 0 of each master array gets its three names blanked.
    ''' </summary>
    Sub subInitTBLM()

        Dim i As Long

        MintClass = 0
        ' ReDim to upper bound 1 drops all earlier entries. Index 0 is kept as a blank entry with
        ' an empty name and its two other names.
        ReDim MClass(1)
        MClass(0).strName = ""
        MClass(0).strName1 = ""
        MClass(0).strName2 = ""

        MintLesson = 0
        ReDim MLesson(1)
        MLesson(0).strName = ""
        MLesson(0).strName1 = ""
        MLesson(0).strName2 = ""

        MintRoom = 0
        ReDim MRoom(1)
        MRoom(0).strName = ""
        MRoom(0).strName1 = ""
        MRoom(0).strName2 = ""

        MintTeach = 0
        ReDim MTeach(1)
        MTeach(0).strName = ""
        MTeach(0).strName1 = ""
        MTeach(0).strName2 = ""


        MintJyugyo = 0
        ReDim MJUGYO(1)
        MJUGYO(0).strName = ""
        MJUGYO(0).strName1 = ""
        MJUGYO(0).strName2 = ""

        MintSJyugyo = 0
        ReDim MSentaku(1)
        MSentaku(0).strName = ""
        MSentaku(0).strName1 = ""
        MSentaku(0).strName2 = ""

        ' The slot tables become placeholders of two elements. MinitWork2 must run again, with the
        ' new counts, before any MsJSet routine writes day/hour records.
        ReDim MmNOKORI(1)
        ReDim MInClass2020(1)
        ReDim MInRoom2020(1)
        ReDim MInLesson2020(1)
        ReDim MInTeach2020(1)
        ReDim MInClass2020(1)
        ReDim MInRoom2020(1)
        ReDim MInLesson2020(1)
        ReDim MInTeach2020(1)

    End Sub

    ''' <summary>
    ''' Copies each day/hour cell of MintKihon into Define.gintKihon where Define.gintKihon holds 0.
    ''' Non-zero cells keep their value.
    ''' </summary>
    Private Sub KihonMerge()
        '追加データが初期設定データにない時は追加する
        For i1 = 1 To Define.gintDay
            For j1 = 1 To Define.gintHour
                ' The Try wraps each cell separately. A failure on one cell, such as an index past
                ' either grid's bounds, skips only that cell, and the loop carries on.
                Try
                    If Define.gintKihon.iNM(i1, j1) = 0 Then
                        Define.gintKihon.iNM(i1, j1) = MintKihon.iNM(i1, j1)
                    End If
                Catch ex As Exception
                End Try
            Next j1
        Next i1
    End Sub

End Module
