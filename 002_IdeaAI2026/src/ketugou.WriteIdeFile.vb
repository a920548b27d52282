' Saves the whole timetable state held in module-level arrays as a Shift-JIS text file of
' comma-separated, CRLF-terminated lines; paths ending in ".idex" are handed to funBunIdexFile
' instead. The sections come in a fixed order, each opened by a quoted tag and a count: HEAD,
' OPTION, the CLASS, ROOM, LESSON and TEACH masters, then SJYUGYO and JUGYO, then the per-cell
' placement grids J-CLASS, J-Room, J-Lesson and J-Teach. Lines carry no keys apart from the
' section tags, so a reader must consume every section and line in exactly this order. Errors go
' to one On Error handler, which can redirect the save to the Desktop, retry the failing
' statement, or return the VB runtime error number.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module ketugou
    ''' <summary>
    ''' Returns 0 on success and 1 when the save stops before or at opening. For other failures it
    ''' returns a VB runtime error number, and for ".idex" paths it returns whatever funBunIdexFile
    ''' returns. Several records are changed in memory before they are written: the colour field of
    ''' element 0, some option slots and the flag arrays. Calling this function therefore also
    ''' alters the data it saves.
    ''' </summary>
    Public Function funBunIdeFile(ByVal FileName As String) As Short
        Dim intCT As Short
        Dim intDT As Short
        Dim intHT As Short
        Dim intT As Short
        Dim x As System.IO.StreamWriter
        ' Because iw is Static, its value survives between calls. When it is True the function
        ' returns 1 without writing. The normal end, the cancelled redirect and the error handler
        ' each set it back to False.
        Static iw As Boolean
        ' ".idex" paths are passed whole to funBunIdexFile with False as the second argument, and
        ' none of the checks below run for them.
        If System.IO.Path.GetExtension(FileName) = ".idex" Then
            Return funBunIdexFile(FileName, False)
        End If

        ' Set to 1 so that the early exits below report failure; the value becomes 0 only once the
        ' writer has opened.
        funBunIdeFile = 1
        If iw = True Then Exit Function
        ' The target folder must already exist, because this function never creates it.
        If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(FileName)) = False Then
            MessageBox.Show(mdi2020.Instance, "保存先のフォルダを参照できません。指定しなおしてください。")
            Exit Function
        End If

        ' From here on, every runtime error jumps to err_Renamed, including errors during the
        ' writes and not only when opening the file.
        On Error GoTo err_Renamed

        ' Append is False, so an existing file is overwritten from the beginning.
        x = New System.IO.StreamWriter(FileName, False, System.Text.Encoding.GetEncoding("shift_jis"))
        x.NewLine = vbCrLf '読み込み側は CRLF で行を分ける
        funBunIdeFile = 0


        ' The first line holds 2000, two zeros, the date as yyyy/MM/dd and the time as hh:mm:ss
        ' (both quoted), then 0. gSavedDate and gSavedTime are filled from separate calls to Today
        ' and TimeOfDay.
        x.WriteLine("2000,0,0,""" & Format(Today, "yyyy/MM/dd") & """,""" & Format(TimeOfDay, "hh:mm:ss") & """," & CStr(0))
        gSavedDate = Today
        gSavedTime = TimeOfDay

        x.WriteLine("""HEAD:""," & CStr(0))
        ' Writes the six entries gintGakkoAR(1) to (6), leaving index 0 out, followed by the
        ' quoted gstrGName.
        x.WriteLine(gintGakkoAR(1) & "," & gintGakkoAR(2) & "," & gintGakkoAR(3) & "," & gintGakkoAR(4) & "," & gintGakkoAR(5) & "," & gintGakkoAR(6) & ",""" & gstrGName & """")
        x.WriteLine("""" & gstrJName & """," & (gintHiruyasumi))
        ' MintDay is always followed by 14 quoted day names, whatever its value, so this line has
        ' a fixed length. The next line does the same with MintHour and 16 hour labels.
        x.WriteLine(MintDay & ",""" & MstrDay(1) & """,""" & MstrDay(2) & """,""" & MstrDay(3) & """,""" & MstrDay(4) & """,""" & MstrDay(5) & """,""" & MstrDay(6) & """,""" & MstrDay(7) & """,""" & MstrDay(8) & """,""" & MstrDay(9) & """,""" & MstrDay(10) & """,""" & MstrDay(11) & """,""" & MstrDay(12) & """,""" & MstrDay(13) & """,""" & MstrDay(14) & """")
        x.WriteLine(MintHour & ",""" & MstrHour(1) & """,""" & MstrHour(2) & """,""" & MstrHour(3) & """,""" & MstrHour(4) & """,""" & MstrHour(5) & """,""" & MstrHour(6) & """,""" & MstrHour(7) & """,""" & MstrHour(8) & """,""" & MstrHour(9) & """,""" & MstrHour(10) & """,""" & MstrHour(11) & """,""" & MstrHour(12) & """,""" & MstrHour(13) & """,""" & MstrHour(14) & """,""" & MstrHour(15) & """,""" & MstrHour(16) & """")
        'Jun#001 ５限目、６限目追加 任意設定の追加
        x.WriteLine("""" & fstrMiNMComp(MintKihon) & """")

        'OPTION分類
        x.WriteLine("""OPTION:""," & CStr(0))
        'オプションの数
        x.WriteLine(gintOPTKamMAX)
        ' wstr is used only in the TEACH section, where it holds the one-character optONAJ flag.
        Dim wstr As String
        ' The count line holds gintOPTKamMAX, but the loop runs from 0 up to and including it. A
        ' value of 3 therefore writes four rows, each made of gintOPTKam(0..3, i).
        For intHT = 0 To gintOPTKamMAX
            'オプション情報の登録
            x.WriteLine(gintOPTKam(0, intHT) & "," & gintOPTKam(1, intHT) & "," & gintOPTKam(2, intHT) & "," & gintOPTKam(3, intHT))
        Next intHT
        'Jun#001 ５限目、６限目追加 任意設定の追加
        x.WriteLine(gintSIKO & "," & gintABC & "," & gintONAJI & "," & gintOPTMAX & "," & gintOPTREN & "," & gintOPTGOZEN & "," & gintOPTYOKO)

        ' Only prin.gintOBIFLG carries data on this line; the zeros and "dummy" strings are fixed
        ' filler that keep the field count constant.
        x.WriteLine(CStr(prin.gintOBIFLG) & ",0,0,""dummy"",""dummy"",""dummy""")


        'class分類
        x.WriteLine("""CLASS:""," & CStr(MintClass))
        ' Element 0 is written like every other record, so storing gintCColorFlg in its lngColor
        ' is how the class colour setting reaches the file. ROOM, LESSON, TEACH and SJYUGYO do the
        ' same with their own flags.
        MClass(0).lngColor = gintCColorFlg
        ' As in each master section, the header count is the highest index and the loop includes
        ' index 0. MintClass + 1 records of three lines each are written.
        For intHT = 0 To MintClass
            ' The mask flag is folded into option slot (0, 7), overwriting whatever the slot held:
            ' optMASK 1 gives 2 and any other value gives 0.
            If MClass(intHT).optMASK = 1 Then
                MClass(intHT).iOPT.iNM(0, 7) = 2
            Else
                MClass(intHT).iOPT.iNM(0, 7) = 0
            End If

            ' This call runs before fstrMiNMComp serialises iOPT, so any change it makes to the
            ' option data reaches the file; every master section keeps this order.
            Call olColorJunCONV(MClass(intHT).iOPT, MClass(intHT).lngColor, MClass(intHT).intPRTJun)

            ' The first record line holds the number, three names and the school flag from
            ' GakkoFLG_from_Int. The names pass through fstrCRcut with argument 0 and the school
            ' flag with argument 6.
            x.WriteLine(CStr(MClass(intHT).intNum) & ",""" & fstrCRcut(MClass(intHT).strName, 0) & """,""" & fstrCRcut(MClass(intHT).strName1, 0) & """,""" & fstrCRcut(MClass(intHT).strName2, 0) & """,""" & fstrCRcut(GakkoFLG_from_Int(MClass(intHT).intSchool), 6) & """")
            ' The second line holds room, LEN and three attribute strings; the TEACH version of
            ' this line has three more fields.
            x.WriteLine(MClass(intHT).intRoom & "," & MClass(intHT).intLEN & ",""" & MClass(intHT).strZoku1 & """,""" & MClass(intHT).strZoku2 & """,""" & MClass(intHT).strZoku3 & """")
            ' The third line holds the lock state and the quoted option string built from iOPT
            ' after the adjustments above.
            x.WriteLine(MClass(intHT).iLock & ",""" & fstrMiNMComp(MClass(intHT).iOPT) & """")
        Next intHT

        'Room分類
        x.WriteLine("""ROOM:""," & CStr(MintRoom))
        MRoom(0).lngColor = gintRColorFlg
        For intHT = 0 To MintRoom

            Call olColorJunCONV(MRoom(intHT).iOPT, MRoom(intHT).lngColor, MRoom(intHT).intPRTJun)

            x.WriteLine(CStr(MRoom(intHT).intNum) & ",""" & fstrCRcut(MRoom(intHT).strName, 0) & """,""" & fstrCRcut(MRoom(intHT).strName1, 0) & """,""" & fstrCRcut(MRoom(intHT).strName2, 0) & """,""" & fstrCRcut(GakkoFLG_from_Int(MRoom(intHT).intSchool), 6) & """")
            x.WriteLine(MRoom(intHT).intRoom & "," & MRoom(intHT).intLEN & ",""" & MRoom(intHT).strZoku1 & """,""" & MRoom(intHT).strZoku2 & """,""" & MRoom(intHT).strZoku3 & """")
            x.WriteLine(MRoom(intHT).iLock & ",""" & fstrMiNMComp(MRoom(intHT).iOPT) & """")
        Next intHT

        'Lesson分類
        x.WriteLine("""LESSON:""," & CStr(MintLesson))
        MLesson(0).lngColor = gintLColorFlg
        For intHT = 0 To MintLesson
            'Jun#001 ５限目、６限目追加 授業日数 任意設定の設定
            Call olColorJunCONV(MLesson(intHT).iOPT, MLesson(intHT).lngColor, MLesson(intHT).intPRTJun)
            MLesson(intHT).iOPT.iNM(0, 8) = MLesson(intHT).intNOCount
            MLesson(intHT).iOPT.iNM(0, 7) = MLesson(intHT).int2PDay + 1
            MLesson(intHT).iOPT.iNM(0, 6) = MLesson(intHT).int2DayRun + 1
            ' Doubling optMASK yields the same 0-or-2 encoding as the class section whenever
            ' optMASK is 0 or 1.
            MLesson(intHT).iOPT.iNM(0, 5) = MLesson(intHT).optMASK + MLesson(intHT).optMASK
            MLesson(intHT).iOPT.iNM(0, 4) = MLesson(intHT).int2NoAFTN + 1

            x.WriteLine(CStr(MLesson(intHT).intNum) & ",""" & fstrCRcut(MLesson(intHT).strName, 0) & """,""" & fstrCRcut(MLesson(intHT).strName1, 0) & """,""" & fstrCRcut(MLesson(intHT).strName2, 0) & """,""" & fstrCRcut(GakkoFLG_from_Int(MLesson(intHT).intSchool), 6) & """")
            x.WriteLine(MLesson(intHT).intRoom & "," & MLesson(intHT).intLEN & ",""" & MLesson(intHT).strZoku1 & """,""" & MLesson(intHT).strZoku2 & """,""" & MLesson(intHT).strZoku3 & """")
            x.WriteLine(MLesson(intHT).iLock & ",""" & fstrMiNMComp(MLesson(intHT).iOPT) & """")
        Next intHT

        'Teach分類
        x.WriteLine("""TEACH:""," & CStr(MintTeach))
        MTeach(0).lngColor = gintTColorFlg
        For intHT = 0 To MintTeach
            'Jun#001 連続回数  任意設定の設定
            Call olColorJunCONV(MTeach(intHT).iOPT, MTeach(intHT).lngColor, MTeach(intHT).intPRTJun)
            x.WriteLine(CStr(MTeach(intHT).intNum) & ",""" & fstrCRcut(MTeach(intHT).strName, 0) & """,""" & fstrCRcut(MTeach(intHT).strName1, 0) & """,""" & fstrCRcut(MTeach(intHT).strName2, 0) & """,""" & fstrCRcut(GakkoFLG_from_Int(MTeach(intHT).intSchool), 6) & """")
            wstr = "0"
            If MTeach(intHT).optONAJ = 1 Then wstr = "1"
            ' The last quoted field packs three values: opt1JKN, then a three-character code made
            ' of the optONAJ digit and optNJKN as two digits, then strZoku6. Example: "A", flag 1
            ' and optNJKN 5 give "A105"; optNJKN 123 keeps only "23". Trim applies only before
            ' strZoku6 is appended.
            x.WriteLine(MTeach(intHT).intRoom & "," & MTeach(intHT).intLEN & ",""" & MTeach(intHT).strZoku1 & """,""" & MTeach(intHT).strZoku2 & """,""" & MTeach(intHT).strZoku3 & """,""" & MTeach(intHT).strZoku4 & """,""" & MTeach(intHT).strZoku5 & """,""" & Trim(MTeach(intHT).opt1JKN & Right(wstr & Right("0" & Format(MTeach(intHT).optNJKN, "0"), 2), 3)) & MTeach(intHT).strZoku6 & """")
            ' Unlike the other masters, the teacher's third line starts with optRENZOK, optMAX and
            ' optMASK before the lock state and option string.
            x.WriteLine(MTeach(intHT).optRENZOK & "," & MTeach(intHT).optMAX & "," & MTeach(intHT).optMASK & "," & MTeach(intHT).iLock & ",""" & fstrMiNMComp(MTeach(intHT).iOPT) & """")
        Next intHT

        '専科特殊分類
        x.WriteLine("""SJYUGYO:""," & CStr(MintSJyugyo))
        MSentaku(0).lngColor = gintSColorFlg
        For intHT = 0 To MintSJyugyo
            Call olColorJunCONV(MSentaku(intHT).iOPT, MSentaku(intHT).lngColor, MSentaku(intHT).intPRTJun)

            ' SJYUGYO name lines have no school-flag field, unlike the four master sections.
            x.WriteLine(CStr(MSentaku(intHT).intNum) & ",""" & fstrCRcut(MSentaku(intHT).strName, 0) & """,""" & fstrCRcut(MSentaku(intHT).strName1, 0) & """,""" & fstrCRcut(MSentaku(intHT).strName2, 0) & """")

            x.WriteLine(MSentaku(intHT).iLock & ",""" & fstrMiNMComp(MSentaku(intHT).iOPT) & """")
            ' intCRLTMAX is the highest CRLT index, so intCRLTMAX + 1 entry lines follow.
            x.WriteLine(MSentaku(intHT).intCRLTMAX)
            For intCT = 0 To MSentaku(intHT).intCRLTMAX
                ' jFlg is rewritten in memory as at least 33 characters, padded with spaces.
                ' PadRight never shortens, so a longer flag array stays longer.
                MSentaku(intHT).CRLT(intCT).jFlg = CStr(MSentaku(intHT).CRLT(intCT).jFlg).PadRight(33).ToCharArray
                ' The last field joins JName, JName1 and JName2, each padded to 16 characters.
                ' This gives 48 fixed columns only while each name is 16 characters or shorter.
                x.WriteLine(MSentaku(intHT).CRLT(intCT).intC & "," & MSentaku(intHT).CRLT(intCT).intL & "," & MSentaku(intHT).CRLT(intCT).intR & "," & MSentaku(intHT).CRLT(intCT).intT & ",""" & MSentaku(intHT).CRLT(intCT).jFlg & """,""" & MSentaku(intHT).JName(intCT).PadRight(16) & MSentaku(intHT).JName1(intCT).PadRight(16) & MSentaku(intHT).JName2(intCT).PadRight(16) & """")
            Next intCT
            ' These entries are 1-based, so index 0 of intDnum, intHnum and intNKJH is never
            ' written, and numMAX 0 writes no lines. The field order is D, H, HOPT, Jnum, Knum.
            x.WriteLine(MSentaku(intHT).numMAX)
            For intCT = 1 To MSentaku(intHT).numMAX
                x.WriteLine(MSentaku(intHT).intDnum(intCT) & "," & MSentaku(intHT).intHnum(intCT) & "," & CStr(MSentaku(intHT).intNKJH(intCT).intHOPT) & "," & CStr(MSentaku(intHT).intNKJH(intCT).intJnum) & "," & CStr(MSentaku(intHT).intNKJH(intCT).intKnum))
            Next intCT
        Next intHT

        '授業その他分類
        x.WriteLine("""JUGYO:""," & CStr(MintJyugyo))
        ' JUGYO has no colour handling, and each record writes only CRLT(0).
        For intHT = 0 To MintJyugyo
            x.WriteLine(CStr(MJUGYO(intHT).intNum) & ",""" & fstrCRcut(MJUGYO(intHT).strName, 0) & """,""" & fstrCRcut(MJUGYO(intHT).strName1, 0) & """,""" & fstrCRcut(MJUGYO(intHT).strName2, 0) & """")
            x.WriteLine(MJUGYO(intHT).iLock & ",""" & fstrMiNMComp(MJUGYO(intHT).iOPT) & """")
            ' ReDim Preserve fixes jFlg at exactly 33 elements. Longer arrays are cut, and new
            ' elements hold ChrW(0) rather than the spaces SJYUGYO pads with.
            ReDim Preserve MJUGYO(intHT).CRLT(0).jFlg(32)
            x.WriteLine(MJUGYO(intHT).CRLT(0).intC & "," & MJUGYO(intHT).CRLT(0).intL & "," & MJUGYO(intHT).CRLT(0).intR & "," & MJUGYO(intHT).CRLT(0).intT & ",""" & MJUGYO(intHT).CRLT(0).jFlg & """")
            x.WriteLine(MJUGYO(intHT).numMAX)
            For intCT = 1 To MJUGYO(intHT).numMAX
                x.WriteLine(MJUGYO(intHT).intDnum(intCT) & "," & MJUGYO(intHT).intHnum(intCT) & "," & CStr(MJUGYO(intHT).intNKJH(intCT).intHOPT) & "," & CStr(MJUGYO(intHT).intNKJH(intCT).intJnum) & "," & CStr(MJUGYO(intHT).intNKJH(intCT).intKnum))
            Next intCT
        Next intHT

        '学級別分類
        x.WriteLine("""J-CLASS:""," & CStr(MintClass))
        ' Each class gets one block for every day 0..MintDay and every hour 0..MintHour. With
        ' MintClass 1, MintDay 4 and MintHour 5 that is 2×5×6 = 60 blocks. Each block is a count
        ' line, the entry lines, and a line of iBADCount plus five flags.
        For intHT = 0 To MintClass
            For intDT = 0 To MintDay
                For intCT = 0 To MintHour
                    ' The loop below includes index 0, so a count of 0 still writes one entry; the
                    ' reader must expect IntNumZero + 1 entry lines.
                    x.WriteLine(MInClass2020(intHT).DDHH(intDT)(intCT).IntNumZero)
                    For intT = 0 To MInClass2020(intHT).DDHH(intDT)(intCT).IntNumZero
                        ' Entries are written in the order Num, Knum, Jnum, HOPT, which differs
                        ' from the HOPT, Jnum, Knum order used in SJYUGYO and JUGYO.
                        x.WriteLine(MInClass2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intNum & "," & MInClass2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intKnum & "," & MInClass2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intJnum & "," & MInClass2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intHOPT)
                    Next intT
                    x.WriteLine(MInClass2020(intHT).DDHH(intDT)(intCT).iBADCount & "," & MInClass2020(intHT).DDHH(intDT)(intCT).iBadFLG1 & "," & MInClass2020(intHT).DDHH(intDT)(intCT).iBadFLG2 & "," & MInClass2020(intHT).DDHH(intDT)(intCT).iBadFLG3 & "," & MInClass2020(intHT).DDHH(intDT)(intCT).iBadFLG4 & "," & MInClass2020(intHT).DDHH(intDT)(intCT).iBadFLG5)
                Next intCT
            Next intDT
        Next intHT

        '教室別分類
        x.WriteLine("""J-Room:""," & CStr(MintRoom))
        ' Uses the same block layout as J-CLASS, taken from MInRoom2020 for each room.
        For intHT = 0 To MintRoom
            For intDT = 0 To MintDay
                For intCT = 0 To MintHour
                    x.WriteLine(MInRoom2020(intHT).DDHH(intDT)(intCT).IntNumZero)
                    For intT = 0 To MInRoom2020(intHT).DDHH(intDT)(intCT).IntNumZero
                        x.WriteLine(MInRoom2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intNum & "," & MInRoom2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intKnum & "," & MInRoom2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intJnum & "," & MInRoom2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intHOPT)
                    Next intT
                    x.WriteLine(MInRoom2020(intHT).DDHH(intDT)(intCT).iBADCount & "," & MInRoom2020(intHT).DDHH(intDT)(intCT).iBadFLG1 & "," & MInRoom2020(intHT).DDHH(intDT)(intCT).iBadFLG2 & "," & MInRoom2020(intHT).DDHH(intDT)(intCT).iBadFLG3 & "," & MInRoom2020(intHT).DDHH(intDT)(intCT).iBadFLG4 & "," & MInRoom2020(intHT).DDHH(intDT)(intCT).iBadFLG5)
                Next intCT
            Next intDT
        Next intHT

        '授業別分類
        x.WriteLine("""J-Lesson:""," & CStr(MintLesson))
        ' Uses the same block layout, taken from MInLesson2020 for each lesson.
        For intHT = 0 To MintLesson
            For intDT = 0 To MintDay
                For intCT = 0 To MintHour
                    x.WriteLine(MInLesson2020(intHT).DDHH(intDT)(intCT).IntNumZero)
                    For intT = 0 To MInLesson2020(intHT).DDHH(intDT)(intCT).IntNumZero
                        x.WriteLine(MInLesson2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intNum & "," & MInLesson2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intKnum & "," & MInLesson2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intJnum & "," & MInLesson2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intHOPT)
                    Next intT
                    x.WriteLine(MInLesson2020(intHT).DDHH(intDT)(intCT).iBADCount & "," & MInLesson2020(intHT).DDHH(intDT)(intCT).iBadFLG1 & "," & MInLesson2020(intHT).DDHH(intDT)(intCT).iBadFLG2 & "," & MInLesson2020(intHT).DDHH(intDT)(intCT).iBadFLG3 & "," & MInLesson2020(intHT).DDHH(intDT)(intCT).iBadFLG4 & "," & MInLesson2020(intHT).DDHH(intDT)(intCT).iBadFLG5)
                Next intCT
            Next intDT
        Next intHT

        '先生別分類
        x.WriteLine("""J-Teach:""," & CStr(MintTeach))
        ' Uses the same block layout, taken from MInTeach2020 for each teacher.
        For intHT = 0 To MintTeach
            For intDT = 0 To MintDay
                For intCT = 0 To MintHour
                    x.WriteLine(MInTeach2020(intHT).DDHH(intDT)(intCT).IntNumZero)
                    For intT = 0 To MInTeach2020(intHT).DDHH(intDT)(intCT).IntNumZero
                        x.WriteLine(MInTeach2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intNum & "," & MInTeach2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intKnum & "," & MInTeach2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intJnum & "," & MInTeach2020(intHT).DDHH(intDT)(intCT).IntNKJH_AR(intT).intHOPT)
                    Next intT
                    x.WriteLine(MInTeach2020(intHT).DDHH(intDT)(intCT).iBADCount & "," & MInTeach2020(intHT).DDHH(intDT)(intCT).iBadFLG1 & "," & MInTeach2020(intHT).DDHH(intDT)(intCT).iBadFLG2 & "," & MInTeach2020(intHT).DDHH(intDT)(intCT).iBadFLG3 & "," & MInTeach2020(intHT).DDHH(intDT)(intCT).iBadFLG4 & "," & MInTeach2020(intHT).DDHH(intDT)(intCT).iBadFLG5)
                Next intCT
            Next intDT
        Next intHT

        ' The file is complete only once the writer is closed here; any error before this point
        ' leaves it partially written.
        x.Close()
        x.Dispose()

        System.GC.Collect()

        iw = False
        Exit Function

err_Renamed:
        ' When access is denied, the user is offered the choice of writing to the Desktop instead.
        If TypeOf Err.GetException Is System.UnauthorizedAccessException Then
            If MessageBox.Show(mdi2020.Instance, "このフォルダにアクセス権限がありません。" & vbCrLf & "保存先を変更しますか？", "", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                ' The file name is kept and the folder becomes the Desktop. fstrGetPathName(-2, …)
                ' settles the final path, and the globals are then re-derived from its result so
                ' that later saves use it.
                gstrDataFileName = System.IO.Path.GetFileName(FileName)
                gstrDataPathName = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\"
                FileName = fstrGetPathName(-2, System.IO.Path.Combine(gstrDataPathName, gstrDataFileName))
                gstrDataFileName = System.IO.Path.GetFileName(FileName)
                gstrDataPathName = System.IO.Path.GetDirectoryName(FileName) & "\"
                FileName = System.IO.Path.Combine(gstrDataPathName, gstrDataFileName)
                ' Opens the new writer with the same overwrite, Shift-JIS and CRLF settings as the
                ' first one.
                x = New System.IO.StreamWriter(FileName, False, System.Text.Encoding.GetEncoding("shift_jis"))
                x.NewLine = vbCrLf
                ' Resume Next continues after the failed statement. When the first open failed,
                ' the whole save then goes to the new file.
                Resume Next
            End If
            ' Cancel means no file is written, and the return value stays as it was, which is 1
            ' when opening failed.
            MessageBox.Show(mdi2020.Instance, "保存がキャンセルされました。")
            Err.Clear()
            iw = False
            Exit Function
        End If

        ' The error number becomes the result; the Err.Clear calls below do not change it.
        funBunIdeFile = Err.Number
        ' These are standard VB runtime codes: 53 file not found, 55 file already open, 57 device
        ' I/O, 61 disk full, 68 device unavailable, 70 permission denied, 71 disk not ready, 75
        ' path/file access, 76 path not found. Every case resets gstrDESTPATH to
        ' gstrMDataFileName.
        Select Case Err.Number
            Case 53
                gstrDESTPATH = gstrMDataFileName
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()
            Case 55
                gstrDESTPATH = gstrMDataFileName
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()
            Case 57
                gstrDESTPATH = gstrMDataFileName
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。他のディスクを指定して、保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()
            Case 61
                gstrDESTPATH = gstrMDataFileName
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()
            Case 70
                gstrDESTPATH = gstrMDataFileName
                ' Retry resets the result to 0, and Resume runs the failing statement again.
                ' Cancel falls through and keeps 70.
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    funBunIdeFile = 0
                    Err.Clear()
                    Resume
                End If
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()
            Case 68, 71
                gstrDESTPATH = gstrMDataFileName
                ' Same retry handling as error 70, with Cancel keeping 68 or 71.
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    funBunIdeFile = 0
                    Err.Clear()
                    Resume
                End If
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()
            Case 75, 76
                gstrDESTPATH = gstrMDataFileName
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                gstrDESTPATH = gstrMDataFileName
                System.Windows.Forms.Application.DoEvents()
                Err.Clear()
        End Select
        ' Reached for every error that is not retried. x is Nothing if the first open failed.
        CloseWriterQuietly(x)
        iw = False
    End Function

End Module
