' Places and removes blocks of consecutive periods on the day/hour grids of classes, rooms and
' teachers, in two variants: a JUGYO entry uses the single class, room and teacher in CRLT(0), and
' a Sentaku entry uses the per-entry index lists in KCCdict, KTTdict and KRRdict. The Set routines
' stamp each period with a position code, record its day and hour in WK_Dnum/WK_Hnum, and append a
' TblNKJH record to every cell they touch. The Out routines set WK_Dnum/WK_Hnum back to 0 and pass
' the same records to each cell's OutKoma. A block covers jLen periods, starting at entry jnum and
' hour iH on day iD, and a jLen of 0 makes the routine count the block length itself.
Imports System.Runtime.CompilerServices

Module AI2024

    ''' <summary>
    ''' Counterpart of sJSetTujyo0000 for a JUGYO entry: entries jnum..jnum+jLen-1 map to hours
    ''' iH..iH+jLen-1 on day iD, and each is passed to OutKoma in the one class, room and teacher
    ''' grid named by CRLT(0).
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Public Sub sJOutTujyo0000(ByVal JyUGYO As Integer, ByVal jnum As Integer, ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer)
        With JUGYO(JyUGYO)
            Dim intC As Integer = .CRLT(0).intC
            Dim intR As Integer = .CRLT(0).intR
            Dim intT As Integer = .CRLT(0).intT
            Dim i As Integer
            Dim j As Integer
            Dim Jcode As Integer
            ' A jLen of 0 becomes the number of entries 1..numMAX that share entry jnum's intJnum,
            ' and because jLen is ByRef the caller gets that count back; the loop then treats the
            ' block as the entries that follow jnum.
            If jLen = 0 Then
                Jcode = .intNKJH(jnum).intJnum
                For x As Integer = 1 To .numMAX
                    If Jcode = .intNKJH(x).intJnum Then
                        jLen += 1
                    End If
                Next
            End If
            ' A block longer than gintHour is left untouched, e.g. jLen 8 with gintHour 6 returns
            ' before any cell or WK value changes.
            If jLen > gintHour Then
                Exit Sub
            End If
            Dim WWWnum As Integer = jLen
            Dim TBLJG As TblNKJH
            For i = 0 To WWWnum - 1
                j = iH + i
                Dim jj As Integer = jnum + i
                ' Zero in WK_Dnum/WK_Hnum marks the entry as unplaced; the Set routines write the
                ' real day and hour here.
                .WK_Dnum(jj) = 0
                .WK_Hnum(jj) = 0
                TBLJG = .intNKJH(jj)
                With InClass2020(intC)
                    .DDHH(iD)(j).OutKoma(TBLJG)
                End With
                With InRoom2020(intR)
                    .DDHH(iD)(j).OutKoma(TBLJG)
                End With
                With InTeach2020(intT)
                    .DDHH(iD)(j).OutKoma(TBLJG)
                End With
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same removal for a Sentaku entry, which can span several classes, teachers and rooms listed
    ''' per entry index j in KCCdict, KTTdict and KRRdict.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Public Sub sJOutTujyo2024(ByVal SNo As Integer, ByVal jnum As Integer, ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer)
        With Sentaku(SNo)
            ' Works on a copy, so unlike sJOutTujyo0000 a computed length is not written back to
            ' the caller's jLen.
            Dim Jyug As Integer = jLen
            Dim Jcode As Integer
            If Jyug = 0 Then
                Jcode = .intNKJH(jnum).intJnum
                For x As Integer = 1 To .numMAX
                    If Jcode = .intNKJH(x).intJnum Then
                        Jyug += 1
                    End If
                Next
            End If

            If Jyug > gintHour Then
                Exit Sub
            End If
            Dim TBLJG As TblNKJH
            For i As Integer = 0 To Jyug - 1
                Dim h As Integer = iH + i
                Dim j As Integer = jnum + i
                .WK_Dnum(j) = 0
                .WK_Hnum(j) = 0
                TBLJG = .intNKJH(j)
                Dim ar() As Integer
                ' An entry missing from a dictionary touches no grid of that kind; ar is reused
                ' across the three lookups.
                If .KCCdict.TryGetValue(j, ar) Then
                    For Each k As Integer In ar
                        With InClass2020(k)
                            .DDHH(iD)(h).OutKoma(TBLJG)
                        End With
                    Next
                End If

                If .KTTdict.TryGetValue(j, ar) Then
                    For Each k As Integer In ar
                        With InTeach2020(k)
                            .DDHH(iD)(h).OutKoma(TBLJG)
                        End With
                    Next
                End If

                If .KRRdict.TryGetValue(j, ar) Then
                    For Each k As Integer In ar
                        With InRoom2020(k)
                            .DDHH(iD)(h).OutKoma(TBLJG)
                        End With
                    Next
                End If
            Next
        End With
    End Sub

    '講師配置 TBLJG INSERT（固定コマ設定用）
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Public Sub sJSetTujyo0000(ByVal JyUGYO As Integer, ByVal jnum As Integer, ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer, ByVal knum As Integer)
        ' Places the JUGYO block into its class, room and teacher cells, tagging TBLJG with the
        ' entry index (intKnum) and position code (intHOPT) for each period.
        Dim intC As Integer
        Dim intR As Integer
        Dim intT As Integer
        Dim x As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim jj As Integer
        Dim Jcode As Integer
        Dim TBLJG As TblNKJH

        ' intNum and intJnum stay the same for the whole block; only intKnum and intHOPT change on
        ' each iteration.
        TBLJG.intNum = JyUGYO
        TBLJG.intJnum = jnum

        With JUGYO(JyUGYO)
            intC = .CRLT(0).intC
            intR = .CRLT(0).intR
            intT = .CRLT(0).intT
            ' cnt is this entry's count flag; it is folded into the IntCountOrNot of class and
            ' teacher cells below, but not room cells.
            Dim cnt As Integer = .JOPT_NoCountOrnot(jnum)

            If jLen = 0 Then
                Jcode = .intNKJH(jnum).intJnum
                For x = 1 To .numMAX
                    If Jcode = .intNKJH(x).intJnum Then
                        jLen += 1
                    End If
                Next
            End If

            For i = 0 To jLen - 1
                k = iH + i
                jj = jnum + i

                ' Position codes are 10 for a one-period block, otherwise 11 first, 12 middle and
                ' 13 last; e.g. jLen 3 gives 11, 12, 13, and jLen 2 gives 11, 13.
                If jLen = 1 Then
                    j = 10
                Else
                    If i = 0 Then
                        j = 11
                    ElseIf i = jLen - 1 Then
                        j = 13
                    Else
                        j = 12
                    End If
                End If
                TBLJG.intKnum = jj
                TBLJG.intHOPT = j
                .WK_Dnum(jj) = iD
                .WK_Hnum(jj) = k
                .intNKJH(jj).intHOPT = j
                '----------------
                '固定教科 INSERT
                '----------------
                With InClass2020(intC).DDHH(iD)(k) 'HOPT=10-13
                    ' IntNumZero counts the records in the cell and IntNKJH_AR is filled from slot
                    ' 1. The first record sets IntCountOrNot to cnt and later ones multiply it, so
                    ' any zero flag keeps it zero (flags 1 then 0 give 0). From the 20th record
                    ' on, slot 20 is overwritten and IntNumZero stays 20.
                    x = .IntNumZero + 1
                    If x = 1 Then
                        .IntCountOrNot = cnt
                    Else
                        If x > 19 Then
                            x = 20
                        End If
                        .IntCountOrNot *= cnt
                    End If
                    .IntNumZero = x
                    .IntNKJH_AR(x) = TBLJG
                End With
                '----------------
                '固定講師(or教室) INSERT
                '----------------
                With InRoom2020(intR).DDHH(iD)(k)
                    ' Room cells keep only the record list, with the same cap at slot 20, and no
                    ' IntCountOrNot.
                    x = .IntNumZero + 1
                    If x > 19 Then
                        x = 20
                    End If
                    .IntNumZero = x
                    .IntNKJH_AR(x) = TBLJG
                End With
                ' Teacher cells follow the class-cell rules exactly.
                With InTeach2020(intT).DDHH(iD)(k)
                    x = .IntNumZero + 1
                    If x = 1 Then
                        .IntCountOrNot = cnt
                    Else
                        If x > 19 Then
                            x = 20
                        End If
                        .IntCountOrNot *= cnt
                    End If
                    .IntNumZero = x
                    .IntNKJH_AR(x) = TBLJG
                End With
            Next
        End With
    End Sub

    '講師配置 TBLJG INSERT（固定コマ設定用）
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Public Sub sJSetTujyo2024(ByVal SNo As Integer, ByVal jnum As Integer, ByVal jLen As Integer, ByVal iD As Integer, ByVal iH As Integer)
        ' Places a Sentaku block with position codes 30 to 33 instead of 10 to 13; jLen is ByVal
        ' here, so a computed length stays local.
        Dim x As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim jj As Integer
        Dim Jyug As Integer = jLen
        With Sentaku(SNo)
            ' Korea is true when the first JName equals this fixed label, and it forces one record
            ' per room below.
            Dim Korea As Boolean = .JName(0) = "ＴＴ(ﾁｰﾑﾃｨｰﾁﾝｸﾞ)"
            Dim TBLJG As New TblNKJH
            TBLJG.intNum = SNo
            TBLJG.intJnum = jnum

            ' With no length given, intLenJ supplies it; if that lookup throws, the exception is
            ' discarded and Jyug stays 0, so the loop places nothing.
            If Jyug = 0 Then
                Try
                    Jyug = .intLenJ(jnum)
                Catch ex As Exception

                End Try
            End If

            Dim KaisuPerHour As Integer
            ' An entry absent from JOPT_NoCountOrnot gets flag 0, so each class and teacher cell
            ' it enters ends with IntCountOrNot 0.
            If .JOPT_NoCountOrnot.TryGetValue(jnum, KaisuPerHour) = False Then
                KaisuPerHour = 0
            End If

            ' x runs from 1 here, so hour k and entry jj are iH and jnum offset by x-1; e.g. iH 3,
            ' jnum 7, Jyug 2 gives hour 3, entry 7, code 31 and then hour 4, entry 8, code 33.
            For x = 1 To Jyug
                k = CShort(iH + x - 1)
                jj = CShort(jnum + x - 1)
                If Jyug = 1 Then
                    j = 30
                Else
                    If x = 1 Then
                        j = 31
                    ElseIf x = Jyug Then
                        j = 33
                    Else
                        j = 32
                    End If
                End If
                .intNKJH(jj).intHOPT = j
                TBLJG.intHOPT = j
                .WK_Dnum(jj) = iD
                .WK_Hnum(jj) = k
                TBLJG.intKnum = jj
                Dim ar() As Integer
                If .KCCdict.TryGetValue(jj, ar) Then
                    ' Class indices are read as Short; the cell rules (first record sets
                    ' IntCountOrNot, later ones multiply it, cap at slot 20) match sJSetTujyo0000.
                    For Each b As Short In ar
                        '----------------
                        '固定教科 INSERT
                        '----------------
                        With InClass2020(b).DDHH(iD)(k) 'HOPT=10-13
                            i = .IntNumZero + 1
                            If i = 1 Then
                                .IntCountOrNot = KaisuPerHour
                            Else
                                If i > 19 Then i = 20
                                .IntCountOrNot *= KaisuPerHour
                            End If
                            .IntNumZero = i
                            .IntNKJH_AR(i) = TBLJG
                        End With
                    Next
                End If

                ' Teacher cells follow the same rules as class cells.
                If .KTTdict.TryGetValue(jj, ar) Then
                    For Each t As Short In ar
                        '----------------
                        '固定講師 INSERT
                        '----------------
                        With InTeach2020(t).DDHH(iD)(k)
                            i = .IntNumZero + 1
                            If i = 1 Then
                                .IntCountOrNot = KaisuPerHour
                            Else
                                If i > 19 Then i = 20
                                .IntCountOrNot *= KaisuPerHour
                            End If
                            .IntNumZero = i
                            .IntNKJH_AR(i) = TBLJG
                        End With
                    Next
                End If

                Dim p As Integer
                ' A room can receive the same record p times: p is 1 in the Korea case or for a
                ' room missing from DiciRR_Renamed, otherwise DiciRR_Renamed(r)(jj), and a p of 0
                ' or less adds nothing. E.g. p 2 on an empty cell fills slots 1 and 2 with
                ' identical records.
                If .KRRdict.TryGetValue(jj, ar) Then
                    For Each r As Short In ar
                        If Korea Then
                            p = 1
                        ElseIf .DiciRR_Renamed.ContainsKey(r) Then
                            p = .DiciRR_Renamed(r)(jj)
                        Else
                            p = 1
                        End If

                        For ii As Integer = 1 To p
                            '----------------
                            '固定教室 INSERT
                            '----------------
                            With InRoom2020(r).DDHH(iD)(k)
                                ' Room cells carry no IntCountOrNot; both branches store i, which
                                ' is capped at 20.
                                i = .IntNumZero + 1
                                If i > 19 Then
                                    i = 20
                                    .IntNumZero = i
                                Else
                                    .IntNumZero = i
                                End If
                                .IntNKJH_AR(i) = TBLJG
                            End With
                        Next
                    Next
                End If

            Next
        End With
    End Sub

End Module
