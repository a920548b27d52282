' Loads a yearly record file, read as Shift-JIS text, into the global day arrays Nenkan and
' ActualRecords, the class, lesson and teacher name lists and the period bounds, then loads the
' timetable file that the record names. After the file check and the .idjx hand-off, the whole
' text is split into lines and one running index i walks them in a fixed order: a header line, 13
' month lines, 366 day blocks, three count-prefixed name lists and then per-day records until the
' end. A parse error jumps to L1, which reports it and clears gstrDESTPATH. A failure on the
' class-count line instead goes to L0, so the timetable is still loaded.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module basFileN

    Public Sub subGetNewNFile()
        Dim S As Short
        Dim strP As String
        Dim strB As String
        Dim strN As String
        Dim strC As String
        Dim idefileResult As Object
        Dim m As String

        Dim ss As Short, tt As Short, ii As Short
        Dim y As Short

        strP = "" : strB = "" : strN = "" : strC = ""
        Call SetMousePtr(gintMOUSE_HOURGLASS)
        frmReport.Visible = False
        strN = gstrDESTPATH
        ' A missing file only shows resource message 551 and restores the report form; no global
        ' state has been reset yet.
        If FileExists(strN) = False Then
            S = MsgBox(ResolveResString(551), vbOKOnly)
            Call SetMousePtr(gintMOUSE_DEFAULT)
            frmReport.Visible = True
            Return
        End If
        ' The extension must equal ".idjx" exactly for subGetNewIdjxFile to take over; every other
        ' file is parsed as a plain text record.
        If System.IO.Path.GetExtension(strN) = ".idjx" Then
            Call subGetNewIdjxFile()
            Return
        End If
        ' Both arrays hold indexes 0 to 366; the day data below fills indexes 1 to 366.
        ReDim Preserve Nenkan(366)
        ReDim Preserve ActualRecords(366)

        For ss = 0 To 366
            ActualRecords(ss).InitializePre()
            Nenkan(ss).InitializePre()
        Next ss

        ClassCount = 0 : LessonColumnMax = 0 : TeacherCount = 0
        gintUpdateFlg = 0

        On Error GoTo L1
        Dim varH() As String
        Dim varL() As Object
        ' Byte-order-mark detection is off, so the text is always decoded as Shift-JIS.
        Dim hh As New System.IO.StreamReader(strN, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
        Dim line As String = hh.ReadToEnd()
        hh.Close()
        Dim i As Integer = 0
        ' All quotes are removed and fields are split on plain commas, so a name containing a
        ' comma shifts every later field. The timetable path and the comment in the first line and
        ' the calendar's memo and event text are taken from the lines as written (varQ), so commas
        ' in them stay.
        Dim varQ() As String = line.Split(New String() {vbCrLf}, StringSplitOptions.None)
        line = Replace(line, """", "")
        varH = line.Split(New String() {vbCrLf}, StringSplitOptions.None)

        GC.Collect()


        ' The timetable path and the comment, the first two quoted fields, each end at a
        ' quote-comma-quote, so commas inside them stay; the other fields are split on commas.
        Dim varP() As String = Split(varQ(i), """,""", 3)
        varL = Replace(Left(varP(0), InStr(varP(0), """") - 1) & ",," & varP(2), """", "").Split(","c)
        gintNENDO = varL(0)
        ' The timetable path is the text of varP(0) from its first quote onward, with the quotes
        ' removed.
        gstrJikanFile = Mid(varP(0), InStr(varP(0), """")).Replace("""", "")
        gstrNComent = varP(1).Replace("""", "")
        PeriodStart = varL(3)
        PeriodEnd = varL(4)
        strOBIflg = varL(5)
        strP = varL(6)
        ' For strP = "04509", gintSMAX = 45 (first three characters) and gintHMAX = 9 (last two).
        gintHMAX = Val(Right(strP, 2))
        gintSMAX = Val(Left(strP, 3))
        i += 1
        ' Thirteen month lines fill indexes 0 to 12; only labels 1 to 12 are used to match the
        ' period bounds.
        For ss = 0 To 12
            varL = varH(i).Split(","c)
            gintNEN(ss) = varL(0)
            gintGETU(ss) = varL(1)
            gstrNENGETU(ss) = varL(2)
            i += 1
        Next ss

        Call InitDateTimeKihon()

        Call subMDSET(gintNENDO)
        PeriodStartDay = ""
        ' A bound with a day part is split at its second slash: "2024/4/15" gives PeriodStartDay
        ' "15" and PeriodStart "2024/4". At least two characters must follow that slash.
        tt = InStr(1, PeriodStart, "/")
        If tt > 0 Then
            tt = InStr(tt + 1, PeriodStart, "/")
            If tt > 0 And tt + 1 < Len(PeriodStart) Then
                PeriodStartDay = Mid(PeriodStart, tt + 1, 2)
                PeriodStart = Left(PeriodStart, tt - 1)
            End If
        End If
        If PeriodStartDay = "" Then
            PeriodStartDay = " 1"
        End If

        PeriodEndDay = ""
        tt = InStr(1, PeriodEnd, "/")
        If tt > 0 Then
            tt = InStr(tt + 1, PeriodEnd, "/")
            If tt > 0 And tt + 1 < Len(PeriodEnd) Then
                PeriodEndDay = Mid(PeriodEnd, tt + 1, 2)
                PeriodEnd = Left(PeriodEnd, tt - 1)
            End If
        End If
        If PeriodEndDay = "" Then
            ' Without a day, the end day is the length of the matching month from MonthDays,
            ' right-aligned to two characters.
            For tt = 1 To 12
                If gstrNENGETU(tt) = PeriodEnd Then
                    PeriodEndDay = VB.Right(" " & Trim(CStr(MonthDays(tt))), 2)
                End If
            Next tt

        End If
        ' An empty bound widens the period to month label 1 or 12.
        If PeriodStart = "" Then
            PeriodStart = gstrNENGETU(1)
            PeriodStartDay = " 1"
        End If
        If PeriodEnd = "" Then
            PeriodEnd = gstrNENGETU(12)
            PeriodEndDay = "31"
        End If

        ' gintKeisan is 1 from the start month through the end month, inclusive. The start is
        ' tested before the assignment and the end after it, so start 3 and end 5 mark months 3, 4
        ' and 5. If the end comes before the start, the flag stays 1 through month 12.
        ss = 0
        For tt = 1 To 12
            If PeriodStart = gstrNENGETU(tt) Then
                ss = 1
            End If
            gintKeisan(tt) = ss
            If PeriodEnd = gstrNENGETU(tt) Then
                ss = 0
            End If

        Next tt
        strB = varH(i)
        i += 1

        ' Each day block is one field line followed by nine period lines, intJigen(0) to
        ' intJigen(8).
        For ss = 1 To 366

            varL = varH(i).Split(","c)
            Nenkan(ss).ntype = varL(0)
            Nenkan(ss).intNenGetu = varL(1)
            Nenkan(ss).intNiti = varL(2)
            Nenkan(ss)._weekday = varL(3)
            Nenkan(ss).intDayindex = varL(4)
            ' The memo and the event are the line's last two fields, each written in quotes: they
            ' part at the last quote-comma-quote.
            m = varQ(i)
            ' Example: for 1,4,1,2,5,"memo, x","event" the memo runs from the first quote to the
            ' last quote-comma-quote and becomes memo, x; the event is the text after it, event.
            Nenkan(ss).strMemo = Replace(Mid(m, InStr(m, """"), InStrRev(m, """,""") - InStr(m, """")), """", "")
            Nenkan(ss).strGyoji = Replace(Mid(m, InStrRev(m, """,""") + 3), """", "")
            ' Only days with a positive month index get a date label, built as the month label, a
            ' slash and the trimmed day number.
            If Nenkan(ss).intNenGetu > 0 Then
                ActualRecords(ss).atDate = gstrNENGETU(CInt(Nenkan(ss).intNenGetu)) & "/" & Trim(Str(Nenkan(ss).intNiti))
            End If
            i += 1
            For tt = 0 To 8
                Nenkan(ss).intJigen(tt) = varH(i)
                i += 1
            Next tt


        Next ss
        Call subStarChg()
        ' Here a bad class-count line skips the name lists and the records and goes straight to
        ' timetable loading.
        On Error GoTo L0

        varL = varH(i).Split(","c)
        strB = varL(0)
        ClassCount = varL(1)
        i += 1

        On Error GoTo L1
        ' The name arrays are 1-based; a count of 0 leaves them with no names, and their loops do
        ' nothing.
        ReDim strCname(ClassCount)
        For tt = 1 To ClassCount
            strCname(tt) = varH(i)
            i += 1
        Next tt


        varL = varH(i).Split(","c)
        strB = varL(0)
        LessonColumnMax = varL(1)
        i += 1

        ReDim strLname(LessonColumnMax)
        For tt = 1 To LessonColumnMax
            strLname(tt) = varH(i)
            i += 1
        Next tt

        varL = varH(i).Split(","c)
        strB = varL(0)
        TeacherCount = varL(1)
        i += 1

        ReDim strTname(TeacherCount)
        For tt = 1 To TeacherCount
            strTname(tt) = varH(i)
            i += 1
        Next tt
        Call subStarChg()
        strB = varH(i)
        i += 1
        For ss = 0 To 366
            Call ActualRecords(ss).InitializePre()
            Call Nenkan(ss).InitializePre()
        Next


        ' Each record is an index line, then date, timetable file, weekday and class count, then
        ' nine period numbers, then three lines per class. The last line is not read as a record
        ' index.
        Do While i < varH.Length - 1
            ii = varH(i)
            ActualRecords(ii).JikanFile = ""
            i += 1
            varL = varH(i).Split(","c)
            ActualRecords(ii).atDate = varL(0)
            ActualRecords(ii).JikanFile = varL(1)
            ActualRecords(ii)._dayOfWeek = varL(2)
            ActualRecords(ii).CLMAX = varL(3)
            i += 1
            varL = varH(i).Split(","c)
            ActualRecords(ii)._periodNumbers(0) = varL(0)
            ActualRecords(ii)._periodNumbers(1) = varL(1)
            ActualRecords(ii)._periodNumbers(2) = varL(2)
            ActualRecords(ii)._periodNumbers(3) = varL(3)
            ActualRecords(ii)._periodNumbers(4) = varL(4)
            ActualRecords(ii)._periodNumbers(5) = varL(5)
            ActualRecords(ii)._periodNumbers(6) = varL(6)
            ActualRecords(ii)._periodNumbers(7) = varL(7)
            ActualRecords(ii)._periodNumbers(8) = varL(8)
            i += 1
            ' Each class has a class-number line, then eight teacher numbers and eight lesson
            ' numbers, stored in slots 1 to 8.
            For ss = 1 To ActualRecords(ii).CLMAX
                ActualRecords(ii)._classes(ss)._classNumber = CShort(varH(i))
                i += 1
                varL = varH(i).Split(","c)
                ActualRecords(ii)._classes(ss)._teacherNumbers(1) = CShort(varL(0))
                ActualRecords(ii)._classes(ss)._teacherNumbers(2) = CShort(varL(1))
                ActualRecords(ii)._classes(ss)._teacherNumbers(3) = CShort(varL(2))
                ActualRecords(ii)._classes(ss)._teacherNumbers(4) = CShort(varL(3))
                ActualRecords(ii)._classes(ss)._teacherNumbers(5) = CShort(varL(4))
                ActualRecords(ii)._classes(ss)._teacherNumbers(6) = CShort(varL(5))
                ActualRecords(ii)._classes(ss)._teacherNumbers(7) = CShort(varL(6))
                ActualRecords(ii)._classes(ss)._teacherNumbers(8) = CShort(varL(7))
                i += 1
                varL = varH(i).Split(","c)
                ActualRecords(ii)._classes(ss)._lessonNumbers(1) = CShort(varL(0))
                ActualRecords(ii)._classes(ss)._lessonNumbers(2) = CShort(varL(1))
                ActualRecords(ii)._classes(ss)._lessonNumbers(3) = CShort(varL(2))
                ActualRecords(ii)._classes(ss)._lessonNumbers(4) = CShort(varL(3))
                ActualRecords(ii)._classes(ss)._lessonNumbers(5) = CShort(varL(4))
                ActualRecords(ii)._classes(ss)._lessonNumbers(6) = CShort(varL(5))
                ActualRecords(ii)._classes(ss)._lessonNumbers(7) = CShort(varL(6))
                ActualRecords(ii)._classes(ss)._lessonNumbers(8) = CShort(varL(7))
                i += 1
            Next ss


        Loop

L0:
        On Error GoTo 0


        ' An existing timetable whose name contains ".idd" in any letter case is loaded by
        ' subGetNewFile with IDEFLG 0; other names go to FunGetIdeFileJ with IDEFLG 1.
        If gstrJikanFile <> "" Then
            gstrDataFileName = gstrJikanFile
            gstrDESTPATH = gstrJikanFile
            If FileExists(gstrDESTPATH) = False Then
                S = MsgBox("指定されている時間割データファイル(" & gstrDESTPATH & ")が見つかりません。時間割ファイルを指定してください", vbOKOnly, "年間実績データ読み込み")
                Call Err.Clear()
                Call SetMousePtr(gintMOUSE_DEFAULT)
                Call subJikanFile()
                ' After subJikanFile, a gintUpdateFlg of 99 is handled as a cancel: the flag is
                ' reset and the path cleared. Otherwise the chosen file becomes gstrJikanFile.
                If gintUpdateFlg = 99 Then

                    gintUpdateFlg = 0

                    gstrDESTPATH = ""
                    frmMsg.Close()
                    Call SetMousePtr(gintMOUSE_DEFAULT)
                Else
                    gstrJikanFile = gstrDataFileName
                End If
            Else
                If InStr(1, gstrDataFileName, ".idd", CompareMethod.Text) > 0 Then
                    IDEFLG = 0
                    Call subGetNewFile()
                Else
                    IDEFLG = 1
                    idefileResult = FunGetIdeFileJ(gstrDataFileName)
                End If
                Call subNameSET()
                frmMsg.Close()
                Call SetMousePtr(gintMOUSE_DEFAULT)
            End If
        Else
            Call SetMousePtr(gintMOUSE_DEFAULT)
            S = MsgBox("時間割データファイルが未指定です。時間割ファイルを指定してください", vbOKOnly, "年間実績データ読み込み")
            Call subJikanFile()
            If gintUpdateFlg = 99 Then

                gintUpdateFlg = 0

                gstrDESTPATH = ""
                frmMsg.Close()
                Call SetMousePtr(gintMOUSE_DEFAULT)
            End If
        End If
        frmReport.Show()

        ' The warning appears only when gintNOKORI is positive after the timetable load.
        If gintNOKORI > 0 Then
            S = MsgBox("指定された時間割には残り駒があります", vbExclamation, "確認")
        End If
        Return

' Resume L2 ends the error state before the path is cleared and the report form is shown again, so
' a later error is not caught here.
L1:
        Call Err.Clear()
        frmMsg.Hide()
        S = MsgBox("データファイルが読み込めません．年間実績データ以外のファイルを指定したか、ファイルの内容が壊れています", vbCritical, "年間実績ファイル読み込みエラー")
        Resume L2
L2:
        On Error GoTo 0
        gstrDESTPATH = ""
        FileClose(y)
        frmReport.Visible = True
    End Sub
End Module
