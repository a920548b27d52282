' Defines the value-type records behind a slot-and-day scheduling table, plus module-wide grids of
' them. tblCRLT is one row of four ids (intC, intR, intL, intT) plus a group number and a per-slot
' mark array. TblAllJYUGYO holds up to 51 such rows with three name columns, and PrepareForAI
' turns the marked rows into lookup dictionaries and per-number available-day lists. tblINDH2020
' keeps a packed list in four parallel arrays whose count sits in intNum(0), and TblIN2020
' arranges those lists into a day-by-hour grid. PrepareForAI reads the InClass2020 and InTeach2020
' grids, so these must be filled before it runs. Because the records are structures, each Clones
' method copies the arrays that MemberwiseClone would otherwise leave shared.
Imports System.Collections.Concurrent
Imports System.Runtime.CompilerServices

Module Define2

    ''' <summary>
    ''' Windows message number for horizontal mouse-wheel scrolling (0x020E).
    ''' </summary>
    Public Const WM_MOUSEHWHEEL As Integer = 526

    Public GSTRLHRname As String

#Region "▼▼▼ 共通変数 ▼▼▼"

    ''' <summary>
    ''' 空ける
    ''' </summary>
    Public GIntOptTimeBaloon As Integer = 2000

    ''' <summary>ＣＲＬＴ単位</summary>
    ''' <remarks></remarks>
    Public Structure tblCRLT
        ''' <summary>組</summary>
        Dim intC As Integer

        ''' <summary>教室</summary>
        Dim intR As Integer

        ''' <summary>講座</summary>
        Dim intL As Integer

        ''' <summary>講師</summary>
        Dim intT As Integer

        ''' <summary>グループ</summary>
        Dim intG As Integer

        ''' <summary>時数</summary>
        Dim jFlg() As Char

        ''' <summary>通し番号</summary>
        Dim intSQ As Integer

        ''' <summary>
        ''' The Boolean argument is ignored; a parameterised constructor is needed because a VB
        ''' structure cannot declare its own parameterless Sub New, and a default instance has jFlg
        ''' = Nothing.
        ''' </summary>
        <MethodImplAttribute(MethodImplOptions.AggressiveInlining)>
        Public Sub New(ByVal reNew As Boolean)
            ' Upper bound 32 gives 33 mark slots, indices 0 to 32; slot number n is read from
            ' jFlg(n - 1).
            ReDim jFlg(32)
        End Sub

        ''' <summary>
        ''' ReDim Preserve keeps existing marks and allocates the 33-slot array when jFlg is still
        ''' Nothing, as it is in a default-constructed row.
        ''' </summary>
        Public Sub Initialize()
            ReDim Preserve jFlg(32)
        End Sub

        ''' <summary>
        ''' Returns the position of the highest marked slot plus one, not the number of marks: marks
        ''' at indices 0 and 4 give 5, and no marks give -1 + 1 = 0.
        ''' </summary>
        Public Function JFlgCount() As Integer
            Return Array.FindLastIndex(Me.jFlg, Function(cc As Char) cc = "○"c) + 1
        End Function

        ''' <summary>
        ''' A missing or too-short array is replaced by a fresh 33-slot one and nothing else is
        ''' done; otherwise every slot from index Maximum up to 32 is overwritten with
        ''' ChrW(&amp;H3000), which removes its mark. For example, Maximum = 5 keeps indices 0 to 4
        ''' and clears 5 to 32.
        ''' </summary>
        Public Sub ConvertMax(ByVal Maximum As Integer)
            If jFlg Is Nothing OrElse New String(jFlg) = "" OrElse jFlg.Length < 32 Then ReDim jFlg(32) : Exit Sub
            Dim intD As Integer = 0
            Do While intD <= 32
                If intD >= Maximum Then jFlg(intD) = ChrW(&H3000US)
                intD = intD + 1
            Loop
        End Sub

        ''' <summary>
        ''' Overloads Equals rather than overriding Object.Equals; it compares only the four ids, so
        ''' intG, intSQ and the marks are ignored.
        ''' </summary>
        Public Function Equals(ByVal target As tblCRLT) As Boolean
            Return target.intC = intC AndAlso target.intR = intR AndAlso target.intL = intL AndAlso target.intT = intT
        End Function

        ''' <summary>
        ''' クローンインスタンスを返す
        ''' </summary>
        ''' <returns></returns>
        <MethodImplAttribute(MethodImplOptions.AggressiveInlining)>
        Public Function Clones() As tblCRLT
            ' MemberwiseClone on a boxed structure copies every field, but jFlg still points at
            ' the same array, so the next line gives the copy its own marks.
            Dim newInstance As tblCRLT = CType(Me.MemberwiseClone, tblCRLT)
            newInstance.jFlg = CType(Me.jFlg.Clone, Char())
            Return newInstance
        End Function
    End Structure

    ''' <summary>授業単位</summary>
    ''' <remarks></remarks>
    Public Structure TblAllJYUGYO
        ''' <summary>色</summary>
        Dim lngColor As Integer
        ''' <summary>処理順番</summary>
        Dim intPRTJun As Integer

        ''' <summary>授業数</summary>
        Dim intNum As Integer

        '授業名(1)
        Dim strName As String
        '授業名(2)
        Dim strName1 As String
        '授業名(3)
        Dim strName2 As String

        ''' <summary>
        ''' Recomputed by PrepareForAI: set when a marked row has intC or intL equal to 0, or when
        ''' any of the four J dictionaries ends up empty.
        ''' </summary>
        Dim CannotIn As Boolean

        ''' <summary>ファイル状態</summary>
        Dim FileState As Integer

        ''' <summary>
        ''' The four K dictionaries are keyed by slot number (1 to numMAX) and list the distinct
        ''' intC, intR, intL or intT of every row marked in that slot, in set order rather than
        ''' sorted.
        ''' </summary>
        Public KCCdict As Dictionary(Of Short, Integer())
        Public KRRdict As Dictionary(Of Short, Integer())
        Public KLLdict As Dictionary(Of Short, Integer())
        Public KTTdict As Dictionary(Of Short, Integer())

        ''' <summary>
        ''' Indexed by intJnum value; each entry lists the days on which at least one hour passes
        ''' every blocking check for the rows marked in the slots that carry that number.
        ''' </summary>
        Public AvailableDays()() As Short

        ''' <summary>
        ''' The four J dictionaries are like the K ones but keyed by intJnum(slot), so slots that
        ''' share one number merge their ids: if intJnum(1) = intJnum(2) = 1, JCCdict(1) holds the
        ''' intC of both slots.
        ''' </summary>
        Public JCCdict As Dictionary(Of Short, Integer())
        Public JRRdict As Dictionary(Of Short, Integer())
        Public JLLdict As Dictionary(Of Short, Integer())
        Public JTTdict As Dictionary(Of Short, Integer())

        ''' <summary>
        ''' Filled by PrepareForAI with the slot numbers for which any J-keyed set has no key equal
        ''' to that number at the time the slot is checked.
        ''' </summary>
        Public DisabledJnums As HashSet(Of Short)

        ''' <summary>
        ''' Keyed by intR; element s of the array is the number of marked rows for that intR in slot
        ''' s, or, in group mode, the number of distinct groups marked there.
        ''' </summary>
        Public DiciRR As ConcurrentDictionary(Of Integer, Short())

        ''' <summary>
        ''' DicTTandLL maps each intT to the intL values it is marked with, in both modes;
        ''' DicTTandCC and DicCCandLL are built differently depending on bolGroupEnabled.
        ''' </summary>
        Public DicTTandLL As Dictionary(Of Integer, HashSet(Of Integer))
        Public DicTTandCC As Dictionary(Of Integer, HashSet(Of Integer))
        Public DicCCandLL As Dictionary(Of Integer, HashSet(Of Integer))

        Public iLock As Integer

        '作業領域-----------------------------------
        ''' <summary>作業エリア</summary>
        Dim iOPT(,) As Integer
        '-------------------------------------------

        ''' <summary>Max12　クラスの数、教室の数、講座の数、講師の数が入る</summary>
        Dim intCRLTMAX As Integer
        ''' <summary>授業数Max50　クラス、教室、講座、講師、グループの数を記録する</summary>
        Dim CRLT() As tblCRLT

        ''' <summary>授業名</summary>
        Dim JName() As String
        '授業名(1)
        Dim JName1() As String
        ''' <summary>授業名(2)</summary>
        Dim JName2() As String

        ''' <summary>授業数</summary>
        Dim numMAX As Integer

        ''' <summary>授業ｎｕｍ</summary>
        Dim intJnum() As Short
        ''' <summary>土日ｎｕｍ</summary>
        Dim intDnum() As Short
        ''' <summary>時限ｎｕｍ</summary>
        Dim intHnum() As Short
        ''' <summary>時限ｎｕｍ</summary>
        Dim intHOPT() As Short
        ''' <summary>講座ｎｕｍ</summary>
        Dim intKnum() As Short
        ''' <summary>難易度</summary>
        Dim intDifficulty As Integer '板書などの習熟度
        Dim intDifficulty2 As Integer

        ''' <summary>
        ''' Upper index of the per-slot group flag arrays built in PrepareForAI; ConvertFromJyugyo
        ''' raises it to at least 1.
        ''' </summary>
        Public intGroupMax As Short
        ''' <summary>
        ''' Selects how PrepareForAI builds DiciRR, DicTTandCC and DicCCandLL.
        ''' </summary>
        Public bolGroupEnabled As Boolean
        Public intPRjnum As Short
        Public intNotUsed2 As Short

        ''' <summary>
        ''' Allocates the working grid, 51 rows each with its own 33-slot jFlg, 51 names of 16
        ''' spaces in each name column, and 33-entry per-slot arrays; intCRLTMAX stays 0.
        ''' </summary>
        <MethodImplAttribute(MethodImplOptions.AggressiveInlining)>
        Public Sub New(ByVal reNew As Boolean)
            ReDim iOPT(12, 16)
            ReDim CRLT(50)
            ' ConvertAll is needed because ReDim only creates default rows whose jFlg is Nothing.
            Me.CRLT = Array.ConvertAll(CRLT, Function(crlt) New tblCRLT(True))
            ReDim JName(50)
            ReDim JName1(50)
            ReDim JName2(50)
            Me.JName = Array.ConvertAll(JName, Function(str) StrDup(16, " "c))
            ' Copying string references is enough here because strings are immutable.
            Array.Copy(JName, JName1, JName.Length)
            Array.Copy(JName, JName2, JName.Length)
            ' ReDim Preserve on a Nothing array simply allocates it, so the same statements also
            ' serve Initialize.
            ReDim Preserve intJnum(32)
            ReDim Preserve intDnum(32)
            ReDim Preserve intHnum(32)
            ReDim Preserve intHOPT(32)
            ReDim Preserve intKnum(32)
        End Sub

        ''' <summary>
        ''' 事前にAAIをする。変則でもインスタンスを再利用できる。変則だと最適化におけるAAIはｽｷｯﾌﾟされる。
        ''' </summary>
        ''' <returns></returns>
        Public Function PrepareForAI() As Boolean

            ' With no lessons the method returns True at once and leaves every dictionary from an
            ' earlier call in place; a full pass returns False, since flagBreak is not changed
            ' afterwards.
            If intNum = 0 Then Return True

            Dim flagBreak As Boolean = False

            ' Lambdas inside a structure cannot use Me or instance members, so values the lambdas
            ' need are copied into locals first.
            Dim wkGroupMax As Short = intGroupMax
            Dim ii As Integer
            ' Upper bound for every per-slot array built below, so slot numbers 1 to numMAX index
            ' them directly.
            Dim numod As Short = CShort(numMAX)

            ' Working sets: wkdicGroup maps intG to intL, wkdicLoC1 maps intC to intG, and
            ' wkdicToC1 maps intT to intG. The unsuffixed four are keyed by slot and the B four by
            ' intJnum(slot); HashSet drops repeated ids.
            Dim wkdicGroup As New Dictionary(Of Integer, HashSet(Of Integer))

            Dim wkdicLoC1 As New Dictionary(Of Integer, HashSet(Of Integer))
            Dim wkdicToC1 As New Dictionary(Of Integer, HashSet(Of Integer))

            Dim wkdicCoR As New Dictionary(Of Short, HashSet(Of Integer))
            Dim wkdicLoC As New Dictionary(Of Short, HashSet(Of Integer))
            Dim wkdicToC As New Dictionary(Of Short, HashSet(Of Integer))
            Dim wkdicTeK As New Dictionary(Of Short, HashSet(Of Integer))
            Dim wkdicLoCB As New Dictionary(Of Short, HashSet(Of Integer))
            Dim wkdicToCB As New Dictionary(Of Short, HashSet(Of Integer))
            Dim wkdicCoRB As New Dictionary(Of Short, HashSet(Of Integer))
            Dim wkdicTeB As New Dictionary(Of Short, HashSet(Of Integer))

            DisabledJnums = New HashSet(Of Short)

            ' Group mode only: for each intR, a [slot][group] flag matrix recording which groups
            ' are marked in which slot.
            Dim dicTR As New Dictionary(Of Integer, Boolean()())

            ' numMAX + 1 rows of intGroupMax + 1 flags, so slot and group numbers index it without
            ' offset.
            Dim wkINtoRR As Boolean()() = New Boolean(numod)() {}
            '確保時の不要な初期化を避けるために、ここで初期化する
            wkINtoRR = Array.ConvertAll(wkINtoRR, Function(wkinside) New Boolean(wkGroupMax) {})

            ' Every result dictionary is recreated on each call, so entries from an earlier
            ' preparation never leak into this one.
            DicTTandLL = New Dictionary(Of Integer, HashSet(Of Integer))
            DicCCandLL = New Dictionary(Of Integer, HashSet(Of Integer))
            DicTTandCC = New Dictionary(Of Integer, HashSet(Of Integer))

            KCCdict = New Dictionary(Of Short, Integer())
            KRRdict = New Dictionary(Of Short, Integer())
            KLLdict = New Dictionary(Of Short, Integer())
            KTTdict = New Dictionary(Of Short, Integer())

            JCCdict = New Dictionary(Of Short, Integer())
            JRRdict = New Dictionary(Of Short, Integer())
            JLLdict = New Dictionary(Of Short, Integer())
            JTTdict = New Dictionary(Of Short, Integer())

            CannotIn = False

            ' In non-group mode DiciRR is counted directly in the main loop; in group mode it is
            ' rebuilt from dicTR after the loop.
            If Not Me.bolGroupEnabled Then DiciRR = New ConcurrentDictionary(Of Integer, Short())
            ' Slots are 1-based and marks 0-based: slot 1 reads jFlg(0). Only rows 1 to intCRLTMAX
            ' are scanned, so row 0 never contributes.
            For ii = 1 To numMAX
                For mm As Integer = 1 To Me.intCRLTMAX
                    If Me.CRLT(mm).jFlg(ii - 1) = "○"c Then
                        If Me.bolGroupEnabled Then
                            If Not dicTR.ContainsKey(CRLT(mm).intR) Then
                                Array.Clear(wkINtoRR, 0, wkINtoRR.Length)
                                ' Clone on a jagged array copies only the outer array, so fresh
                                ' inner arrays are made for every new intR; otherwise all intR
                                ' would share and overwrite the same flags.
                                wkINtoRR = Array.ConvertAll(wkINtoRR, Function(wkinside) New Boolean(wkGroupMax) {})
                                wkINtoRR(ii)(CRLT(mm).intG) = True
                                dicTR.Add(CRLT(mm).intR, CType(wkINtoRR.Clone, Boolean()()))
                            Else
                                ' A second row with the same intR, slot and group sets an
                                ' already-true flag, so duplicates count once.
                                dicTR(CRLT(mm).intR)(ii)(CRLT(mm).intG) = True
                            End If
                        Else
                            ' A fresh zeroed counter array is stored as a clone for the first row
                            ' of each intR and then incremented; two rows with intR 3 marked in
                            ' slot 2 leave DiciRR(3)(2) = 2.
                            Dim wkDiciRRf(numod) As Short

                            If Not DiciRR.ContainsKey(CRLT(mm).intR) Then
                                Array.Clear(wkDiciRRf, 0, wkDiciRRf.Length)
                                DiciRR.TryAdd(CRLT(mm).intR, CType(wkDiciRRf.Clone(), Short()))
                                DiciRR(CRLT(mm).intR)(ii) += CType(1, Short)
                            Else
                                DiciRR(CRLT(mm).intR)(ii) += CType(1, Short)
                            End If
                        End If

                        If wkdicCoR.ContainsKey(ii) Then
                            wkdicCoR(ii).Add(CRLT(mm).intC)
                        Else
                            wkdicCoR.Add(ii, New HashSet(Of Integer)({CRLT(mm).intC}))
                        End If

                        If wkdicLoC.ContainsKey(ii) Then
                            wkdicLoC(ii).Add(CRLT(mm).intR)
                        Else
                            wkdicLoC.Add(ii, New HashSet(Of Integer)({CRLT(mm).intR}))
                        End If

                        If wkdicToC.ContainsKey(ii) Then
                            wkdicToC(ii).Add(CRLT(mm).intL)
                        Else
                            wkdicToC.Add(ii, New HashSet(Of Integer)({CRLT(mm).intL}))
                        End If

                        If wkdicTeK.ContainsKey(ii) Then
                            wkdicTeK(ii).Add(CRLT(mm).intT)
                        Else
                            wkdicTeK.Add(ii, New HashSet(Of Integer)({CRLT(mm).intT}))
                        End If

                        ' Built in both modes, unlike DicTTandCC, which is filled here only in
                        ' non-group mode.
                        If DicTTandLL.ContainsKey(Me.CRLT(mm).intT) Then
                            DicTTandLL(Me.CRLT(mm).intT).Add(CRLT(mm).intL)
                        Else
                            DicTTandLL.Add(Me.CRLT(mm).intT, New HashSet(Of Integer)({CRLT(mm).intL}))
                        End If

                        ' Keyed by intJnum(ii), so every slot that carries the same number adds to
                        ' one shared set.
                        If wkdicLoCB.ContainsKey(intJnum(ii)) Then
                            wkdicLoCB(intJnum(ii)).Add(CRLT(mm).intC)
                        Else
                            wkdicLoCB.Add(intJnum(ii), New HashSet(Of Integer)({CRLT(mm).intC}))
                        End If

                        If wkdicToCB.ContainsKey(intJnum(ii)) Then
                            wkdicToCB(intJnum(ii)).Add(CRLT(mm).intR)
                        Else
                            wkdicToCB.Add(intJnum(ii), New HashSet(Of Integer)({CRLT(mm).intR}))
                        End If

                        If wkdicCoRB.ContainsKey(intJnum(ii)) Then
                            wkdicCoRB(intJnum(ii)).Add(CRLT(mm).intL)
                        Else
                            wkdicCoRB.Add(intJnum(ii), New HashSet(Of Integer)({CRLT(mm).intL}))
                        End If

                        If wkdicTeB.ContainsKey(intJnum(ii)) Then
                            wkdicTeB(intJnum(ii)).Add(CRLT(mm).intT)
                        Else
                            wkdicTeB.Add(intJnum(ii), New HashSet(Of Integer)({CRLT(mm).intT}))
                        End If

                        If wkdicGroup.ContainsKey(CRLT(mm).intG) Then
                            wkdicGroup(CRLT(mm).intG).Add(CRLT(mm).intL)
                        Else
                            wkdicGroup.Add(CRLT(mm).intG, New HashSet(Of Integer)({CRLT(mm).intL}))
                        End If

                        If wkdicLoC1.ContainsKey(CRLT(mm).intC) Then
                            wkdicLoC1(CRLT(mm).intC).Add(CRLT(mm).intG)
                        Else
                            wkdicLoC1.Add(CRLT(mm).intC, New HashSet(Of Integer)({CRLT(mm).intG}))
                        End If

                        If wkdicToC1.ContainsKey(CRLT(mm).intT) Then
                            wkdicToC1(CRLT(mm).intT).Add(CRLT(mm).intG)
                        Else
                            wkdicToC1.Add(CRLT(mm).intT, New HashSet(Of Integer)({CRLT(mm).intG}))
                        End If

                        If Not Me.bolGroupEnabled Then
                            If DicTTandCC.ContainsKey(CRLT(mm).intT) Then
                                DicTTandCC(CRLT(mm).intT).Add(CRLT(mm).intC)
                            Else
                                DicTTandCC.Add(CRLT(mm).intT, New HashSet(Of Integer)({CRLT(mm).intC}))
                            End If

                        End If

                    End If
                Next

                ' Slot ii is disabled when any of the four J-keyed sets lacks the key ii. This is
                ' checked right after slot ii is scanned, against the keys collected so far. When
                ' intJnum(ii) = ii, as ConvertToJyugyo sets it, a slot with no marked rows is
                ' disabled.
                If Not (wkdicLoCB.ContainsKey(CType(ii, Short)) AndAlso wkdicToCB.ContainsKey(CType(ii, Short)) _
                    AndAlso wkdicCoRB.ContainsKey(CType(ii, Short))) OrElse Not wkdicTeB.ContainsKey(CType(ii, Short)) Then
                    Me.DisabledJnums.Add(CType(ii, Short))
                End If
            Next


            ' Sets become arrays in HashSet enumeration order, so callers should not rely on any
            ' ordering of the ids.
            For Each pair As KeyValuePair(Of Short, HashSet(Of Integer)) In wkdicCoR
                KCCdict.Add(pair.Key, pair.Value.ToArray)
            Next
            For Each pair As KeyValuePair(Of Short, HashSet(Of Integer)) In wkdicLoC
                KRRdict.Add(pair.Key, pair.Value.ToArray)
            Next
            For Each pair As KeyValuePair(Of Short, HashSet(Of Integer)) In wkdicToC
                KLLdict.Add(pair.Key, pair.Value.ToArray)
            Next
            For Each pair As KeyValuePair(Of Short, HashSet(Of Integer)) In wkdicTeK
                KTTdict.Add(pair.Key, pair.Value.ToArray)
            Next

            For Each pair As KeyValuePair(Of Short, HashSet(Of Integer)) In wkdicLoCB
                JCCdict.Add(pair.Key, pair.Value.ToArray)
            Next
            For Each pair As KeyValuePair(Of Short, HashSet(Of Integer)) In wkdicToCB
                JRRdict.Add(pair.Key, pair.Value.ToArray)
            Next
            For Each pair As KeyValuePair(Of Short, HashSet(Of Integer)) In wkdicCoRB
                JLLdict.Add(pair.Key, pair.Value.ToArray)
            Next
            For Each pair As KeyValuePair(Of Short, HashSet(Of Integer)) In wkdicTeB
                JTTdict.Add(pair.Key, pair.Value.ToArray)
            Next

            'ここで各授業の教室の時数を出してあげれば担保できるんじゃね？
            Dim iNTJNumDD(numod) As Short

            ' Group mode: for each intR, counts per slot how many group flags are true. Groups 1
            ' and 2 both marked in slot 3 for room 5 give DiciRR(5)(3) = 2. The buffer is cleared
            ' and cloned for each key so every room gets its own array, and index 0 stays 0.
            If Me.bolGroupEnabled Then
                DiciRR = New ConcurrentDictionary(Of Integer, Short())
                For Each pair In dicTR
                    Array.Clear(iNTJNumDD, 0, iNTJNumDD.Length)
                    For ii = 1 To numod
                        ' Array.ForEach runs synchronously, so capturing the loop variable ii
                        ' reads the current slot.
                        Array.ForEach(pair.Value(ii), Sub(wkwkbol As Boolean)
                                                          If wkwkbol Then iNTJNumDD(ii) += CType(1, Short)
                                                      End Sub)
                        If iNTJNumDD(ii) = 0 Then iNTJNumDD(ii) = CType(0, Short)
                    Next
                    DiciRR.TryAdd(pair.Key, CType(iNTJNumDD.Clone(), Short()))
                Next
            Else
                ' In non-group mode, when the first name equals the team-teaching label, every
                ' entry of every room array, index 0 included, is set to 1.
                If Me.JName IsNot Nothing AndAlso Me.JName(0) IsNot Nothing AndAlso
                    Me.JName(0) = "ＴＴ(ﾁｰﾑﾃｨｰﾁﾝｸﾞ)" Then
                    ' Enumerating a ConcurrentDictionary while updating it is allowed, and
                    ' TryUpdate succeeds because the stored array is still the same reference as
                    ' pair.Value.
                    For Each pair As KeyValuePair(Of Integer, Short()) In DiciRR
                        Dim wkShortA1 As Short() = CType(pair.Value.Clone, Short())
                        wkShortA1 = Array.ConvertAll(wkShortA1, Function(wkinside As Short) CType(1, Short))
                        DiciRR.TryUpdate(pair.Key, CType(wkShortA1.Clone, Short()), pair.Value)
                    Next
                End If
            End If

            ' Group mode: each intC receives the intL of every group it belongs to. If intC 2 is
            ' in groups 1 and 3, and those groups hold intL {4} and {7}, then DicCCandLL(2) = {4,
            ' 7}.
            If Me.bolGroupEnabled Then
                For Each pair1 As KeyValuePair(Of Integer, HashSet(Of Integer)) In wkdicLoC1
                    Dim wkHash1 = pair1.Value
                    Dim wkKey = pair1.Key
                    If DicCCandLL.ContainsKey(wkKey) Then
                        For Each init1 As Integer In wkHash1
                            If wkdicGroup.ContainsKey(init1) Then
                                For Each itCC As Integer In wkdicGroup(init1)
                                    DicCCandLL(wkKey).Add(itCC)
                                Next
                            End If
                        Next
                    Else
                        DicCCandLL.Add(wkKey, New HashSet(Of Integer))
                        For Each init1 As Integer In wkHash1
                            If wkdicGroup.ContainsKey(init1) Then
                                For Each itCC As Integer In wkdicGroup(init1)
                                    DicCCandLL(wkKey).Add(itCC)
                                Next
                            End If
                        Next
                    End If
                Next
                ' Group mode: each intT seen on a marked row receives every intG collected for any
                ' intC, not only the groups of that intT.
                For Each pair1 As KeyValuePair(Of Integer, HashSet(Of Integer)) In wkdicToC1
                    Dim wkHash1 = pair1.Value
                    Dim wkKey = pair1.Key
                    If DicTTandCC.ContainsKey(wkKey) Then
                        For Each init1 As HashSet(Of Integer) In wkdicLoC1.Values
                            For Each itCC As Integer In init1
                                DicTTandCC(wkKey).Add(itCC)
                            Next
                        Next
                    Else
                        DicTTandCC.Add(wkKey, New HashSet(Of Integer))
                        For Each init1 As HashSet(Of Integer) In wkdicLoC1.Values
                            For Each itCC As Integer In init1
                                DicTTandCC(wkKey).Add(itCC)
                            Next
                        Next
                    End If
                Next
            Else
                ' Non-group mode: each intC receives the union of intL across all groups.
                For Each pair1 As KeyValuePair(Of Integer, HashSet(Of Integer)) In wkdicLoC1

                    Dim wkHash1 = pair1.Value
                    Dim wkKey = pair1.Key
                    If DicCCandLL.ContainsKey(wkKey) Then

                        For Each init1 As HashSet(Of Integer) In wkdicGroup.Values
                            For Each itCC As Integer In init1
                                DicCCandLL(wkKey).Add(itCC)
                            Next
                        Next
                    Else
                        DicCCandLL.Add(wkKey, New HashSet(Of Integer))

                        For Each init1 As HashSet(Of Integer) In wkdicGroup.Values
                            For Each itCC As Integer In init1
                                DicCCandLL(wkKey).Add(itCC)
                            Next
                        Next
                    End If
                Next

            End If

            ' Array.Resize keeps existing entries and allocates when AvailableDays is Nothing;
            ' indexes are intJnum values from 0 to numMAX.
            Array.Resize(AvailableDays, numMAX + 1)
            ' One day set per intJnum value, so slots that share a number accumulate into the same
            ' set.
            Dim avDays() As HashSet(Of Short) = Array.ConvertAll(New HashSet(Of Short)(numMAX) {}, Function(wk) New HashSet(Of Short))

            ' For each slot, day and hour, bTOnoke starts True and is cleared by any marked row
            ' whose id is blocked at that day and hour.
            For intinud = 1 To numMAX

                For intAI As Integer = 1 To CType(定義.gintDay, Integer)

                    For itod As Integer = 1 To 定義.gintHour
                        Dim bTOnoke As Boolean = True
                        For intCRLT As Integer = 1 To Me.intCRLTMAX

                            If CRLT(intCRLT).jFlg(intinud - 1) = "○"c Then
                                ' The intC grid cell holds its entry count in intNum(0); any entry
                                ' with intHOPT 20 to 23 or 40 to 43 blocks the hour, which is the
                                ' same code set that HOPTsafe rejects.
                                If CRLT(intCRLT).intC > 0 AndAlso InClass2020(CRLT(intCRLT).intC).DDHH(intAI)(itod).intNum(0) > 0 Then
                                    For wku = 1 To InClass2020(CRLT(intCRLT).intC).DDHH(intAI)(itod).intNum(0)

                                        Select Case InClass2020(CRLT(intCRLT).intC).DDHH(intAI)(itod).intHOPT(wku)
                                            Case 20, 21, 22, 23, 40, 41, 42, 43
                                                bTOnoke = False
                                                ' Leaves only the entry loop once a blocking code is
                                                ' found.
                                                Exit For
                                        End Select

                                    Next
                                End If

                                If CRLT(intCRLT).intR > 0 Then
                                    ' A room option value of 0, 90 or 99 at this day and hour
                                    ' blocks it.
                                    Select Case 定義.Room(CRLT(intCRLT).intR).iOPT.iNM(intAI, itod)
                                        Case 0, 90, 99
                                            bTOnoke = False

                                    End Select
                                End If
                                If CRLT(intCRLT).intL > 0 Then
                                    ' A lesson option value of 0, 90, 91 or 99 blocks the hour.
                                    Select Case 定義.Lesson(CRLT(intCRLT).intL).iOPT.iNM(intAI, itod)

                                        Case 0
                                            bTOnoke = False
                                        Case 90, 91, 99
                                            bTOnoke = False
                                    End Select
                                End If
                                If CRLT(intCRLT).intT > 0 Then
                                    ' A teacher option value of 0, 90, 91 or 99 blocks the hour,
                                    ' and the teacher's InTeach2020 cell is then scanned for the
                                    ' same blocking codes as the class cell.
                                    Select Case 定義.Teach(CRLT(intCRLT).intT).iOPT.iNM(intAI, itod)
                                        Case 0, 90, 91, 99
                                            bTOnoke = False
                                    End Select

                                    If InTeach2020(CRLT(intCRLT).intT).DDHH(intAI)(itod).intNum(0) > 0 Then
                                        For wku = 1 To InTeach2020(CRLT(intCRLT).intT).DDHH(intAI)(itod).intNum(0)
                                            Select Case InTeach2020(CRLT(intCRLT).intT).DDHH(intAI)(itod).intHOPT(wku)
                                                Case 20, 21, 22, 23, 40, 41, 42, 43
                                                    bTOnoke = False
                                            End Select
                                        Next
                                    End If

                                End If

                                ' This is evaluated for every day and hour, but the result only
                                ' depends on the row, so CannotIn ends up set whenever any marked
                                ' row has intC or intL equal to 0.
                                If (CRLT(intCRLT).intC = 0 OrElse CRLT(intCRLT).intL = 0) Then Me.CannotIn = True
                            End If
                        Next intCRLT

                        ' Exit For leaves only the hour loop: one free hour is enough to record
                        ' the day, and checking moves on to the next day.
                        If bTOnoke Then
                            avDays(intJnum(intinud)).Add(CShort(intAI))
                            Exit For
                        End If

                    Next

                Next
                ' Written after every slot; because avDays accumulates per number, the last slot
                ' with a given intJnum stores the union of all of them.
                AvailableDays(intJnum(intinud)) = avDays(intJnum(intinud)).ToArray

            Next


            ' The final flag also covers any empty J dictionary, for example when no row is marked
            ' at all.
            If CannotIn OrElse
             Me.JCCdict.Count = 0 OrElse Me.JRRdict.Count = 0 OrElse
             Me.JLLdict.Count = 0 OrElse Me.JTTdict.Count = 0 Then
                CannotIn = True
            Else
                CannotIn = False
            End If
            Return flagBreak

        End Function

        ''' <summary>
        ''' True when some row, row 0 included, has a nonzero intL equal to LL and is marked in slot
        ''' jnum, which is read from jFlg(jnum - 1). Comparing an Integer with Nothing means
        ''' comparing it with 0.
        ''' </summary>
        <MethodImplAttribute(MethodImplOptions.AggressiveInlining)>
        Public Function HasLLRelationships(ByVal LL As Integer, ByVal jnum As Short) As Boolean

            Dim hasLL = Me.CRLT.Where(Function(wkme) wkme.intL <> Nothing AndAlso wkme.intL = LL AndAlso wkme.jFlg(jnum - 1) = "○"c).
                    Select(Function(wkme) wkme.intL).Distinct()
            Return hasLL IsNot Nothing AndAlso hasLL.Count > 0
        End Function

        ''' <summary>
        ''' Pairs every row with every value in LL, so the work is rows × values; the result is true
        ''' if any pair passes the same test as HasLLRelationships.
        ''' </summary>
        Public Function HasLLsRelationships(ByVal LL() As Integer, ByVal jnum As Short) As Boolean

            Dim hasLL = Me.CRLT.SelectMany(Function(wkme) LL,
                Function(wkme, wkll) New With {.wkme = wkme, .wkll = wkll}).
                Where(Function(e) e.wkme.intL <> Nothing AndAlso e.wkll = e.wkme.intL AndAlso e.wkme.jFlg(jnum - 1) = "○"c).
                Select(Function(e) e.wkme.intL).Distinct()
            Return hasLL IsNot Nothing AndAlso hasLL.Count > 0
        End Function

        ''' <summary>
        ''' type picks this instance's rows and tbAllType picks tbAll's: 1 means row 0 only, and 2
        ''' means rows 1 to intCRLTMAX. Both ranges use this instance's intCRLTMAX. The result is
        ''' true when any chosen pair shares intT, intC or intR, so two zero ids also count as
        ''' shared. Any other type value returns False.
        ''' </summary>
        Public Function HasAnyRelationships(ByVal tbAll As TblAllJYUGYO, ByVal type As Short, ByVal tbAllType As Short) As Boolean
            Select Case type
                Case 1
                    Select Case tbAllType
                        Case 1
                            If tbAll.CRLT(0).intT = Me.CRLT(0).intT OrElse tbAll.CRLT(0).intC = Me.CRLT(0).intC OrElse tbAll.CRLT(0).intR = Me.CRLT(0).intR Then
                                Return True
                            End If
                        Case 2
                            For index = 1 To Me.intCRLTMAX
                                If tbAll.CRLT(index).intT = Me.CRLT(0).intT OrElse tbAll.CRLT(index).intC = Me.CRLT(0).intC OrElse tbAll.CRLT(index).intR = Me.CRLT(0).intR Then
                                    Return True
                                End If
                            Next
                    End Select
                Case 2
                    For index = 1 To Me.intCRLTMAX
                        Select Case tbAllType
                            Case 1
                                If tbAll.CRLT(0).intT = Me.CRLT(index).intT OrElse tbAll.CRLT(0).intC = Me.CRLT(index).intC OrElse tbAll.CRLT(0).intR = Me.CRLT(index).intR Then
                                    Return True
                                End If
                            Case 2
                                For index1 = 1 To Me.intCRLTMAX
                                    If tbAll.CRLT(index1).intT = Me.CRLT(index).intT OrElse tbAll.CRLT(index1).intC = Me.CRLT(index).intC OrElse tbAll.CRLT(index1).intR = Me.CRLT(index).intR Then
                                        Return True
                                    End If
                                Next
                        End Select
                    Next
            End Select
            Return False

        End Function

        ''' <summary>
        ''' Same row selection as HasAnyRelationships, but a pair must match on both intC and intL.
        ''' </summary>
        Public Function HasStrongRelationships(ByVal tbAll As TblAllJYUGYO, ByVal type As Short, ByVal tbAllType As Short) As Boolean
            Select Case type
                Case 1
                    Select Case tbAllType
                        Case 1
                            If tbAll.CRLT(0).intC = Me.CRLT(0).intC AndAlso tbAll.CRLT(0).intL = Me.CRLT(0).intL Then
                                Return True
                            End If
                        Case 2
                            For index As Integer = 1 To Me.intCRLTMAX
                                If tbAll.CRLT(index).intC = Me.CRLT(0).intC AndAlso tbAll.CRLT(index).intL = Me.CRLT(0).intL Then
                                    Return True
                                End If
                            Next
                    End Select
                Case 2
                    For index = 1 To Me.intCRLTMAX
                        Select Case tbAllType
                            Case 1
                                If tbAll.CRLT(0).intC = Me.CRLT(index).intC AndAlso tbAll.CRLT(0).intL = Me.CRLT(index).intL Then
                                    Return True
                                End If
                            Case 2
                                For index1 = 1 To Me.intCRLTMAX
                                    If tbAll.CRLT(index1).intC = Me.CRLT(index).intC AndAlso tbAll.CRLT(index1).intL = Me.CRLT(index).intL Then
                                        Return True
                                    End If
                                Next
                        End Select
                    Next
            End Select
            Return False

        End Function

        ''' <summary>
        ''' Removes rows FromIndex to ToIndex from CRLT and the three name arrays, then appends as
        ''' many blank rows and 16-space names so every array keeps its length. ToIndex is ByRef and
        ''' comes back clamped. Example: intCRLTMAX 10, From 3, To 12 makes To 10 and removes 8
        ''' rows, so rows 11 to 50 move to 3 to 42 and intCRLTMAX becomes 2. Fields are reassigned
        ''' only after every list operation succeeds, so an exception returns False with the arrays
        ''' untouched.
        ''' </summary>
        Public Function RemoveRange(ByVal FromIndex As Short, ByRef ToIndex As Short) As Boolean
            Dim CRLTlist As ArrayList
            Dim JNlist, JN1list, JN2list As ArrayList
            Try
                CRLTlist = New ArrayList(CRLT)
                JNlist = New ArrayList(Me.JName)
                JN1list = New ArrayList(Me.JName1)
                JN2list = New ArrayList(Me.JName2)
                If ToIndex > Me.intCRLTMAX Then
                    ToIndex = CType(Me.intCRLTMAX, Short)
                End If
                Dim Max As Short = CType(ToIndex - FromIndex + 1, Short)
                CRLTlist.RemoveRange(FromIndex, Max)
                JNlist.RemoveRange(FromIndex, Max)
                JN1list.RemoveRange(FromIndex, Max)
                JN2list.RemoveRange(FromIndex, Max)

                CRLTlist.AddRange(Array.ConvertAll(New tblCRLT(Max - 1) {}, Function(crlt) New tblCRLT(True)))
                JNlist.AddRange(Array.ConvertAll(New String(Max - 1) {}, Function(str) StrDup(16, " "c)))
                JN1list.AddRange(Array.ConvertAll(New String(Max - 1) {}, Function(str) StrDup(16, " "c)))
                JN2list.AddRange(Array.ConvertAll(New String(Max - 1) {}, Function(str) StrDup(16, " "c)))
                Me.CRLT = CType(CRLTlist.ToArray(GetType(tblCRLT)), tblCRLT())
                Me.JName = CType(JNlist.ToArray(GetType(String)), String())
                Me.JName1 = CType(JN1list.ToArray(GetType(String)), String())
                Me.JName2 = CType(JN2list.ToArray(GetType(String)), String())
                Me.intCRLTMAX -= CInt(Max)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Multiplies each id of every row, row 0 included, by the matching id in tbCRLT, so a
        ''' factor of 0 erases that id everywhere and 1 keeps it. An intR of 0 in tbCRLT zeroes intR
        ''' in all 51 rows. The method returns -1 on completion and 0 on an exception, in which case
        ''' CRLT is not reassigned. A Nothing CRLT is initialised instead.
        ''' </summary>
        Public Function DeadOrAliveCRLT(ByVal tbCRLT As tblCRLT) As SByte

            Try
                If CRLT IsNot Nothing Then
                    Me.CRLT = Array.ConvertAll(Me.CRLT, Function(tcrlt As tblCRLT)
                                                            tcrlt.intC *= tbCRLT.intC
                                                            tcrlt.intR *= tbCRLT.intR
                                                            tcrlt.intL *= tbCRLT.intL
                                                            tcrlt.intT *= tbCRLT.intT
                                                            Return tcrlt
                                                        End Function)
                Else
                    Me.Initialize()
                End If
                Return -1
            Catch ex As Exception
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Removes every row, row 0 included, that shares any nonzero id of tbCRLT, and appends a
        ''' blank row and blank names for each so lengths stay 51. It returns the reduced
        ''' intCRLTMAX, -2 when nothing matched, or -1 on an exception. Blank rows never match,
        ''' because a match needs a nonzero id on both sides.
        ''' </summary>
        Public Function RemoveCRLT(ByVal tbCRLT As tblCRLT) As SByte
            Dim CRLTlist As ArrayList
            Dim rCRLT As ArrayList
            Dim JNlist, JN1list, JN2list As ArrayList
            Try
                CRLTlist = New ArrayList(CRLT)
                rCRLT = New ArrayList(New tblCRLT() {})
                JNlist = New ArrayList(Me.JName)
                JN1list = New ArrayList(Me.JName1)
                JN2list = New ArrayList(Me.JName2)

                Array.ForEach(Me.CRLT, Sub(crlt As tblCRLT)
                                           Dim bFlg As Boolean
                                           ' AndAlso binds tighter than OrElse, so each id is
                                           ' tested only when tbCRLT's value for it is nonzero.
                                           If tbCRLT.intC <> 0 AndAlso tbCRLT.intC = crlt.intC OrElse
                     tbCRLT.intL <> 0 AndAlso tbCRLT.intL = crlt.intL OrElse
                     tbCRLT.intR <> 0 AndAlso tbCRLT.intR = crlt.intR OrElse
                     tbCRLT.intT <> 0 AndAlso tbCRLT.intT = crlt.intT Then
                                               bFlg = True
                                           End If
                                           If bFlg Then
                                               rCRLT.Add(crlt)
                                           End If
                                       End Sub)
                If rCRLT.Count <> 0 Then
                    Array.ForEach(rCRLT.ToArray, Sub(crlt As tblCRLT)
                                                     ' ArrayList.IndexOf uses the default field-by-field
                                                     ' structure equality, where jFlg compares by
                                                     ' reference, so each collected row finds its own
                                                     ' entry.
                                                     Dim ii As Integer = CRLTlist.IndexOf(crlt)
                                                     CRLTlist.RemoveAt(ii)
                                                     CRLTlist.Add(New tblCRLT(True))
                                                     JNlist.RemoveAt(ii)
                                                     JNlist.Add(StrDup(16, " "c))
                                                     JN1list.RemoveAt(ii)
                                                     JN1list.Add(StrDup(16, " "c))
                                                     JN2list.RemoveAt(ii)
                                                     JN2list.Add(StrDup(16, " "c))
                                                 End Sub)
                    Me.CRLT = CType(CRLTlist.ToArray(GetType(tblCRLT)), tblCRLT())
                    Me.JName = CType(JNlist.ToArray(GetType(String)), String())
                    Me.JName1 = CType(JN1list.ToArray(GetType(String)), String())
                    Me.JName2 = CType(JN2list.ToArray(GetType(String)), String())
                    Me.intCRLTMAX -= rCRLT.Count
                    Return CType(Me.intCRLTMAX, SByte)
                End If
                Return -2
            Catch ex As Exception
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' 授業データの初期化をする
        ''' </summary>
        Public Sub Initialize()

            ' Restores the fixed sizes while keeping existing contents; missing arrays are
            ' allocated, as for a default instance.
            ReDim Preserve iOPT(12, 16)
            ReDim Preserve CRLT(50)
            ReDim Preserve JName(50)
            ReDim Preserve JName1(50)
            ReDim Preserve JName2(50)

            ' Nothing entries, and under VB string comparison empty ones too, become 16 spaces.
            JName = Array.ConvertAll(Me.JName, Function(strs As String) If(strs = Nothing, "                ", strs))
            JName1 = Array.ConvertAll(Me.JName1, Function(strs As String) If(strs = Nothing, "                ", strs))
            JName2 = Array.ConvertAll(Me.JName2, Function(strs As String) If(strs = Nothing, "                ", strs))

            ReDim Preserve intJnum(32)
            ReDim Preserve intDnum(32)
            ReDim Preserve intHnum(32)
            ReDim Preserve intHOPT(32)
            ReDim Preserve intKnum(32)

            ' Gives every one of the 51 rows a 33-slot jFlg, keeping any marks already present.
            For ii = 0 To 50
                ReDim Preserve CRLT(ii).jFlg(32)
            Next ii


        End Sub

        ''' <summary>
        ''' 授業データのクローンインスタンスを返す
        ''' </summary>
        ''' <returns></returns>
        <MethodImplAttribute(MethodImplOptions.AggressiveInlining)>
        Public Function Clones() As TblAllJYUGYO

            ' Arrays are copied and every row is deep-cloned, but the K and J dictionaries,
            ' AvailableDays, DisabledJnums, DiciRR and the Dic relationship sets are still shared
            ' with the original.
            Dim newInstance As TblAllJYUGYO = CType(Me.MemberwiseClone, TblAllJYUGYO)

            newInstance.iOPT = CType(Me.iOPT.Clone, Integer(,))
            newInstance.CRLT = Array.ConvertAll(Me.CRLT, Function(fcrlt As tblCRLT) fcrlt.Clones)
            newInstance.JName = CType(Me.JName.Clone, String())
            newInstance.JName1 = CType(Me.JName1.Clone, String())
            newInstance.JName2 = CType(Me.JName2.Clone, String())
            newInstance.intJnum = CType(Me.intJnum.Clone, Short())
            newInstance.intDnum = CType(Me.intDnum.Clone, Short())
            newInstance.intHnum = CType(Me.intHnum.Clone, Short())
            newInstance.intHOPT = CType(Me.intHOPT.Clone, Short())
            newInstance.intKnum = CType(Me.intKnum.Clone, Short())
            Return newInstance

        End Function

        ''' <summary>
        ''' JyugyoからTbl授業単位へ変換する
        ''' </summary>
        ''' <param name="FromIndex">授業New.Length～</param>
        ''' <param name="ToIndex">～JClass(0 To JClass.Count - 1)</param>
        ''' <returns>成功した場合は、TbGOUDOの値、失敗した場合は、nothingを</returns>
        Public Function ConvertToJyugyo(ByRef FromIndex As Short, ByVal ToIndex As Short) As TblAllJYUGYO()
            Dim result() As TblAllJYUGYO
            Dim intDD As Short
            ' This check runs before a FromIndex of 0 is raised to 1, and the raised value is
            ' passed back through the ByRef parameter. From 0 to 3 therefore becomes From 1 and
            ' produces three results.
            If CType(ToIndex - FromIndex, Short) < 0 Then Return Nothing
            If FromIndex = 0 Then FromIndex = 1
            ' One result per source row: From 2 to 4 gives three instances, built from rows 2, 3
            ' and 4.
            ReDim result(CType(ToIndex - FromIndex, Short))
            result = Array.ConvertAll(result, Function(jy) New TblAllJYUGYO(True))
            For i As Short = FromIndex To ToIndex
                ' Each result carries its single row at index 0 and keeps intCRLTMAX = 0, so only
                ' row 0 is meaningful there.
                result(intDD).CRLT(0) = CRLT(i).Clones()
                result(intDD).numMAX = numMAX
                ' Every slot 1 to numMAX gets intHOPT 10 and maps to itself in intJnum and
                ' intKnum.
                For ii As Short = 1 To numMAX
                    result(intDD).intHOPT(ii) = CType(10, Short)
                    result(intDD).intJnum(ii) = CType(ii, Short)
                    result(intDD).intKnum(ii) = CType(ii, Short)
                Next
                result(intDD).strName = JName(i)
                result(intDD).strName1 = JName1(i)
                result(intDD).strName2 = JName2(i)
                intDD += CType(1, Short)
            Next
            Return result
        End Function

        ''' <summary>
        ''' JyugyoからTbl授業単位へ変換する
        ''' </summary>
        ''' <param name="JArray"></param>
        ''' <param name="FromIndex">授業起点、正の値のときのみ追加モード</param>
        Public Sub ConvertFromJyugyo(ByRef JArray() As TblAllJYUGYO, ByVal FromIndex As Integer)

            ' FromIndex values of 0 or below start writing at row 1; a positive value appends from
            ' that row onward.
            If FromIndex > 0 Then
                'CRLTMaxに値を追加し、追加モードとする
            Else
                FromIndex = 1
            End If

            Dim intDD As Short = CType(FromIndex, Short)

            For Each jc As TblAllJYUGYO In JArray
                JName(intDD) = jc.strName
                JName1(intDD) = jc.strName1
                JName2(intDD) = jc.strName2
                ' jc is a structure copy, but jc.CRLT is the same array object, so this also sets
                ' intG to 1 in the caller's element.
                jc.CRLT(0).intG = 1
                CRLT(intDD) = jc.CRLT(0).Clones
                intDD += CType(1, Short)
            Next
            If intGroupMax <= 0 Then intGroupMax = 1
            ' intCRLTMAX only grows: writing three elements from row 5 fills rows 5 to 7 and
            ' raises it to at least 7.
            If intCRLTMAX < (FromIndex + JArray.Length - 1) Then intCRLTMAX = FromIndex + JArray.Length - 1

        End Sub

    End Structure
#End Region


#Region "▼▼▼ 個人制約等の定義 ▼▼▼"
    ''' <summary>
    ''' 個人の制約
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure tblINDH2020
        ''' <summary>年生</summary>
        Dim intNum() As Short
        ''' <summary>講座</summary>
        Dim intKnum() As Short
        ''' <summary>事前授業</summary>
        Dim intJnum() As Short
        ''' <summary>実施時限</summary>
        Dim intHOPT() As Short

        ''' <summary>実施数</summary>
        Dim IntNumS As Short

        ''' <summary>時限数</summary>
        Public iBADCount As Byte
        ''' <summary>
        ''' The iBad byte fields are only zeroed here, in ClearAll.
        ''' </summary>
        Public iBadFLG1 As Byte
        Public iBadFLG2 As Byte
        Public iBadFLG3 As Byte
        Public iBadFLG4 As Byte
        Public iBadFLG5 As Byte

        ''' <summary>
        ''' Zeroes all four lists, including the count in intNum(0), and the iBad fields; IntNumS is
        ''' kept. The arrays must already exist.
        ''' </summary>
        Public Sub ClearAll()
            Array.Clear(intNum, 0, intNum.Length)
            Array.Clear(intKnum, 0, intKnum.Length)
            Array.Clear(intJnum, 0, intJnum.Length)
            Array.Clear(intHOPT, 0, intHOPT.Length)
            iBADCount = 0
            iBadFLG1 = 0
            iBadFLG2 = 0
            iBadFLG3 = 0
            iBadFLG4 = 0
            iBadFLG5 = 0
        End Sub

        ''' <summary>
        ''' 21 slots per array: index 0 holds the count and entries use 1 to 20.
        ''' </summary>
        <MethodImplAttribute(MethodImplOptions.AggressiveInlining)>
        Public Sub New(ByVal reNew As Boolean)
            ReDim intNum(20)
            ReDim intKnum(20)
            ReDim intJnum(20)
            ReDim intHOPT(20)
        End Sub

        ''' <summary>
        ''' Removes entries whose intNum is sno and intJnum is jnum, where hpt 2 matches intHOPT
        ''' above 29 and hpt 1 matches below 29, so 29 itself matches neither. ii marks the first
        ''' gap, and later entries slide down into it in order. For [A, B, C] with B removed, C
        ''' moves to position 2 and position 3 is cleared.
        ''' </summary>
        <MethodImplAttribute(MethodImplOptions.AggressiveInlining)>
        Public Sub OutKoma(ByVal sno As Integer, ByVal jnum As Short, ByVal hpt As Short)
            Dim ii As Short
            Dim intAA As Short = Me.intNum(0)

            For bbb As Short = 1 To intAA
                If Me.intNum(bbb) = sno AndAlso Me.intJnum(bbb) = jnum AndAlso
                    ((hpt = 2 AndAlso Me.intHOPT(bbb) > 29) OrElse (hpt = 1 AndAlso Me.intHOPT(bbb) < 29)) Then
                    Me.intNum(bbb) = 0
                    Me.intKnum(bbb) = 0
                    Me.intJnum(bbb) = 0
                    Me.intHOPT(bbb) = 0
                    If ii = 0 Then ii = bbb
                ElseIf ii > 0 Then
                    Me.intNum(ii) = Me.intNum(bbb)
                    Me.intKnum(ii) = Me.intKnum(bbb)
                    Me.intJnum(ii) = Me.intJnum(bbb)
                    Me.intHOPT(ii) = Me.intHOPT(bbb)
                    ii += CType(1, Short)
                    Me.intNum(bbb) = 0
                    Me.intKnum(bbb) = 0
                    Me.intJnum(bbb) = 0
                    Me.intHOPT(bbb) = 0
                End If
            Next
            ' The count is rebuilt as the last nonzero index of intNum; once every entry is
            ' cleared only the old count at index 0 remains, which gives 0.
            ii = CType(Array.FindLastIndex(intNum, Function(iii As Short) iii <> 0), Short)
            If ii < 0 Then
                ii = 0
            ElseIf ii > 20 Then
            End If
            intNum(0) = ii
        End Sub

        ''' <summary>
        ''' Returns 1 for codes 0 and 10 to 13, 2 for 30 to 33, and the Short default 0 for any
        ''' other code.
        ''' </summary>
        Public Function HOPTkinds(ByVal TeNumber As Integer) As Short
            Select Case Me.intHOPT(TeNumber)
                Case 10, 11, 12, 13, 0
                    Return 1
                Case 30, 31, 32, 33
                    Return 2
                Case Else

            End Select
        End Function

        ''' <summary>
        ''' i is set to the last index whose intJnum value appears in num, or -1 when none does. The
        ''' result is true only when that index is above 0, so slot 0 never counts. A 0 in num
        ''' matches the empty trailing slots.
        ''' </summary>
        Public Function JnumFind(ByVal num() As Short, Optional ByRef i As Integer = 0) As Boolean
            i = Array.FindLastIndex(Of Short)(Me.intJnum, Function(ii As Integer)
                                                              Return Array.Exists(Of Short)(num, Function(iii As Integer)
                                                                                               If ii = iii Then
                                                                                                   Return True
                                                                                               Else

                                                                                               End If
                                                                                           End Function)
                                                          End Function)
            If i <> Nothing AndAlso i > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same test for a single value; i is left unchanged.
        ''' </summary>
        <MethodImplAttribute(MethodImplOptions.AggressiveInlining)>
        Public Function JnumFind(ByVal num As Integer, Optional ByRef i As Integer = 0) As Boolean
            Return Array.FindLastIndex(Me.intJnum, Function(ii As Short) ii = num) > 0
        End Function

        ''' <summary>
        ''' True when num appears in intHOPT at an index above 0; i is left unchanged.
        ''' </summary>
        <MethodImplAttribute(MethodImplOptions.AggressiveInlining)>
        Public Function HOPTFind(ByVal num As Integer, Optional ByRef i As Integer = 0) As Boolean
            Return Array.FindLastIndex(Me.intHOPT, Function(ii As Short) ii = num) > 0
        End Function


        ''' <summary>
        ''' Scans every slot, unused ones included, and is false only when some code is in 20 to 23
        ''' or 40 to 43. Unused slots hold 0 and pass.
        ''' </summary>
        <MethodImplAttribute(MethodImplOptions.AggressiveInlining)>
        Public Function HOPTsafe() As Boolean
            Return Array.TrueForAll(Me.intHOPT, Function(hpt As Short)
                                                    Select Case hpt
                                                        Case 0, 10, 11, 12, 13, 30, 31, 32, 33
                                                            Return True
                                                        Case 20, 21, 22, 23, 40, 41, 42, 43
                                                            Return False
                                                        Case Else
                                                            Return True
                                                    End Select
                                                End Function)
        End Function

        ''' <summary>
        ''' Counts acceptable codes in entries 1 to Len, treating Len of 0 or below as 1, and
        ''' returns True as soon as the count reaches needCount. A Len beyond the array returns
        ''' False. Example: Len 3, needCount 2, codes 20, 10, 0 reach a count of 2 at entry 3 and
        ''' return True.
        ''' </summary>
        Public Function HOPTsafeRoom(ByVal Len As Short, ByVal needCount As Short) As Boolean
            Dim counts As Short
            Dim et As Integer
            et = Len
            If et > Me.intHOPT.Length - 1 Then Return False
            If et <= 0 Then et = 1
            Dim et1 = CType(et, Short)
            For i1 As Short = 1 To et1
                Select Case Me.intHOPT(i1)
                    Case 0, 10, 11, 12, 13, 30, 31, 32, 33
                        counts += CShort(1)
                    Case Else
                End Select
                If counts >= needCount OrElse (Len = 1 AndAlso counts = 1) Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Same test as the parameterless HOPTsafe; LIndex also receives the last index holding a
        ''' nonzero code, or -1.
        ''' </summary>
        Public Function HOPTsafe(ByRef LIndex As Integer) As Boolean
            LIndex = Array.FindLastIndex(Me.intHOPT, Function(hpt As Short) hpt <> 0)
            Return Array.TrueForAll(Me.intHOPT, Function(hpt As Short)
                                                    Select Case hpt
                                                        Case 0, 10, 11, 12, 13, 30, 31, 32, 33
                                                            Return True
                                                        Case 20, 21, 22, 23, 40, 41, 42, 43
                                                            Return False
                                                        Case Else
                                                            Return True
                                                    End Select
                                                End Function)
        End Function

        ''' <summary>
        ''' When num is found at an index above 0, i is that index and the result is True. Otherwise
        ''' i is derived from the last nonzero index and IntNumS, and is stored back into IntNumS.
        ''' Example: last nonzero index 3 with IntNumS 0 gives i = IntNumS = 2; the next miss gives
        ''' 1, and the one after gives 3.
        ''' </summary>
        Public Function INumFind(ByVal num As Integer, ByRef i As Integer) As Boolean

            i = Array.LastIndexOf(Me.intNum, num)
            If i > 0 Then
                Return True
            Else
                i = Array.FindLastIndex(Me.intNum, Function(ii As Integer) ii <> 0)
                If i > 1 Then
                    If IntNumS > 1 AndAlso i > IntNumS Then
                        i = IntNumS - 1
                    ElseIf IntNumS = 1 Then

                    Else
                        i -= 1
                    End If
                Else
                    i = 1
                End If
                IntNumS = CType(i, Short)
                Return False
            End If
        End Function

        ''' <summary>
        ''' False for an empty list or a num of 0 or below; index 0, the count slot, is not treated
        ''' as a match.
        ''' </summary>
        <MethodImplAttribute(MethodImplOptions.AggressiveInlining)>
        Public Function INumFind(ByVal num As Short) As Boolean
            If num > 0 AndAlso Me.intNum(0) > 0 Then
                Return Array.LastIndexOf(Me.intNum, num) > 0
            End If
            Return False
        End Function

        ''' <summary>
        ''' Only the last occurrence of inum is checked against jnum.
        ''' </summary>
        <MethodImplAttribute(MethodImplOptions.AggressiveInlining)>
        Public Function INumJnumFind(ByVal inum As Short, ByVal jnum As Short) As Boolean
            If inum > 0 AndAlso Me.intNum(0) > 0 Then
                Dim ii As Integer
                ii = Array.LastIndexOf(Me.intNum, inum)
                If ii > 0 Then
                    Return Me.intJnum(ii) = jnum
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' True when some positive entry among intNum(1 to intNum(0)) equals some value in ARnum(1
        ''' to ARnum(0)). Index 0 of both arrays is a count and is skipped. Example: intNum = [2, 4,
        ''' 9] and ARnum = [1, 9] match on 9.
        ''' </summary>
        Public Function INumARFind(ByVal ARnum() As Short) As Boolean

            Dim intAA As Short
            Dim bolLastFound As Boolean
            Dim intCC As Short
            ' The lambdas cannot reach Me inside a structure, so they work on a local copy of
            ' intNum and local counters.
            Dim intDD() As Short = CType(Me.intNum.Clone, Short())

            intAA = 0
            bolLastFound = False
            intCC = 0

            Array.ForEach(intDD, Sub(EEE As Short)
                                     If intAA > 0 AndAlso Not bolLastFound AndAlso intAA <= intDD(0) AndAlso EEE > 0 Then
                                         intCC = 0
                                         Array.ForEach(ARnum, Sub(EEE2 As Short)
                                                                  If intCC > 0 AndAlso Not bolLastFound AndAlso intCC <= ARnum(0) Then
                                                                      If EEE = EEE2 Then
                                                                          bolLastFound = True
                                                                      End If
                                                                  End If
                                                                  intCC += CType(1, Short)
                                                              End Sub)
                                     End If
                                     intAA = CType(intAA + 1, Short)
                                 End Sub)

            Return bolLastFound
        End Function

        ''' <summary>
        ''' True only when num occurs in intKnum at an index above 0; i receives that index, or -1.
        ''' </summary>
        Public Function IKnumFind(ByVal num As Integer, Optional ByRef i As Integer = 0) As Boolean
            i = Array.FindLastIndex(Me.intKnum, Function(ii As Short) ii = num)
            If i <> Nothing AndAlso i > 0 Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' ReDim Preserve keeps current entries, and allocates 21 slots when an array is Nothing.
        ''' </summary>
        Public Sub Initialize()
            '過去でReDim仕様だった名残
            ReDim Preserve Me.intNum(20)
            ReDim Preserve Me.intKnum(20)
            ReDim Preserve Me.intJnum(20)
            '再び値が設定されるために初期化される
            ReDim Preserve Me.intHOPT(20)

        End Sub

        ''' <summary>
        ''' クローンインスタンスを返す
        ''' </summary>
        ''' <returns></returns>
        Public Function Clones() As tblINDH2020

            ' The copied arrays make the clone's lists independent of the original; the count
            ' fields are copied by value.
            Dim newInstance As tblINDH2020 = CType(Me.MemberwiseClone, tblINDH2020)

            newInstance.intNum = CType(Me.intNum.Clone, Short())
            newInstance.intKnum = CType(Me.intKnum.Clone, Short())
            newInstance.intJnum = CType(Me.intJnum.Clone, Short())
            newInstance.intHOPT = CType(Me.intHOPT.Clone, Short())
            Return newInstance
        End Function
    End Structure
#End Region
#Region "▼▼▼ 時限制約等の定義 ▼▼▼"
    ''' <summary>
    ''' 時限制約
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure TblIN2020
        ''' <summary>
        ''' Indexed [day][hour], 0 to gintDay and 0 to gintHour; PrepareForAI reads days and hours
        ''' from 1.
        ''' </summary>
        Public DDHH As tblINDH2020()()

        ''' <summary>
        ''' Builds a (gintDay + 1) × (gintHour + 1) grid in which every cell has its own arrays.
        ''' Array.Resize on a Nothing row creates it, and ConvertAll then constructs each cell.
        ''' </summary>
        Public Sub New(ByVal reNew As Boolean)
            ReDim DDHH(定義.gintDay)
            DDHH = Array.ConvertAll(DDHH, Function(wkar As tblINDH2020())
                                              Array.Resize(wkar, 定義.gintHour + 1)
                                              Return Array.ConvertAll(wkar, Function(indh) New tblINDH2020(True))
                                          End Function)
        End Sub

        Public Sub Initialize()

            ' Resizes to the current gintDay and gintHour, keeping existing cells.
            ReDim Preserve DDHH(定義.gintDay)
            For ddd As Byte = 0 To CType(定義.gintDay, Byte)
                ReDim Preserve DDHH(ddd)(定義.gintHour)
                For hhh As Byte = 0 To CType(定義.gintHour, Byte)
                    ' Calling through the array element changes the stored cell itself rather than
                    ' a copy.
                    Me.DDHH(ddd)(hhh).Initialize()
                Next
            Next

        End Sub

        ''' <summary>
        ''' クローンインスタンスを返す
        ''' </summary>
        ''' <returns></returns>
        Public Function Clones() As TblIN2020
            ' Starts from a fresh grid at the current dimensions and copies only the cells the
            ' source has. A source smaller than the current size therefore leaves blank cells, and
            ' extra source cells are dropped.
            Dim newInstance As New TblIN2020(True)

            For ddd As Byte = 0 To CType(定義.gintDay, Byte)
                If Me.DDHH Is Nothing OrElse ddd > Me.DDHH.Length - 1 Then Continue For
                For hhh As Byte = 0 To CType(定義.gintHour, Byte)
                    If hhh > Me.DDHH(ddd).Length - 1 Then Continue For
                    newInstance.DDHH(ddd)(hhh) = Me.DDHH(ddd)(hhh).Clones()
                Next
            Next
            Return newInstance
        End Function

        ''' <summary>
        ''' A Nothing grid returns a fresh one. Otherwise every cell is cleared in place, and
        ''' because that path has no Return, the result is a default TblIN2020 whose DDHH is
        ''' Nothing.
        ''' </summary>
        Public Function ClearAll() As TblIN2020

            If Me.DDHH Is Nothing Then
                Return New TblIN2020(True)
            End If

            For ddd As Integer = 0 To 定義.gintDay
                For hhh As Integer = 0 To 定義.gintHour
                    Me.DDHH(ddd)(hhh).ClearAll()
                Next
            Next
        End Function
    End Structure
#End Region

    Public Function tblGoudoClones(ByVal target As TblAllJYUGYO) As TblAllJYUGYO
        Return target.Clones
    End Function

    ''' <summary>
    ''' A ByRef parameter cannot be captured in a lambda, so the array reference is copied first;
    ''' each parallel iteration initialises only its own element, in the same array.
    ''' </summary>
    Public Sub InitTbGOUDO(ByRef tbl() As TblAllJYUGYO)
        Dim tables() As TblAllJYUGYO = tbl
        Parallel.For(0, tbl.Length, Sub(i) tables(i).Initialize())
    End Sub

    Public Sub InitTbINand2(ByRef tbl() As TblIN2020)
        For ii = 0 To tbl.Length - 1
            tbl(ii).Initialize()
        Next
    End Sub

    ''' <summary>
    ''' InClass2020 is indexed by intC and InTeach2020 by intT, and PrepareForAI reads their
    ''' [day][hour] cells. Both must be allocated for every id in use before it runs.
    ''' </summary>
    Public InClass2020() As TblIN2020
    Public InRoom2020() As TblIN2020
    Public InLesson2020() As TblIN2020
    Public InTeach2020() As TblIN2020

    Public HnClass2020() As TblIN2020
    Public HnRoom2020() As TblIN2020
    Public HnTeach2020() As TblIN2020


End Module
