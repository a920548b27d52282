' Holds shared module routines that work on global master tables. subiCTNSet walks an entry's list
' backwards to find the column or time slot, chosen by iCRLTFlg, of a fixed lesson or of a
' selection option, and subiCTNINC keeps those slot numbers in a short most-recently-used list.
' The colour routines give each class, room, lesson and teacher a lngColor, first from a matching
' attribute string and then by grouping on the first character of the name, cycling through the
' 32-entry glngColorTBL. subMakeClassRoom appends generated classes, and optionally matching
' rooms, to the global arrays. It also sets the grade attribute that subColCset and subColCRset
' map to a grade colour, so new classes get grade colours only when those routines run after it.
Imports Microsoft.VisualBasic.ControlChars
Imports System.Runtime.InteropServices

Imports System.Management





Partial Module MainAndSub

#Region "コマ編集"
    ''' <summary>
    ''' 時間コマに番号と変換する関数
    ''' </summary>
    ''' <param name="inTCR"></param>
    ''' <param name="vRoomNo"></param>
    ''' <param name="iCRLTFlg"></param>
    ''' <param name="CC"></param>
    ''' <param name="RR"></param>
    ''' <param name="LL"></param>
    ''' <param name="TT"></param>
    ''' <param name="JJ"></param>
    ''' <param name="SS"></param>
    ''' <param name="iCTN">コマの番号（時系列数値）　　２列４行目、・・・とか</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function subiCTNSet(ByRef inTCR As tblINDH2020, ByVal vRoomNo(,) As Integer, ByRef iCRLTFlg As Integer,
                               ByRef CC As Integer, ByRef RR As Integer, ByRef LL As Integer, ByRef TT As Integer,
                               ByRef JJ As Integer, ByRef SS As Integer, Optional ByRef iCTN() As Integer = Nothing) As Integer

        Dim i As Integer, j As Integer, k As Integer, tR As Integer
        ' T0 keeps the caller's TT because the JUGYO branch overwrites TT before the flag-4 case
        ' reads vRoomNo(2, T0).
        Dim T0 As Integer = TT
        Dim intMinR As Integer = 1

        ' Entries are scanned from IntNumZero down to 1, so when several entries or options match,
        ' the result that remains comes from the lowest index. If nothing matches, the function
        ' returns 0, and flag 2 never sets a result.
        tR = inTCR.IntNumZero
        intMinR = 1

        For i = tR To 1 Step -1

            ' An intHOPT below 29 marks a fixed lesson whose intNum indexes JUGYO, and its
            ' position is taken from CRLT(0) alone; any other entry is read as a Sentaku option
            ' group indexed by intNum.
            If inTCR.IntNKJH_AR(i).intHOPT < 29 Then

                ' CC, RR, LL, TT, JJ and SS are ByRef, so each matching entry overwrites the
                ' caller's values, and later Sentaku matches compare against TT, CC or RR as left
                ' by earlier entries.
                JJ = inTCR.IntNKJH_AR(i).intNum
                CC = JUGYO(JJ).CRLT(0).intC
                RR = JUGYO(JJ).CRLT(0).intR
                LL = JUGYO(JJ).CRLT(0).intL
                TT = JUGYO(JJ).CRLT(0).intT
                SS = 0

                ' Flag 1 answers with the column CC; flags 3 and 4 answer with the time TT, and
                ' flag 4 also reads vRoomNo(2, T0) into intMinR.
                If iCRLTFlg = 1 Then
                    If Not iCTN Is Nothing Then subiCTNINC(CC, iCTN)
                    subiCTNSet = CC

                ElseIf iCRLTFlg = 2 Then

                ElseIf iCRLTFlg = 3 Then
                    If Not iCTN Is Nothing Then subiCTNINC(TT, iCTN)
                    subiCTNSet = TT

                ElseIf iCRLTFlg = 4 Then
                    If Not iCTN Is Nothing Then subiCTNINC(TT, iCTN)
                    subiCTNSet = TT
                    intMinR = vRoomNo(2, T0)

                End If

            Else


                SS = inTCR.IntNKJH_AR(i).intNum

                ' Options are scanned from intCRLTMAX down to 1, and an option applies when the
                ' character at position intKnum of its jFlg string is ○.
                For k = Sentaku(SS).intCRLTMAX To 1 Step -1
                    If Mid(New String(Sentaku(SS).CRLT(k).jFlg), inTCR.IntNKJH_AR(i).intKnum, 1) = "○" Then
                        JJ = 0
                        ' Each flag keeps one coordinate fixed as a filter: flag 1 returns CC only
                        ' where the option's time equals TT, flag 3 returns TT only where the
                        ' column equals CC, and flag 4 returns TT only where the row equals RR.
                        ' Every applying option is still pushed to iCTN. Example for flag 3 with
                        ' CC = 2 and options k=2 (C 2, T 5) and k=1 (C 3, T 6): the function
                        ' returns 5, and iCTN starts 6, 5.
                        If iCRLTFlg = 1 Then
                            CC = Sentaku(SS).CRLT(k).intC
                            RR = Sentaku(SS).CRLT(k).intR
                            LL = Sentaku(SS).CRLT(k).intL
                            JJ = 0

                            If Not iCTN Is Nothing Then subiCTNINC(CC, iCTN)
                            If TT = Sentaku(SS).CRLT(k).intT Then subiCTNSet = CC

                        ElseIf iCRLTFlg = 2 Then

                        ElseIf iCRLTFlg = 3 Then
                            RR = Sentaku(SS).CRLT(k).intR
                            LL = Sentaku(SS).CRLT(k).intL
                            TT = Sentaku(SS).CRLT(k).intT
                            JJ = 0

                            If Not iCTN Is Nothing Then subiCTNINC(TT, iCTN)
                            If CC = Sentaku(SS).CRLT(k).intC Then subiCTNSet = TT

                        ElseIf iCRLTFlg = 4 Then
                            CC = Sentaku(SS).CRLT(k).intC
                            LL = Sentaku(SS).CRLT(k).intL
                            TT = Sentaku(SS).CRLT(k).intT
                            JJ = 0

                            If Not iCTN Is Nothing Then subiCTNINC(TT, iCTN)
                            If RR = Sentaku(SS).CRLT(k).intR Then subiCTNSet = TT

                        End If

                    End If

                Next k
            End If

        Next

        Exit Function

    End Function

    ''' <summary>
    ''' 時系列数値　j　を配列　iCTN　に入れて順に後ろずらし。
    ''' </summary>
    ''' <param name="j"></param>
    ''' <param name="iCTN"></param>
    ''' <remarks></remarks>
    Friend Sub subiCTNINC(ByRef j As Integer, ByRef iCTN() As Integer)
        ' iCTN(0) is a scratch slot, and positions 1 to 8 form a most-recently-used list, so the
        ' array needs at least nine elements. j moves to position 1 and the entries before its old
        ' place shift back by one.
        Dim i As Integer, k As Integer

        ' Zero stands for no slot and is never stored.
        If j = 0 Then Exit Sub

        iCTN(0) = j
        ' When j is already at position 1, i stays 0 and the shift below does nothing. Otherwise i
        ' becomes the highest position holding j, or 8 when j is absent, so the entry at position
        ' 8 drops off.
        If iCTN(0) <> iCTN(1) Then
            i = 8
            For k = 8 To 1 Step -1
                If iCTN(0) = iCTN(k) Then
                    i = k
                    Exit For
                End If
            Next k
        End If

        ' Example: positions 1 to 4 hold 5, 3, 7, 0 and j = 7, so i = 3. The loop copies 3 to
        ' position 3, 5 to position 2 and 7 to position 1, giving 7, 5, 3, 0.
        For k = i To 1 Step -1
            iCTN(k) = iCTN(k - 1)
        Next k

    End Sub
#End Region

#Region "色設定"
    ''' <summary>
    ''' 学級のカラー設定
    ''' </summary>
    Friend Sub subColCset()
        ' There are two passes. The first gives a class the glngNENColor entry whose gstrNEN name,
        ' checking entries 1 to 19, equals its trimmed strZoku1. The second colours every class
        ' still at 0 from glngColorTBL.
        Dim i As Integer, j As Integer, k As Integer
        Dim strOld As String

        ' Every class is reset to 0 first, so a class whose attribute no longer matches does not
        ' keep an old colour; a grade colour of 0 also falls through to the second pass.
        For i = 1 To gintClass
            Class_Renamed(i).lngColor = 0
            If Trim(Class_Renamed(i).strZoku1) <> "" Then
                For j = 1 To 19
                    If Trim(Class_Renamed(i).strZoku1) = gstrNEN(j) Then
                        Class_Renamed(i).lngColor = glngNENColor(j)
                        Exit For
                    End If
                Next j
            End If
        Next i

        '-------- 
        strOld = ""
        k = 0
        ' Uncoloured classes in a row with the same first name character share one table colour,
        ' and k advances on each change, wrapping from 33 back to 1. Example: uncoloured names 1A,
        ' 1B, 2A get entries 1, 1 and 2. Only uncoloured classes update strOld.
        For i = 1 To gintClass
            If Class_Renamed(i).lngColor = 0 Then

                If Left(Class_Renamed(i).strName, 1) <> strOld Then
                    strOld = Left(Class_Renamed(i).strName, 1)
                    k = k + 1
                    If k > 32 Then k = 1
                End If

                Class_Renamed(i).lngColor = glngColorTBL(k)
            End If
        Next i

    End Sub

    ''' <summary>
    ''' 教室のカラー設定
    ''' </summary>
    Friend Sub subColRset()
        ' Uses the same two passes as subColCset, applied to Room with its own strZoku1 and names.
        Dim i As Integer, j As Integer, k As Integer
        Dim strOld As String

        For i = 1 To gintRoom
            Room(i).lngColor = 0
            If Trim(Room(i).strZoku1) <> "" Then
                For j = 1 To 19
                    If Trim(Room(i).strZoku1) = gstrNEN(j) Then
                        Room(i).lngColor = glngNENColor(j)
                        Exit For
                    End If
                Next j
            End If
        Next i

        '-------- 
        strOld = ""
        k = 0
        For i = 1 To gintRoom
            If Room(i).lngColor = 0 Then

                If Left(Room(i).strName, 1) <> strOld Then
                    strOld = Left(Room(i).strName, 1)
                    k = k + 1
                    If k > 32 Then k = 1
                End If

                Room(i).lngColor = glngColorTBL(k)
            End If
        Next i

    End Sub

    ''' <summary>
    ''' 時間割マスタのカラー設定
    ''' </summary>
    Friend Sub subColLset()
        ' Lessons are grouped by trimmed strZoku2. gstrColor records the key assigned to each
        ' glngColorTBL index so that equal keys share a colour, and it is cleared first because
        ' subColTset uses the same array.
        Dim i As Integer, j As Integer
        Dim k As Integer = 0
        Dim strOld As String

        For j = 0 To 32
            gstrColor(j) = ""
        Next j

        For i = 1 To gintLesson
            Lesson(i).lngColor = 0

            If Trim(Lesson(i).strZoku2) <> "" Then
                ' Only indexes up to the highest one in use are searched; index 0 holds an empty
                ' string and cannot equal a non-blank key.
                For j = 0 To k
                    If Trim(Lesson(i).strZoku2) = gstrColor(j) Then
                        Lesson(i).lngColor = glngColorTBL(j)
                        Exit For
                    End If
                Next j

                ' A new key takes the next index. Once k reaches 32, each further new key
                ' overwrites gstrColor(32) and shares entry 32. Example: keys A, B, A get entries
                ' 1, 2, 1.
                If Lesson(i).lngColor = 0 Then
                    If k < 32 Then k = k + 1
                    gstrColor(k) = Trim(Lesson(i).strZoku2)
                    Lesson(i).lngColor = glngColorTBL(k)
                End If
            End If
        Next i

        strOld = ""
        ' Lessons without a key continue numbering after the last key index, grouped by first name
        ' character and wrapping from 33 to 1, so after two keys the first run gets entry 3.
        j = k
        For i = 1 To gintLesson
            If Lesson(i).lngColor = 0 Then
                If Left(Lesson(i).strName, 1) <> strOld Then
                    strOld = Left(Lesson(i).strName, 1)
                    j = j + 1
                    If j > 32 Then j = 1
                End If
                Lesson(i).lngColor = glngColorTBL(j)
            End If
        Next i

    End Sub

    ''' <summary>
    ''' 担任マスタのカラー設定
    ''' </summary>
    Friend Sub subColTset()
        ' Uses the same scheme as subColLset for Teach, grouping by strZoku2. It clears and reuses
        ' gstrColor, so the key table from the lesson pass is lost.
        Dim i As Integer, j As Integer
        Dim k As Integer = 0
        Dim strOld As String

        For j = 0 To 32
            gstrColor(j) = ""
        Next j

        For i = 1 To gintTeach
            Teach(i).lngColor = 0
            If Trim(Teach(i).strZoku2) <> "" Then
                For j = 0 To k
                    If Trim(Teach(i).strZoku2) = gstrColor(j) Then
                        Teach(i).lngColor = glngColorTBL(j)
                        Exit For
                    End If
                Next j

                If Teach(i).lngColor = 0 Then
                    If k < 32 Then k = k + 1
                    gstrColor(k) = Trim(Teach(i).strZoku2)
                    Teach(i).lngColor = glngColorTBL(k)
                End If
            End If
        Next i

        strOld = ""
        j = k
        For i = 1 To gintTeach
            If Teach(i).lngColor = 0 Then
                If Left(Teach(i).strName, 1) <> strOld Then
                    strOld = Left(Teach(i).strName, 1)
                    j = j + 1
                    If j > 32 Then j = 1
                End If
                Teach(i).lngColor = glngColorTBL(j)
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Runs the class passes and then the room passes of subColCset and subColRset. Each part
    ''' restarts its first-character counter at 0, so classes and rooms are numbered independently.
    ''' </summary>
    Friend Sub subColCRset()
        Dim i As Integer, j As Integer, k As Integer
        Dim strOld As String

        For i = 1 To gintClass
            Class_Renamed(i).lngColor = 0
            If Trim(Class_Renamed(i).strZoku1) <> "" Then
                For j = 1 To 19
                    If Trim(Class_Renamed(i).strZoku1) = gstrNEN(j) Then
                        Class_Renamed(i).lngColor = glngNENColor(j)
                        Exit For
                    End If
                Next j
            End If
        Next i

        '-------- 
        strOld = ""
        k = 0
        For i = 1 To gintClass
            If Class_Renamed(i).lngColor = 0 Then

                If Left(Class_Renamed(i).strName, 1) <> strOld Then
                    strOld = Left(Class_Renamed(i).strName, 1)
                    k = k + 1
                    If k > 32 Then k = 1
                End If

                Class_Renamed(i).lngColor = glngColorTBL(k)
            End If
        Next i

        ' The room passes match Room strZoku1 against the same gstrNEN names as the class passes.
        For i = 1 To gintRoom
            Room(i).lngColor = 0
            If Trim(Room(i).strZoku1) <> "" Then
                For j = 1 To 19
                    If Trim(Room(i).strZoku1) = gstrNEN(j) Then
                        Room(i).lngColor = glngNENColor(j)
                        Exit For
                    End If
                Next j
            End If
        Next i

        '-------- 
        strOld = ""
        k = 0
        For i = 1 To gintRoom
            If Room(i).lngColor = 0 Then

                If Left(Room(i).strName, 1) <> strOld Then
                    strOld = Left(Room(i).strName, 1)
                    k = k + 1
                    If k > 32 Then k = 1
                End If

                Room(i).lngColor = glngColorTBL(k)
            End If
        Next i

    End Sub

#End Region

    ''' <summary>
    ''' クラス情報を生成するサブルーチン
    ''' 学年数、クラス数、クラス名修飾語（先頭、後方）
    ''' 　　⇒　クラス情報にセット
    ''' </summary>
    ''' <param name="iNen">学年数</param>
    ''' <param name="iCls">その学年のクラス数、全学年同じ</param>
    ''' <param name="strH">1.必須、２ないかも、、studio0  クラス名省略のため、リストの名前でなく順番番号を残すためのもの</param>
    ''' <param name="istrN">クラス名 修飾語（先頭）　学年 1.あり、0ゼロのみ、2.なし</param>
    ''' <param name="istrC">クラス名 修飾語（後方）　クラス 1.ありアラビア数字、2.ありローマ数字、3.なし</param>
    ''' <param name="Narrowornot">半角にする時　True</param>
    ''' <param name="replaceRoom">クラス定義と教室定義の定義を一緒にする時　True</param>
    Public Sub subMakeClassRoom(ByVal iNen As Integer, ByVal iCls As Integer, ByVal strH As String,
                                ByVal istrN As Integer, ByVal istrC As Integer, ByVal Narrowornot As Boolean,
                                Optional ByVal replaceRoom As Boolean = True)

        ' With On Error Resume Next, any failing statement, such as an index beyond gstrNumNM or
        ' gstrNEN, is skipped and the loops go on, leaving that field with whatever it held.
        On Error Resume Next

        Dim i As Integer, j As Integer
        Dim ss As String, tt As String

        ' With no classes yet, InClass2020 is rebuilt and the names of entry 0 are cleared; entry
        ' 0 is never one of the generated classes.
        If gintClass = 0 Then
            ReDim InClass2020(1)
            InitTbINand2(InClass2020)
            Class_Renamed(0).strName = ""
            Class_Renamed(0).strName1 = ""
            Class_Renamed(0).strName2 = ""
        End If

        ' The room arrays are prepared only when rooms are generated alongside the classes.
        If replaceRoom Then
            If gintRoom = 0 Then
                ReDim Room(1)
                InitTbClass(Room)
                ReDim InRoom2020(1)
                InitTbINand2(InRoom2020)
                Room(0).strName = ""
                Room(0).strName1 = ""
                Room(0).strName2 = ""
            End If
        End If

        ' Class_Renamed is sized to the current count before the new classes are appended one at a
        ' time below.
        ReDim Preserve Class_Renamed(gintClass)
        InitTbClass(Class_Renamed)

        For i = 1 To iNen
            '■クラス名修飾語（先頭）
            ss = ""
            ' istrN picks the grade prefix: 1 gives gstrNumNM(i), 2 gives gstrNumGN(i), 3 gives
            ' both in that order, and any other value gives none.
            If istrN = 1 Or istrN = 3 Then
                ss = ss & gstrNumNM(i)
            End If
            If istrN = 2 Or istrN = 3 Then
                ss = ss & gstrNumGN(i)
            End If

            For j = 1 To iCls
                '■クラス名修飾語　（後方）
                tt = ""
                ' istrC is read as bits, where 1 adds gstrNumNM(j), 2 adds gstrNumGN(j) and 4 adds
                ' gstrNumAB(j), in that order. Example: 5 gives NM then AB, while 0 or values
                ' above 7 add nothing.
                If istrC = 1 Or istrC = 3 Or istrC = 5 Or istrC = 7 Then
                    tt = tt & gstrNumNM(j)
                End If
                If istrC = 2 Or istrC = 3 Or istrC = 6 Or istrC = 7 Then
                    tt = tt & gstrNumGN(j)
                End If
                If istrC = 4 Or istrC = 5 Or istrC = 6 Or istrC = 7 Then
                    tt = tt & gstrNumAB(j)
                End If

                ' Each class grows Class_Renamed and InClass2020 to the same new count, so the two
                ' arrays stay index-aligned.
                gintClass = gintClass + 1
                ReDim Preserve Class_Renamed(gintClass)
                Class_Renamed(gintClass).Initialize()
                ReDim Preserve InClass2020(gintClass)
                InClass2020(gintClass).Initialize()

                Class_Renamed(gintClass).intNum = gintClass
                ' strH sits between the prefix and the suffix. strName1 is always the narrow form,
                ' and strName2 leaves out strH. StrConv with locale 1041 turns full-width
                ' characters into half-width ones.
                Class_Renamed(gintClass).strName = ss & strH & tt
                If Narrowornot Then
                    Class_Renamed(gintClass).strName = StrConv(ss & strH & tt, VbStrConv.Narrow, 1041)
                End If
                Class_Renamed(gintClass).strName1 = StrConv(Class_Renamed(gintClass).strName, VbStrConv.Narrow, 1041)
                Class_Renamed(gintClass).strName2 = StrConv(ss & tt, VbStrConv.Narrow, 1041)
                ' intRoom takes the class's own number, while the paired room gets gintRoom, so
                ' the two line up only when gintClass and gintRoom were equal on entry.
                Class_Renamed(gintClass).intRoom = gintClass
                Class_Renamed(gintClass).intLEN = 1
                ' Grades beyond GintNEN_MAX all get gstrNEN(16), and this strZoku1 is what
                ' subColCset and subColCRset match to pick the grade colour.
                If i <= GintNEN_MAX Then
                    Class_Renamed(gintClass).strZoku1 = gstrNEN(i)
                Else
                    Class_Renamed(gintClass).strZoku1 = gstrNEN(16)
                End If
                Class_Renamed(gintClass).strZoku2 = ""
                Class_Renamed(gintClass).strZoku3 = ""
                Class_Renamed(gintClass).intSchool = GintGakkoFLG
                ' Clone gives each class its own iNM array, so editing one class's array does not
                ' change gintKihon or other classes.
                Class_Renamed(gintClass).iOPT.iNM = gintKihon.iNM.Clone

                '■教室
                If replaceRoom Then
                    ' The room mirrors the class just created, with the same names, grade
                    ' attribute and defaults, and its intRoom points to itself.
                    gintRoom = gintRoom + 1
                    ReDim Preserve Room(gintRoom)
                    Room(gintRoom).Initialize()
                    ReDim Preserve InRoom2020(gintRoom)
                    InRoom2020(gintRoom).Initialize()


                    Room(gintRoom).intNum = gintRoom
                    Room(gintRoom).strName = ss & strH & tt
                    If Narrowornot Then
                        Room(gintRoom).strName = StrConv(ss & strH & tt, VbStrConv.Narrow, 1041)
                    End If
                    Room(gintRoom).strName1 = StrConv(Room(gintRoom).strName, VbStrConv.Narrow, 1041)
                    Room(gintRoom).strName2 = StrConv(ss & tt, VbStrConv.Narrow, 1041)
                    Room(gintRoom).intRoom = gintRoom
                    Room(gintRoom).intLEN = 1
                    If i <= GintNEN_MAX Then
                        Room(gintRoom).strZoku1 = gstrNEN(i)
                    Else
                        Room(gintRoom).strZoku1 = gstrNEN(16)
                    End If
                    Room(gintRoom).strZoku2 = ""
                    Room(gintRoom).strZoku3 = ""
                    Room(gintRoom).intSchool = GintGakkoFLG
                    Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone

                End If

            Next j

        Next i

        On Error GoTo 0

    End Sub


End Module
