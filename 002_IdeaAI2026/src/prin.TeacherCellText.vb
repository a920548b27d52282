' Builds space-separated teacher-name text from a record's entry list (InNK.IntNKJH_AR), and
' provides two prefix helpers for such text. Entries with intHOPT above 29 are electives, resolved
' through Sentaku and its CRLT teacher rows; the others are lessons, resolved through
' JUGYO(n).CRLT(0) into the Teach table. fstrJSTH can wrap each name in an HTML font colour tag
' and picks the name field by gintprnRYAKU, while fstrJST delegates electives to fstrSenCSV and
' picks lesson names by gintCSVRYAKU. Both carry strNowTeach and intFLG from entry to entry to
' drop a teacher repeated back to back. fstrSepa finds the common lead of two strings up to a
' hyphen, and fstrHead strips such a lead from a string.
Imports IdeaAI2026.Define
Imports IdeaAI2026.Define2

Partial Module prin

    ''' <summary>
    ''' Walks entries 1 to InNK.IntNumZero in order, appending truncated teacher names, so the
    ''' result depends on entry order; cntT and cntFLG only matter for electives when gintHSenflg is
    ''' not 1.
    ''' </summary>
    Public Function fstrJSTH(ByRef InNK As tblINDH2020, ByRef cntT As Integer, ByRef cntFLG As Integer) As String

        '組み合わせ文字列生成（一時使用規定値以上選択科目）
        Dim strCrlTeach1 As String
        Dim strCrlTeach2 As String
        Dim strCrlTeach3 As String
        Dim strCrlRoom As String
        Dim strCrlTeachSEP As String
        Dim strCrlTeachALL As String
        Dim strCrlCls As String
        Dim strBlack As String
        Dim strTeachHOLD As String
        Dim strClsHOLD As String
        Dim strRoomHOLD As String
        Dim strCrlRoomSEP As String
        Dim k2, k3 As Integer
        Dim int限数, int学級数, intList数, intLetrs As Integer
        Dim intC, intR, intT As Integer
        Dim int第Ｘ限数, int集計数, intCrlFlg As Integer
        Dim strNowTeach As String
        Dim strCrlTeach As String
        Dim int第Ｘ限数1 As Integer
        Dim intHOPT, int時間数, intJnum, intKnum As Integer
        Dim intCNT As Integer
        Dim i As Integer
        Dim intFLG As Integer
        Dim strlastTEACH As String

        ' strNowTeach is the last name appended, int第Ｘ限数1 the last elective number handled, and
        ' intFLG is 0 at start, 1 after an elective appended a name, 2 after any lesson entry.
        fstrJSTH = ""
        strNowTeach = ""
        strCrlTeach = ""
        strlastTEACH = ""
        int第Ｘ限数1 = 0
        intFLG = 0
        int限数 = InNK.IntNumZero
        ' A count of zero or less skips the loop and returns an empty string.
        For i = 1 To int限数
            If i > 1 Then
                ' Trimming before adding the separator stops entries that appended nothing from
                ' piling up spaces; e.g. lessons A, A give " A" then "A " after the second, and
                ' the final result is never trimmed.
                fstrJSTH = Trim(fstrJSTH) & " "
            End If
            int第Ｘ限数 = InNK.IntNKJH_AR(i).intNum
            intHOPT = InNK.IntNKJH_AR(i).intHOPT
            intJnum = InNK.IntNKJH_AR(i).intJnum
            intKnum = InNK.IntNKJH_AR(i).intKnum
            ' Values above 29 take the elective path; 29 and below are treated as a single lesson.
            If intHOPT > 29 Then
                ' An elective number equal to the last one handled is skipped entirely, even if
                ' lesson entries came between, because int第Ｘ限数1 is only changed here.
                If int第Ｘ限数 <> int第Ｘ限数1 Then
                    int第Ｘ限数1 = int第Ｘ限数
                    ' With gintHSenflg = 1 every teacher row marked for this entry is listed,
                    ' ignoring cntT and cntFLG.
                    If gintHSenflg = 1 Then
                        ' gintprnRYAKU chooses strName, strName1 or strName2; any other value
                        ' appends nothing for the elective.
                        Select Case gintprnRYAKU
                            Case 0
                                For intCNT = 1 To Sentaku(int第Ｘ限数).intCRLTMAX
                                    ' jFlg holds one character per intKnum position; only rows
                                    ' marked "○" at this entry's position take part.
                                    If Mid(Sentaku(int第Ｘ限数).CRLT(intCNT).jFlg, intKnum, 1) = "○" Then
                                        ' A repeat of the last name is normally dropped, but right
                                        ' after a lesson (intFLG = 2) the first matching teacher
                                        ' is written even if it equals that lesson's teacher;
                                        ' intFLG then becomes 1, so later repeats are dropped
                                        ' again.
                                        If strNowTeach <> Trim(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName) Or intFLG = 2 Then
                                            ' With gintTColorFlg = 1 each name is wrapped in a
                                            ' font tag coloured from the teacher's lngColor via
                                            ' fstrRGBbColor.
                                            If gintTColorFlg = 1 Then
                                                fstrJSTH = fstrJSTH & " " & "<font color=" & fstrRGBbColor(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).lngColor) & ">"
                                                fstrJSTH = fstrJSTH & Trim(fstrMoji(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName, intLetters, 1)) & "</font>"
                                            Else
                                                fstrJSTH = fstrJSTH & " " & Trim(fstrMoji(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName, intLetters, 1))
                                            End If
                                            strNowTeach = Trim(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName)
                                            ' Marks that an elective emitted a name, so the next
                                            ' lesson entry always writes its teacher.
                                            intFLG = 1
                                        End If
                                    End If
                                Next
                            Case 1
                                For intCNT = 1 To Sentaku(int第Ｘ限数).intCRLTMAX
                                    If Mid(Sentaku(int第Ｘ限数).CRLT(intCNT).jFlg, intKnum, 1) = "○" Then
                                        If strNowTeach <> Trim(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName1) Or intFLG = 2 Then
                                            If gintTColorFlg = 1 Then
                                                fstrJSTH = fstrJSTH & " " & "<font color=" & fstrRGBbColor(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).lngColor) & ">"
                                                fstrJSTH = fstrJSTH & Trim(fstrMoji(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName1, intLetters, 1)) & "</font>"
                                            Else
                                                fstrJSTH = fstrJSTH & " " & Trim(fstrMoji(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName1, intLetters, 1))
                                            End If
                                            strNowTeach = Trim(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName1)
                                            intFLG = 1
                                        End If
                                    End If
                                Next
                            Case 2
                                For intCNT = 1 To Sentaku(int第Ｘ限数).intCRLTMAX
                                    If Mid(Sentaku(int第Ｘ限数).CRLT(intCNT).jFlg, intKnum, 1) = "○" Then
                                        If strNowTeach <> Trim(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName2) Or intFLG = 2 Then
                                            If gintTColorFlg = 1 Then
                                                fstrJSTH = fstrJSTH & " " & "<font color=" & fstrRGBbColor(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).lngColor) & ">"
                                                fstrJSTH = fstrJSTH & Trim(fstrMoji(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName2, intLetters, 1)) & "</font>"
                                            Else
                                                fstrJSTH = fstrJSTH & " " & Trim(fstrMoji(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName2, intLetters, 1))
                                            End If
                                            strNowTeach = Trim(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName2)
                                            intFLG = 1
                                        End If
                                    End If
                                Next
                        End Select
                    Else
                        ' In this branch a row is listed only when the field chosen by cntFLG
                        ' matches cntT, which narrows the elective to one class, room, teacher or
                        ' other key.
                        For intCNT = 1 To Sentaku(int第Ｘ限数).intCRLTMAX
                            ' A cntFLG outside 1 to 4 leaves -1 here, so a row can only match when
                            ' cntT is also -1.
                            intCrlFlg = -1
                            Select Case cntFLG
                                Case 1
                                    intCrlFlg = Sentaku(int第Ｘ限数).CRLT(intCNT).intC
                                Case 2
                                    intCrlFlg = Sentaku(int第Ｘ限数).CRLT(intCNT).intR
                                Case 3
                                    intCrlFlg = Sentaku(int第Ｘ限数).CRLT(intCNT).intL
                                Case 4
                                    intCrlFlg = Sentaku(int第Ｘ限数).CRLT(intCNT).intT
                            End Select
                            Select Case gintprnRYAKU
                                Case 0
                                    ' Unlike the gintHSenflg = 1 branch, there is no intFLG = 2
                                    ' exception here, so a teacher equal to the preceding lesson's
                                    ' teacher is not repeated.
                                    If intCrlFlg = cntT And Mid(Sentaku(int第Ｘ限数).CRLT(intCNT).jFlg, intKnum, 1) = "○" Then
                                        If strNowTeach <> Trim(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName) Then
                                            If gintTColorFlg = 1 Then
                                                fstrJSTH = fstrJSTH & " " & "<font color=" & fstrRGBbColor(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).lngColor) & ">"
                                                fstrJSTH = fstrJSTH & Trim(fstrMoji(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName, intLetters, 1)) & "</font>"
                                            Else
                                                fstrJSTH = fstrJSTH & " " & Trim(fstrMoji(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName, intLetters, 1))
                                            End If
                                            strNowTeach = Trim(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName)
                                            intFLG = 1
                                        End If
                                    End If
                                Case 1
                                    If intCrlFlg = cntT And Mid(Sentaku(int第Ｘ限数).CRLT(intCNT).jFlg, intKnum, 1) = "○" Then
                                        If strNowTeach <> Trim(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName1) Then
                                            If gintTColorFlg = 1 Then
                                                fstrJSTH = fstrJSTH & " " & "<font color=" & fstrRGBbColor(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).lngColor) & ">"
                                                fstrJSTH = fstrJSTH & Trim(fstrMoji(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName1, intLetters, 1)) & "</font>"
                                            Else
                                                fstrJSTH = fstrJSTH & " " & Trim(fstrMoji(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName1, intLetters, 1))
                                            End If
                                            strNowTeach = Trim(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName1)
                                            intFLG = 1
                                        End If
                                    End If
                                Case 2
                                    If intCrlFlg = cntT And Mid(Sentaku(int第Ｘ限数).CRLT(intCNT).jFlg, intKnum, 1) = "○" Then
                                        If strNowTeach <> Trim(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName2) Then
                                            If gintTColorFlg = 1 Then
                                                fstrJSTH = fstrJSTH & " " & "<font color=" & fstrRGBbColor(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).lngColor) & ">"
                                                fstrJSTH = fstrJSTH & Trim(fstrMoji(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName2, intLetters, 1)) & "</font>"
                                            Else
                                                fstrJSTH = fstrJSTH & " " & Trim(fstrMoji(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName2, intLetters, 1))
                                            End If
                                            strNowTeach = Trim(Teach(Sentaku(int第Ｘ限数).CRLT(intCNT).intT).strName2)
                                            intFLG = 1
                                        End If
                                    End If
                            End Select
                        Next
                    End If
                End If
            Else
                '授業の場合
                Select Case gintprnRYAKU
                    Case 0
                        ' A lesson's teacher is written when it differs from the last name or when
                        ' the previous entry was an elective that wrote names (intFLG = 1), so the
                        ' lesson is visibly separated from that elective's list.
                        If Trim(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName) <> strNowTeach Or intFLG = 1 Then
                            If gintTColorFlg = 1 Then
                                fstrJSTH = fstrJSTH & " " & "<font color=" & fstrRGBbColor(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).lngColor) & ">"
                                ' The lesson name from fstrMoji is not trimmed here as elective
                                ' names are, although the comparison above uses the trimmed full
                                ' name.
                                fstrJSTH = fstrJSTH & fstrMoji(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName, intLetters, 1) & "</font>"
                            Else
                                fstrJSTH = fstrJSTH & " " & fstrMoji(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName, intLetters, 1)
                            End If
                            strNowTeach = Trim(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName)
                        End If
                    Case 1
                        If Trim(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName1) <> strNowTeach Or intFLG = 1 Then
                            If gintTColorFlg = 1 Then
                                fstrJSTH = fstrJSTH & " " & "<font color=" & fstrRGBbColor(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).lngColor) & ">"
                                fstrJSTH = fstrJSTH & fstrMoji(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName1, intLetters, 1) & "</font>"
                            Else
                                fstrJSTH = fstrJSTH & " " & fstrMoji(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName1, intLetters, 1)
                            End If
                            strNowTeach = Trim(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName1)
                        End If
                    Case 2
                        If Trim(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName2) <> strNowTeach Or intFLG = 1 Then
                            If gintTColorFlg = 1 Then
                                fstrJSTH = fstrJSTH & " " & "<font color=" & fstrRGBbColor(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).lngColor) & ">"
                                fstrJSTH = fstrJSTH & fstrMoji(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName2, intLetters, 1) & "</font>"
                            Else
                                fstrJSTH = fstrJSTH & " " & fstrMoji(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName2, intLetters, 1)
                            End If
                            strNowTeach = Trim(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName2)
                        End If
                End Select
                ' Set for every lesson entry, written or not, so the next elective may repeat the
                ' same teacher under the gintHSenflg = 1 rule.
                intFLG = 2
            End If
        Next i
    End Function

    ''' <summary>
    ''' Same entry walk and repeat suppression as fstrJSTH, but elective text comes whole from
    ''' fstrSenCSV and no colour tags are added.
    ''' </summary>
    Public Function fstrJST(ByRef InNK As tblINDH2020, ByRef cntT As Integer, ByRef cntFLG As Integer) As String

        '組み合わせ文字列生成（一時使用規定値以上選択科目）
        Dim strCrlTeach1 As String
        Dim strCrlTeach2 As String
        Dim strCrlTeach3 As String
        Dim strCrlRoom As String
        Dim strCrlTeachSEP As String
        Dim strCrlTeachALL As String
        Dim strCrlCls As String
        Dim strBlack As String
        Dim strTeachHOLD As String
        Dim strClsHOLD As String
        Dim strRoomHOLD As String
        Dim strCrlRoomSEP As String
        Dim k, k2, k3 As Integer
        Dim int限数, int学級数, intList数, intLetrs As Integer
        Dim intC, intR, intT As Integer
        Dim int第Ｘ限数, int集計数, intCrlFlg As Integer
        Dim strNowTeach As String
        Dim strCrlTeach As String
        Dim int第Ｘ限数1 As Integer
        Dim intHOPT, int時間数, intJnum, intKnum As Integer
        Dim intCNT As Integer
        Dim i As Integer
        Dim intFLG As Integer

        fstrJST = ""
        strNowTeach = ""
        strCrlTeach = ""
        int第Ｘ限数1 = 0
        intFLG = 0
        int限数 = InNK.IntNumZero
        ' As in fstrJSTH, the first entry gets no leading separator, and later entries trim and
        ' add one space first.
        For i = 1 To int限数
            If i > 1 Then
                fstrJST = Trim(fstrJST) & " "
            End If
            int第Ｘ限数 = InNK.IntNKJH_AR(i).intNum
            intHOPT = InNK.IntNKJH_AR(i).intHOPT
            intJnum = InNK.IntNKJH_AR(i).intJnum
            intKnum = InNK.IntNKJH_AR(i).intKnum
            If intHOPT > 29 Then
                If int第Ｘ限数 <> int第Ｘ限数1 Then
                    int第Ｘ限数1 = int第Ｘ限数
                    ' fstrSenCSV gets the elective number, the constant 1, the entry's jFlg
                    ' position and the caller's cntFLG and cntT filter, and returns the text to
                    ' append as is.
                    strCrlTeach = fstrSenCSV(int第Ｘ限数, 1, intKnum, cntFLG, cntT)
                    fstrJST = fstrJST & strCrlTeach
                    ' Only a result other than sPH counts as written, so an elective yielding sPH
                    ' does not force the next lesson teacher to be repeated.
                    If strCrlTeach <> sPH Then
                        intFLG = 1
                    End If
                End If
            Else
                '授業の場合
                Select Case gintCSVRYAKU
                    ' gintCSVRYAKU selects strName, strName1 or strName2; any other value adds no
                    ' lesson name.
                    Case 0
                        ' strNowTeach is only set by lesson entries in this function, so the
                        ' comparison is with the previous lesson's teacher, and intFLG = 1
                        ' overrides it after a written elective.
                        If Trim(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName) <> strNowTeach Or intFLG = 1 Then
                            fstrJST = fstrJST & " " & fstrMoji(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName, intLetters, 1)
                            strNowTeach = Trim(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName)
                        End If
                    Case 1
                        If Trim(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName1) <> strNowTeach Or intFLG = 1 Then
                            fstrJST = fstrJST & " " & fstrMoji(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName1, intLetters, 1)
                            strNowTeach = Trim(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName1)
                        End If
                    Case 2
                        If Trim(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName2) <> strNowTeach Or intFLG = 1 Then
                            fstrJST = fstrJST & " " & fstrMoji(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName2, intLetters, 1)
                            strNowTeach = Trim(Teach(JUGYO(CInt(InNK.IntNKJH_AR(i).intNum)).CRLT(0).intT).strName2)
                        End If
                End Select
                ' Clearing back to 2 means a later elective must again return something other than
                ' sPH to force the following lesson name.
                intFLG = 2
            End If
        Next i
    End Function

    ''' <summary>
    ''' Returns the common lead of two strings, compared character by character, ending just after
    ''' the first shared hyphen; e.g. "1-2A" and "1-3B" give "1-", "12" and "13" give "1", and "2-1"
    ''' and "3-1" give "".
    ''' </summary>
    Public Function fstrSepa(ByRef str1 As String, ByRef str2 As String) As String
        Dim i, flg As Integer
        Dim intLen As Integer

        fstrSepa = ""
        ' Either string empty gives an empty result.
        If str1 = "" Or str2 = "" Then
            Exit Function
        End If
        ' Comparing only up to the shorter length keeps Mid inside both strings.
        If Len(str1) > Len(str2) Then
            intLen = Len(str2)
        Else
            intLen = Len(str1)
        End If
        For i = 1 To intLen
            If Mid(str1, i, 1) = Mid(str2, i, 1) Then
                fstrSepa = fstrSepa & Mid(str1, i, 1)
                ' Narrowing under the Japanese locale (&H411) turns a full-width hyphen into "-",
                ' so both widths end the common lead.
                If StrConv(Mid(str1, i, 1), vbNarrow, &H411) = "-" Then
                    Exit For
                End If
            Else
                ' The first differing character ends the lead without including it.
                Exit For
            End If
        Next i
    End Function
    ''' <summary>
    ''' Removes the lead strSP from strIN and returns the rest, prefixing "、" when no lead is
    ''' shared; strSP is ByRef and is cut down to the part actually shared.
    ''' </summary>
    Public Function fstrHead(ByRef strIN As String, ByRef strSP As String) As String
        Dim i, cnt As Integer

        fstrHead = ""
        ' An empty lead or empty input gives "、" followed by strIN, so an empty strIN yields just
        ' "、".
        If strSP = "" Or strIN = "" Then
            fstrHead = "、" & strIN
            Exit Function
        End If
        ' When strIN is shorter than the lead it is returned whole, with no "、" and strSP
        ' unchanged.
        If Len(strIN) < Len(strSP) Then
            fstrHead = strIN
            Exit Function
        End If
        cnt = 0
        For i = 1 To Len(strSP)
            If Mid(strIN, i, 1) <> Mid(strSP, i, 1) Then
                ' The caller's strSP is shortened to the part that matched; e.g. strIN "1-3B" with
                ' strSP "1-2" fails at 3, so strSP becomes "1-" and "3B" is returned.
                strSP = Mid(strIN, 1, i - 1)
                If strSP = "" Then
                    ' A mismatch at the first character empties strSP and returns all of strIN
                    ' after "、"; e.g. "2-1A" against "1-" gives "、2-1A".
                    fstrHead = "、" & Mid(strIN, i)
                Else
                    fstrHead = Mid(strIN, i)
                End If
                Exit Function
            End If
        Next i
        ' After a full match the loop leaves i at Len(strSP) + 1, so this returns what follows the
        ' lead; e.g. "1-3B" with "1-" gives "3B", and an exact match gives "".
        fstrHead = Mid(strIN, i)
    End Function
End Module
