' Defines the per-day calendar record, the per-date timetable record with one slot per class, and
' a start/end time pair per period. Three routines total lessons over the day range JikanSu(1) to
' JikanSu(2), reading ActualRecords for lessons and teachers and Nenkan(KNO).ntype as each day's
' weight. subClsNen fills ClassLessons for one class, subClsNenRan adds one class row to the
' CalALL grid, and subTeaNen fills TeacherLessons for one teacher. Each totals routine indexes the
' per-class, per-period arrays directly, so those records must already be sized by Initialize or
' InitializePre.
Option Strict Off
Option Explicit On

Partial Module basFileN
    ''=============================================================================
    '' ファイル定義（分割ファイルのTEACHER,CLASSファイルとデータが一致していることが条件）
    ''=============================================================================
    Structure CalendarDay
        ''' <summary>
        ''' ntype is the day's weight. intJigen holds one count per slot, and its index 0 is the
        ''' total.
        ''' </summary>
        Dim ntype As Short      '.本（標準3)
        Dim intNenGetu As Short '.年月
        Dim intNiti As Short    '.日
        Dim _weekday As Short    '.曜日
        Dim intDayindex As Short    '.DAYINDEX(0=日,1=月,・・・6=土,7=日)
        Dim strMemo() As Char   '.行事内容
        Dim strGyoji() As Char  '.行事内容
        Dim intJigen() As Short 'intJigen(Tnum)=n,n>0 n時間 intJigen(Tnum)=0 行事
        Property intYOBI() As Short
            Get
                Return _weekday
            End Get
            Set(value As Short)
                _weekday = value
            End Set
        End Property
        '...intJigen(0)は合計時数
        Sub Initialize() '時数積み上げ初期化
            ' ReDim discards any earlier counts and gives 17 zeroed slots, indexes 0 to 16.
            ReDim intJigen(16)
        End Sub
        Sub InitializePre() '時数積み上げ初期化
            ' ReDim Preserve keeps existing counts, allocates the array when it is Nothing, and
            ' cuts a longer array back to 17 slots.
            ReDim Preserve intJigen(16)
        End Sub
        ''' <summary>
        ''' Reads only from tblN, not from the instance it is called on. intJigen gets its own copy,
        ''' so later count changes do not reach the source, while strMemo and strGyoji are assigned
        ''' by reference and point at the same char arrays. tblN.intJigen must already be allocated,
        ''' or the Clone call throws.
        ''' </summary>
        Function Clone(ByRef tblN As CalendarDay) As CalendarDay
            Clone.Initialize()
            Clone.ntype = tblN.ntype
            Clone.intNenGetu = tblN.intNenGetu
            Clone.intNiti = tblN.intNiti
            Clone._weekday = tblN._weekday
            Clone.intDayindex = tblN.intDayindex
            Clone.strMemo = tblN.strMemo
            Clone.strGyoji = tblN.strGyoji
            Clone.intJigen = CType(tblN.intJigen.Clone, Short())
        End Function
    End Structure
    ''' <summary>
    ''' Holds one class's timetable for a single date. Every array is indexed by period number Hnum,
    ''' and Initialize gives each array slots 0 to 16.
    ''' </summary>
    Structure ClassSlot
        Dim _classNumber As Short    'クラス番号
        Dim _teacherNumbers() As Short     '_teacherNumbers(Hnum)=教師番号,_teacherNumbers(0)クラス別教師数
        Dim _lessonNumbers() As Short     '._lessonNumbers(Hnum)=教科番号
        Dim Rnum() As Short     '.Rnum(Hnum)=部屋番号
        ''' <summary>
        ''' Start and end times for each period; the totals routines read lesson minutes from here
        ''' through GetTimeSpan.
        ''' </summary>
        Dim DateJigenFromTo() As FromToDateTime ' intJigen と代替
        Property CNUM() As Short
            Get
                Return _classNumber
            End Get
            Set(value As Short)
                _classNumber = value
            End Set
        End Property
        Property Tnum() As Short()
            Get
                Return _teacherNumbers
            End Get
            Set(value As Short())
                _teacherNumbers = value
            End Set
        End Property
        Property Lnum() As Short()
            Get
                Return _lessonNumbers
            End Get
            Set(value As Short())
                _lessonNumbers = value
            End Set
        End Property
        Sub Initialize()
            ReDim _teacherNumbers(16)
            ReDim _lessonNumbers(16)
            ReDim Rnum(16)
            ReDim DateJigenFromTo(16)
        End Sub
        Sub InitializePre()
            ' Like the CalendarDay version, this keeps existing entries and truncates any array
            ' longer than 17 slots.
            ReDim Preserve _teacherNumbers(16)
            ReDim Preserve _lessonNumbers(16)
            ReDim Preserve Rnum(16)
            ReDim Preserve DateJigenFromTo(16)
        End Sub
    End Structure
    ''' <summary>
    ''' Holds one date's timetable, with _classes indexed by class number from 0 to ClassCount.
    ''' </summary>
    Structure ActualRecord
        Dim atDate As Date
        Dim JikanFile As String
        Dim _dayOfWeek As Short
        Dim _periodNumbers() As Short
        Dim CLMAX As Short      'クラス数（特別クラスは含まない）
        Dim _classes() As ClassSlot    'クラスマードレベルクラス番号、教科、教師　＋　行事用時数
        Dim updated As Boolean
        Property CL() As ClassSlot()
            Get
                Return _classes
            End Get
            Set(value As ClassSlot())
                _classes = value
            End Set
        End Property
        Property obiNo() As Short()
            Get
                Return _periodNumbers
            End Get
            Set(value As Short())
                _periodNumbers = value
            End Set
        End Property
        Sub Initialize()      '時数積み上げ前初期化
            ReDim _periodNumbers(16)
            ' ClassCount is read when the call runs, so records prepared before ClassCount grows
            ' must be prepared again before indexing new classes.
            ReDim _classes(ClassCount)
            For HiValue = 0 To ClassCount
                _classes(HiValue).Initialize()
            Next
            JikanFile = ""
        End Sub
        Sub InitializePre()      '時数積み上げ初期化
            ReDim Preserve _periodNumbers(16)
            ' Resizes only when the array is missing or too short. A longer array keeps its extra
            ' classes, but the loop below prepares only classes 0 to ClassCount.
            If _classes Is Nothing OrElse Me._classes.Length <= ClassCount Then
                ReDim Preserve _classes(ClassCount) 'クラスマードレベルクラス番号、教科、教師　＋　行事用時数
            End If
            For HiValue = 0 To ClassCount
                _classes(HiValue).InitializePre()
            Next
        End Sub
        ''' <summary>
        ''' Gives each class its own copies of the four per-period arrays. Because FromToDateTime is
        ''' a structure, cloning that array copies the times as well. The source needs at least
        ''' ClassCount+1 classes with all four arrays allocated, or the loop throws.
        ''' </summary>
        Function Clone(ByVal tblN3 As ActualRecord) As ActualRecord
            Clone.Initialize()
            Clone.atDate = tblN3.atDate
            Clone.JikanFile = tblN3.JikanFile
            Clone._dayOfWeek = tblN3._dayOfWeek
            Clone._periodNumbers = CType(tblN3._periodNumbers.Clone, Short())
            Clone.CLMAX = tblN3.CLMAX
            For HiValue = 0 To ClassCount
                Clone._classes(HiValue)._classNumber = tblN3._classes(HiValue)._classNumber
                Clone._classes(HiValue)._teacherNumbers = CType(tblN3._classes(HiValue)._teacherNumbers.Clone, Short())
                Clone._classes(HiValue).Rnum = CType(tblN3._classes(HiValue).Rnum.Clone, Short())
                Clone._classes(HiValue)._lessonNumbers = CType(tblN3._classes(HiValue)._lessonNumbers.Clone, Short())
                Clone._classes(HiValue).DateJigenFromTo = CType(tblN3._classes(HiValue).DateJigenFromTo.Clone(), FromToDateTime())
            Next
        End Function
    End Structure
    Public Structure FromToDateTime
        Public DateFrom As Date
        Public DateTo As Date
        Public Function GetTimeSpan() As TimeSpan
            Try
                ' Times of day only; a period with an unset time (cleared or 00:00, as the day
                ' dialog shows both) adds no minutes.
                If DateFrom.TimeOfDay = TimeSpan.Zero Or DateTo.TimeOfDay = TimeSpan.Zero Then Return TimeSpan.Zero
                ' For example, 09:00 to 09:50 gives 50 minutes. An end time earlier than the start
                ' time gives a negative span.
                Return DateTo.TimeOfDay - DateFrom.TimeOfDay
            Catch ex As Exception
                Return TimeSpan.MinValue
            End Try
        End Function
    End Structure
    ''' <summary>
    ''' One cell of the CalALL grid used by subClsNenRan. Cell (0,0).iNUM holds the row count, (i,0)
    ''' holds a class, (0,L) holds a lesson's column header, and (i,L) holds counts and teacher
    ''' names.
    ''' </summary>
    Structure tCalAll                 '@@@@ 20250603 ADD..
        Dim iNUM As Short
        Dim iCNT As Short
        Dim sNAME As String
        Dim sTName As String
    End Structure
    Public Structure PrintRow 'ADD 181217
        Dim iNum As Integer
        Dim _order As Integer
        Dim _flag As Integer
        Dim iCNT As Integer
        Property FLG() As Integer
            Get
                Return _flag
            End Get
            Set(value As Integer)
                _flag = value
            End Set
        End Property
        Public Function Clones() As PrintRow
            ' MemberwiseClone copies the boxed structure, so the returned row is independent of
            ' this one.
            Dim obj = MemberwiseClone()
            If obj Is Nothing Then
                Return Nothing
            End If
            Return CType(obj, PrintRow)
        End Function
    End Structure

    ''' <summary>
    ''' Totals lessons for class CC. ClassLessons(0) holds the weighted count and minutes over all
    ''' lessons. Rows 1 to iMAX hold one entry for each distinct lesson and teacher pair, sorted by
    ''' lesson number on return.
    ''' </summary>
    Public Sub subClsNen(ByRef CC As Short)
        ClassLessonMax = 17 '(クラス授業数)  最大 ClassLessonMax Grレベル教科数分
        ' The fresh array has zeroed rows 0 to 18: row 0 for the totals, rows 1 to 17 for entries,
        ' and one spare row.
        ReDim ClassLessons(ClassLessonMax + 1)
        SetMousePtr(gintMOUSE_HOURGLASS)
        Dim Hnum, Tnum, Rnum, Lnum, Snum, Cnum As Short
        Cnum = CC
        Dim iMAX As Short = 0
        Dim NENTYPE, KNO, TNO, i, k As Short
        Dim wK As ClassLessonRow
        Dim FLG As Short
        Dim Sa As System.TimeSpan
        Dim iSTR As Short = JikanSu(1)
        Dim iEND As Short = JikanSu(2)
        For KNO = iSTR To iEND
            NENTYPE = Nenkan(KNO).ntype
            ' Each lesson on a day adds the day's weight. For example, ntype 3 adds 3, while ntype
            ' 0, a negative value or anything above 10 adds 10.
            If NENTYPE <= 0 Or NENTYPE > 10 Then
                NENTYPE = 10
            End If
            For Hnum = 1 To gintHMAX
                If ActualRecords(KNO)._classes(Cnum)._lessonNumbers(Hnum) > 0 Then
                    ClassLessons(0).intTimes = ClassLessons(0).intTimes + (1 * NENTYPE)
                    Lnum = ActualRecords(KNO)._classes(Cnum)._lessonNumbers(Hnum) : Tnum = ActualRecords(KNO)._classes(Cnum)._teacherNumbers(Hnum)
                    i = 1
                    ' The search stops at the first matching row, or at i = iMAX+1 when nothing
                    ' matches. That stopping slot always exists and is still zero, and since Lnum
                    ' > 0 it cannot produce a false match.
                    Do Until (Lnum = ClassLessons(i).intLnum And Tnum = ClassLessons(i).intTnum) Or (Snum > 0 And Snum = ClassLessons(i).intSnum) Or i > iMAX
                        i = i + 1
                    Loop
                    If i > iMAX Then
                        iMAX = iMAX + 1
                        ' Growing by 2 whenever iMAX reaches ClassLessonMax keeps the upper bound,
                        ' ClassLessonMax+1, at least iMAX+1. Row iMAX and the spare row the search
                        ' reads therefore stay in range.
                        If iMAX >= ClassLessonMax Then
                            ClassLessonMax = ClassLessonMax + 2
                            ReDim Preserve ClassLessons(ClassLessonMax + 1)
                        End If
                    End If
                    ClassLessons(i).intLnum = Lnum : ClassLessons(i).intTnum = Tnum
                    ClassLessons(i).intTimes = ClassLessons(i).intTimes + (1 * NENTYPE)
                    ' If this date has no time array, or the array is too short, the exception
                    ' skips the minutes, and the count added above still stands.
                    Try
                        Sa = ActualRecords(KNO)._classes(Cnum).DateJigenFromTo(Hnum).GetTimeSpan()
                        ClassLessons(i).intMinutes += Sa.TotalMinutes
                        ClassLessons(0).intMinutes += Sa.TotalMinutes
                    Catch ex As Exception
                    End Try
                    ClassLessons(i).strLname = CType(strLname(Lnum), Char())      'strLname(Lnum)
                    ClassLessons(i).strTname = CType(strTname(Tnum), Char())      'strTname(Tnum)
                End If
            Next
        Next
        ' From here on, ClassLessonMax holds the number of rows in use instead of the array
        ' capacity.
        ClassLessonMax = iMAX
        If iMAX > 1 Then
            ' Bubble sort on rows 1 to iMAX by lesson number, leaving row 0 in place. Only a
            ' strictly greater lesson number swaps, so rows with the same lesson keep the order
            ' they were first met.
            For FLG = 1 To iMAX - 1
                For i = 1 To iMAX - FLG
                    If ClassLessons(i).intLnum > ClassLessons(i + 1).intLnum Then
                        wK = ClassLessons(i + 1).Clones
                        ClassLessons(i + 1) = ClassLessons(i).Clones
                        ClassLessons(i) = wK.Clones
                    End If
                Next
            Next
        End If
        SetMousePtr(gintMOUSE_DEFAULT)
    End Sub
    ''' <summary>
    ''' Adds one row for class CC to CalALL, holding weighted counts per lesson and the teacher
    ''' names for each lesson. Only lessons flagged 1 in gintPrnOptLesson are counted. Earlier rows
    ''' and counts are kept, so the caller must clear CalALL before the first class.
    ''' </summary>
    Public Sub subClsNenRan(ByRef CC As Short)      ' ADD 150903
        SetMousePtr(gintMOUSE_HOURGLASS)
        ' Takes the next row number. Three calls on a cleared grid fill rows 1, 2 and 3.
        CalALL(0, 0).iNUM = CalALL(0, 0).iNUM + 1
        Dim NENTYPE As Object
        Dim KNO, Lnum, Tnum, i, k As Short
        Dim Cnum, Snum As Short
        i = CalALL(0, 0).iNUM
        CalALL(i, 0).iNUM = CC : CalALL(i, 0).sNAME = Trim(strCname(CC))
        Dim iSTR As Short = JikanSu(1)
        Dim iEND As Short = JikanSu(2)
        For KNO = iSTR To iEND
            NENTYPE = Nenkan(KNO).ntype
            If NENTYPE <= 0 Or NENTYPE > 10 Then NENTYPE = 10
            ' Cnum here walks period numbers 1 to gintHMAX for class CC, not class numbers.
            For Cnum = 1 To gintHMAX
                If ActualRecords(KNO)._classes(CC)._lessonNumbers(Cnum) > 0 Then
                    Lnum = ActualRecords(KNO)._classes(CC)._lessonNumbers(Cnum) : Tnum = ActualRecords(KNO)._classes(CC)._teacherNumbers(Cnum)
                    If gintPrnOptLesson(Lnum) = 1 Then
                        '行事等は、SKIP（コメントout指定可）
                        CalALL(0, Lnum).iNUM = Lnum
                        CalALL(i, Lnum).iNUM = Lnum
                        CalALL(i, 0).iCNT = CalALL(i, 0).iCNT + (1 * NENTYPE)
                        CalALL(i, Lnum).iCNT = CalALL(i, Lnum).iCNT + (1 * NENTYPE)
                        CalALL(0, Lnum).sNAME = Trim(strLname(Lnum)) '#### TEACHER ####
                        ' Teachers are joined with "、". A trimmed name is left out if InStr finds
                        ' it anywhere in the list so far, including inside another name.
                        If Trim(CalALL(i, Lnum).sTName) = "" Then
                            CalALL(i, Lnum).sTName = Trim(strTname(Tnum))
                        ElseIf InStr(CalALL(i, Lnum).sTName, Trim(strTname(Tnum))) <= 0 Then
                            CalALL(i, Lnum).sTName = CalALL(i, Lnum).sTName & "、" & Trim(strTname(Tnum))
                        End If
                    End If
                End If
            Next
        Next
        SetMousePtr(gintMOUSE_DEFAULT)
    End Sub
    ''' <summary>
    ''' Totals lessons for teacher TT across all classes 1 to ClassCount. TeacherLessons(0) holds
    ''' the weighted count and minutes, and rows 1 to iMAX hold one entry per lesson and class pair.
    ''' The search, growth, spare-row and NENTYPE rules are the same as in subClsNen.
    ''' </summary>
    Public Sub subTeaNen(ByRef TT As Short)
        gintTeajyuKMAX = 17 '(クラス授業数)
        ReDim TeacherLessons(gintTeajyuKMAX + 1)  '最大 gintTeajyuKMAX Grレベル教科数分
        SetMousePtr(gintMOUSE_HOURGLASS)
        Dim Hnum, Tnum, RnumlNum, Lnum, Snum As Short
        Dim Cnum, Knum As Short
        Dim iMAX As Short = 0
        Dim NENTYPE, KNO, i, k As Short
        Dim wK As TeacherLesson
        Dim FLG, tmpFLG As Short
        Dim Sa As System.TimeSpan
        Dim iSTR As Short = JikanSu(1)
        Dim iEND As Short = JikanSu(2)
        For KNO = iSTR To iEND
            NENTYPE = Nenkan(KNO).ntype
            If NENTYPE <= 0 Or NENTYPE > 10 Then NENTYPE = 10
            For Hnum = 1 To gintHMAX
                ' FLG adds the weight to the row 0 count once per period, even if the teacher
                ' matches several classes in that period. Each class still gets its own row
                ' update.
                FLG = 0
                For Cnum = 1 To ClassCount
                    ' A joint name ("(" or "（" first) is matched by whether it contains the chosen
                    ' teacher's name.
                    If strTname(ActualRecords(KNO)._classes(Cnum)._teacherNumbers(Hnum)) Like "[(（]*" Then
                        tmpFLG = InStr(strTname(ActualRecords(KNO)._classes(Cnum)._teacherNumbers(Hnum)), strTname(TT))
                    Else
                        tmpFLG = 0
                    End If
                    If ActualRecords(KNO)._classes(Cnum)._teacherNumbers(Hnum) = TT Or tmpFLG > 0 Then
                        If FLG = 0 Then
                            TeacherLessons(0).intTimes = TeacherLessons(0).intTimes + (1 * NENTYPE)
                            FLG = 1
                        End If
                        Lnum = ActualRecords(KNO)._classes(Cnum)._lessonNumbers(Hnum)
                        Knum = 1
                        ' Rows are keyed by lesson and class, so one lesson taught to two classes
                        ' gives two rows.
                        Do Until (Lnum = TeacherLessons(Knum).intLnum And Cnum = TeacherLessons(Knum).intCnum) Or Knum > iMAX
                            Knum = Knum + 1
                        Loop
                        If Knum > iMAX Then
                            iMAX = iMAX + 1
                            If iMAX >= gintTeajyuKMAX Then
                                gintTeajyuKMAX = gintTeajyuKMAX + 2
                                ReDim Preserve TeacherLessons(gintTeajyuKMAX + 1)
                            End If
                        End If
                        TeacherLessons(Knum).intLnum = Lnum : TeacherLessons(Knum).intCnum = Cnum
                        TeacherLessons(Knum).intTimes = TeacherLessons(Knum).intTimes + (1 * NENTYPE)
                        Try
                            Sa = ActualRecords(KNO)._classes(Cnum).DateJigenFromTo(Hnum).GetTimeSpan()
                            TeacherLessons(Knum).intMinutes += Sa.TotalMinutes
                            TeacherLessons(0).intMinutes += Sa.TotalMinutes
                        Catch ex As Exception
                        End Try
                        TeacherLessons(Knum).strLname = CType(Trim(strLname(Lnum)), Char())
                        TeacherLessons(Knum).strCname = CType(Trim(strCname(Cnum)), Char())
                    End If
                Next
            Next
        Next
        ' From here on, gintTeajyuKMAX holds the number of rows in use.
        gintTeajyuKMAX = iMAX
        If iMAX > 1 Then
            ' Bubble sort on rows 1 to iMAX by lesson number, then by class number within the same
            ' lesson. For example, (L2,C3), (L1,C4), (L2,C1) ends as (L1,C4), (L2,C1), (L2,C3).
            For FLG = 1 To iMAX - 1
                For i = 1 To iMAX - FLG
                    If TeacherLessons(i).intLnum > TeacherLessons(i + 1).intLnum Then
                        wK = TeacherLessons(i + 1).Clones
                        TeacherLessons(i + 1) = TeacherLessons(i).Clones
                        TeacherLessons(i) = wK.Clones
                    ElseIf TeacherLessons(i).intLnum = TeacherLessons(i + 1).intLnum And TeacherLessons(i).intCnum > TeacherLessons(i + 1).intCnum Then
                        wK = TeacherLessons(i + 1).Clones
                        TeacherLessons(i + 1) = TeacherLessons(i).Clones
                        TeacherLessons(i) = wK.Clones
                    End If
                Next
            Next
        End If
        SetMousePtr(gintMOUSE_DEFAULT)
    End Sub
End Module
