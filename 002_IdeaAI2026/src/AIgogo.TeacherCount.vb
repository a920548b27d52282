' Checks whether each teacher, class and room is given more lessons than the timetable can hold,
' and reports any that are. fChkART drives the check: for each teacher it calls fTJcheck, stores
' the results in the module-level setTeach array, and collects the names of overloaded teachers.
' It then uses the positive results of fCJcheck and fRJcheck to do the same for classes and rooms.
' Each overloaded group adds a message to the fmLOG text box and opens the matching per-teacher,
' per-class or per-room lesson view through the mdi2020 menu handler.
Option Strict Off
Option Explicit On

Partial Module AIgogo

    ''' <summary>
    ''' Returns the teacher's lesson count minus usable slots: positive means overloaded, 0 or
    ''' negative means it fits. Jcnt, SJcnt, TTcnt and t0 are outputs. isStaticOrNot is only ever
    ''' raised: 0 becomes 1 for fixed lessons, and 2 is set for forced-fixed ones. An out-of-range
    ''' TT exits with the default return 0, before any other output is written.
    ''' </summary>
    Public Function fTJcheck(ByVal TT As Integer, ByRef Jcnt As Integer, ByRef SJcnt As Integer,
                             ByRef TTcnt As Integer, ByRef t0 As Integer, ByRef isStaticOrNot As Integer) As Integer
        '      isStaticOrNot=0 → 何もしない(1が一つでも存在する場合 ➝ 1)
        '---先生の時数状況を返す関数
        Dim i As Integer, ii As Integer, jj As Integer, kl As Integer
        Dim cnt As Integer, cnt1 As Integer, cnt2 As Integer, cnt3 As Integer, tmax0 As Integer
        Dim dcnt As Integer, omax As Integer

        ' Indexed by (day, hour) with row and column 0 included, so occurrences whose position was
        ' reset to 0 are still tallied at (0,0).
        Dim iCnt(Define.gintDay, Define.gintHour) As Integer   '授業の数
        Dim lCnt(Define.gintDay, Define.gintHour) As Integer   '選択授業の数
        Dim ret As Integer
        ret = 0
        ' t0 and the counters are reset on each call, because callers reuse the same variables for
        ' every teacher.
        t0 = 0
        tmax0 = 0
        cnt1 = 0
        cnt = 0
        cnt2 = 0
        cnt3 = 0

        '先生不正な場合
        If (TT > Define.gintTeach Or TT <= 0) Then
            Exit Function
        End If

        '固定授業数の取得
        If Define.gintDay <= 14 Then
            If Define.gintHour <= 16 Then
                ReDim tCNT(14, 16)
            Else
                ReDim tCNT(14, Define.gintHour)
            End If
        Else
            If Define.gintHour <= 16 Then
                ReDim tCNT(Define.gintDay, 16)
            Else
                ReDim tCNT(Define.gintDay, Define.gintHour)
            End If
        End If

        '先生の授業可能コマ数
        For i = 1 To Define.gintDay
            dcnt = 0
            For jj = 1 To Define.gintHour
                Select Case Define.Teach(TT).iOPT.iNM(i, jj)
                    Case 1, 9, 57
                        dcnt = dcnt + 1
                End Select
            Next jj
            tmax0 = tmax0 + dcnt
            omax = Define.Teach(TT).optMAX
            ' A teacher value of 0 or less falls back to the global gintOPTMAX. If that is also 0
            ' or less, no daily cap is applied.
            If omax <= 0 Then
                omax = Define.gintOPTMAX
            End If
            If dcnt > omax And omax > 0 Then
                dcnt = omax
            End If
            t0 = t0 + dcnt
        Next i

        '授業
        If Define.gintJyugyo > 0 Then
            For i = 1 To Define.gintJyugyo
                If TT = Define.JUGYO(i).CRLT(0).intT Then
                    If Define.gintLSPCNT <= 0 Or (Define.gintLSPCNT > 0 And Define.JUGYO(i).intSpecialP <= 0) Then
                        For ii = 1 To Define.JUGYO(i).numMAX
                            Select Case Define.JUGYO(i).intNKJH(ii).intHOPT
                                ' Forced-fixed codes 10–13 always count toward cnt1. A position
                                ' past the grid is cleared to (0,0), but the code is kept.
                                Case 10 To 13
                                    '連強制固定
                                    '教科書３
                                    isStaticOrNot = 2
                                    cnt1 = cnt1 + 1
                                    ' Only the upper bounds are compared, so a day or hour of 0
                                    ' passes as in range.
                                    If Define.gintDay >= Define.JUGYO(i).intDnum(ii) And Define.gintHour >= Define.JUGYO(i).intHnum(ii) Then
                                    Else   '範囲外のなら、
                                        Define.JUGYO(i).intDnum(ii) = 0
                                        Define.JUGYO(i).intHnum(ii) = 0
                                    End If
                                    '↑↑↑時間割範囲外のなら、
                                Case 20 To 23
                                    '固定
                                    '教科書３
                                    If isStaticOrNot = 0 Then
                                        isStaticOrNot = 1
                                    End If
                                    ' Fixed codes 20–23 count toward cnt1 either way. When the
                                    ' position is outside the grid, the code drops by 10 into
                                    ' 10–13 and the position is cleared, so later passes see it as
                                    ' automatic.
                                    If Define.gintDay >= Define.JUGYO(i).intDnum(ii) And Define.gintHour >= Define.JUGYO(i).intHnum(ii) Then
                                        cnt1 = cnt1 + 1   '固定
                                    Else   '範囲外のなら、
                                        cnt1 = cnt1 + 1   '固定
                                        Define.JUGYO(i).intNKJH(ii).intHOPT = Define.JUGYO(i).intNKJH(ii).intHOPT - 10  '自動処理対象にする
                                        Define.JUGYO(i).intDnum(ii) = 0
                                        Define.JUGYO(i).intHnum(ii) = 0
                                    End If
                                    '↑↑↑時間割範囲外のなら、

                            End Select

                            '先生の固定授業数の総数
                            If Define.JUGYO(i).CRLT(0).intL <= Define.gintLesson And Define.JUGYO(i).CRLT(0).intL > 0 Then
                                ' This increment does not depend on the HOPT code. Any occurrence
                                ' of a lesson whose Lesson entry has a positive intNOCount adds
                                ' one at its current (day, hour).
                                If Define.Lesson(Define.JUGYO(i).CRLT(0).intL).intNOCount > 0 Then
                                    '固定授業を持つ先生の数を加算する。
                                    iCnt(Define.JUGYO(i).intDnum(ii), Define.JUGYO(i).intHnum(ii)) += 1
                                End If
                            End If
                        Next ii
                    End If
                End If
            Next i
        End If
        '選択授業
        If Define.gintSJyugyo > 0 Then
            ' Elective lessons are scanned per occurrence ii. For each occurrence the code looks
            ' for a member row for this teacher whose jFlg has "○" at character ii.
            For i = 1 To Define.gintSJyugyo
                If Define.Sentaku(i).intCRLTMAX > 0 Then
                    If Define.gintLSPCNT <= 0 Or (Define.gintLSPCNT > 0 And Define.Sentaku(i).intSpecialP <= 0) Then
                        If Define.Sentaku(i).numMAX > 0 Then
                            For ii = 1 To Define.Sentaku(i).numMAX
                                '選択授業の回数

                                '1時間の授業
                                For jj = 1 To Define.Sentaku(i).intCRLTMAX
                                    If TT = Define.Sentaku(i).CRLT(jj).intT Then
                                        '選択授業で該当先生を見つけたら
                                        If Mid(Define.Sentaku(i).CRLT(jj).jFlg, ii, 1) = "○" Then   '選択教科書のメンバーＯから
                                            ' Codes 30–33 and 40–43 mirror the 10–13 and 20–23
                                            ' handling above, but for cnt2.
                                            Select Case Define.Sentaku(i).intNKJH(ii).intHOPT
                                                Case 30 To 33
                                                    '選択教科書３
                                                    '選択強制固定(選択する)
                                                    isStaticOrNot = 2
                                                    cnt2 = cnt2 + 1
                                                    If Define.gintDay >= Define.Sentaku(i).intDnum(ii) And Define.gintHour >= Define.Sentaku(i).intHnum(ii) Then
                                                    Else   '範囲外のなら、
                                                        Define.Sentaku(i).intDnum(ii) = 0
                                                        Define.Sentaku(i).intHnum(ii) = 0
                                                    End If
                                                Case 40 To 43
                                                    If isStaticOrNot = 0 Then
                                                        isStaticOrNot = 1
                                                    End If
                                                    If Define.gintDay >= Define.Sentaku(i).intDnum(ii) And Define.gintHour >= Define.Sentaku(i).intHnum(ii) Then
                                                        cnt2 = cnt2 + 1   '選択固定
                                                    Else   '範囲外のなら、
                                                        cnt2 = cnt2 + 1   '選択固定
                                                        Define.Sentaku(i).intNKJH(ii).intHOPT = Define.Sentaku(i).intNKJH(ii).intHOPT - 10  '自動処理対象にする
                                                        Define.Sentaku(i).intDnum(ii) = 0
                                                        Define.Sentaku(i).intHnum(ii) = 0
                                                    End If
                                            End Select
                                            '選択授業を持つ先生の数を加算する。（同時にする）
                                            If Define.Sentaku(i).CRLT(jj).intL <= Define.gintLesson And Define.Sentaku(i).CRLT(jj).intL > 0 Then
                                                ' lCnt counts elective occurrences whose Lesson has
                                                ' a positive intNOCount, at the occurrence's stored
                                                ' position.
                                                If Define.Lesson(Define.Sentaku(i).CRLT(jj).intL).intNOCount > 0 Then
                                                    lCnt(Define.Sentaku(i).intDnum(ii), Define.Sentaku(i).intHnum(ii)) += 1
                                                End If
                                            End If
                                            ' Stops at the first matching member row, so one
                                            ' occurrence adds at most once to cnt2 and lCnt for
                                            ' this teacher.
                                            Exit For
                                        End If
                                    End If
                                Next jj
                            Next ii
                        End If
                    End If
                End If
            Next i
        End If
        '固定授業の数の集計
        For ii = 0 To Define.gintDay
            ' The loops start at 0 so the cleared (0,0) cell is included. tCNT(0,0) gathers the
            ' number of cells equal to 1.
            For jj = 0 To Define.gintHour
                If tCNT(ii, jj) = 1 Then
                    tCNT(0, 0) = tCNT(0, 0) + 1
                End If
                '固定授業として数を加算する。
                If iCnt(ii, jj) >= 1 Then
                    cnt = cnt + iCnt(ii, jj)
                End If

                If lCnt(ii, jj) >= 1 Then
                    cnt3 = cnt3 + lCnt(ii, jj)
                End If
            Next jj
        Next ii


        ' kl is the smaller of the intNOCount occurrences and the slots lost to the daily cap
        ' (tmax0 − t0). Example: cnt1 20, cnt2 4, tCNT(0,0) 0, t0 22, tmax0 24 and cnt+cnt3 3 give
        ' kl = min(3, 2) = 2, so ret = 24 − 22 − 2 = 0.
        If cnt + cnt3 > tmax0 - t0 Then
            kl = tmax0 - t0
        Else
            kl = cnt + cnt3
        End If

        '(注意)固定授業は設定値よりも超えていてはいけない。同時を考慮したものに変更10/07
        '(注意)終日指定の日がそうでない日より大きい場合、カウントがずれる可能性有り
        '(注意)計算上の理由からずれてもOK即ち『限度最大数ではなく先生の必要授業数での解』としている
        ret = cnt1 + cnt2 + tCNT(0, 0) - t0 - kl   '時数が制約内からの解を求めている
        TTcnt = cnt1 + cnt2 + tCNT(0, 0)  '授業数
        Jcnt = cnt1
        SJcnt = cnt2
        ' With gintLCNT = 1 the reported counts leave out the intNOCount occurrences. The return
        ' value is unchanged by this.
        If Define.gintLCNT = 1 Then
            TTcnt = cnt1 + cnt2 + tCNT(0, 0) - cnt - cnt3
            Jcnt = cnt1 - cnt
            SJcnt = cnt2 - cnt3
        End If

        ' tCNT is module-level, so it is erased here and rebuilt by ReDim on the next call.
        Erase tCNT

        fTJcheck = ret

    End Function

    '*************************************************************************************
    '   機能説明  ：10/04修正
    '*************************************************************************************
    Public Function fChkART() As Integer    '先生
        ' Returns 99 when no lessons of either kind exist, 1 when any teacher, class or room is
        ' overloaded, and 0 otherwise.
        Dim i As Integer

        Dim jCnt As Integer
        Dim sJCnt As Integer
        Dim tCnt As Integer
        Dim t0 As Integer
        Dim ct0 As Integer
        Dim rt0 As Integer

        Dim cnt As Integer  '固定授業を設定限度数を超えていたら  
        Dim isStaticOrNot As Integer  '固定授業なら1
        Dim tName As String  '先生名  
        Dim tNames As String  'クラス名
        Dim CNG, CNGR As Integer
        Dim tNamer As String  '教室名
        fChkART = 0
        tName = ""
        tNames = ""
        If Define.gintJyugyo = 0 And Define.gintSJyugyo = 0 Then
            fChkART = 99
            MessageBox.Show(mdi2020.Instance, "授業が登録されていません", " 授業チェック", MessageBoxButtons.OK)
            Exit Function
        End If

        ' setTeach rows hold, per teacher: 0 the index, 1 the check result less elective count, 2
        ' Jcnt, 3 SJcnt and 4 TTcnt.
        ReDim setTeach(4, Define.gintTeach + 1)
        ReDim setJugyo(1, Define.gintJyugyo + 1)
        ReDim setSentaku(1, Define.gintSJyugyo + 1)
        '先生ごと、時間数の確認（授業数、選択数）
        For i = 1 To Define.gintTeach

            ' This must be reset before each call, because fTJcheck only raises the value and
            ' never lowers it.
            isStaticOrNot = 0
            setTeach(1, i) = fTJcheck(i, jCnt, sJCnt, tCnt, t0, isStaticOrNot)

            setTeach(2, i) = jCnt
            setTeach(3, i) = sJCnt
            setTeach(4, i) = tCnt
            ' A teacher is named only when the result is positive and isStaticOrNot is not 1, that
            ' is, 0 or 2.
            If setTeach(1, i) > 0 Then
                If isStaticOrNot <> 1 Then
                    cnt = 1
                    If tName <> "" Then
                        tName = tName & ","
                    End If
                    tName = tName & Trim(Define.Teach(i).strName) & "：" & tCnt.ToString & "時間"

                End If
            End If

            ' The elective count is subtracted after the overload test, so setTeach(1, i) holds a
            ' different value from the one just tested.
            setTeach(1, i) = setTeach(1, i) - sJCnt
            setTeach(0, i) = i

        Next
        ' The teacher report does not stop the checks, so the class and room checks still run and
        ' can add their own messages.
        If cnt > 0 Then
            fChkART = 1
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業の多すぎる先生がいます。" & "（" & tName & "）" & vbCrLf &
                "[設定と表示]-[授業の確認]-[先生別授業確認]で授業時数をチェックしてください" & vbCrLf
            mdi2020.Instance.menuTJyugyo_Click(mdi2020.Instance, New EventArgs())
        End If

        'クラスごと、時間数の確認（授業数、選択数）
        'オーバー時数のリストの作成
        For i = 1 To Define.gintClass

            ' Only a positive fCJcheck result is treated as overloaded. The tCnt it returns is
            ' shown next to the class name.
            If fCJcheck(i, jCnt, sJCnt, tCnt, ct0) > 0 Then
                CNG = 1
                If tNames <> "" Then
                    tNames = tNames & ","
                End If
                tNames = tNames & Trim(Define.Class_Renamed(i).strName) & "：" & tCnt.ToString & "時間"
            End If
        Next
        ' As with teachers, the log is appended to rather than replaced, and the class view is
        ' opened once for all listed classes.
        If CNG > 0 Then
            fChkART = 1
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業の多すぎるクラスがあります。" & "（" & tNames & "）" & vbCrLf &
                "[設定と表示]-[授業の確認]-[クラス別授業確認]で授業時数をチェックしてください" & vbCrLf
            mdi2020.Instance.menuCJyugyo_Click(mdi2020.Instance, New EventArgs())
        End If

        'オーバー時数のリストの作成
        '教室ごと、時間数の確認（授業数、選択数）
        For i = 1 To Define.gintRoom

            ' Rooms follow the same pattern using fRJcheck. rt0 receives its t0 output but is not
            ' used in the report.
            If fRJcheck(i, jCnt, sJCnt, tCnt, rt0) > 0 Then
                CNGR = 1
                If tNamer <> "" Then
                    tNamer = tNamer & ","
                End If
                tNamer = tNamer & Trim(Define.Room(i).strName) & "：" & tCnt.ToString & "時間"
            End If
        Next
        ' The room message also points to the simultaneous-capacity setting, since that can change
        ' how many lessons a room can hold at once.
        If CNGR > 0 Then
            fChkART = 1
            fmLOG.Instance.Text1.Text = fmLOG.Instance.Text1.Text & "授業の多すぎる教室があります。" & "（" & tNamer & "）" & vbCrLf &
                "[設定と表示]-[教室]で該当の教室を開き、[教室の詳細設定]で同時収容数をチェックしてください" & vbCrLf &
                "[設定と表示]-[授業の確認]-[教室別授業確認]で授業時数をチェックしてください" & vbCrLf & vbCrLf
            mdi2020.Instance.menuRJyugyo_Click(mdi2020.Instance, New EventArgs())
        End If

    End Function


End Module
