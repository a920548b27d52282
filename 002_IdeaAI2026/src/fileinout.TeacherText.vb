' Reads and writes teacher records as comma-separated text lines. subTeachGetPP turns one line
' into a new tblTeach, appends it to the shared Teach array and raises the global counter
' gintTeach. subTeachPut writes the teachers listed in WKintPrnOptTeach back out in a
' twelve-column layout that subTeachGetPP reads column for column. Both depend on module-level
' state: Teach, gintTeach, gintKihon, GintGakkoFLG and WKintPrnOptTeach.
Imports VB = Microsoft.VisualBasic
Imports IdeaAI2026.prin


Partial Module fileinout
    ''' <summary>
    ''' Parses strAA, one text line, into a new record at Teach(gintTeach + 1); because strAA is
    ''' ByRef, the caller is left holding the cleaned line. When TEA_REF is a tblTeach, its iOPT.iNM
    ''' matrix and lngColor seed the new record in place of gintKihon and column 11; any other value
    ''' is ignored.
    ''' </summary>
    Public Sub subTeachGetPP(ByRef strAA As String, Optional ByRef TEA_REF As Object = Nothing)
        Dim i As Integer
        Dim pBuf() As String
        Dim pBufNum As Integer
        Dim WKINM(,) As Integer
        Dim tblTeachObj As tblTeach
        Dim sglColor As Integer
        If TEA_REF IsNot Nothing AndAlso TypeOf (TEA_REF) Is tblTeach Then
            tblTeachObj = TEA_REF
            WKINM = tblTeachObj.iOPT.iNM
            sglColor = tblTeachObj.lngColor

        End If
        ' Falls back to the base matrix when no template was passed or the template's matrix is
        ' Nothing.
        If (WKINM Is Nothing) Then WKINM = CType(gintKihon.iNM.Clone(), Integer(,))

        ' Tabs and double quotes, both ASCII and curly, are removed by splitting on them,
        ' rejoining with Join's default space and trimming. An inner mark becomes a space that
        ' stays in the field, so "Sato","S" becomes Sato , S, giving the fields "Sato " and " S".
        ' Quotes do not protect commas, so a comma inside quotes still splits.
        pBuf = Split(strAA, Chr(&H9))
        strAA = Trim(Join(pBuf))
        pBuf = Split(strAA, Chr(&H22))
        strAA = Trim(Join(pBuf))

        pBuf = Split(strAA, ChrW(&H201D))
        strAA = Trim(Join(pBuf))
        pBuf = Split(strAA, ChrW(&H201C))
        strAA = Trim(Join(pBuf))

        ' String.Split returns at least one element, so even an empty line yields pBufNum 0 and
        ' appends a record with an empty name.
        pBuf = strAA.Split(Chr(&H2C))
        pBufNum = UBound(pBuf)
        If pBufNum >= 0 Then
            ' The counter is raised before the array grows, so the new record's index equals the
            ' new count, which is also stored in intNum.
            gintTeach = gintTeach + 1
            ReDim Preserve Teach(gintTeach)
            Teach(gintTeach) = New tblTeach(gintKihon)
            Teach(gintTeach).intNum = gintTeach
            Teach(gintTeach).strZoku1 = ""
            Teach(gintTeach).strZoku2 = ""
            Teach(gintTeach).strZoku3 = ""
            Teach(gintTeach).strZoku4 = ""
            Teach(gintTeach).strZoku5 = ""
            Teach(gintTeach).strZoku6 = ""
            Teach(gintTeach).intRoom = 0
            ' Columns are: 0 name, 1 name1, 2 name2, 3 Zoku2, 4 Zoku1 (widened), 5 Zoku3, 6 Zoku4,
            ' 7 to 9 keyword or free text, 10 Zoku6, 11 colour.
            If (pBufNum >= 0) Then
                Teach(gintTeach).strName = pBuf(0)
                If (pBufNum >= 1) Then
                    Teach(gintTeach).strName1 = pBuf(1)
                    If (pBufNum >= 2) Then
                        Teach(gintTeach).strName2 = pBuf(2)
                        If (pBufNum >= 3) Then
                            Teach(gintTeach).strZoku2 = pBuf(3)
                            If (pBufNum >= 4) Then
                                ' Only this column is trimmed and converted to full-width
                                ' characters using the Japanese locale (1041); the other fields
                                ' keep any spaces left from quote removal.
                                Teach(gintTeach).strZoku1 = StrConv(Trim(pBuf(4)), VbStrConv.Wide, 1041)
                                If (pBufNum >= 5) Then
                                    Teach(gintTeach).strZoku3 = pBuf(5)
                                    If (pBufNum >= 6) Then
                                        Teach(gintTeach).strZoku4 = pBuf(6)
                                        If (pBufNum >= 7) Then
                                            ' Columns 7 to 9 are each searched for the keywords
                                            ' 非常勤, 連続可 and 休憩不要, which may sit together in one
                                            ' field as subTeachPut writes them. i records whether
                                            ' any keyword was found, and a field with none is
                                            ' treated as free text for strZoku6.
                                            i = 0
                                            If InStr(pBuf(7), "非常勤") <> 0 Then
                                                Teach(gintTeach).strZoku5 = "非常勤"
                                                i = 1
                                            End If
                                            If InStr(pBuf(7), "連続可") <> 0 Then
                                                Teach(gintTeach).optRENZOK = 1
                                                i = 1
                                            End If
                                            If InStr(pBuf(7), "休憩不要") <> 0 Then
                                                Teach(gintTeach).opt1JKN = 1
                                                i = 1
                                            End If
                                            ' Column 7 replaces strZoku6, while columns 8 and 9
                                            ' append to it without a separator.
                                            If i = 0 Then Teach(gintTeach).strZoku6 = pBuf(7)
                                            If (pBufNum >= 8) Then
                                                i = 0
                                                If InStr(pBuf(8), "非常勤") <> 0 Then
                                                    Teach(gintTeach).strZoku5 = "非常勤"
                                                    i = 1
                                                End If
                                                If InStr(pBuf(8), "連続可") <> 0 Then
                                                    Teach(gintTeach).optRENZOK = 1
                                                    i = 1
                                                End If
                                                If InStr(pBuf(8), "休憩不要") <> 0 Then
                                                    Teach(gintTeach).opt1JKN = 1
                                                    i = 1
                                                End If
                                                If i = 0 Then Teach(gintTeach).strZoku6 = Teach(gintTeach).strZoku6 & pBuf(8)
                                                If (pBufNum >= 9) Then
                                                    i = 0
                                                    If InStr(pBuf(9), "非常勤") <> 0 Then
                                                        Teach(gintTeach).strZoku5 = "非常勤"
                                                        i = 1
                                                    End If
                                                    If InStr(pBuf(9), "連続可") <> 0 Then
                                                        Teach(gintTeach).optRENZOK = 1
                                                        i = 1
                                                    End If
                                                    If InStr(pBuf(9), "休憩不要") <> 0 Then
                                                        Teach(gintTeach).opt1JKN = 1
                                                        ' Only a 休憩不要 in column 9, where subTeachPut writes
                                                        ' its flags, also forces optNJKN to zero or below;
                                                        ' the same keyword in column 7 or 8 sets opt1JKN
                                                        ' alone.
                                                        Teach(gintTeach).optNJKN = -Math.Abs(Teach(gintTeach).optNJKN)
                                                        i = 1
                                                    End If
                                                    If i = 0 Then Teach(gintTeach).strZoku6 = Teach(gintTeach).strZoku6 & pBuf(9)
                                                    If (pBufNum >= 10) Then
                                                        ' Column 10 overwrites whatever columns 7 to 9
                                                        ' gathered. subTeachPut writes strZoku6 to both
                                                        ' column 8 and column 10, so this keeps the value
                                                        ' from being doubled when read back.
                                                        Teach(gintTeach).strZoku6 = pBuf(10)
                                                        ' Column 11 is the colour that subTeachPut writes.
                                                        If pBufNum >= 11 AndAlso Not TypeOf TEA_REF Is tblTeach Then Integer.TryParse(pBuf(11), sglColor)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' These are set for every record, however many columns the line had.
            Teach(gintTeach).intLEN = 1
            Teach(gintTeach).intSchool = GintGakkoFLG

            ' Each record gets its own copy of the matrix, so changing one teacher's iNM leaves
            ' the template and gintKihon untouched.
            Teach(gintTeach).iOPT.iNM = CType(WKINM.Clone(), Integer(,))

            ' The colour is 0 when there is no template and column 11 is missing; a column 11 that
            ' fails to parse also leaves 0, because TryParse writes 0 on failure.
            Teach(gintTeach).lngColor = sglColor

            ' Missing short names default from strName: name1 to the trimmed name and name2 to its
            ' half-width form, so a one-column line still yields display names.
            If Trim(Teach(gintTeach).strName1) = "" Then
                Teach(gintTeach).strName1 = Trim(Teach(gintTeach).strName)
            End If
            If Trim(Teach(gintTeach).strName2) = "" Then
                Teach(gintTeach).strName2 = StrConv(Trim(Teach(gintTeach).strName), VbStrConv.Narrow, 1041)
            End If


        End If
    End Sub

    ''' <summary>
    ''' Writes one comma-joined line of twelve fields per teacher whose index is listed in
    ''' WKintPrnOptTeach. Entry 0's iNum holds the count, and entries 1 to that count hold Teach
    ''' indexes.
    ''' </summary>
    Sub subTeachPut(ByVal sFilename As String)
        Dim sFtPATH As String = fstrGetPathName(fstrPathFlg.FTEA, sFilename)
        ' An empty resolved path ends the routine before any file or directory state is touched.
        If (sFtPATH = "") Then Exit Sub
        ' The current directory is saved so both the normal exit and the error exit can restore
        ' it.
        Dim PathSave As String = CurDir()
        On Error GoTo ERROR_OPEN
        Dim j As Integer
        Dim iTeaNo As Integer
        Dim ifile As Integer = FreeFile()
        FileOpen(ifile, sFtPATH, OpenMode.Output)
        ' Once the file is open, errors go to the write handler instead of the open handler; both
        ' then resume at OPEN_ERR.
        On Error GoTo WriteError
        Dim sBufLine As String
        Dim sBuf(11) As String
        If WKintPrnOptTeach(0).iNum > 0 Then
            For j = 1 To WKintPrnOptTeach(0).iNum
                iTeaNo = WKintPrnOptTeach(j).iNum
                ' Clearing the buffer on each pass drops the previous teacher's fields; Join
                ' writes Nothing elements as empty text.
                Array.Clear(sBuf, 0, sBuf.Length)
                sBuf(0) = Trim(Teach(iTeaNo).strName)
                sBuf(1) = Trim(Teach(iTeaNo).strName1)
                sBuf(2) = Trim(Teach(iTeaNo).strName2)
                sBuf(3) = Trim(Teach(iTeaNo).strZoku2)
                sBuf(4) = Trim(Teach(iTeaNo).strZoku1)
                sBuf(5) = Trim(Teach(iTeaNo).strZoku3)
                sBuf(6) = Trim(Teach(iTeaNo).strZoku4)
                sBuf(7) = Trim(Teach(iTeaNo).strZoku5)
                sBuf(11) = CStr(Teach(iTeaNo).lngColor)
                ' 常勤 is written as an empty column 7, which the reader treats as free text with no
                ' keyword.
                If sBuf(7) = "常勤" Then
                    sBuf(7) = ""
                End If
                sBuf(8) = Trim(Teach(iTeaNo).strZoku6)

                ' Flags are concatenated without a separator, for example 非常勤休憩不要; the reader
                ' finds each one with InStr, so no delimiter is needed.
                sBuf(9) = ""
                If Teach(iTeaNo).strZoku5 = "非常勤" Then
                    sBuf(9) = sBuf(9) & "非常勤"
                End If
                If Teach(iTeaNo).optRENZOK = 1 Then
                    sBuf(9) = sBuf(9) & "連続可"
                End If
                If Teach(iTeaNo).opt1JKN = 1 Then
                    sBuf(9) = sBuf(9) & "休憩不要"
                End If
                sBuf(10) = Trim(Teach(iTeaNo).strZoku6)

                ' Fields are joined unquoted, and the reader splits on every comma, so a comma
                ' inside a value moves the later columns when read back.
                sBufLine = Join(sBuf, ",")

                PrintLine(ifile, sBufLine)
            Next
        End If

        FileClose(ifile)
        ChDir(PathSave)
        ' The confirmation appears only when prin.GBolTextFile is set.
        If (prin.GBolTextFile) Then MessageBox.Show(mdi2020.Instance, "先生名などのデータを書き出しました", "先生名出力")
        On Error GoTo 0
        Exit Sub

' Both handlers report the problem and then jump to the shared cleanup, which closes the file
' number and restores the saved directory.
WriteError:
        MessageBox.Show(mdi2020.Instance, "先生データファイルが書き込めません。", "先生データファイル書き込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume OPEN_ERR
ERROR_OPEN:
        MessageBox.Show(mdi2020.Instance, sFtPATH & "ファイルが開けません。", "先生ファイルオープンエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume OPEN_ERR
OPEN_ERR:
        FileClose(ifile)

        ChDir(PathSave)
        On Error GoTo 0
    End Sub

End Module
