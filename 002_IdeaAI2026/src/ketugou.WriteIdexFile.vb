' Saves the whole timetable held in module-level arrays to a Shift-JIS text file with CRLF line
' ends, as a fixed run of quoted section markers (HEAD, OPTION, CLASS, ROOM, LESSON, TEACH,
' SJYUGYO, JUGYO, then the per-slot J- sections). Before writing some records it folds fields into
' iOPT.iNM slots and passes colour data through colorSet.olColorJunCONV, so saving also changes
' the in-memory records. A static flag turns away a second call while a save is running. Runtime
' errors go to one handler that can move the save to a new path on access denial, retry silently,
' or report the error, and CloseWriterQuietly closes the writer on the failure path. The function
' returns 0 on success and nonzero otherwise.
Option Strict Off
Option Explicit On
Imports System.Text
Imports System.IO

Partial Module ketugou
	
	''ブロックステイタスを全てインデックスに置き換えてファイル保存する
    Public Function funBunIdexFile(ByRef FileName As String, Optional ByVal Backup As Boolean = False) As Integer
        ' Static, so it keeps its value between calls; it stays True for the whole save and is
        ' reset before each return below.
        Static iv As Boolean
        ' 1 is what a caller gets back from the two early exits that follow.
        funBunIdexFile = 1

        ' A call made while a save is running returns 1 without touching the file.
        If iv Then Exit Function '可変2019 重複呼び出しを排除(2020.06.23)
        iv = True

        ' ファイルが存在するフォルダを確認 
        If System.IO.Directory.Exists(IO.Path.GetDirectoryName(FileName)) = False Then
            MessageBox.Show(mdi2020.Instance, "保存先のフォルダを参照できません。指定しなおしてください。")
            iv = False
            Exit Function
        End If


        Dim i, j, Dnum, Hnum As Integer
        Dim TmpStr, strY As String
        Dim intEWCount As Short ''2020.08.12
        Dim FileNum As Integer

        intEWCount = 0 ''2020.08.12
        ' From here on, any runtime error jumps to ErrorHandler; the 0 set next is the success
        ' result unless the handler overwrites it.
        On Error GoTo ErrorHandler 'エラートラップ設定
        funBunIdexFile = 0

        FileNum = FreeFile()

        ' Append is False, so an existing file is truncated and rewritten from the start.
        Dim sw As StreamWriter = New StreamWriter(FileName, False, Encoding.GetEncoding("shift_jis"))
        sw.NewLine = vbCrLf '読み込み側は CRLF で行を分ける

        sw.WriteLine("2021," & Define.GintFileState)
        sw.WriteLine("")
        ' The date and time are read separately from Today and Now; "hh" is the 12-hour clock, so
        ' 15:04:05 is written as "03:04:05".
        sw.WriteLine("2000" & "," & "0" & "," & "0" & "," & Chr(34) & String.Format("{0:yyyy/MM/dd}", Today) & Chr(34) & "," & Chr(34) & String.Format("{0:hh:mm:ss}", Now) & Chr(34) & "," & "0")

        '' 今の時刻を保存した時刻のRAMにコピー(09/12/16)
        gSavedDate = Date.Today
        ' These saved stamps are set before any record is written, so they are already updated if
        ' the write fails later.
        gSavedTime = Now
        '' ここで初めてヘッダーなどのサポートが入ったのでスルーすれば上書きされると思う
        sw.WriteLine(Chr(34) & "HEAD:" & Chr(34) & "," & "0")
        sw.WriteLine(MintGakko(1) & "," & MintGakko(2) & "," & MintGakko(3) & "," & MintGakko(4) & "," & MintGakko(5) & "," & MintGakko(6) & "," & Chr(34) & MstrGName & Chr(34))
        sw.WriteLine(Chr(34) & MstrJName & Chr(34) & "," & MintHiruyasumi) '校時名
        ' Builds the count followed by that many quoted names; with MintDay = 5 the line is "5"
        ' and then five quoted entries for MstrDay(1) to MstrDay(5).
        TmpStr = MintDay.ToString
        For i = 1 To MintDay '曜日名
            TmpStr = TmpStr & "," & Chr(34) & MstrDay(i) & Chr(34)
        Next
        sw.WriteLine(TmpStr)
        TmpStr = MintHour.ToString
        For i = 1 To MintHour '校時表
            TmpStr = TmpStr & "," & Chr(34) & MstrHour(i) & Chr(34)
        Next
        sw.WriteLine(TmpStr)
        sw.WriteLine(Chr(34) & fstrMiNMComp(MintKihon) & Chr(34))
        sw.WriteLine(Chr(34) & "OPTION:" & Chr(34) & "," & "0")
        sw.WriteLine("")
        sw.WriteLine("")
        ' The count is written first and the loop runs from 0 inclusive, so MintOPTKamMAX = 2
        ' gives three rows.
        sw.WriteLine(MintOPTKamMAX)
        For i = 0 To MintOPTKamMAX
            sw.WriteLine(MintOPTKam(0, i) & "," & MintOPTKam(1, i) & "," & MintOPTKam(2, i) & "," & MintOPTKam(3, i))
        Next i
        ' The seventh field packs two values as gintOPTYOKO + gintTCLSRen * 100; YOKO 3 with
        ' TCLSRen 1 is written as 103.
        sw.WriteLine(gintSIKO & "," & gintABC & "," & gintONAJI & "," & gintOPTMAX & "," & gintOPTREN & "," & gintOPTGOZEN & "," & gintOPTYOKO + gintTCLSRen * 100 & "," & gintOPT1JKN & "," & gintOPT1JKI & "," & gintONAJIJS & "," & gintONAJIJSEN & "," & gintNoTndm & "," & GintNoOverHiruyasumi & "," & GintAfter_CLAB & "," & GintAfter_TEAB)
        sw.WriteLine(gintOBIFLG & "," & gintOPTRENBRK & "," & gintTeachMASK & "," & Chr(34) & fstrMiNMComp(gintMASK)) ''　2020.12.02修正


        ''最新 ここもGintAutoNUMが0なら変えてやらないとダメみたい
        ''最新 2020.08.24

        sw.WriteLine(gintAutoNUM & "," & gintLCNT & "," & gintTEIANColor & "," & gintJColorFlg & "," & gintLSPCNT)


        ' The header carries MintClass, but the loop writes indexes 0 to MintClass, so MintClass +
        ' 1 records follow, index 0 included.
        sw.WriteLine(Chr(34) & "CLASS:" & Chr(34) & "," & MintClass)
        ' Slot 0 receives the global class colour flag before it is written, so the flag travels
        ' in the first record.
        MClass(0).lngColor = gintCColorFlg
        For i = 0 To MintClass
            ' Turns the mask option into slot 7 of the option array (1 gives 2, anything else
            ' gives 0); this changes the record in memory, not only the file.
            If MClass(i).optMASK = 1 Then
                MClass(i).iOPT.iNM(0, 7) = 2
            Else
                MClass(i).iOPT.iNM(0, 7) = 0
            End If
            '20ヘッダーとgintJColorFlgの整合性を取る
            colorSet.olColorJunCONV(MClass(i).iOPT, MClass(i).lngColor, MClass(i).intPRTJun)
            ' Names go through fstrCRcut with 0, and the school flag through GakkoFLG_from_Int and
            ' then fstrCRcut with 6; each class record is three data lines plus two blank lines.
            sw.WriteLine(MClass(i).intNum & "," & Chr(34) & fileinout.fstrCRcut(MClass(i).strName, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(MClass(i).strName1, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(MClass(i).strName2, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(fileinout.GakkoFLG_from_Int(MClass(i).intSchool), 6) & Chr(34))
            sw.WriteLine(MClass(i).intRoom & "," & MClass(i).intLEN & "," & Chr(34) & MClass(i).strZoku1 & Chr(34) & "," & Chr(34) & MClass(i).strZoku2 & Chr(34) & "," & Chr(34) & MClass(i).strZoku3 & Chr(34))
            sw.WriteLine(MClass(i).iLock & "," & Chr(34) & fstrMiNMComp(MClass(i).iOPT) & Chr(34))
            sw.WriteLine("")
            sw.WriteLine("")
        Next i
        sw.WriteLine(Chr(34) & "ROOM:" & Chr(34) & "," & MintRoom)
        ' Room records use the same layout and slot-0 colour handling as class records, without
        ' the mask step.
        MRoom(0).lngColor = gintRColorFlg
        For i = 0 To MintRoom
            '20ヘッダーとgintJColorFlgの整合性を取る
            colorSet.olColorJunCONV(MRoom(i).iOPT, MRoom(i).lngColor, MRoom(i).intPRTJun)
            sw.WriteLine(MRoom(i).intNum & "," & Chr(34) & fileinout.fstrCRcut(MRoom(i).strName, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(MRoom(i).strName1, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(MRoom(i).strName2, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(fileinout.GakkoFLG_from_Int(MRoom(i).intSchool), 6) & Chr(34))
            sw.WriteLine(MRoom(i).intRoom & "," & MRoom(i).intLEN & "," & Chr(34) & MRoom(i).strZoku1 & Chr(34) & "," & Chr(34) & MRoom(i).strZoku2 & Chr(34) & "," & Chr(34) & MRoom(i).strZoku3 & Chr(34))
            sw.WriteLine(MRoom(i).iLock & "," & Chr(34) & fstrMiNMComp(MRoom(i).iOPT) & Chr(34))
            sw.WriteLine("")
            sw.WriteLine("")
        Next i
        sw.WriteLine(Chr(34) & "LESSON:" & Chr(34) & "," & MintLesson)
        MLesson(0).lngColor = gintLColorFlg
        ' Each lesson record is four data lines plus one blank line.
        For i = 0 To MintLesson
            '20ヘッダーとgintJColorFlgの整合性を取る
            colorSet.olColorJunCONV(MLesson(i).iOPT, MLesson(i).lngColor, MLesson(i).intPRTJun)
            '最新 2019.09.27
            MLesson(i).iOPT.iNM(0, 8) = MLesson(i).intNOCount
            ' Slots 4 to 8 of iNM are loaded from lesson fields just before iOPT is written; the
            ' +1 offsets move 0 to 1, and the mask is doubled, so a mask of 1 is stored as 2, like
            ' the class encoding above.
            MLesson(i).iOPT.iNM(0, 7) = MLesson(i).int2PDay + 1
            MLesson(i).iOPT.iNM(0, 6) = MLesson(i).int2DayRun + 1
            MLesson(i).iOPT.iNM(0, 5) = MLesson(i).optMASK + MLesson(i).optMASK
            MLesson(i).iOPT.iNM(0, 4) = MLesson(i).int2NoAFTN + 1
            sw.WriteLine(MLesson(i).intNum & "," & Chr(34) & fileinout.fstrCRcut(MLesson(i).strName, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(MLesson(i).strName1, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(MLesson(i).strName2, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(fileinout.GakkoFLG_from_Int(MLesson(i).intSchool), 6) & Chr(34))

            sw.WriteLine(MLesson(i).intRoom & "," & MLesson(i).intLEN & "," & Chr(34) & MLesson(i).strZoku1 & Chr(34) & "," & Chr(34) & MLesson(i).strZoku2 & Chr(34) & "," & Chr(34) & MLesson(i).strZoku3 & Chr(34))
            sw.WriteLine(MLesson(i).iLock & "," & Chr(34) & fstrMiNMComp(MLesson(i).iOPT) & Chr(34))
            sw.WriteLine(MLesson(i).int2DayWKEND & "," & MLesson(i).intCareAFTN & "," & MLesson(i).int2PDEach)
            sw.WriteLine("")
        Next i
        sw.WriteLine(Chr(34) & "TEACH:" & Chr(34) & "," & MintTeach)
        MTeach(0).lngColor = gintTColorFlg
        For i = 0 To MintTeach
            '20ヘッダーとgintJColorFlgの整合性を取る
            colorSet.olColorJunCONV(MTeach(i).iOPT, MTeach(i).lngColor, MTeach(i).intPRTJun)
            sw.WriteLine(MTeach(i).intNum & "," & Chr(34) & fileinout.fstrCRcut(MTeach(i).strName, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(MTeach(i).strName1, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(MTeach(i).strName2, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(fileinout.GakkoFLG_from_Int(MTeach(i).intSchool), 6) & Chr(34))
            strY = "0"
            If MTeach(i).optONAJ = 1 Then strY = "1"
            ' Teacher records carry three more attribute strings and option flags than the other
            ' kinds, so the second line has eleven fields.
            sw.WriteLine(MTeach(i).intRoom & "," & MTeach(i).intLEN & "," & Chr(34) & MTeach(i).strZoku1 & Chr(34) & "," & Chr(34) & MTeach(i).strZoku2 & Chr(34) & "," & Chr(34) & MTeach(i).strZoku3 & Chr(34) & "," & Chr(34) & MTeach(i).strZoku4 & Chr(34) & "," & Chr(34) & MTeach(i).strZoku5 & Chr(34) & "," & MTeach(i).opt1JKN & "," & MTeach(i).optONAJ & "," & MTeach(i).optNJKN & "," & Chr(34) & MTeach(i).strZoku6 & Chr(34))
            sw.WriteLine(MTeach(i).optRENZOK & "," & MTeach(i).optMAX & "," & MTeach(i).optMASK & "," & MTeach(i).iLock & "," & Chr(34) & fstrMiNMComp(MTeach(i).iOPT) & Chr(34))

            '最新 2019.09.27
            sw.WriteLine(MTeach(i).optRENs & "," & MTeach(i).optRENBRK & "," & MTeach(i).opt1JKin & "," & MTeach(i).optGOZEN & "," & MTeach(i).optTCLSRen & "," & MTeach(i).optSameGakunen & "," & MTeach(i).optSameSchoolREN & "," & MTeach(i).optNoSameSchoolPDay & "," & MTeach(i).optMAXAM & "," & MTeach(i).optMAXPM & "," & MTeach(i).optMAXKousoku & "," & MTeach(i).optMAXKousokuHiruyasumi)
            sw.WriteLine("")
        Next i
        sw.WriteLine(Chr(34) & "SJYUGYO:" & Chr(34) & "," & MintSJyugyo)
        MSentaku(0).lngColor = gintSColorFlg
        For i = 0 To MintSJyugyo
            '20ヘッダーとgintJColorFlgの整合性を取る
            colorSet.olColorJunCONV(MSentaku(i).iOPT, MSentaku(i).lngColor, MSentaku(i).intPRTJun)
            ' Elective records have no school field, unlike the kinds above.
            sw.WriteLine(MSentaku(i).intNum & "," & Chr(34) & fileinout.fstrCRcut(MSentaku(i).strName, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(MSentaku(i).strName1, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(MSentaku(i).strName2, 0) & Chr(34))
            sw.WriteLine(MSentaku(i).iLock & "," & Chr(34) & fstrMiNMComp(MSentaku(i).iOPT) & Chr(34))
            ' The count is followed by intCRLTMAX + 1 entries, since the loop includes index 0;
            ' each entry is three lines.
            sw.WriteLine(MSentaku(i).intCRLTMAX)
            For j = 0 To MSentaku(i).intCRLTMAX
                ' Pads the flag array to at least 33 characters in the record itself; PadRight
                ' never shortens, and a Nothing array becomes 33 spaces because New String of
                ' Nothing is empty.
                MSentaku(i).CRLT(j).jFlg = New String(MSentaku(i).CRLT(j).jFlg).PadRight(33).ToCharArray
                sw.WriteLine(MSentaku(i).CRLT(j).intC & "," & MSentaku(i).CRLT(j).intL & "," & MSentaku(i).CRLT(j).intR & "," & MSentaku(i).CRLT(j).intT & "," & MSentaku(i).CRLT(j).intG)
                sw.WriteLine(New String(MSentaku(i).CRLT(j).jFlg))
                ' Each name is padded to at least 16 characters inside its quotes.
                sw.WriteLine(Chr(34) & MSentaku(i).JName(j).PadRight(16) & Chr(34) & "," & Chr(34) & MSentaku(i).JName1(j).PadRight(16) & Chr(34) & "," & Chr(34) & MSentaku(i).JName2(j).PadRight(16) & Chr(34))
            Next
            ' CInt(True) is -1 in Visual Basic, so multiplying by -1 writes 1 for enabled and 0
            ' for disabled; the flag is read from Sentaku(i), not MSentaku(i).
            sw.WriteLine(MSentaku(i).numMAX & "," & MSentaku(i).intGroupMax & "," & CInt(Sentaku(i).bolGroupEnabled) * -1) '最新 2019.09.26
            sw.WriteLine(MSentaku(i).FileState) '2019.06.26の修正
            sw.WriteLine("")
            ' Placements are written from index 1, so index 0 is never saved and numMAX = 0 writes
            ' no lines.
            For j = 1 To MSentaku(i).numMAX
                sw.WriteLine(MSentaku(i).intDnum(j) & "," & MSentaku(i).intHnum(j) & "," & MSentaku(i).intNKJH(j).intHOPT & "," & MSentaku(i).intNKJH(j).intJnum & "," & MSentaku(i).intNKJH(j).intKnum)
            Next
        Next i
        sw.WriteLine(Chr(34) & "JUGYO:" & Chr(34) & "," & MintJyugyo)
        For i = 0 To MintJyugyo
            sw.WriteLine(MJUGYO(i).intNum & "," & Chr(34) & fileinout.fstrCRcut(MJUGYO(i).strName, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(MJUGYO(i).strName1, 0) & Chr(34) & "," & Chr(34) & fileinout.fstrCRcut(MJUGYO(i).strName2, 0) & Chr(34))
            sw.WriteLine(MJUGYO(i).iLock & "," & Chr(34) & fstrMiNMComp(MJUGYO(i).iOPT) & Chr(34))
            ' Forces the flag array to exactly 33 elements, cutting longer arrays; added elements
            ' are Chr(0), not the spaces used at 147.
            ReDim Preserve MJUGYO(i).CRLT(0).jFlg(32) '最新 2020.02.22 上のClassもしている
            ' Unlike the elective layout, the flag string is quoted on the same line as the
            ' numbers.
            sw.WriteLine(MJUGYO(i).CRLT(0).intC & "," & MJUGYO(i).CRLT(0).intL & "," & MJUGYO(i).CRLT(0).intR & "," & MJUGYO(i).CRLT(0).intT & "," & Chr(34) & New String(MJUGYO(i).CRLT(0).jFlg) & Chr(34))
            sw.WriteLine(MJUGYO(i).numMAX)
            sw.WriteLine(MJUGYO(i).FileState) '2019.06.26の修正
            sw.WriteLine("")
            ' Each placement line is day, hour, then intHOPT, intJnum, intKnum of the NKJH entry
            ' at that index.
            For j = 1 To MJUGYO(i).numMAX
                sw.WriteLine(MJUGYO(i).intDnum(j) & "," & MJUGYO(i).intHnum(j) & "," & MJUGYO(i).intNKJH(j).intHOPT & "," & MJUGYO(i).intNKJH(j).intJnum & "," & MJUGYO(i).intNKJH(j).intKnum)
            Next
        Next i
        ' Writes a grid of cells for every class: days 0 to MintDay by hours 0 to MintHour, so
        ' MintDay = 5 and MintHour = 6 give 42 cells per class.
        sw.WriteLine(Chr(34) & "J-CLASS:" & Chr(34) & "," & MintClass)
        For i = 0 To MintClass
            For Dnum = 0 To MintDay
                For Hnum = 0 To MintHour
                    ' Each cell is its IntNumZero value, then IntNumZero + 1 entry lines, then one
                    ' bad-flag line, so IntNumZero = 0 still writes one entry.
                    sw.WriteLine(MInClass2020(i).DDHH(Dnum)(Hnum).IntNumZero)
                    For j = 0 To MInClass2020(i).DDHH(Dnum)(Hnum).IntNumZero
                        ' The entry order here is intNum, intKnum, intJnum, intHOPT, which differs
                        ' from the placement lines above.
                        sw.WriteLine(MInClass2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intNum & "," & MInClass2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intKnum & "," & MInClass2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intJnum & "," & MInClass2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intHOPT)
                    Next
                    sw.WriteLine(MInClass2020(i).DDHH(Dnum)(Hnum).iBADCount & "," & MInClass2020(i).DDHH(Dnum)(Hnum).iBadFLG1 & "," & MInClass2020(i).DDHH(Dnum)(Hnum).iBadFLG2 & "," & MInClass2020(i).DDHH(Dnum)(Hnum).iBadFLG3 & "," & MInClass2020(i).DDHH(Dnum)(Hnum).iBadFLG4 & "," & MInClass2020(i).DDHH(Dnum)(Hnum).iBadFLG5)
                Next
            Next
        Next i
        ' Same cell layout for rooms; this marker and the two after it are in mixed case, unlike
        ' the section markers above.
        sw.WriteLine(Chr(34) & "J-Room:" & Chr(34) & "," & MintRoom)
        For i = 0 To MintRoom
            For Dnum = 0 To MintDay
                For Hnum = 0 To MintHour
                    sw.WriteLine(MInRoom2020(i).DDHH(Dnum)(Hnum).IntNumZero)
                    For j = 0 To MInRoom2020(i).DDHH(Dnum)(Hnum).IntNumZero
                        sw.WriteLine(MInRoom2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intNum & "," & MInRoom2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intKnum & "," & MInRoom2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intJnum & "," & MInRoom2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intHOPT)
                    Next
                    sw.WriteLine(MInRoom2020(i).DDHH(Dnum)(Hnum).iBADCount & "," & MInRoom2020(i).DDHH(Dnum)(Hnum).iBadFLG1 & "," & MInRoom2020(i).DDHH(Dnum)(Hnum).iBadFLG2 & "," & MInRoom2020(i).DDHH(Dnum)(Hnum).iBadFLG3 & "," & MInRoom2020(i).DDHH(Dnum)(Hnum).iBadFLG4 & "," & MInRoom2020(i).DDHH(Dnum)(Hnum).iBadFLG5)
                Next
            Next
        Next i
        sw.WriteLine(Chr(34) & "J-Lesson:" & Chr(34) & "," & MintLesson)
        For i = 0 To MintLesson
            For Dnum = 0 To MintDay
                For Hnum = 0 To MintHour
                    sw.WriteLine(MInLesson2020(i).DDHH(Dnum)(Hnum).IntNumZero)
                    For j = 0 To MInLesson2020(i).DDHH(Dnum)(Hnum).IntNumZero
                        sw.WriteLine(MInLesson2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intNum & "," & MInLesson2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intKnum & "," & MInLesson2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intJnum & "," & MInLesson2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intHOPT)
                    Next
                    sw.WriteLine(MInLesson2020(i).DDHH(Dnum)(Hnum).iBADCount & "," & MInLesson2020(i).DDHH(Dnum)(Hnum).iBadFLG1 & "," & MInLesson2020(i).DDHH(Dnum)(Hnum).iBadFLG2 & "," & MInLesson2020(i).DDHH(Dnum)(Hnum).iBadFLG3 & "," & MInLesson2020(i).DDHH(Dnum)(Hnum).iBadFLG4 & "," & MInLesson2020(i).DDHH(Dnum)(Hnum).iBadFLG5)
                Next
            Next
        Next i
        sw.WriteLine(Chr(34) & "J-Teach:" & Chr(34) & "," & MintTeach)
        For i = 0 To MintTeach
            For Dnum = 0 To MintDay
                For Hnum = 0 To MintHour
                    sw.WriteLine(MInTeach2020(i).DDHH(Dnum)(Hnum).IntNumZero)
                    For j = 0 To MInTeach2020(i).DDHH(Dnum)(Hnum).IntNumZero
                        sw.WriteLine(MInTeach2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intNum & "," & MInTeach2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intKnum & "," & MInTeach2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intJnum & "," & MInTeach2020(i).DDHH(Dnum)(Hnum).IntNKJH_AR(j).intHOPT)
                    Next
                    sw.WriteLine(MInTeach2020(i).DDHH(Dnum)(Hnum).iBADCount & "," & MInTeach2020(i).DDHH(Dnum)(Hnum).iBadFLG1 & "," & MInTeach2020(i).DDHH(Dnum)(Hnum).iBadFLG2 & "," & MInTeach2020(i).DDHH(Dnum)(Hnum).iBadFLG3 & "," & MInTeach2020(i).DDHH(Dnum)(Hnum).iBadFLG4 & "," & MInTeach2020(i).DDHH(Dnum)(Hnum).iBadFLG5)
                Next
            Next
        Next i
        ' Closing flushes the buffered text; on the success path this is the only close.
        sw.Close() 'ファイルクローズ
        ' The update flag is cleared only when the target differs from gstrSavePath, so a save to
        ' that path leaves it unchanged.
        If FileName <> gstrSavePath Then
            gintUpdateFlg = 0
        End If
        iv = False
        Exit Function

ErrorHandler:
        If TypeOf Err.GetException() Is UnauthorizedAccessException Then
            ' The move to a new folder is offered only when the target is not gstrSavePath;
            ' otherwise the save ends as cancelled below.
            If FileName <> gstrSavePath Then
                If MessageBox.Show(mdi2020.Instance, "このフォルダにアクセス権限がありません。" & vbCrLf & "保存先を変更しますか？", "アルファのＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    gstrDataFileName = Path.GetFileName(FileName)
                    gstrDataPathName = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\"
                    ' The dialog starts on the desktop with the same file name; an empty result
                    ' means the user cancelled.
                    FileName = fstrGetPathName(-2, Path.Combine(gstrDataPathName, gstrDataFileName))

                    If FileName = "" Then ''2024.09.10
                        MessageBox.Show(mdi2020.Instance, "保存がキャンセルされました。", "アルファのＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.OK)
                        funBunIdexFile = 1
                        iv = False ''2025.02.02
                        Exit Function ''2020.06.28
                    End If

                    gstrDataFileName = Path.GetFileName(FileName)
                    gstrDataPathName = Path.GetDirectoryName(FileName) & "\"
                    FileName = Path.Combine(gstrDataPathName, gstrDataFileName)
                    ' Resume Next continues after the statement that failed, so when the
                    ' constructor at 36 was denied, writing starts at 37 with the new writer.
                    sw = New StreamWriter(FileName, False, Encoding.GetEncoding("shift_jis"))
                    sw.NewLine = vbCrLf
                    Resume Next
                End If
            End If
            ' Reached when the redirect was not offered or the user chose Cancel; the result is 1.
            MessageBox.Show(mdi2020.Instance, "保存がキャンセルされました。", "アルファのＡＩ時間割 2026 Pro 体験版　", MessageBoxButtons.OK)
            funBunIdexFile = 1
            iv = False
        Else
            ' Holds the error number as the result in case no retry follows.
            funBunIdexFile = Err.Number
            ' Up to five silent retries are made by re-running the failing statement; the counter
            ' covers the whole call, not each statement, so the sixth error of any kind is
            ' reported.
            If intEWCount < 5 Then ''2020.06.21
                intEWCount = intEWCount + 1
                funBunIdexFile = 0
                Resume
            End If
            ' These are the classic Visual Basic file error numbers: 53 file not found, 55 file
            ' already open, 57 device I/O, 61 disk full, 70 permission denied, 68 and 71 device
            ' not ready, 75 and 76 path errors.
            Select Case Err.Number
                Case 53
                    gstrDESTPATH = gstrDataFileName
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 55
                    gstrDESTPATH = gstrDataFileName
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 57
                    gstrDESTPATH = gstrDataFileName
                    MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。他のディスクを指定して、保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 61
                    gstrDESTPATH = gstrDataFileName
                    MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 70
                    gstrDESTPATH = gstrDataFileName
                    ' Retry resets the result to 0 and runs the failing statement again; Cancel
                    ' leaves the error number as the result.
                    If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                        funBunIdexFile = 0
                        Resume
                    End If
                Case 68, 71
                    gstrDESTPATH = gstrDataFileName
                    If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                        funBunIdexFile = 0
                        Resume
                    End If
                Case 75, 76
                    gstrDESTPATH = gstrDataFileName
                    MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case Else
                    MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    gstrDESTPATH = gstrDataFileName
                    If Not sw Is Nothing Then sw.Close()
            End Select
            ' Closes the writer and swallows any exception, since an exception raised inside the
            ' handler would escape the function.
            CloseWriterQuietly(sw)
            iv = False
        End If
    End Function

    ''' <summary>
    ''' Does nothing for a writer that was never created and ignores any exception from Close, such
    ''' as a failed flush of buffered text.
    ''' </summary>
    Private Sub CloseWriterQuietly(ByVal sw As StreamWriter)
        If sw Is Nothing Then Exit Sub
        Try
            sw.Close()
        Catch
        End Try
    End Sub

End Module
