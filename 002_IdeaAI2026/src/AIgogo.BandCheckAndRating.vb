' Works on a timetable grid indexed by day and period to judge how a placement fits. fChkObi marks
' placed slots of related lessons with 62 and the slots before and after them with 34. Its walk
' crosses day boundaries and skips slots that the base grid gintKihon holds as 0, 17 or 57, and
' the function returns how many grid cells are still 0. fAKCNT builds a one-slot proposal for each
' placement whose intJnum equals its intKnum, passes it to fWatchJ or fWatchS, and counts the
' proposals whose Hyouka.StatFLG reads 7 or more afterwards. fHyoukaADD raises a rating by a step
' of 1, 4 or 7, with limits that depend on the band. All three read the shared tables in Define
' and prin rather than taking them as arguments.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.CompilerServices
Partial Module AIgogo
    ''' <summary>
    ''' Fills sTenaARI.iNM around the placed slots that relate to the proposal, then counts the
    ''' cells left at 0. sTenaARI is passed ByRef and is never cleared here, so cells that are
    ''' already nonzero on entry count as taken, and the caller sees every 62 and 34 written. intSJ
    ''' = 1 selects the JUGYO table and any other value selects Sentaku, matching the 1 and 2 that
    ''' fAKCNT sets.
    ''' </summary>
    Function fChkObi(ByRef TenaTEIAN As TENAOSI.tblTEIAN, ByRef sTenaARI As Define.tbl1416) As Integer
        ' Any runtime error, such as an index outside a table, moves on to the next statement. The
        ' function still reaches the final count instead of raising the error to the caller.
        On Error Resume Next
        Dim i, j As Integer
        Dim k As Integer
        Dim iD, iH As Integer
        Dim iSDay, iSProc As Integer
        Dim iJAK, iSAK As Integer
        Dim iJugyoKyoka As Integer = 0
        Dim iJugyoSJ As Integer = 0
        Dim i空白数 As Integer
        ' Number of steps taken off gintOBIFLG on each side of an anchor. Only the gintNIDOBI > 0
        ' branch uses it.
        Dim iOBIBAN As Integer = 0

        Dim iJ, S, JSJ, SSJ As Integer
        Dim jj, k1, iGakMSg As Integer
        Dim li As Integer

        ' With no band width set, the function returns the Integer default 0 and writes nothing to
        ' sTenaARI.
        If prin.gintOBIFLG <= 0 Then Exit Function
        ' A positive gintNIDOBI marks only the proposal's own lesson, with a band that may be
        ' shortened. Otherwise every lesson sharing its intL/intC pair is marked with the full
        ' gintOBIFLG band.
        If prin.gintNIDOBI > 0 Then
            If TenaTEIAN.intSJ = 1 Then
                iJ = TenaTEIAN.intNum
                JSJ = TenaTEIAN.intJnum
                k1 = TenaTEIAN.intKnum
                li = TenaTEIAN.intLEN
                ' The band is shortened only when the lesson behind CRLT(0) has int2PDay = 1.
                If Define.Lesson(Define.JUGYO(iJ).CRLT(0).intL).int2PDay = 1 Then
                    ' The division gives a Double, and CInt rounds halves to even. gintOBIFLG = 3
                    ' gives 2, so one step is walked; gintOBIFLG = 2 gives 1.5, which rounds to 2,
                    ' so no steps are walked; gintOBIFLG = 4 gives 2.5, which rounds to 2, leaving
                    ' two steps.
                    iOBIBAN = CInt((prin.gintOBIFLG + 1) / 2)
                Else
                    iOBIBAN = 0
                End If
                If Define.JUGYO(iJ).numMAX >= 1 Then
                    For jj = 1 To Define.JUGYO(iJ).numMAX
                        ' Skips placements whose intJnum equals the proposal's intJnum, and
                        ' placements with no day or period assigned (0 or less).
                        If Define.JUGYO(iJ).intNKJH(jj).intJnum <> JSJ And Define.JUGYO(iJ).intDnum(jj) > 0 And Define.JUGYO(iJ).intHnum(jj) > 0 Then
                            iD = Define.JUGYO(iJ).intDnum(jj)
                            iSDay = iD
                            iH = Define.JUGYO(iJ).intHnum(jj)
                            iSProc = iH
                            ' The anchor slot is written unconditionally, so it overrides a 34
                            ' left by an earlier band.
                            sTenaARI.iNM(iD, iH) = 62
                            ' The upper bound is gintOBIFLG - iOBIBAN. When it is 0 or less the
                            ' loop does not run, and only the anchor is marked.
                            For i = 1 To prin.gintOBIFLG - iOBIBAN
                                ' Steps forward one period and wraps to period 1 of the next day,
                                ' then from the last day back to day 1. With gintHour = 6 and
                                ' gintDay = 5, slot (5,6) moves to (1,1).
                                iH = iH + 1
                                If iH > Define.gintHour Then
                                    iH = 1
                                    iD = iD + 1
                                    If iD > Define.gintDay Then
                                        iD = 1
                                    End If
                                End If
                                ' Slots that gintKihon holds as 0, 17 or 57 are passed over
                                ' without using up a step. The band therefore stretches across
                                ' them to the next slot that counts.
                                Do While Define.gintKihon.iNM(iD, iH) = 0 Or
                                         Define.gintKihon.iNM(iD, iH) = 17 Or
                                         Define.gintKihon.iNM(iD, iH) = 57
                                    iH = iH + 1
                                    If iH > Define.gintHour Then
                                        iH = 1
                                        iD = iD + 1
                                        If iD > Define.gintDay Then
                                            iD = 1
                                        End If
                                    End If
                                Loop
                                ' Only empty cells receive 34, so an anchor or any value the
                                ' caller set beforehand survives. Overlapping bands from
                                ' neighbouring placements do not disturb each other.
                                If sTenaARI.iNM(iD, iH) = 0 Then sTenaARI.iNM(iD, iH) = 34

                                ' Mirrors the forward walk backwards: before period 1 comes the
                                ' last period of the previous day, and before day 1 comes gintDay.
                                iSProc = iSProc - 1
                                If iSProc < 1 Then
                                    iSProc = Define.gintHour
                                    iSDay = iSDay - 1
                                    If iSDay < 1 Then iSDay = Define.gintDay
                                End If
                                ' Applies the same skip rule as the forward walk, so the bands on
                                ' both sides count only slots that gintKihon lets through.
                                Do While Define.gintKihon.iNM(iSDay, iSProc) = 0 Or
                                         Define.gintKihon.iNM(iSDay, iSProc) = 17 Or
                                         Define.gintKihon.iNM(iSDay, iSProc) = 57
                                    iSProc = iSProc - 1
                                    If iSProc < 1 Then
                                        iSProc = Define.gintHour
                                        iSDay = iSDay - 1
                                        If iSDay < 1 Then iSDay = Define.gintDay
                                    End If
                                Loop
                                If sTenaARI.iNM(iSDay, iSProc) = 0 Then sTenaARI.iNM(iSDay, iSProc) = 34
                            Next i
                        End If
                    Next jj
                End If
            Else
                ' For Sentaku proposals, intJnum is the value compared against each placement's
                ' intNKJH(jj).intJnum to leave the proposal's own placement out.
                S = TenaTEIAN.intNum
                SSJ = TenaTEIAN.intJnum
                JSJ = TenaTEIAN.intKnum
                li = TenaTEIAN.intLEN
                ' Starts from the shortened width and keeps it only if every CRLT entry from 1 to
                ' intCRLTMAX has int2PDay = 1. If intCRLTMAX is below 1 the loop does not run and
                ' the shortening stands.
                iOBIBAN = CInt((prin.gintOBIFLG + 1) / 2)
                iGakMSg = Define.Sentaku(S).intCRLTMAX
                For jj = 1 To iGakMSg
                    ' A single entry with int2PDay = 0 is enough to cancel the shortening for the
                    ' whole Sentaku lesson.
                    If Define.Lesson(Define.Sentaku(S).CRLT(jj).intL).int2PDay = 0 Then
                        iOBIBAN = 0
                    End If
                Next jj

                If Define.Sentaku(S).numMAX >= 1 Then
                    For jj = 1 To Define.Sentaku(S).numMAX
                        ' Uses the same filter as the JUGYO branch, applied to Sentaku(S), with
                        ' SSJ as the own placement's number.
                        If Define.Sentaku(S).intNKJH(jj).intJnum <> SSJ And Define.Sentaku(S).intDnum(jj) > 0 And Define.Sentaku(S).intHnum(jj) > 0 Then
                            iD = Define.Sentaku(S).intDnum(jj)
                            iSDay = iD
                            iH = Define.Sentaku(S).intHnum(jj)
                            iSProc = iH
                            sTenaARI.iNM(iD, iH) = 62
                            ' Walks the band in the same way as the JUGYO branch, applying any
                            ' shortening kept above.
                            For i = 1 To prin.gintOBIFLG - iOBIBAN
                                iH = iH + 1
                                If iH > Define.gintHour Then
                                    iH = 1
                                    iD = iD + 1
                                    If iD > Define.gintDay Then
                                        iD = 1
                                    End If
                                End If
                                Do While Define.gintKihon.iNM(iD, iH) = 0 Or
                                         Define.gintKihon.iNM(iD, iH) = 17 Or
                                         Define.gintKihon.iNM(iD, iH) = 57
                                    iH = iH + 1
                                    If iH > Define.gintHour Then
                                        iH = 1
                                        iD = iD + 1
                                        If iD > Define.gintDay Then
                                            iD = 1
                                        End If
                                    End If
                                Loop
                                If sTenaARI.iNM(iD, iH) = 0 Then sTenaARI.iNM(iD, iH) = 34

                                iSProc = iSProc - 1
                                If iSProc < 1 Then
                                    iSProc = Define.gintHour
                                    iSDay = iSDay - 1
                                    If iSDay < 1 Then iSDay = Define.gintDay
                                End If
                                Do While Define.gintKihon.iNM(iSDay, iSProc) = 0 Or
                                         Define.gintKihon.iNM(iSDay, iSProc) = 17 Or
                                         Define.gintKihon.iNM(iSDay, iSProc) = 57
                                    iSProc = iSProc - 1
                                    If iSProc < 1 Then
                                        iSProc = Define.gintHour
                                        iSDay = iSDay - 1
                                        If iSDay < 1 Then iSDay = Define.gintDay
                                    End If
                                Loop
                                If sTenaARI.iNM(iSDay, iSProc) = 0 Then sTenaARI.iNM(iSDay, iSProc) = 34
                            Next i
                        End If
                    Next jj
                End If
            End If
        Else
            ' Takes the lesson key (intL) and the class key (intC) from CRLT(0) of the proposal's
            ' own JUGYO entry.
            If TenaTEIAN.intSJ = 1 Then ' 授業同期
                iJ = TenaTEIAN.intNum
                S = TenaTEIAN.intNum
                iJAK = Define.JUGYO(iJ).CRLT(0).intL
                iSAK = Define.JUGYO(iJ).CRLT(0).intC
                JSJ = TenaTEIAN.intJnum
                k1 = TenaTEIAN.intKnum
                li = TenaTEIAN.intLEN
                ' Scans JUGYO from index 0 and marks every entry whose CRLT(0) matches both keys
                ' and that has at least one placement. The proposal's own entry is included.
                For jj = 0 To Define.gintJyugyo
                    If Define.JUGYO(jj).numMAX >= 1 And
                        iJAK = Define.JUGYO(jj).CRLT(0).intL And
                        iSAK = Define.JUGYO(jj).CRLT(0).intC Then
                        For i = 1 To Define.JUGYO(jj).numMAX
                            If Define.JUGYO(jj).intDnum(i) > 0 And
                                Define.JUGYO(jj).intHnum(i) > 0 Then
                                ' Reduces to jj <> intNum Or intJnum <> JSJ. Every matching entry
                                ' is marked in full except the proposal's own placement with the
                                ' same intJnum.
                                If Not (jj = TenaTEIAN.intNum) Or
                                    (jj = TenaTEIAN.intNum And
                                     Not (Define.JUGYO(jj).intNKJH(i).intJnum = JSJ)) Then

                                    iD = Define.JUGYO(jj).intDnum(i)
                                    iSDay = iD
                                    iH = Define.JUGYO(jj).intHnum(i)
                                    iSProc = iH
                                    sTenaARI.iNM(iD, iH) = 62
                                    ' No shortening applies in this mode; each side gets exactly
                                    ' gintOBIFLG counted slots.
                                    For j = 1 To prin.gintOBIFLG
                                        iH = iH + 1
                                        If iH > Define.gintHour Then
                                            iH = 1
                                            iD = iD + 1
                                            If iD > Define.gintDay Then
                                                iD = 1
                                            End If
                                        End If
                                        Do While Define.gintKihon.iNM(iD, iH) = 0 Or
                                                 Define.gintKihon.iNM(iD, iH) = 17 Or
                                                 Define.gintKihon.iNM(iD, iH) = 57
                                            iH = iH + 1
                                            If iH > Define.gintHour Then
                                                iH = 1
                                                iD = iD + 1
                                                If iD > Define.gintDay Then
                                                    iD = 1
                                                End If
                                            End If
                                        Loop
                                        If sTenaARI.iNM(iD, iH) = 0 Then sTenaARI.iNM(iD, iH) = 34

                                        iSProc = iSProc - 1
                                        If iSProc < 1 Then
                                            iSProc = Define.gintHour
                                            iSDay = iSDay - 1
                                            If iSDay < 1 Then iSDay = Define.gintDay
                                        End If
                                        Do While Define.gintKihon.iNM(iSDay, iSProc) = 0 Or
                                                 Define.gintKihon.iNM(iSDay, iSProc) = 17 Or
                                                 Define.gintKihon.iNM(iSDay, iSProc) = 57
                                            iSProc = iSProc - 1
                                            If iSProc < 1 Then
                                                iSProc = Define.gintHour
                                                iSDay = iSDay - 1
                                                If iSDay < 1 Then iSDay = Define.gintDay
                                            End If
                                        Loop
                                        If sTenaARI.iNM(iSDay, iSProc) = 0 Then sTenaARI.iNM(iSDay, iSProc) = 34
                                    Next j
                                End If
                            End If
                        Next i
                    End If
                Next jj
                ' A Sentaku entry matches when some CRLT entry from 0 to intCRLTMAX has intC =
                ' iSAK and some entry, not necessarily the same one, has intL = iJAK.
                For jj = 1 To Define.gintSJyugyo
                    ' Both flags are reset for each Sentaku entry so that a match cannot carry
                    ' over from the previous one.
                    iJugyoKyoka = 0
                    iJugyoSJ = 0
                    For i = 0 To Define.Sentaku(jj).intCRLTMAX
                        If Define.Sentaku(jj).CRLT(i).intC = iSAK Then
                            iJugyoKyoka = 1
                        End If
                        If Define.Sentaku(jj).CRLT(i).intL = iJAK Then
                            iJugyoSJ = 1
                        End If
                    Next i
                    If Define.Sentaku(jj).numMAX >= 1 And
                       iJugyoKyoka = 1 And
                       iJugyoSJ = 1 Then
                        ' Every placed slot of a matching Sentaku entry is marked. The
                        ' own-placement filter is not applied here, because the proposal in this
                        ' branch is a JUGYO entry.
                        For i = 1 To Define.Sentaku(jj).numMAX
                            If Define.Sentaku(jj).intDnum(i) > 0 And
                               Define.Sentaku(jj).intHnum(i) > 0 Then
                                iD = Define.Sentaku(jj).intDnum(i)
                                iSDay = iD
                                iH = Define.Sentaku(jj).intHnum(i)
                                iSProc = iH
                                sTenaARI.iNM(iD, iH) = 62
                                For j = 1 To prin.gintOBIFLG
                                    iH = iH + 1
                                    If iH > Define.gintHour Then
                                        iH = 1
                                        iD = iD + 1
                                        If iD > Define.gintDay Then
                                            iD = 1
                                        End If
                                    End If
                                    Do While Define.gintKihon.iNM(iD, iH) = 0 Or
                                             Define.gintKihon.iNM(iD, iH) = 17 Or
                                             Define.gintKihon.iNM(iD, iH) = 57
                                        iH = iH + 1
                                        If iH > Define.gintHour Then
                                            iH = 1
                                            iD = iD + 1
                                            If iD > Define.gintDay Then
                                                iD = 1
                                            End If
                                        End If
                                    Loop
                                    If sTenaARI.iNM(iD, iH) = 0 Then sTenaARI.iNM(iD, iH) = 34

                                    iSProc = iSProc - 1
                                    If iSProc < 1 Then
                                        iSProc = Define.gintHour
                                        iSDay = iSDay - 1
                                        If iSDay < 1 Then iSDay = Define.gintDay
                                    End If
                                    Do While Define.gintKihon.iNM(iSDay, iSProc) = 0 Or
                                             Define.gintKihon.iNM(iSDay, iSProc) = 17 Or
                                             Define.gintKihon.iNM(iSDay, iSProc) = 57
                                        iSProc = iSProc - 1
                                        If iSProc < 1 Then
                                            iSProc = Define.gintHour
                                            iSDay = iSDay - 1
                                            If iSDay < 1 Then iSDay = Define.gintDay
                                        End If
                                    Loop
                                    If sTenaARI.iNM(iSDay, iSProc) = 0 Then sTenaARI.iNM(iSDay, iSProc) = 34
                                Next j
                            End If
                        Next i
                    End If
                Next jj

            Else  ' 選択授業
                ' Each CRLT entry of the proposal's Sentaku lesson, from index 1, supplies its own
                ' intL/intC pair. Every JUGYO and Sentaku entry sharing that pair is marked.
                S = TenaTEIAN.intNum
                SSJ = TenaTEIAN.intJnum
                JSJ = TenaTEIAN.intKnum
                li = TenaTEIAN.intLEN
                For jj = 1 To Define.Sentaku(S).intCRLTMAX
                    iJAK = Define.Sentaku(S).CRLT(jj).intL
                    iSAK = Define.Sentaku(S).CRLT(jj).intC

                    ' JUGYO entries are matched only on their CRLT(0) pair, as in the branch
                    ' above.
                    For j = 0 To Define.gintJyugyo
                        If Define.JUGYO(j).numMAX >= 1 And
                           iJAK = Define.JUGYO(j).CRLT(0).intL And
                           iSAK = Define.JUGYO(j).CRLT(0).intC Then
                            For i = 1 To Define.JUGYO(j).numMAX
                                If Define.JUGYO(j).intDnum(i) > 0 And
                                   Define.JUGYO(j).intHnum(i) > 0 Then
                                    iD = Define.JUGYO(j).intDnum(i)
                                    iSDay = iD
                                    iH = Define.JUGYO(j).intHnum(i)
                                    iSProc = iH
                                    sTenaARI.iNM(iD, iH) = 62
                                    For k = 1 To prin.gintOBIFLG
                                        iH = iH + 1
                                        If iH > Define.gintHour Then
                                            iH = 1
                                            iD = iD + 1
                                            If iD > Define.gintDay Then
                                                iD = 1
                                            End If
                                        End If
                                        Do While Define.gintKihon.iNM(iD, iH) = 0 Or
                                                 Define.gintKihon.iNM(iD, iH) = 17 Or
                                                 Define.gintKihon.iNM(iD, iH) = 57
                                            iH = iH + 1
                                            If iH > Define.gintHour Then
                                                iH = 1
                                                iD = iD + 1
                                                If iD > Define.gintDay Then
                                                    iD = 1
                                                End If
                                            End If
                                        Loop
                                        If sTenaARI.iNM(iD, iH) = 0 Then sTenaARI.iNM(iD, iH) = 34

                                        iSProc = iSProc - 1
                                        If iSProc < 1 Then
                                            iSProc = Define.gintHour
                                            iSDay = iSDay - 1
                                            If iSDay < 1 Then iSDay = Define.gintDay
                                        End If
                                        Do While Define.gintKihon.iNM(iSDay, iSProc) = 0 Or
                                                 Define.gintKihon.iNM(iSDay, iSProc) = 17 Or
                                                 Define.gintKihon.iNM(iSDay, iSProc) = 57
                                            iSProc = iSProc - 1
                                            If iSProc < 1 Then
                                                iSProc = Define.gintHour
                                                iSDay = iSDay - 1
                                                If iSDay < 1 Then iSDay = Define.gintDay
                                            End If
                                        Loop
                                        If sTenaARI.iNM(iSDay, iSProc) = 0 Then sTenaARI.iNM(iSDay, iSProc) = 34
                                    Next k
                                End If
                            Next i
                        End If
                    Next j

                    ' Sentaku entries are matched the same way, and the proposal's own Sentaku
                    ' entry is among the candidates.
                    For j = 1 To Define.gintSJyugyo
                        iJugyoKyoka = 0
                        iJugyoSJ = 0
                        For i = 0 To Define.Sentaku(j).intCRLTMAX
                            If Define.Sentaku(j).CRLT(i).intC = iSAK Then
                                iJugyoKyoka = 1
                            End If
                            If Define.Sentaku(j).CRLT(i).intL = iJAK Then
                                iJugyoSJ = 1
                            End If
                        Next i
                        If Define.Sentaku(j).numMAX >= 1 And
                           iJugyoKyoka = 1 And iJugyoSJ = 1 Then
                            For i = 1 To Define.Sentaku(j).numMAX
                                If Define.Sentaku(j).intDnum(i) > 0 And
                                   Define.Sentaku(j).intHnum(i) > 0 Then
                                    ' Leaves out only the proposal's own Sentaku placement whose
                                    ' intJnum equals SSJ. All other placements, including other
                                    ' placements of the same entry, are marked.
                                    If Not (j = TenaTEIAN.intNum) Or
                                        (j = TenaTEIAN.intNum And
                                         Not (Define.Sentaku(j).intNKJH(i).intJnum = SSJ)) Then

                                        iD = Define.Sentaku(j).intDnum(i)
                                        iSDay = iD
                                        iH = Define.Sentaku(j).intHnum(i)
                                        iSProc = iH
                                        sTenaARI.iNM(iD, iH) = 62
                                        For k = 1 To prin.gintOBIFLG
                                            iH = iH + 1
                                            If iH > Define.gintHour Then
                                                iH = 1
                                                iD = iD + 1
                                                If iD > Define.gintDay Then
                                                    iD = 1
                                                End If
                                            End If
                                            Do While Define.gintKihon.iNM(iD, iH) = 0 Or
                                                     Define.gintKihon.iNM(iD, iH) = 17 Or
                                                     Define.gintKihon.iNM(iD, iH) = 57
                                                iH = iH + 1
                                                If iH > Define.gintHour Then
                                                    iH = 1
                                                    iD = iD + 1
                                                    If iD > Define.gintDay Then
                                                        iD = 1
                                                    End If
                                                End If
                                            Loop
                                            If sTenaARI.iNM(iD, iH) = 0 Then sTenaARI.iNM(iD, iH) = 34

                                            iSProc = iSProc - 1
                                            If iSProc < 1 Then
                                                iSProc = Define.gintHour
                                                iSDay = iSDay - 1
                                                If iSDay < 1 Then iSDay = Define.gintDay
                                            End If
                                            Do While Define.gintKihon.iNM(iSDay, iSProc) = 0 Or
                                                     Define.gintKihon.iNM(iSDay, iSProc) = 17 Or
                                                     Define.gintKihon.iNM(iSDay, iSProc) = 57
                                                iSProc = iSProc - 1
                                                If iSProc < 1 Then
                                                    iSProc = Define.gintHour
                                                    iSDay = iSDay - 1
                                                    If iSDay < 1 Then iSDay = Define.gintDay
                                                End If
                                            Loop
                                            If sTenaARI.iNM(iSDay, iSProc) = 0 Then sTenaARI.iNM(iSDay, iSProc) = 34
                                        Next k
                                    End If
                                End If
                            Next i
                        End If
                    Next j
                Next jj
            End If
        End If

        ' Counts every cell in days 1 to gintDay and periods 1 to gintHour that no step marked and
        ' that was not already nonzero on entry.
        i空白数 = 0
        For iD = 1 To Define.gintDay
            For iH = 1 To Define.gintHour
                If sTenaARI.iNM(iD, iH) = 0 Then i空白数 = i空白数 + 1
            Next iH
        Next iD

        ' With gintDay = 5 and gintHour = 6 there are 30 cells. If bands and anchors leave 8 of
        ' them nonzero, the result is 22.
        fChkObi = i空白数

    End Function
    ''' <summary>
    ''' Returns how many placements reach StatFLG 7 or more and splits that total through the ByRef
    ''' outputs: JAKCnt for JUGYO and SAKCnt for Sentaku. Both outputs are zeroed first, so any
    ''' values the caller passed in are discarded.
    ''' </summary>
    Function fAKCNT(ByRef JAKCnt As Integer, ByRef SAKCnt As Integer) As Integer
        Dim RetVal, i, j, k As Integer
        Dim TenaTEIAN As TENAOSI.tblTEIAN
        Dim Hyouka As tblHYOUKA

        RetVal = 0
        JAKCnt = 0
        SAKCnt = 0
        ' With neither table populated, the function jumps straight to the exit, returning 0 with
        ' both counts at 0.
        If Define.gintJyugyo = 0 And Define.gintSJyugyo = 0 Then
            GoTo END1
        End If
        If Define.gintJyugyo > 0 Then
            ' JUGYO entries are visited from index 1 here, while fChkObi scans from index 0.
            For j = 1 To Define.gintJyugyo
                For i = 1 To Define.JUGYO(j).numMAX
                    ' Only placements whose intJnum equals their intKnum are rated.
                    If Define.JUGYO(j).intNKJH(i).intJnum =
                       Define.JUGYO(j).intNKJH(i).intKnum Then
                        ' Describes the existing placement as a one-period proposal of type 1, the
                        ' value fChkObi reads as JUGYO.
                        TenaTEIAN.intDDD = Define.JUGYO(j).intDnum(i)
                        TenaTEIAN.intDHH = Define.JUGYO(j).intHnum(i)
                        TenaTEIAN.intJnum = Define.JUGYO(j).intNKJH(i).intJnum
                        TenaTEIAN.intKnum = Define.JUGYO(j).intNKJH(i).intKnum
                        TenaTEIAN.intNum = j
                        TenaTEIAN.intLEN = 1
                        TenaTEIAN.intSJ = 1
                        ' The function result is stored and not used; only Hyouka.StatFLG, read
                        ' after the call, decides the count.
                        k = fWatchJ(TenaTEIAN, Hyouka)
                        ' Values of 7 or more are counted. In fHyoukaADD, a step of 7 lifts any
                        ' value from 0 to 5 straight to 7.
                        If Hyouka.StatFLG >= 7 Then
                            JAKCnt = JAKCnt + 1
                        End If
                    End If
                Next i
            Next j
        End If
        If Define.gintSJyugyo > 0 Then
            For j = 1 To Define.gintSJyugyo
                For i = 1 To Define.Sentaku(j).numMAX
                    ' AndAlso stops early, so a placement whose intJnum is listed in DisabledJnums
                    ' is skipped before the equality test runs.
                    If Not (Define.Sentaku(j).DisabledJnums.Contains(Define.Sentaku(j).intNKJH(i).intJnum)) AndAlso
                        Define.Sentaku(j).intNKJH(i).intJnum =
                       Define.Sentaku(j).intNKJH(i).intKnum Then
                        TenaTEIAN.intDDD = Define.Sentaku(j).intDnum(i)
                        TenaTEIAN.intDHH = Define.Sentaku(j).intHnum(i)
                        TenaTEIAN.intJnum = Define.Sentaku(j).intNKJH(i).intJnum
                        TenaTEIAN.intKnum = Define.Sentaku(j).intNKJH(i).intKnum
                        TenaTEIAN.intNum = j
                        TenaTEIAN.intLEN = 1
                        ' Type 2 marks the proposal as Sentaku, which is also how fChkObi treats
                        ' any intSJ other than 1.
                        TenaTEIAN.intSJ = 2
                        k = fWatchS(TenaTEIAN, Hyouka)
                        If Hyouka.StatFLG >= 7 Then
                            SAKCnt = SAKCnt + 1
                        End If
                    End If
                Next i
            Next j
        End If
        ' The return value equals the sum of the two ByRef counts.
        RetVal = JAKCnt + SAKCnt

' Reached either by the early jump with RetVal 0 or after both counting passes.
END1:
        fAKCNT = RetVal
    End Function
    ''' <summary>
    ''' The attribute only asks the JIT to inline calls and does not change the result. fHyoukaADD
    ''' returns iHyouka raised by the step iADD (1, 4 or 7) according to the band iHyouka is in. Any
    ''' other step, and any value outside the listed cases such as a negative one, comes back
    ''' unchanged.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.AggressiveInlining)>
    Public Function fHyoukaADD(ByVal iHyouka As Integer, ByVal iADD As Integer) As Integer
        Dim RetVal As Integer

        ' The input is the default result, so every case not listed below leaves the rating as it
        ' was.
        RetVal = iHyouka
        Select Case iADD
            ' A step of 1 raises only values 0 to 2, so this route reaches at most 3. For example,
            ' 2 becomes 3, and 3 stays 3.
            Case 1
                Select Case iHyouka
                    Case 0, 1, 2
                        RetVal = iHyouka + 1
                    Case Else
                End Select
            ' A step of 4 lifts 0 to 2 straight to 4 and raises 3 to 5 by one. For example, 1
            ' becomes 4, 5 becomes 6, and 6 or more stays put.
            Case 4
                Select Case iHyouka
                    Case 0, 1, 2
                        RetVal = 4
                    Case 3, 4, 5
                        RetVal = iHyouka + 1
                End Select
            ' A step of 7 lifts 0 to 5 straight to 7 and raises 6 to 8 by one. For example, 3
            ' becomes 7, 8 becomes 9, and 9 stays 9.
            Case 7
                Select Case iHyouka
                    Case 0, 1, 2, 3, 4, 5
                        RetVal = 7
                    Case 6, 7, 8
                        RetVal = iHyouka + 1
                End Select
        End Select

        Return RetVal

    End Function
End Module
