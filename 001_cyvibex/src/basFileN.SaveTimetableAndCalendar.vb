' Saves and loads the annual timetable data and builds the April-to-March calendar that both
' directions rely on. NboolOpenWriteFile picks a destination, shows frmMsg and calls
' subPutNewNFile, which either hands .idjx paths to subPutNewIdjxFile or writes a Shift_JIS text
' file from the module-level arrays Nenkan, ActualRecords and the name lists. subJikanFile does
' the reverse through subGetNewFile or FunGetIdeFileJ, then subNameSET. subCALSET fills MonthDays
' and Nenkan and marks holidays through subCALKyuSET; subJikanSu turns the period bounds into day
' indices. Static flags in the public entry points drop re-entrant calls, and gintUpdateFlg is
' cleared only after a save or load succeeds.
Option Strict Off
Option Explicit On
Partial Module basFileN
    '指定年度のカレンダーデータを取得する（全体実績データも取得）
    '行事・クラス名関連の追加（15.01.14）↓↓↓

    Private Sub subPutNewNFile()
        ' The static guard drops nested calls. It is reset in the Finally block so that an
        ' exception does not leave it set.
        Static _putInProgress As Boolean
        If _putInProgress = True Then Exit Sub
        _putInProgress = True
        Try
            Dim i As Short
            Dim gstrPATH As String
            Dim file1 As String
            Dim file2 As String
            Dim j As Integer, wYYYYMM As String
            gstrPATH = gstrDESTPATH
            ' An .idjx destination is written entirely by subPutNewIdjxFile; every other extension
            ' gets the comma-separated text below.
            If System.IO.Path.GetExtension(gstrPATH) = ".idjx" Then
                subPutNewIdjxFile()
                _putInProgress = False
                Return
            End If
            ' False overwrites instead of appending. Exceptions are not caught here, so they reach
            ' NboolOpenWriteFile, which reports them.
            Using datafile As System.IO.StreamWriter = New System.IO.StreamWriter(gstrPATH, False, System.Text.Encoding.GetEncoding("shift_jis"))
            datafile.NewLine = vbCrLf ' 読込は CRLF で行を分けるので、Mono でも CRLF で書く
            ' A period bound is written as year/month alone when its day part is empty, otherwise
            ' with "/day" appended.
            file1 = PeriodStart
            If PeriodStartDay <> "" Then file1 = file1 & "/" & PeriodStartDay
            file2 = PeriodEnd
            If PeriodEndDay <> "" Then file2 = file2 & "/" & PeriodEndDay
            ' Packs gintDMAX into three zero-padded digits and gintHMAX into two, so 6 and 7 give
            ' "00607". Str puts a leading space before positive numbers and Trim removes it. Right
            ' keeps only the last digits, so a gintDMAX of 1000 would be written as "000".
            wYYYYMM = Right("000" & Trim(Str(gintDMAX)), 3) & Right("00" & Trim(Str(gintHMAX)), 2)
            datafile.WriteLine(CStr(gintNENDO) & ",""" & gstrJikanFile & """,""" & gstrNComent & """,""" & file1 & """,""" & file2 & """,""" & strOBIflg & """,""" & wYYYYMM & """")
            ' Writes 13 year/month rows, slots 0 to 12, while subCALSET fills only slots 1 to 12.
            For i = 0 To 12
                datafile.WriteLine(gintNEN(i) & "," & gintGETU(i) & ",""" & gstrNENGETU(i) & """")
            Next
            subStarChg()
            datafile.WriteLine("""カレンダ""")
            ' Every one of the 366 slots gets one summary line and then nine intJigen lines for
            ' slots 0 to 8. The section therefore has the same length in leap and common years.
            For i = 1 To 366
                datafile.WriteLine(Nenkan(i).ntype & "," & Nenkan(i).intNenGetu & "," & Nenkan(i).intNiti & "," & Nenkan(i)._weekday & "," & Nenkan(i).intDayindex & ",""" & Trim(New String(Nenkan(i).strMemo)) & """,""" & Trim(New String(Nenkan(i).strGyoji)) & """")
                For j = 0 To 8
                    datafile.WriteLine(Nenkan(i).intJigen(j))
                Next
            Next
            subStarChg()

            '★ｸﾗｽ名
            datafile.WriteLine("""クラス名""," & ClassCount)
            For i = 1 To ClassCount
                datafile.WriteLine("""" & strCname(i) & """")
            Next
            subStarChg()

            '★科目名
            datafile.WriteLine("""科目名""," & LessonColumnMax)
            For i = 1 To LessonColumnMax
                datafile.WriteLine("""" & strLname(i) & """")
            Next
            subStarChg()

            '★先生名
            datafile.WriteLine("""先生名""," & TeacherCount)
            For i = 1 To TeacherCount
                datafile.WriteLine("""" & strTname(i) & """")
            Next
            subStarChg()

            datafile.WriteLine("""実績データ明細""")
            ' Each day record is its index, a date line, a line of nine period numbers, and then
            ' three lines per class. Its length therefore varies with CLMAX, and teacher and
            ' lesson slots 1 to 8 are written on each class's lines.
            For i = 1 To 366

                datafile.WriteLine(i)
                ' The date is written between # signs in yyyy-MM-dd order, independent of the
                ' current culture.
                datafile.WriteLine("#" & ActualRecords(i).atDate.ToString("yyyy-MM-dd") & "#,""" & ActualRecords(i).JikanFile & """," & ActualRecords(i)._dayOfWeek & "," & ActualRecords(i).CLMAX)
                datafile.WriteLine(ActualRecords(i)._periodNumbers(0) & "," & ActualRecords(i)._periodNumbers(1) & "," & ActualRecords(i)._periodNumbers(2) & "," & ActualRecords(i)._periodNumbers(3) & "," & ActualRecords(i)._periodNumbers(4) & "," & ActualRecords(i)._periodNumbers(5) & "," & ActualRecords(i)._periodNumbers(6) & "," & ActualRecords(i)._periodNumbers(7) & "," & ActualRecords(i)._periodNumbers(8))
                For j = 1 To ActualRecords(i).CLMAX
                    datafile.WriteLine(ActualRecords(i)._classes(j)._classNumber)
                    datafile.WriteLine(ActualRecords(i)._classes(j)._teacherNumbers(1) & "," & ActualRecords(i)._classes(j)._teacherNumbers(2) & "," & ActualRecords(i)._classes(j)._teacherNumbers(3) & "," & ActualRecords(i)._classes(j)._teacherNumbers(4) & "," & ActualRecords(i)._classes(j)._teacherNumbers(5) & "," & ActualRecords(i)._classes(j)._teacherNumbers(6) & "," & ActualRecords(i)._classes(j)._teacherNumbers(7) & "," & ActualRecords(i)._classes(j)._teacherNumbers(8))
                    datafile.WriteLine(ActualRecords(i)._classes(j)._lessonNumbers(1) & "," & ActualRecords(i)._classes(j)._lessonNumbers(2) & "," & ActualRecords(i)._classes(j)._lessonNumbers(3) & "," & ActualRecords(i)._classes(j)._lessonNumbers(4) & "," & ActualRecords(i)._classes(j)._lessonNumbers(5) & "," & ActualRecords(i)._classes(j)._lessonNumbers(6) & "," & ActualRecords(i)._classes(j)._lessonNumbers(7) & "," & ActualRecords(i)._classes(j)._lessonNumbers(8))
                Next j
            Next i

            datafile.Close()
            End Using
            ' Reached only after every section has been written without an exception.
            gintUpdateFlg = 0
        Finally
            _putInProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only after subPutNewIdjxFile or the text writer finishes without an exception.
    ''' A nested call returns the default False at once because of the static guard.
    ''' </summary>
    Public Function NboolOpenWriteFile(ByRef strDest As String) As Boolean
        Static _loadGuard As Boolean
        If _loadGuard = True Then Exit Function
        _loadGuard = True
        Dim wFileName As String
        ' The previous name is kept so it can be restored when the dialog yields an empty path.
        wFileName = gstrNDestName
        ' NstrGetPathName(gconstFileoutSaveAs) supplies the name when either the argument or the
        ' current name is empty.
        If strDest = "" Or gstrNDestName = "" Then
            gstrNDestName = NstrGetPathName(gconstFileoutSaveAs)
        Else
            gstrNDestName = strDest
        End If
        gstrDESTPATH = gstrNDestName
        ' Lets the form repaint after the dialog closes, before the progress window appears.
        System.Windows.Forms.Application.DoEvents()
        ' An empty path writes nothing, restores the old name, releases the guard and returns
        ' False.
        If gstrDESTPATH = "" Then
            gstrNDestName = wFileName
            _loadGuard = False
            NboolOpenWriteFile = False
            Exit Function
        End If
        frmMsg.Show()
        ' The size is scaled by the font ratio: with GSngSysFntHRatio at 1.25 the width is 298 /
        ' 1.25 = 238.4, which CInt rounds to 238.
        frmMsg.Width = CInt(298 / GSngSysFntHRatio)
        frmMsg.Height = CInt(140 / GSngSysFntHRatio)
        frmMsg.lblMessage.Text = gstrDESTPATH & "を保存中です"
        frmMsg.Refresh()
        SetMousePtr(gintMOUSE_HOURGLASS)
        Try
            subPutNewNFile()
        Catch ex As Exception
            SetMousePtr(gintMOUSE_DEFAULT)
            frmMsg.Close()
            MsgBox("年間実績データを保存できませんでした" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "年間実績ファイル書き込みエラー")
            _loadGuard = False
            NboolOpenWriteFile = False
            Exit Function
        End Try
        gstrNDestName = gstrDESTPATH '*.idjx対応
        NboolOpenWriteFile = True
        gintUpdateFlg = 0
        SetMousePtr(gintMOUSE_DEFAULT)
        frmMsg.Close()
        gstrNDestName = gstrDESTPATH
        _loadGuard = False
    End Function
    '年度を読み込んだら、カレンダー、新ファイルの管理項目、ｸﾗｽ名、科目名、先生名をセットする｡
    Public Sub subJikanFile()
        ' wIDEflg starts at 1, so the .idd branch, which returns no status, counts as success.
        ' Only FunGetIdeFileJ's result can turn a load into a failure.
        Dim wIDEflg As Short
        wIDEflg = 1
        Static _initGuard As Boolean
        If _initGuard = True Then Exit Sub
        _initGuard = True

        Dim wPath As String
        wPath = gstrDataFileName

        ' The previous gstrDataFileName is kept in wPath and put back on every path that loads
        ' nothing.
        gstrDESTPATH = NstrGetPathName(gconstFileoutOpen)
        gstrDataFileName = gstrDESTPATH

        ' A cancelled or empty choice sets gintUpdateFlg to 99 and leaves the loaded data
        ' untouched.
        If gstrDESTPATH = "" Then
            gstrDataFileName = wPath
            gintUpdateFlg = 99
            _initGuard = False
            Exit Sub
        End If

        frmMsg.Show()
        frmMsg.Width = CInt(298 / GSngSysFntHRatio)
        frmMsg.Height = CInt(140 / GSngSysFntHRatio)
        frmMsg.lblMessage.Text = gstrDESTPATH & "を読み込み中です"
        frmMsg.Refresh()
        ' When FileExists returns 0, the old name is restored and nothing is read, but the
        ' progress window is still closed below.
        If FileExists(gstrDESTPATH) = 0 Then
            gstrDataFileName = wPath
        Else
            SetMousePtr(gintMOUSE_HOURGLASS)
            ' The text comparison matches ".idd" anywhere in the path and in any letter case, so
            ' "DATA.IDD" takes this branch.
            If InStr(1, gstrDataFileName, ".idd", CompareMethod.Text) > 0 Then
                IDEFLG = 0
                subGetNewFile()
            Else
                IDEFLG = 1
                wIDEflg = FunGetIdeFileJ(gstrDataFileName)
            End If
            ' After a successful load, subNameSET runs between two subStarChg calls and the update
            ' flag is cleared.
            If wIDEflg = 1 Then
                subStarChg()
                subNameSET()
                subStarChg()
                SetMousePtr(gintMOUSE_DEFAULT)
                gintUpdateFlg = 0
            Else
                gstrDataFileName = wPath
            End If
        End If
        frmMsg.Close()
        _initGuard = False
    End Sub
    ''' <summary>
    ''' MonthDays index 1 is April and index 12 is March. February is index 11 and takes its leap
    ''' day from the following calendar year: for 2023, YY + 1 = 124 and 124 Mod 4 = 0, so February
    ''' gets 29 days.
    ''' </summary>
    Public Sub subMDSET(ByRef yyyy As Short)
        Dim YY As Integer

        YY = yyyy - 1900
        MonthDays(1) = 30
        MonthDays(2) = 31
        MonthDays(3) = 30
        MonthDays(4) = 31
        MonthDays(5) = 31
        MonthDays(6) = 30
        MonthDays(7) = 31
        MonthDays(8) = 30
        MonthDays(9) = 31
        MonthDays(10) = 31
        If (YY + 1) Mod 4 <> 0 Then
            MonthDays(11) = 28
        Else
            MonthDays(11) = 29
        End If
        MonthDays(12) = 31
    End Sub
    ''' <summary>
    ''' Rebuilds Nenkan for the school year starting in April of yyyy. It assigns month and day
    ''' numbers, weekday codes, timetable day indices and default periods to each day, then marks
    ''' holidays unless GintNoJPNHoliday is nonzero.
    ''' </summary>
    Public Sub subCALSET(ByRef yyyy As Short)
        ' ReDim discards the previous calendar, and every slot, including the unused slot 0, is
        ' re-initialised before filling.
        ReDim Nenkan(366)
        Dim i As Integer
        For i = 0 To 366
            Nenkan(i).Initialize()
        Next i

        Dim YY As Integer
        Dim DayCNT As Integer, day As Integer, MOD7 As Short
        Dim YOBI As Short
        Dim DayindexM As Short
        Dim m As Short, k As Short, N As Short, wHS As Short
        Dim DoyoCNT As Short
        Dim d12, d23, d34, d45 As Short

        YY = yyyy - 1900
        ' MOD7 is the weekday code of April 1. For 2024, YY = 124 and DayCNT = 123 * 365 + 31 =
        ' 44926, and 44926 Mod 7 = 0. April 1, 2024 was a Monday, so code 0 is Monday, 5 is
        ' Saturday and 6 is Sunday.
        DayCNT = (YY - 1) * 365 + Int(YY / 4)
        MOD7 = DayCNT Mod 7

        MonthDays(1) = 30
        MonthDays(2) = 31
        MonthDays(3) = 30
        MonthDays(4) = 31
        MonthDays(5) = 31
        MonthDays(6) = 30
        MonthDays(7) = 31
        MonthDays(8) = 30
        MonthDays(9) = 31
        MonthDays(10) = 31
        ' Year 2100 is excluded because, under the Gregorian rule, it is not a leap year even
        ' though it is divisible by 4.
        If (YY + 1) Mod 4 <> 0 OrElse yyyy + 1 = 2100 Then
            MonthDays(11) = 28
        Else
            MonthDays(11) = 29
        End If
        MonthDays(12) = 31

        For i = 1 To 12
            ' In VB, True converts to -1. For i = 10 this gives 10 + 3 - 12 = 1 (January) and the
            ' year yyyy + 1; for i = 1 it gives 4 (April) and the year yyyy.
            gintGETU(i) = CShort(i + 3 + ((i) > 9) * 12)
            gintNEN(i) = yyyy - CShort((i) > 9)
            gstrNENGETU(i) = Format(gintNEN(i), "###0") & "/" & Format(gintGETU(i), "#0")
        Next
        YOBI = 0
        DayindexM = 1
        For m = 1 To 12
            DoyoCNT = 1
            ' At each month start, DayindexM becomes the first timetable day whose gintYOBI
            ' matches the weekday of the 1st. A month starting on Sunday searches for Saturday
            ' instead.
            If MOD7 = 6 Then
                For i = 1 To gintDMAX
                    If gintYOBI(i) = 5 Then
                        DayindexM = i
                        Exit For
                    End If
                Next
            Else
                For i = 1 To gintDMAX
                    If gintYOBI(i) = MOD7 Then
                        DayindexM = i
                        Exit For
                    End If
                Next
            End If
            wHS = 0
            For day = 1 To MonthDays(m)
                ' YOBI runs on across months, so it is the running day number from April 1, and N
                ' is that day's weekday code.
                N = (MOD7 + day - 1) Mod 7
                YOBI = YOBI + 1
                '　この月の第2,3月～をカウント
                If N = 0 Then
                    'カウントした値が2,3なら祝日設定
                    wHS = wHS + 1
                    ' wHS counts Mondays in the month. The indices of the second Monday in January
                    ' and October and the third Monday in July and September are recorded, and
                    ' every month has a third Monday.
                    If wHS = 2 Then
                        If gintGETU(m) = 1 Then d12 = YOBI
                        If gintGETU(m) = 10 Then d23 = YOBI
                    End If
                    If wHS = 3 Then
                        If gintGETU(m) = 7 Then d34 = YOBI
                        If gintGETU(m) = 9 Then d45 = YOBI
                    End If
                End If

                Nenkan(YOBI).intNenGetu = m
                Nenkan(YOBI).intNiti = day
                Nenkan(YOBI)._weekday = N
                Nenkan(YOBI).strMemo = "          "
                Nenkan(YOBI).strGyoji = "          "
                ' A month whose 1st is a Sunday restarts the cycle at day index 1.
                If day = 1 And N = 6 Then
                    DayindexM = 1
                End If
                ' Only a day whose weekday matches the next expected timetable day gets an index,
                ' and the index then advances cyclically. Other days get 0 and keep no default
                ' periods.
                If N = gintYOBI(DayindexM) Then
                    Nenkan(YOBI).intDayindex = DayindexM
                    DayindexM = DayindexM + 1
                    If DayindexM > gintDMAX Then
                        DayindexM = 1
                    End If
                Else
                    Nenkan(YOBI).intDayindex = 0
                End If

                ActualRecords(YOBI).atDate = gstrNENGETU(m) & "/" & Str(day)
                If Nenkan(YOBI).intDayindex > 0 Then
                    For k = 1 To gintHMAX
                        Nenkan(YOBI).intJigen(k) = 1
                    Next k
                End If
                ' Slot 0 set to 9 is the mark these routines place on Sundays, on holidays and,
                ' when GintNoDoyoubi is 0, on Saturdays, whose periods are also cleared.
                If Nenkan(YOBI)._weekday = 6 Then Nenkan(YOBI).intJigen(0) = 9
                If Nenkan(YOBI)._weekday = 5 Then
                    If GintNoDoyoubi = 0 Then
                        Nenkan(YOBI).intJigen(0) = 9
                        For k = 1 To gintHMAX
                            Nenkan(YOBI).intJigen(k) = 0
                        Next k
                    End If
                End If
                If Nenkan(YOBI)._weekday = 5 Then DoyoCNT = DoyoCNT + 1
            Next
            ' Moves to the weekday of the next month's 1st. April 2024 starts at 0 and has 30
            ' days, 30 Mod 7 = 2, so May 1 is a Wednesday.
            MOD7 = (MonthDays(m) + MOD7) Mod 7
        Next
        ' Order matters, because a substitute holiday created by one call can be moved by the next
        ' call on the following day.
        If GintNoJPNHoliday = 0 Then
            '昭和の日'02/04/29, 07/04/29(07/04/30は不定休)
            '09/04/29～あたらしい天皇誕生日
            subCALKyuSET(29, "昭和の日")
            '憲法記念日'02/05/03
            subCALKyuSET(33, "憲法記念日")
            'みどりの日Folliage Day'02/05/04
            subCALKyuSET(34, "みどりの日")
            'こどもの日'02/05/05
            subCALKyuSET(35, "こどもの日")
            '海の日'07/07/18, 05/07/18, 03/07/21
            '東京オリンピック移動（2020・2021年）
            If yyyy = 2021 Then
                ' Fixed indices are day numbers from April 1 using MonthDays. For example, 113 =
                ' 30 + 31 + 30 + 22, the 22nd day of the fourth month (July).
                subCALKyuSET(113, "海の日")
            ElseIf yyyy = 2020 Then
                subCALKyuSET(114, "海の日")
            ElseIf yyyy >= 2003 Then
                subCALKyuSET(d34, "海の日")
            Else
                subCALKyuSET(111, "海の日")
            End If
            '山の日'20/08/11,16/08/11~
            If yyyy = 2021 Then
                subCALKyuSET(130, "山の日")
            ElseIf yyyy = 2020 Then
                subCALKyuSET(132, "山の日")
            ElseIf yyyy >= 2016 Then
                subCALKyuSET(133, "山の日")
            End If
            '改元が土日で、国民の休日にならなかった場合の処理
            '2019
            If yyyy = 2019 Then
                '2019.4.30日月
                subCALKyuSET(30, "国民の休日")
                subCALKyuSET(31, "御即位の日")
                '2019.5.1水金
                subCALKyuSET(32, "国民の休日")
                '2019.10.22即位礼正殿の儀
                subCALKyuSET(205, "即位礼正殿の儀")
            End If
            '秋分の日'09/09/23
            If yyyy >= 2012 Then
                If yyyy Mod 4 = 0 Then
                    subCALKyuSET(175, "秋分の日")
                Else
                    subCALKyuSET(176, "秋分の日")
                End If
            Else
                subCALKyuSET(176, "秋分の日")
            End If
            '敬老の日'04/09/20(04/09/19は不定休), 01/09/?? 20/09/18～21/09/?
            If yyyy >= 2004 Then
                subCALKyuSET(d45, "敬老の日")
                ' When the third Monday is day 174 and day 176 already holds the equinox, the
                ' single day 175 between them becomes a holiday as well.
                If d45 = 174 AndAlso New String(Nenkan(176).strMemo) = "秋分の日" Then
                    subCALKyuSET(175, "国民の休日")
                End If
            Else
                subCALKyuSET(168, "敬老の日")
            End If
            If yyyy = 2021 Then
                subCALKyuSET(114, "スポーツの日")
            ElseIf yyyy > 2021 Then
                subCALKyuSET(d23, "スポーツの日")
            ElseIf yyyy = 2020 Then
                subCALKyuSET(115, "スポーツの日")
            ElseIf yyyy >= 2000 Then
                subCALKyuSET(d23, "体育の日")
            Else
                subCALKyuSET(193, "体育の日")
            End If
            '文化の日'16/11/03, 02/11/03
            subCALKyuSET(217, "文化の日")
            '勤労感謝の日'04/11/23
            subCALKyuSET(237, "勤労感謝の日")
            If yyyy < 2019 Then
                subCALKyuSET(267, "天皇誕生日")
            ElseIf yyyy >= 2019 Then
                subCALKyuSET(329, "天皇誕生日")
            End If
            '元旦'04/01/01
            subCALKyuSET(276, "元旦")
            '成人(の)(式)の日'02/01/07, 01/01/08, 99/01/15, 82/01/15-00/09/18(00/09/19は不定休)
            '20/01/13→02?/01/??まで
            '22/01/10 or 01/08
            If yyyy + 1 >= 2000 Then
                ' d12 is the second Monday of January, which in this school year falls in the
                ' following calendar year.
                subCALKyuSET(d12, "成人の日")
            Else
                subCALKyuSET(290, "成人の日")
            End If
            '建国記念の日'02/02/11, 93/02/11, 72/02/11
            subCALKyuSET(317, "建国記念日")
            '春分の日'02/03/21, 03/03/21, 98/03/20
            If Not (yyyy + 1 > 2023 OrElse yyyy + 1 < 1992 OrElse (yyyy + 1) Mod 4 <> 1) OrElse (yyyy + 1 > 2023 AndAlso ((yyyy + 1) Mod 4 = 1 OrElse (yyyy + 1) Mod 4 = 2)) Then
                subCALKyuSET(354, "春分の日")
            Else
                subCALKyuSET(355, "春分の日")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets GintFileSuccess and enables the menus and buttons that need loaded data. DoEvents lets
    ''' them redraw at once.
    ''' </summary>
    Public Sub menuoptNewOk()
        '「パラメーターのクリア」メニューをイネーブルに
        GintFileSuccess = 1
        fmdiNenkan.ToolStripMenuItem4.Enabled = True
        fmdiNenkan.ToolStripMenuItem5.Enabled = True '「上書き保存」'ボタンをアクティブに
        fmdiNenkan.ToolStripMenuItem6.Enabled = True '「プレビュー」'メニューをイネーブルに
        fmdiNenkan.ToolStripMenuItem7.Enabled = True '「実績取込∨」メニューをイネーブルに
        fmdiNenkan.RecordsMenu.Enabled = True
        fmdiNenkan.SummaryMenu.Enabled = True
        fmdiNenkan.window.Enabled = True
        fmdiNenkan.RecordsMenu.Enabled = True
        fmdiNenkan.SummaryMenu.Enabled = True
        fmdiNenkan.window.Enabled = True
        fmdiNenkan.ToolStripButton3.Enabled = True
        fmdiNenkan.ToolStripButton4.Enabled = True
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Marks day hi as a holiday, records the name once in StrArlHoliday, and handles substitutes.
    ''' With May 3 on a Sunday, day 34 first becomes a substitute; the call for 34 pushes it to 35,
    ''' and the call for 35 pushes it to 36.
    ''' </summary>
    Private Sub subCALKyuSET(ByRef hi As Short, ByRef memo As String)
        Dim wK As Short
        If Not StrArlHoliday.Contains(memo) Then
            StrArlHoliday.Add(memo)
        End If
        ' An existing substitute on this day is moved one day later, within the array bounds,
        ' before the day is overwritten with the new name.
        If New String(Nenkan(hi).strMemo) = "振り替え休日" Then
            If Nenkan.Length - 1 >= hi + 1 Then
                Nenkan(hi + 1).strMemo = "振り替え休日"
                For wK = 1 To gintHMAX
                    Nenkan(hi + 1).intJigen(wK) = 0
                Next wK
                Nenkan(hi + 1).intJigen(0) = 9
            End If
        End If
        Nenkan(hi).strMemo = memo
        For wK = 1 To gintHMAX
            Nenkan(hi).intJigen(wK) = 0
        Next wK
        Nenkan(hi).intJigen(0) = 9

        If memo <> "国民の休日" Then
            ' A Sunday holiday, other than a 国民の休日 day, makes the next day a substitute only when
            ' that day's memo is blank after trimming.
            If Nenkan(hi)._weekday = 6 AndAlso Trim(New String(Nenkan(hi + 1).strMemo)) = "" Then
                Nenkan(hi + 1).strMemo = "振り替え休日"
                For wK = 1 To gintHMAX
                    Nenkan(hi + 1).intJigen(wK) = 0
                Next wK
                Nenkan(hi + 1).intJigen(0) = 9
            End If
        End If
    End Sub

    ''' <summary>
    ''' JikanSu(1) and JikanSu(2) become the day indices whose dates equal the period start and end.
    ''' A date that matches no record leaves the earlier value in its slot.
    ''' </summary>
    Public Sub subJikanSu()
        Dim i As Short
        JikanSu(0) = 0
        For i = 1 To 366
            If ActualRecords(i).atDate = CDate(PeriodStart & "/" & PeriodStartDay) Then JikanSu(1) = i
            If ActualRecords(i).atDate = CDate(PeriodEnd & "/" & PeriodEndDay) Then JikanSu(2) = i
        Next i
        ' The count is inclusive: a period from index 1 to index 365 gives 365.
        JikanSu(0) = JikanSu(2) - JikanSu(1) + 1
    End Sub
End Module
