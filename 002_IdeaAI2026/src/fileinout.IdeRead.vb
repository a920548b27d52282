' Loads a Shift-JIS timetable data file into the program's global tables and schedule grids. It
' returns 0 after a full load and a code from one of its error paths otherwise. The whole file is
' read in a retry loop that turns each I/O failure into a dialog, then split on carriage returns
' and consumed strictly in order through the running line index errpos. A fixed header is followed
' by tagged sections for options, classes, rooms, lessons, teachers, SJYUGYO and JUGYO entries,
' then day-by-hour grids for classes, rooms, lessons and teachers. Each section's count decides
' how many lines follow, so one wrong count misaligns every later read. After the grids are
' filled, the derived structures are rebuilt through MainAndSub and AI2020 calls.
Imports System.IO
Imports System.Text

Partial Module fileinout
    '----<< 2016年追加 >> -------
    Public Function funGetIdeFile(ByRef FileName As String) As Integer             '20161225 (内部関数)Ver4.0L より
        ' Files ending in ".idex" (any case) go to a separate loader and its result is returned as is.
        ' Nothing below runs for them, not even the learning reset or the re-entry guard.
        If String.Equals(Path.GetExtension(FileName), ".idex", StringComparison.OrdinalIgnoreCase) Then
            funGetIdeFile = funGetIdexFile(FileName)
            Exit Function
        End If
        ' LearningClear runs before the ik check, so it also runs when the function takes the
        ' early exit that returns 1.
        Call AI2020.LearningClear()
        ' strCHK is replaced with a fresh array for each CRLT row further down, so this initial
        ' 49-element size never limits a name.
        Dim strCHK() As Char = New Char(48) {}
        Dim strFnameORG As String = ""
        ' This 1 is what the caller gets if the ik check below exits early; it is set back to 0
        ' once loading goes ahead.
        funGetIdeFile = 1
        Dim txtLineAr() As String
        'GAKKOU_RENAMEをオプションレジストリから呼び出し
        If ik Then
            ' When ik is already True, the function leaves with 1 and touches neither the file nor
            ' any table.
            Exit Function
        End If
        ik = True
        '-----------------------------------
        Call MainAndSub.subSetOptReg()
        '校名をセット　・＊おまじない★
        Dim str_ResetGakko As String = gstrOptReg
        '--- 元に戻す。
        funGetIdeFile = 0
        ' The loop repeats only through Continue Do, when the user chooses to retry. A successful
        ' read reaches Exit Do, and every other outcome leaves the function. There is no retry
        ' limit.
        Do
            Try
                ' The text is decoded as Shift-JIS with byte order mark detection turned off, so a
                ' mark in the file does not switch the decoding. The buffer size of 1 does not
                ' limit how much ReadToEnd returns.
                Using SR As New System.IO.StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
                    strFnameORG = SR.ReadToEnd()
                End Using
                '改行をとる()
                strFnameORG = strFnameORG.Replace(Chr(34), "")
                ' Quote characters and LF are removed before the split on CR, so CRLF and bare CR
                ' both end a line. Quotes inside name fields are dropped as well. A file that uses
                ' only LF becomes a single line and fails in the parse handler below.
                strFnameORG = strFnameORG.Replace(Chr(10), "")
                ' StringSplitOptions.None keeps empty lines, so every line index keeps its fixed
                ' meaning in the layout that the parse phase walks by position.
                txtLineAr = strFnameORG.Split(New String() {Chr(13)}, System.StringSplitOptions.None)
                System.GC.Collect()
            Catch ex As Exception
                ' Cleared first so each Exit Function in this handler leaves it False; the
                ' branches that retry set it to True as they need.
                ik = False
                ' FileNotFoundException and DirectoryNotFoundException both derive from
                ' IOException, so they must be tested before the general IOException branch or
                ' they would never be reached.
                If TypeOf ex Is System.IO.FileNotFoundException Then
                    'ファイルが存在しない場合の処理
                    gstrDESTPATH = gstrDataFileName
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' 55 is returned here and wherever the user declines a retry, apart from the
                    ' Err numbers that the other failures return.
                    funGetIdeFile = 55
                    Exit Function
                ElseIf TypeOf ex Is System.IO.DirectoryNotFoundException Then
                    Dim result As DialogResult = MessageBox.Show(mdi2020.Instance, "フォルダが見つかりません。" & ControlChars.CrLf & "再試行しますか？", "ファイルアクセスエラー", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    If result = DialogResult.Yes Then
                        ' Choosing Yes first calls TryNETDrive on the path; whichever result it
                        ' gives, control goes back for another read attempt.
                        If TryNETDrive(FileName) Then
                            ' ネットワークドライブに再接続できた場合、処理を再試行
                            Continue Do
                        Else
                            ik = True
                            Continue Do
                        End If
                    Else
                        ' Declining copies gstrDataFileName into gstrDESTPATH, as most failure
                        ' paths here do, shows an invalid-path message and returns 55.
                        gstrDESTPATH = gstrDataFileName
                        MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        '★クラウドサービスで利用可能にする修正（強制終了にしないこと）
                        funGetIdeFile = 55 '■■[例外なし]★あえて例外 (ここで終了を選択したことを教える方法)
                        Exit Function
                    End If
                ElseIf TypeOf ex Is System.IO.IOException Then
                    '★クラウドサービスで利用可能にする修正
                    Dim result As DialogResult = MessageBox.Show(mdi2020.Instance, ex.Message.ToString() & ControlChars.CrLf & "再試行しますか？", "ファイルアクセスエラー", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    ' Any other IOException shows its own message text. Yes retries the same read
                    ' without changing anything, and No returns 55.
                    If result = DialogResult.Yes Then
                        ' 再試行する場合、処理を再試行
                        ik = True
                        Continue Do
                    Else
                        funGetIdeFile = 55 '■■[例外なし]★あえて例外（再試行の中止）
                        Exit Function
                    End If
                ElseIf TypeOf ex Is System.UnauthorizedAccessException Then
                    ' アクセス権の問題が発生した場合の処理
                    '★クラウドサービスで利用可能にする修正（強制終了にしないこと）
                    funGetIdeFile = Err().Number
                    ' Inside a Catch block, Err() reflects the caught exception, so the
                    ' access-denied case returns that mapped number after showing the exception's
                    ' message.
                    gstrDESTPATH = gstrDataFileName
                    MessageBox.Show(mdi2020.Instance, ex.Message, "ファイルアクセスエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                Else
                    ' Exceptions of any other type go by their Visual Basic error number. That
                    ' number becomes the return value unless a retry later resets it.
                    funGetIdeFile = Err().Number
                    Select Case Err().Number
                        ' 61 shows a disk-space message and returns 61.
                        Case 61
                            gstrDESTPATH = gstrDataFileName
                            MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Function
                        ' 62 shows a message that the timetable data is damaged and returns 62.
                        Case 62
                            gstrDESTPATH = gstrDataFileName
                            MessageBox.Show(mdi2020.Instance, "時間割データが壊れています。正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Function
                        ' 70 offers Retry or Cancel. Retry resets the result to 0 and sets ik
                        ' again before another read, while Cancel returns 70.
                        Case 70
                            gstrDESTPATH = gstrDataFileName
                            If MessageBox.Show(mdi2020.Instance, "ディスクが準備されていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                                funGetIdeFile = 0
                                ik = True
                                Continue Do
                            Else
                                Exit Function
                            End If
                        ' 68 and 71 take the same Retry/Cancel path as 70, with a disk-not-ready
                        ' message.
                        Case 68, 71
                            gstrDESTPATH = gstrDataFileName
                            If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                                funGetIdeFile = 0
                                ik = True
                                Continue Do
                            Else
                                Exit Function
                            End If
                        ' Any other number gets a generic read-failure message and is returned as
                        ' it stands.
                        Case Else
                            MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            gstrDESTPATH = gstrDataFileName
                            Exit Function
                    End Select
                End If
            End Try
            ' Reached only after ReadToEnd and the split have both succeeded.
            Exit Do
        Loop
        ' From here each value is taken by position. A missing line or field, or text that CInt,
        ' CShort, CByte or CDate cannot convert, throws into the Catch at the end, where the Err
        ' number picks the message. subInitTBL resets the tables before anything is read.
        Try
            '-----ＴＢＬ変数初期化
            '------初期化 for OPEN&UPDATE
            Call MainAndSub.subInitTBL()
            Dim read_Dataary() As String
            read_Dataary = Split(txtLineAr(0), ",")
            ' The string field is compared with the number, so any text equal to 2000 in value
            ' passes. Other numbers raise 1098, which the Catch reports as damaged data or the
            ' wrong character encoding.
            If read_Dataary(0) <> 2000 Then Err.Raise(1098)
            ' CDate throws on text it cannot read as a date or time, which also ends in the Catch.
            gSavedDate = CDate(read_Dataary(3))
            gSavedTime = CDate(read_Dataary(4))
            ''gstrGName
            read_Dataary = Split(txtLineAr(1), ",")
            If read_Dataary(0) <> "HEAD:" Then Err.Raise(1099)
            ''校名CODEの取り出し　====>>>>> gintCode = ？
            read_Dataary = Split(txtLineAr(2), ",")
            gstrGName = read_Dataary(6)
            '-----Define.gintGakko変換
            Dim ifor As Integer
            For ifor = 0 To 5
                ' Fields 0 to 5 go into gintGakkoAR(1) to gintGakkoAR(6); index 0 is not written
                ' here.
                gintGakkoAR(ifor + 1) = CInt(read_Dataary(ifor))
            Next
            For ifor = 0 To 5
                ' GintGakkoFLG gets the first 1-based position with a positive count. For example,
                ' 0,3,0,2,0,0 gives 2. When all six are zero, GintGakkoFLG keeps its previous
                ' value.
                If gintGakkoAR(ifor + 1) > 0 Then GintGakkoFLG = CShort(ifor + 1) : Exit For
            Next
            ''gstrJName
            read_Dataary = Split(txtLineAr(3), ",")
            gstrJName = read_Dataary(0)
            gintHiruyasumi = CInt(read_Dataary(1))
            ''YOBI	'20150724
            read_Dataary = Split(txtLineAr(4), ",")
            gintDay = CInt(read_Dataary(0))
            ''gstrDay(14)
            Array.Copy(read_Dataary, 1, gstrDay, 1, 14)
            read_Dataary = Split(txtLineAr(5), ",")
            gintHour = CInt(read_Dataary(0))
            ''gstrHour(16)
            Array.Copy(read_Dataary, 1, gstrHour, 1, 16)
            gintKihon = fstriNMExpand(txtLineAr(6)) ''gintKihon = 00000409
            Dim intCAL As Integer = 0
            Dim txtLine As String
            Dim txtLine0 As String
            Dim chinko As String
            Dim memo As String
            ' errpos holds the index of the last line consumed. From the OPTION section on, each
            ' read advances it first, so sections must come in exactly this order with exactly the
            ' counts they declare.
            Dim errpos As Integer
            Dim stryyy As String
            Dim jcln As Integer
            read_Dataary = Split(txtLineAr(7), ",")
            txtLine = read_Dataary(0)
            If txtLine <> "OPTION:" Then Err.Raise(1099)

            read_Dataary = Split(txtLineAr(8), ",")
            gintOPTKamMAX = CInt(read_Dataary(0))
            For intCAL = 0 To gintOPTKamMAX
                ' errpos is set directly from the loop index here. For example, with gintOPTKamMAX
                ' = 2, rows 9 to 11 are read and errpos ends at 11, ready to be advanced to the
                ' next row.
                errpos = intCAL + 9
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                For jcln = 0 To 3
                    gintOPTKam(jcln, intCAL) = CInt(read_Dataary(jcln))
                Next
            Next
            ' The next row holds seven option integers in a fixed field order.
            errpos = errpos + 1
            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
            gintSIKO = CInt(read_Dataary(0))
            gintABC = CInt(read_Dataary(1))
            gintONAJI = CInt(read_Dataary(2))
            gintOPTMAX = CInt(read_Dataary(3))
            gintOPTREN = CInt(read_Dataary(4))
            gintOPTGOZEN = CInt(read_Dataary(5))
            gintOPTYOKO = CInt(read_Dataary(6))
            '★Professional OPTION  2016 DAY ONOFF にデータロード
            Gint_OPT_DAYS_ONOFF = 0
            ' A new CL_OPT_DAYS_ONOFF is created on every load after Gint_OPT_DAYS_ONOFF is reset
            ' to 0, and Fix_MAX_REN runs on it straight away.
            CLOPT_DAYS_ONOFF = New CL_OPT_DAYS_ONOFF
            CLOPT_DAYS_ONOFF.Fix_MAX_REN()

            errpos = errpos + 1
            ' This row carries IDFLG, gintOPTRENBRK and gintTeachMASK. Field 3 is expanded into
            ' gintMASK, and fields 4 and 5 are packed digit strings decoded below.
            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
            Dim IDFLG As Integer ' ★Option上のID FLG　map
            ''gintOBIFLG　の代わりに使用する　2016/12/10 昔のに戻す
            IDFLG = CInt(read_Dataary(0))    '====各Form起動時性
            gintOPTRENBRK = CInt(read_Dataary(1))
            gintTeachMASK = CInt(read_Dataary(2))
            chinko = read_Dataary(4)
            memo = read_Dataary(5)
            ' Values of gintOPTYOKO above 1 are taken to carry an extra 100. For example, 101
            ' becomes 1 with gintTCLSRen set to 1, while 0 or 1 are kept with gintTCLSRen set to
            ' 0.
            If gintOPTYOKO > 1 Then
                gintTCLSRen = 1
                gintOPTYOKO = gintOPTYOKO - 100
            Else
                gintTCLSRen = 0
            End If

            gintMASK = fstriNMExpand(read_Dataary(3))
            ' chinko is left-padded with zeros, so its last four characters are digit positions.
            ' For example, 123 becomes 0123, which gives gintAutoNUM 1 from the first two,
            ' gintLCNT 2 from the third and gintTEIANColor 3 from the fourth. Val turns non-digits
            ' into 0.
            gintAutoNUM = CInt(Val(Left(Right("0000" & chinko, 4), 2)))
            gintTEIANColor = CInt(Val(Right("0000" & chinko, 1)))
            gintLCNT = CInt(Val(Left(Right("0000" & chinko, 2), 1)))
            ' The literal text dummy means no setting, and gives 0. Otherwise the fourth digit
            ' from the right is used: 1234 gives 1, and 5 is padded to 0005 and gives 0.
            If memo <> "dummy" Then
                gintJColorFlg = CInt(Val(Left(Right("0000" & memo, 4), 1)))
            Else
                gintJColorFlg = 0
            End If
            ' An IDFLG of 0 keeps the magnitude of prin.gintOBIFLG but makes it negative: 3
            ' becomes -3, and -3 stays -3. Any other IDFLG is copied in as it is.
            If IDFLG = 0 Then
                prin.gintOBIFLG = -1 * Math.Abs(prin.gintOBIFLG)
            Else
                prin.gintOBIFLG = IDFLG
            End If
            ' subSetOptReg runs while gstrOptReg is temporarily "0". The value captured into
            ' str_ResetGakko before the read is put back before subGetOptReg runs.
            gstrOptReg = "0"
            Call MainAndSub.subSetOptReg()
            gstrOptReg = str_ResetGakko  '■■★ある意味自己満足
            Call MainAndSub.subGetOptReg()
            errpos = errpos + 1
            ' The CLASS: row holds its tag in field 0 and the highest class index in field 1. The
            ' index is converted before the tag is checked, so a non-numeric field 1 fails with a
            ' conversion error rather than with 1099.
            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
            txtLine0 = read_Dataary(0)
            gintClass = CInt(read_Dataary(1))
            If txtLine0 <> "CLASS:" Then Err.Raise(1099)
            '' class
            ReDim Preserve Define.Class_Renamed(gintClass + 1)
            ' The array has gintClass + 2 slots. FixClass runs on it before the loop fills indices
            ' 0 to gintClass.
            FixClass(Define.Class_Renamed)
            ' Each class takes three lines: names and a school-type flag; room, length and three
            ' attribute strings; then a lock value and a packed option string.
            For intCAL = 0 To gintClass
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.Class_Renamed(intCAL).intNum = intCAL
                Define.Class_Renamed(intCAL).strName = CStr(read_Dataary(1))
                Define.Class_Renamed(intCAL).strName1 = CStr(read_Dataary(2))
                Define.Class_Renamed(intCAL).strName2 = CStr(read_Dataary(3))
                ' Reading field 4 needs at least five fields, and a shorter row throws at that
                ' index.
                If read_Dataary(4) IsNot Nothing Then
                    ' Field 4 is a positional flag string: the mark expected at position n (for
                    ' type 4 the two characters 高専) selects school type n. Anything unmatched
                    ' becomes 6.
                    If Mid(CStr(read_Dataary(4)), 1, 1) = "小" Then
                        ' For example, a flag whose second character is 中 and whose first is not 小
                        ' gives 2. An empty flag matches no position and gives 6.
                        Define.Class_Renamed(intCAL).intSchool = 1
                    ElseIf Mid(CStr(read_Dataary(4)), 2, 1) = "中" Then
                        Define.Class_Renamed(intCAL).intSchool = 2
                    ElseIf Mid(CStr(read_Dataary(4)), 3, 1) = "高" Then
                        Define.Class_Renamed(intCAL).intSchool = 3
                    ElseIf Mid(CStr(read_Dataary(4)), 4, 2) = "高専" Then
                        Define.Class_Renamed(intCAL).intSchool = 4
                    ElseIf Mid(CStr(read_Dataary(4)), 5, 1) = "大" Then
                        Define.Class_Renamed(intCAL).intSchool = 5
                    ElseIf Mid(CStr(read_Dataary(4)), 6, 1) = "他" Then
                        Define.Class_Renamed(intCAL).intSchool = 6
                    Else
                        Define.Class_Renamed(intCAL).intSchool = 6
                    End If
                End If

                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.Class_Renamed(intCAL).intRoom = CInt(read_Dataary(0))
                Define.Class_Renamed(intCAL).intLEN = CInt(read_Dataary(1))    ''常にレギュラー
                Define.Class_Renamed(intCAL).strZoku1 = CStr(read_Dataary(2))
                Define.Class_Renamed(intCAL).strZoku2 = CStr(read_Dataary(3))
                Define.Class_Renamed(intCAL).strZoku3 = CStr(read_Dataary(4))

                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})

                Define.Class_Renamed(intCAL).iLock = CInt(read_Dataary(0))
                Define.Class_Renamed(intCAL).strZoku4 = ""
                ' The option string is expanded into iOPT. ilColorJunCONV is then given iOPT
                ' together with the entry's lngColor and intPRTJun, which the colour-flag check
                ' after the loop reads.
                Define.Class_Renamed(intCAL).iOPT = fstriNMExpand(read_Dataary(1))
                colorSet.ilColorJunCONV(Define.Class_Renamed(intCAL).iOPT, Define.Class_Renamed(intCAL).lngColor, Define.Class_Renamed(intCAL).intPRTJun)
                ' optMASK becomes 1 only when option cell iNM(0, 7) equals 2; any other value
                ' gives 0.
                If Define.Class_Renamed(intCAL).iOPT.iNM(0, 7) = 2 Then Define.Class_Renamed(intCAL).optMASK = 1 Else Define.Class_Renamed(intCAL).optMASK = 0 ''ここでﾋﾟｯﾄ
            Next
            ' gintCColorFlg depends on entry 0's colour alone.
            If Define.Class_Renamed(0).lngColor > 0 Then gintCColorFlg = 1 Else gintCColorFlg = 0
            ' Entry 0's names are blanked after loading, whatever the file held for them; the same
            ' is done for each section below.
            Define.Class_Renamed(0).strName = "" : Define.Class_Renamed(0).strName1 = "" : Define.Class_Renamed(0).strName2 = ""

            errpos = errpos + 1
            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
            ' ROOM: follows the same three-line-per-entry layout as CLASS:.
            gintRoom = CInt(read_Dataary(1))
            If read_Dataary(0) <> "ROOM:" Then Err.Raise(1099)
            '''----ROOM
            ReDim Preserve Define.Room(gintRoom + 1)
            FixClass(Define.Room)
            For intCAL = 0 To gintRoom
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.Room(intCAL).intNum = intCAL
                Define.Room(intCAL).strName = CStr(read_Dataary(1))
                Define.Room(intCAL).strName1 = CStr(read_Dataary(2))
                Define.Room(intCAL).strName2 = CStr(read_Dataary(3))
                ' Rooms turn the school-type flag into a number with GakkoFLG_to_Int instead of
                ' the inline chain used for classes.
                If read_Dataary(4) IsNot Nothing Then Define.Room(intCAL).intSchool = GakkoFLG_to_Int(CStr(read_Dataary(4)))
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.Room(intCAL).intRoom = CInt(read_Dataary(0))
                Define.Room(intCAL).intLEN = CInt(read_Dataary(1))    ''常にレギュラー
                Define.Room(intCAL).strZoku1 = CStr(read_Dataary(2))
                Define.Room(intCAL).strZoku2 = CStr(read_Dataary(3))
                Define.Room(intCAL).strZoku3 = CStr(read_Dataary(4))
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.Room(intCAL).iLock = CInt(read_Dataary(0))
                Define.Room(intCAL).strZoku4 = ""
                Define.Room(intCAL).iOPT = fstriNMExpand(read_Dataary(1))
                colorSet.ilColorJunCONV(Define.Room(intCAL).iOPT, Define.Room(intCAL).lngColor, Define.Room(intCAL).intPRTJun)
            Next
            If Define.Room(0).lngColor > 0 Then gintRColorFlg = 1 Else gintRColorFlg = 0
            Define.Room(0).strName = "" : Define.Room(0).strName1 = "" : Define.Room(0).strName2 = ""

            ' Room(0).intLEN is replaced after loading: 20 when gSPFlg2 is positive, otherwise 1.
            If gSPFlg2 > 0 Then Define.Room(0).intLEN = 20 Else Define.Room(0).intLEN = 1 ''開放適用だけReg20

            '''----LESSON
            errpos = errpos + 1
            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
            ' LESSON: has the same layout. Its array is re-created with a plain ReDim, without
            ' Preserve, before FixLesson runs.
            gintLesson = CInt(read_Dataary(1))
            If read_Dataary(0) <> "LESSON:" Then Err.Raise(1099)
            ReDim Define.Lesson(gintLesson + 1)
            FixLesson(Define.Lesson)
            For intCAL = 0 To gintLesson
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.Lesson(intCAL).intNum = intCAL
                Define.Lesson(intCAL).strName = CStr(read_Dataary(1))
                Define.Lesson(intCAL).strName1 = CStr(read_Dataary(2))
                Define.Lesson(intCAL).strName2 = CStr(read_Dataary(3))
                If read_Dataary(4) IsNot Nothing Then Define.Lesson(intCAL).intSchool = GakkoFLG_to_Int(CStr(read_Dataary(4)))
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.Lesson(intCAL).intRoom = CInt(read_Dataary(0))
                Define.Lesson(intCAL).intLEN = CInt(read_Dataary(1))
                Define.Lesson(intCAL).strZoku1 = CStr(read_Dataary(2))
                Define.Lesson(intCAL).strZoku2 = CStr(read_Dataary(3))
                Define.Lesson(intCAL).strZoku3 = CStr(read_Dataary(4))
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.Lesson(intCAL).iLock = CInt(read_Dataary(0))
                ' Rooms are loaded before lessons, so gintRoom is already current here. A lesson
                ' room index above it is reset to 0.
                If Define.Lesson(intCAL).intRoom > gintRoom Then Define.Lesson(intCAL).intRoom = 0
                Define.Lesson(intCAL).iOPT = fstriNMExpand(read_Dataary(1))
                colorSet.ilColorJunCONV(Define.Lesson(intCAL).iOPT, Define.Lesson(intCAL).lngColor, Define.Lesson(intCAL).intPRTJun)
                ' Several lesson fields come from fixed cells of row 0 of the expanded option
                ' table; intNOCount takes cell 8 unchanged.
                Define.Lesson(intCAL).intNOCount = Define.Lesson(intCAL).iOPT.iNM(0, 8)
                ' int2PDay is cell 7 minus 1, kept only when it is 0 or 1. A stored 2 gives 1,
                ' while 0 gives -1 and 3 gives 2, and both of those become 0. int2PDState is set
                ' to 2 only when the result is 1.
                Define.Lesson(intCAL).int2PDay = Define.Lesson(intCAL).iOPT.iNM(0, 7) - 1
                If 0 > Define.Lesson(intCAL).int2PDay Or Define.Lesson(intCAL).int2PDay > 1 Then Define.Lesson(intCAL).int2PDay = 0
                ' int2DayRun is cell 6 minus 1; it gets the same 0-or-1 clamp two lines further
                ' on, after the int2PDState step.
                Define.Lesson(intCAL).int2DayRun = Define.Lesson(intCAL).iOPT.iNM(0, 6) - 1
                If Define.Lesson(intCAL).int2PDay > 0 Then Define.Lesson(intCAL).int2PDState = 2
                If Define.Lesson(intCAL).int2DayRun < 0 Or Define.Lesson(intCAL).int2DayRun > 1 Then Define.Lesson(intCAL).int2DayRun = 0

                ''ここでﾋﾟｯﾄ
                If Define.Lesson(intCAL).iOPT.iNM(0, 5) = 2 Then Define.Lesson(intCAL).optMASK = 1 Else Define.Lesson(intCAL).optMASK = 0 ''ここでﾋﾟｯﾄ

                ' int2NoAFTN is cell 4 minus 1, clamped to 0 or 1, and intCareAFTN starts with the
                ' same value.
                Define.Lesson(intCAL).int2NoAFTN = Define.Lesson(intCAL).iOPT.iNM(0, 4) - 1
                If 0 > Define.Lesson(intCAL).int2NoAFTN Or Define.Lesson(intCAL).int2NoAFTN > 1 Then Define.Lesson(intCAL).int2NoAFTN = 0
                Define.Lesson(intCAL).intCareAFTN = Define.Lesson(intCAL).int2NoAFTN
            Next
            If Define.Lesson(0).lngColor > 0 Then gintLColorFlg = 1 Else gintLColorFlg = 0
            Define.Lesson(0).strName = "" : Define.Lesson(0).strName1 = "" : Define.Lesson(0).strName2 = ""

            ''----Teach
            errpos = errpos + 1
            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
            ' TEACH: entries also take three lines. Their second line has eight fields, and field
            ' 7 is a packed string.
            gintTeach = CInt(read_Dataary(1))
            If read_Dataary(0) <> "TEACH:" Then Err.Raise(1099)
            ReDim Preserve Define.Teach(gintTeach + 1)
            FixTeach(Define.Teach)
            For intCAL = 0 To gintTeach
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.Teach(intCAL).intNum = intCAL
                Define.Teach(intCAL).strName = CStr(read_Dataary(1))
                Define.Teach(intCAL).strName1 = CStr(read_Dataary(2))
                Define.Teach(intCAL).strName2 = CStr(read_Dataary(3))
                If read_Dataary(4) IsNot Nothing Then Define.Teach(intCAL).intSchool = GakkoFLG_to_Int(CStr(read_Dataary(4)))
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.Teach(intCAL).intRoom = CInt(read_Dataary(0))
                Define.Teach(intCAL).intLEN = CInt(read_Dataary(1))     ''常にレギュラー
                Define.Teach(intCAL).strZoku1 = CStr(read_Dataary(2))
                Define.Teach(intCAL).strZoku2 = CStr(read_Dataary(3))
                Define.Teach(intCAL).strZoku3 = CStr(read_Dataary(4))
                Define.Teach(intCAL).strZoku4 = CStr(read_Dataary(5))
                Define.Teach(intCAL).strZoku5 = CStr(read_Dataary(6))
                ' stryyy is decoded by position. For example, 2312ab gives opt1JKN 2, optONAJ 3,
                ' optNJKN 12 and strZoku6 ab. A minus sign in position 2 sets optONAJ to 0.
                stryyy = CStr(read_Dataary(7))
                'NORMALとでは、本番
                Define.Teach(intCAL).opt1JKN = 0
                Define.Teach(intCAL).strZoku6 = ""
                If stryyy <> "" Then
                    Define.Teach(intCAL).opt1JKN = CInt(Val(Left(stryyy, 1)))     ''１時間文季数 ''subp3500　他処理へ
                    ' Strings shorter than four characters set only opt1JKN and leave optONAJ and
                    ' optNJKN as FixTeach left them. CShort throws on non-digit text in positions
                    ' 2 to 4.
                    If Len(stryyy) >= 4 Then
                        If Mid(stryyy, 2, 1) <> "-" Then
                            Define.Teach(intCAL).optONAJ = CShort(Mid(stryyy, 2, 1))
                        Else
                            Define.Teach(intCAL).optONAJ = 0
                        End If
                    End If
                    If Len(stryyy) >= 4 Then Define.Teach(intCAL).optNJKN = CShort(Mid(stryyy, 3, 2))    ''週平均時間数
                    If Len(stryyy) > 4 Then Define.Teach(intCAL).strZoku6 = Mid(stryyy, 5)                                             ''後はＮ
                End If
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                ' The third line holds optRENZOK, optMAX, optMASK, a lock value and the option
                ' string. optRENBRK is always set to 1 whatever the file holds.
                Define.Teach(intCAL).optRENZOK = CInt(read_Dataary(0))
                Define.Teach(intCAL).optMAX = CInt(read_Dataary(1))
                Define.Teach(intCAL).optMASK = CInt(read_Dataary(2))
                Define.Teach(intCAL).iLock = CInt(read_Dataary(3))
                Define.Teach(intCAL).optRENBRK = 1
                Define.Teach(intCAL).iOPT = fstriNMExpand(read_Dataary(4))
                ' A length of 0 becomes 1.
                If Define.Teach(intCAL).intLEN = 0 Then Define.Teach(intCAL).intLEN = 1
                ' A teacher's intRoom is kept only when it lies between 1 and gintClass. Otherwise
                ' it is set to 0 and strZoku3 is cleared with it.
                If Define.Teach(intCAL).intRoom > gintClass Or Define.Teach(intCAL).intRoom <= 0 Then
                    Define.Teach(intCAL).intRoom = 0
                    Define.Teach(intCAL).strZoku3 = ""
                End If


                colorSet.ilColorJunCONV(Define.Teach(intCAL).iOPT, Define.Teach(intCAL).lngColor, Define.Teach(intCAL).intPRTJun)

            Next
            If Define.Teach(0).lngColor > 0 Then gintTColorFlg = 1 Else gintTColorFlg = 0

            Define.Teach(0).strName = "" : Define.Teach(0).strName1 = "" : Define.Teach(0).strName2 = ""
            ' Teach(0).intLEN is replaced after loading: 10 when gSPFlg is positive, otherwise 1.
            If gSPFlg > 0 Then Define.Teach(0).intLEN = 10 Else Define.Teach(0).intLEN = 1 ''教師行動開放適用だけReg15反応

            '-----CRLT---------------
            errpos = errpos + 1
            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
            ' SJYUGYO: entries are variable in length. Each has a name line, a lock and option
            ' line, a CRLT count line with its rows, then a day and hour count line with its rows.
            gintSJyugyo = CInt(read_Dataary(1))
            If read_Dataary(0) <> "SJYUGYO:" Then Err.Raise(1099)
            ReDim Preserve Define.Sentaku(gintSJyugyo + 1)
            InitTbGOUDO(Define.Sentaku)
            Dim CRLTnumerr As Integer
            Dim buf As Integer, bui As Integer, buj As Integer, buk As Integer, bul As Integer
            For buf = 0 To gintSJyugyo
                ' CRLTnumerr is reset for each entry. When any CRLT row after row 0 has an invalid
                ' index, it zeroes every day and hour pair of that entry further down.
                CRLTnumerr = 0
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.Sentaku(buf).intNum = buf
                Define.Sentaku(buf).strName = CStr(read_Dataary(1))
                Define.Sentaku(buf).strName1 = CStr(read_Dataary(2))
                Define.Sentaku(buf).strName2 = CStr(read_Dataary(3))
                ' Empty short names fall back to strName.
                If Trim(Define.Sentaku(buf).strName1) = "" Then Define.Sentaku(buf).strName1 = Define.Sentaku(buf).strName
                If Trim(Define.Sentaku(buf).strName2) = "" Then Define.Sentaku(buf).strName2 = Define.Sentaku(buf).strName
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.Sentaku(buf).iLock = CInt(read_Dataary(0))
                ' iOPT receives a clone of the expanded iNM array rather than the whole expanded
                ' value.
                Define.Sentaku(buf).iOPT = fstriNMExpand(CStr(read_Dataary(1))).iNM.Clone
                errpos = errpos + 1
                ' The CRLT count sits alone on its line, and rows 0 to intCRLTMAX follow, one more
                ' row than the number.
                Define.Sentaku(buf).intCRLTMAX = CInt(txtLineAr(errpos))
                For bui = 0 To Define.Sentaku(buf).intCRLTMAX
                    strCHK = "                 ".ToCharArray
                    errpos = errpos + 1
                    read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                    Define.Sentaku(buf).CRLT(bui).intC = CInt(read_Dataary(0))
                    Define.Sentaku(buf).CRLT(bui).intL = CInt(read_Dataary(1))
                    Define.Sentaku(buf).CRLT(bui).intR = CInt(read_Dataary(2))
                    Define.Sentaku(buf).CRLT(bui).intT = CInt(read_Dataary(3))
                    ' The flag field is padded to 33 characters and NUL characters become spaces.
                    ' A longer field is then cut to exactly 33 elements. For example, AB becomes
                    ' A, B and 31 spaces.
                    Define.Sentaku(buf).CRLT(bui).jFlg = CStr(read_Dataary(4)).PadRight(33).Replace(Chr(0), " ").ToCharArray
                    If Define.Sentaku(buf).CRLT(bui).jFlg Is Nothing Then
                        ReDim Define.Sentaku(buf).CRLT(bui).jFlg(32) ' 配列がまだ初期化されていない場合
                    ElseIf Define.Sentaku(buf).CRLT(bui).jFlg.Length <> 33 Then
                        ReDim Preserve Define.Sentaku(buf).CRLT(bui).jFlg(32) ' 配列のサイズが33でない場合は再初期化
                    End If


                    strCHK = CStr(read_Dataary(5)).ToCharArray
                    If bui > 0 Then
                        ' For rows after 0, each index outside 1 to its table's highest index is
                        ' set to 0. A bad class or lesson always marks the entry, a bad room only
                        ' when gSPFlg2 is at most 0, and a bad teacher only when gSPFlg is at most
                        ' 0.
                        If Define.Sentaku(buf).CRLT(bui).intC > gintClass Or Define.Sentaku(buf).CRLT(bui).intC <= 0 Then Define.Sentaku(buf).CRLT(bui).intC = 0 : CRLTnumerr = 1
                        If Define.Sentaku(buf).CRLT(bui).intR > gintRoom Or Define.Sentaku(buf).CRLT(bui).intR <= 0 Then Define.Sentaku(buf).CRLT(bui).intR = 0 : If gSPFlg2 <= 0 Then CRLTnumerr = 1 'Reg20
                        If Define.Sentaku(buf).CRLT(bui).intL > gintLesson Or Define.Sentaku(buf).CRLT(bui).intL <= 0 Then Define.Sentaku(buf).CRLT(bui).intL = 0 : CRLTnumerr = 1
                        If Define.Sentaku(buf).CRLT(bui).intT > gintTeach Or Define.Sentaku(buf).CRLT(bui).intT <= 0 Then Define.Sentaku(buf).CRLT(bui).intT = 0 : If gSPFlg <= 0 Then CRLTnumerr = 1

                        ' A trimmed name field longer than 16 characters is cut into slices. For
                        ' example, 40 characters give characters 1 to 16, 17 to 32 and 33 to 40.
                        ' An empty second or third slice falls back to the first.
                        If Len(Trim(New String(strCHK))) > 16 Then '' <= 16　って最初の名前でした。
                            Define.Sentaku(buf).JName(bui) = fstrCRcut(Trim(Mid(New String(strCHK), 1, 16)), 0)
                            Define.Sentaku(buf).JName1(bui) = fstrCRcut(Trim(Mid(New String(strCHK), 17, 16)), 0)
                            If Trim$(Define.Sentaku(buf).JName1(bui)) = "" Then Define.Sentaku(buf).JName1(bui) = Define.Sentaku(buf).JName(bui)
                            Define.Sentaku(buf).JName2(bui) = fstrCRcut(Trim$(Mid$(New String(strCHK), 33)), 0)
                            If Trim$(Define.Sentaku(buf).JName2(bui)) = "" Then Define.Sentaku(buf).JName2(bui) = Define.Sentaku(buf).JName(bui)
                        Else
                            ' A field of 16 characters or fewer is cut or extended to 16 array
                            ' elements, and the same trimmed text goes into all three names.
                            ReDim Preserve strCHK(15)
                            Define.Sentaku(buf).JName(bui) = fstrCRcut(Trim(New String(strCHK)), 0)
                            Define.Sentaku(buf).JName1(bui) = fstrCRcut(Trim(New String(strCHK)), 0)
                            Define.Sentaku(buf).JName2(bui) = fstrCRcut(Trim(New String(strCHK)), 0)
                        End If
                    ElseIf bui = 0 Then
                        If read_Dataary IsNot Nothing Then
                            ' Row 0's name is taken only when its row has exactly six fields. It
                            ' is cut to 16 characters, with any comma replaced by ・, and copied
                            ' into all three names.
                            If read_Dataary.Length = 6 Then '' c-code とは違うので、6なら通す。20230810
                                strCHK = CStr(read_Dataary(5)).ToCharArray
                                ReDim Preserve strCHK(15)
                                Dim keika As String
                                keika = Trim(New String(strCHK)).Replace(",", "・")
                                strCHK = fstrCRcut(keika, 0).ToCharArray
                                Define.Sentaku(buf).JName(bui) = fstrCRcut(Trim(New String(strCHK)), 0)
                                Define.Sentaku(buf).JName1(bui) = fstrCRcut(Trim(New String(strCHK)), 0)
                                Define.Sentaku(buf).JName2(bui) = fstrCRcut(Trim(New String(strCHK)), 0)
                            End If
                        End If
                    End If
                    ' intG is set to 0 for every CRLT row, and intGroupMax is set to 1 after the
                    ' loop.
                    Define.Sentaku(buf).CRLT(bui).intG = 0
                Next
                Define.Sentaku(buf).intGroupMax = 1

                ' When row 0 has no name, a default is chosen from strName, with the tests in this
                ' order. For example, 職員会議 gives 会議, 総合実習 gives 実習 because the ending is tested
                ' first, 総合学習 gives 総合, and 数学選択 gives 同時展開.
                If Trim(Define.Sentaku(buf).JName(0)) = "" Then '★おまじない
                    If Right$("  " & Trim$(Define.Sentaku(buf).strName), 2) = "会議" Or Right$("  " & Trim(Define.Sentaku(buf).strName), 2) = "科会" Or Right$("  " & Trim(Define.Sentaku(buf).strName), 2) = "年会" Or Right$("  " & Trim(Define.Sentaku(buf).strName), 2) = "部会" Or Right$("  　" & Trim(Define.Sentaku(buf).strName), 3) = "委員会" Then
                        Define.Sentaku(buf).JName(0) = "会議"
                        Define.Sentaku(buf).JName1(0) = "会議"
                        Define.Sentaku(buf).JName2(0) = "会議"
                    ElseIf Right$("  " & Trim(Define.Sentaku(buf).strName), 2) = "実習" Then
                        Define.Sentaku(buf).JName(0) = "実習"
                        Define.Sentaku(buf).JName1(0) = "実習"
                        Define.Sentaku(buf).JName2(0) = "実習"
                    ElseIf Left$(Trim(Define.Sentaku(buf).strName) & "  ", 2) = "総合" Then
                        Define.Sentaku(buf).JName(0) = "総合"
                        Define.Sentaku(buf).JName1(0) = "総合"
                        Define.Sentaku(buf).JName2(0) = "総合"
                    Else
                        Define.Sentaku(buf).JName(0) = "同時展開"
                        Define.Sentaku(buf).JName1(0) = "同時展開"
                        Define.Sentaku(buf).JName2(0) = "同時展開"
                    End If
                End If

                errpos = errpos + 1
                ' numMAX is a bare count. Rows 1 to numMAX follow; unlike the CRLT rows, these
                ' start at 1.
                Define.Sentaku(buf).numMAX = CInt(txtLineAr(errpos))
                For buj = 1 To Define.Sentaku(buf).numMAX
                    errpos = errpos + 1
                    read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                    Define.Sentaku(buf).intDnum(buj) = CShort(read_Dataary(0))
                    Define.Sentaku(buf).intHnum(buj) = CShort(read_Dataary(1))
                    Define.Sentaku(buf).intNKJH(buj).intHOPT = CShort(read_Dataary(2))
                    Define.Sentaku(buf).intNKJH(buj).intJnum = CShort(read_Dataary(3))
                    Define.Sentaku(buf).intNKJH(buj).intKnum = CShort(read_Dataary(4))
                    ' A day and hour pair is kept only when the entry had no CRLT error and both
                    ' values are 0 or more. Otherwise both become 0.
                    If CRLTnumerr <= 0 AndAlso Define.Sentaku(buf).intDnum(buj) >= 0 AndAlso Define.Sentaku(buf).intHnum(buj) >= 0 Then
                    Else
                        Define.Sentaku(buf).intDnum(buj) = 0 : Define.Sentaku(buf).intHnum(buj) = 0
                    End If
                    ' When intKnum exceeds the row number, both values are shifted so that intKnum
                    ' equals the row number. For example, row 2 with intJnum 5 and intKnum 4
                    ' becomes 3 and 2. When the shift gives 0 or less, both are set to the row
                    ' number: row 1 with 2 and 3 becomes 1 and 1.
                    If Define.Sentaku(buf).intNKJH(buj).intKnum > buj Then
                        Define.Sentaku(buf).intNKJH(buj).intJnum = CShort(buj + Define.Sentaku(buf).intNKJH(buj).intJnum - Define.Sentaku(buf).intNKJH(buj).intKnum)
                        Define.Sentaku(buf).intNKJH(buj).intKnum = CShort(buj)
                        If Define.Sentaku(buf).intNKJH(buj).intJnum <= 0 Or Define.Sentaku(buf).intNKJH(buj).intKnum <= 0 Then
                            Define.Sentaku(buf).intNKJH(buj).intJnum = CShort(buj) : Define.Sentaku(buf).intNKJH(buj).intKnum = CShort(buj)
                        End If
                    End If

                Next
                ' SJYUGYO entries use ilColorJunCONV2, which takes the cloned array stored in
                ' iOPT.
                colorSet.ilColorJunCONV2(Define.Sentaku(buf).iOPT, Define.Sentaku(buf).lngColor, Define.Sentaku(buf).intPRTJun)
            Next ''buf
            If Define.Sentaku(0).lngColor > 0 Then gintSColorFlg = 1 Else gintSColorFlg = 0
            Define.Sentaku(0).strName = "" : Define.Sentaku(0).strName1 = "" : Define.Sentaku(0).strName2 = ""

            '''-----JYUGYOU Parts
            errpos = errpos + 1
            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
            gintJyugyo = CInt(read_Dataary(1))
            ' JUGYO: entries have a name line and a lock and option line. They are followed by a
            ' single CRLT row 0 and then the day and hour rows.
            If read_Dataary(0) <> "JUGYO:" Then Err.Raise(1099)
            ReDim Preserve Define.JUGYO(gintJyugyo + 1)
            InitTbJYUGYO(Define.JUGYO)
            For buf = 0 To gintJyugyo
                CRLTnumerr = 0
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.JUGYO(buf).intNum = buf
                Define.JUGYO(buf).strName = CStr(read_Dataary(1))
                Define.JUGYO(buf).strName1 = CStr(read_Dataary(2))
                Define.JUGYO(buf).strName2 = CStr(read_Dataary(3))
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                Define.JUGYO(buf).iLock = CInt(read_Dataary(0))

                Define.JUGYO(buf).iOPT = fstriNMExpand(CStr(read_Dataary(1))).iNM.Clone
                errpos = errpos + 1
                read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                ' Unlike SJYUGYO, the validation below applies to row 0 here, with the same rules
                ' for rooms and teachers depending on gSPFlg2 and gSPFlg.
                Define.JUGYO(buf).CRLT(0).intC = CInt(read_Dataary(0))    ''一応保存
                Define.JUGYO(buf).CRLT(0).intL = CInt(read_Dataary(1))
                Define.JUGYO(buf).CRLT(0).intR = CInt(read_Dataary(2))
                Define.JUGYO(buf).CRLT(0).intT = CInt(read_Dataary(3))

                Define.JUGYO(buf).CRLT(0).jFlg = CStr(read_Dataary(4)).PadRight(33).Replace(Chr(0), " ").ToCharArray
                If Define.JUGYO(buf).CRLT(0).jFlg.Length <> 33 Then ReDim Preserve Define.JUGYO(buf).CRLT(0).jFlg(32)

                ' The three names go through fstrCRcut after they are read, while the SJYUGYO
                ' names above are stored without it.
                Define.JUGYO(buf).strName = fstrCRcut(Define.JUGYO(buf).strName, 0)
                Define.JUGYO(buf).strName1 = fstrCRcut(Define.JUGYO(buf).strName1, 0)
                Define.JUGYO(buf).strName2 = fstrCRcut(Define.JUGYO(buf).strName2, 0)
                If Define.JUGYO(buf).CRLT(0).intC > gintClass Or Define.JUGYO(buf).CRLT(0).intC <= 0 Then Define.JUGYO(buf).CRLT(0).intC = 0 : CRLTnumerr = 1
                If Define.JUGYO(buf).CRLT(0).intR > gintRoom Or Define.JUGYO(buf).CRLT(0).intR <= 0 Then Define.JUGYO(buf).CRLT(0).intR = 0 : If gSPFlg2 <= 0 Then CRLTnumerr = 1 'Reg20
                If Define.JUGYO(buf).CRLT(0).intL > gintLesson Or Define.JUGYO(buf).CRLT(0).intL <= 0 Then Define.JUGYO(buf).CRLT(0).intL = 0 : CRLTnumerr = 1
                If Define.JUGYO(buf).CRLT(0).intT > gintTeach Or Define.JUGYO(buf).CRLT(0).intT <= 0 Then Define.JUGYO(buf).CRLT(0).intT = 0 : If gSPFlg <= 0 Then CRLTnumerr = 1

                errpos = errpos + 1
                Define.JUGYO(buf).numMAX = CInt(txtLineAr(errpos))
                ' Each day and hour rule is applied separately here. A negative day or hour is
                ' clamped to 0 on its own, a CRLT error zeroes both, and the intKnum shift matches
                ' the one for SJYUGYO.
                For buj = 1 To Define.JUGYO(buf).numMAX
                    errpos = errpos + 1
                    read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                    Define.JUGYO(buf).intDnum(buj) = CShort(read_Dataary(0))
                    Define.JUGYO(buf).intHnum(buj) = CShort(read_Dataary(1))
                    Define.JUGYO(buf).intNKJH(buj).intHOPT = CShort(read_Dataary(2))
                    Define.JUGYO(buf).intNKJH(buj).intJnum = CShort(read_Dataary(3))
                    Define.JUGYO(buf).intNKJH(buj).intKnum = CShort(read_Dataary(4))

                    If Define.JUGYO(buf).intDnum(buj) < 0 Then Define.JUGYO(buf).intDnum(buj) = 0
                    If Define.JUGYO(buf).intHnum(buj) < 0 Then Define.JUGYO(buf).intHnum(buj) = 0
                    If CRLTnumerr > 0 Then Define.JUGYO(buf).intDnum(buj) = 0 : Define.JUGYO(buf).intHnum(buj) = 0  '不正処理
                    If Define.JUGYO(buf).intNKJH(buj).intKnum > buj Then
                        Define.JUGYO(buf).intNKJH(buj).intJnum = CShort(buj + Define.JUGYO(buf).intNKJH(buj).intJnum - Define.JUGYO(buf).intNKJH(buj).intKnum)
                        Define.JUGYO(buf).intNKJH(buj).intKnum = CShort(buj)
                        If Define.JUGYO(buf).intNKJH(buj).intJnum <= 0 Or Define.JUGYO(buf).intNKJH(buj).intKnum <= 0 Then
                            Define.JUGYO(buf).intNKJH(buj).intJnum = CShort(buj) : Define.JUGYO(buf).intNKJH(buj).intKnum = CShort(buj)
                        End If
                    End If
                Next
            Next
            Define.JUGYO(0).strName = "" : Define.JUGYO(0).strName1 = "" : Define.JUGYO(0).strName2 = ""
            ' Entry 0 loses its names and all four CRLT indices, whatever the file held.
            Define.JUGYO(0).CRLT(0).intC = 0 : Define.JUGYO(0).CRLT(0).intR = 0 : Define.JUGYO(0).CRLT(0).intL = 0 : Define.JUGYO(0).CRLT(0).intT = 0

            ''クラスのTBL
            errpos = errpos + 1
            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
            ' The J-CLASS: row carries no count. The grid reuses gintClass from the CLASS:
            ' section, so both sections must agree.
            If read_Dataary(0) <> "J-CLASS:" Then Err.Raise(1099)
            ReDim Preserve InClass2020(gintClass + 1)
            InitTbINand2(InClass2020)
            ReDim Preserve HnClass2020(gintClass + 1)
            InitTbINand2(HnClass2020)
            ' Both arrays get gintClass + 2 slots and InitTbINand2, and intHnClass records the
            ' class count.
            intHnClass = gintClass '途中から追加した場合
            ' Each class has one cell for every day 0 to gintDay and hour 0 to gintHour. For
            ' example, gintDay 5 and gintHour 6 give 42 cells. Each cell is a count line, then
            ' count + 1 rows of four values, then a row of six flags.
            For bui = 0 To gintClass
                For buj = 0 To gintDay
                    For buk = 0 To gintHour
                        errpos = errpos + 1
                        InClass2020(bui).DDHH(buj)(buk).IntNumZero = CInt(txtLineAr(errpos))

                        ' The loop runs from 0 to IntNumZero inclusive, so a count of 0 still
                        ' reads one entry row.
                        For bul = 0 To InClass2020(bui).DDHH(buj)(buk).IntNumZero
                            errpos = errpos + 1
                            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                            InClass2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intNum = CShort(read_Dataary(0))
                            InClass2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intKnum = CShort(read_Dataary(1))
                            InClass2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intJnum = CShort(read_Dataary(2))
                            InClass2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intHOPT = CShort(read_Dataary(3))
                        Next

                        errpos = errpos + 1
                        read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                        ' CByte accepts only values from 0 to 255. A larger or negative flag
                        ' throws and ends the load in the Catch.
                        InClass2020(bui).DDHH(buj)(buk).iBADCount = CByte(read_Dataary(0))
                        InClass2020(bui).DDHH(buj)(buk).iBadFLG1 = CByte(read_Dataary(1))
                        InClass2020(bui).DDHH(buj)(buk).iBadFLG2 = CByte(read_Dataary(2))
                        InClass2020(bui).DDHH(buj)(buk).iBadFLG3 = CByte(read_Dataary(3))
                        InClass2020(bui).DDHH(buj)(buk).iBadFLG4 = CByte(read_Dataary(4))
                        InClass2020(bui).DDHH(buj)(buk).iBadFLG5 = CByte(read_Dataary(5))

                    Next
                Next
                ' After a class's last cell is read, its HnClass2020 slot is set to the result of
                ' tINClones for that class.
                HnClass2020(bui) = tINClones(InClass2020(bui))
            Next

            ''ROOMのTBL
            errpos = errpos + 1
            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
            ' J-Room: uses the same grid layout, with gintRoom entities and intHnRoom recording
            ' their count.
            If read_Dataary(0) <> "J-Room:" Then Err.Raise(1099)
            ReDim Preserve InRoom2020(gintRoom + 1) : ReDim Preserve HnRoom2020(gintRoom + 1)
            InitTbINand2(InRoom2020)
            InitTbINand2(HnRoom2020)
            intHnRoom = gintRoom
            For bui = 0 To gintRoom
                For buj = 0 To gintDay
                    For buk = 0 To gintHour
                        errpos = errpos + 1
                        InRoom2020(bui).DDHH(buj)(buk).IntNumZero = CInt(txtLineAr(errpos))
                        For bul = 0 To InRoom2020(bui).DDHH(buj)(buk).IntNumZero
                            errpos = errpos + 1
                            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                            InRoom2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intNum = CShort(read_Dataary(0))
                            InRoom2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intKnum = CShort(read_Dataary(1))
                            InRoom2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intJnum = CShort(read_Dataary(2))
                            InRoom2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intHOPT = CShort(read_Dataary(3))
                        Next
                        errpos = errpos + 1
                        read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                        InRoom2020(bui).DDHH(buj)(buk).iBADCount = CByte(read_Dataary(0))
                        InRoom2020(bui).DDHH(buj)(buk).iBadFLG1 = CByte(read_Dataary(1))
                        InRoom2020(bui).DDHH(buj)(buk).iBadFLG2 = CByte(read_Dataary(2))
                        InRoom2020(bui).DDHH(buj)(buk).iBadFLG3 = CByte(read_Dataary(3))
                        InRoom2020(bui).DDHH(buj)(buk).iBadFLG4 = CByte(read_Dataary(4))
                        InRoom2020(bui).DDHH(buj)(buk).iBadFLG5 = CByte(read_Dataary(5))
                    Next
                Next
                HnRoom2020(bui) = tINClones(InRoom2020(bui))
            Next
            errpos = errpos + 1
            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
            ' J-Lesson: fills only InLesson2020; no Hn array or count is set for lessons.
            If read_Dataary(0) <> "J-Lesson:" Then Err.Raise(1099)
            ReDim Preserve InLesson2020(gintLesson + 1)
            InitTbINand2(InLesson2020)
            For bui = 0 To gintLesson
                For buj = 0 To gintDay
                    For buk = 0 To gintHour
                        errpos = errpos + 1
                        InLesson2020(bui).DDHH(buj)(buk).IntNumZero = CInt(txtLineAr(errpos))
                        For bul = 0 To InLesson2020(bui).DDHH(buj)(buk).IntNumZero
                            errpos = errpos + 1
                            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                            InLesson2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intNum = CShort(read_Dataary(0))
                            InLesson2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intKnum = CShort(read_Dataary(1))
                            InLesson2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intJnum = CShort(read_Dataary(2))
                            InLesson2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intHOPT = CShort(read_Dataary(3))
                        Next
                        errpos = errpos + 1
                        read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                        InLesson2020(bui).DDHH(buj)(buk).iBADCount = CByte(read_Dataary(0))
                        InLesson2020(bui).DDHH(buj)(buk).iBadFLG1 = CByte(read_Dataary(1))
                        InLesson2020(bui).DDHH(buj)(buk).iBadFLG2 = CByte(read_Dataary(2))
                        InLesson2020(bui).DDHH(buj)(buk).iBadFLG3 = CByte(read_Dataary(3))
                        InLesson2020(bui).DDHH(buj)(buk).iBadFLG4 = CByte(read_Dataary(4))
                        InLesson2020(bui).DDHH(buj)(buk).iBadFLG5 = CByte(read_Dataary(5))
                    Next
                Next
            Next
            errpos = errpos + 1
            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
            ' J-Teach: uses the same layout for gintTeach teachers, filling InTeach2020 and
            ' setting HnTeach2020 through tINClones.
            If read_Dataary(0) <> "J-Teach:" Then Err.Raise(1099)
            ReDim Preserve InTeach2020(gintTeach + 1), HnTeach2020(gintTeach + 1)
            InitTbINand2(InTeach2020)
            InitTbINand2(HnTeach2020)
            intHnTeach = gintTeach
            For bui = 0 To gintTeach
                For buj = 0 To gintDay
                    For buk = 0 To gintHour
                        errpos = errpos + 1
                        InTeach2020(bui).DDHH(buj)(buk).IntNumZero = CInt(txtLineAr(errpos))
                        For bul = 0 To InTeach2020(bui).DDHH(buj)(buk).IntNumZero
                            errpos = errpos + 1
                            read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                            InTeach2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intNum = CShort(read_Dataary(0))
                            InTeach2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intKnum = CShort(read_Dataary(1))
                            InTeach2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intJnum = CShort(read_Dataary(2))
                            InTeach2020(bui).DDHH(buj)(buk).IntNKJH_AR(bul).intHOPT = CShort(read_Dataary(3))
                        Next
                        errpos = errpos + 1
                        read_Dataary = txtLineAr(errpos).Split(New Char() {","c})
                        InTeach2020(bui).DDHH(buj)(buk).iBADCount = CByte(read_Dataary(0))
                        InTeach2020(bui).DDHH(buj)(buk).iBadFLG1 = CByte(read_Dataary(1))
                        InTeach2020(bui).DDHH(buj)(buk).iBadFLG2 = CByte(read_Dataary(2))
                        InTeach2020(bui).DDHH(buj)(buk).iBadFLG3 = CByte(read_Dataary(3))
                        InTeach2020(bui).DDHH(buj)(buk).iBadFLG4 = CByte(read_Dataary(4))
                        InTeach2020(bui).DDHH(buj)(buk).iBadFLG5 = CByte(read_Dataary(5))
                    Next
                Next
                HnTeach2020(bui) = tINClones(InTeach2020(bui))
            Next

            '--- 追加ＴＥＮＡ残し 20240529
            GIntMaximum_tblVShitei = 4
            ' The three TenatblV_Shitei arrays are fixed at 4 slots on every load. Slots 1 to 4
            ' get default names such as 指定情報一覧設定1, and slot 0 is left unnamed.
            ReDim Preserve TenatblV_Shitei(GIntMaximum_tblVShitei)
            ReDim Preserve Str_TenatblV_Shitei_Name(GIntMaximum_tblVShitei)
            ReDim Preserve Size_TenatblV_Shitei(GIntMaximum_tblVShitei)
            Dim bug As Integer
            For bug = 1 To GIntMaximum_tblVShitei
                Str_TenatblV_Shitei_Name(bug) = "指定情報一覧設定" & bug.ToString
            Next


            ' ReDimIN and AllSJ_PrepareAI run only once every table and grid has been filled.
            Call ReDimIN()


            '------------------------------------
            '20180106'
            Call AI2020.AllSJ_PrepareAI()
            '＊★  名前作り直し
            '----------20231127ついか
            ReDim Preserve prin.gintSELClass(gintClass + 1)    '追加に追従   '20150605
            ' Each selection array is resized to its entity count + 2, keeping existing values.
            ReDim Preserve prin.gintSELRoom(gintRoom + 1)      '追加に追従   '20150605
            ReDim Preserve prin.gintSELLesson(gintLesson + 1)  '追加に追従   '20150605
            ReDim Preserve prin.gintSELTeach(gintTeach + 1)    '追加に追従   '20150605
            ' sTanninSet runs for classes 1 to gintClass only when both classes and teachers
            ' exist.
            If gintClass > 0 And gintTeach > 0 Then
                Dim i As Integer
                For i = 1 To gintClass
                    MainAndSub.sTanninSet(i)
                Next
            End If
            ' The loaded path is compared as a string with the SAVEPATH setting. That setting
            ' defaults to the AplPath setting, itself defaulting to .\, followed by 自動バックアップ.ide.
            ' Only an exact match triggers the warning to save under a new name.
            If FileName = GetSetting("ideaAI2026T", "OPTION", "SAVEPATH", GetSetting("ideaAI2026T", "USER", "AplPath", ".\") & "自動バックアップ.ide") Then
                'バックアップからならば。
                MessageBox.Show(mdi2020.Instance, "バックアップファイルからデータを読み込みました。この後、すぐに「名前を変えて保存」を行って下さい。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            '-------------------------------------
            ik = False
            ' ik is cleared before sJSSETALL(True) runs.
            Call MainAndSub.sJSSETALL(True)
            System.GC.Collect()
        Catch ex As Exception
            ' The tables are not restored when parsing fails. Whatever was filled before the
            ' failing line stays in place after subInitTBL's reset.
            ik = False
            ' The error number is also the return value. Error 9, raised for an index past the end
            ' of the lines or fields, shares its message with 1098 about damaged data or the wrong
            ' encoding.
            funGetIdeFile = Err.Number
            Select Case Err.Number
                Case 9
                    Dim message As String
                    message = "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。"

                    MessageBox.Show(mdi2020.Instance, message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)


                Case 1098
                    Dim message As String
                    message = "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。"

                    MessageBox.Show(mdi2020.Instance, message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' 1099 comes from a section tag mismatch. Its message says the file is damaged or
                ' does not belong to this application.
                Case 1099
                    Dim message As String
                    message = "指定されたファイルは、データが壊れているか、イデアのＡＩ時間割 のファイルではありません。読み込むことができません。"

                    MessageBox.Show(mdi2020.Instance, message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Only this branch copies gstrDESTPATH back from gstrDataFileName in the parse
                ' handler.
                Case Else
                    MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    gstrDESTPATH = gstrDataFileName
                    Exit Function
            End Select
        End Try
        ' Reached after a full load, returning 0, and after the 9, 1098 and 1099 messages,
        ' returning that number.
        ik = False
        Exit Function
    End Function

End Module
