' Collects distinct class, lesson, teacher and room names into shared 1-based lists and maps each
' source record to its position in those lists. It then writes the calendar, the name lists and
' the per-day records to a comma-delimited text file. subNameSET reads either the ...CLTR arrays
' or the Class_Renamed/Room/Lesson/Teach arrays, depending on IDEFLG. It uses the fSen*Name
' builders to turn each selection group into one label, which is registered like any other name.
' It leaves gintCMAX, gintLMAX and gintTMAX equal to the list lengths. subPutNewNFile2 writes the
' counts and lists held in these same module variables, so its name sections show whatever
' subNameSET last built.
Option Strict Off
Option Explicit On

Partial Module basFileN


    ''' <summary>
    ''' Every block follows one pattern: trim the source name, search the list linearly from index
    ''' 1, and on a miss append the name by growing the list with ReDim Preserve. j ends as the
    ''' name's list position and is stored in the per-record map. The counts (ClassCount,
    ''' LessonColumnMax, TeacherCount, intRNMAX) are not reset here, so names from an earlier call
    ''' are kept and matched again. Example: class names "A","B","A" give strCname = {_, A, B} and
    ''' strCNUM(1..3) = 1, 2, 1.
    ''' </summary>
    Public Sub subNameSET()

        'クラス数
        'clmax
        Dim i, j, CloseFlg As Short
        Dim strngg As String

        ' Mode 0 reads the ...CLTR arrays, bounded by gintCMAX, gintLMAX and gintTMAX, and has no
        ' room source of its own; the room list gets only the selection labels below.
        If IDEFLG = 0 Then
            ' ReDim without Preserve clears the previous map; index 0 is never filled.
            ReDim strCNUM(gintCMAX)
            For i = 1 To gintCMAX
                strngg = Trim(ClassCLTR(i).strName)
                CloseFlg = 1
                For j = 1 To ClassCount
                    ' Exit For leaves j at the matching position, which is then stored as this
                    ' record's index.
                    If strngg = strCname(j) Then
                        CloseFlg = 0
                        Exit For
                    End If
                Next j
                ' On a miss the name goes at position count+1, and j takes that value for the map.
                If CloseFlg = 1 Then
                    ClassCount = ClassCount + 1
                    j = ClassCount
                    ReDim Preserve strCname(ClassCount)
                    strCname(j) = strngg
                End If
                strCNUM(i) = j
            Next i

            'レッスン
            ReDim strLNUM(gintLMAX)
            For i = 1 To gintLMAX
                strngg = Trim(LessonCLTR(i).strName)
                CloseFlg = 1
                For j = 1 To LessonColumnMax
                    If strngg = strLname(j) Then
                        CloseFlg = 0
                        Exit For
                    End If
                Next j
                If CloseFlg = 1 Then
                    LessonColumnMax = LessonColumnMax + 1
                    j = LessonColumnMax
                    ReDim Preserve strLname(LessonColumnMax)
                    strLname(j) = strngg
                End If
                strLNUM(i) = j
            Next i

            'teach
            ReDim strTNUM(gintTMAX)
            For i = 1 To gintTMAX
                strngg = Trim(TeachCLTR(i).strName)
                CloseFlg = 1
                For j = 1 To TeacherCount
                    If strngg = strTname(j) Then
                        CloseFlg = 0
                        Exit For
                    End If
                Next j
                If CloseFlg = 1 Then
                    TeacherCount = TeacherCount + 1
                    j = TeacherCount
                    ReDim Preserve strTname(TeacherCount)
                    strTname(j) = strngg
                End If
                strTNUM(i) = j
            Next i

            ' A zero selection count means all of them, so gintSJyugyo is used; this change to
            ' gintSMAX remains after the call.
            If gintSMAX = 0 Then
                'ALLの時
                gintSMAX = gintSJyugyo
            End If
            If gintSMAX > 0 Then
                ' Index gintSMAX exists only when Length exceeds gintSMAX, hence the <= test;
                ' Preserve keeps any entries above the ones rewritten below.
                If strSLNUM Is Nothing OrElse strSLNUM.Length <= gintSMAX Then ReDim Preserve strSLNUM(gintSMAX)
                If strSTNUM Is Nothing OrElse strSTNUM.Length <= gintSMAX Then ReDim Preserve strSTNUM(gintSMAX)
                If strSRNUM Is Nothing OrElse strSRNUM.Length <= gintSMAX Then ReDim Preserve strSRNUM(gintSMAX)

                ' Each selection group i is registered under three labels built by the fSen*Name
                ' functions. In this mode the room label is made from class names (see fSenRName),
                ' e.g. "(A、B)", and it is added to the room list.
                For i = 1 To gintSMAX
                    'room
                    strngg = fSenRName((i))
                    CloseFlg = 1
                    For j = 1 To intRNMAX
                        If strngg = strRname(j) Then
                            CloseFlg = 0
                            Exit For
                        End If
                    Next j
                    If (CloseFlg = 1) Then
                        intRNMAX = intRNMAX + 1
                        j = intRNMAX
                        ReDim Preserve strRname(intRNMAX)
                        strRname(j) = strngg
                    End If
                    strSRNUM(i) = j

                    'lesson
                    strngg = fSenLName((i))
                    CloseFlg = 1
                    For j = 1 To LessonColumnMax
                        If strngg = strLname(j) Then
                            CloseFlg = 0
                            Exit For
                        End If
                    Next j
                    If (CloseFlg = 1) Then
                        LessonColumnMax = LessonColumnMax + 1
                        j = LessonColumnMax
                        ReDim Preserve strLname(LessonColumnMax)
                        strLname(j) = strngg
                    End If
                    strSLNUM(i) = j

                    'teach
                    strngg = fSenTName(i)
                    CloseFlg = 1
                    For j = 1 To TeacherCount
                        If strngg = strTname(j) Then
                            CloseFlg = 0
                            Exit For
                        End If
                    Next j
                    If (CloseFlg = 1) Then
                        TeacherCount = TeacherCount + 1
                        j = TeacherCount
                        ReDim Preserve strTname(TeacherCount)
                        strTname(j) = strngg
                    End If
                    strSTNUM(i) = j
                Next i
            End If
        Else

            'ClassR
            ReDim strCNUM(gintClass + 1)
            ReDim Preserve strCname(ClassCount)
            For i = 1 To gintClass
                strngg = Trim(Class_Renamed(i).strName)
                CloseFlg = 1
                For j = 1 To ClassCount
                    If strngg = strCname(j) Then
                        CloseFlg = 0
                        Exit For
                    End If
                Next j
                If CloseFlg = 1 Then
                    ClassCount = ClassCount + 1
                    j = ClassCount
                    ReDim Preserve strCname(ClassCount)
                    strCname(j) = strngg
                End If
                strCNUM(i) = j
            Next i

            'Rollの時
            ReDim strRNUM(gintRoom + 1)
            ReDim Preserve strRname(intRNMAX)
            For i = 1 To gintRoom
                strngg = Trim(Room(i).strName)
                CloseFlg = 1
                For j = 1 To intRNMAX
                    If strngg = strRname(j) Then
                        CloseFlg = 0
                        Exit For
                    End If
                Next j
                If CloseFlg = 1 Then
                    intRNMAX = intRNMAX + 1
                    j = intRNMAX
                    ReDim Preserve strRname(intRNMAX)
                    strRname(j) = strngg
                End If
                strRNUM(i) = j
            Next i

            'レッスン
            ReDim strLNUM(gintLesson + 1)
            ReDim Preserve strLname(LessonColumnMax)
            For i = 1 To gintLesson
                strngg = Trim(Lesson(i).strName)
                CloseFlg = 1
                For j = 1 To LessonColumnMax
                    If strngg = strLname(j) Then
                        CloseFlg = 0
                        Exit For
                    End If
                Next j
                If CloseFlg = 1 Then
                    LessonColumnMax = LessonColumnMax + 1
                    j = LessonColumnMax
                    ReDim Preserve strLname(LessonColumnMax)
                    strLname(j) = strngg
                End If
                strLNUM(i) = j
            Next i


            'teach
            ReDim strTNUM(gintTeach + 1)
            ReDim Preserve strTname(TeacherCount)
            For i = 1 To gintTeach
                strngg = Trim(Teach(i).strName)
                CloseFlg = 1
                For j = 1 To TeacherCount
                    If strngg = strTname(j) Then
                        CloseFlg = 0
                        Exit For
                    End If
                Next j
                If CloseFlg = 1 Then
                    TeacherCount = TeacherCount + 1
                    j = TeacherCount
                    ReDim Preserve strTname(TeacherCount)
                    strTname(j) = strngg
                End If
                strTNUM(i) = j
            Next i

            If gintSMAX = 0 Then
                'ALLの時
                gintSMAX = gintSJyugyo
            End If
            If gintSMAX > 0 Then
                If strSLNUM Is Nothing OrElse strSLNUM.Length <= gintSMAX Then ReDim Preserve strSLNUM(gintSMAX)
                If strSTNUM Is Nothing OrElse strSTNUM.Length <= gintSMAX Then ReDim Preserve strSTNUM(gintSMAX)
                If strSRNUM Is Nothing OrElse strSRNUM.Length <= gintSMAX Then ReDim Preserve strSRNUM(gintSMAX)


                ' The loop runs to gintSJyugyo rather than gintSMAX and registers only lesson and
                ' teacher labels.
                For i = 1 To gintSJyugyo
                    strngg = fSenLName((i))

                    CloseFlg = 1
                    For j = 1 To LessonColumnMax
                        If strngg = strLname(j) Then
                            CloseFlg = 0
                            Exit For
                        End If
                    Next j
                    If (CloseFlg = 1) Then
                        LessonColumnMax = LessonColumnMax + 1
                        j = LessonColumnMax
                        ReDim Preserve strLname(LessonColumnMax)
                        strLname(j) = strngg
                    End If
                    ' When i is past gintSMAX or past the array, gintSMAX grows by one and the
                    ' position is stored at the new gintSMAX, not at i. The two agree only when i
                    ' = gintSMAX+1. Example: gintSMAX=3 and i=4 give gintSMAX=4 and strSLNUM(4)=j.
                    If i > gintSMAX OrElse strSLNUM Is Nothing OrElse strSLNUM.Length <= i Then
                        gintSMAX = gintSMAX + 1
                        ReDim Preserve strSLNUM(gintSMAX)
                        strSLNUM(gintSMAX) = j
                    Else
                        strSLNUM(i) = j
                    End If

                    'teach
                    strngg = fSenTName(i)
                    CloseFlg = 1
                    For j = 1 To TeacherCount
                        If strngg = strTname(j) Then
                            CloseFlg = 0
                            Exit For
                        End If
                    Next j
                    If (CloseFlg = 1) Then
                        TeacherCount = TeacherCount + 1
                        j = TeacherCount
                        ReDim Preserve strTname(TeacherCount)
                        strTname(j) = strngg
                    End If
                    ' The teacher map is grown to the possibly increased gintSMAX before index i
                    ' is written.
                    If strSTNUM Is Nothing OrElse strSTNUM.Length <= gintSMAX Then ReDim Preserve strSTNUM(gintSMAX)

                    strSTNUM(i) = j
                Next i
            End If
        End If

        ' Slots 0 through 366 of both day arrays are reset; the writer below reads slots 1 through
        ' 366.
        For i = 0 To 366
            ActualRecords(i).InitializePre()
            Nenkan(i).InitializePre()
        Next i
        ' After this the list lengths replace the previous maxima, so a later mode-0 call loops up
        ' to these counts.
        gintCMAX = ClassCount
        gintLMAX = LessonColumnMax
        gintTMAX = TeacherCount

    End Sub 'subNAMESET


    ''' <summary>
    ''' Builds "group(class1、class2)" for selection ss: the trimmed group name, then each member's
    ''' trimmed class name joined by 、. Mode 0 reads intCLTMAX members of Sentakuidd and looks them
    ''' up in ClassCLTR through intCnum. The other mode reads intCRLTMAX CRLT entries of Sentaku and
    ''' looks them up in Class_Renamed. With no members the result is "group()".
    ''' </summary>
    Public Function fSenCName(ByVal ss As Short) As String
        Dim i As Short


        If IDEFLG = 0 Then
            fSenCName = Trim(Sentakuidd(ss).strName) & "("
            For i = 1 To Sentakuidd(ss).intCLTMAX
                fSenCName = fSenCName & Trim(ClassCLTR(Sentakuidd(ss).intCnum(i)).strName)
                ' The separator is added only between items, so there is no trailing 、.
                If i < Sentakuidd(ss).intCLTMAX Then fSenCName = fSenCName & "、"
            Next i
            fSenCName = fSenCName & ")"
        Else
            fSenCName = Trim(Sentaku(ss).strName) & "("
            For i = 1 To Sentaku(ss).intCRLTMAX
                fSenCName = fSenCName & Trim(Class_Renamed(Sentaku(ss).CRLT(i).intC).strName)
                If i < Sentaku(ss).intCRLTMAX Then fSenCName = fSenCName & "、"
            Next i
            fSenCName = fSenCName & ")"
        End If
    End Function


    ''' <summary>
    ''' Same construction as fSenCName, but with lesson names looked up through intLnum, or through
    ''' CRLT(i).intL in the other mode.
    ''' </summary>
    Public Function fSenLName(ByVal ss As Short) As String
        Dim i As Short

        If IDEFLG = 0 Then
            fSenLName = Trim(Sentakuidd(ss).strName) & "("
            For i = 1 To Sentakuidd(ss).intCLTMAX
                fSenLName = fSenLName & Trim(LessonCLTR(Sentakuidd(ss).intLnum(i)).strName)
                If i < Sentakuidd(ss).intCLTMAX Then fSenLName = fSenLName & "、"
            Next i
            fSenLName = fSenLName & ")"
        Else
            fSenLName = Trim(Sentaku(ss).strName) & "("
            For i = 1 To Sentaku(ss).intCRLTMAX
                fSenLName = fSenLName & Trim(Lesson(Sentaku(ss).CRLT(i).intL).strName)
                If i < Sentaku(ss).intCRLTMAX Then fSenLName = fSenLName & "、"
            Next i
            fSenLName = fSenLName & ")"
        End If
    End Function


    ''' <summary>
    ''' Works like fSenLName without the group name: teachers T1 and T2 give "(T1、T2)", and no
    ''' members give "()".
    ''' </summary>
    Public Function fSenTName(ByVal ss As Short) As String
        Dim i As Short


        If IDEFLG = 0 Then
            fSenTName = "("
            For i = 1 To Sentakuidd(ss).intCLTMAX
                fSenTName = fSenTName & Trim(TeachCLTR(Sentakuidd(ss).intTnum(i)).strName)
                If i < Sentakuidd(ss).intCLTMAX Then fSenTName = fSenTName & "、"
            Next i
            fSenTName = fSenTName & ")"
        Else
            fSenTName = "("
            For i = 1 To Sentaku(ss).intCRLTMAX
                fSenTName = fSenTName & Trim(Teach(Sentaku(ss).CRLT(i).intT).strName)
                If i < Sentaku(ss).intCRLTMAX Then fSenTName = fSenTName & "、"
            Next i
            fSenTName = fSenTName & ")"
        End If
    End Function

    ''' <summary>
    ''' Mode 0 fills the parentheses from ClassCLTR through intCnum, the same lookup as fSenCName,
    ''' so the label lists class names. The other mode uses Room through CRLT(i).intR.
    ''' </summary>
    Public Function fSenRName(ByVal ss As Short) As String
        Dim i As Short


        If IDEFLG = 0 Then
            fSenRName = "("
            For i = 1 To Sentakuidd(ss).intCLTMAX
                fSenRName = fSenRName & Trim(ClassCLTR(Sentakuidd(ss).intCnum(i)).strName)
                If i < Sentakuidd(ss).intCLTMAX Then fSenRName = fSenRName & "、"
            Next i
            fSenRName = fSenRName & ")"
        Else
            fSenRName = "("
            For i = 1 To Sentaku(ss).intCRLTMAX
                fSenRName = fSenRName & Trim(Room(Sentaku(ss).CRLT(i).intR).strName)
                If i < Sentaku(ss).intCRLTMAX Then fSenRName = fSenRName & "、"
            Next i
            fSenRName = fSenRName & ")"
        End If
    End Function

    ''' <summary>
    ''' Writes the whole data set to gstrDESTPATH with WriteLine, which separates fields with commas
    ''' and quotes strings. A reader must take the sections in this exact order: header, 13 month
    ''' rows, calendar, three name lists, per-day records. OpenMode.Output replaces any existing
    ''' file.
    ''' </summary>
    Private Sub subPutNewNFile2()
        Dim i, j As Short
        Dim gfilenum, g1 As Short
        Dim KEY, gs, xToday, strPath As String


        ' Re-entry guard: a call made during a write returns at once and writes nothing. The flag
        ' is cleared on both success and failure.
        If _isWriting Then Exit Sub
        _isWriting = True

        Try
        strPath = gstrDESTPATH
        gfilenum = FreeFile()
        FileOpen(gfilenum, strPath, OpenMode.Output)

        ' Each period bound is written as the start value alone, or as start/day when the day part
        ' is not empty.
        KEY = PeriodStart
        If PeriodStartDay <> "" Then KEY = KEY & "/" & PeriodStartDay
        gs = PeriodEnd
        If PeriodEndDay <> "" Then gs = gs & "/" & PeriodEndDay
        ' Str puts a leading space before positive numbers, which Trim removes; Right then keeps
        ' the last digits. Example: gintDMAX=5 and gintHMAX=6 give "005" & "06" = "00506".
        xToday = Right("000" & Trim(Str(gintDMAX)), 3) & Right("00" & Trim(Str(gintHMAX)), 2)
        WriteLine(gfilenum, gintNENDO, gstrJikanFile, gstrNComent, KEY, gs, strOBIflg, xToday)

        ' Thirteen rows, for indexes 0 through 12.
        For g1 = 0 To 12
            WriteLine(gfilenum, gintNEN(g1), gintGETU(g1), gstrNENGETU(g1))
        Next g1

        subStarChg()
        WriteLine(gfilenum, "カレンダ")
        For i = 1 To 366
            ' Each of days 1 to 366 is one row followed by nine single-value rows, intJigen(0)
            ' through intJigen(8).
            WriteLine(gfilenum, Nenkan(i).ntype, Nenkan(i).intNenGetu, Nenkan(i).intNiti, Nenkan(i)._weekday, Nenkan(i).intDayindex, Trim(Nenkan(i).strMemo), Trim(Nenkan(i).strGyoji))
            For j = 0 To 8
                WriteLine(gfilenum, Nenkan(i).intJigen(j))
            Next j
        Next i

        subStarChg()
        ' Each name section puts its count on the marker row, so a reader knows how many name rows
        ' follow.
        WriteLine(gfilenum, "クラス名", ClassCount)
        For j = 1 To ClassCount
            WriteLine(gfilenum, strCname(j))
        Next j

        subStarChg()
        WriteLine(gfilenum, "科目名", LessonColumnMax)
        For j = 1 To LessonColumnMax
            WriteLine(gfilenum, strLname(j))
        Next j


        subStarChg()
        WriteLine(gfilenum, "先生名", TeacherCount)
        For j = 1 To TeacherCount
            WriteLine(gfilenum, strTname(j))
        Next j
        subStarChg()
        WriteLine(gfilenum, "実績データ明細")

        ' For each day: its index, then a header whose CLMAX gives the number of class blocks,
        ' then a row of nine period numbers (0 to 8). Each class block is its number followed by
        ' two eight-value rows of teacher and lesson numbers, elements 1 to 8.
        For i = 1 To 366
            WriteLine(gfilenum, i)
            WriteLine(gfilenum, ActualRecords(i).atDate, ActualRecords(i).JikanFile, ActualRecords(i)._dayOfWeek, ActualRecords(i).CLMAX)
            WriteLine(gfilenum, ActualRecords(i)._periodNumbers(0), ActualRecords(i)._periodNumbers(1), ActualRecords(i)._periodNumbers(2), ActualRecords(i)._periodNumbers(3), ActualRecords(i)._periodNumbers(4), ActualRecords(i)._periodNumbers(5), ActualRecords(i)._periodNumbers(6), ActualRecords(i)._periodNumbers(7), ActualRecords(i)._periodNumbers(8))
            For j = 1 To ActualRecords(i).CLMAX
                WriteLine(gfilenum, ActualRecords(i)._classes(j)._classNumber)
                WriteLine(gfilenum, ActualRecords(i)._classes(j)._teacherNumbers(1), ActualRecords(i)._classes(j)._teacherNumbers(2), ActualRecords(i)._classes(j)._teacherNumbers(3), ActualRecords(i)._classes(j)._teacherNumbers(4), ActualRecords(i)._classes(j)._teacherNumbers(5), ActualRecords(i)._classes(j)._teacherNumbers(6), ActualRecords(i)._classes(j)._teacherNumbers(7), ActualRecords(i)._classes(j)._teacherNumbers(8))
                WriteLine(gfilenum, ActualRecords(i)._classes(j)._lessonNumbers(1), ActualRecords(i)._classes(j)._lessonNumbers(2), ActualRecords(i)._classes(j)._lessonNumbers(3), ActualRecords(i)._classes(j)._lessonNumbers(4), ActualRecords(i)._classes(j)._lessonNumbers(5), ActualRecords(i)._classes(j)._lessonNumbers(6), ActualRecords(i)._classes(j)._lessonNumbers(7), ActualRecords(i)._classes(j)._lessonNumbers(8))
            Next j
        Next i
        FileClose(gfilenum)
        Catch
            ' Closes the file number if one was obtained, clears the guard so later saves are not
            ' blocked, and rethrows the original error.
            If gfilenum > 0 Then FileClose(gfilenum)
            _isWriting = False
            Throw
        End Try

        ' gintUpdateFlg is cleared only after a complete write; a failed write leaves it
        ' unchanged.
        gintUpdateFlg = 0
        _isWriting = False
    End Sub
End Module
