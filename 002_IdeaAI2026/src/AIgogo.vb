' Module-level state and routines that move timetable entries in the JUGYO and Sentaku arrays
' between an unplaced and a placed state, and that count them. In those arrays an intHOPT of 20-23
' (JUGYO) or 40-43 (Sentaku) goes with an entry that holds a day/hour in intDnum/intHnum, and
' subtracting 10 returns it to 10-13 or 30-33 with the day/hour cleared. RsjOut, TsjOut and CsjOut
' take every entry out of one room, teacher or class slot. TsjTuKaku flips the band of a teacher
' slot's first entry, and each of these four calls sJSSETALL(True) after its changes. fCJcheck and
' fLJcheck total a class's or lesson's entries against its blocked slots, repairing out-of-grid
' placements as they go and sharing the Ccnt scratch grid.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module AIgogo
    Public gintAkCCnt As Integer
    Public gintGOGOflg, gintSEIGEN, gintLIMIT As Integer
    Public errJUGYO As Integer
    Public errSJUGYO As Integer
    Public gintCheckCHK As Integer
    Public gintKamokuLL As Integer
    Public gintKamokuLLres(3) As Integer
    Public BolAKorNot As Boolean
    Public gintTYOI As Integer
    Public gintTYOICNT As Integer
    Public TenaFLG As Integer
    Public NOKORI() As tblNOKORI
    ''' <summary>
    ''' Scratch day-by-hour grid that fCJcheck and fLJcheck reallocate on entry and set to Nothing
    ''' before returning; cell (0,0) ends up holding the total of the day/hour cells.
    ''' </summary>
    Dim Ccnt(,) As Integer
    Dim Rcnt(,) As Integer
    Dim LCNT(,) As Integer
    Dim tCNT(,) As Integer
    Public iOSIDASI As Integer
    Public gTimeUp As Integer
    Public setTeach(,) As Integer
    Public setJugyo(,) As Integer   'jyugyo[srt]
    Public setSentaku(,) As Integer 'sJugyo[srt]
    Public intNarabiH() As Integer
    Public intNarabiD() As Integer
    Public Narabi As Integer
    Public gHyouka As tblHYOUKA
    Public TeiNow As TENAOSI.tblTEIAN

    ''' <summary>
    ''' Returns the result of target.Clones() so callers can copy a tblNOKORI entry through a module
    ''' function.
    ''' </summary>
    Public Function tblNOKORIClones(target As tblNOKORI) As tblNOKORI
        Return target.Clones()
    End Function
    ''' <summary>
    ''' Returns 1 when lesson masking applies to an entry, else 0. An iOPT below 30 selects
    ''' JUGYO(iNum) and tests only the lesson on its CRLT(0) row. Otherwise it selects Sentaku(iNum)
    ''' and tests rows 1 to intCRLTMAX, and a row counts only if its lesson is masked and character
    ''' jnum of its jFlg is "○". For example, with jFlg "×○" and jnum 2 the row counts. The ByRef
    ''' arguments are only read.
    ''' </summary>
    Public Function fintMSKLsn(ByRef iNum As Integer, ByRef iOPT As Byte, ByRef jnum As Integer) As Integer
        ' Masking is off whenever the lesson mask switch is 0 or there is at most one user,
        ' whatever the entry.
        fintMSKLsn = 0 : If gintLessonMASK = 0 Or gintUsers <= 1 Then Exit Function
        If iOPT < 30 Then
            ' An index beyond the JUGYO count gives 0 rather than an array lookup.
            If iNum <= gintJyugyo Then
                If Lesson(JUGYO(iNum).CRLT(0).intL).optMASK = 1 Then
                    fintMSKLsn = 1
                End If
            End If
        Else
            If iNum <= gintSJyugyo Then
                For ii As Integer = 1 To Sentaku(iNum).intCRLTMAX
                    ' Mid returns an empty string when jnum is past the end of jFlg, so such a row
                    ' never matches; the first matching row ends the search.
                    If Lesson(Sentaku(iNum).CRLT(ii).intL).optMASK = 1 AndAlso Mid(Sentaku(iNum).CRLT(ii).jFlg, jnum, 1) = ("○") Then
                        fintMSKLsn = 1 : Exit For
                    End If
                Next
            End If
        End If
    End Function
    ''' <summary>
    ''' Same test as fintMSKLsn, but checks the class of each row against gintClassMASK and the
    ''' class optMASK.
    ''' </summary>
    Public Function fintMSKCls(ByRef iNum As Integer, ByRef iOPT As Byte, ByRef jnum As Integer) As Integer
        fintMSKCls = 0 : If gintClassMASK = 0 Or gintUsers <= 1 Then Exit Function
        If iOPT < 30 Then
            If iNum <= gintJyugyo Then
                If Class_Renamed(JUGYO(iNum).CRLT(0).intC).optMASK = 1 Then
                    fintMSKCls = 1
                End If
            End If
        Else
            If iNum <= gintSJyugyo Then
                For ii As Integer = 1 To Sentaku(iNum).intCRLTMAX
                    If Class_Renamed(Sentaku(iNum).CRLT(ii).intC).optMASK = 1 AndAlso Mid(Sentaku(iNum).CRLT(ii).jFlg, jnum, 1) = ("○") Then
                        fintMSKCls = 1 : Exit For
                    End If
                Next
            End If
        End If

    End Function
    ''' <summary>
    ''' Takes every entry out of room RR's slot at day iD, hour iH. Each JUGYO or Sentaku record
    ''' with the same intJnum as the slot's entry has its day/hour set to 0 and its placed band
    ''' lowered by 10. Iflg=1 also counts a move, any Iflg above 0 calls sItteJ/sItteS before each
    ''' record is changed, and Iflg 0 only clears.
    ''' </summary>
    Public Sub RsjOut(ByVal RR As Integer, ByVal iD As Integer, ByVal iH As Integer, ByVal Iflg As Integer)
        Dim ix, jJG, jST As Integer
        ' An empty slot returns at once, so no move is counted and sJSSETALL is not called.
        If InRoom2020(RR).DDHH(iD)(iH).IntNumZero = 0 Then Exit Sub
        If Iflg = 1 Then
            TesuCNT += 1 : ItteCount += 1
        End If
        With InRoom2020(RR).DDHH(iD)(iH)
            For ji As Integer = 1 To .IntNumZero
                Select Case .IntNKJH_AR(ji).intHOPT
                    ' Both bands are handled because a slot may list an entry not yet marked
                    ' placed; for those only the day/hour are cleared.
                    Case 10 To 13, 20 To 23
                        jJG = .IntNKJH_AR(ji).intNum
                        If Iflg > 0 Then sItteJ(jJG)
                        For ix = 1 To JUGYO(jJG).numMAX
                            ' Every entry of the record with a matching intJnum is cleared, not
                            ' just the first one.
                            If .IntNKJH_AR(ji).intJnum = JUGYO(jJG).intNKJH(ix).intJnum Then
                                JUGYO(jJG).intDnum(ix) = 0 : JUGYO(jJG).intHnum(ix) = 0
                                ' Only the placed band is lowered, so an entry already in 10-13
                                ' stays there instead of dropping to 0-3.
                                If JUGYO(jJG).intNKJH(ix).intHOPT >= 20 Then JUGYO(jJG).intNKJH(ix).intHOPT -= 10
                            End If
                        Next
                    Case 30 To 33, 40 To 43
                        jST = .IntNKJH_AR(ji).intNum
                        If Iflg > 0 Then sItteS(jST)
                        For ix = 1 To Sentaku(jST).numMAX
                            If .IntNKJH_AR(ji).intJnum = Sentaku(jST).intNKJH(ix).intJnum Then
                                Sentaku(jST).intDnum(ix) = 0 : Sentaku(jST).intHnum(ix) = 0
                                If Sentaku(jST).intNKJH(ix).intHOPT >= 40 Then Sentaku(jST).intNKJH(ix).intHOPT -= 10
                            End If
                        Next
                End Select
            Next ji
        End With
        ' Runs once, after all records in the slot have changed.
        sJSSETALL(True)

    End Sub
    ''' <summary>
    ''' Same procedure as RsjOut, reading the slot list of teacher TT instead of a room.
    ''' </summary>
    Public Sub TsjOut(ByVal TT As Integer, ByVal iD As Integer, ByVal iH As Integer, ByVal Iflg As Integer)
        Dim ix, jJG, jST As Integer
        If InTeach2020(TT).DDHH(iD)(iH).IntNumZero = 0 Then Exit Sub
        If Iflg = 1 Then
            TesuCNT += 1 : ItteCount += 1
        End If
        With InTeach2020(TT).DDHH(iD)(iH)
            For ji As Integer = 1 To .IntNumZero
                Select Case .IntNKJH_AR(ji).intHOPT
                    Case 10 To 13, 20 To 23
                        jJG = .IntNKJH_AR(ji).intNum
                        If Iflg > 0 Then sItteJ(jJG)
                        For ix = 1 To JUGYO(jJG).numMAX
                            If .IntNKJH_AR(ji).intJnum = JUGYO(jJG).intNKJH(ix).intJnum Then
                                JUGYO(jJG).intDnum(ix) = 0 : JUGYO(jJG).intHnum(ix) = 0
                                If JUGYO(jJG).intNKJH(ix).intHOPT >= 20 Then JUGYO(jJG).intNKJH(ix).intHOPT -= 10
                            End If
                        Next
                    Case 30 To 33, 40 To 43
                        jST = .IntNKJH_AR(ji).intNum
                        If Iflg > 0 Then sItteS(jST)
                        For ix = 1 To Sentaku(jST).numMAX
                            If .IntNKJH_AR(ji).intJnum = Sentaku(jST).intNKJH(ix).intJnum Then
                                Sentaku(jST).intDnum(ix) = 0 : Sentaku(jST).intHnum(ix) = 0
                                If Sentaku(jST).intNKJH(ix).intHOPT >= 40 Then Sentaku(jST).intNKJH(ix).intHOPT -= 10
                            End If
                        Next
                End Select
            Next ji
        End With
        sJSSETALL(True)
    End Sub

    ''' <summary>
    ''' Same procedure as RsjOut, reading the slot list of class CC.
    ''' </summary>
    Public Sub CsjOut(ByVal CC As Integer, ByVal iD As Integer, ByVal iH As Integer, ByVal Iflg As Integer)
        Dim ix, jJG, jST As Integer
        If InClass2020(CC).DDHH(iD)(iH).IntNumZero = 0 Then Exit Sub
        If Iflg = 1 Then
            TesuCNT += 1 : ItteCount += 1
        End If
        With InClass2020(CC).DDHH(iD)(iH)
            For ji As Integer = 1 To .IntNumZero
                Select Case .IntNKJH_AR(ji).intHOPT
                    Case 10 To 13, 20 To 23
                        jJG = .IntNKJH_AR(ji).intNum
                        If Iflg > 0 Then sItteJ(jJG)
                        For ix = 1 To JUGYO(jJG).numMAX
                            If .IntNKJH_AR(ji).intJnum = JUGYO(jJG).intNKJH(ix).intJnum Then
                                JUGYO(jJG).intDnum(ix) = 0 : JUGYO(jJG).intHnum(ix) = 0
                                If JUGYO(jJG).intNKJH(ix).intHOPT >= 20 Then JUGYO(jJG).intNKJH(ix).intHOPT -= 10
                            End If
                        Next
                    Case 30 To 33, 40 To 43
                        jST = .IntNKJH_AR(ji).intNum
                        If Iflg > 0 Then sItteS(jST)
                        For ix = 1 To Sentaku(jST).numMAX
                            If .IntNKJH_AR(ji).intJnum = Sentaku(jST).intNKJH(ix).intJnum Then
                                Sentaku(jST).intDnum(ix) = 0 : Sentaku(jST).intHnum(ix) = 0
                                If Sentaku(jST).intNKJH(ix).intHOPT >= 40 Then Sentaku(jST).intNKJH(ix).intHOPT -= 10
                            End If
                        Next
                End Select
            Next ji
        End With
        sJSSETALL(True)
    End Sub

    ''' <summary>
    ''' Toggles the band of the first entry listed in teacher TT's slot, without touching its
    ''' day/hour. Matching JUGYO entries go 22 to 12 or 12 to 22, and Sentaku entries 42 to 32 or 32
    ''' to 42. Iflg has the same meaning as in RsjOut.
    ''' </summary>
    Public Sub TsjTuKaku(ByVal TT As Integer, ByVal iD As Integer, ByVal iH As Integer, ByVal Iflg As Integer)
        Dim ix, jJG, jST As Integer
        Dim ji As Integer = 1
        If InTeach2020(TT).DDHH(iD)(iH).IntNumZero = 0 Then Exit Sub
        If Iflg = 1 Then
            TesuCNT += 1 : ItteCount += 1
        End If
        ' Only IntNKJH_AR(1) is read; other entries sharing the slot are left as they are.
        Select Case InTeach2020(TT).DDHH(iD)(iH).IntNKJH_AR(ji).intHOPT
            Case 10 To 13, 20 To 23
                jJG = InTeach2020(TT).DDHH(iD)(iH).IntNKJH_AR(ji).intNum
                If Iflg > 0 Then sItteJ(jJG)
                For ix = 1 To JUGYO(jJG).numMAX
                    If InTeach2020(TT).DDHH(iD)(iH).IntNKJH_AR(ji).intJnum = JUGYO(jJG).intNKJH(ix).intJnum Then
                        ' Any value below 20 is raised by 10, so repeated calls alternate between
                        ' the two bands.
                        If JUGYO(jJG).intNKJH(ix).intHOPT >= 20 Then
                            JUGYO(jJG).intNKJH(ix).intHOPT -= 10
                        Else
                            JUGYO(jJG).intNKJH(ix).intHOPT += 10
                        End If
                    End If
                Next
            Case 30 To 33, 40 To 43
                jST = InTeach2020(TT).DDHH(iD)(iH).IntNKJH_AR(ji).intNum
                If Iflg > 0 Then sItteS(jST)
                For ix = 1 To Sentaku(jST).numMAX
                    If InTeach2020(TT).DDHH(iD)(iH).IntNKJH_AR(ji).intJnum = Sentaku(jST).intNKJH(ix).intJnum Then
                        If Sentaku(jST).intNKJH(ix).intHOPT >= 40 Then
                            Sentaku(jST).intNKJH(ix).intHOPT -= 10
                        Else
                            Sentaku(jST).intNKJH(ix).intHOPT += 10
                        End If
                    End If
                Next
        End Select
        sJSSETALL(True)
    End Sub

    ''' <summary>
    ''' Counts class CC's workload and repairs it along the way. S1 holds its unplaced JUGYO
    ''' entries, jx its placed ones and s2/ss the same for Sentaku. Ccnt(0,0) holds the distinct
    ''' day/hour cells in use and c0 the blocked slots. It returns the needed-minus-blocked balance.
    ''' Example: 3 unplaced entries, placed entries on 2 distinct cells and c0=4 give 3+2-4=1.
    ''' </summary>
    Public Function fCJcheck(CC As Integer, ByRef Jcnt As Integer, ByRef SJcnt As Integer, ByRef CCcnt As Integer, ByRef c0 As Integer) As Integer
        Dim iD As Integer
        Dim ix, ji, jx, jJG, jST, ss, S1, s2 As Integer
        fCJcheck = 0 : c0 = 0

        ss = 0 : s2 = 0 : S1 = 0
        ' An out-of-range class returns 0 with c0=0 and leaves Jcnt, SJcnt and CCcnt as the caller
        ' passed them.
        If CC > gintClass Or CC <= 0 Then Exit Function
        ' The grid is never smaller than 14 by 16, so small timetables use the same size; ReDim
        ' fills it with zeros.
        If gintDay <= 14 Then
            If gintHour <= 16 Then
                ReDim Ccnt(14, 16)
            Else
                ReDim Ccnt(14, gintHour)
            End If
        Else
            If gintHour <= 16 Then
                ReDim Ccnt(gintDay, 16)
            Else
                ReDim Ccnt(gintDay, gintHour)
            End If
        End If

        For iD = 1 To gintDay
            For ix = 1 To gintHour
                ' Only slot codes 1, 9 and 57 add to c0; 0, 17 and any other code are ignored.
                Select Case Class_Renamed(CC).iOPT.iNM(iD, ix)
                    Case 0, 17
                    Case 1, 9, 57
                        c0 += 1
                End Select
            Next ix
        Next iD
        If gintJyugyo > 0 Then
            For jJG = 1 To gintJyugyo
                If CC = JUGYO(jJG).CRLT(0).intC Then
                    For ji = 1 To JUGYO(jJG).numMAX
                        Select Case JUGYO(jJG).intNKJH(ji).intHOPT
                            Case 10 To 13
                                S1 += 1
                                ' An in-grid day/hour is kept as is; only a day or hour beyond the
                                ' grid is reset to 0.
                                If gintDay >= JUGYO(jJG).intDnum(ji) And gintHour >= JUGYO(jJG).intHnum(ji) Then
                                Else
                                    JUGYO(jJG).intDnum(ji) = 0 : JUGYO(jJG).intHnum(ji) = 0
                                End If
                            Case 20 To 23
                                If gintDay >= JUGYO(jJG).intDnum(ji) And gintHour >= JUGYO(jJG).intHnum(ji) Then
                                    ' The cell is set to 1, not incremented, so two placed entries
                                    ' on the same day/hour add one to the cell total but two to
                                    ' jx.
                                    jx += 1 : Ccnt(JUGYO(jJG).intDnum(ji), JUGYO(jJG).intHnum(ji)) = 1
                                Else
                                    ' A placement outside the grid is demoted to the unplaced band
                                    ' and counted with the unplaced entries.
                                    S1 += 1 : JUGYO(jJG).intNKJH(ji).intHOPT -= 10
                                    JUGYO(jJG).intDnum(ji) = 0 : JUGYO(jJG).intHnum(ji) = 0
                                End If
                        End Select
                    Next ji
                End If
            Next jJG
        End If
        If gintSJyugyo > 0 Then
            For jJG = 1 To gintSJyugyo
                If Sentaku(jJG).intCRLTMAX > 0 Then
                    If Sentaku(jJG).numMAX > 0 Then
                        For ji = 1 To Sentaku(jJG).numMAX
                            ' Only the first CRLT row for this class with "○" at position ji is
                            ' used; each handled case exits the row loop.
                            For jST = 1 To Sentaku(jJG).intCRLTMAX
                                If CC = Sentaku(jJG).CRLT(jST).intC Then
                                    If Mid(Sentaku(jJG).CRLT(jST).jFlg, ji, 1) = ("○") Then
                                        Select Case Sentaku(jJG).intNKJH(ji).intHOPT
                                            Case 30 To 33
                                                s2 += 1
                                                If gintDay >= Sentaku(jJG).intDnum(ji) And gintHour >= Sentaku(jJG).intHnum(ji) Then
                                                Else
                                                    Sentaku(jJG).intDnum(ji) = 0 : Sentaku(jJG).intHnum(ji) = 0
                                                End If
                                                Exit For
                                            Case 40 To 43
                                                If gintDay >= Sentaku(jJG).intDnum(ji) And gintHour >= Sentaku(jJG).intHnum(ji) Then
                                                    ss += 1 : Ccnt(Sentaku(jJG).intDnum(ji), Sentaku(jJG).intHnum(ji)) = 1
                                                Else
                                                    s2 += 1 : Sentaku(jJG).intNKJH(ji).intHOPT -= 10
                                                    Sentaku(jJG).intDnum(ji) = 0 : Sentaku(jJG).intHnum(ji) = 0
                                                End If
                                                Exit For
                                            ' An entry coded 10-13 in a Sentaku record is moved up
                                            ' 20 into the 30-33 band and counted as unplaced.
                                            Case 10 To 13
                                                Sentaku(jJG).intNKJH(ji).intHOPT += 20 : s2 += 1
                                                Sentaku(jJG).intDnum(ji) = 0 : Sentaku(jJG).intHnum(ji) = 0
                                                Exit For
                                            ' Likewise 20-23 becomes 30-33 and its day/hour are
                                            ' dropped, so it must be placed again.
                                            Case 20 To 23
                                                Sentaku(jJG).intNKJH(ji).intHOPT += 10 : s2 += 1
                                                Sentaku(jJG).intDnum(ji) = 0 : Sentaku(jJG).intHnum(ji) = 0
                                                Exit For
                                        End Select
                                    End If
                                End If
                            Next jST
                        Next ji
                    End If
                End If
            Next jJG
        End If
        '    gintjyu ADD SUBSTRACT CHECK
        '   After Jugyo,Sentaku
        For iD = 1 To gintDay
            For ix = 1 To gintHour
                If Ccnt(iD, ix) = 1 Then
                    ' Ccnt(0,0) is used as the accumulator, so it holds the number of marked cells
                    ' once the loop ends.
                    Ccnt(0, 0) += 1
                End If
            Next
        Next
        ' For a class with intSpecialP=1 each count is divided by 20 before c0 is subtracted. CInt
        ' rounds half to even, so s2=10, S1=10, 30 cells and c0=2 give 0.5+0.5+1.5-2=0.5, which
        ' returns 0.
        If CC <= gintClass AndAlso Class_Renamed(CC).intSpecialP = 1 Then
            'Class's SP =True
            fCJcheck = CInt(s2 / 20 + S1 / 20 + Ccnt(0, 0) / 20 - c0)
        Else
            fCJcheck = s2 + S1 + Ccnt(0, 0) - c0
        End If
        ' These outputs are not scaled: CCcnt counts shared cells once, while Jcnt and SJcnt count
        ' every entry, placed or not.
        CCcnt = s2 + S1 + Ccnt(0, 0)
        Jcnt = S1 + jx
        SJcnt = s2 + ss
        ' Releases the grid, so a later check always starts from a fresh zeroed array.
        Ccnt = Nothing
    End Function
    ''' <summary>
    ''' Lesson version of fCJcheck, matching entries through intL and counting c0 from Lesson(CC).
    ''' Cells are incremented rather than set, so two entries on one day/hour add 2 to the total.
    ''' There is no intSpecialP scaling, and Sentaku entries coded 10-23 are neither promoted nor
    ''' counted.
    ''' </summary>
    Public Function fLJcheck(CC As Integer, ByRef Jcnt As Integer, ByRef SJcnt As Integer, ByRef CCcnt As Integer, ByRef c0 As Integer) As Integer
        Dim iD As Integer
        Dim ix, ji, jx, jJG, jST, ss, S1, s2 As Integer
        fLJcheck = 0 : c0 = 0
        ss = 0 : s2 = 0 : S1 = 0
        If CC > gintLesson Or CC <= 0 Then Exit Function
        If gintDay <= 14 Then
            If gintHour <= 16 Then
                ReDim Ccnt(14, 16)
            Else
                ReDim Ccnt(14, gintHour)
            End If
        Else
            If gintHour <= 16 Then
                ReDim Ccnt(gintDay, 16)
            Else
                ReDim Ccnt(gintDay, gintHour)
            End If
        End If

        For iD = 1 To gintDay
            For ix = 1 To gintHour
                Select Case Lesson(CC).iOPT.iNM(iD, ix)
                    Case 0, 17
                    Case 1, 9, 57
                        c0 += 1
                End Select
            Next ix
        Next iD
        If gintJyugyo > 0 Then
            For jJG = 1 To gintJyugyo
                If CC = JUGYO(jJG).CRLT(0).intL Then
                    For ji = 1 To JUGYO(jJG).numMAX
                        Select Case JUGYO(jJG).intNKJH(ji).intHOPT
                            Case 10 To 13
                                S1 += 1
                                If gintDay >= JUGYO(jJG).intDnum(ji) And gintHour >= JUGYO(jJG).intHnum(ji) Then
                                Else
                                    JUGYO(jJG).intDnum(ji) = 0 : JUGYO(jJG).intHnum(ji) = 0
                                End If
                            Case 20 To 23
                                If gintDay >= JUGYO(jJG).intDnum(ji) And gintHour >= JUGYO(jJG).intHnum(ji) Then
                                    jx += 1
                                    ' Incrementing means Ccnt(0,0) later equals the number of
                                    ' placed entries in the grid, overlaps included.
                                    Ccnt(JUGYO(jJG).intDnum(ji), JUGYO(jJG).intHnum(ji)) += 1
                                Else
                                    S1 += 1 : JUGYO(jJG).intNKJH(ji).intHOPT -= 10
                                    JUGYO(jJG).intDnum(ji) = 0 : JUGYO(jJG).intHnum(ji) = 0
                                End If
                        End Select
                    Next ji
                End If
            Next jJG
        End If

        If gintSJyugyo > 0 Then
            For jJG = 1 To gintSJyugyo
                If Sentaku(jJG).intCRLTMAX > 0 Then
                    If Sentaku(jJG).numMAX > 0 Then
                        For ji = 1 To Sentaku(jJG).numMAX
                            For jST = 1 To Sentaku(jJG).intCRLTMAX
                                If CC = Sentaku(jJG).CRLT(jST).intL Then
                                    If Mid(Sentaku(jJG).CRLT(jST).jFlg, ji, 1) = ("○") Then
                                        ' Codes outside 30-33 and 40-43 fall through with no
                                        ' change and no count.
                                        Select Case Sentaku(jJG).intNKJH(ji).intHOPT
                                            Case 30 To 33
                                                s2 += 1
                                                If gintDay >= Sentaku(jJG).intDnum(ji) And gintHour >= Sentaku(jJG).intHnum(ji) Then
                                                Else
                                                    Sentaku(jJG).intDnum(ji) = 0 : Sentaku(jJG).intHnum(ji) = 0
                                                End If
                                            Case 40 To 43
                                                If gintDay >= Sentaku(jJG).intDnum(ji) And gintHour >= Sentaku(jJG).intHnum(ji) Then
                                                    ss += 1
                                                    Ccnt(Sentaku(jJG).intDnum(ji), Sentaku(jJG).intHnum(ji)) += 1
                                                Else
                                                    s2 += 1 : Sentaku(jJG).intNKJH(ji).intHOPT -= 10
                                                    Sentaku(jJG).intDnum(ji) = 0 : Sentaku(jJG).intHnum(ji) = 0
                                                End If
                                        End Select
                                        ' This exit sits outside the Select, so the first matching
                                        ' row ends the row loop whatever the entry's code.
                                        Exit For
                                    End If
                                End If
                            Next jST
                        Next ji
                    End If
                End If
            Next jJG

        End If

        For iD = 1 To gintDay
            For ix = 1 To gintHour
                ' Adds each cell's count, so a cell holding 2 entries adds 2 to the total.
                If Ccnt(iD, ix) >= 1 Then
                    Ccnt(0, 0) += Ccnt(iD, ix)
                End If
            Next
        Next
        ' Same balance as fCJcheck's ordinary case, with overlapping placements counted in full.
        fLJcheck = s2 + S1 + Ccnt(0, 0) - c0
        CCcnt = s2 + S1 + Ccnt(0, 0)
        Jcnt = S1 + jx
        SJcnt = s2 + ss
        Ccnt = Nothing
    End Function
End Module
