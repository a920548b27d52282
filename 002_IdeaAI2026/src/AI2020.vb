' Orders the lessons and elective lessons ahead of timetable generation, and checks a teacher's
' free periods against daily, morning, afternoon and span limits. fChkSRT runs per-teacher,
' per-class and per-room load checks, warning the user and logging to fmLOG. It fills setTeach
' with per-teacher figures, then scores each elective into setSentaku and each lesson into
' setJugyo and bubble-sorts both, so the teacher loop must run before the scoring that reads
' setTeach. Lessons are compared by JyugyoHyouka, which draws on the CountOf*, DicTop* and grade
' tables in this module and the jnomGakunen lists filled by its helper subs. TeachOPTMAX_Check
' marks start periods in inmT as unusable (RType -1) when a lesson of the given length placed
' there would break one of the teacher's limits.
Option Strict Off
Option Explicit On

Partial Module AI2020

#Region "その他"
    ''' <summary>
    ''' 先生重複があった場合に、受け渡し
    ''' </summary>
    ''' <remarks></remarks>
    Private CountOfJUGYO As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Like CountOfJUGYO, these map a class, room, lesson or teacher number to a count. In
    ''' JyugyoHyouka a teacher or lesson key alone is worth a point, while every larger-count bonus
    ''' needs a key on both compared lessons and a strictly larger value.
    ''' </summary>
    Private CountOfClass As New Dictionary(Of Integer, Integer)
    Private CountOfRoom As New Dictionary(Of Integer, Integer)
    Private CountOfLesson As New Dictionary(Of Integer, Integer)
    Private CountOfTeach As New Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' アンケートにつけた印が先頭授業にあったら追加
    ''' </summary>
    ''' <remarks></remarks>
    Private DicTopofJUGYO As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' DicTopofClass and DicTopofTeach are only tested with ContainsKey, so their values never
    ''' affect scoring; a CRLT counts as top when its teacher and its class are both keys.
    ''' </summary>
    Private DicTopofClass As New Dictionary(Of Integer, Integer)
    Private DicTopofTeach As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Only the position of the last TopOfGakunen entry matching a grade matters, and the bonus
    ''' needs it at index 0; DicTopofGakunen is only a membership gate before that search.
    ''' </summary>
    Private TopOfGakunen As New List(Of KeyValuePair(Of String, Integer))
    Private DicTopofGakunen As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' 2つ授業を比較した後、どちらが良いかを評価し、入れ換えるかどうかを返す
    ''' </summary>
    ''' <param name="j"></param>
    ''' <returns></returns>  
    Friend Function JyugyoHyouka(ByVal j As Integer) As Boolean
        Dim jugyopoint As Integer = 0
        Dim jnomsawaseP As Integer = 0
        Dim jnomsawaseT As Integer = 0
        Dim jnumTop As Integer = 0
        Dim jnumTop2 As Integer = 0
        Dim i As Integer

        Dim wktscore As Integer = 0

        '参加人数の多いクラス同士の授業を優先
        Dim aHinmax As Integer = 0
        If Define.GintOptLearns - Define.wkOptLearns > 0 Then
            aHinmax = Define.GintOptLearns - Define.wkOptLearns
        Else
            aHinmax = 1
        End If

        ' Clearing first keeps only these two lessons' grades. Array.ForEach starts at CRLT(0), so
        ' element 0 of each list is the grade of the lead class, which the predicates compare
        ' against.
        jnomGakunenA.Clear() : jnomGakunenB.Clear()
        Array.ForEach(JUGYO(setJugyo(0, j)).CRLT, AddressOf jnomsawaseNO)
        Array.ForEach(JUGYO(setJugyo(0, (j + 1))).CRLT, AddressOf jnomsawaseNN)

        Dim jmpoint As Integer

        jmpoint = 0
        ' jmpoint and jmpoint2 stay 0 for a lesson with no CountOfJUGYO entry. They feed the cross
        ' terms at the end, where each lesson's score is lowered by five times the other lesson's
        ' count, and the doubled +15 class bonus below.
        If CountOfJUGYO.ContainsKey(setJugyo(0, j)) Then
            jmpoint = CountOfJUGYO(setJugyo(0, j))
        End If
        Dim jmpoint2 As Integer
        jmpoint2 = 0
        If CountOfJUGYO.ContainsKey(setJugyo(0, j + 1)) Then
            jmpoint2 = CountOfJUGYO(setJugyo(0, j + 1))
        End If
        'ここを学級とする
        If DicTopofTeach.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intT) AndAlso DicTopofClass.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intC) Then
            jnumTop += 2
        End If
        If DicTopofTeach.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intT) AndAlso DicTopofClass.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intC) Then
            jnumTop2 += 2
        End If
        ' A teacher key gives +1; a strictly larger count than the other lesson's adds
        ' CInt(count/10)*3+1. Example: counts 14 vs 9 give 1.4→1, so 4, for 5 in all. CInt rounds
        ' halves to even, so 25 gives 2.5→2.
        If CountOfTeach.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intT) Then
            jnumTop += 1
            If CountOfTeach.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intT) Then
                If CountOfTeach(JUGYO(setJugyo(0, j)).CRLT(0).intT) > CountOfTeach(JUGYO(setJugyo(0, j + 1)).CRLT(0).intT) Then
                    jnumTop += CInt(CountOfTeach(JUGYO(setJugyo(0, j)).CRLT(0).intT) / 10) * 3 + 1

                End If
            End If
        End If
        If CountOfTeach.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intT) Then
            jnumTop2 += 1
            If (CountOfTeach.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intT)) Then
                If CountOfTeach(JUGYO(setJugyo(0, j + 1)).CRLT(0).intT) > CountOfTeach(JUGYO(setJugyo(0, j)).CRLT(0).intT) Then
                    jnumTop2 += CInt(CountOfTeach(JUGYO(setJugyo(0, j + 1)).CRLT(0).intT) / 10) * 3 + 1

                End If
            End If
        End If
        ' Same pattern for the lesson count without the *3. Example: 14 vs 9 gives 1 + (1+1) = 3.
        If CountOfLesson.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intL) Then
            jnumTop += 1
            If CountOfLesson.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intL) Then
                If CountOfLesson(JUGYO(setJugyo(0, j)).CRLT(0).intL) > CountOfLesson(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intL) Then
                    jnumTop += CInt(CountOfLesson(JUGYO(setJugyo(0, j)).CRLT(0).intL) / 10) + 1

                End If
            End If
        End If
        If CountOfLesson.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intL) Then
            jnumTop2 += 1
            If CountOfLesson.ContainsKey(JUGYO(setJugyo(0, (j))).CRLT(0).intL) Then
                If CountOfLesson(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intL) > CountOfLesson(JUGYO(setJugyo(0, (j))).CRLT(0).intL) Then
                    jnumTop2 += CInt(CountOfLesson(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intL) / 10) + 1

                End If
            End If
        End If
        ' The +15 needs lesson j to lead strictly on teacher, lesson and room counts at once. With
        ' a class key on j, a strictly larger class count (key present on both) adds 15, or 30
        ' when jmpoint2 > jmpoint; any other case adds 5. A missing class key on j leaves just the
        ' 15.
        If CountOfTeach.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intT) Then
            If CountOfTeach.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intT) Then
                If CountOfTeach(JUGYO(setJugyo(0, j)).CRLT(0).intT) > CountOfTeach(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intT) Then
                    If CountOfLesson.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intL) Then
                        If CountOfLesson.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intL) Then
                            If CountOfLesson(JUGYO(setJugyo(0, j)).CRLT(0).intL) > CountOfLesson(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intL) Then
                                If CountOfRoom.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intR) Then
                                    If CountOfRoom.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intR) Then
                                        If CountOfRoom(JUGYO(setJugyo(0, j)).CRLT(0).intR) > CountOfRoom(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intR) Then
                                            jnumTop += 15
                                            If CountOfClass.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intC) Then
                                                If CountOfClass.ContainsKey(JUGYO(setJugyo(0, j + 1)).CRLT(0).intC) AndAlso CountOfClass(JUGYO(setJugyo(0, j)).CRLT(0).intC) > CountOfClass(JUGYO(setJugyo(0, j + 1)).CRLT(0).intC) Then
                                                    If jmpoint2 > jmpoint Then jnumTop += 15
                                                    jnumTop += 15
                                                Else
                                                    jnumTop += 5
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Mirror of the block above for lesson j+1, doubling when jmpoint > jmpoint2.
        If CountOfTeach.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intT) Then
            If CountOfTeach.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intT) Then
                If CountOfTeach(JUGYO(setJugyo(0, j + 1)).CRLT(0).intT) > CountOfTeach(JUGYO(setJugyo(0, j)).CRLT(0).intT) Then
                    If CountOfLesson.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intL) Then
                        If CountOfLesson.ContainsKey(JUGYO(setJugyo(0, (j))).CRLT(0).intL) Then
                            If CountOfLesson(JUGYO(setJugyo(0, j + 1)).CRLT(0).intL) > CountOfLesson(JUGYO(setJugyo(0, j)).CRLT(0).intL) Then
                                If CountOfRoom.ContainsKey(JUGYO(setJugyo(0, j + 1)).CRLT(0).intR) Then
                                    If CountOfRoom.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intR) Then
                                        If CountOfRoom(JUGYO(setJugyo(0, j + 1)).CRLT(0).intR) > CountOfRoom(JUGYO(setJugyo(0, j)).CRLT(0).intR) Then
                                            jnumTop2 += 15
                                            If CountOfClass.ContainsKey(JUGYO(setJugyo(0, j + 1)).CRLT(0).intC) Then
                                                If CountOfClass.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intC) AndAlso CountOfClass(JUGYO(setJugyo(0, j + 1)).CRLT(0).intC) > CountOfClass(JUGYO(setJugyo(0, j)).CRLT(0).intC) Then
                                                    If jmpoint > jmpoint2 Then jnumTop2 += 15
                                                    jnumTop2 += 15
                                                Else
                                                    jnumTop2 += 5
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Single-point tiebreakers on room and class counts; equal counts or a missing key give
        ' nothing to either lesson.
        If CountOfRoom.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intR) Then
            If CountOfRoom.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intR) Then
                If CountOfRoom(JUGYO(setJugyo(0, j)).CRLT(0).intR) > CountOfRoom(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intR) Then
                    jnumTop += 1
                End If
            End If
        End If
        If CountOfRoom.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intR) Then
            If CountOfRoom.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intR) Then
                If CountOfRoom(JUGYO(setJugyo(0, j + 1)).CRLT(0).intR) > CountOfRoom(JUGYO(setJugyo(0, j)).CRLT(0).intR) Then
                    jnumTop2 += 1
                End If
            End If
        End If
        If CountOfClass.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intC) Then
            If CountOfClass.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intC) Then
                If CountOfClass(JUGYO(setJugyo(0, j)).CRLT(0).intC) > CountOfClass(JUGYO(setJugyo(0, j + 1)).CRLT(0).intC) Then
                    jnumTop += 1
                End If
            End If
        End If
        If CountOfClass.ContainsKey(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intC) Then
            If CountOfClass.ContainsKey(JUGYO(setJugyo(0, j)).CRLT(0).intC) Then
                If CountOfClass(JUGYO(setJugyo(0, j + 1)).CRLT(0).intC) > CountOfClass(JUGYO(setJugyo(0, j)).CRLT(0).intC) Then
                    jnumTop2 += 1
                End If
            End If
        End If
        ' The class's grade here equals jnomGakunenA(0), so the dictionary check and the search
        ' use the same grade. +5 only when the last matching TopOfGakunen entry is index 0; no
        ' match (-1) or a later position gives nothing.
        If Not Define.Class_Renamed(JUGYO(setJugyo(0, j)).CRLT(0).intC).strZoku1 Is Nothing Then
            If DicTopofGakunen.ContainsKey(Define.Class_Renamed(JUGYO(setJugyo(0, j)).CRLT(0).intC).strZoku1) Then
                Dim n As Integer = TopOfGakunen.FindLastIndex(New Predicate(Of KeyValuePair(Of String, Integer))(AddressOf jnomsawaseNGa))
                If n = 0 Then
                    jnomsawaseP += 5
                End If
            End If
        End If
        If Not Define.Class_Renamed(JUGYO(setJugyo(0, (j + 1))).CRLT(0).intC).strZoku1 Is Nothing Then

            If DicTopofGakunen.ContainsKey(Define.Class_Renamed(JUGYO(setJugyo(0, j + 1)).CRLT(0).intC).strZoku1) Then
                Dim n As Integer = TopOfGakunen.FindLastIndex(New Predicate(Of KeyValuePair(Of String, Integer))(AddressOf jnomsawaseNGb))
                If n = 0 Then
                    jnomsawaseT += 5
                End If
            End If

        End If

        ' Each Boolean term adds -1 when true: a positive intPRjnum, any top CRLT via CTisinTop,
        ' higher intDifficulty2 (×3), a DicTopofJUGYO key (×3), nonzero intDifficulty (×3) and a
        ' larger precomputed setJugyo(1) value. The last term uses the other lesson's key and
        ' jmpoint2.
        wktscore = 0 - jnumTop + -jnomsawaseP + CType(JUGYO(setJugyo(0, j)).intPRjnum > 0, Integer) + CTisinTop(JUGYO(setJugyo(0, j)).CRLT) + CType(JUGYO(setJugyo(0, j)).intDifficulty2 > JUGYO(setJugyo(0, j + 1)).intDifficulty2, Integer) * 3 + CType(DicTopofJUGYO.ContainsKey(setJugyo(0, j)), Integer) * 3 + CType(JUGYO(setJugyo(0, j)).intDifficulty <> 0, Integer) * 3 + CType(setJugyo(1, j) > setJugyo(1, j + 1), Integer) + CInt(CountOfJUGYO.ContainsKey(setJugyo(0, j + 1))) * jmpoint2 * 5

        ' Mirror score for lesson j+1, built from the same terms with the comparisons reversed and
        ' jmpoint in the cross term.
        jugyopoint = 0 - jnumTop2 + -jnomsawaseT _
            + CType(JUGYO(setJugyo(0, (j + 1))).intPRjnum > 0, Integer) + CTisinTop(JUGYO(setJugyo(0, (j + 1))).CRLT) + CType(JUGYO(setJugyo(0, j)).intDifficulty2 < JUGYO(setJugyo(0, (j + 1))).intDifficulty2, Integer) * 3 + CType(DicTopofJUGYO.ContainsKey(setJugyo(0, (j + 1))), Integer) * 3 + CType(JUGYO(setJugyo(0, (j + 1))).intDifficulty <> 0, Integer) * 3 + CType(setJugyo(1, j) < setJugyo(1, (j + 1)), Integer) + CInt(CountOfJUGYO.ContainsKey(setJugyo(0, j))) * jmpoint * 5

        ' Example: lead teacher counts 14 (j) and 9 (j+1), all else neutral. jnumTop = 5 and
        ' jnumTop2 = 1, so wktscore = -5 and jugyopoint = -1. i = 4 and there is no swap.
        i = jugyopoint - wktscore

        JyugyoHyouka = (i < 0)
    End Function

    ''' <summary>
    ''' 比較する2つの授業のクラスの学年（先頭がCRLT(0)のもの）
    ''' </summary>
    Private jnomGakunenA As New List(Of String)
    Private jnomGakunenB As New List(Of String)

    ''' <summary>
    ''' 比較元（j）の授業の各CRLTのクラスの学年を積む
    ''' </summary>
    Private Sub jnomsawaseNO(ByVal wkCRLT As Define2.tblCRLT)
        ' Collects the grade string of each CRLT's class; Class_Renamed is indexed by class
        ' number.
        jnomGakunenA.Add(Define.Class_Renamed(wkCRLT.intC).strZoku1)
    End Sub

    ''' <summary>
    ''' 比較先（j+1）の授業の各CRLTのクラスの学年を積む
    ''' </summary>
    Private Sub jnomsawaseNN(ByVal wkCRLT As Define2.tblCRLT)
        jnomGakunenB.Add(Define.Class_Renamed(wkCRLT.intC).strZoku1)
    End Sub

    ''' <summary>
    ''' 学年の順位表の項目が比較元の授業の学年か
    ''' </summary>
    Private Function jnomsawaseNGa(ByVal wkKV As KeyValuePair(Of String, Integer)) As Boolean
        ' The Count guard keeps the predicate from indexing an empty list.
        Return jnomGakunenA.Count > 0 AndAlso wkKV.Key = jnomGakunenA(0)
    End Function

    ''' <summary>
    ''' 学年の順位表の項目が比較先の授業の学年か
    ''' </summary>
    Private Function jnomsawaseNGb(ByVal wkKV As KeyValuePair(Of String, Integer)) As Boolean
        Return jnomGakunenB.Count > 0 AndAlso wkKV.Key = jnomGakunenB(0)
    End Function

    ''' <summary>
    ''' 授業のいずれかのCRLTの先生とクラスが、学習した上位にあれば -1（True）、なければ 0
    ''' </summary>
    Private Function CTisinTop(ByVal wkCRLT() As Define2.tblCRLT) As Integer
        ' Stops at the first CRLT, CRLT(0) included, whose teacher and class are both top. It
        ' returns CInt(True) = -1, so adding it to a score lowers it like the other bonuses.
        If wkCRLT Is Nothing Then Return 0
        For Each c As Define2.tblCRLT In wkCRLT
            If DicTopofTeach.ContainsKey(c.intT) AndAlso DicTopofClass.ContainsKey(c.intC) Then Return CInt(True)
        Next
        Return 0
    End Function

    ''' <summary>
    ''' 選択授業の並べ替え：後ろ（k+1）の方が評価値（setSentaku(1, ...)）が大きければ入れ換える
    ''' </summary>
    Friend Function SentakuHyouka(ByVal k As Integer) As Boolean
        ' A strictly greater value behind swaps forward, giving a descending order; equal values
        ' stay put.
        Return setSentaku(1, k + 1) > setSentaku(1, k)
    End Function
#End Region
#Region "成立チェック"
    ''' <summary>
    ''' 作成チェックの本関数　すべてのチェックを行う
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function fChkSRT(Optional ByRef msgCount As Boolean = True) As Integer
        ' mcode is 0 when no warning was answered (always so with msgCount False), 1 when the user
        ' chose to continue after any warning, and 2 on Cancel. Cancel returns at once and skips
        ' the sorting. With no lessons, msgCount True shows a message and returns 0, while False
        ' carries on.
        Dim mcode As Integer
        Dim j, k, wka, wkb, taisyouT As Integer
        Dim wkkai, wknum, wkzan As Integer
        Dim msgstr As String
        Dim bol28msg As Integer
        Dim wkStrR As String
        Dim bol30msg As Integer
        Dim wkstr2 As String
        Dim bol41checkmsg As Integer


        mcode = 0
        msgstr = ""
        wkstr2 = ""

        If gintJyugyo = 0 And gintSJyugyo = 0 Then
            If msgCount = True Then
                MessageBox.Show(mdi2020.Instance, "授業が登録されていません", "作成チェック", MessageBoxButtons.OK)
                Return mcode
            End If
        End If

        ' ReDim without Preserve zero-fills these arrays, which the += accumulations below depend
        ' on; the +1 sizes allow 1-based indices.
        ReDim setTeach(4, gintTeach + 1)
        ReDim setJugyo(1, gintJyugyo + 1)
        ReDim setSentaku(1, gintSJyugyo + 1)

        Dim SMPchk As Integer

#Region "授業の少ない先生間のチェック"
        For j = 1 To gintTeach
            SMPchk = 0
            ' setTeach rows after this loop: 0 teacher number, 1 fTJcheck's result minus wkb, 2
            ' wka, 3 wkb, 4 wkkai. Rows 2 to 4 feed the elective and lesson scores, and SMPchk is
            ' reset so one teacher's value can't mask the next.
            setTeach(1, j) = fTJcheck(j, wka, wkb, wkkai, wknum, SMPchk)
            setTeach(2, j) = wka
            setTeach(3, j) = wkb
            setTeach(4, j) = wkkai
            ' A teacher is listed when the result is positive and SMPchk is not 1, as "name：hours"
            ' joined by commas.
            If setTeach(1, j) > 0 And Not (SMPchk = 1) Then
                bol28msg = 1
                If wkstr2 <> "" Then wkstr2 = wkstr2 & ","
                wkstr2 = wkstr2 & Trim(Teach(j).strName) & "：" & wkkai.ToString & "時間"
            End If
            setTeach(1, j) = setTeach(1, j) - wkb
            setTeach(0, j) = j
        Next
        ' The prompt appears only when msgCount is True. OK sets 1 and logs; Cancel sets 2, logs
        ' and returns, leaving setJugyo and setSentaku zero.
        If bol28msg > 0 Then
            If msgCount = True Then
                Select Case MessageBox.Show(mdi2020.Instance, "授業の多すぎる先生がいます、処理を継続しますか？　（" & wkstr2 & "）" & vbCrLf &
                        "先生別授業確認で授業時数をチェックしてください", "授業チェック", MessageBoxButtons.OKCancel)
                    Case System.Windows.Forms.DialogResult.OK
                        mcode = 1
                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業の多すぎる先生がいますが、処理を継続します。（" & wkstr2 & "）" & vbCrLf & "先生別授業確認で授業時数をチェックしてください" & vbCrLf
                    Case System.Windows.Forms.DialogResult.Cancel
                        mcode = 2
                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業の多すぎる先生がいたので、処理を中断しました。（" & wkstr2 & "）" & vbCrLf & "先生別授業確認で授業時数をチェックしてください" & vbCrLf
                        Return mcode
                End Select
            End If
        End If
#End Region
#Region "授業の多すぎるクラス"
        For j = 1 To gintClass
            ' Same pattern per class: a positive fCJcheck result adds the class and its wkkai
            ' hours to the warning.
            If fCJcheck(j, wka, wkb, wkkai, wkzan) > 0 Then
                bol30msg = 1
                If msgstr <> "" Then msgstr = msgstr & ","
                msgstr = msgstr & Trim(Class_Renamed(j).strName) & "：" & wkkai.ToString & "時間"
            End If
        Next
        If bol30msg > 0 Then
            If msgCount = True Then
                Select Case MessageBox.Show(mdi2020.Instance, "授業の多すぎるクラスがあります、処理を継続しますか？　（" & msgstr & "）" & vbCrLf & "クラス別授業確認で授業時数をチェックしてください", "授業チェック", MessageBoxButtons.OKCancel)
                    Case System.Windows.Forms.DialogResult.OK
                        mcode = 1
                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業の多すぎるクラスがありますが、処理を継続します。（" & msgstr & "）" & vbCrLf & "クラス別授業確認で授業時数をチェックしてください" & vbCrLf
                    Case System.Windows.Forms.DialogResult.Cancel
                        mcode = 2
                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業の多すぎるクラスがあったので、処理を中断しました。（" & msgstr & "）" & vbCrLf & "クラス別授業確認で授業時数をチェックしてください" & vbCrLf
                        Return mcode
                End Select
            End If
        End If
#End Region
#Region "授業過多の教室があるか？"
        For j = 1 To gintRoom
            ' Same pattern per room through fRJcheck.
            If fRJcheck(j, wka, wkb, wkkai, wkzan) > 0 Then
                bol41checkmsg = 1
                If wkStrR <> "" Then wkStrR = wkStrR & ","
                wkStrR = wkStrR & Trim(Room(j).strName) & "：" & wkkai.ToString & "時間"
            End If
        Next
        If bol41checkmsg > 0 Then
            If msgCount = True Then
                Select Case MessageBox.Show(mdi2020.Instance, "授業の多すぎる教室があります、処理を継続しますか？　（" & wkStrR & "）", "授業チェック", MessageBoxButtons.OKCancel)
                    Case System.Windows.Forms.DialogResult.OK
                        mcode = 1
                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業の多すぎる教室がありますが、処理を継続します。（" & wkStrR & "）" & vbCrLf
                    Case System.Windows.Forms.DialogResult.Cancel
                        mcode = 2
                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業の多すぎる教室があったので、処理を中断しました。（" & wkStrR & "）" & vbCrLf
                        Return mcode
                End Select
            End If
        End If
#End Region

#Region "選択科目の制約"
        If gintSJyugyo > 0 Then
            'setSentakuの全要素の0スロットに番号、1スロットに数字を入れる

            For j = 1 To gintSJyugyo
                '各々について
                If Sentaku(j).intCRLTMAX > 0 Then
                    ' Elective score: sum rows 3 and 4 of setTeach for CRLT 1..intCRLTMAX (CRLT(0)
                    ' is left out), add 2 per CRLT plus numMAX, then double once if any intNKJH
                    ' entry has intJnum ≠ intKnum. Example: teachers giving 3+4 and 2+5, two
                    ' CRLTs, numMAX 3 → 14+4+3 = 21, doubled to 42.
                    For k = 1 To Sentaku(j).intCRLTMAX
                        setSentaku(1, j) = setSentaku(1, j) + setTeach(3, Sentaku(j).CRLT(k).intT) + setTeach(4, Sentaku(j).CRLT(k).intT)
                        '対象選択科目授業の中で　授業時数の大きさを合計する
                    Next
                    setSentaku(1, j) = setSentaku(1, j) + Sentaku(j).intCRLTMAX * 2 + Sentaku(j).numMAX

                    ' Exit For limits the doubling to once, however many entries differ.
                    For k = 1 To Sentaku(j).numMAX
                        If Sentaku(j).intNKJH(k).intJnum = Sentaku(j).intNKJH(k).intKnum Then
                            '同一人数の場合　時数を優先する
                        Else
                            setSentaku(1, j) = setSentaku(1, j) + setSentaku(1, j)
                            Exit For
                        End If
                    Next
                End If
                ' Row 0 keeps the original index so each value stays tied to its elective through
                ' the swaps.
                setSentaku(0, j) = j
            Next

            If gintSJyugyo > 1 Then
                ' Bubble sort: gintSJyugyo-1 passes, each inner pass one shorter, with both rows
                ' swapped together.
                For j = 1 To gintSJyugyo - 1
                    For k = 1 To gintSJyugyo - j

                        If SentakuHyouka(k) = True Then
                            '大きければ前後を入れ換える
                            taisyouT = setSentaku(0, k)
                            wkzan = setSentaku(1, k)
                            setSentaku(0, k) = setSentaku(0, k + 1)
                            setSentaku(1, k) = setSentaku(1, k + 1)

                            setSentaku(0, k + 1) = taisyouT
                            setSentaku(1, k + 1) = wkzan

                        End If
                    Next
                Next
            End If

        End If
#End Region
#Region "授業の制約"
        If gintJyugyo > 0 Then
            'setJyugyoの全要素の0スロットに科目データスロット番号、1スロットに数字を入れる
            For j = 1 To gintJyugyo
                '各々について
                If JUGYO(j).CRLT(0).intT > 0 Then
                    ' Lesson score, only for lessons with a lead teacher above 0 (others stay 0):
                    ' base setTeach(2,T)+numMAX, added again for every intNKJH entry with
                    ' differing counts, with no Exit For. Example: 6 and numMAX 2, both entries
                    ' differing → 8+8+8 = 24.
                    setJugyo(1, j) = setJugyo(1, j) + setTeach(2, JUGYO(j).CRLT(0).intT) + JUGYO(j).numMAX
                    For k = 1 To JUGYO(j).numMAX
                        If JUGYO(j).intNKJH(k).intJnum = JUGYO(j).intNKJH(k).intKnum Then
                            '同一人数の場合　時数を優先する
                        Else
                            setJugyo(1, j) = setJugyo(1, j) + setTeach(2, JUGYO(j).CRLT(0).intT) + JUGYO(j).numMAX
                        End If
                    Next
                End If
                setJugyo(0, j) = j
            Next

            If gintJyugyo > 1 Then
                ' Same bubble sort, but compared by JyugyoHyouka, which reads both setJugyo rows
                ' at the current positions. Both rows must move together or a value would score
                ' the wrong lesson.
                For j = 1 To gintJyugyo - 1
                    For k = 1 To gintJyugyo - j
                        If JyugyoHyouka(k) = True Then
                            '大きければ前後を入れ換える
                            wka = setJugyo(0, k)
                            wknum = setJugyo(1, k)
                            setJugyo(0, k) = setJugyo(0, k + 1)
                            setJugyo(1, k) = setJugyo(1, k + 1)
                            setJugyo(0, k + 1) = wka
                            setJugyo(1, k + 1) = wknum
                        End If
                    Next
                Next
            End If
        End If

#End Region
        Return mcode

    End Function


#End Region
#Region "その他"

    ''' <summary>
    ''' For teacher TT, decides for each start period j whether a lesson of jLen periods may begin
    ''' there, setting inmT(j).RType to -1 when not. At TenaLEVEL 1 it also sets the BolAR flag of
    ''' the limit broken: 32 daily, 58 morning, 59 afternoon, 60 span. TT of 0 does nothing; periods
    ''' 1..gintHiruyasumi count as morning.
    ''' </summary>
    Private Sub TeachOPTMAX_Check(ByVal jLen As Integer, ByVal TT As Integer, ByVal iOPTMAX As Integer, ByVal TTDH() As tblINDH2020, ByRef inmT() As INMSet, ByVal wkintnocount As Integer)
        'jlen     授業数
        'wkintnocount　座席生成中人数
        'ioptmax　1日の最大時間数
        Dim TeachCheckTime As Integer
        Dim TeachLastTime As Integer
        Dim i, j, k, l As Integer
        Dim max4hour As Integer

        ' intT(p) = 1 marks a period the teacher already occupies; index 0 is not used.
        Dim intT(Define.gintHour) As Integer
        If TT > 0 Then
            max4hour = Define.Teach(TT).optMAXAM

            Dim maxPM4hour As Integer = Define.Teach(TT).optMAXPM

            '日付との交点に教師が存在するか？
            '-------------------------------以下授業制約1　先生
            For j = 1 To gintHour
                '空コマではない場合
                If TTDH(j).IntNumZero > 0 Then
                    If TTDH(j).IntCountOrNot = 0 Then
                        'チェックを開始
                        If Not (inmT(j).Bol62 = True And TENAOSI.TenaLEVEL = 1) Then
                            If TeachCheckTime = 0 Then TeachCheckTime = j
                        End If
                        If Not (inmT(j).Bol62 = True And TENAOSI.TenaLEVEL = 1) Then
                            'レベル１で62が上がっていたら更新しない
                            TeachLastTime = j
                        End If
                        intT(j) = 1

                    End If
                End If
            Next

            '前後のコマに教師が存在する数を数える
            For j = 1 To gintHour
                ' Counters start at jLen, so the new lesson counts toward the daily (i), afternoon
                ' (k) and morning (l) totals wherever it sits; periods j..j+jLen-1 are not
                ' scanned. Example: jLen 1, occupied 1, 2 and 5, lunch after 4, iOPTMAX 3, start 3
                ' → i = 4 > 3, blocked.
                i = jLen
                k = jLen
                l = jLen
                Dim kk As Integer

                '開始列より前

                For kk = j - 1 To 1 Step -1
                    If intT(kk) > 0 Then
                        If TENAOSI.TenaLEVEL = 1 AndAlso inmT(kk).Bol62 = True Then

                        Else
                            If Not kk > gintHiruyasumi Then
                                l = l + 1
                            Else
                                k = k + 1
                            End If
                            i = i + 1
                        End If
                    End If
                Next


                '開始時限より後
                For kk = j + jLen To gintHour
                    If intT(kk) > 0 Then
                        If TENAOSI.TenaLEVEL = 1 AndAlso inmT(kk).Bol62 = True Then

                        Else
                            If Not kk > gintHiruyasumi Then
                                l = l + 1
                            Else
                                k = k + 1
                            End If
                            i = i + 1
                        End If
                    End If
                Next


                ' A limit of 0 or less means no limit.
                If iOPTMAX > 0 AndAlso i > iOPTMAX Then
                    inmT(j).RType = -1
                    If TENAOSI.TenaLEVEL = 1 Then inmT(j).BolAR(32) = True
                End If

                ' The start period alone picks whether the morning or the afternoon limit applies.
                If j <= gintHiruyasumi Then
                    If max4hour > 0 AndAlso l > max4hour Then
                        inmT(j).RType = -1
                        If TENAOSI.TenaLEVEL = 1 Then inmT(j).BolAR(58) = True
                    End If
                Else
                    If maxPM4hour > 0 AndAlso k > maxPM4hour Then
                        inmT(j).RType = -1
                        If TENAOSI.TenaLEVEL = 1 Then inmT(j).BolAR(59) = True
                    End If
                End If
            Next
            ' CInt(True) is -1, so when the lunch condition holds minusHiru is -1 and subtracting
            ' it lengthens the measured span by one period.
            If Define.Teach(TT).optMAXKousoku > 0 AndAlso TeachCheckTime > 0 Then
                Dim minusHiru As Integer

                '先生の追加　通算
                '始まり時限の値からイニシャライズ
                minusHiru = CInt((Define.Teach(TT).optMAXKousokuHiruyasumi > 0 AndAlso TeachCheckTime <= Define.gintHiruyasumi AndAlso TeachLastTime > Define.gintHiruyasumi))

                ' An existing span already over the limit blocks the whole day. Example: first 2,
                ' last 6, limit 4 → 6-2-0 = 4 > 3.
                If TeachLastTime - TeachCheckTime - minusHiru > Define.Teach(TT).optMAXKousoku - 1 Then
                    For j = 1 To Define.gintHour
                        inmT(j).RType = -1
                        If TENAOSI.TenaLEVEL = 1 Then inmT(j).BolAR(60) = True
                    Next
                Else
                    ' Otherwise start periods before the window ending at the last occupied period
                    ' are blocked. Example: last 6, limit 4 → 1..2 blocked, or 1..3 when minusHiru
                    ' is -1.
                    minusHiru = CInt((Define.Teach(TT).optMAXKousokuHiruyasumi > 0) AndAlso (TeachLastTime - Define.Teach(TT).optMAXKousoku + 1 <= Define.gintHiruyasumi AndAlso TeachLastTime > Define.gintHiruyasumi))

                    '拘束時間の範囲より前のコマを不可にする
                    For j = 1 To TeachLastTime - (Define.Teach(TT).optMAXKousoku + minusHiru)
                        inmT(j).RType = -1
                        If TENAOSI.TenaLEVEL = 1 Then inmT(j).BolAR(60) = True
                    Next

                    ' Start periods from first+limit onward are blocked, from one earlier when
                    ' minusHiru is -1. Example: first 2, limit 4 → 6 onward.
                    minusHiru = CInt((Define.Teach(TT).optMAXKousokuHiruyasumi > 0 AndAlso (TeachCheckTime + Define.Teach(TT).optMAXKousoku - 1) > Define.gintHiruyasumi AndAlso TeachCheckTime <= Define.gintHiruyasumi))

                    For j = TeachCheckTime + CInt(minusHiru) + Define.Teach(TT).optMAXKousoku To Define.gintHour
                        inmT(j).RType = -1
                        If TENAOSI.TenaLEVEL = 1 Then inmT(j).BolAR(60) = True
                    Next
                End If
            End If
        End If
    End Sub


#End Region

End Module
