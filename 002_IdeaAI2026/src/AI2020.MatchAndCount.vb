' Defines small match and counter classes over the Define tables: the match classes compare a
' stored class index or id with a candidate, and the counters tally records of type tblNokori.
' DifficultyCounter and OccupancyCounter both let the first call through untouched while CallCount
' is zero, and then update difficulty fields or the module's CountOf and AnCountOf dictionaries on
' every later call. The stage and level thresholds live in StageBox and LevelBox objects, so
' several counters can hold the same box and all see a change made through it. TopScore gives
' weighted points to a tblCRLT whose class, room or teacher key is found in the DicTopof
' dictionaries.
Option Strict Off
Option Explicit On
Imports System.Reflection
Imports System.IO.Compression
Partial Module AI2020

    Partial Friend Class an
        ''' <summary>
        ''' Index into Define.Class_Renamed for the class this object stands for; IsOtherSchool
        ''' reads it as the left side of the comparison.
        ''' </summary>
        Public alc As Integer
        ''' <summary>
        ''' True only when class alc has a nonzero intSchool and it differs from the candidate's; a
        ''' school value of 0 on the left always gives False, so such classes never count as
        ''' mismatches.
        ''' </summary>
        Friend Function IsOtherSchool(wkwkinside As Integer) As Boolean
            Return Define.Class_Renamed(alc).intSchool <> 0 AndAlso Define.Class_Renamed(alc).intSchool <> Define.Class_Renamed(wkwkinside).intSchool
        End Function
    End Class
    Class ClassMatch
        Public ClassId As Integer
        ''' <summary>
        ''' Copy constructor; a Nothing source leaves ClassId at 0.
        ''' </summary>
        Public Sub New(source As ClassMatch)
            If source IsNot Nothing Then ClassId = source.ClassId
        End Sub
        Friend Function IsSameClass(wkwkinside As Integer) As Boolean
            Return ClassId = wkwkinside
        End Function
    End Class
    ''' <summary>
    ''' Holds a class index whose strZoku1 value is compared as a grade key against other classes.
    ''' </summary>
    Class GradeMismatch
        Public ClassId As Integer
        Public Sub New(source As GradeMismatch)
            If source IsNot Nothing Then ClassId = source.ClassId
        End Sub
        ''' <summary>
        ''' All four terms must hold, so both sides need a non-empty strZoku1. VB string comparison
        ''' treats Nothing like "", so a candidate with Nothing fails the last test. Example: "1"
        ''' against "2" gives True, while "1" against "" or "1" against "1" gives False.
        ''' </summary>
        Friend Function IsOtherGrade(wkwkinside As Integer) As Boolean
            Return Define.Class_Renamed(ClassId).strZoku1 IsNot Nothing AndAlso Define.Class_Renamed(ClassId).strZoku1 <> Define.Class_Renamed(wkwkinside).strZoku1 AndAlso Define.Class_Renamed(ClassId).strZoku1 <> "" AndAlso Define.Class_Renamed(wkwkinside).strZoku1 <> ""
        End Function
    End Class
    Class SchoolMismatch
        Public ClassId As Integer
        Public Sub New(source As SchoolMismatch)
            If source IsNot Nothing Then ClassId = source.ClassId
        End Sub
        ''' <summary>
        ''' Same rule as an.IsOtherSchool, but the left class comes from ClassId rather than alc.
        ''' </summary>
        Friend Function IsOtherSchool(wkwkinside As Integer) As Boolean
            Return Define.Class_Renamed(ClassId).intSchool <> 0 AndAlso Define.Class_Renamed(ClassId).intSchool <> Define.Class_Renamed(wkwkinside).intSchool
        End Function
    End Class
    ''' <summary>
    ''' Plain equality test on an id, using the same copy-constructor pattern as the other match
    ''' classes.
    ''' </summary>
    Class IdMatch
        Public TargetId As Integer
        Public Sub New(source As IdMatch)
            If source IsNot Nothing Then TargetId = source.TargetId
        End Sub
        Friend Function IsMatch(wkcc As Integer) As Boolean
            Return TargetId = wkcc
        End Function
    End Class

    ''' <summary>
    ''' Raises the intDifficulty of JUGYO or Sentaku entries, depending on the record kind and the
    ''' shared level.
    ''' </summary>
    Class DifficultyCounter
        Public CallCount As Integer
        Public Level As LevelBox
        ''' <summary>
        ''' The first call while CallCount is zero only moves CallCount to 1. No later call changes
        ''' it again, so after that every call counts.
        ''' </summary>
        Friend Sub CountDifficulty(NKR As tblNokori)
            If CallCount = 0 Then
                CallCount += 1
            Else
                ' Ktype 0 indexes JUGYO and Ktype 1 indexes Sentaku; any other kind is ignored.
                Select Case NKR.Ktype
                    Case 0
                        ' Level 0 or 1 counts only JUGYO records, and Level 3 or more counts only
                        ' Sentaku records, so Level 2 counts neither.
                        If Level.Value < 2 Then
                            Define.JUGYO(NKR.intNum).intDifficulty += 1
                        End If
                    Case 1
                        If Level.Value > 2 Then
                            Define.Sentaku(NKR.intNum).intDifficulty += 1
                        End If
                End Select
            End If
        End Sub
    End Class
    Class LevelBox
        Public Value As Integer
    End Class
    ''' <summary>
    ''' Counts how often records are placed, both into the module-level CountOf and AnCountOf
    ''' dictionaries and into its own totals, TotalLength, JugyoCount and SentakuCount.
    ''' </summary>
    Class OccupancyCounter
        Public CallCount As Integer
        ''' <summary>
        ''' Short, so this sum is limited to the Int16 range.
        ''' </summary>
        Public TotalLength As Short
        Public JugyoCount As Integer
        ''' <summary>
        ''' Maps a Sentaku index to the intJnum values already counted for it, so each pair is
        ''' tallied into the dictionaries at most once for each map.
        ''' </summary>
        Public CountedChoices As Dictionary(Of Integer, HashSet(Of Integer))
        Public SentakuCount As Integer
        Public Stage As StageBox
        ''' <summary>
        ''' Copies the counters, but CountedChoices is a reference, so the copy and the source share
        ''' one map and each one's additions affect the other's de-duplication. Stage is not copied,
        ''' so it must be assigned before CountOccupancy runs.
        ''' </summary>
        Public Sub New(source As OccupancyCounter)
            If source IsNot Nothing Then
                CallCount = source.CallCount
                TotalLength = source.TotalLength
                JugyoCount = source.JugyoCount
                CountedChoices = source.CountedChoices
                SentakuCount = source.SentakuCount
            End If
        End Sub
        Friend Sub CountOccupancy(NKR As tblNokori)
            ' As in DifficultyCounter, the first call while CallCount is zero does nothing else. A
            ' copy made from a counter that has already run starts with CallCount 1 and counts at
            ' once.
            If CallCount = 0 Then
                CallCount += 1
            Else
                ' Records with intNum 0 or less are skipped entirely, and they add nothing to
                ' TotalLength or the counts.
                If NKR.intNum > 0 Then
                    Select Case NKR.Ktype
                        Case 0
                            ' AndAlso binds tighter than OrElse, so this reads (Stage < 2 and
                            ' length 1) or ((Stage > 2 or Stage 0) and length > 1). Stage 1 counts
                            ' single-length lessons, Stage 0 or 3 and up count multi-length ones,
                            ' and Stage 2 counts none.
                            If Stage.Value < 2 AndAlso NKR.intLEN = 1 OrElse (Stage.Value > 2 OrElse Stage.Value = 0) AndAlso NKR.intLEN > 1 Then
                                ' Only the first CRLT entry of the JUGYO record is used; every key
                                ' below comes from that one entry.
                                If Not CountOfCRLT.ContainsKey(JUGYO(NKR.intNum).CRLT(0)) Then
                                    CountOfCRLT.Add(JUGYO(NKR.intNum).CRLT(0), 1)
                                Else
                                    CountOfCRLT(JUGYO(NKR.intNum).CRLT(0)) += 1
                                End If
                                ' The `/` operator gives a floating-point result. Example: with
                                ' GintLoopCounts 30, a count of 46 gives 30.67, which is over 30,
                                ' so the CRLT is added; a count of 45 gives exactly 30 and is not
                                ' added.
                                If CountOfCRLT(JUGYO(NKR.intNum).CRLT(0)) * 2 / 3 > GintLoopCounts AndAlso GintLoopCounts > 20 Then
                                    AlwaysCRLT.Add(JUGYO(NKR.intNum).CRLT(0))
                                End If
                                If Not CountOfClass.ContainsKey(JUGYO(NKR.intNum).CRLT(0).intC) Then
                                    CountOfClass.Add(JUGYO(NKR.intNum).CRLT(0).intC, 1)
                                Else
                                    CountOfClass(JUGYO(NKR.intNum).CRLT(0).intC) += 1
                                End If
                                If Not CountOfRoom.ContainsKey(JUGYO(NKR.intNum).CRLT(0).intR) Then
                                    CountOfRoom.Add(JUGYO(NKR.intNum).CRLT(0).intR, 1)
                                Else
                                    CountOfRoom(JUGYO(NKR.intNum).CRLT(0).intR) += 1
                                End If
                                If Not CountOfLesson.ContainsKey(JUGYO(NKR.intNum).CRLT(0).intL) Then
                                    CountOfLesson.Add(JUGYO(NKR.intNum).CRLT(0).intL, 1)
                                Else
                                    CountOfLesson(JUGYO(NKR.intNum).CRLT(0).intL) += 1
                                End If
                                If Not CountOfTeach.ContainsKey(JUGYO(NKR.intNum).CRLT(0).intT) Then
                                    CountOfTeach.Add(JUGYO(NKR.intNum).CRLT(0).intT, 1)
                                Else
                                    CountOfTeach(JUGYO(NKR.intNum).CRLT(0).intT) += 1
                                End If
                                ' A class with an empty or Nothing strZoku1 adds no grade count.
                                If Class_Renamed(JUGYO(NKR.intNum).CRLT(0).intC).strZoku1 IsNot Nothing AndAlso Class_Renamed(JUGYO(NKR.intNum).CRLT(0).intC).strZoku1 <> "" Then
                                    If Not CountOfGakunen.ContainsKey(Class_Renamed(JUGYO(NKR.intNum).CRLT(0).intC).strZoku1) Then
                                        CountOfGakunen.Add(Class_Renamed(JUGYO(NKR.intNum).CRLT(0).intC).strZoku1, 1)
                                    Else
                                        CountOfGakunen(Class_Renamed(JUGYO(NKR.intNum).CRLT(0).intC).strZoku1) += 1
                                    End If
                                End If
                                ' Counted per JUGYO index, so the same lesson placed again adds to
                                ' its entry.
                                If CountOfJUGYO.ContainsKey(NKR.intNum) Then
                                    CountOfJUGYO(NKR.intNum) += 1
                                Else
                                    CountOfJUGYO.Add(NKR.intNum, 1)
                                End If

                                ' Repeats every tally above into the AnCountOf set, with the same
                                ' AlwaysCRLT threshold. This lets the two sets be reset or read
                                ' apart from each other elsewhere.
                                If Not AnCountOfCRLT.ContainsKey(JUGYO(NKR.intNum).CRLT(0)) Then
                                    AnCountOfCRLT.Add(JUGYO(NKR.intNum).CRLT(0), 1)
                                Else
                                    AnCountOfCRLT(JUGYO(NKR.intNum).CRLT(0)) += 1
                                End If
                                If AnCountOfCRLT(JUGYO(NKR.intNum).CRLT(0)) * 2 / 3 > GintLoopCounts AndAlso GintLoopCounts > 20 Then
                                    AlwaysCRLT.Add(JUGYO(NKR.intNum).CRLT(0))
                                End If
                                If Not AnCountOfClass.ContainsKey(JUGYO(NKR.intNum).CRLT(0).intC) Then
                                    AnCountOfClass.Add(JUGYO(NKR.intNum).CRLT(0).intC, 1)
                                Else
                                    AnCountOfClass(JUGYO(NKR.intNum).CRLT(0).intC) += 1
                                End If
                                If Not AnCountOfRoom.ContainsKey(JUGYO(NKR.intNum).CRLT(0).intR) Then
                                    AnCountOfRoom.Add(JUGYO(NKR.intNum).CRLT(0).intR, 1)
                                Else
                                    AnCountOfRoom(JUGYO(NKR.intNum).CRLT(0).intR) += 1
                                End If
                                If Not AnCountOfLesson.ContainsKey(JUGYO(NKR.intNum).CRLT(0).intL) Then
                                    AnCountOfLesson.Add(JUGYO(NKR.intNum).CRLT(0).intL, 1)
                                Else
                                    AnCountOfLesson(JUGYO(NKR.intNum).CRLT(0).intL) += 1
                                End If
                                If Not AnCountOfTeach.ContainsKey(JUGYO(NKR.intNum).CRLT(0).intT) Then
                                    AnCountOfTeach.Add(JUGYO(NKR.intNum).CRLT(0).intT, 1)
                                Else
                                    AnCountOfTeach(JUGYO(NKR.intNum).CRLT(0).intT) += 1
                                End If
                                If Class_Renamed(JUGYO(NKR.intNum).CRLT(0).intC).strZoku1 IsNot Nothing AndAlso Class_Renamed(JUGYO(NKR.intNum).CRLT(0).intC).strZoku1 <> "" Then
                                    If Not AnCountOfGakunen.ContainsKey(Class_Renamed(JUGYO(NKR.intNum).CRLT(0).intC).strZoku1) Then
                                        AnCountOfGakunen.Add(Class_Renamed(JUGYO(NKR.intNum).CRLT(0).intC).strZoku1, 1)
                                    Else
                                        AnCountOfGakunen(Class_Renamed(JUGYO(NKR.intNum).CRLT(0).intC).strZoku1) += 1
                                    End If
                                End If
                                If AnCountOfJUGYO.ContainsKey(NKR.intNum) Then
                                    AnCountOfJUGYO(NKR.intNum) += 1
                                Else
                                    AnCountOfJUGYO.Add(NKR.intNum, 1)
                                End If
                            End If
                            ' Added even when the stage test above failed, so TotalLength and
                            ' JugyoCount count every Ktype 0 record after the first call.
                            TotalLength += NKR.intLEN
                            JugyoCount += 1
                        Case 1
                            ' The second half alone is True whenever the (intNum, intJnum) pair is
                            ' not yet in CountedChoices, and once the pair is recorded both halves
                            ' are False. The result is therefore that the pair is new, whatever
                            ' the value of Stage.
                            If Not (Stage.Value <= 2 AndAlso Stage.Value <> 0 OrElse CountedChoices.ContainsKey(NKR.intNum)) OrElse Not (CountedChoices.ContainsKey(NKR.intNum) AndAlso CountedChoices(NKR.intNum).Contains(NKR.intJnum)) Then
                                ' The pair is recorded before counting, so a later call with the
                                ' same pair is not counted again.
                                If Not CountedChoices.ContainsKey(NKR.intNum) Then
                                    CountedChoices.Add(NKR.intNum, New HashSet(Of Integer))
                                End If
                                CountedChoices(NKR.intNum).Add(NKR.intJnum)
                                Dim ii As Integer
                                Dim wkhs As New HashSet(Of tblCRLT)
                                '一般占有の数を加算する　GintLoopCounts>20(1年生が1次募集なら、希望開始1)
                                For ii = 1 To Sentaku(NKR.intNum).intCRLTMAX
                                    ' wkhs makes a CRLT that appears more than once in the Sentaku
                                    ' entry count only once for this call.
                                    If Not wkhs.Contains(Sentaku(NKR.intNum).CRLT(ii)) Then
                                        If Not CountOfCRLT.ContainsKey(Sentaku(NKR.intNum).CRLT(ii)) Then
                                            CountOfCRLT.Add(Sentaku(NKR.intNum).CRLT(ii), 1)
                                        Else
                                            CountOfCRLT(Sentaku(NKR.intNum).CRLT(ii)) += 1
                                        End If
                                        ' This uses the same 2/3 threshold as the JUGYO branch,
                                        ' checked right after the increment.
                                        If CountOfCRLT(Sentaku(NKR.intNum).CRLT(ii)) * 2 / 3 > GintLoopCounts AndAlso GintLoopCounts > 20 Then
                                            AlwaysCRLT.Add(Sentaku(NKR.intNum).CRLT(ii))
                                        End If
                                        wkhs.Add(Sentaku(NKR.intNum).CRLT(ii))
                                        If Not AnCountOfCRLT.ContainsKey(Sentaku(NKR.intNum).CRLT(ii)) Then
                                            AnCountOfCRLT.Add(Sentaku(NKR.intNum).CRLT(ii), 1)
                                        Else
                                            AnCountOfCRLT(Sentaku(NKR.intNum).CRLT(ii)) += 1
                                        End If
                                        If AnCountOfCRLT(Sentaku(NKR.intNum).CRLT(ii)) * 2 / 3 > GintLoopCounts AndAlso GintLoopCounts > 20 Then
                                            AlwaysCRLT.Add(Sentaku(NKR.intNum).CRLT(ii))
                                        End If
                                    End If
                                Next
                                ' The class, room, lesson and teacher tallies for choices come
                                ' from these per-intJnum arrays and go only into the AnCountOf
                                ' set. Without all four dictionaries, none of these tallies are
                                ' made.
                                If Sentaku(NKR.intNum).JCCdict IsNot Nothing AndAlso Sentaku(NKR.intNum).JRRdict IsNot Nothing AndAlso Sentaku(NKR.intNum).JLLdict IsNot Nothing AndAlso Sentaku(NKR.intNum).JTTdict IsNot Nothing Then
                                    Dim irr() As Integer
                                    If Sentaku(NKR.intNum).JCCdict.TryGetValue(NKR.intJnum, irr) Then
                                        ' Each array element is counted, so a value that repeats
                                        ' in the array is added once for each time it appears.
                                        For Each ira In irr
                                            If Not AnCountOfClass.ContainsKey(ira) Then
                                                AnCountOfClass.Add(ira, 1)
                                            Else
                                                AnCountOfClass(ira) += 1
                                            End If
                                        Next
                                    End If
                                    If Sentaku(NKR.intNum).JRRdict.TryGetValue(NKR.intJnum, irr) Then
                                        For Each ira In irr
                                            If Not AnCountOfRoom.ContainsKey(ira) Then
                                                AnCountOfRoom.Add(ira, 1)
                                            Else
                                                AnCountOfRoom(ira) += 1
                                            End If
                                        Next
                                    End If
                                    If Sentaku(NKR.intNum).JLLdict.TryGetValue(NKR.intJnum, irr) Then
                                        For Each ira In irr
                                            If Not AnCountOfLesson.ContainsKey(ira) Then
                                                AnCountOfLesson.Add(ira, 1)
                                            Else
                                                AnCountOfLesson(ira) += 1
                                            End If
                                        Next
                                    End If
                                    If Sentaku(NKR.intNum).JTTdict.TryGetValue(NKR.intJnum, irr) Then
                                        For Each ira In irr
                                            If Not AnCountOfTeach.ContainsKey(ira) Then
                                                AnCountOfTeach.Add(ira, 1)
                                            Else
                                                AnCountOfTeach(ira) += 1
                                            End If
                                        Next
                                    End If
                                End If

                                ' CountOfSentaku and AnCountOfSentaku grow only for new pairs,
                                ' unlike SentakuCount below.
                                If CountOfSentaku.ContainsKey(NKR.intNum) Then
                                    CountOfSentaku(NKR.intNum) += 1
                                Else
                                    CountOfSentaku.Add(NKR.intNum, 1)
                                End If

                                If AnCountOfSentaku.ContainsKey(NKR.intNum) Then
                                    AnCountOfSentaku(NKR.intNum) += 1
                                Else
                                    AnCountOfSentaku.Add(NKR.intNum, 1)
                                End If
                            End If
                            ' Weighted by the number of CRLT slots. Example: intCRLTMAX 3 and
                            ' intLEN 2 add 6 to TotalLength. This runs for every Ktype 1 record,
                            ' even a pair already counted.
                            TotalLength += Sentaku(NKR.intNum).intCRLTMAX * NKR.intLEN
                            SentakuCount += 1
                    End Select
                End If
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Holds the stage number read by OccupancyCounter; the copy constructor copies Value from the
    ''' source.
    ''' </summary>
    Class StageBox
        Public Value As Short
        Public Sub New(source As StageBox)
            If source IsNot Nothing Then Value = source.Value
        End Sub
    End Class
    Class TopScore
        Public Score As Integer
        ''' <summary>
        ''' Class and room hits add 1 each and a teacher hit adds 2. When all three hit, a further 2
        ''' is added. Example: class and teacher hit but the room does not, which gives 3; all three
        ''' hit, which gives 6. Keys of 0 or less never score.
        ''' </summary>
        Friend Sub AddScore(tbt As tblCRLT)
            If tbt.intC > 0 Then
                If DicTopofClass.ContainsKey(tbt.intC) Then
                    Score += 1
                End If
            End If
            If tbt.intR > 0 Then
                If DicTopofRoom.ContainsKey(tbt.intR) Then
                    Score += 1
                End If
            End If
            If tbt.intT > 0 Then
                If DicTopofTeach.ContainsKey(tbt.intT) Then
                    Score += 2
                End If
            End If
            ' The bonus repeats the three checks above, so it applies only when every key is
            ' positive and present.
            If tbt.intC > 0 AndAlso DicTopofClass.ContainsKey(tbt.intC) Then
                If tbt.intT > 0 AndAlso DicTopofTeach.ContainsKey(tbt.intT) Then
                    If tbt.intR > 0 AndAlso DicTopofRoom.ContainsKey(tbt.intR) Then
                        Score += 2
                    End If
                End If
            End If
        End Sub
    End Class
End Module
