' Builds a working copy of the timetable data with its days remapped, and can write that copy
' back. sbunGM takes a day map Bflg, where Bflg(0) is the new day count and Bflg(d) is the new row
' for old day d (0 drops the day). It clones the class, room, lesson, teacher, selective and
' regular lesson records into the M-prefixed arrays, moves their day rows with sMoveDays, compacts
' each lesson's slot list, then calls MsJSSETALL to rebuild the grids and counts. sbunMGcopy
' copies the working arrays back over the global ones and then calls sJSSETALL(False), so sbunGM
' must run first.
Option Explicit On

Imports IdeaAI2026.Define2

Partial Friend Module ketugou
    Public gintOPTMAdd As Short, gintOPTMSAdd As Short, gintOPTMdbl As Short
    Public gintOPTDbl As Short, gintOPTMC As Short, gintOPTMR As Short
    Public gintOPTML As Short, gintOPTMT As Short

    Public NOKORIMsgFlg As Byte

    Private DicMerClass As Dictionary(Of Integer, Integer)
    Private DicMerRoom As Dictionary(Of Integer, Integer)
    Private DicMerLesson As Dictionary(Of Integer, Integer)
    Private DicMerTeach As Dictionary(Of Integer, Integer)

    Public gstrReport As String
    Public gstrMDataFileName As String
    Public gstrMDataPathName As String
    Public iMODE As Short

    ''' <summary>
    ''' Working copies filled by sbunGM from Class_Renamed, Lesson, Room, Teach, JUGYO and Sentaku
    ''' and copied back by sbunMGcopy; index 0 is cloned too, but MsJSSETALL processes lessons only
    ''' from index 1.
    ''' </summary>
    Public MClass() As Define.tblClass
    Public MLesson() As Define.tblLesson
    Public MRoom() As Define.tblClass
    Public MTeach() As Define.tblTeach
    Public MJUGYO() As Define2.TblAllJYUGYO
    Public MSentaku() As Define2.TblAllJYUGYO

    ''' <summary>
    ''' Upper bounds of the working arrays; every loop over them runs from 0 to the bound inclusive.
    ''' </summary>
    Public MintClass As Short
    Public MintLesson As Short
    Public MintRoom As Short
    Public MintTeach As Short
    Public MintSJyugyo As Short
    Public MintJyugyo As Short

    ''' <summary>
    ''' MintKOMA counts lesson groups and MintNOKORI counts unplaced groups; MsJSSETALL zeroes and
    ''' recounts both on each call.
    ''' </summary>
    Public MintKOMA As Integer, MintNOKORI As Integer
    Public MintNOKORISJ As Integer
    Public MmNOKORI() As AIgogo.tblNOKORI

    Public MInClass2020() As Define2.TblIN2020
    Public MInLesson2020() As Define2.TblIN2020
    Public MInRoom2020() As Define2.TblIN2020
    Public MInTeach2020() As Define2.TblIN2020

    Dim MstrGName As String
    Dim MintHiruyasumi As Short
    Dim MstrJName As String

    Public BunDayFLG(14) As Short
    Public BunGDay(14) As Short
    Public BunMDay(14) As Short

    Dim MintGakko(6) As Short
    Dim MstrDay(14) As String
    Dim MstrHour(16) As String
    Dim MintDay As Short
    Dim MintHour As Short
    ''' <summary>
    ''' Base day-by-hour grid after day remapping; MsJSSETALL clones its iNM into each lesson's iOPT
    ''' before marking that lesson's slots.
    ''' </summary>
    Dim MintKihon As TBL1416
    Dim MintOPTKamMAX As Short
    Dim MintOPTKam(3, 100) As Short
    Public gintSelDD As Short, gintSelHH As Short
    Public gintObiStart As Short
    Public gintObiFD(6) As Short
    Public gintObiFH(6) As Short
    Public gstrObiFL(6) As String
    Public gintObiGD(6) As Short
    Public gstrObiGL(6) As String
    Public gintObiDay As Short
    Public gintObiHour As Short

    ''' <summary>
    ''' Clears day rows 1 to 12 of dst from column first to 16, then copies each day row wJ of src
    ''' into row Bflg(wJ); a day with Bflg 0 is dropped. The clearing runs first, so a swap such as
    ''' Bflg(1) = 2, Bflg(2) = 1 keeps both days.
    ''' </summary>
    Private Sub sMoveDays(ByVal dst(,) As Integer, ByVal src(,) As Integer, ByVal Bflg() As Short, ByVal first As Integer)
        For wJ As Integer = 1 To 12
            For wS As Integer = first To 16
                dst(wJ, wS) = 0
            Next
        Next
        For wJ As Integer = 1 To 12
            For wS As Integer = first To 16
                ' If two old days map to the same row, the later day overwrites the earlier one.
                If Bflg(wJ) > 0 Then dst(Bflg(wJ), wS) = src(wJ, wS)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Bflg must have entries 0 to 14, and each nonzero value must be a valid day row. NokoFLG &gt;
    ''' 0 keeps unplaced slots (day 0, hour 0) in the compacted lesson lists; with 0 they are
    ''' dropped.
    ''' </summary>
    Public Sub sbunGM(ByRef Bflg() As Short, ByRef NokoFLG As Short)

        Dim wI As Short, wJ As Short
        Dim wS As Short, wSC As Short

        Call subInitTBLM()

        Call MintKihon.Initialize()

        ' Bflg(0) carries the new day count, not a row mapping.
        MintDay = Bflg(0)
        For wI = 1 To 14
            MstrDay(wI) = ""
        Next
        For wI = 1 To 14
            ' Each name moves to its new row; a dropped day (Bflg 0) is written into MstrDay(0),
            ' so its name appears in none of rows 1 to 14.
            MstrDay(Bflg(wI)) = gstrDay(wI)
        Next
        MintHour = gintHour
        For wI = 0 To 16
            MstrHour(wI) = gstrHour(wI)
        Next
        ' The base grid is moved from column 0, while each record's grid below is moved from
        ' column 1.
        sMoveDays(MintKihon.iNM, gintKihon.iNM, Bflg, 0)

        MintClass = gintClass
        MintRoom = gintRoom
        MintLesson = gintLesson
        MintTeach = gintTeach
        MintJyugyo = gintJyugyo
        MintSJyugyo = gintSJyugyo

        ' MinitWork is called only after the counts are copied and before any M array is filled.
        Call MinitWork()

        For wI = 0 To MintClass
            MClass(wI) = Class_Renamed(wI).Clones
            sMoveDays(MClass(wI).iOPT.iNM, Class_Renamed(wI).iOPT.iNM, Bflg, 1)
        Next

        For wI = 0 To MintRoom
            MRoom(wI) = Room(wI).Clones
            sMoveDays(MRoom(wI).iOPT.iNM, Room(wI).iOPT.iNM, Bflg, 1)
        Next

        For wI = 0 To MintLesson
            MLesson(wI) = Lesson(wI).Clones
            sMoveDays(MLesson(wI).iOPT.iNM, Lesson(wI).iOPT.iNM, Bflg, 1)
        Next

        For wI = 0 To MintTeach
            MTeach(wI) = Teach(wI).Clones
            sMoveDays(MTeach(wI).iOPT.iNM, Teach(wI).iOPT.iNM, Bflg, 1)
        Next

        For wI = 0 To MintSJyugyo
            MSentaku(wI) = Sentaku(wI).Clones
            sMoveDays(MSentaku(wI).iOPT, Sentaku(wI).iOPT, Bflg, 1)
            wSC = 0

            ' Compacts the slot list. Each original entry wJ is either kept at the next position
            ' wSC or dropped, and wSC never passes wJ.
            For wJ = 1 To Sentaku(wI).numMAX

                For wS = 1 To MSentaku(wI).intCRLTMAX
                    ' Column wJ of every CRLT flag string is blanked with a full-width space
                    ' before any copy. Because wSC never exceeds wJ, positions beyond the final
                    ' kept count end up blank.
                    Mid(MSentaku(wI).CRLT(wS).jFlg, wJ, 1) = "　"
                Next
                '
                If Sentaku(wI).intDnum(wJ) = 0 And Sentaku(wI).intHnum(wJ) = 0 And NokoFLG > 0 Then
                    wSC += 1
                    '
                    MSentaku(wI).intDnum(wSC) = 0
                    MSentaku(wI).intHnum(wSC) = 0

                    MSentaku(wI).intNKJH(wSC).intHOPT = Sentaku(wI).intNKJH(wJ).intHOPT
                    ' HOPT 30, 31, 40 and 41 start a new group (Jnum = its own position); any
                    ' other value joins the group of the previously kept entry. Example: kept
                    ' entries with HOPT 30, 0 and 40 get Jnum 1, 1 and 3, and Knum 1, 2 and 3.
                    Select Case Sentaku(wI).intNKJH(wJ).intHOPT
                        Case 30, 31, 40, 41
                            MSentaku(wI).intNKJH(wSC).intJnum = wSC
                        Case Else
                            MSentaku(wI).intNKJH(wSC).intJnum = MSentaku(wI).intNKJH(wSC - 1).intJnum
                    End Select
                    MSentaku(wI).intNKJH(wSC).intKnum = wSC

                    For wS = 1 To MSentaku(wI).intCRLTMAX
                        Mid(MSentaku(wI).CRLT(wS).jFlg, wSC, 1) = Mid(Sentaku(wI).CRLT(wS).jFlg, wJ, 1)
                    Next
                ElseIf Bflg(Sentaku(wI).intDnum(wJ)) > 0 Then
                    If Sentaku(wI).intDnum(wJ) <> 0 And Sentaku(wI).intHnum(wJ) <> 0 Then
                        wSC += 1
                        MSentaku(wI).intDnum(wSC) = Bflg(Sentaku(wI).intDnum(wJ))
                        MSentaku(wI).intHnum(wSC) = Sentaku(wI).intHnum(wJ)

                        MSentaku(wI).intNKJH(wSC).intHOPT = Sentaku(wI).intNKJH(wJ).intHOPT
                        Select Case Sentaku(wI).intNKJH(wJ).intHOPT
                            Case 30, 31, 40, 41
                                MSentaku(wI).intNKJH(wSC).intJnum = wSC
                            Case Else
                                MSentaku(wI).intNKJH(wSC).intJnum = MSentaku(wI).intNKJH(wSC - 1).intJnum
                        End Select
                        MSentaku(wI).intNKJH(wSC).intKnum = wSC

                        For wS = 1 To MSentaku(wI).intCRLTMAX
                            Mid(MSentaku(wI).CRLT(wS).jFlg, wSC, 1) = Mid(Sentaku(wI).CRLT(wS).jFlg, wJ, 1)
                        Next
                    End If
                End If
                ' Updated on every pass, so after the loop it equals the number of kept entries.
                MSentaku(wI).numMAX = wSC
            Next
        Next

        For wI = 0 To MintJyugyo
            MJUGYO(wI) = JUGYO(wI).Clones
            sMoveDays(MJUGYO(wI).iOPT, JUGYO(wI).iOPT, Bflg, 1)
            wSC = 0

            ' Regular lessons are compacted the same way, but only CRLT(0) carries flags, and the
            ' group starters are HOPT 10, 11, 20 and 21. Example: entries on days 3, 3 and 5 with
            ' Bflg(5) = 0 keep two entries, so numMAX becomes 2.
            For wJ = 1 To JUGYO(wI).numMAX

                Mid(MJUGYO(wI).CRLT(0).jFlg, wJ, 1) = "　"
                If JUGYO(wI).intDnum(wJ) = 0 And JUGYO(wI).intHnum(wJ) = 0 And NokoFLG > 0 Then
                    wSC += 1
                    '
                    MJUGYO(wI).intDnum(wSC) = 0
                    MJUGYO(wI).intHnum(wSC) = 0

                    MJUGYO(wI).intNKJH(wSC).intHOPT = JUGYO(wI).intNKJH(wJ).intHOPT
                    Select Case JUGYO(wI).intNKJH(wJ).intHOPT
                        Case 10, 11, 20, 21
                            MJUGYO(wI).intNKJH(wSC).intJnum = wSC
                        Case Else
                            MJUGYO(wI).intNKJH(wSC).intJnum = MJUGYO(wI).intNKJH(wSC - 1).intJnum
                    End Select
                    MJUGYO(wI).intNKJH(wSC).intKnum = wSC

                    Mid(MJUGYO(wI).CRLT(0).jFlg, wSC, 1) = Mid(JUGYO(wI).CRLT(0).jFlg, wJ, 1)
                Else
                    ' Bflg is indexed with the old day before the zero checks run. For day 0,
                    ' Bflg(0) is the day count, and the later day and hour checks then reject the
                    ' entry.
                    If Bflg(JUGYO(wI).intDnum(wJ)) > 0 And JUGYO(wI).intDnum(wJ) <> 0 And JUGYO(wI).intHnum(wJ) <> 0 Then
                        wSC += 1
                        '
                        MJUGYO(wI).intDnum(wSC) = Bflg(JUGYO(wI).intDnum(wJ))
                        MJUGYO(wI).intHnum(wSC) = JUGYO(wI).intHnum(wJ)

                        MJUGYO(wI).intNKJH(wSC).intHOPT = JUGYO(wI).intNKJH(wJ).intHOPT
                        Select Case JUGYO(wI).intNKJH(wJ).intHOPT
                            Case 10, 11, 20, 21
                                MJUGYO(wI).intNKJH(wSC).intJnum = wSC
                            Case Else
                                MJUGYO(wI).intNKJH(wSC).intJnum = MJUGYO(wI).intNKJH(wSC - 1).intJnum
                        End Select
                        MJUGYO(wI).intNKJH(wSC).intKnum = wSC

                        Mid(MJUGYO(wI).CRLT(0).jFlg, wSC, 1) = Mid(JUGYO(wI).CRLT(0).jFlg, wJ, 1)
                    End If
                End If
                MJUGYO(wI).numMAX = wSC
            Next
        Next

        Call MsJSSETALL()
        '
    End Sub

    ''' <summary>
    ''' Copies the working copy back over the global data. Records are cloned, so later edits to the
    ''' M arrays do not reach the globals.
    ''' </summary>
    Public Sub sbunMGcopy()
        Dim wI As Short

        gintDay = MintDay
        For wI = 1 To 14
            gstrDay(wI) = MstrDay(wI)
        Next
        gintHour = MintHour
        For wI = 0 To 16
            gstrHour(wI) = MstrHour(wI)
        Next
        ' Clone gives gintKihon its own array, separate from the working grid.
        gintKihon.iNM = DirectCast(MintKihon.iNM.Clone, Integer(,))
        gintClass = MintClass
        For wI = 0 To MintClass
            Class_Renamed(wI) = MClass(wI).Clones
        Next
        gintRoom = MintRoom
        For wI = 0 To MintRoom
            Room(wI) = MRoom(wI).Clones
        Next
        gintLesson = MintLesson
        For wI = 0 To MintLesson
            Lesson(wI) = MLesson(wI).Clones
        Next
        gintTeach = MintTeach
        For wI = 0 To MintTeach
            Teach(wI) = MTeach(wI).Clones
        Next
        gintSJyugyo = MintSJyugyo
        For wI = 0 To MintSJyugyo
            Sentaku(wI) = MSentaku(wI).Clones
        Next
        gintJyugyo = MintJyugyo
        For wI = 0 To MintJyugyo
            JUGYO(wI) = MJUGYO(wI).Clones
        Next
        ' Rebuilds the global grids and counts from the restored records.
        Call sJSSETALL(False)
    End Sub

    ''' <summary>
    ''' Rebuilds each working lesson's iOPT grid from the base grid and recounts MintKOMA and
    ''' MintNOKORI. It calls the group setup routines once per group, and adds to errSJUGYO for
    ''' selective lessons that are incomplete.
    ''' </summary>
    Public Sub MsJSSETALL()
        ' Any runtime error skips only the failing statement. For example, an out-of-range day
        ' index leaves that cell unmarked, and the rebuild goes on.
        On Error Resume Next

        Dim wI As Short, wJ As Short, wS As Short
        Dim myK As Short, myH As Short, myC As Short
        Dim twK As Short
        Dim wErrFG As Short

        Call MinitWork2()

        MintKOMA = 0
        MintNOKORI = 0

        If MintJyugyo > 0 Then
            For wI = 1 To MintJyugyo '
                ' Starts from a fresh copy of the base grid, so marks left by an earlier call are
                ' discarded.
                MJUGYO(wI).iOPT = DirectCast(MintKihon.iNM.Clone, Integer(,))
                ' A record with any of class, room, lesson or teacher set to 0 keeps only the base
                ' grid and adds nothing to the counts.
                If MJUGYO(wI).CRLT(0).intC <> 0 And MJUGYO(wI).CRLT(0).intR <> 0 And MJUGYO(wI).CRLT(0).intL <> 0 And MJUGYO(wI).CRLT(0).intT <> 0 Then
                    If MJUGYO(wI).numMAX > 0 Then
                        myK = 0
                        For wJ = 1 To MJUGYO(wI).numMAX
                            If MJUGYO(wI).intDnum(wJ) > 0 And MJUGYO(wI).intHnum(wJ) > 0 Then
                                ' Only placed entries are marked, and the cell holds the entry's
                                ' HOPT value.
                                MJUGYO(wI).iOPT(MJUGYO(wI).intDnum(wJ), MJUGYO(wI).intHnum(wJ)) = MJUGYO(wI).intNKJH(wJ).intHOPT
                            End If
                            ' HOPT above 19 routes the entry to MsJSetKakutei with its day and
                            ' hour; other values go to MsJSetTujyo, which also receives Knum.
                            If MJUGYO(wI).intNKJH(wJ).intHOPT > 19 Then
                                myC = MJUGYO(wI).intDnum(wJ)
                                myH = MJUGYO(wI).intHnum(wJ)
                                wS = 0
                                For twK = 1 To MJUGYO(wI).numMAX
                                    If MJUGYO(wI).intNKJH(wJ).intJnum = MJUGYO(wI).intNKJH(twK).intJnum Then
                                        wS += 1
                                    End If
                                Next
                                ' myK holds the previous entry's Jnum, so the setup runs only when
                                ' the group changes. Example: Jnum 1, 1, 3 triggers calls at
                                ' entries 1 and 3.
                                If myK <> MJUGYO(wI).intNKJH(wJ).intJnum Then
                                    Call MsJSetKakutei(wI, wJ, 0, myC, myH)
                                End If
                                myK = MJUGYO(wI).intNKJH(wJ).intJnum
                                ' A group is counted once, at its head entry, where Knum equals
                                ' Jnum.
                                If MJUGYO(wI).intNKJH(wJ).intKnum = MJUGYO(wI).intNKJH(wJ).intJnum Then
                                    MintKOMA += 1
                                End If
                            Else
                                If myK <> MJUGYO(wI).intNKJH(wJ).intJnum Then
                                    Call MsJSetTujyo(wI, wJ, 0, MJUGYO(wI).intDnum(wJ), MJUGYO(wI).intHnum(wJ), MJUGYO(wI).intNKJH(wJ).intKnum)
                                End If
                                myK = MJUGYO(wI).intNKJH(wJ).intJnum
                                If MJUGYO(wI).intNKJH(wJ).intKnum = MJUGYO(wI).intNKJH(wJ).intJnum Then
                                    MintKOMA += 1
                                    ' Unplaced groups are counted in MintNOKORI only in this
                                    ' branch, not for HOPT above 19.
                                    If MJUGYO(wI).intDnum(wJ) = 0 And MJUGYO(wI).intHnum(wJ) = 0 Then
                                        MintNOKORI += 1
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        End If

        If MintSJyugyo > 0 Then
            For wI = 1 To MintSJyugyo
                MSentaku(wI).iOPT = DirectCast(MintKihon.iNM.Clone, Integer(,))
                If MSentaku(wI).intCRLTMAX > 0 Then
                    wErrFG = 0
                    ' Each CRLT row with a zero class, room, lesson or teacher adds one to
                    ' errSJUGYO, and a single such row skips the whole record.
                    For wJ = 1 To MSentaku(wI).intCRLTMAX
                        If MSentaku(wI).CRLT(wJ).intC = 0 Or MSentaku(wI).CRLT(wJ).intR = 0 Or MSentaku(wI).CRLT(wJ).intL = 0 Or MSentaku(wI).CRLT(wJ).intT = 0 Then
                            errSJUGYO += 1
                            wErrFG = 1
                        End If
                    Next
                    If wErrFG = 0 Then
                        ' A complete selective lesson with no slots also counts as one error.
                        If MSentaku(wI).numMAX = 0 Then
                            errSJUGYO += 1
                        Else
                            myK = 0
                            For wJ = 1 To MSentaku(wI).numMAX
                                If MSentaku(wI).intDnum(wJ) > 0 And MSentaku(wI).intHnum(wJ) > 0 Then
                                    MSentaku(wI).iOPT(MSentaku(wI).intDnum(wJ), MSentaku(wI).intHnum(wJ)) = MSentaku(wI).intNKJH(wJ).intHOPT
                                End If
                                ' Selective lessons use 39 as the threshold, and route to
                                ' MsJSetKakutei2 or MsJSetTujyo2 instead.
                                If MSentaku(wI).intNKJH(wJ).intHOPT > 39 Then
                                    myC = MSentaku(wI).intDnum(wJ)
                                    myH = MSentaku(wI).intHnum(wJ)
                                    wS = 0
                                    For twK = 1 To MSentaku(wI).numMAX
                                        If MSentaku(wI).intNKJH(wJ).intJnum = MSentaku(wI).intNKJH(twK).intJnum Then
                                            wS += 1
                                        End If
                                    Next
                                    If myK <> MSentaku(wI).intNKJH(wJ).intJnum Then
                                        Call MsJSetKakutei2(wI, wJ, 0, myC, myH)
                                    End If
                                    myK = MSentaku(wI).intNKJH(wJ).intJnum
                                    If MSentaku(wI).intNKJH(wJ).intKnum = MSentaku(wI).intNKJH(wJ).intJnum Then
                                        MintKOMA += 1
                                    End If
                                Else
                                    If myK <> MSentaku(wI).intNKJH(wJ).intJnum Then
                                        Call MsJSetTujyo2(wI, wJ, 0, MSentaku(wI).intDnum(wJ), MSentaku(wI).intHnum(wJ))
                                    End If
                                    myK = MSentaku(wI).intNKJH(wJ).intJnum
                                    If MSentaku(wI).intNKJH(wJ).intKnum = MSentaku(wI).intNKJH(wJ).intJnum Then
                                        MintKOMA += 1
                                        If MSentaku(wI).intDnum(wJ) = 0 And MSentaku(wI).intHnum(wJ) = 0 Then
                                            MintNOKORI += 1
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            Next
        End If

        ' Lets the UI process pending messages after the rebuild.
        Application.DoEvents()

    End Sub
End Module
