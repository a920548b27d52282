' Reads one comma-delimited timetable file with the VB Input statement and merges its contents
' into the program's global tables. The file is read in a fixed order: a header of counts, 20
' option pairs, 12 day-order values, class records, then sections that start at the labels LDATA:,
' TDATA:, SDATA: and KDATA:. Each character of sReadFLG chooses whether a section is merged or
' only read past, so the file position stays correct either way. New records are appended after
' the entries already loaded, and the numbers they carry are shifted by the counts captured at the
' start. KDATA rows then build lessons and electives and index each placement by class, room,
' lesson and teacher.
Option Strict Off
Option Explicit On
Partial Module fileinout
    ''' <summary>
    ''' Returns 0 when the load completes and Err.Number when a read fails. sReadFLG is checked by
    ''' position (1=H, 2=C, 3=L, 4=T, 5=S, 6=J), so a skipped part must keep its place, as in "H CLT
    ''' ". Only the exact value "HCLTSJ" stamps the saved date and time and applies the per-record
    ''' option strings.
    ''' </summary>
    Public Function subGetiddFILE(ByVal file As String, ByVal sReadFLG As String) As Integer
        'file    : 読み込むﾌｧｲﾙ名
        'sReadFLG: 読み込み対象 (HCLTSJ)
        '           H(曜日・時限)
        '           C(ｸﾗｽ・教室)
        '           L(科目)
        '           T(講師)
        '           S(選択講座)
        '           J(授業)
        Dim i, j, k, n, p, st, ed, iCR, iLine As Integer
        ' Scratch values: they hold the header fields and also absorb fields that are read only to
        ' move past them.
        Dim iWk1, iWk2, iWk3, iWk4, iWk5, iWk6 As Integer
        Dim iChk1, iChk2, iHourMAX, iDayMAX, iChk6 As Integer
        Dim ReadH, ReadC, ReadL, ReadT, ReadD, ReadS, ReadJ As Integer
        ' CRLTMAX comes from the header and must be above 0 for KDATA rows to be read; PPnum and
        ' PPnum2 belong to each KDATA row.
        Dim CRLTMAX, NUMMAX, JNum, PPnum, PPnum2 As Integer
        Dim strDATA, strDATA2, strDATA2a As String
        Dim strT1 As String
        Dim intVerD(2, 20) As Integer
        ' Slots 1 to 12 are filled from the file; slots 0, 13 and 14 are never read and stay 0.
        Dim intVerH(16) As Integer
        ' Keyed by the merged Sentaku index, this holds the slot width read for each elective in
        ' this call. It is local, so electives loaded by an earlier call read as 0 here. The 1000
        ' bound limits the merged index.
        Dim intVerINC(1000) As Integer
        Dim iHRSGN, iNHIGH, iNCLASS, iNLESSON, iLTEACHGR, iNTEACH As Integer
        ' The *0 values remember the previous KDATA row, and g01 holds its PPnum; they decide
        ' whether a row extends the current entry.
        Dim iHRSGN0, iNHIGH0, iNCLASS0, PP0, iNLESSON0, iLTEACHGR0, g01 As Integer
        Dim KG, JG, KGNB As Integer
        Dim D0, H0, J0, K0, D1, H1 As Integer
        Dim RIN1, RIN2, LIN1, TIN1 As Integer
        Dim L1, L2, L3, L4 As Integer

        ' These counts are taken before anything is appended. Numbers in the file start at 1, so
        ' file class 1 becomes Class_DMAX + 1; for example, with 5 classes already loaded it
        ' becomes class 6.
        Dim Class_DMAX As Integer
        Dim Room_HMAX As Integer
        Dim Lesson_LMAX As Integer
        Dim Teach_DMAX As Integer
        Dim Sentaku_SMAX As Integer

        ' 0 on success; a damaged file returns the error number (see ERR_subGetiddFILE).
        subGetiddFILE = 0
        ' The file is opened before On Error is set, so a missing or locked file raises to the
        ' caller instead of returning an error number.
        ReadH = FreeFile()
        FileOpen(ReadH, file, OpenMode.Input)
        If sReadFLG = "HCLTSJ" Then
            ' Only a full load copies the file's timestamp into gSavedDate and gSavedTime, going
            ' through a formatted string and CDate.
            gSavedDate = CDate(String.Format("{0:yyyy/MM/dd}", FileDateTime(file)))
            gSavedTime = CDate(String.Format("{0:hh:mm:ss}", FileDateTime(file)))
        End If
        Class_DMAX = gintClass    '8/31
        Room_HMAX = gintRoom
        Lesson_LMAX = gintLesson
        Teach_DMAX = gintTeach
        Sentaku_SMAX = gintSJyugyo

        ' From here on, any runtime error jumps to the handler, which closes the handle and
        ' returns the error number.
        On Error GoTo ERR_subGetiddFILE

        ' Header order: six numbers, a label, the counts for classes, lessons, teachers, an unused
        ' D count, electives and lessons, then JNum.
        Input(ReadH, iWk1)
        Input(ReadH, iWk2)
        Input(ReadH, iWk3)
        Input(ReadH, iWk4)
        Input(ReadH, iWk5)
        Input(ReadH, iWk6)
        Input(ReadH, strT1)
        Input(ReadH, ReadC)
        Input(ReadH, ReadL)
        Input(ReadH, ReadT)
        Input(ReadH, ReadD)
        Input(ReadH, ReadS)
        Input(ReadH, ReadJ)
        Input(ReadH, JNum)

        iChk1 = iWk1 : iChk2 = iWk2
        iHourMAX = iWk3 : iDayMAX = iWk4
        CRLTMAX = iWk5 : iChk6 = iWk6
        ' The first header value must be 0, and the day and hour counts must be nonzero. Otherwise
        ' vbObjectError + 1050 is raised, and that number is what the function returns.
        If iChk1 <> 0 Or iDayMAX = 0 Or iHourMAX = 0 Then
            Err.Raise((vbObjectError + 1050))
        End If
        '
        'Hなら曜日・時限情報を読み込む
        If Mid(sReadFLG, 1, 1) = "H" Then
            ' An H load replaces the global day and period counts with the file's values.
            gintDay = iDayMAX
            gintHour = iHourMAX
            gintOPTKamMAX = 0
            ' A pair is active only when both values are positive; active pairs are marked 2 in
            ' row 0. gintOPTKamMAX ends as the highest active index, not the number of active
            ' pairs: with pairs 1 and 3 active, it becomes 3.
            For n = 1 To 20
                Input(ReadH, gintOPTKam(1, n))
                Input(ReadH, gintOPTKam(2, n))
                If gintOPTKam(1, n) > 0 And gintOPTKam(2, n) > 0 Then
                    gintOPTKam(0, n) = 2
                    gintOPTKamMAX = n
                End If
            Next n
        Else
            ' Without H, the 40 values are still read so the next Input lands on the day-order
            ' values.
            For n = 1 To 20
                Input(ReadH, iWk1) : Input(ReadH, iWk2)
            Next n
        End If
        ' The file interleaves the two halves: it stores slot 1, then slot 7, then 2, then 8, and
        ' so on up to 6 and 12.
        For n = 1 To 6
            Input(ReadH, intVerH(n))
            Input(ReadH, intVerH(n + 6))
        Next n
        '
        'STRDAY,GSTRHOURのｾｯﾄ
        If Mid(sReadFLG, 1, 1) = "H" Then
            For n = 0 To 14
                ' A negative value leaves that day name unchanged, while a value v names the day
                ' gstrYOUBI(v + 1). Slots 0, 13 and 14 hold 0, so they get gstrYOUBI(1).
                If intVerH(n) >= 0 Then
                    gstrDay(n) = gstrYOUBI(intVerH(n) + 1)
                End If
            Next
            For n = 1 To gintHour
                ' Period labels become full-width digits through the Japanese locale (&H411); for
                ' example, 3 becomes "３".
                gstrHour(n) = StrConv(CStr(n), VbStrConv.Wide, &H411)
            Next n
        End If

        ' This reads the label that comes before the class records.
        Input(ReadH, strT1)
        '
        'ｸﾗｽ名称情報の読込
        ReDim Preserve Class_Renamed(gintClass)
        If Mid(sReadFLG, 2, 1) = "C" Then
            If ReadC > 0 Then
                ' The loop runs ReadC + 1 times. The first record is a defaults record whose
                ' option string goes into gintKihon; the other ReadC records become classes st+1
                ' to ed. For example, with 5 classes and ReadC = 3, four records are read and
                ' classes 6, 7 and 8 are created.
                st = gintClass
                ed = gintClass + ReadC
                For i = st To ed
                    If i = st Then
                        Input(ReadH, strDATA) : Input(ReadH, strDATA2)
                        Input(ReadH, iWk1) : Input(ReadH, iWk2)
                        Input(ReadH, iWk3)
                        Call subiddOptSet(gintKihon, strDATA2, 0)
                    Else
                        ' Each class also creates a room. The room index advances from gintRoom on
                        ' its own, so it matches i only when the room and class counts were equal
                        ' at the start.
                        gintClass = gintClass + 1 : gintRoom = gintRoom + 1
                        ReDim Preserve Room(gintRoom)
                        ReDim Preserve Class_Renamed(gintClass)
                        ' The init routines run on the whole arrays after each resize and before
                        ' the new element is filled.
                        Call InitTbClass(Room)    '8/29
                        Call InitTbClass(Class_Renamed)
                        Input(ReadH, Class_Renamed(i).strName)
                        Input(ReadH, strDATA2a)
                        Input(ReadH, Class_Renamed(i).intNum)
                        Input(ReadH, Class_Renamed(i).intRoom)
                        Input(ReadH, Class_Renamed(i).intLEN)

                        Class_Renamed(i).strName1 = Trim(Class_Renamed(i).strName)
                        ' strName2 is the half-width form of the trimmed name.
                        Class_Renamed(i).strName2 = StrConv(Trim(Class_Renamed(i).strName1), VbStrConv.Narrow, &H411)
                        Class_Renamed(i).optMASK = 0
                        Class_Renamed(i).strZoku1 = ""
                        Class_Renamed(i).strZoku2 = ""
                        Class_Renamed(i).strZoku3 = ""
                        Class_Renamed(i).strZoku4 = ""

                        ' The room copies the class name, number, room reference and length, so
                        ' the two entries describe the same place.
                        Room(gintRoom).strName = Class_Renamed(i).strName   '教室にもｾｯﾄ
                        Room(gintRoom).intNum = Class_Renamed(i).intNum
                        Room(gintRoom).intRoom = Class_Renamed(i).intRoom   '20040528
                        Room(gintRoom).intLEN = Class_Renamed(i).intLEN
                        Room(gintRoom).strName1 = Trim(Class_Renamed(i).strName)
                        Room(gintRoom).strName2 = StrConv(Trim(Class_Renamed(i).strName1), VbStrConv.Narrow, &H411)
                        Room(gintRoom).strZoku1 = ""
                        Room(gintRoom).strZoku2 = ""
                        Room(gintRoom).strZoku3 = ""
                        Room(gintRoom).strZoku4 = ""
                        If sReadFLG = "HCLTSJ" Then
                            ' Only a full load with a non-blank option string parses per-record
                            ' options. A blank string, or any partial load, copies the defaults
                            ' from gintKihon instead.
                            If strDATA2a = "" Or strDATA2a = "                                                                                                 " Then
                                Class_Renamed(i).intSchool = GintGakkoFLG
                                Class_Renamed(i).iOPT.iNM = gintKihon.iNM.Clone
                                Room(gintRoom).intSchool = GintGakkoFLG
                                Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone
                            Else
                                Class_Renamed(i).intSchool = GintGakkoFLG
                                Call subiddOptSet(Class_Renamed(i).iOPT, strDATA2a, 0)
                                Room(gintRoom).intSchool = GintGakkoFLG
                                Call subiddOptSet(Room(gintRoom).iOPT, strDATA2a, 0)
                            End If
                        Else
                            Class_Renamed(i).intSchool = GintGakkoFLG
                            Class_Renamed(i).iOPT.iNM = gintKihon.iNM.Clone
                            Room(gintRoom).intSchool = GintGakkoFLG
                            Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone
                        End If
                    End If
                Next i
                ' The per-class and per-room index tables are resized to one past the new last
                ' index.
                ReDim Preserve InClass2020(ed + 1)
                ReDim Preserve InClass2020(ed + 1)
                ReDim Preserve InRoom2020(ed + 1)    '教室にもｾｯﾄ
                ReDim Preserve InRoom2020(ed + 1)   '教室にもｾｯﾄ
            End If
        Else
            If ReadC > 0 Then
                ' Skipped classes are still read: the defaults record plus ReadC records, five
                ' fields each.
                For i = 0 To ReadC
                    Input(ReadH, strDATA) : Input(ReadH, strDATA2)
                    Input(ReadH, iWk1) : Input(ReadH, iWk2)
                    Input(ReadH, iWk3)
                Next i
            End If
        End If

        Input(ReadH, strT1)
        ' This scans forward to the LDATA: label. If the file ends first, the next Input fails and
        ' the handler returns the error.
        Do Until strT1 = "LDATA:" Or EOF(ReadH) = True
            Input(ReadH, strT1)
        Loop

        '科目関連
        If Mid(sReadFLG, 3, 1) = "L" Then
            If ReadL > 0 Then
                ' Lessons follow the class pattern: one defaults record read into scratch, then
                ' ReadL records appended after the existing lessons.
                st = gintLesson
                ed = gintLesson + ReadL
                For i = st To ed
                    If i = st Then
                        Input(ReadH, strDATA) : Input(ReadH, strDATA2)
                        Input(ReadH, iWk1) : Input(ReadH, iWk2)
                        Input(ReadH, iWk3)
                    Else
                        gintLesson = gintLesson + 1
                        ReDim Preserve Lesson(gintLesson)
                        Call InitTbLesson(Lesson)    '8/29
                        Input(ReadH, Lesson(i).strName)
                        Input(ReadH, strDATA2a)
                        Input(ReadH, Lesson(i).intNum)
                        Input(ReadH, Lesson(i).intRoom)
                        Input(ReadH, Lesson(i).intLEN)

                        ' The lesson number is shifted by the earlier lesson count, so with 10
                        ' lessons loaded, file lesson 2 is numbered 12.
                        Lesson(i).intNum = Lesson(i).intNum + Lesson_LMAX   '加算
                        Lesson(i).strName1 = Trim(Lesson(i).strName)
                        Lesson(i).strName2 = StrConv(Trim(Lesson(i).strName1), VbStrConv.Narrow, &H411)
                        Lesson(i).strZoku1 = ""
                        Lesson(i).strZoku2 = ""
                        Lesson(i).strZoku3 = ""
                        ' The room reference is shifted only when classes, and so rooms, were
                        ' merged in the same call; otherwise it is cleared to 0.
                        If Mid(sReadFLG, 2, 1) = "C" Then
                            Lesson(i).intRoom = Lesson(i).intRoom + Room_HMAX   '加算
                        Else
                            Lesson(i).intRoom = 0
                        End If
                        ' This is the same option rule as for classes: per-record options only on
                        ' a full load with a non-blank string.
                        If sReadFLG = "HCLTSJ" Then
                            If strDATA2a = "" Or strDATA2a = "                                                                                                 " Then
                                Lesson(i).intSchool = GintGakkoFLG
                                Lesson(i).iOPT.iNM = gintKihon.iNM.Clone
                            Else
                                Lesson(i).intSchool = GintGakkoFLG
                                Call subiddOptSet(Lesson(i).iOPT, strDATA2a, 0)
                            End If
                        Else
                            Lesson(i).intSchool = GintGakkoFLG
                            Lesson(i).iOPT.iNM = gintKihon.iNM.Clone
                        End If
                    End If
                Next i
                ' The per-lesson index table is sized to one past the last lesson.
                ReDim Preserve InLesson2020(ed + 1)    'inc 12/12
                ReDim Preserve InLesson2020(ed + 1)   'inc 12/12
            End If
        Else
            If ReadL > 0 Then
                ' When lessons are skipped, ReadL + 1 records are read and discarded.
                For j = 0 To ReadL
                    Input(ReadH, strDATA) : Input(ReadH, strDATA2)
                    Input(ReadH, iWk1) : Input(ReadH, iWk2)
                    Input(ReadH, iWk3)
                Next j
            End If
        End If

        '講師関連
        Input(ReadH, strT1)
        ' This scans forward to the TDATA: label; running out of file ends in the error handler.
        Do Until strT1 = "TDATA:" Or EOF(ReadH) = True
            Input(ReadH, strT1)
        Loop

        If Mid(sReadFLG, 4, 1) = "T" Then
            If ReadT > 0 Then
                ' Teachers use the same scheme: a defaults record first, then ReadT appended
                ' records whose numbers are shifted by the earlier teacher count.
                st = gintTeach
                ed = gintTeach + ReadT
                For i = st To ed
                    If i = st Then
                        Input(ReadH, strDATA) : Input(ReadH, strDATA2)
                        Input(ReadH, iWk1)
                        Input(ReadH, iWk2)
                        Input(ReadH, iWk3)
                    Else
                        gintTeach = gintTeach + 1
                        ReDim Preserve Teach(gintTeach)
                        Call InitTbTeach(Teach)  '8/29
                        Input(ReadH, Teach(i).strName)
                        Input(ReadH, strDATA2a)
                        Input(ReadH, Teach(i).intNum)
                        Input(ReadH, Teach(i).intRoom)
                        Input(ReadH, Teach(i).intLEN)
                        Teach(i).intNum = Teach(i).intNum + Teach_DMAX   '加算
                        Teach(i).strName1 = Trim(Teach(i).strName)
                        Teach(i).strName2 = StrConv(Trim(Teach(i).strName1), VbStrConv.Narrow, &H411)
                        Teach(i).strZoku1 = ""
                        Teach(i).strZoku2 = ""
                        Teach(i).strZoku3 = ""
                        Teach(i).strZoku4 = ""
                        Teach(i).strZoku5 = ""
                        Teach(i).strZoku6 = ""
                        ' The file's length value is overwritten: every loaded teacher gets intLEN
                        ' 1 and the fixed option flags below, whatever the file held.
                        Teach(i).intLEN = 1
                        Teach(i).optMAX = 0       '8/29
                        Teach(i).optMASK = 0
                        Teach(i).optRENBRK = 1
                        Teach(i).opt1JKN = 0
                        Teach(i).optRENZOK = 0
                        ' Per-record options apply only on a full load with a non-blank string;
                        ' otherwise the defaults from gintKihon are used.
                        If sReadFLG = "HCLTSJ" Then
                            If strDATA2a = "" Or strDATA2a = "                                                                                                 " Then
                                Teach(i).intSchool = GintGakkoFLG
                                Teach(i).iOPT.iNM = gintKihon.iNM.Clone
                            Else
                                Teach(i).intSchool = GintGakkoFLG
                                Call subiddOptSet(Teach(i).iOPT, strDATA2a, 0)
                            End If
                        Else
                            Teach(i).intSchool = GintGakkoFLG
                            Teach(i).iOPT.iNM = gintKihon.iNM.Clone
                        End If

                    End If
                Next i
                ' The per-teacher index table is sized to one past the last teacher.
                ReDim Preserve InTeach2020(ed + 1)
                ReDim Preserve InTeach2020(ed + 1)
            End If
        Else
            If ReadT > 0 Then
                ' When teachers are skipped, ReadT + 1 records are read and discarded.
                For j = 0 To ReadT
                    Input(ReadH, strDATA) : Input(ReadH, strDATA2)
                    Input(ReadH, iWk1) : Input(ReadH, iWk2)
                    Input(ReadH, iWk3)
                Next j
            End If
        End If

        '
        '講座関連
        Input(ReadH, strT1)
        ' This scans forward to the SDATA: label.
        Do Until strT1 = "SDATA:" Or EOF(ReadH) = True
            Input(ReadH, strT1)
        Loop

        If Mid(sReadFLG, 5, 1) = "S" Then
            If ReadS > 0 Then
                ' Unlike the other sections, electives have no defaults record. The array is grown
                ' once to ed, and gintSJyugyo is set to ed before reading, so records fill indices
                ' st to ed.
                st = gintSJyugyo
                ed = gintSJyugyo + ReadS
                ReDim Preserve Sentaku(ed)
                Call InitTbGOUDO(Sentaku)
                gintSJyugyo = ed
                For i = st To ed
                    Input(ReadH, strDATA)
                    ' If the first field read is already KDATA:, the section ended early. strT1
                    ' keeps the label so the KDATA scan does not read past it. This check applies
                    ' only when the start index equals ReadS.
                    If st = ReadS And Trim(strDATA) = "KDATA:" Then
                        strT1 = "KDATA:" : ReadS = ReadS - 1
                        Exit For
                    End If
                    Input(ReadH, strDATA2a)
                    ' Field order: name, option string, number, slot width, group count, then the
                    ' number of class/lesson/teacher triples.
                    Input(ReadH, Sentaku(i).intNum)
                    Input(ReadH, iWk3)
                    Input(ReadH, iWk4)
                    Input(ReadH, Sentaku(i).intCRLTMAX)
                    '
                    Sentaku(i).numMAX = iWk3 * iWk4
                    intVerINC(i) = iWk3
                    For p = 1 To iWk3 * iWk4
                        ' Each run of width consecutive slots shares the group number of its first
                        ' slot. For example, with width 2 and 3 groups, slots 1 to 6 get 1, 1, 3,
                        ' 3, 5, 5. With width 1, every slot is its own group. Every slot starts
                        ' with code 30.
                        If (p Mod iWk3) = 1 Or iWk3 = 1 Then
                            Sentaku(i).intNKJH(p).intJnum = p
                        Else
                            Sentaku(i).intNKJH(p).intJnum = Sentaku(i).intNKJH(p - 1).intJnum
                        End If
                        Sentaku(i).intNKJH(p).intKnum = p
                        Sentaku(i).intNKJH(p).intHOPT = 30
                    Next p
                    '
                    Sentaku(i).intNum = Sentaku(i).intNum + Sentaku_SMAX   '加算
                    If sReadFLG = "HCLTSJ" Then
                        If strDATA2a = "" Or strDATA2a = "                                                                                                 " Then
                            Sentaku(i).iOPT = gintKihon.iNM.Clone
                        Else
                            ' Defaults are set first and the file's option string is then layered
                            ' on top (per the original comment, the parent equals the normal
                            ' setting).
                            Sentaku(i).iOPT = gintKihon.iNM.Clone   '先に親＝通常の設定とする
                            Call subiddOptSetS(Sentaku(i).iOPT, strDATA2a, 0)
                        End If
                    Else
                        Sentaku(i).iOPT = gintKihon.iNM.Clone
                    End If

                    Sentaku(i).strName = strDATA
                    Sentaku(i).strName1 = Trim(Sentaku(i).strName)
                    Sentaku(i).strName2 = StrConv(Trim(Sentaku(i).strName1), VbStrConv.Narrow, &H411)
                    ' Each triple is class, lesson and teacher. Each part is shifted by the count
                    ' captured at the start for its own table.
                    If Sentaku(i).intCRLTMAX > 0 Then
                        For iCR = 1 To Sentaku(i).intCRLTMAX
                            Input(ReadH, Sentaku(i).CRLT(iCR).intC)
                            Input(ReadH, Sentaku(i).CRLT(iCR).intL)
                            Input(ReadH, Sentaku(i).CRLT(iCR).intT)
                            Sentaku(i).CRLT(iCR).intC = Sentaku(i).CRLT(iCR).intC + Class_DMAX   '加算

                            ' The room is set equal to the class index only when a room with that
                            ' index exists; otherwise intR is left unchanged.
                            If Sentaku(i).CRLT(iCR).intC <= gintRoom Then   '20040624 このif文を追加
                                Sentaku(i).CRLT(iCR).intR = Sentaku(i).CRLT(iCR).intC
                            End If
                            Sentaku(i).CRLT(iCR).intL = Sentaku(i).CRLT(iCR).intL + Lesson_LMAX   '加算
                            Sentaku(i).CRLT(iCR).intT = Sentaku(i).CRLT(iCR).intT + Teach_DMAX   '加算
                            ' The lesson must already exist at the shifted index, or the lookup
                            ' fails and the handler returns the error.
                            Sentaku(i).JName(iCR) = Trim(Lesson(Sentaku(i).CRLT(iCR).intL).strName)
                            Sentaku(i).JName1(iCR) = Trim(Lesson(Sentaku(i).CRLT(iCR).intL).strName)
                            Sentaku(i).JName2(iCR) = Trim(Lesson(Sentaku(i).CRLT(iCR).intL).strName)
                            ' This marks 32 positions: "○" for each slot up to numMAX and a
                            ' full-width space after it. With numMAX 6, that gives 6 marks and 26
                            ' spaces. The Mid statement never lengthens a string, so jFlg must
                            ' already be 32 characters long.
                            For k = 1 To 32
                                If k > Sentaku(i).numMAX Then
                                    Mid(Sentaku(i).CRLT(iCR).jFlg, k, 1) = "　"
                                Else
                                    Mid(Sentaku(i).CRLT(iCR).jFlg, k, 1) = "○"
                                End If
                            Next k
                        Next iCR
                    End If
                Next i  'Sentaku
            End If
        End If

        '授業関連
        If Mid(sReadFLG, 6, 1) = "J" Then
            ' The index tables are sized to the final counts, since classes, lessons or teachers
            ' may have been added above, before ReDimIN runs.
            ReDim Preserve InClass2020(gintClass + 1)
            ReDim Preserve InRoom2020(gintRoom + 1)
            ReDim Preserve InLesson2020(gintLesson + 1)
            ReDim Preserve InTeach2020(gintTeach + 1)
            ReDim Preserve HnClass2020(gintClass + 1)    'あとで削除するtbl⇒hlp
            ReDim Preserve HnRoom2020(gintRoom + 1)     'あとで削除するtbl⇒hlp
            ReDim Preserve InLesson2020(gintLesson + 1)
            ReDim Preserve HnTeach2020(gintTeach + 1)     'あとで削除するtbl⇒hlp
            Call ReDimIN()

            ' Previous-row tracking is reset before the rows are read; iHRSGN0 and g01 keep their
            ' starting value of 0.
            iNCLASS0 = 0
            PP0 = 0
            iNLESSON0 = 0
            iLTEACHGR0 = 0
            iNHIGH0 = 0
            ' Another line is read only when the elective section has not already consumed the
            ' KDATA: label.
            If strT1 <> "KDATA:" Then
                Input(ReadH, strT1)
            End If
            Do Until strT1 = "KDATA:" Or EOF(ReadH) = True
                Input(ReadH, strT1)
            Loop
            ' The first row after the label is read and discarded. The loop below then handles
            ' rows until the end of the file.
            If CRLTMAX > 0 Then
                Input(ReadH, iHRSGN)
                Input(ReadH, iNHIGH)
                Input(ReadH, PPnum)
                Input(ReadH, PPnum2)
                Input(ReadH, iNCLASS)
                Input(ReadH, iNLESSON)
                Input(ReadH, iLTEACHGR)
                Input(ReadH, iNTEACH)
                '
                iLine = 1

                While Not EOF(ReadH)
                    Input(ReadH, iHRSGN)  'HRSGN
                    Input(ReadH, iNHIGH)  'NHIGH
                    Input(ReadH, PPnum)   'PNUM
                    Input(ReadH, PPnum2)
                    Input(ReadH, iNCLASS)  'NCLASS
                    Input(ReadH, iNLESSON)  'NLESSON
                    Input(ReadH, iLTEACHGR)  'LTEACHGR
                    Input(ReadH, iNTEACH)  'NTEACH
                    '変則データの調整
                    If iHRSGN = 1 And iNTEACH = 0 Then iHRSGN = 0
                    If iNCLASS > gintClass Then
                        iNCLASS = 0
                    End If
                    If iNLESSON > gintLesson Then
                        iNLESSON = 0
                    End If
                    If iLTEACHGR > gintTeach Then iLTEACHGR = 0
                    ' A change of row type clears the remembered row, so a lesson never continues
                    ' across types.
                    If iHRSGN0 <> iHRSGN Then
                        iNCLASS0 = 0
                        PP0 = 0
                        iNLESSON0 = 0
                        iLTEACHGR0 = 0
                    End If
                    iHRSGN0 = iHRSGN

                    ' Types 0 and 1 are lessons kept in JUGYO; any other type is an elective
                    ' placement kept in Sentaku.
                    If iHRSGN = 0 Or iHRSGN = 1 Then
                        '除外可能条件は、使用ｸﾗｽ、Lessonが同じ場合
                        If iNCLASS0 = iNCLASS And PP0 = iNCLASS And iNLESSON0 = iNLESSON And iLTEACHGR0 = iLTEACHGR Then
                            NUMMAX = JUGYO(gintJyugyo).numMAX + 1    'Count
                            JUGYO(gintJyugyo).numMAX = NUMMAX

                            ' For code 99 rows, PPnum counts down within a linked group. A rise
                            ' over the previous PPnum starts a new group; otherwise the slot takes
                            ' the previous slot's group. For example, with PPnum 2, 1, 2, slots 1
                            ' to 3 get groups 1, 1, 3.
                            If iNHIGH = 99 And g01 < PPnum Then
                                JUGYO(gintJyugyo).intNKJH(NUMMAX).intJnum = NUMMAX
                            Else
                                If iNHIGH = 99 Then
                                    JUGYO(gintJyugyo).intNKJH(NUMMAX).intJnum = JUGYO(gintJyugyo).intNKJH(NUMMAX - 1).intJnum

                                Else
                                    JUGYO(gintJyugyo).intNKJH(NUMMAX).intJnum = NUMMAX
                                End If
                            End If
                        Else
                            ' The array is kept one element past the last lesson, and that spare
                            ' element is initialised.
                            gintJyugyo = gintJyugyo + 1
                            ReDim Preserve JUGYO(gintJyugyo + 1)
                            Call InitTbJYUGYO(JUGYO)    '8/29
                            JUGYO(gintJyugyo + 1).Initialize()    '8/29
                            JUGYO(gintJyugyo).intNum = gintJyugyo
                            NUMMAX = 1 : JUGYO(gintJyugyo).numMAX = NUMMAX

                            JUGYO(gintJyugyo).intNKJH(NUMMAX).intJnum = NUMMAX
                            JUGYO(gintJyugyo).iOPT = gintKihon.iNM.Clone
                            ' CRLT(0) stores shifted indices; the room uses the class number
                            ' shifted by the earlier room count.
                            JUGYO(gintJyugyo).CRLT(0).intC = iNCLASS + Class_DMAX
                            JUGYO(gintJyugyo).CRLT(0).intR = iNCLASS + Room_HMAX
                            JUGYO(gintJyugyo).CRLT(0).intL = iNLESSON + Lesson_LMAX
                            JUGYO(gintJyugyo).CRLT(0).intT = iLTEACHGR + Teach_DMAX
                            ' The lesson name is taken from the lesson at the shifted index, which
                            ' must exist.
                            JUGYO(gintJyugyo).strName = Lesson(iNLESSON + Lesson_LMAX).strName
                            JUGYO(gintJyugyo).strName1 = Lesson(iNLESSON + Lesson_LMAX).strName1
                            JUGYO(gintJyugyo).strName2 = Lesson(iNLESSON + Lesson_LMAX).strName2

                            iNCLASS0 = iNCLASS
                            PP0 = iNCLASS
                            iNLESSON0 = iNLESSON
                            iLTEACHGR0 = iLTEACHGR    'LTEACHGR
                        End If
                        g01 = PPnum
                        ' Slot numbers run 8 per day, so slot 11 means day 2, period 3. Slot 0
                        ' gives day 0 and period 0, because Int rounds down and Mod keeps the
                        ' sign.
                        JUGYO(gintJyugyo).intDnum(NUMMAX) = Int((iNTEACH - 1) / 8) + 1
                        JUGYO(gintJyugyo).intHnum(NUMMAX) = ((iNTEACH - 1) Mod 8) + 1

                        JUGYO(gintJyugyo).intNKJH(NUMMAX).intKnum = NUMMAX
                        ' The code is 10 (type 0) or 20 (type 1). In code 99 groups it is +1 on a
                        ' group's first slot, +3 when PPnum is 1 (the last slot), and +2
                        ' otherwise.
                        If iHRSGN = 0 Then
                            If iNHIGH = 99 Then
                                If JUGYO(gintJyugyo).intNKJH(NUMMAX).intJnum = JUGYO(gintJyugyo).intNKJH(NUMMAX).intKnum Then
                                    JUGYO(gintJyugyo).intNKJH(NUMMAX).intHOPT = 11
                                Else
                                    If PPnum = 1 Then
                                        JUGYO(gintJyugyo).intNKJH(NUMMAX).intHOPT = 13
                                    Else
                                        JUGYO(gintJyugyo).intNKJH(NUMMAX).intHOPT = 12
                                    End If
                                End If

                            Else
                                JUGYO(gintJyugyo).intNKJH(NUMMAX).intHOPT = 10
                            End If
                        Else
                            If iNHIGH = 99 Then
                                If JUGYO(gintJyugyo).intNKJH(NUMMAX).intJnum = JUGYO(gintJyugyo).intNKJH(NUMMAX).intKnum Then
                                    JUGYO(gintJyugyo).intNKJH(NUMMAX).intHOPT = 21
                                Else
                                    If PPnum = 1 Then
                                        JUGYO(gintJyugyo).intNKJH(NUMMAX).intHOPT = 23
                                    Else
                                        JUGYO(gintJyugyo).intNKJH(NUMMAX).intHOPT = 22
                                    End If
                                End If
                            Else
                                JUGYO(gintJyugyo).intNKJH(NUMMAX).intHOPT = 20
                            End If
                        End If
                        ' The day, period, lesson number, slot, group, code and the four indices
                        ' are gathered for the index tables below.
                        D1 = JUGYO(gintJyugyo).intDnum(NUMMAX)
                        H1 = JUGYO(gintJyugyo).intHnum(NUMMAX)
                        D0 = JUGYO(gintJyugyo).intNum
                        H0 = JUGYO(gintJyugyo).intNKJH(NUMMAX).intKnum
                        J0 = JUGYO(gintJyugyo).intNKJH(NUMMAX).intJnum
                        K0 = JUGYO(gintJyugyo).intNKJH(NUMMAX).intHOPT

                        RIN1 = JUGYO(gintJyugyo).CRLT(0).intC
                        RIN2 = JUGYO(gintJyugyo).CRLT(0).intR
                        LIN1 = JUGYO(gintJyugyo).CRLT(0).intL
                        TIN1 = JUGYO(gintJyugyo).CRLT(0).intT

                        ' The lesson's option grid records its code at that day and period.
                        JUGYO(gintJyugyo).iOPT(D1, H1) = K0

                        ' Each day/period cell holds at most 10 entries, counted in IntNumZero. An
                        ' 11th or later placement overwrites entry 10 and the count stays at 10.
                        L1 = InClass2020(RIN1).DDHH(D1)(H1).IntNumZero + 1
                        If L1 < 11 Then
                            InClass2020(RIN1).DDHH(D1)(H1).IntNumZero = L1
                        Else
                            InClass2020(RIN1).DDHH(D1)(H1).IntNumZero = 10
                            L1 = 10
                        End If
                        InClass2020(RIN1).DDHH(D1)(H1).IntNKJH_AR(L1).intNum = CInt(D0)
                        InClass2020(RIN1).DDHH(D1)(H1).IntNKJH_AR(L1).intKnum = CInt(H0)
                        InClass2020(RIN1).DDHH(D1)(H1).IntNKJH_AR(L1).intJnum = CInt(J0)
                        InClass2020(RIN1).DDHH(D1)(H1).IntNKJH_AR(L1).intHOPT = CInt(K0)

                        ' The same capped entry is written to the room's cell.
                        L2 = InRoom2020(RIN2).DDHH(D1)(H1).IntNumZero + 1
                        If L2 < 11 Then
                            InRoom2020(RIN2).DDHH(D1)(H1).IntNumZero = L2
                        Else
                            InRoom2020(RIN2).DDHH(D1)(H1).IntNumZero = 10
                            L2 = 10
                        End If
                        InRoom2020(RIN2).DDHH(D1)(H1).IntNKJH_AR(L2).intNum = CInt(D0)
                        InRoom2020(RIN2).DDHH(D1)(H1).IntNKJH_AR(L2).intKnum = CInt(H0)
                        InRoom2020(RIN2).DDHH(D1)(H1).IntNKJH_AR(L2).intJnum = CInt(J0)
                        InRoom2020(RIN2).DDHH(D1)(H1).IntNKJH_AR(L2).intHOPT = CInt(K0)

                        ' The same capped entry is written to the lesson's cell.
                        L3 = InLesson2020(LIN1).DDHH(D1)(H1).IntNumZero + 1
                        If L3 < 11 Then
                            InLesson2020(LIN1).DDHH(D1)(H1).IntNumZero = L3
                        Else
                            InLesson2020(LIN1).DDHH(D1)(H1).IntNumZero = 10
                            L3 = 10
                        End If
                        InLesson2020(LIN1).DDHH(D1)(H1).IntNKJH_AR(L3).intNum = CInt(D0)
                        InLesson2020(LIN1).DDHH(D1)(H1).IntNKJH_AR(L3).intKnum = CInt(H0)
                        InLesson2020(LIN1).DDHH(D1)(H1).IntNKJH_AR(L3).intJnum = CInt(J0)
                        InLesson2020(LIN1).DDHH(D1)(H1).IntNKJH_AR(L3).intHOPT = CInt(K0)

                        ' The same capped entry is written to the teacher's cell.
                        L4 = InTeach2020(TIN1).DDHH(D1)(H1).IntNumZero + 1
                        If L4 < 11 Then
                            InTeach2020(TIN1).DDHH(D1)(H1).IntNumZero = L4
                        Else
                            InTeach2020(TIN1).DDHH(D1)(H1).IntNumZero = 10
                            L4 = 10
                        End If
                        InTeach2020(TIN1).DDHH(D1)(H1).IntNKJH_AR(L4).intNum = CInt(D0)
                        InTeach2020(TIN1).DDHH(D1)(H1).IntNKJH_AR(L4).intKnum = CInt(H0)
                        InTeach2020(TIN1).DDHH(D1)(H1).IntNKJH_AR(L4).intJnum = CInt(J0)
                        InTeach2020(TIN1).DDHH(D1)(H1).IntNKJH_AR(L4).intHOPT = CInt(K0)

                    Else
                        '選択講座
                        KG = Int(iNHIGH / 100) + Sentaku_SMAX
                        JG = Int(iNHIGH0 / 100) + Sentaku_SMAX
                        KGNB = iNHIGH Mod 100
                        If KGNB > 32 Or KGNB = 0 Then KGNB = 1
                        KGNB = 1 + (KGNB - 1) * intVerINC(KG)
                        ' A repeat of the same code and PPnum on a later slot leaves the group
                        ' number unchanged.
                        If iNHIGH = iNHIGH0 And PPnum = g01 And KGNB > 1 Then
                        Else
                            If intVerINC(KG) = 1 Then
                                Sentaku(KG).intNKJH(KGNB).intJnum = KGNB
                            Else
                                ' The target slot is KGNB + width − PPnum, so with width 3 and
                                ' KGNB 4, PPnum values 3, 2, 1 hit slots 4, 5, 6. A PPnum that is
                                ' a multiple of the width starts the group.
                                If PPnum Mod intVerINC(KG) = 0 Then
                                    Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum).intJnum = KGNB
                                Else
                                    Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum).intJnum = Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum - 1).intJnum
                                End If
                            End If
                        End If
                        ' The current row becomes the remembered row; the indices below use these
                        ' values.
                        iNCLASS0 = iNCLASS
                        PP0 = iNCLASS
                        iNLESSON0 = iNLESSON
                        iLTEACHGR0 = iLTEACHGR
                        iNHIGH0 = iNHIGH
                        g01 = PPnum

                        ' Day and period come from the 8-per-day slot number, as for lessons.
                        Sentaku(KG).intDnum(KGNB + intVerINC(KG) - PPnum) = Int((iNTEACH - 1) / 8) + 1
                        Sentaku(KG).intHnum(KGNB + intVerINC(KG) - PPnum) = ((iNTEACH - 1) Mod 8) + 1

                        Sentaku(KG).intNKJH(KGNB).intKnum = KGNB
                        ' The code is 30 (type 2) or 40 (other types). With width above 1 it is +1
                        ' on the first slot, +3 on the last (PPnum 1) and +2 on middle slots;
                        ' later slots copy the previous slot's Knum.
                        If iHRSGN = 2 Then
                            If intVerINC(KG) > 1 Then
                                If intVerINC(KG) = PPnum Then
                                    Sentaku(KG).intNKJH(KGNB).intHOPT = 31
                                Else
                                    If PPnum = 1 Then
                                        Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum).intHOPT = 33
                                        Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum).intKnum = Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum - 1).intKnum
                                    Else
                                        Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum).intHOPT = 32
                                        Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum).intKnum = Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum - 1).intKnum
                                    End If
                                End If
                            Else
                                Sentaku(KG).intNKJH(KGNB).intHOPT = 30
                            End If
                        Else
                            If intVerINC(KG) > 1 Then
                                If intVerINC(KG) = PPnum Then
                                    Sentaku(KG).intNKJH(KGNB).intHOPT = 41
                                Else
                                    If PPnum = 1 Then
                                        Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum).intHOPT = 43
                                        Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum).intKnum = Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum - 1).intKnum
                                    Else
                                        Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum).intHOPT = 42
                                        Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum).intKnum = Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum - 1).intKnum
                                    End If
                                End If
                            Else
                                Sentaku(KG).intNKJH(KGNB).intHOPT = 40
                            End If
                        End If
                        ' All values are taken from the mapped slot, not from KGNB.
                        D1 = Sentaku(KG).intDnum(KGNB + intVerINC(KG) - PPnum)
                        H1 = Sentaku(KG).intHnum(KGNB + intVerINC(KG) - PPnum)
                        D0 = Sentaku(KG).intNum
                        H0 = Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum).intKnum
                        J0 = Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum).intJnum
                        K0 = Sentaku(KG).intNKJH(KGNB + intVerINC(KG) - PPnum).intHOPT

                        ' The elective's option grid records the code at that day and period.
                        Sentaku(KG).iOPT(D1, H1) = K0
                        ' The class, room, lesson and teacher indices are shifted like those of
                        ' ordinary lessons.
                        RIN1 = iNCLASS0 + Class_DMAX
                        RIN2 = iNCLASS0 + Room_HMAX   '教室にもｾｯﾄ 20040528
                        LIN1 = iNLESSON0 + Lesson_LMAX
                        TIN1 = iLTEACHGR0 + Teach_DMAX
                        ' Each of the four cells below keeps at most 10 entries, with later
                        ' placements overwriting entry 10.
                        L1 = InClass2020(RIN1).DDHH(D1)(H1).IntNumZero + 1
                        If L1 < 11 Then
                            InClass2020(RIN1).DDHH(D1)(H1).IntNumZero = L1
                        Else
                            InClass2020(RIN1).DDHH(D1)(H1).IntNumZero = 10
                            L1 = 10
                        End If
                        InClass2020(RIN1).DDHH(D1)(H1).IntNKJH_AR(L1).intNum = CInt(D0)
                        InClass2020(RIN1).DDHH(D1)(H1).IntNKJH_AR(L1).intKnum = CInt(H0)
                        InClass2020(RIN1).DDHH(D1)(H1).IntNKJH_AR(L1).intJnum = CInt(J0)
                        InClass2020(RIN1).DDHH(D1)(H1).IntNKJH_AR(L1).intHOPT = CInt(K0)

                        L2 = InRoom2020(RIN2).DDHH(D1)(H1).IntNumZero + 1
                        If L2 < 11 Then
                            InRoom2020(RIN2).DDHH(D1)(H1).IntNumZero = L2
                        Else
                            InRoom2020(RIN2).DDHH(D1)(H1).IntNumZero = 10
                            L2 = 10
                        End If
                        InRoom2020(RIN2).DDHH(D1)(H1).IntNKJH_AR(L2).intNum = CInt(D0)
                        InRoom2020(RIN2).DDHH(D1)(H1).IntNKJH_AR(L2).intKnum = CInt(H0)
                        InRoom2020(RIN2).DDHH(D1)(H1).IntNKJH_AR(L2).intJnum = CInt(J0)
                        InRoom2020(RIN2).DDHH(D1)(H1).IntNKJH_AR(L2).intHOPT = CInt(K0)

                        L3 = InLesson2020(LIN1).DDHH(D1)(H1).IntNumZero + 1
                        If L3 < 11 Then
                            InLesson2020(LIN1).DDHH(D1)(H1).IntNumZero = L3
                        Else
                            InLesson2020(LIN1).DDHH(D1)(H1).IntNumZero = 10
                            L3 = 10
                        End If
                        InLesson2020(LIN1).DDHH(D1)(H1).IntNKJH_AR(L3).intNum = CInt(D0)
                        InLesson2020(LIN1).DDHH(D1)(H1).IntNKJH_AR(L3).intKnum = CInt(H0)
                        InLesson2020(LIN1).DDHH(D1)(H1).IntNKJH_AR(L3).intJnum = CInt(J0)
                        InLesson2020(LIN1).DDHH(D1)(H1).IntNKJH_AR(L3).intHOPT = CInt(K0)

                        L4 = InTeach2020(TIN1).DDHH(D1)(H1).IntNumZero + 1
                        If L4 < 11 Then
                            InTeach2020(TIN1).DDHH(D1)(H1).IntNumZero = L4
                        Else
                            InTeach2020(TIN1).DDHH(D1)(H1).IntNumZero = 10
                            L4 = 10
                        End If
                        InTeach2020(TIN1).DDHH(D1)(H1).IntNKJH_AR(L4).intNum = CInt(D0)
                        InTeach2020(TIN1).DDHH(D1)(H1).IntNKJH_AR(L4).intKnum = CInt(H0)
                        InTeach2020(TIN1).DDHH(D1)(H1).IntNKJH_AR(L4).intJnum = CInt(J0)
                        InTeach2020(TIN1).DDHH(D1)(H1).IntNKJH_AR(L4).intHOPT = CInt(K0)

                    End If

                End While
            End If

        End If  'KDATA

        ' These follow-up routines run on every load that reaches this point, whatever sReadFLG
        ' selected.
        Call OpenVerify()
        Call AllSJ_PrepareAI()
        Call sJSSETALL(True)

        FileClose(ReadH)
        ' Leaving here keeps the error handler from running after a successful load.
        Exit Function
ERR_subGetiddFILE:
        ' A damaged file is closed and its error number returned, as funGetIdeFile2 does.
        subGetiddFILE = Err.Number
        FileClose(ReadH)
        ' The Japanese message, owned by the main window, tells the user the timetable data is
        ' damaged and could not be read.
        MessageBox.Show(mdi2020.Instance, "時間割データが壊れています。正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Function ' fileinout

End Module
