' Checks where a proposed lecture placement may go in a day-by-hour grid of INMSet cells. Blocked
' cells get RType -1, and in the two Next functions also a BolAR index for the reason: 51 mask, 52
' teacher, 53 class, 54 lesson, 98 differing intJnum and intKnum, and 99 for a length or
' class/lesson failure. The J functions read the lecture from Define.JUGYO through a single CRLT
' entry; the S functions read it from Define.Sentaku through per-lecture lists of teachers,
' classes, rooms and lessons. The J functions test whole-grid blocks first, while the S functions
' test them after the mask, the length count and the Bol62 marking. Every path that is not blocked
' ends in a per-day pass (pcFlow, pcSelKKFlow or fChkJ2020AutoNext) run through Parallel.For or
' Parallel.ForEach, with fChkObi2026 run beforehand when prin.gintOBIFLG is positive. The local
' wkARI refers to the same jagged array as the caller's sTenaARI, so every cell write reaches the
' caller.
Option Explicit On

Imports System
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Threading.Tasks

Partial Module AI2020

    '次講座
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Friend Function fChkJ2020Next(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef sTenaARI As INMSet()()) As Integer

        ' Works on the caller's grid through wkARI and returns wkCnt, which stays 0 on every early
        ' exit and is otherwise whatever the pcFlow day pass leaves in it.
        Static bolAutoMode As Boolean = True

        If Define.GIntCPUCores <= Define.gintDay AndAlso bolAutoMode OrElse prin.gintOBIFLG > 0 Then
            bolAutoMode = False
        Else
            bolAutoMode = True
        End If

        Dim wkARI As INMSet()()
        Dim wkTeian As TENAOSI.tblTEIAN
        Dim wkLEN As Integer
        Dim wkJnum As Integer
        Dim wkC As Integer
        Dim wkR As Integer
        Dim wkL As Integer
        Dim wkT As Integer
        Dim wkKnum As Integer
        Dim wkLknum As Integer
        Dim wkCnt As Integer
        Dim i As Integer

        ' A local copy is needed because Visual Basic lambdas cannot use ByRef parameters; wkARI
        ' still refers to the same array object, so writes through it reach the caller.
        wkARI = sTenaARI
        ' wkKnum is taken from intJnum and wkLknum from intKnum; the length count below matches
        ' wkKnum against intNKJH(i).intJnum, and the mismatch check compares the two.
        wkJnum = TenaTEIAN.intNum
        wkKnum = TenaTEIAN.intJnum
        wkLknum = TenaTEIAN.intKnum
        wkLEN = TenaTEIAN.intLEN

        ' Only the first CRLT entry supplies the class, room, lesson and teacher indices used by
        ' the prohibition checks.
        wkC = Define.JUGYO(wkJnum).CRLT(0).intC
        wkR = Define.JUGYO(wkJnum).CRLT(0).intR
        wkL = Define.JUGYO(wkJnum).CRLT(0).intL
        wkT = Define.JUGYO(wkJnum).CRLT(0).intT

        '先生禁の確認
        If Define.gintTeachMASK > 0 AndAlso Define.Teach(wkT).optMASK > 0 Then
            ' A masked teacher blocks every cell of every day with flag 52 and exits with 0,
            ' skipping all later checks; the class, lesson and mismatch checks below follow the
            ' same all-or-nothing pattern with flags 53, 54 and 98, and the first one that matches
            ' wins.
            wkCnt = 0
            Dim wkDay As Integer
            Dim wkHour As Integer
            '曜日・時限数ループ
            For wkDay = 1 To Define.gintDay
                For wkHour = 1 To Define.gintHour
                    With wkARI(wkDay)(wkHour)
                        .RType = -1
                        .BolAR(52) = True
                    End With
                Next
            Next
            GoTo fChkJ2020Next_Exit
        End If

        '級禁！
        If Define.gintClassMASK > 0 AndAlso Define.Class_Renamed(wkC).optMASK > 0 Then
            wkCnt = 0
            Dim wkDay As Integer
            Dim wkHour As Integer
            '曜日・時限数ループ
            For wkDay = 1 To Define.gintDay
                For wkHour = 1 To Define.gintHour
                    With wkARI(wkDay)(wkHour)
                        .RType = -1
                        .BolAR(53) = True
                    End With
                Next
            Next
            GoTo fChkJ2020Next_Exit
        End If

        '講禁！
        If Define.gintLessonMASK > 0 AndAlso Define.Lesson(wkL).optMASK > 0 Then
            wkCnt = 0
            Dim wkDay As Integer
            Dim wkHour As Integer
            '曜日・時限数ループ
            For wkDay = 1 To Define.gintDay
                For wkHour = 1 To Define.gintHour
                    With wkARI(wkDay)(wkHour)
                        .RType = -1
                        .BolAR(54) = True
                    End With
                Next
            Next
            GoTo fChkJ2020Next_Exit
        End If

        '同授禁
        If wkKnum <> wkLknum Then
            ' Differing intJnum and intKnum of the proposal block the whole grid under flag 98.
            wkCnt = 0
            Dim wkDay As Integer
            Dim wkHour As Integer
            '曜日・時限数ループ
            For wkDay = 1 To Define.gintDay
                For wkHour = 1 To Define.gintHour
                    With wkARI(wkDay)(wkHour)
                        .RType = -1
                        .BolAR(98) = True
                    End With
                Next
            Next
            GoTo fChkJ2020Next_Exit
        End If

        'マスク禁！
        If Define.gintMASK.iNM(0, 0) > 0 Then
            ' iNM(0,0) works as a switch: only when it is positive are the per-cell entries
            ' iNM(day, hour) read, and each positive one blocks just that cell with flag 51 while
            ' other cells stay open.
            Dim wkDay As Integer
            Dim wkHour As Integer

            '曜日・時限数ループ
            For wkDay = 1 To Define.gintDay
                For wkHour = 1 To Define.gintHour
                    If Define.gintMASK.iNM(wkDay, wkHour) > 0 Then
                        With wkARI(wkDay)(wkHour)
                            .RType = -1
                            .BolAR(51) = True
                        End With
                    End If
                Next
            Next

            ' Under TeachTeNaMode 1 with gintSMASK 1, a masked start cell of the proposal itself
            ' blocks the whole grid with flag 51 and exits; a start day or hour of 0 skips this
            ' test because both must be positive.
            If TENAOSI.TeachTeNaMode = 1 AndAlso Define.gintSMASK = 1 Then
                If TenaTEIAN.intSDD > 0 AndAlso TenaTEIAN.intSHH > 0 AndAlso _
                   Define.gintMASK.iNM(TenaTEIAN.intSDD, TenaTEIAN.intSHH) > 0 Then
                    'マスク禁のまま
                    'サンプル定案がマスク禁は、下記のループを全部実行します。
                    For wkDay = 1 To Define.gintDay
                        For wkHour = 1 To Define.gintHour
                            With wkARI(wkDay)(wkHour)
                                .RType = -1
                                .BolAR(51) = True
                            End With
                        Next
                    Next
                    GoTo fChkJ2020Next_Exit
                End If
            End If
        End If

        ' A zero intLEN means the length is derived by counting the lecture's intNKJH entries
        ' whose intJnum equals wkKnum, with a floor of 1. Example: numMAX = 4 with two matching
        ' entries gives wkLEN = 2, and no match gives 1.
        If wkLEN = 0 Then
            For i = 1 To Define.JUGYO(wkJnum).numMAX
                If wkKnum = Define.JUGYO(wkJnum).intNKJH(i).intJnum Then
                    wkLEN += 1
                End If
            Next
            If wkLEN = 0 Then wkLEN = 1
        End If

        ' The day pass runs only when the lecture fits in one day and has a nonzero class and
        ' lesson; otherwise every cell gets flag 99 and wkCnt stays 0.
        If wkLEN <= Define.gintHour AndAlso Define.JUGYO(wkJnum).CRLT(0).intC <> 0 AndAlso Define.JUGYO(wkJnum).CRLT(0).intL <> 0 Then
            For i = 1 To wkLEN
                ' Bol62 marks the cells the proposal itself occupies. Example: intSDD = 2, intSHH
                ' = 3 and wkLEN = 2 set cells (2)(3) and (2)(4). A negative start day or hour
                ' skips the marking.
                If TenaTEIAN.intSDD >= 0 AndAlso TenaTEIAN.intSHH >= 0 Then
                    wkARI(TenaTEIAN.intSDD)(TenaTEIAN.intSHH + i - 1).Bol62 = True
                End If
            Next

            ' fChkObi2026 receives the ByRef grid before the day pass, so its writes are already
            ' in place when pcFlow runs.
            If prin.gintOBIFLG > 0 Then fChkObi2026(TenaTEIAN, sTenaARI)

            ' The lambda below cannot capture the ByRef TenaTEIAN, so it uses this local copy.
            wkTeian = TenaTEIAN

            Dim options As ParallelOptions = New ParallelOptions()
            If prin.gintOBIFLG > 0 Then
                options.MaxDegreeOfParallelism = 1
            End If
            ' This assignment applies in every case, so the day loop handles at most one day at a
            ' time, whatever gintOBIFLG is.
            options.MaxDegreeOfParallelism = 1

            ' The upper bound of Parallel.For is exclusive, so gintDay + 1 covers days 1 to
            ' gintDay; pcFlow also receives wkCnt, the value this function returns.
            Parallel.For(1, Define.gintDay + 1, options,
                        Sub(wkDay) pcFlow(wkDay, wkTeian, wkARI, wkCnt))
        Else
            Dim wkDay As Integer
            Dim wkHour As Integer
            '曜日・時限数ループ
            For wkDay = 1 To Define.gintDay
                For wkHour = 1 To Define.gintHour
                    With wkARI(wkDay)(wkHour)
                        .RType = -1
                        .BolAR(99) = True
                    End With
                Next
            Next
        End If

fChkJ2020Next_Exit:
        Return wkCnt
    End Function

    '自動配置時用 個別相番号法 Ver2020 フロー番号調整版
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Friend Function fChkJ2020Auto(ByVal TenaTEIAN As TENAOSI.tblTEIAN, ByRef sTenaARI As INMSet()()) As Integer

        '---
        Dim wkARI As INMSet()()
        ' Unlike fChkJ2020Next, this blocks cells by RType -1 alone with no BolAR reasons, also
        ' blocks the proposal's own cells, and passes a phase level to fChkJ2020AutoNext; wkCnt is
        ' never changed from 0, so the result is 0 on every path.
        Dim wkJnum As Integer
        Dim wkKnum As Integer
        Dim wkLknum As Integer
        Dim wkLEN As Integer
        Dim wkC As Integer
        Dim wkR As Integer
        Dim wkL As Integer
        Dim wkT As Integer
        Dim wkCnt As Integer
        '---

        wkARI = sTenaARI
        wkJnum = TenaTEIAN.intNum
        wkKnum = TenaTEIAN.intJnum
        wkLknum = TenaTEIAN.intKnum '講師（講座単位）
        wkLEN = TenaTEIAN.intLEN

        wkC = Define.JUGYO(wkJnum).CRLT(0).intC
        wkR = Define.JUGYO(wkJnum).CRLT(0).intR
        wkL = Define.JUGYO(wkJnum).CRLT(0).intL
        wkT = Define.JUGYO(wkJnum).CRLT(0).intT

        ' JudgeMode gathers every whole-grid block into one flag in the same precedence as
        ' fChkJ2020Next, and adds the zero class or zero lesson case that fChkJ2020Next handles
        ' after its length step.
        Dim JudgeMode As Boolean

        If Define.gintTeachMASK > 0 AndAlso Define.Teach(wkT).optMASK > 0 Then
            JudgeMode = True
        ElseIf Define.gintClassMASK > 0 AndAlso Define.Class_Renamed(wkC).optMASK > 0 Then
            JudgeMode = True
        ElseIf Define.gintLessonMASK > 0 AndAlso Define.Lesson(wkL).optMASK > 0 Then
            JudgeMode = True
        ElseIf wkKnum <> wkLknum Then
            JudgeMode = True
        ElseIf Define.JUGYO(wkJnum).CRLT(0).intC = 0 OrElse Define.JUGYO(wkJnum).CRLT(0).intL = 0 Then
            JudgeMode = True
        Else
            JudgeMode = False
        End If

        ' Any whole-grid block leaves all cells at RType -1 and skips the mask, length and day
        ' steps.
        If JudgeMode Then
            'NG
            Dim wkDay As Integer
            Dim wkHour As Integer
            wkCnt = 0

            '曜日・時限数ループ
            For wkDay = 1 To Define.gintDay
                For wkHour = 1 To Define.gintHour
                    wkARI(wkDay)(wkHour).RType = -1
                Next
            Next
            GoTo fChkJ2020Auto_Exit
        End If

        'マスク禁
        If Define.gintMASK.iNM(0, 0) > 0 Then
            ' This uses the same iNM(0,0) switch as fChkJ2020Next, but a masked cell only gets
            ' RType -1.
            Dim wkDay As Integer
            Dim wkHour As Integer

            '曜日・時限数ループ
            For wkDay = 1 To Define.gintDay
                For wkHour = 1 To Define.gintHour
                    If Define.gintMASK.iNM(wkDay, wkHour) > 0 Then
                        wkARI(wkDay)(wkHour).RType = -1
                    End If
                Next
            Next
        End If

        ' The length is derived as in fChkJ2020Next, including the floor of 1.
        If wkLEN = 0 Then
            Dim i As Integer
            For i = 1 To Define.JUGYO(wkJnum).numMAX
                If wkKnum = Define.JUGYO(wkJnum).intNKJH(i).intJnum Then
                    wkLEN += 1
                End If
            Next
            If wkLEN = 0 Then wkLEN = 1
        End If

        Dim i1 As Integer
        ' The proposal's own cells get both Bol62 and RType -1, so they are blocked as well as
        ' marked.
        For i1 = 1 To wkLEN
            If TenaTEIAN.intSDD >= 0 AndAlso TenaTEIAN.intSHH >= 0 Then
                wkARI(TenaTEIAN.intSDD)(TenaTEIAN.intSHH + i1 - 1).Bol62 = True
                wkARI(TenaTEIAN.intSDD)(TenaTEIAN.intSHH + i1 - 1).RType = -1
            End If
        Next

        '並列処理
        Dim options As ParallelOptions = New ParallelOptions()
        ' When the obi flag is set, the day pass is limited to one day at a time and fChkObi2026
        ' runs first; otherwise the default options let days run concurrently.
        If prin.gintOBIFLG > 0 Then
            options.MaxDegreeOfParallelism = 1
            fChkObi2026(TenaTEIAN, sTenaARI)
        End If

        Dim wkTENALEVEL As Integer
        ' A TenaLEVEL above 7 forces level 1; otherwise PhaseOfTeian is read once here, so every
        ' day in the loop receives the same value.
        If TENAOSI.TenaLEVEL > 7 Then
            wkTENALEVEL = 1
        Else
            wkTENALEVEL = TENAOSINEXT.PhaseOfTeian
        End If

        ' TenaTEIAN is ByVal in this function, so the lambda can use it directly, unlike in
        ' fChkJ2020Next.
        Parallel.For(1, Define.gintDay + 1, options,
                   Sub(wkDay) fChkJ2020AutoNext(TenaTEIAN, wkARI, wkDay, wkTENALEVEL))

fChkJ2020Auto_Exit:
        Return wkCnt
    End Function

    '次講座
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Friend Function fChkS2020Next(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef sTenaARI As INMSet()()) As Integer

        ' This is the Sentaku counterpart of fChkJ2020Next. The teacher, class and lesson tests
        ' look at every entry of the lecture's lists rather than a single index, and they run only
        ' after the mask, length, Bol62 and obi steps.
        Dim bolAutoMode As Boolean = False

        ' tnt gives the lambda below a non-ByRef copy of the proposal to pass to pcSelKKFlow.
        Dim tnt = TenaTEIAN

        If Define.GIntCPUCores <= 4 AndAlso Define.GIntCPUCores < Define.gintDay OrElse prin.gintOBIFLG > 0 Then
            bolAutoMode = True
        End If

        Dim wkARI As INMSet()()
        Dim wkJnum As Integer
        Dim wkKnum As Integer
        Dim wkLknum As Integer
        Dim wkLEN As Integer
        Dim wkCnt As Integer
        Dim jnumCDS As Integer()
        Dim jnumRRS As Integer()
        Dim jnumLLS As Integer()
        Dim jnumTTS As Integer()
        Dim i As Integer

        wkARI = sTenaARI
        wkJnum = TenaTEIAN.intNum
        wkKnum = TenaTEIAN.intJnum
        wkLknum = TenaTEIAN.intKnum '講師（講座単位）
        wkLEN = TenaTEIAN.intLEN

        'マスク禁！
        If Define.gintMASK.iNM(0, 0) > 0 Then
            ' The mask handling matches fChkJ2020Next: flag 51 on each masked cell, and a
            ' whole-grid block with exit when the proposal's own start cell is masked under
            ' TeachTeNaMode 1 and gintSMASK 1.
            Dim wkDay As Integer
            Dim wkHour As Integer

            '曜日・時限数ループ
            For wkDay = 1 To Define.gintDay
                For wkHour = 1 To Define.gintHour
                    If Define.gintMASK.iNM(wkDay, wkHour) > 0 Then
                        With wkARI(wkDay)(wkHour)
                            .RType = -1
                            .BolAR(51) = True
                        End With
                    End If
                Next
            Next

            If TENAOSI.TeachTeNaMode = 1 AndAlso Define.gintSMASK = 1 Then
                If TenaTEIAN.intSDD > 0 AndAlso TenaTEIAN.intSHH > 0 AndAlso _
                   Define.gintMASK.iNM(TenaTEIAN.intSDD, TenaTEIAN.intSHH) > 0 Then
                    'マスク禁のまま
                    'サンプル定案がマスク禁は、下記のループを全部実行します。
                    For wkDay = 1 To Define.gintDay
                        For wkHour = 1 To Define.gintHour
                            With wkARI(wkDay)(wkHour)
                                .RType = -1
                                .BolAR(51) = True
                            End With
                        Next
                    Next
                    GoTo fChkS2020Next_Exit
                End If
            End If
        End If

        ' Unlike the J functions there is no floor of 1: with no matching intNKJH entry wkLEN
        ' stays 0, and the Bol62 loop below does nothing.
        If wkLEN = 0 Then
            For i = 1 To Define.Sentaku(wkJnum).numMAX
                If wkKnum = Define.Sentaku(wkJnum).intNKJH(i).intJnum Then
                    wkLEN += 1
                End If
            Next
        End If

        ' A lecture longer than a day blocks every cell with flag 99 and returns 0. Example:
        ' gintHour = 6 and wkLEN = 7 takes this branch.
        If wkLEN > Define.gintHour Then
            Dim wkDay As Integer
            Dim wkHour As Integer
            '曜日・時限数ループ
            For wkDay = 1 To Define.gintDay
                For wkHour = 1 To Define.gintHour
                    With wkARI(wkDay)(wkHour)
                        .RType = -1
                        .BolAR(99) = True
                    End With
                Next
            Next
            GoTo fChkS2020Next_Exit
        End If

        ' The index intSHH - 1 + i equals the intSHH + i - 1 used in the J functions.
        For i = 1 To wkLEN
            If TenaTEIAN.intSDD >= 0 AndAlso TenaTEIAN.intSHH >= 0 Then
                wkARI(TenaTEIAN.intSDD)(TenaTEIAN.intSHH - 1 + i).Bol62 = True
            End If
        Next

        ' The obi pass and the Bol62 marks happen before the prohibition tests below, so they
        ' remain in the grid even when a test then blocks every cell.
        If prin.gintOBIFLG > 0 Then Call fChkObi2026(TenaTEIAN, sTenaARI)

        '並列処理
        Dim options As ParallelOptions = New ParallelOptions()
        If prin.gintOBIFLG > 0 Then
            options.MaxDegreeOfParallelism = 1
        End If

        '講座の選択禁！＜独自先生禁＋独自教室禁＋独自レベル禁＞
        If Define.gintTeachMASK > 0 AndAlso Array.Exists(Define.Sentaku(wkJnum).JTTdict(wkKnum), Function(wkinside) Define.Teach(wkinside).optMASK > 0) Then
            ' With Array.Exists, one masked teacher in JTTdict(wkKnum) is enough to block the
            ' whole grid with flag 52. The class (53) and lesson (54) branches use JCCdict and
            ' JLLdict the same way, and the first matching branch wins. Array.Exists throws on a
            ' Nothing array, so each list must exist.
            wkCnt = 0
            Dim wkDay As Integer
            Dim wkHour As Integer
            '曜日・時限数ループ
            For wkDay = 1 To Define.gintDay
                For wkHour = 1 To Define.gintHour
                    With wkARI(wkDay)(wkHour)
                        .RType = -1
                        .BolAR(52) = True
                    End With
                Next
            Next
        ElseIf Define.gintClassMASK > 0 AndAlso Array.Exists(Define.Sentaku(wkJnum).JCCdict(wkKnum), Function(wkinside) Define.Class_Renamed(wkinside).optMASK > 0) Then
            wkCnt = 0
            Dim wkDay As Integer
            Dim wkHour As Integer
            '曜日・時限数ループ
            For wkDay = 1 To Define.gintDay
                For wkHour = 1 To Define.gintHour
                    With wkARI(wkDay)(wkHour)
                        .RType = -1
                        .BolAR(53) = True
                    End With
                Next
            Next
        ElseIf Define.gintLessonMASK > 0 AndAlso Array.Exists(Define.Sentaku(wkJnum).JLLdict(wkKnum), Function(wkinside) Define.Lesson(wkinside).optMASK > 0) Then
            wkCnt = 0
            Dim wkDay As Integer
            Dim wkHour As Integer
            '曜日・時限数ループ
            For wkDay = 1 To Define.gintDay
                For wkHour = 1 To Define.gintHour
                    With wkARI(wkDay)(wkHour)
                        .RType = -1
                        .BolAR(54) = True
                    End With
                Next
            Next
        Else

            ' The four per-lecture lists are read into locals so that every day's pcSelKKFlow call
            ' receives the same arrays.
            jnumCDS = Define.Sentaku(wkJnum).JCCdict(wkKnum)
            jnumRRS = Define.Sentaku(wkJnum).JRRdict(wkKnum)
            jnumLLS = Define.Sentaku(wkJnum).JLLdict(wkKnum)
            jnumTTS = Define.Sentaku(wkJnum).JTTdict(wkKnum)

            ' Without the obi flag the default options allow days to run concurrently; each
            ' pcSelKKFlow call gets its own wkDay together with the shared grid, the four lists
            ' and wkCnt.
            Dim options_res As ParallelLoopResult = Parallel.For(1, Define.gintDay + 1, options,
                        Sub(wkDay) pcSelKKFlow(wkDay, tnt, wkARI, jnumCDS, jnumRRS, jnumLLS, jnumTTS, wkCnt))

            ' Reassigning the ByRef parameter hands back the same array object, because wkARI was
            ' taken from it.
            sTenaARI = wkARI
        End If

fChkS2020Next_Exit:

        Return wkCnt
    End Function

    ''' <summary>
    ''' This is the automatic-placement counterpart of fChkS2020Next. Cells are blocked by RType -1
    ''' only, days missing from the lecture's AvailableDays are closed, and the per-day work goes to
    ''' fChkJ2020AutoNext. nFromJ2 is only ever set to 0, so the result is 0 on every path,
    ''' including when the Catch runs.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Friend Function fChkS2020AutoNext(ByVal TenaTEIAN As TENAOSI.tblTEIAN, ByRef sTenaARI As INMSet()()) As Integer

        Dim nFromJ2 As Short = 0
        Try

            Dim wkARI As INMSet()()
            Dim wkJnum As Integer
            Dim wkKnum As Integer
            Dim wkLknum As Integer
            Dim wkLEN As Integer
            Dim jnumCDS As Integer()
            Dim jnumRRS As Integer()
            Dim jnumLLS As Integer()
            Dim jnumTTS As Integer()
            Dim i As Integer

            ' The lambdas below use wkARI because ByRef parameters cannot be captured; it is the
            ' same array as sTenaARI.
            wkARI = sTenaARI

            wkJnum = TenaTEIAN.intNum
            wkKnum = TenaTEIAN.intJnum
            wkLknum = TenaTEIAN.intKnum
            wkLEN = TenaTEIAN.intLEN

            'マスク禁！
            If Define.gintMASK.iNM(0, 0) > 0 Then
                Dim wkDay As Integer
                Dim wkHour As Integer

                '曜日・時限数ループ
                For wkDay = 1 To Define.gintDay
                    For wkHour = 1 To Define.gintHour
                        If Define.gintMASK.iNM(wkDay, wkHour) > 0 Then
                            wkARI(wkDay)(wkHour).RType = -1
                        End If
                    Next
                Next
            End If
            ' The length is counted from the Sentaku entries with no floor of 1. Nothing here
            ' compares it with gintHour, so the marking loop needs intSHH + wkLEN - 1 to be a
            ' valid hour index; otherwise the exception ends in the Catch and the function returns
            ' 0.
            If wkLEN = 0 Then
                For i = 1 To Define.Sentaku(wkJnum).numMAX
                    If wkKnum = Define.Sentaku(wkJnum).intNKJH(i).intJnum Then
                        wkLEN += 1
                    End If
                Next
            End If

            For i = 1 To wkLEN
                If TenaTEIAN.intSDD >= 0 AndAlso TenaTEIAN.intSHH >= 0 Then
                    wkARI(TenaTEIAN.intSDD)(TenaTEIAN.intSHH - 1 + i).Bol62 = True
                    wkARI(TenaTEIAN.intSDD)(TenaTEIAN.intSHH - 1 + i).RType = -1
                End If
            Next

            '並列処理
            Dim options As ParallelOptions = New ParallelOptions()
            ' fChkObi2026 gets wkARI here rather than sTenaARI; both name the same array.
            If prin.gintOBIFLG > 0 Then
                options.MaxDegreeOfParallelism = 1
                fChkObi2026(TenaTEIAN, wkARI)
            End If

            '講座の選択禁！＜独自先生禁＋独自教室禁＋独自レベル禁＞
            jnumCDS = Define.Sentaku(wkJnum).JCCdict(wkKnum)
            jnumRRS = Define.Sentaku(wkJnum).JRRdict(wkKnum)
            jnumLLS = Define.Sentaku(wkJnum).JLLdict(wkKnum)
            jnumTTS = Define.Sentaku(wkJnum).JTTdict(wkKnum)

            ' Each list test blocks all cells and jumps to the exit when any listed teacher, class
            ' or lesson is masked, checked in that order; Array.Exists needs a non-Nothing array.
            If Define.gintTeachMASK > 0 AndAlso Array.Exists(jnumTTS, Function(wkinside) Define.Teach(wkinside).optMASK > 0) Then
                nFromJ2 = 0
                Dim wkDay As Integer
                Dim wkHour As Integer
                '曜日・時限数ループ
                For wkDay = 1 To Define.gintDay
                    For wkHour = 1 To Define.gintHour
                        With wkARI(wkDay)(wkHour)
                            .RType = -1
                        End With
                    Next
                Next
                GoTo fChkS2020AutoNext_Exit
            End If

            If Define.gintClassMASK > 0 AndAlso Array.Exists(jnumCDS, Function(wkinside) Define.Class_Renamed(wkinside).optMASK > 0) Then
                nFromJ2 = 0
                Dim wkDay As Integer
                Dim wkHour As Integer
                '曜日・時限数ループ
                For wkDay = 1 To Define.gintDay
                    For wkHour = 1 To Define.gintHour
                        With wkARI(wkDay)(wkHour)
                            .RType = -1
                        End With
                    Next
                Next
                GoTo fChkS2020AutoNext_Exit
            End If

            If Define.gintLessonMASK > 0 AndAlso Array.Exists(jnumLLS, Function(wkinside) Define.Lesson(wkinside).optMASK > 0) Then
                nFromJ2 = 0
                Dim wkDay As Integer
                Dim wkHour As Integer
                '曜日・時限数ループ
                For wkDay = 1 To Define.gintDay
                    For wkHour = 1 To Define.gintHour
                        With wkARI(wkDay)(wkHour)
                            .RType = -1
                        End With
                    Next
                Next
                GoTo fChkS2020AutoNext_Exit
            End If

            ' A day that is not among this lecture's AvailableDays keys is closed for every hour.
            ' Example: gintDay = 5 with keys {1, 3} sets RType -1 on days 2, 4 and 5.
            For wkDay As Integer = 1 To Define.gintDay
                If Not Define.Sentaku(wkJnum).AvailableDays(wkKnum).ContainsKey(wkDay) Then
                    For wkHour As Integer = 1 To Define.gintHour
                        wkARI(wkDay)(wkHour).RType = -1
                    Next
                End If
            Next

            Dim wkTENALEVEL As Integer
            If TENAOSI.TenaLEVEL > 7 Then
                wkTENALEVEL = 1
            Else
                wkTENALEVEL = TENAOSINEXT.PhaseOfTeian
            End If
            ' Without the obi flag only the available days are visited, and they may run
            ' concurrently; with it, all days 1 to gintDay are visited one at a time, including
            ' those just closed.
            If prin.gintOBIFLG <= 0 Then
                Parallel.ForEach _
                (Define.Sentaku(wkJnum).AvailableDays(wkKnum).Keys _
                , options _
                , Sub(wkDay) fChkJ2020AutoNext(TenaTEIAN, wkARI, wkDay, wkTENALEVEL))
            Else
                Parallel.For(1, Define.gintDay + 1, options,
                            Sub(wkDay) fChkJ2020AutoNext(TenaTEIAN, wkARI, wkDay, wkTENALEVEL))
            End If
            ' The reassignment hands back the same array object the caller passed in.
            sTenaARI = wkARI

        Catch ex As Exception
            ' Any exception from the body, including an AggregateException from the parallel
            ' loops, is absorbed here. Grid writes made before the failure stay in the caller's
            ' array, and the result is still 0.
            nFromJ2 = 0
        End Try

fChkS2020AutoNext_Exit:
        Return nFromJ2
    End Function

End Module
