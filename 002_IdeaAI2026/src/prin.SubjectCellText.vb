Option Strict Off
Option Explicit On

Partial Module prin

    '2017/06 新教務用

    '=======================================================================================================
    Public Function fstrJSLH(ByRef InNK As Define2.tblINDH2020, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        '2017/06 新教務用

        '教師一覧見出し用

        Dim strWork As String = ""
        ' fstrJSLH builds the heading text for one cell by walking entries 1 to InNK.IntNumZero of
        ' InNK.IntNKJH_AR and appending lesson names separated by spaces. Entries whose intHOPT is
        ' above 29 are expanded from a Define.Sentaku group. The others take their lesson from
        ' Define.JUGYO(intNum).CRLT(0). When Define.gintLColorFlg is 1, each name is wrapped in
        ' font color tags. gintprnRYAKU chooses strName, strName1 or strName2, and any other value
        ' adds no names.
        Dim strWork7 As String = ""
        Dim intWork01 As Integer
        Dim intWork07 As Integer

        Dim strWork5 As String = ""
        Dim strWork6 As String = ""
        Dim intHOPT As Integer
        Dim intjnum, intknum As Integer

        ' intSenflg keeps the last group number expanded, so a run of entries with the same intNum
        ' expands that group once. kflg records the kind of the previous entry (1 after a group
        ' entry, 2 after a plain entry) and relaxes the duplicate-name checks.
        Dim intSenflg As Integer = 0
        Dim kflg As Integer = 0
        Dim intMAX As Integer

        ' When IntNumZero is zero or negative the loop does not run and the function returns an
        ' empty string.
        For n = 1 To InNK.IntNumZero        '2017/06新教務用

            ' Before every entry after the first, surrounding spaces are trimmed and exactly one
            ' space is added. An entry that writes nothing therefore leaves no double space: "A",
            ' nothing, "B" gives "A " after the second entry and "A B" after the third.
            If n > 1 Then
                strWork = Trim(strWork) & " "
            End If

            ' intNum indexes Define.Sentaku for group entries and Define.JUGYO for plain entries,
            ' so it must be a valid index in whichever table the branch uses.
            intWork01 = InNK.IntNKJH_AR(n).intNum

            ' intHOPT chooses the branch, and intknum is the character position tested in each
            ' row's jFlg. intjnum is read but not used further here.
            intHOPT = InNK.IntNKJH_AR(n).intHOPT
            intjnum = InNK.IntNKJH_AR(n).intJnum
            intknum = InNK.IntNKJH_AR(n).intKnum

            If intHOPT > 29 Then        'ＣＳＶ時
                ' Entries with intNum 5, 5, 7 expand group 5 once and then group 7. Group 5 is
                ' expanded again only if another group comes between the two runs.
                If intWork01 <> intSenflg Then
                    intSenflg = intWork01

                    '2019/02/09 選択名の表示位置を先頭から所属の位置へ移動
                    If gintHSenflg = 1 Then

                        ' With gintHSenflg set to 1, the group name comes first and its marked
                        ' lessons follow in parentheses, for example "Grp( A B )".
                        Select Case gintprnRYAKU

                            Case 0    '略称がゼロの時

                                strWork = strWork & Trim(Define.Sentaku(intWork01).strName) & "("


                                intMAX = Define.Sentaku(intWork01).intCRLTMAX
                                ' The loop scans CRLT rows 1 to intCRLTMAX. When intCRLTMAX is 0,
                                ' the output is just the group name and "( )".
                                For m = 1 To intMAX

                                    ' A row counts only when jFlg has "○" at position intknum. If
                                    ' intknum is past the end of jFlg, Mid returns an empty string
                                    ' and the row is skipped.
                                    If Mid(Define.Sentaku(intWork01).CRLT(m).jFlg, intknum, 1) = "○" Then

                                        '職員が違うか、指定職員の仮定科目の場合。     '科目の重複を回避
                                        If strWork7 <> Trim(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName) _
                                      Or kflg = 2 Then

                                            '2016/4/11  授業名の色指定
                                            If Define.gintLColorFlg = 1 Then
                                                ' The colored form is " <font color=X>name</font>",
                                                ' where X comes from fstrRGBbColor applied to the
                                                ' lesson's lngColor. Both forms start with a space,
                                                ' which separates the name from "(" or from the
                                                ' previous name.
                                                strWork = strWork & " <font color=" & fstrRGBbColor(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).lngColor) & ">" &
                                                    Trim(fstrMoji(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName, intLetters, 1)) & "</font>"
                                            Else
                                                strWork = strWork & " " & Trim(fstrMoji(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName, intLetters, 1))

                                            End If

                                            ' strWork7 stores the trimmed full name, not the
                                            ' fstrMoji result, so only directly consecutive
                                            ' repeats are dropped. Rows A, A, B, A give " A B A".
                                            strWork7 = Trim(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName)

                                            ' Setting kflg to 1 here means the "Or kflg = 2"
                                            ' bypass applies only to the first name after a plain
                                            ' entry. Later rows in the same group are compared
                                            ' against strWork7 as usual.
                                            kflg = 1
                                        End If
                                    End If

                                Next

                                ' The closing " )" is written even when no row matched, so the
                                ' bracket pair always appears after the group name.
                                strWork = strWork & " )"


                            ' This case repeats case 0 but uses strName1 for both the group name
                            ' and the lesson names.
                            Case 1    '略名

                                strWork = strWork & Trim(Define.Sentaku(intWork01).strName1) & "("

                                intMAX = Define.Sentaku(intWork01).intCRLTMAX
                                For m = 1 To intMAX

                                    If Mid(Define.Sentaku(intWork01).CRLT(m).jFlg, intknum, 1) = "○" Then

                                        '職員が違うか、指定職員の仮定科目の場合。     '科目の重複を回避
                                        If strWork7 <> Trim(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName1) _
                                      Or kflg = 2 Then

                                            '2016/4/11  授業名の色指定
                                            If Define.gintLColorFlg = 1 Then
                                                strWork = strWork & " <font color=" & fstrRGBbColor(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).lngColor) & ">" &
                                                    Trim(fstrMoji(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName1, intLetters, 1)) & "</font>"
                                            Else
                                                strWork = strWork & " " & Trim(fstrMoji(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName1, intLetters, 1))

                                            End If

                                            strWork7 = Trim(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName1)

                                            kflg = 1
                                        End If
                                    End If

                                Next

                                strWork = strWork & " )"

                            ' This case repeats case 0 but uses strName2 for both the group name
                            ' and the lesson names.
                            Case 2    '略名

                                strWork = strWork & Trim(Define.Sentaku(intWork01).strName2) & "("

                                intMAX = Define.Sentaku(intWork01).intCRLTMAX
                                For m = 1 To intMAX

                                    If Mid(Define.Sentaku(intWork01).CRLT(m).jFlg, intknum, 1) = "○" Then

                                        '職員が違うか、指定職員の仮定科目の場合。     '科目の重複を回避
                                        If strWork7 <> Trim(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName2) _
                                      Or kflg = 2 Then

                                            '2016/4/11  授業名の色指定
                                            If Define.gintLColorFlg = 1 Then
                                                strWork = strWork & " <font color=" & fstrRGBbColor(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).lngColor) & ">" &
                                                    Trim(fstrMoji(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName2, intLetters, 1)) & "</font>"
                                            Else
                                                strWork = strWork & " " & Trim(fstrMoji(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName2, intLetters, 1))
                                            End If

                                            ' strWork7 is shared with the plain-entry branch, so
                                            ' the stored form must match the form that branch
                                            ' compares. Both branches read gintprnRYAKU, which
                                            ' keeps the forms consistent.
                                            strWork7 = Trim(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName2)

                                            kflg = 1
                                        End If
                                    End If

                                Next

                                strWork = strWork & " )"

                        End Select


                    Else     '2019/02/09 選択名の表示場所を先頭．intSEN => intKAMOK

                        ' When gintHSenflg is not 1, no group name or parentheses are written.
                        ' Only lessons from rows whose selected CRLT field equals cntT are listed.
                        intMAX = Define.Sentaku(intWork01).intCRLTMAX
                        For m = 1 To intMAX

                            ' cntFLG values 1 to 4 compare intC, intR, intL or intT with cntT; for
                            ' example, cntFLG 3 with cntT 12 lists rows whose intL is 12. Any
                            ' other cntFLG leaves -1, so a row matches only when cntT is -1.
                            intWork07 = -1

                            Select Case cntFLG

                                Case 1
                                    intWork07 = Define.Sentaku(intWork01).CRLT(m).intC

                                Case 2
                                    intWork07 = Define.Sentaku(intWork01).CRLT(m).intR

                                Case 3
                                    intWork07 = Define.Sentaku(intWork01).CRLT(m).intL

                                Case 4
                                    intWork07 = Define.Sentaku(intWork01).CRLT(m).intT

                            End Select

                            Select Case gintprnRYAKU
                                Case 0

                                    ' This path has no kflg bypass, so the first matching name is
                                    ' dropped when it equals the name stored by the previous
                                    ' entry, even if that entry was a plain one.
                                    If intWork07 = cntT And Mid(Define.Sentaku(intWork01).CRLT(m).jFlg, intknum, 1) = "○" Then

                                        '職員が違うか、指定職員の仮定科目の場合。     '科目の重複を回避
                                        If strWork7 <> Trim(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName) _
                                    Then

                                            '2016/4/11  授業名の色指定
                                            If Define.gintLColorFlg = 1 Then
                                                strWork = strWork & " <font color=" & fstrRGBbColor(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).lngColor) & ">" &
                                                    Trim(fstrMoji(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName, intLetters, 1)) & "</font>"
                                            Else
                                                strWork = strWork & " " & Trim(fstrMoji(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName, intLetters, 1))
                                            End If

                                            strWork7 = Trim(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName)
                                            kflg = 1
                                        End If

                                    End If

                                ' This case matches case 0 except that strName1 is used for the
                                ' comparison, the output and strWork7.
                                Case 1

                                    If intWork07 = cntT And Mid(Define.Sentaku(intWork01).CRLT(m).jFlg, intknum, 1) = "○" Then

                                        '職員が違うか、指定職員の仮定科目の場合。     '科目の重複を回避
                                        If strWork7 <> Trim(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName1) _
                                    Then

                                            '2016/4/11  授業名の色指定
                                            If Define.gintLColorFlg = 1 Then
                                                strWork = strWork & " <font color=" & fstrRGBbColor(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).lngColor) & ">" &
                                                    Trim(fstrMoji(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName1, intLetters, 1)) & "</font>"
                                            Else
                                                strWork = strWork & " " & Trim(fstrMoji(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName1, intLetters, 1))
                                            End If

                                            strWork7 = Trim(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName1)
                                            kflg = 1
                                        End If

                                    End If

                                ' This case matches case 0 except that strName2 is used for the
                                ' comparison, the output and strWork7.
                                Case 2

                                    If intWork07 = cntT And Mid(Define.Sentaku(intWork01).CRLT(m).jFlg, intknum, 1) = "○" Then

                                        '職員が違うか、指定職員の仮定科目の場合。     '科目の重複を回避
                                        If strWork7 <> Trim(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName2) _
                                    Then

                                            '2016/4/11  授業名の色指定
                                            If Define.gintLColorFlg = 1 Then
                                                strWork = strWork & " <font color=" & fstrRGBbColor(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).lngColor) & ">" &
                                                    Trim(fstrMoji(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName2, intLetters, 1)) & "</font>"
                                            Else
                                                strWork = strWork & " " & Trim(fstrMoji(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName2, intLetters, 1))

                                            End If

                                            strWork7 = Trim(Define.Lesson(Define.Sentaku(intWork01).CRLT(m).intL).strName2)
                                            kflg = 1
                                        End If

                                    End If

                            End Select

                        Next
                    End If

                End If
                ' kflg becomes 1 after every group entry, even one that was skipped or matched
                ' nothing. As a result, the next plain entry always writes its lesson name.
                kflg = 1
            Else
                ' Plain entries, those with intHOPT of 29 or less, read only the lesson at CRLT(0)
                ' of their JUGYO record.
                Select Case gintprnRYAKU
                    Case 0
                        ' The name is written if it differs from the last stored name or if the
                        ' previous entry was a group. Two plain entries of lesson A give "A " with
                        ' a trailing space, because the separator is still added.
                        If Trim(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName) <> strWork7 _
                                                            Or 1 = kflg Then                      '2016.06.02   上下の兼任表示が優先。科目と職員が同じでも、分割されている場合。

                            '2016/4/11  授業名の色指定
                            If Define.gintLColorFlg = 1 Then
                                ' Unlike group lessons, no leading space is added here and the
                                ' fstrMoji result is not trimmed. The separator comes only from
                                ' the top of the loop.
                                strWork = strWork & "<font color=" & fstrRGBbColor(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).lngColor) & ">" &
                            fstrMoji(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName, intLetters, 1) & "</font>"
                            Else
                                strWork = strWork & fstrMoji(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName, intLetters, 1)
                            End If

                            ' The stored name lets a following plain entry or an unbracketed group
                            ' lesson skip an identical name.
                            strWork7 = Trim(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName)
                        End If

                    Case 1      '略称名

                        If Trim(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName1) <> strWork7 _
                                                            Or 1 = kflg Then                      '2016.06.02   上下の兼任表示が優先。科目と職員が同じでも、分割されている場合。

                            '2016/4/11  授業名の色指定
                            If Define.gintLColorFlg = 1 Then
                                strWork = strWork & "<font color=" & fstrRGBbColor(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).lngColor) & ">" &
                                fstrMoji(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName1, intLetters, 1) & "</font>"
                            Else
                                strWork = strWork & fstrMoji(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName1, intLetters, 1)
                            End If

                            strWork7 = Trim(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName1)
                        End If

                    Case 2      '略称名

                        If Trim(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName2) <> strWork7 _
                                                            Or 1 = kflg Then                      '2016.06.02   上下の兼任表示が優先。科目と職員が同じでも、分割されている場合。

                            '2016/4/11  授業名の色指定
                            If Define.gintLColorFlg = 1 Then
                                strWork = strWork & "<font color=" & fstrRGBbColor(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).lngColor) & ">" &
                                fstrMoji(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName2, intLetters, 1) & "</font>"
                            Else
                                strWork = strWork & fstrMoji(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName2, intLetters, 1)
                            End If

                            strWork7 = Trim(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName2)
                        End If

                End Select

                ' kflg set to 2 marks the previous entry as plain, so the next plain entry's
                ' duplicate check applies and the next bracketed group's first name bypasses it.
                kflg = 2

            End If


        Next

        ' The result can end in a single space when the last entry wrote nothing, and it is empty
        ' when no entry wrote anything.
        fstrJSLH = strWork


    End Function

    'fstrSENHを廃止 再呼び出しでエラーが散発 2018/10/17

    '======================================================================================================================================

    Public Function fstrJSL(ByRef InNK As Define2.tblINDH2020, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        '2017/06 新教務用


        '授業日誌用教師一覧を出力

        Dim strWork As String = ""


        '2016/4/1
        Dim strWork5 As String = ""
        ' fstrJSL follows the same entry walk and duplicate rules as fstrJSLH but never adds color
        ' markup. Group entries are delegated to fstrSenCSV, and gintCSVRYAKU rather than
        ' gintprnRYAKU chooses the name form.
        Dim strWork6 As String = ""
        '2016/4/1

        Dim strWork7 As String = ""

        Dim intWork01 As Integer
        Dim intWork07 As Integer

        Dim intK As Integer


        Dim intHOPT As Integer
        Dim intjnum, intknum As Integer

        ' intSenflg and kflg play the same roles as in fstrJSLH: one group expansion per run of
        ' equal intNum, and a duplicate bypass after group entries.
        Dim intSenflg As Integer = 0
        Dim kflg As Integer = 0

        For n = 1 To CInt(InNK.IntNumZero)        '2017/06新教務用

            ' As in fstrJSLH, trimming before adding the space keeps exactly one space between
            ' entries, whatever the previous entry wrote.
            If n > 1 Then
                strWork = Trim(strWork) & " "
            End If

            intWork01 = InNK.IntNKJH_AR(n).intNum

            intHOPT = InNK.IntNKJH_AR(n).intHOPT
            intjnum = InNK.IntNKJH_AR(n).intJnum
            intknum = InNK.IntNKJH_AR(n).intKnum

            If intHOPT > 29 Then        'ＣＳＶ時
                ' The text from fstrSenCSV is appended as returned, with no added space or
                ' brackets, and only once per run of entries sharing a group number. Arguments 2,
                ' intknum, cntFLG and cntT are passed straight through.
                If intWork01 <> intSenflg Then
                    intSenflg = intWork01
                    strWork = strWork & fstrSenCSV(intWork01, 2, intknum, cntFLG, cntT)
                End If

                ' kflg is 1 after every group entry, so the next plain entry's name is written
                ' even if it equals strWork7.
                kflg = 1

            Else
                Select Case gintCSVRYAKU
                    Case 0
                        ' Plain entries A, A, B give "A B". The second A is dropped because it
                        ' matches strWork7 and kflg is 2, and the top-of-loop trim prevents a
                        ' double space.
                        If Trim(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName) <> strWork7 _
                                                            Or 1 = kflg Then                      '2016.06.02   上下の兼任表示が優先。科目と職員が同じでも、分割されている場合。

                            ' Unlike fstrJSLH, no font tags are added even when
                            ' Define.gintLColorFlg is 1.
                            strWork = strWork & fstrMoji(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName, intLetters, 1)

                            '--職員名を保持--
                            strWork7 = Trim(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName)

                        End If

                    ' This case matches case 0 but compares and stores strName1.
                    Case 1      '略称名

                        If Trim(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName1) <> strWork7 _
                                                            Or 1 = kflg Then                      '2016.06.02   上下の兼任表示が優先。科目と職員が同じでも、分割されている場合。

                            strWork = strWork & fstrMoji(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName1, intLetters, 1)

                            '--職員名を保持--
                            strWork7 = Trim(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName1)

                        End If

                    ' This case matches case 0 but compares and stores strName2.
                    Case 2      '略称名

                        If Trim(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName2) <> strWork7 _
                                                            Or 1 = kflg Then                      '2016.06.02   上下の兼任表示が優先。科目と職員が同じでも、分割されている場合。

                            strWork = strWork & fstrMoji(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName2, intLetters, 1)

                            '--職員名を保持--
                            strWork7 = Trim(Define.Lesson(Define.JUGYO(InNK.IntNKJH_AR(n).intNum).CRLT(0).intL).strName2)

                        End If

                End Select

                ' Marking the entry as plain makes the next plain entry drop a name equal to this
                ' one.
                kflg = 2

            End If

        Next


        ' As in fstrJSLH, the result may end with one space and is empty when no entry wrote
        ' anything.
        fstrJSL = strWork



    End Function


    '-----------------------------------------------------------------------------------------------------------------------------

    Public Function fstrSS(ByRef InNK As Define2.tblINDH2020, ByRef cntT As Integer, ByRef cntFLG As Integer, CSVornot As Boolean) As String

        '   授業表用教師一覧を作成

        Dim intTNum As Integer
        ' fstrSS lists the JName values of the single Sentaku group named by the first InNK entry,
        ' dropping consecutive duplicates. CSVornot chooses whether gintCSVRYAKU or gintprnRYAKU
        ' is read. Every case writes the same JName text, so that value only decides whether
        ' anything is written: values outside 0 to 2 give an empty result.
        Dim r As Integer          '次数変数='[T]  ※←1のみ
        Dim intWork03 As Integer
        Dim intWork02 As Integer
        Dim intKnum As Integer
        Dim intHOPTyomi As Integer
        Dim strSprin As String
        Dim strWork As String
        Dim strWork7 As String

        ' Only entry 1 of IntNKJH_AR is read, and its intNum is used as a Sentaku index without
        ' checking intHOPT. The entries after the first do not affect the result.
        r = 1                               '次数インデックスセット
        intTNum = InNK.IntNKJH_AR(r).intNum '次数セット
        intKnum = InNK.IntNKJH_AR(r).intKnum

        '文字列の初期化

        strSprin = sPH
        strWork = ""
        strWork7 = ""

        If CSVornot = True Then

            intHOPTyomi = gintCSVRYAKU

        Else

            intHOPTyomi = gintprnRYAKU

        End If

        ' gintCSVSenMeiflg 0 lists every row marked at intKnum regardless of cntFLG and cntT. Any
        ' other value also requires the selected CRLT field to equal cntT.
        Select Case gintCSVSenMeiflg
            Case 0

                Select Case intHOPTyomi

                    Case 0, 1, 2 '略称がゼロと次数の時

                        Dim intMAX As Integer = Define.Sentaku(intTNum).intCRLTMAX
                        For intWork02 = 1 To intMAX

                            '科目指定されていない場合に指定されっぱなしとなるため"○"を追加。
                            If Mid(Define.Sentaku(intTNum).CRLT(intWork02).jFlg, intKnum, 1) = "○" Then
                                ' Consecutive rows with the same trimmed JName produce one name. A
                                ' name that recurs after a different one is written again.
                                If strWork7 <> Trim(Define.Sentaku(intTNum).JName(intWork02)) Then

                                    ' strSprin still equal to sPH means nothing has been written
                                    ' yet. The first name is joined directly after sPH, later
                                    ' names after a space, so a non-empty result keeps sPH at its
                                    ' start.
                                    If strSprin <> sPH Then
                                        strSprin = strSprin & " " & Trim(fstrMoji(Define.Sentaku(intTNum).JName(intWork02), intLetters, 1))
                                    Else
                                        strSprin = strSprin & Trim(fstrMoji(Define.Sentaku(intTNum).JName(intWork02), intLetters, 1))
                                    End If
                                    strWork7 = Trim(Define.Sentaku(intTNum).JName(intWork02))
                                End If

                            End If

                        Next
                End Select

            Case Else

                Dim intMAX As Integer = Define.Sentaku(intTNum).intCRLTMAX
                For i As Integer = 1 To intMAX

                    ' As in fstrJSLH, a cntFLG outside 1 to 4 leaves -1, so rows match only when
                    ' cntT is -1.
                    intWork03 = -1
                    Select Case cntFLG
                        Case 1
                            intWork03 = Define.Sentaku(intTNum).CRLT(i).intC
                        Case 2
                            intWork03 = Define.Sentaku(intTNum).CRLT(i).intR
                        Case 3
                            intWork03 = Define.Sentaku(intTNum).CRLT(i).intL
                        Case 4
                            intWork03 = Define.Sentaku(intTNum).CRLT(i).intT
                    End Select

                    Select Case intHOPTyomi
                        Case 0    '                           'SISNO

                            '科目指定されていない場合に指定されっぱなしとなるため"○"を追加。
                            If intWork03 = cntT And Mid(Define.Sentaku(intTNum).CRLT(i).jFlg, intKnum, 1) = "○" Then
                                ' The same trimmed-JName comparison as the unfiltered path removes
                                ' directly repeated names.
                                If strWork7 <> Trim(Define.Sentaku(intTNum).JName(i)) Then

                                    If strSprin <> sPH Then
                                        strSprin = strSprin & " " & Trim(fstrMoji(Define.Sentaku(intTNum).JName(i), intLetters, 1))
                                    Else
                                        strSprin = strSprin & Trim(fstrMoji(Define.Sentaku(intTNum).JName(i), intLetters, 1))
                                    End If
                                    strWork7 = Trim(Define.Sentaku(intTNum).JName(i))
                                End If
                            End If

                        ' Cases 0, 1 and 2 run identical code, all writing JName, so the name mode
                        ' does not change the text produced.
                        Case 1    '                           '略称

                            If intWork03 = cntT And Mid(Define.Sentaku(intTNum).CRLT(i).jFlg, intKnum, 1) = "○" Then
                                '職員が違うか、指定職員の仮定科目の場合。     '科目の重複を回避
                                If strWork7 <> Trim(Define.Sentaku(intTNum).JName(i)) Then

                                    If strSprin <> sPH Then
                                        strSprin = strSprin & " " & Trim(fstrMoji(Define.Sentaku(intTNum).JName(i), intLetters, 1))
                                    Else
                                        strSprin = strSprin & Trim(fstrMoji(Define.Sentaku(intTNum).JName(i), intLetters, 1))
                                    End If
                                    strWork7 = Trim(Define.Sentaku(intTNum).JName(i))
                                End If
                            End If

                        Case 2    '                                   '略称1

                            '科目指定されていない場合に指定されっぱなしとなるため"○"を追加。
                            If intWork03 = cntT And Mid(Define.Sentaku(intTNum).CRLT(i).jFlg, intKnum, 1) = "○" Then
                                '職員が違うか、指定職員の仮定科目の場合。     '科目の重複を回避
                                If strWork7 <> Trim(Define.Sentaku(intTNum).JName(i)) Then

                                    If strSprin <> sPH Then
                                        strSprin = strSprin & " " & Trim(fstrMoji(Define.Sentaku(intTNum).JName(i), intLetters, 1))
                                    Else
                                        strSprin = strSprin & Trim(fstrMoji(Define.Sentaku(intTNum).JName(i), intLetters, 1))
                                    End If
                                    strWork7 = Trim(Define.Sentaku(intTNum).JName(i))
                                End If
                            End If

                    End Select

                Next

        End Select
        ' When no name was appended, an empty string is returned instead of the bare sPH marker.
        If strSprin = sPH Then strSprin = ""
        fstrSS = strSprin


    End Function

End Module
