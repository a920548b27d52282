' Merges a second timetable data set into the one already loaded, writing each step into the fmLOG
' text box. The second set is held in the M-prefixed arrays and counts, and the current one in the
' global arrays. Classes, rooms, lessons and teachers are matched by their three name fields,
' first at the same index and then by a full search when the matching option is 1; unmatched
' entries are appended. Four dictionaries record merged index to current index, and the
' selective/joint lessons (Sentaku) and ordinary lessons (JUGYO) that are appended have their
' class, room, lesson and teacher numbers rewritten through them, so the four master lists must be
' merged first. Placed pieces of appended lessons that collide with InClass2020 or InTeach2020 are
' either kept with a warning or unplaced, depending on gintOPTMdbl and gintOPTDbl. At the end the
' dictionaries are emptied and AI2020.AllSJ_PrepareAI rebuilds the placement tables.
Partial Module ketugou
    ''' <summary>
    ''' The function has no As clause, so it returns Object. It assigns 1 at the start and never
    ''' changes it, so any call that runs to the end returns 1. FileName is used only in the first
    ''' log line; the data to merge must already be in the M-prefixed arrays before this is called.
    ''' </summary>
    Public Function FunMergeFile(ByVal FileName As String)

        'データ結合機能

        Dim intI As Integer
        Dim intJ As Integer
        Dim intK As Integer
        Dim intDay As Short
        Dim intHor As Short
        Dim intCls As Short
        Dim intRom As Short
        Dim intLsn As Short
        Dim intTch As Short

        ' The flag starts at 0 for each merge. It is set to 1 only where a colliding piece is
        ' unplaced while both gintOPTMdbl and gintOPTDbl are 1, so after the call it shows whether
        ' that path ran.
        NOKORIMsgFlg = 0

        FunMergeFile = 1

        fmLOG.Instance.Show()

        fmLOG.Instance.Text1.Text = "結合処理：" & vbCrLf & FileName & "を結合処理します" & vbCrLf

        ' Layout is suspended here and resumed with ResumeLayout(True) at the very end. DoEvents
        ' lets the log window paint its first line before the long loops start.
        fmLOG.Instance.SuspendLayout()

        Application.DoEvents()

        'ファイルチェック

        If MintDay > gintDay Then
            ' The day range only ever widens. If the merged file has more days, its count and a
            ' clone of its labels replace the current ones, so gstrDay(intDay) covers every day a
            ' merged piece can use. Example: current 5 days, merged 6, so gintDay becomes 6 and
            ' gstrDay becomes MstrDay's copy. A merged file with fewer days changes nothing.
            gintDay = MintDay
            gstrDay = CType(MstrDay.Clone, String())
        End If

        If MintHour > Define.gintHour Then
            ' Hours follow the same rule as days: the larger count wins, and its labels are cloned
            ' into Define.gstrHour.
            Define.gintHour = MintHour
            Define.gstrHour = CType(MstrHour.Clone, String())
        End If

        '基本事項　-------------------------------------------------

        KihonMerge()

        ' SaveMsg starts from whatever the log box holds after KihonMerge. From here on the box is
        ' rewritten from SaveMsg, so every message is appended to that text.
        Dim SaveMsg As String = fmLOG.Instance.Text1.Text

        ' Each dictionary maps a merged-file index to its index in the current list. They are
        ' created fresh on every call, so a key left from an earlier merge cannot make Add fail on
        ' a duplicate. A match at the same index adds no entry, so lookups that miss keep the
        ' number unchanged.
        DicMerClass = New Dictionary(Of Integer, Integer)()
        DicMerLesson = New Dictionary(Of Integer, Integer)()
        DicMerRoom = New Dictionary(Of Integer, Integer)()
        DicMerTeach = New Dictionary(Of Integer, Integer)()

        '■クラス-----------------------------------------------------------

        For intI = 1 To MintClass

            ' This runs for every merged index from 1, on the InClass2020 slot with the merged
            ' file's number, before that index is matched.
            InClass2020(intI).Initialize()

            intCls = 0
            ' The same-index shortcut is tried only when gintOPTMC is 1 and the merged index also
            ' exists in the current list. All three name fields must be equal.
            If intI <= gintClass AndAlso gintOPTMC = 1 Then
                If Class_Renamed(intI).strName = MClass(intI).strName AndAlso Class_Renamed(intI).strName1 = MClass(intI).strName1 AndAlso Class_Renamed(intI).strName2 = MClass(intI).strName2 Then
                    ' The class sits at the same index in both lists, so its number stays and no
                    ' dictionary entry is needed.
                    intCls = CShort(intI)
                Else

                    ' Full search, where the first current class with the same three names wins.
                    ' Exit For leaves intJ on the matching index; with no match, the loop leaves
                    ' intJ at gintClass + 1.
                    For intJ = 1 To gintClass
                        If Class_Renamed(intJ).strName = MClass(intI).strName AndAlso Class_Renamed(intJ).strName1 = MClass(intI).strName1 AndAlso Class_Renamed(intJ).strName2 = MClass(intI).strName2 Then
                            intCls = CShort(intJ) '既設に同じデータがある
                            Exit For
                        End If
                    Next intJ

                    ' No match was found, so the number gintClass + 1 is recorded now. The append
                    ' step just below, in the same iteration, makes it real. The ElseIf holds
                    ' whenever the search matched, because intJ was left on that index.
                    If intCls = 0 Then
                        DicMerClass.Add(intI, gintClass + 1)
                        intCls = CShort(gintClass + 1) '既設に同じデータがない
                    ElseIf intCls = intJ Then
                        DicMerClass.Add(intI, intCls)
                    End If

                End If

            Else
                ' When the option is off, or the merged index is past the current count, every
                ' class is appended, even one whose names already exist. Example: with gintOPTMC 0
                ' and gintClass 3, merged class 1 maps to 4.
                DicMerClass.Add(intI, gintClass + 1)
                intCls = CShort(gintClass + 1) '既設に同じデータがない
            End If

            ' Append step. The arrays are resized so one spare slot stays past the last entry, and
            ' both the new slot and the spare are initialized. Example: gintClass 3 becomes 4,
            ' both arrays get upper bound 5, slots 4 and 5 are initialized, and Class_Renamed(4)
            ' receives the clone.
            If intCls > gintClass Then '同じデータがない場合
                gintClass = gintClass + 1
                ReDim Preserve InClass2020(gintClass + 1)
                ReDim Preserve Class_Renamed(gintClass + 1)

                For intK = gintClass To gintClass + 1
                    InClass2020(intK).Initialize()
                    Class_Renamed(intK).Initialize()
                Next intK

                intCls = CShort(gintClass)

                ' The clone carries the merged file's intNum, so it is overwritten with the new
                ' position in the current list.
                Class_Renamed(intCls) = MClass(intI).Clones
                Class_Renamed(intCls).intNum = gintClass '追加
                ' Trim is applied only to the displayed name; the stored name keeps its padding.
                SaveMsg = SaveMsg & "クラス " & Trim(Class_Renamed(intCls).strName) & "を追加しました" & vbCrLf
            Else
                SaveMsg = SaveMsg & "クラス " & Trim(Class_Renamed(intCls).strName) & "を見つけました" & vbCrLf
            End If

        Next intI

        ' The log box is refreshed only at section ends like this, not for each item.
        SaveMsg = SaveMsg & vbCrLf
        fmLOG.Instance.Text1.Text = SaveMsg

        '■教室----------------------------------------------------------------

        For intI = 1 To MintRoom
            ' Rooms follow the class rules, with the option gintOPTMR deciding whether matching is
            ' tried at all.
            InRoom2020(intI).Initialize()

            intRom = 0
            If intI <= gintRoom AndAlso gintOPTMR = 1 Then

                ' A room matches only if strName, strName1 and strName2 are all equal.
                If Room(intI).strName = MRoom(intI).strName AndAlso Room(intI).strName1 = MRoom(intI).strName1 AndAlso Room(intI).strName2 = MRoom(intI).strName2 Then
                    intRom = CShort(intI)
                Else
                    For intJ = 1 To gintRoom
                        If Room(intJ).strName = MRoom(intI).strName AndAlso Room(intJ).strName1 = MRoom(intI).strName1 AndAlso Room(intJ).strName2 = MRoom(intI).strName2 Then
                            intRom = CShort(intJ)
                            Exit For
                        End If
                    Next intJ

                    ' No matching room exists, so the merged index is mapped to the slot that the
                    ' append step below creates.
                    If intRom = 0 Then
                        DicMerRoom.Add(intI, gintRoom + 1)
                        intRom = CShort(gintRoom + 1)
                    ElseIf intRom = intJ Then
                        DicMerRoom.Add(intI, intRom)
                    End If
                End If
            Else
                ' With the option off, or past the current count, the room is always appended as a
                ' new entry.
                DicMerRoom.Add(intI, gintRoom + 1)
                intRom = CShort(gintRoom + 1)
            End If
            ' The spare-slot rule is the same as for classes: the upper bound is gintRoom + 1, and
            ' the last two slots are initialized.
            If intRom > gintRoom Then
                gintRoom = gintRoom + 1
                ReDim Preserve Room(gintRoom + 1)
                ReDim Preserve InRoom2020(gintRoom + 1)

                For intK = gintRoom To gintRoom + 1
                    Room(intK).Initialize()
                    InRoom2020(intK).Initialize()
                Next intK

                intRom = CShort(gintRoom)

                Room(intRom) = MRoom(intI).Clones
                Room(intRom).intNum = gintRoom
                SaveMsg = SaveMsg & "教室 " & Trim(Room(intRom).strName) & "を追加しました" & vbCrLf
            Else
                SaveMsg = SaveMsg & "教室 " & Trim(Room(intRom).strName) & "を見つけました" & vbCrLf
            End If

            ' Unlike the class loop, this records on the merged room the index it ended up at in
            ' the current list, whether it was found or appended.
            MRoom(intI).intNum = intRom
        Next intI

        ' No refresh of the log box happens here; the room lines show up with the next refresh,
        ' after the lessons.
        SaveMsg = SaveMsg & vbCrLf

        '■科目----------------------------------------------------------------

        For intI = 1 To MintLesson
            ' Lessons follow the same rules under gintOPTML. The bound test is written as
            ' gintLesson >= intI, which is the same condition as in the other loops.
            InLesson2020(intI).Initialize()

            intLsn = 0
            If gintLesson >= intI AndAlso gintOPTML = 1 Then
                If Lesson(intI).strName = MLesson(intI).strName AndAlso Lesson(intI).strName1 = MLesson(intI).strName1 AndAlso Lesson(intI).strName2 = MLesson(intI).strName2 Then
                    intLsn = CShort(intI)
                Else
                    For intJ = 1 To gintLesson
                        If Lesson(intJ).strName = MLesson(intI).strName AndAlso Lesson(intJ).strName1 = MLesson(intI).strName1 AndAlso Lesson(intJ).strName2 = MLesson(intI).strName2 Then
                            intLsn = CShort(intJ)
                            Exit For
                        End If
                    Next intJ
                    ' No current lesson has the same three names, so the next free index is
                    ' recorded in DicMerLesson.
                    If intLsn = 0 Then
                        DicMerLesson.Add(intI, gintLesson + 1)
                        intLsn = CShort(gintLesson + 1)
                    ElseIf intLsn = intJ Then
                        DicMerLesson.Add(intI, intLsn)
                    End If
                End If
            Else
                DicMerLesson.Add(intI, gintLesson + 1)
                intLsn = CShort(gintLesson + 1)
            End If

            ' The lesson is appended with a spare slot, and its intNum is reset to its new
            ' position.
            If intLsn > gintLesson Then
                gintLesson = gintLesson + 1
                ReDim Preserve Lesson(gintLesson + 1)
                ReDim Preserve InLesson2020(gintLesson + 1)

                For intK = gintLesson To gintLesson + 1
                    Lesson(intK).Initialize()
                    InLesson2020(intK).Initialize()
                Next intK

                intLsn = CShort(gintLesson)

                Lesson(intLsn) = MLesson(intI).Clones
                Lesson(intLsn).intNum = gintLesson
                SaveMsg = SaveMsg & "科目 " & Trim(Lesson(intLsn).strName) & "を追加しました" & vbCrLf
            Else
                SaveMsg = SaveMsg & "科目 " & Trim(Lesson(intLsn).strName) & "を見つけました" & vbCrLf
            End If

            ' This stores the lesson's current index on the merged record, the same as for rooms.
            MLesson(intI).intNum = intLsn
        Next intI

        SaveMsg = SaveMsg & vbCrLf
        fmLOG.Instance.Text1.Text = SaveMsg

        '■先生-------------------------------------------------------

        For intI = 1 To MintTeach
            ' Teachers follow the same rules under gintOPTMT, and DicMerTeach gets entries for
            ' appended or relocated teachers only.
            InTeach2020(intI).Initialize()

            intTch = 0
            If gintTeach >= intI AndAlso gintOPTMT = 1 Then

                If Teach(intI).strName = MTeach(intI).strName AndAlso Teach(intI).strName1 = MTeach(intI).strName1 AndAlso Teach(intI).strName2 = MTeach(intI).strName2 Then
                    intTch = CShort(intI)
                Else

                    For intJ = 1 To gintTeach
                        If Teach(intJ).strName = MTeach(intI).strName AndAlso Teach(intJ).strName1 = MTeach(intI).strName1 AndAlso Teach(intJ).strName2 = MTeach(intI).strName2 Then
                            intTch = CShort(intJ)
                            Exit For
                        End If
                    Next intJ

                    ' No teacher with the same names exists, so the merged index is mapped to the
                    ' slot about to be created.
                    If intTch = 0 Then
                        DicMerTeach.Add(intI, gintTeach + 1)
                        intTch = CShort(gintTeach + 1)
                    ElseIf intTch = intJ Then
                        DicMerTeach.Add(intI, intTch)
                    End If
                End If

            Else
                DicMerTeach.Add(intI, gintTeach + 1)
                intTch = CShort(gintTeach + 1)
            End If
            ' The teacher is appended with a spare slot; Teach and InTeach2020 grow together, so
            ' their indices stay aligned.
            If intTch > gintTeach Then
                gintTeach = gintTeach + 1
                ReDim Preserve Teach(gintTeach + 1)
                ReDim Preserve InTeach2020(gintTeach + 1)

                For intK = gintTeach To gintTeach + 1
                    Teach(intK).Initialize()
                    InTeach2020(intK).Initialize()
                Next intK

                intTch = CShort(gintTeach)

                Teach(intTch) = MTeach(intI).Clones
                Teach(intTch).intNum = gintTeach
                SaveMsg = SaveMsg & "先生 " & Trim(Teach(intTch).strName) & "を追加しました" & vbCrLf
            Else
                SaveMsg = SaveMsg & "先生 " & Trim(Teach(intTch).strName) & "を見つけました" & vbCrLf
            End If

            ' This stores the teacher's current index on the merged record.
            MTeach(intI).intNum = intTch
        Next intI

        '■選択合同展開TT授業-------------------------------------------------------------------

        For intI = 0 To MintSJyugyo
            ' The value 0 means not matched yet. This loop starts at index 0, unlike the four
            ' master loops.
            Dim intSTT As Short = 0

            ' A same-index match needs equal names, the same row count and numMAX, and every CRLT
            ' row with the same four indices. The rows are compared using the merged file's
            ' numbers as stored, because they are rewritten only when an entry is appended.
            If intI <= gintSJyugyo AndAlso gintOPTMSAdd = 1 Then
                If Sentaku(intI).strName = MSentaku(intI).strName AndAlso Sentaku(intI).strName1 = MSentaku(intI).strName1 AndAlso Sentaku(intI).strName2 = MSentaku(intI).strName2 AndAlso Sentaku(intI).intCRLTMAX = MSentaku(intI).intCRLTMAX AndAlso Sentaku(intI).numMAX = MSentaku(intI).numMAX Then
                    For intJ = 1 To Sentaku(intI).intCRLTMAX
                        If Sentaku(intI).CRLT(intJ).intC <> MSentaku(intI).CRLT(intJ).intC OrElse Sentaku(intI).CRLT(intJ).intR <> MSentaku(intI).CRLT(intJ).intR OrElse Sentaku(intI).CRLT(intJ).intL <> MSentaku(intI).CRLT(intJ).intL OrElse Sentaku(intI).CRLT(intJ).intT <> MSentaku(intI).CRLT(intJ).intT Then
                            ' The value -1 marks a mismatch. A full match leaves intJ at
                            ' intCRLTMAX + 1, so the test below is intJ > 0. With intCRLTMAX 0 the
                            ' loop body never runs, intJ ends at 1, and the names and counts alone
                            ' decide.
                            intJ = -1
                            Exit For
                        End If
                    Next intJ
                    If intJ > 0 Then
                        intSTT = CShort(intI)
                    End If
                End If

                ' Index 0 gets no full search. If the same-index test fails for it, intSTT stays
                ' 0, which is not above gintSJyugyo, so slot 0 is treated as found and nothing is
                ' logged.
                If intSTT = 0 AndAlso intI <> 0 Then  '同じ科目がない場合　1,2行目を完全に比較
                    For intK = 1 To gintSJyugyo
                        If Sentaku(intK).strName = MSentaku(intI).strName AndAlso Sentaku(intK).strName1 = MSentaku(intI).strName1 AndAlso Sentaku(intK).strName2 = MSentaku(intI).strName2 AndAlso Sentaku(intK).intCRLTMAX = MSentaku(intI).intCRLTMAX AndAlso Sentaku(intK).numMAX = MSentaku(intI).numMAX Then
                            ' The row-by-row comparison is the same as the same-index test, but
                            ' against candidate intK. The first candidate that passes is taken.
                            For intJ = 1 To Sentaku(intK).intCRLTMAX
                                If Sentaku(intK).CRLT(intJ).intC <> MSentaku(intI).CRLT(intJ).intC OrElse Sentaku(intK).CRLT(intJ).intR <> MSentaku(intI).CRLT(intJ).intR OrElse Sentaku(intK).CRLT(intJ).intL <> MSentaku(intI).CRLT(intJ).intL OrElse Sentaku(intK).CRLT(intJ).intT <> MSentaku(intI).CRLT(intJ).intT Then
                                    intJ = -1
                                    Exit For
                                End If
                            Next intJ
                            If intJ > 0 Then
                                intSTT = CShort(intK)
                                Exit For
                            End If
                        End If
                    Next intK
                    ' No existing entry matched, so the entry will be appended at the next index.
                    If intSTT = 0 Then
                        intSTT = CShort(gintSJyugyo + 1)
                    End If
                End If
            Else
                ' With gintOPTMSAdd not 1, or an index past the current count, the entry is
                ' appended; this also applies to index 0.
                intSTT = CShort(gintSJyugyo + 1)
            End If

            If intSTT > gintSJyugyo Then
                gintSJyugyo = gintSJyugyo + 1
                ' Sentaku keeps the same spare slot past the last entry. Here Initialize runs from
                ' gintSJyugyo - 1 through that spare slot.
                ReDim Preserve Sentaku(gintSJyugyo + 1)

                For intJ = gintSJyugyo - 1 To gintSJyugyo + 1
                    Sentaku(intJ).Initialize()
                Next intJ

                intSTT = CShort(gintSJyugyo) '現在の最後尾に追加
                'クラス情報などについては後で

                MSentaku(intI).CRLT = Array.ConvertAll(MSentaku(intI).CRLT, Function(wkinside)
                                                                                If DicMerClass IsNot Nothing AndAlso DicMerClass.ContainsKey(wkinside.intC) Then
                                                                                    wkinside.intC = DicMerClass(wkinside.intC)
                                                                                End If
                                                                                If DicMerRoom IsNot Nothing AndAlso DicMerRoom.ContainsKey(wkinside.intR) Then
                                                                                    wkinside.intR = DicMerRoom(wkinside.intR)
                                                                                End If
                                                                                If DicMerLesson IsNot Nothing AndAlso DicMerLesson.ContainsKey(wkinside.intL) Then
                                                                                    wkinside.intL = DicMerLesson(wkinside.intL)
                                                                                End If
                                                                                If DicMerTeach IsNot Nothing AndAlso DicMerTeach.ContainsKey(wkinside.intT) Then
                                                                                    wkinside.intT = DicMerTeach(wkinside.intT)
                                                                                End If
                                                                                Return wkinside
                                                                            End Function)

                ' Because the clone is taken after the rewrite, Sentaku(intSTT) holds current
                ' indices, and its intNum is set to its new position.
                Sentaku(intSTT) = MSentaku(intI).Clones
                Sentaku(intSTT).intNum = gintSJyugyo
                SaveMsg = SaveMsg & "選択合同展開TT授業 " & Trim(Sentaku(intSTT).strName) & "を追加しました" & vbCrLf

                '既設分の重複削除
                If gintOPTMdbl = 1 OrElse gintOPTDbl = 1 Then
                    ' Collision checks run only for appended entries, and only if at least one of
                    ' the two options is 1. A piece counts as placed only when both its day and
                    ' hour are above 0.
                    For intJ = 1 To MSentaku(intI).numMAX
                        If MSentaku(intI).intDnum(intJ) > 0 AndAlso MSentaku(intI).intHnum(intJ) > 0 Then
                            For intK = 1 To MSentaku(intI).intCRLTMAX
                                ' A row is tested only if its own jFlg has "○" at position intJ.
                                If Mid(New String(MSentaku(intI).CRLT(intK).jFlg), intJ, 1) = "○" Then
                                    ' The values are read from the rewritten row, so they index
                                    ' the current InClass2020, InTeach2020, Class_Renamed and
                                    ' Teach arrays.
                                    intDay = MSentaku(intI).intDnum(intJ)
                                    intHor = MSentaku(intI).intHnum(intJ)
                                    intCls = MSentaku(intI).CRLT(intK).intC
                                    intRom = MSentaku(intI).CRLT(intK).intR
                                    intLsn = MSentaku(intI).CRLT(intK).intL
                                    intTch = MSentaku(intI).CRLT(intK).intT

                                    'クラスに授業があった場合
                                    If InClass2020(intCls).DDHH(intDay)(intHor).IntNumZero > 0 Then
                                        '重複処理が上書、上書不可、最新優先である場合
                                        If gintOPTMdbl = 1 Then
                                            ' With gintOPTMdbl 1, gintOPTDbl decides the outcome.
                                            ' If it is 1, the piece is unplaced and NOKORIMsgFlg
                                            ' is raised; otherwise a warning box is shown for each
                                            ' collision and the piece stays where it is.
                                            If gintOPTDbl = 1 Then
                                                '上書不可の場合
                                                NOKORIMsgFlg = 1
                                                SaveMsg = SaveMsg & Trim(Class_Renamed(intCls).strName) & "クラスの" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & Trim(MSentaku(intI).strName) & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                                ' The piece is cleared in both the merged record and
                                                ' the new copy, because the copy was cloned before
                                                ' this check and would otherwise keep the slot.
                                                ' Example for the restore step: an intHOPT of 45
                                                ' becomes 35, while 39 is left as is.
                                                MSentaku(intI).intDnum(intJ) = 0  '駒を移動する
                                                MSentaku(intI).intHnum(intJ) = 0
                                                If MSentaku(intI).intNKJH(intJ).intHOPT > 39 Then
                                                    MSentaku(intI).intNKJH(intJ).intHOPT -= 10 '10はコマ読込時に加算した固定されたコマに設定するためのもの　復元
                                                End If
                                                Sentaku(intSTT).intDnum(intJ) = 0
                                                Sentaku(intSTT).intHnum(intJ) = 0
                                                If Sentaku(intSTT).intNKJH(intJ).intHOPT > 39 Then
                                                    Sentaku(intSTT).intNKJH(intJ).intHOPT -= 10 '10はコマ読込時に加算した固定されたコマに設定するためのもの　復元
                                                End If

                                            Else

                                                '上書可の場合
                                                MessageBox.Show(mdi2020.Instance, Trim(Class_Renamed(intCls).strName) & "クラスの" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & Trim(MSentaku(intI).strName) & "がほかの授業と重複して配置されます", "授業の重複配置", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                SaveMsg = SaveMsg & Trim(Class_Renamed(intCls).strName) & "クラスの" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & Trim(MSentaku(intI).strName) & "がほかの授業と重複しています" & vbCrLf
                                            End If
                                        End If

                                        '重複処理　コマ読込の場合はコメント化
                                        If gintOPTDbl = 1 AndAlso gintOPTMdbl <> 1 Then
                                            ' This is reached with gintOPTMdbl not 1 and
                                            ' gintOPTDbl 1. The piece is unplaced exactly as
                                            ' above, but NOKORIMsgFlg is left unchanged.
                                            SaveMsg = SaveMsg & Trim(Class_Renamed(intCls).strName) & "クラスの" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & Trim(MSentaku(intI).strName) & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                            MSentaku(intI).intDnum(intJ) = 0  '駒を移動する
                                            MSentaku(intI).intHnum(intJ) = 0
                                            If MSentaku(intI).intNKJH(intJ).intHOPT > 39 Then
                                                MSentaku(intI).intNKJH(intJ).intHOPT -= 10 '10はコマ読込時に加算した固定されたコマに設定するためのもの　復元
                                            End If
                                            Sentaku(intSTT).intDnum(intJ) = 0
                                            Sentaku(intSTT).intHnum(intJ) = 0
                                            If Sentaku(intSTT).intNKJH(intJ).intHOPT > 39 Then
                                                Sentaku(intSTT).intNKJH(intJ).intHOPT -= 10 '10はコマ読込時に加算した固定されたコマに設定するためのもの　復元
                                            End If

                                        ElseIf gintOPTMdbl <> 1 Then

                                            ' In this branch the collision is only logged, and the
                                            ' piece keeps its day and hour.
                                            SaveMsg = SaveMsg & Trim(Class_Renamed(intCls).strName) & "クラスの" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & Trim(MSentaku(intI).strName) & "がほかの授業と重複しています" & vbCrLf

                                        End If
                                    End If

                                    '先生に授業があった場合
                                    If InTeach2020(intTch).DDHH(intDay)(intHor).IntNumZero > 0 Then
                                        '重複処理が上書、上書不可、最新優先である場合
                                        If gintOPTMdbl = 1 Then
                                            ' Teacher collisions use the same options table as
                                            ' class collisions. intDay and intHor were read before
                                            ' the class check, so even when that check just
                                            ' unplaced the piece, this test uses the original slot
                                            ' and can add a second log line.
                                            If gintOPTDbl = 1 Then
                                                '上書不可の場合
                                                NOKORIMsgFlg = 1
                                                ' The piece becomes a leftover because the teacher
                                                ' is already busy, and NOKORIMsgFlg records that
                                                ' this happened.
                                                SaveMsg = SaveMsg & Trim(Teach(intTch).strName) & "先生の" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & Trim(MSentaku(intI).strName) & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                                MSentaku(intI).intDnum(intJ) = 0  '駒を移動する
                                                MSentaku(intI).intHnum(intJ) = 0
                                                If MSentaku(intI).intNKJH(intJ).intHOPT > 39 Then
                                                    MSentaku(intI).intNKJH(intJ).intHOPT -= 10 '10はコマ読込時に加算した固定されたコマに設定するためのもの　復元
                                                End If
                                                ' The appended copy is cleared as well, and its
                                                ' intHOPT is restored by the same rule of more than
                                                ' 39 minus 10.
                                                Sentaku(intSTT).intDnum(intJ) = 0
                                                Sentaku(intSTT).intHnum(intJ) = 0
                                                If Sentaku(intSTT).intNKJH(intJ).intHOPT > 39 Then
                                                    Sentaku(intSTT).intNKJH(intJ).intHOPT -= 10 '10はコマ読込時に加算した固定されたコマに設定するためのもの　復元
                                                End If

                                            Else

                                                '上書可の場合
                                                MessageBox.Show(mdi2020.Instance, Trim(Teach(intTch).strName) & "先生の" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & Trim(MSentaku(intI).strName) & "がほかの授業と重複して配置されます", "授業の重複配置", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                SaveMsg = SaveMsg & Trim(Teach(intTch).strName) & "先生の" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & Trim(MSentaku(intI).strName) & "がほかの授業と重複しています" & vbCrLf
                                            End If
                                        End If

                                        '重複処理　コマ読込の場合はコメント化
                                        If gintOPTDbl = 1 AndAlso gintOPTMdbl <> 1 Then
                                            ' With gintOPTMdbl not 1, the teacher collision
                                            ' unplaces the piece without touching NOKORIMsgFlg.
                                            SaveMsg = SaveMsg & Trim(Teach(intTch).strName) & "先生の" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & Trim(MSentaku(intI).strName) & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                            MSentaku(intI).intDnum(intJ) = 0  '駒を移動する
                                            MSentaku(intI).intHnum(intJ) = 0
                                            If MSentaku(intI).intNKJH(intJ).intHOPT > 39 Then
                                                MSentaku(intI).intNKJH(intJ).intHOPT -= 10 '10はコマ読込時に加算した固定されたコマに設定するためのもの　復元
                                            End If
                                            Sentaku(intSTT).intDnum(intJ) = 0
                                            Sentaku(intSTT).intHnum(intJ) = 0
                                            If Sentaku(intSTT).intNKJH(intJ).intHOPT > 39 Then
                                                Sentaku(intSTT).intNKJH(intJ).intHOPT -= 10 '10はコマ読込時に加算した固定されたコマに設定するためのもの　復元
                                            End If

                                        ElseIf gintOPTMdbl <> 1 Then

                                            ' This branch only logs the teacher collision.
                                            SaveMsg = SaveMsg & Trim(Teach(intTch).strName) & "先生の" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & Trim(MSentaku(intI).strName) & "がほかの授業と重複しています" & vbCrLf

                                        End If
                                    End If
                                End If

                            Next intK
                        End If
                    Next intJ
                End If

            Else
                ' A matched entry skips both the rewrite and the collision checks. Its message
                ' names the existing entry, and index 0 is never logged.
                If intI <> 0 Then
                    SaveMsg = SaveMsg & "選択合同展開TT授業 " & Trim(Sentaku(intSTT).strName) & "を見つけました" & vbCrLf
                End If
            End If
            ' This records on the merged entry its index in the current Sentaku list, whether it
            ' was found or appended.
            MSentaku(intI).intNum = intSTT
        Next intI

        SaveMsg = SaveMsg & vbCrLf
        ' The log box is refreshed after the Sentaku section.
        fmLOG.Instance.Text1.Text = SaveMsg

        '■授業-------------------------------------------------------------------

        For intI = 0 To MintJyugyo
            ' The value 0 means no JUGYO match yet.
            Dim intJ2 As Short = 0 'JUGYOのインデックス値

            '基本登録 intI=0以外

            If intI <= gintJyugyo AndAlso gintOPTMAdd = 1 Then

                ' Only row 0 of CRLT is compared, together with the name and numMAX, and the
                ' numbers are used as stored in the merged file.
                If JUGYO(intI).strName = MJUGYO(intI).strName AndAlso JUGYO(intI).CRLT(0).intC = MJUGYO(intI).CRLT(0).intC AndAlso JUGYO(intI).CRLT(0).intR = MJUGYO(intI).CRLT(0).intR AndAlso JUGYO(intI).CRLT(0).intL = MJUGYO(intI).CRLT(0).intL AndAlso JUGYO(intI).CRLT(0).intT = MJUGYO(intI).CRLT(0).intT AndAlso JUGYO(intI).numMAX = MJUGYO(intI).numMAX Then
                    intJ2 = CShort(intI)
                Else
                    ' Unlike the Sentaku loop, the full search also runs for index 0, so an
                    ' unmatched index 0 is appended.
                    For intK = 1 To gintJyugyo
                        If JUGYO(intK).strName = MJUGYO(intI).strName AndAlso JUGYO(intK).CRLT(0).intC = MJUGYO(intI).CRLT(0).intC AndAlso JUGYO(intK).CRLT(0).intR = MJUGYO(intI).CRLT(0).intR AndAlso JUGYO(intK).CRLT(0).intL = MJUGYO(intI).CRLT(0).intL AndAlso JUGYO(intK).CRLT(0).intT = MJUGYO(intI).CRLT(0).intT AndAlso JUGYO(intK).numMAX = MJUGYO(intI).numMAX Then
                            intJ2 = CShort(intK)
                            Exit For
                        End If
                    Next intK
                    If intJ2 = 0 Then
                        intJ2 = CShort(gintJyugyo + 1)
                    End If
                End If
            Else
                intJ2 = CShort(gintJyugyo + 1)
            End If

            ' Appended lessons have only CRLT(0) rewritten through the dictionaries, before the
            ' clone, so the copy points into the current lists.
            If intJ2 > gintJyugyo Then

                '先生,クラスに番号の付け直しをする

                If DicMerClass IsNot Nothing AndAlso DicMerClass.ContainsKey(MJUGYO(intI).CRLT(0).intC) Then
                    MJUGYO(intI).CRLT(0).intC = DicMerClass(MJUGYO(intI).CRLT(0).intC)
                End If

                If DicMerRoom IsNot Nothing AndAlso DicMerRoom.ContainsKey(MJUGYO(intI).CRLT(0).intR) Then
                    MJUGYO(intI).CRLT(0).intR = DicMerRoom(MJUGYO(intI).CRLT(0).intR)
                End If

                If DicMerLesson IsNot Nothing AndAlso DicMerLesson.ContainsKey(MJUGYO(intI).CRLT(0).intL) Then
                    MJUGYO(intI).CRLT(0).intL = DicMerLesson(MJUGYO(intI).CRLT(0).intL)
                End If

                If DicMerTeach IsNot Nothing AndAlso DicMerTeach.ContainsKey(MJUGYO(intI).CRLT(0).intT) Then
                    MJUGYO(intI).CRLT(0).intT = DicMerTeach(MJUGYO(intI).CRLT(0).intT)
                End If

                gintJyugyo = gintJyugyo + 1
                ' JUGYO keeps the same spare slot, and Initialize runs from gintJyugyo - 1 through
                ' it.
                ReDim Preserve JUGYO(gintJyugyo + 1)
                For intJ = gintJyugyo - 1 To gintJyugyo + 1
                    JUGYO(intJ).Initialize()
                Next intJ

                intJ2 = CShort(gintJyugyo) '現在の最後尾に追加
                ' Cloning happens after the rewrite, and intNum becomes the new position.
                JUGYO(intJ2) = MJUGYO(intI).Clones
                JUGYO(intJ2).intNum = gintJyugyo

                ' These rewritten numbers drive both the names in the log and the occupancy
                ' lookups below.
                intCls = CShort(MJUGYO(intI).CRLT(0).intC)
                intRom = CShort(MJUGYO(intI).CRLT(0).intR)
                intLsn = CShort(MJUGYO(intI).CRLT(0).intL)
                intTch = CShort(MJUGYO(intI).CRLT(0).intT)

                SaveMsg = SaveMsg & "授業 " & Trim(Teach(intTch).strName) & "先生の" & Trim(Class_Renamed(intCls).strName) & "クラスの" & Trim(JUGYO(intJ2).strName) & "を追加しました" & vbCrLf

                '同時一致データ導入中,既設分の重複削除
                If gintOPTMdbl = 1 OrElse gintOPTDbl = 1 Then
                    ' Day and hour are read for every piece, but only a piece with both above 0 is
                    ' checked.
                    For intJ = 1 To MJUGYO(intI).numMAX
                        intDay = MJUGYO(intI).intDnum(intJ)
                        intHor = MJUGYO(intI).intHnum(intJ)
                        If MJUGYO(intI).intDnum(intJ) > 0 AndAlso MJUGYO(intI).intHnum(intJ) > 0 Then

                            Dim strRST As String
                            ' The display name is the lesson name when the lesson's own name is
                            ' blank or equal to it; otherwise it is both. Example: name "Math A"
                            ' with lesson "Math" gives "Math A(Math)".
                            If Trim(MJUGYO(intI).strName) <> "" Then
                                If Trim(MJUGYO(intI).strName) = Trim(Lesson(intLsn).strName) Then
                                    strRST = Trim(Lesson(intLsn).strName)
                                Else
                                    strRST = Trim(MJUGYO(intI).strName) & "(" & Trim(Lesson(intLsn).strName) & ")"
                                End If
                            Else
                                strRST = Trim(Lesson(intLsn).strName)
                            End If

                            'クラスに授業があった場合
                            If InClass2020(intCls).DDHH(intDay)(intHor).IntNumZero > 0 Then
                                '重複処理が上書、上書不可、最新優先である場合
                                If gintOPTMdbl = 1 Then
                                    ' The options table is the same as for Sentaku pieces, but
                                    ' here the intHOPT restore applies above 19 instead of above
                                    ' 39. Example: 25 becomes 15, while 19 stays.
                                    If gintOPTDbl = 1 Then
                                        '上書不可の場合
                                        NOKORIMsgFlg = 1
                                        SaveMsg = SaveMsg & Trim(Class_Renamed(intCls).strName) & "クラスの" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & strRST & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                        MJUGYO(intI).intDnum(intJ) = 0  '駒を移動する
                                        MJUGYO(intI).intHnum(intJ) = 0
                                        If MJUGYO(intI).intNKJH(intJ).intHOPT > 19 Then
                                            MJUGYO(intI).intNKJH(intJ).intHOPT -= 10
                                        End If
                                        ' The new copy is cleared as well, so the merged record
                                        ' and JUGYO(intJ2) agree about the unplaced piece.
                                        JUGYO(intJ2).intDnum(intJ) = 0
                                        JUGYO(intJ2).intHnum(intJ) = 0
                                        If JUGYO(intJ2).intNKJH(intJ).intHOPT > 19 Then
                                            JUGYO(intJ2).intNKJH(intJ).intHOPT -= 10
                                        End If
                                    Else

                                        '上書可の場合
                                        MessageBox.Show(mdi2020.Instance, Trim(Class_Renamed(intCls).strName) & "クラスの" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & strRST & "がほかの授業と重複して配置されます", "授業の重複配置", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        SaveMsg = SaveMsg & Trim(Class_Renamed(intCls).strName) & "クラスの" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & strRST & "がほかの授業と重複しています" & vbCrLf

                                    End If
                                End If

                                '重複処理　コマ読込の場合はコメント化
                                If gintOPTDbl = 1 AndAlso gintOPTMdbl <> 1 Then
                                    ' With gintOPTMdbl not 1, the piece is unplaced without
                                    ' raising NOKORIMsgFlg.
                                    SaveMsg = SaveMsg & Trim(Class_Renamed(intCls).strName) & "クラスの" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & strRST & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                    MJUGYO(intI).intDnum(intJ) = 0  '駒を移動する
                                    MJUGYO(intI).intHnum(intJ) = 0
                                    If MJUGYO(intI).intNKJH(intJ).intHOPT > 19 Then
                                        MJUGYO(intI).intNKJH(intJ).intHOPT -= 10
                                    End If
                                    JUGYO(intJ2).intDnum(intJ) = 0
                                    JUGYO(intJ2).intHnum(intJ) = 0
                                    If JUGYO(intJ2).intNKJH(intJ).intHOPT > 19 Then
                                        JUGYO(intJ2).intNKJH(intJ).intHOPT -= 10
                                    End If
                                ElseIf gintOPTMdbl <> 1 Then
                                    ' This branch only logs the class collision.
                                    SaveMsg = SaveMsg & Trim(Class_Renamed(intCls).strName) & "クラスの" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & strRST & "がほかの授業と重複しています" & vbCrLf

                                End If
                            End If

                            '先生に授業があった場合
                            If InTeach2020(intTch).DDHH(intDay)(intHor).IntNumZero > 0 Then
                                '重複処理が上書、上書不可、最新優先である場合
                                If gintOPTMdbl = 1 Then
                                    ' The teacher test uses the slot read before the class check,
                                    ' even if that check cleared the piece. The log line is
                                    ' written before the flag is set, and the order makes no
                                    ' difference.
                                    If gintOPTDbl = 1 Then
                                        SaveMsg = SaveMsg & Trim(Teach(intTch).strName) & "先生の" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & strRST & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                        '上書不可の場合
                                        NOKORIMsgFlg = 1
                                        MJUGYO(intI).intDnum(intJ) = 0  '駒を移動する
                                        MJUGYO(intI).intHnum(intJ) = 0
                                        If MJUGYO(intI).intNKJH(intJ).intHOPT > 19 Then
                                            MJUGYO(intI).intNKJH(intJ).intHOPT -= 10
                                        End If
                                        ' The copy's piece is cleared and its intHOPT is restored
                                        ' by the above-19 rule.
                                        JUGYO(intJ2).intDnum(intJ) = 0
                                        JUGYO(intJ2).intHnum(intJ) = 0
                                        If JUGYO(intJ2).intNKJH(intJ).intHOPT > 19 Then
                                            JUGYO(intJ2).intNKJH(intJ).intHOPT -= 10
                                        End If
                                    Else

                                        '上書可の場合
                                        MessageBox.Show(mdi2020.Instance, Trim(Teach(intTch).strName) & "先生の" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & strRST & "がほかの授業と重複して配置されます", "授業の重複配置", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        SaveMsg = SaveMsg & Trim(Teach(intTch).strName) & "先生の" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & strRST & "がほかの授業と重複しています" & vbCrLf
                                    End If
                                End If

                                '重複処理　コマ読込の場合はコメント化
                                If gintOPTDbl = 1 AndAlso gintOPTMdbl <> 1 Then
                                    ' This unplaces the piece for a teacher collision without
                                    ' changing NOKORIMsgFlg.
                                    SaveMsg = SaveMsg & Trim(Teach(intTch).strName) & "先生の" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & strRST & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                    MJUGYO(intI).intDnum(intJ) = 0  '駒を移動する
                                    MJUGYO(intI).intHnum(intJ) = 0
                                    If MJUGYO(intI).intNKJH(intJ).intHOPT > 19 Then
                                        MJUGYO(intI).intNKJH(intJ).intHOPT -= 10
                                    End If
                                    JUGYO(intJ2).intDnum(intJ) = 0
                                    JUGYO(intJ2).intHnum(intJ) = 0
                                    If JUGYO(intJ2).intNKJH(intJ).intHOPT > 19 Then
                                        JUGYO(intJ2).intNKJH(intJ).intHOPT -= 10
                                    End If
                                ElseIf gintOPTMdbl <> 1 Then
                                    ' This branch only logs the teacher collision.
                                    SaveMsg = SaveMsg & Trim(Teach(intTch).strName) & "先生の" & Trim(gstrDay(intDay)) & Trim(gstrHour(intHor)) & "に" & strRST & "がほかの授業と重複しています" & vbCrLf

                                End If

                            End If  '先生に授業があった場合

                        End If

                    Next intJ
                End If

            ElseIf intI > 0 Then
                ' A matched lesson was not rewritten, so CRLT(0) still holds the merged file's
                ' numbers. These index Teach and Class_Renamed for the message, while the lesson
                ' name comes from the matched JUGYO(intJ2).
                intCls = CShort(MJUGYO(intI).CRLT(0).intC)
                intRom = CShort(MJUGYO(intI).CRLT(0).intR)
                intLsn = CShort(MJUGYO(intI).CRLT(0).intL)
                intTch = CShort(MJUGYO(intI).CRLT(0).intT)
                SaveMsg = SaveMsg & "授業 " & Trim(Teach(intTch).strName) & "先生の" & Trim(Class_Renamed(intCls).strName) & "クラスの" & Trim(JUGYO(intJ2).strName) & "を見つけました" & vbCrLf
            End If

            ' This records the lesson's index in the current list on the merged record; for an
            ' unmatched index 0 that was appended, it is the new position.
            MJUGYO(intI).intNum = intJ2
        Next intI

        SaveMsg = SaveMsg & vbCrLf
        fmLOG.Instance.Text1.Text = SaveMsg

        ' The maps are replaced with empty dictionaries, not set to Nothing, so code that reads
        ' them later finds no mappings from this merge.
        DicMerClass = New Dictionary(Of Integer, Integer)()
        DicMerLesson = New Dictionary(Of Integer, Integer)()
        DicMerRoom = New Dictionary(Of Integer, Integer)()
        DicMerTeach = New Dictionary(Of Integer, Integer)()

        ' 読み込みと同じく、授業の駒入れ用の表を作り直す
        AI2020.AllSJ_PrepareAI()

        ' The closing line asks the user to save under a new name once AllSJ_PrepareAI has rebuilt
        ' the tables.
        SaveMsg = SaveMsg & vbCrLf & "結合の処理を終わりました。名前をつけて保存してください" & vbCrLf

        fmLOG.Instance.Text1.Text = SaveMsg
        ' Moving the caret to the end and scrolling keeps the newest lines visible.
        ' ResumeLayout(True) closes the SuspendLayout from the start and forces a layout pass.
        fmLOG.Instance.Text1.SelectionStart = fmLOG.Instance.Text1.Text.Length
        fmLOG.Instance.Text1.ScrollToCaret()
        fmLOG.Instance.ResumeLayout(True)

    End Function

End Module
