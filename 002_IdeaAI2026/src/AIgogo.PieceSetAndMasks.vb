' Places and removes timetable pieces for regular lessons (JUGYO) and elective groups (Sentaku) in
' per-slot tables for classes, rooms, lessons and teachers, and tests whether a piece's teacher,
' class or lesson is masked. A piece is a run of jLen consecutive periods starting at hour iH on
' day iD. The set routines stamp each period with a position code into intNKJH, iOPT and
' WK_Dnum/WK_Hnum, then append a TblNKJH record to every affected DDHH(iD)(hour) slot. The tens
' digit of the code shows the routine (1 sJSetTujyo, 2 sJSetKakutei, 3 sJSetTujyo2, 4
' sJSetKakutei2), and the units digit gives 0 single, 1 first, 2 middle, 3 last. The out routines
' restore iOPT from gintKihon.iNM, zero WK_Dnum/WK_Hnum and call OutKoma on the same slots, and
' the mask checks treat hOPT below 30 as a lesson and 30 or more as a group.
Option Explicit On

Imports System.Runtime.CompilerServices

Partial Module AIgogo

    ' ===============================================
    '   ○空(JTCR)時の不在のフラグを立てる(授業)
    ' ===============================================
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Public Sub sJSetKakutei(ByVal JyUGYO As Integer, ByVal jnum As Integer, ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer)
        ' Places a regular lesson piece on day iD from hour iH with codes 20–23, using only the
        ' CRLT(0) row for its class, room, lesson and teacher indices.
        Dim WC As Integer
        Dim WL As Integer
        Dim WT As Integer
        Dim WR As Integer
        Dim r As Integer
        Dim WK01 As Integer
        Dim WHK_G As Integer
        Dim WY As Integer
        Dim wkKnum As Integer
        Dim w As Integer
        Dim xx As Integer
        Dim WNOC As Integer

        Dim loopMax As Integer

        ' 新メソッド：イニシャライズのフィールド
        Dim wNKJH As TblNKJH
        ' wNKJH carries the lesson number and starting entry into every slot record; intKnum and
        ' intHOPT are filled in for each period inside the loop.
        wNKJH.intNum = JyUGYO
        wNKJH.intJnum = jnum

        ' ★新変数　構造体の確定を作成する

        WC = JUGYO(JyUGYO).CRLT(0).intC
        WT = JUGYO(JyUGYO).CRLT(0).intT

        ' 20250415
        WL = JUGYO(JyUGYO).CRLT(0).intL

        WR = JUGYO(JyUGYO).CRLT(0).intR
        ' A room number above gintRoom is written back as 0, so later calls read the
        ' reset value.
        If WR > gintRoom Then
            JUGYO(JyUGYO).CRLT(0).intR = 0
            WR = 0
        End If

        ' 20241216注
        If iD = 5 And iH = 2 Then
            iD = iD
        End If

        ' 20241216新
        ' 開講数を見て、その個数分の数を加算する。
        WNOC = Lesson(WL).intNOCount

        ' 現在の通常,教科,ヘッドから該当のジャンルの個数を求める
        ' jLenはほとんど0 例外は科目一覧からで、確定表示の場合はここで数える
        If jLen = 0 Then
            ' When jLen is 0 it becomes the number of entries 1..numMAX whose intJnum equals that
            ' of entry jnum, and as a ByRef argument the caller gets the count back. Example:
            ' entries 4, 5 and 6 share one intJnum and jnum is 4, so jLen becomes 3.
            WY = JUGYO(JyUGYO).intNKJH(jnum).intJnum
            If WY <> jnum Then
                WY = WY
            End If
            loopMax = JUGYO(JyUGYO).numMAX
            xx = 1
            Do While xx <= loopMax
                If WY = JUGYO(JyUGYO).intNKJH(xx).intJnum Then
                    jLen = jLen + 1
                End If
                xx = xx + 1
            Loop
        End If

        ' Period xx covers hour iH+xx-1 and entry jnum+xx-1, so the piece's entries must be
        ' consecutive from jnum. Example: jnum 4, iH 2 and jLen 3 map entries 4, 5 and 6 to hours
        ' 2, 3 and 4.
        For xx = 1 To jLen

            WHK_G = iH + xx - 1

            w = jnum + xx - 1

            ' Position code example: with jLen 3 the periods get 21, 22 and 23, and with jLen 1
            ' the single period gets 20.
            If jLen = 1 Then
                WK01 = 20
            Else
                If xx = 1 Then
                    WK01 = 21
                ElseIf xx = jLen Then
                    WK01 = 23
                Else
                    WK01 = 22
                End If
            End If

            wkKnum = JUGYO(JyUGYO).intNKJH(w).intKnum

            ' WK_Dnum/WK_Hnum record the day and hour where each entry now sits; sJOutTujyo sets
            ' them back to 0.
            JUGYO(JyUGYO).WK_Dnum(w) = iD
            JUGYO(JyUGYO).WK_Hnum(w) = WHK_G

            wNKJH.intKnum = w
            wNKJH.intHOPT = WK01
            JUGYO(JyUGYO).intNKJH(w).intHOPT = WK01
            ' iOPT(day, hour) holds the code on the lesson's own grid; removal restores it from
            ' gintKihon.iNM.
            JUGYO(JyUGYO).iOPT(iD, WHK_G) = WK01

            ' クラス
            r = InClass2020(WC).DDHH(iD)(WHK_G).IntNumZero + 1
            ' IntNumZero counts the records in the slot and r is the index for the new one. It
            ' stops at 20, so a 21st or later record overwrites index 20 and the count stays 20.
            ' Example: count 19 gives r 20, while count 20 gives r 21, which is clamped back to
            ' 20.
            If r > 19 Then
                r = 20
            End If
            ' The first record in an empty class slot sets IntCountOrNot to the lesson's
            ' intNOCount, and each later record multiplies it, so one zero among the pieces makes
            ' it 0. Example: 1, then 1*1 = 1, then 1*0 = 0.
            If r = 1 Then
                InClass2020(WC).DDHH(iD)(WHK_G).IntCountOrNot = WNOC
            Else
                InClass2020(WC).DDHH(iD)(WHK_G).IntCountOrNot *= WNOC
            End If
            InClass2020(WC).DDHH(iD)(WHK_G).IntNumZero = r
            InClass2020(WC).DDHH(iD)(WHK_G).IntNKJH_AR(r) = wNKJH

            ' 教室
            r = InRoom2020(WR).DDHH(iD)(WHK_G).IntNumZero + 1
            ' Room and lesson slots only get the counter and the record, with no IntCountOrNot.
            If r > 19 Then
                r = 20
            End If
            InRoom2020(WR).DDHH(iD)(WHK_G).IntNumZero = r
            InRoom2020(WR).DDHH(iD)(WHK_G).IntNKJH_AR(r) = wNKJH

            ' 講座
            r = InLesson2020(WL).DDHH(iD)(WHK_G).IntNumZero + 1
            If r > 19 Then
                r = 20
            End If
            InLesson2020(WL).DDHH(iD)(WHK_G).IntNumZero = r
            InLesson2020(WL).DDHH(iD)(WHK_G).IntNKJH_AR(r) = wNKJH

            ' 教師
            r = InTeach2020(WT).DDHH(iD)(WHK_G).IntNumZero + 1
            If r > 19 Then
                r = 20
            End If
            ' Teacher slots follow the same counter and IntCountOrNot product rules as the class
            ' slot.
            If r = 1 Then
                InTeach2020(WT).DDHH(iD)(WHK_G).IntCountOrNot = WNOC
            Else
                InTeach2020(WT).DDHH(iD)(WHK_G).IntCountOrNot *= WNOC
            End If
            InTeach2020(WT).DDHH(iD)(WHK_G).IntNumZero = r
            InTeach2020(WT).DDHH(iD)(WHK_G).IntNKJH_AR(r) = wNKJH

        Next

    End Sub

    ''' <summary>
    ''' Places an elective group piece with codes 40–43. Instead of one CRLT row it walks rows
    ''' 1..intCRLTMAX and updates class, lesson and teacher slots only for rows whose jFlg marks the
    ''' entry with "○". Rooms come from KRRdict for the entry's intKnum, and a room can be recorded
    ''' more than once in the same slot.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Public Sub sJSetKakutei2(ByVal SNo As Integer, ByVal jnum As Integer, ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer)
        Dim samZZ As Integer
        Dim samG As Integer
        Dim r As Integer
        Dim WK01 As Integer
        Dim WHK_G As Integer
        Dim WY As Integer
        Dim wkKnum As Integer
        Dim w As Integer
        Dim WC, WL, WT, WR As Integer
        Dim WZ As Integer
        Dim WZY As Integer
        Dim nmnm As Boolean = False
        Dim testA() As Integer = {}
        Dim y As Integer
        Dim ec As Integer



        ' y is the entry's IntCountOrNot factor from JOPT_NoCountOrnot. An entry with no key gets
        ' 0, which makes the product 0 in every class and teacher slot it reaches.
        If Sentaku(SNo).JOPT_NoCountOrnot.TryGetValue(jnum, y) = False Then
            y = 0
        End If


        With Sentaku(SNo)
            ' nmnm is true only when the first JName equals this fixed label; in that case each
            ' room gets a single record instead of its DiciRR_Renamed count.
            If .JName(0) = "ＴＴ(ﾁｰﾑﾃｨｰﾁﾝｸﾞ)" Then
                nmnm = True
            Else
                nmnm = False
            End If


            ' jLenはほとんど0 例外は科目一覧からで、確定表示の場合はここで数える
            If jLen = 0 Then

                ' Same ByRef length count as in sJSetKakutei, run over this Sentaku entry's
                ' intNKJH.
                WY = .intNKJH(jnum).intJnum
                samZZ = .numMAX
                For samG = 1 To samZZ
                    If WY = .intNKJH(samG).intJnum Then
                        jLen = jLen + 1
                    End If
                Next samG

            End If


            Dim wNKJHX As New TblNKJH
            wNKJHX.intNum = SNo
            wNKJHX.intJnum = jnum


            For w = 1 To jLen
                WHK_G = iH + w - 1
                samG = jnum + w - 1
                If jLen = 1 Then
                    WK01 = 40
                Else
                    If w = 1 Then
                        WK01 = 41
                    ElseIf w = jLen Then
                        WK01 = 43
                    Else
                        WK01 = 42
                    End If
                End If

                .intNKJH(samG).intHOPT = WK01
                wNKJHX.intHOPT = WK01

                .WK_Dnum(samG) = iD
                .WK_Hnum(samG) = WHK_G
                .iOPT(iD, WHK_G) = WK01
                wkKnum = .intNKJH(samG).intKnum
                ' Unlike sJSetKakutei, the record's intKnum here is the entry's own intKnum, not
                ' the entry index.
                wNKJHX.intKnum = wkKnum



                ' Each CRLT row is one class/lesson/teacher combination of the group. Indices
                ' above gintClass, gintLesson or gintTeach are set to 0 in the row itself, so
                ' later calls also read 0.
                For ec = 1 To .intCRLTMAX

                    WC = .CRLT(ec).intC
                    If WC > gintClass Then
                        WC = 0
                        .CRLT(ec).intC = 0
                    End If
                    WL = .CRLT(ec).intL
                    If WL > gintLesson Then
                        WL = 0
                        .CRLT(ec).intL = 0
                    End If
                    WT = .CRLT(ec).intT
                    If WT > gintTeach Then
                        WT = 0
                        .CRLT(ec).intT = 0
                    End If

                    ' INSERT 2020
                    WHK_G = iH + w - 1
                    ' jFlg is indexed from 0 while entries start at 1, so entry samG is tested at
                    ' jFlg(samG-1). Rows without "○" there add nothing for this period.
                    samG = jnum + w - 1

                    ' クラス不在
                    ' 教科科目のwkKnumよりクラスに配置可能かどうかを見て可の場合のみ処理

                    If .CRLT(ec).jFlg(samG - 1) = "○"c Then

                        ' クラス
                        r = InClass2020(WC).DDHH(iD)(WHK_G).IntNumZero + 1
                        ' Here the first-record test runs before the clamp, unlike sJSetKakutei;
                        ' the clamp only comes into play once 20 records exist.
                        If r = 1 Then
                            InClass2020(WC).DDHH(iD)(WHK_G).IntCountOrNot = y
                        Else
                            InClass2020(WC).DDHH(iD)(WHK_G).IntCountOrNot *= y
                        End If
                        If r > 19 Then
                            r = 20
                            InClass2020(WC).DDHH(iD)(WHK_G).IntNumZero = r
                        Else
                            InClass2020(WC).DDHH(iD)(WHK_G).IntNumZero = r
                        End If
                        InClass2020(WC).DDHH(iD)(WHK_G).IntNKJH_AR(r) = wNKJHX

                        ' 講座
                        r = InLesson2020(WL).DDHH(iD)(WHK_G).IntNumZero + 1
                        If r > 19 Then
                            r = 20
                            InLesson2020(WL).DDHH(iD)(WHK_G).IntNumZero = r
                        Else
                            InLesson2020(WL).DDHH(iD)(WHK_G).IntNumZero = r
                        End If
                        InLesson2020(WL).DDHH(iD)(WHK_G).IntNKJH_AR(r) = wNKJHX

                        ' 教師
                        r = InTeach2020(WT).DDHH(iD)(WHK_G).IntNumZero + 1
                        If r = 1 Then
                            InTeach2020(WT).DDHH(iD)(WHK_G).IntCountOrNot = y
                        Else
                            InTeach2020(WT).DDHH(iD)(WHK_G).IntCountOrNot *= y
                        End If
                        If r > 19 Then
                            r = 20
                            InTeach2020(WT).DDHH(iD)(WHK_G).IntNumZero = r
                        Else
                            InTeach2020(WT).DDHH(iD)(WHK_G).IntNumZero = r
                        End If
                        InTeach2020(WT).DDHH(iD)(WHK_G).IntNKJH_AR(r) = wNKJHX
                    End If
                Next ec

                ' KRRdict is keyed by Int16, so wkKnum is converted first. With no key, this
                ' period gets no room records.
                If .KRRdict.ContainsKey(CType(wkKnum, Int16)) Then
                    Dim win As Integer()
                    win = .KRRdict(CType(wkKnum, Int16))
                    For Each WR In win
                        ' An out-of-range room is zeroed inside the dictionary's own array;
                        ' Array.IndexOf replaces the first element holding that value.
                        If WR > gintRoom Then
                            win(Array.IndexOf(win, WR)) = 0
                            WR = 0
                        End If
                        If nmnm = True Then
                            WZ = 1
                        Else
                            ' WZ is the number of records this room gets in this slot:
                            ' DiciRR_Renamed(room)(wkKnum) when the room has a key, otherwise 1.
                            ' Example: WZ 2 on an empty room slot leaves count 2, with the same
                            ' record at indices 1 and 2.
                            If .DiciRR_Renamed.ContainsKey(WR) Then
                                WZ = .DiciRR_Renamed(WR)(wkKnum)
                            Else
                                WZ = 1
                            End If
                        End If
                        For WZY = 1 To WZ
                            ' 教室
                            r = InRoom2020(WR).DDHH(iD)(WHK_G).IntNumZero + 1
                            If r > 19 Then
                                r = 20
                                InRoom2020(WR).DDHH(iD)(WHK_G).IntNumZero = r
                            Else
                                InRoom2020(WR).DDHH(iD)(WHK_G).IntNumZero = r
                            End If
                            InRoom2020(WR).DDHH(iD)(WHK_G).IntNKJH_AR(r) = wNKJHX
                        Next
                    Next WR



                End If

            Next w

        End With
    End Sub

    ''' <summary>
    ''' Removes a regular lesson piece. For each of its periods it restores the lesson's iOPT cell,
    ''' clears the entry's day and hour, and calls OutKoma with the entry's intNKJH on the CRLT(0)
    ''' class, room, lesson and teacher slots.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Public Sub sJOutTujyo(ByVal JyUGYO As Integer, ByVal jnum As Integer, ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer)
        Dim samG As Integer
        Dim WC As Integer
        Dim WL As Integer
        Dim WT As Integer
        Dim WHK_G As Integer
        Dim WY As Integer
        Dim JNKJH As TblNKJH
        Dim w As Integer
        Dim samZZ As Integer
        Dim WR As Integer

        With JUGYO(JyUGYO)

            WC = .CRLT(0).intC
            WR = .CRLT(0).intR
            WL = .CRLT(0).intL
            WT = .CRLT(0).intT

            ' jLenはほとんど0 例外は科目一覧からで、確定表示の場合はここで数える
            If jLen = 0 Then
                ' Counting happens before the guards below, so the caller's ByRef jLen holds the
                ' count even when the sub returns early.
                WY = .intNKJH(jnum).intJnum
                samZZ = .numMAX
                For samG = 1 To samZZ
                    If WY = .intNKJH(samG).intJnum Then
                        jLen = jLen + 1
                    End If
                Next samG
            End If

            ' Returns only when the day is 0 and the hour is 0 or less; a day of 0 with a positive
            ' hour still runs.
            If iD = 0 And iH <= 0 Then Exit Sub

            ' A piece longer than gintHour periods is left in place.
            If jLen > gintHour Then Exit Sub

            For w = 1 To jLen
                ' Hours and entries advance together as in the set routines, so removal must get
                ' the same jnum, iD and iH that were used for placing.
                WHK_G = iH + w - 1
                samG = jnum + w - 1

                ' 配置？ 一憶人
                .iOPT(iD, WHK_G) = gintKihon.iNM(iD, WHK_G)

                .WK_Dnum(samG) = 0
                .WK_Hnum(samG) = 0

                ' 通常,教科科目,ヘッド 一憶人
                JNKJH = .intNKJH(samG)

                ' クラス 一憶人
                InClass2020(WC).DDHH(iD)(WHK_G).OutKoma(JNKJH)

                ' 教室 一憶人
                InRoom2020(WR).DDHH(iD)(WHK_G).OutKoma(JNKJH)

                ' 講座 一憶人
                InLesson2020(WL).DDHH(iD)(WHK_G).OutKoma(JNKJH)

                ' 教師 一憶人
                InTeach2020(WT).DDHH(iD)(WHK_G).OutKoma(JNKJH)

            Next

        End With

    End Sub

    ''' <summary>
    ''' Removes an elective group piece. It counts into the local wLen, so the caller's jLen is
    ''' never changed. It finds the slots through the KCCdict, KRRdict, KLLdict and KTTdict entries
    ''' for each entry index, and a missing key skips that kind of slot.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Public Sub sJOutTujyo2(ByVal SNo As Integer, ByVal jnum As Integer, ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer)
        Dim samG As Integer
        Dim WC As Integer
        Dim WL As Integer
        Dim WT As Integer
        Dim WHK_G As Integer
        Dim WY As Integer
        Dim JNKJH As TblNKJH
        Dim w As Integer
        Dim samZZ As Integer
        Dim WR As Integer
        Dim re As Integer()
        Dim e1 As Integer()
        Dim e3 As Integer()
        Dim wLen As Integer = jLen

        With Sentaku(SNo)

            ' jLenはほとんど0 例外は科目一覧からで、確定表示の場合はここで数える
            If wLen = 0 Then
                WY = .intNKJH(jnum).intJnum
                samZZ = .numMAX
                For samG = 1 To samZZ
                    If WY = .intNKJH(samG).intJnum Then
                        wLen = wLen + 1
                    End If
                Next samG
            End If

            If iD = 0 And iH <= 0 Then Exit Sub

            If wLen > gintHour Then Exit Sub

            For w = 1 To wLen
                WHK_G = iH + w - 1
                ' samG, the entry index, is the Int16 key for all four dictionaries below; re is
                ' reused for both the class and teacher lookups.
                samG = jnum + w - 1

                ' 配置？ 一憶人
                .iOPT(iD, WHK_G) = gintKihon.iNM(iD, WHK_G)

                .WK_Dnum(samG) = 0
                .WK_Hnum(samG) = 0

                ' 通常,教科科目,ヘッド 一憶人
                JNKJH = .intNKJH(samG)

                ' クラス 一憶人
                If .KCCdict.TryGetValue(CType(samG, Int16), re) Then
                    For Each WC In re
                        InClass2020(WC).DDHH(iD)(WHK_G).OutKoma(JNKJH)
                    Next
                End If



                ' 教室 一憶人
                If .KRRdict.TryGetValue(CType(samG, Int16), e1) Then
                    For Each WR In e1
                        InRoom2020(WR).DDHH(iD)(WHK_G).OutKoma(JNKJH)
                    Next

                End If

                ' 講座 一憶人
                If .KLLdict.TryGetValue(CType(samG, Int16), e3) Then
                    For Each WL In e3
                        InLesson2020(WL).DDHH(iD)(WHK_G).OutKoma(JNKJH)
                    Next

                End If

                ' 教師 一憶人
                If .KTTdict.TryGetValue(CType(samG, Int16), re) Then
                    For Each WT In re
                        InTeach2020(WT).DDHH(iD)(WHK_G).OutKoma(JNKJH)
                    Next
                End If


            Next

        End With

    End Sub

    ''' <summary>
    ''' Places a regular lesson piece with codes 10–13, following the same steps as sJSetKakutei but
    ''' leaving the room index as read.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Public Sub sJSetTujyo(ByVal JyUGYO As Integer, ByVal jnum As Integer, ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer, ByVal knum As Integer)

        ' Returns before any change when the day or hour is below 1.
        If iD < 1 OrElse iH < 1 Then Exit Sub

        Dim page1 As Integer
        Dim WC As Integer
        Dim r As Integer
        Dim WL As Integer
        Dim WT As Integer
        Dim WK01 As Integer
        Dim WHK_G As Integer
        Dim WY As Integer
        Dim w As Integer
        Dim WNOC As Integer
        Dim samZZ As Integer
        Dim WR As Integer

        ' 新メソッド：イニシャライズのフィールド
        Dim wNKJH As TblNKJH
        wNKJH.intNum = JyUGYO
        wNKJH.intJnum = jnum

        With JUGYO(JyUGYO)

            WC = .CRLT(0).intC
            WR = .CRLT(0).intR
            WL = .CRLT(0).intL
            WT = .CRLT(0).intT


            ' 20250415
            WNOC = Lesson(WL).intNOCount

            ' jLenはほとんど0 例外は科目一覧からで、確定表示の場合はここで数える
            If jLen = 0 Then
                WY = .intNKJH(jnum).intJnum
                samZZ = .numMAX
                ' page1 serves first as the counter for the length count and then as the entry
                ' index inside the placement loop.
                For page1 = 1 To samZZ
                    If WY = .intNKJH(page1).intJnum Then
                        jLen = jLen + 1
                    End If
                Next page1
            End If


            For w = 1 To jLen
                WHK_G = iH + w - 1
                page1 = jnum + w - 1

                ' ここから
                If jLen = 1 Then
                    WK01 = 10
                Else
                    If w = 1 Then
                        WK01 = 11
                    ElseIf w = jLen Then
                        WK01 = 13
                    Else
                        WK01 = 12
                    End If
                End If
                ' ここまで

                wNKJH.intKnum = page1
                ' The record's intKnum is the entry index, as in sJSetKakutei.
                wNKJH.intHOPT = WK01

                JUGYO(JyUGYO).WK_Dnum(page1) = iD
                JUGYO(JyUGYO).WK_Hnum(page1) = WHK_G
                JUGYO(JyUGYO).intNKJH(page1).intHOPT = WK01
                JUGYO(JyUGYO).iOPT(iD, WHK_G) = WK01


                ' クラス
                r = InClass2020(WC).DDHH(iD)(WHK_G).IntNumZero + 1
                ' IntCountOrNot starts from the lesson's intNOCount and is multiplied by it for
                ' later records. The 20-record clamp sits in the Else branch, which only matters
                ' because r 1 never needs it, so the result matches sJSetKakutei.
                If r = 1 Then
                    InClass2020(WC).DDHH(iD)(WHK_G).IntCountOrNot = WNOC
                Else
                    If r > 19 Then r = 20
                    InClass2020(WC).DDHH(iD)(WHK_G).IntCountOrNot *= WNOC

                End If

                InClass2020(WC).DDHH(iD)(WHK_G).IntNumZero = r
                InClass2020(WC).DDHH(iD)(WHK_G).IntNKJH_AR(r) = wNKJH


                ' 教室
                r = InRoom2020(WR).DDHH(iD)(WHK_G).IntNumZero + 1
                If r > 19 Then '  AIでここだったらエラー　20231018
                    If r = 21 Then
                        r = r
                    End If
                    r = 20
                End If
                InRoom2020(WR).DDHH(iD)(WHK_G).IntNumZero = r
                InRoom2020(WR).DDHH(iD)(WHK_G).IntNKJH_AR(r) = wNKJH

                ' 講座
                r = InLesson2020(WL).DDHH(iD)(WHK_G).IntNumZero + 1
                If r > 19 Then
                    r = 20
                End If
                InLesson2020(WL).DDHH(iD)(WHK_G).IntNumZero = r

                InLesson2020(WL).DDHH(iD)(WHK_G).IntNKJH_AR(r) = wNKJH

                ' 教師
                r = InTeach2020(WT).DDHH(iD)(WHK_G).IntNumZero + 1
                If r = 1 Then
                    InTeach2020(WT).DDHH(iD)(WHK_G).IntCountOrNot = WNOC
                Else
                    If r > 19 Then r = 20
                    InTeach2020(WT).DDHH(iD)(WHK_G).IntCountOrNot *= WNOC
                End If
                InTeach2020(WT).DDHH(iD)(WHK_G).IntNumZero = r
                InTeach2020(WT).DDHH(iD)(WHK_G).IntNKJH_AR(r) = wNKJH


            Next

        End With

    End Sub

    ''' <summary>
    ''' Places an elective group piece with codes 30–33, following sJSetKakutei2. A zero jLen is
    ''' taken from intLenJ(jnum), and rooms are keyed by the entry index instead of the entry's
    ''' intKnum.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Public Sub sJSetTujyo2(ByVal SNo As Integer, ByVal jnum As Integer, ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer)

        If iD < 1 OrElse iH < 1 Then Exit Sub

        Dim r As Short
        Dim WC As Short
        Dim WL As Short
        Dim WT As Short
        Dim WR As Short
        Dim WK01 As Short
        Dim WHK_G As Short
        Dim w As Short
        Dim samZZ As Short
        Dim WZ As Short
        Dim WZY As Integer
        Dim wNKJH As New TblNKJH
        wNKJH.intNum = SNo
        wNKJH.intJnum = jnum
        Dim nmnm As Boolean = False
        Dim y As Integer

        With Sentaku(SNo)

            ' 20250422
            If .JName(0) = "ＴＴ(ﾁｰﾑﾃｨｰﾁﾝｸﾞ)" Then
                nmnm = True
            Else
                nmnm = False
            End If

            ' jLenはほとんど0 例外は科目一覧からで、確定表示の場合はここで数える
            If jLen = 0 Then
                ' If intLenJ(jnum) throws, the exception is swallowed and jLen stays 0, so the
                ' loop below places nothing.
                Try
                    jLen = .intLenJ(jnum)
                Catch ex As Exception
                End Try
            End If

            ' A missing JOPT_NoCountOrnot key gives factor 0, as in sJSetKakutei2.
            If .JOPT_NoCountOrnot.TryGetValue(jnum, y) = False Then
                y = 0
            End If


            For w = 1 To jLen
                WHK_G = iH + w - 1
                samZZ = jnum + w - 1
                Select Case jLen
                    Case 1
                        WK01 = 30
                    Case Else
                        If w = 1 Then
                            WK01 = 31
                        ElseIf w = jLen Then
                            WK01 = 33
                        Else
                            WK01 = 32
                        End If
                End Select

                .intNKJH(samZZ).intHOPT = WK01
                wNKJH.intHOPT = WK01

                .WK_Dnum(samZZ) = iD
                .WK_Hnum(samZZ) = WHK_G
                .iOPT(iD, WHK_G) = WK01

                ' Here intKnum is the entry index.
                wNKJH.intKnum = samZZ

                For r = 1 To .intCRLTMAX

                    WC = .CRLT(r).intC
                    If WC > gintClass Then
                        WC = 0
                        .CRLT(r).intC = 0
                    End If
                    WL = .CRLT(r).intL
                    If WL > gintLesson Then
                        WL = 0
                        .CRLT(r).intL = 0
                    End If
                    WT = .CRLT(r).intT
                    If WT > gintTeach Then
                        WT = 0
                        .CRLT(r).intT = 0
                    End If

                    WHK_G = iH + w - 1
                    samZZ = jnum + w - 1
                    ' Same jFlg(entry-1) test as in sJSetKakutei2; rows without "○" are skipped
                    ' for this period.
                    If .CRLT(r).jFlg(samZZ - 1) = "○"c Then

                        ' クラス
                        WZ = InClass2020(WC).DDHH(iD)(WHK_G).IntNumZero + 1
                        If WZ = 1 Then
                            InClass2020(WC).DDHH(iD)(WHK_G).IntCountOrNot = y
                        Else
                            If WZ > 19 Then WZ = 20
                            InClass2020(WC).DDHH(iD)(WHK_G).IntCountOrNot *= y
                        End If
                        InClass2020(WC).DDHH(iD)(WHK_G).IntNumZero = WZ
                        InClass2020(WC).DDHH(iD)(WHK_G).IntNKJH_AR(WZ) = wNKJH

                        ' 講座
                        WZ = InLesson2020(WL).DDHH(iD)(WHK_G).IntNumZero + 1
                        If WZ > 19 Then
                            WZ = 20
                            InLesson2020(WL).DDHH(iD)(WHK_G).IntNumZero = WZ
                        Else
                            InLesson2020(WL).DDHH(iD)(WHK_G).IntNumZero = WZ
                        End If
                        InLesson2020(WL).DDHH(iD)(WHK_G).IntNKJH_AR(WZ) = wNKJH

                        ' 教師
                        WZ = InTeach2020(WT).DDHH(iD)(WHK_G).IntNumZero + 1
                        If WZ = 1 Then
                            InTeach2020(WT).DDHH(iD)(WHK_G).IntCountOrNot = y
                        Else
                            If WZ > 19 Then WZ = 20
                            InTeach2020(WT).DDHH(iD)(WHK_G).IntCountOrNot *= y
                        End If
                        InTeach2020(WT).DDHH(iD)(WHK_G).IntNumZero = WZ
                        InTeach2020(WT).DDHH(iD)(WHK_G).IntNKJH_AR(WZ) = wNKJH
                    End If

                Next r

                ' samZZ still holds jnum+w-1 from the row loop, so rooms are looked up by entry
                ' index.
                If .KRRdict.ContainsKey(samZZ) Then
                    Dim wqs As Integer()
                    wqs = .KRRdict(samZZ)
                    For Each WR In wqs
                        If WR > gintRoom Then
                            ' WR is Short while the array holds Integer, so it is widened for
                            ' Array.IndexOf; the first matching element is set to 0.
                            wqs(Array.IndexOf(wqs, CInt(WR))) = 0
                            WR = 0
                        End If
                        If nmnm = True Then
                            WZ = 1
                        Else
                            If .DiciRR_Renamed.ContainsKey(WR) Then
                                WZ = .DiciRR_Renamed(WR)(samZZ)
                            Else
                                WZ = 1
                            End If
                        End If
                        ' WZ is reused as the slot counter inside this loop. The For upper bound
                        ' is evaluated once when the loop starts, so the repeat count from
                        ' DiciRR_Renamed still sets the number of iterations.
                        For WZY = 1 To WZ
                            ' 教室
                            WZ = InRoom2020(WR).DDHH(iD)(WHK_G).IntNumZero + 1
                            If WZ > 19 Then
                                WZ = 20
                                InRoom2020(WR).DDHH(iD)(WHK_G).IntNumZero = WZ

                            Else
                                InRoom2020(WR).DDHH(iD)(WHK_G).IntNumZero = WZ

                            End If
                            InRoom2020(WR).DDHH(iD)(WHK_G).IntNKJH_AR(WZ) = wNKJH
                        Next
                    Next WR



                End If
            Next w
        End With

    End Sub

    ''' <summary>
    ''' Shows the teacher form for teacher TT. If an open MDI child named frmTeachS already shows TT
    ''' in LblTeach, the first such form is brought to the front and restored to the normal window
    ''' state; otherwise a new form is opened.
    ''' </summary>
    Public Sub sTeachShow(ByVal TT As Integer)
        Dim fx As Object
        Dim x As Integer
        Dim WW As frmTeachS

        x = 0
        ' fx is Object, so Name, LblTeach, BringToFront and WindowState are late-bound on each MDI
        ' child; Val reads the label's leading number to compare it with TT.
        For Each fx In mdi2020.Instance.MdiChildren
            If fx.Name = "frmTeachS" Then
                If Val(fx.LblTeach.Text) = TT Then
                    If x = 0 Then
                        fx.BringToFront()
                        fx.WindowState = 0
                        x = 1
                    End If
                End If
            End If
        Next

        If x = 0 Then
            ' gintTNO is set to TT and that teacher's iLock is set to 1 before the new form is
            ' shown.
            WW = New frmTeachS
            gintTNO = TT
            Teach(gintTNO).iLock = 1
            WW.Show()
            WW.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Returns 1 when a teacher of piece SSJJ has optMASK 1, else 0. Below 30 (codes 10–23) the
    ''' piece is a JUGYO lesson, checked through its CRLT(0) teacher. From 30 up it is a Sentaku
    ''' group, checked through the caller's wkTTAR list, and with no list the result is 0.
    ''' </summary>
    Public Function fTeachMASKCheckAI(ByVal SSJJ As Integer, ByVal hOPT As Integer, ByVal knum As Integer, Optional ByVal wkTTAR() As Integer = Nothing) As Integer
        ' Assigning Nothing to an Integer result gives 0, the no-mask answer on every early exit.
        fTeachMASKCheckAI = Nothing

        If SSJJ = 0 Then Exit Function
        If hOPT = 0 Then Exit Function
        ' With teacher masking off, the jump returns 0 without checking any teacher.
        If gintTeachMASK = 0 Then GoTo skpTTMASK
        If hOPT < 30 Then
            '通常
            If SSJJ > gintJyugyo Then Exit Function
            If Teach(JUGYO(SSJJ).CRLT(0).intT).optMASK = 1 Then
                ' あらかじめ判明している講師(ttn)にマスクがかかっていれば終わり
                Return 1
            End If
        Else
            '選択
            If SSJJ > gintSJyugyo Then Exit Function

            'TT調整
            If wkTTAR IsNot Nothing Then
                For Each WT As Integer In wkTTAR
                    If Teach(WT).optMASK = 1 Then
                        ' あらかじめ判明している講師(ttn)にマスクがかかっていれば終わり
                        Return 1
                    End If
                Next
            End If

        End If
skpTTMASK:
    End Function

    ''' <summary>
    ''' Same test as fTeachMASKCheckAI, except that a group's teachers come from KTTdict for entry
    ''' knum. A knum of 0 or less, an index above gintSJyugyo, or a missing key returns 0.
    ''' </summary>
    Public Function fTeachMASKCheck(ByVal SSJJ As Integer, ByVal hOPT As Integer, ByVal knum As Integer) As Integer
        fTeachMASKCheck = Nothing

        ' 高校でのマスクチェック
        If SSJJ = 0 Then Exit Function
        If hOPT = 0 Then Exit Function
        If gintTeachMASK = 0 Then Exit Function

        If hOPT < 30 Then
            '通常
            If SSJJ <= gintJyugyo AndAlso Teach(JUGYO(SSJJ).CRLT(0).intT).optMASK = 1 Then
                Return 1
            End If
        Else
            '選択
            Dim wkTTAR As Integer() = Nothing
            ' AndAlso stops at the first false condition, so KTTdict is only read for a valid
            ' group and a positive knum.
            If SSJJ <= gintSJyugyo AndAlso knum > 0 AndAlso Sentaku(SSJJ).KTTdict.TryGetValue(CShort(knum), wkTTAR) AndAlso wkTTAR IsNot Nothing Then
                For Each WT As Integer In wkTTAR
                    If Teach(WT).optMASK = 1 Then
                        Return 1
                    End If
                Next
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns 1 when a class of piece SSJJ is masked. A lesson uses its CRLT(0) class. A group
    ''' returns 1 if any CRLT row that takes part in entry knum (jFlg(knum-1) is "○") has a masked
    ''' class, and with knum 0 or less every row takes part.
    ''' </summary>
    Public Function fClassMASKCheck(ByVal SSJJ As Integer, ByVal hOPT As Integer, ByVal knum As Integer) As Integer
        fClassMASKCheck = 0

        ' 高校でのマスクチェック
        If SSJJ = 0 Then Exit Function
        If hOPT = 0 Then Exit Function
        If gintClassMASK = 0 Then Exit Function

        If hOPT < 30 Then
            '講座
            If SSJJ > gintJyugyo Then Exit Function
            If Class_Renamed(JUGYO(SSJJ).CRLT(0).intC).optMASK = 1 Then
                ' あらかじめ判明しているクラス(CCARR)にマスクがかかっていれば終わり
                Return 1
            End If

        Else
            '選択
            If SSJJ > gintSJyugyo Then Exit Function

            Dim WK1 As Integer
            For WK1 = 1 To Sentaku(SSJJ).intCRLTMAX
                Dim samZY As Integer
                If knum > 0 Then
                    If Sentaku(SSJJ).CRLT(WK1).jFlg(knum - 1) = "○"c Then
                        samZY = 1
                    Else
                        samZY = 0
                    End If
                Else
                    samZY = 1
                End If

                ' And evaluates both sides, so the class lookup runs for every row even when samZY
                ' is 0.
                If Class_Renamed(Sentaku(SSJJ).CRLT(WK1).intC).optMASK = 1 And samZY = 1 Then
                    Return 1
                End If
            Next WK1

            ' あらかじめ判明している講座(CRLT)にマスクがかかっていれば終わり
            ' 一つでも選択できない場合　つまり週レベルの判断
        End If
    End Function

    ''' <summary>
    ''' Same structure as fClassMASKCheck, applied to lessons and gintLessonMASK. A regular lesson
    ''' counts as masked when optMASK is 1 or more, while a group row needs optMASK exactly 1.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Public Function fLessonMASKCheck(ByVal SSJJ As Integer, ByVal hOPT As Integer, ByVal knum As Integer) As Integer

        fLessonMASKCheck = 0

        ' 高校でのマスクチェック

        If SSJJ = 0 Then Exit Function
        If hOPT = 0 Then Exit Function
        If gintLessonMASK = 0 Then Exit Function

        If hOPT < 30 Then
            '講座
            If SSJJ > gintJyugyo Then Exit Function
            If Lesson(JUGYO(SSJJ).CRLT(0).intL).optMASK >= 1 Then
                ' あらかじめ判明している講座(L3ARR)にマスクがかかっていれば終わり
                Return 1
            End If

        Else
            '選択
            If SSJJ > gintSJyugyo Then Exit Function

            Dim WK1 As Integer
            For WK1 = 1 To Sentaku(SSJJ).intCRLTMAX
                Dim samZY As Integer
                If knum > 0 Then
                    ' Mid$ counts from 1, so position knum of the flag string is the same
                    ' character as jFlg(knum-1). Example: knum 3 reads jFlg(2).
                    If Mid$(New String(Sentaku(SSJJ).CRLT(WK1).jFlg), knum, 1) = "○" Then
                        samZY = 1
                    Else
                        samZY = 0
                    End If
                Else
                    samZY = 1
                End If

                If Lesson(Sentaku(SSJJ).CRLT(WK1).intL).optMASK = 1 And samZY = 1 Then
                    Return 1
                End If
            Next WK1

            ' あらかじめ判明している講座(CRLT)にマスクがかかっていれば終わり
            ' 一つでも選択できない場合　つまり週レベルの判断
        End If
    End Function


End Module
