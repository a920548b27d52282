' Marks cells in the caller's day-by-hour grid sTenaARI around the slots already held by lessons
' related to a proposal. fChkObi2026 chooses which placed slots to use. When gintNIDOBI is above
' zero it uses only the other entries of the proposal's own JUGYO or Sentaku record. Otherwise it
' uses every JUGYO and Sentaku record that shares the proposal's lesson and subject. From each
' chosen slot it walks forward and backward, wrapping across hours and days and counting only
' cells whose gintKihon.iNM value is not 0, 17 or 57, and sets Bol62, BolAR(34) and RType on the
' cells it reaches.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Module AI2020
    ''' <summary>
    ''' Keyed by proposal; in this module it is only emptied, by StackClear.
    ''' </summary>
    Friend JyuDoSTK As New Dictionary(Of tblTEIAN, Define2.TblAllJYUGYO)
    ''' <summary>
    ''' Same key and value types as JyuDoSTK, and emptied in the same StackClear call.
    ''' </summary>
    Friend SenDoSTK As New Dictionary(Of tblTEIAN, Define2.TblAllJYUGYO)

    ''' <summary>
    ''' Writes marks into sTenaARI, indexed (day)(hour), and returns 0 on every path, so the effect
    ''' is seen only through the grid. Marks only ever become True or -1 here; earlier marks are
    ''' never reset, so any reset between calls is up to the caller. TenaTEIAN.intNum indexes JUGYO
    ''' when intSJ is 1 and Sentaku otherwise.
    ''' </summary>
    Friend Function fChkObi2026(ByRef TenaTEIAN As tblTEIAN, ByRef sTenaARI()() As AI2020.INMSet) As Integer
        ' Any runtime error, such as a day or hour outside gintKihon or sTenaARI, skips only the
        ' failing statement, so the walk carries on and the call still returns 0.
        On Error Resume Next
        Dim OBI As Integer
        Dim C300 As Integer
        ' HIWA shortens the outer mark count in the gintNIDOBI branch only; the other branch never
        ' reads it.
        Dim HIWA As Integer = 0
        Dim BDAY As Integer
        Dim BHOUR As Integer
        Dim CNT As Integer
        Dim NUM2 As Integer
        Dim NUM1 As Integer
        Dim NUM3 As Integer
        Dim NUM4 As Integer
        ' Lesson and subject keys of the proposal, used in the gintNIDOBI <= 0 branch to find
        ' every record that carries them.
        Dim BLESN As Integer = 0
        Dim BSUBJ As Integer = 0

        ' With gintOBIFLG at 0 or below nothing is marked and the default Integer result 0 is
        ' returned.
        If gintOBIFLG <= 0 Then Exit Function
        ' Above zero, only the proposal's own record is walked and the count is reduced by HIWA;
        ' otherwise all records sharing lesson and subject are walked with the full count.
        If gintNIDOBI > 0 Then

            ' intSJ 1 selects the JUGYO table; any other value makes intNum an index into Sentaku.
            If TenaTEIAN.intSJ = 1 Then
                '教授・講師・非常勤
                Dim NUM As Integer
                Dim NUM01 As Integer
                '今回授業
                NUM = TenaTEIAN.intNum
                NUM01 = TenaTEIAN.intJnum
                ' OBI comes from the proposal, not from the guarded entry, so every guarded slot
                ' gets a band of the proposal's length.
                OBI = TenaTEIAN.intLEN
                '隣区分保護
                If Lesson(JUGYO(NUM).CRLT(0).intL).int2PDay = 1 Then HIWA = CInt((gintOBIFLG + 1) / 2) Else HIWA = 0
                ' Placed slots are stored at indexes 1 to numMAX of WK_Dnum and WK_Hnum; a record
                ' with numMAX below 1 adds no marks.
                If JUGYO(NUM).numMAX >= 1 Then
                    For CNT = 1 To JUGYO(NUM).numMAX
                        '他担当授業
                        NUM3 = JUGYO(NUM).WK_Dnum(CNT)
                        NUM4 = JUGYO(NUM).WK_Hnum(CNT)

                        ' A day or hour of 0 or less means the entry holds no slot, so it is
                        ' passed over.
                        If NUM3 > 0 And NUM4 > 0 Then
                            ' With TenaLEVEL 1 the entry numbered intJnum is passed over; at any
                            ' other level every placed entry of the record is walked.
                            If TenaLEVEL <> 1 OrElse CNT <> TenaTEIAN.intJnum Then
                                ' BDAY/BHOUR is the forward cursor and NUM1/NUM2 the backward
                                ' cursor; both start on the placed slot, whose own gintKihon value
                                ' is not checked.
                                BDAY = NUM3
                                NUM1 = BDAY
                                BHOUR = NUM4
                                NUM2 = BHOUR
                                ' Before marking, the forward cursor moves OBI-1 counted cells
                                ' ahead to the end of a band of length OBI, and the backward
                                ' cursor moves the same number of cells behind the start; with OBI
                                ' 1 both stay on the slot.
                                If OBI > 1 Then
                                    For C300 = 1 To OBI - 1
                                        '科目はずれ２実包
                                        NUM2 = NUM2 - 1
                                        ' Backward wrap: hour 1 steps to gintHour of the previous
                                        ' day and day 1 wraps to gintDay, so with 6 hours and 5
                                        ' days (1,1) steps back to (5,6).
                                        If NUM2 < 1 Then
                                            NUM2 = gintHour
                                            NUM1 = NUM1 - 1
                                            If NUM1 < 1 Then
                                                NUM1 = gintDay
                                            End If
                                        End If
                                        ' Cells whose gintKihon.iNM is 0, 17 or 57 are not
                                        ' counted; the cursor keeps stepping until another value
                                        ' is found, which needs at least one such cell in the
                                        ' grid.
                                        Do While (gintKihon.iNM(NUM1, NUM2) = 0 Or gintKihon.iNM(NUM1, NUM2) = 17 Or gintKihon.iNM(NUM1, NUM2) = 57)
                                            NUM2 = NUM2 - 1
                                            If NUM2 < 1 Then
                                                NUM2 = gintHour
                                                NUM1 = NUM1 - 1
                                                If NUM1 < 1 Then
                                                    NUM1 = gintDay
                                                End If
                                            End If
                                        Loop
                                        '科目はずれ１針包
                                        BHOUR = BHOUR + 1
                                        ' Forward wrap mirrors the backward one: hour gintHour
                                        ' moves to hour 1 of the next day and day gintDay wraps to
                                        ' day 1; the chained single-line If changes the day only
                                        ' when the hour wrapped.
                                        If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                        Do While (gintKihon.iNM(BDAY, BHOUR) = 0 Or gintKihon.iNM(BDAY, BHOUR) = 17 Or gintKihon.iNM(BDAY, BHOUR) = 57)
                                            BHOUR = BHOUR + 1
                                            If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                        Loop
                                    Next
                                End If
                                '針包保護
                                sTenaARI(BDAY)(BHOUR).Bol62 = True
                                ' The band's last cell gets Bol62 with RType -1, distinct from the
                                ' BolAR(34) set on the outer cells below.
                                sTenaARI(BDAY)(BHOUR).RType = -1
                                ' Each pass marks one more counted cell on each side. Example with
                                ' 6 hours, 5 days, no skipped cells, slot (2,5), OBI 2, gintOBIFLG
                                ' 2, HIWA 0: the band ends at (2,6), the count is 3, forward marks
                                ' fall on (3,1), (3,2), (3,3) and backward marks on (2,3), (2,2),
                                ' (2,1). With HIWA 2 and OBI 1 the count is 0 and only the Bol62
                                ' cell is marked.
                                For C300 = 1 To gintOBIFLG - HIWA + OBI - 1 '２個目包保護
                                    '科目はずれ１表包
                                    BHOUR = BHOUR + 1
                                    If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                    Do While (gintKihon.iNM(BDAY, BHOUR) = 0 Or gintKihon.iNM(BDAY, BHOUR) = 17 Or gintKihon.iNM(BDAY, BHOUR) = 57)
                                        BHOUR = BHOUR + 1
                                        If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                    Loop
                                    ' The forward cursor has just passed any uncounted cells, so
                                    ' this mark never lands on a 0, 17 or 57 cell.
                                    sTenaARI(BDAY)(BHOUR).BolAR(34) = True
                                    sTenaARI(BDAY)(BHOUR).RType = -1
                                    '科目はずれ２表包
                                    NUM2 = NUM2 - 1
                                    ' The backward cursor continues from where the pre-walk left
                                    ' it, so backward marks start OBI cells before the placed
                                    ' slot.
                                    If NUM2 < 1 Then
                                        NUM2 = gintHour
                                        NUM1 = NUM1 - 1
                                        If NUM1 < 1 Then
                                            NUM1 = gintDay
                                        End If
                                    End If
                                    Do While (gintKihon.iNM(NUM1, NUM2) = 0 Or gintKihon.iNM(NUM1, NUM2) = 17 Or gintKihon.iNM(NUM1, NUM2) = 57)
                                        NUM2 = NUM2 - 1
                                        If NUM2 < 1 Then
                                            NUM2 = gintHour
                                            NUM1 = NUM1 - 1
                                            If NUM1 < 1 Then
                                                NUM1 = gintDay
                                            End If
                                        End If
                                    Loop
                                    ' Written in the same pass as the forward mark, so both sides
                                    ' grow by one counted cell per pass.
                                    sTenaARI(NUM1)(NUM2).BolAR(34) = True
                                    sTenaARI(NUM1)(NUM2).RType = -1
                                Next
                            End If
                        End If
                    Next
                End If
            Else
                Dim NUM As Integer
                Dim NUM01 As Integer
                '選択授業
                '今回授業
                NUM = TenaTEIAN.intNum
                ' For Sentaku the steps are the same as for JUGYO; only the HIWA rule and the
                ' record table differ.
                NUM01 = TenaTEIAN.intJnum
                OBI = TenaTEIAN.intLEN
                ' HIWA starts from the same CInt halving and becomes 0 if any lesson in CRLT(1) to
                ' CRLT(intCRLTMAX) has int2PDay 0; any other value keeps it, unlike the JUGYO
                ' rule, which needs exactly 1.
                HIWA = CInt((gintOBIFLG + 1) / 2)
                ' CRLT(0) is not checked here, and with intCRLTMAX below 1 HIWA keeps its halved
                ' value. BDAY is only a loop index here and is reset before being used as a
                ' cursor.
                For BDAY = 1 To Sentaku(NUM).intCRLTMAX
                    If Lesson(Sentaku(NUM).CRLT(BDAY).intL).int2PDay = 0 Then HIWA = 0
                Next
                ' The walk is driven by this Sentaku record's own placed entries, 1 to numMAX.
                If Sentaku(NUM).numMAX >= 1 Then
                    For CNT = 1 To Sentaku(NUM).numMAX
                        '他担当授業
                        NUM3 = Sentaku(NUM).WK_Dnum(CNT)
                        NUM4 = Sentaku(NUM).WK_Hnum(CNT)

                        If NUM3 > 0 And NUM4 > 0 Then
                            ' The TenaLEVEL 1 exclusion is the same as the JUGYO one: entry
                            ' intJnum of this record is skipped.
                            If TenaLEVEL <> 1 OrElse CNT <> TenaTEIAN.intJnum Then
                                BDAY = NUM3
                                NUM1 = BDAY
                                BHOUR = NUM4
                                NUM2 = BHOUR
                                ' The pre-walk is identical to the JUGYO case, so the Bol62 cell
                                ' is again the band's end.
                                If OBI > 1 Then
                                    For C300 = 1 To OBI - 1
                                        '科目はずれ２実包
                                        NUM2 = NUM2 - 1
                                        If NUM2 < 1 Then
                                            NUM2 = gintHour
                                            NUM1 = NUM1 - 1
                                            If NUM1 < 1 Then
                                                NUM1 = gintDay
                                            End If
                                        End If
                                        Do While (gintKihon.iNM(NUM1, NUM2) = 0 Or gintKihon.iNM(NUM1, NUM2) = 17 Or gintKihon.iNM(NUM1, NUM2) = 57)
                                            NUM2 = NUM2 - 1
                                            If NUM2 < 1 Then
                                                NUM2 = gintHour
                                                NUM1 = NUM1 - 1
                                                If NUM1 < 1 Then
                                                    NUM1 = gintDay
                                                End If
                                            End If
                                        Loop
                                        '科目はずれ１針包
                                        BHOUR = BHOUR + 1
                                        If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                        Do While (gintKihon.iNM(BDAY, BHOUR) = 0 Or gintKihon.iNM(BDAY, BHOUR) = 17 Or gintKihon.iNM(BDAY, BHOUR) = 57)
                                            BHOUR = BHOUR + 1
                                            If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                        Loop
                                    Next
                                End If
                                '針包保護
                                sTenaARI(BDAY)(BHOUR).Bol62 = True
                                ' The Bol62 and RType values are the same as in the JUGYO case, so
                                ' later readers cannot tell which table produced the mark.
                                sTenaARI(BDAY)(BHOUR).RType = -1
                                ' The count includes the HIWA reduction computed for this Sentaku
                                ' record above.
                                For C300 = 1 To gintOBIFLG - HIWA + OBI - 1 '２個目包保護
                                    '科目はずれ１表包
                                    BHOUR = BHOUR + 1
                                    If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                    Do While (gintKihon.iNM(BDAY, BHOUR) = 0 Or gintKihon.iNM(BDAY, BHOUR) = 17 Or gintKihon.iNM(BDAY, BHOUR) = 57)
                                        BHOUR = BHOUR + 1
                                        If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                    Loop
                                    sTenaARI(BDAY)(BHOUR).BolAR(34) = True
                                    sTenaARI(BDAY)(BHOUR).RType = -1
                                    '科目はずれ２表包
                                    NUM2 = NUM2 - 1
                                    If NUM2 < 1 Then
                                        NUM2 = gintHour
                                        NUM1 = NUM1 - 1
                                        If NUM1 < 1 Then
                                            NUM1 = gintDay
                                        End If
                                    End If
                                    Do While (gintKihon.iNM(NUM1, NUM2) = 0 Or gintKihon.iNM(NUM1, NUM2) = 17 Or gintKihon.iNM(NUM1, NUM2) = 57)
                                        NUM2 = NUM2 - 1
                                        If NUM2 < 1 Then
                                            NUM2 = gintHour
                                            NUM1 = NUM1 - 1
                                            If NUM1 < 1 Then
                                                NUM1 = gintDay
                                            End If
                                        End If
                                    Loop
                                    ' The backward outer mark is the same as in the JUGYO case.
                                    sTenaARI(NUM1)(NUM2).BolAR(34) = True
                                    sTenaARI(NUM1)(NUM2).RType = -1
                                Next
                            End If
                        End If
                    Next
                End If
            End If
        Else
            ' Here every record sharing the proposal's lesson and subject is walked, and the outer
            ' count is gintOBIFLG + OBI - 1 with no HIWA reduction.
            If TenaTEIAN.intSJ = 1 Then
                '教授・講師・非常勤
                Dim NUM As Integer
                Dim NUM01 As Integer
                Dim NUM03 As Integer

                NUM = TenaTEIAN.intNum
                ' BLESN and BSUBJ must be read before the For below reuses NUM as its loop
                ' variable and overwrites the proposal's index.
                BLESN = JUGYO(NUM).CRLT(0).intL
                BSUBJ = JUGYO(NUM).CRLT(0).intC
                NUM01 = TenaTEIAN.intJnum
                OBI = TenaTEIAN.intLEN
                ' Every JUGYO record is scanned; the proposal's own record always matches its own
                ' keys, which is why its entry needs the exclusion below.
                For NUM = 1 To gintJyugyo
                    ' A JUGYO record matches only when both CRLT(0).intL and CRLT(0).intC equal
                    ' the proposal's keys.
                    If JUGYO(NUM).numMAX >= 1 And BLESN = JUGYO(NUM).CRLT(0).intL And BSUBJ = JUGYO(NUM).CRLT(0).intC Then
                        For NUM03 = 1 To JUGYO(NUM).numMAX
                            '他担当授業&&他クラス
                            NUM3 = JUGYO(NUM).WK_Dnum(NUM03)
                            NUM4 = JUGYO(NUM).WK_Hnum(NUM03)
                            If NUM3 > 0 And NUM4 > 0 Then
                                ' With TenaLEVEL 1, entry number intJnum is passed over only in
                                ' the placed JUGYO. Other matching JUGYO are still guarded.
                                If Not (TenaLEVEL = 1 AndAlso NUM = TenaTEIAN.intNum) OrElse NUM03 <> TenaTEIAN.intJnum Then
                                    BDAY = NUM3
                                    NUM1 = BDAY
                                    BHOUR = NUM4
                                    NUM2 = BHOUR
                                    ' A length of 0 or less is raised to 1; OBI is shared, so once
                                    ' this line runs every later walk in the call uses the raised
                                    ' value.
                                    If OBI <= 0 Then OBI = 1
                                    If OBI > 1 Then
                                        For C300 = 1 To OBI - 1
                                            '科目はずれ２実包
                                            NUM2 = NUM2 - 1
                                            If NUM2 < 1 Then
                                                NUM2 = gintHour
                                                NUM1 = NUM1 - 1
                                                If NUM1 < 1 Then
                                                    NUM1 = gintDay
                                                End If
                                            End If
                                            Do While (gintKihon.iNM(NUM1, NUM2) = 0 Or gintKihon.iNM(NUM1, NUM2) = 17 Or gintKihon.iNM(NUM1, NUM2) = 57)
                                                NUM2 = NUM2 - 1
                                                If NUM2 < 1 Then
                                                    NUM2 = gintHour
                                                    NUM1 = NUM1 - 1
                                                    If NUM1 < 1 Then
                                                        NUM1 = gintDay
                                                    End If
                                                End If
                                            Loop
                                            '科目はずれ１針包
                                            BHOUR = BHOUR + 1
                                            If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                            Do While (gintKihon.iNM(BDAY, BHOUR) = 0 Or gintKihon.iNM(BDAY, BHOUR) = 17 Or gintKihon.iNM(BDAY, BHOUR) = 57)
                                                BHOUR = BHOUR + 1
                                                If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                            Loop
                                        Next
                                    End If
                                    ' With OBI raised to at least 1, this cell is the band's last
                                    ' counted cell, or the slot itself when OBI is 1.
                                    sTenaARI(BDAY)(BHOUR).Bol62 = True
                                    sTenaARI(BDAY)(BHOUR).RType = -1
                                    ' Example: gintOBIFLG 2 and OBI 1 give 2 passes, so two
                                    ' counted cells after the slot and two before it get
                                    ' BolAR(34).
                                    For C300 = 1 To gintOBIFLG + OBI - 1
                                        BHOUR = BHOUR + 1
                                        If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                        Do While (gintKihon.iNM(BDAY, BHOUR) = 0 Or gintKihon.iNM(BDAY, BHOUR) = 17 Or gintKihon.iNM(BDAY, BHOUR) = 57)
                                            BHOUR = BHOUR + 1
                                            If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                        Loop
                                        ' Forward outer mark; as in the first branch it follows
                                        ' the skip loop.
                                        sTenaARI(BDAY)(BHOUR).BolAR(34) = True
                                        sTenaARI(BDAY)(BHOUR).RType = -1
                                        '科目はずれ２表包
                                        NUM2 = NUM2 - 1
                                        If NUM2 < 1 Then
                                            NUM2 = gintHour
                                            NUM1 = NUM1 - 1
                                            If NUM1 < 1 Then
                                                NUM1 = gintDay
                                            End If
                                        End If
                                        Do While (gintKihon.iNM(NUM1, NUM2) = 0 Or gintKihon.iNM(NUM1, NUM2) = 17 Or gintKihon.iNM(NUM1, NUM2) = 57)
                                            NUM2 = NUM2 - 1
                                            If NUM2 < 1 Then
                                                NUM2 = gintHour
                                                NUM1 = NUM1 - 1
                                                If NUM1 < 1 Then
                                                    NUM1 = gintDay
                                                End If
                                            End If
                                        Loop
                                        ' Backward outer mark, paired with the forward one in the
                                        ' same pass.
                                        sTenaARI(NUM1)(NUM2).BolAR(34) = True
                                        sTenaARI(NUM1)(NUM2).RType = -1
                                    Next
                                End If
                            End If
                        Next
                    End If
                Next
                ' Sentaku records are matched when any CRLT entry from index 0 to intCRLTMAX
                ' carries the subject and any entry carries the lesson; the two need not be the
                ' same entry.
                For NUM = 1 To gintSJyugyo
                    ' The = 0 initializers reset these local flags for each record; a Dim inside a
                    ' loop without an initializer would keep the previous record's value.
                    Dim Bol62 As Short = 0
                    Dim Bol63 As Short = 0
                    For CNT = 0 To Sentaku(NUM).intCRLTMAX
                        If Sentaku(NUM).CRLT(CNT).intC = BSUBJ Then Bol62 = 1
                        If Sentaku(NUM).CRLT(CNT).intL = BLESN Then Bol63 = 1
                    Next CNT

                    ' No TenaLEVEL check is made here, so every placed entry of a matching Sentaku
                    ' record is walked.
                    If Sentaku(NUM).numMAX >= 1 And Bol62 = 1 And Bol63 = 1 Then
                        For CNT = 1 To Sentaku(NUM).numMAX
                            '他担当授業&&他クラス
                            NUM3 = Sentaku(NUM).WK_Dnum(CNT)
                            NUM4 = Sentaku(NUM).WK_Hnum(CNT)
                            If NUM3 > 0 And NUM4 > 0 Then
                                BDAY = NUM3
                                NUM1 = BDAY
                                BHOUR = NUM4
                                NUM2 = BHOUR
                                ' OBI here may already have been raised to 1 by the JUGYO pass
                                ' above.
                                If OBI > 1 Then
                                    For C300 = 1 To OBI - 1
                                        '科目はずれ２実包
                                        NUM2 = NUM2 - 1
                                        If NUM2 < 1 Then
                                            NUM2 = gintHour
                                            NUM1 = NUM1 - 1
                                            If NUM1 < 1 Then
                                                NUM1 = gintDay
                                            End If
                                        End If
                                        Do While (gintKihon.iNM(NUM1, NUM2) = 0 Or gintKihon.iNM(NUM1, NUM2) = 17 Or gintKihon.iNM(NUM1, NUM2) = 57)
                                            NUM2 = NUM2 - 1
                                            If NUM2 < 1 Then
                                                NUM2 = gintHour
                                                NUM1 = NUM1 - 1
                                                If NUM1 < 1 Then
                                                    NUM1 = gintDay
                                                End If
                                            End If
                                        Loop
                                        '科目はずれ１針包
                                        BHOUR = BHOUR + 1
                                        If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                        Do While (gintKihon.iNM(BDAY, BHOUR) = 0 Or gintKihon.iNM(BDAY, BHOUR) = 17 Or gintKihon.iNM(BDAY, BHOUR) = 57)
                                            BHOUR = BHOUR + 1
                                            If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                        Loop
                                    Next
                                End If
                                ' The mark is placed the same way as in the JUGYO pass above.
                                sTenaARI(BDAY)(BHOUR).Bol62 = True
                                sTenaARI(BDAY)(BHOUR).RType = -1
                                ' Same full count as the JUGYO pass; no HIWA reduction.
                                For C300 = 1 To gintOBIFLG + OBI - 1
                                    BHOUR = BHOUR + 1
                                    If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                    Do While (gintKihon.iNM(BDAY, BHOUR) = 0 Or gintKihon.iNM(BDAY, BHOUR) = 17 Or gintKihon.iNM(BDAY, BHOUR) = 57)
                                        BHOUR = BHOUR + 1
                                        If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                    Loop
                                    sTenaARI(BDAY)(BHOUR).BolAR(34) = True
                                    sTenaARI(BDAY)(BHOUR).RType = -1
                                    '科目はずれ２表包
                                    NUM2 = NUM2 - 1
                                    If NUM2 < 1 Then
                                        NUM2 = gintHour
                                        NUM1 = NUM1 - 1
                                        If NUM1 < 1 Then
                                            NUM1 = gintDay
                                        End If
                                    End If
                                    Do While (gintKihon.iNM(NUM1, NUM2) = 0 Or gintKihon.iNM(NUM1, NUM2) = 17 Or gintKihon.iNM(NUM1, NUM2) = 57)
                                        NUM2 = NUM2 - 1
                                        If NUM2 < 1 Then
                                            NUM2 = gintHour
                                            NUM1 = NUM1 - 1
                                            If NUM1 < 1 Then
                                                NUM1 = gintDay
                                            End If
                                        End If
                                    Loop
                                    ' Backward outer mark for the matching Sentaku entry.
                                    sTenaARI(NUM1)(NUM2).BolAR(34) = True
                                    sTenaARI(NUM1)(NUM2).RType = -1
                                Next
                            End If
                        Next
                    End If
                Next
            Else
                ' A Sentaku proposal can carry several lessons, so the whole JUGYO and Sentaku
                ' scan runs once for each of its CRLT entries.
                Dim SNUM As Integer
                Dim NUM As Integer
                Dim NUM01 As Integer
                Dim NUM03 As Integer
                Dim NUM04 As Integer

                '選択授業
                SNUM = TenaTEIAN.intNum
                NUM01 = TenaTEIAN.intJnum
                OBI = TenaTEIAN.intLEN
                ' Entries 1 to intCRLTMAX are used, each giving its own BLESN and BSUBJ. A slot
                ' matched under two entries is walked twice, but the writes only set True and -1,
                ' so the result is unchanged.
                For NUM04 = 1 To Sentaku(SNUM).intCRLTMAX
                    BLESN = Sentaku(SNUM).CRLT(NUM04).intL
                    BSUBJ = Sentaku(SNUM).CRLT(NUM04).intC
                    For NUM = 1 To gintJyugyo
                        ' A JUGYO record matches on CRLT(0) only, as in the intSJ 1 branch.
                        If JUGYO(NUM).numMAX >= 1 And BLESN = JUGYO(NUM).CRLT(0).intL And BSUBJ = JUGYO(NUM).CRLT(0).intC Then
                            For NUM03 = 1 To JUGYO(NUM).numMAX
                                '他担当授業&&他クラス
                                NUM3 = JUGYO(NUM).WK_Dnum(NUM03)
                                NUM4 = JUGYO(NUM).WK_Hnum(NUM03)
                                ' Every placed entry of a matching JUGYO record is walked; there
                                ' is no exclusion because the proposal is a Sentaku record.
                                If NUM3 > 0 And NUM4 > 0 Then
                                    BDAY = NUM3
                                    NUM1 = BDAY
                                    BHOUR = NUM4
                                    NUM2 = BHOUR
                                    ' OBI is not clamped in this branch; with OBI 1 or less the
                                    ' pre-walk is skipped and Bol62 lands on the placed slot.
                                    If OBI > 1 Then
                                        For C300 = 1 To OBI - 1
                                            '科目はずれ２実包
                                            NUM2 = NUM2 - 1
                                            If NUM2 < 1 Then
                                                NUM2 = gintHour
                                                NUM1 = NUM1 - 1
                                                If NUM1 < 1 Then
                                                    NUM1 = gintDay
                                                End If
                                            End If
                                            Do While (gintKihon.iNM(NUM1, NUM2) = 0 Or gintKihon.iNM(NUM1, NUM2) = 17 Or gintKihon.iNM(NUM1, NUM2) = 57)
                                                NUM2 = NUM2 - 1
                                                If NUM2 < 1 Then
                                                    NUM2 = gintHour
                                                    NUM1 = NUM1 - 1
                                                    If NUM1 < 1 Then
                                                        NUM1 = gintDay
                                                    End If
                                                End If
                                            Loop
                                            '科目はずれ１針包
                                            BHOUR = BHOUR + 1
                                            If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                            Do While (gintKihon.iNM(BDAY, BHOUR) = 0 Or gintKihon.iNM(BDAY, BHOUR) = 17 Or gintKihon.iNM(BDAY, BHOUR) = 57)
                                                BHOUR = BHOUR + 1
                                                If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                            Loop
                                        Next
                                    End If
                                    '針包保護
                                    sTenaARI(BDAY)(BHOUR).Bol62 = True
                                    sTenaARI(BDAY)(BHOUR).RType = -1
                                    ' With OBI 0 and gintOBIFLG 1 the count is 0, so only the
                                    ' Bol62 cell is marked.
                                    For C300 = 1 To gintOBIFLG + OBI - 1 '２個目包保護
                                        '科目はずれ１表包
                                        BHOUR = BHOUR + 1
                                        If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                        Do While (gintKihon.iNM(BDAY, BHOUR) = 0 Or gintKihon.iNM(BDAY, BHOUR) = 17 Or gintKihon.iNM(BDAY, BHOUR) = 57)
                                            BHOUR = BHOUR + 1
                                            If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                        Loop
                                        sTenaARI(BDAY)(BHOUR).BolAR(34) = True
                                        sTenaARI(BDAY)(BHOUR).RType = -1
                                        '科目はずれ２表包
                                        NUM2 = NUM2 - 1
                                        If NUM2 < 1 Then
                                            NUM2 = gintHour
                                            NUM1 = NUM1 - 1
                                            If NUM1 < 1 Then
                                                NUM1 = gintDay
                                            End If
                                        End If
                                        Do While (gintKihon.iNM(NUM1, NUM2) = 0 Or gintKihon.iNM(NUM1, NUM2) = 17 Or gintKihon.iNM(NUM1, NUM2) = 57)
                                            NUM2 = NUM2 - 1
                                            If NUM2 < 1 Then
                                                NUM2 = gintHour
                                                NUM1 = NUM1 - 1
                                                If NUM1 < 1 Then
                                                    NUM1 = gintDay
                                                End If
                                            End If
                                        Loop
                                        ' Backward outer mark for the matching JUGYO entry.
                                        sTenaARI(NUM1)(NUM2).BolAR(34) = True
                                        sTenaARI(NUM1)(NUM2).RType = -1
                                    Next
                                End If
                            Next
                        End If
                    Next
                    ' The Sentaku scan is nested inside the CRLT loop, so it repeats for every
                    ' lesson of the proposal.
                    For NUM = 1 To gintSJyugyo
                        Dim Bol62 As Short = 0
                        Dim Bol63 As Short = 0
                        For CNT = 0 To Sentaku(NUM).intCRLTMAX
                            If Sentaku(NUM).CRLT(CNT).intC = BSUBJ Then Bol62 = 1
                            If Sentaku(NUM).CRLT(CNT).intL = BLESN Then Bol63 = 1
                        Next CNT

                        ' Sentaku(SNUM) itself always matches here, because its own CRLT list
                        ' holds BLESN and BSUBJ.
                        If Sentaku(NUM).numMAX >= 1 And Bol62 = 1 And Bol63 = 1 Then
                            For CNT = 1 To Sentaku(NUM).numMAX
                                '他担当授業&&他クラス
                                NUM3 = Sentaku(NUM).WK_Dnum(CNT)
                                NUM4 = Sentaku(NUM).WK_Hnum(CNT)

                                If NUM3 > 0 And NUM4 > 0 Then
                                    ' With TenaLEVEL 1 only entry intJnum of Sentaku(SNUM) is
                                    ' passed over; the same entry number in any other matching
                                    ' record is still walked.
                                    If Not (TenaLEVEL = 1 AndAlso NUM = TenaTEIAN.intNum) OrElse CNT <> TenaTEIAN.intJnum Then
                                        BDAY = NUM3
                                        NUM1 = BDAY
                                        BHOUR = NUM4
                                        NUM2 = BHOUR
                                        If OBI > 1 Then
                                            For C300 = 1 To OBI - 1
                                                '科目はずれ２実包
                                                NUM2 = NUM2 - 1
                                                If NUM2 < 1 Then
                                                    NUM2 = gintHour
                                                    NUM1 = NUM1 - 1
                                                    If NUM1 < 1 Then
                                                        NUM1 = gintDay
                                                    End If
                                                End If
                                                Do While (gintKihon.iNM(NUM1, NUM2) = 0 Or gintKihon.iNM(NUM1, NUM2) = 17 Or gintKihon.iNM(NUM1, NUM2) = 57)
                                                    NUM2 = NUM2 - 1
                                                    If NUM2 < 1 Then
                                                        NUM2 = gintHour
                                                        NUM1 = NUM1 - 1
                                                        If NUM1 < 1 Then
                                                            NUM1 = gintDay
                                                        End If
                                                    End If
                                                Loop
                                                '科目はずれ１針包
                                                BHOUR = BHOUR + 1
                                                If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                                Do While (gintKihon.iNM(BDAY, BHOUR) = 0 Or gintKihon.iNM(BDAY, BHOUR) = 17 Or gintKihon.iNM(BDAY, BHOUR) = 57)
                                                    BHOUR = BHOUR + 1
                                                    If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                                Loop
                                            Next
                                        End If
                                        '針包保護Gold2004.02.29　%OBI下から上へ
                                        sTenaARI(BDAY)(BHOUR).Bol62 = True
                                        ' RType -1 is set on every marked cell, whether it gets
                                        ' Bol62 or BolAR(34).
                                        sTenaARI(BDAY)(BHOUR).RType = -1
                                        ' Full count gintOBIFLG + OBI - 1, as for every guard in
                                        ' the gintNIDOBI <= 0 branch.
                                        For C300 = 1 To gintOBIFLG + OBI - 1 '２個目包保護
                                            '科目はずれ１表包
                                            BHOUR = BHOUR + 1
                                            If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                            Do While (gintKihon.iNM(BDAY, BHOUR) = 0 Or gintKihon.iNM(BDAY, BHOUR) = 17 Or gintKihon.iNM(BDAY, BHOUR) = 57)
                                                BHOUR = BHOUR + 1
                                                If BHOUR > gintHour Then BHOUR = 1 : BDAY = BDAY + 1 : If BDAY > gintDay Then BDAY = 1
                                            Loop
                                            sTenaARI(BDAY)(BHOUR).BolAR(34) = True
                                            sTenaARI(BDAY)(BHOUR).RType = -1
                                            '科目はずれ２表包
                                            NUM2 = NUM2 - 1
                                            If NUM2 < 1 Then
                                                NUM2 = gintHour
                                                NUM1 = NUM1 - 1
                                                If NUM1 < 1 Then
                                                    NUM1 = gintDay
                                                End If
                                            End If
                                            Do While (gintKihon.iNM(NUM1, NUM2) = 0 Or gintKihon.iNM(NUM1, NUM2) = 17 Or gintKihon.iNM(NUM1, NUM2) = 57)
                                                NUM2 = NUM2 - 1
                                                If NUM2 < 1 Then
                                                    NUM2 = gintHour
                                                    NUM1 = NUM1 - 1
                                                    If NUM1 < 1 Then
                                                        NUM1 = gintDay
                                                    End If
                                                End If
                                            Loop
                                            ' Last backward mark of the pass; the next pass steps
                                            ' both cursors one counted cell further out.
                                            sTenaARI(NUM1)(NUM2).BolAR(34) = True
                                            sTenaARI(NUM1)(NUM2).RType = -1
                                        Next
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next
            End If
        End If

        ' 0 is the only value returned; the routine's effect is entirely in sTenaARI.
        Return 0
    End Function

    Friend Sub DicTopSenTRY()
    End Sub

    ''' <summary>
    ''' Empties both dictionaries; they are independent of each other, so the order of the two calls
    ''' has no effect.
    ''' </summary>
    Friend Sub StackClear()
        SenDoSTK.Clear()
        JyuDoSTK.Clear()
    End Sub
End Module
