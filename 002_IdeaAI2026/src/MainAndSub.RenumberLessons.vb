' Compacts the numbering of JUGYO entries, Sentaku entries and Lesson records to their array
' positions, and rewrites the stored references to them so the schedule data stays consistent.
' Each ReNum routine follows one sequence: save gintDAME and force it to 1, call an sItte routine
' when BackFLG is 0, build the module-level TranTBL that maps each old number to its new position,
' apply that map, release TranTBL, restore gintDAME and call sJSSETALL(True) twice. TranTBL is
' valid only inside one such call. VerifyOPTs_Lessons clears option references above the lesson
' count, and fsMTrim strips spaces.
Option Explicit On

Imports System
Imports System.Drawing
Imports System.Windows.Forms

Partial Module MainAndSub

    ''' <summary>
    ''' Renumbers JUGYO entries to 1..gintJyugyo in array order. It then translates the lecture
    ''' numbers held in the class, room, lesson and teacher grids for each day and hour. Finally it
    ''' packs each grid cell so that its nonzero entries sit at the front.
    ''' </summary>
    Public Sub ReNumJyugyo()
        ' Scratch list for one grid cell. Element 0 counts the surviving entries and is capped at
        ' 10. Elements 1 to 10 hold those entries' positions in IntNKJH_AR.
        Dim int配列SS(20) As Integer

        Dim int講義数 As Integer
        Dim int学科数 As Integer
        Dim int教室数 As Integer
        Dim int講師数 As Integer
        Dim intNN As Integer
        Dim Bintジュス As Integer '前の状態で戻して照準作成
        Dim strTmp As String

        ' gintDAME is held at 1 for the whole routine. The caller's value is kept in intNN and
        ' restored just before the closing sJSSETALL calls.
        intNN = gintDAME
        gintDAME = 1
        ' sItteJ(0) runs only when BackFLG is 0, and it runs before any number below is changed,
        ' so it sees the old numbering.
        If BackFLG = 0 Then
            sItteJ(0)
        End If

        'リタイヤによって番号が飛んでいる場合がある。後工程用にやっておく
        ReDim TranTBL(gintJyugyo + 1)

        ' intNogizoroeC tracks the current upper bound of TranTBL, so the table grows only when an
        ' old number exceeds it. ReDim Preserve keeps the mappings already written and fills the
        ' new slots with 0.
        Dim intNogizoroeC As Integer = gintJyugyo + 1
        For int講義数 = 1 To gintJyugyo
            If JUGYO(int講義数).intNum > intNogizoroeC Then
                intNogizoroeC = JUGYO(int講義数).intNum
                ReDim Preserve TranTBL(intNogizoroeC + 1)
            End If
            ' The old number is the index and the array position is the value. Example: intNum
            ' values 1, 3, 4 with gintJyugyo = 3 give TranTBL(1)=1, TranTBL(3)=2 and TranTBL(4)=3,
            ' and the entries become 1, 2, 3. TranTBL(2) stays 0, so a reference to a number no
            ' entry holds maps to 0.
            TranTBL(JUGYO(int講義数).intNum) = int講義数
            JUGYO(int講義数).intNum = int講義数
        Next

        Dim int外Loop1Max As Integer
        Dim int外Loop2Max As Integer
        Dim int内LoopMax As Integer

        Dim int講師数XXX As Integer '...XXXとは最大枠数

        ' Each day and hour slot gets the same translate-and-pack pass, repeated for classes,
        ' rooms, lessons and teachers. A change to one block has to be made in all four blocks and
        ' in ReNumSJyugyo.
        For int外Loop1 = 1 To gintDay
            For int外Loop2 = 1 To gintHour


                For int内Loop = 1 To gintClass
                    '配列をクリア
                    Array.Clear(int配列SS, 0, int配列SS.Length)

                    ' IntNumZero is the entry count for this cell, and an empty cell is skipped.
                    ' The packing below does not change this count.
                    If InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero = 0 Then Continue For
                    int内LoopMax = InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero

                    For int外Loop3 = 1 To int内LoopMax
                        ' Only entries with intHOPT below 29 carry JUGYO numbers. ReNumSJyugyo
                        ' handles values above 29, so an intHOPT of exactly 29 is translated by
                        ' neither routine. Every entry still takes part in packing if its number
                        ' is nonzero.
                        If InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT < 29 Then
                            ' A number above gintJyugyo is set to 0 instead of being looked up, so
                            ' the index never goes past gintJyugyo, which TranTBL always covers.
                            ' In the example above, a cell still holding 4 becomes 0, not 3.
                            If InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum > gintJyugyo Then
                                InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = 0
                            Else
                                InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = TranTBL(InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum)
                            End If
                        End If
                        If InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum > 0 Then
                            ' In Visual Basic True converts to -1, so subtracting CShort(count <
                            ' 10) adds 1 while the count is below 10 and adds 0 once it reaches
                            ' 10. After that, each further nonzero entry overwrites position 10,
                            ' so the first nine and the last one are kept.
                            int配列SS(0) -= CShort(int配列SS(0) < 10) 'コマのつまり有り？
                            int配列SS(int配列SS(0)) = int外Loop3
                        End If
                    Next int外Loop3
                    ' Packs the survivors to the front: slot k receives the fields of entry
                    ' int配列SS(k). Positions are recorded in ascending order, so int配列SS(k) >= k
                    ' and each source is read before anything overwrites it. Example: numbers 2,
                    ' 0, 3, 0 in entries 1 to 4 give the list 1, 3, so entry 3 is copied into slot
                    ' 2.
                    If int配列SS(0) > 0 Then
                        For int外Loop3 = 1 To int配列SS(0)
                            ' Only intNum, intKnum, intJnum and intHOPT are moved. Entries after
                            ' the packed count keep their previous contents.
                            InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intNum
                            InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intKnum = InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intKnum
                            InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intJnum = InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intJnum
                            InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT = InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intHOPT
                        Next int外Loop3
                    End If
                Next int内Loop

                ' The same pass runs over the room grids, with the intHOPT below 29 rule and the
                ' cap of 10.
                For int内Loop = 1 To gintRoom
                    '配列をクリア
                    Array.Clear(int配列SS, 0, int配列SS.Length)

                    If InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero = 0 Then Continue For
                    int内LoopMax = InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero

                    For int外Loop3 = 1 To int内LoopMax
                        If InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT < 29 Then
                            If InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum > gintJyugyo Then
                                InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = 0
                            Else
                                InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = TranTBL(InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum)
                            End If
                        End If
                        If InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum > 0 Then
                            int配列SS(0) -= CShort(int配列SS(0) < 10) 'コマのつまり有り？
                            int配列SS(int配列SS(0)) = int外Loop3
                        End If
                    Next int外Loop3
                    If int配列SS(0) > 0 Then
                        For int外Loop3 = 1 To int配列SS(0)
                            InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intNum
                            InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intKnum = InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intKnum
                            InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intJnum = InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intJnum
                            InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT = InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intHOPT
                        Next int外Loop3
                    End If
                Next int内Loop

                ' The same pass runs over the lesson grids.
                For int内Loop = 1 To gintLesson
                    '配列をクリア
                    Array.Clear(int配列SS, 0, int配列SS.Length)

                    If InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero = 0 Then Continue For
                    int内LoopMax = InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero

                    For int外Loop3 = 1 To int内LoopMax
                        If InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT < 29 Then
                            If InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum > gintJyugyo Then
                                InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = 0
                            Else
                                InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = TranTBL(InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum)
                            End If
                        End If
                        If InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum > 0 Then
                            int配列SS(0) -= CShort(int配列SS(0) < 10) 'コマのつまり有り？
                            int配列SS(int配列SS(0)) = int外Loop3
                        End If
                    Next int外Loop3
                    If int配列SS(0) > 0 Then
                        For int外Loop3 = 1 To int配列SS(0)
                            InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intNum
                            InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intKnum = InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intKnum
                            InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intJnum = InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intJnum
                            InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT = InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intHOPT
                        Next int外Loop3
                    End If
                Next int内Loop

                '講師
                For int内Loop = 1 To gintTeach
                    '配列をクリア
                    Array.Clear(int配列SS, 0, int配列SS.Length)

                    ' The same pass runs over the teacher grids. This is the last of the four grid
                    ' kinds handled per slot.
                    If InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero = 0 Then Continue For
                    int内LoopMax = InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero

                    For int外Loop3 = 1 To int内LoopMax
                        If InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT < 29 Then
                            If InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum > gintJyugyo Then
                                InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = 0
                            Else
                                InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = TranTBL(InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum)
                            End If
                        End If
                        If InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum > 0 Then
                            int配列SS(0) -= CShort(int配列SS(0) < 10) 'コマのつまり有り？
                            int配列SS(int配列SS(0)) = int外Loop3
                        End If
                    Next int外Loop3
                    If int配列SS(0) > 0 Then
                        For int外Loop3 = 1 To int配列SS(0)
                            InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intNum
                            InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intKnum = InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intKnum
                            InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intJnum = InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intJnum
                            InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT = InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intHOPT
                        Next int外Loop3
                    End If
                Next int内Loop
            Next int外Loop2
        Next int外Loop1

        ' TranTBL is released before gintDAME is restored, so sJSSETALL runs with the caller's
        ' gintDAME and without the translation table.
        TranTBL = Nothing
        gintDAME = intNN
        sJSSETALL(True)
        sJSSETALL(True)

    End Sub
    ''' <summary>
    ''' Counterpart of ReNumJyugyo for Sentaku entries. It renumbers Sentaku(1..BintSjyugyo) by
    ''' array position, translates the grid entries whose intHOPT is above 29, then packs each cell
    ''' the same way. BintSjyugyo is only read here.
    ''' </summary>
    Public Sub ReNumSJyugyo(ByRef BintSjyugyo As Integer)
        Dim int配列SS(20) As Integer
        Dim int配列tt(20) As Integer

        Dim int講義数 As Integer
        Dim int学科数 As Integer
        Dim int教室数 As Integer
        Dim int講師数 As Integer
        Dim intNN As Integer
        Dim Bintジュス As Integer '前の状態で戻して照準作成
        Dim strTmp As String

        intNN = gintDAME
        gintDAME = 1
        If BackFLG = 0 Then
            sItteS(0)
        End If

        ' The initial size of TranTBL comes from the count passed in, not from gintSJyugyo.
        ReDim TranTBL(BintSjyugyo + 1)


        'リタイヤによって番号が飛んでいる場合がある
        For int講義数 = 1 To BintSjyugyo
            ' The growth test compares an old number with gintSJyugyo + 1 and resizes the table to
            ' that number + 1. ReDim Preserve keeps the mappings already made, and numbers no
            ' entry holds map to 0.
            If Sentaku(int講義数).intNum > gintSJyugyo + 1 Then
                ReDim Preserve TranTBL(Sentaku(int講義数).intNum + 1)
            End If
            TranTBL(Sentaku(int講義数).intNum) = int講義数
            Sentaku(int講義数).intNum = int講義数
        Next

        Dim int外Loop1Max As Integer
        Dim int外Loop2Max As Integer
        Dim int内LoopMax As Integer


        For int外Loop1 = 1 To gintDay
            For int外Loop2 = 1 To gintHour

                For int内Loop = 1 To gintClass
                    '配列をクリア
                    Array.Clear(int配列SS, 0, int配列SS.Length)

                    If InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero = 0 Then Continue For
                    int内LoopMax = InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero

                    For int外Loop3 = 1 To int内LoopMax
                        ' Entries with intHOPT above 29 index TranTBL directly, with no
                        ' upper-bound check. Their old number must therefore lie inside the table
                        ' built above, or the lookup throws.
                        If InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT > 29 Then
                            InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = TranTBL(InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum)
                        End If
                        ' Packing uses the same capped counter and front-copy as ReNumJyugyo, so
                        ' at most ten positions are tracked per cell.
                        If InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum > 0 Then
                            int配列SS(0) -= CShort(int配列SS(0) < 10) 'コマのつまり有り？
                            int配列SS(int配列SS(0)) = int外Loop3
                        End If
                    Next int外Loop3
                    If int配列SS(0) > 0 Then
                        For int外Loop3 = 1 To int配列SS(0)
                            InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intNum
                            InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intKnum = InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intKnum
                            InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intJnum = InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intJnum
                            InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT = InClass2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intHOPT
                        Next int外Loop3
                    End If
                Next int内Loop

                ' The room grids get the same pass, keyed on intHOPT above 29.
                For int内Loop = 1 To gintRoom
                    '配列をクリア
                    Array.Clear(int配列SS, 0, int配列SS.Length)

                    If InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero = 0 Then Continue For
                    int内LoopMax = InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero

                    For int外Loop3 = 1 To int内LoopMax
                        If InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT > 29 Then
                            InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = TranTBL(InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum)
                        End If
                        If InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum > 0 Then
                            int配列SS(0) -= CShort(int配列SS(0) < 10) 'コマのつまり有り？
                            int配列SS(int配列SS(0)) = int外Loop3
                        End If
                    Next int外Loop3
                    If int配列SS(0) > 0 Then
                        For int外Loop3 = 1 To int配列SS(0)
                            InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intNum
                            InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intKnum = InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intKnum
                            InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intJnum = InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intJnum
                            InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT = InRoom2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intHOPT
                        Next int外Loop3
                    End If
                Next int内Loop

                ' The lesson grids get the same pass, keyed on intHOPT above 29.
                For int内Loop = 1 To gintLesson
                    '配列をクリア
                    Array.Clear(int配列SS, 0, int配列SS.Length)

                    If InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero = 0 Then Continue For
                    int内LoopMax = InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero

                    For int外Loop3 = 1 To int内LoopMax
                        If InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT > 29 Then
                            InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = TranTBL(InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum)
                        End If
                        If InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum > 0 Then
                            int配列SS(0) -= CShort(int配列SS(0) < 10) 'コマのつまり有り？
                            int配列SS(int配列SS(0)) = int外Loop3
                        End If
                    Next int外Loop3
                    If int配列SS(0) > 0 Then
                        For int外Loop3 = 1 To int配列SS(0)
                            InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intNum
                            InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intKnum = InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intKnum
                            InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intJnum = InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intJnum
                            InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT = InLesson2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intHOPT
                        Next int外Loop3
                    End If
                Next int内Loop


                ' The teacher grids get the same pass, keyed on intHOPT above 29.
                For int内Loop = 1 To gintTeach
                    '配列をクリア
                    Array.Clear(int配列SS, 0, int配列SS.Length)

                    If InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero = 0 Then Continue For
                    int内LoopMax = InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNumZero

                    For int外Loop3 = 1 To int内LoopMax
                        If InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT > 29 Then
                            InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = TranTBL(InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum)
                        End If
                        If InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum > 0 Then
                            int配列SS(0) -= CShort(int配列SS(0) < 10) 'コマのつまり有り？
                            int配列SS(int配列SS(0)) = int外Loop3
                        End If
                    Next int外Loop3
                    If int配列SS(0) > 0 Then
                        For int外Loop3 = 1 To int配列SS(0)
                            InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intNum = InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intNum
                            InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intKnum = InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intKnum
                            InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intJnum = InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intJnum
                            InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int外Loop3).intHOPT = InTeach2020(int内Loop).DDHH(int外Loop1)(int外Loop2).IntNKJH_AR(int配列SS(int外Loop3)).intHOPT
                        Next int外Loop3
                    End If
                Next int内Loop
            Next int外Loop2
        Next int外Loop1

        ' gintDAME is restored only after TranTBL is dropped, then sJSSETALL(True) runs twice,
        ' matching ReNumJyugyo.
        TranTBL = Nothing
        gintDAME = intNN
        sJSSETALL(True)
        sJSSETALL(True)

    End Sub

    ''' <summary>
    ''' Renumbers Lesson records to their array positions. It then rewrites each stored lesson
    ''' number handled here: CRLT(0) of each JUGYO, the CRLT entries of each Sentaku, the three
    ''' option tables, wkAfterCLTEs, and the label of each open frmLessonS window.
    ''' </summary>
    Public Sub ReNumLesson()

        Dim int外Loop1 As Integer
        Dim intNN As Integer

        intNN = gintDAME
        gintDAME = 1
        ' When BackFLG is 0, sItteL runs first. sItteJ and sItteS follow only if their counts are
        ' positive, and sItteO runs in every case. All of these run before any number is changed.
        If BackFLG = 0 Then
            sItteL(0)
            If gintJyugyo > 0 Then
                sItteJ(0)
            End If
            If gintSJyugyo > 0 Then
                sItteS(0)
            End If
            sItteO()
        End If

        ReDim TranTBL(gintLesson + 1)

        'リタイヤによって番号が飛んでいる場合がある
        For int外Loop1 = 1 To gintLesson
            ' TranTBL grows when an old lesson number exceeds gintLesson + 1, and earlier mappings
            ' are kept. Example: lessons numbered 1, 2, 5 become 1, 2, 3, with TranTBL(5) = 3.
            If Lesson(int外Loop1).intNum > gintLesson + 1 Then
                ReDim Preserve TranTBL(Lesson(int外Loop1).intNum + 1)
            End If

            TranTBL(Lesson(int外Loop1).intNum) = int外Loop1
            Lesson(int外Loop1).intNum = int外Loop1
        Next


        ' Only CRLT(0) of each JUGYO carries a lesson number here. Its old value indexes TranTBL
        ' directly, so it must lie inside the table.
        If gintJyugyo > 0 Then
            For int外Loop1 = 1 To gintJyugyo
                ' 講義番号を振り替える
                JUGYO(int外Loop1).CRLT(0).intL = TranTBL(JUGYO(int外Loop1).CRLT(0).intL)
            Next
        End If


        ' Each Sentaku has its own count, intCRLTMAX. Its CRLT entries from 1 up to that count are
        ' translated, and CRLT(0) is not touched.
        If gintSJyugyo > 0 Then
            Dim intCsMAX As Integer
            For int外Loop1 = 1 To gintSJyugyo
                ' 講義番号を振り替える
                intCsMAX = Sentaku(int外Loop1).intCRLTMAX
                For int内Loop1 = 1 To intCsMAX
                    Sentaku(int外Loop1).CRLT(int内Loop1).intL = TranTBL(Sentaku(int外Loop1).CRLT(int内Loop1).intL)
                Next int内Loop1
            Next
        End If

        ' Rows 1 to 3 of each gintOPTKam column hold lesson numbers. A zero reads TranTBL(0),
        ' which stays 0 unless some lesson had number 0.
        If gintOPTKamMAX > 0 Then
            For int外Loop1 = 1 To gintOPTKamMAX
                ' 講義番号を振り替える
                If gintOPTKam(1, int外Loop1) >= 0 Then
                    gintOPTKam(1, int外Loop1) = TranTBL(gintOPTKam(1, int外Loop1))
                Else
                    ' Row 1 can be negative, so the sign is kept and only the magnitude is
                    ' translated. Example: with TranTBL(4) = 2, -4 becomes -2 and 4 becomes 2.
                    gintOPTKam(1, int外Loop1) = -TranTBL(System.Math.Abs(gintOPTKam(1, int外Loop1)))
                End If
                gintOPTKam(2, int外Loop1) = TranTBL(gintOPTKam(2, int外Loop1))
                gintOPTKam(3, int外Loop1) = TranTBL(gintOPTKam(3, int外Loop1))
            Next
        End If

        ' The AfterCL and AfterTE tables have no sign handling, so each stored value is used as an
        ' index unchanged.
        If gintOPTAfterCLMAX > 0 Then
            For int外Loop1 = 1 To gintOPTAfterCLMAX
                gintOPTAfterCLs(1, int外Loop1) = TranTBL(gintOPTAfterCLs(1, int外Loop1))
                gintOPTAfterCLs(2, int外Loop1) = TranTBL(gintOPTAfterCLs(2, int外Loop1))
                gintOPTAfterCLs(3, int外Loop1) = TranTBL(gintOPTAfterCLs(3, int外Loop1))
            Next
        End If

        If gintOPTAfterTEMAX > 0 Then
            For int外Loop1 = 1 To gintOPTAfterTEMAX
                gintOPTAfterTEs(1, int外Loop1) = TranTBL(gintOPTAfterTEs(1, int外Loop1))
                gintOPTAfterTEs(2, int外Loop1) = TranTBL(gintOPTAfterTEs(2, int外Loop1))
                gintOPTAfterTEs(3, int外Loop1) = TranTBL(gintOPTAfterTEs(3, int外Loop1))
            Next
        End If

        ' wkAfterCLTEs is translated over a fixed 100 columns. Any exception is swallowed, so
        ' columns handled before a failure stay translated and the rest keep their old numbers.
        Try
            If wkAfterCLTEs IsNot Nothing Then
                For int外Loop1 = 1 To 100
                    wkAfterCLTEs(1, int外Loop1) = TranTBL(wkAfterCLTEs(1, int外Loop1))
                    wkAfterCLTEs(2, int外Loop1) = TranTBL(wkAfterCLTEs(2, int外Loop1))
                    wkAfterCLTEs(3, int外Loop1) = TranTBL(wkAfterCLTEs(3, int外Loop1))
                Next
            End If
        Catch ex As Exception
            ' wkAfterCLTEs IsNot Nothingの中で例外が発生する場合
        End Try

        ' Open child windows named frmLessonS are reached late-bound through Object. Each one's
        ' label number is translated, then its DoubleClick handler is called directly. This has to
        ' run before TranTBL is released below.
        For Each frmLsn As Object In mdi2020.Instance.MdiChildren
            If frmLsn.Name = "frmLessonS" Then
                ' Val parses the label text to a Double, which becomes the TranTBL index. The
                ' translated number is written back as text.
                frmLsn.lblLesson.Text = CStr(TranTBL(Val(frmLsn.lblLesson.Text)))
                frmLsn.frmLessonS_DoubleClick(frmLsn, New EventArgs)

            End If
        Next

        ' Releasing TranTBL here means references not handled above keep their old lesson numbers.
        TranTBL = Nothing
        gintDAME = intNN
        sJSSETALL(True)
        sJSSETALL(True)
    End Sub
    ''' <summary>
    ''' Sets to 0 any lesson reference above gintLesson in rows 1 to 3 of gintOPTKam,
    ''' gintOPTAfterCLs and gintOPTAfterTEs. Values at or below gintLesson are kept, including
    ''' negative row-1 values in gintOPTKam. An exception is swallowed, and the clearing already
    ''' done stays.
    ''' </summary>
    Public Function VerifyOPTs_Lessons()
        Try
            If gintOPTKamMAX > 0 Then
                For int外Loop1 As Integer = 1 To gintOPTKamMAX
                    ' With gintLesson = 3, an entry of 5 becomes 0, while 3 and -2 stay as they
                    ' are.
                    If gintOPTKam(1, int外Loop1) > gintLesson Then gintOPTKam(1, int外Loop1) = 0
                    If gintOPTKam(2, int外Loop1) > gintLesson Then gintOPTKam(2, int外Loop1) = 0
                    If gintOPTKam(3, int外Loop1) > gintLesson Then gintOPTKam(3, int外Loop1) = 0
                Next
            End If

            If gintOPTAfterCLMAX > 0 Then
                For int外Loop1 As Integer = 1 To gintOPTAfterCLMAX
                    If gintOPTAfterCLs(1, int外Loop1) > gintLesson Then gintOPTAfterCLs(1, int外Loop1) = 0
                    If gintOPTAfterCLs(2, int外Loop1) > gintLesson Then gintOPTAfterCLs(2, int外Loop1) = 0
                    If gintOPTAfterCLs(3, int外Loop1) > gintLesson Then gintOPTAfterCLs(3, int外Loop1) = 0
                Next
            End If

            If gintOPTAfterTEMAX > 0 Then
                For int外Loop1 As Integer = 1 To gintOPTAfterTEMAX
                    If gintOPTAfterTEs(1, int外Loop1) > gintLesson Then gintOPTAfterTEs(1, int外Loop1) = 0
                    If gintOPTAfterTEs(2, int外Loop1) > gintLesson Then gintOPTAfterTEs(2, int外Loop1) = 0
                    If gintOPTAfterTEs(3, int外Loop1) > gintLesson Then gintOPTAfterTEs(3, int外Loop1) = 0
                Next
            End If
        Catch ex As Exception

        End Try
    End Function


#Region "文字列取り出し"
    Public Function fsMTrim(strS As String) As String
        'Shift+Jis用のTrim
        '全角のスペースと半角のスペースは取り除く

        Dim int文字数 As Integer
        Dim int現在文字数 As Integer
        Dim strOne As String

        fsMTrim = ""
        ' Len returns 0 for an empty string or Nothing, so both return an empty result.
        int文字数 = Len(strS)
        If int文字数 = 0 Then Exit Function

        For int現在文字数 = 1 To int文字数
            strOne = Mid(strS, int現在文字数, 1)
            ' Mid takes one character per step. Any character other than the two spaces is
            ' appended, including tabs.
            If strOne <> "　" And strOne <> " " And strOne <> "" Then
                fsMTrim += strOne
            End If
        Next int現在文字数

    End Function
#End Region

End Module
