' Builds the text of one timetable cell from the entries of a tblINDH2020 record, as room names,
' or as whatever fstrSenCSV returns. fstrJSRH walks the record's entries in order. For selection
' entries it reads the rows of Sentaku, and for ordinary lessons it reads row 0 of JUGYO; in both
' cases it looks up the name in Room. It picks strName, strName1 or strName2 by gintprnRYAKU, and
' wraps each name in a font colour element when gintRColorFlg is 1. The fields bufa and bmae carry
' state from one entry to the next so that repeated names are not written twice. fstrSL prefixes
' sPH to the text that fstrSenCSV returns for the first entry, and returns an empty string when
' fstrSenCSV adds nothing.
Partial Module prin

    ''' <summary>
    ''' Appends a name for each entry, one after another, into buf and returns it. cntT and cntFLG
    ''' are read only when gintHSenflg is not 1. There they filter which selection rows are listed.
    ''' Ordinary lessons ignore both parameters.
    ''' </summary>
    Public Function fstrJSRH(ByRef InNK As tblINDH2020, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        fstrJSRH = ""
        ' Accumulates the whole cell text, which may include font colour markup.
        Dim buf As String = "" '一時バッファ
        Dim wR As String = ""
        Dim bwr As String = ""
        ' Holds the trimmed name last written, so that a name equal to the previous one is
        ' skipped.
        Dim bufa As String = "" '一時バッファ
        Dim cnt As Integer = 0 '科目数カウンター
        Dim wNum As Integer
        Dim wHOPT As Integer, wJnum As Integer, wKnum As Integer
        Dim wC As Integer
        Dim KNUM As Integer
        ' Group number of the last selection entry handled. It starts at 0, so an entry whose
        ' intNum is 0 counts as already handled.
        Dim mae2 As Integer = 0
        ' Kind of the last entry written: 0 means none yet, 1 means a selection row, 2 means an
        ' ordinary lesson. Each branch uses it to write a name even when it equals bufa, if the
        ' kind has changed.
        Dim bmae As Integer = 0
        Dim IntES As Integer
        Dim EndCOM As Integer = 0
        Dim intFL As Integer = 0

        ' An IntNumZero of 0 skips the loop, and the function returns an empty string.
        For IntES = 1 To InNK.IntNumZero
            ' From the second entry on, trailing spaces are trimmed and one space is added. Each
            ' written piece also begins with its own space. So "A" followed by an ordinary lesson
            ' "B" gives "A" + " " + " B", which is "A  B" with two spaces.
            If IntES > 1 Then buf = Trim(buf) & " "

            wNum = InNK.IntNKJH_AR(IntES).intNum
            wHOPT = InNK.IntNKJH_AR(IntES).intHOPT
            wJnum = InNK.IntNKJH_AR(IntES).intJnum
            wKnum = InNK.IntNKJH_AR(IntES).intKnum

            '選択科目
            If wHOPT > 29 Then
                ' Consecutive entries that share the same group number list that group's rows only
                ' once. mae2 is not reset by ordinary lessons, so if group 7, then a lesson, then
                ' group 7 again appear in that order, the second 7 is skipped.
                If wNum <> mae2 Then
                    mae2 = wNum
                    ' When the flag is 1, every flagged row of the group is listed. Any other
                    ' value lists only the rows whose chosen field equals cntT.
                    If gintHSenflg = 1 Then
                        ' 0 uses strName, 1 uses strName1 and 2 uses strName2. Any other value
                        ' writes nothing for selection entries.
                        Select Case gintprnRYAKU
                            Case 0 'フル
                                ' When gintHSenClsflg is 0, each name is written as its own
                                ' space-separated piece, cut by fstrMoji with intLetters.
                                If gintHSenClsflg = 0 Then
                                    For cnt = 1 To Sentaku(wNum).intCRLTMAX
                                        ' The wKnum-th character of the row's jFlg decides whether
                                        ' the row applies. For example, with jFlg "○×○" and wKnum
                                        ' 2, the character is "×" and the row is skipped.
                                        If Mid(Sentaku(wNum).CRLT(cnt).jFlg, wKnum, 1) = "○" Then
                                            ' A name equal to the last one written is skipped. The
                                            ' exception is when the previous entry was an ordinary
                                            ' lesson (bmae = 2); then the name is written anyway
                                            ' so the selection still shows.
                                            If bufa <> Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName) Or bmae = 2 Then
                                                If gintRColorFlg = 1 Then
                                                    buf = buf & " <font color=" & fstrRGBbColor(Room(Sentaku(wNum).CRLT(cnt).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName, intLetters, 1)) & "</font>"
                                                Else
                                                    buf = buf & " " & Trim(fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName, intLetters, 1))
                                                End If
                                                ' After writing, bufa is updated, so that a
                                                ' following row with the same room name is not
                                                ' repeated.
                                                bufa = Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName)
                                                bmae = 1
                                            End If
                                        End If
                                    Next cnt
                                Else
                                    'クラス合併モード
                                    For cnt = 1 To Sentaku(wNum).intCRLTMAX
                                        ' A row needs its ○ flag. When bmae = 2 it is taken
                                        ' without checking bufa. bmae is set to 1 inside, so this
                                        ' applies to the first row after a normal lesson only.
                                        If Mid(Sentaku(wNum).CRLT(cnt).jFlg, wKnum, 1) = "○" And (bufa <> Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName) Or bmae = 2) Then
                                            ' wR is set once per call, from the first pair of
                                            ' last-written and new names that reaches this line
                                            ' with bufa already filled. It is then reused for
                                            ' every later fstrHead call.
                                            If wR = "" And bufa <> "" Then wR = fstrSepa(bufa, Room(Sentaku(wNum).CRLT(cnt).intR).strName)
                                            If buf = "" Then
                                                bwr = fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName, gintLetters, 1)
                                            Else
                                                bwr = fstrHead(Room(Sentaku(wNum).CRLT(cnt).intR).strName, wR)
                                                ' If an earlier row of the same group, flagged or
                                                ' not, uses the same room index intR, bwr is
                                                ' cleared. For example, rows 1 and 3 both using room
                                                ' 4 means row 3 writes nothing.
                                                For intFL = 1 To cnt - 1
                                                    If (Sentaku(wNum).CRLT(cnt).intR = Sentaku(wNum).CRLT(intFL).intR) Then bwr = "" : Exit For
                                                Next intFL
                                            End If
                                            ' bmae and bufa are updated even when bwr was cleared
                                            ' above. With colour on, an empty font element is
                                            ' still appended in that case.
                                            bmae = 1
                                            bufa = Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName)
                                            If gintRColorFlg = 1 Then
                                                ' A leading "、" is kept outside the font element and
                                                ' removed from the text inside it, so that the
                                                ' separator is not coloured.
                                                If Left(bwr, 1) = "、" Then
                                                    buf = buf & "、 <font color=" & fstrRGBbColor(Room(Sentaku(wNum).CRLT(cnt).intR).lngColor) & ">" & Trim(Mid(bwr, 2)) & "</font>"
                                                Else
                                                    buf = buf & " <font color=" & fstrRGBbColor(Room(Sentaku(wNum).CRLT(cnt).intR).lngColor) & ">" & Trim(bwr) & "</font>"
                                                End If
                                            Else
                                                ' Without colour, bwr is appended with no leading
                                                ' space, so the separator comes only from what
                                                ' fstrHead returns.
                                                buf = buf & Trim(bwr)
                                            End If

                                        End If
                                    Next cnt
                                End If
                            Case 1 '優先
                                ' Same logic as the full-name case, using strName1 for the name
                                ' written and for the comparison with bufa.
                                If gintHSenClsflg = 0 Then
                                    For cnt = 1 To Sentaku(wNum).intCRLTMAX
                                        If Mid(Sentaku(wNum).CRLT(cnt).jFlg, wKnum, 1) = "○" Then
                                            If bufa <> Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName1) Or bmae = 2 Then
                                                If gintRColorFlg = 1 Then
                                                    buf = buf & " <font color=" & fstrRGBbColor(Room(Sentaku(wNum).CRLT(cnt).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName1, intLetters, 1)) & "</font>"
                                                Else
                                                    buf = buf & " " & Trim(fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName1, intLetters, 1))
                                                End If
                                                bufa = Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName1)
                                                bmae = 1
                                            End If
                                        End If
                                    Next cnt
                                Else
                                    'クラス合併モード
                                    For cnt = 1 To Sentaku(wNum).intCRLTMAX
                                        ' As in the full form, bmae = 2 admits the first ○ row
                                        ' whatever bufa holds.
                                        If Mid(Sentaku(wNum).CRLT(cnt).jFlg, wKnum, 1) = "○" And (bufa <> Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName1) Or bmae = 2) Then
                                            If wR = "" And bufa <> "" Then wR = fstrSepa(bufa, Room(Sentaku(wNum).CRLT(cnt).intR).strName1)
                                            If buf = "" Then
                                                bwr = fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName1, gintLetters, 1)
                                            Else
                                                bwr = fstrHead(Room(Sentaku(wNum).CRLT(cnt).intR).strName1, wR)
                                                For intFL = 1 To cnt - 1
                                                    If (Sentaku(wNum).CRLT(cnt).intR = Sentaku(wNum).CRLT(intFL).intR) Then bwr = "" : Exit For
                                                Next intFL
                                            End If
                                            bmae = 1
                                            bufa = Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName1)
                                            If gintRColorFlg = 1 Then
                                                If Left(bwr, 1) = "、" Then
                                                    buf = buf & "、 <font color=" & fstrRGBbColor(Room(Sentaku(wNum).CRLT(cnt).intR).lngColor) & ">" & Trim(Mid(bwr, 2)) & "</font>"
                                                Else
                                                    buf = buf & " <font color=" & fstrRGBbColor(Room(Sentaku(wNum).CRLT(cnt).intR).lngColor) & ">" & Trim(bwr) & "</font>"
                                                End If
                                            Else
                                                buf = buf & Trim(bwr)
                                            End If

                                        End If
                                    Next cnt
                                End If

                            Case 2 '最優先のみ
                                ' Same logic as the full-name case, using strName2.
                                If gintHSenClsflg = 0 Then
                                    For cnt = 1 To Sentaku(wNum).intCRLTMAX
                                        If Mid(Sentaku(wNum).CRLT(cnt).jFlg, wKnum, 1) = "○" Then
                                            If bufa <> Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName2) Or bmae = 2 Then
                                                If gintRColorFlg = 1 Then
                                                    buf = buf & " <font color=" & fstrRGBbColor(Room(Sentaku(wNum).CRLT(cnt).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName2, intLetters, 1)) & "</font>"
                                                Else
                                                    buf = buf & " " & Trim(fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName2, intLetters, 1))
                                                End If
                                                bufa = Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName2)
                                                bmae = 1
                                            End If
                                        End If
                                    Next cnt
                                Else
                                    ' Class-merge mode for strName2, matching the merge handling
                                    ' above.
                                    For cnt = 1 To Sentaku(wNum).intCRLTMAX
                                        ' As in the full form, bmae = 2 admits the first ○ row
                                        ' whatever bufa holds.
                                        If Mid(Sentaku(wNum).CRLT(cnt).jFlg, wKnum, 1) = "○" And (bufa <> Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName2) Or bmae = 2) Then
                                            If wR = "" And bufa <> "" Then wR = fstrSepa(bufa, Room(Sentaku(wNum).CRLT(cnt).intR).strName2)
                                            If buf = "" Then
                                                bwr = fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName2, gintLetters, 1)
                                            Else
                                                bwr = fstrHead(Room(Sentaku(wNum).CRLT(cnt).intR).strName2, wR)
                                                For intFL = 1 To cnt - 1
                                                    If (Sentaku(wNum).CRLT(cnt).intR = Sentaku(wNum).CRLT(intFL).intR) Then bwr = "" : Exit For
                                                Next intFL
                                            End If
                                            bmae = 1
                                            bufa = Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName2)
                                            If gintRColorFlg = 1 Then
                                                If Left(bwr, 1) = "、" Then
                                                    buf = buf & "、 <font color=" & fstrRGBbColor(Room(Sentaku(wNum).CRLT(cnt).intR).lngColor) & ">" & Trim(Mid(bwr, 2)) & "</font>"
                                                Else
                                                    buf = buf & " <font color=" & fstrRGBbColor(Room(Sentaku(wNum).CRLT(cnt).intR).lngColor) & ">" & Trim(bwr) & "</font>"
                                                End If
                                            Else
                                                buf = buf & Trim(bwr)
                                            End If

                                        End If
                                    Next cnt
                                End If

                        End Select
                    Else
                        For cnt = 1 To Sentaku(wNum).intCRLTMAX
                            ' A cntFLG outside 1 to 4 leaves KNUM at -1. Then a row can match only
                            ' when cntT is -1.
                            KNUM = -1
                            ' cntFLG picks which row field is compared with cntT: 1 is intC, 2 is
                            ' intR, 3 is intL and 4 is intT.
                            Select Case cntFLG
                                Case 1
                                    KNUM = Sentaku(wNum).CRLT(cnt).intC
                                Case 2
                                    KNUM = Sentaku(wNum).CRLT(cnt).intR
                                Case 3
                                    KNUM = Sentaku(wNum).CRLT(cnt).intL
                                Case 4
                                    KNUM = Sentaku(wNum).CRLT(cnt).intT
                            End Select
                            Select Case gintprnRYAKU
                                Case 0 'フル

                                    ' Both tests must pass. For example, with cntFLG 2 and cntT 5,
                                    ' only flagged rows whose intR is 5 are written.
                                    If KNUM = cntT And Mid(Sentaku(wNum).CRLT(cnt).jFlg, wKnum, 1) = "○" Then
                                        ' In this filtered path there is no bmae = 2 override. A
                                        ' name equal to the preceding lesson's name is skipped.
                                        If bufa <> Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName) Then
                                            If gintRColorFlg = 1 Then
                                                buf = buf & " <font color=" & fstrRGBbColor(Room(Sentaku(wNum).CRLT(cnt).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName, intLetters, 1)) & "</font>"
                                            Else
                                                buf = buf & " " & Trim(fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName, intLetters, 1))
                                            End If
                                            bufa = Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName)
                                            bmae = 1
                                        End If
                                    End If

                                Case 1 '優先
                                    If KNUM = cntT And Mid(Sentaku(wNum).CRLT(cnt).jFlg, wKnum, 1) = "○" Then
                                        If bufa <> Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName1) Then
                                            If gintRColorFlg = 1 Then
                                                buf = buf & " <font color=" & fstrRGBbColor(Room(Sentaku(wNum).CRLT(cnt).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName1, intLetters, 1)) & "</font>"
                                            Else
                                                buf = buf & " " & Trim(fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName1, intLetters, 1))
                                            End If
                                            bufa = Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName1)
                                            bmae = 1
                                        End If
                                    End If

                                Case 2 '最優先のみ
                                    If KNUM = cntT And Mid(Sentaku(wNum).CRLT(cnt).jFlg, wKnum, 1) = "○" Then
                                        If bufa <> Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName2) Then
                                            If gintRColorFlg = 1 Then
                                                buf = buf & " <font color=" & fstrRGBbColor(Room(Sentaku(wNum).CRLT(cnt).intR).lngColor) & ">" & Trim(fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName2, intLetters, 1)) & "</font>"
                                            Else
                                                buf = buf & " " & Trim(fstrMoji(Room(Sentaku(wNum).CRLT(cnt).intR).strName2, intLetters, 1))
                                            End If
                                            bufa = Trim(Room(Sentaku(wNum).CRLT(cnt).intR).strName2)
                                            bmae = 1
                                        End If
                                    End If

                            End Select
                        Next cnt
                    End If
                End If
            Else
                '通常教科
                Select Case gintprnRYAKU
                    Case 0
                        '全
                        If Trim(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).strName) <> bufa Or bmae = 1 Then
                            If gintRColorFlg = 1 Then
                                ' Here fstrMoji's result is written without Trim, unlike the
                                ' selection branches.
                                buf = buf & " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).lngColor) & ">" & fstrMoji(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).strName, intLetters, 1) & "</font>"
                            Else
                                buf = buf & " " & fstrMoji(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).strName, intLetters, 1)
                            End If
                            bufa = Trim(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).strName)
                        End If
                    Case 1
                        '優先
                        If Trim(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).strName1) <> bufa Or bmae = 1 Then
                            If gintRColorFlg = 1 Then
                                buf = buf & " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).lngColor) & ">" & fstrMoji(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).strName1, intLetters, 1) & "</font>"
                            Else
                                buf = buf & " " & fstrMoji(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).strName1, intLetters, 1)
                            End If
                            bufa = Trim(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).strName1)
                        End If
                    Case 2
                        '最優先のみ

                        If Trim(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).strName2) <> bufa Or bmae = 1 Then
                            If gintRColorFlg = 1 Then
                                buf = buf & " <font color=" & fstrRGBbColor(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).lngColor) & ">" & fstrMoji(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).strName2, intLetters, 1) & "</font>"
                            Else
                                buf = buf & " " & fstrMoji(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).strName2, intLetters, 1)
                            End If
                            bufa = Trim(Room(JUGYO(InNK.IntNKJH_AR(IntES).intNum).CRLT(0).intR).strName2)
                        End If
                End Select
                ' Set even when the name was skipped above, so that the next selection entry
                ' always writes its first matching name.
                bmae = 2

            End If

        Next IntES
        ' Result is buf exactly as built, including its leading space when the first piece came
        ' from a space-prefixed branch.
        fstrJSRH = buf

    End Function
    ''' <summary>
    ''' Builds a selection cell by handing the first entry's group and flag position to fstrSenCSV,
    ''' with cntFLG and cntT passed through unchanged.
    ''' </summary>
    Public Function fstrSL(ByRef InNK As tblINDH2020, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        Dim buf As String
        Dim cnt As Integer  '科目数カウンター
        Dim wNum As Integer
        Dim wKnum As Integer
        Dim bufa As String = ""
        Dim bufb As String = ""
        Dim buf2 As String
        Dim wTR As String = ""

        ' Only entry 1 of the record is read. Later entries do not affect the result.
        wNum = InNK.IntNKJH_AR(1).intNum
        wKnum = InNK.IntNKJH_AR(1).intKnum


        ' sPH is placed first, so the text from fstrSenCSV follows it directly.
        buf = sPH

        buf = buf & fstrSenCSV(wNum, 2, wKnum, cntFLG, cntT)

        ' When fstrSenCSV added nothing, buf equals sPH alone. In that case an empty string is
        ' returned instead of a bare prefix.
        If buf = sPH Then buf = ""
        fstrSL = buf
    End Function

End Module
