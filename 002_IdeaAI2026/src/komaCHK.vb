Module komaCHK
    ''' <summary>
    ''' Scans every subject and class for lessons with more periods than gintDay and writes
    ''' warnings to fmLOG.Text1. Regular lessons (JUGYO) and electives (Sentaku) are counted
    ''' separately. Only entries with a class, room and teacher set count, and entries with
    ''' intSpecialP = 1 are skipped. When gintABC is positive, fiLCABCCheck runs at the end.
    ''' </summary>
    Function fiLCCheck() As Integer
        ' The function name is never assigned, so every call returns 0, including the early exit
        ' below. returnCode only decides, once the whole scan is over, whether the closing hint is
        ' appended to the log. Callers therefore learn about problems only through the text
        ' written to fmLOG.Text1, never through the result.
        Dim returnCode As Integer = 0
        ' w10 counts regular periods and w7 elective periods for the current class and subject,
        ' while wS10 lists the teachers and wS11 the electives that fed those counts. w6 records
        ' whether the subject allows two periods a day on the elective side. wS12 is the
        ' per-period marker string, and w8, wFrom and w13 are short-lived flags reset per period
        ' or per elective.
        Dim w10 As Integer
        Dim w1 As Integer
        Dim w2 As Integer
        Dim w3 As Integer
        Dim w4 As Integer
        Dim w5 As Integer
        Dim w6 As Integer
        Dim w As Integer
        Dim wS10 As String
        Dim wS11 As String
        Dim wS12 As String
        Dim w12 As Integer
        Dim w13 As Integer
        Dim w7 As Integer
        Dim w8 As Integer
        Dim wFrom As Integer

        ' Nothing is checked or logged while gintONAJI or gintCheckCHK is 0.
        If (gintONAJI = 0) Or (gintCheckCHK = 0) Then
            Exit Function
        End If

        ' Each subject and class pair is judged on its own. w10, w7 and wS10 are reset here, and
        ' wS11 and w6 just before the elective scan, so no count, name list or flag carries from
        ' one pair into the next. The outer loop is the subject, so the log lists every class for
        ' subject 1 before moving to subject 2.
        For w1 = 1 To gintLesson
            For w2 = 1 To gintClass
                w10 = 0
                w7 = 0
                wS10 = ""
                ' Indices run from 0 through gintJyugyo inclusive, so entry 0 of JUGYO is examined
                ' like any other. The class, subject, room and teacher tests are nested, so a
                ' lesson counts only when all four hold on its first row.
                For w = 0 To gintJyugyo
                    ' Only the first row, CRLT(0), of a regular lesson is examined. A lesson
                    ' without a room or a teacher is not counted.
                    If (JUGYO(w).CRLT(0).intC = w2) Then
                        If (JUGYO(w).CRLT(0).intL = w1) Then
                            If (JUGYO(w).CRLT(0).intR > 0) Then
                                If (JUGYO(w).CRLT(0).intT > 0) Then
                                    ' Continue For jumps to the next JUGYO entry. A special lesson
                                    ' therefore adds neither periods to w10 nor its teacher to
                                    ' wS10, even though it has already matched class, subject,
                                    ' room and teacher.
                                    If JUGYO(w).intSpecialP = 1 Then
                                        Continue For
                                    End If
                                    ' w10 counts the periods whose intJnum equals intKnum,
                                    ' summed over all matching lessons of this class and
                                    ' subject. wS10 collects the teacher names, joined with
                                    ' "、".
                                    For w3 = 1 To JUGYO(w).numMAX
                                        ' Example: a lesson with numMAX 4 whose periods 1, 2 and 4
                                        ' pass this test adds 3 to w10. A second lesson for the
                                        ' same class and subject keeps adding to the same w10, so
                                        ' the total covers every teacher of that subject in that
                                        ' class.
                                        If (JUGYO(w).intNKJH(w3).intJnum = JUGYO(w).intNKJH(w3).intKnum) Then
                                            w10 = w10 + 1
                                        End If
                                    Next
                                    ' Names are appended once per matching lesson, with no
                                    ' de-duplication, so a teacher who has two lessons for this
                                    ' class and subject appears twice in wS10 and therefore twice
                                    ' in the message.
                                    If wS10 = "" Then
                                        wS10 = wS10 & Trim(Teach(JUGYO(w).CRLT(0).intT).strName)
                                    Else
                                        wS10 = wS10 & "、" & Trim(Teach(JUGYO(w).CRLT(0).intT).strName)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' The regular-lesson warnings are written only when gintONAJIJS is positive.
                If (gintONAJIJS > 0) Then
                    ' wS10 is non-empty exactly when at least one lesson passed every filter, even
                    ' if none of its periods passed the intJnum test. That is why the two-per-day
                    ' note below can appear while w10 is still 0.
                    If (0 < Len(wS10)) Then
                        ' More periods than gintDay trigger the warning; example: 6 periods
                        ' with gintDay 5. The wording depends on whether the subject's
                        ' int2PDay allows two periods per day.
                        If (w10 > gintDay) Then
                            If Lesson(w1).int2PDay = 0 Then
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の先生（" & wS10 & "）の授業の合計が" & w10 & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                            Else
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の先生（" & wS10 & "）の授業の合計が" & w10 & "時間あります。科目のオプションにより、一日に同じ授業を2時間まで配置します" & vbCrLf
                            End If
                        End If
                        ' A subject with int2PDay set gets this note whenever it has any
                        ' regular lesson in this class, whatever the count.
                        If Lesson(w1).int2PDay > 0 Then
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の先生（" & wS10 & "）の授業は、科目のオプションにより、一日に２時間配置される可能性があります" & vbCrLf
                        End If
                    End If
                End If
                ' wS11 and w6 are reset once per class and subject, before any elective is read.
                ' w6 starts at 1 and can only fall to 0. Because the row test compares intL with
                ' w1, the subject checked for int2PDay is always w1 itself, so w6 ends 0 exactly
                ' when subject w1 has int2PDay 0 and some non-special elective with at least one
                ' period has a row naming it, in any class.
                wS11 = ""
                w6 = 1
                ' Electives run from index 0 through gintSJyugyo. Unlike w10, w7 keeps growing
                ' across electives here, and the block at the end of each elective may reset it,
                ' depending on gintONAJIJSEN and gintONAJIJS.
                For w4 = 0 To gintSJyugyo
                    ' The marker string holds one mark per period: 33 full-width spaces, with
                    ' position w3 set to "○" when that period counts. Periods beyond 33 have
                    ' no mark.
                    wS12 = StrDup(33, "　")
                    ' The marker string above is rebuilt for every elective, so marks never leak
                    ' from one elective into the next. w8, wFrom and w13 are cleared here and
                    ' again for every period, which keeps each period's verdict independent.
                    w8 = 0
                    wFrom = 0
                    w13 = 0
                    ' A special elective is skipped before any of its rows are read, so it affects
                    ' neither w7, wS11 nor the w6 flag for this class and subject.
                    If Sentaku(w4).intSpecialP = 1 Then
                        Continue For
                    End If
                    ' w3 is at the same time the period index into intNKJH, the character position
                    ' in each row's jFlg and the position in the marker string, so each elective
                    ' period maps to exactly one mark.
                    For w3 = 1 To Sentaku(w4).numMAX
                        w8 = 0
                        wFrom = 0
                        w13 = 0
                        ' w8 becomes 1 when some row of this elective has class w2, is flagged
                        ' "○" at period w3, and has a subject, room and teacher set. w6 drops
                        ' to 0 when any row for subject w1 belongs to a subject whose int2PDay
                        ' is 0.
                        For w5 = 1 To Sentaku(w4).intCRLTMAX
                            If Sentaku(w4).CRLT(w5).intL = w1 Then
                                If Lesson(Sentaku(w4).CRLT(w5).intL).int2PDay = 0 Then
                                    w6 = 0
                                End If
                            End If
                            If (Sentaku(w4).CRLT(w5).intC = w2) Then
                                ' Mid returns an empty string when w3 lies past the end of jFlg,
                                ' so a row with a shorter flag string counts as not flagged at
                                ' that period instead of failing.
                                If Mid(Sentaku(w4).CRLT(w5).jFlg, w3, 1) = "○" Then
                                    If (Sentaku(w4).CRLT(w5).intL > 0) Then
                                        If (Sentaku(w4).CRLT(w5).intR > 0) Then
                                            If (Sentaku(w4).CRLT(w5).intT > 0) Then
                                                w8 = 1
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        If w8 = 1 Then
                            ' wFrom becomes 1 when some row for subject w1 is flagged at
                            ' period w3 with a class, room and teacher set. This may be a
                            ' different row from the one that set w8, so the period counts
                            ' when both the class and the subject appear in the elective at
                            ' that period.
                            For w12 = 1 To Sentaku(w4).intCRLTMAX
                                If Sentaku(w4).CRLT(w12).intL = w1 Then
                                    If Mid(Sentaku(w4).CRLT(w12).jFlg, w3, 1) = "○" Then
                                        If (Sentaku(w4).CRLT(w12).intC > 0) Then
                                            If (Sentaku(w4).CRLT(w12).intR > 0) Then
                                                If (Sentaku(w4).CRLT(w12).intT > 0) Then
                                                    wFrom = 1
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                            If wFrom = 1 Then
                                ' Only periods whose intJnum equals intKnum are marked, the same
                                ' test used for regular lessons. Example: an elective whose
                                ' periods 1 and 2 pass the class and subject tests but where only
                                ' period 2 passes this test marks position 2 alone, adding 1 to w7
                                ' below.
                                If Sentaku(w4).intNKJH(w3).intJnum = Sentaku(w4).intNKJH(w3).intKnum Then Mid(wS12, w3, 1) = "○"
                            End If
                        End If
                    Next
                    ' w7 keeps adding across electives. w13 marks that this elective
                    ' contributed, so its name joins wS11.
                    For w3 = 1 To Sentaku(w4).numMAX
                        ' Marks are counted only up to numMAX, the same range that was written
                        ' above, so unmarked spaces are never counted.
                        If Mid(wS12, w3, 1) = "○" Then
                            w7 = w7 + 1
                            w13 = 1
                        End If
                    Next
                    ' An elective that marked no period is not named, so wS11 lists only electives
                    ' that actually added to w7. The list uses the same separator as wS10.
                    If w13 = 1 Then
                        If (wS11 = "") Then
                            wS11 = wS11 & Trim(Sentaku(w4).strName)
                        Else
                            wS11 = wS11 & "、" & Trim(Sentaku(w4).strName)
                        End If
                    End If
                    ' With gintONAJIJSEN on, a running total that still fits in gintDay is
                    ' discarded after each elective. That total is w7 alone when gintONAJIJS
                    ' is on and w7 + w10 otherwise, so the report below only sees a total that
                    ' passed gintDay since the last reset. Example: gintDay 5 with gintONAJIJS
                    ' on and electives of 3 and then 4 periods: 3 is reset, then 4 is reset,
                    ' and nothing is reported.
                    If gintONAJIJSEN > 0 Then
                        If gintONAJIJS > 0 Then
                            If w7 <= gintDay Then
                                ' The colon joins two statements on one line: both wS11 and w7 are
                                ' cleared, so the elective names gathered so far are dropped
                                ' together with their count.
                                wS11 = "" : w7 = 0
                            End If
                        Else
                            ' With gintONAJIJS off the reset test includes w10, so regular periods
                            ' use up part of the budget. Example: gintDay 5 and w10 2; an elective
                            ' adding 3 gives 5 and is reset, while one adding 4 gives 6 and is
                            ' kept for the report.
                            If w7 + w10 <= gintDay Then
                                wS11 = "" : w7 = 0
                            End If
                        End If
                    End If
                Next
                ' This mirrors the regular-lesson check. With gintONAJIJS on, the elective
                ' total is compared alone; with it off, the regular and elective totals are
                ' compared together. w6 decides between the leftover warning and the
                ' two-per-day note.
                If gintONAJIJSEN > 0 Then
                    If gintONAJIJS > 0 Then
                        If w7 > gintDay Then
                            If 0 = w6 Then
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の選択合同展開ＴＴ授業（" & wS11 & "）の授業の合計が" & w7 & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                            Else
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の選択合同展開ＴＴ授業（" & wS11 & "）の授業の合計が" & w7 & "時間あります。科目のオプション設定があるので一日に２時間まで配置します" & vbCrLf
                            End If
                        Else
                            ' With the elective total within gintDay only the two-per-day note can
                            ' be written here. It needs w6 still at 1, meaning no elective row
                            ' named a subject without int2PDay, and more than one elective period
                            ' counted.
                            If w6 = 1 And w7 > 1 Then
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の選択合同展開ＴＴ授業（" & wS11 & "）の授業は、科目のオプションにより、一日に２時間配置される可能性があります" & vbCrLf
                            End If
                        End If
                    Else
                        ' gintONAJIJS is already known not to be positive in this branch, so this
                        ' test passes only when it is exactly 0. A negative value writes nothing
                        ' for this pair.
                        If gintONAJIJS = 0 Then
                            If w10 + w7 > gintDay Then
                                If w6 = 0 Then
                                    ' The message is chosen by which lists are empty. With no
                                    ' teacher in wS10 only the elective total w7 is reported, with
                                    ' no elective in wS11 only the regular total w10, and
                                    ' otherwise the sum. Example: gintDay 5, w10 3 and w7 3 with
                                    ' both lists filled give the combined warning with 6.
                                    If (wS10 = "") Then
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の選択合同展開ＴＴ授業（" & wS11 & "）の授業の合計が" & w7 & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                    Else
                                        If wS11 = "" Then
                                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の先生（" & wS10 & "）の授業の合計が" & w10 & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                        Else
                                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の先生（" & wS10 & "）の授業と選択合同展開ＴＴ授業（" & wS11 & "）の授業の合計が" & w10 + w7 & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                            ' Only the combined regular-plus-elective warning
                                            ' sets returnCode to 3, and only that case adds the
                                            ' closing hint after the scan.
                                            returnCode = 3
                                        End If
                                    End If
                                Else
                                    ' When w6 is 1 the same three-way choice writes the
                                    ' two-per-day wording instead. returnCode is left unchanged on
                                    ' this side, so these cases never add the closing hint on
                                    ' their own.
                                    If (wS10 = "") Then
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の選択合同展開ＴＴ授業（" & wS11 & "）の授業の合計が" & w7 & "時間あります。科目のオプション設定があるので一日に２時間まで配置します" & vbCrLf
                                    Else
                                        If (wS11 = "") Then
                                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の先生（" & wS10 & "）の授業の合計が" & w10 & "時間あります。科目のオプション設定があるので一日に２時間まで配置します" & vbCrLf
                                        Else
                                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の先生（" & wS10 & "）の授業と選択合同展開ＴＴ授業（" & wS11 & "）の授業の合計が" & w10 + w7 & "時間あります。科目のオプション設定があるので一日に２時間まで配置します" & vbCrLf
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Clearing here follows the report. The next pair resets w7 and wS11 at its
                    ' own start as well, and the gintONAJIJSEN = 0 block below is skipped in this
                    ' branch anyway.
                    wS11 = "" : w7 = 0
                End If
                ' This is the same report for gintONAJIJSEN off, where totals are never reset
                ' inside the loop. w7 is therefore the sum over every elective for this class
                ' and subject.
                If (gintONAJIJSEN = 0) Then
                    If (gintONAJIJS > 0) Then
                        If w7 > gintDay Then
                            If 0 = w6 Then
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の選択合同展開ＴＴ授業（" & wS11 & "）の授業の合計が" & w7 & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                            Else
                                fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の選択合同展開ＴＴ授業（" & wS11 & "）の授業の合計が" & w7 & "時間あります。科目のオプション設定があるので一日に２時間まで配置します" & vbCrLf
                            End If
                        ElseIf w6 = 1 And (w7 > 1 Or w10 > 1) Then
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の選択合同展開ＴＴ授業（" & wS11 & "）の授業は、科目のオプションにより、一日に２時間配置される可能性があります" & vbCrLf
                        End If
                    Else
                        ' As in the branch above, only an exact 0 for gintONAJIJS reaches the
                        ' combined comparison.
                        If gintONAJIJS = 0 Then
                            ' Example: gintDay 5, w10 2 and electives totalling 4 give 6 > 5. With
                            ' w6 0 and both lists filled, the combined warning showing 6 is
                            ' written and returnCode becomes 3.
                            If w10 + w7 > gintDay Then
                                If (w6 = 0) Then
                                    If (wS10 = "") Then
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の選択合同展開ＴＴ授業（" & wS11 & "）の授業の合計が" & w7 & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                    ElseIf wS11 = "" Then
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の先生（" & wS10 & "）の授業の合計が" & w10 & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                    Else
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の先生（" & wS10 & "）の授業と選択合同展開ＴＴ授業（" & wS11 & "）の授業の合計が" & w10 + w7 & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                        returnCode = 3
                                    End If
                                Else
                                    ' Same three-way choice with the two-per-day wording; as in
                                    ' the other branch, returnCode is not touched here.
                                    If wS10 = "" Then
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の選択合同展開ＴＴ授業（" & wS11 & "）の授業の合計が" & w7 & "時間あります。科目のオプション設定があるので一日に２時間まで配置します" & vbCrLf
                                    ElseIf wS11 = "" Then
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の先生（" & wS10 & "）の授業の合計が" & w10 & "時間あります。科目のオプション設定があるので一日に２時間まで配置します" & vbCrLf
                                    Else
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w2).strName) & "）の科目（" & Trim(Lesson(w1).strName) & "）の先生（" & wS10 & "）の授業と選択合同展開ＴＴ授業（" & wS11 & "）の授業の合計が" & w10 + w7 & "時間あります。科目のオプション設定があるので一日に２時間まで配置します" & vbCrLf
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Next
        ' returnCode is read once, after every subject and class has been scanned, so the hint
        ' appears at most once however many combined warnings were written.
        If returnCode = 3 Then
            fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "オプションの「一日に同じ授業を二度しない」を有効にしたまま、「同じ科目でも授業と選択授業の科目を別の科目とする」にチェックをつけることで残り駒になる授業を減らすことができます" & vbCrLf & vbCrLf
        End If
        ' fiLCABCCheck runs only after the whole scan, and its result is not read here.
        If gintABC > 0 Then
            fiLCABCCheck()
        End If
    End Function

    ''' <summary>
    ''' For each rule in gintOPTKam naming up to three subjects, sums those subjects' periods
    ''' per class across regular lessons and electives. It warns when the sum exceeds gintDay.
    ''' Nothing is checked while gintABC or gintCheckCHK is 0.
    ''' </summary>
    Function fiLCABCCheck() As Integer
        ' As in fiLCCheck, the function name is never assigned, so the result is 0. returnCode
        ' only controls the closing hint, but here every warning sets it, not only the combined
        ' one.
        Dim returnCode As Integer = 0

        Dim w10 As Integer
        Dim w11 As Integer
        Dim w12 As Integer
        Dim w13 As Integer
        Dim w14 As Integer
        Dim w15 As Integer
        Dim w7 As Integer
        Dim w3 As Integer
        Dim w4 As Integer
        Dim w31 As Integer
        ' When fiLCCheck calls this, both tests already hold there; a direct caller relies on this
        ' guard to skip the scan.
        If (gintABC = 0) Or (gintCheckCHK = 0) Then
            Exit Function
        End If

        ' w11, w12 and w16 hold the rule's three subjects, w13 the rule index, w14 the subject and
        ' w15 the class. w17 walks electives and w18 their periods. wB and w31 record whether the
        ' class and the rule subject are present at a period, w20 whether the elective
        ' contributed, wS11 is the marker string and wS12 lists the contributing electives.
        Dim wS10 As String
        Dim wS11 As String
        Dim wS12 As String
        Dim w18 As Integer
        Dim w16 As Integer
        Dim w17 As Integer
        Dim w20 As Integer
        Dim wB As Boolean

        ' Every subject, class and rule triple is visited, but only the triple where w14 is the
        ' rule's smallest subject sums anything. For every other triple w10 and w7 stay 0, so the
        ' reports below see zero totals.
        For w14 = 1 To gintLesson
            For w15 = 1 To gintClass
                ' gintOPTKam is indexed by position, 1 to 3, and by rule number, 1 to
                ' gintOPTKamMAX.
                For w13 = 1 To gintOPTKamMAX
                    ' w10, w7 and wS10 start fresh for every rule.
                    w10 = 0
                    w7 = 0
                    wS10 = ""
                    ' A negative first subject switches the rule off. A 0 in any of the three
                    ' positions marks an empty position, and the 0 < tests below skip it.
                    If Not (gintOPTKam(1, w13) < 0) Then
                        ' The rule is entered only when the current subject w14 sits in one of its
                        ' three positions.
                        If (w14 = gintOPTKam(1, w13) Or w14 = gintOPTKam(2, w13) Or w14 = gintOPTKam(3, w13)) Then
                            w11 = gintOPTKam(1, w13) 'この番目の条件の科目１
                            w12 = gintOPTKam(2, w13)
                            w16 = gintOPTKam(3, w13)
                            ' A rule is handled only while w14 is the smallest nonzero subject
                            ' in it, so a rule naming two or three subjects is summed once
                            ' rather than once per subject. Example: for the subjects (5, 3,
                            ' 0) only w14 = 3 passes; at w14 = 5 the test 5 <= 3 fails.
                            If ((w14 <= w11 Or w11 = 0) And (w14 <= w12 Or w12 = 0) And (w14 <= w16 Or w16 = 0)) Then
                                ' A first position of 0 passes the negative test above but adds
                                ' nothing here, so a rule can name subjects in its second and
                                ' third positions only.
                                If (0 < gintOPTKam(1, w13)) Then
                                    ' The regular periods of all listed subjects are added
                                    ' into one w10 and one wS10, so the subjects share a
                                    ' single budget of gintDay.
                                    For w3 = 0 To gintJyugyo
                                        ' Unlike fiLCCheck, intSpecialP is not tested, so special
                                        ' regular lessons count toward the rule's shared total.
                                        If (JUGYO(w3).CRLT(0).intC = w15) Then
                                            If (JUGYO(w3).CRLT(0).intL = w11) Then
                                                If (JUGYO(w3).CRLT(0).intR > 0) Then
                                                    If (JUGYO(w3).CRLT(0).intT > 0) Then
                                                        For w4 = 1 To JUGYO(w3).numMAX
                                                            If (JUGYO(w3).intNKJH(w4).intJnum = JUGYO(w3).intNKJH(w4).intKnum) Then
                                                                w10 = w10 + 1
                                                            End If
                                                        Next
                                                        ' Each counted lesson appends a teacher-and-subject
                                                        ' pair, so the message names every lesson that fed
                                                        ' w10, with repeats when two lessons share a teacher
                                                        ' and subject.
                                                        If wS10 = "" Then
                                                            wS10 = wS10 & "先生（" & Trim(Teach(JUGYO(w3).CRLT(0).intT).strName) & "）の科目（" & Trim(Lesson(JUGYO(w3).CRLT(0).intL).strName) & "）"
                                                        Else
                                                            wS10 = wS10 & "、先生（" & Trim(Teach(JUGYO(w3).CRLT(0).intT).strName) & "）の科目（" & Trim(Lesson(JUGYO(w3).CRLT(0).intL).strName) & "）"
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                                ' The second position is summed into the same w10 and wS10. If a
                                ' rule repeats a subject, as in (3, 3, 0), that subject's lessons
                                ' are counted once per position, here twice, because w14 = 3
                                ' passes the smallest-subject test.
                                If 0 < gintOPTKam(2, w13) Then
                                    For w3 = 0 To gintJyugyo
                                        If (JUGYO(w3).CRLT(0).intC = w15) Then
                                            If (JUGYO(w3).CRLT(0).intL = w12) Then
                                                If (JUGYO(w3).CRLT(0).intR > 0) Then
                                                    If (JUGYO(w3).CRLT(0).intT > 0) Then
                                                        For w4 = 1 To JUGYO(w3).numMAX
                                                            If (JUGYO(w3).intNKJH(w4).intJnum = JUGYO(w3).intNKJH(w4).intKnum) Then
                                                                w10 = w10 + 1
                                                            End If
                                                        Next
                                                        If wS10 = "" Then
                                                            wS10 = wS10 & "先生（" & Trim(Teach(JUGYO(w3).CRLT(0).intT).strName) & "）の科目（" & Trim(Lesson(JUGYO(w3).CRLT(0).intL).strName) & "）"
                                                        Else
                                                            wS10 = wS10 & "、先生（" & Trim(Teach(JUGYO(w3).CRLT(0).intT).strName) & "）の科目（" & Trim(Lesson(JUGYO(w3).CRLT(0).intL).strName) & "）"
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                                ' Third position, same scan and the same accumulators, so all
                                ' listed subjects share one regular total.
                                If 0 < gintOPTKam(3, w13) Then
                                    For w3 = 0 To gintJyugyo
                                        If (JUGYO(w3).CRLT(0).intC = w15) Then
                                            If (JUGYO(w3).CRLT(0).intL = w16) Then
                                                If (JUGYO(w3).CRLT(0).intR > 0) Then
                                                    If (JUGYO(w3).CRLT(0).intT > 0) Then
                                                        For w4 = 1 To JUGYO(w3).numMAX
                                                            If (JUGYO(w3).intNKJH(w4).intJnum = JUGYO(w3).intNKJH(w4).intKnum) Then
                                                                w10 = w10 + 1
                                                            End If
                                                        Next
                                                        If wS10 = "" Then
                                                            wS10 = wS10 & "先生（" & Trim(Teach(JUGYO(w3).CRLT(0).intT).strName) & "）の科目（" & Trim(Lesson(JUGYO(w3).CRLT(0).intL).strName) & "）"
                                                        Else
                                                            wS10 = wS10 & "、先生（" & Trim(Teach(JUGYO(w3).CRLT(0).intT).strName) & "）の科目（" & Trim(Lesson(JUGYO(w3).CRLT(0).intL).strName) & "）"
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                    ' Each rule's regular total is reported on its own, inside the rule loop.
                    If (gintONAJIJS > 0) Then
                        ' This report sits inside the rule loop, so one class can get one line per
                        ' rule whose regular total passes gintDay. Unlike fiLCCheck, it also sets
                        ' returnCode, so the closing hint follows.
                        If w10 > gintDay Then
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w15).strName) & "）の" & wS10 & "の授業の合計が" & w10 & "時間あります。現在のままでは、「同じ日に授業できない科目がある」のオプション設定があるために残り駒になる授業が出ます" & vbCrLf
                            returnCode = 3
                        End If
                    End If
                    ' wS12 starts empty for each rule, and w7 was cleared at the top of the rule,
                    ' so the elective half starts from zero.
                    wS12 = ""
                    ' The same gate as the regular half is applied again, so the elective totals
                    ' belong to the same rule, subject and class triple.
                    If Not (gintOPTKam(1, w13) < 0) Then
                        If (w14 = gintOPTKam(1, w13) Or w14 = gintOPTKam(2, w13) Or w14 = gintOPTKam(3, w13)) Then
                            w11 = gintOPTKam(1, w13) 'この番目の条件の科目１
                            w12 = gintOPTKam(2, w13)
                            w16 = gintOPTKam(3, w13)
                            If ((w14 <= w11 Or w11 = 0) And (w14 <= w12 Or w12 = 0) And (w14 <= w16 Or w16 = 0)) Then
                                If (0 < gintOPTKam(1, w13)) Then
                                    ' Electives are not filtered by intSpecialP here, and nothing
                                    ' resets w7 between electives, so w7 sums every contributing
                                    ' elective for every listed subject of the rule.
                                    For w17 = 0 To gintSJyugyo
                                        ' This is the same 33-position marker string as in
                                        ' fiLCCheck. A period counts when the class and the
                                        ' rule subject both appear flagged at it, possibly in
                                        ' different rows.
                                        wS11 = StrDup(33, "　")
                                        ' Each period starts with neither the class nor the
                                        ' subject found. w20 is also cleared per period, but only
                                        ' the counting loop after the period loop sets it, so it
                                        ' reflects the whole elective.
                                        For w18 = 1 To Sentaku(w17).numMAX
                                            wB = False
                                            w31 = 0
                                            w20 = 0
                                            ' First pass: class w15 must appear in some row
                                            ' flagged at period w18 with subject, room and teacher
                                            ' set. The scan stops at the first such row.
                                            For w3 = 1 To Sentaku(w17).intCRLTMAX
                                                If (Sentaku(w17).CRLT(w3).intC = w15) Then
                                                    If (Mid(Sentaku(w17).CRLT(w3).jFlg, w18, 1) = "○") Then
                                                        If (0 < Sentaku(w17).CRLT(w3).intL) Then
                                                            If (0 < Sentaku(w17).CRLT(w3).intR) Then
                                                                If (0 < Sentaku(w17).CRLT(w3).intT) Then
                                                                    wB = True
                                                                    Exit For
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next w3
                                            If (wB = True) Then
                                                ' Second pass: some row of rule subject w11 must be
                                                ' flagged at the same period with class, room and
                                                ' teacher set. It may be a different row from the
                                                ' first pass, and its class is not compared with
                                                ' w15.
                                                For w3 = 1 To Sentaku(w17).intCRLTMAX
                                                    If (Sentaku(w17).CRLT(w3).intL = w11) Then
                                                        If (Mid(Sentaku(w17).CRLT(w3).jFlg, w18, 1) = "○") Then
                                                            If (0 < Sentaku(w17).CRLT(w3).intC) Then
                                                                If (0 < Sentaku(w17).CRLT(w3).intR) Then
                                                                    If (0 < Sentaku(w17).CRLT(w3).intT) Then
                                                                        w31 = 1
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next w3
                                                If w31 = 1 Then
                                                    ' The Mid statement replaces one character in place,
                                                    ' so the marker keeps its length and other positions
                                                    ' keep their marks.
                                                    If (Sentaku(w17).intNKJH(w18).intJnum = Sentaku(w17).intNKJH(w18).intKnum) Then Mid(wS11, w18, 1) = "○"
                                                End If
                                            End If
                                        Next
                                        ' Counting runs only after every period is marked, so each
                                        ' marked position adds exactly 1 to w7, and positions
                                        ' beyond numMAX are not read.
                                        For w18 = 1 To Sentaku(w17).numMAX
                                            If (Mid(wS11, w18, 1) = "○") Then
                                                w7 = w7 + 1
                                                w20 = 1
                                            End If
                                        Next
                                        If w20 = 1 Then
                                            If (wS12 = "") Then
                                                ' wS12 lists each contributing elective together
                                                ' with the rule subject it was counted for.
                                                wS12 = wS12 & "選択授業（" & Trim(Sentaku(w17).strName) & "）の科目（" & Trim(Lesson(w11).strName) & "）"
                                            Else
                                                wS12 = wS12 & "、選択授業（" & Trim(Sentaku(w17).strName) & "）の科目（" & Trim(Lesson(w11).strName) & "）"
                                            End If
                                        End If
                                    Next w17
                                End If
                                ' The second subject rebuilds its own marker string per elective,
                                ' so a period with rows for two listed subjects is counted once
                                ' for each. Example: an elective period with rows for both
                                ' subjects 3 and 5 adds 2 to w7 under the rule (3, 5, 0).
                                If 0 < gintOPTKam(2, w13) Then
                                    For w17 = 0 To gintSJyugyo
                                        wS11 = StrDup(33, "　")
                                        For w18 = 1 To Sentaku(w17).numMAX
                                            wB = False
                                            w31 = 0
                                            w20 = 0
                                            For w3 = 1 To Sentaku(w17).intCRLTMAX
                                                If (Sentaku(w17).CRLT(w3).intC = w15) Then
                                                    If (Mid(Sentaku(w17).CRLT(w3).jFlg, w18, 1) = "○") Then
                                                        If (0 < Sentaku(w17).CRLT(w3).intL) Then
                                                            If (0 < Sentaku(w17).CRLT(w3).intR) Then
                                                                If (0 < Sentaku(w17).CRLT(w3).intT) Then
                                                                    wB = True
                                                                    Exit For
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next w3
                                            If (wB = True) Then
                                                For w3 = 1 To Sentaku(w17).intCRLTMAX
                                                    If (Sentaku(w17).CRLT(w3).intL = w12) Then
                                                        If (Mid(Sentaku(w17).CRLT(w3).jFlg, w18, 1) = "○") Then
                                                            If (0 < Sentaku(w17).CRLT(w3).intC) Then
                                                                If (0 < Sentaku(w17).CRLT(w3).intR) Then
                                                                    If (0 < Sentaku(w17).CRLT(w3).intT) Then
                                                                        w31 = 1
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next w3
                                                If w31 = 1 Then
                                                    If (Sentaku(w17).intNKJH(w18).intJnum = Sentaku(w17).intNKJH(w18).intKnum) Then Mid(wS11, w18, 1) = "○"
                                                End If
                                            End If
                                        Next
                                        For w18 = 1 To Sentaku(w17).numMAX
                                            If (Mid(wS11, w18, 1) = "○") Then
                                                w7 = w7 + 1
                                                w20 = 1
                                            End If
                                        Next
                                        If w20 = 1 Then
                                            If (wS12 = "") Then
                                                wS12 = wS12 & "選択授業（" & Trim(Sentaku(w17).strName) & "）の科目（" & Trim(Lesson(w12).strName) & "）"
                                            Else
                                                wS12 = wS12 & "、選択授業（" & Trim(Sentaku(w17).strName) & "）の科目（" & Trim(Lesson(w12).strName) & "）"
                                            End If
                                        End If
                                    Next w17
                                End If
                                ' Third subject, same two passes; its electives are named in wS12
                                ' with subject w16.
                                If 0 < gintOPTKam(3, w13) Then
                                    For w17 = 0 To gintSJyugyo
                                        wS11 = StrDup(33, "　")
                                        For w18 = 1 To Sentaku(w17).numMAX
                                            wB = False
                                            w31 = 0
                                            w20 = 0
                                            For w3 = 1 To Sentaku(w17).intCRLTMAX
                                                If (Sentaku(w17).CRLT(w3).intC = w15) Then
                                                    If (Mid(Sentaku(w17).CRLT(w3).jFlg, w18, 1) = "○") Then
                                                        If (0 < Sentaku(w17).CRLT(w3).intL) Then
                                                            If (0 < Sentaku(w17).CRLT(w3).intR) Then
                                                                If (0 < Sentaku(w17).CRLT(w3).intT) Then
                                                                    wB = True
                                                                    Exit For
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next w3
                                            If (wB = True) Then
                                                For w3 = 1 To Sentaku(w17).intCRLTMAX
                                                    If (Sentaku(w17).CRLT(w3).intL = w16) Then
                                                        If (Mid(Sentaku(w17).CRLT(w3).jFlg, w18, 1) = "○") Then
                                                            If (0 < Sentaku(w17).CRLT(w3).intC) Then
                                                                If (0 < Sentaku(w17).CRLT(w3).intR) Then
                                                                    If (0 < Sentaku(w17).CRLT(w3).intT) Then
                                                                        w31 = 1
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next w3
                                                If w31 = 1 Then
                                                    If (Sentaku(w17).intNKJH(w18).intJnum = Sentaku(w17).intNKJH(w18).intKnum) Then Mid(wS11, w18, 1) = "○"
                                                End If
                                            End If
                                        Next
                                        For w18 = 1 To Sentaku(w17).numMAX
                                            If (Mid(wS11, w18, 1) = "○") Then
                                                w7 = w7 + 1
                                                w20 = 1
                                            End If
                                        Next
                                        If w20 = 1 Then
                                            If (wS12 = "") Then
                                                wS12 = wS12 & "選択授業（" & Trim(Sentaku(w17).strName) & "）の科目（" & Trim(Lesson(w16).strName) & "）"
                                            Else
                                                wS12 = wS12 & "、選択授業（" & Trim(Sentaku(w17).strName) & "）の科目（" & Trim(Lesson(w16).strName) & "）"
                                            End If
                                        End If
                                    Next w17
                                End If
                            End If
                        End If
                    End If
                    ' With gintONAJIJS on, the elective total w7 is compared alone; with it off,
                    ' w10 + w7 is compared.
                    If (gintONAJIJS > 0) Then
                        ' With gintONAJIJS on, regular and elective totals are judged apart, and
                        ' each passing total writes its own line and sets returnCode.
                        If w7 > gintDay Then
                            fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w15).strName) & "）の" & wS12 & "の選択合同展開ＴＴ授業の合計が" & w7 & "時間あります。現在のままでは、「同じ日に授業できない科目がある」のオプション設定があるために残り駒になる授業が出ます" & vbCrLf
                            returnCode = 3
                        End If
                    Else
                        ' An exact 0 for gintONAJIJS is needed here, since the positive case was
                        ' handled above; a negative value writes nothing.
                        If gintONAJIJS = 0 Then
                            If w10 + w7 > gintDay Then
                                ' When no regular lesson was named, w10 is 0, so the test above
                                ' reduces to w7 alone and only the elective total is shown.
                                If wS10 = "" Then
                                    fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w15).strName) & "）の" & wS12 & "の選択合同展開ＴＴ授業の合計が" & w7 & "時間あります。現在のままでは、「同じ日に授業できない科目がある」のオプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                    returnCode = 3
                                Else
                                    ' With no elective named, w7 is 0, so only the regular total
                                    ' is shown, in the same wording as the regular-only line.
                                    If (wS12 = "") Then
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w15).strName) & "）の" & wS10 & "の授業の合計が" & w10 & "時間あります。現在のままでは、「同じ日に授業できない科目がある」のオプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                        returnCode = 3
                                    Else
                                        ' The combined line names subject w14, which is the rule's
                                        ' smallest nonzero subject, followed by the lesson and
                                        ' elective lists and the sum w7 + w10.
                                        fmLOG.Text1.Text = fmLOG.Text1.Text & "●クラス（" & Trim(Class_Renamed(w15).strName) & "）の科目（" & Trim(Lesson(w14).strName) & "）の" & wS10 & "の授業と選択合同展開ＴＴ授業" & wS12 & "の授業の合計が" & w7 + w10 & "時間あります。現在のままでは、「同じ日に授業できない科目がある」のオプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                        returnCode = 3
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' DoEvents runs once per subject and class, so the form can repaint and take
                ' input during the long scan. Any handler that runs here can see fmLOG only
                ' partly written.
                System.Windows.Forms.Application.DoEvents()
            Next
        Next
        ' Every warning in this function sets returnCode, so the hint follows any warning, written
        ' once after all rules, subjects and classes.
        If returnCode = 3 Then
            fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "オプションの「同じ日に授業できない科目がある」の科目の設定を変更したり。オプションの「一日に同じ授業を二度しない」を無効にする、「同じ科目でも授業と選択授業の科目を別の科目とする」にチェックをつけることで残り駒になる授業を減らすことができます" & vbCrLf & vbCrLf
        End If

    End Function

    ''' <summary>
    ''' For each teacher, counts l, the days with at least one hour coded 1, 9 or 57. It then
    ''' warns per class and subject when the teacher's periods exceed l while l is below
    ''' gintDay. It runs only when gintONAJI and gintCheckCHK are nonzero, and it returns 0.
    ''' </summary>
    Function fiLTCCheck() As Integer
        ' l counts the teacher's days that have at least one countable hour, and it is the figure
        ' the subject checks below compare against.
        Dim l As Integer
        Dim wD As Integer
        Dim wH As Integer
        ' wTeachC(d, h) is 1 for a countable hour. Row 0 holds per-hour totals, column 0
        ' per-day totals, and (0, 0) the grand total. gintDay must not exceed 14 and gintHour
        ' must not exceed 16.
        Dim wTeachC(14, 16) As Integer

        ' The result is set to 0 up front and never changed, so even a stop through gintCHUDAN
        ' returns 0.
        fiLTCCheck = 0
        If (gintONAJI = 0) Or (gintCheckCHK = 0) Then
            Exit Function
        End If

        ' The start line is written before any teacher is read, so it appears even when gintTeach
        ' is 0.
        fmLOG.Text1.Text = fmLOG.Text1.Text & "先生の授業時数のチェックを開始します" & vbCrLf

        ' Teachers run one at a time on the calling thread. Only the subject loop inside each
        ' teacher runs in parallel, and Parallel.For returns before the next teacher starts.
        For i As Integer = 1 To gintTeach
            ' The whole matrix, totals included, is cleared for each teacher, so counts never
            ' carry from one teacher into the next.
            Array.Clear(wTeachC, 0, wTeachC.Length)
            l = 0
            ' gintCHUDAN is checked once per teacher, so a stop takes effect only between
            ' teachers. Log lines already written stay in place.
            If (gintCHUDAN = 1) Then
                ' The status label and a log line record the stop. The closing line at the end of
                ' the function is not written on this path.
                frmMsg.lblMessage.Text = "チェックを中断しました"
                fmLOG.Text1.Text = fmLOG.Text1.Text & "先生の授業時数の詳細なチェックを中断しました" & vbCrLf
                Exit Function
            End If
            ' The label names the current teacher before any counting, so it shows progress even
            ' for a teacher who produces no warnings.
            frmMsg.lblMessage.Text = Trim(Teach(i).strName) & "先生の授業時数のチェックをしています"
            ' Index 0 in each direction is kept for the totals, so real days and hours start at 1.
            For wD = 1 To gintDay
                For wH = 1 To gintHour
                    ' Only the codes 1, 9 and 57 count. 0, 17 and any other code skip the
                    ' hour.
                    Select Case Teach(i).iOPT.iNM(wD, wH)
                        Case 0, 17
                            Continue For
                        ' These three codes fall through to the counting below; the empty Case
                        ' lets Select end without reaching Continue For.
                        Case 1, 9, 57
                        Case Else
                            Continue For
                    End Select
                    wTeachC(wD, wH) = 1
                    wTeachC(0, wH) = wTeachC(0, wH) + 1
                    wTeachC(wD, 0) = wTeachC(wD, 0) + 1
                    wTeachC(0, 0) = wTeachC(0, 0) + 1
                Next
                ' Example: countable hours on days 1, 2 and 4 of a 5-day week give l = 3.
                If wTeachC(wD, 0) > 0 Then
                    l = l + 1
                End If
            Next

            ' Lines are appended to the copy wChecklog inside the parallel body. The copy is
            ' written back to fmLOG once Parallel.For has returned, on the calling thread.
            Dim wChecklog As String = fmLOG.Text1.Text
            ' A fresh lock object per teacher serializes the appends made by that teacher's
            ' subject iterations.
            Dim wLogLock As New Object()
            ' The upper bound of Parallel.For is exclusive, so gintLesson + 1 covers subjects
            ' 1 through gintLesson. The order of log lines from different subjects depends on
            ' scheduling.
            Parallel.For(1, gintLesson + 1, Sub(LL As Integer)

                                                ' These locals are declared inside the lambda, so
                                                ' every subject iteration has its own copies. i and
                                                ' l come from the enclosing loop and are only read
                                                ' in the body.
                                                Dim tnum As Integer
                                                Dim cnum As Integer
                                                Dim wKA As String
                                                Dim wC As Integer
                                                Dim wL As Integer
                                                Dim wT As Integer

                                                ' Each class is judged separately for the subject
                                                ' LL, and tnum and cnum restart at 0 for every
                                                ' class.
                                                For c As Integer = 1 To gintClass
                                                    tnum = 0
                                                    cnum = 0

                                                    ' Regular lessons are matched on the first row's
                                                    ' class, subject and teacher and must have a room.
                                                    ' intSpecialP is not tested in this function.
                                                    For w As Integer = 0 To gintJyugyo
                                                        If (JUGYO(w).CRLT(0).intC = c) Then
                                                            If (JUGYO(w).CRLT(0).intL = LL) Then
                                                                ' Only lessons whose first row has teacher i and a
                                                                ' room count.
                                                                If (JUGYO(w).CRLT(0).intT = i) Then
                                                                    If (JUGYO(w).CRLT(0).intR > 0) Then
                                                                        For wK As Integer = 1 To JUGYO(w).numMAX
                                                                            ' A True comparison converts to -1 in VB, so
                                                                            ' subtracting it adds 1. tnum therefore counts the
                                                                            ' periods whose intJnum equals intKnum.
                                                                            tnum = tnum - (JUGYO(w).intNKJH(wK).intJnum = JUGYO(w).intNKJH(wK).intKnum)
                                                                        Next
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Next

                                                    ' wKA names the electives whose periods fed cnum,
                                                    ' joined with the same separator as elsewhere.
                                                    wKA = ""
                                                    ' Each elective is judged as a whole. If class c,
                                                    ' teacher i and subject LL each appear among its
                                                    ' rows that have a room and are flagged at position
                                                    ' wD, all its periods that pass the intJnum test are
                                                    ' added to cnum.
                                                    For w As Integer = 0 To gintSJyugyo
                                                        wC = 0
                                                        wL = 0
                                                        wT = 0
                                                        ' wC, wT and wL are each set by any row that is
                                                        ' flagged and has a room, so all three may come from
                                                        ' different rows of the elective.
                                                        For w5 As Integer = 1 To Sentaku(w).intCRLTMAX
                                                            If (Mid(Sentaku(w).CRLT(w5).jFlg, wD, 1) = "○") Then
                                                                If (Sentaku(w).CRLT(w5).intR > 0) Then
                                                                    If (Sentaku(w).CRLT(w5).intC = c) Then
                                                                        wC = 1
                                                                    End If
                                                                    If (Sentaku(w).CRLT(w5).intT = i) Then
                                                                        wT = 1
                                                                    End If
                                                                    If (Sentaku(w).CRLT(w5).intL = LL) Then
                                                                        wL = 1
                                                                    End If
                                                                End If
                                                            End If
                                                        Next
                                                        ' Example: rows (class c, teacher x, subject LL) and
                                                        ' (class y, teacher i, subject z), both flagged with
                                                        ' rooms, set all three flags, so the elective counts
                                                        ' for teacher i even though no single row joins
                                                        ' them.
                                                        If wC = 1 AndAlso wT = 1 AndAlso wL = 1 Then
                                                            For wP As Integer = 1 To Sentaku(w).numMAX
                                                                ' This uses the same idiom as tnum: cnum grows by
                                                                ' one for each period of elective w whose intJnum
                                                                ' equals intKnum.
                                                                cnum = cnum - (Sentaku(w).intNKJH(wP).intJnum = Sentaku(w).intNKJH(wP).intKnum)
                                                            Next
                                                            If wKA = "" Then
                                                                wKA = wKA & Trim(Sentaku(w).strName)
                                                            Else
                                                                wKA = wKA & "、" & Trim(Sentaku(w).strName)
                                                            End If
                                                        End If
                                                    Next

                                                    ' Counting above runs outside the lock. Only the
                                                    ' comparisons and the string appends are serialized,
                                                    ' and those appends are the only writes to the
                                                    ' shared wChecklog.
                                                    SyncLock wLogLock
                                                        If (gintONAJIJS > 0) Then
                                                            ' A warning needs two conditions: the teacher has
                                                            ' fewer countable days than gintDay, and more
                                                            ' periods than those days. Example: gintDay 5, l = 3
                                                            ' and tnum 4 warn; l = 5 never warns.
                                                            If tnum > l AndAlso gintDay > l Then
                                                                wChecklog = wChecklog & "●先生（" & Trim(Teach(i).strName) & "）の、クラス（" & Trim(Class_Renamed(c).strName) & "）、科目（" & Trim(Lesson(LL).strName) & "）の授業の合計が" & tnum & "時間あります。先生の授業できる日数が少ないため、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                                            End If
                                                            ' The elective total is judged by the same rule as
                                                            ' the regular one, and both lines can appear for one
                                                            ' class and subject.
                                                            If cnum > l AndAlso gintDay > l Then
                                                                wChecklog = wChecklog & "●先生（" & Trim(Teach(i).strName) & "）の、クラス（" & Trim(Class_Renamed(c).strName) & "）の科目（" & Trim(Lesson(LL).strName) & "）の選択合同展開ＴＴ授業（" & wKA & "）の授業の合計が" & cnum & "時間あります。先生の授業できる日数が少ないため、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                                            End If
                                                        Else
                                                            If gintONAJIJS = 0 Then
                                                                ' With gintONAJIJS off, regular and elective periods
                                                                ' share the same l days.
                                                                If tnum + cnum > l AndAlso gintDay > l Then
                                                                    ' A zero regular count means only electives push the
                                                                    ' total past l, so this line omits the teacher and
                                                                    ' names only class, subject and electives.
                                                                    If tnum = 0 Then
                                                                        wChecklog = wChecklog & "●クラス（" & Trim(Class_Renamed(c).strName) & "）の科目（" & Trim(Lesson(LL).strName) & "）の選択合同展開ＴＴ授業（" & wKA & "）の授業の合計が" & cnum & "時間あります。現在のままでは、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                                                    Else
                                                                        ' With no elective named, cnum is 0 and the
                                                                        ' regular-only line is written. Otherwise the
                                                                        ' combined total cnum + tnum is shown together with
                                                                        ' both the teacher and the elective names.
                                                                        If wKA = "" Then
                                                                            wChecklog = wChecklog & "●先生（" & Trim(Teach(i).strName) & "）の、クラス（" & Trim(Class_Renamed(c).strName) & "）、科目（" & Trim(Lesson(LL).strName) & "）の授業の合計が" & tnum & "時間あります。先生の授業できる日数が少ないため、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                                                        Else
                                                                            wChecklog = wChecklog & "●先生（" & Trim(Teach(i).strName) & "）の、クラス（" & Trim(Class_Renamed(c).strName) & "）の科目（" & Trim(Lesson(LL).strName) & "）の授業と選択合同展開ＴＴ授業（" & wKA & "）の授業の合計が" & cnum + tnum & "時間あります。先生の授業できる日数が少ないため、「一日に同じ授業を二度しない」オプション設定があるために残り駒になる授業が出ます" & vbCrLf
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End SyncLock
                                                Next

                                            End Sub)

            ' The accumulated copy, which started from the box text taken before Parallel.For,
            ' replaces the box contents in one assignment per teacher.
            fmLOG.Text1.Text = wChecklog
            ' DoEvents once per teacher lets the form repaint between teachers. The gintCHUDAN
            ' test runs right after it, at the top of the next teacher.
            Application.DoEvents()
        Next
        ' The closing line is written only when every teacher has finished; the stop path returns
        ' before reaching it.
        fmLOG.Text1.Text = fmLOG.Text1.Text & vbCrLf & "授業時数の詳細なチェックを終了しました" & vbCrLf
    End Function

    ''' <summary>
    ''' Rates placing the regular-lesson row JuCRLT as a block of jLen periods starting at hour
    ''' iH on day iD. It returns 30 when the block does not fit, or when a class, room or
    ''' teacher cell is 0, 90, 91 or 99. It returns 40 when the class or room slot is at intLEN,
    ''' or when the teacher cell is 20-23 or 40-43. It returns 20 when the lesson cell at the
    ''' first hour is 90, 91 or 99, and 10 when a teacher cell is 90, 91 or 99. Any other result
    ''' is a score.
    ''' </summary>
    Function fschkCRLT(ByRef JuCRLT As tblCRLT, jnum As Integer, jLen As Integer, iD As Integer, iH As Integer)

        ' w309 carries the score. It starts at 0, is only assigned by the code cases below, and is
        ' then raised by the run-length bonus.
        Dim w309 As Integer
        Dim w0%
        Dim w1%
        Dim w2%
        Dim w1hour%
        Dim w3%
        Dim w4%

        ' The block must end by gintHour. Example: iH 5 and jLen 3 with gintHour 6 give 7 > 6,
        ' so the result is 30.
        If ((jLen + iH - 1 > gintHour) Or (jLen <= 0) Or (iH <= 0)) Then
            fschkCRLT = 30
            Exit Function
        End If
        ' The loop visits each hour of the block, with w4 as the absolute hour. The function has
        ' no declared return type, so it returns Object holding the Integer assigned to fschkCRLT.
        w0 = jLen
        For w3 = 1 To w0 Step 1
            w4 = iH + w3 - 1
            ' The class cell is always read, while the room and teacher cells are read only when
            ' their index is positive. The first rejecting code at any hour ends the function.
            Select Case Class_Renamed(JuCRLT.intC).iOPT.iNM(iD, w4)
                Case 0
                    fschkCRLT = 30
                    Exit Function
                Case 20, 21, 22, 23, 40, 41, 42, 43
                    ' The class, room and teacher checks each assign w309 rather than add to
                    ' it. The base is therefore the value from the last check that matched, at
                    ' the last hour of the block. w309 starts at 0, and codes outside the
                    ' listed cases leave it unchanged.
                    w309 = 55
                    ' For these codes the class slot is refused only once its IntNumZero count
                    ' has reached the class's intLEN. Below that limit the block can still go
                    ' in, and it is scored from base 55.
                    If (InClass2020(JuCRLT.intC).DDHH(iD)(w4).IntNumZero >= Class_Renamed(JuCRLT.intC).intLEN) Then
                        fschkCRLT = 40
                        Exit Function
                    End If
                ' Codes 10-13 and 30-33 set the base to 5 without any capacity test.
                Case 10, 11, 12, 13, 30, 31, 32, 33
                    w309 = 5
                Case 90, 91, 99
                    fschkCRLT = 30
                    Exit Function
            End Select
            If (JuCRLT.intR > 0) Then
                Select Case Room(JuCRLT.intR).iOPT.iNM(iD, w4)
                    Case 0
                        fschkCRLT = 30
                        Exit Function
                    Case 20, 21, 22, 23, 40, 41, 42, 43
                        w309 = 55
                        ' The room test mirrors the class one: a room slot holding intLEN or more
                        ' entries refuses the block with 40.
                        If (InRoom2020(JuCRLT.intR).DDHH(iD)(w4).IntNumZero >= Room(JuCRLT.intR).intLEN) Then
                            fschkCRLT = 40
                            Exit Function
                        End If
                    Case 10, 11, 12, 13, 30, 31, 32, 33
                        w309 = 5
                    Case 90, 91, 99
                        fschkCRLT = 30
                        Exit Function
                End Select
            End If
            ' The lesson's own cell is checked only at the first hour of the block, and only
            ' the codes 90, 91 and 99 reject it.
            If (w3 = 1) Then
                ' Any other code in the lesson's cell, including 0, neither rejects the block nor
                ' changes w309.
                Select Case Lesson(JuCRLT.intL).iOPT.iNM(iD, w4)
                    Case 90, 91, 99
                        fschkCRLT = 20
                        Exit Function
                End Select
            End If
            If (JuCRLT.intT > 0) Then
                ' The teacher cell returns 10 rather than 30 for 90, 91 and 99, which separates a
                ' teacher conflict from a class or room one in the result.
                Select Case Teach(JuCRLT.intT).iOPT.iNM(iD, w4)
                    Case 0
                        fschkCRLT = 30
                        Exit Function
                    ' A teacher cell coded 20-23 or 40-43 rejects the block at once with 40.
                    ' Unlike the class and room checks, there is no capacity check here.
                    Case 20, 21, 22, 23, 40, 41, 42, 43
                        fschkCRLT = 40
                        Exit Function
                    Case 10, 11, 12, 13, 30, 31, 32, 33
                        w309 = 5
                    Case 90, 91, 99
                        fschkCRLT = 10
                        Exit Function
                End Select
            End If
        Next
        ' w1hour starts at the block length, and w1 and w2 at its first and last hour. The walks
        ' below stretch them over adjacent teacher hours.
        w1hour = jLen
        w1 = iH
        w2 = iH + jLen - 1
        ' This walks back from the hour before iH while the teacher's cells carry 10-13, 20-23, 30-33
        ' or 40-43. Each such cell adds one to w1hour and moves w1 to the earliest hour
        ' reached. A cell coded 0, 1, 90, 91 or 99 ends the walk, and any other code neither
        ' counts nor stops it.
        If (iH > 1) Then
            ' The walk starts at the hour before the block and moves toward hour 1.
            For w3 = iH - 1 To 1 Step -1
                Select Case Teach(JuCRLT.intT).iOPT.iNM(iD, w3)
                    Case 20, 21, 22, 23, 40, 41, 42, 43
                        w1hour = w1hour + 1
                    Case 10, 11, 12, 13, 30, 31, 32, 33
                        w1hour = w1hour + 1
                    Case 0, 1, 90, 91, 99
                        Exit For
                End Select
                ' w1 moves to every hour the walk visits before a stop, including hours whose code
                ' neither counts nor stops.
                w1 = w3
            Next
        End If
        ' This is the same walk run forward from the first hour after the block, moving w2 to
        ' the last hour reached. It runs only when iH + jLen is below gintHour.
        If (iH + jLen < gintHour) Then
            ' The forward walk starts at the first hour after the block and can run up to
            ' gintHour.
            For w3 = iH + jLen To gintHour
                Select Case Teach(JuCRLT.intT).iOPT.iNM(iD, w3)
                    Case 20, 21, 22, 23, 40, 41, 42, 43
                        w1hour = w1hour + 1
                    Case 10, 11, 12, 13, 30, 31, 32, 33
                        w1hour = w1hour + 1
                    Case 0, 1, 90, 91, 99
                        Exit For
                End Select
                ' As with w1, w2 moves to every visited hour before a stop, whatever that hour's
                ' code.
                w2 = w3
            Next
        End If
        ' This adds a bonus on top of the base 5 or 55, set by the length of the teacher's
        ' run. A run of 4 or more adds 3, plus 1 more when the run starts at hour 1 and
        ' reaches gintHiruyasumi. A run of 3 adds 2, and a shorter run adds 1 only when it is
        ' longer than the block itself. Example: base 5 and a run of hours 1 to 4 with
        ' gintHiruyasumi 4 give 5 + 3 + 1 = 9.
        If (w1hour >= 4) Then
            w309 = w309 + 3
            If ((w1 = 1) And (gintHiruyasumi <= w2)) Then
                w309 = w309 + 1
            End If
            '３H
        ElseIf (w1hour = 3) Then
            ' Example: a one-period block with two adjacent teacher hours gives a run of 3 and
            ' adds 2 to the base.
            w309 = w309 + 2
        Else
            '２ｈ以下
            If (w1hour <> jLen) Then
                w309 = w309 + 1
            End If
        End If
        fschkCRLT = w309
    End Function

    ''' <summary>
    ''' Elective counterpart of fschkCRLT, using the same return codes but without the
    ''' run-length bonus. An SNo of 0 returns 0. Every row of the elective is checked, but a row
    ''' takes part at a period only when its jFlg has "○" at that period. If no row is flagged
    ''' anywhere in the block, w309 is never set and 0 is returned.
    ''' </summary>
    Function fschkCRLT2(SNo As Integer, jnum As Integer, jLen As Integer, iD As Integer, iH As Integer)

        ' w204 is the offset inside the block and w9 the absolute hour. w1, w4, w3 and w5 hold the
        ' current row's class, room, subject and teacher.
        Dim w204%
        Dim w309 As Integer
        Dim w1 As Integer
        Dim w2 As Integer
        Dim w3%
        Dim w4%
        Dim w5%
        Dim w9%
        Dim CLen As Integer
        Dim wS As String

        If SNo = 0 Then
            fschkCRLT2 = 0
            Exit Function
        End If
        ' CLen fixes the row count before the loops start.
        CLen = Sentaku(SNo).intCRLTMAX

        If ((jLen + iH - 1 > gintHour) Or (jLen <= 0) Or (iH <= 0)) Then
            fschkCRLT2 = 30
            Exit Function
        End If
        ' 選択授業はすべてのクラスと先生などをチェックする必要がある
        For w2 = 1 To CLen
            ' Every row is checked in turn and the first rejection anywhere returns at once, so a
            ' later row's score never hides an earlier row's conflict.
            w1 = Sentaku(SNo).CRLT(w2).intC
            w4 = Sentaku(SNo).CRLT(w2).intR
            w3 = Sentaku(SNo).CRLT(w2).intL
            w5 = Sentaku(SNo).CRLT(w2).intT
            '以降、授業と同じ
            For w204 = 1 To jLen
                ' The period position is jnum + w204 - 1. Example: jnum 3 and w204 2 read the
                ' 4th character of jFlg.
                wS = Mid(Sentaku(SNo).CRLT(w2).jFlg, jnum + w204 - 1, 1)
                ' A row not flagged at this offset is skipped entirely, class test included.
                If wS = "○" Then
                    w9 = iH + w204 - 1
                    ' The class index is used directly, while the room and teacher are tested only
                    ' when positive, as in fschkCRLT.
                    Select Case Class_Renamed(w1).iOPT.iNM(iD, w9)
                        Case 0
                            fschkCRLT2 = 30
                            Exit Function
                        Case 20, 21, 22, 23, 40, 41, 42, 43
                            w309 = 55
                            If (InClass2020(w1).DDHH(iD)(w9).IntNumZero >= Class_Renamed(w1).intLEN) Then
                                fschkCRLT2 = 40
                                Exit Function
                            End If
                        Case 10, 11, 12, 13, 30, 31, 32, 33
                            w309 = 5
                        Case 90, 91, 99
                            fschkCRLT2 = 30
                            Exit Function
                    End Select
                    If (w4 > 0) Then
                        Select Case Room(w4).iOPT.iNM(iD, w9)
                            Case 0
                                fschkCRLT2 = 30
                                Exit Function
                            Case 20, 21, 22, 23, 40, 41, 42, 43
                                w309 = 55
                                If (InRoom2020(w4).DDHH(iD)(w9).IntNumZero >= Room(w4).intLEN) Then
                                    fschkCRLT2 = 40
                                    Exit Function
                                End If
                            Case 10, 11, 12, 13, 30, 31, 32, 33
                                w309 = 5
                            Case 90, 91, 99
                                fschkCRLT2 = 30
                                Exit Function
                        End Select
                    End If
                    ' The subject cell is read only at offset 1, and only for rows flagged at
                    ' jnum.
                    If (w204 = 1) Then
                        Select Case Lesson(w3).iOPT.iNM(iD, w9)
                            Case 90, 91, 99
                                fschkCRLT2 = 20
                                Exit Function
                        End Select
                    End If

                    If (w5 > 0) Then
                        Select Case Teach(w5).iOPT.iNM(iD, w9)
                            Case 0
                                fschkCRLT2 = 30
                                Exit Function
                            Case 20, 21, 22, 23, 40, 41, 42, 43
                                fschkCRLT2 = 40
                                Exit Function
                            Case 10, 11, 12, 13, 30, 31, 32, 33
                                w309 = 5
                            Case 90, 91, 99
                                fschkCRLT2 = 10
                                Exit Function
                        End Select
                    End If
                End If
            Next
        Next
        ' w309 holds whatever the last matching code set, over all rows and offsets. Example: a
        ' class cell coded 20 then a teacher cell coded 10 at the same hour leave 5.
        fschkCRLT2 = w309
    End Function

    ''' <summary>
    ''' Places periods jnum to jnum + jLen - 1 of regular lesson JyUGYO on day iD, starting at
    ''' hour iH. The steps run in this order: sjamaOUT clears the target cells, sOutKakutei
    ''' removes the lesson's current placement, and the new position and codes are written.
    ''' Slots over capacity are then relieved, and sJSetKakutei runs last.
    ''' </summary>
    Sub sSetKakutei(ItteF%, JyUGYO%, jnum%, jLen%, iD%, iH%)

        Dim w1%
        Dim w2%
        Dim w3%
        Dim w4%
        Dim w5%
        Dim w6%
        Dim w7%
        Dim w8%
        Dim w9%

        ' Display registration for the lesson's first row runs before any state changes.
        sUpDispReg(JUGYO(JyUGYO).CRLT(0))
        w1 = JUGYO(JyUGYO).CRLT(0).intC
        w2 = JUGYO(JyUGYO).CRLT(0).intR
        w3 = JUGYO(JyUGYO).CRLT(0).intL
        w4 = JUGYO(JyUGYO).CRLT(0).intT
        ' ItteF 1 bumps both counters and passes the lesson to sItteJ before the owner calls
        ' below.
        If (ItteF = 1) Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            sItteJ(JyUGYO)
        End If
        ' Any positive ItteF calls sItteC, sItteR, sItteL and sItteT for whichever of the
        ' lesson's class, room, subject and teacher are set. Only ItteF = 1 also bumps TesuCNT
        ' and ItteCount and calls sItteJ.
        If (ItteF > 0) Then
            If (w1 > 0) Then
                sItteC(w1)
            End If
            If (w2 > 0) Then
                sItteR(w2)
            End If
            If (w3 > 0) Then
                sItteL(w3)
            End If
            If (w4 > 0) Then
                sItteT(w4)
            End If
        End If

        ' sjamaOUT runs for every target hour with the lesson's own class, room, subject and
        ' teacher, unsetting the blocks coded 10-13 or 30-33 listed at those cells before the
        ' lesson moves in.
        For w8 = iH To iH + jLen - 1
            sjamaOUT(w1, w2, w3, w4, iD, w8)
        Next
        ' sOutKakutei must run before the loop below. It reads the old day and hour from
        ' intDnum and intHnum to find the cells to clear, and the loop then overwrites them
        ' with the new position.
        sOutKakutei(2, JyUGYO, jnum, jLen, iD, iH)
        ' w8 is the grid hour and w9 the lesson's period index, so period jnum + k goes to hour iH
        ' + k.
        For w5 = 1 To jLen
            w8 = iH + w5 - 1
            w9 = jnum + w5 - 1
            ' These are the codes for a placed regular block: 20 for a single period, 21 for
            ' the first, 22 for a middle one and 23 for the last. Example: jLen 3 gives 21,
            ' 22, 23.
            If (jLen = 1) Then
                JUGYO(JyUGYO).intNKJH(w9).intHOPT = 20
            ElseIf w5 = 1 Then
                JUGYO(JyUGYO).intNKJH(w9).intHOPT = 21
            ElseIf w5 = jLen Then
                JUGYO(JyUGYO).intNKJH(w9).intHOPT = 23
            Else
                JUGYO(JyUGYO).intNKJH(w9).intHOPT = 22
            End If
            ' The new day and hour are stored and the lesson's own iOPT cell takes the placed
            ' code, so a later removal can find and restore that cell.
            JUGYO(JyUGYO).intDnum(w9) = iD
            JUGYO(JyUGYO).intHnum(w9) = w8
            JUGYO(JyUGYO).iOPT(iD, w8) = JUGYO(JyUGYO).intNKJH(w9).intHOPT

            ' These counts are read before sJSetKakutei runs at the end of the method.
            w6 = InClass2020(w1).DDHH(iD)(w8).IntNumZero
            ' Once the class slot has reached intLEN, the first entry coded 10-19 (regular) or
            ' 30-39 (elective) is taken out as a whole block, with length 0 passed. Entries
            ' coded 20-29 or 40-49 are never taken out. Only entries 1 to w6 - 1 are examined.
            If (w6 >= Class_Renamed(w1).intLEN) Then
                ' Example: with intLEN 2 and IntNumZero 2 only entry 1 is examined. If it is coded
                ' 12, its whole block is lifted and the loop stops.
                For w7 = 1 To w6 - 1
                    Select Case InClass2020(w1).DDHH(iD)(w8).IntNKJH_AR(w7).intHOPT
                        Case 10 To 19
                            ' Passing length 0 lifts the entry's whole block, located through its
                            ' own stored day and hour rather than only this cell. ItteF 2 passes
                            ' the lesson to sItteJ without counting a move.
                            sOutKakutei(2, InClass2020(w1).DDHH(iD)(w8).IntNKJH_AR(w7).intNum, InClass2020(w1).DDHH(iD)(w8).IntNKJH_AR(w7).intJnum, 0, iD, w8)
                            Exit For
                        Case 20 To 29
                        Case 30 To 39
                            ' Elective entries are lifted through sOutKakutei2 in the same way and
                            ' with the same arguments.
                            sOutKakutei2(2, InClass2020(w1).DDHH(iD)(w8).IntNKJH_AR(w7).intNum, InClass2020(w1).DDHH(iD)(w8).IntNKJH_AR(w7).intJnum, 0, iD, w8)
                            Exit For
                        Case 40 To 49
                    End Select
                Next
            End If
            ' The room list uses the same limit rule with Room intLEN, and the room index w2 is
            ' used as stored.
            w6 = InRoom2020(w2).DDHH(iD)(w8).IntNumZero
            If (w6 >= Room(w2).intLEN) Then
                For w7 = 1 To w6 - 1
                    Select Case InRoom2020(w2).DDHH(iD)(w8).IntNKJH_AR(w7).intHOPT
                        Case 10 To 19
                            sOutKakutei(2, InRoom2020(w2).DDHH(iD)(w8).IntNKJH_AR(w7).intNum, InRoom2020(w2).DDHH(iD)(w8).IntNKJH_AR(w7).intJnum, 0, iD, w8)
                            Exit For
                        Case 20 To 29
                        Case 30 To 39
                            sOutKakutei2(2, InRoom2020(w2).DDHH(iD)(w8).IntNKJH_AR(w7).intNum, InRoom2020(w2).DDHH(iD)(w8).IntNKJH_AR(w7).intJnum, 0, iD, w8)
                            Exit For
                        Case 40 To 49
                    End Select
                Next
            End If
            w6 = InTeach2020(w4).DDHH(iD)(w8).IntNumZero
            ' For the teacher slot the limit is a count of 1 rather than intLEN.
            If (w6 >= 1) Then
                For w7 = 1 To w6 - 1
                    Select Case InTeach2020(w4).DDHH(iD)(w8).IntNKJH_AR(w7).intHOPT
                        Case 10 To 19
                            sOutKakutei(2, InTeach2020(w4).DDHH(iD)(w8).IntNKJH_AR(w7).intNum, InTeach2020(w4).DDHH(iD)(w8).IntNKJH_AR(w7).intJnum, 0, iD, w8)
                            Exit For
                        Case 20 To 29
                        Case 30 To 39
                            sOutKakutei2(2, InTeach2020(w4).DDHH(iD)(w8).IntNKJH_AR(w7).intNum, InTeach2020(w4).DDHH(iD)(w8).IntNKJH_AR(w7).intJnum, 0, iD, w8)
                            Exit For
                        Case 40 To 49
                    End Select
                Next
            End If
        Next
        ' sJSetKakutei runs only after the old position is lifted and each overfull list has lost
        ' at most one entry per owner and hour.
        sJSetKakutei(JyUGYO, jnum, jLen, iD, iH)
    End Sub

    ''' <summary>
    ''' Elective counterpart of sSetKakutei. Only ItteF = 1 triggers the counters and the sItte
    ''' calls, and those calls are made only for rows flagged at jnum, the first period.
    ''' sOutKakutei2 is passed ItteF 0, so the old placement is removed without being counted.
    ''' </summary>
    Sub sSetKakutei2(ItteF%, SNo%, jnum%, jLen%, iD%, iH%)

        Dim w1%
        Dim w2%
        Dim w3%
        Dim w4%
        Dim w5%
        Dim w6%
        Dim w7%
        Dim w8%
        Dim w9%
        Dim w204%
        Dim CLen As Integer

        ' ItteF 1 counts the move and passes the elective to sItteS once, before the row loop.
        If (ItteF = 1) Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
            sItteS(SNo)
        End If
        CLen = Sentaku(SNo).intCRLTMAX

        ' Rows not flagged at jnum are skipped here, so they get no display refresh and no owner
        ' calls even if flagged later in the block.
        For w5 = 1 To CLen
            If Mid(Sentaku(SNo).CRLT(w5).jFlg, jnum, 1) = "○" Then
                sUpDispReg(Sentaku(SNo).CRLT(w5))
                w1 = Sentaku(SNo).CRLT(w5).intC
                w2 = Sentaku(SNo).CRLT(w5).intR
                w3 = Sentaku(SNo).CRLT(w5).intL
                w4 = Sentaku(SNo).CRLT(w5).intT
                If (ItteF = 1) Then
                    If (w1 > 0) Then
                        sItteC(w1)
                    End If
                    If (w2 > 0) Then
                        sItteR(w2)
                    End If
                    If (w3 > 0) Then
                        sItteL(w3)
                    End If
                    If (w4 > 0) Then
                        sItteT(w4)
                    End If
                End If
            End If
        Next
        ' Jle is jLen here, so exactly jLen periods from jnum are lifted. ItteF 0 leaves the
        ' counters and sItteS untouched.
        sOutKakutei2(0, SNo, jnum, jLen, iD, iH)
        ' Every row is walked again, and only its periods flagged in jFlg take part. A row not
        ' flagged at a period writes no code and triggers no relief for it.
        For w5 = 1 To Sentaku(SNo).intCRLTMAX
            w1 = Sentaku(SNo).CRLT(w5).intC
            w2 = Sentaku(SNo).CRLT(w5).intR
            w3 = Sentaku(SNo).CRLT(w5).intL
            w4 = Sentaku(SNo).CRLT(w5).intT
            For w204 = 1 To jLen
                w8 = iH + w204 - 1
                w9 = jnum + w204 - 1
                If Mid(Sentaku(SNo).CRLT(w5).jFlg, w9, 1) = "○" Then
                    ' Codes 40-43 mark placed elective periods in the same pattern that 20-23
                    ' use for regular lessons. They are written once per flagged row, always
                    ' with the same values.
                    If (jLen = 1) Then
                        Sentaku(SNo).intNKJH(w9).intHOPT = 40
                    ElseIf w204 = 1 Then
                        Sentaku(SNo).intNKJH(w9).intHOPT = 41
                    ElseIf w204 = jLen Then
                        Sentaku(SNo).intNKJH(w9).intHOPT = 43
                    Else
                        Sentaku(SNo).intNKJH(w9).intHOPT = 42
                    End If
                    ' The stored day and hour and the elective's own iOPT cell receive the new
                    ' position and code.
                    Sentaku(SNo).intDnum(w9) = iD
                    Sentaku(SNo).intHnum(w9) = w8
                    Sentaku(SNo).iOPT(iD, w8) = Sentaku(SNo).intNKJH(w9).intHOPT

                    ' Class relief runs per flagged row and hour, so a class named in several rows
                    ' can be relieved more than once at the same cell.
                    w6 = InClass2020(w1).DDHH(iD)(w8).IntNumZero
                    If (w6 >= Class_Renamed(w1).intLEN) Then
                        ' Unlike sSetKakutei, this examines every entry up to IntNumZero, and
                        ' the teacher slot uses the teacher's own intLEN as its limit.
                        For w7 = 1 To w6
                            Select Case InClass2020(w1).DDHH(iD)(w8).IntNKJH_AR(w7).intHOPT
                                Case 10 To 19
                                    sOutKakutei(2, InClass2020(w1).DDHH(iD)(w8).IntNKJH_AR(w7).intNum, InClass2020(w1).DDHH(iD)(w8).IntNKJH_AR(w7).intJnum, 0, iD, w8)
                                    Exit For
                                Case 20 To 29
                                Case 30 To 39
                                    sOutKakutei2(2, InClass2020(w1).DDHH(iD)(w8).IntNKJH_AR(w7).intNum, InClass2020(w1).DDHH(iD)(w8).IntNKJH_AR(w7).intJnum, 0, iD, w8)
                                    Exit For
                                Case 40 To 49
                            End Select
                        Next
                    End If
                    w6 = InRoom2020(w2).DDHH(iD)(w8).IntNumZero
                    If (w6 >= Room(w2).intLEN) Then
                        For w7 = 1 To w6
                            Select Case InRoom2020(w2).DDHH(iD)(w8).IntNKJH_AR(w7).intHOPT
                                Case 10 To 19
                                    sOutKakutei(2, InRoom2020(w2).DDHH(iD)(w8).IntNKJH_AR(w7).intNum, InRoom2020(w2).DDHH(iD)(w8).IntNKJH_AR(w7).intJnum, 0, iD, w8)
                                    Exit For
                                Case 20 To 29
                                Case 30 To 39
                                    sOutKakutei2(2, InRoom2020(w2).DDHH(iD)(w8).IntNKJH_AR(w7).intNum, InRoom2020(w2).DDHH(iD)(w8).IntNKJH_AR(w7).intJnum, 0, iD, w8)
                                    Exit For
                                Case 40 To 49
                            End Select
                        Next
                    End If
                    w6 = InTeach2020(w4).DDHH(iD)(w8).IntNumZero
                    If (w6 >= Teach(w4).intLEN) Then
                        For w7 = 1 To w6
                            Select Case InTeach2020(w4).DDHH(iD)(w8).IntNKJH_AR(w7).intHOPT
                                Case 10 To 19
                                    sOutKakutei(2, InTeach2020(w4).DDHH(iD)(w8).IntNKJH_AR(w7).intNum, InTeach2020(w4).DDHH(iD)(w8).IntNKJH_AR(w7).intJnum, 0, iD, w8)
                                    Exit For
                                Case 20 To 29
                                Case 30 To 39
                                    sOutKakutei2(2, InTeach2020(w4).DDHH(iD)(w8).IntNKJH_AR(w7).intNum, InTeach2020(w4).DDHH(iD)(w8).IntNKJH_AR(w7).intJnum, 0, iD, w8)
                                    Exit For
                                Case 40 To 49
                            End Select
                        Next
                    End If
                End If
            Next
        Next
        ' sJSetKakutei2 runs last, after the lift, the new codes and the relief.
        sJSetKakutei2(SNo, jnum, jLen, iD, iH)
    End Sub

    ''' <summary>
    ''' Takes periods of regular lesson JyUGYO off the grid, starting at jnum, and marks them
    ''' 10-13. A Jle of 0 means the whole block: its length is the number of periods sharing
    ''' jnum's intJnum. ItteF 1 counts a move, and any positive ItteF calls sItteJ. The cells
    ''' cleared come from each period's stored intDnum and intHnum.
    ''' </summary>
    Sub sOutKakutei(ItteF%, JyUGYO%, jnum%, Jle%, iD%, iH%)

        Dim w1%
        Dim w2%
        Dim w3%
        Dim w4%
        Dim w5%
        Dim w6%
        Dim w7%
        Dim w8%
        Dim w9%
        Dim w10%
        Dim w11%
        Dim wD%

        ' The owners come from the lesson's first row and stay the same for every period.
        w1 = JUGYO(JyUGYO).CRLT(0).intC
        w2 = JUGYO(JyUGYO).CRLT(0).intR
        w3 = JUGYO(JyUGYO).CRLT(0).intL
        w4 = JUGYO(JyUGYO).CRLT(0).intT
        w10 = Jle
        ' ItteF 2, used by the placement and relief calls, reaches sItteJ without touching the
        ' counters; ItteF 0 does neither.
        If (ItteF = 1) Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
        End If
        If (ItteF > 0) Then
            sItteJ(JyUGYO)
        End If
        ' Example: periods 4, 5 and 6 with intJnum 4, and jnum 4, give w10 = 3.
        If (w10 = 0) Then
            w7 = JUGYO(JyUGYO).intNKJH(jnum).intJnum
            For w6 = 1 To JUGYO(JyUGYO).numMAX
                If (w7 = JUGYO(JyUGYO).intNKJH(w6).intJnum) Then
                    w10 = w10 + 1
                End If
            Next
        End If
        ' Periods are walked from jnum for w10 steps, so the block is taken to be contiguous in
        ' period index.
        For w6 = 1 To w10
            w8 = iH + w6 - 1
            w9 = jnum + w6 - 1
            ' The stored day and hour are read before they are zeroed below. They locate both
            ' the lesson's iOPT cell to restore and the slot lists to clean.
            wD = JUGYO(JyUGYO).intDnum(w9)
            w5 = JUGYO(JyUGYO).intHnum(w9)
            ' Codes 10 to 13 give the block its unplaced shape, and a length-1 removal always
            ' writes 10.
            If (w10 = 1) Then
                JUGYO(JyUGYO).intNKJH(w9).intHOPT = 10
            ElseIf w6 = 1 Then
                JUGYO(JyUGYO).intNKJH(w9).intHOPT = 11
            ElseIf w6 = w10 Then
                JUGYO(JyUGYO).intNKJH(w9).intHOPT = 13
            Else
                JUGYO(JyUGYO).intNKJH(w9).intHOPT = 12
            End If
            ' Zeroing the day and hour marks the period as off the grid. sRenTan and sJOutSen test
            ' these fields before removing anything.
            JUGYO(JyUGYO).intDnum(w9) = 0
            JUGYO(JyUGYO).intHnum(w9) = 0
            ' The lesson's own iOPT cell is set back to the gintKihon value for that day and
            ' hour.
            JUGYO(JyUGYO).iOPT(wD, w5) = gintKihon.iNM(wD, w5)

            If (InClass2020(w1).DDHH(wD)(w5).IntNumZero > 0) Then
                For w7 = 1 To InClass2020(w1).DDHH(wD)(w5).IntNumZero
                    ' An entry matches on the lesson number JyUGYO and on intJnum equal to
                    ' jnum for every period of the block. It also needs a code below 29, which
                    ' covers 10-13 and 20-23 but not the elective codes 30-43, which may carry
                    ' the same number.
                    If ((InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w7).intNum = JyUGYO) And (InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w7).intJnum = jnum) And (InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w7).intHOPT < 20 + 9)) Then
                        ' If the match is the last entry, it is cleared in place. Otherwise
                        ' the later entries shift down one and the vacated last entry is
                        ' cleared. Either way IntNumZero drops by one, and only the first
                        ' match is removed.
                        If (w7 = InClass2020(w1).DDHH(wD)(w5).IntNumZero) Then
                            ' A match at the last position is cleared with intHOPT 0, while the
                            ' shifted path below writes the class's own iOPT code into the vacated
                            ' entry.
                            InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w7).intNum = 0
                            InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w7).intKnum = 0
                            InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w7).intJnum = 0
                            InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w7).intHOPT = 0
                            InClass2020(w1).DDHH(wD)(w5).IntNumZero = InClass2020(w1).DDHH(wD)(w5).IntNumZero - 1
                        Else
                            ' Example: entries A, B and C with B matching at position 2 become A,
                            ' C and a blank, and IntNumZero goes from 3 to 2.
                            For w11 = w7 To InClass2020(w1).DDHH(wD)(w5).IntNumZero - 1
                                InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w11).intNum = InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intNum
                                InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w11).intKnum = InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intKnum
                                InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w11).intJnum = InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intJnum
                                InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w11).intHOPT = InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intHOPT
                            Next
                            ' w11 is the old last position, which after the shift duplicates its
                            ' neighbour and is cleared.
                            w11 = InClass2020(w1).DDHH(wD)(w5).IntNumZero
                            InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w11).intNum = 0
                            InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w11).intKnum = 0
                            InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w11).intJnum = 0
                            InClass2020(w1).DDHH(wD)(w5).IntNKJH_AR(w11).intHOPT = Class_Renamed(w1).iOPT.iNM(wD, w5)
                            InClass2020(w1).DDHH(wD)(w5).IntNumZero = InClass2020(w1).DDHH(wD)(w5).IntNumZero - 1
                        End If
                        Exit For
                    End If
                Next
            End If

            ' Room list: same match and removal as the class list, except that both paths clear
            ' intHOPT to 0.
            If (InRoom2020(w2).DDHH(wD)(w5).IntNumZero > 0) Then
                For w7 = 1 To InRoom2020(w2).DDHH(wD)(w5).IntNumZero
                    If ((InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w7).intNum = JyUGYO) And (InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w7).intJnum = jnum) And (InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w7).intHOPT < 20 + 9)) Then
                        If (w7 = InRoom2020(w2).DDHH(wD)(w5).IntNumZero) Then
                            InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w7).intNum = 0
                            InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w7).intKnum = 0
                            InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w7).intJnum = 0
                            InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w7).intHOPT = 0
                            InRoom2020(w2).DDHH(wD)(w5).IntNumZero = InRoom2020(w2).DDHH(wD)(w5).IntNumZero - 1
                        Else
                            For w11 = w7 To InRoom2020(w2).DDHH(wD)(w5).IntNumZero - 1
                                InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w11).intNum = InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intNum
                                InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w11).intKnum = InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intKnum
                                InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w11).intJnum = InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intJnum
                                InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w11).intHOPT = InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intHOPT
                            Next
                            w11 = InRoom2020(w2).DDHH(wD)(w5).IntNumZero
                            InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w11).intNum = 0
                            InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w11).intKnum = 0
                            InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w11).intJnum = 0
                            InRoom2020(w2).DDHH(wD)(w5).IntNKJH_AR(w11).intHOPT = 0
                            InRoom2020(w2).DDHH(wD)(w5).IntNumZero = InRoom2020(w2).DDHH(wD)(w5).IntNumZero - 1
                        End If
                        Exit For
                    End If
                Next
            End If

            ' Subject list: same match, with the shifted path lowering the count through the
            ' Boolean idiom noted below.
            If (InLesson2020(w3).DDHH(wD)(w5).IntNumZero > 0) Then
                For w7 = 1 To InLesson2020(w3).DDHH(wD)(w5).IntNumZero
                    If ((InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w7).intNum = JyUGYO) And (InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w7).intJnum = jnum) And (InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w7).intHOPT < 20 + 9)) Then
                        If (w7 = InLesson2020(w3).DDHH(wD)(w5).IntNumZero) Then
                            InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w7).intNum = 0
                            InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w7).intKnum = 0
                            InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w7).intJnum = 0
                            InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w7).intHOPT = 0
                            InLesson2020(w3).DDHH(wD)(w5).IntNumZero = InLesson2020(w3).DDHH(wD)(w5).IntNumZero - 1
                        Else
                            For w11 = w7 To InLesson2020(w3).DDHH(wD)(w5).IntNumZero - 1
                                InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w11).intNum = InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intNum
                                InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w11).intKnum = InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intKnum
                                InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w11).intJnum = InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intJnum
                                InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w11).intHOPT = InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intHOPT
                            Next
                            w11 = InLesson2020(w3).DDHH(wD)(w5).IntNumZero
                            InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w11).intNum = 0
                            InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w11).intKnum = 0
                            InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w11).intJnum = 0
                            InLesson2020(w3).DDHH(wD)(w5).IntNKJH_AR(w11).intHOPT = 0
                            ' Adding (IntNumZero > 0) subtracts 1 while the count is positive,
                            ' since True converts to -1. So 3 becomes 2, and 0 stays 0.
                            InLesson2020(w3).DDHH(wD)(w5).IntNumZero = InLesson2020(w3).DDHH(wD)(w5).IntNumZero + (InLesson2020(w3).DDHH(wD)(w5).IntNumZero > 0)
                        End If
                        Exit For
                    End If
                Next
            End If
            ' Teacher list: same match and removal, with intHOPT cleared to 0 on both paths.
            If (InTeach2020(w4).DDHH(wD)(w5).IntNumZero > 0) Then
                For w7 = 1 To InTeach2020(w4).DDHH(wD)(w5).IntNumZero
                    If ((InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w7).intNum = JyUGYO) And (InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w7).intJnum = jnum) And (InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w7).intHOPT < 20 + 9)) Then
                        If (w7 = InTeach2020(w4).DDHH(wD)(w5).IntNumZero) Then
                            InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w7).intNum = 0
                            InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w7).intKnum = 0
                            InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w7).intJnum = 0
                            InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w7).intHOPT = 0
                            InTeach2020(w4).DDHH(wD)(w5).IntNumZero = InTeach2020(w4).DDHH(wD)(w5).IntNumZero - 1
                        Else
                            For w11 = w7 To InTeach2020(w4).DDHH(wD)(w5).IntNumZero - 1
                                InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w11).intNum = InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intNum
                                InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w11).intKnum = InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intKnum
                                InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w11).intJnum = InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intJnum
                                InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w11).intHOPT = InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w11 + 1).intHOPT
                            Next
                            w11 = InTeach2020(w4).DDHH(wD)(w5).IntNumZero
                            InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w11).intNum = 0
                            InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w11).intKnum = 0
                            InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w11).intJnum = 0
                            InTeach2020(w4).DDHH(wD)(w5).IntNKJH_AR(w11).intHOPT = 0
                            InTeach2020(w4).DDHH(wD)(w5).IntNumZero = InTeach2020(w4).DDHH(wD)(w5).IntNumZero - 1
                        End If
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Elective counterpart of sOutKakutei, marking removed periods 30-33. For each period, the
    ''' class, room, subject and teacher lists are cleaned only for rows whose jFlg has "○" at
    ''' that period.
    ''' </summary>
    Sub sOutKakutei2(ItteF%, SNo%, jnum%, Jle%, iD%, iH%)

        Dim w1%
        Dim w2%
        Dim w3%
        Dim w4%
        Dim w5%
        Dim w6%
        Dim w7%
        Dim w8%
        Dim w9%
        Dim w10%
        Dim w11%
        Dim w12%
        Dim wD%
        Dim wH%

        ' ItteF 1 counts the move, and any positive ItteF passes the elective to sItteS.
        ' sSetKakutei2 calls with 0, the relief passes with 2.
        If (ItteF = 1) Then
            TesuCNT = TesuCNT + 1
            ItteCount = ItteCount + 1
        End If
        If (ItteF > 0) Then
            sItteS(SNo)
        End If
        ' Jle 0 measures the block as every period sharing jnum's intJnum, as in sOutKakutei.
        w10 = Jle
        If (w10 = 0) Then
            w7 = Sentaku(SNo).intNKJH(jnum).intJnum
            For w6 = 1 To Sentaku(SNo).numMAX
                If (w7 = Sentaku(SNo).intNKJH(w6).intJnum) Then
                    w10 = w10 + 1
                End If
            Next
        End If
        For w5 = 1 To Sentaku(SNo).intCRLTMAX
            w1 = Sentaku(SNo).CRLT(w5).intC
            w2 = Sentaku(SNo).CRLT(w5).intR
            w3 = Sentaku(SNo).CRLT(w5).intL
            w4 = Sentaku(SNo).CRLT(w5).intT
        Next
        ' Periods jnum to jnum + w10 - 1 are lifted, each reading its stored day and hour first.
        For w11 = 1 To w10
            w8 = iH + w11 - 1
            w9 = jnum + w11 - 1
            ' The day and hour are read before being zeroed, for the same reason as in
            ' sOutKakutei.
            wD = Sentaku(SNo).intDnum(w9)
            wH = Sentaku(SNo).intHnum(w9)
            ' Codes 30 to 33 give the elective block its unplaced shape.
            If (w10 = 1) Then
                Sentaku(SNo).intNKJH(w9).intHOPT = 30
            ElseIf w11 = 1 Then
                Sentaku(SNo).intNKJH(w9).intHOPT = 31
            ElseIf w11 = w10 Then
                Sentaku(SNo).intNKJH(w9).intHOPT = 33
            Else
                Sentaku(SNo).intNKJH(w9).intHOPT = 32
            End If
            Sentaku(SNo).intDnum(w9) = 0
            Sentaku(SNo).intHnum(w9) = 0
            Sentaku(SNo).iOPT(wD, wH) = gintKihon.iNM(wD, wH)
            ' Lists are cleaned only for rows flagged at this period; the owners of unflagged rows
            ' keep their lists as they are.
            For w5 = 1 To Sentaku(SNo).intCRLTMAX
                If Mid(Sentaku(SNo).CRLT(w5).jFlg, w9, 1) = "○" Then
                    w1 = Sentaku(SNo).CRLT(w5).intC
                    w2 = Sentaku(SNo).CRLT(w5).intR
                    w3 = Sentaku(SNo).CRLT(w5).intL
                    w4 = Sentaku(SNo).CRLT(w5).intT
                    If (InClass2020(w1).DDHH(wD)(wH).IntNumZero > 0) Then
                        For w7 = 1 To InClass2020(w1).DDHH(wD)(wH).IntNumZero
                            ' On the elective side a match needs a code above 29, so a regular
                            ' lesson with the same number is left in the list.
                            If ((InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w7).intNum = SNo) And (InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w7).intJnum = jnum) And (20 + 9 < InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w7).intHOPT)) Then
                                If (w7 = InClass2020(w1).DDHH(wD)(wH).IntNumZero) Then
                                    InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w7).intNum = 0
                                    InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w7).intKnum = 0
                                    InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w7).intJnum = 0
                                    InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w7).intHOPT = 0
                                    InClass2020(w1).DDHH(wD)(wH).IntNumZero = InClass2020(w1).DDHH(wD)(wH).IntNumZero - 1
                                Else
                                    For w12 = w7 To InClass2020(w1).DDHH(wD)(wH).IntNumZero - 1
                                        InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w12).intNum = InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intNum
                                        InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w12).intKnum = InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intKnum
                                        InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w12).intJnum = InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intJnum
                                        InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w12).intHOPT = InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intHOPT
                                    Next
                                    w12 = InClass2020(w1).DDHH(wD)(wH).IntNumZero
                                    InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w12).intNum = 0
                                    InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w12).intKnum = 0
                                    InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w12).intJnum = 0
                                    ' As in sOutKakutei's class list, the vacated entry after a
                                    ' shift takes the class's own iOPT code.
                                    InClass2020(w1).DDHH(wD)(wH).IntNKJH_AR(w12).intHOPT = Class_Renamed(w1).iOPT.iNM(wD, wH)
                                    InClass2020(w1).DDHH(wD)(wH).IntNumZero = InClass2020(w1).DDHH(wD)(wH).IntNumZero - 1
                                End If
                                Exit For
                            End If
                        Next w7
                    End If

                    If (InRoom2020(w2).DDHH(wD)(wH).IntNumZero > 0) Then
                        For w7 = 1 To InRoom2020(w2).DDHH(wD)(wH).IntNumZero
                            If ((InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w7).intNum = SNo) And (InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w7).intJnum = jnum) And (20 + 9 < InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w7).intHOPT)) Then
                                If (w7 = InRoom2020(w2).DDHH(wD)(wH).IntNumZero) Then
                                    InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w7).intNum = 0
                                    InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w7).intKnum = 0
                                    InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w7).intJnum = 0
                                    InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w7).intHOPT = 0
                                    InRoom2020(w2).DDHH(wD)(wH).IntNumZero = InRoom2020(w2).DDHH(wD)(wH).IntNumZero - 1
                                Else
                                    For w12 = w7 To InRoom2020(w2).DDHH(wD)(wH).IntNumZero - 1
                                        InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w12).intNum = InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intNum
                                        InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w12).intKnum = InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intKnum
                                        InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w12).intJnum = InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intJnum
                                        InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w12).intHOPT = InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intHOPT
                                    Next
                                    w12 = InRoom2020(w2).DDHH(wD)(wH).IntNumZero
                                    InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w12).intNum = 0
                                    InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w12).intKnum = 0
                                    InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w12).intJnum = 0
                                    InRoom2020(w2).DDHH(wD)(wH).IntNKJH_AR(w12).intHOPT = 0
                                    InRoom2020(w2).DDHH(wD)(wH).IntNumZero = InRoom2020(w2).DDHH(wD)(wH).IntNumZero - 1
                                End If
                                Exit For
                            End If
                        Next
                    End If

                    ' The subject list here also lowers its count through the Boolean idiom on its
                    ' shift path.
                    If (InLesson2020(w3).DDHH(wD)(wH).IntNumZero > 0) Then
                        For w7 = 1 To InLesson2020(w3).DDHH(wD)(wH).IntNumZero
                            If ((InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w7).intNum = SNo) And (InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w7).intJnum = jnum) And (20 + 9 < InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w7).intHOPT)) Then
                                If (w7 = InLesson2020(w3).DDHH(wD)(wH).IntNumZero) Then
                                    InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w7).intNum = 0
                                    InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w7).intKnum = 0
                                    InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w7).intJnum = 0
                                    InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w7).intHOPT = 0
                                    InLesson2020(w3).DDHH(wD)(wH).IntNumZero = InLesson2020(w3).DDHH(wD)(wH).IntNumZero - 1
                                Else
                                    For w12 = w7 To InLesson2020(w3).DDHH(wD)(wH).IntNumZero - 1
                                        InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w12).intNum = InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intNum
                                        InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w12).intKnum = InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intKnum
                                        InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w12).intJnum = InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intJnum
                                        InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w12).intHOPT = InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intHOPT
                                    Next
                                    w12 = InLesson2020(w3).DDHH(wD)(wH).IntNumZero
                                    InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w12).intNum = 0
                                    InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w12).intKnum = 0
                                    InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w12).intJnum = 0
                                    InLesson2020(w3).DDHH(wD)(wH).IntNKJH_AR(w12).intHOPT = 0
                                    InLesson2020(w3).DDHH(wD)(wH).IntNumZero = InLesson2020(w3).DDHH(wD)(wH).IntNumZero + (InLesson2020(w3).DDHH(wD)(wH).IntNumZero > 0)
                                End If
                                Exit For
                            End If
                        Next
                    End If
                    If (InTeach2020(w4).DDHH(wD)(wH).IntNumZero > 0) Then
                        For w7 = 1 To InTeach2020(w4).DDHH(wD)(wH).IntNumZero
                            If ((InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w7).intNum = SNo) And (InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w7).intJnum = jnum) And (20 + 9 < InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w7).intHOPT)) Then
                                If (w7 = InTeach2020(w4).DDHH(wD)(wH).IntNumZero) Then
                                    InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w7).intNum = 0
                                    InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w7).intKnum = 0
                                    InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w7).intJnum = 0
                                    InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w7).intHOPT = 0
                                    InTeach2020(w4).DDHH(wD)(wH).IntNumZero = InTeach2020(w4).DDHH(wD)(wH).IntNumZero - 1
                                Else
                                    For w12 = w7 To InTeach2020(w4).DDHH(wD)(wH).IntNumZero - 1
                                        InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w12).intNum = InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intNum
                                        InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w12).intKnum = InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intKnum
                                        InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w12).intJnum = InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intJnum
                                        InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w12).intHOPT = InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w12 + 1).intHOPT
                                    Next
                                    w12 = InTeach2020(w4).DDHH(wD)(wH).IntNumZero
                                    InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w12).intNum = 0
                                    InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w12).intKnum = 0
                                    InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w12).intJnum = 0
                                    InTeach2020(w4).DDHH(wD)(wH).IntNKJH_AR(w12).intHOPT = 0
                                    InTeach2020(w4).DDHH(wD)(wH).IntNumZero = InTeach2020(w4).DDHH(wD)(wH).IntNumZero - 1
                                End If
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Joins or splits periods cSS to cEE of regular lesson JyUGYO. The codes are 10 for a
    ''' single period, 11 for the first, 12 for a middle one and 13 for the last, with 20-23 as
    ''' the same shapes when placed. If every period in the range is 10, or every one is 20, the
    ''' range becomes one 11-12-13 block whose intJnum points at cSS. Otherwise each period in
    ''' the range becomes a single 10, and any placed period is taken off the grid first.
    ''' </summary>
    Sub sRenTan(JyUGYO%, cSS%, cEE%, Iflg%)

        Dim w1%
        Dim w3%
        Dim w4%
        Dim w6%

        ' A JyUGYO of 0 or below does nothing at all, and CheckAndFixJUGYO is not called either.
        If (JyUGYO > 0) Then
            w1 = 1
            w4 = 1
            ' w1 stays 1 only when every period in the range is 10, and w4 only when every one
            ' is 20. Only in those two cases is the range joined.
            For w3 = cSS To cEE
                If (JUGYO(JyUGYO).intNKJH(w3).intHOPT <> 10) Then
                    w1 = 0
                End If

                If (JUGYO(JyUGYO).intNKJH(w3).intHOPT <> 20) Then
                    w4 = 0
                End If
            Next w3

            ' The join decision is fixed before this loop, so codes changed during it cannot alter
            ' it. Select reads the current code, which an earlier length-0 removal may have
            ' lowered from 21-23 to 11-13; the 11/21, 12/22 and 13/23 branches recode identically.
            For w3 = cSS To cEE
                Select Case JUGYO(JyUGYO).intNKJH(w3).intHOPT
                    Case 10
                        ' Only periods with a stored day and hour are taken off the grid. A
                        ' single is removed with length 1, a member of a block with 0, meaning
                        ' the whole block.
                        If JUGYO(JyUGYO).intDnum(w3) > 0 And JUGYO(JyUGYO).intHnum(w3) > 0 Then
                            ' Iflg - (Iflg < 2) adds 1 only while Iflg is below 2, because
                            ' True converts to -1. A caller's 0 becomes 1 for the first
                            ' removal, so sOutKakutei counts that one as a move. Every later
                            ' removal in this call passes 2, which counts nothing.
                            Iflg = Iflg - (Iflg < 2)
                            sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).intNKJH(w3).intJnum, 1, JUGYO(JyUGYO).intDnum(w3), JUGYO(JyUGYO).intHnum(w3))
                        End If

                        ' Example: cSS 2 and cEE 4, all coded 10, become 11, 12, 13 with
                        ' intJnum 2, 2, 2.
                        If w1 = 1 Then
                            If w3 = cSS Then
                                JUGYO(JyUGYO).intNKJH(w3).intHOPT = 11
                                JUGYO(JyUGYO).intNKJH(w3).intJnum = w3
                            Else
                                If w3 = cEE Then
                                    JUGYO(JyUGYO).intNKJH(w3).intHOPT = 13
                                    JUGYO(JyUGYO).intNKJH(w3).intJnum = JUGYO(JyUGYO).intNKJH(w3 - 1).intJnum
                                Else
                                    JUGYO(JyUGYO).intNKJH(w3).intHOPT = 12
                                    JUGYO(JyUGYO).intNKJH(w3).intJnum = JUGYO(JyUGYO).intNKJH(w3 - 1).intJnum
                                End If
                            End If
                        End If
                    Case 11
                        If JUGYO(JyUGYO).intDnum(w3) > 0 And JUGYO(JyUGYO).intHnum(w3) > 0 Then
                            ' Iflg is a ByVal parameter, so these bumps stay inside this call and
                            ' the caller's value is never changed.
                            Iflg = Iflg - (Iflg < 2)
                            sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).intNKJH(w3).intJnum, 0, JUGYO(JyUGYO).intDnum(w3), JUGYO(JyUGYO).intHnum(w3))
                        End If

                        ' The cut period becomes a single that points at itself.
                        JUGYO(JyUGYO).intNKJH(w3).intHOPT = 10
                        JUGYO(JyUGYO).intNKJH(w3).intJnum = w3
                        ' When the last period of the range is cut from a longer block, the
                        ' next period after it becomes the new first period (11) if it was a
                        ' middle one, and the 12 and 13 periods after it are repointed to it.
                        ' If it was the last period, it becomes a single (10). Example: 11,
                        ' 12, 12, 13 at positions 1-4 with cSS = cEE = 1 become 10, 11, 12, 13
                        ' with intJnum 1, 2, 2, 2.
                        If w3 < JUGYO(JyUGYO).numMAX Then
                            If w3 = cEE Then
                                If JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 12 Then
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 11
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intJnum = w3 + 1
                                    For w6 = w3 + 2 To JUGYO(JyUGYO).numMAX
                                        ' Repointing stops at the first code outside 13-19.
                                        If JUGYO(JyUGYO).intNKJH(w6).intHOPT > 11 And JUGYO(JyUGYO).intNKJH(w6).intHOPT < 20 Then
                                            JUGYO(JyUGYO).intNKJH(w6).intJnum = w3 + 1
                                        Else
                                            Exit For
                                        End If
                                    Next
                                ElseIf JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 13 Then
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 10
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intJnum = w3 + 1
                                End If
                            End If
                        End If
                    ' A middle period needs both fixes, the follower side when it ends the range
                    ' and the predecessor side when it starts it. Example: 11, 12, 13 at positions
                    ' 1-3 with cSS = cEE = 2 become 10, 10, 10.
                    Case 12
                        If JUGYO(JyUGYO).intDnum(w3) > 0 And JUGYO(JyUGYO).intHnum(w3) > 0 Then
                            Iflg = Iflg - (Iflg < 2)
                            sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).intNKJH(w3).intJnum, 0, JUGYO(JyUGYO).intDnum(w3), JUGYO(JyUGYO).intHnum(w3))
                        End If

                        JUGYO(JyUGYO).intNKJH(w3).intHOPT = 10
                        JUGYO(JyUGYO).intNKJH(w3).intJnum = w3
                        If w3 < JUGYO(JyUGYO).numMAX Then
                            If w3 = cEE Then
                                If JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 12 Then
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 11
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intJnum = w3 + 1
                                    For w6 = w3 + 2 To JUGYO(JyUGYO).numMAX
                                        If JUGYO(JyUGYO).intNKJH(w6).intHOPT > 11 And JUGYO(JyUGYO).intNKJH(w6).intHOPT < 20 Then
                                            JUGYO(JyUGYO).intNKJH(w6).intJnum = w3 + 1
                                        Else
                                            Exit For
                                        End If
                                    Next
                                ElseIf JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 13 Then
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 10
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intJnum = w3 + 1
                                End If
                            End If
                        End If
                        ' When the range starts inside a block, the period just before cSS
                        ' loses its follower. A first period (11) becomes a single (10), and a
                        ' middle one (12) becomes the last (13). Its intJnum is left as it
                        ' was.
                        If w3 > 1 Then
                            If w3 = cSS Then
                                If JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 11 Then
                                    JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 10
                                ElseIf JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 12 Then
                                    JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 13
                                End If
                            End If
                        End If
                    ' A last period needs only the predecessor fix. Example: 11, 12, 13 with cSS =
                    ' cEE = 3 become 11, 13, 10, the first two keeping intJnum 1.
                    Case 13
                        If JUGYO(JyUGYO).intDnum(w3) > 0 And JUGYO(JyUGYO).intHnum(w3) > 0 Then
                            Iflg = Iflg - (Iflg < 2)
                            sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).intNKJH(w3).intJnum, 0, JUGYO(JyUGYO).intDnum(w3), JUGYO(JyUGYO).intHnum(w3))
                        End If

                        JUGYO(JyUGYO).intNKJH(w3).intHOPT = 10
                        JUGYO(JyUGYO).intNKJH(w3).intJnum = w3
                        If w3 > 1 Then
                            If w3 = cSS Then
                                If JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 11 Then
                                    JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 10
                                ElseIf JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 12 Then
                                    JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 13
                                End If
                            End If
                        End If
                    ' A range made only of 20s is joined into the 11-13 shapes, and a 20 mixed
                    ' with other codes becomes a single 10. In neither case does a 20 code
                    ' remain.
                    Case 20
                        ' A placed single is lifted with length 1 before it is recoded.
                        If JUGYO(JyUGYO).intDnum(w3) > 0 And JUGYO(JyUGYO).intHnum(w3) > 0 Then
                            Iflg = Iflg - (Iflg < 2)
                            sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).intNKJH(w3).intJnum, 1, JUGYO(JyUGYO).intDnum(w3), JUGYO(JyUGYO).intHnum(w3))
                        End If

                        If w4 = 1 Then
                            If w3 = cSS Then
                                JUGYO(JyUGYO).intNKJH(w3).intHOPT = 11
                                JUGYO(JyUGYO).intNKJH(w3).intJnum = w3
                            Else
                                If w3 = cEE Then
                                    JUGYO(JyUGYO).intNKJH(w3).intHOPT = 13
                                    JUGYO(JyUGYO).intNKJH(w3).intJnum = JUGYO(JyUGYO).intNKJH(w3 - 1).intJnum
                                Else
                                    JUGYO(JyUGYO).intNKJH(w3).intHOPT = 12
                                    JUGYO(JyUGYO).intNKJH(w3).intJnum = JUGYO(JyUGYO).intNKJH(w3 - 1).intJnum
                                End If
                            End If
                        Else
                            JUGYO(JyUGYO).intNKJH(w3).intHOPT = 10
                            JUGYO(JyUGYO).intNKJH(w3).intJnum = w3
                        End If
                    ' The placed codes 21-23 are handled like 11-13 and also end as single
                    ' 10s.
                    Case 21
                        If JUGYO(JyUGYO).intDnum(w3) > 0 And JUGYO(JyUGYO).intHnum(w3) > 0 Then
                            Iflg = Iflg - (Iflg < 2)
                            sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).intNKJH(w3).intJnum, 0, JUGYO(JyUGYO).intDnum(w3), JUGYO(JyUGYO).intHnum(w3))
                        End If

                        JUGYO(JyUGYO).intNKJH(w3).intHOPT = 10
                        JUGYO(JyUGYO).intNKJH(w3).intJnum = w3
                        If w3 < JUGYO(JyUGYO).numMAX Then
                            If w3 = cEE Then
                                If JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 12 Then
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 11
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intJnum = w3 + 1
                                    For w6 = w3 + 2 To JUGYO(JyUGYO).numMAX
                                        If JUGYO(JyUGYO).intNKJH(w6).intHOPT > 11 And JUGYO(JyUGYO).intNKJH(w6).intHOPT < 20 Then
                                            JUGYO(JyUGYO).intNKJH(w6).intJnum = w3 + 1
                                        Else
                                            Exit For
                                        End If
                                    Next
                                ElseIf JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 13 Then
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 10
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intJnum = w3 + 1
                                End If
                            End If
                        End If
                    Case 22
                        If JUGYO(JyUGYO).intDnum(w3) > 0 And JUGYO(JyUGYO).intHnum(w3) > 0 Then
                            Iflg = Iflg - (Iflg < 2)
                            sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).intNKJH(w3).intJnum, 0, JUGYO(JyUGYO).intDnum(w3), JUGYO(JyUGYO).intHnum(w3))
                        End If

                        JUGYO(JyUGYO).intNKJH(w3).intHOPT = 10
                        JUGYO(JyUGYO).intNKJH(w3).intJnum = w3
                        If w3 < JUGYO(JyUGYO).numMAX Then
                            If w3 = cEE Then
                                If JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 12 Then
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 11
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intJnum = w3 + 1
                                    For w6 = w3 + 2 To JUGYO(JyUGYO).numMAX
                                        If JUGYO(JyUGYO).intNKJH(w6).intHOPT > 11 And JUGYO(JyUGYO).intNKJH(w6).intHOPT < 20 Then
                                            JUGYO(JyUGYO).intNKJH(w6).intJnum = w3 + 1
                                        Else
                                            Exit For
                                        End If
                                    Next
                                ElseIf JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 13 Then
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intHOPT = 10
                                    JUGYO(JyUGYO).intNKJH(w3 + 1).intJnum = w3 + 1
                                End If
                            End If
                        End If
                        If w3 > 1 Then
                            If w3 = cSS Then
                                If JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 11 Then
                                    JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 10
                                ElseIf JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 12 Then
                                    JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 13
                                End If
                            End If
                        End If
                    Case 23
                        If JUGYO(JyUGYO).intDnum(w3) > 0 And JUGYO(JyUGYO).intHnum(w3) > 0 Then
                            Iflg = Iflg - (Iflg < 2)
                            sOutKakutei(Iflg, JyUGYO, JUGYO(JyUGYO).intNKJH(w3).intJnum, 0, JUGYO(JyUGYO).intDnum(w3), JUGYO(JyUGYO).intHnum(w3))
                        End If

                        JUGYO(JyUGYO).intNKJH(w3).intHOPT = 10
                        JUGYO(JyUGYO).intNKJH(w3).intJnum = w3
                        If w3 > 1 Then
                            If w3 = cSS Then
                                If JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 11 Then
                                    JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 10
                                ElseIf JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 12 Then
                                    JUGYO(JyUGYO).intNKJH(w3 - 1).intHOPT = 13
                                End If
                            End If
                        End If
                End Select
            Next w3
            ' CheckAndFixJUGYO runs once, after every period in the range has been recoded.
            JUGYO(JyUGYO).CheckAndFixJUGYO()
        End If

    End Sub

    ''' <summary>
    ''' Elective counterpart of sRenTan, using 30-33 and 40-43 in place of 10-13 and 20-23. An
    ''' SNo of 0 or below returns at once.
    ''' </summary>
    Sub sRenSen(SNo%, cSS%, cEE%, Iflg%)

        Dim w1%
        Dim w3%
        Dim w4%
        Dim w6%

        ' An SNo of 0 or below returns before any code is read. Unlike sRenTan, no check-and-fix
        ' call follows the recoding.
        If (SNo <= 0) Then Exit Sub
        w1 = 1
        w4 = 1
        ' w1 stays 1 only when every period in the range is 30, and w4 only when every one is 40.
        For w3 = cSS To cEE
            If (Sentaku(SNo).intNKJH(w3).intHOPT <> 30) Then
                w1 = 0
            End If

            If (Sentaku(SNo).intNKJH(w3).intHOPT <> 40) Then
                w4 = 0
            End If
        Next w3

        For w3 = cSS To cEE
            Select Case Sentaku(SNo).intNKJH(w3).intHOPT
                Case 30
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        ' Same Iflg idiom as in sRenTan: the first removal counts as a move when
                        ' the caller passed 0, and the parameter is ByVal.
                        Iflg = Iflg - (Iflg < 2)
                        sOutKakutei2(Iflg, SNo, Sentaku(SNo).intNKJH(w3).intJnum, 1, Sentaku(SNo).intDnum(w3), Sentaku(SNo).intHnum(w3))
                    End If

                    ' Example: cSS 1 and cEE 3, all coded 30, become 31, 32, 33 with intJnum 1, 1,
                    ' 1.
                    If w1 = 1 Then
                        If w3 = cSS Then
                            Sentaku(SNo).intNKJH(w3).intHOPT = 31
                            Sentaku(SNo).intNKJH(w3).intJnum = w3
                        Else
                            If w3 = cEE Then
                                Sentaku(SNo).intNKJH(w3).intHOPT = 33
                                Sentaku(SNo).intNKJH(w3).intJnum = Sentaku(SNo).intNKJH(w3 - 1).intJnum
                            Else
                                Sentaku(SNo).intNKJH(w3).intHOPT = 32
                                Sentaku(SNo).intNKJH(w3).intJnum = Sentaku(SNo).intNKJH(w3 - 1).intJnum
                            End If
                        End If
                    End If
                ' Cutting a first period at the end of the range promotes its follower: a 32
                ' becomes 31 and heads the rest, while a 33 becomes a single 30.
                Case 31
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sOutKakutei2(Iflg, SNo, Sentaku(SNo).intNKJH(w3).intJnum, 0, Sentaku(SNo).intDnum(w3), Sentaku(SNo).intHnum(w3))
                    End If

                    Sentaku(SNo).intNKJH(w3).intHOPT = 30
                    Sentaku(SNo).intNKJH(w3).intJnum = w3
                    If w3 < Sentaku(SNo).numMAX Then
                        If w3 = cEE Then
                            If Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 32 Then
                                Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 31
                                Sentaku(SNo).intNKJH(w3 + 1).intJnum = w3 + 1
                                For w6 = w3 + 2 To Sentaku(SNo).numMAX
                                    ' Repointing stops at the first code outside 32-39.
                                    If Sentaku(SNo).intNKJH(w6).intHOPT > 31 And Sentaku(SNo).intNKJH(w6).intHOPT < 40 Then
                                        Sentaku(SNo).intNKJH(w6).intJnum = w3 + 1
                                    Else
                                        Exit For
                                    End If
                                Next
                            ElseIf Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 33 Then
                                Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 30
                                Sentaku(SNo).intNKJH(w3 + 1).intJnum = w3 + 1
                            End If
                        End If
                    End If
                ' Middle period: both the follower and predecessor fixes apply, as for code 12 in
                ' sRenTan.
                Case 32
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sOutKakutei2(Iflg, SNo, Sentaku(SNo).intNKJH(w3).intJnum, 0, Sentaku(SNo).intDnum(w3), Sentaku(SNo).intHnum(w3))
                    End If

                    Sentaku(SNo).intNKJH(w3).intHOPT = 30
                    Sentaku(SNo).intNKJH(w3).intJnum = w3
                    If w3 < Sentaku(SNo).numMAX Then
                        If w3 = cEE Then
                            If Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 32 Then
                                Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 31
                                Sentaku(SNo).intNKJH(w3 + 1).intJnum = w3 + 1
                                For w6 = w3 + 2 To Sentaku(SNo).numMAX
                                    If Sentaku(SNo).intNKJH(w6).intHOPT > 31 And Sentaku(SNo).intNKJH(w6).intHOPT < 40 Then
                                        Sentaku(SNo).intNKJH(w6).intJnum = w3 + 1
                                    Else
                                        Exit For
                                    End If
                                Next
                            ElseIf Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 33 Then
                                Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 30
                                Sentaku(SNo).intNKJH(w3 + 1).intJnum = w3 + 1
                            End If
                        End If
                    End If
                    If w3 > 1 Then
                        If w3 = cSS Then
                            If Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 31 Then
                                Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 30
                            ElseIf Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 32 Then
                                Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 33
                            End If
                        End If
                    End If
                ' Last period: only the predecessor fix applies.
                Case 33
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sOutKakutei2(Iflg, SNo, Sentaku(SNo).intNKJH(w3).intJnum, 0, Sentaku(SNo).intDnum(w3), Sentaku(SNo).intHnum(w3))
                    End If

                    Sentaku(SNo).intNKJH(w3).intHOPT = 30
                    Sentaku(SNo).intNKJH(w3).intJnum = w3
                    If w3 > 1 Then
                        If w3 = cSS Then
                            If Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 31 Then
                                Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 30
                            ElseIf Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 32 Then
                                Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 33
                            End If
                        End If
                    End If
                ' A placed single is lifted with length 1. It joins only when the whole range is
                ' 40, otherwise it ends as a single 30.
                Case 40
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sOutKakutei2(Iflg, SNo, Sentaku(SNo).intNKJH(w3).intJnum, 1, Sentaku(SNo).intDnum(w3), Sentaku(SNo).intHnum(w3))
                    End If

                    If w4 = 1 Then
                        If w3 = cSS Then
                            Sentaku(SNo).intNKJH(w3).intHOPT = 31
                            Sentaku(SNo).intNKJH(w3).intJnum = w3
                        Else
                            If w3 = cEE Then
                                Sentaku(SNo).intNKJH(w3).intHOPT = 33
                                Sentaku(SNo).intNKJH(w3).intJnum = Sentaku(SNo).intNKJH(w3 - 1).intJnum
                            Else
                                Sentaku(SNo).intNKJH(w3).intHOPT = 32
                                Sentaku(SNo).intNKJH(w3).intJnum = Sentaku(SNo).intNKJH(w3 - 1).intJnum
                            End If
                        End If
                    Else
                        Sentaku(SNo).intNKJH(w3).intHOPT = 30
                        Sentaku(SNo).intNKJH(w3).intJnum = w3
                    End If
                ' Placed shapes 41-43 are recoded as 31-33 are, and each ends as a single 30.
                Case 41
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sOutKakutei2(Iflg, SNo, Sentaku(SNo).intNKJH(w3).intJnum, 0, Sentaku(SNo).intDnum(w3), Sentaku(SNo).intHnum(w3))
                    End If

                    Sentaku(SNo).intNKJH(w3).intHOPT = 30
                    Sentaku(SNo).intNKJH(w3).intJnum = w3
                    If w3 < Sentaku(SNo).numMAX Then
                        If w3 = cEE Then
                            If Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 32 Then
                                Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 31
                                Sentaku(SNo).intNKJH(w3 + 1).intJnum = w3 + 1
                                For w6 = w3 + 2 To Sentaku(SNo).numMAX
                                    If Sentaku(SNo).intNKJH(w6).intHOPT > 31 And Sentaku(SNo).intNKJH(w6).intHOPT < 40 Then
                                        Sentaku(SNo).intNKJH(w6).intJnum = w3 + 1
                                    Else
                                        Exit For
                                    End If
                                Next
                            ElseIf Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 33 Then
                                Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 30
                                Sentaku(SNo).intNKJH(w3 + 1).intJnum = w3 + 1
                            End If
                        End If
                    End If
                Case 42
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sOutKakutei2(Iflg, SNo, Sentaku(SNo).intNKJH(w3).intJnum, 0, Sentaku(SNo).intDnum(w3), Sentaku(SNo).intHnum(w3))
                    End If

                    Sentaku(SNo).intNKJH(w3).intHOPT = 30
                    Sentaku(SNo).intNKJH(w3).intJnum = w3
                    If w3 < Sentaku(SNo).numMAX Then
                        If w3 = cEE Then
                            If Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 32 Then
                                Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 31
                                Sentaku(SNo).intNKJH(w3 + 1).intJnum = w3 + 1
                                For w6 = w3 + 2 To Sentaku(SNo).numMAX
                                    If Sentaku(SNo).intNKJH(w6).intHOPT > 31 And Sentaku(SNo).intNKJH(w6).intHOPT < 40 Then
                                        Sentaku(SNo).intNKJH(w6).intJnum = w3 + 1
                                    Else
                                        Exit For
                                    End If
                                Next
                            ElseIf Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 33 Then
                                Sentaku(SNo).intNKJH(w3 + 1).intHOPT = 30
                                Sentaku(SNo).intNKJH(w3 + 1).intJnum = w3 + 1
                            End If
                        End If
                    End If
                    If w3 > 1 Then
                        If w3 = cSS Then
                            If Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 31 Then
                                Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 30
                            ElseIf Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 32 Then
                                Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 33
                            End If
                        End If
                    End If
                Case 43
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sOutKakutei2(Iflg, SNo, Sentaku(SNo).intNKJH(w3).intJnum, 0, Sentaku(SNo).intDnum(w3), Sentaku(SNo).intHnum(w3))
                    End If

                    Sentaku(SNo).intNKJH(w3).intHOPT = 30
                    Sentaku(SNo).intNKJH(w3).intJnum = w3
                    If w3 > 1 Then
                        If w3 = cSS Then
                            If Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 31 Then
                                Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 30
                            ElseIf Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 32 Then
                                Sentaku(SNo).intNKJH(w3 - 1).intHOPT = 33
                            End If
                        End If
                    End If
            End Select
        Next w3

    End Sub

    ''' <summary>
    ''' Applies the same recoding as the grid version to a TblAllJYUGYO table passed ByRef. No
    ''' grid cell is cleared, and Iflg is not read.
    ''' </summary>
    Sub sRenSen(ByRef wkTblALL As TblAllJYUGYO, cSS%, cEE%, Iflg%)

        Dim w1%
        Dim w3%
        Dim w4%
        Dim w6%

        ' The table is changed in place through ByRef and no removal routine is called, so 40-43
        ' codes are recoded without lifting anything from the grid.
        w1 = 1
        w4 = 1
        For w3 = cSS To cEE
            If wkTblALL.intNKJH(w3).intHOPT <> 30 Then
                w1 = 0
            End If

            If wkTblALL.intNKJH(w3).intHOPT <> 40 Then
                w4 = 0
            End If
        Next w3

        For w3 = cSS To cEE
            Select Case wkTblALL.intNKJH(w3).intHOPT
                ' All-30 ranges join into 31-33 as in the grid version, while a 30 in a mixed
                ' range stays as it is.
                Case 30
                    If w1 = 1 Then
                        If w3 = cSS Then
                            wkTblALL.intNKJH(w3).intHOPT = 31
                            wkTblALL.intNKJH(w3).intJnum = w3
                        Else
                            If w3 = cEE Then
                                wkTblALL.intNKJH(w3).intHOPT = 33
                                wkTblALL.intNKJH(w3).intJnum = wkTblALL.intNKJH(w3 - 1).intJnum
                            Else
                                wkTblALL.intNKJH(w3).intHOPT = 32
                                wkTblALL.intNKJH(w3).intJnum = wkTblALL.intNKJH(w3 - 1).intJnum
                            End If
                        End If
                    End If
                ' Cutting 31, 32 and 33 applies the same follower and predecessor fixes as the
                ' grid version.
                Case 31
                    wkTblALL.intNKJH(w3).intHOPT = 30
                    wkTblALL.intNKJH(w3).intJnum = w3
                    If w3 < wkTblALL.numMAX Then
                        If w3 = cEE Then
                            If wkTblALL.intNKJH(w3 + 1).intHOPT = 32 Then
                                wkTblALL.intNKJH(w3 + 1).intHOPT = 31
                                wkTblALL.intNKJH(w3 + 1).intJnum = w3 + 1
                                For w6 = w3 + 2 To wkTblALL.numMAX
                                    If wkTblALL.intNKJH(w6).intHOPT > 31 And wkTblALL.intNKJH(w6).intHOPT < 40 Then
                                        wkTblALL.intNKJH(w6).intJnum = w3 + 1
                                    Else
                                        Exit For
                                    End If
                                Next
                            ElseIf wkTblALL.intNKJH(w3 + 1).intHOPT = 33 Then
                                wkTblALL.intNKJH(w3 + 1).intHOPT = 30
                                wkTblALL.intNKJH(w3 + 1).intJnum = w3 + 1
                            End If
                        End If
                    End If
                Case 32
                    wkTblALL.intNKJH(w3).intHOPT = 30
                    wkTblALL.intNKJH(w3).intJnum = w3
                    If w3 < wkTblALL.numMAX Then
                        If w3 = cEE Then
                            If wkTblALL.intNKJH(w3 + 1).intHOPT = 32 Then
                                wkTblALL.intNKJH(w3 + 1).intHOPT = 31
                                wkTblALL.intNKJH(w3 + 1).intJnum = w3 + 1
                                For w6 = w3 + 2 To wkTblALL.numMAX
                                    If wkTblALL.intNKJH(w6).intHOPT > 31 And wkTblALL.intNKJH(w6).intHOPT < 40 Then
                                        wkTblALL.intNKJH(w6).intJnum = w3 + 1
                                    Else
                                        Exit For
                                    End If
                                Next
                            ElseIf wkTblALL.intNKJH(w3 + 1).intHOPT = 33 Then
                                wkTblALL.intNKJH(w3 + 1).intHOPT = 30
                                wkTblALL.intNKJH(w3 + 1).intJnum = w3 + 1
                            End If
                        End If
                    End If
                    If w3 > 1 Then
                        If w3 = cSS Then
                            If wkTblALL.intNKJH(w3 - 1).intHOPT = 31 Then
                                wkTblALL.intNKJH(w3 - 1).intHOPT = 30
                            ElseIf wkTblALL.intNKJH(w3 - 1).intHOPT = 32 Then
                                wkTblALL.intNKJH(w3 - 1).intHOPT = 33
                            End If
                        End If
                    End If
                Case 33
                    wkTblALL.intNKJH(w3).intHOPT = 30
                    wkTblALL.intNKJH(w3).intJnum = w3
                    If w3 > 1 Then
                        If w3 = cSS Then
                            If wkTblALL.intNKJH(w3 - 1).intHOPT = 31 Then
                                wkTblALL.intNKJH(w3 - 1).intHOPT = 30
                            ElseIf wkTblALL.intNKJH(w3 - 1).intHOPT = 32 Then
                                wkTblALL.intNKJH(w3 - 1).intHOPT = 33
                            End If
                        End If
                    End If
                ' A 40 is joined only when the whole range is 40, otherwise it becomes a single
                ' 30.
                Case 40
                    If w4 = 1 Then
                        If w3 = cSS Then
                            wkTblALL.intNKJH(w3).intHOPT = 31
                            wkTblALL.intNKJH(w3).intJnum = w3
                        Else
                            If w3 = cEE Then
                                wkTblALL.intNKJH(w3).intHOPT = 33
                                wkTblALL.intNKJH(w3).intJnum = wkTblALL.intNKJH(w3 - 1).intJnum
                            Else
                                wkTblALL.intNKJH(w3).intHOPT = 32
                                wkTblALL.intNKJH(w3).intJnum = wkTblALL.intNKJH(w3 - 1).intJnum
                            End If
                        End If
                    Else
                        wkTblALL.intNKJH(w3).intHOPT = 30
                        wkTblALL.intNKJH(w3).intJnum = w3
                    End If
                Case 41
                    wkTblALL.intNKJH(w3).intHOPT = 30
                    wkTblALL.intNKJH(w3).intJnum = w3
                    If w3 < wkTblALL.numMAX Then
                        If w3 = cEE Then
                            If wkTblALL.intNKJH(w3 + 1).intHOPT = 32 Then
                                wkTblALL.intNKJH(w3 + 1).intHOPT = 31
                                wkTblALL.intNKJH(w3 + 1).intJnum = w3 + 1
                                For w6 = w3 + 2 To wkTblALL.numMAX
                                    If wkTblALL.intNKJH(w6).intHOPT > 31 And wkTblALL.intNKJH(w6).intHOPT < 40 Then
                                        wkTblALL.intNKJH(w6).intJnum = w3 + 1
                                    Else
                                        Exit For
                                    End If
                                Next
                            ElseIf wkTblALL.intNKJH(w3 + 1).intHOPT = 33 Then
                                wkTblALL.intNKJH(w3 + 1).intHOPT = 30
                                wkTblALL.intNKJH(w3 + 1).intJnum = w3 + 1
                            End If
                        End If
                    End If
                Case 42
                    wkTblALL.intNKJH(w3).intHOPT = 30
                    wkTblALL.intNKJH(w3).intJnum = w3
                    If w3 < wkTblALL.numMAX Then
                        If w3 = cEE Then
                            If wkTblALL.intNKJH(w3 + 1).intHOPT = 32 Then
                                wkTblALL.intNKJH(w3 + 1).intHOPT = 31
                                wkTblALL.intNKJH(w3 + 1).intJnum = w3 + 1
                                For w6 = w3 + 2 To wkTblALL.numMAX
                                    If wkTblALL.intNKJH(w6).intHOPT > 31 And wkTblALL.intNKJH(w6).intHOPT < 40 Then
                                        wkTblALL.intNKJH(w6).intJnum = w3 + 1
                                    Else
                                        Exit For
                                    End If
                                Next
                            ElseIf wkTblALL.intNKJH(w3 + 1).intHOPT = 33 Then
                                wkTblALL.intNKJH(w3 + 1).intHOPT = 30
                                wkTblALL.intNKJH(w3 + 1).intJnum = w3 + 1
                            End If
                        End If
                    End If
                    If w3 > 1 Then
                        If w3 = cSS Then
                            If wkTblALL.intNKJH(w3 - 1).intHOPT = 31 Then
                                wkTblALL.intNKJH(w3 - 1).intHOPT = 30
                            ElseIf wkTblALL.intNKJH(w3 - 1).intHOPT = 32 Then
                                wkTblALL.intNKJH(w3 - 1).intHOPT = 33
                            End If
                        End If
                    End If
                Case 43
                    wkTblALL.intNKJH(w3).intHOPT = 30
                    wkTblALL.intNKJH(w3).intJnum = w3
                    If w3 > 1 Then
                        If w3 = cSS Then
                            If wkTblALL.intNKJH(w3 - 1).intHOPT = 31 Then
                                wkTblALL.intNKJH(w3 - 1).intHOPT = 30
                            ElseIf wkTblALL.intNKJH(w3 - 1).intHOPT = 32 Then
                                wkTblALL.intNKJH(w3 - 1).intHOPT = 33
                            End If
                        End If
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Takes placed periods cSS to cEE of elective SNo out of the grid. Each placed period's
    ''' iOPT cell goes back to gintKihon, and sJOutTujyo2 is passed the day and hour stored at
    ''' the block's first period (intJnum). Codes 40-43 become 30-33, day and hour are zeroed,
    ''' and sJSSETALL(False) runs once at the end.
    ''' </summary>
    Sub sJOutSen(SNo%, cSS%, cEE%, Iflg%)

        Dim wK1%
        Dim w3%
        Dim w4%

        wK1 = 1
        w4 = 1
        For w3 = cSS To cEE
            If Sentaku(SNo).intNKJH(w3).intHOPT <> 30 Then
                wK1 = 0
            End If

            If Sentaku(SNo).intNKJH(w3).intHOPT <> 40 Then
                w4 = 0
            End If

            If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                ' Every placed period in the range has its iOPT cell restored before any
                ' sJOutTujyo2 call is made.
                Sentaku(SNo).iOPT(Sentaku(SNo).intDnum(w3), Sentaku(SNo).intHnum(w3)) = gintKihon.iNM(Sentaku(SNo).intDnum(w3), Sentaku(SNo).intHnum(w3))
            End If
        Next w3

        ' Second pass: each placed period calls sJOutTujyo2 with its block start as jnum. Codes
        ' are then lowered and coordinates cleared one period at a time.
        For w3 = cSS To cEE
            Select Case Sentaku(SNo).intNKJH(w3).intHOPT
                Case 30
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        ' Codes 30 and 40 pass length 1, and every other shape passes 0.
                        sJOutTujyo2(SNo, Sentaku(SNo).intNKJH(w3).intJnum, 1, Sentaku(SNo).intDnum(Sentaku(SNo).intNKJH(w3).intJnum), Sentaku(SNo).intHnum(Sentaku(SNo).intNKJH(w3).intJnum))
                    End If
                Case 31
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sJOutTujyo2(SNo, Sentaku(SNo).intNKJH(w3).intJnum, 0, Sentaku(SNo).intDnum(Sentaku(SNo).intNKJH(w3).intJnum), Sentaku(SNo).intHnum(Sentaku(SNo).intNKJH(w3).intJnum))
                    End If
                Case 32
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sJOutTujyo2(SNo, Sentaku(SNo).intNKJH(w3).intJnum, 0, Sentaku(SNo).intDnum(Sentaku(SNo).intNKJH(w3).intJnum), Sentaku(SNo).intHnum(Sentaku(SNo).intNKJH(w3).intJnum))
                    End If
                Case 33
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sJOutTujyo2(SNo, Sentaku(SNo).intNKJH(w3).intJnum, 0, Sentaku(SNo).intDnum(Sentaku(SNo).intNKJH(w3).intJnum), Sentaku(SNo).intHnum(Sentaku(SNo).intNKJH(w3).intJnum))
                    End If
                Case 40
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sJOutTujyo2(SNo, Sentaku(SNo).intNKJH(w3).intJnum, 1, Sentaku(SNo).intDnum(Sentaku(SNo).intNKJH(w3).intJnum), Sentaku(SNo).intHnum(Sentaku(SNo).intNKJH(w3).intJnum))
                    End If
                    ' Placed codes 40-43 are lowered to 30-33 after the call, keeping their
                    ' shape. Codes 30-33 are left as they are.
                    Sentaku(SNo).intNKJH(w3).intHOPT = 30
                Case 41
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sJOutTujyo2(SNo, Sentaku(SNo).intNKJH(w3).intJnum, 0, Sentaku(SNo).intDnum(Sentaku(SNo).intNKJH(w3).intJnum), Sentaku(SNo).intHnum(Sentaku(SNo).intNKJH(w3).intJnum))
                    End If
                    Sentaku(SNo).intNKJH(w3).intHOPT = 31
                Case 42
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sJOutTujyo2(SNo, Sentaku(SNo).intNKJH(w3).intJnum, 0, Sentaku(SNo).intDnum(Sentaku(SNo).intNKJH(w3).intJnum), Sentaku(SNo).intHnum(Sentaku(SNo).intNKJH(w3).intJnum))
                    End If
                    Sentaku(SNo).intNKJH(w3).intHOPT = 32
                Case 43
                    If Sentaku(SNo).intDnum(w3) > 0 And Sentaku(SNo).intHnum(w3) > 0 Then
                        Iflg = Iflg - (Iflg < 2)
                        sJOutTujyo2(SNo, Sentaku(SNo).intNKJH(w3).intJnum, 0, Sentaku(SNo).intDnum(Sentaku(SNo).intNKJH(w3).intJnum), Sentaku(SNo).intHnum(Sentaku(SNo).intNKJH(w3).intJnum))
                    End If
                    Sentaku(SNo).intNKJH(w3).intHOPT = 33
            End Select
            ' Every period in the range has its day and hour zeroed, whether or not it was placed.
            Sentaku(SNo).intDnum(w3) = 0
            Sentaku(SNo).intHnum(w3) = 0
        Next w3
        ' sJSSETALL(False) runs once for the whole range, not once per period.
        sJSSETALL(False)

    End Sub

    ''' <summary>
    ''' For one cell (iD, iH), finds every regular (10-13) or elective (30-33) entry in the slot
    ''' lists of class CC, room RR and teacher TT, and unsets its whole block. Each period
    ''' sharing the entry's intJnum gets its iOPT cell back from gintKihon and its day and hour
    ''' zeroed. The slot lists are read here but not changed, and entries coded 20-23 or 40-43
    ''' are passed over.
    ''' </summary>
    Sub sjamaOUT(CC%, RR%, LL%, TT%, iD%, iH%)
        Dim wFLG As Integer
        Dim ww1 As Integer
        Dim ww2 As Integer
        Dim w3 As Integer
        ' WBikoO holds regular lesson numbers and WBikoO2 elective numbers already passed to
        ' sItteJ or sItteS. Each lesson is therefore passed once per call, even when it
        ' appears in the class, room and teacher lists.
        Dim WBikoO As New HashSet(Of Integer)

        Dim WBikoO2 As New HashSet(Of Integer)

        ' The owner calls run once per call, before any list is read, for whichever indices are
        ' positive.
        If (CC > 0) Then
            sItteC(CC)
        End If
        If (RR > 0) Then
            sItteR(RR)
        End If
        If (LL > 0) Then
            sItteL(LL)
        End If
        If (TT > 0) Then
            sItteT(TT)
        End If

        ' The three scans share the WBikoO sets, so a block found in both the class and the
        ' teacher list reaches sItteJ or sItteS only once, though its periods are reset again on
        ' each find.
        If CC > 0 Then
            ' Classes and rooms with intSpecialP = 1 are not scanned. The teacher list is
            ' always scanned, and LL only triggers sItteL.
            If (Class_Renamed(CC).intSpecialP <> 1) Then
                With InClass2020(CC).DDHH(iD)(iH)
                    If (.IntNumZero > 0) Then
                        For ww1 = 1 To .IntNumZero
                            With .IntNKJH_AR(ww1)
                                Select Case .intHOPT
                                    ' Only codes 10-13 and 30-33 act; every other code, 20-23 and
                                    ' 40-43 included, is passed over.
                                    Case 10, 11, 12, 13
                                        ww2 = .intNum
                                        If (WBikoO.Contains(ww2) = False) Then
                                            sItteJ(ww2)
                                            WBikoO.Add(ww2)
                                        End If

                                        w3 = .intJnum
                                        ' Every period of the lesson sharing the entry's intJnum
                                        ' is reset, which covers the whole block wherever its
                                        ' other periods sit.
                                        If (JUGYO(ww2).numMAX > 0) Then
                                            For wFLG = 1 To JUGYO(ww2).numMAX
                                                If JUGYO(ww2).intNKJH(wFLG).intJnum = w3 Then
                                                    ' The lesson's iOPT cell is restored from gintKihon
                                                    ' at the period's stored day and hour before those
                                                    ' coordinates are zeroed.
                                                    JUGYO(ww2).iOPT(JUGYO(ww2).intDnum(wFLG), JUGYO(ww2).intHnum(wFLG)) = gintKihon.iNM(JUGYO(ww2).intDnum(wFLG), JUGYO(ww2).intHnum(wFLG))
                                                    JUGYO(ww2).intDnum(wFLG) = 0
                                                    JUGYO(ww2).intHnum(wFLG) = 0
                                                End If
                                            Next wFLG
                                        End If
                                    Case 30, 31, 32, 33
                                        ww2 = .intNum
                                        If (WBikoO2.Contains(ww2) = False) Then
                                            sItteS(ww2)
                                            WBikoO2.Add(ww2)
                                        End If

                                        w3 = .intJnum
                                        If (Sentaku(ww2).numMAX > 0) Then
                                            For wFLG = 1 To Sentaku(ww2).numMAX
                                                If Sentaku(ww2).intNKJH(wFLG).intJnum = w3 Then
                                                    Sentaku(ww2).iOPT(Sentaku(ww2).intDnum(wFLG), Sentaku(ww2).intHnum(wFLG)) = gintKihon.iNM(Sentaku(ww2).intDnum(wFLG), Sentaku(ww2).intHnum(wFLG))
                                                    Sentaku(ww2).intDnum(wFLG) = 0
                                                    Sentaku(ww2).intHnum(wFLG) = 0
                                                End If
                                            Next wFLG
                                        End If
                                End Select
                            End With
                        Next ww1
                    End If
                End With
            End If
        End If

        If RR > 0 Then
            If (Room(RR).intSpecialP <> 1) Then
                ' Rooms are scanned under the same rules as classes.
                With InRoom2020(RR).DDHH(iD)(iH)
                    If (.IntNumZero > 0) Then
                        For ww1 = 1 To .IntNumZero
                            With .IntNKJH_AR(ww1)
                                Select Case .intHOPT
                                    Case 10, 11, 12, 13
                                        ww2 = .intNum
                                        If (WBikoO.Contains(ww2) = False) Then
                                            sItteJ(ww2)
                                            WBikoO.Add(ww2)
                                        End If

                                        w3 = .intJnum
                                        If (JUGYO(ww2).numMAX > 0) Then
                                            For wFLG = 1 To JUGYO(ww2).numMAX
                                                If (JUGYO(ww2).intNKJH(wFLG).intJnum = w3) Then
                                                    JUGYO(ww2).iOPT(JUGYO(ww2).intDnum(wFLG), JUGYO(ww2).intHnum(wFLG)) = gintKihon.iNM(JUGYO(ww2).intDnum(wFLG), JUGYO(ww2).intHnum(wFLG))
                                                    JUGYO(ww2).intDnum(wFLG) = 0
                                                    JUGYO(ww2).intHnum(wFLG) = 0
                                                End If
                                            Next wFLG
                                        End If
                                    Case 30, 31, 32, 33
                                        ww2 = .intNum
                                        If (WBikoO2.Contains(ww2) = False) Then
                                            sItteS(ww2)
                                            WBikoO2.Add(ww2)
                                        End If

                                        w3 = .intJnum
                                        If (Sentaku(ww2).numMAX > 0) Then
                                            For wFLG = 1 To Sentaku(ww2).numMAX
                                                If (Sentaku(ww2).intNKJH(wFLG).intJnum = w3) Then
                                                    Sentaku(ww2).iOPT(Sentaku(ww2).intDnum(wFLG), Sentaku(ww2).intHnum(wFLG)) = gintKihon.iNM(Sentaku(ww2).intDnum(wFLG), Sentaku(ww2).intHnum(wFLG))
                                                    Sentaku(ww2).intDnum(wFLG) = 0
                                                    Sentaku(ww2).intHnum(wFLG) = 0
                                                End If
                                            Next wFLG
                                        End If
                                End Select
                            End With
                        Next ww1
                    End If
                End With
            End If
        End If

        If (TT > 0) Then
            ' The teacher list has no intSpecialP test and is scanned whenever TT is positive.
            With InTeach2020(TT).DDHH(iD)(iH)
                If (.IntNumZero > 0) Then
                    For ww1 = 1 To .IntNumZero
                        With .IntNKJH_AR(ww1)
                            Select Case .intHOPT
                                Case 10, 11, 12, 13
                                    ww2 = .intNum
                                    If (WBikoO.Contains(ww2) = False) Then
                                        sItteJ(ww2)
                                        WBikoO.Add(ww2)
                                    End If

                                    w3 = .intJnum
                                    If (JUGYO(ww2).numMAX > 0) Then
                                        For wFLG = 1 To JUGYO(ww2).numMAX
                                            If (JUGYO(ww2).intNKJH(wFLG).intJnum = w3) Then
                                                JUGYO(ww2).iOPT(JUGYO(ww2).intDnum(wFLG), JUGYO(ww2).intHnum(wFLG)) = gintKihon.iNM(JUGYO(ww2).intDnum(wFLG), JUGYO(ww2).intHnum(wFLG))
                                                JUGYO(ww2).intDnum(wFLG) = 0
                                                JUGYO(ww2).intHnum(wFLG) = 0
                                            End If
                                        Next wFLG
                                    End If
                                Case 30, 31, 32, 33
                                    ww2 = .intNum
                                    If (WBikoO2.Contains(ww2) = False) Then
                                        sItteS(ww2)
                                        WBikoO2.Add(ww2)
                                    End If

                                    w3 = .intJnum
                                    If (Sentaku(ww2).numMAX > 0) Then
                                        For wFLG = 1 To Sentaku(ww2).numMAX
                                            If (Sentaku(ww2).intNKJH(wFLG).intJnum = w3) Then
                                                Sentaku(ww2).iOPT(Sentaku(ww2).intDnum(wFLG), Sentaku(ww2).intHnum(wFLG)) = gintKihon.iNM(Sentaku(ww2).intDnum(wFLG), Sentaku(ww2).intHnum(wFLG))
                                                Sentaku(ww2).intDnum(wFLG) = 0
                                                Sentaku(ww2).intHnum(wFLG) = 0
                                            End If
                                        Next wFLG
                                    End If
                            End Select
                        End With
                    Next ww1
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Takes every period of regular lesson JJ off the grid. Each period's day and hour are
    ''' zeroed, and codes of 20 and above drop by 10, so 21 becomes 11. Its entries are removed
    ''' from the class, room, subject and teacher lists of each cell, and nothing happens when
    ''' numMAX is 0.
    ''' </summary>
    Sub sOutJ(JJ%)
        Dim w1%
        Dim w2%
        Dim w3%
        Dim w4%
        Dim w5%
        Dim w6%
        Dim w7%
        Dim w8%
        Dim w9%
        Dim w10%
        ' w11(0) is the survivor count and w11(1) to w11(10) their positions, so entries 11 to 20
        ' are never written.
        Dim w11(20) As Integer

        w9 = 0
        ' A lesson with no periods is left untouched, owner calls included.
        If (JUGYO(JJ).numMAX > 0) Then
            w6 = JUGYO(JJ).CRLT(0).intC
            w7 = JUGYO(JJ).CRLT(0).intR
            w8 = JUGYO(JJ).CRLT(0).intL
            w10 = JUGYO(JJ).CRLT(0).intT
            ' Slot entries are matched on JUGYO(JJ).intNum, not on the index JJ.
            w1 = JUGYO(JJ).intNum
            ' Display registration and the four owner calls run once, before any period is lifted.
            sUpDispReg(JUGYO(JJ).CRLT(0))
            If (w6 > 0) Then
                sItteC(w6)
            End If
            If (w7 > 0) Then
                sItteR(w7)
            End If
            If (w8 > 0) Then
                sItteL(w8)
            End If
            If (w10 > 0) Then
                sItteT(w10)
            End If
            ' Each period is lifted in turn. A period already off the grid still has its code
            ' lowered, but no list is touched.
            For w4 = 1 To JUGYO(JJ).numMAX
                ' The day and hour are read before being zeroed, because they locate the cell
                ' whose lists are cleaned below.
                w3 = JUGYO(JJ).intDnum(w4)
                w2 = JUGYO(JJ).intHnum(w4)

                JUGYO(JJ).intDnum(w4) = 0
                JUGYO(JJ).intHnum(w4) = 0
                If (JUGYO(JJ).intNKJH(w4).intHOPT > 20 - 1) Then
                    JUGYO(JJ).intNKJH(w4).intHOPT = JUGYO(JJ).intNKJH(w4).intHOPT - 10
                End If
                ' Lists are cleaned only when both the stored day and hour were positive.
                If (0 < w3) And (0 < w2) Then
                    If (0 < w6) Then
                        ' Only w11(0) to w11(10) are reset, which covers every slot the
                        ' compaction writes.
                        For w9 = 0 To 10
                            w11(w9) = 0
                        Next
                        ' Only entries 1 to IntNumZero are examined, and an empty list skips both
                        ' the scan and KeepFirst.
                        If (InClass2020(w6).DDHH(w3)(w2).IntNumZero > 0) Then
                            For w5 = 1 To InClass2020(w6).DDHH(w3)(w2).IntNumZero
                                If (InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = w1) Then
                                    ' Only entries coded below 29 are blanked. A blanked entry
                                    ' gets intNum 0 and the owner's own iOPT.iNM code for that
                                    ' cell.
                                    If (InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT < 20 + 9) Then
                                        InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = 0
                                        InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = Class_Renamed(w6).iOPT.iNM(w3, w2)
                                    End If
                                End If
                                ' An entry survives when its intNum is still positive after the
                                ' blanking above. An entry with the same number but coded 29 or
                                ' above is kept.
                                If (0 < InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intNum) Then
                                    ' The Boolean step adds 1 only while w11(0) is below 10.
                                    ' w11(0) counts the surviving entries up to 10, and w11(1)
                                    ' to w11(10) hold their positions. From the eleventh
                                    ' survivor on, each new position is written into w11(10).
                                    w11(0) = w11(0) - (w11(0) < 10)
                                    w11(w11(0)) = w5
                                End If
                            Next
                            ' Example: entries A, JJ and C leave survivors at positions 1 and 3,
                            ' so w11 holds 2, 1, 3, and the list is rewritten as A, C before
                            ' KeepFirst receives the count 2.
                            If (0 < w11(0)) Then
                                For w5 = 1 To w11(0)
                                    ' Surviving entries are copied to the front of the list in
                                    ' their original order.
                                    InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intNum
                                    InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intKnum = InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intKnum
                                    InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intJnum = InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intJnum
                                    InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intHOPT
                                Next
                            End If
                            ' KeepFirst receives the survivor count and a fill code. The class
                            ' list passes the class's own iOPT code, while the room, subject and
                            ' teacher lists pass 0.
                            InClass2020(w6).DDHH(w3)(w2).KeepFirst(w11(0), Class_Renamed(w6).iOPT.iNM(w3, w2))
                        End If
                    End If
                    ' Room list: same blank, collect and compact steps, with Room's iOPT code
                    ' written into blanked entries.
                    If (0 < w7) Then
                        For w9 = 0 To 10
                            w11(w9) = 0
                        Next
                        If (InRoom2020(w7).DDHH(w3)(w2).IntNumZero > 0) Then
                            For w5 = 1 To InRoom2020(w7).DDHH(w3)(w2).IntNumZero
                                If (InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = w1) Then
                                    If (InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT < 20 + 9) Then
                                        InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = 0
                                        InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = Room(w7).iOPT.iNM(w3, w2)
                                    End If
                                End If
                                If (0 < InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intNum) Then
                                    w11(0) = w11(0) - (w11(0) < 10)
                                    w11(w11(0)) = w5
                                End If
                            Next
                            If (0 < w11(0)) Then
                                For w5 = 1 To w11(0)
                                    InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intNum
                                    InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intKnum = InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intKnum
                                    InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intJnum = InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intJnum
                                    InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intHOPT
                                Next
                            End If
                            InRoom2020(w7).DDHH(w3)(w2).KeepFirst(w11(0), 0)
                        End If
                    End If
                    If (0 < w8) Then
                        For w9 = 0 To 10
                            w11(w9) = 0
                        Next
                        If (InLesson2020(w8).DDHH(w3)(w2).IntNumZero > 0) Then
                            For w5 = 1 To InLesson2020(w8).DDHH(w3)(w2).IntNumZero
                                If (InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = w1) Then
                                    If (InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT < 20 + 9) Then
                                        InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = 0
                                        InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = Lesson(w8).iOPT.iNM(w3, w2)
                                    End If
                                End If
                                If (0 < InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intNum) Then
                                    w11(0) = w11(0) - (w11(0) < 10)
                                    w11(w11(0)) = w5
                                End If
                            Next
                            If (0 < w11(0)) Then
                                For w5 = 1 To w11(0)
                                    InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intNum
                                    InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intKnum = InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intKnum
                                    InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intJnum = InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intJnum
                                    InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intHOPT
                                Next
                            End If
                            InLesson2020(w8).DDHH(w3)(w2).KeepFirst(w11(0), 0)
                        End If
                    End If
                    If (0 < w10) Then
                        For w9 = 0 To 10
                            w11(w9) = 0
                        Next
                        If (InTeach2020(w10).DDHH(w3)(w2).IntNumZero > 0) Then
                            For w5 = 1 To InTeach2020(w10).DDHH(w3)(w2).IntNumZero
                                If (InTeach2020(w10).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = w1) Then
                                    If (InTeach2020(w10).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT < 20 + 9) Then
                                        InTeach2020(w10).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = 0
                                        InTeach2020(w10).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = Teach(w10).iOPT.iNM(w3, w2)
                                    End If
                                End If
                                If (0 < InTeach2020(w10).DDHH(w3)(w2).IntNKJH_AR(w5).intNum) Then
                                    w11(0) = w11(0) - (w11(0) < 10)
                                    w11(w11(0)) = w5
                                End If
                            Next
                            If (0 < w11(0)) Then
                                For w5 = 1 To w11(0)
                                    InTeach2020(w10).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = InTeach2020(w10).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intNum
                                    InTeach2020(w10).DDHH(w3)(w2).IntNKJH_AR(w5).intKnum = InTeach2020(w10).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intKnum
                                    InTeach2020(w10).DDHH(w3)(w2).IntNKJH_AR(w5).intJnum = InTeach2020(w10).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intJnum
                                    InTeach2020(w10).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = InTeach2020(w10).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intHOPT
                                Next
                            End If
                            InTeach2020(w10).DDHH(w3)(w2).KeepFirst(w11(0), 0)
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Elective counterpart of sOutJ. A J1 of 0 handles every row of elective SS, and any other
    ''' J1 handles only that row. Codes above 39 drop by 10, so 40-43 become 30-33.
    ''' </summary>
    Sub sOutS(SS%, J1%)
        Dim w1%
        Dim w2%
        Dim w3%
        Dim w4%
        Dim w5%
        Dim w6%
        Dim w7%
        Dim w8%
        Dim w9%
        Dim WJFrom As Integer
        Dim WJTo As Integer
        Dim w10%
        Dim w11(20) As Integer

        ' J1 0 walks every row from 1 to intCRLTMAX, while a nonzero J1 walks only that row.
        If (J1 = 0) Then
            WJFrom = 1
            WJTo = Sentaku(SS).intCRLTMAX
        Else
            WJFrom = J1
            WJTo = J1

        End If
        w9 = 0
        ' Nothing is done for an elective with no periods.
        If (Sentaku(SS).numMAX > 0) Then
            For w10 = WJFrom To WJTo
                w6 = Sentaku(SS).CRLT(w10).intC
                w7 = Sentaku(SS).CRLT(w10).intR
                w8 = Sentaku(SS).CRLT(w10).intL
                w9 = Sentaku(SS).CRLT(w10).intT
                ' Slot entries are matched on Sentaku(SS).intNum, not on the index SS.
                w1 = Sentaku(SS).intNum
                ' Each walked row gets its own display registration and owner calls.
                sUpDispReg(Sentaku(SS).CRLT(w10))
                If (w6 > 0) Then
                    sItteC(w6)
                End If
                If (w7 > 0) Then
                    sItteR(w7)
                End If
                If (w8 > 0) Then
                    sItteL(w8)
                End If
                If (w9 > 0) Then
                    sItteT(w9)
                End If
                ' For each walked row every period's stored cell is cleaned for that row's owners.
                ' Even with a nonzero J1, the codes and coordinates of all periods change, not
                ' just that row's.
                For w4 = 1 To Sentaku(SS).numMAX
                    w3 = Sentaku(SS).intDnum(w4)
                    w2 = Sentaku(SS).intHnum(w4)
                    ' This runs inside the row loop, but after the first row no code is above
                    ' 39, so each period is lowered only once.
                    If Sentaku(SS).intNKJH(w4).intHOPT > 39 Then
                        Sentaku(SS).intNKJH(w4).intHOPT = Sentaku(SS).intNKJH(w4).intHOPT - 10
                    End If

                    If (0 < w3) And (0 < w2) Then
                        If (0 < w6) Then
                            ' Array.Clear resets all 21 entries before each list, so no positions
                            ' leak from one list into the next.
                            Array.Clear(w11, 0, w11.Length)
                            If (InClass2020(w6).DDHH(w3)(w2).IntNumZero > 0) Then
                                For w5 = 1 To InClass2020(w6).DDHH(w3)(w2).IntNumZero
                                    If (InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = w1) Then
                                        ' Only elective codes above 29 are blanked, so a
                                        ' regular lesson with the same number stays.
                                        If (InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT > 20 + 9) Then
                                            InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = 0
                                            InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = Class_Renamed(w6).iOPT.iNM(w3, w2)
                                        End If
                                    End If

                                    If (0 < InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intNum) Then
                                        w11(0) = w11(0) - (w11(0) < 10)
                                        w11(w11(0)) = w5
                                    End If
                                Next
                                If (0 < w11(0)) Then
                                    For w5 = 1 To w11(0)
                                        InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intNum
                                        InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intKnum = InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intKnum
                                        InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intJnum = InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intJnum
                                        InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = InClass2020(w6).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intHOPT
                                    Next
                                End If
                                ' As in sOutJ, only the class list passes its own iOPT code to
                                ' KeepFirst.
                                InClass2020(w6).DDHH(w3)(w2).KeepFirst(w11(0), Class_Renamed(w6).iOPT.iNM(w3, w2))
                            End If
                        End If
                        If (0 < w7) Then
                            Array.Clear(w11, 0, w11.Length)
                            If (InRoom2020(w7).DDHH(w3)(w2).IntNumZero > 0) Then
                                For w5 = 1 To InRoom2020(w7).DDHH(w3)(w2).IntNumZero
                                    If (InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = w1) Then
                                        If (InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT > 20 + 9) Then
                                            InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = 0
                                            InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = Room(w7).iOPT.iNM(w3, w2)
                                        End If
                                    End If
                                    If (0 < InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intNum) Then
                                        w11(0) = w11(0) - (w11(0) < 10)
                                        w11(w11(0)) = w5
                                    End If
                                Next
                                If (0 < w11(0)) Then
                                    For w5 = 1 To w11(0)
                                        InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intNum
                                        InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intKnum = InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intKnum
                                        InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intJnum = InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intJnum
                                        InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = InRoom2020(w7).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intHOPT
                                    Next
                                End If
                                InRoom2020(w7).DDHH(w3)(w2).KeepFirst(w11(0), 0)
                            End If
                        End If
                        If (0 < w8) Then
                            Array.Clear(w11, 0, w11.Length)
                            If (InLesson2020(w8).DDHH(w3)(w2).IntNumZero > 0) Then
                                For w5 = 1 To InLesson2020(w8).DDHH(w3)(w2).IntNumZero
                                    If (InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = w1) Then
                                        If (InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT > 20 + 9) Then
                                            InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = 0
                                            InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = Lesson(w8).iOPT.iNM(w3, w2)
                                        End If
                                    End If
                                    If (0 < InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intNum) Then
                                        w11(0) = w11(0) - (w11(0) < 10)
                                        w11(w11(0)) = w5
                                    End If
                                Next
                                If (0 < w11(0)) Then
                                    For w5 = 1 To w11(0)
                                        InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intNum
                                        InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intKnum = InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intKnum
                                        InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intJnum = InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intJnum
                                        InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = InLesson2020(w8).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intHOPT
                                    Next
                                End If
                                InLesson2020(w8).DDHH(w3)(w2).KeepFirst(w11(0), 0)
                            End If
                        End If
                        If (0 < w9) Then
                            Array.Clear(w11, 0, w11.Length)
                            If (InTeach2020(w9).DDHH(w3)(w2).IntNumZero > 0) Then
                                For w5 = 1 To InTeach2020(w9).DDHH(w3)(w2).IntNumZero
                                    If (InTeach2020(w9).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = w1) Then
                                        If (InTeach2020(w9).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT > 20 + 9) Then
                                            InTeach2020(w9).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = 0
                                            InTeach2020(w9).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = Teach(w9).iOPT.iNM(w3, w2)
                                        End If
                                    End If
                                    If (0 < InTeach2020(w9).DDHH(w3)(w2).IntNKJH_AR(w5).intNum) Then
                                        w11(0) = w11(0) - (w11(0) < 10)
                                        w11(w11(0)) = w5
                                    End If
                                Next
                                If (0 < w11(0)) Then
                                    For w5 = 1 To w11(0)
                                        InTeach2020(w9).DDHH(w3)(w2).IntNKJH_AR(w5).intNum = InTeach2020(w9).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intNum
                                        InTeach2020(w9).DDHH(w3)(w2).IntNKJH_AR(w5).intKnum = InTeach2020(w9).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intKnum
                                        InTeach2020(w9).DDHH(w3)(w2).IntNKJH_AR(w5).intJnum = InTeach2020(w9).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intJnum
                                        InTeach2020(w9).DDHH(w3)(w2).IntNKJH_AR(w5).intHOPT = InTeach2020(w9).DDHH(w3)(w2).IntNKJH_AR(w11(w5)).intHOPT
                                    Next
                                End If
                                InTeach2020(w9).DDHH(w3)(w2).KeepFirst(w11(0), 0)
                            End If
                        End If
                    End If
                Next w4
            Next w10
            ' Day and hour are zeroed only after all rows are done, because every row reads
            ' the same intDnum and intHnum to find its cells.
            For w4 = 1 To Sentaku(SS).numMAX
                w3 = Sentaku(SS).intDnum(w4)
                w2 = Sentaku(SS).intHnum(w4)

                Sentaku(SS).intDnum(w4) = 0
                Sentaku(SS).intHnum(w4) = 0
            Next w4
        End If
    End Sub

    ''' <summary>
    ''' iLock holds two flags, one in the ones digit and one in the tens digit. Each digit of
    ''' Lockflg sets the matching flag when it is 0 or 1; any other digit, such as 9, leaves
    ''' that flag alone. An empty strSW covers classes, rooms, subjects and teachers, while "C",
    ''' "R", "L" or "T" limits it to one kind. Example: Lockflg 91 sets every ones flag to 1 and
    ''' keeps the tens flags, so an iLock of 10 becomes 11.
    ''' </summary>
    Sub sAllFlgSET(Lockflg As Integer, ByRef strSW As String)
        '先生、クラス、教室、コード
        '科目　すべてのフラグをセット
        Dim w1001 As Integer
        Dim w001001 As Integer
        Dim w001003 As Integer

        ' The ones digit of Lockflg becomes w1001, either 0 or 1, or 9 meaning the ones flags are
        ' left alone.
        w001001 = Lockflg Mod 10
        If w001001 = 0 Or w001001 = 1 Then
            w1001 = w001001
        Else
            w1001 = 9
        End If
        ' Int truncates, so a Lockflg of 19 gives a tens digit of 1 and 91 gives 9.
        w001001 = Int(Lockflg / 10)
        If w001001 = 0 Or w001001 = 1 Then
            ' The tens digit becomes w001003, either 0 or 10, or 9 meaning the tens flags are left
            ' alone. Example: Lockflg 10 gives w1001 0 and w001003 10.
            w001003 = w001001 * 10
        Else
            w001003 = 9
        End If
        ' gintUpdateFlg is raised before any check, even when Lockflg leaves every flag
        ' unchanged.
        gintUpdateFlg = 1

        ' strSW is only compared, never changed. Any value other than empty, C, R, L or T changes
        ' no flags but still raises gintUpdateFlg.
        If (strSW = "") Or (strSW = "C") Then
            If (0 < gintClass) Then
                For w001001 = 1 To gintClass
                    If w1001 <> 9 Then
                        ' Int(iLock / 10) * 10 keeps everything above the ones digit and replaces
                        ' the ones digit. Example: iLock 10 with w1001 1 gives 11.
                        Class_Renamed(w001001).iLock = Int(Class_Renamed(w001001).iLock / 10) * 10 + w1001
                    End If
                    If w001003 <> 9 Then
                        ' The value is rebuilt from w001003 and the ones digit. Example:
                        ' Lockflg 10 on iLock 1 first sets the ones digit to 0 and then adds
                        ' the tens flag, giving 10.
                        Class_Renamed(w001001).iLock = w001003 + (Class_Renamed(w001001).iLock Mod 10)
                    End If
                Next
            End If
        End If

        ' Rooms, subjects and teachers repeat the class steps with their own counts.
        If (strSW = "") Or (strSW = "R") Then
            If (0 < gintRoom) Then
                For w001001 = 1 To gintRoom
                    If w1001 <> 9 Then
                        Room(w001001).iLock = Int(Room(w001001).iLock / 10) * 10 + w1001
                    End If
                    If w001003 <> 9 Then
                        Room(w001001).iLock = w001003 + (Room(w001001).iLock Mod 10)
                    End If
                Next
            End If
        End If

        If (strSW = "") Or (strSW = "L") Then
            If (0 < gintLesson) Then
                For w001001 = 1 To gintLesson
                    If w1001 <> 9 Then
                        Lesson(w001001).iLock = Int(Lesson(w001001).iLock / 10) * 10 + w1001
                    End If
                    If w001003 <> 9 Then
                        Lesson(w001001).iLock = w001003 + (Lesson(w001001).iLock Mod 10)
                    End If
                Next
            End If
        End If

        If (strSW = "") Or (strSW = "T") Then
            If (0 < gintTeach) Then
                For w001001 = 1 To gintTeach
                    If w1001 <> 9 Then
                        Teach(w001001).iLock = Int(Teach(w001001).iLock / 10) * 10 + w1001
                    End If
                    If w001003 <> 9 Then
                        Teach(w001001).iLock = w001003 + (Teach(w001001).iLock Mod 10)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the tens flag on every class, room, subject and teacher. Lockflg must be 0 or 10;
    ''' anything else changes nothing. A ones digit of 1 is kept, and any other ones digit
    ''' becomes 0. Example: iLock 11 with Lockflg 0 gives 1.
    ''' </summary>
    Sub sAllFlgSET2(Lockflg As Integer)
        '先生、クラス、教室、コード
        '科目　すべてのフラグをセット
        Dim w001001 As Integer

        ' gintUpdateFlg is raised even when Lockflg fails the guard below and nothing changes.
        gintUpdateFlg = 1

        If Lockflg = 0 Or Lockflg = 10 Then
            If (0 < gintClass) Then
                For w001001 = 1 To gintClass
                    ' Example: Lockflg 10 on iLock 1 gives 11, and on iLock 0 gives 10.
                    If Class_Renamed(w001001).iLock Mod 10 <> 1 Then
                        Class_Renamed(w001001).iLock = Lockflg
                    Else
                        Class_Renamed(w001001).iLock = Lockflg + 1
                    End If
                Next
            End If
            If (0 < gintRoom) Then
                For w001001 = 1 To gintRoom
                    If Room(w001001).iLock Mod 10 <> 1 Then
                        Room(w001001).iLock = Lockflg
                    Else
                        Room(w001001).iLock = Lockflg + 1
                    End If
                Next
            End If
            If (0 < gintLesson) Then
                For w001001 = 1 To gintLesson
                    If Lesson(w001001).iLock Mod 10 <> 1 Then
                        Lesson(w001001).iLock = Lockflg
                    Else
                        Lesson(w001001).iLock = Lockflg + 1
                    End If
                Next
            End If
            If (0 < gintTeach) Then
                For w001001 = 1 To gintTeach
                    If Teach(w001001).iLock Mod 10 <> 1 Then
                        Teach(w001001).iLock = Lockflg
                    Else
                        Teach(w001001).iLock = Lockflg + 1
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the ones flag on every class, room, subject and teacher. Lockflg must be 0 or 1.
    ''' Any iLock of 10 or more comes out as 10 plus Lockflg. Example: iLock 11 with Lockflg 0
    ''' gives 10, and iLock 1 with Lockflg 0 gives 0.
    ''' </summary>
    Sub sAllFlgSET3(Lockflg As Integer)
        '先生、クラス、教室、コード
        '科目　すべてのフラグをセット
        Dim w001001 As Integer

        ' As in sAllFlgSET2, gintUpdateFlg is raised before the guard, so even a rejected Lockflg
        ' sets it.
        gintUpdateFlg = 1

        If Lockflg = 0 Or Lockflg = 1 Then
            If (0 < gintClass) Then
                For w001001 = 1 To gintClass
                    ' An iLock below 10 means the tens flag is off. Example: Lockflg 1 on iLock 0
                    ' gives 1, and on iLock 10 gives 11.
                    If Class_Renamed(w001001).iLock < 10 Then
                        Class_Renamed(w001001).iLock = Lockflg
                    Else
                        Class_Renamed(w001001).iLock = Lockflg + 10
                    End If
                Next
            End If
            If (0 < gintRoom) Then
                For w001001 = 1 To gintRoom
                    If Room(w001001).iLock < 10 Then
                        Room(w001001).iLock = Lockflg
                    Else
                        Room(w001001).iLock = Lockflg + 10
                    End If
                Next
            End If
            If (0 < gintLesson) Then
                For w001001 = 1 To gintLesson
                    If Lesson(w001001).iLock < 10 Then
                        Lesson(w001001).iLock = Lockflg
                    Else
                        Lesson(w001001).iLock = Lockflg + 10
                    End If
                Next
            End If
            If (0 < gintTeach) Then
                For w001001 = 1 To gintTeach
                    If Teach(w001001).iLock < 10 Then
                        Teach(w001001).iLock = Lockflg
                    Else
                        Teach(w001001).iLock = Lockflg + 10
                    End If
                Next
            End If
        End If
    End Sub
End Module
