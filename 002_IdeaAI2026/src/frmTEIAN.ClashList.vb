Partial Public Class frmTEIAN
    Inherits System.Windows.Forms.Form

    '****************************************************************
    '   提案　行追加の場合
    '****************************************************************
    Private Sub sMesMAKE(ByRef sTeianO As TENAOSI.tblTEIAN, Optional ForceKAKUTEI As Boolean = False)
        ' Builds TeOSI, the list of lessons and elective groups that already hold the class,
        ' teacher or room that the proposal sTeianO needs from selDD/selHH onward, then draws that
        ' list into Picture2. TeOSI(1) is the proposal itself and the clashes run from 2 to
        ' TeOSIMAX. ForceKAKUTEI lets room occupants with intHOPT 20 to 23 and 40 to 43 count as
        ' clashes.
        Dim i%, x%, y%, m%, ff%, o%, s%, chk%, PutJugyou%, kv%, d%, j%, idx%
        ' Ou is the occupant count of the grid cell being scanned. Each class, teacher and room
        ' block reloads it before its loop, so no value carries from one block to the next.
        Dim Ou%
        Dim TeOSIT(50) As TENAOSI.tblTEIAN
        ' All four are Single. ppp first holds a clash's start hour while the list is built, and
        ' is later reused as the line height in pixels. jpr serves as a room-scan start in the
        ' elective branch and later as a line's top position.
        Dim jpr!, chrW!, ppp!, XPos!
        Dim Hikifuse!

        'Picture2用に作成
        Dim intPictureSub2Height% = Me.Height    '背景絵を更新するHeight
        ' ANUM is a Short. In the lesson branch it is set to 1 just before being stored as a room
        ' need. In the elective branch it is read per row and period, and it is also added to the
        ' room's occupant count for the capacity test.
        Dim ANUM As Short = 1      '必要空き教室数

        '集計配列(TeOSI())の初期化
        TeOSIMAX = 1
        ' Index 0 is unused and 1 holds the proposal, so clashes start at 2. The array is always
        ' kept one slot longer than TeOSIMAX.
        ReDim TeOSI(TeOSIMAX + 1)

        ' The proposal is stored with its target day and hour in the destination fields.
        TeOSI(1) = sTeianO.Clones
        TeOSI(1).intDDD = selDD
        TeOSI(1).intDHH = selHH

        '集計配列作成（授業からの集計）
        kv = sTeianO.intLEN   '連続授業数(after)
        ' In the lesson branch x is the room occupant index taken last. Starting at 0 makes the
        ' first room scan begin at occupant 1, and x is not reset between periods. The elective
        ' branch reuses x as a class number.
        x = 0
        ' d starts at 0, so the room check runs in each period until a class or teacher clash
        ' turns out to use the proposal's room.
        d = 0
        Dim ij As Integer
        ' If intSJ is neither 1 nor 2, nothing is collected. TeOSIMAX stays 1, the drawing loop
        ' from 2 to 1 never runs, and the panel shows only its header.
        If sTeianO.intSJ = 1 Then  '1:授業 2:選択
            ' y is the lesson's index into JUGYO. Only its CRLT(0) row is used, so one class i,
            ' one room j and one teacher ff are checked in every period.
            y = sTeianO.intNum
            '授業に設定されているクラス,先生
            i = JUGYO(y).CRLT(0).intC
            j = JUGYO(y).CRLT(0).intR
            m = 0
            ff = JUGYO(y).CRLT(0).intT
            ' ij runs over the proposal's consecutive periods, counted from selHH. If intLEN is 0
            ' or less, the loop does not run and only the proposal remains in TeOSI.
            For ij = 1 To kv
                '時分作成 開始日時から連続時数で配列を作成していく
                PutJugyou = selHH + ij - 1
                ' Periods past gintHour are not checked. For example, selHH 5, length 3 and
                ' gintHour 6 check only periods 5 and 6.
                If PutJugyou > gintHour Then Exit For
                'クラスのintNumZeroを取得
                If InClass2020(i).DDHH(selDD)(PutJugyou).IntNumZero > 0 Then
                    ' IntNumZero is the number of occupants listed for that class cell. Entries 1
                    ' to Ou of IntNKJH_AR are read, so index 0 of that list is never used here.
                    Ou = InClass2020(i).DDHH(selDD)(PutJugyou).IntNumZero
                    For idx = 1 To Ou
                        ' TeOSIMAX grows by one per candidate, so it stays the index of the entry
                        ' under test. The ReDim Preserve also keeps the spare slot above it.
                        TeOSIMAX += 1
                        ' Each candidate is written to the next slot before the duplicate check.
                        ' On a duplicate, TeOSIMAX is stepped back so the next candidate
                        ' overwrites it. The spare slot from ReDim Preserve keeps that write in
                        ' range.
                        ReDim Preserve TeOSI(TeOSIMAX + 1)
                        ' Only number, kind and intJnum are written before the duplicate check,
                        ' since those three form the key. The other fields are filled once the
                        ' entry is known to be new.
                        TeOSI(TeOSIMAX).intNum = InClass2020(i).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intNum
                        ' intHOPT above 29 marks an elective group entry (2) and anything else a
                        ' lesson (1). The same test is used for the class, teacher and room lists.
                        TeOSI(TeOSIMAX).intSJ = If(InClass2020(i).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intHOPT > 29, 2, 1)       '1:授業 2:選択
                        TeOSI(TeOSIMAX).intJnum = InClass2020(i).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intJnum
                        chk = 0 '重複チェックしない（存在しない）
                        ' TeOSIMAX is at least 2 here, so the check always runs. Because it starts
                        ' from slot 1, it also compares against the proposal: an occupant with the
                        ' same kind, number and intJnum as the proposal is dropped and never
                        ' listed as a clash.
                        If TeOSIMAX > 1 Then    '重複チェック処理（既にise しているとき）
                            For s = 1 To TeOSIMAX - 1
                                ' Two entries are the same clash when kind, number and intJnum all
                                ' match. A lesson met through both its class and its teacher is
                                ' therefore listed once.
                                If TeOSI(s).intSJ = TeOSI(TeOSIMAX).intSJ And _
                                   TeOSI(s).intNum = TeOSI(TeOSIMAX).intNum And _
                                   TeOSI(s).intJnum = TeOSI(TeOSIMAX).intJnum Then  '1:授業 2:選択
                                    chk = 1 '重複あり！
                                    Exit For
                                End If
                            Next
                        End If
                        If chk = 0 Then
                            ' The remaining fields are filled only for kept entries. A dropped
                            ' entry is overwritten by the next candidate, so it never needs
                            ' clearing.
                            TeOSI(TeOSIMAX).intKnum = InClass2020(i).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intKnum
                            TeOSI(TeOSIMAX).intLEN = 0
                            ' ppp = 0 means no start hour has been found yet. The first matching
                            ' placement sets it, and later matches only add to the length.
                            ppp = 0
                            If TeOSI(TeOSIMAX).intSJ = 1 Then   '1:授業 2:選択
                                'Jugyo()に元の連続授業数を求める
                                For k = 1 To JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                    ' The lesson's placement table is scanned for every entry with
                                    ' the same intJnum. Their count becomes intLEN, and the
                                    ' intHnum of the first match becomes the start hour. Example:
                                    ' entries 3 and 4 match with intHnum 5 and 6, giving intLEN 2
                                    ' and ppp 5. No match leaves both at 0.
                                    If JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                        If ppp = 0 Then
                                            ppp = JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                        End If
                                        TeOSI(TeOSIMAX).intLEN += 1
                                    End If
                                Next
                                ' d counts clashes found through class or teacher that use the
                                ' same room j. Once d is non-zero, the room check is skipped for
                                ' this and all later hours, because that room's occupant is
                                ' already listed.
                                If j = JUGYO(TeOSI(TeOSIMAX).intNum).CRLT(0).intR Then
                                    ' Only the lesson's CRLT(0) room is compared with j. Elective
                                    ' clashes never raise d, so the room scan still runs after
                                    ' them.
                                    d += 1
                                End If
                            Else
                                'Sentaku()に元の連続授業数を求める
                                For k = 1 To Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                    ' Elective groups use the same scan over Sentaku's placement
                                    ' table, so a group clash gets its consecutive length and
                                    ' first start hour in the same way.
                                    If Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                        If ppp = 0 Then
                                            ppp = Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                        End If
                                        TeOSI(TeOSIMAX).intLEN += 1
                                    End If
                                Next
                            End If
                            ' A clash's current place is the target day and the start hour found
                            ' above.
                            TeOSI(TeOSIMAX).intSDD = selDD
                            TeOSI(TeOSIMAX).intSHH = ppp
                            ' A destination day and hour of 0 mean the clash has no new place yet;
                            ' the panel shows nothing in those columns.
                            TeOSI(TeOSIMAX).intDDD = 0
                            TeOSI(TeOSIMAX).intDHH = 0
                            TeOSI(TeOSIMAX).intRSel = 0
                            TeOSI(TeOSIMAX).intRR = 0
                        Else
                            ' Stepping back leaves the duplicate's data in the slot above
                            ' TeOSIMAX. There it is either overwritten or lies outside the 2 to
                            ' TeOSIMAX range read later.
                            TeOSIMAX -= 1
                        End If
                    Next

                End If

                '先生の集計を行う
                If Define2.InTeach2020(ff).DDHH(selDD)(PutJugyou).IntNumZero > 0 Then
                    ' The teacher ff is checked in the same period right after the class, and its
                    ' hits are appended to the same list under the same duplicate rule.
                    Ou = Define2.InTeach2020(ff).DDHH(selDD)(PutJugyou).IntNumZero
                    For idx = 1 To Ou
                        TeOSIMAX += 1
                        ReDim Preserve TeOSI(TeOSIMAX + 1)
                        TeOSI(TeOSIMAX).intNum = Define2.InTeach2020(ff).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intNum
                        TeOSI(TeOSIMAX).intSJ = If(Define2.InTeach2020(ff).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intHOPT > 29, 2, 1)       '1:授業 2:選択
                        TeOSI(TeOSIMAX).intJnum = Define2.InTeach2020(ff).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intJnum
                        chk = 0 '重複チェックしない（存在しない）
                        If TeOSIMAX > 1 Then    '重複チェック処理（既にise しているとき）
                            For s = 1 To TeOSIMAX - 1
                                If TeOSI(s).intSJ = TeOSI(TeOSIMAX).intSJ And _
                                    TeOSI(s).intNum = TeOSI(TeOSIMAX).intNum And _
                                    TeOSI(s).intJnum = TeOSI(TeOSIMAX).intJnum Then  '1:授業 2:選択
                                    chk = 1 '重複あり！
                                    Exit For
                                End If
                            Next
                        End If
                        If chk = 0 Then
                            TeOSI(TeOSIMAX).intKnum = Define2.InTeach2020(ff).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intKnum
                            TeOSI(TeOSIMAX).intLEN = 0
                            ppp = 0
                            If TeOSI(TeOSIMAX).intSJ = 1 Then   '1:授業 2:選択
                                'Jugyo()に元の連続授業数を求める
                                For k = 1 To JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                    If JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                        If ppp = 0 Then
                                            ppp = JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                        End If
                                        TeOSI(TeOSIMAX).intLEN += 1
                                    End If
                                Next
                                ' A teacher clash in the proposal's room raises d just as a class
                                ' clash does.
                                If j = JUGYO(TeOSI(TeOSIMAX).intNum).CRLT(0).intR Then
                                    d += 1
                                End If
                            Else
                                'Sentaku()に元の連続授業数を求める
                                For k = 1 To Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                    If Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                        If ppp = 0 Then
                                            ppp = Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                        End If
                                        TeOSI(TeOSIMAX).intLEN += 1
                                    End If
                                Next
                            End If
                            TeOSI(TeOSIMAX).intSDD = selDD
                            TeOSI(TeOSIMAX).intSHH = ppp
                            TeOSI(TeOSIMAX).intDDD = 0
                            TeOSI(TeOSIMAX).intDHH = 0
                            TeOSI(TeOSIMAX).intRSel = 0
                            TeOSI(TeOSIMAX).intRR = 0
                        Else
                            TeOSIMAX -= 1
                        End If
                    Next
                End If
                '教室の集計を行う
                If Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNumZero >= Define.Room(j).intLEN And j > 0 And d = 0 Then         'グループは入れない
                    ' m is the first occupant index to look at. With x at 0 it is 1; after an
                    ' earlier period took occupant 2, it is 3.
                    m = 1 + x
                    Ou = Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNumZero
                    ' Scanning starts after x, the occupant index taken in an earlier hour. It
                    ' stops at the first occupant that passes the intHOPT filter, so each hour
                    ' adds at most one room clash.
                    For idx = m To Ou
                        Select Case Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intHOPT
                            ' Only these intHOPT codes are treated as room holders; every other
                            ' occupant is skipped.
                            Case 10, 11, 12, 13, 20, 21, 22, 23, 30, 31, 32, 33, 40, 41, 42, 43
                                '分割授業用の教室確保は、１回目は確保してはいけない 2019.10.04
                                If ForceKAKUTEI = False Then
                                    ' With ForceKAKUTEI False, only codes 10 to 13 and 30 to 33
                                    ' reach the list. With it True, all sixteen listed codes do.
                                    Select Case Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intHOPT
                                        Case 20, 21, 22, 23, 40, 41, 42, 43
                                            Continue For
                                    End Select
                                End If
                            Case Else
                                Continue For
                        End Select

                        ' Room candidates use the same append and duplicate logic as class and
                        ' teacher ones, so an occupant already listed through class or teacher is
                        ' not added again.
                        TeOSIMAX += 1
                        ReDim Preserve TeOSI(TeOSIMAX + 1)
                        TeOSI(TeOSIMAX).intNum = Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intNum
                        TeOSI(TeOSIMAX).intSJ = If(Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intHOPT > 29, 2, 1)       '1:授業 2:選択
                        TeOSI(TeOSIMAX).intJnum = Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intJnum
                        chk = 0 '重複チェックしない（存在しない）
                        If TeOSIMAX > 1 Then    '重複チェック処理（既に ise しているとき）
                            For s = 1 To TeOSIMAX - 1
                                If TeOSI(s).intSJ = TeOSI(TeOSIMAX).intSJ And _
                                    TeOSI(s).intNum = TeOSI(TeOSIMAX).intNum And _
                                    TeOSI(s).intJnum = TeOSI(TeOSIMAX).intJnum Then  '1:授業 2:選択
                                    chk = 1 '重複あり！
                                    Exit For
                                End If
                            Next
                        End If
                        If chk = 0 Then
                            TeOSI(TeOSIMAX).intKnum = Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intKnum
                            TeOSI(TeOSIMAX).intLEN = 0
                            ppp = 0
                            If TeOSI(TeOSIMAX).intSJ = 1 Then   '1:授業 2:選択
                                'Jugyo()に元の連続授業数を求める
                                For k = 1 To JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                    If JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                        If ppp = 0 Then
                                            ppp = JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                        End If
                                        TeOSI(TeOSIMAX).intLEN += 1
                                    End If
                                Next
                            Else
                                'Sentaku()に元の連続授業数を求める
                                For k = 1 To Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                    If Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                        If ppp = 0 Then
                                            ppp = Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                        End If
                                        TeOSI(TeOSIMAX).intLEN += 1
                                    End If
                                Next
                            End If
                            TeOSI(TeOSIMAX).intSDD = selDD
                            ' For room clashes, ppp is also the start hour used in the key of the
                            ' need map below.
                            TeOSI(TeOSIMAX).intSHH = ppp
                            TeOSI(TeOSIMAX).intDDD = 0
                            TeOSI(TeOSIMAX).intDHH = 0
                            ' Room clashes keep the room number and its capacity, unlike class and
                            ' teacher clashes, which leave both 0.
                            TeOSI(TeOSIMAX).intRSel = Define.Room(j).intLEN
                            TeOSI(TeOSIMAX).intRR = j
                            '必要空き教室を追加
                            ANUM = 1
                            ' Map from room to (day, start hour) to the number of places that must
                            ' be freed. It is created on first use and not cleared here, so
                            ' entries from earlier calls stay.
                            If OsiDicDHRNeededVacancy Is Nothing Then OsiDicDHRNeededVacancy = New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, System.Collections.Concurrent.ConcurrentDictionary(Of Tuple(Of Integer, Integer), Short))

                            ' If room j already has an inner map it is reused. Either way, the
                            ' inner map exists before it is indexed on the next lines.
                            If OsiDicDHRNeededVacancy.ContainsKey(j) Then
                            Else
                                OsiDicDHRNeededVacancy.TryAdd(j, New System.Collections.Concurrent.ConcurrentDictionary(Of Tuple(Of Integer, Integer), Short))
                            End If

                            ' The key is the target day plus the clash's start hour ppp, converted
                            ' to Integer for the Tuple. An existing key keeps its first value, so
                            ' a later clash with the same room, day and start hour leaves the
                            ' stored need unchanged.
                            If OsiDicDHRNeededVacancy(j).ContainsKey(New Tuple(Of Integer, Integer)(selDD, ppp)) Then
                            Else
                                OsiDicDHRNeededVacancy(j).TryAdd(New Tuple(Of Integer, Integer)(selDD, ppp), ANUM)
                            End If
                        Else
                            TeOSIMAX -= 1
                        End If
                        ' x is set even when the occupant was a duplicate, so the next period's
                        ' scan starts after this index either way.
                        x = idx
                        ' Jumping out means a room contributes at most one entry per period. If no
                        ' occupant passes the filter, the loop ends normally and x is unchanged.
                        GoTo EXIT_FOR
                    Next
EXIT_FOR:
                End If
            Next
        ElseIf sTeianO.intSJ = 2 Then
            ' In an elective group, each CRLT row brings its own class x, room j and teacher ff.
            ' Each row is checked over the group's consecutive periods.
            Dim Itr As Integer = sTeianO.intJnum
            ' Is_N is the group's index into Sentaku. Itr is the proposal's intJnum, the position
            ' in each row's jFlg where the proposal's first period falls.
            Dim Is_N As Integer = sTeianO.intNum
            ' Rows are handled one after another. TeOSIMAX and the duplicate check span all rows,
            ' so an occupant met through several rows is listed once.
            For ci = 1 To Define.Sentaku(Is_N).intCRLTMAX
                '連続の数繰り返して授業を入れる
                x = Define.Sentaku(Is_N).CRLT(ci).intC
                j = Define.Sentaku(Is_N).CRLT(ci).intR
                ' Resetting m per row lets each row's room scan start again at occupant 1.
                m = 0
                ff = Define.Sentaku(Is_N).CRLT(ci).intT

                For ij = 1 To kv
                    '時分作成 開始日時から連続時数で配列を作成していく
                    If Mid(Define.Sentaku(Is_N).CRLT(ci).jFlg, Itr + ij - 1, 1) <> "○" Then Continue For
                    ' Periods where the row is not marked "○" are skipped just before this line,
                    ' so the row's class, teacher and room are checked only in periods it takes
                    ' part in. Example: with marks at positions Itr and Itr + 2 and kv 3, only ij
                    ' 1 and 3 are checked.
                    PutJugyou = selHH + ij - 1
                    ' Exit For ends only this row at gintHour. The next row starts its own periods
                    ' from selHH again.
                    If PutJugyou > gintHour Then Exit For

                    ' ANUM is how many places this row needs in room j for that period. It is read
                    ' from the group's per-room table at position intJnum + ij - 1.
                    ANUM = Define.Sentaku(Is_N).DiciRR_Renamed(j)(ij + sTeianO.intJnum - 1)     'ハッシュから必要な空き教室数を取得
                    ' Class clashes are collected as in the lesson branch, but for the row's class
                    ' x and with no room comparison. As a result, d is never raised in this
                    ' branch.
                    If Define2.InClass2020(x).DDHH(selDD)(PutJugyou).IntNumZero > 0 Then
                        'クラスのintNumZeroを取得
                        Ou = InClass2020(x).DDHH(selDD)(PutJugyou).IntNumZero
                        For idx = 1 To Ou
                            TeOSIMAX += 1
                            ReDim Preserve TeOSI(TeOSIMAX + 1)
                            TeOSI(TeOSIMAX).intNum = InClass2020(x).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intNum
                            TeOSI(TeOSIMAX).intSJ = If(InClass2020(x).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intHOPT > 29, 2, 1)       '1:授業 2:選択
                            TeOSI(TeOSIMAX).intJnum = InClass2020(x).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intJnum
                            chk = 0 '重複チェックしない（存在しない）
                            If TeOSIMAX > 1 Then    '重複チェック処理（既に ise しているとき）
                                For s = 1 To TeOSIMAX - 1
                                    If TeOSI(s).intSJ = TeOSI(TeOSIMAX).intSJ And _
                                        TeOSI(s).intNum = TeOSI(TeOSIMAX).intNum And _
                                        TeOSI(s).intJnum = TeOSI(TeOSIMAX).intJnum Then  '1:授業 2:選択
                                        chk = 1 '重複あり！
                                        Exit For
                                    End If
                                Next
                            End If
                            If chk = 0 Then
                                TeOSI(TeOSIMAX).intKnum = InClass2020(x).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intKnum
                                TeOSI(TeOSIMAX).intLEN = 0
                                ppp = 0
                                If TeOSI(TeOSIMAX).intSJ = 1 Then   '1:授業 2:選択
                                    'Jugyo()に元の連続授業数を求める
                                    For k = 1 To JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                        If JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                            If ppp = 0 Then
                                                ppp = JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                            End If
                                            TeOSI(TeOSIMAX).intLEN += 1
                                        End If
                                    Next
                                Else
                                    'Sentaku()に元の連続授業数を求める
                                    For k = 1 To Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                        If Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                            If ppp = 0 Then
                                                ppp = Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                            End If
                                            TeOSI(TeOSIMAX).intLEN += 1
                                        End If
                                    Next
                                End If
                                TeOSI(TeOSIMAX).intSDD = selDD
                                TeOSI(TeOSIMAX).intSHH = ppp
                                TeOSI(TeOSIMAX).intDDD = 0
                                TeOSI(TeOSIMAX).intDHH = 0
                                TeOSI(TeOSIMAX).intRSel = 0
                                TeOSI(TeOSIMAX).intRR = 0
                            Else
                                TeOSIMAX -= 1
                            End If
                        Next

                    End If

                    '先生の集計を行う
                    If Define2.InTeach2020(ff).DDHH(selDD)(PutJugyou).IntNumZero > 0 Then
                        ' The row's teacher ff is checked next, under the same append and
                        ' duplicate rules.
                        Ou = Define2.InTeach2020(ff).DDHH(selDD)(PutJugyou).IntNumZero
                        For idx = 1 To Ou
                            TeOSIMAX += 1
                            ReDim Preserve TeOSI(TeOSIMAX + 1)
                            TeOSI(TeOSIMAX).intNum = Define2.InTeach2020(ff).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intNum
                            TeOSI(TeOSIMAX).intSJ = If(Define2.InTeach2020(ff).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intHOPT > 29, 2, 1)       '1:授業 2:選択
                            TeOSI(TeOSIMAX).intJnum = Define2.InTeach2020(ff).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intJnum
                            chk = 0 '重複チェックしない（存在しない）
                            If TeOSIMAX > 1 Then    '重複チェック処理（既に ise しているとき）
                                For s = 1 To TeOSIMAX - 1
                                    If TeOSI(s).intSJ = TeOSI(TeOSIMAX).intSJ And _
                                        TeOSI(s).intNum = TeOSI(TeOSIMAX).intNum And _
                                        TeOSI(s).intJnum = TeOSI(TeOSIMAX).intJnum Then  '1:授業 2:選択
                                        chk = 1 '重複あり！
                                        Exit For
                                    End If
                                Next
                            End If
                            If chk = 0 Then
                                TeOSI(TeOSIMAX).intKnum = Define2.InTeach2020(ff).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intKnum
                                TeOSI(TeOSIMAX).intLEN = 0
                                ppp = 0
                                If TeOSI(TeOSIMAX).intSJ = 1 Then   '1:授業 2:選択
                                    'Jugyo()に元の連続授業数を求める
                                    For k = 1 To JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                        If JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                            If ppp = 0 Then
                                                ppp = JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                            End If
                                            TeOSI(TeOSIMAX).intLEN += 1
                                        End If
                                    Next
                                Else
                                    'Sentaku()に元の連続授業数を求める
                                    For k = 1 To Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                        If Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                            If ppp = 0 Then
                                                ppp = Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                            End If
                                            TeOSI(TeOSIMAX).intLEN += 1
                                        End If
                                    Next
                                End If
                                TeOSI(TeOSIMAX).intSDD = selDD
                                TeOSI(TeOSIMAX).intSHH = ppp
                                TeOSI(TeOSIMAX).intDDD = 0
                                TeOSI(TeOSIMAX).intDHH = 0
                                TeOSI(TeOSIMAX).intRSel = 0
                                TeOSI(TeOSIMAX).intRR = 0
                            Else
                                TeOSIMAX -= 1
                            End If
                        Next
                    End If
                    '教室の集計を行う
                    '定員オーバーか？
                    If Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNumZero + ANUM > Define.Room(j).intLEN Then
                        ' jpr and Hikifuse hold the scan bounds here; jpr is reused later as a
                        ' drawing position. m restarts at 0 for each row and moves to the index
                        ' taken, so each period adds at most one room clash for that row.
                        jpr = 1 + m
                        ' Here the test adds the need. With capacity 2, 1 occupant and ANUM 2, 1 +
                        ' 2 > 2 finds a clash, while ANUM 1 would not. With ANUM 1 this equals the
                        ' lesson branch's count-at-capacity test. No j > 0 or d condition applies
                        ' in this branch.
                        Hikifuse = Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNumZero
                        ' idx runs over a range given by Single bounds. It starts after the last
                        ' occupant this row took in an earlier period and ends at the cell's
                        ' occupant count.
                        For idx = jpr To Hikifuse
                            Select Case Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intHOPT
                                Case 10, 11, 12, 13, 20, 21, 22, 23, 30, 31, 32, 33, 40, 41, 42, 43
                                    '分割授業用の教室確保は、１回目は確保してはいけない 2019.10.04
                                    If ForceKAKUTEI = False Then
                                        Select Case Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intHOPT
                                            Case 20, 21, 22, 23, 40, 41, 42, 43
                                                Continue For
                                        End Select
                                    End If
                                Case Else
                                    Continue For
                            End Select

                            ' Accepted room occupants go through the same append and duplicate
                            ' steps. A dropped duplicate still moves m past it further down.
                            TeOSIMAX += 1
                            ReDim Preserve TeOSI(TeOSIMAX + 1)
                            TeOSI(TeOSIMAX).intNum = Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intNum
                            TeOSI(TeOSIMAX).intSJ = If(Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intHOPT > 29, 2, 1)       '1:授業 2:選択
                            TeOSI(TeOSIMAX).intJnum = Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intJnum
                            chk = 0 '重複チェックしない（存在しない）
                            If TeOSIMAX > 1 Then    '重複チェック処理（既に ise しているとき）
                                For s = 1 To TeOSIMAX - 1
                                    If TeOSI(s).intSJ = TeOSI(TeOSIMAX).intSJ And _
                                        TeOSI(s).intNum = TeOSI(TeOSIMAX).intNum And _
                                        TeOSI(s).intJnum = TeOSI(TeOSIMAX).intJnum Then  '1:授業 2:選択
                                        chk = 1 '重複あり！
                                        Exit For
                                    End If
                                Next
                            End If
                            If chk = 0 Then
                                TeOSI(TeOSIMAX).intKnum = Define2.InRoom2020(j).DDHH(selDD)(PutJugyou).IntNKJH_AR(idx).intKnum
                                TeOSI(TeOSIMAX).intLEN = 0
                                ppp = 0
                                If TeOSI(TeOSIMAX).intSJ = 1 Then   '1:授業 2:選択
                                    'Jugyo()に元の連続授業数を求める
                                    For k = 1 To JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                        If JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                            If ppp = 0 Then
                                                ppp = JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                            End If
                                            TeOSI(TeOSIMAX).intLEN += 1
                                        End If
                                    Next
                                Else
                                    'Sentaku()に元の連続授業数を求める
                                    For k = 1 To Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                        If Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                            If ppp = 0 Then
                                                ppp = Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                            End If
                                            TeOSI(TeOSIMAX).intLEN += 1
                                        End If
                                    Next
                                End If
                                TeOSI(TeOSIMAX).intSDD = selDD
                                TeOSI(TeOSIMAX).intSHH = ppp
                                TeOSI(TeOSIMAX).intDDD = 0
                                TeOSI(TeOSIMAX).intDHH = 0
                                TeOSI(TeOSIMAX).intRSel = Define.Room(j).intLEN
                                TeOSI(TeOSIMAX).intRR = j
                                '必要空き教室を追加
                                If OsiDicDHRNeededVacancy Is Nothing Then OsiDicDHRNeededVacancy = New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, System.Collections.Concurrent.ConcurrentDictionary(Of Tuple(Of Integer, Integer), Short))

                                If OsiDicDHRNeededVacancy.ContainsKey(j) Then
                                Else
                                    OsiDicDHRNeededVacancy.TryAdd(j, New System.Collections.Concurrent.ConcurrentDictionary(Of Tuple(Of Integer, Integer), Short))
                                End If

                                If OsiDicDHRNeededVacancy(j).ContainsKey(New Tuple(Of Integer, Integer)(selDD, ppp)) Then
                                Else
                                    ' The stored need is this row's ANUM, not 1.
                                    OsiDicDHRNeededVacancy(j).TryAdd(New Tuple(Of Integer, Integer)(selDD, ppp), ANUM)
                                End If
                            Else
                                TeOSIMAX -= 1
                            End If
                            ' m moves to the index just handled, whether it was kept or a
                            ' duplicate, so this row's next period scans from the following
                            ' occupant.
                            m = idx
                            GoTo EXIT_FOR2
                        Next
EXIT_FOR2:
                    End If
                Next
            Next
        End If


        ' Picture1 is repainted once TeOSI is complete and before the clash list is drawn into
        ' Picture2.
        Picture1_Paint(Picture1)

        'Picture2の再描画の準備
        chrW = Me.Picture2.Font.SizeInPoints * 1.2F / Define.GSngSysFntHRatio
        ppp = Me.Picture2.Font.SizeInPoints * 1.25F / Define.GSngSysFntHRatio
        ' TenatblVCnt restarts at 0 on every call, so the relation log describes only the lines
        ' drawn now.
        TenatblVCnt = 0

        Dim bmP2 As Bitmap
        Dim grp2 As Graphics
        ' Drawing goes into a copy of the current panel image, or into a blank one of panel size.
        ' The result is put back into Picture2 at the end.
        If Me.Picture2.Image Is Nothing Then
            bmP2 = New Bitmap(Me.Picture2.Width, Me.Picture2.Height)
        Else
            ' Drawing goes onto the clone, so the visible image is untouched until it is swapped
            ' in at the end.
            bmP2 = CType(Me.Picture2.Image.Clone, Bitmap)
        End If

        grp2 = Graphics.FromImage(bmP2)

        y = 3
        XPos = 0
        jpr = (y - 1) * ppp
        Me.Picture2.ForeColor = Color.Black
        i = TeOSI(1).intNum
        GRPDrawstring("この時間に現在配置されている授業：", grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

        ' TenaLV(0).intNum holds TeOSIMAX, which counts the proposal in slot 1. Clashes are copied
        ' to the same indexes, 2 to TeOSIMAX.
        TenaLV(0).intNum = TeOSIMAX + 0
        ' Only clashes are drawn; the proposal in slot 1 is never listed. With no clashes, nothing
        ' appears below the header.
        For s = 2 To TeOSIMAX
            ' TenaLV receives each clash through Clones in the same slot, and still holds it after
            ' TeOSIMAX is reset at the end.
            TenaLV(s) = TeOSI(s).Clones

            If TeOSI(s).intSJ = 1 Then

                '行を１つ下げる
                y += 1
                ' A lesson starts on a new line with XPos back at 0, so its number and name sit at
                ' the left edge.
                XPos = 0
                jpr = (y - 1) * ppp
                ' When the next line would pass the bottom, Picture2 is resized from the form
                ' height and given a new image. What was drawn so far is copied in before drawing
                ' continues, as the note says. intPictureSub2Height grows so the form is made
                ' taller at the end. For example, form 600, ppp 12.5, y 41 and client height 400
                ' give 600 + 525 - 400 = 725.
                If y * ppp > Me.Picture2.ClientSize.Height Then

                    '注意  ***透過が反映されないので、透過する前に描画をする

                    intPictureSub2Height = intPictureSub2Height + ppp * (y + 1) - Me.Picture2.ClientSize.Height    '+画面とpicture2との空いたところ
                    ' The panel height is the grown target height minus 208 divided by
                    ' GSngSysFntHRatio.
                    Me.Picture2.Height = intPictureSub2Height - 208 / Define.GSngSysFntHRatio

                    ' The old image is replaced first and disposed afterwards, so Picture2 never
                    ' holds a disposed image.
                    Dim oldImg As Image = Me.Picture2.Image
                    Me.Picture2.Image = New Bitmap(Me.Picture2.Width, Me.Picture2.Height)
                    If oldImg IsNot Nothing Then oldImg.Dispose()
                    Dim g = Graphics.FromImage(Me.Picture2.Image)
                    ' The working bitmap is copied at its own size into the top left of the larger
                    ' blank image, which keeps earlier lines in place.
                    g.DrawImage(bmP2, 0, 0, bmP2.Width, bmP2.Height)
                    g.Dispose()
                    ' grp2 and bmP2 belong to the smaller bitmap, so both are disposed and
                    ' replaced by a fresh working clone of the resized image.
                    grp2.Dispose()
                    bmP2.Dispose()
                    bmP2 = CType(Me.Picture2.Image.Clone, Bitmap)
                    grp2 = Graphics.FromImage(bmP2)

                End If
                Me.Picture2.ForeColor = Color.Black
                ' i now switches to the clash's lesson. Its CRLT(0) supplies the teacher, subject,
                ' class and room shown on each of its lines.
                i = TeOSI(s).intNum
                ' Clashes are numbered from 001 (s - 1), since slot 1 is the proposal.
                GRPDrawstring(String.Format("{0:000}", s - 1) & ": " & fSTRNW(Define.JUGYO(i).strName, 5), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                ' A lesson gets one line per consecutive period, drawn at y, y + 1 and so on; y is
                ' moved past them after the loop.
                For o = 1 To TeOSI(s).intLEN

                    ' Period o is drawn on line y + o - 1, so the first period shares the line
                    ' with the number and name. With y 4 and ppp 12.5, o = 2 sits at 50.
                    jpr = (y + o - 2) * ppp
                    ' The mark is drawn only for lessons longer than one period. Its colour
                    ' changes only when gintTEIANColor is 1.
                    If TeOSI(s).intLEN > 1 Then

                        XPos = 8 * chrW
                        If Define.gintTEIANColor = 1 Then
                            Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(80, 80, 255))
                        End If

                        GRPDrawstring("連", grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                    End If
                    XPos = 9 * chrW

                    ' When source day and hour are both 0, nothing is drawn in those columns.
                    ' Otherwise they show the day and the hour of this period, start + o - 1.
                    If TeOSI(s).intSDD = 0 And TeOSI(s).intSHH = 0 Then
                        If Define.gintTEIANColor = 1 Then
                            Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 80, 0))
                        Else
                            Me.Picture2.ForeColor = Color.Black
                        End If
                        Me.Picture2.ForeColor = Color.Black
                    Else
                        ' Colours from glngColorTBL are used only for values 1 to 32; any other
                        ' value is drawn in black.
                        If Define.gintTEIANColor = 1 And TeOSI(s).intSDD > 0 And TeOSI(s).intSDD < 33 Then
                            ' A source day outside 1 to 32 falls back to black but is still looked
                            ' up in gstrDay.
                            Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.glngColorTBL(TeOSI(s).intSDD))
                        Else
                            Me.Picture2.ForeColor = Color.Black
                        End If

                        XPos = 10 * chrW
                        GRPDrawstring(fSTRNW(Define.gstrDay(TeOSI(s).intSDD), 2), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                        If Define.gintTEIANColor = 1 And TeOSI(s).intSHH > 0 And TeOSI(s).intSHH < 33 Then
                            Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.glngColorTBL(TeOSI(s).intSHH))
                        Else
                            Me.Picture2.ForeColor = Color.Black
                        End If

                        XPos = 12.5F * chrW
                        ' Each period shows its own hour: a start of 5 with o 2 shows gstrHour(6).
                        GRPDrawstring(fSTRNW(Define.gstrHour(TeOSI(s).intSHH + o - 1), 2), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                        Me.Picture2.ForeColor = Color.Black  ''時分から授業名を区切る
                    End If

                    XPos = 16.5F * chrW
                    If TeOSI(s).intDDD = 0 And TeOSI(s).intDHH = 0 Then
                        If Define.gintTEIANColor = 1 Then
                            Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 80, 0))
                        Else
                            Me.Picture2.ForeColor = Color.Black
                        End If

                    Else
                        If Define.gintTEIANColor = 1 And TeOSI(s).intDDD > 0 And TeOSI(s).intDDD < 33 Then
                            Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.glngColorTBL(TeOSI(s).intDDD))
                        Else
                            Me.Picture2.ForeColor = Color.Black
                        End If

                        XPos = 17.5F * chrW
                        GRPDrawstring(fSTRNW(Define.gstrDay(TeOSI(s).intDDD), 2), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                        XPos = 20 * chrW
                        If Define.gintTEIANColor = 1 And TeOSI(s).intDHH > 0 And TeOSI(s).intDHH < 33 Then
                            Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.glngColorTBL(TeOSI(s).intDHH))
                        Else
                            Me.Picture2.ForeColor = Color.Black
                        End If

                        ' The destination hour also steps with o, counting from intDHH.
                        GRPDrawstring(fSTRNW(Define.gstrHour(TeOSI(s).intDHH + o - 1), 2), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)
                    End If
                    'ログテーブル用情報を更新するルーチン
                    TenatblReDim(TenatblVCnt + 5)


                    ' Columns are fixed multiples of chrW: 8 for the mark, 10 and 12.5 for source
                    ' day and hour, 17.5 and 20 for destination day and hour, 21 for teacher, 26
                    ' for subject, 32 for class and 36 for room.
                    XPos = 21 * chrW
                    If Define.gintTColorFlg = 1 And Define.gintTEIANColor = 1 Then

                        Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.Teach(Define.JUGYO(i).CRLT(0).intT).lngColor)
                    Else
                        Me.Picture2.ForeColor = Color.Black
                    End If
                    ' The teacher name is drawn even when intT is 0, padded with a full-width
                    ' space and cut to fSTRNW width 4. Only the log entry depends on intT > 0.
                    GRPDrawstring("　" & fSTRNW(Define.Teach(Define.JUGYO(i).CRLT(0).intT).strName, 4), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)


                    ' Relation kinds are 4 teacher, 3 subject, 1 class and 2 room. Teacher and
                    ' room are recorded only when set (> 0); subject and class are always
                    ' recorded.
                    If Define.JUGYO(i).CRLT(0).intT > 0 Then
                        ' Before these increments, each line calls TenatblReDim with the count
                        ' plus 5. That is more than the at most four entries one line adds to
                        ' TenatblV_Kanren.
                        TenatblVCnt += 1
                        TenatblV_Kanren(TenatblVCnt).crltVkind = 4
                        TenatblV_Kanren(TenatblVCnt).crltNumV = Define.JUGYO(i).CRLT(0).intT
                    End If

                    XPos = 26 * chrW
                    If Define.gintLColorFlg = 1 And Define.gintTEIANColor = 1 Then
                        Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.Lesson(Define.JUGYO(i).CRLT(0).intL).lngColor)
                    Else
                        Me.Picture2.ForeColor = Color.Black
                    End If
                    GRPDrawstring("　" & fSTRNW(Define.Lesson(Define.JUGYO(i).CRLT(0).intL).strName, 4), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)


                    ' Subject is logged for every line, even when intL is 0.
                    TenatblVCnt += 1
                    TenatblV_Kanren(TenatblVCnt).crltVkind = 3
                    TenatblV_Kanren(TenatblVCnt).crltNumV = Define.JUGYO(i).CRLT(0).intL

                    XPos = 32 * chrW
                    If gintCColorFlg = 1 And Define.gintTEIANColor = 1 Then
                        Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.Class_Renamed(Define.JUGYO(i).CRLT(0).intC).lngColor)
                    Else
                        Me.Picture2.ForeColor = Color.Black
                    End If
                    GRPDrawstring("　" & fSTRNW(Define.Class_Renamed(Define.JUGYO(i).CRLT(0).intC).strName, 4), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                    ' Class is also logged on every line, without a check on intC.
                    TenatblVCnt += 1
                    TenatblV_Kanren(TenatblVCnt).crltVkind = 1
                    TenatblV_Kanren(TenatblVCnt).crltNumV = Define.JUGYO(i).CRLT(0).intC

                    XPos = 36 * chrW
                    If Define.gintRColorFlg = 1 And Define.gintTEIANColor = 1 Then
                        Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.Room(Define.JUGYO(i).CRLT(0).intR).lngColor)
                    Else
                        Me.Picture2.ForeColor = Color.Black
                    End If
                    GRPDrawstring("　" & fSTRNW(Define.Room(Define.JUGYO(i).CRLT(0).intR).strName, 4), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                    If Define.JUGYO(i).CRLT(0).intR > 0 Then
                        TenatblVCnt += 1
                        TenatblV_Kanren(TenatblVCnt).crltVkind = 2
                        TenatblV_Kanren(TenatblVCnt).crltNumV = Define.JUGYO(i).CRLT(0).intR

                    End If

                Next
                y = y + TeOSI(s).intLEN - 1


            ElseIf TeOSI(s).intSJ = 2 Then

                '選択科目の番号をチェックし、
                i = TeOSI(s).intNum
                ' pX tracks the group header. At 0, the number and group name go on the first
                ' line; at 1, "(選択)" goes on the second line; at 2, no more header is drawn.
                pX = 0 '選択科目を先頭に追記したかのチェック


                ' Each period of the group is handled in turn. Unlike lessons, every marked row in
                ' a period gets its own line, so y grows once per row.
                For iij = 1 To TeOSI(s).intLEN

                    ' idx is the group's period position. Every CRLT row marked "○" there gets its
                    ' own line.
                    idx = TeOSI(s).intJnum + iij - 1
                    ' chk makes the mark and time columns appear only on the first row line of
                    ' each period.
                    chk = 0 '先生⇔教室ANDのチェック

                    ' Rows come in CRLT order. A row without "○" at the period's position gets no
                    ' line in that period.
                    For s2 = 1 To Define.Sentaku(i).intCRLTMAX

                        If Mid(Define.Sentaku(i).CRLT(s2).jFlg, idx, 1) = "○" Then

                            ' Each drawn row takes a new line, and the panel grows under the same
                            ' overflow rule as for lessons, even partway through a group.
                            y += 1
                            XPos = 0
                            jpr = (y - 1) * ppp
                            If y * ppp > Me.Picture2.ClientSize.Height Then

                                '注意  ***透過が反映されないので、透過する前に描画をする

                                intPictureSub2Height = intPictureSub2Height + ppp * (y + 1) - Me.Picture2.ClientSize.Height    '+画面とpicture2との空いたところ
                                Me.Picture2.Height = intPictureSub2Height - 208 / Define.GSngSysFntHRatio

                                Dim oldImg As Image = Me.Picture2.Image
                                Me.Picture2.Image = New Bitmap(Me.Picture2.Width, Me.Picture2.Height)
                                If oldImg IsNot Nothing Then oldImg.Dispose()
                                Dim g = Graphics.FromImage(Me.Picture2.Image)
                                g.DrawImage(bmP2, 0, 0, bmP2.Width, bmP2.Height)
                                g.Dispose()
                                grp2.Dispose()
                                bmP2.Dispose()
                                bmP2 = CType(Me.Picture2.Image.Clone, Bitmap)
                                grp2 = Graphics.FromImage(bmP2)

                            End If
                            Me.Picture2.ForeColor = Color.Black
                            ' The pX = 1 test runs before the pX = 0 block, so the first line sets
                            ' pX to 1 without also drawing "(選択)". That label goes on the next
                            ' line.
                            If pX = 1 Then
                                XPos = 3 * chrW
                                If Define.gintTEIANColor = 1 Then
                                    Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(200, 100, 0))
                                End If
                                GRPDrawstring("(選択)", grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)
                                pX = 2
                            End If
                            If pX = 0 Then
                                Me.Picture2.ForeColor = Color.Black
                                ' The number is drawn at column 0 and the group name at 2 * chrW,
                                ' both on the group's first line only.
                                GRPDrawstring(String.Format("{0:000}", s - 1) & ": ", grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                                If Define.gintSColorFlg = 1 And Define.gintTEIANColor = 1 Then
                                    Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.Sentaku(i).lngColor)
                                Else
                                    Me.Picture2.ForeColor = Color.Black
                                End If
                                XPos = 2 * chrW
                                GRPDrawstring(fSTRNW(Define.Sentaku(i).strName, 5), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)


                                ' pX becomes 1 after the name, so the group's next line gets the
                                ' "(選択)" label.
                                pX = 1
                            End If

                            ' The mark and the source and destination times are drawn once per
                            ' period, on its first marked row. Later rows in that period show only
                            ' teacher, subject, class and room.
                            If chk = 0 Then
                                chk = 1

                                If TeOSI(s).intLEN > 1 Then

                                    XPos = 8 * chrW
                                    If Define.gintTEIANColor = 1 Then
                                        Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(80, 80, 255))
                                    Else
                                        Me.Picture2.ForeColor = Color.Black
                                    End If
                                    GRPDrawstring("連", grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)


                                End If
                                XPos = 9 * chrW
                                If TeOSI(s).intSDD = 0 And TeOSI(s).intSHH = 0 Then

                                    If Define.gintTEIANColor = 1 Then
                                        Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 80, 0))
                                    Else
                                        Me.Picture2.ForeColor = Color.Black
                                    End If

                                    Me.Picture2.ForeColor = Color.Black
                                Else
                                    If Define.gintTEIANColor = 1 And TeOSI(s).intSDD > 0 And TeOSI(s).intSDD < 33 Then
                                        Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.glngColorTBL(TeOSI(s).intSDD))
                                    Else
                                        Me.Picture2.ForeColor = Color.Black
                                    End If

                                    XPos = 10 * chrW
                                    GRPDrawstring(fSTRNW(Define.gstrDay(TeOSI(s).intSDD), 2), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                                    If Define.gintTEIANColor = 1 And TeOSI(s).intSHH > 0 And TeOSI(s).intSHH < 33 Then
                                        Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.glngColorTBL(TeOSI(s).intSHH))
                                    Else
                                        Me.Picture2.ForeColor = Color.Black
                                    End If

                                    XPos = 12.5F * chrW
                                    ' The hour shown steps with the period: a start of 3 with iij
                                    ' 2 shows gstrHour(4).
                                    GRPDrawstring(fSTRNW(Define.gstrHour(TeOSI(s).intSHH + iij - 1), 2), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)
                                    Me.Picture2.ForeColor = Color.Black  ''時分から授業名を区切る
                                End If
                                XPos = 16.5F * chrW
                                ' As for lessons, a destination of 0 draws nothing in those
                                ' columns; only the colour is set.
                                If TeOSI(s).intDDD = 0 And TeOSI(s).intDHH = 0 Then
                                    If Define.gintTEIANColor = 1 Then
                                        Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 80, 0))
                                    Else
                                        Me.Picture2.ForeColor = Color.Black
                                    End If
                                Else
                                    If Define.gintTEIANColor = 1 And TeOSI(s).intDDD > 0 And TeOSI(s).intDDD < 33 Then
                                        Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.glngColorTBL(TeOSI(s).intDDD))
                                    Else
                                        Me.Picture2.ForeColor = Color.Black
                                    End If

                                    XPos = 17.5F * chrW
                                    GRPDrawstring(fSTRNW(Define.gstrDay(TeOSI(s).intDDD), 2), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                                    XPos = 20 * chrW
                                    If Define.gintTEIANColor = 1 And TeOSI(s).intDHH > 0 And TeOSI(s).intDHH < 33 Then
                                        Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.glngColorTBL(TeOSI(s).intDHH))
                                    Else
                                        Me.Picture2.ForeColor = Color.Black
                                    End If
                                    GRPDrawstring(fSTRNW(Define.gstrHour(TeOSI(s).intDHH + iij - 1), 2), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)
                                End If
                            End If
                            'ログテーブル用情報を更新するルーチン
                            TenatblReDim(TenatblVCnt + 5)

                            XPos = 21 * chrW
                            If Define.gintTColorFlg = 1 And Define.gintTEIANColor = 1 Then
                                Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.Teach(Define.Sentaku(i).CRLT(s2).intT).lngColor)
                            Else
                                Me.Picture2.ForeColor = Color.Black
                            End If
                            ' Each row shows its own teacher, subject, class and room. They are
                            ' logged with the same kinds and conditions as for lessons.
                            GRPDrawstring("　" & fSTRNW(Define.Teach(Define.Sentaku(i).CRLT(s2).intT).strName, 4), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                            If Define.Sentaku(i).CRLT(s2).intT > 0 Then

                                TenatblVCnt += 1
                                TenatblV_Kanren(TenatblVCnt).crltVkind = 4
                                TenatblV_Kanren(TenatblVCnt).crltNumV = Define.Sentaku(i).CRLT(s2).intT
                            End If

                            XPos = 26 * chrW
                            If Define.gintLColorFlg = 1 And Define.gintTEIANColor = 1 Then
                                Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.Lesson(Define.Sentaku(i).CRLT(s2).intL).lngColor)
                            Else
                                Me.Picture2.ForeColor = Color.Black
                            End If
                            GRPDrawstring("　" & fSTRNW(Define.Lesson(Define.Sentaku(i).CRLT(s2).intL).strName, 4), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                            TenatblVCnt += 1
                            TenatblV_Kanren(TenatblVCnt).crltVkind = 3
                            TenatblV_Kanren(TenatblVCnt).crltNumV = Define.Sentaku(i).CRLT(s2).intL

                            XPos = 32 * chrW
                            If gintCColorFlg = 1 And Define.gintTEIANColor = 1 Then
                                Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.Class_Renamed(Define.Sentaku(i).CRLT(s2).intC).lngColor)
                            Else
                                Me.Picture2.ForeColor = Color.Black
                            End If
                            GRPDrawstring("　" & fSTRNW(Define.Class_Renamed(Define.Sentaku(i).CRLT(s2).intC).strName, 4), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                            TenatblVCnt += 1
                            TenatblV_Kanren(TenatblVCnt).crltVkind = 1
                            TenatblV_Kanren(TenatblVCnt).crltNumV = Define.Sentaku(i).CRLT(s2).intC

                            XPos = 36 * chrW
                            If Define.gintRColorFlg = 1 And Define.gintTEIANColor = 1 Then
                                Me.Picture2.ForeColor = System.Drawing.ColorTranslator.FromOle(Define.Room(Define.Sentaku(i).CRLT(s2).intR).lngColor)
                            Else
                                Me.Picture2.ForeColor = Color.Black
                            End If
                            GRPDrawstring("　" & fSTRNW(Define.Room(Define.Sentaku(i).CRLT(s2).intR).strName, 4), grp2, Me.Picture2.Font, Me.Picture2.ForeColor, XPos, jpr)

                            If Define.Sentaku(i).CRLT(s2).intR > 0 Then
                                TenatblVCnt += 1
                                TenatblV_Kanren(TenatblVCnt).crltVkind = 2
                                TenatblV_Kanren(TenatblVCnt).crltNumV = Define.Sentaku(i).CRLT(s2).intR

                            End If

                        End If
                    Next
                Next
            End If
        Next

        ' Resetting TeOSIMAX empties the list for the next call; TenaLV keeps the copy.
        TeOSIMAX = 0
        ' grp2 is released before bmP2 is cloned into the panel.
        grp2.Dispose()
        Dim prevImg As Image = Me.Picture2.Image
        ' Picture2 gets its own clone, so disposing bmP2 right after does not affect it. The
        ' previous image is disposed only after the swap.
        Me.Picture2.Image = bmP2.Clone
        If prevImg IsNot Nothing Then prevImg.Dispose()
        bmP2.Dispose()
        ' Refresh makes the new image show at once.
        Me.Picture2.Refresh()
        ' The form height changes only when a line passed the bottom of the panel.
        If Me.Height <> intPictureSub2Height Then
            Me.Height = intPictureSub2Height
        End If

    End Sub
End Class
