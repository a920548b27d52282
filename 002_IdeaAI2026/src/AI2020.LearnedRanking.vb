' Saves a learned result when fewer pieces remain than at the last save, then builds ranked lookup
' tables that other code reads. AlwaysThis compares NOKORI(0).intNum with the best count saved so
' far and, if saving is enabled and the count improved or reached zero, passes a result-file path
' to DefinitionOfT.funPutIdeFile. It then reduces each CountOf dictionary to a DicTop dictionary
' that keeps only its highest-count entries. It also tallies, per class, the day/hour slots whose
' iNM flag is 1 and whose IntNumZero is 0, and ranks them per class and across all classes. The
' two STK collections are cleared last.
Imports IdeaAI2026.TENAOSI
Imports IdeaAI2026.Define2
Imports IdeaAI2026.Define
Imports IdeaAI2026.AIgogo


Partial Module AI2020


    ''' <summary>
    ''' Lowest remaining-piece count saved so far: 0 means nothing saved yet, and -1 means a result
    ''' with zero remaining pieces was saved.
    ''' </summary>
    Private LearnedNKRate As Short

    ''' <summary>
    ''' Saving happens only when this is 1.
    ''' </summary>
    Friend GintLearnedSave As Short

    ''' <summary>
    ''' Resolved once on the first save and reused afterwards; while it is non-empty, the directory
    ''' check below is skipped.
    ''' </summary>
    Friend LearnedSavePath As String

    ''' <summary>
    ''' Optional target folder; if it is empty or does not exist, the fixed folder under the user's
    ''' local AppData is used instead.
    ''' </summary>
    Friend LearnedSaveDirectory As String

    '兼担充足ＳＴＫ          2019/12/06

    Private CountOfYohbi As New Dictionary(Of Integer, Dictionary(Of tblJIKAN, Integer))






    ''' <summary>
    ''' Per class, the top gintHour slots from the per-class tally, keyed by class number. The tally
    ''' itself is never cleared in this module, so its counts add up over repeated calls.
    ''' </summary>
    Friend DicTopOfYohbi As New Dictionary(Of Integer, Dictionary(Of tblJIKAN, Integer))
    ''' <summary>
    ''' Across all classes, the top gintHour slots ranked by how many classes have that slot in
    ''' their tally.
    ''' </summary>
    Friend DicTopOfAllYohbi As New Dictionary(Of tblJIKAN, Integer)

    ''' <summary>
    ''' Set to True after a save and not reset in this module.
    ''' </summary>
    Friend BolLearnSaved As Boolean

#Region "常に優先のやつ  AlwaysThis"
    ''' <summary>
    ''' Returns True when every step finishes and False on any exception. Steps that finished before
    ''' the exception, such as a save or tables already rebuilt, are not rolled back.
    ''' </summary>
    Friend Function AlwaysThis(Shitei As Short) As Boolean
        Try
            Dim NKRate As Short = 0
            ' 残り駒の数（NOKORI(0).intNumに件数、1から各駒）
            NKRate = CShort(NOKORI(0).intNum)
            'ガイダンスを学習結果に反映
            If GintLearnedSave = 1 AndAlso
                (LearnedNKRate > NKRate OrElse LearnedNKRate = 0 OrElse NKRate = 0) Then
                ' Example: after saves at 12 and then 5, a run with 7 remaining fails the check 5
                ' > 7, so nothing is written.
                LearnedNKRate = NKRate
                ' Storing -1 instead of 0 stops the LearnedNKRate = 0 test from firing on every
                ' later call. After a complete result, another save happens only when NKRate is
                ' again 0.
                If NKRate = 0 Then LearnedNKRate = -1
                ' Creating the default folder up front means the fallback path below always points
                ' into an existing directory.
                If LearnedSavePath = "" Then
                    If Not (IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\TorriRel\ミライのＡＩ時間割 2026 Pro 体験版　\")) Then

                        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\TorriRel\ミライのＡＩ時間割 2026 Pro 体験版　\")
                    End If

                    If LearnedSaveDirectory = "" OrElse Not (IO.Directory.Exists(LearnedSaveDirectory)) Then
                        LearnedSavePath = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\TorriRel\ミライのＡＩ時間割 2026 Pro 体験版　\" & "駒入れ結果" & Define.gstrDataFileName

                    Else

                        LearnedSavePath = IO.Path.Combine(LearnedSaveDirectory, "駒入れ結果" & Define.gstrDataFileName)

                    End If

                End If
                ' BolLearnSaved is set even if the call reports nothing, because no return value
                ' is checked.
                DefinitionOfT.funPutIdeFile(LearnedSavePath, False)
                BolLearnSaved = True
            Else

            End If

            ' Each of the blocks below has the same shape: copy a count dictionary into a list,
            ' sort it, trim it, and rebuild a dictionary from what is left.
            TopofJUGYO = New List(Of KeyValuePair(Of Integer, Integer))( _
                CountOfJUGYO.Select(Function(p) New KeyValuePair(Of Integer, Integer)(p.Key, p.Value)))

            ' Sorts in descending order of count. List.Sort is not stable, so entries with equal
            ' counts can come out in any order.
            TopofJUGYO.Sort(Function(left As KeyValuePair(Of Integer, Integer), right As KeyValuePair(Of Integer, Integer)) right.Value - left.Value)

            If TopofJUGYO.Count > 4 Then
                ' Trimming happens only for more than four entries and keeps the first half.
                ' Example: 6 entries give RemoveRange(3, 3), which leaves the top 3. With four or
                ' fewer entries, all are kept.
                TopofJUGYO.RemoveRange(TopofJUGYO.Count / 2, (TopofJUGYO.Count - TopofJUGYO.Count / 2))
            End If

            ' Building a new instance replaces the previous table rather than merging into it.
            DicTopofJUGYO = New Dictionary(Of Integer, Integer)

            For Each kv In TopofJUGYO
                DicTopofJUGYO.Add(kv.Key, kv.Value)
            Next

            TopofSentaku = New List(Of KeyValuePair(Of Integer, Integer))(
             CountOfSentaku.Select(Function(p) New KeyValuePair(Of Integer, Integer)(p.Key, p.Value)))

            TopofSentaku.Sort(Function(left As KeyValuePair(Of Integer, Integer), right As KeyValuePair(Of Integer, Integer)) right.Value - left.Value)

            If TopofSentaku.Count > 4 Then
                TopofSentaku.RemoveRange(TopofSentaku.Count / 2, (TopofSentaku.Count - TopofSentaku.Count / 2))
            End If

            DicTopofSentaku = New Dictionary(Of Integer, Integer)

            For Each kv In TopofSentaku
                DicTopofSentaku.Add(kv.Key, kv.Value)
            Next

            TopOfClass = New List(Of KeyValuePair(Of Integer, Integer))(
             CountOfClass.Select(Function(p) New KeyValuePair(Of Integer, Integer)(p.Key, p.Value)))

            TopOfClass.Sort(Function(left As KeyValuePair(Of Integer, Integer), right As KeyValuePair(Of Integer, Integer)) right.Value - left.Value)

            If TopOfClass.Count > 4 Then
                TopOfClass.RemoveRange(TopOfClass.Count / 2, (TopOfClass.Count - TopOfClass.Count / 2))
            End If

            DicTopofClass = New Dictionary(Of Integer, Integer)

            For Each kv In TopOfClass
                DicTopofClass.Add(kv.Key, kv.Value)
            Next

            TopOfRoom = New List(Of KeyValuePair(Of Integer, Integer))(
             CountOfRoom.Select(Function(p) New KeyValuePair(Of Integer, Integer)(p.Key, p.Value)))

            TopOfRoom.Sort(Function(left As KeyValuePair(Of Integer, Integer), right As KeyValuePair(Of Integer, Integer)) right.Value - left.Value)

            If TopOfRoom.Count > 4 Then
                TopOfRoom.RemoveRange(TopOfRoom.Count / 2, (TopOfRoom.Count - TopOfRoom.Count / 2))
            End If

            DicTopofRoom = New Dictionary(Of Integer, Integer)

            For Each kv In TopOfRoom
                DicTopofRoom.Add(kv.Key, kv.Value)
            Next

            TopOfLesson = New List(Of KeyValuePair(Of Integer, Integer))(
            CountOfLesson.Select(Function(p) New KeyValuePair(Of Integer, Integer)(p.Key, p.Value)))

            TopOfLesson.Sort(Function(left As KeyValuePair(Of Integer, Integer), right As KeyValuePair(Of Integer, Integer)) right.Value - left.Value)

            If TopOfLesson.Count > 4 Then
                TopOfLesson.RemoveRange(TopOfLesson.Count / 2, (TopOfLesson.Count - TopOfLesson.Count / 2))
            End If

            DicTopofLesson = New Dictionary(Of Integer, Integer)

            For Each kv In TopOfLesson
                DicTopofLesson.Add(kv.Key, kv.Value)
            Next

            TopOfTeach = New List(Of KeyValuePair(Of Integer, Integer))(
             CountOfTeach.Select(Function(p) New KeyValuePair(Of Integer, Integer)(p.Key, p.Value)))

            TopOfTeach.Sort(Function(left As KeyValuePair(Of Integer, Integer), right As KeyValuePair(Of Integer, Integer)) right.Value - left.Value)

            If TopOfTeach.Count > 4 Then
                TopOfTeach.RemoveRange(TopOfTeach.Count / 2, (TopOfTeach.Count - TopOfTeach.Count / 2))
            End If

            DicTopofTeach = New Dictionary(Of Integer, Integer)

            For Each kv In TopOfTeach
                DicTopofTeach.Add(kv.Key, kv.Value)
            Next

            ' Same top-half trimming, keyed by the tblCRLT combination.
            TopofCRLT = New List(Of KeyValuePair(Of tblCRLT, Integer))(
            CountOfCRLT.Select(Function(p) New KeyValuePair(Of tblCRLT, Integer)(p.Key, p.Value)))

            TopofCRLT.Sort(Function(left As KeyValuePair(Of tblCRLT, Integer), right As KeyValuePair(Of tblCRLT, Integer)) right.Value - left.Value)

            If TopofCRLT.Count > 4 Then
                TopofCRLT.RemoveRange(TopofCRLT.Count / 2, (TopofCRLT.Count - TopofCRLT.Count / 2))
            End If

            DicTopofCRLT = New Dictionary(Of tblCRLT, Integer)

            For Each kv In TopofCRLT
                DicTopofCRLT.Add(kv.Key, kv.Value)
            Next
            ' Grade entries use a different cutoff from the halving above.
            TopOfGakunen = New List(Of KeyValuePair(Of String, Integer))(
             CountOfGakunen.Select(Function(p) New KeyValuePair(Of String, Integer)(p.Key, p.Value)))

            TopOfGakunen.Sort(Function(left As KeyValuePair(Of String, Integer), right As KeyValuePair(Of String, Integer)) right.Value - left.Value)

            ' Since TopOfGakunen was copied from CountOfGakunen, the two counts are equal. So 3
            ' entries keep 2, 4 entries keep all 4, and 5 or more keep 3. Two or fewer are never
            ' trimmed.
            If TopOfGakunen.Count > 2 Then
                If CountOfGakunen.Count <= 3 Then
                    TopOfGakunen.RemoveRange(2, (TopOfGakunen.Count - 2))
                ElseIf CountOfGakunen.Count >= 4 AndAlso TopOfGakunen.Count > 4 Then
                    TopOfGakunen.RemoveRange(3, (TopOfGakunen.Count - 3))
                Else

                End If
            End If

            DicTopofGakunen = New Dictionary(Of String, Integer)

            For Each kv In TopOfGakunen
                DicTopofGakunen.Add(kv.Key, kv.Value)
            Next

            '曜時限全体             20200309 選択科目ＳＴＥ曜時限用
            For ClassKey = 1 To gintClass
                ' One tblJIKAN variable is reused as the key, and its DDx and HHx are overwritten
                ' before each lookup.
                Dim DDHH As tblJIKAN
                For DDCnt = 1 To gintDay
                    DDHH.DDx = DDCnt
                    For HHCnt = 1 To gintHour
                        DDHH.HHx = HHCnt
                        ' Only slots with iNM = 1 for the class and IntNumZero = 0 in InClass2020
                        ' are counted.
                        If Define.[Class](ClassKey).iOPT.iNM(DDCnt, HHCnt) = 1 Then
                            If InClass2020(ClassKey).DDHH(DDCnt)(HHCnt).IntNumZero = 0 Then
                                ' Creates the per-class inner dictionary on first use and seeds
                                ' the slot with 1; later hits increment it.
                                If Not CountOfYohbi.ContainsKey(ClassKey) Then
                                    CountOfYohbi.Add(ClassKey, New Dictionary(Of tblJIKAN, Integer))
                                    CountOfYohbi(ClassKey).Add(DDHH, 1)
                                Else
                                    If Not CountOfYohbi(ClassKey).ContainsKey(DDHH) Then
                                        CountOfYohbi(ClassKey).Add(DDHH, 1)
                                    Else
                                        CountOfYohbi(ClassKey)(DDHH) += 1
                                    End If
                                End If
                            End If
                        End If
                    Next HHCnt
                Next DDCnt
            Next ClassKey

            ' When the tally is empty, both DicTop slot tables keep whatever they held before,
            ' because they are reset only inside this block.
            If CountOfYohbi.Count > 0 Then
                '曜時限全体        20200308  選択科目ＳＴＥ曜時限用
                '全体
                Dim CountOfYohbiAll As Dictionary(Of tblJIKAN, Integer) = New Dictionary(Of tblJIKAN, Integer)
                Dim TopOfYohbiAll As List(Of KeyValuePair(Of tblJIKAN, Integer)) = New List(Of KeyValuePair(Of tblJIKAN, Integer))
                ' Both result tables are recreated before refilling, so Add cannot hit keys left
                ' over from an earlier call.
                DicTopOfAllYohbi = New Dictionary(Of tblJIKAN, Integer)
                DicTopOfYohbi = New Dictionary(Of Integer, Dictionary(Of tblJIKAN, Integer))
                For Each kv1 In CountOfYohbi
                    TopOfYohbi = New List(Of KeyValuePair(Of tblJIKAN, Integer))(
                    kv1.Value.Select(Function(p) New KeyValuePair(Of tblJIKAN, Integer)(p.Key, p.Value)))
                    'Loopセットアップ
                    For nc = 0 To kv1.Value.Keys.Count - 1
                        ' Each slot adds 1 per class whatever its count in that class.
                        ' CountOfYohbiAll therefore holds the number of classes per slot, not
                        ' summed hits.
                        Dim s = (kv1.Value.ElementAt(nc))

                        If CountOfYohbiAll.ContainsKey(s.Key) Then
                            CountOfYohbiAll(s.Key) += 1

                        Else
                            CountOfYohbiAll.Add(s.Key, 1)

                        End If

                    Next

                    ' Ranks this class's slots by how often each was counted.
                    TopOfYohbi.Sort(Function(left As KeyValuePair(Of tblJIKAN, Integer), right As KeyValuePair(Of tblJIKAN, Integer)) right.Value - left.Value)

                    ' Example: with gintHour = 6 and 10 slots counted for a class, the lowest 4
                    ' are removed.
                    If TopOfYohbi.Count > gintHour Then
                        TopOfYohbi.RemoveRange(gintHour, (TopOfYohbi.Count - gintHour))
                    End If

                    DicTopOfYohbi.Add(kv1.Key, New Dictionary(Of tblJIKAN, Integer))
                    For Each kv In TopOfYohbi
                        DicTopOfYohbi(kv1.Key).Add(kv.Key, kv.Value)

                    Next

                Next

                ' The overall ranking uses the class counts gathered in the loop above.
                For Each kv In CountOfYohbiAll
                    TopOfYohbiAll.Add(kv)
                Next

                TopOfYohbiAll.Sort(Function(left As KeyValuePair(Of tblJIKAN, Integer), right As KeyValuePair(Of tblJIKAN, Integer)) right.Value - left.Value)

                ' Uses the same gintHour cap as the per-class lists.
                If TopOfYohbiAll.Count > gintHour Then
                    TopOfYohbiAll.RemoveRange(gintHour, (TopOfYohbiAll.Count - gintHour))
                End If


                For Each kv In TopOfYohbiAll
                    DicTopOfAllYohbi.Add(kv.Key, kv.Value)

                Next

            End If
            '兼担ＳＴＥクリア
            JyuDoSTK.Clear()
            '選択科目ＳＴＥクリア
            SenDoSTK.Clear()

            ' The two STK collections are cleared only on this success path; if an exception is
            ' raised, they keep their contents.
            Return True

        Catch ex As Exception
            ' The exception is swallowed, so False is the only sign of failure.
            Return False

        End Try
    End Function

#End Region

End Module

