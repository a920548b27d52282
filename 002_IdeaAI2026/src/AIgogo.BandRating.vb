' Checks whether a proposed lesson placement breaks the band spacing. When prin.gintOBIFLG is
' positive, fWatchObi walks that many usable slots forward and backward from the proposal's day
' and hour. It looks for another placed entry of the same subject, taken from JUGYO when intSJ is
' 1 and from Sentaku otherwise. Slots whose gintKihon.iNM code is 0, 17 or 57 are skipped, and the
' walk wraps across hours and days. A hit sets Hyouka.iOBIFLG, merges code 7 into Hyouka.StatFLG
' and the return value, and stops; otherwise 0 is returned and Hyouka is not changed.
Partial Module AIgogo


    Public Function fWatchObi(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef Hyouka As tblHYOUKA) As Integer
        On Error Resume Next
        Dim j, HantNum, HantNumA, k, MmKn, MmJn, x, SeNum, TenaJn, TenaLEN As Integer
        Dim intLEN2 As Integer
        ' The result stays 0 when the band setting is zero or negative, when the subject has no
        ' placed entries, or when no nearby slot holds one.
        fWatchObi = 0
        intLEN2 = 0
        If prin.gintOBIFLG > 0 Then

            If TenaTEIAN.intSJ = 1 Then
                SeNum = TenaTEIAN.intNum
                TenaJn = TenaTEIAN.intJnum
                x = TenaTEIAN.intKnum
                TenaLEN = TenaTEIAN.intLEN
                If Lesson(JUGYO(SeNum).CRLT(0).intL).int2PDay = 1 Then
                    ' Set only when the first linked lesson, CRLT(0), has int2PDay 1. The half is
                    ' taken with / and stored as an Integer, so gintOBIFLG 3 gives 2, and 4 gives
                    ' 2.5, which rounds to even, 2.
                    intLEN2 = (prin.gintOBIFLG + 1) / 2       'OBIが何授業分の枠を取るか
                End If
                If JUGYO(SeNum).numMAX >= 1 Then
                    ' Two cursors start at the proposed slot. HantNumA/HantNum move forward and
                    ' MmKn/MmJn move backward, so step j tests the j-th usable slot on each side.
                    HantNumA = TenaTEIAN.intDDD
                    MmKn = HantNumA
                    HantNum = TenaTEIAN.intDHH
                    MmJn = HantNum
                    For j = 1 To prin.gintOBIFLG
                        HantNum = HantNum + 1
                        ' Wrap example with gintHour 6 and gintDay 5: after day 2 hour 6 comes day
                        ' 3 hour 1, and after day 5 hour 6 comes day 1 hour 1.
                        If HantNum > gintHour Then
                            HantNum = 1 : HantNumA = HantNumA + 1
                            If HantNumA > gintDay Then
                                HantNumA = 1
                            End If
                        End If
                        ' Keeps advancing until the slot's iNM code is none of 0, 17 or 57, so
                        ' such slots don't count toward the gintOBIFLG steps.
                        Do Until gintKihon.iNM(HantNumA, HantNum) <> 0 AndAlso gintKihon.iNM(HantNumA, HantNum) <> 17 AndAlso gintKihon.iNM(HantNumA, HantNum) <> 57
                            HantNum = HantNum + 1
                            If HantNum > gintHour Then
                                HantNum = 1 : HantNumA = HantNumA + 1
                                If HantNumA > gintDay Then
                                    HantNumA = 1
                                End If
                            End If
                        Loop


                        MmJn = MmJn - 1
                        If MmJn < 1 Then
                            ' Going back from hour 1 moves to the last hour of the previous day,
                            ' and day 1 wraps back to the last day.
                            MmJn = gintHour : MmKn = MmKn - 1
                            If MmKn < 1 Then
                                MmKn = gintDay
                            End If
                        End If
                        Do Until gintKihon.iNM(MmKn, MmJn) <> 0 AndAlso gintKihon.iNM(MmKn, MmJn) <> 17 AndAlso gintKihon.iNM(MmKn, MmJn) <> 57
                            MmJn = MmJn - 1
                            If MmJn < 1 Then
                                MmJn = gintHour : MmKn = MmKn - 1
                                If MmKn < 1 Then
                                    MmKn = gintDay
                                End If
                            End If
                        Loop
                        For k = 1 To JUGYO(SeNum).numMAX
                            ' Entries whose intNKJH intJnum equals the proposal's own intJnum are
                            ' ignored, so the lesson being placed is not counted against itself.
                            If JUGYO(SeNum).intNKJH(k).intJnum <> TenaJn Then
                                ' A match on either side within the band distance is a clash. The
                                ' first hit ends the whole function, so later entries and steps
                                ' are not examined.
                                If (HantNumA = JUGYO(SeNum).intDnum(k) And HantNum = JUGYO(SeNum).intHnum(k)) OrElse (MmKn = JUGYO(SeNum).intDnum(k) And MmJn = JUGYO(SeNum).intHnum(k)) Then
                                    Hyouka.iOBIFLG = 1
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    fWatchObi = fHyoukaADD(fWatchObi, 7)


                                    Exit Function
                                End If
                            End If
                        Next k
                    Next j
                End If
            Else   '選択教科
                SeNum = TenaTEIAN.intNum
                TenaJn = TenaTEIAN.intJnum
                x = TenaTEIAN.intKnum
                TenaLEN = TenaTEIAN.intLEN
                ' For a selective subject the same rounded half is taken first, then dropped to 0
                ' if any linked lesson from 1 to intCRLTMAX has int2PDay 0.
                intLEN2 = (prin.gintOBIFLG + 1) / 2       'OBIが何授業分の枠を取るか
                '時間数が4時間でも、分割した連続授業が2時間単位で組まれている場合は、1回の帯は2時間しかとらない。
                For j = 1 To Sentaku(SeNum).intCRLTMAX
                    If Define.Lesson(Sentaku(SeNum).CRLT(j).intL).int2PDay = 0 Then
                        intLEN2 = 0
                        Exit For
                    End If
                Next


                ' Same two-way walk and clash test as the JUGYO branch, but over this subject's
                ' Sentaku entries.
                If Sentaku(SeNum).numMAX >= 1 Then
                    HantNumA = TenaTEIAN.intDDD
                    MmKn = HantNumA
                    HantNum = TenaTEIAN.intDHH
                    MmJn = HantNum
                    For j = 1 To prin.gintOBIFLG
                        HantNum = HantNum + 1
                        If HantNum > gintHour Then
                            HantNum = 1 : HantNumA = HantNumA + 1
                            If HantNumA > gintDay Then
                                HantNumA = 1
                            End If
                        End If
                        Do Until gintKihon.iNM(HantNumA, HantNum) <> 0 AndAlso gintKihon.iNM(HantNumA, HantNum) <> 17 AndAlso gintKihon.iNM(HantNumA, HantNum) <> 57
                            HantNum = HantNum + 1
                            If HantNum > gintHour Then
                                HantNum = 1 : HantNumA = HantNumA + 1
                                If HantNumA > gintDay Then
                                    HantNumA = 1
                                End If
                            End If
                        Loop

                        MmJn = MmJn - 1
                        If MmJn < 1 Then
                            MmJn = gintHour : MmKn = MmKn - 1
                            If MmKn < 1 Then
                                MmKn = gintDay
                            End If
                        End If
                        Do Until gintKihon.iNM(MmKn, MmJn) <> 0 AndAlso gintKihon.iNM(MmKn, MmJn) <> 17 AndAlso gintKihon.iNM(MmKn, MmJn) <> 57
                            MmJn = MmJn - 1
                            If MmJn < 1 Then
                                MmJn = gintHour : MmKn = MmKn - 1
                                If MmKn < 1 Then
                                    MmKn = gintDay
                                End If
                            End If
                        Loop


                        For k = 1 To Sentaku(SeNum).numMAX
                            If Sentaku(SeNum).intNKJH(k).intJnum <> TenaJn Then
                                If (HantNumA = Sentaku(SeNum).intDnum(k) And HantNum = Sentaku(SeNum).intHnum(k)) OrElse (MmKn = Sentaku(SeNum).intDnum(k) And MmJn = Sentaku(SeNum).intHnum(k)) Then
                                    Hyouka.iOBIFLG = 1
                                    Hyouka.StatFLG = fHyoukaADD(Hyouka.StatFLG, 7)
                                    fWatchObi = fHyoukaADD(fWatchObi, 7)


                                    Exit Function
                                End If
                            End If
                        Next k
                    Next j
                End If
            End If
        End If
    End Function

End Module
