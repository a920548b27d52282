' Works out and reports whether a lesson can be placed in a timetable cell, using reason codes
' stored in TenaARI.iNM by day and period. TenaariMessageBox acts on the code at the cell held in
' TeDDD: it either places the lesson through sOsiMAKE or shows the reason in Japanese. gNumConvert
' and fRGuide turn the same codes into guide numbers for display, and fRGuide also checks the
' capacity of the room row that was clicked. fRJcheck compares how many slots a room's lessons
' demand with the capacity the room offers. Along the way it clears lesson slots that fall outside
' the current day and period grid.
Option Strict Off
Option Explicit On

Partial Module AIgogo
    '時間割配置処理プログラム

    Friend Sub TenaariMessageBox()
        Dim ret As Integer

        ' Dispatches on the reason code at the cell in TeDDD. Codes not listed here, such as 23,
        ' 26, 51 or 53, fall through without placing anything or showing a message.
        Select Case TenaARI.iNM(TeDDD.sDD, TeDDD.sHH)
            ' These codes count as placeable. The target day and period are copied into TEACHTeNA
            ' before sOsiMAKE builds the placement, and both counters are increased. The ret value
            ' that sOsiMAKE returns is not read afterwards, and Osidasi_Operate carries out the
            ' follow-up step.
            Case 0, 20, 22, 24, 62, 63
                TEACHTeNA.intDDD = TeDDD.sDD
                TEACHTeNA.intDHH = TeDDD.sHH
                Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, ret)
                TesuCNT = TesuCNT + 1
                ItteCount = ItteCount + 1
                Call Osidasi_Operate()
            Case 10
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "先生の禁制時間です", "理由表示")
            Case 11
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "科目の禁制時間です", "理由表示")
            Case 21
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "使用する教室に空きがありません", "理由表示")
            Case 25
                ' A positive GintKAKUTEI_NoOverlap forbids overlapping a fixed lesson outright.
                ' Otherwise the user is asked, and only a Yes answer places the lesson as an
                ' overlapping fixed lesson.
                If GintKAKUTEI_NoOverlap > 0 Then
                    System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "ここには確定授業があり、駒入れできません。強制的に重複配置したい場合は、オプションをオフにしてください。", "理由表示", MessageBoxButtons.OK)
                ElseIf System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "確定授業があります。ここに確定授業として重複配置しますか？　確定授業として重複配置すると同時展開と同様に扱われます。", "理由表示", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    TEACHTeNA.intDDD = TeDDD.sDD
                    TEACHTeNA.intDHH = TeDDD.sHH
                    Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, ret)
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1

                    Dim c As Integer

                    '押し出しを１コマ限定にする
                    For i = TeOSIMAX To 1 Step -1
                        If TeOSI(i).intSJ = 1 Then
                            Call sItteJ(TeOSI(i).intNum)

                            ' Entries whose day or period is 0 are skipped, so only slots that are
                            ' actually placed are marked as fixed.
                            If TeOSI(i).intDDD > 0 AndAlso TeOSI(i).intDHH > 0 Then
                                ' The period passed on is shifted by intJnum minus intKnum. For
                                ' example, intDHH 3, intJnum 2 and intKnum 1 give c = 4.
                                c = TeOSI(i).intDHH + TeOSI(i).intJnum - TeOSI(i).intKnum
                                Call komaCHK.sSetKakutei(2, TeOSI(i).intNum, TeOSI(i).intJnum, TeOSI(i).intLEN, TeOSI(i).intDDD, c)
                            End If

                        ElseIf TeOSI(i).intSJ = 2 Then
                            Call sItteS(TeOSI(i).intNum)

                            If TeOSI(i).intDDD > 0 AndAlso TeOSI(i).intDHH > 0 Then
                                c = TeOSI(i).intDHH + TeOSI(i).intJnum - TeOSI(i).intKnum
                                Call komaCHK.sSetKakutei2(2, TeOSI(i).intNum, TeOSI(i).intJnum, TeOSI(i).intLEN, TeOSI(i).intDDD, c)
                            End If

                        End If
                    Next
                    Exit Select
                End If
            Case 27
                ' Code 27 places the lesson as usual only while gintOSIDASI is 0. Otherwise the
                ' user is told that a selective lesson is there.
                If gintOSIDASI = 0 Then
                    TEACHTeNA.intDDD = TeDDD.sDD
                    TEACHTeNA.intDHH = TeDDD.sHH
                    Call sOsiMAKE(TEACHTeNA, TeDDD.sDD, TeDDD.sHH, ret)
                    TesuCNT = TesuCNT + 1
                    ItteCount = ItteCount + 1
                    Call Osidasi_Operate()
                Else
                    System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "選択授業があります", "理由表示")
                    Exit Select
                End If
            Case 30
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "すでに同じ授業がこの日にあります", "理由表示")
            Case 31
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "同じ日に授業できない科目がある　で指定された科目があります", "理由表示")
            Case 32
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定された授業時数の制限を越えます", "理由表示")
            Case 33
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定された連続する授業時数の制限を越えます", "理由表示")
            Case 34
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "帯(スライド)指定の授業間隔が確保できません", "理由表示")
            Case 35
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定された１日の空き時間が確保できません", "理由表示")
            Case 36
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "この科目はこの日に２時間配置済みです", "理由表示")
            Case 37
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "この科目は１日以上の間隔を確保するためここには配置出来ません", "理由表示")
            Case 38
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "同じクラスの授業が連続します", "理由表示")
            Case 39
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "同じクラスの授業がすでにあります", "理由表示")
            Case 40
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "２単位のうち一つは午前に配置しなければなりません", "理由表示")
            Case 42
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "同じ教科が連続するのでこの時間には配置できません", "理由表示")
            Case 43
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "違う学年の授業が連続するのでこの時間には配置できません", "理由表示")
            Case 44
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "連続授業が昼休みをまたぐためこの時間には配置できません", "理由表示")
            Case 45
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "違う学校区分の授業が連続するのでこの時間には配置できません", "理由表示")
            Case 47
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "クラスで直後に授業できない科目があるのでこの時間には配置できません", "理由表示")
            Case 49
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "先生で直後に授業できない科目があるのでこの時間には配置できません", "理由表示")
            Case 52
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "先生マスクされています", "理由表示")
            Case 46
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "教室で違う学校区分が連続するためこの時間には配置できません", "理由表示")
            Case 50
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "教室で違う学年が連続するためこの時間には配置できません", "理由表示")
            Case 55
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "教室で同じ時間に駒入れできない学校区分のためこの時間には配置できません", "理由表示")
            Case 56
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "教室で同じ時間に駒入れできない学年のためこの時間には配置できません", "理由表示")
            Case 57
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "先生に違う学校区分のクラスの授業があります", "理由表示")
            Case 58
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定された午前の授業時数の制限を越えます", "理由表示")
            Case 59
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定された午後の授業時数の制限を越えます", "理由表示")
            Case 60
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "指定された一日の拘束時間の制限を越えます", "理由表示")
            Case 99
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, "ここには授業が入りません", "理由表示")
        End Select

    End Sub
    ''' <summary>
    ''' Maps a reason code to a guide number and returns it through gNum. Codes that are not listed
    ''' (for example 23, 26 or 61) leave gNum as the caller passed it. Because tenaariinm is ByRef,
    ''' case 24 can rewrite the caller's own code.
    ''' </summary>
    Friend Sub gNumConvert(ByRef gNum As Integer, ByRef tenaariinm As Integer)
        Select Case tenaariinm
            Case 0
                gNum = 10
            Case 10, 11
                gNum = 33
            Case 20, 22
                ' TeachTeNaMode 2 or 5 selects the teacher-side variant of the guide number. Every
                ' other mode gets the grade-side number.
                If TeachTeNaMode = 2 OrElse TeachTeNaMode = 5 Then
                    gNum = 18 '＊＊＊＊先生同時展開＊＊＊＊
                Else
                    gNum = 26 '＊＊＊＊学年同時展開＊＊＊＊
                End If
            Case 21
                gNum = 25
            Case 24
                If TeachTeNaMode = 2 OrElse TeachTeNaMode = 5 Then
                    gNum = 22 '＊＊＊＊先生狭義同時展開＊＊＊＊　確定授業以外には配置できないとき
                Else
                    ' In modes other than 2 or 5, code 24 is treated as a full room. The code is
                    ' rewritten to 21 so that the caller also sees it that way.
                    tenaariinm = 21
                    gNum = 25
                End If
            Case 25
                gNum = 6
            Case 27
                If (TeachTeNaMode = 2 OrElse TeachTeNaMode = 5) AndAlso gintOSIDASI = 0 Then
                    gNum = 18
                Else
                    gNum = 3    '個別の親は　3色
                End If
            ' Most constraint codes collapse to guide number 34. Code 35 keeps 35, 51 to 53 become
            ' 24, 62 and 63 become 5, and 99 becomes 0.
            Case 30, 31, 32, 33
                gNum = 34
            Case 35
                gNum = 35
            Case 36    '同じ科目が一日の此処までの授業数が越えるとき
                gNum = 34
            Case 37
                gNum = 34
            Case 38, 39
                gNum = 34   '同じクラスが連続するとき
            Case 40
                gNum = 34   '2時間は２単位時間のうち一つは午前に配置しなければならない
            Case 42
                gNum = 34
            Case 43
                gNum = 34
            Case 44
                gNum = 34
            Case 45
                gNum = 34
            Case 47
                gNum = 34
            Case 49
                gNum = 34
            Case 51     '*****先生＊＊＊＊＊＊＊＊
                gNum = 24
            Case 52     '*****先生＊＊＊＊＊＊＊＊
                gNum = 24
            Case 53     '*****先生＊＊＊＊＊＊＊＊
                gNum = 24
            Case 46
                gNum = 34
            Case 50
                gNum = 34
            Case 55   '同時間に駒入れできない学校区分のためこの時間には配置できません
                gNum = 34
            Case 56
                gNum = 34
            Case 57
                gNum = 34
            Case 58
                gNum = 34
            Case 59
                gNum = 34
            Case 60
                gNum = 34
            Case 62, 63
                gNum = 5
            Case 99
                gNum = 0
        End Select
    End Sub

    ''' <summary>
    ''' Returns the guide number for one clicked grid cell and room row while a
    ''' simultaneous-expansion placement is in progress. The result is 0 whenever the feature is
    ''' off, the cell is not one of the lesson's slots, or the room row is out of range.
    ''' </summary>
    Friend Function fRGuide(ByRef i As Integer, ByRef j As Integer, ByRef intSJ As Integer, ByRef Js As Integer, _Option1_2_Checked As Boolean, Ystart As Integer, Xstart As Integer, vRoomNo(,) As Integer) As Integer
        Dim AXD As Integer, XD As Integer, YH As Integer
        Dim jc As Integer, intDD As Integer, intHH As Integer, I1 As Integer
        Dim g0 As Integer = 0

        ' All three conditions are needed: gSPFlgDG must be 5, the option must be checked, and Js
        ' must refer to a lesson. If any of them fails, the function returns 0 without touching
        ' anything.
        If gSPFlgDG = 5 AndAlso _Option1_2_Checked AndAlso Js <> 0 Then
            '同時展開時しかも該当科目の場合のみ同時展開配置のガイド表示をする
            Dim jitemp(40), jktemp(40) As Integer
            jc = 0
            ' With Option Strict Off, (i <> 0) becomes -1 when True and 0 when False. So YH is i +
            ' Xstart - 1 for a nonzero i; for example, i = 3 and Xstart = 2 give (1 - 3 - 2) * -1
            ' = 4. When i is 0, YH is 0.
            YH = (1 - i - Xstart) * (i <> 0) '戻り値のためiをローカル変数に置き換える

            ' The same column index YH is looked up in both intNarabiD and intNarabiH, so the two
            ' values together give the day and period of that column.
            XD = intNarabiD(YH)        '表計算の列を曜日に返還して格納

            intHH = intNarabiH(YH)      '表計算の列を時限に返還して格納

            Dim t1 As Integer = 0

            ' intSJ 1 means a regular lesson from JUGYO, and for it the number of pieces requested
            ' in the room is fixed at 1. Any other value reads the selective lesson Sentaku(Js).
            If intSJ = 1 Then   '於、Jだよ
                intDD = 1
                For jm = 1 To JUGYO(Js).numMAX   '配置されていない駒数分繰り返す
                    ' t1 records whether the clicked day and period is one of the slots where this
                    ' lesson is already placed.
                    If XD = JUGYO(Js).intDnum(jm) AndAlso intHH = JUGYO(Js).intHnum(jm) Then t1 = 1
                    If JUGYO(Js).intDnum(jm) > 0 AndAlso JUGYO(Js).intHnum(jm) > 0 Then
                        jc = jc + 1
                        jitemp(jc) = JUGYO(Js).intDnum(jm)
                        jktemp(jc) = JUGYO(Js).intHnum(jm)
                    End If
                Next
            Else
                For sm = 1 To Sentaku(Js).numMAX   '配置されていない駒数分繰り返す
                    If XD = Sentaku(Js).intDnum(sm) AndAlso intHH = Sentaku(Js).intHnum(sm) Then
                        Try
                            ' For a selective lesson, the per-slot count for room TeDDS.sRR
                            ' becomes intDD. If the lookup throws (for example because sm is past
                            ' the end of the array), intDD keeps its previous value.
                            If Sentaku(Js).DiciRR_Renamed IsNot Nothing AndAlso Sentaku(Js).DiciRR_Renamed.ContainsKey(TeDDS.sRR) Then intDD = Sentaku(Js).DiciRR_Renamed(TeDDS.sRR)(sm)

                        Catch ex As Exception
                        End Try
                        t1 = 1
                    End If
                    If Sentaku(Js).intDnum(sm) > 0 AndAlso Sentaku(Js).intHnum(sm) > 0 Then
                        jc = jc + 1
                        jitemp(jc) = Sentaku(Js).intDnum(sm)
                        jktemp(jc) = Sentaku(Js).intHnum(sm)
                    End If
                Next
            End If


            ' A missing or zero count is raised to 1, so the capacity check below always asks for
            ' at least one place.
            If intDD <= 0 Then intDD = 1
            ' Only the source cell in TeDDS, or a cell already used by the lesson, gets a guide
            ' number. Every other cell returns 0.
            If (XD = TeDDS.sDD AndAlso intHH = TeDDS.sHH) OrElse t1 <> 0 Then
                ' Same Boolean arithmetic as for YH. For example, j = 2 and Ystart = 3 give AXD =
                ' 4, and j = 0 gives 0.
                AXD = (1 - j - Ystart) * (j <> 0)  '縦軸の行/2＋１が現在クリックされた教室漢字であることを確認
                ' vRoomNo(0, 0) holds the number of room rows and vRoomNo(1, row) gives the room
                ' index. The check on YH keeps the column at or below 224.
                If (AXD <= vRoomNo(0, 0)) AndAlso (YH <= 224) Then   '現在の教室数
                    Dim gNum1 As Integer
                    I1 = vRoomNo(1, AXD)    '* 同時展開確認用  '於、255番目
                    ' Codes the Select below does not list keep this raw
                    ' reason code as the returned guide value.
                    gNum1 = TenaARI.iNM(XD, intHH) '配置不能であることを確認

                    ' Codes 21, 62, 63 and 30 differ from gNumConvert. They use the clicked room's
                    ' free capacity, so a room with space and option 1 at that slot shows as
                    ' placeable (10) instead of full (25).
                    Select Case TenaARI.iNM(XD, intHH)
                        Case 0
                            gNum1 = 10
                        Case 10, 11
                            gNum1 = 33
                        Case 20, 22
                            If TeachTeNaMode = 2 OrElse TeachTeNaMode = 5 Then
                                gNum1 = 18 '＊＊＊＊先生同時展開＊＊＊＊
                            Else
                                gNum1 = 26 '＊＊＊＊学年同時展開＊＊＊＊
                            End If
                        Case 21, 62, 63
                            ' The room is free if its used count is below its capacity and its
                            ' option at that slot is 1. For example, IntNumZero 2 with intLEN 3
                            ' and option 1 gives 10.
                            If InRoom2020(I1).DDHH(XD)(intHH).IntNumZero < Room(I1).intLEN AndAlso Room(I1).iOPT.iNM(XD, intHH) = 1 Then
                                gNum1 = 10
                            Else
                                gNum1 = 25
                            End If
                            ' The room row of the source placement always returns 0, whatever the
                            ' capacity check decided.
                            If I1 = TeDDS.sRR Then gNum1 = 0 '裏面列のクリックを無視

                        Case 24
                            If TeachTeNaMode = 2 OrElse TeachTeNaMode = 5 Then
                                gNum1 = 22 '＊＊＊＊先生狭義同時展開＊＊＊＊
                            Else
                                ' This writes 21 back into the shared TenaARI table, so later
                                ' reads of that cell, including TenaariMessageBox, see a full
                                ' room.
                                TenaARI.iNM(XD, intHH) = 21
                                gNum1 = 25
                            End If
                        Case 25
                            gNum1 = 6
                        Case 27
                            If (TeachTeNaMode = 2 OrElse TeachTeNaMode = 5) AndAlso gintOSIDASI = 0 Then
                                gNum1 = 18
                            Else
                                gNum1 = 3    '個別の親は　3色
                            End If
                        Case 30
                            ' The requested count intDD must also fit. For example, used 2 plus
                            ' intDD 1 against intLEN 3 gives 3 <= 3, which is placeable (10),
                            ' while intDD 2 would give 25.
                            If InRoom2020(I1).DDHH(XD)(intHH).IntNumZero + intDD <= Room(I1).intLEN AndAlso Room(I1).iOPT.iNM(XD, intHH) = 1 Then
                                gNum1 = 10
                            Else
                                gNum1 = 25
                            End If
                        Case 31, 32, 33
                            gNum1 = 34
                        Case 35
                            gNum1 = 35
                        Case 36    '同じ科目が一日の此処までの授業数が越えるとき
                            gNum1 = 34
                        Case 37
                            gNum1 = 34
                        Case 38
                            gNum1 = 34   '同じクラスが連続するとき
                        Case 39
                            gNum1 = 34   '同じクラスがすでにある
                        Case 40
                            gNum1 = 34   '2時間は異なる時間に配置しなければならない
                        Case 42
                            gNum1 = 34
                        Case 43
                            gNum1 = 34
                        Case 44
                            gNum1 = 34
                        Case 45
                            gNum1 = 34
                        Case 47
                            gNum1 = 34
                        Case 49
                            gNum1 = 34
                        Case 51     '*****先生＊＊＊＊＊＊＊＊
                            gNum1 = 24
                        Case 52     '*****先生＊＊＊＊＊＊＊＊
                            gNum1 = 24
                        Case 53     '*****先生＊＊＊＊＊＊＊＊
                            gNum1 = 24
                        Case 46
                            gNum1 = 34
                        Case 50
                            gNum1 = 34
                        Case 55   '同時間に駒入れできない学校区分のためこの時間には配置できません
                            gNum1 = 34
                        Case 56
                            gNum1 = 34
                        Case 57
                            gNum1 = 34
                        Case 58, 59, 60
                            gNum1 = 34
                        Case 99
                            gNum1 = 0
                    End Select
                    g0 = gNum1
                End If
            End If
        End If
        ' g0 stays 0 unless a guide number was worked out above.
        Return g0
    End Function

    ''' <summary>
    ''' Compares the slot demand of room CC with its capacity and returns demand minus capacity, so
    ''' a positive value means the room is over-booked. It also returns the detailed counts through
    ''' its ByRef parameters.
    ''' </summary>
    Public Function fRJcheck(CC As Integer, ByRef Jcnt As Integer, ByRef SJcnt As Integer, ByRef CCcnt As Integer, ByRef c0 As Integer) As Integer
        Dim iJ_cnt As Integer, Jitenai As Integer

        fRJcheck = 0
        c0 = 0
        Jitenai = 0
        Dim SJitenai As Integer = 0
        iJ_cnt = 0
        Dim SJ_cnt As Integer = 0
        Dim SJona As Integer = 0

        ' If CC is outside 1 to gintRoom, the result is 0 and c0 is 0, while Jcnt, SJcnt and CCcnt
        ' are left unchanged.
        If CC <= gintRoom AndAlso CC > 0 Then
            Dim kTmP(,) As Integer
            ' The marking table is at least 14 by 16, and larger when the grid needs it, so any
            ' in-grid day and period can be indexed.
            If gintDay <= 14 Then
                If gintHour <= 16 Then
                    ReDim kTmP(14, 16)
                Else
                    ReDim kTmP(14, gintHour)
                End If
            Else
                If gintHour <= 16 Then
                    ReDim kTmP(gintDay, 16)
                Else
                    ReDim kTmP(gintDay, gintHour)
                End If
            End If

            For j = 1 To gintDay    '於、曜日
                For i = 1 To gintHour   '於、コマ
                    ' c0 adds up the capacity the room offers across the grid. Option 57 adds 1,
                    ' options 1 and 9 add the room's intLEN, and all other options add nothing.
                    Select Case Room(CC).iOPT.iNM(j, i)
                        Case 0, 17
                        Case 57
                            If CC <= gintRoom Then c0 = c0 + 1
                        Case 1, 9
                            ' For example, 5 days by 6 periods, all with option 1 and intLEN 2,
                            ' give c0 = 60.
                            c0 = c0 + Room(CC).intLEN
                        Case Else
                    End Select
                Next
            Next

            '授業の居場所に自教室を見つけたら使用済みコマをTmP(,)にセット
            If gintJyugyo > 0 Then
                For j = 1 To gintJyugyo
                    ' Only regular lessons whose first CRLT entry names room CC count toward its
                    ' demand.
                    If CC = JUGYO(j).CRLT(0).intR Then
                        For m = 1 To JUGYO(j).numMAX
                            Select Case JUGYO(j).intNKJH(m).intHOPT
                                ' Fixed lessons (HOPT 10 to 13) are counted one per piece wherever
                                ' they sit. A slot outside the current grid is cleared back to 0.
                                Case 10, 11, 12, 13   '確定授業のカウント方法
                                    iJ_cnt = iJ_cnt + 1
                                    If gintDay < JUGYO(j).intDnum(m) OrElse gintHour < JUGYO(j).intHnum(m) Then
                                        JUGYO(j).intDnum(m) = 0
                                        JUGYO(j).intHnum(m) = 0
                                    Else
                                    End If
                                ' A placed lesson inside the grid marks its cell, so several
                                ' lessons in the same cell count once. A slot outside the grid is
                                ' counted, cleared and moved down by 10 to 10 to 13.
                                Case 20, 21, 22, 23  '選択授業の場合同曜日内の時限に重複できないとする処理
                                    If gintDay < JUGYO(j).intDnum(m) OrElse gintHour < JUGYO(j).intHnum(m) Then
                                        iJ_cnt = iJ_cnt + 1
                                        ' After this change, later calls count the piece through
                                        ' the 10 to 13 branch, so the total for that piece stays
                                        ' the same.
                                        JUGYO(j).intNKJH(m).intHOPT = JUGYO(j).intNKJH(m).intHOPT - 10
                                        JUGYO(j).intDnum(m) = 0
                                        JUGYO(j).intHnum(m) = 0
                                    Else
                                        Jitenai = Jitenai + 1
                                        kTmP(JUGYO(j).intDnum(m), JUGYO(j).intHnum(m)) = 1
                                    End If
                            End Select
                        Next
                    End If
                Next
            End If

            If gintSJyugyo > 0 Then
                For j = 1 To gintSJyugyo
                    If Sentaku(j).intCRLTMAX > 0 Then
                        If Sentaku(j).numMAX > 0 Then '選択授業が存在する場合
                            Dim kt0(-1) As Int16
                            ' kt0 holds the per-slot number of places this selective lesson needs
                            ' in room CC. Lessons that do not use CC are skipped.
                            If Sentaku(j).DiciRR_Renamed.TryGetValue(CC, kt0) Then 'k1番目の選択授業（回数ループ）において教室としてCCの値を含むとき
                                For m = 1 To Sentaku(j).numMAX
                                    Try
                                        ' Disabled pieces are skipped, and m must be inside kt0.
                                        ' Any exception for a piece is swallowed, and the loop
                                        ' moves on to the next piece.
                                        If Not Sentaku(j).DisabledJnums.Contains(m) Then
                                            If m < kt0.Length Then
                                                ' With Option Strict Off, the / operator divides as
                                                ' Double. For example, intLEN 3 gives 1.5, so a
                                                ' count of 2 counts toward SJona.
                                                If kt0(m) > Room(CC).intLEN / 2 Then SJona = SJona + 1
                                                Select Case Sentaku(j).intNKJH(m).intHOPT
                                                    Case 30, 31, 32, 33 'その時間に入れない割り当て数を複数個に指定してある授業のカウント方法
                                                        ' Pieces with HOPT 30 to 33 always add their full
                                                        ' count to SJitenai. If their slot lies outside the
                                                        ' grid, it is also cleared.
                                                        SJitenai = SJitenai + kt0(m) '選択授業回数のうちカウントされないカウントの場合のみ（重複配置もあり）
                                                        If gintDay < Sentaku(j).intDnum(m) OrElse gintHour < Sentaku(j).intHnum(m) Then
                                                            Sentaku(j).intDnum(m) = 0
                                                            Sentaku(j).intHnum(m) = 0
                                                        Else
                                                        End If
                                                    Case 40, 41, 42, 43 'その時間に入れない選択授業のカウント方法
                                                        If gintDay < Sentaku(j).intDnum(m) OrElse gintHour < Sentaku(j).intHnum(m) Then
                                                            SJitenai = SJitenai + kt0(m)
                                                            Sentaku(j).intNKJH(m).intHOPT = Sentaku(j).intNKJH(m).intHOPT - 10
                                                            Sentaku(j).intDnum(m) = 0
                                                            Sentaku(j).intHnum(m) = 0
                                                        Else
                                                            ' An in-grid piece with HOPT 40 to 43 adds to SJ_cnt
                                                            ' and marks its cell. An out-of-grid piece instead
                                                            ' adds to SJitenai and is moved down to 30 to 33,
                                                            ' the same way as regular lessons.
                                                            SJ_cnt = SJ_cnt + kt0(m)
                                                            kTmP(Sentaku(j).intDnum(m), Sentaku(j).intHnum(m)) = 1
                                                        End If
                                                End Select
                                            End If
                                            '選択授業回数ループ終わり
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Next
                            End If
                        End If
                    End If
                Next
            End If

            For j = 1 To gintDay
                For i = 1 To gintHour
                    ' The number of distinct marked cells is added up into kTmP(0, 0) and is used
                    ' as the occupied-cell count.
                    If kTmP(j, i) = 1 Then kTmP(0, 0) = kTmP(0, 0) + 1
                Next
            Next
            ' For example, 3 fixed pieces, 25 marked cells, no uncounted selective places and c0
            ' of 30 give 3 + 25 - 30 = -2, so there is spare room.
            fRJcheck = SJitenai + iJ_cnt + kTmP(0, 0) - c0
            CCcnt = SJitenai + iJ_cnt + kTmP(0, 0)
            Jcnt = Jitenai + iJ_cnt
            SJcnt = SJitenai + SJ_cnt

            ' When more slots need over half the room's capacity than the grid has cells, the
            ' result becomes that excess instead of the demand-minus-capacity figure.
            If SJona > gintDay * gintHour Then
                fRJcheck = SJona - gintDay * gintHour

            Else
                Array.Clear(kTmP, 0, kTmP.Length)
            End If
        End If

    End Function
End Module
