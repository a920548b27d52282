' Loads a yearly actual-record data file into the module's shared tables, then loads the timetable
' file that it names. The routine reads the file in order through the Input channel: a header, 13
' month entries, a period start and end, 366 day records, class, abbreviation and teacher name
' lists, and then actual-record entries until end of file. After the file is closed, the timetable
' path from the header decides which loader runs, or the user is asked for a timetable. Read
' errors go to a handler that reports the problem, clears gstrDESTPATH and closes the file.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VS = Microsoft.VisualBasic.Strings
Partial Module basFileN

    ''' <summary>
    ''' Reads from gstrDESTPATH and overwrites Nenkan, ActualRecords, the name arrays, the period
    ''' fields and gintKeisan, so other code sees the new year only after this returns.
    ''' </summary>
    Sub subGetNewNFile2()

        ' 年間実績データファイルを読み込む

        Dim intRecNo As Short
        Dim X As Short
        Dim strBuf As String
        Dim strBuf2 As String
        Dim strBufD As String

        Dim COUNTER As Short
        Dim NENFILE As String
        Dim i As Object


        strBuf = ""
        strBuf2 = ""
        strBufD = ""

        Call SetMousePtr(gintMOUSE_HOURGLASS)
        frmReport.Visible = False '集計中の表示を消す
        '年間行事ファイル名の取得
        NENFILE = gstrDESTPATH
        ' A missing file is reported before any table is reset, so the data already loaded stays
        ' intact.
        If FileExists(NENFILE) = 0 Then
            X = MsgBox(ResolveResString(551), MsgBoxStyle.OkOnly)
            gstrDESTPATH = ""
            Call SetMousePtr(gintMOUSE_DEFAULT)
            frmReport.Visible = True
            Exit Sub
        End If

        'テーブルの初期化
        ReDim Preserve Nenkan(366)
        ReDim Preserve ActualRecords(366)
        ' Slots 0 to 366 are reset, which also covers slot 0 beside the 366 day slots that are
        ' read.
        For X = 0 To 366
            ActualRecords(X).Initialize()
            Nenkan(X).Initialize()
        Next X
        ClassCount = 0
        LessonColumnMax = 0
        'クラス略称
        TeacherCount = 0
        '教師数
        gintUpdateFlg = 0 '更新フラグクリア

        Dim fl_Ns As Short
        fl_Ns = FreeFile()
        FileOpen(fl_Ns, NENFILE, OpenMode.Input)
        On Error GoTo ERR_READ
        ' The whole file is also read as Shift_JIS text, with quotes stripped and split on CRLF;
        ' this runs apart from the fl_Ns channel that supplies every value below.
        Dim reader As New System.IO.StreamReader(NENFILE, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
        Dim File1 As String = reader.ReadToEnd
        Dim Fcomaki As Integer = 0
        reader.Close()
        File1 = Replace(File1, """", "")
        Dim lines As String() = File1.Split(New String() {vbCrLf}, StringSplitOptions.None)

        GC.Collect()
        Input(fl_Ns, gintNENDO)
        Input(fl_Ns, gstrJikanFile)
        Input(fl_Ns, gstrNComent)
        Input(fl_Ns, PeriodStart)
        Input(fl_Ns, PeriodEnd)
        Input(fl_Ns, strOBIflg)
        Input(fl_Ns, strBuf)
        ' The packed value splits into two numbers, for example "40006" gives gintSMAX = 400 from
        ' the left three characters and gintHMAX = 6 from the right two.
        gintHMAX = VB.Val(VB.Right(strBuf, 2))
        gintSMAX = VB.Val(VB.Left(strBuf, 3))

        For X = 0 To 12
            Input(fl_Ns, gintNEN(X))
            Input(fl_Ns, gintGETU(X))
            Input(fl_Ns, gstrNENGETU(X))
        Next X
        '日付文字列セット
        Call subMDSET(gintNENDO)

        PeriodStartDay = ""
        Dim MIDP As Short
        ' A full date such as "2020/04/01" (10 characters, second slash at 8, 9 < 10) splits into
        ' PeriodStart "2020/04" and day "01"; "2020/04/1" fails the length test and is left whole.
        MIDP = VB.InStr(1, PeriodStart, "/")
        If MIDP > 0 Then
            MIDP = VB.InStr(MIDP + 1, PeriodStart, "/")
            If MIDP > 0 And MIDP + 1 < Len(PeriodStart) Then
                PeriodStartDay = Mid(PeriodStart, MIDP + 1, 2)
                PeriodStart = Left(PeriodStart, MIDP - 1)
            End If
        End If
        ' The default day is space-padded to two characters to match the two-character days taken
        ' from the date.
        If PeriodStartDay = "" Then
            PeriodStartDay = " 1"
        End If

        PeriodEndDay = ""
        MIDP = VB.InStr(1, PeriodEnd, "/")
        If MIDP > 0 Then
            MIDP = VB.InStr(MIDP + 1, PeriodEnd, "/")
            If MIDP > 0 And MIDP + 1 < Len(PeriodEnd) Then
                PeriodEndDay = Mid(PeriodEnd, MIDP + 1, 2)
                PeriodEnd = Left(PeriodEnd, MIDP - 1)
            End If
        End If

        ' With no day given, the end day becomes the length of the matching month, right-aligned
        ' to two characters.
        If PeriodEndDay = "" Then
            For X = 1 To 12
                If gstrNENGETU(X) = PeriodEnd Then
                    PeriodEndDay = Right(" " & Trim(MonthDays(X)), 2)
                End If
            Next
        End If

        ' An empty period means the whole year, from month 1 day 1 through month 12 day 31.
        If PeriodStart = "" Then
            PeriodStart = gstrNENGETU(1)
            PeriodStartDay = " 1"
        End If
        If PeriodEnd = "" Then
            PeriodEnd = gstrNENGETU(12)
            PeriodEndDay = "31"
        End If

        ' The flag is 1 for months from the start through the end inclusive; for start = month 3
        ' and end = month 5, only X = 3, 4 and 5 get 1. If the end never matches, the flag stays 1
        ' through month 12.
        COUNTER = 0
        For X = 1 To 12
            If PeriodStart = gstrNENGETU(X) Then
                COUNTER = 1
            End If
            gintKeisan(X) = COUNTER
            If PeriodEnd = gstrNENGETU(X) Then
                COUNTER = 0
            End If
        Next

        ' This Input takes a section separator field, and its value is discarded.
        Input(fl_Ns, strBuf2)

        For COUNTER = 1 To 366
            Input(fl_Ns, Nenkan(COUNTER).ntype)
            Input(fl_Ns, Nenkan(COUNTER).intNenGetu)
            Input(fl_Ns, Nenkan(COUNTER).intNiti)
            Input(fl_Ns, Nenkan(COUNTER)._weekday)
            Input(fl_Ns, Nenkan(COUNTER).intDayindex)

            Input(fl_Ns, Nenkan(COUNTER).strMemo)
            Input(fl_Ns, Nenkan(COUNTER).strGyoji)
            ' atDate is built only for days with a positive month index, and the day has no
            ' leading zero, e.g. "2020/04/1".
            If Nenkan(COUNTER).intNenGetu > 0 Then
                ActualRecords(COUNTER).atDate = gstrNENGETU(Nenkan(COUNTER).intNenGetu) & "/" & Trim(Str(Nenkan(COUNTER).intNiti))
            End If

            For X = 0 To 8
                Input(fl_Ns, Nenkan(COUNTER).intJigen(X))
            Next X

        Next COUNTER
        Call subStarChg()

        'クラス情報セット
        On Error GoTo ERR_READ_KEY

        Input(fl_Ns, strBuf2)

        Input(fl_Ns, ClassCount)
        On Error GoTo ERR_READ
        ' The name arrays are 1-based and index 0 is unused; ReDim without Preserve drops the
        ' earlier names.
        ReDim strCname(ClassCount)
        For X = 1 To ClassCount
            Input(fl_Ns, strCname(X))
        Next X
        'クラス略称
        Input(fl_Ns, strBuf2)
        Input(fl_Ns, LessonColumnMax)
        ReDim strLname(LessonColumnMax)
        For X = 1 To LessonColumnMax
            Input(fl_Ns, strLname(X))
        Next X
        '教師名称
        Input(fl_Ns, strBuf2)
        Input(fl_Ns, TeacherCount)
        ReDim strTname(TeacherCount)
        For X = 1 To TeacherCount
            Input(fl_Ns, strTname(X))
        Next X

        Call subStarChg()

        Input(fl_Ns, strBuf2)
        ' The record number read first selects the slot, so a repeated number overwrites the
        ' earlier entry.
        Do Until EOF(fl_Ns)
            intRecNo = 0
            ActualRecords(intRecNo).JikanFile = ""
            Input(fl_Ns, intRecNo)
            Input(fl_Ns, ActualRecords(intRecNo).atDate)
            Input(fl_Ns, ActualRecords(intRecNo).JikanFile)

            Input(fl_Ns, ActualRecords(intRecNo)._dayOfWeek)
            Input(fl_Ns, ActualRecords(intRecNo).CLMAX)
            Input(fl_Ns, ActualRecords(intRecNo)._periodNumbers(0))
            Input(fl_Ns, ActualRecords(intRecNo)._periodNumbers(1))
            Input(fl_Ns, ActualRecords(intRecNo)._periodNumbers(2))
            Input(fl_Ns, ActualRecords(intRecNo)._periodNumbers(3))
            Input(fl_Ns, ActualRecords(intRecNo)._periodNumbers(4))
            Input(fl_Ns, ActualRecords(intRecNo)._periodNumbers(5))
            Input(fl_Ns, ActualRecords(intRecNo)._periodNumbers(6))
            Input(fl_Ns, ActualRecords(intRecNo)._periodNumbers(7))
            Input(fl_Ns, ActualRecords(intRecNo)._periodNumbers(8))
            ' Each class entry holds one class number, then eight teacher numbers and eight lesson
            ' numbers, for entries 1 to CLMAX.
            For X = 1 To ActualRecords(intRecNo).CLMAX
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._classNumber)
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._teacherNumbers(1))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._teacherNumbers(2))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._teacherNumbers(3))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._teacherNumbers(4))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._teacherNumbers(5))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._teacherNumbers(6))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._teacherNumbers(7))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._teacherNumbers(8))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._lessonNumbers(1))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._lessonNumbers(2))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._lessonNumbers(3))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._lessonNumbers(4))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._lessonNumbers(5))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._lessonNumbers(6))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._lessonNumbers(7))
                Input(fl_Ns, ActualRecords(intRecNo)._classes(X)._lessonNumbers(8))
            Next X
        Loop
' Reached by leaving the loop at end of file or through the class-section error jump.
ERR_READ_KEY:
        FileClose(fl_Ns)
        On Error GoTo 0
        If gstrJikanFile <> "" Then
            gstrDataFileName = gstrJikanFile
            gstrDESTPATH = gstrJikanFile

            ' If the named timetable is missing, the user picks one; gintUpdateFlg = 99 afterwards
            ' is treated as a cancel and clears the path.
            If FileExists(gstrDESTPATH) = 0 Then
                '行事ファイル読み込んだがファイルがない場合

                MsgBox("指定されている時間割データファイル(" & gstrDESTPATH & ")が見つかりません。時間割ファイルを指定してください", MsgBoxStyle.OkOnly, "年間実績データ読み込み")
                Err.Clear()
                Call SetMousePtr(gintMOUSE_DEFAULT)
                Call subJikanFile()

                If gintUpdateFlg = 99 Then
                    gintUpdateFlg = 0
                    gstrDESTPATH = ""
                    frmMsg.Close()
                    Call SetMousePtr(gintMOUSE_DEFAULT)

                Else
                    gstrJikanFile = gstrDataFileName

                End If
            Else
                ' The ".idd" test ignores case: such files load through subGetNewFile with IDEFLG
                ' 0, and others through FunGetIdeFileJ with IDEFLG 1, before names are set by
                ' subNameSET.
                If InStr(1, gstrDataFileName, ".idd", 1) > 0 Then
                    IDEFLG = 0
                    subGetNewFile()
                Else
                    IDEFLG = 1
                    i = FunGetIdeFileJ(gstrDataFileName)
                End If
                Call subNameSET()
                frmMsg.Close()
                Call SetMousePtr(gintMOUSE_DEFAULT)
            End If
        Else
            ' An empty timetable name in the header also sends the user to choose one, with the
            ' same cancel handling.
            Call SetMousePtr(gintMOUSE_DEFAULT)
            MsgBox("時間割データファイルが未指定です。時間割ファイルを指定してください", MsgBoxStyle.OkOnly, "年間実績データ読み込み")
            Call subJikanFile()
            If gintUpdateFlg = 99 Then
                gintUpdateFlg = 0
                gstrDESTPATH = ""
                frmMsg.Close()
                Call SetMousePtr(gintMOUSE_DEFAULT)
            End If
        End If
        frmReport.Visible = True

        ' A positive gintNOKORI after loading triggers a warning that pieces remain.
        If gintNOKORI > 0 Then
            MsgBox("指定された時間割には残り駒があります", MsgBoxStyle.Exclamation, "確認")
        End If

        Exit Sub


' Tables filled before the failure are not cleared; Resume to ERR_READ2 ends error mode before the
' path is cleared and the file is closed.
ERR_READ:
        Err.Clear()
        frmMsg.Hide()
        MsgBox("データファイルが読み込めません．年間実績データ以外のファイルを指定したか、ファイルの内容が壊れています", MsgBoxStyle.Critical, "年間実績ファイル読み込みエラー")
        Resume ERR_READ2
ERR_READ2:
        On Error GoTo 0
        gstrDESTPATH = ""
        FileClose(fl_Ns)
        frmReport.Visible = True
    End Sub

End Module
