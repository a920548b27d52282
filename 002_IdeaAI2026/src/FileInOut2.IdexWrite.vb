' Serializes the whole timetable state to a Shift_JIS text file, one comma-separated record per
' line: version and save-time lines, header and option blocks, the class, room, lesson and teacher
' records, the elective and lesson-group records, then a per-day, per-hour placement grid for each
' of those four kinds. Each section opens with a quoted marker and its upper index, and records
' run from index 0 to that index. xp is held True while writing, so an overlapping call returns at
' once. Saves to the auto-backup name get a generation suffix, and an On Error handler redirects,
' retries or reports failures.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Module FileInOut2
    ''' <summary>
    ''' Returns 0 when the file is written, 1 when it stops before opening anything (xp already set
    ''' or the target folder missing), or a VB error number from the handler. FileName is ByRef
    ''' because the access-denied path can replace it with a newly chosen location, and the caller
    ''' then sees that location.
    ''' </summary>
    Public Function funPutIdexFile(ByRef FileName As String, Optional ByVal Backup As Boolean = False) As Integer
        '２次元の場合
        Dim j As Integer
        Dim i As Integer
        Dim k As Integer
        Dim n As Integer
        Dim h As Integer
        Dim tnd As String
        Dim x As String
        ' Shared by both handler branches: access-denied errors increment it, and every other
        ' error uses it as a retry count, resuming the failing statement while it is below 5.
        Dim iAuthorizedAccessException As Short = 0

        ' Runs before the xp check, so it is called even when this save is then refused.
        VerifyOPTs_Lessons()
        funPutIdexFile = 1
        ' The result stays 1 here: while one save has xp set, a second call writes nothing.
        If xp Then Exit Function
        '2022/06/19-

        If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(FileName)) Then
            ' The folder test runs before xp is set and before the handler is armed, so a missing
            ' folder only shows the message and returns 1.
            MessageBox.Show(mdi2020.Instance, "保存先のフォルダを参照できません。指定しなおしてください。")
            Exit Function
        End If

        ' From here xp stays True until an exit below clears it; the backup-warning exit, the
        ' normal end, and each handler path that gives up all reset it.
        xp = True
        ' Errors from here on go to PUtIdexError, which may rerun the failing statement with
        ' Resume or continue after it with Resume Next.
        On Error GoTo PUtIdexError
        'オプションごとオープン時配置
        sJSSETALL(True)

        ' The result becomes 0 only after sJSSETALL has run; the handler may later replace it with
        ' an error number.
        funPutIdexFile = 0
        If Define.gstrDataFileName <> "" AndAlso Define.gstrSavePath <> "" Then
            ' Guards against overwriting a loaded auto-backup: if the data file name contains the
            ' backup path's base name, as "auto_3" contains "auto", the user is asked first.
            ' Answering No clears xp and returns 0, since the result was already set above.
            If Define.gstrDataFileName.Contains(System.IO.Path.GetFileNameWithoutExtension(Define.gstrSavePath)) Then 'バックアップファイルをLoad後初回の保存
                If MessageBox.Show(mdi2020.Instance, "自動バックアップファイルを開いている時にバックアップ保存しようとしています。上書きしますか？", "バックアップの警告", MessageBoxButtons.YesNo, MessageBoxIcon.Stop) = DialogResult.No Then
                    xp = False
                    Exit Function
                End If
            End If
        End If
        Dim swFile As System.IO.StreamWriter
        ' Picks the output file. A normal save (base name differs from the backup path's) or
        ' generation backups switched off (GintAutoSaveByGen 0 or less) writes to FileName itself.
        ' Otherwise "_" and the current generation number go before the extension, so
        ' "C:\d\auto.dat" with generation 3 becomes "C:\d\auto_3.dat".
        If System.IO.Path.GetFileNameWithoutExtension(FileName) <> System.IO.Path.GetFileNameWithoutExtension(Define.gstrSavePath) OrElse Define.GintAutoSaveByGen <= 0 Then
            ' Append is False, so an existing file is truncated and rewritten; the Shift_JIS
            ' encoding applies to every line below.
            swFile = New System.IO.StreamWriter(FileName, False, System.Text.Encoding.GetEncoding("shift_jis"))
        Else
            swFile = New System.IO.StreamWriter(System.IO.Path.GetDirectoryName(FileName) & "\" & System.IO.Path.GetFileNameWithoutExtension(FileName) & "_" & Define.GintAutoSaveGenCurrentNum.ToString & System.IO.Path.GetExtension(FileName), False, System.Text.Encoding.GetEncoding("shift_jis"))
        End If
        ' 行末は CRLF（読込側は vbCrLf で行に分ける。Mono の既定の改行は LF）
        swFile.NewLine = vbCrLf

        ' The first line holds the number 2026 and GintFileState; the same GintFileState value
        ' later decides whether sJSreverse and sJSswappFileOnly run around the elective and
        ' lesson-group sections.
        swFile.WriteLine((2026).ToString() & "," & CStr(GintFileState))
        '状態保存追加
        swFile.WriteLine("")    '空行放置

        ' The time uses "hh", the 12-hour clock, so 13:05:09 is written as 01:05:09 with no AM/PM
        ' marker. gSavedDate and gSavedTime are updated here, before the file is complete, so they
        ' change even if a later write fails.
        swFile.WriteLine("2000,0,0,""" & String.Format("{0:yyyy/MM/dd}", Today) & """,""" & String.Format("{0:hh:mm:ss}", Now) & """," & CStr(0))
        gSavedDate = Today
        gSavedTime = Now
        'HEAD
        swFile.WriteLine("""HEAD:""" & "," & CStr(0))
        ' Six school flags from indexes 1 to 6 of gintGakkoAR, then the quoted school name.
        swFile.WriteLine(CStr(gintGakkoAR(1)) & "," & CStr(gintGakkoAR(2)) & "," & CStr(gintGakkoAR(3)) & "," & CStr(gintGakkoAR(4)) & "," & CStr(gintGakkoAR(5)) & "," & CStr(gintGakkoAR(6)) & "," & """" & gstrGName & """")

        Dim iSekiHiru As String
        ' The string from TENAOSI is appended unquoted after the maximum count, so any commas it
        ' contains become extra fields on this line.
        iSekiHiru = TENAOSI.TenatblV_Shitei_GetSaveString()
        swFile.WriteLine("""" & gstrJName & """" & "," & CStr(gintHiruyasumi) & "," & CStr(TENAOSI.GIntMaximum_tblVShitei) & "," & iSekiHiru)
        ' Count-prefixed list: with gintDay 3 and day names A, B, C the line is 3,"A","B","C". The
        ' hour line below follows the same pattern with gintHour.
        n = gintDay
        tnd = CStr(n)
        For i = 1 To n
            tnd = tnd & "," & """" & gstrDay(i) & """"
        Next i
        swFile.WriteLine(tnd)
        n = gintHour
        tnd = CStr(n)
        For i = 1 To n
            tnd = tnd & "," & """" & gstrHour(i) & """"
        Next i
        swFile.WriteLine(tnd)
        'KIHON
        swFile.WriteLine("""" & fstriNMComp(gintKihon) & """")

        'OPTION
        swFile.WriteLine("""" & "OPTION:" & """" & "," & CStr(0))
        swFile.WriteLine(GSTRLHRname & "," & CStr(Gint_OPT_DAYS_ONOFF) & "," & CLOPT_DAYS_ONOFF.GENERATE_SAVESTRING())

        ' Both lists share one line. Each entry is four colon-separated values followed by a
        ' comma, and the trailing comma is trimmed below; one entry 1,2,3,4 and an empty second
        ' list give "1:2:3:4". When both maxima are 0, an empty line is written.
        tnd = ""
        n = Define.gintOPTAfterCLMAX
        For i = 1 To n
            tnd = tnd & CStr(Define.gintOPTAfterCLs(0, i)) & ":" & CStr(Define.gintOPTAfterCLs(1, i)) & ":" & CStr(Define.gintOPTAfterCLs(2, i)) & ":" & CStr(Define.gintOPTAfterCLs(3, i)) & ","
        Next i
        n = Define.gintOPTAfterTEMAX
        For i = 1 To n
            tnd = tnd & CStr(Define.gintOPTAfterTEs(0, i)) & ":" & CStr(Define.gintOPTAfterTEs(1, i)) & ":" & CStr(Define.gintOPTAfterTEs(2, i)) & ":" & CStr(Define.gintOPTAfterTEs(3, i)) & ","
        Next i
        If tnd.Length > 0 Then
            tnd = tnd.Substring(0, tnd.Length - 1)
        End If
        swFile.WriteLine(tnd)
        ' The count line holds gintOPTKamMAX itself, but rows run from 0 to it, so a value of 2 is
        ' followed by three rows.
        swFile.WriteLine(Define.gintOPTKamMAX)
        k = Define.gintOPTKamMAX 'カスタム仮登録
        For i = 0 To k
            swFile.WriteLine(CStr(Define.gintOPTKam(0, i)) & "," & CStr(Define.gintOPTKam(1, i)) & "," & CStr(Define.gintOPTKam(2, i)) & "," & CStr(Define.gintOPTKam(3, i)))
        Next i
        ' The seventh field packs two settings, gintOPTYOKO plus gintTCLSRen times 100, so YOKO 2
        ' with TCLSRen 1 gives 102. The pair can only be told apart while gintOPTYOKO stays
        ' between 0 and 99.
        swFile.WriteLine(CStr(Define.gintSIKO) & "," & CStr(Define.gintABC) & "," & CStr(Define.gintONAJI) & "," & CStr(Define.gintOPTMAX) & "," & CStr(Define.gintOPTREN) & "," & CStr(Define.gintOPTGOZEN) & "," & CStr(Define.gintOPTYOKO + Define.gintTCLSRen * 100) & "," & CStr(Define.gintOPT1JKN) & "," & CStr(Define.gintOPT1JKI) & "," & CStr(Define.gintONAJIJS) & "," & CStr(Define.gintONAJIJSEN) & "," & CStr(Define.gintNoTndm) & "," & CStr(Define.GintNoOverHiruyasumi) & "," & CStr(Define.GintAfter_CLAB) & "," & CStr(Define.GintAfter_TEAB))
        swFile.WriteLine(CStr(prin.gintOBIFLG) & "," & CStr(Define.gintOPTRENBRK) & "," & CStr(Define.gintTeachMASK) & "," & """" & fstriNMComp(gintMASK))
        swFile.WriteLine(CStr(Define.gintAutoNUM) & "," & CStr(gintLCNT) & "," & CStr(gintTEIANColor) & "," & CStr(Define.gintJColorFlg) & "," & CStr(gintLSPCNT))
        'CLASS
        swFile.WriteLine("""" & "CLASS:" & """" & "," & CStr(gintClass))
        ' Entry 0 of each master array takes the global color flag for its kind just before the
        ' loop, and the loop writes index 0 like any other record; a class section with upper
        ' index n holds n+1 records of five lines each, the last one blank.
        Class_Renamed(0).lngColor = Define.gintCColorFlg
        For i = 0 To gintClass
            ' The class optMASK is copied into iNM(0, 7) as 2 or 0 before iOPT is compressed on
            ' the third line, so the flag travels inside that option string.
            If Class_Renamed(i).optMASK = 1 Then
                Class_Renamed(i).iOPT.iNM(0, 7) = 2
            Else
                Class_Renamed(i).iOPT.iNM(0, 7) = 0
            End If

            colorSet.olColorJunCONV(Class_Renamed(i).iOPT, Class_Renamed(i).lngColor, Class_Renamed(i).intPRTJun)
            ' Names pass through fileinout.fstrCRcut with 0 and the school flag text from
            ' GakkoFLG_from_Int with 6, and the numeric intSchool follows unquoted.
            swFile.WriteLine(CStr(Class_Renamed(i).intNum) & "," & """" & fileinout.fstrCRcut(Class_Renamed(i).strName, 0) & """" & "," & """" & fileinout.fstrCRcut(Class_Renamed(i).strName1, 0) & """" & "," & """" & fileinout.fstrCRcut(Class_Renamed(i).strName2, 0) & """" & "," & """" & fileinout.fstrCRcut(fileinout.GakkoFLG_from_Int(Class_Renamed(i).intSchool), 6) & """" & "," & CStr(Class_Renamed(i).intSchool))
            swFile.WriteLine(CStr(Class_Renamed(i).intRoom) & "," & CStr(Class_Renamed(i).intLEN) & "," & """" & Class_Renamed(i).strZoku1 & """" & "," & """" & Class_Renamed(i).strZoku2 & """" & "," & """" & Class_Renamed(i).strZoku3 & """")
            swFile.WriteLine(CStr(Class_Renamed(i).iLock) & "," & """" & fstriNMComp(Class_Renamed(i).iOPT) & """")
            'OPTION
            swFile.WriteLine(CStr(Class_Renamed(i).intSpecialP))
            ' 空行
            swFile.WriteLine("")
        Next i
        swFile.WriteLine("""" & "ROOM:" & """" & "," & CStr(gintRoom))
        Room(0).lngColor = Define.gintRColorFlg
        For i = 0 To gintRoom
            colorSet.olColorJunCONV(Room(i).iOPT, Room(i).lngColor, Room(i).intPRTJun)
            swFile.WriteLine(CStr(Room(i).intNum) & "," & """" & fileinout.fstrCRcut(Room(i).strName, 0) & """" & "," & """" & fileinout.fstrCRcut(Room(i).strName1, 0) & """" & "," & """" & fileinout.fstrCRcut(Room(i).strName2, 0) & """" & "," & """" & fileinout.fstrCRcut(fileinout.GakkoFLG_from_Int(Room(i).intSchool), 6) & """" & "," & CStr(Room(i).intSchool))
            swFile.WriteLine(CStr(Room(i).intRoom) & "," & CStr(Room(i).intLEN) & "," & """" & Room(i).strZoku1 & """" & "," & """" & Room(i).strZoku2 & """" & "," & """" & Room(i).strZoku3 & """")
            swFile.WriteLine(CStr(Room(i).iLock) & "," & """" & fstriNMComp(Room(i).iOPT) & """")
            ' Rooms add four flags after intSpecialP on this line, where classes write intSpecialP
            ' alone.
            swFile.WriteLine(CStr(Room(i).intSpecialP) & "," & CStr(Room(i).intNoGakkouRenzoku) & "," & CStr(Room(i).intNoGakunenRenzoku) & "," & CStr(Room(i).intRNoGakkouTime) & "," & CStr(Room(i).intRNoGakunenTime))
            swFile.WriteLine("")
        Next i
        swFile.WriteLine("""" & "LESSON:" & """" & "," & CStr(gintLesson))
        Lesson(0).lngColor = Define.gintLColorFlg
        For i = 0 To gintLesson
            colorSet.olColorJunCONV(Lesson(i).iOPT, Lesson(i).lngColor, Lesson(i).intPRTJun)
            ' Five lesson settings are folded into iNM(0, 4) to iNM(0, 8) before the option string
            ' is compressed on the third line. Three are stored plus 1 and optMASK is doubled, so
            ' int2PDay 0 is saved as 1 and optMASK 1 as 2.
            Lesson(i).iOPT.iNM(0, 8) = Lesson(i).intNOCount
            Lesson(i).iOPT.iNM(0, 7) = Lesson(i).int2PDay + 1
            Lesson(i).iOPT.iNM(0, 6) = Lesson(i).int2DayRun + 1
            Lesson(i).iOPT.iNM(0, 5) = Lesson(i).optMASK + Lesson(i).optMASK
            Lesson(i).iOPT.iNM(0, 4) = Lesson(i).int2NoAFTN + 1
            swFile.WriteLine(CStr(Lesson(i).intNum) & "," & """" & fileinout.fstrCRcut(Lesson(i).strName, 0) & """" & "," & """" & fileinout.fstrCRcut(Lesson(i).strName1, 0) & """" & "," & """" & fileinout.fstrCRcut(Lesson(i).strName2, 0) & """" & "," & """" & fileinout.fstrCRcut(fileinout.GakkoFLG_from_Int(Lesson(i).intSchool), 6) & """" & "," & CStr(Lesson(i).intSchool))
            swFile.WriteLine(CStr(Lesson(i).intRoom) & "," & CStr(Lesson(i).intLEN) & "," & """" & Lesson(i).strZoku1 & """" & "," & """" & Lesson(i).strZoku2 & """" & "," & """" & Lesson(i).strZoku3 & """")
            swFile.WriteLine(CStr(Lesson(i).iLock) & "," & """" & fstriNMComp(Lesson(i).iOPT) & """")
            ' The fourth lesson line holds six more settings in this order; lessons, rooms and
            ' classes each use a different fourth line.
            swFile.WriteLine(CStr(Lesson(i).int2DayWKEND) & "," & CStr(Lesson(i).intCareAFTN) & "," & CStr(Lesson(i).int2PDEach) & "," & CStr(Lesson(i).intSpecialP) & "," & CStr(Lesson(i).int2PDState) & "," & CStr(Lesson(i).int2DayOnly2))
            swFile.WriteLine("")
        Next i
        'TEACH
        swFile.WriteLine("""" & "TEACH:" & """" & "," & CStr(gintTeach))
        Teach(0).lngColor = Define.gintTColorFlg
        For i = 0 To gintTeach
            colorSet.olColorJunCONV(Teach(i).iOPT, Teach(i).lngColor, Teach(i).intPRTJun)
            swFile.WriteLine(CStr(Teach(i).intNum) & "," & """" & fileinout.fstrCRcut(Teach(i).strName, 0) & """" & "," & """" & fileinout.fstrCRcut(Teach(i).strName1, 0) & """" & "," & """" & fileinout.fstrCRcut(Teach(i).strName2, 0) & """" & "," & """" & fileinout.fstrCRcut(fileinout.GakkoFLG_from_Int(Teach(i).intSchool), 6) & """" & "," & CStr(Teach(i).intSchool))

            x = "0"
            If Teach(i).optONAJ = 1 Then x = "1"

            ' Teachers write two more quoted attributes and three option values on the second
            ' line, with strZoku6 placed last after them, not beside the other attributes.
            swFile.WriteLine(CStr(Teach(i).intRoom) & "," & CStr(Teach(i).intLEN) & "," & """" & Teach(i).strZoku1 & """" & "," & """" & Teach(i).strZoku2 & """" & "," & """" & Teach(i).strZoku3 & """" & "," & """" & Teach(i).strZoku4 & """" & "," & """" & Teach(i).strZoku5 & """" & "," & CStr(Teach(i).opt1JKN) & "," & CStr(Teach(i).optONAJ) & "," & CStr(Teach(i).optNJKN) & "," & """" & Teach(i).strZoku6 & """")
            ' Teacher records also run to five lines: this third line carries five values ending
            ' in the compressed iOPT, and the fourth holds twelve numeric options.
            swFile.WriteLine(CStr(Teach(i).optRENZOK) & "," & CStr(Teach(i).optMAX) & "," & CStr(Teach(i).optMASK) & "," & CStr(Teach(i).iLock) & "," & """" & fstriNMComp(Teach(i).iOPT) & """")
            swFile.WriteLine(CStr(Teach(i).optRENs) & "," & CStr(Teach(i).optRENBRK) & "," & CStr(Teach(i).opt1JKin) & "," & CStr(Teach(i).optGOZEN) & "," & CStr(Teach(i).optTCLSRen) & "," & CStr(Teach(i).optSameGakunen) & "," & CStr(Teach(i).optSameSchoolREN) & "," & CStr(Teach(i).optNoSameSchoolPDay) & "," & CStr(Teach(i).optMAXAM) & "," & CStr(Teach(i).optMAXPM) & "," & CStr(Teach(i).optMAXKousoku) & "," & CStr(Teach(i).optMAXKousokuHiruyasumi))
            swFile.WriteLine("")
        Next i
        ' With GintFileState 2, sJSreverse runs after the teachers and sJSswappFileOnly(True) runs
        ' after Close, so the SJYUGYO, JUGYO and placement grid sections are written between the
        ' two calls.
        If GintFileState = 2 Then sJSreverse()
        'SENTAKU
        swFile.WriteLine("""" & "SJYUGYO:" & """" & "," & CStr(gintSJyugyo))
        Sentaku(0).lngColor = Define.gintSColorFlg
        For i = 0 To gintSJyugyo
            colorSet.olColorJunCONV(Sentaku(i).iOPT, Sentaku(i).lngColor, Sentaku(i).intPRTJun)
            swFile.WriteLine(CStr(Sentaku(i).intNum) & "," & """" & fileinout.fstrCRcut(Sentaku(i).strName, 0) & """" & "," & """" & fileinout.fstrCRcut(Sentaku(i).strName1, 0) & """" & "," & """" & fileinout.fstrCRcut(Sentaku(i).strName2, 0) & """")
            swFile.WriteLine(CStr(Sentaku(i).iLock) & "," & """" & fstriNMComp(Sentaku(i).iOPT) & """")
            ' CRLT rows run from 0 to intCRLTMAX, so each elective writes intCRLTMAX+1 groups of
            ' three lines.
            swFile.WriteLine(Sentaku(i).intCRLTMAX)
            For j = 0 To Sentaku(i).intCRLTMAX
                ' The flag array is padded with spaces to at least 33 characters and stored back
                ' into the record; PadRight never shortens, so a longer array is kept and written
                ' whole.
                Sentaku(i).CRLT(j).jFlg = New String(Sentaku(i).CRLT(j).jFlg).PadRight(33).ToCharArray()
                swFile.WriteLine(CStr(Sentaku(i).CRLT(j).intC) & "," & CStr(Sentaku(i).CRLT(j).intL) & "," & CStr(Sentaku(i).CRLT(j).intR) & "," & CStr(Sentaku(i).CRLT(j).intT) & "," & CStr(Sentaku(i).CRLT(j).intG))
                swFile.WriteLine(New String(Sentaku(i).CRLT(j).jFlg))
                ' Each of the three names is padded with spaces to at least 16 characters inside
                ' its quotes.
                swFile.WriteLine("""" & Sentaku(i).JName(j).PadRight(16) & """" & "," & """" & Sentaku(i).JName1(j).PadRight(16) & """" & "," & """" & Sentaku(i).JName2(j).PadRight(16) & """")
            Next j
            ' CInt of a Boolean gives -1 for True and 0 for False, so multiplying by -1 writes 1
            ' or 0.
            swFile.WriteLine(CStr(Sentaku(i).numMAX) & "," & CStr(Sentaku(i).intGroupMax) & "," & CStr(CInt(Sentaku(i).bolGroupEnabled) * -1))
            swFile.WriteLine(Sentaku(i).FileState)
            swFile.WriteLine("")
            ' Placement rows start at index 1, so numMAX 0 writes none; each row holds day, hour,
            ' intHOPT, intJnum, intKnum in that order.
            For j = 1 To Sentaku(i).numMAX
                swFile.WriteLine(CStr(Sentaku(i).intDnum(j)) & "," & CStr(Sentaku(i).intHnum(j)) & "," & CStr(Sentaku(i).intNKJH(j).intHOPT) & "," & CStr(Sentaku(i).intNKJH(j).intJnum) & "," & CStr(Sentaku(i).intNKJH(j).intKnum))
            Next j
        Next i
        'JYUGYO
        swFile.WriteLine("""" & "JUGYO:" & """" & "," & CStr(gintJyugyo))
        For i = 0 To gintJyugyo
            swFile.WriteLine(CStr(JUGYO(i).intNum) & "," & """" & fileinout.fstrCRcut(JUGYO(i).strName, 0) & """" & "," & """" & fileinout.fstrCRcut(JUGYO(i).strName1, 0) & """" & "," & """" & fileinout.fstrCRcut(JUGYO(i).strName2, 0) & """")
            swFile.WriteLine(CStr(JUGYO(i).iLock) & "," & """" & fstriNMComp(JUGYO(i).iOPT) & """")
            ' ReDim Preserve sets the array to exactly 33 elements, dropping any beyond index 32
            ' and filling new ones with Chr(0), not spaces. Unlike the elective flags, it is
            ' written quoted on the same line as the four numbers.
            ReDim Preserve JUGYO(i).CRLT(0).jFlg(32)
            swFile.WriteLine(CStr(JUGYO(i).CRLT(0).intC) & "," & CStr(JUGYO(i).CRLT(0).intL) & "," & CStr(JUGYO(i).CRLT(0).intR) & "," & CStr(JUGYO(i).CRLT(0).intT) & "," & """" & New String(JUGYO(i).CRLT(0).jFlg) & """")
            swFile.WriteLine(JUGYO(i).numMAX)
            swFile.WriteLine(JUGYO(i).FileState)
            swFile.WriteLine("")
            For j = 1 To JUGYO(i).numMAX
                swFile.WriteLine(CStr(JUGYO(i).intDnum(j)) & "," & CStr(JUGYO(i).intHnum(j)) & "," & CStr(JUGYO(i).intNKJH(j).intHOPT) & "," & CStr(JUGYO(i).intNKJH(j).intJnum) & "," & CStr(JUGYO(i).intNKJH(j).intKnum))
            Next j
        Next i
        ' Grid layout, repeated below for rooms, lessons and teachers: for every record, day 0 to
        ' gintDay and hour 0 to gintHour, a cell writes IntNumZero, then IntNumZero+1 entries
        ' (indexes 0 to IntNumZero), then one line of six counters. With gintClass 2, gintDay 5
        ' and gintHour 6 that is 3 x 6 x 7 = 126 cells.
        swFile.WriteLine("""" & "J-CLASS:" & """" & "," & CStr(gintClass))
        For i = 0 To gintClass
            For j = 0 To gintDay
                For h = 0 To gintHour
                    swFile.WriteLine(InClass2020(i).DDHH(j)(h).IntNumZero)
                    For n = 0 To InClass2020(i).DDHH(j)(h).IntNumZero
                        ' Entries here are ordered intNum, intKnum, intJnum, intHOPT, unlike the
                        ' day, hour, intHOPT, intJnum, intKnum order of the group rows above.
                        swFile.WriteLine(CStr(InClass2020(i).DDHH(j)(h).IntNKJH_AR(n).intNum) & "," & CStr(InClass2020(i).DDHH(j)(h).IntNKJH_AR(n).intKnum) & "," & CStr(InClass2020(i).DDHH(j)(h).IntNKJH_AR(n).intJnum) & "," & CStr(InClass2020(i).DDHH(j)(h).IntNKJH_AR(n).intHOPT))
                    Next
                    swFile.WriteLine(CStr(InClass2020(i).DDHH(j)(h).iBADCount) & "," & CStr(InClass2020(i).DDHH(j)(h).iBadFLG1) & "," & CStr(InClass2020(i).DDHH(j)(h).iBadFLG2) & "," & CStr(InClass2020(i).DDHH(j)(h).iBadFLG3) & "," & CStr(InClass2020(i).DDHH(j)(h).iBadFLG4) & "," & CStr(InClass2020(i).DDHH(j)(h).iBadFLG5))
                Next h
            Next j
        Next i
        ' Same cell layout as the class grid; the marker is written "J-Room:" with that mixed
        ' case, as are "J-Lesson:" and "J-Teach:".
        swFile.WriteLine("""" & "J-Room:" & """" & "," & CStr(gintRoom))
        For i = 0 To gintRoom
            For j = 0 To gintDay
                For h = 0 To gintHour
                    swFile.WriteLine(InRoom2020(i).DDHH(j)(h).IntNumZero)
                    For n = 0 To InRoom2020(i).DDHH(j)(h).IntNumZero
                        swFile.WriteLine(CStr(InRoom2020(i).DDHH(j)(h).IntNKJH_AR(n).intNum) & "," & CStr(InRoom2020(i).DDHH(j)(h).IntNKJH_AR(n).intKnum) & "," & CStr(InRoom2020(i).DDHH(j)(h).IntNKJH_AR(n).intJnum) & "," & CStr(InRoom2020(i).DDHH(j)(h).IntNKJH_AR(n).intHOPT))
                    Next
                    swFile.WriteLine(CStr(InRoom2020(i).DDHH(j)(h).iBADCount) & "," & CStr(InRoom2020(i).DDHH(j)(h).iBadFLG1) & "," & CStr(InRoom2020(i).DDHH(j)(h).iBadFLG2) & "," & CStr(InRoom2020(i).DDHH(j)(h).iBadFLG3) & "," & CStr(InRoom2020(i).DDHH(j)(h).iBadFLG4) & "," & CStr(InRoom2020(i).DDHH(j)(h).iBadFLG5))
                Next h
            Next j
        Next i
        swFile.WriteLine("""" & "J-Lesson:" & """" & "," & CStr(gintLesson))
        For i = 0 To gintLesson
            For j = 0 To gintDay
                For h = 0 To gintHour
                    swFile.WriteLine(InLesson2020(i).DDHH(j)(h).IntNumZero)
                    For n = 0 To InLesson2020(i).DDHH(j)(h).IntNumZero
                        swFile.WriteLine(CStr(InLesson2020(i).DDHH(j)(h).IntNKJH_AR(n).intNum) & "," & CStr(InLesson2020(i).DDHH(j)(h).IntNKJH_AR(n).intKnum) & "," & CStr(InLesson2020(i).DDHH(j)(h).IntNKJH_AR(n).intJnum) & "," & CStr(InLesson2020(i).DDHH(j)(h).IntNKJH_AR(n).intHOPT))
                    Next
                    swFile.WriteLine(CStr(InLesson2020(i).DDHH(j)(h).iBADCount) & "," & CStr(InLesson2020(i).DDHH(j)(h).iBadFLG1) & "," & CStr(InLesson2020(i).DDHH(j)(h).iBadFLG2) & "," & CStr(InLesson2020(i).DDHH(j)(h).iBadFLG3) & "," & CStr(InLesson2020(i).DDHH(j)(h).iBadFLG4) & "," & CStr(InLesson2020(i).DDHH(j)(h).iBadFLG5))
                Next h
            Next j
        Next i
        swFile.WriteLine("""" & "J-Teach:" & """" & "," & CStr(gintTeach))
        For i = 0 To gintTeach
            For j = 0 To gintDay
                For h = 0 To gintHour
                    swFile.WriteLine(InTeach2020(i).DDHH(j)(h).IntNumZero)
                    For n = 0 To InTeach2020(i).DDHH(j)(h).IntNumZero
                        swFile.WriteLine(CStr(InTeach2020(i).DDHH(j)(h).IntNKJH_AR(n).intNum) & "," & CStr(InTeach2020(i).DDHH(j)(h).IntNKJH_AR(n).intKnum) & "," & CStr(InTeach2020(i).DDHH(j)(h).IntNKJH_AR(n).intJnum) & "," & CStr(InTeach2020(i).DDHH(j)(h).IntNKJH_AR(n).intHOPT))
                    Next
                    swFile.WriteLine(CStr(InTeach2020(i).DDHH(j)(h).iBADCount) & "," & CStr(InTeach2020(i).DDHH(j)(h).iBadFLG1) & "," & CStr(InTeach2020(i).DDHH(j)(h).iBadFLG2) & "," & CStr(InTeach2020(i).DDHH(j)(h).iBadFLG3) & "," & CStr(InTeach2020(i).DDHH(j)(h).iBadFLG4) & "," & CStr(InTeach2020(i).DDHH(j)(h).iBadFLG5))
                Next h
            Next j
        Next i
        ' Close flushes the buffered text, so an error raised here still goes to the handler.
        swFile.Close()

        If GintFileState = 2 Then sJSswappFileOnly(True)

        'すべてバックアップバージョン対応
        If System.IO.Path.GetFileNameWithoutExtension(FileName) <> System.IO.Path.GetFileNameWithoutExtension(Define.gstrSavePath) Then
            ' Only a save to a name other than the backup clears gintUpdateFlg; a backup save
            ' leaves it as it was.
            gintUpdateFlg = 0
        Else
            ' The next generation number is stored through SaveSetting, while
            ' GintAutoSaveGenCurrentNum in memory keeps its value; the success flag and its time
            ' are then recorded.
            SaveSetting("ideaAI2026T", "OPTION", "AutoSaveGenCurNum", CStr(GintAutoSaveGenCurrentNum + 1))
            GIntSaveAutoSuccessful = 1
            GDaySaveAutoSuccessful = Now
            'Backup保存成功
        End If
        xp = False
        Exit Function
PUtIdexError:
        ' A failed backup save is marked unsuccessful with the time; if the handler later resumes
        ' and the save finishes, the success path sets GIntSaveAutoSuccessful back to 1.
        If System.IO.Path.GetFileNameWithoutExtension(FileName) = System.IO.Path.GetFileNameWithoutExtension(Define.gstrSavePath) Then
            Define.GIntSaveAutoSuccessful = 0
            Define.GDaySaveAutoFailed = DateTime.Now
        End If
        If TypeOf Err.GetException() Is UnauthorizedAccessException Then  '2022/06/19
            iAuthorizedAccessException += 1S
            ' The counter has just been incremented, so this branch turns on whether the save is a
            ' backup save (base name matches gstrSavePath).
            If iAuthorizedAccessException > 0 AndAlso System.IO.Path.GetFileNameWithoutExtension(FileName) = System.IO.Path.GetFileNameWithoutExtension(Define.gstrSavePath) Then
                ' Kept so the old backup path can be restored if no new location is chosen.
                Dim gstrSavePath_Copy1 As String = Define.gstrSavePath
                MessageBox.Show(mdi2020.Instance, "自動バックアップが正常に機能していません。保存先" & Chr(13) & Chr(10) & Define.gstrSavePath & Chr(13) & Chr(10) & "はフォルダにアクセス権限がありません。保存先をデスクトップなどに変更してください。", "イデアのＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.YesNo, MessageBoxIcon.Stop)
                ' Same naming rule as when the writer was first opened, so the desktop proposal
                ' keeps the generation suffix, as in "auto_3.dat"; an empty result from
                ' fstrGetPathName is treated as a cancel below.
                If System.IO.Path.GetFileNameWithoutExtension(FileName) <> System.IO.Path.GetFileNameWithoutExtension(Define.gstrSavePath) OrElse Define.GintAutoSaveByGen <= 0 Then
                    Define.gstrSavePath = fstrGetPathName(-20, System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\", System.IO.Path.GetFileName(FileName)))
                Else
                    Define.gstrSavePath = fstrGetPathName(-20, System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\" & System.IO.Path.GetFileNameWithoutExtension(FileName) & "_" & Define.GintAutoSaveGenCurrentNum.ToString() & System.IO.Path.GetExtension(FileName)))
                End If

                If Define.gstrSavePath <> "" Then
                    ' The new path is stored as the backup path setting, a writer is opened there,
                    ' and Resume Next continues with the statement after the one that raised the
                    ' error.
                    SaveSetting("ideaAI2026T", "OPTION", "SAVEPATH", Define.gstrSavePath)
                    swFile = New System.IO.StreamWriter(Define.gstrSavePath, False, System.Text.Encoding.GetEncoding("shift_jis"))
                    Resume Next
                End If
                ' When no location is chosen, the previous backup path is restored and the save
                ' ends with xp cleared.
                Define.gstrSavePath = gstrSavePath_Copy1
                MessageBox.Show(mdi2020.Instance, "保存がキャンセルされました。", "イデアのＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.OK)
                xp = False
            Else
                ' For a normal save the user may move it to the desktop; on OK, gstrDataFileName,
                ' gstrDataPathName and, through ByRef, the caller's FileName all point to the
                ' newly chosen file.
                If System.IO.Path.GetFileNameWithoutExtension(FileName) <> System.IO.Path.GetFileNameWithoutExtension(Define.gstrSavePath) AndAlso MessageBox.Show(mdi2020.Instance, "このフォルダにアクセス権限がありません。" & Chr(13) & Chr(10) & "保存先を変更しますか？", "イデアのＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    Define.gstrDataFileName = System.IO.Path.GetFileName(FileName)
                    Define.gstrDataPathName = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\"
                    FileName = fstrGetPathName(-20, System.IO.Path.Combine(Define.gstrDataPathName, Define.gstrDataFileName))
                    ' An empty name from the picker ends the save here with xp cleared; the result
                    ' keeps its earlier value.
                    If FileName = "" Then
                        MessageBox.Show(mdi2020.Instance, "保存がキャンセルされました。", "イデアのＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.OK)
                        xp = False
                        Exit Function
                    End If
                    Define.gstrDataFileName = System.IO.Path.GetFileName(FileName)
                    Define.gstrDataPathName = System.IO.Path.GetDirectoryName(FileName) & "\"
                    ' Rebuilt from the two globals so FileName matches them exactly, the folder
                    ' keeping its trailing separator.
                    FileName = System.IO.Path.Combine(Define.gstrDataPathName, Define.gstrDataFileName)
                    swFile = New System.IO.StreamWriter(FileName, False, System.Text.Encoding.GetEncoding("shift_jis"))
                    Resume Next
                End If
                ' Reached when the redirect is declined; the in-memory generation number is
                ' lowered by one before the cancel message.
                GintAutoSaveGenCurrentNum -= 1
                MessageBox.Show(mdi2020.Instance, "保存がキャンセルされました。", "イデアのＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.OK)
                xp = False
            End If
        Else
            ' Any other error reruns the failing statement. The counter starts at 0, so the
            ' statement runs at most six times in all (once plus five retries) before the error is
            ' reported, and fewer if access-denied errors already raised the shared counter.
            If iAuthorizedAccessException < 5 Then  '2022/06/19-05:02
                iAuthorizedAccessException = iAuthorizedAccessException + 1
                Resume
            End If
            ' The result is set only once the retries are used up, so a retry that succeeds
            ' returns 0.
            funPutIdexFile = Err.Number
            ' Standard VB run-time error numbers: 53 file not found, 55 file already open, 57
            ' device I/O error, 61 disk full, 68 device unavailable, 70 permission denied, 71 disk
            ' not ready, 75 path/file access error, 76 path not found. Each case copies
            ' gstrDataFileName into gstrDESTPATH along with its message.
            Select Case Err.Number
                Case 53
                    gstrDESTPATH = Define.gstrDataFileName
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 55
                    gstrDESTPATH = Define.gstrDataFileName
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 57
                    gstrDESTPATH = Define.gstrDataFileName
                    MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。他のディスクを指定して、保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 61
                    gstrDESTPATH = Define.gstrDataFileName
                    MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 70
                    gstrDESTPATH = Define.gstrDataFileName
                    If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                        ' Retry clears the error number set above and reruns the failing
                        ' statement; the retry counter is not consulted, so the user may retry any
                        ' number of times.
                        funPutIdexFile = 0
                        Resume
                    End If
                Case 68, 71
                    gstrDESTPATH = Define.gstrDataFileName
                    If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                        funPutIdexFile = 0
                        Resume
                    End If
                Case 75, 76
                    gstrDESTPATH = Define.gstrDataFileName
                    MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case Else
                    MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    gstrDESTPATH = Define.gstrDataFileName
            End Select
            ' Every error that ends the save here closes the file. The text still waiting in the
            ' writer may fail again as it is closed (a full disk), and that error is passed over.
            On Error GoTo -1
            On Error Resume Next
            ' swFile is still Nothing when the writer could not be created, so it is closed only
            ' if it exists.
            If swFile IsNot Nothing Then
                swFile.Close()
            End If

            ' xp is cleared so later saves are not blocked, and the result keeps the error number.
            xp = False
        End If
    End Function

End Module
