' Splits aggregated lesson records in the global JUGYO table, moves a homeroom teacher between
' classes, compares grouped records and formats option captions for classes, rooms and teachers.
' fJSplit and fJSplit2 append a new lesson at gintJyugyo, move selected slots into it, compact the
' source record and point the caller's ByRef index at the new lesson. AddJyuGyoRange grows JUGYO
' and writes clones at a given index, while sSJTanninCHG walks both JUGYO and every Sentaku group.
' funSComp orders two records by their sorted member values. The fstr functions return display
' text, or an empty string for an out-of-range index.
Partial Module MainAndSub


    ''' <summary>
    ''' Moves every slot of lesson JJ whose group number intJnum equals Jn into a new lesson.
    ''' Returns 1 with nothing changed when all slots match, since nothing would remain. Otherwise
    ''' returns 0 with JJ pointing at the new lesson and Jn reset to 1.
    ''' </summary>
    Public Function fJSplit(ByRef JJ As Integer, ByRef Jn As Integer) As Integer
        Dim i As Integer
        Dim k As Integer
        Dim JJJ As Integer

        '---同一科目集約を二分割する
        k = 0   '２分割時の分割数
        JJJ = JUGYO(JJ).numMAX
        For i = 1 To JJJ
            If Jn = JUGYO(JJ).intNKJH(i).intJnum Then k = k + 1
        Next
        If k = JUGYO(JJ).numMAX Then Return 1

        '---新しい授業に代入
        gintJyugyo = gintJyugyo + 1
        ' Keeps one spare initialized record past the last lesson, so the array always ends with a
        ' ready slot at gintJyugyo + 1.
        ReDim Preserve JUGYO(gintJyugyo + 1)
        JUGYO(gintJyugyo + 1).Initialize()
        ' The new lesson starts as a full copy of the source so its non-slot fields carry over;
        ' only the slot arrays are rebuilt below.
        JUGYO(gintJyugyo) = tJYUGYOClones(JUGYO(JJ))

        '---新しい授業の場合のItteとSItte
        Call ItteModosi.sItteJ(gintJyugyo)

        '---新しい授業を構成しない場合は0を代入する（復帰対策）
        JUGYO(gintJyugyo).numMAX = 0
        ' Each slot of the copy is cleared, then matching slots are appended in order with group 1
        ' and intKnum equal to their new position, e.g. matches at slots 3 and 4 become slots 1
        ' and 2 with intKnum 1 and 2.
        For i = 1 To JUGYO(JJ).numMAX
            JUGYO(gintJyugyo).intDnum(i) = 0
            JUGYO(gintJyugyo).intHnum(i) = 0
            JUGYO(gintJyugyo).intNKJH(i).intJnum = 0
            JUGYO(gintJyugyo).intNKJH(i).intKnum = 0
            JUGYO(gintJyugyo).intNKJH(i).intHOPT = 0
            If Jn = JUGYO(JJ).intNKJH(i).intJnum Then
                JUGYO(gintJyugyo).numMAX = JUGYO(gintJyugyo).numMAX + 1
                JUGYO(gintJyugyo).intDnum(JUGYO(gintJyugyo).numMAX) = JUGYO(JJ).intDnum(i)
                JUGYO(gintJyugyo).intHnum(JUGYO(gintJyugyo).numMAX) = JUGYO(JJ).intHnum(i)
                JUGYO(gintJyugyo).intNKJH(JUGYO(gintJyugyo).numMAX).intHOPT = JUGYO(JJ).intNKJH(i).intHOPT
                JUGYO(gintJyugyo).intNKJH(JUGYO(gintJyugyo).numMAX).intJnum = 1
                JUGYO(gintJyugyo).intNKJH(JUGYO(gintJyugyo).numMAX).intKnum = JUGYO(gintJyugyo).numMAX
            End If
            ' Slots at or after the matched group shift down by k and their group number drops by
            ' one. This closes the gap only when slots are ordered by intJnum, so the matches form
            ' one run. Example: groups 1,1,2,2,3 with Jn = 2 give k = 2, and the first three slots
            ' end as groups 1,1,2. The match test above still reads slot i unchanged, because slot
            ' i is only written in its own iteration.
            If Jn <= JUGYO(JJ).intNKJH(i).intJnum Then
                ' Sources past index 32 are not read; the slot is cleared instead.
                If i + k <= 32 Then
                    JUGYO(JJ).intDnum(i) = JUGYO(JJ).intDnum(i + k)
                    JUGYO(JJ).intHnum(i) = JUGYO(JJ).intHnum(i + k)
                    JUGYO(JJ).intNKJH(i).intHOPT = JUGYO(JJ).intNKJH(i + k).intHOPT
                    JUGYO(JJ).intNKJH(i).intJnum = JUGYO(JJ).intNKJH(i + k).intJnum - 1
                Else
                    JUGYO(JJ).intDnum(i) = 0
                    JUGYO(JJ).intHnum(i) = 0
                    JUGYO(JJ).intNKJH(i).intHOPT = 0
                    JUGYO(JJ).intNKJH(i).intJnum = 0
                    JUGYO(JJ).intNKJH(i).intKnum = 0
                End If
            End If
        Next

        JUGYO(JJ).numMAX = JUGYO(JJ).numMAX - k
        ' JJ and Jn are ByRef, so the caller continues with the new lesson and its single group;
        ' TeDDS.sKnum is reset to 1 alongside.
        JJ = gintJyugyo
        Jn = 1
        TeDDS.sKnum = 1
        Return 0

    End Function        '---sJSplit

    ''' <summary>
    ''' Like fJSplit, but selects by intKnum = KN, and then renumbers the remaining slots. The
    ''' selected slot becomes a one-slot lesson with intHOPT 10, and the source's groups and intHOPT
    ''' codes are rebuilt from day and hour adjacency. Returns 1 with no change when every slot
    ''' matches.
    ''' </summary>
    Public Function fJSplit2(ByRef JJ As Integer, ByRef KN As Integer) As Integer
        Dim i As Integer
        Dim k As Integer
        Dim nn As Integer
        Dim m As Integer
        Dim JJJ As Integer

        '---同一科目集約を二分割する
        k = 0   '２分割時の分割数
        JJJ = JUGYO(JJ).numMAX
        For i = 1 To JJJ
            If KN = JUGYO(JJ).intNKJH(i).intKnum Then k = k + 1
        Next
        If k = JUGYO(JJ).numMAX Then Return 1
        '---新しい授業に代入
        gintJyugyo = gintJyugyo + 1
        ReDim Preserve JUGYO(gintJyugyo + 1)
        JUGYO(gintJyugyo + 1).Initialize()
        JUGYO(gintJyugyo) = tJYUGYOClones(JUGYO(JJ))

        '---新しい授業の場合のItteとSItte
        Call ItteModosi.sItteJ(gintJyugyo)

        '---新しい授業を構成しない場合は0を代入する（復帰対策）
        JUGYO(gintJyugyo).numMAX = 0
        For i = 1 To JUGYO(JJ).numMAX
            JUGYO(gintJyugyo).intDnum(i) = 0
            JUGYO(gintJyugyo).intHnum(i) = 0
            JUGYO(gintJyugyo).intNKJH(i).intJnum = 0
            JUGYO(gintJyugyo).intNKJH(i).intKnum = 0
            JUGYO(gintJyugyo).intNKJH(i).intHOPT = 0
            If KN = JUGYO(JJ).intNKJH(i).intKnum Then
                ' numMAX is set to 1, not incremented, so the matched slot is always written into
                ' slot 1 of the new lesson.
                JUGYO(gintJyugyo).numMAX = 1
                JUGYO(gintJyugyo).intDnum(JUGYO(gintJyugyo).numMAX) = JUGYO(JJ).intDnum(i)
                JUGYO(gintJyugyo).intHnum(JUGYO(gintJyugyo).numMAX) = JUGYO(JJ).intHnum(i)
                JUGYO(gintJyugyo).intNKJH(JUGYO(gintJyugyo).numMAX).intHOPT = 10
                JUGYO(gintJyugyo).intNKJH(JUGYO(gintJyugyo).numMAX).intJnum = 1
                JUGYO(gintJyugyo).intNKJH(JUGYO(gintJyugyo).numMAX).intKnum = 1
            End If
            ' Same down-shift by k as in fJSplit, but intJnum is copied unchanged because the loop
            ' below recomputes it.
            If KN <= JUGYO(JJ).intNKJH(i).intKnum Then
                If i + k <= 32 Then
                    JUGYO(JJ).intDnum(i) = JUGYO(JJ).intDnum(i + k)
                    JUGYO(JJ).intHnum(i) = JUGYO(JJ).intHnum(i + k)
                    JUGYO(JJ).intNKJH(i).intHOPT = JUGYO(JJ).intNKJH(i + k).intHOPT
                    JUGYO(JJ).intNKJH(i).intJnum = JUGYO(JJ).intNKJH(i + k).intJnum
                Else
                    JUGYO(JJ).intDnum(i) = 0
                    JUGYO(JJ).intHnum(i) = 0
                    JUGYO(JJ).intNKJH(i).intHOPT = 0
                    JUGYO(JJ).intNKJH(i).intJnum = 0
                    JUGYO(JJ).intNKJH(i).intKnum = 0
                End If
            End If
        Next

        JUGYO(JJ).numMAX = JUGYO(JJ).numMAX - k
        nn = 10
        m = 10
        ' Slot 0 seeds the running group counter so slot 1 gets group 1.
        JUGYO(JJ).intNKJH(0).intJnum = 0
        ' Each slot first gets the next group number and its intHOPT collapsed to the base code 10
        ' or 20; anything outside 20 to 23 becomes 10. A slot on the same day as the previous one
        ' and exactly one hour later joins the previous group. The previous slot becomes a start
        ' (11/21), or a middle (12/22) if it was an end (13/23), and the current slot becomes an
        ' end. Example: three 10-series slots on one day at hours 3, 4, 5 all end in group 1 with
        ' codes 11, 12, 13.
        For i = 1 To JUGYO(JJ).numMAX
            JUGYO(JJ).intNKJH(i).intJnum = JUGYO(JJ).intNKJH(i - 1).intJnum + 1
            Select Case JUGYO(JJ).intNKJH(i).intHOPT
                Case 10 To 13
                    JUGYO(JJ).intNKJH(i).intHOPT = 10
                Case 20 To 23
                    JUGYO(JJ).intNKJH(i).intHOPT = 20
                Case Else
                    JUGYO(JJ).intNKJH(i).intHOPT = 10
            End Select
            If i > 1 Then
                If JUGYO(JJ).intDnum(i - 1) = JUGYO(JJ).intDnum(i) And _
                    JUGYO(JJ).intHnum(i - 1) = JUGYO(JJ).intHnum(i) - 1 Then
                    JUGYO(JJ).intNKJH(i).intJnum = JUGYO(JJ).intNKJH(i - 1).intJnum
                    ' The series is chosen by the current slot's base code; the previous slot is
                    ' marked in that series without checking its own.
                    If JUGYO(JJ).intNKJH(i).intHOPT > 19 Then
                        If JUGYO(JJ).intNKJH(i - 1).intHOPT = 23 Then
                            JUGYO(JJ).intNKJH(i - 1).intHOPT = 22
                        Else
                            JUGYO(JJ).intNKJH(i - 1).intHOPT = 21
                        End If
                        JUGYO(JJ).intNKJH(i).intHOPT = 23
                    Else
                        If JUGYO(JJ).intNKJH(i - 1).intHOPT = 13 Then
                            JUGYO(JJ).intNKJH(i - 1).intHOPT = 12
                        Else
                            JUGYO(JJ).intNKJH(i - 1).intHOPT = 11
                        End If
                        JUGYO(JJ).intNKJH(i).intHOPT = 13
                    End If
                End If
            End If
        Next


        JJ = gintJyugyo
        KN = 1
        TeDDS.sKnum = 1
        Return 0
    End Function        '---sSplit2

    ''' <summary>
    ''' Copies a clone of each pJyugyo record into JUGYO starting at popIndexj, overwriting what is
    ''' there. The lambda captures IndexLift, so its increment advances the target for the next
    ''' element.
    ''' </summary>
    Public Sub AddJyuGyoRange(pJyugyo As TblAllJYUGYO(), popIndexj As Integer)
        '授業情報を複数追加する

        '2次元配列の転置代入などは行わず、配列追加のみ
        '（下位の2次元配列に要素が存在しない場合、代入先で下位配列が未定義となるため)


        '代入先のインデックス
        Dim IndexLift As Integer = popIndexj

        ' Growth happens only when the last target index falls outside the array. Example: with
        ' Length 10, index 8 and 4 records need slot 11, so the array becomes 13 long. Index 6
        ' with 4 records fits without resizing.
        Dim IndexRightMax As Integer = IndexLift + pJyugyo.Length

        '配列が超過したら拡張
        If IndexRightMax > JUGYO.Length Then

            Array.Resize(JUGYO, IndexLift + pJyugyo.Length + 1)

            '未定義の項目を初期化
            For i As Integer = 0 To JUGYO.Length - 1
                ' New structure elements from Array.Resize have their arrays unset, so a Nothing
                ' iOPT marks a record still needing Initialize; existing records are left as they
                ' are.
                If JUGYO(i).iOPT Is Nothing Then
                    JUGYO(i).Initialize()
                End If
            Next
        End If

        Array.ForEach(pJyugyo, Sub(j)

                                   JUGYO(IndexLift) = tJYUGYOClones(j)
                                   '転置はしない。同じ２次元配列のため不要。
                                   '特別指導は特別指導の中で閉じる。右側には書き出さない。
                                   IndexLift += 1

                               End Sub)

    End Sub


    ''' <summary>
    ''' Moves homeroom teacher TT from class CC to class NewCC for homeroom-type lessons. This
    ''' covers single lessons (CRLT(0) of each JUGYO) and every member of each Sentaku group. A
    ''' lesson qualifies when its trimmed name is one of the fixed homeroom, moral or
    ''' integrated-study names, or equals GSTRLHRname.
    ''' </summary>
    Public Sub sSJTanninCHG(ByRef TT As Integer, ByRef CC As Short, ByRef NewCC As Short)
        Dim i As Short
        Dim j As Short
        Dim w As String

        Call ItteModosi.sItteJ(0)
        Call ItteModosi.sItteS(0)

        For j = 1 To gintJyugyo

            ' In class CC a homeroom-type lesson taught by TT is left with teacher 0; other
            ' lessons keep their teacher.
            If JUGYO(j).CRLT(0).intC = CC And JUGYO(j).CRLT(0).intT = TT Then
                w = Trim(Lesson(JUGYO(j).CRLT(0).intL).strName)
                ' The Not(... <> ... And ...) form is true exactly when w equals one of the listed
                ' names.
                If Not (w <> "ＬＨＲ" And _
                   w <> "LHR" And _
                   w <> "学活" And _
                   w <> "学級活動" And _
                   w <> "がっかつ" And _
                   w <> "どうとく" And _
                   w <> "道徳" And _
                   w <> "総合" And _
                   w <> "総合的学習" And _
                   w <> "総合的探求" And _
                   w <> "課題研究") _
                   Or w = Define2.GSTRLHRname Then
                    JUGYO(j).CRLT(0).intT = 0
                End If
            End If

            ' For NewCC, a homeroom-type lesson whose teacher is not already TT is passed to
            ' sJchange with its current teacher and TT. If CC equals NewCC, a lesson just cleared
            ' above has teacher 0 and is handed back here.
            If JUGYO(j).CRLT(0).intC = NewCC And JUGYO(j).CRLT(0).intT <> TT Then
                w = Trim(Lesson(JUGYO(j).CRLT(0).intL).strName)
                If Not (w <> "ＬＨＲ" And _
                   w <> "LHR" And _
                   w <> "学活" And _
                   w <> "学級活動" And _
                   w <> "がっかつ" And _
                   w <> "どうとく" And _
                   w <> "道徳" And _
                   w <> "総合" And _
                   w <> "総合的学習" And _
                   w <> "総合的探求" And _
                   w <> "課題研究") _
                   Or w = Define2.GSTRLHRname Then
                    Call sJchange(j, 4, JUGYO(j).CRLT(0).intT, TT)
                End If
            End If

        Next            '---Jyugyo
        ' The same two steps run for each member of every Sentaku group, with the member index j
        ' passed on to TENAOSI.sSchange.
        For i = 1 To gintSJyugyo
            For j = 1 To Sentaku(i).intCRLTMAX
                If Sentaku(i).CRLT(j).intC = CC And Sentaku(i).CRLT(j).intT = TT Then
                    w = Trim(Lesson(Sentaku(i).CRLT(j).intL).strName)
                    If Not (w <> "ＬＨＲ" And _
                       w <> "LHR" And _
                       w <> "学活" And _
                       w <> "学級活動" And _
                       w <> "がっかつ" And _
                       w <> "どうとく" And _
                       w <> "道徳" And _
                       w <> "総合" And _
                       w <> "総合的学習" And _
                       w <> "総合的探求" And _
                       w <> "課題研究") _
                       Or w = GSTRLHRname Then
                        Sentaku(i).CRLT(j).intT = 0
                    End If
                End If
                If Sentaku(i).CRLT(j).intC = NewCC And Sentaku(i).CRLT(j).intT <> TT Then
                    w = Trim(Lesson(Sentaku(i).CRLT(j).intL).strName)
                    If Not (w <> "ＬＨＲ" And _
                       w <> "LHR" And _
                       w <> "学活" And _
                       w <> "学級活動" And _
                       w <> "がっかつ" And _
                       w <> "どうとく" And _
                       w <> "道徳" And _
                       w <> "総合" And _
                       w <> "総合的学習" And _
                       w <> "総合的探求" And _
                       w <> "課題研究") _
                       Or w = Define2.GSTRLHRname Then
                        Call TENAOSI.sSchange(i, 4, Sentaku(i).CRLT(j).intT, TT, j)
                    End If
                End If
            Next
        Next

    End Sub '---SJTanninCHG()

    ''' <summary>
    ''' Returns 1 when s1 sorts after s2 and 0 otherwise, comparing the distinct values of one CRLT
    ''' field: SFlg 1 teacher, 2 lesson, 3 class, 4 room. Any other SFlg leaves every value 0, so
    ''' only intNum decides.
    ''' </summary>
    Function funSComp(ByRef s1 As TblAllJYUGYO, ByRef s2 As TblAllJYUGYO, ByRef SFlg As Integer) As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim teacht(40) As Integer
        Dim Stemp(40) As Integer

        ' teacht(0) holds the member count, and teacht(1..) is built as an ascending list of
        ' distinct values by insertion. A repeated value is dropped, a smaller one is inserted
        ' before the first larger entry, and a larger one is appended. Example: teachers 5, 3, 5
        ' give 3, 5. The local arrays start zero-filled, so slots past the last distinct value
        ' read 0.
        k = 1
        teacht(0) = s1.intCRLTMAX
        For i = 1 To s1.intCRLTMAX
            Select Case SFlg
                Case 1      '先生
                    j = s1.CRLT(i).intT
                Case 2      '科目
                    j = s1.CRLT(i).intL
                Case 3      'クラス
                    j = s1.CRLT(i).intC
                Case 4      '教室
                    j = s1.CRLT(i).intR
            End Select
            If k > 1 Then
                For m As Integer = 1 To k - 1
                    If teacht(m) = j Then j = 0 : Exit For
                    If teacht(m) > j Then
                        For n As Integer = k - 1 To m Step -1
                            teacht(n + 1) = teacht(n)
                        Next
                        teacht(m) = j : Exit For
                    End If
                    If m = k - 1 And j > teacht(m) Then teacht(m + 1) = j
                Next
                If j <> 0 Then k = k + 1
            Else
                teacht(1) = j : k = k + 1
            End If
        Next
        ' Builds the same ascending distinct list for s2 in Stemp.
        k = 1
        Stemp(0) = s2.intCRLTMAX
        For i = 1 To s2.intCRLTMAX
            Select Case SFlg
                Case 1      '先生
                    j = s2.CRLT(i).intT
                Case 2      '科目
                    j = s2.CRLT(i).intL
                Case 3      'クラス
                    j = s2.CRLT(i).intC
                Case 4      '教室
                    j = s2.CRLT(i).intR
            End Select
            If k > 1 Then
                For m As Integer = 1 To k - 1
                    If Stemp(m) = j Then j = 0 : Exit For
                    If Stemp(m) > j Then
                        For n As Integer = k - 1 To m Step -1
                            Stemp(n + 1) = Stemp(n)
                        Next
                        Stemp(m) = j : Exit For
                    End If
                    If m = k - 1 And j > Stemp(m) Then Stemp(m + 1) = j
                Next
                If j <> 0 Then k = k + 1
            Else
                Stemp(1) = j : k = k + 1
            End If
        Next
        funSComp = 0
        ' Positions are compared up to the smaller member count plus one, so the first slot where
        ' one side has run out is included.
        If teacht(0) > Stemp(0) Then
            k = Stemp(0) + 1
        Else
            k = teacht(0) + 1
        End If
        ' The first differing value decides. If only s2 runs out, s1 is later; if only s1 runs
        ' out, it is earlier. If both run out together, the lower intNum comes first. Example: 3,
        ' 5 against 3, 7 stops at 5 < 7 and returns 0.
        For i = 1 To k
            If teacht(i) > 0 Then
                If Stemp(i) > 0 Then
                    If teacht(i) > Stemp(i) Then
                        funSComp = 1
                        Exit For
                    ElseIf teacht(i) < Stemp(i) Then
                        Exit For
                    End If
                Else
                    funSComp = 1 : Exit For
                End If
            Else
                If Stemp(i) = 0 Then
                    If s2.intNum < s1.intNum Then
                        funSComp = 1
                    End If
                    Exit For
                Else
                    Exit For
                End If
            End If
        Next
    End Function        '---funSComp(

    ''' <summary>
    ''' Builds the class caption: a name line, then the homeroom teacher from strZoku3 or a
    ''' no-teacher note. School category, strZoku1 and a holiday-class note follow, each on its own
    ''' line when present. Returns "" when CC is outside 1 to gintClass.
    ''' </summary>
    Function fstrCCOpt(ByRef CC As Integer) As Object
        Dim AAA As String
        Dim strWork As String
        fstrCCOpt = ""
        If CC <= 0 Or CC > gintClass Then Exit Function
        AAA = ""
        If Class_Renamed(CC).strZoku3 <> "" Then AAA = "担任 " & Trim(Class_Renamed(CC).strZoku3)

        If Class_Renamed(CC).intSchool <> 0 Then
            ' strWork starts as Nothing, which VB string comparison treats as empty, so the first
            ' added item gets no leading line break.
            If strWork <> "" Then strWork = strWork & vbCrLf
            strWork = strWork & "学校区分 " & GakkoFLG_from_Int(Class_Renamed(CC).intSchool).Trim
        End If

        If Class_Renamed(CC).strZoku1 <> "" Then
            If strWork <> "" Then strWork = strWork & vbCrLf
            strWork = strWork & Class_Renamed(CC).strZoku1.Trim
        End If

        If Class_Renamed(CC).intSpecialP >= 1 Then
            If strWork <> "" Then strWork = strWork & vbCrLf
            strWork = strWork & "休暇設定用クラス"
        End If

        ' One leading break puts the extra items below the teacher line.
        If strWork <> "" Then strWork = vbCrLf & strWork

        If AAA = "" Then
            fstrCCOpt = "ｸﾗｽ:" & Trim(Class_Renamed(CC).strName) & vbCrLf & _
                        "担任設定なし" & strWork
        Else
            fstrCCOpt = "ｸﾗｽ:" & Trim(Class_Renamed(CC).strName) & vbCrLf & _
                        AAA & strWork
        End If
    End Function

    ''' <summary>
    ''' Builds the room caption. Capacity is shown only when intLEN differs from 1, e.g. intLEN 2
    ''' gives the name followed by "、同時収容数 2".
    ''' </summary>
    Function fstrRROpt(ByRef RR As Integer) As Object
        Dim AAA As String
        fstrRROpt = ""
        If RR <= 0 Or RR > gintRoom Then Exit Function
        AAA = ""
        If Room(RR).intLEN <> 1 Then AAA = "同時収容数 " & Trim(CStr(Room(RR).intLEN))
        If AAA = "" Then
            fstrRROpt = "教室:" & Trim(Room(RR).strName)
        Else
            fstrRROpt = "教室:" & Trim(Room(RR).strName) & "、" & AAA
        End If
    End Function

    ''' <summary>
    ''' Builds the teacher caption. The three text attributes and the two yes/no flags share one
    ''' line separated by "、", and each numeric limit or rule follows on its own line. Returns ""
    ''' when TT is outside 1 to gintTeach.
    ''' </summary>
    Function fstrTTOpt(ByRef TT As Integer) As Object
        Dim AAA As String
        fstrTTOpt = ""
        If TT <= 0 Or TT > gintTeach Then Exit Function
        AAA = ""
        If Trim(Teach(TT).strZoku6) <> "" Then
            If AAA <> "" Then AAA = AAA & "、"
            AAA = AAA & Trim(Teach(TT).strZoku6)
        End If
        If Trim(Teach(TT).strZoku4) <> "" Then
            If AAA <> "" Then AAA = AAA & "、"
            AAA = AAA & Trim(Teach(TT).strZoku4)
        End If
        If Trim(Teach(TT).strZoku5) <> "" Then
            If AAA <> "" Then AAA = AAA & "、"
            AAA = AAA & Trim(Teach(TT).strZoku5)
        End If
        ' Trim turns the numeric option into a string, which VB converts back to a number for the
        ' comparison.
        If Trim(Teach(TT).optRENZOK) > 0 Then
            If AAA <> "" Then AAA = AAA & "、"
            AAA = AAA & "連続可"
        End If
        If Trim(Teach(TT).opt1JKN) = 1 Then
            If AAA <> "" Then AAA = AAA & "、"
            AAA = AAA & "休憩不要"
        End If
        If Teach(TT).optMAX > 0 Then
            If AAA <> "" Then AAA = AAA & vbCrLf
            AAA = AAA & "上限 " & Teach(TT).optMAX & "時間/日"
        End If
        If Teach(TT).optRENs > 0 Then
            If AAA <> "" Then AAA = AAA & vbCrLf
            AAA = AAA & "連続 " & CStr(Teach(TT).optRENs) & "時間/日"
        End If
        ' This note appears when optRENBRK is 0, not when it is set; numeric limits print their
        ' value, e.g. optMAX 5 adds "上限 5時間/日".
        If Teach(TT).optRENBRK = 0 Then
            If AAA <> "" Then AAA = AAA & vbCrLf
            AAA = AAA & "昼休みで区切る"
        End If
        If Teach(TT).optNJKN > 0 Then
            If AAA <> "" Then AAA = AAA & vbCrLf
            AAA = AAA & "空き " & Teach(TT).optNJKN & "時間/日"
        End If
        If Teach(TT).opt1JKin > 0 Then
            If AAA <> "" Then AAA = AAA & vbCrLf
            AAA = AAA & "　禁制＝空き時間"
        End If
        If Teach(TT).optGOZEN > 0 Then
            If AAA <> "" Then AAA = AAA & vbCrLf
            AAA = AAA & "　午前に確保"
        End If
        If Teach(TT).optONAJ > 0 Then
            If AAA <> "" Then AAA = AAA & vbCrLf
            AAA = AAA & "同ｸﾗｽ２度なし"
        End If
        If Teach(TT).optTCLSRen > 0 Then
            If AAA <> "" Then AAA = AAA & vbCrLf
            AAA = AAA & "同ｸﾗｽ連続なし"
        End If
        If Teach(TT).optSameGakunen > 0 Then
            If AAA <> "" Then AAA = AAA & vbCrLf
            AAA = AAA & "違う学年連続なし"
        End If

        If Teach(TT).optSameSchoolREN > 0 Then
            If AAA <> "" Then AAA = AAA & vbCrLf
            AAA = AAA & "違う学校連続なし"
        End If

        If Teach(TT).optNoSameSchoolPDay > 0 Then
            If AAA <> "" Then AAA = AAA & vbCrLf
            AAA = AAA & "違う学校同日不可"
        End If

        If AAA = "" Then
            fstrTTOpt = "先生:" & Trim(Teach(TT).strName)
        Else
            fstrTTOpt = "先生:" & Trim(Teach(TT).strName) & vbCrLf & AAA
        End If
    End Function
End Module
