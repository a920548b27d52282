' Screens every possible starting period of one day for placing a lesson block, marking entries of
' the day's INM array as unusable (RType = -1) or as displaceable (Canremove = 1). FCJTHR2020Auto
' walks the starts from 1 to gintHour. For each start it checks the day's class, room and teacher
' occupancy grids (InClass2020, InRoom2020, InTeach2020) against the shared tables JUGYO, Sentaku,
' Lesson, Class_Renamed, Room and Teach. A failed check jumps straight to the next start, so each
' later check only sees starts that passed the earlier ones. Some checks do not depend on the
' start; when they fail they mark every period of the day and leave the method. Results are
' written in place into the caller's INM(iDD) array, and starts already marked -1 on entry are
' skipped.
Imports System.Runtime.CompilerServices
Imports IdeaAI2026.Define2


Partial Module AI2020

    ''' <summary>
    ''' Tests the block covering periods i to i + jLen - 1 of day iDD for each start i. lngD = i +
    ''' jLen + jnum - knum is the period treated as "just after" the block; it equals i + jLen when
    ''' jnum equals knum. JJ, CC, RR, LL and TT index JUGYO, Class_Renamed, Room, Lesson and Teach.
    ''' RR = 0 skips every room check, and TT = 0 skips the teacher-clash test and the teacher load
    ''' rules. Nothing is returned: the outcome is the RType, Canremove and Bol63 fields of
    ''' INM(iDD).
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Friend Sub FCJTHR2020Auto(ByVal TenaTeian As TENAOSI.tblTEIAN, ByVal iDD As Integer, ByVal jLen As Integer,
                                ByRef INM()() As INMSet, ByVal JJ As Integer, ByVal CC As Integer, ByVal RR As Integer, ByVal LL As Integer, ByVal TT As Integer, ByVal jnum As Integer, ByVal knum As Integer)
        Dim i, j As Integer
        Dim k As Integer
        Dim jk As Integer
        Dim lngLessonNums As Integer
        Dim kk, kj As Integer

        Dim lngA As Integer
        Dim lngB As Short
        Dim lngD As Integer
        Dim lngH As Integer
        Dim lngK As Integer
        Dim lngJ1 As Integer
        Dim lngY3 As Integer
        Dim lngTargetLL As Integer
        Dim optREN As Integer
        Dim intRENBRK As Integer
        Dim optMAX As Integer
        Dim intSentakuCRLTMAX As Integer

        Dim blnOPTEq1 As Boolean

        Dim strZoku2 As String

        Dim lngCount As Integer

        Dim knddd As Integer

        Dim lngNKJH3 As TblNKJH

        ' JCC is reused for two kinds of Sentaku slot list: class lists from JCCdict and lesson
        ' lists from JLLdict.
        Dim JCC() As Integer
        Dim lngttt As Integer

        Dim INclass As tblINDH2020()
        Dim INRoom As tblINDH2020()
        Dim INTeach As tblINDH2020()

        ' The teacher and class records that the option tests below read. Some of the room checks
        ' further down read Class_Renamed(CC) directly instead of GKK.
        Dim INTeacher As tblTeach = Teach(TT)

        Dim GKK As tblClass
        Dim BolFS As Boolean
        GKK = Class_Renamed(CC)
        Dim intLESSONNOCount As Integer

        ' Every teacher load rule below (maximum load, consecutive runs, free periods, one class
        ' per day) runs only while this count is 0. A lesson with a non-zero intNOCount therefore
        ' bypasses all of them.
        intLESSONNOCount = Lesson(LL).intNOCount


        ' BolFS stays True. The room check compares HOPTsafeRoom's result against it, so a True
        ' result marks the start as displaceable.
        BolFS = True

        ' Day slices of the occupancy grids, indexed by period 1 to gintHour. IntNumZero bounds
        ' the entries held in a cell, and most checks below look only at its first entry,
        ' IntNKJH_AR(1).
        INclass = InClass2020(CC).DDHH(iDD)
        INRoom = InRoom2020(RR).DDHH(iDD)
        INTeach = InTeach2020(TT).DDHH(iDD)

        Dim INMList() As INMSet
        ' Arrays are reference types, so INMList is the caller's INM(iDD) array itself and every
        ' RType or Canremove written through it is visible to the caller. The cross-day run check
        ' writes INM(iDD)(i) directly, which is the same element.
        INMList = INM(iDD)

        Dim JTC As TblAllJYUGYO
        ' JTC supplies numMAX, intRoomOpt, intSpecialP and fLL2NoAfterNoon for lesson JJ.
        JTC = JUGYO(JJ)
        ' intSpecialP = 1 relaxes the grid test for the later periods of the block and waives the
        ' room-option test. Any value of 1 or more skips the multi-day and spacing section further
        ' down.
        Dim intRoomOpt As Integer = JTC.intRoomOpt
        Dim intSpecialP As Integer = JTC.intSpecialP
        Dim TBJK As TblNKJH
        Dim dictABdictLL As HashSet(Of Integer)
        ' blnChkedABlist limits the day-wide exclusion-set scan to one run per call. It is set on
        ' the first start that reaches that scan, whether or not LL has a set.
        Dim blnChkedABlist As Boolean = False

        ' blnOPTEq1 likewise limits the per-day school scan to the first start that reaches it. It
        ' is never reset inside the loop.
        blnOPTEq1 = False

        Dim blnTKGAKUNEN As Boolean = False
        Dim blnTKGAKUKOU As Boolean = False
        Dim blnTKGAKUNEN2 As Boolean = False
        ' blnOverTcls ensures TeachOPTMAX_Check is called at most once per call, however many
        ' starts reach it.
        Dim blnOverTcls As Boolean = False
        Dim blnSameTime As Boolean = False


        '曜日限定の場合のOPT再設定 2025.0715
        Dim intOPTREN As Integer, intOPTMAX As Integer, intOPT1JKN As Integer, intOPTTCLS As Integer, INOPTNoTndm As Integer


        ' Day-specific overrides apply when Gint_OPT_DAYS_ONOFF is non-zero and the day's
        ' dictionary holds iDD. Otherwise intOPTREN and intOPTMAX fall back to the global values,
        ' and the other three fall back to -1.
        If Gint_OPT_DAYS_ONOFF = 0 OrElse CLOPT_DAYS_ONOFF.DIC_OPT_OPTREN_ONOFF.TryGetValue(iDD, intOPTREN) = False Then
            intOPTREN = gintOPTREN
        End If
        If Gint_OPT_DAYS_ONOFF = 0 OrElse CLOPT_DAYS_ONOFF.DIC_OPT_OPTMAX_ONOFF.TryGetValue(iDD, intOPTMAX) = False Then
            intOPTMAX = gintOPTMAX
        End If
        ' intOPT1JKN is only ever compared with -1 below, so any stored value other than -1 turns
        ' the free-period rule off for this day.
        If Gint_OPT_DAYS_ONOFF = 0 OrElse CLOPT_DAYS_ONOFF.DIC_OPT_OPT1JKN_ONOFF.TryGetValue(iDD, intOPT1JKN) = False Then
            intOPT1JKN = -1
        End If
        ' intOPTTCLS acts only as a switch: blnTKGAKUKOU requires it to be -1.
        If Gint_OPT_DAYS_ONOFF = 0 OrElse CLOPT_DAYS_ONOFF.DIC_OPT_OPTTCLSRen_ONOFF.TryGetValue(iDD, intOPTTCLS) = False Then
            intOPTTCLS = -1
        End If
        ' INOPTNoTndm likewise only switches the same-strZoku2 adjacency rule off for this day.
        If Gint_OPT_DAYS_ONOFF = 0 OrElse CLOPT_DAYS_ONOFF.DIC_OPT_OPTNoTndm_ONOFF.TryGetValue(iDD, INOPTNoTndm) = False Then
            INOPTNoTndm = -1
        End If


        ' Pre-pass for when GintNoOverHiruyasumi is set and a multi-period block fits wholly
        ' before or after period gintHiruyasumi. It rejects starts whose block would straddle that
        ' period. Example: gintHiruyasumi = 4 and jLen = 2 marks only start 4 (4 + 2 - 1 = 5 > 4);
        ' start 3 covers periods 3 and 4 and stays open.
        If GintNoOverHiruyasumi > 0 AndAlso gintHiruyasumi > 0 AndAlso jLen > 1 AndAlso (jLen <= gintHiruyasumi OrElse jLen <= gintHour - gintHiruyasumi) Then
            For k = 1 To gintHiruyasumi
                If jLen + k - 1 > gintHiruyasumi Then
                    INMList(k).RType = -1 '2012.12.12
                End If
            Next
        End If

        ' Main loop over starts. Each failing test sets RType = -1 and jumps to NEXT_i, or uses
        ' Continue For where no inner loop encloses it, which has the same effect. The order of
        ' the tests therefore matters.
        For i = 1 To gintHour
            ' A start rejected before this call, or by the pre-pass, is left as it is and none of
            ' its checks run.
            If INMList(i).RType = -1 Then '丸ごとコストオーバー

            Else
                ' lngD is the period every "following period" check below examines. Example: i =
                ' 2, jLen = 2 and jnum = knum give lngD = 4.
                lngD = i + jLen + jnum - knum
                ' Checks for every period the block would cover; any failure rejects the whole
                ' start.
                For kk = 1 To jLen
                    lngJ1 = i + kk - 1
                    ' A block that would run past the last period cannot start here. For example,
                    ' gintHour = 6 and jLen = 2 reject start 6.
                    If lngJ1 > gintHour Then
                        INMList(i).RType = -1 '2012.12.12
                        GoTo NEXT_i

                    End If
                    ' A covered period is usable only if its base grid value is not 0, 17 or 57
                    ' and the class option is non-zero. Even then, a lesson option or
                    ' a teacher option at the period above 89 blocks it.
                    If (gintKihon.iNM(iDD, lngJ1) <> 0 AndAlso gintKihon.iNM(iDD, lngJ1) <> 17 AndAlso gintKihon.iNM(iDD, lngJ1) <> 57) _
                            AndAlso GKK.iOPT.iNM(iDD, lngJ1) <> 0 Then
                        If Lesson(LL).iOPT.iNM(iDD, lngJ1) > 89 OrElse INTeacher.iOPT.iNM(iDD, lngJ1) > 89 Then
                            INMList(i).RType = -1 '2012.12.12
                            GoTo NEXT_i
                        End If

                    ElseIf intSpecialP = 1 AndAlso lngJ1 <> i Then
                    Else
                        ' Reached when a covered period fails the grid or class-option test and is
                        ' not a later period of an intSpecialP = 1 block.
                        INMList(i).RType = -1 '2012.12.12
                        GoTo NEXT_i
                    End If

                    ' Teacher clash, judged on the first entry of the teacher's cell. If that
                    ' entry belongs to another lesson, or its intHOPT is 29 or more, intHOPT 20-23
                    ' and 40-43 block the start. Values 10-13 and 30-33 mark it displaceable and
                    ' let the remaining checks run, and other values neither block nor mark.
                    If TT > 0 AndAlso INTeach(lngJ1).IntNumZero >= 1 Then

                        If INTeach(lngJ1).IntNKJH_AR(1).intNum <> JJ OrElse INTeach(lngJ1).IntNKJH_AR(1).intHOPT >= 29 Then
                            Select Case INTeach(lngJ1).IntNKJH_AR(1).intHOPT
                                Case 20, 21, 22, 23, 40, 41, 42, 43 '共通教科の授業が入っていて、それが通常授業
                                    INMList(i).RType = -1
                                    GoTo NEXT_i

                                Case 30, 31, 32, 33
                                    INMList(i).Canremove = 1
                                Case 10, 11, 12, 13
                                    INMList(i).Canremove = 1
                            End Select
                        ElseIf INTeach(lngJ1).IntNKJH_AR(1).intHOPT < 29 AndAlso INMList(i).Bol62 = False Then
                            ' Reached when the teacher already holds this same lesson JJ with
                            ' intHOPT below 29 and the start is not flagged Bol62. Bol63 is stored
                            ' on the start before it is rejected, and the class check below reads
                            ' Bol63 to withhold the displaceable mark.
                            INMList(i).Bol63 = True '2012.12.21'教員が重複する授業だったらこの先だって解消不能だから主としても同様。
                            INMList(i).RType = -1
                            GoTo NEXT_i
                        End If
                    End If


                    ' Class clash, again on the first entry only. intHOPT 20-23 and 40-43 block,
                    ' and 30-33 mark the start displaceable. 10-13 mark it only when the start
                    ' carries neither Bol62 nor Bol63; for intSpecialP of 1 or more, the occupying
                    ' lesson's first teacher must also be TT.
                    If INclass(lngJ1).IntNumZero >= 1 Then
                        Select Case INclass(lngJ1).IntNKJH_AR(1).intHOPT
                            Case 20, 21, 22, 23, 40, 41, 42, 43 '共通教科の授業が入っていて、それが通常授業
                                INMList(i).RType = -1
                                GoTo NEXT_i

                            Case 30, 31, 32, 33
                                INMList(i).Canremove = 1
                            Case 10, 11, 12, 13
                                If INMList(i).Bol62 = False AndAlso INMList(i).Bol63 = False Then
                                    If intSpecialP < 1 OrElse JUGYO(INclass(lngJ1).IntNKJH_AR(1).intNum).CRLT(0).intT = TT Then '時間割コピーの時はPad内教員コマはコピーしない
                                        '2022.0422追加 通常授業only別枠優先の時はPAD教科コマをコピーするようにする。
                                        INMList(i).Canremove = 1
                                    End If
                                End If

                        End Select
                    End If


                    '部屋
                    If RR > 0 Then
                        ' The room counts as full when its cell already holds at least
                        ' Room(RR).intLEN entries. With gintOSIDASIRoom = 1, HOPTsafeRoom decides:
                        ' False rejects and True marks the start displaceable. Otherwise the start
                        ' is marked -1 without leaving the loop, so the following checks still run
                        ' on it and may still set Canremove.
                        If INRoom(lngJ1).IntNumZero > 0 _
                            AndAlso INRoom(lngJ1).IntNumZero >= Room(RR).intLEN Then
                            If gintOSIDASIRoom = 1 Then
                                Dim myselfroom As Boolean = INRoom(lngJ1).HOPTsafeRoom(Room(RR).intLEN, 1)


                                If myselfroom = False Then
                                    INMList(i).RType = -1

                                    GoTo NEXT_i
                                ElseIf myselfroom = BolFS Then
                                    INMList(i).Canremove = 1
                                End If
                            Else
                                INMList(i).RType = -1
                            End If
                        End If

                        ' A zero room option at any covered period rejects the start, except under
                        ' intSpecialP = 1.
                        If Room(RR).iOPT.iNM(iDD, lngJ1) = 0 _
                             AndAlso intSpecialP <> 1 Then
                            INMList(i).RType = -1

                            GoTo NEXT_i
                        End If
                    End If


                Next
                ' Every test from here to the room-mix rules runs only when gSPFlgUnlockAll is 0
                ' or gstrOptionState is not 4. Otherwise a start that passed the per-period checks
                ' is accepted as it stands.
                If gSPFlgUnlockAll = 0 OrElse gstrOptionState <> 4 Then '鍵のみ非表示防止

                    ' blnTKGAKUKOU enables the same-class adjacency rule, taken from the global
                    ' gintTCLSRen or the teacher's optTCLSRen, unless the day sets intOPTTCLS.
                    blnTKGAKUKOU = (gintTCLSRen > 0 OrElse INTeacher.optTCLSRen > 0) AndAlso intOPTTCLS = -1

                    blnTKGAKUNEN = INTeacher.optSameGakunen > 0

                    blnTKGAKUNEN2 = INTeacher.optSameSchoolREN > 0

                    ' The adjacency checks run only if one of the three rules can apply: the
                    ' same-class rule, the strZoku1 rule when this class has a strZoku1, or the
                    ' school rule when this class has a non-zero intSchool.
                    blnSameTime = blnTKGAKUKOU OrElse (blnTKGAKUNEN AndAlso GKK.strZoku1 <> "") OrElse (blnTKGAKUNEN2 AndAlso GKK.intSchool <> 0)

                    If blnSameTime Then
                        ' Teacher's previous period, skipped for period 1 and for the period right
                        ' after gintHiruyasumi, neither of which is treated as adjacent. A single
                        ' lesson (intHOPT 10-13, 20-23) is judged by its own class. A group entry
                        ' (30-33, 40-43) is judged by every class listed for that Sentaku slot.
                        If i > 1 AndAlso i - 1 <> gintHiruyasumi Then '1限目では無い
                            If INTeach(i - 1).IntNumZero > 0 Then '直前にコマがある
                                Select Case INTeach(i - 1).IntNKJH_AR(1).intHOPT
                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        '単独授業が入っているとき
                                        If blnTKGAKUKOU AndAlso JUGYO(INTeach(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intC = CC Then
                                            '直前が同じ学級の同一教員コマだ
                                            INMList(i).RType = -1 '
                                            GoTo NEXT_i '
                                        End If

                                        If blnTKGAKUNEN AndAlso GKK.strZoku1 <> "" Then '学級帯がある時は学年チェック有り
                                            ' Rejects only when both classes have a non-empty
                                            ' strZoku1 and the two differ; an empty value on
                                            ' either side lets the start through.
                                            If Class_Renamed(JUGYO(INTeach(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1 <> "" Then
                                                If GKK.strZoku1 <> Class_Renamed(JUGYO(INTeach(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1 Then
                                                    INMList(i).RType = -1 '2012.12.13
                                                    GoTo NEXT_i '2012.12.13

                                                End If
                                            End If
                                        End If
                                        ' Unlike the strZoku1 test, the neighbour's school need
                                        ' not be non-zero. A neighbour class with intSchool 0
                                        ' counts as a different school whenever this class has
                                        ' one.
                                        If blnTKGAKUNEN2 AndAlso
                                              GKK.intSchool <> 0 AndAlso GKK.intSchool <> Class_Renamed(JUGYO(INTeach(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool Then '前コマと異なる学校
                                            INMList(i).RType = -1 '2012.12.13
                                            GoTo NEXT_i '2012.12.13

                                        End If
                                    ' For a group entry, lngA indexes Sentaku and lngB (intJnum)
                                    ' selects the slot within it. The slot matters only when it is
                                    ' not CannotIn and TT is among its teachers. It then rejects
                                    ' the start if a listed class is CC, or has a differing
                                    ' non-empty strZoku1, or has a school other than this class's
                                    ' non-zero school (0 counts as different).
                                    Case 30, 31, 32, 33, 40, 41, 42, 43
                                        lngA = INTeach(i - 1).IntNKJH_AR(1).intNum
                                        lngB = INTeach(i - 1).IntNKJH_AR(1).intJnum
                                        If Sentaku(lngA).CannotIn = False AndAlso
                                Sentaku(lngA).JTTdict.ContainsKey(lngB) AndAlso
                                Array.IndexOf(Sentaku(lngA).JTTdict(lngB), TT) > -1 Then
                                            '単独授業が入っているとき
                                            If blnTKGAKUKOU AndAlso Array.IndexOf(Sentaku(lngA).JCCdict(lngB), CC) > -1 Then
                                                ''前の選択と同一教員･同一学級
                                                INMList(i).RType = -1 '2012.12.12
                                                GoTo NEXT_i
                                            End If
                                            If blnTKGAKUNEN AndAlso Array.Exists(Sentaku(lngA).JCCdict(lngB),
                                                    Function(cls) GKK.strZoku1 <> "" AndAlso Class_Renamed(cls).strZoku1 <> "" AndAlso Class_Renamed(cls).strZoku1 <> GKK.strZoku1) Then
                                                INMList(i).RType = -1 '2012.12.13
                                                GoTo NEXT_i '2012.12.13
                                            End If
                                            If blnTKGAKUNEN2 AndAlso Array.Exists(Sentaku(lngA).JCCdict(lngB),
                                                    Function(cls) GKK.intSchool <> 0 AndAlso Class_Renamed(cls).intSchool <> GKK.intSchool) Then
                                                INMList(i).RType = -1 '2012.12.13
                                                GoTo NEXT_i '2012.12.13

                                            End If
                                        End If
                                End Select
                            End If

                        End If '0限の時

                        ' Teacher's following period at lngD, skipped when the block ends on the
                        ' last period or lngD is the period right after gintHiruyasumi. Example:
                        ' gintHiruyasumi = 4, i = 3, jLen = 2 and jnum = knum give lngD = 5, so no
                        ' following check is made. The tests mirror the previous-period ones.
                        If i + jLen - 1 < gintHour AndAlso lngD <> gintHiruyasumi + 1 Then
                            If INTeach(lngD).IntNumZero > 0 Then
                                Select Case INTeach(lngD).IntNKJH_AR(1).intHOPT

                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                        '自分自身のコマのすぐ直後にコマがある時
                                        '単独授業が入っているとき
                                        If blnTKGAKUKOU AndAlso JUGYO(INTeach(lngD).IntNKJH_AR(1).intNum).CRLT(0).intC = CC Then
                                            INMList(i).RType = -1 '2012.12.13
                                            GoTo NEXT_i
                                        End If
                                        If blnTKGAKUNEN AndAlso GKK.strZoku1 <> "" Then '学級帯がある時は学年チェック有り
                                            If Class_Renamed(JUGYO(INTeach(lngD).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1 <> "" Then
                                                If GKK.strZoku1 <> Class_Renamed(JUGYO(INTeach(lngD).IntNKJH_AR(1).intNum).CRLT(0).intC).strZoku1 Then
                                                    INMList(i).RType = -1 '2012.12.13
                                                    GoTo NEXT_i '2012.12.13

                                                End If
                                            End If
                                        End If
                                        ' Here too, a following class with intSchool 0 counts as a
                                        ' different school.
                                        If blnTKGAKUNEN2 AndAlso GKK.intSchool <> 0 Then
                                            If GKK.intSchool <> Class_Renamed(JUGYO(INTeach(lngD).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool Then '後コマと異なる学校
                                                INMList(i).RType = -1 '2012.12.13
                                                GoTo NEXT_i '2012.12.13

                                            End If
                                        End If
                                    ' Group entry after the block: same conditions as the group
                                    ' entry before it, with the slot taken from lngD.
                                    Case 30, 31, 32, 33, 40, 41, 42, 43

                                        lngA = INTeach(lngD).IntNKJH_AR(1).intNum
                                        lngB = INTeach(lngD).IntNKJH_AR(1).intJnum
                                        If Sentaku(lngA).CannotIn = False AndAlso
                                           Sentaku(lngA).JTTdict.ContainsKey(lngB) AndAlso
                                           Array.IndexOf(Sentaku(lngA).JTTdict(lngB), TT) > -1 Then
                                            '単独授業が入っているとき
                                            If blnTKGAKUKOU AndAlso Array.IndexOf(Sentaku(lngA).JCCdict(lngB), CC) > -1 Then
                                                ''後ろの選択と同一教員･同一学級
                                                INMList(i).RType = -1 '2012.12.13

                                                GoTo NEXT_i
                                            End If
                                            If blnTKGAKUNEN AndAlso Array.Exists(Sentaku(lngA).JCCdict(lngB),
                                                    Function(cls) GKK.strZoku1 <> "" AndAlso Class_Renamed(cls).strZoku1 <> "" AndAlso Class_Renamed(cls).strZoku1 <> GKK.strZoku1) Then
                                                INMList(i).RType = -1 '2012.12.13
                                                GoTo NEXT_i '2012.12.13

                                            End If
                                            If blnTKGAKUNEN2 AndAlso Array.Exists(Sentaku(lngA).JCCdict(lngB),
                                                    Function(cls) GKK.intSchool <> 0 AndAlso Class_Renamed(cls).intSchool <> GKK.intSchool) Then
                                                INMList(i).RType = -1 '2012.12.13

                                                GoTo NEXT_i '2012.12.13

                                            End If
                                        End If
                                End Select

                            End If
                        End If
                    End If

                    '学校別自分自身より前にある授業と異なる学校であってはならない
                    If blnOPTEq1 = False AndAlso
                        INTeacher.optNoSameSchoolPDay > 0 AndAlso GKK.intSchool > 0 Then
                        ' Once-per-call scan for optNoSameSchoolPDay. If the teacher already
                        ' teaches, anywhere in the day, a class whose non-zero school differs from
                        ' this class's, the whole day is closed: every start is rejected and the
                        ' method returns. The scan does not use i, which is why blnOPTEq1 guards
                        ' it.
                        blnOPTEq1 = True
                        For jk = 1 To gintHour
                            ' Each period's first entry decides. A single lesson is tested at once
                            ' and then skips the group test via Continue For, a group entry sets
                            ' lngA and lngB for the test after the Select, and any other intHOPT
                            ' skips the period.
                            Select Case INTeach(jk).IntNKJH_AR(1).intHOPT
                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                    '単独授業が入っているとき
                                    If Class_Renamed(JUGYO(INTeach(jk).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool > 0 AndAlso
                                                GKK.intSchool <> Class_Renamed(JUGYO(INTeach(jk).IntNKJH_AR(1).intNum).CRLT(0).intC).intSchool Then
                                        For k = 1 To gintHour
                                            INMList(k).RType = -1 '2012.12.12
                                        Next
                                        Exit Sub
                                    End If
                                    Continue For
                                Case 30, 31, 32, 33
                                    lngA = INTeach(jk).IntNKJH_AR(1).intNum
                                    lngB = INTeach(jk).IntNKJH_AR(1).intJnum

                                Case 40, 41, 42, 43
                                    lngA = INTeach(jk).IntNKJH_AR(1).intNum
                                    lngB = INTeach(jk).IntNKJH_AR(1).intJnum
                                Case Else
                                    Continue For
                            End Select
                            ' Any class in the group slot with a non-zero school other than this
                            ' class's closes the day.
                            If Array.Exists(Sentaku(lngA).JCCdict(lngB),
                                    Function(cls) Class_Renamed(cls).intSchool > 0 AndAlso Class_Renamed(cls).intSchool <> GKK.intSchool) Then
                                For k = 1 To gintHour
                                    INMList(k).RType = -1 '2012.12.12
                                Next
                                Exit Sub
                            End If

                        Next
                    End If

                    ' Same-strZoku2 rule, applied when gintNoTndm is on, the lesson has a strZoku2
                    ' and the day sets no INOPTNoTndm. The class may not hold a lesson with the
                    ' same strZoku2 directly before or after the block. For a group slot every
                    ' lesson in its JLLdict list is compared, and a slot absent from JLLdict is
                    ' ignored.
                    If gintNoTndm > 0 Then
                        strZoku2 = Lesson(LL).strZoku2

                        If strZoku2 <> "" AndAlso INOPTNoTndm = -1 Then
                            If i > 1 AndAlso i - 1 <> gintHiruyasumi Then '1限目では無い

                                If INclass(i - 1).IntNumZero > 0 Then '直前にコマがある
                                    Select Case INclass(i - 1).IntNKJH_AR(1).intHOPT

                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                            '単独授業が入っているとき
                                            If Lesson(JUGYO(INclass(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 = strZoku2 Then
                                                INMList(i).RType = -1 '2012.12.13
                                                GoTo NEXT_i '2012.12.13

                                            End If

                                        Case 30, 31, 32, 33, 40, 41, 42, 43

                                            lngA = INclass(i - 1).IntNKJH_AR(1).intNum
                                            lngB = INclass(i - 1).IntNKJH_AR(1).intJnum


                                            If Sentaku(lngA).JLLdict.TryGetValue(lngB, JCC) Then
                                                For kj = 0 To JCC.Length - 1
                                                    lngttt = JCC(kj)
                                                    If Lesson(lngttt).strZoku2 <> "" AndAlso
                                                Lesson(lngttt).strZoku2 = strZoku2 Then
                                                        INMList(i).RType = -1 '2012.12.13
                                                        GoTo NEXT_i
                                                    End If
                                                Next

                                            End If
                                    End Select
                                End If

                            End If

                            ' Same window as the teacher's following check: not when the block
                            ' ends on the last period, and not across gintHiruyasumi.
                            If i + jLen - 1 < gintHour AndAlso lngD <> gintHiruyasumi + 1 Then
                                If INclass(lngD).IntNumZero > 0 Then
                                    Select Case INclass(lngD).IntNKJH_AR(1).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23

                                            '自分自身のコマのすぐ直後にコマがある時
                                            '単独授業が入っているとき
                                            If Lesson(JUGYO(INclass(lngD).IntNKJH_AR(1).intNum).CRLT(0).intL).strZoku2 = strZoku2 Then
                                                INMList(i).RType = -1 '2012.12.13
                                                GoTo NEXT_i '2012.12.13
                                            End If
                                        Case 30, 31, 32, 33, 40, 41, 42, 43

                                            lngA = INclass(lngD).IntNKJH_AR(1).intNum
                                            lngB = INclass(lngD).IntNKJH_AR(1).intJnum
                                            If Sentaku(lngA).JLLdict.TryGetValue(lngB, JCC) Then

                                                For kj = 0 To JCC.Length - 1
                                                    lngttt = JCC(kj)
                                                    If Lesson(lngttt).strZoku2 <> "" AndAlso
                                                 Lesson(lngttt).strZoku2 = strZoku2 Then
                                                        INMList(i).RType = -1 '2012.12.13
                                                        GoTo NEXT_i
                                                    End If
                                                Next


                                            End If

                                    End Select
                                End If
                            End If
                        End If
                    End If


                    If intSpecialP < 1 Then '震度開始、時間割コピーでAB、初年度入力なし、仮入力の時は対象外


                        '「複数回日誌」が見つかったときは危険でもpassへ

                        If JTC.numMAX >= 2 Then '複数回日誌がある時
                            ' For lessons with int2DayRun set (and numMAX of at most 2, or no
                            ' int2DayOnly2), fLLDaysRun judges the whole day. A result of 37
                            ' rejects every start and returns; 0 or any other result leaves the
                            ' start open. The call takes no start period, yet it is made again for
                            ' every start that reaches it until it returns 37.
                            If Lesson(LL).int2DayRun > 0 AndAlso (JTC.numMAX <= 2 OrElse Lesson(LL).int2DayOnly2 <= 0) Then
                                '2023.1121修正引数LL追加
                                Select Case fLLDaysRun(LL, CC, iDD, jnum, TenaTeian.intNum, TenaTeian.intSJ)
                                    Case 0

                                    Case 37
                                        For k = 1 To gintHour
                                            INMList(k).RType = -1
                                        Next
                                        Exit Sub
                                End Select
                            End If

                            ' After gintHiruyasumi, for lessons with intCareAFTN = 1 whose block
                            ' length differs from numMAX, a result of 40 from
                            ' JTC.fLL2NoAfterNoon(jnum) rejects this start; other results pass.
                            If i > gintHiruyasumi AndAlso Lesson(LL).intCareAFTN = 1 AndAlso Not JTC.numMAX = jLen _
                               Then

                                Select Case JTC.fLL2NoAfterNoon(jnum)


                                    Case 0
                                    Case 40
                                        INMList(i).RType = -1
                                        GoTo NEXT_i
                                End Select
                            End If
                        End If

                        '01時間間隔ON

                        If gintONAJI > 0 Then '
                            ' With int2PDay = 1, fLLPerDaysJ judges each start: 30 or 36 reject,
                            ' while 0, 23 and any other result pass.
                            If Lesson(LL).int2PDay = 1 Then
                                Select Case fLLPerDaysJ(JJ, LL, CC, iDD, i, jnum, 0)
                                    Case 0
                                    Case 23
                                    Case 30, 36

                                        INMList(i).RType = -1
                                        GoTo NEXT_i

                                End Select
                            Else

                                ' Otherwise LL may appear only once a day in this class. The
                                ' class's day grid is scanned, and any other placement of LL (a
                                ' different JJ, or the same JJ with another jnum) rejects every
                                ' start and returns. lngNKJH3 remembers the last entry examined,
                                ' so an entry repeated in consecutive cells is looked at once.
                                lngNKJH3 = TBJK


                                For kk = 1 To gintHour
                                    If INclass(kk).IntNumZero > 0 Then
                                        For kj = 1 To INclass(kk).IntNumZero
                                            If lngNKJH3 <> INclass(kk).IntNKJH_AR(kj) Then

                                                lngNKJH3 = INclass(kk).IntNKJH_AR(kj)
                                                ' Entries with intHOPT below 29 are single lessons
                                                ' found in JUGYO; the others are group slots in
                                                ' Sentaku.
                                                If lngNKJH3.intHOPT < 29 Then
                                                    If JUGYO(lngNKJH3.intNum).CRLT(0).intL = LL AndAlso
                                                         (lngNKJH3.intNum <> JJ OrElse
                                                         lngNKJH3.intJnum <> jnum) Then


                                                        For k = 1 To gintHour
                                                            INMList(k).RType = -1 '2012.12.12
                                                        Next

                                                        Exit Sub
                                                    End If
                                                Else
                                                    ' A group slot that lists LL also closes the day,
                                                    ' unless gintONAJIJS is non-zero.
                                                    If gintONAJIJS = 0 AndAlso Sentaku(lngNKJH3.intNum).JLLdict.TryGetValue(lngNKJH3.intJnum, JCC) Then
                                                        For Each lngttt In JCC
                                                            If LL = lngttt Then
                                                                For k = 1 To gintHour
                                                                    INMList(k).RType = -1 '2012.12.12
                                                                Next

                                                                Exit Sub
                                                            End If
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



                    '2021.01.10追加
                    If gintABC = 1 AndAlso blnChkedABlist = False AndAlso OPTABCdictLL.Count > 0 Then
                        ' Exclusion set for LL: if the class already holds, anywhere in the day, a
                        ' lesson from OPTABCdictLL(LL), either directly or among a group slot's
                        ' lessons, every start is rejected and the method returns. The scan does
                        ' not depend on i, so it runs once per call.
                        If OPTABCdictLL.TryGetValue(LL, dictABdictLL) Then
                            blnChkedABlist = True
                            lngNKJH3 = TBJK
                            For jk = 1 To gintHour
                                If INclass(jk).IntNumZero > 0 Then
                                    For kj = 1 To INclass(jk).IntNumZero
                                        If lngNKJH3 <> INclass(jk).IntNKJH_AR(kj) Then

                                            lngNKJH3 = INclass(jk).IntNKJH_AR(kj)

                                            knddd = lngNKJH3.intNum
                                            Select Case lngNKJH3.intHOPT
                                                Case 10, 11, 12, 13, 20, 21, 22, 23 ' 基本授業･共通教科
                                                    lngTargetLL = JUGYO(knddd).CRLT(0).intL
                                                    If dictABdictLL.Contains(lngTargetLL) Then
                                                        For k = 1 To gintHour
                                                            INMList(k).RType = -1 '2012.12.12
                                                        Next

                                                        Exit Sub
                                                    End If
                                                Case 30, 31, 32, 33, 40, 41, 42, 43

                                                    JCC = Sentaku(knddd).JLLdict(lngNKJH3.intJnum)
                                                    For Each lngttt In JCC
                                                        If dictABdictLL.Contains(lngttt) Then
                                                            For k = 1 To gintHour
                                                                INMList(k).RType = -1 '2012.12.12
                                                            Next

                                                            Exit Sub
                                                        End If
                                                    Next
                                            End Select
                                        End If
                                    Next
                                End If
                            Next
                        Else
                            blnChkedABlist = True
                        End If
                    Else
                        blnChkedABlist = True

                    End If

                    ' Before/after exclusion sets. OPTBeforeCL_ABdictLL and OPTBeforeTE_ABdictLL
                    ' list lessons that reject the start when found in the class's or teacher's
                    ' period just before the block. OPTAfterCL_ABdictLL and OPTAfterTE_ABdictLL do
                    ' the same for the period just after it. Each side runs only when its
                    ' GintAfter switch is 1, and the whole section only when one of the two MAX
                    ' settings is positive.
                    If GintAfter_CLAB = 1 OrElse GintAfter_TEAB = 1 Then
                        If gintOPTAfterCLMAX > 0 OrElse gintOPTAfterTEMAX > 0 Then
                            Dim hashsetAfAB As HashSet(Of Integer)
                            If i > 1 Then
                                If i - 1 <> gintHiruyasumi Then '1限目では無い
                                    If INclass(i - 1).IntNumZero > 0 AndAlso
                                  GintAfter_CLAB = 1 AndAlso OPTBeforeCL_ABdictLL.TryGetValue(LL, hashsetAfAB) Then
                                        Select Case INclass(i - 1).IntNKJH_AR(1).intHOPT
                                            Case 10, 11, 12, 13, 20, 21, 22, 23 ' 基本授業･共通教科
                                                lngTargetLL = JUGYO(INclass(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intL
                                                If hashsetAfAB.Contains(lngTargetLL) Then
                                                    INMList(i).RType = -1 '2012.12.12
                                                    ' No inner loop encloses this point, so Continue For
                                                    ' advances the start loop, just like GoTo NEXT_i.
                                                    Continue For
                                                End If
                                            Case 30, 31, 32, 33, 40, 41, 42, 43

                                                lngA = INclass(i - 1).IntNKJH_AR(1).intNum
                                                lngB = INclass(i - 1).IntNKJH_AR(1).intJnum

                                                JCC = Sentaku(lngA).JLLdict(lngB)
                                                For Each lngttt In JCC
                                                    If hashsetAfAB.Contains(lngttt) Then
                                                        INMList(i).RType = -1 '2012.12.12
                                                        GoTo NEXT_i
                                                    End If
                                                Next
                                        End Select
                                    End If

                                    ' Teacher side of the previous-period rule, reached only when
                                    ' the class side has not already rejected the start.
                                    If INTeach(i - 1).IntNumZero > 0 AndAlso
                                      GintAfter_TEAB = 1 AndAlso OPTBeforeTE_ABdictLL.TryGetValue(LL, hashsetAfAB) Then
                                        Select Case INTeach(i - 1).IntNKJH_AR(1).intHOPT
                                            Case 10, 11, 12, 13, 20, 21, 22, 23 ' 基本授業･共通教科
                                                lngTargetLL = JUGYO(INTeach(i - 1).IntNKJH_AR(1).intNum).CRLT(0).intL
                                                If hashsetAfAB.Contains(lngTargetLL) Then
                                                    INMList(i).RType = -1 '2012.12.12
                                                    Continue For
                                                End If
                                            Case 30, 31, 32, 33, 40, 41, 42, 43

                                                lngA = INTeach(i - 1).IntNKJH_AR(1).intNum
                                                lngB = INTeach(i - 1).IntNKJH_AR(1).intJnum

                                                JCC = Sentaku(lngA).JLLdict(lngB)
                                                For Each lngttt In JCC
                                                    If hashsetAfAB.Contains(lngttt) Then
                                                        INMList(i).RType = -1 '2012.12.12
                                                        GoTo NEXT_i
                                                    End If
                                                Next

                                        End Select
                                    End If
                                End If
                            End If
                            ' Following-period side, with the same window as the other following
                            ' checks: the block must not end on the last period, and lngD must not
                            ' be the first period after gintHiruyasumi.
                            If i + jLen - 1 < gintHour AndAlso lngD <> gintHiruyasumi + 1 Then

                                If INclass(lngD).IntNumZero > 0 AndAlso
                                  GintAfter_CLAB = 1 AndAlso OPTAfterCL_ABdictLL.TryGetValue(LL, hashsetAfAB) Then
                                    Select Case INclass(lngD).IntNKJH_AR(1).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23 ' 基本授業･共通教科
                                            lngTargetLL = JUGYO(INclass(lngD).IntNKJH_AR(1).intNum).CRLT(0).intL
                                            If hashsetAfAB.Contains(lngTargetLL) Then
                                                INMList(i).RType = -1 '2012.12.12
                                                Continue For
                                            End If

                                        Case 30, 31, 32, 33, 40, 41, 42, 43

                                            lngA = INclass(lngD).IntNKJH_AR(1).intNum
                                            lngB = INclass(lngD).IntNKJH_AR(1).intJnum

                                            JCC = Sentaku(lngA).JLLdict(lngB)
                                            For Each lngttt In JCC
                                                If hashsetAfAB.Contains(lngttt) Then
                                                    INMList(i).RType = -1 '2012.12.12
                                                    GoTo NEXT_i
                                                End If
                                            Next
                                    End Select

                                End If
                                ' Teacher side of the following-period rule, using
                                ' OPTAfterTE_ABdictLL.
                                If INTeach(lngD).IntNumZero > 0 AndAlso
                                  GintAfter_TEAB = 1 AndAlso OPTAfterTE_ABdictLL.TryGetValue(LL, hashsetAfAB) Then
                                    Select Case INTeach(lngD).IntNKJH_AR(1).intHOPT
                                        Case 10, 11, 12, 13, 20, 21, 22, 23 ' 基本授業･共通教科
                                            lngTargetLL = JUGYO(INTeach(lngD).IntNKJH_AR(1).intNum).CRLT(0).intL
                                            If hashsetAfAB.Contains(lngTargetLL) Then
                                                INMList(i).RType = -1 '2012.12.12
                                                Continue For
                                            End If

                                        Case 30, 31, 32, 33, 40, 41, 42, 43

                                            lngA = INTeach(lngD).IntNKJH_AR(1).intNum
                                            lngB = INTeach(lngD).IntNKJH_AR(1).intJnum

                                            JCC = Sentaku(lngA).JLLdict(lngB)
                                            For Each lngttt In JCC
                                                If hashsetAfAB.Contains(lngttt) Then
                                                    INMList(i).RType = -1 '2012.12.12
                                                    GoTo NEXT_i
                                                End If
                                            Next
                                    End Select

                                End If
                            End If
                        End If
                    End If
                    '同一教員間の授業の流れ
                    'MAX値
                    optMAX = INTeacher.optMAX

                    ' The teacher's own optMAX takes precedence; a value of 0 or less falls back
                    ' to the day or global intOPTMAX.
                    If optMAX <= 0 Then optMAX = intOPTMAX
                    If TT > 0 Then
                        ' The maximum-load check is handed to TeachOPTMAX_Check, given the whole
                        ' day's INTeach and INMList. It is needed when an AM, PM or Kousoku limit
                        ' is set, or when optMAX applies and strZoku5 differs from the literal
                        ' tested. It does not use i, and blnOverTcls stops later starts from
                        ' repeating it.
                        If (INTeacher.optMAXAM > 0 OrElse
                                                       INTeacher.optMAXPM > 0 OrElse
                                                       INTeacher.optMAXKousoku > 0 OrElse
                                                       (INTeacher.strZoku5 <> "非常勤" AndAlso
                                                       optMAX > 0)) AndAlso
                                      intLESSONNOCount = 0 Then

                            If blnOverTcls = False Then
                                Call TeachOPTMAX_Check(jLen, TT, optMAX, INTeach, INMList, intLESSONNOCount)
                            End If
                            blnOverTcls = True

                        End If
                        ' The consecutive-run limit optREN is the teacher's optRENs when positive,
                        ' otherwise the day or global value.
                        If INTeacher.optRENs > 0 Then
                            optREN = INTeacher.optRENs 'intOPTRENカリキュラム定数に変更2015.10.11
                        Else
                            optREN = intOPTREN 'intOPTRENカリキュラム定数に変更2015.10.11
                        End If

                        ' intRENBRK is non-zero only when both gintOPTRENBRK and the teacher's
                        ' optRENBRK are non-zero. While it is 0, period gintHiruyasumi breaks a
                        ' run, so periods beyond it are not added.
                        intRENBRK = gintOPTRENBRK * INTeacher.optRENBRK
                        ' Applied only when the teacher lacks optRENZOK, a limit exists and the
                        ' lesson is counted. With prin.gintOBIFLG <= 0 the run is measured within
                        ' this day; otherwise it continues across day ends.
                        If INTeacher.optRENZOK = 0 AndAlso optREN > 0 AndAlso intLESSONNOCount = 0 Then
                            If prin.gintOBIFLG <= 0 Then


                                ' lngCount starts with the block's own periods and then adds the
                                ' teacher's occupied, counted periods (IntCountOrNot = 0) on each
                                ' side. An empty or uncounted period ends the run in that
                                ' direction.
                                lngCount = jLen

                                If i > 0 Then

                                    For j = i - 1 To 1 Step -1

                                        ' When the block starts after gintHiruyasumi and breaks
                                        ' apply, the backward walk stops before period
                                        ' gintHiruyasumi.
                                        If intRENBRK = 0 AndAlso i > gintHiruyasumi AndAlso j = gintHiruyasumi Then
                                            Exit For
                                        End If


                                        If INTeach(j).IntNumZero > 0 AndAlso
                                       INTeach(j).IntCountOrNot = 0 Then

                                            lngCount += 1
                                        Else
                                            Exit For
                                        End If

                                        If j = gintHiruyasumi + 1 AndAlso (intRENBRK = 0) > optREN Then
                                            Exit For
                                        End If

                                    Next
                                End If


                                If intRENBRK = 0 AndAlso i > gintHiruyasumi AndAlso i + 1 = gintHiruyasumi Then

                                    lngCount = 0
                                End If

                                ' Handles a block that straddles gintHiruyasumi while breaks
                                ' apply. First the morning run, block included, is checked against
                                ' optREN; then only the block's periods after the boundary carry
                                ' into the forward count. Example: gintHiruyasumi = 4, i = 4 and
                                ' jLen = 2 give lngCount = 4 + 2 - 4 - 1 = 1, the single period 5.
                                If intRENBRK = 0 AndAlso i <= gintHiruyasumi AndAlso i + jLen > gintHiruyasumi Then
                                    If lngCount > optREN AndAlso optREN > 0 Then
                                        INMList(i).RType = -1
                                        GoTo NEXT_i

                                    End If

                                    If i <= gintHiruyasumi AndAlso i - gintHiruyasumi + jLen > 1 Then
                                        lngCount = i + jLen - gintHiruyasumi - 1
                                    End If
                                End If

                                ' Forward walk from the period after the block, unless that period
                                ' is the first after gintHiruyasumi and breaks apply. For a
                                ' morning block with breaks applying, period gintHiruyasumi is
                                ' still counted and the walk stops there.
                                If i + jLen <= gintHour AndAlso
                                                (i + jLen <> gintHiruyasumi + 1 OrElse intRENBRK <> 0) Then
                                    For j = i + jLen To gintHour

                                        If INTeach(j).IntNumZero > 0 AndAlso
                                        INTeach(j).IntCountOrNot = 0 Then

                                            lngCount += 1
                                        Else
                                            Exit For
                                        End If
                                        lngH = j

                                        If intRENBRK = 0 AndAlso
                                       i <= gintHiruyasumi AndAlso j = gintHiruyasumi Then
                                            Exit For

                                        End If
                                    Next
                                End If


                                ' Example: optREN = 3, gintHiruyasumi = 4, breaks apply, the
                                ' teacher is busy in counted periods 1 and 2, and i = 3 with jLen
                                ' = 1. The backward walk gives 3. If period 4 is busy too the
                                ' total becomes 4 > 3 and the start is rejected; if it is free, 3
                                ' passes.
                                If lngCount > optREN AndAlso optREN > 0 Then

                                    INMList(i).RType = -1
                                    GoTo NEXT_i

                                End If
                            Else
                                ' Cross-day variant. The run is followed forward from the block's
                                ' last period and backward from its first, at most optREN - jLen +
                                ' 1 steps each way. Periods whose base grid value is 0, 17 or 57
                                ' are skipped. It reads the full INM and InTeach2020 grids of
                                ' other days, not the day slices.
                                lngCount = jLen
                                lngH = i + jLen - 1
                                lngK = iDD
                                For j = 1 To optREN - jLen + 1

                                    '自分の後

                                    lngH += 1
                                    ' Wrap example: with gintHour = 6 and gintDay = 5, stepping
                                    ' past period 6 of day 5 lands on period 1 of day 1. The
                                    ' backward walk wraps the opposite way.
                                    If lngH > gintHour Then lngH = 1 : lngK += 1 : If lngK > gintDay Then lngK = 1
                                    Do Until (gintKihon.iNM(lngK, lngH) <> 0 AndAlso gintKihon.iNM(lngK, lngH) <> 17) AndAlso gintKihon.iNM(lngK, lngH) <> 57
                                        lngH += 1
                                        If lngH > gintHour Then lngH = 1 : lngK += 1 : If lngK > gintDay Then lngK = 1

                                    Loop
                                    If InTeach2020(TT).DDHH(lngK)(lngH).IntNumZero > 0 OrElse
                 (lngH = i AndAlso lngK = iDD) Then
                                        ' Finds the lesson of an occupied period. A single entry
                                        ' gives its own lesson; a group slot gives TT's entry,
                                        ' preferring the first whose lesson has intNOCount 0.
                                        If InTeach2020(TT).DDHH(lngK)(lngH).IntNKJH_AR(1).intHOPT < 29 Then
                                            lngLessonNums = JUGYO(InTeach2020(TT).DDHH(lngK)(lngH).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        Else
                                            lngA = InTeach2020(TT).DDHH(lngK)(lngH).IntNKJH_AR(1).intNum

                                            intSentakuCRLTMAX = Sentaku(lngA).intCRLTMAX
                                            For k = 1 To intSentakuCRLTMAX
                                                If Sentaku(lngA).CRLT(k).intT = TT Then
                                                    lngLessonNums = Sentaku(lngA).CRLT(k).intL
                                                    If Lesson(lngLessonNums).intNOCount = 0 Then Exit For

                                                End If
                                            Next


                                        End If

                                        ' Only counted lessons extend the run; an uncounted lesson
                                        ' or an empty period ends the walk in this direction.
                                        If Lesson(lngLessonNums).intNOCount = 0 Then

                                            ' A period flagged Bol62 always counts when
                                            ' TENAOSI.TenaLEVEL > 1. Otherwise it counts only if
                                            ' its occupant's intKnum differs from knum, and a
                                            ' matching intKnum ends the walk.
                                            If INM(lngK)(lngH).Bol62 Then
                                                If TENAOSI.TenaLEVEL > 1 Then
                                                    lngCount += 1
                                                Else
                                                    If InTeach2020(TT).DDHH(lngK)(lngH).IntNKJH_AR(1).intKnum <> knum Then
                                                        lngCount += 1
                                                    Else
                                                        Exit For
                                                    End If
                                                End If
                                            Else


                                                ' Reaching the block's own start after wrapping all
                                                ' the way round adds its jLen periods.
                                                If lngH = i AndAlso lngK = iDD Then
                                                    lngCount += jLen
                                                Else
                                                    If INM(lngK)(lngH).Bol62 AndAlso
                                                            InTeach2020(TT).DDHH(lngK)(lngH).IntNKJH_AR(1).intNum = JJ Then
                                                        Exit For
                                                    Else
                                                        lngCount += 1
                                                    End If
                                                End If

                                            End If
                                        Else
                                            Exit For
                                        End If
                                    Else

                                        Exit For
                                    End If
                                Next
                                ' Backward walk from the block's start with the same counting
                                ' rules; lngCount keeps accumulating from the forward walk.
                                lngH = i
                                lngK = iDD
                                For j = 1 To optREN - jLen + 1
                                    '自分の前
                                    lngH -= 1 : If lngH < 1 Then lngH = gintHour : lngK -= 1 : If lngK < 1 Then lngK = gintDay
                                    Do Until (gintKihon.iNM(lngK, lngH) <> 0 AndAlso gintKihon.iNM(lngK, lngH) <> 17) AndAlso gintKihon.iNM(lngK, lngH) <> 57
                                        lngH -= 1 : If lngH < 1 Then lngH = gintHour : lngK -= 1 : If lngK < 1 Then lngK = gintDay

                                    Loop
                                    If InTeach2020(TT).DDHH(lngK)(lngH).IntNumZero > 0 OrElse
                 (lngH = i AndAlso lngK = iDD) Then
                                        If InTeach2020(TT).DDHH(lngK)(lngH).IntNKJH_AR(1).intHOPT < 29 Then
                                            lngLessonNums = JUGYO(InTeach2020(TT).DDHH(lngK)(lngH).IntNKJH_AR(1).intNum).CRLT(0).intL
                                        Else
                                            lngA = InTeach2020(TT).DDHH(lngK)(lngH).IntNKJH_AR(1).intNum

                                            intSentakuCRLTMAX = Sentaku(lngA).intCRLTMAX
                                            For k = 1 To intSentakuCRLTMAX
                                                If Sentaku(lngA).CRLT(k).intT = TT Then
                                                    lngLessonNums = Sentaku(lngA).CRLT(k).intL
                                                    If Lesson(lngLessonNums).intNOCount = 0 Then Exit For
                                                End If
                                            Next


                                        End If


                                        If Lesson(lngLessonNums).intNOCount = 0 Then

                                            If INM(lngK)(lngH).Bol62 Then
                                                If TENAOSI.TenaLEVEL > 1 Then
                                                    lngCount += 1
                                                Else
                                                    If InTeach2020(TT).DDHH(lngK)(lngH).IntNKJH_AR(1).intKnum <> knum Then
                                                        lngCount += 1
                                                    Else
                                                        Exit For
                                                    End If
                                                End If
                                            Else

                                                If lngH = i AndAlso lngK = iDD Then
                                                    lngCount += jLen
                                                Else
                                                    If INM(lngK)(lngH).Bol62 AndAlso
                                                           InTeach2020(TT).DDHH(lngK)(lngH).IntNKJH_AR(1).intNum = JJ Then
                                                        Exit For
                                                    Else
                                                        lngCount += 1
                                                    End If
                                                End If

                                            End If
                                        Else
                                            Exit For
                                        End If
                                    Else
                                        Exit For
                                    End If

                                Next

                                ' The block plus both walks is compared with optREN. Rejection
                                ' writes INM(iDD)(i), the same element as INMList(i), and Continue
                                ' For moves on to the next start.
                                If lngCount > optREN AndAlso optREN > 0 Then

                                    INM(iDD)(i).RType = -1
                                    Continue For
                                End If
                            End If
                        End If

                        ' Free-period requirement. It applies when the global gintOPT1JKN is set
                        ' and the teacher's opt1JKN is 0, or the teacher has its own optNJKN,
                        ' provided the lesson is counted and the day sets no intOPT1JKN. AndAlso
                        ' binds tighter than OrElse, so the first two conditions pair as written.
                        If (gintOPT1JKN > 0 AndAlso INTeacher.opt1JKN = 0 OrElse
                                           INTeacher.optNJKN > 0) AndAlso intLESSONNOCount = 0 AndAlso intOPT1JKN = -1 Then
                            ' lngCount collects the teacher's free periods of the day outside the
                            ' block. Those are empty periods whose teacher option is positive and
                            ' below 89 (any positive value when gintOPT1JKI or opt1JKin is 1),
                            ' plus occupied periods whose entry is uncounted (IntCountOrNot = 1).
                            ' lngY3 counts those up to gintHiruyasumi, or up to 4 when
                            ' gintHiruyasumi is 0 or less.
                            lngCount = 0
                            lngY3 = 0
                            For j = 1 To gintHour

                                ' The block's own periods never count as free, since placing the
                                ' lesson would fill them.
                                If j >= i AndAlso j <= i + jLen - 1 Then
                                    Continue For
                                End If
                                If INTeach(j).IntNumZero = 0 AndAlso
                                       INTeacher.iOPT.iNM(iDD, j) > 0 Then
                                    If INTeacher.iOPT.iNM(iDD, j) < 89 OrElse
                                        gintOPT1JKI = 1 OrElse
                                        INTeacher.opt1JKin = 1 Then

                                        lngCount += 1
                                        If j <= gintHiruyasumi OrElse j <= 4 AndAlso
                                            gintHiruyasumi <= 0 Then

                                            lngY3 += 1
                                        End If

                                    End If
                                Else
                                    If INTeach(j).IntCountOrNot = 1 Then
                                        lngCount += 1
                                        If j <= gintHiruyasumi OrElse j <= 4 AndAlso
                                        gintHiruyasumi <= 0 Then

                                            lngY3 += 1
                                        End If
                                    End If
                                End If

                            Next
                            ' Rejects when too few free periods would remain. Under the global
                            ' rule (teacher has neither opt1JKN nor optNJKN) fewer than
                            ' gintOPT1JKN rejects, and under the teacher's rule fewer than
                            ' optNJKN. Example: optNJKN = 2 with one free period gives 1 <= 1, so
                            ' the start is rejected.
                            If gintOPT1JKN > 0 AndAlso INTeacher.opt1JKN = 0 AndAlso INTeacher.optNJKN <= 0 Then
                                If lngCount <= gintOPT1JKN - 1 Then
                                    INMList(i).RType = -1
                                    GoTo NEXT_i
                                End If
                            End If
                            If INTeacher.optNJKN > 0 AndAlso
                                lngCount <= INTeacher.optNJKN - 1 Then

                                INMList(i).RType = -1
                                GoTo NEXT_i
                            End If
                            ' With gintOPTGOZEN or the teacher's optGOZEN set, at least one of
                            ' those free periods must fall in the early part counted by lngY3.
                            If (gintOPTGOZEN > 0 OrElse INTeacher.optGOZEN > 0) AndAlso lngY3 = 0 AndAlso
                                (gintOPT1JKN > 0 AndAlso INTeacher.opt1JKN <= 0 OrElse
                                INTeacher.optNJKN > 0) Then
                                INMList(i).RType = -1
                                GoTo NEXT_i
                            End If
                        End If
                    End If

                    If INTeacher.optONAJ = 1 AndAlso intLESSONNOCount = 0 Then '同一時間に複数のクラスが入らない
                        For j = 1 To gintHour '
                            ' The other periods of the day (only the start period itself is
                            ' excluded) are searched for a counted lesson of class CC taught by
                            ' this teacher. Bol62 periods are ignored unless TENAOSI.TenaLEVEL >
                            ' 1.
                            If j <> i AndAlso INTeach(j).IntNumZero > 0 AndAlso
                                (Not INMList(j).Bol62 OrElse TENAOSI.TenaLEVEL > 1) Then
                                If INTeach(j).IntNKJH_AR(1).intHOPT < 29 Then
                                    If CC = JUGYO(INTeach(j).IntNKJH_AR(1).intNum).CRLT(0).intC _
                                        AndAlso INTeach(j).IntCountOrNot <> 1 Then


                                        INMList(i).RType = -1
                                        GoTo NEXT_i
                                    End If
                                Else
                                    lngA = INTeach(j).IntNKJH_AR(1).intNum
                                    lngB = INTeach(j).IntNKJH_AR(1).intJnum
                                    ' A group slot matches only when all three dictionaries hold
                                    ' the slot, it is counted, and both CC and TT are listed for
                                    ' it.
                                    If Sentaku(lngA).JCCdict.ContainsKey(lngB) AndAlso
                                        Sentaku(lngA).JTTdict.ContainsKey(lngB) AndAlso
                                        Sentaku(lngA).JOPT_NoCountOrnot.ContainsKey(lngB) AndAlso
                                        Sentaku(lngA).JOPT_NoCountOrnot(lngB) <> 1 Then

                                        If Array.Exists(Sentaku(lngA).JCCdict(lngB), Function(cls) cls = CC) _
                                            AndAlso Array.Exists(Sentaku(lngA).JTTdict(lngB), Function(tch) tch = TT) Then


                                            INMList(i).RType = -1
                                            GoTo NEXT_i
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If

                    '部屋

                    If intRoomOpt > 0 AndAlso RR > 0 Then
                        ' intNoGakkouRenzoku checks three places in the room: the period before,
                        ' the block's own periods (only when jLen and intLEN both exceed 1) and
                        ' the period after. An entry whose class has a different school rejects
                        ' the start. Every entry of the cell is checked; single lessons need both
                        ' schools non-zero, group slots only the listed class's.
                        If Room(RR).intNoGakkouRenzoku > 0 Then

                            If i > 1 AndAlso i - 1 <> gintHiruyasumi Then '1限目では無い

                                With InRoom2020(RR).DDHH(iDD)(i - 1)
                                    If .IntNumZero > 0 Then '直前にコマがある
                                        For jk = 1 To .IntNumZero
                                            Select Case .IntNKJH_AR(jk).intHOPT

                                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                                    '単独授業が入っているとき
                                                    If Class_Renamed(JUGYO(.IntNKJH_AR(jk).intNum).CRLT(0).intC).intSchool <> 0 AndAlso
                                                        Class_Renamed(CC).intSchool <> 0 AndAlso
                                                             Class_Renamed(CC).intSchool <> Class_Renamed(JUGYO(.IntNKJH_AR(jk).intNum).CRLT(0).intC).intSchool Then
                                                        INMList(i).RType = -1
                                                        GoTo NEXT_i
                                                    End If

                                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                                    lngA = .IntNKJH_AR(jk).intNum
                                                    lngB = .IntNKJH_AR(jk).intJnum

                                                    If Sentaku(lngA).JCCdict.TryGetValue(lngB, JCC) Then
                                                        For kj = 0 To JCC.Length - 1
                                                            lngttt = JCC(kj)
                                                            If Class_Renamed(lngttt).intSchool <> 0 AndAlso
                                                           Class_Renamed(lngttt).intSchool <> Class_Renamed(CC).intSchool Then

                                                                INMList(i).RType = -1
                                                                GoTo NEXT_i
                                                            End If
                                                        Next
                                                    End If
                                            End Select
                                        Next
                                    End If
                                End With
                            End If


                            ' Room periods inside the block matter only when the room takes more
                            ' than one entry and the block spans several periods.
                            If jLen > 1 AndAlso Room(RR).intLEN > 1 Then
                                For jk = 1 To jLen
                                    If i + jk - 1 <= gintHour Then
                                        With InRoom2020(RR).DDHH(iDD)(i + jk - 1)
                                            If .IntNumZero > 0 Then

                                                For kk = 1 To .IntNumZero
                                                    Select Case .IntNKJH_AR(kk).intHOPT
                                                        Case 10, 11, 12, 13, 20, 21, 22, 23

                                                            If Class_Renamed(JUGYO(.IntNKJH_AR(kk).intNum).CRLT(0).intC).intSchool <> 0 AndAlso
                                                        Class_Renamed(CC).intSchool <> 0 AndAlso
                                                             Class_Renamed(CC).intSchool <> Class_Renamed(JUGYO(.IntNKJH_AR(kk).intNum).CRLT(0).intC).intSchool Then
                                                                INMList(i).RType = -1
                                                                GoTo NEXT_i
                                                            End If

                                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                                            lngA = .IntNKJH_AR(kk).intNum
                                                            lngB = .IntNKJH_AR(kk).intJnum

                                                            If Sentaku(lngA).JCCdict.TryGetValue(lngB, JCC) Then
                                                                For kj = 0 To JCC.Length - 1
                                                                    lngttt = JCC(kj)
                                                                    If Class_Renamed(lngttt).intSchool <> 0 AndAlso
                                                                Class_Renamed(lngttt).intSchool <> Class_Renamed(CC).intSchool Then
                                                                        INMList(i).RType = -1 '
                                                                        GoTo NEXT_i
                                                                    End If
                                                                Next
                                                            End If
                                                    End Select
                                                Next
                                            End If
                                        End With
                                    End If
                                Next
                            End If


                            ' lngD <= gintHour keeps the index within the day. As elsewhere, the
                            ' first period after gintHiruyasumi is not treated as adjacent.
                            If lngD <= gintHour AndAlso lngD <> gintHiruyasumi + 1 Then



                                With InRoom2020(RR).DDHH(iDD)(lngD)
                                    If .IntNumZero > 0 Then '直後にコマがある
                                        For jk = 1 To .IntNumZero
                                            Select Case .IntNKJH_AR(jk).intHOPT
                                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                                    If Class_Renamed(JUGYO(.IntNKJH_AR(jk).intNum).CRLT(0).intC).intSchool <> 0 Then


                                                        If Class_Renamed(CC).intSchool <> 0 AndAlso
                                                        Class_Renamed(CC).intSchool <> Class_Renamed(JUGYO(.IntNKJH_AR(jk).intNum).CRLT(0).intC).intSchool Then
                                                            '2019


                                                            INMList(i).RType = -1

                                                            GoTo NEXT_i
                                                        End If

                                                    End If

                                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                                    lngA = .IntNKJH_AR(jk).intNum
                                                    lngB = .IntNKJH_AR(jk).intJnum
                                                    If Sentaku(lngA).JCCdict.TryGetValue(lngB, JCC) Then
                                                        For kj = 0 To JCC.Length - 1
                                                            lngttt = JCC(kj)
                                                            If Class_Renamed(lngttt).intSchool <> 0 AndAlso
                                                            Class_Renamed(lngttt).intSchool <> Class_Renamed(CC).intSchool Then
                                                                '2019
                                                                INMList(i).RType = -1 '

                                                                GoTo NEXT_i
                                                            End If
                                                        Next

                                                    End If

                                            End Select
                                        Next
                                    End If
                                End With
                            End If

                        End If


                        ' intNoGakunenRenzoku checks the same three positions, comparing strZoku1
                        ' instead of school; both values must be non-empty for a rejection.
                        If Room(RR).intNoGakunenRenzoku > 0 Then

                            If i > 1 AndAlso i - 1 <> gintHiruyasumi Then '1限目では無い

                                With InRoom2020(RR).DDHH(iDD)(i - 1)
                                    If .IntNumZero > 0 Then '直前にコマがある
                                        For jk = 1 To .IntNumZero
                                            Select Case .IntNKJH_AR(jk).intHOPT

                                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                                    '単独授業が入っているとき
                                                    If Class_Renamed(JUGYO(.IntNKJH_AR(jk).intNum).CRLT(0).intC).strZoku1 <> "" Then
                                                        If Class_Renamed(CC).strZoku1 <> "" AndAlso
                                                             Class_Renamed(CC).strZoku1 <> Class_Renamed(JUGYO(.IntNKJH_AR(jk).intNum).CRLT(0).intC).strZoku1 Then
                                                            INMList(i).RType = -1

                                                            GoTo NEXT_i
                                                        End If
                                                    End If

                                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                                    lngA = .IntNKJH_AR(jk).intNum
                                                    lngB = .IntNKJH_AR(jk).intJnum
                                                    If Sentaku(lngA).JCCdict.TryGetValue(lngB, JCC) Then
                                                        For kj = 0 To JCC.Length - 1
                                                            lngttt = JCC(kj)
                                                            If Class_Renamed(CC).strZoku1 <> "" AndAlso Class_Renamed(lngttt).strZoku1 <> "" AndAlso Class_Renamed(lngttt).strZoku1 <> Class_Renamed(CC).strZoku1 Then
                                                                '2019

                                                                INMList(i).RType = -1

                                                                GoTo NEXT_i
                                                            End If
                                                        Next

                                                    End If

                                            End Select
                                        Next
                                    End If
                                End With
                            End If


                            ' Inside the block, again only for multi-period blocks in a room
                            ' taking more than one entry.
                            If jLen > 1 AndAlso Room(RR).intLEN > 1 Then
                                For jk = 1 To jLen
                                    If i + jk - 1 <= gintHour Then

                                        With InRoom2020(RR).DDHH(iDD)(i + jk - 1)
                                            If .IntNumZero > 0 Then
                                                For kk = 1 To .IntNumZero
                                                    Select Case .IntNKJH_AR(kk).intHOPT
                                                        Case 10, 11, 12, 13, 20, 21, 22, 23
                                                            If Class_Renamed(JUGYO(.IntNKJH_AR(kk).intNum).CRLT(0).intC).strZoku1 <> "" _
                                                                Then
                                                                If Class_Renamed(CC).strZoku1 <> "" AndAlso
                                                                Class_Renamed(CC).strZoku1 <> Class_Renamed(JUGYO(.IntNKJH_AR(kk).intNum).CRLT(0).intC).strZoku1 Then
                                                                    INMList(i).RType = -1
                                                                    GoTo NEXT_i
                                                                End If
                                                            End If
                                                        Case 30, 31, 32, 33, 40, 41, 42, 43
                                                            lngA = .IntNKJH_AR(kk).intNum
                                                            lngB = .IntNKJH_AR(kk).intJnum
                                                            If Sentaku(lngA).JCCdict.TryGetValue(lngB, JCC) Then
                                                                For kj = 0 To JCC.Length - 1
                                                                    lngttt = JCC(kj)
                                                                    If Class_Renamed(CC).strZoku1 <> "" AndAlso Class_Renamed(lngttt).strZoku1 <> "" Then
                                                                        If Class_Renamed(lngttt).strZoku1 <> Class_Renamed(CC).strZoku1 Then

                                                                            INMList(i).RType = -1
                                                                            GoTo NEXT_i
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                    End Select
                                                Next
                                            End If
                                        End With
                                    End If
                                Next
                            End If

                            ' Room's following period at lngD, with the same bound and boundary
                            ' guard as the school version.
                            If lngD <= gintHour AndAlso lngD <> gintHiruyasumi + 1 Then
                                With InRoom2020(RR).DDHH(iDD)(lngD)
                                    If .IntNumZero > 0 Then '直後にコマがある
                                        For jk = 1 To .IntNumZero
                                            Select Case .IntNKJH_AR(jk).intHOPT
                                                Case 10, 11, 12, 13, 20, 21, 22, 23
                                                    If Class_Renamed(JUGYO(.IntNKJH_AR(jk).intNum).CRLT(0).intC).strZoku1 <> "" _
                                                        Then
                                                        If Class_Renamed(CC).strZoku1 <> "" AndAlso
                                                        Class_Renamed(CC).strZoku1 <> Class_Renamed(JUGYO(.IntNKJH_AR(jk).intNum).CRLT(0).intC).strZoku1 Then
                                                            INMList(i).RType = -1
                                                            GoTo NEXT_i
                                                        End If
                                                    End If

                                                Case 30, 31, 32, 33, 40, 41, 42, 43
                                                    lngA = .IntNKJH_AR(jk).intNum
                                                    lngB = .IntNKJH_AR(jk).intJnum
                                                    If Sentaku(lngA).JCCdict.TryGetValue(lngB, JCC) Then
                                                        For kj = 0 To JCC.Length - 1
                                                            lngttt = JCC(kj)
                                                            If Class_Renamed(CC).strZoku1 <> "" AndAlso Class_Renamed(lngttt).strZoku1 <> "" Then
                                                                If Class_Renamed(lngttt).strZoku1 <> Class_Renamed(CC).strZoku1 Then

                                                                    INMList(i).RType = -1
                                                                    GoTo NEXT_i
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                            End Select
                                        Next
                                    End If
                                End With

                            End If

                        End If

                        ' Sharing rules for each covered period of a room that takes more than one
                        ' entry. intRNoGakkouTime = 1 rejects a co-occupant of a different school,
                        ' and any other positive value rejects one of the same school. Example:
                        ' intRNoGakkouTime = 2 and both schools 3 give (3 <> 3) = (2 = 1), False =
                        ' False, so the start is rejected.
                        For jk = 1 To jLen
                            If i + jk - 1 <= gintHour Then
                                With InRoom2020(RR).DDHH(iDD)(i + jk - 1)
                                    If Room(RR).intLEN > 1 AndAlso .IntNumZero > 0 Then
                                        If Room(RR).intRNoGakkouTime > 0 Then
                                            For kk = 1 To .IntNumZero

                                                Select Case .IntNKJH_AR(kk).intHOPT
                                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                                        If Class_Renamed(CC).intSchool <> 0 AndAlso
                                                            Class_Renamed(JUGYO(.IntNKJH_AR(kk).intNum).CRLT(0).intC).intSchool <> 0 Then
                                                            If ((Class_Renamed(CC).intSchool <> Class_Renamed(JUGYO(.IntNKJH_AR(kk).intNum).CRLT(0).intC).intSchool) = (Room(RR).intRNoGakkouTime = 1)) Then
                                                                INMList(i).RType = -1
                                                                GoTo NEXT_i
                                                            End If
                                                        End If

                                                    Case 30, 31, 32, 33, 40, 41, 42, 43

                                                        lngA = .IntNKJH_AR(kk).intNum
                                                        lngB = .IntNKJH_AR(kk).intJnum
                                                        If Sentaku(lngA).JCCdict.TryGetValue(lngB, JCC) Then
                                                            For kj = 0 To JCC.Length - 1
                                                                lngttt = JCC(kj)

                                                                If Class_Renamed(lngttt).intSchool <> 0 Then
                                                                    If (Class_Renamed(lngttt).intSchool <> Class_Renamed(CC).intSchool) = (Room(RR).intRNoGakkouTime = 1) Then
                                                                        INMList(i).RType = -1
                                                                        GoTo NEXT_i
                                                                    End If
                                                                End If
                                                            Next
                                                        End If
                                                End Select
                                            Next


                                        End If

                                        ' intRNoGakunenTime applies the same pairing to strZoku1.
                                        ' With value 1 a different non-empty strZoku1 rejects;
                                        ' with any other positive value an equal one does.
                                        If Room(RR).intRNoGakunenTime > 0 Then
                                            For kk = 1 To .IntNumZero

                                                Select Case .IntNKJH_AR(kk).intHOPT
                                                    Case 10, 11, 12, 13, 20, 21, 22, 23
                                                        If Class_Renamed(CC).strZoku1 <> "" AndAlso
                                                        Class_Renamed(JUGYO(.IntNKJH_AR(kk).intNum).CRLT(0).intC).strZoku1 <> "" Then
                                                            '※同一学年時限チェック※
                                                            If (Class_Renamed(CC).strZoku1 <> Class_Renamed(JUGYO(.IntNKJH_AR(kk).intNum).CRLT(0).intC).strZoku1) = (Room(RR).intRNoGakunenTime = 1) Then
                                                                INMList(i).RType = -1
                                                                GoTo NEXT_i
                                                            End If

                                                        End If

                                                    Case 30, 31, 32, 33, 40, 41, 42, 43

                                                        lngA = .IntNKJH_AR(kk).intNum
                                                        lngB = .IntNKJH_AR(kk).intJnum
                                                        If Sentaku(lngA).JCCdict.TryGetValue(lngB, JCC) Then
                                                            For kj = 0 To JCC.Length - 1
                                                                lngttt = JCC(kj)
                                                                If Class_Renamed(lngttt).strZoku1 <> "" Then
                                                                    If (Class_Renamed(lngttt).strZoku1 <> Class_Renamed(CC).strZoku1) = (Room(RR).intRNoGakunenTime = 1) Then
                                                                        INMList(i).RType = -1
                                                                        GoTo NEXT_i
                                                                    End If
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
' Target of every per-start GoTo. The start keeps whatever RType and Canremove it has been given,
' and the loop moves on to the next period.
NEXT_i:
NEXT_iX:
            End If
        Next

    End Sub

End Module
