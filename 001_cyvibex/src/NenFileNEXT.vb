''' <summary>
''' Saves and loads a Shift-JIS, CRLF-separated text file that holds one school year of data: a
''' month table, period times, a 366-day calendar, class, lesson and teacher names, and per-day
''' class details, all kept in shared module-level state such as basFileN and filedefine.
''' subPutNewIdjxFile writes the sections in a fixed order and pads records with blank lines.
''' subGetNewIdjxFile walks the same layout with a single line index and skips the padding by count.
''' Both take fileout.gstrDESTPATH as the path, so the blank-line counts in the two methods must
''' stay equal. After loading, the reader points gstrDESTPATH at the timetable file named in the
''' header and loads that file.
''' </summary>
Module NenFileNEXT
    ''' <summary>
    ''' Set only while subPutNewIdjxFile runs; a call that arrives meanwhile returns at once without
    ''' writing, and the Finally block clears it even when writing throws.
    ''' </summary>
    Private isWriting As Boolean

    ''' <summary>
    ''' Writes every section from the shared state; each WriteLine here is one line the reader
    ''' counts, so adding or removing a line, even a blank one, must be matched by an i1 step in
    ''' subGetNewIdjxFile.
    ''' </summary>
    Friend Sub subPutNewIdjxFile()
        If isWriting Then Return
        isWriting = True

        Try
            Dim intLoopIdx As Short
            Dim intLoopCount As Short

            ' 年間実績データ
            Dim gstrDataFileName As String

            gstrDataFileName = fileout.gstrDESTPATH

            ' False overwrites any existing file; if an exception leaves the method part way,
            ' Using disposes the writer and the file holds only the sections written so far.
            Using sw As New System.IO.StreamWriter(gstrDataFileName, False, System.Text.Encoding.GetEncoding("shift_jis"))
            sw.NewLine = vbCrLf ' 読込は CRLF で行を分けるので、Mono でも CRLF で書く

            ' Start and end are written as the month string, plus "/" and the day when a day is
            ' set; the reader splits them again at the second slash.
            Dim wstrKeiST As String = PeriodStart
            If PeriodStartDay <> "" Then
                wstrKeiST = wstrKeiST + "/" + PeriodStartDay
            End If
            Dim wstrKeiED As String = basFileN.PeriodEnd
            If PeriodEndDay <> "" Then
                wstrKeiED = wstrKeiED + "/" + PeriodEndDay
            End If
            ' Fields are in the order the reader indexes them: once the reader drops the path and
            ' comment, the year is idxs(0) and the fields from the start period onward are idxs(3)
            ' to idxs(12). The literal 2025 lands in idxs(9), which the reader compares with its
            ' own 2025 to warn about newer files.
            sw.WriteLine(basFileN.gintNENDO & ",""" & basFileN.gstrJikanFile & """,""" & basFileN.gstrNComent & """,""" & wstrKeiST & """,""" & wstrKeiED & """,""" & basFileN.strOBIflg & """,""" & filedefine.gintDMAX & """,""" & filedefine.gintHMAX & """,""" & basFileN.GintInputType & """,""" & (2025).ToString & """,""" & gintObiflg & """,""" & GintNoJPNHoliday & """,""" & GintNoDoyoubi & """")

            '--------------------------------------------------------------------
            'Write ADD 1999.3.15
            '--------------------------------------------------------------------
            Dim strTimeSpanBetweenAR As String = ""
            ' Each gap becomes minute text joined by commas; with no array or an empty one the
            ' line is written empty, and the reader then resizes the array to one element.
            If Not (GTimeSpanBetweenAR Is Nothing) AndAlso (GTimeSpanBetweenAR.Length > 0) Then
                For intLoopIdx = 0 To GTimeSpanBetweenAR.Length - 1
                    If intLoopIdx = 0 Then
                        strTimeSpanBetweenAR = GTimeSpanBetweenAR(intLoopIdx).TotalMinutes.ToString
                    Else
                        strTimeSpanBetweenAR = strTimeSpanBetweenAR + "," + GTimeSpanBetweenAR(intLoopIdx).TotalMinutes.ToString
                    End If
                Next
            End If
            sw.WriteLine(strTimeSpanBetweenAR)
            ' Only the time of day of GDateTimeStart is written, so its date part is not kept
            ' across a save and load.
            sw.WriteLine(GDateTimeStart.ToString("HH:mm") + "," + GTimeSpanKihonJugyoTime.TotalMinutes.ToString + "," + GTimeSpanLunch.TotalMinutes.ToString + "," + GTimeSpanBetween.TotalMinutes.ToString)
            '--------------------------------------------------------------------
            'Write END
            '--------------------------------------------------------------------
            sw.WriteLine("")
            sw.WriteLine("")
            sw.WriteLine("")
            sw.WriteLine("")


            ' Thirteen month entries, indices 0 to 12, two lines each; the reader compares
            ' PeriodStart and PeriodEnd against entries 1 to 12 of gstrNENGETU.
            For intLoopIdx = 0 To 12
                'WRITE GINTNEN(),GINTGETU(),GSTRNENGETU()
                sw.WriteLine(basFileN.gintNEN(intLoopIdx) & "," & basFileN.gintGETU(intLoopIdx) & ",""" & gstrNENGETU(intLoopIdx) & """")
                ''追加('98.11.21)
                sw.WriteLine("")
            Next intLoopIdx

            '授業可能時間の更新'
            Call InitDateTimeKihon()
            ' Bounds are inclusive, giving (gintDMAX + 1) times (gintHMAX + 1) blocks of four
            ' lines: from-time, to-time and two blanks. DateTime.ToString uses the current
            ' culture, and the reader parses with it too.
            For intLoopIdx = 0 To filedefine.gintDMAX
                For intLoopCount = 0 To filedefine.gintHMAX
                    'WRITE 授業可能時間
                    sw.WriteLine(GDateTimeKihon(intLoopIdx)(intLoopCount).DateFrom.ToString)
                    sw.WriteLine(GDateTimeKihon(intLoopIdx)(intLoopCount).DateTo.ToString)
                    '結局以下は使用していない'20130531
                    ''追加('98.11.21)
                    sw.WriteLine("")
                    ''追加('98.11.21)
                    sw.WriteLine("")
                Next
            Next

            Call subStarChg()
            sw.WriteLine("""カレンダ""")

            ' Only days 1 to 366 are written; entry 0 is never written. Each day is one field
            ' line, then eleven lines per period: the period value followed by ten blanks,
            ' matching the eleven i1 steps in the reader.
            For intLoopIdx = 1 To 366
                'カレンダ情報
                sw.WriteLine(basFileN.Nenkan(intLoopIdx).ntype & "," & basFileN.Nenkan(intLoopIdx).intNenGetu & "," & basFileN.Nenkan(intLoopIdx).intNiti & "," & basFileN.Nenkan(intLoopIdx)._weekday & "," & basFileN.Nenkan(intLoopIdx).intDayindex & ",""" & Trim(New String(basFileN.Nenkan(intLoopIdx).strMemo)) & """,""" & Trim(New String(basFileN.Nenkan(intLoopIdx).strGyoji)) & """")

                For intLoopCount = 0 To filedefine.gintHMAX
                    sw.WriteLine(basFileN.Nenkan(intLoopIdx).intJigen(intLoopCount))
                    ''追加('98.11.21)
                    sw.WriteLine("")
                    sw.WriteLine("")
                    sw.WriteLine("")
                    sw.WriteLine("")
                    sw.WriteLine("")
                    sw.WriteLine("")
                    sw.WriteLine("") '留意事項1
                    sw.WriteLine("") '留意事項2
                    sw.WriteLine("") '留意事項3
                    sw.WriteLine("") '留意事項4

                Next

            Next
            Call subStarChg()

            'クラス名
            sw.WriteLine("""クラス名""," & basFileN.ClassCount)
            For intLoopIdx = 1 To basFileN.ClassCount
                sw.WriteLine("""" & basFileN.strCname(intLoopIdx) & """")
            Next

            Call subStarChg()
            '科目名
            sw.WriteLine("""科目名""," & basFileN.LessonColumnMax)
            For intLoopIdx = 1 To basFileN.LessonColumnMax
                sw.WriteLine("""" & basFileN.strLname(intLoopIdx) & """")
            Next

            Call subStarChg()
            sw.WriteLine("""先生名""," & basFileN.TeacherCount)
            For intLoopIdx = 1 To basFileN.TeacherCount
                sw.WriteLine("""" & basFileN.strTname(intLoopIdx) & """")
            Next

            Call subStarChg()

            ' The reader skips this label line. Each day block after it begins with its own index,
            ' which the reader uses to store the record, so blocks are placed by that number, not
            ' by position.
            sw.WriteLine("""実績データ明細""")
            '実績データ

            Dim strOutTemp As String = ""
            Dim strOutTemp2 As String = ""

            For intLoopIdx = 1 To 366
                sw.WriteLine(intLoopIdx)
                ' The date goes between # signs in yyyy-MM-dd form, followed by the timetable
                ' file, the day of week and CLMAX, which sets how many class blocks follow.
                sw.WriteLine("#" & basFileN.ActualRecords(intLoopIdx).atDate.ToString("yyyy-MM-dd") & "#,""" & basFileN.ActualRecords(intLoopIdx).JikanFile & """," & basFileN.ActualRecords(intLoopIdx)._dayOfWeek & "," & basFileN.ActualRecords(intLoopIdx).CLMAX)
                'Writeも年間の授業に変更'20130531
                strOutTemp2 = CStr(basFileN.ActualRecords(intLoopIdx)._periodNumbers(0))
                For intLoopCount = 1 To filedefine.gintHMAX
                    strOutTemp2 = strOutTemp2 & "," & basFileN.ActualRecords(intLoopIdx)._periodNumbers(intLoopCount)
                Next
                sw.WriteLine(strOutTemp2)
                ' Classes run from 1 to CLMAX. Each has one CNUM line, then ten lines per period:
                ' Tnum, Lnum and Rnum on one line, the from-time, the to-time and seven blanks.
                For intLoopCount = 1 To basFileN.ActualRecords(intLoopIdx).CLMAX
                    sw.WriteLine(basFileN.ActualRecords(intLoopIdx)._classes(intLoopCount).CNUM)
                    For intWk As Integer = 0 To filedefine.gintHMAX
                        sw.WriteLine(basFileN.ActualRecords(intLoopIdx)._classes(intLoopCount).Tnum(intWk) & "," & _
                            basFileN.ActualRecords(intLoopIdx)._classes(intLoopCount).Lnum(intWk) & "," & _
                            basFileN.ActualRecords(intLoopIdx)._classes(intLoopCount).Rnum(intWk))
                        sw.WriteLine(basFileN.ActualRecords(intLoopIdx)._classes(intLoopCount).DateJigenFromTo(intWk).DateFrom.ToString)
                        sw.WriteLine(basFileN.ActualRecords(intLoopIdx)._classes(intLoopCount).DateJigenFromTo(intWk).DateTo.ToString)
                        sw.WriteLine("")
                        sw.WriteLine("")
                        sw.WriteLine("")
                        sw.WriteLine("")
                        sw.WriteLine("")
                        sw.WriteLine("")
                        sw.WriteLine("") '留意事項１
                    Next
                Next
            Next


            ' Reached only when every section has been written. If an exception occurs, it goes on
            ' to the caller, which tells the user; gintUpdateFlg keeps its value, isWriting is cleared.
            sw.Close()
            gintUpdateFlg = 0
            End Using

        Finally
            isWriting = False
        End Try
    End Sub

    ''' <summary>
    ''' 年間実績データ読込み
    ''' </summary>
    Public Sub subGetNewIdjxFile()

        ' Reads the whole file at once into line arrays and fills the shared state section by
        ' section, with i1 as the index of the next line. Once the handler is set, a parse failure
        ' outside the class-name header jumps to Err_Filre_None, which reports an unreadable file
        ' and clears gstrDESTPATH.
        Dim intLoopIdx As Short
        Dim intLoopCount As Integer
        Dim gstrDataFileName As String = ""
        Dim strTmp As String = ""
        Dim strTmp1 As String = ""
        Dim strTmp2 As String = ""

        Dim i As Short
        Dim intRet As Short
        Dim intResult As Object

        Dim gintDataFileNum As Short
        Dim intFK As Short

        'マウスポインタを砂時計に
        SetMousePtr(gintMOUSE_HOURGLASS)
        frmReport.Visible = False

        gstrDataFileName = fileout.gstrDESTPATH

        ' A missing file only shows a message here; reading continues, the open below then throws,
        ' and the handler reports the file as unreadable.
        If FileExists(gstrDataFileName) = 0 Then
            intRet = MsgBox(ResolveResString(551), _
              MsgBoxStyle.OkOnly)
        End If

        If System.IO.Path.GetExtension(gstrDataFileName) = ".idjx" Then
            '指定されたファイルが主データファイルの場合
        End If

        ' Both arrays get 367 entries, 0 to 366, and all are reset before loading, so days absent
        ' from the file keep their initialized values.
        ReDim Preserve basFileN.Nenkan(366)
        ReDim Preserve basFileN.ActualRecords(366)

        For intLoopIdx = 0 To 366
            basFileN.ActualRecords(intLoopIdx).Initialize()
            basFileN.Nenkan(intLoopIdx).Initialize()
        Next intLoopIdx

        ' Counts start at zero, so a read that stops early leaves them at zero.
        ClassCount = 0
        LessonColumnMax = 0
        TeacherCount = 0
        gintUpdateFlg = 0

        On Error GoTo Err_Filre_None

        ' 1999.03.15 改造
        '
        '向後互換用に残しているので、いい加減に
        '容量の大きいファイルを読み込む書き方を止めた方がよい
        '
        'これじゃバッファが１にしてあるようなものだ。
        Dim srUnibrew As New System.IO.StreamReader(gstrDataFileName, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)

        Dim strContents As String = srUnibrew.ReadToEnd
        srUnibrew.Close()

        Dim i1 As Integer = 0
        Dim idxs As Object()

        ' Every double quote in the file is removed before parsing, so quotes never survive a
        ' round trip. Fields are then split on commas; the timetable path and the comment in the
        ' first line and the calendar's memo and event text, which may hold commas, are taken
        ' from the lines as written (hikakuquoted).
        Dim hikakuquoted As String() = strContents.Split(New String() {"" + vbCrLf}, StringSplitOptions.None)
        strContents = Replace(strContents, """", "")

        ' Removing quotes keeps every line break, so hikakuquoted and hikakunenkan share line
        ' numbering and one i1 indexes both.
        Dim hikakunenkan As String() = strContents.Split(New String() {"" + vbCrLf}, StringSplitOptions.None)

        'リソースを出来るだけ開放する
        GC.Collect()

        ' The timetable path and the comment, the first two quoted fields, each end at a
        ' quote-comma-quote, so commas inside them stay; the other fields are split on commas.
        Dim hikakuhead As String() = Split(hikakuquoted(i1), """,""", 3)
        ' For a header 5,"p,q","c","s","e",... the first piece is 5,"p,q and the third holds the
        ' fields from s on. Joining the text before the first quote, two empty fields and that
        ' third piece gives 5,,,s,e,... once quotes are removed, so idxs keeps the writer's
        ' indices, with 1 and 2 empty.
        idxs = Replace(Left(hikakuhead(0), InStr(hikakuhead(0), """") - 1) & ",," & hikakuhead(2), """", "").Split(New Char() {","c})

        gintNENDO = CShort(idxs(0))
        ' The path is everything from the first quote of the first piece, with that quote dropped.
        gstrJikanFile = Mid(hikakuhead(0), InStr(hikakuhead(0), """")).Replace("""", "")

        gstrNComent = hikakuhead(1).Replace("""", "")
        PeriodStart = idxs(3)
        PeriodEnd = idxs(4)
        strOBIflg = idxs(5)
        gintDMAX = CShort(idxs(6))
        gintHMAX = CShort(idxs(7))
        '1~3 0 or 1' 20130418
        GintInputType = CInt(idxs(8))

        Dim vsversion As Integer
        ' A missing or non-numeric tenth field counts as 2025, so such files raise no
        ' newer-version warning.
        If (idxs.Length <= 9) OrElse (Not Int32.TryParse(CStr(idxs(9)), vsversion)) Then
            vsversion = 2025
        End If

        ' The last three flags are read only when all thirteen fields are present; otherwise they
        ' keep their current values.
        If idxs.Length > 12 Then
            gintObiflg = CShort(idxs(10))
            GintNoJPNHoliday = CType(idxs(11), Integer)
            GintNoDoyoubi = CShort(idxs(12))
        End If

        Call SaveRegJisseki()

        i1 = i1 + 1
        '--------------------------------------------------------------------
        '--------------------------------------------------------------------
        'Write ADD 1999.3.15
        idxs = hikakunenkan(i1).Split(New Char() {","c})
        '文字列配列の時間割ファイルの情報をTimeSpan配列へコピー
        Dim iValue As Integer
        If (Not (idxs Is Nothing)) AndAlso (idxs.Length > 0) Then
            ' Array.Resize keeps existing elements. A gap that fails Int32.TryParse, such as
            ' minutes with a fraction, or that is zero or less, keeps its earlier value, or
            ' TimeSpan.Zero in a newly added slot.
            Array.Resize(GTimeSpanBetweenAR, idxs.Length)
            For i = 0 To idxs.Length - 1
                If Int32.TryParse(idxs(i), iValue) Then
                    If iValue > 0 Then
                        GTimeSpanBetweenAR(i) = TimeSpan.FromMinutes(iValue)
                    End If
                End If
            Next
        End If

        '--------------------------------------------------------------------
        i1 = i1 + 1
        '--------------------------------------------------------------------
        'Write ADD 1999.3.15
        idxs = hikakunenkan(i1).Split(New Char() {","c})
        '文字列の時間割ファイルの情報をDateTimeへコピー
        DateTime.TryParse(CStr(idxs(0)), GDateTimeStart)
        If (Int32.TryParse(CStr(idxs(1)), iValue)) Then
            GTimeSpanKihonJugyoTime = TimeSpan.FromMinutes(iValue)
        End If
        If (Int32.TryParse(CStr(idxs(2)), iValue)) Then
            GTimeSpanLunch = TimeSpan.FromMinutes(iValue)
        End If
        If (Int32.TryParse(CStr(idxs(3)), iValue)) Then
            GTimeSpanBetween = TimeSpan.FromMinutes(iValue)
        End If

        Call SaveRegTimes()

        '月の形式が変更されてるのでカットオーバー付近のファイル以外は変換できない'20110316
        '以下を追加
        i1 = i1 + 1
        i1 = i1 + 1
        i1 = i1 + 1
        i1 = i1 + 1
        i1 = i1 + 1
        ' Two lines per month, the second one blank.
        For intLoopIdx = 0 To 12
            idxs = hikakunenkan(i1).Split(New Char() {","c})
            gintNEN(intLoopIdx) = CShort(idxs(0))
            gintGETU(intLoopIdx) = CShort(idxs(1))
            gstrNENGETU(intLoopIdx) = CStr(idxs(2))
            i1 = i1 + 1
            i1 = i1 + 1
        Next intLoopIdx
        'ここでおいとく'20110316
        Call subMDSET(gintNENDO)

        PeriodStartDay = ""
        ' When the value holds a second slash followed by at least two characters, those two
        ' characters become the day and the text before that slash stays as the month string. For
        ' x/y/dd, PeriodStart becomes x/y and PeriodStartDay becomes dd. Otherwise the day
        ' defaults to " 1".
        i = InStr(1, PeriodStart, "/")
        If i > 0 Then
            i = InStr(i + 1, PeriodStart, "/")
            If i > 0 And i + 1 < Len(PeriodStart) Then
                PeriodStartDay = Mid$(PeriodStart, i + 1, 2)
                PeriodStart = Left$(PeriodStart, i - 1)
            End If
        End If
        If PeriodStartDay = "" Then PeriodStartDay = " 1"

        PeriodEndDay = ""
        i = InStr(1, PeriodEnd, "/")
        If i > 0 Then
            i = InStr(i + 1, PeriodEnd, "/")
            If i > 0 And i + 1 < Len(PeriodEnd) Then
                PeriodEndDay = Mid$(PeriodEnd, i + 1, 2)
                PeriodEnd = Left$(PeriodEnd, i - 1)
            End If
        End If
        ' When the end value has no day, the day count of the month whose gstrNENGETU entry equals
        ' PeriodEnd is used, right-aligned to two characters. A single-digit count gets a leading
        ' space, and with no match the day stays empty.
        If PeriodEndDay = "" Then
            For i = 1 To 12
                If gstrNENGETU(i) = PeriodEnd Then
                    PeriodEndDay = Right$(" " & Trim$(MonthDays(i)), 2)
                End If
            Next

        End If

        ' An empty period falls back to the first and twelfth month entries.
        If PeriodStart = "" Then
            PeriodStart = gstrNENGETU(1)
            PeriodStartDay = " 1"
        End If
        If PeriodEnd = "" Then
            PeriodEnd = gstrNENGETU(12)
            PeriodEndDay = "31"
        End If

        ' gintKeisan(i) is 1 from the month equal to PeriodStart through the month equal to
        ' PeriodEnd, inclusive, because the flag is raised before the assignment and dropped after
        ' it. With start at month 3 and end at month 5, entries 3, 4 and 5 are 1. If the start
        ' matches no month, all twelve stay 0.
        intFK = 0
        For i = 1 To 12
            If PeriodStart = gstrNENGETU(i) Then intFK = 1
            gintKeisan(i) = intFK
            If PeriodEnd = gstrNENGETU(i) Then intFK = 0
        Next


        '授業可能時間の更新'
        Call InitDateTimeKihon()
        ' These are the same four-line blocks as the writer's; a time that fails to parse is left
        ' as DateTime.MinValue.
        For intLoopIdx = 0 To filedefine.gintDMAX
            For intLoopCount = 0 To filedefine.gintHMAX
                idxs = hikakunenkan(i1).Split(New Char() {","c})
                DateTime.TryParse(CStr(idxs(0)), GDateTimeKihon(intLoopIdx)(intLoopCount).DateFrom)
                i1 = i1 + 1
                idxs = hikakunenkan(i1).Split(New Char() {","c})
                DateTime.TryParse(CStr(idxs(0)), GDateTimeKihon(intLoopIdx)(intLoopCount).DateTo)
                i1 = i1 + 1
                i1 = i1 + 1
                i1 = i1 + 1
            Next
        Next

        'カレンダ情報
        strTmp = hikakunenkan(i1)
        i1 = i1 + 1

        For intLoopIdx = 1 To 366
            'カレンダ情報
            idxs = hikakunenkan(i1).Split(New Char() {","c})
            Nenkan(intLoopIdx).ntype = CShort(idxs(0))
            Nenkan(intLoopIdx).intNenGetu = CShort(idxs(1))
            Nenkan(intLoopIdx).intNiti = CShort(idxs(2))
            Nenkan(intLoopIdx)._weekday = CShort(idxs(3))
            Nenkan(intLoopIdx).intDayindex = CShort(idxs(4))
            ' The memo and the event are the line's last two fields, each written in quotes: they
            ' part at the last quote-comma-quote, so commas inside them stay in the text.
            strTmp1 = hikakuquoted(i1)
            ' For 1,2,3,4,5,"a,b","c" the memo runs from the first quote to the last "," and gives
            ' a,b once quotes are removed. The event is the text three characters past that ",",
            ' with its closing quote dropped, here c.
            Nenkan(intLoopIdx).strMemo = Replace(Mid(strTmp1, InStr(strTmp1, """"), InStrRev(strTmp1, """,""") - InStr(strTmp1, """")), """", "")
            Nenkan(intLoopIdx).strGyoji = Replace(Mid(strTmp1, InStrRev(strTmp1, """,""") + 3), """", "")

            ' A day whose month index is 0 gets no date here; otherwise CDate parses the month
            ' string plus the day. The detail section below can overwrite this date.
            If Nenkan(intLoopIdx).intNenGetu > 0 Then
                ActualRecords(intLoopIdx).atDate = CDate(gstrNENGETU(Nenkan(intLoopIdx).intNenGetu) + "/" + Trim$(Str$(Nenkan(intLoopIdx).intNiti)))
            End If


            i1 = i1 + 1
            For intLoopCount = 0 To filedefine.gintHMAX
                '学時
                Nenkan(intLoopIdx).intJigen(intLoopCount) = CShort(hikakunenkan(i1))

                i1 = i1 + 1
                i1 = i1 + 1
                i1 = i1 + 1
                i1 = i1 + 1
                i1 = i1 + 1
                i1 = i1 + 1
                i1 = i1 + 1
                'INSERT ADD 1999.5.21
                i1 = i1 + 1
                i1 = i1 + 1
                i1 = i1 + 1
                i1 = i1 + 1
                'END
            Next intLoopCount

        Next intLoopIdx

        Call subStarChg()

        ' While the class header is read, an error jumps straight to the timetable step below,
        ' skipping the names and day details and leaving the counts at zero; the general handler
        ' comes back right after.
        On Error GoTo Err_subGetNewIdjxFile

        'クラス名
        idxs = hikakunenkan(i1).Split(New Char() {","c})
        strTmp = CStr(idxs(0))
        ClassCount = CShort(idxs(1))
        i1 = i1 + 1
        On Error GoTo Err_Filre_None
        ' ReDim drops the old names; index 0 is not filled.
        ReDim strCname(ClassCount)
        For intLoopIdx = 1 To ClassCount
            strCname(intLoopIdx) = hikakunenkan(i1)
            i1 = i1 + 1
        Next
        '科目名
        idxs = hikakunenkan(i1).Split(New Char() {","c})
        strTmp = CStr(idxs(0))
        LessonColumnMax = CShort(idxs(1))
        i1 = i1 + 1
        ReDim strLname(LessonColumnMax)
        For intLoopIdx = 1 To LessonColumnMax
            strLname(intLoopIdx) = hikakunenkan(i1)
            i1 = i1 + 1
        Next
        idxs = hikakunenkan(i1).Split(New Char() {","c})
        strTmp = CStr(idxs(0))
        TeacherCount = CShort(idxs(1))
        i1 = i1 + 1
        'TREE ADD 1999.5.22
        ReDim strTname(TeacherCount)
        For intLoopIdx = 1 To TeacherCount
            strTname(intLoopIdx) = hikakunenkan(i1)
            i1 = i1 + 1
        Next
        Call subStarChg()
        ' Skips the detail label line.
        strTmp = hikakunenkan(i1)
        i1 = i1 + 1
        '年間時間割読込み直前のならしルーチン'20130422
        For intLoopIdx = 0 To 366
            ActualRecords(intLoopIdx).InitializePre()
            Nenkan(intLoopIdx).InitializePre()
        Next

        Dim CLNUM As Short
        CLNUM = 0
        ' The file ends with CRLF, so the last element of the split is empty, and stopping one
        ' short keeps the loop off it. Each pass reads one day block whose first line gives the
        ' record index.
        While i1 < hikakunenkan.Length - 1
            '実績データ
            CLNUM = CShort(hikakunenkan(i1))
            ' CLNUM comes from the file, so a value outside 0 to 366 fails on the array access and
            ' goes to the handler.
            ActualRecords(CLNUM).JikanFile = ""
            i1 = i1 + 1
            idxs = hikakunenkan(i1).Split(New Char() {","c})

            ' CDate parses the first field of the quote-stripped line, and the result replaces any
            ' date set from the calendar.
            ActualRecords(CLNUM).atDate = CDate(idxs(0))
            ActualRecords(CLNUM).JikanFile = CStr(idxs(1))
            ActualRecords(CLNUM)._dayOfWeek = CShort(idxs(2))
            ActualRecords(CLNUM).CLMAX = CShort(idxs(3))
            i1 = i1 + 1
            idxs = hikakunenkan(i1).Split(New Char() {","c})
            'OBINOも年間用の大きさに変更'20130531

            For intLoopCount = 0 To filedefine.gintHMAX
                ActualRecords(CLNUM)._periodNumbers(intLoopCount) = CShort(idxs(intLoopCount))
            Next
            i1 = i1 + 1
            ' CLMAX, read above, sets how many class blocks follow: each is one CNUM line and ten
            ' lines per period, as in the writer.
            For intLoopIdx = 1 To ActualRecords(CLNUM).CLMAX
                ActualRecords(CLNUM)._classes(intLoopIdx).CNUM = CShort(hikakunenkan(i1))
                i1 = i1 + 1
                For intLoopCount = 0 To filedefine.gintHMAX
                    'OBINOに続き、日付とTimeSpanについても年間版に改造

                    idxs = hikakunenkan(i1).Split(New Char() {","c})
                    ActualRecords(CLNUM)._classes(intLoopIdx).Tnum(intLoopCount) = CShort(idxs(0))
                    ActualRecords(CLNUM)._classes(intLoopIdx).Lnum(intLoopCount) = CShort(idxs(1))
                    ' When the third number is absent, Rnum keeps its earlier value.
                    If Not (idxs Is Nothing) AndAlso (idxs.Length > 2) Then
                        ActualRecords(CLNUM)._classes(intLoopIdx).Rnum(intLoopCount) = CShort(CStr(idxs(2)))
                    End If

                    i1 = i1 + 1
                    idxs = hikakunenkan(i1).Split(New Char() {","c})
                    DateTime.TryParse(CStr(idxs(0)), ActualRecords(CLNUM)._classes(intLoopIdx).DateJigenFromTo(intLoopCount).DateFrom)
                    i1 = i1 + 1
                    idxs = hikakunenkan(i1).Split(New Char() {","c})
                    DateTime.TryParse(CStr(idxs(0)), ActualRecords(CLNUM)._classes(intLoopIdx).DateJigenFromTo(intLoopCount).DateTo)
                    ' Eight steps pass the to-time line and the seven blanks.
                    i1 = i1 + 1
                    i1 = i1 + 1
                    i1 = i1 + 1
                    i1 = i1 + 1
                    i1 = i1 + 1
                    i1 = i1 + 1
                    i1 = i1 + 1
                    i1 = i1 + 1
                Next intLoopCount
            Next intLoopIdx

        End While
        Call SaveRegTimes()
' Normal flow also runs through this label.
Err_subGetNewIdjxFile:
        On Error GoTo 0

        ' The timetable path from the header becomes the file to load. If that file does not
        ' exist, subJikanFile asks the user for one, and gintUpdateFlg 99 marks a cancel.
        If gstrJikanFile <> "" Then
            'START TREE ADD 1999.5.22
            fileout.gstrDataFileName = gstrJikanFile
            gstrDESTPATH = gstrJikanFile
            If FileExists(gstrDESTPATH) = 0 Then
                MsgBox("指定されている時間割データファイル(" + gstrDESTPATH + ")が見つかりません。時間割ファイルを指定してください", MsgBoxStyle.OkOnly, "年間実績データ読み込み")
                Err.Clear()
                SetMousePtr(gintMOUSE_DEFAULT)
                Call subJikanFile()
                'ファイル指定以外の終了して処理を終わらせる'20110317
                If gintUpdateFlg = 99 Then  '99ならばキャンセル
                    gintUpdateFlg = 0            '０
                    '元のファイルパス名へ戻す'20110317
                    gstrDESTPATH = ""
                    frmMsg.Close()
                    SetMousePtr(gintMOUSE_DEFAULT)
                Else
                    gstrJikanFile = fileout.gstrDataFileName
                End If
            Else
                'START TREE ADD 1999.6.3
                If InStr(1, fileout.gstrDataFileName, ".idd", CompareMethod.Text) > 0 Then
                    IDEFLG = 0
                    Call subGetNewFile()
                Else
                    IDEFLG = 1
                    intResult = FunGetIdeFileJ(fileout.gstrDataFileName)
                End If
                'END
                Call subNameSET()
                frmMsg.Close()
                SetMousePtr(gintMOUSE_DEFAULT)
            End If
        Else
            '年間実績データファイル中で指定されている時間割ファイルが未選択の場合の対応処置
            SetMousePtr(gintMOUSE_DEFAULT)
            MsgBox("時間割データファイルが未指定です。時間割ファイルを指定してください", MsgBoxStyle.OkOnly, "年間実績データ読み込み")
            ' When the file names no timetable, the user picks one; on cancel gstrDESTPATH is
            ' cleared.
            Call subJikanFile()
            'ファイル指定以外の終了して処理を終わらせる'20110317
            If gintUpdateFlg = 99 Then  '99ならばキャンセル
                gintUpdateFlg = 0            '０
                '元のファイルパス名へ戻す'20110317
                gstrDESTPATH = ""
                frmMsg.Close()
                SetMousePtr(gintMOUSE_DEFAULT)
            End If
        End If

        frmReport.Show()
        If gintNOKORI > 0 Then
            MsgBox("指定された時間割には残り駒があります", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "確認")
        End If

        ' vsversion comes from the header's tenth field, and only a number above 2025 shows the
        ' warning.
        If vsversion > 2025 Then
            MsgBox("このファイルはより新しいバージョンで作成されたファイルです。" & vbCrLf & "新しいバージョンで適用された内容が失われる場合があります。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "確認")
        End If

        ' Keeps the success path out of the error block below.
        Exit Sub

        '----------------------------------------------------------------
        '読込みエラー
        '----------------------------------------------------------------
Err_Filre_None:
        ' Reached from any open or parse failure while Err_Filre_None is the handler. Resume
        ' clears the error state and goes on at the cleanup label, which clears gstrDESTPATH and
        ' shows the report form again.
        Err.Clear()
        frmMsg.Hide()
        MsgBox("データファイルが読み込めません．年間実績データ以外のファイルを指定したか、ファイルの内容が壊れています", MsgBoxStyle.Critical, "年間実績ファイル読み込みエラー")
        Resume Err_subGetNewIdjxFile_End
Err_subGetNewIdjxFile_End:
        On Error GoTo 0

        gstrDESTPATH = ""
        FileClose(gintDataFileNum)
        frmReport.Visible = True

    End Sub


End Module
