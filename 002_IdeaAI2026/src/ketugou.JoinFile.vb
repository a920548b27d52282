' Merges a second loaded timetable, held in the M-prefixed globals, into the current one. Its days
' are appended after the existing days, and its classes, rooms, lessons, teachers, Sentaku entries
' and JUGYO entries are folded into the current masters. Each master item is matched by its names
' and then either reused or appended. The old-to-new code of each appended or relocated master
' item is kept in the DicMer dictionaries, so the four masters must be handled before Sentaku and
' JUGYO, whose CRLT codes are rewritten through those maps. Progress goes to the fmLOG text box,
' and the AI tables are rebuilt at the end.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module ketugou
    ''' <summary>
    ''' Returns 0 after a completed merge and 1 when the combined day count would pass 12 or when a
    ''' merge is already running. FileName only appears in the log text. The M-prefixed globals are
    ''' read as they are, so they must already hold the second timetable before the call.
    ''' </summary>
    Public Function FunJoinFile(ByVal FileName As String) As Integer
        Dim intH, intD, intC, intR, intL, intT, intCK As Short
        Dim kv As String
        Dim WFunJoinFile As Integer
        Dim i As Integer
        ' s is first a period loop index and then holds the old day count, which becomes the
        ' offset of every appended day. t and T are one variable because VB names ignore case, so
        ' after Exit For from a T loop, t still holds the matched index.
        Dim s, t, u, intMaxC, intMaxR, intMaxL, intMaxT As Short
        ' Kept across calls. It is True while a merge runs, and a call made while it is set does
        ' nothing and returns 1. Both the abort path and the completed path set it back to False.
        Static iz As Boolean


        kv = ""
        ' Starts at 1 so that only the completed merge at the end returns 0.
        WFunJoinFile = 1
        If iz = True Then

        Else
            iz = True
            ' Fresh maps are made for each merge. Each is keyed by the incoming item's index and
            ' holds the code that item gets in the current master. Items matched at the same index
            ' get no entry, so a missing key means the code is kept as it is.
            DicMerClass = New Dictionary(Of Integer, Integer)
            DicMerLesson = New Dictionary(Of Integer, Integer)
            DicMerRoom = New Dictionary(Of Integer, Integer)
            DicMerTeach = New Dictionary(Of Integer, Integer)
            ' The log window is shown before the day check, so the abort text also lands there.
            fmLOG.Instance.Show()

            kv = "連結処理：" & vbNewLine & FileName & "を連結処理します" & vbNewLine
            fmLOG.Instance.Text1.Text = kv

            '追加してつなげる時間割の日数を足しても１２日を超える場合中止にする
            If gintDay + MintDay > 12 Then
                ' The check runs before any global is changed, so an abort leaves the current
                ' timetable untouched. For example, 7 existing days plus 6 incoming days gives 13
                ' and stops here.
                MessageBox.Show(mdi2020.Instance, "連結する時間割の日数の合計が１２日をこえるため連結処理できません。", "日数が多くなりすぎます", MessageBoxButtons.OK, MessageBoxIcon.Error)

                kv = kv & "連結する時間割の日数の合計が１２日をこえるため連結処理できません" & vbNewLine
                kv = kv & "連結処理を打ち切ります" & vbNewLine
                fmLOG.Instance.Text1.Text = kv
                WFunJoinFile = 1
                iz = False
            Else
                fmLOG.Instance.Text1.Text = kv

                intH = gintHour
                ' The period count can only grow. When the incoming timetable has more periods,
                ' the extra period names come from it and gintHour is raised, so every day and
                ' flag loop below covers the larger count. Fewer incoming periods leave gintHour
                ' as it was.
                If gintHour < MintHour Then
                    For s = gintHour + 1 To MintHour
                        gstrHour(s) = MstrHour(s)
                    Next
                    gintHour = MintHour
                End If

                ' Incoming day i becomes day i + s. For example, with 5 existing days, incoming
                ' day 1 lands on day 6 and gintDay becomes 5 + MintDay.
                s = gintDay
                gintDay = gintDay + MintDay
                For i = 1 To MintDay
                    intD = i + s
                    gstrDay(intD) = MstrDay(i)
                    ' The base flags are copied from period 0 upward, while the per-item flag
                    ' loops below start at period 1.
                    For t = 0 To gintHour
                        gintKihon.iNM(intD, t) = MintKihon.iNM(i, t)
                    Next
                Next


                '時限ワクの数の変更など　ワクの追加と値のコピー
                For i = 1 To MintDay
                    ' Every item already in the masters first gets the base flags for the appended
                    ' days. Items that are then matched or added below have these days overwritten
                    ' with the incoming item's own flags. Only items absent from the incoming
                    ' timetable keep the base values.
                    intD = i + s
                    For u = 1 To gintHour
                        '時限ワクの数の変更など ワクの数の値のコピー
                        For t = 0 To gintClass
                            Class_Renamed(t).iOPT.iNM(intD, u) = gintKihon.iNM(intD, u)
                        Next t
                        For t = 0 To gintRoom
                            Room(t).iOPT.iNM(intD, u) = gintKihon.iNM(intD, u)
                        Next t
                        For t = 0 To gintLesson
                            Lesson(t).iOPT.iNM(intD, u) = gintKihon.iNM(intD, u)
                        Next t
                        For t = 0 To gintTeach
                            Teach(t).iOPT.iNM(intD, u) = gintKihon.iNM(intD, u)
                        Next t
                        For t = 0 To gintJyugyo
                            JUGYO(t).iOPT(intD, u) = gintKihon.iNM(intD, u)
                        Next
                        For t = 0 To gintSJyugyo
                            Sentaku(t).iOPT(intD, u) = gintKihon.iNM(intD, u)
                        Next

                    Next u
                Next i


                For i = 1 To MintClass
                    intC = 0
                    ' The same-index test is tried only when gintOPTMC is 1 and i is within the
                    ' current class count; otherwise the class is always appended. gintClass grows
                    ' inside this loop, so later incoming classes are also compared with classes
                    ' appended earlier in the same merge.
                    If i <= gintClass And gintOPTMC = 1 Then '新規は0  新規でない場合一致するクラスがあるかどうか調査、なればt()に値を取得、122-128順次tにクラスコードを代入
                        ' A match needs all three name fields to be equal. A hit at the same index
                        ' writes no map entry, since the code does not change.
                        If Class_Renamed(i).strName = MClass(i).strName And Class_Renamed(i).strName1 = MClass(i).strName1 And Class_Renamed(i).strName2 = MClass(i).strName2 Then
                            intC = i
                        Else
                            'クラスマスターを順番に検索して、該当クラスがあればtにクラスコードをもたせる
                            For T = 1 To gintClass
                                If Class_Renamed(T).strName = MClass(i).strName And Class_Renamed(T).strName1 = MClass(i).strName1 And Class_Renamed(T).strName2 = MClass(i).strName2 Then
                                    intC = T
                                    Exit For
                                End If
                            Next T
                            ' intC is still 0 only when the search found nothing, and then the
                            ' class is mapped to the next free code. Otherwise intC was set just
                            ' before Exit For, so T equals it and the ElseIf always records the
                            ' found code.
                            If intC = 0 Then
                                '新規クラスの場合
                                intC = gintClass + 1
                                DicMerClass.Add(i, gintClass + 1)
                            ElseIf intC = T Then
                                DicMerClass.Add(i, intC)
                            End If
                        End If
                    Else
                        '新規クラスの場合
                        intC = gintClass + 1
                        ' The code stored in the map is gintClass + 1 before the increment below,
                        ' which is the same slot the new class takes after it.
                        DicMerClass.Add(i, gintClass + 1)
                    End If

                    'クラスmは新規か？ゼロなので新規
                    If intC > gintClass Then
                        ' Because a new class was given gintClass + 1, this test is what separates
                        ' new classes from found ones.
                        gintClass = gintClass + 1 'クラスコードは１プラス
                        intC = gintClass

                        ' The class arrays are sized to exactly gintClass, and only the new slot
                        ' is initialised. The clone then replaces that slot's class data.
                        ReDim Preserve Class_Renamed(gintClass) '配列を増やす()
                        ReDim Preserve InClass2020(gintClass)
                        For T = gintClass To gintClass
                            Class_Renamed(T).Initialize() 'クラスtのデータを初期化
                            InClass2020(T).Initialize()
                        Next T

                        '全体フラグ(１テーブル)の作成
                        Class_Renamed(intC) = MClass(i).Clones() 'クラスｋに該当クラスの名称と属性
                        ' The clone still carries the incoming item's own code, so intNum is reset
                        ' to its position in the merged master.
                        Class_Renamed(intC).intNum = gintClass 'クラスkのクラス名を出す
                        kv = kv & "クラス " & Trim(Class_Renamed(intC).strName) & "を追加しました" & vbNewLine

                        '時限ワクの数の変更など
                        For u = 1 To s
                            ' Whatever the clone holds for days 1 to s comes from the incoming
                            ' timetable, so those days are replaced with the current timetable's
                            ' base flags. The appended days are written just below, for new and
                            ' found classes alike.
                            For t = 1 To gintHour
                                Class_Renamed(intC).iOPT.iNM(u, t) = gintKihon.iNM(u, t) '時間割フラグの基準をテーブルにコピー
                            Next t
                        Next u

                    Else
                        '新規クラスでない場合
                        kv = kv & "クラス " & Trim(Class_Renamed(intC).strName) & "を見つけました" & vbNewLine
                    End If

                    '(1テーブル)の作成。時間割フラグの基準をコピー
                    '時限ワクの数の変更など
                    For u = 1 To MintDay
                        intD = u + s
                        For t = 1 To gintHour
                            ' Incoming day u goes to day u + s. For example, u = 2 with s = 5 is
                            ' written to day 7, overwriting the base values set earlier for a
                            ' found class.
                            Class_Renamed(intC).iOPT.iNM(intD, t) = MClass(i).iOPT.iNM(u, t)
                        Next t
                    Next u

                    ' The incoming class keeps the code it now has in the merged master.
                    MClass(i).intNum = intC

                Next i



                For i = 1 To MintRoom
                    intR = 0
                    ' Rooms follow the same match-or-append steps as classes, gated by gintOPTMR
                    ' and recorded in DicMerRoom.
                    If i <= gintRoom And gintOPTMR = 1 Then '新規は0  新規でない場合一致するクラスがあるかどうか調査、なればt()に値を取得、122-128順次tにクラスコードを代入
                        If Room(i).strName = MRoom(i).strName And Room(i).strName1 = MRoom(i).strName1 And Room(i).strName2 = MRoom(i).strName2 Then
                            intR = i
                        Else
                            'クラスマスターを順番に検索して、該当クラスがあればtにクラスコードをもたせる
                            For T = 1 To gintRoom
                                If Room(T).strName = MRoom(i).strName And Room(T).strName1 = MRoom(i).strName1 And Room(T).strName2 = MRoom(i).strName2 Then
                                    intR = T
                                    Exit For
                                End If
                            Next T
                            If intR = 0 Then
                                '新規クラスの場合
                                intR = gintRoom + 1
                                DicMerRoom.Add(i, gintRoom + 1)
                            ElseIf intR = T Then
                                DicMerRoom.Add(i, intR)
                            End If
                        End If
                    Else
                        '新規クラスの場合
                        intR = gintRoom + 1
                        DicMerRoom.Add(i, gintRoom + 1)
                    End If

                    'クラスmは新規か？ゼロなので新規
                    If intR > gintRoom Then

                        gintRoom = gintRoom + 1 'クラスコードは１プラス

                        ' Unlike the class arrays, these are sized one past gintRoom, and only
                        ' slot gintRoom is initialised here.
                        ReDim Preserve Room(0 To gintRoom + 1) '配列を増やす()
                        ReDim Preserve InRoom2020(0 To gintRoom + 1)
                        For T = gintRoom To gintRoom
                            Room(T).Initialize() 'クラスtのデータを初期化
                            InRoom2020(T).Initialize()
                        Next T

                        ' intR takes the code after the increment, which equals the gintRoom + 1
                        ' stored in DicMerRoom above.
                        intR = gintRoom
                        'クラスkに該当クラスの名称と属性
                        Room(intR) = MRoom(i).Clones() 'クラスｋに該当クラスの名称と属性
                        Room(intR).intNum = gintRoom 'クラスkのクラス名を出す
                        kv = kv & "教室 " & Trim(Room(intR).strName) & "を追加しました" & vbNewLine

                        '時限ワクの数の変更など
                        For u = 1 To s
                            For t = 1 To gintHour
                                Room(intR).iOPT.iNM(u, t) = gintKihon.iNM(u, t) '時間割フラグの基準をテーブルにコピー
                            Next t
                        Next u

                    Else
                        '新規教室でない場合
                        kv = kv & "教室 " & Trim(Room(intR).strName) & "を見つけました" & vbNewLine
                    End If

                    '(1テーブル)の作成。時間割フラグの基準をコピー
                    '時限ワクの数の変更など
                    For u = 1 To MintDay
                        intD = u + s
                        For t = 1 To gintHour
                            Room(intR).iOPT.iNM(intD, t) = MRoom(i).iOPT.iNM(u, t)
                        Next t
                    Next u
                    MRoom(i).intNum = intR
                Next i

                For i = 1 To MintLesson
                    intL = 0
                    ' Lessons repeat the class steps, gated by gintOPTML and recorded in
                    ' DicMerLesson.
                    If i <= gintLesson And gintOPTML = 1 Then '新規は0  新規でない場合一致するクラスがあるかどうか調査、なればt()に値を取得、122-128順次tにクラスコードを代入
                        If Lesson(i).strName = MLesson(i).strName And Lesson(i).strName1 = MLesson(i).strName1 And Lesson(i).strName2 = MLesson(i).strName2 Then
                            intL = i
                        Else
                            'クラスマスターを順番に検索して、該当クラスがあればtにクラスコードをもたせる
                            For T = 1 To gintLesson
                                If Lesson(T).strName = MLesson(i).strName And Lesson(T).strName1 = MLesson(i).strName1 And Lesson(T).strName2 = MLesson(i).strName2 Then
                                    intL = T
                                    Exit For
                                End If
                            Next T
                            If intL = 0 Then
                                '新規クラスの場合
                                intL = gintLesson + 1
                                DicMerLesson.Add(i, gintLesson + 1)
                            ElseIf intL = T Then
                                DicMerLesson.Add(i, intL)
                            End If
                        End If
                    Else
                        '新規クラスの場合
                        intL = gintLesson + 1
                        DicMerLesson.Add(i, gintLesson + 1)
                    End If

                    'クラスmは新規か？ゼロなので新規
                    If intL > gintLesson Then

                        gintLesson = gintLesson + 1 'クラスコードは１プラス

                        ' Sized one past gintLesson; both the new slot and the spare one after it
                        ' are initialised.
                        ReDim Preserve Lesson(0 To gintLesson + 1) '配列を増やす()
                        ReDim Preserve InLesson2020(0 To gintLesson + 1)
                        For T = gintLesson To gintLesson + 1
                            Lesson(T).Initialize() 'クラスtのデータを初期化
                            InLesson2020(T).Initialize()
                        Next T

                        intL = gintLesson
                        'クラスkに該当クラスの名称と属性
                        Lesson(intL) = MLesson(i).Clones() 'クラスｋに該当クラスの名称と属性
                        Lesson(intL).intNum = gintLesson 'クラスkのクラス名を出す
                        kv = kv & "科目 " & Trim(Lesson(intL).strName) & "を追加しました" & vbNewLine

                        '時限ワクの数の変更など
                        For u = 1 To s
                            For t = 1 To gintHour
                                Lesson(intL).iOPT.iNM(u, t) = gintKihon.iNM(u, t) '時間割フラグの基準をテーブルにコピー
                            Next t
                        Next u

                    Else
                        '新規科目でない場合
                        kv = kv & "科目 " & Trim(Lesson(intL).strName) & "を見つけました" & vbNewLine
                    End If

                    '(1テーブル)の作成。時間割フラグの基準をコピー
                    '時限ワクの数の変更など
                    For u = 1 To MintDay
                        intD = u + s
                        For t = 1 To gintHour
                            Lesson(intL).iOPT.iNM(intD, t) = MLesson(i).iOPT.iNM(u, t)
                        Next t
                    Next u
                    MLesson(i).intNum = intL
                Next i


                For i = 1 To MintTeach
                    intT = 0
                    ' Teachers repeat the class steps, gated by gintOPTMT and recorded in
                    ' DicMerTeach.
                    If i <= gintTeach And gintOPTMT = 1 Then '新規は0  新規でない場合一致するクラスがあるかどうか調査、なればt()に値を取得、122-128順次tにクラスコードを代入
                        If Teach(i).strName = MTeach(i).strName And Teach(i).strName1 = MTeach(i).strName1 And Teach(i).strName2 = MTeach(i).strName2 Then
                            intT = i
                        Else
                            'クラスマスターを順番に検索して、該当クラスがあればtにクラスコードをもたせる
                            For T = 1 To gintTeach
                                If Teach(T).strName = MTeach(i).strName And Teach(T).strName1 = MTeach(i).strName1 And Teach(T).strName2 = MTeach(i).strName2 Then
                                    intT = T
                                    Exit For
                                End If
                            Next T
                            If intT = 0 Then
                                '新規クラスの場合
                                intT = gintTeach + 1
                                DicMerTeach.Add(i, gintTeach + 1)
                            ElseIf intT = T Then
                                DicMerTeach.Add(i, intT)
                            End If
                        End If
                    Else
                        '新規クラスの場合
                        intT = gintTeach + 1
                        DicMerTeach.Add(i, gintTeach + 1)
                    End If

                    'クラスmは新規か？ゼロなので新規
                    If intT > gintTeach Then

                        gintTeach = gintTeach + 1 'クラスコードは１プラス

                        ' Sized one past gintTeach; both the new slot and the spare are
                        ' initialised.
                        ReDim Preserve Teach(0 To gintTeach + 1) '配列を増やす()
                        ReDim Preserve InTeach2020(0 To gintTeach + 1)
                        For T = gintTeach To gintTeach + 1
                            Teach(T).Initialize() 'クラスtのデータを初期化
                            InTeach2020(T).Initialize()
                        Next T

                        intT = gintTeach
                        'クラスkに該当クラスの名称と属性
                        Teach(intT) = MTeach(i).Clones() 'クラスｋに該当クラスの名称と属性
                        Teach(intT).intNum = gintTeach 'クラスkのクラス名を出す
                        kv = kv & "先生 " & Trim(Teach(intT).strName) & "を追加しました" & vbNewLine

                        '時限ワクの数の変更など
                        For u = 1 To s
                            For t = 1 To gintHour
                                Teach(intT).iOPT.iNM(u, t) = gintKihon.iNM(u, t) '時間割フラグの基準をテーブルにコピー
                            Next t
                        Next u

                    Else
                        '新規先生でない場合
                        kv = kv & "先生 " & Trim(Teach(intT).strName) & "を見つけました" & vbNewLine
                    End If

                    '(1テーブル)の作成。時間割フラグの基準をコピー
                    '時限ワクの数の変更など
                    For u = 1 To MintDay
                        intD = u + s
                        For t = 1 To gintHour
                            Teach(intT).iOPT.iNM(intD, t) = MTeach(i).iOPT.iNM(u, t) '時間割フラグの基準をテーブルにコピー
                        Next t
                    Next u
                    MTeach(i).intNum = intT
                Next i


                ' Called once, after all four masters and their In...2020 arrays have reached
                ' their final sizes, and before the Sentaku and JUGYO merges.
                InitTbINand2(InClass2020)
                InitTbINand2(InRoom2020)
                InitTbINand2(InLesson2020)
                InitTbINand2(InTeach2020)


                For i = 1 To MintSJyugyo
                    ' intCK holds the matched Sentaku index, or 0 for none. 0 can never be a match
                    ' because every search starts at 1.
                    intCK = 0 '0がなければ
                    ' With gintOPTMSAdd at 1 the same index is tried first; otherwise the entry is
                    ' always appended.
                    If i <= gintSJyugyo And gintOPTMSAdd = 1 Then  '新規は0  新規でない場合一致するクラスがあるかどうか調査、なればt()に値を取得、122-128順次tにクラスコードを代入

                        ' The same-index test is stricter than the fallback search: names, the
                        ' CRLT count and numMAX must all agree.
                        If Sentaku(i).strName = MSentaku(i).strName And Sentaku(i).strName1 = MSentaku(i).strName1 And Sentaku(i).strName2 = MSentaku(i).strName2 _
                                                                       And Sentaku(i).intCRLTMAX = MSentaku(i).intCRLTMAX And Sentaku(i).numMAX = MSentaku(i).numMAX Then

                            ' intC doubles as a flag. A mismatch sets it to -1 and leaves the
                            ' loop, while a full pass leaves it at intCRLTMAX + 1, so intC > 0
                            ' means every CRLT entry matched. With intCRLTMAX at 0 the loop does
                            ' not run and intC is 1, which counts as a match. The incoming codes
                            ' are compared as stored, before any map is applied.
                            For intC = 1 To Sentaku(i).intCRLTMAX
                                If Sentaku(i).CRLT(intC).intC = MSentaku(i).CRLT(intC).intC And Sentaku(i).CRLT(intC).intR = MSentaku(i).CRLT(intC).intR And _
                                      Sentaku(i).CRLT(intC).intL = MSentaku(i).CRLT(intC).intL And Sentaku(i).CRLT(intC).intT = MSentaku(i).CRLT(intC).intT Then
                                Else
                                    intC = -1
                                    Exit For
                                End If
                            Next intC
                            If intC > 0 Then
                                intCK = i
                            End If
                        End If

                        ' The fallback search drops the numMAX test but keeps the names, the CRLT
                        ' count and the per-entry code check. i is at least 1 here, so the i > 0
                        ' part always holds.
                        If intCK = 0 And i > 0 Then

                            'クラスマスターを順番に検索して、該当クラスがあればtにクラスコードをもたせる
                            For T = 1 To gintSJyugyo
                                If Sentaku(T).strName = MSentaku(i).strName And Sentaku(T).strName1 = MSentaku(i).strName1 And Sentaku(T).strName2 = MSentaku(i).strName2 And Sentaku(T).intCRLTMAX = MSentaku(i).intCRLTMAX Then
                                    '選択合同展開において、該当クラスがある場合　月別の展開は無視
                                    For intC = 1 To Sentaku(T).intCRLTMAX

                                        If Sentaku(T).CRLT(intC).intC = MSentaku(i).CRLT(intC).intC And Sentaku(T).CRLT(intC).intR = MSentaku(i).CRLT(intC).intR And _
                                              Sentaku(T).CRLT(intC).intL = MSentaku(i).CRLT(intC).intL And Sentaku(T).CRLT(intC).intT = MSentaku(i).CRLT(intC).intT Then
                                        Else
                                            intC = -1
                                            Exit For
                                        End If
                                        'エクセルの関係では　CRLTは　１から始まっているが　intCRLTMAX　が０なら最低1件ある。
                                        '先頭から　当該クラス数（交流の場合で２以上）までのクラス教室科目先生がすべてあっていれば　そのあとで要素を足して行く

                                    Next intC
                                    If intC > 0 Then
                                        intCK = T
                                        Exit For
                                    End If

                                End If
                            Next T
                            ' No match found, so the entry will be appended after the current last
                            ' one.
                            If intCK = 0 And i > 0 Then intCK = gintSJyugyo + 1
                        End If
                    Else
                        '新規授業の場合　
                        intCK = gintSJyugyo + 1
                    End If


                    ' A found entry is still added as a new one when the counts summed here pass
                    ' Limit_of_TANISU (32). OrElse skips the Sentaku lookup for a new entry.
                    If intCK > gintSJyugyo OrElse Sentaku(intCK).numMAX + MSentaku(i).numMAX > Limit_of_TANISU Then

                        'クラスNoが置き換わっているので
                        MSentaku(i).CRLT = Array.ConvertAll(MSentaku(i).CRLT, Function(wkinside)
                                                                                  ' Each incoming CRLT entry is rewritten from
                                                                                  ' incoming codes to merged codes through the four
                                                                                  ' maps. A code with no map entry was matched at the
                                                                                  ' same index and is kept. ConvertAll returns a new
                                                                                  ' array that replaces MSentaku(i).CRLT. This remap
                                                                                  ' only runs for entries being appended; a joined
                                                                                  ' entry keeps its own CRLT list.
                                                                                  If DicMerClass IsNot Nothing AndAlso DicMerClass.ContainsKey(wkinside.intC) Then wkinside.intC = DicMerClass(wkinside.intC)
                                                                                  If DicMerRoom IsNot Nothing AndAlso DicMerRoom.ContainsKey(wkinside.intR) Then wkinside.intR = DicMerRoom(wkinside.intR)
                                                                                  If DicMerLesson IsNot Nothing AndAlso DicMerLesson.ContainsKey(wkinside.intL) Then wkinside.intL = DicMerLesson(wkinside.intL)
                                                                                  If DicMerTeach IsNot Nothing AndAlso DicMerTeach.ContainsKey(wkinside.intT) Then wkinside.intT = DicMerTeach(wkinside.intT)
                                                                                  Return wkinside
                                                                              End Function)




                        ' When a found entry passes the count limit, intCK is replaced here by the
                        ' new slot rather than kept.
                        gintSJyugyo = gintSJyugyo + 1 '授業コードは１プラス
                        ' Sized one past the new count; both the new slot and the spare are
                        ' initialised.
                        ReDim Preserve Sentaku(0 To gintSJyugyo + 1) '配列を増やす()
                        For T = gintSJyugyo To gintSJyugyo + 1
                            Sentaku(T).Initialize() 'クラスtのデータを初期化
                        Next T
                        intCK = gintSJyugyo
                        Sentaku(intCK) = MSentaku(i).Clones
                        Sentaku(intCK).intNum = gintSJyugyo
                        kv = kv & "選択合同展開TT授業 " & Trim(Sentaku(intCK).strName) & "を追加しました" & vbNewLine



                        ' The clone's count is cleared so the append loop below fills the new
                        ' entry from slot 1. The count then ends equal to the incoming numMAX.
                        Sentaku(intCK).numMAX = 0

                        For u = 1 To s
                            For t = 1 To gintHour
                                ' The clone's days 1 to s are reset to the current base flags, as
                                ' for the masters.
                                Sentaku(intCK).iOPT(u, t) = gintKihon.iNM(u, t) '時間割フラグの基準をテーブルにコピー
                            Next t
                        Next u
                    Else
                        '新規授業でない場合
                        kv = kv & "選択合同展開TT授業 " & Trim(Sentaku(intCK).strName) & "を見つけて授業を連結しました" & vbNewLine
                    End If

                    '(1テーブル)の作成。時間割フラグの基準をコピー

                    For u = 1 To MintDay
                        intD = u + s
                        For t = 1 To gintHour
                            ' Appended days take the incoming flags, for new and joined entries
                            ' alike.
                            Sentaku(intCK).iOPT(intD, t) = MSentaku(i).iOPT(u, t) '時間割フラグの基準をテーブルにコピー
                        Next t
                    Next u

                    ' Each incoming slot u is placed after the slots already present. For example,
                    ' with 4 existing slots, incoming slot 1 goes to slot 5.
                    For u = 1 To MSentaku(i).numMAX


                        intD = u + Sentaku(intCK).numMAX 'NumMAXの前に入れるのでNUMMAXを基にする　最後に追加
                        ' With Option Strict Off, True converts to -1, so a positive day is
                        ' shifted by s and a day of 0 or less is kept. With s = 5, day 2 becomes 7
                        ' and 0 stays 0.
                        Sentaku(intCK).intDnum(intD) = MSentaku(i).intDnum(u) - s * (MSentaku(i).intDnum(u) > 0) '時限ワク時限の値を下記値に従ってカウントアップ
                        Sentaku(intCK).intHnum(intD) = MSentaku(i).intHnum(u)
                        Sentaku(intCK).intNKJH(intD).intHOPT = MSentaku(i).intNKJH(u).intHOPT ''時限ワクのからすう
                        ' Both numbers are offset by the existing count, which is read before it
                        ' is updated below. For example, 1 becomes 5 when 4 slots already exist.
                        Sentaku(intCK).intNKJH(intD).intJnum = MSentaku(i).intNKJH(u).intJnum + Sentaku(intCK).numMAX 'NumMAXは既存の人数
                        Sentaku(intCK).intNKJH(intD).intKnum = MSentaku(i).intNKJH(u).intKnum + Sentaku(intCK).numMAX
                    Next u
                    Try
                        '交流の場合生徒フラグは一括代入できないので、クラス数ずつフラグを変える
                        For intC = 1 To Sentaku(intCK).intCRLTMAX
                            ' For each CRLT position of the target entry, the Mid statement
                            ' overwrites characters from numMAX + 1 with the incoming flags of the
                            ' same position, without changing the string's length. Any exception
                            ' is swallowed, so the merge goes on and the flags not yet written
                            ' stay as they were.
                            Mid(Sentaku(intCK).CRLT(intC).jFlg, Sentaku(intCK).numMAX + 1, MSentaku(i).numMAX) = Left(MSentaku(i).CRLT(intC).jFlg, MSentaku(i).numMAX)
                        Next
                    Catch ex As Exception

                    End Try
                    ' Raised only after the slot and flag copies, since both use the old count as
                    ' their offset.
                    Sentaku(intCK).numMAX = Sentaku(intCK).numMAX + MSentaku(i).numMAX
                    MSentaku(i).intNum = intCK 'MSENTAKU(i) の授業につけられたのは　intck なので　0TM9に授業名称を返すときにはIDCOULIST２９で4を算出する

                Next

                For i = 1 To MintJyugyo
                    intT = 0
                    ' JUGYO entries are matched only on strName and the CRLT(0) codes, using the
                    ' same order (same index first, then search) and gated by gintOPTMAdd. intT is
                    ' reused here as the JUGYO index.
                    If i <= gintJyugyo And gintOPTMAdd = 1 Then  '新規は0  新規でない場合一致するクラスがあるかどうか調査、なればt()に値を取得、122-128順次tにクラスコードを代入
                        If JUGYO(i).strName = MJUGYO(i).strName And JUGYO(i).CRLT(0).intC = MJUGYO(i).CRLT(0).intC And JUGYO(i).CRLT(0).intR = MJUGYO(i).CRLT(0).intR And JUGYO(i).CRLT(0).intL = MJUGYO(i).CRLT(0).intL And JUGYO(i).CRLT(0).intT = MJUGYO(i).CRLT(0).intT Then
                            intT = i
                        Else
                            'クラスマスターを順番に検索して、該当クラスがあればtにクラスコードをもたせる
                            For T = 1 To gintJyugyo
                                If JUGYO(T).strName = MJUGYO(i).strName And JUGYO(T).CRLT(0).intC = MJUGYO(i).CRLT(0).intC And JUGYO(T).CRLT(0).intR = MJUGYO(i).CRLT(0).intR And JUGYO(T).CRLT(0).intL = MJUGYO(i).CRLT(0).intL And JUGYO(T).CRLT(0).intT = MJUGYO(i).CRLT(0).intT Then
                                    intT = T
                                    Exit For
                                End If
                            Next T
                            ' i starts at 1, so this reduces to intT = 0, which means the search
                            ' found nothing.
                            If intT = 0 And i > 0 Then
                                '新規クラスの場合
                                intT = gintJyugyo + 1
                            End If
                        End If
                    Else
                        '新規クラスの場合
                        intT = gintJyugyo + 1
                    End If

                    ' These incoming CRLT(0) codes are saved before the remap. In the found branch
                    ' the match test guarantees they equal the existing entry's codes, so the log
                    ' names the matching teacher and class.
                    intMaxC = MJUGYO(i).CRLT(0).intC
                    intMaxR = MJUGYO(i).CRLT(0).intR
                    intMaxL = MJUGYO(i).CRLT(0).intL
                    intMaxT = MJUGYO(i).CRLT(0).intT

                    'クラスmは新規か？ゼロなので新規
                    If intT > gintJyugyo Then


                        ' Only CRLT(0) is remapped for an appended JUGYO. Unlike Sentaku, there is
                        ' no count limit here, so a found entry is always joined.
                        If DicMerClass IsNot Nothing AndAlso DicMerClass.ContainsKey(MJUGYO(i).CRLT(0).intC) Then MJUGYO(i).CRLT(0).intC = DicMerClass(MJUGYO(i).CRLT(0).intC)
                        If DicMerRoom IsNot Nothing AndAlso DicMerRoom.ContainsKey(MJUGYO(i).CRLT(0).intR) Then MJUGYO(i).CRLT(0).intR = DicMerRoom(MJUGYO(i).CRLT(0).intR)
                        If DicMerLesson IsNot Nothing AndAlso DicMerLesson.ContainsKey(MJUGYO(i).CRLT(0).intL) Then MJUGYO(i).CRLT(0).intL = DicMerLesson(MJUGYO(i).CRLT(0).intL)
                        If DicMerTeach IsNot Nothing AndAlso DicMerTeach.ContainsKey(MJUGYO(i).CRLT(0).intT) Then MJUGYO(i).CRLT(0).intT = DicMerTeach(MJUGYO(i).CRLT(0).intT)

                        gintJyugyo = gintJyugyo + 1 '授業コードは１プラス
                        ' Sized one past the new count; both the new slot and the spare are
                        ' initialised.
                        ReDim Preserve JUGYO(0 To gintJyugyo + 1) '配列を増やす()
                        For T = gintJyugyo To gintJyugyo + 1
                            JUGYO(T).Initialize() 'クラスtのデータを初期化
                        Next T

                        '全体フラグ(１テーブル)の作成
                        intT = gintJyugyo
                        JUGYO(intT) = MJUGYO(i).Clones() 'クラスｋに該当クラスの名称と属性 ＊＊以下で変更あり＊＊＊
                        JUGYO(intT).intNum = gintJyugyo 'クラスkのクラス名を出す

                        ' The log for an added entry reads the remapped codes, which now index the
                        ' merged Teach and Class_Renamed masters.
                        kv = kv & "授業 " & Trim(Teach(MJUGYO(i).CRLT(0).intT).strName) & "先生の" & Trim(Class_Renamed(MJUGYO(i).CRLT(0).intC).strName) & "クラスの" & Trim(JUGYO(intT).strName) & "を追加しました" & vbNewLine
                        ' Cleared so the append loop fills the new entry from slot 1.
                        JUGYO(intT).numMAX = 0
                        For u = 1 To s
                            For t = 1 To gintHour
                                ' Days 1 to s take the current base flags, as for the masters.
                                JUGYO(intT).iOPT(u, t) = gintKihon.iNM(u, t) '時間割フラグの基準をテーブルにコピー
                            Next t
                        Next u
                    Else
                        '新規授業でない場合
                        kv = kv & "授業 " & Trim(Teach(intMaxT).strName) & "先生の" & Trim(Class_Renamed(intMaxC).strName) & "クラスの" & Trim(JUGYO(intT).strName) & "を見つけて授業を連結しました" & vbNewLine
                    End If

                    '(1テーブル)の作成。時間割フラグの基準をコピー
                    '時限ワクの数の変更など
                    For u = 1 To MintDay
                        intD = u + s
                        For t = 1 To gintHour
                            JUGYO(intT).iOPT(intD, t) = MJUGYO(i).iOPT(u, t) '時間割フラグの基準をテーブルにコピー
                        Next t
                    Next u


                    For u = 1 To MJUGYO(i).numMAX
                        ' The same append rule as Sentaku applies: incoming slot u goes after the
                        ' existing count, and positive days shift by s.
                        intD = u + JUGYO(intT).numMAX 'NumMAXの前に入れるのでNUMMAXを基にする　最後に追加
                        JUGYO(intT).intDnum(intD) = MJUGYO(i).intDnum(u) - s * (MJUGYO(i).intDnum(u) > 0) '時限ワク時限の値を下記値に従ってカウントアップ
                        JUGYO(intT).intHnum(intD) = MJUGYO(i).intHnum(u)
                        JUGYO(intT).intNKJH(intD).intHOPT = MJUGYO(i).intNKJH(u).intHOPT '時限ワクのからすう
                        JUGYO(intT).intNKJH(intD).intJnum = MJUGYO(i).intNKJH(u).intJnum + JUGYO(intT).numMAX 'NumMAXは既存の人数
                        JUGYO(intT).intNKJH(intD).intKnum = MJUGYO(i).intNKJH(u).intKnum + JUGYO(intT).numMAX

                    Next u

                    Try

                        ' Only the CRLT(0) flag string is spliced, starting at the existing count
                        ' + 1. Errors are swallowed as they are for Sentaku.
                        Mid(JUGYO(intT).CRLT(0).jFlg, JUGYO(intT).numMAX + 1, MJUGYO(i).numMAX) = Left(MJUGYO(i).CRLT(0).jFlg, MJUGYO(i).numMAX)
                    Catch ex As Exception

                    End Try

                    ' Raised last, because the slot and flag copies above used the old count as
                    ' their offset.
                    JUGYO(intT).numMAX = JUGYO(intT).numMAX + MJUGYO(i).numMAX

                    MJUGYO(i).intNum = intT
                Next

                kv = kv & vbNewLine & "連結の処理を終わりました。名前をつけて保存してください" & vbNewLine
                fmLOG.Instance.Text1.Text = kv
                ' Moves the caret to the end so the last log lines are in view.
                fmLOG.Instance.Text1.SelectionStart = fmLOG.Instance.Text1.Text.Length
                fmLOG.Instance.Text1.ScrollToCaret()
                ' 読み込みと同じく、授業の駒入れ用の表を作り直す
                AI2020.AllSJ_PrepareAI()
                ' Reached only after the full merge, which is why this is the one path that
                ' returns 0.
                WFunJoinFile = 0
                iz = False
            End If
        End If
        FunJoinFile = WFunJoinFile

    End Function

End Module
