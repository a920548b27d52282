' Builds class and classroom rows for a batch of school years, and sweeps the JUGYO and Sentaku
' lesson tables to number, check, recount or clear their slots. subMakeClassRoomTK appends rows to
' the module-level Class_Renamed, Room, InClass2020 and InRoom2020 arrays, advancing gintClass and
' gintRoom as it goes. sLessonSQSet writes a running intSQ per lesson index across both lesson
' tables. sJSoutALL logs rows with a blank class, room, lesson or teacher to fmLOG, passes slots
' above an intHOPT threshold to sJSetKakutei or sJSetKakutei2, and recomputes gintKOMA and
' gintNOKORI. sJSoutAllZ instead wipes every slot and zeroes those counts.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32

Partial Module MainAndSub

    ''' <summary>
    ''' Appends 3 * iCls classes for school 2 and then 3 * iCls for school 3, each named prefix
    ''' &amp; strH &amp; suffix. When replaceRoom is True, a room with the same name is appended
    ''' beside each class, so if both counters start equal, class n gets room n. Example: gintClass
    ''' = 4 and iCls = 2 give classes 5 to 16.
    ''' </summary>
    Public Sub subMakeClassRoomTK(iNen As Integer, iCls As Integer,
        strH As String, istrN As Integer, istrC As Integer, ByVal Narrowornot As Boolean, Optional ByVal replaceRoom As Boolean = True)
        Dim j, I As Integer
        Dim m, o As String

        ' A failing statement, such as an out-of-range lookup in gstrNumNM, gstrNumGN, gstrNumAB
        ' or gstrNEN, is skipped and the loops carry on, so a bad index drops that piece from the
        ' name instead of stopping the build.
        On Error Resume Next '途中でエラーがあっても進む

        '作り直す場合は変数を初期化する
        If gintClass = 0 Then
            ' With no classes yet, InClass2020 restarts at two elements before the loops grow it
            ' one index at a time.
            ReDim InClass2020(1)
            InitTbINand2(InClass2020)
        End If

        ' Rooms are reset only when this call may create rooms and none exist; with replaceRoom
        ' False, Room and InRoom2020 are left exactly as they are.
        If replaceRoom = True AndAlso gintRoom = 0 Then
            ReDim Room(1)
            InitTbClass(Room)

            ReDim InRoom2020(1)
            InitTbINand2(InRoom2020)
        End If

        '作り直さない
        ReDim Preserve Class_Renamed(gintClass)
        ' Existing classes are kept, and new ones are numbered on from the current gintClass.
        ' InClass2020 above is rebuilt from scratch only when no classes exist yet.
        InitTbClass(Class_Renamed)

        ' Example: istrN = 1, strH = "A", istrC = 1 and iCls = 2 give, for each I, "M" &
        ' gstrNumNM(I) & "A" & gstrNumNM(1), and then the same ending in gstrNumNM(2).
        For I = 1 To 3
            m = ""
            ' The first-pass prefix depends on istrN. A value of 1 gives "M" plus gstrNumNM(I),
            ' and 2 gives "M" plus gstrNumGN(I). A value of 3 gives gstrNumNM(I) with no "M", and
            ' any other value leaves m empty.
            If istrN = 1 Then m = "M" & gstrNumNM(I)
            If istrN = 2 Then m = "M" & gstrNumGN(I)
            If istrN = 3 Then m = gstrNumNM(I)

            For j = 1 To iCls
                o = ""
                ' istrC works as a bit set from 1 to 7: bit 1 adds gstrNumNM(j), bit 2 adds
                ' gstrNumGN(j) and bit 4 adds gstrNumAB(j), always in that order. Example: istrC =
                ' 5 gives gstrNumNM(j) & gstrNumAB(j), while 0 or anything above 7 gives an empty
                ' suffix.
                If istrC = 1 Or istrC = 3 Or istrC = 5 Or istrC = 7 Then
                    o = o & gstrNumNM(j)
                End If
                If istrC = 2 Or istrC = 3 Or istrC = 6 Or istrC = 7 Then
                    o = o & gstrNumGN(j)
                End If
                If istrC = 4 Or istrC = 5 Or istrC = 6 Or istrC = 7 Then
                    o = o & gstrNumAB(j)
                End If

                'クラスの設定
                gintClass = gintClass + 1

                ' ReDim Preserve grows each array by one and keeps the earlier rows; the new last
                ' element is initialized before its fields are filled.
                ReDim Preserve InClass2020(gintClass)
                InClass2020(gintClass).Initialize()

                ReDim Preserve InClass2020(gintClass)
                InClass2020(gintClass).Initialize()

                ReDim Preserve Class_Renamed(gintClass)
                Class_Renamed(gintClass).Initialize()

                Class_Renamed(gintClass).intNum = gintClass
                Class_Renamed(gintClass).strName = m & strH & o
                ' strName keeps the raw text unless Narrowornot is True, which converts it to
                ' narrow characters under locale 1041. strName1 is always the narrow form, and
                ' strName2 is the narrow prefix plus suffix without strH.
                If Narrowornot = True Then Class_Renamed(gintClass).strName = StrConv(m & strH & o, vbNarrow, 1041)
                Class_Renamed(gintClass).strName1 = StrConv(Class_Renamed(gintClass).strName, vbNarrow, 1041)
                Class_Renamed(gintClass).strName2 = StrConv(m & o, vbNarrow, 1041)
                ' A class's intRoom is its own class number and so points at the room with that
                ' number; the two line up only while gintRoom has advanced in step with gintClass.
                Class_Renamed(gintClass).intRoom = gintClass
                Class_Renamed(gintClass).intLEN = 1 '組み合わせ
                ' For I = 1 to 3, the first pass takes its group from gstrNEN(7) to gstrNEN(9).
                Class_Renamed(gintClass).strZoku1 = gstrNEN(6 + I) '所属グループを設定する
                Class_Renamed(gintClass).strZoku2 = ""
                Class_Renamed(gintClass).strZoku3 = ""
                Class_Renamed(gintClass).intSchool = 2 '中学校

                Class_Renamed(gintClass).iOPT.iNM = gintKihon.iNM.Clone

                If replaceRoom = True Then
                    '教室の設定
                    gintRoom = gintRoom + 1

                    ' Room and InRoom2020 grow by one in step with gintRoom and keep the earlier
                    ' rooms. The room then mirrors the class just built: same name rules, group
                    ' and school, with intRoom set to its own room number.
                    ReDim Preserve Room(gintRoom)
                    Room(gintRoom).Initialize()
                    ReDim Preserve InRoom2020(gintRoom)
                    InRoom2020(gintRoom).Initialize()
                    ReDim Preserve InRoom2020(gintRoom)
                    InRoom2020(gintRoom).Initialize()

                    Room(gintRoom).intNum = gintRoom
                    Room(gintRoom).strName = m & strH & o
                    If Narrowornot = True Then Room(gintRoom).strName = StrConv(m & strH & o, vbNarrow, 1041)
                    Room(gintRoom).strName1 = StrConv(Room(gintRoom).strName, vbNarrow, 1041)
                    Room(gintRoom).strName2 = StrConv(m & o, vbNarrow, 1041)
                    Room(gintRoom).intRoom = gintRoom
                    Room(gintRoom).intLEN = 1 '組み合わせ
                    Room(gintRoom).strZoku1 = gstrNEN(6 + I) '所属グループを設定する
                    Room(gintRoom).strZoku2 = ""
                    Room(gintRoom).strZoku3 = ""
                    Room(gintRoom).intSchool = 2 '中学校

                    Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone
                End If

            Next j
        Next I

        ' In the school 3 pass the prefix never gets "M": istrN 1 uses gstrNumNM(I), 2 or 3 use
        ' gstrNumGN(I), and other values leave it empty. The suffix follows the same bit rule as
        ' the first pass.
        For I = 1 To 3
            m = ""
            If istrN = 1 Then m = gstrNumNM(I)
            If istrN = 2 Or istrN = 3 Then m = gstrNumGN(I)

            For j = 1 To iCls
                o = ""
                If istrC = 1 Or istrC = 3 Or istrC = 5 Or istrC = 7 Then
                    o = o & gstrNumNM(j)
                End If
                If istrC = 2 Or istrC = 3 Or istrC = 6 Or istrC = 7 Then
                    o = o & gstrNumGN(j)
                End If
                If istrC = 4 Or istrC = 5 Or istrC = 6 Or istrC = 7 Then
                    o = o & gstrNumAB(j)
                End If

                'クラスの設定
                gintClass = gintClass + 1

                ReDim Preserve InClass2020(gintClass)
                InClass2020(gintClass).Initialize()

                ReDim Preserve InClass2020(gintClass)
                InClass2020(gintClass).Initialize()

                ReDim Preserve Class_Renamed(gintClass)
                Class_Renamed(gintClass).Initialize()

                Class_Renamed(gintClass).intNum = gintClass
                Class_Renamed(gintClass).strName = m & strH & o
                If Narrowornot = True Then Class_Renamed(gintClass).strName = StrConv(m & strH & o, vbNarrow, 1041)
                Class_Renamed(gintClass).strName1 = StrConv(Class_Renamed(gintClass).strName, vbNarrow, 1041)
                Class_Renamed(gintClass).strName2 = StrConv(m & o, vbNarrow, 1041)
                Class_Renamed(gintClass).intRoom = gintClass
                Class_Renamed(gintClass).intLEN = 1 '組み合わせ
                ' For I = 1 to 3, the second pass takes its group from gstrNEN(10) to gstrNEN(12).
                Class_Renamed(gintClass).strZoku1 = gstrNEN(9 + I) '所属グループを設定する
                Class_Renamed(gintClass).strZoku2 = ""
                Class_Renamed(gintClass).strZoku3 = ""
                Class_Renamed(gintClass).intSchool = 3 '高校

                Class_Renamed(gintClass).iOPT.iNM = gintKihon.iNM.Clone

                If replaceRoom = True Then
                    '教室の設定
                    gintRoom = gintRoom + 1

                    ReDim Preserve Room(gintRoom)
                    Room(gintRoom).Initialize()
                    ReDim Preserve InRoom2020(gintRoom)
                    InRoom2020(gintRoom).Initialize()
                    ReDim Preserve InRoom2020(gintRoom)
                    InRoom2020(gintRoom).Initialize()

                    Room(gintRoom).intNum = gintRoom
                    Room(gintRoom).strName = m & strH & o
                    If Narrowornot = True Then Room(gintRoom).strName = StrConv(m & strH & o, vbNarrow, 1041)
                    Room(gintRoom).strName1 = StrConv(Room(gintRoom).strName, vbNarrow, 1041)
                    Room(gintRoom).strName2 = StrConv(m & o, vbNarrow, 1041)
                    Room(gintRoom).intRoom = gintRoom
                    Room(gintRoom).intLEN = 1 '組み合わせ
                    Room(gintRoom).strZoku1 = gstrNEN(9 + I) '所属グループを設定する
                    Room(gintRoom).strZoku2 = ""
                    Room(gintRoom).strZoku3 = ""
                    Room(gintRoom).intSchool = 3 '高校

                    Room(gintRoom).iOPT.iNM = gintKihon.iNM.Clone
                End If
            Next j
        Next I

        On Error GoTo 0

    End Sub

    ''' <summary>
    ''' Selects the whole text only when the box is not empty; focus is given in every case.
    ''' </summary>
    Public Sub Text_Sel(ByRef TextA As REMOVEcrlfTextBox)

        If TextA.Text <> "" Then
            TextA.SelectionStart = 0
            TextA.SelectionLength = Len(TextA.Text)
        End If

        TextA.Focus()
    End Sub

    ''' <summary>
    ''' For each lesson index j from 1 to gintLesson, numbers each matching JUGYO row's CRLT(0) and
    ''' then each matching Sentaku member as 1, 2, 3 and so on in intSQ, restarting at 1 for the
    ''' next lesson. Example: lesson 2 in JUGYO(3), JUGYO(5) and Sentaku(1).CRLT(2) gives intSQ 1, 2
    ''' and 3. Rows whose intL is 0 or above gintLesson keep their old intSQ.
    ''' </summary>
    Public Sub sLessonSQSet()
        Dim s, i, j, k As Integer

        If gintLesson > 0 Then
            For j = 1 To gintLesson
                k = 0
                ' Both tables are scanned from index 0 here, while the checks below start at 1.
                For i = 0 To gintJyugyo
                    If JUGYO(i).CRLT(0).intL = j Then
                        k = k + 1
                        JUGYO(i).CRLT(0).intSQ = k
                    End If
                Next i
                For s = 0 To gintSJyugyo
                    For i = 1 To Sentaku(s).intCRLTMAX
                        If Sentaku(s).CRLT(i).intL = j Then
                            k = k + 1
                            Sentaku(s).CRLT(i).intSQ = k
                        End If
                    Next
                Next s
            Next j
        End If

    End Sub

    ''' <summary>
    ''' Checks every JUGYO row and Sentaku group, appends one line per problem to fmLOG's Text1 and
    ''' rebuilds the counters. errJUGYO and errSJUGYO count blank rows or members. gintKOMA counts
    ''' slots above the intHOPT threshold plus the counted others, and gintNOKORI counts only those
    ''' others.
    ''' </summary>
    Public Sub sJSoutALL()
        Dim bol, s, i, j, k, bsf As Integer
        Dim intW, intF As Integer
        Dim strW, strW2 As String

        errJUGYO = 0
        errSJUGYO = 0
        gintKOMA = 0 'コマ数カウンター
        gintNOKORI = 0 'コマ数カウンター

        If gintJyugyo > 0 Then
            For i = 1 To gintJyugyo
                ' And binds tighter than Or, so this reads: class blank, or room blank while
                ' gSPFlg2 = 0, or lesson blank, or teacher blank while gSPFlg = 0. A blank room or
                ' teacher is accepted when its flag is nonzero.
                If JUGYO(i).CRLT(0).intC = 0 Or JUGYO(i).CRLT(0).intR = 0 And gSPFlg2 = 0 Or JUGYO(i).CRLT(0).intL = 0 Or JUGYO(i).CRLT(0).intT = 0 And gSPFlg = 0 Then
                    errJUGYO = errJUGYO + 1
                    ' The message lists the blank fields first, joined by "、", with strW marking
                    ' that the first one is written. The set fields go into strW2 as name pairs
                    ' joined by "：". The room and teacher parts test only for zero, so once a row
                    ' fails for another reason, a blank room or teacher is listed even where its
                    ' flag would allow it.
                    strW2 = ""
                    strW = ""
                    If JUGYO(i).CRLT(0).intC = 0 Then
                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "クラス"
                        strW = "A"
                    Else
                        strW2 = "クラス=" & Trim(Class_Renamed(JUGYO(i).CRLT(0).intC).strName)
                    End If
                    If JUGYO(i).CRLT(0).intR = 0 Then
                        If strW = "" Then
                            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "教室"
                            strW = "A"
                        Else
                            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "、教室"
                        End If
                    Else
                        If strW2 = "" Then
                            strW2 = strW2 & "教室=" & Trim(Room(JUGYO(i).CRLT(0).intR).strName)
                        Else
                            strW2 = strW2 & "：教室=" & Trim(Room(JUGYO(i).CRLT(0).intR).strName)
                        End If
                    End If
                    If JUGYO(i).CRLT(0).intL = 0 Then
                        If strW = "" Then
                            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "科目"
                            strW = "A"
                        Else
                            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "、科目"
                        End If
                    Else
                        If strW2 = "" Then
                            strW2 = strW2 & "科目=" & Trim(Lesson(JUGYO(i).CRLT(0).intL).strName)
                        Else
                            strW2 = strW2 & "：科目=" & Trim(Lesson(JUGYO(i).CRLT(0).intL).strName)
                        End If
                    End If
                    If JUGYO(i).CRLT(0).intT = 0 Then
                        If strW = "" Then
                            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "先生"
                            strW = "A"
                        Else
                            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "、先生"
                        End If
                    Else
                        If strW2 = "" Then
                            strW2 = strW2 & "先生=" & Trim(Teach(JUGYO(i).CRLT(0).intT).strName)
                        Else
                            strW2 = strW2 & "：先生=" & Trim(Teach(JUGYO(i).CRLT(0).intT).strName)
                        End If
                    End If
                    fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "が未設定(空白)の授業があります（" & i & "行目： " & strW2 & "）" & vbCrLf

                    ' A failing row gets iOPT reset from gintKihon.iNM. When it has slots, each
                    ' slot's intDnum and intHnum are cleared and intHOPT is set to 10, below the
                    ' 19 threshold, so none of them reaches sJSetKakutei on a later run.
                    If JUGYO(i).numMAX = 0 Then
                        JUGYO(i).iOPT = gintKihon.iNM.Clone
                    Else
                        JUGYO(i).iOPT = gintKihon.iNM.Clone
                        For k = 1 To JUGYO(i).numMAX
                            JUGYO(i).intDnum(k) = 0
                            JUGYO(i).intHnum(k) = 0
                            JUGYO(i).intNKJH(k).intHOPT = 10
                        Next
                    End If

                Else

                    If JUGYO(i).numMAX = 0 Then
                    Else

                        ' intW holds the previous slot's intJnum, so among consecutive slots
                        ' sharing an intJnum only the first calls sJSetKakutei, though gintKOMA
                        ' counts each one. Example: intJnum 1, 1, 2 with intHOPT 20, 20, 5 calls
                        ' it for slot 1 only, adds 2 to gintKOMA and clears slot 3.
                        intW = 0
                        For s = 1 To JUGYO(i).numMAX
                            If JUGYO(i).intNKJH(s).intHOPT > 19 Then
                                If intW <> JUGYO(i).intNKJH(s).intJnum Then
                                    Call sJSetKakutei(i, s, 0, JUGYO(i).intDnum(s), JUGYO(i).intHnum(s))
                                End If
                                intW = JUGYO(i).intNKJH(s).intJnum
                                gintKOMA = gintKOMA + 1
                            Else
                                JUGYO(i).intDnum(s) = 0
                                JUGYO(i).intHnum(s) = 0
                                intW = JUGYO(i).intNKJH(s).intJnum
                                ' A slot below the threshold adds to gintKOMA and gintNOKORI only
                                ' when its intKnum equals its intJnum; other such slots are
                                ' cleared but not counted.
                                If JUGYO(i).intNKJH(s).intKnum = JUGYO(i).intNKJH(s).intJnum Then
                                    gintKOMA = gintKOMA + 1
                                    gintNOKORI = gintNOKORI + 1
                                End If
                            End If
                        Next s
                    End If
                    ' Reports a row whose slot count exceeds gintDay when gintONAJI > 0 and
                    ' intSpecialP is not 1. The exception is a lesson with int2PDay > 0,
                    ' AvailableDays set and numMAX below twice gintDay. Example: with gintDay = 5,
                    ' numMAX 7 passes under that exception but numMAX 10 is reported.
                    If JUGYO(i).numMAX > gintDay And gintONAJI > 0 And JUGYO(i).intSpecialP <> 1 Then
                        '1日に複数配置できれば不足にならない
                        If JUGYO(i).CRLT(0).intL > 0 AndAlso
                             Lesson(JUGYO(i).CRLT(0).intL).int2PDay > 0 AndAlso
                             JUGYO(i).AvailableDays IsNot Nothing AndAlso
                             JUGYO(i).numMAX < gintDay * 2 Then
                            '時数が多いが配置できている
                        Else
                        strW2 = "クラス=" + Trim(Class_Renamed(JUGYO(i).CRLT(0).intC).strName)
                        strW2 = strW2 + "：教室=" & Trim(Room(JUGYO(i).CRLT(0).intR).strName)
                        strW2 = strW2 + "：科目=" & Trim(Lesson(JUGYO(i).CRLT(0).intL).strName)
                        strW2 = strW2 + "：先生=" & Trim(Teach(JUGYO(i).CRLT(0).intT).strName)
                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業時数が多いため、配置できない授業があります。配置するためにはオプションを変更してください（" & i & "行目： " & strW2 & "）" & vbCrLf
                        End If
                    End If
                End If
            Next
        End If

        If gintSJyugyo > 0 Then

            ' Unlike a JUGYO row, a member here is blank if any of its four indices is zero, with
            ' no gSPFlg exceptions. errSJUGYO grows for each blank member, but intF lets only the
            ' group's first blank member write a log line.
            For j = 1 To gintSJyugyo
                intF = 0
                ' Groups with no members are skipped, so their slots are never counted.
                If Sentaku(j).intCRLTMAX > 0 Then
                    For i = 1 To Sentaku(j).intCRLTMAX
                        If Sentaku(j).CRLT(i).intC = 0 Or Sentaku(j).CRLT(i).intR = 0 Or Sentaku(j).CRLT(i).intL = 0 Or Sentaku(j).CRLT(i).intT = 0 Then
                            errSJUGYO = errSJUGYO + 1
                            If intF = 0 Then
                                '最初だけ表示する
                                strW2 = ""
                                strW = ""
                                If Sentaku(j).CRLT(i).intC = 0 Then
                                    fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "クラス"
                                    strW = "B"
                                Else
                                    strW2 = "クラス=" & Trim(Class_Renamed(Sentaku(j).CRLT(i).intC).strName)
                                End If
                                If Sentaku(j).CRLT(i).intR = 0 Then
                                    If strW = "" Then
                                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "教室"
                                        strW = "B"
                                    Else
                                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "、教室"
                                    End If
                                Else
                                    If strW2 = "" Then
                                        strW2 = strW2 & "教室=" & Trim(Room(Sentaku(j).CRLT(i).intR).strName)
                                    Else
                                        strW2 = strW2 & "：教室=" & Trim(Room(Sentaku(j).CRLT(i).intR).strName)
                                    End If
                                End If
                                If Sentaku(j).CRLT(i).intL = 0 Then
                                    If strW = "" Then
                                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "科目"
                                        strW = "B"
                                    Else
                                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "、科目"
                                    End If
                                Else
                                    If strW2 = "" Then
                                        strW2 = strW2 & "科目=" & Trim(Lesson(Sentaku(j).CRLT(i).intL).strName)
                                    Else
                                        strW2 = strW2 & "：科目=" & Trim(Lesson(Sentaku(j).CRLT(i).intL).strName)
                                    End If
                                End If
                                If Sentaku(j).CRLT(i).intT = 0 Then
                                    If strW = "" Then
                                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "先生"
                                        strW = "B"
                                    Else
                                        fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "、先生"
                                    End If
                                Else
                                    If strW2 = "" Then
                                        strW2 = strW2 & "先生=" & Trim(Teach(Sentaku(j).CRLT(i).intT).strName)
                                    Else
                                        strW2 = strW2 & "：先生=" & Trim(Teach(Sentaku(j).CRLT(i).intT).strName)
                                    End If
                                End If
                                fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "が未設定(空白)の選択合同展開ＴＴ授業があります（" & Trim(Sentaku(j).strName) & "： " & strW2 & "）" & vbCrLf
                            End If
                            intF = 1
                        End If
                    Next i

                    ' A group with any blank member is passed over, so its slots are neither
                    ' cleared nor counted, unlike a failing JUGYO row. Otherwise the same walk
                    ' runs as for JUGYO, with the threshold at intHOPT above 39 and sJSetKakutei2
                    ' in place of sJSetKakutei.
                    If intF = 0 Then
                        If Sentaku(j).numMAX = 0 Then
                        Else
                            intW = 0
                            For i = 1 To Sentaku(j).numMAX
                                If Sentaku(j).intNKJH(i).intHOPT > 39 Then
                                    If intW <> Sentaku(j).intNKJH(i).intJnum Then
                                        Call sJSetKakutei2(j, i, 0, Sentaku(j).intDnum(i), Sentaku(j).intHnum(i))
                                    End If
                                    intW = Sentaku(j).intNKJH(i).intJnum
                                    gintKOMA = gintKOMA + 1
                                Else
                                    Sentaku(j).intDnum(i) = 0
                                    Sentaku(j).intHnum(i) = 0
                                    intW = Sentaku(j).intNKJH(i).intJnum
                                    If Sentaku(j).intNKJH(i).intKnum = Sentaku(j).intNKJH(i).intJnum Then
                                        gintKOMA = gintKOMA + 1
                                        gintNOKORI = gintNOKORI + 1
                                    End If
                                End If
                            Next i
                        End If
                    End If
                End If
            Next j

        End If

    End Sub

    ''' <summary>
    ''' Clears the slots of every JUGYO row and of each Sentaku group that has members, setting
    ''' intDnum, intHnum and intHOPT to 0. numMAX becomes 0, so later loops over 1 to numMAX see no
    ''' slots even though the arrays keep their size. The error and slot counters are zeroed and not
    ''' recounted.
    ''' </summary>
    Public Sub sJSoutAllZ()
        Dim j, k, i, s As Integer
        Dim intW As Integer

        errJUGYO = 0
        errSJUGYO = 0
        gintKOMA = 0 'コマ数カウンター
        gintNOKORI = 0 'コマ数カウンター

        If gintJyugyo > 0 Then
            For i = 1 To gintJyugyo
                ' A row with no slots is left as it is; for the others, numMAX is zeroed only
                ' after the loop has cleared every slot.
                If JUGYO(i).numMAX = 0 Then
                Else

                    intW = 0
                    For s = 1 To JUGYO(i).numMAX

                        JUGYO(i).intDnum(s) = 0
                        JUGYO(i).intHnum(s) = 0
                        ' intHOPT goes to 0 here, whereas sJSoutALL uses 10 for failing rows; both
                        ' values are below its thresholds.
                        JUGYO(i).intNKJH(s).intHOPT = 0

                    Next s

                    '総時数
                    JUGYO(i).numMAX = 0
                End If
            Next
        End If

        If gintSJyugyo > 0 Then

            For j = 1 To gintSJyugyo
                intW = 0
                ' A group's slot values are cleared only when it has members, but its numMAX is
                ' zeroed either way.
                If Sentaku(j).intCRLTMAX > 0 Then
                    intW = 0
                    For i = 1 To Sentaku(j).numMAX
                        Sentaku(j).intDnum(i) = 0
                        Sentaku(j).intHnum(i) = 0
                        Sentaku(j).intNKJH(i).intHOPT = 0
                    Next i
                End If
                Sentaku(j).numMAX = 0
            Next j

        End If
    End Sub

End Module
