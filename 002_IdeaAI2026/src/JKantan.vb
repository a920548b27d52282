' Reads a colon-separated subject, teacher and class table into tKantan, adding Lesson and Teach
' entries for unknown names, and writes timetable entries back in that format or as
' comma-separated rows. subCreateJ and subCreateJ2 add one-period 試験監督 JUGYO entries per class and
' period. They rotate through teachers and ask fTChave, fTChave2 or fTChave3, which compare
' against the saved copies HnJUGYO and HnSENTAKU made by sJSswapp or sJSswappFileOnly. Those two
' subs first build TT_and_Kinsei, and subCreateJ2 also sets iCNTMIN and iCNTMAX, which the checks
' read. Other routines derive class grades from names, keep per-grade lists in tNen, clear bad
' indices and roll every class up one grade.
Option Strict Off
Option Explicit On

Module JKantan
    ''' <summary>
    ''' Filled by NendoHenko and indexed by class number. strNenS holds each class name before the
    ''' roll-up and strNenD the name after it, which is empty for the grade being removed. Both are
    ''' used there to carry Teach.strZoku3 over to the new names.
    ''' </summary>
    Public strNenS() As String
    Public strNenD() As String

    ''' <summary>
    ''' One row of the simple table, filled by subJyugyoGet. iGakunen indexes gstrNEN, iKamoku
    ''' indexes Lesson, iSensei indexes Teach and iSen indexes strKSEN, where 0 means no selection
    ''' group. sTanni keeps the units text as read, while iTanni holds its number.
    ''' </summary>
    Public Structure tblKantan
        Public iGakunen As Integer
        Public iKamoku As Integer
        Public iSensei As Integer
        Public iTanni As Integer
        Public sTanni As String
        Public iREN As Integer
        Public iSen As Integer
        ''' <summary>
        ''' Class split after fKantanClass has normalised it, for example "1,2,3"; sWakeback keeps
        ''' the split as it was before that call.
        ''' </summary>
        Public sWake As String
        Public sWakeback As String
        Public JyugyoID As String
        ''' <summary>
        ''' Set to 1 by subJyugyoGet when grade, subject, teacher or units is 0 or when the split is
        ''' empty.
        ''' </summary>
        Public Iflg As Integer
        ''' <summary>
        ''' MemberwiseClone copies every field, and the fields are value types or immutable strings,
        ''' so nothing is shared that can change later.
        ''' </summary>
        Public Function Clones() As tblKantan
            Return CType(MemberwiseClone(), tblKantan)
        End Function
    End Structure
    ''' <summary>
    ''' Rows 1 to IntKantanMAX are used, and the array is sized one past that.
    ''' </summary>
    Public tKantan() As tblKantan
    Public wKantan() As tblKantan

    Public IntKantanMAX As Integer
    ''' <summary>
    ''' When greater than 0, fTChave2 and fTChave3 skip saved entries whose lesson has intNOCount
    ''' above 0 while looking for an earlier teacher-class pairing.
    ''' </summary>
    Public IntIgnoreNoCount As Integer
    Public wkKantanMAX As Integer
    ''' <summary>
    ''' Count of distinct selection names held in strKSEN from index 1 up.
    ''' </summary>
    Public intKsenMAX As Integer

    ''' <summary>
    ''' Index 0 is never filled, so rows with iSen 0 get an empty selection field from subJyugyoPut,
    ''' because concatenating Nothing yields empty text.
    ''' </summary>
    Public strKSEN() As String

    ''' <summary>
    ''' Reset by subJyugyoGet and raised once for each teacher cell that reads 担任; DummyFLG does the
    ''' same for ダミー.
    ''' </summary>
    Public TaninFLG As Integer
    Public DummyFLG As Integer


    Public strKNEN As String

    ''' <summary>
    ''' Number of comma-separated groups found by the latest fKantanClass call.
    ''' </summary>
    Public iWkNum As Integer
    ''' <summary>
    ''' Member list of one class group: element 0 holds the member count, and elements 1 to 32 hold
    ''' class positions within the grade.
    ''' </summary>
    Public Structure tblWake
        <VBFixedArray(32)> Public iWakeCLS() As Integer
        ''' <summary>
        ''' The argument is not read. The ReDim gives iWakeCLS its 0 to 32 bounds, because a default
        ''' structure value leaves the array Nothing.
        ''' </summary>
        Public Sub New(ByVal renew As Boolean)
            ReDim iWakeCLS(32)
        End Sub
        Public Sub Initialize()
            ReDim iWakeCLS(32)
        End Sub
    End Structure
    ''' <summary>
    ''' Written by fKantanClass. TWake(0).iWakeCLS(0) is the group count, and TWake(g) describes
    ''' group g.
    ''' </summary>
    Public TWake() As tblWake

    Public KYomuFlg As Integer
    ''' <summary>
    ''' Class numbers of the grade passed to fKantanClass, stored from index 1 up.
    ''' </summary>
    Private wkClsTbl() As Integer

    ''' <summary>
    ''' Lowest and highest non-negative fTChaveCNT result over all teachers for the class that
    ''' subCreateJ2 is filling. fTChave2 and fTChave3 use them to turn away teachers who already
    ''' carry the most hours.
    ''' </summary>
    Public iCNTMIN As Integer
    Public iCNTMAX As Integer
    ''' <summary>
    ''' Maps a teacher index to the number of day-hour cells in that teacher's iOPT.iNM whose value
    ''' exceeds 89. It is built at the start of subCreateJ and subCreateJ2, and the fTChave checks
    ''' add it to the hour count, so those cells count as taken.
    ''' </summary>
    Private TT_and_Kinsei As Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Fills an empty strZoku1 from the first character of the class name, and for letter or kanji
    ''' prefixes from the second character as well. Examples: "2組" gives gstrNEN(2), "M2A" gives
    ''' gstrNEN(8) and "H3-1" gives gstrNEN(12). Digits 7 to 9 map to gstrNEN(17) to gstrNEN(19).
    ''' Classes that already have a grade, and classes with a blank name, are left untouched.
    ''' </summary>
    Public Sub subClassNenSet()


        Dim i As Integer
        Dim aChangeNum As String
        Dim aNIku As String
        Dim aNichar As String

        For i = 1 To gintClass
            '年度セット
            If Trim(Class_Renamed(i).strZoku1) = "" And Trim(Class_Renamed(i).strName) <> "" Then
                '名前で判別
                aNIku = Left(Trim(Class_Renamed(i).strName), 1)
                aNichar = Right(Trim(Class_Renamed(i).strName), 1)

                Select Case aNIku
                    Case "1", "１", "Ⅰ"
                        Class_Renamed(i).strZoku1 = gstrNEN(1)
                    Case "2", "２", "Ⅱ"
                        Class_Renamed(i).strZoku1 = gstrNEN(2)
                    Case "3", "３", "Ⅲ"
                        Class_Renamed(i).strZoku1 = gstrNEN(3)
                    Case "4", "４", "Ⅳ"
                        Class_Renamed(i).strZoku1 = gstrNEN(4)
                    Case "5", "５", "Ⅴ"
                        Class_Renamed(i).strZoku1 = gstrNEN(5)
                    Case "6", "６", "Ⅵ"
                        Class_Renamed(i).strZoku1 = gstrNEN(6)
                    Case "7", "７", "Ⅶ"
                        Class_Renamed(i).strZoku1 = gstrNEN(17)
                    Case "8", "８", "Ⅷ"
                        Class_Renamed(i).strZoku1 = gstrNEN(18)
                    Case "9", "９", "Ⅸ"
                        Class_Renamed(i).strZoku1 = gstrNEN(19)
                    ' A prefix alone is not enough. The name needs at least three characters, and
                    ' a second character that matches nothing leaves strZoku1 empty, so "M1" and
                    ' "MA1" both stay ungraded.
                    Case "M", "Ｍ", "m", "ｍ", "中", "Ｊ", "ｊ", "J", "j"
                        If Len(Trim(Class_Renamed(i).strName)) > 2 Then
                            aChangeNum = Mid(Trim(Class_Renamed(i).strName), 2, 1)
                            Select Case aChangeNum
                                Case "1", "１", "Ⅰ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(7)
                                Case "2", "２", "Ⅱ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(8)
                                Case "3", "３", "Ⅲ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(9)
                            End Select
                        End If
                    Case "H", "Ｈ", "h", "ｈ", "高", "普", "農", "工", "電", "情", "機", "土", _
                        "建", "化", "商", "水", "家", "看", "福", "理", "体", "音", "美", _
                        "英", "環", "食", "衛", "高専"
                        If Len(Trim(Class_Renamed(i).strName)) > 2 Then
                            aChangeNum = Mid(Trim(Class_Renamed(i).strName), 2, 1)
                            Select Case aChangeNum
                                Case "1", "１", "Ⅰ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(10)
                                Case "2", "２", "Ⅱ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(11)
                                Case "3", "３", "Ⅲ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(12)
                                Case "4", "４", "Ⅳ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(13)
                            End Select
                        End If
                    Case "T", "Ｔ", "t", "ｔ", "短", "S", "Ｓ", "s", "ｓ"
                        If Len(Trim(Class_Renamed(i).strName)) > 2 Then
                            aChangeNum = Mid(Trim(Class_Renamed(i).strName), 2, 1)
                            Select Case aChangeNum
                                Case "1", "１", "Ⅰ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(14)
                                Case "2", "２", "Ⅱ"
                                    Class_Renamed(i).strZoku1 = gstrNEN(15)
                            End Select
                        End If
                    ' Any other first character, such as an unlisted letter or kanji, gives
                    ' gstrNEN(16).
                    Case Else
                        Class_Renamed(i).strZoku1 = gstrNEN(16)
                End Select

            End If
        Next i
    End Sub
    ''' <summary>
    ''' Returns in iLL the Lesson index whose trimmed name is 試験監督, appending such a lesson if none
    ''' exists. The new lesson copies the base grid gintKihon.iNM. Lesson and InLesson2020 are grown
    ''' to one spare slot past gintLesson.
    ''' </summary>
    Private Sub FindShikenAndCreate(ByRef iLL As Integer)
        Dim i As Integer

        iLL = 0

        For i = 1 To gintLesson
            If Trim(Lesson(i).strName) = "試験監督" Then
                iLL = i
                Exit For
            End If
        Next i

        If iLL = 0 Then
            gintLesson = gintLesson + 1
            iLL = gintLesson
            Try
                ReDim Preserve Lesson(gintLesson + 1)
                ReDim Preserve InLesson2020(gintLesson + 1)

                Lesson(gintLesson) = New tblLesson(True)
                Lesson(gintLesson).intNum = gintLesson
                Lesson(gintLesson).strName = "試験監督"
                Lesson(gintLesson).strName1 = "試験監督"
                Lesson(gintLesson).strName2 = "試験監督"
                Lesson(gintLesson).intSchool = GintGakkoFLG
                Lesson(gintLesson).intLEN = 1
                Lesson(gintLesson).iOPT.iNM = gintKihon.iNM.Clone

                InLesson2020(gintLesson) = New TblIN2020(True)

                ' LCHGFlg3 is raised only when the lesson had to be added.
                LCHGFlg3 = LCHGFlg3 + 1
            Catch ex As Exception

            End Try
        End If

    End Sub
    ''' <summary>
    ''' For each cell of the base grid whose value is 1 or 9, and each enabled class open in that
    ''' cell, adds a one-period 試験監督 entry with one teacher. Teachers are taken in turn from
    ''' prin.WKintPrnOptTeach. Those that fTChave rejects, those that just served the same class and
    ''' those ahead of their quota pace are skipped.
    ''' </summary>
    Public Sub subCreateJ()
        Dim i As Integer
        Dim j As Integer
        Dim m As Integer
        Dim k As Integer
        Dim n As Integer
        Dim jid As Integer
        Dim JID2 As Integer
        Dim Ltem As Integer
        Dim C2 As Integer

        Call FindShikenAndCreate(Ltem)

        Dim NaMax As Integer

        ' Rebuilt on every call so that currently blocked cells are counted. If an exception
        ' occurs, the entries added so far remain.
        Try
            TT_and_Kinsei = New Dictionary(Of Integer, Integer)
            For j = 1 To gintTeach
                Dim aPoint As Integer = 0
                For k = 1 To gintDay
                    For m = 1 To gintHour
                        If Teach(j).iOPT.iNM(k, m) > 89 Then
                            aPoint += 1
                        End If
                    Next
                Next
                TT_and_Kinsei.Add(j, aPoint)
            Next
        Catch ex As Exception

        End Try

        ' NaMax counts the usable cells in the base grid, and fTChave rejects a teacher whose
        ' hours reach it. Example: 5 days of 6 hours, all set to 1, give 30.
        For i = 1 To gintDay
            For j = 1 To gintHour
                If gintKihon.iNM(i, j) = 1 Or gintKihon.iNM(i, j) = 9 Then
                    NaMax = NaMax + 1
                End If
            Next
        Next

        For j = 1 To prin.WKintPrnOptClass(0).iNum
            'カウントをリセット（カウント済み、の意味でつかう）
            prin.WKintPrnOptClass(j).iJUN = 0
        Next j

        ' Every teacher, and element 0 as the reference, gets the same quota: classes × days ×
        ' hours ÷ teachers, rounded to Integer. Example: 6 classes, 5 days, 6 hours and 9 teachers
        ' give 180 / 9 = 20; with 7 teachers, 25.7 becomes 26.
        For j = 0 To prin.WKintPrnOptTeach(0).iNum
            prin.WKintPrnOptTeach(j).iCNT = (prin.WKintPrnOptClass(0).iNum * gintDay * gintHour) / prin.WKintPrnOptTeach(0).iNum + 0
        Next

        ' k and jid persist across all cells, so the rotation continues from the last teacher used
        ' instead of restarting each period.
        k = 0
        jid = 1
        C2 = 0
        JID2 = 0

        For i = 1 To gintDay
            For j = 1 To gintHour
                If gintKihon.iNM(i, j) = 1 Or gintKihon.iNM(i, j) = 9 Then
                    ' The loop runs exactly once per listed class and k wraps, so every cell
                    ' visits the classes in list order 1 to n.
                    For m = 1 To prin.WKintPrnOptClass(0).iNum
                        k = k + 1
                        If k > prin.WKintPrnOptClass(0).iNum Then k = 1

                        ' FLG > 0 selects the classes chosen in the print options, and the class's
                        ' own grid must hold 1 in this cell.
                        If prin.WKintPrnOptClass(k).FLG > 0 And Class_Renamed(prin.WKintPrnOptClass(k).iNum).iOPT.iNM(i, j) = 1 Then
                            ' Moving on by one before checking spreads consecutive cells over
                            ' different teachers.
                            jid = jid + 1
                            If jid > prin.WKintPrnOptTeach(0).iNum Then jid = 1

                            ' JID2 remembers where the search started, and C2 counts arrivals at
                            ' it.
                            C2 = 0
                            JID2 = jid
                            ' Skips the teacher while fTChave returns 0, while its iJUN shows it
                            ' last served this same class, or while its remaining quota share is
                            ' at or below the share of days left. C2 becomes 1 on the first skip
                            ' and 2 on returning to the start; after that, only the same-class
                            ' rule still applies. Example: on day 2 of 5, (5-2)/5 = 0.6, so a
                            ' teacher with 11 of 20 left (0.55) is skipped.
                            While (fTChave(prin.WKintPrnOptTeach(jid).iNum, _
                                prin.WKintPrnOptClass(k).iNum, NaMax) = 0 And C2 < 2) _
                                    Or prin.WKintPrnOptTeach(jid).iJUN = prin.WKintPrnOptClass(k).iNum _
                                    Or (prin.WKintPrnOptTeach(jid).iCNT / prin.WKintPrnOptTeach(0).iCNT <= (gintDay - i) / gintDay And C2 < 2)
                                If JID2 = jid Then
                                    C2 = C2 + 1
                                End If
                                jid = jid + 1
                                If jid > prin.WKintPrnOptTeach(0).iNum Then jid = 1
                            End While

                            ' Records the pairing in both directions so the next cell can avoid
                            ' repeating it, and uses up one unit of the teacher's quota.
                            prin.WKintPrnOptClass(k).iJUN = prin.WKintPrnOptTeach(jid).iNum
                            prin.WKintPrnOptTeach(jid).iJUN = prin.WKintPrnOptClass(k).iNum
                            prin.WKintPrnOptTeach(jid).iCNT = prin.WKintPrnOptTeach(jid).iCNT - 1

                            ' JUGYO keeps one initialised spare slot past the last entry, as the
                            ' other appends in this module do.
                            gintJyugyo = gintJyugyo + 1
                            ReDim Preserve JUGYO(gintJyugyo + 1)
                            JUGYO(gintJyugyo + 1).Initialize()

                            ' The entry covers one period (numMAX 1) for one class. The room
                            ' defaults to the class number and is then replaced by the room whose
                            ' trimmed name equals the class name.
                            JUGYO(gintJyugyo) = New TblAllJYUGYO(True)
                            JUGYO(gintJyugyo).iOPT = gintKihon.iNM.Clone
                            JUGYO(gintJyugyo).strName = "試験監督"

                            JUGYO(gintJyugyo).strName1 = "試験監督"
                            JUGYO(gintJyugyo).strName2 = "試験監督"
                            JUGYO(gintJyugyo).numMAX = 1
                            Mid(JUGYO(gintJyugyo).CRLT(0).jFlg, 1, 1) = "○"
                            JUGYO(gintJyugyo).CRLT(0).intC = prin.WKintPrnOptClass(k).iNum
                            JUGYO(gintJyugyo).CRLT(0).intR = prin.WKintPrnOptClass(k).iNum

                            For n = 1 To gintRoom
                                If Trim(Room(n).strName) = Trim(Class_Renamed(JUGYO(gintJyugyo).CRLT(0).intC).strName) Then
                                    JUGYO(gintJyugyo).CRLT(0).intR = n
                                    Exit For
                                End If
                            Next
                            JUGYO(gintJyugyo).CRLT(0).intL = Ltem
                            JUGYO(gintJyugyo).CRLT(0).intT = prin.WKintPrnOptTeach(jid).iNum
                            ' intJnum equal to intKnum marks period 1 as the start of a block,
                            ' which subJyugyoPut2 relies on when measuring runs.
                            JUGYO(gintJyugyo).intNKJH(1).intJnum = 1
                            JUGYO(gintJyugyo).intNKJH(1).intKnum = 1
                            JUGYO(gintJyugyo).intNKJH(1).intHOPT = 10
                        End If
                    Next m
                End If
            Next j
        Next i

    End Sub
    ''' <summary>
    ''' Works like subCreateJ but goes class by class. For each listed class it scans all usable
    ''' cells and keeps the current teacher until that teacher's remaining quota falls below 60
    ''' percent. It asks fTChave2 (kind 1) or fTChave3 (kind 2) to accept the teacher; any other
    ''' kind takes the current teacher without a check. classonly is passed through to both checks.
    ''' </summary>
    Public Sub subCreateJ2(ByVal classonly As Boolean, ByVal kind As Integer)

        Dim i As Integer
        Dim j As Integer
        Dim m As Integer
        Dim k As Integer
        Dim n As Integer
        Dim jid As Integer
        Dim Ltem As Integer
        Dim C2 As Integer
        Dim sUm As Integer
        Dim TID As Integer
        Dim NaMax As Integer

        NaMax = 0

        Call FindShikenAndCreate(Ltem)

        Try
            TT_and_Kinsei = New Dictionary(Of Integer, Integer)
            For j = 1 To gintTeach
                Dim aPoint As Integer = 0
                For k = 1 To gintDay
                    For m = 1 To gintHour
                        If Teach(j).iOPT.iNM(k, m) > 89 Then
                            aPoint += 1
                        End If
                    Next
                Next
                TT_and_Kinsei.Add(j, aPoint)
            Next
        Catch ex As Exception

        End Try


        For i = 1 To gintDay
            For j = 1 To gintHour
                If gintKihon.iNM(i, j) = 1 Or gintKihon.iNM(i, j) = 9 Then
                    NaMax = NaMax + 1
                End If
            Next
        Next

        For j = 1 To prin.WKintPrnOptClass(0).iNum
            'カウントをリセット（カウント済み、の意味でつかう）
            prin.WKintPrnOptClass(j).iJUN = 0
        Next j

        For j = 0 To prin.WKintPrnOptTeach(0).iNum
            prin.WKintPrnOptTeach(j).iCNT = (prin.WKintPrnOptClass(0).iNum * gintDay * gintHour) / prin.WKintPrnOptTeach(0).iNum + 0
        Next

        k = 0
        jid = 1
        C2 = 0
        sUm = 0

        ' Unlike subCreateJ, the class is the outer loop, and k runs once from 1 to n.
        For m = 1 To prin.WKintPrnOptClass(0).iNum
            k = k + 1
            If k > prin.WKintPrnOptClass(0).iNum Then k = 1
            ' iCNTMAX and iCNTMIN span the fTChaveCNT results of 0 or more for this class. With no
            ' such result they stay at 0 and 99.
            iCNTMAX = 0
            iCNTMIN = 99
            For TID = 1 To prin.WKintPrnOptTeach(0).iNum
                Dim aCNT As Integer = fTChaveCNT(prin.WKintPrnOptTeach(TID).iNum, prin.WKintPrnOptClass(k).iNum)
                If aCNT >= 0 Then
                    If iCNTMAX < aCNT Then
                        iCNTMAX = aCNT
                    End If
                    If iCNTMIN > aCNT Then
                        iCNTMIN = aCNT
                    End If
                End If
            Next

            For i = 1 To gintDay
                For j = 1 To gintHour
                    If gintKihon.iNM(i, j) = 1 Or gintKihon.iNM(i, j) = 9 Then
                        If prin.WKintPrnOptClass(k).FLG > 0 And Class_Renamed(prin.WKintPrnOptClass(k).iNum).iOPT.iNM(i, j) = 1 Then
                            ' Example: with a quota of 20, a teacher keeps the class for 9 cells;
                            ' at 11 of 20 left (0.55 < 0.6) the next teacher becomes the
                            ' candidate.
                            If (prin.WKintPrnOptTeach(jid).iCNT) / (prin.WKintPrnOptTeach(0).iCNT) < 0.6 Then
                                jid = jid + 1
                                If jid > prin.WKintPrnOptTeach(0).iNum Then
                                    jid = 1
                                End If
                            End If
                            C2 = 0

                            ' C2 is passed as rCount, so each full wrap through the teacher list
                            ' relaxes the checks. When C2 reaches 3 the loop stops, and the
                            ' teacher at position 1 is taken.
                            While ((kind = 1 AndAlso fTChave2(prin.WKintPrnOptTeach(jid).iNum,
                                prin.WKintPrnOptClass(k).iNum, C2, classonly, NaMax) = 0) _
                                    OrElse (kind = 2 AndAlso fTChave3(prin.WKintPrnOptTeach(jid).iNum,
                                prin.WKintPrnOptClass(k).iNum, C2, classonly, NaMax) = 0)) And C2 <= 2
                                jid = jid + 1
                                ' Each wrap recomputes the bounds from the JUGYO list as it
                                ' stands.
                                If jid > prin.WKintPrnOptTeach(0).iNum Then
                                    jid = 1
                                    C2 = C2 + 1
                                    iCNTMAX = 0
                                    iCNTMIN = 99
                                    For TID = 1 To prin.WKintPrnOptTeach(0).iNum
                                        Dim aCNT As Integer = fTChaveCNT(prin.WKintPrnOptTeach(TID).iNum, prin.WKintPrnOptClass(k).iNum)
                                        If aCNT >= 0 Then
                                            If iCNTMAX < aCNT Then
                                                iCNTMAX = aCNT
                                            End If
                                            If iCNTMIN > aCNT Then
                                                iCNTMIN = aCNT
                                            End If
                                        End If
                                    Next
                                End If
                            End While

                            ' Here iJUN is set to each item's own number, not to its partner as in
                            ' subCreateJ.
                            prin.WKintPrnOptClass(k).iJUN = prin.WKintPrnOptClass(k).iNum
                            prin.WKintPrnOptTeach(jid).iJUN = prin.WKintPrnOptTeach(jid).iNum
                            prin.WKintPrnOptTeach(jid).iCNT = prin.WKintPrnOptTeach(jid).iCNT - 1

                            gintJyugyo = gintJyugyo + 1
                            ReDim Preserve JUGYO(gintJyugyo + 1)
                            JUGYO(gintJyugyo + 1).Initialize()
                            JUGYO(gintJyugyo) = New TblAllJYUGYO(True)
                            JUGYO(gintJyugyo).iOPT = gintKihon.iNM.Clone
                            JUGYO(gintJyugyo).strName = "試験監督"
                            JUGYO(gintJyugyo).strName1 = "試験監督"
                            JUGYO(gintJyugyo).strName2 = "試験監督"
                            JUGYO(gintJyugyo).numMAX = 1
                            Mid(JUGYO(gintJyugyo).CRLT(0).jFlg, 1, 1) = "○"
                            JUGYO(gintJyugyo).CRLT(0).intC = prin.WKintPrnOptClass(k).iNum
                            JUGYO(gintJyugyo).CRLT(0).intR = prin.WKintPrnOptClass(k).iNum

                            For n = 1 To gintRoom
                                If Trim(Room(n).strName) = Trim(Class_Renamed(JUGYO(gintJyugyo).CRLT(0).intC).strName) Then
                                    JUGYO(gintJyugyo).CRLT(0).intR = n
                                    Exit For
                                End If
                            Next
                            JUGYO(gintJyugyo).CRLT(0).intL = Ltem
                            JUGYO(gintJyugyo).CRLT(0).intT = prin.WKintPrnOptTeach(jid).iNum
                            JUGYO(gintJyugyo).intNKJH(1).intJnum = 1
                            JUGYO(gintJyugyo).intNKJH(1).intKnum = 1
                            JUGYO(gintJyugyo).intNKJH(1).intHOPT = 10
                        End If
                    End If
                Next j
            Next i
        Next m

    End Sub
    ''' <summary>
    ''' Counts the hours TT already holds: one for each JUGYO entry whose CRLT(0).intT is TT,
    ''' whatever its numMAX, and one for each Sentaku group naming TT in any slot. The count is
    ''' returned as it is when TT already serves CC in HnJUGYO or in an HnSENTAKU group holding
    ''' both. Otherwise it is negated when the trimmed grades of teacher and class differ. Example:
    ''' 4 hours, no earlier pairing and another grade give -4.
    ''' </summary>
    Public Function fTChaveCNT(ByVal TT As Integer, ByVal CC As Integer) As Integer
        Dim j As Integer
        Dim m As Integer
        Dim k As Integer
        Dim cHOURcount As Integer

        fTChaveCNT = 0
        k = 0
        cHOURcount = 0

        If gintJyugyo > 0 Then
            For m = 1 To gintJyugyo
                If JUGYO(m).CRLT(0).intT = TT Then
                    cHOURcount = cHOURcount + 1
                    If JUGYO(m).CRLT(0).intC = CC Then
                        k = k + 1
                    End If
                End If
            Next
        End If
        If gintSJyugyo > 0 Then
            For j = 1 To gintSJyugyo
                Dim tmpMax As Integer = Sentaku(j).intCRLTMAX
                For m = 1 To tmpMax
                    If Sentaku(j).CRLT(m).intT = TT Then
                        cHOURcount = cHOURcount + 1
                        Exit For
                    End If
                Next
            Next
        End If

        fTChaveCNT = cHOURcount

        For m = 1 To HnJUGYO(0).intNum
            If HnJUGYO(m).CRLT(0).intC = CC And HnJUGYO(m).CRLT(0).intT = TT Then
                Exit Function
            End If
        Next
        For j = 1 To HnSENTAKU(0).intNum
            Dim tmpMax As Integer = HnSENTAKU(j).intCRLTMAX
            For m = 1 To tmpMax
                If HnSENTAKU(j).CRLT(m).intT = TT Then
                    ' Setting m to 99 and leaving the loop marks a match; without a match, m ends
                    ' at tmpMax + 1.
                    m = 99
                    Exit For
                End If
            Next
            If m >= 99 Then
                tmpMax = HnSENTAKU(j).intCRLTMAX
                For m = 1 To tmpMax
                    If HnSENTAKU(j).CRLT(m).intC = CC Then
                        Exit Function
                    End If
                Next
            End If
        Next

        ' Zero hours with a grade mismatch still returns 0, which subCreateJ2 counts like a
        ' same-grade result.
        If Trim(Teach(TT).strZoku1) <> Trim(Class_Renamed(CC).strZoku1) Then
            fTChaveCNT = -fTChaveCNT
        End If

    End Function
    ''' <summary>
    ''' Returns 0 to reject TT for class CC. When HnJUGYO or HnSENTAKU holds no entries, only grades
    ''' decide: 2 when the trimmed grades match, 9 when either is blank, else 0. Otherwise TT is
    ''' rejected when it already serves CC more than gintDay - 1 times or its hours reach totalDH.
    ''' It returns 1 only for an earlier pairing with CC in the saved lists.
    ''' </summary>
    Public Function fTChave(ByVal TT As Integer, ByVal CC As Integer, ByVal totalDH As Integer) As Integer

        fTChave = 0

        If HnJUGYO(0).intNum = 0 Or HnSENTAKU(0).intNum = 0 Then
            If Trim(Teach(TT).strZoku1) = Trim(Class_Renamed(CC).strZoku1) Then
                fTChave = 2
            ElseIf Trim(Teach(TT).strZoku1) = "" Or Trim(Class_Renamed(CC).strZoku1) = "" Then
                fTChave = 9
            End If
            Exit Function
        End If

        Dim j As Integer
        Dim m As Integer
        Dim k As Integer
        Dim cHOURcount As Integer

        fTChave = 0
        k = 0
        cHOURcount = 0

        If gintJyugyo > 0 Then
            For m = 1 To gintJyugyo
                If JUGYO(m).CRLT(0).intT = TT Then
                    cHOURcount = cHOURcount + 1
                    If JUGYO(m).CRLT(0).intC = CC Then
                        k = k + 1
                    End If
                End If
            Next
        End If
        ' Example: with 5 days, a teacher already on 5 entries for this class is rejected.
        If k > gintDay - 1 Then
            Exit Function
        End If

        If gintSJyugyo > 0 Then
            For j = 1 To gintSJyugyo
                Dim tmpMax As Integer = Sentaku(j).intCRLTMAX
                For m = 1 To tmpMax
                    If Sentaku(j).CRLT(m).intT = TT Then
                        cHOURcount = cHOURcount + 1
                        Exit For
                    End If
                Next
            Next


        End If

        ' Blocked cells from TT_and_Kinsei count as hours already taken. The dictionary has to be
        ' built by subCreateJ or subCreateJ2 before this runs.
        If TT_and_Kinsei.ContainsKey(TT) Then

            cHOURcount = cHOURcount + TT_and_Kinsei(TT)
        End If


        ' Example: totalDH 30, with 25 counted hours plus 5 blocked cells, makes 30 and a
        ' rejection.
        If cHOURcount >= totalDH Then
            Exit Function
        End If

        For m = 1 To HnJUGYO(0).intNum
            If HnJUGYO(m).CRLT(0).intC = CC And HnJUGYO(m).CRLT(0).intT = TT Then
                fTChave = 1
                Exit Function
            End If
        Next


        ' A saved group counts as a pairing when TT appears in one slot and CC in any slot of the
        ' same group.
        For j = 1 To HnSENTAKU(0).intNum
            Dim tmpMax As Integer = HnSENTAKU(j).intCRLTMAX
            For m = 1 To tmpMax
                If HnSENTAKU(j).CRLT(m).intT = TT Then
                    m = 99
                    Exit For
                End If
            Next
            If m >= 99 Then
                tmpMax = HnSENTAKU(j).intCRLTMAX
                For m = 1 To tmpMax
                    If HnSENTAKU(j).CRLT(m).intC = CC Then
                        fTChave = 1
                        Exit Function
                    End If
                Next
            End If
        Next

        If Trim(Teach(TT).strZoku1) = Trim(Class_Renamed(CC).strZoku1) Then
        End If


    End Function
    ''' <summary>
    ''' Applies the same hour and repeat limits as fTChave, then a balance rule. It returns 1 for an
    ''' earlier pairing in the saved lists, 2 when classOnly is False, the grades match and rCount
    ''' is above 0, and 0 otherwise. So on the first pass only earlier pairings pass, and same-grade
    ''' teachers are added from the second pass on.
    ''' </summary>
    Public Function fTChave2(ByVal TT As Integer, ByVal CC As Integer, ByVal rCount As Integer, ByVal classOnly As Boolean, ByVal totalDH As Integer) As Integer
        fTChave2 = 0
        Dim j As Integer
        Dim m As Integer
        Dim k As Integer
        Dim cHourCount As Integer

        k = 0
        cHourCount = 0

        If gintJyugyo > 0 Then
            For m = 1 To gintJyugyo
                If JUGYO(m).CRLT(0).intT = TT Then
                    cHourCount = cHourCount + 1

                    If JUGYO(m).CRLT(0).intC = CC Then
                        k = k + 1
                    End If
                End If
            Next
        End If
        If k > gintDay - 1 Then
            Exit Function
        End If

        If gintSJyugyo > 0 Then
            For j = 1 To gintSJyugyo
                Dim tmpMax As Integer = Sentaku(j).intCRLTMAX
                For m = 1 To tmpMax
                    If Sentaku(j).CRLT(m).intT = TT Then
                        cHourCount = cHourCount + 1
                        Exit For
                    End If
                Next
            Next
        End If
        If TT_and_Kinsei.ContainsKey(TT) Then

            cHourCount = cHourCount + TT_and_Kinsei(TT)
        End If

        If cHourCount >= totalDH Then
            Exit Function
        End If

        ' While rCount is 0 or 1, a teacher at or above iCNTMAX is turned away if some teacher has
        ' fewer hours. cHourCount here includes TT_and_Kinsei cells, but the bounds come from
        ' fTChaveCNT, which does not add them. Example: 12 hours, iCNTMAX 10 and iCNTMIN 4 give 0
        ' on the first two passes.
        If cHourCount >= iCNTMAX Then
            If iCNTMIN < cHourCount And (rCount <= 1) Then
                fTChave2 = 0
                Exit Function
            Else
                cHourCount = cHourCount

            End If
        End If

        ' The first saved single entry that pairs TT with CC is enough, as long as the intNOCount
        ' filter lets its lesson count.
        For m = 1 To HnJUGYO(0).intNum
            If ((Lesson(HnJUGYO(m).CRLT(0).intL).intNOCount <= 0) OrElse (IntIgnoreNoCount <= 0)) AndAlso HnJUGYO(m).CRLT(0).intC = CC And HnJUGYO(m).CRLT(0).intT = TT Then
                fTChave2 = 1
                Exit Function
            End If
        Next


        For j = 1 To HnSENTAKU(0).intNum
            Dim tmpMax As Integer = HnSENTAKU(j).intCRLTMAX
            For m = 1 To tmpMax
                If ((Lesson(HnSENTAKU(j).CRLT(m).intL).intNOCount <= 0) OrElse (IntIgnoreNoCount <= 0)) AndAlso HnSENTAKU(j).CRLT(m).intT = TT Then
                    m = 99
                    Exit For

                End If
            Next
            If m >= 99 Then
                tmpMax = HnSENTAKU(j).intCRLTMAX
                For m = 1 To tmpMax
                    If ((Lesson(HnSENTAKU(j).CRLT(m).intL).intNOCount <= 0) OrElse (IntIgnoreNoCount <= 0)) AndAlso HnSENTAKU(j).CRLT(m).intC = CC Then
                        fTChave2 = 1
                        Exit Function
                    End If
                Next
            End If
        Next

        ' Same-grade acceptance needs at least one full wrap (rCount > 0) and is turned off
        ' entirely by classOnly.
        If classOnly = False AndAlso Trim(Teach(TT).strZoku1) = Trim(Class_Renamed(CC).strZoku1) And rCount > 0 Then
            fTChave2 = 2

        End If

    End Function
    ''' <summary>
    ''' Mirrors fTChave2's preference. After the same hour, repeat and balance checks, it returns 1
    ''' unless TT already serves CC in a counted saved entry or group, or TT shares CC's trimmed
    ''' grade. classOnly is not read.
    ''' </summary>
    Public Function fTChave3(ByVal TT As Integer, ByVal CC As Integer, ByVal rCount As Integer, ByVal classOnly As Boolean, ByVal totalDH As Integer) As Integer
        fTChave3 = 0
        Dim j As Integer
        Dim m As Integer
        Dim k As Integer
        Dim cHourCount As Integer

        k = 0
        cHourCount = 0

        If gintJyugyo > 0 Then
            For m = 1 To gintJyugyo
                If JUGYO(m).CRLT(0).intT = TT Then
                    cHourCount = cHourCount + 1

                    If JUGYO(m).CRLT(0).intC = CC Then
                        k = k + 1
                    End If
                End If
            Next
        End If
        If k > gintDay - 1 Then
            Exit Function
        End If

        If gintSJyugyo > 0 Then
            For j = 1 To gintSJyugyo
                Dim tmpMax As Integer = Sentaku(j).intCRLTMAX
                For m = 1 To tmpMax
                    If Sentaku(j).CRLT(m).intT = TT Then
                        cHourCount = cHourCount + 1
                        Exit For
                    End If
                Next
            Next

        End If
        If TT_and_Kinsei.ContainsKey(TT) Then

            cHourCount = cHourCount + TT_and_Kinsei(TT)
        End If

        If cHourCount >= totalDH Then
            Exit Function
        End If

        If cHourCount >= iCNTMAX Then
            If iCNTMIN < cHourCount And (rCount <= 1) Then
                fTChave3 = 0
                Exit Function
            Else
                cHourCount = cHourCount

            End If
        End If

        ' Starts as accepted, and the loops below can only lower the result to 0.
        fTChave3 = 1

        For m = 1 To HnJUGYO(0).intNum
            ' Rejects when this saved entry counts (the intNOCount filter does not skip it) and
            ' pairs TT with CC, or when teacher and class share a grade. The grade test sits
            ' inside the loop, so it applies only when HnJUGYO holds at least one entry.
            If Not (((Lesson(HnJUGYO(m).CRLT(0).intL).intNOCount > 0) AndAlso (IntIgnoreNoCount > 0)) OrElse (HnJUGYO(m).CRLT(0).intC <> CC Or HnJUGYO(m).CRLT(0).intT <> TT)) OrElse Trim(Teach(TT).strZoku1) = Trim(Class_Renamed(CC).strZoku1) Then
                fTChave3 = 0
                Exit Function
            End If

        Next

        ' A saved group that holds TT in one counted slot and CC in another also rejects.
        For j = 1 To HnSENTAKU(0).intNum
            Dim tmpMax As Integer = HnSENTAKU(j).intCRLTMAX
            For m = 1 To tmpMax
                If ((Lesson(HnSENTAKU(j).CRLT(m).intL).intNOCount <= 0) OrElse (IntIgnoreNoCount <= 0)) AndAlso HnSENTAKU(j).CRLT(m).intT = TT Then
                    m = 99
                    Exit For
                End If
            Next
            If m >= 99 Then
                tmpMax = HnSENTAKU(j).intCRLTMAX
                For m = 1 To tmpMax
                    If ((Lesson(HnSENTAKU(j).CRLT(m).intL).intNOCount <= 0) OrElse (IntIgnoreNoCount <= 0)) AndAlso HnSENTAKU(j).CRLT(m).intC = CC Then
                        fTChave3 = 0
                        Exit Function
                    End If
                Next
            End If
        Next

    End Function
    ''' <summary>
    ''' Lists in tNen(NN).iTT, from index 1 with the count in element 0, every teacher that fTCLhave
    ''' links to any class of grade slot NN with lesson LL. Exit For stops at the first matching
    ''' class, so each teacher appears once. LL is not changed.
    ''' </summary>
    Public Sub sNLThave(ByVal NN As Integer, ByRef LL As Integer)
        Dim i As Integer
        Dim CC As Integer
        Dim j As Integer

        tNen(NN).iTT(0) = 0

        For j = 1 To gintTeach
            For i = 1 To tNen(NN).iCC(0)
                CC = tNen(NN).iCC(i)
                ' fTCLhave returns an Integer, and any non-zero value counts as True here.
                If fTCLhave(j, CC, LL) Then
                    tNen(NN).iTT(0) = tNen(NN).iTT(0) + 1
                    tNen(NN).iTT(tNen(NN).iTT(0)) = j
                    Exit For
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Returns 1 when a saved single entry has TT, CC and LL in its CRLT(0). It also returns 1 when
    ''' one saved group holds TT, CC and LL in any of its slots, not necessarily the same one. It
    ''' always returns 0 when either saved list is empty.
    ''' </summary>
    Public Function fTCLhave(ByVal TT As Integer, ByVal CC As Integer, ByVal LL As Integer) As Integer

        fTCLhave = 0

        If HnJUGYO(0).intNum = 0 Or HnSENTAKU(0).intNum = 0 Then
            Exit Function
        End If

        Dim i As Integer
        Dim j As Integer

        '同じ授業を探し、先生と科目を探す
        For i = 1 To HnJUGYO(0).intNum
            If HnJUGYO(i).CRLT(0).intC = CC And HnJUGYO(i).CRLT(0).intT = TT And HnJUGYO(i).CRLT(0).intL = LL Then
                fTCLhave = 1
                Exit Function
            End If
        Next

        ' The loop variable doubles as a found flag: it is set to 99 on a match, and otherwise it
        ' ends at intCRLTMAX + 1.
        For j = 1 To HnSENTAKU(0).intNum
            For i = 1 To HnSENTAKU(j).intCRLTMAX
                If HnSENTAKU(j).CRLT(i).intT = TT Then
                    i = 99
                    Exit For
                End If
            Next
            If i >= 99 Then
                For i = 1 To HnSENTAKU(j).intCRLTMAX
                    If HnSENTAKU(j).CRLT(i).intC = CC Then
                        i = 99
                        Exit For
                    End If
                Next

                If i >= 99 Then
                    For i = 1 To HnSENTAKU(j).intCRLTMAX
                        If HnSENTAKU(j).CRLT(i).intL = LL Then
                            fTCLhave = 1
                            Exit Function
                        End If
                    Next
                End If
            End If
        Next

    End Function
    ''' <summary>
    ''' Works like fTCLhave without the teacher: returns 1 when a saved entry or group links class
    ''' CC with lesson LL, and always 0 when either saved list is empty.
    ''' </summary>
    Public Function fCLhave(ByVal CC As Integer, ByVal LL As Integer) As Integer

        fCLhave = 0
        If HnJUGYO(0).intNum = 0 Or HnSENTAKU(0).intNum = 0 Then
            Exit Function
        End If

        Dim i As Integer
        Dim j As Integer


        '同じ授業を探し、　担任が入っていればすぐ　OK
        For i = 1 To HnJUGYO(0).intNum
            If HnJUGYO(i).CRLT(0).intC = CC And HnJUGYO(i).CRLT(0).intL = LL Then
                fCLhave = 1
                Exit Function
            End If
        Next

        '同じ授業を探し、　担任もOK
        For j = 1 To HnSENTAKU(0).intNum
            For i = 1 To HnSENTAKU(j).intCRLTMAX
                If HnSENTAKU(j).CRLT(i).intC = CC Then
                    i = 99
                    Exit For
                End If
            Next
            If i >= 99 Then
                For i = 1 To HnSENTAKU(j).intCRLTMAX
                    If HnSENTAKU(j).CRLT(i).intL = LL Then
                        fCLhave = 1
                        Exit Function
                    End If
                Next
            End If
        Next

    End Function
    ''' <summary>
    ''' Returns 1 when CC is in the class list of any grade slot from 1 to GintNEN_MAX, as built by
    ''' Set_tNen.
    ''' </summary>
    Public Function fChave(ByVal CC As Integer) As Integer
        Dim i As Integer
        Dim j As Integer
        fChave = 0

        For i = 1 To GintNEN_MAX
            For j = 1 To tNen(i).iCC(0)
                If CC = tNen(i).iCC(j) Then
                    fChave = 1
                    Exit Function
                End If
            Next
        Next

    End Function
    ''' <summary>
    ''' Builds a map from grade index to the number of classes whose trimmed strZoku1, widened to
    ''' full-width with the Japanese locale, equals gstrNEN at that index. Example: classes 1 to 3
    ''' matching gstrNEN(2) and class 4 matching gstrNEN(5) give {2: 3, 5: 1}. Classes whose
    ''' strZoku1 is Nothing are skipped, and an exception keeps the entries added so far.
    ''' </summary>
    Private Sub SetDictionaryofGakunen(ByRef wkDictionary As Dictionary(Of Integer, Integer))
        Try
            wkDictionary = New Dictionary(Of Integer, Integer)
            If gintClass > 0 Then
                For i As Integer = 1 To gintClass
                    If Class_Renamed(i).strZoku1 IsNot Nothing Then
                        For j As Integer = 1 To GintNEN_MAX
                            If gstrNEN(j) = StrConv(Trim(Class_Renamed(i).strZoku1), VbStrConv.Wide, 1041) Then
                                If Not wkDictionary.ContainsKey(j) Then
                                    wkDictionary.Add(j, 1)
                                Else
                                    wkDictionary(j) += 1
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Replaces tKantan with the rows of a colon-separated text file. Each line holds up to seven
    ''' fields: grade, subjects, teachers, units, selection name, class split and entry ID. Comma
    ''' lists in the subject or teacher field turn one line into several rows. Unknown subject or
    ''' teacher names are appended to Lesson or Teach. Grades that the file names but no class holds
    ''' are reported afterwards through frmSetteiWZKantanFix.
    ''' </summary>
    Public Sub subJyugyoGet(ByVal sFilename As String)
        Dim aCurDir As String
        Dim aAddCount As Integer
        Dim m As Integer
        Dim aClassCount As Integer
        Dim aRet As Integer
        Dim aMsg(3) As String
        Dim dicUsed As New Dictionary(Of Integer, Integer)
        Dim listNotUsed As New List(Of Integer)
        Dim dicReplace As New Dictionary(Of Integer, Integer)
        Dim k As Integer
        Dim iFile As Integer
        Dim aWakeAll As String

        ' dicUsed counts the classes per grade before reading, so that grades the file names
        ' without any class can be spotted.
        SetDictionaryofGakunen(dicUsed)
        aCurDir = CurDir()
        aAddCount = 0
        TaninFLG = 0
        DummyFLG = 0
        IntKantanMAX = 0
        ReDim tKantan(IntKantanMAX + 1)
        intKsenMAX = 0
        ReDim strKSEN(intKsenMAX + 1)

        ' Open errors go to L1, and any later error goes to L0. Both show a message and end at L2,
        ' which closes the file and restores the current directory.
        On Error GoTo L1
        iFile = FreeFile()
        FileOpen(iFile, sFilename, OpenMode.Input)
        On Error GoTo L0
        Do While Not EOF(iFile)
            Dim aBuf As String = LineInput(iFile)
            Dim aSenWake As String
            Dim aRowCount As Integer
            Dim aSub As Object
            Dim aSubMax As Integer
            Dim aItem As Object
            Dim aItemMax As Integer
            Dim aText As String = aBuf

            ' Each tab, straight quote and curly quote becomes a space (the default separator of
            ' Join), and the ends are trimmed. Then 、 becomes a comma. Example: "1年"<TAB>:国語、数学
            ' becomes 1年 :国語,数学.
            aItem = Split(aText, vbTab)
            aText = Trim(Join(aItem))
            aItem = Split(aText, """")
            aText = Trim(Join(aItem))
            aItem = Split(aText, ChrW(&H201D))
            aText = Trim(Join(aItem))
            aItem = Split(aText, ChrW(&H201C))
            aText = Trim(Join(aItem))
            aItem = Split(aText, "、")
            aText = Trim(Join(aItem, ","))
            aItem = Nothing
            ' Splits into at most seven fields; any further colons stay inside the seventh field,
            ' the ID.
            aItem = Split(aText, ":", 7, CompareMethod.Text)
            aItemMax = UBound(aItem)
            aRowCount = 1
            ' aRowCount is the length of the longer of the subject and teacher lists; example:
            ' 国語,数学,英語 with two teachers gives 3 rows. A blank line, or a line without any colon,
            ' leaves aItem(1) out of range. That jumps to L0 and stops the read with the format
            ' message.
            If aItem(1) <> "" Then
                aSub = Split(aItem(1), ",", -1, CompareMethod.Text)
                aSubMax = UBound(aSub)
                If aSubMax + 1 > aRowCount Then
                    aRowCount = aSubMax + 1
                End If
            End If
            If aItem(2) <> "" Then
                aSub = Split(aItem(2), ",", -1, CompareMethod.Text)
                aSubMax = UBound(aSub)
                If aSubMax + 1 > aRowCount Then
                    aRowCount = aSubMax + 1
                End If
            End If

            If aItemMax >= 0 Then
                IntKantanMAX = IntKantanMAX + aRowCount
                ReDim Preserve tKantan(IntKantanMAX + 1)
                ' New rows are cleared first, and the units text starts as a full-width ０.
                For k = IntKantanMAX - aRowCount + 1 To IntKantanMAX
                    tKantan(k).iGakunen = 0
                    tKantan(k).iKamoku = 0
                    tKantan(k).iSen = 0
                    tKantan(k).iSensei = 0
                    tKantan(k).iTanni = 0
                    tKantan(k).sTanni = "０"
                    tKantan(k).sWake = ""
                    tKantan(k).JyugyoID = ""
                    ' The grade text is widened before lookup. An unmatched name leaves iGakunen
                    ' at 0. A matched grade that no class holds is added to listNotUsed once.
                    If Trim(aItem(0)) <> "" Then
                        For m = 1 To GintNEN_MAX
                            If gstrNEN(m) = StrConv(Trim(aItem(0)), VbStrConv.Wide, 1041) Then
                                tKantan(k).iGakunen = m
                                If Not dicUsed.ContainsKey(m) Then
                                    If Not listNotUsed.Contains(m) Then
                                        listNotUsed.Add(m)
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    Else
                        ' An empty grade field uses grade slot 16.
                        tKantan(k).iGakunen = 16
                    End If
                Next

                ' Counts the classes of this line's grade, compared without trimming or widening;
                ' the default split below uses this count.
                aClassCount = 0
                For m = 1 To gintClass
                    If Class_Renamed(m).strZoku1 = gstrNEN(tKantan(IntKantanMAX).iGakunen) Then
                        aClassCount = aClassCount + 1
                    End If
                Next

                '科目
                If aItemMax > 0 Then
                    If Trim(aItem(1)) <> "" Then
                        aSub = Split(aItem(1), ",", -1, CompareMethod.Text)
                        aSubMax = UBound(aSub)
                        ' k - IntKantanMAX + aRowCount is the row's 1-based position within this
                        ' line. Example: IntKantanMAX 10 and aRowCount 3 give positions 1 to 3 for
                        ' rows 8 to 10, read from aSub(0) to aSub(2).
                        For k = IntKantanMAX - aRowCount + 1 To IntKantanMAX
                            If k - IntKantanMAX + aRowCount <= aSubMax + 1 Then
                                For m = 1 To gintLesson
                                    If Trim(Lesson(m).strName) = Trim(aSub(k - IntKantanMAX + aRowCount - 1)) Then
                                        tKantan(k).iKamoku = m
                                        Exit For
                                    End If
                                Next
                                ' The lookup tries strName, then strName1. Only then does it
                                ' append a lesson that copies the base grid, with one spare array
                                ' slot.
                                If tKantan(k).iKamoku = 0 And Trim(aSub(k - IntKantanMAX + aRowCount - 1)) <> "" Then
                                    For m = 1 To gintLesson
                                        If Trim(Lesson(m).strName1) = Trim(aSub(k - IntKantanMAX + aRowCount - 1)) Then
                                            tKantan(k).iKamoku = m
                                            Exit For
                                        End If
                                    Next
                                    If tKantan(k).iKamoku = 0 And Trim(aSub(k - IntKantanMAX + aRowCount - 1)) <> "" Then
                                        gintLesson = gintLesson + 1
                                        tKantan(k).iKamoku = gintLesson
                                        aAddCount = aAddCount + 1
                                        aMsg(1) = "科目を追加"
                                        ReDim Preserve Lesson(gintLesson + 1)
                                        ReDim Preserve InLesson2020(gintLesson + 1)
                                        Lesson(gintLesson) = New tblLesson(True)
                                        Lesson(gintLesson).intNum = gintLesson
                                        Lesson(gintLesson).strName = Trim(aSub(k - IntKantanMAX + aRowCount - 1))
                                        Lesson(gintLesson).strName1 = Trim(aSub(k - IntKantanMAX + aRowCount - 1))
                                        Lesson(gintLesson).strName2 = Trim(aSub(k - IntKantanMAX + aRowCount - 1))
                                        Lesson(gintLesson).intSchool = GintGakkoFLG
                                        Lesson(gintLesson).intLEN = 1
                                        Lesson(gintLesson).iOPT.iNM = gintKihon.iNM.Clone
                                        InLesson2020(gintLesson) = New TblIN2020(True)
                                    End If
                                End If
                            Else
                                ' When the subject list is shorter, the remaining rows repeat the
                                ' previous row's subject.
                                tKantan(k).iKamoku = tKantan(k - 1).iKamoku
                            End If
                        Next
                    End If
                End If

                '先生
                If aItemMax > 1 Then
                    If Trim(aItem(2)) <> "" Then
                        aSub = Split(aItem(2), ",", -1, CompareMethod.Text)
                        aSubMax = UBound(aSub)
                        For k = IntKantanMAX - aRowCount + 1 To IntKantanMAX
                            If k - IntKantanMAX + aRowCount <= aSubMax + 1 Then
                                ' 担任 and ダミー are counted but are still looked up and, if missing,
                                ' added like any other teacher.
                                If Trim(aSub(k - IntKantanMAX + aRowCount - 1)) = "担任" Then
                                    TaninFLG = TaninFLG + 1
                                ElseIf Trim(aSub(k - IntKantanMAX + aRowCount - 1)) = "ダミー" Then
                                    DummyFLG = DummyFLG + 1
                                End If
                                For m = 1 To gintTeach
                                    If Trim(Teach(m).strName) = Trim(aSub(k - IntKantanMAX + aRowCount - 1)) Then
                                        tKantan(k).iSensei = m
                                        Exit For
                                    End If
                                Next
                                If tKantan(k).iSensei = 0 And Trim(aSub(k - IntKantanMAX + aRowCount - 1)) <> "" Then
                                    For m = 1 To gintTeach
                                        If Trim(Teach(m).strName1) = Trim(aSub(k - IntKantanMAX + aRowCount - 1)) Then
                                            tKantan(k).iSensei = m
                                            Exit For
                                        End If
                                    Next
                                    If tKantan(k).iSensei = 0 And Trim(aSub(k - IntKantanMAX + aRowCount - 1)) <> "" Then
                                        gintTeach = gintTeach + 1
                                        tKantan(k).iSensei = gintTeach
                                        aAddCount = aAddCount + 1
                                        aMsg(2) = "先生を追加"
                                        ReDim Preserve Teach(gintTeach + 1)
                                        ReDim Preserve InTeach2020(gintTeach + 1)
                                        Teach(gintTeach) = New tblTeach(gintKihon)
                                        Teach(gintTeach).intNum = gintTeach
                                        Teach(gintTeach).strName = Trim(aSub(k - IntKantanMAX + aRowCount - 1))
                                        Teach(gintTeach).strName1 = Trim(aSub(k - IntKantanMAX + aRowCount - 1))
                                        Teach(gintTeach).strName2 = Trim(aSub(k - IntKantanMAX + aRowCount - 1))
                                        Teach(gintTeach).intSchool = GintGakkoFLG
                                        Teach(gintTeach).intLEN = 1
                                        InTeach2020(gintTeach) = New TblIN2020(True)
                                    End If
                                End If
                            Else
                                ' When the teacher list is shorter, the remaining rows repeat the
                                ' previous row's teacher.
                                tKantan(k).iSensei = tKantan(k - 1).iSensei
                            End If
                        Next
                    End If
                End If

                '単位数
                If aItemMax > 2 Then
                    If Trim(aItem(3)) <> "" Then
                        For k = IntKantanMAX - aRowCount + 1 To IntKantanMAX
                            ' Val reads the leading number, so "3" and "3②" both give 3. A lone ②
                            ' or ③ gives 2 or 3, and any other text gives 0, which sets Iflg
                            ' below. The raw text stays in sTanni.
                            tKantan(k).iTanni = CInt(Val(Trim(aItem(3))))
                            If Trim(aItem(3)) = "②" Then
                                tKantan(k).iTanni = 2
                            ElseIf Trim(aItem(3)) = "③" Then
                                tKantan(k).iTanni = 3
                            End If
                            tKantan(k).sTanni = Trim(aItem(3))
                        Next
                    End If
                End If

                '選択
                aSenWake = ""
                ' A selection name not seen before is appended to strKSEN. A known name copies the
                ' split and units from the first earlier row with the same grade and selection, so
                ' all rows of one group share them.
                If aItemMax > 3 Then
                    If Trim(aItem(4)) <> "" Then
                        For k = IntKantanMAX - aRowCount + 1 To IntKantanMAX
                            For m = 1 To intKsenMAX
                                If Trim(strKSEN(m)) = Trim(aItem(4)) Then
                                    tKantan(k).iSen = m
                                    Exit For
                                End If
                            Next
                            If tKantan(k).iSen = 0 And Trim(aItem(4)) <> "" Then
                                intKsenMAX = intKsenMAX + 1
                                ReDim Preserve strKSEN(intKsenMAX + 1)
                                strKSEN(intKsenMAX) = Trim(aItem(4))
                                tKantan(k).iSen = intKsenMAX
                            Else
                                If k > 1 Then
                                    For m = 1 To k - 1
                                        If tKantan(m).iGakunen = tKantan(k).iGakunen And tKantan(m).iSen = tKantan(k).iSen Then
                                            aSenWake = tKantan(m).sWake
                                            tKantan(k).iTanni = tKantan(m).iTanni
                                            tKantan(k).sTanni = tKantan(m).sTanni
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                'クラス分け
                For k = IntKantanMAX - aRowCount + 1 To IntKantanMAX
                    If tKantan(k).iSen <> 0 And aSenWake <> "" Then
                        tKantan(k).sWake = aSenWake
                    Else
                        If aItemMax > 4 Then
                            If Trim(aItem(5)) <> "" Then
                                tKantan(k).sWake = Trim(aItem(5))
                            End If
                        ElseIf tKantan(k).iSen <> 0 And aSenWake <> "" Then
                            tKantan(k).sWake = aSenWake
                        End If
                        If tKantan(k).sWake = "" Then
                            aWakeAll = ""
                            For m = 1 To aClassCount
                                If aWakeAll = "" Then
                                    aWakeAll = CStr(m)
                                Else
                                    aWakeAll = aWakeAll & "," & CStr(m)
                                End If
                            Next
                            tKantan(k).sWake = aWakeAll
                        End If
                    End If

                    ' Without an ID field, the subject's name is used as the ID.
                    If aItemMax > 5 Then
                        If Trim(aItem(6)) <> "" Then
                            tKantan(k).JyugyoID = Trim(aItem(6))
                        Else
                            tKantan(k).JyugyoID = Trim(Lesson(tKantan(k).iKamoku).strName)
                        End If
                    Else
                        tKantan(k).JyugyoID = Trim(Lesson(tKantan(k).iKamoku).strName)
                    End If

                    If tKantan(k).iGakunen = 0 Or tKantan(k).iKamoku = 0 Or tKantan(k).iSensei = 0 Or tKantan(k).iTanni = 0 Or tKantan(k).sWake = "" Then
                        tKantan(k).Iflg = 1
                    End If
                    ' fKantanClass rewrites sWake in place, turning hyphens into commas for
                    ' non-selection rows and dropping bad members. sWakeback keeps the text as
                    ' read, and the return code is not used.
                    tKantan(k).sWakeback = tKantan(k).sWake
                    aRet = fKantanClass(tKantan(k).sWake, tKantan(k).iGakunen, tKantan(k).iSen)
                Next
            End If
        Loop
        FileClose(iFile)
        ChDir(aCurDir)
        ' The dialog appears only when the file names a grade that no class holds while some grade
        ' does have classes. dicReplace is handed over empty.
        If listNotUsed.Count > 0 AndAlso dicUsed.Count > 0 Then
            frmSetteiWZKantanFix.listNotUsedGakunens = listNotUsed
            frmSetteiWZKantanFix.dicUsedGakunens = dicUsed
            frmSetteiWZKantanFix.dicReplaceGakunens = dicReplace
            frmSetteiWZKantanFix.ShowDialog(mdi2020)
        End If
        On Error GoTo 0
        Exit Sub
' Reached on any error after the file is open, including a malformed line. Rows read before the
' error stay in tKantan.
L0:
        MessageBox.Show(mdi2020, "授業設定データファイルが読み込めません。ファイルの内容が壊れているか、違う形式のファイルが指定されています", "ファイル読み込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume L2
L1:
        MessageBox.Show(mdi2020, sFilename & "ファイルが開けません。", "ファイルオープンエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume L2
L2:
        FileClose(iFile)
        ChDir(aCurDir)
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Writes rows 1 to IntKantanMAX as grade:subject:teacher:units:selection:split:ID, the field
    ''' order subJyugyoGet reads. It writes the units text as read and the normalised split. Static
    ''' inProgress makes a nested call return 0 at once. The result is 0 on every path.
    ''' </summary>
    Public Function subJyugyoPut(ByVal sFilename As String) As Integer
        Static inProgress As Boolean
        Dim aCurDir As String
        Dim m As Integer
        Dim iFile As Integer
        Dim aLine As String

        If inProgress Then
            Exit Function
        End If
        inProgress = True
        subJyugyoPut = 0
        aCurDir = CurDir()
        On Error GoTo L0
        iFile = FreeFile()
        FileOpen(iFile, sFilename, OpenMode.Output)
        For m = 1 To IntKantanMAX
            aLine = ""
            aLine &= gstrNEN(tKantan(m).iGakunen)
            aLine = aLine & ":" & Trim(Lesson(tKantan(m).iKamoku).strName)
            aLine = aLine & ":" & Trim(Teach(tKantan(m).iSensei).strName)
            aLine = aLine & ":" & Trim(tKantan(m).sTanni)
            aLine = aLine & ":" & strKSEN(tKantan(m).iSen)
            aLine = aLine & ":" & tKantan(m).sWake
            aLine = aLine & ":" & tKantan(m).JyugyoID
            PrintLine(iFile, aLine)
        Next
        FileClose(iFile)
        ChDir(aCurDir)
        On Error GoTo 0
        inProgress = False
        Exit Function
' The cases follow the Visual Basic runtime error numbers: 53 file not found, 55 file already
' open, 57 device I/O, 61 disk full, 68 device unavailable, 70 permission denied, 71 disk not
' ready, 75 path/file access and 76 path not found. Every case resets gstrDESTPATH to
' gstrDataFileName.
L0:
        FileClose(iFile)
        Select Case Err.Number
            Case 53
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020, "指定されたファイルが見つかりません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                FileClose(iFile)
            Case 55
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020, "指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                FileClose(iFile)
            Case 57
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020, "デバイス I/O エラーが起きました。他のディスクを指定して、保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                FileClose(iFile)
            Case 61
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020, "ディスクの空き容量が不足しています。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                FileClose(iFile)
            Case 70
                gstrDESTPATH = gstrDataFileName
                ' Retry runs Resume, which repeats the statement that failed.
                If MessageBox.Show(mdi2020, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    subJyugyoPut = 0
                    Resume
                End If
                FileClose(iFile)
            Case 68, 71
                gstrDESTPATH = gstrDataFileName
                If MessageBox.Show(mdi2020, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    subJyugyoPut = 0
                    Resume
                End If
                FileClose(iFile)
            Case 75, 76
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020, "パスまたはフォルダが無効です。ディスクに書き込みできません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                MessageBox.Show(mdi2020, "保存の作業中にエラーが起きました。エラー原因を取り除いて、保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                gstrDESTPATH = gstrDataFileName
                FileClose(iFile)
        End Select
        inProgress = False
    End Function
    ''' <summary>
    ''' Exports the current timetable in the format subJyugyoGet reads. For each class in
    ''' prin.WKintPrnOptClass, it writes one line per JUGYO entry of that class and one per Sentaku
    ''' slot that holds it. Errors are not trapped here and reach the caller. The result is always
    ''' 0.
    ''' </summary>
    Public Function subJyugyoPut2(ByVal sFilename As String) As Integer
        Dim aPath As String
        Dim m As Integer
        Dim aRen As Integer
        Dim aRenMax As Integer
        Dim aNumMax As Integer
        Dim aTanni As String
        Dim aCurDir As String = CurDir()
        Dim aClass As Integer
        Dim k As Integer
        Dim iSen As Integer
        Dim aClsNo As Integer
        Dim aWake As String
        Dim aSenName() As String
        Dim n As Integer
        Dim aNen As String
        Dim iFile As Integer
        Dim aLine As String
        Dim p As Integer
        Dim q As Integer
        Dim aNo As Integer
        Dim aCls As Integer
        Dim aSame As Integer

        subJyugyoPut2 = 0
        ' fstrGetPathName turns the name into the output path, and an empty result ends the call
        ' without writing.
        aPath = fstrGetPathName(-4, sFilename)
        If aPath = "" Then
            Exit Function
        End If
        On Error GoTo 0
        On Error GoTo 0
        iFile = FreeFile()
        FileOpen(iFile, aPath, OpenMode.Output)
        If prin.WKintPrnOptClass(0).iNum > 0 Then
            For m = 1 To prin.WKintPrnOptClass(0).iNum
                aClass = prin.WKintPrnOptClass(m).iNum
                aNen = Class_Renamed(aClass).strZoku1
                ' aClsNo is the class's 1-based position among the classes sharing its strZoku1,
                ' the number that the split field uses. Example: classes 3, 5 and 8 in one grade
                ' give class 5 the number 2.
                aClsNo = 0
                For n = 1 To gintClass
                    If Class_Renamed(n).strZoku1 = Class_Renamed(aClass).strZoku1 Then
                        aClsNo = aClsNo + 1
                        If n = aClass Then
                            Exit For
                        End If
                    End If
                Next

                For k = 1 To gintJyugyo
                    If JUGYO(k).CRLT(0).intC = aClass Then
                        aNumMax = JUGYO(k).numMAX
                        aRen = 0
                        aRenMax = 0
                        ' aRenMax is the longest run of periods. A period whose intJnum equals
                        ' intKnum starts a run, and any other period extends it. Example:
                        ' (1,1),(1,2),(3,3) give runs of 1, 2 and 1, so three periods are written
                        ' as "3②", which subJyugyoGet's Val reads back as 3.
                        For n = 1 To aNumMax
                            If JUGYO(k).intNKJH(n).intJnum = JUGYO(k).intNKJH(n).intKnum Then
                                aRen = 1
                            Else
                                aRen = aRen + 1
                            End If
                            If aRen > aRenMax Then
                                aRenMax = aRen
                            End If
                        Next
                        aTanni = Trim(CStr(aNumMax))
                        If aRenMax = 2 Then
                            aTanni &= "②"
                        ElseIf aRenMax > 2 Then
                            aTanni &= "③"
                        End If
                        aLine = ""
                        aLine &= Trim(Class_Renamed(aClass).strZoku1)
                        aLine = aLine & ":" & Trim(Lesson(JUGYO(k).CRLT(0).intL).strName)
                        aLine = aLine & ":" & Trim(Teach(JUGYO(k).CRLT(0).intT).strName)
                        aLine = aLine & ":" & Trim(aTanni)
                        ' Single entries leave the selection field empty and put the class's own
                        ' number in the split field.
                        aLine = aLine & ":"
                        aLine = aLine & ":" & Trim(CStr(aClsNo))
                        aLine = aLine & ":" & Trim(JUGYO(k).strName)
                        PrintLine(iFile, aLine)
                    End If
                Next

                aClsNo = 0
                aSame = 0
                ' Selection names are rebuilt for every class. A repeated name gets the count of
                ' earlier equal names appended, so A, A becomes A, A1.
                ReDim aSenName(gintSJyugyo + 2)
                For iSen = 1 To gintSJyugyo
                    aSenName(iSen) = Sentaku(iSen).strName
                Next
                For iSen = 1 To gintSJyugyo
                    If iSen > 1 Then
                        aSame = 0
                        For p = 1 To iSen - 1
                            If aSenName(iSen) = aSenName(p) Then
                                aSame = aSame + 1
                            End If
                        Next
                        If aSame > 0 Then
                            aSenName(iSen) = Trim(aSenName(iSen)) & Trim(CStr(aSame))
                        End If
                    End If
                    For k = 1 To Sentaku(iSen).intCRLTMAX
                        If Sentaku(iSen).CRLT(k).intC = aClass Then
                            aNumMax = Sentaku(iSen).numMAX
                            aRen = 0
                            aRenMax = 0
                            For n = 1 To aNumMax
                                If Sentaku(iSen).intNKJH(n).intJnum = Sentaku(iSen).intNKJH(n).intKnum Then
                                    aRen = 1
                                Else
                                    aRen = aRen + 1
                                End If
                                If aRen > aRenMax Then
                                    aRenMax = aRen
                                End If
                            Next
                            aTanni = Trim(CStr(aNumMax))
                            ' Unlike single entries, a run longer than 3 adds no mark here.
                            Select Case aRenMax
                                Case 2
                                    aTanni &= "②"
                                Case 3
                                    aTanni &= "③"
                            End Select
                            ' The split lists, joined by "-", the positions of those group classes
                            ' that share this class's grade; classes of other grades are left out.
                            ' Example: group classes at positions 1 and 3 give "1-3".
                            aWake = ""
                            For n = 1 To Sentaku(iSen).intCRLTMAX
                                aNo = 0
                                aCls = Sentaku(iSen).CRLT(n).intC
                                If aNen = Class_Renamed(aCls).strZoku1 Then
                                    For q = 1 To gintClass
                                        If Class_Renamed(q).strZoku1 = Class_Renamed(aCls).strZoku1 Then
                                            aNo = aNo + 1
                                            If q = aCls Then
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    If n = Sentaku(iSen).intCRLTMAX Then
                                        aWake &= Trim(CStr(aNo))
                                    Else
                                        aWake = aWake & Trim(CStr(aNo)) & "-"
                                    End If
                                End If
                                aCls = 0
                            Next
                            ' A trailing hyphen is left when the last slot belongs to another
                            ' grade, so it is cut here.
                            If Right(aWake, 1) = "-" Then
                                aWake = Left(aWake, Len(aWake) - 1)
                            End If
                            aLine = ""
                            aLine &= Trim(Class_Renamed(aClass).strZoku1)
                            aLine = aLine & ":" & Trim(Lesson(Sentaku(iSen).CRLT(k).intL).strName)
                            aLine = aLine & ":" & Trim(Teach(Sentaku(iSen).CRLT(k).intT).strName)
                            aLine = aLine & ":" & Trim(aTanni)
                            aLine = aLine & ":" & Trim(aSenName(iSen))
                            aLine = aLine & ":" & aWake
                            aLine = aLine & ":" & Trim(Sentaku(iSen).JName(k))
                            PrintLine(iFile, aLine)
                        End If
                    Next
                Next
            Next
        End If
        FileClose(iFile)
        ChDir(aCurDir)
        If prin.GBolTextFile Then
            MessageBox.Show(mdi2020, "授業設定のデータを書き出しました", "授業設定出力")
        End If
        On Error GoTo 0
    End Function
    ''' <summary>
    ''' Writes a comma-separated line for each period held by each listed class, going day by day
    ''' and hour by hour. It covers JUGYO periods whose intDnum and intHnum match, and Sentaku
    ''' periods whose jFlg character at that position is ○ for the class's slot. prin.gintGakujiOpt
    ''' decides which of the 21 items go into which columns. Returns 0, or the error number when
    ''' writing fails and is not retried.
    ''' </summary>
    Public Function subJyugyoPutG(ByVal sFilename As String) As Integer
        Dim aPath As String
        Dim m As Integer
        Dim aCount As Integer
        Dim aCurDir As String
        Dim aClass As Integer
        Dim k As Integer
        Dim iSen As Integer
        Dim aLes As Integer
        Dim aRoom As Integer
        Dim aTea As Integer
        Dim aJnum As Integer
        Dim iHour As Integer
        Dim iDay As Integer
        Dim aItem(23) As String
        Dim aOut() As String
        Dim p As Integer
        Dim n As Integer
        Dim iFile As Integer
        Dim aSQ As String
        Dim aLine As String

        subJyugyoPutG = 0
        aCurDir = CurDir()
        ' Element 0 holds the number of chosen items; with none, nothing is written.
        If prin.gintGakujiOpt(0).iNum <= 0 Then
            MessageBox.Show(mdi2020, "出力項目がひとつも指定されていません", "出力設定エラー", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        End If
        aPath = fstrGetPathName(-8, sFilename)
        If aPath = "" Then
            Exit Function
        End If
        On Error GoTo L0
        iFile = FreeFile()
        FileOpen(iFile, aPath, OpenMode.Output)
        For iDay = 1 To gintDay
            For iHour = 1 To gintHour
                If prin.WKintPrnOptClass(0).iNum > 0 Then
                    For m = 1 To prin.WKintPrnOptClass(0).iNum
                        aClass = prin.WKintPrnOptClass(m).iNum
                        For k = 1 To gintJyugyo
                            If JUGYO(k).CRLT(0).intC = aClass Then
                                For n = 1 To JUGYO(k).numMAX
                                    If JUGYO(k).intDnum(n) = iDay And JUGYO(k).intHnum(n) = iHour Then
                                        ' aOut is recreated with 24 empty slots, so every line has
                                        ' 24 fields and unchosen columns stay empty.
                                        Array.Clear(aItem, 0, aItem.Length)
                                        Erase aOut
                                        ReDim aOut(23)
                                        aRoom = JUGYO(k).CRLT(0).intR
                                        aLes = JUGYO(k).CRLT(0).intL
                                        aTea = JUGYO(k).CRLT(0).intT
                                        ' Writes intSQ as two digits: 5 gives "05" and 123 gives
                                        ' "23".
                                        aSQ = Right("00" & Trim(CStr(JUGYO(k).CRLT(0).intSQ)), 2)
                                        aJnum = JUGYO(k).intNKJH(n).intJnum
                                        aItem(1) = Trim(Left(gstrYOUBI(iDay) & " ", 1))
                                        aItem(2) = Trim(gstrYOUBI(iDay))
                                        aItem(3) = Trim(gstrHour(iHour))
                                        aItem(4) = Trim(JUGYO(k).strName)
                                        aItem(5) = Trim(Class_Renamed(aClass).strName)
                                        aItem(6) = Trim(Room(aRoom).strName)
                                        aItem(7) = Trim(Lesson(aLes).strName)
                                        aItem(8) = Trim(Teach(aTea).strName)
                                        aItem(9) = Trim(Class_Renamed(aClass).strName1)
                                        aItem(10) = Trim(Room(aRoom).strName1)
                                        aItem(11) = Trim(Lesson(aLes).strName1)
                                        aItem(12) = Trim(Teach(aTea).strName1)
                                        aItem(13) = Trim(Class_Renamed(aClass).strName2)
                                        aItem(14) = Trim(Room(aRoom).strName2)
                                        aItem(15) = Trim(Lesson(aLes).strName2)
                                        aItem(16) = Trim(Teach(aTea).strName2)
                                        aItem(17) = ""
                                        aItem(18) = ""
                                        aItem(19) = ""
                                        ' Item 20 is the number of this entry's periods sharing
                                        ' the current period's intJnum, that is, the size of its
                                        ' block.
                                        aCount = 0
                                        For p = 1 To JUGYO(k).numMAX
                                            If aJnum = JUGYO(k).intNKJH(p).intJnum Then
                                                aCount = aCount + 1
                                            End If
                                        Next
                                        aItem(20) = Trim(CStr(aCount))
                                        aItem(21) = Trim(Lesson(aLes).strName1) & aSQ
                                        ' Item p goes to column iJUN - 1. Only iJUN 1 to 20 are
                                        ' used, so columns 20 to 23 stay empty, and a column
                                        ' chosen twice keeps the later item.
                                        For p = 1 To 21
                                            If prin.gintGakujiOpt(p).iJUN > 0 And prin.gintGakujiOpt(p).iJUN < 21 Then
                                                aOut(prin.gintGakujiOpt(p).iJUN - 1) = aItem(p)
                                            End If
                                        Next
                                        aLine = Join(aOut, ",")
                                        PrintLine(iFile, aLine)
                                    End If
                                Next
                            End If
                        Next

                        For iSen = 1 To gintSJyugyo
                            For k = 1 To Sentaku(iSen).intCRLTMAX
                                If Sentaku(iSen).CRLT(k).intC = aClass Then
                                    For n = 1 To Sentaku(iSen).numMAX
                                        ' For groups, only the periods marked ○ at position n of
                                        ' this slot's jFlg belong to the class.
                                        If Mid(Sentaku(iSen).CRLT(k).jFlg, n, 1) = "○" Then
                                            If Sentaku(iSen).intDnum(n) = iDay And Sentaku(iSen).intHnum(n) = iHour Then
                                                Array.Clear(aItem, 0, aItem.Length)
                                                Erase aOut
                                                ReDim aOut(23)
                                                aRoom = Sentaku(iSen).CRLT(k).intR
                                                aLes = Sentaku(iSen).CRLT(k).intL
                                                aTea = Sentaku(iSen).CRLT(k).intT
                                                aSQ = Right("00" & Trim(CStr(Sentaku(iSen).CRLT(k).intSQ)), 2)
                                                aJnum = Sentaku(iSen).intNKJH(n).intJnum
                                                aItem(1) = Trim(Left(gstrYOUBI(iDay) & " ", 1))
                                                aItem(2) = Trim(gstrYOUBI(iDay))
                                                aItem(3) = Trim(gstrHour(iHour))
                                                aItem(4) = Trim(Sentaku(iSen).JName(k))
                                                aItem(5) = Trim(Class_Renamed(aClass).strName)
                                                aItem(6) = Trim(Room(aRoom).strName)
                                                aItem(7) = Trim(Lesson(aLes).strName)
                                                aItem(8) = Trim(Teach(aTea).strName)
                                                aItem(9) = Trim(Class_Renamed(aClass).strName1)
                                                aItem(10) = Trim(Room(aRoom).strName1)
                                                aItem(11) = Trim(Lesson(aLes).strName1)
                                                aItem(12) = Trim(Teach(aTea).strName1)
                                                aItem(13) = Trim(Class_Renamed(aClass).strName2)
                                                aItem(14) = Trim(Room(aRoom).strName2)
                                                aItem(15) = Trim(Lesson(aLes).strName2)
                                                aItem(16) = Trim(Teach(aTea).strName2)
                                                aItem(17) = Trim(Sentaku(iSen).strName)
                                                aItem(18) = Trim(Sentaku(iSen).strName1)
                                                aItem(19) = Trim(Sentaku(iSen).strName2)
                                                aCount = 0
                                                For p = 1 To Sentaku(iSen).numMAX
                                                    If aJnum = Sentaku(iSen).intNKJH(p).intJnum Then
                                                        aCount = aCount + 1
                                                    End If
                                                Next
                                                aItem(20) = Trim(CStr(aCount))
                                                aItem(21) = Trim(Lesson(aLes).strName1) & aSQ
                                                For p = 1 To 21
                                                    If prin.gintGakujiOpt(p).iJUN > 0 And prin.gintGakujiOpt(p).iJUN < 21 Then
                                                        aOut(prin.gintGakujiOpt(p).iJUN - 1) = aItem(p)
                                                    End If
                                                Next
                                                aLine = Join(aOut, ",")
                                                PrintLine(iFile, aLine)
                                            End If
                                        End If
                                    Next
                                End If
                            Next
                        Next
                    Next
                End If
            Next
        Next
        FileClose(iFile)
        ChDir(aCurDir)
        If prin.GBolTextFile Then
            MessageBox.Show(mdi2020, "学事システム用データを書き出しました", "学事システム用出力")
        End If
        On Error GoTo 0
        Exit Function
L0:
        FileClose(iFile)
        ' The error number is returned unless a retry succeeds, which resets the result to 0.
        subJyugyoPutG = Err.Number
        Select Case Err.Number
            Case 53
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020, "指定されたファイルが見つかりません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020, "指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020, "デバイス I/O エラーが起きました。他のディスクを指定して、保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020, "ディスクの空き容量が不足しています。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 70
                gstrDESTPATH = gstrDataFileName
                If MessageBox.Show(mdi2020, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    subJyugyoPutG = 0
                    Resume
                End If
            Case 68, 71
                gstrDESTPATH = gstrDataFileName
                If MessageBox.Show(mdi2020, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    subJyugyoPutG = 0
                    Resume
                End If
            Case 75, 76
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020, "パスまたはフォルダが無効です。ディスクに書き込みできません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                MessageBox.Show(mdi2020, "保存の作業中にエラーが起きました。エラー原因を取り除いて、保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                gstrDESTPATH = gstrDataFileName
        End Select
    End Function

    ''' <summary>
    ''' Rebuilds tNen. Slots 0 to 19 are cleared and named from gstrNEN, and each class is listed
    ''' under the slot from 1 to 19 that matches its trimmed grade. Every slot with classes gets a
    ''' class and a room named after the slot plus 試験時間割, which are created when missing. tNen(j).CC
    ''' and RR keep their indices.
    ''' </summary>
    Friend Sub Set_tNen()
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        For i = 0 To 19
            tNen(i).CC = 0
            tNen(i).iNen = 0
            tNen(i).sNEN = Trim(gstrNEN(i))
            tNen(i).iCC(0) = 0
            tNen(i).iLL(0) = 0
            tNen(i).iTT(0) = 0

        Next

        '学年ごとのクラスを格納

        '.iCC(0) = 配置可能クラスの数
        '.iCC(n) = 配置可能クラスタの番号
        '.strNEN = その配置可能クラスタの学年名


        For i = 1 To gintClass

            ' Slot 0 never receives classes, and iNen 1 marks a slot that has at least one class.
            For j = 1 To 19
                If Trim(Class_Renamed(i).strZoku1) = tNen(j).sNEN Then
                    tNen(j).iCC(0) = tNen(j).iCC(0) + 1
                    ' A list holds at most 120 classes. Any later class of that grade is counted
                    ' but not stored, and the message appears again for each one.
                    If tNen(j).iCC(0) > 120 Then
                        MessageBox.Show(mdi2020, "登録されているクラス数が多すぎて対応できません", "処理能力を超えています", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit For
                    End If
                    tNen(j).iCC(tNen(j).iCC(0)) = i
                    tNen(j).iNen = 1
                End If
            Next


        Next

        '試験時間割


        For j = 1 To 19
            ' An existing exam-timetable class clears iNen, so nothing is created for that slot.
            ' Its room is found by the same name, and both names are compared trimmed.
            For i = 1 To gintClass
                If Trim(Class_Renamed(i).strName) = Trim(tNen(j).sNEN & "試験時間割") Then
                    tNen(j).iNen = 0
                    tNen(j).CC = i
                    For k = 1 To gintRoom
                        If Trim(Room(k).strName) = Trim(tNen(j).sNEN & "試験時間割") Then
                            tNen(j).RR = k
                            Exit For
                        End If
                    Next
                    Exit For
                End If
            Next

            ' Slots without classes keep iNen at 0 and get no exam class.
            If tNen(j).iNen = 1 Then
                gintClass = gintClass + 1
                ReDim Preserve InClass2020(gintClass + 1)
                ReDim Preserve Class_Renamed(gintClass + 1)
                InitTbINand2(InClass2020)

                tNen(j).CC = gintClass
                Class_Renamed(gintClass) = New tblClass(True)
                Class_Renamed(gintClass).intNum = gintClass
                Class_Renamed(gintClass).strName = tNen(j).sNEN & "試験時間割"
                Class_Renamed(gintClass).strName1 = tNen(j).sNEN
                Class_Renamed(gintClass).strName2 = tNen(j).sNEN
                Class_Renamed(gintClass).intSchool = GintGakkoFLG
                Class_Renamed(gintClass).intLEN = 1
                Class_Renamed(gintClass).iOPT.iNM = gintKihon.iNM.Clone
                InClass2020(gintClass) = New TblIN2020(True)


                ' The new room gets the same name and the base grid as the new class.
                gintRoom = gintRoom + 1
                ReDim Preserve Room(gintRoom + 1)
                ReDim Preserve InRoom2020(gintRoom + 1)
                ReDim Preserve InRoom2020(gintRoom + 1)

                InitTbClass(Room)
                InitTbINand2(InRoom2020)
                tNen(j).RR = gintRoom
                Room(gintRoom) = New tblClass(True)
                Room(gintRoom).intNum = gintRoom
                Room(gintRoom).strName = tNen(j).sNEN & "試験時間割"
                Room(gintRoom).strName1 = tNen(j).sNEN
                Room(gintRoom).strName2 = tNen(j).sNEN
                Room(gintRoom).intSchool = GintGakkoFLG
                Room(gintRoom).intLEN = 1
                Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone
                InRoom2020(gintRoom) = New TblIN2020(True)

            End If
        Next

    End Sub
    ''' <summary>
    ''' Copies JUGYO and Sentaku into HnJUGYO and HnSENTAKU, storing the counts in element 0's
    ''' intNum. By default it sets the working counts to 0 so that new entries start over. The
    ''' fTChave checks, fTCLhave and fCLhave read these copies. Passing False keeps the working
    ''' lists counted.
    ''' </summary>
    Friend Sub sJSswapp(Optional resetInt As Boolean = True)
        Dim i As Integer
        Dim j As Integer

        ReDim HnJUGYO(gintJyugyo + 1)
        InitTbJYUGYO(HnJUGYO)

        For i = 1 To gintJyugyo
            HnJUGYO(i) = tJYUGYOClones(JUGYO(i)) 'テーブルの内容をクローン
        Next

        HnJUGYO(0).intNum = gintJyugyo
        If resetInt Then gintJyugyo = 0

        ReDim HnSENTAKU(gintSJyugyo + 1)
        InitTbGOUDO(HnSENTAKU)

        For j = 1 To gintSJyugyo
            HnSENTAKU(j) = tblGoudoClones(Sentaku(j))
        Next

        HnSENTAKU(0).intNum = gintSJyugyo
        If resetInt Then gintSJyugyo = 0

    End Sub
    ''' <summary>
    ''' Splits entries by FileState: 1 goes to the saved copies HnJUGYO and HnSENTAKU, 2 stays in
    ''' JUGYO and Sentaku, and any other value is dropped from both. Element 0 is cloned into both
    ''' arrays so that numbering stays 1-based.
    ''' </summary>
    Friend Sub sJSswappFileOnly(Optional resetInt As Boolean = True)
        Dim i As Integer
        Dim j As Integer

        Dim jy As New List(Of TblAllJYUGYO)
        Dim ng As New List(Of TblAllJYUGYO)

        ReDim HnJUGYO(gintJyugyo + 1)
        InitTbJYUGYO(HnJUGYO)

        jy.Add(JUGYO(0).Clones)
        ng.Add(JUGYO(0).Clones)

        For i = 1 To gintJyugyo
            If JUGYO(i).FileState = 1 Then jy.Add(JUGYO(i).Clones)
            If JUGYO(i).FileState = 2 Then ng.Add(JUGYO(i).Clones) 'テーブルの内容をクローン
        Next

        ' These arrays end exactly at the last entry, with no spare slot.
        HnJUGYO = jy.ToArray

        HnJUGYO(0).intNum = jy.Count - 1
        gintJyugyo = ng.Count - 1

        JUGYO = ng.ToArray

        jy.Clear()
        ng.Clear()

        ReDim HnSENTAKU(gintSJyugyo + 1)
        InitTbGOUDO(HnSENTAKU)

        jy.Add(Sentaku(0).Clones)
        ng.Add(Sentaku(0).Clones)

        For j = 1 To gintSJyugyo
            If Sentaku(j).FileState = 1 Then jy.Add(Sentaku(j).Clones)
            If Sentaku(j).FileState = 2 Then ng.Add(Sentaku(j).Clones)
        Next

        HnSENTAKU = jy.ToArray
        HnSENTAKU(0).intNum = jy.Count - 1
        gintSJyugyo = ng.Count - 1
        Sentaku = ng.ToArray

    End Sub
    ''' <summary>
    ''' Appends the saved copies after the current entries. Current entries get FileState 2 and
    ''' appended copies FileState 1, so sJSswappFileOnly can split them apart again. Example: 4
    ''' current and 3 saved entries give 7, with entries 5 to 7 copied from HnJUGYO(1) to
    ''' HnJUGYO(3).
    ''' </summary>
    Friend Sub sJSreverse()
        Dim i As Integer
        Dim j As Integer
        j = gintJyugyo
        gintJyugyo = gintJyugyo + HnJUGYO(0).intNum

        ReDim Preserve JUGYO(gintJyugyo)

        InitTbJYUGYO(JUGYO)

        For i = 1 To j
            JUGYO(i).FileState = 2
        Next

        For i = j + 1 To gintJyugyo
            JUGYO(i) = HnJUGYO(i - j).Clones 'テーブルの内容をクローン
            JUGYO(i).FileState = 1
        Next

        j = gintSJyugyo
        gintSJyugyo = gintSJyugyo + HnSENTAKU(0).intNum

        ReDim Preserve Sentaku(gintSJyugyo)

        InitTbGOUDO(Sentaku)

        For i = 1 To j
            Sentaku(i).FileState = 2
        Next

        For i = j + 1 To gintSJyugyo
            Sentaku(i) = HnSENTAKU(i - j).Clones
            Sentaku(i).FileState = 1
        Next

    End Sub
    ''' <summary>
    ''' Sets class, room, lesson and teacher indices above their counts to 0. It then unplaces every
    ''' period (day and hour set to 0) of an entry that lacks a class or a lesson, a room while
    ''' gSPFlg2 is 0, or a teacher while gSPFlg is 0.
    ''' </summary>
    Public Sub sJSCheck()
        Dim i As Integer
        Dim j As Integer
        Dim sFlg As Integer
        'チェック系

        For i = 1 To gintJyugyo
            If JUGYO(i).CRLT(0).intC > gintClass Then
                JUGYO(i).CRLT(0).intC = 0
            End If
            If JUGYO(i).CRLT(0).intR > gintRoom Then
                JUGYO(i).CRLT(0).intR = 0
            End If
            If JUGYO(i).CRLT(0).intL > gintLesson Then
                JUGYO(i).CRLT(0).intL = 0
            End If
            If JUGYO(i).CRLT(0).intT > gintTeach Then
                JUGYO(i).CRLT(0).intT = 0
            End If

            If JUGYO(i).numMAX > 0 Then
                For j = 1 To JUGYO(i).numMAX
                    ' Periods with intHOPT above 19 also drop by 10, so 25 becomes 15.
                    If JUGYO(i).intNKJH(j).intHOPT > 19 Then
                        If JUGYO(i).CRLT(0).intC = 0 Or ((JUGYO(i).CRLT(0).intR = 0) And gSPFlg2 = 0) Or JUGYO(i).CRLT(0).intL = 0 Or ((JUGYO(i).CRLT(0).intT = 0) And gSPFlg = 0) Then
                            JUGYO(i).intDnum(j) = 0
                            JUGYO(i).intHnum(j) = 0
                            JUGYO(i).intNKJH(j).intHOPT = JUGYO(i).intNKJH(j).intHOPT - 10
                        End If
                    Else
                        If JUGYO(i).CRLT(0).intC = 0 Or ((JUGYO(i).CRLT(0).intR = 0) And gSPFlg2 = 0) Or JUGYO(i).CRLT(0).intL = 0 Or ((JUGYO(i).CRLT(0).intT = 0) And gSPFlg = 0) Then
                            JUGYO(i).intDnum(j) = 0
                            JUGYO(i).intHnum(j) = 0
                        End If
                    End If
                Next
            End If
        Next

        For j = 1 To gintSJyugyo
            sFlg = 0
            If Sentaku(j).intCRLTMAX > 0 Then
                For i = 1 To Sentaku(j).intCRLTMAX
                    ' In groups, a 0 index also counts as missing, and one bad slot unplaces every
                    ' period of the group.
                    If Sentaku(j).CRLT(i).intC > gintClass Or Sentaku(j).CRLT(i).intC = 0 Then
                        Sentaku(j).CRLT(i).intC = 0
                        sFlg = 1
                    End If
                    If Sentaku(j).CRLT(i).intR > gintRoom Or (Sentaku(j).CRLT(i).intR = 0 And gSPFlg2 = 0) Then
                        Sentaku(j).CRLT(i).intR = 0
                        sFlg = 1
                    End If
                    If Sentaku(j).CRLT(i).intL > gintLesson Or Sentaku(j).CRLT(i).intL = 0 Then
                        Sentaku(j).CRLT(i).intL = 0
                        sFlg = 1
                    End If
                    If Sentaku(j).CRLT(i).intT > gintTeach Or (Sentaku(j).CRLT(i).intT = 0 And gSPFlg = 0) Then
                        Sentaku(j).CRLT(i).intT = 0
                        sFlg = 1
                    End If
                Next
            End If

            If sFlg = 1 And Sentaku(j).numMAX > 0 Then
                For i = 1 To Sentaku(j).numMAX
                    ' Groups use a threshold of 39, so 45 becomes 35.
                    If Sentaku(j).intNKJH(i).intHOPT > 39 Then
                        Sentaku(j).intDnum(i) = 0
                        Sentaku(j).intHnum(i) = 0
                        Sentaku(j).intNKJH(i).intHOPT = Sentaku(j).intNKJH(i).intHOPT - 10
                    Else
                        Sentaku(j).intDnum(i) = 0
                        Sentaku(j).intHnum(i) = 0
                    End If
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Moves every class, room and teacher up one grade. The highest grade below slot GintNEN_MAX
    ''' is removed, and names have their first digit raised by fsNenUP. A number of new classes and
    ''' rooms given by the user is added at the front in the lowest grade. The undo history is
    ''' cleared, and afterwards the user may delete all entries.
    ''' </summary>
    Public Sub NendoHenko()
        Dim i As Integer
        Dim j As Integer
        Dim jikanwariMutual As Integer
        Dim aNen As Integer
        Dim BNen As Integer
        Dim PrefixNow As String
        Dim Prefix As String
        Dim tsu As Integer
        Dim rcnt As Integer
        Dim wkNum As String

        If gintClass <= 0 Then
            MessageBox.Show(mdi2020, "年度変更するクラスが登録されていません", "年度変更（持ち上がり）の設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ReDim strNenS(gintClass + 1)
        ReDim strNenD(gintClass + 1)

        ' BNen becomes the lowest grade slot used by any class, and PrefixNow the name of the
        ' first class found in it. aNen becomes the highest slot below GintNEN_MAX, and tsu the
        ' number of its classes. A grade that matches no gstrNEN entry leaves j at GintNEN_MAX + 1
        ' and is ignored.
        BNen = GintNEN_MAX + 1
        aNen = 0
        For i = 1 To gintClass
            For j = 1 To GintNEN_MAX
                If Class_Renamed(i).strZoku1 = gstrNEN(j) Then Exit For
            Next
            If j < BNen Then
                BNen = j
                PrefixNow = Class_Renamed(i).strName
            End If
            If j > aNen And j < GintNEN_MAX Then
                aNen = j
                tsu = 1
            ElseIf j = aNen Then
                tsu = tsu + 1
            End If
        Next
        ' After automatic grading PrefixNow is not set, so new classes later fall back to the １－
        ' prefix.
        If BNen = GintNEN_MAX + 1 And aNen = 0 Then
            If DialogResult.OK = MessageBox.Show(mdi2020, "クラスに学年が登録されていません。学年を自動判別してよろしいですか？", "学年が未設定", MessageBoxButtons.OKCancel) Then
                subClassNenSet()

                For i = 1 To gintClass
                    For j = 1 To GintNEN_MAX
                        If Class_Renamed(i).strZoku1 = gstrNEN(j) Then Exit For
                    Next
                    If j < BNen Then BNen = j
                    If j > aNen And j < GintNEN_MAX Then
                        aNen = j
                        tsu = 1
                    ElseIf j = aNen Then
                        tsu = tsu + 1
                    End If
                Next

                If BNen = GintNEN_MAX + 1 And aNen = 0 Then
                    MessageBox.Show(mdi2020, "学年を自動判別できませんでした。クラスに学年を登録してから年度変更を行ってください。", "学年が未設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If

        ' tsu is offered as the default, so the new lowest grade gets as many classes as the
        ' removed grade had. Example: three classes in the removed grade suggest 3.
        wkNum = InhInputBox("年度変更（持ち上がり）の処理を行います。一手戻しの記憶はクリアされます。" & vbNewLine & gstrNEN(aNen) & _
                            "を削除し、一学年持ち上がります。新" & gstrNEN(BNen) & "のクラス数を入力してください。", "年度変更（クラス数の入力）", CStr(tsu), -1, -1)
        If wkNum = "" Then
            Exit Sub
        End If

        Try
            ' Text that is not a number, or a value outside the Short range, ends the call before
            ' anything changes.
            rcnt = CShort(wkNum)
        Catch ex As Exception
            Exit Sub
        End Try

        ItteModosi.sItteCLEAR()

        ' One loop covers both classes and rooms, up to the larger of their counts.
        jikanwariMutual = gintClass + 1
        If jikanwariMutual <= gintRoom Then
            jikanwariMutual = gintRoom + 1
        End If

        For i = 1 To jikanwariMutual - 1
            'まずはクラス分を処理

            If i <= gintClass Then
                For j = 1 To GintNEN_MAX
                    If Class_Renamed(i).strZoku1 = gstrNEN(j) Then Exit For
                Next
                ' Slot GintNEN_MAX, and names that match no grade, are left as they are.
                If j >= GintNEN_MAX Or j = 0 Then
                Else
                    ' Class names before and after the change are stored so that teachers'
                    ' strZoku3 can follow the rename below.
                    If j <> aNen Then
                        Class_Renamed(i).strZoku1 = gstrNEN(j + 1)
                        strNenS(i) = Class_Renamed(i).strName
                        Class_Renamed(i).strName = fsNenUP(Class_Renamed(i).strName)
                        strNenD(i) = Class_Renamed(i).strName
                        Class_Renamed(i).strName1 = fsNenUP(Class_Renamed(i).strName1)
                        Class_Renamed(i).strName2 = fsNenUP(Class_Renamed(i).strName2)
                    ElseIf j = aNen Then
                        '年度変更すると消えてしまう学年
                        strNenS(i) = Class_Renamed(i).strName
                        Class_Renamed(i).strName = ""
                        strNenD(i) = Class_Renamed(i).strName
                    End If
                End If
            End If

            If i <= gintRoom Then
                For j = 1 To GintNEN_MAX
                    If Room(i).strZoku1 = gstrNEN(j) Then Exit For
                Next
                If j >= GintNEN_MAX Or j = 0 Then
                Else
                    If j <> aNen Then
                        Room(i).strZoku1 = gstrNEN(j + 1)
                        Room(i).strName = fsNenUP(Room(i).strName)
                        Room(i).strName1 = fsNenUP(Room(i).strName1)
                        Room(i).strName2 = fsNenUP(Room(i).strName2)
                    ElseIf j = aNen Then
                        Room(i).strName = ""
                    End If
                End If
            End If
        Next i

        For i = 1 To gintTeach
            For j = 1 To GintNEN_MAX
                If Teach(i).strZoku1 = gstrNEN(j) Then Exit For
            Next
            If j >= GintNEN_MAX Or j = 0 Then
            Else
                If j <> aNen Then
                    Teach(i).strZoku1 = gstrNEN(j + 1)
                ElseIf j = aNen Then
                    ' Teachers of the removed grade move to the new lowest grade.
                    Teach(i).strZoku1 = gstrNEN(BNen)
                End If
            End If
            ' strZoku3 is matched against the old class names. A teacher of a removed class gets
            ' an empty strZoku3, because that class's new name is empty.
            If Teach(i).strZoku3 <> "" Then
                '担任
                For j = 1 To gintClass
                    If Teach(i).strZoku3 = Trim(strNenS(j)) Then
                        Teach(i).strZoku3 = Trim(strNenD(j))
                        Exit For
                    End If
                Next
            End If
        Next i

        ' Classes emptied above are removed, working from the end backwards, by shifting later
        ' entries down. ReNumClass runs after each index.
        For i = gintClass To 1 Step -1
            If Trim(Class_Renamed(i).strName) = "" Then
                If i < gintClass Then
                    For j = i + 1 To gintClass
                        Class_Renamed(j - 1) = Class_Renamed(j).Clones
                        InClass2020(j - 1) = InClass2020(j).Clones
                        InClass2020(j - 1) = InClass2020(j).Clones
                    Next

                    gintClass = gintClass - 1

                Else
                    gintClass = gintClass - 1
                End If
            End If
            ReNumClass(True)
        Next

        ' Rooms emptied above are removed the same way.
        For i = gintRoom To 1 Step -1
            If Trim(Room(i).strName) = "" Then
                If i < gintRoom Then
                    For j = i + 1 To gintRoom
                        Room(j - 1) = Room(j).Clones
                        InRoom2020(j - 1) = InRoom2020(j).Clones
                        InRoom2020(j - 1) = InRoom2020(j).Clones
                    Next

                    gintRoom = gintRoom - 1

                Else
                    gintRoom = gintRoom - 1
                End If
            End If
            ReNumRoom(True)
        Next

        ' A count of 0 or less stops after the roll-up and removal, without adding classes.
        If rcnt <= 0 Then
            Exit Sub
        End If
        If PrefixNow = "" Then
            PrefixNow = "１－"
        End If

        ' Searches PrefixNow, right to left, for a separator: - － ー の
        ' or 年. Example: "１－３" gives PrefixNow "１－" and Prefix "１". With no separator,
        ' PrefixNow stays the whole name and Prefix stays empty.
        For i = Len(PrefixNow) To 1 Step -1
            If Mid(PrefixNow, i, 1) = "-" Or Mid(PrefixNow, i, 1) = "－" Or Mid(PrefixNow, i, 1) = "ー" _
                Or Mid(PrefixNow, i, 1) = "の" Or Mid(PrefixNow, i, 1) = "年" Then
                PrefixNow = Left(PrefixNow, i)
                If i > 1 Then
                    Prefix = Left(PrefixNow, i - 1)
                Else
                    Prefix = PrefixNow
                End If
                Exit For
            End If
        Next

        ' Counting down and inserting each class at position 1 leaves the new classes in order.
        ' Example: PrefixNow "１－" and rcnt 3 give "１－１", "１－２" and "１－３". strName1 is the narrowed
        ' name "1-1", and strName2 is Prefix plus the number, narrowed to "11".
        For i = rcnt To 1 Step -1
            gintClass = gintClass + 1
            ReDim Preserve InClass2020(gintClass + 2)
            ReDim Preserve InClass2020(gintClass + 2)
            ReDim Preserve Class_Renamed(gintClass + 2)

            For j = gintClass To 2 Step -1
                Class_Renamed(j) = Class_Renamed(j - 1).Clones
                InClass2020(j) = InClass2020(j - 1).Clones
                InClass2020(j) = InClass2020(j - 1).Clones
            Next

            Class_Renamed(1) = New tblClass(True)
            Class_Renamed(1).intNum = gintClass
            Class_Renamed(1).intSchool = GintGakkoFLG
            Class_Renamed(1).iOPT.iNM = gintKihon.iNM.Clone
            Class_Renamed(1).intLEN = 1
            Class_Renamed(1).strZoku1 = gstrNEN(BNen)
            Class_Renamed(1).strName = PrefixNow & StrConv(CStr(i), VbStrConv.Wide, 1041)
            Class_Renamed(1).strName1 = StrConv(Trim(Class_Renamed(1).strName), VbStrConv.Narrow, 1041)
            Class_Renamed(1).strName2 = StrConv(Prefix & CStr(i), VbStrConv.Narrow, 1041)
            InClass2020(1) = New TblIN2020(True)

            ReNumClass(True)

            ' A room with the same names is added at the front for each new class.
            gintRoom = gintRoom + 1
            ReDim Preserve Room(gintRoom + 2)
            ReDim Preserve InRoom2020(gintRoom + 2)
            ReDim Preserve InRoom2020(gintRoom + 2)

            For j = gintRoom To 2 Step -1
                Room(j) = Room(j - 1).Clones
                InRoom2020(j) = InRoom2020(j - 1).Clones
                InRoom2020(j) = InRoom2020(j - 1).Clones
            Next

            Room(1) = New tblClass(True)
            Room(1).intNum = gintRoom
            Room(1).intSchool = GintGakkoFLG
            Room(1).iOPT.iNM = gintKihon.iNM.Clone
            Room(1).intLEN = 1
            Room(1).strZoku1 = gstrNEN(BNen)
            Room(1).strName = PrefixNow & StrConv(CStr(i), VbStrConv.Wide, 1041)
            Room(1).strName1 = StrConv(Trim(Room(1).strName), VbStrConv.Narrow, 1041)
            Room(1).strName2 = StrConv(Prefix & CStr(i), VbStrConv.Narrow, 1041)
            InRoom2020(1) = New TblIN2020(True)

            ReNumRoom(True)
        Next

        sJSSETALL(True)

        ' Entries are removed only by setting both counts to 0.
        If DialogResult.Yes = MessageBox.Show(mdi2020, "あらたに授業を登録しなおす必要があります。" & vbNewLine & _
            "現在登録されている授業を削除しますか？", "年度変更（持ち上がり）の設定", MessageBoxButtons.YesNo) Then
            gintJyugyo = 0
            gintSJyugyo = 0
        End If

        MessageBox.Show(mdi2020, "年度変更（持ち上がり）の設定を終わりました。", "年度変更（持ち上がり）の設定")
    End Sub
    ''' <summary>
    ''' Raises by one the first digit, half- or full-width, or Roman numeral Ⅰ to Ⅸ found from the
    ''' left, and stops there; 9 becomes 0 with no carry. Examples: "2-3" becomes "3-3", "１－９"
    ''' becomes "２－９", "Ⅸ組" becomes "Ⅹ組" and "A9" becomes "A0". Text without such a character comes
    ''' back unchanged, and an empty string stays empty.
    ''' </summary>
    Public Function fsNenUP(ByVal instrA As String) As String
        Dim aOUT As String
        aOUT = ""
        Dim i As Integer
        Dim aChar As String
        Dim aFlg As Integer
        aFlg = 0
        If instrA = "" Then
            fsNenUP = aOUT
            Exit Function
        End If
        aOUT = instrA
        For i = 1 To Len(aOUT)
            aChar = Mid(aOUT, i, 1)
            Select Case aChar
                Case "1"
                    aChar = "2"
                    aFlg = 1
                Case "2"
                    aChar = "3"
                    aFlg = 1
                Case "3"
                    aChar = "4"
                    aFlg = 1
                Case "4"
                    aChar = "5"
                    aFlg = 1
                Case "5"
                    aChar = "6"
                    aFlg = 1
                Case "6"
                    aChar = "7"
                    aFlg = 1
                Case "7"
                    aChar = "8"
                    aFlg = 1
                Case "8"
                    aChar = "9"
                    aFlg = 1
                Case "9"
                    aChar = "0"
                    aFlg = 1
                Case "１"
                    aChar = "２"
                    aFlg = 1
                Case "２"
                    aChar = "３"
                    aFlg = 1
                Case "３"
                    aChar = "４"
                    aFlg = 1
                Case "４"
                    aChar = "５"
                    aFlg = 1
                Case "５"
                    aChar = "６"
                    aFlg = 1
                Case "６"
                    aChar = "７"
                    aFlg = 1
                Case "７"
                    aChar = "８"
                    aFlg = 1
                Case "８"
                    aChar = "９"
                    aFlg = 1
                Case "９"
                    aChar = "０"
                    aFlg = 1
                Case "Ⅰ"
                    aChar = "Ⅱ"
                    aFlg = 1
                Case "Ⅱ"
                    aChar = "Ⅲ"
                    aFlg = 1
                Case "Ⅲ"
                    aChar = "Ⅳ"
                    aFlg = 1
                Case "Ⅳ"
                    aChar = "Ⅴ"
                    aFlg = 1
                Case "Ⅴ"
                    aChar = "Ⅵ"
                    aFlg = 1
                Case "Ⅵ"
                    aChar = "Ⅶ"
                    aFlg = 1
                Case "Ⅶ"
                    aChar = "Ⅷ"
                    aFlg = 1
                Case "Ⅷ"
                    aChar = "Ⅸ"
                    aFlg = 1
                Case "Ⅸ"
                    aChar = "Ⅹ"
                    aFlg = 1
            End Select
            Mid(aOUT, i, 1) = aChar
            If aFlg > 0 Then
                Exit For
            End If
        Next
        fsNenUP = aOUT
    End Function

    ''' <summary>
    ''' Normalises a class split in place and reports 9 when the split is or becomes empty, 2 when
    ''' something was rewritten or dropped, and 0 otherwise. Groups are separated by commas and the
    ''' members of one group by hyphens. Members must be numbers no larger than the count of classes
    ''' in grade igNen. As a side effect it fills TWake and iWkNum.
    ''' </summary>
    Public Function fKantanClass(ByRef strWake As String, ByVal igNen As Integer, ByVal SenFlg As Integer) As Integer
        Dim aWk As Object
        Dim aCls As Object
        Dim MaxF As Integer
        Dim i As Integer
        Dim j As Integer
        Dim Msou As Integer
        Dim wkMax As Integer


        If strWake = "" Then
            fKantanClass = 9
            Exit Function
        End If

        ' Example: "1-2" with SenFlg 0 becomes "1,2" and returns 2.
        If SenFlg = 0 Then
            'クラス文字列全体を確認

            aWk = Split(strWake, "-", 100, CompareMethod.Text)
            MaxF = UBound(aWk)
            If MaxF > 0 Then
                fKantanClass = 2
            End If

            strWake = Join(aWk, ",")

        End If
        '各クラスを検証

        If igNen < 0 Or igNen > GintNEN_MAX Then
            ' An out-of-range grade falls back to gstrNEN(0).
            igNen = 0
        End If

        ReDim wkClsTbl(gintClass)

        wkMax = 0
        For i = 1 To gintClass
            If Trim(Class_Renamed(i).strZoku1) = gstrNEN(igNen) Then
                wkMax = wkMax + 1
                wkClsTbl(wkMax) = i
            End If
        Next

        aWk = Split(strWake, ",", 100, CompareMethod.Text)
        MaxF = UBound(aWk)

        ' Splits into at most 100 groups; anything after the 99th comma stays in the last group.
        iWkNum = MaxF + 1

        ReDim TWake(iWkNum + 1)
        ' ConvertAll runs the constructor for each element, so every iWakeCLS array exists before
        ' it is written.
        TWake = Array.ConvertAll(Of tblWake, tblWake)(TWake, Function() New tblWake(True))

        TWake(0).iWakeCLS(0) = iWkNum

        For i = 0 To MaxF
            ' Splits into at most 32 members, which keeps j + 1 within iWakeCLS's upper bound of
            ' 32.
            aCls = Split(Trim(aWk(i)), "-", 32, CompareMethod.Text)

            Msou = UBound(aCls)
            TWake(i + 1).iWakeCLS(0) = Msou + 1


            For j = 0 To Msou
                ' Invalid members are blanked in the text and left at 0 in TWake. Example with 3
                ' classes in the grade: "1-5" keeps 1, drops 5 and returns 2.
                If IsNumeric(aCls(j)) Then
                    If Val(aCls(j)) <= wkMax Then

                        TWake(i + 1).iWakeCLS(j + 1) = Val(aCls(j))
                    Else
                        'いないクラス
                        fKantanClass = 2
                        aCls(j) = ""
                    End If
                Else
                    fKantanClass = 2
                    aCls(j) = ""
                End If
            Next

            ' A group whose members were all dropped becomes empty, which leaves ",," for the
            ' collapse below.
            If Join(aCls, "") = "" Then
                aWk(i) = Join(aCls, "")
            Else
                aWk(i) = Join(aCls, "-")
            End If
        Next

        strWake = Join(aWk, ",")
        If strWake = "" Then
            'クラスは0個
            fKantanClass = 9
            Exit Function
        End If

        ' Repeats until no ",," remains, then cuts one trailing comma. Example: "1-2,,3," becomes
        ' "1-2,3". A leading comma stays.
        aWk = Split(strWake, ",,", 32, CompareMethod.Text)
        Do While aWk(0) <> strWake
            strWake = Join(aWk, ",")
            aWk = Split(strWake, ",,", 32, CompareMethod.Text)
        Loop
        If Right(strWake, 1) = "," Then
            If Len(strWake) > 1 Then
                strWake = Left(strWake, Len(strWake) - 1)
            Else
                strWake = ""
            End If
        End If
        If strWake = "" Then
            'クラスは0個
            fKantanClass = 9
            Exit Function
        End If

        ' Hyphens get the same treatment, so "1--2-" becomes "1-2".
        aWk = Split(strWake, "--", 32, CompareMethod.Text)
        Do While aWk(0) <> strWake
            strWake = Join(aWk, "-")
            aWk = Split(strWake, "--", 32, CompareMethod.Text)
        Loop
        If Right(strWake, 1) = "-" Then
            If Len(strWake) > 1 Then
                strWake = Left(strWake, Len(strWake) - 1)
            Else
                strWake = ""
            End If
        End If

    End Function

End Module
