' Collects the lessons that already occupy the slots a chosen proposal would take if placed on day
' selDD starting at hour selHH. For each covered hour it reads the class, teacher and room
' occupancy tables (InClass2020, InTeach2020, InRoom2020) at that slot. It appends each occupying
' lesson not already listed to TeOSI, taking its length and first hour from JUGYO or Sentaku. Room
' occupants also record a vacancy value in the shared OsiDicDHRNeededVacancy, keyed by room and by
' the lesson's day and first hour. TeOSI, TeOSIMAX and OsiDicDHRNeededVacancy are reset at the
' start, so each call replaces the previous result; Option Strict Off permits the implicit
' Integer-to-Short conversion used when storing vacancies.
Option Strict Off
Imports System.Collections.Concurrent


Partial Module AIgogo


    ''' <summary>
    ''' sTeianO is the chosen proposal, selDD the target day and selHH its first hour; selANN is set
    ''' to 1 on return. When intSJ is 1, the class, room and teacher come from JUGYO's first CRLT
    ''' entry. When intSJ is 2, every CRLT line of the Sentaku entry is walked. Any other intSJ
    ''' leaves TeOSI holding only the chosen proposal.
    ''' </summary>
    Public Sub sOsiMAKE(ByRef sTeianO As TENAOSI.tblTEIAN, selDD As Integer, selHH As Integer, Optional ByRef selANN As Integer = 0)

        ' Per room, the index of the last room-table occupant already taken in the current hour,
        ' so another CRLT line with the same room resumes after it instead of taking the same
        ' occupant again; it is cleared at the start of every hour.
        Dim dicRoomCurIndx_Added As New Dictionary(Of Integer, Integer)() ' Added is reduce overlap addition

        Dim intOsi As Integer
        Dim nn As Integer
        Dim i, j, k As Integer, m, intLEN_KESU, intLEN_ADD, NN_Common As Integer
        Dim CC, RR, TT As Integer
        Dim idx_Sentaku, idx_CRLT As Integer
        Dim intSpecialClass, intVacancy As Integer

        ' Rebuilt on every call; keyed by room, then by the (day, first hour) tuple of a displaced
        ' lesson, holding the vacancy value recorded for it.
        OsiDicDHRNeededVacancy = New ConcurrentDictionary(Of Integer, ConcurrentDictionary(Of Tuple(Of Integer, Integer), Short))

        'Insert selected teian into TeOSI(1)
        TeOSIMAX = 1
        ' TeOSI is always kept one element longer than TeOSIMAX, so index TeOSIMAX + 1 exists;
        ' index 0 is not used and index 1 holds the chosen proposal.
        ReDim TeOSI(TeOSIMAX + 1)

        ' Slot 1 takes part in every duplicate check below, so an occupant matching the chosen
        ' piece on intSJ, intNum and intJnum is never listed as displaced.
        TeOSI(1) = sTeianO.Clones

        ' The chosen proposal is recorded at the target day and first hour; its other fields stay
        ' as returned by Clones.
        TeOSI(1).intDDD = selDD
        TeOSI(1).intDHH = selHH

        ' Number of consecutive hours to scan, capped at gintHour; a length of zero or less skips
        ' both scan loops and leaves only slot 1.
        intLEN_KESU = sTeianO.intLEN
        ' Counts JUGYO occupants, found through the class or teacher tables, that use room RR. It
        ' is never reset between hours, so once any hour finds one, the room scan is skipped for
        ' that hour and for every later one.
        Dim intSameRoom As Integer = 0

        If intLEN_KESU > gintHour Then intLEN_KESU = gintHour


        If sTeianO.intSJ = 1 Then
            'Create list to write space after selDD selHH
            NN_Common = sTeianO.intNum
            ' Only CRLT(0) is read for a single lesson: its class CC, room RR and teacher TT
            ' decide which occupancy tables are scanned.
            CC = JUGYO(NN_Common).CRLT(0).intC
            RR = JUGYO(NN_Common).CRLT(0).intR
            TT = JUGYO(NN_Common).CRLT(0).intT

            'Create list to write space after (selDD selHH)
            For i = 1 To intLEN_KESU

                ' Absolute hour of the i-th covered slot; for example, selHH 3 with a length of 2
                ' scans hours 3 and 4.
                intLEN_ADD = selHH + i - 1

                If dicRoomCurIndx_Added.Count > 0 Then
                    dicRoomCurIndx_Added.Clear()
                End If

                '**** Create class-strudent******************************************************************
                If InClass2020(CC).DDHH(selDD)(intLEN_ADD).IntNumZero > 0 AndAlso JUGYO(NN_Common).intSpecialP < 1 Then  '2013/6/26
                    ' IntNumZero is the number of occupants in the slot, and IntNKJH_AR lists them
                    ' from index 1; the loop's upper bound is read once, when the loop starts.
                    For NN = 1 To InClass2020(CC).DDHH(selDD)(intLEN_ADD).IntNumZero

                        ' An entry is appended first and then tested for duplicates: it is written
                        ' into slot TeOSIMAX and removed again by decrementing if it repeats an
                        ' earlier entry.
                        TeOSIMAX = TeOSIMAX + 1
                        ReDim Preserve TeOSI(TeOSIMAX + 1)

                        TeOSI(TeOSIMAX).intNum = InClass2020(CC).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intNum
                        ' In VB, True converts to -1, so an intHOPT above 29 gives 1 - (-1) = 2, a
                        ' Sentaku entry, and anything else gives 1 - 0 = 1, a JUGYO entry; for
                        ' example, intHOPT 31 gives 2 and 12 gives 1.
                        TeOSI(TeOSIMAX).intSJ = 1 - (InClass2020(CC).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT > 29)
                        TeOSI(TeOSIMAX).intJnum = InClass2020(CC).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intJnum

                        intOsi = 0

                        ' Linear scan of all earlier entries, including slot 1; an entry counts as
                        ' a duplicate only when intSJ, intNum and intJnum all match.
                        If TeOSIMAX > 1 Then
                            For j = 1 To TeOSIMAX - 1
                                If TeOSI(j).intSJ = TeOSI(TeOSIMAX).intSJ And TeOSI(j).intNum = TeOSI(TeOSIMAX).intNum And TeOSI(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                    intOsi = 1
                                    Exit For
                                End If
                            Next j
                        End If
                        ' For every listed entry, intKnum is set to the same piece number as
                        ' intJnum.
                        If intOsi = 0 Then
                            TeOSI(TeOSIMAX).intKnum = InClass2020(CC).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intJnum

                            ' intLEN becomes the number of pieces in the owning lesson whose
                            ' intJnum matches, and intSHH becomes the intHnum of the first such
                            ' piece in index order; if none match, both stay 0.
                            TeOSI(TeOSIMAX).intLEN = 0

                            intSpecialClass = 0
                            If TeOSI(TeOSIMAX).intSJ = 1 Then
                                '授業取得処理
                                For k = 1 To JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                    If JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                        If intSpecialClass = 0 Then intSpecialClass = JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                        TeOSI(TeOSIMAX).intLEN += 1
                                    End If
                                Next k

                                ' Only JUGYO occupants are compared with the room; a match feeds
                                ' intSameRoom, which suppresses the room scan below.
                                If RR = JUGYO(TeOSI(TeOSIMAX).intNum).CRLT(0).intR Then
                                    intSameRoom += 1
                                End If
                            Else
                                '授業取得処理
                                For k = 1 To Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                    If Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                        If intSpecialClass = 0 Then intSpecialClass = Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                        TeOSI(TeOSIMAX).intLEN += 1
                                    End If
                                Next k
                            End If

                            TeOSI(TeOSIMAX).intSDD = selDD
                            ' intSDD and intSHH hold the displaced lesson's day, which is the
                            ' selected day, and its first hour taken from intHnum; for room
                            ' entries, the same pair forms the vacancy key.
                            TeOSI(TeOSIMAX).intSHH = intSpecialClass

                            ' A zero day and hour mark the entry as having no assigned position,
                            ' unlike slot 1.
                            TeOSI(TeOSIMAX).intDDD = 0      '指定曜日
                            TeOSI(TeOSIMAX).intDHH = 0      '指定時

                            TeOSI(TeOSIMAX).intRSel = 0
                            TeOSI(TeOSIMAX).intRR = 0

                        Else
                            ' A duplicate is dropped by stepping TeOSIMAX back; the array keeps
                            ' its extra element, and the next append overwrites that slot's
                            ' fields.
                            TeOSIMAX = TeOSIMAX - 1
                        End If
                    Next
                End If
                '**** Create teacher*****************************************************************************
                If InTeach2020(TT).DDHH(selDD)(intLEN_ADD).IntNumZero > 0 Then
                    ' The teacher scan uses the same append, duplicate check and length lookup as
                    ' the class scan, fed from the teacher's slot; unlike the class scan, it is
                    ' not gated by intSpecialP.
                    For NN = 1 To InTeach2020(TT).DDHH(selDD)(intLEN_ADD).IntNumZero
                        TeOSIMAX = TeOSIMAX + 1
                        ReDim Preserve TeOSI(TeOSIMAX + 1)

                        TeOSI(TeOSIMAX).intNum = InTeach2020(TT).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intNum
                        TeOSI(TeOSIMAX).intSJ = 1 - (InTeach2020(TT).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT > 29)
                        TeOSI(TeOSIMAX).intJnum = InTeach2020(TT).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intJnum

                        intOsi = 0

                        If TeOSIMAX > 1 Then
                            For j = 1 To TeOSIMAX - 1
                                If TeOSI(j).intSJ = TeOSI(TeOSIMAX).intSJ And TeOSI(j).intNum = TeOSI(TeOSIMAX).intNum And TeOSI(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                    intOsi = 1
                                    Exit For
                                End If
                            Next j
                        End If
                        If intOsi = 0 Then
                            TeOSI(TeOSIMAX).intKnum = InTeach2020(TT).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intJnum

                            TeOSI(TeOSIMAX).intLEN = 0

                            intSpecialClass = 0
                            If TeOSI(TeOSIMAX).intSJ = 1 Then
                                '授業取得処理
                                For k = 1 To JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                    If JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                        If intSpecialClass = 0 Then intSpecialClass = JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                        TeOSI(TeOSIMAX).intLEN += 1
                                    End If
                                Next k

                                ' As in the class scan, a teacher's JUGYO occupant that sits in
                                ' room RR also counts toward intSameRoom.
                                If RR = JUGYO(TeOSI(TeOSIMAX).intNum).CRLT(0).intR Then
                                    intSameRoom += 1
                                End If
                            Else
                                '授業取得処理
                                For k = 1 To Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                    If Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                        If intSpecialClass = 0 Then intSpecialClass = Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                        TeOSI(TeOSIMAX).intLEN += 1
                                    End If
                                Next k
                            End If

                            TeOSI(TeOSIMAX).intSDD = selDD
                            TeOSI(TeOSIMAX).intSHH = intSpecialClass

                            TeOSI(TeOSIMAX).intDDD = 0      '指定曜日
                            TeOSI(TeOSIMAX).intDHH = 0      '指定時

                            TeOSI(TeOSIMAX).intRSel = 0
                            TeOSI(TeOSIMAX).intRR = 0

                        Else
                            TeOSIMAX = TeOSIMAX - 1
                        End If
                    Next
                End If

                ' The room is scanned only when its occupant count has reached Room(RR).intLEN, RR
                ' is positive, and no class or teacher occupant so far shares the room.
                If InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNumZero >= Room(RR).intLEN And RR > 0 And intSameRoom = 0 Then

                    If Not dicRoomCurIndx_Added.ContainsKey(RR) Then dicRoomCurIndx_Added.Add(RR, 0)
                    ' Starts after the last occupant already taken for this room in this hour;
                    ' since the dictionary was just cleared and only one room is checked per hour
                    ' in this branch, this effectively starts at 1.
                    For NN = 1 + dicRoomCurIndx_Added(RR) To InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNumZero
                        ' Occupants whose intHOPT lies outside 10 to 13 and 30 to 33 are passed
                        ' over. The first occupant inside those values is the only room occupant
                        ' processed, whether or not it turns out to be a duplicate.
                        If (InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 10 AndAlso
                            InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 11 AndAlso
                            InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 12 AndAlso
                            InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 13 AndAlso
                            InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 30 AndAlso
                            InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 31 AndAlso
                            InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 32 AndAlso
                            InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 33) Then
                            Continue For
                        End If
                        TeOSIMAX = TeOSIMAX + 1
                        ReDim Preserve TeOSI(TeOSIMAX + 1)

                        TeOSI(TeOSIMAX).intNum = InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intNum
                        TeOSI(TeOSIMAX).intSJ = 1 - (InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT > 29)
                        TeOSI(TeOSIMAX).intJnum = InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intJnum

                        intOsi = 0

                        If TeOSIMAX > 1 Then
                            For j = 1 To TeOSIMAX - 1
                                If TeOSI(j).intSJ = TeOSI(TeOSIMAX).intSJ And TeOSI(j).intNum = TeOSI(TeOSIMAX).intNum And TeOSI(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                    intOsi = 1
                                    Exit For
                                End If
                            Next j
                        End If
                        If intOsi = 0 Then
                            TeOSI(TeOSIMAX).intKnum = InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intJnum

                            TeOSI(TeOSIMAX).intLEN = 0

                            intSpecialClass = 0
                            If TeOSI(TeOSIMAX).intSJ = 1 Then
                                '授業取得処理
                                For k = 1 To JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                    If JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                        If intSpecialClass = 0 Then intSpecialClass = JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                        TeOSI(TeOSIMAX).intLEN += 1
                                    End If
                                Next k
                            Else
                                '授業取得処理
                                For k = 1 To Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                    If Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                        If intSpecialClass = 0 Then intSpecialClass = Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                        TeOSI(TeOSIMAX).intLEN += 1
                                    End If
                                Next k
                            End If

                            TeOSI(TeOSIMAX).intSDD = selDD
                            TeOSI(TeOSIMAX).intSHH = intSpecialClass

                            TeOSI(TeOSIMAX).intDDD = 0      '指定曜日
                            TeOSI(TeOSIMAX).intDHH = 0      '指定時

                            ' Room entries carry the room's capacity and number, while class and
                            ' teacher entries leave both at 0.
                            TeOSI(TeOSIMAX).intRSel = Room(RR).intLEN      ' R needed
                            TeOSI(TeOSIMAX).intRR = RR      'RR Room space that selected teian(selDD selHH), RR is not selected 

                            intVacancy = 1

                            ' Only a guard, since the field was already assigned at the start of
                            ' this call.
                            If OsiDicDHRNeededVacancy Is Nothing Then OsiDicDHRNeededVacancy = New ConcurrentDictionary(Of Integer, ConcurrentDictionary(Of Tuple(Of Integer, Integer), Short))

                            If OsiDicDHRNeededVacancy.ContainsKey(RR) Then
                            Else
                                OsiDicDHRNeededVacancy.TryAdd(RR, New ConcurrentDictionary(Of Tuple(Of Integer, Integer), Short))
                            End If
                            ' Tuple compares by value, so a later displaced lesson with the same
                            ' room, day and first hour finds the key and keeps the vacancy first
                            ' recorded, which is always 1 in this branch.
                            If OsiDicDHRNeededVacancy(RR).ContainsKey(New Tuple(Of Integer, Integer)(selDD, intSpecialClass)) Then
                            Else
                                OsiDicDHRNeededVacancy(RR).TryAdd(New Tuple(Of Integer, Integer)(selDD, intSpecialClass), intVacancy)
                            End If
                        Else
                            ' Even when the room occupant is a duplicate, control still reaches
                            ' the lines below, which record its index and stop the room scan.
                            TeOSIMAX = TeOSIMAX - 1
                        End If

                        ' Remembers the index reached, and Exit For then stops after the first
                        ' eligible occupant, so at most one room entry is added per hour.
                        dicRoomCurIndx_Added(RR) = NN
                        Exit For
                    Next

                End If


            Next

        ElseIf sTeianO.intSJ = 2 Then
            ' m is the chosen piece's position in each CRLT line's jFlg string; idx_Sentaku
            ' selects the Sentaku entry whose CRLT lines give the classes, rooms and teachers to
            ' scan.
            m = sTeianO.intKnum
            idx_Sentaku = sTeianO.intNum

            '選択済を保存しているSentaku-=:NN_Commonによる関係処理
            For i = 1 To intLEN_KESU

                If dicRoomCurIndx_Added.Count > 0 Then
                    dicRoomCurIndx_Added.Clear()
                End If

                ' Every CRLT line is scanned for every hour, each with its own class NN_Common,
                ' room RR and teacher TT.
                For idx_CRLT = 1 To Sentaku(idx_Sentaku).intCRLTMAX
                    NN_Common = Sentaku(idx_Sentaku).CRLT(idx_CRLT).intC
                    RR = Sentaku(idx_Sentaku).CRLT(idx_CRLT).intR
                    TT = Sentaku(idx_Sentaku).CRLT(idx_CRLT).intT

                    intVacancy = 0


                    ' The vacancy is read from DiciRR_Renamed for this room at piece index intJnum
                    ' + i - 1; it stays 0 when the room has no entry there.
                    If Sentaku(idx_Sentaku).DiciRR_Renamed.ContainsKey(RR) Then
                        intVacancy = Sentaku(idx_Sentaku).DiciRR_Renamed(RR)(sTeianO.intJnum + i - 1)
                    End If


                    ' A line is scanned for hour i only when character m + i - 1 of its jFlg is
                    ' the circle mark; for example, m 3 with i 2 tests the fourth character.
                    If Mid$(Sentaku(idx_Sentaku).CRLT(idx_CRLT).jFlg, m + i - 1, 1) = "○" Then
                        '**** Create class-strudent************************************************************************
                        intLEN_ADD = selHH + i - 1

                        ' Gated by the Sentaku entry's intSpecialP, as in the JUGYO branch;
                        ' intSameRoom is not updated anywhere in this branch.
                        If InClass2020(NN_Common).DDHH(selDD)(intLEN_ADD).IntNumZero > 0 AndAlso Sentaku(idx_Sentaku).intSpecialP < 1 Then    '2013/6/26

                            For NN = 1 To InClass2020(NN_Common).DDHH(selDD)(intLEN_ADD).IntNumZero

                                ' Each class occupant of this line's class at this hour is checked
                                ' against everything listed so far, including entries from earlier
                                ' lines and hours.
                                TeOSIMAX = TeOSIMAX + 1
                                ReDim Preserve TeOSI(TeOSIMAX + 1)

                                TeOSI(TeOSIMAX).intNum = InClass2020(NN_Common).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intNum
                                TeOSI(TeOSIMAX).intSJ = 1 - (InClass2020(NN_Common).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT > 29)
                                TeOSI(TeOSIMAX).intJnum = InClass2020(NN_Common).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intJnum

                                intOsi = 0

                                If TeOSIMAX > 1 Then
                                    For j = 1 To TeOSIMAX - 1
                                        If TeOSI(j).intSJ = TeOSI(TeOSIMAX).intSJ And TeOSI(j).intNum = TeOSI(TeOSIMAX).intNum And TeOSI(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                            intOsi = 1
                                            Exit For
                                        End If
                                    Next j
                                End If
                                If intOsi = 0 Then
                                    TeOSI(TeOSIMAX).intKnum = InClass2020(NN_Common).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intJnum

                                    TeOSI(TeOSIMAX).intLEN = 0

                                    intSpecialClass = 0
                                    If TeOSI(TeOSIMAX).intSJ = 1 Then
                                        '授業取得処理
                                        For k = 1 To JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                            If JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                If intSpecialClass = 0 Then intSpecialClass = JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                                TeOSI(TeOSIMAX).intLEN += 1
                                            End If
                                        Next k
                                    Else
                                        '授業取得処理
                                        For k = 1 To Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                            If Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                If intSpecialClass = 0 Then intSpecialClass = Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                                TeOSI(TeOSIMAX).intLEN += 1
                                            End If
                                        Next k
                                    End If

                                    TeOSI(TeOSIMAX).intSDD = selDD
                                    TeOSI(TeOSIMAX).intSHH = intSpecialClass

                                    TeOSI(TeOSIMAX).intDDD = 0      '指定曜日
                                    TeOSI(TeOSIMAX).intDHH = 0      '指定時

                                    TeOSI(TeOSIMAX).intRSel = 0
                                    TeOSI(TeOSIMAX).intRR = 0 ' 注意！！！2016/11/19の時点での理由が不明なので0（今までは0ではない）

                                Else
                                    TeOSIMAX = TeOSIMAX - 1
                                End If
                            Next
                        End If
                        '**** Create teacher*****************************************************************************
                        If InTeach2020(TT).DDHH(selDD)(intLEN_ADD).IntNumZero > 0 Then
                            ' The teacher scan works as in the JUGYO branch, but for each CRLT
                            ' line's own teacher.
                            For NN = 1 To InTeach2020(TT).DDHH(selDD)(intLEN_ADD).IntNumZero
                                TeOSIMAX = TeOSIMAX + 1
                                ReDim Preserve TeOSI(TeOSIMAX + 1)

                                TeOSI(TeOSIMAX).intNum = InTeach2020(TT).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intNum
                                TeOSI(TeOSIMAX).intSJ = 1 - (InTeach2020(TT).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT > 29)
                                TeOSI(TeOSIMAX).intJnum = InTeach2020(TT).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intJnum

                                intOsi = 0

                                If TeOSIMAX > 1 Then
                                    For j = 1 To TeOSIMAX - 1
                                        If TeOSI(j).intSJ = TeOSI(TeOSIMAX).intSJ And TeOSI(j).intNum = TeOSI(TeOSIMAX).intNum And TeOSI(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                            intOsi = 1
                                            Exit For
                                        End If
                                    Next j
                                End If
                                If intOsi = 0 Then
                                    TeOSI(TeOSIMAX).intKnum = InTeach2020(TT).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intJnum

                                    TeOSI(TeOSIMAX).intLEN = 0

                                    intSpecialClass = 0
                                    If TeOSI(TeOSIMAX).intSJ = 1 Then
                                        '授業取得処理
                                        For k = 1 To JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                            If JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                If intSpecialClass = 0 Then intSpecialClass = JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                                TeOSI(TeOSIMAX).intLEN += 1
                                            End If
                                        Next k
                                    Else
                                        '授業取得処理
                                        For k = 1 To Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                            If Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                If intSpecialClass = 0 Then intSpecialClass = Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                                TeOSI(TeOSIMAX).intLEN += 1
                                            End If
                                        Next k
                                    End If

                                    TeOSI(TeOSIMAX).intSDD = selDD
                                    TeOSI(TeOSIMAX).intSHH = intSpecialClass

                                    TeOSI(TeOSIMAX).intDDD = 0      '指定曜日
                                    TeOSI(TeOSIMAX).intDHH = 0      '指定時

                                    TeOSI(TeOSIMAX).intRSel = 0
                                    TeOSI(TeOSIMAX).intRR = 0

                                Else
                                    TeOSIMAX = TeOSIMAX - 1
                                End If
                            Next
                        End If

                        '2013.5.23 to add Room
                        ' 教室間に問題がある
                        If InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNumZero >= Room(RR).intLEN OrElse
                            InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNumZero + intVacancy > Room(RR).intLEN Then


                            ' Reached when the room is already full, or when the current count
                            ' plus the vacancy would exceed capacity; for example, capacity 2,
                            ' count 1 and vacancy 2 give 3 > 2, so the room is scanned even though
                            ' it is not full. No intSameRoom check applies here.
                            If Not dicRoomCurIndx_Added.ContainsKey(RR) Then dicRoomCurIndx_Added.Add(RR, 0)

                            ' Because the dictionary is cleared only once per hour, a later CRLT
                            ' line with the same room in the same hour resumes after the occupant
                            ' an earlier line took; for example, if the first line took index 2,
                            ' the next starts at 3.
                            For NN = 1 + dicRoomCurIndx_Added(RR) To InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNumZero
                                If (InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 10 AndAlso
                                        InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 11 AndAlso
                                        InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 12 AndAlso
                                        InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 13 AndAlso
                                    InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 30 AndAlso
                                        InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 31 AndAlso
                                        InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 32 AndAlso
                                        InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT <> 33) Then
                                    Continue For
                                End If
                                TeOSIMAX = TeOSIMAX + 1
                                ReDim Preserve TeOSI(TeOSIMAX + 1)

                                TeOSI(TeOSIMAX).intNum = InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intNum
                                TeOSI(TeOSIMAX).intSJ = 1 - (InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intHOPT > 29)
                                TeOSI(TeOSIMAX).intJnum = InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intJnum

                                intOsi = 0

                                If TeOSIMAX > 1 Then
                                    For j = 1 To TeOSIMAX - 1
                                        If TeOSI(j).intSJ = TeOSI(TeOSIMAX).intSJ And TeOSI(j).intNum = TeOSI(TeOSIMAX).intNum And TeOSI(j).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                            intOsi = 1
                                            Exit For
                                        End If
                                    Next j
                                End If
                                If intOsi = 0 Then
                                    TeOSI(TeOSIMAX).intKnum = InRoom2020(RR).DDHH(selDD)(intLEN_ADD).IntNKJH_AR(NN).intJnum

                                    TeOSI(TeOSIMAX).intLEN = 0

                                    intSpecialClass = 0
                                    If TeOSI(TeOSIMAX).intSJ = 1 Then
                                        '授業取得処理
                                        For k = 1 To JUGYO(TeOSI(TeOSIMAX).intNum).numMAX
                                            If JUGYO(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                If intSpecialClass = 0 Then intSpecialClass = JUGYO(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                                TeOSI(TeOSIMAX).intLEN += 1
                                            End If
                                        Next k
                                    Else
                                        '授業取得処理
                                        For k = 1 To Sentaku(TeOSI(TeOSIMAX).intNum).numMAX
                                            If Sentaku(TeOSI(TeOSIMAX).intNum).intNKJH(k).intJnum = TeOSI(TeOSIMAX).intJnum Then
                                                If intSpecialClass = 0 Then intSpecialClass = Sentaku(TeOSI(TeOSIMAX).intNum).intHnum(k)
                                                TeOSI(TeOSIMAX).intLEN += 1
                                            End If
                                        Next k
                                    End If

                                    TeOSI(TeOSIMAX).intSDD = selDD
                                    TeOSI(TeOSIMAX).intSHH = intSpecialClass

                                    TeOSI(TeOSIMAX).intDDD = 0      '指定曜日
                                    TeOSI(TeOSIMAX).intDHH = 0      '指定時

                                    ' Room entries from a Sentaku line get the same capacity and
                                    ' room fields as in the JUGYO branch.
                                    TeOSI(TeOSIMAX).intRSel = Room(RR).intLEN
                                    TeOSI(TeOSIMAX).intRR = RR

                                    If OsiDicDHRNeededVacancy Is Nothing Then OsiDicDHRNeededVacancy = New ConcurrentDictionary(Of Integer, ConcurrentDictionary(Of Tuple(Of Integer, Integer), Short))

                                    If OsiDicDHRNeededVacancy.ContainsKey(RR) Then
                                    Else
                                        OsiDicDHRNeededVacancy.TryAdd(RR, New ConcurrentDictionary(Of Tuple(Of Integer, Integer), Short))
                                    End If
                                    If OsiDicDHRNeededVacancy(RR).ContainsKey(New Tuple(Of Integer, Integer)(selDD, intSpecialClass)) Then
                                    Else
                                        ' Stores the vacancy read from DiciRR_Renamed, which may
                                        ' be 0. The Integer is narrowed to Short implicitly, which
                                        ' Option Strict Off allows and which raises
                                        ' OverflowException for values outside the Short range.
                                        OsiDicDHRNeededVacancy(RR).TryAdd(New Tuple(Of Integer, Integer)(selDD, intSpecialClass), intVacancy)
                                    End If
                                Else
                                    TeOSIMAX = TeOSIMAX - 1
                                End If

                                ' Same single-pick rule as the JUGYO branch: at most one room
                                ' entry per CRLT line and hour.
                                dicRoomCurIndx_Added(RR) = NN
                                Exit For
                            Next
                        End If

                    End If

                Next

            Next

        End If

        ' Set whatever was found, including when neither branch ran.
        selANN = 1


    End Sub


End Module
