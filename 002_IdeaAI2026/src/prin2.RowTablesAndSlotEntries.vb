' Builds per-entry row tables and resolves a single day/hour slot to one lesson's C/R/L/T values,
' using the shared JUGYO and Sentaku schedules. The two Count routines read a list whose index 0
' holds the count. For each entry they find the most lessons that entry has in any one slot, then
' write that many rows into the module-level WKPrnTable (and WKPrnTableT), numbered 1 to that
' maximum in iCNT. The four CRLT routines take one such row plus a day and hour. They walk JUGYO
' first and then Sentaku in the same order the Count routines use, and copy the iCNT-th match into
' CRLTS. Rows made by a Count routine can therefore be passed straight to the CRLT routine that
' matches on the same field.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module prin2

    ''' <summary>
    ''' Rebuilds WKPrnTable from wkPTable, matching schedule entries on intR. The parameter itself
    ''' is only read.
    ''' </summary>
    Public Sub sPROMJCount(ByRef wkPTable() As tprnTBL)
        Dim k As Integer '21r March 06,2008
        Dim i As Integer
        Dim j As Integer
        Dim d, r, R1 As Integer
        Dim s As Integer
        Dim Cnt1, Cnt2 As Integer
        Dim MaxCnt, Sw As Integer
        '21r March 06,2008

        ReDim WKPrnTable(1)

        ' WKPrnTable is reset before the empty check, so an empty or zero-count input still leaves
        ' a table whose count is 0.
        WKPrnTable(0).iNum = 0
        Sw = 0
        If wkPTable(0).iNum > 0 Then
        Else
            Exit Sub
        End If

        ' Entries start at index 1 because index 0 holds the count.
        For s = 1 To wkPTable(0).iNum
            r = wkPTable(s).iNum
            Cnt1 = 0 : MaxCnt = 0
            ' Cnt1 counts the lessons in one day/hour slot and MaxCnt keeps the highest count over
            ' all slots. Each entry therefore gets as many rows as its busiest slot needs.
            For d = 1 To gintDay
                For i = 1 To gintHour
                    For R1 = 1 To gintJyugyo
                        ' A JUGYO entry is matched through CRLT(0) only. Each slot index k that
                        ' lands on this day and hour adds one, so an entry listed twice in the
                        ' same slot counts twice.
                        If JUGYO(R1).CRLT(0).intR = r Then
                            For k = 1 To JUGYO(R1).numMAX
                                If d = JUGYO(R1).intDnum(k) And i = JUGYO(R1).intHnum(k) Then
                                    Cnt1 = Cnt1 + 1
                                End If
                            Next k
                        End If
                    Next R1
                    For R1 = 1 To gintSJyugyo
                        ' Cnt2 holds the slot index (1-based) within this Sentaku group where a
                        ' matching member is marked. It is 0 when no member matches.
                        Cnt2 = 0
                        For k = 1 To Sentaku(R1).intCRLTMAX
                            If Sentaku(R1).CRLT(k).intR = r Then
                                For j = 1 To Sentaku(R1).numMAX
                                    ' The character at position j of jFlg belongs to slot j. The
                                    ' member is counted for that slot only when it holds "○".
                                    If d = Sentaku(R1).intDnum(j) And i = Sentaku(R1).intHnum(j) And Mid(Sentaku(R1).CRLT(k).jFlg, j, 1) = "○" Then '26,09,2007
                                        Cnt2 = j
                                        Exit For
                                    End If
                                Next j
                            End If
                            ' The first matching member settles the slot. Later members are not
                            ' searched.
                            If Cnt2 > 0 Then
                                Exit For
                            End If
                        Next k
                        ' Once the group is found in this slot, every member marked "○" at that
                        ' slot is counted, not only the ones with a matching intR. For example, a
                        ' group with four members, three marked at slot Cnt2, adds 3.
                        If Cnt2 > 0 Then
                            For k = 1 To Sentaku(R1).intCRLTMAX
                                If Mid(Sentaku(R1).CRLT(k).jFlg, Cnt2, 1) = "○" Then
                                    Cnt1 = Cnt1 + 1
                                End If
                            Next k
                        End If
                    Next R1
                    If Cnt1 > MaxCnt Then
                        MaxCnt = Cnt1
                    End If
                    Cnt1 = 0
                Next i
            Next d
            ' Example: an entry with iNum 5 whose busiest slot holds 3 lessons gives rows (5,1),
            ' (5,2) and (5,3) as iNum and iCNT.
            If MaxCnt > 0 Then
                For j = 1 To MaxCnt
                    Sw = Sw + 1
                    ' Growing by one row at a time always keeps one spare element past the last
                    ' row written.
                    ReDim Preserve WKPrnTable(Sw + 1)
                    WKPrnTable(Sw).iNum = r
                    WKPrnTable(Sw).iCNT = j
                Next j
            Else
                ' An entry with no lessons still gets one row with iCNT 1, so it appears in the
                ' output.
                Sw = Sw + 1
                ReDim Preserve WKPrnTable(Sw + 1)
                WKPrnTable(Sw).iNum = r
                WKPrnTable(Sw).iCNT = 1
            End If
            MaxCnt = 0
        Next s
        ' Sw is the total row count over all entries. Example: entries with maxima 3 and 0 give 3
        ' + 1 = 4.
        WKPrnTable(0).iNum = Sw
    End Sub

    ''' <summary>
    ''' Same counting as sPROMJCount but matched on intT. It fills WKPrnTable and WKPrnTableT with
    ''' identical rows.
    ''' </summary>
    Public Sub sPTEAJCount(ByRef wkPTable() As tprnTBL)
        Dim k As Integer '21r March 06,2008,added
        Dim i As Integer
        Dim j As Integer
        Dim d, t, R As Integer
        Dim s As Integer
        Dim Cnt1, Cnt2 As Integer

        Dim MaxCnt, Sw As Integer
        '21r March 06,2008

        ReDim WKPrnTable(1)
        ReDim WKPrnTableT(1)

        WKPrnTable(0).iNum = 0
        ' Both tables start with count 0 before the empty check, so they stay in step even when
        ' nothing is added.
        WKPrnTableT(0).iNum = 0
        Sw = 0
        If wkPTable(0).iNum > 0 Then
        Else
            Exit Sub
        End If

        For s = 1 To wkPTable(0).iNum
            t = wkPTable(s).iNum
            Cnt1 = 0 : MaxCnt = 0
            For d = 1 To gintDay
                For i = 1 To gintHour
                    For R = 1 To gintJyugyo
                        ' The JUGYO match here uses CRLT(0).intT in place of intR. The per-slot
                        ' counting is otherwise unchanged.
                        If JUGYO(R).CRLT(0).intT = t Then
                            For k = 1 To JUGYO(R).numMAX
                                If d = JUGYO(R).intDnum(k) And i = JUGYO(R).intHnum(k) Then
                                    Cnt1 = Cnt1 + 1
                                End If
                            Next k
                        End If
                    Next R
                    For R = 1 To gintSJyugyo
                        Cnt2 = 0
                        For k = 1 To Sentaku(R).intCRLTMAX
                            ' Within a Sentaku group the match is per member on intT, and the
                            ' member must be marked "○" at the slot found.
                            If Sentaku(R).CRLT(k).intT = t Then
                                For j = 1 To Sentaku(R).numMAX
                                    If d = Sentaku(R).intDnum(j) And i = Sentaku(R).intHnum(j) And Mid(Sentaku(R).CRLT(k).jFlg, j, 1) = "○" Then '26,09,2007
                                        Cnt2 = j
                                        Exit For
                                    End If
                                Next j
                            End If
                            If Cnt2 > 0 Then
                                Exit For
                            End If
                        Next k
                        If Cnt2 > 0 Then
                            For k = 1 To Sentaku(R).intCRLTMAX
                                ' As in sPROMJCount, every member marked at the found slot counts
                                ' toward this entry's slot total.
                                If Mid(Sentaku(R).CRLT(k).jFlg, Cnt2, 1) = "○" Then
                                    Cnt1 = Cnt1 + 1
                                End If
                            Next k
                        End If
                    Next R
                    If Cnt1 > MaxCnt Then
                        MaxCnt = Cnt1
                    End If
                    Cnt1 = 0
                Next i
            Next d
            If MaxCnt > 0 Then
                ' Both tables are resized once per entry to fit all MaxCnt rows, plus one spare
                ' element, before the rows are written.
                ReDim Preserve WKPrnTable(Sw + MaxCnt + 1)
                ReDim Preserve WKPrnTableT(Sw + MaxCnt + 1)
                For j = 1 To MaxCnt
                    Sw = Sw + 1
                    WKPrnTable(Sw).iNum = t
                    WKPrnTableT(Sw).iNum = t
                    WKPrnTable(Sw).iCNT = j
                    WKPrnTableT(Sw).iCNT = j
                Next j
            Else
                ' With no lessons, a single row with iCNT 1 is written to each table.
                Sw = Sw + 1
                ReDim Preserve WKPrnTable(Sw + 1)
                ReDim Preserve WKPrnTableT(Sw + 1)
                WKPrnTable(Sw).iNum = t
                WKPrnTableT(Sw).iNum = t
                WKPrnTable(Sw).iCNT = 1
                WKPrnTableT(Sw).iCNT = 1
            End If
            MaxCnt = 0
        Next s
        WKPrnTable(0).iNum = Sw
        ' Both tables get the same count because every row was written to both.
        WKPrnTableT(0).iNum = Sw
    End Sub

    ''' <summary>
    ''' Takes one row (iNum as the intC key, iCNT as the position) and fills CRLTS with the iCNT-th
    ''' lesson at day iD, hour iH. When fewer lessons exist there, CRLTS keeps the cleared values.
    ''' </summary>
    Public Sub sPCLSJCRLT(ByVal iD As Integer, ByVal iH As Integer, ByRef wkPTable As tprnTBL, ByRef CRLTS As tblCRLTStar)
        Dim k As Integer '21r March 06,2008
        Dim c, r As Integer
        Dim s, Sw As Integer
        Dim SW1 As Integer
        '21r March 06,2008
        SW1 = 0
        ' On a non-positive iNum, CRLTS is returned exactly as the caller passed it and is not
        ' cleared.
        If wkPTable.iNum > 0 Then
        Else
            Exit Sub
        End If

        c = wkPTable.iNum
        s = 0
        ' Fields are cleared first so a missing position gives zeros and empty strings.
        CRLTS.intC = 0
        CRLTS.intR = 0
        CRLTS.intL = 0
        CRLTS.intT = 0
        CRLTS.KakuFLG = ""
        CRLTS.sName = ""

        ' s counts matches across JUGYO and then Sentaku. Keeping this order is what makes iCNT
        ' point to the same lesson each time for a given slot.
        For r = 1 To gintJyugyo
            If JUGYO(r).CRLT(0).intC = c Then
                For k = 1 To JUGYO(r).numMAX
                    If iD = JUGYO(r).intDnum(k) And iH = JUGYO(r).intHnum(k) Then
                        s = s + 1
                        ' Example: with iCNT 2 and two JUGYO matches, the second match is returned
                        ' and Sentaku is never searched.
                        If s = wkPTable.iCNT Then
                            CRLTS.intC = JUGYO(r).CRLT(0).intC
                            CRLTS.intR = JUGYO(r).CRLT(0).intR
                            CRLTS.intL = JUGYO(r).CRLT(0).intL
                            CRLTS.intT = JUGYO(r).CRLT(0).intT
                            ' The "☆" mark is set only when the print flag is 1 and this slot's
                            ' intHOPT is 20 to 23 for JUGYO entries. Otherwise KakuFLG stays
                            ' empty.
                            If gintPRNStarFLG = 1 Then '26,06,2004
                                Select Case JUGYO(r).intNKJH(k).intHOPT
                                    Case 20, 21, 22, 23
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            CRLTS.sName = Trim(JUGYO(r).strName) '30,05,2003
                            Exit Sub
                        End If
                    End If
                Next k
            End If
        Next r

        ' SW1 is reset per group. It records the slot where a member with intC = c is marked at
        ' iD/iH.
        For Sw = 1 To gintSJyugyo
            SW1 = 0
            For r = 1 To Sentaku(Sw).intCRLTMAX
                If Sentaku(Sw).CRLT(r).intC = c Then
                    For k = 1 To Sentaku(Sw).numMAX
                        If iD = Sentaku(Sw).intDnum(k) And iH = Sentaku(Sw).intHnum(k) And Mid(Sentaku(Sw).CRLT(r).jFlg, k, 1) = "○" Then '26,09,2007
                            SW1 = k
                            Exit For
                        End If
                    Next k
                End If
                If SW1 > 0 Then
                    Exit For
                End If
            Next r
            ' Every member marked at SW1 advances s, including members whose intC differs from c.
            ' Example: s is 1 after JUGYO, and the group has members 1 and 3 marked at SW1 with
            ' iCNT 3. Member 3 is returned.
            If SW1 > 0 Then
                For r = 1 To Sentaku(Sw).intCRLTMAX
                    If Mid(Sentaku(Sw).CRLT(r).jFlg, SW1, 1) = "○" Then
                        s = s + 1
                        If s = wkPTable.iCNT Then
                            CRLTS.intC = Sentaku(Sw).CRLT(r).intC
                            CRLTS.intR = Sentaku(Sw).CRLT(r).intR
                            CRLTS.intL = Sentaku(Sw).CRLT(r).intL
                            CRLTS.intT = Sentaku(Sw).CRLT(r).intT
                            If gintPRNStarFLG = 1 Then '26,06,2004
                                ' k still holds SW1 from the search loop above, which exited right
                                ' after setting it. The intHOPT read is therefore for the found
                                ' slot, and the Sentaku range is 40 to 43.
                                Select Case Sentaku(Sw).intNKJH(k).intHOPT
                                    Case 40, 41, 42, 43
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            ' Sentaku lessons take their name per member from JName, while JUGYO
                            ' uses the entry's strName.
                            CRLTS.sName = Trim(Sentaku(Sw).JName(r)) '30,05,2003
                            Exit Sub
                        End If
                    End If
                Next r
            End If
        Next Sw
    End Sub

    ''' <summary>
    ''' Same lookup as sPCLSJCRLT but keyed on intL, for JUGYO through CRLT(0) and for Sentaku
    ''' through each member.
    ''' </summary>
    Public Sub sPLSNJCRLT(ByVal iD As Integer, ByVal iH As Integer, ByRef wkPTable As tprnTBL, ByRef CRLTS As tblCRLTStar)
        Dim k As Integer '21r March 06,2008,added
        Dim l, r As Integer
        Dim s, Sw As Integer
        Dim SW1 As Integer
        '21r March 06,2008

        SW1 = 0
        If wkPTable.iNum > 0 Then
        Else
            ' A non-positive iNum leaves CRLTS untouched.
            Exit Sub
        End If

        l = wkPTable.iNum
        s = 0
        CRLTS.intC = 0
        CRLTS.intR = 0
        CRLTS.intL = 0
        CRLTS.intT = 0
        CRLTS.KakuFLG = ""
        CRLTS.sName = ""

        ' JUGYO is walked before Sentaku, with s shared across both, so iCNT numbering matches the
        ' other lookups.
        For r = 1 To gintJyugyo
            If JUGYO(r).CRLT(0).intL = l Then
                For k = 1 To JUGYO(r).numMAX
                    If iD = JUGYO(r).intDnum(k) And iH = JUGYO(r).intHnum(k) Then
                        s = s + 1
                        If s = wkPTable.iCNT Then
                            CRLTS.intC = JUGYO(r).CRLT(0).intC
                            CRLTS.intR = JUGYO(r).CRLT(0).intR
                            CRLTS.intL = JUGYO(r).CRLT(0).intL
                            CRLTS.intT = JUGYO(r).CRLT(0).intT
                            If gintPRNStarFLG = 1 Then '26,06,2004
                                Select Case JUGYO(r).intNKJH(k).intHOPT
                                    Case 20, 21, 22, 23
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            CRLTS.sName = Trim(JUGYO(r).strName) '30,05,2003
                            Exit Sub
                        End If
                    End If
                Next k
            End If
        Next r

        For Sw = 1 To gintSJyugyo
            SW1 = 0
            For r = 1 To Sentaku(Sw).intCRLTMAX
                ' A group joins the lookup only if some member with this intL is marked "○" at a
                ' slot on iD/iH.
                If Sentaku(Sw).CRLT(r).intL = l Then
                    For k = 1 To Sentaku(Sw).numMAX
                        If iD = Sentaku(Sw).intDnum(k) And iH = Sentaku(Sw).intHnum(k) And Mid(Sentaku(Sw).CRLT(r).jFlg, k, 1) = "○" Then '26,09,2007
                            SW1 = k
                            Exit For
                        End If
                    Next k
                End If
                If SW1 > 0 Then
                    Exit For
                End If
            Next r
            If SW1 > 0 Then
                For r = 1 To Sentaku(Sw).intCRLTMAX
                    If Mid(Sentaku(Sw).CRLT(r).jFlg, SW1, 1) = "○" Then
                        s = s + 1
                        If s = wkPTable.iCNT Then
                            CRLTS.intC = Sentaku(Sw).CRLT(r).intC
                            CRLTS.intR = Sentaku(Sw).CRLT(r).intR
                            CRLTS.intL = Sentaku(Sw).CRLT(r).intL
                            CRLTS.intT = Sentaku(Sw).CRLT(r).intT
                            If gintPRNStarFLG = 1 Then '26,06,2004
                                ' k equals SW1 here because the search loop exited right after
                                ' finding it, so the star check reads the found slot.
                                Select Case Sentaku(Sw).intNKJH(k).intHOPT
                                    Case 40, 41, 42, 43
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            CRLTS.sName = Trim(Sentaku(Sw).JName(r)) '30,05,2003
                            Exit Sub
                        End If
                    End If
                Next r
            End If
        Next Sw
    End Sub

    ''' <summary>
    ''' Slot lookup keyed on intR. It uses the rows sPROMJCount writes, whose iCNT runs up to the
    ''' busiest slot's count.
    ''' </summary>
    Public Sub sPROMJCRLT(ByVal iD As Integer, ByVal iH As Integer, ByRef wkPTable As tprnTBL, ByRef CRLTS As tblCRLTStar)
        Dim k As Integer '21r March 06,2008
        Dim r, r1 As Integer
        Dim s, Sw As Integer
        Dim SW1 As Integer
        '21r March 06,2008

        SW1 = 0
        If wkPTable.iNum > 0 Then
        Else
            ' A non-positive iNum returns with CRLTS unchanged.
            Exit Sub
        End If

        r = wkPTable.iNum
        s = 0
        CRLTS.intC = 0
        CRLTS.intR = 0
        CRLTS.intL = 0
        CRLTS.intT = 0
        CRLTS.KakuFLG = ""
        CRLTS.sName = ""

        For r1 = 1 To gintJyugyo
            ' JUGYO entries are matched only through CRLT(0).intR, the same test sPROMJCount uses
            ' when counting.
            If JUGYO(r1).CRLT(0).intR = r Then
                For k = 1 To JUGYO(r1).numMAX
                    If iD = JUGYO(r1).intDnum(k) And iH = JUGYO(r1).intHnum(k) Then
                        s = s + 1
                        If s = wkPTable.iCNT Then
                            CRLTS.intC = JUGYO(r1).CRLT(0).intC
                            CRLTS.intR = JUGYO(r1).CRLT(0).intR
                            CRLTS.intL = JUGYO(r1).CRLT(0).intL
                            CRLTS.intT = JUGYO(r1).CRLT(0).intT
                            If gintPRNStarFLG = 1 Then '26,06,2004
                                Select Case JUGYO(r1).intNKJH(k).intHOPT
                                    Case 20, 21, 22, 23
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            CRLTS.sName = Trim(JUGYO(r1).strName) '30,05,2003
                            Exit Sub
                        End If
                    End If
                Next k
            End If
        Next r1

        For Sw = 1 To gintSJyugyo
            SW1 = 0
            For r1 = 1 To Sentaku(Sw).intCRLTMAX
                ' The search and count below mirror sPROMJCount. The first member with this intR
                ' marked at a matching slot fixes SW1.
                If Sentaku(Sw).CRLT(r1).intR = r Then
                    For k = 1 To Sentaku(Sw).numMAX
                        If iD = Sentaku(Sw).intDnum(k) And iH = Sentaku(Sw).intHnum(k) And Mid(Sentaku(Sw).CRLT(r1).jFlg, k, 1) = "○" Then '26,09,2007
                            SW1 = k
                            Exit For
                        End If
                    Next k
                End If
                If SW1 > 0 Then
                    Exit For
                End If
            Next r1
            If SW1 > 0 Then
                For r1 = 1 To Sentaku(Sw).intCRLTMAX
                    ' In this slot a row's iCNT can exceed the matches here, because sPROMJCount
                    ' sized the rows by the busiest slot. In that case the cleared CRLTS is what
                    ' comes back.
                    If Mid(Sentaku(Sw).CRLT(r1).jFlg, SW1, 1) = "○" Then
                        s = s + 1
                        If s = wkPTable.iCNT Then
                            CRLTS.intC = Sentaku(Sw).CRLT(r1).intC
                            CRLTS.intR = Sentaku(Sw).CRLT(r1).intR
                            CRLTS.intL = Sentaku(Sw).CRLT(r1).intL
                            CRLTS.intT = Sentaku(Sw).CRLT(r1).intT
                            If gintPRNStarFLG = 1 Then '26,06,2004
                                ' This relies on k keeping the value SW1 from the search loop.
                                ' Reusing k between that loop and here would read another slot's
                                ' intHOPT.
                                Select Case Sentaku(Sw).intNKJH(k).intHOPT
                                    Case 40, 41, 42, 43
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            CRLTS.sName = Trim(Sentaku(Sw).JName(r1)) '30,05,2003
                            Exit Sub
                        End If
                    End If
                Next r1
            End If
        Next Sw
    End Sub

    ''' <summary>
    ''' Slot lookup keyed on intT. It pairs with the rows sPTEAJCount writes and counts in the same
    ''' JUGYO-then-Sentaku order.
    ''' </summary>
    Public Sub sPTEAJCRLT(ByVal iD As Integer, ByVal iH As Integer, ByRef wkPTable As tprnTBL, ByRef CRLTS As tblCRLTStar)
        Dim k As Integer '21r March 06,2008
        Dim t, r As Integer
        Dim s, Sw As Integer
        Dim SW1 As Integer
        '21r March 06,2008

        SW1 = 0
        If wkPTable.iNum > 0 Then
        Else
            ' A non-positive iNum returns with CRLTS unchanged.
            Exit Sub
        End If

        t = wkPTable.iNum
        s = 0
        CRLTS.intC = 0
        CRLTS.intR = 0
        CRLTS.intL = 0
        CRLTS.intT = 0
        CRLTS.KakuFLG = ""
        CRLTS.sName = ""

        For r = 1 To gintJyugyo
            ' JUGYO entries match on CRLT(0).intT. Each slot index at iD/iH advances s by one.
            If JUGYO(r).CRLT(0).intT = t Then
                For k = 1 To JUGYO(r).numMAX
                    If iD = JUGYO(r).intDnum(k) And iH = JUGYO(r).intHnum(k) Then
                        s = s + 1
                        If s = wkPTable.iCNT Then
                            CRLTS.intC = JUGYO(r).CRLT(0).intC
                            CRLTS.intR = JUGYO(r).CRLT(0).intR
                            CRLTS.intL = JUGYO(r).CRLT(0).intL
                            CRLTS.intT = JUGYO(r).CRLT(0).intT
                            If gintPRNStarFLG = 1 Then '26,06,2004
                                Select Case JUGYO(r).intNKJH(k).intHOPT
                                    Case 20, 21, 22, 23
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            CRLTS.sName = Trim(JUGYO(r).strName) '30,05,2003
                            Exit Sub
                        End If
                    End If
                Next k
            End If
        Next r

        For Sw = 1 To gintSJyugyo
            SW1 = 0
            For r = 1 To Sentaku(Sw).intCRLTMAX
                ' Only members whose own intT equals t can select the group's slot. Once selected,
                ' all members marked there are counted.
                If Sentaku(Sw).CRLT(r).intT = t Then
                    For k = 1 To Sentaku(Sw).numMAX
                        If iD = Sentaku(Sw).intDnum(k) And iH = Sentaku(Sw).intHnum(k) And Mid(Sentaku(Sw).CRLT(r).jFlg, k, 1) = "○" Then '26,09,2007
                            SW1 = k
                            Exit For
                        End If
                    Next k
                End If
                If SW1 > 0 Then
                    Exit For
                End If
            Next r
            If SW1 > 0 Then
                For r = 1 To Sentaku(Sw).intCRLTMAX
                    If Mid(Sentaku(Sw).CRLT(r).jFlg, SW1, 1) = "○" Then
                        s = s + 1
                        If s = wkPTable.iCNT Then
                            CRLTS.intC = Sentaku(Sw).CRLT(r).intC
                            CRLTS.intR = Sentaku(Sw).CRLT(r).intR
                            CRLTS.intL = Sentaku(Sw).CRLT(r).intL
                            CRLTS.intT = Sentaku(Sw).CRLT(r).intT
                            If gintPRNStarFLG = 1 Then '26,06,2004
                                ' k still equals SW1 here. The 40 to 43 range applies to Sentaku
                                ' slots, while JUGYO uses 20 to 23.
                                Select Case Sentaku(Sw).intNKJH(k).intHOPT
                                    Case 40, 41, 42, 43
                                        CRLTS.KakuFLG = "☆"
                                End Select
                            End If
                            ' The name comes from the returned member's JName entry, trimmed like
                            ' the JUGYO name.
                            CRLTS.sName = Trim(Sentaku(Sw).JName(r)) '30,05,2003
                            Exit Sub
                        End If
                    End If
                Next r
            End If
        Next Sw
    End Sub
End Module
