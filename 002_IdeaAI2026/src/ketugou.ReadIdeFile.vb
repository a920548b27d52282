' Loads a timetable data file into the module-wide master tables. Files with the .idex extension
' go to funGetIdexFileM, and any other file is read as comma-separated text in Shift-JIS. The
' whole file is read into memory and split into rows in RDAT, and a single cursor, pos, walks
' forward through a fixed series of sections: header, options, CLASS:, ROOM:, LESSON:, TEACH:,
' SJYUGYO: and JUGYO:. Each tag row carries the count that drives the following loop, and later
' sections check their class, room, lesson and teacher references against counts already loaded,
' so the section order matters. A Static flag blocks overlapping loads, read failures can be
' retried through GoTo, and parse failures are shown in a message box and returned as Err.Number.
Imports System.IO

Partial Module ketugou

#Region "ファイル入力"

    ''' <summary>
    ''' Returns 0 after a complete load and 1 when an earlier text load still holds the guard. It
    ''' returns 55 when the user declines a retry, the .idex loader's own result for .idex files,
    ''' and otherwise the Err.Number of the failure.
    ''' </summary>
    Public Function funGetIdeFileM(ByRef FileName As String) As Integer
        Dim rtFLG As Integer
        Dim RDAT() As String, typ As Integer
        Dim tMode As Integer, cPos As Integer, tBF() As Char
        Dim DATLEN As Integer
        ' Static, so its value survives between calls; it is True while a text load is running and
        ' makes an overlapping call return at once.
        Static typFLG As Boolean
        rtFLG = 0
        '--指定されたファイルの拡張子をチェック
        If Path.GetExtension(FileName) = ".idex" Then
            rtFLG = funGetIdexFileM(FileName)
            GoTo Exit_be1
        End If

        ' Sized to 49 characters, but it is replaced wholesale before each use in the SJYUGYO
        ' section.
        ReDim tBF(48) '-----------フレーム

        ' Runs before the re-entry check, so it also runs on a call that is then refused with 1.
        Call LearningClear()

        Dim dLine As String = ""
        ' rtFLG is 1 only for the refused case; once the guard is taken it is reset to 0.
        rtFLG = 1
        If typFLG = True Then GoTo Exit_be1 '---２重動作防止
        typFLG = True

        '-------Ａ．ヘッダーデータファイルオープン
        rtFLG = 0

' Retry target for the read errors below; jumping here re-reads the whole file from the beginning.
Retry_LOAD:
        '--iex古い形式を読み込む（Shift-JIS)
        Try
            'シフト JIS で開く
            Using sr As StreamReader = New StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
                '末尾まで読み込む
                dLine = sr.ReadToEnd()
            End Using

            ' Double quotes are removed everywhere and LF characters dropped, then splitting on CR
            ' gives one element per row; CRLF and bare-CR endings both work, while a file with
            ' only LF endings comes through as one row.
            dLine = dLine.Replace("""", "")
            dLine = dLine.Replace(ChrW(&HA), "")    'linefeed/改行　を除去  
            RDAT = dLine.Split(ChrW(&HD))
            Call GC.Collect()
        Catch ex As Exception
            ' Each read failure clears the guard first; the retry branches that jump back either
            ' keep it cleared (the network-drive branch) or set it again.
            typFLG = False
            If TypeOf ex Is FileNotFoundException Then
                rtFLG = Err.Number
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo Exit_be1
            ElseIf TypeOf ex Is DirectoryNotFoundException Then
                ' On Yes, TryNETDrive is tried with the file name and the read is retried whether
                ' or not it succeeds; on No, 55 is returned.
                If MessageBox.Show(mdi2020.Instance, "フォルダが見つかりません。" & ControlChars.CrLf & "再試行しますか？", "ファイルアクセスエラー", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Yes Then
                    If TryNETDrive(FileName) Then
                        GoTo Retry_LOAD ' ネットワークドライブ接続を試みた後リトライ
                    Else
                        typFLG = True
                        GoTo Retry_LOAD
                    End If
                Else
                    MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    rtFLG = 55
                    GoTo Exit_be1
                End If
            ElseIf TypeOf ex Is System.IO.IOException Then      ' READ only or Protected ?
                If MessageBox.Show(mdi2020.Instance, ex.Message.ToString & ControlChars.CrLf & "再試行しますか？", "ファイルアクセスエラー", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Yes Then
                    typFLG = True
                    GoTo Retry_LOAD
                Else
                    rtFLG = 55
                    GoTo Exit_be1
                End If
            ElseIf TypeOf ex Is UnauthorizedAccessException Then
                rtFLG = Err.Number
                MessageBox.Show(mdi2020.Instance, ex.Message, "ファイルアクセスエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo Exit_be1
            Else
                ' Remaining exceptions are mapped by Err.Number to a message; 70 and 68/71 offer a
                ' retry that resets rtFLG to 0 before jumping back.
                rtFLG = Err.Number
                Select Case Err.Number
                    Case 61
                        MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case 62
                        MessageBox.Show(mdi2020.Instance, "時間割データが壊れています。正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case 70
                        If MessageBox.Show(mdi2020.Instance, "ディスクが準備されていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                            rtFLG = 0
                            typFLG = True
                            GoTo Retry_LOAD
                        Else
                            GoTo Exit_be1
                        End If
                    ' On Cancel this case falls through to the jump below, so the error number is
                    ' returned.
                    Case 68, 71
                        If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                            rtFLG = 0
                            typFLG = True
                            GoTo Retry_LOAD
                        End If
                    Case Else
                        MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Select
                GoTo Exit_be1
            End If
        End Try

        ' Parsing phase: any exception here, such as a missing row, a row with too few fields or a
        ' failed conversion, goes to the Catch at the end, which reports it and returns
        ' Err.Number.
        Try
            Dim dat0() As String
            ' Row 0 is the file signature: field 0 must equal 2000 under implicit numeric
            ' comparison, or error 1098 is raised; fields 3 and 4 hold the saved date and time.
            dat0 = RDAT(0).Split(CChar(","))
            If dat0(0) <> 2000 Then Err.Raise(1098)
            Define.gSavedDate = CDate(dat0(3))
            Define.gSavedTime = CDate(dat0(4))

            Dim dat1() As String
            dat1 = RDAT(1).Split(CChar(","))
            ' Every section tag row is checked this way; a mismatch raises 1099, reported as a
            ' file not made by this program.
            If dat1(0) <> "HEAD:" Then Err.Raise(1099)

            Dim i As Integer
            Dim dat2() As String
            dat2 = RDAT(2).Split(CChar(","))

            ' Row 2 holds six numeric values for MintGakko(1) to MintGakko(6), followed by a name
            ' in field 6.
            MstrGName = dat2(6)
            For i = 0 To 5
                MintGakko(i + 1) = CShort(dat2(i))
            Next i

            Dim dat3() As String
            dat3 = RDAT(3).Split(CChar(","))
            MstrJName = dat3(0)
            MintHiruyasumi = CShort(dat3(1))

            Dim dat4() As String
            dat4 = RDAT(4).Split(CChar(","))
            MintDay = CShort(dat4(0))
            ' Fields 1 to 14 go to MstrDay(1) to MstrDay(14) and index 0 is left alone, so the row
            ' needs at least 15 fields; row 5 does the same with 16 hour labels.
            Array.Copy(dat4, 1, MstrDay, 1, 14)

            Dim dat5() As String
            dat5 = RDAT(5).Split(CChar(","))
            MintHour = CShort(dat5(0))
            Array.Copy(dat5, 1, MstrHour, 1, 16)

            ' Row 6 is a packed option string, expanded by fstrMiNMExpand.
            MintKihon = fstrMiNMExpand(RDAT(6))

            Dim dat7() As String
            dat7 = RDAT(7).Split(CChar(","))
            Dim dat7i As String
            dat7i = dat7(0)
            If dat7i <> "OPTION:" Then Err.Raise(1099)

            Dim dat8() As String
            dat8 = RDAT(8).Split(CChar(","))
            ' Row 8 holds the highest index, not a count: the loop reads MintOPTKamMAX + 1 rows
            ' from row 9 on. For example, a value of 2 reads rows 9, 10 and 11, each giving
            ' MintOPTKam(0..3, i), and leaves pos at 11.
            MintOPTKamMAX = CShort(dat8(0))

            Dim pos As Integer
            For i = 0 To MintOPTKamMAX
                pos = 9 + i
                Dim dum(3) As String
                dum = RDAT(pos).Split(CChar(","))
                For typ = 0 To 3
                    MintOPTKam(typ, i) = CShort(dum(typ))
                Next typ
            Next i
            Dim blnLESSON As Integer

            Dim dum0(1) As String
            ' The two rows after the option table are consumed so that pos lands on the CLASS: tag
            ' row; the first field of the second one is kept in blnLESSON.
            pos = pos + 1
            dum0 = RDAT(pos).Split(CChar(","))

            Dim dum1(1) As String
            pos = pos + 1
            dum1 = RDAT(pos).Split(CChar(","))

            blnLESSON = CInt(dum1(0))

            pos = pos + 1
            dum1 = RDAT(pos).Split(CChar(","))
            dat7i = dum1(0)
            ' Tag rows have the form TAG:,n. The array is sized n + 1 and the loop runs 0 to n, so
            ' n + 1 records are read including index 0, each spanning three rows.
            MintClass = CShort(dum1(1))
            If dat7i <> "CLASS:" Then Err.Raise(1099)
            ' Preserve keeps earlier contents before FixClass is applied; FixClass is also applied
            ' to MRoom below.
            ReDim Preserve MClass(MintClass + 1)
            FixClass(MClass)
            For i = 0 To MintClass
                pos = pos + 1
                Dim dum2(4) As String
                dum2 = RDAT(pos).Split(CChar(","))

                ' Record row 1 gives number, three name variants and a school flag converted by
                ' GakkoFLG_to_Int; row 2 gives room, length and three attribute strings; row 3
                ' gives lock value and packed option string.
                MClass(i).intNum = CInt(dum2(0))
                MClass(i).strName = dum2(1)
                MClass(i).strName1 = dum2(2)
                MClass(i).strName2 = dum2(3)
                If dum2(4) IsNot Nothing Then
                    MClass(i).intSchool = GakkoFLG_to_Int(dum2(4))
                End If

                pos = pos + 1
                dum2 = RDAT(pos).Split(CChar(","))

                MClass(i).intRoom = CInt(dum2(0))
                MClass(i).intLEN = CInt(dum2(1))
                MClass(i).strZoku1 = dum2(2)
                MClass(i).strZoku2 = dum2(3)
                MClass(i).strZoku3 = dum2(4)

                pos = pos + 1
                dum2 = RDAT(pos).Split(CChar(","))
                MClass(i).iLock = CInt(dum2(0))
                MClass(i).strZoku4 = ""
                MClass(i).iOPT = fstrMiNMExpand(dum2(1))
                ' Colour and print order are derived from the expanded options; option cell (0, 7)
                ' equal to 2 sets optMASK to 1, any other value sets 0.
                Call ilColorJunCONV(MClass(i).iOPT, MClass(i).lngColor, _
                                    MClass(i).intPRTJun)
                If MClass(i).iOPT.iNM(0, 7) = 2 Then
                    MClass(i).optMASK = 1
                Else
                    MClass(i).optMASK = 0
                End If
            Next i
            ' Index 0 is a blank placeholder: the names read for it are cleared, and every table
            ' below does the same.
            MClass(0).strName = ""
            MClass(0).strName1 = ""
            MClass(0).strName2 = ""

            pos = pos + 1
            dum1 = RDAT(pos).Split(CChar(","))
            MintRoom = CShort(dum1(1))
            If dum1(0) <> "ROOM:" Then Err.Raise(1099)
            ReDim Preserve MRoom(MintRoom + 1)
            FixClass(MRoom)
            For i = 0 To MintRoom
                pos = pos + 1
                Dim dum3(4) As String
                dum3 = RDAT(pos).Split(CChar(","))

                MRoom(i).intNum = CInt(dum3(0))
                MRoom(i).strName = dum3(1)
                MRoom(i).strName1 = dum3(2)
                MRoom(i).strName2 = dum3(3)
                If dum3(4) IsNot Nothing Then
                    MRoom(i).intSchool = GakkoFLG_to_Int(CStr(dum3(4)))
                End If

                pos = pos + 1
                dum3 = RDAT(pos).Split(CChar(","))

                MRoom(i).intRoom = CInt(dum3(0))
                MRoom(i).intLEN = CInt(dum3(1))
                MRoom(i).strZoku1 = dum3(2)
                MRoom(i).strZoku2 = dum3(3)
                MRoom(i).strZoku3 = dum3(4)

                pos = pos + 1
                dum3 = RDAT(pos).Split(CChar(","))
                MRoom(i).iLock = CInt(dum3(0))
                MRoom(i).strZoku4 = ""
                MRoom(i).iOPT = fstrMiNMExpand(dum3(1))
                Call ilColorJunCONV(MRoom(i).iOPT, MRoom(i).lngColor, _
                                    MRoom(i).intPRTJun)

            Next i
            MRoom(0).strName = ""
            MRoom(0).strName1 = ""
            MRoom(0).strName2 = ""

            ' The placeholder room's length is 20 when gSPFlg2 is positive, else 1; the same flag
            ' later decides whether a bad room reference invalidates a placement.
            If Define.gSPFlg2 > 0 Then
                MRoom(0).intLEN = 20
            Else
                MRoom(0).intLEN = 1
            End If

            pos = pos + 1
            dum1 = RDAT(pos).Split(CChar(","))

            MintLesson = CShort(dum1(1))
            If dum1(0) <> "LESSON:" Then Err.Raise(1099)
            ' Unlike the other tables, MLesson is re-dimensioned without Preserve, so it starts
            ' empty before FixLesson.
            ReDim MLesson(MintLesson + 1)
            FixLesson(MLesson)
            For i = 0 To MintLesson
                pos = pos + 1
                Dim dum4(4) As String
                dum4 = RDAT(pos).Split(CChar(","))

                MLesson(i).intNum = CInt(dum4(0))
                MLesson(i).strName = dum4(1)
                MLesson(i).strName1 = dum4(2)
                MLesson(i).strName2 = dum4(3)
                If dum4(4) IsNot Nothing Then
                    MLesson(i).intSchool = GakkoFLG_to_Int(CStr(dum4(4)))
                End If

                pos = pos + 1
                dum4 = RDAT(pos).Split(CChar(","))
                MLesson(i).intRoom = CInt(dum4(0))
                MLesson(i).intLEN = CInt(dum4(1))
                MLesson(i).strZoku1 = dum4(2)
                MLesson(i).strZoku2 = dum4(3)
                MLesson(i).strZoku3 = dum4(4)

                pos = pos + 1
                dum4 = RDAT(pos).Split(CChar(","))

                MLesson(i).iLock = CInt(dum4(0))
                ' A room index above the loaded room count becomes 0, which relies on the ROOM:
                ' section being read first.
                If MLesson(i).intRoom > MintRoom Then MLesson(i).intRoom = 0
                MLesson(i).iOPT = fstrMiNMExpand(dum4(1))
                Call ilColorJunCONV(MLesson(i).iOPT, MLesson(i).lngColor, _
                                    MLesson(i).intPRTJun)

                ' Lesson flags come from option row 0. Cells 7, 6 and 4 are stored minus one and
                ' kept only if 0 or 1: a stored 2 gives 1, a 1 gives 0, and 0 or 3 fall outside
                ' and also give 0. Cell 5 equal to 2 sets optMASK, and cell 8 is copied to
                ' intNOCount.
                MLesson(i).intNOCount = MLesson(i).iOPT.iNM(0, 8)
                MLesson(i).int2PDay = MLesson(i).iOPT.iNM(0, 7) - 1
                If MLesson(i).int2PDay < 0 Or MLesson(i).int2PDay > 1 Then MLesson(i).int2PDay = 0
                MLesson(i).int2DayRun = MLesson(i).iOPT.iNM(0, 6) - 1
                If MLesson(i).int2DayRun < 0 Or MLesson(i).int2DayRun > 1 Then MLesson(i).int2DayRun = 0
                If MLesson(i).iOPT.iNM(0, 5) = 2 Then
                    MLesson(i).optMASK = 1
                Else
                    MLesson(i).optMASK = 0
                End If
                MLesson(i).int2NoAFTN = MLesson(i).iOPT.iNM(0, 4) - 1
                If MLesson(i).int2NoAFTN < 0 Or MLesson(i).int2NoAFTN > 1 Then MLesson(i).int2NoAFTN = 0
            Next i
            MLesson(0).strName = ""
            MLesson(0).strName1 = ""
            MLesson(0).strName2 = ""

            Dim intTMax As Integer
            pos = pos + 1
            dum1 = RDAT(pos).Split(CChar(","))

            MintTeach = CShort(dum1(1))
            If dum1(0) <> "TEACH:" Then Err.Raise(1099)
            ReDim Preserve MTeach(MintTeach + 1)
            FixTeach(MTeach)
            intTMax = MintTeach

            For i = 0 To intTMax
                pos = pos + 1
                Dim dum5(4) As String
                dum5 = RDAT(pos).Split(CChar(","))

                MTeach(i).intNum = CInt(dum5(0))
                MTeach(i).strName = dum5(1)
                MTeach(i).strName1 = dum5(2)
                MTeach(i).strName2 = dum5(3)
                ' Rows with more than five fields carry the school as a plain number in field 5;
                ' otherwise the flag in field 4 is converted as for the other tables.
                If dum5.Length > 5 Then
                    MTeach(i).intSchool = CInt(dum5(5))
                Else
                    If dum5(4) IsNot Nothing Then
                        MTeach(i).intSchool = GakkoFLG_to_Int(CStr(dum5(4)))
                    End If
                End If

                pos = pos + 1
                Dim dum6(7) As String
                dum6 = RDAT(pos).Split(CChar(","))

                MTeach(i).intRoom = CInt(dum6(0))
                MTeach(i).intLEN = CInt(dum6(1))
                MTeach(i).strZoku1 = dum6(2)
                MTeach(i).strZoku2 = dum6(3)
                MTeach(i).strZoku3 = dum6(4)
                MTeach(i).strZoku4 = dum6(5)
                MTeach(i).strZoku5 = dum6(6)
                ' Field 7 is read by position: character 1 through Val gives opt1JKN (0 if not a
                ' digit), character 2 gives optONAJ with '-' meaning 0, characters 3 and 4 give
                ' optNJKN, and anything from character 5 goes to strZoku6. For example, "2-05AB"
                ' yields 2, 0, 5 and "AB"; a string shorter than four characters sets only
                ' opt1JKN.
                Dim opt1 As String
                opt1 = dum6(7)

                MTeach(i).opt1JKN = 0
                MTeach(i).strZoku6 = ""
                'ここは、条件で
                If opt1 <> "" Then
                    MTeach(i).opt1JKN = CInt(Val(Left(opt1, 1)))
                    If Len(opt1) < 4 Then GoTo EXIT_K_OP
                    If Mid(opt1, 2, 1) <> "-" Then
                        MTeach(i).optONAJ = CShort(Mid(opt1, 2, 1))
                    Else
                        MTeach(i).optONAJ = 0
                    End If
                    If Len(opt1) < 4 Then GoTo EXIT_K_OP
                    MTeach(i).optNJKN = CShort(Mid(opt1, 3, 2))

                    If Len(opt1) > 4 Then
                        MTeach(i).strZoku6 = Mid(opt1, 5)
                    End If
EXIT_K_OP:
                End If

                pos = pos + 1
                Dim dum7(4) As String
                dum7 = RDAT(pos).Split(CChar(","))
                MTeach(i).optRENZOK = CInt(dum7(0))
                MTeach(i).optMAX = CInt(dum7(1))
                MTeach(i).optMASK = CInt(dum7(2))
                MTeach(i).iLock = CInt(dum7(3))
                ' optRENBRK is not read from the file; every teacher gets 1 on load.
                MTeach(i).optRENBRK = 1
                MTeach(i).iOPT = fstrMiNMExpand(dum7(4))

                ' A zero length becomes 1. The room field is checked against the class count, not
                ' the room count; a value above it or not positive becomes 0, and strZoku3 is
                ' cleared with it.
                If MTeach(i).intLEN = 0 Then MTeach(i).intLEN = 1
                If MTeach(i).intRoom > MintClass Or MTeach(i).intRoom <= 0 Then
                    MTeach(i).intRoom = 0
                    MTeach(i).strZoku3 = ""
                End If

                Call ilColorJunCONV(MTeach(i).iOPT, MTeach(i).lngColor, _
                                    MTeach(i).intPRTJun)
            Next i
            MTeach(0).strName = ""
            MTeach(0).strName1 = ""
            MTeach(0).strName2 = ""
            ' The placeholder teacher's length is 10 when gSPFlg is positive, else 1; gSPFlg also
            ' decides below whether a bad teacher reference invalidates a placement.
            If Define.gSPFlg > 0 Then
                MTeach(0).intLEN = 10
            Else
                MTeach(0).intLEN = 1
            End If

            pos = pos + 1
            dum1 = RDAT(pos).Split(CChar(","))
            MintSJyugyo = CShort(dum1(1))
            If dum1(0) <> "SJYUGYO:" Then Err.Raise(1099)
            ' Each group has a name row, a lock/option row, a row with the highest member index,
            ' member rows 0 to that index, a row with the placement count, then one row per
            ' placement. tMode starts at 0 for each group and becomes 1 when a member reference is
            ' invalid.
            ReDim Preserve MSentaku(MintSJyugyo + 1)
            Call InitTbGOUDO(MSentaku)
            For i = 0 To MintSJyugyo
                tMode = 0

                pos = pos + 1
                Dim dum8(3) As String
                dum8 = RDAT(pos).Split(CChar(","))

                MSentaku(i).intNum = CInt(dum8(0))
                MSentaku(i).strName = dum8(1)
                MSentaku(i).strName1 = dum8(2)
                MSentaku(i).strName2 = dum8(3)

                ' Empty short names fall back to the full name.
                If Trim(MSentaku(i).strName1) = "" Then MSentaku(i).strName1 = MSentaku(i).strName
                If Trim(MSentaku(i).strName2) = "" Then MSentaku(i).strName2 = MSentaku(i).strName
                pos = pos + 1
                dum8 = RDAT(pos).Split(CChar(","))
                MSentaku(i).iLock = CInt(dum8(0))

                ' The option grid is a clone of the expanded array, so each group keeps its own
                ' copy.
                MSentaku(i).iOPT = CType(fstrMiNMExpand(dum8(1)).iNM.Clone, Integer(,))

                pos = pos + 1
                ' This row contains only the highest member index; members 0 through it are read,
                ' so a value of 3 reads four rows.
                MSentaku(i).intCRLTMAX = CInt(RDAT(pos))
                For j As Integer = 0 To MSentaku(i).intCRLTMAX
                    MSentaku(i).JName(0) = ""
                    ' JName(0) and the name buffer are reset at the start of every member pass;
                    ' the buffer is then replaced by field 5 of the row.
                    tBF = CType("                 ", Char())

                    pos = pos + 1
                    dum8 = RDAT(pos).Split(CChar(","))
                    MSentaku(i).CRLT(j).intC = CInt(dum8(0))
                    MSentaku(i).CRLT(j).intL = CInt(dum8(1))
                    MSentaku(i).CRLT(j).intR = CInt(dum8(2))
                    MSentaku(i).CRLT(j).intT = CInt(dum8(3))
                    ' jFlg is brought to exactly 33 characters: shorter values are padded with
                    ' spaces, NUL characters become spaces, and longer values are cut to indices 0
                    ' to 32 by the ReDim Preserve.
                    MSentaku(i).CRLT(j).jFlg = CStr(dum8(4)).PadRight(33).Replace(ControlChars.NullChar, " "c).ToCharArray
                    If MSentaku(i).CRLT(j).jFlg Is Nothing Then
                        MSentaku(i).CRLT(j).jFlg = New Char(32) {}
                    ElseIf MSentaku(i).CRLT(j).jFlg.Length <> 33 Then
                        ReDim Preserve MSentaku(i).CRLT(j).jFlg(32)
                    End If

                    tBF = CType(dum8(5), Char())
                    ' Member 0 is not checked. For later members, a reference outside 1 to its
                    ' table's count becomes 0; a bad class or lesson always marks the group
                    ' invalid, while a bad room or teacher does so only when gSPFlg2 or gSPFlg,
                    ' respectively, is not positive.
                    If j > 0 Then
                        If MSentaku(i).CRLT(j).intC > MintClass Or MSentaku(i).CRLT(j).intC <= 0 Then
                            MSentaku(i).CRLT(j).intC = 0
                            tMode = 1
                        End If
                        If MSentaku(i).CRLT(j).intR > MintRoom Or MSentaku(i).CRLT(j).intR <= 0 Then
                            MSentaku(i).CRLT(j).intR = 0
                            If Define.gSPFlg2 <= 0 Then tMode = 1
                        End If
                        If MSentaku(i).CRLT(j).intL > MintLesson Or MSentaku(i).CRLT(j).intL <= 0 Then
                            MSentaku(i).CRLT(j).intL = 0
                            tMode = 1
                        End If
                        If MSentaku(i).CRLT(j).intT > MintTeach Or MSentaku(i).CRLT(j).intT <= 0 Then
                            MSentaku(i).CRLT(j).intT = 0
                            If Define.gSPFlg <= 0 Then tMode = 1
                        End If

                        ' A trimmed name longer than 16 characters is cut by position on the
                        ' untrimmed field: characters 1-16 to JName, 17-32 to JName1, 33 onward to
                        ' JName2, with empty parts falling back to JName. For example, a
                        ' 20-character name gives JName its first 16 characters, JName1 the last
                        ' 4, and JName2 a copy of JName. Shorter names fill all three.
                        If Len(Trim(New String(tBF))) > 16 Then
                            MSentaku(i).JName(j) = fileinout.fstrCRcut(Trim(Mid$(New String(tBF), 1, 16)), 0)
                            MSentaku(i).JName1(j) = fileinout.fstrCRcut(Trim(Mid$(New String(tBF), 17, 16)), 0)
                            If Trim(MSentaku(i).JName1(j)) = "" Then MSentaku(i).JName1(j) = MSentaku(i).JName(j)
                            MSentaku(i).JName2(j) = fileinout.fstrCRcut(Trim(Mid$(New String(tBF), 33)), 0)
                            If Trim(MSentaku(i).JName2(j)) = "" Then MSentaku(i).JName2(j) = MSentaku(i).JName(j)
                        Else
                            MSentaku(i).JName(j) = fileinout.fstrCRcut(Trim(CStr(New String(tBF))), 0)
                            MSentaku(i).JName1(j) = fileinout.fstrCRcut(Trim(CStr(New String(tBF))), 0)
                            MSentaku(i).JName2(j) = fileinout.fstrCRcut(Trim(CStr(New String(tBF))), 0)
                        End If
                    End If
                    ' intG is cleared for every member, including member 0.
                    MSentaku(i).CRLT(j).intG = 0
                Next j
                MSentaku(i).intGroupMax = 1
                ' Since JName(0) is cleared in each member pass, a label is chosen from the group
                ' name: names ending in 会議, 科会, 年会, 部会 or 委員会 get 会議, names ending in 実習 get 実習,
                ' names starting with 総合 get 総合, and the rest get 同時展開. The padding keeps Right
                ' and Left valid for names shorter than the suffix.
                If Trim(MSentaku(i).JName(0)) = "" Then
                    If Right("  " & Trim(MSentaku(i).strName), 2) = "会議" _
                       Or Right("  " & Trim(MSentaku(i).strName), 2) = "科会" _
                       Or Right("  " & Trim(MSentaku(i).strName), 2) = "年会" _
                       Or Right("  " & Trim(MSentaku(i).strName), 2) = "部会" _
                       Or Right("  　" & Trim(MSentaku(i).strName), 3) = "委員会" Then
                        MSentaku(i).JName(0) = "会議"
                        MSentaku(i).JName1(0) = "会議"
                        MSentaku(i).JName2(0) = "会議"
                    ElseIf Right("  " & Trim(MSentaku(i).strName), 2) = "実習" Then
                        MSentaku(i).JName(0) = "実習"
                        MSentaku(i).JName1(0) = "実習"
                        MSentaku(i).JName2(0) = "実習"
                    ElseIf Left(Trim(MSentaku(i).strName) & "  ", 2) = "総合" Then
                        MSentaku(i).JName(0) = "総合"
                        MSentaku(i).JName1(0) = "総合"
                        MSentaku(i).JName2(0) = "総合"
                    Else
                        MSentaku(i).JName(0) = "同時展開"
                        MSentaku(i).JName1(0) = "同時展開"
                        MSentaku(i).JName2(0) = "同時展開"
                    End If
                End If

                pos = pos + 1
                ' Each placement row holds day, period, HOPT, Jnum and Knum; when tMode marked the
                ' group invalid, day and period are set to 0 but the row is still consumed so pos
                ' stays aligned.
                MSentaku(i).numMAX = CInt(RDAT(pos))
                For j As Integer = 1 To MSentaku(i).numMAX
                    Dim dum10(4) As String
                    pos = pos + 1
                    dum10 = RDAT(pos).Split(CChar(","))

                    MSentaku(i).intDnum(j) = CShort(dum10(0))
                    MSentaku(i).intHnum(j) = CShort(dum10(1))
                    MSentaku(i).intNKJH(j).intHOPT = CShort(dum10(2))
                    MSentaku(i).intNKJH(j).intJnum = CShort(dum10(3))
                    MSentaku(i).intNKJH(j).intKnum = CShort(dum10(4))

                    If tMode > 0 Then
                        MSentaku(i).intDnum(j) = 0
                        MSentaku(i).intHnum(j) = 0
                    End If
                    ' A Knum larger than the placement index is lowered to j and Jnum is shifted
                    ' by the same amount. For example, j = 2, Jnum = 4, Knum = 3 becomes Jnum = 3,
                    ' Knum = 2; j = 1, Jnum = 1, Knum = 3 gives Jnum = -1, so both are reset to 1.
                    If MSentaku(i).intNKJH(j).intKnum > j Then
                        MSentaku(i).intNKJH(j).intJnum = CShort(j + MSentaku(i).intNKJH(j).intJnum - MSentaku(i).intNKJH(j).intKnum)
                        MSentaku(i).intNKJH(j).intKnum = CShort(j)
                        If MSentaku(i).intNKJH(j).intJnum <= 0 Or MSentaku(i).intNKJH(j).intKnum <= 0 Then
                            MSentaku(i).intNKJH(j).intJnum = CShort(j)
                            MSentaku(i).intNKJH(j).intKnum = CShort(j)
                        End If
                    End If
                Next j
                ' Groups use ilColorJunCONV2, passed the cloned integer grid rather than the
                ' expanded option object used by the tables above.
                Call ilColorJunCONV2(MSentaku(i).iOPT, MSentaku(i).lngColor, _
                                     MSentaku(i).intPRTJun)

            Next i
            MSentaku(0).strName = ""
            MSentaku(0).strName1 = ""
            MSentaku(0).strName2 = ""
            Dim strP As String
            pos = pos + 1
            dum1 = RDAT(pos).Split(CChar(","))
            ' Single lessons take four rows each (names, lock and option, one
            ' class/lesson/room/teacher row in CRLT(0), placement count) followed by the placement
            ' rows; unlike groups, the reference row is checked for every entry including index 0.
            MintJyugyo = CShort(dum1(1))
            If dum1(0) <> "JUGYO:" Then Err.Raise(1099)
            ReDim Preserve MJUGYO(MintJyugyo + 1)
            Call InitTbJYUGYO(MJUGYO)
            For i = 0 To MintJyugyo
                tMode = 0
                pos = pos + 1
                Dim dum11(3) As String
                dum11 = RDAT(pos).Split(CChar(","))
                MJUGYO(i).intNum = CInt(dum11(0))
                MJUGYO(i).strName = dum11(1)
                MJUGYO(i).strName1 = dum11(2)
                MJUGYO(i).strName2 = dum11(3)

                pos = pos + 1
                dum11 = RDAT(pos).Split(CChar(","))
                MJUGYO(i).iLock = CInt(dum11(0))
                MJUGYO(i).iOPT = CType(fstrMiNMExpand(dum11(1)).iNM.Clone, Integer(,))

                pos = pos + 1
                dum11 = RDAT(pos).Split(CChar(","))
                MJUGYO(i).CRLT(0).intC = CInt(dum11(0))
                MJUGYO(i).CRLT(0).intL = CInt(dum11(1))
                MJUGYO(i).CRLT(0).intR = CInt(dum11(2))
                MJUGYO(i).CRLT(0).intT = CInt(dum11(3))
                MJUGYO(i).CRLT(0).jFlg = CStr(dum11(4)).PadRight(33).Replace(ControlChars.NullChar, " "c).ToCharArray
                If MJUGYO(i).CRLT(0).jFlg.Length <> 33 Then
                    ReDim Preserve MJUGYO(i).CRLT(0).jFlg(32)
                End If

                ' Names are passed through fileinout.fstrCRcut before the reference checks.
                MJUGYO(i).strName = fileinout.fstrCRcut(MJUGYO(i).strName, 0)
                MJUGYO(i).strName1 = fileinout.fstrCRcut(MJUGYO(i).strName1, 0)
                MJUGYO(i).strName2 = fileinout.fstrCRcut(MJUGYO(i).strName2, 0)
                If MJUGYO(i).CRLT(0).intC > MintClass Or MJUGYO(i).CRLT(0).intC <= 0 Then
                    MJUGYO(i).CRLT(0).intC = 0
                    tMode = 1
                End If
                If MJUGYO(i).CRLT(0).intR > MintRoom Or MJUGYO(i).CRLT(0).intR <= 0 Then
                    MJUGYO(i).CRLT(0).intR = 0
                    If Define.gSPFlg2 <= 0 Then tMode = 1
                End If
                If MJUGYO(i).CRLT(0).intL > MintLesson Or MJUGYO(i).CRLT(0).intL <= 0 Then
                    MJUGYO(i).CRLT(0).intL = 0
                    tMode = 1
                End If
                If MJUGYO(i).CRLT(0).intT > MintTeach Or MJUGYO(i).CRLT(0).intT <= 0 Then
                    MJUGYO(i).CRLT(0).intT = 0
                    If Define.gSPFlg <= 0 Then tMode = 1
                End If
                pos = pos + 1
                MJUGYO(i).numMAX = CInt(RDAT(pos))
                For j As Integer = 1 To MJUGYO(i).numMAX
                    pos = pos + 1
                    dum11 = RDAT(pos).Split(CChar(","))
                    MJUGYO(i).intDnum(j) = CShort(dum11(0))
                    MJUGYO(i).intHnum(j) = CShort(dum11(1))
                    MJUGYO(i).intNKJH(j).intHOPT = CShort(dum11(2))
                    MJUGYO(i).intNKJH(j).intJnum = CShort(dum11(3))
                    MJUGYO(i).intNKJH(j).intKnum = CShort(dum11(4))

                    ' Negative day or period values become 0 before the tMode check, which sets
                    ' both to 0 when any reference was invalid.
                    If MJUGYO(i).intDnum(j) < 0 Then MJUGYO(i).intDnum(j) = 0
                    If MJUGYO(i).intHnum(j) < 0 Then MJUGYO(i).intHnum(j) = 0
                    If tMode > 0 Then
                        MJUGYO(i).intDnum(j) = 0
                        MJUGYO(i).intHnum(j) = 0
                    End If

                    ' Same Knum/Jnum adjustment as for groups.
                    If MJUGYO(i).intNKJH(j).intKnum > j Then
                        MJUGYO(i).intNKJH(j).intJnum = CShort(j + MJUGYO(i).intNKJH(j).intJnum - MJUGYO(i).intNKJH(j).intKnum)
                        MJUGYO(i).intNKJH(j).intKnum = CShort(j)
                        If MJUGYO(i).intNKJH(j).intJnum <= 0 Or MJUGYO(i).intNKJH(j).intKnum <= 0 Then
                            MJUGYO(i).intNKJH(j).intJnum = CShort(j)
                            MJUGYO(i).intNKJH(j).intKnum = CShort(j)
                        End If
                    End If
                Next j
            Next i
            ' The placeholder at index 0 has its names and all four references reset, overriding
            ' whatever the checks above left.
            MJUGYO(0).strName = ""
            MJUGYO(0).strName1 = ""
            MJUGYO(0).strName2 = ""
            MJUGYO(0).CRLT(0).intC = 0
            MJUGYO(0).CRLT(0).intR = 0
            MJUGYO(0).CRLT(0).intL = 0
            MJUGYO(0).CRLT(0).intT = 0

            ' One more row after the lesson section is consumed without a tag check; MsTanninSet
            ' then runs for each class from 1 to MintClass, only when both the class and teacher
            ' counts are positive.
            pos = pos + 1
            dum1 = RDAT(pos).Split(CChar(","))
            If MintClass > 0 And MintTeach > 0 Then
                For w_Kyousitsu As Integer = 1 To MintClass
                    Call MsTanninSet(w_Kyousitsu)
                Next w_Kyousitsu
            End If

            ' Compares the loaded path with the backup path from GetSetting (the saved SAVEPATH,
            ' else the application path setting plus the backup file name) and warns the user to
            ' save under a new name when they match; the test is plain string equality, so a
            ' differently written path to the same file does not trigger it.
            If FileName = GetSetting("ideaAI2026T", "OPTION", "SAVEPATH", GetSetting("ideaAI2026T", "USER", "AplPath", ".\") & "自動バックアップ.ide") Then
                MessageBox.Show(mdi2020.Instance, "バックアップファイルからデータを読み込みました。この後、すぐに「名前を変えて保存」を行って下さい。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Success: the guard is released and rtFLG stays 0.
            typFLG = False
            Call GC.Collect()
        Catch ex As Exception
            ' Parse failures release the guard and return Err.Number; 1098 and 1099 come from the
            ' checks above and get their own messages, 9 shares the 1098 text, and other runtime
            ' errors get the generic message.
            typFLG = False
            rtFLG = Err.Number
            Select Case Err.Number
                Case 9
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 1098
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 1099
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、イデアのＡＩ時間割 のファイルではありません。読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case Else
                    MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Select
            ' Exit_be0 clears the guard again before returning; the success and read-failure paths
            ' jump straight to Exit_be1.
            GoTo Exit_be0
        End Try
        GoTo Exit_be1

Exit_be0:
        typFLG = False

Exit_be1:
        Return rtFLG
    End Function

#End Region

End Module
