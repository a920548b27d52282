' Turns one cell's list of lesson entries (InNK.IntNKJH_AR, items 1 to IntNumZero) into a line of
' class names. fstrJSCH builds the printed text with optional font-colour tags, fstrJSC builds the
' CSV text, and fstrSR returns only the fstrSenCSV text for the first entry. Entries whose intHOPT
' exceeds 29 are read through Sentaku and its CRLT rows; the others are read through
' JUGYO(intNum).CRLT(0). Module-level settings steer all three: the RYAKU values pick strName,
' strName1 or strName2, and gintCColorFlg adds colour. Within a call, tmpCls drops back-to-back
' repeats, and a state flag forces a repeat after switching between the two entry kinds.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module prin

    '新授業時数出力対応9/23/2013
    ''' <summary>
    ''' 印刷用講座表示生成
    ''' </summary>
    Public Function fstrJSCH(ByRef InNK As tblINDH2020, ByRef cntT As Integer, ByRef cntFLG As Integer) As String
        ' Walks entries 1 to InNK.IntNumZero in order and builds strBAK, which is also the return
        ' value, so an IntNumZero of 0 returns an empty string. cntT and cntFLG are only read, and
        ' only when gintHSenflg is not 1, where they filter elective rows; the function does not
        ' change them despite ByRef.
        Dim strBAK As String = ""
        ' Last name written, trimmed. It is compared against each candidate to drop back-to-back
        ' duplicates, and it is the first argument given to fstrSepa.
        Dim tmpCls As String = ""
        Dim i As Integer
        Dim sNo As Integer
        Dim ps As Integer     '改行制御２        '2003/02/13Add
        ' Set at most once per call: at the first condensed elective name written while tmpCls is
        ' non-empty, it becomes fstrSepa(tmpCls, that name). Every later condensed name reuses it
        ' through fstrHead.
        Dim strSepa As String = ""
        Dim tmpW As String = ""
        ' Holds intHOPT for the kind test below; in the condensed elective branch it is reused as
        ' the inner loop counter once that test has been made.
        Dim ip As Integer
        ' 0 at start, 1 after an elective name is written, 2 after any regular entry. A regular
        ' entry reprints its name when stmp is 1. When stmp is 2, the first elective name in the
        ' gintHSenflg = 1 path is written even if it equals tmpCls.
        Dim stmp As Integer = 0
        Dim inum As Integer
        ' Last elective number expanded, so consecutive entries sharing an intNum produce their
        ' class list only once. Regular entries do not reset it.
        Dim inumBAK As Integer = 0

        Dim intHOPTBAK As Integer = 0
        Dim ps1 As Integer

        For i = 1 To InNK.IntNumZero
            ' Trim followed by a single space collapses any trailing spaces from the previous
            ' entry into one separator. It also makes strBAK non-empty from the second entry on,
            ' so the fstrMoji first-name branch in the condensed form can only run for the very
            ' first name.
            If i > 1 Then strBAK = Trim(strBAK) & " "  '講座間にスペースを
            sNo = InNK.IntNKJH_AR(i).intNum '番号情報
            ip = InNK.IntNKJH_AR(i).intHOPT '非表示情報2004/06/29
            inum = InNK.IntNKJH_AR(i).intNum

            ps = InNK.IntNKJH_AR(i).intJnum '科目番号情報
            ' intKnum is the 1-based character position read from each CRLT row's jFlg string; a
            ' row is taken only when the character there is ○.
            ps1 = InNK.IntNKJH_AR(i).intKnum '科目番号情報

            ' intHOPT above 29 marks an elective entry expanded from Sentaku(intNum). An entry at
            ' 29 or below is a regular lesson whose single class is JUGYO(intNum).CRLT(0).intC.
            If ip > 29 Then
                If inum <> inumBAK Then
                    inumBAK = inum
                    ' With gintHSenflg = 1, every ticked row of the elective is listed and cntT
                    ' and cntFLG are ignored. Otherwise only rows whose chosen index equals cntT
                    ' are listed.
                    If gintHSenflg = 1 Then
                        ' 0 uses strName, 1 uses strName1, 2 uses strName2; any other value writes
                        ' nothing for elective entries. The three cases differ only in the field
                        ' used.
                        Select Case gintprnRYAKU
                            Case 0
                                ' gintHSenClsflg = 0 writes each name in full with a leading
                                ' space. Any other value uses the condensed form built from
                                ' fstrSepa and fstrHead.
                                If gintHSenClsflg = 0 Then
                                    For j As Integer = 1 To Sentaku(inum).intCRLTMAX
                                        If VB.Mid$(Sentaku(inum).CRLT(j).jFlg, ps1, 1) = "○" Then
                                            ' Drops only consecutive repeats. Example: a regular
                                            ' 1A, then an elective ticking rows 1A, 1A and 1B,
                                            ' gives 1A, then 1A again (stmp = 2 forces it), then
                                            ' 1B. The second elective 1A is dropped because tmpCls
                                            ' already holds it and stmp is now 1.
                                            If tmpCls <> Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName) Or stmp = 2 Then
                                                If gintCColorFlg = 1 Then
                                                    ' The colour text is whatever fstrRGBbColor returns
                                                    ' for the class's lngColor. The name is first cut by
                                                    ' fstrMoji with intLetters and then trimmed.
                                                    strBAK = strBAK & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(inum).CRLT(j).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName, intLetters, 1)) & "</font>"
                                                Else
                                                    strBAK = strBAK & " " & Trim(fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName, intLetters, 1))
                                                End If
                                                tmpCls = Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName)
                                                stmp = 1
                                            End If
                                        End If
                                    Next j
                                Else
                                    For j As Integer = 1 To Sentaku(inum).intCRLTMAX
                                        ' Same tick test and repeat test as the full form, joined
                                        ' into one condition.
                                        If VB.Mid$(Sentaku(inum).CRLT(j).jFlg, ps1, 1) = "○" And (tmpCls <> Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName) Or stmp = 2) Then
                                            If strSepa = "" And tmpCls <> "" Then strSepa = fstrSepa(tmpCls, Class_Renamed(Sentaku(inum).CRLT(j).intC).strName)
                                            ' True only for the first name of the first entry, so
                                            ' that name is cut to gintLetters by fstrMoji. Every
                                            ' later name goes through fstrHead with strSepa.
                                            If strBAK = "" Then
                                                tmpW = fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName, gintLetters, 1)
                                            Else
                                                tmpW = fstrHead(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName, strSepa)
                                                ' A class already present in an earlier row of this
                                                ' elective gives an empty tmpW, so it adds no name
                                                ' text even when it differs from tmpCls. tmpCls and
                                                ' stmp are still updated below.
                                                For ip = 1 To j - 1
                                                    If Sentaku(inum).CRLT(j).intC = Sentaku(inum).CRLT(ip).intC Then
                                                        tmpW = ""
                                                        Exit For
                                                    End If
                                                Next ip
                                            End If
                                            stmp = 1
                                            tmpCls = Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName)
                                            If gintCColorFlg = 1 Then
                                                ' When tmpW starts with 、, that mark is written
                                                ' outside the font tag and only the rest is
                                                ' coloured.
                                                If Left(tmpW, 1) = "、" Then
                                                    strBAK = strBAK & "、 <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(inum).CRLT(j).intC).lngColor) & ">" & Trim(Mid(tmpW, 2)) & "</font>"
                                                Else
                                                    strBAK = strBAK & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(inum).CRLT(j).intC).lngColor) & ">" & Trim(tmpW) & "</font>"
                                                End If
                                            Else
                                                ' No space is added here, unlike the full form, so
                                                ' anything separating names must come from tmpW
                                                ' itself.
                                                strBAK = strBAK & Trim(tmpW)
                                            End If
                                        End If
                                    Next j
                                End If
                            ' Same as case 0, but on strName1.
                            Case 1
                                If gintHSenClsflg = 0 Then
                                    For j As Integer = 1 To Sentaku(inum).intCRLTMAX
                                        If VB.Mid$(Sentaku(inum).CRLT(j).jFlg, ps1, 1) = "○" Then
                                            If tmpCls <> Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName1) Or stmp = 2 Then
                                                If gintCColorFlg = 1 Then
                                                    strBAK = strBAK & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(inum).CRLT(j).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName1, intLetters, 1)) & "</font>"
                                                Else
                                                    strBAK = strBAK & " " & Trim(fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName1, intLetters, 1))
                                                End If
                                                tmpCls = Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName1)
                                                stmp = 1
                                            End If
                                        End If
                                    Next j
                                Else
                                    For j As Integer = 1 To Sentaku(inum).intCRLTMAX
                                        If VB.Mid$(Sentaku(inum).CRLT(j).jFlg, ps1, 1) = "○" And (tmpCls <> Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName1) Or stmp = 2) Then
                                            If strSepa = "" And tmpCls <> "" Then strSepa = fstrSepa(tmpCls, Class_Renamed(Sentaku(inum).CRLT(j).intC).strName1)
                                            If strBAK = "" Then
                                                tmpW = fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName1, gintLetters, 1)
                                            Else
                                                tmpW = fstrHead(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName1, strSepa)
                                                For ip = 1 To j - 1
                                                    If Sentaku(inum).CRLT(j).intC = Sentaku(inum).CRLT(ip).intC Then
                                                        tmpW = ""
                                                        Exit For
                                                    End If
                                                Next ip
                                            End If
                                            stmp = 1
                                            tmpCls = Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName1)
                                            If gintCColorFlg = 1 Then
                                                If Left(tmpW, 1) = "、" Then
                                                    strBAK = strBAK & "、 <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(inum).CRLT(j).intC).lngColor) & ">" & Trim(Mid(tmpW, 2)) & "</font>"
                                                Else
                                                    strBAK = strBAK & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(inum).CRLT(j).intC).lngColor) & ">" & Trim(tmpW) & "</font>"
                                                End If
                                            Else
                                                strBAK = strBAK & Trim(tmpW)
                                            End If
                                        End If
                                    Next j
                                End If
                            ' Same as case 0, but on strName2.
                            Case 2
                                If gintHSenClsflg = 0 Then
                                    For j As Integer = 1 To Sentaku(inum).intCRLTMAX
                                        If VB.Mid$(Sentaku(inum).CRLT(j).jFlg, ps1, 1) = "○" Then
                                            If tmpCls <> Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName2) Or stmp = 2 Then
                                                If gintCColorFlg = 1 Then
                                                    strBAK = strBAK & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(inum).CRLT(j).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName2, intLetters, 1)) & "</font>"
                                                Else
                                                    strBAK = strBAK & " " & Trim(fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName2, intLetters, 1))
                                                End If
                                                tmpCls = Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName2)
                                                stmp = 1
                                            End If
                                        End If
                                    Next j
                                Else
                                    For j As Integer = 1 To Sentaku(inum).intCRLTMAX
                                        If VB.Mid$(Sentaku(inum).CRLT(j).jFlg, ps1, 1) = "○" And (tmpCls <> Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName2) Or stmp = 2) Then
                                            If strSepa = "" And tmpCls <> "" Then strSepa = fstrSepa(tmpCls, Class_Renamed(Sentaku(inum).CRLT(j).intC).strName2)
                                            If strBAK = "" Then
                                                tmpW = fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName2, gintLetters, 1)
                                            Else
                                                tmpW = fstrHead(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName2, strSepa)
                                                For ip = 1 To j - 1
                                                    If Sentaku(inum).CRLT(j).intC = Sentaku(inum).CRLT(ip).intC Then
                                                        tmpW = ""
                                                        Exit For
                                                    End If
                                                Next ip
                                            End If
                                            stmp = 1
                                            tmpCls = Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName2)
                                            If gintCColorFlg = 1 Then
                                                If Left(tmpW, 1) = "、" Then
                                                    strBAK = strBAK & "、 <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(inum).CRLT(j).intC).lngColor) & ">" & Trim(Mid(tmpW, 2)) & "</font>"
                                                Else
                                                    strBAK = strBAK & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(inum).CRLT(j).intC).lngColor) & ">" & Trim(tmpW) & "</font>"
                                                End If
                                            Else
                                                strBAK = strBAK & Trim(tmpW)
                                            End If
                                        End If
                                    Next j
                                End If
                        End Select
                    Else
                        ' Each row is matched against cntT using the index that cntFLG selects: 1
                        ' gives intC, 2 gives intR, 3 gives intL, 4 gives intT.
                        For j As Integer = 1 To Sentaku(inum).intCRLTMAX
                            ' Reset for every row. For any other cntFLG, sNo stays -1, so a row
                            ' matches only when cntT is -1.
                            sNo = -1
                            Select Case cntFLG
                                Case 1
                                    sNo = Sentaku(inum).CRLT(j).intC
                                Case 2
                                    sNo = Sentaku(inum).CRLT(j).intR
                                Case 3
                                    sNo = Sentaku(inum).CRLT(j).intL
                                Case 4
                                    sNo = Sentaku(inum).CRLT(j).intT
                            End Select
                            Select Case gintprnRYAKU
                                Case 0
                                    ' This path has no stmp test, so an elective name equal to the
                                    ' preceding regular lesson's name is not repeated here.
                                    If (sNo = cntT And VB.Mid$(Sentaku(inum).CRLT(j).jFlg, ps1, 1) = "○") Then
                                        If tmpCls <> Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName) Then
                                            If gintCColorFlg = 1 Then
                                                strBAK = strBAK & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(inum).CRLT(j).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName, intLetters, 1)) & "</font>"
                                            Else
                                                strBAK = strBAK & " " & Trim(fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName, intLetters, 1))
                                            End If
                                            tmpCls = Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName)
                                            stmp = 1
                                        End If
                                    End If
                                ' Same as case 0, but on strName1.
                                Case 1
                                    If (sNo = cntT And VB.Mid$(Sentaku(inum).CRLT(j).jFlg, ps1, 1) = "○") Then
                                        If tmpCls <> Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName1) Then
                                            If gintCColorFlg = 1 Then
                                                strBAK = strBAK & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(inum).CRLT(j).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName1, intLetters, 1)) & "</font>"
                                            Else
                                                strBAK = strBAK & " " & Trim(fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName1, intLetters, 1))
                                            End If
                                            tmpCls = Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName1)
                                            stmp = 1
                                        End If
                                    End If
                                ' Same as case 0, but on strName2.
                                Case 2
                                    If (sNo = cntT And VB.Mid$(Sentaku(inum).CRLT(j).jFlg, ps1, 1) = "○") Then
                                        If tmpCls <> Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName2) Then
                                            If gintCColorFlg = 1 Then
                                                strBAK = strBAK & " <font color=" & fstrRGBbColor(Class_Renamed(Sentaku(inum).CRLT(j).intC).lngColor) & ">" & Trim(fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName2, intLetters, 1)) & "</font>"
                                            Else
                                                strBAK = strBAK & " " & Trim(fstrMoji(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName2, intLetters, 1))
                                            End If
                                            tmpCls = Trim(Class_Renamed(Sentaku(inum).CRLT(j).intC).strName2)
                                            stmp = 1
                                        End If
                                    End If
                            End Select
                        Next j
                    End If
                End If
            Else
                ' Regular lesson: its name is written unless it equals tmpCls. stmp = 1 means an
                ' elective name was written since the last regular entry, and it forces the name
                ' to be written anyway.
                Select Case gintprnRYAKU
                    Case 0
                        If Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName) <> tmpCls Or stmp = 1 Then
                            If gintCColorFlg = 1 Then
                                ' The fstrMoji result is not trimmed here, unlike in the elective
                                ' branches. Any trailing padding is removed only by the next
                                ' entry's Trim, if there is a next entry.
                                strBAK = strBAK & " <font color=" & fstrRGBbColor(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).lngColor) & ">" & fstrMoji(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName, intLetters, 1) & "</font>"
                            Else
                                strBAK = strBAK & " " & fstrMoji(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName, intLetters, 1)
                            End If
                            tmpCls = Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName)
                        End If
                    Case 1
                        If Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName1) <> tmpCls Or stmp = 1 Then
                            If gintCColorFlg = 1 Then
                                strBAK = strBAK & " <font color=" & fstrRGBbColor(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).lngColor) & ">" & fstrMoji(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName1, intLetters, 1) & "</font>"
                            Else
                                strBAK = strBAK & " " & fstrMoji(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName1, intLetters, 1)
                            End If
                            tmpCls = Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName1)
                        End If
                    Case 2
                        If Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName2) <> tmpCls Or stmp = 1 Then
                            If gintCColorFlg = 1 Then
                                strBAK = strBAK & " <font color=" & fstrRGBbColor(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).lngColor) & ">" & fstrMoji(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName2, intLetters, 1) & "</font>"
                            Else
                                strBAK = strBAK & " " & fstrMoji(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName2, intLetters, 1)
                            End If
                            tmpCls = Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName2)
                        End If
                End Select
                ' Set after every regular entry, whether or not its name was written.
                stmp = 2
            End If
        Next i
        ' With a single entry, the leading space of a full-form first name stays in the result,
        ' because Trim only runs before entries 2 onward.
        fstrJSCH = strBAK
    End Function
    ''' <summary>
    ''' csv用授業名作成関数
    ''' </summary>
    Public Function fstrJSC(ByRef InNK As tblINDH2020, ByRef cntT As Integer, ByRef cntFLG As Integer) As String


        ' Same entry walk as fstrJSCH, with no colour tags. Elective text comes whole from
        ' fstrSenCSV in mode 3, and regular names use gintCSVRYAKU to pick the field.
        Dim strBAK As String = ""
        Dim tmpCls As String = ""
        Dim i As Integer
        Dim sNo As Integer
        Dim ps As Integer     '改行制御２        '2003/02/13Add
        Dim strSepa As String = ""
        Dim tmpW As String = ""
        Dim ip As Integer
        Dim stmp As Integer
        Dim inum As Integer
        Dim inumBAK As Integer = 0

        Dim intHOPTBAK As Integer = 0
        Dim ps1 As Integer

        ' 0 at start, 1 once fstrSenCSV has returned something other than sPH, 2 after each
        ' regular entry. It plays the part that stmp plays in fstrJSCH, but only for regular names
        ' that follow elective text.
        Dim intTHBAK As Integer = 0
        For i = 1 To InNK.IntNumZero
            If i > 1 Then strBAK = Trim(strBAK) & " "  '講座間にスペースを
            sNo = InNK.IntNKJH_AR(i).intNum '番号情報
            ip = InNK.IntNKJH_AR(i).intHOPT '非表示情報2004/06/29
            inum = InNK.IntNKJH_AR(i).intNum

            ps = InNK.IntNKJH_AR(i).intJnum '科目番号情報
            ps1 = InNK.IntNKJH_AR(i).intKnum '科目番号情報

            If ip > 29 Then
                ' As in fstrJSCH, consecutive entries sharing an intNum are expanded once, and a
                ' regular entry in between does not reset inumBAK.
                If inum <> inumBAK Then
                    inumBAK = inum
                    ' The text is appended exactly as returned, so its spacing and content depend
                    ' entirely on fstrSenCSV and on cntFLG and cntT.
                    tmpW = fstrSenCSV(inum, 3, ps1, cntFLG, cntT)
                    strBAK = strBAK & tmpW
                    ' A result equal to sPH leaves intTHBAK unchanged, so an elective that yields
                    ' only sPH does not by itself force the next regular name to be repeated.
                    If tmpW <> sPH Then intTHBAK = 1

                End If
            Else
                ' gintCSVRYAKU picks strName, strName1 or strName2. Any other value writes nothing
                ' for regular entries, although intTHBAK is still set to 2.
                Select Case gintCSVRYAKU
                    Case 0
                        ' tmpCls is set only by regular lessons. A name is printed when it differs
                        ' from the last regular lesson's name, or when elective classes were
                        ' written in between (intTHBAK = 1). Example: lesson A, an elective, then
                        ' lesson A gives A twice.
                        If Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName) <> tmpCls Or intTHBAK = 1 Then
                            strBAK = strBAK & " " & fstrMoji(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName, intLetters, 1)
                            tmpCls = Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName)
                        End If
                    Case 1
                        If Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName1) <> tmpCls Or intTHBAK = 1 Then
                            strBAK = strBAK & " " & fstrMoji(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName1, intLetters, 1)
                            tmpCls = Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName1)
                        End If
                    Case 2
                        If Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName2) <> tmpCls Or intTHBAK = 1 Then
                            strBAK = strBAK & " " & fstrMoji(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName2, intLetters, 1)
                            tmpCls = Trim(Class_Renamed(JUGYO(InNK.IntNKJH_AR(i).intNum).CRLT(0).intC).strName2)
                        End If
                End Select
                ' Set after every regular entry, so only electives written since the last regular
                ' entry force a repeat.
                intTHBAK = 2
            End If
        Next i
        fstrJSC = strBAK

    End Function
    ''' <summary>
    ''' Returns only the mode-4 fstrSenCSV text for the first entry's intNum and intKnum. Later
    ''' entries and regular-lesson names are not consulted, and entry 1 is read whatever IntNumZero
    ''' holds.
    ''' </summary>
    Public Function fstrSR(ByRef InNK As tblINDH2020, ByRef cntT As Integer, ByRef cntFLG As Integer) As String

        Dim sNo As Integer
        Dim ps1 As Integer

        Dim inum As Integer
        sNo = InNK.IntNKJH_AR(1).intNum '番号情報
        ps1 = InNK.IntNKJH_AR(1).intKnum '科目番号情報

        Dim strBAK As String

        ' Every result begins with sPH, so a call that added nothing can be detected by comparing
        ' with sPH alone.
        strBAK = sPH     '講座間にスペースを

        Dim tmpCls As String = ""
        Dim strSepa As String = ""
        Dim tmpW As String = ""
        ' Here sNo is the elective number itself, passed with ps1 and the caller's cntFLG and
        ' cntT.
        strBAK = strBAK & fstrSenCSV(sNo, 4, ps1, cntFLG, cntT)


        ' Equality means fstrSenCSV added no text, so the caller gets an empty string instead of a
        ' lone sPH.
        If strBAK = sPH Then
            strBAK = ""
        End If
        fstrSR = strBAK

    End Function

End Module
